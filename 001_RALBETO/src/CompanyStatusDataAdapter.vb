' Loads CompanyStatus rows from SQL Server into a typed dataset, either by key, in pages ordered
' by CompanyStatusID, or all at once, and writes changed rows back inside one transaction. Each
' public entry point calls InitializeMembers to create a fresh data store and reset state, and
' disposes the store through Cleanup when it finishes. Reads fill the shared working row
' rowCompanyStatus and report a hit through RcdFound50. On writes, ReadRowCompanystatus runs first
' and captures the original values; then come the concurrency check, the Updating event, the SQL
' statement and the Updated event.
Option Explicit On 

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Globalization
Imports System.Resources
Imports System.Runtime.Serialization
Imports System.Security.Permissions
Imports System.Threading
Imports Deklarit.Utils


''' <summary>
''' Inheriting MarshalByRefObject lets callers in another application domain use an instance by
''' reference.
''' </summary>
Public Class CompanyStatusDataAdapter
	Inherits MarshalByRefObject
	Implements System.Data.IDataAdapter, RALBETO.ICompanyStatusDataAdapter

	' Typed Dataset
	Public CompanyStatusSet As CompanyStatusDataSet

	' Transaction
	Public daCurrentTransaction As IDbTransaction

	' Rows
	Public rowCompanyStatus As CompanyStatusDataSet.CompanyStatusRow
	''' <summary>
	''' Built lazily by GetFillParameters. When it is not Nothing, Fill(dataSet) loads the single
	''' row whose key is the value of its first parameter instead of the whole table.
	''' </summary>
	Public fillDataParameters() As SqlParameter   ' Returned by GetFillParameters()
	' Events
	Public Event CompanyStatusUpdated As CompanyStatusUpdateEventHandler
	''' <summary>
	''' CompanyStatusUpdating is raised after the concurrency check and before each insert, update
	''' or delete statement. CompanyStatusUpdated follows once the statement has run, still inside
	''' the open transaction.
	''' </summary>
	Public Event CompanyStatusUpdating As CompanyStatusUpdateEventHandler

	' Update Flags
	Private Gx_mode As StatementType
	''' <summary>
	''' Saves Gx_mode while GetByPrimaryKey and Delete overwrite it, so it can be restored
	''' afterwards.
	''' </summary>
	Private sMode50 As StatementType
	''' <summary>
	''' Set to 1 when the last key lookup or scan step produced a row, and 0 otherwise.
	''' FillByCompanyStatusID's result and the loading loop in LoadDataCompanystatus both depend on
	''' it.
	''' </summary>
	Private RcdFound50 As Short
	''' <summary>
	''' Set by ReadRowCompanystatus when the current row is Deleted. Update uses it to send that row
	''' to Delete instead of UpdateCompanystatus.
	''' </summary>
	Private _Gxremove As Boolean

	''' <summary>
	''' Holds the SELECT text that ScanStartCompanystatus builds for the page being read.
	''' </summary>
	Private scmdbuf As String

	' Data Base handler
	Private dsDefault As Deklarit.Data.DataStore

	' Utility class, to manage stored conventional messages (exceptions, warnings, etc.). Language dependant.
	Private resourceManager As System.Resources.ResourceManager

	' Connections
	Private connCompanyStatusSelect1 As Deklarit.Data.ReadOnlyConnection
	''' <summary>
	''' Opened in Update and bound to daCurrentTransaction. The concurrency check and every insert,
	''' update and delete run on this connection.
	''' </summary>
	Private connDefault As Deklarit.Data.ReadWriteConnection
	''' <summary>
	''' Stays open for the whole scan and is closed by ScanEndCompanystatus.
	''' </summary>
	Private connCompanyStatusSelect4 As Deklarit.Data.ReadOnlyConnection

	' Commands and DataReaders
	Private cmCompanyStatusSelect1 As Deklarit.Data.ReadOnlyCommand
	''' <summary>
	''' Reader for the COUNT query; GetInternalRecordCount closes it.
	''' </summary>
	Private CompanyStatusSelect1 As IDataReader
	Private cmCompanyStatusSelect4 As Deklarit.Data.ReadOnlyCommand
	''' <summary>
	''' Positioned on the current scan record; ScanNextCompanystatus advances it.
	''' </summary>
	Private CompanyStatusSelect4 As IDataReader

	''' <summary>
	''' Replaces CompanyStatusSet with an empty dataset, which callers then overwrite with their
	''' own, and resets state through Initialize. It then creates a new data store from the
	''' configured connection string, which Cleanup disposes.
	''' </summary>
	Private Sub InitializeMembers()
		CompanyStatusSet = New CompanyStatusDataSet
		Initialize()
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
	End Sub

	''' <summary>
	''' If this holds a transaction with a live connection, Update opens its read-write connection
	''' with it. Otherwise Initialize may replace it with the transaction stored for the current
	''' thread.
	''' </summary>
	Public Property Transaction() As IDbTransaction
		Set(ByVal Value As IDbTransaction)
			daCurrentTransaction = Value
		End Set

		Get
			Return daCurrentTransaction
		End Get
	End Property

	''' <summary>
	''' The getter always reports Passthrough, and the setter discards the value it is given.
	''' </summary>
	Public Property MissingMappingAction() As  System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
		Get
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value as  System.Data.MissingMappingAction)
		End Set
	End Property

	''' <summary>
	''' The getter always reports Ignore, and the setter discards the value it is given.
	''' </summary>
	Public Property MissingSchemaAction() As  System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
		Get
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value as  System.Data.MissingSchemaAction)
		End Set
	End Property

	''' <summary>
	''' Returns a new, empty collection on every call, so mappings a caller adds to it are not kept.
	''' </summary>
	Public ReadOnly Property TableMappings() As  System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
		Get
			Dim collectionMappings as System.Data.Common.DataTableMappingCollection
			collectionMappings = New System.Data.Common.DataTableMappingCollection
			Return collectionMappings
		End Get
	End Property

	''' <summary>
	''' Reads no schema from the database. It returns the tables already in the given dataset, in
	''' order, and ignores schemaType; a dataset with no tables yields an empty array.
	''' </summary>
	Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements System.Data.IDataAdapter.FillSchema
		Dim dataTables(dataSet.Tables.Count - 1) As DataTable
		dataSet.Tables.CopyTo(dataTables, 0)
		Return dataTables
	End Function

	''' <summary>
	''' Takes the key from the record's CompanyStatusID column and delegates to the key Fill. A key
	''' with no matching row therefore raises CompanyStatusNotFoundException.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet as CompanyStatusDataSet, dataRecord As IDataRecord) As Integer
		Return Fill(dataSet, CInt(dataRecord("CompanyStatusID")))
	End Function

	''' <summary>
	''' Same as the IDataRecord overload, but reads the key from a DataRow.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet as CompanyStatusDataSet, dataRecord As DataRow) As Integer
		Return Fill(dataSet, CInt(dataRecord("CompanyStatusID")))
	End Function

	''' <summary>
	''' Builds a detached row that holds only the key. GetByPrimaryKey fills that row from the
	''' database, and LoadTableCompanystatus adds it to the table only on a match. AcceptChanges
	''' marks the row Unchanged, so a later Update does not insert it again. Returns True only when
	''' the row was found.
	''' </summary>
	Public Overridable Overloads Function FillByCompanyStatusID(ByVal dataSet As CompanyStatusDataSet, ByVal companyStatusID As Integer) As Boolean Implements ICompanyStatusDataAdapter.FillByCompanyStatusID
		InitializeMembers()
		' Swaps in the caller's dataset so the loaded row lands there rather than in the empty set
		' from InitializeMembers.
		CompanyStatusSet = dataSet
		rowCompanyStatus = CompanyStatusSet.CompanyStatus.NewCompanyStatusRow
		rowCompanyStatus.CompanyStatusID = companyStatusID
		Try
			LoadTableCompanystatus()
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try
		' RcdFound50 still holds the lookup result after Cleanup, because Cleanup only disposes
		' the store.
		If RcdFound50 = 0 Then
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Turns a False from FillByCompanyStatusID into CompanyStatusNotFoundException. The message is
	''' the "inex" resource formatted with the table name. The return value is always 0, not a row
	''' count.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet as CompanyStatusDataSet, ByVal companyStatusID As Integer) As Integer Implements ICompanyStatusDataAdapter.Fill
		If Not FillByCompanyStatusID(dataSet, companyStatusID) Then
			Throw New CompanyStatusNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "CompanyStatus"))
		End If
		Return 0
	End Function

	''' <summary>
	''' If GetFillParameters has been called, the string form of parameter 0's value is parsed as
	''' the key; for example, "7" loads the row with ID 7. Otherwise every row is loaded.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet as CompanyStatusDataSet) As Integer Implements ICompanyStatusDataAdapter.Fill
		If not fillDataParameters is nothing Then
			Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString))
		Else
			Try
				InitializeMembers()
				CompanyStatusSet = dataSet
				' With maxRows -1, ScanStartCompanystatus builds the query without TOP, and
				' rowCount never equals -1, so the loop runs until the reader is exhausted.
				LoadChildCompanystatus(0, -1)
				dataSet.AcceptChanges()
			Finally
				Cleanup()
			End Try
		End If
		Return 0
	End Function

	''' <summary>
	''' A typed dataset is filled directly. Any other DataSet gets a new typed set filled and merged
	''' into it, so it gains the CompanyStatus table.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, ICompanyStatusDataAdapter.Fill
		CompanyStatusSet = TryCast(dataSet, CompanyStatusDataSet)
		If Not CompanyStatusSet Is Nothing Then
			Return Fill(CompanyStatusSet)
		Else
			CompanyStatusSet = new CompanyStatusDataSet()
			Fill(CompanyStatusSet)
			dataSet.Merge(CompanyStatusSet)
			Return 0
		End If
	End Function

	''' <summary>
	''' Skips startRow rows in CompanyStatusID order and adds up to maxRows. For example, startRow
	''' 20 and maxRows 10 load the 21st through 30th rows. A negative maxRows loads every row and
	''' ignores startRow. A maxRows of 0 loads nothing.
	''' </summary>
	Public Overridable Overloads Function FillPage(ByVal dataSet as CompanyStatusDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyStatusDataAdapter.FillPage
		InitializeMembers()
		CompanyStatusSet = dataSet
		Try
			LoadChildCompanystatus(startRow, maxRows)
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try
		Return 0
	End Function

	''' <summary>
	''' Counts the table's rows through a fresh store and disposes the store even if the query
	''' throws.
	''' </summary>
	Public Overridable Function GetRecordCount() As Integer Implements ICompanyStatusDataAdapter.GetRecordCount
		InitializeMembers()
		Try
			Return GetInternalRecordCount()
		Finally
			Cleanup()
		End Try
	End Function

	Private Function GetInternalRecordCount() As integer
		Dim toReturn As Integer
		connCompanyStatusSelect1 = dsDefault.GetReadOnlyConnection()
		' NOLOCK reads without shared locks, so the count can include rows from transactions that
		' have not committed.
		cmCompanyStatusSelect1 = connCompanyStatusSelect1.GetCommand("SELECT COUNT(*) FROM [CompanyStatus] (NOLOCK) ", False)
		CompanyStatusSelect1 = cmCompanyStatusSelect1.FetchData()
		If CompanyStatusSelect1.IsDBNull(0) Then
			toReturn =  0
		Else
			toReturn =  CompanyStatusSelect1.GetInt32(0)
		End If
		CompanyStatusSelect1.Close()
		dsDefault.CloseConnection(connCompanyStatusSelect1)
		Return toReturn
	End Function

	''' <summary>
	''' The array is created once and cached, so later calls return the same parameter. Its presence
	''' also switches Fill(dataSet) into key mode; callers set the Value of element 0.
	''' </summary>
	Public Overridable Function GetFillParameters() As IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
		If fillDataParameters Is Nothing Then
			Dim paramCompanyStatusID As New SqlParameter("CompanyStatusID", SqlDbType.Int)
			fillDataParameters = New SqlParameter() {paramCompanyStatusID}
		End If
		Return fillDataParameters
	End Function

	''' <summary>
	''' Walks every CompanyStatus row in one transaction and acts only on changed rows: added rows
	''' are inserted, deleted rows are deleted, and the rest are updated. Any exception rolls back
	''' all of them and is rethrown. Always returns 0.
	''' </summary>
	Public Overridable Overloads Function Update(ByVal dataSet as DataSet) As Integer Implements System.Data.IDataAdapter.Update, ICompanyStatusDataAdapter.Update
		InitializeMembers()
		Try
			connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
			' A Nothing dataset passes through here and ends in the "nulldset" ArgumentException
			' below. A DataSet of another type fails the implicit conversion, and the Catch
			' disposes the store before rethrowing.
			CompanyStatusSet = dataSet
		Catch
			Cleanup()
			Throw
		End Try
		If Not CompanyStatusSet Is Nothing Then
			Dim i As CompanyStatusDataSet.CompanyStatusRow
			Try
				connDefault.BeginTransaction()
				For Each i In CompanyStatusSet.CompanyStatus
					rowCompanyStatus = i
					' Unchanged rows are skipped, so they cause no statements and no events.
					If Deklarit.Data.Helpers.IsRowChanged(rowCompanyStatus) Then
						' Must run before the write, because it sets Gx_mode and captures the
						' original values that the concurrency check compares against.
						ReadRowCompanystatus()
						If rowCompanyStatus.RowState = DataRowState.Added Then
							InsertCompanystatus()
						Else
							If _Gxremove Then
								Delete()
							Else
								UpdateCompanystatus()
							End If
						End If
					End If
				Next
				' AcceptChanges runs only after every changed row has been written and committed.
				connDefault.Commit()
				' Runs after the commit. It marks written rows Unchanged and removes deleted ones,
				' while identity values assigned by inserts stay in their rows.
				dataSet.AcceptChanges()
			Catch e As Exception
				' Undoes every statement from this call. Row states stay as they were, although
				' rows inserted before the failure keep the identity value already written into
				' them.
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

	''' <summary>
	''' Adds the row to the table only when GetByPrimaryKey found a match; otherwise the detached
	''' row is dropped.
	''' </summary>
	Private Sub LoadTableCompanystatus()
		GetByPrimaryKey()
		If RcdFound50 = 1 Then
			AddRowCompanystatus()
		End If
	End Sub

	''' <summary>
	''' Used by the scan loop, which only reaches this point after ScanLoadCompanystatus has filled
	''' the row.
	''' </summary>
	Private Sub LoadRowCompanystatus()
		AddRowCompanystatus()
	End Sub

	' Variables for the copy of Before values
	Private m__CompanyStatusDescriptionOriginal As Object
	''' <summary>
	''' These two fields hold the values captured by ReadRowCompanystatus for the concurrency check.
	''' Initialize resets them on each call, so values from an earlier call are not reused.
	''' </summary>
	Private m__CompanyStatusActiveOriginal As Object

	''' <summary>
	''' Added rows have no Original version, so their current values are captured instead.
	''' </summary>
	Private Sub ReadRowCompanystatus()
		Gx_mode = Mode.FromRowState(rowCompanyStatus.RowState)
		If rowCompanyStatus.RowState = DataRowState.Added Then
			m__CompanyStatusDescriptionOriginal = rowCompanyStatus.Item("CompanyStatusDescription")
			m__CompanyStatusActiveOriginal = rowCompanyStatus.Item("CompanyStatusActive")
		Else
			m__CompanyStatusDescriptionOriginal = rowCompanyStatus.Item("CompanyStatusDescription", DataRowVersion.Original)
			m__CompanyStatusActiveOriginal = rowCompanyStatus.Item("CompanyStatusActive", DataRowVersion.Original)
		End If
		_Gxremove = (rowCompanyStatus.RowState = DataRowState.Deleted)
		If _Gxremove Then
			' In ADO.NET, reading a Deleted row's current values throws. The following steps
			' therefore work on the row returned by CloneOriginalDataRow.
			rowCompanyStatus = DataSetUtil.CloneOriginalDataRow(rowCompanyStatus)
		End If
	End Sub

	''' <summary>
	''' Looks up the key held in rowCompanyStatus and copies all three columns into the row on a
	''' match. It sets RcdFound50 to 1 on a match and 0 otherwise.
	''' </summary>
	Private Sub GetByPrimaryKey()
		Dim DataReader As IDataReader
		Dim cmGetByPrimaryKey As Deklarit.Data.ReadOnlyCommand
		Dim connGetByPrimaryKey As Deklarit.Data.ReadOnlyConnection
		connGetByPrimaryKey = dsDefault.GetReadOnlyConnection()
		cmGetByPrimaryKey = connGetByPrimaryKey.GetCommand("SELECT [CompanyStatusID], [CompanyStatusDescription], [CompanyStatusActive] FROM [CompanyStatus] (NOLOCK) WHERE [CompanyStatusID] = @CompanyStatusID ", False)
		' The parameter is added only when the command has none, so SetParameter(0) always
		' addresses a single key parameter.
		If cmGetByPrimaryKey.IDbCommand.Parameters.Count = 0 Then
			cmGetByPrimaryKey.IDbCommand.Parameters.Add(New SqlParameter("@CompanyStatusID", SqlDbType.Int))
		End If
		cmGetByPrimaryKey.SetParameter(0, rowCompanyStatus.Item("CompanyStatusID"))
		DataReader = cmGetByPrimaryKey.FetchData()

		If cmGetByPrimaryKey.HasMoreRows Then
			RcdFound50 = 1
			rowCompanyStatus.Item("CompanyStatusID") = dsDefault.Db.GetInt32(DataReader, 0)
			rowCompanyStatus.Item("CompanyStatusDescription") = dsDefault.Db.GetString(DataReader, 1)
			rowCompanyStatus.Item("CompanyStatusActive") = dsDefault.Db.GetBoolean(DataReader, 2)
			' Saving, changing and restoring Gx_mode leaves it as it was.
			sMode50 = Gx_mode
			Gx_mode = StatementType.Select
			Gx_mode = sMode50
		Else
			RcdFound50 = 0
		End If
		DataReader.Close()
		dsDefault.CloseConnection(connGetByPrimaryKey)
	End Sub

	''' <summary>
	''' For any mode other than Insert, rereads the row with UPDLOCK, which holds an update lock
	''' until the transaction ends. It then compares the stored description and active flag with the
	''' captured originals. A missing row or a differing description fails the first test, and a
	''' differing active flag fails the second. For example, an original of "Open" against a stored
	''' "Closed" raises CompanyStatusDataChangedException and nothing is written.
	''' </summary>
	Private Sub CheckOptimisticConcurrencyCompanystatus()
		If Not Gx_mode = StatementType.Insert Then
			Dim cmOptimisticConcurrency As Deklarit.Data.ReadWriteCommand
			Dim drOptimisticConcurrency As IDataReader
			cmOptimisticConcurrency = connDefault.GetCommand("SELECT [CompanyStatusID], [CompanyStatusDescription], [CompanyStatusActive] FROM [CompanyStatus] (UPDLOCK) WHERE [CompanyStatusID] = @CompanyStatusID ", False)
			If cmOptimisticConcurrency.IDbCommand.Parameters.Count = 0 Then
				cmOptimisticConcurrency.IDbCommand.Parameters.Add(New SqlParameter("@CompanyStatusID", SqlDbType.Int))
			End If
			cmOptimisticConcurrency.SetParameter(0, rowCompanyStatus("CompanyStatusID"))
			drOptimisticConcurrency = cmOptimisticConcurrency.FetchData()
			' A lock reported by the command raises CompanyStatusDataLockedException, and Update
			' then rolls back.
			If cmOptimisticConcurrency.Locked Then
				drOptimisticConcurrency.Close()
				Throw New CompanyStatusDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "CompanyStatus"))
			End If
			If Not (cmOptimisticConcurrency.HasMoreRows AndAlso StringUtil.ObjectStringEquals(m__CompanyStatusDescriptionOriginal, dsDefault.Db.GetString(drOptimisticConcurrency, 1))) OrElse Not m__CompanyStatusActiveOriginal.Equals(dsDefault.Db.GetBoolean(drOptimisticConcurrency, 2)) Then
				drOptimisticConcurrency.Close()
				Throw New CompanyStatusDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "CompanyStatus"))
			End If
			drOptimisticConcurrency.Close()
		End If
	End Sub

	''' <summary>
	''' Runs the concurrency check, raises Updating and inserts the two non-key columns.
	''' SCOPE_IDENTITY returns the new key as a decimal, which is written back into the row. For
	''' example, if the database assigns 42, the row's CompanyStatusID becomes 42 before Updated
	''' handlers see it.
	''' </summary>
	Private Sub InsertCompanystatus()
		CheckOptimisticConcurrencyCompanystatus()
		AfterConfirmCompanystatus()
		' Insert record 
		Dim cmInsert As Deklarit.Data.ReadWriteCommand
		Dim Datareader As IDataReader
		cmInsert = connDefault.GetCommand("INSERT INTO [CompanyStatus] ([CompanyStatusDescription], [CompanyStatusActive]) VALUES (@CompanyStatusDescription, @CompanyStatusActive); SELECT SCOPE_IDENTITY()", False)
		If (cmInsert.IDbCommand.Parameters.Count = 0) Then
			cmInsert.IDbCommand.Parameters.Add(New SqlParameter("@CompanyStatusDescription", SqlDbType.VarChar, 200))
			cmInsert.IDbCommand.Parameters.Add(New SqlParameter("@CompanyStatusActive", SqlDbType.Bit))
		End If
		cmInsert.SetParameter(0, rowCompanyStatus.Item("CompanyStatusDescription"))
		cmInsert.SetParameter(1, rowCompanyStatus.Item("CompanyStatusActive"))
		Datareader = cmInsert.FetchData()
		rowCompanyStatus.CompanyStatusID = Convert.ToInt32(  Datareader.GetDecimal(0) )
		Datareader.Close()
		If cmInsert.DupKey Then

		End If
		' End of Insert

		OnCompanyStatusUpdated(New CompanyStatusEventArgs(rowCompanyStatus, StatementType.Insert))

		EndLevelCompanystatus()
	End Sub

	''' <summary>
	''' Sets both non-key columns on the row matching the key; the statement never changes the key
	''' itself.
	''' </summary>
	Private Sub UpdateCompanystatus()
		CheckOptimisticConcurrencyCompanystatus()
		AfterConfirmCompanystatus()
		' Update Record 
		Dim cmUpdate As Deklarit.Data.ReadWriteCommand
		cmUpdate = connDefault.GetCommand("UPDATE [CompanyStatus] SET [CompanyStatusDescription]=@CompanyStatusDescription, [CompanyStatusActive]=@CompanyStatusActive  WHERE [CompanyStatusID] = @CompanyStatusID" , False)
		If (cmUpdate.IDbCommand.Parameters.Count = 0) Then
			cmUpdate.IDbCommand.Parameters.Add(New SqlParameter("@CompanyStatusDescription", SqlDbType.VarChar, 200))
			cmUpdate.IDbCommand.Parameters.Add(New SqlParameter("@CompanyStatusActive", SqlDbType.Bit))
			cmUpdate.IDbCommand.Parameters.Add(New SqlParameter("@CompanyStatusID", SqlDbType.Int))
		End If
		cmUpdate.SetParameter(0, rowCompanyStatus.Item("CompanyStatusDescription"))
		cmUpdate.SetParameter(1, rowCompanyStatus.Item("CompanyStatusActive"))
		cmUpdate.SetParameter(2, rowCompanyStatus.Item("CompanyStatusID"))
		cmUpdate.ExecuteStmt()
		' End of Update
		OnCompanyStatusUpdated(New CompanyStatusEventArgs(rowCompanyStatus, StatementType.Update))
		EndLevelCompanystatus()
	End Sub

	''' <summary>
	''' Forces Gx_mode to Delete, so the concurrency check runs and Updating reports Delete.
	''' </summary>
	Private Sub Delete()
		Gx_mode = StatementType.Delete
		CheckOptimisticConcurrencyCompanystatus()
		AfterConfirmCompanystatus()
		' Delete
		Dim cmDelete As Deklarit.Data.ReadWriteCommand
		cmDelete = connDefault.GetCommand("DELETE FROM [CompanyStatus]  WHERE [CompanyStatusID] = @CompanyStatusID" , False)
		If cmDelete.IDbCommand.Parameters.Count = 0 Then
			cmDelete.IDbCommand.Parameters.Add(New SqlParameter("@CompanyStatusID", SqlDbType.Int))
		End If
		cmDelete.ErrorMask = Deklarit.Data.ErrorMask.NoDeleteRecord
		cmDelete.SetParameter(0, rowCompanyStatus.Item("CompanyStatusID"))
		cmDelete.ExecuteStmt()

		OnCompanyStatusUpdated(New CompanyStatusEventArgs(rowCompanyStatus, StatementType.Delete))
		' Updated handlers see the row before it is marked deleted. For rows that arrived Deleted,
		' this is the clone made by ReadRowCompanystatus.
		rowCompanyStatus.Delete()

		sMode50 = Gx_mode
		Gx_mode = StatementType.Delete
		' End of Delete

		EndLevelCompanystatus()
		Gx_mode = sMode50
	End Sub

	Private Sub EndLevelCompanystatus()
		If Not Gx_mode = StatementType.Insert Then
		End If
	End Sub

	''' <summary>
	''' Builds one of three queries, all ordered by key. With a negative maxRows it reads all rows;
	''' with startRow 0 it reads TOP maxRows. Otherwise the innermost TOP startRow keys are excluded
	''' and the next maxRows are taken; for example, 20 and 10 skip the 20 lowest IDs and return the
	''' next 10. The numbers come from Integer.ToString, so only digits and a sign enter the text.
	''' </summary>
	Private Sub ScanStartCompanystatus(Byval startRow As Integer, Byval maxRows As Integer)
		connCompanyStatusSelect4 = dsDefault.GetReadOnlyConnection()
		If Not (maxRows < 0) then
			If startRow = 0 then
				scmdbuf = "SELECT TOP "+maxRows.ToString+"  [CompanyStatusID], [CompanyStatusDescription], [CompanyStatusActive] FROM [CompanyStatus] (NOLOCK) ORDER BY [CompanyStatusID]"
			Else
				scmdbuf = "SELECT [CompanyStatusID], [CompanyStatusDescription], [CompanyStatusActive] FROM [CompanyStatus] (NOLOCK) WHERE [CompanyStatusID] IN ( SELECT TOP "+maxRows.ToString+" [CompanyStatusID]  FROM [CompanyStatus] (NOLOCK) WHERE [CompanyStatusID] NOT IN ( SELECT TOP "+startRow.ToString+" [CompanyStatusID]  FROM [CompanyStatus] (NOLOCK) ORDER BY [CompanyStatusID]) ORDER BY [CompanyStatusID]) ORDER BY [CompanyStatusID]"
			End If
		Else
			scmdbuf = "SELECT [CompanyStatusID], [CompanyStatusDescription], [CompanyStatusActive] FROM [CompanyStatus] (NOLOCK) ORDER BY [CompanyStatusID] "
		End If
		cmCompanyStatusSelect4 = connCompanyStatusSelect4.GetCommand( scmdbuf, False)
		CompanyStatusSelect4 = cmCompanyStatusSelect4.FetchData()
		' Reset before loading, so the flag reflects only this fetch.
		RcdFound50 = 0
		ScanLoadCompanystatus()
	End Sub
	
	''' <summary>
	''' Stores Read's result in HasMoreRows, which ScanLoadCompanystatus tests, and refills the
	''' working row. The caller must first create a new row, because the previous one is already in
	''' the table.
	''' </summary>
	Private Sub ScanNextCompanystatus()
		cmCompanyStatusSelect4.HasMoreRows = CompanyStatusSelect4.Read()
		RcdFound50 = 0
		ScanLoadCompanystatus()
	End Sub

	''' <summary>
	''' When no record remains, it leaves RcdFound50 at 0 and the row untouched, which ends the
	''' loading loop.
	''' </summary>
	Private Sub ScanLoadCompanystatus()
		Gx_mode = StatementType.Select
		If cmCompanyStatusSelect4.HasMoreRows Then
			RcdFound50 = 1
			rowCompanyStatus.Item("CompanyStatusID") = dsDefault.Db.GetInt32(CompanyStatusSelect4, 0)
			rowCompanyStatus.Item("CompanyStatusDescription") = dsDefault.Db.GetString(CompanyStatusSelect4, 1)
			rowCompanyStatus.Item("CompanyStatusActive") = dsDefault.Db.GetBoolean(CompanyStatusSelect4, 2)
		End If
	End Sub

	''' <summary>
	''' LoadDataCompanystatus calls this even when no rows came back, so the reader and connection
	''' are always closed after a successful scan.
	''' </summary>
	Private Sub ScanEndCompanystatus()
		CompanyStatusSelect4.Close()
		dsDefault.CloseConnection(connCompanyStatusSelect4)
	End Sub

	''' <summary>
	''' Handlers run after the concurrency check and before the SQL statement, within the
	''' transaction. An exception thrown by a handler makes Update roll back.
	''' </summary>
	Private Sub AfterConfirmCompanystatus()
		OnCompanyStatusUpdating(New CompanyStatusEventArgs(rowCompanyStatus, Gx_mode))
	End Sub

	Private Sub CreateNewRowCompanystatus()
		rowCompanyStatus = CompanyStatusSet.CompanyStatus.NewCompanyStatusRow()
	End Sub

	''' <summary>
	''' The row must exist before ScanStartCompanystatus, because that method loads the first record
	''' into it.
	''' </summary>
	Private Sub LoadChildCompanystatus(ByVal startRow As Integer, ByVal maxRows As Integer)
		CreateNewRowCompanystatus()
		ScanStartCompanystatus(startRow, maxRows)
		LoadDataCompanystatus(maxRows)
	End Sub

	''' <summary>
	''' BeginLoadData suspends notifications, index maintenance and constraints while rows are
	''' added, and EndLoadData restores them. Each pass adds the filled row, creates a fresh one and
	''' advances the reader. The loop stops when the reader runs out or rowCount reaches maxRows;
	''' for example, maxRows 10 with 25 rows remaining adds 10.
	''' </summary>
	Private Sub LoadDataCompanystatus(ByVal maxRows As Integer)
		CompanyStatusSet.CompanyStatus.BeginLoadData()
		Dim rowCount As Integer = 0
		If Not RcdFound50 = 0 Then
			ScanLoadCompanystatus()
			Do While (RcdFound50 <> 0) AndAlso (rowCount <> maxRows)
				rowCount += 1
				LoadRowCompanystatus()
				CreateNewRowCompanystatus()
				ScanNextCompanystatus()
			Loop
		End If
		ScanEndCompanystatus()
		CompanyStatusSet.CompanyStatus.EndLoadData()
	End Sub

	''' <summary>
	''' The row must be a detached row of this table, as NewCompanyStatusRow produces.
	''' </summary>
	Private Sub AddRowCompanystatus()
		CompanyStatusSet.CompanyStatus.AddCompanyStatusRow(rowCompanyStatus)
	End Sub

	Private Sub OnCompanyStatusUpdated(ByVal e As CompanyStatusEventArgs)
		RaiseEvent CompanyStatusUpdated(Me, e)
	End Sub

	Private Sub OnCompanyStatusUpdating(ByVal e As CompanyStatusEventArgs)
		RaiseEvent CompanyStatusUpdating(Me, e)
	End Sub

	''' <summary>
	''' Disposes the store that InitializeMembers created. Each Fill, FillPage, GetRecordCount and
	''' Update call does so before returning, so no store is held between calls.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose()
	End Sub

	''' <summary>
	''' Resets the per-call state (found flag, delete flag, originals and query text) so nothing
	''' leaks from an earlier call on the same instance.
	''' </summary>
	Private Sub Initialize()
		resourceManager = Deklarit.Utils.ResourceManager.Instance
		RcdFound50 = 0
		_Gxremove = false
		m__CompanyStatusDescriptionOriginal = New Object
		m__CompanyStatusActiveOriginal = New Object
		scmdbuf = ""

		If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
			' Fallback: a transaction stored for this thread under "_Deklarit_Transaction" is
			' used only when none was set explicitly, or the one set has completed.
			Transaction = Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction"))
		End If
	End Sub
	
	''' <summary>
	''' Carries the affected row and the statement type to both events. The adapter never reads Row
	''' back, so replacing it in a handler does not change what gets written.
	''' </summary>
	Public Class CompanyStatusEventArgs
		Inherits EventArgs
		Public _statementType As StatementType
		Public _dataRow As CompanyStatusDataSet.CompanyStatusRow

		Public Sub New(ByVal row As CompanyStatusDataSet.CompanyStatusRow, ByVal statementType As StatementType)
			_dataRow = row
			_statementType = statementType
		End Sub

		Public ReadOnly Property StatementType() As StatementType
			Get
				Return _statementType
			End Get
		End Property

		Public Property Row() As CompanyStatusDataSet.CompanyStatusRow
			Get
				return _dataRow
			End Get
			Set(ByVal Value As CompanyStatusDataSet.CompanyStatusRow)
				_dataRow = Value
			End Set
		End Property
	End Class

	''' <summary>
	''' Thrown by the key Fill when no row has the requested ID. The protected constructor allows
	''' deserialization, for example across the remoting boundary.
	''' </summary>
	<Serializable()> Public Class CompanyStatusNotFoundException
		Inherits Deklarit.DataNotFoundException
		Public Sub New()
			MyBase.New
		End Sub
		Public Sub New(ByVal message As String)
			MyBase.New(message)
		End Sub
		Public Sub New(ByVal message As String, ByVal inner As Exception)
			MyBase.new(message, inner)
		End Sub
		Protected Sub New(ByVal info as SerializationInfo, ByVal context as StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

	''' <summary>
	''' Thrown by the concurrency check when the library reports the row as locked.
	''' </summary>
	<Serializable()> Public Class CompanyStatusDataLockedException
		Inherits Deklarit.DataLockedException
		Public Sub New()
			MyBase.New
		End Sub
		Public Sub New(ByVal message As String)
			MyBase.New(message)
		End Sub
		Public Sub New(ByVal message As String, ByVal inner As Exception)
			MyBase.new(message, inner)
		End Sub
		Protected Sub New(ByVal info as SerializationInfo, ByVal context as StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

	''' <summary>
	''' Thrown by the concurrency check when the row is gone or its stored values differ from the
	''' captured originals.
	''' </summary>
	<Serializable()> Public Class CompanyStatusDataChangedException
		Inherits Deklarit.DataChangedException
		Public Sub New()
			MyBase.New
		End Sub
		Public Sub New(ByVal message As String)
			MyBase.New(message)
		End Sub
		Public Sub New(ByVal message As String, ByVal inner As Exception)
			MyBase.new(message, inner)
		End Sub
		Protected Sub New(ByVal info as SerializationInfo, ByVal context as StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

	''' <summary>
	''' Shared signature for CompanyStatusUpdating and CompanyStatusUpdated.
	''' </summary>
	Public Delegate Sub CompanyStatusUpdateEventHandler(ByVal sender As Object, ByVal e As CompanyStatusEventArgs)

End Class
