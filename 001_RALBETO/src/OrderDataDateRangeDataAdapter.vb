' Runs a read-only, date-ranged query over Orders joined to Employee (inner) and Company (left)
' and loads each row into the typed Orders table of an OrderDataDateRangeDataSet, with optional
' paging, a caller-built ORDER BY and an extra filter prefix. For each fetched order a second
' query over OrdersDetails computes its total cost and total weight before the row is added.
' Callers set Order, Filter and Transaction before calling Fill, FillPage or GetRecordCount. Those
' settings are then turned into orderString and filterString, which are spliced into the SQL text.
' The date bounds and per-row values live in instance fields that Initialize resets on each fill,
' so one instance must not run two fills at once.
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Read-only adapter: Update throws. Because it derives from MarshalByRefObject, callers in another
''' application domain reach the instance by reference.
''' </summary>
Public Class OrderDataDateRangeDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter
    Implements IOrderDataDateRangeDataAdapter

#Region " Constructors and initialization "
    ''' <summary>
    ''' Sets up the data store, an empty sort list and the matching empty orderString, so a fill
    ''' works without any further setup.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Cleanup disposes and rebuilds this same store after every fetch, so dsDefault must only
        ' be used through this field.
        dsDefault = New Deklarit.Data.DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        Init_order_Orders()
        orderString = GetOrderString(Order)

    End Sub

#End Region

#Region " Transaction handling "
    ''' <summary>
    ''' When set, executePrivate runs the main select on this transaction's connection. When unset,
    ''' Initialize may pick one up from the thread's named data slot.
    ''' </summary>
    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property
#End Region

#Region " Sort order specification "
    ''' <summary>
    ''' A list of OrderAttribute items. It is read again by GetOrderString at each Fill or FillPage,
    ''' so changes made to the list after construction still take effect.
    ''' </summary>
    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the ORDER BY suffix: an empty list gives "" and the query stays unsorted. For
    ''' [OrderNo ascending, OrderedDate descending] it yields " ORDER BY  T1.[OrderNo],
    ''' T1.[OrderedDate] DESC". ListOrder must not be Nothing, because Count is read first.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim orderWork As String = ""
        Dim delimiter As String = ""
        If ListOrder.Count > 0 Then
            delimiter = " ORDER BY "
        End If
        For Each attr As OrderAttribute In ListOrder
            If attr.OrderAttributeAscending Then
                orderWork += delimiter & " " & attr.OrderAttributeString
            Else
                orderWork += delimiter & " " & attr.OrderAttributeString & " DESC"
            End If
            ' Only the first item gets " ORDER BY "; every later item is joined with a comma.
            delimiter = ", "
        Next
        Return orderWork
    End Function
#End Region

#Region "IDataAdapter implementation"
    ''' <summary>
    ''' Always reports Passthrough, and the setter discards its value, so the mapping action cannot
    ''' be changed.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set
    End Property

    ''' <summary>
    ''' Always reports Ignore, and assignments are silently dropped.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set
    End Property

    ''' <summary>
    ''' Each call returns a new empty collection, so any mappings added through this property are
    ''' not kept and never affect filling.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim myMap As System.Data.Common.DataTableMappingCollection = New System.Data.Common.DataTableMappingCollection()
            Return myMap
        End Get
    End Property

    ''' <summary>
    ''' Returns the tables the DataSet already has and does not change its schema; schemaType is not
    ''' used.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim dataTables(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(dataTables, 0)
        Return dataTables
    End Function

    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
        Throw (New InvalidOperationException())
    End Function

    ''' <summary>
    ''' Creates the two DateTime parameters on first call and returns the same array afterwards.
    ''' Callers set their Value before the parameterless Fill or FillPage overloads, which read the
    ''' values back from here.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim dteStartCheckoutDate As SqlParameter = New SqlParameter("dteStartCheckoutDate", System.Data.SqlDbType.DateTime)
            Dim dteEndCheckoutDate As SqlParameter = New SqlParameter("dteEndCheckoutDate", System.Data.SqlDbType.DateTime)
            fillDataParameters = New SqlParameter() {dteStartCheckoutDate, dteEndCheckoutDate}
        End If
        Return fillDataParameters
    End Function


    ''' <summary>
    ''' Main typed entry point; it always returns 0, not a row count.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As OrderDataDateRangeDataSet, ByVal dteStartCheckoutDate As System.DateTime, ByVal dteEndCheckoutDate As System.DateTime) As Integer Implements IOrderDataDateRangeDataAdapter.Fill
        Me.OrderDataDateRangeSet = dataSet
        ' Initialize must come before the bounds are stored, because it resets both date fields to
        ' DateTime.MinValue.
        Me.Initialize()
        ' Both bounds pass through ResetMilliseconds, as GetInternalRecordCount also does, so the
        ' fetch and the count compare against the same values. The range is inclusive at both
        ' ends.
        AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        ' Rebuilt here so sort changes made after construction reach the SQL text.
        orderString = GetOrderString(Order)
        Try
            executePrivate(0, -1)
        Finally
            ' Runs even when the fetch throws, so the next call still starts with a newly built
            ' data store.
            Cleanup()
        End Try
        Return 0
    End Function


    ''' <summary>
    ''' Same steps as Fill, but passes startRow and maxRows so executePrivate builds a paged query;
    ''' it also returns 0.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As OrderDataDateRangeDataSet, ByVal dteStartCheckoutDate As System.DateTime, ByVal dteEndCheckoutDate As System.DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderDataDateRangeDataAdapter.FillPage
        Me.OrderDataDateRangeSet = dataSet
        Me.Initialize()
        AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        orderString = GetOrderString(Order)
        Try
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function


    ''' <summary>
    ''' Counts the rows Fill would load for the same bounds and filter, ignoring paging.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As System.DateTime, ByVal dteEndCheckoutDate As System.DateTime) As Integer Implements IOrderDataDateRangeDataAdapter.GetRecordCount
        Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)
    End Function

    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As System.DateTime, ByVal dteEndCheckoutDate As System.DateTime) As Integer
        ' Always opens its own read-only connection and does not use the Transaction property.
        connOrdersSelect1 = dsDefault.GetReadOnlyConnection()
        ' The count uses the same joins, Filter and date bounds as the fetch. An order without a
        ' matching Employee row is left out of both, while a missing Company still counts.
        cmOrdersSelect1 = connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate ", False)
        ' Parameters are added only when the command has none, so a command that already carries
        ' the pair is not given a second one.
        If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
        End If
        cmOrdersSelect1.SetParameterDateTimeObject(0, DirectCast(Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate), Object))
        cmOrdersSelect1.SetParameterDateTimeObject(1, DirectCast(Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate), Object))
        cmOrdersSelect1.ErrorMask = 1
        OrdersSelect1 = Nothing
        Try
            OrdersSelect1 = cmOrdersSelect1.FetchData
            ' A NULL count is read as 0 rather than passed to GetInt32.
            If OrdersSelect1.IsDBNull(0) Then
                m_RecordCount = 0
            Else
                m_RecordCount = OrdersSelect1.GetInt32(0)
            End If
        Finally
            ' The reader is checked for Nothing because FetchData may throw before it is assigned;
            ' the connection is closed in every case.
            If Not OrdersSelect1 Is Nothing Then OrdersSelect1.Close()
            dsDefault.CloseConnection(connOrdersSelect1)
        End Try
        Return m_RecordCount

    End Function
    ''' <summary>
    ''' For a plain DataSet, a fresh typed set is filled and then merged into the caller's set. A
    ''' typed set is filled directly.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IOrderDataDateRangeDataAdapter.Fill
        Me.OrderDataDateRangeSet = TryCast(dataSet, OrderDataDateRangeDataSet)
        If Me.OrderDataDateRangeSet Is Nothing Then
            Me.OrderDataDateRangeSet = New OrderDataDateRangeDataSet()
            Me.Fill(Me.OrderDataDateRangeSet)
            ' Merge copies the typed Orders rows into the caller's DataSet. Tables it lacks are
            ' added according to Merge's default schema handling.
            dataSet.Merge(Me.OrderDataDateRangeSet)
            Return 0
        Else
            Return Fill(Me.OrderDataDateRangeSet)
        End If
    End Function
    Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderDataDateRangeDataAdapter.FillPage
        Me.OrderDataDateRangeSet = TryCast(dataSet, OrderDataDateRangeDataSet)
        If Me.OrderDataDateRangeSet Is Nothing Then
            Me.OrderDataDateRangeSet = New OrderDataDateRangeDataSet()
            Me.FillPage(Me.OrderDataDateRangeSet, startRow, maxRows)
            dataSet.Merge(Me.OrderDataDateRangeSet)
            Return 0
        Else
            Return FillPage(Me.OrderDataDateRangeSet, startRow, maxRows)
        End If
    End Function
    ''' <summary>
    ''' Takes the bounds from the parameters created by GetFillParameters. If that method was never
    ''' called, the array is Nothing and ArgumentException is thrown.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As OrderDataDateRangeDataSet) As Integer Implements IOrderDataDateRangeDataAdapter.Fill
        If Not fillDataParameters Is Nothing Then
            ' Each Value is turned into text and parsed back with DateTime.Parse, so a value whose
            ' ToString form DateTime.Parse cannot read makes this call throw.
            Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()))
        Else
            Throw (New ArgumentException())
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Paged version of the overload above, with the same requirement that GetFillParameters was
    ''' called first.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As OrderDataDateRangeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderDataDateRangeDataAdapter.FillPage
        If Not fillDataParameters Is Nothing Then
            FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()), startRow, maxRows)
        Else
            Throw (New ArgumentException())
        End If
        Return 0
    End Function

#End Region

#Region " Class member declarations "
    ''' <summary>
    ''' The typed set that executePrivate adds rows to; every fill entry point assigns it first.
    ''' </summary>
    Private OrderDataDateRangeSet As OrderDataDateRangeDataSet
    Private daCurrentTransaction As IDbTransaction
    Private filterCondition As String
    ''' <summary>
    ''' Derived from Filter and pasted directly before the date condition in each query. If Filter
    ''' was never set it is Nothing, which VB concatenates as an empty string.
    ''' </summary>
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' Cached ORDER BY suffix from GetOrderString, appended to the outer query and to both paging
    ''' subqueries.
    ''' </summary>
    Private orderString As String
    Private orderArray As ArrayList
    Private fillDataParameters As SqlParameter()
    ''' <summary>
    ''' Date bounds of the current fill, set after Initialize and bound to the two SQL parameters in
    ''' executePrivate.
    ''' </summary>
    Dim AV8dteStar As System.DateTime
    Dim AV9dteEndC As System.DateTime
    Dim m_RecordCount As Integer
    Dim m_OrderID As Integer
    Dim m_CompanyTruckRunNo As Integer
    Dim m_EmployeeID As Integer
    Dim m_CompanyID As Integer
    Dim m_OrderDiscount As Decimal
    Dim m_OrderTotalCostWithDiscount As Decimal
    Dim m_OrderTotalCost As Decimal
    Dim m_OrderTotalWeight As Decimal
    Dim m_ItemTotalPrice As Decimal
    Dim scmdbuf As String
    Dim m_OrderedDate As System.DateTime
    Dim m_OrderCheckoutDate As System.DateTime
    ''' <summary>
    ''' Each m__...IsNull flag is filled by the matching Db.Get call and decides whether the typed
    ''' row receives DBNull or the value.
    ''' </summary>
    Dim m__OrderIDIsNull As Boolean
    Dim m_OrderAccountID As String
    Dim m__OrderAccountIDIsNull As Boolean
    Dim m_EmployeeFirstName As String
    Dim m__EmployeeFirstNameIsNull As Boolean
    Dim m_EmployeeLastName As String
    Dim m__EmployeeLastNameIsNull As Boolean
    Dim m_CompanyCode As String
    Dim m__CompanyCodeIsNull As Boolean
    Dim m_CompanyName As String
    Dim m__CompanyNameIsNull As Boolean
    Dim m__CompanyTruckRunNoIsNull As Boolean
    Dim m_OrderNo As String
    Dim m__OrderNoIsNull As Boolean
    Dim m__OrderedDateIsNull As Boolean
    Dim m__OrderCheckoutDateIsNull As Boolean
    Dim m_OrderNote As String
    Dim m__OrderNoteIsNull As Boolean
    Dim m__OrderDiscountIsNull As Boolean
    Dim m__OrderPackagedIsNull As Boolean
    Dim m_OrderPackaged As Boolean
    Dim m__OrderHalfPackagedIsNull As Boolean
    Dim m_OrderHalfPackaged As Boolean
    Dim m__OrderInactiveIsNull As Boolean
    Dim m_OrderInactive As Boolean
    Dim m__OrderReadyIsNull As Boolean
    Dim m_OrderReady As Boolean
    Dim m__OrderExportedIsNull As Boolean
    Dim m_OrderExported As Boolean
    Dim m__EmployeeIDIsNull As Boolean
    Dim m__CompanyIDIsNull As Boolean
    Dim m__OrderTotalCostIsNull As Boolean

    Dim rowOrders As OrderDataDateRangeDataSet.OrdersRow
    Private dsDefault As Deklarit.Data.DataStore
    Private resManager As System.Resources.ResourceManager
    Dim connOrdersSelect1 As Deklarit.Data.ReadOnlyConnection
    Dim cmOrdersSelect1 As Deklarit.Data.ReadOnlyCommand
    Dim OrdersSelect1 As IDataReader
    Dim connOrdersSelect2 As Deklarit.Data.ReadOnlyConnection
    Dim cmOrdersSelect2 As Deklarit.Data.ReadOnlyCommand
    Dim OrdersSelect2 As IDataReader
    Dim connOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyConnection
    Dim cmOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyCommand
    Dim OrdersDetailsSelect1 As IDataReader

#End Region

#Region " Internal private methods "
    ''' <summary>
    ''' Picks one of three SQL shapes from startRow and maxRows, binds the date bounds, then for
    ''' each row reads the columns, computes the detail totals and adds the typed row.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' With a transaction, the select runs on that transaction's connection so it sees rows
        ' written inside it.
        If Not daCurrentTransaction Is Nothing Then
            connOrdersSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersSelect2 = dsDefault.GetReadOnlyConnection()
        End If
        ' A negative maxRows, as Fill passes with -1, means no limit. In that case the query has
        ' no TOP, and the loop check rowCount <> maxRows is never met.
        If maxRows >= 0 Then
            If startRow = 0 Then
                ' First page: a plain TOP maxRows over the sorted, filtered range.
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[OrderID], T1.[OrderAccountID], T2.[EmployeeFirstName], T2.[EmployeeLastName], T3.[CompanyCode], T3.[CompanyName], T3.[CompanyTruckRunNo], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T1.[OrderNote], T1.[OrderDiscount], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderInactive], T1.[OrderReady], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & ""
            Else
                ' For startRow 20 and maxRows 10: the innermost query takes the first 20 OrderIDs
                ' in sort order, the middle one takes the next 10 OrderIDs not among them, and the
                ' outer one reselects those orders sorted. Page boundaries rest on OrderID and on
                ' orderString.
                scmdbuf = "SELECT T1.[OrderID], T1.[OrderAccountID], T2.[EmployeeFirstName], T2.[EmployeeLastName], T3.[CompanyCode], T3.[CompanyName], T3.[CompanyTruckRunNo], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T1.[OrderNote], T1.[OrderDiscount], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderInactive], T1.[OrderReady], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE T1.[OrderID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[OrderID]  FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate AND T1.[OrderID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[OrderID]  FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & ")" & orderString & ")" & orderString & ""
            End If
        Else
            scmdbuf = "SELECT T1.[OrderID], T1.[OrderAccountID], T2.[EmployeeFirstName], T2.[EmployeeLastName], T3.[CompanyCode], T3.[CompanyName], T3.[CompanyTruckRunNo], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T1.[OrderNote], T1.[OrderDiscount], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderInactive], T1.[OrderReady], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & " "
        End If

        cmOrdersSelect2 = connOrdersSelect2.GetCommand(scmdbuf, False)
        If cmOrdersSelect2.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
        End If
        cmOrdersSelect2.SetParameterDateTimeObject(0, DirectCast(AV8dteStar, Object))
        cmOrdersSelect2.SetParameterDateTimeObject(1, DirectCast(AV9dteEndC, Object))
        cmOrdersSelect2.ErrorMask = 1
        ' The loop below relies on the command's HasMoreRows flag, reading it before each row and
        ' updating it from Read after each row.
        OrdersSelect2 = cmOrdersSelect2.FetchData
        Dim rowCount As Integer = 0
        ' Stops at the end of the data or once maxRows rows were added; for maxRows 10 the tenth
        ' row ends the loop.
        While (cmOrdersSelect2.HasMoreRows AndAlso (rowCount <> maxRows))
            ' Column indexes must match the SELECT list order above, which is also the order of
            ' the Attribute enum.
            m_OrderID = dsDefault.Db.GetInt32(OrdersSelect2, 0, m__OrderIDIsNull)
            m_OrderAccountID = dsDefault.Db.GetString(OrdersSelect2, 1, m__OrderAccountIDIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 2, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 3, m__EmployeeLastNameIsNull)
            ' Trailing spaces are stripped from the company code before it is stored.
            m_CompanyCode = dsDefault.Db.GetString(OrdersSelect2, 4, m__CompanyCodeIsNull).TrimEnd(New [Char]() {" "c})
            m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 5, m__CompanyNameIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersSelect2, 6, m__CompanyTruckRunNoIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersSelect2, 7, m__OrderNoIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersSelect2, 8, m__OrderedDateIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersSelect2, 9, m__OrderCheckoutDateIsNull)
            m_OrderNote = dsDefault.Db.GetString(OrdersSelect2, 10, m__OrderNoteIsNull)
            m_OrderDiscount = dsDefault.Db.GetDecimal(OrdersSelect2, 11, m__OrderDiscountIsNull)
            m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersSelect2, 12, m__OrderPackagedIsNull)
            m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersSelect2, 13, m__OrderHalfPackagedIsNull)
            m_OrderInactive = dsDefault.Db.GetBoolean(OrdersSelect2, 14, m__OrderInactiveIsNull)
            m_OrderReady = dsDefault.Db.GetBoolean(OrdersSelect2, 15, m__OrderReadyIsNull)
            m_OrderExported = dsDefault.Db.GetBoolean(OrdersSelect2, 16, m__OrderExportedIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(OrdersSelect2, 17, m__EmployeeIDIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersSelect2, 18, m__CompanyIDIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 2, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 3, m__EmployeeLastNameIsNull)
            m_CompanyCode = dsDefault.Db.GetString(OrdersSelect2, 4, m__CompanyCodeIsNull).TrimEnd(New [Char]() {" "c})
            m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 5, m__CompanyNameIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersSelect2, 6, m__CompanyTruckRunNoIsNull)

            ' Runs one OrdersDetails query per fetched order, on a separate connection, while this
            ' reader is still open.
            GetOrderTotalCost(m_OrderID)
            m_OrderTotalCostWithDiscount = 0
            ' Needs both the cost and the discount flags to be clear. For a cost of 22 and a
            ' discount of 2 the value is 20; if the discount is NULL it stays 0 rather than
            ' equalling the cost.
            If Not m__OrderTotalCostIsNull AndAlso Not m__OrderDiscountIsNull Then
                m_OrderTotalCostWithDiscount = m_OrderTotalCost - m_OrderDiscount
            End If
            rowOrders = Me.OrderDataDateRangeSet.Orders.NewOrdersRow()

            ' Method for inserting NULL value in Column(s) in table
            rowOrders("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
            rowOrders("OrderAccountID") = IIf(m__OrderAccountIDIsNull, Convert.DBNull, m_OrderAccountID)
            rowOrders("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, Convert.DBNull, m_EmployeeFirstName)
            rowOrders("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, Convert.DBNull, m_EmployeeLastName)
            rowOrders("CompanyCode") = IIf(m__CompanyCodeIsNull, Convert.DBNull, m_CompanyCode)
            rowOrders("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
            rowOrders("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, Convert.DBNull, m_CompanyTruckRunNo)
            rowOrders("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
            rowOrders("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
            rowOrders("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)
            rowOrders("OrderNote") = IIf(m__OrderNoteIsNull, Convert.DBNull, m_OrderNote)
            rowOrders("OrderDiscount") = IIf(m__OrderDiscountIsNull, Convert.DBNull, m_OrderDiscount)
            ' The computed totals are stored directly and are never DBNull; an order with no
            ' detail rows gets 0 for weight and both costs.
            rowOrders.OrderTotalWeight = m_OrderTotalWeight
            rowOrders.OrderTotalCost = m_OrderTotalCost
            rowOrders.OrderTotalCostWithDiscount = m_OrderTotalCostWithDiscount
            rowOrders("OrderPackaged") = IIf(m__OrderPackagedIsNull, Convert.DBNull, m_OrderPackaged)
            rowOrders("OrderHalfPackaged") = IIf(m__OrderHalfPackagedIsNull, Convert.DBNull, m_OrderHalfPackaged)
            rowOrders("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, Convert.DBNull, m_CompanyTruckRunNo)
            rowOrders("OrderInactive") = IIf(m__OrderInactiveIsNull, Convert.DBNull, m_OrderInactive)
            rowOrders("OrderReady") = IIf(m__OrderReadyIsNull, Convert.DBNull, m_OrderReady)
            rowOrders("OrderExported") = IIf(m__OrderExportedIsNull, Convert.DBNull, m_OrderExported)
            AddRowOrders()
            rowCount = rowCount + 1
            ' Advancing here, after the row is stored, keeps the HasMoreRows flag in step with the
            ' reader for the next loop test.
            cmOrdersSelect2.HasMoreRows = OrdersSelect2.Read
        End While
        OrdersSelect2.Close()
        dsDefault.CloseConnection(connOrdersSelect2)
        ' The data store is rebuilt here as well as in the callers' Finally blocks, so every
        ' successful fetch ends with a fresh store.
        Cleanup()
    End Sub

    ''' <summary>
    ''' Results come back through m_OrderTotalCost and m_OrderTotalWeight, which are reset to 0
    ''' first so values from the previous order are not carried over.
    ''' </summary>
    Protected Sub GetOrderTotalCost(ByVal OrderID As Int32)
        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0
        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT [OrderID], [ProductID], [OrderItemWeight], [OrderItemWeightBased], [ItemUnitPrice], [OrderItemQuantity] FROM [OrdersDetails] WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
        If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))
        End If
        cmOrdersDetailsSelect1.SetParameter(0, DirectCast(OrderID, Object))
        cmOrdersDetailsSelect1.ErrorMask = 1
        OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData
        ' Besides end of data, the loop also stops at the first row whose OrderID differs from the
        ' one requested.
        Do While (cmOrdersDetailsSelect1.HasMoreRows AndAlso (OrdersDetailsSelect1.GetInt32(0) = OrderID))
            ' Weight-based items are priced as weight times unit price, others as quantity times
            ' unit price. For example, weight 2.5 at price 4 gives 10, and quantity 3 at price 4
            ' gives 12, for a total of 22.
            If OrdersDetailsSelect1.GetBoolean(3) Then
                m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(2) * OrdersDetailsSelect1.GetDecimal(4)
            Else
                m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(5) * OrdersDetailsSelect1.GetDecimal(4)
            End If
            m_OrderTotalCost = m_OrderTotalCost + m_ItemTotalPrice
            ' The weight column is added for every item, whether or not the item is priced by
            ' weight.
            m_OrderTotalWeight = m_OrderTotalWeight + OrdersDetailsSelect1.GetDecimal(2)
            cmOrdersDetailsSelect1.HasMoreRows = OrdersDetailsSelect1.Read
        Loop
        OrdersDetailsSelect1.Close()
        dsDefault.CloseConnection(connOrdersDetailsSelect1)
    End Sub

    ''' <summary>
    ''' Disposes the current store and replaces it, so later calls on this instance never use a
    ''' disposed store.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New Deklarit.Data.DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    Private Sub AddRowOrders()
        Me.OrderDataDateRangeSet.Orders.AddOrdersRow(Me.rowOrders)
        ' Marks the row Unchanged, so the filled set does not report loaded rows as pending
        ' inserts.
        rowOrders.AcceptChanges()
    End Sub

#End Region

#Region " Public properties "

    ''' <summary>
    ''' The raw condition is kept for the getter. The SQL fragment made from it is rebuilt on every
    ''' assignment and used by the fetch and by the count.
    ''' </summary>
    Public Property Filter() As String Implements IOrderDataDateRangeDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            Me.filterCondition = Value
            filterString = QueryHelper.AddFilterString(Me.filterCondition)
        End Set
    End Property

#End Region

#Region " Init "
    Private Sub Init_order_Orders()
        Order = New ArrayList()
    End Sub

#End Region

#Region " Attribute definitions "
    ''' <summary>
    ''' Each value indexes attributeNames, so this enum and that array must list the columns in the
    ''' same order.
    ''' </summary>
    Public Enum Attribute
        OrderID = 0
        OrderAccountID = 1
        EmployeeFirstName = 2
        EmployeeLastName = 3
        CompanyCode = 4
        CompanyName = 5
        CompanyTruckRunNo = 6
        OrderNo = 7
        OrderedDate = 8
        OrderCheckoutDate = 9
        OrderNote = 10
        OrderDiscount = 11
        OrderPackaged = 12
        OrderHalfPackaged = 13
        OrderInactive = 14
        OrderReady = 15
        OrderExported = 16
    End Enum

    ''' <summary>
    ''' Table aliases T1, T2 and T3 match those used in every query above, so an ORDER BY made from
    ''' these names is valid in each query shape.
    ''' </summary>
    Private Shared attributeNames() As String = {"T1.[OrderID]", _
        "T1.[OrderAccountID]", "T2.[EmployeeFirstName]", _
        "T2.[EmployeeLastName]", "T3.[CompanyCode]", _
        "T3.[CompanyName]", "T3.[CompanyTruckRunNo]", _
        "T1.[OrderNo]", "T1.[OrderedDate]", _
        "T1.[OrderCheckoutDate]", "T1.[OrderNote]", _
        "T1.[OrderDiscount]", "T1.[OrderPackaged]", _
        "T1.[OrderHalfPackaged]", "T1.[OrderInactive]", _
        "T1.[OrderReady]", "T1.[OrderExported]"}

    ''' <summary>
    ''' One sort key; OrderAttributeString is fixed in the constructor from attributeNames, so
    ''' changing OrderAttributeName later does not change the SQL.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As [String]

        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
        End Sub

        ''' <summary>
        ''' Single-argument form sorts ascending.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            OrderAttributeAscending = True
            OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
        End Sub
    End Class
    ''' <summary>
    ''' Maps an Attribute to its aliased column name; a value outside 0 to 16 makes the array lookup
    ''' throw.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(CInt(attribute))
    End Function
    ''' <summary>
    ''' Resets all per-row fields to empty values before a fill, so a NULL flag or value from an
    ''' earlier fill cannot leak into the next one.
    ''' </summary>
    Private Sub Initialize()
        resManager = Deklarit.Utils.ResourceManager.Instance
        AV8dteStar = System.DateTime.MinValue
        AV9dteEndC = System.DateTime.MinValue
        m_RecordCount = 0
        scmdbuf = ""
        m__OrderIDIsNull = False
        m_OrderID = 0
        m__OrderAccountIDIsNull = False
        m_OrderAccountID = ""
        m__EmployeeFirstNameIsNull = False
        m_EmployeeFirstName = ""
        m__EmployeeLastNameIsNull = False
        m_EmployeeLastName = ""
        m__CompanyCodeIsNull = False
        m_CompanyCode = ""
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__CompanyTruckRunNoIsNull = False
        m_CompanyTruckRunNo = 0
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__OrderedDateIsNull = False
        m_OrderedDate = System.DateTime.MinValue
        m__OrderCheckoutDateIsNull = False
        m_OrderCheckoutDate = System.DateTime.MinValue
        m__OrderNoteIsNull = False
        m_OrderNote = ""
        m__OrderDiscountIsNull = False
        m_OrderDiscount = 0
        m__OrderPackagedIsNull = False
        m_OrderPackaged = False
        m__OrderHalfPackagedIsNull = False
        m_OrderHalfPackaged = False
        m__OrderInactiveIsNull = False
        m_OrderInactive = False
        m__OrderReadyIsNull = False
        m_OrderReady = False
        m__OrderExportedIsNull = False
        m_OrderExported = False
        m__EmployeeIDIsNull = False
        m_EmployeeID = 0
        m__CompanyIDIsNull = False
        m_CompanyID = 0
        m_OrderTotalCostWithDiscount = 0
        m__OrderTotalCostIsNull = False
        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0
        m_ItemTotalPrice = 0
        ' When no open transaction has been assigned, one is taken from the thread's
        ' "_Deklarit_Transaction" named data slot, if the slot holds one.
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            Me.Transaction = DirectCast(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub

#End Region


End Class
