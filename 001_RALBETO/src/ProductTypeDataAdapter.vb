' Loads, pages, counts and saves rows of a ProductType table, holding an identity key and a name,
' between SQL Server and a typed ProductTypeDataSet through a Deklarit DataStore. Each public
' entry point first calls InitializeMembers to build a new DataStore and reset per-call state, and
' then disposes that store through Cleanup in a Finally block. The private methods pass data
' through shared fields, mainly rowProductType, RcdFound3 and Gx_mode, so the order in which they
' are called matters. Update writes every changed row in one transaction. Before each update or
' delete, it checks the stored name under an update lock, and it raises ProductTypeUpdating before
' each statement and ProductTypeUpdated after it. ProductTypeDataReader returns a forward-only
' reader over the same table and keeps its connection until it is disposed.
Imports System.Data.SqlClient
Imports System.Globalization
Imports Deklarit.Data
Imports System.Threading
Imports System.Resources
Imports System.Runtime.Serialization

''' <summary>
''' Its fields carry per-call state between private methods, so each public call resets them through
''' InitializeMembers before using them.
''' </summary>
Public Class ProductTypeDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter
	Implements IProductTypeDataAdapter
	''' <summary>
	''' Sets up no state here; each public method calls InitializeMembers itself.
	''' </summary>
	Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Initialize runs before the DataStore is built, so Transaction is resolved first. The empty
	''' ProductTypeSet made here is replaced by the caller's set in every caller except
	''' GetRecordCount.
	''' </summary>
	Private Sub InitializeMembers()
		ProductTypeSet = New ProductTypeDataSet()
		Initialize
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
	End Sub

	''' <summary>
	''' If this is left Nothing, or its connection is Nothing, Initialize replaces it with whatever
	''' transaction is stored in this thread's "_Deklarit_Transaction" data slot. Update passes it
	''' to GetReadWriteConnection.
	''' </summary>
	Public Property Transaction() As IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set
			daCurrentTransaction = Value
		End Set
	End Property

	''' <summary>
	''' The getter always returns Passthrough and the setter discards its value, so this setting
	''' cannot be changed.
	''' </summary>
	Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
		Get
			return System.Data.MissingMappingAction.Passthrough
		End Get
		Set (ByVal Value As MissingMappingAction)
		End Set
	End Property

	''' <summary>
	''' The getter always returns Ignore and the setter discards its value.
	''' </summary>
	Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
		Get
			return System.Data.MissingSchemaAction.Ignore
		End Get
		Set (ByVal Value As MissingSchemaAction)
		End Set
	End Property

	''' <summary>
	''' Each call returns a new empty collection, so mappings added to it are not kept.
	''' </summary>
	Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
		Get
			return new System.Data.Common.DataTableMappingCollection
		End Get
	End Property

	''' <summary>
	''' Runs no query and ignores schemaType. It copies the set's existing tables into an array of
	''' the same length, so an empty set gives a zero-length array.
	''' </summary>
	Public Overridable Function FillSchema(dataSet As DataSet, schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
		Dim oSchemaTable()  As DataTable = New DataTable(dataSet.Tables.Count - 1) {}
		dataSet.Tables.CopyTo(oSchemaTable, 0)
		return oSchemaTable
	End Function

	''' <summary>
	''' Reads the key from the record and delegates to Fill by ID, so a missing row throws
	''' ProductTypeNotFoundException and a DBNull key fails the Integer conversion.
	''' </summary>
	Public Overridable Overloads Function Fill(dataSet As ProductTypeDataSet, dataRecord As IDataRecord) As Integer
		Return Fill(dataSet, CType(dataRecord("ProductTypeID"), Integer))
	End Function

	Public Overridable Overloads Function Fill(dataSet As ProductTypeDataSet, dataRecord As DataRow) As Integer
		Return Fill(dataSet, CType(dataRecord("ProductTypeID"), Integer))
	End Function

	''' <summary>
	''' Builds a row holding only the key; GetByPrimaryKey fills it and LoadTableProducttype adds it
	''' only when it is found. RcdFound3 is a field, so it still holds the lookup result after
	''' Cleanup. AcceptChanges marks every pending change in the whole set as unchanged, not only
	''' the loaded row.
	''' </summary>
	Public Overridable Overloads Function FillByProductTypeID(dataSet As ProductTypeDataSet, productTypeID As Integer) As Boolean Implements IProductTypeDataAdapter.FillByProductTypeID
		Call InitializeMembers()
		ProductTypeSet = dataSet
		rowProductType = dataSet.ProductType.NewProductTypeRow()
		rowProductType.ProductTypeID = productTypeID
		Try
			LoadTableProducttype
			dataSet.AcceptChanges
		Finally
			Call Cleanup()
		End Try
		If (RcdFound3 = 0)
			Return False
		Else
			Return True
		End If
	End Function

	''' <summary>
	''' Turns a False lookup into an exception whose text is the "inex" resource formatted with
	''' "ProductType". On success it returns 0, not a row count.
	''' </summary>
	Public Overridable Overloads Function Fill(dataSet As ProductTypeDataSet, productTypeID As Integer) As Integer Implements IProductTypeDataAdapter.Fill
		If Not FillByProductTypeID(dataSet, productTypeID) Then
			Throw New ProductTypeNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "ProductType"))
		End If
		Return 0
	End Function

	''' <summary>
	''' While GetFillParameters has never been called, fillDataParameters is Nothing and every row
	''' loads (a maxRows of -1 means no limit). After that call, only the row whose ID is parameter
	''' 0's value loads, so the caller must set that value to integer text first.
	''' </summary>
	Public Overridable Overloads Function Fill(dataSet As ProductTypeDataSet) As Integer Implements IProductTypeDataAdapter.Fill
		If (fillDataParameters Is Nothing) Then
			Try
				Call InitializeMembers()
				ProductTypeSet = dataSet
				LoadChildProducttype(0, -1)
				dataSet.AcceptChanges
			Finally
				Call Cleanup()
			End Try
		Else
			Fill(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString()))
		End If
		Return 0
	End Function

	Public Overridable Overloads Function Fill(dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IProductTypeDataAdapter.Fill
		' A DataSet of any other type gives Nothing here and is filled through a typed set it merges.
		ProductTypeSet = TryCast(dataSet, ProductTypeDataSet)
		' Merge adds the ProductType table to the caller's set, creating the table when it is
		' absent.
		If Not ProductTypeSet Is Nothing Then
			Return Fill(ProductTypeSet)
		Else
			ProductTypeSet = New ProductTypeDataSet()
			Fill(ProductTypeSet)
			dataSet.Merge(ProductTypeSet)
			Return 0
		End If
	End Function

	''' <summary>
	''' startRow is the number of rows skipped in ProductTypeID order, and maxRows caps the number
	''' of rows loaded. For example, startRow 20 with maxRows 10 loads the 21st to 30th IDs. A
	''' negative maxRows loads every row and ignores startRow. Rows are added to those already in
	''' the table.
	''' </summary>
	Public Overridable Function FillPage(dataSet As ProductTypeDataSet, startRow As Integer, maxRows As Integer) As Integer Implements IProductTypeDataAdapter.FillPage
		Call InitializeMembers()
		ProductTypeSet = dataSet
		Try
			LoadChildProducttype(startRow, maxRows)
			dataSet.AcceptChanges
		Finally
			Call Cleanup()
		End Try
		Return 0
	End Function

	''' <summary>
	''' Counts every row, using its own read-only connection from the new DataStore.
	''' </summary>
	Public Overridable Function GetRecordCount() As Integer Implements IProductTypeDataAdapter.GetRecordCount
		Call InitializeMembers()
		Try
			Return GetInternalRecordCount()
		Finally
			Call Cleanup()
		End Try
	End Function

	''' <summary>
	''' The reader is closed before its connection, and a NULL count is read as 0.
	''' </summary>
	Private Function GetInternalRecordCount() As Integer
		Dim returnValue As Integer
		connProductTypeSelect1 = dsDefault.GetReadOnlyConnection
		cmProductTypeSelect1 = connProductTypeSelect1.GetCommand("SELECT COUNT(*) FROM [ProductType] (NOLOCK) ", False)
		ProductTypeSelect1 = cmProductTypeSelect1.FetchData
		If ProductTypeSelect1.IsDBNull(0) Then
			returnValue = 0
		Else
			returnValue = ProductTypeSelect1.GetInt32(0)
		End If
		ProductTypeSelect1.Close
		Call dsDefault.CloseConnection(connProductTypeSelect1)
		Return returnValue
	End Function

	''' <summary>
	''' Creates the parameter array once and returns the same array afterwards. Creating it switches
	''' Fill(dataSet) from loading every row to loading one row by ID.
	''' </summary>
	Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
		If fillDataParameters Is Nothing Then
			Dim parameter0 as SqlParameter = new SqlParameter("ProductTypeID", SqlDbType.Int)
			fillDataParameters = new SqlParameter() {parameter0}
		End If
		Return fillDataParameters
	End Function

	''' <summary>
	''' A set of any other type fails the CType conversion; the connection store is then cleaned up
	''' and the exception rethrown. A Nothing set reaches the Else branch and raises
	''' ArgumentException. Every changed row is written in one transaction, and any exception rolls
	''' it back and is rethrown. AcceptChanges runs only after Commit, so after a failure the rows
	''' keep their Added, Modified and Deleted states. The method always returns 0.
	''' </summary>
	Public Overridable Function Update(dataSet As DataSet) As Integer Implements IDataAdapter.Update, IProductTypeDataAdapter.Update
		Dim rowProductType As ProductTypeDataSet.ProductTypeRow
		Call InitializeMembers()
		Try
			connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
			ProductTypeSet = CType(dataSet, ProductTypeDataSet)
		Catch
			Call Cleanup()
			Throw
		End Try
		If Not ProductTypeSet Is Nothing Then
			Dim rowProductEnumerator as IEnumerator = Nothing
			Try
				connDefault.BeginTransaction
				Try 
					rowProductEnumerator = ProductTypeSet.ProductType.GetEnumerator
					While rowProductEnumerator.MoveNext
						rowProductType = CType(rowProductEnumerator.Current, ProductTypeDataSet.ProductTypeRow)
						' Every private write method reads the shared field, so it must be set
						' before ReadRowProducttype.
						Me.rowProductType = rowProductType
						If Helpers.IsRowChanged(Me.rowProductType) Then
							ReadRowProducttype
							' Added rows are inserted. Of the other rows, those that
							' ReadRowProducttype flagged through _Gxremove as Deleted are deleted,
							' and the rest are updated.
							If (Me.rowProductType.RowState = DataRowState.Added) Then
								InsertProducttype
							Else
								If (Me._Gxremove) Then
									Delete
								Else
									UpdateProducttype
								End If
							End If
						End If
					End While
				Finally
					' Disposes the enumerator even when a write throws, before the outer Catch
					' rolls back.
					If TypeOf rowProductEnumerator is IDisposable
						Call TryCast(rowProductEnumerator, IDisposable).Dispose()
					End If
				End Try
				connDefault.Commit
				dataSet.AcceptChanges
			Catch varException As Exception
				connDefault.Rollback
				Throw
			Finally
				Call Cleanup()
			End Try
		Else
			Call Cleanup()
			Throw New ArgumentException(resourceManager.GetString("nulldset"))
		End If
		Return 0
	End Function

	''' <summary>
	''' A missing ID leaves the table unchanged, because the row is only added when RcdFound3 is 1.
	''' </summary>
	Private Sub LoadTableProducttype()
		Call GetByPrimaryKey
		If (RcdFound3 = 1) Then
			AddRowProducttype
		End If
	End Sub

	Private Sub LoadRowProducttype()
		AddRowProducttype
	End Sub

	''' <summary>
	''' Saves the name that the concurrency check compares with the database. Added rows have no
	''' Original version, so their current value is used. A deleted row's current values cannot be
	''' read, so the shared field is replaced by a copy built by CloneOriginalDataRow, which Delete
	''' then works on.
	''' </summary>
	Private Sub ReadRowProducttype()
		Gx_mode = Deklarit.Utils.Mode.FromRowState(rowProductType.RowState)
		If (rowProductType.RowState <> DataRowState.Added) Then
			m__ProductTypeOriginal = rowProductType("ProductType", DataRowVersion.Original)
		Else
			m__ProductTypeOriginal = rowProductType("ProductType")
		End If
		_Gxremove = (rowProductType.RowState = DataRowState.Deleted)
		If _Gxremove Then
			rowProductType = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowProductType), ProductTypeDataSet.ProductTypeRow)
		End If
	End Sub

	''' <summary>
	''' Uses its own read-only NOLOCK connection, separate from any write transaction. The parameter
	''' is added only when the command has none, so a command that already carries it does not get a
	''' duplicate.
	''' </summary>
	Private Sub GetByPrimaryKey()
		Dim dataReaderTemp As IDataReader
		Dim commandTemp As Deklarit.Data.ReadOnlyCommand
		Dim connTemp As Deklarit.Data.ReadOnlyConnection
		connTemp = dsDefault.GetReadOnlyConnection
		commandTemp = connTemp.GetCommand("SELECT [ProductTypeID], [ProductType] FROM [ProductType] (NOLOCK) WHERE [ProductTypeID] = @ProductTypeID ", False)
		If commandTemp.IDbCommand.Parameters.Count = 0 Then
			commandTemp.IDbCommand.Parameters.Add(new SqlParameter("@ProductTypeID", SqlDbType.Int))
		End If
		commandTemp.SetParameter(0, rowProductType("ProductTypeID"))
		dataReaderTemp = commandTemp.FetchData
		' On a match, both columns are copied into the detached shared row and RcdFound3 becomes
		' 1; otherwise it becomes 0.
		If commandTemp.HasMoreRows Then
			RcdFound3 = 1
			rowProductType("ProductTypeID") = dsDefault.Db.GetInt32(dataReaderTemp, 0)
			rowProductType("ProductType") = dsDefault.Db.GetString(dataReaderTemp, 1)
			sMode3 = Gx_mode
			Gx_mode = StatementType.Select
			Gx_mode = sMode3
		Else
			RcdFound3 = 0
		End If
		dataReaderTemp.Close
		Call dsDefault.CloseConnection(connTemp)
	End Sub

	''' <summary>
	''' Skipped for inserts. Otherwise it reads the row with UPDLOCK on the transaction's
	''' connection, so the row stays locked until Commit or Rollback. Only the name is compared. For
	''' example, if this row was loaded as "Tools" and someone else has since committed "Hardware",
	''' the comparison fails, ProductTypeDataChangedException is thrown and Update rolls back. A row
	''' that no longer exists fails the same way.
	''' </summary>
	Private Sub CheckOptimisticConcurrencyProducttype()
		If Gx_mode <> StatementType.Insert Then
			Dim dataReaderTemp1 As IDataReader
			Dim commandTemp2 As Deklarit.Data.ReadWriteCommand
			commandTemp2 = connDefault.GetCommand("SELECT [ProductTypeID], [ProductType] FROM [ProductType] (UPDLOCK) WHERE [ProductTypeID] = @ProductTypeID ", False)
			If commandTemp2.IDbCommand.Parameters.Count = 0 Then
				commandTemp2.IDbCommand.Parameters.Add(new SqlParameter("@ProductTypeID", SqlDbType.Int))
			End If
			commandTemp2.SetParameter(0, rowProductType("ProductTypeID"))
			dataReaderTemp1 = commandTemp2.FetchData
			If commandTemp2.Locked Then
				dataReaderTemp1.Close
				Throw New ProductTypeDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "ProductType"))
			End If
			If Not commandTemp2.HasMoreRows OrElse Not Deklarit.Utils.StringUtil.ObjectStringEquals(m__ProductTypeOriginal, dsDefault.Db.GetString(dataReaderTemp1, 1)) Then
				dataReaderTemp1.Close
				Throw New ProductTypeDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "ProductType"))
			End If
			dataReaderTemp1.Close
		End If
	End Sub

	''' <summary>
	''' Only the name is sent, and SCOPE_IDENTITY returns the key generated for this insert as a
	''' decimal. That key is converted to Int32 and written into the row, replacing the value the
	''' row held before, so the caller's row gets the database key. ProductTypeUpdating is raised
	''' before the parameter is set, so a handler's edits to the row's name are what get inserted.
	''' </summary>
	Private Sub InsertProducttype()
		Dim dataReaderTemp4 As IDataReader
		Dim commandTemp3 As Deklarit.Data.ReadWriteCommand
		Call CheckOptimisticConcurrencyProducttype
		Call AfterConfirmProducttype
		commandTemp3 = connDefault.GetCommand("INSERT INTO [ProductType] ([ProductType]) VALUES (@ProductType); SELECT SCOPE_IDENTITY()", False)
		If commandTemp3.IDbCommand.Parameters.Count = 0 Then
			commandTemp3.IDbCommand.Parameters.Add(new SqlParameter("@ProductType", SqlDbType.VarChar, 50))
		End If
		commandTemp3.SetParameter(0, rowProductType("ProductType"))
		dataReaderTemp4 = commandTemp3.FetchData
		rowProductType.ProductTypeID = Convert.ToInt32(dataReaderTemp4.GetDecimal(0))
		dataReaderTemp4.Close
		If commandTemp3.DupKey Then
		End If
		OnProductTypeUpdated(New ProductTypeEventArgs(rowProductType, StatementType.Insert))
		Call EndLevelProducttype
	End Sub

	''' <summary>
	''' The concurrency check first locks the row and confirms it is unchanged. The values written
	''' are read after ProductTypeUpdating, so a handler's edits are included.
	''' </summary>
	Private Sub UpdateProducttype()
		Dim commandTemp6 As Deklarit.Data.ReadWriteCommand
		Call CheckOptimisticConcurrencyProducttype
		Call AfterConfirmProducttype
		commandTemp6 = connDefault.GetCommand("UPDATE [ProductType] SET [ProductType]=@ProductType  WHERE [ProductTypeID] = @ProductTypeID", False)
		If commandTemp6.IDbCommand.Parameters.Count = 0 Then
			commandTemp6.IDbCommand.Parameters.Add(New SqlParameter("@ProductType", SqlDbType.VarChar, 50))
			commandTemp6.IDbCommand.Parameters.Add(New SqlParameter("@ProductTypeID", SqlDbType.Int))
		End If
		commandTemp6.SetParameter(0, rowProductType("ProductType"))
		commandTemp6.SetParameter(1, rowProductType("ProductTypeID"))
		commandTemp6.ExecuteStmt
		OnProductTypeUpdated(New ProductTypeEventArgs(rowProductType, StatementType.Update))
		Call EndLevelProducttype
	End Sub

	''' <summary>
	''' Gx_mode is set to Delete first so that the concurrency check runs, since it skips only
	''' Insert.
	''' </summary>
	Private Sub Delete()
		Dim commandTemp8 As Deklarit.Data.ReadWriteCommand
		Gx_mode = StatementType.Delete
		Call CheckOptimisticConcurrencyProducttype
		Call AfterConfirmProducttype
		commandTemp8 = connDefault.GetCommand("DELETE FROM [ProductType]  WHERE [ProductTypeID] = @ProductTypeID", False)
		If commandTemp8.IDbCommand.Parameters.Count = 0 Then
			commandTemp8.IDbCommand.Parameters.Add(new SqlParameter("@ProductTypeID", SqlDbType.Int))
		End If
		commandTemp8.ErrorMask = CType(2, ErrorMask)
		commandTemp8.SetParameter(0, rowProductType("ProductTypeID"))
		commandTemp8.ExecuteStmt
		' The extra query runs only when the delete failed on a foreign key, and it decides
		' whether to throw.
		If commandTemp8.ForeignKeyError Then
			Call CheckDeleteErrorsProducttype
		End If
		OnProductTypeUpdated(New ProductTypeEventArgs(rowProductType, StatementType.Delete))
		rowProductType.Delete
		sMode3 = Gx_mode
		Gx_mode = StatementType.Delete
		Call EndLevelProducttype
		Gx_mode = sMode3
	End Sub

	''' <summary>
	''' Looks for any Product row that still references this ID on a separate read-only NOLOCK
	''' connection. If it finds one, it throws ProductInvalidDeleteException naming "Product";
	''' otherwise it returns and Delete continues.
	''' </summary>
	Private Sub CheckDeleteErrorsProducttype()
		Dim dataReaderTemp10 As IDataReader
		Dim commandTemp9 As Deklarit.Data.ReadOnlyCommand
		Dim connTemp As Deklarit.Data.ReadOnlyConnection
		connTemp = dsDefault.GetReadOnlyConnection
		commandTemp9 = connTemp.GetCommand("SELECT [ProductID] FROM [Product] (NOLOCK) WHERE [ProductTypeID] = @ProductTypeID ", False)
		If commandTemp9.IDbCommand.Parameters.Count = 0 Then
			commandTemp9.IDbCommand.Parameters.Add(new SqlParameter("@ProductTypeID", SqlDbType.Int))
		End If
		commandTemp9.SetParameter(0, rowProductType("ProductTypeID"))
		dataReaderTemp10 = commandTemp9.FetchData
		If commandTemp9.HasMoreRows Then
			dataReaderTemp10.Close
			Call dsDefault.CloseConnection(connTemp)
			Throw New ProductInvalidDeleteException(String.Format(resourceManager.GetString("del"), "Product"))
		End If
		dataReaderTemp10.Close
		Call dsDefault.CloseConnection(connTemp)
	End Sub

	Private Sub EndLevelProducttype()
		If Gx_mode <> StatementType.Insert Then
		End If
	End Sub

	''' <summary>
	''' Builds one of three queries. With a negative maxRows it selects every row. With startRow 0
	''' it selects TOP maxRows. Otherwise the inner TOP startRow IDs are excluded by NOT IN and the
	''' next TOP maxRows IDs are taken, all in ID order. A maxRows of 0 gives TOP 0, which returns
	''' no rows. Only integer values are concatenated into the SQL text.
	''' </summary>
	Private Sub ScanStartProducttype(startRow As Integer, maxRows As Integer)
		connProductTypeSelect4 = dsDefault.GetReadOnlyConnection
		If maxRows >= 0
			If startRow = 0
				scmdbuf = "SELECT TOP " + maxRows.ToString + _
			 "  [ProductTypeID], [ProductType] FROM [ProductType] (NOLOCK) ORDER BY [ProductTypeID]" 
			Else
				scmdbuf = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] (NOLOCK) WHERE [ProductTypeID] IN ( SELECT TOP " + maxRows.ToString + _
			 " [ProductTypeID]  FROM [ProductType] (NOLOCK) WHERE [ProductTypeID] NOT IN ( SELECT TOP " + startRow.ToString + _
			 " [ProductTypeID]  FROM [ProductType] (NOLOCK) ORDER BY [ProductTypeID]) ORDER BY [ProductTypeID]) ORDER BY [ProductTypeID]" 
			End If
		Else
			scmdbuf = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] (NOLOCK) ORDER BY [ProductTypeID] " 
		End If
		cmProductTypeSelect4 = connProductTypeSelect4.GetCommand(scmdbuf, False)
		ProductTypeSelect4 = cmProductTypeSelect4.FetchData
		RcdFound3 = 0
		ScanLoadProducttype
	End Sub

	''' <summary>
	''' Advances the reader and stores whether a row was read in HasMoreRows, which
	''' ScanLoadProducttype checks.
	''' </summary>
	Private Sub ScanNextProducttype()
		cmProductTypeSelect4.HasMoreRows = ProductTypeSelect4.Read
		RcdFound3 = 0
		ScanLoadProducttype
	End Sub

	''' <summary>
	''' Copies the current reader row into the shared row, which is not yet in the table. RcdFound3
	''' stays 0 when the reader has no row.
	''' </summary>
	Private Sub ScanLoadProducttype()
		Gx_mode = StatementType.Select
		If cmProductTypeSelect4.HasMoreRows Then
			RcdFound3 = 1
			rowProductType("ProductTypeID") = dsDefault.Db.GetInt32(ProductTypeSelect4, 0)
			rowProductType("ProductType") = dsDefault.Db.GetString(ProductTypeSelect4, 1)
		End If
	End Sub

	''' <summary>
	''' The reader is closed before its connection is released.
	''' </summary>
	Private Sub ScanEndProducttype()
		ProductTypeSelect4.Close
		Call dsDefault.CloseConnection(connProductTypeSelect4)
	End Sub

	''' <summary>
	''' Raised before each statement with the current mode. Handlers receive the row before it is
	''' written.
	''' </summary>
	Private Sub AfterConfirmProducttype()
		OnProductTypeUpdating(New ProductTypeEventArgs(rowProductType, Gx_mode))
	End Sub

	Private Sub CreateNewRowProducttype()
		rowProductType = ProductTypeSet.ProductType.NewProductTypeRow()
	End Sub

	''' <summary>
	''' A new row must exist before the scan starts, because ScanLoadProducttype writes into
	''' rowProductType.
	''' </summary>
	Private Sub LoadChildProducttype(startRow As Integer, maxRows As Integer)
		CreateNewRowProducttype
		ScanStartProducttype(startRow, maxRows)
		LoadDataProducttype(maxRows)
	End Sub

	''' <summary>
	''' Each pass adds the current row, makes a new empty row and advances the reader. The loop
	''' stops when the reader runs out or nRows reaches maxRows. For example, maxRows 3 stops after
	''' three rows, while -1 never equals a count, so every row loads. The last new row is never
	''' added. EndLoadData re-enables the constraints suspended by BeginLoadData and checks them.
	''' </summary>
	Private Sub LoadDataProducttype(maxRows As Integer)
		Dim nRows as Integer
		ProductTypeSet.ProductType.BeginLoadData
		nRows = 0
		If RcdFound3 <> 0 Then
			ScanLoadProducttype
			While (RcdFound3 <> 0) AndAlso (nRows <> maxRows)
				nRows = nRows + 1
				LoadRowProducttype
				CreateNewRowProducttype
				ScanNextProducttype
			End While
		End If
		ScanEndProducttype
		ProductTypeSet.ProductType.EndLoadData
	End Sub

	Private Sub AddRowProducttype()
		ProductTypeSet.ProductType.AddProductTypeRow(rowProductType)
	End Sub

	''' <summary>
	''' Raised after each insert, update or delete, inside Update's transaction. An exception from a
	''' handler rolls back the whole Update.
	''' </summary>
	Public Event ProductTypeUpdated As ProductTypeUpdateEventHandler
	Private Sub OnProductTypeUpdated(e As ProductTypeEventArgs)
		RaiseEvent ProductTypeUpdated (Me, e)
	End Sub

	Public Event ProductTypeUpdating As ProductTypeUpdateEventHandler
	Private Sub OnProductTypeUpdating(e As ProductTypeEventArgs)
		RaiseEvent ProductTypeUpdating (Me, e)
	End Sub

	''' <summary>
	''' Disposes the DataStore made by InitializeMembers; the next public call builds a new one.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose
	End Sub

	Public Delegate Sub ProductTypeUpdateEventHandler(sender As Object, e As ProductTypeEventArgs)
	''' <summary>
	''' Carries the row and the statement type to handlers. Replacing Row does not change what the
	''' adapter writes, because the adapter keeps using its own field; editing the row's values
	''' during Updating does change it.
	''' </summary>
	Public Class ProductTypeEventArgs
		Inherits EventArgs
		Public _statementType as StatementType
		Public _dataRow as ProductTypeDataSet.ProductTypeRow
		Public Sub New(row as ProductTypeDataSet.ProductTypeRow, statementType as StatementType)
			MyBase.New
			_dataRow = row
			_statementType = statementType
		End Sub

		Public ReadOnly Property StatementType() As StatementType
			Get
				Return _statementType
			End Get
		End Property

		Public Property Row() As ProductTypeDataSet.ProductTypeRow
			Get
				Return _dataRow
			End Get
			Set
				_dataRow = Value
			End Set
		End Property

	End Class

	''' <summary>
	''' Thrown by Fill by ID when no row has the key. The serialization constructor lets the
	''' exception be serialized.
	''' </summary>
	<Serializable()> _
	Public Class ProductTypeNotFoundException
		Inherits Deklarit.DataNotFoundException
		Public Sub New()
			MyBase.New
		End Sub

		Public Sub New(message As String)
			MyBase.New(message)
		End Sub

		Public Sub New(message As String, inner As Exception)
			MyBase.New(message, inner)
		End Sub

		Protected Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub

	End Class

	''' <summary>
	''' Thrown by the concurrency check when the command reports the row as locked.
	''' </summary>
	<Serializable()> _
	Public Class ProductTypeDataLockedException
		Inherits Deklarit.DataLockedException
		Public Sub New()
			MyBase.New
		End Sub

		Public Sub New(message As String)
			MyBase.New(message)
		End Sub

		Public Sub New(message As String, inner As Exception)
			MyBase.New(message, inner)
		End Sub

		Protected Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub

	End Class

	''' <summary>
	''' Thrown by the concurrency check when the row is gone or its stored name differs from the
	''' loaded one.
	''' </summary>
	<Serializable()> _
	Public Class ProductTypeDataChangedException
		Inherits Deklarit.DataChangedException
		Public Sub New()
			MyBase.New
		End Sub

		Public Sub New(message As String)
			MyBase.New(message)
		End Sub

		Public Sub New(message As String, inner As Exception)
			MyBase.New(message, inner)
		End Sub

		Protected Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub

	End Class

	''' <summary>
	''' Thrown by Delete when Product rows still reference the type being deleted.
	''' </summary>
	<Serializable()> _
	Public Class ProductInvalidDeleteException
		Inherits Deklarit.InvalidDeleteException
		Public Sub New()
			MyBase.New
		End Sub

		Public Sub New(message As String)
			MyBase.New(message)
		End Sub

		Public Sub New(message As String, inner As Exception)
			MyBase.New(message, inner)
		End Sub

		Protected Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub

	End Class

	Public ProductTypeSet as ProductTypeDataSet
	Public daCurrentTransaction As IDbTransaction
	''' <summary>
	''' The single row that every private method reads and writes: a new detached row during loads,
	''' the row being saved during Update, or its copy when that row is deleted.
	''' </summary>
	Public rowProductType as ProductTypeDataSet.ProductTypeRow
	Public fillDataParameters as SqlParameter()

	''' <summary>
	''' Set to 1 when the last lookup or scan step produced a row, and 0 otherwise.
	''' </summary>
	Private RcdFound3 as Int16
	Private scmdbuf as [String]
	Private _Gxremove as [Boolean]
	Private dsDefault as DataStore

	Private resourceManager As ResourceManager
	Private connProductTypeSelect1 as ReadOnlyConnection
	Private cmProductTypeSelect1 as ReadOnlyCommand
	Private ProductTypeSelect1 as IDataReader
	Private connDefault as ReadWriteConnection
	Private connProductTypeSelect4 as ReadOnlyConnection
	Private cmProductTypeSelect4 as ReadOnlyCommand
	Private ProductTypeSelect4 as IDataReader
	''' <summary>
	''' Statement type of the current row. The concurrency check skips Insert, and the event
	''' arguments carry this value.
	''' </summary>
	Private Gx_mode as StatementType
	Private sMode3 as StatementType
	''' <summary>
	''' The name as it was loaded, compared by CheckOptimisticConcurrencyProducttype with the stored
	''' value.
	''' </summary>
	Private m__ProductTypeOriginal As Object

	''' <summary>
	''' Resets per-call flags on every public call. When no transaction was set, the thread's data
	''' slot is read; it gives Nothing if nothing was stored there.
	''' </summary>
	Private Sub Initialize()
		resourceManager = Deklarit.Utils.ResourceManager.Instance
		RcdFound3 = 0
		_Gxremove = False
		m__ProductTypeOriginal = New Object()
		scmdbuf = ""
		If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
			Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
		End If
	End Sub

End Class

''' <summary>
''' Opens a reader that closes its connection when it is closed. Disposing this object closes the
''' reader, the connection and the DataStore, and each Open first disposes whatever an earlier Open
''' left open.
''' </summary>
Public Class ProductTypeDataReader
	Implements IDisposable

	Private m_Disposed As Boolean
	Private dsDefault As Deklarit.Data.DataStore
	Private connDefault As ReadWriteConnection
	Private cmProductTypeSelect5 as ReadWriteCommand
	Private ProductTypeSelect5 as IDataReader
	''' <summary>
	''' Reads every row in ID order, without NOLOCK and on a read-write connection.
	''' </summary>
	Public Function Open() As IDataReader
		Call init_reader()
		connDefault = dsDefault.GetReadWriteConnection
		cmProductTypeSelect5 = connDefault.GetCommand("SELECT [ProductTypeID], [ProductType] FROM [ProductType] ORDER BY [ProductTypeID] ", False)
		ProductTypeSelect5 = cmProductTypeSelect5.ExecuteReader (CommandBehavior.CloseConnection)
		Return ProductTypeSelect5
	End Function

	''' <summary>
	''' Returns at most the one row whose key matches productTypeID.
	''' </summary>
	Public Function OpenByProductTypeID(productTypeID As Integer) As IDataReader
		Call init_reader()
		connDefault = dsDefault.GetReadWriteConnection
		cmProductTypeSelect5 = connDefault.GetCommand("SELECT [ProductTypeID], [ProductType] FROM [ProductType] WHERE [ProductTypeID] = @ProductTypeID ORDER BY [ProductTypeID] ", False)
		If cmProductTypeSelect5.IDbCommand.Parameters.Count = 0 Then
			cmProductTypeSelect5.IDbCommand.Parameters.Add(new SqlParameter("@ProductTypeID", SqlDbType.Int))
		End If
		cmProductTypeSelect5.SetParameter(0, productTypeID)
		ProductTypeSelect5 = cmProductTypeSelect5.ExecuteReader (CommandBehavior.CloseConnection)
		Return ProductTypeSelect5
	End Function

	''' <summary>
	''' Disposes the previous reader and store before building a new DataStore. It also clears
	''' m_Disposed so that the next Dispose does its work again.
	''' </summary>
	Private Sub init_reader()
		If dsDefault IsNot Nothing Then Call Dispose()
		Call Initialize()
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
		m_Disposed = false
	End Sub

	''' <summary>
	''' The m_Disposed flag makes a second call do nothing. The nested Finally blocks close the
	''' connection and the store even when closing the reader throws.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		If Not m_Disposed Then
			m_Disposed =  True
			Try 
				If ProductTypeSelect5 IsNot Nothing Then ProductTypeSelect5.Close
			Finally
				Try
					If connDefault IsNot Nothing Then connDefault.Close
				Finally
					Call Cleanup
				End Try
			End Try
		End If
	End Sub

	''' <summary>
	''' Does the same work as Dispose.
	''' </summary>
	Public Sub Close()
		Call Dispose
	End Sub

	Protected Sub Cleanup()
		If dsDefault IsNot Nothing Then dsDefault.Dispose
	End Sub

	Private Sub Initialize()
		m_Disposed = false
	End Sub

End Class
