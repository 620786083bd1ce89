' Reads and writes rows of the single-column Cypher table between SQL Server and a typed
' CypherDataSet. The fill, count and update methods start with InitializeMembers, which creates a
' fresh DataStore, and dispose that store through Cleanup. Fill methods either look up one key
' through GetByPrimaryKey or walk a scan cursor (ScanStart, ScanLoad, ScanNext, ScanEnd) that
' copies each value into the shared rowCypher before adding it to the table. Update walks the
' changed rows inside one transaction, raising CypherUpdating before and CypherUpdated after each
' insert, update or delete. RcdFound26 and Gx_mode carry the found flag and the statement mode
' between these private steps.
Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports System.Globalization

Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils

Public Class CypherDataAdapter : Inherits MarshalByRefObject : Implements System.Data.IDataAdapter, ICypherDataAdapter

  'CypherDataSet
  Public CypherSet As CypherDataSet

  ''' <summary>
  ''' Transaction the writes run in; Initialize replaces it with the thread's stored transaction
  ''' when none is set or it has no connection.
  ''' </summary>
  Public daCurrentTransaction As IDbTransaction
  ''' <summary>
  ''' Row being loaded or written; the load, scan and write helpers all read and overwrite this one
  ''' shared field, so their calls must not interleave.
  ''' </summary>
  Public rowCypher As CypherDataSet.CypherRow
  ''' <summary>
  ''' Created by GetFillParameters; once present, Fill(dataSet) loads only the row whose key is the
  ''' first parameter's Value.
  ''' </summary>
  Public fillDataParameters() As SqlClient.SqlParameter
  ''' <summary>
  ''' 1 when the last key lookup or scan step produced a row, 0 otherwise; the found checks and the
  ''' load loop test it.
  ''' </summary>
  Private RcdFound26 As Short
  ''' <summary>
  ''' Query text built by ScanStartCypher for the current page.
  ''' </summary>
  Private scmdbuf As String
  ''' <summary>
  ''' True while the row being written was marked Deleted; set in ReadRowCypher, it makes Update
  ''' call Delete.
  ''' </summary>
  Private _Gxremove As Boolean

  Private dsDefault As DataStore
  Private resourceManager As System.Resources.ResourceManager
  Private connCypherSelect1 as ReadOnlyConnection
  Private cmCypherSelect1 As ReadOnlyCommand
  Private CypherSelect1 As IDataReader
  Private connDefault As ReadWriteConnection
  Private connCypherSelect4 as ReadOnlyConnection
  Private cmCypherSelect4 As ReadOnlyCommand
  Private CypherSelect4 As IDataReader
  ''' <summary>
  ''' Statement mode of the current row; CheckOptimisticConcurrencyCypher skips its check for
  ''' Insert, and the events report this mode.
  ''' </summary>
  Private Gx_mode As StatementType
  ''' <summary>
  ''' Holds Gx_mode while it is temporarily overwritten, so it can be restored.
  ''' </summary>
  Private sMode26 As StatementType

  ''' <summary>
  ''' Gives each operation a new empty CypherSet, reset state and a new DataStore; callers then
  ''' replace CypherSet with the data set they were given.
  ''' </summary>
  Private Sub InitializeMembers()
    CypherSet = New CypherDataSet()
    Initialize()
    dsDefault = New DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
  End Sub

  
  Public Property Transaction() As System.Data.IDbTransaction
    Get
      Return daCurrentTransaction
    End Get
    Set
      daCurrentTransaction = Value
    End Set
  End Property

  Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
    Get
      ' Fixed value; the setter discards whatever is assigned.
      Return System.Data.MissingMappingAction.Passthrough
    End Get
    Set
    End Set
  End Property

  Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
    Get
      Return System.Data.MissingSchemaAction.Ignore
    End Get
    Set
    End Set
  End Property


  Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
    Get
      ' A new, empty collection on every call, so mappings added to it are not kept.
      Dim Adapter As New System.Data.Common.DataTableMappingCollection
      Return Adapter
    End Get
  End Property

  ''' <summary>
  ''' Returns the data set's existing tables as they are; schemaType is ignored and the database is
  ''' not read.
  ''' </summary>
  Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements IDataAdapter.FillSchema
    Dim list(dataSet.Tables.Count - 1) As DataTable
    dataSet.Tables.CopyTo(list, 0)
    Return list
  End Function

  ' Region "Fill Methods"
  Overridable Function Fill(dataSet As CypherDataSet, dataRecord As IDataRecord) As Int32
    ' Takes the key from the record's CyhperType column and delegates to the key overload, so a
    ' missing row throws CypherNotFoundException.
    return Fill(dataSet, CStr(dataRecord("CyhperType")))
  End Function

  Overridable Function Fill(dataSet As CypherDataSet, dataRecord As DataRow) As Int32
    return Fill(dataSet, CStr(dataRecord("CyhperType")))
  End Function

  
  ''' <summary>
  ''' Loads at most one row: the key is set on a new row that GetByPrimaryKey completes from the
  ''' database, and LoadTableCypher adds it only when found. AcceptChanges leaves the loaded row
  ''' Unchanged, and Cleanup runs even if the lookup throws. Returns whether the row exists.
  ''' </summary>
  Public Overridable Function FillByCyhperType(ByVal dataSet As CypherDataSet, ByVal cyhperType As String) As Boolean Implements ICypherDataAdapter.FillByCyhperType
    InitializeMembers()
    CypherSet = dataSet
    rowCypher = CypherSet.Cypher.NewCypherRow()
    rowCypher.CyhperType = cyhperType
    Try
      LoadTableCypher()
      dataSet.AcceptChanges()
    Finally
      Cleanup()
    End Try
    If RcdFound26 = 0 Then
      Return False
    Else
      Return True
    End If
  End Function

  
  ''' <summary>
  ''' Same lookup as FillByCyhperType, but a missing key becomes CypherNotFoundException; otherwise
  ''' it returns 0.
  ''' </summary>
  Public Overridable Function Fill(ByVal dataSet As CypherDataSet, ByVal cyhperType As String) As Int32 Implements ICypherDataAdapter.Fill
    If FillByCyhperType(dataSet, cyhperType) = False Then
      Throw New CypherNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Cypher"))
    End If
    Return 0
  End Function

  Overridable Function Fill(dataSet As CypherDataSet) As System.Int32 Implements ICypherDataAdapter.Fill
    ' When GetFillParameters has created the parameter array, its first Value is used as the key
    ' for a single-row lookup.
    If fillDataParameters IsNot Nothing Then
      Fill(dataSet, fillDataParameters(0).Value.ToString())
    Else
      Try
        InitializeMembers()
        CypherSet = dataSet
        ' Start row 0 with maxRows -1 selects the unpaged query and lets the load loop run until
        ' the reader is exhausted.
        LoadChildCypher(0, - 1)
        dataSet.AcceptChanges()
      Finally
        Cleanup()
      End Try
    End If
    Return 0
  End Function


  Overridable Function Fill(dataSet As System.Data.DataSet) As Int32 Implements IDataAdapter.Fill, ICypherDataAdapter.Fill
    ' A typed set is filled directly; any other DataSet gets a temporary CypherDataSet whose
    ' contents are merged in afterwards.
    CypherSet = TryCast(dataSet, CypherDataSet)
    If CypherSet IsNot Nothing Then
      Return Fill(CypherSet)
    Else
      CypherSet = New CypherDataSet()
      Me.Fill(CypherSet)
      dataSet.Merge(CypherSet)
      Return 0
    End If
  End Function

  
  ''' <summary>
  ''' Loads a window of rows ordered by key: startRow rows are skipped and at most maxRows are
  ''' added; a negative maxRows loads them all.
  ''' </summary>
  Overridable Function FillPage(ByVal dataSet As CypherDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Int32 Implements ICypherDataAdapter.FillPage
    InitializeMembers()
    CypherSet = dataSet
    Try
      LoadChildCypher(startRow, maxRows)
      dataSet.AcceptChanges()
    Finally
      Cleanup()
    End Try
    Return 0
  End Function


  Overridable Function GetRecordCount() As Int32 Implements ICypherDataAdapter.GetRecordCount
    InitializeMembers()
    Try
      Return GetInternalRecordCount()
    Finally
      Cleanup()
    End Try
  End Function


  Private Function GetInternalRecordCount() As Int32
    connCypherSelect1 = dsDefault.GetReadOnlyConnection()
    ' NOLOCK reads without waiting for locks, so the count can include uncommitted rows.
    cmCypherSelect1 = connCypherSelect1.GetCommand("SELECT COUNT(*) FROM [Cypher] (NOLOCK) ", False)
    CypherSelect1 = cmCypherSelect1.FetchData()
    Dim _result As Int32
    ' A NULL in the result column counts as zero.
    If CypherSelect1.IsDBNull(0) Then
      _result = 0
    Else
      _result = CypherSelect1.GetInt32(0)
    End If
    CypherSelect1.Close()
    dsDefault.CloseConnection(connCypherSelect1)
    Return _result
  End Function

  ''' <summary>
  ''' Creates the one-element array lazily; giving its parameter a Value before Fill(dataSet)
  ''' switches that Fill to a single-key lookup.
  ''' </summary>
  Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements IDataAdapter.GetFillParameters
    If fillDataParameters Is Nothing Then
      Dim parTipo As SqlClient.SqlParameter = New SqlClient.SqlParameter("CyhperType", SqlDbType.VarChar)
      fillDataParameters = New SqlClient.SqlParameter() {parTipo}
    End If
    Return fillDataParameters
  End Function

  ' Region "Update Methods"
  Public Overridable Function Update(ByVal dataSet As DataSet) As Int32 Implements IDataAdapter.Update, ICypherDataAdapter.Update
    ' CType passes Nothing through, which reaches the ArgumentException branch below; a DataSet of
    ' another type throws on the cast.
    Dim typedSet As CypherDataSet = CType(dataSet, CypherDataSet)
    InitializeMembers()
    ' Uses the assigned transaction when there is one; every statement of this call runs on this
    ' connection.
    connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
    CypherSet = typedSet
    If CypherSet IsNot Nothing Then
      Try
        connDefault.BeginTransaction()
        For Each currentRow As CypherDataSet.CypherRow In CypherSet.Cypher
          ' Cypher
          Me.rowCypher = currentRow
          ' Unchanged rows are skipped without any database access.
          If Helpers.IsRowChanged(Me.rowCypher) Then
            ' Sets Gx_mode and _Gxremove from the row state and, for a deleted row, swaps in a
            ' copy holding its original values.
            ReadRowCypher()
            If rowCypher.RowState = DataRowState.Added Then
              ' Insert Cypher
              InsertCypher()
            Else
              If _Gxremove Then
                Delete()
              Else
                UpdateCypher()
              End If
            End If
          End If
        Next
        ' AcceptChanges runs only after the commit, so after a rollback the data set still holds
        ' its pending changes.
        connDefault.Commit()
        dataSet.AcceptChanges()
      Catch ex As Exception
        ' Any failure rolls back every row written in this call and rethrows the original
        ' exception.
        connDefault.Rollback()
        Throw
      Finally
        Cleanup()
      End Try
    Else
      Cleanup()
      Throw New ArgumentException(resourceManager.GetString("nulldset"))
    End If
    Return 0
  End Function



  '____________________ Cypher _______________________________________________________
  Private Sub LoadTableCypher()
    ' Looks up the key already stored in rowCypher and adds the row to the table only on a hit.
    GetByPrimaryKey()
    If (RcdFound26 = 1) Then
      AddRowCypher()
    End If
  End Sub

  Private Sub LoadRowCypher()
    AddRowCypher()
  End Sub

  Private Sub ReadRowCypher()
    Gx_mode = Utils.Mode.FromRowState(rowCypher.RowState)
    If (rowCypher.RowState = DataRowState.Added) Then
      ' empty
    Else
      ' empty
    End If
    _Gxremove = (rowCypher.RowState = DataRowState.Deleted)
    If _Gxremove Then
      ' A deleted row's current values cannot be read, so the write steps work on a copy built
      ' from its original version.
      rowCypher = CType(DataSetUtil.CloneOriginalDataRow(rowCypher), CypherDataSet.CypherRow)
    End If
  End Sub

  Private Sub GetByPrimaryKey()
    Dim cm26 As ReadOnlyCommand
    Dim connLocal As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
    cm26 = connLocal.GetCommand("SELECT [CyhperType] FROM [Cypher] (NOLOCK) WHERE [CyhperType] = @CyhperType ", False)
    ' The parameter is added only when the command has none, so a command that already carries it
    ' is not given a second one.
    If cm26.IDbCommand.Parameters.Count = 0 Then
      cm26.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
    End If
    cm26.SetParameter(0, Me.rowCypher.Item("CyhperType"))
    Dim CypherSelect2 As IDataReader = cm26.FetchData()
    If cm26.HasMoreRows Then
      RcdFound26 = 1
      ' Overwrites the key with the stored value, so the row holds the database's form of the key.
      rowCypher.Item("CyhperType") = dsDefault.Db.GetString(CypherSelect2, 0)
      sMode26 = Gx_mode
      Gx_mode = StatementType.Select
      ' empty
      Gx_mode = sMode26
    Else
      RcdFound26 = 0
    End If
    CypherSelect2.Close()
    dsDefault.CloseConnection(connLocal)
  End Sub

  ''' <summary>
  ''' Confirms, under an update lock, that the row still exists before it is updated or deleted;
  ''' inserts skip the check.
  ''' </summary>
  Private Sub CheckOptimisticConcurrencyCypher()
    If Gx_mode <> StatementType.Insert Then
      Dim cm26 As ReadWriteCommand = connDefault.GetCommand("SELECT [CyhperType] FROM [Cypher] (UPDLOCK) WHERE [CyhperType] = @CyhperType ", False)
      If cm26.IDbCommand.Parameters.Count = 0 Then
        cm26.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
      End If
      cm26.SetParameter(0, Me.rowCypher.Item("CyhperType"))
      Dim CypherSelect3 As IDataReader = cm26.FetchData()
      ' Locked means another transaction holds the row; the reader is closed before each throw.
      If cm26.Locked Then
        CypherSelect3.Close()
        Throw New CypherDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "Cypher"))
      End If
      ' No row means it was removed after it was read.
      If Not cm26.HasMoreRows Then
        CypherSelect3.Close()
        Throw New CypherDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "Cypher"))
      End If
      CypherSelect3.Close()
    End If
  End Sub

  Private Sub InsertCypher()
    CheckOptimisticConcurrencyCypher()
    ' Raises CypherUpdating before the INSERT runs.
    AfterConfirmCypher()
    Dim cm26 As ReadWriteCommand = connDefault.GetCommand("INSERT INTO [Cypher] ([CyhperType]) VALUES (@CyhperType)", False)
    If cm26.IDbCommand.Parameters.Count = 0 Then
      cm26.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
    End If
    cm26.SetParameter(0, Me.rowCypher.Item("CyhperType"))
    cm26.ExecuteStmt()
    ' A duplicate key is reported through DupKey after execution and becomes
    ' CypherDuplicateKeyException, which Update's rollback then handles.
    If cm26.DupKey Then
      Throw New CypherDuplicateKeyException(resourceManager.GetString("noupdate"))
    End If
    OnCypherUpdated(New CypherEventArgs(Me.rowCypher, StatementType.Insert))
    EndLevelCypher()
  End Sub

  ''' <summary>
  ''' Runs the locking check and raises both events; no SQL statement is issued here.
  ''' </summary>
  Private Sub UpdateCypher()
    CheckOptimisticConcurrencyCypher()
    AfterConfirmCypher()
    OnCypherUpdated(New CypherEventArgs(Me.rowCypher, StatementType.Update))
    EndLevelCypher()
  End Sub

  ' Delete
  Private Sub Delete()
    ' Forces Delete mode so the concurrency check runs and handlers see Delete.
    Gx_mode = StatementType.Delete
    CheckOptimisticConcurrencyCypher()
    AfterConfirmCypher()
    Dim cm26 As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [Cypher]  WHERE [CyhperType] = @CyhperType", False)
    If cm26.IDbCommand.Parameters.Count = 0 Then
      cm26.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
    End If
    ' With this mask, a foreign-key failure is reported through ForeignKeyError after execution,
    ' which is checked just below.
    cm26.ErrorMask = Deklarit.Data.ErrorMask.Checkd
    cm26.SetParameter(0, Me.rowCypher.Item("CyhperType"))
    cm26.ExecuteStmt()
    If cm26.ForeignKeyError Then
      ' Finds which referencing table blocks the delete; if no Product row is found, processing
      ' goes on to the events.
      CheckDeleteErrorsCypher()
    End If
    OnCypherUpdated(New CypherEventArgs(Me.rowCypher, StatementType.Delete))
    rowCypher.Delete()
    ' Gx_mode is saved and restored around EndLevelCypher so the mode is unchanged for later
    ' steps.
    sMode26 = Gx_mode
    Gx_mode = StatementType.Delete
    EndLevelCypher()
    Gx_mode = sMode26
  End Sub

  Private Sub CheckDeleteErrorsCypher()
    Dim cm26 As ReadOnlyCommand
    Dim connLocal As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
    ' Any Product row still carrying this key refuses the delete with
    ' ProductInvalidDeleteException.
    cm26 = connLocal.GetCommand("SELECT [ProductID] FROM [Product] (NOLOCK) WHERE [CyhperType] = @CyhperType ", False)
    If cm26.IDbCommand.Parameters.Count = 0 Then
      cm26.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
    End If
    cm26.SetParameter(0, Me.rowCypher.Item("CyhperType"))
    Dim CypherSelect4 As IDataReader = cm26.FetchData()
    If cm26.HasMoreRows Then
      CypherSelect4.Close()
      dsDefault.CloseConnection(connLocal)
      Throw New ProductInvalidDeleteException(String.Format(resourceManager.GetString("del"), "Product"))
    End If
    CypherSelect4.Close()
    dsDefault.CloseConnection(connLocal)
  End Sub

  Private Sub EndLevelCypher()
    If Gx_mode <> StatementType.Insert Then
      ' empty
    End If
  End Sub

  ''' <summary>
  ''' Builds the page query: startRow 0 uses TOP maxRows, and a later page selects the TOP maxRows
  ''' keys not among the first startRow keys. For example startRow 20 and maxRows 10 returns the
  ''' 21st to 30th keys in key order. A negative maxRows selects every row.
  ''' </summary>
  Private Sub ScanStartCypher(ByVal startRow As Int32, ByVal maxRows As Int32)
    connCypherSelect4 = dsDefault.GetReadOnlyConnection()
    If Not (maxRows < 0) Then
      If (startRow = 0) Then
        scmdbuf = "SELECT TOP " + maxRows.ToString() + "  [CyhperType] FROM [Cypher] (NOLOCK) ORDER BY [CyhperType]"
      Else
        scmdbuf = "SELECT [CyhperType] FROM [Cypher] (NOLOCK) WHERE [CyhperType] IN ( SELECT TOP " + maxRows.ToString() + " [CyhperType]  FROM [Cypher] (NOLOCK) WHERE [CyhperType] NOT IN ( SELECT TOP " + startRow.ToString() + " [CyhperType]  FROM [Cypher] (NOLOCK) ORDER BY [CyhperType]) ORDER BY [CyhperType]) ORDER BY [CyhperType]"
      End If
    Else
      scmdbuf = "SELECT [CyhperType] FROM [Cypher] (NOLOCK) ORDER BY [CyhperType] "
    End If
    cmCypherSelect4 = connCypherSelect4.GetCommand(scmdbuf, False)
    ' Opens the reader and loads its current row into rowCypher, setting RcdFound26.
    CypherSelect4 = cmCypherSelect4.FetchData()
    RcdFound26 = 0
    ScanLoadCypher()
  End Sub

  Private Sub ScanNextCypher()
    ' Advances the reader and stores whether another row exists, which ScanLoadCypher then checks.
    cmCypherSelect4.HasMoreRows = CypherSelect4.Read()
    RcdFound26 = 0
    ScanLoadCypher()
  End Sub

  Private Sub ScanLoadCypher()
    Gx_mode = StatementType.Select
    ' Copies the current key into rowCypher only when a row is available; otherwise RcdFound26
    ' stays 0 and ends the load loop.
    If cmCypherSelect4.HasMoreRows Then
      RcdFound26 = 1
      rowCypher.Item("CyhperType") = dsDefault.Db.GetString(CypherSelect4, 0)
    End If
  End Sub

  ''' <summary>
  ''' Closes the scan reader and its connection; LoadDataCypher calls it whether or not rows were
  ''' found.
  ''' </summary>
  Private Sub ScanEndCypher()
    CypherSelect4.Close()
    dsDefault.CloseConnection(connCypherSelect4)
  End Sub

  ''' <summary>
  ''' Raises CypherUpdating with the current mode, before any write statement.
  ''' </summary>
  Private Sub AfterConfirmCypher()
    OnCypherUpdating(New CypherEventArgs(Me.rowCypher, Gx_mode))
  End Sub

  Private Sub CreateNewRowCypher()
    rowCypher = CypherSet.Cypher.NewCypherRow()
  End Sub

  ''' <summary>
  ''' Prepares an empty row, opens the scan and loads up to maxRows rows.
  ''' </summary>
  Private Sub LoadChildCypher(ByVal startRow As Int32, ByVal maxRows As Int32)
    CreateNewRowCypher()
    ScanStartCypher(startRow, maxRows)
    LoadDataCypher(maxRows)
  End Sub

  Private Sub LoadDataCypher(ByVal maxRows As int32)
    ' BeginLoadData and EndLoadData suspend notifications, index upkeep and constraints while rows
    ' are added.
    CypherSet.Cypher.BeginLoadData()
    Dim numRows As int32 = 0
    If (RcdFound26 <> 0) Then
      ScanLoadCypher()
      ' Stops after the last row or when numRows reaches maxRows; with -1 the count never matches.
      ' Example with maxRows 2 and keys A, B, C: A is added, B is added, numRows reaches 2, and C,
      ' already read into a fresh row, is never added.
      While (RcdFound26 <> 0) AndAlso (numRows <> maxRows)
        numRows += 1
        LoadRowCypher()
        ' A fresh row is needed for each record because the previous one now belongs to the table.
        CreateNewRowCypher()
        ScanNextCypher()
      End While
    End If
    ScanEndCypher()
    CypherSet.Cypher.EndLoadData()
  End Sub

  Private Sub AddRowCypher()
    CypherSet.Cypher.AddCypherRow(rowCypher)
  End Sub


  ' Event for the Cypher table.
  Public Event CypherUpdated As CypherUpdateEventHandler

  ''' <summary>
  ''' Raised after each insert, update or delete statement, with the row and its statement type.
  ''' </summary>
  Private Sub OnCypherUpdated(ByVal e As CypherEventArgs)
    RaiseEvent CypherUpdated(Me, e)
  End Sub

  ' Event for the Cypher table.
  Public Event CypherUpdating As CypherUpdateEventHandler

  Private Sub OnCypherUpdating(ByVal e As CypherEventArgs)
    RaiseEvent CypherUpdating(Me, e)
  End Sub


  ''' <summary>
  ''' Passed to both events with the row being written and its statement type; setting Row changes
  ''' only this object, not the adapter's row.
  ''' </summary>
  Public Class CypherEventArgs
    Inherits EventArgs
    Public _statementType As System.Data.StatementType
    Public _dataRow As CypherDataSet.CypherRow

    Public Sub New(ByVal row As CypherDataSet.CypherRow, ByVal statementType As System.Data.StatementType)
      _dataRow = row
      _statementType = statementType
    End Sub

    Public ReadOnly Property StatementType() As System.Data.StatementType
      Get
        Return _statementType
      End Get
    End Property

    Public Property Row() As CypherDataSet.CypherRow
      Get
        Return _dataRow
      End Get
      Set
        _dataRow = Value
      End Set
    End Property
  End Class

  ''' <summary>
  ''' Serializable exception types, one per failure the adapter reports, each with the usual
  ''' constructors including the protected one used for deserialization.
  ''' </summary>
  <Serializable()> _
  Public Class CypherNotFoundException : Inherits DataNotFoundException
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(message As string)
      MyBase.New(message)
    End Sub
    Public Sub New(message As string, inner as Exception)
      MyBase.New(message, inner)
    End Sub
    Protected Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub
  End Class

  <Serializable()> _
  Public Class CypherDataLockedException : Inherits DataLockedException
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(message As string)
      MyBase.New(message)
    End Sub
    Public Sub New(message As string, inner as Exception)
      MyBase.New(message, inner)
    End Sub
    Protected Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub
  End Class

  <Serializable()> _
  Public Class CypherDataChangedException : Inherits DataChangedException
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(message As string)
      MyBase.New(message)
    End Sub
    Public Sub New(message As string, inner as Exception)
      MyBase.New(message, inner)
    End Sub
    Protected Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub
  End Class

  <Serializable()> _
  Public Class CypherDuplicateKeyException : Inherits DuplicateKeyException
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(message As string)
      MyBase.New(message)
    End Sub
    Public Sub New(message As string, inner as Exception)
      MyBase.New(message, inner)
    End Sub
    Protected Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub
  End Class

  <Serializable()> _
  Public Class ProductInvalidDeleteException : Inherits InvalidDeleteException
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(message As string)
      MyBase.New(message)
    End Sub
    Public Sub New(message As string, inner as Exception)
      MyBase.New(message, inner)
    End Sub
    Protected Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub
  End Class

  Public Delegate Sub CypherUpdateEventHandler(ByVal sender As Object, ByVal e As CypherEventArgs)


  ''' <summary>
  ''' Disposes the DataStore created by InitializeMembers; the fill, count and update methods call
  ''' it in a Finally block or before throwing.
  ''' </summary>
  Protected Sub Cleanup()
    dsDefault.Dispose()
  End Sub

  Private Sub Initialize()
    resourceManager = Utils.ResourceManager.Instance
    RcdFound26 = 0
    _Gxremove = False
    scmdbuf = ""
    ' Without a usable transaction, the one stored in the thread's named data slot, if any, is
    ' taken instead.
    If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
      Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
    End If
  End Sub

End Class 'CypherDataAdapter
