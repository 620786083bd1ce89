Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils

Public Class CustomerSaleSummaryDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter
	Implements ICustomerSaleSummaryDataAdapter

	''' <summary>
	''' Typed data set that the current fill writes into; each Fill or FillPage overload sets it
	''' before querying, and executePrivate and AddRowOrders add rows to it.
	''' </summary>
	Private CustomerSaleSummarySet As CustomerSaleSummaryDataSet
	''' <summary>
	''' When set, the main query and the per-order detail queries run on this transaction's
	''' connection instead of opening their own.
	''' </summary>
	Private daCurrentTransaction As IDbTransaction
	''' <summary>
	''' Raw filter text as given to the Filter property; filterString below holds the form spliced
	''' into the SQL.
	''' </summary>
	Private filterCondition As String
	Private filterString As String
	Private filterStringCond As String
	Private orderString As String
	''' <summary>
	''' List of OrderAttribute items that GetOrderString turns into the ORDER BY clause; the
	''' constructor sets it to an empty list, so no sorting is applied by default.
	''' </summary>
	Private orderArray As ArrayList
	''' <summary>
	''' Created on the first GetFillParameters call; the parameterless Fill and FillPage overloads
	''' read their two dates from it and throw ArgumentException while it is still Nothing.
	''' </summary>
	Private fillDataParameters() As SqlParameter
	' Initialize temp. variables to be used in dynamically constructed output sets 
	Dim rowOrders As CustomerSaleSummaryDataSet.OrdersRow

	' Declare temp. variables in which to put incoming parameter values 
	Dim m_RecordCount As Integer
	''' <summary>
	''' Column values of the current Orders row, overwritten for every row that executePrivate
	''' reads.
	''' </summary>
	Dim m_OrderID As Integer
	' Third, declare temp. variables for the fields selected 
	Dim m_CompanyID As Integer
	''' <summary>
	''' Running totals for one order, reset to zero and summed by GetOrderTotalCost, then copied
	''' into the current row.
	''' </summary>
	Dim m_OrderTotalCost,
		m_OrderTotalWeight,
		m_ItemTotalPrice As Decimal
	' Fourth, declare temp. variables for the block's dynamic SQL statement 
	Dim scmdbuf As String
	' Sixth, declare temp. variables used only in the selection expressions 
	Dim AV8dtStart,
		AV9dtEndOr As DateTime
	' Fifth, declare NULL state variables for the fields selected 
	Dim m_OrderedDate As DateTime

	''' <summary>
	''' Null flags passed to the dsDefault.Db reads; executePrivate checks them to decide whether a
	''' column gets DBNull or the read value.
	''' </summary>
	Dim m__OrderIDIsNull As Boolean
	Dim m__OrderNoIsNull As Boolean
	Dim m__CompanyNameIsNull As Boolean
	Dim m__OrderedDateIsNull As Boolean
	Dim m__CompanyIDIsNull As Boolean

	'Declare temp. variables used to read database
	Dim m_OrderNo,
		m_CompanyName As String
	' Declaration for the data store
	Dim dsDefault As DataStore

	' Declaration for resource manager
	Dim resourceManager As System.Resources.ResourceManager

	' Declarations for connections
	Dim connOrdersSelect1 As ReadOnlyConnection
	''' <summary>
	''' Separate connection, command and reader sets for the count query (Select1), the main order
	''' query (Select2) and the per-order detail query (OrdersDetailsSelect1).
	''' </summary>
	Dim connOrdersSelect2 As ReadOnlyConnection
	Dim connOrdersDetailsSelect1 As ReadOnlyConnection

	' Declarations for commands
	Dim cmOrdersSelect1 As ReadOnlyCommand
	Dim cmOrdersSelect2 As ReadOnlyCommand
	Dim cmOrdersDetailsSelect1 As ReadOnlyCommand

	' Declarations for readers
	Dim OrdersSelect1 As IDataReader
	Dim OrdersSelect2 As IDataReader
	Dim OrdersDetailsSelect1 As IDataReader

	''' <summary>
	''' Each enum value is used as an index into attributeNames, so the two must stay in the same
	''' order: CompanyName = 2 maps to "T2.[CompanyName]".
	''' </summary>
	Public Enum Attribute
		OrderID
		OrderNo
		CompanyName
		OrderedDate
	End Enum

	Public Class OrderAttribute

		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			' Looks up the SQL column once, so GetOrderString can concatenate it without knowing
			' the enum.
			Me.OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
		End Sub

		Public Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
		End Sub

	End Class

	Public Sub New()
		MyBase.New()
		' One data store per instance; Cleanup disposes it and builds a fresh one after every
		' fill.
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
		Init_order_Orders()
		' Starts as an empty string because the order list is still empty.
		orderString = GetOrderString(Me.Order)
	End Sub

	Public Property Transaction() As IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set(ByVal value As IDbTransaction)
			daCurrentTransaction = value
		End Set
	End Property

	Public Property Order() As ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal value As ArrayList)
			orderArray = value
		End Set
	End Property

''' <summary>
''' Example: [OrderNo ascending, OrderedDate descending] gives " ORDER BY  T1.[OrderNo],
''' T1.[OrderedDate] DESC"; an empty list gives "", so the queries end right after the date
''' conditions.
''' </summary>
Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
	' Build the orderString from the order-fields in the ListOrder
	Dim sTmp As String = ""
	Dim prefix = ""
	If ListOrder.Count > 0 Then
		prefix = " ORDER BY "
	End If
	Dim sortingAttribute As OrderAttribute
	Dim e As System.Collections.IEnumerator
	e = ListOrder.GetEnumerator()
	Do While e.MoveNext()  
		sortingAttribute = CType(e.Current, OrderAttribute)
		If sortingAttribute.OrderAttributeAscending Then
			sTmp = sTmp & prefix & " " & sortingAttribute.OrderAttributeString
		Else
			sTmp = sTmp & prefix & " " & sortingAttribute.OrderAttributeString & " DESC"
		End If
		' After the first item the prefix becomes a comma, so only the first item carries ORDER
		' BY.
		prefix = ", "
	Loop
	Return sTmp
End Function

''' <summary>
''' The getter returns Passthrough whatever is assigned, because the setter discards the value.
''' </summary>
Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
	Get
		Return System.Data.MissingMappingAction.Passthrough
	End Get
	Set(ByVal Value As MissingMappingAction)
		'This property is not used by this data adapter
	End Set
End Property

Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
	Get
		Return System.Data.MissingSchemaAction.Ignore
	End Get
	Set(ByVal Value As MissingSchemaAction)
		'This property is not used by this data adapter
	End Set
End Property

''' <summary>
''' A new, empty mapping collection is returned on every call, so mappings added to it are not kept.
''' </summary>
Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
	Get
		Dim tms As New System.Data.Common.DataTableMappingCollection
		Return tms
	End Get
End Property

''' <summary>
''' No schema is read from the database; the data set's existing tables are copied out. An empty set
''' gives a zero-length array, since the upper bound is -1.
''' </summary>
Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
	Dim table(dataSet.Tables.Count - 1) As DataTable
	dataSet.Tables.CopyTo(table, 0)
	Return table
End Function

Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
	' Update of data will not be supported by this data adapter.
	Throw New InvalidOperationException
End Function

''' <summary>
''' The same two-element array is returned on every call, so values the caller assigns to it persist
''' for the parameterless Fill and FillPage overloads.
''' </summary>
Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
	' Set up the parameter array and give it back 
	If Me.fillDataParameters Is Nothing Then
		' Define a temp. parameter object and set it up. It will be copied and returned. 
		Dim pm0 As New SqlParameter("dtStartOrderDate", SqlDbType.DateTime)
		Dim pm1 As New SqlParameter("dtEndOrderDate", SqlDbType.DateTime)
		fillDataParameters = New SqlParameter() {pm0, pm1}
	End If
	Return fillDataParameters
End Function

''' <summary>
''' Reads every order in the date range; Initialize resets the working fields, and it may also pick
''' up a transaction from thread data.
''' </summary>
Public Overridable Function Fill(ByVal dataSet As CustomerSaleSummaryDataSet, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As Integer Implements ICustomerSaleSummaryDataAdapter.Fill
	CustomerSaleSummarySet = dataSet

	Initialize()

	' Milliseconds are dropped from both bounds before they are bound to the date parameters.
	AV8dtStart = DateTimeUtil.ResetMilliseconds(dtStartOrderDate)
	AV9dtEndOr = DateTimeUtil.ResetMilliseconds(dtEndOrderDate)
	orderString = GetOrderString(Me.Order)
	
	Try
		' maxRows = -1 means no paging: the loop in executePrivate stops only when the reader runs
		' out.
		Me.executePrivate(0, -1)
		
	Finally
		' Release the data store
		Cleanup()
	End Try

    ' Returns 0 whatever the number of rows added; use GetRecordCount to get a count.
    Return 0
End Function

''' <summary>
''' Same as Fill, but it passes startRow and maxRows through to the paged SQL in executePrivate.
''' </summary>
Public Overridable Function FillPage(ByVal dataSet As CustomerSaleSummaryDataSet, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICustomerSaleSummaryDataAdapter.FillPage
	CustomerSaleSummarySet = dataSet

	Initialize()

	AV8dtStart = DateTimeUtil.ResetMilliseconds(dtStartOrderDate)
	AV9dtEndOr = DateTimeUtil.ResetMilliseconds(dtEndOrderDate)
	orderString = GetOrderString(Me.Order)

	Try
		Me.executePrivate(startRow, maxRows)

	Finally
		' Release the data store
		Cleanup()
	End Try

	Return 0
End Function

Public Overridable Function GetRecordCount(ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As Integer Implements ICustomerSaleSummaryDataAdapter.GetRecordCount
	Return GetInternalRecordCount(dtStartOrderDate, dtEndOrderDate)
End Function

Private Function GetInternalRecordCount(ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As Integer

	' Counter-execution begin
	' Initialize data store and field-list
	connOrdersSelect1 = dsDefault.GetReadOnlyConnection()
	' Uses the same FROM and WHERE as the main query, so the count matches the rows an unpaged
	' Fill returns for the same filter and dates.
	cmOrdersSelect1 = connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate " , False)
	If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
		cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dtStartOrderDate", System.Data.SqlDbType.DateTime))
		cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dtEndOrderDate", System.Data.SqlDbType.DateTime))
	End If
	cmOrdersSelect1.SetParameterDateTimeObject(0, DateTimeUtil.ResetMilliseconds(dtStartOrderDate))
	cmOrdersSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dtEndOrderDate))
	cmOrdersSelect1.ErrorMask = ErrorMask.IgnoreDatabaseException
	OrdersSelect1 = Nothing
	Try
		OrdersSelect1 = cmOrdersSelect1.FetchData()
		' A DBNull count is reported as 0.
		If OrdersSelect1.IsDBNull(0) Then
			m_RecordCount = 0
		Else
			m_RecordCount = OrdersSelect1.GetInt32(0)
		End If
	Finally
		' Get values and close
		If OrdersSelect1 IsNot Nothing Then OrdersSelect1.Close()
		dsDefault.CloseConnection(connOrdersSelect1)
	End Try
	Return m_RecordCount

End Function

''' <summary>
''' A typed set is filled directly; any other DataSet is filled through a temporary typed set that
''' is then merged into it, and in that case 0 is returned.
''' </summary>
Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements ICustomerSaleSummaryDataAdapter.Fill, IDataAdapter.Fill
	CustomerSaleSummarySet = TryCast(dataSet, CustomerSaleSummaryDataSet)

	If Not (CustomerSaleSummarySet Is Nothing) Then
		Return Me.Fill(CustomerSaleSummarySet)
	Else
		CustomerSaleSummarySet = New CustomerSaleSummaryDataSet
		Me.Fill(CustomerSaleSummarySet)
		dataSet.Merge(CustomerSaleSummarySet)
		Return 0
	End If
End Function

Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICustomerSaleSummaryDataAdapter.FillPage
	CustomerSaleSummarySet = TryCast(dataSet, CustomerSaleSummaryDataSet)

	If Not (CustomerSaleSummarySet Is Nothing) Then
		Return Me.FillPage(CustomerSaleSummarySet, startRow, maxRows)
	Else
		CustomerSaleSummarySet = New CustomerSaleSummaryDataSet
		Me.FillPage(CustomerSaleSummarySet, startRow, maxRows)
		dataSet.Merge(CustomerSaleSummarySet)
		Return 0
	End If
End Function

''' <summary>
''' The dates come from the parameters handed out by GetFillParameters, parsed from their string
''' form, so the caller must have assigned both values.
''' </summary>
Public Overridable Function Fill(ByVal dataSet As CustomerSaleSummaryDataSet) As Integer Implements ICustomerSaleSummaryDataAdapter.Fill
	If Not (fillDataParameters Is Nothing) Then
		Me.Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString))
	Else
		Throw New System.ArgumentException
	End If
	Return 0
End Function

Public Overridable Function FillPage(ByVal dataSet As CustomerSaleSummaryDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICustomerSaleSummaryDataAdapter.FillPage
	If Not (fillDataParameters Is Nothing) Then
		Me.FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString), startRow, maxRows)
	Else
		Throw New System.ArgumentException
	End If
	Return 0
End Function

''' <summary>
''' Builds one of three SELECTs depending on startRow and maxRows, reads each order, computes its
''' totals through a separate detail query, and adds the row; it disposes the data store before it
''' returns.
''' </summary>
Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

	' Initialize data store and field-list
	If daCurrentTransaction IsNot Nothing Then
		' Reuses the transaction's connection so the read sees uncommitted work in that
		' transaction.
		connOrdersSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
	Else
		connOrdersSelect2 = dsDefault.GetReadOnlyConnection()
	End If
	' Construct select statement.
	If (maxRows >= 0) Then
		' For the first page a plain TOP maxRows is enough.
		If (startRow = 0) Then
			scmdbuf = "SELECT TOP " & maxRows.ToString & "  T1.[OrderID], T1.[OrderNo], T2.[CompanyName], T1.[OrderedDate], T1.[CompanyID] FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate" & orderString & ""
		Else
			' Paging by exclusion. For startRow = 20 and maxRows = 10, the innermost TOP 20
			' selects the first 20 OrderIDs in orderString order, and the middle TOP 10 selects
			' the next 10 that are not among them. The outer query then fetches those orders,
			' sorted again.
			scmdbuf = "SELECT T1.[OrderID], T1.[OrderNo], T2.[CompanyName], T1.[OrderedDate], T1.[CompanyID] FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE T1.[OrderID] IN ( SELECT TOP " & maxRows.ToString & " T1.[OrderID]  FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate AND T1.[OrderID] NOT IN ( SELECT TOP " & startRow.ToString & " T1.[OrderID]  FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate" & orderString & ")" & orderString & ")" & orderString & ""
		End If
	Else
		' No Paging used, just add the normal filter and sort (if any)
		scmdbuf = "SELECT T1.[OrderID], T1.[OrderNo], T2.[CompanyName], T1.[OrderedDate], T1.[CompanyID] FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate" & orderString & " "
	End If
	cmOrdersSelect2 = connOrdersSelect2.GetCommand(scmdbuf, False)

	' Parameters are added only when the command comes back without any, and they are bound by
	' position: 0 is the start date and 1 is the end date.
	If cmOrdersSelect2.IDbCommand.Parameters.Count = 0 Then
		cmOrdersSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dtStartOrderDate", System.Data.SqlDbType.DateTime))
		cmOrdersSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dtEndOrderDate", System.Data.SqlDbType.DateTime))
	End If

	' Set parameters and execute
	cmOrdersSelect2.SetParameterDateTimeObject(0, AV8dtStart)
	cmOrdersSelect2.SetParameterDateTimeObject(1, AV9dtEndOr)
	cmOrdersSelect2.ErrorMask = ErrorMask.IgnoreDatabaseException

	OrdersSelect2 = cmOrdersSelect2.FetchData()

	Dim nCnt As Integer
	nCnt = 0


	' nCnt <> maxRows never stops the loop when maxRows is -1. With maxRows = 0 no row is read,
	' and TOP 0 also returns nothing.
	While cmOrdersSelect2.HasMoreRows AndAlso nCnt <> maxRows
		' Get values
		m_OrderID = dsDefault.Db.GetInt32(OrdersSelect2, 0, m__OrderIDIsNull)

		m_OrderNo = dsDefault.Db.GetString(OrdersSelect2, 1, m__OrderNoIsNull)
		m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 2, m__CompanyNameIsNull)
		m_OrderedDate = dsDefault.Db.GetDateTime(OrdersSelect2, 3, m__OrderedDateIsNull)
		m_CompanyID = dsDefault.Db.GetInt32(OrdersSelect2, 4, m__CompanyIDIsNull)

		m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 2, m__CompanyNameIsNull)

		' Runs a second query per order row, with its own connection, and fills m_OrderTotalCost
		' and m_OrderTotalWeight for this order.
		Call GetOrderTotalCost(m_OrderID)

			rowOrders = CustomerSaleSummarySet.Orders.NewOrdersRow()

		' A column whose read flagged null is stored as DBNull instead of the default value held
		' in the temp variable.
		rowOrders("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
		rowOrders("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
		rowOrders("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
		rowOrders("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
		' The totals are always set; an order with no detail rows gets 0 for both.
		rowOrders.OrderTotalWeight = m_OrderTotalWeight
		rowOrders.OrderTotalCost = m_OrderTotalCost
		
		AddRowOrders()
		nCnt += 1
		' Advances the reader and feeds the loop's end condition.
		cmOrdersSelect2.HasMoreRows = OrdersSelect2.Read()
	End While
	' Get values and close
	OrdersSelect2.Close()
	dsDefault.CloseConnection(connOrdersSelect2)

	' Drops the data store used for this read; Fill and FillPage call Cleanup again in their
	' Finally blocks.
	Cleanup()


End Sub

''' <summary>
''' Example: an item that is not weight-based, with quantity 3 and unit price 2.50, adds 7.50. A
''' weight-based item with weight 1.2 and unit price 10 adds 12.0. The weight column is added to the
''' total weight for every item, whichever way it is priced.
''' </summary>
Protected Sub GetOrderTotalCost(ByVal OrderID As Integer)

	m_OrderTotalCost = 0
	m_OrderTotalWeight = 0

	' Initialize data store and field-list
	If daCurrentTransaction IsNot Nothing Then
		connOrdersDetailsSelect1 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
	Else
		connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
	End If
	cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT [OrderID], [ProductID], [OrderItemWeight], [OrderItemWeightBased], [ItemUnitPrice], [OrderItemQuantity] FROM [OrdersDetails] WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
	If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
		cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", System.Data.SqlDbType.Int))
	End If
	cmOrdersDetailsSelect1.SetParameter(0, OrderID)
	cmOrdersDetailsSelect1.ErrorMask = ErrorMask.IgnoreDatabaseException
	OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()


	' The OrderID check stops the loop at the first detail row of another order.
	While cmOrdersDetailsSelect1.HasMoreRows AndAlso OrdersDetailsSelect1.GetInt32(0) = OrderID
		' Get values

		If OrdersDetailsSelect1.GetBoolean(3) = False Then
			' Column 3 chooses the multiplier: when it is false, quantity (column 5) times unit
			' price (column 4); otherwise weight (column 2) times unit price.
			m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(5) * OrdersDetailsSelect1.GetDecimal(4)
		Else
			m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(2) * OrdersDetailsSelect1.GetDecimal(4)
		End If
		m_OrderTotalCost = m_OrderTotalCost + m_ItemTotalPrice

		m_OrderTotalWeight = m_OrderTotalWeight + OrdersDetailsSelect1.GetDecimal(2)
		cmOrdersDetailsSelect1.HasMoreRows = OrdersDetailsSelect1.Read()
	End While
	' Get values and close
	OrdersDetailsSelect1.Close()
	dsDefault.CloseConnection(connOrdersDetailsSelect1)

End Sub

''' <summary>
''' Replaces the data store with a new one, so later calls on this instance still have a usable
''' store.
''' </summary>
Protected Sub Cleanup()
	dsDefault.Dispose()
	dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
End Sub

Private Sub AddRowOrders()
	CustomerSaleSummarySet.Orders.AddOrdersRow(rowOrders)
	' Marks the new row as Unchanged, so the filled set shows no pending inserts.
	rowOrders.AcceptChanges()
End Sub

Public Property Filter() As String Implements ICustomerSaleSummaryDataAdapter.Filter
	Get
		Return filterCondition
	End Get
	Set(ByVal Value As String)
		filterCondition = Value
		' filterString is placed right after WHERE and before the date conditions, so it must read
		' as the start of that clause; while Filter is unset it is Nothing, which & turns into an
		' empty string.
		filterString = QueryHelper.AddFilterString(filterCondition)
	End Set
End Property

Private Sub Init_order_Orders()
	Order = New ArrayList
End Sub

''' <summary>
''' Indexed by the Attribute enum; the prefixes match the aliases T1 (Orders) and T2 (Company) in
''' every query.
''' </summary>
Private Shared attributeNames As String() = {"T1.[OrderID]", "T1.[OrderNo]", "T2.[CompanyName]", "T1.[OrderedDate]"}
Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
	Return attributeNames(CInt(attribute))
End Function

''' <summary>
''' Resets all working fields before a fill, so values left over from an earlier call cannot leak
''' into the new rows.
''' </summary>
Private Sub Initialize()
	resourceManager = Deklarit.Utils.ResourceManager.Instance
	AV8dtStart = DateTime.MinValue
	AV9dtEndOr = DateTime.MinValue
	m_RecordCount = 0
	scmdbuf = ""
	m__OrderIDIsNull = False
	m_OrderID = 0
	m__OrderNoIsNull = False
	m_OrderNo = ""
	m__CompanyNameIsNull = False
	m_CompanyName = ""
	m__OrderedDateIsNull = False
	m_OrderedDate = DateTime.MinValue
	m__CompanyIDIsNull = False
	m_CompanyID = 0
	m_OrderTotalCost = 0
	m_OrderTotalWeight = 0
	m_ItemTotalPrice = 0
	' A transaction whose Connection is Nothing is treated as finished, and the one stored in the
	' thread's named data slot is used instead; the slot may itself hold Nothing.
	If (Transaction Is Nothing) OrElse (Transaction.Connection Is Nothing) Then
	    ' If there is no transaction from dataset, or it has completed, look if there is one part
	    ' of thread info
	    Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
	End If
End Sub
End Class
