Option Strict Off
Option Explicit On

Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Data.SqlClient
Imports System.Threading

''' <summary>
''' Data adapter for the Config table of settings, keyed by the string fldConfigKey. Every public
''' fill, count and update call resets the instance's working state, so calls on one instance must
''' not overlap.
''' </summary>
Public Class ConfigDataAdapter
    Inherits System.MarshalByRefObject
    Implements IDataAdapter, IConfigDataAdapter

    ''' <summary>
    ''' The data set that every fill and update works on. InitializeMembers replaces it with an
    ''' empty set, and each public method then points it at the caller's set.
    ''' </summary>
    Public ConfigSet As ConfigDataSet
    ''' <summary>
    ''' Handed to GetReadWriteConnection in Update. When it is Nothing or has no connection,
    ''' Initialize takes one from the thread's "_Deklarit_Transaction" slot.
    ''' </summary>
    Public daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' The row being read or written at the moment. Scans write into it column by column before it
    ''' is added, and during Update it may be a clone of a deleted row.
    ''' </summary>
    Public rowConfig As ConfigDataSet.ConfigRow
    ''' <summary>
    ''' Stays Nothing until GetFillParameters is called, and decides which path Fill(ConfigDataSet)
    ''' takes.
    ''' </summary>
    Public fillDataParameters As SqlParameter()

    ''' <summary>
    ''' Thrown by Fill(ConfigDataSet, String) when no setting has the key.
    ''' </summary>
    <Serializable()> _
    Public Class ConfigNotFoundException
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
        ''' This protected serialization constructor lets the Serializable exception be rebuilt on
        ''' deserialization, as when it crosses the remoting boundary of this MarshalByRefObject.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown during Update when the UPDLOCK read reports the row as locked.
    ''' </summary>
    <Serializable()> _
    Public Class ConfigDataLockedException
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
    ''' Thrown during Update when the stored row is gone or its value no longer equals the value
    ''' first read.
    ''' </summary>
    <Serializable()> _
    Public Class ConfigDataChangedException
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
    ''' Thrown during an insert when the command reports a duplicate key.
    ''' </summary>
    <Serializable()> _
    Public Class ConfigDuplicateKeyException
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

    Private Sub InitializeMembers()
        ' Order matters: Initialize resolves the transaction and resource manager before the
        ' DataStore exists, and the fresh DataStore is what Cleanup later disposes.
        ConfigSet = New ConfigDataSet()
        Initialize()

        ' Each public call gets its own DataStore, built from Configuration.ConnectionString.
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get

        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            ' Always Passthrough; the setter discards any value assigned.
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set
    End Property

    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            ' Always Ignore, whatever is assigned.
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set
    End Property

    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            ' A new, empty collection is built on each read, so mappings added to it are not kept.
            Dim tableMaps As New System.Data.Common.DataTableMappingCollection()

            Return tableMaps
        End Get
    End Property

    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        ' An empty data set gives an upper bound of -1, which is a zero-length array. The tables
        ' already present are returned as they are; schemaType is not used and no schema is read
        ' from the database.
        Dim dtReturnTables(dataSet.Tables.Count - 1) As DataTable

        dataSet.Tables.CopyTo(dtReturnTables, 0)

        Return dtReturnTables
    End Function

    Overridable Function Fill(ByVal dataSet As ConfigDataSet, ByVal dataRecord As IDataRecord) As Integer
        ' Only the key column of the record is used. Its value is cast to String, so the record
        ' must carry fldConfigKey.
        Return Fill(dataSet, CType(dataRecord("fldConfigKey"), String))
    End Function

    Overridable Function Fill(ByVal dataSet As ConfigDataSet, ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CType(dataRecord("fldConfigKey"), String))
    End Function

    ''' <summary>
    ''' Returns False when no setting has this key, and leaves the data set unchanged in that case.
    ''' </summary>
    Public Overridable Function FillByfldConfigKey(ByVal dataSet As ConfigDataSet, ByVal fldConfigKey As String) As Boolean Implements IConfigDataAdapter.FillByfldConfigKey
        InitializeMembers()
        ' Replaces the empty set made by InitializeMembers, so the loaded row lands in the
        ' caller's data set.
        Me.ConfigSet = dataSet

        ' The new row is detached. It only carries the key for GetByPrimaryKey and is added to the
        ' table only if the setting exists.
        rowConfig = Me.ConfigSet.Config.NewConfigRow()
        rowConfig.fldConfigKey = fldConfigKey

        Try
            LoadTableConfig()

            ' AcceptChanges marks the loaded row Unchanged, so a later Update does not insert it
            ' again.
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        ' RcdFound51 is a field, so it still holds the lookup result after Cleanup has disposed
        ' the DataStore.
        If RcdFound51 = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same lookup as FillByfldConfigKey, but a missing setting raises ConfigNotFoundException.
    ''' </summary>
    Overridable Function Fill(ByVal dataSet As ConfigDataSet, ByVal fldConfigKey As String) As Integer Implements IConfigDataAdapter.Fill
        If Not FillByfldConfigKey(dataSet, fldConfigKey) Then
            Throw New ConfigNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                resManager.GetString("inex"), "Config"))
        End If
        ' Returns 0 even when a row was loaded; success shows only as the absence of an exception.
        Return 0
    End Function

    Overridable Function Fill(ByVal dataSet As ConfigDataSet) As Integer Implements IConfigDataAdapter.Fill
        ' Once GetFillParameters has been called, this overload loads a single setting by key.
        If fillDataParameters IsNot Nothing Then
            ' Goes through Fill(dataSet, key), so an unknown key raises ConfigNotFoundException.
            Fill(dataSet, fillDataParameters(0).Value.ToString())
        Else

            Try
                InitializeMembers()
                Me.ConfigSet = dataSet

                ' A startRow of 0 and a maxRows of -1 load every setting. The query has no TOP,
                ' and the row counter in LoadDataConfig counts up from 1, so it never equals -1.
                LoadChildConfig(0, -1)

                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If
        Return 0
    End Function

    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IConfigDataAdapter.Fill
        ' TryCast yields Nothing for any other DataSet type instead of throwing.
        Me.ConfigSet = TryCast(dataSet, ConfigDataSet)

        If (Not (ConfigSet) Is Nothing) Then
            Return Fill(ConfigSet)
        Else
            ' For a plain DataSet, the rows are loaded into a fresh ConfigDataSet first and then
            ' merged into the caller's set. By Merge's default schema action, the Config table is
            ' added there if it is missing.
            ConfigSet = New ConfigDataSet()
            Fill(ConfigSet)

            dataSet.Merge(ConfigSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Pages over all settings ordered by fldConfigKey. See ScanStartConfig for how startRow and
    ''' maxRows are applied.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As ConfigDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IConfigDataAdapter.FillPage
        InitializeMembers()
        Me.ConfigSet = dataSet

        Try
            ' Example: a startRow of 20 and a maxRows of 10 load the 21st to 30th settings in key
            ' order. A maxRows below zero loads all rows and ignores startRow.
            LoadChildConfig(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function GetRecordCount() As Integer Implements IConfigDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            ' Cleanup runs in Finally, so the DataStore is disposed after the return value has
            ' been computed.
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCount() As Integer
        connConfigSelect1 = dsDefault.GetReadOnlyConnection()
        ' NOLOCK reads without shared locks, so the count can include rows of transactions not yet
        ' committed.
        cmConfigSelect1 = connConfigSelect1.GetCommand("SELECT COUNT(*) FROM [Config] (NOLOCK) ", False)

        ' FetchData leaves the reader on the first row, which is why column 0 is read with no Read
        ' call. GetByPrimaryKey relies on the same positioning through HasMoreRows.
        ConfigSelect1 = cmConfigSelect1.FetchData()

        Dim Result As Integer
        ' COUNT(*) returns a number even for an empty table; a null would still be mapped to 0.
        If ConfigSelect1.IsDBNull(0) = True Then
            Result = 0
        Else
            Result = ConfigSelect1.GetInt32(0)
        End If

        ConfigSelect1.Close()
        dsDefault.CloseConnection(connConfigSelect1)

        Return Result
    End Function

    ''' <summary>
    ''' The array is created once and then reused. Setting a value on parameter 0 switches
    ''' Fill(ConfigDataSet) to a single-row load.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            ' The name, type and length of 50 match the key parameter used in the SQL statements.
            Dim parameter0 As SqlParameter = New SqlParameter("fldConfigKey", System.Data.SqlDbType.VarChar, 50)
            Dim parameterList() As SqlParameter = {parameter0}
            ' Kept for later calls, so a value the caller sets stays until the instance is
            ' discarded. Fill(ConfigDataSet) reads only element 0.
            fillDataParameters = parameterList
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Writes every added, changed or deleted setting in one transaction. Any failure rolls the
    ''' whole batch back.
    ''' </summary>
    Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update, IConfigDataAdapter.Update
        InitializeMembers()

        Try
            ' Uses daCurrentTransaction when it is set, so the writes can join a transaction the
            ' caller already holds.
            connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)

            ' CType turns a null argument into Nothing, which leads to the ArgumentException
            ' below. A DataSet of any other type throws InvalidCastException here.
            ConfigSet = CType(dataSet, ConfigDataSet)
        Catch
            ' The Finally below is not yet in force, so this path must dispose the DataStore
            ' itself before rethrowing.
            Cleanup()
            Throw
        End Try

        If Not (ConfigSet Is Nothing) Then
            Try
                connDefault.BeginTransaction()

                Dim rRow As ConfigDataSet.ConfigRow
                ' IsRowChanged skips unchanged rows. The rest are dispatched by state: Added rows
                ' go to InsertConfig, Deleted rows to Delete, and any other changed state to
                ' UpdateConfig.
                For Each rRow In ConfigSet.Config
                    rowConfig = rRow
                    If Helpers.IsRowChanged(rowConfig) Then
                        ' Must run first: it sets the mode, the value for the concurrency check
                        ' and the delete flag, and may swap rowConfig for a clone.
                        ReadRowConfig()
                        If rowConfig.RowState = System.Data.DataRowState.Added Then
                            InsertConfig()
                        Else
                            If _Gxremove Then
                                Delete()
                            Else
                                UpdateConfig()
                            End If
                        End If
                    End If
                Next

                ' AcceptChanges comes after Commit. If any statement or the commit fails, the rows
                ' keep their pending states and the same data set can be saved again.
                connDefault.Commit()

                dataSet.AcceptChanges()
            Catch ex As Exception
                ' Exceptions thrown by event handlers also land here, so a handler can cancel the
                ' whole batch by throwing.
                connDefault.Rollback()
                Throw
            Finally
                Cleanup()
            End Try
        Else
            Cleanup()
            ' Reached only when dataSet is Nothing.
            Throw New ArgumentException(resManager.GetString("nulldset"))
        End If
        Return 0
    End Function

    Private Sub LoadTableConfig()
        GetByPrimaryKey()

        ' Adding the row only on a hit leaves the table untouched for a missing key.
        If RcdFound51 = 1 Then
            AddRowConfig()
        End If
    End Sub

    Private Sub LoadRowConfig()
        AddRowConfig()
    End Sub

    ''' <summary>
    ''' Prepares rowConfig for one save: the mode from the row state and the value to compare
    ''' against the database.
    ''' </summary>
    Private Sub ReadRowConfig()
        ' For an Added row this gives Insert, which makes CheckOptimisticConcurrencyConfig skip
        ' its read.
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowConfig.RowState)

        If Not (rowConfig.RowState = DataRowState.Added) Then
            m__fldConfigValueOriginal = rowConfig("fldConfigValue", DataRowVersion.Original)
        Else
            ' An Added row has no Original version, and reading one would throw, so the current
            ' value is stored instead. No check reads it for an insert.
            m__fldConfigValueOriginal = rowConfig("fldConfigValue")
        End If

        ' Taken from the state of the caller's row before any clone replaces rowConfig; Update
        ' reads it to choose Delete.
        _Gxremove = (rowConfig.RowState = System.Data.DataRowState.Deleted)

        If _Gxremove Then
            ' A deleted row throws on access to its current values. The clone exposes the original
            ' values, so the key can still be read.
            rowConfig = CType(DataSetUtil.CloneOriginalDataRow(rowConfig), ConfigDataSet.ConfigRow)
        End If
    End Sub

    ''' <summary>
    ''' Loads one setting by the key already set on rowConfig. It sets RcdFound51 to 1 when the row
    ''' exists and to 0 otherwise.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim connConfigSelect3 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmConfigSelect3 As ReadOnlyCommand = connConfigSelect3.GetCommand("SELECT [fldConfigKey], [fldConfigValue] FROM [Config] (NOLOCK) " & _
            "WHERE [fldConfigKey] = @fldConfigKey ", False)

        ' Parameters are added only when the command has none, so a command that already carries
        ' the parameter does not get a second one.
        If cmConfigSelect3.IDbCommand.Parameters.Count = 0 Then
            cmConfigSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldConfigKey", System.Data.SqlDbType.VarChar, 50))
        End If

        ' The key comes from rowConfig, which the caller must have set before this call.
        cmConfigSelect3.SetParameter(0, rowConfig("fldConfigKey"))

        Dim ConfigSelect3 As IDataReader = cmConfigSelect3.FetchData()

        ' FetchData has already positioned the reader, so HasMoreRows tells whether the key
        ' matched.
        If cmConfigSelect3.HasMoreRows Then
            RcdFound51 = 1

            ' Both the key and the value are overwritten with the stored values.
            rowConfig("fldConfigKey") = dsDefault.Db.GetString(ConfigSelect3, 0)
            rowConfig("fldConfigValue") = dsDefault.Db.GetString(ConfigSelect3, 1)

            sMode51 = Gx_mode
            Gx_mode = System.Data.StatementType.Select
            Gx_mode = sMode51
        Else
            RcdFound51 = 0
        End If

        ' The reader and connection are closed on both branches.
        ConfigSelect3.Close()
        dsDefault.CloseConnection(connConfigSelect3)
    End Sub

    ''' <summary>
    ''' Fails the save when the setting has been locked, deleted or changed since it was read.
    ''' Inserts have nothing to compare and are skipped.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyConfig()
        If Not (Gx_mode = System.Data.StatementType.Insert) Then
            ' Runs on the read-write connection inside the Update transaction. UPDLOCK holds an
            ' update lock on the row until commit or rollback, so no other writer can change it
            ' between this check and the write.
            Dim cmConfigSelect4 As ReadWriteCommand = connDefault.GetCommand("SELECT [fldConfigKey], [fldConfigValue] FROM [Config] (UPDLOCK) " & _
                "WHERE [fldConfigKey] = @fldConfigKey ", False)

            If cmConfigSelect4.IDbCommand.Parameters.Count = 0 Then
                cmConfigSelect4.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldConfigKey", System.Data.SqlDbType.VarChar, 50))
            End If

            cmConfigSelect4.SetParameter(0, rowConfig("fldConfigKey"))

            Dim ConfigSelect4 As IDataReader = cmConfigSelect4.FetchData()

            ' The reader is closed before each throw, because the Update loop does not close it.
            If cmConfigSelect4.Locked Then
                ConfigSelect4.Close()
                Throw New ConfigDataLockedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                    resManager.GetString("lock"), "Config"))
            End If

            ' Only fldConfigValue is compared. Example: the row was read with "5" and another user
            ' then saved "6". The original "5" no longer equals "6", so the exception is thrown
            ' and Update rolls back every statement of the batch.
            If (Not (cmConfigSelect4.HasMoreRows)) OrElse _
               Not (StringUtil.ObjectStringEquals(m__fldConfigValueOriginal, dsDefault.Db.GetString(ConfigSelect4, 1))) Then

                ConfigSelect4.Close()
                Throw New ConfigDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                    resManager.GetString("waschg"), "Config"))

            End If

            ConfigSelect4.Close()
        End If

    End Sub

    ''' <summary>
    ''' The key is the caller's, so an existing setting of that name is reported through DupKey as
    ''' ConfigDuplicateKeyException.
    ''' </summary>
    Private Sub InsertConfig()
        ' Gx_mode is Insert here, so this call returns without reading.
        CheckOptimisticConcurrencyConfig()
        ' ConfigUpdating is raised before the statement, so a handler sees the row before it is
        ' written and can stop the write by throwing.
        AfterConfirmConfig()

        Dim cmConfigInsert5 As ReadWriteCommand = connDefault.GetCommand("INSERT INTO [Config] ([fldConfigKey], [fldConfigValue]) VALUES (@fldConfigKey, @fldConfigValue)", False)

        If cmConfigInsert5.IDbCommand.Parameters.Count = 0 Then
            cmConfigInsert5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldConfigKey", System.Data.SqlDbType.VarChar, 50))
            ' Added in the order of the SetParameter indexes below: 0 is the key, 1 the value.
            cmConfigInsert5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldConfigValue", System.Data.SqlDbType.VarChar, 500))
        End If

        cmConfigInsert5.SetParameter(0, rowConfig("fldConfigKey"))
        cmConfigInsert5.SetParameter(1, rowConfig("fldConfigValue"))

        cmConfigInsert5.ExecuteStmt()

        ' DupKey is read after execution. The exception unwinds into Update, which rolls back the
        ' batch.
        If cmConfigInsert5.DupKey Then
            Throw New ConfigDuplicateKeyException(resManager.GetString("noupdate"))
        End If

        ' ConfigUpdated fires only after the statement has run without an exception.
        OnConfigUpdated(New ConfigEventArgs(rowConfig, System.Data.StatementType.Insert))

        EndLevelConfig()

    End Sub

    Private Sub UpdateConfig()
        CheckOptimisticConcurrencyConfig()
        AfterConfirmConfig()

        ' Only the value column is written; the row is found by its key.
        Dim cmConfigUpdate6 As ReadWriteCommand = connDefault.GetCommand("UPDATE [Config] SET [fldConfigValue]=@fldConfigValue " & _
            " WHERE [fldConfigKey] = @fldConfigKey", False)

        If cmConfigUpdate6.IDbCommand.Parameters.Count = 0 Then
            ' The value is parameter 0 and the key parameter 1, matching the indexes used in
            ' SetParameter.
            cmConfigUpdate6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldConfigValue", System.Data.SqlDbType.VarChar, 500))
            cmConfigUpdate6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldConfigKey", System.Data.SqlDbType.VarChar, 50))
        End If

        cmConfigUpdate6.SetParameter(0, rowConfig("fldConfigValue"))
        cmConfigUpdate6.SetParameter(1, rowConfig("fldConfigKey"))

        cmConfigUpdate6.ExecuteStmt()

        OnConfigUpdated(New ConfigEventArgs(rowConfig, System.Data.StatementType.Update))

        EndLevelConfig()
    End Sub

    Private Sub Delete()
        ' Forces Delete mode, so the concurrency check reads the row and ConfigUpdating reports a
        ' delete.
        Gx_mode = System.Data.StatementType.Delete
        CheckOptimisticConcurrencyConfig()

        AfterConfirmConfig()

        Dim cmConfigDelete7 As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [Config] " & _
            " WHERE [fldConfigKey] = @fldConfigKey", False)

        If cmConfigDelete7.IDbCommand.Parameters.Count = 0 Then
            cmConfigDelete7.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldConfigKey", System.Data.SqlDbType.VarChar, 50))
        End If

        ' Only the delete sets the EofTolerant mask, and it does so before the statement executes.
        cmConfigDelete7.ErrorMask = ErrorMask.EofTolerant

        ' rowConfig is the clone made in ReadRowConfig, so the key read here is the original key
        ' of the deleted row.
        cmConfigDelete7.SetParameter(0, rowConfig("fldConfigKey"))

        cmConfigDelete7.ExecuteStmt()

        ' Handlers receive the clone, not the row of the caller's data set.
        OnConfigUpdated(New ConfigEventArgs(rowConfig, System.Data.StatementType.Delete))

        rowConfig.Delete()

        ' Gx_mode is saved and restored around EndLevelConfig, so the mode stays as it was after
        ' this delete.
        sMode51 = Gx_mode
        Gx_mode = System.Data.StatementType.Delete
        EndLevelConfig()
        Gx_mode = sMode51
    End Sub

    Private Sub EndLevelConfig()
        If Not (Gx_mode = System.Data.StatementType.Insert) Then
        End If
    End Sub

    ''' <summary>
    ''' Opens the reader over all settings ordered by fldConfigKey. maxRows below zero returns all
    ''' rows; later pages skip the first startRow keys with NOT IN.
    ''' </summary>
    Private Sub ScanStartConfig(ByVal startRow As Integer, ByVal maxRows As Integer)
        connConfigSelect2 = dsDefault.GetReadOnlyConnection()
        If maxRows >= 0 Then
            If startRow = 0 Then
                ' Example: a startRow of 0 and a maxRows of 10 give TOP 10, which returns the
                ' first ten keys.
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  [fldConfigKey], [fldConfigValue] FROM [Config] (NOLOCK) ORDER BY [fldConfigKey]"
            Else
                ' Example: a startRow of 20 and a maxRows of 10 drop the first 20 keys with NOT IN
                ' and take the next TOP 10, so keys 21 to 30 come back in order. Both numbers are
                ' Integers turned into text, so no caller text enters the SQL.
                scmdbuf = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] (NOLOCK) WHERE [fldConfigKey] IN ( SELECT TOP " & maxRows.ToString() & " [fldConfigKey]  FROM [Config] (NOLOCK) WHERE [fldConfigKey] NOT IN ( SELECT TOP " & startRow.ToString() & " [fldConfigKey]  FROM [Config] (NOLOCK) ORDER BY [fldConfigKey]) ORDER BY [fldConfigKey]) ORDER BY [fldConfigKey]"
            End If
        Else
            ' With maxRows below zero, startRow is not used at all.
            scmdbuf = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] (NOLOCK) ORDER BY [fldConfigKey] "
        End If

        cmConfigSelect2 = connConfigSelect2.GetCommand(scmdbuf, False)

        ConfigSelect2 = cmConfigSelect2.FetchData()

        ' Reset here so that ScanLoadConfig alone decides whether a first row exists.
        RcdFound51 = 0

        ScanLoadConfig()
    End Sub

    Private Sub ScanNextConfig()
        ' Read advances the reader, and its result becomes HasMoreRows, which ScanLoadConfig
        ' checks.
        cmConfigSelect2.HasMoreRows = ConfigSelect2.Read()

        ' Reset before loading, so at the end of the reader the flag is 0 and the loop in
        ' LoadDataConfig stops.
        RcdFound51 = 0

        ScanLoadConfig()
    End Sub

    Private Sub ScanLoadConfig()
        ' Every scanned row is treated as a read.
        Gx_mode = System.Data.StatementType.Select
        If cmConfigSelect2.HasMoreRows Then
            RcdFound51 = 1

            ' The values go into the current rowConfig, which is not yet in the table;
            ' LoadDataConfig adds it.
            rowConfig("fldConfigKey") = dsDefault.Db.GetString(ConfigSelect2, 0)
            rowConfig("fldConfigValue") = dsDefault.Db.GetString(ConfigSelect2, 1)
        End If
    End Sub

    Private Sub ScanEndConfig()
        ' Runs whether or not any row was read.
        ConfigSelect2.Close()
        dsDefault.CloseConnection(connConfigSelect2)
    End Sub

    Private Sub AfterConfirmConfig()
        OnConfigUpdating(New ConfigEventArgs(rowConfig, Gx_mode))
    End Sub

    Private Sub CreateNewRowConfig()
        ' The row is created detached and is only added by AddRowConfig.
        rowConfig = ConfigSet.Config.NewConfigRow()
    End Sub

    Private Sub LoadChildConfig(ByVal startRow As Integer, ByVal maxRows As Integer)
        CreateNewRowConfig()
        ScanStartConfig(startRow, maxRows)

        ' maxRows is passed on, so the loop stops after that many rows even if the reader holds
        ' more.
        LoadDataConfig(maxRows)
    End Sub

    Private Sub LoadDataConfig(ByVal maxRows As Integer)
        ' BeginLoadData turns off notifications, index upkeep and constraints until EndLoadData,
        ' which checks the constraints again.
        ConfigSet.Config.BeginLoadData()

        Dim iCurrentRow As Int32 = 0

        If Not (RcdFound51 = 0) Then
            ' Copies the first row's values into rowConfig once more; they are the values
            ' ScanStartConfig already wrote.
            ScanLoadConfig()

            ' Example: with three rows and a maxRows of -1, three passes each add one row. After
            ' the third pass, ScanNextConfig finds no row and RcdFound51 drops to 0. With a
            ' maxRows of 2, the counter reaches 2 and ends the loop.
            While Not (RcdFound51 = 0) AndAlso Not (iCurrentRow = maxRows)
                iCurrentRow += 1

                LoadRowConfig()

                ' A fresh row must be made before the next read, or the scan would overwrite the
                ' row just added. The last fresh row, made once the reader is exhausted, is never
                ' added.
                CreateNewRowConfig()

                ScanNextConfig()
            End While

        End If

        ScanEndConfig()

        ConfigSet.Config.EndLoadData()
    End Sub

    Private Sub AddRowConfig()
        ConfigSet.Config.AddConfigRow(rowConfig)
    End Sub

    Public Delegate Sub ConfigUpdateEventHandler(ByVal sender As Object, ByVal e As ConfigEventArgs)

    Public Event ConfigUpdated As ConfigUpdateEventHandler
    ''' <summary>
    ''' Passed to ConfigUpdating before each statement and to ConfigUpdated after it. For a delete,
    ''' Row is the clone of the original values.
    ''' </summary>
    Public Class ConfigEventArgs
        Inherits EventArgs

        Public _statementType As System.Data.StatementType
        Public _dataRow As ConfigDataSet.ConfigRow

        Public Sub New(ByVal row As ConfigDataSet.ConfigRow, ByVal statementType As System.Data.StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property

        Public Property Row() As ConfigDataSet.ConfigRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As ConfigDataSet.ConfigRow)
                _dataRow = Value
            End Set
        End Property
    End Class

    Private Sub OnConfigUpdated(ByVal e As ConfigEventArgs)
        ' The hidden event field is Nothing while no handler is attached, and then no event is
        ' raised.
        If Not ConfigUpdatedEvent Is Nothing Then
            RaiseEvent ConfigUpdated(Me, e)
        End If
    End Sub

    Public Event ConfigUpdating As ConfigUpdateEventHandler
    Private Sub OnConfigUpdating(ByVal e As ConfigEventArgs)
        If Not ConfigUpdatingEvent Is Nothing Then
            RaiseEvent ConfigUpdating(Me, e)
        End If
    End Sub

    Protected Sub Cleanup()
        ' Disposes the DataStore built by InitializeMembers; the next public call builds a new
        ' one.
        dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' 1 when the last read found a row, 0 otherwise. GetByPrimaryKey, the scan methods and
    ''' FillByfldConfigKey share it.
    ''' </summary>
    Dim RcdFound51 As Short
    ''' <summary>
    ''' Holds the SQL text built by ScanStartConfig.
    ''' </summary>
    Dim scmdbuf As String
    ''' <summary>
    ''' True while the current row in Update is a delete.
    ''' </summary>
    Dim _Gxremove As Boolean

    Private dsDefault As DataStore
    Private resManager As System.Resources.ResourceManager

    Private connConfigSelect1 As ReadOnlyConnection
    Private cmConfigSelect1 As ReadOnlyCommand
    Private ConfigSelect1 As IDataReader

    ''' <summary>
    ''' Open only during Update; every write and the UPDLOCK check go through it.
    ''' </summary>
    Private connDefault As ReadWriteConnection
    Private connConfigSelect2 As ReadOnlyConnection
    Private cmConfigSelect2 As ReadOnlyCommand
    Private ConfigSelect2 As IDataReader

    ''' <summary>
    ''' Mode of the current statement. It is passed to ConfigUpdating and decides whether
    ''' CheckOptimisticConcurrencyConfig reads the row.
    ''' </summary>
    Private Gx_mode As System.Data.StatementType
    Private sMode51 As System.Data.StatementType
    ''' <summary>
    ''' Value of fldConfigValue as first read, compared in CheckOptimisticConcurrencyConfig.
    ''' </summary>
    Private m__fldConfigValueOriginal As Object

    Private Sub Initialize()

        resManager = Deklarit.Utils.ResourceManager.Instance

        RcdFound51 = 0
        _Gxremove = False

        ' A placeholder until ReadRowConfig stores the real original value.
        m__fldConfigValueOriginal = New Object()

        scmdbuf = ""
        ' A transaction with no connection is treated as absent. The thread's named data slot then
        ' supplies one, which is Nothing when nothing was stored for this thread.
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            Me.Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub

End Class
