' Loads SecurityLevel rows and their SecurityLevelDetails child rows from SQL Server into a
' SecurityLevelDataSet, and writes changed rows back inside one transaction. Every public method
' that touches the database first calls InitializeMembers to build a fresh DataStore and reset the
' shared fields, and ends with Cleanup, which disposes that store. Reads go parent first: a scan
' over SecurityLevel (one row by key, a page, or the whole table) adds each row, and for each one
' a nested scan on a second read-only connection adds its detail rows. Update walks the changed
' parent rows, checks each against the database under an update lock, and runs the INSERT, UPDATE
' or DELETE. It handles the matching child rows after an insert or update, or before a delete,
' raising an Updating event before and an Updated event after each row. The current rows, readers,
' connections and modes live in instance fields shared by all these steps, so calls on one
' instance must not overlap.
Option Explicit On 

Imports System.Data.Sql
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Runtime.Serialization
Imports System.Threading
Imports System.Globalization
Imports System.Resources
Imports Deklarit
Imports Deklarit.Utils
Imports Deklarit.Data

''' <summary>
''' Data off load component for the SecurityLevel table.
''' </summary>
Public Class SecurityLevelDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter
    Implements ISecurityLevelDataAdapter

    ''' <summary>
    ''' Member variable to hold the dataset that the SecurityLevel data is interacting with
    ''' </summary>
    Public SecurityLevelSet As SecurityLevelDataSet

    ''' <summary>
    ''' SQL transaction that the SecurityLevelDataAdapter will participate in.
    ''' </summary>
    Public daCurrentTransaction As IDbTransaction

    ''' <summary>
    ''' The SecurityLevelDetails row currently being processed.
    ''' </summary>
    Public rowSecurityLevelDetails As SecurityLevelDataSet.SecurityLevelDetailsRow
    ''' <summary>
    ''' The SecurityLevel row currently being processed.
    ''' </summary>
    Public rowSecurityLevel As SecurityLevelDataSet.SecurityLevelRow

    ''' <summary>
    ''' This holds the fill primary key for the SecurityLevel row.
    ''' </summary>
    Public fillDataParameters As SqlParameter()


    ''' <summary>
    ''' Resets all per-call state: a throwaway dataset that each caller then replaces with its own,
    ''' the scan flags and original values through Initialize, and a new DataStore over the
    ''' configured connection string. It must run before any data access, because Cleanup disposes
    ''' the previous DataStore at the end of every call.
    ''' </summary>
    Private Sub InitializeMembers()
        SecurityLevelSet = New SecurityLevelDataSet
        ' Initialize runs before the DataStore is built, and it is also where a transaction is
        ' taken from the thread slot when none has been set.
        Initialize()
        dsDefault = New DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Gets or sets the SqlTransaction used by the SecurityLevelDataAdapater when updating the DB.
    ''' </summary>
    Public Shadows Property Transaction() As IDbTransaction
        Get
            ' Initialize reads this value and Update passes it to GetReadWriteConnection, so set
            ' it before calling Update when the writes should join an outside transaction.
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property


    ''' <summary>
    ''' Always reports Passthrough, and the setter discards any value, because columns are read and
    ''' written by fixed names rather than through mappings.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set
    End Property


    ''' <summary>
    ''' Always reports Ignore; assignments are discarded.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set
    End Property


    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            ' A new empty collection is built on every read, so mappings added to the returned
            ' collection are not kept.
            Dim newCollection As New DataTableMappingCollection
            Return newCollection
        End Get
    End Property

    ''' <summary>
    ''' Returns the tables of the given dataset.
    ''' </summary>
    ''' <param name="dataSet">dataSet whose tables are returned.</param>
    ''' <param name="schemaType">The schema type (not used).</param>
    ''' <returns>The tables of the dataset in a DataTable array.</returns>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        ' With no tables the upper bound is -1, which gives an empty array; the dataset's existing
        ' tables are returned as they are and no schema is read from the database.
        Dim destinationRows(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(destinationRows, 0)
        Return destinationRows
    End Function

    ''' <summary>
    ''' Given a DataRecord, this function gets the correct values from it to 
    ''' provide to the primary key Fill function.
    ''' </summary>
    ''' <param name="dataset">dataSet to load data into.</param>
    ''' <param name="dataRecord">The data record with fields to load from.  Expects SecurityLevelID in this parameter.</param>
    ''' <returns>0 on success.</returns>
    Public Overridable Function Fill(ByVal dataSet As SecurityLevelDataSet, ByVal dataRecord As IDataRecord) As Integer
        ' Use the fill by primary key to accomplish the filling.
        Return Fill(dataSet, CType(dataRecord("SecurityLevelID"), Integer))
    End Function

    ''' <summary>
    ''' Given a DataRecord, this function gets the correct values from it to
    ''' provide to the primary key Fill function.
    ''' </summary>
    ''' <param name="dataSet">dataSet to load data into.</param>
    ''' <param name="dataRecord">The data record with fields to load from.  Expects SecurityLevelID in this parameter.</param>
    ''' <returns>0 on success</returns>
    Public Overridable Function Fill(ByVal dataSet As SecurityLevelDataSet, ByVal dataRecord As DataRow) As Integer
        ' Use the fill by primary key to accomplish the filling.
        Return Fill(dataSet, CType(dataRecord("SecurityLevelID"), Integer))
    End Function

    ''' <summary>
    ''' Filling the dataset based on primary key
    ''' </summary>
    ''' <param name="dataSet">dataSet to load data into.</param>
    ''' <param name="securityLevelID">securityLevelID.</param>
    ''' <returns>false if row is not found.</returns>
    Public Overridable Function FillBySecurityLevelID(ByVal dataSet As SecurityLevelDataSet, ByVal securityLevelID As Integer) As Boolean Implements ISecurityLevelDataAdapter.FillBySecurityLevelID
        ' Builds a detached row that carries only the key, so GetByPrimaryKey can read the ID from
        ' it; the row joins the table only if the database returns a match.
        InitializeMembers()
        SecurityLevelSet = dataSet
        rowSecurityLevel = SecurityLevelSet.SecurityLevel.NewSecurityLevelRow

        ' Set the values that the user passed in
        rowSecurityLevel.SecurityLevelID = securityLevelID

        ' SecurityLevel and SecurityLevelDetails Load Data
        Try
            ' On a hit this adds the parent row and then its detail rows; AcceptChanges then marks
            ' every loaded row Unchanged, so a later Update does not treat them as inserts.
            Me.LoadTableSecuritylevel()
            dataSet.AcceptChanges()
        Finally
            ' Runs even when the load throws, disposing the DataStore created by
            ' InitializeMembers.
            Cleanup()
        End Try

        ' RcdFound40 can still be read after Cleanup because it is a plain field; GetByPrimaryKey
        ' set it to 1 for a found row and to 0 otherwise.
        If RcdFound40 = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Filling the dataset based on primary key
    ''' </summary>
    ''' <param name="dataSet">dataSet to load data into.</param>
    ''' <param name="securityLevelID">securityLevelID.</param>
    ''' <returns>0; throws when the row is not found.</returns>
    Public Overridable Function Fill(ByVal dataSet As SecurityLevelDataSet, ByVal securityLevelID As Integer) As Integer Implements ISecurityLevelDataAdapter.Fill
        ' Turns a miss into an exception whose message is the resource string keyed inex,
        ' formatted with the table name.
        If Not FillBySecurityLevelID(dataSet, securityLevelID) Then
            Throw New SecurityLevelNotFoundException( _
                    String.Format(CultureInfo.InvariantCulture, _
                        resourceManager.GetString("inex"), _
                        "SecurityLevel"))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' This overload fill without parameters should be used with care.
    ''' Generally speaking calling this function will result in the loading of a large portion if not the entire table.
    ''' </summary>
    ''' <param name="dataSet">dataSet to load data into.</param>
    ''' <returns>0 at all times</returns>
    Public Overridable Function Fill(ByVal dataSet As SecurityLevelDataSet) As Integer Implements ISecurityLevelDataAdapter.Fill
        ' Once GetFillParameters has created the parameter array, this overload becomes a key
        ' lookup on the first parameter's value. For example, a Value of 7 gives Fill(dataSet, 7),
        ' which throws when ID 7 is missing, and a Value still set to Nothing makes ToString
        ' throw.
        If Not fillDataParameters Is Nothing Then
            ' Someone changed the FillParameters collection but didn't 
            ' update it.  We'll do the work for them
            Return Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString()))
        End If
        Try
            InitializeMembers()
            ' Rows go straight into the caller's dataset. With startRow 0 and maxRows -1 the scan
            ' selects the whole table in key order, and the row counter never reaches -1, so every
            ' row is loaded.
            SecurityLevelSet = dataSet


            ' Load Data 
            LoadChildSecuritylevel(0, -1)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0
    End Function


    ''' <summary>
    ''' Fills the dataset; a dataset of another type gets the loaded data merged into it.
    ''' </summary>
    ''' <param name="dataSet">dataSet to load data into.</param>
    ''' <returns>0 at all times</returns>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, ISecurityLevelDataAdapter.Fill
        ' TryCast yields Nothing for any other DataSet type and for a Nothing argument, and both
        ' take the merge path; a Nothing argument then fails at Merge.
        SecurityLevelSet = TryCast(dataSet, SecurityLevelDataSet)
        If Not SecurityLevelSet Is Nothing Then
            Return Fill(SecurityLevelSet)
        Else
            ' Loads everything into a fresh typed set and merges it in, so the caller's dataset
            ' gains the SecurityLevel and SecurityLevelDetails tables along with their rows.
            SecurityLevelSet = New SecurityLevelDataSet
            Fill(SecurityLevelSet)
            dataset.Merge(SecurityLevelSet)

            Return 0
        End If
    End Function

    ''' <summary>
    ''' Loads a page.
    ''' </summary>
    ''' <param name="dataSet">dataSet to load data into.</param>
    ''' <param name="startRow">The start row to load.</param>
    ''' <param name="maxRows">The max rows to load.</param>
    ''' <remarks>NOTE: This function is prone to error if the data in the table changes during paging.  When fetching data using paging, 
    ''' it is recommended that one use stored procedures.  Developers should evaluate their data and requirements before picking an approach.
    ''' This is just an approach to paging.</remarks>
    Public Overridable Function FillPage(ByVal dataSet As SecurityLevelDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISecurityLevelDataAdapter.FillPage
        ' Store the incoming dataset internally
        InitializeMembers()
        ' Paging goes by position in SecurityLevelID order. For example, startRow 20 with maxRows
        ' 10 loads the 21st to 30th IDs, each with all of its detail rows, and a negative maxRows
        ' loads every row and ignores startRow.
        SecurityLevelSet = dataSet

        Try
            ' Load the differents datasets and tables
            LoadChildSecuritylevel(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        ' Returns 0 whether or not any row was found.
        Return 0
    End Function

    ''' <summary>
    ''' Wraps GetInternalRecordCount between InitializeMembers and Cleanup, so the count query gets
    ''' its own DataStore.
    ''' </summary>
    Public Overridable Function GetRecordCount() As Integer Implements ISecurityLevelDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Determines the total count of records in this table.
    ''' </summary>
    ''' <returns>Total count of records in the database for this object</returns>
    Private Function GetInternalRecordCount() As Integer
        ' The NOLOCK hint lets the count include uncommitted rows, so the total can differ from
        ' what a later page load returns.
        connSecurityLevelSelect1 = dsDefault.GetReadOnlyConnection

        cmSecurityLevelSelect1 = connSecurityLevelSelect1.GetCommand("SELECT COUNT(*) FROM [SecurityLevel] (NOLOCK) " _
          , False)


        ' The reader is used at column 0 with no Read call, so FetchData is relied on to leave it
        ' on the single COUNT row.
        SecurityLevelSelect1 = cmSecurityLevelSelect1.FetchData()

        Dim retVal As Integer
        If SecurityLevelSelect1.IsDBNull(0) Then
            retVal = 0
        Else

            retVal = SecurityLevelSelect1.GetInt32(0)
        End If

        ' The reader is closed before its connection goes back to the DataStore.
        SecurityLevelSelect1.Close()
        dsDefault.CloseConnection(connSecurityLevelSelect1)

        Return retVal
    End Function


    ''' <summary>
    ''' Returns the parameter objects used by the Fill methods, creating them on first use.
    ''' </summary>
    ''' <returns>An array of IDataParameters holding the SecurityLevelID parameter.</returns>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        ' The array is created once and then reused, so a caller can set Value on the returned
        ' parameter and have Fill(dataSet) use it as the key.
        If fillDataParameters Is Nothing Then
            Dim workParam As New SqlParameter("SecurityLevelID", SqlDbType.Int)

            fillDataParameters = New SqlParameter() {workParam}
        End If

        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Persists a dataset to the database.
    ''' </summary>
    ''' <param name="dataSet">DataSet to save out.</param>
    ''' <returns>0 on success</returns>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update, ISecurityLevelDataAdapter.Update
        ' A new DataStore is built for this call; the connection below joins daCurrentTransaction
        ' when one is set.
        InitializeMembers()

        Try
            ' Determine the connection
            connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
            ' CType throws InvalidCastException for a dataset of another type, and the Catch
            ' disposes the store and rethrows. A Nothing argument passes the cast and is rejected
            ' further down with an ArgumentException.
            SecurityLevelSet = CType(dataSet, SecurityLevelDataSet)
        Catch
            Cleanup()
            Throw
        End Try

        If Not SecurityLevelSet Is Nothing Then
            Try
                ' Start a transaction so that the add/update/delete is done atomically
                connDefault.BeginTransaction()
                ' Everything from here to Commit runs in one transaction. Any exception, including
                ' the lock, changed-data and delete-check exceptions and any thrown by event
                ' handlers, rolls all of it back and is rethrown.
                Try
                    Dim currentSecurityLevel As SecurityLevelDataSet.SecurityLevelRow
                    ' Only parent rows drive this loop; detail rows are written only through their
                    ' parent's processing, so the parent row must itself be changed for its
                    ' details to be reached.
                    For Each currentSecurityLevel In SecurityLevelSet.SecurityLevel

                        ' Set the private row member so the updates contain the correct information
                        rowSecurityLevel = currentSecurityLevel

                        ' Unchanged rows are skipped. Deleted rows stay in the table until
                        ' AcceptChanges, so they are picked up here.
                        If Deklarit.Data.Helpers.IsRowChanged(rowSecurityLevel) Then

                            ' Read the state of the objects then call updates
                            ReadRowSecuritylevel()

                            ' By this point ReadRowSecuritylevel has set Gx_mode, _Gxremove and
                            ' the original values, and for a deleted row it has replaced
                            ' rowSecurityLevel with a copy of its original version.
                            If rowSecurityLevel.RowState = DataRowState.Added Then
                                InsertSecuritylevel()
                            Else
                                If _Gxremove = True Then
                                    Delete()
                                Else
                                    UpdateSecuritylevel()
                                End If
                            End If
                        End If
                    Next

                    ' Commit the data.
                    connDefault.Commit()

                    ' Runs only after Commit succeeds, so when a write fails the rows keep their
                    ' Added, Modified or Deleted states.
                    dataSet.AcceptChanges()
                Catch ex As Exception
                    ' Rollback the transaction on any errors.
                    connDefault.Rollback()
                    Throw
                End Try
            Finally
                ' Cleanup any state
                Cleanup()
            End Try
        Else
            Cleanup()
            ' Reached only for a Nothing argument, after the store has been disposed.
            Throw New ArgumentException(ResourceManager.GetString("nulldset"))
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Adds the row that the current scan position has just filled.
    ''' </summary>
    Private Sub LoadRowSecurityleveldetails()
        AddRowSecurityleveldetails()

    End Sub

    ''' <summary>
    ''' Prepares the current detail row for writing. The mode comes from its row state, and a
    ''' deleted row is swapped for a copy of its original values, because a deleted DataRow's
    ''' current values cannot be read and the key columns are needed for the WHERE clauses.
    ''' </summary>
    Private Sub ReadRowSecurityleveldetails()
        ' Preserve the mode for de-cascading updates
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowSecurityLevelDetails.RowState)

        If rowSecurityLevelDetails.RowState = DataRowState.Added Then
        Else
        End If

        ' ProcessNestedLevelSecurityleveldetails reads _Gxremove17 to choose the delete path.
        _Gxremove17 = rowSecurityLevelDetails.RowState = DataRowState.Deleted

        ' Set the values from the original version of the row 

        If _Gxremove17 = True Then
            rowSecurityLevelDetails = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowSecurityLevelDetails), SecurityLevelDataSet.SecurityLevelDetailsRow)
        End If
    End Sub


    ''' <summary>
    ''' Skipped for inserts. For updates and deletes it locks the detail row with UPDLOCK inside the
    ''' open transaction and requires a row that matches all three column values. For example, if
    ''' another user removed that form row, HasMoreRows is false and
    ''' SecurityLevelDetailsDataChangedException aborts the whole Update.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencySecurityleveldetails()
        If Gx_mode <> StatementType.Insert Then

            Dim SecurityLevelDetailsSelectOCC2 As IDataReader
            Dim cmSecurityLevelDetailsSelectOCC2 As ReadWriteCommand
            cmSecurityLevelDetailsSelectOCC2 = connDefault.GetCommand("SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] (UPDLOCK) WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled " _
            , False)

            ' Parameters are added only when the command has none, so a command handed back with
            ' its parameters already in place is reused. Values are then set by position, in the
            ' order the parameters were added.
            If cmSecurityLevelDetailsSelectOCC2.IDbCommand.Parameters.Count = 0 Then
                cmSecurityLevelDetailsSelectOCC2.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelID", SqlDbType.Int))
                cmSecurityLevelDetailsSelectOCC2.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelForm", SqlDbType.VarChar, 50))
                cmSecurityLevelDetailsSelectOCC2.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelFieldsEnabled", SqlDbType.VarChar, 500))
            End If

            cmSecurityLevelDetailsSelectOCC2.SetParameter(0, rowSecurityLevelDetails("SecurityLevelID"))
            cmSecurityLevelDetailsSelectOCC2.SetParameter(1, rowSecurityLevelDetails("SecurityLevelForm"))
            cmSecurityLevelDetailsSelectOCC2.SetParameter(2, rowSecurityLevelDetails("SecurityLevelFieldsEnabled"))

            SecurityLevelDetailsSelectOCC2 = cmSecurityLevelDetailsSelectOCC2.FetchData

            ' Locked is tested before the row test, so a locked row is reported as locked rather
            ' than as changed.
            If cmSecurityLevelDetailsSelectOCC2.Locked Then
                SecurityLevelDetailsSelectOCC2.Close()
                Throw New SecurityLevelDetailsDataLockedException(String.Format(CultureInfo.InvariantCulture, ResourceManager.GetString("lock"), "SecurityLevelDetails"))
            End If

            If Not cmSecurityLevelDetailsSelectOCC2.HasMoreRows Then
                SecurityLevelDetailsSelectOCC2.Close()
                Throw New SecurityLevelDetailsDataChangedException(String.Format(CultureInfo.InvariantCulture, ResourceManager.GetString("waschg"), "SecurityLevelDetails"))
            End If

            SecurityLevelDetailsSelectOCC2.Close()
        End If
    End Sub


    ''' <summary>
    ''' The mode is Insert here, so the concurrency check returns at once; the Updating event fires
    ''' before the INSERT and Updated fires after it.
    ''' </summary>
    Private Sub InsertSecurityleveldetails()

        CheckOptimisticConcurrencySecurityleveldetails()

        ' During an insert we validate the record before we do the insert
        AfterConfirmSecurityleveldetails()

        Dim cmSecurityLevelDetails2 As ReadWriteCommand = connDefault.GetCommand("INSERT INTO [SecurityLevelDetails] ([SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]) VALUES (@SecurityLevelID, @SecurityLevelForm, @SecurityLevelFieldsEnabled)" _
        , False)

        If cmSecurityLevelDetails2.IDbCommand.Parameters.Count = 0 Then
            cmSecurityLevelDetails2.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelID", SqlDbType.Int))
            cmSecurityLevelDetails2.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelForm", SqlDbType.VarChar, 50))
            cmSecurityLevelDetails2.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelFieldsEnabled", SqlDbType.VarChar, 500))
        End If

        cmSecurityLevelDetails2.SetParameter(0, rowSecurityLevelDetails("SecurityLevelID"))
        cmSecurityLevelDetails2.SetParameter(1, rowSecurityLevelDetails("SecurityLevelForm"))
        cmSecurityLevelDetails2.SetParameter(2, rowSecurityLevelDetails("SecurityLevelFieldsEnabled"))

        cmSecurityLevelDetails2.ExecuteStmt()

        ' When the command reports a duplicate key, SecurityLevelDetailsDuplicateKeyException is
        ' thrown and Update's Catch rolls back the transaction.
        If cmSecurityLevelDetails2.DupKey Then
            Throw New SecurityLevelDetailsDuplicateKeyException(ResourceManager.GetString("noupdate"))
        End If

        OnSecurityLevelDetailsUpdated(New SecurityLevelDetailsEventArgs(rowSecurityLevelDetails, StatementType.Insert))

        EndLevelSecurityleveldetails()
    End Sub

    ''' <summary>
    ''' Locks and verifies the row through the concurrency check, then raises Updating and Updated
    ''' with StatementType.Update.
    ''' </summary>
    Private Sub UpdateSecurityleveldetails()

        CheckOptimisticConcurrencySecurityleveldetails()

        ' During an Update we will validate the record before we do the update
        AfterConfirmSecurityleveldetails()

        OnSecurityLevelDetailsUpdated(New SecurityLevelDetailsEventArgs(rowSecurityLevelDetails, StatementType.Update))


        EndLevelSecurityleveldetails()
    End Sub

    ''' <summary>
    ''' The WHERE clause below uses the original column values, taken from the clone made in
    ''' ReadRowSecurityleveldetails.
    ''' </summary>
    Private Sub DeleteSecurityleveldetails()
        Gx_mode = StatementType.Delete


        CheckOptimisticConcurrencySecurityleveldetails()

        ' During a delete we check the record before we do the delete

        AfterConfirmSecurityleveldetails()


        Dim cmSecurityLevelDetails4 As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [SecurityLevelDetails] " _
        & " WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled", False)

        If cmSecurityLevelDetails4.IDbCommand.Parameters.Count = 0 Then
            cmSecurityLevelDetails4.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelID", SqlDbType.Int))
            cmSecurityLevelDetails4.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelForm", SqlDbType.VarChar, 50))
            cmSecurityLevelDetails4.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelFieldsEnabled", SqlDbType.VarChar, 500))
        End If


        cmSecurityLevelDetails4.ErrorMask = ErrorMask.EXCLUDE_DUP_KEY
        cmSecurityLevelDetails4.SetParameter(0, rowSecurityLevelDetails("SecurityLevelID"))
        cmSecurityLevelDetails4.SetParameter(1, rowSecurityLevelDetails("SecurityLevelForm"))
        cmSecurityLevelDetails4.SetParameter(2, rowSecurityLevelDetails("SecurityLevelFieldsEnabled"))

        cmSecurityLevelDetails4.ExecuteStmt()

        ' Updated fires after the DELETE has run but before the row is marked deleted.
        OnSecurityLevelDetailsUpdated(New SecurityLevelDetailsEventArgs(rowSecurityLevelDetails, StatementType.Delete))

        rowSecurityLevelDetails.Delete()
        ' Gx_mode is saved and restored around EndLevelSecurityleveldetails, so the caller's mode
        ' is unchanged on return.
        sMode43 = Gx_mode
        Gx_mode = StatementType.Delete
        EndLevelSecurityleveldetails()
        Gx_mode = sMode43
    End Sub


    Private Sub EndLevelSecurityleveldetails()
        If Gx_mode <> StatementType.Insert Then
        End If
    End Sub


    ''' <summary>
    ''' Opens a second read-only connection, so the detail reader can run while the parent scan
    ''' reader stays open. rowSecurityLevelDetails must already carry the parent ID, which
    ''' CreateNewRowSecurityleveldetails copies in.
    ''' </summary>
    Private Sub ScanStartSecurityleveldetails()

        connSecurityLevelDetailsSelect2 = dsDefault.GetReadOnlyConnection

        cmSecurityLevelDetailsSelect2 = connSecurityLevelDetailsSelect2.GetCommand("SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] (NOLOCK) " _
        & "WHERE [SecurityLevelID] = @SecurityLevelID " _
        & "ORDER BY [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] " _
        , False)

        If cmSecurityLevelDetailsSelect2.IDbCommand.Parameters.Count = 0 _
        Then
            cmSecurityLevelDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelID", SqlDbType.Int))
        End If
        cmSecurityLevelDetailsSelect2.SetParameter(0, rowSecurityLevelDetails("SecurityLevelID"))

        SecurityLevelDetailsSelect2 = cmSecurityLevelDetailsSelect2.FetchData()

        ' ScanLoadSecurityleveldetails then sets RcdFound43 to 1 when a first row exists, so the
        ' load loop runs only for a parent that has details.
        RcdFound43 = 0

        ScanLoadSecurityleveldetails()
    End Sub

    ''' <summary>
    ''' Advances the detail reader and copies the next row's values into the fresh row; after the
    ''' last row RcdFound43 stays 0, which ends LoadDataSecurityleveldetails.
    ''' </summary>
    Private Sub ScanNextSecurityleveldetails()
        cmSecurityLevelDetailsSelect2.HasMoreRows = SecurityLevelDetailsSelect2.Read()

        RcdFound43 = 0

        ScanLoadSecurityleveldetails()
    End Sub

    ''' <summary>
    ''' Advances without copying any values, only setting RcdFound43 from whether a row was read.
    ''' </summary>
    Private Sub SkipNextSecurityleveldetails()
        cmSecurityLevelDetailsSelect2.HasMoreRows = SecurityLevelDetailsSelect2.Read()

        RcdFound43 = 0

        If cmSecurityLevelDetailsSelect2.HasMoreRows = True Then
            RcdFound43 = 1
        End If

    End Sub

    ''' <summary>
    ''' Only the form and fields-enabled columns are copied, because the ID is already set from the
    ''' parent and the query's WHERE clause returns only rows with that ID.
    ''' </summary>
    Private Sub ScanLoadSecurityleveldetails()

        Gx_mode = StatementType.Select

        If cmSecurityLevelDetailsSelect2.HasMoreRows = True Then

            RcdFound43 = 1

            rowSecurityLevelDetails("SecurityLevelForm") = DsDefault.Db.GetString(SecurityLevelDetailsSelect2, 1)
            rowSecurityLevelDetails("SecurityLevelFieldsEnabled") = DsDefault.Db.GetString(SecurityLevelDetailsSelect2, 2)
        End If
    End Sub


    ''' <summary>
    ''' Closes the detail reader and returns its connection; it is called once, after the load loop
    ''' ends.
    ''' </summary>
    Private Sub ScanEndSecurityleveldetails()

        SecurityLevelDetailsSelect2.Close()
        dsDefault.CloseConnection(connSecurityLevelDetailsSelect2)

    End Sub

    ''' <summary>
    ''' Raises Updating with the current mode before the statement for the row runs; an exception
    ''' from a handler stops the write and rolls back Update.
    ''' </summary>
    Private Sub AfterConfirmSecurityleveldetails()
        OnSecurityLevelDetailsUpdating(New SecurityLevelDetailsEventArgs(rowSecurityLevelDetails, Gx_mode))

    End Sub

    Private Sub AddRowSecurityleveldetails()
        SecurityLevelSet.SecurityLevelDetails.AddSecurityLevelDetailsRow(rowSecurityLevelDetails)
    End Sub

    ''' <summary>
    ''' Single-row load: the parent row is added and its details loaded only when GetByPrimaryKey
    ''' found it, so a missing ID leaves the dataset untouched.
    ''' </summary>
    Private Sub LoadTableSecuritylevel()

        GetByPrimaryKey()
        If RcdFound40 = 1 Then
            AddRowSecuritylevel()
            LoadChildSecurityleveldetails()
        End If
    End Sub

    ''' <summary>
    ''' Called for each row of a table scan; it adds the scanned parent row, then loads its detail
    ''' rows using the ID just read.
    ''' </summary>
    Private Sub LoadRowSecuritylevel()

        AddRowSecuritylevel()
        ' SecurityLevelDetails onAfterLoad

        LoadChildSecurityleveldetails()

    End Sub

    ''' <summary>
    ''' Captures the values that CheckOptimisticConcurrencySecuritylevel compares with the database.
    ''' Rows that came from the database give their Original version, while new rows give their
    ''' current values, because an Added row has no Original version.
    ''' </summary>
    Private Sub ReadRowSecuritylevel()
        ' Preserve the mode for de-cascading updates
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowSecurityLevel.RowState)

        If rowSecurityLevel.RowState <> DataRowState.Added Then
            m__SecurityLevelDescriptionOriginal = rowSecurityLevel("SecurityLevelDescription", System.Data.DataRowVersion.Original)
            m__SecurityLevelActiveOriginal = rowSecurityLevel("SecurityLevelActive", System.Data.DataRowVersion.Original)

        Else
            m__SecurityLevelDescriptionOriginal = rowSecurityLevel("SecurityLevelDescription")
            m__SecurityLevelActiveOriginal = rowSecurityLevel("SecurityLevelActive")

        End If

        ' _Gxremove sends Update down the Delete path. For a deleted row, the working row is then
        ' replaced by a copy of its original values so its ID can still be read.
        _Gxremove = rowSecurityLevel.RowState = DataRowState.Deleted

        ' Set the values from the original version of the row 

        If _Gxremove = True Then
            rowSecurityLevel = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowSecurityLevel), SecurityLevelDataSet.SecurityLevelRow)
        End If
    End Sub


    ''' <summary>
    ''' Reads one row by the ID already set on rowSecurityLevel, using a local connection that is
    ''' closed before returning. On a hit it overwrites the row's three columns and sets RcdFound40
    ''' to 1, otherwise it sets it to 0.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim SecurityLevelSelect3 As IDataReader
        Dim cmSecurityLevelSelect3 As ReadOnlyCommand
        Dim connSecurityLevelSelect3 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection

        cmSecurityLevelSelect3 = connSecurityLevelSelect3.GetCommand("SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] (NOLOCK) " _
        & "WHERE [SecurityLevelID] = @SecurityLevelID ", False)


        If cmSecurityLevelSelect3.IDbCommand.Parameters.Count = 0 Then
            cmSecurityLevelSelect3.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelID", SqlDbType.Int))
        End If
        cmSecurityLevelSelect3.SetParameter(0, rowSecurityLevel("SecurityLevelID"))

        SecurityLevelSelect3 = cmSecurityLevelSelect3.FetchData()


        If cmSecurityLevelSelect3.HasMoreRows = True Then
            RcdFound40 = 1

            rowSecurityLevel("SecurityLevelID") = DsDefault.Db.GetInt32(SecurityLevelSelect3, 0)
            rowSecurityLevel("SecurityLevelDescription") = DsDefault.Db.GetString(SecurityLevelSelect3, 1)
            rowSecurityLevel("SecurityLevelActive") = DsDefault.Db.GetBoolean(SecurityLevelSelect3, 2)

            ' Saves and restores Gx_mode around the switch to Select, so the caller's mode is the
            ' same afterwards.
            sMode40 = Gx_mode
            Gx_mode = StatementType.Select
            Gx_mode = sMode40
        Else
            RcdFound40 = 0

        End If

        SecurityLevelSelect3.Close()

        DsDefault.CloseConnection(connSecurityLevelSelect3)
    End Sub

    ''' <summary>
    ''' Skipped for inserts. Otherwise the row is read under UPDLOCK within the open transaction,
    ''' and then compared with the values captured by ReadRowSecuritylevel.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencySecuritylevel()
        If Gx_mode <> StatementType.Insert Then

            Dim SecurityLevelSelectOCC4 As IDataReader
            Dim cmSecurityLevelSelectOCC4 As ReadWriteCommand
            cmSecurityLevelSelectOCC4 = connDefault.GetCommand("SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] (UPDLOCK) WHERE [SecurityLevelID] = @SecurityLevelID " _
            , False)

            If cmSecurityLevelSelectOCC4.IDbCommand.Parameters.Count = 0 Then
                cmSecurityLevelSelectOCC4.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelID", SqlDbType.Int))
            End If

            cmSecurityLevelSelectOCC4.SetParameter(0, rowSecurityLevel("SecurityLevelID"))

            SecurityLevelSelectOCC4 = cmSecurityLevelSelectOCC4.FetchData

            If cmSecurityLevelSelectOCC4.Locked Then
                SecurityLevelSelectOCC4.Close()
                Throw New SecurityLevelDataLockedException(String.Format(CultureInfo.InvariantCulture, ResourceManager.GetString("lock"), "SecurityLevel"))
            End If

            ' Throws when the row is gone, when the description differs, or when the active flag
            ' differs. For example, if the dataset loaded description A with active True and the
            ' database now holds B, the description test fails and
            ' SecurityLevelDataChangedException ends the Update with a rollback.
            If (Not (cmSecurityLevelSelectOCC4.HasMoreRows _
                        AndAlso StringUtil.ObjectStringEquals(m__SecurityLevelDescriptionOriginal, dsDefault.Db.GetString(SecurityLevelSelectOCC4, 1))) _
                        OrElse Not m__SecurityLevelActiveOriginal.Equals(dsDefault.Db.GetBoolean(SecurityLevelSelectOCC4, 2))) Then
                SecurityLevelSelectOCC4.Close()
                Throw New SecurityLevelDataChangedException(String.Format(CultureInfo.InvariantCulture, ResourceManager.GetString("waschg"), "SecurityLevel"))
            End If

            SecurityLevelSelectOCC4.Close()
        End If
    End Sub

    ''' <summary>
    ''' ReadRowSecuritylevel left Gx_mode at Insert, so the concurrency check does nothing here.
    ''' </summary>
    Private Sub InsertSecuritylevel()

        CheckOptimisticConcurrencySecuritylevel()

        ' During an insert we validate the record before we do the insert
        AfterConfirmSecuritylevel()

        Dim SecurityLevelSelect5 As IDataReader

        ' The ID column is left out of the INSERT, and the batched SCOPE_IDENTITY returns the
        ' value the server generated in this scope.
        Dim cmSecurityLevel2 As ReadWriteCommand = connDefault.GetCommand("INSERT INTO [SecurityLevel] ([SecurityLevelDescription], [SecurityLevelActive]) VALUES (@SecurityLevelDescription, @SecurityLevelActive); SELECT SCOPE_IDENTITY()" _
        , False)

        If cmSecurityLevel2.IDbCommand.Parameters.Count = 0 Then
            cmSecurityLevel2.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelDescription", SqlDbType.VarChar, 50))
            cmSecurityLevel2.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelActive", SqlDbType.Bit))
        End If

        cmSecurityLevel2.SetParameter(0, rowSecurityLevel("SecurityLevelDescription"))
        cmSecurityLevel2.SetParameter(1, rowSecurityLevel("SecurityLevelActive"))

        SecurityLevelSelect5 = cmSecurityLevel2.FetchData
        ' SCOPE_IDENTITY comes back as a decimal, hence GetDecimal before the conversion; the
        ' child pass that follows compares detail rows against this new ID.
        rowSecurityLevel.SecurityLevelID = Convert.ToInt32(SecurityLevelSelect5.GetDecimal(0))
        SecurityLevelSelect5.Close()

        If cmSecurityLevel2.DupKey Then
        End If


        ' Updated fires before the child rows are processed.
        OnSecurityLevelUpdated(New SecurityLevelEventArgs(rowSecurityLevel, StatementType.Insert))

        ProcessLevelSecuritylevel()

        EndLevelSecuritylevel()
    End Sub

    ''' <summary>
    ''' Writes both data columns by ID after the concurrency check and the Updating event, then
    ''' processes this parent's changed detail rows.
    ''' </summary>
    Private Sub UpdateSecuritylevel()

        CheckOptimisticConcurrencySecuritylevel()

        ' During an Update we will validate the record before we do the update
        AfterConfirmSecuritylevel()

        Dim cmSecurityLevel4 As ReadWriteCommand = connDefault.GetCommand("UPDATE [SecurityLevel] SET [SecurityLevelDescription]=@SecurityLevelDescription, [SecurityLevelActive]=@SecurityLevelActive " _
        & " WHERE [SecurityLevelID] = @SecurityLevelID", False)

        If cmSecurityLevel4.IDbCommand.Parameters.Count = 0 Then
            cmSecurityLevel4.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelDescription", SqlDbType.VarChar, 50))
            cmSecurityLevel4.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelActive", SqlDbType.Bit))
            cmSecurityLevel4.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelID", SqlDbType.Int))
        End If

        cmSecurityLevel4.SetParameter(0, rowSecurityLevel("SecurityLevelDescription"))
        cmSecurityLevel4.SetParameter(1, rowSecurityLevel("SecurityLevelActive"))
        cmSecurityLevel4.SetParameter(2, rowSecurityLevel("SecurityLevelID"))

        cmSecurityLevel4.ExecuteStmt()

        OnSecurityLevelUpdated(New SecurityLevelEventArgs(rowSecurityLevel, StatementType.Update))

        ProcessLevelSecuritylevel()

        EndLevelSecuritylevel()
    End Sub

    ''' <summary>
    ''' Order matters here. The parent row is checked and locked first, then its changed detail
    ''' rows, including the deleted ones, are written, and only then is the parent row deleted, so
    ''' any detail rows deleted in the dataset are removed before the parent DELETE runs.
    ''' </summary>
    Private Sub Delete()

        Gx_mode = StatementType.Delete

        CheckOptimisticConcurrencySecuritylevel()


        ProcessNestedLevelSecurityleveldetails()

        ' During a delete we check the record before we do the delete

        AfterConfirmSecuritylevel()


        Dim cmSecurityLevel6 As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [SecurityLevel] " _
        & " WHERE [SecurityLevelID] = @SecurityLevelID", False)

        If cmSecurityLevel6.IDbCommand.Parameters.Count = 0 Then
            cmSecurityLevel6.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelID", SqlDbType.Int))
        End If


        cmSecurityLevel6.ErrorMask = ErrorMask.EXCLUDE_DUP_KEY
        cmSecurityLevel6.SetParameter(0, rowSecurityLevel("SecurityLevelID"))

        cmSecurityLevel6.ExecuteStmt()


        ' A foreign key failure is explained by querying Employee; if any employee still refers to
        ' this ID, EmployeeInvalidDeleteException is thrown and Update rolls back.
        If cmSecurityLevel6.ForeignKeyError Then
            ' Find out which related table blocks the delete
            CheckDeleteErrorsSecuritylevel()
        End If

        OnSecurityLevelUpdated(New SecurityLevelEventArgs(rowSecurityLevel, StatementType.Delete))

        rowSecurityLevel.Delete()
        sMode40 = Gx_mode
        Gx_mode = StatementType.Delete
        EndLevelSecuritylevel()
        Gx_mode = sMode40
    End Sub

    ''' <summary>
    ''' Uses its own read-only connection with NOLOCK, and closes it on both the throwing path and
    ''' the normal path.
    ''' </summary>
    Private Sub CheckDeleteErrorsSecuritylevel()
        Dim EmployeeSelect7 As IDataReader
        Dim cmEmployeeSelect7 As ReadOnlyCommand
        Dim connEmployeeSelect7 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection

        cmEmployeeSelect7 = connEmployeeSelect7.GetCommand("SELECT [EmployeeID] FROM [Employee] (NOLOCK) " _
        & "WHERE [SecurityLevelID] = @SecurityLevelID " _
        , False)


        If cmEmployeeSelect7.IDbCommand.Parameters.Count = 0 Then
            cmEmployeeSelect7.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelID", SqlDbType.Int))
        End If
        cmEmployeeSelect7.SetParameter(0, rowSecurityLevel("SecurityLevelID"))

        EmployeeSelect7 = cmEmployeeSelect7.FetchData()

        If cmEmployeeSelect7.HasMoreRows = True Then
            EmployeeSelect7.Close()
            Me.DsDefault.CloseConnection(connEmployeeSelect7)
            Throw New EmployeeInvalidDeleteException(String.Format(ResourceManager.GetString("del"), "Employee"))
        End If
        EmployeeSelect7.Close()
        Me.DsDefault.CloseConnection(connEmployeeSelect7)

    End Sub

    ''' <summary>
    ''' Goes through every detail row in the dataset and writes those that changed and belong to the
    ''' current parent. The Original version is used for deleted rows because reading the current
    ''' version of a deleted DataRow throws.
    ''' </summary>
    Private Sub ProcessNestedLevelSecurityleveldetails()

        For Each rowSecurityLevelDetails2 As DataRow In SecurityLevelSet.SecurityLevelDetails

            ' Get the current row from the table
            rowSecurityLevelDetails = CType(rowSecurityLevelDetails2, SecurityLevelDataSet.SecurityLevelDetailsRow)

            ' We need to run the update if the row has changed
            If Deklarit.Data.Helpers.IsRowChanged(rowSecurityLevelDetails) Then

                ' If the row has been deleted, original values should be used in comparison to parent row 
                Dim isChildRow As Boolean
                If rowSecurityLevelDetails.RowState <> DataRowState.Deleted Then
                    ' For example, with parent ID 5, a modified detail row with ID 5 is processed
                    ' here, while one with ID 6 waits for its own parent's pass.
                    isChildRow = rowSecurityLevelDetails.SecurityLevelID = rowSecurityLevel.SecurityLevelID
                Else
                    isChildRow = rowSecurityLevelDetails("SecurityLevelID", System.Data.DataRowVersion.Original).Equals(rowSecurityLevel.SecurityLevelID)
                End If

                If isChildRow Then

                    ReadRowSecurityleveldetails()

                    If rowSecurityLevelDetails.RowState = DataRowState.Added Then
                        ' Gx_mode is set explicitly on each branch, replacing the value
                        ' ReadRowSecurityleveldetails derived, before the insert, delete or update
                        ' routine reads it.
                        Gx_mode = StatementType.Insert
                        InsertSecurityleveldetails()
                    Else
                        If _Gxremove17 = True Then

                            Gx_mode = StatementType.Delete
                            DeleteSecurityleveldetails()
                        Else

                            Gx_mode = StatementType.Update
                            UpdateSecurityleveldetails()
                        End If
                    End If
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' The child pass changes Gx_mode for every detail row, so the parent's mode is saved first and
    ''' restored afterwards.
    ''' </summary>
    Private Sub ProcessLevelSecuritylevel()
        sMode40 = Gx_mode
        ProcessNestedLevelSecurityleveldetails()
        Gx_mode = sMode40

    End Sub


    Private Sub EndLevelSecuritylevel()
        If Gx_mode <> StatementType.Insert Then
        End If
    End Sub


    ''' <summary>
    ''' Builds one of three queries, all ordered by SecurityLevelID: a negative maxRows selects the
    ''' whole table, startRow 0 selects the first maxRows rows, and any other startRow excludes the
    ''' first startRow IDs and takes the next maxRows.
    ''' </summary>
    Private Sub ScanStartSecuritylevel(ByVal startRow As Integer, ByVal maxRows As Integer)

        connSecurityLevelSelect4 = dsDefault.GetReadOnlyConnection

        ' A maxRows of 0 produces TOP 0 and loads nothing. A negative startRow with a non-negative
        ' maxRows puts a negative number after TOP, which SQL Server rejects.
        If maxRows >= 0 Then

            If startRow = 0 Then
                scmdbuf = "SELECT TOP " + maxRows.ToString + "  [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] (NOLOCK) ORDER BY [SecurityLevelID]"
            Else
                ' For example, with startRow 20 and maxRows 10, the innermost query picks the
                ' first 20 IDs, the middle one the next 10 IDs not among them, and the outer query
                ' returns those 10 rows in key order.
                scmdbuf = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] (NOLOCK) WHERE [SecurityLevelID] IN ( SELECT TOP " + maxRows.ToString + " [SecurityLevelID]  FROM [SecurityLevel] (NOLOCK) WHERE [SecurityLevelID] NOT IN ( SELECT TOP " + startRow.ToString + " [SecurityLevelID]  FROM [SecurityLevel] (NOLOCK) ORDER BY [SecurityLevelID]) ORDER BY [SecurityLevelID]) ORDER BY [SecurityLevelID]"
            End If

        Else
            scmdbuf = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] (NOLOCK) ORDER BY [SecurityLevelID] "
        End If

        cmSecurityLevelSelect4 = connSecurityLevelSelect4.GetCommand(scmdbuf, False)

        SecurityLevelSelect4 = cmSecurityLevelSelect4.FetchData()

        ' RcdFound40 is reset here, then ScanLoadSecuritylevel sets it from the first row.
        RcdFound40 = 0

        ScanLoadSecuritylevel()
    End Sub


    ''' <summary>
    ''' Advances the parent reader; after the last row RcdFound40 stays 0, which ends the loop in
    ''' LoadDataSecuritylevel.
    ''' </summary>
    Private Sub ScanNextSecuritylevel()
        cmSecurityLevelSelect4.HasMoreRows = SecurityLevelSelect4.Read()

        RcdFound40 = 0

        ScanLoadSecuritylevel()
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into rowSecurityLevel. It is called by ScanStart, again at
    ''' the top of LoadDataSecuritylevel for the same first row, and by ScanNext.
    ''' </summary>
    Private Sub ScanLoadSecuritylevel()

        Gx_mode = StatementType.Select

        If cmSecurityLevelSelect4.HasMoreRows = True Then

            RcdFound40 = 1

            rowSecurityLevel("SecurityLevelID") = DsDefault.Db.GetInt32(SecurityLevelSelect4, 0)
            rowSecurityLevel("SecurityLevelDescription") = DsDefault.Db.GetString(SecurityLevelSelect4, 1)
            rowSecurityLevel("SecurityLevelActive") = DsDefault.Db.GetBoolean(SecurityLevelSelect4, 2)
        End If

    End Sub

    ''' <summary>
    ''' Closes the parent reader and returns its connection; this runs once, whether or not any row
    ''' was found.
    ''' </summary>
    Private Sub ScanEndSecuritylevel()

        SecurityLevelSelect4.Close()
        dsDefault.CloseConnection(connSecurityLevelSelect4)

    End Sub

    Private Sub AfterConfirmSecuritylevel()
        OnSecurityLevelUpdating(New SecurityLevelEventArgs(rowSecurityLevel, Gx_mode))

    End Sub

    ''' <summary>
    ''' Creates a detached row for the next ScanLoadSecuritylevel to fill.
    ''' </summary>
    Private Sub CreateNewRowSecuritylevel()
        rowSecurityLevel = SecurityLevelSet.SecurityLevel.NewSecurityLevelRow
    End Sub


    ''' <summary>
    ''' A fresh row must exist before ScanStart, because its first ScanLoad writes into that row.
    ''' </summary>
    Private Sub LoadChildSecuritylevel(ByVal startRow As Integer, ByVal maxRows As Integer)

        CreateNewRowSecuritylevel()

        ScanStartSecuritylevel(startRow, maxRows)

        LoadDataSecuritylevel(maxRows)

    End Sub


    ''' <summary>
    ''' BeginLoadData suspends notifications, index maintenance and constraints on both tables while
    ''' rows are added; EndLoadData at the end turns them back on.
    ''' </summary>
    Private Sub LoadDataSecuritylevel(ByVal maxRows As Integer)
        SecurityLevelSet.SecurityLevelDetails.BeginLoadData()
        SecurityLevelSet.SecurityLevel.BeginLoadData()
        Dim currentRow As Integer = 0

        If RcdFound40 <> 0 Then

            ScanLoadSecuritylevel()

            ' currentRow counts the rows added. With maxRows 3 the loop stops after the third row
            ' even if the reader holds more, and with a negative maxRows the count never matches,
            ' so only the end of the reader stops it. A new row is created before ScanNext because
            ' the row just added now belongs to the table.
            While RcdFound40 <> 0 AndAlso currentRow <> maxRows
                currentRow += 1
                LoadRowSecuritylevel()
                CreateNewRowSecuritylevel()
                ScanNextSecuritylevel()
            End While
        End If

        ScanEndSecuritylevel()
        SecurityLevelSet.SecurityLevelDetails.EndLoadData()
        SecurityLevelSet.SecurityLevel.EndLoadData()
    End Sub

    ''' <summary>
    ''' The detail row takes its parent's ID before ScanStartSecurityleveldetails, which uses that
    ''' ID as its query parameter.
    ''' </summary>
    Private Sub CreateNewRowSecurityleveldetails()
        rowSecurityLevelDetails = SecurityLevelSet.SecurityLevelDetails.NewSecurityLevelDetailsRow()
        rowSecurityLevelDetails.SecurityLevelID = rowSecurityLevel.SecurityLevelID
    End Sub


    Private Sub LoadChildSecurityleveldetails()

        CreateNewRowSecurityleveldetails()

        ScanStartSecurityleveldetails()

        LoadDataSecurityleveldetails()

    End Sub


    Private Sub LoadDataSecurityleveldetails()
        ' RcdFound43 was set by the first ScanLoad inside ScanStart. Each pass adds the filled
        ' row, creates a fresh one with the same parent ID and reads the next row.
        While RcdFound43 <> 0
            LoadRowSecurityleveldetails()
            CreateNewRowSecurityleveldetails()
            ScanNextSecurityleveldetails()
        End While

        ScanEndSecurityleveldetails()
    End Sub

    Private Sub AddRowSecuritylevel()
        SecurityLevelSet.SecurityLevel.AddSecurityLevelRow(rowSecurityLevel)
    End Sub


    ''' <summary>
    ''' Event that fires after a successful update of a SecurityLevelDetailsRow row.
    ''' </summary>
    Public Shadows Event SecurityLevelDetailsUpdated As SecurityLevelDetailsUpdateEventHandler

    ''' <summary>
    ''' Raised after the statement for a detail row has run, while the transaction is still open.
    ''' </summary>
    Private Sub OnSecurityLevelDetailsUpdated(ByVal e As SecurityLevelDetailsEventArgs)
        RaiseEvent SecurityLevelDetailsUpdated(Me, e)
    End Sub


    ''' <summary>
    ''' Event that fires before an update of a SecurityLevelDetailsRow row.
    ''' </summary>
    Public Shadows Event SecurityLevelDetailsUpdating As SecurityLevelDetailsUpdateEventHandler

    ''' <summary>
    ''' Raised before the statement for a detail row runs; for deletes the row passed is the copy of
    ''' its original values.
    ''' </summary>
    Private Sub OnSecurityLevelDetailsUpdating(ByVal e As SecurityLevelDetailsEventArgs)
        RaiseEvent SecurityLevelDetailsUpdating(Me, e)
    End Sub


    Public Delegate Sub SecurityLevelDetailsUpdateEventHandler(ByVal sender As Object, ByVal e As SecurityLevelDetailsEventArgs)

    ''' <summary>
    ''' Carries the detail row and the statement type to Updating and Updated handlers; a handler
    ''' may replace Row, but the adapter never reads it back.
    ''' </summary>
    Public Class SecurityLevelDetailsEventArgs
        Inherits EventArgs
        Public _statementType As StatementType
        Public _dataRow As SecurityLevelDataSet.SecurityLevelDetailsRow


        ''' <summary>
        ''' Event that arguments that are passed to an SecurityLevelDetails update handler.
        ''' </summary>
        ''' <param name="row">The current SecurityLevelDetails row.</param>
        Sub New(ByVal row As SecurityLevelDataSet.SecurityLevelDetailsRow, ByVal statementType As StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As StatementType
            Get
                Return _statementType
            End Get
        End Property


        Public Property Row() As SecurityLevelDataSet.SecurityLevelDetailsRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As SecurityLevelDataSet.SecurityLevelDetailsRow)
                _dataRow = Value
            End Set
        End Property

    End Class


    ''' <summary>
    ''' Event that fires after a successful update of a SecurityLevelRow row.
    ''' </summary>
    Public Shadows Event SecurityLevelUpdated As SecurityLevelUpdateEventHandler

    ''' <summary>
    ''' Raised after the parent row's statement has run, and before its detail rows are processed on
    ''' inserts and updates.
    ''' </summary>
    Private Sub OnSecurityLevelUpdated(ByVal e As SecurityLevelEventArgs)
        RaiseEvent SecurityLevelUpdated(Me, e)
    End Sub


    ''' <summary>
    ''' Event that fires before an update of a SecurityLevelRow row.
    ''' </summary>
    Public Shadows Event SecurityLevelUpdating As SecurityLevelUpdateEventHandler

    ''' <summary>
    ''' Raised before the parent row's statement runs; an exception thrown by a handler rolls back
    ''' the whole Update.
    ''' </summary>
    Private Sub OnSecurityLevelUpdating(ByVal e As SecurityLevelEventArgs)
        RaiseEvent SecurityLevelUpdating(Me, e)
    End Sub


    Public Delegate Sub SecurityLevelUpdateEventHandler(ByVal sender As Object, ByVal e As SecurityLevelEventArgs)

    ''' <summary>
    ''' Carries the parent row and the statement type to Updating and Updated handlers; changes to
    ''' Row are not read back.
    ''' </summary>
    Public Class SecurityLevelEventArgs
        Inherits EventArgs
        Public _statementType As StatementType
        Public _dataRow As SecurityLevelDataSet.SecurityLevelRow


        ''' <summary>
        ''' Event that arguments that are passed to an SecurityLevel update handler.
        ''' </summary>
        ''' <param name="row">The current SecurityLevel row.</param>
        Sub New(ByVal row As SecurityLevelDataSet.SecurityLevelRow, ByVal statementType As StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As StatementType
            Get
                Return _statementType
            End Get
        End Property


        Public Property Row() As SecurityLevelDataSet.SecurityLevelRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As SecurityLevelDataSet.SecurityLevelRow)
                _dataRow = Value
            End Set
        End Property

    End Class


    ''' <summary>
    ''' Disposes the DataStore created by InitializeMembers; each public method that opens a
    ''' DataStore calls this before returning, so no store outlives one call.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Resets the scan flags, delete flags, original-value holders and query text, so nothing
    ''' carries over from an earlier call on the same instance.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        RcdFound40 = 0
        _Gxremove = False
        _Gxremove17 = False
        RcdFound43 = 0
        m__SecurityLevelDescriptionOriginal = New Object
        m__SecurityLevelActiveOriginal = New Object
        scmdbuf = ""
        ' Failsafe for a null transaction coming in
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            ' A transaction stored in the thread's "_Deklarit_Transaction" slot is used only
            ' when none was set through the Transaction property, or the one set has completed.
            ' Because data slots are per thread, a transaction stored on another thread is not seen.
            Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If

    End Sub


    ' SecurityLevelDetails declaration
    Dim Gx_mode As StatementType
    ''' <summary>
    ''' Holds the caller's mode while DeleteSecurityleveldetails runs EndLevelSecurityleveldetails.
    ''' </summary>
    Dim sMode43 As StatementType

    ''' <summary>
    ''' Equals 1 while the detail reader is on a row and 0 once it has run out.
    ''' </summary>
    Dim RcdFound43 As Short
    Dim SecurityLevelDetailsSelect2 As IDataReader
    Dim cmSecurityLevelDetailsSelect2 As ReadOnlyCommand
    Dim connSecurityLevelDetailsSelect2 As ReadOnlyConnection


    ' SecurityLevel declaration
    Dim sMode40 As StatementType
    ''' <summary>
    ''' Set by ReadRowSecuritylevel for a deleted parent row; _Gxremove17 is the matching flag for
    ''' detail rows.
    ''' </summary>
    Dim _Gxremove As Boolean
    Dim _Gxremove17 As Boolean

    ''' <summary>
    ''' Equals 1 while the parent reader, by key or by scan, is on a row; FillBySecurityLevelID also
    ''' returns it as the found flag.
    ''' </summary>
    Dim RcdFound40 As Short


    ''' <summary>
    ''' Parent values as loaded, compared with the locked database row by
    ''' CheckOptimisticConcurrencySecuritylevel.
    ''' </summary>
    Dim m__SecurityLevelDescriptionOriginal As System.Object
    Dim m__SecurityLevelActiveOriginal As System.Object
    ''' <summary>
    ''' SQL text of the scan query built in ScanStartSecuritylevel.
    ''' </summary>
    Dim scmdbuf As String
    ''' <summary>
    ''' Recreated on every call by InitializeMembers and disposed by Cleanup; every connection comes
    ''' from it.
    ''' </summary>
    Dim dsDefault As Deklarit.Data.DataStore
    Dim resourceManager As System.Resources.ResourceManager

    ' SecurityLevel
    Dim SecurityLevelSelect4 As IDataReader
    ''' <summary>
    ''' Parent scan reader, command and connection, kept in fields because ScanStart, ScanNext,
    ''' ScanLoad and ScanEnd share them.
    ''' </summary>
    Dim cmSecurityLevelSelect4 As ReadOnlyCommand
    Dim connSecurityLevelSelect4 As ReadOnlyConnection
    ''' <summary>
    ''' Used only by GetInternalRecordCount.
    ''' </summary>
    Dim SecurityLevelSelect1 As IDataReader
    Dim cmSecurityLevelSelect1 As ReadOnlyCommand
    Dim connSecurityLevelSelect1 As ReadOnlyConnection
    ''' <summary>
    ''' Read-write connection for Update, shared by every INSERT, UPDATE, DELETE and UPDLOCK query,
    ''' so they all run in its transaction.
    ''' </summary>
    Dim connDefault As ReadWriteConnection

#Region "Exceptions"
    ''' <summary>
    ''' Thrown by Fill(dataSet, securityLevelID) when no row has the requested ID.
    ''' </summary>
    <System.SerializableAttribute()> Public Class SecurityLevelNotFoundException : Inherits DataNotFoundException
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
        ''' Deserialization constructor, needed because the class is marked serializable.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class


    ''' <summary>
    ''' Thrown when the detail row is reported locked during the concurrency check.
    ''' </summary>
    <System.SerializableAttribute()> Public Class SecurityLevelDetailsDataLockedException : Inherits DataLockedException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class


    ''' <summary>
    ''' Thrown when the detail row can no longer be found with its loaded values.
    ''' </summary>
    <System.SerializableAttribute()> Public Class SecurityLevelDetailsDataChangedException : Inherits DataChangedException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class


    ''' <summary>
    ''' Thrown when inserting a detail row reports a duplicate key.
    ''' </summary>
    <System.SerializableAttribute()> Public Class SecurityLevelDetailsDuplicateKeyException : Inherits DuplicateKeyException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
    ''' <summary>
    ''' Thrown when the parent row is reported locked during the concurrency check.
    ''' </summary>
    <System.SerializableAttribute()> Public Class SecurityLevelDataLockedException : Inherits DataLockedException
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class


    ''' <summary>
    ''' Thrown when the parent row is missing or its description or active flag differs from the
    ''' loaded values.
    ''' </summary>
    <System.SerializableAttribute()> Public Class SecurityLevelDataChangedException : Inherits DataChangedException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class


    ''' <summary>
    ''' Thrown when a parent delete fails on a foreign key and Employee rows still refer to the ID.
    ''' </summary>
    <System.SerializableAttribute()> Public Class EmployeeInvalidDeleteException : Inherits InvalidDeleteException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

#End Region

End Class
