' Moves rows of the Log table between SQL Server and a typed LogDataSet, filling in the LogType
' description and the Employee names for each row. Each public fill, count or update call first
' runs InitializeMembers to build a fresh DataStore and reset per-call state, works through the
' private Load, Scan and Get helpers, and disposes the store in Cleanup from a Finally block.
' Reads use read-only connections with NOLOCK. Update opens one read-write transaction and, for
' each changed row, runs the foreign-key lookups, an UPDLOCK concurrency check, the LogUpdating
' event, the SQL write and the LogUpdated event. The current row, statement mode, found flag and
' open scan reader live in instance fields, so overlapping calls on one instance would overwrite
' each other's state.
Option Strict Off
Option Explicit On

Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Data.SqlClient
Imports System.Threading

''' <summary>
''' Implements IDataAdapter so it can be driven through the standard interface, but Fill and Update
''' route into LogDataSet-specific logic. Inheriting MarshalByRefObject lets callers in another
''' application domain use the instance by reference.
''' </summary>
Public Class LogDataAdapter
    Inherits System.MarshalByRefObject
    Implements IDataAdapter, ILogDataAdapter

    ''' <summary>
    ''' Dataset being filled or saved by the current call; public entry points replace it with the
    ''' caller's dataset after InitializeMembers.
    ''' </summary>
    Public LogSet As LogDataSet
    ''' <summary>
    ''' Backing field for Transaction; Update hands it to GetReadWriteConnection, and Initialize may
    ''' replace it with the transaction stored in the thread's data slot.
    ''' </summary>
    Public daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Row currently being loaded, checked or written; every helper reads its keys and values from
    ''' here rather than taking parameters.
    ''' </summary>
    Public rowLog As LogDataSet.LogRow
    ''' <summary>
    ''' Stays Nothing until GetFillParameters is called; once set, Fill(LogDataSet) loads one record
    ''' by the first parameter's value instead of loading every row.
    ''' </summary>
    Public fillDataParameters As SqlParameter()

    ''' <summary>
    ''' Raised by Fill(dataSet, fldLogID) when no Log row has the requested key; every constructor
    ''' passes straight to the base exception.
    ''' </summary>
    <Serializable()> _
    Public Class LogNotFoundException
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
        ''' Protected serialization constructor that lets the exception be rebuilt when
        ''' deserialized, as the Serializable attribute requires.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Raised by CheckExtendedTableLog during insert or update when the row's fldLogTypeID matches
    ''' no LogType row.
    ''' </summary>
    <Serializable()> _
    Public Class LogTypeForeignKeyNotFoundException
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

        ''' <summary>
        ''' Serialization constructor, needed for the same reason as in LogNotFoundException.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Raised by CheckExtendedTableLog during insert or update when the row's EmployeeID matches no
    ''' Employee row.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeeForeignKeyNotFoundException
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
    ''' Raised by CheckOptimisticConcurrencyLog when its UPDLOCK read reports the row as locked.
    ''' </summary>
    <Serializable()> _
    Public Class LogDataLockedException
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
    ''' Raised by CheckOptimisticConcurrencyLog when the row is gone or any stored column differs
    ''' from the values captured by ReadRowLog.
    ''' </summary>
    <Serializable()> _
    Public Class LogDataChangedException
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
    ''' Order matters: Initialize resets the per-call fields and may adopt the thread's transaction,
    ''' and only then is a new DataStore opened over Configuration.ConnectionString with a SQL
    ''' Server handler. Each Fill, count and update path that touches the database calls this first,
    ''' and each later disposes the store through Cleanup.
    ''' </summary>
    Private Sub InitializeMembers()
        LogSet = New LogDataSet()
        Initialize()

        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' If this is left Nothing, or its Connection is Nothing, the next InitializeMembers replaces
    ''' it with the transaction found in the thread's named data slot.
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
    ''' The getter always returns Passthrough whatever was assigned, because the setter keeps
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
    ''' The getter always returns Ignore; assignments are discarded in the same way.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set
    End Property

    ''' <summary>
    ''' Each access builds a new, empty collection, so mappings added through it are not kept and no
    ''' mapping is ever applied.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim tableMaps As New System.Data.Common.DataTableMappingCollection()

            Return tableMaps
        End Get
    End Property

    ''' <summary>
    ''' Returns the dataset's existing tables as they are, without querying the database, and
    ''' schemaType is not used. For a dataset with no tables the upper bound is -1, giving a
    ''' zero-length array.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim dtReturnTables(dataSet.Tables.Count - 1) As DataTable

        dataSet.Tables.CopyTo(dtReturnTables, 0)

        Return dtReturnTables
    End Function

    ''' <summary>
    ''' Reads fldLogID from the record, converts it to Long and loads that single record; raises
    ''' LogNotFoundException if no row has that key.
    ''' </summary>
    Overridable Function Fill(ByVal dataSet As LogDataSet, ByVal dataRecord As IDataRecord) As Integer
        Return Fill(dataSet, CType(dataRecord("fldLogID"), Long))
    End Function

    ''' <summary>
    ''' Same as the IDataRecord overload, taking the key from a DataRow column.
    ''' </summary>
    Overridable Function Fill(ByVal dataSet As LogDataSet, ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CType(dataRecord("fldLogID"), Long))
    End Function

    ''' <summary>
    ''' Builds a detached row that carries only the key, lets GetByPrimaryKey fill it, and adds it
    ''' to the table only when a record was found. The result is read from RcdFound39 after Cleanup,
    ''' which leaves that field alone. AcceptChanges marks the loaded row Unchanged, so a later
    ''' Update does not write it back. Example: key 42 with no record leaves the dataset untouched
    ''' and returns False.
    ''' </summary>
    Public Overridable Function FillByfldLogID(ByVal dataSet As LogDataSet, ByVal fldLogID As Long) As Boolean Implements ILogDataAdapter.FillByfldLogID
        InitializeMembers()
        Me.LogSet = dataSet

        rowLog = Me.LogSet.Log.NewLogRow()
        rowLog.fldLogID = fldLogID

        Try
            LoadTableLog()

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        If RcdFound39 = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns 0 whenever the record is found; a missing key is reported only through the
    ''' exception.
    ''' </summary>
    Overridable Function Fill(ByVal dataSet As LogDataSet, ByVal fldLogID As Long) As Integer Implements ILogDataAdapter.Fill
        If Not FillByfldLogID(dataSet, fldLogID) Then
            Throw New LogNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                resManager.GetString("inex"), "Log"))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' After GetFillParameters has been called, the first parameter's Value is parsed as text, so a
    ''' Value of 42 loads record 42 or throws if it is missing. Otherwise every row is loaded
    ''' through LoadChildLog(0, -1), where a negative maxRows means no row limit.
    ''' </summary>
    Overridable Function Fill(ByVal dataSet As LogDataSet) As Integer Implements ILogDataAdapter.Fill
        If fillDataParameters IsNot Nothing Then
            Fill(dataSet, Long.Parse(fillDataParameters(0).Value.ToString()))
        Else

            Try
                InitializeMembers()
                Me.LogSet = dataSet

                LoadChildLog(0, -1)

                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If
        Return 0
    End Function

    ''' <summary>
    ''' The new row carries only the filter value that ScanByfldLogTypeID reads. ScanLoadLog then
    ''' overwrites the same row object with the first result, which LoadDataLog adds, so the filter
    ''' row does not remain as an extra empty row.
    ''' </summary>
    Public Overridable Function FillByfldLogTypeID(ByVal dataSet As LogDataSet, ByVal fldLogTypeID As Int32) As Integer Implements ILogDataAdapter.FillByfldLogTypeID
        InitializeMembers()
        Me.LogSet = dataSet

        rowLog = Me.LogSet.Log.NewLogRow()
        rowLog.fldLogTypeID = fldLogTypeID

        Try
            LoadByfldLogTypeID(0, -1)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Skips startRow matching rows in fldLogID order, then loads at most maxRows. Example:
    ''' startRow 20 and maxRows 10 load the 21st to 30th matches.
    ''' </summary>
    Public Overridable Function FillPageByfldLogTypeID(ByVal dataSet As LogDataSet, ByVal fldLogTypeID As Int32, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ILogDataAdapter.FillPageByfldLogTypeID
        InitializeMembers()
        Me.LogSet = dataSet

        rowLog = Me.LogSet.Log.NewLogRow()
        rowLog.fldLogTypeID = fldLogTypeID

        Try
            LoadByfldLogTypeID(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Runs the count on its own read-only connection; Cleanup in the Finally block disposes the
    ''' store even when the query throws.
    ''' </summary>
    Public Overridable Function GetRecordCountByfldLogTypeID(ByVal fldLogTypeID As Int32) As Integer Implements ILogDataAdapter.GetRecordCountByfldLogTypeID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByfldLogTypeID(fldLogTypeID)
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Shares the connLogSelect1, cmLogSelect1 and LogSelect1 fields with
    ''' GetInternalRecordCountByEmployeeID; the reader and connection are closed before the method
    ''' returns.
    ''' </summary>
    Private Function GetInternalRecordCountByfldLogTypeID(ByVal fldLogTypeID As Int32) As Integer
        connLogSelect1 = dsDefault.GetReadOnlyConnection()
        cmLogSelect1 = connLogSelect1.GetCommand("SELECT COUNT(*) FROM [Log] (NOLOCK) " & _
            "WHERE [fldLogTypeID] = @fldLogTypeID ", False)

        ' The parameter is added only when the command has none, so a command that already carries
        ' it only gets its value set.
        If cmLogSelect1.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
        End If

        cmLogSelect1.SetParameter(0, fldLogTypeID)

        LogSelect1 = cmLogSelect1.FetchData()

        Dim Result As Integer
        ' A null result is reported as 0.
        If LogSelect1.IsDBNull(0) = True Then
            Result = 0
        Else
            Result = LogSelect1.GetInt32(0)
        End If

        LogSelect1.Close()
        dsDefault.CloseConnection(connLogSelect1)

        Return Result
    End Function


    ''' <summary>
    ''' Same shape as FillByfldLogTypeID, filtering on EmployeeID through ScanByEmployeeID with no
    ''' row limit.
    ''' </summary>
    Public Overridable Function FillByEmployeeID(ByVal dataSet As LogDataSet, ByVal employeeID As Int32) As Integer Implements ILogDataAdapter.FillByEmployeeID
        InitializeMembers()
        Me.LogSet = dataSet

        rowLog = Me.LogSet.Log.NewLogRow()
        rowLog.EmployeeID = employeeID

        Try
            LoadByEmployeeID(0, -1)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Paged form of FillByEmployeeID; startRow and maxRows mean the same as in
    ''' FillPageByfldLogTypeID.
    ''' </summary>
    Public Overridable Function FillPageByEmployeeID(ByVal dataSet As LogDataSet, ByVal employeeID As Int32, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ILogDataAdapter.FillPageByEmployeeID
        InitializeMembers()
        Me.LogSet = dataSet

        rowLog = Me.LogSet.Log.NewLogRow()
        rowLog.EmployeeID = employeeID

        Try
            LoadByEmployeeID(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts the Log rows for one employee on a fresh store, disposing it in the Finally block.
    ''' </summary>
    Public Overridable Function GetRecordCountByEmployeeID(ByVal employeeID As Int32) As Integer Implements ILogDataAdapter.GetRecordCountByEmployeeID
        InitializeMembers()
        Try
            Return GetInternalRecordCountByEmployeeID(employeeID)
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as the count by type, with an EmployeeID parameter; a null result becomes 0.
    ''' </summary>
    Private Function GetInternalRecordCountByEmployeeID(ByVal employeeID As Int32) As Integer
        connLogSelect1 = dsDefault.GetReadOnlyConnection()
        cmLogSelect1 = connLogSelect1.GetCommand("SELECT COUNT(*) FROM [Log] (NOLOCK) " & _
            "WHERE [EmployeeID] = @EmployeeID ", False)

        If cmLogSelect1.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeeID", System.Data.SqlDbType.Int))
        End If

        cmLogSelect1.SetParameter(0, employeeID)

        LogSelect1 = cmLogSelect1.FetchData()

        Dim Result As Integer
        If LogSelect1.IsDBNull(0) = True Then
            Result = 0
        Else
            Result = LogSelect1.GetInt32(0)
        End If

        LogSelect1.Close()
        dsDefault.CloseConnection(connLogSelect1)

        Return Result
    End Function


    ''' <summary>
    ''' A LogDataSet is passed straight through to the typed Fill. Any other DataSet gets a fresh
    ''' LogDataSet loaded and then merged into it, so the caller's tables gain the Log data through
    ''' DataSet.Merge. Either route honours fillDataParameters.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, ILogDataAdapter.Fill
        Me.LogSet = TryCast(dataSet, LogDataSet)

        If (Not (LogSet) Is Nothing) Then
            Return Fill(LogSet)
        Else
            LogSet = New LogDataSet()
            Fill(LogSet)

            dataSet.Merge(LogSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Unfiltered paged load; with startRow 0 the query is a plain TOP maxRows, and otherwise it
    ''' excludes the first startRow ids.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As LogDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ILogDataAdapter.FillPage
        InitializeMembers()
        Me.LogSet = dataSet


        Try
            LoadChildLog(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts every Log row; the store is created and disposed around the query.
    ''' </summary>
    Public Overridable Function GetRecordCount() As Integer Implements ILogDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Has no parameters, because the query has no WHERE clause; a null result becomes 0.
    ''' </summary>
    Private Function GetInternalRecordCount() As Integer
        connLogSelect2 = dsDefault.GetReadOnlyConnection()
        cmLogSelect2 = connLogSelect2.GetCommand("SELECT COUNT(*) FROM [Log] (NOLOCK) ", False)

        LogSelect2 = cmLogSelect2.FetchData()

        Dim Result As Integer
        If LogSelect2.IsDBNull(0) = True Then
            Result = 0
        Else
            Result = LogSelect2.GetInt32(0)
        End If

        LogSelect2.Close()
        dsDefault.CloseConnection(connLogSelect2)

        Return Result
    End Function

    ''' <summary>
    ''' Builds the parameter array once, with a single BigInt parameter named fldLogID and no value,
    ''' and returns the same array on each call. A caller that sets its Value changes later
    ''' Fill(LogDataSet) calls into key lookups.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim parameter0 As SqlParameter = New SqlParameter("fldLogID", System.Data.SqlDbType.BigInt)
            Dim parameterList() As SqlParameter = {parameter0}
            fillDataParameters = parameterList
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Saves every changed row of the typed dataset in one transaction. A Nothing dataset casts to
    ''' Nothing and reaches the ArgumentException branch, while a DataSet of another type makes
    ''' CType throw before any connection is opened. Any exception from a check, an event handler or
    ''' a SQL statement rolls the whole batch back and is rethrown, so either all rows are written
    ''' or none.
    ''' </summary>
    Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update, ILogDataAdapter.Update
        Dim typedSet As LogDataSet = CType(dataSet, LogDataSet)

        InitializeMembers()

        ' The read-write connection is tied to daCurrentTransaction, which Initialize may already
        ' have taken from the thread's data slot.
        connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)

        LogSet = typedSet

        If Not (LogSet Is Nothing) Then
            Try
                connDefault.BeginTransaction()

                ' Update Log
                Dim rRow As LogDataSet.LogRow
                For Each rRow In LogSet.Log
                    rowLog = rRow
                    ' Unchanged rows are skipped, so an unedited dataset runs no statements but
                    ' still commits and accepts changes.
                    If Helpers.IsRowChanged(rowLog) Then
                        ReadRowLog()
                        ' Added rows are inserted, deleted rows are removed and all other changed
                        ' rows are updated; ReadRowLog must run first because it sets Gx_mode, the
                        ' original values and _Gxremove.
                        If rowLog.RowState = System.Data.DataRowState.Added Then
                            InsertLog()
                        Else
                            If _Gxremove Then
                                Delete()
                            Else
                                UpdateLog()
                            End If
                        End If
                    End If
                Next

                ' Commit comes before AcceptChanges, so a failed commit still leaves the dataset
                ' marked as changed and the caller can retry.
                connDefault.Commit()

                dataSet.AcceptChanges()
            Catch ex As Exception
                connDefault.Rollback()
                Throw
            Finally
                Cleanup()
            End Try
        Else
            Cleanup()
            Throw New ArgumentException(resManager.GetString("nulldset"))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Adds the row only when GetByPrimaryKey found the record; otherwise rowLog stays detached.
    ''' </summary>
    Private Sub LoadTableLog()
        GetByPrimaryKey()

        If RcdFound39 = 1 Then
            AddRowLog()
        End If
    End Sub

    Private Sub LoadRowLog()
        AddRowLog()
    End Sub

    ''' <summary>
    ''' Prepares rowLog for writing: it sets the statement mode from the row state, captures the
    ''' values the concurrency check compares against, and swaps a deleted row for a copy of its
    ''' original values.
    ''' </summary>
    Private Sub ReadRowLog()
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowLog.RowState)

        ' ADO.NET throws when the current version of a deleted row is read, so only live rows have
        ' fldLogDateTime passed through DateTimeUtil.ResetMillisecondsObject before it is written.
        If Not (rowLog.RowState = System.Data.DataRowState.Deleted) Then
            rowLog("fldLogDateTime") = DateTimeUtil.ResetMillisecondsObject(rowLog("fldLogDateTime"))
        End If

        ' Modified and deleted rows compare against their Original version. Added rows have no
        ' Original version, so their current values are taken instead; the check skips Insert mode
        ' anyway.
        If Not (rowLog.RowState = DataRowState.Added) Then
            m__fldLogDateTimeOriginal = rowLog("fldLogDateTime", DataRowVersion.Original)
            m__fldLogDescriptionOriginal = rowLog("fldLogDescription", DataRowVersion.Original)
            m__fldLogTypeIDOriginal = rowLog("fldLogTypeID", DataRowVersion.Original)
            m__EmployeeIDOriginal = rowLog("EmployeeID", DataRowVersion.Original)

        Else

            m__fldLogDateTimeOriginal = rowLog("fldLogDateTime")
            m__fldLogDescriptionOriginal = rowLog("fldLogDescription")
            m__fldLogTypeIDOriginal = rowLog("fldLogTypeID")
            m__EmployeeIDOriginal = rowLog("EmployeeID")

        End If

        _Gxremove = (rowLog.RowState = System.Data.DataRowState.Deleted)

        If _Gxremove Then
            ' The copy holds the original values, letting the Delete path read fldLogID and the
            ' foreign keys that a deleted row would refuse.
            rowLog = CType(DataSetUtil.CloneOriginalDataRow(rowLog), LogDataSet.LogRow)
        End If
    End Sub

    ''' <summary>
    ''' Fills the display columns of a row loaded by key, using separate read-only lookups. A
    ''' missing LogType or Employee leaves those columns unset instead of raising, unlike
    ''' CheckExtendedTableLog.
    ''' </summary>
    Private Sub LoadLog()
        Dim connLogSelect3 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmLogSelect3 As ReadOnlyCommand = connLogSelect3.GetCommand("SELECT [fldLogTypeDescription] FROM [LogType] (NOLOCK) " & _
            "WHERE [fldLogTypeID] = @fldLogTypeID ", False)

        If cmLogSelect3.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
        End If

        cmLogSelect3.SetParameter(0, rowLog("fldLogTypeID"))

        Dim LogSelect3 As IDataReader = cmLogSelect3.FetchData()

        If cmLogSelect3.HasMoreRows Then

            rowLog("fldLogTypeDescription") = dsDefault.Db.GetString(LogSelect3, 0)

        End If

        LogSelect3.Close()
        dsDefault.CloseConnection(connLogSelect3)

        Dim connLogSelect4 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmLogSelect4 As ReadOnlyCommand = connLogSelect4.GetCommand("SELECT [EmployeeFirstName], [EmployeeLastName] FROM [Employee] (NOLOCK) " & _
            "WHERE [EmployeeID] = @EmployeeID ", False)

        If cmLogSelect4.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect4.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeeID", System.Data.SqlDbType.Int))
        End If

        cmLogSelect4.SetParameter(0, rowLog("EmployeeID"))

        Dim LogSelect4 As IDataReader = cmLogSelect4.FetchData()

        If cmLogSelect4.HasMoreRows Then

            rowLog("EmployeeFirstName") = dsDefault.Db.GetString(LogSelect4, 0)
            rowLog("EmployeeLastName") = dsDefault.Db.GetString(LogSelect4, 1)
        End If

        LogSelect4.Close()
        dsDefault.CloseConnection(connLogSelect4)

    End Sub

    ''' <summary>
    ''' Checks before insert or update that both foreign keys exist and refreshes the display
    ''' columns from them. Reader and connection are closed before each exception so a failed check
    ''' does not leave them open.
    ''' </summary>
    Private Sub CheckExtendedTableLog()
        Dim connLogSelect3 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmLogSelect3 As ReadOnlyCommand = connLogSelect3.GetCommand("SELECT [fldLogTypeDescription] FROM [LogType] (NOLOCK) " & _
            "WHERE [fldLogTypeID] = @fldLogTypeID ", False)

        If cmLogSelect3.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
        End If

        cmLogSelect3.SetParameter(0, rowLog("fldLogTypeID"))

        Dim LogSelect3 As IDataReader = cmLogSelect3.FetchData()

        If Not cmLogSelect3.HasMoreRows Then
            LogSelect3.Close()
            dsDefault.CloseConnection(connLogSelect3)
            Throw New LogTypeForeignKeyNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                resManager.GetString("inex"), "LogType"))
        End If

        rowLog("fldLogTypeDescription") = dsDefault.Db.GetString(LogSelect3, 0)

        LogSelect3.Close()
        dsDefault.CloseConnection(connLogSelect3)

        Dim connLogSelect4 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmLogSelect4 As ReadOnlyCommand = connLogSelect4.GetCommand("SELECT [EmployeeFirstName], [EmployeeLastName] FROM [Employee] (NOLOCK) " & _
            "WHERE [EmployeeID] = @EmployeeID ", False)

        If cmLogSelect4.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect4.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeeID", System.Data.SqlDbType.Int))
        End If

        cmLogSelect4.SetParameter(0, rowLog("EmployeeID"))

        Dim LogSelect4 As IDataReader = cmLogSelect4.FetchData()

        If Not cmLogSelect4.HasMoreRows Then
            LogSelect4.Close()
            dsDefault.CloseConnection(connLogSelect4)
            Throw New EmployeeForeignKeyNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                resManager.GetString("inex"), "Employee"))
        End If

        rowLog("EmployeeFirstName") = dsDefault.Db.GetString(LogSelect4, 0)
        rowLog("EmployeeLastName") = dsDefault.Db.GetString(LogSelect4, 1)

        LogSelect4.Close()
        dsDefault.CloseConnection(connLogSelect4)

    End Sub

    ''' <summary>
    ''' Reads the five stored columns for the key in rowLog and sets RcdFound39 to 1 or 0. No inner
    ''' join is used here, so a record whose LogType or Employee is missing is still found by key,
    ''' whereas the scan queries would drop it.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim connLogSelect6 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmLogSelect6 As ReadOnlyCommand = connLogSelect6.GetCommand("SELECT [fldLogID], [fldLogDateTime], [fldLogDescription], [fldLogTypeID], [EmployeeID] FROM [Log] (NOLOCK) " & _
            "WHERE [fldLogID] = @fldLogID ", False)

        If cmLogSelect6.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogID", System.Data.SqlDbType.BigInt))
        End If

        cmLogSelect6.SetParameter(0, rowLog("fldLogID"))

        Dim LogSelect6 As IDataReader = cmLogSelect6.FetchData()

        If cmLogSelect6.HasMoreRows Then
            RcdFound39 = 1

            rowLog("fldLogID") = dsDefault.Db.GetInt64(LogSelect6, 0)
            rowLog("fldLogDateTime") = dsDefault.Db.GetDateTime(LogSelect6, 1)
            rowLog("fldLogDescription") = dsDefault.Db.GetString(LogSelect6, 2)
            rowLog("fldLogTypeID") = dsDefault.Db.GetInt32(LogSelect6, 3)
            rowLog("EmployeeID") = dsDefault.Db.GetInt32(LogSelect6, 4)

            ' Gx_mode is switched to Select only for LoadLog and then restored, so a caller's mode
            ' survives the lookup.
            sMode39 = Gx_mode
            Gx_mode = System.Data.StatementType.Select
            LoadLog()
            Gx_mode = sMode39

        Else
            RcdFound39 = 0
        End If

        LogSelect6.Close()
        dsDefault.CloseConnection(connLogSelect6)
    End Sub

    ''' <summary>
    ''' Does nothing in Insert mode. Otherwise it re-reads the row under UPDLOCK on the
    ''' transaction's connection, which holds the lock until commit or rollback, so no other writer
    ''' can change the row between this check and the write that follows.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyLog()
        If Not (Gx_mode = System.Data.StatementType.Insert) Then
            Dim cmLogSelect7 As ReadWriteCommand = connDefault.GetCommand("SELECT [fldLogID], [fldLogDateTime], [fldLogDescription], [fldLogTypeID], [EmployeeID] FROM [Log] (UPDLOCK) " & _
                "WHERE [fldLogID] = @fldLogID ", False)

            If cmLogSelect7.IDbCommand.Parameters.Count = 0 Then
                cmLogSelect7.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogID", System.Data.SqlDbType.BigInt))
            End If

            cmLogSelect7.SetParameter(0, rowLog("fldLogID"))

            Dim LogSelect7 As IDataReader = cmLogSelect7.FetchData()

            If cmLogSelect7.Locked Then
                LogSelect7.Close()
                Throw New LogDataLockedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                    resManager.GetString("lock"), "Log"))
            End If

            ' A missing row, or any difference in date, description, type or employee, counts as a
            ' conflict. Example: if the description was "abc" when loaded and the database now
            ' holds "abd", LogDataChangedException is raised. fldLogID is not compared because it
            ' is the lookup key.
            If (Not (cmLogSelect7.HasMoreRows)) OrElse _
               (Not (DateTimeUtil.ObjectDateTimeEquals(m__fldLogDateTimeOriginal, dsDefault.Db.GetDateTime(LogSelect7, 1))) OrElse _
                    Not (StringUtil.ObjectStringEquals(m__fldLogDescriptionOriginal, dsDefault.Db.GetString(LogSelect7, 2))) OrElse _
                    Not (m__fldLogTypeIDOriginal.Equals(dsDefault.Db.GetInt32(LogSelect7, 3))) _
               ) OrElse Not (m__EmployeeIDOriginal.Equals(dsDefault.Db.GetInt32(LogSelect7, 4))) Then

                LogSelect7.Close()
                Throw New LogDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, _
                    resManager.GetString("waschg"), "Log"))

            End If

            LogSelect7.Close()
        End If

    End Sub

    ''' <summary>
    ''' Order: foreign-key check, concurrency check (inactive for Insert), LogUpdating, the INSERT,
    ''' then LogUpdated, all inside Update's transaction.
    ''' </summary>
    Private Sub InsertLog()
        CheckExtendedTableLog()
        CheckOptimisticConcurrencyLog()
        AfterConfirmLog()

        ' fldLogID is left out of the column list, and SCOPE_IDENTITY in the same batch returns
        ' the value the database assigned to it.
        Dim cmLogInsert8 As ReadWriteCommand = connDefault.GetCommand("INSERT INTO [Log] ([fldLogDateTime], [fldLogDescription], [fldLogTypeID], [EmployeeID]) VALUES (@fldLogDateTime, @fldLogDescription, @fldLogTypeID, @EmployeeID); SELECT SCOPE_IDENTITY()", False)

        If cmLogInsert8.IDbCommand.Parameters.Count = 0 Then
            cmLogInsert8.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogDateTime", System.Data.SqlDbType.DateTime))
            cmLogInsert8.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogDescription", System.Data.SqlDbType.VarChar, 1000))
            cmLogInsert8.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
            cmLogInsert8.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeeID", System.Data.SqlDbType.Int))
        End If

        cmLogInsert8.SetParameterDateTimeObject(0, rowLog("fldLogDateTime"))
        cmLogInsert8.SetParameter(1, rowLog("fldLogDescription"))
        cmLogInsert8.SetParameter(2, rowLog("fldLogTypeID"))
        cmLogInsert8.SetParameter(3, rowLog("EmployeeID"))

        Dim LogInsert8 As IDataReader = cmLogInsert8.FetchData()

        ' SCOPE_IDENTITY comes back as a decimal, so it is converted; for example, 1234 becomes
        ' the row's fldLogID, and after AcceptChanges the caller sees the database key instead of
        ' the temporary one.
        rowLog.fldLogID = Convert.ToInt64(LogInsert8.GetDecimal(0))
        LogInsert8.Close()

        If cmLogInsert8.DupKey Then

        End If

        ' Raised after the INSERT but before commit, so an exception from a handler still rolls
        ' the insert back.
        OnLogUpdated(New LogEventArgs(rowLog, System.Data.StatementType.Insert))

        EndLevelLog()

    End Sub

    ''' <summary>
    ''' Rewrites all four non-key columns from the row's current values, locating the record by
    ''' fldLogID; the checks and LogUpdating run first, as for insert.
    ''' </summary>
    Private Sub UpdateLog()
        CheckExtendedTableLog()
        CheckOptimisticConcurrencyLog()
        AfterConfirmLog()

        Dim cmLogUpdate9 As ReadWriteCommand = connDefault.GetCommand("UPDATE [Log] SET [fldLogDateTime]=@fldLogDateTime, [fldLogDescription]=@fldLogDescription, [fldLogTypeID]=@fldLogTypeID, [EmployeeID]=@EmployeeID " & _
            " WHERE [fldLogID] = @fldLogID", False)

        If cmLogUpdate9.IDbCommand.Parameters.Count = 0 Then
            cmLogUpdate9.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogDateTime", System.Data.SqlDbType.DateTime))
            cmLogUpdate9.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogDescription", System.Data.SqlDbType.VarChar, 1000))
            cmLogUpdate9.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
            cmLogUpdate9.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeeID", System.Data.SqlDbType.Int))
            cmLogUpdate9.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogID", System.Data.SqlDbType.BigInt))
        End If

        cmLogUpdate9.SetParameterDateTimeObject(0, rowLog("fldLogDateTime"))
        cmLogUpdate9.SetParameter(1, rowLog("fldLogDescription"))
        cmLogUpdate9.SetParameter(2, rowLog("fldLogTypeID"))
        cmLogUpdate9.SetParameter(3, rowLog("EmployeeID"))
        cmLogUpdate9.SetParameter(4, rowLog("fldLogID"))

        cmLogUpdate9.ExecuteStmt()

        OnLogUpdated(New LogEventArgs(rowLog, System.Data.StatementType.Update))

        EndLevelLog()
    End Sub

    ''' <summary>
    ''' No foreign-key existence check runs for a delete. The concurrency check runs in Delete mode,
    ''' and OnDeleteControlsLog only refreshes the display columns before LogUpdating is raised.
    ''' </summary>
    Private Sub Delete()
        Gx_mode = System.Data.StatementType.Delete
        CheckOptimisticConcurrencyLog()

        OnDeleteControlsLog()
        AfterConfirmLog()

        Dim cmLogDelete10 As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [Log] " & _
            " WHERE [fldLogID] = @fldLogID", False)

        If cmLogDelete10.IDbCommand.Parameters.Count = 0 Then
            cmLogDelete10.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogID", System.Data.SqlDbType.BigInt))
        End If

        cmLogDelete10.ErrorMask = ErrorMask.EofTolerant


        cmLogDelete10.SetParameter(0, rowLog("fldLogID"))

        cmLogDelete10.ExecuteStmt()

        OnLogUpdated(New LogEventArgs(rowLog, System.Data.StatementType.Delete))

        rowLog.Delete()

        sMode39 = Gx_mode
        Gx_mode = System.Data.StatementType.Delete
        EndLevelLog()
        Gx_mode = sMode39
    End Sub

    ''' <summary>
    ''' Same lookups as LoadLog, refreshing the type description and employee names on the row being
    ''' deleted; missing references are ignored rather than raised.
    ''' </summary>
    Private Sub OnDeleteControlsLog()
        Dim connLogSelect3 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmLogSelect3 As ReadOnlyCommand = connLogSelect3.GetCommand("SELECT [fldLogTypeDescription] FROM [LogType] (NOLOCK) " & _
            "WHERE [fldLogTypeID] = @fldLogTypeID ", False)

        If cmLogSelect3.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
        End If

        cmLogSelect3.SetParameter(0, rowLog("fldLogTypeID"))

        Dim LogSelect3 As IDataReader = cmLogSelect3.FetchData()

        If cmLogSelect3.HasMoreRows Then
            rowLog("fldLogTypeDescription") = dsDefault.Db.GetString(LogSelect3, 0)
        End If

        LogSelect3.Close()
        dsDefault.CloseConnection(connLogSelect3)

        Dim connLogSelect4 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmLogSelect4 As ReadOnlyCommand = connLogSelect4.GetCommand("SELECT [EmployeeFirstName], [EmployeeLastName] FROM [Employee] (NOLOCK) " & _
            "WHERE [EmployeeID] = @EmployeeID ", False)

        If cmLogSelect4.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect4.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeeID", System.Data.SqlDbType.Int))
        End If

        cmLogSelect4.SetParameter(0, rowLog("EmployeeID"))

        Dim LogSelect4 As IDataReader = cmLogSelect4.FetchData()

        If cmLogSelect4.HasMoreRows Then
            rowLog("EmployeeFirstName") = dsDefault.Db.GetString(LogSelect4, 0)
            rowLog("EmployeeLastName") = dsDefault.Db.GetString(LogSelect4, 1)
        End If

        LogSelect4.Close()
        dsDefault.CloseConnection(connLogSelect4)

    End Sub

    Private Sub EndLevelLog()
        If Not (Gx_mode = System.Data.StatementType.Insert) Then
        End If
    End Sub

    ''' <summary>
    ''' Builds one of three query shapes: TOP maxRows when startRow is 0, nested TOP / NOT IN
    ''' subqueries when rows must be skipped, and an unlimited query when maxRows is negative. The
    ''' inner joins mean Log rows without a matching LogType or Employee are never returned by this
    ''' scan. The reader stays open in LogSelect5 until ScanEndLog.
    ''' </summary>
    Private Sub ScanByfldLogTypeID(ByVal startRow As Integer, ByVal maxRows As Integer)
        connLogSelect5 = dsDefault.GetReadOnlyConnection()
        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) " & _
                    "WHERE T1.[fldLogTypeID] = @fldLogTypeID ORDER BY T1.[fldLogID]"
            Else
                ' The innermost subquery picks the first startRow ids, the middle one takes the
                ' next maxRows ids not among them, and the outer query loads those rows. Example:
                ' startRow 20 and maxRows 10 return ids ranked 21 to 30 by fldLogID.
                scmdbuf = "SELECT T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) " & _
                    "WHERE T1.[fldLogID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[fldLogID]  FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) WHERE T1.[fldLogTypeID] = @fldLogTypeID AND T1.[fldLogID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[fldLogID]  FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) WHERE T1.[fldLogTypeID] = @fldLogTypeID ORDER BY T1.[fldLogID]) ORDER BY T1.[fldLogID]) ORDER BY T1.[fldLogID]"
            End If
        Else
            scmdbuf = "SELECT T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) " & _
                                    "WHERE T1.[fldLogTypeID] = @fldLogTypeID ORDER BY T1.[fldLogID] "
        End If

        cmLogSelect5 = connLogSelect5.GetCommand(scmdbuf, False)

        If cmLogSelect5.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", System.Data.SqlDbType.Int))
        End If


        ' The filter value comes from rowLog, which the calling Fill method set before the scan.
        cmLogSelect5.SetParameter(0, rowLog("fldLogTypeID"))

        LogSelect5 = cmLogSelect5.FetchData()

        ' Reset before ScanLoadLog so that an empty result leaves the found flag at 0.
        RcdFound39 = 0

        ScanLoadLog()
    End Sub

    ''' <summary>
    ''' Same three query shapes as ScanByfldLogTypeID, filtering on EmployeeID.
    ''' </summary>
    Private Sub ScanByEmployeeID(ByVal startRow As Integer, ByVal maxRows As Integer)
        connLogSelect5 = dsDefault.GetReadOnlyConnection()
        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) " & _
                    "WHERE T1.[EmployeeID] = @EmployeeID ORDER BY T1.[fldLogID]"
            Else
                scmdbuf = "SELECT T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) " & _
                    "WHERE T1.[fldLogID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[fldLogID]  FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) WHERE T1.[EmployeeID] = @EmployeeID AND T1.[fldLogID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[fldLogID]  FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) WHERE T1.[EmployeeID] = @EmployeeID ORDER BY T1.[fldLogID]) ORDER BY T1.[fldLogID]) ORDER BY T1.[fldLogID]"
            End If
        Else
            scmdbuf = "SELECT T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) " & _
                                    "WHERE T1.[EmployeeID] = @EmployeeID ORDER BY T1.[fldLogID] "
        End If

        cmLogSelect5 = connLogSelect5.GetCommand(scmdbuf, False)

        If cmLogSelect5.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeeID", System.Data.SqlDbType.Int))
        End If


        cmLogSelect5.SetParameter(0, rowLog("EmployeeID"))

        LogSelect5 = cmLogSelect5.FetchData()

        RcdFound39 = 0

        ScanLoadLog()
    End Sub

    ''' <summary>
    ''' Unfiltered version of the scan, so the command takes no parameters.
    ''' </summary>
    Private Sub ScanStartLog(ByVal startRow As Integer, ByVal maxRows As Integer)
        connLogSelect5 = dsDefault.GetReadOnlyConnection()
        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) " & _
                    "ORDER BY T1.[fldLogID]"
            Else
                scmdbuf = "SELECT T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) " & _
                    "WHERE T1.[fldLogID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[fldLogID]  FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) WHERE T1.[fldLogID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[fldLogID]  FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) ORDER BY T1.[fldLogID]) ORDER BY T1.[fldLogID]) ORDER BY T1.[fldLogID]"
            End If
        Else
            scmdbuf = "SELECT T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 (NOLOCK) INNER JOIN [LogType] T2 (NOLOCK) ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 (NOLOCK) ON T3.[EmployeeID] = T1.[EmployeeID]) " & _
                                    "ORDER BY T1.[fldLogID] "
        End If

        cmLogSelect5 = connLogSelect5.GetCommand(scmdbuf, False)

        LogSelect5 = cmLogSelect5.FetchData()

        RcdFound39 = 0

        ScanLoadLog()
    End Sub

    ''' <summary>
    ''' Advances the open reader and records whether another row exists before loading it into
    ''' rowLog.
    ''' </summary>
    Private Sub ScanNextLog()
        cmLogSelect5.HasMoreRows = LogSelect5.Read()

        RcdFound39 = 0

        ScanLoadLog()
    End Sub

    ''' <summary>
    ''' Column ordinals follow the SELECT list shared by the three scan queries: 0 id, 1 date, 2
    ''' type description, 3 description, 4 and 5 employee names, 6 type id, 7 employee id. When no
    ''' row remains, rowLog is left untouched and RcdFound39 stays 0.
    ''' </summary>
    Private Sub ScanLoadLog()
        Gx_mode = System.Data.StatementType.Select
        If cmLogSelect5.HasMoreRows Then
            RcdFound39 = 1


            rowLog("fldLogID") = dsDefault.Db.GetInt64(LogSelect5, 0)
            rowLog("fldLogDateTime") = dsDefault.Db.GetDateTime(LogSelect5, 1)
            rowLog("fldLogTypeDescription") = dsDefault.Db.GetString(LogSelect5, 2)
            rowLog("fldLogDescription") = dsDefault.Db.GetString(LogSelect5, 3)
            rowLog("EmployeeFirstName") = dsDefault.Db.GetString(LogSelect5, 4)
            rowLog("EmployeeLastName") = dsDefault.Db.GetString(LogSelect5, 5)
            rowLog("fldLogTypeID") = dsDefault.Db.GetInt32(LogSelect5, 6)
            rowLog("EmployeeID") = dsDefault.Db.GetInt32(LogSelect5, 7)
            rowLog("fldLogTypeDescription") = dsDefault.Db.GetString(LogSelect5, 2)
            rowLog("EmployeeFirstName") = dsDefault.Db.GetString(LogSelect5, 4)
            rowLog("EmployeeLastName") = dsDefault.Db.GetString(LogSelect5, 5)
        End If
    End Sub

    ''' <summary>
    ''' Closes the scan reader and returns its connection; LoadDataLog calls this once the loop
    ''' ends.
    ''' </summary>
    Private Sub ScanEndLog()
        LogSelect5.Close()
        dsDefault.CloseConnection(connLogSelect5)
    End Sub

    ''' <summary>
    ''' Raised before each write with the current mode; an exception from a handler stops the
    ''' statement from running and leads Update to roll back.
    ''' </summary>
    Private Sub AfterConfirmLog()
        OnLogUpdating(New LogEventArgs(rowLog, Gx_mode))
    End Sub

    Private Sub CreateNewRowLog()
        rowLog = LogSet.Log.NewLogRow()
    End Sub

    ''' <summary>
    ''' Creates the first target row before the scan, because ScanLoadLog writes into rowLog.
    ''' </summary>
    Private Sub LoadChildLog(ByVal startRow As Integer, ByVal maxRows As Integer)
        CreateNewRowLog()
        ScanStartLog(startRow, maxRows)

        LoadDataLog(maxRows)
    End Sub

    ''' <summary>
    ''' Adds scanned rows until the reader is exhausted or maxRows rows have been added. Example:
    ''' with maxRows 5 and 8 matches, iCurrentRow reaches 5 and stops; with maxRows -1 the counter
    ''' never equals it, so every match is loaded. After each add a fresh row is created for the
    ''' next read, and the last one is left unadded.
    ''' </summary>
    Private Sub LoadDataLog(ByVal maxRows As Integer)
        ' BeginLoadData suspends notifications, index maintenance and constraints during the bulk
        ' add; EndLoadData turns them back on and throws if the loaded rows break a constraint.
        LogSet.Log.BeginLoadData()


        Dim iCurrentRow As Int32 = 0

        If Not (RcdFound39 = 0) Then
            ScanLoadLog()

            While Not (RcdFound39 = 0) AndAlso Not (iCurrentRow = maxRows)
                iCurrentRow += 1


                LoadRowLog()

                ' CreateNewRowLog
                CreateNewRowLog()

                ScanNextLog()
            End While

        End If

        ScanEndLog()

        LogSet.Log.EndLoadData()
    End Sub

    ''' <summary>
    ''' Runs the EmployeeID scan, then the shared load loop with the same row limit.
    ''' </summary>
    Private Sub LoadByEmployeeID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ScanByEmployeeID(startRow, maxRows)
        LoadDataLog(maxRows)

    End Sub

    ''' <summary>
    ''' Runs the type scan, then the shared load loop with the same row limit.
    ''' </summary>
    Private Sub LoadByfldLogTypeID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ScanByfldLogTypeID(startRow, maxRows)
        LoadDataLog(maxRows)

    End Sub

    Private Sub AddRowLog()
        LogSet.Log.AddLogRow(rowLog)
    End Sub

    ''' <summary>
    ''' Signature shared by the LogUpdating and LogUpdated events.
    ''' </summary>
    Public Delegate Sub LogUpdateEventHandler(ByVal sender As Object, ByVal e As LogEventArgs)

    ''' <summary>
    ''' Raised after each INSERT, UPDATE or DELETE statement, before the transaction commits.
    ''' </summary>
    Public Event LogUpdated As LogUpdateEventHandler
    ''' <summary>
    ''' Carries the row being written and the statement type. Replacing Row in a handler does not
    ''' change rowLog, because the adapter never reads it back.
    ''' </summary>
    Public Class LogEventArgs
        Inherits EventArgs

        Public _statementType As System.Data.StatementType
        Public _dataRow As LogDataSet.LogRow

        Public Sub New(ByVal row As LogDataSet.LogRow, ByVal statementType As System.Data.StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property

        Public Property Row() As LogDataSet.LogRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As LogDataSet.LogRow)
                _dataRow = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Raises LogUpdated only when at least one handler is attached.
    ''' </summary>
    Private Sub OnLogUpdated(ByVal e As LogEventArgs)
        If Not LogUpdatedEvent Is Nothing Then
            RaiseEvent LogUpdated(Me, e)
        End If
    End Sub

    Public Event LogUpdating As LogUpdateEventHandler
    ''' <summary>
    ''' Raises LogUpdating only when at least one handler is attached.
    ''' </summary>
    Private Sub OnLogUpdating(ByVal e As LogEventArgs)
        If Not LogUpdatingEvent Is Nothing Then
            RaiseEvent LogUpdating(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Disposes the DataStore created by InitializeMembers; the next public call builds a new one.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' 1 when the last key read or scan step produced a record and 0 otherwise; fill results and
    ''' the load loop depend on it.
    ''' </summary>
    Dim RcdFound39 As Short
    ''' <summary>
    ''' SQL text of the current scan, rebuilt on each scan because row counts are placed into the
    ''' text.
    ''' </summary>
    Dim scmdbuf As String
    ''' <summary>
    ''' True while the row being saved was deleted in the dataset; Update uses it to pick Delete
    ''' over UpdateLog.
    ''' </summary>
    Dim _Gxremove As Boolean

    Private dsDefault As DataStore
    Private resManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Command state shared by the two count-by-filter methods.
    ''' </summary>
    Private connLogSelect1 As ReadOnlyConnection
    Private cmLogSelect1 As ReadOnlyCommand
    Private LogSelect1 As IDataReader
    ''' <summary>
    ''' Command state for the unfiltered count.
    ''' </summary>
    Private connLogSelect2 As ReadOnlyConnection
    Private cmLogSelect2 As ReadOnlyCommand
    Private LogSelect2 As IDataReader


    ''' <summary>
    ''' Read-write connection for the current Update, which owns the transaction and the UPDLOCK
    ''' reads.
    ''' </summary>
    Private connDefault As ReadWriteConnection
    ''' <summary>
    ''' Scan state that stays open from ScanStart or ScanBy until ScanEndLog.
    ''' </summary>
    Private connLogSelect5 As ReadOnlyConnection
    Private cmLogSelect5 As ReadOnlyCommand
    Private LogSelect5 As IDataReader

    ''' <summary>
    ''' Statement type of the current step; the concurrency check and the events read it.
    ''' </summary>
    Private Gx_mode As System.Data.StatementType
    ''' <summary>
    ''' Holds Gx_mode while a nested step runs under a different mode.
    ''' </summary>
    Private sMode39 As System.Data.StatementType
    ''' <summary>
    ''' Values captured by ReadRowLog that CheckOptimisticConcurrencyLog compares with the locked
    ''' database row.
    ''' </summary>
    Private m__fldLogDateTimeOriginal As Object
    Private m__fldLogDescriptionOriginal As Object
    Private m__fldLogTypeIDOriginal As Object
    Private m__EmployeeIDOriginal As Object


    ''' <summary>
    ''' Resets per-call state: the found flag, the delete flag, the scan text and the original-value
    ''' holders, which start as fresh objects until ReadRowLog replaces them.
    ''' </summary>
    Private Sub Initialize()

        resManager = Deklarit.Utils.ResourceManager.Instance

        RcdFound39 = 0
        _Gxremove = False

        m__fldLogDateTimeOriginal = New Object()
        m__fldLogDescriptionOriginal = New Object()
        m__fldLogTypeIDOriginal = New Object()
        m__EmployeeIDOriginal = New Object()

        scmdbuf = ""
        ' When no usable transaction was assigned, the one stored in the thread's
        ' "_Deklarit_Transaction" data slot is adopted, so the adapter joins a transaction already
        ' started by other code on the same thread.
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            Me.Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub

End Class
