' Loads and saves orders and their detail rows between SQL Server and the typed OrdersDataSet, and
' implements both the standard IDataAdapter contract and IOrdersDataAdapter. Each public entry
' point first calls InitializeMembers to get fresh state and a DataStore. It then points OrdersSet
' at the caller's data set, does its work through the shared connection, command and row fields,
' and calls Cleanup in a Finally block. Fills seed a detached OrdersRow with the key or filter
' value, run a loader with a start row and a row limit, and accept the loaded rows. Counts run a
' parameterised COUNT(*) query. Update walks the changed Orders rows inside one transaction, then
' commits and accepts, or rolls back and rethrows.
Imports Deklarit.Data
Imports System
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Data
Imports System.Globalization
Imports System.Text
Imports System.ComponentModel
Imports RALBETO.Helper

Partial Public Class OrdersDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter 'reutilizar em varios
    Implements IOrdersDataAdapter 'reutilizar apenas em alguns

    ''' <summary>
    ''' The typed data set the current call reads or writes. InitializeMembers replaces it with a
    ''' new empty set, so every entry point must assign the caller's set after calling
    ''' InitializeMembers, not before.
    ''' </summary>
    Public OrdersSet As OrdersDataSet
    ''' <summary>
    ''' The caller's own transaction, if any, set through the Transaction property. Update passes it
    ''' to GetReadWriteConnection so the save can join work the caller already started.
    ''' </summary>
    Public daCurrentTransaction As IDbTransaction
    Public rowOrdersDetails As OrdersDataSet.OrdersDetailsRow
    ''' <summary>
    ''' The order row being worked on. In the fills it is a detached row from NewOrdersRow that only
    ''' carries the key or filter value for the loader. In Update it is each row of the Orders table
    ''' in turn.
    ''' </summary>
    Public rowOrders As OrdersDataSet.OrdersRow
    ''' <summary>
    ''' Set by GetFillParameters. When it is present, Fill(OrdersDataSet) parses its first value as
    ''' an OrderID and does a single-order fill instead of loading every order.
    ''' </summary>
    Public fillDataParameters As SqlParameter()

    Public Event OrdersDetailsUpdated As OrdersDetailsUpdateEventHandler
    Public Event OrdersDetailsUpdating As OrdersDetailsUpdateEventHandler
    Public Event OrdersUpdated As OrdersUpdateEventHandler
    Public Event OrdersUpdating As OrdersUpdateEventHandler

    ''' <summary>
    ''' Checked by FillByOrderID after loading: zero means the requested OrderID was not found and
    ''' the method returns False.
    ''' </summary>
    Private RcdFound14 As Short
    Private m_CompanyTypeID As Short
    Private RcdFound22 As Short
    Private m__OrderTotalItemOrderedPrevious As Integer
    Private m__OrderTotalItemPickedWeightPrevious As Integer
    Private m__OrderTotalItemPickedPrevious As Integer
    Private m_ProductTypeID As Integer
    Private m_ProductPackagingID As Integer
    Private m_OrderTotalCostWithDiscount As Decimal
    Private m_ItemTotalPrice As Decimal
    Private m_ItemtotalCost As Decimal
    Private m__OrderItemQuantityPrevious As Decimal
    Private m__OrderItemWeightPrevious As Decimal
    Private m__ItemTotalPricePrevious As Decimal
    Private m__ItemQuantityPrevious As Decimal
    Private m__OrderTotalWeightPrevious As Decimal
    Private m__OrderTotalCostPrevious As Decimal
    Private m__OrderTotalCostWithDiscountPrevious As Decimal
    Private scmdbuf As String
    ''' <summary>
    ''' Read by Update after ReadRowOrders for each changed row that is not newly added. True sends
    ''' the row to Delete, False to UpdateOrders.
    ''' </summary>
    Private _Gxremove As Boolean
    Private _Gxremove89 As Boolean
    Private m__ProductTypeIDIsNull As Boolean
    Private m__ProductPackagingIDIsNull As Boolean
    Private m__CompanyTypeIDIsNull As Boolean
    Private _Condition As Boolean
    ''' <summary>
    ''' Built by InitializeMembers from a SqlServerHandler and the configured connection string.
    ''' Every connection in the class comes from it, so no query may run before InitializeMembers.
    ''' </summary>
    Private dsDefault As DataStore
    Dim resourceManager As System.Resources.ResourceManager
    ''' <summary>
    ''' The Select1 trio is shared by the filtered count queries, and the Select2 trio by the
    ''' unfiltered count. These are fields rather than locals, so one adapter instance should not
    ''' run two of these calls at once.
    ''' </summary>
    Private connOrdersSelect1 As ReadOnlyConnection
    Private cmOrdersSelect1 As ReadOnlyCommand
    Private OrdersSelect1 As System.Data.IDataReader
    Private connOrdersSelect2 As ReadOnlyConnection
    Private cmOrdersSelect2 As ReadOnlyCommand
    Private OrdersSelect2 As System.Data.IDataReader
    ''' <summary>
    ''' The read-write connection that Update opens and that carries the transaction for inserts,
    ''' updates and deletes.
    ''' </summary>
    Private connDefault As ReadWriteConnection
    Private connOrdersDetailsSelect2 As ReadOnlyConnection
    Private cmOrdersDetailsSelect2 As ReadOnlyCommand
    Private OrdersDetailsSelect2 As System.Data.IDataReader
    Private Gx_mode As Data.StatementType
    Private sMode22 As Data.StatementType
    Private sMode14 As Data.StatementType
    Private m__OrderItemWeightOriginal As Object
    Private m__InPickingListOriginal As Object
    Private m__OrderItemWeightBasedOriginal As Object
    Private m__OrderItemTypeOriginal As Object
    Private m__ItemUnitPriceOriginal As Object
    Private m__ItemQuantityOriginal As Object
    Private m__OrderItemQuantityOriginal As Object
    Private m__ProductPickOriginal As Object
    Private m__PriceChangeReasonOriginal As Object
    Private m__OrderItemNoteOriginal As Object
    Private m__OrderDetailsIDOriginal As Object
    Private m__OrderItemPickInfoOriginal As Object
    Private m__OrderItemStatusCodeOriginal As Object
    Private m__OrderItemReadyOriginal As Object
    Private m__OrderDiscountOriginal As Object
    Private m__OrderNoteOriginal As Object
    Private m__OrderDeliveryOriginal As Object
    Private m__OrderExportedOriginal As Object
    Private m__OrderReadyOriginal As Object
    Private m__OrderPrintedOriginal As Object
    Private m__OrderSlipOriginal As Object
    Private m__OrderLockedOriginal As Object
    Private m__OrderHalfPackagedOriginal As Object
    Private m__OrderPackagedOriginal As Object
    Private m__OrderPickupOriginal As Object
    Private m__CreditInvoiceNumOriginal As Object
    Private m__CreditNoteOriginal As Object
    Private m__OrderNoOriginal As Object
    Private m__OrderedDateOriginal As Object
    Private m__OrderInstructionsOriginal As Object
    Private m__OrderCartonCountOriginal As Object
    Private m__OrderHookCountOriginal As Object
    Private m__OrderCheckoutDateOriginal As Object
    Private m__OrderAccountIDOriginal As Object
    Private m__OrderInactiveOriginal As Object
    Private m__OrderLockDateTimeOriginal As Object
    Private m__EmployeeIDOriginal As Object
    Private m__SalesRepIDOriginal As Object
    Private m__CompanyIDOriginal As Object
    Private m__OrdersLocationIDOriginal As Object
    Private m__CreditReasonIDOriginal As Object
    Private m__FreightCompanyIDOriginal As Object

    ''' <summary>
    ''' Resets the adapter for a new operation: a new empty data set, whatever Initialize sets up,
    ''' then a new DataStore. Because every public method starts here, state left by an earlier
    ''' call, including a failed one, is not carried over.
    ''' </summary>
    Private Sub InitializeMembers()
        OrdersSet = New OrdersDataSet
        Initialize()
        dsDefault = New DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Lets a caller hand in an existing transaction before calling Update. The getter returns the
    ''' same object that was set.
    ''' </summary>
    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property
    ''' <summary>
    ''' Fixed at Passthrough. The setter ignores the value given, so callers cannot change how
    ''' unmapped columns are treated.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property
    ''' <summary>
    ''' Always reports Ignore, and assignments are discarded, in the same way as
    ''' MissingMappingAction.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property
    ''' <summary>
    ''' No mappings are stored: each read builds a new, empty collection, so anything added to a
    ''' returned collection is not seen by the next read.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim mappings As New System.Data.Common.DataTableMappingCollection
            Return mappings
        End Get
    End Property
    ''' <summary>
    ''' Does not query the database and ignores schemaType. It returns the tables the data set
    ''' already holds. For example, a set with 2 tables gives ReDim oTables(1), an array of 2 slots
    ''' that CopyTo fills from index 0.
    ''' </summary>
    Public Overridable Overloads Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim oTables As DataTable()
        ReDim oTables(dataSet.Tables.Count - 1)
        dataSet.Tables.CopyTo(oTables, 0)
        Return oTables
    End Function
    ''' <summary>
    ''' Takes the key from the record's OrderID column and converts it with CType before delegating.
    ''' A missing column or a value that cannot convert fails here, and an unknown key throws from
    ''' the delegated Fill.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As OrdersDataSet, ByVal dataRecord As IDataRecord) As Integer
        Return Fill(dataSet, CType(dataRecord("OrderID"), Integer))
    End Function
    ''' <summary>
    ''' Same as the IDataRecord overload, but the OrderID value comes from a DataRow, such as a row
    ''' of another table that refers to an order.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As OrdersDataSet, ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CType(dataRecord("OrderID"), Integer))
    End Function
    ''' <summary>
    ''' Loads one order by key. The detached row carries OrderID to LoadTableOrders. AcceptChanges
    ''' marks the loaded rows as Unchanged so that a later Update does not insert them again. The
    ''' found flag is read after Cleanup, so a missing order returns False rather than throwing.
    ''' </summary>
    Public Overridable Overloads Function FillByOrderID(ByVal dataSet As OrdersDataSet, ByVal orderID As Integer) As Boolean Implements IOrdersDataAdapter.FillByOrderID
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.OrderID = orderID
        Try
            LoadTableOrders()
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        If RcdFound14 = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Throwing wrapper over FillByOrderID. The error message is the "inex" resource formatted with
    ''' the word "Orders". It returns 0 whether or not rows were loaded, so the result is not a row
    ''' count.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As OrdersDataSet, ByVal orderID As Integer) As Integer Implements IOrdersDataAdapter.Fill
        If Not (FillByOrderID(dataSet, orderID)) Then
            Throw New OrdersNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Orders"))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Parses the first fill parameter's value, through ToString, into an OrderID when
    ''' GetFillParameters has created parameters. Otherwise it loads all orders using the same
    ''' loader as FillPage, with start 0 and -1, which the unpaged fills pass in place of a row
    ''' limit.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As OrdersDataSet) As Integer Implements IOrdersDataAdapter.Fill
        If Not (fillDataParameters Is Nothing) Then
            Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString()))
        Else
            Try
                InitializeMembers()
                OrdersSet = dataSet
                ' LoadChildOrders gets no seed row here, unlike the key-based fills, because there
                ' is no filter value to pass.
                LoadChildOrders(0, -1)
                dataSet.AcceptChanges()

            Finally
                Cleanup()

            End Try
        End If

        Return 0
    End Function
    ''' <summary>
    ''' Loads every order for one freight company. The filter value travels to
    ''' LoadByFreightCompanyID on the detached seed row, not as an argument. Start 0 with limit -1
    ''' asks for the full set.
    ''' </summary>
    Public Overridable Overloads Function FillByFreightCompanyID(ByVal dataSet As OrdersDataSet, ByVal freightCompanyID As Integer) As Integer Implements IOrdersDataAdapter.FillByFreightCompanyID
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.FreightCompanyID = freightCompanyID
        Try
            LoadByFreightCompanyID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    'Fill the FreightCompanyID records specified by the range 
    Public Overridable Overloads Function FillPageByFreightCompanyID(ByVal dataSet As OrdersDataSet, ByVal freightCompanyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersDataAdapter.FillPageByFreightCompanyID
        ' Identical to FillByFreightCompanyID except that the caller's startRow and maxRows go to
        ' the loader, so a grid can fetch one page at a time.
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.FreightCompanyID = freightCompanyID
        Try
            LoadByFreightCompanyID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' InitializeMembers is needed even though no data set is filled, because it creates the
    ''' DataStore the count query connects through. Cleanup still runs if the query throws.
    ''' </summary>
    Public Overridable Overloads Function GetRecordCountByFreightCompanyID(ByVal freightCompanyID As Integer) As Integer Implements IOrdersDataAdapter.GetRecordCountByFreightCompanyID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByFreightCompanyID(freightCompanyID)
        Finally
            Cleanup()
        End Try
    End Function
    ''' <summary>
    ''' Counts orders for one freight company. The parameter is added only when the command has
    ''' none, so a command that comes back already prepared keeps exactly one parameter, and
    ''' SetParameter(0) always targets it. NOLOCK reads without taking shared locks, so the count
    ''' can include rows from transactions that are not yet committed.
    ''' </summary>
    Private Overloads Function GetInternalRecordCountByFreightCompanyID(ByVal freightCompanyID As Integer) As Integer
        Dim intReturnCount As Integer
        connOrdersSelect1 = dsDefault.GetReadOnlyConnection()
        cmOrdersSelect1 = connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM [Orders] (NOLOCK) WHERE [FreightCompanyID] = " & _
        "@FreightCompanyID ", False)
        If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@FreightCompanyID", SqlDbType.Int))
        End If
        cmOrdersSelect1.SetParameter(0, freightCompanyID)
        OrdersSelect1 = cmOrdersSelect1.FetchData()
        ' COUNT(*) normally returns a number, but a NULL first column is still mapped to 0 rather
        ' than letting GetInt32 throw.
        If (OrdersSelect1.IsDBNull(0)) Then
            intReturnCount = 0
        Else
            intReturnCount = OrdersSelect1.GetInt32(0)
        End If
        ' The reader and the connection are closed only on the success path. If FetchData or
        ' GetInt32 throws, the Cleanup call in the public caller's Finally block is what runs
        ' afterwards.
        OrdersSelect1.Close()
        dsDefault.CloseConnection(connOrdersSelect1)
        Return intReturnCount
    End Function
    ''' <summary>
    ''' Same pattern as FillByFreightCompanyID: the SalesRepID on the detached seed row is the
    ''' filter, and -1 means no row limit.
    ''' </summary>
    Public Overridable Overloads Function FillBySalesRepID(ByVal dataSet As OrdersDataSet, ByVal salesRepID As Integer) As Integer Implements IOrdersDataAdapter.FillBySalesRepID
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.SalesRepID = salesRepID
        Try
            LoadBySalesRepID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    'Fill the SalesRepID records specified by the range 
    Public Overridable Overloads Function FillPageBySalesRepID(ByVal dataSet As OrdersDataSet, ByVal salesRepID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersDataAdapter.FillPageBySalesRepID
        ' Paged form of FillBySalesRepID; startRow and maxRows pass straight through to
        ' LoadBySalesRepID.
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.SalesRepID = salesRepID
        Try
            LoadBySalesRepID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Count wrapper: it sets up the DataStore, runs the internal query and always cleans up.
    ''' </summary>
    Public Overridable Overloads Function GetRecordCountBySalesRepID(ByVal salesRepID As Integer) As Integer Implements IOrdersDataAdapter.GetRecordCountBySalesRepID
        InitializeMembers()
        Try
            Return GetInternalRecordCountBySalesRepID(salesRepID)
        Finally
            Cleanup()
        End Try
    End Function
    ''' <summary>
    ''' Same COUNT pattern as the freight company count, filtered on SalesRepID. It shares the
    ''' Select1 fields with the other filtered counts.
    ''' </summary>
    Private Overloads Function GetInternalRecordCountBySalesRepID(ByVal salesRepID As Integer) As Integer
        Dim intReturnCount As Integer
        connOrdersSelect1 = dsDefault.GetReadOnlyConnection()
        cmOrdersSelect1 = connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM [Orders] (NOLOCK) WHERE [SalesRepID] = @SalesRep" & _
        "ID ", False)
        If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@SalesRepID", SqlDbType.Int))
        End If
        cmOrdersSelect1.SetParameter(0, salesRepID)
        OrdersSelect1 = cmOrdersSelect1.FetchData()
        If (OrdersSelect1.IsDBNull(0)) Then
            intReturnCount = 0
        Else
            intReturnCount = OrdersSelect1.GetInt32(0)
        End If
        OrdersSelect1.Close()
        dsDefault.CloseConnection(connOrdersSelect1)
        Return intReturnCount
    End Function
    ''' <summary>
    ''' Loads all orders carrying a given CreditReasonID, passed on the seed row. Orders with a NULL
    ''' credit reason cannot match an integer filter.
    ''' </summary>
    Public Overridable Overloads Function FillByCreditReasonID(ByVal dataSet As OrdersDataSet, ByVal creditReasonID As Integer) As Integer Implements IOrdersDataAdapter.FillByCreditReasonID
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.CreditReasonID = creditReasonID
        Try
            LoadByCreditReasonID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    'Fill the CreditReasonID records specified by the range 
    Public Overridable Overloads Function FillPageByCreditReasonID(ByVal dataSet As OrdersDataSet, ByVal creditReasonID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersDataAdapter.FillPageByCreditReasonID
        ' Paged version of FillByCreditReasonID using the caller's start row and row limit.
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.CreditReasonID = creditReasonID
        Try
            LoadByCreditReasonID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Count wrapper for CreditReasonID: DataStore setup first, Cleanup in Finally.
    ''' </summary>
    Public Overridable Overloads Function GetRecordCountByCreditReasonID(ByVal creditReasonID As Integer) As Integer Implements IOrdersDataAdapter.GetRecordCountByCreditReasonID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByCreditReasonID(creditReasonID)
        Finally
            Cleanup()
        End Try
    End Function
    ''' <summary>
    ''' Counts orders with the given CreditReasonID. The parameter is created once per command and
    ''' then reset at index 0.
    ''' </summary>
    Private Overloads Function GetInternalRecordCountByCreditReasonID(ByVal creditReasonID As Integer) As Integer
        Dim intReturnCount As Integer
        connOrdersSelect1 = dsDefault.GetReadOnlyConnection()
        cmOrdersSelect1 = connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM [Orders] (NOLOCK) WHERE [CreditReasonID] = @Credi" & _
        "tReasonID ", False)
        If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@CreditReasonID", SqlDbType.Int))
        End If
        cmOrdersSelect1.SetParameter(0, creditReasonID)
        OrdersSelect1 = cmOrdersSelect1.FetchData()
        If (OrdersSelect1.IsDBNull(0)) Then
            intReturnCount = 0
        Else
            intReturnCount = OrdersSelect1.GetInt32(0)
        End If
        OrdersSelect1.Close()
        dsDefault.CloseConnection(connOrdersSelect1)
        Return intReturnCount
    End Function
    ''' <summary>
    ''' Loads the orders for one location. The location ID reaches LoadByOrdersLocationID through
    ''' the seed row.
    ''' </summary>
    Public Overridable Overloads Function FillByOrdersLocationID(ByVal dataSet As OrdersDataSet, ByVal ordersLocationID As Integer) As Integer Implements IOrdersDataAdapter.FillByOrdersLocationID
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.OrdersLocationID = ordersLocationID
        Try
            LoadByOrdersLocationID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    'Fill the OrdersLocationID records specified by the range 
    Public Overridable Overloads Function FillPageByOrdersLocationID(ByVal dataSet As OrdersDataSet, ByVal ordersLocationID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersDataAdapter.FillPageByOrdersLocationID
        ' Paged location fill. Accepting changes afterwards keeps the page's rows from being
        ' treated as new by Update.
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.OrdersLocationID = ordersLocationID
        Try
            LoadByOrdersLocationID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Count wrapper for OrdersLocationID, set up and torn down like the other counts.
    ''' </summary>
    Public Overridable Overloads Function GetRecordCountByOrdersLocationID(ByVal ordersLocationID As Integer) As Integer Implements IOrdersDataAdapter.GetRecordCountByOrdersLocationID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByOrdersLocationID(ordersLocationID)
        Finally
            Cleanup()
        End Try
    End Function
    ''' <summary>
    ''' Counts orders at one location with the shared add-once, set-index-0 parameter pattern and
    ''' NOLOCK read.
    ''' </summary>
    Private Overloads Function GetInternalRecordCountByOrdersLocationID(ByVal ordersLocationID As Integer) As Integer
        Dim intReturnCount As Integer
        connOrdersSelect1 = dsDefault.GetReadOnlyConnection()
        cmOrdersSelect1 = connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM [Orders] (NOLOCK) WHERE [OrdersLocationID] = @Orders" & _
        "LocationID ", False)
        If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@OrdersLocationID", SqlDbType.Int))
        End If
        cmOrdersSelect1.SetParameter(0, ordersLocationID)
        OrdersSelect1 = cmOrdersSelect1.FetchData()
        If (OrdersSelect1.IsDBNull(0)) Then
            intReturnCount = 0
        Else
            intReturnCount = OrdersSelect1.GetInt32(0)
        End If
        OrdersSelect1.Close()
        dsDefault.CloseConnection(connOrdersSelect1)
        Return intReturnCount
    End Function
    ''' <summary>
    ''' Loads every order for one company, with no row limit, through the CompanyID on the seed row.
    ''' </summary>
    Public Overridable Overloads Function FillByCompanyID(ByVal dataSet As OrdersDataSet, ByVal companyID As Integer) As Integer Implements IOrdersDataAdapter.FillByCompanyID
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.CompanyID = companyID
        Try
            LoadByCompanyID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    'Fill the CompanyID records specified by the range 
    Public Overridable Overloads Function FillPageByCompanyID(ByVal dataSet As OrdersDataSet, ByVal companyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersDataAdapter.FillPageByCompanyID
        ' Paged company fill, forwarding startRow and maxRows to LoadByCompanyID.
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.CompanyID = companyID
        Try
            LoadByCompanyID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Count wrapper for CompanyID. The count is returned from inside the Try, and Cleanup still
    ''' runs before the caller gets it.
    ''' </summary>
    Public Overridable Overloads Function GetRecordCountByCompanyID(ByVal companyID As Integer) As Integer Implements IOrdersDataAdapter.GetRecordCountByCompanyID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByCompanyID(companyID)
        Finally
            Cleanup()
        End Try
    End Function
    ''' <summary>
    ''' Counts orders for one company. A NULL result becomes 0, and the reader and connection are
    ''' closed before returning.
    ''' </summary>
    Private Overloads Function GetInternalRecordCountByCompanyID(ByVal companyID As Integer) As Integer
        Dim intReturnCount As Integer
        connOrdersSelect1 = dsDefault.GetReadOnlyConnection()
        cmOrdersSelect1 = connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM [Orders] (NOLOCK) WHERE [CompanyID] = @CompanyID " _
        , False)
        If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
        End If
        cmOrdersSelect1.SetParameter(0, companyID)
        OrdersSelect1 = cmOrdersSelect1.FetchData()
        If (OrdersSelect1.IsDBNull(0)) Then
            intReturnCount = 0
        Else
            intReturnCount = OrdersSelect1.GetInt32(0)
        End If
        OrdersSelect1.Close()
        dsDefault.CloseConnection(connOrdersSelect1)
        Return intReturnCount
    End Function
    ''' <summary>
    ''' Loads all orders tied to one employee, using the EmployeeID on the detached seed row as the
    ''' filter.
    ''' </summary>
    Public Overridable Overloads Function FillByEmployeeID(ByVal dataSet As OrdersDataSet, ByVal employeeID As Integer) As Integer Implements IOrdersDataAdapter.FillByEmployeeID
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.EmployeeID = employeeID
        Try
            LoadByEmployeeID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    'Fill the EmployeeID records specified by the range 
    Public Overridable Overloads Function FillPageByEmployeeID(ByVal dataSet As OrdersDataSet, ByVal employeeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersDataAdapter.FillPageByEmployeeID
        ' Paged employee fill with the caller's start row and row limit.
        InitializeMembers()
        OrdersSet = dataSet
        rowOrders = OrdersSet.Orders.NewOrdersRow
        rowOrders.EmployeeID = employeeID
        Try
            LoadByEmployeeID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Count wrapper for EmployeeID: DataStore setup, internal query, Cleanup in Finally.
    ''' </summary>
    Public Overridable Overloads Function GetRecordCountByEmployeeID(ByVal employeeID As Integer) As Integer Implements IOrdersDataAdapter.GetRecordCountByEmployeeID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByEmployeeID(employeeID)
        Finally
            Cleanup()
        End Try
    End Function
    ''' <summary>
    ''' Counts orders for one employee with the same parameter and NULL handling as the other
    ''' filtered counts.
    ''' </summary>
    Private Overloads Function GetInternalRecordCountByEmployeeID(ByVal employeeID As Integer) As Integer
        Dim intReturnCount As Integer
        connOrdersSelect1 = dsDefault.GetReadOnlyConnection()
        cmOrdersSelect1 = connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM [Orders] (NOLOCK) WHERE [EmployeeID] = @EmployeeID" & _
        " ", False)
        If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@EmployeeID", SqlDbType.Int))
        End If
        cmOrdersSelect1.SetParameter(0, employeeID)
        OrdersSelect1 = cmOrdersSelect1.FetchData()
        If (OrdersSelect1.IsDBNull(0)) Then
            intReturnCount = 0
        Else
            intReturnCount = OrdersSelect1.GetInt32(0)
        End If
        OrdersSelect1.Close()
        dsDefault.CloseConnection(connOrdersSelect1)
        Return intReturnCount
    End Function
    ''' <summary>
    ''' Entry point for the generic IDataAdapter contract. A typed set is filled directly. Any other
    ''' DataSet gets a new OrdersDataSet filled and then merged in, so the caller's tables receive
    ''' the Orders schema and rows through Merge. It returns 0 in both cases.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IOrdersDataAdapter.Fill
        OrdersSet = TryCast(dataSet, OrdersDataSet)
        If Not (OrdersSet Is Nothing) Then
            Return Fill(OrdersSet)
        Else
            OrdersSet = New OrdersDataSet
            Fill(OrdersSet)
            dataSet.Merge(OrdersSet)
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Loads one page of all orders. startRow and maxRows go unchanged to LoadChildOrders, the same
    ''' loader that the unpaged Fill calls with 0 and -1.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As OrdersDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersDataAdapter.FillPage
        InitializeMembers()
        OrdersSet = dataSet
        Try
            LoadChildOrders(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Total order count, wrapped in the same setup and cleanup as the filtered counts.
    ''' </summary>
    Public Overridable Overloads Function GetRecordCount() As Integer Implements IOrdersDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try
    End Function
    ''' <summary>
    ''' Uses the Select2 fields and a query with no parameters, so it needs no parameter setup. A
    ''' NULL result gives 0.
    ''' </summary>
    Private Overloads Function GetInternalRecordCount() As Integer
        Dim intReturnCount As Integer
        connOrdersSelect2 = dsDefault.GetReadOnlyConnection()
        cmOrdersSelect2 = connOrdersSelect2.GetCommand("SELECT COUNT(*) FROM [Orders] (NOLOCK) ", False)
        OrdersSelect2 = cmOrdersSelect2.FetchData()
        If (OrdersSelect2.IsDBNull(0)) Then
            intReturnCount = 0
        Else
            intReturnCount = OrdersSelect2.GetInt32(0)
        End If
        OrdersSelect2.Close()
        dsDefault.CloseConnection(connOrdersSelect2)
        Return intReturnCount
    End Function
    ''' <summary>
    ''' Creates the fill parameter list once: a single Int parameter named OrderID with no value.
    ''' After the caller sets its Value, Fill(OrdersDataSet) loads just that order. Later calls
    ''' return the same array.
    ''' </summary>
    Public Overridable Overloads Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim customParameter As SqlParameter
            customParameter = New SqlParameter("OrderID", SqlDbType.Int)
            fillDataParameters = New SqlParameter() {customParameter}
        End If
        Return fillDataParameters
    End Function
    ''' <summary>
    ''' Saves all pending changes to orders in one transaction. CType throws for a DataSet that is
    ''' not an OrdersDataSet, while Nothing passes the cast and reaches the ArgumentException
    ''' branch. InitializeMembers must come before GetReadWriteConnection because it creates the
    ''' DataStore.
    ''' </summary>
    Public Overridable Overloads Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update, IOrdersDataAdapter.Update
        Dim typedSet As OrdersDataSet = CType(dataSet, OrdersDataSet)
        InitializeMembers()
        connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
        OrdersSet = typedSet
        Dim recOrders As OrdersDataSet.OrdersRow
        If Not (OrdersSet Is Nothing) Then
            Try
                connDefault.BeginTransaction()
                For Each recOrders In OrdersSet.Orders
                    rowOrders = recOrders
                    ' Rows with no pending change are skipped, so only added, modified or deleted
                    ' rows cost a database call.
                    If (Deklarit.Data.Helpers.IsRowChanged(rowOrders)) Then
                        ' ReadRowOrders runs before the branch, and the non-added path relies on
                        ' _Gxremove being set by then to choose between Delete and UpdateOrders.
                        ReadRowOrders()
                        If (rowOrders.RowState = DataRowState.Added) Then
                            InsertOrders()
                        Else
                            If (_Gxremove) Then
                                Delete()
                            Else
                                UpdateOrders()
                            End If
                        End If
                    End If
                Next recOrders

                ' Changes are accepted only after the commit, so a failed commit leaves the data
                ' set's pending rows in place.
                connDefault.Commit()
                dataSet.AcceptChanges()
            Catch e As Exception
                ' Every change made in this call is rolled back on any failure. The bare Throw
                ' then rethrows the same exception, and the data set keeps its pending changes for
                ' a retry.
                connDefault.Rollback()
                Throw
            Finally
                Cleanup()
            End Try
        Else
            ' This branch is outside the Try, so Cleanup is called here explicitly before the
            ' exception leaves the method.
            Cleanup()
            Throw New ArgumentException(resourceManager.GetString("nulldset"))
        End If
        ' It returns 0 regardless of how many rows were written.
        Return 0
    End Function
    ''' <summary>
    ''' Processes one detail row by running the detail load actions first and then adding the row,
    ''' keeping the two steps together and in that order.
    ''' </summary>
    Private Sub LoadRowOrdersdetails()
        OnLoadActionsOrdersdetails()
        AddRowOrdersdetails()
    End Sub
End Class
