' Reads order line items whose order checkout date falls within an inclusive date range into the
' OrdersDetails table of a typed data set. Each row joins product, product type, packaging, order,
' company and company type data. Callers either pass the two dates to Fill or FillPage, or set the
' values of the parameters from GetFillParameters and call the overloads that take only a data
' set. Both routes end in executePrivate, which builds the SELECT from the current Filter fragment
' and Order list, adds TOP for paging, and copies each row through per-column field buffers into
' new data rows. GetRecordCount runs a matching COUNT for the same range and filter. Each fill
' first calls Initialize, which resets state and may join a thread-bound transaction, and ends
' with Cleanup, which swaps in a fresh data store.
Option Strict On
Option Explicit On
Option Compare Binary

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Read-only adapter over a fixed multi-table join. It keeps per-call state in fields: the target
''' data set, the date bounds, the row buffers and the connections. Two fills running at once on one
''' instance would therefore share those fields.
''' </summary>
Public Class OrderDataDetailsDateRangeDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter, IOrderDataDetailsDateRangeDataAdapter

	' The OrderDataDetailsDateRangeDataSet containing the data.
	Private OrderDataDetailsDateRangeSet As OrderDataDetailsDateRangeDataSet
	' The current transaction of this data adapter or Nothing if none exists.
	Private daCurrentTransaction As IDbTransaction
	' The filter condition.
	Private filterCondition As String
	' The added WHERE string.
	Private filterString As String
	Private filterStringCond As String
	' The added ORDER BY string.
	Private orderString As String
	' The order array.
	Private orderArray As ArrayList
	' The parameters of this data adapter.
	Private fillDataParameters As SqlParameter()
	' The current data row.
	Private rowOrdersDetails As OrderDataDetailsDateRangeDataSet.OrdersDetailsRow
	' The values in the database.
	Private m_CompanyTypeID As Int16
	' The RecordCounts variable for storing records count.
	Private m_RecordCount As Int32
	''' <summary>
	''' Per-row buffers: each pass of the copy loop in executePrivate reads one row's columns into
	''' these fields before copying them into a data row.
	''' </summary>
	Private m_OrderID As Int32
	Private m_ProductID As Int32
	Private m_OrderDetailsID As Int32
	Private m_CompanyID As Int32
	Private m_ProductTypeID As Int32
	Private m_ProductPackagingID As Int32
	Private m_ItemUnitPrice As [Decimal]
	Private m_ItemQuantity As [Decimal]
	Private m_OrderItemWeight As [Decimal]
	Private m_OrderItemQuantity As [Decimal]
	''' <summary>
	''' SQL text built by executePrivate for the current fill.
	''' </summary>
	Private scmdbuf As String
	''' <summary>
	''' Start and end bounds for the fill. Fill or FillPage sets them after Initialize has reset
	''' them.
	''' </summary>
	Private AV8dteStar As DateTime
	Private AV9dteEndC As DateTime
	Private m_OrderCheckoutDate As DateTime
	''' <summary>
	''' Each flag is set by the matching Db getter when its column was NULL. It decides whether the
	''' data row gets DBNull instead of the buffered value.
	''' </summary>
	Private m__OrderIDIsNull As Boolean
	Private m__OrderCheckoutDateIsNull As Boolean
	Private m__ProductIDIsNull As Boolean
	Private m__ProductPLUCodeIsNull As Boolean
	Private m__ProductDescriptionIsNull As Boolean
	Private m__CyhperTypeIsNull As Boolean
	Private m__CompanyTypeDescIsNull As Boolean
	Private m__ProductTypeIsNull As Boolean
	Private m__ProductPackagingIsNull As Boolean
	Private m__OrderItemWeightBasedIsNull As Boolean
	Private m_OrderItemWeightBased As Boolean
	Private m__OrderItemTypeIsNull As Boolean
	Private m__ItemUnitPriceIsNull As Boolean
	Private m__ItemQuantityIsNull As Boolean
	Private m__OrderItemWeightIsNull As Boolean
	Private m__OrderItemQuantityIsNull As Boolean
	Private m__ProductPickIsNull As Boolean
	Private m_ProductPick As Boolean
	Private m__PriceChangeReasonIsNull As Boolean
	Private m__OrderItemNoteIsNull As Boolean
	Private m__InPickingListIsNull As Boolean
	Private m_InPickingList As Boolean
	Private m__OrderDetailsIDIsNull As Boolean
	Private m__OrderItemPickInfoIsNull As Boolean
	Private m__CompanyIDIsNull As Boolean
	Private m__ProductTypeIDIsNull As Boolean
	Private m__ProductPackagingIDIsNull As Boolean
	Private m__CompanyTypeIDIsNull As Boolean
	Private m_ProductPLUCode As String
	Private m_ProductDescription As String
	Private m_CyhperType As String
	Private m_CompanyTypeDesc As String
	Private m_ProductType As String
	Private m_ProductPackaging As String
	Private m_OrderItemType As String
	Private m_PriceChangeReason As String
	Private m_OrderItemNote As String
	Private m_OrderItemPickInfo As String
	' Data Store.
	Private dsDefault As DataStore
	' The ResourceManager.
	Private resManager As System.Resources.ResourceManager
	' The ReadOnlyConnection.
	Private connOrdersDetailsSelect1 As ReadOnlyConnection
	' The ReadOnlyCommand.
	Private cmOrdersDetailsSelect1 As ReadOnlyCommand
	' The DataReader.
	Private OrdersDetailsSelect1 As IDataReader
	' The ReadOnlyConnection.
	Private connOrdersDetailsSelect2 As ReadOnlyConnection
	' The ReadOnlyCommand.
	Private cmOrdersDetailsSelect2 As ReadOnlyCommand
	' The DataReader.
	Private OrdersDetailsSelect2 As IDataReader

	' Constructor.
	Public Sub New()
		MyBase.New()

		' Initialize Data Store.
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)

		' Initialize order, parameters and filter.
		Init_order_Ordersdetails()
		' The freshly created Order list is empty, so this yields no ORDER BY. Fill and FillPage
		' rebuild the string from Order on every call, so later changes to Order still take
		' effect.
		orderString = GetOrderString(Order)
	End Sub

	''' <summary>
	''' Setting this moves the next fill onto the transaction's connection. Initialize keeps the
	''' value while its Connection is set; otherwise it replaces it from the thread data slot, so a
	''' completed transaction is dropped on the next fill.
	''' </summary>
	Public Property Transaction() As IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set(ByVal Value As IDbTransaction)
			' Set current transaction.
			daCurrentTransaction = Value
		End Set
	End Property

	''' <summary>
	''' Holds OrderAttribute items. GetOrderString casts each element to OrderAttribute, so any
	''' other element type throws InvalidCastException when the next fill builds its SQL.
	''' GetRecordCount ignores this list.
	''' </summary>
	Public Property [Order]() As ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal Value As ArrayList)
			orderArray = Value
		End Set
	End Property

	''' <summary>
	''' Builds the ORDER BY text. The first entry gets " ORDER BY " and later ones ", ", each
	''' followed by a space and the aliased column, plus " DESC" when not ascending. Example:
	''' OrderID ascending then ProductID descending gives " ORDER BY  T1.[OrderID],  T1.[ProductID]
	''' DESC". An empty list gives no clause; a Nothing list throws at Count.
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		Dim orderBuilder As String = ""
		Dim orderIsFirst As String = ""
		If ListOrder.Count > 0 Then
			orderIsFirst = " ORDER BY "
		End If
		Dim currentAttribute As OrderDataDetailsDateRangeDataAdapter.OrderAttribute
		For Each currentAttribute In ListOrder
			If currentAttribute.OrderAttributeAscending Then
				orderBuilder = String.Concat(orderBuilder, orderIsFirst, " ", currentAttribute.OrderAttributeString)
			Else
				orderBuilder = String.Concat(orderBuilder, orderIsFirst, " ", currentAttribute.OrderAttributeString, " DESC")
			End If
			' After the first entry the prefix becomes a comma, so ORDER BY appears only once.
			orderIsFirst = ", "
		Next
		Return orderBuilder
	End Function

	''' <summary>
	''' The setter discards any value, so the getter always reports Passthrough.
	''' </summary>
	Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
		Get
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As System.Data.MissingMappingAction)
		End Set
	End Property

	''' <summary>
	''' Likewise fixed: assignments are ignored and Ignore is always returned.
	''' </summary>
	Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
		Get
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As System.Data.MissingSchemaAction)
		End Set
	End Property

	''' <summary>
	''' A new empty collection is built on every read. Mappings added to the returned collection are
	''' not kept and play no part in any fill.
	''' </summary>
	Public ReadOnly Property TableMappings() As ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
		Get
			Dim dtmColl As New System.Data.Common.DataTableMappingCollection
			Return dtmColl
		End Get
	End Property

	''' <summary>
	''' Adds no schema and ignores schemaType. It returns the tables the data set already has,
	''' copied into an array sized to Tables.Count, which has zero length when there are none.
	''' </summary>
	Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
		Dim dataTableArray() As DataTable
		dataTableArray = New DataTable(dataSet.Tables.Count - 1) {}
		dataSet.Tables.CopyTo(dataTableArray, 0)
		Return dataTableArray
	End Function

	Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
		' Writing back is not supported; the adapter only reads.
		Throw New System.InvalidOperationException
	End Function

	''' <summary>
	''' Created once and then reused, so callers set Value on the returned parameters. The
	''' data-set-only Fill and FillPage overloads read index 0 as the start date and index 1 as the
	''' end date. Until this method has run, those overloads throw ArgumentException.
	''' </summary>
	Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
		If fillDataParameters Is Nothing Then
			Dim SqlParamdteStartCheckoutDate As New SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
			Dim SqlParamdteEndCheckoutDate As New SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
			fillDataParameters = New SqlParameter(){SqlParamdteStartCheckoutDate, SqlParamdteEndCheckoutDate}
		End If
		Return fillDataParameters
	End Function

	''' <summary>
	''' Order of steps matters. Initialize resets the date bounds to DateTime.MinValue, so the
	''' bounds must be assigned after it. Cleanup in Finally replaces the data store even when the
	''' query throws. The return value is 0 regardless of how many rows were added.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As OrderDataDetailsDateRangeDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IOrderDataDetailsDateRangeDataAdapter.Fill
		' Set order data set.
		OrderDataDetailsDateRangeSet = dataSet
		' Initialize.
		Initialize()
		'Set the values of the input variables.
		AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
		AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		'Set order string.
		orderString = GetOrderString(Order)
		'Execute.
		Try
			' A maxRows of -1 means no TOP clause and no row limit in the copy loop.
			executePrivate(0, -1)
		Finally
			Cleanup()
		End Try

		Return 0
	End Function

	''' <summary>
	''' Same sequence as the date-based Fill, but startRow and maxRows are passed through so
	''' executePrivate copies only one page. It also returns 0.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As OrderDataDetailsDateRangeDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderDataDetailsDateRangeDataAdapter.FillPage
		' Set order data set.
		OrderDataDetailsDateRangeSet = dataSet
		' Initialize.
		Initialize()
		'Set the values of the input variables.
		AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
		AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		'Set order string.
		orderString = GetOrderString(Order)
		'Execute.
		Try
			executePrivate(startRow, maxRows)
		Finally
			Cleanup()
		End Try

		Return 0
	End Function

	''' <summary>
	''' Counts rows for the same joins, date range and Filter that a fill reads, without Order or
	''' paging. This gives the total against which pages are computed.
	''' </summary>
	Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IOrderDataDetailsDateRangeDataAdapter.GetRecordCount
		Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)
	End Function

	' Method initializes the command
	' and fetches data from the database
	' according to the date range entered.
	Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
		Dim internalRecordCount As Integer
		' The count uses its own read-only connection. The Finally block closes it whether or not
		' the fetch succeeds.
		connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
		' This count covers the date range and Filter, and the bounds are inclusive and have
		' their milliseconds reset as in Fill. The transaction used by Fill is not applied here.
		cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM (((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) LEFT JOIN [CompanyType] T7 ON T7.[CompanyTypeID] = T6.[CompanyTypeID]) WHERE " + filterString + " T5.[OrderCheckoutDate] >= @dteStartCheckoutDate and T5.[OrderCheckoutDate] <= @dteEndCheckoutDate ", False)
		' Parameters are added only while the command has none, so a command that already carries
		' the pair is not given a second one. They are then set by position: 0 for the start, 1
		' for the end.
		If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
		End If
		cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
		cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))
		cmOrdersDetailsSelect1.ErrorMask = ErrorMask.IgnoreNotFound
		OrdersDetailsSelect1 = Nothing
		Try
			OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()
			' A NULL count is stored as 0.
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
		' The result also lands in the shared m_RecordCount field, which the next Initialize
		' resets to 0.
		internalRecordCount = m_RecordCount
		Return internalRecordCount
	End Function

	''' <summary>
	''' Accepts any DataSet. A typed OrderDataDetailsDateRangeDataSet is filled directly. Any other
	''' data set gets a new typed set that is filled and then merged in, so it ends up holding the
	''' loaded rows. Both paths take the dates from GetFillParameters and throw ArgumentException if
	''' it was never called.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer
		OrderDataDetailsDateRangeSet = TryCast(dataSet, OrderDataDetailsDateRangeDataSet)
		If (OrderDataDetailsDateRangeSet IsNot Nothing) Then
			Return Fill(OrderDataDetailsDateRangeSet)
		Else
			OrderDataDetailsDateRangeSet = New OrderDataDetailsDateRangeDataSet
			Fill(OrderDataDetailsDateRangeSet)
			dataSet.Merge(OrderDataDetailsDateRangeSet)
			Return 0
		End If
	End Function

	' Do not change this code.
	Private Function OrderDataDetailsDateRangeDataAdapter_Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill
		' Routes IDataAdapter.Fill to the public Fill(DataSet), which picks the typed or the merge
		' path.
		Return Fill(dataSet)
	End Function

	' Do not change this code.
	Private Function IOrderDataDetailsDateRangeDataAdapter_Fill(ByVal dataSet As DataSet) As Integer Implements IOrderDataDetailsDateRangeDataAdapter.Fill
		' Same routing for the adapter's own interface.
		Return Fill(dataSet)
	End Function

	''' <summary>
	''' Same typed-or-merge split as Fill(DataSet), with the page window passed through.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderDataDetailsDateRangeDataAdapter.FillPage
		OrderDataDetailsDateRangeSet = TryCast(dataSet, OrderDataDetailsDateRangeDataSet)
		If (OrderDataDetailsDateRangeSet IsNot Nothing) Then
			Return FillPage(OrderDataDetailsDateRangeSet, startRow, maxRows)
		Else
			OrderDataDetailsDateRangeSet = New OrderDataDetailsDateRangeDataSet
			FillPage(OrderDataDetailsDateRangeSet, startRow, maxRows)
			dataSet.Merge(OrderDataDetailsDateRangeSet)
			Return 0
		End If
	End Function

	''' <summary>
	''' Reads the dates back from the parameters through ToString and DateTime.Parse, both in the
	''' current culture. Each Value must therefore be set to something whose text parses as a date;
	''' a Value left as Nothing makes ToString throw. The default DateTime text carries no
	''' fractional seconds.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As OrderDataDetailsDateRangeDataSet) As Integer Implements IOrderDataDetailsDateRangeDataAdapter.Fill
		If (fillDataParameters IsNot Nothing) Then
			Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()))
		Else
			Throw New ArgumentException
		End If
		Return 0
	End Function

	''' <summary>
	''' Page variant of the overload above, with the same parameter requirements and the same 0
	''' result.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As OrderDataDetailsDateRangeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderDataDetailsDateRangeDataAdapter.FillPage
		If (fillDataParameters IsNot Nothing) Then
			FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()), startRow, maxRows)
		Else
			Throw New ArgumentException
		End If
		Return 0
	End Function

	' Method Initializes the command and fetches
	' data from the database according to the
	' date range entered.
	Public Sub executePrivate(ByVal startRow As Int32, ByVal maxRows As Int32)
		' With a transaction set, the query runs on that transaction's own connection and inside
		' it. Otherwise a new read-only connection comes from the data store.
		If daCurrentTransaction IsNot Nothing Then
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
		Else
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
		End If
		'Set the command statement.
		If maxRows >= 0 Then
			' Paging is done partly in SQL and partly here. TOP limits the fetch to the rows up to
			' the end of the page, and the skip loop below discards the rows before the page.
			If startRow = 0 Then
				scmdbuf = "SELECT " & "TOP " & maxRows.ToString() & "  T1.[OrderID], T5.[OrderCheckoutDate], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T2.[CyhperType], T7.[CompanyTypeDesc], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemWeightBased], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[ProductPick], T1.[PriceChangeReason], T1.[OrderItemNote], T1.[InPickingList], T1.[OrderDetailsID], T1.[OrderItemPickInfo], T5.[CompanyID], T2.[ProductTypeID], T2.[ProductPackagingID], T6.[CompanyTypeID] FROM (((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) LEFT JOIN [CompanyType] T7 ON T7.[CompanyTypeID] = T6.[CompanyTypeID]) WHERE " + filterString + " T5.[OrderCheckoutDate] >= @dteStartCheckoutDate and T5.[OrderCheckoutDate] <= @dteEndCheckoutDate" + orderString & ""
			Else
				' Example: startRow 20 and maxRows 10 give TOP 30; the first 20 rows are skipped
				' and rows 21 to 30 are copied. Without an ORDER BY from Order, SQL Server may
				' return rows in any order, so pages need not be stable between calls.
				scmdbuf = "SELECT " & "TOP " & (startRow + maxRows).ToString() & "  T1.[OrderID], T5.[OrderCheckoutDate], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T2.[CyhperType], T7.[CompanyTypeDesc], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemWeightBased], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[ProductPick], T1.[PriceChangeReason], T1.[OrderItemNote], T1.[InPickingList], T1.[OrderDetailsID], T1.[OrderItemPickInfo], T5.[CompanyID], T2.[ProductTypeID], T2.[ProductPackagingID], T6.[CompanyTypeID] FROM (((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) LEFT JOIN [CompanyType] T7 ON T7.[CompanyTypeID] = T6.[CompanyTypeID]) WHERE " + filterString + " T5.[OrderCheckoutDate] >= @dteStartCheckoutDate and T5.[OrderCheckoutDate] <= @dteEndCheckoutDate" + orderString & ""
			End If
		Else
			' Unpaged form, used when maxRows is negative. Product, product type, packaging and
			' order are inner joins, so a detail row missing any of them is left out. Company and
			' company type are left joins, so such rows still appear, with a NULL CompanyTypeDesc.
			' Both date bounds are inclusive. The filter fragment sits directly before the date
			' test with no connector added here.
			scmdbuf = "SELECT T1.[OrderID], T5.[OrderCheckoutDate], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T2.[CyhperType], T7.[CompanyTypeDesc], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemWeightBased], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[ProductPick], T1.[PriceChangeReason], T1.[OrderItemNote], T1.[InPickingList], T1.[OrderDetailsID], T1.[OrderItemPickInfo], T5.[CompanyID], T2.[ProductTypeID], T2.[ProductPackagingID], T6.[CompanyTypeID] FROM (((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) LEFT JOIN [CompanyType] T7 ON T7.[CompanyTypeID] = T6.[CompanyTypeID]) WHERE " + filterString + " T5.[OrderCheckoutDate] >= @dteStartCheckoutDate and T5.[OrderCheckoutDate] <= @dteEndCheckoutDate" + orderString & " "
		End If
		' Same parameter handling as in the count: the pair is added only once and set by
		' position.
		cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)
		If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
		End If
		' The bounds come from the fields set by Fill or FillPage, not from GetFillParameters.
		cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
		cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
		cmOrdersDetailsSelect2.ErrorMask = ErrorMask.IgnoreNotFound
		' The loops below read column values before their first Read call. They expect the first
		' row to be current after FetchData, with HasMoreRows telling whether there is one.
		OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()
		Dim count As Integer
		' Each pass discards the current row and moves on. It stops after startRow rows or at the
		' end, so a start beyond the result yields no rows.
		While cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
			startRow = startRow - 1
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
		End While
		count = 0
		' Stops after maxRows rows. With maxRows at -1 the count never matches, so every remaining
		' row is copied; with 0 nothing is copied.
		While cmOrdersDetailsSelect2.HasMoreRows AndAlso count <> maxRows
			' Column ordinals follow the order of the SELECT list, so adding or moving a column
			' there means shifting the ordinals here. Each getter returns the value and sets its
			' paired IsNull flag.
			m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 1, m__OrderCheckoutDateIsNull)
			m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 2, m__ProductIDIsNull)
			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__ProductPLUCodeIsNull)
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__ProductDescriptionIsNull)
			m_CyhperType = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CyhperTypeIsNull)
			m_CompanyTypeDesc = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyTypeDescIsNull)
			m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__ProductTypeIsNull)
			m_ProductPackaging = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__ProductPackagingIsNull)
			m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 9, m__OrderItemWeightBasedIsNull)
			m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__OrderItemTypeIsNull)
			m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 11, m__ItemUnitPriceIsNull)
			m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 12, m__ItemQuantityIsNull)
			m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 13, m__OrderItemWeightIsNull)
			m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 14, m__OrderItemQuantityIsNull)
			m_ProductPick = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 15, m__ProductPickIsNull)
			m_PriceChangeReason = dsDefault.Db.GetString(OrdersDetailsSelect2, 16, m__PriceChangeReasonIsNull)
			m_OrderItemNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 17, m__OrderItemNoteIsNull)
			m_InPickingList = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 18, m__InPickingListIsNull)
			m_OrderDetailsID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 19, m__OrderDetailsIDIsNull)
			m_OrderItemPickInfo = dsDefault.Db.GetString(OrdersDetailsSelect2, 20, m__OrderItemPickInfoIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 21, m__CompanyIDIsNull)
			m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 22, m__ProductTypeIDIsNull)
			m_ProductPackagingID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 23, m__ProductPackagingIDIsNull)
			m_CompanyTypeID = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 24, m__CompanyTypeIDIsNull)
			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__ProductPLUCodeIsNull)
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__ProductDescriptionIsNull)
			m_CyhperType = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CyhperTypeIsNull)
			m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 22, m__ProductTypeIDIsNull)
			m_ProductPackagingID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 23, m__ProductPackagingIDIsNull)
			m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__ProductTypeIsNull)
			m_ProductPackaging = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__ProductPackagingIsNull)
			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 1, m__OrderCheckoutDateIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 21, m__CompanyIDIsNull)
			m_CompanyTypeID = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 24, m__CompanyTypeIDIsNull)
			m_CompanyTypeDesc = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyTypeDescIsNull)
			' Each column of the new row gets DBNull when its flag is set and otherwise the
			' buffered value. IIf evaluates both arguments and boxes the chosen one.
			rowOrdersDetails = OrderDataDetailsDateRangeSet.OrdersDetails.NewOrdersDetailsRow()
			rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
			rowOrdersDetails("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)
			rowOrdersDetails("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)
			rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
			rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
			rowOrdersDetails("CyhperType") = IIf(m__CyhperTypeIsNull, Convert.DBNull, m_CyhperType)
			rowOrdersDetails("CompanyTypeDesc") = IIf(m__CompanyTypeDescIsNull, Convert.DBNull, m_CompanyTypeDesc)
			rowOrdersDetails("ProductType") = IIf(m__ProductTypeIsNull, Convert.DBNull, m_ProductType)
			rowOrdersDetails("ProductPackaging") = IIf(m__ProductPackagingIsNull, Convert.DBNull, m_ProductPackaging)
			rowOrdersDetails("OrderItemWeightBased") = IIf(m__OrderItemWeightBasedIsNull, Convert.DBNull, m_OrderItemWeightBased)
			rowOrdersDetails("OrderItemType") = IIf(m__OrderItemTypeIsNull, Convert.DBNull, m_OrderItemType)
			rowOrdersDetails("ItemUnitPrice") = IIf(m__ItemUnitPriceIsNull, Convert.DBNull, m_ItemUnitPrice)
			rowOrdersDetails("ItemQuantity") = IIf(m__ItemQuantityIsNull, Convert.DBNull, m_ItemQuantity)
			rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
			rowOrdersDetails("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)
			rowOrdersDetails("ProductPick") = IIf(m__ProductPickIsNull, Convert.DBNull, m_ProductPick)
			rowOrdersDetails("PriceChangeReason") = IIf(m__PriceChangeReasonIsNull, Convert.DBNull, m_PriceChangeReason)
			rowOrdersDetails("OrderItemNote") = IIf(m__OrderItemNoteIsNull, Convert.DBNull, m_OrderItemNote)
			rowOrdersDetails("InPickingList") = IIf(m__InPickingListIsNull, Convert.DBNull, m_InPickingList)
			rowOrdersDetails("OrderDetailsID") = IIf(m__OrderDetailsIDIsNull, Convert.DBNull, m_OrderDetailsID)
			rowOrdersDetails("OrderItemPickInfo") = IIf(m__OrderItemPickInfoIsNull, Convert.DBNull, m_OrderItemPickInfo)
			' The row is added and accepted before the next Read, so the data set holds it as an
			' unchanged row.
			Me.AddRowOrdersdetails()
			count = count + 1
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
		End While
		OrdersDetailsSelect2.Close()
		dsDefault.CloseConnection(connOrdersDetailsSelect2)
		' Cleanup also runs in the caller's Finally, so the data store is replaced here and again
		' there.
		Cleanup()
	End Sub

	''' <summary>
	''' Disposes the current data store and builds a new one with the same handler and connection
	''' string, so the next call starts from a fresh store.
	''' </summary>
	Protected Sub Cleanup()
		' Cleanup.
		dsDefault.Dispose()
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
	End Sub

	' Add a new row to DataSet.
	Private Sub AddRowOrdersdetails()
		' AcceptChanges marks the row Unchanged, so GetChanges and HasChanges do not report loaded
		' rows as pending inserts.
		OrderDataDetailsDateRangeSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
		rowOrdersDetails.AcceptChanges()
	End Sub

	''' <summary>
	''' Setting the filter rebuilds the WHERE fragment immediately. The next fill and
	''' GetRecordCount both use it.
	''' </summary>
	Public Property Filter() As String Implements IOrderDataDetailsDateRangeDataAdapter.Filter
		Get
			Return filterCondition
		End Get
		Set(ByVal Value As String)
			' Set filter condition.
			filterCondition = Value
			' Set where string.
			filterString = QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property

	''' <summary>
	''' Starts with an empty list, meaning no ORDER BY until the caller adds OrderAttribute items.
	''' </summary>
	Private Sub Init_order_Ordersdetails()
		' Initialize the order list.
		Order = New ArrayList
	End Sub

	''' <summary>
	''' One sort key for GetOrderString: the chosen column, its direction, and the SQL text looked
	''' up for it at construction.
	''' </summary>
	Public Class OrderAttribute
		' The attribute name.
		Public OrderAttributeName As Attribute
		' Whether the ordering is ascending.
		Public OrderAttributeAscending As Boolean
		' The attribute name used to create the SQL command.
		Public OrderAttributeString As String

		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			MyBase.new()
			' Initialize.
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			' The enum's numeric value indexes attributeNames, so the two must stay in the same
			' order. A value outside the 21 members throws IndexOutOfRangeException.
			Me.OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
		End Sub

		Public Sub New(ByVal orderAttributeName As Attribute)
			MyBase.new()
			' Initialize.
			Me.OrderAttributeName = orderAttributeName
			' The one-argument form always sorts ascending.
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
		End Sub
	End Class

	' List of columns that can be used as a
	' filer/order/group-by condition.
	Public Enum Attribute
		''' <summary>
		''' Values start at 0 and follow the order of attributeNames, which OrderAttribute and
		''' GetAttributeName index with them.
		''' </summary>
		OrderID
		OrderCheckoutDate
		ProductID
		ProductPLUCode
		ProductDescription
		CyhperType
		CompanyTypeDesc
		ProductType
		ProductPackaging
		OrderItemWeightBased
		OrderItemType
		ItemUnitPrice
		ItemQuantity
		OrderItemWeight
		OrderItemQuantity
		ProductPick
		PriceChangeReason
		OrderItemNote
		InPickingList
		OrderDetailsID
		OrderItemPickInfo
	End Enum

	' Array holding the SQL names of the
	' order attributes that can be used in
	' a filer/order/group-by condition.
	Private Shared attributeNames As String() = New String() {"T1.[OrderID]", "T5.[OrderCheckoutDate]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T2.[CyhperType]", "T7.[CompanyTypeDesc]", "T3.[ProductType]", "T4.[ProductPackaging]", "T1.[OrderItemWeightBased]", "T1.[OrderItemType]", "T1.[ItemUnitPrice]", "T1.[ItemQuantity]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]", "T1.[ProductPick]", "T1.[PriceChangeReason]", "T1.[OrderItemNote]", "T1.[InPickingList]", "T1.[OrderDetailsID]", "T1.[OrderItemPickInfo]"}

	''' <summary>
	''' Returns the aliased column expression used in the SQL. Example: Attribute.ProductType, value
	''' 7, gives "T3.[ProductType]". Filter text built from these expressions refers to the joined
	''' tables by the same aliases.
	''' </summary>
	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		Return attributeNames(CInt(attribute))
	End Function

	''' <summary>
	''' Resets every per-row buffer and null flag, the date bounds and the stored count before each
	''' fill, so values from an earlier call do not carry over.
	''' </summary>
	Private Sub Initialize()
		resManager = Deklarit.Utils.ResourceManager.Instance
		' Fill and FillPage overwrite both bounds right after this method returns.
		AV8dteStar = DateTime.MinValue
		AV9dteEndC = DateTime.MinValue
		m_RecordCount = 0
		scmdbuf = ""
		m__OrderIDIsNull = False
		m_OrderID = 0
		m__OrderCheckoutDateIsNull = False
		m_OrderCheckoutDate = DateTime.MinValue
		m__ProductIDIsNull = False
		m_ProductID = 0
		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = ""
		m__ProductDescriptionIsNull = False
		m_ProductDescription = ""
		m__CyhperTypeIsNull = False
		m_CyhperType = ""
		m__CompanyTypeDescIsNull = False
		m_CompanyTypeDesc = ""
		m__ProductTypeIsNull = False
		m_ProductType = ""
		m__ProductPackagingIsNull = False
		m_ProductPackaging = ""
		m__OrderItemWeightBasedIsNull = False
		m_OrderItemWeightBased = False
		m__OrderItemTypeIsNull = False
		m_OrderItemType = ""
		m__ItemUnitPriceIsNull = False
		m_ItemUnitPrice = 0
		m__ItemQuantityIsNull = False
		m_ItemQuantity = 0
		m__OrderItemWeightIsNull = False
		m_OrderItemWeight = 0
		m__OrderItemQuantityIsNull = False
		m_OrderItemQuantity = 0
		m__ProductPickIsNull = False
		m_ProductPick = False
		m__PriceChangeReasonIsNull = False
		m_PriceChangeReason = ""
		m__OrderItemNoteIsNull = False
		m_OrderItemNote = ""
		m__InPickingListIsNull = False
		m_InPickingList = False
		m__OrderDetailsIDIsNull = False
		m_OrderDetailsID = 0
		m__OrderItemPickInfoIsNull = False
		m_OrderItemPickInfo = ""
		m__CompanyIDIsNull = False
		m_CompanyID = 0
		m__ProductTypeIDIsNull = False
		m_ProductTypeID = 0
		m__ProductPackagingIDIsNull = False
		m_ProductPackagingID = 0
		m__CompanyTypeIDIsNull = False
		m_CompanyTypeID = 0
		' A transaction already set is kept while it is open. Otherwise one is taken from the
		' thread's named data slot, so a transaction opened elsewhere on the same thread is joined
		' without being passed in. Once picked up, it stays for later fills on this adapter until
		' it has completed.
		If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
			Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
		End If
	End Sub

End Class
