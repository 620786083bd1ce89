' Loads order summaries from SQL Server into the Orders table of an OrderViewDataSet, filtered by
' a set of search criteria and optionally paged. Fill and FillPage call Initialize to reset every
' field, copy the criteria into the AV fields and run executePrivate. executePrivate builds a
' dynamic WHERE clause and runs a joined SELECT over Orders, Employee, Company, FreightCompany and
' OrdersLocation. For each row it runs three more OrdersDetails queries to compute totals, then
' adds the row. GetRecordCount applies the same filters to a COUNT(*) query, and the parameterless
' Fill overloads read their criteria from the array built by GetFillParameters.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Text
Imports System.Resources
Imports Deklarit.Utils
Imports Deklarit.Data
Imports Deklarit.Statements
Imports Deklarit

''' <summary>
''' Implements IDataAdapter for reading only: Update throws, and the mapping properties return fixed
''' values whose setters discard input. Deriving from MarshalByRefObject lets other application
''' domains use an instance by reference.
''' </summary>
Public Class OrderViewDataAdapter
	Inherits MarshalByRefObject
	
	Implements System.Data.IDataAdapter
	Implements IOrderViewDataAdapter
	
	''' <summary>
	''' Typed dataset the current fill writes into; every Fill and FillPage overload sets it before
	''' executePrivate runs, and AddRowOrders adds each built row to its Orders table.
	''' </summary>
	Private OrderViewSet As OrderViewDataSet
	''' <summary>
	''' When set, the main select in executePrivate runs on this transaction's connection; the count
	''' query and the three detail queries always open their own read-only connections from
	''' dsDefault instead.
	''' </summary>
	Private daCurrentTransaction As IDbTransaction
	
	Public Property Transaction() As IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set(ByVal Value As IDbTransaction)
			daCurrentTransaction = Value
		End Set
	End Property
	
	' Fill Schema Methods    '
	
	Public Overridable Overloads Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As System.Data.SchemaType) As DataTable( ) Implements System.Data.IDataAdapter.FillSchema
		' Reads no schema from the database and ignores schemaType: it only copies the tables
		' already in dataSet into an array. The upper bound is Count - 1, so a dataset with no
		' tables gives an empty array.
		Dim tables (dataSet.Tables.Count - 1) As DataTable
		dataSet.Tables.CopyTo( tables, 0 )
		Return tables
	End Function
	
	''' <summary>
	''' Always throws, so this adapter can never write changes back.
	''' </summary>
	Public Overridable Overloads Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
		Throw New InvalidOperationException()
	End Function
	
	' TableMappings Collection  
	' A collection of mappings between source tables in an OLE DB data source and DataTable objects in a DataSet.
	' It is not implemented by this adapter
	
	Public Property MissingMappingAction() As MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction 
		Get
			' Reports Passthrough whatever a caller assigns, because the setter below stores
			' nothing.
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As MissingMappingAction)
		End Set
	End Property
	
	''' <summary>
	''' Reports Ignore whatever a caller assigns; the setter stores nothing.
	''' </summary>
	Public Property MissingSchemaAction() As MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction 
		Get
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As MissingSchemaAction)
		End Set
	End Property
	
	Public ReadOnly Property TableMappings() As ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
		Get
			' Each read of TableMappings builds a new empty collection, so mappings a caller adds
			' to it are not kept.
			Dim tMap As New System.Data.Common.DataTableMappingCollection()
			Return tMap
		End Get
	End Property
	
	''' <summary>
	''' Lazily built by GetFillParameters. The parameterless Fill and FillPage overloads read it by
	''' index 0 to 13, so the order of the array must match the order of the criteria in the full
	''' Fill signature.
	''' </summary>
	Private fillDataParameters() As SqlParameter
	
	Public Overridable Function GetFillParameters() As IDataParameter( ) Implements System.Data.IDataAdapter.GetFillParameters
		' The array is built once per instance, and later calls return the same array. Values a
		' caller sets on it therefore stay in place for every later parameterless fill.
		If (fillDataParameters Is Nothing) Then
			Dim param0 As New SqlParameter("lngOrderID", SqlDbType.Int)
			Dim param1 As New SqlParameter("strOrderNo", SqlDbType.VarChar)
			Dim param2 As New SqlParameter("strCompanyName", SqlDbType.VarChar)
			Dim param3 As New SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
			Dim param4 As New SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
			Dim param5 As New SqlParameter("blnUnpackaged", SqlDbType.Bit)
			Dim param6 As New SqlParameter("blnHalfPackaged", SqlDbType.Bit)
			Dim param7 As New SqlParameter("blnPackaged", SqlDbType.Bit)
			Dim param8 As New SqlParameter("blnOrderInactive", SqlDbType.Bit)
			Dim param9 As New SqlParameter("blnExported", SqlDbType.Bit)
			Dim param10 As New SqlParameter("blnReady", SqlDbType.Bit)
			Dim param11 As New SqlParameter("intTruckRun", SqlDbType.SmallInt)
			Dim param12 As New SqlParameter("strInvoiceNo", SqlDbType.VarChar)
			Dim param13 As New SqlParameter("intOrderLocation", SqlDbType.Int)
			' Each Value must be set before a parameterless Fill or FillPage, because those
			' overloads turn every Value into text and parse it back into the criterion's type.
			fillDataParameters = New SqlParameter() {param0, param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13}
		End If
		Return fillDataParameters
	End Function
	
	''' <summary>
	''' Fills dataSet using explicit criteria. Empty strings and zero numbers switch off their
	''' filters, and false flags add no condition. strCompanyName, strOrderNo and strInvoiceNo must
	''' not be Nothing, because their Length is read when the filters are built.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet As OrderViewDataSet, ByVal lngOrderID As Integer, ByVal strOrderNo As String, ByVal strCompanyName As String, ByVal dteStartCheckoutDate As System.DateTime, ByVal dteEndCheckoutDate As System.DateTime, ByVal blnUnpackaged As Boolean, ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, ByVal blnReady As Boolean, ByVal intTruckRun As Short, ByVal strInvoiceNo As String, ByVal intOrderLocation As Integer) As Integer Implements IOrderViewDataAdapter.Fill
		Me.OrderViewSet = dataSet
		
		' Initialize must run before the assignments below, because it resets every AV field to
		' its default; calling it afterwards would wipe out the criteria.
		Me.Initialize()
		AV8lngOrde = lngOrderID ' lngOrderID
		AV9strOrde = strOrderNo ' strOrderNo
		AV10strCom = strCompanyName ' strCompanyName
		' Both dates go through DateTimeUtil.ResetMilliseconds before executePrivate compares them
		' with 1753-01-01 and writes them into the SQL text.
		AV11dteSta = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate) ' dteStartCheckoutDate
		AV12dteEnd = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate) ' dteEndCheckoutDate
		AV13blnUnp = blnUnpackaged ' blnUnpackaged
		AV14blnHal = blnHalfPackaged ' blnHalfPackaged
		AV15blnPac = blnPackaged ' blnPackaged
		AV16blnOrd = blnOrderInactive ' blnOrderInactive
		AV17blnExp = blnExported ' blnExported
		AV18blnRea = blnReady ' blnReady
		AV19intTru = intTruckRun ' intTruckRun
		AV20strInv = strInvoiceNo ' strInvoiceNo
		AV21intOrd = intOrderLocation ' intOrderLocation
		Try 
			' A maxRows of -1 selects the unpaged query, and the read loop's nextRow never equals
			' -1, so every matching row is added.
			executePrivate(0, - 1)
		Finally
			' Runs even when the query throws, so the next call still gets a fresh DataStore. On
			' success Cleanup runs twice, because executePrivate also calls it at its end.
			Me.Cleanup()
		End Try
		' Returns 0 no matter how many rows were added; the rows themselves are in dataSet.Orders.
		Return 0
	End Function
	
	''' <summary>
	''' Same as Fill except that startRow and maxRows are passed to executePrivate to choose a page
	''' of the filtered orders.
	''' </summary>
	Public Overridable Overloads Function FillPage(ByVal dataSet As OrderViewDataSet, ByVal lngOrderID As Integer, ByVal strOrderNo As String, ByVal strCompanyName As String, ByVal dteStartCheckoutDate As System.DateTime, ByVal dteEndCheckoutDate As System.DateTime, ByVal blnUnpackaged As Boolean, ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, ByVal blnReady As Boolean, ByVal intTruckRun As Short, ByVal strInvoiceNo As String, ByVal intOrderLocation As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderViewDataAdapter.FillPage
		Me.OrderViewSet = dataSet
		
		Me.Initialize()
		AV8lngOrde = lngOrderID ' lngOrderID
		AV9strOrde = strOrderNo ' strOrderNo
		AV10strCom = strCompanyName ' strCompanyName
		AV11dteSta = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate) ' dteStartCheckoutDate
		AV12dteEnd = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate) ' dteEndCheckoutDate
		AV13blnUnp = blnUnpackaged ' blnUnpackaged
		AV14blnHal = blnHalfPackaged ' blnHalfPackaged
		AV15blnPac = blnPackaged ' blnPackaged
		AV16blnOrd = blnOrderInactive ' blnOrderInactive
		AV17blnExp = blnExported ' blnExported
		AV18blnRea = blnReady ' blnReady
		AV19intTru = intTruckRun ' intTruckRun
		AV20strInv = strInvoiceNo ' strInvoiceNo
		AV21intOrd = intOrderLocation ' intOrderLocation
		Try 
			' For example, startRow 20 with maxRows 10 builds the nested query that skips the
			' first 20 matching OrderIDs and takes the next 10.
			executePrivate(startRow, maxRows)
		Finally
			Me.Cleanup()
		End Try
		Return 0
	End Function
	
	''' <summary>
	''' Does not call Initialize and ignores Transaction: the count always runs on a new read-only
	''' connection.
	''' </summary>
	Public Overridable Overloads Function GetRecordCount(ByVal lngOrderID As Integer, ByVal strOrderNo As String, ByVal strCompanyName As String, ByVal dteStartCheckoutDate As System.DateTime, ByVal dteEndCheckoutDate As System.DateTime, ByVal blnUnpackaged As Boolean, ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, ByVal blnReady As Boolean, ByVal intTruckRun As Short, ByVal strInvoiceNo As String, ByVal intOrderLocation As Integer) As Integer Implements IOrderViewDataAdapter.GetRecordCount
		Return GetInternalRecordCount(lngOrderID, strOrderNo, strCompanyName, dteStartCheckoutDate, dteEndCheckoutDate, blnUnpackaged, blnHalfPackaged, blnPackaged, blnOrderInactive, blnExported, blnReady, intTruckRun, strInvoiceNo, intOrderLocation)
	End Function
	
	''' <summary>
	''' Holds the result of the last count query.
	''' </summary>
	Private m_RecordCount As Integer
	''' <summary>
	''' Builds the same filter text as executePrivate, but from its parameters rather than the AV
	''' fields. A filter changed in one of the two methods must be changed in the other, or counts
	''' and pages will disagree.
	''' </summary>
	Private Function GetInternalRecordCount(ByVal lngOrderID As Integer, ByVal strOrderNo As String, ByVal strCompanyName As String, ByVal dteStartCheckoutDate As System.DateTime, ByVal dteEndCheckoutDate As System.DateTime, ByVal blnUnpackaged As Boolean, ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, ByVal blnReady As Boolean, ByVal intTruckRun As Short, ByVal strInvoiceNo As String, ByVal intOrderLocation As Integer) As Integer
		' The INNER JOIN drops orders whose EmployeeID matches no Employee row, while the LEFT
		' JOINs keep orders that lack a company, freight company or location.
		scmdbuf = "SELECT COUNT(*) FROM (((([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T4 ON T4.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T5 ON T5.[OrdersLocationID] = T1.[OrdersLocationID])"
		' The company-name condition is always present. Because NULL LIKE anything is not true,
		' orders with no matching Company row are never counted or selected.
		scmdbuf = scmdbuf & " WHERE (T3.[CompanyName] like @strCompanyName)"
		' A bound after 1753-01-01 is written as a style-120 literal. Any earlier bound, including
		' Date.MinValue, is replaced by 1753-01-01, the smallest SQL Server datetime. Both bounds
		' always apply, so an end date left at Date.MinValue limits results to checkouts on or
		' before 1753-01-01.
		scmdbuf = scmdbuf & " and (T1.[OrderCheckoutDate] >= " & CStr(IIf(dteStartCheckoutDate > DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & DateTimeUtil.TToC(dteStartCheckoutDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )")) & " and T1.[OrderCheckoutDate] <= " & CStr(IIf(dteEndCheckoutDate > DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & DateTimeUtil.TToC(dteEndCheckoutDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )")) & ")"
		' Collects the optional filters, each one starting with " and " so it can be appended to
		' the fixed WHERE clause.
		sWhereString = ""
		' The order number and invoice number filters are added only when their text is non-empty.
		' AddSearchParameters applies the same test, so each @name in the SQL gets a matching
		' parameter.
		If (strOrderNo.Length <> 0) Then
			' strOrderNo
			sWhereString = sWhereString & " and (T1.[OrderNo] like @strOrderNo)"
		End If
		If (strInvoiceNo.Length <> 0) Then
			' strInvoiceNo
			sWhereString = sWhereString & " and (T1.[OrderAccountID] like @strInvoiceNo)"
		End If
		' Flags combine with AND. For example, blnUnpackaged together with blnPackaged requires
		' OrderPackaged = 0 and = 1 at the same time, so no order matches.
		If blnUnpackaged Then
			' blnUnpackaged
			sWhereString = sWhereString + " and (T1.[OrderPackaged] = 0 and T1.[OrderHalfPackaged] = 0)"
		End If
		If blnHalfPackaged Then
			' blnHalfPackaged
			sWhereString = sWhereString + " and (T1.[OrderHalfPackaged] = 1)"
		End If
		If blnPackaged Then
			' blnPackaged
			sWhereString = sWhereString + " and (T1.[OrderPackaged] = 1)"
		End If
		If blnOrderInactive Then
			' blnOrderInactive
			sWhereString = sWhereString + " and (T1.[OrderInactive] = 1)"
		End If
		If blnExported Then
			' blnExported
			sWhereString = sWhereString + " and (T1.[OrderExported] = 1)"
		End If
		If blnReady Then
			' blnReady
			sWhereString = sWhereString + " and (T1.[OrderReady] = 1)"
		End If
		' Zero means no truck-run filter. The value is written into the SQL text through
		' StringUtil.Str rather than passed as a parameter.
		If intTruckRun <> 0 Then
			' intTruckRun
			sWhereString = sWhereString & " and (T3.[CompanyTruckRunNo] = " & StringUtil.Str(CDec(intTruckRun), 2, 0) & ")"
		End If
		' Written with InvariantCulture so the number appears as plain digits whatever the current
		' culture; zero switches the filter off.
		If intOrderLocation <> 0 Then
			' intOrderLocation
			sWhereString = sWhereString & " and (T1.[OrdersLocationID] = " & intOrderLocation.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
		End If
		If lngOrderID <> 0 Then
			' lngOrderID
			sWhereString = sWhereString & " and (T1.[OrderID] = " & lngOrderID.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
		End If
		scmdbuf = scmdbuf + sWhereString
		scmdbuf = scmdbuf & ""
		' The count always uses a new read-only connection from dsDefault, even while a
		' Transaction is set.
		connOrdersSelect1 = dsDefault.GetReadOnlyConnection
		cmOrdersSelect1 = connOrdersSelect1.GetCommand(scmdbuf, False)
		' Adds only the parameters whose @names appear in the text built above.
		AddSearchParameters(cmOrdersSelect1, strCompanyName, strOrderNo, strInvoiceNo)
		cmOrdersSelect1.ErrorMask = ErrorMask.Database
		
		OrdersSelect1 = Nothing
		Try
			OrdersSelect1 = cmOrdersSelect1.FetchData
			' A NULL count is reported as 0.
			If OrdersSelect1.IsDBNull(0) Then
				m_RecordCount = 0
			Else
				' m_RecordCount
				m_RecordCount = OrdersSelect1.GetInt32(0)
			End If
		Finally
			' Runs even if FetchData throws. The reader is checked first because it stays Nothing
			' when the fetch fails before assignment.
			If Not (OrdersSelect1 Is Nothing) Then OrdersSelect1.Close()
			
			dsDefault.CloseConnection(connOrdersSelect1)
		End Try
		Return m_RecordCount
	End Function
	
	''' <summary>
	''' Clears the command's parameters first, so no stale values remain on a reused command. Each
	''' value is right-trimmed and padded with % to the given length, which makes the LIKE a prefix
	''' match; an empty company name therefore matches any non-NULL name.
	''' </summary>
	Private Sub AddSearchParameters(ByVal cmd As ReadOnlyCommand, ByVal strCompanyName As String, ByVal strOrderNo As String, ByVal strInvoiceNo As String)
		cmd.IDbCommand.Parameters.Clear()
		cmd.IDbCommand.Parameters.Add(New SqlParameter("@strCompanyName", SqlDbType.VarChar) With {.Value = StringUtil.PadRight(StringUtil.RTrim(strCompanyName), 50, "%")})
		If (strOrderNo.Length <> 0) Then
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@strOrderNo", SqlDbType.VarChar) With {.Value = StringUtil.PadRight(StringUtil.RTrim(strOrderNo), 24, "%")})
		End If
		If (strInvoiceNo.Length <> 0) Then
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@strInvoiceNo", SqlDbType.VarChar) With {.Value = StringUtil.PadRight(StringUtil.RTrim(strInvoiceNo), 50, "%")})
		End If
	End Sub
	
	''' <summary>
	''' A typed OrderViewDataSet is filled directly. Any other DataSet gets a temporary
	''' OrderViewDataSet that is filled and then merged into it. Either way the criteria come from
	''' fillDataParameters, so GetFillParameters must have been called and its values set.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IOrderViewDataAdapter.Fill
		OrderViewSet = TryCast(dataSet, OrderViewDataSet)
		If Not(OrderViewSet Is Nothing) Then
			Return Fill(OrderViewSet)
		Else
			' From here on OrderViewSet refers to the temporary set, not to the caller's dataset;
			' the caller sees the rows only through the Merge below.
			OrderViewSet = New OrderViewDataSet()
			Fill(OrderViewSet)
			dataSet.Merge(CType(OrderViewSet,DataSet))
		End If
		Return 0
	End Function
	
	''' <summary>
	''' Same dispatch as the untyped Fill, passing startRow and maxRows on to the paged path.
	''' </summary>
	Public Overridable Overloads Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderViewDataAdapter.FillPage
		OrderViewSet = TryCast(dataSet, OrderViewDataSet)
		If Not(OrderViewSet Is Nothing) Then
			Return FillPage(OrderViewSet, startRow, maxRows)
		Else
			OrderViewSet = New OrderViewDataSet()
			FillPage(OrderViewSet, startRow, maxRows)
			dataSet.Merge(CType(OrderViewSet,DataSet))
		End If
		Return 0
	End Function
	
	''' <summary>
	''' Turns each parameter Value into text and parses it back. Boolean.Parse accepts only text
	''' such as True or False, so a bit parameter set to 1 fails with FormatException. Date.Parse
	''' reads its text under the current culture.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet As OrderViewDataSet) As Integer Implements IOrderViewDataAdapter.Fill
		If Not (fillDataParameters Is Nothing) Then
			Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString()), fillDataParameters(1).Value.ToString(), fillDataParameters(2).Value.ToString(), Date.Parse(fillDataParameters(3).Value.ToString()), Date.Parse(fillDataParameters(4).Value.ToString()), Boolean.Parse(fillDataParameters(5).Value.ToString()), Boolean.Parse(fillDataParameters(6).Value.ToString()), Boolean.Parse(fillDataParameters(7).Value.ToString()), Boolean.Parse(fillDataParameters(8).Value.ToString()), Boolean.Parse(fillDataParameters(9).Value.ToString()), Boolean.Parse(fillDataParameters(10).Value.ToString()), Int16.Parse(fillDataParameters(11).Value.ToString()), fillDataParameters(12).Value.ToString(), Integer.Parse(fillDataParameters(13).Value.ToString()))
		Else
			' Raised when GetFillParameters has never been called on this instance, so there are
			' no criteria to read.
			Throw New ArgumentException()
		End If
		Return 0
	End Function
	
	Public Overridable Overloads Function FillPage(ByVal dataSet As OrderViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderViewDataAdapter.FillPage
		' Same parsing rules as the parameterless Fill, with startRow and maxRows passed through
		' unchanged.
		If Not (fillDataParameters Is Nothing) Then
			FillPage(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString()), fillDataParameters(1).Value.ToString(), fillDataParameters(2).Value.ToString(), Date.Parse(fillDataParameters(3).Value.ToString()), Date.Parse(fillDataParameters(4).Value.ToString()), Boolean.Parse(fillDataParameters(5).Value.ToString()), Boolean.Parse(fillDataParameters(6).Value.ToString()), Boolean.Parse(fillDataParameters(7).Value.ToString()), Boolean.Parse(fillDataParameters(8).Value.ToString()), Boolean.Parse(fillDataParameters(9).Value.ToString()), Boolean.Parse(fillDataParameters(10).Value.ToString()), Int16.Parse(fillDataParameters(11).Value.ToString()), fillDataParameters(12).Value.ToString(), Integer.Parse(fillDataParameters(13).Value.ToString()), startRow, maxRows)
		Else
			Throw New ArgumentException()
		End If
		Return 0
	End Function
	
	''' <summary>
	''' Reads its criteria from the AV fields, so it relies on Fill or FillPage having set them
	''' after Initialize. It ends by calling Cleanup, which replaces dsDefault.
	''' </summary>
	Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
		sDynWhereString = ""
		sDynWhereString = sDynWhereString & " WHERE (T3.[CompanyName] like @strCompanyName)"
		' Same date rule as the count query: a bound not after 1753-01-01 becomes the 1753-01-01
		' literal.
		sDynWhereString = sDynWhereString & " and (T1.[OrderCheckoutDate] >= " & CStr(IIf(AV11dteSta > DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & DateTimeUtil.TToC(AV11dteSta, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )")) & " and T1.[OrderCheckoutDate] <= " & CStr(IIf(AV12dteEnd > DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & DateTimeUtil.TToC(AV12dteEnd, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )")) & ")"
		sWhereString = ""
		If (AV9strOrde.Length <> 0) Then
			' strOrderNo
			sWhereString = sWhereString & " and (T1.[OrderNo] like @strOrderNo)"
		End If
		If (AV20strInv.Length <> 0) Then
			' strInvoiceNo
			sWhereString = sWhereString & " and (T1.[OrderAccountID] like @strInvoiceNo)"
		End If
		If AV13blnUnp Then
			' blnUnpackaged
			sWhereString = sWhereString + " and (T1.[OrderPackaged] = 0 and T1.[OrderHalfPackaged] = 0)"
		End If
		If AV14blnHal Then
			' blnHalfPackaged
			sWhereString = sWhereString + " and (T1.[OrderHalfPackaged] = 1)"
		End If
		If AV15blnPac Then
			' blnPackaged
			sWhereString = sWhereString + " and (T1.[OrderPackaged] = 1)"
		End If
		If AV16blnOrd Then
			' blnOrderInactive
			sWhereString = sWhereString + " and (T1.[OrderInactive] = 1)"
		End If
		If AV17blnExp Then
			' blnExported
			sWhereString = sWhereString + " and (T1.[OrderExported] = 1)"
		End If
		If AV18blnRea Then
			' blnReady
			sWhereString = sWhereString + " and (T1.[OrderReady] = 1)"
		End If
		If AV19intTru <> 0 Then
			' intTruckRun
			sWhereString = sWhereString & " and (T3.[CompanyTruckRunNo] = " & StringUtil.Str(CDec(AV19intTru), 2, 0) & ")"
		End If
		If AV21intOrd <> 0 Then
			' intOrderLocation
			sWhereString = sWhereString & " and (T1.[OrdersLocationID] = " & AV21intOrd.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
		End If
		If AV8lngOrde <> 0 Then
			' lngOrderID
			sWhereString = sWhereString & " and (T1.[OrderID] = " & AV8lngOrde.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
		End If
		' sDynWhereString is now the full WHERE clause used by every query shape below and by both
		' levels of the paging subqueries.
		sDynWhereString = sDynWhereString + sWhereString
		' The order strings stay empty, so no ORDER BY is added and TOP takes rows in whatever
		' order the server returns them.
		sDynOrderString = ""
		sDynRevOrderString = ""
		sDynOrderString = sDynOrderString & ""
		sDynRevOrderString = sDynRevOrderString & ""
		sWhereSep = ""
		' sDynWhereString always starts with WHERE at this point, so the comparison is never equal
		' and sWhereSep becomes " AND ", which joins the NOT IN condition onto the existing
		' clause.
		If (String.Compare(sDynWhereString.TrimEnd(" "c), "".TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0) Then
			sWhereSep = " AND "
		Else
			sWhereSep = " WHERE "
		End If
		' Three query shapes: a negative maxRows gives the plain select, startRow 0 gives TOP
		' maxRows, and any other startRow gives the nested form. For example, startRow 20 with
		' maxRows 10 excludes the TOP 20 OrderIDs, keeps the TOP 10 of the rest and fetches their
		' columns.
		If Not (maxRows < 0) Then
			If (startRow = 0) Then
				scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[OrderID], T2.[EmployeeFirstName], T2.[EmployeeLastName], T3.[CompanyName], T3.[CompanyTel], T1.[OrderNo], T1.[OrderDiscount], T1.[OrderedDate], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderCheckoutDate], T3.[CompanyTruckRunNo], T4.[FreightCompanyDescription], T5.[OrdersLocationDescription], T1.[OrderInactive], T1.[OrderReady], T1.[OrderExported], T1.[OrderPrinted], T1.[OrderAccountID], T1.[EmployeeID], T1.[CompanyID], T1.[FreightCompanyID], T1.[OrdersLocationID] FROM (((([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T4 ON T4.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T5 ON T5.[OrdersLocationID] = T1.[OrdersLocationID])" & sDynWhereString & sDynOrderString
			Else
				scmdbuf = "SELECT T1.[OrderID], T2.[EmployeeFirstName], T2.[EmployeeLastName], T3.[CompanyName], T3.[CompanyTel], T1.[OrderNo], T1.[OrderDiscount], T1.[OrderedDate], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderCheckoutDate], T3.[CompanyTruckRunNo], T4.[FreightCompanyDescription], T5.[OrdersLocationDescription], T1.[OrderInactive], T1.[OrderReady], T1.[OrderExported], T1.[OrderPrinted], T1.[OrderAccountID], T1.[EmployeeID], T1.[CompanyID], T1.[FreightCompanyID], T1.[OrdersLocationID] FROM (((([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T4 ON T4.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T5 ON T5.[OrdersLocationID] = T1.[OrdersLocationID]) WHERE T1.[OrderID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[OrderID]  FROM (((([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T4 ON T4.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T5 ON T5.[OrdersLocationID] = T1.[OrdersLocationID])" & sDynWhereString & sWhereSep & "T1.[OrderID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[OrderID]  FROM (((([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T4 ON T4.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T5 ON T5.[OrdersLocationID] = T1.[OrdersLocationID])" & sDynWhereString & sDynOrderString & ")" & sDynOrderString & ")" & sDynOrderString
			End If
		Else
			scmdbuf = "SELECT T1.[OrderID], T2.[EmployeeFirstName], T2.[EmployeeLastName], T3.[CompanyName], T3.[CompanyTel], T1.[OrderNo], T1.[OrderDiscount], T1.[OrderedDate], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderCheckoutDate], T3.[CompanyTruckRunNo], T4.[FreightCompanyDescription], T5.[OrdersLocationDescription], T1.[OrderInactive], T1.[OrderReady], T1.[OrderExported], T1.[OrderPrinted], T1.[OrderAccountID], T1.[EmployeeID], T1.[CompanyID], T1.[FreightCompanyID], T1.[OrdersLocationID] FROM (((([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T4 ON T4.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T5 ON T5.[OrdersLocationID] = T1.[OrdersLocationID])" & sDynWhereString & sDynOrderString
		End If
		' Only the main select joins a caller's transaction; the detail queries run per row on
		' separate read-only connections.
		If Not (daCurrentTransaction Is Nothing) Then
			connOrdersSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
		Else
			connOrdersSelect2 = dsDefault.GetReadOnlyConnection
		End If
		cmOrdersSelect2 = connOrdersSelect2.GetCommand(scmdbuf, False)
		' Adds the same parameters as the count query, using the stored criteria.
		AddSearchParameters(cmOrdersSelect2, AV10strCom, AV9strOrde, AV20strInv)
		cmOrdersSelect2.ErrorMask = ErrorMask.Database
		
		OrdersSelect2 = cmOrdersSelect2.FetchData
		Dim nextRow As Integer = 0
		' Stops at the end of the rows or when nextRow reaches maxRows. With maxRows at -1 only
		' the end of the rows stops the loop, and with maxRows 0 no row is read.
		While (cmOrdersSelect2.HasMoreRows AndAlso Not (nextRow = maxRows))
			' Columns are read by their index in the SELECT list. Each value is paired with its
			' IsNull flag, which is later used to write DBNull into the row.
			m_OrderID = dsDefault.Db.GetInt32(OrdersSelect2, 0, m__OrderIDIsNull)
			' m_OrderID
			m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 1, m__EmployeeFirstNameIsNull)
			' m_EmployeeFirstName
			m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 2, m__EmployeeLastNameIsNull)
			' m_EmployeeLastName
			m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 3, m__CompanyNameIsNull)
			' m_CompanyName
			m_CompanyTel = dsDefault.Db.GetString(OrdersSelect2, 4, m__CompanyTelIsNull)
			' m_CompanyTel
			m_OrderNo = dsDefault.Db.GetString(OrdersSelect2, 5, m__OrderNoIsNull)
			' m_OrderNo
			m_OrderDiscount = dsDefault.Db.GetDecimal(OrdersSelect2, 6, m__OrderDiscountIsNull)
			' m_OrderDiscount
			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersSelect2, 7, m__OrderedDateIsNull)
			' m_OrderedDate
			m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersSelect2, 8, m__OrderPackagedIsNull)
			' m_OrderPackaged
			m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersSelect2, 9, m__OrderHalfPackagedIsNull)
			' m_OrderHalfPackaged
			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersSelect2, 10, m__OrderCheckoutDateIsNull)
			' m_OrderCheckoutDate
			m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersSelect2, 11, m__CompanyTruckRunNoIsNull)
			' m_CompanyTruckRunNo
			m_FreightCompanyDescription = dsDefault.Db.GetString(OrdersSelect2, 12, m__FreightCompanyDescriptionIsNull)
			' m_FreightCompanyDescription
			m_OrdersLocationDescription = dsDefault.Db.GetString(OrdersSelect2, 13, m__OrdersLocationDescriptionIsNull)
			' m_OrdersLocationDescription
			m_OrderInactive = dsDefault.Db.GetBoolean(OrdersSelect2, 14, m__OrderInactiveIsNull)
			' m_OrderInactive
			m_OrderReady = dsDefault.Db.GetBoolean(OrdersSelect2, 15, m__OrderReadyIsNull)
			' m_OrderReady
			m_OrderExported = dsDefault.Db.GetBoolean(OrdersSelect2, 16, m__OrderExportedIsNull)
			' m_OrderExported
			m_OrderPrinted = dsDefault.Db.GetBoolean(OrdersSelect2, 17, m__OrderPrintedIsNull)
			' m_OrderPrinted
			m_OrderAccountID = dsDefault.Db.GetString(OrdersSelect2, 18, m__OrderAccountIDIsNull)
			' m_OrderAccountID
			m_EmployeeID = dsDefault.Db.GetInt32(OrdersSelect2, 19, m__EmployeeIDIsNull)
			' m_EmployeeID
			m_CompanyID = dsDefault.Db.GetInt32(OrdersSelect2, 20, m__CompanyIDIsNull)
			' m_CompanyID
			m_FreightCompanyID = dsDefault.Db.GetInt32(OrdersSelect2, 21, m__FreightCompanyIDIsNull)
			' m_FreightCompanyID
			m_OrdersLocationID = dsDefault.Db.GetInt32(OrdersSelect2, 22, m__OrdersLocationIDIsNull)
			' m_OrdersLocationID
			m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 1, m__EmployeeFirstNameIsNull)
			' m_EmployeeFirstName
			m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 2, m__EmployeeLastNameIsNull)
			' m_EmployeeLastName
			m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 3, m__CompanyNameIsNull)
			' m_CompanyName
			m_CompanyTel = dsDefault.Db.GetString(OrdersSelect2, 4, m__CompanyTelIsNull)
			' m_CompanyTel
			m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersSelect2, 11, m__CompanyTruckRunNoIsNull)
			' m_CompanyTruckRunNo
			m_FreightCompanyDescription = dsDefault.Db.GetString(OrdersSelect2, 12, m__FreightCompanyDescriptionIsNull)
			' m_FreightCompanyDescription
			m_OrdersLocationDescription = dsDefault.Db.GetString(OrdersSelect2, 13, m__OrdersLocationDescriptionIsNull)
			' m_OrdersLocationDescription
			GetOrderTotalItemPickedWeight(m_OrderID)
			' Together with the call above and GetOrderTotalCost below, this fills the per-order
			' totals. Each call opens its own connection and query, so a page of 10 orders runs 30
			' extra queries.
			GetOrderTotalItemOrdered(m_OrderID)
			GetOrderTotalCost(m_OrderID)
			' Reset for every row, so the previous order's value is not carried over.
			m_OrderTotalCostWithDiscount = 0
			If Not m__OrderTotalCostIsNull AndAlso Not m__OrderDiscountIsNull Then
				' Cost after discount, e.g. 120.00 - 15.00 = 105.00. It stays 0 when the
				' discount column is NULL.
				m_OrderTotalCostWithDiscount = m_OrderTotalCost - m_OrderDiscount
			End If
			' Creates a row with the Orders schema; the row stays detached until AddRowOrders adds
			' it to the table.
			rowOrders = OrderViewSet.Orders.NewOrdersRow
			' A column whose IsNull flag was set gets DBNull, and every other column gets the
			' buffered value boxed as Object.
			rowOrders.Item("OrderID") = IIf(m__OrderIDIsNull, DBNull.Value, CType(m_OrderID, Object))
			rowOrders.Item("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, DBNull.Value, CType(m_EmployeeFirstName, Object))
			rowOrders.Item("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, DBNull.Value, CType(m_EmployeeLastName, Object))
			rowOrders.Item("CompanyName") = IIf(m__CompanyNameIsNull, DBNull.Value, CType(m_CompanyName, Object))
			rowOrders.Item("CompanyTel") = IIf(m__CompanyTelIsNull, DBNull.Value, CType(m_CompanyTel, Object))
			rowOrders.Item("OrderNo") = IIf(m__OrderNoIsNull, DBNull.Value, CType(m_OrderNo, Object))
			rowOrders.Item("OrderDiscount") = IIf(m__OrderDiscountIsNull, DBNull.Value, CType(m_OrderDiscount, Object))
			rowOrders.Item("OrderedDate") = IIf(m__OrderedDateIsNull, DBNull.Value, CType(m_OrderedDate, Object))
			rowOrders.Item("OrderPackaged") = IIf(m__OrderPackagedIsNull, DBNull.Value, CType(m_OrderPackaged, Object))
			rowOrders.Item("OrderHalfPackaged") = IIf(m__OrderHalfPackagedIsNull, DBNull.Value, CType(m_OrderHalfPackaged, Object))
			rowOrders.Item("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, DBNull.Value, CType(m_OrderCheckoutDate, Object))
			rowOrders.Item("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, DBNull.Value, CType(m_CompanyTruckRunNo, Object))
			rowOrders.Item("FreightCompanyDescription") = IIf(m__FreightCompanyDescriptionIsNull, DBNull.Value, CType(m_FreightCompanyDescription, Object))
			rowOrders.Item("OrdersLocationDescription") = IIf(m__OrdersLocationDescriptionIsNull, DBNull.Value, CType(m_OrdersLocationDescription, Object))
			rowOrders.Item("OrderInactive") = IIf(m__OrderInactiveIsNull, DBNull.Value, CType(m_OrderInactive, Object))
			rowOrders.Item("OrderReady") = IIf(m__OrderReadyIsNull, DBNull.Value, CType(m_OrderReady, Object))
			rowOrders.Item("OrderExported") = IIf(m__OrderExportedIsNull, DBNull.Value, CType(m_OrderExported, Object))
			rowOrders.Item("OrderPrinted") = IIf(m__OrderPrintedIsNull, DBNull.Value, CType(m_OrderPrinted, Object))
			rowOrders.Item("OrderAccountID") = IIf(m__OrderAccountIDIsNull, DBNull.Value, CType(m_OrderAccountID, Object))
			' The computed totals are set through typed properties and are never DBNull; an order
			' with no detail lines gets zeros.
			rowOrders.OrderTotalCost = m_OrderTotalCost
			rowOrders.OrderTotalWeight = m_OrderTotalWeight
			rowOrders.OrderTotalCostWithDiscount = m_OrderTotalCostWithDiscount
			rowOrders.OrderTotalItemOrdered = m_OrderTotalItemOrdered
			rowOrders.OrderTotalItemPicked = m_OrderTotalItemPicked
			rowOrders.OrderTotalItemPickedWeight = m_OrderTotalItemPickedWeight
			' AddRowOrders also calls AcceptChanges, so added rows are in the Unchanged state
			' rather than Added.
			AddRowOrders()
			nextRow = nextRow + 1
			' Read returns false after the last row, which ends the loop on the next test.
			cmOrdersSelect2.HasMoreRows = OrdersSelect2.Read()
		End While
		
		' An exception in the loop skips these lines; Fill and FillPage then still run Cleanup in
		' their Finally blocks.
		OrdersSelect2.Close()
		
		dsDefault.CloseConnection(connOrdersSelect2)
		Me.Cleanup()
	End Sub
	
	''' <summary>
	''' One connection, command and reader per query: Select1 for the count, Select2 for the main
	''' select, and OrdersDetailsSelect1 to 3 for the three total methods.
	''' </summary>
	Private connOrdersSelect1 As ReadOnlyConnection
	Private cmOrdersSelect1 As ReadOnlyCommand
	Private OrdersSelect1 As IDataReader
	Private connOrdersSelect2 As ReadOnlyConnection
	Private cmOrdersSelect2 As ReadOnlyCommand
	Private OrdersSelect2 As IDataReader
	Private connOrdersDetailsSelect1 As ReadOnlyConnection
	Private cmOrdersDetailsSelect1 As ReadOnlyCommand
	Private OrdersDetailsSelect1 As IDataReader
	Private connOrdersDetailsSelect2 As ReadOnlyConnection
	Private cmOrdersDetailsSelect2 As ReadOnlyCommand
	Private OrdersDetailsSelect2 As IDataReader
	Private connOrdersDetailsSelect3 As ReadOnlyConnection
	Private cmOrdersDetailsSelect3 As ReadOnlyCommand
	Private OrdersDetailsSelect3 As IDataReader
	''' <summary>
	''' Sums a price for each detail line of the order. A line that is not weight-based costs
	''' quantity times unit price, and a weight-based line costs weight times unit price. For
	''' example, 3 at 4.50 plus a weight-based 2.5 at 4.00 gives 13.50 + 10.00 = 23.50.
	''' </summary>
	Protected Sub GetOrderTotalCost(ByVal OrderID As Integer)
		m_OrderTotalCost = 0
		connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection
		cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT [OrderID], [ProductID], [OrderItemWeight], [OrderItemWeightBased], [ItemUnitPrice], [OrderItemQuantity] FROM [OrdersDetails] WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
		' The @OrderID parameter is added only if the command has none yet; SetParameter then
		' assigns the value by position 0.
		If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))
		End If
		cmOrdersDetailsSelect1.SetParameter(0, OrderID)
		cmOrdersDetailsSelect1.ErrorMask = ErrorMask.Database
		
		OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData
		' The loop also stops at the first row whose OrderID differs from the one requested. The
		' query already filters by OrderID, so in practice it stops at the end of the rows.
		Do While (cmOrdersDetailsSelect1.HasMoreRows AndAlso (OrdersDetailsSelect1.GetInt32(0) = OrderID))
			If Not OrdersDetailsSelect1.GetBoolean(3) Then
				m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(5) * OrdersDetailsSelect1.GetDecimal(4)
			Else
				m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(2) * OrdersDetailsSelect1.GetDecimal(4)
			End If
			
			m_OrderTotalCost = m_OrderTotalCost + m_ItemTotalPrice
			
			cmOrdersDetailsSelect1.HasMoreRows = OrdersDetailsSelect1.Read()
		Loop
		
		OrdersDetailsSelect1.Close()
		
		dsDefault.CloseConnection(connOrdersDetailsSelect1)
	End Sub
	
	''' <summary>
	''' Sums ItemQuantity into m_OrderTotalItemOrdered and OrderItemWeight into m_OrderTotalWeight.
	''' The first target is an Integer, so with Option Strict Off each running sum is converted back
	''' to a whole number after every addition.
	''' </summary>
	Protected Sub GetOrderTotalItemOrdered(ByVal OrderID As Integer)
		m_OrderTotalItemOrdered = 0
		m_OrderTotalWeight = 0
		connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection
		cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand("SELECT [OrderID], [ProductID], [OrderItemWeight], [ItemQuantity] FROM [OrdersDetails] WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
		If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))
		End If
		cmOrdersDetailsSelect2.SetParameter(0, OrderID)
		cmOrdersDetailsSelect2.ErrorMask = ErrorMask.Database
		
		OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData
		Do While (cmOrdersDetailsSelect2.HasMoreRows AndAlso (OrdersDetailsSelect2.GetInt32(0) = OrderID))
			m_OrderTotalItemOrdered = m_OrderTotalItemOrdered + OrdersDetailsSelect2.GetDecimal(3)
			m_OrderTotalWeight = m_OrderTotalWeight + OrdersDetailsSelect2.GetDecimal(2)
			
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
		Loop
		
		OrdersDetailsSelect2.Close()
		
		dsDefault.CloseConnection(connOrdersDetailsSelect2)
	End Sub
	
	''' <summary>
	''' Sums OrderItemWeight into m_OrderTotalItemPickedWeight and OrderItemQuantity into
	''' m_OrderTotalItemPicked. Both are Integer fields, so each running sum is converted to a whole
	''' number after every addition.
	''' </summary>
	Protected Sub GetOrderTotalItemPickedWeight(ByVal OrderID As Integer)
		m_OrderTotalItemPickedWeight = 0
		m_OrderTotalItemPicked = 0
		connOrdersDetailsSelect3 = dsDefault.GetReadOnlyConnection
		cmOrdersDetailsSelect3 = connOrdersDetailsSelect3.GetCommand("SELECT [OrderID], [ProductID], [OrderItemQuantity], [OrderItemWeight] FROM [OrdersDetails] WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
		If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))
		End If
		cmOrdersDetailsSelect3.SetParameter(0, OrderID)
		cmOrdersDetailsSelect3.ErrorMask = ErrorMask.Database
		
		OrdersDetailsSelect3 = cmOrdersDetailsSelect3.FetchData
		Do While (cmOrdersDetailsSelect3.HasMoreRows AndAlso (OrdersDetailsSelect3.GetInt32(0) = OrderID))
			m_OrderTotalItemPickedWeight = m_OrderTotalItemPickedWeight + OrdersDetailsSelect3.GetDecimal(3)
			m_OrderTotalItemPicked = m_OrderTotalItemPicked + OrdersDetailsSelect3.GetDecimal(2)
			
			cmOrdersDetailsSelect3.HasMoreRows = OrdersDetailsSelect3.Read()
		Loop
		
		OrdersDetailsSelect3.Close()
		
		dsDefault.CloseConnection(connOrdersDetailsSelect3)
	End Sub
	
	''' <summary>
	''' Disposes the shared DataStore and creates a new one for the next call. It runs at the end
	''' of executePrivate and again in the Finally of Fill and FillPage.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose()
		' Configuration.ConnectionString is read again here, so the next call uses its current
		' value.
		dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
	End Sub
	
	''' <summary>
	''' Holds the row being built between NewOrdersRow and AddRowOrders.
	''' </summary>
	Private rowOrders As OrderViewDataSet.OrdersRow
	
	
	''' <summary>
	''' The AV fields hold the search criteria that Fill and FillPage copy in and executePrivate
	''' reads; Initialize resets them to defaults.
	''' </summary>
	Private AV19intTru As Short
	Private AV8lngOrde As Integer
	Private AV21intOrd As Integer
	''' <summary>
	''' The m_ fields buffer the current row's columns and computed totals; each m__...IsNull flag
	''' marks a NULL column.
	''' </summary>
	Private m_OrderID As Integer
	Private m_CompanyTruckRunNo As Integer
	Private m_EmployeeID As Integer
	Private m_CompanyID As Integer
	Private m_FreightCompanyID As Integer
	Private m_OrdersLocationID As Integer
	Private m_OrderTotalItemOrdered As Integer
	Private m_OrderTotalItemPickedWeight As Integer
	Private m_OrderTotalItemPicked As Integer
	Private m_OrderDiscount As Decimal
	Private m_OrderTotalCostWithDiscount As Decimal
	Private m_OrderTotalCost As Decimal
	Private m_ItemTotalPrice As Decimal
	Private m_OrderTotalWeight As Decimal
	''' <summary>
	''' Holds the SQL text of the most recently built query.
	''' </summary>
	Private scmdbuf As String
	Private sWhereString As String
	Private sDynWhereString As String
	Private GXt_char2 As String
	Private GXt_char1 As String
	Private sDynOrderString As String
	Private sDynRevOrderString As String
	Private sWhereSep As String
	Private AV11dteSta As System.DateTime
	Private AV12dteEnd As System.DateTime
	Private m_OrderedDate As System.DateTime
	Private m_OrderCheckoutDate As System.DateTime
	Private AV13blnUnp As Boolean
	Private AV14blnHal As Boolean
	Private AV15blnPac As Boolean
	Private AV16blnOrd As Boolean
	Private AV17blnExp As Boolean
	Private AV18blnRea As Boolean
	Private m__OrderIDIsNull As Boolean
	Private m__EmployeeFirstNameIsNull As Boolean
	Private m__EmployeeLastNameIsNull As Boolean
	Private m__CompanyNameIsNull As Boolean
	Private m__CompanyTelIsNull As Boolean
	Private m__OrderNoIsNull As Boolean
	Private m__OrderDiscountIsNull As Boolean
	Private m__OrderedDateIsNull As Boolean
	Private m__OrderPackagedIsNull As Boolean
	Private m_OrderPackaged As Boolean
	Private m__OrderHalfPackagedIsNull As Boolean
	Private m_OrderHalfPackaged As Boolean
	Private m__OrderCheckoutDateIsNull As Boolean
	Private m__CompanyTruckRunNoIsNull As Boolean
	Private m__FreightCompanyDescriptionIsNull As Boolean
	Private m__OrdersLocationDescriptionIsNull As Boolean
	Private m__OrderInactiveIsNull As Boolean
	Private m_OrderInactive As Boolean
	Private m__OrderReadyIsNull As Boolean
	Private m_OrderReady As Boolean
	Private m__OrderExportedIsNull As Boolean
	Private m_OrderExported As Boolean
	Private m__OrderPrintedIsNull As Boolean
	Private m_OrderPrinted As Boolean
	Private m__OrderAccountIDIsNull As Boolean
	Private m__EmployeeIDIsNull As Boolean
	Private m__CompanyIDIsNull As Boolean
	Private m__FreightCompanyIDIsNull As Boolean
	Private m__OrdersLocationIDIsNull As Boolean
	Private AV20strInv As String
	Private m__OrderTotalCostIsNull As Boolean
	Private AV9strOrde As String
	Private AV10strCom As String
	Private m_EmployeeFirstName As String
	Private m_EmployeeLastName As String
	Private m_CompanyName As String
	Private m_CompanyTel As String
	Private m_OrderNo As String
	Private m_FreightCompanyDescription As String
	Private m_OrdersLocationDescription As String
	Private m_OrderAccountID As String
	
	''' <summary>
	''' Created with the instance and used for every connection. Cleanup disposes it and replaces it
	''' after each fill.
	''' </summary>
	Private dsDefault As DataStore = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    
    Private resourceManagerInstance As System.Resources.ResourceManager
	
	Private Sub AddRowOrders()
		' AcceptChanges marks the new row Unchanged, so a later GetChanges on the dataset does not
		' report the loaded rows as additions.
		OrderViewSet.Orders.AddOrdersRow(rowOrders)
		rowOrders.AcceptChanges()
	End Sub
	
	''' <summary>
	''' Resets every criterion, SQL buffer and row buffer to its default. The AV dates start at
	''' Date.MinValue, which executePrivate would turn into the 1753-01-01 literal.
	''' </summary>
	Private Sub Initialize()
		resourceManagerInstance = Deklarit.Utils.ResourceManager.Instance
		
		
		AV8lngOrde = 0
		AV9strOrde = ""
		AV10strCom = ""
		AV11dteSta = Date.MinValue
		AV12dteEnd = Date.MinValue
		AV13blnUnp = False
		AV14blnHal = False
		AV15blnPac = False
		AV16blnOrd = False
		AV17blnExp = False
		AV18blnRea = False
		AV19intTru = 0
		AV20strInv = ""
		AV21intOrd = 0
		scmdbuf = ""
		sWhereString = ""
		m_RecordCount = 0
		sDynWhereString = ""
		GXt_char2 = ""
		GXt_char1 = ""
		sDynOrderString = ""
		sDynRevOrderString = ""
		sWhereSep = ""
		m__OrderIDIsNull = False
		m_OrderID = 0
		m__EmployeeFirstNameIsNull = False
		m_EmployeeFirstName = ""
		m__EmployeeLastNameIsNull = False
		m_EmployeeLastName = ""
		m__CompanyNameIsNull = False
		m_CompanyName = ""
		m__CompanyTelIsNull = False
		m_CompanyTel = ""
		m__OrderNoIsNull = False
		m_OrderNo = ""
		m__OrderDiscountIsNull = False
		m_OrderDiscount = 0
		m__OrderedDateIsNull = False
		m_OrderedDate = Date.MinValue
		m__OrderPackagedIsNull = False
		m_OrderPackaged = False
		m__OrderHalfPackagedIsNull = False
		m_OrderHalfPackaged = False
		m__OrderCheckoutDateIsNull = False
		m_OrderCheckoutDate = Date.MinValue
		m__CompanyTruckRunNoIsNull = False
		m_CompanyTruckRunNo = 0
		m__FreightCompanyDescriptionIsNull = False
		m_FreightCompanyDescription = ""
		m__OrdersLocationDescriptionIsNull = False
		m_OrdersLocationDescription = ""
		m__OrderInactiveIsNull = False
		m_OrderInactive = False
		m__OrderReadyIsNull = False
		m_OrderReady = False
		m__OrderExportedIsNull = False
		m_OrderExported = False
		m__OrderPrintedIsNull = False
		m_OrderPrinted = False
		m__OrderAccountIDIsNull = False
		m_OrderAccountID = ""
		m__EmployeeIDIsNull = False
		m_EmployeeID = 0
		m__CompanyIDIsNull = False
		m_CompanyID = 0
		m__FreightCompanyIDIsNull = False
		m_FreightCompanyID = 0
		m__OrdersLocationIDIsNull = False
		m_OrdersLocationID = 0
		m_OrderTotalCostWithDiscount = 0
		m__OrderTotalCostIsNull = False
		m_OrderTotalCost = 0
		m_ItemTotalPrice = 0
		m_OrderTotalItemOrdered = 0
		m_OrderTotalWeight = 0
		m_OrderTotalItemPickedWeight = 0
		m_OrderTotalItemPicked = 0
        ' When no open transaction is set, one is taken from the thread's "_Deklarit_Transaction"
        ' data slot. It stays in use for later fills on this instance until it has completed.
        If (Transaction Is Nothing) OrElse (Transaction.Connection Is Nothing) Then
            ' An unused slot holds Nothing, and DirectCast of Nothing is Nothing, so Transaction
            ' stays Nothing when no transaction was stored for the thread.
            Transaction = DirectCast(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If
	End Sub
End Class
