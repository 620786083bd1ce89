' Reads order-detail lines for one company group whose order checkout date falls within a date
' range, joining order, product, species, company and group data, and loads them as read-only rows
' into the OrdersDetails table of an AccountingExportProductGroupDataSet. The typed Fill and
' FillPage overloads reset per-call state through Initialize, store the range and group id in work
' fields, rebuild the ORDER BY text from Order, and hand off to executePrivate. executePrivate
' builds the SELECT, emulates paging by skipping rows on the reader, computes a total price per
' line and adds each row. The untyped and parameterless overloads take their arguments from the
' array returned by GetFillParameters, so that method must be called and its values set first.
' GetRecordCount runs a separate COUNT query on its own connection, and each fill ends with
' Cleanup, which swaps in a fresh DataStore so the adapter can be reused.
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Threading
Imports Deklarit.Data
Imports Deklarit.Error

Public Class AccountingExportProductGroupDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter
    Implements IAccountingExportProductGroupDataAdapter
    #Region " Instance variables "
        
    ' Data set
    Private AccountingExportProductGroupSet As AccountingExportProductGroupDataSet 
    
    ' Transaction
    Private daCurrentTransaction As IDbTransaction
    
    ' Filter and Order by
    Private filterCondition As String
    ''' <summary>
    ''' Text produced by QueryHelper.AddFilterString from filterCondition and spliced verbatim after
    ''' WHERE in the fill query; while Filter is never set it stays Nothing, which VB string
    ''' concatenation treats as empty.
    ''' </summary>
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' ORDER BY clause built by GetOrderString from orderArray; it is rebuilt at the start of each
    ''' typed Fill and FillPage, so changes made to Order after construction take effect on the next
    ''' fill.
    ''' </summary>
    Private orderString As String
    Private orderArray As ArrayList
   
    ' Fill parameters
    Private fillDataParameters() As SqlParameter
    
    ' Utility data rows
    Private rowOrdersDetails as AccountingExportProductGroupDataSet.OrdersDetailsRow
    
    ' Work variables
    Private m_SpecieCode As Short
        
    Private AV10lngGro As Integer
        
    ''' <summary>
    ''' Result of the last GetInternalRecordCount call; a NULL count from the server is stored as
    ''' zero.
    ''' </summary>
    Private m_RecordCount As Integer
        
    Private m_OrderID As Integer
        
    Private m_CompanyID As Integer
        
    Private m_GroupID As Integer
        
    Private m_CompanyTruckRunNo As Integer
        
    Private m_ProductID As Integer
        
    Private m_OrderItemWeight As Decimal
        
    Private m_OrderItemQuantity As Decimal
        
    Private m_ItemUnitPrice As Decimal
        
    ''' <summary>
    ''' Per-line total computed in executePrivate from the unit price and either the weight or the
    ''' quantity; it is the only row value not read straight from the reader.
    ''' </summary>
    Private m_ItemTotalPrice As Decimal
        
    ''' <summary>
    ''' SQL text of the fill query, rebuilt on every executePrivate call from the page bounds,
    ''' filterString and orderString.
    ''' </summary>
    Private scmdbuf As String
        
    Private AV8dteStar As DateTime
        
    Private AV9dteEndC As DateTime
        
    Private m_OrderedDate As DateTime
        
    Private m_OrderCheckoutDate As DateTime
        
    ''' <summary>
    ''' Each IsNull flag is filled by the matching Db.Get call for its column and decides, when the
    ''' row is built, whether that column receives DBNull or the value read.
    ''' </summary>
    Private m__OrderIDIsNull As Boolean
        
    Private m__OrderNoIsNull As Boolean
        
    Private m__OrderAccountIDIsNull As Boolean
        
    Private m__OrderedDateIsNull As Boolean
        
    Private m__OrderCheckoutDateIsNull As Boolean
        
    Private m__CompanyIDIsNull As Boolean
        
    Private m__CompanyCodeIsNull As Boolean
        
    Private m__CompanyNameIsNull As Boolean
        
    Private m__GroupIDIsNull As Boolean
        
    Private m__GroupNameIsNull As Boolean
        
    Private m__CompanyTruckRunNoIsNull As Boolean
        
    Private m__SpecieDescriptionIsNull As Boolean
        
    Private m__ProductPLUCodeIsNull As Boolean
        
    Private m__ProductDescriptionIsNull As Boolean
        
    Private m__OrderItemWeightIsNull As Boolean
        
    Private m__OrderItemQuantityIsNull As Boolean
        
    Private m__ProductWeightBasedIsNull As Boolean
        
    Private m_ProductWeightBased As Boolean
        
    Private m__ProductIDIsNull As Boolean
        
    Private m__SpecieCodeIsNull As Boolean
        
    Private m__OrderItemWeightBasedIsNull As Boolean
        
    Private m_OrderItemWeightBased As Boolean
        
    Private m__ItemUnitPriceIsNull As Boolean
        
    Private m_OrderNo As String
        
    Private m_OrderAccountID As String
        
    Private m_CompanyCode As String
        
    Private m_CompanyName As String
        
    Private m_GroupName As String
        
    Private m_SpecieDescription As String
        
    Private m_ProductPLUCode As String
        
    Private m_ProductDescription As String
        


    ' Connection and command
    Private dsDefault As DataStore
    
    ' Resource manager
    Private resourceManager As System.Resources.ResourceManager
    
    ' Connections, commands and readers of the queries
    Private connOrdersDetailsSelect1 As ReadOnlyConnection
    ''' <summary>
    ''' Connection, command and reader for the COUNT query; all three are opened and released inside
    ''' GetInternalRecordCount.
    ''' </summary>
    Private cmOrdersDetailsSelect1 As ReadOnlyCommand
    Private OrdersDetailsSelect1 As IDataReader
    ''' <summary>
    ''' Connection, command and reader for the fill query in executePrivate; the connection joins
    ''' Transaction when one is set.
    ''' </summary>
    Private connOrdersDetailsSelect2 As ReadOnlyConnection
    Private cmOrdersDetailsSelect2 As ReadOnlyCommand
    Private OrdersDetailsSelect2 As IDataReader
    
    #End Region

    #Region " Constructor "
    
    ''' <summary>
    ''' Builds a DataStore from the configured connection string and starts with an empty sort list,
    ''' so orderString is empty and rows come back in whatever order the server returns.
    ''' </summary>
    Public Sub New()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub
    
    #End Region

    #Region " Accessors for order (sort order) and transaction "
    
    ''' <summary>
    ''' Transaction the fill query runs in; when it is Nothing or has no connection, Initialize
    ''' replaces it with the transaction stored in the thread's _Deklarit_Transaction data slot,
    ''' which may itself be Nothing.
    ''' </summary>
    Public Property Transaction() As System.Data.IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set
            daCurrentTransaction = value
        End Set
    End Property

    
    ' Property of the ORDER type that specifies the sort order of the query.
    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set
            ' Assigning Nothing makes the next typed Fill or FillPage throw, because
            ' GetOrderString reads Count on the list.
            orderArray = value
        End Set
    End Property
    
    
    ' Sort order string creation function
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        ' Each OrderAttribute adds its column text, with DESC when not ascending; the first entry
        ' is prefixed by ORDER BY and later ones by a comma. For OrderNo ascending then GroupID
        ' descending the result is " ORDER BY  T4.[OrderNo],  T5.[GroupID] DESC"; an empty list
        ' gives an empty string.
        Dim s, sComma As String
        Dim current As OrderAttribute
        
        GetOrderString = ""
        s = ""
        sComma = ""
        If ListOrder.Count > 0 Then sComma = " ORDER BY "
        For Each current In ListOrder
            If (current.OrderAttributeAscending) Then
                s = s & sComma & " " & current.OrderAttributeString
            Else
                s = s & sComma & " " & current.OrderAttributeString & " DESC"
            End If
            sComma = ", "
        Next
        GetOrderString = s
    End Function
    #End Region
    
    #Region " IDataAdapter implementation "
    ' Nested enum declaration
    Public enum Attribute
        ''' <summary>
        ''' Member positions are used as indexes into attributeNames, so both lists must keep the
        ''' same order and length; a member added without a matching column text makes
        ''' OrderAttribute throw or pick the wrong column.
        ''' </summary>
        OrderID
        OrderNo
        OrderAccountID
        OrderedDate
        OrderCheckoutDate
        CompanyID
        CompanyCode
        CompanyName
        GroupID
        GroupName
        CompanyTruckRunNo
        SpecieDescription
        ProductPLUCode
        ProductDescription
        OrderItemWeight
        OrderItemQuantity
        ProductWeightBased
    End Enum
    
    ' Attribute names array
    Private Shared attributeNames As String() = { _ 
        "T1.[OrderID]", _
        "T4.[OrderNo]", _
        "T4.[OrderAccountID]", _
        "T4.[OrderedDate]", _
        "T4.[OrderCheckoutDate]", _
        "T4.[CompanyID]", _
        "T5.[CompanyCode]", _
        "T5.[CompanyName]", _
        "T5.[GroupID]", _
        "T6.[GroupName]", _
        "T5.[CompanyTruckRunNo]", _
        "T3.[SpecieDescription]", _
        "T2.[ProductPLUCode]", _
        "T2.[ProductDescription]", _
        "T1.[OrderItemWeight]", _
        "T1.[OrderItemQuantity]", _
        "T2.[ProductWeightBased]"}

    ' Nested class that defines the order attributes
    Public class OrderAttribute
        Public OrderAttributeName as Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        ''' <summary>
        ''' Resolves the column text once, at construction, from attributeNames; the single-argument
        ''' overload below sorts ascending.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
        End sub 
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
        End sub 
    End class

    ' Property that specifies how to deal with missing table mappings
    ' See System.Data.IDataAdapter interface
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            ' Always reports Passthrough; the setter discards any assigned value.
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set
        End Set
    End Property
    
    ' Property that specifies the DataTable's behaviour when a DataColumn
    ' is missing in the DataAdapter
    ' See System.Data.IDataAdapter interface
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction 
        Get
            ' Always reports Ignore; the setter discards any assigned value.
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set        
        End Set
    End Property
    
    ' Property that represents a collection that provides the primary mapping between 
    ' source table and a DataTable.
    ' See System.Data.IDataAdapter interface
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim tableMappingArray As DataTableMappingCollection 
            ' A new empty collection is built on each read, so mappings added through this
            ' property are not kept and Fill never consults them.
            tableMappingArray = new DataTableMappingCollection

            Return tableMappingArray
        End Get
    End Property    
    
    #End Region
    
    #Region " FillSchema and Update methods (manual implementation) "
    
    ' FillSchema returns an array of DataTable with the schema of the fill query.
    ' Note that if a two-tables array is required you must create a data set and an extra
    ' data table and copy the results of this method to it.
    ' See System.Data.IDataAdapter interface
    Public Overridable Function FillSchema(ByVal dataSet as DataSet, ByVal schemaType as SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        ' Ignores schemaType and the query; it returns the data set's current tables copied into
        ' an array, so a data set with no tables yields an empty array.
        Dim aTables(dataSet.Tables.Count - 1) as DataTable
        dataSet.Tables.CopyTo(aTables, 0)
        Return aTables
    End Function
    
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
        ' The adapter only reads; any attempt to write changes back throws.
        Throw New InvalidOperationException
    End Function
    #End Region
    
    #Region " Public parameterized Fill methods "

    ' Returns the filter parameters for the PageSet method as an array of objects
    Public Overridable Function GetFillParameters() As IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        ' Built once and cached; callers set the Value of each entry here, and the parameterless
        ' typed Fill and FillPage later parse those values by position 0, 1 and 2. The names carry
        ' no @ prefix and are not bound to any command.
        If fillDataParameters Is Nothing Then
            Dim parameterdteStartCheckoutDate As New SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
            Dim parameterdteEndCheckoutDate As New SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
            Dim parameterlngGroupID As New SqlParameter("lngGroupID", SqlDbType.Int)
            fillDataParameters = New SqlParameter() {parameterdteStartCheckoutDate, parameterdteEndCheckoutDate, parameterlngGroupID}
        End If 
        Return fillDataParameters
    End Function
    
    ' Call the Fill method on a typed data row
    Public Overridable Function Fill(ByVal dataSet As AccountingExportProductGroupDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngGroupID As Integer) As Integer Implements IAccountingExportProductGroupDataAdapter.Fill
        ' Kept in a field because executePrivate and AddRowOrdersdetails add rows to it.
        AccountingExportProductGroupSet = dataSet
        
        ' Initialize must run before the arguments are stored, since it resets the range and group
        ' fields to their defaults.
        Initialize()        
	
		' Milliseconds are reset on both ends before binding; the query treats the range as
		' inclusive at both ends.
		AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
		AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		AV10lngGro = lngGroupID 
	
		orderString = GetOrderString(Order)
        
        Try
            ' Start row 0 with max rows -1 makes executePrivate select every matching row with no
            ' TOP clause.
            executePrivate(0,-1)
        Finally
            ' Cleanup runs even when the query throws, so a failed fill still leaves a fresh
            ' DataStore for the next call.
            Cleanup()
        End Try
        
        ' The number of rows added is not reported here; it can be taken from the table or from
        ' GetRecordCount.
        Return 0
    End Function
    
    ' FillPage variant of the Fill method   
    Public Overridable Function FillPage(ByVal dataSet As AccountingExportProductGroupDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngGroupID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProductGroupDataAdapter.FillPage
        ' Same sequence as Fill, but the page bounds go to executePrivate, which shapes the query
        ' and skips rows from them.
        AccountingExportProductGroupSet = dataSet
        
        Initialize()        
	
		AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
		AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		AV10lngGro = lngGroupID 
	
		orderString = GetOrderString(Order)
        
        Try
            executePrivate(startRow,maxRows)
        Finally
            Cleanup()
        End Try
        
        Return 0
    End Function
    
    ' Returns the number of rows that the query would return
    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngGroupID As Integer) As Integer Implements IAccountingExportProductGroupDataAdapter.GetRecordCount
        ' Takes its own arguments rather than the fill parameters or work fields, so it can be
        ' called before any fill.
        Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate, lngGroupID)
    End Function
    
    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngGroupID As Integer) As Integer
        
        ' Always opens a plain read-only connection, independent of Transaction, and the COUNT
        ' text contains neither filterString nor orderString, so with a Filter set the count
        ' covers the unfiltered range.
        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        OrdersDetailsSelect1 = Nothing
        Try
        ' The joins match the fill query: the INNER JOINs drop lines without a product or order,
        ' and although Company is LEFT JOINed, the GroupID test removes lines whose order has no
        ' company.
        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) LEFT JOIN [Group] T6 ON T6.[GroupID] = T5.[GroupID]) WHERE (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T5.[GroupID] = @lngGroupID) ", False)
        ' Parameters are added only when the command has none, so a command returned with
        ' parameters already attached keeps them; values are then set by position, which must
        ' match this add order.
        If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
              cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
              cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
              cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@lngGroupID", SqlDbType.Int))
        End If
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        cmOrdersDetailsSelect1.SetParameter(2, lngGroupID)
    
        ' Tells the command not to treat an empty result as an error.
        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.Ignore_NoRowsAffected 
        
        OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()
        ' Column 0 is read straight after FetchData with no Read call, relying on FetchData to
        ' leave the reader on the first row; a NULL count becomes zero.
        If OrdersDetailsSelect1.IsDBNull(0) Then
            m_RecordCount = 0
        Else
            m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
        End If
    
        Finally
            ' The reader is still Nothing if GetCommand or FetchData threw, hence the check before
            ' Close; the connection is released in every case.
            If OrdersDetailsSelect1 IsNot Nothing Then
                OrdersDetailsSelect1.Close()
            End If
        
            dsDefault.CloseConnection(connOrdersDetailsSelect1)
        End Try
        
        Return m_RecordCount
    End Function
    
    ' Standard version of the Fill method. If you have already created a dataset and want to add the 
    ' result set to a table in it, use these versions.
    ' If only one table is returned, the method automatically creates a table in the data set.
    ' See System.Data.IDataAdapter interface
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IAccountingExportProductGroupDataAdapter.Fill
        ' A typed set is filled directly; any other DataSet is filled through a temporary typed
        ' set whose tables and rows are then merged into the caller's set by DataSet.Merge.
        AccountingExportProductGroupSet = TryCast(dataSet, AccountingExportProductGroupDataSet)
        
        If AccountingExportProductGroupSet IsNot Nothing Then
            Return Fill(AccountingExportProductGroupSet)
        Else
            AccountingExportProductGroupSet = New AccountingExportProductGroupDataSet
            Fill(AccountingExportProductGroupSet)
            dataSet.Merge(AccountingExportProductGroupSet)
            Return 0
        End If

    End Function

    ' Standard FillPage method.
    ' See IDataAdapter interface
    Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProductGroupDataAdapter.FillPage
        ' Same typed-or-merge handling as Fill(DataSet), passing the page bounds through
        ' unchanged.
        AccountingExportProductGroupSet = TryCast(dataSet, AccountingExportProductGroupDataSet)
        
        If AccountingExportProductGroupSet IsNot Nothing Then
            Return FillPage(AccountingExportProductGroupSet, startRow, maxRows)
        Else
            AccountingExportProductGroupSet = New AccountingExportProductGroupDataSet
            FillPage(AccountingExportProductGroupSet, startRow, maxRows)
            dataSet.Merge(AccountingExportProductGroupSet)
            Return 0
        End If

    End Function

    ' Typed version of the interface's methods
    Public Overridable Function Fill(ByVal dataSet As AccountingExportProductGroupDataSet) As Integer Implements IAccountingExportProductGroupDataAdapter.Fill
        ' Requires GetFillParameters to have been called first, else ArgumentException. Each Value
        ' goes through ToString and is parsed again, so a Value left as Nothing throws
        ' NullReferenceException and text that does not parse as a date or integer throws
        ' FormatException.
        If fillDataParameters IsNot Nothing Then
            Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString), Integer.Parse(fillDataParameters(2).Value.ToString)) 
        Else
            Throw new ArgumentException()
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same parameter-array rule as the typed Fill above.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As AccountingExportProductGroupDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProductGroupDataAdapter.FillPage
        If fillDataParameters IsNot Nothing Then
            FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString), DateTime.Parse(fillDataParameters(1).Value.ToString), Integer.Parse(fillDataParameters(2).Value.ToString), startRow, maxRows)
         Else
            Throw new ArgumentException()
        End If
        Return 0
    End Function

    #End Region
    
    #Region " Private execution method "
    
    ''' <summary>
    ''' Reads the range and group from AV8dteStar, AV9dteEndC and AV10lngGro rather than from
    ''' arguments, so those fields must be set first, as the typed Fill and FillPage do.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        
        ' With a transaction set, the query runs on that transaction's connection and inside it,
        ' so it sees that transaction's uncommitted rows; otherwise a separate read-only
        ' connection is opened.
        If daCurrentTransaction IsNot Nothing Then
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
        End If

        ' A negative maxRows means no limit. Otherwise TOP covers both the skipped and the wanted
        ' rows: startRow 20 with maxRows 10 asks for TOP 30, then 20 rows are skipped on the
        ' reader and 10 are kept.
        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T1.[OrderID], T4.[OrderNo], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderCheckoutDate], T4.[CompanyID], T5.[CompanyCode], T5.[CompanyName], T5.[GroupID], T6.[GroupName], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) LEFT JOIN [Group] T6 ON T6.[GroupID] = T5.[GroupID]) WHERE " & filterString & " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T5.[GroupID] = @lngGroupID)" & orderString & ""
            else
                scmdbuf = "SELECT TOP " + (startRow + maxRows).ToString() + "  T1.[OrderID], T4.[OrderNo], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderCheckoutDate], T4.[CompanyID], T5.[CompanyCode], T5.[CompanyName], T5.[GroupID], T6.[GroupName], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) LEFT JOIN [Group] T6 ON T6.[GroupID] = T5.[GroupID]) WHERE " & filterString & " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T5.[GroupID] = @lngGroupID)" & orderString & ""
            End If
        Else
            ' filterString is placed directly after WHERE and before the date test, so a non-empty
            ' filter must carry its own joining operator for the statement to parse; the order
            ' clause is appended last.
            scmdbuf = "SELECT T1.[OrderID], T4.[OrderNo], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderCheckoutDate], T4.[CompanyID], T5.[CompanyCode], T5.[CompanyName], T5.[GroupID], T6.[GroupName], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) LEFT JOIN [Group] T6 ON T6.[GroupID] = T5.[GroupID]) WHERE " & filterString & " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T5.[GroupID] = @lngGroupID)" & orderString & " "
        End If
        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)
        If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
              cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
              cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
              cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@lngGroupID", SqlDbType.Int))
        End If
        ' Positions here match the add order above: start date, end date, group id.
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
        cmOrdersDetailsSelect2.SetParameter(2, AV10lngGro)
    
        cmOrdersDetailsSelect2.ErrorMask = ErrorMask.Ignore_NoRowsAffected 
        
        OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()

        ' emulate paging
        While cmOrdersDetailsSelect2.HasMoreRows And startRow > 0 
            ' Paging is emulated on the reader: each Read skips one row and the loop stops early
            ' if the result runs out, so a startRow past the end leaves nothing to copy.
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
            startRow = startRow - 1
        End While

        ' select the data
        Dim firstIteration As Integer = 0
        ' firstIteration counts the rows copied; with maxRows -1 it never matches, so the loop
        ' runs until the reader is exhausted, and with maxRows 0 no row is copied.
        While cmOrdersDetailsSelect2.HasMoreRows And (firstIteration <> maxRows)
                 ' Column indexes follow the SELECT list: 0 to 16 are the output columns in
                 ' Attribute order, and 17 to 20 are ProductID, SpecieCode, OrderItemWeightBased
                 ' and ItemUnitPrice, which are not copied to the row; the last two drive the
                 ' price calculation.
                 m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
            
                 m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderNoIsNull)
            
                 m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderAccountIDIsNull)
            
                 m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)
            
                 m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)
            
                 m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__CompanyIDIsNull)
            
                 ' Trailing spaces are trimmed from the company code, so "AB  " becomes "AB".
                 m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyCodeIsNull).TrimEnd(New Char() {" "c})
            
                 m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__CompanyNameIsNull)
            
                 m_GroupID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__GroupIDIsNull)
            
                 m_GroupName = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__GroupNameIsNull)
            
                 m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 10, m__CompanyTruckRunNoIsNull)
            
                 m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__SpecieDescriptionIsNull)
            
                 m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__ProductPLUCodeIsNull)
            
                 m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 13, m__ProductDescriptionIsNull)
            
                 m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 14, m__OrderItemWeightIsNull)
            
                 m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 15, m__OrderItemQuantityIsNull)
            
                 m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 16, m__ProductWeightBasedIsNull)
            
                 m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 17, m__ProductIDIsNull)
            
                 m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 18, m__SpecieCodeIsNull)
            
                 m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 19, m__OrderItemWeightBasedIsNull)
            
                 m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 20, m__ItemUnitPriceIsNull)
            
             ' the data has been selected, now put it in the DataSet
             
			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__ProductPLUCodeIsNull)	
					
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 13, m__ProductDescriptionIsNull)	
					
			m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 16, m__ProductWeightBasedIsNull)	
					
			m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 18, m__SpecieCodeIsNull)	
			
			m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__SpecieDescriptionIsNull)	
					
			m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderNoIsNull)	
					
			m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderAccountIDIsNull)	
					
			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)	
					
			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)	
					
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__CompanyIDIsNull)	
					
			m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyCodeIsNull).TrimEnd(New Char() {" "c})
					
			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__CompanyNameIsNull)	
					
			m_GroupID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__GroupIDIsNull)	
					
			m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 10, m__CompanyTruckRunNoIsNull)	
					
			m_GroupName = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__GroupNameIsNull)	
					
' Weight-based lines are priced by weight, others by quantity: quantity 3 at unit price 2.50 gives
' 7.50, while a weight-based line of weight 1.2 at 10 gives 12.0. The flag comes from the order
' line, not from ProductWeightBased.
if(Not m_OrderItemWeightBased) Then 
      m_ItemTotalPrice = m_OrderItemQuantity * m_ItemUnitPrice
else 
      m_ItemTotalPrice = m_OrderItemWeight * m_ItemUnitPrice
end if  
              ' Each nullable column is set through IIf, receiving DBNull when its flag is set and
              ' the value read otherwise.
              rowOrdersDetails = AccountingExportProductGroupSet.OrdersDetails.NewOrdersDetailsRow()
              rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
              rowOrdersDetails("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
              rowOrdersDetails("OrderAccountID") = IIf(m__OrderAccountIDIsNull, Convert.DBNull, m_OrderAccountID)
              rowOrdersDetails("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
              rowOrdersDetails("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)
              rowOrdersDetails("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)
              rowOrdersDetails("CompanyCode") = IIf(m__CompanyCodeIsNull, Convert.DBNull, m_CompanyCode)
              rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
              rowOrdersDetails("GroupID") = IIf(m__GroupIDIsNull, Convert.DBNull, m_GroupID)
              rowOrdersDetails("GroupName") = IIf(m__GroupNameIsNull, Convert.DBNull, m_GroupName)
              rowOrdersDetails("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, Convert.DBNull, m_CompanyTruckRunNo)
              rowOrdersDetails("SpecieDescription") = IIf(m__SpecieDescriptionIsNull, Convert.DBNull, m_SpecieDescription)
              rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
              rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
              ' ItemTotalPrice has no null flag and always receives the computed value.
              rowOrdersDetails.ItemTotalPrice = m_ItemTotalPrice
              rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
              rowOrdersDetails("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)
              rowOrdersDetails("ProductWeightBased") = IIf(m__ProductWeightBasedIsNull, Convert.DBNull, m_ProductWeightBased)
              AddRowOrdersdetails()


            firstIteration = firstIteration + 1
            ' Advances the reader; once Read returns False the loop ends.
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        End While
        
        ' Reader and connection are released here on the normal path; when reading throws, the
        ' Cleanup in the calling Fill or FillPage still replaces the DataStore.
        OrdersDetailsSelect2.Close()
        
        dsDefault.CloseConnection(connOrdersDetailsSelect2)

                
        ' Replaces the DataStore before returning; the calling Fill or FillPage does so again in
        ' its Finally.
        Cleanup()
    End Sub
    
    ' releases DataStore resources
    Protected Sub Cleanup()
        ' Disposes the current DataStore and builds a new one from the same handler type and
        ' connection string, so the adapter stays usable for the next call.
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ' adds the newly loaded data row to the DataSet's table
    Private Sub AddRowOrdersdetails() 
        ' AcceptChanges leaves the new row Unchanged rather than Added, so loaded rows do not show
        ' up as pending inserts in GetChanges.
        AccountingExportProductGroupSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
        rowOrdersDetails.AcceptChanges()
    End Sub 

    #End Region
    
    #Region " Generated code "
    
    ' Init order attributes for ordersdetails
    Private Sub Init_order_Ordersdetails()
        ' Starts with an empty sort list; callers add OrderAttribute entries to it to set the
        ' ORDER BY.
        Order = New ArrayList
    End Sub
    
    ' Allows setting an additional filter condition on the query
    Public Property Filter() As String Implements IAccountingExportProductGroupDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set        
            ' Stores the raw condition and recomputes filterString at once; only the fill query
            ' uses it, not the COUNT query.
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property
    
    ' Returns an attribute's name
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        ' Returns the column text with its table alias, such as T4.[OrderNo] for
        ' Attribute.OrderNo.
        GetAttributeName = attributeNames(CInt(attribute))
    End Function

    ''' <summary>
    ''' Resets the range, group, count, SQL buffer and every column value and null flag to defaults
    ''' before each fill, so values from a previous call do not carry into the next.
    ''' </summary>
    Private Sub Initialize()
    
        ' Create resource manager
        resourceManager = Deklarit.Utils.ResourceManager.Instance

    
    ' Initialize work values
        AV8dteStar = DateTime.MinValue
        AV9dteEndC = DateTime.MinValue
    
		AV10lngGro = 0 
        
	    m_RecordCount = 0
	
		scmdbuf = ""
	
		m__OrderIDIsNull = False
		m_OrderID = 0 
		m__OrderNoIsNull = False
		m_OrderNo = "" 
		m__OrderAccountIDIsNull = False
		m_OrderAccountID = "" 
		m__OrderedDateIsNull = False
		m_OrderedDate = DateTime.MinValue 
		m__OrderCheckoutDateIsNull = False
		m_OrderCheckoutDate = DateTime.MinValue 
		m__CompanyIDIsNull = False
		m_CompanyID = 0 
		m__CompanyCodeIsNull = False
		m_CompanyCode = "" 
		m__CompanyNameIsNull = False
		m_CompanyName = "" 
		m__GroupIDIsNull = False
		m_GroupID = 0 
		m__GroupNameIsNull = False
		m_GroupName = "" 
		m__CompanyTruckRunNoIsNull = False
		m_CompanyTruckRunNo = 0 
		m__SpecieDescriptionIsNull = False
		m_SpecieDescription = "" 
		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = "" 
		m__ProductDescriptionIsNull = False
		m_ProductDescription = "" 
		m__OrderItemWeightIsNull = False
		m_OrderItemWeight = 0 
		m__OrderItemQuantityIsNull = False
		m_OrderItemQuantity = 0 
		m__ProductWeightBasedIsNull = False
		m_ProductWeightBased = False
		m__ProductIDIsNull = False
		m_ProductID = 0 
		m__SpecieCodeIsNull = False
		m_SpecieCode = 0 
		m__OrderItemWeightBasedIsNull = False
		m_OrderItemWeightBased = False
		m__ItemUnitPriceIsNull = False
		m_ItemUnitPrice = 0 
	
		m_ItemTotalPrice = 0 
	    
        ' A transaction already set with a live connection is kept; otherwise the one in the
        ' thread's _Deklarit_Transaction data slot is taken, which is Nothing when none was
        ' stored, and executePrivate then opens its own connection.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction) 
        End If
    End Sub
    
    #End Region

End Class
