Option Strict Off
Option Explicit On

Imports Deklarit.Data
Imports System.Resources
Imports System.Threading

#Region " Data Access Class "

''' <summary>
''' Read-only adapter that loads order detail lines for one product group and a checkout-date window
''' into the OrdersDetails table of an AccountingExportGroupProductDataSet. Callers go through Fill
''' or FillPage. Both reset per-call state, store the criteria, build the SELECT and copy each
''' fetched row into the dataset. GetRecordCount runs a separate COUNT query over the same joins and
''' fixed conditions. Update always throws, so nothing is written back.
''' </summary>
Public Class AccountingExportGroupProductDataAdapter

    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter, RALBETO.IAccountingExportGroupProductDataAdapter

#Region " Class Member Declarations "

    ''' <summary>
    ''' Target dataset for the current Fill or FillPage call. Every public fill overload assigns it
    ''' before executePrivate appends rows to its OrdersDetails table.
    ''' </summary>
    Private AccountingExportGroupProductSet As AccountingExportGroupProductDataSet
    ''' <summary>
    ''' Optional external transaction, reached through the Transaction property. When it is set,
    ''' executePrivate reads on its connection instead of opening its own.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction
    
    ''' <summary>
    ''' Raw filter text as last assigned through Filter. filterString holds the form that is spliced
    ''' into the SQL.
    ''' </summary>
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    Private orderString As String
    ''' <summary>
    ''' Sort list of OrderAttribute items. GetOrderString turns it into an ORDER BY clause, and it
    ''' is re-read on every fill so edits between calls take effect.
    ''' </summary>
    Private orderArray As ArrayList
    ''' <summary>
    ''' Lazily built by GetFillParameters and read back by the overloads that take only a dataset.
    ''' It stays Nothing until GetFillParameters is called.
    ''' </summary>
    Private fillDataParameters() As SqlClient.SqlParameter

    ''' <summary>
    ''' Row under construction in executePrivate. It is shared with AddRowOrdersdetails, which adds
    ''' it to the table.
    ''' </summary>
    Private rowOrdersDetails As AccountingExportGroupProductDataSet.OrdersDetailsRow

    Private m_SpecieCode As Int16
    
    ''' <summary>
    ''' The AV fields hold the group id and the date bounds for the running fill, and executePrivate
    ''' binds them as query parameters. Initialize resets them before each fill assigns them.
    ''' </summary>
    Private AV10lngGro As Integer
    ''' <summary>
    ''' Last result of GetInternalRecordCount. A NULL count is stored as 0.
    ''' </summary>
    Private m_RecordCount As Int32
    ''' <summary>
    ''' SQL text built by executePrivate. Its shape depends on the startRow and maxRows values
    ''' passed in.
    ''' </summary>
    Private scmdbuf As String
    Private AV8dteStar As Date 
    Private AV9dteEndC As Date 
    ''' <summary>
    ''' Each m_ value field below is paired with an IsNull flag set by the reader helpers. While
    ''' rows are copied, a set flag writes DBNull into the row instead of the value.
    ''' </summary>
    Private m__OrderIDIsNull As Boolean 
    Private m_OrderID As Int32 
    Private m__OrderNoIsNull As Boolean 
    Private m_OrderNo As String 
    Private m__OrderAccountIDIsNull As Boolean 
    Private m_OrderAccountID As String 
    Private m__OrderedDateIsNull As Boolean 
    Private m_OrderedDate As Date 
    Private m__OrderCheckoutDateIsNull As Boolean 
    Private m_OrderCheckoutDate As Date 
    Private m__CompanyIDIsNull As Boolean 
    Private m_CompanyID As Int32 
    Private m__CompanyNameIsNull As Boolean 
    Private m_CompanyName As String 
    Private m__CompanyCodeIsNull As Boolean 
    Private m_CompanyCode As String 
    Private m__ProductGroupIDIsNull As Boolean 
    Private m_ProductGroupID As Int32 
    Private m__ProductGroupDescriptionIsNull As Boolean 
    Private m_ProductGroupDescription As String 
    Private m__CompanyTruckRunNoIsNull As Boolean 
    Private m_CompanyTruckRunNo As Int32 
    Private m__SpecieDescriptionIsNull As Boolean 
    Private m_SpecieDescription As String 
    Private m__ProductPLUCodeIsNull As Boolean 
    Private m_ProductPLUCode As String 
    Private m__ProductDescriptionIsNull As Boolean 
    Private m_ProductDescription As String 
    Private m__OrderItemWeightIsNull As Boolean 
    Private m_OrderItemWeight As Decimal 
    Private m__OrderItemQuantityIsNull As Boolean 
    Private m_OrderItemQuantity As Decimal 
    Private m__ProductWeightBasedIsNull As Boolean 
    Private m_ProductWeightBased As Boolean 
    Private m__ProductIDIsNull As Boolean 
    Private m_ProductID As Int32 
    Private m__SpecieCodeIsNull As Boolean 
    Private m__OrderItemWeightBasedIsNull As Boolean 
    Private m_OrderItemWeightBased As Boolean 
    Private m__ItemUnitPriceIsNull As Boolean 
    Private m_ItemUnitPrice As Decimal 
    Private m_ItemTotalPrice As Decimal 
    
    ''' <summary>
    ''' Store used for all connections. Cleanup disposes it and replaces it with a new one after
    ''' every fill, so each call starts with a fresh store.
    ''' </summary>
    Private dsDefault As DataStore = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    Private resourceManager As ResourceManager

    ' Commands 

    Private connOrdersDetailsSelect1 As ReadOnlyConnection
    ''' <summary>
    ''' Connection, command and reader for the COUNT query in GetInternalRecordCount. The Select2
    ''' fields serve the row query in executePrivate.
    ''' </summary>
    Private cmOrdersDetailsSelect1 As ReadOnlyCommand
    Private OrdersDetailsSelect1 As IDataReader


    Private connOrdersDetailsSelect2 As ReadOnlyConnection
    Private cmOrdersDetailsSelect2 As ReadOnlyCommand
    Private OrdersDetailsSelect2 As IDataReader


#End Region

#Region " Constructor "

    ''' <summary>
    ''' Starts with an empty sort list, so orderString is empty and results come back in whatever
    ''' order the server returns them until Order is filled.
    ''' </summary>
    Public Sub New()
        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub

#End Region

#Region "Order Clause Definitions"

    ''' <summary>
    ''' Builds the ORDER BY clause from the list in order, appending DESC for descending items. For
    ''' example, [OrderNo ascending, CompanyName descending] gives " ORDER BY  T5.[OrderNo],
    ''' T6.[CompanyName] DESC", and an empty list gives "".
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim OrderSQL As String = ""
        Dim Separator As String = ""
        ' The keyword is used only as the first separator. An empty list therefore adds no ORDER
        ' BY at all.
        If (ListOrder.Count > 0) Then
            Separator = " ORDER BY "
        End If
        Dim Order As OrderAttribute
        For Each Order In listOrder
            If (Order.OrderAttributeAscending) Then
                OrderSQL &= Separator & " " & Order.OrderAttributeString
            Else
                OrderSQL &= Separator & " " & Order.OrderAttributeString & " DESC"
            End If

            ' Every item after the first is joined with a comma instead of repeating ORDER BY.
            Separator = ", "
        Next

        Return OrderSQL
    End Function
#End Region 

#Region " IDataAdapter Interface Implementation"

    ' Properties

    Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            ' Fixed answer required by IDataAdapter. The setter ignores the value passed in.
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
            ' not used
        End Set
    End Property

    ''' <summary>
    ''' Always reports Ignore. As with MissingMappingAction, assigning a value has no effect.
    ''' </summary>
    Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
            ' not used
        End Set
    End Property

    ''' <summary>
    ''' Returns a new, empty collection on each read, so mappings added to it are not kept and are
    ''' never used when filling.
    ''' </summary>
    ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings 
        Get
            Dim ds As New Data.Common.DataTableMappingCollection
            Return ds
        End Get
    End Property

    ' Methods

    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        ' Returns the dataset's existing tables without touching their schema. For a dataset with
        ' no tables, Count - 1 is -1, which declares a zero-length array, so an empty array comes
        ' back.
        Dim tables(dataSet.Tables.Count - 1) As System.Data.DataTable
        dataSet.Tables.CopyTo(tables, 0)
        Return tables
    End Function

    ' Update operation.
    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        ' The adapter is read-only, and any attempt to save changes through it fails.
        Throw New System.InvalidOperationException()
    End Function

#End Region

#Region "FillSchema"

    ' Note: using *Overridable* method rather than abstract method 
    ' to allow user implementation
    ' Create an array containing DataParameters in order: 
    ' Sets order/type of params passed as arg 
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        ' The array is created once and then reused. Callers set the Value of these three entries
        ' before calling Fill(dataSet) or FillPage(dataSet, ...), which parse them back in the
        ' order start date, end date, group id.
        If (fillDataParameters Is Nothing) Then

            Dim iParamdteStartCheckoutDate As New SqlClient.SqlParameter("dteStartCheckoutDate", Data.SqlDbType.DateTime)
            Dim iParamdteEndCheckoutDate As New SqlClient.SqlParameter("dteEndCheckoutDate", Data.SqlDbType.DateTime)
            Dim iParamlngGroupID As New SqlClient.SqlParameter("lngGroupID", Data.SqlDbType.Int)
            
            ' Array order is significant: the dataset-only overloads read index 0 as the start
            ' date, index 1 as the end date and index 2 as the group id.
            fillDataParameters = New SqlClient.SqlParameter() {iParamdteStartCheckoutDate, iParamdteEndCheckoutDate, iParamlngGroupID}
        End If
        Return fillDataParameters
    End Function

    ' Public Fill method.
    ' - overloaded to take any args and any number and type of output datasets.
    Public Overridable Overloads Function Fill(ByVal dataSet As AccountingExportGroupProductDataSet _
    , ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngGroupID As Int32) As Integer Implements RALBETO.IAccountingExportGroupProductDataAdapter.Fill
        ' The dataset is stored in a field because executePrivate and AddRowOrdersdetails append
        ' rows to it rather than receiving it as an argument.
        Me.AccountingExportGroupProductSet = dataSet
        
        Initialize()
        ' Both bounds lose their milliseconds before binding. For example, 23:59:59.750 becomes
        ' 23:59:59, which rows at 23:59:59.500 would fall after in the inclusive range.
        AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        AV10lngGro = lngGroupID
        ' Recomputed on every call so that changes made to Order since construction are used in
        ' this query.
        orderString = GetOrderString(Order)
        Try
            ' Start row 0 with max rows -1 means no TOP clause and no row limit. The Finally
            ' releases the data store even if the query throws.
            Me.executePrivate(0, -1)
        Finally
            Me.Cleanup()
        End Try
        ' Always returns 0, not the number of rows loaded. Use GetRecordCount or the table's row
        ' count instead.
        Return 0
    End Function

    ''' <summary>
    ''' Same steps as Fill, except that startRow and maxRows are passed through to executePrivate
    ''' for paging.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As AccountingExportGroupProductDataSet _
    , ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngGroupID As Int32 _
    , startRow As Integer, maxRows As Integer) As Integer Implements RALBETO.IAccountingExportGroupProductDataAdapter.FillPage
        Me.AccountingExportGroupProductSet = dataSet
        
        Initialize()
        AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        AV10lngGro = lngGroupID
        orderString = GetOrderString(Order)
        Try
            Me.executePrivate(startRow, maxRows)
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date _
        , ByVal lngGroupID As Int32) As Integer Implements RALBETO.IAccountingExportGroupProductDataAdapter.GetRecordCount
        ' Counts matching detail lines with the same joins, date range and group condition used by
        ' the row query.
        Return Me.GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate, lngGroupID)
    End Function

    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date _
    , ByVal lngGroupID As Int32) As Integer

        ' Opens its own read-only connection each time. The Finally closes it even when the query
        ' fails.
        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        Me.OrdersDetailsSelect1 = Nothing
        Try
        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T2.[ProductGroupID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE (T5.[OrderCheckoutDate] >= @dteStartCheckoutDate and T5.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T2.[ProductGroupID] = @lngGroupID) ", False)

        ' Parameters are added only when the command has none, so a command that already carries
        ' them keeps them. The positional setters below rely on this add order: 0 is the start
        ' date, 1 the end date, 2 the group id.
        If Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
            Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", Data.SqlDbType.DateTime))
            Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", Data.SqlDbType.DateTime))
            Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngGroupID", Data.SqlDbType.Int))
        End If
        ' Unlike Fill, these dates are bound as passed, without milliseconds removed.
        Me.cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        Me.cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        Me.cmOrdersDetailsSelect1.SetParameter(2, lngGroupID)
        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.Lock

        Me.OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData
        ' A NULL count is reported as zero. Otherwise column 0 of the current row holds the count.
        If (Me.OrdersDetailsSelect1.IsDBNull(0)) Then
            Me.m_RecordCount = 0
        Else
            Me.m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
        End If
        Finally
            If Me.OrdersDetailsSelect1 IsNot Nothing Then
                Me.OrdersDetailsSelect1.Close()
            End If
            ' Closing the reader first and then the connection releases both whether or not the
            ' count succeeded.
            dsDefault.CloseConnection(connOrdersDetailsSelect1)
        End Try
        Return Me.m_RecordCount
    End Function

    ''' <summary>
    ''' IDataAdapter entry point. A typed dataset is filled directly. Any other dataset is filled
    ''' through a temporary typed one and then merged, in which case the return value is fixed at 0.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, RALBETO.IAccountingExportGroupProductDataAdapter.Fill
        Me.AccountingExportGroupProductSet = TryCast(dataSet, AccountingExportGroupProductDataSet)

        If Not Me.AccountingExportGroupProductSet Is Nothing Then
            Return Fill(Me.AccountingExportGroupProductSet)
        Else
            ' The temporary typed dataset supplies the OrdersDetails schema and rows. Merge then
            ' copies them into the caller's dataset.
            Me.AccountingExportGroupProductSet = New AccountingExportGroupProductDataSet
            Fill(Me.AccountingExportGroupProductSet)
            dataSet.Merge(Me.AccountingExportGroupProductSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Paging counterpart of Fill(DataSet), with the same typed and merge branches.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements RALBETO.IAccountingExportGroupProductDataAdapter.FillPage
        Me.AccountingExportGroupProductSet = TryCast(dataSet, AccountingExportGroupProductDataSet)

        If Not Me.AccountingExportGroupProductSet Is Nothing Then
            Return FillPage(AccountingExportGroupProductSet, startRow, maxRows)
        Else
            Me.AccountingExportGroupProductSet = New AccountingExportGroupProductDataSet
            FillPage(Me.AccountingExportGroupProductSet, startRow, maxRows)
            dataSet.Merge(Me.AccountingExportGroupProductSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Takes its criteria from the parameter array. GetFillParameters must have been called and all
    ''' three values set first, otherwise this throws ArgumentException.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As AccountingExportGroupProductDataSet) As Integer Implements RALBETO.IAccountingExportGroupProductDataAdapter.Fill
        If Not Me.fillDataParameters Is Nothing Then
             ' Each value is converted to text and parsed back, so its string form must parse as a
             ' Date or an Integer under the current culture.
             Me.Fill(dataSet, Date.Parse(fillDataParameters(0).Value.ToString()), Date.Parse(fillDataParameters(1).Value.ToString()), Integer.Parse(fillDataParameters(2).Value.ToString()))
        Else
            Throw New ArgumentException()
        End If
        Return 0
    End Function

     ''' <summary>
     ''' Paging form of the dataset-only Fill. It has the same precondition on the parameter array.
     ''' </summary>
     Public Overridable Overloads Function FillPage(ByVal dataSet As AccountingExportGroupProductDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements RALBETO.IAccountingExportGroupProductDataAdapter.FillPage
        If Not Me.fillDataParameters Is Nothing Then
             Me.FillPage(dataSet, Date.Parse(fillDataParameters(0).Value.ToString()), Date.Parse(fillDataParameters(1).Value.ToString()), Integer.Parse(fillDataParameters(2).Value.ToString()), startRow, maxRows)
        Else
            Throw New ArgumentException()
        End If
        Return 0
     End Function

#End Region

#Region "Execute Methods"

    ''' <summary>
    ''' Builds and runs the row query, skips startRow rows, and copies up to maxRows rows into
    ''' OrdersDetails. A maxRows of -1 removes both the TOP clause and the copy limit. The caller
    ''' must have set the dataset field and the AV criteria first.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' Using the transaction's own connection lets the query see uncommitted work made in that
        ' transaction.
        If Not daCurrentTransaction Is Nothing Then
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection( _
                daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
        End If


        ' Any maxRows of 0 or more adds a TOP clause. For the first page, TOP maxRows alone is
        ' enough.
        If (maxRows >= 0) Then
            If (startRow = 0) Then
                scmdbuf = "SELECT TOP " & maxRows.ToString & "  T1.[OrderID], T5.[OrderNo], T5.[OrderAccountID], T5.[OrderedDate], T5.[OrderCheckoutDate], T5.[CompanyID], T6.[CompanyName], T6.[CompanyCode], T2.[ProductGroupID], T4.[ProductGroupDescription], T6.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T2.[ProductGroupID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " & filterString & " (T5.[OrderCheckoutDate] >= @dteStartCheckoutDate and T5.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T2.[ProductGroupID] = @lngGroupID)" & orderString & ""
            Else
                ' Later pages fetch the rows before the page as well and skip them client-side.
                ' For example, startRow 20 with maxRows 10 gives TOP 30, then 20 rows are skipped
                ' and 10 are kept.
                scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString & "  T1.[OrderID], T5.[OrderNo], T5.[OrderAccountID], T5.[OrderedDate], T5.[OrderCheckoutDate], T5.[CompanyID], T6.[CompanyName], T6.[CompanyCode], T2.[ProductGroupID], T4.[ProductGroupDescription], T6.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T2.[ProductGroupID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " & filterString & " (T5.[OrderCheckoutDate] >= @dteStartCheckoutDate and T5.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T2.[ProductGroupID] = @lngGroupID)" & orderString & ""
            End If
        Else
             ' Unlimited form. filterString is spliced directly after WHERE and ahead of the fixed
             ' conditions, so any text there must fit in that position. The inner joins drop
             ' detail lines that have no matching product or order, while missing specie, group or
             ' company rows only yield NULL columns.
             scmdbuf = "SELECT T1.[OrderID], T5.[OrderNo], T5.[OrderAccountID], T5.[OrderedDate], T5.[OrderCheckoutDate], T5.[CompanyID], T6.[CompanyName], T6.[CompanyCode], T2.[ProductGroupID], T4.[ProductGroupDescription], T6.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T2.[ProductGroupID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " & filterString & " (T5.[OrderCheckoutDate] >= @dteStartCheckoutDate and T5.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T2.[ProductGroupID] = @lngGroupID)" & orderString & " "
        End If

        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)


        ' Same pattern as the count query: parameters are added once, then bound by position from
        ' the AV fields.
        If Me.cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
            Me.cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", Data.SqlDbType.DateTime))
            Me.cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", Data.SqlDbType.DateTime))
            Me.cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngGroupID", Data.SqlDbType.Int))
        End If
        Me.cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
        Me.cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
        Me.cmOrdersDetailsSelect2.SetParameter(2, AV10lngGro)
        cmOrdersDetailsSelect2.ErrorMask = ErrorMask.Lock

        ' The copy loop reads columns before its first Read call, so it relies on FetchData
        ' leaving the reader on the first row, with HasMoreRows telling whether that row exists.
        Me.OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData

        ' Each Read moves one row forward. With startRow 20, the reader ends on the 21st row, the
        ' first row of the requested page.
        While (cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0)
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
            startRow -= 1
        End While


        Dim tableCount As Integer = 0
        ' The loop stops when the rows run out or maxRows rows have been copied. With maxRows -1,
        ' tableCount never equals it, so every row is copied. With maxRows 0, nothing is copied.
        While (cmOrdersDetailsSelect2.HasMoreRows AndAlso tableCount <> maxRows)

            ' Column indexes follow the SELECT list order, from 0 for OrderID to 20 for
            ' ItemUnitPrice. Each call also sets the matching IsNull flag.
            Me.m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
            Me.m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderNoIsNull)
            Me.m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderAccountIDIsNull)
            Me.m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)
            Me.m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)
            Me.m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__CompanyIDIsNull)
            Me.m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyNameIsNull)
            ' Trailing spaces are stripped from the company code before it is stored.
            Me.m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__CompanyCodeIsNull).TrimEnd(" "c)
            Me.m_ProductGroupID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__ProductGroupIDIsNull)
            Me.m_ProductGroupDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductGroupDescriptionIsNull)
            Me.m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 10, m__CompanyTruckRunNoIsNull)
            Me.m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__SpecieDescriptionIsNull)
            Me.m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__ProductPLUCodeIsNull)
            Me.m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 13, m__ProductDescriptionIsNull)
            Me.m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 14, m__OrderItemWeightIsNull)
            Me.m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 15, m__OrderItemQuantityIsNull)
            Me.m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 16, m__ProductWeightBasedIsNull)
            Me.m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 17, m__ProductIDIsNull)
            Me.m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 18, m__SpecieCodeIsNull)
            Me.m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 19, m__OrderItemWeightBasedIsNull)
            Me.m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 20, m__ItemUnitPriceIsNull)

			Me.m_ProductGroupID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__ProductGroupIDIsNull)
			Me.m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__ProductPLUCodeIsNull)
			Me.m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 13, m__ProductDescriptionIsNull)
			Me.m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 16, m__ProductWeightBasedIsNull)
			Me.m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 18, m__SpecieCodeIsNull)
			Me.m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__SpecieDescriptionIsNull)
			Me.m_ProductGroupDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductGroupDescriptionIsNull)
			Me.m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderNoIsNull)
			Me.m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderAccountIDIsNull)
			Me.m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)
			Me.m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)
			Me.m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__CompanyIDIsNull)
			Me.m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyNameIsNull)
			Me.m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__CompanyCodeIsNull).TrimEnd(" "c)
			Me.m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 10, m__CompanyTruckRunNoIsNull)
			
			

            ' The line total comes from quantity or from weight, depending on the detail line's
            ' own weight-based flag. For example, quantity 3 at 2.50 gives 7.50, and a
            ' weight-based line of 1.2 at 10.00 gives 12.00.
            If Not m_OrderItemWeightBased Then
				Me.m_ItemTotalPrice = m_OrderItemQuantity * m_ItemUnitPrice
            Else
				Me.m_ItemTotalPrice = m_OrderItemWeight * m_ItemUnitPrice
            End If

            ' Instantiate 
            Me.rowOrdersDetails = Me.AccountingExportGroupProductSet.OrdersDetails.NewOrdersDetailsRow
            ' Populate fixed fields
            rowOrdersDetails("OrderID") = IIf(Me.m__OrderIDIsNull, Convert.DBNull, Me.m_OrderID)
            rowOrdersDetails("OrderNo") = IIf(Me.m__OrderNoIsNull, Convert.DBNull, Me.m_OrderNo)
            rowOrdersDetails("OrderAccountID") = IIf(Me.m__OrderAccountIDIsNull, Convert.DBNull, Me.m_OrderAccountID)
            rowOrdersDetails("OrderedDate") = IIf(Me.m__OrderedDateIsNull, Convert.DBNull, Me.m_OrderedDate)
            rowOrdersDetails("OrderCheckoutDate") = IIf(Me.m__OrderCheckoutDateIsNull, Convert.DBNull, Me.m_OrderCheckoutDate)
            rowOrdersDetails("CompanyID") = IIf(Me.m__CompanyIDIsNull, Convert.DBNull, Me.m_CompanyID)
            rowOrdersDetails("CompanyName") = IIf(Me.m__CompanyNameIsNull, Convert.DBNull, Me.m_CompanyName)
            rowOrdersDetails("CompanyCode") = IIf(Me.m__CompanyCodeIsNull, Convert.DBNull, Me.m_CompanyCode)
            rowOrdersDetails("ProductGroupID") = IIf(Me.m__ProductGroupIDIsNull, Convert.DBNull, Me.m_ProductGroupID)
            rowOrdersDetails("ProductGroupDescription") = IIf(Me.m__ProductGroupDescriptionIsNull, Convert.DBNull, Me.m_ProductGroupDescription)
            rowOrdersDetails("CompanyTruckRunNo") = IIf(Me.m__CompanyTruckRunNoIsNull, Convert.DBNull, Me.m_CompanyTruckRunNo)
            rowOrdersDetails("SpecieDescription") = IIf(Me.m__SpecieDescriptionIsNull, Convert.DBNull, Me.m_SpecieDescription)
            rowOrdersDetails("ProductPLUCode") = IIf(Me.m__ProductPLUCodeIsNull, Convert.DBNull, Me.m_ProductPLUCode)
            rowOrdersDetails("ProductDescription") = IIf(Me.m__ProductDescriptionIsNull, Convert.DBNull, Me.m_ProductDescription)
            ' The total is computed here and set directly, not read from a column.
            rowOrdersDetails.ItemTotalPrice = Me.m_ItemTotalPrice ' Explicitly Set Assignment
            rowOrdersDetails("OrderItemWeight") = IIf(Me.m__OrderItemWeightIsNull, Convert.DBNull, Me.m_OrderItemWeight)
            rowOrdersDetails("OrderItemQuantity") = IIf(Me.m__OrderItemQuantityIsNull, Convert.DBNull, Me.m_OrderItemQuantity)
            rowOrdersDetails("ProductWeightBased") = IIf(Me.m__ProductWeightBasedIsNull, Convert.DBNull, Me.m_ProductWeightBased)
            ' Add this Row to the DataSet
            Me.AddRowOrdersdetails() ' table OrdersDetails.
            ' Counts only copied rows, not skipped ones, so the limit applies to the page alone.
            tableCount += 1
            ' Advances the reader and records whether another row exists, which ends the loop at
            ' the end of the data.
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        End While

        Me.OrdersDetailsSelect2.Close()
        dsDefault.CloseConnection(connOrdersDetailsSelect2)

        Me.Cleanup()
    End Sub

    ''' <summary>
    ''' Disposes the current store and creates a new one from the same connection string. Later
    ''' calls on this instance therefore never reuse a disposed store.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Adds the built row to the table and then calls AcceptChanges. Fetched rows are marked
    ''' Unchanged rather than Added, so the dataset does not see them as pending inserts.
    ''' </summary>
    Private Sub AddRowOrdersdetails()
        AccountingExportGroupProductSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
        rowOrdersDetails.AcceptChanges()
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Setting the filter also precomputes the SQL fragment used by the next fill. Reading it
    ''' returns the raw text that was assigned.
    ''' </summary>
    Public Property Filter() As String Implements RALBETO.IAccountingExportGroupProductDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property


    ''' <summary>
    ''' Starts the sort list empty through the Order property.
    ''' </summary>
    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList()
    End Sub

    ''' <summary>
    ''' The caller can replace the list or add OrderAttribute items to it. The next Fill or FillPage
    ''' rebuilds the ORDER BY clause from it.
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
	''' Maps an Attribute value to its column expression by using the enum value as an index into
	''' attributeNames.
	''' </summary>
	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		Return attributeNames(attribute)		
	End Function

    ''' <summary>
    ''' Entries are listed in the same order as the Attribute enum, 17 in each, because the enum
    ''' value is used as the index. A new enum member needs its expression inserted at the same
    ''' position.
    ''' </summary>
    Private Shared attributeNames() As String = New String() _
    {"T1.[OrderID]", "T5.[OrderNo]", "T5.[OrderAccountID]", "T5.[OrderedDate]", _
     "T5.[OrderCheckoutDate]", "T5.[CompanyID]", "T6.[CompanyName]", "T6.[CompanyCode]", _
     "T2.[ProductGroupID]", "T4.[ProductGroupDescription]", "T6.[CompanyTruckRunNo]", _
     "T3.[SpecieDescription]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", _
     "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]", "T2.[ProductWeightBased]"}
#End Region

#Region "Nested Enums and Classes"

    ''' <summary>
    ''' One sort key. The column expression is resolved when the object is constructed, so the
    ''' stored string is fixed from then on.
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
        ''' Single-argument form that sorts ascending.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Sortable result columns. Their numeric values double as indexes into attributeNames.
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
        ProductGroupID
        ProductGroupDescription
        CompanyTruckRunNo
        SpecieDescription
        ProductPLUCode
        ProductDescription
        OrderItemWeight
        OrderItemQuantity
        ProductWeightBased

    End Enum

#End Region

#Region " Initialization "
    ''' <summary>
    ''' Clears all per-row and per-call state so that values left by an earlier fill cannot leak
    ''' into this one. Fill and FillPage call it before they assign the new criteria.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        ' These placeholders are overwritten by the caller right after Initialize returns.
        AV8dteStar = DateTime.MinValue
        AV9dteEndC = DateTime.MinValue
        AV10lngGro = 0
        m_RecordCount = 0
        scmdbuf = ""
        m__OrderIDIsNull = False
        m_OrderID = Nothing
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__OrderAccountIDIsNull = False
        m_OrderAccountID = ""
        m__OrderedDateIsNull = False
        m_OrderedDate = Nothing
        m__OrderCheckoutDateIsNull = False
        m_OrderCheckoutDate = Nothing
        m__CompanyIDIsNull = False
        m_CompanyID = Nothing
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__CompanyCodeIsNull = False
        m_CompanyCode = ""
        m__ProductGroupIDIsNull = False
        m_ProductGroupID = Nothing
        m__ProductGroupDescriptionIsNull = False
        m_ProductGroupDescription = ""
        m__CompanyTruckRunNoIsNull = False
        m_CompanyTruckRunNo = Nothing
        m__SpecieDescriptionIsNull = False
        m_SpecieDescription = ""
        m__ProductPLUCodeIsNull = False
        m_ProductPLUCode = ""
        m__ProductDescriptionIsNull = False
        m_ProductDescription = ""
        m__OrderItemWeightIsNull = False
        m_OrderItemWeight = Nothing
        m__OrderItemQuantityIsNull = False
        m_OrderItemQuantity = Nothing
        m__ProductWeightBasedIsNull = False
        m_ProductWeightBased = Nothing
        m__ProductIDIsNull = False
        m_ProductID = Nothing
        m__SpecieCodeIsNull = False
        m_SpecieCode = Nothing
        m__OrderItemWeightBasedIsNull = False
        m_OrderItemWeightBased = Nothing
        m__ItemUnitPriceIsNull = False
        m_ItemUnitPrice = Nothing
        m_ItemTotalPrice = Nothing

        ' If no transaction is set, or the stored one no longer has a connection, the adapter
        ' picks up a transaction kept in the thread's named data slot. A transaction started
        ' elsewhere on the same thread is therefore joined automatically.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub
#End Region

#Region "Transaction"

    ''' <summary>
    ''' Assign a transaction before filling to read inside it. Initialize may also replace it with
    ''' the thread's transaction when the current one is missing or has lost its connection.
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


End Class

#End Region 'Data Access Class
