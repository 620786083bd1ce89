' Moves FreightCompany rows between a typed FreightCompanyDataSet and SQL Server through a
' Deklarit DataStore. Reads take one of two paths: a key lookup (GetByPrimaryKey, then
' AddRowFreightcompany), or a scan (ScanStart, ScanLoad, ScanNext, ScanEnd), optionally paged with
' TOP and NOT IN subqueries. Update walks every changed row inside one transaction. For each row,
' ReadRowFreightcompany captures the original values, a locking re-read checks them, and then an
' INSERT, UPDATE or DELETE runs with Updating and Updated events around it. Per-call state sits in
' shared fields (current row, mode, found flag, open reader), so each public entry point rebuilds
' it with InitializeMembers and disposes the store with Cleanup.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Resources
Imports System.Globalization
Imports System.Runtime.Serialization
Imports System.Threading
Imports Deklarit
Imports Deklarit.Data
Imports Helpers = Deklarit.Utils.DataSetUtil
Imports Mode = Deklarit.Utils.Mode

Public Class FreightCompanyDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter, IFreightCompanyDataAdapter

	'Member variables
	Public FreightCompanySet As FreightCompanyDataSet
	''' <summary>
	''' Update binds its read-write connection to this transaction; Initialize replaces it with the
	''' thread slot "_Deklarit_Transaction" when it is Nothing or its Connection is Nothing.
	''' </summary>
	Public daCurrentTransaction As IDbTransaction
	''' <summary>
	''' The row currently being read or written; the private helpers all work on this field instead
	''' of taking a row parameter.
	''' </summary>
	Public rowFreightCompany As FreightCompanyDataSet.FreightCompanyRow
	''' <summary>
	''' Cached by GetFillParameters; once set, Fill(dataSet) loads only the row whose key is
	''' parameter 0's value.
	''' </summary>
	Public fillDataParameters As SqlParameter()
	''' <summary>
	''' 1 when the last fetch produced a row, 0 otherwise; it decides FillByFreightCompanyID's
	''' result and ends the scan loop.
	''' </summary>
	Private RcdFound47 As Short
	Private scmdbuf As String
	''' <summary>
	''' True when ReadRowFreightcompany saw a Deleted row, which sends Update to Delete instead of
	''' UpdateFreightcompany.
	''' </summary>
	Private _Gxremove As Boolean
	Private dsDefault As DataStore
	Private resourceManager As ResourceManager

	Private connFreightCompanySelect1 As ReadOnlyConnection
	Private cmFreightCompanySelect1 As ReadOnlyCommand
	Private FreightCompanySelect1 As IDataReader
	Private connDefault As ReadWriteConnection
	Private connFreightCompanySelect4 As ReadOnlyConnection
	Private cmFreightCompanySelect4 As ReadOnlyCommand
	Private FreightCompanySelect4 As IDataReader
	''' <summary>
	''' Gx_mode is the statement type for the current row and is passed in event args; sMode47 saves
	''' it across temporary changes.
	''' </summary>
	Private Gx_mode, sMode47 As StatementType
	''' <summary>
	''' Values the row held when loaded, compared against a locked re-read before any update or
	''' delete.
	''' </summary>
	Private m__FreightCompanyDescriptionOriginal As Object
	Private m__FreightCompanyActiveOriginal As Object


	''' <summary>
	''' Replaces the dataset field, resets per-call state and opens a new DataStore; every public
	''' read or write calls this first and Cleanup last, so the store never outlives one call.
	''' </summary>
	Private Sub InitializeMembers()
		FreightCompanySet = New FreightCompanyDataSet
		Initialize()
		dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
	End Sub

	Public Property Transaction() As IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set(ByVal Value As IDbTransaction)
			daCurrentTransaction = Value
		End Set
	End Property

	#Region "ADO.NET Implementation"

#Region "Implement IDataAdapter Interface"
	'By definintion, MissingMappingAction should be ignored in a 
	'DataSet.Merge() operation.  However, DataSet.Merge() actually
	'DOES use these settings...so we fake things to make sure that
	'SouceColumn/SourceTable names are preserved during merge.
	Public Property MissingMappingAction() As MissingMappingAction _
			Implements IDataAdapter.MissingMappingAction
		Get
			Return MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As MissingMappingAction)
			'do nothing
		End Set
	End Property

	Public Property MissingSchemaAction() As MissingSchemaAction _
		Implements IDataAdapter.MissingSchemaAction
		Get
			Return MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As MissingSchemaAction)
			'do nothing
		End Set
	End Property

	''' <summary>
	''' A new empty collection is built on each access, so mappings added to it are not kept.
	''' </summary>
	Public ReadOnly Property TableMappings() As ITableMappingCollection _
			Implements IDataAdapter.TableMappings
		Get
			'create new collection
			Dim collection As DataTableMappingCollection = New DataTableMappingCollection

			Return collection
		End Get
	End Property

	Public Overridable Function FillSchema(ByVal dataSet As DataSet, _
									ByVal schemaType As SchemaType) As DataTable() _
									Implements IDataAdapter.FillSchema
		' Returns the dataset's existing tables; nothing is read from the database and schemaType
		' is not used.
		Dim arrrowDataTable(dataSet.Tables.Count - 1) As DataTable
		dataSet.Tables.CopyTo(arrrowDataTable, 0)
		Return arrrowDataTable
	End Function
#End Region

	'Most of the following code is implemented based on the predefined
	'GUI wizards (so it is suggested that you use the GUI features
	'to modify the contents of the DataAdapter).

#Region "Read Implementation"
	''' <summary>
	''' Takes the key from the record's "FreightCompanyID" column; a missing column or a DBNull
	''' value fails before any query runs.
	''' </summary>
	Public Overloads Overridable Function Fill(ByVal dataSet As FreightCompanyDataSet, ByVal dataRecord As IDataRecord) As Integer
		Return Fill(dataSet, CType(dataRecord("FreightCompanyID"), System.Int32))
	End Function

	Public Overloads Overridable Function Fill(ByVal dataSet As FreightCompanyDataSet, ByVal dataRecord As DataRow) As Integer
		Return Fill(dataSet, CType(dataRecord("FreightCompanyID"), System.Int32))
	End Function

	''' <summary>
	''' Builds a new row that holds only the key; GetByPrimaryKey fills in the other columns, and
	''' the row is added to the table only if the key exists.
	''' </summary>
	Public Overridable Function FillByFreightCompanyID(ByVal dataSet As FreightCompanyDataSet, ByVal freightCompanyID As Int32) As Boolean Implements IFreightCompanyDataAdapter.FillByFreightCompanyID
		InitializeMembers()

		FreightCompanySet = dataSet
		rowFreightCompany = FreightCompanySet.FreightCompany.NewFreightCompanyRow

		'generated
		rowFreightCompany.FreightCompanyID = freightCompanyID

		Try
			LoadTableFreightcompany()
			' Marks the loaded row Unchanged, so a later Update skips it unless it is edited; any
			' other pending edits in this dataset are accepted too.
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try

		' Read after Cleanup, which only disposes the store and leaves the found flag as
		' GetByPrimaryKey set it.
		If RcdFound47 = 0 Then
			Return False
		Else
			Return True
		End If
	End Function

	''' <summary>
	''' Turns a missing key into FreightCompanyNotFoundException, using the "inex" resource text;
	''' the return value is always 0.
	''' </summary>
	Public Overloads Overridable Function Fill(ByVal dataSet As FreightCompanyDataSet, ByVal freightCompanyID As Int32) As Integer Implements IFreightCompanyDataAdapter.Fill
		If Not FillByFreightCompanyID(dataSet, freightCompanyID) Then
			Throw new FreightCompanyNotFoundException(String.Format( CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "FreightCompany" ))
		End If

		Return 0
	End Function

	Public Overridable Overloads Function Fill(ByVal dataSet As FreightCompanyDataSet) As Integer Implements IFreightCompanyDataAdapter.Fill
		' Parameter 0's value is turned into text and parsed as Int32 before the key lookup runs.
		If Not fillDataParameters Is Nothing Then
			'preset parameter optimization - if the parameters are
			'not user modified, then no transaction processing is
			'done.  Transactions are completed within the first
			'select statement.
			Fill(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString()))
		Else
			Try
				InitializeMembers()
				FreightCompanySet = dataSet
				' startRow 0 with maxRows -1 picks the unpaged query, and because a row count
				' never equals -1, the loop loads every row.
				LoadChildFreightcompany(0, -1)

				dataSet.AcceptChanges()
			Finally
				Cleanup()
			End Try
		End If

		Return 0
	End Function

	''' <summary>
	''' A typed dataset is filled directly; any other dataset gets a fresh typed set that is filled
	''' and then merged in.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IFreightCompanyDataAdapter.Fill
		'See if our dataSet is really for our TYPED NAME dataset
		FreightCompanySet = TryCast(dataSet, FreightCompanyDataSet)
		If Not (FreightCompanySet Is Nothing) Then
			Return Fill(FreightCompanySet)
		Else
			FreightCompanySet = New FreightCompanyDataSet

			'This will call the TYPED SPACIFIC IMPLEMENTATION
			'of the Fill
			Fill(FreightCompanySet)

			'Now we merge our results into the strongly
			'typed dataset, so we can get it
			dataSet.Merge(FreightCompanySet)
		End If

		Return 0
	End Function

	''' <summary>
	''' Skips startRow rows by ascending key and loads up to maxRows; for example, startRow 20 and
	''' maxRows 10 load the 21st to 30th IDs. A negative maxRows ignores startRow and loads
	''' everything.
	''' </summary>
	Public Overridable Overloads Function FillPage(ByVal dataSet As FreightCompanyDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IFreightCompanyDataAdapter.FillPage
		InitializeMembers()
		FreightCompanySet = dataSet
		Try
			LoadChildFreightcompany(startRow, maxRows)
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try

		Return 0
	End Function

	Public Overridable Function GetRecordCount() As Integer Implements IFreightCompanyDataAdapter.GetRecordCount
		InitializeMembers()
		Try
			Return GetInternalRecordCount()
		Finally
			Cleanup()
		End Try
	End Function

	''' <summary>
	''' The IsDBNull guard makes a NULL count read as 0; the reader and connection are closed before
	''' returning.
	''' </summary>
	Private Function GetInternalRecordCount() As Integer
		Dim recordCount As Integer

		connFreightCompanySelect1 = dsDefault.GetReadOnlyConnection
		cmFreightCompanySelect1 = connFreightCompanySelect1.GetCommand _
			( "SELECT COUNT(*) FROM [FreightCompany] (NOLOCK) ", false )



		FreightCompanySelect1 = cmFreightCompanySelect1.FetchData
		If FreightCompanySelect1.IsDBNull(0) Then
			recordCount = 0
		Else
			recordCount = FreightCompanySelect1.GetInt32(0)
		End If
		FreightCompanySelect1.Close
		dsDefault.CloseConnection(connFreightCompanySelect1)
		Return recordCount
	End Function

	''' <summary>
	''' Later calls return the same array, so a value a caller sets on parameter 0 is what
	''' Fill(dataSet) uses.
	''' </summary>
	Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
		If Not fillDataParameters Is Nothing Then
			Return fillDataParameters
		End If

		Dim paramFreightCompanyID As new SqlParameter( "FreightCompanyID", SqlDbType.Int )

		Dim coll As SqlParameter()= { paramFreightCompanyID }

		fillDataParameters = coll

		Return coll
	End Function

#End Region

#Region "Update Implementation"
	''' <summary>
	''' Every change goes through one transaction on the read-write connection. Commit happens only
	''' after all rows succeed; any exception rolls back and is rethrown, and Cleanup runs in every
	''' case. A dataset that is not a FreightCompanyDataSet raises ArgumentException with the
	''' "nulldset" text.
	''' </summary>
	Public Overridable Overloads Function Update(ByVal dataSet As DataSet) As Integer Implements IFreightCompanyDataAdapter.Update, IDataAdapter.Update
		' This local shadows the field, which is why the loop assigns Me.rowFreightCompany
		' explicitly.
		Dim rowFreightCompany As FreightCompanyDataSet.FreightCompanyRow

		InitializeMembers()
		connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
		FreightCompanySet = TryCast(dataSet, FreightCompanyDataSet)
		If Not (FreightCompanySet Is Nothing) Then
			Try
				Try
					connDefault.BeginTransaction()

					For Each rowFreightCompany In FreightCompanySet.FreightCompany
						Me.rowFreightCompany = rowFreightCompany
						' Rows the helper reports as unchanged are skipped entirely.
						If Deklarit.Data.Helpers.IsRowChanged(Me.rowFreightCompany) Then
							ReadRowFreightcompany()
							' Added rows are inserted; of the rest, deleted rows are deleted and
							' all others updated.
							If me.rowFreightCompany.RowState = DataRowState.Added then
								InsertFreightcompany()
							Else
								If _Gxremove Then
									Delete()
								Else
									UpdateFreightcompany()
								End If
							End If
						End If
					Next

					' Committing before AcceptChanges means the dataset is marked clean only once
					' the database has kept every change.
					connDefault.Commit()
					dataSet.AcceptChanges()
				Catch t As Exception
					connDefault.Rollback()
					Throw
				End Try
			Finally
				Cleanup
			End Try
		Else
			Cleanup()
			Throw new ArgumentException(resourceManager.GetString("nulldset"))
		End If

		Return 0
	End Function

	Private Sub LoadTableFreightcompany()
		GetByPrimaryKey
		' A key that is not found leaves the table without the new row.
		If RcdFound47 = 1
			AddRowFreightcompany()
		End If
	End Sub

	Private Sub LoadRowFreightcompany()
		AddRowFreightcompany()
	End Sub

	''' <summary>
	''' Fixes the statement mode and the comparison baseline for the current row before any write.
	''' </summary>
	Private Sub ReadRowFreightcompany()
		Gx_mode = Mode.FromRowState(rowFreightCompany.RowState)

		If rowFreightCompany.RowState <> DataRowState.Added Then
			' The Original version is what the row held when it was last loaded or accepted, which
			' is what the database should still contain.
			m__FreightCompanyDescriptionOriginal = rowFreightCompany("FreightCompanyDescription", DataRowVersion.Original)
			m__FreightCompanyActiveOriginal = rowFreightCompany("FreightCompanyActive", DataRowVersion.Original)
		Else
			' An Added row has no Original version, so the current values are used; the
			' concurrency check skips inserts anyway.
			m__FreightCompanyDescriptionOriginal = rowFreightCompany("FreightCompanyDescription")
			m__FreightCompanyActiveOriginal = rowFreightCompany("FreightCompanyActive")
		End If

		'Begin pattern 4 support
		' Store Delete flag in a class variable "_Gxremove"
		_Gxremove = (rowFreightCompany.RowState = DataRowState.Deleted)
		If _Gxremove Then
		'Throws ObjectDeleted error - you cant get/set on a deleted row.
		rowFreightCompany = CType(Helpers.CloneOriginalDataRow(Me.rowFreightCompany), FreightCompanyDataSet.FreightCompanyRow)
		End If
		'End pattern 4 support

	End Sub


	''' <summary>
	''' Overwrites the current row's columns with the database values when the key is found and sets
	''' the found flag either way.
	''' </summary>
	Private Sub GetByPrimaryKey()
		Dim FreightCompanySelect0 As IDataReader
		Dim cmFreightCompanySelect0 As ReadOnlyCommand
		Dim connFreightCompanySelect0 As ReadOnlyConnection

		connFreightCompanySelect0 = dsDefault.GetReadOnlyConnection
		cmFreightCompanySelect0 = connFreightCompanySelect0.GetCommand _
			( "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] (NOLOCK) WHERE [FreightCompanyID] = @FreightCompanyID ", false)

		' Parameters are added only when the command has none, so a command that comes back with
		' them already in place gets no duplicate.
		If cmFreightCompanySelect0.IDbCommand.Parameters.Count = 0 Then
			cmFreightCompanySelect0.IDbCommand.Parameters.Add _
				( new SqlParameter( "@FreightCompanyID", SqlDbType.Int ) )
		End If

		cmFreightCompanySelect0.SetParameter(0, rowFreightCompany("FreightCompanyID"))


		FreightCompanySelect0 = cmFreightCompanySelect0.FetchData
		If cmFreightCompanySelect0.HasMoreRows Then
			RcdFound47 = 1

			rowFreightCompany( "FreightCompanyID" ) =	dsDefault.Db.GetInt32 ( FreightCompanySelect0, 0 )
			rowFreightCompany( "FreightCompanyDescription" ) =	dsDefault.Db.GetString ( FreightCompanySelect0, 1 )
			rowFreightCompany( "FreightCompanyActive" ) =	dsDefault.Db.GetBoolean ( FreightCompanySelect0, 2 )
			' Gx_mode is saved, set to Select and restored, so its value is the same afterwards.
			sMode47 = Gx_mode
			Gx_mode = StatementType.Select
			Gx_mode = sMode47
		Else
			RcdFound47 = 0

		End If

		FreightCompanySelect0.Close
		dsDefault.CloseConnection(connFreightCompanySelect0)

	End Sub


	''' <summary>
	''' Skipped for inserts. UPDLOCK reads the row on the transaction's connection, which keeps it
	''' locked until commit. A lock reported by the command raises DataLocked. A missing row, or a
	''' Description or Active value that differs from the captured original, raises DataChanged; for
	''' example, Active loaded as True but now False.
	''' </summary>
	Private Sub CheckOptimisticConcurrencyFreightcompany()
		Dim FreightCompanySelect2 As IDataReader
		Dim cmFreightCompanySelect2 As ReadWriteCommand

		If Gx_mode <> StatementType.Insert Then
			cmFreightCompanySelect2 = connDefault.GetCommand _
				( "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] (UPDLOCK) WHERE [FreightCompanyID] = @FreightCompanyID ", false)
			If cmFreightCompanySelect2.IDbCommand.Parameters.Count = 0 Then
				cmFreightCompanySelect2.IDbCommand.Parameters.Add _
					( New SQLParameter( "@FreightCompanyID", SqlDbType.Int ) )
			End If
	
			cmFreightCompanySelect2.SetParameter(0, rowFreightCompany( "FreightCompanyID" ) )

			FreightCompanySelect2 = cmFreightCompanySelect2.FetchData
			If cmFreightCompanySelect2.Locked Then
				FreightCompanySelect2.Close
				Throw new FreightCompanyDataLockedException(String.Format( CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "FreightCompany" ))
			Else
				' The description comparison goes through a string helper, while Active uses
				' Object.Equals against the freshly read Boolean.
				If (cmFreightCompanySelect2.HasMoreRows = False) OrElse Not ( Utils.StringUtil.ObjectStringEquals(m__FreightCompanyDescriptionOriginal, dsDefault.Db.GetString(FreightCompanySelect2,1)) ) OrElse Not ( m__FreightCompanyActiveOriginal.Equals(dsDefault.Db.GetBoolean(FreightCompanySelect2,2)) ) Then
					FreightCompanySelect2.Close
					Throw new FreightCompanyDataChangedException(String.Format( CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "FreightCompany" ))
				End If
			End If

			FreightCompanySelect2.Close
		End If
	End Sub

	''' <summary>
	''' The identity column is left out of the INSERT, and the key the database generates is written
	''' back into the row so the dataset matches the table.
	''' </summary>
	Private Sub InsertFreightcompany()
		Dim FreightCompanySelect3 As IDataReader
		Dim cmFreightCompanySelect3 As ReadWriteCommand
		CheckOptimisticConcurrencyFreightcompany
		AfterConfirmFreightcompany
		cmFreightCompanySelect3 = connDefault.GetCommand _
			( "INSERT INTO [FreightCompany] ([FreightCompanyDescription], [FreightCompanyActive]) VALUES (@FreightCompanyDescription, @FreightCompanyActive); SELECT SCOPE_IDENTITY()", false)
		If cmFreightCompanySelect3.IDbCommand.Parameters.Count = 0 Then
			cmFreightCompanySelect3.IDbCommand.Parameters.Add _
				( new SqlParameter( "@FreightCompanyDescription", SqlDbType.VarChar,50 ) )
			cmFreightCompanySelect3.IDbCommand.Parameters.Add _
				( new SqlParameter( "@FreightCompanyActive", SqlDbType.Bit ) )
		End If

		cmFreightCompanySelect3.SetParameter(0, rowFreightCompany( "FreightCompanyDescription" ) )
		cmFreightCompanySelect3.SetParameter(1, rowFreightCompany( "FreightCompanyActive" ) )

		FreightCompanySelect3 = cmFreightCompanySelect3.FetchData
		' SCOPE_IDENTITY returns a numeric value that the reader exposes as Decimal, so it is
		' converted to Int32 for the key column.
		rowFreightCompany.FreightCompanyID = Convert.ToInt32(FreightCompanySelect3.GetDecimal(0))
		FreightCompanySelect3.Close
		If cmFreightCompanySelect3.DupKey Then

		End If
		' Updated is raised after the statement; Updating was raised before it through
		' AfterConfirmFreightcompany.
		OnFreightCompanyUpdated (New FreightCompanyEventArgs(rowFreightCompany, StatementType.Insert))
		EndLevelFreightcompany()
	End Sub

	Private Sub UpdateFreightcompany()
		CheckOptimisticConcurrencyFreightcompany
		AfterConfirmFreightcompany
		Dim cmFreightCompanyUpdate As ReadWriteCommand
		cmFreightCompanyUpdate = connDefault.GetCommand _
			( "UPDATE [FreightCompany] SET [FreightCompanyDescription]=@FreightCompanyDescription, [FreightCompanyActive]=@FreightCompanyActive  WHERE [FreightCompanyID] = @FreightCompanyID", false)


		' The three parameters are added in the order the SetParameter indexes 0, 1 and 2 below
		' assume.
		If cmFreightCompanyUpdate.IDbCommand.Parameters.Count = 0 Then
			cmFreightCompanyUpdate.IDbCommand.Parameters.Add _
				( New SqlParameter( "@FreightCompanyDescription", SqlDbType.VarChar,50 ) )
			cmFreightCompanyUpdate.IDbCommand.Parameters.Add _
				( New SqlParameter( "@FreightCompanyActive", SqlDbType.Bit ) )
			cmFreightCompanyUpdate.IDbCommand.Parameters.Add _
				( New SQLParameter( "@FreightCompanyID", SqlDbType.Int ) )
		End If

		cmFreightCompanyUpdate.SetParameter(0, rowFreightCompany( "FreightCompanyDescription" ) )
		cmFreightCompanyUpdate.SetParameter(1, rowFreightCompany( "FreightCompanyActive" ) )
		cmFreightCompanyUpdate.SetParameter(2, rowFreightCompany( "FreightCompanyID" ) )

		cmFreightCompanyUpdate.ExecuteStmt
		OnFreightCompanyUpdated (New FreightCompanyEventArgs(rowFreightCompany, StatementType.Update))
		EndLevelFreightcompany()
	End Sub

	''' <summary>
	''' Sets Delete mode before the concurrency check so the Updating event reports a delete.
	''' </summary>
	Private Sub Delete()
		Gx_mode = StatementType.Delete
		CheckOptimisticConcurrencyFreightcompany
		AfterConfirmFreightcompany
		Dim cmFreightCompanyDelete As ReadWriteCommand
		cmFreightCompanyDelete = connDefault.GetCommand _
			( "DELETE FROM [FreightCompany]  WHERE [FreightCompanyID] = @FreightCompanyID", false)

		If cmFreightCompanyDelete.IDbCommand.Parameters.Count = 0 Then
			cmFreightCompanyDelete.IDbCommand.Parameters.Add _
				( new SQLParameter( "@FreightCompanyID", SqlDbType.Int ) )
		End If


		' A foreign-key violation is reported through the ForeignKeyError flag, which is tested
		' right after execution.
		cmFreightCompanyDelete.ErrorMask = ErrorMask.ForeignKeyError

		cmFreightCompanyDelete.SetParameter(0, rowFreightCompany( "FreightCompanyID" ) )

		cmFreightCompanyDelete.ExecuteStmt
		If cmFreightCompanyDelete.ForeignKeyError then
			' Looks for Orders that still reference this key and raises
			' OrdersInvalidDeleteException if any exist.
			CheckDeleteErrorsFreightcompany
		End If
		OnFreightCompanyUpdated (New FreightCompanyEventArgs(rowFreightCompany, StatementType.Delete))
		' Deletes the in-memory row held in the field, which for deleted rows is the clone made in
		' ReadRowFreightcompany.
		rowFreightCompany.Delete
		sMode47 = Gx_mode
		Gx_mode = StatementType.Delete
		EndLevelFreightcompany
		Gx_mode = sMode47
	End Sub

	''' <summary>
	''' Uses its own read-only connection and closes the reader and connection before throwing as
	''' well as on the normal path.
	''' </summary>
	Private Sub CheckDeleteErrorsFreightcompany()
		Dim OrdersSelect0 As IDataReader
		Dim cmOrdersSelect0 As ReadOnlyCommand
		Dim connOrdersSelect0 As ReadOnlyConnection
		connOrdersSelect0 = dsDefault.GetReadOnlyConnection
		cmOrdersSelect0 = connOrdersSelect0.GetCommand("SELECT [OrderID] FROM [Orders] (NOLOCK) WHERE [FreightCompanyID] = @FreightCompanyID ", false)

		If cmOrdersSelect0.IDbCommand.Parameters.Count = 0 Then
			cmOrdersSelect0.IDbCommand.Parameters.Add _
				( new SQLParameter( "@FreightCompanyID", SqlDbType.Int ) )
		End If


		cmOrdersSelect0.SetParameter(0, rowFreightCompany( "FreightCompanyID" ) )

		OrdersSelect0 = cmOrdersSelect0.FetchData
		If cmOrdersSelect0.HasMoreRows Then
			OrdersSelect0.Close
			dsDefault.CloseConnection(connOrdersSelect0)
			Throw new OrdersInvalidDeleteException(string.Format ( resourceManager.GetString("del"), "Orders" ))
		End If

		OrdersSelect0.Close
		dsDefault.CloseConnection(connOrdersSelect0)
	End Sub

	Private Sub EndLevelFreightcompany()
		If Gx_mode <> StatementType.Insert Then

		Else
		End If
	End Sub

	''' <summary>
	''' Picks one of three query shapes. With maxRows of 0 or more and startRow 0, it uses TOP
	''' maxRows. With a non-zero startRow, the first startRow keys are excluded through a NOT IN
	''' subquery. A negative maxRows fetches everything. Only integer ToString output is spliced
	''' into the SQL. The reader stays open in fields for ScanNext and ScanEnd.
	''' </summary>
	Private  Sub ScanStartFreightcompany(ByVal startRow As Integer, ByVal maxRows As Integer)

		connFreightCompanySelect4 = dsDefault.GetReadOnlyConnection

		If maxRows >= 0 Then
			If startRow = 0 Then
				
			      scmdbuf = "SELECT TOP " & maxRows.ToString() & "  [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] (NOLOCK) ORDER BY [FreightCompanyID]" 
			Else
				
			       scmdbuf = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] (NOLOCK) WHERE [FreightCompanyID] IN ( SELECT TOP " & maxRows.ToString() & " [FreightCompanyID]  FROM [FreightCompany] (NOLOCK) WHERE [FreightCompanyID] NOT IN ( SELECT TOP " & startRow.ToString() & " [FreightCompanyID]  FROM [FreightCompany] (NOLOCK) ORDER BY [FreightCompanyID]) ORDER BY [FreightCompanyID]) ORDER BY [FreightCompanyID]" 
			End If
		Else
			scmdbuf = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] (NOLOCK) ORDER BY [FreightCompanyID] " 
		End If

		cmFreightCompanySelect4 = connFreightCompanySelect4.GetCommand(SCmdBuf, false )


		FreightCompanySelect4 = cmFreightCompanySelect4.FetchData

		RcdFound47 = 0
		ScanLoadFreightcompany		
	End Sub


	Private  Sub ScanNextFreightcompany()
		' Advancing the reader stores whether a row exists in HasMoreRows, which ScanLoad reads
		' next.
		cmFreightCompanySelect4.HasMoreRows = FreightCompanySelect4.Read
		RcdFound47 = 0
		ScanLoadFreightcompany
	End Sub

	''' <summary>
	''' Writes into whatever row the field holds, so callers must create a fresh row first or they
	''' overwrite the previous one.
	''' </summary>
	Private Sub ScanLoadFreightcompany()
		Gx_mode = StatementType.Select
		If cmFreightCompanySelect4.HasMoreRows Then
			RcdFound47 = 1
			rowFreightCompany( "FreightCompanyID" ) = dsDefault.Db.GetInt32 ( FreightCompanySelect4, 0 )
			rowFreightCompany( "FreightCompanyDescription" ) = dsDefault.Db.GetString ( FreightCompanySelect4, 1 )
			rowFreightCompany( "FreightCompanyActive" ) = dsDefault.Db.GetBoolean ( FreightCompanySelect4, 2 )
		End If
	End Sub

	Private  Sub ScanEndFreightcompany()
		FreightCompanySelect4.Close
		dsDefault.CloseConnection(connFreightCompanySelect4)
	End Sub

	Private Sub AfterConfirmFreightcompany()
		OnFreightCompanyUpdating (New FreightCompanyEventArgs(rowFreightCompany, Gx_mode))
	End Sub

	Private Sub CreateNewRowFreightcompany()
		rowFreightCompany = FreightCompanySet.FreightCompany.NewFreightCompanyRow

	End Sub

	''' <summary>
	''' The order matters: a fresh row must exist before the first scan result is loaded into it.
	''' </summary>
	Private Sub LoadChildFreightcompany(ByVal startRow As Integer, ByVal maxRows As Integer)
		Me.CreateNewRowFreightcompany
		Me.ScanStartFreightcompany(startRow, maxRows)
		Me.LoadDataFreightcompany(maxRows)
	End Sub

	''' <summary>
	''' With maxRows 2, rows one and two are added and row three is read into a new row, but the
	''' loop stops at a count of 2, so row three is never added. BeginLoadData and EndLoadData
	''' suspend constraint and index checks while rows are added.
	''' </summary>
	Private Sub LoadDataFreightcompany (ByVal maxRows As Integer)
		Dim recordCount As Integer

		FreightCompanySet.FreightCompany.BeginLoadData
		recordCount = 0

		' When the first fetch found nothing, the loop is skipped, but ScanEnd still closes the
		' reader and connection.
		If RcdFound47 <> 0 Then
			ScanLoadFreightcompany		
			Do While RcdFound47 <> 0 AndAlso recordCount <> maxRows
				recordCount = recordCount + 1
				LoadRowFreightcompany
				CreateNewRowFreightcompany
				ScanNextFreightcompany
			Loop
		End If
		ScanEndFreightcompany
		FreightCompanySet.FreightCompany.EndLoadData
	End Sub

	Private Sub AddRowFreightcompany()
		FreightCompanySet.FreightCompany.AddFreightCompanyRow (rowFreightCompany)
	End Sub

#End Region

#Region "Events Implementation"
	''' <summary>
	''' Carries the row being written and the statement type to Updating and Updated handlers; Row
	''' can be replaced by a handler.
	''' </summary>
	Public Class FreightCompanyEventArgs
		Inherits EventArgs

		Public [_statementType] As StatementType
		Public [_dataRow] As FreightCompanyDataSet.FreightCompanyRow

		Public Sub New(ByVal row As FreightCompanyDataSet.FreightCompanyRow, ByVal statementType As StatementType)
			MyBase.New()
			[_dataRow] = row
			[_statementType] = statementType
		End Sub

		Public ReadOnly Property StatementType() As StatementType
			Get
				Return [_statementType]
			 End Get
		End Property

		Public Property  Row() As FreightCompanyDataSet.FreightCompanyRow
			Get
				Return [_dataRow]
			End Get
			Set
				[_dataRow] = value
			End Set
		End Property
	End Class
	''' <summary>
	''' Raised by Fill(dataSet, id) when the key lookup returns no row; the protected constructor
	''' supports serialization across remoting boundaries.
	''' </summary>
	<Serializable()> Public Class FreightCompanyNotFoundException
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

	''' <summary>
	''' Raised when the command reports that the UPDLOCK read could not take its lock.
	''' </summary>
	<Serializable()> Public Class FreightCompanyDataLockedException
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

	''' <summary>
	''' Raised when the locked re-read finds the row missing or its values differing from the
	''' captured originals.
	''' </summary>
	<Serializable()> Public Class FreightCompanyDataChangedException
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
	''' Raised when Orders rows still reference a FreightCompany being deleted.
	''' </summary>
	<Serializable()> Public Class OrdersInvalidDeleteException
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

	Public Delegate Sub FreightCompanyUpdateEventHandler(ByVal sender As Object, ByVal e As FreightCompanyEventArgs)

	''' <summary>
	''' Raised after each INSERT, UPDATE or DELETE while the transaction is still open; an exception
	''' from a handler rolls back the whole Update.
	''' </summary>
	Public Event FreightCompanyUpdated As FreightCompanyUpdateEventHandler

	Private Sub OnFreightCompanyUpdated(ByVal e As FreightCompanyEventArgs)
		RaiseEvent FreightCompanyUpdated (Me, e)
	End Sub

	''' <summary>
	''' Raised before each write, after the concurrency check has passed.
	''' </summary>
	Public Event FreightCompanyUpdating As FreightCompanyUpdateEventHandler

	Private Sub OnFreightCompanyUpdating(ByVal e As FreightCompanyEventArgs)
		RaiseEvent FreightCompanyUpdating (Me, e)
	End Sub
#End Region

	''' <summary>
	''' Disposes the per-call DataStore; since InitializeMembers creates a new one each call, the
	''' adapter can be reused afterwards.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose
	End Sub

	''' <summary>
	''' Runs before the DataStore is created and resets the flags and originals so nothing leaks
	''' from a previous call.
	''' </summary>
	Private Sub Initialize()
		resourceManager = Utils.ResourceManager.Instance

		RcdFound47 = 0
		_Gxremove = false
		m__FreightCompanyDescriptionOriginal = New Object
		m__FreightCompanyActiveOriginal = New Object
		scmdbuf = ""
		' A committed or rolled-back SqlTransaction has a null Connection, so a finished
		' transaction is replaced as well as a missing one.
		If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then 
			Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")),IDbTransaction)
		End If
	End Sub
#End Region


End Class
