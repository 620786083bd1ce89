' Fills the DeliveryDetails table of a DeliveryRptViewDataSet, read-only, from a join of delivery
' details with their order, company, suburb, state, delivery, vehicle and employee rows. It keeps
' rows whose driver first and last names contain the given text, whose car plate equals the given
' plate and whose delivery date equals the given date. Each fill that runs a query goes through
' executePrivate. Fill and FillPage call Initialize, store the four values in the AV fields and
' rebuild orderString from Order. executePrivate then builds the SQL (whole result, TOP page, or a
' three-level TOP page that first counts matches through GetInternalRecordCount), binds the
' parameters and copies each row into the data set. The Filter text and the Order list are
' instance state placed directly into every query, the Transaction decides which connection a fill
' reads on, and after each fill Cleanup disposes dsDefault and puts a new DataStore in its place.
Option Strict Off

Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Resources
Imports System.Threading

''' <summary>
''' Read-only IDataAdapter: Update throws, and every row added during a fill is accepted at once, so
''' the data set never holds pending inserts from it. One instance keeps per-fill state in fields
''' (the AV values, the current-row buffers, DeliveryRptViewSet and dsDefault), so two fills must
''' not run on the same instance at the same time.
''' </summary>
Public Class DeliveryRptViewDataAdapter 
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter, IDeliveryRptViewDataAdapter
    ''' <summary>
    ''' Target data set of the fill in progress. Each Fill or FillPage overload assigns it before
    ''' executePrivate adds rows to its DeliveryDetails table.
    ''' </summary>
    Private DeliveryRptViewSet As DeliveryRptViewDataSet
    ''' <summary>
    ''' When not Nothing, executePrivate reads on this transaction's connection. Initialize may fill
    ''' it from the thread slot. The count query in GetInternalRecordCount never uses it.
    ''' </summary>
    Private daCurrentTransaction as IDbTransaction
    
    ''' <summary>
    ''' Each member's value is an index into attributeNames, so the two must stay in the same order.
    ''' Attribute.DeliveryPriority is 5 and maps to attributeNames(5), "T1.[DeliveryPriority]". A
    ''' new member needs its column text at the same position in that array.
    ''' </summary>
    Enum Attribute
        DeliveryID
        DeliveryDate
        CarPlate
        EmployeeFirstName
        EmployeeLastName
        DeliveryPriority
        DeliveryInstructions
        OrderID
        OrderAccountID
        OrderCartonCount
        OrderHookCount
        OrderNo
        OrderInstructions
        OrderNote
        CompanyName
        CompanyAddress
        CompanyCreditDays
        SuburbName
        StateName
        SuburbPostcode
    End Enum     
    ''' <summary>
    ''' One sort key of Order. OrderAttributeString is looked up only in the constructors, so
    ''' assigning OrderAttributeName afterwards leaves the SQL text as it was. GetOrderString and
    ''' GetPageOrderString read only OrderAttributeString and OrderAttributeAscending.
    ''' </summary>
    Public Class OrderAttribute     
        Public OrderAttributeName As Attribute     
        Public OrderAttributeAscending As Boolean     
        Public OrderAttributeString As String     
        Public Sub New(orderAttributeName As Attribute, orderAttributeAscending As Boolean)         
            Me.OrderAttributeName = orderAttributeName                
            Me.OrderAttributeAscending = orderAttributeAscending 
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
        ''' <summary>
        ''' The single-argument form always sorts ascending.
        ''' </summary>
        Public Sub New(orderAttributeName As Attribute)         
            Me.OrderAttributeName = orderAttributeName                
            Me.OrderAttributeAscending = True  
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub     
    End Class
    ''' <summary>
    ''' Alias-qualified column text for each Attribute, using the T1 to T8 aliases of the fill and
    ''' count queries. GetPageOrderString relies on each entry having a dot before the bracketed
    ''' column name, which it keeps when swapping the alias.
    ''' </summary>
    Shared attributeNames() As String = new String() { "T1.[DeliveryID]", "T6.[DeliveryDate]", "T7.[CarPlate]", "T8.[EmployeeFirstName]", "T8.[EmployeeLastName]", "T1.[DeliveryPriority]", "T1.[DeliveryInstructions]", "T1.[OrderID]", "T2.[OrderAccountID]", "T2.[OrderCartonCount]", "T2.[OrderHookCount]", "T2.[OrderNo]", "T2.[OrderInstructions]", "T2.[OrderNote]", "T3.[CompanyName]", "T3.[CompanyAddress]", "T3.[CompanyCreditDays]", "T4.[SuburbName]", "T5.[StateName]", "T4.[SuburbPostcode]" }     
    ''' <summary>
    ''' Raw text last given to Filter. filterString is the form that actually goes into the SQL.
    ''' </summary>
    Private filterCondition As String     
    Private filterString As String     
    Private filterStringCond As String     
    ''' <summary>
    ''' ORDER BY clause built from Order. The constructor builds it and each Fill and FillPage
    ''' rebuilds it, so a change to Order takes effect on the next fill.
    ''' </summary>
    Private orderString As String     
    ''' <summary>
    ''' List behind the Order property. Its items must be OrderAttribute objects, because the For
    ''' Each loops convert each item to that type and throw InvalidCastException on anything else.
    ''' </summary>
    Private orderArray As ArrayList
    
    ''' <summary>
    ''' Created by GetFillParameters. The Fill and FillPage overloads that take no filter values
    ''' read Value from entries 0 to 3 by position, not by parameter name.
    ''' </summary>
    Private fillDataParameters As SqlParameter()
    
    ''' <summary>
    ''' Setting a transaction whose Connection is Nothing has the same effect as setting none,
    ''' because Initialize then takes the thread slot's value instead.
    ''' </summary>
    Public Property Transaction As IDbTransaction
        Get
            Return Me.daCurrentTransaction
        End Get
        Set
            Me.daCurrentTransaction = value
        End Set
    End Property
    ''' <summary>
    ''' Setting Nothing makes the next Fill or FillPage throw NullReferenceException, because
    ''' GetOrderString reads ListOrder.Count.
    ''' </summary>
    Public Property Order As ArrayList
        Get
            Return Me.orderArray
        End Get
        Set
            Me.orderArray = value
        End Set
    End Property
    
    ''' <summary>
    ''' Produces " ORDER BY " followed by each key, comma-separated, with " DESC" added for
    ''' descending keys. An empty list gives an empty string, so the query has no ORDER BY. For the
    ''' default Order the result is " ORDER BY  T1.[DeliveryPriority]"; the doubled space comes from
    ''' the " " added before each key.
    ''' </summary>
    Public Shared Function GetOrderString(ListOrder As ArrayList) As String
        Dim its_order As String = ""
        Dim separator As String = ""
        
        If ListOrder.Count > 0 Then
            separator = " ORDER BY "
        End If        
        
        Dim orderItem As OrderAttribute
        For Each orderItem In ListOrder
            If orderItem.OrderAttributeAscending Then
                its_order = its_order + separator + " " + orderItem.OrderAttributeString
            Else
                its_order = its_order + separator + " " + orderItem.OrderAttributeString + " DESC"
            End If         
            ' After the first key the separator becomes a comma, so only the first key is preceded
            ' by ORDER BY.
            separator = ", "
        Next
        Return its_order
    End Function
    
    ''' <summary>
    ''' Moves each key onto a derived table by keeping the text from the dot onward and putting
    ''' tableAlias in front, so "T2.[OrderNo]" with "DK_A1" becomes "DK_A1.[OrderNo]". With reverse
    ''' True, an ascending key gets DESC and a descending key gets none. With reverse False, each
    ''' key keeps its own direction. An empty list returns an empty string.
    ''' </summary>
    Private Shared Function GetPageOrderString(ListOrder As ArrayList, tableAlias As String, reverse As Boolean) As String
        Dim its_order As String = ""
        Dim separator As String = " ORDER BY "
        Dim orderItem As OrderAttribute
        For Each orderItem In ListOrder
            ' IndexOf returns -1 for text without a dot, and Substring(-1) throws
            ' ArgumentOutOfRangeException, so each OrderAttributeString must contain a dot.
            its_order = its_order + separator + tableAlias + orderItem.OrderAttributeString.Substring(orderItem.OrderAttributeString.IndexOf("."c))
            If orderItem.OrderAttributeAscending = reverse Then
                its_order = its_order + " DESC"
            End If
            separator = ", "
        Next
        Return its_order
    End Function
    
    ''' <summary>
    ''' The getter always returns Passthrough and the setter discards its value; no code in this
    ''' class reads mappings.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set
    End Property
    ''' <summary>
    ''' The getter always returns Ignore and the setter discards its value.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set
    End Property
    
    ''' <summary>
    ''' A new, empty collection is returned on every read, so mappings added to it are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim ta As New System.Data.Common.DataTableMappingCollection()
            Return ta
        End Get
    End Property
    
    Public Overridable Function FillSchema(dataSet As DataSet, schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        'Does not provide schema on a row by row basis as needed since all columns
        'are fetched regardless and reader knows columns returned when data is fetched.
        
        Dim tables(dataset.Tables.Count - 1) as DataTable
        ' With no tables the array is declared with upper bound -1, giving length zero, and the
        ' copy does nothing. Otherwise the data set's tables are returned unchanged, in their
        ' collection order.
        dataSet.Tables.CopyTo(tables, 0)
        
        Return tables
    End Function
    
    Public Overridable Function Update(dataSet As DataSet) As Integer Implements IDataAdapter.Update
        Throw New InvalidOperationException() 'Not applicable, read only data adapter
    End Function
    
    ''' <summary>
    ''' Creates the four parameters once and returns the same array on later calls. A caller sets
    ''' their Value before using the Fill or FillPage overloads without filter values; those read
    ''' the entries by position: first name, last name, car plate, date.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If fillDataParameters is Nothing then
            Dim param0 as SqlParameter = New SqlParameter("strDriverFirstName", SqlDbType.VarChar)
            Dim param1 as SqlParameter = New SqlParameter("strDriverLastName", SqlDbType.VarChar)
            Dim param2 as SqlParameter = New SqlParameter("strCarPlate", SqlDbType.VarChar)
            Dim param3 as SqlParameter = New SqlParameter("dtDeliveryDate", SqlDbType.DateTime)
            
            fillDataParameters = new SqlParameter() {param0, param1, param2, param3}
        End If
        
        Return fillDataParameters
    End Function
    
    ''' <summary>
    ''' Runs one full fill. Initialize clears the row buffers and may pick up the thread
    ''' transaction, the arguments are stored for executePrivate, and maxRows -1 makes
    ''' executePrivate build the query without TOP and read every row. Always returns 0, not the
    ''' number of rows loaded.
    ''' </summary>
    Public Overridable Function Fill(dataSet As DeliveryRptViewDataSet,strDriverFirstName As String,strDriverLastName As String,strCarPlate As String,dtDeliveryDate As DateTime) As Integer Implements IDeliveryRptViewDataAdapter.Fill
        DeliveryRptViewSet = dataSet
        Initialize()
            AV8strDriv = strDriverFirstName
            AV9strDriv = strDriverLastName
            AV10strCar = strCarPlate
            ' The date is stored after DateTimeUtil.ResetTime, and the query compares DeliveryDate
            ' with this stored value using =.
            AV11dtDeli = DateTimeUtil.ResetTime(dtDeliveryDate)
            orderString = GetOrderString(Order)
            ' The Finally runs Cleanup whether or not executePrivate throws, so dsDefault is
            ' replaced on the error path too. On success executePrivate has already called Cleanup
            ' once.
            Try
                Me.executePrivate(0, -1)
            Finally
                Cleanup()
            End Try    
        Return 0
    End Function
    
    ''' <summary>
    ''' Same steps as Fill, but passes startRow and maxRows through. A negative maxRows gives the
    ''' full unpaged result with startRow ignored, so FillPage with startRow 10 and maxRows -1 loads
    ''' every match. Always returns 0.
    ''' </summary>
    Public Overridable Function FillPage(dataSet As DeliveryRptViewDataSet,strDriverFirstName As String,strDriverLastName As String,strCarPlate As String,dtDeliveryDate As DateTime, startRow As Integer, maxRows As Integer) As Integer Implements IDeliveryRptViewDataAdapter.FillPage
        DeliveryRptViewSet = dataSet
        Initialize()
            AV8strDriv = strDriverFirstName
            AV9strDriv = strDriverLastName
            AV10strCar = strCarPlate
            AV11dtDeli = DateTimeUtil.ResetTime(dtDeliveryDate)
            orderString = GetOrderString(Order)
            Try
                Me.executePrivate(startRow, maxRows)
            Finally
                Cleanup()
            End Try    
        Return 0
    End Function
    ''' <summary>
    ''' Counts matches with the same joins, Filter text and conditions as a fill. The date is bound
    ''' as given, without the DateTimeUtil.ResetTime call that Fill and FillPage apply, so a caller
    ''' matching a fill's count should pass the date already in that form.
    ''' </summary>
    Public Overridable Function GetRecordCount(strDriverFirstName As String,strDriverLastName As String,strCarPlate As String,dtDeliveryDate As DateTime) As Integer Implements IDeliveryRptViewDataAdapter.GetRecordCount
        Return GetInternalRecordCount(strDriverFirstName, strDriverLastName, strCarPlate, dtDeliveryDate)
    End Function
    ''' <summary>
    ''' Opens its own read-only connection from dsDefault, never the transaction's connection, and
    ''' closes it in the Finally. A NULL COUNT(*) value is treated as 0. The result is returned and
    ''' also kept in m_RecordCount.
    ''' </summary>
    Private Function GetInternalRecordCount(strDriverFirstName As String,strDriverLastName As String,strCarPlate As String,dtDeliveryDate As DateTime) As Integer
        connDeliveryDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        DeliveryDetailsSelect1 = Nothing
        Try
            cmDeliveryDetailsSelect1 = connDeliveryDetailsSelect1.GetCommand("SELECT COUNT(*) FROM ((((((([DeliveryDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) LEFT JOIN [Suburb] T4 ON T4.[SuburbID] = T3.[SuburbID]) LEFT JOIN [State] T5 ON T5.[StateID] = T3.[StateID]) INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) INNER JOIN [Vehicle] T7 ON T7.[VehicleID] = T6.[VehicleID]) INNER JOIN [Employee] T8 ON T8.[EmployeeID] = T6.[EmployeeID]) WHERE " & filterString & " (T8.[EmployeeFirstName] like '%' + @strDriverFirstName + '%') AND (T8.[EmployeeLastName] like '%' + @strDriverLastName + '%') AND (T7.[CarPlate] = @strCarPlate) AND (T6.[DeliveryDate] = @dtDeliveryDate) ", false)
        'Check if the command was already prepared (see Command object)
        If cmDeliveryDetailsSelect1.IDbCommand.Parameters.Count=0 then
            'The command is prepared for the first time so database
            'knowledge of the parameter data types is needed
            cmDeliveryDetailsSelect1.IDbCommand.Parameters.Add(new SqlParameter("@strDriverFirstName", SqlDbType.VarChar, 50))
            cmDeliveryDetailsSelect1.IDbCommand.Parameters.Add(new SqlParameter("@strDriverLastName", SqlDbType.VarChar, 50))
            cmDeliveryDetailsSelect1.IDbCommand.Parameters.Add(new SqlParameter("@strCarPlate", SqlDbType.VarChar, 50))
            cmDeliveryDetailsSelect1.IDbCommand.Parameters.Add(new SqlParameter("@dtDeliveryDate", SqlDbType.DateTime))
        End If
        
        ' Names are right-trimmed and padded with "%" to 50 characters, the declared VarChar size,
        ' so "Jo" becomes "Jo" followed by 48 "%". With the "%" the SQL adds on both sides this is
        ' a contains-match. An empty name becomes 50 "%" and matches any non-NULL name.
        lV8strDriv = StringUtil.PadRight(StringUtil.RTrim(strDriverFirstName),50,"%")
        lV9strDriv = StringUtil.PadRight(StringUtil.RTrim(strDriverLastName),50,"%")
        cmDeliveryDetailsSelect1.SetParameter(0,lV8strDriv)
        cmDeliveryDetailsSelect1.SetParameter(1,lV9strDriv)
        ' The car plate is not padded and is compared with =, so a partial plate finds nothing.
        cmDeliveryDetailsSelect1.SetParameter(2,strCarPlate)
        cmDeliveryDetailsSelect1.SetParameterDateObject(3,dtDeliveryDate)
        cmDeliveryDetailsSelect1.ErrorMask = ErrorMask.IgnoreCommandNotPrepared
        DeliveryDetailsSelect1= cmDeliveryDetailsSelect1.FetchData()
        ' If the first column is NULL, the count is set to 0 instead of being read with GetInt32.
        If DeliveryDetailsSelect1.IsDBNull(0) Then
            m_RecordCount = 0
        Else
            m_RecordCount = DeliveryDetailsSelect1.GetInt32(0)
        End If    
        
        Finally
            ' The reader is closed only if FetchData returned one. The connection is closed
            ' through dsDefault either way.
            If DeliveryDetailsSelect1 IsNot Nothing Then DeliveryDetailsSelect1.Close()
            dsDefault.CloseConnection(connDeliveryDetailsSelect1)
        End Try
        Return m_RecordCount
    End Function
    ''' <summary>
    ''' Fills from the values in fillDataParameters, so GetFillParameters must have been called and
    ''' its values set, or ArgumentException is thrown. A data set that is not a
    ''' DeliveryRptViewDataSet gets a new typed set filled and then merged into it.
    ''' </summary>
    Public Overridable Function Fill(dataSet As DataSet) As Integer
        DeliveryRptViewSet = TryCast(dataSet, DeliveryRptViewDataSet)
        If DeliveryRptViewSet Is Nothing Then
            DeliveryRptViewSet = New DeliveryRptViewDataSet()
            ' DeliveryRptViewSet is declared as DeliveryRptViewDataSet, so this call binds to the
            ' typed Fill overload and does not recurse into this method.
            Fill(DeliveryRptViewSet)
            
            ' Merge copies the filled rows into the caller's data set. They were already accepted,
            ' so they arrive with state Unchanged.
            dataSet.Merge(DeliveryRptViewSet)
            Return 0
        End If
        
        Return Fill(DeliveryRptViewSet)
    End Function
    
    ''' <summary>
    ''' IDataAdapter.Fill entry point. It takes the untyped path through Fill(DataSet), so
    ''' fillDataParameters must already hold values.
    ''' </summary>
    Private Function IDataAdapter_Fill(ByVal dataSet as DataSet) As Int32 Implements IDataAdapter.Fill
        Return Me.Fill(dataSet)
    End Function
    
    Private Function IDeliveryRptViewDataAdapter_Fill(ByVal dataSet as DataSet) As Int32 Implements IDeliveryRptViewDataAdapter.Fill
        'Namespace resolution workaround
        Return Me.Fill(dataSet)
    End Function
    
    ''' <summary>
    ''' Paged counterpart of Fill(DataSet), with the same typed-or-merge handling. As there, the
    ''' recursive-looking calls bind to the typed FillPage overload.
    ''' </summary>
    Public Overridable Function FillPage(dataSet As DataSet, startRow As Integer, maxRows As Integer) As Integer Implements IDeliveryRptViewDataAdapter.FillPage
        DeliveryRptViewSet = TryCast(dataSet, DeliveryRptViewDataSet)
        If DeliveryRptViewSet Is Nothing Then
            DeliveryRptViewSet = New DeliveryRptViewDataSet()
            FillPage(DeliveryRptViewSet, startRow, maxRows)
            
            dataSet.Merge(DeliveryRptViewSet)
            Return 0
        End If
        
        Return FillPage(DeliveryRptViewSet, startRow, maxRows)
    End Function
    
    ''' <summary>
    ''' Reads entries 0 to 3 through ToString, and the date additionally through Date.Parse. A Value
    ''' of Nothing throws NullReferenceException. DBNull.Value turns into an empty string, which
    ''' Date.Parse rejects with FormatException.
    ''' </summary>
    Public Overridable Function Fill(dataSet As DeliveryRptViewDataSet) As Integer Implements IDeliveryRptViewDataAdapter.Fill
        If fillDataParameters isnot nothing then
            Fill(dataSet, fillDataParameters(0).Value.ToString(), fillDataParameters(1).Value.ToString(), fillDataParameters(2).Value.ToString(), Date.Parse(fillDataParameters(3).Value.ToString()))
        Else
            Throw New ArgumentException()
        End If
        
        Return 0
    End Function
    
    ''' <summary>
    ''' Same parameter handling as the typed Fill, passing startRow and maxRows through to the paged
    ''' fill.
    ''' </summary>
    Public Overridable Function FillPage(dataSet As DeliveryRptViewDataSet, startRow As Integer, maxRows As Integer) As Integer Implements IDeliveryRptViewDataAdapter.FillPage
        If fillDataParameters isnot nothing then
            FillPage(dataSet, fillDataParameters(0).Value.ToString(), fillDataParameters(1).Value.ToString(), fillDataParameters(2).Value.ToString(), Date.Parse(fillDataParameters(3).Value.ToString()), startRow, maxRows)
        Else
            Throw New ArgumentException()
        End If
        
        Return 0
    End Function
    
    ''' <summary>
    ''' Data store behind every connection this adapter opens. Cleanup disposes it and builds a new
    ''' one after each fill.
    ''' </summary>
    Private dsDefault As New DataStore(new SqlServerHandler, Configuration.ConnectionString)
    Private currentResourceManager As System.Resources.ResourceManager
    'Current command
    Dim connDeliveryDetailsSelect1 As ReadOnlyConnection 
    Dim cmDeliveryDetailsSelect1 As ReadOnlyCommand
    Dim DeliveryDetailsSelect1 As IDataReader
    ''' <summary>
    ''' The Select2 connection, command and reader belong to the fill query in executePrivate, and
    ''' the Select1 ones above belong to the count query. A page fill can therefore run the count
    ''' while its own connection is open without overwriting it.
    ''' </summary>
    Dim connDeliveryDetailsSelect2 As ReadOnlyConnection 
    Dim cmDeliveryDetailsSelect2 As ReadOnlyCommand
    Dim DeliveryDetailsSelect2 As IDataReader
    ''' <summary>
    ''' Builds and runs the fill query, then copies each row into
    ''' DeliveryRptViewSet.DeliveryDetails. It expects Fill or FillPage to have called Initialize
    ''' and set the AV fields and orderString; called directly it uses whatever those fields hold.
    ''' maxRows below 0 reads everything, startRow 0 uses TOP maxRows, and a later page first counts
    ''' the matches.
    ''' </summary>
    Public Sub executePrivate(startRow As Integer, maxRows As Integer)
        
        ' With a transaction the fill reads on that transaction's connection. Without one,
        ' dsDefault supplies a read-only connection of its own.
        If daCurrentTransaction IsNot Nothing then
            connDeliveryDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection(), daCurrentTransaction)            
        Else
            connDeliveryDetailsSelect2 = dsDefault.GetReadOnlyConnection()            
        End If
        ' Fill always passes -1, so it always takes the unpaged branch. With startRow 0 and
        ' maxRows 0 the query is TOP 0, and the loop below adds no rows either.
        if maxRows >= 0 then
            ' startRow 0 needs only TOP maxRows. For a later page, the inner query takes the first
            ' startRow + maxRows rows in orderString order. The middle one keeps the last rows of
            ' those by ordering on the reverse of Order, and the outer one applies Order again,
            ' both on the columns of the derived tables.
            if startRow = 0 then
                'abstract query string
                scmdbuf = _
                    "SELECT TOP " & maxRows.ToString() & _
                    "  T1.[DeliveryID], T6.[DeliveryDate], T7.[CarPlate], " & _
                    "T8.[EmployeeFirstName], T8.[EmployeeLastName], " & _
                    "T1.[DeliveryPriority], T1.[DeliveryInstructions], " & _
                    "T1.[OrderID], T2.[OrderAccountID], " & _
                    "T2.[OrderCartonCount], T2.[OrderHookCount], T2.[OrderNo], " & _
                    "T2.[OrderInstructions], T2.[OrderNote], " & _
                    "T3.[CompanyName], T3.[CompanyAddress], " & _
                    "T3.[CompanyCreditDays], T4.[SuburbName], " & _
                    "T5.[StateName], T4.[SuburbPostcode], T6.[VehicleID], " & _
                    "T6.[EmployeeID], T2.[CompanyID], T3.[SuburbID], T3.[StateID] " & _
                    "FROM ((((((([DeliveryDetails] T1 INNER JOIN [Orders] T2 ON " & _
                    "T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON " & _
                    "T3.[CompanyID] = T2.[CompanyID]) LEFT JOIN [Suburb] T4 ON " & _
                    "T4.[SuburbID] = T3.[SuburbID]) LEFT JOIN [State] T5 ON " & _
                    "T5.[StateID] = T3.[StateID]) INNER JOIN [Delivery] T6 ON " & _
                    "T6.[DeliveryID] = T1.[DeliveryID]) INNER JOIN [Vehicle] T7 ON " & _
                    "T7.[VehicleID] = T6.[VehicleID]) INNER JOIN [Employee] T8 ON " & _
                    "T8.[EmployeeID] = T6.[EmployeeID]) WHERE " & filterString & " (T8.[EmployeeFirstName] like '%' + @strDriverFirstName + '%') AND " & _
                    "(T8.[EmployeeLastName] like '%' + @strDriverLastName + '%') AND " & _
                    "(T7.[CarPlate] = @strCarPlate) AND " & _
                    "(T6.[DeliveryDate] = @dtDeliveryDate)" + orderString + ""
            else
                ' The count runs on its own read-only connection, not on daCurrentTransaction. It
                ' uses the four fill values and the Filter text.
                Dim recCount As Integer = GetInternalRecordCount(AV8strDriv, AV9strDriv, AV10strCar, AV11dtDeli)
                ' Number of rows the requested page can hold. With recCount 25, startRow 20 and
                ' maxRows 10: 25 is less than 30 but at least 20, so rows is 5. With startRow 30
                ' the result is 0. The value is converted to Short, so a result above 32767 throws
                ' OverflowException.
                Dim rows As Short = CType(IIf(recCount >= startRow + maxRows, maxRows, CType(IIf(recCount >= startRow, recCount - startRow, 0), Short)), Short)
                ' An empty page returns before any query runs, leaving the data set as it was. In
                ' the example above, the inner query returns all 25 matches (TOP 30), the middle
                ' one takes the last 5 in reversed order, and the outer one restores Order's
                ' direction, giving rows 21 to 25. rows, not maxRows, must size the middle TOP,
                ' because TOP 10 there would take rows 16 to 25.
                If rows = 0 Then
                    Return
                End If
                'Abstract query string
                scmdbuf = _
                     "SELECT * FROM (SELECT TOP " & rows.ToString() & " * " & _
                    "FROM ( SELECT TOP " & (startRow + maxRows).ToString() & "  " & _
                     "T1.[DeliveryID], T6.[DeliveryDate], T7.[CarPlate], " & _
                     "T8.[EmployeeFirstName], T8.[EmployeeLastName], " & _
                     "T1.[DeliveryPriority], T1.[DeliveryInstructions], " & _
                     "T1.[OrderID], T2.[OrderAccountID], " & _
                     "T2.[OrderCartonCount], T2.[OrderHookCount], T2.[OrderNo], " & _
                     "T2.[OrderInstructions], T2.[OrderNote], " & _
                     "T3.[CompanyName], T3.[CompanyAddress], " & _
                     "T3.[CompanyCreditDays], T4.[SuburbName], " & _
                     "T5.[StateName], T4.[SuburbPostcode], T6.[VehicleID], " & _
                     "T6.[EmployeeID], T2.[CompanyID], T3.[SuburbID], T3.[StateID] " & _
                     "FROM ((((((([DeliveryDetails] T1 INNER JOIN [Orders] T2 ON " & _
                     "T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON " & _
                     "T3.[CompanyID] = T2.[CompanyID]) LEFT JOIN [Suburb] T4 ON " & _
                     "T4.[SuburbID] = T3.[SuburbID]) LEFT JOIN [State] T5 ON " & _
                     "T5.[StateID] = T3.[StateID]) INNER JOIN [Delivery] T6 ON " & _
                     "T6.[DeliveryID] = T1.[DeliveryID]) INNER JOIN [Vehicle] T7 ON " & _
                     "T7.[VehicleID] = T6.[VehicleID]) INNER JOIN [Employee] T8 ON " & _
                     "T8.[EmployeeID] = T6.[EmployeeID]) WHERE " & filterString & " (T8.[EmployeeFirstName] like '%' + @strDriverFirstName + '%') AND " & _
                     "(T8.[EmployeeLastName] like '%' + @strDriverLastName + '%') AND " & _
                     "(T7.[CarPlate] = @strCarPlate) AND " & _
                     "(T6.[DeliveryDate] = @dtDeliveryDate)" + orderString + ") DK_A1 " & _
                     GetPageOrderString(Order, "DK_A1", True) + ") DK_A2" + GetPageOrderString(Order, "DK_A2", False) + ""
            end if
        else
            'Standard query string
            scmdbuf = _
                 "SELECT T1.[DeliveryID], T6.[DeliveryDate], T7.[CarPlate], " & _
                 "T8.[EmployeeFirstName], T8.[EmployeeLastName], " & _
                 "T1.[DeliveryPriority], T1.[DeliveryInstructions], " & _
                 "T1.[OrderID], T2.[OrderAccountID], " & _
                 "T2.[OrderCartonCount], T2.[OrderHookCount], T2.[OrderNo], " & _
                 "T2.[OrderInstructions], T2.[OrderNote], " & _
                 "T3.[CompanyName], T3.[CompanyAddress], " & _
                 "T3.[CompanyCreditDays], T4.[SuburbName], " & _
                 "T5.[StateName], T4.[SuburbPostcode], T6.[VehicleID], " & _
                 "T6.[EmployeeID], T2.[CompanyID], T3.[SuburbID], T3.[StateID] " & _
                 "FROM ((((((([DeliveryDetails] T1 INNER JOIN [Orders] T2 ON " & _
                 "T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON " & _
                 "T3.[CompanyID] = T2.[CompanyID]) LEFT JOIN [Suburb] T4 ON " & _
                 "T4.[SuburbID] = T3.[SuburbID]) LEFT JOIN [State] T5 ON " & _
                 "T5.[StateID] = T3.[StateID]) INNER JOIN [Delivery] T6 ON " & _
                 "T6.[DeliveryID] = T1.[DeliveryID]) INNER JOIN [Vehicle] T7 ON " & _
                 "T7.[VehicleID] = T6.[VehicleID]) INNER JOIN [Employee] T8 ON " & _
                 "T8.[EmployeeID] = T6.[EmployeeID]) WHERE " & filterString & " (T8.[EmployeeFirstName] like '%' + @strDriverFirstName + '%') AND " & _
                 "(T8.[EmployeeLastName] like '%' + @strDriverLastName + '%') AND " & _
                 "(T7.[CarPlate] = @strCarPlate) AND " & _
                 "(T6.[DeliveryDate] = @dtDeliveryDate)" + orderString + " "
        End If
        ' All three query forms use the same four parameters in the same order, so the single
        ' parameter setup below serves each of them.
        cmDeliveryDetailsSelect2 = connDeliveryDetailsSelect2.GetCommand(scmdbuf, false)
        'Check if the command was already prepared (see Command object)
        If cmDeliveryDetailsSelect2.IDbCommand.Parameters.Count=0 then
            'The command is prepared for the first time so database knowledge
            'of the parameter data types is needed
            cmDeliveryDetailsSelect2.IDbCommand.Parameters.Add(new SqlParameter("@strDriverFirstName", SqlDbType.VarChar, 50))
            cmDeliveryDetailsSelect2.IDbCommand.Parameters.Add(new SqlParameter("@strDriverLastName", SqlDbType.VarChar, 50))
            cmDeliveryDetailsSelect2.IDbCommand.Parameters.Add(new SqlParameter("@strCarPlate", SqlDbType.VarChar, 50))
            cmDeliveryDetailsSelect2.IDbCommand.Parameters.Add(new SqlParameter("@dtDeliveryDate", SqlDbType.DateTime))
        End If
        
        ' Same "%" padding to 50 characters as in GetInternalRecordCount, applied to the stored
        ' first and last names.
        lV8strDriv = StringUtil.PadRight(StringUtil.RTrim(AV8strDriv),50,"%")
        lV9strDriv = StringUtil.PadRight(StringUtil.RTrim(AV9strDriv),50,"%")
        cmDeliveryDetailsSelect2.SetParameter(0,lV8strDriv)
        cmDeliveryDetailsSelect2.SetParameter(1,lV9strDriv)
        cmDeliveryDetailsSelect2.SetParameter(2,AV10strCar)
        ' AV11dtDeli already went through DateTimeUtil.ResetTime in Fill or FillPage.
        cmDeliveryDetailsSelect2.SetParameterDateObject(3,AV11dtDeli)
        cmDeliveryDetailsSelect2.ErrorMask = ErrorMask.IgnoreCommandNotPrepared
        DeliveryDetailsSelect2= cmDeliveryDetailsSelect2.FetchData()
        Dim count As Integer = 0
        ' The loop reads the current row before advancing, so it relies on FetchData leaving the
        ' reader on its first row with HasMoreRows set. count stops the loop at maxRows. With -1,
        ' count never equals maxRows, so every row is read.
        While cmDeliveryDetailsSelect2.HasMoreRows AndAlso count <> maxRows
            ' The IsNull flag passed with each read is what the row assignments below test to
            ' choose between DBNull and the typed value.
            m_DeliveryID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 0,  m__DeliveryIDIsNull)
            m_DeliveryDate = dsDefault.Db.GetDateTime(DeliveryDetailsSelect2, 1,  m__DeliveryDateIsNull)
            m_CarPlate = dsDefault.Db.GetString(DeliveryDetailsSelect2, 2,  m__CarPlateIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 3,  m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 4,  m__EmployeeLastNameIsNull)
            m_DeliveryPriority = dsDefault.Db.GetInt16(DeliveryDetailsSelect2, 5,  m__DeliveryPriorityIsNull)
            m_DeliveryInstructions = dsDefault.Db.GetString(DeliveryDetailsSelect2, 6,  m__DeliveryInstructionsIsNull)
            m_OrderID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 7,  m__OrderIDIsNull)
            m_OrderAccountID = dsDefault.Db.GetString(DeliveryDetailsSelect2, 8,  m__OrderAccountIDIsNull)
            m_OrderCartonCount = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 9,  m__OrderCartonCountIsNull)
            m_OrderHookCount = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 10,  m__OrderHookCountIsNull)
            m_OrderNo = dsDefault.Db.GetString(DeliveryDetailsSelect2, 11,  m__OrderNoIsNull)
            m_OrderInstructions = dsDefault.Db.GetString(DeliveryDetailsSelect2, 12,  m__OrderInstructionsIsNull)
            m_OrderNote = dsDefault.Db.GetString(DeliveryDetailsSelect2, 13,  m__OrderNoteIsNull)
            m_CompanyName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 14,  m__CompanyNameIsNull)
            m_CompanyAddress = dsDefault.Db.GetString(DeliveryDetailsSelect2, 15,  m__CompanyAddressIsNull)
            m_CompanyCreditDays = dsDefault.Db.GetString(DeliveryDetailsSelect2, 16,  m__CompanyCreditDaysIsNull)
            m_SuburbName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 17,  m__SuburbNameIsNull)
            m_StateName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 18,  m__StateNameIsNull)
            m_SuburbPostcode = dsDefault.Db.GetString(DeliveryDetailsSelect2, 19,  m__SuburbPostcodeIsNull)
            m_VehicleID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 20,  m__VehicleIDIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 21,  m__EmployeeIDIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 22,  m__CompanyIDIsNull)
            m_SuburbID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 23,  m__SuburbIDIsNull)
            m_StateID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 24,  m__StateIDIsNull)
            m_OrderAccountID = dsDefault.Db.GetString(DeliveryDetailsSelect2, 8,  m__OrderAccountIDIsNull)
            m_OrderCartonCount = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 9,  m__OrderCartonCountIsNull)
            m_OrderHookCount = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 10,  m__OrderHookCountIsNull)
            m_OrderNo = dsDefault.Db.GetString(DeliveryDetailsSelect2, 11,  m__OrderNoIsNull)
            m_OrderInstructions = dsDefault.Db.GetString(DeliveryDetailsSelect2, 12,  m__OrderInstructionsIsNull)
            m_OrderNote = dsDefault.Db.GetString(DeliveryDetailsSelect2, 13,  m__OrderNoteIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 22,  m__CompanyIDIsNull)
            m_CompanyName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 14,  m__CompanyNameIsNull)
            m_CompanyAddress = dsDefault.Db.GetString(DeliveryDetailsSelect2, 15,  m__CompanyAddressIsNull)
            m_CompanyCreditDays = dsDefault.Db.GetString(DeliveryDetailsSelect2, 16,  m__CompanyCreditDaysIsNull)
            m_SuburbID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 23,  m__SuburbIDIsNull)
            m_StateID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 24,  m__StateIDIsNull)
            m_SuburbName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 17,  m__SuburbNameIsNull)
            m_SuburbPostcode = dsDefault.Db.GetString(DeliveryDetailsSelect2, 19,  m__SuburbPostcodeIsNull)
            m_StateName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 18,  m__StateNameIsNull)
            m_DeliveryDate = dsDefault.Db.GetDateTime(DeliveryDetailsSelect2, 1,  m__DeliveryDateIsNull)
            m_VehicleID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 20,  m__VehicleIDIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2, 21,  m__EmployeeIDIsNull)
            m_CarPlate = dsDefault.Db.GetString(DeliveryDetailsSelect2, 2,  m__CarPlateIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 3,  m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(DeliveryDetailsSelect2, 4,  m__EmployeeLastNameIsNull)
            ' A new row is created for each record. Only the twenty columns named by Attribute are
            ' set, each as DBNull when its flag is set and as the buffered value otherwise.
            rowDeliveryDetails = DeliveryRptViewSet.DeliveryDetails.NewDeliveryDetailsRow()
            
            'Set all values in the row that was fetched by Fill                         
            rowDeliveryDetails("DeliveryID") = iif(m__DeliveryIDIsNull = true,Convert.dbNull,m_DeliveryID)
            rowDeliveryDetails("DeliveryDate") = iif(m__DeliveryDateIsNull = true,Convert.dbNull,m_DeliveryDate)
            rowDeliveryDetails("CarPlate") = iif(m__CarPlateIsNull = true,Convert.dbNull,m_CarPlate)
            rowDeliveryDetails("EmployeeFirstName") = iif(m__EmployeeFirstNameIsNull = true,Convert.dbNull,m_EmployeeFirstName)
            rowDeliveryDetails("EmployeeLastName") = iif(m__EmployeeLastNameIsNull = true,Convert.dbNull,m_EmployeeLastName)
            rowDeliveryDetails("DeliveryPriority") = iif(m__DeliveryPriorityIsNull = true,Convert.dbNull,m_DeliveryPriority)
            rowDeliveryDetails("DeliveryInstructions") = iif(m__DeliveryInstructionsIsNull = true,Convert.dbNull,m_DeliveryInstructions)
            rowDeliveryDetails("OrderID") = iif(m__OrderIDIsNull = true,Convert.dbNull,m_OrderID)
            rowDeliveryDetails("OrderAccountID") = iif(m__OrderAccountIDIsNull = true,Convert.dbNull,m_OrderAccountID)
            rowDeliveryDetails("OrderCartonCount") = iif(m__OrderCartonCountIsNull = true,Convert.dbNull,m_OrderCartonCount)
            rowDeliveryDetails("OrderHookCount") = iif(m__OrderHookCountIsNull = true,Convert.dbNull,m_OrderHookCount)
            rowDeliveryDetails("OrderNo") = iif(m__OrderNoIsNull = true,Convert.dbNull,m_OrderNo)
            rowDeliveryDetails("OrderInstructions") = iif(m__OrderInstructionsIsNull = true,Convert.dbNull,m_OrderInstructions)
            rowDeliveryDetails("OrderNote") = iif(m__OrderNoteIsNull = true,Convert.dbNull,m_OrderNote)
            rowDeliveryDetails("CompanyName") = iif(m__CompanyNameIsNull = true,Convert.dbNull,m_CompanyName)
            rowDeliveryDetails("CompanyAddress") = iif(m__CompanyAddressIsNull = true,Convert.dbNull,m_CompanyAddress)
            rowDeliveryDetails("CompanyCreditDays") = iif(m__CompanyCreditDaysIsNull = true,Convert.dbNull,m_CompanyCreditDays)
            rowDeliveryDetails("SuburbName") = iif(m__SuburbNameIsNull = true,Convert.dbNull,m_SuburbName)
            rowDeliveryDetails("StateName") = iif(m__StateNameIsNull = true,Convert.dbNull,m_StateName)
            rowDeliveryDetails("SuburbPostcode") = iif(m__SuburbPostcodeIsNull = true,Convert.dbNull,m_SuburbPostcode)
            ' The row is added and accepted before count is raised and the reader advances.
            AddRowDeliverydetails()
            count = count + 1
            'Get next row
            cmDeliveryDetailsSelect2.HasMoreRows = DeliveryDetailsSelect2.Read()
        End While
        
        ' Reached when the loop ends without an exception. Cleanup below then replaces dsDefault,
        ' and Fill's Finally runs Cleanup once more.
        DeliveryDetailsSelect2.Close()
        dsDefault.CloseConnection(connDeliveryDetailsSelect2)
        Cleanup()
    End Sub
    ''' <summary>
    ''' Disposes the data store and replaces it with a new one built from
    ''' Configuration.ConnectionString, so the next query starts on a fresh DataStore.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New DataStore(new SqlServerHandler, Configuration.ConnectionString)
    End Sub
    ''' <summary>
    ''' Row under construction, shared between executePrivate, which fills it, and
    ''' AddRowDeliverydetails, which adds it.
    ''' </summary>
    Private rowDeliveryDetails As DeliveryRptViewDataSet.DeliveryDetailsRow
    ''' <summary>
    ''' Adds the row and accepts it at once, so its state is Unchanged and the data set holds no
    ''' pending inserts from a fill.
    ''' </summary>
    Private Sub AddRowDeliverydetails()
        DeliveryRptViewSet.DeliveryDetails.AddDeliveryDetailsRow(rowDeliveryDetails)
        rowDeliveryDetails.AcceptChanges()
    End Sub
    ''' <summary>
    ''' What QueryHelper.AddFilterString returns is placed as SQL text in front of the fixed
    ''' conditions of the WHERE clause, not passed as a parameter. It must be a condition over the
    ''' T1 to T8 aliases, and it also applies to GetRecordCount.
    ''' </summary>
    Public Property Filter() As String Implements IDeliveryRptViewDataAdapter.Filter
        Get 
            Return filterCondition
        End Get
        Set
            filterCondition = value
            ' filterString is recomputed only here. Initialize does not touch it, so a Filter
            ' stays in force for every later fill and count on this instance until it is set
            ' again.
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property
    
    ''' <summary>
    ''' Default sort set by the constructor: DeliveryPriority ascending.
    ''' </summary>
    Private Sub Init_order_Deliverydetails()
        Me.Order = new ArrayList()
        Me.Order.Add( new OrderAttribute( Attribute.DeliveryPriority, True ) )
    End Sub
    
    ''' <summary>
    ''' Returns the alias-qualified column text for an Attribute; for example,
    ''' Attribute.CompanyName, value 14, gives "T3.[CompanyName]". A value outside 0 to 19 throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function GetAttributeName(attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function
    
    'Current row
    Private m_DeliveryPriority As Int16
    ''' <summary>
    ''' Last count from GetInternalRecordCount. executePrivate uses the returned value, not this
    ''' field.
    ''' </summary>
    Private m_RecordCount As Int32
    ''' <summary>
    ''' The m_ fields from here on, with their IsNull flags, buffer one fetched row. executePrivate
    ''' overwrites them for each record, and Initialize resets them before each fill.
    ''' </summary>
    Private m_DeliveryID As Int32
    Private m_OrderID As Int32
    Private m_OrderCartonCount As Int32
    Private m_OrderHookCount As Int32
    Private m_VehicleID As Int32
    Private m_EmployeeID As Int32
    Private m_CompanyID As Int32
    Private m_SuburbID As Int32
    Private m_StateID As Int32
    ''' <summary>
    ''' SQL text of the fill query, rebuilt by executePrivate on each call.
    ''' </summary>
    Private scmdbuf As String
    ''' <summary>
    ''' The AV fields hold the fill arguments for executePrivate and for the page count. Initialize
    ''' clears them before Fill or FillPage stores new ones.
    ''' </summary>
    Private AV11dtDeli As Date
    Private m_DeliveryDate As Date
    'Current row flags
    Private m__DeliveryIDIsNull As Boolean
    Private m__DeliveryDateIsNull As Boolean
    Private m__CarPlateIsNull As Boolean
    Private m__EmployeeFirstNameIsNull As Boolean
    Private m__EmployeeLastNameIsNull As Boolean
    Private m__DeliveryPriorityIsNull As Boolean
    Private m__DeliveryInstructionsIsNull As Boolean
    Private m__OrderIDIsNull As Boolean
    Private m__OrderAccountIDIsNull As Boolean
    Private m__OrderCartonCountIsNull As Boolean
    Private m__OrderHookCountIsNull As Boolean
    Private m__OrderNoIsNull As Boolean
    Private m__OrderInstructionsIsNull As Boolean
    Private m__OrderNoteIsNull As Boolean
    Private m__CompanyNameIsNull As Boolean
    Private m__CompanyAddressIsNull As Boolean
    Private m__CompanyCreditDaysIsNull As Boolean
    Private m__SuburbNameIsNull As Boolean
    Private m__StateNameIsNull As Boolean
    Private m__SuburbPostcodeIsNull As Boolean
    Private m__VehicleIDIsNull As Boolean
    Private m__EmployeeIDIsNull As Boolean
    Private m__CompanyIDIsNull As Boolean
    Private m__SuburbIDIsNull As Boolean
    Private m__StateIDIsNull As Boolean
    Private AV8strDriv As String
    Private AV9strDriv As String
    Private AV10strCar As String
    ''' <summary>
    ''' The lV fields hold the "%"-padded names last bound to a command, shared by the count and
    ''' fill queries.
    ''' </summary>
    Private lV8strDriv As String
    Private lV9strDriv As String
    Private m_CarPlate As String
    Private m_EmployeeFirstName As String
    Private m_EmployeeLastName As String
    Private m_DeliveryInstructions As String
    Private m_OrderAccountID As String
    Private m_OrderNo As String
    Private m_OrderInstructions As String
    Private m_OrderNote As String
    Private m_CompanyName As String
    Private m_CompanyAddress As String
    Private m_CompanyCreditDays As String
    Private m_SuburbName As String
    Private m_StateName As String
    Private m_SuburbPostcode As String
    ''' <summary>
    ''' Resets every per-fill field to an empty value before Fill or FillPage stores new arguments.
    ''' Filter, Order and dsDefault are left as they are, so those settings carry over from one fill
    ''' to the next.
    ''' </summary>
    Private Sub Initialize()         
    
        currentResourceManager = Deklarit.Utils.ResourceManager.Instance
        AV8strDriv = ""
        AV9strDriv = ""
        AV10strCar = ""
        AV11dtDeli = DateTime.MinValue
        lV8strDriv = ""
        lV9strDriv = ""
        m_RecordCount = 0
        scmdbuf = ""
        m__DeliveryIDIsNull = False
        m_DeliveryID = 0
        m__DeliveryDateIsNull = False
        m_DeliveryDate = DateTime.MinValue
        m__CarPlateIsNull = False
        m_CarPlate = ""
        m__EmployeeFirstNameIsNull = False
        m_EmployeeFirstName = ""
        m__EmployeeLastNameIsNull = False
        m_EmployeeLastName = ""
        m__DeliveryPriorityIsNull = False
        m_DeliveryPriority = 0
        m__DeliveryInstructionsIsNull = False
        m_DeliveryInstructions = ""
        m__OrderIDIsNull = False
        m_OrderID = 0
        m__OrderAccountIDIsNull = False
        m_OrderAccountID = ""
        m__OrderCartonCountIsNull = False
        m_OrderCartonCount = 0
        m__OrderHookCountIsNull = False
        m_OrderHookCount = 0
        m__OrderNoIsNull = False
        m_OrderNo = ""
        m__OrderInstructionsIsNull = False
        m_OrderInstructions = ""
        m__OrderNoteIsNull = False
        m_OrderNote = ""
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__CompanyAddressIsNull = False
        m_CompanyAddress = ""
        m__CompanyCreditDaysIsNull = False
        m_CompanyCreditDays = ""
        m__SuburbNameIsNull = False
        m_SuburbName = ""
        m__StateNameIsNull = False
        m_StateName = ""
        m__SuburbPostcodeIsNull = False
        m_SuburbPostcode = ""
        m__VehicleIDIsNull = False
        m_VehicleID = 0
        m__EmployeeIDIsNull = False
        m_EmployeeID = 0
        m__CompanyIDIsNull = False
        m_CompanyID = 0
        m__SuburbIDIsNull = False
        m_SuburbID = 0
        m__StateIDIsNull = False
        m_StateID = 0
        ' Only when no transaction was set is the one in the thread's "_Deklarit_Transaction" data
        ' slot taken. It then stays in daCurrentTransaction for later fills on this instance until it
        ' has completed.
        If daCurrentTransaction Is Nothing OrElse daCurrentTransaction.Connection Is Nothing Then
            ' DirectCast throws InvalidCastException if the slot holds something other than an
            ' IDbTransaction. An empty slot gives Nothing, and the fill then uses its own
            ' connection.
            daCurrentTransaction = DirectCast(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub

    ''' <summary>
    ''' Sets the default Order and builds orderString from it. dsDefault is already created by its
    ''' field initializer.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.Init_order_Deliverydetails
        Me.orderString = DeliveryRptViewDataAdapter.GetOrderString(Me.Order)
    End Sub
End Class
