' Loads order detail lines into the OrdersDetails table of an OrderZeroProductsNoNADataSet, each
' joined with its product, order, employee and optional company. Only lines whose order checkout
' date lies inside a date range are loaded, and only when the item note matches both LIKE patterns
' and the item quantity and weight are both zero. Every Fill and FillPage overload ends in the
' date-taking overloads. Those call Initialize, store the dates with milliseconds reset, rebuild
' the ORDER BY text from Order, and then run executePrivate, which builds the SELECT, skips and
' copies rows, and releases the data store. The Filter text and the Order list are instance state
' added to every query. GetRecordCount counts rows over the same joins and conditions, and
' overloads without dates read them from the array that GetFillParameters creates.
Option Explicit On 
Option Strict On

Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Collections
Imports System.Threading
Imports Deklarit.Utils
Imports Deklarit.Utils.EnumRes
Imports Deklarit.Data
Imports Deklarit.Data.ErrorMask

''' <summary>
''' Works as a read-only IDataAdapter: Update always throws, and the mapping and schema members
''' return fixed values.
''' </summary>
Public Class OrderZeroProductsNoNADataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter

    Implements IOrderZeroProductsNoNADataAdapter

    ''' <summary>
    ''' Target of the fill in progress; each Fill and FillPage overload assigns it before any rows
    ''' are added.
    ''' </summary>
    Private OrderZeroProductsNoNASet As OrderZeroProductsNoNADataSet

    ''' <summary>
    ''' Read by executePrivate to pick the connection. Initialize replaces it with the thread-slot
    ''' transaction whenever it is Nothing or has no connection.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction

    'Filters
    Private filterCondition As String
    ''' <summary>
    ''' Placed directly between "WHERE " and the date condition in both queries, so it must be empty
    ''' or end in a way that lets that condition follow. While Filter is unset it is Nothing, and
    ''' the &amp; operator turns Nothing into an empty string.
    ''' </summary>
    Private filterString As String
    Private filterStringCond As String

    'order
    Private orderString As String
    ''' <summary>
    ''' Holds OrderAttribute items; GetOrderString casts each element, so any other element type
    ''' throws InvalidCastException.
    ''' </summary>
    Private orderArray As ArrayList

    ''' <summary>
    ''' Created on the first GetFillParameters call and then kept. The Fill and FillPage overloads
    ''' that take no dates throw ArgumentException while it is still Nothing.
    ''' </summary>
    Private fillDataParameters As SqlClient.SqlParameter() = Nothing

#Region " Attribute Names Enumerator "

    ''' <summary>
    ''' Each value is an index into attributeNames, so the order of the members and of that array
    ''' must stay aligned.
    ''' </summary>
    Public Enum Attribute
        OrderID = 0
        OrderAccountID = 1
        OrderNo = 2
        OrderedDate = 3
        OrderCheckoutDate = 4
        EmployeeFirstName = 5
        EmployeeLastName = 6
        CompanyID = 7
        CompanyName = 8
        CompanyTel = 9
        ProductID = 10
        ProductPLUCode = 11
        ProductDescription = 12
        ItemQuantity = 13
        OrderItemType = 14
        OrderItemNote = 15
        OrderItemWeight = 16
        OrderItemQuantity = 17
    End Enum
#End Region

#Region " Order Attributes Declaration "
    ''' <summary>
    ''' One ORDER BY term: a column chosen by Attribute, plus a direction.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            ' The column text is looked up once, here; assigning OrderAttributeName later does not
            ' change OrderAttributeString, and GetOrderString uses only the string.
            Me.OrderAttributeString = OrderZeroProductsNoNADataAdapter.attributeNames(Me.OrderAttributeName)
        End Sub

        ''' <summary>
        ''' Ascending is the default direction.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = OrderZeroProductsNoNADataAdapter.attributeNames(Me.OrderAttributeName)
        End Sub
    End Class
#End Region

    Public Property Transaction() As IDbTransaction
        Get
            Transaction = daCurrentTransaction
        End Get

        Set(ByVal value As IDbTransaction)
            daCurrentTransaction = value
        End Set
    End Property

    Public Property Order() As ArrayList
        Get
            Order = orderArray
        End Get

        Set(ByVal value As ArrayList)
            orderArray = value
        End Set
    End Property

#Region " Order Strings "
    ''' <summary>
    ''' Builds the ORDER BY suffix that is appended after the WHERE conditions. For example, OrderNo
    ''' ascending then CompanyName descending gives " ORDER BY  T3.[OrderNo],  T5.[CompanyName]
    ''' DESC". An empty list gives an empty string, and a list that is Nothing throws when Count is
    ''' read.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim strOrder As String = ""
        Dim strSeparator As String = ""

        If ListOrder.Count > 0 Then
            strSeparator = " ORDER BY "
        End If

        For Each objAttribute As OrderZeroProductsNoNADataAdapter.OrderAttribute In ListOrder
            If objAttribute.OrderAttributeAscending Then
                strOrder = strOrder & strSeparator & " " & objAttribute.OrderAttributeString
            Else
                strOrder = strOrder & strSeparator & " " & objAttribute.OrderAttributeString & " DESC"
            End If
            ' The " ORDER BY " keyword is used only before the first term; every later term gets a
            ' comma instead.
            strSeparator = ", "
        Next
        Return strOrder
    End Function
#End Region

    ''' <summary>
    ''' Always reports Passthrough, and values assigned to the property are dropped.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get

        Set(ByVal value As MissingMappingAction)

        End Set
    End Property

    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get

        Set(ByVal value As MissingSchemaAction)

        End Set
    End Property

    ''' <summary>
    ''' Each read returns a new, empty collection, so mappings added through this property are not
    ''' kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim m_Result As New System.Data.Common.DataTableMappingCollection()
            Return m_Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the tables the dataset already holds, without reading any schema, and ignores
    ''' schemaType. A dataset with no tables gives an empty array, because the bound is -1.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim DataTables(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(DataTables, 0)
        Return DataTables
    End Function

    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
        Throw New InvalidOperationException()
    End Function

    ''' <summary>
    ''' Returns the same two DateTime parameters on every call. The values callers set on them are
    ''' what Fill(dataSet) and FillPage(dataSet, startRow, maxRows) later parse as the start and end
    ''' dates.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters

        If fillDataParameters Is Nothing Then
            Dim paramdteStartCheckoutDate As New SqlClient.SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
            Dim paramdteEndCheckoutDate As New SqlClient.SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
            fillDataParameters = New SqlClient.SqlParameter() {paramdteStartCheckoutDate, paramdteEndCheckoutDate}
        End If
        Return fillDataParameters

    End Function

    ''' <summary>
    ''' Returns 0 whatever number of rows was added; the rows themselves go into
    ''' dataSet.OrdersDetails.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As OrderZeroProductsNoNADataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IOrderZeroProductsNoNADataAdapter.Fill
        OrderZeroProductsNoNASet = dataSet
        ' Initialize must run first, because it resets AV8dteStar and AV9dteEndC to MinValue; the
        ' two lines after it then store the real bounds.
        Initialize()
        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        orderString = GetOrderString(Me.Order)

        Try
            ' A maxRows value of -1 makes executePrivate select every row and never stop on a page
            ' limit.
            executePrivate(0, -1)

        Finally

            ' In Finally, so the data store is disposed and rebuilt even when the query or a row
            ' copy throws.
            Cleanup()
        End Try

        Fill = 0
    End Function

    ''' <summary>
    ''' Paged form of Fill: rows 0 to startRow-1 of the ordered result are skipped, and at most
    ''' maxRows rows are added.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As OrderZeroProductsNoNADataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderZeroProductsNoNADataAdapter.FillPage

        OrderZeroProductsNoNASet = dataSet
        Initialize()
        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        orderString = GetOrderString(Me.Order)

        Try
            executePrivate(startRow, maxRows)

        Finally

            Cleanup()
        End Try
        FillPage = 0
    End Function

    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IOrderZeroProductsNoNADataAdapter.GetRecordCount
        GetRecordCount = GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)
    End Function

    ''' <summary>
    ''' Uses its own read-only connection and never daCurrentTransaction. It leaves out orderString,
    ''' because ordering does not change a count.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()

        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " & filterString & " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[OrderItemNote] like '%Not Available%') AND (T1.[OrderItemNote] like '%N/A%') AND (T1.[OrderItemQuantity] = 0) AND (T1.[OrderItemWeight] = 0) ", False)

        ' Adds the two parameters only when the command has none, so a command that already
        ' carries them is not given duplicates.
        If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
        End If

        ' The count binds the dates with the millisecond reset that Fill applies, and its WHERE
        ' clause holds filterString, so it matches the number of rows Fill returns.
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))

        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.Data_notfound_raiseerror

        OrdersDetailsSelect1 = Nothing
        Try
            OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()

            ' COUNT(*) returns one row; a DBNull there is taken as 0.
            If OrdersDetailsSelect1.IsDBNull(0) Then
                m_RecordCount = 0
            Else
                m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
            End If
        Finally
            ' The reader is Nothing when FetchData threw, so only a reader that was opened is
            ' closed before the connection is released.
            If Not OrdersDetailsSelect1 Is Nothing Then
                OrdersDetailsSelect1.Close()
            End If

            dsDefault.CloseConnection(connOrdersDetailsSelect1)
        End Try

        GetInternalRecordCount = m_RecordCount
    End Function

    ''' <summary>
    ''' A typed dataset is filled directly. Any other DataSet is filled through a temporary typed
    ''' dataset whose contents are then merged in, and that path returns 0.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IOrderZeroProductsNoNADataAdapter.Fill
        OrderZeroProductsNoNASet = TryCast(dataSet, OrderZeroProductsNoNADataSet)
        If Not OrderZeroProductsNoNASet Is Nothing Then
            Fill = Fill(OrderZeroProductsNoNASet)
        Else
            OrderZeroProductsNoNASet = New OrderZeroProductsNoNADataSet()
            Fill(OrderZeroProductsNoNASet)
            dataSet.Merge(OrderZeroProductsNoNASet)
            Fill = 0
        End If
    End Function

    ''' <summary>
    ''' Same routing as Fill(DataSet), with the paging arguments passed through.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderZeroProductsNoNADataAdapter.FillPage
        OrderZeroProductsNoNASet = TryCast(dataSet, OrderZeroProductsNoNADataSet)
        If Not OrderZeroProductsNoNASet Is Nothing Then
            FillPage = FillPage(OrderZeroProductsNoNASet, startRow, maxRows)
        Else
            OrderZeroProductsNoNASet = New OrderZeroProductsNoNADataSet()
            FillPage(OrderZeroProductsNoNASet, startRow, maxRows)
            dataSet.Merge(OrderZeroProductsNoNASet)
            FillPage = 0
        End If
    End Function

    ''' <summary>
    ''' Each date is turned back into a DateTime from its string form with DateTime.Parse. A
    ''' parameter whose Value is still Nothing therefore throws before any query runs.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As OrderZeroProductsNoNADataSet) As Integer Implements IOrderZeroProductsNoNADataAdapter.Fill
        If Not fillDataParameters Is Nothing Then
            Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString))
        Else
            Throw New ArgumentException()
        End If
        Fill = 0
    End Function

    Public Overridable Function FillPage(ByVal dataSet As OrderZeroProductsNoNADataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderZeroProductsNoNADataAdapter.FillPage
        If Not fillDataParameters Is Nothing Then
            FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString), startRow, maxRows)
        Else
            Throw New ArgumentException()
        End If
        FillPage = 0
    End Function

    ''' <summary>
    ''' Reads AV8dteStar, AV9dteEndC, orderString, filterString and OrderZeroProductsNoNASet, so it
    ''' gives the intended result only after one of the date-taking Fill or FillPage overloads has
    ''' set them. Inside a transaction it runs on that transaction's connection.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        If Not daCurrentTransaction Is Nothing Then
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
        End If

        If maxRows < 0 Then
            'max number of records, get them all
            scmdbuf = "SELECT T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[OrderedDate], T3.[OrderCheckoutDate], " & _
                     "T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[CompanyID], T5.[CompanyName], T5.[CompanyTel], " & _
                     "T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemQuantity], T1.[OrderItemType], " & _
                     "T1.[OrderItemNote], T1.[OrderItemWeight], T1.[OrderItemQuantity], T3.[EmployeeID] " & _
                     "FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) " & _
                     "INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) " & _
                     "LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) " & _
                     "WHERE " & filterString & " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[OrderItemNote] like '%Not Available%') AND (T1.[OrderItemNote] like '%N/A%') AND (T1.[OrderItemQuantity] = 0) AND (T1.[OrderItemWeight] = 0)" & orderString & " "


        ElseIf startRow = 0 Then
            'first page
            scmdbuf = "SELECT TOP " & maxRows.ToString & "  T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[OrderedDate], T3.[OrderCheckoutDate], " & _
              "T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[CompanyID], T5.[CompanyName], T5.[CompanyTel], " & _
              "T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemQuantity], T1.[OrderItemType], " & _
              "T1.[OrderItemNote], T1.[OrderItemWeight], T1.[OrderItemQuantity], T3.[EmployeeID] " & _
              "FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) " & _
              "INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) " & _
              "LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) " & _
              "WHERE " & filterString & " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[OrderItemNote] like '%Not Available%') AND (T1.[OrderItemNote] like '%N/A%') AND (T1.[OrderItemQuantity] = 0) AND (T1.[OrderItemWeight] = 0)" & orderString & ""

        Else
            ' For a later page the query fetches TOP startRow+maxRows rows, and the skip loop
            ' below drops the first startRow of them. For example, startRow 20 and maxRows 10 give
            ' TOP 30, skip 20 and copy 10. If the sum overflows an Integer, an OverflowException
            ' is thrown.
            scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString & "  T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[OrderedDate], T3.[OrderCheckoutDate], " & _
                     "T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[CompanyID], T5.[CompanyName], T5.[CompanyTel], " & _
                     "T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemQuantity], T1.[OrderItemType], " & _
                     "T1.[OrderItemNote], T1.[OrderItemWeight], T1.[OrderItemQuantity], T3.[EmployeeID] " & _
                     "FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) " & _
                     "INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) " & _
                     "LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) " & _
                     "WHERE " & filterString & " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[OrderItemNote] like '%Not Available%') AND (T1.[OrderItemNote] like '%N/A%') AND (T1.[OrderItemQuantity] = 0) AND (T1.[OrderItemWeight] = 0)" & orderString & ""

        End If

        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)

        If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
        End If

        ' The dates stored by Fill or FillPage fill the @dteStartCheckoutDate and
        ' @dteEndCheckoutDate placeholders, so both ends of the range are inclusive.
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)

        cmOrdersDetailsSelect2.ErrorMask = ErrorMask.Data_notfound_raiseerror

        OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()
        ' Consumes startRow rows without copying them and stops early if the result runs out. When
        ' startRow is 0 nothing is skipped.
        While cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
            startRow -= 1
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        End While

        Dim pageRowCount As Integer = 0

        ' With maxRows set to -1, pageRowCount never equals it, so every remaining row is copied.
        ' With a page size, the loop stops after maxRows rows.
        While cmOrdersDetailsSelect2.HasMoreRows AndAlso pageRowCount <> maxRows

            ' Columns are read by position, 0 to 18, in the order of the SELECT list. Each IsNull
            ' flag records whether its column held NULL, and the row copy below uses that flag.
            m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)

            m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderAccountIDIsNull)

            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderNoIsNull)

            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)

            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)

            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__EmployeeFirstNameIsNull)

            m_EmployeeLastName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__EmployeeLastNameIsNull)

            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 7, m__CompanyIDIsNull)

            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__CompanyNameIsNull)

            m_CompanyTel = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__CompanyTelIsNull)

            m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 10, m__ProductIDIsNull)

            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__ProductPLUCodeIsNull)

            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__ProductDescriptionIsNull)

            m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 13, m__ItemQuantityIsNull)

            m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 14, m__OrderItemTypeIsNull)

            m_OrderItemNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 15, m__OrderItemNoteIsNull)

            m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 16, m__OrderItemWeightIsNull)

            m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 17, m__OrderItemQuantityIsNull)

            ' EmployeeID, column 18, is read here but never written to the dataset row.
            m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 18, m__EmployeeIDIsNull)

            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__ProductPLUCodeIsNull)

            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__ProductDescriptionIsNull)

            m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderAccountIDIsNull)

            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderNoIsNull)

            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)

            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)

            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 7, m__CompanyIDIsNull)

            m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 18, m__EmployeeIDIsNull)

            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__EmployeeFirstNameIsNull)

            m_EmployeeLastName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__EmployeeLastNameIsNull)

            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__CompanyNameIsNull)

            m_CompanyTel = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__CompanyTelIsNull)

            ' The row is created from the target table, so it has that table's columns. IIf
            ' evaluates both branches and returns Object, so values are boxed as they are
            ' assigned.
            rowOrdersDetails = OrderZeroProductsNoNASet.OrdersDetails.NewOrdersDetailsRow()

            ' Each column gets DBNull when its IsNull flag is set and the value read from the
            ' reader otherwise. A company column is NULL when the LEFT JOIN finds no company.
            rowOrdersDetails.Item("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)

            rowOrdersDetails.Item("OrderAccountID") = IIf(m__OrderAccountIDIsNull, Convert.DBNull, m_OrderAccountID)

            rowOrdersDetails.Item("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)

            rowOrdersDetails.Item("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)

            rowOrdersDetails.Item("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)

            rowOrdersDetails.Item("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, Convert.DBNull, m_EmployeeFirstName)

            rowOrdersDetails.Item("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, Convert.DBNull, m_EmployeeLastName)

            rowOrdersDetails.Item("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)

            rowOrdersDetails.Item("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)

            rowOrdersDetails.Item("CompanyTel") = IIf(m__CompanyTelIsNull, Convert.DBNull, m_CompanyTel)

            rowOrdersDetails.Item("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)

            rowOrdersDetails.Item("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)

            rowOrdersDetails.Item("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)

            rowOrdersDetails.Item("ItemQuantity") = IIf(m__ItemQuantityIsNull, Convert.DBNull, m_ItemQuantity)

            rowOrdersDetails.Item("OrderItemType") = IIf(m__OrderItemTypeIsNull, Convert.DBNull, m_OrderItemType)

            rowOrdersDetails.Item("OrderItemNote") = IIf(m__OrderItemNoteIsNull, Convert.DBNull, m_OrderItemNote)

            rowOrdersDetails.Item("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)

            rowOrdersDetails.Item("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)

            ' The row is added and accepted before the reader moves on, so every copied row is
            ' already in the table when the next one is read.
            AddRowOrdersdetails()

            pageRowCount += 1
            ' Read advances the reader and also decides whether the loop continues.
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        End While

        OrdersDetailsSelect2.Close()

        dsDefault.CloseConnection(connOrdersDetailsSelect2)
        Cleanup()
    End Sub

    ''' <summary>
    ''' Disposes the current data store and creates a new one from Configuration.ConnectionString,
    ''' so the next query on this instance uses a new store.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    Private Sub AddRowOrdersdetails()
        ' AcceptChanges right after the add leaves the row Unchanged instead of Added, so the
        ' filled table shows no pending inserts.
        OrderZeroProductsNoNASet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
        rowOrdersDetails.AcceptChanges()
    End Sub

    ''' <summary>
    ''' The getter returns the raw condition. The setter also stores the text that
    ''' QueryHelper.AddFilterString builds from it, and both queries insert that text after WHERE.
    ''' </summary>
    Public Property Filter() As String Implements IOrderZeroProductsNoNADataAdapter.Filter
        Get
            Filter = filterCondition
        End Get

        Set(ByVal value As String)
            filterCondition = value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

#Region " Order Attributes Methods "
    ''' <summary>
    ''' Starts with an empty order list, which makes GetOrderString return an empty string.
    ''' </summary>
    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList
    End Sub

    ''' <summary>
    ''' Column text for each Attribute value, 18 entries for values 0 to 17. Each entry must equal
    ''' the matching expression in the SELECT list, because it is pasted into ORDER BY as is.
    ''' </summary>
    Private Shared attributeNames() As String = {"T1.[OrderID]", "T3.[OrderAccountID]", "T3.[OrderNo]", "T3.[OrderedDate]", "T3.[OrderCheckoutDate]", "T4.[EmployeeFirstName]", "T4.[EmployeeLastName]", "T3.[CompanyID]", "T5.[CompanyName]", "T5.[CompanyTel]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T1.[ItemQuantity]", "T1.[OrderItemType]", "T1.[OrderItemNote]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]"}

    ''' <summary>
    ''' An Attribute value outside 0 to 17 throws IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function
#End Region

    ''' <summary>
    ''' Resets the date bounds, the count, the query text and every row value and IsNull flag, so
    ''' nothing from an earlier fill carries over. It then picks the transaction.
    ''' </summary>
    Private Sub Initialize()
        resManager = ResourceManager.Instance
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

        m__EmployeeFirstNameIsNull = False
        m_EmployeeFirstName = ""

        m__EmployeeLastNameIsNull = False
        m_EmployeeLastName = ""

        m__CompanyIDIsNull = False
        m_CompanyID = 0

        m__CompanyNameIsNull = False
        m_CompanyName = ""

        m__CompanyTelIsNull = False
        m_CompanyTel = ""

        m__ProductIDIsNull = False
        m_ProductID = 0

        m__ProductPLUCodeIsNull = False
        m_ProductPLUCode = ""

        m__ProductDescriptionIsNull = False
        m_ProductDescription = ""

        m__ItemQuantityIsNull = False
        m_ItemQuantity = 0D

        m__OrderItemTypeIsNull = False
        m_OrderItemType = ""

        m__OrderItemNoteIsNull = False
        m_OrderItemNote = ""

        m__OrderItemWeightIsNull = False
        m_OrderItemWeight = 0D

        m__OrderItemQuantityIsNull = False
        m_OrderItemQuantity = 0D

        m__EmployeeIDIsNull = False
        m_EmployeeID = 0

        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            ' When no open transaction is assigned, one stored in the thread's
            ' "_Deklarit_Transaction" slot is used. It is then kept in Transaction, so later fills
            ' on this instance keep using it even after the slot changes, until it has completed.
            Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If

    End Sub

    ''' <summary>
    ''' Creates the first data store and an empty order list, so orderString starts as an empty
    ''' string.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The data store is created here, with the configured connection string, and created
        ' again by Cleanup each time it releases it.
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        Init_order_Ordersdetails()
        orderString = GetOrderString(Me.Order)
    End Sub

    Private AV8dteStar As DateTime

    Private AV9dteEndC As DateTime

    ''' <summary>
    ''' Result of the last GetInternalRecordCount call; Initialize sets it back to 0.
    ''' </summary>
    Private m_RecordCount As Integer

    ''' <summary>
    ''' SELECT text that executePrivate last built for the current paging arguments.
    ''' </summary>
    Private scmdbuf As String

    ''' <summary>
    ''' This field and the ones after it, up to m__EmployeeIDIsNull, hold the current reader row in
    ''' value and IsNull-flag pairs. Every new row overwrites them.
    ''' </summary>
    Private m_OrderID As Integer

    Private m__OrderIDIsNull As Boolean

    Private m_OrderAccountID As String

    Private m__OrderAccountIDIsNull As Boolean

    Private m_OrderNo As String

    Private m__OrderNoIsNull As Boolean

    Private m_OrderedDate As DateTime

    Private m__OrderedDateIsNull As Boolean

    Private m_OrderCheckoutDate As DateTime

    Private m__OrderCheckoutDateIsNull As Boolean

    Private m_EmployeeFirstName As String

    Private m__EmployeeFirstNameIsNull As Boolean

    Private m_EmployeeLastName As String

    Private m__EmployeeLastNameIsNull As Boolean

    Private m_CompanyID As Integer

    Private m__CompanyIDIsNull As Boolean

    Private m_CompanyName As String

    Private m__CompanyNameIsNull As Boolean

    Private m_CompanyTel As String

    Private m__CompanyTelIsNull As Boolean

    Private m_ProductID As Integer

    Private m__ProductIDIsNull As Boolean

    Private m_ProductPLUCode As String

    Private m__ProductPLUCodeIsNull As Boolean

    Private m_ProductDescription As String

    Private m__ProductDescriptionIsNull As Boolean

    Private m_ItemQuantity As Decimal

    Private m__ItemQuantityIsNull As Boolean

    Private m_OrderItemType As String

    Private m__OrderItemTypeIsNull As Boolean

    Private m_OrderItemNote As String

    Private m__OrderItemNoteIsNull As Boolean

    Private m_OrderItemWeight As Decimal

    Private m__OrderItemWeightIsNull As Boolean

    Private m_OrderItemQuantity As Decimal

    Private m__OrderItemQuantityIsNull As Boolean

    Private m_EmployeeID As Integer

    Private m__EmployeeIDIsNull As Boolean


    ''' <summary>
    ''' Source of the read-only connections used by both queries; Cleanup replaces it after every
    ''' fill.
    ''' </summary>
    Private dsDefault As DataStore

    Private resManager As System.Resources.ResourceManager


    ''' <summary>
    ''' Row being filled by executePrivate before AddRowOrdersdetails adds it.
    ''' </summary>
    Private rowOrdersDetails As OrderZeroProductsNoNADataSet.OrdersDetailsRow

    ''' <summary>
    ''' The Select1 connection, command and reader serve only the count query.
    ''' </summary>
    Private connOrdersDetailsSelect1 As ReadOnlyConnection

    Private cmOrdersDetailsSelect1 As ReadOnlyCommand

    Private OrdersDetailsSelect1 As IDataReader

    ''' <summary>
    ''' The Select2 connection, command and reader serve only the row query in executePrivate.
    ''' </summary>
    Private connOrdersDetailsSelect2 As ReadOnlyConnection

    Private cmOrdersDetailsSelect2 As ReadOnlyCommand

    Private OrdersDetailsSelect2 As IDataReader

End Class
