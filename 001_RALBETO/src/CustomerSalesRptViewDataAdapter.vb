' Fills the Orders table of a CustomerSalesRptViewDataSet with active orders (OrderInactive = 0)
' whose company name contains a given text and whose ordered date lies in an inclusive range, and
' adds each order's total cost and weight summed from its detail lines. The untyped and
' parameterless Fill/FillPage overloads all lead to the typed overloads that take the three
' criteria. Those call Initialize, store the criteria in the AV fields and rebuild orderString
' from Order. executePrivate then builds one of three SELECT shapes, reads each row, calls
' GetOrderTotalCost and appends the row. Filter and Order are spliced into the SQL text, so they
' must be set before a fill, and Cleanup replaces the DataStore after every fill.
imports System
Imports System.Data.SqlClient
imports Deklarit.Data
imports Deklarit.Utils


''' <summary>
''' Inheriting MarshalByRefObject lets the adapter be used by reference across application domains.
''' It implements both the plain IDataAdapter contract and the report-specific interface.
''' </summary>
Public Class CustomerSalesRptViewDataAdapter
	Inherits MarshalByRefObject
	Implements System.Data.IDataAdapter
	Implements ICustomerSalesRptViewDataAdapter

	''' <summary>
	''' Target data set of the current fill. Each Fill/FillPage overload sets it before
	''' executePrivate appends rows to its Orders table.
	''' </summary>
	Private CustomerSalesRptViewSet As CustomerSalesRptViewDataSet
	''' <summary>
	''' When set, the main and detail queries read through this transaction's connection. Initialize
	''' may replace it from the thread slot.
	''' </summary>
	Private daCurrentTransaction as System.Data.IDbTransaction
	''' <summary>
	''' Raw text last given to Filter.
	''' </summary>
	Private filterCondition as String 
	''' <summary>
	''' QueryHelper's form of the filter, concatenated directly after WHERE and ahead of the fixed
	''' conditions in every query. While Filter has never been set it is Nothing, which &amp; joins
	''' as an empty string.
	''' </summary>
	Private filterString as String
	Private filterStringCond as String 
	''' <summary>
	''' Either " ORDER BY ..." or an empty string. It is recomputed from Order at the start of each
	''' typed fill and appended to the data queries but not to the count query.
	''' </summary>
	Private orderString as String
	''' <summary>
	''' List of OrderAttribute items, in sort priority order.
	''' </summary>
	Private orderArray as ArrayList

	' SQL state variables
	Private fillDataParameters() As SqlParameter
	''' <summary>
	''' Row currently being built inside the executePrivate loop. AddRowOrders adds it to the table.
	''' </summary>
	Private rowOrders As CustomerSalesRptViewDataSet.OrdersRow

	''' <summary>
	''' One sort key. Its column text is looked up in attributeNames by the enum's ordinal, so the
	''' order of the Attribute members and the order of the array entries must stay in step.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString as string
		Public Sub New(orderAttributeName As CustomerSalesRptViewDataAdapter.Attribute, orderAttributeAscending as Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			Me.OrderAttributeString = attributeNames(CType(Me.OrderAttributeName, Int32))
		End Sub
		Public Sub New(orderAttributeName As CustomerSalesRptViewDataAdapter.Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = true
			Me.OrderAttributeString = attributeNames(CType(Me.OrderAttributeName, Int32))
		End Sub
	End Class
	''' <summary>
	''' Joins the sort keys in list order; an empty list gives "". Example: [OrderNo ascending,
	''' OrderedDate descending] gives " ORDER BY  T1.[OrderNo],  T1.[OrderedDate] DESC". Each item
	''' must be an OrderAttribute of this class, otherwise the For Each cast throws.
	''' </summary>
	Public Shared Function GetOrderString(ListOrder As ArrayList) As String
		Dim result As String = ""
		Dim strSeparator as string = ""
		If ListOrder.Count > 0 Then
			strSeparator = " ORDER BY "
		End If
		Dim liOrderAttribute As OrderAttribute
		For Each liOrderAttribute In ListOrder
			If liOrderAttribute.OrderAttributeAscending Then
				result = result + strSeparator + " " + liOrderAttribute.OrderAttributeString 
			Else
				result = result + strSeparator + " " + liOrderAttribute.OrderAttributeString + " DESC"
			End If
			strSeparator = ", "
		Next
		Return result
	End Function

	''' <summary>
	''' Entry i is the column for Attribute ordinal i. The aliases T1 (Orders) and T2 (Company)
	''' match the FROM clauses of every query here.
	''' </summary>
	Private Shared attributeNames() As String = { _
	 "T1.[OrderID]", "T1.[OrderNo]", "T2.[CompanyName]", "T1.[OrderedDate]", "T1.[OrderInactive]"}

	Public Enum Attribute
		OrderID
		OrderNo
		CompanyName
		OrderedDate
		OrderInactive
	End Enum


#Region "Data set default instance"
	''' <summary>
	''' Store used for every connection in this class. Cleanup disposes it and builds a new one
	''' after each fill.
	''' </summary>
	private dsDefault as DataStore = new DataStore( _
		new Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)

#End Region
	''' <summary>
	''' Order starts out empty, so orderString is "" and queries are unsorted until sort keys are
	''' added.
	''' </summary>
	Public Sub New () 
		' Initialize Order By
		Init_order_Orders() 
		OrderString=GetOrderString(Order)
	End Sub 
	Public Property Transaction As System.Data.IDbTransaction
		Get
			Return Me.daCurrentTransaction
		End Get
		Set(ByVal Value As System.Data.IDbTransaction)
			Me.daCurrentTransaction = Value
		End Set
	End Property
	''' <summary>
	''' The same list instance is read at each typed fill, so items added after construction take
	''' effect on the next fill.
	''' </summary>
	Public Property Order As ArrayList
		Get
			Return Me.orderArray
		End Get
		Set(ByVal Value As ArrayList)
			Me.orderArray = Value
		End Set
	End Property
	#Region "Resource manager"

	Private resourceManager As System.Resources.ResourceManager

	#End Region ' Resource manager

	#Region "Data Adapter Implementation"

	#Region "Handled by DataSet/DataAdapter (not implemented)"

	'************************************************************************
	'  Property:	RALBETO.CustomerSalesRptViewDataAdapter.MissingMappingAction
	'  Access:		Public
	'  Purpose:		Not implemented, uses default DataSet behaviour
	'  This property is intentionally left black. DataSet.Load needs to
	'  be used to load this DataSet from a DataAdapter.
	'  See .NET文档 for DataSet.Load and DataAdapter.FillSchema
	'************************************************************************
	Public Property [MissingMappingAction]() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
		Get
			' The getter always reports Passthrough and the setter discards its value.
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As MissingMappingAction)
		End Set
	End Property

	'************************************************************************
	'  Property:	RALBETO.CustomerSalesRptViewDataAdapter.MissingSchemaAction
	'  Access:		Public
	'  Purpose:		Not implemented, uses default DataSet behaviour
	'  This property is intentionally left black. DataSet.Load needs to
	'  be used to load this DataSet from a DataAdapter.
	'  See .NET文档 for DataSet.Load and DataAdapter.FillSchema
	'************************************************************************
	Public Property [MissingSchemaAction]() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
		Get
			' The getter always reports Ignore and the setter discards its value.
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As MissingSchemaAction)
		End Set
	End Property

	'************************************************************************
	'  Property:	RALBETO.CustomerSalesRptViewDataAdapter.TableMappings
	'  Access:		Public
	'  Purpose:		Not implemented, uses default DataSet behaviour
	'  This property is intentionally left black. DataSet.Load needs to
	'  be used to load this DataSet from a DataAdapter.
	'  See .NET文档 for DataSet.Load and DataAdapter.FillSchema
	'************************************************************************
	Public ReadOnly Property [TableMappings]() As ITableMappingCollection Implements IDataAdapter.TableMappings
		Get
			' A new empty collection is built on every read, so mappings added to it are not
			' retained.
			Dim collection As New System.Data.Common.DataTableMappingCollection()
			Return collection ' perhaps return an empty collection
		End Get
	End Property

	'************************************************************************
	'  Function:	RALBETO.CustomerSalesRptViewDataAdapter.FillSchema
	'  Access:		Public
	'  Purpose:		Not implemented, uses default DataSet behaviour
	'  This function is intentionally left black. DataSet.Load needs to
	'  be used to load this DataSet from a DataAdapter.
	'  See .NET文档 for DataSet.Load and DataAdapter.FillSchema
	'************************************************************************
	public overridable function FillSchema(dataSet as System.Data.DataSet, schemaType as SchemaType) as DataTable() Implements IDataAdapter.FillSchema
		' The array is sized to the tables dataSet already holds, so no schema is added and
		' schemaType is not consulted. For a data set with no tables the upper bound is -1, which
		' gives an empty array.
		Dim dataTableList(dataSet.Tables.Count - 1) As DataTable
		' Assign the column definitions to the tables
		dataSet.Tables.CopyTo(dataTableList, 0)

		Return dataTableList
	End function

	'************************************************************************
	'  Function:	RALBETO.CustomerSalesRptViewDataAdapter.Update
	'  Access:		Public
	'  Purpose:		Not implemented, uses default DataSet behaviour
	'  This function is intentionally left black. DataSet.Load needs to
	'  be used to load this DataSet from a DataAdapter.
	'  See .NET文档 for DataSet.Load and DataAdapter.FillSchema
	'************************************************************************
	Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements IDataAdapter.Update
		' The adapter only reads; any Update call throws.
		Throw New System.InvalidOperationException()
	End Function

	#End Region

	''' <summary>
	''' Creates the three parameters on first call and returns the same array afterwards. Callers
	''' set their Values at positions 0 (company text), 1 (start date) and 2 (end date), and the
	''' parameterless Fill/FillPage read them from there.
	''' </summary>
	Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
		If Me.fillDataParameters Is Nothing Then
			Dim paramstrCompanyName As SqlParameter = New SqlParameter("strCompanyName", System.Data.SqlDbType.VarChar)
			Dim paramdtStartOrderDate As SqlParameter = New SqlParameter("dtStartOrderDate", System.Data.SqlDbType.DateTime)
			Dim paramdtEndOrderDate As SqlParameter = New SqlParameter("dtEndOrderDate", System.Data.SqlDbType.DateTime)
			Me.fillDataParameters = new SqlParameter() {paramstrCompanyName, paramdtStartOrderDate, paramdtEndOrderDate}
		End If

		Return Me.fillDataParameters
	End Function

	Public Overridable Function Fill(dataSet As CustomerSalesRptViewDataSet, _
		strCompanyName As String, _
		dtStartOrderDate As DateTime, _
		dtEndOrderDate As DateTime _
		) As Int32 Implements ICustomerSalesRptViewDataAdapter.Fill

		' Initialize must run before the criteria are stored because it clears the AV fields.
		Me.CustomerSalesRptViewSet = dataSet
		Initialize()


		Me.AV8strComp = strCompanyName
		' Both bounds lose their milliseconds, the same as in GetInternalRecordCount, so the count
		' and the fill compare against identical values.
		Me.AV9dtStart = DateTimeUtil.ResetMilliseconds(dtStartOrderDate)
		Me.AV10dtEndO = DateTimeUtil.ResetMilliseconds(dtEndOrderDate)

        Me.OrderString = CustomerSalesRptViewDataAdapter.GetOrderString(Me.Order)
		' maxRows of -1 selects the unpaged query. The loop's iCount never equals -1, so every row
		' is read.
		Try
			'Do the fill
			executePrivate(0,-1)
		Finally
			' Runs even when the fill throws. On the normal path executePrivate has already called
			' Cleanup once.
			Cleanup()
		End Try
		' The result is 0 whatever the number of rows added. The row count comes from
		' GetRecordCount or from the table itself.
		Return 0
	End Function

	''' <summary>
	''' Same flow as Fill, except startRow rows are skipped and at most maxRows rows are added.
	''' </summary>
	Public Overridable Function FillPage(dataSet As CustomerSalesRptViewDataSet, _
		strCompanyName As String, _
		dtStartOrderDate As DateTime, _
		dtEndOrderDate As DateTime, _
		startRow as Int32, maxRows as Int32 _
		) As Int32 Implements ICustomerSalesRptViewDataAdapter.FillPage

		Me.CustomerSalesRptViewSet = dataSet
		Initialize()
		Me.AV8strComp = strCompanyName
		Me.AV9dtStart = DateTimeUtil.ResetMilliseconds(dtStartOrderDate)
		Me.AV10dtEndO = DateTimeUtil.ResetMilliseconds(dtEndOrderDate)

		Me.OrderString = CustomerSalesRptViewDataAdapter.GetOrderString(Me.Order)
		Try
			'Do the Fill
			executePrivate(startRow, maxRows)
		Finally
			Cleanup()
		End Try
		Return 0
	End Function

	Public overridable Function GetRecordCount(strCompanyName As String, dtStartOrderDate As DateTime, dtEndOrderDate As DateTime) As Integer Implements ICustomerSalesRptViewDataAdapter.GetRecordCount

		Return GetInternalRecordCount(strCompanyName, dtStartOrderDate, dtEndOrderDate)

	End Function


	''' <summary>
	''' Counts the same rows the unpaged fill would return.
	''' </summary>
	Private Function GetInternalRecordCount(strCompanyName As String, dtStartOrderDate As DateTime, dtEndOrderDate As DateTime) As Integer


		' Counts with the same FROM, filter and WHERE as the unpaged fill, without ordering. It
		' always uses a fresh read-only connection and does not use Transaction.
		connOrdersSelect1 = dsDefault.GetReadOnlyConnection
		cmOrdersSelect1 = connOrdersSelect1.GetCommand(  "SELECT COUNT(*) FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
	       "WHERE " & Me.filterString & " (T2.[CompanyName] like '%' + @strCompanyName + '%') AND (T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate) AND (T1.[OrderInactive] = 0)" & _
   " ", _
	       false)

		 ' Parameters are added only when the command has none. Their values are then set by
		 ' position in the same order: company text, start date, end date.
		 If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
			 cmOrdersSelect1.IDbCommand.Parameters.Add(new SqlParameter("@strCompanyName", System.Data.SqlDbType.VarChar, 50))
			 cmOrdersSelect1.IDbCommand.Parameters.Add(new SqlParameter("@dtStartOrderDate", System.Data.SqlDbType.DateTime))
			 cmOrdersSelect1.IDbCommand.Parameters.Add(new SqlParameter("@dtEndOrderDate", System.Data.SqlDbType.DateTime))
		 End If

	    ' The right-trimmed name is padded on the right with '%' to 50 characters. Example: "ACME"
	    ' becomes "ACME" followed by 46 '%', and with the '%' around it in the SQL it matches any
	    ' company name containing ACME. Orders with no matching Company row have a NULL name and
	    ' are never counted.
	    Me.lV8strComp = StringUtil.PadRight(StringUtil.RTrim(strCompanyName), 50, "%")

		cmOrdersSelect1.SetParameter(0, Me.lV8strComp)
		cmOrdersSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dtStartOrderDate))
		cmOrdersSelect1.SetParameterDateTimeObject(2, DateTimeUtil.ResetMilliseconds(dtEndOrderDate))
		cmOrdersSelect1.ErrorMask = CType(1, ErrorMask)
		OrdersSelect1 = Nothing
		Try
			OrdersSelect1 = cmOrdersSelect1.FetchData()
			' A NULL first column is reported as a count of 0.
			If OrdersSelect1.IsDBNull(0) Then
				m_RecordCount = 0
			Else
				m_RecordCount = OrdersSelect1.GetInt32(0) 
			End If
		Finally
			' In the Finally block the reader is closed and the connection is returned even if
			' FetchData or GetInt32 throws.
			If OrdersSelect1 IsNot Nothing Then OrdersSelect1.Close()
			dsDefault.CloseConnection(connOrdersSelect1) 
		End Try
		Return m_RecordCount
	End Function

	''' <summary>
	''' A typed data set is passed on to the parameterless typed Fill. Any other DataSet receives
	''' the rows by merging from a freshly filled typed set, and the result is then 0.
	''' </summary>
	Public overridable Function Fill(dataSet as System.Data.DataSet) as Int32 implements IDataAdapter.Fill, ICustomerSalesRptViewDataAdapter.Fill
		CustomerSalesRptViewSet = TryCast(dataSet, CustomerSalesRptViewDataSet)
		If CustomerSalesRptViewSet IsNot Nothing Then
			Return Fill(CustomerSalesRptViewSet)
		Else
			CustomerSalesRptViewSet = new CustomerSalesRptViewDataSet()
			Fill(CustomerSalesRptViewSet)

			dataSet.Merge(CustomerSalesRptViewSet)
			Return 0
		End If
	End Function

	''' <summary>
	''' Same split as the untyped Fill, passing startRow and maxRows through.
	''' </summary>
	Public overridable Function FillPage(dataSet as System.Data.DataSet, startRow as Int32, maxRows as Int32) as Int32 implements ICustomerSalesRptViewDataAdapter.FillPage
		CustomerSalesRptViewSet = TryCast(dataSet, CustomerSalesRptViewDataSet)
		If CustomerSalesRptViewSet IsNot Nothing Then
			Return FillPage(CustomerSalesRptViewSet, startRow, maxRows)
		Else
			CustomerSalesRptViewSet = new CustomerSalesRptViewDataSet()
			FillPage(CustomerSalesRptViewSet, startRow, maxRows)

			dataSet.Merge(CustomerSalesRptViewSet)
			Return 0
		End If
	End Function

	''' <summary>
	''' GetFillParameters must have been called first, otherwise ArgumentException is thrown. Each
	''' Value must be non-null, and values 1 and 2 must parse with DateTime.Parse under the current
	''' culture.
	''' </summary>
	Public Overridable Function Fill(dataSet As CustomerSalesRptViewDataSet) As Int32 Implements ICustomerSalesRptViewDataAdapter.Fill
		If Not (Me.fillDataParameters Is Nothing) Then
			Fill(dataSet, Me.fillDataParameters(0).Value.ToString(), DateTime.Parse(Me.fillDataParameters(1).Value.ToString()), DateTime.Parse(Me.fillDataParameters(2).Value.ToString()))
		Else
			Throw New ArgumentException()
		End If
		Return 0
	End Function

	''' <summary>
	''' Same preconditions as the parameterless typed Fill.
	''' </summary>
	Public Overridable Function FillPage(dataSet As CustomerSalesRptViewDataSet, startRow As Int32, maxRows As Int32) As Int32 Implements ICustomerSalesRptViewDataAdapter.FillPage
		If Not (Me.fillDataParameters Is Nothing) Then
			FillPage(dataSet, Me.fillDataParameters(0).Value.ToString(), DateTime.Parse(Me.fillDataParameters(1).Value.ToString()), DateTime.Parse(Me.fillDataParameters(2).Value.ToString()), startRow, maxRows)
		Else
			Throw New ArgumentException()
		End If
		Return 0
	End Function

	#End Region ' Data Adapter Implementation

'Used by Fill functions
	Public Sub executePrivate (startRow as Int32, maxRows as Int32)
	' Counts the rows added so far and is compared with maxRows to stop a page.
	Dim iCount as integer = 0

		' When Transaction is set, the main query reads through that transaction's own connection.
		If Me.daCurrentTransaction IsNot Nothing Then
			connOrdersSelect2 = dsDefault.GetReadOnlyExternalConnection(Me.daCurrentTransaction.Connection, Me.daCurrentTransaction)
		Else
			connOrdersSelect2 = dsDefault.GetReadOnlyConnection
		End If

		' There are three query shapes. A non-negative maxRows with startRow 0 is a single TOP
		' query. A non-negative maxRows with startRow greater than 0 nests queries: for startRow
		' 20 and maxRows 10, the innermost query takes the first 20 OrderIDs in orderString order,
		' the middle one takes the next 10 OrderIDs not among them, and the outer one loads those
		' rows in the same order. Page boundaries follow orderString; with an empty Order, SQL
		' Server gives TOP no defined row order.
		If maxRows >= 0 Then
			If startRow = 0 Then
				scmdbuf = "SELECT TOP " & maxRows.ToString & "  T1.[OrderID], T1.[OrderNo], T2.[CompanyName], T1.[OrderedDate], T1.[OrderInactive], T1.[CompanyID] FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
	       "WHERE " & Me.filterString & " (T2.[CompanyName] like '%' + @strCompanyName + '%') AND (T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate) AND (T1.[OrderInactive] = 0)" & Me.orderString & ""
			Else
				scmdbuf = "SELECT T1.[OrderID], T1.[OrderNo], T2.[CompanyName], T1.[OrderedDate], T1.[OrderInactive], T1.[CompanyID] FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
	       "WHERE T1.[OrderID] IN ( SELECT TOP " & maxRows.ToString & " T1.[OrderID]  FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
	       "WHERE " & Me.filterString & " (T2.[CompanyName] like '%' + @strCompanyName + '%') AND (T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate) AND (T1.[OrderInactive] = 0)" & _
	       " AND T1.[OrderID] NOT IN ( SELECT TOP " & startRow.ToString & " T1.[OrderID]  FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
	       "WHERE " & Me.filterString & " (T2.[CompanyName] like '%' + @strCompanyName + '%') AND (T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate) AND (T1.[OrderInactive] = 0)" & Me.orderString & ")" & Me.orderString & ")" & Me.orderString & ""
			End If
		Else
			' A negative maxRows means no TOP and all matching rows.
			scmdbuf = "SELECT T1.[OrderID], T1.[OrderNo], T2.[CompanyName], T1.[OrderedDate], T1.[OrderInactive], T1.[CompanyID] FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
	       "WHERE " & Me.filterString & " (T2.[CompanyName] like '%' + @strCompanyName + '%') AND (T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate) AND (T1.[OrderInactive] = 0)" & Me.orderString & " "
		End If

		cmOrdersSelect2 = connOrdersSelect2.GetCommand(scmdbuf, false)

		 If cmOrdersSelect2.IDbCommand.Parameters.Count = 0 Then
			 cmOrdersSelect2.IDbCommand.Parameters.Add(new SqlParameter("@strCompanyName", System.Data.SqlDbType.VarChar, 50))
			 cmOrdersSelect2.IDbCommand.Parameters.Add(new SqlParameter("@dtStartOrderDate", System.Data.SqlDbType.DateTime))
			 cmOrdersSelect2.IDbCommand.Parameters.Add(new SqlParameter("@dtEndOrderDate", System.Data.SqlDbType.DateTime))
		 End If

	    ' Uses the same '%' padding rule as the count query, applied to the stored company text.
	    Me.lV8strComp = StringUtil.PadRight(StringUtil.RTrim(AV8strComp), 50, "%")

		cmOrdersSelect2.SetParameter(0, Me.lV8strComp)
		' The AV date fields already had their milliseconds reset in Fill/FillPage.
		cmOrdersSelect2.SetParameterDateTimeObject(1, DirectCast(AV9dtStart, System.DateTime))
		cmOrdersSelect2.SetParameterDateTimeObject(2, DirectCast(AV10dtEndO, System.DateTime))
		cmOrdersSelect2.ErrorMask = CType(1, ErrorMask)
		OrdersSelect2 = cmOrdersSelect2.FetchData()

		' The loop ends when the reader is exhausted or when a non-negative maxRows has been
		' reached. After each row, Read updates HasMoreRows.
		While (cmOrdersSelect2.HasMoreRows) AndAlso (iCount <> maxRows)
			' Each Db getter also sets the matching IsNull flag, which decides below whether the
			' column is stored as DBNull.
			m_OrderID = dsDefault.Db.GetInt32(OrdersSelect2, 0, m__OrderIDIsNull)
			m_OrderNo = dsDefault.Db.GetString(OrdersSelect2, 1, m__OrderNoIsNull)
			m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 2, m__CompanyNameIsNull)
			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersSelect2, 3, m__OrderedDateIsNull)
			m_OrderInactive = dsDefault.Db.GetBoolean(OrdersSelect2, 4, m__OrderInactiveIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersSelect2, 5, m__CompanyIDIsNull)
			m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 2, m__CompanyNameIsNull)
			' Sets m_OrderTotalCost and m_OrderTotalWeight for this order before the row is built.
			' It opens a separate query for every order read.
			GetOrderTotalCost(m_OrderID)
			rowOrders = CustomerSalesRptViewSet.Orders.NewOrdersRow()
			' IIf evaluates both branches; only the IsNull flag decides which value is stored.
			rowOrders.Item("OrderID") = IIf(m__OrderIDIsNull = True, Convert.DBNull, m_OrderID)
			rowOrders.Item("OrderNo") = IIf(m__OrderNoIsNull = True, Convert.DBNull, m_OrderNo)
			rowOrders.Item("CompanyName") = IIf(m__CompanyNameIsNull = True, Convert.DBNull, m_CompanyName)
			rowOrders.Item("OrderedDate") = IIf(m__OrderedDateIsNull = True, Convert.DBNull, m_OrderedDate)
			' The totals are always set, never DBNull. They are 0 for an order with no detail
			' lines.
			rowOrders.OrderTotalWeight = m_OrderTotalWeight
			rowOrders.OrderTotalCost = m_OrderTotalCost
			rowOrders.Item("OrderInactive") = IIf(m__OrderInactiveIsNull = True, Convert.DBNull, m_OrderInactive)
			AddRowOrders()
			iCount = iCount + 1
			cmOrdersSelect2.HasMoreRows = OrdersSelect2.Read()
		End While
		' The reader and connection are closed here only when the loop completes normally. If a
		' read throws, only the caller's Cleanup runs.
		OrdersSelect2.Close()
		dsDefault.CloseConnection(connOrdersSelect2) 

		Cleanup()
	End Sub


	''' <summary>
	''' Sums the order's detail lines. Each line's price is quantity × unit price, or weight × unit
	''' price when OrderItemWeightBased is true. Example: a weight-based line of weight 2.5 at unit
	''' price 4 gives 10, and a non-weight line of quantity 3 at 4 gives 12, so the cost is 22. The
	''' weight total adds every line's weight, whether the line is weight-based or not.
	''' </summary>
	Protected Sub GetOrderTotalCost(ByVal OrderID As Int32)
		' Reset first so that an order with no lines reports 0 rather than the previous order's
		' totals.
		m_OrderTotalCost = 0
		m_OrderTotalWeight = 0
		' Each order's lines are read through the same Transaction as the main query, when one
		' is set.
		If Me.daCurrentTransaction IsNot Nothing Then
			connOrdersDetailsSelect1 = dsDefault.GetReadOnlyExternalConnection(Me.daCurrentTransaction.Connection, Me.daCurrentTransaction)
		Else
			connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection
		End If
		cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand(  "SELECT [OrderID], [ProductID], [OrderItemWeight], [OrderItemWeightBased], [ItemUnitPrice], [OrderItemQuantity] " & _
	       "FROM [OrdersDetails] " & _
	       "WHERE [OrderID] = @OrderID " & _
	       "ORDER BY [OrderID] " & _
	       "", _
	       false)

		 If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", System.Data.SqlDbType.Int))

		cmOrdersDetailsSelect1.SetParameter(0, (OrderID))
		cmOrdersDetailsSelect1.ErrorMask = CType(1, ErrorMask)
		OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()
		' Besides the end of the rows, the loop also stops at the first row whose OrderID differs.
		Do While (cmOrdersDetailsSelect1.HasMoreRows AndAlso OrdersDetailsSelect1.GetInt32(0) = OrderID)
			' These reads go straight to the reader, so a NULL in columns 2 to 5 raises an
			' exception instead of counting as zero.
			If Not OrdersDetailsSelect1.GetBoolean(3) Then
               m_ItemTotalPrice =OrdersDetailsSelect1.GetDecimal(5)* OrdersDetailsSelect1.GetDecimal(4)
           Else
               m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(2) * OrdersDetailsSelect1.GetDecimal(4)
           End If
           m_OrderTotalCost = m_OrderTotalCost + m_ItemTotalPrice
			
			m_OrderTotalWeight = m_OrderTotalWeight + OrdersDetailsSelect1.GetDecimal(2)
			cmOrdersDetailsSelect1.HasMoreRows = OrdersDetailsSelect1.Read()
		Loop
		OrdersDetailsSelect1.Close()
		dsDefault.CloseConnection(connOrdersDetailsSelect1) 
	End Sub
	''' <summary>
	''' Disposes the current store and builds a new one with the same handler and connection string,
	''' so the next fill or count starts on a new store.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose()
		dsDefault = new DataStore(new Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
	End Sub

	''' <summary>
	''' AcceptChanges marks the new row Unchanged, so the filled table carries no pending inserts.
	''' </summary>
	Private Sub AddRowOrders()
		Me.CustomerSalesRptViewSet.Orders.AddOrdersRow(rowOrders)

		Me.rowOrders.AcceptChanges()
	End Sub
	public property Filter as string Implements ICustomerSalesRptViewDataAdapter.Filter
	Get
		Return Me.filterCondition
	End Get
	Set (ByVal whereCond as String ) 
	Me.filterCondition = whereCond
	' The converted text goes into the SQL unparameterized and takes effect on the next fill or
	' count.
	Me.filterString = QueryHelper.AddFilterString(whereCond)
	End Set
	End Property
	Private Sub Init_order_Orders() 
		Me.Order = New ArrayList()
	End Sub
	Public Shared Function GetAttributeName(attribute As Attribute) As String
		Return attributeNames(CType(attribute, Integer))
	End Function
	''' <summary>
	''' Padded '%' pattern that is actually bound to the company parameter.
	''' </summary>
	Private lV8strComp As String
	''' <summary>
	''' The AV fields carry the fill criteria from Fill/FillPage into executePrivate.
	''' </summary>
	Private AV8strComp As String
	Private AV10dtEndO As Date
	Private AV9dtStart As Date
	''' <summary>
	''' Last result of GetInternalRecordCount.
	''' </summary>
	Private m_RecordCount as Int32
	Private scmdbuf as string
	''' <summary>
	''' The m_ fields hold the current row's values, and each IsNull flag records whether that
	''' column read as NULL.
	''' </summary>
	Private m__OrderIDIsNull As Boolean
	Private m_OrderID As Int32
	Private m__OrderNoIsNull As Boolean
	Private m_OrderNo as string
	Private m__CompanyNameIsNull As Boolean
	Private m_CompanyName as string
	Private m__OrderedDateIsNull As Boolean
	Private m_OrderedDate As Date
	Private m__OrderInactiveIsNull As Boolean
	Private m_OrderInactive As Boolean
	Private m__CompanyIDIsNull As Boolean
	Private m_CompanyID As Int32
	Private m_OrderTotalCost As decimal
	Private m_OrderTotalWeight As Decimal
	Private m_ItemTotalPrice As Decimal
	''' <summary>
	''' Each connection/command/reader triple belongs to one query: Select1 to the count, Select2 to
	''' the main fill, and OrdersDetailsSelect1 to the detail-line totals.
	''' </summary>
	Private connOrdersSelect1 As Deklarit.Data.ReadOnlyConnection
	Private cmOrdersSelect1 As Deklarit.Data.ReadOnlyCommand
	Private OrdersSelect1 As System.Data.IDataReader
	Private connOrdersSelect2 As Deklarit.Data.ReadOnlyConnection
	Private cmOrdersSelect2 As Deklarit.Data.ReadOnlyCommand
	Private OrdersSelect2 As System.Data.IDataReader
	Private connOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyConnection
	Private cmOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyCommand
	Private OrdersDetailsSelect1 As System.Data.IDataReader


    ''' <summary>
    ''' Resets every per-fill field so that nothing from a previous fill leaks into this one.
    ''' </summary>
    Private Sub Initialize()

        resourceManager = Deklarit.Utils.ResourceManager.Instance()
        Me.AV8strComp = ""
        Me.AV9dtStart = Date.MinValue
        Me.AV10dtEndO = Date.MinValue
        Me.lV8strComp = ""
        m_RecordCount = 0
        scmdbuf = ""
        m__OrderIDIsNull = False
        m_OrderID = 0
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__OrderedDateIsNull = False
        m_OrderedDate = Date.MinValue
        m__OrderInactiveIsNull = False
        m_OrderInactive = False
        m__CompanyIDIsNull = False
        m_CompanyID = 0
        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0
        m_ItemTotalPrice = 0
        ' If no transaction is set, or the one set has completed, it is taken from the thread's
        ' "_Deklarit_Transaction" slot; executePrivate then reads through that transaction's
        ' connection.
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            ' If the slot holds nothing, Transaction stays Nothing. CType throws if the slot holds
            ' an object that is not an IDbTransaction.
            Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If
    End Sub
End class
