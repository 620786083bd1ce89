''' <summary>
''' Reads order line items whose order checkout date falls inside an inclusive date range, joined
''' with product, specie, order and company data, into the OrdersDetails table of an
''' AccountingExportProduct2DataSet, as a read-only IDataAdapter. Every Fill and FillPage overload
''' ends in the date-taking Fill or FillPage. That method resets the per-row buffers with
''' Initialize, strips milliseconds from both bounds, rebuilds the ORDER BY text from Order and
''' calls executePrivate. executePrivate builds the SELECT from the Filter text and the order
''' string, limits rows with TOP when paging, computes each line's total price and adds one row per
''' record. GetRecordCount runs a separate COUNT query over the same joins, and Cleanup replaces the
''' DataStore in dsDefault after each fill.
''' </summary>
Public Class AccountingExportProduct2DataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter, IAccountingExportProduct2DataAdapter

    ''' <summary>
    ''' Target of the current fill, set by every Fill and FillPage before executePrivate runs;
    ''' executePrivate adds its rows to this set's OrdersDetails table.
    ''' </summary>
    Private AccountingExportProduct2Set As AccountingExportProduct2DataSet
    ''' <summary>
    ''' When set and holding a connection, executePrivate reads through this transaction's
    ''' connection instead of opening its own; Initialize may fill it from a thread slot.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' filterCondition keeps the text exactly as given to Filter, while filterString holds the
    ''' QueryHelper result that is spliced into the WHERE clause just before the date condition.
    ''' </summary>
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' ORDER BY text from GetOrderString, appended to the end of the SELECT; it is an empty string
    ''' when Order holds no entries.
    ''' </summary>
    Private orderString As String
    Private orderArray As ArrayList
    ''' <summary>
    ''' Created on the first GetFillParameters call; the Fill and FillPage overloads that take no
    ''' dates read both bounds from the Values of these two parameters.
    ''' </summary>
    Private fillDataParameters() As SqlClient.SqlParameter
    ''' <summary>
    ''' Row being built for the current record in executePrivate, then handed to
    ''' AddRowOrdersdetails.
    ''' </summary>
    Private rowOrdersDetails As AccountingExportProduct2DataSet.OrdersDetailsRow
    ''' <summary>
    ''' The m_ fields are a one-record buffer that executePrivate overwrites for each row read. Each
    ''' m__...IsNull flag is passed to the same Db call as its value and is what decides whether the
    ''' row column gets DBNull.
    ''' </summary>
    Private m_SpecieCode As Int16
    ''' <summary>
    ''' Result of the most recent count query, 0 when COUNT returned NULL.
    ''' </summary>
    Private m_RecordCount As Integer
    Private m_OrderID As Integer
    Private m_CompanyTruckRunNo As Integer
    Private m_CompanyID As Integer
    Private m_ProductID As Integer
    Private m_ItemUnitPrice As Decimal
    Private m_OrderItemWeight As Decimal
    Private m_OrderItemQuantity As Decimal
    ''' <summary>
    ''' Computed per record in executePrivate, not read from the database, and always stored in the
    ''' row without a null check.
    ''' </summary>
    Private m_ItemTotalPrice As Decimal
    ''' <summary>
    ''' SQL text for the current fill, rebuilt by executePrivate each time because TOP, filter and
    ''' order can change between calls.
    ''' </summary>
    Private scmdbuf As String
    ''' <summary>
    ''' AV8dteStar and AV9dteEndC hold the range bounds after ResetMilliseconds; executePrivate
    ''' binds them to its two date parameters.
    ''' </summary>
    Private AV8dteStar As DateTime
    Private AV9dteEndC As DateTime
    Private m_OrderedDate As DateTime
    Private m_OrderCheckoutDate As DateTime
    Private m__OrderIDIsNull As Boolean
    Private m__OrderAccountIDIsNull As Boolean
    Private m__OrderNoIsNull As Boolean
    Private m__OrderedDateIsNull As Boolean
    Private m__OrderCheckoutDateIsNull As Boolean
    Private m__CompanyNameIsNull As Boolean
    Private m__CompanyTruckRunNoIsNull As Boolean
    Private m__SpecieDescriptionIsNull As Boolean
    Private m__ProductPLUCodeIsNull As Boolean
    Private m__ProductDescriptionIsNull As Boolean
    Private m__ItemUnitPriceIsNull As Boolean
    Private m__OrderItemWeightIsNull As Boolean
    Private m__OrderItemQuantityIsNull As Boolean
    Private m__ProductWeightBasedIsNull As Boolean
    Private m_ProductWeightBased As Boolean
    Private m__CompanyIDIsNull As Boolean
    Private m__ProductIDIsNull As Boolean
    Private m__SpecieCodeIsNull As Boolean
    Private m__CompanyCustomText5IsNull As Boolean
    Private m__OrderItemWeightBasedIsNull As Boolean
    Private m_OrderItemWeightBased As Boolean
    Private m_OrderAccountID As String
    Private m_OrderNo As String
    Private m_CompanyName As String
    Private m_SpecieDescription As String
    Private m_ProductPLUCode As String
    Private m_ProductDescription As String
    Private m_CompanyCustomText5 As String
    ''' <summary>
    ''' Data store that hands out the read-only connections and the Db readers; it is disposed and
    ''' recreated by Cleanup.
    ''' </summary>
    Private dsDefault As Deklarit.Data.DataStore
    Private resourceManager As System.Resources.ResourceManager
    ''' <summary>
    ''' The Select1 connection, command and reader are used only by the count query; the Select2 set
    ''' is used by executePrivate.
    ''' </summary>
    Private connOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyConnection
    Private cmOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyCommand
    Private OrdersDetailsSelect1 As System.Data.IDataReader
    Private connOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyConnection
    Private cmOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyCommand
    Private OrdersDetailsSelect2 As System.Data.IDataReader
    Public Sub New()
        MyBase.New()
        ' dsDefault is created here. Cleanup disposes it after each Fill or FillPage and creates a new one.
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
        Init_order_Ordersdetails()
        ' Order is an empty list at this point, so orderString starts as an empty string.
        orderString = GetOrderString(Order)
    End Sub

    Public Property Transaction() As System.Data.IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As System.Data.IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' List of OrderAttribute entries. Each fill reads it again, so a change takes effect on the
    ''' next fill. Set to Nothing, it makes GetOrderString fail on Count.
    ''' </summary>
    Public Property Order() As System.Collections.ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' Example: entries OrderNo ascending and OrderedDate descending give " ORDER BY  T4.[OrderNo],
    ''' T4.[OrderedDate] DESC". An empty list gives "", because the separator stays empty and the
    ''' loop never runs.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim str As String = ""
        Dim Separator As String = ""
        If (ListOrder.Count > 0) Then
            Separator = " ORDER BY "
        End If
        Dim OA As OrderAttribute
        For Each OA In ListOrder
            If (OA.OrderAttributeAscending) Then
                str &= Separator & " " & OA.OrderAttributeString
            Else
                str &= Separator & " " & OA.OrderAttributeString & " DESC"
            End If
            ' After the first entry every later one is joined with a comma instead of the ORDER BY
            ' keyword.
            Separator = ", "
        Next
        Return str
    End Function

    ''' <summary>
    ''' The getter is fixed to Passthrough and the setter discards its value.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' The getter is fixed to Ignore, whatever a caller assigns.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' A new empty collection is returned on every read, so mappings added to it are not kept or
    ''' used.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim dtm As New Data.Common.DataTableMappingCollection
            Return dtm
        End Get
    End Property

    ''' <summary>
    ''' Returns the DataSet's existing tables as they are; schemaType is ignored and no schema is
    ''' loaded. A DataSet with no tables gives an empty array, since the bound is -1.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        Dim t(dataSet.Tables.Count - 1) As DataTable

        dataSet.Tables.CopyTo(t, 0)

        ' Return the new DataTable.
        Return t
    End Function

    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        ' Updates are not permitted in this DataAdapter.
        Throw New InvalidOperationException()
    End Function

    ''' <summary>
    ''' Both parameters are created without values, and later calls return the same array. A caller
    ''' must set their Value before using a Fill or FillPage overload that takes no dates.
    ''' executePrivate builds its own @-named parameters and only reads these Values.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If (fillDataParameters Is Nothing) Then
            Dim dteStartCheckoutDate As New SqlClient.SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
            Dim dteEndCheckoutDate As New SqlClient.SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
            fillDataParameters = New SqlClient.SqlParameter() {dteStartCheckoutDate, dteEndCheckoutDate}
        End If
        Return fillDataParameters
    End Function
    ''' <summary>
    ''' Returns 0 whatever number of rows was added; use GetRecordCount for a count.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As AccountingExportProduct2DataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IAccountingExportProduct2DataAdapter.Fill
        AccountingExportProduct2Set = dataSet

        ' Initialize class-level variables
        Initialize()

        ' Both bounds lose their milliseconds before binding, and both are compared inclusively in
        ' the query, so a checkout exactly at the end bound is included.
        AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)

        'build order string
        orderString = GetOrderString(Order)

        ' The Finally replaces the data store even when executePrivate throws. On normal
        ' completion executePrivate has already called Cleanup, so the store is replaced twice.
        Try
            Me.executePrivate(0, -1)
        Finally
            Me.Cleanup()
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Skips startRow matching rows and adds at most maxRows. For example, startRow 20 and maxRows
    ''' 10 add rows 21 to 30 of the ordered result.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As AccountingExportProduct2DataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProduct2DataAdapter.FillPage
        AccountingExportProduct2Set = dataSet

        ' Initialize class-level variables
        Initialize()

        AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)

        'build order string
        orderString = GetOrderString(Order)

        Try
            Me.executePrivate(startRow, maxRows)
        Finally
            Me.Cleanup()
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Passes the bounds straight through, without Initialize and without ResetMilliseconds.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IAccountingExportProduct2DataAdapter.GetRecordCount
        Return Me.GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)
    End Function

    ''' <summary>
    ''' Unlike executePrivate, the count takes no Filter and no Order, and always opens a read-only
    ''' connection from dsDefault rather than using Transaction.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        ' Company is LEFT JOINed, so an order with no company, or with a NULL CompanyCustomText5,
        ' is counted too.
        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T5.[CompanyCustomText5] IS NULL OR T5.[CompanyCustomText5] <> 'Y') ", False)
        ' Parameters are added only when the command has none; the values are then set by
        ' position, index 0 for the start and 1 for the end.
        If (cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0) Then
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
        End If
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, dteEndCheckoutDate)

        cmOrdersDetailsSelect1.ErrorMask = 1
        OrdersDetailsSelect1 = Nothing
        Try
            OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()

            ' COUNT(*) itself yields a number, but the null check maps a DBNull first column to 0
            ' rather than failing in GetInt32.
            If (OrdersDetailsSelect1.IsDBNull(0)) Then
                m_RecordCount = 0
            Else
                m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
            End If
        Finally
            ' The reader is closed and the connection released even when FetchData or GetInt32
            ' throws. dsDefault is not replaced here, unlike after a fill.
            If (Not OrdersDetailsSelect1 Is Nothing) Then
                OrdersDetailsSelect1.Close()
            End If
            dsDefault.CloseConnection(connOrdersDetailsSelect1)
        End Try

        Return m_RecordCount
    End Function

    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IAccountingExportProduct2DataAdapter.Fill
        ' Accepts any DataSet: a typed set is filled directly, and any other set is filled through
        ' a temporary typed set.
        AccountingExportProduct2Set = TryCast(dataSet, AccountingExportProduct2DataSet)

        If (AccountingExportProduct2Set Is Nothing) Then
            AccountingExportProduct2Set = New AccountingExportProduct2DataSet
            ' Overload resolution picks the typed Fill here, which takes its dates from
            ' fillDataParameters. The rows then reach the caller's set only through Merge.
            Me.Fill(AccountingExportProduct2Set)
            dataSet.Merge(AccountingExportProduct2Set)
            Return 0
        Else
            Return Me.Fill(AccountingExportProduct2Set)
        End If
    End Function

    Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProduct2DataAdapter.FillPage
        ' Same split as Fill(DataSet): a typed set is paged directly, and any other set receives a
        ' merged copy of the page.
        AccountingExportProduct2Set = TryCast(dataSet, AccountingExportProduct2DataSet)

        If (AccountingExportProduct2Set Is Nothing) Then
            AccountingExportProduct2Set = New AccountingExportProduct2DataSet
            Me.FillPage(AccountingExportProduct2Set, startRow, maxRows)
            dataSet.Merge(AccountingExportProduct2Set)
            Return 0
        Else
            Return Me.FillPage(AccountingExportProduct2Set, startRow, maxRows)
        End If
    End Function

    ''' <summary>
    ''' Precondition: GetFillParameters has been called and both Values set. If the parameters were
    ''' never created, an ArgumentException is thrown.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As AccountingExportProduct2DataSet) As Integer Implements IAccountingExportProduct2DataAdapter.Fill
        If (Not (Me.fillDataParameters Is Nothing)) Then
            ' Each Value is turned into text and parsed back with DateTime.Parse, so it must be a
            ' value whose string form Parse accepts under the current culture.
            Me.Fill(dataSet, DateTime.Parse(Me.fillDataParameters(0).Value.ToString()), DateTime.Parse(Me.fillDataParameters(1).Value.ToString()))
        Else
            Throw New ArgumentException()
        End If
        Return 0
    End Function

    Public Overridable Function FillPage(ByVal dataSet As AccountingExportProduct2DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProduct2DataAdapter.FillPage
        If (Not (Me.fillDataParameters Is Nothing)) Then
            Me.FillPage(dataSet, DateTime.Parse(Me.fillDataParameters(0).Value.ToString()), DateTime.Parse(Me.fillDataParameters(1).Value.ToString()), startRow, maxRows)
        Else
            Throw New ArgumentException()
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Expects AccountingExportProduct2Set to be assigned and Initialize to have run. The
    ''' date-taking Fill and FillPage do both before calling it.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' A transaction supplies both the connection and the transaction for the read. Otherwise
        ' dsDefault opens its own read-only connection.
        If (Not daCurrentTransaction Is Nothing) Then
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
        End If

        ' Any maxRows of 0 or more adds a TOP clause. With startRow 0 and maxRows 0 the query is
        ' TOP 0 and no rows are added.
        If (maxRows >= 0) Then
            If (startRow = 0) Then
                scmdbuf = ("SELECT TOP " & maxRows.ToString() & "  T1.[OrderID], T4.[OrderAccountID], T4.[OrderNo], T4.[OrderedDate], T4.[OrderCheckoutDate], T5.[CompanyName], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemUnitPrice], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T4.[CompanyID], T1.[ProductID], T2.[SpecieCode], T5.[CompanyCustomText5], T1.[OrderItemWeightBased] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " & Me.filterString & " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T5.[CompanyCustomText5] IS NULL OR T5.[CompanyCustomText5] <> 'Y')" & Me.orderString)
            Else

                ' TOP must cover the rows to be skipped plus the page, so startRow 20 and maxRows
                ' 10 fetch 30 rows and the skip loop discards the first 20.
                scmdbuf = ("SELECT TOP " & (startRow + maxRows).ToString() & "  T1.[OrderID], T4.[OrderAccountID], T4.[OrderNo], T4.[OrderedDate], T4.[OrderCheckoutDate], T5.[CompanyName], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemUnitPrice], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T4.[CompanyID], T1.[ProductID], T2.[SpecieCode], T5.[CompanyCustomText5], T1.[OrderItemWeightBased] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " & Me.filterString & " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T5.[CompanyCustomText5] IS NULL OR T5.[CompanyCustomText5] <> 'Y')" & Me.orderString)
            End If
        Else
            ' A negative maxRows, such as the -1 passed by Fill, fetches every matching row. When
            ' no Filter was set, filterString is Nothing and concatenates as an empty string.
            scmdbuf = ("SELECT T1.[OrderID], T4.[OrderAccountID], T4.[OrderNo], T4.[OrderedDate], T4.[OrderCheckoutDate], T5.[CompanyName], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemUnitPrice], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T4.[CompanyID], T1.[ProductID], T2.[SpecieCode], T5.[CompanyCustomText5], T1.[OrderItemWeightBased] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " & Me.filterString & " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T5.[CompanyCustomText5] IS NULL OR T5.[CompanyCustomText5] <> 'Y')" & Me.orderString & " ")
        End If
        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)
        ' Same parameter setup as the count query; by position, index 0 is the start bound and
        ' index 1 the end bound.
        If (cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0) Then
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
        End If
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)

        cmOrdersDetailsSelect2.ErrorMask = 1
        OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()
        ' Values are read before this method's first Read, so the row FetchData leaves current
        ' counts as the first. Each pass here moves one row further, so startRow 2 leaves the
        ' third row current. The loop stops early if rows run out.
        While (cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0)
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
            startRow -= 1
        End While
        Dim iRow As Integer = 0
        ' The iRow <> maxRows test means a maxRows of -1 is never reached, so every remaining row
        ' is read.
        While (cmOrdersDetailsSelect2.HasMoreRows AndAlso iRow <> maxRows)
            ' Column indexes follow the order of the SELECT list above, so adding or moving a
            ' selected column means renumbering these reads.
            m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
            m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderAccountIDIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderNoIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CompanyNameIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 6, m__CompanyTruckRunNoIsNull)
            m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__SpecieDescriptionIsNull)
            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductDescriptionIsNull)
            m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 10, m__ItemUnitPriceIsNull)
            m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 11, m__OrderItemWeightIsNull)
            m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 12, m__OrderItemQuantityIsNull)
            m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 13, m__ProductWeightBasedIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 14, m__CompanyIDIsNull)
            m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 15, m__ProductIDIsNull)
            m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 16, m__SpecieCodeIsNull)
            m_CompanyCustomText5 = dsDefault.Db.GetString(OrdersDetailsSelect2, 17, m__CompanyCustomText5IsNull)
            m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 18, m__OrderItemWeightBasedIsNull)

            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductDescriptionIsNull)
            m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 13, m__ProductWeightBasedIsNull)
            m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 16, m__SpecieCodeIsNull)
            m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__SpecieDescriptionIsNull)

            m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderAccountIDIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderNoIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 14, m__CompanyIDIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CompanyNameIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 6, m__CompanyTruckRunNoIsNull)
            m_CompanyCustomText5 = dsDefault.Db.GetString(OrdersDetailsSelect2, 17, m__CompanyCustomText5IsNull)

            ' The flag chooses the measure: quantity 3 at unit price 2.50 gives 7.50, and a
            ' weight-based line of 1.2 at 10 gives 12. OrderItemWeightBased decides this total but
            ' is not copied into the row.
            If (Not m_OrderItemWeightBased) Then
                m_ItemTotalPrice = m_OrderItemQuantity * m_ItemUnitPrice
            Else
                m_ItemTotalPrice = m_OrderItemWeight * m_ItemUnitPrice
            End If


            rowOrdersDetails = AccountingExportProduct2Set.OrdersDetails.NewOrdersDetailsRow()
            ' IIf evaluates both branches before choosing, and a null flag stores DBNull in place
            ' of whatever the buffer holds. CompanyID, ProductID, SpecieCode and
            ' CompanyCustomText5 are read but not stored in the row.
            rowOrdersDetails.Item("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
            rowOrdersDetails.Item("OrderAccountID") = IIf(m__OrderAccountIDIsNull, Convert.DBNull, m_OrderAccountID)
            rowOrdersDetails.Item("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
            rowOrdersDetails.Item("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
            rowOrdersDetails.Item("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)
            rowOrdersDetails.Item("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
            rowOrdersDetails.Item("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, Convert.DBNull, m_CompanyTruckRunNo)
            rowOrdersDetails.Item("SpecieDescription") = IIf(m__SpecieDescriptionIsNull, Convert.DBNull, m_SpecieDescription)
            rowOrdersDetails.Item("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
            rowOrdersDetails.Item("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
            rowOrdersDetails.Item("ItemUnitPrice") = IIf(m__ItemUnitPriceIsNull, Convert.DBNull, m_ItemUnitPrice)
            ' Assigned through the typed property without a null check, since the total is always
            ' computed.
            rowOrdersDetails.ItemTotalPrice = m_ItemTotalPrice
            rowOrdersDetails.Item("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
            rowOrdersDetails.Item("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)
            rowOrdersDetails.Item("ProductWeightBased") = IIf(m__ProductWeightBasedIsNull, Convert.DBNull, m_ProductWeightBased)
            rowOrdersDetails.Item("SpecieDescription") = IIf(m__SpecieDescriptionIsNull, Convert.DBNull, m_SpecieDescription)

            AddRowOrdersdetails()
            iRow += 1
            ' The Read result becomes HasMoreRows, so the loop ends when the reader is exhausted
            ' or the page is full.
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        End While
        ' On normal completion the reader and connection are closed here before Cleanup replaces
        ' the store.
        OrdersDetailsSelect2.Close()
        dsDefault.CloseConnection(connOrdersDetailsSelect2)

        Me.Cleanup()
    End Sub


    ''' <summary>
    ''' Connections must be closed before this runs, because the old store is disposed and the next
    ''' query gets its connection from the new one.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' AcceptChanges marks each added row as Unchanged, so the filled DataSet reports no pending
    ''' changes.
    ''' </summary>
    Private Sub AddRowOrdersdetails()
        AccountingExportProduct2Set.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
        rowOrdersDetails.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Setting the filter rebuilds filterString at once; the text is spliced into executePrivate's
    ''' WHERE clause but not into the count query.
    ''' </summary>
    Public Property Filter() As String Implements IAccountingExportProduct2DataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    ''' <summary>
    ''' Called from the constructor, so Order starts as an empty list and the first fill has no
    ''' ORDER BY.
    ''' </summary>
    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList
    End Sub


    ''' <summary>
    ''' Each value is an index into attributeNames, so the order of the enum and of that array must
    ''' stay the same.
    ''' </summary>
    Public Enum Attribute
        OrderID = 0
        OrderAccountID = 1
        OrderNo = 2
        OrderedDate = 3
        OrderCheckoutDate = 4
        CompanyName = 5
        CompanyTruckRunNo = 6
        SpecieDescription = 7
        ProductPLUCode = 8
        ProductDescription = 9
        ItemUnitPrice = 10
        OrderItemWeight = 11
        OrderItemQuantity = 12
        ProductWeightBased = 13
    End Enum

    ''' <summary>
    ''' Column expressions use the T1 to T5 aliases of executePrivate's FROM clause, so they are
    ''' only valid inside that query's ORDER BY.
    ''' </summary>
    Private Shared attributeNames() As String = {"T1.[OrderID]", "T4.[OrderAccountID]", "T4.[OrderNo]", "T4.[OrderedDate]", "T4.[OrderCheckoutDate]", "T5.[CompanyName]", "T5.[CompanyTruckRunNo]", "T3.[SpecieDescription]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T1.[ItemUnitPrice]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]", "T2.[ProductWeightBased]"}

    ''' <summary>
    ''' A value outside 0 to 13 throws IndexOutOfRangeException from the array access.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function


    ''' <summary>
    ''' Run at the start of each date-taking fill so that no value left over from an earlier fill,
    ''' or from an earlier row, stays in a buffer or flag.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        AV8dteStar = DateTime.MinValue
        AV9dteEndC = DateTime.MinValue
        m_RecordCount = 0
        scmdbuf = ""
        m__OrderIDIsNull = False
        m_OrderID = 0
        m__OrderAccountIDIsNull = False
        m_OrderAccountID = ""
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__OrderedDateIsNull = False
        m_OrderedDate = DateTime.MinValue
        m__OrderCheckoutDateIsNull = False
        m_OrderCheckoutDate = DateTime.MinValue
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__CompanyTruckRunNoIsNull = False
        m_CompanyTruckRunNo = 0
        m__SpecieDescriptionIsNull = False
        m_SpecieDescription = ""
        m__ProductPLUCodeIsNull = False
        m_ProductPLUCode = ""
        m__ProductDescriptionIsNull = False
        m_ProductDescription = ""
        m__ItemUnitPriceIsNull = False
        m_ItemUnitPrice = 0
        m__OrderItemWeightIsNull = False
        m_OrderItemWeight = 0
        m__OrderItemQuantityIsNull = False
        m_OrderItemQuantity = 0
        m__ProductWeightBasedIsNull = False
        m_ProductWeightBased = False
        m__CompanyIDIsNull = False
        m_CompanyID = 0
        m__ProductIDIsNull = False
        m_ProductID = 0
        m__SpecieCodeIsNull = False
        m_SpecieCode = 0
        m__CompanyCustomText5IsNull = False
        m_CompanyCustomText5 = ""
        m__OrderItemWeightBasedIsNull = False
        m_OrderItemWeightBased = False

        m_ItemTotalPrice = 0

        ' An explicit Transaction takes precedence. Otherwise the adapter joins any transaction
        ' stored in the "_Deklarit_Transaction" thread slot, and once set it stays for later
        ' fills until it has completed.
        If (Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing) Then
            ' GetNamedDataSlot returns the named slot, and an empty slot gives Nothing, which
            ' leaves Transaction unset so executePrivate opens its own connection.
            Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If

    End Sub


    ''' <summary>
    ''' One entry of Order: the column to sort on, its direction and its SQL expression taken from
    ''' attributeNames.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        ''' <summary>
        ''' Looks up the SQL expression once at construction, so an Attribute value with no matching
        ''' name fails here rather than at fill time.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub

        ''' <summary>
        ''' Defaults to ascending, which GetOrderString writes without a DESC suffix.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub

    End Class

End Class
