Option Strict Off
Option Explicit On

Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Data.SqlClient
Imports System.Threading

''' <summary>
''' Data adapter for the LogType table, keyed by the fldLogTypeID the caller gives. Every public
''' fill, count and update call resets the instance's working state, so calls on one instance must
''' not overlap.
''' </summary>
Public Class LogTypeDataAdapter
    Inherits System.MarshalByRefObject
    Implements IDataAdapter, ILogTypeDataAdapter

    ''' <summary>
    ''' The typed data set each public call works on. Every fill and update replaces it with the
    ''' caller's set right after InitializeMembers, and the private load and save methods reach it
    ''' through this field.
    ''' </summary>
    Public LogTypeSet As LogTypeDataSet
    ''' <summary>
    ''' Backing field of Transaction. Update passes it to GetReadWriteConnection. Initialize
    ''' replaces it with the thread-slot value whenever it is Nothing or has no connection.
    ''' </summary>
    Public daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' The current row that the private methods share. It carries the key into GetByPrimaryKey,
    ''' receives each scanned record, and holds the row being saved during Update, or its clone when
    ''' that row is deleted.
    ''' </summary>
    Public rowLogType As LogTypeDataSet.LogTypeRow
    ''' <summary>
    ''' Stays Nothing until GetFillParameters creates it. InitializeMembers never resets it, so once
    ''' created it keeps switching Fill(LogTypeDataSet) to a keyed load for the life of the
    ''' instance.
    ''' </summary>
    Public fillDataParameters As SqlParameter()

    ''' <summary>
    ''' Raised by Fill(dataSet, fldLogTypeID) when no row has the key.
    ''' </summary>
    <Serializable()> _
    Public Class LogTypeNotFoundException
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
        ''' Deserialization constructor, used when the exception is rebuilt after crossing a
        ''' serialization boundary.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Raised by CheckOptimisticConcurrencyLogType when the row read under UPDLOCK reports Locked.
    ''' </summary>
    <Serializable()> _
    Public Class LogTypeDataLockedException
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
    ''' Raised by CheckOptimisticConcurrencyLogType when the row is gone or its description differs
    ''' from the value read earlier.
    ''' </summary>
    <Serializable()> _
    Public Class LogTypeDataChangedException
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
    ''' Raised by InsertLogType when the insert reports DupKey.
    ''' </summary>
    <Serializable()> _
    Public Class LogTypeDuplicateKeyException
        Inherits Deklarit.DuplicateKeyException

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
    ''' Raised by CheckDeleteErrorsLogType when Log rows still reference the type being deleted.
    ''' </summary>
    <Serializable()> _
    Public Class LogInvalidDeleteException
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
    ''' Resets all per-call state and creates a new DataStore for each call. Every public caller
    ''' disposes that store through Cleanup, so the fresh store is needed each time. The empty
    ''' LogTypeDataSet is a placeholder that callers replace with their own set.
    ''' </summary>
    Private Sub InitializeMembers()
        LogTypeSet = New LogTypeDataSet()
        Initialize()

        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Assign this before Update so the save uses that transaction. Initialize keeps an assigned
    ''' transaction only while its Connection is not Nothing.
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
    ''' The getter returns Passthrough regardless of what was assigned, since the setter stores
    ''' nothing.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set
    End Property

    ''' <summary>
    ''' The getter returns Ignore regardless of what was assigned.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set
    End Property

    ''' <summary>
    ''' Builds a new empty collection on each read, so mappings added to the returned object are not
    ''' kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim tableMaps As New System.Data.Common.DataTableMappingCollection()

            Return tableMaps
        End Get
    End Property

    ''' <summary>
    ''' Reads no schema from the database. It copies the tables already in dataSet into an array, in
    ''' order. A set with no tables gives dtReturnTables(-1), which is an empty array.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim dtReturnTables(dataSet.Tables.Count - 1) As DataTable

        dataSet.Tables.CopyTo(dtReturnTables, 0)

        Return dtReturnTables
    End Function

    Overridable Function Fill(ByVal dataSet As LogTypeDataSet, ByVal dataRecord As IDataRecord) As Integer
        ' Converts the record's fldLogTypeID to Int32 and delegates to the keyed Fill, so a
        ' missing key raises LogTypeNotFoundException.
        Return Fill(dataSet, CType(dataRecord("fldLogTypeID"), Int32))
    End Function

    Overridable Function Fill(ByVal dataSet As LogTypeDataSet, ByVal dataRecord As DataRow) As Integer
        ' Same as the IDataRecord overload but reads the key from a DataRow.
        Return Fill(dataSet, CType(dataRecord("fldLogTypeID"), Int32))
    End Function

    ''' <summary>
    ''' Returns False when no log type has this key, and leaves the data set unchanged in that case.
    ''' </summary>
    Public Overridable Function FillByfldLogTypeID(ByVal dataSet As LogTypeDataSet, ByVal fldLogTypeID As Int32) As Boolean Implements ILogTypeDataAdapter.FillByfldLogTypeID
        InitializeMembers()
        Me.LogTypeSet = dataSet

        ' A detached row that only carries the key into GetByPrimaryKey. LoadTableLogType adds it
        ' to the table only when the row was found.
        rowLogType = Me.LogTypeSet.LogType.NewLogTypeRow()
        rowLogType.fldLogTypeID = fldLogTypeID

        Try
            LoadTableLogType()

            ' Marks the loaded row Unchanged, so a later Update on this set does not write it
            ' back.
            dataSet.AcceptChanges()
        Finally
            ' Cleanup only disposes the DataStore, so RcdFound38 still holds the lookup result
            ' when it is tested below.
            Cleanup()
        End Try

        If RcdFound38 = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same lookup as FillByfldLogTypeID, but a missing log type raises LogTypeNotFoundException.
    ''' </summary>
    Overridable Function Fill(ByVal dataSet As LogTypeDataSet, ByVal fldLogTypeID As Int32) As Integer Implements ILogTypeDataAdapter.Fill
        If Not FillByfldLogTypeID(dataSet, fldLogTypeID) Then
            Throw New LogTypeNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                resManager.GetString("inex"), "LogType"))
        End If
        ' Returns 0 rather than a row count; the loaded row is in dataSet.LogType.
        Return 0
    End Function

    Overridable Function Fill(ByVal dataSet As LogTypeDataSet) As Integer Implements ILogTypeDataAdapter.Fill
        ' Once GetFillParameters has been called, this overload loads a single log type by key.
        If fillDataParameters IsNot Nothing Then
            ' The parameter value goes through ToString and Int32.Parse. For example, a value of 7
            ' or "7" loads log type 7 through the throwing keyed Fill.
            Fill(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString()))
        Else

            Try
                InitializeMembers()
                Me.LogTypeSet = dataSet

                ' With startRow 0 and maxRows -1, ScanStartLogType builds the unpaged query.
                ' LoadDataLogType's counter never equals -1, so every row is loaded.
                LoadChildLogType(0, -1)

                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If
        Return 0
    End Function

    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, ILogTypeDataAdapter.Fill
        ' TryCast yields Nothing for an untyped DataSet, which selects the merge branch below.
        Me.LogTypeSet = TryCast(dataSet, LogTypeDataSet)

        If (Not (LogTypeSet) Is Nothing) Then
            Return Fill(LogTypeSet)
        Else
            ' For an untyped set, fills a temporary typed set and merges it into the caller's set.
            LogTypeSet = New LogTypeDataSet()
            Fill(LogTypeSet)

            ' Merge copies the LogType table and its rows into the caller's set. A table the
            ' caller lacks is added, under Merge's default schema handling.
            dataSet.Merge(LogTypeSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Pages over all log types ordered by fldLogTypeID. See ScanStartLogType for how startRow and
    ''' maxRows are applied.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As LogTypeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ILogTypeDataAdapter.FillPage
        InitializeMembers()
        Me.LogTypeSet = dataSet

        Try
            LoadChildLogType(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        ' Returns 0, not the number of rows loaded.
        Return 0
    End Function

    Public Overridable Function GetRecordCount() As Integer Implements ILogTypeDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            ' The count is computed before the Finally runs Cleanup, so the store is disposed only
            ' after the result exists.
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCount() As Integer
        connLogTypeSelect1 = dsDefault.GetReadOnlyConnection()
        ' NOLOCK reads without shared locks, so the count can include rows that other transactions
        ' have not yet committed.
        cmLogTypeSelect1 = connLogTypeSelect1.GetCommand("SELECT COUNT(*) FROM [LogType] (NOLOCK) ", False)

        LogTypeSelect1 = cmLogTypeSelect1.FetchData()

        Dim Result As Integer
        ' COUNT(*) returns one row. A DBNull in it is mapped to 0.
        If LogTypeSelect1.IsDBNull(0) = True Then
            Result = 0
        Else
            Result = LogTypeSelect1.GetInt32(0)
        End If

        LogTypeSelect1.Close()
        dsDefault.CloseConnection(connLogTypeSelect1)

        Return Result
    End Function

    ''' <summary>
    ''' The array is created once and then reused. Setting a value on parameter 0 switches
    ''' Fill(LogTypeDataSet) to a single-row load.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        ' Created lazily and then reused. The parameter's Value stays unset until the caller
        ' assigns it. That assignment is what Fill(LogTypeDataSet) parses.
        If fillDataParameters Is Nothing Then
            Dim parameter0 As SqlParameter = New SqlParameter("fldLogTypeID", System.Data.SqlDbType.Int)
            Dim parameterList() As SqlParameter = {parameter0}
            fillDataParameters = parameterList
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Writes every added, changed or deleted log type in one transaction. Any failure rolls the
    ''' whole batch back.
    ''' </summary>
    Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update, ILogTypeDataAdapter.Update
        ' CType throws InvalidCastException for a DataSet that is not a LogTypeDataSet. So the
        ' Nothing branch below is reached only when dataSet itself is Nothing.
        Dim typedSet As LogTypeDataSet = CType(dataSet, LogTypeDataSet)

        InitializeMembers()

        ' The read-write connection comes from the transaction resolved by Initialize. Every
        ' insert, update, delete and concurrency check in the loop runs on this connection.
        connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)

        LogTypeSet = typedSet

        If Not (LogTypeSet Is Nothing) Then
            Try
                connDefault.BeginTransaction()

                Dim rRow As LogTypeDataSet.LogTypeRow
                For Each rRow In LogTypeSet.LogType
                    rowLogType = rRow
                    ' Rows that Helpers.IsRowChanged rejects produce no statement and raise no
                    ' events.
                    If Helpers.IsRowChanged(rowLogType) Then
                        ReadRowLogType()
                        ' Added rows are inserted. For example, a Modified row gets _Gxremove
                        ' False from ReadRowLogType and goes to UpdateLogType, while a Deleted row
                        ' goes to Delete.
                        If rowLogType.RowState = System.Data.DataRowState.Added Then
                            InsertLogType()
                        Else
                            If _Gxremove Then
                                Delete()
                            Else
                                UpdateLogType()
                            End If
                        End If
                    End If
                Next

                ' Commit happens only after every changed row has been written. AcceptChanges
                ' follows it, so a failed batch keeps its row states.
                connDefault.Commit()

                dataSet.AcceptChanges()
            Catch ex As Exception
                ' Rolls back everything written so far, then rethrows the original exception with
                ' its stack.
                connDefault.Rollback()
                Throw
            Finally
                Cleanup()
            End Try
        Else
            ' This branch has no Try, so Cleanup is called explicitly before throwing.
            Cleanup()
            Throw New ArgumentException(resManager.GetString("nulldset"))
        End If
        Return 0
    End Function

    Private Sub LoadTableLogType()
        GetByPrimaryKey()

        ' Adding only found rows keeps the table unchanged when the key is absent.
        If RcdFound38 = 1 Then
            AddRowLogType()
        End If
    End Sub

    Private Sub LoadRowLogType()
        AddRowLogType()
    End Sub

    ''' <summary>
    ''' Prepares rowLogType for one save: the mode from the row state and the value to compare
    ''' against the database.
    ''' </summary>
    Private Sub ReadRowLogType()
        ' Gx_mode decides whether CheckOptimisticConcurrencyLogType runs. It is also the statement
        ' type passed to the LogTypeUpdating event.
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowLogType.RowState)

        If Not (rowLogType.RowState = DataRowState.Added) Then
            ' The Original version is the description as first read. It is what the database must
            ' still hold for the save to go ahead.
            m__fldLogTypeDescriptionOriginal = rowLogType("fldLogTypeDescription", DataRowVersion.Original)
        Else
            ' An Added row has no Original version, so the current value is taken. Inserts skip
            ' the comparison anyway.
            m__fldLogTypeDescriptionOriginal = rowLogType("fldLogTypeDescription")
        End If

        _Gxremove = (rowLogType.RowState = System.Data.DataRowState.Deleted)

        If _Gxremove Then
            ' A deleted row throws on access to its current values. The clone exposes the original
            ' values, so the key can still be read.
            rowLogType = CType(DataSetUtil.CloneOriginalDataRow(rowLogType), LogTypeDataSet.LogTypeRow)
        End If
    End Sub

    ''' <summary>
    ''' Loads one log type by the key already set on rowLogType. It sets RcdFound38 to 1 when the row
    ''' exists and to 0 otherwise.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        ' Uses its own read-only connection, which is closed at the end of this method. It is
        ' separate from any read-write connection.
        Dim connLogTypeSelect3 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmLogTypeSelect3 As ReadOnlyCommand = connLogTypeSelect3.GetCommand("SELECT [fldLogTypeID], [fldLogTypeDescription] FROM [LogType] (NOLOCK) " & _
            "WHERE [fldLogTypeID] = @fldLogTypeID ", False)

        ' Parameters are added only when the command has none, so a command that already carries
        ' them does not get a second set.
        If cmLogTypeSelect3.IDbCommand.Parameters.Count = 0 Then
            cmLogTypeSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
        End If

        cmLogTypeSelect3.SetParameter(0, rowLogType("fldLogTypeID"))

        Dim LogTypeSelect3 As IDataReader = cmLogTypeSelect3.FetchData()

        ' HasMoreRows tells whether the keyed select returned a row.
        If cmLogTypeSelect3.HasMoreRows Then
            RcdFound38 = 1

            ' The values go into rowLogType, which is still detached at this point.
            rowLogType("fldLogTypeID") = dsDefault.Db.GetInt32(LogTypeSelect3, 0)
            rowLogType("fldLogTypeDescription") = dsDefault.Db.GetString(LogTypeSelect3, 1)

            ' Gx_mode is saved and restored around the Select assignment, so it leaves this method
            ' unchanged.
            sMode38 = Gx_mode
            Gx_mode = System.Data.StatementType.Select
            Gx_mode = sMode38
        Else
            RcdFound38 = 0
        End If

        LogTypeSelect3.Close()
        dsDefault.CloseConnection(connLogTypeSelect3)
    End Sub

    ''' <summary>
    ''' Fails the save when the log type has been locked, deleted or changed since it was read.
    ''' Inserts have nothing to compare and are skipped.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyLogType()
        If Not (Gx_mode = System.Data.StatementType.Insert) Then
            ' UPDLOCK runs on connDefault inside the save transaction. It holds an update lock on
            ' the row until commit or rollback, so no other writer can change it between this
            ' check and the write.
            Dim cmLogTypeSelect4 As ReadWriteCommand = connDefault.GetCommand("SELECT [fldLogTypeID], [fldLogTypeDescription] FROM [LogType] (UPDLOCK) " & _
                "WHERE [fldLogTypeID] = @fldLogTypeID ", False)

            If cmLogTypeSelect4.IDbCommand.Parameters.Count = 0 Then
                cmLogTypeSelect4.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
            End If

            cmLogTypeSelect4.SetParameter(0, rowLogType("fldLogTypeID"))

            Dim LogTypeSelect4 As IDataReader = cmLogTypeSelect4.FetchData()

            ' Locked is tested before any data is read. The reader is closed before each throw.
            If cmLogTypeSelect4.Locked Then
                LogTypeSelect4.Close()
                Throw New LogTypeDataLockedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                    resManager.GetString("lock"), "LogType"))
            End If

            ' Example: the row was read as "Error" and another user has since saved "Failure".
            ' ObjectStringEquals then returns False and LogTypeDataChangedException is raised. A
            ' missing row short-circuits through OrElse, so GetString is never called on an empty
            ' reader.
            If (Not (cmLogTypeSelect4.HasMoreRows)) OrElse _
               Not (StringUtil.ObjectStringEquals(m__fldLogTypeDescriptionOriginal, dsDefault.Db.GetString(LogTypeSelect4, 1))) Then

                LogTypeSelect4.Close()
                Throw New LogTypeDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                    resManager.GetString("waschg"), "LogType"))

            End If

            ' Only the description is compared, because the key is already fixed by the WHERE
            ' clause.
            LogTypeSelect4.Close()
        End If

    End Sub

    ''' <summary>
    ''' The key is the caller's, so an existing log type with that ID is reported through DupKey as
    ''' LogTypeDuplicateKeyException.
    ''' </summary>
    Private Sub InsertLogType()
        ' For an insert, Gx_mode is Insert, so this check returns without querying.
        CheckOptimisticConcurrencyLogType()
        ' Raises LogTypeUpdating before the statement. An exception from a handler reaches
        ' Update's Catch and rolls the batch back.
        AfterConfirmLogType()

        Dim cmLogTypeInsert5 As ReadWriteCommand = connDefault.GetCommand("INSERT INTO [LogType] ([fldLogTypeID], [fldLogTypeDescription]) VALUES (@fldLogTypeID, @fldLogTypeDescription)", False)

        If cmLogTypeInsert5.IDbCommand.Parameters.Count = 0 Then
            cmLogTypeInsert5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
            cmLogTypeInsert5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeDescription", System.Data.SqlDbType.VarChar, 50))
        End If

        ' SetParameter works by index, so indices 0 and 1 must follow the order in which the
        ' parameters were added.
        cmLogTypeInsert5.SetParameter(0, rowLogType("fldLogTypeID"))
        cmLogTypeInsert5.SetParameter(1, rowLogType("fldLogTypeDescription"))

        cmLogTypeInsert5.ExecuteStmt()

        ' A duplicate key is reported through DupKey after execution rather than as an exception.
        If cmLogTypeInsert5.DupKey Then
            Throw New LogTypeDuplicateKeyException(resManager.GetString("noupdate"))
        End If

        ' LogTypeUpdated is raised while the transaction is still uncommitted. A later failure in
        ' the batch can still roll this insert back.
        OnLogTypeUpdated(New LogTypeEventArgs(rowLogType, System.Data.StatementType.Insert))

        EndLevelLogType()

    End Sub

    Private Sub UpdateLogType()
        CheckOptimisticConcurrencyLogType()
        AfterConfirmLogType()

        ' Here the description parameter comes first and the key second, matching the SetParameter
        ' indices below.
        Dim cmLogTypeUpdate6 As ReadWriteCommand = connDefault.GetCommand("UPDATE [LogType] SET [fldLogTypeDescription]=@fldLogTypeDescription " & _
            " WHERE [fldLogTypeID] = @fldLogTypeID", False)

        If cmLogTypeUpdate6.IDbCommand.Parameters.Count = 0 Then
            cmLogTypeUpdate6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeDescription", System.Data.SqlDbType.VarChar, 50))
            cmLogTypeUpdate6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
        End If

        cmLogTypeUpdate6.SetParameter(0, rowLogType("fldLogTypeDescription"))
        cmLogTypeUpdate6.SetParameter(1, rowLogType("fldLogTypeID"))

        ' The affected row count is not checked. Existence of the row was confirmed by the UPDLOCK
        ' check above.
        cmLogTypeUpdate6.ExecuteStmt()

        OnLogTypeUpdated(New LogTypeEventArgs(rowLogType, System.Data.StatementType.Update))

        EndLevelLogType()
    End Sub

    Private Sub Delete()
        ' Setting Delete explicitly makes the concurrency check run and the events report Delete.
        Gx_mode = System.Data.StatementType.Delete
        CheckOptimisticConcurrencyLogType()

        AfterConfirmLogType()

        Dim cmLogTypeDelete7 As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [LogType] " & _
            " WHERE [fldLogTypeID] = @fldLogTypeID", False)

        If cmLogTypeDelete7.IDbCommand.Parameters.Count = 0 Then
            cmLogTypeDelete7.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
        End If

        ' The mask lets a foreign-key violation show up as ForeignKeyError, checked below.
        cmLogTypeDelete7.ErrorMask = ErrorMask.ForeignKeyError

        cmLogTypeDelete7.SetParameter(0, rowLogType("fldLogTypeID"))

        cmLogTypeDelete7.ExecuteStmt()
        ' A foreign-key failure is turned into LogInvalidDeleteException by looking up the
        ' referencing Log rows.
        If cmLogTypeDelete7.ForeignKeyError Then
            CheckDeleteErrorsLogType()
        End If

        OnLogTypeUpdated(New LogTypeEventArgs(rowLogType, System.Data.StatementType.Delete))

        ' rowLogType is the clone made in ReadRowLogType at this point, so it is the clone that is
        ' marked deleted.
        rowLogType.Delete()

        sMode38 = Gx_mode
        Gx_mode = System.Data.StatementType.Delete
        EndLevelLogType()
        Gx_mode = sMode38
    End Sub

    ''' <summary>
    ''' Log rows still of this type block the delete.
    ''' </summary>
    Private Sub CheckDeleteErrorsLogType()
        ' The lookup uses a separate read-only connection with NOLOCK, outside the save
        ' transaction.
        Dim connLogSelect8 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmLogSelect8 As ReadOnlyCommand = connLogSelect8.GetCommand("SELECT [fldLogID] FROM [Log] (NOLOCK) " & _
            "WHERE [fldLogTypeID] = @fldLogTypeID ", False)

        If cmLogSelect8.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect8.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
        End If

        cmLogSelect8.SetParameter(0, rowLogType("fldLogTypeID"))

        Dim LogSelect8 As IDataReader = cmLogSelect8.FetchData()

        ' One referencing Log row is enough to block the delete.
        If cmLogSelect8.HasMoreRows Then
            LogSelect8.Close()
            dsDefault.CloseConnection(connLogSelect8)
            Throw New LogInvalidDeleteException(String.Format(resManager.GetString("del"), "Log"))
        End If

        LogSelect8.Close()
        dsDefault.CloseConnection(connLogSelect8)
    End Sub

    Private Sub EndLevelLogType()
        If Not (Gx_mode = System.Data.StatementType.Insert) Then
        End If
    End Sub

    ''' <summary>
    ''' Opens the reader over all log types ordered by fldLogTypeID. maxRows below zero returns all
    ''' rows; later pages skip the first startRow keys with NOT IN.
    ''' </summary>
    Private Sub ScanStartLogType(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' This connection stays open until ScanEndLogType closes it.
        connLogTypeSelect2 = dsDefault.GetReadOnlyConnection()
        If maxRows >= 0 Then
            ' Example: startRow 20 and maxRows 10. The innermost TOP 20 keys are excluded, and the
            ' next TOP 10 keys in key order are returned, giving rows 21 to 30. maxRows 0 yields
            ' TOP 0, which returns no rows.
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  [fldLogTypeID], [fldLogTypeDescription] FROM [LogType] (NOLOCK) ORDER BY [fldLogTypeID]"
            Else
                scmdbuf = "SELECT [fldLogTypeID], [fldLogTypeDescription] FROM [LogType] (NOLOCK) WHERE [fldLogTypeID] IN ( SELECT TOP " & maxRows.ToString() & " [fldLogTypeID]  FROM [LogType] (NOLOCK) WHERE [fldLogTypeID] NOT IN ( SELECT TOP " & startRow.ToString() & " [fldLogTypeID]  FROM [LogType] (NOLOCK) ORDER BY [fldLogTypeID]) ORDER BY [fldLogTypeID]) ORDER BY [fldLogTypeID]"
            End If
        Else
            scmdbuf = "SELECT [fldLogTypeID], [fldLogTypeDescription] FROM [LogType] (NOLOCK) ORDER BY [fldLogTypeID] "
        End If

        cmLogTypeSelect2 = connLogTypeSelect2.GetCommand(scmdbuf, False)

        ' HasMoreRows reflects whether a first row exists. ScanLoadLogType copies that row into
        ' rowLogType.
        LogTypeSelect2 = cmLogTypeSelect2.FetchData()

        ' Reset before each load, so RcdFound38 is 1 only when the current reader position holds a
        ' row.
        RcdFound38 = 0

        ScanLoadLogType()
    End Sub

    Private Sub ScanNextLogType()
        ' Advances the reader and records whether another row exists.
        cmLogTypeSelect2.HasMoreRows = LogTypeSelect2.Read()

        RcdFound38 = 0

        ScanLoadLogType()
    End Sub

    Private Sub ScanLoadLogType()
        ' Each scanned row is loaded in Select mode.
        Gx_mode = System.Data.StatementType.Select
        If cmLogTypeSelect2.HasMoreRows Then
            RcdFound38 = 1

            rowLogType("fldLogTypeID") = dsDefault.Db.GetInt32(LogTypeSelect2, 0)
            rowLogType("fldLogTypeDescription") = dsDefault.Db.GetString(LogTypeSelect2, 1)
        End If
    End Sub

    Private Sub ScanEndLogType()
        LogTypeSelect2.Close()
        dsDefault.CloseConnection(connLogTypeSelect2)
    End Sub

    Private Sub AfterConfirmLogType()
        OnLogTypeUpdating(New LogTypeEventArgs(rowLogType, Gx_mode))
    End Sub

    Private Sub CreateNewRowLogType()
        rowLogType = LogTypeSet.LogType.NewLogTypeRow()
    End Sub

    Private Sub LoadChildLogType(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' The new row must exist before ScanStartLogType, because ScanLoadLogType writes the first
        ' record into it.
        CreateNewRowLogType()
        ScanStartLogType(startRow, maxRows)

        LoadDataLogType(maxRows)
    End Sub

    Private Sub LoadDataLogType(ByVal maxRows As Integer)
        ' BeginLoadData suspends notifications, index upkeep and constraints while rows are added.
        ' EndLoadData turns them back on and checks constraints.
        LogTypeSet.LogType.BeginLoadData()

        Dim iCurrentRow As Int32 = 0

        ' An empty result skips the loop, but the reader and connection are still closed below.
        If Not (RcdFound38 = 0) Then
            ' Copies the current reader row into rowLogType again. The same values that
            ' ScanStartLogType wrote are rewritten.
            ScanLoadLogType()

            ' Example: maxRows 2 with 5 rows. The first pass sets the counter to 1, adds a row and
            ' advances; the second sets it to 2, adds and advances. Then the counter equals
            ' maxRows and the loop stops. With maxRows -1 it runs until RcdFound38 becomes 0.
            While Not (RcdFound38 = 0) AndAlso Not (iCurrentRow = maxRows)
                iCurrentRow += 1

                LoadRowLogType()

                ' The added row now belongs to the table, so the next record needs a fresh row.
                ' The row created after the last record is never added.
                CreateNewRowLogType()

                ScanNextLogType()
            End While

        End If

        ' Closes the scan reader and its connection on both the empty and non-empty paths.
        ScanEndLogType()

        LogTypeSet.LogType.EndLoadData()
    End Sub

    Private Sub AddRowLogType()
        ' Attaches the detached rowLogType to the LogType table.
        LogTypeSet.LogType.AddLogTypeRow(rowLogType)
    End Sub

    ''' <summary>
    ''' Signature shared by LogTypeUpdating and LogTypeUpdated.
    ''' </summary>
    Public Delegate Sub LogTypeUpdateEventHandler(ByVal sender As Object, ByVal e As LogTypeEventArgs)

    Public Event LogTypeUpdated As LogTypeUpdateEventHandler
    ''' <summary>
    ''' Passed to LogTypeUpdating before each statement and to LogTypeUpdated after it. For a delete,
    ''' Row is the clone of the original values.
    ''' </summary>
    Public Class LogTypeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Public fields that back the StatementType and Row properties.
        ''' </summary>
        Public _statementType As System.Data.StatementType
        Public _dataRow As LogTypeDataSet.LogTypeRow

        Public Sub New(ByVal row As LogTypeDataSet.LogTypeRow, ByVal statementType As System.Data.StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property

        ''' <summary>
        ''' Assigning Row changes only this args object. The adapter creates new args for each event
        ''' and does not read Row back.
        ''' </summary>
        Public Property Row() As LogTypeDataSet.LogTypeRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As LogTypeDataSet.LogTypeRow)
                _dataRow = Value
            End Set
        End Property
    End Class

    Private Sub OnLogTypeUpdated(ByVal e As LogTypeEventArgs)
        ' LogTypeUpdatedEvent is the backing delegate that VB generates for the event. It is
        ' Nothing when no handler is attached.
        If Not LogTypeUpdatedEvent Is Nothing Then
            RaiseEvent LogTypeUpdated(Me, e)
        End If
    End Sub

    Public Event LogTypeUpdating As LogTypeUpdateEventHandler
    ''' <summary>
    ''' Called by AfterConfirmLogType before each insert, update or delete statement.
    ''' </summary>
    Private Sub OnLogTypeUpdating(ByVal e As LogTypeEventArgs)
        If Not LogTypeUpdatingEvent Is Nothing Then
            RaiseEvent LogTypeUpdating(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Disposes only the DataStore. Other fields, such as RcdFound38, keep their values after it
    ''' runs.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' 1 when the last keyed read or scan step found a row, 0 otherwise.
    ''' </summary>
    Dim RcdFound38 As Short
    ''' <summary>
    ''' SQL text built by ScanStartLogType.
    ''' </summary>
    Dim scmdbuf As String
    ''' <summary>
    ''' True while the row being saved is a deleted row. This steers Update to Delete.
    ''' </summary>
    Dim _Gxremove As Boolean

    ''' <summary>
    ''' A new DataStore is created per call by InitializeMembers and disposed by Cleanup.
    ''' </summary>
    Private dsDefault As DataStore
    Private resManager As System.Resources.ResourceManager

    Private connLogTypeSelect1 As ReadOnlyConnection
    Private cmLogTypeSelect1 As ReadOnlyCommand
    Private LogTypeSelect1 As IDataReader

    Private connDefault As ReadWriteConnection
    Private connLogTypeSelect2 As ReadOnlyConnection
    Private cmLogTypeSelect2 As ReadOnlyCommand
    Private LogTypeSelect2 As IDataReader

    ''' <summary>
    ''' Statement kind of the row being processed. It is passed into the events and tested by the
    ''' concurrency check.
    ''' </summary>
    Private Gx_mode As System.Data.StatementType
    ''' <summary>
    ''' Temporary copy used to restore Gx_mode after a change.
    ''' </summary>
    Private sMode38 As System.Data.StatementType
    ''' <summary>
    ''' Description expected in the database, set by ReadRowLogType before each save.
    ''' </summary>
    Private m__fldLogTypeDescriptionOriginal As Object

    Private Sub Initialize()

        resManager = Deklarit.Utils.ResourceManager.Instance

        RcdFound38 = 0
        _Gxremove = False

        ' Placeholder value. ReadRowLogType overwrites it before any comparison uses it.
        m__fldLogTypeDescriptionOriginal = New Object()

        scmdbuf = ""
        ' Thread.GetData reads a per-thread named slot. If the slot is empty, Transaction stays
        ' Nothing.
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            Me.Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub

End Class
