' Loads the line items of one order into the OrdersDetails table of an OrderReportDataSet. Each
' row is flattened with its order, company, address, group, credit reason, employee and product
' details, all taken from one joined SQL Server query. Callers choose the order either directly
' through the typed Fill and FillPage overloads, or by first setting the value of the parameter
' returned by GetFillParameters and then calling a parameterless-id overload. Filter adds a
' condition to the WHERE clause and Order adds an ORDER BY suffix. Every fill resets the per-row
' holder fields in Initialize, builds and runs the SQL in executePrivate, copies each fetched row
' through those fields into a new DataRow, and then replaces the DataStore in Cleanup.
' GetRecordCount runs the same joins as a COUNT so paging callers can size their pages, and Update
' always throws, so the adapter only reads.
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils
''' <summary>
''' Read-only adapter for the order report, usable through IDataAdapter as well as
''' IOrderReportDataAdapter. Inheriting MarshalByRefObject lets an instance be used by reference
''' across application domain boundaries. All per-fill state lives in instance fields that
''' Initialize, executePrivate and Cleanup overwrite, so two fills running at once on one instance
''' would overwrite each other's row values, SQL text and DataStore.
''' </summary>
Public Class OrderReportDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter
    Implements IOrderReportDataAdapter

    ''' <summary>
    ''' Target of the current fill. Every Fill and FillPage overload sets it first, and
    ''' executePrivate and AddRowOrdersdetails add the new rows to its OrdersDetails table.
    ''' </summary>
    Private OrderReportSet As OrderReportDataSet
    ''' <summary>
    ''' Optional caller transaction behind the Transaction property. When it is set, executePrivate
    ''' runs the fill query on that transaction's connection instead of opening its own read-only
    ''' connection.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Raw text last given to Filter; the getter returns it unchanged.
    ''' </summary>
    Private filterCondition As String
    ''' <summary>
    ''' Form of the filter that is actually spliced into both the fill and the count SQL, just after
    ''' WHERE. It stays Nothing until Filter is assigned, and VB string concatenation treats Nothing
    ''' as empty, so the WHERE clause then holds only the order condition.
    ''' </summary>
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' ORDER BY suffix produced by GetOrderString. It is recomputed from Order on every Fill and
    ''' FillPage, so items added to the list after construction take effect on the next fill.
    ''' </summary>
    Private orderString As String
    ''' <summary>
    ''' Backing list for Order. GetOrderString casts every element to OrderAttribute, so any other
    ''' object placed in the list makes the next fill fail with an InvalidCastException.
    ''' </summary>
    Private orderArray As ArrayList
    ''' <summary>
    ''' Created lazily by GetFillParameters. The Fill and FillPage overloads that take no order id
    ''' read the id from its first element and throw ArgumentException while this is still Nothing.
    ''' </summary>
    Dim fillDataParameters() As SqlClient.SqlParameter
    ''' <summary>
    ''' The DataRow being built for the current result row. It is created from the OrdersDetails
    ''' table, filled column by column and then handed to AddRowOrdersdetails.
    ''' </summary>
    Dim rowOrdersDetails As OrderReportDataSet.OrdersDetailsRow
    ''' <summary>
    ''' From here on, each m_ field holds one column of the current result row and each m__...IsNull
    ''' flag records whether that column came back null. executePrivate overwrites them for every
    ''' fetched row, and Initialize resets them to zero, empty or False before each fill.
    ''' </summary>
    Dim m_CompanyStatus As Int16
    Dim m_CompanyTypeID As Int16
    Dim AV8lngOrde As Integer
    ''' <summary>
    ''' Holds the last count computed by GetInternalRecordCount, which also returns it.
    ''' </summary>
    Dim m_RecordCount As Integer
    Dim m_OrderID As Integer
    Dim m_EmployeeID As Integer
    Dim m_CompanyID As Integer
    Dim m_CompanyTruckRunNo As Integer
    Dim m_CompanyDeliveryPriority As Integer
    Dim m_GroupID As Integer
    Dim m_ProductID As Integer
    Dim m_OrderCartonCount As Integer
    Dim m_OrderHookCount As Integer
    Dim m_OrderDetailsID As Integer
    Dim m_SuburbID As Integer
    Dim m_StateID As Integer
    Dim m_CreditReasonID As Integer
    Dim m_ProductTypeID As Integer
    Dim m_ProductPackagingID As Integer
    Dim m_CompanyRebate As Decimal
    Dim m_CompanyDiscount As Decimal
    Dim m_OrderDiscount As Decimal
    Dim m_ProductWeight As Decimal
    Dim m_ItemUnitPrice As Decimal
    Dim m_ItemQuantity As Decimal
    Dim m_OrderItemWeight As Decimal
    Dim m_OrderItemQuantity As Decimal
    ''' <summary>
    ''' Line total derived per row from quantity or weight times unit price. Unlike the other values
    ''' it has no IsNull flag and is always written to the row.
    ''' </summary>
    Dim m_ItemTotalPrice As Decimal
    ''' <summary>
    ''' SQL text assembled by executePrivate for the fill query. Initialize clears it before each
    ''' fill.
    ''' </summary>
    Dim scmdbuf As String
    Dim m_OrderedDate As DateTime
    Dim m_OrderCheckoutDate As DateTime
    Dim m__OrderIDIsNull As Boolean
    Dim m__OrderAccountIDIsNull As Boolean
    Dim m__CreditReasonDescriptionIsNull As Boolean
    Dim m__CreditInvoiceNumIsNull As Boolean
    Dim m__CreditNoteIsNull As Boolean
    Dim m__EmployeeIDIsNull As Boolean
    Dim m__EmployeeFirstNameIsNull As Boolean
    Dim m__EmployeeLastNameIsNull As Boolean
    Dim m__CompanyIDIsNull As Boolean
    Dim m__CompanyCodeIsNull As Boolean
    Dim m__CompanyNameIsNull As Boolean
    Dim m__CompanyAddressIsNull As Boolean
    Dim m__CompanyStatusIsNull As Boolean
    Dim m__CompanyTruckRunNoIsNull As Boolean
    Dim m__CompanyDeliveryPriorityIsNull As Boolean
    Dim m__CompanyCreditDaysIsNull As Boolean
    Dim m__CompanyRebateIsNull As Boolean
    Dim m__CompanyDiscountIsNull As Boolean
    Dim m__CompanyCustomText1IsNull As Boolean
    Dim m__CompanyCustomText2IsNull As Boolean
    Dim m__CompanyCustomText3IsNull As Boolean
    Dim m__CompanyCustomText4IsNull As Boolean
    Dim m__CompanyCustomText5IsNull As Boolean
    Dim m__SuburbNameIsNull As Boolean
    Dim m__SuburbPostcodeIsNull As Boolean
    Dim m__StateNameIsNull As Boolean
    Dim m__CompanyPostalAddressIsNull As Boolean
    Dim m__CompanyTelIsNull As Boolean
    Dim m__CompanyFaxIsNull As Boolean
    Dim m__CompanyEmailAddressIsNull As Boolean
    Dim m__OrderNoIsNull As Boolean
    Dim m__GroupIDIsNull As Boolean
    Dim m__GroupNameIsNull As Boolean
    Dim m__OrderedDateIsNull As Boolean
    Dim m__OrderCheckoutDateIsNull As Boolean
    Dim m__OrderInstructionsIsNull As Boolean
    Dim m__OrderNoteIsNull As Boolean
    Dim m__OrderDiscountIsNull As Boolean
    Dim m__OrderHalfPackagedIsNull As Boolean
    Dim m_OrderHalfPackaged As Boolean
    Dim m__OrderPackagedIsNull As Boolean
    Dim m_OrderPackaged As Boolean
    Dim m__OrderDeliveryIsNull As Boolean
    Dim m_OrderDelivery As Boolean
    Dim m__OrderReadyIsNull As Boolean
    Dim m_OrderReady As Boolean
    Dim m__OrderExportedIsNull As Boolean
    Dim m_OrderExported As Boolean
    Dim m__OrderInactiveIsNull As Boolean
    Dim m_OrderInactive As Boolean
    Dim m__ProductIDIsNull As Boolean
    Dim m__ProductPLUCodeIsNull As Boolean
    Dim m__ProductDescriptionIsNull As Boolean
    Dim m__ProductWeightIsNull As Boolean
    Dim m__CyhperTypeIsNull As Boolean
    Dim m__CompanyTypeDescIsNull As Boolean
    Dim m__ProductTypeIsNull As Boolean
    Dim m__ProductPackagingIsNull As Boolean
    Dim m__ProductTaxIsNull As Boolean
    Dim m_ProductTax As Boolean
    Dim m__ProductCustomText1IsNull As Boolean
    Dim m__ProductCustomText2IsNull As Boolean
    Dim m__ProductCustomerCodeIsNull As Boolean
    Dim m__OrderItemWeightBasedIsNull As Boolean
    Dim m_OrderItemWeightBased As Boolean
    Dim m__OrderItemTypeIsNull As Boolean
    Dim m__ItemUnitPriceIsNull As Boolean
    Dim m__ItemQuantityIsNull As Boolean
    Dim m__OrderItemWeightIsNull As Boolean
    Dim m__OrderItemQuantityIsNull As Boolean
    Dim m__ProductPickIsNull As Boolean
    Dim m_ProductPick As Boolean
    Dim m__PriceChangeReasonIsNull As Boolean
    Dim m__OrderItemNoteIsNull As Boolean
    Dim m__InPickingListIsNull As Boolean
    Dim m_InPickingList As Boolean
    Dim m__OrderCartonCountIsNull As Boolean
    Dim m__OrderHookCountIsNull As Boolean
    Dim m__OrderDetailsIDIsNull As Boolean
    Dim m__SuburbIDIsNull As Boolean
    Dim m__StateIDIsNull As Boolean
    Dim m__CreditReasonIDIsNull As Boolean
    Dim m__ProductTypeIDIsNull As Boolean
    Dim m__ProductPackagingIDIsNull As Boolean
    Dim m__CompanyTypeIDIsNull As Boolean
    Dim m_OrderAccountID As String
    Dim m_CreditReasonDescription As String
    Dim m_CreditInvoiceNum As String
    Dim m_CreditNote As String
    Dim m_EmployeeFirstName As String
    Dim m_EmployeeLastName As String
    Dim m_CompanyCode As String
    Dim m_CompanyName As String
    Dim m_CompanyAddress As String
    Dim m_CompanyCreditDays As String
    Dim m_CompanyCustomText1 As String
    Dim m_CompanyCustomText2 As String
    Dim m_CompanyCustomText3 As String
    Dim m_CompanyCustomText4 As String
    Dim m_CompanyCustomText5 As String
    Dim m_SuburbName As String
    Dim m_SuburbPostcode As String
    Dim m_StateName As String
    Dim m_CompanyPostalAddress As String
    Dim m_CompanyTel As String
    Dim m_CompanyFax As String
    Dim m_CompanyEmailAddress As String
    Dim m_OrderNo As String
    Dim m_GroupName As String
    Dim m_OrderInstructions As String
    Dim m_OrderNote As String
    Dim m_ProductPLUCode As String
    Dim m_ProductDescription As String
    Dim m_CyhperType As String
    Dim m_CompanyTypeDesc As String
    Dim m_ProductType As String
    Dim m_ProductPackaging As String
    Dim m_ProductCustomText1 As String
    Dim m_ProductCustomText2 As String
    Dim m_ProductCustomerCode As String
    Dim m_OrderItemType As String
    Dim m_PriceChangeReason As String
    Dim m_OrderItemNote As String
    ''' <summary>
    ''' Created with Configuration.ConnectionString. Cleanup disposes it after each fill and
    ''' replaces it with a new one.
    ''' </summary>
    Dim dsDefault As DataStore = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    Private currentResourceManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Init_order_Ordersdetails installs an empty sort list, so orderString starts as an empty
    ''' string and queries are unsorted until Order receives items.
    ''' </summary>
    Sub New()
        MyBase.New()
        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub

    ''' <summary>
    ''' Setting this before a fill makes executePrivate share the given transaction's connection.
    ''' The value stays until it is replaced, and Initialize may also assign it from the thread's
    ''' data slot when it is Nothing or has no connection.
    ''' </summary>
    Property Transaction() As IDbTransaction
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
        Get
            Transaction = daCurrentTransaction
        End Get
    End Property

    ''' <summary>
    ''' Exposes the list object itself, so callers normally Add OrderAttribute items to it before
    ''' calling Fill. Assigning Nothing makes the next Fill or FillPage throw in GetOrderString when
    ''' it reads Count.
    ''' </summary>
    Property Order() As ArrayList
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
        Get
            Order = orderArray
        End Get
    End Property

    ''' <summary>
    ''' Turns a list of OrderAttribute items into an ORDER BY clause in list order, with DESC
    ''' appended for descending items. For example, ProductDescription ascending followed by
    ''' ItemUnitPrice descending gives " ORDER BY  T10.[ProductDescription],  T1.[ItemUnitPrice]
    ''' DESC". The column text comes from each item's precomputed OrderAttributeString. A Nothing
    ''' list throws on Count.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim cmd As String = ""
        Dim strComma As String = ""
        ' With an empty list the separator stays empty and the loop does not run, so the result is
        ' an empty string and no ORDER BY is appended to the SQL.
        If ListOrder.Count > 0 Then strComma = " ORDER BY "
        Dim o As OrderAttribute
        For Each o In ListOrder
            ' The first item is preceded by " ORDER BY "; the separator then switches to ", " for
            ' every later item.
            If o.OrderAttributeAscending Then
                cmd = cmd + strComma + " " + o.OrderAttributeString
            Else
                cmd = cmd + strComma + " " + o.OrderAttributeString + " DESC"
            End If
            strComma = ", "
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Always reports Passthrough, and the setter discards any value, so callers cannot change how
    ''' missing mappings are treated.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            MissingMappingAction = System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set
    End Property

    ''' <summary>
    ''' Always reports Ignore, and the setter discards any value. Rows are written into the typed
    ''' OrdersDetails table by column name, not mapped through a schema.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            MissingSchemaAction = System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new, empty DataTableMappingCollection on every get. Mappings added to the returned
    ''' collection are therefore lost, and the fill never consults them.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim collection As New System.Data.Common.DataTableMappingCollection
            TableMappings = collection
        End Get
    End Property

    ''' <summary>
    ''' Does not query the database. It returns the tables already present in the given DataSet, in
    ''' collection order, and ignores schemaType.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        ' For a DataSet with no tables the upper bound is -1, which gives a zero-length array, so
        ' an empty DataSet yields an empty result rather than an error.
        Dim dataTables(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(dataTables, 0)
        FillSchema = dataTables
    End Function

    ''' <summary>
    ''' Writing back is not supported; any call throws InvalidOperationException, so the adapter can
    ''' only read.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
        Throw New InvalidOperationException
    End Function

    ''' <summary>
    ''' The one-element array returned here is the channel for the order id in the IDataAdapter
    ''' route. Callers set element 0's Value and then call Fill(DataSet), or
    ''' Fill(OrderReportDataSet) or the matching FillPage. Later calls return the same array, so a
    ''' value set earlier persists across fills.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim p_lngOrderID As SqlClient.SqlParameter
            ' The name carries no "@" and the parameter is never attached to a command. Only its
            ' Value is used: the parameterless-id overloads parse it into the lngOrderID argument.
            p_lngOrderID = New SqlClient.SqlParameter("lngOrderID", SqlDbType.Int)
            fillDataParameters = New SqlClient.SqlParameter() {p_lngOrderID}
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Loads every line item of order lngOrderID that passes Filter into dataSet.OrdersDetails, in
    ''' Order's sort order. Rows are appended to what the table already holds. The return value is
    ''' always 0, not a row count; GetRecordCount supplies the count.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As OrderReportDataSet, ByVal lngOrderID As Integer) As Integer Implements IOrderReportDataAdapter.Fill
        OrderReportSet = dataSet
        ' Initialize must run before the id is stored, because it zeroes AV8lngOrde and resets all
        ' per-row fields.
        Initialize()
        AV8lngOrde = lngOrderID
        ' Re-reading Order here applies any sort items the caller added since construction or
        ' since the previous fill.
        orderString = GetOrderString(Order)
        Try
            ' startRow 0 with maxRows -1 selects the unpaged branch of executePrivate: no TOP
            ' clause and no row limit.
            executePrivate(0, -1)
        Finally
            ' Finally ensures the DataStore is replaced even when the query or a row assignment
            ' throws, so the next fill or count starts on a fresh DataStore.
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Same as Fill but loads at most maxRows rows after skipping the first startRow rows of the
    ''' sorted, filtered result. Like Fill it always returns 0.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As OrderReportDataSet, ByVal lngOrderID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderReportDataAdapter.FillPage
        OrderReportSet = dataSet
        Initialize()
        AV8lngOrde = lngOrderID
        orderString = GetOrderString(Order)
        Try
            ' executePrivate interprets the pair: a negative maxRows means no limit, startRow 0
            ' means no skipping.
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Returns how many line items of order lngOrderID an unpaged Fill would load, so callers can
    ''' plan FillPage calls. Because Initialize is not called, Transaction is not taken from the
    ''' thread slot here.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal lngOrderID As Integer) As Integer Implements IOrderReportDataAdapter.GetRecordCount
        Return GetInternalRecordCount(lngOrderID)
    End Function

    Private Function GetInternalRecordCount(ByVal lngOrderID As Integer) As Integer
        ' Uses dsDefault as it stands, from construction or the last Cleanup. This method does not
        ' call Cleanup, so the same DataStore is used by the next call.
        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        ' Uses the same joins and order condition as the fill query, so the count equals the rows
        ' an unpaged Fill loads, with Filter applied the same way. This method always opens
        ' its own read-only connection and does not use Transaction. Because of the INNER JOINs, a
        ' line item whose order, employee, product, product type or packaging row is missing is
        ' not counted. Missing company, suburb, state, company type, group or credit reason rows
        ' do not drop it.
        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM ((((((((((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [CreditReason] T3 ON T3.[CreditReasonID] = T2.[CreditReasonID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T2.[CompanyID]) LEFT JOIN [Suburb] T5 ON T5.[SuburbID] = T4.[SuburbID]) LEFT JOIN [State] T6 ON T6.[StateID] = T4.[StateID]) LEFT JOIN [CompanyType] T7 ON T7.[CompanyTypeID] = T4.[CompanyTypeID]) LEFT JOIN [Group] T8 ON T8.[GroupID] = T4.[GroupID]) INNER JOIN [Employee] T9 ON T9.[EmployeeID] = T2.[EmployeeID]) INNER JOIN [Product] T10 ON T10.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T11 ON T11.[ProductTypeID] = T10.[ProductTypeID]) INNER JOIN [ProductPackaging] T12 ON T12.[ProductPackagingID] = T10.[ProductPackagingID]) WHERE " + filterString + " T1.[OrderID] = @lngOrderID ", False)
        ' The single @lngOrderID parameter is added only when the command has none, so a command
        ' that already carries it does not get a duplicate.
        If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngOrderID", SqlDbType.Int))
        ' Index 0 is the parameter added just above, bound to the lngOrderID argument rather than
        ' to AV8lngOrde.
        cmOrdersDetailsSelect1.SetParameter(0, lngOrderID)
        cmOrdersDetailsSelect1.ErrorMask = Deklarit.Data.ErrorMask.NoError
        OrdersDetailsSelect1 = Nothing
        Try
            OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()
            ' A null first column is reported as 0; otherwise the first column of the first row is
            ' read as the count.
            If OrdersDetailsSelect1.IsDBNull(0) Then
                m_RecordCount = 0
            Else
                m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
            End If
        Finally
            ' The reader is closed only if FetchData returned one, and the connection is handed
            ' back to the DataStore even when the fetch or read throws.
            If Not OrdersDetailsSelect1 Is Nothing Then OrdersDetailsSelect1.Close()
            dsDefault.CloseConnection(connOrdersDetailsSelect1)
        End Try
        Return m_RecordCount

    End Function

    ''' <summary>
    ''' IDataAdapter entry point. It needs the order id set beforehand on
    ''' GetFillParameters()(0).Value and throws ArgumentException if GetFillParameters has never
    ''' been called.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IOrderReportDataAdapter.Fill, IDataAdapter.Fill
        ' A typed OrderReportDataSet is filled directly, so its OrdersDetails table receives the
        ' rows in place.
        OrderReportSet = TryCast(dataSet, OrderReportDataSet)
        If Not OrderReportSet Is Nothing Then
            Return Fill(OrderReportSet)
        Else
            ' For any other DataSet, a temporary typed set is filled and then merged in. The
            ' caller's DataSet thus receives an OrdersDetails table with the typed schema plus the
            ' rows, under the DataSet's normal Merge rules.
            OrderReportSet = New OrderReportDataSet
            Fill(OrderReportSet)
            dataSet.Merge(OrderReportSet)
        End If
        ' Both branches report 0, matching the typed overloads.
        Return 0
    End Function

    ''' <summary>
    ''' Paged counterpart of Fill(DataSet). It also needs the id on the fill parameter and merges
    ''' into untyped DataSets the same way.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderReportDataAdapter.FillPage
        OrderReportSet = TryCast(dataSet, OrderReportDataSet)
        If Not OrderReportSet Is Nothing Then
            Return FillPage(OrderReportSet, startRow, maxRows)
        Else
            OrderReportSet = New OrderReportDataSet
            FillPage(OrderReportSet, startRow, maxRows)
            dataSet.Merge(OrderReportSet)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Reads the order id from the fill parameter and delegates to Fill(dataSet, id). Without a
    ''' prior GetFillParameters call there is no id, hence the ArgumentException.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As OrderReportDataSet) As Integer Implements IOrderReportDataAdapter.Fill
        If Not fillDataParameters Is Nothing Then
            ' The Value is converted through its string form: 42 becomes "42" and then 42. A Value
            ' of Nothing throws NullReferenceException, and text such as "abc" throws
            ' FormatException before any query runs.
            Fill(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString))
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Paged form of the fill-parameter route. It parses the id the same way and then calls
    ''' FillPage(dataSet, id, startRow, maxRows).
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As OrderReportDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderReportDataAdapter.FillPage
        If Not fillDataParameters Is Nothing Then
            FillPage(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString), startRow, maxRows)
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function

    ''' <summary>
    ''' The Select1 connection, command and reader serve only the COUNT query in
    ''' GetInternalRecordCount.
    ''' </summary>
    Private connOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyConnection
    Private cmOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyCommand
    Private OrdersDetailsSelect1 As System.Data.IDataReader

    ''' <summary>
    ''' The Select2 connection, command and reader serve only the fill query in executePrivate. They
    ''' are assigned on every call and closed at its end.
    ''' </summary>
    Private connOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyConnection
    Private cmOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyCommand
    Private OrdersDetailsSelect2 As System.Data.IDataReader

    ''' <summary>
    ''' Builds the fill SQL, binds AV8lngOrde, skips startRow rows and turns up to maxRows rows into
    ''' OrdersDetails rows. It relies on Initialize having run and on OrderReportSet, AV8lngOrde and
    ''' orderString being set, as Fill and FillPage do before calling it. It calls Cleanup itself
    ''' once the rows are loaded.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' Initialize transaction if present

        If Not daCurrentTransaction Is Nothing Then
            ' With a caller transaction, the query runs on that transaction's connection and
            ' inside it, so it can see rows written earlier in the same transaction.
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            ' Without a transaction the DataStore supplies its own read-only connection, which is
            ' handed back through CloseConnection after the loop.
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
        End If

        ' Create SQL text for command

        If Not (maxRows < 0) Then
            ' Three shapes of SQL: a negative maxRows gives no TOP (used by Fill), startRow 0
            ' gives TOP maxRows, and otherwise TOP startRow+maxRows. maxRows 0 yields TOP 0, and
            ' the loop below also stops at once because intRowCount 0 equals maxRows 0. Without
            ' Order items, which rows TOP keeps and skips depends on SQL Server's own row order.
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " + maxRows.ToString()
                ' The selected column list fixes the reader ordinals 0 to 74 used in the loop
                ' below, and positions 0 to 68 also match the Attribute enum. Adding, removing or
                ' moving a column here means renumbering every Db.Get call, in all three SQL
                ' variants.
                scmdbuf = scmdbuf + "  T1.[OrderID], T2.[OrderAccountID], T3.[CreditReasonDescription], T2.[CreditInvoiceNum], T2.[CreditNote], T2.[EmployeeID], T9.[EmployeeFirstName], T9.[EmployeeLastName], T2.[CompanyID], T4.[CompanyCode], T4.[CompanyName], T4.[CompanyAddress], T4.[CompanyStatus], T4.[CompanyTruckRunNo], T4.[CompanyDeliveryPriority], T4.[CompanyCreditDays], T4.[CompanyRebate], T4.[CompanyDiscount], T4.[CompanyCustomText1], T4.[CompanyCustomText2], T4.[CompanyCustomText3], T4.[CompanyCustomText4], T4.[CompanyCustomText5], T5.[SuburbName], T5.[SuburbPostcode], T6.[StateName], T4.[CompanyPostalAddress], T4.[CompanyTel], T4.[CompanyFax], T4.[CompanyEmailAddress], T2.[OrderNo], T4.[GroupID], T8.[GroupName], T2.[OrderedDate], T2.[OrderCheckoutDate], T2.[OrderInstructions], T2.[OrderNote], T2.[OrderDiscount], T2.[OrderHalfPackaged], T2.[OrderPackaged], T2.[OrderDelivery], T2.[OrderReady], T2.[OrderExported], T2.[OrderInactive], T1.[ProductID], T10.[ProductPLUCode], T10.[ProductDescription], T10.[ProductWeight], T10.[CyhperType], T7.[CompanyTypeDesc], T11.[ProductType], T12.[ProductPackaging], T10.[ProductTax], T10.[ProductCustomText1], T10.[ProductCustomText2], T10.[ProductCustomerCode], T1.[OrderItemWeightBased], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[ProductPick], T1.[PriceChangeReason], T1.[OrderItemNote], T1.[InPickingList], T2.[OrderCartonCount], T2.[OrderHookCount], T1.[OrderDetailsID], T4.[SuburbID], T4.[StateID], T2.[CreditReasonID], T10.[ProductTypeID], T10.[ProductPackagingID], T4.[CompanyTypeID] FROM ((((((((((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [CreditReason] T3 ON T3.[CreditReasonID] = T2.[CreditReasonID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T2.[CompanyID]) LEFT"
                scmdbuf = scmdbuf + " JOIN [Suburb] T5 ON T5.[SuburbID] = T4.[SuburbID]) LEFT JOIN [State] T6 ON T6.[StateID] = T4.[StateID]) LEFT JOIN [CompanyType] T7 ON T7.[CompanyTypeID] = T4.[CompanyTypeID]) LEFT JOIN [Group] T8 ON T8.[GroupID] = T4.[GroupID]) INNER JOIN [Employee] T9 ON T9.[EmployeeID] = T2.[EmployeeID]) INNER JOIN [Product] T10 ON T10.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T11 ON T11.[ProductTypeID] = T10.[ProductTypeID]) INNER JOIN [ProductPackaging] T12 ON T12.[ProductPackagingID] = T10.[ProductPackagingID]) WHERE "
                ' filterString sits directly after WHERE and before the order condition, so it
                ' must be complete T-SQL that joins onto it and may only refer to the aliases T1
                ' to T12 defined in these joins.
                scmdbuf = scmdbuf + filterString + " T1.[OrderID] = @lngOrderID" + orderString + ""
            Else
                ' Skipping happens on the client, so the server must return the skipped rows too.
                ' For startRow 20 and maxRows 10 this gives TOP 30: rows 1 to 20 are read past and
                ' rows 21 to 30 are loaded. If startRow + maxRows exceeds Integer.MaxValue, the
                ' addition overflows before any query runs.
                scmdbuf = "SELECT TOP " + (startRow + maxRows).ToString()
                scmdbuf = scmdbuf + "  T1.[OrderID], T2.[OrderAccountID], T3.[CreditReasonDescription], T2.[CreditInvoiceNum], T2.[CreditNote], T2.[EmployeeID], T9.[EmployeeFirstName], T9.[EmployeeLastName], T2.[CompanyID], T4.[CompanyCode], T4.[CompanyName], T4.[CompanyAddress], T4.[CompanyStatus], T4.[CompanyTruckRunNo], T4.[CompanyDeliveryPriority], T4.[CompanyCreditDays], T4.[CompanyRebate], T4.[CompanyDiscount], T4.[CompanyCustomText1], T4.[CompanyCustomText2], T4.[CompanyCustomText3], T4.[CompanyCustomText4], T4.[CompanyCustomText5], T5.[SuburbName], T5.[SuburbPostcode], T6.[StateName], T4.[CompanyPostalAddress], T4.[CompanyTel], T4.[CompanyFax], T4.[CompanyEmailAddress], T2.[OrderNo], T4.[GroupID], T8.[GroupName], T2.[OrderedDate], T2.[OrderCheckoutDate], T2.[OrderInstructions], T2.[OrderNote], T2.[OrderDiscount], T2.[OrderHalfPackaged], T2.[OrderPackaged], T2.[OrderDelivery], T2.[OrderReady], T2.[OrderExported], T2.[OrderInactive], T1.[ProductID], T10.[ProductPLUCode], T10.[ProductDescription], T10.[ProductWeight], T10.[CyhperType], T7.[CompanyTypeDesc], T11.[ProductType], T12.[ProductPackaging], T10.[ProductTax], T10.[ProductCustomText1], T10.[ProductCustomText2], T10.[ProductCustomerCode], T1.[OrderItemWeightBased], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[ProductPick], T1.[PriceChangeReason], T1.[OrderItemNote], T1.[InPickingList], T2.[OrderCartonCount], T2.[OrderHookCount], T1.[OrderDetailsID], T4.[SuburbID], T4.[StateID], T2.[CreditReasonID], T10.[ProductTypeID], T10.[ProductPackagingID], T4.[CompanyTypeID] FROM ((((((((((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [CreditReason] T3 ON T3.[CreditReasonID] = T2.[CreditReasonID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T2.[CompanyID]) LEFT"
                scmdbuf = scmdbuf + " JOIN [Suburb] T5 ON T5.[SuburbID] = T4.[SuburbID]) LEFT JOIN [State] T6 ON T6.[StateID] = T4.[StateID]) LEFT JOIN [CompanyType] T7 ON T7.[CompanyTypeID] = T4.[CompanyTypeID]) LEFT JOIN [Group] T8 ON T8.[GroupID] = T4.[GroupID]) INNER JOIN [Employee] T9 ON T9.[EmployeeID] = T2.[EmployeeID]) INNER JOIN [Product] T10 ON T10.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T11 ON T11.[ProductTypeID] = T10.[ProductTypeID]) INNER JOIN [ProductPackaging] T12 ON T12.[ProductPackagingID] = T10.[ProductPackagingID]) WHERE "
                scmdbuf = scmdbuf + filterString + " T1.[OrderID] = @lngOrderID" + orderString + ""
            End If
        Else
            ' Unpaged form used by Fill: every matching row is returned and the loop limit never
            ' triggers.
            scmdbuf = ""

            scmdbuf = scmdbuf & "SELECT T1.[OrderID], T2.[OrderAccountID], T3.[CreditReasonDescription], T2.[CreditInvoiceNum], T2.[CreditNote], T2.[EmployeeID], T9.[EmployeeFirstName], T9.[EmployeeLastName], T2.[CompanyID], T4.[CompanyCode], T4.[CompanyName], T4.[CompanyAddress], T4.[CompanyStatus], T4.[CompanyTruckRunNo], T4.[CompanyDeliveryPriority], T4.[CompanyCreditDays], T4.[CompanyRebate], T4.[CompanyDiscount], T4.[CompanyCustomText1], T4.[CompanyCustomText2], T4.[CompanyCustomText3], T4.[CompanyCustomText4], T4.[CompanyCustomText5], T5.[SuburbName], T5.[SuburbPostcode], T6.[StateName], T4.[CompanyPostalAddress], T4.[CompanyTel], T4.[CompanyFax], T4.[CompanyEmailAddress], T2.[OrderNo], T4.[GroupID], T8.[GroupName], T2.[OrderedDate], T2.[OrderCheckoutDate], T2.[OrderInstructions], T2.[OrderNote], T2.[OrderDiscount], T2.[OrderHalfPackaged], T2.[OrderPackaged], T2.[OrderDelivery], T2.[OrderReady], T2.[OrderExported], T2.[OrderInactive], T1.[ProductID], T10.[ProductPLUCode], T10.[ProductDescription], T10.[ProductWeight], T10.[CyhperType], T7.[CompanyTypeDesc], T11.[ProductType], T12.[ProductPackaging], T10.[ProductTax], T10.[ProductCustomText1], T10.[ProductCustomText2], T10.[ProductCustomerCode], T1.[OrderItemWeightBased], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[ProductPick], T1.[PriceChangeReason], T1.[OrderItemNote], T1.[InPickingList], T2.[OrderCartonCount], T2.[OrderHookCount], T1.[OrderDetailsID], T4.[SuburbID], T4.[StateID], T2.[CreditReasonID], T10.[ProductTypeID], T10.[ProductPackagingID], T4.[CompanyTypeID] FROM ((((((((((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [CreditReason] T3 ON T3.[CreditReasonID] = T2.[CreditReasonID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T2.[CompanyID])"
            scmdbuf = scmdbuf & " LEFT JOIN [Suburb] T5 ON T5.[SuburbID] = T4.[SuburbID]) LEFT JOIN [State] T6 ON T6.[StateID] = T4.[StateID]) LEFT JOIN [CompanyType] T7 ON T7.[CompanyTypeID] = T4.[CompanyTypeID]) LEFT JOIN [Group] T8 ON T8.[GroupID] = T4.[GroupID]) INNER JOIN [Employee] T9 ON T9.[EmployeeID] = T2.[EmployeeID]) INNER JOIN [Product] T10 ON T10.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T11 ON T11.[ProductTypeID] = T10.[ProductTypeID]) INNER JOIN [ProductPackaging] T12 ON T12.[ProductPackagingID] = T10.[ProductPackagingID]) WHERE "
            ' The trailing space after orderString is the only textual difference from the paged
            ' variants' endings and has no effect on the query.
            scmdbuf = scmdbuf & filterString & " T1.[OrderID] = @lngOrderID" & orderString & " "
        End If
        ' The SQL text is rebuilt on every call because filterString, orderString and the TOP
        ' value can all change between fills.
        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)

        ' Ensure enough parameters are present

        If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngOrderID", SqlDbType.Int))

        ' Set parameters

        cmOrdersDetailsSelect2.SetParameter(0, AV8lngOrde)

        ' Execute the fetch

        cmOrdersDetailsSelect2.ErrorMask = Deklarit.Data.ErrorMask.NoError
        ' The loop body reads fields before it ever calls Read, so this code depends on FetchData
        ' leaving the first result row current and HasMoreRows set to match.
        OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()

        ' Skip over the rows before the start row

        While cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
            ' Each Read moves one row on, so after startRow reads the row with 1-based number
            ' startRow+1 is current. If the result runs out first, HasMoreRows turns False and
            ' nothing is loaded. A negative startRow skips nothing.
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
            startRow = startRow - 1
        End While

        ' Loop over result set until all rows returned or logical end of file reached

        Dim intRowCount As Integer = 0
        ' With maxRows -1 the count can never equal it, so the loop runs until the reader is
        ' exhausted. With maxRows 10 it stops after ten rows even when the reader still has more.
        While cmOrdersDetailsSelect2.HasMoreRows AndAlso (Not intRowCount = maxRows)
            ' Each read takes its column by ordinal from the SELECT list and is passed the
            ' matching IsNull flag field, which the row-building step below uses to choose between
            ' DBNull and the value.
            m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
            m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderAccountIDIsNull)
            m_CreditReasonDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__CreditReasonDescriptionIsNull)
            m_CreditInvoiceNum = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__CreditInvoiceNumIsNull)
            m_CreditNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__CreditNoteIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__EmployeeIDIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__EmployeeLastNameIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__CompanyIDIsNull)
            ' Trailing spaces are removed from the company code, for example "AB  " becomes "AB",
            ' so padded stored values reach the report without padding.
            m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__CompanyCodeIsNull).TrimEnd(" "c)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__CompanyNameIsNull)
            m_CompanyAddress = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__CompanyAddressIsNull)
            ' CompanyStatus, and CompanyTypeID at ordinal 74, are read as 16-bit integers to match
            ' their Int16 fields; the other ids are read as 32-bit.
            m_CompanyStatus = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 12, m__CompanyStatusIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 13, m__CompanyTruckRunNoIsNull)
            m_CompanyDeliveryPriority = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 14, m__CompanyDeliveryPriorityIsNull)
            m_CompanyCreditDays = dsDefault.Db.GetString(OrdersDetailsSelect2, 15, m__CompanyCreditDaysIsNull)
            m_CompanyRebate = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 16, m__CompanyRebateIsNull)
            m_CompanyDiscount = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 17, m__CompanyDiscountIsNull)
            m_CompanyCustomText1 = dsDefault.Db.GetString(OrdersDetailsSelect2, 18, m__CompanyCustomText1IsNull)
            m_CompanyCustomText2 = dsDefault.Db.GetString(OrdersDetailsSelect2, 19, m__CompanyCustomText2IsNull)
            m_CompanyCustomText3 = dsDefault.Db.GetString(OrdersDetailsSelect2, 20, m__CompanyCustomText3IsNull)
            m_CompanyCustomText4 = dsDefault.Db.GetString(OrdersDetailsSelect2, 21, m__CompanyCustomText4IsNull)
            m_CompanyCustomText5 = dsDefault.Db.GetString(OrdersDetailsSelect2, 22, m__CompanyCustomText5IsNull)
            m_SuburbName = dsDefault.Db.GetString(OrdersDetailsSelect2, 23, m__SuburbNameIsNull)
            m_SuburbPostcode = dsDefault.Db.GetString(OrdersDetailsSelect2, 24, m__SuburbPostcodeIsNull)
            m_StateName = dsDefault.Db.GetString(OrdersDetailsSelect2, 25, m__StateNameIsNull)
            m_CompanyPostalAddress = dsDefault.Db.GetString(OrdersDetailsSelect2, 26, m__CompanyPostalAddressIsNull)
            m_CompanyTel = dsDefault.Db.GetString(OrdersDetailsSelect2, 27, m__CompanyTelIsNull)
            m_CompanyFax = dsDefault.Db.GetString(OrdersDetailsSelect2, 28, m__CompanyFaxIsNull)
            m_CompanyEmailAddress = dsDefault.Db.GetString(OrdersDetailsSelect2, 29, m__CompanyEmailAddressIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 30, m__OrderNoIsNull)
            m_GroupID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 31, m__GroupIDIsNull)
            m_GroupName = dsDefault.Db.GetString(OrdersDetailsSelect2, 32, m__GroupNameIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 33, m__OrderedDateIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 34, m__OrderCheckoutDateIsNull)
            m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 35, m__OrderInstructionsIsNull)
            m_OrderNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 36, m__OrderNoteIsNull)
            m_OrderDiscount = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 37, m__OrderDiscountIsNull)
            m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 38, m__OrderHalfPackagedIsNull)
            m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 39, m__OrderPackagedIsNull)
            m_OrderDelivery = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 40, m__OrderDeliveryIsNull)
            m_OrderReady = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 41, m__OrderReadyIsNull)
            m_OrderExported = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 42, m__OrderExportedIsNull)
            m_OrderInactive = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 43, m__OrderInactiveIsNull)
            m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 44, m__ProductIDIsNull)
            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 45, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 46, m__ProductDescriptionIsNull)
            m_ProductWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 47, m__ProductWeightIsNull)
            m_CyhperType = dsDefault.Db.GetString(OrdersDetailsSelect2, 48, m__CyhperTypeIsNull)
            m_CompanyTypeDesc = dsDefault.Db.GetString(OrdersDetailsSelect2, 49, m__CompanyTypeDescIsNull)
            m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 50, m__ProductTypeIsNull)
            m_ProductPackaging = dsDefault.Db.GetString(OrdersDetailsSelect2, 51, m__ProductPackagingIsNull)
            m_ProductTax = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 52, m__ProductTaxIsNull)
            m_ProductCustomText1 = dsDefault.Db.GetString(OrdersDetailsSelect2, 53, m__ProductCustomText1IsNull)
            m_ProductCustomText2 = dsDefault.Db.GetString(OrdersDetailsSelect2, 54, m__ProductCustomText2IsNull)
            m_ProductCustomerCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 55, m__ProductCustomerCodeIsNull)
            m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 56, m__OrderItemWeightBasedIsNull)
            m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 57, m__OrderItemTypeIsNull)
            m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 58, m__ItemUnitPriceIsNull)
            m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 59, m__ItemQuantityIsNull)
            m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 60, m__OrderItemWeightIsNull)
            m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 61, m__OrderItemQuantityIsNull)
            m_ProductPick = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 62, m__ProductPickIsNull)
            m_PriceChangeReason = dsDefault.Db.GetString(OrdersDetailsSelect2, 63, m__PriceChangeReasonIsNull)
            m_OrderItemNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 64, m__OrderItemNoteIsNull)
            m_InPickingList = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 65, m__InPickingListIsNull)
            m_OrderCartonCount = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 66, m__OrderCartonCountIsNull)
            m_OrderHookCount = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 67, m__OrderHookCountIsNull)
            m_OrderDetailsID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 68, m__OrderDetailsIDIsNull)
            m_SuburbID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 69, m__SuburbIDIsNull)
            m_StateID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 70, m__StateIDIsNull)
            m_CreditReasonID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 71, m__CreditReasonIDIsNull)
            m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 72, m__ProductTypeIDIsNull)
            m_ProductPackagingID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 73, m__ProductPackagingIDIsNull)
            m_CompanyTypeID = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 74, m__CompanyTypeIDIsNull)
            ' A second pass reads the order, company, lookup, employee and product columns again
            ' by the same ordinals. The reader has not moved in between, so the fields end up with
            ' the values read above.
            m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderAccountIDIsNull)
            m_CreditInvoiceNum = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__CreditInvoiceNumIsNull)
            m_CreditNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__CreditNoteIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__EmployeeIDIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__CompanyIDIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 30, m__OrderNoIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 33, m__OrderedDateIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 34, m__OrderCheckoutDateIsNull)
            m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 35, m__OrderInstructionsIsNull)
            m_OrderNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 36, m__OrderNoteIsNull)
            m_OrderDiscount = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 37, m__OrderDiscountIsNull)
            m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 38, m__OrderHalfPackagedIsNull)
            m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 39, m__OrderPackagedIsNull)
            m_OrderDelivery = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 40, m__OrderDeliveryIsNull)
            m_OrderReady = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 41, m__OrderReadyIsNull)
            m_OrderExported = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 42, m__OrderExportedIsNull)
            m_OrderInactive = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 43, m__OrderInactiveIsNull)
            m_OrderCartonCount = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 66, m__OrderCartonCountIsNull)
            m_OrderHookCount = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 67, m__OrderHookCountIsNull)
            m_CreditReasonID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 71, m__CreditReasonIDIsNull)
            m_CreditReasonDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__CreditReasonDescriptionIsNull)
            m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__CompanyCodeIsNull).TrimEnd(" "c)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__CompanyNameIsNull)
            m_CompanyAddress = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__CompanyAddressIsNull)
            m_CompanyStatus = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 12, m__CompanyStatusIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 13, m__CompanyTruckRunNoIsNull)
            m_CompanyDeliveryPriority = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 14, m__CompanyDeliveryPriorityIsNull)
            m_CompanyCreditDays = dsDefault.Db.GetString(OrdersDetailsSelect2, 15, m__CompanyCreditDaysIsNull)
            m_CompanyRebate = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 16, m__CompanyRebateIsNull)
            m_CompanyDiscount = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 17, m__CompanyDiscountIsNull)
            m_CompanyCustomText1 = dsDefault.Db.GetString(OrdersDetailsSelect2, 18, m__CompanyCustomText1IsNull)
            m_CompanyCustomText2 = dsDefault.Db.GetString(OrdersDetailsSelect2, 19, m__CompanyCustomText2IsNull)
            m_CompanyCustomText3 = dsDefault.Db.GetString(OrdersDetailsSelect2, 20, m__CompanyCustomText3IsNull)
            m_CompanyCustomText4 = dsDefault.Db.GetString(OrdersDetailsSelect2, 21, m__CompanyCustomText4IsNull)
            m_CompanyCustomText5 = dsDefault.Db.GetString(OrdersDetailsSelect2, 22, m__CompanyCustomText5IsNull)
            m_CompanyPostalAddress = dsDefault.Db.GetString(OrdersDetailsSelect2, 26, m__CompanyPostalAddressIsNull)
            m_CompanyTel = dsDefault.Db.GetString(OrdersDetailsSelect2, 27, m__CompanyTelIsNull)
            m_CompanyFax = dsDefault.Db.GetString(OrdersDetailsSelect2, 28, m__CompanyFaxIsNull)
            m_CompanyEmailAddress = dsDefault.Db.GetString(OrdersDetailsSelect2, 29, m__CompanyEmailAddressIsNull)
            m_GroupID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 31, m__GroupIDIsNull)
            m_SuburbID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 69, m__SuburbIDIsNull)
            m_StateID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 70, m__StateIDIsNull)
            m_CompanyTypeID = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 74, m__CompanyTypeIDIsNull)
            m_SuburbName = dsDefault.Db.GetString(OrdersDetailsSelect2, 23, m__SuburbNameIsNull)
            m_SuburbPostcode = dsDefault.Db.GetString(OrdersDetailsSelect2, 24, m__SuburbPostcodeIsNull)
            m_StateName = dsDefault.Db.GetString(OrdersDetailsSelect2, 25, m__StateNameIsNull)
            m_CompanyTypeDesc = dsDefault.Db.GetString(OrdersDetailsSelect2, 49, m__CompanyTypeDescIsNull)
            m_GroupName = dsDefault.Db.GetString(OrdersDetailsSelect2, 32, m__GroupNameIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__EmployeeLastNameIsNull)
            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 45, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 46, m__ProductDescriptionIsNull)
            m_ProductWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 47, m__ProductWeightIsNull)
            m_CyhperType = dsDefault.Db.GetString(OrdersDetailsSelect2, 48, m__CyhperTypeIsNull)
            m_ProductTax = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 52, m__ProductTaxIsNull)
            m_ProductCustomText1 = dsDefault.Db.GetString(OrdersDetailsSelect2, 53, m__ProductCustomText1IsNull)
            m_ProductCustomText2 = dsDefault.Db.GetString(OrdersDetailsSelect2, 54, m__ProductCustomText2IsNull)
            m_ProductCustomerCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 55, m__ProductCustomerCodeIsNull)
            m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 72, m__ProductTypeIDIsNull)
            m_ProductPackagingID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 73, m__ProductPackagingIDIsNull)
            m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 50, m__ProductTypeIsNull)
            m_ProductPackaging = dsDefault.Db.GetString(OrdersDetailsSelect2, 51, m__ProductPackagingIsNull)

            ' Fill DataRow from variable list

            If Not m_OrderItemWeightBased Then
                m_ItemTotalPrice = Decimal.Multiply(Me.m_OrderItemQuantity, Me.m_ItemUnitPrice)
            Else
                m_ItemTotalPrice = Decimal.Multiply(Me.m_OrderItemWeight, Me.m_ItemUnitPrice)
            End If

            ' NewOrdersDetailsRow creates a detached row with the table's schema. It joins the
            ' table only when AddRowOrdersdetails is called after all columns are set.
            rowOrdersDetails = OrderReportSet.OrdersDetails.NewOrdersDetailsRow
            ' IIf evaluates both branches and returns Object. Null columns become DBNull, and
            ' other values are boxed and converted by the typed column on assignment.
            rowOrdersDetails.Item("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
            rowOrdersDetails.Item("OrderAccountID") = IIf(m__OrderAccountIDIsNull, Convert.DBNull, m_OrderAccountID)
            rowOrdersDetails.Item("CreditReasonDescription") = IIf(m__CreditReasonDescriptionIsNull, Convert.DBNull, m_CreditReasonDescription)
            rowOrdersDetails.Item("CreditInvoiceNum") = IIf(m__CreditInvoiceNumIsNull, Convert.DBNull, m_CreditInvoiceNum)
            rowOrdersDetails.Item("CreditNote") = IIf(m__CreditNoteIsNull, Convert.DBNull, m_CreditNote)
            rowOrdersDetails.Item("EmployeeID") = IIf(m__EmployeeIDIsNull, Convert.DBNull, m_EmployeeID)
            rowOrdersDetails.Item("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, Convert.DBNull, m_EmployeeFirstName)
            rowOrdersDetails.Item("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, Convert.DBNull, m_EmployeeLastName)
            rowOrdersDetails.Item("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)
            rowOrdersDetails.Item("CompanyCode") = IIf(m__CompanyCodeIsNull, Convert.DBNull, m_CompanyCode)
            rowOrdersDetails.Item("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
            rowOrdersDetails.Item("CompanyAddress") = IIf(m__CompanyAddressIsNull, Convert.DBNull, m_CompanyAddress)
            ' The Int16 status is stored as read. The typed column decides whether the boxed Int16
            ' is accepted as is or converted.
            rowOrdersDetails.Item("CompanyStatus") = IIf(m__CompanyStatusIsNull, Convert.DBNull, m_CompanyStatus)
            rowOrdersDetails.Item("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, Convert.DBNull, m_CompanyTruckRunNo)
            rowOrdersDetails.Item("CompanyDeliveryPriority") = IIf(m__CompanyDeliveryPriorityIsNull, Convert.DBNull, m_CompanyDeliveryPriority)
            rowOrdersDetails.Item("CompanyCreditDays") = IIf(m__CompanyCreditDaysIsNull, Convert.DBNull, m_CompanyCreditDays)
            rowOrdersDetails.Item("CompanyRebate") = IIf(m__CompanyRebateIsNull, Convert.DBNull, m_CompanyRebate)
            rowOrdersDetails.Item("CompanyDiscount") = IIf(m__CompanyDiscountIsNull, Convert.DBNull, m_CompanyDiscount)
            rowOrdersDetails.Item("CompanyCustomText1") = IIf(m__CompanyCustomText1IsNull, Convert.DBNull, m_CompanyCustomText1)
            rowOrdersDetails.Item("CompanyCustomText2") = IIf(m__CompanyCustomText2IsNull, Convert.DBNull, m_CompanyCustomText2)
            rowOrdersDetails.Item("CompanyCustomText3") = IIf(m__CompanyCustomText3IsNull, Convert.DBNull, m_CompanyCustomText3)
            rowOrdersDetails.Item("CompanyCustomText4") = IIf(m__CompanyCustomText4IsNull, Convert.DBNull, m_CompanyCustomText4)
            rowOrdersDetails.Item("CompanyCustomText5") = IIf(m__CompanyCustomText5IsNull, Convert.DBNull, m_CompanyCustomText5)
            rowOrdersDetails.Item("SuburbName") = IIf(m__SuburbNameIsNull, Convert.DBNull, m_SuburbName)
            rowOrdersDetails.Item("SuburbPostcode") = IIf(m__SuburbPostcodeIsNull, Convert.DBNull, m_SuburbPostcode)
            rowOrdersDetails.Item("StateName") = IIf(m__StateNameIsNull, Convert.DBNull, m_StateName)
            rowOrdersDetails.Item("CompanyPostalAddress") = IIf(m__CompanyPostalAddressIsNull, Convert.DBNull, m_CompanyPostalAddress)
            rowOrdersDetails.Item("CompanyTel") = IIf(m__CompanyTelIsNull, Convert.DBNull, m_CompanyTel)
            rowOrdersDetails.Item("CompanyFax") = IIf(m__CompanyFaxIsNull, Convert.DBNull, m_CompanyFax)
            rowOrdersDetails.Item("CompanyEmailAddress") = IIf(m__CompanyEmailAddressIsNull, Convert.DBNull, m_CompanyEmailAddress)
            rowOrdersDetails.Item("CompanyRebate") = IIf(m__CompanyRebateIsNull, Convert.DBNull, m_CompanyRebate)
            rowOrdersDetails.Item("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
            rowOrdersDetails.Item("GroupID") = IIf(m__GroupIDIsNull, Convert.DBNull, m_GroupID)
            rowOrdersDetails.Item("GroupName") = IIf(m__GroupNameIsNull, Convert.DBNull, m_GroupName)
            rowOrdersDetails.Item("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
            rowOrdersDetails.Item("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)
            rowOrdersDetails.Item("OrderInstructions") = IIf(m__OrderInstructionsIsNull, Convert.DBNull, m_OrderInstructions)
            rowOrdersDetails.Item("OrderNote") = IIf(m__OrderNoteIsNull, Convert.DBNull, m_OrderNote)
            rowOrdersDetails.Item("OrderDiscount") = IIf(m__OrderDiscountIsNull, Convert.DBNull, m_OrderDiscount)
            rowOrdersDetails.Item("OrderHalfPackaged") = IIf(m__OrderHalfPackagedIsNull, Convert.DBNull, m_OrderHalfPackaged)
            rowOrdersDetails.Item("OrderPackaged") = IIf(m__OrderPackagedIsNull, Convert.DBNull, m_OrderPackaged)
            rowOrdersDetails.Item("OrderDelivery") = IIf(m__OrderDeliveryIsNull, Convert.DBNull, m_OrderDelivery)
            rowOrdersDetails.Item("OrderReady") = IIf(m__OrderReadyIsNull, Convert.DBNull, m_OrderReady)
            rowOrdersDetails.Item("OrderExported") = IIf(m__OrderExportedIsNull, Convert.DBNull, m_OrderExported)
            rowOrdersDetails.Item("OrderInactive") = IIf(m__OrderInactiveIsNull, Convert.DBNull, m_OrderInactive)
            rowOrdersDetails.Item("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)
            rowOrdersDetails.Item("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
            rowOrdersDetails.Item("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
            rowOrdersDetails.Item("ProductWeight") = IIf(m__ProductWeightIsNull, Convert.DBNull, m_ProductWeight)
            rowOrdersDetails.Item("CyhperType") = IIf(m__CyhperTypeIsNull, Convert.DBNull, m_CyhperType)
            rowOrdersDetails.Item("CompanyTypeDesc") = IIf(m__CompanyTypeDescIsNull, Convert.DBNull, m_CompanyTypeDesc)
            rowOrdersDetails.Item("ProductType") = IIf(m__ProductTypeIsNull, Convert.DBNull, m_ProductType)
            rowOrdersDetails.Item("ProductPackaging") = IIf(m__ProductPackagingIsNull, Convert.DBNull, m_ProductPackaging)
            rowOrdersDetails.Item("ProductTax") = IIf(m__ProductTaxIsNull, Convert.DBNull, m_ProductTax)
            rowOrdersDetails.Item("ProductCustomText1") = IIf(m__ProductCustomText1IsNull, Convert.DBNull, m_ProductCustomText1)
            rowOrdersDetails.Item("ProductCustomText2") = IIf(m__ProductCustomText2IsNull, Convert.DBNull, m_ProductCustomText2)
            rowOrdersDetails.Item("ProductCustomerCode") = IIf(m__ProductCustomerCodeIsNull, Convert.DBNull, m_ProductCustomerCode)
            rowOrdersDetails.Item("OrderItemWeightBased") = IIf(m__OrderItemWeightBasedIsNull, Convert.DBNull, m_OrderItemWeightBased)
            rowOrdersDetails.Item("OrderItemType") = IIf(m__OrderItemTypeIsNull, Convert.DBNull, m_OrderItemType)
            rowOrdersDetails.Item("ItemUnitPrice") = IIf(m__ItemUnitPriceIsNull, Convert.DBNull, m_ItemUnitPrice)
            rowOrdersDetails.Item("ItemQuantity") = IIf(m__ItemQuantityIsNull, Convert.DBNull, m_ItemQuantity)
            rowOrdersDetails.Item("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
            rowOrdersDetails.Item("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)
            ' ItemTotalPrice is set through the typed property with no null check, so every loaded
            ' row carries a computed total, 0 when its inputs were zero.
            rowOrdersDetails.ItemTotalPrice = m_ItemTotalPrice
            rowOrdersDetails.Item("ProductPick") = IIf(m__ProductPickIsNull, Convert.DBNull, m_ProductPick)
            rowOrdersDetails.Item("PriceChangeReason") = IIf(m__PriceChangeReasonIsNull, Convert.DBNull, m_PriceChangeReason)
            rowOrdersDetails.Item("OrderItemNote") = IIf(m__OrderItemNoteIsNull, Convert.DBNull, m_OrderItemNote)
            rowOrdersDetails.Item("InPickingList") = IIf(m__InPickingListIsNull, Convert.DBNull, m_InPickingList)
            rowOrdersDetails.Item("OrderCartonCount") = IIf(m__OrderCartonCountIsNull, Convert.DBNull, m_OrderCartonCount)
            rowOrdersDetails.Item("OrderHookCount") = IIf(m__OrderHookCountIsNull, Convert.DBNull, m_OrderHookCount)
            ' The key columns read at ordinals 69 to 74 have no column assignment here. Only the
            ' values assigned above reach the DataSet.
            rowOrdersDetails.Item("OrderDetailsID") = IIf(m__OrderDetailsIDIsNull, Convert.DBNull, m_OrderDetailsID)
            ' Appending each row before reading the next keeps the table in the same order as the
            ' sorted result set.
            AddRowOrdersdetails()

            ' Move to next logical result row

            intRowCount = intRowCount + 1
            ' The row count is increased before Read, so the maxRows check in the loop header
            ' counts rows actually added.
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        End While

        ' Clean up

        OrdersDetailsSelect2.Close()
        dsDefault.CloseConnection(connOrdersDetailsSelect2)
        ' Cleanup replaces dsDefault here as well, and Fill and FillPage call it again in their
        ' Finally blocks.
        Cleanup()
    End Sub

    Protected Sub Cleanup()
        ' Disposes the current DataStore and creates a new one for the next fill or count.
        dsDefault.Dispose()
        ' Configuration.ConnectionString is read again at each replacement, so a changed
        ' connection string takes effect from the next fill or count onward.
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Adds the finished row to the target table and then accepts it. The row therefore shows as
    ''' Unchanged rather than Added, so GetChanges and HasChanges on the DataSet do not report
    ''' loaded report rows as pending inserts.
    ''' </summary>
    Private Sub AddRowOrdersdetails()
        OrderReportSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
        rowOrdersDetails.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Extra condition for both the fill and the count query. The raw text is kept for the getter,
    ''' and the spliced form is built once on assignment, so both queries see the same filter until
    ''' it is set again.
    ''' </summary>
    Property Filter() As String Implements IOrderReportDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            ' QueryHelper.AddFilterString shapes the raw condition for placement directly ahead of
            ' "T1.[OrderID] = @lngOrderID". The result is inserted into the SQL as text, not as a
            ' parameter.
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    ''' <summary>
    ''' Called only by the constructor. It gives Order an empty list so that GetOrderString never
    ''' sees Nothing on a new instance.
    ''' </summary>
    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList
    End Sub

    ''' <summary>
    ''' Sortable report columns. Each member's integer value is an index into attributeNames and
    ''' equals the reader ordinal in executePrivate, from OrderID at 0 to OrderDetailsID at 68. The
    ''' key columns at ordinals 69 to 74 have no member. New members must be added at the same
    ''' position in attributeNames.
    ''' </summary>
    Enum Attribute As Integer
    OrderID
    OrderAccountID
    CreditReasonDescription
    CreditInvoiceNum
    CreditNote
    EmployeeID
    EmployeeFirstName
    EmployeeLastName
    CompanyID
    CompanyCode
    CompanyName
    CompanyAddress
    CompanyStatus
    CompanyTruckRunNo
    CompanyDeliveryPriority
    CompanyCreditDays
    CompanyRebate
    CompanyDiscount
    CompanyCustomText1
    CompanyCustomText2
    CompanyCustomText3
    CompanyCustomText4
    CompanyCustomText5
    SuburbName
    SuburbPostcode
    StateName
    CompanyPostalAddress
    CompanyTel
    CompanyFax
    CompanyEmailAddress
    OrderNo
    GroupID
    GroupName
    OrderedDate
    OrderCheckoutDate
    OrderInstructions
    OrderNote
    OrderDiscount
    OrderHalfPackaged
    OrderPackaged
    OrderDelivery
    OrderReady
    OrderExported
    OrderInactive
    ProductID
    ProductPLUCode
    ProductDescription
    ProductWeight
    CyhperType
    CompanyTypeDesc
    ProductType
    ProductPackaging
    ProductTax
    ProductCustomText1
    ProductCustomText2
    ProductCustomerCode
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
    OrderCartonCount
    OrderHookCount
    OrderDetailsID
    End Enum

    ''' <summary>
    ''' Qualified SQL column names indexed by Attribute value. They carry the T1 to T12 aliases used
    ''' in the fill SQL, so GetOrderString can paste them straight into ORDER BY; renaming an alias
    ''' in the joins means updating these strings too.
    ''' </summary>
    Shared attributeNames As String() = New String() _
    {"T1.[OrderID]", _
    "T2.[OrderAccountID]", _
    "T3.[CreditReasonDescription]", _
    "T2.[CreditInvoiceNum]", _
    "T2.[CreditNote]", _
    "T2.[EmployeeID]", _
    "T9.[EmployeeFirstName]", _
    "T9.[EmployeeLastName]", _
    "T2.[CompanyID]", _
    "T4.[CompanyCode]", _
    "T4.[CompanyName]", _
    "T4.[CompanyAddress]", _
    "T4.[CompanyStatus]", _
    "T4.[CompanyTruckRunNo]", _
    "T4.[CompanyDeliveryPriority]", _
    "T4.[CompanyCreditDays]", _
    "T4.[CompanyRebate]", _
    "T4.[CompanyDiscount]", _
    "T4.[CompanyCustomText1]", _
    "T4.[CompanyCustomText2]", _
    "T4.[CompanyCustomText3]", _
    "T4.[CompanyCustomText4]", _
    "T4.[CompanyCustomText5]", _
    "T5.[SuburbName]", _
    "T5.[SuburbPostcode]", _
    "T6.[StateName]", _
    "T4.[CompanyPostalAddress]", _
    "T4.[CompanyTel]", _
    "T4.[CompanyFax]", _
    "T4.[CompanyEmailAddress]", _
    "T2.[OrderNo]", _
    "T4.[GroupID]", _
    "T8.[GroupName]", _
    "T2.[OrderedDate]", _
    "T2.[OrderCheckoutDate]", _
    "T2.[OrderInstructions]", _
    "T2.[OrderNote]", _
    "T2.[OrderDiscount]", _
    "T2.[OrderHalfPackaged]", _
    "T2.[OrderPackaged]", _
    "T2.[OrderDelivery]", _
    "T2.[OrderReady]", _
    "T2.[OrderExported]", _
    "T2.[OrderInactive]", _
    "T1.[ProductID]", _
    "T10.[ProductPLUCode]", _
    "T10.[ProductDescription]", _
    "T10.[ProductWeight]", _
    "T10.[CyhperType]", _
    "T7.[CompanyTypeDesc]", _
    "T11.[ProductType]", _
    "T12.[ProductPackaging]", _
    "T10.[ProductTax]", _
    "T10.[ProductCustomText1]", _
    "T10.[ProductCustomText2]", _
    "T10.[ProductCustomerCode]", _
    "T1.[OrderItemWeightBased]", _
    "T1.[OrderItemType]", _
    "T1.[ItemUnitPrice]", _
    "T1.[ItemQuantity]", _
    "T1.[OrderItemWeight]", _
    "T1.[OrderItemQuantity]", _
    "T1.[ProductPick]", _
    "T1.[PriceChangeReason]", _
    "T1.[OrderItemNote]", _
    "T1.[InPickingList]", _
    "T2.[OrderCartonCount]", _
    "T2.[OrderHookCount]", _
    "T1.[OrderDetailsID]"}

    ''' <summary>
    ''' Maps an Attribute to its qualified column, for example Attribute.CompanyName (10) to
    ''' "T4.[CompanyName]". A value outside the array's range, such as a cast integer of 69 or more,
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        GetAttributeName = attributeNames.GetValue(attribute)
    End Function

    ''' <summary>
    ''' One sort key for the Order list: which column, which direction, and the column's SQL text
    ''' resolved once at construction. For example, adding New OrderAttribute(Attribute.OrderNo,
    ''' False) to Order before Fill sorts by T2.[OrderNo] descending.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        ''' <summary>
        ''' Resolves the column text immediately, so an invalid Attribute value fails here rather
        ''' than later during Fill.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames.GetValue(Me.OrderAttributeName)
        End Sub

        ''' <summary>
        ''' Single-argument form that always sorts ascending.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames.GetValue(Me.OrderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Called at the start of every typed Fill and FillPage, never by GetRecordCount. It zeroes the
    ''' order id and count, clears the SQL text, resets every row holder and null flag, and may
    ''' adopt the thread's transaction.
    ''' </summary>
    Private Sub Initialize()
        currentResourceManager = Deklarit.Utils.ResourceManager.Instance
        ' The id is zeroed here and only afterwards set from the caller's argument, so the caller
        ' must store AV8lngOrde after Initialize, as Fill and FillPage do.
        AV8lngOrde = 0
        m_RecordCount = 0
        scmdbuf = ""
        ' Resetting every holder means no fill starts with values left over from an earlier fill.
        ' Within a fill, each row overwrites all holders before they are used.
        Me.m__OrderIDIsNull = False
        Me.m_OrderID = 0
        Me.m__OrderAccountIDIsNull = False
        Me.m_OrderAccountID = ""
        Me.m__CreditReasonDescriptionIsNull = False
        Me.m_CreditReasonDescription = ""
        Me.m__CreditInvoiceNumIsNull = False
        Me.m_CreditInvoiceNum = ""
        Me.m__CreditNoteIsNull = False
        Me.m_CreditNote = ""
        Me.m__EmployeeIDIsNull = False
        Me.m_EmployeeID = 0
        Me.m__EmployeeFirstNameIsNull = False
        Me.m_EmployeeFirstName = ""
        Me.m__EmployeeLastNameIsNull = False
        Me.m_EmployeeLastName = ""
        Me.m__CompanyIDIsNull = False
        Me.m_CompanyID = 0
        Me.m__CompanyCodeIsNull = False
        Me.m_CompanyCode = ""
        Me.m__CompanyNameIsNull = False
        Me.m_CompanyName = ""
        Me.m__CompanyAddressIsNull = False
        Me.m_CompanyAddress = ""
        Me.m__CompanyStatusIsNull = False
        Me.m_CompanyStatus = 0
        Me.m__CompanyTruckRunNoIsNull = False
        Me.m_CompanyTruckRunNo = 0
        Me.m__CompanyDeliveryPriorityIsNull = False
        Me.m_CompanyDeliveryPriority = 0
        Me.m__CompanyCreditDaysIsNull = False
        Me.m_CompanyCreditDays = ""
        Me.m__CompanyRebateIsNull = False
        Me.m_CompanyRebate = 0.0
        Me.m__CompanyDiscountIsNull = False
        Me.m_CompanyDiscount = 0.0
        Me.m__CompanyCustomText1IsNull = False
        Me.m_CompanyCustomText1 = ""
        Me.m__CompanyCustomText2IsNull = False
        Me.m_CompanyCustomText2 = ""
        Me.m__CompanyCustomText3IsNull = False
        Me.m_CompanyCustomText3 = ""
        Me.m__CompanyCustomText4IsNull = False
        Me.m_CompanyCustomText4 = ""
        Me.m__CompanyCustomText5IsNull = False
        Me.m_CompanyCustomText5 = ""
        Me.m__SuburbNameIsNull = False
        Me.m_SuburbName = ""
        Me.m__SuburbPostcodeIsNull = False
        Me.m_SuburbPostcode = ""
        Me.m__StateNameIsNull = False
        Me.m_StateName = ""
        Me.m__CompanyPostalAddressIsNull = False
        Me.m_CompanyPostalAddress = ""
        Me.m__CompanyTelIsNull = False
        Me.m_CompanyTel = ""
        Me.m__CompanyFaxIsNull = False
        Me.m_CompanyFax = ""
        Me.m__CompanyEmailAddressIsNull = False
        Me.m_CompanyEmailAddress = ""
        Me.m__OrderNoIsNull = False
        Me.m_OrderNo = ""
        Me.m__GroupIDIsNull = False
        Me.m_GroupID = 0
        Me.m__GroupNameIsNull = False
        Me.m_GroupName = ""
        Me.m__OrderedDateIsNull = False
        Me.m_OrderedDate = DateTime.MinValue
        Me.m__OrderCheckoutDateIsNull = False
        Me.m_OrderCheckoutDate = DateTime.MinValue
        Me.m__OrderInstructionsIsNull = False
        Me.m_OrderInstructions = ""
        Me.m__OrderNoteIsNull = False
        Me.m_OrderNote = ""
        Me.m__OrderDiscountIsNull = False
        Me.m_OrderDiscount = 0.0
        Me.m__OrderHalfPackagedIsNull = False
        Me.m_OrderHalfPackaged = False
        Me.m__OrderPackagedIsNull = False
        Me.m_OrderPackaged = False
        Me.m__OrderDeliveryIsNull = False
        Me.m_OrderDelivery = False
        Me.m__OrderReadyIsNull = False
        Me.m_OrderReady = False
        Me.m__OrderExportedIsNull = False
        Me.m_OrderExported = False
        Me.m__OrderInactiveIsNull = False
        Me.m_OrderInactive = False
        Me.m__ProductIDIsNull = False
        Me.m_ProductID = 0
        Me.m__ProductPLUCodeIsNull = False
        Me.m_ProductPLUCode = ""
        Me.m__ProductDescriptionIsNull = False
        Me.m_ProductDescription = ""
        Me.m__ProductWeightIsNull = False
        Me.m_ProductWeight = 0.0
        Me.m__CyhperTypeIsNull = False
        Me.m_CyhperType = ""
        Me.m__CompanyTypeDescIsNull = False
        Me.m_CompanyTypeDesc = ""
        Me.m__ProductTypeIsNull = False
        Me.m_ProductType = ""
        Me.m__ProductPackagingIsNull = False
        Me.m_ProductPackaging = ""
        Me.m__ProductTaxIsNull = False
        Me.m_ProductTax = False
        Me.m__ProductCustomText1IsNull = False
        Me.m_ProductCustomText1 = ""
        Me.m__ProductCustomText2IsNull = False
        Me.m_ProductCustomText2 = ""
        Me.m__ProductCustomerCodeIsNull = False
        Me.m_ProductCustomerCode = ""
        Me.m__OrderItemWeightBasedIsNull = False
        Me.m_OrderItemWeightBased = False
        Me.m__OrderItemTypeIsNull = False
        Me.m_OrderItemType = ""
        Me.m__ItemUnitPriceIsNull = False
        Me.m_ItemUnitPrice = 0.0
        Me.m__ItemQuantityIsNull = False
        Me.m_ItemQuantity = 0.0
        Me.m__OrderItemWeightIsNull = False
        Me.m_OrderItemWeight = 0.0
        Me.m__OrderItemQuantityIsNull = False
        Me.m_OrderItemQuantity = 0.0
        Me.m__ProductPickIsNull = False
        Me.m_ProductPick = False
        Me.m__PriceChangeReasonIsNull = False
        Me.m_PriceChangeReason = ""
        Me.m__OrderItemNoteIsNull = False
        Me.m_OrderItemNote = ""
        Me.m__InPickingListIsNull = False
        Me.m_InPickingList = False
        Me.m__OrderCartonCountIsNull = False
        Me.m_OrderCartonCount = 0
        Me.m__OrderHookCountIsNull = False
        Me.m_OrderHookCount = 0
        Me.m__OrderDetailsIDIsNull = False
        Me.m_OrderDetailsID = 0
        Me.m__SuburbIDIsNull = False
        Me.m_SuburbID = 0
        Me.m__StateIDIsNull = False
        Me.m_StateID = 0
        Me.m__CreditReasonIDIsNull = False
        Me.m_CreditReasonID = 0
        Me.m__ProductTypeIDIsNull = False
        Me.m_ProductTypeID = 0
        Me.m__ProductPackagingIDIsNull = False
        Me.m_ProductPackagingID = 0
        Me.m__CompanyTypeIDIsNull = False
        Me.m_CompanyTypeID = 0
        ' The line total is cleared along with the holders even though the loop always recomputes
        ' it before use.
        m_ItemTotalPrice = 0
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            ' When no open transaction was set, the one stored in the thread's
            ' "_Deklarit_Transaction" data slot is picked up, if any. Once picked up it stays in
            ' Transaction, so later fills on this instance keep using it until it has completed.
            Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If
    End Sub

End Class
