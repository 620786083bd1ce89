' Reads order-detail rows from SQL Server whose ItemQuantity is greater than their
' OrderItemQuantity, for orders whose checkout date falls in a given range, optionally narrowed to
' one company and one order number. OrderShortagesDataAdapter copies these rows into the
' OrdersDetails table of an OrderShortagesDataSet, either all at once or one page at a time, and
' can also count them. OrderShortagesDataReader runs the same query without paging and hands back
' a live reader instead. In the adapter, Fill and FillPage first call Initialize, then store the
' filter values in fields, and only then call executePrivate, which reads those fields. The
' parameterless Fill overloads work only after GetFillParameters has been called and its parameter
' values have been set.
Option Strict Off 

Imports System.Data.Common
Imports System.ComponentModel
Imports System.Data.SqlClient

Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils


''' <summary>
''' Read-only adapter: it loads rows into the typed data set, and Update throws instead of writing
''' anything back.
''' </summary>
Public Class OrderShortagesDataAdapter 
	Inherits MarshalByRefObject 
	Implements IDataAdapter, IOrderShortagesDataAdapter

	''' <summary>
	''' Target data set for the fill in progress, set by every Fill and FillPage overload before
	''' executePrivate adds rows to it.
	''' </summary>
	Private OrderShortagesSet As OrderShortagesDataSet 
	''' <summary>
	''' When this holds a transaction that has a connection, executePrivate reads through that
	''' connection; otherwise Initialize takes the transaction stored in the thread's data slot.
	''' </summary>
	Private daCurrentTransaction As IDbTransaction 
	''' <summary>
	''' Created once by GetFillParameters; the parameterless Fill and FillPage overloads read its
	''' values by position: start date, end date, company, order number.
	''' </summary>
	Private fillDataParameters() As SqlParameter 
	Private rowOrdersDetails As OrderShortagesDataSet.OrdersDetailsRow 
	''' <summary>
	''' Filter values (start date, end date, company, order number) are set by Fill and FillPage
	''' after Initialize has cleared them, and executePrivate reads them.
	''' </summary>
	Dim AV10lngCom As Integer 
	''' <summary>
	''' One result row is buffered in these fields; each IsNull flag below is set by the matching Db
	''' getter in executePrivate.
	''' </summary>
	Dim m_RecordCount As Integer 
	Dim m_OrderID As Integer 
	Dim m_CompanyID As Integer 
	Dim m_CompanyTruckRunNo As Integer 
	Dim m_ProductID As Integer 
	Dim m_ItemQuantity As Decimal 
	Dim m_OrderItemQuantity As Decimal 
	Dim scmdbuf As String 
	Dim sWhereString As String 
	Dim sDynWhereString As String 
	Dim GXt_char2 As String 
	Dim GXt_char1 As String 
	Dim sDynOrderString As String 
	Dim sDynRevOrderString As String 
	Dim AV8dteStar As Date
	Dim AV9dteEndD As Date 
	Dim m_OrderedDate As Date 
	Dim m_OrderCheckoutDate As Date 
	Dim m__OrderIDIsNull As Boolean 
	Dim m__CompanyIDIsNull As Boolean 
	Dim m__CompanyNameIsNull As Boolean 
	Dim m__CompanyTruckRunNoIsNull As Boolean 
	Dim m__OrderedDateIsNull As Boolean 
	Dim m__OrderNoIsNull As Boolean 
	Dim m__ProductIDIsNull As Boolean 
	Dim m__ProductPLUCodeIsNull As Boolean 
	Dim m__ProductDescriptionIsNull As Boolean 
	Dim m__ItemQuantityIsNull As Boolean 
	Dim m__OrderItemQuantityIsNull As Boolean 
	Dim m__OrderItemTypeIsNull As Boolean 
	Dim m__OrderCheckoutDateIsNull As Boolean 
	Dim AV11strOrd As String 
	Dim m_CompanyName As String 
	Dim m_OrderNo As String 
	Dim m_ProductPLUCode As String 
	Dim m_ProductDescription As String 
	Dim m_OrderItemType As String 
	''' <summary>
	''' Created in the constructor, then disposed and replaced by Cleanup after every fill, so each
	''' call starts with a new data store.
	''' </summary>
	Dim dsDefault As Deklarit.Data.DataStore 
	Private resourceManager As System.Resources.ResourceManager 
	Dim connOrdersDetailsSelect1 As ReadOnlyConnection 
	Dim cmOrdersDetailsSelect1 As ReadOnlyCommand 
	Dim OrdersDetailsSelect1 As IDatareader 
	Dim connOrdersDetailsSelect2 As ReadOnlyConnection 
	Dim cmOrdersDetailsSelect2 As ReadOnlyCommand 
	Dim OrdersDetailsSelect2 As IDatareader 


	Public Sub New() 
		MyBase.New() 
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
	End Sub 

	Public Property Transaction() As IDbTransaction

		Get 
			Return daCurrentTransaction 
		End Get 
		Set 
			daCurrentTransaction = Value 
		End Set 

	End Property 

	''' <summary>
	''' The getter always returns Passthrough, and any value assigned is discarded.
	''' </summary>
	Public Property MissingMappingAction() As MissingMappingAction _
			Implements Idataadapter.MissingMappingAction
	 
		Get 
			Return System.Data.MissingMappingAction.Passthrough 
		End Get 
		Set 
		
		End Set 
		
	End Property 

	''' <summary>
	''' The getter always returns Ignore, and any value assigned is discarded.
	''' </summary>
	Public Property MissingSchemaAction() As MissingSchemaAction _
			Implements IDataAdapter.MissingSchemaAction
	 
		Get 
			Return System.Data.MissingSchemaAction.Ignore 
		End Get 
		Set 
		
		End Set 
		
	End Property 

	''' <summary>
	''' A new empty collection is built on every read, so mappings added to the returned object are
	''' never kept.
	''' </summary>
	Public ReadOnly Property TableMappings() As ITableMappingCollection _
			Implements Idataadapter.TableMappings

		Get 
			Dim s As DataTableMappingCollection	
			s = New DataTableMappingCollection() 
			Return s
		End Get 
	End Property 

	''' <summary>
	''' Loads no schema from the database and ignores schemaType; it only returns the tables already
	''' in the data set. For an empty data set the array bound is -1, which gives a zero-length
	''' array.
	''' </summary>
	Public Overridable Overloads Function  FillSchema(ByVal dataSet As DataSet, _
		ByVal schemaType As SchemaType
		) As DataTable() Implements IDataAdapter.FillSchema
		Dim DataTables(dataSet.Tables.Count - 1) As DataTable	 
		dataSet.Tables.CopyTo(DataTables, 0)
		Return DataTables 
	End Function 

	Public Overridable Overloads Function  Update(ByVal dataSet As DataSet) _
			As Integer Implements IDataAdapter.Update

		' Always throws, because this adapter has no write path.
		Throw New InvalidOperationException() 
		
	End Function 

	Public Overridable Function  GetFillParameters() As  IDataParameter() _
			Implements  IDataAdapter.GetFillParameters
	 

		' The array is built only on the first call and the same array is returned afterwards, so
		' values the caller sets on it are still there when the parameterless Fill runs.
		If fillDataParameters Is Nothing Then

				Dim dteStartDateTemporaryParameter As New SqlClient.SqlParameter("dteStartDate", SqlDbType.datetime)
				Dim dteEndDateTemporaryParameter As New SqlClient.SqlParameter("dteEndDate", SqlDbType.datetime)
				Dim lngCompanyIDTemporaryParameter As New SqlClient.SqlParameter("lngCompanyID", SqlDbType.int)
				Dim strOrderNoTemporaryParameter As New SqlClient.SqlParameter("strOrderNo", SqlDbType.varchar)


			fillDataParameters = New SqlClient.SqlParameter() { _
			dteStartDateTemporaryParameter, _
			dteEndDateTemporaryParameter, _
			lngCompanyIDTemporaryParameter, _
			strOrderNoTemporaryParameter}

		End If 

		Return fillDataParameters

	End Function 

	''' <summary>
	''' Returns 0 whatever the number of rows loaded. Initialize must run before the filter fields
	''' are assigned, because it resets them to empty values.
	''' </summary>
	Public Overridable Overloads Function  Fill( _
			ByVal dataSet As RALBETO.OrderShortagesDataSet, _
			ByVal dteStartDate As Date, _
			ByVal dteEndDate As Date, _
			ByVal lngCompanyID As Integer, _
			ByVal strOrderNo As String) As Integer Implements  IOrderShortagesDataAdapter.Fill
		
		OrderShortagesSet = dataSet 
		Initialize() 

		' Milliseconds are dropped before the dates are formatted into the SQL text by
		' executePrivate.
		AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartDate)
		AV9dteEndD = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndDate)
		AV10lngCom = lngCompanyID
		AV11strOrd = strOrderNo
		try 
			' A startRow of 0 skips nothing, and a maxRows of -1 selects without TOP; the counter
			' in executePrivate starts at 0 and never equals -1, so every row is loaded.
			executePrivate(0, -1)
		finally 
			' executePrivate already calls Cleanup when it succeeds; this call makes sure the data
			' store is replaced even when it throws.
			Cleanup() 
		end try 

		Return 0

	End Function 

	''' <summary>
	''' The same as the filtered Fill, except that startRow rows are skipped and at most maxRows
	''' rows are added.
	''' </summary>
	Public Overridable Overloads Function  FillPage( _
			ByVal dataSet As RALBETO.OrderShortagesDataSet, _
			ByVal dteStartDate As Date, _
			ByVal dteEndDate As Date, _
			ByVal lngCompanyID As Integer, _
			ByVal strOrderNo As String, _
			ByVal startRow As Integer, _
			ByVal maxRows As Integer) As Integer Implements  IOrderShortagesDataAdapter.FillPage
		
		OrderShortagesSet = dataSet 
		Initialize() 

		AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartDate)
		AV9dteEndD = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndDate)
		AV10lngCom = lngCompanyID
		AV11strOrd = strOrderNo
		try 
			executePrivate(startRow, maxRows)
		finally 
			Cleanup() 
		end try 

		Return 0

	End Function 

	Public Overridable Function  GetRecordCount( _
			ByVal dteStartDate As Date, _
			ByVal dteEndDate As Date, _
			ByVal lngCompanyID As Integer, _
			ByVal strOrderNo As String) As Integer Implements  IOrderShortagesDataAdapter.GetRecordCount
		Return GetInternalRecordCount(  _
		dteStartDate, dteEndDate, lngCompanyID, strOrderNo)
	End Function

	''' <summary>
	''' Builds the same joins and filter as executePrivate but selects COUNT(*). It always opens its
	''' own read-only connection and ignores Transaction, and it maps a null count to 0.
	''' </summary>
	Private Function GetInternalRecordCount( _
			ByVal dteStartDate As Date, _
			ByVal dteEndDate As Date, _
			ByVal lngCompanyID As Integer, _
			ByVal strOrderNo As String) As Integer

		scmdbuf = "SELECT COUNT(*) " & "FROM ((([OrdersDetails] T1 " & "INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) " & "INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) " & "LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID])"
		' Any date not later than 1753-01-01 (including Date.MinValue) is replaced by the literal
		' 1753-01-01, the lower bound of SQL Server's datetime. Later dates are embedded as text
		' and parsed with style 120 (yyyy-mm-dd hh:mi:ss), so a date of 5 March 2024 14:30 becomes
		' convert( DATETIME,'2024-03-05 14:30:00',120).
		scmdbuf = scmdbuf & " WHERE (T3.[OrderCheckoutDate] >= " & CStr(IIf(Date.Compare(dteStartDate, Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1)) > 0, "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(dteStartDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )")) & " and T3.[OrderCheckoutDate] <= " & CStr(IIf(Date.Compare(dteEndDate, Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1)) > 0, "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(dteEndDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )")) & ")"
		scmdbuf = scmdbuf & " and (T1.[ItemQuantity] > T1.[OrderItemQuantity])"
		sWhereString = ""
		' A company ID of 0 means no company filter. The number is formatted with the invariant
		' culture, so no group separators appear in the SQL.
		If lngCompanyID <> 0 Then sWhereString = sWhereString & " and (T3.[CompanyID] = " & lngCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
		' An empty order number means no order filter. Single quotes are doubled and trailing
		' spaces are trimmed before the value goes inside the quoted literal. Passing Nothing
		' throws at .Length.
		If strOrderNo.Length <> 0 Then sWhereString = sWhereString & " and (T3.[OrderNo] = '" & Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(strOrderNo, "'", "''")) & "')"
		scmdbuf = scmdbuf & sWhereString
			scmdbuf = scmdbuf & ""
			connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
			cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand( _
			scmdbuf, False)
			cmOrdersDetailsSelect1.ErrorMask = 1
			OrdersDetailsSelect1 = Nothing
			Try
			OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()
			If OrdersDetailsSelect1.IsDBNull(0) Then
				m_RecordCount = 0
			Else
				m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
			End If
			Finally
			' The reader is closed and the connection released in Finally, so they are freed even
			' when the fetch throws.
			If Not OrdersDetailsSelect1 Is Nothing Then OrdersDetailsSelect1.Close()
			dsDefault.CloseConnection(connOrdersDetailsSelect1)
			End Try

		Return m_RecordCount
	End Function

	''' <summary>
	''' A typed data set is filled directly from the stored fill parameters. Any other data set is
	''' loaded through a new typed set and merged into the caller's set, and 0 is returned.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements  IOrderShortagesDataAdapter.Fill, System.Data.IDataAdapter.Fill

		Me.OrderShortagesSet = TryCast(dataSet, OrderShortagesDataSet)
		If (Not (Me.OrderShortagesSet) Is Nothing) Then
			Return Me.Fill(Me.OrderShortagesSet)
		Else
			Me.OrderShortagesSet = New OrderShortagesDataSet
			Me.Fill(Me.OrderShortagesSet)
			dataSet.Merge(Me.OrderShortagesSet)
			Return 0
		End If
	End Function

	''' <summary>
	''' Follows the same typed-or-merge path as Fill(DataSet), passing startRow and maxRows through.
	''' </summary>
	Public Overridable Overloads Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderShortagesDataAdapter.FillPage

		Me.OrderShortagesSet = TryCast(dataSet, OrderShortagesDataSet)
		If (Not (Me.OrderShortagesSet) Is Nothing) Then
			Return Me.FillPage(Me.OrderShortagesSet, startRow, maxRows)
		Else
			Me.OrderShortagesSet = New OrderShortagesDataSet
			Me.FillPage(Me.OrderShortagesSet, startRow, maxRows)
			dataSet.Merge(Me.OrderShortagesSet)
			Return 0
		End If
	End Function

	''' <summary>
	''' Requires GetFillParameters to have been called first, or ArgumentException is thrown. Each
	''' value goes through ToString and is parsed back, so a parameter whose Value is still Nothing
	''' throws, and the dates are parsed with the current culture.
	''' </summary>
	Overloads Public Overridable Function  Fill(ByVal dataSet As RALBETO.OrderShortagesDataSet) As Integer _
			Implements  IOrderShortagesDataAdapter.Fill

		If Not fillDataParameters Is Nothing Then 
			Me.Fill(dataSet,  _
			DateTime.Parse(fillDataParameters(0).Value.ToString()), _
			DateTime.Parse(fillDataParameters(1).Value.ToString()), _
			Int32.Parse(fillDataParameters(2).Value.ToString()), _
			(fillDataParameters(3).Value.ToString()))
		Else
			Throw New System.ArgumentException()
		End If

		Return 0

	End Function 

	''' <summary>
	''' Paged form of the parameterless Fill, with the same rules for fill parameters.
	''' </summary>
	Overloads Public Overridable Function  FillPage(ByVal dataSet As RALBETO.OrderShortagesDataSet, _
		ByVal startRow As Integer, _
		ByVal maxRows As Integer) As Integer _
		Implements  IOrderShortagesDataAdapter.FillPage

		If Not fillDataParameters Is Nothing Then 
			Me.FillPage(dataSet,  _
				DateTime.Parse(fillDataParameters(0).Value.ToString()), _
				DateTime.Parse(fillDataParameters(1).Value.ToString()), _
				Int32.Parse(fillDataParameters(2).Value.ToString()), _
				(fillDataParameters(3).Value.ToString()), _
				startRow, maxRows)
		Else
			Throw New System.ArgumentException()
		End If

		Return 0

	End Function 

	''' <summary>
	''' Builds the WHERE clause from the filter fields and chooses the SELECT form from the paging
	''' arguments. It skips startRow rows, then copies rows into OrdersDetails until maxRows rows
	''' have been added or the reader runs out, and finally replaces the data store through Cleanup.
	''' </summary>
	Public Sub  executePrivate( _
			ByVal startRow As Integer, _
			ByVal maxRows As Integer _
			)
		sDynWhereString = ""
			sDynWhereString = sDynWhereString & " WHERE (T3.[OrderCheckoutDate] >= " & CStr(IIf(Date.Compare(AV8dteStar, Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1)) > 0, "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(AV8dteStar, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )")) & " and T3.[OrderCheckoutDate] <= " & CStr(IIf(Date.Compare(AV9dteEndD, Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1)) > 0, "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(AV9dteEndD, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )")) & ")"
			sDynWhereString = sDynWhereString & " and (T1.[ItemQuantity] > T1.[OrderItemQuantity])"
			sWhereString = ""
			If AV10lngCom <> 0 Then sWhereString = sWhereString & " and (T3.[CompanyID] = " & AV10lngCom.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
			If AV11strOrd.Length <> 0 Then sWhereString = sWhereString & " and (T3.[OrderNo] = '" & Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(AV11strOrd, "'", "''")) & "')"
			sDynWhereString = sDynWhereString & sWhereString
			' Both order strings stay empty, so no ORDER BY clause is appended to any of the three
			' SELECT forms.
			sDynOrderString = ""
			sDynRevOrderString = ""
			sDynOrderString = sDynOrderString & ""
			sDynRevOrderString = sDynRevOrderString & ""

		' TOP has to cover the skipped rows as well as the page. For example, startRow 20 and
		' maxRows 10 gives TOP 30; the skip loop discards 20 rows and the copy loop takes 10. With
		' startRow 0 the query uses TOP maxRows, and with maxRows 0 it uses TOP 0, which returns
		' no rows.
		If Not (maxRows < 0) Then
			If startRow = 0 Then
				scmdbuf = "SELECT TOP " & maxRows.ToString() & " " & " T1.[OrderID], " & "T3.[CompanyID], " & "T4.[CompanyName], " & "T4.[CompanyTruckRunNo], " & "T3.[OrderedDate], " & "T3.[OrderNo], " & "T1.[ProductID], " & "T2.[ProductPLUCode], " & "T2.[ProductDescription], " & "T1.[ItemQuantity], " & "T1.[OrderItemQuantity], " & "T1.[OrderItemType], " & "T3.[OrderCheckoutDate]" & " FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID])" & sDynWhereString & sDynOrderstring
			Else
				scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & " " & " T1.[OrderID], " & "T3.[CompanyID], " & "T4.[CompanyName], " & "T4.[CompanyTruckRunNo], " & "T3.[OrderedDate], " & "T3.[OrderNo], " & "T1.[ProductID], " & "T2.[ProductPLUCode], " & "T2.[ProductDescription], " & "T1.[ItemQuantity], " & "T1.[OrderItemQuantity], " & "T1.[OrderItemType], " & "T3.[OrderCheckoutDate]" & " FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID])" & sDynWhereString & sDynOrderstring
			End If
		Else

			scmdbuf = "SELECT " & "T1.[OrderID], " & "T3.[CompanyID], " & "T4.[CompanyName], " & "T4.[CompanyTruckRunNo], " & "T3.[OrderedDate], " & "T3.[OrderNo], " & "T1.[ProductID], " & "T2.[ProductPLUCode], " & "T2.[ProductDescription], " & "T1.[ItemQuantity], " & "T1.[OrderItemQuantity], " & "T1.[OrderItemType], " & "T3.[OrderCheckoutDate]" & " FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID])" & sDynWhereString & sDynOrderstring
		End If

		' Reading through the transaction's connection keeps this query on the same connection and
		' transaction as the caller's other work.
		If Not daCurrentTransaction Is Nothing Then
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
		Else
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
		End If

			cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand( _
			scmdbuf, False)
			cmOrdersDetailsSelect2.ErrorMask = 1
			OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()
			' Skips rows on the client by reading forward; each Read updates HasMoreRows, so a
			' short result ends the skip early and leaves nothing to copy.
			While cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
				cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
				startRow = startRow - 1
			End While
			Dim i As Integer = 0
			' When maxRows is negative, i never equals it, so only the end of the result stops the
			' loop.
			While cmOrdersDetailsSelect2.HasMoreRows AndAlso i <> maxRows
				' Ordinals follow the SELECT list order (0 OrderID through 12 OrderCheckoutDate);
				' changing the column list means renumbering these reads.
				m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
				m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__CompanyIDIsNull)
				m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__CompanyNameIsNull)
				m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3, m__CompanyTruckRunNoIsNull)
				m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderedDateIsNull)
				m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__OrderNoIsNull)
				m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 6, m__ProductIDIsNull)
				m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__ProductPLUCodeIsNull)
				m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__ProductDescriptionIsNull)
				m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 9, m__ItemQuantityIsNull)
				m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 10, m__OrderItemQuantityIsNull)
				m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__OrderItemTypeIsNull)
				m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 12, m__OrderCheckoutDateIsNull)
				m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__ProductPLUCodeIsNull)
				m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__ProductDescriptionIsNull)
				m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__CompanyIDIsNull)
				m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderedDateIsNull)
				m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__OrderNoIsNull)
				m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 12, m__OrderCheckoutDateIsNull)
				m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__CompanyNameIsNull)
				m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3, m__CompanyTruckRunNoIsNull)
				' A new row is created for each result row and filled from the buffered fields
				' before it is added to the table.
				rowOrdersDetails = OrderShortagesSet.OrdersDetails.NewOrdersDetailsRow
				' A column whose IsNull flag is set is stored as DBNull rather than as the
				' getter's default value.
				rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
				rowOrdersDetails("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)
				rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
				rowOrdersDetails("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, Convert.DBNull, m_CompanyTruckRunNo)
				rowOrdersDetails("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
				rowOrdersDetails("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
				rowOrdersDetails("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)
				rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
				rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
				rowOrdersDetails("ItemQuantity") = IIf(m__ItemQuantityIsNull, Convert.DBNull, m_ItemQuantity)
				rowOrdersDetails("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)
				rowOrdersDetails("OrderItemType") = IIf(m__OrderItemTypeIsNull, Convert.DBNull, m_OrderItemType)
				' Advancing the reader after the row is added lets HasMoreRows decide whether the
				' loop runs again.
				AddRowOrdersdetails()
				i += 1
				cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
			End While
		' Closes the reader and the connection, then replaces the data store so the next fill
		' starts with a new one.
		OrdersDetailsSelect2.Close()
		dsDefault.CloseConnection(connOrdersDetailsSelect2)
		 Cleanup() 
	End Sub 

	''' <summary>
	''' Disposes the current data store and creates a new one from the same connection string, so
	''' dsDefault is never left disposed.
	''' </summary>
	Overloads Protected Sub  Cleanup()
		dsDefault.Dispose()
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
	End Sub 

	Private Sub  AddRowOrdersdetails()
		' AcceptChanges marks each added row as Unchanged, so the data set shows no pending
		' inserts after a fill.
		OrderShortagesSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails) 
		rowOrdersDetails.AcceptChanges()
	End Sub


	''' <summary>
	''' Resets the transaction-independent working state before every typed Fill and FillPage. It
	''' must run before the filter fields are assigned, because it clears them.
	''' </summary>
	Private Sub  Initialize()
		resourceManager = Deklarit.Utils.ResourceManager.Instance
		AV8dteStar = Date.MinValue

		AV9dteEndD = Date.MinValue

		AV10lngCom = 0 

		AV11strOrd = "" 

		scmdbuf = "" 

		sWhereString = "" 

		m_RecordCount = 0 

		sDynWhereString = "" 

		GXt_char2 = "" 

		GXt_char1 = "" 

		sDynOrderString = "" 

		sDynRevOrderString = ""

		m__OrderIDIsNull = False
		m_OrderID = 0 

		m__CompanyIDIsNull = False
		m_CompanyID = 0 

		m__CompanyNameIsNull = False
		m_CompanyName = "" 

		m__CompanyTruckRunNoIsNull = False
		m_CompanyTruckRunNo = 0 

		m__OrderedDateIsNull = False
		m_OrderedDate = Date.MinValue

		m__OrderNoIsNull = False
		m_OrderNo = "" 

		m__ProductIDIsNull = False
		m_ProductID = 0 

		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = "" 

		m__ProductDescriptionIsNull = False
		m_ProductDescription = "" 

		m__ItemQuantityIsNull = False
		m_ItemQuantity = 0

		m__OrderItemQuantityIsNull = False
		m_OrderItemQuantity = 0

		m__OrderItemTypeIsNull = False
		m_OrderItemType = "" 

		m__OrderCheckoutDateIsNull = False
		m_OrderCheckoutDate = Date.MinValue

		' If no open transaction was assigned, one stored in the thread's "_Deklarit_Transaction"
		' named data slot is picked up. That lets a caller enlist every adapter on the thread
		' at once.
		If ( Me.Transaction Is Nothing ) OrElse ( Me.Transaction.Connection Is Nothing ) Then
			Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")),IDbTransaction)
		End If

	End Sub

End Class 


''' <summary>
''' Runs the shortage query without paging and returns a forward-only IDataReader that the caller
''' reads itself; the caller must then call Close or Dispose to release the connection and the data
''' store.
''' </summary>
Public Class OrderShortagesDataReader
	Implements IDisposable 

	Dim scmdbuf As String 
	Dim GXt_char3 As String 
	Dim GXt_char4 As String 
	Dim sWhereString As String 
	''' <summary>
	''' Keeps Dispose from closing the reader and connection twice; it is cleared again when Open
	''' starts a new reader.
	''' </summary>
	Dim m_Disposed As Boolean 
	Dim dsDefault As Deklarit.Data.DataStore 
	Dim connDefault As ReadWriteConnection 
	Dim cmOrdersDetailsSelect3 As ReadWriteCommand 
	Dim OrdersDetailsSelect3 As IDataReader 

	Sub New() 
		MyBase.new() 
	End Sub 

	''' <summary>
	''' When Open is called again, the previous reader, connection and data store are released
	''' through Dispose before a new data store is made.
	''' </summary>
	Private Sub init_reader()
		If Not dsDefault Is Nothing Then Dispose()
		Initialize() 
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
		m_Disposed = False
	End Sub 

	''' <summary>
	''' Uses the same date, company and order-number rules as the adapter's count query, but always
	''' on a new read-write connection and never through a transaction.
	''' </summary>
	Public Function Open(ByVal dteStartDate As Date, _
			ByVal dteEndDate As Date, _
			ByVal lngCompanyID As Integer, _
			ByVal strOrderNo As String) As IDataReader
		' init reader
		init_reader()

		connDefault = dsDefault.GetReadWriteConnection() 

		scmdbuf = "SELECT " & "T1.[OrderID], " & "T3.[CompanyID], " & "T4.[CompanyName], " & "T4.[CompanyTruckRunNo], " & "T3.[OrderedDate], " & "T3.[OrderNo], " & "T1.[ProductID], " & "T2.[ProductPLUCode], " & "T2.[ProductDescription], " & "T1.[ItemQuantity], " & "T1.[OrderItemQuantity], " & "T1.[OrderItemType], " & "T3.[OrderCheckoutDate]" & " FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID])"
		scmdbuf = scmdbuf & " WHERE (T3.[OrderCheckoutDate] >= " & CStr(IIf(Date.Compare(dteStartDate, Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1)) > 0, "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(dteStartDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )")) & " and T3.[OrderCheckoutDate] <= " & CStr(IIf(Date.Compare(dteEndDate, Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1)) > 0, "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(dteEndDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )")) & ")"
		scmdbuf = scmdbuf & " and (T1.[ItemQuantity] > T1.[OrderItemQuantity])"
		' Company 0 and an empty order number each mean no filter for that value. Passing Nothing
		' for strOrderNo throws at .Length.
		sWhereString = ""
		If lngCompanyID <> 0 Then sWhereString = sWhereString & " and (T3.[CompanyID] = " & lngCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
		If strOrderNo.Length <> 0 Then sWhereString = sWhereString & " and (T3.[OrderNo] = '" & Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(strOrderNo, "'", "''")) & "')"
		scmdbuf = scmdbuf & sWhereString
		scmdbuf = scmdbuf & ""
		cmOrdersDetailsSelect3 = connDefault.GetCommand( _
			scmdbuf, False)
			cmOrdersDetailsSelect3.ErrorMask = 1
			' With CloseConnection, closing the returned reader also closes its connection.
			OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
		return OrdersDetailsSelect3
	End Function 

	''' <summary>
	''' Nested Finally blocks make sure the connection close and Cleanup still run when closing the
	''' reader throws. Only the first call after each Open does any work.
	''' </summary>
	Public Sub Dispose() Implements System.IDisposable.Dispose
		If ( Not ( m_Disposed ) ) Then
			m_Disposed = True
			Try
				If Not OrdersDetailsSelect3 Is Nothing Then OrdersDetailsSelect3.Close()
			Finally

				Try
				If Not connDefault Is Nothing Then connDefault.Close()
			Finally
				Cleanup()
			End Try

			End Try

		End If
	End Sub 

	''' <summary>
	''' Provides the usual reader-style Close name and does exactly what Dispose does.
	''' </summary>
	Public Sub Close()
		Dispose() 
	End Sub 

	''' <summary>
	''' Only disposes the data store; unlike the adapter's Cleanup it does not create a new one, so
	''' Open must run before the object is used again.
	''' </summary>
	Overloads Protected Sub  Cleanup()
		If Not dsDefault Is Nothing Then dsDefault.Dispose()
	End Sub 

	Private Sub  Initialize()
		m_Disposed = False
		scmdbuf = "" 

		GXt_char3 = "" 

		GXt_char4 = "" 

		sWhereString = "" 

	End Sub 

End Class 
