Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading

Imports Deklarit.Data
Imports Deklarit.Utils


''' <summary>
''' Loads order-detail lines whose OrderItemQuantity and OrderItemWeight are both zero and whose
''' order checkout date lies in an inclusive range, joined with product, order, employee and
''' optional company data, into the OrdersDetails table of an OrderZeroProductsDataSet. Every Fill
''' and FillPage overload ends in a dated typed overload. That overload resets per-row state in
''' Initialize, stores the normalized bounds, rebuilds the ORDER BY text from Order and runs
''' executePrivate, with Cleanup in a Finally. Filter and Order are kept between calls and spliced
''' into later SQL, and GetRecordCount runs a matching COUNT query. Update is rejected, so the
''' adapter only reads.
''' </summary>
Public Class OrderZeroProductsDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, IOrderZeroProductsDataAdapter

    ''' <summary>
    ''' Target typed set for the current fill; each Fill or FillPage overload sets it before
    ''' executePrivate appends rows to its OrdersDetails table.
    ''' </summary>
    Private OrderZeroProductsSet As OrderZeroProductsDataSet

    ''' <summary>
    ''' Transaction whose connection the fill query runs on; when Nothing, Initialize tries the
    ''' thread's named data slot, and executePrivate falls back to a plain read-only connection.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Raw text given to Filter; filterString holds the form that is actually spliced into both
    ''' queries right after WHERE.
    ''' </summary>
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' ORDER BY text appended to the fill query, empty when Order has no entries; rebuilt from
    ''' Order at the start of every dated fill.
    ''' </summary>
    Private orderString As String
    ''' <summary>
    ''' OrderAttribute items giving the sort columns in priority order; the constructor starts it
    ''' empty.
    ''' </summary>
    Private orderArray As System.Collections.ArrayList
    ''' <summary>
    ''' Created on first GetFillParameters call; its two values supply the start and end dates for
    ''' the Fill and FillPage overloads that take no dates, which throw ArgumentException while it
    ''' is Nothing.
    ''' </summary>
    Private fillDataParameters() As SqlParameter
    ''' <summary>
    ''' Row being built from the current reader record until AddRowOrdersdetails attaches it to the
    ''' table.
    ''' </summary>
    Private rowOrdersDetails As OrderZeroProductsDataSet.OrdersDetailsRow

    ''' <summary>
    ''' Last result of GetInternalRecordCount.
    ''' </summary>
    Private m_RecordCount As Integer
    ''' <summary>
    ''' Per-record buffer: each column of the current reader row is read into one of these fields
    ''' together with its IsNull flag below, and the flag decides whether the data row gets the
    ''' value or DBNull.
    ''' </summary>
    Private m_OrderID As Integer
    Private m_CompanyID As Integer
    Private m_ProductID As Integer
    Private m_EmployeeID As Integer
    Private m_ItemQuantity As Decimal
    Private m_OrderItemWeight As Decimal
    Private m_OrderItemQuantity As Decimal
    Private scmdbuf As String
    ''' <summary>
    ''' Normalized start and end checkout dates bound to the fill query; they must be set after
    ''' Initialize, which resets them to DateTime.MinValue.
    ''' </summary>
    Dim AV8dteStar As DateTime
    Dim AV9dteEndC As DateTime
    Private m_OrderedDate As DateTime
    Private m_OrderCheckoutDate As DateTime
    Private m__OrderIDIsNull As Boolean
    Private m__OrderAccountIDIsNull As Boolean
    Private m__OrderNoIsNull As Boolean
    Private m__OrderedDateIsNull As Boolean
    Private m__OrderCheckoutDateIsNull As Boolean
    Private m__EmployeeFirstNameIsNull As Boolean
    Private m__EmployeeLastNameIsNull As Boolean
    Private m__CompanyIDIsNull As Boolean
    Private m__CompanyNameIsNull As Boolean
    Private m__CompanyTelIsNull As Boolean
    Private m__ProductIDIsNull As Boolean
    Private m__ProductPLUCodeIsNull As Boolean
    Private m__ProductDescriptionIsNull As Boolean
    Private m__ItemQuantityIsNull As Boolean
    Private m__OrderItemTypeIsNull As Boolean
    Private m__OrderItemNoteIsNull As Boolean
    Private m__OrderItemWeightIsNull As Boolean
    Private m__OrderItemQuantityIsNull As Boolean
    Private m__EmployeeIDIsNull As Boolean

    Private m_OrderAccountID As String
    Private m_OrderNo As String
    Private m_EmployeeFirstName As String
    Private m_EmployeeLastName As String
    Private m_CompanyName As String
    Private m_CompanyTel As String
    Private m_ProductPLUCode As String
    Private m_ProductDescription As String
    Private m_OrderItemType As String
    Private m_OrderItemNote As String

    ''' <summary>
    ''' Data store used by both queries; Cleanup disposes it and puts a new one in its place after
    ''' each fill.
    ''' </summary>
    Private dsDefault As New DataStore(New SqlServerHandler(), Configuration.ConnectionString)


    Private appResourceManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Connection, command and reader for the COUNT query in GetInternalRecordCount.
    ''' </summary>
    Private connOrdersDetailsSelect1 As ReadOnlyConnection
    Private cmOrdersDetailsSelect1 As ReadOnlyCommand
    Private OrdersDetailsSelect1 As IDataReader

    ''' <summary>
    ''' Connection, command and reader for the row query in executePrivate.
    ''' </summary>
    Private connOrdersDetailsSelect2 As ReadOnlyConnection
    Private cmOrdersDetailsSelect2 As ReadOnlyCommand
    Private OrdersDetailsSelect2 As IDataReader


    ''' <summary>
    ''' Creates the empty Order list first so GetOrderString has a list to read; with no entries the
    ''' initial orderString is empty.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub

    ''' <summary>
    ''' Sortable columns; each value is used as an index into attributeNames, so members and array
    ''' entries must stay in the same order. The trailing notes give each column's SQL type.
    ''' </summary>
    Public Enum Attribute
        OrderID ' tinyint 
        OrderAccountID ' char 
        OrderNo ' varchar 
        OrderedDate ' datetime 
        OrderCheckoutDate ' datetime 
        EmployeeFirstName ' varchar 
        EmployeeLastName ' varchar 
        CompanyID ' int 
        CompanyName ' varchar 
        CompanyTel ' varchar 
        ProductID ' int 
        ProductPLUCode ' char 
        ProductDescription ' varchar 
        ItemQuantity ' decimal 
        OrderItemType ' varchar 
        OrderItemNote ' varchar 
        OrderItemWeight ' decimal 
        OrderItemQuantity ' decimal 
    End Enum

    ''' <summary>
    ''' One sort key: the column, its direction, and the qualified column text looked up from
    ''' attributeNames when it is constructed.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
            Me.OrderAttributeName = attributeName
            Me.OrderAttributeAscending = ascending
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub

        ''' <summary>
        ''' Ascending sort on the given column.
        ''' </summary>
        Public Sub New(ByVal attributeName As Attribute)
            Me.OrderAttributeName = attributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Qualified column text for each Attribute value, using the aliases of the fill and count
    ''' queries: T1 order details, T2 product, T3 order, T4 employee, T5 company.
    ''' </summary>
    Private Shared attributeNames As String() = New String() {
          "T1.[OrderID]",
          "T3.[OrderAccountID]",
          "T3.[OrderNo]",
          "T3.[OrderedDate]",
          "T3.[OrderCheckoutDate]",
          "T4.[EmployeeFirstName]",
          "T4.[EmployeeLastName]",
          "T3.[CompanyID]",
          "T5.[CompanyName]",
          "T5.[CompanyTel]",
          "T1.[ProductID]",
          "T2.[ProductPLUCode]",
          "T2.[ProductDescription]",
          "T1.[ItemQuantity]",
          "T1.[OrderItemType]",
          "T1.[OrderItemNote]",
          "T1.[OrderItemWeight]",
          "T1.[OrderItemQuantity]"
          }

    ''' <summary>
    ''' Set by the caller, or filled from the thread data slot by Initialize when empty or without a
    ''' connection.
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
    ''' Joins the keys in list order, each preceded by a space. Example: OrderID ascending then
    ''' ProductID descending gives " ORDER BY  T1.[OrderID],  T1.[ProductID] DESC"; an empty list
    ''' gives an empty string. The list must not be Nothing, since its Count is read first.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As System.Collections.ArrayList) As String

        Dim result As String = ""

        Dim orderPrefix As String = ""

        If ListOrder.Count > 0 Then
            orderPrefix = " ORDER BY "
        End If


        Dim orderItem As OrderAttribute

        For Each orderItem In ListOrder

            If orderItem.OrderAttributeAscending Then
                result = result & orderPrefix & " " & orderItem.OrderAttributeString
            Else
                result = result & orderPrefix & " " & orderItem.OrderAttributeString & " DESC"
            End If
            orderPrefix = ", "
        Next

        Return result

    End Function

    ''' <summary>
    ''' Sort keys for later fills; a change takes effect when the next dated Fill or FillPage
    ''' rebuilds orderString.
    ''' </summary>
    Public Property [Order]() As System.Collections.ArrayList
        Get
            Return Me.orderArray
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            Me.orderArray = Value
        End Set
    End Property


    ''' <summary>
    ''' Always reports Passthrough; the setter discards any value.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
            ' only passthrough is supported
        End Set
    End Property

    ''' <summary>
    ''' Always reports Ignore; the setter discards any value.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
            ' only Ignore is supported
        End Set
    End Property


    ''' <summary>
    ''' A new empty collection on every read, so mappings added to it are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Return New System.Data.Common.DataTableMappingCollection
        End Get
    End Property

    ''' <summary>
    ''' Leaves the schema as it is and returns the data set's existing tables in an array;
    ''' schemaType is not used, and a set with no tables gives an empty array.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim dataTables(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(dataTables, 0)
        Return dataTables
    End Function


    ''' <summary>
    ''' Always throws InvalidOperationException; loaded rows are never written back.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
        Throw New InvalidOperationException
    End Function

    ''' <summary>
    ''' Creates the two DateTime parameters once and returns the same array afterwards; callers set
    ''' their values to give the range used by the dateless Fill and FillPage overloads.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If Me.fillDataParameters Is Nothing Then

            Dim dteStartCheckoutDate As SqlParameter = New SqlParameter("dteStartCheckoutDate", System.Data.SqlDbType.DateTime)
            Dim dteEndCheckoutDate As SqlParameter = New SqlParameter("dteEndCheckoutDate", System.Data.SqlDbType.DateTime)


            Dim param() As SqlParameter = {dteStartCheckoutDate, dteEndCheckoutDate}
            Me.fillDataParameters = param
        End If

        Return Me.fillDataParameters
    End Function

    ''' <summary>
    ''' Loads all matching rows. Initialize must run before the dates are stored because it resets
    ''' them; returns 0 rather than the number of rows loaded.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As OrderZeroProductsDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IOrderZeroProductsDataAdapter.Fill


        OrderZeroProductsSet = dataSet
        Initialize()

        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        Me.orderString = Me.GetOrderString(Me.Order)
        Try
            ' startRow 0 with maxRows -1 means no TOP clause and no row limit.
            executePrivate(0, -1)
        Finally
            ' Runs even when the query fails, so the data store is disposed and replaced on every
            ' path.
            Cleanup()
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Same as the dated Fill but loads a window of rows; executePrivate turns startRow and maxRows
    ''' into a TOP value and a number of skipped rows.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As OrderZeroProductsDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderZeroProductsDataAdapter.FillPage

        OrderZeroProductsSet = dataSet
        Initialize()

        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        Me.orderString = Me.GetOrderString(Me.Order)
        Try
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Counts the rows a dated Fill with the same range and Filter would load; Order and paging do
    ''' not affect it.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IOrderZeroProductsDataAdapter.GetRecordCount
        Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)
    End Function

    ''' <summary>
    ''' Opens its own read-only connection from dsDefault, so it does not run under Transaction.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

        Me.connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        ' Same joins and WHERE clause as executePrivate, so the count agrees with the fill.
        cmOrdersDetailsSelect1 = Me.connOrdersDetailsSelect1.GetCommand(
 "SELECT COUNT(*) FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " & filterString & " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[OrderItemQuantity] = 0) AND (T1.[OrderItemWeight] = 0) " _
          , False)

        ' Parameters are added only when the command comes back with none, so one that already
        ' carries them is not given duplicates; values are then set by position, 0 for start and 1
        ' for end, matching the order they were added.
        If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then

            Dim parDteStartCheckoutDate As New SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime)
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(parDteStartCheckoutDate)
            Dim parDteEndCheckoutDate As New SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime)
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(parDteEndCheckoutDate)
        End If

        ' Dates are normalized the same way as in the fill, so both queries bound the same range.
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))
        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.ThrowOnNotFound
        Me.OrdersDetailsSelect1 = Nothing
        Try
            ' The value is read straight after FetchData with no Read call, so FetchData leaves
            ' the reader on the first row; a NULL count becomes 0.
            Me.OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()
            If Me.OrdersDetailsSelect1.IsDBNull(0) Then
                Me.m_RecordCount = 0
            Else
                Me.m_RecordCount = Me.OrdersDetailsSelect1.GetInt32(0)
            End If
        Finally
            ' The reader is closed only if FetchData returned one; the connection is closed in
            ' every case.
            If Not Me.OrdersDetailsSelect1 Is Nothing Then
                Me.OrdersDetailsSelect1.Close()
            End If
            dsDefault.CloseConnection(connOrdersDetailsSelect1)
        End Try
        Return Me.m_RecordCount
    End Function


    ''' <summary>
    ''' A typed set is filled directly. Any other DataSet receives its rows through a temporary
    ''' typed set that is filled and then merged in, and 0 is returned. The dates come from
    ''' GetFillParameters.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IOrderZeroProductsDataAdapter.Fill

        Me.OrderZeroProductsSet = TryCast(dataSet, OrderZeroProductsDataSet)

        If Me.OrderZeroProductsSet Is Nothing Then
            Me.OrderZeroProductsSet = New OrderZeroProductsDataSet
            Me.Fill(Me.OrderZeroProductsSet)
            dataSet.Merge(Me.OrderZeroProductsSet)
            Return 0
        Else
            Return Me.Fill(Me.OrderZeroProductsSet)
        End If
    End Function



    ''' <summary>
    ''' Same delegation as Fill(DataSet), for a window of rows.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderZeroProductsDataAdapter.FillPage

        Me.OrderZeroProductsSet = TryCast(dataSet, OrderZeroProductsDataSet)

        If Me.OrderZeroProductsSet Is Nothing Then
            Me.OrderZeroProductsSet = New OrderZeroProductsDataSet
            Me.FillPage(Me.OrderZeroProductsSet, startRow, maxRows)
            dataSet.Merge(Me.OrderZeroProductsSet)
            Return 0
        Else
            Return Me.FillPage(Me.OrderZeroProductsSet, startRow, maxRows)
        End If

    End Function


    ''' <summary>
    ''' Takes the range from the GetFillParameters array, turning each value into a string and
    ''' parsing it back with DateTime.Parse.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As OrderZeroProductsDataSet) As Integer Implements IOrderZeroProductsDataAdapter.Fill
        If Not Me.fillDataParameters Is Nothing Then
            Me.Fill(dataSet, DateTime.Parse(Me.fillDataParameters(0).Value.ToString()), DateTime.Parse(Me.fillDataParameters(1).Value.ToString()))
        Else
            Throw New System.ArgumentException
        End If

        Return 0
    End Function

    Public Overridable Function FillPage(ByVal dataSet As OrderZeroProductsDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderZeroProductsDataAdapter.FillPage
        If Not Me.fillDataParameters Is Nothing Then
            Me.FillPage(dataSet, DateTime.Parse(Me.fillDataParameters(0).Value.ToString()), DateTime.Parse(Me.fillDataParameters(1).Value.ToString()), startRow, maxRows)
        Else
            Throw New System.ArgumentException
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Relies on OrderZeroProductsSet, AV8dteStar, AV9dteEndC and orderString having been set by
    ''' the calling Fill or FillPage.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' Inside a transaction the query uses the transaction's own connection; otherwise a new
        ' read-only connection.
        If Not (daCurrentTransaction Is Nothing) Then
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
        End If


        ' A negative maxRows loads everything with no TOP. Otherwise the query asks for TOP
        ' startRow+maxRows and the first startRow rows are skipped here; for startRow 20 and
        ' maxRows 10 it fetches TOP 30, skips 20 and keeps rows 21 to 30.
        If Not (maxRows < 0) Then
            If (startRow = 0) Then
                ' With startRow 0 only maxRows rows are needed; maxRows 0 gives TOP 0 and no rows.
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[OrderedDate], T3.[OrderCheckoutDate], T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[CompanyID], T5.[CompanyName], T5.[CompanyTel], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemQuantity], T1.[OrderItemType], T1.[OrderItemNote], T1.[OrderItemWeight], T1.[OrderItemQuantity], T3.[EmployeeID] " & _
 "FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " & filterString & " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[OrderItemQuantity] = 0) AND (T1.[OrderItemWeight] = 0)" & orderString & ""

            Else
                scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & "  T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[OrderedDate], T3.[OrderCheckoutDate], T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[CompanyID], T5.[CompanyName], T5.[CompanyTel], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemQuantity], T1.[OrderItemType], T1.[OrderItemNote], T1.[OrderItemWeight], T1.[OrderItemQuantity], T3.[EmployeeID] " & _
 "FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " & filterString & " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[OrderItemQuantity] = 0) AND (T1.[OrderItemWeight] = 0)" & orderString & ""
            End If
        Else
            ' The three variants differ only in the TOP clause and keep the same column order that
            ' the ordinal reads below depend on.
            scmdbuf = "SELECT T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[OrderedDate], T3.[OrderCheckoutDate], T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[CompanyID], T5.[CompanyName], T5.[CompanyTel], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemQuantity], T1.[OrderItemType], T1.[OrderItemNote], T1.[OrderItemWeight], T1.[OrderItemQuantity], T3.[EmployeeID] " & _
 "FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " & filterString & " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[OrderItemQuantity] = 0) AND (T1.[OrderItemWeight] = 0)" & orderString & " "
        End If


        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)

        ' Same parameter setup as the count query: added once, then set by position.
        If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then

            Dim parDteStartCheckoutDate As New SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime)
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(parDteStartCheckoutDate)
            Dim parDteEndCheckoutDate As New SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime)
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(parDteEndCheckoutDate)
        End If

        ' Bounds stored by the caller, already normalized there.
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
        cmOrdersDetailsSelect2.ErrorMask = ErrorMask.ThrowOnNotFound
        ' As in the count query, FetchData leaves the reader on the first row and HasMoreRows
        ' tells whether one exists.
        Me.OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()

        ' Each pass discards one row, so startRow rows are skipped before copying starts; a
        ' shorter result simply ends the skip early with nothing to copy.
        While (cmOrdersDetailsSelect2.HasMoreRows AndAlso (startRow > 0))
            startRow -= 1
            cmOrdersDetailsSelect2.HasMoreRows = Me.OrdersDetailsSelect2.Read()
        End While

        Dim rowIndex As Integer = 0
        ' With maxRows -1 rowIndex never equals it, so the loop runs until the reader is
        ' exhausted; otherwise it stops after maxRows copied rows.
        While (cmOrdersDetailsSelect2.HasMoreRows AndAlso (rowIndex <> maxRows))

            ' Reads by ordinal, so indexes must match the SELECT list: 0 OrderID through 17
            ' OrderItemQuantity, then 18 EmployeeID. Each call also sets the matching IsNull flag.
            m_OrderID = dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 0, m__OrderIDIsNull)

            m_OrderAccountID = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 1, m__OrderAccountIDIsNull)

            m_OrderNo = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 2, m__OrderNoIsNull)

            m_OrderedDate = dsDefault.Db.GetDateTime(Me.OrdersDetailsSelect2, 3, m__OrderedDateIsNull)

            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(Me.OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)

            m_EmployeeFirstName = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 5, m__EmployeeFirstNameIsNull)

            m_EmployeeLastName = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 6, m__EmployeeLastNameIsNull)

            m_CompanyID = dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 7, m__CompanyIDIsNull)

            ' Company name and phone come from the LEFT JOIN, so they read as NULL when the order
            ' has no matching company row.
            m_CompanyName = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 8, m__CompanyNameIsNull)

            m_CompanyTel = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 9, m__CompanyTelIsNull)

            m_ProductID = dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 10, m__ProductIDIsNull)

            m_ProductPLUCode = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 11, m__ProductPLUCodeIsNull)

            m_ProductDescription = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 12, m__ProductDescriptionIsNull)

            m_ItemQuantity = dsDefault.Db.GetDecimal(Me.OrdersDetailsSelect2, 13, m__ItemQuantityIsNull)

            m_OrderItemType = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 14, m__OrderItemTypeIsNull)

            m_OrderItemNote = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 15, m__OrderItemNoteIsNull)

            m_OrderItemWeight = dsDefault.Db.GetDecimal(Me.OrdersDetailsSelect2, 16, m__OrderItemWeightIsNull)

            m_OrderItemQuantity = dsDefault.Db.GetDecimal(Me.OrdersDetailsSelect2, 17, m__OrderItemQuantityIsNull)

            m_EmployeeID = dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 18, m__EmployeeIDIsNull)

            m_ProductPLUCode = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 11, m__ProductPLUCodeIsNull)

            m_ProductDescription = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 12, m__ProductDescriptionIsNull)

            m_OrderAccountID = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 1, m__OrderAccountIDIsNull)

            m_OrderNo = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 2, m__OrderNoIsNull)

            m_OrderedDate = dsDefault.Db.GetDateTime(Me.OrdersDetailsSelect2, 3, m__OrderedDateIsNull)

            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(Me.OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)

            m_CompanyID = dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 7, m__CompanyIDIsNull)

            m_EmployeeID = dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 18, m__EmployeeIDIsNull)

            m_EmployeeFirstName = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 5, m__EmployeeFirstNameIsNull)

            m_EmployeeLastName = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 6, m__EmployeeLastNameIsNull)

            m_CompanyName = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 8, m__CompanyNameIsNull)

            m_CompanyTel = dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 9, m__CompanyTelIsNull)

            ' New row from the typed table; it is filled column by column and attached to the
            ' table only in AddRowOrdersdetails.
            Me.rowOrdersDetails = Me.OrderZeroProductsSet.OrdersDetails.NewOrdersDetailsRow

            ' Each column gets DBNull when its IsNull flag is set, otherwise the buffered value.
            Me.rowOrdersDetails.Item("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
            Me.rowOrdersDetails.Item("OrderAccountID") = IIf(m__OrderAccountIDIsNull, Convert.DBNull, m_OrderAccountID)
            Me.rowOrdersDetails.Item("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
            Me.rowOrdersDetails.Item("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
            Me.rowOrdersDetails.Item("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)
            Me.rowOrdersDetails.Item("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, Convert.DBNull, m_EmployeeFirstName)
            Me.rowOrdersDetails.Item("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, Convert.DBNull, m_EmployeeLastName)
            Me.rowOrdersDetails.Item("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)
            Me.rowOrdersDetails.Item("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
            Me.rowOrdersDetails.Item("CompanyTel") = IIf(m__CompanyTelIsNull, Convert.DBNull, m_CompanyTel)
            Me.rowOrdersDetails.Item("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)
            Me.rowOrdersDetails.Item("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
            Me.rowOrdersDetails.Item("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
            Me.rowOrdersDetails.Item("ItemQuantity") = IIf(m__ItemQuantityIsNull, Convert.DBNull, m_ItemQuantity)
            Me.rowOrdersDetails.Item("OrderItemType") = IIf(m__OrderItemTypeIsNull, Convert.DBNull, m_OrderItemType)
            Me.rowOrdersDetails.Item("OrderItemNote") = IIf(m__OrderItemNoteIsNull, Convert.DBNull, m_OrderItemNote)
            Me.rowOrdersDetails.Item("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
            Me.rowOrdersDetails.Item("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)

            ' rowIndex counts copied rows only, not the skipped ones.
            Me.AddRowOrdersdetails()
            rowIndex += 1
            cmOrdersDetailsSelect2.HasMoreRows = Me.OrdersDetailsSelect2.Read()
        End While

        ' On the normal path the reader and connection are closed and the store is reset here; the
        ' caller's Finally resets the store once more.
        Me.OrdersDetailsSelect2.Close()
        dsDefault.CloseConnection(connOrdersDetailsSelect2)
        Cleanup()

    End Sub
    ''' <summary>
    ''' Disposes the current data store and builds a fresh one from the configured connection
    ''' string, so the next query starts on a new store.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Adds the row and then accepts it, so loaded rows are Unchanged and the set carries no
    ''' pending inserts.
    ''' </summary>
    Private Sub AddRowOrdersdetails()
        OrderZeroProductsSet.OrdersDetails.AddOrdersDetailsRow(Me.rowOrdersDetails)
        rowOrdersDetails.AcceptChanges()
    End Sub

    ''' <summary>
    ''' The setter also derives filterString through QueryHelper.AddFilterString; that text is
    ''' placed directly after WHERE and before the date condition in both queries, and applies from
    ''' the next fill or count.
    ''' </summary>
    Public Property Filter() As String Implements IOrderZeroProductsDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    ''' <summary>
    ''' A new empty list means no sort until keys are added.
    ''' </summary>
    Private Sub Init_order_Ordersdetails()
        Me.Order = New System.Collections.ArrayList
    End Sub

    ''' <summary>
    ''' Qualified SQL column text for an Attribute, as used in ORDER BY.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal selectedAttribute As Attribute) As String
        Return attributeNames(selectedAttribute)
    End Function

    ''' <summary>
    ''' Resets per-fill state before each dated fill: dates to MinValue, buffers to zero or empty,
    ''' null flags to False.
    ''' </summary>
    Private Sub Initialize()
        appResourceManager = ResourceManager.Instance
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

        ' Adopts a transaction stored in the thread's named data slot "_Deklarit_Transaction" when
        ' none is set or the set one has no connection; the slot may itself hold Nothing, and then
        ' executePrivate uses a plain connection.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub

End Class
