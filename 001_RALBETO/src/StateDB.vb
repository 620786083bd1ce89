' Loads and saves rows of the State table on SQL Server for a typed StateDataSet, and also offers
' a forward-only reader over the same table. StateDataAdapter keeps per-call state in fields. Each
' public operation calls InitializeMembers to get a fresh DataStore, works through the shared
' rowState buffer and scan fields, and calls Cleanup in a Finally to dispose that store. Reads go
' through GetByPrimaryKey for one key, or through the ScanStart/ScanNext/ScanLoad/ScanEnd cursor
' for lists and pages. Update walks every changed row inside one read-write transaction. For each
' row it checks the original StateName under UPDLOCK, then inserts, updates or deletes, raising
' StateUpdating before each write and StateUpdated after it. StateDataReader opens a reader whose
' connection closes with it, and releases everything in Dispose.
Imports Deklarit
Imports Deklarit.Data
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Resources
Imports System.Text
Imports System.Threading
Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis

''' <summary>
''' Implements IDataAdapter directly rather than deriving from DbDataAdapter, so the mapping, schema
''' and table-mapping members are fixed stubs and all SQL is written out in the private methods
''' below.
''' </summary>
Public Class StateDataAdapter
    Inherits System.MarshalByRefObject
    Implements System.Data.IDataAdapter, IStateDataAdapter


    ''' <summary>
    ''' Replaced by every Fill and Update overload, so it only ever holds the data set of the most
    ''' recent call.
    ''' </summary>
    Public StateSet As StateDataSet
    ''' <summary>
    ''' Given to GetReadWriteConnection in Update; when it is Nothing or its Connection is Nothing,
    ''' Initialize replaces it with the transaction in the thread's named data slot.
    ''' </summary>
    Public daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Single row buffer shared by all private steps: GetByPrimaryKey and ScanLoadState write
    ''' columns into it, AddRowState adds it to the table, and Update points it at each changed row
    ''' in turn.
    ''' </summary>
    Public rowState As StateDataSet.StateRow
    ''' <summary>
    ''' When set, Fill(StateDataSet) loads only the key held by its first element instead of every
    ''' row; GetFillParameters creates it with a single StateID parameter.
    ''' </summary>
    Public fillDataParameters As SqlParameter()
    Private dsDefault As DataStore
    Private resourceManager As System.Resources.ResourceManager
    ''' <summary>
    ''' Connection, command and reader of the COUNT query in GetInternalRecordCount.
    ''' </summary>
    Private connStateSelect1 As ReadOnlyConnection
    Private cmStateSelect1 As ReadOnlyCommand
    Private StateSelect1 As IDataReader
    ''' <summary>
    ''' Read-write connection used only by Update; the UPDLOCK check, inserts, updates and deletes
    ''' all run on it inside its transaction.
    ''' </summary>
    Private connDefault As ReadWriteConnection
    ''' <summary>
    ''' Connection, command and reader of the list scan: opened in ScanStartState, advanced in
    ''' ScanNextState and closed in ScanEndState.
    ''' </summary>
    Private connStateSelect4 As Deklarit.Data.ReadOnlyConnection
    Private cmStateSelect4 As Deklarit.Data.ReadOnlyCommand
    Private StateSelect4 As IDataReader
    ''' <summary>
    ''' Statement kind of the row being processed. ReadRowState sets it from the row state, Delete
    ''' forces it to Delete, and StateUpdating events report it.
    ''' </summary>
    Private Gx_mode As System.Data.StatementType

    ''' <summary>
    ''' Called at the start of each public operation: resets per-call fields through Initialize and
    ''' builds a new DataStore, which Cleanup disposes when that operation ends.
    ''' </summary>
    Private Sub InitializeMembers()
        StateSet = New StateDataSet()
        ' rowState will be set when reading rows
        Initialize()

        ' A new store is needed on every call because Cleanup disposed the previous one.
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' <para>Sets or returns the SqlTransaction associated with this DataAdapter.</para>
    ''' </summary>
    ''' <remarks/>
    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter discards any value, so this always reports Passthrough.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
            ' Does nothing
        End Set
    End Property

    ''' <summary>
    ''' The setter discards any value, so this always reports Ignore.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
            ' Does nothing
        End Set
    End Property

    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            ' A new empty collection is built on each read; nothing is kept between reads.
            Dim tableMap As DataTableMappingCollection = New DataTableMappingCollection()
            Return tableMap
        End Get
    End Property

    ' Returns an array holding the tables of the data set passed in.
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        ' Create a table array of the same size as is passed in
        Dim tblArr(dataSet.Tables.Count - 1) As DataTable
        ' Copy the current table(s) into tblArr
        dataSet.Tables.CopyTo(tblArr, 0)
        ' With three tables the array has upper bound 2 and length 3; with none, an upper bound of
        ' -1 gives an empty array.
        Return tblArr
    End Function


    ' StateEventArgs represents the event arguments passed as part of
    ' the StateUpdated and StateUpdating events.
    Public Class StateEventArgs
        Inherits System.EventArgs

        ''' <summary>
        ''' Captures the row and statement kind passed to StateUpdating and StateUpdated handlers.
        ''' </summary>
        Public Sub New(ByVal row As StateDataSet.StateRow, ByVal statementType As System.Data.StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub

        ''' <summary>
        ''' Public field, so the statement kind can still be written directly even though the
        ''' StatementType property is read-only.
        ''' </summary>
        Public _statementType As System.Data.StatementType
        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property

        Public _dataRow As StateDataSet.StateRow
        Public Property Row() As StateDataSet.StateRow
            Get
                Return _dataRow
            End Get

            Set(ByVal Value As StateDataSet.StateRow)
                _dataRow = Value
            End Set
        End Property

    End Class


    ''' <summary>
    '''  Thrown when the data is not found in the database.
    ''' </summary>
    <Serializable()> _
    Public Class StateNotFoundException
        Inherits Deklarit.DataNotFoundException

        ''' <summary>
        ''' Raised by Fill(dataSet, stateID) when no row has the requested key.
        ''' </summary>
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
    '''  Thrown when the data is currently locked 
    ''' </summary>
    <Serializable()> _
    Public Class StateDataLockedException
        Inherits Deklarit.DataLockedException

        ''' <summary>
        ''' Raised by CheckOptimisticConcurrencyState when the UPDLOCK read reports the row locked.
        ''' </summary>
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
    '''  Thrown when the data has been changed by another update 
    ''' </summary>
    <Serializable()> _
    Public Class StateDataChangedException
        Inherits Deklarit.DataChangedException

        ''' <summary>
        ''' Raised by CheckOptimisticConcurrencyState when the row is gone or its StateName differs
        ''' from the value originally read.
        ''' </summary>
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
    '''  Thrown when a Delete cannot be performed because the data is being used  
    '''  in a child table.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException

        ''' <summary>
        ''' Raised by CheckDeleteErrorsState when a Company row still references the State being
        ''' deleted.
        ''' </summary>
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
    ''' FillStateSet fills a state data set
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As StateDataSet, ByVal dataRecord As System.Data.IDataRecord) As Integer
        ' Reads StateID and converts it with CInt, so a DBNull value throws before any database
        ' call is made.
        Return Fill(dataSet, CInt(dataRecord("StateID")))
    End Function

    ''' <summary>
    ''' FillStateSet fills a state data set
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As StateDataSet, ByVal dataRecord As DataRow) As Integer
        ' Same as the IDataRecord overload but for a DataRow; a DBNull StateID throws on the
        ' conversion.
        Return Fill(dataSet, CInt(dataRecord("StateID")))
    End Function

    ''' <summary>
    ''' FillStateSet fills a state data set
    ''' </summary>
    Public Overridable Function FillByStateID(ByVal dataSet As StateDataSet, ByVal stateID As Integer) As Boolean Implements IStateDataAdapter.FillByStateID
        ' The key is placed in a new detached row, which LoadTableState fills from the database
        ' and adds to the table only when found.
        InitializeMembers()
        StateSet = dataSet
        rowState = StateSet.State.NewStateRow()
        rowState.StateID = stateID

        Try
            LoadTableState()
            ' Marks the loaded row Unchanged so a later Update does not insert it again.
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        ' RcdFound20 is 1 after a hit and 0 after a miss. For example, key 7 with no matching row
        ' returns False and adds nothing to the table.
        Return (RcdFound20 <> 0)
    End Function

    ''' <summary>
    ''' FillStateSet fills a state data set
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As StateDataSet, ByVal stateID As Integer) As Integer Implements IStateDataAdapter.Fill
        ' Turns a False result into StateNotFoundException, whose message is the "inex" resource
        ' with "State" as its argument.
        If Not FillByStateID(dataSet, stateID) Then
            Throw New StateNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("inex"), New Object() {"State"}))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' FillStateSet fills a state data set
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As StateDataSet) As Integer Implements IStateDataAdapter.Fill
        ' A key set through GetFillParameters wins. Its value is parsed from its string form, so a
        ' Value of 12 loads only the row with StateID 12 and throws StateNotFoundException if that
        ' row is absent.
        If Not fillDataParameters Is Nothing Then
            Fill(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString()))
        Else
            Try
                InitializeMembers()
                StateSet = dataSet
                ' startRow 0 and maxRows -1 select the unpaged query in ScanStartState and let
                ' LoadDataState read to the end, because its counter never equals -1.
                LoadChildState(0, -1)
                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If
        Return 0
    End Function

    ''' <summary>
    ''' The Fill method populates a dataset
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IStateDataAdapter.Fill
        ' A typed set is filled directly. Any other DataSet gets a temporary StateDataSet whose
        ' contents are merged into it, so the caller's set receives a State table even if it had
        ' none.
        StateSet = TryCast(dataSet, StateDataSet)
        If Not StateSet Is Nothing Then
            Return Fill(StateSet)
        Else
            StateSet = New StateDataSet()
            Fill(StateSet)
            dataSet.Merge(StateSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' FillPage fills a state data set starting at a specified row and for a certain 
    ''' maximum number of rows.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As StateDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IStateDataAdapter.FillPage

        InitializeMembers()
        StateSet = dataSet
        Try
            ' A negative maxRows loads every row and ScanStartState then ignores startRow. For
            ' example, startRow 20 with maxRows 10 loads the 21st to 30th rows in StateID order.
            LoadChildState(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function GetRecordCount() As Integer Implements IStateDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCount() As Integer
        ' NOLOCK reads uncommitted data, so rows inserted or deleted by other sessions' open
        ' transactions can be counted.
        connStateSelect1 = dsDefault.GetReadOnlyConnection()
        cmStateSelect1 = connStateSelect1.GetCommand( _
            "SELECT COUNT(*)" & _
            " FROM [State]" & _
            " (NOLOCK) " & _
            "" _
            , False)

        ' Column 0 is read with no Read call, relying on FetchData to leave the reader on the
        ' first row; elsewhere HasMoreRows reflects that same first read.
        Me.StateSelect1 = cmStateSelect1.FetchData()
        Dim recordCount As Integer
        ' COUNT(*) gives 0, not NULL, on an empty table; the DBNull branch only guards the read.
        If StateSelect1.IsDBNull(0) Then
            recordCount = 0
        Else
            recordCount = StateSelect1.GetInt32(0)
        End If
        StateSelect1.Close()
        dsDefault.CloseConnection(connStateSelect1)

        Return recordCount
    End Function

    ''' <summary>
    ''' Returns the parameters used by Fill.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        ' Created once; after that, callers set Value on element 0, which switches
        ' Fill(StateDataSet) to the single-key path.
        If fillDataParameters Is Nothing Then
            Dim StateID As SqlParameter = New SqlParameter("StateID", SqlDbType.Int)
            Dim fillParameters() As SqlParameter = {StateID}
            fillDataParameters = fillParameters
        End If
        Return fillDataParameters
    End Function

    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update, IStateDataAdapter.Update
        InitializeMembers()
        Try
            ' CType throws InvalidCastException for a DataSet that is not a StateDataSet, and the
            ' store is disposed before rethrowing. A Nothing argument passes the cast and reaches
            ' the ArgumentException branch below.
            StateSet = CType(dataSet, StateDataSet)
        Catch
            Cleanup()
            Throw
        End Try
        If StateSet IsNot Nothing Then
            Try
                ' Passes daCurrentTransaction, set by the caller or taken from the thread slot in
                ' Initialize, to the store when opening the connection.
                connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
                Try
                    connDefault.BeginTransaction()
                    ' Rows are handled in table order through the one rowState field; rows that
                    ' IsRowChanged reports as unchanged are skipped.
                    For Each row As StateDataSet.StateRow In StateSet.State
                        rowState = row
                        If Deklarit.Data.Helpers.IsRowChanged(rowState) Then
                            ReadRowState()

                            If rowState.RowState = DataRowState.Added Then
                                InsertState()
                            Else
                                ' For a Deleted row, ReadRowState has already replaced rowState
                                ' with a copy of its original values, because the current values
                                ' of a deleted row cannot be read.
                                If _Gxremove Then
                                    Delete()
                                Else
                                    UpdateState()
                                End If
                            End If
                        End If
                    Next
                    ' This runs only after every row has succeeded and been committed. When any row
                    ' throws, the rows keep their pending states, and the whole batch is rolled back
                    ' below.
                    connDefault.Commit()
                    dataSet.AcceptChanges()
                Catch ex As Exception
                    ' The original exception is rethrown unchanged after the rollback.
                    connDefault.Rollback()
                    Throw
                End Try
            Finally
                Cleanup()
            End Try
        Else
            Cleanup()
            ' Reached only for a Nothing argument, since a set of the wrong type already threw at
            ' the cast.
            Throw New ArgumentException(resourceManager.GetString("nulldset"))
        End If
        Return 0
    End Function


    Private Sub LoadTableState()
        GetByPrimaryKey()
        If RcdFound20 = 1 Then
            AddRowState()
        End If
    End Sub

    Private Sub LoadRowState()
        ' Load a row into the rowState buffer
        AddRowState()
    End Sub

    Private Sub ReadRowState()
        ' The mapped mode lets CheckOptimisticConcurrencyState skip its query for inserts.
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowState.RowState)
        ' An Added row has no Original version, so its current StateName is kept. Other rows keep
        ' the value as loaded, which the concurrency check compares with the database.
        If rowState.RowState = DataRowState.Added Then
            _StateNameOriginal = rowState("StateName")
        Else
            _StateNameOriginal = rowState("StateName", DataRowVersion.Original)
        End If

        _Gxremove = (rowState.RowState = DataRowState.Deleted)
        If _Gxremove Then
            ' The clone holds the Original values, so rowState("StateID") in Delete and
            ' CheckDeleteErrorsState reads the deleted row's key.
            rowState = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowState), StateDataSet.StateRow)
        End If

    End Sub

    Private Sub GetByPrimaryKey()
        Dim connection As Deklarit.Data.ReadOnlyConnection
        Dim command As ReadOnlyCommand
        Dim reader As IDataReader
        connection = dsDefault.GetReadOnlyConnection()
        command = connection.GetCommand( _
            "SELECT [StateID], [StateName] " & _
            "FROM [State] " & _
            "(NOLOCK) WHERE [StateID] = @StateID " & _
            "" _
            , False)
        ' The parameter is added only when the command has none yet, so a command already carrying
        ' @StateID does not get a second one.
        If command.IDbCommand.Parameters.Count = 0 Then
            command.IDbCommand.Parameters.Add(New SqlParameter("@StateID", SqlDbType.Int))
        End If
        ' The key comes from rowState, which FillByStateID set before this call.
        command.SetParameter(0, rowState("StateID"))

        reader = command.FetchData()
        ' HasMoreRows tells whether the key matched; only the first returned row is copied into
        ' rowState.
        If command.HasMoreRows Then
            RcdFound20 = 1
            rowState("StateID") = dsDefault.Db.GetInt32(reader, 0)
            rowState("StateName") = dsDefault.Db.GetString(reader, 1)

            sMode20 = Gx_mode
            Gx_mode = StatementType.Select
            Gx_mode = sMode20
        Else
            RcdFound20 = 0
        End If
        reader.Close()
        dsDefault.CloseConnection(connection)
    End Sub

    Private Sub CheckOptimisticConcurrencyState()
        ' An insert has no stored row to compare against, so the check ends at once.
        If Gx_mode = StatementType.Insert Then
            Return
        End If

        Dim reader As IDataReader
        Dim command As ReadWriteCommand
        ' UPDLOCK on the transaction's connection holds an update lock on the row until the
        ' transaction ends, so other writers cannot change it between this check and the write.
        command = connDefault.GetCommand( _
            "SELECT [StateID], [StateName] " & _
            "FROM [State] " & _
            "(UPDLOCK) WHERE [StateID] = @StateID " & _
            "" _
            , False)

        If command.IDbCommand.Parameters.Count = 0 Then
            command.IDbCommand.Parameters.Add(New SqlParameter("@StateID", SqlDbType.Int))
        End If
        command.SetParameter(0, rowState("StateID"))

        reader = command.FetchData()
        ' When the command reports Locked, the reader is closed and StateDataLockedException is
        ' thrown, which makes Update roll back the batch.
        If command.Locked Then
            ' row was locked
            reader.Close()
            Throw New StateDataLockedException( _
                String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("lock"), New Object() {"State"}))
        End If

        ' Only StateName is compared. For example, if the row was loaded as "North" and the
        ' database now holds "South", the check throws StateDataChangedException; a missing row
        ' fails the same way.
        If Not command.HasMoreRows _
            OrElse Not Deklarit.Utils.StringUtil.ObjectStringEquals(_StateNameOriginal, dsDefault.Db.GetString(reader, 1)) _
        Then
            ' row was deleted or changed
            reader.Close()
            Throw New StateDataChangedException( _
                String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), New Object() {"State"}))
        End If

        reader.Close()
        Return

    End Sub

    Private Sub InsertState()
        ' For an Added row Gx_mode is Insert, so this returns without a query. It runs before
        ' AfterConfirmState, so handlers only see rows that passed the check.
        CheckOptimisticConcurrencyState()
        AfterConfirmState()

        Dim reader As IDataReader
        Dim command As ReadWriteCommand
        ' StateID is not inserted: the database assigns it, and SCOPE_IDENTITY returns the value
        ' made by this INSERT in the same scope, ignoring any made by triggers.
        command = connDefault.GetCommand( _
            "INSERT INTO [State] " & _
            "([StateName]) " & _
            "VALUES (@StateName); SELECT SCOPE_IDENTITY()" & _
            "" _
            , False)

        If command.IDbCommand.Parameters.Count = 0 Then
            command.IDbCommand.Parameters.Add(New SqlParameter("@StateName", SqlDbType.VarChar, 50))
        End If
        command.SetParameter(0, rowState("StateName"))

        reader = command.FetchData()
        ' SCOPE_IDENTITY is numeric, hence GetDecimal and then CInt; for example, 42D becomes 42.
        ' Writing it back gives the row its real key before StateUpdated fires.
        rowState.StateID = CInt(reader.GetDecimal(0))
        reader.Close()

        If command.DupKey Then
        End If

        OnStateUpdated(New StateEventArgs(rowState, StatementType.Insert))
        EndLevelState()

    End Sub

    ''' <summary>
    ''' Update the StateName field in a  State row.
    ''' </summary>
    Private Sub UpdateState()
        ' For a Modified row, the original StateName is compared before anything is written.
        CheckOptimisticConcurrencyState()
        AfterConfirmState()

        Dim command As ReadWriteCommand
        command = connDefault.GetCommand( _
            "UPDATE [State] " & _
            "SET [StateName]=@StateName " & _
            " WHERE [StateID] = @StateID" & _
            "" _
            , False)

        ' Parameter order must match the SetParameter indexes: index 0 is @StateName and index 1
        ' is @StateID.
        If command.IDbCommand.Parameters.Count = 0 Then
            command.IDbCommand.Parameters.Add(New SqlParameter("@StateName", SqlDbType.VarChar, 50))
            command.IDbCommand.Parameters.Add(New SqlParameter("@StateID", SqlDbType.Int))
        End If
        command.SetParameter(0, rowState("StateName"))
        command.SetParameter(1, rowState("StateID"))
        ' The UPDLOCK check has already shown the row exists and holds it for this transaction.
        command.ExecuteStmt()

        OnStateUpdated(New StateEventArgs(rowState, StatementType.Update))
        EndLevelState()

    End Sub

    Private Sub Delete()
        ' Sets Delete explicitly, so the concurrency check runs and StateUpdating reports a
        ' delete.
        Gx_mode = StatementType.Delete
        CheckOptimisticConcurrencyState()
        AfterConfirmState()

        Dim command As ReadWriteCommand
        command = connDefault.GetCommand( _
            "DELETE FROM [State] " & _
            " WHERE [StateID] = @StateID" & _
            "" _
            , False)

        If command.IDbCommand.Parameters.Count = 0 Then
            command.IDbCommand.Parameters.Add(New SqlParameter("@StateID", SqlDbType.Int))
        End If
        ' With ErrorMask.FK set, the code reads ForeignKeyError after execution and hands that
        ' case to CheckDeleteErrorsState.
        command.ErrorMask = ErrorMask.FK
        command.SetParameter(0, rowState("StateID"))
        command.ExecuteStmt()

        If command.ForeignKeyError Then
            ' Looks for a referencing Company row and throws CompanyInvalidDeleteException when
            ' one exists, which makes Update roll back the batch.
            CheckDeleteErrorsState()
        End If

        OnStateUpdated(New StateEventArgs(rowState, StatementType.Delete))
        rowState.Delete()
        sMode20 = Gx_mode
        Gx_mode = StatementType.Delete
        EndLevelState()
        Gx_mode = sMode20

    End Sub

    Private Sub CheckDeleteErrorsState()
        Dim reader As IDataReader
        Dim connection As Deklarit.Data.ReadOnlyConnection
        Dim command As ReadOnlyCommand
        ' Uses a separate read-only connection with NOLOCK, outside Update's transaction.
        connection = dsDefault.GetReadOnlyConnection()
        command = connection.GetCommand( _
            "SELECT [CompanyID] " & _
            "FROM [Company] " & _
            "(NOLOCK) WHERE [StateID] = @StateID " & _
            "" _
            , False)

        If command.IDbCommand.Parameters.Count = 0 Then
            command.IDbCommand.Parameters.Add(New SqlParameter("@StateID", SqlDbType.Int))
        End If
        command.SetParameter(0, rowState("StateID"))

        reader = command.FetchData()
        ' One referencing Company row is enough. The "del" message gets "Company" as its argument
        ' and, unlike the other messages, is formatted with the current culture.
        If command.HasMoreRows Then
            reader.Close()
            dsDefault.CloseConnection(connection)
            Throw New CompanyInvalidDeleteException( _
                String.Format(resourceManager.GetString("del"), New Object() {"Company"}))
        End If

        reader.Close()
        dsDefault.CloseConnection(connection)
    End Sub

    Private Sub EndLevelState()

        If Gx_mode <> StatementType.Insert Then
        End If

    End Sub

    Private Sub ScanStartState(ByVal startRow As Integer, ByVal maxRows As Integer)

        connStateSelect4 = dsDefault.GetReadOnlyConnection()
        ' startRow 0 with maxRows 5 gives TOP 5 by StateID. startRow 20 with maxRows 10 excludes
        ' the first 20 StateIDs with NOT IN and takes the next 10. A negative maxRows reads all
        ' rows.
        If maxRows >= 0 Then
            If startRow = 0 Then
                ' maxRows 0 gives TOP 0, which returns no rows.
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  [StateID], [StateName] " & _
                    "FROM [State] " & _
                    "(NOLOCK) ORDER BY [StateID]"
            Else
                scmdbuf = "SELECT [StateID], [StateName] " & _
                    "FROM [State] " & _
                    "(NOLOCK) WHERE [StateID] IN ( SELECT TOP " & maxRows.ToString() & " [StateID]  FROM [State] (NOLOCK) WHERE [StateID] NOT IN ( SELECT TOP " & startRow.ToString() & " [StateID]  FROM [State] (NOLOCK) ORDER BY [StateID]) ORDER BY [StateID]) ORDER BY [StateID]"
            End If
        Else
            scmdbuf = "SELECT [StateID], [StateName] " & _
                "" & _
                "FROM [State] " & _
                "(NOLOCK) " & _
                "ORDER BY [StateID] "

        End If

        ' The SQL text is fixed apart from the two integer counts inserted above.
        cmStateSelect4 = connStateSelect4.GetCommand(scmdbuf, False)

        StateSelect4 = cmStateSelect4.FetchData()

        ' Cleared so that ScanLoadState alone decides, from HasMoreRows after FetchData, whether a
        ' first row exists.
        RcdFound20 = 0
        ScanLoadState()

    End Sub

    Private Sub ScanNextState()

        ' Read moves to the next row and its result is copied into HasMoreRows. At the end both
        ' become False and RcdFound20 stays 0, which ends the loop in LoadDataState.
        cmStateSelect4.HasMoreRows = StateSelect4.Read()
        RcdFound20 = 0
        ScanLoadState()

    End Sub

    Private Sub ScanLoadState()
        ' Copies the current reader row into rowState only when a row exists.
        Gx_mode = StatementType.Select
        If cmStateSelect4.HasMoreRows Then
            RcdFound20 = 1
            rowState("StateID") = dsDefault.Db.GetInt32(StateSelect4, 0)
            rowState("StateName") = dsDefault.Db.GetString(StateSelect4, 1)
        End If

    End Sub

    Private Sub ScanEndState()
        StateSelect4.Close()
        dsDefault.CloseConnection(connStateSelect4)
    End Sub


    ''' <summary>
    ''' StateUpdating fires after the concurrency check but before the SQL write. An exception from
    ''' a handler aborts the row and rolls back the batch.
    ''' </summary>
    Private Sub AfterConfirmState()
        OnStateUpdating(New StateEventArgs(rowState, Gx_mode))
    End Sub
    Private Sub CreateNewRowState()
        rowState = StateSet.State.NewStateRow()
    End Sub

    ''' <summary>
    ''' A blank rowState must exist before ScanStartState, because ScanLoadState writes the first
    ''' row into it.
    ''' </summary>
    Private Sub LoadChildState(ByVal startRow As Integer, ByVal maxRows As Integer)
        CreateNewRowState()
        ScanStartState(startRow, maxRows)
        LoadDataState(maxRows)
    End Sub

    Private Sub LoadDataState(ByVal maxRows As Integer)
        ' BeginLoadData suspends notifications, index upkeep and constraints while rows are added.
        ' EndLoadData turns them back on and throws if the loaded rows break a constraint.
        StateSet.State.BeginLoadData()
        Dim countRows As Integer = 0
        If RcdFound20 <> 0 Then
            ' ScanStartState already loaded the first row; this writes the same reader row into
            ' the same rowState again, so nothing is added twice.
            ScanLoadState()
            ' Stops at the end of the data or when countRows reaches maxRows. For example, maxRows
            ' 3 over 10 rows adds 3, while maxRows -1 is never reached, so every row loads.
            Do While RcdFound20 <> 0 AndAlso countRows <> maxRows
                countRows = countRows + 1
                LoadRowState()
                ' An added row belongs to the table, so a new detached row is needed before the
                ' next read writes into rowState.
                CreateNewRowState()
                ScanNextState()
            Loop
        End If
        ScanEndState()
        StateSet.State.EndLoadData()

    End Sub

    Private Sub AddRowState()
        StateSet.State.AddStateRow(rowState)
    End Sub

    ' Delegates for StateUpdated and StateUpdating event
    Public Delegate Sub StateUpdateEventHandler(ByVal sender As Object, ByVal e As StateDataAdapter.StateEventArgs)
    ' Event raised after the rowState is updated when confirmed.
    Public Event StateUpdated As StateDataAdapter.StateUpdateEventHandler

    Private Sub OnStateUpdated(ByVal e As StateEventArgs)
        RaiseEvent StateUpdated(Me, e)
    End Sub

    ' Event raised before the rowState is updated when confirmed.
    Public Event StateUpdating As StateDataAdapter.StateUpdateEventHandler

    Private Sub OnStateUpdating(ByVal e As StateEventArgs)
        RaiseEvent StateUpdating(Me, e)
    End Sub

    ''' <summary>
    ''' Disposes the store made by InitializeMembers; each public operation that calls
    ''' InitializeMembers reaches this in a Finally or before throwing.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        RcdFound20 = 0
        _Gxremove = False
        _StateNameOriginal = New Object()
        scmdbuf = ""
        ' This applies only when no transaction was set on the adapter, or the one set has
        ' completed. An IDbTransaction stored in the named thread slot "_Deklarit_Transaction" lets
        ' adapters on that thread join it.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = CType(Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub


    ''' <summary>
    ''' 1 when the last lookup or scan step produced a row, 0 otherwise; FillByStateID's result and
    ''' the scan loop depend on it.
    ''' </summary>
    Private RcdFound20 As Short
    Private scmdbuf As String
    ''' <summary>
    ''' True while the current Update row is a deletion; set in ReadRowState.
    ''' </summary>
    Private _Gxremove As Boolean
    Private sMode20 As System.Data.StatementType
    ''' <summary>
    ''' StateName as loaded, or the current value for Added rows; the concurrency check compares it
    ''' with the database.
    ''' </summary>
    Private _StateNameOriginal As Object
End Class

''' <summary>
''' Provides a FastForward only IDataReader for State
''' </summary>
Public Class StateDataReader
    Implements IDisposable

    ''' <summary>
    ''' Makes Dispose run once per open; init_reader resets it so the same instance can be opened
    ''' again.
    ''' </summary>
    Private m_Disposed As Boolean
    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmStateSelect5 As ReadWriteCommand
    Private StateSelect5 As IDataReader

    ''' <summary>
    ''' Calls Dispose first, so opening the same instance again closes the previous reader,
    ''' connection and store before new ones are made.
    ''' </summary>
    Private Sub init_reader()
        Dispose()
        Initialize()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Public Function Open() As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmStateSelect5 = connDefault.GetCommand( _
            "SELECT [StateID], [StateName] " & _
            "FROM [State] " & _
            "ORDER BY [StateID] " & _
            "" _
            , False)

        ' CommandBehavior.CloseConnection ties the connection to the returned reader, so closing
        ' the reader closes the connection. Unlike the adapter's queries, no NOLOCK hint is used.
        StateSelect5 = cmStateSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Return StateSelect5

    End Function

    Public Function OpenByStateID(ByVal stateID As Integer) As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmStateSelect5 = connDefault.GetCommand( _
            "SELECT [StateID], [StateName] " & _
            "FROM [State] " & _
            "WHERE [StateID] = @StateID " & _
            "ORDER BY [StateID] " & _
            "" _
            , False)

        If cmStateSelect5.IDbCommand.Parameters.Count = 0 Then
            cmStateSelect5.IDbCommand.Parameters.Add(New SqlParameter("@StateID", SqlDbType.Int))
        End If
        ' When no row has the key, the returned reader is empty rather than throwing; callers must
        ' call Read before reading columns.
        cmStateSelect5.SetParameter(0, stateID)

        StateSelect5 = cmStateSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Return StateSelect5

    End Function

    ''' <summary>
    ''' The m_Disposed flag makes repeated calls do nothing. Each step runs in Finally, so the later
    ''' steps still run if an earlier one throws. Before Open or OpenByStateID nothing is closed.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If StateSelect5 IsNot Nothing Then StateSelect5.Close()
            Finally
                Try
                    If connDefault IsNot Nothing Then connDefault.Close()
                Finally
                    Cleanup()
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same as Dispose
    ''' </summary>
    Public Sub Close()
        Dispose()
    End Sub

    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub

End Class
