Option Strict Off

Imports System.Resources
Imports System.Data.Common
Public Class DailyExtraCallDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter
            Implements IDailyExtraCallDataAdapter
    
    ''' <summary>
    ''' Caller-supplied transaction. When it is set at fill time, executePrivate runs its query on
    ''' this transaction's connection instead of opening its own. Initialize may replace it from the
    ''' thread slot.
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
    ''' List of OrderAttribute items that GetOrderString turns into the ORDER BY clause at each Fill
    ''' or FillPage. The constructor starts it empty. Setting it to Nothing makes the next fill
    ''' throw when Count is read.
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
    ''' Builds the ORDER BY suffix appended to the row queries, and an empty list yields an empty
    ''' string. Example: CompanyName ascending then CompanyContactNo descending gives " ORDER BY
    ''' T2.[CompanyName],  T1.[CompanyContactNo] DESC". The first item takes the " ORDER BY "
    ''' separator and each later one takes ", ". For Each casts every element, so each must be an
    ''' OrderAttribute.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim strOrder As String
        Dim strSep As String
        Dim Order As OrderAttribute
        strOrder = ""
        strSep = ""
        If ListOrder.Count > 0 Then
            strSep = " ORDER BY "
        End If
        For Each Order In ListOrder
            If Order.OrderAttributeAscending Then
                strOrder = strOrder + strSep + " " + Order.OrderAttributeString
            Else
                strOrder = strOrder + strSep + " " + Order.OrderAttributeString + " DESC"
            End If
            strSep = ", "
        Next
        Return strOrder
    End Function
        
    ''' <summary>
    ''' Fixed at Passthrough; the setter discards its value.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
            'not implemented
        End Set
    End Property
    
    ''' <summary>
    ''' Fixed at Ignore; the setter discards its value.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
            'not implemented
        End Set
    End Property
    
    ''' <summary>
    ''' Returns a new empty collection on every read, so mappings added through it are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim theMapping As New DataTableMappingCollection
            Return theMapping
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the tables already in the set without reading any schema, and schemaType is not
    ''' used. An empty set gives a zero-length array, because the upper bound Count - 1 is -1.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim dataTables(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(dataTables, 0)
        Return dataTables
    End Function
    
    ''' <summary>
    ''' Always throws, because this adapter only reads.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
        Throw New InvalidOperationException()
    End Function

    ''' <summary>
    ''' Creates the two parameter holders once and returns the same array on later calls. Callers
    ''' set their Value to supply the date range for the Fill and FillPage overloads that take no
    ''' dates. These objects are never attached to a command; the queries build their own @-named
    ''' parameters.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim _dtCallDateTimeStartParam As New System.Data.SqlClient.SqlParameter("dtCallDateTimeStart", SqlDbType.DateTime)
            Dim _dtCallDateTimeEndParam As New System.Data.SqlClient.SqlParameter("dtCallDateTimeEnd", SqlDbType.DateTime)
            fillDataParameters = New System.Data.SqlClient.SqlParameter() {_dtCallDateTimeStartParam, _dtCallDateTimeEndParam}
        End If
        Return fillDataParameters
    End Function
    
    ''' <summary>
    ''' Loads every matching row into dataSet.CompanyContact. The steps run in a set order.
    ''' Initialize resets the row buffers and may pick up a thread transaction. Then the dates are
    ''' stored for executePrivate. Then orderString is rebuilt, so changes made to Order since
    ''' construction take effect. Passing -1 as maxRows means no TOP and no row limit. The method
    ''' always returns 0, not the row count.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DailyExtraCallDataSet, ByVal dtCallDateTimeStart As Date, ByVal dtCallDateTimeEnd As Date) As Integer Implements IDailyExtraCallDataAdapter.Fill
        DailyExtraCallSet = dataSet
        Initialize()
        AV8dtCallD = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dtCallDateTimeStart)
        AV9dtCallD = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dtCallDateTimeEnd)
        orderString = GetOrderString(Order)
        ' The Finally runs Cleanup even when the query throws, so the instance gets a fresh
        ' DataStore for its next call.
        Try
            executePrivate(0, -1)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    
    ''' <summary>
    ''' Same sequence as the full Fill, but with paging. executePrivate decides from startRow and
    ''' maxRows which query shape to use. Returns 0.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As DailyExtraCallDataSet, ByVal dtCallDateTimeStart As Date, ByVal dtCallDateTimeEnd As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDailyExtraCallDataAdapter.FillPage
        DailyExtraCallSet = dataSet
        Initialize()
        AV8dtCallD = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dtCallDateTimeStart)
        AV9dtCallD = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dtCallDateTimeEnd)
        orderString = GetOrderString(Order)
        Try
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
     
    ''' <summary>
    ''' Counts rows matching the same date range, Filter and inactive/completed conditions as the
    ''' fills, ignoring Order and paging.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal dtCallDateTimeStart As Date, ByVal dtCallDateTimeEnd As Date) As Integer Implements IDailyExtraCallDataAdapter.GetRecordCount
        Return GetInternalRecordCount(dtCallDateTimeStart, dtCallDateTimeEnd)
    End Function
    
    ''' <summary>
    ''' Uses the Select1 fields, which are separate from the Select2 fields that executePrivate
    ''' uses. It always opens its own read-only connection, so it does not run inside Transaction.
    ''' It calls neither Initialize nor Cleanup.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dtCallDateTimeStart As Date, ByVal dtCallDateTimeEnd As Date) As Integer
        CompanyContactSelect1 = Nothing
        connCompanyContactSelect1 = dsDefault.GetReadOnlyConnection()
        Try
        
        ' filterString is spliced between WHERE and the date condition, so its text must read
        ' correctly there. An unset Filter leaves it Nothing, which VB string concatenation treats
        ' as empty.
        cmCompanyContactSelect1 = connCompanyContactSelect1.GetCommand("SELECT COUNT(*) FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + " (T1.[CompanyContactAnotherCallDateTime] >= @dtCallDateTimeStart and T1.[CompanyContactAnotherCallDateTime] <= @dtCallDateTimeEnd) AND (T1.[CompanyContactInactive] = 0) AND (T1.[CompanyContactCompleted] = 0) ", False) 
        
        ' Parameters are added only when the command has none, so a reused command does not get
        ' duplicates. Values are set by position, so index 0 must stay the start and index 1 the
        ' end.
        If cmCompanyContactSelect1.IDbCommand.Parameters.Count = 0 Then
            cmCompanyContactSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dtCallDateTimeStart", SqlDbType.DateTime))
            cmCompanyContactSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dtCallDateTimeEnd", SqlDbType.DateTime))
        End If
        cmCompanyContactSelect1.SetParameterDateTimeObject(0, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dtCallDateTimeStart))
        cmCompanyContactSelect1.SetParameterDateTimeObject(1, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dtCallDateTimeEnd))
        cmCompanyContactSelect1.ErrorMask = Deklarit.Data.ErrorMask.DekNoRowException
        CompanyContactSelect1 = cmCompanyContactSelect1.FetchData()
        
        ' A NULL count becomes 0.
        If CompanyContactSelect1.IsDBNull(0) Then
            m_RecordCount = 0
        Else
            m_RecordCount = CompanyContactSelect1.GetInt32(0)
        End If

        Finally
            ' The reader and connection are released whether the query succeeds or throws.
            If CompanyContactSelect1 IsNot Nothing Then CompanyContactSelect1.Close()
            dsDefault.CloseConnection(connCompanyContactSelect1)
        End Try
        
        Return m_RecordCount
    End Function
    
    ''' <summary>
    ''' IDataAdapter entry point. A typed DailyExtraCallDataSet is filled directly. Any other
    ''' DataSet gets a temporary typed set filled and merged in, so the caller's set receives the
    ''' CompanyContact table and its rows. Both routes need GetFillParameters to have been called
    ''' and its values set.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IDailyExtraCallDataAdapter.Fill
        DailyExtraCallSet = TryCast(dataSet, DailyExtraCallDataSet)
        If (Not (DailyExtraCallSet) Is Nothing) Then
            Return Fill(DailyExtraCallSet)
        Else
            DailyExtraCallSet = New DailyExtraCallDataSet
            Fill(DailyExtraCallSet)
            dataSet.Merge(DailyExtraCallSet)
            Return 0
        End If
    End Function
            
    
    ''' <summary>
    ''' Same dispatch as Fill(DataSet), for one page of rows.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDailyExtraCallDataAdapter.FillPage
        DailyExtraCallSet = TryCast(dataSet, DailyExtraCallDataSet)
        If (Not (DailyExtraCallSet) Is Nothing) Then
            Return FillPage(DailyExtraCallSet, startRow, maxRows)
        Else
            DailyExtraCallSet = New DailyExtraCallDataSet
            FillPage(DailyExtraCallSet, startRow, maxRows)
            dataSet.Merge(DailyExtraCallSet)
            Return 0
        End If
    End Function
    
    ''' <summary>
    ''' Reads the range from the holders made by GetFillParameters, converting each Value through
    ''' ToString and Date.Parse. Each Value must therefore be a date or text that parses in the
    ''' current culture. Without a prior GetFillParameters call it throws ArgumentException.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DailyExtraCallDataSet) As Integer Implements IDailyExtraCallDataAdapter.Fill
        If (Not (fillDataParameters) Is Nothing) Then
            Fill(dataSet, Date.Parse(fillDataParameters(0).Value.ToString()), Date.Parse(fillDataParameters(1).Value.ToString()))
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function
    
    ''' <summary>
    ''' Same parameter rules as the dateless Fill, passing startRow and maxRows through.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As DailyExtraCallDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDailyExtraCallDataAdapter.FillPage
        If (Not (fillDataParameters) Is Nothing) Then
            FillPage(dataSet, Date.Parse(fillDataParameters(0).Value.ToString()), Date.Parse(fillDataParameters(1).Value.ToString()), startRow, maxRows)
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function
    
    ''' <summary>
    ''' Runs the row query and copies each row into DailyExtraCallSet.CompanyContact. It needs Fill
    ''' or FillPage to have set DailyExtraCallSet, the stored dates and orderString first.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' With a transaction, the query uses that transaction's connection, so it runs within the
        ' caller's transaction.
        If (Not (daCurrentTransaction) Is Nothing) Then
            connCompanyContactSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connCompanyContactSelect2 = dsDefault.GetReadOnlyConnection()
        End If

        ' There are three query shapes. maxRows below 0, as the full Fill passes, uses the plain
        ' query and ignores startRow. maxRows 0 or more with startRow 0 adds TOP maxRows.
        ' Otherwise rows are picked by CompanyContactID: with startRow 20 and maxRows 10, the
        ' innermost TOP 20 takes the first 20 IDs in order, the middle TOP 10 takes the next 10
        ' not among them, and the outer query returns those rows sorted by orderString.
        If (maxRows >= 0) Then
            If (startRow = 0) Then
                scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstName], T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyContactAnotherCallDateTime], T1.[CompanyContactInactive], T1.[CompanyContactCompleted], T1.[CompanyID] FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + " (T1.[CompanyContactAnotherCallDateTime] >= @dtCallDateTimeStart and T1.[CompanyContactAnotherCallDateTime] <= @dtCallDateTimeEnd) AND (T1.[CompanyContactInactive] = 0) AND (T1.[CompanyContactCompleted] = 0)" + orderString + ""
            Else
                scmdbuf = "SELECT T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstName], T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyContactAnotherCallDateTime], T1.[CompanyContactInactive], T1.[CompanyContactCompleted], T1.[CompanyID] FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE T1.[CompanyContactID] IN ( SELECT TOP " + maxRows.ToString() + " T1.[CompanyContactID]  FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + " (T1.[CompanyContactAnotherCallDateTime] >= @dtCallDateTimeStart and T1.[CompanyContactAnotherCallDateTime] <= @dtCallDateTimeEnd) AND (T1.[CompanyContactInactive] = 0) AND (T1.[CompanyContactCompleted] = 0) AND T1.[CompanyContactID] NOT IN ( SELECT TOP " + startRow.ToString() + " T1.[CompanyContactID]  FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + " (T1.[CompanyContactAnotherCallDateTime] >= @dtCallDateTimeStart and T1.[CompanyContactAnotherCallDateTime] <= @dtCallDateTimeEnd) AND (T1.[CompanyContactInactive] = 0) AND (T1.[CompanyContactCompleted] = 0)" + orderString + ")" + orderString + ")" + orderString + ""
            End If
        Else
            scmdbuf = "SELECT T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstName], T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyContactAnotherCallDateTime], T1.[CompanyContactInactive], T1.[CompanyContactCompleted], T1.[CompanyID] FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + " (T1.[CompanyContactAnotherCallDateTime] >= @dtCallDateTimeStart and T1.[CompanyContactAnotherCallDateTime] <= @dtCallDateTimeEnd) AND (T1.[CompanyContactInactive] = 0) AND (T1.[CompanyContactCompleted] = 0)" + orderString + " "
        End If

        cmCompanyContactSelect2 = connCompanyContactSelect2.GetCommand(scmdbuf, False)


        If cmCompanyContactSelect2.IDbCommand.Parameters.Count = 0 Then
            cmCompanyContactSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dtCallDateTimeStart", SqlDbType.DateTime))
            cmCompanyContactSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dtCallDateTimeEnd", SqlDbType.DateTime))
        End If
        ' Binds the stored dates rather than the raw arguments, by the same positions as
        ' GetInternalRecordCount.
        cmCompanyContactSelect2.SetParameterDateTimeObject(0, AV8dtCallD)
        cmCompanyContactSelect2.SetParameterDateTimeObject(1, AV9dtCallD)
        cmCompanyContactSelect2.ErrorMask = Deklarit.Data.ErrorMask.DekNoRowException
        CompanyContactSelect2 = cmCompanyContactSelect2.FetchData()


        ' The loop reads the current row before it calls Read, so it expects FetchData to leave
        ' the reader on the first row with HasMoreRows set. The counter stops it after maxRows
        ' rows. With maxRows -1 the counter never matches, so every row is read.
        Dim m_RowCount As Integer = 0
        While cmCompanyContactSelect2.HasMoreRows() AndAlso Not m_RowCount = maxRows
            m_CompanyName = dsDefault.Db.GetString(CompanyContactSelect2, 0, m__CompanyNameIsNull)
            m_CompanyContactID = dsDefault.Db.GetInt32(CompanyContactSelect2, 1, m__CompanyContactIDIsNull)
            m_CompanyContactFirstName = dsDefault.Db.GetString(CompanyContactSelect2, 2, m__CompanyContactFirstNameIsNull)
            m_CompanyContactLastName = dsDefault.Db.GetString(CompanyContactSelect2, 3, m__CompanyContactLastNameIsNull)
            m_CompanyContactNo = dsDefault.Db.GetString(CompanyContactSelect2, 4, m__CompanyContactNoIsNull)
            m_CompanyContactAnotherCallDateTime = dsDefault.Db.GetDateTime(CompanyContactSelect2, 5, m__CompanyContactAnotherCallDateTimeIsNull)
            m_CompanyContactInactive = dsDefault.Db.GetBoolean(CompanyContactSelect2, 6, m__CompanyContactInactiveIsNull)
            m_CompanyContactCompleted = dsDefault.Db.GetBoolean(CompanyContactSelect2, 7, m__CompanyContactCompletedIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(CompanyContactSelect2, 8, m__CompanyIDIsNull)
            m_CompanyName = dsDefault.Db.GetString(CompanyContactSelect2, 0, m__CompanyNameIsNull)
            ' Each value goes into the new row as DBNull when its null flag is set; IIf evaluates
            ' both branches and returns Object.
            rowCompanyContact = DailyExtraCallSet.CompanyContact.NewCompanyContactRow()
            rowCompanyContact.Item("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
            rowCompanyContact.Item("CompanyContactID") = IIf(m__CompanyContactIDIsNull, Convert.DBNull, m_CompanyContactID)
            rowCompanyContact.Item("CompanyContactFirstName") = IIf(m__CompanyContactFirstNameIsNull, Convert.DBNull, m_CompanyContactFirstName)
            rowCompanyContact.Item("CompanyContactLastName") = IIf(m__CompanyContactLastNameIsNull, Convert.DBNull, m_CompanyContactLastName)
            rowCompanyContact.Item("CompanyContactNo") = IIf(m__CompanyContactNoIsNull, Convert.DBNull, m_CompanyContactNo)
            rowCompanyContact.Item("CompanyContactAnotherCallDateTime") = IIf(m__CompanyContactAnotherCallDateTimeIsNull, Convert.DBNull, m_CompanyContactAnotherCallDateTime)
            rowCompanyContact.Item("CompanyContactInactive") = IIf(m__CompanyContactInactiveIsNull, Convert.DBNull, m_CompanyContactInactive)
            rowCompanyContact.Item("CompanyContactCompleted") = IIf(m__CompanyContactCompletedIsNull, Convert.DBNull, m_CompanyContactCompleted)
            ' The row is accepted right after it is added, so filled rows carry no pending insert
            ' state.
            AddRowCompanycontact()
            m_RowCount = m_RowCount + 1
            cmCompanyContactSelect2.HasMoreRows = CompanyContactSelect2.Read()
        End While
        CompanyContactSelect2.Close()

        dsDefault.CloseConnection(connCompanyContactSelect2)
        ' Leaves a fresh DataStore in dsDefault once the reader and connection are closed.
        Cleanup()
    End Sub
    
    ''' <summary>
    ''' Disposes the current DataStore and builds a new one from Configuration.ConnectionString, so
    ''' dsDefault is not left disposed between calls.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
    End Sub

    
    ''' <summary>
    ''' AcceptChanges after adding marks the row Unchanged, so the DataSet's change tracking does
    ''' not see loaded data as new rows.
    ''' </summary>
    Private Sub AddRowCompanycontact()
        DailyExtraCallSet.CompanyContact.AddCompanyContactRow(rowCompanyContact)
        rowCompanyContact.AcceptChanges()
    End Sub
  
    ''' <summary>
    ''' Keeps the raw condition for the getter and the QueryHelper-processed form that the row
    ''' queries and the count use. The processed form is recomputed only in this setter.
    ''' </summary>
    Public Property Filter() As String Implements IDailyExtraCallDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property
    
    Private Sub Init_order_Companycontact()
        Order = New ArrayList
        
    End Sub
            
    ''' <summary>
    ''' Maps an Attribute to its column expression by its integer value. attributeNames must
    ''' therefore keep the same order and length as the Attribute enum.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(CType(attribute, Integer))
    End Function

    ''' <summary>
    ''' Resets the per-call state before each fill. If no transaction is set, or the set
    ''' transaction's Connection is Nothing, it takes whatever IDbTransaction is stored in the
    ''' thread's "_Deklarit_Transaction" named data slot. An empty slot gives Nothing, and the fill
    ''' then uses its own connection.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        AV8dtCallD = Date.MinValue
        AV9dtCallD = Date.MinValue
        m_RecordCount = 0
        
        scmdbuf = ""

        m__CompanyNameIsNull = False
        m_CompanyName = ""

        m__CompanyContactIDIsNull = False
        m_CompanyContactID = 0

        m__CompanyContactFirstNameIsNull = False
        m_CompanyContactFirstName = ""

        m__CompanyContactLastNameIsNull = False
        m_CompanyContactLastName = ""

        m__CompanyContactNoIsNull = False
        m_CompanyContactNo = ""

        m__CompanyContactAnotherCallDateTimeIsNull = False
        m_CompanyContactAnotherCallDateTime = Date.MinValue

        m__CompanyContactInactiveIsNull = False
        m_CompanyContactInactive = false
        
        m__CompanyContactCompletedIsNull = False
        m_CompanyContactCompleted = false

        m__CompanyIDIsNull = False
        m_CompanyID = 0
        If (Transaction Is Nothing OrElse Transaction.Connection Is Nothing) Then
        Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")),IDbTransaction)
        End If
 
    End Sub
    
    ''' <summary>
    ''' Starts with an empty Order, so orderString is empty until Order changes and a fill rebuilds
    ''' it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        
        Init_order_Companycontact()
        
        orderString = GetOrderString(Order)
        

    End Sub
    ''' <summary>
    ''' Target set for executePrivate's rows, assigned by each Fill or FillPage before the query
    ''' runs.
    ''' </summary>
    Private DailyExtraCallSet As DailyExtraCallDataSet
    Private daCurrentTransaction As IDbTransaction

    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String

    Private orderString As String
    Private orderArray As ArrayList

    ''' <summary>
    ''' Created only by GetFillParameters and Nothing until then.
    ''' </summary>
    Private fillDataParameters() As System.Data.SqlClient.SqlParameter

    Private rowCompanyContact As DailyExtraCallDataSet.CompanyContactRow

    Private resourceManager As ResourceManager
    Private m_RecordCount As Int32
    Private m_CompanyContactID As Int32
    Private m_CompanyID As Int32
    Private scmdbuf As String
    ''' <summary>
    ''' AV8dtCallD and AV9dtCallD hold the start and end after DateTimeUtil.ResetMilliseconds. Fill
    ''' or FillPage sets them, and executePrivate binds them.
    ''' </summary>
    Private AV8dtCallD As DateTime
    Private AV9dtCallD As DateTime
    Private m_CompanyContactAnotherCallDateTime As DateTime
    ''' <summary>
    ''' Null flags filled by the Db getters for each column and read when the row is built.
    ''' </summary>
    Private m__CompanyNameIsNull As Boolean
    Private m__CompanyContactIDIsNull As Boolean

    Private m__CompanyContactFirstNameIsNull As Boolean

    Private m__CompanyContactLastNameIsNull As Boolean

    Private m__CompanyContactNoIsNull As Boolean

    Private m__CompanyContactAnotherCallDateTimeIsNull As Boolean

    Private m__CompanyContactInactiveIsNull As Boolean
    Private m_CompanyContactInactive As Boolean
    Private m__CompanyContactCompletedIsNull As Boolean
    Private m_CompanyContactCompleted As Boolean

    Private m__CompanyIDIsNull As Boolean
    Private m_CompanyName As String

    Private m_CompanyContactFirstName As String

    Private m_CompanyContactLastName As String

    Private m_CompanyContactNo As String


    ''' <summary>
    ''' Each instance builds its own DataStore, and Cleanup replaces it after every fill.
    ''' </summary>
    Dim dsDefault As Deklarit.Data.DataStore = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)

	Dim connCompanyContactSelect1 As Deklarit.Data.ReadOnlyConnection
	Dim cmCompanyContactSelect1 As Deklarit.Data.ReadOnlyCommand
	Dim CompanyContactSelect1 As IDataReader

	Dim connCompanyContactSelect2 As Deklarit.Data.ReadOnlyConnection
	Dim cmCompanyContactSelect2 As Deklarit.Data.ReadOnlyCommand
	Dim CompanyContactSelect2 As IDataReader


	''' <summary>
	''' Column expressions indexed by the Attribute enum's integer value. The eight entries match
	''' the eight members, from T2.[CompanyName] at 0 to T1.[CompanyContactCompleted] at 7.
	''' </summary>
	Private Shared attributeNames As String() = New String() {"T2.[CompanyName]", "T1.[CompanyContactID]", "T1.[CompanyContactFirstName]", "T1.[CompanyContactLastName]", "T1.[CompanyContactNo]", "T1.[CompanyContactAnotherCallDateTime]", "T1.[CompanyContactInactive]", "T1.[CompanyContactCompleted]"}
    
        
    ''' <summary>
    ''' One sort key. The column expression is looked up once in the constructor, so
    ''' OrderAttributeString does not follow later changes to OrderAttributeName.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As DailyExtraCallDataAdapter.Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        Public Sub New(ByVal orderAttributeName As DailyExtraCallDataAdapter.Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = DailyExtraCallDataAdapter.attributeNames(CType(Me.OrderAttributeName, Integer))
        End Sub
        ''' <summary>
        ''' Sorts ascending by default.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As DailyExtraCallDataAdapter.Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = DailyExtraCallDataAdapter.attributeNames(CType(Me.OrderAttributeName, Integer))
        End Sub
    End Class
    
    ''' <summary>
    ''' Sortable columns. Their values index attributeNames, so add or reorder members only together
    ''' with that array.
    ''' </summary>
    Public Enum Attribute
        CompanyName
        CompanyContactID
        CompanyContactFirstName
        CompanyContactLastName
        CompanyContactNo
        CompanyContactAnotherCallDateTime
        CompanyContactInactive
        CompanyContactCompleted
    End Enum

End Class
