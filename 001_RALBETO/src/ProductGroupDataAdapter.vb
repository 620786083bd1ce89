' Loads ProductGroup rows from SQL Server into a typed ProductGroupDataSet and writes changed rows
' back. Reads either fetch one row by key through GetByPrimaryKey, or run a scan (ScanStart,
' ScanNext, ScanLoad, ScanEnd) that can page by start row and row count. Update walks the table
' and sends each changed row to InsertProductgroup, UpdateProductgroup or Delete, all inside one
' transaction. Updates and deletes first re-read the stored row under an update lock to check
' optimistic concurrency, and each write raises the Updating and Updated events. The helpers share
' rowProductGroup, Gx_mode, RcdFound37 and the captured original values, and every public entry
' point must call InitializeMembers first and Cleanup last, because dsDefault is built there and
' disposed there.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Resources
Imports System.Runtime.Serialization
Imports Deklarit.Utils
Imports Deklarit.Data

''' <summary>
''' DataAdapter used to retrieve and update ProductGroup
''' data.
''' </summary>
Public Class ProductGroupDataAdapter
	Inherits System.MarshalByRefObject
	Implements System.Data.IDataAdapter, IProductGroupDataAdapter

	''' <summary>
	''' Dataset being filled or saved; each public call replaces it with the caller's dataset.
	''' </summary>
	Public ProductGroupSet As ProductGroupDataSet
	''' <summary>
	''' Used by Update to get its read-write connection; Initialize replaces it from a thread data
	''' slot when it is Nothing or its connection is gone.
	''' </summary>
	Public daCurrentTransaction As System.Data.IDbTransaction

	''' <summary>
	''' Working row shared by every read and write helper; during a delete it is swapped for a copy
	''' holding the original values.
	''' </summary>
	Public rowProductGroup As ProductGroupDataSet.ProductGroupRow
	''' <summary>
	''' When set, Fill(dataSet) loads only the ProductGroupID held in the first parameter instead of
	''' scanning the table.
	''' </summary>
	Public fillDataParameters As SqlParameter()

	''' <summary>
	''' 1 when the last key lookup or scan step found a row, 0 otherwise; it drives
	''' FillByProductGroupID's result and ends the scan loop.
	''' </summary>
	Private RcdFound37 As Int16
	Private scmdbuf As String
	Private _Gxremove As Boolean
	''' <summary>
	''' Connection factory created anew by InitializeMembers on each public call and disposed by
	''' Cleanup.
	''' </summary>
	Private dsDefault As Deklarit.Data.DataStore
	Private resourceManager As System.Resources.ResourceManager
	Private connProductGroupSelect1 As Deklarit.Data.ReadOnlyConnection
	Private cmProductGroupSelect1 As Deklarit.Data.ReadOnlyCommand
	Private ProductGroupSelect1 As System.Data.IDataReader
	Private connDefault As Deklarit.Data.ReadWriteConnection
	Private connProductGroupSelect4 As Deklarit.Data.ReadOnlyConnection
	Private cmProductGroupSelect4 As Deklarit.Data.ReadOnlyCommand
	Private ProductGroupSelect4 As System.Data.IDataReader
	''' <summary>
	''' Statement type of the row being written; it is passed in the event args and decides whether
	''' the concurrency check runs.
	''' </summary>
	Private Gx_mode As System.Data.StatementType
	Private sMode37 As System.Data.StatementType
	''' <summary>
	''' Values the row held when read, captured by ReadRowProductgroup and compared with the locked
	''' database row before a write.
	''' </summary>
	Private m__ProductGroupDescriptionOriginal As Object
	Private m__ProductGroupActiveOriginal As Object

	''' <summary>
	''' Resets all per-call state and opens a new DataStore from the configured connection string;
	''' callers then swap in their own dataset.
	''' </summary>
	Private Sub InitializeMembers()
		ProductGroupSet = New ProductGroupDataSet()
		Initialize()
		dsDefault = New Deklarit.Data.DataStore(New SqlServerHandler(), Configuration.ConnectionString)
	End Sub

	Public Property Transaction() As System.Data.IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set
			daCurrentTransaction = Value
		End Set
	End Property

	''' <summary>
	''' The setter discards its value and the getter always returns Passthrough, and the same holds
	''' for MissingSchemaAction below with Ignore.
	''' </summary>
	Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements IDataAdapter.MissingMappingAction
		Get
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As System.Data.MissingMappingAction)
		End Set
	End Property

	Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
		Get
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As System.Data.MissingSchemaAction)
		End Set
	End Property

	''' <summary>
	''' Returns a new empty collection on each read, so mappings added to it are not kept.
	''' </summary>
	Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
		Get
			Dim collection = New System.Data.Common.DataTableMappingCollection()
			Return collection
		End Get
	End Property

	''' <summary>
	''' Makes no database call and ignores schemaType; it returns the tables already present in
	''' dataSet.
	''' </summary>
	Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
		Dim dtReturn(dataSet.Tables.Count - 1) As DataTable
		dataSet.Tables.CopyTo(dtReturn, 0)
		Return dtReturn
	End Function

	''' <summary>
	''' Reads the key from the record and uses the throwing Fill, so a missing key raises
	''' ProductGroupNotFoundException.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As ProductGroupDataSet, ByVal dataRecord As IDataRecord) As Integer
		Return Fill(dataSet, CInt(dataRecord("ProductGroupID")))
	End Function

	Public Overridable Function Fill(ByVal dataSet As ProductGroupDataSet, ByVal dataRecord As DataRow) As Integer
		Return Fill(dataSet, CInt(dataRecord("ProductGroupID")))
	End Function

	''' <summary>
	''' The new row is not part of the table yet; LoadTableProductgroup adds it only if the key
	''' exists, and AcceptChanges leaves it Unchanged.
	''' </summary>
	Public Overridable Function FillByProductGroupID(ByVal dataSet As ProductGroupDataSet, ByVal productGroupID As Int32) As Boolean Implements IProductGroupDataAdapter.FillByProductGroupID
		Me.InitializeMembers()

		Me.ProductGroupSet = dataSet
		Me.rowProductGroup = Me.ProductGroupSet.ProductGroup.NewProductGroupRow()

		Me.rowProductGroup.ProductGroupID = productGroupID

		Try
			Me.LoadTableProductgroup()
			dataSet.AcceptChanges()
		Finally
			Me.Cleanup()
		End Try

		' RcdFound37 survives Cleanup, which disposes only the DataStore, so it still holds the
		' lookup result.
		If Me.RcdFound37 = 0 Then
			Return False
		Else
			Return True
		End If
	End Function

	''' <summary>
	''' Returns 0 whether or not the row was found, so the return value is not a row count; a
	''' missing key throws instead.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As ProductGroupDataSet, ByVal productGroupID As Int32) As Integer Implements IProductGroupDataAdapter.Fill
		If Me.FillByProductGroupID(dataSet, productGroupID) Then
		Else
			Throw New ProductGroupNotFoundException(String.Format(CultureInfo.InvariantCulture, Me.resourceManager.GetString("inex"), "ProductGroup"))
		End If

		Return 0
	End Function

	Public Overridable Function Fill(ByVal dataSet As ProductGroupDataSet) As Integer Implements IProductGroupDataAdapter.Fill
		' The parameter value is parsed through its text, e.g. a value of 7 loads group 7; a value
		' that is not numeric makes Integer.Parse throw.
		If Not fillDataParameters Is Nothing Then
			Me.Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString()))
		Else
			Try
				Me.InitializeMembers()

				Me.ProductGroupSet = dataSet
				' Start row 0 with maxRows -1 selects every row with no TOP clause and no row
				' limit.
				Me.LoadChildProductgroup(0, -1)
				dataSet.AcceptChanges()
			Finally
				Me.Cleanup()
			End Try
		End If

		Return 0
	End Function

	''' <summary>
	''' A DataSet of another type is filled through a new typed set that is then merged into it;
	''' TryCast gives Nothing in that case.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IProductGroupDataAdapter.Fill
		Me.ProductGroupSet = TryCast(dataSet, ProductGroupDataSet)
		If Not ProductGroupSet Is Nothing Then
			Return Me.Fill(ProductGroupSet)
		Else
			ProductGroupSet = New ProductGroupDataSet()
			Me.Fill(ProductGroupSet)
			dataSet.Merge(ProductGroupSet)
			Return 0
		End If
	End Function

	''' <summary>
	''' Loads at most maxRows rows ordered by ID after skipping startRow rows, e.g. startRow 20 and
	''' maxRows 10 loads the 21st to 30th IDs.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As ProductGroupDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer Implements IProductGroupDataAdapter.FillPage
		Me.InitializeMembers()

		Me.ProductGroupSet = dataSet
		Try
			Me.LoadChildProductgroup(startRow, maxRows)
			dataSet.AcceptChanges()
		Finally
			Me.Cleanup()
		End Try

		Return 0
	End Function

	Public Overridable Function GetRecordCount() As Integer Implements IProductGroupDataAdapter.GetRecordCount
		Me.InitializeMembers()

		Try
			Return Me.GetInternalRecordCount()
		Finally
			Me.Cleanup()
		End Try
	End Function

	''' <summary>
	''' Counts with NOLOCK on a read-only connection, and a NULL count is read as 0.
	''' </summary>
	Private Function GetInternalRecordCount() As Integer
		Me.connProductGroupSelect1 = Me.dsDefault.GetReadOnlyConnection()
		Me.cmProductGroupSelect1 = Me.connProductGroupSelect1.GetCommand("SELECT COUNT(*) FROM [ProductGroup] (NOLOCK) ", False)
		Me.ProductGroupSelect1 = Me.cmProductGroupSelect1.FetchData()
		Dim count As Integer
		If Me.ProductGroupSelect1.IsDBNull(0) Then
			count = 0
		Else
			count = Me.ProductGroupSelect1.GetInt32(0)
		End If
		Me.ProductGroupSelect1.Close()
		Me.dsDefault.CloseConnection(Me.connProductGroupSelect1)
		Return count
	End Function


	''' <summary>
	''' Creates the single Int parameter only once, and callers set its Value so that Fill(dataSet)
	''' loads that one ID.
	''' </summary>
	Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
		If (fillDataParameters Is Nothing) Then
			Dim param0 As New SqlParameter("ProductGroupID", SqlDbType.Int)
			fillDataParameters = New SqlParameter() {param0}
		End If
		Return fillDataParameters
	End Function

	Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements IDataAdapter.Update, IProductGroupDataAdapter.Update
		Me.InitializeMembers()

		Try
			' The connection joins the current transaction, and if the cast throws, Cleanup runs
			' before the exception is rethrown.
			Me.connDefault = Me.dsDefault.GetReadWriteConnection(daCurrentTransaction)

			Me.ProductGroupSet = CType(dataSet, ProductGroupDataSet)
		Catch
			Me.Cleanup()
			Throw
		End Try
		' CType turns a Nothing dataset into Nothing, which ends in the ArgumentException below.
		If Not ProductGroupSet Is Nothing Then
			Try
				Me.connDefault.BeginTransaction()

				' Rows are written in table order, and rows with no pending change are skipped.
				For Each rowProductGroup As ProductGroupDataSet.ProductGroupRow In Me.ProductGroupSet.ProductGroup
					Me.rowProductGroup = rowProductGroup
					If Deklarit.Data.Helpers.IsRowChanged(Me.rowProductGroup) Then
						' Has to run before the write because it sets Gx_mode, the original values
						' and the delete flag the branches below depend on.
						Me.ReadRowProductgroup()
						If Me.rowProductGroup.RowState = DataRowState.Added Then
							Me.InsertProductgroup()
						Else
							If Me._Gxremove Then
								Me.Delete()
							Else
								Me.UpdateProductgroup()
							End If
						End If
					End If
				Next

				' Changes are accepted only after every changed row has been written and the
				' transaction committed. Any exception from a statement, an event handler or the
				' commit rolls back the whole batch and leaves the row states as they were.
				Me.connDefault.Commit()
				dataSet.AcceptChanges()
			Catch ex As System.Exception
				Me.connDefault.Rollback()
				Throw
			Finally
				Me.Cleanup()
			End Try
		Else
			Me.Cleanup()
			' The message text comes from the shared resource manager.
			Throw New ArgumentException(Me.resourceManager.GetString("nulldset"))
		End If

		Return 0
	End Function

	''' <summary>
	''' A key with no matching row leaves the table unchanged.
	''' </summary>
	Private Sub LoadTableProductgroup()
		Me.GetByPrimaryKey()
		If Me.RcdFound37 = 1 Then
			Me.AddRowProductgroup()
		End If
	End Sub

	Private Sub LoadRowProductgroup()
		Me.AddRowProductgroup()
	End Sub

	''' <summary>
	''' Modified and deleted rows have an Original version to compare against; added rows have none,
	''' so their current values are used.
	''' </summary>
	Private Sub ReadRowProductgroup()
		Me.Gx_mode = Deklarit.Utils.Mode.FromRowState(Me.rowProductGroup.RowState)
		If Me.rowProductGroup.RowState <> DataRowState.Added Then
			Me.m__ProductGroupDescriptionOriginal = Me.rowProductGroup("ProductGroupDescription", DataRowVersion.Original)
			Me.m__ProductGroupActiveOriginal = Me.rowProductGroup("ProductGroupActive", DataRowVersion.Original)
		Else
			Me.m__ProductGroupDescriptionOriginal = Me.rowProductGroup("ProductGroupDescription")
			Me.m__ProductGroupActiveOriginal = Me.rowProductGroup("ProductGroupActive")
		End If
		Me._Gxremove = CBool(Me.rowProductGroup.RowState = DataRowState.Deleted)
		If Me._Gxremove Then
			' A deleted row's current values cannot be read, so later steps such as reading
			' ProductGroupID use this copy of its original values.
			Me.rowProductGroup = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(Me.rowProductGroup), ProductGroupDataSet.ProductGroupRow)
		End If
	End Sub

	''' <summary>
	''' Reads with NOLOCK on its own read-only connection and copies the columns over the working
	''' row when found, setting RcdFound37 to 1 or 0.
	''' </summary>
	Private Sub GetByPrimaryKey()
		Dim connReader As System.Data.IDataReader
		Dim cmReader As Deklarit.Data.ReadOnlyCommand

		Dim connProductGroupSelect2 As Deklarit.Data.ReadOnlyConnection = Me.dsDefault.GetReadOnlyConnection()
		cmReader = connProductGroupSelect2.GetCommand("SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] (NOLOCK) WHERE [ProductGroupID] = @ProductGroupID ", False)
		' Parameters are added only when the command has none, so a command returned with
		' parameters already in place is used as it is.
		If cmReader.IDbCommand.Parameters.Count = 0 Then
			cmReader.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupID", SqlDbType.Int))
		End If
		cmReader.SetParameter(0, Me.rowProductGroup("ProductGroupID"))

		' Execute SELECT STATEMENT
		connReader = cmReader.FetchData()

		If cmReader.HasMoreRows Then
			Me.RcdFound37 = 1
			Me.rowProductGroup("ProductGroupID") = Me.dsDefault.Db.GetInt32(connReader, 0)
			Me.rowProductGroup("ProductGroupDescription") = Me.dsDefault.Db.GetString(connReader, 1)
			Me.rowProductGroup("ProductGroupActive") = Me.dsDefault.Db.GetBoolean(connReader, 2)

			Me.sMode37 = Me.Gx_mode
			Me.Gx_mode = StatementType.Select
			Me.Gx_mode = Me.sMode37
		Else
			Me.RcdFound37 = 0
		End If

		connReader.Close()
		Me.dsDefault.CloseConnection(connProductGroupSelect2)
	End Sub

	''' <summary>
	''' Inserts skip this check. Otherwise the row is re-read with UPDLOCK inside the write
	''' transaction, so it stays locked until commit. For example, if the description was read as A
	''' and the database now holds B, ProductGroupDataChangedException is thrown.
	''' </summary>
	Private Sub CheckOptimisticConcurrencyProductgroup()
		If Me.Gx_mode = StatementType.Insert Then
			'Do nothing
		Else
			Dim connReader As System.Data.IDataReader
			Dim cmReader As Deklarit.Data.ReadWriteCommand

			cmReader = Me.connDefault.GetCommand("SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] (UPDLOCK) WHERE [ProductGroupID] = @ProductGroupID ", False)
			If cmReader.IDbCommand.Parameters.Count = 0 Then
				cmReader.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupID", SqlDbType.Int))
			End If
			cmReader.SetParameter(0, Me.rowProductGroup("ProductGroupID"))

			' Execute SELECT STATEMENT
			connReader = cmReader.FetchData()

			' A lock reported by the command is raised as ProductGroupDataLockedException before
			' any value is compared.
			If cmReader.Locked Then
				connReader.Close()
				Throw New ProductGroupDataLockedException(String.Format(CultureInfo.InvariantCulture, Me.resourceManager.GetString("lock"), "ProductGroup"))
			End If
			' Also fails when the row no longer exists, because HasMoreRows is checked first.
			If Not (cmReader.HasMoreRows AndAlso StringUtil.ObjectStringEquals(Me.m__ProductGroupDescriptionOriginal, Me.dsDefault.Db.GetString(connReader, 1)) AndAlso Me.m__ProductGroupActiveOriginal.Equals(Me.dsDefault.Db.GetBoolean(connReader, 2))) Then
				connReader.Close()
				Throw New ProductGroupDataChangedException(String.Format(CultureInfo.InvariantCulture, Me.resourceManager.GetString("waschg"), "ProductGroup"))
			End If

			connReader.Close()

		End If
	End Sub

	''' <summary>
	''' Runs the check, raises Updating, then inserts the row and reads back its identity in the
	''' same batch.
	''' </summary>
	Private Sub InsertProductgroup()
		Me.CheckOptimisticConcurrencyProductgroup()
		Me.AfterConfirmProductgroup()

		Dim connReader As System.Data.IDataReader
		Dim cmReader As Deklarit.Data.ReadWriteCommand

		cmReader = Me.connDefault.GetCommand("INSERT INTO [ProductGroup] ([ProductGroupDescription], [ProductGroupActive]) VALUES (@ProductGroupDescription, @ProductGroupActive); SELECT SCOPE_IDENTITY()", False)

		If cmReader.IDbCommand.Parameters.Count = 0 Then
			cmReader.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupDescription", SqlDbType.VarChar, 200))
			cmReader.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupActive", SqlDbType.Bit))
		End If

		cmReader.SetParameter(0, Me.rowProductGroup("ProductGroupDescription"))
		cmReader.SetParameter(1, Me.rowProductGroup("ProductGroupActive"))

		' Execute INSERT STATEMENT
		connReader = cmReader.FetchData()

		' SCOPE_IDENTITY returns a numeric value, so it is read as Decimal and converted; writing
		' it into the row gives the caller the new key.
		Me.rowProductGroup.ProductGroupID = Convert.ToInt32(connReader.GetDecimal(0))
		connReader.Close()
		If cmReader.DupKey Then
		End If
		' Raised inside the open transaction, after the key has been written into the row.
		OnProductGroupUpdated(New ProductGroupEventArgs(Me.rowProductGroup, StatementType.Insert))

		Me.EndLevelProductgroup()
	End Sub

	''' <summary>
	''' Handlers of the Updating event run before the parameters are read, so any values they change
	''' on the row are the ones saved.
	''' </summary>
	Private Sub UpdateProductgroup()
		Me.CheckOptimisticConcurrencyProductgroup()
		Me.AfterConfirmProductgroup()

		Dim cmUpdate As Deklarit.Data.ReadWriteCommand
		cmUpdate = Me.connDefault.GetCommand("UPDATE [ProductGroup] SET [ProductGroupDescription]=@ProductGroupDescription, [ProductGroupActive]=@ProductGroupActive  WHERE [ProductGroupID] = @ProductGroupID", False)

		If cmUpdate.IDbCommand.Parameters.Count = 0 Then
			cmUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupDescription", SqlDbType.VarChar, 200))
			cmUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupActive", SqlDbType.Bit))
			cmUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupID", SqlDbType.Int))
		End If
		cmUpdate.SetParameter(0, Me.rowProductGroup("ProductGroupDescription"))
		cmUpdate.SetParameter(1, Me.rowProductGroup("ProductGroupActive"))
		cmUpdate.SetParameter(2, Me.rowProductGroup("ProductGroupID"))

		' Execute UPDATE STATEMENT
		cmUpdate.ExecuteStmt()
		OnProductGroupUpdated(New ProductGroupEventArgs(Me.rowProductGroup, StatementType.Update))

		Me.EndLevelProductgroup()
	End Sub

	Private Sub Delete()
		' Set before the check, so the concurrency test runs for deletes too.
		Me.Gx_mode = StatementType.Delete
		Me.CheckOptimisticConcurrencyProductgroup()
		Me.AfterConfirmProductgroup()

		Dim cmUpdate As Deklarit.Data.ReadWriteCommand
		cmUpdate = Me.connDefault.GetCommand("DELETE FROM [ProductGroup]  WHERE [ProductGroupID] = @ProductGroupID", False)
		If cmUpdate.IDbCommand.Parameters.Count = 0 Then
			cmUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupID", SqlDbType.Int))
		End If

		' A reference violation is flagged on the command as ForeignKeyError and then handled by
		' CheckDeleteErrorsProductgroup.
		cmUpdate.ErrorMask = ErrorMask.DELETE_REFERENCE
		cmUpdate.SetParameter(0, Me.rowProductGroup("ProductGroupID"))
		cmUpdate.ExecuteStmt()
		If cmUpdate.ForeignKeyError Then
			Me.CheckDeleteErrorsProductgroup()
		End If

		OnProductGroupUpdated(New ProductGroupEventArgs(Me.rowProductGroup, StatementType.Delete))

		' Acts on the copy made in ReadRowProductgroup, not on the row still in the dataset.
		Me.rowProductGroup.Delete()
		Me.sMode37 = Me.Gx_mode
		Me.Gx_mode = StatementType.Delete

		Me.EndLevelProductgroup()
		Me.Gx_mode = Me.sMode37
	End Sub

	''' <summary>
	''' Any Product row still using this group ID gives ProductInvalidDeleteException, and the
	''' connection is closed on both paths.
	''' </summary>
	Private Sub CheckDeleteErrorsProductgroup()
		Dim connReader As System.Data.IDataReader
		Dim cmReader As Deklarit.Data.ReadOnlyCommand

		Dim connProductSelect5 As Deklarit.Data.ReadOnlyConnection = Me.dsDefault.GetReadOnlyConnection()
		cmReader = connProductSelect5.GetCommand("SELECT [ProductID] FROM [Product] (NOLOCK) WHERE [ProductGroupID] = @ProductGroupID ", False)
		If cmReader.IDbCommand.Parameters.Count = 0 Then
			cmReader.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupID", SqlDbType.Int))
		End If
		cmReader.SetParameter(0, Me.rowProductGroup("ProductGroupID"))

		' Execute SELECT STATEMENT
		connReader = cmReader.FetchData()

		If cmReader.HasMoreRows Then
			connReader.Close()
			Me.dsDefault.CloseConnection(connProductSelect5)
			Throw New ProductGroupDataAdapter.ProductInvalidDeleteException(String.Format(Me.resourceManager.GetString("del"), "Product"))
		End If

		connReader.Close()
		Me.dsDefault.CloseConnection(connProductSelect5)
	End Sub

	Private Sub EndLevelProductgroup()
		If Me.Gx_mode = StatementType.Insert Then
			'Do nothing
		End If
	End Sub

	''' <summary>
	''' Picks one of three queries. A negative maxRows selects all rows. Start row 0 uses TOP
	''' maxRows. Otherwise the query keeps the first maxRows IDs left after removing the first
	''' startRow IDs: startRow 20 with maxRows 10 drops the lowest 20 IDs, takes the next 10, then
	''' reads their columns ordered by ID.
	''' </summary>
	Private Sub ScanStartProductgroup(ByVal startRow As Int32, ByVal maxRows As Int32)
		connProductGroupSelect4 = Me.dsDefault.GetReadOnlyConnection()

		If maxRows >= 0 Then
			If startRow = 0 Then
				Me.scmdbuf = "SELECT TOP " & maxRows.ToString() & "  [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] (NOLOCK) ORDER BY [ProductGroupID]"
			Else
				Me.scmdbuf = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] (NOLOCK) " + "WHERE [ProductGroupID] IN ( " + "SELECT TOP " & maxRows.ToString() & " [ProductGroupID]  " + "FROM [ProductGroup] (NOLOCK) " + "WHERE [ProductGroupID] NOT IN ( " + "SELECT TOP " & startRow.ToString() & " [ProductGroupID]  " + "FROM [ProductGroup] (NOLOCK) " + "ORDER BY [ProductGroupID]" + ") " + "ORDER BY [ProductGroupID]" + ") " + "ORDER BY [ProductGroupID]"
			End If
		Else
			Me.scmdbuf = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] (NOLOCK) ORDER BY [ProductGroupID] "
		End If

		Me.cmProductGroupSelect4 = connProductGroupSelect4.GetCommand(scmdbuf, False)

		' Execute SELECT STATEMENT
		Me.ProductGroupSelect4 = Me.cmProductGroupSelect4.FetchData()

		' ScanLoadProductgroup sets this to 1 if the reader is already on a first row.
		Me.RcdFound37 = 0
		Me.ScanLoadProductgroup()
	End Sub

	''' <summary>
	''' Moves the reader forward and stores whether a row was read, which ScanLoadProductgroup then
	''' checks.
	''' </summary>
	Private Sub ScanNextProductgroup()
		Me.cmProductGroupSelect4.HasMoreRows = Me.ProductGroupSelect4.Read()
		Me.RcdFound37 = 0
		Me.ScanLoadProductgroup()
	End Sub

	''' <summary>
	''' Writes into whatever rowProductGroup is, so a fresh row must be created first or the
	''' previous row would be overwritten.
	''' </summary>
	Private Sub ScanLoadProductgroup()
		Me.Gx_mode = StatementType.Select
		If Me.cmProductGroupSelect4.HasMoreRows Then
			Me.RcdFound37 = 1
			Me.rowProductGroup("ProductGroupID") = Me.dsDefault.Db.GetInt32(Me.ProductGroupSelect4, 0)
			Me.rowProductGroup("ProductGroupDescription") = Me.dsDefault.Db.GetString(Me.ProductGroupSelect4, 1)
			Me.rowProductGroup("ProductGroupActive") = Me.dsDefault.Db.GetBoolean(Me.ProductGroupSelect4, 2)
		End If
	End Sub

	''' <summary>
	''' Runs once per scan, including when no row was found.
	''' </summary>
	Private Sub ScanEndProductgroup()
		Me.ProductGroupSelect4.Close()
		Me.dsDefault.CloseConnection(Me.connProductGroupSelect4)
	End Sub

	''' <summary>
	''' Raised after the concurrency check and before the statement's parameters are read.
	''' </summary>
	Private Sub AfterConfirmProductgroup()
		'Occurs before changes are saved to the db.
		OnProductGroupUpdating(New ProductGroupEventArgs(Me.rowProductGroup, Me.Gx_mode))
	End Sub

	Private Sub CreateNewRowProductgroup()
		Me.rowProductGroup = Me.ProductGroupSet.ProductGroup.NewProductGroupRow()

	End Sub

	''' <summary>
	''' A blank row has to exist before the scan starts, since the first row is loaded straight into
	''' it.
	''' </summary>
	Private Sub LoadChildProductgroup(ByVal startRow As Int32, ByVal maxRows As Int32)
		Me.CreateNewRowProductgroup()
		Me.ScanStartProductgroup(startRow, maxRows)
		'  Load the data inside the clientside dataset.
		Me.LoadDataProductgroup(maxRows)
	End Sub

	''' <summary>
	''' Data loading is suspended around the loop, and count is compared before each add, so maxRows
	''' 2 over 5 rows adds exactly 2. A maxRows of -1 never equals count, so every row is added. The
	''' blank row made after the last add is never attached.
	''' </summary>
	Private Sub LoadDataProductgroup(ByVal maxRows As Int32)
		Me.ProductGroupSet.ProductGroup.BeginLoadData()
		Dim count As Integer = 0
		If Me.RcdFound37 <> 0 Then
			Me.ScanLoadProductgroup()
			Do
				If count = maxRows Then Exit Do
				count = count + 1
				Me.LoadRowProductgroup()
				Me.CreateNewRowProductgroup()
				Me.ScanNextProductgroup()
			Loop While Me.RcdFound37 <> 0
		End If
		Me.ScanEndProductgroup()
		Me.ProductGroupSet.ProductGroup.EndLoadData()
	End Sub

	Private Sub AddRowProductgroup()
		Me.ProductGroupSet.ProductGroup.AddProductGroupRow(Me.rowProductGroup)
	End Sub

	''' <summary>
	''' Carries the affected row and the statement type to both events, and Row can be replaced by a
	''' handler.
	''' </summary>
	Public Class ProductGroupEventArgs
		Inherits System.EventArgs

		Public _statementType As System.Data.StatementType
		Public _dataRow As ProductGroupDataSet.ProductGroupRow

		Public Sub New(ByVal row As ProductGroupDataSet.ProductGroupRow, ByVal statementType As System.Data.StatementType)
			Me._dataRow = row
			Me._statementType = statementType
		End Sub

		Public ReadOnly Property StatementType() As System.Data.StatementType
			Get
				Return Me._statementType
			End Get
		End Property

		Public Property Row() As ProductGroupDataSet.ProductGroupRow
			Get
				Return Me._dataRow
			End Get
			Set
				Me._dataRow = Value
			End Set
		End Property
	End Class

	''' <summary>
	''' Raised after each insert, update or delete statement, before the commit.
	''' </summary>
	Public Event ProductGroupUpdated As ProductGroupUpdateEventHandler

	Private Sub OnProductGroupUpdated(ByVal e As ProductGroupEventArgs)
		RaiseEvent ProductGroupUpdated(Me, e)
	End Sub

	''' <summary>
	''' Raised before each write statement, with the row and mode about to be used.
	''' </summary>
	Public Event ProductGroupUpdating As ProductGroupUpdateEventHandler

	Private Sub OnProductGroupUpdating(ByVal e As ProductGroupEventArgs)
		RaiseEvent ProductGroupUpdating(Me, e)
	End Sub

	Public Delegate Sub ProductGroupUpdateEventHandler(ByVal sender As Object, ByVal e As ProductGroupEventArgs)

	''' <summary>
	''' Disposes only the DataStore, and the next public call builds a new one, so the adapter can
	''' be reused.
	''' </summary>
	Protected Sub Cleanup()
		Me.dsDefault.Dispose()
	End Sub

	''' <summary>
	''' The original-value placeholders are plain objects that compare equal to no column value. A
	''' missing or finished transaction is replaced by the one stored in a named thread data slot.
	''' </summary>
	Private Sub Initialize()
		resourceManager = Deklarit.Utils.ResourceManager.Instance
		RcdFound37 = 0
		_Gxremove = False
		m__ProductGroupDescriptionOriginal = New Object()
		m__ProductGroupActiveOriginal = New Object()
		scmdbuf = ""
		If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
			Me.Transaction = CType(Threading.Thread.GetData(Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), Data.IDbTransaction)
		End If
	End Sub

	''' <summary>
	''' The protected constructor lets the exception be deserialized, as it also does in the three
	''' exception classes below.
	''' </summary>
	<Serializable()> _
	Public Class ProductGroupNotFoundException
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

	<Serializable()> _
	Public Class ProductGroupDataLockedException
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

	<Serializable()> _
	Public Class ProductGroupDataChangedException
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

	''' <summary>
	''' Thrown when referencing Product rows block a delete.
	''' </summary>
	<Serializable()> _
	Public Class ProductInvalidDeleteException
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

End Class
