' Reads order lines whose ItemQuantity is greater than OrderItemQuantity, for orders checked out
' within an inclusive date range, joined with product, order and company data, into the
' OrdersDetails table of an OrderShortagesByCompanyDataSet. Callers either pass the dates directly
' to Fill, FillPage or GetRecordCount, or set them on the array from GetFillParameters before
' using the dataset-only overloads. Each fill resets the per-row buffers in Initialize, trims
' milliseconds from the dates and rebuilds the ORDER BY text from Order. It then runs
' executePrivate, which splices Filter and the order text into the SQL, skips and limits rows for
' paging, and copies each reader row into a new accepted DataRow. An open Transaction, or else one
' taken from a named thread data slot, decides which connection the select uses, and Cleanup
' replaces the DataStore after every fill.
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient

Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' All query state lives in instance fields that are shared across calls: the target dataset, the
''' reusable row buffers, the commands, readers and connections, and the filter and order strings.
''' Inheriting MarshalByRefObject lets callers in another application domain use the instance by
''' reference.
''' </summary>
Public Class OrderShortagesByCompanyDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter

    Implements IOrderShortagesByCompanyDataAdapter


#Region " Class Constructor "
    ''' <summary>
    ''' The data store and the empty sort list are set up here; Cleanup replaces the data store
    ''' after each use. The order clause is computed here and again on each fill.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' The DataStore is the source of every connection used here and of the typed column
        ' getters that executePrivate reads through its Db member.
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)

        ' Order must exist before GetOrderString runs, because GetOrderString reads
        ' listOrder.Count and would fail on Nothing.
        Init_order_Ordersdetails
        ' With the empty list this yields an empty string, so rows come back in whatever order the
        ' server returns them until attributes are added to Order.
        orderString = GetOrderString(Order)

    End Sub

#End Region


#Region " Shared Order Functions and Types "

    ''' <summary>
    ''' Property to be used instead of the IDbCommand.Transaction
    ''' </summary>
    Public Property [Transaction]() As System.Data.IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As System.Data.IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' Set either by the caller through Transaction or by Initialize from the thread data slot;
    ''' executePrivate runs its select on this transaction's connection whenever it is not Nothing.
    ''' </summary>
    Dim daCurrentTransaction As System.Data.IDbTransaction

    ''' <summary>
    ''' Joins each attribute's column text, adding DESC for descending ones; the first item gets the
    ''' ORDER BY keyword and each later one a comma. For CompanyName ascending then OrderID
    ''' descending the result is " ORDER BY  T4.[CompanyName],  T1.[OrderID] DESC", and an empty
    ''' list gives an empty string. The leading space matters because the result is appended
    ''' directly after the closing parenthesis of the WHERE clause.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal listOrder As ArrayList) As String
        Dim sOrderString As String = ""
        Dim sOrderOrderBy As String = ""
        If (listOrder.Count > 0) Then
            sOrderOrderBy = " ORDER BY "
        End If

        ' The For Each casts every element to OrderAttribute, so any other object placed in the
        ' list throws InvalidCastException when the next fill builds its order text.
        For Each previewOrder As OrderAttribute In listOrder
            If (previewOrder.OrderAttributeAscending) Then
                sOrderString = sOrderString & sOrderOrderBy & " " & previewOrder.OrderAttributeString
            Else
                sOrderString = sOrderString & sOrderOrderBy & " " & previewOrder.OrderAttributeString & " DESC"
            End If
            sOrderOrderBy = ", "
        Next
        Return (sOrderString)
    End Function

    ''' <summary>
    ''' Replacing or editing this list changes no SQL until the next Fill or FillPage, which
    ''' recomputes orderString from it; GetRecordCount does not use it.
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
    ''' Pairs an Attribute with a sort direction and stores its qualified column text from
    ''' attributeNames at construction, so GetOrderString reads the text without any lookup.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
            MyBase.New()
            Me.OrderAttributeName = attributeName
            Me.OrderAttributeAscending = ascending
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub

        ''' <summary>
        ''' Shorthand for an ascending sort on the given attribute.
        ''' </summary>
        Public Sub New(ByVal attributeName As Attribute)
            MyBase.New()
            Me.OrderAttributeName = attributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
    End Class


    ''' <summary>
    ''' Each value is an index into attributeNames and equals the column's ordinal in the select
    ''' list, so all three must keep the same order; for example ProductID = 8 maps to
    ''' T1.[ProductID], which executePrivate reads at ordinal 8.
    ''' </summary>
    Public Enum Attribute
        OrderID = 0
        CompanyID = 1
        CompanyName = 2
        CompanyTruckRunNo = 3
        OrderedDate = 4
        OrderCheckoutDate = 5
        OrderNo = 6
        CompanyTel = 7
        ProductID = 8
        ProductPLUCode = 9
        ProductDescription = 10
        ProductWeightBased = 11
        ItemQuantity = 12
        OrderItemQuantity = 13
        OrderItemWeight = 14
        OrderItemType = 15
    End Enum

#End Region


#Region " IDataAdapter implementation "

    ''' <summary>
    ''' The setter discards the value, so the getter reports Passthrough whatever was assigned.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property

    ''' <summary>
    ''' Assignments are ignored; the getter reports Ignore in every case.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new, empty collection on each access, so mappings added to it are not kept and no
    ''' fill consults them.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim collectionTableMap As New System.Data.Common.DataTableMappingCollection
            Return collectionTableMap
        End Get
    End Property

    ''' <summary>
    ''' Adds no schema: whatever schemaType is, it returns the dataset's existing tables as an
    ''' array, which is empty when the dataset has no tables.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements IDataAdapter.FillSchema
        Dim arrDataTable(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(arrDataTable, 0)
        Return arrDataTable
    End Function

    ''' <summary>
    ''' Changes cannot be written back through this adapter; every call throws.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        Throw New InvalidOperationException
    End Function

    ''' <summary>
    ''' Created on the first GetFillParameters call and read by the dataset-only Fill and FillPage
    ''' overloads, which throw ArgumentException while it is Nothing.
    ''' </summary>
    Dim fillDataParameters As SqlParameter()

    ''' <summary>
    ''' Returns the same array on every call after the first, so values set on its items persist on
    ''' the adapter; index 0 is the start date and index 1 the end date. These objects are never
    ''' attached to a command; only their Value is read.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim paramdteStartDate As New SqlParameter("dteStartDate", SqlDbType.DateTime)
            Dim paramdteEndDate As New SqlParameter("dteEndDate", SqlDbType.DateTime)

            fillDataParameters = New SqlParameter() {paramdteStartDate, paramdteEndDate}
        End If
        Return fillDataParameters
    End Function

#End Region


#Region " Fill method "

    ''' <summary>
    ''' Initialize must run before the date fields are set, because it resets them to MinValue. The
    ''' trimmed dates go into fields that executePrivate binds to its parameters, and startRow 0
    ''' with maxRows -1 selects every matching row. The return value is 0 regardless of how many
    ''' rows were added.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As OrderShortagesByCompanyDataSet, ByVal dteStartDate As Date, ByVal dteEndDate As Date) As Integer Implements IOrderShortagesByCompanyDataAdapter.Fill
        OrderShortagesByCompanySet = dataSet
        Initialize
        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartDate)
        AV9dteEndD = DateTimeUtil.ResetMilliseconds(dteEndDate)
        orderString = GetOrderString(Order)
        Try
            ' retrieve data
            Me.executePrivate(0, -1)
        Finally
            ' Runs even when the query throws, so the DataStore is replaced after every fill.
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Follows the same sequence as Fill but passes startRow and maxRows through; executePrivate
    ''' shows how the TOP limit and the row skipping combine.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As OrderShortagesByCompanyDataSet, ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderShortagesByCompanyDataAdapter.FillPage
        OrderShortagesByCompanySet = dataSet
        Initialize
        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartDate)
        AV9dteEndD = DateTimeUtil.ResetMilliseconds(dteEndDate)
        orderString = GetOrderString(Order)
        Try
            ' retrieve data
            Me.executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function    ' FillPage

    ''' <summary>
    ''' Counts the matching lines using the same joins, date range, quantity condition and Filter
    ''' as the select.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal dteStartDate As Date, ByVal dteEndDate As Date) As Integer Implements IOrderShortagesByCompanyDataAdapter.GetRecordCount
        Return GetInternalRecordCount(dteStartDate, dteEndDate)
    End Function

    ''' <summary>
    ''' Opens the DataStore's own read-only connection and, unlike executePrivate, does not consult
    ''' Transaction. Both date bounds are inclusive and are trimmed of milliseconds as Fill does, so
    ''' the count agrees with a fill that uses the same dates and Filter.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartDate As Date, ByVal dteEndDate As Date) As Integer
        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection
        'Create the command object
        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID]) WHERE " + filterString + " (T3.[OrderCheckoutDate] >= @dteStartDate and T3.[OrderCheckoutDate] <= @dteEndDate) AND (T1.[ItemQuantity] > T1.[OrderItemQuantity]) ", False)

        ' The two parameters are added only when the command has none, so a command that already
        ' holds them gets no duplicates; their values are then set by ordinal, 0 for the start and
        ' 1 for the end.
        If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
            ' Set the first parameter's type and size (if applicable)
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteStartDate", SqlDbType.DateTime))
            ' Set the second parameter's type and size (if applicable)
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteEndDate", SqlDbType.DateTime))
        End If
        ' Set the parameters' runtime value
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, DateTimeUtil.ResetMilliseconds(dteStartDate))

        ' Set the parameters' runtime value
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dteEndDate))

        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.SqlExceptions
        'Execute the query
        OrdersDetailsSelect1 = Nothing
        Try
            OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData

            ' COUNT(*) returns a number even when no row matches, which gives 0; the DBNull branch
            ' also maps a null result to 0.
            If OrdersDetailsSelect1.IsDBNull(0) Then
                m_RecordCount = 0
            Else
                m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
            End If
        Finally
            'Close the reader and the connection
            If Not OrdersDetailsSelect1 Is Nothing Then OrdersDetailsSelect1.Close
            ' The reader is closed only if FetchData returned one, while the connection is closed
            ' in every case, so a failing query does not leave it open. This method does not call
            ' Cleanup.
            dsDefault.CloseConnection(connOrdersDetailsSelect1)
        End Try
        ' Initialize also resets m_RecordCount, but the value returned here comes from this query
        ' alone.
        Return m_RecordCount
    End Function

    ''' <summary>
    ''' A typed dataset is filled in place using the dates held in fillDataParameters. Any other
    ''' DataSet gets the rows by merging a freshly filled typed dataset into it. The inner call
    ''' binds to the typed overload because OrderShortagesByCompanySet is declared with the typed
    ''' class, so it does not recurse into this method.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IOrderShortagesByCompanyDataAdapter.Fill
        OrderShortagesByCompanySet = TryCast(dataSet, OrderShortagesByCompanyDataSet)
        If (Not (OrderShortagesByCompanySet) Is Nothing) Then
            Return (Fill(OrderShortagesByCompanySet))
        Else
            OrderShortagesByCompanySet = New OrderShortagesByCompanyDataSet
            Fill(OrderShortagesByCompanySet)
            dataSet.Merge(OrderShortagesByCompanySet)
            Return 0
        End If
    End Function    ' Fill

    ''' <summary>
    ''' Mirrors Fill(DataSet) for paging; only the requested page is merged into an untyped dataset.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderShortagesByCompanyDataAdapter.FillPage
        OrderShortagesByCompanySet = TryCast(dataSet, OrderShortagesByCompanyDataSet)
        If (Not (OrderShortagesByCompanySet) Is Nothing) Then
            Return (FillPage(OrderShortagesByCompanySet, startRow, maxRows))
        Else
            OrderShortagesByCompanySet = New OrderShortagesByCompanyDataSet
            FillPage(OrderShortagesByCompanySet, startRow, maxRows)
            dataSet.Merge(OrderShortagesByCompanySet)
            Return 0
        End If
    End Function    ' FillPage

    ''' <summary>
    ''' Converts each stored parameter Value to text and back with Date.Parse, so both values must
    ''' be set, and their text form must parse under the current culture, before this is called.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As OrderShortagesByCompanyDataSet) As Integer Implements IOrderShortagesByCompanyDataAdapter.Fill
        If (Not (fillDataParameters) Is Nothing) Then
            Fill(dataSet, Date.Parse(fillDataParameters(0).Value.ToString), Date.Parse(fillDataParameters(1).Value.ToString))
        Else
            Throw New System.ArgumentException
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Has the same requirement on fillDataParameters as the Fill overload above; the return value
    ''' is 0 in every case.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As OrderShortagesByCompanyDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderShortagesByCompanyDataAdapter.FillPage
        If (Not (fillDataParameters) Is Nothing) Then
            FillPage(dataSet, Date.Parse(fillDataParameters(0).Value.ToString), Date.Parse(fillDataParameters(1).Value.ToString), startRow, maxRows)
        Else
            Throw New System.ArgumentException
        End If
        Return 0
    End Function

#End Region

#Region " DAO Methods "

    ''' <summary>
    ''' Holds the select text most recently built by executePrivate, which replaces it on each call.
    ''' </summary>
    Private scmdbuf As String


    ''' <summary>
    ''' Millisecond-trimmed start and end bounds, set by Fill and FillPage and bound to the select's
    ''' parameters 0 and 1.
    ''' </summary>
    Private AV8dteStar As System.DateTime
    Private AV9dteEndD As System.DateTime

    ''' <summary>
    ''' Per-row buffers: each getter in executePrivate writes a value here and sets the matching
    ''' IsNull flag, and the transfer step stores DBNull when the flag is set and the buffered value
    ''' otherwise.
    ''' </summary>
    Private m_OrderedDate As System.DateTime
    Private m_OrderCheckoutDate As System.DateTime

    Private m__OrderIDIsNull As Boolean
    Private m__CompanyIDIsNull As Boolean
    Private m__CompanyNameIsNull As Boolean
    Private m__CompanyTruckRunNoIsNull As Boolean
    Private m__OrderedDateIsNull As Boolean
    Private m__OrderCheckoutDateIsNull As Boolean
    Private m__OrderNoIsNull As Boolean
    Private m__CompanyTelIsNull As Boolean
    Private m__ProductIDIsNull As Boolean
    Private m__ProductPLUCodeIsNull As Boolean
    Private m__ProductDescriptionIsNull As Boolean
    Private m__ProductWeightBasedIsNull As Boolean
    Private m__ItemQuantityIsNull As Boolean
    Private m__OrderItemQuantityIsNull As Boolean
    Private m__OrderItemWeightIsNull As Boolean
    Private m__OrderItemTypeIsNull As Boolean

    Private m_OrderID As Integer
    Private m_CompanyID As Integer
    Private m_CompanyName As String
    Private m_CompanyTruckRunNo As Integer
    Private m_OrderNo As String
    Private m_CompanyTel As String
    Private m_ProductID As Integer
    Private m_ProductPLUCode As String
    Private m_ProductDescription As String
    Private m_ProductWeightBased As Boolean
    Private m_ItemQuantity As Decimal
    Private m_OrderItemQuantity As Decimal
    Private m_OrderItemWeight As Decimal
    Private m_OrderItemType As String
    Private m_RecordCount As Integer


    Dim dsDefault As DataStore
    Dim resManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Select1 belongs to the count query and Select2 to the row query; each has its own command,
    ''' reader and connection, so GetRecordCount leaves a fill's objects untouched.
    ''' </summary>
    Dim cmOrdersDetailsSelect1 As ReadOnlyCommand
    Dim OrdersDetailsSelect1 As IDataReader
    Dim connOrdersDetailsSelect1 As ReadOnlyConnection
    Dim cmOrdersDetailsSelect2 As ReadOnlyCommand
    Dim OrdersDetailsSelect2 As IDataReader
    Dim connOrdersDetailsSelect2 As ReadOnlyConnection

    ''' <summary>
    ''' Column text indexed by Attribute, using the aliases T1 to T4 that every query here gives
    ''' OrdersDetails, Product, Orders and Company. Because it is Shared, OrderAttribute and
    ''' GetAttributeName can use it without an instance.
    ''' </summary>
    Shared attributeNames() As String = {"T1.[OrderID]", "T3.[CompanyID]", "T4.[CompanyName]", "T4.[CompanyTruckRunNo]", "T3.[OrderedDate]", _
        "T3.[OrderCheckoutDate]", "T3.[OrderNo]", "T4.[CompanyTel]", "T1.[ProductID]", "T2.[ProductPLUCode]", _
        "T2.[ProductDescription]", "T2.[ProductWeightBased]", "T1.[ItemQuantity]", "T1.[OrderItemQuantity]", "T1.[OrderItemWeight]", "T1.[OrderItemType]"}

    ''' <summary>
    ''' Picks the connection, builds the select for the requested page and binds the dates. It then
    ''' skips startRow rows and copies rows into the dataset until maxRows have been added or the
    ''' reader runs out. The LEFT JOIN keeps lines whose order has no matching company and leaves
    ''' the company columns null, while the inner joins drop lines that have no matching product or
    ''' order.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' With a transaction set, the select runs on that transaction's connection inside it, so
        ' it sees that transaction's own uncommitted changes; otherwise the DataStore supplies a
        ' read-only connection.
        If Not (daCurrentTransaction Is Nothing) Then
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection
        End If
        ' A negative maxRows means no limit and leads to the plain SELECT; zero or more adds a TOP
        ' clause.
        If (maxRows >= 0) Then
            If (startRow = 0) Then
                'Create the command object
                scmdbuf = "SELECT TOP " + maxRows.ToString + "  " _
                     + "T1.[OrderID], " _
                     + "T3.[CompanyID], " _
                     + "T4.[CompanyName], " _
                     + "T4.[CompanyTruckRunNo], " _
                     + "T3.[OrderedDate], " _
                     + "T3.[OrderCheckoutDate], " _
                     + "T3.[OrderNo], " _
                     + "T4.[CompanyTel], " _
                     + "T1.[ProductID], " _
                     + "T2.[ProductPLUCode], " _
                     + "T2.[ProductDescription], " _
                     + "T2.[ProductWeightBased], " _
                     + "T1.[ItemQuantity], " _
                     + "T1.[OrderItemQuantity], " _
                     + "T1.[OrderItemWeight], " _
                     + "T1.[OrderItemType] " _
                     + "FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) " _
                     + "LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID]) " _
                     + "WHERE " + filterString + " (T3.[OrderCheckoutDate] >= @dteStartDate and T3.[OrderCheckoutDate] <= @dteEndDate) AND (T1.[ItemQuantity] > T1.[OrderItemQuantity])" + orderString + ""
            Else
                ' The server skips no rows here, so TOP covers the skipped rows plus the page. For
                ' startRow 20 and maxRows 10 it asks for TOP 30, and the loop below discards the
                ' first 20 on the client.
                scmdbuf = "SELECT TOP " + (startRow + maxRows).ToString + "  " _
                     + "T1.[OrderID], " _
                     + "T3.[CompanyID], " _
                     + "T4.[CompanyName], " _
                     + "T4.[CompanyTruckRunNo], " _
                     + "T3.[OrderedDate], " _
                     + "T3.[OrderCheckoutDate], " _
                     + "T3.[OrderNo], " _
                     + "T4.[CompanyTel], " _
                     + "T1.[ProductID], " _
                     + "T2.[ProductPLUCode], " _
                     + "T2.[ProductDescription], " _
                     + "T2.[ProductWeightBased], " _
                     + "T1.[ItemQuantity], " _
                     + "T1.[OrderItemQuantity], " _
                     + "T1.[OrderItemWeight], " _
                     + "T1.[OrderItemType] " _
                     + "FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) " _
                     + "LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID]) " _
                     + "WHERE " + filterString + " (T3.[OrderCheckoutDate] >= @dteStartDate and T3.[OrderCheckoutDate] <= @dteEndDate) AND (T1.[ItemQuantity] > T1.[OrderItemQuantity])" + orderString + ""
            End If
        Else
            ' Fill passes maxRows -1, so no TOP is added and all matching rows are returned.
            scmdbuf = "SELECT " _
                 + "T1.[OrderID], " _
                 + "T3.[CompanyID], " _
                 + "T4.[CompanyName], " _
                 + "T4.[CompanyTruckRunNo], " _
                 + "T3.[OrderedDate], " _
                 + "T3.[OrderCheckoutDate], " _
                 + "T3.[OrderNo], " _
                 + "T4.[CompanyTel], " _
                 + "T1.[ProductID], " _
                 + "T2.[ProductPLUCode], " _
                 + "T2.[ProductDescription], " _
                 + "T2.[ProductWeightBased], " _
                 + "T1.[ItemQuantity], " _
                 + "T1.[OrderItemQuantity], " _
                 + "T1.[OrderItemWeight], " _
                 + "T1.[OrderItemType] " _
                 + "FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) " _
                 + "LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID]) " _
                 + "WHERE " + filterString + " (T3.[OrderCheckoutDate] >= @dteStartDate and T3.[OrderCheckoutDate] <= @dteEndDate) AND (T1.[ItemQuantity] > T1.[OrderItemQuantity])" + orderString + " "
        End If

        ' filterString and orderString are spliced into the text above, so the command reflects
        ' their values at the time of this call.
        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)

        ' As in GetInternalRecordCount, parameters are added only to a command that has none, and
        ' their values are bound by ordinal: 0 for the start, 1 for the end.
        If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
            ' Set the first parameter's type and size (if applicable)
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteStartDate", SqlDbType.DateTime))
            ' Set the second parameter's type and size (if applicable)
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteEndDate", SqlDbType.DateTime))
        End If
        ' Set the parameters' runtime value
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)

        ' Set the parameters' runtime value
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndD)


        cmOrdersDetailsSelect2.ErrorMask = ErrorMask.SqlExceptions
        'Execute the query
        OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData

        ' Both loops treat the reader as sitting on a current row whose availability HasMoreRows
        ' reports; each Read moves on one row and updates the flag. For startRow 2 and maxRows 3,
        ' the query asks for TOP 5, two reads leave the third row current, and the next loop adds
        ' the third to fifth rows.
        While cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read
            startRow -= 1
        End While

        ' count is compared with <> rather than <, so maxRows -1 is never reached and the loop
        ' runs until the reader is exhausted, while maxRows 0 stops before the first row.
        Dim count As Integer = 0
        'Read the values into the correct sink
        While cmOrdersDetailsSelect2.HasMoreRows AndAlso count <> maxRows

            ' Ordinals 0 to 15 follow the select list and the Attribute enum.
            m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__CompanyIDIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__CompanyNameIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3, m__CompanyTruckRunNoIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderedDateIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 5, m__OrderCheckoutDateIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__OrderNoIsNull)
            m_CompanyTel = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__CompanyTelIsNull)
            m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__ProductIDIsNull)
            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__ProductDescriptionIsNull)
            m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 11, m__ProductWeightBasedIsNull)
            m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 12, m__ItemQuantityIsNull)
            m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 13, m__OrderItemQuantityIsNull)
            m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 14, m__OrderItemWeightIsNull)
            m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 15, m__OrderItemTypeIsNull)

            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__ProductDescriptionIsNull)
            m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 11, m__ProductWeightBasedIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__CompanyIDIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderedDateIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 5, m__OrderCheckoutDateIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__OrderNoIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__CompanyNameIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3, m__CompanyTruckRunNoIsNull)
            m_CompanyTel = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__CompanyTelIsNull)
            'Start the TransferRowData section
            rowOrdersDetails = OrderShortagesByCompanySet.OrdersDetails.NewOrdersDetailsRow
            ' IIf evaluates both branches, so the buffered value is always computed; the flag only
            ' decides which of the two is stored.
            rowOrdersDetails.Item("OrderID") = IIf(m__OrderIDIsNull, CType(DBNull.Value, Object), m_OrderID)
            rowOrdersDetails.Item("CompanyID") = IIf(m__CompanyIDIsNull, CType(DBNull.Value, Object), m_CompanyID)
            rowOrdersDetails.Item("CompanyName") = IIf(m__CompanyNameIsNull, CType(DBNull.Value, Object), m_CompanyName)
            rowOrdersDetails.Item("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, CType(DBNull.Value, Object), m_CompanyTruckRunNo)
            rowOrdersDetails.Item("OrderedDate") = IIf(m__OrderedDateIsNull, CType(DBNull.Value, Object), m_OrderedDate)
            rowOrdersDetails.Item("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, CType(DBNull.Value, Object), m_OrderCheckoutDate)
            rowOrdersDetails.Item("OrderNo") = IIf(m__OrderNoIsNull, CType(DBNull.Value, Object), m_OrderNo)
            rowOrdersDetails.Item("CompanyTel") = IIf(m__CompanyTelIsNull, CType(DBNull.Value, Object), m_CompanyTel)
            rowOrdersDetails.Item("ProductID") = IIf(m__ProductIDIsNull, CType(DBNull.Value, Object), m_ProductID)
            rowOrdersDetails.Item("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, CType(DBNull.Value, Object), m_ProductPLUCode)
            rowOrdersDetails.Item("ProductDescription") = IIf(m__ProductDescriptionIsNull, CType(DBNull.Value, Object), m_ProductDescription)
            rowOrdersDetails.Item("ProductWeightBased") = IIf(m__ProductWeightBasedIsNull, CType(DBNull.Value, Object), m_ProductWeightBased)
            rowOrdersDetails.Item("ItemQuantity") = IIf(m__ItemQuantityIsNull, CType(DBNull.Value, Object), m_ItemQuantity)
            rowOrdersDetails.Item("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, CType(DBNull.Value, Object), m_OrderItemQuantity)
            rowOrdersDetails.Item("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, CType(DBNull.Value, Object), m_OrderItemWeight)
            rowOrdersDetails.Item("OrderItemType") = IIf(m__OrderItemTypeIsNull, CType(DBNull.Value, Object), m_OrderItemType)

            ' Adding the row and then accepting it leaves it Unchanged, so the filled table
            ' reports no pending inserts.
            AddRowOrdersdetails()

            count += 1

            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read

        End While

        'Close the reader and the connection
        OrdersDetailsSelect2.Close
        ' The reader is closed before its connection is handed back to the DataStore.
        dsDefault.CloseConnection(connOrdersDetailsSelect2)

        ' Cleanup code added by Deklarit
        Cleanup()

    End Sub

    ''' <summary>
    ''' Disposes the current data store and creates a new one for the next call.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Works on the shared rowOrdersDetails field, so it must run after all sixteen columns have
    ''' been written into that row.
    ''' </summary>
    Private Sub AddRowOrdersdetails()
        OrderShortagesByCompanySet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
        rowOrdersDetails.AcceptChanges()
    End Sub

#End Region

#Region " Filter "
    ''' <summary>
    ''' The getter returns the condition as it was given. The text that QueryHelper.AddFilterString
    ''' derives from it is placed right after WHERE and before the date condition, in both the count
    ''' and the select queries. Until Filter is set, filterString is Nothing, which VB string
    ''' concatenation treats as empty, so WHERE is followed directly by the date condition.
    ''' </summary>
    Public Property Filter() As String Implements IOrderShortagesByCompanyDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    Dim filterCondition As String
    Dim filterString As String
    Dim filterStringCond As String

    ''' <summary>
    ''' Recomputed from Order at construction and again at the start of each fill.
    ''' </summary>
    Dim orderString As String
    Private orderArray As ArrayList
    ''' <summary>
    ''' The dataset being filled: set at the start of each Fill or FillPage, and read by the row
    ''' loop and by AddRowOrdersdetails.
    ''' </summary>
    Dim OrderShortagesByCompanySet As OrderShortagesByCompanyDataSet
#End Region

#Region " Order "

    ''' <summary>
    ''' Gives Order a fresh empty list, so no sort is applied until attributes are added.
    ''' </summary>
    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList
    End Sub
#End Region

    ''' <summary>
    ''' Returns the qualified column text for an attribute; a value outside 0 to 15 throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
        GetAttributeName = attributeNames(attributeValue)
    End Function


#Region " Row Data "
    ''' <summary>
    ''' The row under construction in executePrivate; a new row is created for each reader row
    ''' before its columns are set.
    ''' </summary>
    Dim rowOrdersDetails As OrderShortagesByCompanyDataSet.OrdersDetailsRow
#End Region

    ''' <summary>
    ''' Resets the query dates, the record count, the command text and every row buffer and null
    ''' flag to their defaults, so no value from an earlier fill carries over into this one.
    ''' </summary>
    Private Sub Initialize()
        resManager = ResourceManager.Instance
        AV8dteStar = DateTime.MinValue
        AV9dteEndD = DateTime.MinValue
        m_RecordCount = 0
        scmdbuf = ""
        m__OrderIDIsNull = False
        m_OrderID = 0
        m__CompanyIDIsNull = False
        m_CompanyID = 0
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__CompanyTruckRunNoIsNull = False
        m_CompanyTruckRunNo = 0
        m__OrderedDateIsNull = False
        m_OrderedDate = DateTime.MinValue
        m__OrderCheckoutDateIsNull = False
        m_OrderCheckoutDate = DateTime.MinValue
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__CompanyTelIsNull = False
        m_CompanyTel = ""
        m__ProductIDIsNull = False
        m_ProductID = 0
        m__ProductPLUCodeIsNull = False
        m_ProductPLUCode = ""
        m__ProductDescriptionIsNull = False
        m_ProductDescription = ""
        m__ProductWeightBasedIsNull = False
        m_ProductWeightBased = False
        m__ItemQuantityIsNull = False
        m_ItemQuantity = 0
        m__OrderItemQuantityIsNull = False
        m_OrderItemQuantity = 0
        m__OrderItemWeightIsNull = False
        m_OrderItemWeight = 0
        m__OrderItemTypeIsNull = False
        m_OrderItemType = ""

        ' get the transaction from the thread
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            ' This is used only when no open transaction is set on the adapter. Once picked up, it
            ' stays in the property, so later fills on this instance reuse it without reading the
            ' thread slot again until it has completed.
            Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If
    End Sub

End Class
