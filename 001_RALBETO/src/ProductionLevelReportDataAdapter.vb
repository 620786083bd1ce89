' Reads order lines for a checkout-date range from SQL Server into the OrdersDetails table of a
' ProductionLevelReportDataSet. Each line is joined to its product, product type, location, area,
' order, company and company type, and only unpicked lines (ProductPick = 0) outside one fixed
' company name are kept. Every fill path ends in executePrivate, which builds the SELECT from the
' Filter text and the ORDER BY made from Order, binds the two date parameters, skips and caps rows
' for paging, and copies each row into the dataset through per-column scratch fields.
' GetRecordCount runs the same joins and conditions as a COUNT. The DataSet-only Fill and FillPage
' overloads take their dates from the array GetFillParameters creates, so that method must be
' called and its values set first.
Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Data.SqlClient

''' <summary>
''' Custom DataAdapter class based on DataStore
''' </summary>
Public Class ProductionLevelReportDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter, IProductionLevelReportDataAdapter

	''' <summary>
	''' One sort key for the Order list: the Attribute chosen, its direction, and the column text
	''' looked up in attributeNames by the enum's integer value, so Attribute.CompanyName (18) gives
	''' "T7.[CompanyName]". GetOrderString reads only the direction and the column text, so the text
	''' is fixed when the object is built.
	''' </summary>
	Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal orderAttributeNameValue As Attribute, ByVal orderAttributeAscendingValue As Boolean)
			Me.OrderAttributeName = orderAttributeNameValue
			Me.OrderAttributeAscending = orderAttributeAscendingValue
			' attributeNames is indexed by the enum's numeric value, so a value outside 0 to 23
			' throws IndexOutOfRangeException here, when the key is built rather than at fill
			' time.
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub

		''' <summary>
		''' With no direction given the key sorts ascending.
		''' </summary>
		Public Sub New(ByVal orderAttributeNameValue As Attribute)
			Me.OrderAttributeName = orderAttributeNameValue
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub
	End Class

	''' <summary>
	''' Target dataset of the current fill; every fill overload sets it before executePrivate
	''' appends rows to its OrdersDetails table.
	''' </summary>
	Private ProductionLevelReportSet As ProductionLevelReportDataSet = Nothing
	''' <summary>
	''' Backs the Transaction property; when set, fills and counts get their read-only connection
	''' from dsDefault.GetReadOnlyExternalConnection with its connection and the transaction itself,
	''' instead of a fresh read-only connection.
	''' </summary>
	Private daCurrentTransaction As IDbTransaction
	''' <summary>
	''' filterCondition keeps the text given to Filter; filterString is what
	''' QueryHelper.AddFilterString made of it and is what goes into the WHERE clause.
	''' </summary>
	Private filterCondition As String
	Private filterString As String
	Private filterStringCond As String
	''' <summary>
	''' ORDER BY text, rebuilt from Order at the start of each date-taking fill, so keys added to
	''' Order after construction still take effect on the next fill.
	''' </summary>
	Private orderString As String
	Private orderArray As ArrayList
	''' <summary>
	''' Cached result of GetFillParameters; it is Nothing until that method first runs, which is
	''' what the DataSet-only Fill and FillPage overloads test.
	''' </summary>
	Private fillDataParameters() As SqlParameter
	''' <summary>
	''' Row under construction, shared by executePrivate, which fills it, and AddRowOrdersdetails,
	''' which adds it to the table.
	''' </summary>
	Private rowOrdersDetails As ProductionLevelReportDataSet.OrdersDetailsRow
	Private m_CompanyTypeID As Int16
	''' <summary>
	''' Last result of GetInternalRecordCount; Initialize puts it back to 0.
	''' </summary>
	Private m_RecordCount As Int32
	Private m_ProductTypeID As Int32
	Private m_ProductAreaSortOrder As Int32
	Private m_CompanyTruckRunNo As Int32
	Private m_CompanyDeliveryPriority As Int32
	Private m_CompanyID As Int32
	Private m_OrderID As Int32
	Private m_ProductID As Int32
	Private m_ProductLocationID As Int32
	Private m_ProductAreaID As Int32
	Private m_ItemQuantity As Decimal
	Private m_OrderItemQuantity As Decimal
	Private m_OrderItemWeight As Decimal
	Private m_ProductCurrentQTY As Decimal
	Private m_ProductCurrentWeight As Decimal
	''' <summary>
	''' SQL text built by executePrivate for the current page.
	''' </summary>
	Private scmdbuf As String
	''' <summary>
	''' Start and end checkout dates for the select, with milliseconds reset. They are set after
	''' Initialize, which clears them to Date.MinValue.
	''' </summary>
	Private AV8dteStar As DateTime
	Private AV9dteEndC As DateTime
	Private m_OrderCheckoutDate As DateTime
	''' <summary>
	''' Null flags paired with the m_ value fields: each Db read call receives its flag, and the row
	''' assignment stores DBNull instead of the value when the flag is True.
	''' </summary>
	Private m__ProductPLUCodeIsNull As Boolean
	Private m__ProductAccountingCodeIsNull As Boolean
	Private m__ProductDescriptionIsNull As Boolean
	Private m__ProductTypeIDIsNull As Boolean
	Private m__ProductTypeIsNull As Boolean
	Private m__OrderItemTypeIsNull As Boolean
	Private m__ItemQuantityIsNull As Boolean
	Private m__OrderItemQuantityIsNull As Boolean
	Private m__OrderItemWeightIsNull As Boolean
	Private m__OrderItemNoteIsNull As Boolean
	Private m__ProductLocationDescriptionIsNull As Boolean
	Private m__ProductAreaDescriptionIsNull As Boolean
	Private m__ProductAreaSortOrderIsNull As Boolean
	Private m__CompanyTypeIDIsNull As Boolean
	Private m__CompanyTypeDescIsNull As Boolean
	Private m__CompanyTruckRunNoIsNull As Boolean
	Private m__CompanyDeliveryPriorityIsNull As Boolean
	Private m__CompanyIDIsNull As Boolean
	Private m__CompanyNameIsNull As Boolean
	Private m__OrderIDIsNull As Boolean
	Private m__OrderNoIsNull As Boolean
	Private m__OrderInstructionsIsNull As Boolean
	Private m__ProductCurrentQTYIsNull As Boolean
	Private m__ProductCurrentWeightIsNull As Boolean
	Private m__ProductIDIsNull As Boolean
	Private m__ProductLocationIDIsNull As Boolean
	Private m__ProductAreaIDIsNull As Boolean
	Private m__ProductPickIsNull As Boolean
	Private m_ProductPick As Boolean
	Private m__OrderCheckoutDateIsNull As Boolean
	Private m_ProductPLUCode As String
	Private m_ProductAccountingCode As String
	Private m_ProductDescription As String
	Private m_ProductType As String
	Private m_OrderItemType As String
	Private m_OrderItemNote As String
	Private m_ProductLocationDescription As String
	Private m_ProductAreaDescription As String
	Private m_CompanyTypeDesc As String
	Private m_CompanyName As String
	Private m_OrderNo As String
	Private m_OrderInstructions As String
	''' <summary>
	''' DataStore built from SqlServerHandler and Configuration.ConnectionString; it supplies the
	''' connections and the typed column reads. Cleanup disposes it and stores a new one here, so no
	''' local copy of it should be kept across a Cleanup call.
	''' </summary>
	Private dsDefault As DataStore = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
	Private resourceManager As System.Resources.ResourceManager
	''' <summary>
	''' Connection, command and reader for the count query.
	''' </summary>
	Private connOrdersDetailsSelect1 As ReadOnlyConnection
	Private cmOrdersDetailsSelect1 As ReadOnlyCommand
	Private OrdersDetailsSelect1 As IDataReader
	''' <summary>
	''' Connection, command and reader for the row select in executePrivate.
	''' </summary>
	Private connOrdersDetailsSelect2 As ReadOnlyConnection
	Private cmOrdersDetailsSelect2 As ReadOnlyCommand
	Private OrdersDetailsSelect2 As IDataReader
	''' <summary>
	''' Column text for each Attribute value, in enum order. The aliases T1 to T8 are the ones the
	''' SELECT and COUNT joins define, so an ORDER BY built from these only fits those queries. A
	''' new Attribute member needs a matching entry at the same index.
	''' </summary>
	Private Shared attributeNames() As String = New String() {"T2.[ProductPLUCode]","T2.[ProductAccountingCode]","T2.[ProductDescription]","T2.[ProductTypeID]","T5.[ProductType]","T1.[OrderItemType]","T1.[ItemQuantity]","T1.[OrderItemQuantity]","T1.[OrderItemWeight]","T1.[OrderItemNote]","T3.[ProductLocationDescription]","T4.[ProductAreaDescription]","T4.[ProductAreaSortOrder]","T7.[CompanyTypeID]","T8.[CompanyTypeDesc]","T7.[CompanyTruckRunNo]","T7.[CompanyDeliveryPriority]","T6.[CompanyID]","T7.[CompanyName]","T1.[OrderID]","T6.[OrderNo]","T6.[OrderInstructions]","T2.[ProductCurrentQTY]","T2.[ProductCurrentWeight]"}

	''' <summary>
	''' Default constructor, will initialize the order and filter expressions if any, to an empty string.
	''' </summary>
	Public Sub New()
		' Order starts as an empty list, so GetOrderString returns an empty string and the select
		' has no ORDER BY until keys are added.
		Init_order_Ordersdetails()
		orderString = GetOrderString(Order)
	End Sub

	''' <summary>
	''' Setting this before a fill runs the fill on that transaction's connection; when it is
	''' Nothing or has no Connection, the next fill's Initialize takes one from the thread instead.
	''' </summary>
	Public Property Transaction() As IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set(ByVal Value As IDbTransaction)
			daCurrentTransaction = Value
		End Set
	End Property

	''' <summary>
	''' Sort attributes.
	''' </summary>
	Public Property Order() As ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal Value As ArrayList)
			' The list is kept by reference, and the ORDER BY text is rebuilt from it on each
			' date-taking fill, so later additions still count. Every element must be an
			' OrderAttribute, or the typed For Each in GetOrderString throws InvalidCastException.
			orderArray = Value
		End Set
	End Property

	''' <summary>
	''' Returns the corrresponding ORDER BY string for the given ArrayList.
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		Dim orderString As String = ""
		Dim orderseparator As String = ""

		' An empty list yields an empty string, so the query gets no ORDER BY; a Nothing list
		' throws NullReferenceException on Count.
		If ListOrder.Count > 0 Then
			orderseparator = " ORDER BY "
		End If
		Dim Attr As ProductionLevelReportDataAdapter.OrderAttribute
		For Each Attr In ListOrder
			If Attr.OrderAttributeAscending Then
				orderString = orderString + orderseparator + " " + Attr.OrderAttributeString
			Else
				orderString = orderString + orderseparator + " " + Attr.OrderAttributeString + " DESC"
			End If
			' After the first key the separator becomes a comma, so [ProductAreaSortOrder
			' ascending, CompanyName descending] gives " ORDER BY  T4.[ProductAreaSortOrder],
			' T7.[CompanyName] DESC". The leading space lets it be appended straight after the
			' WHERE conditions.
			orderseparator = ", "
		Next
		Return orderString
	End Function

	''' <summary>
	''' Fixed at Passthrough; the setter discards its value.
	''' </summary>
	Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements IDataAdapter.MissingMappingAction
		Get
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As System.Data.MissingMappingAction)
		End Set
	End Property

	''' <summary>
	''' Fixed at Ignore; the setter discards its value.
	''' </summary>
	Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
		Get
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As System.Data.MissingSchemaAction)
		End Set
	End Property

	''' <summary>
	''' Get the Table Mappings for use with the DataTable.Load() method
	''' </summary>
	''' <returns>Datatable.Load compatible table mappings</returns>
	Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
		Get
			' A new, empty collection is built on every read, so mappings added to it are not kept
			' and never affect a fill.
			Dim mapping As Common.DataTableMappingCollection = New Common.DataTableMappingCollection
			Return mapping
		End Get
	End Property

	''' <summary>
	''' Not Implemented.
	''' </summary>
	Public Overridable Overloads Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements IDataAdapter.FillSchema
		' Returns the dataset's current tables as they are, without reading any schema from the
		' database, and ignores schemaType. With zero tables the upper bound -1 gives an empty
		' array.
		Dim arr() As DataTable = New DataTable(dataSet.Tables.Count - 1) {}
		dataSet.Tables.CopyTo(arr, 0)
		Return arr
	End Function

	''' <summary>
	''' Not Applicable.
	''' </summary>
	Public Overridable Overloads Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements IDataAdapter.Update
		' The adapter only reads, so every call throws.
		Throw New System.InvalidOperationException()
	End Function

	''' <summary>
	''' Returns an array of parameters for the Fill method.
	''' </summary>
	Public Overridable Overloads Function GetFillParameters() As System.Data.IDataParameter() Implements IDataAdapter.GetFillParameters
		' The parameters are created once, and the same array is handed back on every later call.
		' Values the caller sets on them therefore stay until the DataSet-only Fill or FillPage
		' reads them.
		If (fillDataParameters Is Nothing) Then
			' Index 0 is the start date and index 1 the end date; the DataSet-only overloads read
			' them by these positions, not by name.
			Dim dteStartCheckoutDateParameter As SqlParameter = New SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
			Dim dteEndCheckoutDateParameter As SqlParameter = New SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)

			fillDataParameters = New SqlParameter() { dteStartCheckoutDateParameter, dteEndCheckoutDateParameter }
		End If
		Return fillDataParameters
	End Function


	''' <summary>
	''' Fill the SQL Data Set and accept changes
	''' </summary>
	''' <param name="dataSet">The Data Set object to Fill</param>
	''' <param name="dteStartCheckoutDate">datetime value</param>
	''' <param name="dteEndCheckoutDate">datetime value</param>
	Public Overridable Overloads Function Fill(ByVal dataSet As ProductionLevelReportDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IProductionLevelReportDataAdapter.Fill
		' The target set is stored first, then Initialize resets state and picks up a transaction,
		' and only then are the dates set, because Initialize clears them to Date.MinValue.
		Me.ProductionLevelReportSet = dataSet

		Initialize()
		' ResetMilliseconds is applied here and in the count, so both queries compare
		' OrderCheckoutDate against the same bounds, and both bounds are inclusive in the SQL.
		AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
		AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		orderString = GetOrderString(Me.Order)

		Try
			' Start 0 and maxRows -1 read every matching row, because rowIndex never equals -1 in
			' the read loop.
			Me.executePrivate(0, -1)

		Finally
			' Runs on failure too; on success executePrivate has already called Cleanup, so the
			' DataStore is replaced a second time.
			Cleanup()
		End Try

		' The return value is always 0, not the number of rows added; the row count comes from
		' GetRecordCount or from the filled table.
		Return 0
	End Function

	''' <summary>
	''' Fill the SQL Data Set with a subset of records and accept changes
	''' </summary>
	Public Overridable Overloads Function FillPage(ByVal dataSet As ProductionLevelReportDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductionLevelReportDataAdapter.FillPage
		Me.ProductionLevelReportSet = dataSet

		Initialize()
		AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
		AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		orderString = GetOrderString(Me.Order)

		Try
			' For example, startRow 20 and maxRows 10 ask SQL Server for TOP 30 rows, skip the
			' first 20 on the client and keep at most 10.
			Me.executePrivate(startRow, maxRows)

		Finally
			Cleanup()
		End Try

		Return 0
	End Function

	''' <summary>
	''' Return the computed number for recors for a given set of criteria.
	''' </summary>
	Public Overridable Overloads Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IProductionLevelReportDataAdapter.GetRecordCount
		' Order plays no part in this count; Filter and Transaction are applied as in the fills.
		Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)
	End Function

	''' <summary>
	''' Return the number of raws for the give SQL query.
	''' </summary>
	Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
		' A Transaction with no Connection is treated like no Transaction. This method does not
		' call Initialize, so the thread data slot is not read here, and only a Transaction
		' already on the adapter is used.
		If Not daCurrentTransaction Is Nothing AndAlso daCurrentTransaction.Connection IsNot Nothing Then
			connOrdersDetailsSelect1 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
		Else
			connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
		End If
		' The count uses the same joins, fixed conditions and Filter as the select, but no
		' ordering. The dates go through ResetMilliseconds as in the fills, and it runs on the
		' Transaction's connection when one is set. CompanyName is compared with <>
		' after a LEFT JOIN, so a line whose order has no Company row gets NULL, fails the
		' test and is dropped, here and in the select.
		cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & " (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] <> 'RETAIL CHRISTMAS ORDERS') ", False)
		' Parameters are added only when the command has none, so a command that comes back with
		' them in place is not given duplicates. They are then filled by position, 0 for the start
		' and 1 for the end, in the order the names appear in the text.
		If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
		End If
		cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
		cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))
		cmOrdersDetailsSelect1.ErrorMask = ErrorMask.LogError
		Try
			OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData
			' COUNT(*) returns a single row, and a DBNull there is read as 0.
			If (OrdersDetailsSelect1.IsDBNull(0)) Then
				m_RecordCount = 0
			Else
				m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
			End If
		Finally
			' The reader is closed before the connection, and both are closed even when the query
			' throws. Cleanup is not called here, so dsDefault stays the same instance after a
			' count.
			If Not OrdersDetailsSelect1 Is Nothing Then OrdersDetailsSelect1.Close()
			dsDefault.CloseConnection(connOrdersDetailsSelect1)
		End Try
		Return (m_RecordCount)
	End Function

	''' <summary>
	''' Fill the SQL Data Set using the default FillSchema method
	''' </summary>
	''' <param name="dataSet">The Data Set object to Fill</param>
	Public Overridable Overloads Function Fill(ByVal dataSet As System.Data.DataSet) As Integer
		' A typed set is filled in place. Anything else gets a fresh ProductionLevelReportDataSet,
		' which is filled and then merged into the caller's DataSet with DataSet.Merge.
		Me.ProductionLevelReportSet = TryCast(dataSet, ProductionLevelReportDataSet)
		If Not Me.ProductionLevelReportSet Is Nothing Then
			' The argument's static type is ProductionLevelReportDataSet, so this binds to the
			' overload that reads its dates from GetFillParameters; passed as a plain DataSet it
			' would call this method again.
			Return Fill(Me.ProductionLevelReportSet)
		Else
			Me.ProductionLevelReportSet = New ProductionLevelReportDataSet
			' Its 0 return is discarded, and the dates still come from GetFillParameters.
			Fill(Me.ProductionLevelReportSet)
			dataSet.Merge(ProductionLevelReportSet)
			Return 0
		End If
	End Function

	''' <summary>
	''' Fill the SQL Data Set using the default FillSchema method
	''' </summary>
	''' <param name="dataSet">The Data Set object to Fill</param>
	Private Overloads Function IDataAdapter_Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements IDataAdapter.Fill
		' Routes IDataAdapter.Fill to the public, Overridable Fill(DataSet), so a subclass
		' override of that method also handles calls made through the interface.
		Return Me.Fill(dataSet)
	End Function

	''' <summary>
	''' Fill the SQL Data Set using the default FillSchema method
	''' </summary>
	''' <param name="dataSet">The Data Set object to Fill</param>
	Private Overloads Function IProductionLevelReportDataAdapter_Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements IProductionLevelReportDataAdapter.Fill
		' Routes IProductionLevelReportDataAdapter.Fill through the same Overridable Fill(DataSet)
		' as the IDataAdapter entry point.
		Return Me.Fill(dataSet)
	End Function

	''' <summary>
	''' Fill the SQL Data Set with a subset of records using the default FillSchema method
	''' </summary>
	''' <param name="dataSet">The Data Set object to Fill</param>
	Public Overridable Overloads Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductionLevelReportDataAdapter.FillPage
		' Same typed-or-merge split as Fill(DataSet), with the page bounds passed through
		' unchanged.
		Me.ProductionLevelReportSet = TryCast(dataSet, ProductionLevelReportDataSet)
		If Not Me.ProductionLevelReportSet Is Nothing Then
			Return FillPage(Me.ProductionLevelReportSet, startRow, maxRows)
		Else
			Me.ProductionLevelReportSet = New ProductionLevelReportDataSet
			FillPage(Me.ProductionLevelReportSet, startRow, maxRows)
			dataSet.Merge(ProductionLevelReportSet)
			Return 0
		End If
	End Function

	''' <summary>
	''' Fill the SQL Data Set
	''' </summary>
	''' <param name="dataSet">The Data Set object to Fill</param>
	Public Overridable Overloads Function Fill(ByVal dataSet As ProductionLevelReportDataSet) As Integer Implements IProductionLevelReportDataAdapter.Fill
		' fillDataParameters is Nothing until GetFillParameters has run, and then this throws
		' ArgumentException. A parameter whose Value was never set holds Nothing, and ToString on
		' it throws NullReferenceException.
		If Not fillDataParameters Is Nothing Then
			' Each value goes through ToString and DateTime.Parse, both under the current culture,
			' so it accepts a DateTime or a date string in that culture's format.
			Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString))
		Else
			Throw New ArgumentException()
		End If
		Return 0
	End Function

	''' <summary>
	''' Fill the SQL Data Set with a subset of records without accepting the changes
	''' </summary>
	''' <param name="dataSet">The Data Set object to Fill</param>
	Public Overridable Overloads Function FillPage(ByVal dataSet As ProductionLevelReportDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductionLevelReportDataAdapter.FillPage
		' Same preconditions as the DataSet-only Fill: GetFillParameters must have been called and
		' both Values set.
		If Not fillDataParameters Is Nothing Then
			FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString), startRow, maxRows)
		Else
			Throw New ArgumentException()
		End If
		Return 0
	End Function

	''' <summary>
	''' Fill the SQL Data Set
	''' </summary>
	''' <param name="startRow">number of rows to skip</param>
	''' <param name="maxRows">maximum number of rows to read, negative for all</param>
	Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

		' Only Nothing is tested here; Initialize has already swapped in the thread slot's
		' transaction when the set one was Nothing or had no Connection.
		If Not (Me.daCurrentTransaction Is Nothing) Then
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
		Else
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
		End If
		
		' A maxRows of 0 or more adds a TOP clause, so the server returns no more rows than the
		' page needs; a negative maxRows means all rows and no TOP.
		If (Not maxRows < 0) Then

			' From the first row, TOP is maxRows itself, so maxRows 0 gives TOP 0 and an empty
			' result. filterString sits straight in front of the fixed conditions. Before Filter
			' is set it is Nothing, which & joins as an empty string.
			If startRow = 0 Then
				scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T2.[ProductPLUCode], T2.[ProductAccountingCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], " & _
				"T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemQuantity], T1.[OrderItemWeight], T1.[OrderItemNote], " & _
				"T3.[ProductLocationDescription], T4.[ProductAreaDescription], T4.[ProductAreaSortOrder], T7.[CompanyTypeID], T8.[CompanyTypeDesc], " & _
				"T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], " & _
				"T6.[OrderInstructions], T2.[ProductCurrentQTY], T2.[ProductCurrentWeight], T1.[ProductID], " & _
				"T2.[ProductLocationID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON " & _
				"T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT " & _
				"JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = " & _
				"T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = " & _
				"T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & " (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] <> 'RETAIL CHRISTMAS ORDERS')" & orderString & ""
			Else
				' Later pages also need the rows being skipped, so TOP is startRow + maxRows. The
				' sum uses checked Integer arithmetic and throws OverflowException past
				' Integer.MaxValue.
				scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & "  T2.[ProductPLUCode], T2.[ProductAccountingCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], " & _
				"T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemQuantity], T1.[OrderItemWeight], T1.[OrderItemNote], " & _
				"T3.[ProductLocationDescription], T4.[ProductAreaDescription], T4.[ProductAreaSortOrder], T7.[CompanyTypeID], T8.[CompanyTypeDesc], " & _
				"T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], " & _
				"T6.[OrderInstructions], T2.[ProductCurrentQTY], T2.[ProductCurrentWeight], T1.[ProductID], " & _
				"T2.[ProductLocationID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON " & _
				"T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT " & _
				"JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = " & _
				"T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = " & _
				"T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & " (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] <> 'RETAIL CHRISTMAS ORDERS')" & orderString & ""
			End If
		Else
			' With no limit the whole result is fetched; any startRow is still skipped on the
			' client below.
			scmdbuf = "SELECT T2.[ProductPLUCode], T2.[ProductAccountingCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], " & _
			"T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemQuantity], T1.[OrderItemWeight], T1.[OrderItemNote], " & _
			"T3.[ProductLocationDescription], T4.[ProductAreaDescription], T4.[ProductAreaSortOrder], T7.[CompanyTypeID], T8.[CompanyTypeDesc], " & _
			"T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], " & _
			"T6.[OrderInstructions], T2.[ProductCurrentQTY], T2.[ProductCurrentWeight], T1.[ProductID], " & _
			"T2.[ProductLocationID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON " & _
			"T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT " & _
			"JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = " & _
			"T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = " & _
			"T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & " (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] <> 'RETAIL CHRISTMAS ORDERS')" & orderString & " "
		End If

		' The three SQL texts differ only in the TOP clause. A column added to one must be added
		' to all three and to the reads below at the same ordinal.
		cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)
		If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
		End If
		' Bound by position, as in the count query, from the AV8dteStar and AV9dteEndC values that
		' the calling fill set after Initialize.
		cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
		cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
		cmOrdersDetailsSelect2.ErrorMask = ErrorMask.LogError
		' The read loop takes values from the current row and calls Read only at its end. It
		' therefore relies on FetchData leaving the reader on the first row, with HasMoreRows
		' telling whether one exists.
		OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData
		' Client-side skip: each Read moves past one row, so startRow 20 leaves the reader on the
		' 21st row. With fewer rows than that, HasMoreRows turns False and nothing is added.
		While cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
			startRow = startRow - 1
		End While
		Dim rowIndex As Integer = 0
		' rowIndex counts rows added. With a negative maxRows the test rowIndex <> maxRows never
		' fails, so only the end of the reader stops the loop.
		While cmOrdersDetailsSelect2.HasMoreRows AndAlso rowIndex <> maxRows

			' Ordinals follow the SELECT list: 0 to 23 line up with Attribute and attributeNames,
			' and 24 to 28 are ProductID, ProductLocationID, ProductAreaID, ProductPick and
			' OrderCheckoutDate.
			Me.m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 0, m__ProductPLUCodeIsNull)
			Me.m_ProductAccountingCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__ProductAccountingCodeIsNull)
			Me.m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__ProductDescriptionIsNull)
			Me.m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3, m__ProductTypeIDIsNull)
			Me.m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__ProductTypeIsNull)
			Me.m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__OrderItemTypeIsNull)
			Me.m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 6, m__ItemQuantityIsNull)
			Me.m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 7, m__OrderItemQuantityIsNull)
			Me.m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 8, m__OrderItemWeightIsNull)
			Me.m_OrderItemNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__OrderItemNoteIsNull)
			Me.m_ProductLocationDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__ProductLocationDescriptionIsNull)
			Me.m_ProductAreaDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__ProductAreaDescriptionIsNull)
			Me.m_ProductAreaSortOrder = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 12, m__ProductAreaSortOrderIsNull)
			' CompanyTypeID is read as Int16 to match m_CompanyTypeID; the other IDs are read as
			' Int32.
			Me.m_CompanyTypeID = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 13, m__CompanyTypeIDIsNull)
			Me.m_CompanyTypeDesc = dsDefault.Db.GetString(OrdersDetailsSelect2, 14, m__CompanyTypeDescIsNull)
			Me.m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 15, m__CompanyTruckRunNoIsNull)
			Me.m_CompanyDeliveryPriority = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 16, m__CompanyDeliveryPriorityIsNull)
			Me.m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 17, m__CompanyIDIsNull)
			Me.m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 18, m__CompanyNameIsNull)
			Me.m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 19, m__OrderIDIsNull)
			Me.m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 20, m__OrderNoIsNull)
			Me.m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 21, m__OrderInstructionsIsNull)
			Me.m_ProductCurrentQTY = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 22, m__ProductCurrentQTYIsNull)
			Me.m_ProductCurrentWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 23, m__ProductCurrentWeightIsNull)
			Me.m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 24, m__ProductIDIsNull)
			Me.m_ProductLocationID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 25, m__ProductLocationIDIsNull)
			Me.m_ProductAreaID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 26, m__ProductAreaIDIsNull)
			Me.m_ProductPick = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 27, m__ProductPickIsNull)
			Me.m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 28, m__OrderCheckoutDateIsNull)
			Me.m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 0, m__ProductPLUCodeIsNull)
			Me.m_ProductAccountingCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__ProductAccountingCodeIsNull)
			Me.m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__ProductDescriptionIsNull)
			Me.m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3, m__ProductTypeIDIsNull)
			Me.m_ProductCurrentQTY = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 22, m__ProductCurrentQTYIsNull)
			Me.m_ProductCurrentWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 23, m__ProductCurrentWeightIsNull)
			Me.m_ProductLocationID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 25, m__ProductLocationIDIsNull)
			Me.m_ProductAreaID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 26, m__ProductAreaIDIsNull)
			Me.m_ProductLocationDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__ProductLocationDescriptionIsNull)
			Me.m_ProductAreaDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__ProductAreaDescriptionIsNull)
			Me.m_ProductAreaSortOrder = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 12, m__ProductAreaSortOrderIsNull)
			Me.m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__ProductTypeIsNull)
			Me.m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 17, m__CompanyIDIsNull)
			Me.m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 20, m__OrderNoIsNull)
			Me.m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 21, m__OrderInstructionsIsNull)
			Me.m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 28, m__OrderCheckoutDateIsNull)
			Me.m_CompanyTypeID = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 13, m__CompanyTypeIDIsNull)
			Me.m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 15, m__CompanyTruckRunNoIsNull)
			Me.m_CompanyDeliveryPriority = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 16, m__CompanyDeliveryPriorityIsNull)
			Me.m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 18, m__CompanyNameIsNull)
			Me.m_CompanyTypeDesc = dsDefault.Db.GetString(OrdersDetailsSelect2, 14, m__CompanyTypeDescIsNull)

			' NewOrdersDetailsRow only creates a detached row with the table's schema; it joins
			' the table in AddRowOrdersdetails.
			rowOrdersDetails = ProductionLevelReportSet.OrdersDetails.NewOrdersDetailsRow()
			' Only the 24 Attribute columns are written to the row, by name; a True null flag
			' stores DBNull, otherwise the field's value. IIf evaluates both branches, so the
			' field is read either way and its value is passed as Object.
			rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, System.Convert.DBNull, Me.m_ProductPLUCode)
			rowOrdersDetails("ProductAccountingCode") = IIf(m__ProductAccountingCodeIsNull, System.Convert.DBNull, Me.m_ProductAccountingCode)
			rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, System.Convert.DBNull, Me.m_ProductDescription)
			rowOrdersDetails("ProductTypeID") = IIf(m__ProductTypeIDIsNull, System.Convert.DBNull, Me.m_ProductTypeID)
			rowOrdersDetails("ProductType") = IIf(m__ProductTypeIsNull, System.Convert.DBNull, Me.m_ProductType)
			rowOrdersDetails("OrderItemType") = IIf(m__OrderItemTypeIsNull, System.Convert.DBNull, Me.m_OrderItemType)
			rowOrdersDetails("ItemQuantity") = IIf(m__ItemQuantityIsNull, System.Convert.DBNull, Me.m_ItemQuantity)
			rowOrdersDetails("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, System.Convert.DBNull, Me.m_OrderItemQuantity)
			rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, System.Convert.DBNull, Me.m_OrderItemWeight)
			rowOrdersDetails("OrderItemNote") = IIf(m__OrderItemNoteIsNull, System.Convert.DBNull, Me.m_OrderItemNote)
			rowOrdersDetails("ProductLocationDescription") = IIf(m__ProductLocationDescriptionIsNull, System.Convert.DBNull, Me.m_ProductLocationDescription)
			rowOrdersDetails("ProductAreaDescription") = IIf(m__ProductAreaDescriptionIsNull, System.Convert.DBNull, Me.m_ProductAreaDescription)
			rowOrdersDetails("ProductAreaSortOrder") = IIf(m__ProductAreaSortOrderIsNull, System.Convert.DBNull, Me.m_ProductAreaSortOrder)
			rowOrdersDetails("CompanyTypeID") = IIf(m__CompanyTypeIDIsNull, System.Convert.DBNull, Me.m_CompanyTypeID)
			rowOrdersDetails("CompanyTypeDesc") = IIf(m__CompanyTypeDescIsNull, System.Convert.DBNull, Me.m_CompanyTypeDesc)
			rowOrdersDetails("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, System.Convert.DBNull, Me.m_CompanyTruckRunNo)
			rowOrdersDetails("CompanyDeliveryPriority") = IIf(m__CompanyDeliveryPriorityIsNull, System.Convert.DBNull, Me.m_CompanyDeliveryPriority)
			rowOrdersDetails("CompanyID") = IIf(m__CompanyIDIsNull, System.Convert.DBNull, Me.m_CompanyID)
			rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, System.Convert.DBNull, Me.m_CompanyName)
			rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, System.Convert.DBNull, Me.m_OrderID)
			rowOrdersDetails("OrderNo") = IIf(m__OrderNoIsNull, System.Convert.DBNull, Me.m_OrderNo)
			rowOrdersDetails("OrderInstructions") = IIf(m__OrderInstructionsIsNull, System.Convert.DBNull, Me.m_OrderInstructions)
			rowOrdersDetails("ProductCurrentQTY") = IIf(m__ProductCurrentQTYIsNull, System.Convert.DBNull, Me.m_ProductCurrentQTY)
			rowOrdersDetails("ProductCurrentWeight") = IIf(m__ProductCurrentWeightIsNull, System.Convert.DBNull, Me.m_ProductCurrentWeight)

			AddRowOrdersdetails()
			rowIndex = rowIndex + 1
			' Read moves to the next row, and its result becomes the loop's HasMoreRows test.
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
		End While

		' The reader is closed before its connection, then Cleanup replaces dsDefault; Fill and
		' FillPage call Cleanup again in their Finally.
		OrdersDetailsSelect2.Close()
		dsDefault.CloseConnection(connOrdersDetailsSelect2)

		Cleanup()

	End Sub

	''' <summary>
	''' Cleanup and release resources.
	''' </summary>
	Protected Sub Cleanup()
		' Disposes the current DataStore and creates a new one for the next call.
		dsDefault.Dispose()
		' The replacement is built exactly as in the field initializer, so the next fill or count
		' starts from a DataStore made the same way as a new adapter's.
		dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
	End Sub

	''' <summary>
	''' Adds the row ordersdetails to the dataset table.
	''' </summary>
	Private Sub AddRowOrdersdetails()
		' Adds the row built in executePrivate, then AcceptChanges marks it Unchanged, so the
		' filled table reports no pending changes from the fill.
		ProductionLevelReportSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
		rowOrdersDetails.AcceptChanges()
	End Sub

	''' <summary>
	''' This function is used to set the filter criteria. 
	''' This function must be utilized before Fill() or FillPage().
	''' </summary>
	Public Property Filter() As String Implements IProductionLevelReportDataAdapter.Filter
		Get
			Return Me.filterCondition
		End Get
		Set(ByVal Value As String)
			Me.filterCondition = Value
			' The derived text is computed at once, but it reaches SQL only at the next fill or
			' count, which join it into the WHERE clause as text.
			filterString = QueryHelper.AddFilterString(Me.filterCondition)
		End Set
	End Property

	Private Sub Init_order_Ordersdetails()
		' Assigns through the Order property, which stores the list in orderArray.
		Order = New ArrayList()
	End Sub

	''' <summary>
	''' Return the column name used for sorting.
	''' </summary>
	Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
		' Same lookup as OrderAttribute: the enum's value indexes attributeNames, and a value
		' outside 0 to 23 throws IndexOutOfRangeException.
		Return attributeNames(attributeValue)
	End Function


	''' <summary>Specifies the columns in the SELECT clause of the Ordersdetails table.</summary>
	Public Enum Attribute
		''' <summary>
		''' Each member's value is its index in attributeNames and its ordinal in the SELECT list,
		''' and its name is the OrdersDetails column it fills. All three must stay aligned.
		''' </summary>
		ProductPLUCode = 0
		ProductAccountingCode = 1
		ProductDescription = 2
		ProductTypeID = 3
		ProductType = 4
		OrderItemType = 5
		ItemQuantity = 6
		OrderItemQuantity = 7
		OrderItemWeight = 8
		OrderItemNote = 9
		ProductLocationDescription = 10
		ProductAreaDescription = 11
		ProductAreaSortOrder = 12
		CompanyTypeID = 13
		CompanyTypeDesc = 14
		CompanyTruckRunNo = 15
		CompanyDeliveryPriority = 16
		CompanyID = 17
		CompanyName = 18
		OrderID = 19
		OrderNo = 20
		OrderInstructions = 21
		ProductCurrentQTY = 22
		ProductCurrentWeight = 23
	End Enum

	''' <summary>Initializes class data members with their default values.</summary>
	Private Sub Initialize()
		resourceManager = Deklarit.Utils.ResourceManager.Instance
		' The fill overloads set the real date bounds right after this call returns.
		AV8dteStar = Date.MinValue
		AV9dteEndC = Date.MinValue
		m_RecordCount = 0
		scmdbuf = ""
		' Every value field and its null flag return to defaults, so nothing from a previous fill
		' carries over. The read loop also overwrites each of them for every row before it builds
		' the row.
		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = ""
		m__ProductAccountingCodeIsNull = False
		m_ProductAccountingCode = ""
		m__ProductDescriptionIsNull = False
		m_ProductDescription = ""
		m__ProductTypeIDIsNull = False
		m_ProductTypeID = 0
		m__ProductTypeIsNull = False
		m_ProductType = ""
		m__OrderItemTypeIsNull = False
		m_OrderItemType = ""
		m__ItemQuantityIsNull = False
		m_ItemQuantity = 0
		m__OrderItemQuantityIsNull = False
		m_OrderItemQuantity = 0
		m__OrderItemWeightIsNull = False
		m_OrderItemWeight = 0
		m__OrderItemNoteIsNull = False
		m_OrderItemNote = ""
		m__ProductLocationDescriptionIsNull = False
		m_ProductLocationDescription = ""
		m__ProductAreaDescriptionIsNull = False
		m_ProductAreaDescription = ""
		m__ProductAreaSortOrderIsNull = False
		m_ProductAreaSortOrder = 0
		m__CompanyTypeIDIsNull = False
		m_CompanyTypeID = 0
		m__CompanyTypeDescIsNull = False
		m_CompanyTypeDesc = ""
		m__CompanyTruckRunNoIsNull = False
		m_CompanyTruckRunNo = 0
		m__CompanyDeliveryPriorityIsNull = False
		m_CompanyDeliveryPriority = 0
		m__CompanyIDIsNull = False
		m_CompanyID = 0
		m__CompanyNameIsNull = False
		m_CompanyName = ""
		m__OrderIDIsNull = False
		m_OrderID = 0
		m__OrderNoIsNull = False
		m_OrderNo = ""
		m__OrderInstructionsIsNull = False
		m_OrderInstructions = ""
		m__ProductCurrentQTYIsNull = False
		m_ProductCurrentQTY = 0
		m__ProductCurrentWeightIsNull = False
		m_ProductCurrentWeight = 0
		m__ProductIDIsNull = False
		m_ProductID = 0
		m__ProductLocationIDIsNull = False
		m_ProductLocationID = 0
		m__ProductAreaIDIsNull = False
		m_ProductAreaID = 0
		m__ProductPickIsNull = False
		m_ProductPick = False
		m__OrderCheckoutDateIsNull = False
		m_OrderCheckoutDate = Date.MinValue
		' A Transaction set explicitly takes precedence. Otherwise one is taken from the
		' thread's named data slot "_Deklarit_Transaction". Once set it remains for later
		' fills on this adapter until it has completed, because this step runs only when
		' Transaction is Nothing or finished.
		If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
			' Thread.GetData returns Nothing when nothing was stored in the slot, which leaves
			' Transaction Nothing and sends the fill to a fresh read-only connection. A stored
			' object that is not an IDbTransaction makes CType throw InvalidCastException.
			Transaction = CType(Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
		End If
	End Sub
End Class
