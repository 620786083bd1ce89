' Reads the order lines of one product sold within a date range into the OrdersDetails table of a
' ProductCompanySaleDataSet, joined with their order, company and product data, and counts those
' lines. Callers either pass the product and dates to Fill or FillPage, or store them in the
' parameters from GetFillParameters and call the overloads that read them back. Each path resets
' state in Initialize, builds the ORDER BY text from Order, and runs executePrivate, which builds
' the SELECT, binds the three parameters, skips and copies rows, then closes the reader and
' connection. The Filter text and the Transaction, when set, are shared by the row query and the
' count. Rows are only read: Update throws, and loaded rows are accepted so they carry no pending
' changes.
Imports System.Data
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports System.Resources

''' <summary>
''' Inheriting MarshalByRefObject lets an instance be used by reference across application domains;
''' all per-call state lives in fields set by Fill/FillPage and read by executePrivate.
''' </summary>
Public Class ProductCompanySaleDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter
    Implements IProductCompanySaleDataAdapter

    ''' <summary>
    ''' Target set of the current call; every Fill/FillPage overload assigns it before rows are
    ''' added to its OrdersDetails table.
    ''' </summary>
    Private ProductCompanySaleSet As ProductCompanySaleDataSet

    ''' <summary>
    ''' Optional transaction; when set, both queries run on its connection. Initialize may take it
    ''' from a thread data slot.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction
    Private filterCondition As String
    ''' <summary>
    ''' Prepared by QueryHelper.AddFilterString and spliced verbatim between WHERE and the
    ''' date/product condition of both queries; while Filter was never set it is Nothing, which VB's
    ''' + concatenation treats as empty, so WHERE is followed directly by the date condition.
    ''' </summary>
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' Rebuilt from Order on each Fill/FillPage, so changes to the Order list take effect on the
    ''' next call.
    ''' </summary>
    Private orderString As String
    Private orderArray As ArrayList
    ''' <summary>
    ''' Created lazily by GetFillParameters; the overloads without product and date arguments read
    ''' their Value in the order product, start date, end date.
    ''' </summary>
    Private fillDataParameters() As SqlClient.SqlParameter

    Private rowOrdersDetails As ProductCompanySaleDataSet.OrdersDetailsRow


    ''' <summary>
    ''' AV8lngProd, AV9dteStar and AV10dteEnd hold the product and the millisecond-trimmed dates of
    ''' the current call; executePrivate binds them to the row query.
    ''' </summary>
    Dim AV8lngProd As Integer
    Dim m_RecordCount As Integer
    ''' <summary>
    ''' The m_ fields hold the current reader row's values and the matching IsNull flags record
    ''' whether each column was NULL; Initialize resets them and each copied row overwrites them.
    ''' </summary>
    Dim m_ProductID As Integer
    Dim m_CompanyID As Integer
    Dim m_OrderID As Integer
    Dim m_ItemQuantity As Decimal
    Dim m_ItemUnitPrice As Decimal
    Dim m_OrderItemWeight As Decimal
    Dim m_OrderItemQuantity As Decimal
    ''' <summary>
    ''' SQL text of the row query, chosen by executePrivate according to the paging arguments.
    ''' </summary>
    Dim scmdbuf As String
    Dim AV9dteStar As DateTime
    Dim AV10dteEnd As DateTime
    Dim m_OrderedDate As DateTime
    Dim m__ProductIDIsNull As Boolean
    Dim m__ProductPLUCodeIsNull As Boolean
    Dim m__ProductDescriptionIsNull As Boolean
    Dim m__ItemQuantityIsNull As Boolean
    Dim m__ItemUnitPriceIsNull As Boolean
    Dim m__OrderItemWeightIsNull As Boolean
    Dim m__OrderItemQuantityIsNull As Boolean
    Dim m__PriceChangeReasonIsNull As Boolean
    Dim m__OrderItemNoteIsNull As Boolean
    Dim m__CompanyIDIsNull As Boolean
    Dim m__CompanyNameIsNull As Boolean
    Dim m__OrderNoIsNull As Boolean
    Dim m__OrderedDateIsNull As Boolean
    Dim m__OrderIDIsNull As Boolean
    Dim m_ProductPLUCode As String
    Dim m_ProductDescription As String
    Dim m_PriceChangeReason As String
    Dim m_OrderItemNote As String
    Dim m_CompanyName As String
    Dim m_OrderNo As String
    ''' <summary>
    ''' Opens connections and reads typed column values; Cleanup disposes and replaces it after each
    ''' fetch.
    ''' </summary>
    Private dsDefault As DataStore
    Private resourceManager As ResourceManager

#Region "Select Statements"
    ''' <summary>
    ''' The Select1 objects serve the COUNT query and the Select2 objects the row query; each call
    ''' reassigns them.
    ''' </summary>
    Private connOrdersDetailsSelect1 As ReadOnlyConnection
    Private cmOrdersDetailsSelect1 As ReadOnlyCommand
    Private OrdersDetailsSelect1 As IDataReader

    Private connOrdersDetailsSelect2 As ReadOnlyConnection
    Private cmOrdersDetailsSelect2 As ReadOnlyCommand
    Private OrdersDetailsSelect2 As IDataReader

#End Region


#Region "Attribute Definitions"
    ''' <summary>
    ''' Members index attributeNames, so their order must match that array position for position;
    ''' e.g. OrderedDate, value 12, maps to T2.[OrderedDate].
    ''' </summary>
    Public Enum Attribute
        ProductID
        ProductPLUCode
        ProductDescription
        ItemQuantity
        ItemUnitPrice
        OrderItemWeight
        OrderItemQuantity
        PriceChangeReason
        OrderItemNote
        CompanyID
        CompanyName
        OrderNo
        OrderedDate
    End Enum
    ''' <summary>
    ''' Aliases match the joins in both queries: T1 OrdersDetails, T2 Orders, T3 Company, T4
    ''' Product. Company is LEFT joined, so an order without a company still yields a row with NULL
    ''' CompanyID and CompanyName.
    ''' </summary>
    Private Shared attributeNames() As String = New String() {"T1.[ProductID]", "T4.[ProductPLUCode]", "T4.[ProductDescription]", "T1.[ItemQuantity]", "T1.[ItemUnitPrice]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]", "T1.[PriceChangeReason]", "T1.[OrderItemNote]", "T2.[CompanyID]", "T3.[CompanyName]", "T2.[OrderNo]", "T2.[OrderedDate]"}
    ''' <summary>
    ''' One sort key for Order. The column text is looked up once in the constructor, so a later
    ''' change to OrderAttributeName does not change OrderAttributeString, which is what
    ''' GetOrderString uses.
    ''' </summary>
    Public Class OrderAttribute

        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub

        ''' <summary>
        ''' Sorts ascending by default.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            OrderAttributeAscending = True
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub

    End Class
#End Region


#Region "Init Methods"
    ''' <summary>
    ''' Starts with an empty Order list, so orderString is empty and rows come back in no specified
    ''' order until sort keys are added.
    ''' </summary>
    Public Sub New()
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)

        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub

#End Region


#Region "Transaction Properties"
    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

#End Region


#Region "Order Properties"
    ''' <summary>
    ''' Items must be OrderAttribute instances; GetOrderString casts each one in its loop.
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
    ''' For [ProductID ascending, OrderedDate descending] the first pass adds " ORDER BY " and "
    ''' T1.[ProductID]", the separator then becomes ", ", and the second pass adds ",
    ''' T2.[OrderedDate] DESC". An empty list returns "", so no ORDER BY is appended.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim orderString As String = ""
        Dim orderComma As String = ""

        If ListOrder.Count > 0 Then orderComma = " ORDER BY "

        For Each currentOrder As OrderAttribute In ListOrder
            If currentOrder.OrderAttributeAscending Then
                orderString = orderString + orderComma + " " + currentOrder.OrderAttributeString
            Else
                orderString = orderString + orderComma + " " + currentOrder.OrderAttributeString + " DESC"
            End If
            orderComma = ", "
        Next
        Return orderString
    End Function

#End Region


#Region "DataAdapter Methods"
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
            ' MissingMappingAction is read-only
        End Set
    End Property

    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
            'MissingSchemaAction is read-only
        End Set
    End Property

    ''' <summary>
    ''' Returns a new empty collection on each call, so mappings added to the result are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get

            Dim dtm As New System.Data.Common.DataTableMappingCollection()

            Return dtm

        End Get
    End Property

    ''' <summary>
    ''' Returns the set's existing tables as an array without reading any database schema;
    ''' schemaType is ignored.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim tables(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(tables, 0)
        Return tables
    End Function


    ''' <summary>
    ''' The adapter only reads; any Update call throws.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
        Throw New InvalidOperationException

    End Function

    ''' <summary>
    ''' Creates the three parameters once and returns the same array afterwards, so a caller sets
    ''' their Value and then calls Fill(dataSet) or FillPage(dataSet, startRow, maxRows). Their
    ''' names carry no @ and they are never attached to a command; only their values are read.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then

            Dim pAV8lngProd As New SqlClient.SqlParameter("lngProductID", SqlDbType.Int)
            Dim pAV9dteStar As New SqlClient.SqlParameter("dteStartDate", SqlDbType.DateTime)
            Dim pAV10dteEnd As New SqlClient.SqlParameter("dteEndDate", SqlDbType.DateTime)

            ReDim fillDataParameters(2)
            fillDataParameters(0) = pAV8lngProd
            fillDataParameters(1) = pAV9dteStar
            fillDataParameters(2) = pAV10dteEnd
        End If

        GetFillParameters = fillDataParameters
    End Function


    ''' <summary>
    ''' Returns 0, not the number of rows loaded; GetRecordCount gives the count. Passing maxRows -1
    ''' makes executePrivate read every matching row.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As ProductCompanySaleDataSet, ByVal lngProductID As Integer, ByVal dteStartDate As DateTime,
        ByVal dteEndDate As DateTime) As Integer Implements IProductCompanySaleDataAdapter.Fill
        ProductCompanySaleSet = dataSet
        ' Initialize runs before the arguments are stored because it resets these same fields to
        ' their defaults.
        Initialize()

        AV8lngProd = lngProductID
        ' Trimmed the same way as the count query, e.g. a start of 08:00:00.900 becomes
        ' 08:00:00.000, so both queries compare against the same bounds.
        AV9dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartDate)
        AV10dteEnd = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndDate)
        orderString = GetOrderString(Order)

        Try
            executePrivate(0, -1)
        Finally
            Cleanup()
        End Try


        Return 0
    End Function

    ''' <summary>
    ''' Same path as Fill, but skips startRow matching rows and loads at most maxRows after them;
    ''' still returns 0.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As ProductCompanySaleDataSet, ByVal lngProductID As Integer, ByVal dteStartDate As DateTime,
        ByVal dteEndDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductCompanySaleDataAdapter.FillPage
        ProductCompanySaleSet = dataSet
        Initialize()

        AV8lngProd = lngProductID
        AV9dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartDate)
        AV10dteEnd = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndDate)
        orderString = GetOrderString(Order)

        Try
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try


        Return 0
    End Function

    Public Overridable Function GetRecordCount(ByVal lngProductID As Integer, ByVal dteStartDate As DateTime,
        ByVal dteEndDate As DateTime) As Integer Implements IProductCompanySaleDataAdapter.GetRecordCount
        GetRecordCount = GetInternalRecordCount(lngProductID, dteStartDate, dteEndDate)
    End Function

    ''' <summary>
    ''' Opens its own connection (the transaction's when one is set), runs SELECT COUNT(*) with the
    ''' same joins as the row query, and closes the reader and connection in Finally. A NULL count
    ''' gives 0.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal lngProductID As Integer, ByVal dteStartDate As DateTime,
        ByVal dteEndDate As DateTime) As Integer
        If Not daCurrentTransaction Is Nothing AndAlso daCurrentTransaction.Connection IsNot Nothing Then
            connOrdersDetailsSelect1 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        End If
        OrdersDetailsSelect1 = Nothing
        Try

        ' The count uses the date and product condition and the Filter, drops milliseconds, and
        ' runs on the current transaction's connection, like Fill, so it matches the rows Fill
        ' loads.
        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM ((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON " +
                                                             "T4.[ProductID] = T1.[ProductID]) WHERE " + filterString + " (T2.[OrderedDate] >= @dteStartDate and T2.[OrderedDate] <= @dteEndDate) AND (T1.[ProductID] = @lngProductID) ", False)

        ' Parameters are added only when the command has none, so a reused command keeps its
        ' three; positions 0 to 2 must stay start date, end date, product to match the
        ' SetParameter calls below.
        If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngProductID", SqlDbType.Int))
        End If


        cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartDate))
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndDate))
        cmOrdersDetailsSelect1.SetParameter(2, lngProductID)

        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.NoRows

        OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()


        If OrdersDetailsSelect1.IsDBNull(0) Then
            m_RecordCount = 0
        Else
            m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
        End If

        Finally
        If Not OrdersDetailsSelect1 Is Nothing Then OrdersDetailsSelect1.Close()

        dsDefault.CloseConnection(connOrdersDetailsSelect1)
        End Try

        Return m_RecordCount

    End Function

    ''' <summary>
    ''' A typed set is filled directly; any other DataSet gets a new typed set that is filled and
    ''' then merged into it, returning 0. Both routes use the values stored through
    ''' GetFillParameters.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IProductCompanySaleDataAdapter.Fill
        ProductCompanySaleSet = TryCast(dataSet, ProductCompanySaleDataSet)

        If Not ProductCompanySaleSet Is Nothing Then
            Return Fill(ProductCompanySaleSet)

        Else
            ProductCompanySaleSet = New ProductCompanySaleDataSet

            Fill(ProductCompanySaleSet)
            ' Merge copies the loaded rows into the caller's set, adding the OrdersDetails table
            ' there when it is missing.
            dataSet.Merge(ProductCompanySaleSet)

            Return 0
        End If
    End Function

    Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductCompanySaleDataAdapter.FillPage
        ProductCompanySaleSet = TryCast(dataSet, ProductCompanySaleDataSet)

        If Not ProductCompanySaleSet Is Nothing Then
            Return FillPage(ProductCompanySaleSet, startRow, maxRows)

        Else
            ProductCompanySaleSet = New ProductCompanySaleDataSet

            FillPage(ProductCompanySaleSet, startRow, maxRows)
            dataSet.Merge(ProductCompanySaleSet)

            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reads the stored parameter values back through their string form; throws ArgumentException
    ''' when GetFillParameters was never called, because the array is still Nothing.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As ProductCompanySaleDataSet) As Integer Implements IProductCompanySaleDataAdapter.Fill
        If Not fillDataParameters Is Nothing Then
            Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString),
              DateTime.Parse(fillDataParameters(2).Value.ToString))
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function

    Public Overridable Function FillPage(ByVal dataSet As ProductCompanySaleDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductCompanySaleDataAdapter.FillPage
        If Not fillDataParameters Is Nothing Then
            FillPage(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString),
              DateTime.Parse(fillDataParameters(2).Value.ToString), startRow, maxRows)
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function


    ''' <summary>
    ''' Builds the row query for the requested page, binds the stored product and dates, skips
    ''' startRow rows, copies up to maxRows rows into OrdersDetails, then closes the reader and
    ''' connection and replaces the store.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

        If Not daCurrentTransaction Is Nothing Then
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
        End If

        ' With maxRows >= 0, TOP limits the query to the rows needed; e.g. startRow 20 and maxRows
        ' 10 give TOP 30, of which the first 20 are skipped below. A negative maxRows (Fill passes
        ' -1) drops TOP and reads all rows.
        If maxRows >= 0 Then

            ' On the first page TOP is just maxRows.
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " + maxRows.ToString + "  T1.[ProductID], T4.[ProductPLUCode], T4.[ProductDescription], T1.[ItemQuantity], T1.[ItemUnitPrice], T1.[OrderItemWeight], " +
                      "T1.[OrderItemQuantity], T1.[PriceChangeReason], T1.[OrderItemNote], T2.[CompanyID], T3.[CompanyName], T2.[OrderNo], T2.[OrderedDate], T1.[OrderID] FROM ((([OrdersDetails] T1 " +
                      "INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON " +
                      "T4.[ProductID] = T1.[ProductID]) WHERE " + filterString + " (T2.[OrderedDate] >= @dteStartDate and T2.[OrderedDate] <= @dteEndDate) AND (T1.[ProductID] = @lngProductID)" + orderString & ""
            Else
                scmdbuf = "SELECT TOP " + (startRow + maxRows).ToString + "  T1.[ProductID], T4.[ProductPLUCode], T4.[ProductDescription], T1.[ItemQuantity], T1.[ItemUnitPrice], T1.[OrderItemWeight], " +
                    "T1.[OrderItemQuantity], T1.[PriceChangeReason], T1.[OrderItemNote], T2.[CompanyID], T3.[CompanyName], T2.[OrderNo], T2.[OrderedDate], T1.[OrderID] FROM ((([OrdersDetails] T1 " +
                    "INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON " +
                    "T4.[ProductID] = T1.[ProductID]) WHERE " + filterString + " (T2.[OrderedDate] >= @dteStartDate and T2.[OrderedDate] <= @dteEndDate) AND (T1.[ProductID] = @lngProductID)" + orderString & ""
            End If
        Else
            scmdbuf = "SELECT T1.[ProductID], T4.[ProductPLUCode], T4.[ProductDescription], T1.[ItemQuantity], T1.[ItemUnitPrice], T1.[OrderItemWeight], " +
              "T1.[OrderItemQuantity], T1.[PriceChangeReason], T1.[OrderItemNote], T2.[CompanyID], T3.[CompanyName], T2.[OrderNo], T2.[OrderedDate], T1.[OrderID] FROM ((([OrdersDetails] T1 " +
              "INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON " +
              "T4.[ProductID] = T1.[ProductID]) WHERE " + filterString + " (T2.[OrderedDate] >= @dteStartDate and T2.[OrderedDate] <= @dteEndDate) AND (T1.[ProductID] = @lngProductID)" + orderString & " "
        End If

        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)

        If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngProductID", SqlDbType.Int))
        End If


        ' Binds the values stored by Fill/FillPage, already trimmed of milliseconds; the order
        ' matches the parameters added above.
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV9dteStar)
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV10dteEnd)
        cmOrdersDetailsSelect2.SetParameter(2, AV8lngProd)

        cmOrdersDetailsSelect2.ErrorMask = ErrorMask.NoRows

        OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()


        ' Skips startRow rows by reading past them; if fewer rows exist, HasMoreRows turns False
        ' and the copy loop adds nothing.
        Do While cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
            startRow -= 1
        Loop

        Dim rowCount As Integer = 0

        ' Stops after maxRows copied rows. With maxRows -1, rowCount never equals it, so only the
        ' end of the reader stops the loop; with maxRows 0 nothing is copied.
        Do While cmOrdersDetailsSelect2.HasMoreRows AndAlso maxRows <> rowCount
            ' Column indexes follow the SELECT list. The third argument receives whether the value
            ' was NULL, which the IIf calls below use to store DBNull.
            m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__ProductIDIsNull)
            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__ProductDescriptionIsNull)
            m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 3, m__ItemQuantityIsNull)
            m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 4, m__ItemUnitPriceIsNull)
            m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 5, m__OrderItemWeightIsNull)
            m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 6, m__OrderItemQuantityIsNull)
            m_PriceChangeReason = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__PriceChangeReasonIsNull)
            m_OrderItemNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__OrderItemNoteIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 9, m__CompanyIDIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__CompanyNameIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__OrderNoIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 12, m__OrderedDateIsNull)
            ' OrderID is read but not stored in the row.
            m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 13, m__OrderIDIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 9, m__CompanyIDIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__OrderNoIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 12, m__OrderedDateIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__CompanyNameIsNull)
            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__ProductDescriptionIsNull)
            ' Each row is built detached, then added and accepted by AddRowOrdersdetails.
            rowOrdersDetails = ProductCompanySaleSet.OrdersDetails.NewOrdersDetailsRow()
            ' IIf evaluates both branches and returns Object, so the column gets either DBNull or
            ' the boxed value.
            rowOrdersDetails("ProductID") = IIf(m__ProductIDIsNull, DBNull.Value, m_ProductID)
            rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, DBNull.Value, m_ProductPLUCode)
            rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, DBNull.Value, m_ProductDescription)
            rowOrdersDetails("ItemQuantity") = IIf(m__ItemQuantityIsNull, DBNull.Value, m_ItemQuantity)
            rowOrdersDetails("ItemUnitPrice") = IIf(m__ItemUnitPriceIsNull, DBNull.Value, m_ItemUnitPrice)
            rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, DBNull.Value, m_OrderItemWeight)
            rowOrdersDetails("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, DBNull.Value, m_OrderItemQuantity)
            rowOrdersDetails("PriceChangeReason") = IIf(m__PriceChangeReasonIsNull, DBNull.Value, m_PriceChangeReason)
            rowOrdersDetails("OrderItemNote") = IIf(m__OrderItemNoteIsNull, DBNull.Value, m_OrderItemNote)
            rowOrdersDetails("CompanyID") = IIf(m__CompanyIDIsNull, DBNull.Value, m_CompanyID)
            rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, DBNull.Value, m_CompanyName)
            rowOrdersDetails("OrderNo") = IIf(m__OrderNoIsNull, DBNull.Value, m_OrderNo)
            rowOrdersDetails("OrderedDate") = IIf(m__OrderedDateIsNull, DBNull.Value, m_OrderedDate)
            AddRowOrdersdetails()
            rowCount += 1

            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        Loop

        OrdersDetailsSelect2.Close()

        dsDefault.CloseConnection(connOrdersDetailsSelect2)

        ' Replaces the data store after the connection is closed; Fill/FillPage call Cleanup again
        ' in their Finally.
        Cleanup()

    End Sub

    ''' <summary>
    ''' Disposes the current store and creates a fresh one with the same handler and connection
    ''' string, so the next query starts from a new store.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub

#End Region


#Region "Attach Rows Methods"
    ''' <summary>
    ''' AcceptChanges marks the added row Unchanged, so the loaded set reports no pending inserts.
    ''' </summary>
    Private Sub AddRowOrdersdetails()
        ProductCompanySaleSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
        rowOrdersDetails.AcceptChanges()
    End Sub

#End Region


#Region "Filter Properties"
    ''' <summary>
    ''' Setting Filter also rebuilds filterString; the new text applies to both the row query and
    ''' the count.
    ''' </summary>
    Public Property Filter() As String Implements IProductCompanySaleDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

#End Region


#Region "Init Order_OrdersDetails"
    ''' <summary>
    ''' Called only from the constructor; Order can later be replaced through its property.
    ''' </summary>
    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList
    End Sub

#End Region

    ''' <summary>
    ''' Maps an Attribute to its aliased column text, e.g. CompanyName gives T3.[CompanyName].
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function

    ''' <summary>
    ''' Resets every argument and per-row field before a Fill/FillPage and fetches the shared
    ''' resource manager instance.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance

        AV8lngProd = Nothing
        AV9dteStar = Nothing
        AV10dteEnd = Nothing
        m_RecordCount = Nothing
        scmdbuf = ""
        m__ProductIDIsNull = False
        m_ProductID = Nothing
        m__ProductPLUCodeIsNull = False
        m_ProductPLUCode = ""
        m__ProductDescriptionIsNull = False
        m_ProductDescription = ""
        m__ItemQuantityIsNull = False
        m_ItemQuantity = Nothing
        m__ItemUnitPriceIsNull = False
        m_ItemUnitPrice = Nothing
        m__OrderItemWeightIsNull = False
        m_OrderItemWeight = Nothing
        m__OrderItemQuantityIsNull = False
        m_OrderItemQuantity = Nothing
        m__PriceChangeReasonIsNull = False
        m_PriceChangeReason = ""
        m__OrderItemNoteIsNull = False
        m_OrderItemNote = ""
        m__CompanyIDIsNull = False
        m_CompanyID = Nothing
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__OrderedDateIsNull = False
        m_OrderedDate = Nothing
        m__OrderIDIsNull = False
        m_OrderID = Nothing

        ' When the adapter has no usable transaction, takes the one other code stored in the
        ' thread's named data slot _Deklarit_Transaction. If the slot is empty, Transaction stays
        ' Nothing and executePrivate opens a read-only connection of its own.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"))
        End If
    End Sub

End Class
