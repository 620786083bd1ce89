' Reads orders whose checkout date falls within a start/end range, joins each to its employee and,
' where one exists, its company, and loads them read-only into the Orders table of an
' AccountingExport2DataSet. Every Fill and FillPage overload ends in executePrivate. That method
' builds the SELECT text from the optional Filter and from the Order list, which GetOrderString
' turns into an ORDER BY clause. For each fetched order, GetOrderTotalCost sums the detail lines,
' and the order is added only when that total is not zero. Initialize resets the shared instance
' fields and picks up a thread-slot transaction, Cleanup replaces the DataStore afterwards, and
' calls on one instance share those fields, so they must not overlap.
Imports System
Imports System.Data
Imports System.XML
Imports Deklarit.Configuration
Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Configuration
Imports System.Threading
Imports System.Resources

''' <summary>
''' Serves only as a reader: Update throws, and the mapping and schema settings are fixed, so
''' callers work through Fill, FillPage and GetRecordCount.
''' </summary>
Public Class AccountingExport2DataAdapter
    Inherits System.MarshalByRefObject
    Implements System.Data.IDataAdapter
    Implements IAccountingExport2DataAdapter

#Region "Member Variables"
    ''' <summary>
    ''' The dataset receiving rows in the current fill; each Fill or FillPage overload sets it
    ''' before executePrivate runs, and AddRowOrders writes into it.
    ''' </summary>
    Private AccountingExport2Set As AccountingExport2DataSet
    ''' <summary>
    ''' When set, executePrivate opens its reader on this transaction's connection instead of a
    ''' connection of its own.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' The raw text given to the Filter property.
    ''' </summary>
    Private filterCondition As String
    ''' <summary>
    ''' The filter as returned by QueryHelper.AddFilterString; each select in executePrivate places
    ''' it right after WHERE and before the date-range condition. It is Nothing until Filter is set,
    ''' and VB string concatenation treats Nothing as empty.
    ''' </summary>
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' The ORDER BY clause built from orderArray; it is rebuilt at the start of every Fill and
    ''' FillPage, so changes to Order take effect on the next fill.
    ''' </summary>
    Private orderString As String
    Private orderArray As Collections.ArrayList
    ''' <summary>
    ''' Created lazily by GetFillParameters; the Fill and FillPage overloads that take no dates read
    ''' their start and end bounds from its two entries.
    ''' </summary>
    Private fillDataParameters() As System.Data.SqlClient.SqlParameter

    ''' <summary>
    ''' The row being built for the current order, held in a field so that AddRowOrders can add it.
    ''' </summary>
    Private rowOrders As AccountingExport2DataSet.OrdersRow

    ''' <summary>
    ''' Holds the result of the last GetRecordCount call.
    ''' </summary>
    Private m_RecordCount As Integer
    Private m_OrderID As Integer
    Private m_CompanyTruckRunNo As Integer
    Private m_EmployeeID As Integer
    Private m_CompanyID As Integer
    ''' <summary>
    ''' Totals for the current order, written by GetOrderTotalCost and copied onto the row in
    ''' executePrivate.
    ''' </summary>
    Private m_OrderTotalCost As Decimal
    Private m_OrderTotalWeight As Decimal
    Private m_ItemTotalPrice As Decimal

    Private scmdbuf As String
    ''' <summary>
    ''' Checkout-date bounds for the current fill, after ResetMilliseconds; executePrivate binds
    ''' them to the two query parameters.
    ''' </summary>
    Private AV8dteStar As Date
    Private AV9dteEndC As Date

    Private m_OrderedDate As DateTime
    Private m_OrderCheckoutDate As DateTime
    ''' <summary>
    ''' Each IsNull flag is set by the matching Db.GetXxx call as it reads its column, and
    ''' executePrivate turns a True flag into DBNull in the row.
    ''' </summary>
    Private m__OrderIDIsNull As Boolean
    Private m__OrderAccountIDIsNull As Boolean
    Private m__OrderNoIsNull As Boolean
    Private m__OrderedDateIsNull As Boolean
    Private m__OrderCheckoutDateIsNull As Boolean
    Private m__CompanyNameIsNull As Boolean
    Private m__CompanyCodeIsNull As Boolean
    Private m__CompanyTruckRunNoIsNull As Boolean
    Private m__EmployeeFirstNameIsNull As Boolean
    Private m__EmployeeLastNameIsNull As Boolean
    Private m__OrderPackagedIsNull As Boolean
    Private m_OrderPackaged As Boolean
    Private m__OrderHalfPackagedIsNull As Boolean
    Private m_OrderHalfPackaged As Boolean
    Private m__OrderReadyIsNull As Boolean
    Private m_OrderReady As Boolean
    Private m__OrderInactiveIsNull As Boolean
    Private m_OrderInactive As Boolean
    Private m__OrderExportedIsNull As Boolean
    Private m_OrderExported As Boolean
    Private m__EmployeeIDIsNull As Boolean
    Private m__CompanyIDIsNull As Boolean
    Private m__CompanyCustomText5IsNull As Boolean

    Private m_OrderAccountID As String
    Private m_OrderNo As String
    Private m_CompanyName As String
    Private m_CompanyCode As String
    Private m_EmployeeFirstName As String
    Private m_EmployeeLastName As String
    Private m_CompanyCustomText5 As String

    ''' <summary>
    ''' All connections come from this store, and Cleanup disposes and replaces it after each fill.
    ''' </summary>
    Private dsDefault As DataStore
    Private resourceManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Connection, command and reader for the COUNT query in GetInternalRecordCount.
    ''' </summary>
    Private connOrdersSelect1 As ReadOnlyConnection
    Private cmOrdersSelect1 As ReadOnlyCommand
    Private OrdersSelect1 As IDataReader

    ''' <summary>
    ''' Connection, command and reader for the main order select in executePrivate.
    ''' </summary>
    Private connOrdersSelect2 As ReadOnlyConnection
    Private cmOrdersSelect2 As ReadOnlyCommand
    Private OrdersSelect2 As IDataReader

    ''' <summary>
    ''' Connection, command and reader for the per-order detail query in GetOrderTotalCost.
    ''' </summary>
    Private connOrdersDetailsSelect1 As ReadOnlyConnection
    Private cmOrdersDetailsSelect1 As ReadOnlyCommand
    Private OrdersDetailsSelect1 As IDataReader


#End Region

    ''' <summary>
    ''' Each value is an index into attributeNames, so the enum and that array must keep the same
    ''' order and length.
    ''' </summary>
    Public Enum Attribute
        OrderID = 0
        OrderAccountID = 1
        OrderNo = 2
        OrderedDate = 3
        OrderCheckoutDate = 4
        CompanyName = 5
        CompanyCode = 6
        CompanyTruckRunNo = 7
        EmployeeFirstName = 8
        EmployeeLastName = 9
        OrderPackaged = 10
        OrderHalfPackaged = 11
        OrderReady = 12
        OrderInactive = 13
        OrderExported = 14
    End Enum

    ''' <summary>
    ''' Qualified column names for the Attribute values, using the aliases in the SQL: T1 is Orders,
    ''' T2 is Employee and T3 is Company.
    ''' </summary>
    Private Shared attributeNames() As String = { _
     "T1.[OrderID]", _
     "T1.[OrderAccountID]", _
     "T1.[OrderNo]", _
     "T1.[OrderedDate]", _
     "T1.[OrderCheckoutDate]", _
     "T3.[CompanyName]", _
     "T3.[CompanyCode]", _
     "T3.[CompanyTruckRunNo]", _
     "T2.[EmployeeFirstName]", _
     "T2.[EmployeeLastName]", _
     "T1.[OrderPackaged]", _
     "T1.[OrderHalfPackaged]", _
     "T1.[OrderReady]", _
     "T1.[OrderInactive]", _
     "T1.[OrderExported]"}

    Public Sub New()
        'Instantiate this data adapter only when there is no active transaction
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        ' Starts with an empty Order list, so the first orderString is empty and rows come back in
        ' whatever order the database returns them.
        Init_order_Orders()
        orderString = GetOrderString(Me.Order)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Set this to run fills inside an existing transaction; otherwise Initialize may take one from
    ''' the thread data slot.
    ''' </summary>
    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal value As IDbTransaction)
            daCurrentTransaction = value
        End Set
    End Property

    ''' <summary>
    ''' A list of OrderAttribute objects. GetOrderString reads it as such, so any other element type
    ''' fails when a fill runs.
    ''' </summary>
    Public Property Order() As Collections.ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal value As Collections.ArrayList)
            orderArray = value
        End Set
    End Property

    ''' <summary>
    ''' One sort key for the Order list: the column to sort by, its direction, and the SQL column
    ''' text looked up once in the constructor.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            ' The enum value indexes attributeNames directly, so a value outside 0 to 14 throws
            ' IndexOutOfRangeException here.
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub

        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Joins the keys into one clause. For example, OrderNo ascending then OrderedDate descending
    ''' gives " ORDER BY  T1.[OrderNo],  T1.[OrderedDate] DESC". An empty list gives "", so no ORDER
    ''' BY is added.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim s As String = ""
        Dim prefix As String = ""

        If ListOrder.Count > 0 Then
            prefix = " ORDER BY "
        End If

        Dim att As OrderAttribute
        For Each att In ListOrder
            If att.OrderAttributeAscending Then
                s += prefix & " " & att.OrderAttributeString
            Else
                s += prefix & " " & att.OrderAttributeString & " DESC"
            End If

            ' After the first key, every later key is preceded by a comma separator instead of the
            ' ORDER BY keyword.
            prefix = ", "
        Next

        Return s
    End Function
#End Region

#Region "DataAdapter Methods"
    ''' <summary>
    ''' Always reports Passthrough, and the setter ignores any value.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
            ' no op
        End Set
    End Property

    ''' <summary>
    ''' Always reports Ignore, and the setter ignores any value.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
            ' no op
        End Set
    End Property

    ''' <summary>
    ''' Returns a new empty collection on each call, so mappings added to it are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim tm As New System.Data.Common.DataTableMappingCollection
            Return tm
        End Get
    End Property

    ''' <summary>
    ''' Queries no database; it copies the tables the dataset already has into an array. A dataset
    ''' with no tables gives an array of length zero, since tables(-1) declares an empty array.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        Dim tables(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(tables, 0)
        Return tables
    End Function

    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        ' Data read by this adapter cannot be written back through it.
        Throw New InvalidOperationException()
    End Function

    ''' <summary>
    ''' Builds the two date parameters on the first call only and returns the same array every time.
    ''' A caller sets their Value before using the Fill overloads that take no dates; index 0 is the
    ''' start and index 1 is the end.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim parameter1 As New System.Data.SqlClient.SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
            Dim parameter2 As New System.Data.SqlClient.SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
            ReDim fillDataParameters(1)
            fillDataParameters(0) = parameter1
            fillDataParameters(1) = parameter2
        End If

        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Passing -1 as maxRows makes executePrivate read every matching row. The return value is
    ''' always 0; the rows end up in dataSet.Orders.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As AccountingExport2DataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer Implements IAccountingExport2DataAdapter.Fill
        Me.AccountingExport2Set = dataSet
        Initialize()

        ' Both bounds pass through ResetMilliseconds before they are stored for executePrivate.
        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        orderString = GetOrderString(Me.Order)

        Try
            executePrivate(0, -1)
        Finally
            ' Cleanup runs even when executePrivate throws, so the DataStore, with the connections
            ' it holds, is disposed and replaced in every case.
            Cleanup()
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' startRow is the number of matching orders to skip, and maxRows is the page size. The return
    ''' value is always 0.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As AccountingExport2DataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExport2DataAdapter.FillPage
        Me.AccountingExport2Set = dataSet
        Initialize()

        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        orderString = GetOrderString(Me.Order)

        Try
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try

        Return 0
    End Function

    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer Implements IAccountingExport2DataAdapter.GetRecordCount
        Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)
    End Function

    ''' <summary>
    ''' Runs a COUNT over the same joins and date and company conditions as the main select, but
    ''' without the Filter text. The date arguments go to the query as given, without
    ''' ResetMilliseconds.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer
        Me.connOrdersSelect1 = Me.dsDefault.GetReadOnlyConnection()
        Me.OrdersSelect1 = Nothing
        Try
        ' Company is LEFT JOINed, and orders with no company row or a NULL CompanyCustomText5
        ' are counted too.
        Me.cmOrdersSelect1 = Me.connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[Emplo" + _
                "yeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE (T1.[Or" + _
                "derCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndC" + _
                "heckoutDate) AND (T3.[CompanyCustomText5] IS NULL OR T3.[CompanyCustomText5] <> 'Y') ", False)
        ' Parameters are added only when the command has none, then set by position: 0 is the
        ' start bound and 1 is the end bound.
        If Me.cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
            Me.cmOrdersSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            Me.cmOrdersSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        Me.cmOrdersSelect1.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        Me.cmOrdersSelect1.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        Me.cmOrdersSelect1.ErrorMask = Deklarit.Data.ErrorMask.NoMoreRowsIsNotAnError
        Me.OrdersSelect1 = Me.cmOrdersSelect1.FetchData()
        ' A NULL in the count column is reported as 0.
        If Me.OrdersSelect1.IsDBNull(0) Then
            Me.m_RecordCount = 0
        Else
            Me.m_RecordCount = Me.OrdersSelect1.GetInt32(0)
        End If
        Finally
            ' The reader may still be Nothing if GetCommand or FetchData threw, hence the check
            ' before Close.
            If Me.OrdersSelect1 IsNot Nothing Then
                Me.OrdersSelect1.Close()
            End If
            Me.dsDefault.CloseConnection(Me.connOrdersSelect1)
        End Try
        Return Me.m_RecordCount
    End Function

    ''' <summary>
    ''' For a dataset of another type, a temporary typed set is filled and then merged into the
    ''' caller's dataset. In both branches the dates come from GetFillParameters.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IAccountingExport2DataAdapter.Fill
        Me.AccountingExport2Set = TryCast(dataSet, AccountingExport2DataSet)
        If Not Me.AccountingExport2Set Is Nothing Then
            Return Fill(Me.AccountingExport2Set)
        Else
            Me.AccountingExport2Set = New AccountingExport2DataSet
            Fill(Me.AccountingExport2Set)
            dataSet.Merge(Me.AccountingExport2Set)
            Return 0
        End If
    End Function

    Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExport2DataAdapter.FillPage
        Me.AccountingExport2Set = TryCast(dataSet, AccountingExport2DataSet)
        If Not Me.AccountingExport2Set Is Nothing Then
            Return FillPage(Me.AccountingExport2Set, startRow, maxRows)
        Else
            Me.AccountingExport2Set = New AccountingExport2DataSet
            FillPage(Me.AccountingExport2Set, startRow, maxRows)
            dataSet.Merge(Me.AccountingExport2Set)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' GetFillParameters must have been called first, and both Values set to text that
    ''' DateTime.Parse accepts; otherwise this throws ArgumentException.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As AccountingExport2DataSet) As Integer Implements IAccountingExport2DataAdapter.Fill
        If Not fillDataParameters Is Nothing Then
            Fill(dataSet, _
                DateTime.Parse(fillDataParameters(0).Value.ToString), _
                DateTime.Parse(fillDataParameters(1).Value.ToString))
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function

    Public Overridable Function FillPage(ByVal dataSet As AccountingExport2DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExport2DataAdapter.FillPage
        If Not fillDataParameters Is Nothing Then
            FillPage(dataSet, _
                DateTime.Parse(fillDataParameters(0).Value.ToString), _
                DateTime.Parse(fillDataParameters(1).Value.ToString), _
                startRow, maxRows)
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function

#End Region

#Region "Business Logic Methods"
    ''' <summary>
    ''' Chooses one of three SQL shapes by paging mode, reads the rows, computes each order's total,
    ''' and adds only the orders whose total is not zero. Because that filter runs after the SQL
    ''' limit, a page can hold fewer than maxRows rows.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        'If there is an active transaction running, use the existing transaction instead of creating a new one
        If Not daCurrentTransaction Is Nothing Then
            Me.connOrdersSelect2 = Me.dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            Me.connOrdersSelect2 = Me.dsDefault.GetReadOnlyConnection()
        End If

        ' A negative maxRows means no paging: the full select runs, and the skip loop below drops
        ' the first startRow rows on the client.
        If Not maxRows < 0 Then
            If startRow = 0 Then
                ' The first page needs only TOP maxRows. With maxRows of 0, TOP 0 returns nothing.
                scmdbuf = "SELECT TOP " & maxRows.ToString & "  T1.[OrderID], T1.[OrderAccountID], T1.[O" & _
                    "rderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T3.[CompanyName], T3.[Compan" & _
                    "yCode], T3.[CompanyTruckRunNo], T2.[EmployeeFirstName], T2.[EmployeeLastName], " & _
                    "T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderReady], T1.[OrderInactive]" & _
                    ", T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID], T3.[CompanyCustomText5] " & _
                    "FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID" & _
                    "]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & Me.filterString & " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[Or" & _
                    "derCheckoutDate] <= @dteEndCheckoutDate) AND (T3.[CompanyCustomText5] IS NULL OR T3.[CompanyCustomText5] <> 'Y')" & Me.orderString & ""
            Else
                ' Later pages are chosen in SQL. The innermost query takes the first startRow IDs
                ' in sort order, the middle query takes the next maxRows IDs not among them, and
                ' the outer query fetches those orders. For example, startRow 20 and maxRows 10
                ' give orders 21 to 30.
                scmdbuf = "SELECT T1.[OrderID], T1.[OrderAccountID], T1.[OrderNo], T1.[OrderedDate], " & _
                    "T1.[OrderCheckoutDate], T3.[CompanyName], T3.[CompanyCode], T3.[CompanyTruckRun" & _
                    "No], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[OrderPackaged], T1.[Ord" & _
                    "erHalfPackaged], T1.[OrderReady], T1.[OrderInactive], T1.[OrderExported], T1.[E" & _
                    "mployeeID], T1.[CompanyID], T3.[CompanyCustomText5] FROM (([Orders] T1 INNER JO" & _
                    "IN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 O" & _
                    "N T3.[CompanyID] = T1.[CompanyID]) WHERE T1.[OrderID] IN ( SELECT TOP " & maxRows.ToString & " T1.[OrderID]  FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] " & _
                    "= T1.[CompanyID]) WHERE " & Me.filterString & " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheck" & _
                    "outDate] <= @dteEndCheckoutDate) AND (T3.[CompanyCustomText5] IS NULL OR T3.[CompanyCustomText5] <> 'Y') AND T1.[O" & _
                    "rderID] NOT IN ( SELECT TOP " & startRow.ToString & " T1.[OrderID]  FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[Emplo" & _
                    "yeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[Compan" & _
                    "yID]) WHERE " & Me.filterString & " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCh" & _
                    "eckoutDate) AND (T3.[CompanyCustomText5] IS NULL OR T3.[CompanyCustomText5] <> 'Y')" & Me.orderString & ")" & Me.orderString & ")" & Me.orderString & ""
                ' The query has already left out the first startRow orders.
                startRow = 0
            End If
        Else
            scmdbuf = "SELECT T1.[OrderID], T1.[OrderAccountID], T1.[OrderNo], T1.[OrderedDate], T" & _
                "1.[OrderCheckoutDate], T3.[CompanyName], T3.[CompanyCode], T3.[CompanyTruckRunNo" & _
                "], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[OrderPackaged], T1.[OrderH" & _
                "alfPackaged], T1.[OrderReady], T1.[OrderInactive], T1.[OrderExported], T1.[Emplo" & _
                "yeeID], T1.[CompanyID], T3.[CompanyCustomText5] FROM (([Orders] T1 INNER JOIN [E" & _
                "mployee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[" & _
                "CompanyID] = T1.[CompanyID]) WHERE " & Me.filterString & " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderChe" & _
                "ckoutDate] <= @dteEndCheckoutDate) AND (T3.[CompanyCustomText5] IS NULL OR T3.[CompanyCustomText5] <> 'Y')" & Me.orderString & " "
        End If

        ' The query text depends on paging, Filter and Order, so the command is fetched again for
        ' each fill.
        Me.cmOrdersSelect2 = Me.connOrdersSelect2.GetCommand(scmdbuf, False)
        If Me.cmOrdersSelect2.IDbCommand.Parameters.Count = 0 Then
            Me.cmOrdersSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            Me.cmOrdersSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        Me.cmOrdersSelect2.SetParameterDateTimeObject(0, AV8dteStar)
        Me.cmOrdersSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
        Me.cmOrdersSelect2.ErrorMask = Deklarit.Data.ErrorMask.NoMoreRowsIsNotAnError
        Me.OrdersSelect2 = Me.cmOrdersSelect2.FetchData()

        ' Each Read moves past one row. Only the unpaged branch can reach this loop with startRow
        ' above zero, because the paged branches leave startRow at 0.
        While (Me.cmOrdersSelect2.HasMoreRows AndAlso (startRow > 0))
            Me.cmOrdersSelect2.HasMoreRows = Me.OrdersSelect2.Read
            startRow -= 1
        End While

        Dim rowsReturned As Integer = 0
        ' Column values are taken before Read is called, so each pass handles the current row and
        ' then moves on. In the unpaged case maxRows is -1, which rowsReturned never equals, so
        ' the loop ends only when the rows run out.
        While (Me.cmOrdersSelect2.HasMoreRows AndAlso Not (rowsReturned = maxRows))
            Me.m_OrderID = Me.dsDefault.Db.GetInt32(Me.OrdersSelect2, 0, Me.m__OrderIDIsNull)
            Me.m_OrderAccountID = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 1, Me.m__OrderAccountIDIsNull)
            Me.m_OrderNo = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 2, Me.m__OrderNoIsNull)
            Me.m_OrderedDate = Me.dsDefault.Db.GetDateTime(Me.OrdersSelect2, 3, Me.m__OrderedDateIsNull)
            Me.m_OrderCheckoutDate = Me.dsDefault.Db.GetDateTime(Me.OrdersSelect2, 4, Me.m__OrderCheckoutDateIsNull)
            Me.m_CompanyName = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 5, Me.m__CompanyNameIsNull)
            ' Trailing blanks are removed, so "AB   " becomes "AB".
            Me.m_CompanyCode = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 6, Me.m__CompanyCodeIsNull).TrimEnd(New Char() {" "c})
            Me.m_CompanyTruckRunNo = Me.dsDefault.Db.GetInt32(Me.OrdersSelect2, 7, Me.m__CompanyTruckRunNoIsNull)
            Me.m_EmployeeFirstName = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 8, Me.m__EmployeeFirstNameIsNull)
            Me.m_EmployeeLastName = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 9, Me.m__EmployeeLastNameIsNull)
            Me.m_OrderPackaged = Me.dsDefault.Db.GetBoolean(Me.OrdersSelect2, 10, Me.m__OrderPackagedIsNull)
            Me.m_OrderHalfPackaged = Me.dsDefault.Db.GetBoolean(Me.OrdersSelect2, 11, Me.m__OrderHalfPackagedIsNull)
            Me.m_OrderReady = Me.dsDefault.Db.GetBoolean(Me.OrdersSelect2, 12, Me.m__OrderReadyIsNull)
            Me.m_OrderInactive = Me.dsDefault.Db.GetBoolean(Me.OrdersSelect2, 13, Me.m__OrderInactiveIsNull)
            Me.m_OrderExported = Me.dsDefault.Db.GetBoolean(Me.OrdersSelect2, 14, Me.m__OrderExportedIsNull)
            Me.m_EmployeeID = Me.dsDefault.Db.GetInt32(Me.OrdersSelect2, 15, Me.m__EmployeeIDIsNull)
            Me.m_CompanyID = Me.dsDefault.Db.GetInt32(Me.OrdersSelect2, 16, Me.m__CompanyIDIsNull)
            Me.m_CompanyCustomText5 = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 17, Me.m__CompanyCustomText5IsNull)
            Me.m_EmployeeFirstName = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 8, Me.m__EmployeeFirstNameIsNull)
            Me.m_EmployeeLastName = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 9, Me.m__EmployeeLastNameIsNull)
            Me.m_CompanyName = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 5, Me.m__CompanyNameIsNull)
            Me.m_CompanyCode = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 6, Me.m__CompanyCodeIsNull).TrimEnd(New Char() {" "c})
            Me.m_CompanyTruckRunNo = Me.dsDefault.Db.GetInt32(Me.OrdersSelect2, 7, Me.m__CompanyTruckRunNoIsNull)
            Me.m_CompanyCustomText5 = Me.dsDefault.Db.GetString(Me.OrdersSelect2, 17, Me.m__CompanyCustomText5IsNull)

            ' Opens its own detail query for every order row while this reader stays open.
            GetOrderTotalCost(m_OrderID)
            ' An order whose total is exactly zero, including an order with no detail lines, is
            ' left out of the dataset; a negative total is kept.
            If m_OrderTotalCost <> CType(0, Decimal) Then
                Me.rowOrders = Me.AccountingExport2Set.Orders.NewOrdersRow
                ' IIf evaluates both branches; the flag decides whether the column gets DBNull or
                ' the value read.
                rowOrders("OrderID") = IIf(Me.m__OrderIDIsNull, DBNull.Value, CType(Me.m_OrderID, Object))
                rowOrders("OrderAccountID") = IIf(Me.m__OrderAccountIDIsNull, DBNull.Value, CType(Me.m_OrderAccountID, Object))
                rowOrders("OrderNo") = IIf(Me.m__OrderNoIsNull, DBNull.Value, CType(Me.m_OrderNo, Object))
                rowOrders("OrderedDate") = IIf(Me.m__OrderedDateIsNull, DBNull.Value, CType(Me.m_OrderedDate, Object))
                rowOrders("OrderCheckoutDate") = IIf(Me.m__OrderCheckoutDateIsNull, DBNull.Value, CType(Me.m_OrderCheckoutDate, Object))
                rowOrders("CompanyName") = IIf(Me.m__CompanyNameIsNull, DBNull.Value, CType(Me.m_CompanyName, Object))
                rowOrders("CompanyCode") = IIf(Me.m__CompanyCodeIsNull, DBNull.Value, CType(Me.m_CompanyCode, Object))
                rowOrders("CompanyTruckRunNo") = IIf(Me.m__CompanyTruckRunNoIsNull, DBNull.Value, CType(Me.m_CompanyTruckRunNo, Object))
                rowOrders("EmployeeFirstName") = IIf(Me.m__EmployeeFirstNameIsNull, DBNull.Value, CType(Me.m_EmployeeFirstName, Object))
                rowOrders("EmployeeLastName") = IIf(Me.m__EmployeeLastNameIsNull, DBNull.Value, CType(Me.m_EmployeeLastName, Object))
                ' The totals are assigned through the typed properties and are never DBNull; when
                ' the detail lines carry no weight, the weight is 0.
                rowOrders.OrderTotalWeight = m_OrderTotalWeight
                rowOrders.OrderTotalCost = m_OrderTotalCost
                rowOrders("OrderPackaged") = IIf(Me.m__OrderPackagedIsNull, DBNull.Value, CType(Me.m_OrderPackaged, Object))
                rowOrders("OrderHalfPackaged") = IIf(Me.m__OrderHalfPackagedIsNull, DBNull.Value, CType(Me.m_OrderHalfPackaged, Object))
                rowOrders("OrderReady") = IIf(Me.m__OrderReadyIsNull, DBNull.Value, CType(Me.m_OrderReady, Object))
                rowOrders("OrderInactive") = IIf(Me.m__OrderInactiveIsNull, DBNull.Value, CType(Me.m_OrderInactive, Object))
                rowOrders("OrderExported") = IIf(Me.m__OrderExportedIsNull, DBNull.Value, CType(Me.m_OrderExported, Object))

                ' Only added rows count toward maxRows; skipped zero-total orders do not.
                Me.AddRowOrders()
                rowsReturned += 1
            End If
            ' Read returns False after the last row, which ends the loop.
            Me.cmOrdersSelect2.HasMoreRows = Me.OrdersSelect2.Read
        End While

        Me.OrdersSelect2.Close()
        Me.dsDefault.CloseConnection(Me.connOrdersSelect2)

        ' executePrivate disposes and replaces the DataStore itself, and Fill and FillPage do it
        ' again in their Finally blocks.
        Cleanup()
    End Sub

    ''' <summary>
    ''' Sums the detail lines for one order. A line whose flag in column 3 is False costs quantity
    ''' times unit price; otherwise it costs weight times unit price. Weight is added from every
    ''' line. For example, lines of 2.5 kg at 4.00 (flag True) and 3 units at 1.50 weighing 0.9
    ''' (flag False) give a cost of 10.00 + 4.50 = 14.50 and a weight of 3.4.
    ''' </summary>
    Protected Sub GetOrderTotalCost(ByVal OrderID As Integer)
        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0

        ' Always uses a new read-only connection from dsDefault, even when executePrivate is
        ' reading through Transaction.
        connOrdersDetailsSelect1 = Me.dsDefault.GetReadOnlyConnection()
        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT [OrderID], [ProductID], [OrderItemWeight], [OrderItemWeightBased], [ItemUnit" + _
                "Price], [OrderItemQuantity] FROM [OrdersDetails] WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
        If (cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0) Then
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OrderID", System.Data.SqlDbType.Int))
        End If
        cmOrdersDetailsSelect1.SetParameter(0, OrderID)
        cmOrdersDetailsSelect1.ErrorMask = Deklarit.Data.ErrorMask.NoMoreRowsIsNotAnError
        OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData
        ' The loop also stops as soon as a row's OrderID differs from the requested order.
        Do While (cmOrdersDetailsSelect1.HasMoreRows AndAlso (OrdersDetailsSelect1.GetInt32(0) = OrderID))
            If (Not OrdersDetailsSelect1.GetBoolean(3)) Then
                m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(5) * OrdersDetailsSelect1.GetDecimal(4)
            Else
                m_ItemTotalPrice = OrdersDetailsSelect1.GetDecimal(2) * OrdersDetailsSelect1.GetDecimal(4)
            End If
            m_OrderTotalCost = m_OrderTotalCost + m_ItemTotalPrice
            ' Weight is added whatever the flag in column 3, so quantity-priced lines count toward
            ' the total weight too.
            m_OrderTotalWeight = m_OrderTotalWeight + OrdersDetailsSelect1.GetDecimal(2)
            cmOrdersDetailsSelect1.HasMoreRows = OrdersDetailsSelect1.Read
        Loop
        OrdersDetailsSelect1.Close()
        dsDefault.CloseConnection(connOrdersDetailsSelect1)
    End Sub

    ''' <summary>
    ''' The DataStore is replaced right after disposal, so the instance can run another fill or
    ''' count afterwards.
    ''' </summary>
    Protected Sub Cleanup()
        ' Dispose Datastore to close all connections
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' AcceptChanges marks the new row Unchanged, so the filled dataset shows no pending inserts.
    ''' </summary>
    Private Sub AddRowOrders()
        Me.AccountingExport2Set.Orders.AddOrdersRow(rowOrders)
        rowOrders.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Setting this also rebuilds filterString, which the next fill splices into its SQL.
    ''' GetRecordCount does not use the filter.
    ''' </summary>
    Public Property Filter() As String Implements IAccountingExport2DataAdapter.Filter
        Get
            Return Me.filterCondition
        End Get
        Set(ByVal Value As String)
            Me.filterCondition = Value
            Me.filterString = Deklarit.Data.QueryHelper.AddFilterString(Me.filterCondition)
        End Set
    End Property

    ''' <summary>
    ''' The default sort is empty, so no ORDER BY is added until the caller fills Order.
    ''' </summary>
    Private Sub Init_order_Orders()
        ' Default OrderBy
        Me.Order = New Collections.ArrayList
    End Sub

    ''' <summary>
    ''' Returns the qualified column text for an Attribute value, for example "T3.[CompanyName]" for
    ''' CompanyName.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function

    ''' <summary>
    ''' Runs at the start of every fill to clear the values left from the previous run. It resets
    ''' the date bounds, which the Fill overloads set again right after this call.
    ''' </summary>
    Private Sub Initialize()
        'Resource Manager
        resourceManager = Deklarit.Utils.ResourceManager.Instance

        ' Init variables
        AV8dteStar = Date.MinValue
        AV9dteEndC = Date.MinValue
        m_RecordCount = 0
        scmdbuf = ""
        m__OrderIDIsNull = False
        m_OrderID = 0
        m__OrderAccountIDIsNull = False
        m_OrderAccountID = ""
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__OrderedDateIsNull = False
        m_OrderedDate = Date.MinValue
        m__OrderCheckoutDateIsNull = False
        m_OrderCheckoutDate = Date.MinValue
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__CompanyCodeIsNull = False
        m_CompanyCode = ""
        m__CompanyTruckRunNoIsNull = False
        m_CompanyTruckRunNo = 0
        m__EmployeeFirstNameIsNull = False
        m_EmployeeFirstName = ""
        m__EmployeeLastNameIsNull = False
        m_EmployeeLastName = ""
        m__OrderPackagedIsNull = False
        m_OrderPackaged = False
        m__OrderHalfPackagedIsNull = False
        m_OrderHalfPackaged = False
        m__OrderReadyIsNull = False
        m_OrderReady = False
        m__OrderInactiveIsNull = False
        m_OrderInactive = False
        m__OrderExportedIsNull = False
        m_OrderExported = False
        m__EmployeeIDIsNull = False
        m_EmployeeID = 0
        m__CompanyIDIsNull = False
        m_CompanyID = 0
        m__CompanyCustomText5IsNull = False
        m_CompanyCustomText5 = ""

        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0
        m_ItemTotalPrice = 0

        ' An explicitly set Transaction wins over the thread slot. Once taken from the slot,
        ' it stays on this instance for later fills until it has completed.
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            ' If the slot holds nothing, Transaction stays Nothing and executePrivate opens its
            ' own connection.
            Me.Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub

#End Region

End Class
