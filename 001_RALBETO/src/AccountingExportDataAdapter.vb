' Reads orders whose checkout date falls in a given range, joined with employee and company data,
' into the Orders table of an AccountingExportDataSet, and adds a computed total cost and weight
' to each order. Every Fill and FillPage overload ends in a date-range overload, which calls
' Initialize, stores the date range, rebuilds the ORDER BY text from Order and runs
' executePrivate. That method builds the SELECT, walks the reader, calls GetOrderTotalCost once
' for each order against OrdersDetails, and adds only orders whose total is non-zero. Filter,
' Order and Transaction persist across fills, while the values for each row live in instance
' fields that are overwritten for every order, so concurrent fills on one instance would overwrite
' each other's values. Writing back through Update is not supported.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Threading
Imports Deklarit.Data
Imports Deklarit.Utils

Public Class AccountingExportDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter, IAccountingExportDataAdapter

    ''' <summary>
    ''' Target of the current fill. Each Fill or FillPage sets it before executePrivate adds rows to
    ''' its Orders table.
    ''' </summary>
    Private AccountingExportSet As AccountingExportDataSet
    ''' <summary>
    ''' When set, the main order query runs on this transaction's connection. Initialize may take it
    ''' from the thread data slot.
    ''' </summary>
    Private daCurrentTransaction As System.Data.IDbTransaction
    ''' <summary>
    ''' filterCondition holds the text given to Filter, filterString its QueryHelper form spliced
    ''' into each order query's WHERE clause, and orderString the ORDER BY suffix built by
    ''' GetOrderString.
    ''' </summary>
    Private filterCondition, filterString, filterStringCond, orderString As String
    Private orderArray As ArrayList
    ''' <summary>
    ''' GetFillParameters builds this lazily. The overloads without dates read the start and end
    ''' dates from its two entries, in that order.
    ''' </summary>
    Private fillDataParameters() As System.Data.SqlClient.SqlParameter
    ''' <summary>
    ''' The row being populated for the current order. AddRowOrders appends it to the table.
    ''' </summary>
    Private rowOrders As AccountingExportDataSet.OrdersRow

    'Data Members for Table Attributes
    Private m_RecordCount, m_OrderID, m_CompanyTruckRunNo, m_EmployeeID, m_CompanyID As Int32
    ''' <summary>
    ''' GetOrderTotalCost resets and sets these for the order just read, and executePrivate copies
    ''' the cost and weight into the row.
    ''' </summary>
    Private m_OrderTotalCost, m_OrderTotalWeight, m_ItemTotalPrice As Decimal
    Private scmdbuf As String
    ''' <summary>
    ''' The checkout date range, passed through DateTimeUtil.ResetMilliseconds and bound to the two
    ''' query parameters in executePrivate.
    ''' </summary>
    Private AV8dteStar, AV9dteEndC As DateTime
    ''' <summary>
    ''' The dsDefault.Db getter sets each IsNull flag for its matching value field. The flag decides
    ''' whether the row gets DBNull or the value.
    ''' </summary>
    Private m__OrderIDIsNull, m__OrderAccountIDIsNull, m__OrderNoIsNull, m__OrderedDateIsNull, m__OrderCheckoutDateIsNull, m__CompanyCodeIsNull As Boolean
    Private m__CompanyNameIsNull, m__CompanyTruckRunNoIsNull, m__EmployeeFirstNameIsNull, m__EmployeeLastNameIsNull As Boolean
    Private m_OrderPackaged As Boolean
    Private m__OrderPackagedIsNull As Boolean
    Private m_OrderHalfPackaged As Boolean
    Private m__OrderHalfPackagedIsNull As Boolean
    Private m_OrderReady As Boolean
    Private m__OrderReadyIsNull As Boolean
    Private m_OrderInactive As Boolean
    Private m__OrderInactiveIsNull As Boolean
    Private m_OrderExported As Boolean
    Private m__OrderExportedIsNull As Boolean
    Private m__EmployeeIDIsNull, m__CompanyIDIsNull As Boolean
    Private m_OrderAccountID, m_OrderNo, m_CompanyCode, m_CompanyName, m_EmployeeFirstName, m_EmployeeLastName As String
    Private m_OrderedDate, m_OrderCheckoutDate As DateTime

    ''' <summary>
    ''' One data store per adapter instance. Cleanup disposes it at the end of every fill and
    ''' creates a new one.
    ''' </summary>
    Private dsDefault As New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
    Private resourceManager As System.Resources.ResourceManager

    'DataView and connection variables for data objects
    Private connOrdersSelect1 As Deklarit.Data.ReadOnlyConnection

    Private cmOrdersSelect1 As ReadOnlyCommand

    Private OrdersSelect1 As IDataReader
    ''' <summary>
    ''' The Select2 connection, command and reader serve the main order query in executePrivate, the
    ''' Select1 trio serves the record count, and the OrdersDetails trio serves the totals for each
    ''' order.
    ''' </summary>
    Private connOrdersSelect2 As Deklarit.Data.ReadOnlyConnection

    Private cmOrdersSelect2 As ReadOnlyCommand

    Private OrdersSelect2 As IDataReader
    Private connOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyConnection

    Private cmOrdersDetailsSelect1 As ReadOnlyCommand

    Private OrdersDetailsSelect1 As IDataReader

    ''' <summary>
    ''' Indexed by the Attribute enum value, so entry n must name the column for enum member n.
    ''' OrderAttribute and GetAttributeName look names up here, and the T1/T2/T3 aliases match those
    ''' in every query.
    ''' </summary>
    Private Shared attributeNames() As String = New String() {
        "T1.[OrderID]",
        "T1.[OrderAccountID]",
        "T1.[OrderNo]",
        "T1.[OrderedDate]",
        "T1.[OrderCheckoutDate]",
        "T3.[CompanyCode]",
        "T3.[CompanyName]",
        "T3.[CompanyTruckRunNo]",
        "T2.[EmployeeFirstName]",
        "T2.[EmployeeLastName]",
        "T1.[OrderPackaged]",
        "T1.[OrderHalfPackaged]",
        "T1.[OrderReady]",
        "T1.[OrderInactive]",
        "T1.[OrderExported]"
    }

    ''' <summary>
    ''' Starts with an empty Order list, so orderString is empty and queries have no ORDER BY until
    ''' a caller adds OrderAttribute entries.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Init_order_Orders()
        orderString = GetOrderString(Order)
    End Sub

    ''' <summary>
    ''' Set this to run the main order query inside an existing transaction. If it is left empty,
    ''' Initialize may fill it from the thread slot.
    ''' </summary>
    Public Property Transaction() As System.Data.IDbTransaction

        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As System.Data.IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' GetOrderString reads the list again at each fill, so changes to it take effect on the next
    ''' Fill or FillPage.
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
    ''' Joins the entries in list order, with DESC for descending ones. For OrderNo ascending then
    ''' OrderedDate descending the result is " ORDER BY  T1.[OrderNo],  T1.[OrderedDate] DESC". An
    ''' empty list gives an empty string, so no ORDER BY is appended.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim temp As String = ""
        Dim separator As String = ""
        If ListOrder.Count > 0 Then
            separator = " ORDER BY "
        End If
        For Each item As OrderAttribute In ListOrder
            If item.OrderAttributeAscending = True Then
                temp = temp & separator & " " & item.OrderAttributeString
            Else
                temp = temp & separator & " " & item.OrderAttributeString & " DESC"
            End If
            separator = ", "
        Next
        Return temp
    End Function
#Region "Implemented Members"
    ''' <summary>
    ''' The setter discards the value, so the adapter always reports Passthrough.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction _
        Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set

    End Property

    ''' <summary>
    ''' The setter discards the value, so the adapter always reports Ignore.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set

    End Property

    ''' <summary>
    ''' Returns a new empty collection on each call, so mappings added to it are not kept and Fill
    ''' never uses them.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim mappings As New System.Data.Common.DataTableMappingCollection
            Return mappings
        End Get
    End Property

    ''' <summary>
    ''' Returns the tables already in dataSet without adding any schema. schemaType is not used.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements System.Data.IDataAdapter.FillSchema
        ' A VB array bound is the last index, so this array holds Tables.Count slots.
        Dim table(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(table, 0)
        Return table
    End Function

    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update
        ' We don't support updating of this so just throw an exception
        Throw New InvalidOperationException
    End Function

    ''' <summary>
    ''' Creates the two date parameters on first call and returns the same array afterwards. Callers
    ''' must set both Value properties before using the Fill or FillPage overloads that take no
    ''' dates.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim dteStartCheckoutDate As New SqlClient.SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
            Dim dteEndCheckoutDate As New SqlClient.SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
            fillDataParameters = New System.Data.SqlClient.SqlParameter() { _
                dteStartCheckoutDate, _
                dteEndCheckoutDate}
        End If
        Return fillDataParameters
    End Function
#End Region

#Region "Overloaded Fill Methods"
    ''' <summary>
    ''' Initialize must run before the dates are stored, because it resets AV8dteStar and
    ''' AV9dteEndC. Passing -1 as maxRows makes executePrivate read every matching order. Returns 0,
    ''' not the number of rows added.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As AccountingExportDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IAccountingExportDataAdapter.Fill
        AccountingExportSet = dataSet

        ' Set initial values for class data members
        Initialize()
        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        orderString = GetOrderString(Order)

        Try
            ' Execute the generated SQL or Stored Procedure.
            executePrivate(0, -1)

        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' startRow is the number of matching orders to skip and maxRows the number of rows to add.
    ''' Returns 0 like Fill.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As AccountingExportDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportDataAdapter.FillPage

        AccountingExportSet = dataSet

        ' Set initial values for class data members
        Initialize()
        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        orderString = GetOrderString(Order)

        Try
            ' Execute the generated SQL or Stored Procedure.
            executePrivate(startRow, maxRows)

        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IAccountingExportDataAdapter.GetRecordCount
        Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)
    End Function

    ''' <summary>
    ''' Counts every joined order in the range, including zero-cost orders that executePrivate
    ''' leaves out, so the count can exceed the rows a fill adds. It ignores Filter, Order and
    ''' Transaction and binds the dates without ResetMilliseconds.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

        ' The INNER JOIN drops orders without a matching employee, while the LEFT JOIN keeps
        ' orders without a company. The fill queries use the same joins.
        Dim cardinality = "SELECT COUNT(*) FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate "

        connOrdersSelect1 = dsDefault.GetReadOnlyConnection
        OrdersSelect1 = Nothing
        Try

        cmOrdersSelect1 = connOrdersSelect1.GetCommand(cardinality, False)
        ' The guard keeps the two parameters from being added a second time if the command from
        ' GetCommand already holds them.
        If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            cmOrdersSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        cmOrdersSelect1.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersSelect1.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        cmOrdersSelect1.ErrorMask = ErrorMask.ReturnNullOnError
        OrdersSelect1 = cmOrdersSelect1.FetchData

        ' COUNT(*) yields one row. A null in its only column is mapped to 0.
        If OrdersSelect1.IsDBNull(0) Then
            m_RecordCount = 0
        Else
            m_RecordCount = OrdersSelect1.GetInt32(0)

        End If

        Finally
            If OrdersSelect1 IsNot Nothing Then
                OrdersSelect1.Close()
            End If
            ' Closes only this connection. Unlike a fill, dsDefault is kept and not replaced.
            dsDefault.CloseConnection(connOrdersSelect1)
        End Try

        Return m_RecordCount
    End Function

    ''' <summary>
    ''' A typed set is filled directly. Any other DataSet gets a fresh typed set filled through the
    ''' dates held in fillDataParameters and then merged into it, and 0 is returned.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IAccountingExportDataAdapter.Fill
        AccountingExportSet = TryCast(dataSet, AccountingExportDataSet)
        If Not (AccountingExportSet Is Nothing) Then
            Return Fill(AccountingExportSet)
        Else
            ' DataSet is not of type AccountingExportDataSet

            ' Create a new AccountingExportDataSet
            AccountingExportSet = New AccountingExportDataSet

            Fill(AccountingExportSet)

            ' Merge the dataset with the passed in dataset
            dataSet.Merge(AccountingExportSet)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same routing as Fill(DataSet), but with paging passed through.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportDataAdapter.FillPage
        AccountingExportSet = TryCast(dataSet, AccountingExportDataSet)
        If Not (AccountingExportSet Is Nothing) Then
            Return FillPage(AccountingExportSet, startRow, maxRows)
        Else
            ' DataSet is not of type AccountingExportDataSet

            ' Create a new AccountingExportDataSet
            AccountingExportSet = New AccountingExportDataSet

            FillPage(AccountingExportSet, startRow, maxRows)

            ' Merge the dataset with the passed data set
            dataSet.Merge(AccountingExportSet)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' The dates round-trip through ToString and DateTime.Parse. Without a prior GetFillParameters
    ''' call this throws ArgumentException.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As AccountingExportDataSet) As Integer Implements IAccountingExportDataAdapter.Fill
        If Not (fillDataParameters Is Nothing) Then
            Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString))
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same requirement as the matching Fill: GetFillParameters must have supplied both dates
    ''' first.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As AccountingExportDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportDataAdapter.FillPage
        If Not (fillDataParameters Is Nothing) Then
            FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString), startRow, maxRows)
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Three query shapes are chosen. maxRows below 0 selects every match. startRow 0 uses TOP
    ''' maxRows. Otherwise the query nests a TOP startRow list inside NOT IN and a TOP maxRows list
    ''' inside IN, so with startRow 20 and maxRows 10 it returns the 21st to 30th orders in the
    ''' current order. Paging counts orders in the query, but maxRows also caps the rows added
    ''' below.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' Only this query joins the transaction. GetOrderTotalCost always opens its own connection
        ' from dsDefault.
        If Not (daCurrentTransaction Is Nothing) Then
            connOrdersSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersSelect2 = dsDefault.GetReadOnlyConnection
        End If

        ' Determine if to get all records or just a page of records
        If maxRows >= 0 Then
            ' Determine if to retrieve the first page
            If startRow = 0 Then
                ' Handle SELECT TOP case
                scmdbuf = "SELECT TOP " + maxRows.ToString + "  T1.[OrderID], T1.[OrderAccountID], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T3.[CompanyCode], T3.[CompanyName], T3.[CompanyTruckRunNo], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderReady], T1.[OrderInactive], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" + orderString


            Else
                ' Handle Maxrows case
                scmdbuf = "SELECT T1.[OrderID], T1.[OrderAccountID], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T3.[CompanyCode], T3.[CompanyName], T3.[CompanyTruckRunNo], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderReady], T1.[OrderInactive], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE T1.[OrderID] IN ( SELECT TOP " + maxRows.ToString + " T1.[OrderID] " +
                           " FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" +
                           " AND T1.[OrderID] NOT IN ( SELECT TOP " + startRow.ToString + " T1.[OrderID] " +
                           " FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" + orderString + ")" + orderString + ")" + orderString
                ' The query has already left out the first startRow orders.
                startRow = 0
            End If
        Else
            ' Used when maxRows is negative, as Fill passes -1. startRow is then left unchanged
            ' and skipped on the client below.
            scmdbuf = "SELECT T1.[OrderID], T1.[OrderAccountID], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T3.[CompanyCode], T3.[CompanyName], T3.[CompanyTruckRunNo], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderReady], T1.[OrderInactive], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + " T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" + orderString + " "
        End If
        ' The text is rebuilt on every call. filterString is placed directly before the date test.
        ' When Filter was never set, filterString is Nothing, and the + concatenation adds no text
        ' for it.
        cmOrdersSelect2 = connOrdersSelect2.GetCommand(scmdbuf, False)

        If cmOrdersSelect2.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            cmOrdersSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        ' Binds the range stored by Fill or FillPage, not the raw arguments.
        cmOrdersSelect2.SetParameterDateTimeObject(0, AV8dteStar)
        cmOrdersSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
        cmOrdersSelect2.ErrorMask = ErrorMask.ReturnNullOnError
        ' Column values are read before any Read call, so the loops rely on FetchData leaving the
        ' reader on the first row and on HasMoreRows reporting whether one exists.
        OrdersSelect2 = cmOrdersSelect2.FetchData

        ' Throw away non-needed records
        While cmOrdersSelect2.HasMoreRows() AndAlso startRow > 0
            ' Consumes rows only when maxRows is negative and startRow is positive. In the other
            ' cases startRow is already 0. For example, FillPage with startRow 5 and maxRows -1
            ' discards five rows here.
            cmOrdersSelect2.HasMoreRows = OrdersSelect2.Read()
            startRow = startRow - 1
        End While

        ' Read the records
        Dim counter As Integer = 0

        ' counter starts at 0 and only rises, so a maxRows of -1 never stops the loop. A maxRows
        ' of 0 stops it before the first row.
        Do While _
            cmOrdersSelect2.HasMoreRows AndAlso _
                counter <> maxRows
            ' Column positions follow the SELECT list. Positions 15 and 16 are the foreign keys,
            ' which have no Attribute entry.
            m_OrderID = dsDefault.Db.GetInt32(OrdersSelect2, 0, m__OrderIDIsNull)
            m_OrderAccountID = dsDefault.Db.GetString(OrdersSelect2, 1, m__OrderAccountIDIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersSelect2, 2, m__OrderNoIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersSelect2, 3, m__OrderedDateIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersSelect2, 4, m__OrderCheckoutDateIsNull)
            ' Trailing spaces are removed, so a padded code such as "AB  " is stored as "AB".
            m_CompanyCode = dsDefault.Db.GetString(OrdersSelect2, 5, m__CompanyCodeIsNull).TrimEnd(" "c)
            m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 6, m__CompanyNameIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersSelect2, 7, m__CompanyTruckRunNoIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 8, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 9, m__EmployeeLastNameIsNull)
            m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersSelect2, 10, m__OrderPackagedIsNull)
            m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersSelect2, 11, m__OrderHalfPackagedIsNull)
            m_OrderReady = dsDefault.Db.GetBoolean(OrdersSelect2, 12, m__OrderReadyIsNull)
            m_OrderInactive = dsDefault.Db.GetBoolean(OrdersSelect2, 13, m__OrderInactiveIsNull)
            m_OrderExported = dsDefault.Db.GetBoolean(OrdersSelect2, 14, m__OrderExportedIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(OrdersSelect2, 15, m__EmployeeIDIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersSelect2, 16, m__CompanyIDIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 8, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 9, m__EmployeeLastNameIsNull)
            m_CompanyCode = dsDefault.Db.GetString(OrdersSelect2, 5, m__CompanyCodeIsNull).TrimEnd(" "c)
            m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 6, m__CompanyNameIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersSelect2, 7, m__CompanyTruckRunNoIsNull)

            ' Orders whose details sum to zero, including orders with no detail rows, are skipped.
            ' counter counts only added rows, so a page can cover more than maxRows database rows.
            GetOrderTotalCost(m_OrderID)
            If Not (m_OrderTotalCost = 0) Then
                rowOrders = AccountingExportSet.Orders.NewOrdersRow

                ' IIf returns Object, so each column gets either DBNull or the boxed value
                ' according to its flag.
                rowOrders("OrderID") = IIf(m__OrderIDIsNull, DBNull.Value, m_OrderID)
                rowOrders("OrderAccountID") = IIf(m__OrderAccountIDIsNull, DBNull.Value, m_OrderAccountID)
                rowOrders("OrderNo") = IIf(m__OrderNoIsNull, DBNull.Value, m_OrderNo)
                rowOrders("OrderedDate") = IIf(m__OrderedDateIsNull, DBNull.Value, m_OrderedDate)
                rowOrders("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, DBNull.Value, m_OrderCheckoutDate)
                rowOrders("CompanyCode") = IIf(m__CompanyCodeIsNull, DBNull.Value, m_CompanyCode)
                rowOrders("CompanyName") = IIf(m__CompanyNameIsNull, DBNull.Value, m_CompanyName)
                rowOrders("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, DBNull.Value, m_CompanyTruckRunNo)
                rowOrders("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, DBNull.Value, m_EmployeeFirstName)
                rowOrders("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, DBNull.Value, m_EmployeeLastName)
                ' The totals are set through typed properties and are never null. An order
                ' reaching here always has a non-zero cost.
                rowOrders.OrderTotalWeight = m_OrderTotalWeight
                rowOrders.OrderTotalCost = m_OrderTotalCost
                rowOrders("OrderPackaged") = IIf(m__OrderPackagedIsNull, DBNull.Value, m_OrderPackaged)
                rowOrders("OrderHalfPackaged") = IIf(m__OrderHalfPackagedIsNull, DBNull.Value, m_OrderHalfPackaged)
                rowOrders("OrderReady") = IIf(m__OrderReadyIsNull, DBNull.Value, m_OrderReady)
                rowOrders("OrderInactive") = IIf(m__OrderInactiveIsNull, DBNull.Value, m_OrderInactive)
                rowOrders("OrderExported") = IIf(m__OrderExportedIsNull, DBNull.Value, m_OrderExported)

                ' counter rises only after a row is actually added.
                AddRowOrders()
                counter = counter + 1


            End If

            ' Advancing here covers both added and skipped orders, so the loop ends when the
            ' reader runs out.
            cmOrdersSelect2.HasMoreRows = OrdersSelect2.Read
        Loop

        ' Closes the reader and releases the connection before Cleanup replaces dsDefault.
        OrdersSelect2.Close()
        dsDefault.CloseConnection(connOrdersSelect2)

        ' Fill and FillPage also call Cleanup in their Finally blocks, so Cleanup runs twice on a
        ' normal run.
        Cleanup()
    End Sub
#End Region

#Region "Command Modification"

    ''' <summary>
    ''' Sums the detail lines of one order into m_OrderTotalCost and m_OrderTotalWeight, starting
    ''' both at zero. An order with no details ends with both at 0, and executePrivate then skips
    ''' it.
    ''' </summary>
    Protected Sub GetOrderTotalCost(ByVal OrderID As Int32)
        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0
        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection
        ' Runs on a fresh read-only connection from dsDefault, separate from the main reader and
        ' any transaction.
        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT [OrderID], [ProductID], [OrderItemWeight], [OrderItemWeightBased], [ItemUnitPrice], [OrderItemQuantity] FROM [OrdersDetails] WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
        If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@OrderID", System.Data.SqlDbType.Int))

        End If
        cmOrdersDetailsSelect1.SetParameter(0, OrderID)
        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.ReturnNullOnError
        OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData

        ' Also stops as soon as a row belongs to another order.
        While cmOrdersDetailsSelect1.HasMoreRows AndAlso OrdersDetailsSelect1.GetInt32(0) = OrderID
            ' A line that is not weight-based costs quantity times unit price, e.g. 3 at 2.50 is
            ' 7.50. A weight-based line costs weight times unit price, e.g. 1.2 at 4 is 4.80.
            If OrdersDetailsSelect1.GetBoolean(3) = False Then
                m_ItemTotalPrice = CType((CType(OrdersDetailsSelect1.GetDecimal(5), DECIMAL) * CType(OrdersDetailsSelect1.GetDecimal(4), DECIMAL)), DECIMAL)
            Else
                m_ItemTotalPrice = CType((CType(OrdersDetailsSelect1.GetDecimal(2), DECIMAL) * CType(OrdersDetailsSelect1.GetDecimal(4), DECIMAL)), DECIMAL)
            End If

            m_OrderTotalCost = m_OrderTotalCost + m_ItemTotalPrice
            ' Weight is added for every line, weight-based or not.
            m_OrderTotalWeight = m_OrderTotalWeight + OrdersDetailsSelect1.GetDecimal(2)
            cmOrdersDetailsSelect1.HasMoreRows = OrdersDetailsSelect1.Read
        End While

        OrdersDetailsSelect1.Close()
        dsDefault.CloseConnection(connOrdersDetailsSelect1)

    End Sub

    ''' <summary>
    ''' Disposes the data store and creates a new one, so the next call on this adapter has a store
    ''' to work with.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
    End Sub

#End Region
    ''' <summary>
    ''' AcceptChanges leaves the added row in the Unchanged state, so the filled set carries no
    ''' pending inserts.
    ''' </summary>
    Private Sub AddRowOrders()
        'Adds a row to the table.
        AccountingExportSet.Orders.AddOrdersRow(rowOrders)
        rowOrders.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Setting this also rebuilds filterString through QueryHelper. The new text applies from the
    ''' next fill and is not used by GetRecordCount.
    ''' </summary>
    Public Property Filter() As String Implements IAccountingExportDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    ''' <summary>
    ''' Order gets a fresh empty list. Called only from the constructor.
    ''' </summary>
    Private Sub Init_order_Orders()
        Order = New ArrayList
    End Sub

    ''' <summary>
    ''' One sort key for Order. OrderAttributeString holds the aliased column text that
    ''' GetOrderString writes into the ORDER BY.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        ''' <summary>
        ''' An Attribute value outside the attributeNames range makes the lookup throw.
        ''' </summary>
        Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
            OrderAttributeName = attributeName
            OrderAttributeAscending = ascending
            OrderAttributeString = AccountingExportDataAdapter.attributeNames(OrderAttributeName)
        End Sub

        ''' <summary>
        ''' Sorts ascending by default.
        ''' </summary>
        Public Sub New(ByVal attributeName As Attribute)
            OrderAttributeName = attributeName
            OrderAttributeAscending = True
            OrderAttributeString = AccountingExportDataAdapter.attributeNames(OrderAttributeName)
        End Sub

    End Class

    ''' <summary>
    ''' Returns the aliased column text for an Attribute, such as "T1.[OrderNo]" for OrderNo.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function

    ''' <summary>
    ''' The values are indexes into attributeNames. A new member needs an entry at the same position
    ''' there and a matching column in the queries.
    ''' </summary>
    Public Enum Attribute
        OrderID = 0
        OrderAccountID = 1
        OrderNo = 2
        OrderedDate = 3
        OrderCheckoutDate = 4
        CompanyCode = 5
        CompanyName = 6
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
    ''' Resets the state for each row and the date range before every fill. Callers set the dates
    ''' after this call, because it clears them.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        AV8dteStar = Nothing
        AV9dteEndC = Nothing

        m_RecordCount = Nothing
        scmdbuf = ""

        ' Each flag starts False and each value empty, and the Db getters overwrite them for every
        ' order read.
        m__OrderIDIsNull = False
        m_OrderID = Nothing
        m__OrderAccountIDIsNull = False
        m_OrderAccountID = ""
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__OrderedDateIsNull = False
        m_OrderedDate = Nothing
        m__OrderCheckoutDateIsNull = False
        m_OrderCheckoutDate = Nothing
        m__CompanyCodeIsNull = False
        m_CompanyCode = ""
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__CompanyTruckRunNoIsNull = False
        m_CompanyTruckRunNo = Nothing
        m__EmployeeFirstNameIsNull = False
        m_EmployeeFirstName = ""
        m__EmployeeLastNameIsNull = False
        m_EmployeeLastName = ""
        m__OrderPackagedIsNull = False
        m_OrderPackaged = Nothing
        m__OrderHalfPackagedIsNull = False
        m_OrderHalfPackaged = Nothing
        m__OrderReadyIsNull = False
        m_OrderReady = Nothing
        m__OrderInactiveIsNull = False
        m_OrderInactive = Nothing
        m__OrderExportedIsNull = False
        m_OrderExported = Nothing
        m__EmployeeIDIsNull = False
        m_EmployeeID = Nothing
        m__CompanyIDIsNull = False
        m_CompanyID = Nothing

        ' Totals start at zero, and GetOrderTotalCost resets them again for each order.
        m_OrderTotalCost = 0
        m_OrderTotalWeight = 0
        m_ItemTotalPrice = 0
        ' Joins a transaction stored in the thread's named data slot when none was assigned.
        ' Once set, it stays for later fills on this adapter until it has completed.
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            Me.Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If
    End Sub

End Class
