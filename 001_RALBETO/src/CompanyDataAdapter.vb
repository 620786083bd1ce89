Public Class CompanyDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter
    Implements ICompanyDataAdapter

    '/// <summary>
    '/// Base DataAdapter Class 
    '/// </summary>
    ' Make data set strongly-typed
    ' Place your own logic inside this generated logic
    Public CompanySet As CompanyDataSet
    ''' <summary>
    ''' Transaction passed to GetReadWriteConnection in Update. When it is still Nothing at
    ''' Initialize time, it is taken from a named thread data slot, so a value assigned through the
    ''' Transaction property takes precedence over the slot.
    ''' </summary>
    Public daCurrentTransaction As System.Data.IDbTransaction
    ''' <summary>
    ''' The one row that every private method reads from or writes to. Fill paths use it as a filter
    ''' carrier: the key or foreign key is set on it before a query, and the fetched values then
    ''' overwrite it. Update points it at each changed row in turn.
    ''' </summary>
    Public rowCompany As CompanyDataSet.CompanyRow
    ''' <summary>
    ''' Parameter array created lazily by GetFillParameters. When it is present,
    ''' Fill(CompanyDataSet) treats the Value of its first entry as a CompanyID and fetches only
    ''' that row instead of the whole table.
    ''' </summary>
    Public fillDataParameters As System.Data.SqlClient.SqlParameter()

    ''' <summary>
    ''' Set to 1 when the latest single-row read or scan step produced a row, and to 0 otherwise.
    ''' FillByCompanyID reports it as its result, and LoadDataCompany keeps looping while it is
    ''' nonzero.
    ''' </summary>
    Private RcdFound18 As Short
    ''' <summary>
    ''' SQL text assembled by the scan methods. It depends on startRow and maxRows, so it is rebuilt
    ''' on every scan rather than kept as a constant.
    ''' </summary>
    Private scmdbuf As String
    ''' <summary>
    ''' True when the row being processed by Update was deleted in the data set; Update then routes
    ''' that row to Delete instead of UpdateCompany.
    ''' </summary>
    Private _Gxremove As Boolean
    ''' <summary>
    ''' Running mismatch flag for CheckOptimisticConcurrencyCompany. Once any compared column
    ''' differs, it stays True through the remaining comparison groups.
    ''' </summary>
    Private _Condition As Boolean
    ''' <summary>
    ''' Data store created anew by InitializeMembers on each public call and disposed by Cleanup.
    ''' Every connection used below is obtained from it.
    ''' </summary>
    Private dsDefault As Deklarit.Data.DataStore
    ''' <summary>
    ''' Source of the message templates used by the exceptions this adapter throws, looked up by
    ''' key: inex, lock, waschg, del and nulldset.
    ''' </summary>
    Private resourceManager As System.Resources.ResourceManager
    ''' <summary>
    ''' Connection, command and reader shared by the four filtered record-count methods for their
    ''' COUNT queries.
    ''' </summary>
    Private connCompanySelect1 As Deklarit.Data.ReadOnlyConnection
    Private cmCompanySelect1 As Deklarit.Data.ReadOnlyCommand
    Private CompanySelect1 As System.Data.IDataReader
    ''' <summary>
    ''' Connection, command and reader for the unfiltered COUNT run by GetInternalRecordCount.
    ''' </summary>
    Private connCompanySelect2 As Deklarit.Data.ReadOnlyConnection
    Private cmCompanySelect2 As Deklarit.Data.ReadOnlyCommand
    Private CompanySelect2 As System.Data.IDataReader
    ''' <summary>
    ''' Read-write connection that Update opens on the current transaction. The concurrency check
    ''' and the insert, update and delete commands all take their commands from it, so they run in
    ''' that one transaction.
    ''' </summary>
    Private connDefault As Deklarit.Data.ReadWriteConnection
    ''' <summary>
    ''' Scan state shared by the scan starters, ScanNextCompany, ScanLoadCompany and ScanEndCompany.
    ''' A starter opens the connection and reader, the next two advance and read them, and
    ''' ScanEndCompany closes them.
    ''' </summary>
    Private connCompanySelect5 As Deklarit.Data.ReadOnlyConnection
    Private cmCompanySelect5 As Deklarit.Data.ReadOnlyCommand
    Private CompanySelect5 As System.Data.IDataReader
    ''' <summary>
    ''' Statement type for the row in hand. ReadRowCompany derives it from the row state, Delete
    ''' forces it to Delete, loading sets it to Select, and AfterConfirmCompany passes it to the
    ''' CompanyUpdating event.
    ''' </summary>
    Private Gx_mode As System.Data.StatementType
    ''' <summary>
    ''' Holds Gx_mode while a method switches it temporarily, so the earlier mode can be restored
    ''' afterwards.
    ''' </summary>
    Private sMode18 As System.Data.StatementType

    ''' <summary>
    ''' One slot per Company column. ReadRowCompany fills each with the value as it was when the row
    ''' was loaded, or with the current value for added rows. CheckOptimisticConcurrencyCompany
    ''' compares these values with the locked database row before an update or delete.
    ''' </summary>
    Private m__CompanyTruckRunNoOriginal As Object
    Private m__CompanyDeliveryPriorityOriginal As Object
    Private m__CompanyTerminalNoOriginal As Object
    Private m__CompanyPricingLevelOriginal As Object
    Private m__CompanyInactiveOriginal As Object
    Private m__CompanyCreditDaysOriginal As Object
    Private m__CompanyEntityOriginal As Object
    Private m__CompanyAddressOriginal As Object
    Private m__CompanyPostalAddressOriginal As Object
    Private m__CompanyWebsiteOriginal As Object
    Private m__CompanyTelOriginal As Object
    Private m__CompanyFaxOriginal As Object
    Private m__CompanyEmailAddressOriginal As Object
    Private m__CompanyCodeOriginal As Object
    Private m__CompanyReferenceCodeOriginal As Object
    Private m__CompanyNoteOriginal As Object
    Private m__CompanyOrderNoteOriginal As Object
    Private m__CompanySalesNoteOriginal As Object
    Private m__CompanyStandingOrderNoOriginal As Object
    Private m__CompanyCustomText1Original As Object
    Private m__CompanyCustomText2Original As Object
    Private m__CompanyCustomText3Original As Object
    Private m__CompanyCustomText4Original As Object
    Private m__CompanyCustomText5Original As Object
    Private m__CompanyRebateOriginal As Object
    Private m__CompanyDiscountOriginal As Object
    Private m__CompanyStatusOriginal As Object
    Private m__HooksOnLoanOriginal As Object
    Private m__CompanyRequiresOrderNoOriginal As Object
    Private m__CompanyNameOriginal As Object
    Private m__CompanyPostcodeOriginal As Object
    Private m__CompanyContactOriginal As Object
    Private m__CompanyEditDateOriginal As Object
    Private m__CompanyStandingOrderNoDateOriginal As Object
    Private m__SuburbIDOriginal As Object
    Private m__CompanyTypeIDOriginal As Object
    Private m__GroupIDOriginal As Object
    Private m__StateIDOriginal As Object

    ''' <summary>
    ''' Raised after the insert, update or delete statement has run for a row, carrying the row and
    ''' its statement type.
    ''' </summary>
    Public Event CompanyUpdated As CompanyUpdateEventHandler
    ''' <summary>
    ''' Raised just before a statement runs, after the foreign-key and concurrency checks have
    ''' passed, so handlers see the row in the state about to be written.
    ''' </summary>
    Public Event CompanyUpdating As CompanyUpdateEventHandler

    ''' <summary>
    ''' Resets all per-call state: a fresh placeholder data set, cleared flags and original-value
    ''' slots (through Initialize), and a new SQL Server data store on the configured connection
    ''' string. Every public method calls this first, because the previous call's Cleanup disposed
    ''' the old store.
    ''' </summary>
    Private Sub InitializeMembers()
        CompanySet = New CompanyDataSet()
        Initialize()
        ' A new store is built on every public call, which pairs with the disposal in Cleanup at
        ' the end of the same call.
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Exposes daCurrentTransaction. Set it before Update so that GetReadWriteConnection receives
    ''' this transaction rather than the one from the thread slot.
    ''' </summary>
    Public Property Transaction() As System.Data.IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal value As System.Data.IDbTransaction)
            daCurrentTransaction = value
        End Set
    End Property

    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            ' Always reports Passthrough whatever a caller assigns, because the setter discards
            ' the value.
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal value As System.Data.MissingMappingAction)
            'setter is not implemented as other tables are not updated
            'from this dataadapter. Therefore there is no need to specify
            'a MissingMappingAction
        End Set
    End Property

    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            ' Always reports Ignore; any value a caller assigns is discarded.
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal value As System.Data.MissingSchemaAction)
            'setter is not implemented as other tables are not updated
            'from this dataadapter. Therefore there is no need to specify
            'a MissingSchemaAction
        End Set
    End Property

    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            ' A new, empty collection is returned on every read, so mappings that a caller adds
            ' are not kept and play no part in Fill or Update.
            Dim tableMappingCollection As New System.Data.Common.DataTableMappingCollection()
            Return tableMappingCollection
        End Get
    End Property

    ''' <summary>
    ''' Does not query the database. It returns the data set's existing tables in an array sized to
    ''' the table count and ignores schemaType. For a set holding only the Company table, the result
    ''' is a one-element array containing that table.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        ' In VB the array bound is the upper index, so Count - 1 yields exactly Count slots. An
        ' empty set gives an upper bound of -1, which is a zero-length array.
        Dim Tables(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(Tables, 0)
        Return Tables
    End Function

    ''' <summary>
    ''' Reads the CompanyID column of the record, converts it with CInt and delegates to the
    ''' key-based Fill, which throws CompanyNotFoundException when no company has that key.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CompanyDataSet, ByVal dataRecord As System.Data.IDataRecord) As Integer
        Return Fill(dataSet, CInt(dataRecord("CompanyID")))
    End Function

    ''' <summary>
    ''' Same as the record overload but takes a DataRow, such as a row of another table that carries
    ''' a CompanyID column.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CompanyDataSet, ByVal dataRecord As System.Data.DataRow) As Integer
        Return Fill(dataSet, CInt(dataRecord("CompanyID")))
    End Function

    ''' <summary>
    ''' Fetches one company by key into the caller's set and reports whether it was found. The key
    ''' travels on a new detached row: GetByPrimaryKey reads the key from it and overwrites the row
    ''' with database values and lookup text, and LoadTableCompany adds the row to the table only on
    ''' a hit.
    ''' </summary>
    Public Overridable Function FillByCompanyID(ByVal dataSet As CompanyDataSet, ByVal companyID As Integer) As Boolean Implements ICompanyDataAdapter.FillByCompanyID
        InitializeMembers()
        CompanySet = dataSet
        rowCompany = CompanySet.Company.NewCompanyRow()
        rowCompany.CompanyID = companyID
        Try
            LoadTableCompany()
            ' AcceptChanges marks the loaded row Unchanged, so a later Update does not treat it as
            ' a new insert.
            dataSet.AcceptChanges()
        Finally
            ' Cleanup runs even when the query throws, so the store opened by InitializeMembers is
            ' always disposed.
            Cleanup()
        End Try
        ' RcdFound18 still holds the outcome of GetByPrimaryKey here, because Cleanup does not
        ' touch it.
        If (RcdFound18 = 0) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Strict variant of FillByCompanyID. A missing key becomes CompanyNotFoundException, whose
    ''' message is the inex template filled with the word Company. The return value is always 0 and
    ''' is not a row count.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CompanyDataSet, ByVal companyID As Integer) As Integer Implements ICompanyDataAdapter.Fill
        If (Not FillByCompanyID(dataSet, companyID)) Then
            Throw New CompanyNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Company"))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Loads either one company or every company. When GetFillParameters has been called and the
    ''' Value of its first parameter assigned, that value is parsed as an Integer and the key-based
    ''' Fill runs, throwing if the company is absent. Otherwise all rows are scanned in CompanyID
    ''' order with no paging.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CompanyDataSet) As Integer Implements ICompanyDataAdapter.Fill
        If (Not fillDataParameters Is Nothing) Then
            ' The caller must assign Value first, and its ToString text has to parse as an
            ' Integer: a value of 42 works, while the text 42.0 makes Integer.Parse throw.
            Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString()))
        Else
            Try
                InitializeMembers()
                CompanySet = dataSet
                ' A startRow of 0 and a maxRows of -1 select the unpaged query and let
                ' LoadDataCompany read until the reader is exhausted.
                LoadChildCompany(0, -1)
                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Loads every company whose StateID equals the argument. The value is placed on a new detached
    ''' row because ScanByStateID takes its query parameter from rowCompany; that same row then
    ''' receives the first fetched company.
    ''' </summary>
    Public Overridable Function FillByStateID(ByVal dataSet As CompanyDataSet, ByVal stateID As Integer) As Integer Implements ICompanyDataAdapter.FillByStateID
        InitializeMembers()
        CompanySet = dataSet
        rowCompany = CompanySet.Company.NewCompanyRow()
        rowCompany.StateID = stateID
        Try
            ' Paging is disabled here with startRow 0 and maxRows -1, so every matching company is
            ' added.
            LoadByStateID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Paged form of FillByStateID. Matches are ordered by CompanyID, the first startRow are
    ''' skipped, and at most maxRows are added. For example, startRow 20 with maxRows 10 loads the
    ''' 21st through 30th matches. A negative maxRows loads all matches and ignores startRow.
    ''' </summary>
    Public Overridable Function FillPageByStateID(ByVal dataSet As CompanyDataSet, ByVal stateID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyDataAdapter.FillPageByStateID
        InitializeMembers()
        CompanySet = dataSet
        rowCompany = CompanySet.Company.NewCompanyRow()
        rowCompany.StateID = stateID
        Try
            LoadByStateID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts the companies in a state without touching any data set. The Finally disposes the
    ''' store even though the count is returned from inside the Try.
    ''' </summary>
    Public Overridable Function GetRecordCountByStateID(ByVal stateID As Integer) As Integer Implements ICompanyDataAdapter.GetRecordCountByStateID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByStateID(stateID)
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Runs SELECT COUNT(*) for the state under NOLOCK, so rows from uncommitted transactions can
    ''' be counted. A null first column is read as 0, and a state with no companies simply yields 0
    ''' from COUNT(*).
    ''' </summary>
    Private Function GetInternalRecordCountByStateID(ByVal stateID As Integer) As Integer
        Dim commandStringCompanySelect1 As String
        Dim countCompanySelect1 As Integer

        connCompanySelect1 = dsDefault.GetReadOnlyConnection()
        commandStringCompanySelect1 = "SELECT COUNT(*) FROM [Company] (NOLOCK) WHERE [StateID] = @StateID "
        cmCompanySelect1 = connCompanySelect1.GetCommand(commandStringCompanySelect1, False)
        ' The parameter is added only when the command has none yet, so a command that already
        ' carries @StateID does not get a second copy.
        If cmCompanySelect1.IDbCommand.Parameters.Count = 0 Then
            cmCompanySelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StateID", System.Data.SqlDbType.Int))
        End If
        ' SetParameter addresses parameters by position, so index 0 must remain the @StateID
        ' parameter added above.
        cmCompanySelect1.SetParameter(0, stateID)
        CompanySelect1 = cmCompanySelect1.FetchData()
        If CompanySelect1.IsDBNull(0) Then
            countCompanySelect1 = 0
        Else
            countCompanySelect1 = CompanySelect1.GetInt32(0)
        End If

        ' The reader and connection are closed here only on the normal path; if a call above
        ' throws, the caller's Finally still disposes the store.
        CompanySelect1.Close()
        dsDefault.CloseConnection(connCompanySelect1)
        Return countCompanySelect1
    End Function

    ''' <summary>
    ''' Loads every company in the given group through the joined scan. Because the Group join is a
    ''' LEFT JOIN, a company whose GroupID has no Group row is still returned.
    ''' </summary>
    Public Overridable Function FillByGroupID(ByVal dataSet As CompanyDataSet, ByVal groupID As Integer) As Integer Implements ICompanyDataAdapter.FillByGroupID
        InitializeMembers()
        CompanySet = dataSet
        rowCompany = CompanySet.Company.NewCompanyRow()
        rowCompany.GroupID = groupID
        Try
            LoadByGroupID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Paged group load. A startRow of 0 with maxRows 5 uses a plain TOP 5; any other startRow uses
    ''' the nested NOT IN form built in ScanByGroupID.
    ''' </summary>
    Public Overridable Function FillPageByGroupID(ByVal dataSet As CompanyDataSet, ByVal groupID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyDataAdapter.FillPageByGroupID
        InitializeMembers()
        CompanySet = dataSet
        rowCompany = CompanySet.Company.NewCompanyRow()
        rowCompany.GroupID = groupID
        Try
            LoadByGroupID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts the companies in a group; the store is disposed in the Finally after the count has
    ''' been read.
    ''' </summary>
    Public Overridable Function GetRecordCountByGroupID(ByVal groupID As Integer) As Integer Implements ICompanyDataAdapter.GetRecordCountByGroupID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByGroupID(groupID)
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Same as the state count but filtered on GroupID. It counts from Company alone, so it can
    ''' exceed the number of rows FillByGroupID returns when some of those companies have no
    ''' matching Suburb or State row to satisfy the scan's inner joins.
    ''' </summary>
    Private Function GetInternalRecordCountByGroupID(ByVal groupID As Integer) As Integer
        Dim commandStringCompanySelect1 As String
        Dim countCompanySelect1 As Integer

        connCompanySelect1 = dsDefault.GetReadOnlyConnection()
        commandStringCompanySelect1 = "SELECT COUNT(*) FROM [Company] (NOLOCK) WHERE [GroupID] = @GroupID "
        cmCompanySelect1 = connCompanySelect1.GetCommand(commandStringCompanySelect1, False)
        If cmCompanySelect1.IDbCommand.Parameters.Count = 0 Then
            cmCompanySelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@GroupID", System.Data.SqlDbType.Int))
        End If
        cmCompanySelect1.SetParameter(0, groupID)
        CompanySelect1 = cmCompanySelect1.FetchData()
        If CompanySelect1.IsDBNull(0) Then
            countCompanySelect1 = 0
        Else
            countCompanySelect1 = CompanySelect1.GetInt32(0)
        End If

        CompanySelect1.Close()
        dsDefault.CloseConnection(connCompanySelect1)
        Return countCompanySelect1
    End Function

    ''' <summary>
    ''' Company type IDs are Short, matching the SmallInt parameter used by ScanByCompanyTypeID.
    ''' </summary>
    Public Overridable Function FillByCompanyTypeID(ByVal dataSet As CompanyDataSet, ByVal companyTypeID As Short) As Integer Implements ICompanyDataAdapter.FillByCompanyTypeID
        InitializeMembers()
        CompanySet = dataSet
        rowCompany = CompanySet.Company.NewCompanyRow()
        rowCompany.CompanyTypeID = companyTypeID
        Try
            LoadByCompanyTypeID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Paged load by company type, using the same startRow and maxRows rules as the other paged
    ''' fills.
    ''' </summary>
    Public Overridable Function FillPageByCompanyTypeID(ByVal dataSet As CompanyDataSet, ByVal companyTypeID As Short, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyDataAdapter.FillPageByCompanyTypeID
        InitializeMembers()
        CompanySet = dataSet
        rowCompany = CompanySet.Company.NewCompanyRow()
        rowCompany.CompanyTypeID = companyTypeID
        Try
            LoadByCompanyTypeID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts the companies of one type, disposing the store afterwards as the other count methods
    ''' do.
    ''' </summary>
    Public Overridable Function GetRecordCountByCompanyTypeID(ByVal companyTypeID As Short) As Integer Implements ICompanyDataAdapter.GetRecordCountByCompanyTypeID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByCompanyTypeID(companyTypeID)
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Counts from Company alone under NOLOCK, so a type whose companies lack a Suburb or State
    ''' match can count more rows than FillByCompanyTypeID loads.
    ''' </summary>
    Private Function GetInternalRecordCountByCompanyTypeID(ByVal companyTypeID As Short) As Integer
        Dim commandStringCompanySelect1 As String
        Dim countCompanySelect1 As Integer

        connCompanySelect1 = dsDefault.GetReadOnlyConnection()
        commandStringCompanySelect1 = "SELECT COUNT(*) FROM [Company] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID "
        cmCompanySelect1 = connCompanySelect1.GetCommand(commandStringCompanySelect1, False)
        If cmCompanySelect1.IDbCommand.Parameters.Count = 0 Then
            ' SmallInt rather than Int because CompanyTypeID is a Short column, as the row
            ' assignments elsewhere in this class read it.
            cmCompanySelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTypeID", System.Data.SqlDbType.SmallInt))
        End If
        cmCompanySelect1.SetParameter(0, companyTypeID)
        CompanySelect1 = cmCompanySelect1.FetchData()
        If CompanySelect1.IsDBNull(0) Then
            countCompanySelect1 = 0
        Else
            countCompanySelect1 = CompanySelect1.GetInt32(0)
        End If

        CompanySelect1.Close()
        dsDefault.CloseConnection(connCompanySelect1)
        Return countCompanySelect1
    End Function

    ''' <summary>
    ''' Loads every company in a suburb. Suburb is an inner join in the scan, so a company whose
    ''' SuburbID matches no Suburb row is not returned.
    ''' </summary>
    Public Overridable Function FillBySuburbID(ByVal dataSet As CompanyDataSet, ByVal suburbID As Integer) As Integer Implements ICompanyDataAdapter.FillBySuburbID
        InitializeMembers()
        CompanySet = dataSet
        rowCompany = CompanySet.Company.NewCompanyRow()
        rowCompany.SuburbID = suburbID
        Try
            LoadBySuburbID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Paged load by suburb, following the same startRow and maxRows rules as FillPageByStateID.
    ''' </summary>
    Public Overridable Function FillPageBySuburbID(ByVal dataSet As CompanyDataSet, ByVal suburbID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyDataAdapter.FillPageBySuburbID
        InitializeMembers()
        CompanySet = dataSet
        rowCompany = CompanySet.Company.NewCompanyRow()
        rowCompany.SuburbID = suburbID
        Try
            LoadBySuburbID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts the companies in a suburb and then disposes the store.
    ''' </summary>
    Public Overridable Function GetRecordCountBySuburbID(ByVal suburbID As Integer) As Integer Implements ICompanyDataAdapter.GetRecordCountBySuburbID
        InitializeMembers()
        Try
            Return GetInternalRecordCountBySuburbID(suburbID)
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Unlike the suburb scan, this count has no joins, so it includes companies whose State row is
    ''' missing.
    ''' </summary>
    Private Function GetInternalRecordCountBySuburbID(ByVal suburbID As Integer) As Integer
        Dim commandStringCompanySelect1 As String
        Dim countCompanySelect1 As Integer

        connCompanySelect1 = dsDefault.GetReadOnlyConnection()
        commandStringCompanySelect1 = "SELECT COUNT(*) FROM [Company] (NOLOCK) WHERE [SuburbID] = @SuburbID "
        cmCompanySelect1 = connCompanySelect1.GetCommand(commandStringCompanySelect1, False)
        If cmCompanySelect1.IDbCommand.Parameters.Count = 0 Then
            cmCompanySelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@SuburbID", System.Data.SqlDbType.Int))
        End If
        cmCompanySelect1.SetParameter(0, suburbID)
        CompanySelect1 = cmCompanySelect1.FetchData()
        If CompanySelect1.IsDBNull(0) Then
            countCompanySelect1 = 0
        Else
            countCompanySelect1 = CompanySelect1.GetInt32(0)
        End If

        CompanySelect1.Close()
        dsDefault.CloseConnection(connCompanySelect1)
        Return countCompanySelect1
    End Function

    ''' <summary>
    ''' IDataAdapter entry point. A CompanyDataSet is filled directly. Any other DataSet gets a
    ''' temporary CompanyDataSet filled with every company, which is then merged in; this adds the
    ''' Company table to that set if the set lacks it. Both paths return 0.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, ICompanyDataAdapter.Fill
        ' TryCast yields Nothing instead of throwing for a plain DataSet, which selects the merge
        ' path below.
        CompanySet = TryCast(dataSet, CompanyDataSet)
        If Not CompanySet Is Nothing Then
            Return Fill(CompanySet)
        Else
            CompanySet = New CompanyDataSet
            Fill(CompanySet)
            ' Merge copies the loaded rows into the caller's set, so the caller works with its own
            ' set rather than the temporary one.
            dataSet.Merge(CompanySet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Pages over the whole table in CompanyID order. For example, startRow 0 with maxRows 25 gives
    ''' the first 25 companies, and startRow 25 with maxRows 25 gives the next 25. The set's Company
    ''' table is not cleared before loading.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As CompanyDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyDataAdapter.FillPage
        InitializeMembers()
        CompanySet = dataSet
        Try
            LoadChildCompany(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts every company, disposing the store in the Finally.
    ''' </summary>
    Public Overridable Function GetRecordCount() As Integer Implements ICompanyDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Counts the Company table without joins or filters; it uses its own connection, command and
    ''' reader fields, separate from the filtered counts.
    ''' </summary>
    Private Function GetInternalRecordCount() As Integer
        Dim commandStringCompanySelect2 As String
        Dim countCompanySelect2 As Integer

        connCompanySelect2 = dsDefault.GetReadOnlyConnection()
        commandStringCompanySelect2 = "SELECT COUNT(*) FROM [Company] (NOLOCK) "
        cmCompanySelect2 = connCompanySelect2.GetCommand(commandStringCompanySelect2, False)
        CompanySelect2 = cmCompanySelect2.FetchData()
        If CompanySelect2.IsDBNull(0) Then
            countCompanySelect2 = 0
        Else
            countCompanySelect2 = CompanySelect2.GetInt32(0)
        End If

        CompanySelect2.Close()
        dsDefault.CloseConnection(connCompanySelect2)
        Return countCompanySelect2
    End Function

    ''' <summary>
    ''' Creates, once, a one-element array holding an Int parameter named CompanyID and caches it in
    ''' fillDataParameters. Later calls return the same array, so a Value the caller assigns to it
    ''' is seen by Fill(CompanyDataSet).
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If (fillDataParameters Is Nothing) Then
            Dim parameterCompanyID As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter("CompanyID", System.Data.SqlDbType.Int)
            Dim parametersfillDataParameters As System.Data.SqlClient.SqlParameter() = {parameterCompanyID}
            fillDataParameters = parametersfillDataParameters
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Writes every changed Company row in one transaction and returns 0. Added rows are inserted,
    ''' deleted rows deleted and modified rows updated, each after its own checks. Any exception
    ''' rolls back all rows written so far and is rethrown, leaving the data set's row states as
    ''' they were, because AcceptChanges runs only after Commit.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update, ICompanyDataAdapter.Update
        ' CType throws InvalidCastException for a DataSet of another type. A Nothing argument
        ' passes through unchanged and reaches the ArgumentException branch below.
        Dim typedSet As CompanyDataSet = CType(dataSet, CompanyDataSet)
        InitializeMembers()
        ' The connection is requested with the current transaction, which is Nothing when neither
        ' the Transaction property nor the thread slot supplied one.
        connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
        CompanySet = typedSet
        If Not CompanySet Is Nothing Then
            Try
                ' Every statement below runs inside this transaction, so a failure on the third of
                ' five changed rows also undoes the first two.
                connDefault.BeginTransaction()

                Dim rowStatus As CompanyDataSet.CompanyRow
                ' Rows are visited in table order, and each one is assigned to rowCompany, because
                ' every helper below reads that field.
                For Each rowStatus In CompanySet.Company
                    rowCompany = rowStatus
                    ' Rows the helper reports as unchanged are skipped, so a set that was just
                    ' loaded and accepted produces no statements.
                    If Deklarit.Data.Helpers.IsRowChanged(rowCompany) Then
                        ' ReadRowCompany must run before the branch: it sets Gx_mode, captures
                        ' original values for the concurrency check and, for a deleted row,
                        ' replaces rowCompany with a readable row.
                        ReadRowCompany()
                        ' Added rows have no original values to compare against, and they are the
                        ' only rows sent to InsertCompany.
                        If rowCompany.RowState = DataRowState.Added Then
                            InsertCompany()
                        Else
                            ' _Gxremove was set in ReadRowCompany from the state of the real row,
                            ' before rowCompany was replaced.
                            If (_Gxremove) Then
                                Delete()
                            Else
                                UpdateCompany()
                            End If
                        End If
                    End If
                Next
                ' Commit comes before AcceptChanges, so the data set keeps its pending changes if
                ' the commit itself fails.
                connDefault.Commit()
                dataSet.AcceptChanges()
            Catch e As System.Exception
                ' Rollback followed by a bare Throw passes the original exception to the caller,
                ' for example CompanyDataChangedException from a concurrency mismatch.
                connDefault.Rollback()
                Throw
            Finally
                Cleanup()
            End Try
        Else
            ' Cleanup is called before the throw because this branch lies outside the Try whose
            ' Finally would otherwise dispose the store.
            Cleanup()
            ' The message text comes from the nulldset resource key.
            Throw New System.ArgumentException(resourceManager.GetString("nulldset"))
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Adds the row to the table only when GetByPrimaryKey found it; otherwise the detached row is
    ''' dropped and the table is unchanged.
    ''' </summary>
    Private Sub LoadTableCompany()
        GetByPrimaryKey()
        If (RcdFound18 = 1) Then
            AddRowCompany()
        End If
    End Sub

    ''' <summary>
    ''' Adds the current scan row, already filled by ScanLoadCompany, to the Company table.
    ''' </summary>
    Private Sub LoadRowCompany()
        AddRowCompany()
    End Sub

    ''' <summary>
    ''' Prepares one changed row for writing. It derives Gx_mode from the row state, normalizes the
    ''' two date columns, copies every column into the original-value fields and records whether the
    ''' row is a deletion.
    ''' </summary>
    Private Sub ReadRowCompany()
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowCompany.RowState)
        ' Deleted rows are skipped because reading or writing their current version throws.
        If rowCompany.RowState <> DataRowState.Deleted Then
            ' Milliseconds are dropped from CompanyEditDate and the time of day from
            ' CompanyStandingOrderNoDate, so the values written match what the concurrency check
            ' compares. For example, 10:15:30.250 becomes 10:15:30.000, and a standing-order value
            ' keeps only its day.
            rowCompany("CompanyEditDate") = Deklarit.Utils.DateTimeUtil.ResetMillisecondsObject(rowCompany("CompanyEditDate"))
            rowCompany("CompanyStandingOrderNoDate") = Deklarit.Utils.DateTimeUtil.ResetTimeObject(rowCompany("CompanyStandingOrderNoDate"))
        End If

        ' Existing rows use the Original version, which holds the values as last loaded or
        ' accepted. Added rows have no Original version, so their current values are copied in the
        ' Else branch instead; inserts skip the concurrency check, so these copies are never
        ' compared.
        If rowCompany.RowState <> DataRowState.Added Then
            m__CompanyTruckRunNoOriginal = rowCompany("CompanyTruckRunNo", DataRowVersion.Original)
            m__CompanyDeliveryPriorityOriginal = rowCompany("CompanyDeliveryPriority", DataRowVersion.Original)
            m__CompanyTerminalNoOriginal = rowCompany("CompanyTerminalNo", DataRowVersion.Original)
            m__CompanyPricingLevelOriginal = rowCompany("CompanyPricingLevel", DataRowVersion.Original)
            m__CompanyInactiveOriginal = rowCompany("CompanyInactive", DataRowVersion.Original)
            m__CompanyCreditDaysOriginal = rowCompany("CompanyCreditDays", DataRowVersion.Original)
            m__CompanyEntityOriginal = rowCompany("CompanyEntity", DataRowVersion.Original)
            m__CompanyAddressOriginal = rowCompany("CompanyAddress", DataRowVersion.Original)
            m__CompanyPostalAddressOriginal = rowCompany("CompanyPostalAddress", DataRowVersion.Original)
            m__CompanyWebsiteOriginal = rowCompany("CompanyWebsite", DataRowVersion.Original)
            m__CompanyTelOriginal = rowCompany("CompanyTel", DataRowVersion.Original)
            m__CompanyFaxOriginal = rowCompany("CompanyFax", DataRowVersion.Original)
            m__CompanyEmailAddressOriginal = rowCompany("CompanyEmailAddress", DataRowVersion.Original)
            m__CompanyCodeOriginal = rowCompany("CompanyCode", DataRowVersion.Original)
            m__CompanyReferenceCodeOriginal = rowCompany("CompanyReferenceCode", DataRowVersion.Original)
            m__CompanyNoteOriginal = rowCompany("CompanyNote", DataRowVersion.Original)
            m__CompanyOrderNoteOriginal = rowCompany("CompanyOrderNote", DataRowVersion.Original)
            m__CompanySalesNoteOriginal = rowCompany("CompanySalesNote", DataRowVersion.Original)
            m__CompanyStandingOrderNoOriginal = rowCompany("CompanyStandingOrderNo", DataRowVersion.Original)
            m__CompanyCustomText1Original = rowCompany("CompanyCustomText1", DataRowVersion.Original)
            m__CompanyCustomText2Original = rowCompany("CompanyCustomText2", DataRowVersion.Original)
            m__CompanyCustomText3Original = rowCompany("CompanyCustomText3", DataRowVersion.Original)
            m__CompanyCustomText4Original = rowCompany("CompanyCustomText4", DataRowVersion.Original)
            m__CompanyCustomText5Original = rowCompany("CompanyCustomText5", DataRowVersion.Original)
            m__CompanyRebateOriginal = rowCompany("CompanyRebate", DataRowVersion.Original)
            m__CompanyDiscountOriginal = rowCompany("CompanyDiscount", DataRowVersion.Original)
            m__CompanyStatusOriginal = rowCompany("CompanyStatus", DataRowVersion.Original)
            m__HooksOnLoanOriginal = rowCompany("HooksOnLoan", DataRowVersion.Original)
            m__CompanyRequiresOrderNoOriginal = rowCompany("CompanyRequiresOrderNo", DataRowVersion.Original)
            m__CompanyNameOriginal = rowCompany("CompanyName", DataRowVersion.Original)
            m__CompanyPostcodeOriginal = rowCompany("CompanyPostcode", DataRowVersion.Original)
            m__CompanyContactOriginal = rowCompany("CompanyContact", DataRowVersion.Original)
            m__CompanyEditDateOriginal = rowCompany("CompanyEditDate", DataRowVersion.Original)
            m__CompanyStandingOrderNoDateOriginal = rowCompany("CompanyStandingOrderNoDate", DataRowVersion.Original)
            m__SuburbIDOriginal = rowCompany("SuburbID", DataRowVersion.Original)
            m__CompanyTypeIDOriginal = rowCompany("CompanyTypeID", DataRowVersion.Original)
            m__GroupIDOriginal = rowCompany("GroupID", DataRowVersion.Original)
            m__StateIDOriginal = rowCompany("StateID", DataRowVersion.Original)
        Else
            m__CompanyTruckRunNoOriginal = rowCompany("CompanyTruckRunNo")
            m__CompanyDeliveryPriorityOriginal = rowCompany("CompanyDeliveryPriority")
            m__CompanyTerminalNoOriginal = rowCompany("CompanyTerminalNo")
            m__CompanyPricingLevelOriginal = rowCompany("CompanyPricingLevel")
            m__CompanyInactiveOriginal = rowCompany("CompanyInactive")
            m__CompanyCreditDaysOriginal = rowCompany("CompanyCreditDays")
            m__CompanyEntityOriginal = rowCompany("CompanyEntity")
            m__CompanyAddressOriginal = rowCompany("CompanyAddress")
            m__CompanyPostalAddressOriginal = rowCompany("CompanyPostalAddress")
            m__CompanyWebsiteOriginal = rowCompany("CompanyWebsite")
            m__CompanyTelOriginal = rowCompany("CompanyTel")
            m__CompanyFaxOriginal = rowCompany("CompanyFax")
            m__CompanyEmailAddressOriginal = rowCompany("CompanyEmailAddress")
            m__CompanyCodeOriginal = rowCompany("CompanyCode")
            m__CompanyReferenceCodeOriginal = rowCompany("CompanyReferenceCode")
            m__CompanyNoteOriginal = rowCompany("CompanyNote")
            m__CompanyOrderNoteOriginal = rowCompany("CompanyOrderNote")
            m__CompanySalesNoteOriginal = rowCompany("CompanySalesNote")
            m__CompanyStandingOrderNoOriginal = rowCompany("CompanyStandingOrderNo")
            m__CompanyCustomText1Original = rowCompany("CompanyCustomText1")
            m__CompanyCustomText2Original = rowCompany("CompanyCustomText2")
            m__CompanyCustomText3Original = rowCompany("CompanyCustomText3")
            m__CompanyCustomText4Original = rowCompany("CompanyCustomText4")
            m__CompanyCustomText5Original = rowCompany("CompanyCustomText5")
            m__CompanyRebateOriginal = rowCompany("CompanyRebate")
            m__CompanyDiscountOriginal = rowCompany("CompanyDiscount")
            m__CompanyStatusOriginal = rowCompany("CompanyStatus")
            m__HooksOnLoanOriginal = rowCompany("HooksOnLoan")
            m__CompanyRequiresOrderNoOriginal = rowCompany("CompanyRequiresOrderNo")
            m__CompanyNameOriginal = rowCompany("CompanyName")
            m__CompanyPostcodeOriginal = rowCompany("CompanyPostcode")
            m__CompanyContactOriginal = rowCompany("CompanyContact")
            m__CompanyEditDateOriginal = rowCompany("CompanyEditDate")
            m__CompanyStandingOrderNoDateOriginal = rowCompany("CompanyStandingOrderNoDate")
            m__SuburbIDOriginal = rowCompany("SuburbID")
            m__CompanyTypeIDOriginal = rowCompany("CompanyTypeID")
            m__GroupIDOriginal = rowCompany("GroupID")
            m__StateIDOriginal = rowCompany("StateID")
        End If

        ' _Gxremove is decided from the real row before rowCompany is replaced below.
        _Gxremove = (rowCompany.RowState = DataRowState.Deleted)
        If _Gxremove Then
            ' A deleted row's values can only be read through its Original version. rowCompany is
            ' therefore replaced with the row returned by CloneOriginalDataRow, and the delete
            ' statement, lookups and events then read from that row while the data set's own row
            ' stays deleted.
            rowCompany = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowCompany), CompanyDataSet.CompanyRow)
        End If
    End Sub

    ''' <summary>
    ''' Fills the descriptive columns of a row loaded by key: SuburbName and SuburbPostcode,
    ''' StateName, CompanyTypeDesc and GroupName, with one query per lookup table. A missing match
    ''' leaves the column as it was rather than throwing. A null CompanyTypeID or GroupID sets its
    ''' text to an empty string without running a query.
    ''' </summary>
    Private Sub LoadCompany()
        Dim commandStringCompanyLoad5 As String
        Dim connCompanyLoad5 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompanyLoad5 As Deklarit.Data.ReadOnlyCommand
        Dim CompanyLoad5 As System.Data.IDataReader

        connCompanyLoad5 = dsDefault.GetReadOnlyConnection()
        commandStringCompanyLoad5 = "SELECT [SuburbName], [SuburbPostcode] FROM [Suburb] (NOLOCK) WHERE [SuburbID] = @SuburbID "
        cmCompanyLoad5 = connCompanyLoad5.GetCommand(commandStringCompanyLoad5, False)
        If cmCompanyLoad5.IDbCommand.Parameters.Count = 0 Then
            cmCompanyLoad5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@SuburbID", System.Data.SqlDbType.Int))
        End If
        ' Uses the SuburbID just read into rowCompany by GetByPrimaryKey, so this method must run
        ' after those assignments.
        cmCompanyLoad5.SetParameter(0, rowCompany("SuburbID"))
        CompanyLoad5 = cmCompanyLoad5.FetchData()
        If cmCompanyLoad5.HasMoreRows Then
            rowCompany("SuburbName") = dsDefault.Db.GetString(CompanyLoad5, 0)
            rowCompany("SuburbPostcode") = dsDefault.Db.GetString(CompanyLoad5, 1)
        End If

        ' Each lookup opens and closes its own read-only connection before the next lookup starts.
        CompanyLoad5.Close()
        dsDefault.CloseConnection(connCompanyLoad5)

        Dim commandStringCompanyLoad6 As String
        Dim connCompanyLoad6 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompanyLoad6 As Deklarit.Data.ReadOnlyCommand
        Dim CompanyLoad6 As System.Data.IDataReader

        connCompanyLoad6 = dsDefault.GetReadOnlyConnection()
        commandStringCompanyLoad6 = "SELECT [StateName] FROM [State] (NOLOCK) WHERE [StateID] = @StateID "
        cmCompanyLoad6 = connCompanyLoad6.GetCommand(commandStringCompanyLoad6, False)
        If cmCompanyLoad6.IDbCommand.Parameters.Count = 0 Then
            cmCompanyLoad6.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StateID", System.Data.SqlDbType.Int))
        End If
        cmCompanyLoad6.SetParameter(0, rowCompany("StateID"))
        CompanyLoad6 = cmCompanyLoad6.FetchData()
        If cmCompanyLoad6.HasMoreRows Then
            rowCompany("StateName") = dsDefault.Db.GetString(CompanyLoad6, 0)
        End If

        CompanyLoad6.Close()
        dsDefault.CloseConnection(connCompanyLoad6)

        ' CompanyTypeID and GroupID may be null, unlike SuburbID and StateID, which are always
        ' queried.
        If Not rowCompany.IsCompanyTypeIDNull Then
            Dim commandStringCompanyLoad7 As String
            Dim connCompanyLoad7 As Deklarit.Data.ReadOnlyConnection
            Dim cmCompanyLoad7 As Deklarit.Data.ReadOnlyCommand
            Dim CompanyLoad7 As System.Data.IDataReader

            connCompanyLoad7 = dsDefault.GetReadOnlyConnection()
            commandStringCompanyLoad7 = "SELECT [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID "
            cmCompanyLoad7 = connCompanyLoad7.GetCommand(commandStringCompanyLoad7, False)
            If cmCompanyLoad7.IDbCommand.Parameters.Count = 0 Then
                cmCompanyLoad7.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTypeID", System.Data.SqlDbType.SmallInt))
            End If
            cmCompanyLoad7.SetParameter(0, rowCompany("CompanyTypeID"))
            CompanyLoad7 = cmCompanyLoad7.FetchData()
            If cmCompanyLoad7.HasMoreRows Then
                rowCompany("CompanyTypeDesc") = dsDefault.Db.GetString(CompanyLoad7, 0)
            End If

            CompanyLoad7.Close()
            dsDefault.CloseConnection(connCompanyLoad7)
        Else
            ' A null type gets an empty description, so the column never keeps stale text from an
            ' earlier row.
            rowCompany("CompanyTypeDesc") = ""
        End If

        If Not rowCompany.IsGroupIDNull Then
            Dim commandStringCompanyLoad8 As String
            Dim connCompanyLoad8 As Deklarit.Data.ReadOnlyConnection
            Dim cmCompanyLoad8 As Deklarit.Data.ReadOnlyCommand
            Dim CompanyLoad8 As System.Data.IDataReader

            connCompanyLoad8 = dsDefault.GetReadOnlyConnection()
            commandStringCompanyLoad8 = "SELECT [GroupName] FROM [Group] (NOLOCK) WHERE [GroupID] = @GroupID "
            cmCompanyLoad8 = connCompanyLoad8.GetCommand(commandStringCompanyLoad8, False)
            If cmCompanyLoad8.IDbCommand.Parameters.Count = 0 Then
                cmCompanyLoad8.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@GroupID", System.Data.SqlDbType.Int))
            End If
            cmCompanyLoad8.SetParameter(0, rowCompany("GroupID"))
            CompanyLoad8 = cmCompanyLoad8.FetchData()
            If cmCompanyLoad8.HasMoreRows Then
                rowCompany("GroupName") = dsDefault.Db.GetString(CompanyLoad8, 0)
            End If

            CompanyLoad8.Close()
            dsDefault.CloseConnection(connCompanyLoad8)
        Else
            rowCompany("GroupName") = ""
        End If
    End Sub

    ''' <summary>
    ''' Validates the row's foreign keys before an insert or update and copies the lookup text into
    ''' the row along the way. Suburb and State must exist. A CompanyTypeID or GroupID may be null,
    ''' which clears its text, or 0, which skips the missing-row error. Any other value without a
    ''' match throws.
    ''' </summary>
    Private Sub CheckExtendedTableCompany()
        Dim commandStringCompany96 As String
        Dim connCompany96 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompany96 As Deklarit.Data.ReadOnlyCommand
        Dim Company96 As System.Data.IDataReader

        connCompany96 = dsDefault.GetReadOnlyConnection()
        commandStringCompany96 = "SELECT [SuburbName], [SuburbPostcode] FROM [Suburb] (NOLOCK) WHERE [SuburbID] = @SuburbID "
        cmCompany96 = connCompany96.GetCommand(commandStringCompany96, False)
        If cmCompany96.IDbCommand.Parameters.Count = 0 Then
            cmCompany96.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@SuburbID", System.Data.SqlDbType.Int))
        End If
        cmCompany96.SetParameter(0, rowCompany("SuburbID"))
        Company96 = cmCompany96.FetchData()
        ' A SuburbID with no Suburb row throws SuburbForeignKeyNotFoundException. The reader and
        ' connection are closed first, because the throw leaves this method.
        If Not cmCompany96.HasMoreRows Then
            Company96.Close()
            dsDefault.CloseConnection(connCompany96)
            Throw New SuburbForeignKeyNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Suburb"))
        End If

        ' Reached only when the suburb exists; its name and postcode are stored on the row that is
        ' about to be written.
        rowCompany("SuburbName") = dsDefault.Db.GetString(Company96, 0)
        rowCompany("SuburbPostcode") = dsDefault.Db.GetString(Company96, 1)
        Company96.Close()
        dsDefault.CloseConnection(connCompany96)

        Dim commandStringCompany97 As String
        Dim connCompany97 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompany97 As Deklarit.Data.ReadOnlyCommand
        Dim Company97 As System.Data.IDataReader

        connCompany97 = dsDefault.GetReadOnlyConnection()
        commandStringCompany97 = "SELECT [StateName] FROM [State] (NOLOCK) WHERE [StateID] = @StateID "
        cmCompany97 = connCompany97.GetCommand(commandStringCompany97, False)
        If cmCompany97.IDbCommand.Parameters.Count = 0 Then
            cmCompany97.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StateID", System.Data.SqlDbType.Int))
        End If
        cmCompany97.SetParameter(0, rowCompany("StateID"))
        Company97 = cmCompany97.FetchData()
        ' A StateID with no State row throws StateForeignKeyNotFoundException, again after closing
        ' the reader and connection.
        If Not cmCompany97.HasMoreRows Then
            Company97.Close()
            dsDefault.CloseConnection(connCompany97)
            Throw New StateForeignKeyNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "State"))
        End If

        rowCompany("StateName") = dsDefault.Db.GetString(Company97, 0)
        Company97.Close()
        dsDefault.CloseConnection(connCompany97)

        ' A null CompanyTypeID needs no check and only has its description cleared.
        If Not rowCompany.IsCompanyTypeIDNull Then
            Dim commandStringCompany98 As String
            Dim connCompany98 As Deklarit.Data.ReadOnlyConnection
            Dim cmCompany98 As Deklarit.Data.ReadOnlyCommand
            Dim Company98 As System.Data.IDataReader

            connCompany98 = dsDefault.GetReadOnlyConnection()
            commandStringCompany98 = "SELECT [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID "
            cmCompany98 = connCompany98.GetCommand(commandStringCompany98, False)
            If cmCompany98.IDbCommand.Parameters.Count = 0 Then
                cmCompany98.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTypeID", System.Data.SqlDbType.SmallInt))
            End If
            cmCompany98.SetParameter(0, rowCompany("CompanyTypeID"))
            Company98 = cmCompany98.FetchData()
            ' Only a non-zero CompanyTypeID without a match throws. For example, CompanyTypeID 7
            ' with no CompanyType row raises CompanyTypeForeignKeyNotFoundException, while 0 does
            ' not.
            If Not cmCompany98.HasMoreRows AndAlso rowCompany.CompanyTypeID <> 0 Then
                Company98.Close()
                dsDefault.CloseConnection(connCompany98)
                Throw New CompanyTypeForeignKeyNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "CompanyType"))
            End If

            rowCompany("CompanyTypeDesc") = dsDefault.Db.GetString(Company98, 0)
            Company98.Close()
            dsDefault.CloseConnection(connCompany98)
        Else
            rowCompany("CompanyTypeDesc") = ""
        End If

        ' A null GroupID needs no check and only has its GroupName cleared.
        If Not rowCompany.IsGroupIDNull Then
            Dim commandStringCompany99 As String
            Dim connCompany99 As Deklarit.Data.ReadOnlyConnection
            Dim cmCompany99 As Deklarit.Data.ReadOnlyCommand
            Dim Company99 As System.Data.IDataReader

            connCompany99 = dsDefault.GetReadOnlyConnection()
            commandStringCompany99 = "SELECT [GroupName] FROM [Group] (NOLOCK) WHERE [GroupID] = @GroupID "
            cmCompany99 = connCompany99.GetCommand(commandStringCompany99, False)
            If cmCompany99.IDbCommand.Parameters.Count = 0 Then
                cmCompany99.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@GroupID", System.Data.SqlDbType.Int))
            End If
            cmCompany99.SetParameter(0, rowCompany("GroupID"))
            Company99 = cmCompany99.FetchData()
            ' Only a non-zero GroupID without a Group row raises GroupForeignKeyNotFoundException;
            ' a GroupID of 0 does not.
            If Not cmCompany99.HasMoreRows AndAlso rowCompany.GroupID <> 0 Then
                Company99.Close()
                dsDefault.CloseConnection(connCompany99)
                Throw New GroupForeignKeyNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Group"))
            End If

            rowCompany("GroupName") = dsDefault.Db.GetString(Company99, 0)
            Company99.Close()
            dsDefault.CloseConnection(connCompany99)
        Else
            rowCompany("GroupName") = ""
        End If
    End Sub

    ''' <summary>
    ''' Reads one Company row by the CompanyID already on rowCompany, copies all 39 selected columns
    ''' into the row, then fills the lookup text through LoadCompany. RcdFound18 ends as 1 on a hit
    ''' and 0 on a miss. On a miss, rowCompany keeps only the values it had before the call.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim commandStringCompany13 As String
        Dim connCompany13 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompany13 As Deklarit.Data.ReadOnlyCommand
        Dim Company13 As System.Data.IDataReader

        connCompany13 = dsDefault.GetReadOnlyConnection()
        ' The NOLOCK hint lets this read see data from uncommitted transactions and avoids waiting
        ' on their locks.
        commandStringCompany13 = "SELECT [CompanyID], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyPricingLevel], [CompanyInactive], [CompanyCreditDays], [CompanyEntity], [CompanyAddress], [CompanyPostalAddress], [CompanyWebsite], [CompanyTel], [CompanyFax], [CompanyEmailAddress], [CompanyCode], [CompanyReferenceCode], [CompanyNote], [CompanyOrderNote], [CompanySalesNote], [CompanyStandingOrderNo], [CompanyCustomText1], [CompanyCustomText2], [CompanyCustomText3], [CompanyCustomText4], [CompanyCustomText5], [CompanyRebate], [CompanyDiscount], [CompanyStatus], [HooksOnLoan], [CompanyRequiresOrderNo], [CompanyName], [CompanyPostcode], [CompanyContact], [CompanyEditDate], [CompanyStandingOrderNoDate], [SuburbID], [CompanyTypeID], [GroupID], [StateID] FROM [Company] (NOLOCK) WHERE [CompanyID] = @CompanyID "
        cmCompany13 = connCompany13.GetCommand(commandStringCompany13, False)
        If cmCompany13.IDbCommand.Parameters.Count = 0 Then
            cmCompany13.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyID", System.Data.SqlDbType.Int))
        End If
        cmCompany13.SetParameter(0, rowCompany("CompanyID"))
        Company13 = cmCompany13.FetchData()
        ' The code reads columns straight after FetchData without calling Read, so HasMoreRows is
        ' what tells whether a row is available.
        If cmCompany13.HasMoreRows Then
            RcdFound18 = 1
            ' Column positions follow the SELECT list, from 0 for CompanyID to 38 for StateID, so
            ' adding a column to the query shifts every later index.
            rowCompany("CompanyID") = dsDefault.Db.GetInt32(Company13, 0)
            rowCompany("CompanyTruckRunNo") = dsDefault.Db.GetInt32(Company13, 1)
            rowCompany("CompanyDeliveryPriority") = dsDefault.Db.GetInt32(Company13, 2)
            rowCompany("CompanyTerminalNo") = dsDefault.Db.GetInt16(Company13, 3)
            rowCompany("CompanyPricingLevel") = dsDefault.Db.GetInt16(Company13, 4)
            rowCompany("CompanyInactive") = dsDefault.Db.GetBoolean(Company13, 5)
            rowCompany("CompanyCreditDays") = dsDefault.Db.GetString(Company13, 6)
            rowCompany("CompanyEntity") = dsDefault.Db.GetString(Company13, 7)
            rowCompany("CompanyAddress") = dsDefault.Db.GetString(Company13, 8)
            rowCompany("CompanyPostalAddress") = dsDefault.Db.GetString(Company13, 9)
            rowCompany("CompanyWebsite") = dsDefault.Db.GetString(Company13, 10)
            rowCompany("CompanyTel") = dsDefault.Db.GetString(Company13, 11)
            rowCompany("CompanyFax") = dsDefault.Db.GetString(Company13, 12)
            rowCompany("CompanyEmailAddress") = dsDefault.Db.GetString(Company13, 13)
            ' CompanyCode is passed through ObjectStringRightTrim on load, so trailing spaces from
            ' the database do not reach the row.
            rowCompany("CompanyCode") = Deklarit.Utils.StringUtil.ObjectStringRightTrim(dsDefault.Db.GetString(Company13, 14))
            rowCompany("CompanyReferenceCode") = dsDefault.Db.GetString(Company13, 15)
            rowCompany("CompanyNote") = dsDefault.Db.GetString(Company13, 16)
            rowCompany("CompanyOrderNote") = dsDefault.Db.GetString(Company13, 17)
            rowCompany("CompanySalesNote") = dsDefault.Db.GetString(Company13, 18)
            rowCompany("CompanyStandingOrderNo") = dsDefault.Db.GetString(Company13, 19)
            rowCompany("CompanyCustomText1") = dsDefault.Db.GetString(Company13, 20)
            rowCompany("CompanyCustomText2") = dsDefault.Db.GetString(Company13, 21)
            rowCompany("CompanyCustomText3") = dsDefault.Db.GetString(Company13, 22)
            rowCompany("CompanyCustomText4") = dsDefault.Db.GetString(Company13, 23)
            rowCompany("CompanyCustomText5") = dsDefault.Db.GetString(Company13, 24)
            rowCompany("CompanyRebate") = dsDefault.Db.GetDecimal(Company13, 25)
            rowCompany("CompanyDiscount") = dsDefault.Db.GetDecimal(Company13, 26)
            rowCompany("CompanyStatus") = dsDefault.Db.GetInt16(Company13, 27)
            rowCompany("HooksOnLoan") = dsDefault.Db.GetInt32(Company13, 28)
            rowCompany("CompanyRequiresOrderNo") = dsDefault.Db.GetBoolean(Company13, 29)
            rowCompany("CompanyName") = dsDefault.Db.GetString(Company13, 30)
            rowCompany("CompanyPostcode") = dsDefault.Db.GetString(Company13, 31)
            rowCompany("CompanyContact") = dsDefault.Db.GetString(Company13, 32)
            rowCompany("CompanyEditDate") = dsDefault.Db.GetDateTime(Company13, 33)
            rowCompany("CompanyStandingOrderNoDate") = dsDefault.Db.GetDateTime(Company13, 34)
            rowCompany("SuburbID") = dsDefault.Db.GetInt32(Company13, 35)
            rowCompany("CompanyTypeID") = dsDefault.Db.GetInt16(Company13, 36)
            rowCompany("GroupID") = dsDefault.Db.GetInt32(Company13, 37)
            rowCompany("StateID") = dsDefault.Db.GetInt32(Company13, 38)
            ' Gx_mode is switched to Select for the lookup pass and restored afterwards from
            ' sMode18.
            sMode18 = Gx_mode
            Gx_mode = System.Data.StatementType.Select
            LoadCompany()
            Gx_mode = sMode18
        Else
            ' A miss leaves the row out of the table, because LoadTableCompany adds it only when
            ' RcdFound18 is 1.
            RcdFound18 = 0
        End If

        Company13.Close()
        dsDefault.CloseConnection(connCompany13)
    End Sub

    ''' <summary>
    ''' Guards updates and deletes against changes made since the row was loaded. The current
    ''' database row is read under UPDLOCK on the transaction's connection, which holds the lock
    ''' until the transaction ends. Each column is then compared with the snapshot taken by
    ''' ReadRowCompany.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyCompany()
        ' Inserts skip the whole check, because an added row has no stored version to compare
        ' against.
        If Not (Gx_mode = System.Data.StatementType.Insert) Then
            Dim commandStringCompany14 As String
            Dim cmCompany14 As Deklarit.Data.ReadWriteCommand
            Dim Company14 As System.Data.IDataReader

            ' Same column list and order as GetByPrimaryKey, so positions 1 to 38 line up with the
            ' comparisons below.
            commandStringCompany14 = "SELECT [CompanyID], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyPricingLevel], [CompanyInactive], [CompanyCreditDays], [CompanyEntity], [CompanyAddress], [CompanyPostalAddress], [CompanyWebsite], [CompanyTel], [CompanyFax], [CompanyEmailAddress], [CompanyCode], [CompanyReferenceCode], [CompanyNote], [CompanyOrderNote], [CompanySalesNote], [CompanyStandingOrderNo], [CompanyCustomText1], [CompanyCustomText2], [CompanyCustomText3], [CompanyCustomText4], [CompanyCustomText5], [CompanyRebate], [CompanyDiscount], [CompanyStatus], [HooksOnLoan], [CompanyRequiresOrderNo], [CompanyName], [CompanyPostcode], [CompanyContact], [CompanyEditDate], [CompanyStandingOrderNoDate], [SuburbID], [CompanyTypeID], [GroupID], [StateID] FROM [Company] (UPDLOCK) WHERE [CompanyID] = @CompanyID "
            ' The command comes from connDefault, not from a read-only connection, so the lock is
            ' taken inside Update's transaction.
            cmCompany14 = connDefault.GetCommand(commandStringCompany14, False)
            If cmCompany14.IDbCommand.Parameters.Count = 0 Then
                cmCompany14.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyID", System.Data.SqlDbType.Int))
            End If
            cmCompany14.SetParameter(0, rowCompany("CompanyID"))
            Company14 = cmCompany14.FetchData()
            ' A lock reported by the command becomes CompanyDataLockedException, with its message
            ' built from the lock template.
            If cmCompany14.Locked Then
                Company14.Close()
                Throw New CompanyDataLockedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "Company"))
            End If

            ' _Condition is cleared here and set by any group that finds a difference. Every later
            ' group starts with Not _Condition, so once the flag is True, Not (False AndAlso ...)
            ' is True at once, and the OrElse skips reading any more columns.
            _Condition = False
            ' First group. If the row no longer exists, HasMoreRows is False, the group is True
            ' without reading any column, and the flag is set. Otherwise a difference in any of
            ' the first five columns sets it. Equals on boxed values also compares type, so a
            ' boxed Short 3 does not equal an Integer 3, which is why Int16 columns are read with
            ' GetInt16.
            If Not (cmCompany14.HasMoreRows AndAlso m__CompanyTruckRunNoOriginal.Equals(dsDefault.Db.GetInt32(Company14, 1)) AndAlso m__CompanyDeliveryPriorityOriginal.Equals(dsDefault.Db.GetInt32(Company14, 2)) AndAlso m__CompanyTerminalNoOriginal.Equals(dsDefault.Db.GetInt16(Company14, 3)) AndAlso m__CompanyPricingLevelOriginal.Equals(dsDefault.Db.GetInt16(Company14, 4))) OrElse Not m__CompanyInactiveOriginal.Equals(dsDefault.Db.GetBoolean(Company14, 5)) Then
                _Condition = True
            End If

            ' String columns are compared through ObjectStringEquals rather than Equals, following
            ' the same accumulate-and-skip pattern as the first group.
            If Not (Not _Condition AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyCreditDaysOriginal, dsDefault.Db.GetString(Company14, 6)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyEntityOriginal, dsDefault.Db.GetString(Company14, 7)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyAddressOriginal, dsDefault.Db.GetString(Company14, 8)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyPostalAddressOriginal, dsDefault.Db.GetString(Company14, 9))) OrElse Not Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyWebsiteOriginal, dsDefault.Db.GetString(Company14, 10)) Then
                _Condition = True
            End If

            ' CompanyCode is right-trimmed on the database side as well, matching the trimmed
            ' value it was loaded with, so padding alone does not count as a change.
            If Not (Not _Condition AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyTelOriginal, dsDefault.Db.GetString(Company14, 11)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyFaxOriginal, dsDefault.Db.GetString(Company14, 12)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyEmailAddressOriginal, dsDefault.Db.GetString(Company14, 13)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyCodeOriginal, Deklarit.Utils.StringUtil.ObjectStringRightTrim(dsDefault.Db.GetString(Company14, 14)))) OrElse Not Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyReferenceCodeOriginal, dsDefault.Db.GetString(Company14, 15)) Then
                _Condition = True
            End If

            If Not (Not _Condition AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyNoteOriginal, dsDefault.Db.GetString(Company14, 16)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyOrderNoteOriginal, dsDefault.Db.GetString(Company14, 17)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanySalesNoteOriginal, dsDefault.Db.GetString(Company14, 18)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyStandingOrderNoOriginal, dsDefault.Db.GetString(Company14, 19))) OrElse Not Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyCustomText1Original, dsDefault.Db.GetString(Company14, 20)) Then
                _Condition = True
            End If

            If Not (Not _Condition AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyCustomText2Original, dsDefault.Db.GetString(Company14, 21)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyCustomText3Original, dsDefault.Db.GetString(Company14, 22)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyCustomText4Original, dsDefault.Db.GetString(Company14, 23)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyCustomText5Original, dsDefault.Db.GetString(Company14, 24))) OrElse Not m__CompanyRebateOriginal.Equals(dsDefault.Db.GetDecimal(Company14, 25)) Then
                _Condition = True
            End If

            If Not (Not _Condition AndAlso m__CompanyDiscountOriginal.Equals(dsDefault.Db.GetDecimal(Company14, 26)) AndAlso m__CompanyStatusOriginal.Equals(dsDefault.Db.GetInt16(Company14, 27)) AndAlso m__HooksOnLoanOriginal.Equals(dsDefault.Db.GetInt32(Company14, 28)) AndAlso m__CompanyRequiresOrderNoOriginal.Equals(dsDefault.Db.GetBoolean(Company14, 29))) OrElse Not Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyNameOriginal, dsDefault.Db.GetString(Company14, 30)) Then
                _Condition = True
            End If

            ' CompanyEditDate is compared including its time, while CompanyStandingOrderNoDate is
            ' compared by date only, matching the normalization applied in ReadRowCompany.
            If Not (Not _Condition AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyPostcodeOriginal, dsDefault.Db.GetString(Company14, 31)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__CompanyContactOriginal, dsDefault.Db.GetString(Company14, 32)) AndAlso Deklarit.Utils.DateTimeUtil.ObjectDateTimeEquals(m__CompanyEditDateOriginal, dsDefault.Db.GetDateTime(Company14, 33)) AndAlso Deklarit.Utils.DateTimeUtil.ObjectDateEquals(m__CompanyStandingOrderNoDateOriginal, dsDefault.Db.GetDateTime(Company14, 34))) OrElse Not m__SuburbIDOriginal.Equals(dsDefault.Db.GetInt32(Company14, 35)) Then
                _Condition = True
            End If

            ' The last group decides. Any earlier mismatch, a missing row, or a difference in
            ' CompanyTypeID, GroupID or StateID throws CompanyDataChangedException. For example,
            ' if the row was loaded with CompanyName A, another user then saved B, and this user
            ' changed only the phone number, the CompanyName comparison fails and the whole Update
            ' is rolled back.
            If Not (Not _Condition AndAlso m__CompanyTypeIDOriginal.Equals(dsDefault.Db.GetInt16(Company14, 36)) AndAlso m__GroupIDOriginal.Equals(dsDefault.Db.GetInt32(Company14, 37))) OrElse Not m__StateIDOriginal.Equals(dsDefault.Db.GetInt32(Company14, 38)) Then
                Company14.Close()
                Throw New CompanyDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "Company"))
            End If

            ' On success only the reader is closed; the update lock stays with the open
            ' transaction until it commits or rolls back.
            Company14.Close()
        End If
    End Sub

    ''' <summary>
    ''' Inserts the added row. Foreign keys are checked and lookup text filled, the concurrency step
    ''' does nothing for inserts, and CompanyUpdating fires. Then the INSERT runs, and the identity
    ''' assigned by SQL Server is written back to the row's CompanyID before CompanyUpdated fires.
    ''' </summary>
    Private Sub InsertCompany()
        CheckExtendedTableCompany()
        CheckOptimisticConcurrencyCompany()
        AfterConfirmCompany()
        'insert
        Dim commandStringCompany15 As String
        Dim cmCompany15 As Deklarit.Data.ReadWriteCommand
        Dim Company15 As System.Data.IDataReader

        ' CompanyID is not in the column list. SCOPE_IDENTITY in the same batch returns the
        ' identity value generated by this insert and ignores identities created by triggers.
        commandStringCompany15 = "INSERT INTO [Company] ([CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyPricingLevel], [CompanyInactive], [CompanyCreditDays], [CompanyEntity], [CompanyAddress], [CompanyPostalAddress], [CompanyWebsite], [CompanyTel], [CompanyFax], [CompanyEmailAddress], [CompanyCode], [CompanyReferenceCode], [CompanyNote], [CompanyOrderNote], [CompanySalesNote], [CompanyStandingOrderNo], [CompanyCustomText1], [CompanyCustomText2], [CompanyCustomText3], [CompanyCustomText4], [CompanyCustomText5], [CompanyRebate], [CompanyDiscount], [CompanyStatus], [HooksOnLoan], [CompanyRequiresOrderNo], [CompanyName], [CompanyPostcode], [CompanyContact], [CompanyEditDate], [CompanyStandingOrderNoDate], [SuburbID], [CompanyTypeID], [GroupID], [StateID]) VALUES (@CompanyTruckRunNo, @CompanyDeliveryPriority, @CompanyTerminalNo, @CompanyPricingLevel, @CompanyInactive, @CompanyCreditDays, @CompanyEntity, @CompanyAddress, @CompanyPostalAddress, @CompanyWebsite, @CompanyTel, @CompanyFax, @CompanyEmailAddress, @CompanyCode, @CompanyReferenceCode, @CompanyNote, @CompanyOrderNote, @CompanySalesNote, @CompanyStandingOrderNo, @CompanyCustomText1, @CompanyCustomText2, @CompanyCustomText3, @CompanyCustomText4, @CompanyCustomText5, @CompanyRebate, @CompanyDiscount, @CompanyStatus, @HooksOnLoan, @CompanyRequiresOrderNo, @CompanyName, @CompanyPostcode, @CompanyContact, @CompanyEditDate, @CompanyStandingOrderNoDate, @SuburbID, @CompanyTypeID, @GroupID, @StateID); SELECT SCOPE_IDENTITY()"
        cmCompany15 = connDefault.GetCommand(commandStringCompany15, False)
        ' Parameters are added in the same order as the VALUES list and set by position below, so
        ' the Add order and the SetParameter indexes 0 to 37 must stay aligned.
        If cmCompany15.IDbCommand.Parameters.Count = 0 Then
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTruckRunNo", System.Data.SqlDbType.Int))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyDeliveryPriority", System.Data.SqlDbType.Int))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTerminalNo", System.Data.SqlDbType.SmallInt))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyPricingLevel", System.Data.SqlDbType.SmallInt))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyInactive", System.Data.SqlDbType.Bit))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCreditDays", System.Data.SqlDbType.VarChar, 50))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyEntity", System.Data.SqlDbType.VarChar, 100))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyAddress", System.Data.SqlDbType.VarChar, 200))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyPostalAddress", System.Data.SqlDbType.VarChar, 200))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyWebsite", System.Data.SqlDbType.VarChar, 80))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTel", System.Data.SqlDbType.VarChar, 50))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyFax", System.Data.SqlDbType.VarChar, 50))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyEmailAddress", System.Data.SqlDbType.VarChar, 250))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCode", System.Data.SqlDbType.VarChar, 20))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyReferenceCode", System.Data.SqlDbType.VarChar, 20))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyNote", System.Data.SqlDbType.VarChar, 200))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyOrderNote", System.Data.SqlDbType.VarChar, 200))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanySalesNote", System.Data.SqlDbType.VarChar, 500))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyStandingOrderNo", System.Data.SqlDbType.VarChar, 20))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCustomText1", System.Data.SqlDbType.VarChar, 200))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCustomText2", System.Data.SqlDbType.VarChar, 200))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCustomText3", System.Data.SqlDbType.VarChar, 200))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCustomText4", System.Data.SqlDbType.VarChar, 200))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCustomText5", System.Data.SqlDbType.VarChar, 200))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyRebate", System.Data.SqlDbType.Decimal))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyDiscount", System.Data.SqlDbType.Decimal))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyStatus", System.Data.SqlDbType.SmallInt))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@HooksOnLoan", System.Data.SqlDbType.Int))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyRequiresOrderNo", System.Data.SqlDbType.Bit))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyName", System.Data.SqlDbType.VarChar, 50))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyPostcode", System.Data.SqlDbType.VarChar, 10))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyContact", System.Data.SqlDbType.VarChar, 50))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyEditDate", System.Data.SqlDbType.DateTime))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyStandingOrderNoDate", System.Data.SqlDbType.DateTime))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@SuburbID", System.Data.SqlDbType.Int))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTypeID", System.Data.SqlDbType.SmallInt))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@GroupID", System.Data.SqlDbType.Int))
            cmCompany15.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StateID", System.Data.SqlDbType.Int))
        End If
        cmCompany15.SetParameter(0, rowCompany("CompanyTruckRunNo"))
        cmCompany15.SetParameter(1, rowCompany("CompanyDeliveryPriority"))
        cmCompany15.SetParameter(2, rowCompany("CompanyTerminalNo"))
        cmCompany15.SetParameter(3, rowCompany("CompanyPricingLevel"))
        cmCompany15.SetParameter(4, rowCompany("CompanyInactive"))
        cmCompany15.SetParameter(5, rowCompany("CompanyCreditDays"))
        cmCompany15.SetParameter(6, rowCompany("CompanyEntity"))
        cmCompany15.SetParameter(7, rowCompany("CompanyAddress"))
        cmCompany15.SetParameter(8, rowCompany("CompanyPostalAddress"))
        cmCompany15.SetParameter(9, rowCompany("CompanyWebsite"))
        cmCompany15.SetParameter(10, rowCompany("CompanyTel"))
        cmCompany15.SetParameter(11, rowCompany("CompanyFax"))
        cmCompany15.SetParameter(12, rowCompany("CompanyEmailAddress"))
        ' CompanyCode is right-trimmed before writing, so a code typed with trailing spaces is
        ' stored without them.
        cmCompany15.SetParameter(13, Deklarit.Utils.StringUtil.ObjectStringRightTrim(rowCompany("CompanyCode")))
        cmCompany15.SetParameter(14, rowCompany("CompanyReferenceCode"))
        cmCompany15.SetParameter(15, rowCompany("CompanyNote"))
        cmCompany15.SetParameter(16, rowCompany("CompanyOrderNote"))
        cmCompany15.SetParameter(17, rowCompany("CompanySalesNote"))
        cmCompany15.SetParameter(18, rowCompany("CompanyStandingOrderNo"))
        cmCompany15.SetParameter(19, rowCompany("CompanyCustomText1"))
        cmCompany15.SetParameter(20, rowCompany("CompanyCustomText2"))
        cmCompany15.SetParameter(21, rowCompany("CompanyCustomText3"))
        cmCompany15.SetParameter(22, rowCompany("CompanyCustomText4"))
        cmCompany15.SetParameter(23, rowCompany("CompanyCustomText5"))
        cmCompany15.SetParameter(24, rowCompany("CompanyRebate"))
        cmCompany15.SetParameter(25, rowCompany("CompanyDiscount"))
        cmCompany15.SetParameter(26, rowCompany("CompanyStatus"))
        cmCompany15.SetParameter(27, rowCompany("HooksOnLoan"))
        cmCompany15.SetParameter(28, rowCompany("CompanyRequiresOrderNo"))
        cmCompany15.SetParameter(29, rowCompany("CompanyName"))
        cmCompany15.SetParameter(30, rowCompany("CompanyPostcode"))
        cmCompany15.SetParameter(31, rowCompany("CompanyContact"))
        ' The two date columns use dedicated setters: CompanyEditDate is sent with its time, and
        ' CompanyStandingOrderNoDate is sent through the date-only setter.
        cmCompany15.SetParameterDateTimeObject(32, rowCompany("CompanyEditDate"))
        cmCompany15.SetParameterDateObject(33, rowCompany("CompanyStandingOrderNoDate"))
        cmCompany15.SetParameter(34, rowCompany("SuburbID"))
        cmCompany15.SetParameter(35, rowCompany("CompanyTypeID"))
        cmCompany15.SetParameter(36, rowCompany("GroupID"))
        cmCompany15.SetParameter(37, rowCompany("StateID"))
        ' FetchData is used rather than ExecuteStmt because the batch returns the SCOPE_IDENTITY
        ' value as a result row.
        Company15 = cmCompany15.FetchData()
        ' SCOPE_IDENTITY returns a numeric value, which is read as Decimal and converted to
        ' Integer. The data set row now carries the database key, for example 1024.
        rowCompany.CompanyID = Convert.ToInt32(Company15.GetDecimal(0))
        Company15.Close()
        If cmCompany15.DupKey Then
            'Duplicate Primary Key
        End If

        ' CompanyUpdated is raised after CompanyID has been assigned, so handlers see the new key.
        OnCompanyUpdated(New CompanyEventArgs(rowCompany, System.Data.StatementType.Insert))
        EndLevelCompany()
    End Sub

    ''' <summary>
    ''' Updates the changed row by key after the same foreign-key, concurrency and CompanyUpdating
    ''' steps as an insert. All 38 data columns are written, not only the changed ones, so the
    ''' concurrency check is what stops another user's edits from being silently replaced.
    ''' </summary>
    Private Sub UpdateCompany()
        CheckExtendedTableCompany()
        ' Update record based on primary key
        CheckOptimisticConcurrencyCompany()
        AfterConfirmCompany()
        Dim commandStringCompany16 As String
        Dim cmCompany16 As Deklarit.Data.ReadWriteCommand

        commandStringCompany16 = "UPDATE [Company] SET [CompanyTruckRunNo]=@CompanyTruckRunNo, [CompanyDeliveryPriority]=@CompanyDeliveryPriority, [CompanyTerminalNo]=@CompanyTerminalNo, [CompanyPricingLevel]=@CompanyPricingLevel, [CompanyInactive]=@CompanyInactive, [CompanyCreditDays]=@CompanyCreditDays, [CompanyEntity]=@CompanyEntity, [CompanyAddress]=@CompanyAddress, [CompanyPostalAddress]=@CompanyPostalAddress, [CompanyWebsite]=@CompanyWebsite, [CompanyTel]=@CompanyTel, [CompanyFax]=@CompanyFax, [CompanyEmailAddress]=@CompanyEmailAddress, [CompanyCode]=@CompanyCode, [CompanyReferenceCode]=@CompanyReferenceCode, [CompanyNote]=@CompanyNote, [CompanyOrderNote]=@CompanyOrderNote, [CompanySalesNote]=@CompanySalesNote, [CompanyStandingOrderNo]=@CompanyStandingOrderNo, [CompanyCustomText1]=@CompanyCustomText1, [CompanyCustomText2]=@CompanyCustomText2, [CompanyCustomText3]=@CompanyCustomText3, [CompanyCustomText4]=@CompanyCustomText4, [CompanyCustomText5]=@CompanyCustomText5, [CompanyRebate]=@CompanyRebate, [CompanyDiscount]=@CompanyDiscount, [CompanyStatus]=@CompanyStatus, [HooksOnLoan]=@HooksOnLoan, [CompanyRequiresOrderNo]=@CompanyRequiresOrderNo, [CompanyName]=@CompanyName, [CompanyPostcode]=@CompanyPostcode, [CompanyContact]=@CompanyContact, [CompanyEditDate]=@CompanyEditDate, [CompanyStandingOrderNoDate]=@CompanyStandingOrderNoDate, [SuburbID]=@SuburbID, [CompanyTypeID]=@CompanyTypeID, [GroupID]=@GroupID, [StateID]=@StateID  WHERE [CompanyID] = @CompanyID"
        cmCompany16 = connDefault.GetCommand(commandStringCompany16, False)
        If cmCompany16.IDbCommand.Parameters.Count = 0 Then
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTruckRunNo", System.Data.SqlDbType.Int))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyDeliveryPriority", System.Data.SqlDbType.Int))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTerminalNo", System.Data.SqlDbType.SmallInt))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyPricingLevel", System.Data.SqlDbType.SmallInt))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyInactive", System.Data.SqlDbType.Bit))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCreditDays", System.Data.SqlDbType.VarChar, 50))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyEntity", System.Data.SqlDbType.VarChar, 100))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyAddress", System.Data.SqlDbType.VarChar, 200))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyPostalAddress", System.Data.SqlDbType.VarChar, 200))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyWebsite", System.Data.SqlDbType.VarChar, 80))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTel", System.Data.SqlDbType.VarChar, 50))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyFax", System.Data.SqlDbType.VarChar, 50))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyEmailAddress", System.Data.SqlDbType.VarChar, 250))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCode", System.Data.SqlDbType.VarChar, 20))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyReferenceCode", System.Data.SqlDbType.VarChar, 20))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyNote", System.Data.SqlDbType.VarChar, 200))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyOrderNote", System.Data.SqlDbType.VarChar, 200))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanySalesNote", System.Data.SqlDbType.VarChar, 500))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyStandingOrderNo", System.Data.SqlDbType.VarChar, 20))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCustomText1", System.Data.SqlDbType.VarChar, 200))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCustomText2", System.Data.SqlDbType.VarChar, 200))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCustomText3", System.Data.SqlDbType.VarChar, 200))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCustomText4", System.Data.SqlDbType.VarChar, 200))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyCustomText5", System.Data.SqlDbType.VarChar, 200))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyRebate", System.Data.SqlDbType.Decimal))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyDiscount", System.Data.SqlDbType.Decimal))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyStatus", System.Data.SqlDbType.SmallInt))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@HooksOnLoan", System.Data.SqlDbType.Int))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyRequiresOrderNo", System.Data.SqlDbType.Bit))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyName", System.Data.SqlDbType.VarChar, 50))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyPostcode", System.Data.SqlDbType.VarChar, 10))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyContact", System.Data.SqlDbType.VarChar, 50))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyEditDate", System.Data.SqlDbType.DateTime))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyStandingOrderNoDate", System.Data.SqlDbType.DateTime))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@SuburbID", System.Data.SqlDbType.Int))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTypeID", System.Data.SqlDbType.SmallInt))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@GroupID", System.Data.SqlDbType.Int))
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StateID", System.Data.SqlDbType.Int))
            ' @CompanyID is added last because the WHERE clause comes last in the statement; it is
            ' set at index 38.
            cmCompany16.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyID", System.Data.SqlDbType.Int))
        End If
        cmCompany16.SetParameter(0, rowCompany("CompanyTruckRunNo"))
        cmCompany16.SetParameter(1, rowCompany("CompanyDeliveryPriority"))
        cmCompany16.SetParameter(2, rowCompany("CompanyTerminalNo"))
        cmCompany16.SetParameter(3, rowCompany("CompanyPricingLevel"))
        cmCompany16.SetParameter(4, rowCompany("CompanyInactive"))
        cmCompany16.SetParameter(5, rowCompany("CompanyCreditDays"))
        cmCompany16.SetParameter(6, rowCompany("CompanyEntity"))
        cmCompany16.SetParameter(7, rowCompany("CompanyAddress"))
        cmCompany16.SetParameter(8, rowCompany("CompanyPostalAddress"))
        cmCompany16.SetParameter(9, rowCompany("CompanyWebsite"))
        cmCompany16.SetParameter(10, rowCompany("CompanyTel"))
        cmCompany16.SetParameter(11, rowCompany("CompanyFax"))
        cmCompany16.SetParameter(12, rowCompany("CompanyEmailAddress"))
        cmCompany16.SetParameter(13, Deklarit.Utils.StringUtil.ObjectStringRightTrim(rowCompany("CompanyCode")))
        cmCompany16.SetParameter(14, rowCompany("CompanyReferenceCode"))
        cmCompany16.SetParameter(15, rowCompany("CompanyNote"))
        cmCompany16.SetParameter(16, rowCompany("CompanyOrderNote"))
        cmCompany16.SetParameter(17, rowCompany("CompanySalesNote"))
        cmCompany16.SetParameter(18, rowCompany("CompanyStandingOrderNo"))
        cmCompany16.SetParameter(19, rowCompany("CompanyCustomText1"))
        cmCompany16.SetParameter(20, rowCompany("CompanyCustomText2"))
        cmCompany16.SetParameter(21, rowCompany("CompanyCustomText3"))
        cmCompany16.SetParameter(22, rowCompany("CompanyCustomText4"))
        cmCompany16.SetParameter(23, rowCompany("CompanyCustomText5"))
        cmCompany16.SetParameter(24, rowCompany("CompanyRebate"))
        cmCompany16.SetParameter(25, rowCompany("CompanyDiscount"))
        cmCompany16.SetParameter(26, rowCompany("CompanyStatus"))
        cmCompany16.SetParameter(27, rowCompany("HooksOnLoan"))
        cmCompany16.SetParameter(28, rowCompany("CompanyRequiresOrderNo"))
        cmCompany16.SetParameter(29, rowCompany("CompanyName"))
        cmCompany16.SetParameter(30, rowCompany("CompanyPostcode"))
        cmCompany16.SetParameter(31, rowCompany("CompanyContact"))
        cmCompany16.SetParameterDateTimeObject(32, rowCompany("CompanyEditDate"))
        cmCompany16.SetParameterDateObject(33, rowCompany("CompanyStandingOrderNoDate"))
        cmCompany16.SetParameter(34, rowCompany("SuburbID"))
        cmCompany16.SetParameter(35, rowCompany("CompanyTypeID"))
        cmCompany16.SetParameter(36, rowCompany("GroupID"))
        cmCompany16.SetParameter(37, rowCompany("StateID"))
        cmCompany16.SetParameter(38, rowCompany("CompanyID"))
        ' ExecuteStmt runs the statement without reading results; the row it targets is the one
        ' locked earlier by the concurrency check.
        cmCompany16.ExecuteStmt()
        ' The event reports Update explicitly, whatever Gx_mode holds.
        OnCompanyUpdated(New CompanyEventArgs(rowCompany, System.Data.StatementType.Update))
        EndLevelCompany()
    End Sub

    ''' <summary>
    ''' Deletes the row by key. The concurrency check locks and compares the database row,
    ''' OnDeleteControlsCompany fills lookup text for the event handlers, and CompanyUpdating fires.
    ''' The DELETE then runs, with foreign-key restriction errors reported through ForeignKeyError
    ''' instead of being raised directly.
    ''' </summary>
    Private Sub Delete()
        ' The mode is forced to Delete whatever the row state produced, so the concurrency check
        ' runs and the Updating event reports a delete.
        Gx_mode = System.Data.StatementType.Delete
        CheckOptimisticConcurrencyCompany()
        OnDeleteControlsCompany()
        AfterConfirmCompany()
        Dim commandStringCompany17 As String
        Dim cmCompany17 As Deklarit.Data.ReadWriteCommand

        commandStringCompany17 = "DELETE FROM [Company]  WHERE [CompanyID] = @CompanyID"
        cmCompany17 = connDefault.GetCommand(commandStringCompany17, False)
        If cmCompany17.IDbCommand.Parameters.Count = 0 Then
            cmCompany17.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyID", System.Data.SqlDbType.Int))
        End If
        ' With this mask the code checks ForeignKeyError after the statement to learn whether
        ' dependent rows blocked the delete.
        cmCompany17.ErrorMask = Deklarit.Data.ErrorMask.FkRestrict
        cmCompany17.SetParameter(0, rowCompany("CompanyID"))
        cmCompany17.ExecuteStmt()
        ' Only after a foreign-key error are the dependent tables queried to name the blocker. If
        ' none of them has a matching row, no exception is raised here and the method continues.
        If cmCompany17.ForeignKeyError Then
            CheckDeleteErrorsCompany()
        End If

        ' CompanyUpdated fires before rowCompany.Delete below, so handlers see the row before it
        ' is marked deleted.
        OnCompanyUpdated(New CompanyEventArgs(rowCompany, System.Data.StatementType.Delete))
        ' Delete is called on rowCompany, which at this point is the row returned by
        ' CloneOriginalDataRow in ReadRowCompany.
        rowCompany.Delete()
        sMode18 = Gx_mode
        Gx_mode = System.Data.StatementType.Delete
        EndLevelCompany()
        Gx_mode = sMode18
    End Sub

    ''' <summary>
    ''' Runs the same lookups as LoadCompany on the row being deleted, so its SuburbName, StateName,
    ''' CompanyTypeDesc and GroupName are filled before the Updating and Updated events. No missing
    ''' lookup throws here.
    ''' </summary>
    Private Sub OnDeleteControlsCompany()
        Dim commandStringCompany88 As String
        Dim connCompany88 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompany88 As Deklarit.Data.ReadOnlyCommand
        Dim Company88 As System.Data.IDataReader

        connCompany88 = dsDefault.GetReadOnlyConnection()
        commandStringCompany88 = "SELECT [SuburbName], [SuburbPostcode] FROM [Suburb] (NOLOCK) WHERE [SuburbID] = @SuburbID "
        cmCompany88 = connCompany88.GetCommand(commandStringCompany88, False)
        If cmCompany88.IDbCommand.Parameters.Count = 0 Then
            cmCompany88.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@SuburbID", System.Data.SqlDbType.Int))
        End If
        cmCompany88.SetParameter(0, rowCompany("SuburbID"))
        Company88 = cmCompany88.FetchData()
        If cmCompany88.HasMoreRows Then
            rowCompany("SuburbName") = dsDefault.Db.GetString(Company88, 0)
            rowCompany("SuburbPostcode") = dsDefault.Db.GetString(Company88, 1)
        End If

        Company88.Close()
        dsDefault.CloseConnection(connCompany88)

        Dim commandStringCompany89 As String
        Dim connCompany89 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompany89 As Deklarit.Data.ReadOnlyCommand
        Dim Company89 As System.Data.IDataReader

        connCompany89 = dsDefault.GetReadOnlyConnection()
        commandStringCompany89 = "SELECT [StateName] FROM [State] (NOLOCK) WHERE [StateID] = @StateID "
        cmCompany89 = connCompany89.GetCommand(commandStringCompany89, False)
        If cmCompany89.IDbCommand.Parameters.Count = 0 Then
            cmCompany89.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StateID", System.Data.SqlDbType.Int))
        End If
        cmCompany89.SetParameter(0, rowCompany("StateID"))
        Company89 = cmCompany89.FetchData()
        If cmCompany89.HasMoreRows Then
            rowCompany("StateName") = dsDefault.Db.GetString(Company89, 0)
        End If

        Company89.Close()
        dsDefault.CloseConnection(connCompany89)

        ' As on the load path, a null type clears its description and a non-null type is looked up
        ' without any existence check.
        If Not rowCompany.IsCompanyTypeIDNull Then
            Dim commandStringCompany90 As String
            Dim connCompany90 As Deklarit.Data.ReadOnlyConnection
            Dim cmCompany90 As Deklarit.Data.ReadOnlyCommand
            Dim Company90 As System.Data.IDataReader

            connCompany90 = dsDefault.GetReadOnlyConnection()
            commandStringCompany90 = "SELECT [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID "
            cmCompany90 = connCompany90.GetCommand(commandStringCompany90, False)
            If cmCompany90.IDbCommand.Parameters.Count = 0 Then
                cmCompany90.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTypeID", System.Data.SqlDbType.SmallInt))
            End If
            cmCompany90.SetParameter(0, rowCompany("CompanyTypeID"))
            Company90 = cmCompany90.FetchData()
            If cmCompany90.HasMoreRows Then
                rowCompany("CompanyTypeDesc") = dsDefault.Db.GetString(Company90, 0)
            End If

            Company90.Close()
            dsDefault.CloseConnection(connCompany90)
        Else
            rowCompany("CompanyTypeDesc") = ""
        End If

        If Not rowCompany.IsGroupIDNull Then
            Dim commandStringCompany91 As String
            Dim connCompany91 As Deklarit.Data.ReadOnlyConnection
            Dim cmCompany91 As Deklarit.Data.ReadOnlyCommand
            Dim Company91 As System.Data.IDataReader

            connCompany91 = dsDefault.GetReadOnlyConnection()
            commandStringCompany91 = "SELECT [GroupName] FROM [Group] (NOLOCK) WHERE [GroupID] = @GroupID "
            cmCompany91 = connCompany91.GetCommand(commandStringCompany91, False)
            If cmCompany91.IDbCommand.Parameters.Count = 0 Then
                cmCompany91.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@GroupID", System.Data.SqlDbType.Int))
            End If
            cmCompany91.SetParameter(0, rowCompany("GroupID"))
            Company91 = cmCompany91.FetchData()
            If cmCompany91.HasMoreRows Then
                rowCompany("GroupName") = dsDefault.Db.GetString(Company91, 0)
            End If

            Company91.Close()
            dsDefault.CloseConnection(connCompany91)
        Else
            rowCompany("GroupName") = ""
        End If
    End Sub

    ''' <summary>
    ''' Finds which dependent table blocked a delete. It checks OrderTemplates, CompanyContact,
    ''' Orders, ProductException and SpecialsCompany in that order and throws the matching
    ''' InvalidDeleteException for the first table that still references the CompanyID. For example,
    ''' a company with both order templates and contacts reports OrderTemplates, because that table
    ''' is checked first.
    ''' </summary>
    Private Sub CheckDeleteErrorsCompany()
        Dim commandStringCompany93 As String
        Dim connCompany93 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompany93 As Deklarit.Data.ReadOnlyCommand
        Dim Company93 As System.Data.IDataReader

        connCompany93 = dsDefault.GetReadOnlyConnection()
        ' Any single referencing row is enough; the query only needs HasMoreRows, not a count.
        commandStringCompany93 = "SELECT [OrderTemplateID] FROM [OrderTemplates] (NOLOCK) WHERE [CompanyID] = @CompanyID "
        cmCompany93 = connCompany93.GetCommand(commandStringCompany93, False)
        If cmCompany93.IDbCommand.Parameters.Count = 0 Then
            cmCompany93.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyID", System.Data.SqlDbType.Int))
        End If
        cmCompany93.SetParameter(0, rowCompany("CompanyID"))
        Company93 = cmCompany93.FetchData()
        If cmCompany93.HasMoreRows Then
            Company93.Close()
            dsDefault.CloseConnection(connCompany93)
            ' String.Format fills the del template with the name of the blocking table.
            Throw New OrderTemplatesInvalidDeleteException(String.Format(resourceManager.GetString("del"), "OrderTemplates"))
        End If

        Company93.Close()
        dsDefault.CloseConnection(connCompany93)

        Dim commandStringCompany92 As String
        Dim connCompany92 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompany92 As Deklarit.Data.ReadOnlyCommand
        Dim Company92 As System.Data.IDataReader

        connCompany92 = dsDefault.GetReadOnlyConnection()
        commandStringCompany92 = "SELECT [CompanyContactID] FROM [CompanyContact] (NOLOCK) WHERE [CompanyID] = @CompanyID "
        cmCompany92 = connCompany92.GetCommand(commandStringCompany92, False)
        If cmCompany92.IDbCommand.Parameters.Count = 0 Then
            cmCompany92.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyID", System.Data.SqlDbType.Int))
        End If
        cmCompany92.SetParameter(0, rowCompany("CompanyID"))
        Company92 = cmCompany92.FetchData()
        If cmCompany92.HasMoreRows Then
            Company92.Close()
            dsDefault.CloseConnection(connCompany92)
            Throw New CompanyContactInvalidDeleteException(String.Format(resourceManager.GetString("del"), "CompanyContact"))
        End If

        Company92.Close()
        dsDefault.CloseConnection(connCompany92)

        Dim commandStringCompany94 As String
        Dim connCompany94 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompany94 As Deklarit.Data.ReadOnlyCommand
        Dim Company94 As System.Data.IDataReader

        connCompany94 = dsDefault.GetReadOnlyConnection()
        ' Orders are checked only after OrderTemplates and CompanyContact have been found clear.
        commandStringCompany94 = "SELECT [OrderID] FROM [Orders] (NOLOCK) WHERE [CompanyID] = @CompanyID "
        cmCompany94 = connCompany94.GetCommand(commandStringCompany94, False)
        If cmCompany94.IDbCommand.Parameters.Count = 0 Then
            cmCompany94.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyID", System.Data.SqlDbType.Int))
        End If
        cmCompany94.SetParameter(0, rowCompany("CompanyID"))
        Company94 = cmCompany94.FetchData()
        If cmCompany94.HasMoreRows Then
            Company94.Close()
            dsDefault.CloseConnection(connCompany94)
            Throw New OrdersInvalidDeleteException(String.Format(resourceManager.GetString("del"), "Orders"))
        End If

        Company94.Close()
        dsDefault.CloseConnection(connCompany94)

        Dim commandStringCompany95 As String
        Dim connCompany95 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompany95 As Deklarit.Data.ReadOnlyCommand
        Dim Company95 As System.Data.IDataReader

        connCompany95 = dsDefault.GetReadOnlyConnection()
        ' ProductException rows are keyed by product and company, and any row with this CompanyID
        ' blocks the delete.
        commandStringCompany95 = "SELECT [ProductID], [CompanyID] FROM [ProductException] (NOLOCK) WHERE [CompanyID] = @CompanyID "
        cmCompany95 = connCompany95.GetCommand(commandStringCompany95, False)
        If cmCompany95.IDbCommand.Parameters.Count = 0 Then
            cmCompany95.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyID", System.Data.SqlDbType.Int))
        End If
        cmCompany95.SetParameter(0, rowCompany("CompanyID"))
        Company95 = cmCompany95.FetchData()
        If cmCompany95.HasMoreRows Then
            Company95.Close()
            dsDefault.CloseConnection(connCompany95)
            Throw New ProductExceptionInvalidDeleteException(String.Format(resourceManager.GetString("del"), "ProductException"))
        End If

        Company95.Close()
        dsDefault.CloseConnection(connCompany95)

        Dim commandStringCompany100 As String
        Dim connCompany100 As Deklarit.Data.ReadOnlyConnection
        Dim cmCompany100 As Deklarit.Data.ReadOnlyCommand
        Dim Company100 As System.Data.IDataReader

        connCompany100 = dsDefault.GetReadOnlyConnection()
        ' SpecialsCompany is the last table checked; if it is clear too, the method returns
        ' without throwing.
        commandStringCompany100 = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] (NOLOCK) WHERE [CompanyID] = @CompanyID "
        cmCompany100 = connCompany100.GetCommand(commandStringCompany100, False)
        If cmCompany100.IDbCommand.Parameters.Count = 0 Then
            cmCompany100.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyID", System.Data.SqlDbType.Int))
        End If
        cmCompany100.SetParameter(0, rowCompany("CompanyID"))
        Company100 = cmCompany100.FetchData()
        If cmCompany100.HasMoreRows Then
            Company100.Close()
            dsDefault.CloseConnection(connCompany100)
            Throw New SpecialsCompanyInvalidDeleteException(String.Format(resourceManager.GetString("del"), "SpecialsCompany"))
        End If

        Company100.Close()
        dsDefault.CloseConnection(connCompany100)
    End Sub

    Private Sub EndLevelCompany()
        If Not (Gx_mode = System.Data.StatementType.Insert) Then

        End If
    End Sub

    ''' <summary>
    ''' Opens the reader for companies in rowCompany's StateID and loads the first row. There are
    ''' three query shapes. A maxRows below 0 returns every match. A startRow of 0 adds TOP maxRows.
    ''' Otherwise the outer query keeps the CompanyIDs in the TOP maxRows of those NOT IN the first
    ''' startRow, all ordered by CompanyID. Suburb and State are inner joins and CompanyType and
    ''' Group are left joins.
    ''' </summary>
    Private Sub ScanByStateID(ByVal startRow As Integer, ByVal maxRows As Integer)
        connCompanySelect5 = dsDefault.GetReadOnlyConnection()

        If Not (maxRows < 0) Then
            If startRow = 0 Then
                ' maxRows and startRow are concatenated into the SQL text as integers; only
                ' StateID is passed as a parameter.
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[StateID] = @StateID ORDER BY T1.[CompanyID]"
            Else
                ' For example, with startRow 10 and maxRows 5, the innermost query picks the first
                ' 10 CompanyIDs in the state, the middle query takes the first 5 of the rest, and
                ' the outer query returns those 5 full rows, which are matches 11 to 15.
                scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[CompanyID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[CompanyID]  FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[StateID] = @StateID AND T1.[CompanyID] NOT IN ( SELECT TOP " & startRow.ToString()
                scmdbuf = scmdbuf & " T1.[CompanyID]  FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[StateID] = @StateID ORDER BY T1.[CompanyID]) ORDER BY T1.[CompanyID]) ORDER BY T1.[CompanyID]"
            End If
        Else
            ' The unpaged shape has no TOP, so maxRows -1 returns every match regardless of
            ' startRow.
            scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[StateID] = @StateID ORDER BY T1.[CompanyID] "
        End If
        cmCompanySelect5 = connCompanySelect5.GetCommand(scmdbuf, False)
        If cmCompanySelect5.IDbCommand.Parameters.Count = 0 Then
            cmCompanySelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@StateID", System.Data.SqlDbType.Int))
        End If
        ' StateID is read from rowCompany, where the caller placed it, before ScanLoadCompany
        ' overwrites the row with the first result.
        cmCompanySelect5.SetParameter(0, rowCompany("StateID"))
        CompanySelect5 = cmCompanySelect5.FetchData()
        ' RcdFound18 is reset so that ScanLoadCompany alone decides whether a first row exists.
        RcdFound18 = 0
        ScanLoadCompany()
    End Sub

    ''' <summary>
    ''' Same three query shapes as ScanByStateID, filtered on GroupID. Since Group is a left join,
    ''' companies in the group are returned even when the Group row itself is missing.
    ''' </summary>
    Private Sub ScanByGroupID(ByVal startRow As Integer, ByVal maxRows As Integer)
        connCompanySelect5 = dsDefault.GetReadOnlyConnection()

        If Not (maxRows < 0) Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[GroupID] = @GroupID ORDER BY T1.[CompanyID]"
            Else
                scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[CompanyID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[CompanyID]  FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[GroupID] = @GroupID AND T1.[CompanyID] NOT IN ( SELECT TOP " & startRow.ToString()
                scmdbuf = scmdbuf & " T1.[CompanyID]  FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[GroupID] = @GroupID ORDER BY T1.[CompanyID]) ORDER BY T1.[CompanyID]) ORDER BY T1.[CompanyID]"
            End If
        Else
            scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[GroupID] = @GroupID ORDER BY T1.[CompanyID] "
        End If
        cmCompanySelect5 = connCompanySelect5.GetCommand(scmdbuf, False)
        If cmCompanySelect5.IDbCommand.Parameters.Count = 0 Then
            cmCompanySelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@GroupID", System.Data.SqlDbType.Int))
        End If
        ' GroupID comes from rowCompany, set by FillByGroupID or FillPageByGroupID before this
        ' scan.
        cmCompanySelect5.SetParameter(0, rowCompany("GroupID"))
        CompanySelect5 = cmCompanySelect5.FetchData()
        RcdFound18 = 0
        ScanLoadCompany()
    End Sub

    ''' <summary>
    ''' Same query shapes, filtered on CompanyTypeID and bound as SmallInt.
    ''' </summary>
    Private Sub ScanByCompanyTypeID(ByVal startRow As Integer, ByVal maxRows As Integer)
        connCompanySelect5 = dsDefault.GetReadOnlyConnection()

        If Not (maxRows < 0) Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[CompanyTypeID] = @CompanyTypeID ORDER BY T1.[CompanyID]"
            Else
                scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[CompanyID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[CompanyID]  FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[CompanyTypeID] = @CompanyTypeID AND T1.[CompanyID] NOT IN ( SELECT TOP " & startRow.ToString()
                scmdbuf = scmdbuf & " T1.[CompanyID]  FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[CompanyTypeID] = @CompanyTypeID ORDER BY T1.[CompanyID]) ORDER BY T1.[CompanyID]) ORDER BY T1.[CompanyID]"
            End If
        Else
            scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[CompanyTypeID] = @CompanyTypeID ORDER BY T1.[CompanyID] "
        End If
        cmCompanySelect5 = connCompanySelect5.GetCommand(scmdbuf, False)
        If cmCompanySelect5.IDbCommand.Parameters.Count = 0 Then
            cmCompanySelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTypeID", System.Data.SqlDbType.SmallInt))
        End If
        cmCompanySelect5.SetParameter(0, rowCompany("CompanyTypeID"))
        CompanySelect5 = cmCompanySelect5.FetchData()
        RcdFound18 = 0
        ScanLoadCompany()
    End Sub

    ''' <summary>
    ''' Same query shapes, filtered on SuburbID. The inner join to Suburb means a company whose
    ''' suburb is missing is never returned here.
    ''' </summary>
    Private Sub ScanBySuburbID(ByVal startRow As Integer, ByVal maxRows As Integer)
        connCompanySelect5 = dsDefault.GetReadOnlyConnection()

        If Not (maxRows < 0) Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[SuburbID] = @SuburbID ORDER BY T1.[CompanyID]"
            Else
                scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[CompanyID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[CompanyID]  FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[SuburbID] = @SuburbID AND T1.[CompanyID] NOT IN ( SELECT TOP " & startRow.ToString()
                scmdbuf = scmdbuf & " T1.[CompanyID]  FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[SuburbID] = @SuburbID ORDER BY T1.[CompanyID]) ORDER BY T1.[CompanyID]) ORDER BY T1.[CompanyID]"
            End If
        Else
            scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[SuburbID] = @SuburbID ORDER BY T1.[CompanyID] "
        End If
        cmCompanySelect5 = connCompanySelect5.GetCommand(scmdbuf, False)
        If cmCompanySelect5.IDbCommand.Parameters.Count = 0 Then
            cmCompanySelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@SuburbID", System.Data.SqlDbType.Int))
        End If
        cmCompanySelect5.SetParameter(0, rowCompany("SuburbID"))
        CompanySelect5 = cmCompanySelect5.FetchData()
        RcdFound18 = 0
        ScanLoadCompany()
    End Sub

    ''' <summary>
    ''' Unfiltered scan over all companies with the same paging shapes, used by Fill and FillPage.
    ''' Its query has no parameter, so no parameter set-up follows.
    ''' </summary>
    Private Sub ScanStartCompany(ByVal startRow As Integer, ByVal maxRows As Integer)
        connCompanySelect5 = dsDefault.GetReadOnlyConnection()

        If Not (maxRows < 0) Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) ORDER BY T1.[CompanyID]"
            Else
                scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[CompanyID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[CompanyID]  FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) WHERE T1.[CompanyID] NOT IN ( SELECT TOP " & startRow.ToString()
                scmdbuf = scmdbuf & " T1.[CompanyID]  FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) ORDER BY T1.[CompanyID]) ORDER BY T1.[CompanyID]) ORDER BY T1.[CompanyID]"
            End If
        Else
            scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyPricingLevel], T1.[CompanyInactive], T1.[CompanyCreditDays], T1.[CompanyEntity], T1.[CompanyAddress], T1.[CompanyPostalAddress], T1.[CompanyWebsite], T1.[CompanyTel], T1.[CompanyFax], T1.[CompanyEmailAddress], T1.[CompanyCode], T1.[CompanyReferenceCode], T1.[CompanyNote], T1.[CompanyOrderNote], T1.[CompanySalesNote], T1.[CompanyStandingOrderNo], T1.[CompanyCustomText1], T1.[CompanyCustomText2], T1.[CompanyCustomText3], T1.[CompanyCustomText4], T1.[CompanyCustomText5], T1.[CompanyRebate], T1.[CompanyDiscount], T1.[CompanyStatus], T1.[HooksOnLoan], T1.[CompanyRequiresOrderNo], T1.[CompanyName], T2.[SuburbName], T2.[SuburbPostcode], T3.[StateName], T1.[CompanyPostcode], T1.[CompanyContact], T4.[CompanyTypeDesc], T5.[GroupName], T1.[CompanyEditDate], T1.[CompanyStandingOrderNoDate], T1.[SuburbID], T1.[CompanyTypeID], T1.[GroupID], T1.[StateID] FROM (((([Company] T1 (NOLOCK) INNER JOIN [Suburb] T2 (NOLOCK) ON T2.[SuburbID] = T1.[SuburbID]) INNER JOIN [State] T3 (NOLOCK) ON T3.[StateID] = T1.[StateID]) LEFT JOIN [CompanyType] T4 (NOLOCK) ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [Group] T5 (NOLOCK) ON T5.[GroupID] = T1.[GroupID]) ORDER BY T1.[CompanyID] "
        End If
        cmCompanySelect5 = connCompanySelect5.GetCommand(scmdbuf, False)
        ' The command is executed without parameters, and the first row, if any, is loaded into
        ' rowCompany by ScanLoadCompany below.
        CompanySelect5 = cmCompanySelect5.FetchData()
        RcdFound18 = 0
        ScanLoadCompany()
    End Sub

    ''' <summary>
    ''' Advances the shared reader, records in HasMoreRows whether a row is there, then loads it
    ''' into rowCompany. At the end of the data RcdFound18 stays 0, which stops the load loop.
    ''' </summary>
    Private Sub ScanNextCompany()
        cmCompanySelect5.HasMoreRows = CompanySelect5.Read()
        RcdFound18 = 0
        ScanLoadCompany()
    End Sub

    ''' <summary>
    ''' Copies the current reader row into rowCompany when HasMoreRows is True and sets RcdFound18
    ''' to 1. Positions follow the joined SELECT: 0 to 30 are Company columns, 31 to 33 Suburb and
    ''' State text, 34 and 35 Company columns again, 36 and 37 type and group text, and 38 to 43
    ''' dates and foreign keys.
    ''' </summary>
    Private Sub ScanLoadCompany()
        Gx_mode = System.Data.StatementType.Select
        If cmCompanySelect5.HasMoreRows Then
            RcdFound18 = 1
            rowCompany("CompanyID") = dsDefault.Db.GetInt32(CompanySelect5, 0)
            rowCompany("CompanyTruckRunNo") = dsDefault.Db.GetInt32(CompanySelect5, 1)
            rowCompany("CompanyDeliveryPriority") = dsDefault.Db.GetInt32(CompanySelect5, 2)
            rowCompany("CompanyTerminalNo") = dsDefault.Db.GetInt16(CompanySelect5, 3)
            rowCompany("CompanyPricingLevel") = dsDefault.Db.GetInt16(CompanySelect5, 4)
            rowCompany("CompanyInactive") = dsDefault.Db.GetBoolean(CompanySelect5, 5)
            rowCompany("CompanyCreditDays") = dsDefault.Db.GetString(CompanySelect5, 6)
            rowCompany("CompanyEntity") = dsDefault.Db.GetString(CompanySelect5, 7)
            rowCompany("CompanyAddress") = dsDefault.Db.GetString(CompanySelect5, 8)
            rowCompany("CompanyPostalAddress") = dsDefault.Db.GetString(CompanySelect5, 9)
            rowCompany("CompanyWebsite") = dsDefault.Db.GetString(CompanySelect5, 10)
            rowCompany("CompanyTel") = dsDefault.Db.GetString(CompanySelect5, 11)
            rowCompany("CompanyFax") = dsDefault.Db.GetString(CompanySelect5, 12)
            rowCompany("CompanyEmailAddress") = dsDefault.Db.GetString(CompanySelect5, 13)
            rowCompany("CompanyCode") = Deklarit.Utils.StringUtil.ObjectStringRightTrim(dsDefault.Db.GetString(CompanySelect5, 14))
            rowCompany("CompanyReferenceCode") = dsDefault.Db.GetString(CompanySelect5, 15)
            rowCompany("CompanyNote") = dsDefault.Db.GetString(CompanySelect5, 16)
            rowCompany("CompanyOrderNote") = dsDefault.Db.GetString(CompanySelect5, 17)
            rowCompany("CompanySalesNote") = dsDefault.Db.GetString(CompanySelect5, 18)
            rowCompany("CompanyStandingOrderNo") = dsDefault.Db.GetString(CompanySelect5, 19)
            rowCompany("CompanyCustomText1") = dsDefault.Db.GetString(CompanySelect5, 20)
            rowCompany("CompanyCustomText2") = dsDefault.Db.GetString(CompanySelect5, 21)
            rowCompany("CompanyCustomText3") = dsDefault.Db.GetString(CompanySelect5, 22)
            rowCompany("CompanyCustomText4") = dsDefault.Db.GetString(CompanySelect5, 23)
            rowCompany("CompanyCustomText5") = dsDefault.Db.GetString(CompanySelect5, 24)
            rowCompany("CompanyRebate") = dsDefault.Db.GetDecimal(CompanySelect5, 25)
            rowCompany("CompanyDiscount") = dsDefault.Db.GetDecimal(CompanySelect5, 26)
            rowCompany("CompanyStatus") = dsDefault.Db.GetInt16(CompanySelect5, 27)
            rowCompany("HooksOnLoan") = dsDefault.Db.GetInt32(CompanySelect5, 28)
            rowCompany("CompanyRequiresOrderNo") = dsDefault.Db.GetBoolean(CompanySelect5, 29)
            rowCompany("CompanyName") = dsDefault.Db.GetString(CompanySelect5, 30)
            ' The descriptive text comes from the joined tables in the same query, so scanned rows
            ' need no separate lookups such as LoadCompany.
            rowCompany("SuburbName") = dsDefault.Db.GetString(CompanySelect5, 31)
            rowCompany("SuburbPostcode") = dsDefault.Db.GetString(CompanySelect5, 32)
            rowCompany("StateName") = dsDefault.Db.GetString(CompanySelect5, 33)
            rowCompany("CompanyPostcode") = dsDefault.Db.GetString(CompanySelect5, 34)
            rowCompany("CompanyContact") = dsDefault.Db.GetString(CompanySelect5, 35)
            rowCompany("CompanyTypeDesc") = dsDefault.Db.GetString(CompanySelect5, 36)
            rowCompany("GroupName") = dsDefault.Db.GetString(CompanySelect5, 37)
            ' The date and foreign-key columns sit at the end of the select list, after the joined
            ' text, so their indexes differ from those in GetByPrimaryKey.
            rowCompany("CompanyEditDate") = dsDefault.Db.GetDateTime(CompanySelect5, 38)
            rowCompany("CompanyStandingOrderNoDate") = dsDefault.Db.GetDateTime(CompanySelect5, 39)
            rowCompany("SuburbID") = dsDefault.Db.GetInt32(CompanySelect5, 40)
            rowCompany("CompanyTypeID") = dsDefault.Db.GetInt16(CompanySelect5, 41)
            rowCompany("GroupID") = dsDefault.Db.GetInt32(CompanySelect5, 42)
            rowCompany("StateID") = dsDefault.Db.GetInt32(CompanySelect5, 43)
            rowCompany("SuburbName") = dsDefault.Db.GetString(CompanySelect5, 31)
            rowCompany("SuburbPostcode") = dsDefault.Db.GetString(CompanySelect5, 32)
            rowCompany("StateName") = dsDefault.Db.GetString(CompanySelect5, 33)
            rowCompany("CompanyTypeDesc") = dsDefault.Db.GetString(CompanySelect5, 36)
            rowCompany("GroupName") = dsDefault.Db.GetString(CompanySelect5, 37)
        End If
    End Sub

    ''' <summary>
    ''' Closes the scan reader and its connection. LoadDataCompany calls it once after the loop,
    ''' whether or not any row was found.
    ''' </summary>
    Private Sub ScanEndCompany()
        CompanySelect5.Close()
        dsDefault.CloseConnection(connCompanySelect5)
    End Sub

    ''' <summary>
    ''' Raises CompanyUpdating with the current row and Gx_mode after the checks and before the SQL
    ''' statement. An exception from a handler therefore stops the write and, inside Update, rolls
    ''' back the transaction.
    ''' </summary>
    Private Sub AfterConfirmCompany()
        OnCompanyUpdating(New CompanyEventArgs(rowCompany, Gx_mode))
    End Sub

    ''' <summary>
    ''' Creates a detached row from the typed table; it joins the table only when AddRowCompany adds
    ''' it.
    ''' </summary>
    Private Sub CreateNewRowCompany()
        rowCompany = CompanySet.Company.NewCompanyRow()
    End Sub

    ''' <summary>
    ''' Loads all companies or one page of them: a new row, the unfiltered scan, then the shared
    ''' load loop.
    ''' </summary>
    Private Sub LoadChildCompany(ByVal startRow As Integer, ByVal maxRows As Integer)
        CreateNewRowCompany()
        ScanStartCompany(startRow, maxRows)
        LoadDataCompany(maxRows)
    End Sub

    ''' <summary>
    ''' Adds scanned rows to the table until the reader is exhausted or maxRows rows have been
    ''' added. BeginLoadData and EndLoadData bracket the loop, suspending notifications, index
    ''' maintenance and constraints while rows are added.
    ''' </summary>
    Private Sub LoadDataCompany(ByVal maxRows As Integer)
        CompanySet.Company.BeginLoadData()
        Dim count As Integer = 0
        If RcdFound18 <> 0 Then
            ScanLoadCompany()
            ' count never equals a negative maxRows, so -1 means no limit, and maxRows 0 adds
            ' nothing. For example, maxRows 2 with five matching rows adds two rows; the third is
            ' read into a new row by ScanNextCompany but never added.
            While RcdFound18 <> 0 AndAlso Not count = maxRows
                count = count + 1
                ' The row is added before a new one is created, because ScanNextCompany writes
                ' into whatever rowCompany refers to.
                LoadRowCompany()
                CreateNewRowCompany()
                ScanNextCompany()
            End While
        End If
        ' Runs even when no row matched, because the scan starter always opened the reader and
        ' connection.
        ScanEndCompany()
        ' EndLoadData turns constraints back on, so a constraint broken by the loaded rows
        ' surfaces here.
        CompanySet.Company.EndLoadData()
    End Sub

    ''' <summary>
    ''' Filtered load by SuburbID. The caller has placed the SuburbID on rowCompany, which the scan
    ''' uses as its parameter and then fills with the first match.
    ''' </summary>
    Private Sub LoadBySuburbID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ScanBySuburbID(startRow, maxRows)
        LoadDataCompany(maxRows)
    End Sub

    ''' <summary>
    ''' Filtered load by CompanyTypeID, using the value the caller placed on rowCompany.
    ''' </summary>
    Private Sub LoadByCompanyTypeID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ScanByCompanyTypeID(startRow, maxRows)
        LoadDataCompany(maxRows)
    End Sub

    ''' <summary>
    ''' Filtered load by GroupID, using the value the caller placed on rowCompany.
    ''' </summary>
    Private Sub LoadByGroupID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ScanByGroupID(startRow, maxRows)
        LoadDataCompany(maxRows)
    End Sub

    ''' <summary>
    ''' Filtered load by StateID, using the value the caller placed on rowCompany.
    ''' </summary>
    Private Sub LoadByStateID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ScanByStateID(startRow, maxRows)
        LoadDataCompany(maxRows)
    End Sub

    ''' <summary>
    ''' Adds rowCompany to the Company table; from then on rowCompany must be replaced before
    ''' another row is read into it.
    ''' </summary>
    Private Sub AddRowCompany()
        CompanySet.Company.AddCompanyRow(rowCompany)
    End Sub

    ' Event definitions for calling attached event handlers (if any)
    Private Sub OnCompanyUpdated(ByVal e As CompanyEventArgs)
        ' RaiseEvent does nothing when no handler is attached; handlers run synchronously on the
        ' calling thread.
        RaiseEvent CompanyUpdated(Me, e)
    End Sub

    Private Sub OnCompanyUpdating(ByVal e As CompanyEventArgs)
        ' Called through AfterConfirmCompany, so it fires for inserts, updates and deletes alike.
        RaiseEvent CompanyUpdating(Me, e)
    End Sub

    ''' <summary>
    ''' Disposes the data store created by InitializeMembers. Every public method runs this in a
    ''' Finally or just before throwing, so each later database call must begin with
    ''' InitializeMembers, as every public method here does.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Resets the per-call fields: the found flag, the delete flag, the concurrency flag, the SQL
    ''' buffer, and every original-value slot, which holds a placeholder Object until ReadRowCompany
    ''' fills it.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance

        RcdFound18 = 0
        _Gxremove = False
        ' A new Object is a placeholder that equals no column value, so a slot that was never
        ' filled would not pass a concurrency comparison.
        m__CompanyTruckRunNoOriginal = New Object()
        m__CompanyDeliveryPriorityOriginal = New Object()
        m__CompanyTerminalNoOriginal = New Object()
        m__CompanyPricingLevelOriginal = New Object()
        m__CompanyInactiveOriginal = New Object()
        m__CompanyCreditDaysOriginal = New Object()
        m__CompanyEntityOriginal = New Object()
        m__CompanyAddressOriginal = New Object()
        m__CompanyPostalAddressOriginal = New Object()
        m__CompanyWebsiteOriginal = New Object()
        m__CompanyTelOriginal = New Object()
        m__CompanyFaxOriginal = New Object()
        m__CompanyEmailAddressOriginal = New Object()
        m__CompanyCodeOriginal = New Object()
        m__CompanyReferenceCodeOriginal = New Object()
        m__CompanyNoteOriginal = New Object()
        m__CompanyOrderNoteOriginal = New Object()
        m__CompanySalesNoteOriginal = New Object()
        m__CompanyStandingOrderNoOriginal = New Object()
        m__CompanyCustomText1Original = New Object()
        m__CompanyCustomText2Original = New Object()
        m__CompanyCustomText3Original = New Object()
        m__CompanyCustomText4Original = New Object()
        m__CompanyCustomText5Original = New Object()
        m__CompanyRebateOriginal = New Object()
        m__CompanyDiscountOriginal = New Object()
        m__CompanyStatusOriginal = New Object()
        m__HooksOnLoanOriginal = New Object()
        m__CompanyRequiresOrderNoOriginal = New Object()
        m__CompanyNameOriginal = New Object()
        m__CompanyPostcodeOriginal = New Object()
        m__CompanyContactOriginal = New Object()
        m__CompanyEditDateOriginal = New Object()
        m__CompanyStandingOrderNoDateOriginal = New Object()
        m__SuburbIDOriginal = New Object()
        m__CompanyTypeIDOriginal = New Object()
        m__GroupIDOriginal = New Object()
        m__StateIDOriginal = New Object()
        _Condition = False
        scmdbuf = ""
        ' Check if the data adapter is being used with ADO.NET Transaction support
        If Transaction Is Nothing Then
            ' The thread slot is consulted only when no transaction has been set, so an explicit
            ' Transaction value takes precedence. The slot's content is cast to IDbTransaction and
            ' may be Nothing.
            Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If
    End Sub

    ''' <summary>
    ''' Event data for CompanyUpdating and CompanyUpdated: the row being written and the statement
    ''' type. For deletes, the row is the one returned by CloneOriginalDataRow in ReadRowCompany.
    ''' </summary>
    Public Class CompanyEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Public fields behind the StatementType and Row properties; the constructor sets both.
        ''' </summary>
        Public _statementType As System.Data.StatementType
        Public _dataRow As CompanyDataSet.CompanyRow

        Public Sub New(ByVal dataRow As CompanyDataSet.CompanyRow, ByVal rowStatementType As System.Data.StatementType)
            _dataRow = dataRow
            _statementType = rowStatementType
        End Sub

        ''' <summary>
        ''' Read-only, so handlers cannot alter the statement type reported for the row.
        ''' </summary>
        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property

        ''' <summary>
        ''' Settable, but the adapter creates new arguments for each event and never reads this
        ''' back, so replacing the row here does not change what is written.
        ''' </summary>
        Public Property Row() As CompanyDataSet.CompanyRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As CompanyDataSet.CompanyRow)
                _dataRow = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Thrown by Fill(dataSet, companyID) and the record-based overloads when no company has the
    ''' requested key.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyNotFoundException
        Inherits Deklarit.DataNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        ''' <summary>
        ''' Protected serialization constructor, which goes with the Serializable attribute so the
        ''' exception can be rebuilt when it is deserialized, for example across an
        ''' application-domain boundary.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown by CheckExtendedTableCompany when the row's SuburbID has no Suburb row, aborting the
    ''' insert or update and, through Update, the whole transaction.
    ''' </summary>
    <Serializable()> _
    Public Class SuburbForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown by CheckExtendedTableCompany when the row's StateID has no State row.
    ''' </summary>
    <Serializable()> _
    Public Class StateForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown by CheckExtendedTableCompany for a non-null, non-zero CompanyTypeID with no
    ''' CompanyType row.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyTypeForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown by CheckExtendedTableCompany for a non-null, non-zero GroupID with no Group row.
    ''' </summary>
    <Serializable()> _
    Public Class GroupForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown by CheckOptimisticConcurrencyCompany when the command reports the Company row as
    ''' locked.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyDataLockedException
        Inherits Deklarit.DataLockedException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown by CheckOptimisticConcurrencyCompany when the database row is missing or any column
    ''' differs from the values captured at load time.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyDataChangedException
        Inherits Deklarit.DataChangedException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown by CheckDeleteErrorsCompany when OrderTemplates rows still reference the company.
    ''' </summary>
    <Serializable()> _
    Public Class OrderTemplatesInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown when CompanyContact rows still reference the company and no OrderTemplates row does.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyContactInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown when Orders rows still reference the company and the two tables checked earlier are
    ''' clear.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown when ProductException rows still reference the company and the tables checked earlier
    ''' are clear.
    ''' </summary>
    <Serializable()> _
    Public Class ProductExceptionInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown when SpecialsCompany rows still reference the company, the last table
    ''' CheckDeleteErrorsCompany checks.
    ''' </summary>
    <Serializable()> _
    Public Class SpecialsCompanyInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Signature shared by CompanyUpdating and CompanyUpdated; sender is the adapter that raised
    ''' the event.
    ''' </summary>
    Public Delegate Sub CompanyUpdateEventHandler(ByVal sender As Object, ByVal e As CompanyEventArgs)

End Class
