' Reads orders whose checkout date falls in an inclusive date range for one company into the
' Orders table of an OrderCompanyDataDateRangeDataSet, together with the employee and company
' names, either all at once or one page at a time. Each Fill or FillPage call resets the working
' fields through Initialize, stores the range with milliseconds cleared, rebuilds the ORDER BY
' text from Order, and then runs executePrivate. executePrivate builds the SQL, reads each row
' into the m_ fields and copies them into a new typed row. For every row read, GetOrderTotalCost
' runs a second query on that order's detail lines and leaves the summed cost and weight in shared
' fields, which executePrivate then writes to the row. Filter and Order must be set before Fill to
' take effect, and the untyped Fill overloads need the parameters from GetFillParameters with
' their values set.
Imports System.Data
Imports System.Data.Common
Imports System.Resources
Imports Deklarit.Utils
Imports Deklarit.Data
Imports Deklarit
Imports System.ComponentModel
''' <summary>
''' Derives from MarshalByRefObject, so callers in other application domains hold a proxy and every
''' call runs on this one instance; the fields below carry state from call to call, so overlapping
''' fills on one instance would share them.
''' </summary>
Public Class OrderCompanyDataDateRangeDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter
    Implements IOrderCompanyDataDateRangeDataAdapter

    Private OrderCompanyDataDateRangeSet As OrderCompanyDataDateRangeDataSet
    Private daCurrentTransaction As IDbTransaction

    ''' <summary>
    ''' When set and still attached to a connection, executePrivate reads through this transaction's
    ''' connection; GetInternalRecordCount and GetOrderTotalCost always open their own read-only
    ''' connections.
    ''' </summary>
    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    Private filterCondition As String ' Deklarit SQL where condition
    Private filterString As String ' SQL where clause fragment for Deklarit SQL
    Private filterStringCond As String ' Save WHERE or AND for setting parameters
    Private orderString As String ' SQL ORDER BY clause fragment
    Private orderArray As ArrayList ' Array of Attribute for dynamic ORDER BY
    ''' <summary>
    ''' Built only by GetFillParameters; the untyped Fill and FillPage overloads throw
    ''' ArgumentException while it is still Nothing, and otherwise parse each parameter's Value
    ''' through ToString.
    ''' </summary>
    Private fillDataParameters() As SqlClient.SqlParameter

    ' A row buffer for outputing data.
    Private rowOrders As OrderCompanyDataDateRangeDataSet.OrdersRow


    Private AV10lngCom As Integer
    ''' <summary>
    ''' Result of the last count query.
    ''' </summary>
    Private m_RecordCount As Integer

    ''' <summary>
    ''' Each m_ value below pairs with an m__...IsNull flag set by the dsDefault.Db getters, and the
    ''' row copy writes DBNull whenever the flag is True.
    ''' </summary>
    Private m_OrderID As Integer
    Private m_CompanyTruckRunNo As Integer
    Private m_EmployeeID As Integer
    Private m_CompanyID As Integer
    Private m_OrderDiscount As Decimal
    ''' <summary>
    ''' Computed for each row as m_OrderTotalCost minus m_OrderDiscount; it stays 0 when the
    ''' discount is null.
    ''' </summary>
    Private m_OrderTotalCostWithDiscount As Decimal
    ''' <summary>
    ''' Sums left here by GetOrderTotalCost for the row currently being copied.
    ''' </summary>
    Private m_OrderTotalCost As Decimal
    Private m_OrderTotalWeight As Decimal
    Private m_ItemTotalPrice As Decimal


    ''' <summary>
    ''' SQL text built by executePrivate for the current call.
    ''' </summary>
    Private scmdbuf As String

    ''' <summary>
    ''' Range bounds for the current fill with milliseconds cleared, bound to the two date
    ''' parameters in executePrivate.
    ''' </summary>
    Private AV8dteStar As DateTime
    Private AV9dteEndC As DateTime
    Private m_OrderedDate As Date
    Private m_OrderCheckoutDate As Date

    Private m__OrderIDIsNull As Boolean
    Private m__EmployeeFirstNameIsNull As Boolean
    Private m__EmployeeLastNameIsNull As Boolean
    Private m__CompanyNameIsNull As Boolean
    Private m__OrderNoIsNull As Boolean
    Private m__OrderedDateIsNull As Boolean
    Private m__OrderCheckoutDateIsNull As Boolean
    Private m__OrderDiscountIsNull As Boolean
    Private m__OrderPackagedIsNull As Boolean
    Private m_OrderPackaged As Boolean
    Private m__OrderHalfPackagedIsNull As Boolean
    Private m_OrderHalfPackaged As Boolean
    Private m__CompanyTruckRunNoIsNull As Boolean
    Private m__OrderInactiveIsNull As Boolean
    Private m_OrderInactive As Boolean
    Private m__OrderReadyIsNull As Boolean
    Private m_OrderReady As Boolean
    Private m__EmployeeIDIsNull As Boolean
    Private m__CompanyIDIsNull As Boolean
    ''' <summary>
    ''' Only ever assigned False, in Initialize, so the discount check in executePrivate depends on
    ''' the discount flag alone.
    ''' </summary>
    Private m__OrderTotalCostIsNull As Boolean

    Private m_EmployeeFirstName As String
    Private m_EmployeeLastName As String
    Private m_CompanyName As String
    Private m_OrderNo As String

    Sub New()
        MyBase.New()
        ' Order starts as an empty list, so orderString starts empty and queries have no ORDER BY
        ' until entries are added to Order.
        Init_order_Orders()
        orderString = GetOrderString(Order)
    End Sub

    ''' <summary>
    ''' Replaced with a fresh DataStore by every Cleanup call, so a handle to it taken during an
    ''' earlier call is already disposed.
    ''' </summary>
    Private dsDefault As New DataStore(New SqlServerHandler(), Configuration.ConnectionString)

    ''' <summary>
    ''' Indexed by the Attribute enum's values, so these 13 entries must stay in the same order as
    ''' its 13 members; OrderAttribute and GetAttributeName read the SQL column text from here.
    ''' </summary>
    Private Shared attributeNames() As String = { _
        "T1.[OrderID]", _
        "T2.[EmployeeFirstName]", _
        "T2.[EmployeeLastName]", _
        "T3.[CompanyName]", _
        "T1.[OrderNo]", _
        "T1.[OrderedDate]", _
        "T1.[OrderCheckoutDate]", _
        "T1.[OrderDiscount]", _
        "T1.[OrderPackaged]", _
        "T1.[OrderHalfPackaged]", _
        "T3.[CompanyTruckRunNo]", _
        "T1.[OrderInactive]", _
        "T1.[OrderReady]"}

    ' string resource manager
    Private resourceManager As System.Resources.ResourceManager

    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As DataTable() Implements System.Data.IDataAdapter.FillSchema
        ' Sizing the array to Count - 1 gives a zero-length array when the DataSet has no tables;
        ' the existing tables are returned as they are and no schema is added or changed.
        Dim adapters(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(adapters, 0)
        Return adapters
    End Function

    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        ' Always throws, because this adapter only reads and has nothing to write back.
        Throw New InvalidOperationException()
    End Function

    Public Overridable Function GetFillParameters() As IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        ' Created once and then returned on every call, so callers set values on these same
        ' objects; the untyped Fill overloads read them by position 0, 1 and 2 and ignore their
        ' names.
        If fillDataParameters Is Nothing Then
            Dim dteStartCheckoutDate As New SqlClient.SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
            Dim dteEndCheckoutDate As New SqlClient.SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
            Dim lngCompanyID As New SqlClient.SqlParameter("lngCompanyID", SqlDbType.Int)

            fillDataParameters = New SqlClient.SqlParameter() _
            {dteStartCheckoutDate, dteEndCheckoutDate, lngCompanyID}
        End If
        Return fillDataParameters
    End Function

    ' This method takes the same parameters as the WebAction,
    ' and will populate the referenced dataSet parameter with
    ' the corresponding resultset. The total number of rows fetched
    ' is returned as the return value.
    ' NOTE: This method should not be regenerated.
    Public Overridable Function Fill(ByVal dataSet As OrderCompanyDataDateRangeDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngCompanyID As Integer) As Integer Implements IOrderCompanyDataDateRangeDataAdapter.Fill
        ' Kept in a field because executePrivate and AddRowOrders write into it instead of taking
        ' it as an argument.
        OrderCompanyDataDateRangeSet = dataSet

        ' Initialize clears the date and company fields and every row buffer, so the assignments
        ' that follow must come after it.
        Initialize()
        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate) ' long timestamp string representation from OLEDB can lose the milliseconds affecting equality comparison.
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate) ' long timestamp string representation from OLEDB can lose the milliseconds affecting equality comparison.
        AV10lngCom = lngCompanyID

        ' Rebuilt here so that entries added to Order after construction apply to this query.
        orderString = GetOrderString(Order)
        Try
            ' A maxRows of -1 selects the unpaged query, and the read loop's recCount never equals
            ' -1, so every matching row is read.
            executePrivate(0, -1)
        Finally
            ' Runs even when the query throws, so the DataStore is replaced on failure too;
            ' executePrivate also calls Cleanup when it succeeds.
            Cleanup()
        End Try
        ' Returns 0 whatever was read; the number of rows is in the Orders table or comes from
        ' GetRecordCount.
        Return 0
    End Function

    ' This method takes the same parameters as the
    ' Deklarit Action, except for the additional "StartPage" and
    ' "MaxResults" parameters. These parameters are used to return less data to
    ' to the client. For example, page 1 would fetch the first
    ' 10 rows from an action, page 2 no. 11-20, etc.
    Public Overridable Function FillPage(ByVal dataSet As OrderCompanyDataDateRangeDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngCompanyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderCompanyDataDateRangeDataAdapter.FillPage
        ' Same steps as Fill, except that startRow and maxRows pass through to executePrivate to
        ' pick out one page.
        OrderCompanyDataDateRangeSet = dataSet
        Initialize()
        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate) ' long timestamp string representation from OLEDB can lose the milliseconds affecting equality comparison.
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate) ' long timestamp string representation from OLEDB can lose the milliseconds affecting equality comparison.
        AV10lngCom = lngCompanyID

        orderString = GetOrderString(Order)
        Try
            ' startRow is the count of rows to skip, not a page number: startRow 10 with maxRows
            ' 10 yields rows 11 to 20 of the ordered result.
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ' This method retrieves the total count of records as defined
    ' by the parameters of the action.

    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngCompanyID As Integer) As Integer Implements IOrderCompanyDataDateRangeDataAdapter.GetRecordCount
        ' Independent of any fill: it takes the raw dates, clears their milliseconds itself, and
        ' uses the current Filter but no ORDER BY.
        Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate, lngCompanyID)

    End Function

#Region "GetInternalRecordCount"

    ''' <summary>
    ''' Connection, command and reader for the count query, kept in fields between GetCommand and
    ''' the Finally block that closes them.
    ''' </summary>
    Private connOrdersSelect1 As ReadOnlyConnection
    Private cmOrdersSelect1 As ReadOnlyCommand
    Private OrdersSelect1 As System.Data.IDataReader

    ''' <summary>
    ''' Counts with the same joins, date range, company and Filter as the select, with the same
    ''' millisecond reset, so it matches the rows Fill returns.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngCompanyID As Integer) As Integer
        ' Always a plain read-only connection from dsDefault, even when Transaction is set.
        connOrdersSelect1 = dsDefault.GetReadOnlyConnection
        OrdersSelect1 = Nothing
        Try

        ' The Filter fragment is inserted as SQL text just before the date condition; when Filter
        ' was never set, filterString is Nothing, which VB concatenation treats as an empty
        ' string. Both date bounds are inclusive.
        cmOrdersSelect1 = connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[CompanyID] = @lngCompanyID) ", False)

        ' Set action properties
        If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
            ' Parameters are added only when the command has none, so a command handed back with
            ' its parameters in place is reused, and only their values are set below, by position.
            cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
            cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngCompanyID", SqlDbType.Int))
        End If

        ' Milliseconds are cleared here as Fill does, so the count and the fill compare against
        ' the same bounds: 10:00:00.750 becomes 10:00:00.
        cmOrdersSelect1.SetParameterDateTimeObject(0, DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
        cmOrdersSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))
        cmOrdersSelect1.SetParameter(2, lngCompanyID)

        cmOrdersSelect1.ErrorMask = ErrorMask.AllowAll Or ErrorMask.SQLMaskDeleteConflict

        ' Column 0 is read right after FetchData with no Read call, so this code relies on
        ' FetchData leaving the reader on the single COUNT row.
        OrdersSelect1 = cmOrdersSelect1.FetchData


        ' Copy data into data set

        If OrdersSelect1.IsDBNull(0) Then
            ' A null count is reported as 0.
            m_RecordCount = 0
        Else
            m_RecordCount = OrdersSelect1.GetInt32(0)
        End If

        ' Close open cursors and connections
        Finally
            ' The reader can still be Nothing if GetCommand or FetchData threw, hence the check
            ' before closing it.
            If Not OrdersSelect1 Is Nothing Then OrdersSelect1.Close()

            dsDefault.CloseConnection(connOrdersSelect1)
        End Try

        Return m_RecordCount

    End Function

#End Region

    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IOrderCompanyDataDateRangeDataAdapter.Fill
        ' TryCast gives Nothing, instead of throwing, for any DataSet that is not the typed set.
        OrderCompanyDataDateRangeSet = TryCast(dataSet, OrderCompanyDataDateRangeDataSet)
        If Not OrderCompanyDataDateRangeSet Is Nothing Then
            Return Fill(OrderCompanyDataDateRangeSet)
        Else
            ' For a plain DataSet the rows are read into a new typed set and merged in, so the
            ' caller's set gains an Orders table shaped like the typed one.
            OrderCompanyDataDateRangeSet = New OrderCompanyDataDateRangeDataSet()

            Fill(OrderCompanyDataDateRangeSet)
            dataSet.Merge(OrderCompanyDataDateRangeSet)
            Return 0
        End If
    End Function

    Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderCompanyDataDateRangeDataAdapter.FillPage

        OrderCompanyDataDateRangeSet = TryCast(dataSet, OrderCompanyDataDateRangeDataSet)
        If Not OrderCompanyDataDateRangeSet Is Nothing Then
            Return FillPage(OrderCompanyDataDateRangeSet, startRow, maxRows)
        Else
            OrderCompanyDataDateRangeSet = New OrderCompanyDataDateRangeDataSet()
            FillPage(OrderCompanyDataDateRangeSet, startRow, maxRows)
            dataSet.Merge(OrderCompanyDataDateRangeSet)
            Return 0
        End If
    End Function

    Public Overridable Function Fill(ByVal dataSet As OrderCompanyDataDateRangeDataSet) As Integer Implements IOrderCompanyDataDateRangeDataAdapter.Fill
        If Not fillDataParameters Is Nothing Then
            ' Each parameter Value is turned into text and parsed back, so a Value left as Nothing
            ' fails in ToString, and dates pass through the current culture's format both ways;
            ' the default DateTime text drops milliseconds, which Fill clears anyway.
            Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString), Integer.Parse(fillDataParameters(2).Value.ToString))
        Else
            Throw New ArgumentException()
        End If

        Return 0
    End Function

    Public Overridable Function FillPage(ByVal dataSet As OrderCompanyDataDateRangeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderCompanyDataDateRangeDataAdapter.FillPage

        If Not fillDataParameters Is Nothing Then
            ' Same parameter parsing as the typed Fill overload above.
            FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString), Integer.Parse(fillDataParameters(2).Value.ToString), startRow, maxRows)
        Else
            Throw New ArgumentException()
        End If
        Return 0
    End Function

#Region "Sql Handling Code"

    Private connOrdersSelect2 As ReadOnlyConnection
    Private cmOrdersSelect2 As ReadOnlyCommand
    Private OrdersSelect2 As System.Data.IDataReader

    ''' <summary>
    ''' Although public, it reads the range from AV8dteStar, AV9dteEndC and AV10lngCom and writes
    ''' into OrderCompanyDataDateRangeSet, so a Fill or FillPage call must have set those first.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

        If Not daCurrentTransaction Is Nothing Then
            ' Inside a transaction the query runs on that transaction's own connection.
            connOrdersSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersSelect2 = dsDefault.GetReadOnlyConnection
        End If

        ' Build sql

        If Not maxRows < 0 Then
            ' We are only interested in about 10 rows at any one time
            If startRow = 0 Then
                ' First page: a plain TOP over the filtered and ordered query; maxRows 0 gives TOP
                ' 0 and no rows.
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  " + _
                            "T1.[OrderID], T2.[EmployeeFirstName], T2.[EmployeeLastName], T3.[CompanyName], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T1.[OrderDiscount], T1.[OrderPackaged], T1.[OrderHalfPackaged], T3.[CompanyTruckRunNo], T1.[OrderInactive], T1.[OrderReady], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[CompanyID] = @lngCompanyID)" + orderString & ""
            Else
                ' Later pages nest three queries. The innermost takes the first startRow OrderIDs
                ' in order, the middle one takes the next maxRows OrderIDs not among them, and the
                ' outer one reads full rows for those IDs and applies orderString again. For
                ' startRow 20 and maxRows 10 that is the 21st to 30th order. With no Order
                ' entries, orderString is empty and the TOP clauses run without ORDER BY.
                scmdbuf = "SELECT T1.[OrderID], T2.[EmployeeFirstName], T2.[EmployeeLastName], T3.[CompanyName], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T1.[OrderDiscount], T1.[OrderPackaged], T1.[OrderHalfPackaged], T3.[CompanyTruckRunNo], T1.[OrderInactive], T1.[OrderReady], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE T1.[OrderID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[OrderID]  FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[CompanyID] = @lngCompanyID) AND T1.[OrderID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[OrderID]  FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[CompanyID] = @lngCompanyID)" + orderString & ")" + orderString & ")" + orderString & ""
            End If
        Else
            ' A negative maxRows, as Fill passes, reads every matching row with no TOP.
            scmdbuf = "SELECT T1.[OrderID], T2.[EmployeeFirstName], T2.[EmployeeLastName], T3.[CompanyName], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T1.[OrderDiscount], T1.[OrderPackaged], T1.[OrderHalfPackaged], T3.[CompanyTruckRunNo], T1.[OrderInactive], T1.[OrderReady], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[CompanyID] = @lngCompanyID)" + orderString & " "
        End If

        cmOrdersSelect2 = connOrdersSelect2.GetCommand(scmdbuf, False)

        ' Set action properties
        If cmOrdersSelect2.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
            cmOrdersSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngCompanyID", SqlDbType.Int))
        End If

        ' Bound by position, in the order the parameters were added: start, end, company.
        cmOrdersSelect2.SetParameterDateTimeObject(0, AV8dteStar)
        cmOrdersSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
        cmOrdersSelect2.SetParameter(2, AV10lngCom)

        cmOrdersSelect2.ErrorMask = ErrorMask.AllowAll Or ErrorMask.SQLMaskDeleteConflict

        OrdersSelect2 = cmOrdersSelect2.FetchData
        Dim recCount As Integer = 0

        ' Copy data into data set
        While cmOrdersSelect2.HasMoreRows AndAlso Not recCount = maxRows
            ' Column positions follow the SELECT list: 0 to 12 match attributeNames, and 13 and 14
            ' are the employee and company keys; each getter sets the matching IsNull flag.
            m_OrderID = dsDefault.Db.GetInt32(OrdersSelect2, 0, m__OrderIDIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 1, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 2, m__EmployeeLastNameIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 3, m__CompanyNameIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersSelect2, 4, m__OrderNoIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersSelect2, 5, m__OrderedDateIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersSelect2, 6, m__OrderCheckoutDateIsNull)
            m_OrderDiscount = dsDefault.Db.GetDecimal(OrdersSelect2, 7, m__OrderDiscountIsNull)
            m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersSelect2, 8, m__OrderPackagedIsNull)
            m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersSelect2, 9, m__OrderHalfPackagedIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersSelect2, 10, m__CompanyTruckRunNoIsNull)
            m_OrderInactive = dsDefault.Db.GetBoolean(OrdersSelect2, 11, m__OrderInactiveIsNull)
            m_OrderReady = dsDefault.Db.GetBoolean(OrdersSelect2, 12, m__OrderReadyIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(OrdersSelect2, 13, m__EmployeeIDIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersSelect2, 14, m__CompanyIDIsNull)

            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 1, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 2, m__EmployeeLastNameIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 3, m__CompanyNameIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersSelect2, 10, m__CompanyTruckRunNoIsNull)

            ' Runs one more query for each fetched order, on its own connection, and leaves that
            ' order's cost and weight in m_OrderTotalCost and m_OrderTotalWeight.
            GetOrderTotalCost(m_OrderID)

            m_OrderTotalCostWithDiscount = 0
            ' Example: a cost of 150 with a discount of 15 gives 135; with a null discount the
            ' field stays 0 even though the cost is 150. An order with no detail lines has a cost
            ' of 0, so a discount of 15 gives -15.
            If Not m__OrderTotalCostIsNull AndAlso Not m__OrderDiscountIsNull Then
                ' if ordertotalcost is null it means there is no record with given order id in ordersdetails
                m_OrderTotalCostWithDiscount = m_OrderTotalCost - m_OrderDiscount

            End If

            ' Fill the data set
            rowOrders = OrderCompanyDataDateRangeSet.Orders.NewOrdersRow()
            ' Each nullable column is written as DBNull.Value when its IsNull flag is set, and
            ' otherwise as the value read.
            rowOrders("OrderID") = IIf(m__OrderIDIsNull, DBNull.Value, m_OrderID)
            rowOrders("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, DBNull.Value, m_EmployeeFirstName)
            rowOrders("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, DBNull.Value, m_EmployeeLastName)
            rowOrders("CompanyName") = IIf(m__CompanyNameIsNull, DBNull.Value, m_CompanyName)
            rowOrders("OrderNo") = IIf(m__OrderNoIsNull, DBNull.Value, m_OrderNo)
            rowOrders("OrderedDate") = IIf(m__OrderedDateIsNull, DBNull.Value, m_OrderedDate)
            rowOrders("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, DBNull.Value, m_OrderCheckoutDate)
            rowOrders("OrderDiscount") = IIf(m__OrderDiscountIsNull, DBNull.Value, m_OrderDiscount)
            ' The three computed totals are always written as numbers, never as DBNull.
            rowOrders.OrderTotalWeight = m_OrderTotalWeight
            rowOrders.OrderTotalCost = m_OrderTotalCost
            rowOrders.OrderTotalCostWithDiscount = m_OrderTotalCostWithDiscount
            rowOrders("OrderPackaged") = IIf(m__OrderPackagedIsNull, DBNull.Value, m_OrderPackaged)
            rowOrders("OrderHalfPackaged") = IIf(m__OrderHalfPackagedIsNull, DBNull.Value, m_OrderHalfPackaged)
            rowOrders("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, DBNull.Value, m_CompanyTruckRunNo)
            rowOrders("OrderInactive") = IIf(m__OrderInactiveIsNull, DBNull.Value, m_OrderInactive)
            rowOrders("OrderReady") = IIf(m__OrderReadyIsNull, DBNull.Value, m_OrderReady)
            Me.AddRowOrders()
            recCount = recCount + 1
            ' Advancing the reader updates HasMoreRows, which together with recCount ends the
            ' loop; with maxRows 10 the loop stops after the 10th row even if more rows remain.
            cmOrdersSelect2.HasMoreRows = OrdersSelect2.Read()
        End While

        ' Close open cursors and connections
        OrdersSelect2.Close()
        ' On an exception these close calls are skipped, and the Cleanup in the Finally block of
        ' Fill or FillPage disposes the DataStore instead.
        dsDefault.CloseConnection(connOrdersSelect2)
        ' Replaces dsDefault here, and the caller's Finally block replaces it again.
        Cleanup()
    End Sub

#End Region

#Region "GetOrderTotalCost"

    ''' <summary>
    ''' Shared by every order: each GetOrderTotalCost call overwrites these fields.
    ''' </summary>
    Dim connOrdersDetailsSelect1 As ReadOnlyConnection
    Dim cmOrdersDetailsSelect1 As ReadOnlyCommand
    Dim OrdersDetailsSelect1 As System.Data.IDataReader
    

    ''' <summary>
    ''' Totals one order's detail lines into m_OrderTotalCost and m_OrderTotalWeight instead of
    ''' returning them; executePrivate reads those fields right after the call.
    ''' </summary>
    Protected Sub GetOrderTotalCost(ByVal OrderID As Integer)


        ' Both sums start at 0, so an order with no detail lines ends with a cost and weight of 0.
        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0

        ' Always a new plain read-only connection, even when Transaction is set.
        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection


        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT [OrderID], [ProductID], [OrderItemWeight], [OrderItemWeightBased], [ItemUnitPrice], [OrderItemQuantity] FROM [OrdersDetails] WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)

        ' Set action properties
        If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If

        cmOrdersDetailsSelect1.SetParameter(0, OrderID)

        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.AllowAll Or ErrorMask.SQLMaskDeleteConflict

        OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData

        ' Copy data into data set

        While cmOrdersDetailsSelect1.HasMoreRows AndAlso OrdersDetailsSelect1.GetInt32(0) = OrderID
            ' Determine whether or not to price by weight
            If Not OrdersDetailsSelect1.GetBoolean(3) Then
                ' Not weight-based: quantity times unit price, e.g. 3 at 2.50 gives 7.50.
                ' Weight-based: weight times unit price, e.g. 4.2 at 1.00 gives 4.20. Both lines
                ' together add 11.70 to the cost.
                m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(5) * OrdersDetailsSelect1.GetDecimal(4)
            Else
                m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(2) * OrdersDetailsSelect1.GetDecimal(4)
            End If

            m_OrderTotalCost = m_OrderTotalCost + m_ItemTotalPrice
            ' Weight is summed for every line, whether or not that line is priced by weight.
            m_OrderTotalWeight = m_OrderTotalWeight + OrdersDetailsSelect1.GetDecimal(2)

            cmOrdersDetailsSelect1.HasMoreRows = OrdersDetailsSelect1.Read()
        End While

        ' Close open cursors and connections
        OrdersDetailsSelect1.Close()

        dsDefault.CloseConnection(connOrdersDetailsSelect1)
    End Sub

#End Region

    ' Call Dispose to clean up unmanaged resources
    Protected Sub Cleanup()
        ' Disposing and recreating the store means each fill starts with a fresh DataStore on the
        ' configured connection string.
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

#Region "AddRowOrders"

    Private Sub AddRowOrders()

        ' AcceptChanges marks the row Unchanged, so the filled table reports no pending changes.
        OrderCompanyDataDateRangeSet.Orders.AddOrdersRow(rowOrders)
        rowOrders.AcceptChanges()
    End Sub

#End Region

#Region "Filter"

    Public Overloads Property Filter() As String Implements IOrderCompanyDataDateRangeDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            ' The raw condition is kept for the getter, while the derived SQL fragment is what the
            ' queries splice in; a new value applies from the next query built.
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

#End Region

#Region "order object"

    Private Sub Init_order_Orders()
        ' Callers fill this list with OrderAttribute entries; GetOrderString casts each element to
        ' OrderAttribute.
        Order = New ArrayList
    End Sub

#End Region

#Region "order parameters"

    ''' <summary>
    ''' Class with order column and ordering specified
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As OrderCompanyDataDateRangeDataAdapter.Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        Public Sub New(ByVal attributeName As OrderCompanyDataDateRangeDataAdapter.Attribute, ByVal ascending As Boolean)
            Me.OrderAttributeName = attributeName
            Me.OrderAttributeAscending = ascending
            ' Looks up the column text once, when the entry is created.
            Me.OrderAttributeString = OrderCompanyDataDateRangeDataAdapter.attributeNames(OrderAttributeName)

        End Sub
        Public Sub New(ByVal attributeName As OrderCompanyDataDateRangeDataAdapter.Attribute)
            Me.OrderAttributeName = attributeName
            ' Defaults to ascending.
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = OrderCompanyDataDateRangeDataAdapter.attributeNames(OrderAttributeName)
        End Sub
    End Class

    Public Enum Attribute
        OrderID
        EmployeeFirstName
        EmployeeLastName
        CompanyName
        OrderNo
        OrderedDate
        OrderCheckoutDate
        OrderDiscount
        OrderPackaged
        OrderHalfPackaged
        CompanyTruckRunNo
        OrderInactive
        OrderReady
    End Enum

    ''' <summary>
    ''' Setting Order to Nothing makes the next GetOrderString call fail on ListOrder.Count, and an
    ''' element that is not an OrderAttribute fails the cast in its For Each.
    ''' </summary>
    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim Result As String = ""
        Dim beginString As String = ""
        ' Example: OrderNo ascending then OrderedDate descending gives " ORDER BY  T1.[OrderNo],
        ' T1.[OrderedDate] DESC"; an empty list gives an empty string.
        If ListOrder.Count > 0 Then
            beginString = " ORDER BY "
        End If
        For Each Order As OrderCompanyDataDateRangeDataAdapter.OrderAttribute In ListOrder
            If Order.OrderAttributeAscending Then
                Result = Result & beginString & " " & Order.OrderAttributeString
            Else
                Result = Result & beginString & " " & Order.OrderAttributeString & " DESC"
            End If
            ' After the first entry, the prefix switches from ORDER BY to a comma.
            beginString = ", "
        Next
        Return Result
    End Function

    Public Shared Function GetAttributeName(ByVal attribute As OrderCompanyDataDateRangeDataAdapter.Attribute) As String
        Return attributeNames(attribute)
    End Function

#End Region

#Region "Properties"

    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            ' Both mapping properties return fixed values, and their setters ignore what they are
            ' given.
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
            ' NOOP
        End Set
    End Property

    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
            ' NOOP
        End Set
    End Property

    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            ' Returns a new empty collection on every call, so mappings added to it are not kept.
            Return New DataTableMappingCollection()
        End Get
    End Property

#End Region

    Private Sub Initialize()

        ' string resource manager
        resourceManager = Utils.ResourceManager.Instance

        ' Initialize properties and objects

        AV8dteStar = DateTime.MinValue
        ' These defaults are overwritten right after by Fill and FillPage.
        AV9dteEndC = DateTime.MinValue
        AV10lngCom = 0
        m_RecordCount = 0
        scmdbuf = ""

        ' Every IsNull flag starts False and every value starts at its type's zero, so the row
        ' buffer holds nothing from an earlier fill.
        m__OrderIDIsNull = False
        m_OrderID = 0
        m__EmployeeFirstNameIsNull = False
        m_EmployeeFirstName = ""
        m__EmployeeLastNameIsNull = False
        m_EmployeeLastName = ""
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__OrderedDateIsNull = False
        m_OrderedDate = DateTime.MinValue
        m__OrderCheckoutDateIsNull = False
        m_OrderCheckoutDate = DateTime.MinValue
        m__OrderDiscountIsNull = False
        m_OrderDiscount = 0
        m__OrderPackagedIsNull = False
        m_OrderPackaged = False
        m__OrderHalfPackagedIsNull = False
        m_OrderHalfPackaged = False
        m__CompanyTruckRunNoIsNull = False
        m_CompanyTruckRunNo = 0
        m__OrderInactiveIsNull = False
        m_OrderInactive = False
        m__OrderReadyIsNull = False
        m_OrderReady = False
        m__EmployeeIDIsNull = False
        m_EmployeeID = 0
        m__CompanyIDIsNull = False
        m_CompanyID = 0
        m_OrderTotalCostWithDiscount = 0
        m__OrderTotalCostIsNull = False
        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0
        m_ItemTotalPrice = 0

        ' added to support transaction propagation
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            ' A transaction set through Transaction takes precedence while it is open; otherwise
            ' one stored in the thread's named data slot is used, if any.
            Transaction = System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"))
        End If

    End Sub

End Class
