' Reads order lines joined with their product, specie, order and company rows for one company and
' a checkout-date range, and loads them into the OrdersDetails table of a typed dataset, adding a
' computed line total to each row. A caller may first set Filter, Order and Transaction, then call
' Fill or FillPage. The overloads that take dates and a company id store them in the AV fields,
' rebuild the ORDER BY text and hand off to executePrivate, which builds the SELECT, skips and
' reads rows, and appends them. The overloads without criteria read them from the array returned
' by GetFillParameters, so that array must be fetched and filled first. GetRecordCount runs a
' separate COUNT query over the same joins and criteria.
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils

Public Class AccountingExportProductCompanyDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter, IAccountingExportProductCompanyDataAdapter

	' Create a DataStore for default connection
	Private dsDefault As New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
	''' <summary>
	''' Target of the current fill, set by every Fill and FillPage before executePrivate adds rows
	''' to its OrdersDetails table.
	''' </summary>
	Private AccountingExportProductCompanySet As AccountingExportProductCompanyDataSet
	''' <summary>
	''' When set, executePrivate reads through this transaction's connection instead of opening its
	''' own; Initialize may pick it up from a thread data slot.
	''' </summary>
	Dim daCurrentTransaction As IDbTransaction

	''' <summary>
	''' filterCondition keeps the text given to Filter; filterString is the form built from it by
	''' QueryHelper.AddFilterString and placed directly after WHERE.
	''' </summary>
	Private filterCondition As String
	Private filterString As String
	Private filterStringCond As String

	''' <summary>
	''' ORDER BY text built from orderArray by GetOrderString; it is an empty string when the list
	''' is empty and is appended after the fixed WHERE criteria.
	''' </summary>
	Private orderString As String
	Private orderArray As ArrayList
	''' <summary>
	''' Created on first call to GetFillParameters and kept; index 0 is the start date, 1 the end
	''' date, 2 the company id.
	''' </summary>
	Private fillDataParameters() As SqlClient.SqlParameter

	Private rowOrdersDetails As AccountingExportProductCompanyDataSet.OrdersDetailsRow

	Private m_SpecieCode As Int16
	Private resourceManager As System.Resources.ResourceManager

	''' <summary>
	''' Criteria for the current fill, bound to the three query parameters in executePrivate.
	''' </summary>
	Private AV8dteStar As DateTime
	Private AV9dteEndC As DateTime
	Private AV10lngCom As Int32

	Private m_RecordCount As Int32

	Private scmdbuf As String

	''' <summary>
	''' Each column of the current reader row is read into an m_ value plus its m__...IsNull flag;
	''' the flag decides whether the dataset column gets DBNull or the value.
	''' </summary>
	Private m_OrderID As Int32
	Private m__OrderIDIsNull As Boolean
	Private m__OrderNoIsNull As Boolean
	Private m__OrderAccountIDIsNull As Boolean
	Private m__OrderedDateIsNull As Boolean
	Private m__OrderCheckoutDateIsNull As Boolean
	Private m__CompanyIDIsNull As Boolean
	Private m__CompanyNameIsNull As Boolean
	Private m__CompanyCodeIsNull As Boolean
	Private m__CompanyTruckRunNoIsNull As Boolean
	Private m__SpecieDescriptionIsNull As Boolean
	Private m__ProductPLUCodeIsNull As Boolean
	Private m__ProductDescriptionIsNull As Boolean
	Private m__OrderItemWeightIsNull As Boolean
	Private m__OrderItemQuantityIsNull As Boolean
	Private m__ProductWeightBasedIsNull As Boolean
	Private m_OrderNo As String
	Private m_OrderAccountID As String
	Private m_OrderedDate As DateTime
	Private m_OrderCheckoutDate As DateTime
	Private m_CompanyID As Int32
	Private m_CompanyName As String
	Private m_CompanyCode As String
	Private m_CompanyTruckRunNo As Int32
	Private m_SpecieDescription As String
	Private m_ProductPLUCode As String
	Private m_ProductDescription As String
	Private m_OrderItemWeight As Decimal
	Private m_OrderItemQuantity As Decimal
	Private m_ProductWeightBased As Boolean
	Private m__ProductIDIsNull As Boolean
	Private m__SpecieCodeIsNull As Boolean
	Private m__OrderItemWeightBasedIsNull As Boolean
	Private m_ProductID As Int32
	Private m_OrderItemWeightBased As Boolean
	Private m_ItemUnitPrice As Decimal
	Private m__ItemUnitPriceIsNull As Boolean
	Private m_ItemTotalPrice As Decimal

	''' <summary>
	''' Indexed by the Attribute enum value, giving the table-qualified column text used in ORDER
	''' BY.
	''' </summary>
	Private Shared attributeNames As String()

	''' <summary>
	''' Select1 objects serve the count query, Select2 objects the data query, so each keeps its own
	''' connection, command and reader.
	''' </summary>
	Private connOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyConnection
	Private cmOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyCommand
	Private OrdersDetailsSelect1 As IDataReader

	Private connOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyConnection
	Private cmOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyCommand
	Private OrdersDetailsSelect2 As IDataReader

	Public Property Transaction() As IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set(ByVal Value As IDbTransaction)
			daCurrentTransaction = Value
		End Set
	End Property

	Public Property Order() As ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal Value As ArrayList)
			orderArray = Value
		End Set
	End Property

	''' <summary>
	''' One sort key; the column text is looked up from attributeNames when it is built, so the enum
	''' value must be within 0 to 14.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As AccountingExportProductCompanyDataAdapter.Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal orderAttributeName As AccountingExportProductCompanyDataAdapter.Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			Me.OrderAttributeString = AccountingExportProductCompanyDataAdapter.attributeNames(Me.OrderAttributeName)
		End Sub

		''' <summary>
		''' Sorts ascending when no direction is given.
		''' </summary>
		Public Sub New(ByVal orderAttributeName As AccountingExportProductCompanyDataAdapter.Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = AccountingExportProductCompanyDataAdapter.attributeNames(Me.OrderAttributeName)
		End Sub
	End Class

	''' <summary>
	''' The numeric value of each member indexes attributeNames, so the member order must stay in
	''' step with the shared constructor's assignments.
	''' </summary>
	Public Enum Attribute
		OrderID
		OrderNo
		OrderAccountID
		OrderedDate
		OrderCheckoutDate
		CompanyID
		CompanyName
		CompanyCode
		CompanyTruckRunNo
		SpecieDescription
		ProductPLUCode
		ProductDescription
		OrderItemWeight
		OrderItemQuantity
		ProductWeightBased
	End Enum

	''' <summary>
	''' Joins the keys in list order; for CompanyName ascending then OrderCheckoutDate descending it
	''' yields " ORDER BY  T5.[CompanyName],  T4.[OrderCheckoutDate] DESC". An empty list gives an
	''' empty string, and every item must be an OrderAttribute.
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		Dim sOrderString As String
		sOrderString = ""
		Dim delimiter As String = ""
		If ListOrder.Count > 0 Then
			delimiter = " ORDER BY "
		End If
		Dim OrderObject As OrderAttribute
		Dim ordLoop As IEnumerator = ListOrder.GetEnumerator()
		While (ordLoop.MoveNext())
			OrderObject = ordLoop.Current()
			If OrderObject.OrderAttributeAscending Then
				sOrderString = sOrderString & delimiter & " " & OrderObject.OrderAttributeString
			Else
				sOrderString = sOrderString & delimiter & " " & OrderObject.OrderAttributeString & " DESC"
			End If

			' After the first key every later key is preceded by a comma instead of ORDER BY.
			delimiter = ", "
		End While
		Return sOrderString
	End Function

	''' <summary>
	''' Fills all 15 slots, 0 to 14, one per Attribute member, with the alias used for that column
	''' in the data query.
	''' </summary>
	Shared Sub New()
		ReDim attributeNames(14)
		attributeNames(0) = "T1.[OrderID]"
		attributeNames(1) = "T4.[OrderNo]"
		attributeNames(2) = "T4.[OrderAccountID]"
		attributeNames(3) = "T4.[OrderedDate]"
		attributeNames(4) = "T4.[OrderCheckoutDate]"
		attributeNames(5) = "T4.[CompanyID]"
		attributeNames(6) = "T5.[CompanyName]"
		attributeNames(7) = "T5.[CompanyCode]"
		attributeNames(8) = "T5.[CompanyTruckRunNo]"
		attributeNames(9) = "T3.[SpecieDescription]"
		attributeNames(10) = "T2.[ProductPLUCode]"
		attributeNames(11) = "T2.[ProductDescription]"
		attributeNames(12) = "T1.[OrderItemWeight]"
		attributeNames(13) = "T1.[OrderItemQuantity]"
		attributeNames(14) = "T2.[ProductWeightBased]"
	End Sub

	''' <summary>
	''' Starts with an empty sort list, so orderString is empty until Order is replaced and a fill
	''' rebuilds it.
	''' </summary>
	Public Sub New()
		Init_order_Ordersdetails()

		orderString = GetOrderString(Me.Order)
	End Sub

	''' <summary>
	''' Always reports Passthrough; assignments are ignored.
	''' </summary>
	Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
		Get
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As System.Data.MissingMappingAction)
		End Set
	End Property

	''' <summary>
	''' Always reports Ignore; assignments are ignored.
	''' </summary>
	Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
		Get
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As System.Data.MissingSchemaAction)
		End Set
	End Property

	''' <summary>
	''' Returns a new empty collection on every read, so mappings added to it do not persist.
	''' </summary>
	Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
		Get
			Dim mappings As New System.Data.Common.DataTableMappingCollection
			Return mappings
		End Get
	End Property

	''' <summary>
	''' Returns the dataset's existing tables as an array without changing them; schemaType is not
	''' used.
	''' </summary>
	Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
		Dim asa(dataSet.Tables.Count - 1) As DataTable
		dataSet.Tables.CopyTo(asa, 0)
		Return asa
	End Function

	''' <summary>
	''' The adapter only reads, so any call to Update throws.
	''' </summary>
	Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
		Throw New InvalidOperationException
	End Function

	''' <summary>
	''' Parameter names here carry no @ prefix; the same array is returned on every call, so values
	''' a caller sets on it persist and are later parsed by the Fill and FillPage overloads that
	''' take no criteria.
	''' </summary>
	Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
		If Me.fillDataParameters Is Nothing Then
			Dim dteStartCheckoutDate As New SqlClient.SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
			Dim dteEndCheckoutDate As New SqlClient.SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
			Dim lngCompanyID As New SqlClient.SqlParameter("lngCompanyID", SqlDbType.Int)
			Me.fillDataParameters = New SqlClient.SqlParameter() {dteStartCheckoutDate, dteEndCheckoutDate, lngCompanyID}
		End If
		Return DirectCast(Me.fillDataParameters, System.Data.IDataParameter())
	End Function

	''' <summary>
	''' Initialize runs before the criteria are stored because it resets them to defaults. Passing
	''' -1 as maxRows makes executePrivate add no TOP clause and read to the end. The return value
	''' is 0, not the number of rows added.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As AccountingExportProductCompanyDataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngCompanyID As Integer) As Integer Implements IAccountingExportProductCompanyDataAdapter.Fill
		Me.AccountingExportProductCompanySet = dataSet
		Me.Initialize()
		AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
		AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		AV10lngCom = lngCompanyID
		orderString = GetOrderString(Me.Order)
		Try
			executePrivate(0, -1)
		Finally
			Cleanup()
		End Try
		Return 0
	End Function

	''' <summary>
	''' Same steps as Fill, but passes startRow and maxRows so executePrivate returns one page; also
	''' returns 0.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As AccountingExportProductCompanyDataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngCompanyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProductCompanyDataAdapter.FillPage
		AccountingExportProductCompanySet = dataSet
		Initialize()


		AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)

		AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)

		AV10lngCom = lngCompanyID

		orderString = GetOrderString(Order)

		Try
			executePrivate(startRow, maxRows)
		Finally
			Cleanup()
		End Try
		Return 0
	End Function

	Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngCompanyID As Integer) As Integer Implements IAccountingExportProductCompanyDataAdapter.GetRecordCount
		Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate, lngCompanyID)
	End Function

	''' <summary>
	''' Opens its own read-only connection and never uses Transaction; the dates are bound as given,
	''' without the millisecond step used by Fill. The Finally block closes the reader and
	''' connection even when the query throws.
	''' </summary>
	Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngCompanyID As Integer) As Integer
		' Connections
		connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection
		OrdersDetailsSelect1 = Nothing
		Try

		cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T4.[CompanyID] = @lngCompanyID) ", False)

		' Parameters are added only when the command has none, and their order must match indexes
		' 0, 1, 2 used by the SetParameter calls.
		If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngCompanyID", SqlDbType.Int))
		End If
		cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, dteStartCheckoutDate)
		cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, dteEndCheckoutDate)
		cmOrdersDetailsSelect1.SetParameter(2, lngCompanyID)
		cmOrdersDetailsSelect1.ErrorMask = Deklarit.Data.ErrorMask.ThrowNoRows

		OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData


		' A DBNull count is reported as 0.
		If OrdersDetailsSelect1.IsDBNull(0) Then
			m_RecordCount = 0

		Else
			m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
		End If

		Finally
			If OrdersDetailsSelect1 IsNot Nothing Then
				OrdersDetailsSelect1.Close()
			End If

			dsDefault.CloseConnection(connOrdersDetailsSelect1)
		End Try

		Return m_RecordCount
	End Function

	''' <summary>
	''' A typed dataset is filled directly; any other DataSet gets a fresh typed dataset filled and
	''' merged into it, returning 0. Both routes need the criteria already set through
	''' GetFillParameters.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IAccountingExportProductCompanyDataAdapter.Fill
		AccountingExportProductCompanySet = TryCast(dataSet, AccountingExportProductCompanyDataSet)

		If AccountingExportProductCompanySet IsNot Nothing Then
			Return Fill(AccountingExportProductCompanySet)
		Else
			AccountingExportProductCompanySet = New AccountingExportProductCompanyDataSet
			Fill(AccountingExportProductCompanySet)
			dataSet.Merge(AccountingExportProductCompanySet)
			Return 0
		End If
	End Function

	''' <summary>
	''' Same routing as the untyped Fill, passing the page bounds through.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProductCompanyDataAdapter.FillPage
		AccountingExportProductCompanySet = TryCast(dataSet, AccountingExportProductCompanyDataSet)

		If AccountingExportProductCompanySet IsNot Nothing Then
			Return FillPage(AccountingExportProductCompanySet, startRow, maxRows)
		Else
			AccountingExportProductCompanySet = New AccountingExportProductCompanyDataSet
			FillPage(AccountingExportProductCompanySet, startRow, maxRows)
			dataSet.Merge(AccountingExportProductCompanySet)
			Return 0
		End If
	End Function

	''' <summary>
	''' Criteria come from the GetFillParameters array, turned to text and parsed back, so each
	''' Value must be set and readable by Date.Parse or Integer.Parse; if that array was never
	''' created an ArgumentException is thrown.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As AccountingExportProductCompanyDataSet) As Integer Implements IAccountingExportProductCompanyDataAdapter.Fill
		If fillDataParameters IsNot Nothing Then
			Fill(dataSet, Date.Parse(fillDataParameters(0).Value.ToString), Date.Parse(fillDataParameters(1).Value.ToString), Integer.Parse(fillDataParameters(2).Value.ToString))
		Else
			Throw New ArgumentException
		End If
		Return 0
	End Function

	''' <summary>
	''' Same as the criteria-less Fill, with the page bounds passed through.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As AccountingExportProductCompanyDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProductCompanyDataAdapter.FillPage
		If fillDataParameters IsNot Nothing Then
			FillPage(dataSet, Date.Parse(fillDataParameters(0).Value.ToString), Date.Parse(fillDataParameters(1).Value.ToString), Integer.Parse(fillDataParameters(2).Value.ToString), startRow, maxRows)
		Else
			Throw New ArgumentException
		End If
		Return 0
	End Function

	''' <summary>
	''' Builds and runs the data query, skips startRow rows, then adds up to maxRows rows to the
	''' target dataset; maxRows -1 means no limit.
	''' </summary>
	Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
		If daCurrentTransaction IsNot Nothing Then
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
		Else
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection
		End If


		' Skipping happens on the client, so TOP must cover the skipped rows as well: startRow 20
		' and maxRows 10 gives TOP 30, of which 20 are read past and 10 kept.
		If (maxRows >= 0) Then
			If (startRow = 0) Then
				' Whatever filterString holds sits between WHERE and the fixed criteria, so it
				' must read as valid SQL at that spot.
				scmdbuf = "SELECT TOP " + maxRows.ToString + "  T1.[OrderID], T4.[OrderNo], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderCheckoutDate], T4.[CompanyID], T5.[CompanyName], T5.[CompanyCode], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " + filterString + " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T4.[CompanyID] = @lngCompanyID)" + orderString
			Else
				scmdbuf = "SELECT TOP " + (startRow + maxRows).ToString + "  T1.[OrderID], T4.[OrderNo], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderCheckoutDate], T4.[CompanyID], T5.[CompanyName], T5.[CompanyCode], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " + filterString + " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T4.[CompanyID] = @lngCompanyID)" + orderString
			End If
		Else
			scmdbuf = "SELECT T1.[OrderID], T4.[OrderNo], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderCheckoutDate], T4.[CompanyID], T5.[CompanyName], T5.[CompanyCode], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " + filterString + " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T4.[CompanyID] = @lngCompanyID)" + orderString + " "
		End If


		cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)

		' As in the count query, parameters are added once and in the order of the indexes bound
		' below.
		If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngCompanyID", SqlDbType.Int))
		End If
		cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
		cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
		cmOrdersDetailsSelect2.SetParameter(2, AV10lngCom)
		cmOrdersDetailsSelect2.ErrorMask = Deklarit.Data.ErrorMask.ThrowNoRows

		OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData

		' Each Read moves one row ahead; after the loop the current row is row number startRow
		' (counting from 0), or HasMoreRows is False if there were too few rows.
		While (cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0)
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
			startRow = startRow - 1
		End While

		Dim rowsDone As Integer = 0

		' With maxRows -1 rowsDone never equals it, so the loop ends only when rows run out; the
		' current row is read first and Read is called at the end of each pass.
		Do While (cmOrdersDetailsSelect2.HasMoreRows AndAlso (rowsDone <> maxRows))
			' Ordinals 0 to 18 follow the column order of the SELECT list, so adding or moving a
			' column there means renumbering these reads.
			m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)

			m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderNoIsNull)

			m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderAccountIDIsNull)

			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)

			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)

			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__CompanyIDIsNull)

			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyNameIsNull)

			m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__CompanyCodeIsNull).TrimEnd(" "c)

			m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__CompanyTruckRunNoIsNull)

			m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__SpecieDescriptionIsNull)

			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__ProductPLUCodeIsNull)

			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__ProductDescriptionIsNull)

			m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 12, m__OrderItemWeightIsNull)

			m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 13, m__OrderItemQuantityIsNull)

			m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 14, m__ProductWeightBasedIsNull)

			m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 15, m__ProductIDIsNull)

			m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 16, m__SpecieCodeIsNull)

			m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 17, m__OrderItemWeightBasedIsNull)

			m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 18, m__ItemUnitPriceIsNull)

			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__ProductPLUCodeIsNull)

			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__ProductDescriptionIsNull)

			m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 14, m__ProductWeightBasedIsNull)

			m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 16, m__SpecieCodeIsNull)

			m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__SpecieDescriptionIsNull)

			m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderNoIsNull)

			m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderAccountIDIsNull)

			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)

			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)

			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__CompanyIDIsNull)

			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyNameIsNull)

			m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__CompanyCodeIsNull).TrimEnd(" "c)

			m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__CompanyTruckRunNoIsNull)

			' Weight-based lines price by weight, others by quantity: weight 2.5 at unit price
			' 4.00 gives 10.00, and quantity 3 at the same price gives 12.00.
			If Not m_OrderItemWeightBased Then
				m_ItemTotalPrice = m_OrderItemQuantity * m_ItemUnitPrice
			Else
				m_ItemTotalPrice = m_OrderItemWeight * m_ItemUnitPrice
			End If

			' Columns are set by name, storing DBNull when the matching IsNull flag is set;
			' ItemTotalPrice is set through the typed property and has no null case.
			rowOrdersDetails = AccountingExportProductCompanySet.OrdersDetails.NewOrdersDetailsRow()

			rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
			rowOrdersDetails("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
			rowOrdersDetails("OrderAccountID") = IIf(m__OrderAccountIDIsNull, Convert.DBNull, m_OrderAccountID)
			rowOrdersDetails("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
			rowOrdersDetails("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)
			rowOrdersDetails("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)
			rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
			rowOrdersDetails("CompanyCode") = IIf(m__CompanyCodeIsNull, Convert.DBNull, m_CompanyCode)
			rowOrdersDetails("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, Convert.DBNull, m_CompanyTruckRunNo)
			rowOrdersDetails("SpecieDescription") = IIf(m__SpecieDescriptionIsNull, Convert.DBNull, m_SpecieDescription)
			rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
			rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
			rowOrdersDetails.ItemTotalPrice = m_ItemTotalPrice
			rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
			rowOrdersDetails("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)
			rowOrdersDetails("ProductWeightBased") = IIf(m__ProductWeightBasedIsNull, Convert.DBNull, m_ProductWeightBased)

			' The row is counted only after it has been added, so rowsDone stays equal to the rows
			' placed in the dataset.
			AddRowOrdersdetails()
			rowsDone += 1
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
		Loop

		' Reader and connection are closed before Cleanup replaces the DataStore that owns the
		' connection.
		OrdersDetailsSelect2.Close()
		dsDefault.CloseConnection(connOrdersDetailsSelect2)

		Cleanup()
	End Sub

	''' <summary>
	''' Disposes the current DataStore and creates a new one with the same handler and connection
	''' string, so later calls on this adapter use a fresh store.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose()
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
	End Sub

	''' <summary>
	''' AcceptChanges leaves each added row in the Unchanged state, so the dataset does not report
	''' the loaded rows as pending inserts.
	''' </summary>
	Private Sub AddRowOrdersdetails()
		AccountingExportProductCompanySet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
		rowOrdersDetails.AcceptChanges()
	End Sub

	''' <summary>
	''' Setting the filter also rebuilds filterString, which only executePrivate uses.
	''' </summary>
	Public Property Filter() As String Implements IAccountingExportProductCompanyDataAdapter.Filter
		Get
			Return filterCondition
		End Get
		Set(ByVal Value As String)
			filterCondition = Value
			filterString = QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property

	Private Sub Init_order_Ordersdetails()
		Order = New ArrayList
	End Sub

	''' <summary>
	''' Returns the same column text OrderAttribute uses, indexed by the enum value.
	''' </summary>
	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		Return attributeNames(attribute)
	End Function

	''' <summary>
	''' Resets the criteria and every column value and null flag before a fill, so nothing from an
	''' earlier call leaks into the new one.
	''' </summary>
	Private Sub Initialize()
		resourceManager = Deklarit.Utils.ResourceManager.Instance

		AV8dteStar = Date.MinValue

		AV9dteEndC = Date.MinValue

		AV10lngCom = 0

		m_RecordCount = 0

		scmdbuf = ""

		m__OrderIDIsNull = False
		m_OrderID = 0

		m__OrderNoIsNull = False
		m_OrderNo = ""

		m__OrderAccountIDIsNull = False
		m_OrderAccountID = ""

		m__OrderedDateIsNull = False
		m_OrderedDate = DateTime.MinValue

		m__OrderCheckoutDateIsNull = False
		m_OrderCheckoutDate = DateTime.MinValue

		m__CompanyIDIsNull = False
		m_CompanyID = 0

		m__CompanyNameIsNull = False
		m_CompanyName = ""

		m__CompanyCodeIsNull = False
		m_CompanyCode = ""

		m__CompanyTruckRunNoIsNull = False
		m_CompanyTruckRunNo = 0

		m__SpecieDescriptionIsNull = False
		m_SpecieDescription = ""

		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = ""

		m__ProductDescriptionIsNull = False
		m_ProductDescription = ""

		m__OrderItemWeightIsNull = False
		m_OrderItemWeight = 0

		m__OrderItemQuantityIsNull = False
		m_OrderItemQuantity = 0

		m__ProductWeightBasedIsNull = False
		m_ProductWeightBased = False

		m__ProductIDIsNull = False
		m_ProductID = 0

		m__SpecieCodeIsNull = False
		m_SpecieCode = 0

		m__OrderItemWeightBasedIsNull = False
		m_OrderItemWeightBased = False

		m__ItemUnitPriceIsNull = False
		m_ItemUnitPrice = 0

		m_ItemTotalPrice = 0

		' Looks up the named thread data slot only when no transaction is set or the one set has
		' no Connection; an empty slot leaves Transaction as Nothing, so executePrivate opens its
		' own connection.
		If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
			Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
		End If

	End Sub

End Class
