Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization
Imports System.Threading
Imports Deklarit.Data

Partial Public Class EmployeeDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter
    Implements RALBETO.IEmployeeDataAdapter

    ''' <summary>
    ''' Loads Employee rows from SQL Server into an EmployeeDataSet and writes that dataset's
    ''' changes back, behind the IDataAdapter contract plus fills by key, by SecurityLevelID or by
    ''' EmployeePositionID, paged fills and record counts. Each public entry point first calls
    ''' InitializeMembers to reset the per-call fields and build a fresh DataStore, and calls
    ''' Cleanup in a Finally block to dispose that store. Reads run a scan that copies reader
    ''' columns into the shared rowEmployee and appends it to EmployeeSet.Employee. Update walks the
    ''' changed rows inside one transaction, checks foreign keys and optimistic concurrency, and
    ''' raises EmployeeUpdating before and EmployeeUpdated after each write. All working state sits
    ''' in instance fields, so overlapping calls on one instance would share it.
    ''' </summary>
    Private Sub InitializeMembers()

        ' Callers that fill a dataset they were handed overwrite this new set right after calling
        ' InitializeMembers, so it only survives in the count methods, which never touch it.
        EmployeeSet = New EmployeeDataSet
        ' Initialize runs before the store is built because it only resets fields and may adopt a
        ' thread-level transaction, which Update later passes to GetReadWriteConnection.
        Initialize()

        ' A new DataStore is created per call and disposed in Cleanup, so any helper that uses
        ' dsDefault is only valid between InitializeMembers and Cleanup.
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)

    End Sub 'InitializeMembers

    ''' <summary>
    ''' Update hands this transaction to GetReadWriteConnection. When it is Nothing, or its
    ''' Connection is Nothing, Initialize replaces it with whatever is stored in the thread's named
    ''' data slot.
    ''' </summary>
    Property Transaction() As System.Data.IDbTransaction
        Get
            Return daCurrentTransaction
        End Get

        Set(ByVal Value As System.Data.IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Passthrough, and the empty setter discards any value assigned.
    ''' </summary>
    Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Ignore, and the empty setter discards any value assigned.
    ''' </summary>
    Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set
        End Set
    End Property

    ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            ' Each read builds a new empty collection, and nothing in this adapter consults table
            ' mappings.
            Dim tmls As New System.Data.Common.DataTableMappingCollection
            Return tmls
        End Get
    End Property

    ''' <summary>
    ''' Runs no query and ignores schemaType; it returns the tables already in dataSet. With no
    ''' tables the array bound is -1, so a zero-length array comes back.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As DataTable() Implements System.Data.IDataAdapter.FillSchema

        Dim aTable(dataSet.Tables.Count - 1) As DataTable

        dataSet.Tables.CopyTo(aTable, 0)

        Return aTable
    End Function 'FillSchema

    ''' <summary>
    ''' Takes the key from the record's EmployeeID column. A DBNull there makes CType throw
    ''' InvalidCastException, and a key with no row makes the integer overload throw
    ''' EmployeeNotFoundException.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As EmployeeDataSet, ByVal dataRecord As IDataRecord) As Integer

        Return Fill(dataSet, CType(dataRecord![EmployeeID], Integer))

    End Function 'Fill

    ''' <summary>
    ''' Same as the IDataRecord overload, except the key is read from the row's current EmployeeID
    ''' value.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As EmployeeDataSet, ByVal dataRecord As DataRow) As Integer

        Return Fill(dataSet, CType(dataRecord![EmployeeID], Integer))

    End Function 'Fill

    ''' <summary>
    ''' Fill an EmployeeDataSet with the values from a row in the Employee table.
    ''' </summary>
    ''' <param name="dataSet">The EmployeeDataSet to be filled.</param>
    ''' <param name="employeeID">employeeID Parameter.</param>
    ''' <returns>False if nothing is fetched</returns>
    Public Overridable Function FillByEmployeeID(ByVal dataSet As EmployeeDataSet, ByVal employeeID As Integer) As Boolean Implements IEmployeeDataAdapter.FillByEmployeeID

        ' This must come before the assignment below, because InitializeMembers replaces
        ' EmployeeSet with a new empty set.
        InitializeMembers()

        Me.EmployeeSet = dataSet

        ' The new row is never attached at this point. It only carries the key for
        ' GetByPrimaryKey, and LoadTableEmployee adds it to the table only when a record was
        ' found.
        rowEmployee = EmployeeSet.Employee.NewEmployeeRow()

        rowEmployee.EmployeeID = employeeID

        Try
            LoadTableEmployee()

            ' AcceptChanges on the whole dataset marks the fetched row Unchanged, so a later
            ' Update will not insert it again. It also commits any other edits the caller had
            ' pending in the same dataset.
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        ' GetByPrimaryKey sets RcdFound10. Because it is a field, it still holds the lookup result
        ' after Cleanup has disposed the store.
        If (RcdFound10 = 0) Then

            Return False

        End If

        Return True

    End Function 'FillByEmployeeID

    ''' <summary>
    ''' Fill an EmployeeDataSet with the values from a row in the Employee table.
    ''' </summary>
    ''' <param name="dataSet">The EmployeeDataSet to be filled.</param>
    ''' <param name="employeeID">employeeID Parameter.</param>
    ''' <returns>Always 0</returns>
    Public Overridable Overloads Function Fill(ByVal dataSet As EmployeeDataSet, ByVal employeeID As Integer) As Integer Implements IEmployeeDataAdapter.Fill

        ' Example: if the Employee table has no row with ID 42, FillByEmployeeID returns False and
        ' this throws, using the "inex" resource text formatted with "Employee".
        If (FillByEmployeeID(dataSet, employeeID) = False) Then
            Throw New EmployeeDataAdapter.EmployeeNotFoundException (String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Employee"))
        End If

        Return 0

    End Function 'Fill

    ''' <summary>
    ''' Fill an EmployeeDataSet with the values from rows in the Employee table.
    ''' </summary>
    ''' <param name="dataSet">The EmployeeDataSet to be filled.</param>
    ''' <returns>Always 0</returns>
    Public Overridable Overloads Function Fill(ByVal dataSet As EmployeeDataSet) As Integer Implements IEmployeeDataAdapter.Fill

        ' fillDataParameters is non-null once GetFillParameters has been called, or after it has
        ' been assigned directly. From then on this overload fetches by key, so the first
        ' parameter's Value must already hold text that Int32.Parse accepts.
        If (Not (fillDataParameters) Is Nothing) Then
            Fill(dataSet, System.Int32.Parse(fillDataParameters(0).Value.ToString))
        Else
            Try
                InitializeMembers()

                Me.EmployeeSet = dataSet

                ' Passing startRow 0 and maxRows -1 selects the unpaged query with no TOP, and the
                ' counter in LoadDataEmployee never equals -1, so every Employee row that joins to
                ' an EmployeePosition is loaded.
                LoadChildEmployee(0, -1)

                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If
        Return 0

    End Function 'Fill
    ''' <summary>
    ''' Fill an EmployeeDataSet with the values from rows in the Employee table.
    ''' </summary>
    ''' <param name="dataSet">The EmployeeDataSet to be filled.</param>
    ''' <param name="securityLevelID">securityLevelID Parameter.</param>
    ''' <returns>Always 0</returns>
    Public Overridable Overloads Function FillBySecurityLevelID(ByVal dataSet As EmployeeDataSet, ByVal securityLevelID As Integer) As Integer Implements IEmployeeDataAdapter.FillBySecurityLevelID

        InitializeMembers()

        Me.EmployeeSet = dataSet

        rowEmployee = EmployeeSet.Employee.NewEmployeeRow()

        ' rowEmployee also serves as the parameter source: ScanBySecurityLevelID reads
        ' SecurityLevelID from it, so it has to be set before the scan. The first fetched record
        ' then overwrites this same row.
        rowEmployee.SecurityLevelID = securityLevelID

        Try
            ' A maxRows of -1 means no TOP clause and no counter limit, so all matching rows are
            ' loaded.
            LoadBySecurityLevelID(0, -1)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0
    End Function 'FillBySecurityLevelID

    ''' <summary>
    ''' Fills a dataset with the selected page of Employee records.
    ''' </summary>
    ''' <param name="dataSet">The EmployeeDataSet to be filled.</param>
    ''' <param name="securityLevelID">The value of securityLevelID.</param>
    ''' <param name="startRow">The starting record to be returned from the SELECT statement.</param>
    ''' <param name="maxRows">The maximum number of records to be returned from the SELECT statement.</param>
    ''' <returns>Always zero.</returns>
    Public Overridable Overloads Function FillPageBySecurityLevelID(ByVal dataSet As EmployeeDataSet, ByVal securityLevelID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeeDataAdapter.FillPageBySecurityLevelID

        InitializeMembers()

        Me.EmployeeSet = dataSet

        rowEmployee = EmployeeSet.Employee.NewEmployeeRow()

        rowEmployee.SecurityLevelID = securityLevelID

        Try
            ' Example: startRow 20 and maxRows 10 skip the first 20 EmployeeIDs in ascending order
            ' and load the next 10. When maxRows is negative, startRow is ignored and every match
            ' is loaded.
            LoadBySecurityLevelID(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0
    End Function 'Fillpage By SecurityLevelID

    ''' <summary>
    ''' Returns the record count by SecurityLevelID 
    ''' </summary>
    ''' <param name="securityLevelID">The value of securityLevelID.</param>
    ''' <returns>The record count</returns>
    Public Overridable Overloads Function GetRecordCountBySecurityLevelID(ByVal securityLevelID As Integer) As Integer Implements IEmployeeDataAdapter.GetRecordCountBySecurityLevelID

        ' The store is needed only for the count query. EmployeeSet is left as the empty set
        ' InitializeMembers created.
        InitializeMembers()

        Try
            Return GetInternalRecordCountBySecurityLevelID(securityLevelID)
        Finally
            Cleanup()
        End Try

    End Function

    Private Function GetInternalRecordCountBySecurityLevelID(ByVal securityLevelID As Integer) As Integer
        ' Uses the Select1 connection, command and reader fields. The query counts Employee rows
        ' without the EmployeePosition join used by the fill queries, so an employee whose
        ' position has no EmployeePosition row is counted here but never filled.
        connEmployeeSelect1 = dsDefault.GetReadOnlyConnection()
        ' NOLOCK reads without taking shared locks, so the count can include uncommitted changes
        ' made by other transactions.
        cmEmployeeSelect1 = connEmployeeSelect1.GetCommand("SELECT COUNT(*) FROM [Employee] (NOLOCK) WHERE [SecurityLevelID] = @SecurityLevelID ", False)
        ' The parameter is added only when the command has none, so a command object handed back
        ' again keeps a single parameter for SetParameter to fill by position.
        If cmEmployeeSelect1.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect1.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@SecurityLevelID", SqlDbType.Int))
        End If

        cmEmployeeSelect1.SetParameter(0, securityLevelID)

        EmployeeSelect1 = cmEmployeeSelect1.FetchData()
        Dim returnValue As Integer
        ' A DBNull result is mapped to 0 before GetInt32 is called.
        If EmployeeSelect1.IsDBNull(0) Then
            returnValue = 0
        Else
            returnValue = EmployeeSelect1.GetInt32(0)
        End If
        ' The reader is closed before its connection is handed back to the store.
        EmployeeSelect1.Close()

        dsDefault.CloseConnection(connEmployeeSelect1)

        Return returnValue
    End Function

    ''' <summary>
    ''' Fill an EmployeeDataSet with the values from rows in the Employee table.
    ''' </summary>
    ''' <param name="dataSet">The EmployeeDataSet to be filled.</param>
    ''' <param name="employeePositionID">employeePositionID Parameter.</param>
    ''' <returns>Always 0</returns>
    Public Overridable Overloads Function FillByEmployeePositionID(ByVal dataSet As EmployeeDataSet, ByVal employeePositionID As Integer) As Integer Implements IEmployeeDataAdapter.FillByEmployeePositionID

        InitializeMembers()

        Me.EmployeeSet = dataSet

        rowEmployee = EmployeeSet.Employee.NewEmployeeRow()

        ' ScanByEmployeePositionID reads the filter value from this row, so it must be set before
        ' the scan starts.
        rowEmployee.EmployeePositionID = employeePositionID

        Try
            ' startRow 0 and maxRows -1 load every employee with this EmployeePositionID.
            LoadByEmployeePositionID(0, -1)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0
    End Function 'FillByEmployeePositionID

    ''' <summary>
    ''' Fills a dataset with the selected page of Employee records.
    ''' </summary>
    ''' <param name="dataSet">The EmployeeDataSet to be filled.</param>
    ''' <param name="employeePositionID">The value of employeePositionID.</param>
    ''' <param name="startRow">The starting record to be returned from the SELECT statement.</param>
    ''' <param name="maxRows">The maximum number of records to be returned from the SELECT statement.</param>
    ''' <returns>Always zero.</returns>
    Public Overridable Overloads Function FillPageByEmployeePositionID(ByVal dataSet As EmployeeDataSet, ByVal employeePositionID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeeDataAdapter.FillPageByEmployeePositionID

        InitializeMembers()

        Me.EmployeeSet = dataSet

        rowEmployee = EmployeeSet.Employee.NewEmployeeRow()

        rowEmployee.EmployeePositionID = employeePositionID

        Try
            ' The same paging rules as FillPageBySecurityLevelID apply: the first startRow IDs are
            ' skipped and at most maxRows rows are loaded, and a negative maxRows loads
            ' everything.
            LoadByEmployeePositionID(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0
    End Function 'Fillpage By EmployeePositionID

    ''' <summary>
    ''' Returns the record count by EmployeePositionID 
    ''' </summary>
    ''' <param name="employeePositionID">The value of employeePositionID.</param>
    ''' <returns>The record count</returns>
    Public Overridable Overloads Function GetRecordCountByEmployeePositionID(ByVal employeePositionID As Integer) As Integer Implements IEmployeeDataAdapter.GetRecordCountByEmployeePositionID

        InitializeMembers()

        Try
            Return GetInternalRecordCountByEmployeePositionID(employeePositionID)
        Finally
            Cleanup()
        End Try

    End Function

    Private Function GetInternalRecordCountByEmployeePositionID(ByVal employeePositionID As Integer) As Integer
        ' Shares the Select1 fields with the SecurityLevelID count. Like that count, it has no
        ' join to EmployeePosition, so it can exceed the number of rows the matching fill loads.
        connEmployeeSelect1 = dsDefault.GetReadOnlyConnection()
        cmEmployeeSelect1 = connEmployeeSelect1.GetCommand("SELECT COUNT(*) FROM [Employee] (NOLOCK) WHERE [EmployeePositionID] = @EmployeePositionID ", False)
        If cmEmployeeSelect1.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect1.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeePositionID", SqlDbType.Int))
        End If

        cmEmployeeSelect1.SetParameter(0, employeePositionID)

        EmployeeSelect1 = cmEmployeeSelect1.FetchData()
        Dim returnValue As Integer
        If EmployeeSelect1.IsDBNull(0) Then
            returnValue = 0
        Else
            returnValue = EmployeeSelect1.GetInt32(0)
        End If
        EmployeeSelect1.Close()

        dsDefault.CloseConnection(connEmployeeSelect1)

        Return returnValue
    End Function

    ''' <summary>
    ''' A typed EmployeeDataSet is filled directly. Any other DataSet gets a new EmployeeDataSet
    ''' filled and merged into it. Both branches return 0, because the typed Fill always returns 0.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IEmployeeDataAdapter.Fill

        ' TryCast gives Nothing instead of throwing when dataSet is not an EmployeeDataSet, and
        ' that Nothing selects the merge branch below.
        Me.EmployeeSet = TryCast(dataSet, EmployeeDataSet)

        If Not (Me.EmployeeSet Is Nothing) Then
            Return Fill(Me.EmployeeSet)
        Else
            Me.EmployeeSet = New EmployeeDataSet
            Fill(Me.EmployeeSet)
            ' DataSet.Merge adds the Employee table and its columns to the caller's dataset when
            ' they are missing there, then copies in the rows.
            dataSet.Merge(Me.EmployeeSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Fills a dataset with the selected page of Employee records.
    ''' </summary>
    ''' <param name="dataSet">The EmployeeDataSet to be filled.</param>
    ''' <param name="startRow">The starting record to be returned from the SELECT statement.</param>
    ''' <param name="maxRows">The maximum number of records to be returned from the SELECT statement.</param>
    ''' <returns>Always zero.</returns>
    Public Overridable Overloads Function FillPage(ByVal dataSet As EmployeeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeeDataAdapter.FillPage

        ' Without this call, LoadChildEmployee would have no dsDefault to open a connection from.
        InitializeMembers()

        Me.EmployeeSet = dataSet

        Try

            ' Example: startRow 0 and maxRows 25 issue a single SELECT TOP 25, and the counter in
            ' LoadDataEmployee also stops the loop at 25 rows.
            LoadChildEmployee(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0

    End Function 'FillPage

    Public Overridable Overloads Function GetRecordCount() As Integer Implements IEmployeeDataAdapter.GetRecordCount

        InitializeMembers()

        Try
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try

    End Function

    ''' <summary>
    ''' Uses the Select2 fields. The count covers the whole Employee table with no join, while the
    ''' fill queries inner-join EmployeePosition.
    ''' </summary>
    Private Function GetInternalRecordCount() As Integer
        connEmployeeSelect2 = dsDefault.GetReadOnlyConnection()
        cmEmployeeSelect2 = connEmployeeSelect2.GetCommand("SELECT COUNT(*) FROM [Employee] (NOLOCK) ", False)

        EmployeeSelect2 = cmEmployeeSelect2.FetchData()
        Dim returnValue As Integer
        If EmployeeSelect2.IsDBNull(0) Then
            returnValue = 0
        Else
            returnValue = EmployeeSelect2.GetInt32(0)
        End If
        EmployeeSelect2.Close()

        dsDefault.CloseConnection(connEmployeeSelect2)

        Return returnValue
    End Function

    ''' <summary>
    ''' Builds the one-element parameter array on first use and returns the same cached array on
    ''' every later call. Having this array set makes Fill(EmployeeDataSet) switch to a by-key
    ''' fetch.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters

        If (fillDataParameters Is Nothing) Then
            Dim parameterEmployeeID As System.Data.SqlClient.SqlParameter
            ' The parameter is created with no Value. A caller has to set one before calling
            ' Fill(EmployeeDataSet), which parses it.
            parameterEmployeeID = New System.Data.SqlClient.SqlParameter("EmployeeID", SqlDbType.Int)

            fillDataParameters = New System.Data.SqlClient.SqlParameter() {parameterEmployeeID}
        End If

        Return fillDataParameters

    End Function 'GetFillParameters

    Public Overridable Overloads Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update, IEmployeeDataAdapter.Update

        ' The store must exist before a read-write connection can be requested from it.
        InitializeMembers()

        Try
            ' The connection is bound to daCurrentTransaction, which may be the transaction
            ' Initialize took from the thread slot.
            connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)

            ' This implicit conversion from DataSet to EmployeeDataSet throws InvalidCastException
            ' for any other DataSet type. The Catch then disposes the store and rethrows.
            Me.EmployeeSet = dataSet
        Catch
            Cleanup()
            Throw
        End Try

        ' A Nothing dataSet ends up here and is turned into an ArgumentException, after the store
        ' has been cleaned up.
        If (Not (Me.EmployeeSet) Is Nothing) Then
            Dim row As EmployeeDataSet.EmployeeRow
            Try
                ' Every insert, update and delete below runs on connDefault inside this one
                ' transaction, so a failure on any row rolls back all rows.
                connDefault.BeginTransaction()

                ' Rows are processed in table order, and each one becomes rowEmployee in turn
                ' because every helper works on that field.
                For Each row In Me.EmployeeSet.Employee
                    rowEmployee = row

                    ' Rows the helper does not report as changed are skipped entirely, so no
                    ' concurrency check or event runs for them.
                    If (Deklarit.Data.Helpers.IsRowChanged(rowEmployee)) Then

                        ' ReadRowEmployee has to run first: it sets Gx_mode, takes the
                        ' original-value snapshot the concurrency check compares against, and sets
                        ' _Gxremove.
                        ReadRowEmployee()

                        ' Added rows take the insert path. Deleted rows take the delete path
                        ' through _Gxremove. Every other changed row is updated.
                        If (rowEmployee.RowState = DataRowState.Added) Then
                            InsertEmployee()
                        ElseIf (_Gxremove) Then
                            Delete()
                        Else
                            UpdateEmployee()
                        End If
                    End If
                Next row

                ' Commit comes before AcceptChanges. The dataset is only marked clean once the
                ' database writes are durable.
                connDefault.Commit()
                ' After this, Added and Modified rows become Unchanged and Deleted rows leave the
                ' table, so repeating the Update call writes nothing.
                dataSet.AcceptChanges()

            Catch ex As System.Exception
                ' After a rollback the dataset keeps its pending changes because AcceptChanges
                ' never ran. Inserted rows processed before the failure still hold the identity
                ' values assigned to them.
                connDefault.Rollback()
                Throw
            Finally
                Cleanup()
            End Try
        Else
            Cleanup()
            ' The message text comes from the "nulldset" resource.
            Throw New System.ArgumentException(resourceManager.GetString("nulldset"))
        End If
        Return 0

    End Function 'Update


    ''' <summary>
    ''' The row is added only when GetByPrimaryKey found the key. When it was not found, the
    ''' detached key row is simply dropped.
    ''' </summary>
    Private Sub LoadTableEmployee()
        GetByPrimaryKey()
        If (RcdFound10 = 1) Then
            AddRowEmployee()
        End If
    End Sub 'LoadTableEmployee

    ''' <summary>
    ''' Used by LoadDataEmployee to append each scanned row.
    ''' </summary>
    Private Sub LoadRowEmployee()
        AddRowEmployee()
    End Sub 'LoadRowEmployee

    ''' <summary>
    ''' Fills the eleven m__*Original fields that CheckOptimisticConcurrencyEmployee compares
    ''' against the database, and flags deletions through _Gxremove.
    ''' </summary>
    Private Sub ReadRowEmployee()
        ' Gx_mode follows the row state, so for example an Added row puts the adapter in Insert
        ' mode and CheckOptimisticConcurrencyEmployee then skips its check.
        Me.Gx_mode = Deklarit.Utils.Mode.FromRowState(rowEmployee.RowState)

        ' Modified and Deleted rows are read through their Original version. A Deleted row's
        ' current values cannot be read, and an Added row has no Original version, which is why
        ' the Else branch reads current values instead.
        If (Not (rowEmployee.RowState = DataRowState.Added)) Then
            m__EmployeeMasterOriginal = rowEmployee.Item("EmployeeMaster", DataRowVersion.Original)
            m__EmployeeCodeOriginal = rowEmployee.Item("EmployeeCode", DataRowVersion.Original)
            m__EmployeePasswordOriginal = rowEmployee.Item("EmployeePassword", DataRowVersion.Original)
            m__EmployeeFirstNameOriginal = rowEmployee.Item("EmployeeFirstName", DataRowVersion.Original)
            m__EmployeeLastNameOriginal = rowEmployee.Item("EmployeeLastName", DataRowVersion.Original)
            m__EmployeePhoneOriginal = rowEmployee.Item("EmployeePhone", DataRowVersion.Original)
            m__EmployeeNoteOriginal = rowEmployee.Item("EmployeeNote", DataRowVersion.Original)
            m__EmployeeDomainUserOriginal = rowEmployee.Item("EmployeeDomainUser", DataRowVersion.Original)
            m__EmployeeInactiveOriginal = rowEmployee.Item("EmployeeInactive", DataRowVersion.Original)
            m__EmployeePositionIDOriginal = rowEmployee.Item("EmployeePositionID", DataRowVersion.Original)
            m__SecurityLevelIDOriginal = rowEmployee.Item("SecurityLevelID", DataRowVersion.Original)
        Else
            m__EmployeeMasterOriginal = rowEmployee.Item("EmployeeMaster")
            m__EmployeeCodeOriginal = rowEmployee.Item("EmployeeCode")
            m__EmployeePasswordOriginal = rowEmployee.Item("EmployeePassword")
            m__EmployeeFirstNameOriginal = rowEmployee.Item("EmployeeFirstName")
            m__EmployeeLastNameOriginal = rowEmployee.Item("EmployeeLastName")
            m__EmployeePhoneOriginal = rowEmployee.Item("EmployeePhone")
            m__EmployeeNoteOriginal = rowEmployee.Item("EmployeeNote")
            m__EmployeeDomainUserOriginal = rowEmployee.Item("EmployeeDomainUser")
            m__EmployeeInactiveOriginal = rowEmployee.Item("EmployeeInactive")
            m__EmployeePositionIDOriginal = rowEmployee.Item("EmployeePositionID")
            m__SecurityLevelIDOriginal = rowEmployee.Item("SecurityLevelID")
        End If

        ' This flag is what routes the row to Delete in Update.
        _Gxremove = rowEmployee.RowState = DataRowState.Deleted

        If (_Gxremove) Then
            ' The Deleted row is swapped for a row built from its original values, so later reads
            ' such as Item("EmployeeID") succeed. The Delete call later in the delete path acts on
            ' this replacement, not on the row in the table being enumerated.
            rowEmployee = DirectCast(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowEmployee), EmployeeDataSet.EmployeeRow)
        End If

    End Sub 'ReadRowEmployee

    ''' <summary>
    ''' Fills the two display columns, EmployeePosition and SecurityLevelDescription, from their
    ''' lookup tables. Unlike CheckExtendedTableEmployee it never throws when a lookup is missing;
    ''' the column is just left as it was.
    ''' </summary>
    Private Sub LoadEmployee()
        Dim connEmployeeSelect4 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmEmployeeSelect4 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect4.GetCommand("SELECT [EmployeePosition] FROM [EmployeePosition] (NOLOCK) WHERE [EmployeePositionID] = @EmployeePositionID ", False)

        If cmEmployeeSelect4.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect4.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeePositionID", SqlDbType.Int))
        End If

        cmEmployeeSelect4.SetParameter(0, rowEmployee.Item("EmployeePositionID"))

        Dim EmployeeSelect4 As System.Data.IDataReader = cmEmployeeSelect4.FetchData()

        If (cmEmployeeSelect4.HasMoreRows) Then
            rowEmployee.Item("EmployeePosition") = dsDefault.Db.GetString(EmployeeSelect4, 0)
        End If
        EmployeeSelect4.Close()

        dsDefault.CloseConnection(connEmployeeSelect4)

        ' A null SecurityLevelID skips the lookup and stores an empty description.
        If Not (rowEmployee.IsSecurityLevelIDNull) Then
            Dim connEmployeeSelect3 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
            Dim cmEmployeeSelect3 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect3.GetCommand("SELECT [SecurityLevelDescription] FROM [SecurityLevel] (NOLOCK) WHERE [SecurityLevelID] = @SecurityLevelID ", False)

            If cmEmployeeSelect3.IDbCommand().Parameters.Count = 0 Then
                cmEmployeeSelect3.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@SecurityLevelID", SqlDbType.Int))
            End If

            cmEmployeeSelect3.SetParameter(0, rowEmployee.Item("SecurityLevelID"))

            Dim EmployeeSelect3 As System.Data.IDataReader = cmEmployeeSelect3.FetchData()

            If (cmEmployeeSelect3.HasMoreRows) Then
                rowEmployee.Item("SecurityLevelDescription") = dsDefault.Db.GetString(EmployeeSelect3, 0)
            End If
            EmployeeSelect3.Close()

            dsDefault.CloseConnection(connEmployeeSelect3)
        Else
            rowEmployee.Item("SecurityLevelDescription") = ""
        End If

    End Sub 'LoadEmployee

    ''' <summary>
    ''' Runs before every insert and update. It requires that the EmployeePosition row exists,
    ''' copies its name into the row, and then resolves the security level.
    ''' </summary>
    Private Sub CheckExtendedTableEmployee()
        Dim connEmployeeSelect4 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmEmployeeSelect4 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect4.GetCommand("SELECT [EmployeePosition] FROM [EmployeePosition] (NOLOCK) WHERE [EmployeePositionID] = @EmployeePositionID ", False)

        If cmEmployeeSelect4.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect4.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeePositionID", SqlDbType.Int))
        End If

        cmEmployeeSelect4.SetParameter(0, rowEmployee.Item("EmployeePositionID"))

        Dim EmployeeSelect4 As System.Data.IDataReader = cmEmployeeSelect4.FetchData()

        ' With no matching EmployeePosition row, the reader and connection are released before
        ' throwing, because nothing further down would close them.
        If Not (cmEmployeeSelect4.HasMoreRows) Then
            EmployeeSelect4.Close()
            dsDefault.CloseConnection(connEmployeeSelect4)

            Throw New EmployeeDataAdapter.EmployeePositionForeignKeyNotFoundException (String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "EmployeePosition"))
        End If

        ' The position name is copied into the row, so EmployeeUpdating handlers can see it.
        rowEmployee.Item("EmployeePosition") = dsDefault.Db.GetString(EmployeeSelect4, 0)
        EmployeeSelect4.Close()

        dsDefault.CloseConnection(connEmployeeSelect4)

        ' A null SecurityLevelID needs no lookup and is allowed.
        If Not (rowEmployee.IsSecurityLevelIDNull) Then
            Dim connEmployeeSelect3 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
            Dim cmEmployeeSelect3 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect3.GetCommand("SELECT [SecurityLevelDescription] FROM [SecurityLevel] (NOLOCK) WHERE [SecurityLevelID] = @SecurityLevelID ", False)

            If cmEmployeeSelect3.IDbCommand().Parameters.Count = 0 Then
                cmEmployeeSelect3.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@SecurityLevelID", SqlDbType.Int))
            End If

            cmEmployeeSelect3.SetParameter(0, rowEmployee.Item("SecurityLevelID"))

            Dim EmployeeSelect3 As System.Data.IDataReader = cmEmployeeSelect3.FetchData()

            If Not (cmEmployeeSelect3.HasMoreRows) Then
                ' Example: SecurityLevelID 0 with no SecurityLevel row 0 passes without an
                ' exception, and the description is left unchanged. SecurityLevelID 5 with no row
                ' 5 throws SecurityLevelForeignKeyNotFoundException.
                If rowEmployee.SecurityLevelID <> 0 Then
                    EmployeeSelect3.Close()
                    dsDefault.CloseConnection(connEmployeeSelect3)

                    Throw New EmployeeDataAdapter.SecurityLevelForeignKeyNotFoundException (String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "SecurityLevel"))
                End If
            End If

            ' HasMoreRows is checked again because the branch above can fall through with no row
            ' when the ID is 0.
            If (cmEmployeeSelect3.HasMoreRows) Then
                rowEmployee.Item("SecurityLevelDescription") = dsDefault.Db.GetString(EmployeeSelect3, 0)
            End If
            EmployeeSelect3.Close()

            dsDefault.CloseConnection(connEmployeeSelect3)
        Else
            ' A null SecurityLevelID clears the description to an empty string.
            rowEmployee.Item("SecurityLevelDescription") = ""
        End If

    End Sub 'CheckExtendedTableEmployee

    ''' <summary>
    ''' Looks up the key held in rowEmployee.EmployeeID. On a hit it copies all twelve columns and
    ''' then the lookup columns into that row, and it sets RcdFound10 to 1 or 0 for the caller.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim connEmployeeSelect2 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmEmployeeSelect2 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect2.GetCommand("SELECT [EmployeeID], [EmployeeMaster], [EmployeeCode], [EmployeePassword], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeeNote], [EmployeeDomainUser], [EmployeeInactive], [EmployeePositionID], [SecurityLevelID] FROM [Employee] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ", False)

        If cmEmployeeSelect2.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect2.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If

        cmEmployeeSelect2.SetParameter(0, rowEmployee.Item("EmployeeID"))

        Dim EmployeeSelect2 As System.Data.IDataReader = cmEmployeeSelect2.FetchData()

        If (cmEmployeeSelect2.HasMoreRows) Then

            RcdFound10 = 1
            ' The ordinals 0 to 11 follow this SELECT's column order. Adding a column to the query
            ' means shifting these indexes to match.
            rowEmployee.Item("EmployeeID") = dsDefault.Db.GetInt32(EmployeeSelect2, 0)
            rowEmployee.Item("EmployeeMaster") = dsDefault.Db.GetBoolean(EmployeeSelect2, 1)
            rowEmployee.Item("EmployeeCode") = dsDefault.Db.GetInt32(EmployeeSelect2, 2)
            rowEmployee.Item("EmployeePassword") = dsDefault.Db.GetString(EmployeeSelect2, 3)
            rowEmployee.Item("EmployeeFirstName") = dsDefault.Db.GetString(EmployeeSelect2, 4)
            rowEmployee.Item("EmployeeLastName") = dsDefault.Db.GetString(EmployeeSelect2, 5)
            rowEmployee.Item("EmployeePhone") = dsDefault.Db.GetString(EmployeeSelect2, 6)
            rowEmployee.Item("EmployeeNote") = dsDefault.Db.GetString(EmployeeSelect2, 7)
            rowEmployee.Item("EmployeeDomainUser") = dsDefault.Db.GetString(EmployeeSelect2, 8)
            rowEmployee.Item("EmployeeInactive") = dsDefault.Db.GetBoolean(EmployeeSelect2, 9)
            rowEmployee.Item("EmployeePositionID") = dsDefault.Db.GetInt32(EmployeeSelect2, 10)
            rowEmployee.Item("SecurityLevelID") = dsDefault.Db.GetInt32(EmployeeSelect2, 11)
            ' Gx_mode is switched to Select only while LoadEmployee runs and is restored
            ' afterwards, so the caller's mode survives.
            sMode10 = Me.Gx_mode
            Me.Gx_mode = System.Data.StatementType.Select

            LoadEmployee()
            Me.Gx_mode = sMode10
        Else
            ' Example: looking up a missing ID leaves rowEmployee holding only the key, and
            ' LoadTableEmployee then adds nothing.
            RcdFound10 = 0
        End If

        EmployeeSelect2.Close()

        dsDefault.CloseConnection(connEmployeeSelect2)

    End Sub 'GetByPrimaryKey

    ''' <summary>
    ''' Detects rows changed by someone else. It rereads the database row under an update lock and
    ''' throws when the row is locked, has vanished, or differs in any of the eleven snapshotted
    ''' columns.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyEmployee()
        ' Inserts have no stored row to compare against, so the check is skipped in Insert mode.
        If Not (Me.Gx_mode = System.Data.StatementType.Insert) Then
            ' Unlike the NOLOCK reads, this runs on the transaction's connection with UPDLOCK, so
            ' the row stays locked against other writers until Update commits or rolls back.
            Dim cmEmployeeSelect6 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("SELECT [EmployeeID], [EmployeeMaster], [EmployeeCode], [EmployeePassword], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeeNote], [EmployeeDomainUser], [EmployeeInactive], [EmployeePositionID], [SecurityLevelID] FROM [Employee] (UPDLOCK) WHERE [EmployeeID] = @EmployeeID ", False)

            If cmEmployeeSelect6.IDbCommand().Parameters.Count = 0 Then
                cmEmployeeSelect6.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
            End If

            cmEmployeeSelect6.SetParameter(0, rowEmployee.Item("EmployeeID"))

            Dim EmployeeSelect6 As System.Data.IDataReader = cmEmployeeSelect6.FetchData()

            ' A locked row throws EmployeeDataLockedException, with the "lock" resource text.
            If (cmEmployeeSelect6.Locked) Then
                EmployeeSelect6.Close()
                Throw New EmployeeDataAdapter.EmployeeDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "Employee"))
            End If


            ' _Condition accumulates a "row differs" verdict across the next two statements, and
            ' the third decides whether to throw.
            _Condition = False
            ' When the row is missing, OrElse short-circuits, so no column is read from the empty
            ' reader. Example: a snapshot EmployeeCode of 7 against a stored 8 makes the inner
            ' conjunction False and sets _Condition.
            If ((Not cmEmployeeSelect6.HasMoreRows) OrElse (Not (m__EmployeeMasterOriginal.Equals(dsDefault.Db.GetBoolean(EmployeeSelect6, 1)) AndAlso m__EmployeeCodeOriginal.Equals(dsDefault.Db.GetInt32(EmployeeSelect6, 2)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__EmployeePasswordOriginal, dsDefault.Db.GetString(EmployeeSelect6, 3)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__EmployeeFirstNameOriginal, dsDefault.Db.GetString(EmployeeSelect6, 4))))) OrElse (Not Deklarit.Utils.StringUtil.ObjectStringEquals(m__EmployeeLastNameOriginal, dsDefault.Db.GetString(EmployeeSelect6, 5))) Then _Condition = True
            ' Once _Condition is True, Not _Condition short-circuits the conjunction and the whole
            ' test stays True. Otherwise it compares Phone, Note, DomainUser, Inactive and
            ' EmployeePositionID.
            If (Not (Not _Condition AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__EmployeePhoneOriginal, dsDefault.Db.GetString(EmployeeSelect6, 6)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__EmployeeNoteOriginal, dsDefault.Db.GetString(EmployeeSelect6, 7)) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__EmployeeDomainUserOriginal, dsDefault.Db.GetString(EmployeeSelect6, 8)) AndAlso m__EmployeeInactiveOriginal.Equals(dsDefault.Db.GetBoolean(EmployeeSelect6, 9)))) OrElse (Not m__EmployeePositionIDOriginal.Equals(dsDefault.Db.GetInt32(EmployeeSelect6, 10))) Then _Condition = True
            ' SecurityLevelID is the last column compared. Any mismatch, or an earlier one, throws
            ' EmployeeDataChangedException with the "waschg" text.
            If (_Condition OrElse (Not m__SecurityLevelIDOriginal.Equals(dsDefault.Db.GetInt32(EmployeeSelect6, 11)))) Then
                EmployeeSelect6.Close()
                Throw New EmployeeDataAdapter.EmployeeDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "Employee"))
            End If

            EmployeeSelect6.Close()
        End If
    End Sub 'CheckOptimisticConcurrencyEmployee

    ''' <summary>
    ''' Validates the row, raises EmployeeUpdating, inserts, and writes the new identity back into
    ''' the dataset row.
    ''' </summary>
    Private Sub InsertEmployee()

        CheckExtendedTableEmployee()
        ' In Insert mode this call returns without querying anything.
        CheckOptimisticConcurrencyEmployee()

        ' EmployeeUpdating is raised before the parameters are read, so changes a handler makes to
        ' e.Row are the values that get inserted.
        AfterConfirmEmployee()

        ' EmployeeID is not inserted. The batch's SELECT SCOPE_IDENTITY() returns the value the
        ' database assigned within this same scope.
        Dim cmEmployeeInsert As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("INSERT INTO [Employee] ([EmployeeMaster], [EmployeeCode], [EmployeePassword], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeeNote], [EmployeeDomainUser], [EmployeeInactive], [EmployeePositionID], [SecurityLevelID]) VALUES (@EmployeeMaster, @EmployeeCode, @EmployeePassword, @EmployeeFirstName, @EmployeeLastName, @EmployeePhone, @EmployeeNote, @EmployeeDomainUser, @EmployeeInactive, @EmployeePositionID, @SecurityLevelID); SELECT SCOPE_IDENTITY()", False)

        ' The declared sizes, such as VarChar 10 for EmployeePassword, set the parameter sizes
        ' used for these values.
        If cmEmployeeInsert.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeInsert.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeMaster", SqlDbType.Bit))
            cmEmployeeInsert.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeCode", SqlDbType.Int))
            cmEmployeeInsert.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeePassword", SqlDbType.VarChar, 10))
            cmEmployeeInsert.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeFirstName", SqlDbType.VarChar, 50))
            cmEmployeeInsert.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeLastName", SqlDbType.VarChar, 50))
            cmEmployeeInsert.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeePhone", SqlDbType.VarChar, 15))
            cmEmployeeInsert.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeNote", SqlDbType.VarChar, 500))
            cmEmployeeInsert.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeDomainUser", SqlDbType.VarChar, 50))
            cmEmployeeInsert.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeInactive", SqlDbType.Bit))
            cmEmployeeInsert.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeePositionID", SqlDbType.Int))
            cmEmployeeInsert.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@SecurityLevelID", SqlDbType.Int))
        End If

        ' SetParameter indexes match the order in which the parameters were added above.
        cmEmployeeInsert.SetParameter(0, rowEmployee.Item("EmployeeMaster"))
        cmEmployeeInsert.SetParameter(1, rowEmployee.Item("EmployeeCode"))
        cmEmployeeInsert.SetParameter(2, rowEmployee.Item("EmployeePassword"))
        cmEmployeeInsert.SetParameter(3, rowEmployee.Item("EmployeeFirstName"))
        cmEmployeeInsert.SetParameter(4, rowEmployee.Item("EmployeeLastName"))
        cmEmployeeInsert.SetParameter(5, rowEmployee.Item("EmployeePhone"))
        cmEmployeeInsert.SetParameter(6, rowEmployee.Item("EmployeeNote"))
        cmEmployeeInsert.SetParameter(7, rowEmployee.Item("EmployeeDomainUser"))
        cmEmployeeInsert.SetParameter(8, rowEmployee.Item("EmployeeInactive"))
        cmEmployeeInsert.SetParameter(9, rowEmployee.Item("EmployeePositionID"))
        cmEmployeeInsert.SetParameter(10, rowEmployee.Item("SecurityLevelID"))


        Dim EmployeeInsert As System.Data.IDataReader = cmEmployeeInsert.FetchData()

        ' SCOPE_IDENTITY returns a numeric value, so it is read as Decimal and then converted.
        ' Because rowEmployee is the dataset's own Added row here, the caller's row now carries
        ' the database key.
        rowEmployee.EmployeeID = Convert.ToInt32(EmployeeInsert.GetDecimal(0))

        EmployeeInsert.Close()

        If (cmEmployeeInsert.DupKey) Then

        End If

        ' EmployeeUpdated runs after the insert, within the still-open transaction.
        OnEmployeeUpdated(New EmployeeEventArgs(rowEmployee, System.Data.StatementType.Insert))

        EndLevelEmployee()

    End Sub 'InsertEmployee

    ''' <summary>
    ''' Same order as InsertEmployee, but the concurrency check really runs because Gx_mode is
    ''' Update, and the key goes into the WHERE clause.
    ''' </summary>
    Private Sub UpdateEmployee()

        CheckExtendedTableEmployee()
        CheckOptimisticConcurrencyEmployee()

        AfterConfirmEmployee()

        ' The WHERE clause uses the row's current EmployeeID, which for a Modified row is expected
        ' to equal the snapshotted key.
        Dim cmEmployeeUpdate As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("UPDATE [Employee] SET [EmployeeMaster]=@EmployeeMaster, [EmployeeCode]=@EmployeeCode, [EmployeePassword]=@EmployeePassword, [EmployeeFirstName]=@EmployeeFirstName, [EmployeeLastName]=@EmployeeLastName, [EmployeePhone]=@EmployeePhone, [EmployeeNote]=@EmployeeNote, [EmployeeDomainUser]=@EmployeeDomainUser, [EmployeeInactive]=@EmployeeInactive, [EmployeePositionID]=@EmployeePositionID, [SecurityLevelID]=@SecurityLevelID  WHERE [EmployeeID] = @EmployeeID", False)

        If cmEmployeeUpdate.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeMaster", SqlDbType.Bit))
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeCode", SqlDbType.Int))
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeePassword", SqlDbType.VarChar, 10))
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeFirstName", SqlDbType.VarChar, 50))
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeLastName", SqlDbType.VarChar, 50))
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeePhone", SqlDbType.VarChar, 15))
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeNote", SqlDbType.VarChar, 500))
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeDomainUser", SqlDbType.VarChar, 50))
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeInactive", SqlDbType.Bit))
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeePositionID", SqlDbType.Int))
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@SecurityLevelID", SqlDbType.Int))
            cmEmployeeUpdate.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If

        cmEmployeeUpdate.SetParameter(0, rowEmployee.Item("EmployeeMaster"))
        cmEmployeeUpdate.SetParameter(1, rowEmployee.Item("EmployeeCode"))
        cmEmployeeUpdate.SetParameter(2, rowEmployee.Item("EmployeePassword"))
        cmEmployeeUpdate.SetParameter(3, rowEmployee.Item("EmployeeFirstName"))
        cmEmployeeUpdate.SetParameter(4, rowEmployee.Item("EmployeeLastName"))
        cmEmployeeUpdate.SetParameter(5, rowEmployee.Item("EmployeePhone"))
        cmEmployeeUpdate.SetParameter(6, rowEmployee.Item("EmployeeNote"))
        cmEmployeeUpdate.SetParameter(7, rowEmployee.Item("EmployeeDomainUser"))
        cmEmployeeUpdate.SetParameter(8, rowEmployee.Item("EmployeeInactive"))
        cmEmployeeUpdate.SetParameter(9, rowEmployee.Item("EmployeePositionID"))
        cmEmployeeUpdate.SetParameter(10, rowEmployee.Item("SecurityLevelID"))
        ' Parameter 11 is @EmployeeID, the last one added above.
        cmEmployeeUpdate.SetParameter(11, rowEmployee.Item("EmployeeID"))

        cmEmployeeUpdate.ExecuteStmt()

        OnEmployeeUpdated(New EmployeeEventArgs(rowEmployee, System.Data.StatementType.Update))

        EndLevelEmployee()

    End Sub 'UpdateEmployee

    ''' <summary>
    ''' Deletes by key after the concurrency check, refreshes the lookup columns for the events, and
    ''' maps a foreign-key failure to a specific exception.
    ''' </summary>
    Private Sub Delete()
        ' Gx_mode is forced to Delete so the concurrency check runs and EmployeeUpdating reports
        ' StatementType.Delete.
        Me.Gx_mode = System.Data.StatementType.Delete
        CheckOptimisticConcurrencyEmployee()
        ' Fills EmployeePosition and SecurityLevelDescription on the row before EmployeeUpdating
        ' is raised.
        OnDeleteControlsEmployee()
        AfterConfirmEmployee()

        Dim cmEmployeeDelete As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("DELETE FROM [Employee]  WHERE [EmployeeID] = @EmployeeID", False)
        If cmEmployeeDelete.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeDelete.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If

        ' AllowFkConstraint lets a foreign-key violation set ForeignKeyError instead of failing
        ' the statement, so the following checks can name the referencing table.
        cmEmployeeDelete.ErrorMask = ErrorMask.AllowFkConstraint

        cmEmployeeDelete.SetParameter(0, Me.rowEmployee.Item("EmployeeID"))
        cmEmployeeDelete.ExecuteStmt()
        ' When none of the six dependent-table lookups finds a row, nothing is thrown here and the
        ' delete path carries on.
        If cmEmployeeDelete.ForeignKeyError Then
            CheckDeleteErrorsEmployee()
        End If

        OnEmployeeUpdated(New EmployeeEventArgs(Me.rowEmployee, System.Data.StatementType.Delete))

        ' This acts on the replacement row built in ReadRowEmployee. The row in the dataset is
        ' still Deleted and is removed by AcceptChanges after commit.
        rowEmployee.Delete()

        ' The mode is saved and restored around EndLevelEmployee, which leaves Gx_mode as it was
        ' before that call.
        sMode10 = Me.Gx_mode
        Me.Gx_mode = System.Data.StatementType.Delete
        EndLevelEmployee()
        Me.Gx_mode = sMode10

    End Sub 'delete

    ''' <summary>
    ''' Only copies lookup text into the row: EmployeePosition by ID and SecurityLevelDescription,
    ''' or an empty description when SecurityLevelID is null. It never throws for a missing lookup.
    ''' </summary>
    Private Sub OnDeleteControlsEmployee()

        Dim connEmployeeSelect4 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmEmployeeSelect4 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect4.GetCommand("SELECT [EmployeePosition] FROM [EmployeePosition] (NOLOCK) WHERE [EmployeePositionID] = @EmployeePositionID ", False)

        If cmEmployeeSelect4.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect4.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeePositionID", SqlDbType.Int))
        End If

        cmEmployeeSelect4.SetParameter(0, rowEmployee.Item("EmployeePositionID"))

        Dim EmployeeSelect4 As System.Data.IDataReader = cmEmployeeSelect4.FetchData()

        If (cmEmployeeSelect4.HasMoreRows) Then
            rowEmployee.Item("EmployeePosition") = dsDefault.Db.GetString(EmployeeSelect4, 0)
        End If
        EmployeeSelect4.Close()

        dsDefault.CloseConnection(connEmployeeSelect4)

        If Not (rowEmployee.IsSecurityLevelIDNull) Then
            Dim connEmployeeSelect3 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
            Dim cmEmployeeSelect3 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect3.GetCommand("SELECT [SecurityLevelDescription] FROM [SecurityLevel] (NOLOCK) WHERE [SecurityLevelID] = @SecurityLevelID ", False)

            If cmEmployeeSelect3.IDbCommand().Parameters.Count = 0 Then
                cmEmployeeSelect3.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@SecurityLevelID", SqlDbType.Int))
            End If

            cmEmployeeSelect3.SetParameter(0, rowEmployee.Item("SecurityLevelID"))

            Dim EmployeeSelect3 As System.Data.IDataReader = cmEmployeeSelect3.FetchData()

            If (cmEmployeeSelect3.HasMoreRows) Then
                rowEmployee.Item("SecurityLevelDescription") = dsDefault.Db.GetString(EmployeeSelect3, 0)
            End If
            EmployeeSelect3.Close()

            dsDefault.CloseConnection(connEmployeeSelect3)
        Else
            rowEmployee.Item("SecurityLevelDescription") = ""
        End If


    End Sub 'OnDeleteControlsEmployee

    ''' <summary>
    ''' Checks in turn Credits by ApprovedByID, Log, Orders by SalesRepID and then by EmployeeID,
    ''' CallTransaction and Delivery. It throws the matching InvalidDeleteException at the first
    ''' table that still references this employee.
    ''' </summary>
    Private Sub CheckDeleteErrorsEmployee()

        ' Each lookup opens its own read-only connection with NOLOCK, outside the update
        ' transaction.
        Dim connEmployeeSelect22 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

        Dim cmEmployeeSelect22 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect22.GetCommand( _
                                "SELECT [CreditID] FROM [Credits] (NOLOCK) WHERE [ApprovedByID] = @EmployeeID ", False)

        If cmEmployeeSelect22.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect22.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If

        cmEmployeeSelect22.SetParameter(0, Me.rowEmployee.Item("EmployeeID"))

        Dim EmployeeSelect22 As System.Data.IDataReader = cmEmployeeSelect22.FetchData()

        ' The reader and connection are closed before the throw, so nothing is left open when the
        ' exception unwinds.
        If (cmEmployeeSelect22.HasMoreRows) Then
            EmployeeSelect22.Close()
            dsDefault.CloseConnection(connEmployeeSelect22)

            ' The text comes from the "del" resource formatted with the table name. Unlike the
            ' other messages, no culture is passed to String.Format.
            Throw New EmployeeDataAdapter.CreditsInvalidDeleteException (String.Format(resourceManager.GetString("del"), "Credits"))
        End If

        EmployeeSelect22.Close()
        dsDefault.CloseConnection(connEmployeeSelect22)
        Dim connEmployeeSelect21 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

        Dim cmEmployeeSelect21 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect21.GetCommand( _
                                "SELECT [fldLogID] FROM [Log] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ", False)

        If cmEmployeeSelect21.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect21.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If

        cmEmployeeSelect21.SetParameter(0, Me.rowEmployee.Item("EmployeeID"))

        Dim EmployeeSelect21 As System.Data.IDataReader = cmEmployeeSelect21.FetchData()

        If (cmEmployeeSelect21.HasMoreRows) Then
            EmployeeSelect21.Close()
            dsDefault.CloseConnection(connEmployeeSelect21)

            Throw New EmployeeDataAdapter.LogInvalidDeleteException (String.Format(resourceManager.GetString("del"), "Log"))
        End If

        EmployeeSelect21.Close()
        dsDefault.CloseConnection(connEmployeeSelect21)
        Dim connEmployeeSelect20 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

        Dim cmEmployeeSelect20 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect20.GetCommand( _
                                "SELECT [OrderID] FROM [Orders] (NOLOCK) WHERE [SalesRepID] = @EmployeeID ", False)

        If cmEmployeeSelect20.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect20.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If

        cmEmployeeSelect20.SetParameter(0, Me.rowEmployee.Item("EmployeeID"))

        Dim EmployeeSelect20 As System.Data.IDataReader = cmEmployeeSelect20.FetchData()

        If (cmEmployeeSelect20.HasMoreRows) Then
            EmployeeSelect20.Close()
            dsDefault.CloseConnection(connEmployeeSelect20)

            Throw New EmployeeDataAdapter.OrdersInvalidDeleteException (String.Format(resourceManager.GetString("del"), "Orders"))
        End If

        EmployeeSelect20.Close()
        dsDefault.CloseConnection(connEmployeeSelect20)
        Dim connEmployeeSelect19 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

        ' Orders is checked a second time, on its EmployeeID column, and a hit raises the same
        ' OrdersInvalidDeleteException.
        Dim cmEmployeeSelect19 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect19.GetCommand( _
                                "SELECT [OrderID] FROM [Orders] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ", False)

        If cmEmployeeSelect19.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect19.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If

        cmEmployeeSelect19.SetParameter(0, Me.rowEmployee.Item("EmployeeID"))

        Dim EmployeeSelect19 As System.Data.IDataReader = cmEmployeeSelect19.FetchData()

        If (cmEmployeeSelect19.HasMoreRows) Then
            EmployeeSelect19.Close()
            dsDefault.CloseConnection(connEmployeeSelect19)

            Throw New EmployeeDataAdapter.OrdersInvalidDeleteException (String.Format(resourceManager.GetString("del"), "Orders"))
        End If

        EmployeeSelect19.Close()
        dsDefault.CloseConnection(connEmployeeSelect19)
        Dim connEmployeeSelect18 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

        Dim cmEmployeeSelect18 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect18.GetCommand( _
                                "SELECT [CallTransactionID] FROM [CallTransaction] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ", False)

        If cmEmployeeSelect18.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect18.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If

        cmEmployeeSelect18.SetParameter(0, Me.rowEmployee.Item("EmployeeID"))

        Dim EmployeeSelect18 As System.Data.IDataReader = cmEmployeeSelect18.FetchData()

        If (cmEmployeeSelect18.HasMoreRows) Then
            EmployeeSelect18.Close()
            dsDefault.CloseConnection(connEmployeeSelect18)

            Throw New EmployeeDataAdapter.CallTransactionInvalidDeleteException (String.Format(resourceManager.GetString("del"), "CallTransaction"))
        End If

        EmployeeSelect18.Close()
        dsDefault.CloseConnection(connEmployeeSelect18)
        Dim connEmployeeSelect17 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

        Dim cmEmployeeSelect17 As Deklarit.Data.ReadOnlyCommand = connEmployeeSelect17.GetCommand( _
                                "SELECT [DeliveryID] FROM [Delivery] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ", False)

        If cmEmployeeSelect17.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect17.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If

        cmEmployeeSelect17.SetParameter(0, Me.rowEmployee.Item("EmployeeID"))

        Dim EmployeeSelect17 As System.Data.IDataReader = cmEmployeeSelect17.FetchData()

        If (cmEmployeeSelect17.HasMoreRows) Then
            EmployeeSelect17.Close()
            dsDefault.CloseConnection(connEmployeeSelect17)

            Throw New EmployeeDataAdapter.DeliveryInvalidDeleteException (String.Format(resourceManager.GetString("del"), "Delivery"))
        End If

        EmployeeSelect17.Close()
        dsDefault.CloseConnection(connEmployeeSelect17)
    End Sub 'CheckDeleteErrorsEmployee

    ''' <summary>
    ''' Contains no statements, so a call to it currently changes nothing.
    ''' </summary>
    Private Sub EndLevelEmployee()

        If Not (Me.Gx_mode = System.Data.StatementType.Insert) Then

        End If

    End Sub 'EndLevelEmployee

    ''' <summary>
    ''' Builds and runs the SecurityLevelID scan query and loads the first row into rowEmployee. The
    ''' reader stays open in EmployeeSelect5 for ScanNextEmployee until ScanEndEmployee closes it.
    ''' </summary>
    Private Sub ScanBySecurityLevelID(ByVal startRow As Integer, ByVal maxRows As Integer)
        connEmployeeSelect5 = dsDefault.GetReadOnlyConnection()

        ' A negative maxRows selects the unpaged query. Otherwise startRow decides between a plain
        ' TOP and the nested skip query.
        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[SecurityLevelID] = @SecurityLevelID ORDER BY T1.[EmployeeID]"
            Else
                ' The innermost TOP startRow picks the IDs to skip, and the middle TOP maxRows
                ' takes the next ones. Example: startRow 40 and maxRows 20 yield the 41st through
                ' 60th matching IDs, ordered by EmployeeID.
                scmdbuf = "SELECT T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[EmployeeID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[EmployeeID]  FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[SecurityLevelID] = @SecurityLevelID AND T1.[EmployeeID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[EmployeeID]  FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[SecurityLevelID] = @SecurityLevelID ORDER BY T1.[EmployeeID]) ORDER BY T1.[EmployeeID]) ORDER BY T1.[EmployeeID]"
            End If
        Else
            ' All three variants inner-join EmployeePosition and left-join SecurityLevel.
            ' Employees with no position row are therefore never returned, while those with no
            ' security level row are.
            scmdbuf = "SELECT T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[SecurityLevelID] = @SecurityLevelID ORDER BY T1.[EmployeeID] "
        End If

        cmEmployeeSelect5 = connEmployeeSelect5.GetCommand(scmdbuf, False)

        If cmEmployeeSelect5.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect5.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@SecurityLevelID", SqlDbType.Int))
        End If

        ' The filter value comes from rowEmployee, which the public caller set before starting the
        ' scan.
        cmEmployeeSelect5.SetParameter(0, rowEmployee.Item("SecurityLevelID"))

        EmployeeSelect5 = cmEmployeeSelect5.FetchData()
        ' RcdFound10 is reset so that ScanLoadEmployee alone decides whether a first row exists.
        RcdFound10 = 0
        ScanLoadEmployee()
    End Sub 'ScanBySecurityLevelID

    ''' <summary>
    ''' Same as ScanBySecurityLevelID, but filters on EmployeePositionID. The paging queries are
    ''' built the same way.
    ''' </summary>
    Private Sub ScanByEmployeePositionID(ByVal startRow As Integer, ByVal maxRows As Integer)
        connEmployeeSelect5 = dsDefault.GetReadOnlyConnection()

        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[EmployeePositionID] = @EmployeePositionID ORDER BY T1.[EmployeeID]"
            Else
                scmdbuf = "SELECT T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[EmployeeID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[EmployeeID]  FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[EmployeePositionID] = @EmployeePositionID AND T1.[EmployeeID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[EmployeeID]  FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[EmployeePositionID] = @EmployeePositionID ORDER BY T1.[EmployeeID]) ORDER BY T1.[EmployeeID]) ORDER BY T1.[EmployeeID]"
            End If
        Else
            scmdbuf = "SELECT T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[EmployeePositionID] = @EmployeePositionID ORDER BY T1.[EmployeeID] "
        End If

        cmEmployeeSelect5 = connEmployeeSelect5.GetCommand(scmdbuf, False)

        If cmEmployeeSelect5.IDbCommand().Parameters.Count = 0 Then
            cmEmployeeSelect5.IDbCommand().Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeePositionID", SqlDbType.Int))
        End If

        cmEmployeeSelect5.SetParameter(0, rowEmployee.Item("EmployeePositionID"))

        EmployeeSelect5 = cmEmployeeSelect5.FetchData()
        RcdFound10 = 0
        ScanLoadEmployee()
    End Sub 'ScanByEmployeePositionID

    ''' <summary>
    ''' Unfiltered scan used by Fill and FillPage, with the same three query shapes but no WHERE
    ''' filter outside the paging subqueries.
    ''' </summary>
    Private Sub ScanStartEmployee(ByVal startRow As Integer, ByVal maxRows As Integer)
        connEmployeeSelect5 = dsDefault.GetReadOnlyConnection()

        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) ORDER BY T1.[EmployeeID]"
            Else
                scmdbuf = "SELECT T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[EmployeeID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[EmployeeID]  FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[EmployeeID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[EmployeeID]  FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) ORDER BY T1.[EmployeeID]) ORDER BY T1.[EmployeeID]) ORDER BY T1.[EmployeeID]"
            End If
        Else
            scmdbuf = "SELECT T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 (NOLOCK) INNER JOIN [EmployeePosition] T2 (NOLOCK) ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 (NOLOCK) ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) ORDER BY T1.[EmployeeID] "
        End If

        ' This query has no parameters, so none are added or set.
        cmEmployeeSelect5 = connEmployeeSelect5.GetCommand(scmdbuf, False)


        EmployeeSelect5 = cmEmployeeSelect5.FetchData()
        RcdFound10 = 0
        ScanLoadEmployee()
    End Sub 'ScanStart

    ''' <summary>
    ''' Moves the open reader forward. HasMoreRows takes the Read result, so the end of the results
    ''' leaves RcdFound10 at 0 and ends the loop in LoadDataEmployee.
    ''' </summary>
    Private Sub ScanNextEmployee()
        cmEmployeeSelect5.HasMoreRows = EmployeeSelect5.Read()
        RcdFound10 = 0
        ScanLoadEmployee()
    End Sub 'ScanNext

    ''' <summary>
    ''' Copies the current reader row into rowEmployee and sets RcdFound10 to 1 when there is one.
    ''' It relies on the reader already sitting on a row whenever HasMoreRows is True.
    ''' </summary>
    Private Sub ScanLoadEmployee()
        Me.Gx_mode = System.Data.StatementType.Select
        If (cmEmployeeSelect5.HasMoreRows) Then
            RcdFound10 = 1
            ' These ordinals follow the scan SELECT, where EmployeePosition is 7 and
            ' SecurityLevelDescription is 10, and they differ from the ordinals in
            ' GetByPrimaryKey.
            rowEmployee.Item("EmployeeID") = dsDefault.Db.GetInt32(EmployeeSelect5, 0)
            rowEmployee.Item("EmployeeMaster") = dsDefault.Db.GetBoolean(EmployeeSelect5, 1)
            rowEmployee.Item("EmployeeCode") = dsDefault.Db.GetInt32(EmployeeSelect5, 2)
            rowEmployee.Item("EmployeePassword") = dsDefault.Db.GetString(EmployeeSelect5, 3)
            rowEmployee.Item("EmployeeFirstName") = dsDefault.Db.GetString(EmployeeSelect5, 4)
            rowEmployee.Item("EmployeeLastName") = dsDefault.Db.GetString(EmployeeSelect5, 5)
            rowEmployee.Item("EmployeePhone") = dsDefault.Db.GetString(EmployeeSelect5, 6)
            rowEmployee.Item("EmployeePosition") = dsDefault.Db.GetString(EmployeeSelect5, 7)
            rowEmployee.Item("EmployeeNote") = dsDefault.Db.GetString(EmployeeSelect5, 8)
            rowEmployee.Item("EmployeeDomainUser") = dsDefault.Db.GetString(EmployeeSelect5, 9)
            rowEmployee.Item("SecurityLevelDescription") = dsDefault.Db.GetString(EmployeeSelect5, 10)
            rowEmployee.Item("EmployeeInactive") = dsDefault.Db.GetBoolean(EmployeeSelect5, 11)
            rowEmployee.Item("EmployeePositionID") = dsDefault.Db.GetInt32(EmployeeSelect5, 12)
            rowEmployee.Item("SecurityLevelID") = dsDefault.Db.GetInt32(EmployeeSelect5, 13)
            rowEmployee.Item("EmployeePosition") = dsDefault.Db.GetString(EmployeeSelect5, 7)
            rowEmployee.Item("SecurityLevelDescription") = dsDefault.Db.GetString(EmployeeSelect5, 10)
        End If
    End Sub 'ScanLoadEmployee

    ''' <summary>
    ''' Always called from LoadDataEmployee, even when no row was found, so the scan reader and
    ''' connection are released on every completed scan.
    ''' </summary>
    Private Sub ScanEndEmployee()
        EmployeeSelect5.Close()
        dsDefault.CloseConnection(connEmployeeSelect5)
    End Sub 'ScanEndEmployee

    ''' <summary>
    ''' Raises EmployeeUpdating with the current Gx_mode just before each INSERT, UPDATE or DELETE
    ''' is built.
    ''' </summary>
    Private Sub AfterConfirmEmployee()
        OnEmployeeUpdating(New EmployeeEventArgs(rowEmployee, Me.Gx_mode))
    End Sub 'AfterConfirmEmployee

    ''' <summary>
    ''' Each scanned record needs its own row object, because the previous one now belongs to the
    ''' table.
    ''' </summary>
    Private Sub CreateNewRowEmployee()
        rowEmployee = EmployeeSet.Employee.NewEmployeeRow()
    End Sub 'CreateNewRowEmployee

    ''' <summary>
    ''' Runs an unfiltered scan and loads up to maxRows rows, with -1 meaning no limit.
    ''' </summary>
    Private Sub LoadChildEmployee(ByVal startRow As Integer, ByVal maxRows As Integer)

        CreateNewRowEmployee()
        ScanStartEmployee(startRow, maxRows)
        LoadDataEmployee(maxRows)

    End Sub 'LoadChild

    ''' <summary>
    ''' Drains the scan that was started, adding each row to EmployeeSet.Employee. It stops when the
    ''' reader runs out or when counter reaches maxRows.
    ''' </summary>
    Private Sub LoadDataEmployee(ByVal maxRows As Integer)
        ' BeginLoadData suspends notifications, index maintenance and constraint checks until
        ' EndLoadData, which checks the constraints again.
        EmployeeSet.Employee.BeginLoadData()

        Dim counter As Integer = 0

        If Not (RcdFound10 = 0) Then
            ' This reloads the current reader row into rowEmployee, which the scan method already
            ' did, before the loop adds it.
            ScanLoadEmployee()

            ' Example: with maxRows 3 and five matches, rows are added at counter values 0, 1 and
            ' 2, and the loop stops when counter reaches 3. With maxRows -1 only the end of the
            ' reader stops it.
            While (Not (RcdFound10 = 0) AndAlso (Not (counter = maxRows)))
                LoadRowEmployee()
                counter = counter + 1
                CreateNewRowEmployee()
                ScanNextEmployee()
            End While
        End If

        ' Runs whether or not any row was found, closing the reader and connection opened by the
        ' scan.
        ScanEndEmployee()
        EmployeeSet.Employee.EndLoadData()

    End Sub 'LoadDataEmployee

    ''' <summary>
    ''' Same flow as LoadBySecurityLevelID, but filtered on EmployeePositionID.
    ''' </summary>
    Private Sub LoadByEmployeePositionID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ScanByEmployeePositionID(startRow, maxRows)
        LoadDataEmployee(maxRows)
    End Sub 'LoadByEmployeePositionID

    ''' <summary>
    ''' The scan fetches the first row, then LoadDataEmployee appends it and any further rows.
    ''' </summary>
    Private Sub LoadBySecurityLevelID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ScanBySecurityLevelID(startRow, maxRows)
        LoadDataEmployee(maxRows)
    End Sub 'LoadBySecurityLevelID

    ''' <summary>
    ''' The row is added in the Added state. Fill methods turn it Unchanged with AcceptChanges so
    ''' Update will not insert it again.
    ''' </summary>
    Private Sub AddRowEmployee()
        EmployeeSet.Employee.AddEmployeeRow(rowEmployee)
    End Sub 'AddRowEmployee

#Region "Events"

    ''' <summary>
    ''' Handler shape shared by EmployeeUpdating and EmployeeUpdated. e carries the row and the
    ''' statement type.
    ''' </summary>
    Public Delegate Sub EmployeeUpdateEventHandler(ByVal sender As Object, ByVal e As EmployeeEventArgs)

    Public Event EmployeeUpdated As EmployeeUpdateEventHandler
    ''' <summary>
    ''' Raised after each insert, update or delete inside the open transaction. An exception thrown
    ''' by a handler rolls the whole Update back.
    ''' </summary>
    Private Sub OnEmployeeUpdated(ByVal e As EmployeeEventArgs)
        ' EmployeeUpdatedEvent is the hidden delegate field VB declares for the event. It is
        ' Nothing when no handler is attached.
        If Not (EmployeeUpdatedEvent Is Nothing) Then
            RaiseEvent EmployeeUpdated(Me, e)
        End If
    End Sub

    Public Event EmployeeUpdating As EmployeeUpdateEventHandler
    ''' <summary>
    ''' Raised through AfterConfirmEmployee before each statement's parameters are read, so a
    ''' handler can still change the row or throw to abort the Update.
    ''' </summary>
    Private Sub OnEmployeeUpdating(ByVal e As EmployeeEventArgs)
        If Not (EmployeeUpdatingEvent Is Nothing) Then
            RaiseEvent EmployeeUpdating(Me, e)
        End If
    End Sub

#End Region

#Region "Exceptions"

    ''' <summary>
    ''' Thrown by Fill(dataSet, employeeID) when no Employee row has the requested key.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeeNotFoundException
        Inherits Deklarit.DataNotFoundException
        ''' <exclude />
        Public Sub New()
            MyBase.New()
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub 'New


        ''' <exclude />
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The serialization constructor lets the exception be rebuilt after crossing a
            ' serialization boundary, which the Serializable attribute requires.
            MyBase.New(info, context)
        End Sub 'New

    End Class 'EmployeeNotFoundException

    ''' <summary>
    ''' Thrown when an inserted or updated row's EmployeePositionID has no EmployeePosition row.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeePositionForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException
        ''' <exclude />
        Public Sub New()
            MyBase.New()
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub 'New


        ''' <exclude />
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

    End Class 'EmployeePositionForeignKeyNotFoundException

    ''' <summary>
    ''' Thrown when a non-null, non-zero SecurityLevelID has no SecurityLevel row.
    ''' </summary>
    <Serializable()> _
    Public Class SecurityLevelForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException
        ''' <exclude />
        Public Sub New()
            MyBase.New()
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub 'New


        ''' <exclude />
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

    End Class 'SecurityLevelForeignKeyNotFoundException


    ''' <summary>
    ''' Thrown when the UPDLOCK read in the concurrency check reports the row as locked.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeeDataLockedException
        Inherits Deklarit.DataLockedException
        ''' <exclude />
        Public Sub New()
            MyBase.New()
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub 'New

        ''' <exclude />
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

    End Class 'EmployeeDataLockedException


    ''' <summary>
    ''' Thrown when the stored row is missing or differs from the snapshot taken in ReadRowEmployee.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeeDataChangedException
        Inherits Deklarit.DataChangedException
        ''' <exclude />
        Public Sub New()
            MyBase.New()
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub 'New

        ''' <exclude />
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

    End Class 'EmployeeDataChangedException

    ''' <summary>
    ''' Thrown by a delete blocked by Credits rows that reference this employee through
    ''' ApprovedByID.
    ''' </summary>
    <Serializable()> _
    Public Class CreditsInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        ''' <exclude />
        Public Sub New()
            MyBase.New()
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub 'New

        ''' <exclude />
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

    End Class 'CreditsInvalidDeleteException

    ''' <summary>
    ''' Thrown by a delete blocked by Log rows for this employee.
    ''' </summary>
    <Serializable()> _
    Public Class LogInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        ''' <exclude />
        Public Sub New()
            MyBase.New()
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub 'New

        ''' <exclude />
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

    End Class 'LogInvalidDeleteException

    ''' <summary>
    ''' Thrown by a delete blocked by Orders rows, matched either by SalesRepID or by EmployeeID.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        ''' <exclude />
        Public Sub New()
            MyBase.New()
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub 'New

        ''' <exclude />
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

    End Class 'OrdersInvalidDeleteException

    ''' <summary>
    ''' Thrown by a delete blocked by CallTransaction rows for this employee.
    ''' </summary>
    <Serializable()> _
    Public Class CallTransactionInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        ''' <exclude />
        Public Sub New()
            MyBase.New()
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub 'New

        ''' <exclude />
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

    End Class 'CallTransactionInvalidDeleteException

    ''' <summary>
    ''' Thrown by a delete blocked by Delivery rows for this employee.
    ''' </summary>
    <Serializable()> _
    Public Class DeliveryInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        ''' <exclude />
        Public Sub New()
            MyBase.New()
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub 'New

        ''' <exclude />
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub 'New

        ''' <exclude />
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

    End Class 'DeliveryInvalidDeleteException

#End Region

    ''' <summary>
    ''' Disposes the store created by InitializeMembers. Every public entry point calls it, mostly
    ''' from a Finally block, so dsDefault must not be used again until InitializeMembers runs.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Resets the per-call state that InitializeMembers needs before the store exists, and picks up
    ''' a thread-scoped transaction when the adapter has no usable one.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance()
        ' RcdFound10 starts at 0, so a lookup that never runs counts as not found.
        RcdFound10 = 0
        _Gxremove = False
        ' Placeholder objects. ReadRowEmployee replaces them before any concurrency comparison
        ' reads them.
        m__EmployeeMasterOriginal = New Object
        m__EmployeeCodeOriginal = New Object
        m__EmployeePasswordOriginal = New Object
        m__EmployeeFirstNameOriginal = New Object
        m__EmployeeLastNameOriginal = New Object
        m__EmployeePhoneOriginal = New Object
        m__EmployeeNoteOriginal = New Object
        m__EmployeeDomainUserOriginal = New Object
        m__EmployeeInactiveOriginal = New Object
        m__EmployeePositionIDOriginal = New Object
        m__SecurityLevelIDOriginal = New Object
        _Condition = False
        scmdbuf = ""
        ' A transaction that has been committed or rolled back has a Nothing Connection, so such a
        ' transaction is also replaced by the one in the "_Deklarit_Transaction" thread data slot,
        ' which may itself be Nothing.
        If (Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing) Then
            Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If
    End Sub

    ''' <summary>
    ''' Payload for EmployeeUpdating and EmployeeUpdated: the row being written and whether it is an
    ''' Insert, Update or Delete.
    ''' </summary>
    Public Class EmployeeEventArgs
        Inherits EventArgs
        Public Sub New(ByVal row As EmployeeDataSet.EmployeeRow, ByVal statementType As System.Data.StatementType)
            Me._dataRow = row
            Me._statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property

        ''' <summary>
        ''' Settable, though the adapter keeps working on its own rowEmployee field whatever a
        ''' handler assigns here.
        ''' </summary>
        Public Property Row() As EmployeeDataSet.EmployeeRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As EmployeeDataSet.EmployeeRow)
                _dataRow = Value
            End Set
        End Property

        ''' <summary>
        ''' Both backing fields are public, so they can be read or written directly as well as
        ''' through the properties.
        ''' </summary>
        Public _statementType As System.Data.StatementType

        Public _dataRow As EmployeeDataSet.EmployeeRow
    End Class

End Class 'EmployeeDataAdapter
