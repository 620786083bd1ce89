' Loads rows of the ProductArea table into a typed ProductAreaDataSet and writes that dataset's
' pending changes back to SQL Server. Each public Fill, FillPage, GetRecordCount or Update call
' starts by building a fresh DataStore through InitializeMembers and ends by disposing it in
' Cleanup. Reads go through a scan cursor (ScanStart, ScanNext, ScanLoad, ScanEnd) or a
' primary-key lookup, and each of these fills the shared working row rowProductArea. Update walks
' the changed rows inside one transaction, and for each it runs ReadRow, an UPDLOCK concurrency
' check, the ProductAreaUpdating event, the SQL statement and then the ProductAreaUpdated event.
' Any failure rolls the whole batch back.
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Runtime.Serialization
Imports System.Globalization
Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Data.Helpers
Imports Deklarit.Utils

''' <summary>
''' The adapter keeps its per-call state in instance fields (the working row, the mode, the found
''' flag and the open readers), so calls on one instance must not overlap. As a MarshalByRefObject
''' it can be used by reference across AppDomain boundaries.
''' </summary>
Public Class ProductAreaDataAdapter
  Inherits MarshalByRefObject
  Implements IDataAdapter, IProductAreaDataAdapter

  ''' <summary>
  ''' The typed dataset that the current call reads into or writes from. Each entry point reassigns
  ''' it to the caller's dataset.
  ''' </summary>
  Public ProductAreaSet As ProductAreaDataSet
  ''' <summary>
  ''' An external transaction for Update to join. When it is empty or already finished, Initialize
  ''' takes it from the thread's "_Deklarit_Transaction" slot.
  ''' </summary>
  Public daCurrentTransaction As IDbTransaction

  ''' <summary>
  ''' The single working row that every load, scan and write step reads and fills, so the order of
  ''' calls decides which record it holds.
  ''' </summary>
  Public rowProductArea As ProductAreaDataSet.ProductAreaRow

  ''' <summary>
  ''' When set through GetFillParameters, Fill(dataSet) loads only the row whose key is the first
  ''' parameter's value.
  ''' </summary>
  Public fillDataParameters() As SqlParameter

  ' Local variables
  Private RcdFound36 As Short
  ''' <summary>
  ''' The SQL text that ScanStartProductarea builds for the current page request.
  ''' </summary>
  Private scmdbuf As String
  ''' <summary>
  ''' True while the row being written was in the Deleted state, which sends it to Delete instead of
  ''' UpdateProductarea.
  ''' </summary>
  Private _Gxremove As Boolean
  ''' <summary>
  ''' A new DataStore is created for each public call and disposed by Cleanup, so it is never reused
  ''' across calls.
  ''' </summary>
  Private dsDefault As DataStore
  ' .NET framework retrieval of Resource Strings
  Private resourceManager As System.Resources.ResourceManager
  ''' <summary>
  ''' The Select1 fields are used only by the record count query. GetByPrimaryKey declares locals
  ''' with the same names and does not touch these.
  ''' </summary>
  Private connProductAreaSelect1 As ReadOnlyConnection
  Private cmProductAreaSelect1 As ReadOnlyCommand
  Private ProductAreaSelect1 As IDataReader
  ''' <summary>
  ''' The read-write connection Update opens, possibly enlisted in daCurrentTransaction. Every
  ''' insert, update, delete and concurrency check runs on it.
  ''' </summary>
  Private connDefault As ReadWriteConnection
  ''' <summary>
  ''' The Select4 fields are the open cursor of a scan and stay open from ScanStart until ScanEnd
  ''' closes them.
  ''' </summary>
  Private connProductAreaSelect4 As ReadOnlyConnection
  Private cmProductAreaSelect4 As ReadOnlyCommand
  Private ProductAreaSelect4 As IDataReader
  ''' <summary>
  ''' The statement kind for the current row. The concurrency check skips Insert, and the Updating
  ''' event reports this value.
  ''' </summary>
  Private Gx_mode As StatementType
  ''' <summary>
  ''' A place to save Gx_mode while a step changes it temporarily, so it can be restored afterwards.
  ''' </summary>
  Private sMode36 As StatementType

  ' Private variables to hold the original values of the fields
  Private m__ProductAreaDescriptionOriginal As Object
  ''' <summary>
  ''' These hold the values the row had when it was read. CheckOptimisticConcurrency compares them
  ''' with the database before any write.
  ''' </summary>
  Private m__ProductAreaSortOrderOriginal As Object
  Private m__ProductAreaActiveOriginal As Object

  ''' <summary>
  ''' Resets all per-call state. Initialize runs before the DataStore is created, so the resource
  ''' manager and the transaction are ready first.
  ''' </summary>
  Private Sub InitializeMembers()
    ProductAreaSet = New ProductAreaDataSet
		Initialize()
    dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
  End Sub

#Region "Helper code to manage the transaction context"
  Public Property Transaction() As IDbTransaction
    Set(ByVal Value As IDbTransaction)
      daCurrentTransaction = Value
    End Set
    Get
      Return daCurrentTransaction
    End Get
  End Property
#End Region

#Region "IDataAdapterImplementation"
  Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
    Get
      ' Reads always return Passthrough, whatever value was assigned.
      Return System.Data.MissingMappingAction.Passthrough
    End Get
    Set(ByVal Value As MissingMappingAction)

    End Set
  End Property

  Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
    Get
      Return System.Data.MissingSchemaAction.Ignore
    End Get
    Set(ByVal Value As MissingSchemaAction)

    End Set
  End Property

  Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
    Get
      ' A new empty collection is returned on every call, so no mapping is kept between calls.
      Return New DataTableMappingCollection
    End Get
  End Property

  ''' <summary>
  ''' Builds no schema from the database. It returns the tables already in dataSet, so an empty
  ''' dataset gives a zero-length array because the upper bound is -1.
  ''' </summary>
  Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable()  Implements IDataAdapter.FillSchema
    Dim a((dataSet.Tables.Count - 1)) As DataTable
    dataSet.Tables.CopyTo(a, 0)
    Return a
  End Function

  Public Overridable Overloads Function Fill(ByVal dataSet As ProductAreaDataSet, ByVal dataRecord As IDataRecord) As Integer
    ' Takes the key from the record's ProductAreaID column and does the single-row Fill. A DBNull
    ' there fails the Integer conversion.
    Return Fill(dataSet, CType(dataRecord.Item("ProductAreaID"), Integer))
  End Function

  Public Overridable Overloads Function Fill(ByVal dataSet As ProductAreaDataSet, ByVal dataRecord As DataRow) As Integer
    Return Fill(dataSet, CType(dataRecord.Item("ProductAreaID"), Integer))
  End Function

	''' <summary>
	''' Puts a detached row carrying only the key into the dataset's table. GetByPrimaryKey then
	''' fills it, and it is added only if the key exists. The result is True exactly when a record
	''' was found.
	''' </summary>
	Public Overridable Overloads function FillByProductAreaID (dataSet As ProductAreaDataSet, productAreaID As Integer) As boolean Implements IProductAreaDataAdapter.FillByProductAreaID
	  InitializeMembers
		' InitializeMembers created its own dataset, and that is replaced here so the row goes
		' into the caller's dataset.
		ProductAreaSet = dataSet
		rowProductArea = ProductAreaSet.ProductArea.NewProductAreaRow
		rowProductArea.ProductAreaID = productAreaID

		Try
			LoadTableProductarea
			' Marks the loaded row Unchanged, so a later Update does not treat it as a new insert.
			dataSet.AcceptChanges
		Finally
			Cleanup
		End Try

    If (RcdFound36 = 0) Then
			Return False
    End If

    Return True
	End Function

	Public Overridable Overloads Function Fill(ByVal dataSet As ProductAreaDataSet, ByVal productAreaID As Integer) As Integer Implements IProductAreaDataAdapter.Fill
    ' Converts a missing key into ProductAreaNotFoundException, so this overload never returns for
    ' an absent row. The 0 below is not a row count.
    If Not FillByProductAreaID (dataSet, productAreaID) Then Throw new ProductAreaNotFoundException (string.Format (CultureInfo.InvariantCulture , resourceManager.GetString("inex"), "ProductArea"))
    Return 0
	End Function

  Public Overloads Overridable Function Fill(ByVal dataSet As ProductAreaDataSet) As Integer Implements IProductAreaDataAdapter.Fill
    ' When GetFillParameters was called, the first parameter's value is parsed as the key. An
    ' unset or non-numeric value makes Integer.Parse throw.
    If Not fillDataParameters Is Nothing Then
      Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString()))
    Else
      Try
        InitializeMembers
        ProductAreaSet = dataSet
        ' With startRow 0 and maxRows -1 the scan runs without TOP, and the row limit in
        ' LoadDataProductarea can never be reached, so every row is loaded.
        LoadChildProductarea(0, -1)
        dataSet.AcceptChanges()
      Finally
        Cleanup()
      End Try
    End If
    Return 0
  End Function

  Public Overloads Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IProductAreaDataAdapter.Fill
    ' If the dataset is not the typed one, a typed copy is filled and merged in, so the caller's
    ' dataset gets ProductArea's tables and rows.
    ProductAreaSet = TryCast(dataSet, ProductAreaDataSet)
    If ProductAreaSet Is Nothing Then
      ProductAreaSet = New ProductAreaDataSet
      Fill(ProductAreaSet)
      dataSet.Merge(ProductAreaSet)
      Return 0
    End If
    Return Fill(ProductAreaSet)
  End Function

  ''' <summary>
  ''' Pages in ProductAreaID order. For example, startRow 20 and maxRows 10 loads the 21st to 30th
  ''' rows by key. A negative maxRows loads every row and ignores startRow.
  ''' </summary>
  Public Overridable Function FillPage(ByVal dataSet As ProductAreaDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductAreaDataAdapter.FillPage
    InitializeMembers
    ProductAreaSet = dataSet
    Try
      LoadChildProductarea(startRow, maxRows)
      dataSet.AcceptChanges()
    Finally
      Cleanup()
    End Try
    Return 0
  End Function

#End Region

#Region "Irregular queries"

  Public Overridable Function GetRecordCount() As Integer Implements IProductAreaDataAdapter.GetRecordCount
    InitializeMembers
    Try
      Return GetInternalRecordCount
    Finally
      Cleanup()
    End Try
  End Function

  Private Function GetInternalRecordCount() As Integer
    Dim count As Integer

    connProductAreaSelect1 = dsDefault.GetReadOnlyConnection
    ' NOLOCK reads without taking shared locks, so the count can include rows from uncommitted
    ' transactions.
    cmProductAreaSelect1 = connProductAreaSelect1.GetCommand("SELECT COUNT(*) FROM [ProductArea] (NOLOCK) ", False)
    ProductAreaSelect1 = cmProductAreaSelect1.FetchData

    ' A NULL in the first column is counted as 0.
    If ProductAreaSelect1.IsDBNull(0) Then
				count = 0
    Else
      count = ProductAreaSelect1.GetInt32(0)
    End If
    ProductAreaSelect1.Close()
    dsDefault.CloseConnection(connProductAreaSelect1)
    Return count
  End Function


#End Region
#Region "Dataset Filling"
  Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
    ' Creates the key parameter once. The caller sets its Value, and Fill(dataSet) then reads
    ' element 0.
    If fillDataParameters Is Nothing Then
      Dim paramproductareaid As New SqlParameter("ProductAreaID", SqlDbType.Int)
      fillDataParameters = New SqlParameter() {paramproductareaid}
    End If
    Return fillDataParameters
  End Function

#End Region
#Region "Immediate updating"

 Public Overridable Overloads Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update, IProductAreaDataAdapter.Update
    InitializeMembers
    Try
      ' Takes the read-write connection, joined to daCurrentTransaction when one is set. A dataset
      ' of another type fails the CType here, and Cleanup runs before the exception is rethrown.
      connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
      ProductAreaSet = CType(dataSet, ProductAreaDataSet)
    Catch
      Cleanup()
      Throw
    End Try
    ' A Nothing dataset gets through the CType as Nothing and is rejected here with
    ' ArgumentException.
    If Not ProductAreaSet Is Nothing Then
      Try
        ' All rows are written in one transaction, so a failure in any row, including one thrown
        ' by an event handler, undoes every row written before it.
        connDefault.BeginTransaction()
        Try
          Dim rowELProductArea As ProductAreaDataSet.ProductAreaRow
          For Each rowELProductArea In ProductAreaSet.ProductArea
						rowProductArea = rowELProductArea
            If IsRowChanged(rowProductArea) Then
              Try
                ' Must run before the write, because it sets Gx_mode, the original values and the
                ' delete flag that the next branch and the concurrency check depend on.
                ReadRowProductarea()
                If (rowProductArea.RowState = System.Data.DataRowState.Added) Then
                  InsertProductarea()
                Else
                  If _Gxremove Then
                    Delete()
                  Else
                    UpdateProductarea()
                  End If
                End If
              Catch ex As Exception
                Throw
              End Try
            End If
          Next
          ' Changes are accepted only after the commit. A rollback therefore leaves the row states
          ' in place, and the same dataset can be sent again.
          connDefault.Commit()
          dataSet.AcceptChanges()
        Catch ex As Exception
          connDefault.Rollback()
          Throw
        End Try
      Finally
        Cleanup()
      End Try
    Else
      Cleanup()
      Throw New ArgumentException(resourceManager.GetString("nulldset"))
    End If
    Return 0
  End Function

  Private Sub LoadTableProductarea()
    GetByPrimaryKey
    ' The row is added only when the key lookup found a record. Otherwise the detached row is
    ' simply dropped.
    If (RcdFound36 = 1) Then   
      AddRowProductarea()      
    End If
  End Sub

  Private Sub LoadRowProductarea()
    AddRowProductarea()
  End Sub

  Private Sub ReadRowProductarea()
    ' For rows that already existed, the Original version is read, which is the value as last
    ' loaded. Added rows have no Original version, so their current values are used.
    Gx_mode = Mode.FromRowState(rowProductArea.RowState)
    If Not (rowProductArea.RowState = DataRowState.Added) Then
			m__ProductAreaDescriptionOriginal = rowProductArea.Item("ProductAreaDescription", DataRowVersion.Original)
			m__ProductAreaSortOrderOriginal = rowProductArea.Item("ProductAreaSortOrder", DataRowVersion.Original)
			m__ProductAreaActiveOriginal = rowProductArea.Item("ProductAreaActive", DataRowVersion.Original)
    Else
      m__ProductAreaDescriptionOriginal = rowProductArea.Item("ProductAreaDescription")
			m__ProductAreaSortOrderOriginal = rowProductArea.Item("ProductAreaSortOrder")
			m__ProductAreaActiveOriginal = rowProductArea.Item("ProductAreaActive")
    End If
    _Gxremove = (rowProductArea.RowState = DataRowState.Deleted)
    ' A Deleted row's current values cannot be read. The row is swapped for the copy returned by
    ' CloneOriginalDataRow so that later steps can read ProductAreaID from it.
    If _Gxremove Then
			rowProductArea = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowProductArea), ProductAreaDataSet.ProductAreaRow)
    End If
  End Sub

  Private Sub GetByPrimaryKey()
    Dim dataReader As IDataReader
    ' These locals hide the class fields of the same names, so the count query's reader is left
    ' alone.
    Dim cmProductAreaSelect1 As ReadOnlyCommand
    Dim connProductAreaSelect1 As ReadOnlyConnection

    connProductAreaSelect1 = dsDefault.GetReadOnlyConnection
    cmProductAreaSelect1 = connProductAreaSelect1.GetCommand("SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaSortOrder], [ProductAreaActive] FROM [ProductArea] (NOLOCK) WHERE [ProductAreaID] = @ProductAreaID ", False)
    ' The parameter is added only when the command has none, so a command that already carries it
    ' is not given a second.
    If (cmProductAreaSelect1.IDbCommand.Parameters.Count = 0) Then
      cmProductAreaSelect1.IDbCommand.Parameters.Add(New Sqlparameter("@ProductAreaID", SqlDbType.Int))      
    End If
    cmProductAreaSelect1.SetParameter(0, rowProductArea("ProductAreaID"))
    dataReader = cmProductAreaSelect1.FetchData

		' HasMoreRows is true when FetchData positioned the reader on a row. The row's fields are
		' then overwritten with the stored values.
		If cmProductAreaSelect1.HasMoreRows Then
      RcdFound36 = 1      
      rowProductArea("ProductAreaID") = dsDefault.Db.GetInt32 (dataReader, 0)
      rowProductArea("ProductAreaDescription") = dsDefault.Db.GetString (dataReader, 1)
      rowProductArea("ProductAreaSortOrder") = dsDefault.Db.GetInt32 (dataReader, 2)
      rowProductArea("ProductAreaActive") = dsDefault.Db.GetBoolean (dataReader, 3)
      ' Gx_mode is saved and restored, so a lookup never changes the caller's mode.
      sMode36 = Gx_mode
      Gx_mode = StatementType.Select
      Gx_mode = sMode36
      
    Else
      RcdFound36 = 0
    End If
    dataReader.Close()
    dsDefault.CloseConnection(connProductAreaSelect1)
  End Sub

  Private Sub CheckOptimisticConcurrencyProductarea()
    Dim dataReader As IDataReader
    Dim cmProductAreaSelect2 As ReadWriteCommand
    ' Only existing rows are checked. UPDLOCK runs on the transaction's connection, so the row
    ' stays locked until commit and the UPDATE or DELETE that follows sees the values checked
    ' here.
    If (Gx_mode <> StatementType.Insert) Then
      cmProductAreaSelect2 = connDefault.GetCommand("SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaSortOrder], [ProductAreaActive] FROM [ProductArea] (UPDLOCK) WHERE [ProductAreaID] = @ProductAreaID ", False)
      If (cmProductAreaSelect2.IDbCommand.Parameters.Count = 0) Then
        cmProductAreaSelect2.IDbCommand.Parameters.Add(New Sqlparameter("@ProductAreaID", SqlDbType.Int))      
      End If
      cmProductAreaSelect2.SetParameter(0, rowProductArea("ProductAreaID"))
      dataReader = cmProductAreaSelect2.FetchData
      ' The row is held by another transaction, so the write stops with
      ' ProductAreaDataLockedException.
      If (cmProductAreaSelect2.Locked) Then
        dataReader.Close()
        Throw New ProductAreaDataLockedException(string.Format (CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "ProductArea"))
      End If
      ' Throws ProductAreaDataChangedException when the row is gone, or when its description or
      ' sort order differs from the captured originals, or when its active flag differs. For
      ' example, a sort order loaded as 3 and now stored as 5 fails the check.
      If (Not (cmProductAreaSelect2.HasMoreRows AndAlso StringUtil.ObjectStringEquals(m__ProductAreaDescriptionOriginal, dsDefault.Db.GetString (dataReader, 1)) AndAlso m__ProductAreaSortOrderOriginal.Equals (dsDefault.Db.GetInt32 (dataReader, 2))) OrElse Not m__ProductAreaActiveOriginal.Equals (dsDefault.Db.GetBoolean (dataReader, 3)) ) Then
        dataReader.Close()
        Throw New ProductAreaDataChangedException(string.Format (CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "ProductArea"))
      End If
      dataReader.Close()
    End If
  End Sub

  Private Sub InsertProductarea()
    Dim dataReader As IDataReader
    Dim cmProductAreaInsert1 As ReadWriteCommand
    ' The row is in Insert mode, so the check does nothing here. AfterConfirm then raises Updating
    ' before any SQL runs.
    CheckOptimisticConcurrencyProductarea()
    AfterConfirmProductarea()
    ' The same batch returns SCOPE_IDENTITY(), the identity value created by this insert in this
    ' scope.
    cmProductAreaInsert1 = connDefault.GetCommand("INSERT INTO [ProductArea] ([ProductAreaDescription], [ProductAreaSortOrder], [ProductAreaActive]) VALUES (@ProductAreaDescription, @ProductAreaSortOrder, @ProductAreaActive); SELECT SCOPE_IDENTITY()", False)
    If (cmProductAreaInsert1.IDbCommand.Parameters.Count = 0) Then
      cmProductAreaInsert1.IDbCommand.Parameters.Add(New Sqlparameter("@ProductAreaDescription", SqlDbType.VarChar, 50))
      cmProductAreaInsert1.IDbCommand.Parameters.Add(New Sqlparameter("@ProductAreaSortOrder", SqlDbType.Int))
      cmProductAreaInsert1.IDbCommand.Parameters.Add(New Sqlparameter("@ProductAreaActive", SqlDbType.Bit))
    End If
    cmProductAreaInsert1.SetParameter(0, rowProductArea("ProductAreaDescription"))
    cmProductAreaInsert1.SetParameter(1, rowProductArea("ProductAreaSortOrder"))
    cmProductAreaInsert1.SetParameter(2, rowProductArea("ProductAreaActive"))
    dataReader = cmProductAreaInsert1.FetchData
    ' SCOPE_IDENTITY() comes back as a decimal, so it is converted before the server-assigned key
    ' is written onto the row. After the commit and AcceptChanges, the dataset holds that key.
    rowProductArea.ProductAreaID = Convert.ToInt32(dataReader.GetDecimal (0))
    dataReader.Close()
    If (cmProductAreaInsert1.DupKey) Then
           
    End If
    OnProductAreaUpdated(New ProductAreaEventArgs(rowProductArea, StatementType.Insert))
    EndLevelProductarea()
  End Sub

  Private Sub UpdateProductarea()
    Dim cmProductAreaUpdate1 As ReadWriteCommand
    CheckOptimisticConcurrencyProductarea()
    AfterConfirmProductarea()
    ' The WHERE clause matches on the key only. Protection against overwriting someone else's
    ' change comes from the UPDLOCK check run just before this.
    cmProductAreaUpdate1 = connDefault.GetCommand("UPDATE [ProductArea] SET [ProductAreaDescription]=@ProductAreaDescription, [ProductAreaSortOrder]=@ProductAreaSortOrder, [ProductAreaActive]=@ProductAreaActive  WHERE [ProductAreaID] = @ProductAreaID", False)
    If (cmProductAreaUpdate1.IDbCommand.Parameters.Count = 0) Then
      cmProductAreaUpdate1.IDbCommand.Parameters.Add(New Sqlparameter("@ProductAreaDescription", SqlDbType.VarChar, 50))
      cmProductAreaUpdate1.IDbCommand.Parameters.Add(New Sqlparameter("@ProductAreaSortOrder", SqlDbType.Int))
      cmProductAreaUpdate1.IDbCommand.Parameters.Add(New Sqlparameter("@ProductAreaActive", SqlDbType.Bit))
      cmProductAreaUpdate1.IDbCommand.Parameters.Add(New Sqlparameter("@ProductAreaID", SqlDbType.Int))      
    End If
    cmProductAreaUpdate1.SetParameter(0, rowProductArea("ProductAreaDescription"))
    cmProductAreaUpdate1.SetParameter(1, rowProductArea("ProductAreaSortOrder"))
    cmProductAreaUpdate1.SetParameter(2, rowProductArea("ProductAreaActive"))
    cmProductAreaUpdate1.SetParameter(3, rowProductArea("ProductAreaID"))
    cmProductAreaUpdate1.ExecuteStmt()
    OnProductAreaUpdated(New ProductAreaEventArgs(rowProductArea, StatementType.Update))
    EndLevelProductarea()
  End Sub

  Private Sub Delete()
    ' Gx_mode is set explicitly, so the concurrency check and the Updating event report Delete.
    Gx_mode=StatementType.Delete
    CheckOptimisticConcurrencyProductarea()
    AfterConfirmProductarea()
    Dim cmProductAreaDelete1 As ReadWriteCommand

    cmProductAreaDelete1 = connDefault.GetCommand("DELETE FROM [ProductArea]  WHERE [ProductAreaID] = @ProductAreaID", False)
    If (cmProductAreaDelete1.IDbCommand.Parameters.Count = 0) Then
      cmProductAreaDelete1.IDbCommand.Parameters.Add(New Sqlparameter("@ProductAreaID", SqlDbType.Int))      
    End If
    ' The FOREIGN_KEY mask lets a reference violation be reported through ForeignKeyError, where
    ' it is examined instead of surfacing directly from ExecuteStmt.
    cmProductAreaDelete1.ErrorMask = ErrorMask.FOREIGN_KEY
    cmProductAreaDelete1.SetParameter(0, rowProductArea("ProductAreaID"))
    cmProductAreaDelete1.ExecuteStmt()    
		If cmProductAreaDelete1.ForeignKeyError Then
			' When the foreign-key flag is set, this looks up referencing Product rows and throws
			' ProductInvalidDeleteException if any exist.
			CheckDeleteErrorsProductarea()
		End If
    OnProductAreaUpdated(New ProductAreaEventArgs(rowProductArea, StatementType.Delete))
    ' Marks the working row, which is the cloned copy, as deleted.
    rowProductArea.Delete()
    sMode36 = Gx_mode
    Gx_mode = StatementType.Delete
    EndLevelProductarea()
    Gx_mode = sMode36
  End Sub

  Private Sub CheckDeleteErrorsProductarea()
    Dim dataReader As IDataReader
    Dim cmProductAreaDelete2 As ReadOnlyCommand
    Dim connProductAreaDelete2 As ReadOnlyConnection

    connProductAreaDelete2 = dsDefault.GetReadOnlyConnection
    ' Uses its own read-only connection, and closes it on both the throwing and the normal path.
    cmProductAreaDelete2 = connProductAreaDelete2.GetCommand("SELECT [ProductID] FROM [Product] (NOLOCK) WHERE [ProductAreaID] = @ProductAreaID ", False)
    If (cmProductAreaDelete2.IDbCommand.Parameters.Count = 0) Then
      cmProductAreaDelete2.IDbCommand.Parameters.Add(New Sqlparameter("@ProductAreaID", SqlDbType.Int))      
    End If
    cmProductAreaDelete2.SetParameter(0, rowProductArea("ProductAreaID"))
    dataReader = cmProductAreaDelete2.FetchData
    If cmProductAreaDelete2.HasMoreRows Then
      dataReader.Close()
      dsDefault.CloseConnection(connProductAreaDelete2)
			Throw new ProductInvalidDeleteException(string.Format (resourceManager.GetString("del"), "Product"))
    End If      
    dataReader.Close()
    dsDefault.CloseConnection(connProductAreaDelete2)
  End Sub

  Private Sub EndLevelProductarea()
    If (Gx_mode <> StatementType.Insert) Then      
    End If      
  End Sub

#End Region
#Region "Scrolling"

  Private Sub ScanStartProductarea (ByVal startRow As Integer, ByVal maxRows As Integer)
    connProductAreaSelect4 = dsDefault.GetReadOnlyConnection
    ' Three query forms. With startRow 0 the query is a plain TOP maxRows. Otherwise the query
    ' takes the TOP maxRows keys that are not among the first startRow keys. A negative maxRows
    ' gives an unbounded query. All three order by ProductAreaID.
    If maxRows >= 0 Then
      If startRow = 0 Then
        scmdbuf="SELECT TOP " + maxRows.ToString() + "  [ProductAreaID], [ProductAreaDescription], [ProductAreaSortOrder], [ProductAreaActive] FROM [ProductArea] (NOLOCK) ORDER BY [ProductAreaID]" 
      else
        scmdbuf="SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaSortOrder], [ProductAreaActive] FROM [ProductArea] (NOLOCK) WHERE [ProductAreaID] IN ( SELECT TOP " + maxRows.ToString() + " [ProductAreaID]  FROM [ProductArea] (NOLOCK) WHERE [ProductAreaID] NOT IN ( SELECT TOP " + startRow.ToString() + " [ProductAreaID]  FROM [ProductArea] (NOLOCK) ORDER BY [ProductAreaID]) ORDER BY [ProductAreaID]) ORDER BY [ProductAreaID]"
      End If
    Else
      scmdbuf="SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaSortOrder], [ProductAreaActive] FROM [ProductArea] (NOLOCK) ORDER BY [ProductAreaID] "
    End If
    cmProductAreaSelect4=connProductAreaSelect4.GetCommand (scmdbuf, False)
    ProductAreaSelect4 = cmProductAreaSelect4.FetchData
    ' The found flag is cleared first, so it ends as 1 only when ScanLoad finds a current row.
    RcdFound36 = 0
    ScanLoadProductarea
  End Sub       

  Private Sub ScanNextProductarea()
    ' Advances the cursor and records whether another row exists, which ScanLoad then tests.
    cmProductAreaSelect4.HasMoreRows = ProductAreaSelect4.Read
    RcdFound36 = 0
    ScanLoadProductarea
  End Sub

  Private Sub ScanLoadProductarea()
    Gx_mode = StatementType.Select
    ' Copies the cursor's current record into the working row only when a row is present.
    ' Otherwise the row is left as it was and RcdFound36 stays 0.
    If (cmProductAreaSelect4.HasMoreRows) Then
      RcdFound36 = 1      
      rowProductArea("ProductAreaID") = dsDefault.Db.GetInt32 (ProductAreaSelect4, 0)
      rowProductArea("ProductAreaDescription") = dsDefault.Db.GetString (ProductAreaSelect4, 1)
      rowProductArea("ProductAreaSortOrder") = dsDefault.Db.GetInt32 (ProductAreaSelect4, 2)
      rowProductArea("ProductAreaActive") = dsDefault.Db.GetBoolean (ProductAreaSelect4, 3)      
    End If
  End Sub

  Private Sub ScanEndProductarea()
    ' Always called at the end of a load, even when no rows came back, so the reader and the
    ' connection are released.
    ProductAreaSelect4.Close()
    dsDefault.CloseConnection(connProductAreaSelect4)
  End Sub

#End Region
#Region "Confirmation"

  Private Sub AfterConfirmProductarea()
    ' Raised before the SQL statement runs, with the row about to be written and the current mode.
    ' Handlers run inside Update's transaction.
    OnProductAreaUpdating(New ProductAreaEventArgs(rowProductArea, Gx_mode))     
  End Sub

#End Region
#Region "Level Methods"

  Private Sub CreateNewRowProductarea()
    ' Creates a detached row from the table's schema. It joins the table only through
    ' AddRowProductarea.
    rowProductArea = ProductAreaSet.ProductArea.NewProductAreaRow()
  End Sub

  Private Sub LoadChildProductarea(ByVal startRow As Integer, ByVal maxRows As Integer)
    CreateNewRowProductarea()
    ' ScanStart leaves the first record, if any, in the working row. LoadDataProductarea then adds
    ' the rows.
    ScanStartProductarea (startRow, maxRows)
    LoadDataProductarea (maxRows)
  End Sub

	Private Sub LoadDataProductarea (maxRows as Integer)
		Dim cursor As Integer = 0
		' BeginLoadData turns off notifications, index upkeep and constraints while many rows are
		' added. EndLoadData turns them back on.
		ProductAreaSet.ProductArea.BeginLoadData
		If RcdFound36 <> 0 Then
			ScanLoadProductarea ()
			Do While RcdFound36 <> 0
				' Stops once maxRows rows have been added. For example, with maxRows 2, rows one
				' and two are added and the loop exits when cursor reaches 2. With -1 this test
				' never matches.
				If maxRows = cursor 
					Exit Do
				End If
				LoadRowProductarea ()
				' A fresh row must be created for every record, because the previous one now
				' belongs to the table. The last row created after the final record is never
				' added.
				CreateNewRowProductarea ()
				cursor = cursor + 1
				ScanNextProductarea ()
			Loop
		End If
		ScanEndProductarea ()
		ProductAreaSet.ProductArea.EndLoadData
	End Sub

	Private Sub AddRowProductarea ()
		ProductAreaSet.ProductArea.AddProductAreaRow (rowProductArea)
	End Sub

#End Region
#Region "Events"

#Region "Declarations"

  Public Event ProductAreaUpdated  As ProductAreaUpdateEventHandler

  ''' <summary>
  ''' Raised after the statement succeeds but before the commit, so a handler that throws still
  ''' rolls back the batch.
  ''' </summary>
  Private Sub OnProductAreaUpdated (ByVal e As ProductAreaEventArgs)
    RaiseEvent ProductAreaUpdated (Me, e)
  End Sub

  Public Event ProductAreaUpdating  As ProductAreaUpdateEventHandler

  Private Sub OnProductAreaUpdating (ByVal e As ProductAreaEventArgs)
    RaiseEvent ProductAreaUpdating (Me, e)
  End Sub

#End Region
#End Region
#Region "Implementation"

    ''' <summary>
    ''' Disposes the data store created by InitializeMembers. Every public method calls it in a
    ''' Finally block.
    ''' </summary>
    Protected Sub Cleanup()
    dsDefault.Dispose()
  End Sub

	Private	Sub Initialize ()
    ' Besides resetting state, this is where the resource manager used for every error message is
    ' obtained.
    resourceManager = Deklarit.Utils.ResourceManager.Instance
    ' Local variables initialization
    RcdFound36 = 0
    _Gxremove = False
    ' Load Original values initialization
    m__ProductAreaDescriptionOriginal = New Object()
    m__ProductAreaSortOrderOriginal = New Object()
    m__ProductAreaActiveOriginal = New Object()
    scmdbuf = ""
    ' A finished SqlTransaction has no Connection, so a stale one is replaced by whatever is in
    ' the thread's named slot. That value may be Nothing.
    If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
      Transaction = Thread.GetData (Thread.GetNamedDataSlot("_Deklarit_Transaction" ))	
    End If
  End Sub

#End Region
#Region "Inner Classes"

  ''' <summary>
  ''' Passed to the Updating and Updated handlers. It carries the working row and the statement kind
  ''' being applied.
  ''' </summary>
  Public Class ProductAreaEventArgs
    Inherits EventArgs
    Public _statementType As StatementType
    Public _dataRow As ProductAreaDataSet.ProductAreaRow

    Public Sub New(ByVal row As ProductAreaDataSet.ProductAreaRow, ByVal statementType As StatementType)
      _dataRow = row
      _statementType = statementType
    End Sub

    Public ReadOnly Property StatementType() As StatementType
      Get
        Return _statementType
      End Get
    End Property

    Public Property Row() As ProductAreaDataSet.ProductAreaRow
      Get
        Return _dataRow
      End Get
      Set(ByVal Value As ProductAreaDataSet.ProductAreaRow)
        ' A handler can replace the row object held by these arguments, but the adapter keeps
        ' writing its own rowProductArea.
        _dataRow = Value
      End Set
    End Property

  End Class

#End Region
#Region "User defined exceptions for this table"

	''' <summary>
	''' Serializable, with the protected serialization constructor, so it can cross remoting
	''' boundaries like the adapter itself.
	''' </summary>
	<SerializableAttribute()> _
  Public Class ProductAreaNotFoundException
    Inherits DataNotFoundException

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
    ''' Rebuilds the exception from serialized data when it is deserialized.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
  End Class

	<SerializableAttribute()> _
  Public Class ProductAreaDataLockedException
    Inherits DataLockedException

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

	<SerializableAttribute()> _
  Public Class ProductAreaDataChangedException
    Inherits DataChangedException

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
	''' Thrown by the delete path when Product rows still reference the ProductArea key being
	''' removed.
	''' </summary>
	<SerializableAttribute()> _
  Public Class ProductInvalidDeleteException
    Inherits InvalidDeleteException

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

  ''' <summary>
  ''' The signature shared by ProductAreaUpdating and ProductAreaUpdated. The sender is the adapter.
  ''' </summary>
  Public Delegate Sub ProductAreaUpdateEventHandler(ByVal sender As Object, ByVal e As ProductAreaEventArgs)
End Class
