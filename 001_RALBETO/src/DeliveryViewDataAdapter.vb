' Loads a read-only, joined view of delivery lines into a typed DeliveryViewDataSet: each
' DeliveryDetails row is joined to its order, company, state, suburb, delivery, employee and
' vehicle, and rows whose order is a pickup are left out. Fill and FillPage reset per-record state
' with Initialize and rebuild the ORDER BY text from Order. They then hand off to executePrivate,
' which builds the SELECT, optionally skips and limits rows, and calls GetOrderTotalCost for each
' record to total its order's item prices and weights before adding the row. Filter and Order are
' set by the caller beforehand and feed the WHERE and ORDER BY text, and GetRecordCount counts
' with the same filter. Cleanup swaps in a fresh DataStore after each fill, and the IDataAdapter
' members mostly return fixed values because the adapter never writes back.
Imports Deklarit.Data
Imports System.Collections
Imports System.Data.SqlClient
Imports Deklarit.Utils
''' <summary>
''' Only the Fill and FillPage paths of IDataAdapter do real work here; Update throws and the
''' mapping and schema members return fixed values.
''' </summary>
Public Class DeliveryViewDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, IDeliveryViewDataAdapter


#Region "private variables"

    ''' <summary>
    ''' Target of the current fill; set by each Fill or FillPage call and read by executePrivate and
    ''' AddRowDeliverydetails.
    ''' </summary>
    Private DeliveryViewSet As DeliveryViewDataSet
    ''' <summary>
    ''' Backing field for Transaction; when it is Nothing, executePrivate opens its own read-only
    ''' connection instead.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Raw filter text as given through Filter; filterString holds the converted version that is
    ''' spliced into the WHERE clause.
    ''' </summary>
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' ORDER BY text built from orderArray by GetOrderString; rebuilt at the start of every fill,
    ''' so changes to Order take effect on the next fill.
    ''' </summary>
    Private orderString As String
    Private orderArray As ArrayList
    ''' <summary>
    ''' Stays an empty array once created; no code here adds parameters to it.
    ''' </summary>
    Private fillDataParameters As SqlParameter()

    ''' <summary>
    ''' Row being assembled in the read loop; a fresh row is created for each database record before
    ''' it is added to the table.
    ''' </summary>
    Private rowDeliveryDetails As DeliveryViewDataSet.DeliveryDetailsRow

    ''' <summary>
    ''' Per-record column buffers: executePrivate reads each column into one of these fields, then
    ''' copies them into rowDeliveryDetails.
    ''' </summary>
    Private m_DeliveryPriority As Short
    Private m_RecordCount As Integer


    Private m_DeliveryID As Integer
    Private m_VehicleID As Integer
    Private m_EmployeeID As Integer
    Private m_OrderID As Integer
    Private m_CompanyID As Integer
    Private m_SuburbID As Integer
    Private m_StateID As Integer
    ''' <summary>
    ''' Sums filled by GetOrderTotalCost for the current record's order and copied straight into the
    ''' row without a null flag.
    ''' </summary>
    Private m_OrderTotalCost As Decimal
    Private m_OrderTotalWeight As Decimal
    Private m_ItemTotalPrice As Decimal

    ''' <summary>
    ''' SQL text of the current fill query, set to one of three shapes by executePrivate.
    ''' </summary>
    Private scmdbuf As String
    Private m_DeliveryDate As Date

    ''' <summary>
    ''' Null flags paired with the buffers; the dsDefault.Db getters set each one for its column,
    ''' and the row copy writes DBNull where a flag is True.
    ''' </summary>
    Private m__DeliveryIDIsNull As Boolean
    Private m__VehicleIDIsNull As Boolean
    Private m__CarPlateIsNull As Boolean
    Private m__EmployeeIDIsNull As Boolean
    Private m__EmployeeFirstNameIsNull As Boolean
    Private m__EmployeeLastNameIsNull As Boolean
    Private m__DeliveryDateIsNull As Boolean
    Private m__OrderIDIsNull As Boolean
    Private m__OrderNoIsNull As Boolean
    Private m__CompanyIDIsNull As Boolean
    Private m__CompanyNameIsNull As Boolean
    Private m__CompanyAddressIsNull As Boolean
    Private m__CompanyCreditDaysIsNull As Boolean
    Private m__SuburbIDIsNull As Boolean
    Private m__SuburbNameIsNull As Boolean
    Private m__StateIDIsNull As Boolean
    Private m__StateNameIsNull As Boolean
    Private m__SuburbPostcodeIsNull As Boolean
    Private m__OrderHalfPackagedIsNull As Boolean
    Private m_OrderHalfPackaged As Boolean
    Private m__OrderPackagedIsNull As Boolean
    Private m_OrderPackaged As Boolean
    Private m__DeliveryPriorityIsNull As Boolean
    Private m__DeliveryInstructionsIsNull As Boolean
    Private m__OrderPickupIsNull As Boolean
    Private m_OrderPickup As Boolean
    Private m_CarPlate As String
    Private m_EmployeeFirstName As String
    Private m_EmployeeLastName As String
    Private m_OrderNo As String
    Private m_CompanyName As String
    Private m_CompanyAddress As String
    Private m_CompanyCreditDays As String
    Private m_SuburbName As String
    Private m_StateName As String
    Private m_SuburbPostcode As String
    Private m_DeliveryInstructions As String
    ''' <summary>
    ''' Source of read-only connections for all three queries; Cleanup disposes it and replaces it
    ''' after each fill.
    ''' </summary>
    Private dsDefault As New Deklarit.Data.DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    Private resourceManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Connection, command and reader for the COUNT query in GetInternalRecordCount.
    ''' </summary>
    Private connDeliveryDetailsSelect1 As ReadOnlyConnection
    Private cmDeliveryDetailsSelect1 As ReadOnlyCommand
    Private DeliveryDetailsSelect1 As IDataReader

    ''' <summary>
    ''' Connection, command and reader for the main row query in executePrivate.
    ''' </summary>
    Private connDeliveryDetailsSelect2 As ReadOnlyConnection
    Private cmDeliveryDetailsSelect2 As ReadOnlyCommand
    Private DeliveryDetailsSelect2 As IDataReader

    ''' <summary>
    ''' Connection, command and reader for the per-order item query in GetOrderTotalCost, opened
    ''' while the main reader is still open on its own connection.
    ''' </summary>
    Private connOrdersDetailsSelect1 As ReadOnlyConnection
    Private cmOrdersDetailsSelect1 As ReadOnlyCommand
    Private OrdersDetailsSelect1 As IDataReader


#End Region

#Region "Constructors and OrderBy"

    ''' <summary>
    ''' Starts with an empty Order, so orderString is empty and fills come back in whatever order
    ''' the database returns until sort attributes are added.
    ''' </summary>
    Public Sub New()
        Init_order_Deliverydetails()
        orderString = GetOrderString(Me.Order)

    End Sub

    ''' <summary>
    ''' Optional transaction whose connection the fill query runs on. Initialize replaces it with
    ''' the thread's stored transaction when it is Nothing or has no connection; the count query and
    ''' GetOrderTotalCost do not use it.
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
    ''' List of OrderAttribute objects read by GetOrderString at each fill; setting it to Nothing
    ''' makes that call fail with a NullReferenceException.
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
    ''' Builds the ORDER BY suffix: the first attribute is prefixed by " ORDER BY ", later ones by
    ''' ", ", and descending ones get " DESC". OrderNo ascending then DeliveryDate descending gives
    ''' " ORDER BY  T2.[OrderNo],  T6.[DeliveryDate] DESC"; an empty list gives an empty string, so
    ''' the query ends at the WHERE clause.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim strOrder As String = ""
        Dim strComma As String = ""
        If ListOrder.Count > 0 Then
            strComma = " ORDER BY "
        End If

        ' Every list item must be an OrderAttribute; any other type makes the For Each conversion
        ' throw.
        Dim curAttr As OrderAttribute
        For Each curAttr In ListOrder
            If curAttr.OrderAttributeAscending Then
                strOrder = strOrder & strComma & " " & curAttr.OrderAttributeString
            Else
                strOrder = strOrder & strComma & " " & curAttr.OrderAttributeString & " DESC"
            End If
            strComma = ", "
        Next

        Return strOrder
    End Function
#End Region

#Region "IDataAdapter members"
    ''' <summary>
    ''' Fixed at Passthrough; assignments are ignored.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
            'do nothing
        End Set
    End Property

    ''' <summary>
    ''' Fixed at Ignore; assignments are ignored.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
            'do nothing
        End Set
    End Property

    ''' <summary>
    ''' Returns a new empty collection on every read, so mappings added to it are not kept and fills
    ''' never consult them.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim Collection As New System.Data.Common.DataTableMappingCollection()
            Return Collection
        End Get
    End Property

    ''' <summary>
    ''' Reads nothing from the database: it returns the tables already in dataSet as an array in
    ''' index order and ignores schemaType.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements System.Data.IDataAdapter.FillSchema
        Dim ds As DataSet
        Dim dt(dataSet.Tables.Count - 1) As DataTable

        ds = dataSet
        ds.Tables.CopyTo(dt, 0)

        Return dt
    End Function

    ''' <summary>
    ''' The adapter is read-only; every call throws InvalidOperationException.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update
        Throw New System.InvalidOperationException
    End Function

    ''' <summary>
    ''' Lazily creates an empty parameter array and returns that same array on later calls; the fill
    ''' queries take no caller parameters.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            fillDataParameters = New SqlParameter(-1) {}
        End If
        Return fillDataParameters
    End Function
#End Region

#Region "Fill Methods"

    '
    ' Call the Fill method with a DeliveryViewDataSet and the method will automatically create
    ' and initialize the fields and parameters for the commands and then execute the generated SQL statement.
    '
    Public Overridable Overloads Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IDeliveryViewDataAdapter.Fill
        ' A DeliveryViewDataSet is filled directly; any other set gets the rows through a
        ' temporary typed set that is merged into it. Both paths return 0, because the typed
        ' overload never reports a row count.
        DeliveryViewSet = TryCast(dataSet, DeliveryViewDataSet)
        If Not (DeliveryViewSet Is Nothing) Then
            Return Fill(DeliveryViewSet)
        Else
            DeliveryViewSet = New DeliveryViewDataSet
            Me.Fill(DeliveryViewSet)
            dataSet.Merge(DeliveryViewSet)
            Return 0
        End If
    End Function

    Public Overridable Overloads Function FillPage(ByVal dataSet As DataSet, _
                                                   ByVal startRow As Integer, _
                                                   ByVal maxRows As Integer) As Integer Implements IDeliveryViewDataAdapter.FillPage
        ' Same dispatch as Fill: a typed set is paged directly, any other set receives a merged
        ' copy of the page.
        DeliveryViewSet = TryCast(dataSet, DeliveryViewDataSet)
        If Not (DeliveryViewSet Is Nothing) Then
            Return FillPage(DeliveryViewSet, startRow, maxRows)
        Else
            DeliveryViewSet = New DeliveryViewDataSet
            Me.FillPage(DeliveryViewSet, startRow, maxRows)
            dataSet.Merge(DeliveryViewSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Full load: executePrivate gets startRow 0 and maxRows -1, which selects every matching row
    ''' with no TOP clause. Initialize runs first so the column buffers and Transaction are reset
    ''' before reading.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As DeliveryViewDataSet) As Integer Implements IDeliveryViewDataAdapter.Fill

        DeliveryViewSet = dataSet
        rowDeliveryDetails = DeliveryViewSet.DeliveryDetails.NewDeliveryDetailsRow()
        '
        ' call a function that initializes the fields and parameters
        ' for the commands
        '
        Me.Initialize()
        ' Re-derives the sort text so Order changes since the last fill are applied.
        orderString = GetOrderString(Me.Order)
        ' Cleanup in Finally replaces the data store even when the query throws; on success
        ' executePrivate has already called it once.
        Try
            '
            ' Execute the generated query
            '
            executePrivate(0, -1)
        Finally
            ' explicitly release all ConnectionElements
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Paged load: startRow counts rows to skip and maxRows caps how many are added. With startRow
    ''' 20 and maxRows 10 the query runs TOP 30, skips the first 20 and adds rows 21 to 30.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As DeliveryViewDataSet, _
                            ByVal startRow As Integer, _
                            ByVal maxRows As Integer) As Integer Implements IDeliveryViewDataAdapter.FillPage

        DeliveryViewSet = dataSet
        rowDeliveryDetails = DeliveryViewSet.DeliveryDetails.NewDeliveryDetailsRow()
        '
        ' call a function that initializes the fields and parameters
        ' for the commands
        '
        Me.Initialize()
        orderString = GetOrderString(Me.Order)
        Try
            '
            ' Execute the generated query
            '
            executePrivate(startRow, maxRows)
        Finally
            ' explicitly release all ConnectionElements
            Me.Cleanup()
        End Try
        Return 0
    End Function

#End Region

#Region "Get Methods"

    '
    ' Returns the number of records that the adapter will retrieve from the database
    '
    Public Overridable Function GetRecordCount() As Integer Implements IDeliveryViewDataAdapter.GetRecordCount
        ' Delegates to GetInternalRecordCount, so the count reflects Filter as it stands at call
        ' time.
        Dim rowCount As Integer = 0
        rowCount = GetInternalRecordCount()

        Return rowCount
    End Function

    Private Function GetInternalRecordCount() As Integer
        ' Takes a new read-only connection from dsDefault, which the Finally block closes whatever
        ' the query does.
        connDeliveryDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        DeliveryDetailsSelect1 = Nothing
        Try

        ' Counts with the same joins, Filter and pickup exclusion as the fill query but without
        ' Order. It also uses its own connection rather than Transaction. The result therefore
        ' matches a Fill with the same Filter.
        cmDeliveryDetailsSelect1 = connDeliveryDetailsSelect1.GetCommand("SELECT COUNT(*) " & _
            "FROM ((((((([DeliveryDetails] T1 " & _
            "INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) " & _
            "LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) " & _
            "LEFT JOIN [State] T4 ON T4.[StateID] = T3.[StateID]) " & _
            "LEFT JOIN [Suburb] T5 ON T5.[SuburbID] = T3.[SuburbID]) " & _
            "INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) " & _
            "INNER JOIN [Employee] T7 ON T7.[EmployeeID] = T6.[EmployeeID]) " & _
            "INNER JOIN [Vehicle] T8 ON T8.[VehicleID] = T6.[VehicleID]) WHERE " & filterString & " T2.[OrderPickup] = 0 ", False)

        cmDeliveryDetailsSelect1.ErrorMask = ErrorMask.Exception
        DeliveryDetailsSelect1 = cmDeliveryDetailsSelect1.FetchData()
        ' A NULL count reads as 0. FetchData leaves the reader on the single result row, so column
        ' 0 is read without calling Read.
        If DeliveryDetailsSelect1.IsDBNull(0) Then
            m_RecordCount = 0
        Else
            m_RecordCount = DeliveryDetailsSelect1.GetInt32(0)
        End If
        Finally
            ' The reader is still Nothing if GetCommand or FetchData threw, hence the check before
            ' Close.
            If DeliveryDetailsSelect1 IsNot Nothing Then DeliveryDetailsSelect1.Close()
            dsDefault.CloseConnection(connDeliveryDetailsSelect1)
        End Try

        Return m_RecordCount
    End Function

#End Region

#Region "Insert/Update/Delete Methods"

#End Region

#Region "Fill One Table or GetRecordCount For One Table Methods"

#End Region

#Region "private methods, variables, and constructors"

    '
    ' retrieves the rows from the database and loads them into the DataSet
    '
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' With a transaction, the query runs on that transaction's connection and within it;
        ' otherwise a fresh read-only connection is used.
        If Not (Me.Transaction Is Nothing) Then
            connDeliveryDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(Me.Transaction.Connection, Me.Transaction)
        Else
            connDeliveryDetailsSelect2 = dsDefault.GetReadOnlyConnection()
        End If

        ' Three query shapes: maxRows >= 0 with startRow 0 fetches TOP maxRows; a later start
        ' fetches TOP startRow + maxRows and the skip loop below discards the leading rows; a
        ' negative maxRows fetches everything. Filter text and ORDER BY are spliced in unchanged
        ' in all three.
        If (maxRows >= 0) Then
            If startRow = 0 Then

                scmdbuf = "SELECT TOP " & maxRows.ToString() & _
                              "  T1.[DeliveryID], T6.[VehicleID], T8.[CarPlate], T6.[EmployeeID], T7.[EmployeeFirstName], " & _
                              "T7.[EmployeeLastName], T6.[DeliveryDate], T1.[OrderID], T2.[OrderNo], T2.[CompanyID], " & _
                              "T3.[CompanyName], T3.[CompanyAddress], T3.[CompanyCreditDays], T3.[SuburbID], T5.[SuburbName], " & _
                              "T3.[StateID], T4.[StateName], T5.[SuburbPostcode], T2.[OrderHalfPackaged], T2.[OrderPackaged], " & _
                              "T1.[DeliveryPriority], T1.[DeliveryInstructions], T2.[OrderPickup] FROM ((((((([DeliveryDetails] T1 " & _
                              "INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) " & _
                              "LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) " & _
                              "LEFT JOIN [State] T4 ON T4.[StateID] = T3.[StateID]) " & _
                              "LEFT JOIN [Suburb] T5 ON T5.[SuburbID] = T3.[SuburbID]) " & _
                              "INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) " & _
                              "INNER JOIN [Employee] T7 ON T7.[EmployeeID] = T6.[EmployeeID]) " & _
                              "INNER JOIN [Vehicle] T8 ON T8.[VehicleID] = T6.[VehicleID]) " & _
                              "WHERE " & filterString & " T2.[OrderPickup] = 0" & orderString & ""
            Else
                scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & _
                              "  T1.[DeliveryID], T6.[VehicleID], T8.[CarPlate], T6.[EmployeeID], T7.[EmployeeFirstName], " & _
                              "T7.[EmployeeLastName], T6.[DeliveryDate], T1.[OrderID], T2.[OrderNo], T2.[CompanyID], " & _
                              "T3.[CompanyName], T3.[CompanyAddress], T3.[CompanyCreditDays], T3.[SuburbID], T5.[SuburbName], " & _
                              "T3.[StateID], T4.[StateName], T5.[SuburbPostcode], T2.[OrderHalfPackaged], T2.[OrderPackaged], " & _
                              "T1.[DeliveryPriority], T1.[DeliveryInstructions], T2.[OrderPickup] FROM ((((((([DeliveryDetails] T1 " & _
                              "INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) " & _
                              "LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) " & _
                              "LEFT JOIN [State] T4 ON T4.[StateID] = T3.[StateID]) " & _
                              "LEFT JOIN [Suburb] T5 ON T5.[SuburbID] = T3.[SuburbID]) " & _
                              "INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) " & _
                              "INNER JOIN [Employee] T7 ON T7.[EmployeeID] = T6.[EmployeeID]) " & _
                              "INNER JOIN [Vehicle] T8 ON T8.[VehicleID] = T6.[VehicleID]) " & _
                              "WHERE " & filterString & " T2.[OrderPickup] = 0" & orderString & ""
            End If
        Else
            scmdbuf = "SELECT T1.[DeliveryID], T6.[VehicleID], T8.[CarPlate], T6.[EmployeeID], T7.[EmployeeFirstName], " & _
                          "T7.[EmployeeLastName], T6.[DeliveryDate], T1.[OrderID], T2.[OrderNo], T2.[CompanyID], " & _
                          "T3.[CompanyName], T3.[CompanyAddress], T3.[CompanyCreditDays], T3.[SuburbID], T5.[SuburbName], " & _
                          "T3.[StateID], T4.[StateName], T5.[SuburbPostcode], T2.[OrderHalfPackaged], T2.[OrderPackaged], " & _
                          "T1.[DeliveryPriority], T1.[DeliveryInstructions], T2.[OrderPickup] FROM ((((((([DeliveryDetails] T1 " & _
                          "INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) " & _
                          "LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) " & _
                          "LEFT JOIN [State] T4 ON T4.[StateID] = T3.[StateID]) " & _
                          "LEFT JOIN [Suburb] T5 ON T5.[SuburbID] = T3.[SuburbID]) " & _
                          "INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) " & _
                          "INNER JOIN [Employee] T7 ON T7.[EmployeeID] = T6.[EmployeeID]) " & _
                          "INNER JOIN [Vehicle] T8 ON T8.[VehicleID] = T6.[VehicleID]) " & _
                          "WHERE " & filterString & " T2.[OrderPickup] = 0" & orderString & " "
        End If


        cmDeliveryDetailsSelect2 = connDeliveryDetailsSelect2.GetCommand(scmdbuf, False)
        cmDeliveryDetailsSelect2.ErrorMask = ErrorMask.Exception
        DeliveryDetailsSelect2 = cmDeliveryDetailsSelect2.FetchData()

        ' Skips startRow records by reading past them. FetchData leaves the reader on the first
        ' record, so after startRow reads it sits on record startRow + 1, the first one to load;
        ' if the result runs out first, HasMoreRows turns False and nothing is added.
        While (cmDeliveryDetailsSelect2.HasMoreRows) AndAlso startRow > 0
            cmDeliveryDetailsSelect2.HasMoreRows = DeliveryDetailsSelect2.Read()
            startRow -= 1
        End While

        ' recordCount starts at 0 and only grows, so it never equals a negative maxRows: with
        ' maxRows -1 the loop runs until the reader is exhausted, and with maxRows 10 it stops
        ' after ten rows.
        Dim recordCount As Integer = 0
        While (cmDeliveryDetailsSelect2.HasMoreRows) AndAlso recordCount <> maxRows
            ' Column positions follow the SELECT list, from 0 for DeliveryID to 22 for
            ' OrderPickup, which is also the order of the Attribute enum.
            m_DeliveryID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 0, m__DeliveryIDIsNull)
            m_VehicleID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 1, m__VehicleIDIsNull)
            m_CarPlate = dsDefault.Db.GetString(DeliveryDetailsSelect2, 2, m__CarPlateIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 3, m__EmployeeIDIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 4, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 5, m__EmployeeLastNameIsNull)
            m_DeliveryDate = dsDefault.Db.GetDateTime(DeliveryDetailsSelect2, 6, m__DeliveryDateIsNull)
            m_OrderID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 7, m__OrderIDIsNull)
            m_OrderNo = dsDefault.Db.GetString(DeliveryDetailsSelect2, 8, m__OrderNoIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 9, m__CompanyIDIsNull)
            m_CompanyName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 10, m__CompanyNameIsNull)
            m_CompanyAddress = dsDefault.Db.GetString(DeliveryDetailsSelect2, 11, m__CompanyAddressIsNull)
            m_CompanyCreditDays = dsDefault.Db.GetString(DeliveryDetailsSelect2, 12, m__CompanyCreditDaysIsNull)
            m_SuburbID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 13, m__SuburbIDIsNull)
            m_SuburbName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 14, m__SuburbNameIsNull)
            m_StateID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 15, m__StateIDIsNull)
            m_StateName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 16, m__StateNameIsNull)
            m_SuburbPostcode = dsDefault.Db.GetString(DeliveryDetailsSelect2, 17, m__SuburbPostcodeIsNull)
            m_OrderHalfPackaged = dsDefault.Db.GetBoolean(DeliveryDetailsSelect2, 18, m__OrderHalfPackagedIsNull)
            m_OrderPackaged = dsDefault.Db.GetBoolean(DeliveryDetailsSelect2, 19, m__OrderPackagedIsNull)
            m_DeliveryPriority = dsDefault.Db.GetInt16(DeliveryDetailsSelect2, 20, m__DeliveryPriorityIsNull)
            m_DeliveryInstructions = dsDefault.Db.GetString(DeliveryDetailsSelect2, 21, m__DeliveryInstructionsIsNull)
            m_OrderPickup = dsDefault.Db.GetBoolean(DeliveryDetailsSelect2, 22, m__OrderPickupIsNull)

            m_OrderNo = dsDefault.Db.GetString(DeliveryDetailsSelect2, 8, m__OrderNoIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 9, m__CompanyIDIsNull)
            m_OrderHalfPackaged = dsDefault.Db.GetBoolean(DeliveryDetailsSelect2, 18, m__OrderHalfPackagedIsNull)
            m_OrderPackaged = dsDefault.Db.GetBoolean(DeliveryDetailsSelect2, 19, m__OrderPackagedIsNull)
            m_OrderPickup = dsDefault.Db.GetBoolean(DeliveryDetailsSelect2, 22, m__OrderPickupIsNull)
            m_CompanyName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 10, m__CompanyNameIsNull)
            m_CompanyAddress = dsDefault.Db.GetString(DeliveryDetailsSelect2, 11, m__CompanyAddressIsNull)
            m_CompanyCreditDays = dsDefault.Db.GetString(DeliveryDetailsSelect2, 12, m__CompanyCreditDaysIsNull)
            m_SuburbID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 13, m__SuburbIDIsNull)
            m_StateID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 15, m__StateIDIsNull)
            m_StateName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 16, m__StateNameIsNull)
            m_SuburbName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 14, m__SuburbNameIsNull)
            m_SuburbPostcode = dsDefault.Db.GetString(DeliveryDetailsSelect2, 17, m__SuburbPostcodeIsNull)
            m_VehicleID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 1, m__VehicleIDIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 3, m__EmployeeIDIsNull)
            m_DeliveryDate = dsDefault.Db.GetDateTime(DeliveryDetailsSelect2, 6, m__DeliveryDateIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 4, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 5, m__EmployeeLastNameIsNull)
            m_CarPlate = dsDefault.Db.GetString(DeliveryDetailsSelect2, 2, m__CarPlateIsNull)

            ' Assign Values to the DataSet
            Me.GetOrderTotalCost(m_OrderID)
            ' GetOrderTotalCost has just set m_OrderTotalCost and m_OrderTotalWeight for this
            ' record's order. A new row is made per record, since every added row becomes part of
            ' the table.
            rowDeliveryDetails = DeliveryViewSet.DeliveryDetails.NewDeliveryDetailsRow()
            ' IIf evaluates both branches and returns Object, so each cell receives either
            ' DBNull.Value or the boxed buffer value according to its null flag.
            rowDeliveryDetails.Item("DeliveryID") = IIf(Me.m__DeliveryIDIsNull, DBNull.Value, Me.m_DeliveryID)
            rowDeliveryDetails.Item("VehicleID") = IIf(Me.m__VehicleIDIsNull, DBNull.Value, Me.m_VehicleID)
            rowDeliveryDetails.Item("CarPlate") = IIf(Me.m__CarPlateIsNull, DBNull.Value, Me.m_CarPlate)
            rowDeliveryDetails.Item("EmployeeID") = IIf(Me.m__EmployeeIDIsNull, DBNull.Value, Me.m_EmployeeID)
            rowDeliveryDetails.Item("EmployeeFirstName") = IIf(Me.m__EmployeeFirstNameIsNull, DBNull.Value, Me.m_EmployeeFirstName)
            rowDeliveryDetails.Item("EmployeeLastName") = IIf(Me.m__EmployeeLastNameIsNull, DBNull.Value, Me.m_EmployeeLastName)
            rowDeliveryDetails.Item("DeliveryDate") = IIf(Me.m__DeliveryDateIsNull, DBNull.Value, Me.m_DeliveryDate)
            rowDeliveryDetails.Item("OrderID") = IIf(Me.m__OrderIDIsNull, DBNull.Value, Me.m_OrderID)
            rowDeliveryDetails.Item("OrderNo") = IIf(Me.m__OrderNoIsNull, DBNull.Value, Me.m_OrderNo)
            rowDeliveryDetails.Item("CompanyID") = IIf(Me.m__CompanyIDIsNull, DBNull.Value, Me.m_CompanyID)
            rowDeliveryDetails.Item("CompanyName") = IIf(Me.m__CompanyNameIsNull, DBNull.Value, Me.m_CompanyName)
            rowDeliveryDetails.Item("CompanyAddress") = IIf(Me.m__CompanyAddressIsNull, DBNull.Value, Me.m_CompanyAddress)
            rowDeliveryDetails.Item("CompanyCreditDays") = IIf(Me.m__CompanyCreditDaysIsNull, DBNull.Value, Me.m_CompanyCreditDays)
            rowDeliveryDetails.Item("SuburbID") = IIf(Me.m__SuburbIDIsNull, DBNull.Value, Me.m_SuburbID)
            rowDeliveryDetails.Item("SuburbName") = IIf(Me.m__SuburbNameIsNull, DBNull.Value, Me.m_SuburbName)
            rowDeliveryDetails.Item("StateID") = IIf(Me.m__StateIDIsNull, DBNull.Value, Me.m_StateID)
            rowDeliveryDetails.Item("StateName") = IIf(Me.m__StateNameIsNull, DBNull.Value, Me.m_StateName)
            rowDeliveryDetails.Item("SuburbPostcode") = IIf(Me.m__SuburbPostcodeIsNull, DBNull.Value, Me.m_SuburbPostcode)
            ' The totals have no null flag: an order with no item rows gets 0 for both.
            rowDeliveryDetails.OrderTotalWeight = Me.m_OrderTotalWeight
            rowDeliveryDetails.OrderTotalCost = Me.m_OrderTotalCost
            rowDeliveryDetails.Item("OrderHalfPackaged") = IIf(Me.m__OrderHalfPackagedIsNull, DBNull.Value, Me.m_OrderHalfPackaged)
            rowDeliveryDetails.Item("OrderPackaged") = IIf(Me.m__OrderPackagedIsNull, DBNull.Value, Me.m_OrderPackaged)
            rowDeliveryDetails.Item("DeliveryPriority") = IIf(Me.m__DeliveryPriorityIsNull, DBNull.Value, Me.m_DeliveryPriority)
            rowDeliveryDetails.Item("DeliveryInstructions") = IIf(Me.m__DeliveryInstructionsIsNull, DBNull.Value, Me.m_DeliveryInstructions)

            ' OrderPickup is always False here, because the WHERE clause keeps only rows where
            ' T2.[OrderPickup] = 0.
            rowDeliveryDetails.Item("OrderPickup") = IIf(Me.m__OrderPickupIsNull, DBNull.Value, Me.m_OrderPickup)
            ' Adds the row and accepts it, so it enters the table in the Unchanged state.
            Me.AddRowDeliverydetails()
            recordCount = recordCount + 1
            cmDeliveryDetailsSelect2.HasMoreRows = DeliveryDetailsSelect2.Read()
        End While

        ' Reached only when the loop finishes normally; it closes the reader and connection and
        ' replaces the data store, and Fill's Finally then calls Cleanup a second time.
        DeliveryDetailsSelect2.Close()
        dsDefault.CloseConnection(connDeliveryDetailsSelect2)
        Cleanup()


    End Sub

    ''' <summary>
    ''' Totals one order's items. An item that is not weight-based costs quantity times unit price,
    ''' a weight-based one costs weight times unit price, and every item's weight column is added to
    ''' the total weight. A weight-based item of weight 2.5 at price 4 plus a quantity item of 3 at
    ''' price 2 gives a cost of 10 + 6 = 16.
    ''' </summary>
    Protected Sub GetOrderTotalCost(ByVal OrderID As Integer)
        ' Reset first so an order with no items reports 0 rather than the previous record's
        ' totals.
        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0

        ' Uses its own read-only connection rather than Transaction, and runs once per loaded
        ' record.
        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()

        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT [OrderID]," & _
            " [ProductID], [OrderItemWeight], [OrderItemWeightBased]," & _
            " [ItemUnitPrice], [OrderItemQuantity] FROM [OrdersDetails]" & _
            " WHERE [OrderID] = @OrderID" & _
            " ORDER BY [OrderID] ", False)
        ' The @OrderID parameter is added only when the command has none yet; its value is then
        ' set by position 0.
        If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))
        cmOrdersDetailsSelect1.SetParameter(0, OrderID)
        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.Exception
        OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()

        ' The WHERE clause already limits rows to this OrderID, so the ID comparison holds for
        ' every row and the loop ends when HasMoreRows turns False.
        While cmOrdersDetailsSelect1.HasMoreRows AndAlso OrdersDetailsSelect1.GetInt32(0) = OrderID


            If Not OrdersDetailsSelect1.GetBoolean(3) Then
                m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(5) * OrdersDetailsSelect1.GetDecimal(4)
            Else
                m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(2) * OrdersDetailsSelect1.GetDecimal(4)
            End If
            m_OrderTotalCost = m_OrderTotalCost + m_ItemTotalPrice
            m_OrderTotalWeight = m_OrderTotalWeight + OrdersDetailsSelect1.GetDecimal(2)
            cmOrdersDetailsSelect1.HasMoreRows = OrdersDetailsSelect1.Read()
        End While

        OrdersDetailsSelect1.Close()
        dsDefault.CloseConnection(connOrdersDetailsSelect1)

    End Sub
    ''' <summary>
    ''' Disposes the data store and creates a new one from the same configured connection string, so
    ''' the next fill or count starts with a new store.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New Deklarit.Data.DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' AcceptChanges marks the row Unchanged, so the set reports no pending changes after a fill.
    ''' </summary>
    Private Sub AddRowDeliverydetails()
        DeliveryViewSet.DeliveryDetails.AddDeliveryDetailsRow(rowDeliveryDetails)
        rowDeliveryDetails.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Setting Filter stores the raw text and converts it with QueryHelper.AddFilterString; the
    ''' result sits directly before " T2.[OrderPickup] = 0" in both the fill and count queries. When
    ''' Filter is never set, filterString is Nothing, which concatenates as an empty string and
    ''' leaves only the pickup test.
    ''' </summary>
    Public Property Filter() As String Implements IDeliveryViewDataAdapter.Filter
        Get
            Return Me.filterCondition
        End Get
        Set(ByVal Value As String)
            Me.filterCondition = Value
            ' add to WHERE clause
            Me.filterString = QueryHelper.AddFilterString(Me.filterCondition)
        End Set
    End Property


    ''' <summary>
    ''' Gives Order an empty list; called from the constructor.
    ''' </summary>
    Private Sub Init_order_Deliverydetails()
        Order = New ArrayList
    End Sub

#End Region

#Region "Sorting and Filtering Members"
    ''' <summary>
    ''' Each member's value indexes attributeNames, so members and array entries must stay in the
    ''' same order; that order also matches the column positions read in executePrivate.
    ''' </summary>
    Public Enum Attribute
        DeliveryID
        VehicleID
        CarPlate
        EmployeeID
        EmployeeFirstName
        EmployeeLastName
        DeliveryDate
        OrderID
        OrderNo
        CompanyID
        CompanyName
        CompanyAddress
        CompanyCreditDays
        SuburbID
        SuburbName
        StateID
        StateName
        SuburbPostcode
        OrderHalfPackaged
        OrderPackaged
        DeliveryPriority
        DeliveryInstructions
        OrderPickup
    End Enum
    ''' <summary>
    ''' Column references using the table aliases T1 to T8 of the fill query, so an ORDER BY built
    ''' from them is valid only against that query's FROM clause.
    ''' </summary>
    Private Shared attributeNames As String() = {"T1.[DeliveryID]", _
        "T6.[VehicleID]", "T8.[CarPlate]", "T6.[EmployeeID]", "T7.[EmployeeFirstName]", _
        "T7.[EmployeeLastName]", "T6.[DeliveryDate]", "T1.[OrderID]", _
        "T2.[OrderNo]", "T2.[CompanyID]", _
        "T3.[CompanyName]", "T3.[CompanyAddress]", "T3.[CompanyCreditDays]", "T3.[SuburbID]", _
        "T5.[SuburbName]", "T3.[StateID]", "T4.[StateName]", "T5.[SuburbPostcode]", "T2.[OrderHalfPackaged]", _
        "T2.[OrderPackaged]", "T1.[DeliveryPriority]", "T1.[DeliveryInstructions]", "T2.[OrderPickup]"}

    ''' <summary>
    ''' One sort key for Order; the constructor resolves the SQL column at once, so GetOrderString
    ''' reads only OrderAttributeString.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(orderAttributeName)
        End Sub

        ''' <summary>
        ''' The single-argument form sorts ascending.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(orderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Returns the aliased column for an attribute; Attribute.OrderNo, for instance, gives
    ''' T2.[OrderNo].
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(CType(attribute, Integer))
    End Function
#End Region

#Region "Initialize Function"


    ''' <summary>
    ''' Runs at the start of every fill and clears every buffer and flag, so nothing from a previous
    ''' fill carries into the first record.
    ''' </summary>
    Private Sub Initialize()
        Me.resourceManager = Deklarit.Utils.ResourceManager.Instance

        m_RecordCount = 0
        scmdbuf = ""

        m__DeliveryIDIsNull = False
        m_DeliveryID = 0
        m__VehicleIDIsNull = False
        m_VehicleID = 0
        m__CarPlateIsNull = False
        m_CarPlate = ""
        m__EmployeeIDIsNull = False
        m_EmployeeID = 0
        m__EmployeeFirstNameIsNull = False
        m_EmployeeFirstName = ""
        m__EmployeeLastNameIsNull = False
        m_EmployeeLastName = ""
        m__DeliveryDateIsNull = False
        m_DeliveryDate = Nothing
        m__OrderIDIsNull = False
        m_OrderID = 0
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__CompanyIDIsNull = False
        m_CompanyID = 0
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__CompanyAddressIsNull = False
        m_CompanyAddress = ""
        m__CompanyCreditDaysIsNull = False
        m_CompanyCreditDays = ""
        m__SuburbIDIsNull = False
        m_SuburbID = 0
        m__SuburbNameIsNull = False
        m_SuburbName = ""
        m__StateIDIsNull = False
        m_StateID = 0
        m__StateNameIsNull = False
        m_StateName = ""
        m__SuburbPostcodeIsNull = False
        m_SuburbPostcode = ""
        m__OrderHalfPackagedIsNull = False
        m_OrderHalfPackaged = False
        m__OrderPackagedIsNull = False
        m_OrderPackaged = False
        m__DeliveryPriorityIsNull = False
        m_DeliveryPriority = 0
        m__DeliveryInstructionsIsNull = False
        m_DeliveryInstructions = ""
        m__OrderPickupIsNull = False
        m_OrderPickup = False
        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0
        m_ItemTotalPrice = 0

        ' Picks up a transaction stored in the thread's named data slot "_Deklarit_Transaction"
        ' when none is set or its connection is gone; an empty slot leaves Transaction as Nothing,
        ' and the fill then opens its own connection.
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            Me.Transaction = CType(Threading.Thread.GetData(Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If

    End Sub

#End Region

End Class
