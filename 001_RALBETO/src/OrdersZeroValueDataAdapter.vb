' Fills the Orders table of an OrdersZeroValueDataSet with orders whose checkout date lies within
' a given range and whose computed total cost is zero. The result can be filtered, sorted and
' paged. Fill and FillPage reset per-call state with Initialize, store the two bounds and rebuild
' orderString from Order before handing off to executePrivate. executePrivate reads joined order,
' employee and company rows, and for each one calls GetOrderTotalCost to sum its detail lines
' before deciding whether to add a row. Filter and Order only take effect on the next fill,
' because the SQL text is assembled at fill time. Each fill ends in Cleanup, which replaces
' dsDefault with a fresh DataStore.
Imports Deklarit
Imports Deklarit.Config
Imports Deklarit.Data
Imports System.Collections
''' <summary>
''' Only the fill paths do real work. Update throws InvalidOperationException, and the mapping and
''' schema members return fixed values.
''' </summary>
Public Class OrdersZeroValueDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, IOrdersZeroValueDataAdapter

    ''' <summary>
    ''' Target set for the current fill, replaced on every Fill or FillPage call; AddRowOrders
    ''' writes into its Orders table.
    ''' </summary>
    Private OrdersZeroValueSet As OrdersZeroValueDataSet
    ''' <summary>
    ''' When set, executePrivate runs its select on this transaction's connection. Initialize may
    ''' fill it from the thread's named data slot.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Raw text given to Filter, returned unchanged by its getter; filterString holds the processed
    ''' form used in SQL.
    ''' </summary>
    Private filterCondition As String


    ''' <summary>
    ''' Placed directly before the date-range condition in every WHERE clause. If Filter was never
    ''' set it is Nothing, which the &amp; operator joins as empty text.
    ''' </summary>
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' ORDER BY clause rebuilt from Order at each fill and appended to each query level, so it must
    ''' name only columns of the T1, T2 and T3 aliases.
    ''' </summary>
    Private orderString As String
    Private orderArray As ArrayList
    ''' <summary>
    ''' Created lazily by GetFillParameters. The date-less Fill and FillPage overloads read the
    ''' bounds from the Value of its two entries by position.
    ''' </summary>
    Private fillDataParameters As SqlClient.SqlParameter()
    ''' <summary>
    ''' Row under construction, shared between executePrivate, which sets its columns, and
    ''' AddRowOrders, which adds it to the table.
    ''' </summary>
    Private rowOrders As OrdersZeroValueDataSet.OrdersRow

    Private m_RecordCount As Integer
    Private m_OrderID As Integer
    Private m_CompanyID As Integer
    Private m_EmployeeID As Integer

    ''' <summary>
    ''' Written by GetOrderTotalCost and read by executePrivate immediately afterwards, so the two
    ''' totals always belong to the order just processed.
    ''' </summary>
    Private m_OrderTotalCost As Decimal
    Private m_OrderTotalWeight As Decimal
    Private m_ItemTotalPrice As Decimal

    Private scmdbuf As String

    ''' <summary>
    ''' Range bounds bound to both select parameters. Initialize clears them, so Fill and FillPage
    ''' assign them only after that call.
    ''' </summary>
    Dim AV8dteStar As System.DateTime
    Dim AV9dteEndC As System.DateTime
    Dim m_OrderedDate As DateTime
    Dim m_OrderCheckoutDate As DateTime

    ''' <summary>
    ''' Each flag travels with one column read in executePrivate and decides, when the row is
    ''' written, whether DBNull is stored instead of the value.
    ''' </summary>
    Dim m__OrderIDIsNull As Boolean
    '#Region "##_BEGIN_SECTION - Attribute Declaration & Initialization"
    Dim m__OrderAccountIDIsNull As Boolean
    Dim m__OrderedDateIsNull As Boolean
    Dim m__OrderNoIsNull As Boolean
    Dim m__OrderCheckoutDateIsNull As Boolean
    Dim m__EmployeeFirstNameIsNull As Boolean
    Dim m__EmployeeLastNameIsNull As Boolean
    Dim m__CompanyIDIsNull As Boolean
    Dim m__CompanyNameIsNull As Boolean
    Dim m__CompanyTelIsNull As Boolean
    Dim m__EmployeeIDIsNull As Boolean
    Dim m_OrderAccountID As String
    Dim m_OrderNo As String
    Dim m_EmployeeFirstName As String
    Dim m_EmployeeLastName As String
    Dim m_CompanyName As String
    Dim m_CompanyTel As String

    ''' <summary>
    ''' Replaced by Cleanup after every fill, so each call to Fill or FillPage starts with a new
    ''' DataStore.
    ''' </summary>
    Private dsDefault As DataStore = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    Private resourceManager As System.Resources.ResourceManager

    ' DataStore Attributes Declaration & Initialization
    Private connOrdersSelect1 As ReadOnlyConnection
    ''' <summary>
    ''' Select1 serves the count query, Select2 the main order query, and DetailsSelect1 the
    ''' per-order detail lines; each pair is opened and closed within one method.
    ''' </summary>
    Private cmOrdersSelect1 As ReadOnlyCommand
    Private OrdersSelect1 As IDataReader
    Private connOrdersSelect2 As ReadOnlyConnection
    Private cmOrdersSelect2 As ReadOnlyCommand
    Private OrdersSelect2 As IDataReader
    Private connOrdersDetailsSelect1 As ReadOnlyConnection
    Private cmOrdersDetailsSelect1 As ReadOnlyCommand
    Private OrdersDetailsSelect1 As IDataReader
    '#End Region

    '#Region "##_BEGIN_SECTION - Default Constructor"
    Public Sub New()
        ' Must run before GetOrderString, which reads ListOrder.Count and would fail on a Nothing
        ' list.
        Init_order_Orders()

        '' Set orderString according to _Order
        orderString = GetOrderString(Order)
    End Sub
    '#End Region

    '#Region "##_BEGIN_SECTION - Properties - Transaction and Order"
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
    ''' Builds the ORDER BY text, or returns an empty string for an empty list. For example, OrderNo
    ''' ascending followed by CompanyName descending gives " ORDER BY  T1.[OrderNo],
    ''' T3.[CompanyName] DESC", because vJoin switches from " ORDER BY " to ", " after the first
    ''' entry. Every element must be an OrderAttribute, or the loop's cast fails.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        ' Set orderString according to ListOrder
        Dim vOrderString As String
        Dim vJoin As String

        vOrderString = ""
        vJoin = ""
        If (ListOrder.Count > 0) Then
            vJoin = " ORDER BY "
        End If
        Dim vOrder As OrderAttribute
        For Each vOrder In ListOrder
            If vOrder.OrderAttributeAscending Then
                vOrderString = vOrderString & vJoin & " " & vOrder.OrderAttributeString
            Else
                vOrderString = vOrderString & vJoin & " " & vOrder.OrderAttributeString & " DESC"
            End If
            vJoin = ", "
        Next
        Return vOrderString
    End Function
    '#End Region

    '#Region "##_BEGIN_SECTION - Methods usually provided in the DataAdapter class, interface IOrdersZeroValueDataAdapter"

    ' IDataAdapter related methods (not implemented)

    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            ' Returns a fixed value; the setter discards whatever it is given.
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
            ' Perform any processing necessary for setting the IDataAdapter.MissingMappingAction property
        End Set
    End Property

    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
            ' Perform any processing necessary for setting the IDataAdapter.MissingSchemaAction property
        End Set
    End Property

    ''' <summary>
    ''' A new empty collection is returned on each access, so mappings added to it are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Return New System.Data.Common.DataTableMappingCollection
        End Get
    End Property

    ''' <summary>
    ''' Returns the set's existing tables as an array without changing them; schemaType is not used.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As System.Data.SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim vTables(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(vTables, 0)
        Return vTables
    End Function

    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
        ' Perform the processing necessary if this method is needed
        Throw New InvalidOperationException
    End Function

    ''' <summary>
    ''' The two DateTime parameters are created once and the same array is returned afterwards.
    ''' Callers set their Value before using the Fill overloads that take no dates.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        ' Perform whatever processing is necessary to get the parameters readied
        If (fillDataParameters Is Nothing) Then

            Dim paramDteStartCheckoutDate As New System.Data.SqlClient.SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
            Dim paramDteEndCheckoutDate As New System.Data.SqlClient.SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
            fillDataParameters = New SqlClient.SqlParameter() {paramDteStartCheckoutDate, paramDteEndCheckoutDate}
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Initialize must come before the bound assignments, since it resets AV8dteStar and
    ''' AV9dteEndC. Returns 0 whatever the number of rows added.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As OrdersZeroValueDataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer Implements IOrdersZeroValueDataAdapter.Fill

        Me.OrdersZeroValueSet = dataSet
        Me.Initialize()
        ' Both bounds pass through ResetMilliseconds, just as GetInternalRecordCount does, so the
        ' count and the fill compare against the same values.
        Me.AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        Me.AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)

        'Set orderString according to _Order
        orderString = GetOrderString(Order)

        Try
            ' A maxRows of -1 selects the unpaged query, and the add loop never stops on count,
            ' because vLoopCount, starting at 0 and only rising, never equals -1.
            executePrivate(0, -1)
        Finally
            Cleanup()
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' startRow and maxRows are applied in SQL to all orders in range, before the zero-cost test.
    ''' With maxRows 10, at most 10 orders are read, so fewer than 10 rows may be added.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As OrdersZeroValueDataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersZeroValueDataAdapter.FillPage
        Me.OrdersZeroValueSet = dataSet
        Me.Initialize()
        Me.AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        Me.AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)

        'Set orderString according to _Order
        orderString = GetOrderString(Order)

        Try
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' Counts every order in the date range and Filter, whatever its total. The result can
    ''' therefore exceed the number of rows Fill returns. It also opens its own connection
    ''' rather than using Transaction.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer Implements IOrdersZeroValueDataAdapter.GetRecordCount
        Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)
    End Function

    ''' <summary>
    ''' Runs on its own connection from dsDefault and applies the same joins, filterString and
    ''' bounds as executePrivate, but not the zero-cost test.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer
        Me.connOrdersSelect1 = Me.dsDefault.GetReadOnlyConnection()
        Me.cmOrdersSelect1 = Me.connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate ", False)
        ' Parameters are added only when the command has none, so the two slots written by
        ' position below exist exactly once.
        If Me.cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
            Me.cmOrdersSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            Me.cmOrdersSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If

        Me.cmOrdersSelect1.SetParameterDateTimeObject(0, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
        Me.cmOrdersSelect1.SetParameterDateTimeObject(1, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))
        Me.cmOrdersSelect1.ErrorMask = CType(1, Deklarit.Data.ErrorMask)
        Me.OrdersSelect1 = Nothing
        Try
            Me.OrdersSelect1 = Me.cmOrdersSelect1.FetchData()
            ' A NULL count is reported as 0.
            If Me.OrdersSelect1.IsDBNull(0) Then
                Me.m_RecordCount = 0
            Else
                Me.m_RecordCount = Me.OrdersSelect1.GetInt32(0)
            End If
        Finally
            ' The reader is closed only if FetchData returned one; the connection is closed even
            ' when the query throws.
            If Not Me.OrdersSelect1 Is Nothing Then Me.OrdersSelect1.Close()
            Me.dsDefault.CloseConnection(Me.connOrdersSelect1)
        End Try

        Return m_RecordCount
    End Function

    ' IDataAdapter related method (the original don't have parameter for the 'tablename' value ...
    Public Overridable Overloads Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IOrdersZeroValueDataAdapter.Fill

        ' A typed set is filled directly through the date-less overload, which needs
        ' fillDataParameters. Any other DataSet receives a freshly filled typed set through Merge,
        ' and the call returns 0.
        Me.OrdersZeroValueSet = TryCast(dataSet, OrdersZeroValueDataSet)
        If (Not Me.OrdersZeroValueSet Is Nothing) Then
            Return Fill(Me.OrdersZeroValueSet)
        Else
            Me.OrdersZeroValueSet = New OrdersZeroValueDataSet
            Fill(Me.OrdersZeroValueSet)
            dataSet.Merge(Me.OrdersZeroValueSet)
            Return 0
        End If

    End Function

    ' IDataAdapter related method (the original don't have parameter for the 'tablename' value ...
    Public Overridable Overloads Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersZeroValueDataAdapter.FillPage
        ' Same routing as Fill(DataSet), passing startRow and maxRows through to the typed
        ' overload.
        Me.OrdersZeroValueSet = TryCast(dataSet, OrdersZeroValueDataSet)
        If (Not Me.OrdersZeroValueSet Is Nothing) Then
            Return FillPage(Me.OrdersZeroValueSet, startRow, maxRows)
        Else
            Me.OrdersZeroValueSet = New OrdersZeroValueDataSet
            FillPage(Me.OrdersZeroValueSet, startRow, maxRows)
            dataSet.Merge(Me.OrdersZeroValueSet)
            Return 0
        End If
    End Function

    ' Some Overloads that call the main FillOrders and UpdateOrders and takes the 
    ' parameters from the DataAdapter (parameters set up with CreateCmd...
    Public Overridable Overloads Function Fill(ByVal dataSet As OrdersZeroValueDataSet) As Integer Implements IOrdersZeroValueDataAdapter.Fill

        If (Not Me.fillDataParameters Is Nothing) Then
            Me.Fill(dataSet, System.DateTime.Parse(Me.fillDataParameters(0).Value.ToString()), System.DateTime.Parse(Me.fillDataParameters(1).Value.ToString))
        Else
            Throw New ArgumentException
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Paged counterpart of the date-less Fill, with the same rules for the parameter values.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As OrdersZeroValueDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersZeroValueDataAdapter.FillPage
        If (Not Me.fillDataParameters Is Nothing) Then
            Me.FillPage(dataSet, System.DateTime.Parse(Me.fillDataParameters(0).Value.ToString()), System.DateTime.Parse(Me.fillDataParameters(1).Value.ToString), startRow, maxRows)
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function
    '#End Region

    '#Region "##_BEGIN_SECTION - Methods usually provided in the DataAdapter class, but not exposed through a Interface"
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' With a transaction, the select runs on the transaction's connection as part of that
        ' transaction; otherwise a new read-only connection is taken.
        If Not Me.daCurrentTransaction Is Nothing Then
            Me.connOrdersSelect2 = Me.dsDefault.GetReadOnlyExternalConnection(Me.daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            Me.connOrdersSelect2 = Me.dsDefault.GetReadOnlyConnection()
        End If

        If (maxRows >= 0) Then

            ' A maxRows of 0 produces TOP 0, which returns no rows.
            If startRow = 0 Then
                'No need to be complicated about select statement here.
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[OrderID], T1.[OrderAccountID], T1.[OrderedDate], T1.[OrderNo], T1.[OrderCheckoutDate], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[CompanyID], T3.[CompanyName], T3.[CompanyTel], T1.[EmployeeID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & ""
            Else
                ' Try to do a reasonably efficient 'paging without help from DB' algorithm
                ' Basically, subtract out the non-wanted rows from the results before the
                ' one wanted.
                scmdbuf = "SELECT T1.[OrderID], T1.[OrderAccountID], T1.[OrderedDate], T1.[OrderNo], T1.[OrderCheckoutDate], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[CompanyID], T3.[CompanyName], T3.[CompanyTel], T1.[EmployeeID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE T1.[OrderID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[OrderID]  FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate AND T1.[OrderID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[OrderID]  FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & ")" & orderString & ")" & orderString & ""
            End If
        Else
            ' Used when maxRows is negative; any startRow is then applied by skipping rows in the
            ' loop below.
            scmdbuf = "SELECT T1.[OrderID], T1.[OrderAccountID], T1.[OrderedDate], T1.[OrderNo], T1.[OrderCheckoutDate], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[CompanyID], T3.[CompanyName], T3.[CompanyTel], T1.[EmployeeID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & " "
        End If
        Me.cmOrdersSelect2 = Me.connOrdersSelect2.GetCommand(scmdbuf, False)
        ' Parameters are added only once, so positions 0 and 1 always refer to the start and end
        ' bounds.
        If Me.cmOrdersSelect2.IDbCommand.Parameters.Count = 0 Then
            Me.cmOrdersSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            Me.cmOrdersSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If

        Me.cmOrdersSelect2.SetParameterDateTimeObject(0, AV8dteStar)
        Me.cmOrdersSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
        Me.cmOrdersSelect2.ErrorMask = CType(1, Deklarit.Data.ErrorMask)
        ' The loops read columns before their first Read call, so they depend on FetchData leaving
        ' the reader on the first row with HasMoreRows set.
        Me.OrdersSelect2 = Me.cmOrdersSelect2.FetchData()

        'Use startRow to skip rows when the query itself returns all rows
        While cmOrdersSelect2.HasMoreRows AndAlso maxRows < 0 AndAlso startRow > 0
            cmOrdersSelect2.HasMoreRows = OrdersSelect2.Read()
            startRow = startRow - 1
        End While

        Dim vLoopCount As Integer = 0
        ' vLoopCount counts added rows only, so paged mode stops once maxRows zero-cost orders
        ' have been added.
        While Me.cmOrdersSelect2.HasMoreRows AndAlso Not vLoopCount = maxRows
            m_OrderID = dsDefault.Db.GetInt32(OrdersSelect2, 0, m__OrderIDIsNull)
            m_OrderAccountID = dsDefault.Db.GetString(OrdersSelect2, 1, m__OrderAccountIDIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersSelect2, 2, m__OrderedDateIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersSelect2, 3, m__OrderNoIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersSelect2, 4, m__OrderCheckoutDateIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 5, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 6, m__EmployeeLastNameIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersSelect2, 7, m__CompanyIDIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 8, m__CompanyNameIsNull)
            m_CompanyTel = dsDefault.Db.GetString(OrdersSelect2, 9, m__CompanyTelIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(OrdersSelect2, 10, m__EmployeeIDIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 5, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 6, m__EmployeeLastNameIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 8, m__CompanyNameIsNull)
            m_CompanyTel = dsDefault.Db.GetString(OrdersSelect2, 9, m__CompanyTelIsNull)

            ' Get Total Order Cost
            Me.GetOrderTotalCost(Me.m_OrderID)

            ' Orders without any detail lines sum to 0 and are therefore included.
            If m_OrderTotalCost = System.Convert.ToDecimal(0) Then
                rowOrders = Me.OrdersZeroValueSet.Orders.NewOrdersRow
                ' A true null flag stores DBNull; otherwise the value just read is stored.
                rowOrders("OrderID") = IIf(Me.m__OrderIDIsNull, System.Convert.DBNull, Me.m_OrderID)
                rowOrders("OrderAccountID") = IIf(Me.m__OrderAccountIDIsNull, System.Convert.DBNull, Me.m_OrderAccountID)
                rowOrders("OrderedDate") = IIf(Me.m__OrderedDateIsNull, System.Convert.DBNull, Me.m_OrderedDate)
                rowOrders("OrderNo") = IIf(Me.m__OrderNoIsNull, System.Convert.DBNull, Me.m_OrderNo)
                rowOrders("OrderCheckoutDate") = IIf(Me.m__OrderCheckoutDateIsNull, System.Convert.DBNull, Me.m_OrderCheckoutDate)
                rowOrders("EmployeeFirstName") = IIf(Me.m__EmployeeFirstNameIsNull, System.Convert.DBNull, Me.m_EmployeeFirstName)
                rowOrders("EmployeeLastName") = IIf(Me.m__EmployeeLastNameIsNull, System.Convert.DBNull, Me.m_EmployeeLastName)
                rowOrders("CompanyID") = IIf(Me.m__CompanyIDIsNull, System.Convert.DBNull, Me.m_CompanyID)
                rowOrders("CompanyName") = IIf(Me.m__CompanyNameIsNull, System.Convert.DBNull, Me.m_CompanyName)
                rowOrders("CompanyTel") = IIf(Me.m__CompanyTelIsNull, System.Convert.DBNull, Me.m_CompanyTel)
                ' The totals are set through typed properties; the cost here is always 0, while
                ' the weight is the sum of the detail weights.
                Me.rowOrders.OrderTotalCost = Me.m_OrderTotalCost
                Me.rowOrders.OrderTotalWeight = Me.m_OrderTotalWeight
                Me.AddRowOrders()
                vLoopCount = vLoopCount + 1
            End If
            Me.cmOrdersSelect2.HasMoreRows = Me.OrdersSelect2.Read()
        End While

        ' On this normal path, the reader and connection are closed before Cleanup replaces
        ' dsDefault. The callers' Finally blocks then run Cleanup once more.
        Me.OrdersSelect2.Close()
        Me.dsDefault.CloseConnection(Me.connOrdersSelect2)

        Cleanup() ' cleanup the DataStore handler

    End Sub

    '#End Region

    '#Region "##_BEGIN_SECTION - Custom Methods (created using the Method Builder)"
    Protected Sub GetOrderTotalCost(ByVal OrderID As Integer)

        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0

        Me.connOrdersDetailsSelect1 = Me.dsDefault.GetReadOnlyConnection()
        Me.cmOrdersDetailsSelect1 = Me.connOrdersDetailsSelect1.GetCommand("SELECT [OrderID], [ProductID], [OrderItemWeight], [OrderItemWeightBased], [ItemUnitPrice], [OrderItemQuantity] FROM [OrdersDetails] WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
        If Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
            Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OrderID", System.Data.SqlDbType.Int))
        End If

        ' The bound OrderID limits the rows, and the loop below also stops at the first row with a
        ' different OrderID.
        Me.cmOrdersDetailsSelect1.SetParameter(0, OrderID)

        Me.cmOrdersDetailsSelect1.ErrorMask = CType(1, Deklarit.Data.ErrorMask)
        Me.OrdersDetailsSelect1 = Me.cmOrdersDetailsSelect1.FetchData()

        ' GetBoolean and GetDecimal are called without null checks, so every detail column read
        ' here has to hold a value.
        While Me.cmOrdersDetailsSelect1.HasMoreRows AndAlso Me.OrdersDetailsSelect1.GetInt32(0) = OrderID
            ' A line that is not weight-based costs quantity times unit price, for example 3 ×
            ' 2.50 = 7.50. A weight-based line costs weight times unit price, for example 1.2 × 10
            ' = 12.00.
            If Not Me.OrdersDetailsSelect1.GetBoolean(3) Then
                Me.m_ItemTotalPrice = Me.OrdersDetailsSelect1.GetDecimal(5) * Me.OrdersDetailsSelect1.GetDecimal(4)
            Else
                Me.m_ItemTotalPrice = Me.OrdersDetailsSelect1.GetDecimal(2) * Me.OrdersDetailsSelect1.GetDecimal(4)
            End If
            m_OrderTotalCost = m_OrderTotalCost + m_ItemTotalPrice

            ' Weight is added for every line, whether or not that line is priced by weight.
            m_OrderTotalWeight = m_OrderTotalWeight + Me.OrdersDetailsSelect1.GetDecimal(2)

            Me.cmOrdersDetailsSelect1.HasMoreRows = Me.OrdersDetailsSelect1.Read()
        End While

        ' Close data reader
        Me.OrdersDetailsSelect1.Close()
        Me.dsDefault.CloseConnection(Me.connOrdersDetailsSelect1)
    End Sub

    '#End Region

    '#Region "##_BEGIN_SECTION - Cleanup code (called after every fill and update)"
    Protected Sub Cleanup()
        ' Close the DataStore handler and create a new one for the next call
        Me.dsDefault.Dispose()
        Me.dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub

    '#End Region

    '#Region "##_BEGIN_SECTION - PropertyBag add Methods for each DataSet Tables"
    Private Sub AddRowOrders()
        Me.OrdersZeroValueSet.Orders.AddOrdersRow(rowOrders)
        rowOrders.AcceptChanges()
    End Sub

    '#End Region

    '#Region "##_BEGIN_SECTION - Filter and Order related methods."
    Public Property Filter() As String Implements IOrdersZeroValueDataAdapter.Filter
        Get
            ' Return the Filter condition set by the user
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            ' Save the condition
            filterCondition = Value

            '  set the filterString according to the Filter set
            filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    ''' <summary>
    ''' Order always starts as an empty list, so GetOrderString returns an empty string until
    ''' entries are added.
    ''' </summary>
    Private Sub Init_order_Orders()
        ' Initialize the Order array.
        Order = New ArrayList
    End Sub

    ' Static array of Attribute names
    Private Shared attributeNames As String() = New String() {"T1.[OrderID]", "T1.[OrderAccountID]", "T1.[OrderedDate]", "T1.[OrderNo]", "T1.[OrderCheckoutDate]", "T2.[EmployeeFirstName]", "T2.[EmployeeLastName]", "T1.[CompanyID]", "T3.[CompanyName]", "T3.[CompanyTel]"}

    ' This enum allow the user of the DataAdapter do use name for the attributes
    ' instead of numbers
    Public Enum Attribute
        ''' <summary>
        ''' The values index the shared attributeNames array, so the two must stay in the same
        ''' order.
        ''' </summary>
        OrderID = 0
        OrderAccountID = 1
        OrderedDate = 2
        OrderNo = 3
        OrderCheckoutDate = 4
        EmployeeFirstName = 5
        EmployeeLastName = 6
        CompanyID = 7
        CompanyName = 8
        CompanyTel = 9
    End Enum

    ''' <summary>
    ''' A value outside 0 to 9 raises IndexOutOfRangeException from the array lookup.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        ' Returns the attribute name given the Attribute number
        Return attributeNames(attribute)
    End Function

    ' Inner class used by the ArrayList that keeps the sort order.
    Public Class OrderAttribute
        ' Attribute called Enum Attribute number (See Enum Attribute above)
        Public OrderAttributeName As Attribute
        ' boolean ascending
        Public OrderAttributeAscending As Boolean
        ' String representing the attribute.
        Public OrderAttributeString As String

        ''' <summary>
        ''' The SQL column text is resolved once, at construction, from attributeNames.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub

        ''' <summary>
        ''' Sorts ascending when no direction is given.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Resets every per-call field so that no value from an earlier fill leaks into the next one,
    ''' then picks up a thread-slot transaction if none is usable.
    ''' </summary>
    Private Sub Initialize()
        Me.resourceManager = Deklarit.Utils.ResourceManager.Instance
        AV8dteStar = Nothing
        AV9dteEndC = Nothing
        m_RecordCount = Nothing
        scmdbuf = ""
        m__OrderIDIsNull = False
        m_OrderID = Nothing
        m__OrderAccountIDIsNull = False
        m_OrderAccountID = ""
        m__OrderedDateIsNull = False
        m_OrderedDate = Nothing
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__OrderCheckoutDateIsNull = False
        m_OrderCheckoutDate = Nothing
        m__EmployeeFirstNameIsNull = False
        m_EmployeeFirstName = ""
        m__EmployeeLastNameIsNull = False
        m_EmployeeLastName = ""
        m__CompanyIDIsNull = False
        m_CompanyID = Nothing
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__CompanyTelIsNull = False
        m_CompanyTel = ""
        m__EmployeeIDIsNull = False
        m_EmployeeID = Nothing
        m_OrderTotalCost = Nothing
        m_OrderTotalWeight = Nothing
        m_ItemTotalPrice = Nothing


        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            ' A transaction stored in the thread's named data slot is used only when no open one
            ' is set. Once it is assigned, it stays in place for later fills on this instance
            ' until it has completed.
            Me.Transaction = System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"))
        End If
    End Sub
End Class
'#End Region
