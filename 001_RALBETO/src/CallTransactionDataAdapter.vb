' Loads CallTransaction rows from SQL Server into a typed CallTransactionDataSet and writes
' changed rows back. Each public operation works through a DataStore that InitializeMembers
' creates and Cleanup disposes. Reads go record by record: a scan method opens a reader,
' ScanLoadCalltransaction copies the current record into rowCallTransaction, and
' LoadDataCalltransaction adds that row and advances until the page is full or the reader ends.
' Update walks the changed rows inside one database transaction and captures original values in
' ReadRowCalltransaction. It then inserts, updates or deletes each row after an optimistic
' concurrency check, raising the Updating and Updated events around each write.
Option Explicit On
Option Strict On

Imports System
Imports System.Data

Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Globalization
Imports Deklarit

Imports Deklarit.Data
Imports Deklarit.Utils

Imports System.Resources
Imports System.Runtime.Serialization
Imports System.Threading

''' <summary>
''' MarshalByRefObject lets an instance be used by reference across application domain boundaries.
''' All working state lives in instance fields that each public operation re-creates, so two
''' operations running at once on one instance would overwrite each other's fields.
''' </summary>
Public Class CallTransactionDataAdapter
Inherits MarshalByRefObject
Implements IDataAdapter, ICallTransactionDataAdapter

	''' <summary>
	''' Typed dataset the current operation reads into or saves from. InitializeMembers sets a fresh
	''' one, and the public methods then replace it with the caller's set.
	''' </summary>
	Public CallTransactionSet As CallTransactionDataSet

	' Used to store the IDbTransaction if a transaction is currently active on this connection
	Public daCurrentTransaction As Idbtransaction
	''' <summary>
	''' Working row shared by all private steps. When loading, it first carries the search key and
	''' then receives the records read. When saving, it is the row being written, or a clone of its
	''' original values when the row is deleted.
	''' </summary>
	Public rowCallTransaction As CallTransactionDataSet.CallTransactionRow
	''' <summary>
	''' Created by GetFillParameters with one CallTransactionID parameter. When set,
	''' Fill(CallTransactionDataSet) loads only the record whose key is the first parameter's value.
	''' </summary>
	Public fillDataParameters() As SqlParameter

	''' <summary>
	''' True while the row being saved is in the Deleted state; Update uses it to send the row to
	''' Delete instead of UpdateCalltransaction.
	''' </summary>
	Private _Gxremove As Boolean
	''' <summary>
	''' Holds the result of the first part of the column comparison in
	''' CheckOptimisticConcurrencyCalltransaction.
	''' </summary>
	Private _Condition As Boolean
	''' <summary>
	''' Every connection in this class comes from this store. It lives for one operation only, from
	''' InitializeMembers to Cleanup.
	''' </summary>
	Private dsDefault As DataStore
	Private resourceManager As System.Resources.ResourceManager
	
	''' <summary>
	''' Set to 1 when the last primary-key read or scan step found a record, and 0 otherwise.
	''' LoadDataCalltransaction loops on it, and FillByCallTransactionID turns it into its Boolean
	''' result.
	''' </summary>
	Private RcdFound13 As Int16
	''' <summary>
	''' Statement kind of the current step. It comes from the row state on save, is forced to Delete
	''' in Delete and to Select while scanning. The concurrency check is skipped when it is Insert,
	''' and the Updating event reports it.
	''' </summary>
	Private Gx_mode As System.Data.StatementType
	Private sMode13 As System.Data.StatementType
	
	 ''' <summary>
	 ''' Column values as they were when the row was loaded, captured by ReadRowCalltransaction and
	 ''' compared with the database by CheckOptimisticConcurrencyCalltransaction.
	 ''' </summary>
	 Dim m__CallDateOriginal As Object
	 Dim m__CallNoteOriginal As Object
	 Dim m__CallOrderOriginal As Object
	 Dim m__CallCompletedOriginal As Object
	 Dim m__EmployeeIDOriginal As Object
	 Dim m__CompanyContactIDOriginal As Object
	
	''' <summary>
	''' SQL text built by the scan methods; its shape depends on the paging arguments.
	''' </summary>
	Private scmdbuf As String 
	''' <summary>
	''' Connection, command and reader for the two per-key COUNT queries; only one count runs per
	''' operation, so both share these fields.
	''' </summary>
	Private connCallTransactionSelect1 As ReadOnlyConnection
	Private cmCallTransactionSelect1 As ReadOnlyCommand
	Private CallTransactionSelect1 As IDataReader
	''' <summary>
	''' Connection, command and reader for the whole-table COUNT query.
	''' </summary>
	Private connCallTransactionSelect2 As ReadOnlyConnection
	Private cmCallTransactionSelect2 As ReadOnlyCommand
	Private CallTransactionSelect2 As IDataReader
	''' <summary>
	''' Read-write connection opened by Update. The concurrency read and the insert, update and
	''' delete commands all run on it, so they share one transaction.
	''' </summary>
	Private connDefault As ReadWriteConnection
	''' <summary>
	''' Scan connection, command and reader. A Scan method opens them, ScanNextCalltransaction
	''' advances the reader, and only ScanEndCalltransaction closes them, so they stay open for the
	''' whole load loop.
	''' </summary>
	Private connCallTransactionSelect5 As ReadOnlyConnection
	Private cmCallTransactionSelect5 As ReadOnlyCommand
	Private CallTransactionSelect5 As IDataReader

	Public Sub New()
	MyBase.New()
	End Sub

	''' <summary>
	''' Initialize resets the per-call fields and resolves Transaction before the DataStore is
	''' built. The dataset created here is replaced by the caller's set in every public path that
	''' uses one.
	''' </summary>
	Private Sub InitializeMembers()
		CallTransactionSet = New CallTransactionDataSet()
		Me.Initialize()
		dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
	End Sub

	''' <summary>
	''' Transaction that writes are opened with. If it is Nothing or has no connection when
	''' Initialize runs, it is replaced by the value held in the thread's named data slot.
	''' </summary>
	Public Property Transaction() As Idbtransaction
	Get
		Return Me.daCurrentTransaction
	End Get
	Set (ByVal Value As Idbtransaction)
		Me.daCurrentTransaction = Value
		End Set
	End Property

	''' <summary>
	''' The setter discards the value, and reads always report Passthrough.
	''' </summary>
	Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements Idataadapter.MissingMappingAction
	Get
		Return System.Data.MissingMappingAction.Passthrough
	End Get
	Set (ByVal Value As System.Data.MissingMappingAction)
	End Set
	End Property

	''' <summary>
	''' The setter discards the value, and reads always report Ignore.
	''' </summary>
	Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements Idataadapter.MissingSchemaAction
	Get
		Return System.Data.MissingSchemaAction.Ignore
	End Get
	Set (ByVal Value As System.Data.MissingSchemaAction)
	End Set
	End Property

	''' <summary>
	''' Returns a new empty collection on each read, so mappings a caller adds to it are not kept.
	''' </summary>
	Public ReadOnly Property TableMappings() As ITableMappingCollection Implements Idataadapter.TableMappings
	Get
		Dim mappings As New DataTableMappingCollection()
		Return mappings 
	End Get
	End Property

	''' <summary>
	''' Does not query the database or change any schema. It returns the tables already in the given
	''' dataset and ignores schemaType; an empty dataset gives a zero-length array.
	''' </summary>
	Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
		Dim Table(0 To dataSet.Tables.Count - 1) As DataTable
		dataSet.Tables.CopyTo(Table, 0)
		Return Table
	End Function

	''' <summary>
	''' Loads the one record whose key is read from the CallTransactionID column. Because it goes
	''' through Fill by key, a missing record raises CallTransactionNotFoundException.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As CallTransactionDataSet, ByVal dataRecord As System.Data.IDataRecord) As Integer
		Return Fill(dataSet, CType(dataRecord("CallTransactionID"), Integer))
	End Function

	''' <summary>
	''' Same as the IDataRecord overload, with the key taken from a DataRow.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As CallTransactionDataSet, ByVal dataRecord As System.Data.DataRow) As Integer
		Return Fill(dataSet, CType(dataRecord("CallTransactionID"), Integer))
	End Function

	''' <summary>
	''' Builds a detached row holding only the key and lets GetByPrimaryKey fill its other columns;
	''' the row is added to the table only if found. AcceptChanges runs on the whole dataset, so the
	''' new row and any changes the caller already had pending become Unchanged. A missing key
	''' returns False rather than throwing.
	''' </summary>
	Public Overridable Function FillByCallTransactionID(ByVal dataSet As CallTransactionDataSet, ByVal callTransactionID As Integer) As Boolean Implements ICallTransactionDataAdapter.FillByCallTransactionID
		InitializeMembers()
		Me.CallTransactionSet = dataSet
		rowCallTransaction = dataSet.CallTransaction. NewCallTransactionRow
		rowCallTransaction.CallTransactionID = callTransactionID 
		Try
			LoadTableCalltransaction() 
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try
		' The flag is still valid here, because Cleanup only disposes the DataStore.
		If RcdFound13=0 Then
			Return false 
		End if
		Return true
	End Function

	''' <summary>
	''' Returns 0 rather than a row count. A missing key becomes CallTransactionNotFoundException,
	''' whose inex message is formatted with the table name.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As CallTransactionDataSet, ByVal callTransactionID As Integer) As Integer Implements ICallTransactionDataAdapter.Fill
		If Not FillByCallTransactionID(dataSet, callTransactionID) Then
			Throw new CallTransactionNotFoundException(string.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "CallTransaction"))
		End If
		Return 0 
	End Function

	''' <summary>
	''' With fill parameters, it loads one record, using the first parameter's value parsed as an
	''' integer. Otherwise it loads the whole table in CallTransactionID order, with startRow 0 and
	''' maxRows -1 meaning no limit.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As CallTransactionDataSet) As Integer Implements ICallTransactionDataAdapter.Fill
		If fillDataParameters  isnot Nothing Then
			Fill(dataSet, integer.Parse(fillDataParameters(0).Value.ToString))
		Else 
			Try
				InitializeMembers()
				Me.CallTransactionSet = dataSet
				LoadChildCalltransaction(0, -1) 
				dataSet.AcceptChanges()
			Finally
				Cleanup()
			End Try
		End If

		Return 0 
	End Function

	''' <summary>
	''' The new row carries the EmployeeID filter into ScanByEmployeeID and then becomes the first
	''' loaded row. It is not added to the table when no record matches.
	''' </summary>
	Public Overridable Function FillByEmployeeID(ByVal dataSet As CallTransactionDataSet, ByVal employeeID As Integer) As Integer Implements ICallTransactionDataAdapter.FillByEmployeeID
		InitializeMembers()
		Me.CallTransactionSet = dataSet
		rowCallTransaction = dataSet.CallTransaction. NewCallTransactionRow
		rowCallTransaction.EmployeeID = employeeID 
		Try
			LoadByEmployeeID(0, -1) 
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try
		Return 0 
	End Function

	''' <summary>
	''' Pages through rows with this EmployeeID in CallTransactionID order. For example, startRow 20
	''' and maxRows 10 load the 21st to 30th matches. A negative maxRows ignores startRow and loads
	''' every match.
	''' </summary>
	Public Overridable Function FillPageByEmployeeID(ByVal dataSet As CallTransactionDataSet, ByVal employeeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICallTransactionDataAdapter.FillPageByEmployeeID
		InitializeMembers()
		Me.CallTransactionSet = dataSet
		rowCallTransaction = dataSet.CallTransaction. NewCallTransactionRow
		rowCallTransaction.EmployeeID = employeeID 
		Try
			LoadByEmployeeID(startRow, maxRows) 
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try
		Return 0 
	End Function

	''' <summary>
	''' Opens and disposes its own DataStore and leaves every dataset untouched.
	''' </summary>
	Public Overridable Function GetRecordCountByEmployeeID(ByVal employeeID As Integer) As Integer Implements ICallTransactionDataAdapter.GetRecordCountByEmployeeID
		InitializeMembers()
		Try
			Return GetInternalRecordCountByEmployeeID(employeeID)
		Finally
			Cleanup()
		End Try
	End Function

	''' <summary>
	''' Reads the single COUNT(*) value from column 0 of the reader FetchData returns, mapping a
	''' DBNull result to 0. The reader and connection are closed before returning.
	''' </summary>
	Private Function GetInternalRecordCountByEmployeeID(ByVal employeeID As Integer) As Integer

		connCallTransactionSelect1 = dsDefault.GetReadOnlyConnection()
		 cmCallTransactionSelect1 = connCallTransactionSelect1.GetCommand(
		  "SELECT COUNT(*) FROM [CallTransaction] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ",
		  False
		 )

		 ' The parameter is added only when the command has none, so a command that already
		 ' carries it does not get a second one.
		 If cmCallTransactionSelect1.IDbCommand.Parameters.Count=0 Then
		  cmCallTransactionSelect1.IDbCommand.Parameters.Add(New SqlParameter("@EmployeeID", SqlDbType.Int))
		 End If
		 cmCallTransactionSelect1.SetParameter(0, employeeID)

		 CallTransactionSelect1 = cmCallTransactionSelect1.FetchData()

		 Dim result As Integer
		 If CallTransactionSelect1.IsDBNull(0) Then
			result = 0
		 Else
		  result = CallTransactionSelect1.GetInt32(0)
		 End If

		 CallTransactionSelect1.Close()

		 dsDefault.CloseConnection(connCallTransactionSelect1)

		 Return result 

	End Function


	''' <summary>
	''' Same flow as FillByEmployeeID, with CompanyContactID as the filter carried in the new row.
	''' </summary>
	Public Overridable Function FillByCompanyContactID(ByVal dataSet As CallTransactionDataSet, ByVal companyContactID As Integer) As Integer Implements ICallTransactionDataAdapter.FillByCompanyContactID
		InitializeMembers()
		Me.CallTransactionSet = dataSet
		rowCallTransaction = dataSet.CallTransaction. NewCallTransactionRow
		rowCallTransaction.CompanyContactID = companyContactID 
		Try
			LoadByCompanyContactID(0, -1) 
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try
		Return 0 
	End Function

	''' <summary>
	''' Pages through rows with this CompanyContactID in CallTransactionID order; startRow and
	''' maxRows behave as in FillPageByEmployeeID.
	''' </summary>
	Public Overridable Function FillPageByCompanyContactID(ByVal dataSet As CallTransactionDataSet, ByVal companyContactID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICallTransactionDataAdapter.FillPageByCompanyContactID
		InitializeMembers()
		Me.CallTransactionSet = dataSet
		rowCallTransaction = dataSet.CallTransaction. NewCallTransactionRow
		rowCallTransaction.CompanyContactID = companyContactID 
		Try
			LoadByCompanyContactID(startRow, maxRows) 
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try
		Return 0 
	End Function

	Public Overridable Function GetRecordCountByCompanyContactID(ByVal companyContactID As Integer) As Integer Implements ICallTransactionDataAdapter.GetRecordCountByCompanyContactID
		InitializeMembers()
		Try
			Return GetInternalRecordCountByCompanyContactID(companyContactID)
		Finally
			Cleanup()
		End Try
	End Function

	''' <summary>
	''' Same single-value read as the EmployeeID count, filtered on CompanyContactID.
	''' </summary>
	Private Function GetInternalRecordCountByCompanyContactID(ByVal companyContactID As Integer) As Integer

		connCallTransactionSelect1 = dsDefault.GetReadOnlyConnection()
		 cmCallTransactionSelect1 = connCallTransactionSelect1.GetCommand(
		  "SELECT COUNT(*) FROM [CallTransaction] (NOLOCK) WHERE [CompanyContactID] = @CompanyContactID ",
		  False
		 )

		 If cmCallTransactionSelect1.IDbCommand.Parameters.Count=0 Then
		  cmCallTransactionSelect1.IDbCommand.Parameters.Add(New SqlParameter("@CompanyContactID", SqlDbType.Int))
		 End If
		 cmCallTransactionSelect1.SetParameter(0, companyContactID)

		 CallTransactionSelect1 = cmCallTransactionSelect1.FetchData()

		 Dim result As Integer
		 If CallTransactionSelect1.IsDBNull(0) Then
			result = 0
		 Else
		  result = CallTransactionSelect1.GetInt32(0)
		 End If

		 CallTransactionSelect1.Close()

		 dsDefault.CloseConnection(connCallTransactionSelect1)

		 Return result 

	End Function

	''' <summary>
	''' Accepts any DataSet. A typed set is filled directly. Any other set gets a temporary typed
	''' set filled with all rows, which is then merged into it, adding the CallTransaction table if
	''' it is missing.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, ICallTransactionDataAdapter.Fill
		CallTransactionSet = TryCast(dataSet, CallTransactionDataSet)
		If CallTransactionSet Is Nothing Then
			CallTransactionSet = New CallTransactionDataSet()
			Fill(CallTransactionSet)
			dataSet.Merge(CallTransactionSet)
			Return 0 
		End If
		Return Fill(CallTransactionSet)
	End Function

	''' <summary>
	''' Loads one page of the whole table in CallTransactionID order; startRow is used only when
	''' maxRows is zero or more.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As CallTransactionDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICallTransactionDataAdapter.FillPage
		InitializeMembers()
		Me.CallTransactionSet = dataSet
		Try
			LoadChildCalltransaction(startRow, maxRows) 
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try
		Return 0 
	End Function

	Public Overridable Function GetRecordCount() As Integer Implements ICallTransactionDataAdapter.GetRecordCount
		InitializeMembers()
		Try
			Return GetInternalRecordCount()
		Finally
			Cleanup()
		End Try
	End Function

	''' <summary>
	''' Counts every row in the table, mapping a DBNull result to 0.
	''' </summary>
	Private Function GetInternalRecordCount() As Integer

		connCallTransactionSelect2 = dsDefault.GetReadOnlyConnection()
		 cmCallTransactionSelect2 = connCallTransactionSelect2.GetCommand(
		  "SELECT COUNT(*) FROM [CallTransaction] (NOLOCK) ",
		  False
		 )

		 CallTransactionSelect2 = cmCallTransactionSelect2.FetchData()

		 Dim result As Integer
		 If CallTransactionSelect2.IsDBNull(0) Then
			result = 0
		 Else
		  result = CallTransactionSelect2.GetInt32(0)
		 End If

		 CallTransactionSelect2.Close()

		 dsDefault.CloseConnection(connCallTransactionSelect2)

		 Return result 

	End Function

	''' <summary>
	''' Creates the parameter array once and returns that same array on later calls; setting its
	''' Value makes Fill(CallTransactionDataSet) load that single record.
	''' </summary>
	Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
		If fillDataParameters Is Nothing Then
			Dim parameterCallTransactionID As New SqlParameter("CallTransactionID", SqlDbType.Int) 
			fillDataParameters = New SqlParameter() {parameterCallTransactionID}
		End If

		Return fillDataParameters
	End Function

	''' <summary>
	''' Saves every changed row of the set in one transaction on connDefault, which is obtained
	''' using daCurrentTransaction. A dataset that is not typed fails the CType cast inside the
	''' first Try and is rethrown after Cleanup. Nothing passes the cast and ends in
	''' ArgumentException with the nulldset message. Returns 0 in every successful case.
	''' </summary>
	Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update, ICallTransactionDataAdapter.Update
		InitializeMembers()
		Try
			connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
			CallTransactionSet = CType(dataSet, CallTransactionDataSet)
		Catch
			Cleanup()
			Throw
		End Try
		If Not (CallTransactionSet Is Nothing) Then
			Try
				connDefault.BeginTransaction()
				Try
					Dim row As CallTransactionDataSet.CallTransactionRow
					For Each row In CallTransactionSet.CallTransaction
						rowCallTransaction = row

						' Rows that IsRowChanged reports as unchanged are skipped with no database
						' call. ReadRowCalltransaction must run before the write: it sets Gx_mode,
						' captures the original values and, for a deleted row, swaps in a readable
						' clone.
						If DataSetUtil.IsRowChanged(rowCallTransaction) Then
							ReadRowCalltransaction() 
	
							' Added rows are inserted. Other changed rows are deleted when
							' ReadRowCalltransaction flagged them as Deleted, and updated
							' otherwise.
							If (rowCallTransaction.RowState = System.Data.DataRowState.Added) Then
								InsertCalltransaction() 
							 Else
								If _Gxremove Then
									Delete()
								Else
									UpdateCalltransaction() 
								End If
							End If
						End If
					Next

					' This is reached only when every row has been saved and committed. On
					' failure AcceptChanges is not called, so the rows keep their pending states.
					connDefault.Commit()
					dataSet.AcceptChanges()
				Catch ex As System.Exception
					' A failure in any row rolls back every row already written in this call, then
					' the exception is rethrown.
					connDefault.Rollback()
					Throw
				End Try
			Finally
				Cleanup()
			End Try
		Else
			Cleanup()
			Throw new ArgumentException(resourceManager.GetString("nulldset"))
		End If
		Return 0 
	End Function

	''' <summary>
	''' The filled row is added only when the key was found; otherwise the detached row is dropped.
	''' </summary>
	Private Sub LoadTableCalltransaction()
		GetByPrimaryKey()
		If RcdFound13 = 1 Then
			AddRowCalltransaction()
		End If
	End Sub

	Private Sub LoadRowCalltransaction()
		AddRowCalltransaction()
	End Sub

	''' <summary>
	''' Must run before any write for the row, since the write methods rely on Gx_mode, the captured
	''' originals and, for deletions, the cloned row.
	''' </summary>
	Private Sub ReadRowCalltransaction()
	Gx_mode = Deklarit.Utils.Mode.FromRowState(rowCallTransaction.RowState)
	If rowCallTransaction.RowState <> DataRowState.Deleted Then
			' Skipped for deleted rows, because the current values of a deleted DataRow cannot be
			' read or written.
			rowCallTransaction("CallDate") = DateTimeUtil.ResetMillisecondsObject(rowCallTransaction("CallDate"))
	End If
	' Added rows have no Original version, so their current values are captured instead; the
	' concurrency check is skipped whenever Gx_mode is Insert.
	If rowCallTransaction.RowState <> DataRowState.Added Then
			m__CallDateOriginal = rowCallTransaction("CallDate",DataRowVersion.Original)
			m__CallNoteOriginal = rowCallTransaction("CallNote",DataRowVersion.Original)
			m__CallOrderOriginal = rowCallTransaction("CallOrder",DataRowVersion.Original)
			m__CallCompletedOriginal = rowCallTransaction("CallCompleted",DataRowVersion.Original)
			m__EmployeeIDOriginal = rowCallTransaction("EmployeeID",DataRowVersion.Original)
			m__CompanyContactIDOriginal = rowCallTransaction("CompanyContactID",DataRowVersion.Original)
	Else
			m__CallDateOriginal = rowCallTransaction("CallDate")
			m__CallNoteOriginal = rowCallTransaction("CallNote")
			m__CallOrderOriginal = rowCallTransaction("CallOrder")
			m__CallCompletedOriginal = rowCallTransaction("CallCompleted")
			m__EmployeeIDOriginal = rowCallTransaction("EmployeeID")
			m__CompanyContactIDOriginal = rowCallTransaction("CompanyContactID")
	End If
	_Gxremove = (rowCallTransaction.RowState = DataRowState.Deleted)
	If _Gxremove Then
		' Replaces the working row with a copy of its original values, so Delete and the events
		' can read CallTransactionID, which a deleted row cannot give.
		rowCallTransaction = CType(DataSetUtil.CloneOriginalDataRow(rowCallTransaction), CallTransactionDataSet.CallTransactionRow)
	End If
	End Sub

	''' <summary>
	''' Called only after a write reported a foreign-key error, to name the missing parent. It
	''' checks Employee first, then CompanyContact, and throws the matching exception for the first
	''' key not found. If both parents exist it still throws, so it never returns normally.
	''' </summary>
	Private Sub CheckIntegrityErrorsCalltransaction()
		Dim connEmployee As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
		Dim cmEmployee As ReadOnlyCommand
		Dim EmployeeIntegrity As IDataReader
		cmEmployee = connEmployee.GetCommand("SELECT [EmployeeID] FROM [Employee] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ", False)
		If cmEmployee.IDbCommand.Parameters.Count = 0 Then
			cmEmployee.IDbCommand.Parameters.Add(New SqlParameter("@EmployeeID", SqlDbType.Int))
		End If
		cmEmployee.SetParameter(0, rowCallTransaction("EmployeeID"))
		EmployeeIntegrity = cmEmployee.FetchData()
		' The reader and connection are closed before throwing, since the exception leaves the
		' method.
		If Not cmEmployee.HasMoreRows Then
			EmployeeIntegrity.Close()
			dsDefault.CloseConnection(connEmployee) 
			Throw New EmployeeForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Employee"))
		End If
		EmployeeIntegrity.Close()
		dsDefault.CloseConnection(connEmployee) 

		Dim connCompanyContact As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
		Dim cmCompanyContact As ReadOnlyCommand
		Dim CompanyContactIntegrity As IDataReader
		cmCompanyContact = connCompanyContact.GetCommand("SELECT [CompanyContactID] FROM [CompanyContact] (NOLOCK) WHERE [CompanyContactID] = @CompanyContactID ", False)
		If cmCompanyContact.IDbCommand.Parameters.Count = 0 Then
			cmCompanyContact.IDbCommand.Parameters.Add(New SqlParameter("@CompanyContactID", SqlDbType.Int))
		End If
		cmCompanyContact.SetParameter(0, rowCallTransaction("CompanyContactID"))
		CompanyContactIntegrity = cmCompanyContact.FetchData()
		If Not cmCompanyContact.HasMoreRows Then
			CompanyContactIntegrity.Close()
			dsDefault.CloseConnection(connCompanyContact) 
			Throw New CompanyContactForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "CompanyContact"))
		End If
		CompanyContactIntegrity.Close()
		dsDefault.CloseConnection(connCompanyContact)

		' Inside this class the name resolves to the nested ForeignKeyNotFoundException, carrying
		' the refinterror message for an error tied to neither checked parent.
		Throw New ForeignKeyNotFoundException(resourceManager.GetString("refinterror")) 
	End Sub

	''' <summary>
	''' Reads the record whose key is in rowCallTransaction and overwrites all seven columns of that
	''' row, setting RcdFound13 to 1. If there is no record it sets RcdFound13 to 0 and leaves the
	''' row as it was. It runs on a read-only connection with NOLOCK, outside any write transaction.
	''' </summary>
	Private Sub GetByPrimaryKey()
		Dim connCallTransactionSelect As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
		Dim cmCallTransactionSelect As ReadOnlyCommand
		Dim CallTransactionSelect As IDataReader
		cmCallTransactionSelect = connCallTransactionSelect.GetCommand("SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] FROM [CallTransaction] (NOLOCK) WHERE [CallTransactionID] = @CallTransactionID ", False)
		If cmCallTransactionSelect.IDbCommand.Parameters.Count = 0 Then
			cmCallTransactionSelect.IDbCommand.Parameters.Add(New SqlParameter("@CallTransactionID", SqlDbType.Int))
		End If
		cmCallTransactionSelect.SetParameter(0, rowCallTransaction("CallTransactionID"))
		CallTransactionSelect = cmCallTransactionSelect.FetchData()
		If cmCallTransactionSelect.HasMoreRows Then
			RcdFound13 = 1
			rowCallTransaction("CallTransactionID") = dsDefault.Db.GetInt32(CallTransactionSelect, 0)
			rowCallTransaction("CallDate") = dsDefault.Db.GetDateTime(CallTransactionSelect, 1)
			rowCallTransaction("CallNote") = dsDefault.Db.GetString(CallTransactionSelect, 2)
			rowCallTransaction("CallOrder") = dsDefault.Db.GetBoolean(CallTransactionSelect, 3)
			rowCallTransaction("CallCompleted") = dsDefault.Db.GetBoolean(CallTransactionSelect, 4)
			rowCallTransaction("EmployeeID") = dsDefault.Db.GetInt32(CallTransactionSelect, 5)
			rowCallTransaction("CompanyContactID") = dsDefault.Db.GetInt32(CallTransactionSelect, 6)
			sMode13 = Gx_mode
			Gx_mode = System.Data.StatementType.Select
			Gx_mode = sMode13
		Else
			RcdFound13 = 0
		End If
		CallTransactionSelect.Close()
		dsDefault.CloseConnection(connCallTransactionSelect)
	End Sub

	''' <summary>
	''' Runs only when Gx_mode is not Insert. The SELECT uses UPDLOCK on connDefault, so inside the
	''' Update transaction the row stays locked against other writers until commit or rollback.
	''' </summary>
	Private Sub CheckOptimisticConcurrencyCalltransaction()
		If Not (Gx_mode = System.Data.StatementType.Insert) Then
			Dim cmCallTransactionSelect As ReadWriteCommand
			Dim CallTransactionSelect As IDataReader
			cmCallTransactionSelect = connDefault.GetCommand( _
			                          "SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], " & _
			                          "[CallCompleted], [EmployeeID], [CompanyContactID] FROM [CallTransaction] (UPDLOCK) WHERE [CallTransactionID] = @CallTransactionID ", False)
			If cmCallTransactionSelect.IDbCommand.Parameters.Count = 0 Then
				cmCallTransactionSelect.IDbCommand.Parameters.Add(New SqlParameter("@CallTransactionID", SqlDbType.Int))
			End If
			cmCallTransactionSelect.SetParameter(0, rowCallTransaction("CallTransactionID"))
			CallTransactionSelect = cmCallTransactionSelect.FetchData()
			' A locked row raises CallTransactionDataLockedException before any column is
			' compared.
			If cmCallTransactionSelect.Locked Then
				CallTransactionSelect.Close()
				Throw New CallTransactionDataLockedException( _
				   String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "CallTransaction"))
			End If

			_Condition = False
			
			' The row counts as changed when it no longer exists or any non-key column differs
			' from the captured originals. For example, a row loaded with CallCompleted False that
			' another user set to True reads back True. False.Equals(True) fails, and
			' CallTransactionDataChangedException stops the write. OrElse stops at a missing row
			' before any column is read.
			If ((Not cmCallTransactionSelect.HasMoreRows) OrElse ((Not DateTimeUtil.ObjectDateTimeEquals(Me.m__CallDateOriginal, dsDefault.Db.GetDateTime(CallTransactionSelect, 1))) OrElse ((Not StringUtil.ObjectStringEquals(Me.m__CallNoteOriginal, dsDefault.Db.GetString(CallTransactionSelect, 2))) OrElse ((Not m__CallOrderOriginal.Equals(dsDefault.Db.GetBoolean(CallTransactionSelect, 3))) OrElse (Not m__CallCompletedOriginal.Equals(dsDefault.Db.GetBoolean(CallTransactionSelect, 4)))))) OrElse (Not m__EmployeeIDOriginal.Equals(dsDefault.Db.GetInt32(CallTransactionSelect, 5)))) Then
				_Condition = True
			End If
			' CompanyContactID is compared here and combined with the result above.
			If (_Condition OrElse (Not m__CompanyContactIDOriginal.Equals(dsDefault.Db.GetInt32(CallTransactionSelect, 6)))) Then
				CallTransactionSelect.Close()
				Throw New CallTransactionDataChangedException( _
				   String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "CallTransaction"))
			End If
			CallTransactionSelect.Close()
		End If
	End Sub

	''' <summary>
	''' Order is concurrency check, Updating event, INSERT, identity read, foreign-key check, then
	''' Updated event, so an Updating handler sees the row before any SQL for it runs.
	''' </summary>
	Private Sub InsertCalltransaction()
		Dim cmCallTransactionInsert As ReadWriteCommand
		Dim identity As IDataReader
		CheckOptimisticConcurrencyCalltransaction()
		AfterConfirmCalltransaction()
		' CallTransactionID is not inserted. SCOPE_IDENTITY in the same batch returns the identity
		' generated by this INSERT, not one from a trigger or another session.
		cmCallTransactionInsert = connDefault.GetCommand(
		"INSERT INTO [CallTransaction] ([CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID]) VALUES (" & _
		"@CallDate, " & _
		"@CallNote, " & _
		"@CallOrder, " & _
		"@CallCompleted, " & _
		"@EmployeeID, " & _
		"@CompanyContactID); SELECT SCOPE_IDENTITY()", False)
		If cmCallTransactionInsert.IDbCommand.Parameters.Count = 0 Then
			cmCallTransactionInsert.IDbCommand.Parameters.Add(New SqlParameter("@CallDate", SqlDbType.DateTime))
			cmCallTransactionInsert.IDbCommand.Parameters.Add(New SqlParameter("@CallNote", SqlDbType.VarChar, 500))
			cmCallTransactionInsert.IDbCommand.Parameters.Add(New SqlParameter("@CallOrder", SqlDbType.Bit))
			cmCallTransactionInsert.IDbCommand.Parameters.Add(New SqlParameter("@CallCompleted", SqlDbType.Bit))
			cmCallTransactionInsert.IDbCommand.Parameters.Add(New SqlParameter("@EmployeeID", SqlDbType.Int))
			cmCallTransactionInsert.IDbCommand.Parameters.Add(New SqlParameter("@CompanyContactID", SqlDbType.Int))
		End If

		cmCallTransactionInsert.ErrorMask = CType(2, ErrorMask)

		cmCallTransactionInsert.SetParameterDateTimeObject(0, rowCallTransaction("CallDate"))
		cmCallTransactionInsert.SetParameter(1, rowCallTransaction("CallNote"))
		cmCallTransactionInsert.SetParameter(2, rowCallTransaction("CallOrder"))
		cmCallTransactionInsert.SetParameter(3, rowCallTransaction("CallCompleted"))
		cmCallTransactionInsert.SetParameter(4, rowCallTransaction("EmployeeID"))
		cmCallTransactionInsert.SetParameter(5, rowCallTransaction("CompanyContactID"))
		identity = cmCallTransactionInsert.FetchData()
		' The identity is read only when the command reported neither a foreign-key nor a
		' duplicate-key error. SCOPE_IDENTITY yields a decimal, hence GetDecimal and
		' Convert.ToInt32. Writing it into the row gives the caller's dataset the key the database
		' assigned.
		If ((Not (cmCallTransactionInsert.ForeignKeyError)) AndAlso (Not cmCallTransactionInsert.DupKey)) Then
			rowCallTransaction.CallTransactionID = Convert.ToInt32(identity.GetDecimal(0))
		End If
		identity.Close()
		' A foreign-key error always ends in an exception from
		' CheckIntegrityErrorsCalltransaction, so the Updated event is not raised for that row.
		If cmCallTransactionInsert.ForeignKeyError Then
			CheckIntegrityErrorsCalltransaction()
		End If
		
		OnCallTransactionUpdated(New CallTransactionEventArgs(rowCallTransaction, System.Data.StatementType.Insert))
		EndLevelCalltransaction() 
	End Sub

	''' <summary>
	''' Writes the six non-key columns by CallTransactionID. Parameters are added in the order of
	''' the SetParameter indexes 0 to 6, with the key last for the WHERE clause; changing either
	''' order breaks the mapping.
	''' </summary>
	Private Sub UpdateCalltransaction() 
		Dim cmCallTransactionUpdate As ReadWriteCommand
		CheckOptimisticConcurrencyCalltransaction()
		AfterConfirmCalltransaction()
		cmCallTransactionUpdate = connDefault.GetCommand(
		"UPDATE [CallTransaction] SET [CallDate]=@CallDate, [CallNote]=@CallNote, [CallOrder]=@CallOrder, [CallCompleted]=@CallCompleted, [EmployeeID]=@EmployeeID, [CompanyContactID]=@CompanyContactID " & 
		"" & 
		" WHERE [CallTransactionID] = @CallTransactionID", False)
		If cmCallTransactionUpdate.IDbCommand.Parameters.Count = 0 Then
			cmCallTransactionUpdate.IDbCommand.Parameters.Add(New SqlParameter("@CallDate", SqlDbType.DateTime))
			cmCallTransactionUpdate.IDbCommand.Parameters.Add(New SqlParameter("@CallNote", SqlDbType.VarChar, 500))
			cmCallTransactionUpdate.IDbCommand.Parameters.Add(New SqlParameter("@CallOrder", SqlDbType.Bit))
			cmCallTransactionUpdate.IDbCommand.Parameters.Add(New SqlParameter("@CallCompleted", SqlDbType.Bit))
			cmCallTransactionUpdate.IDbCommand.Parameters.Add(New SqlParameter("@EmployeeID", SqlDbType.Int))
			cmCallTransactionUpdate.IDbCommand.Parameters.Add(New SqlParameter("@CompanyContactID", SqlDbType.Int))
			cmCallTransactionUpdate.IDbCommand.Parameters.Add(New SqlParameter("@CallTransactionID", SqlDbType.Int))
		End If

		cmCallTransactionUpdate.ErrorMask = CType(2, ErrorMask)

		cmCallTransactionUpdate.SetParameterDateTimeObject(0, rowCallTransaction("CallDate"))
		cmCallTransactionUpdate.SetParameter(1, rowCallTransaction("CallNote"))
		cmCallTransactionUpdate.SetParameter(2, rowCallTransaction("CallOrder"))
		cmCallTransactionUpdate.SetParameter(3, rowCallTransaction("CallCompleted"))
		cmCallTransactionUpdate.SetParameter(4, rowCallTransaction("EmployeeID"))
		cmCallTransactionUpdate.SetParameter(5, rowCallTransaction("CompanyContactID"))
		cmCallTransactionUpdate.SetParameter(6, rowCallTransaction("CallTransactionID"))
		cmCallTransactionUpdate.ExecuteStmt() 

		' As with inserts, a foreign-key error turns into an exception naming the missing parent
		' before the Updated event.
		If cmCallTransactionUpdate.ForeignKeyError Then
			CheckIntegrityErrorsCalltransaction()
		End If
		OnCallTransactionUpdated(New CallTransactionEventArgs(rowCallTransaction, System.Data.StatementType.Update))
		EndLevelCalltransaction() 
	End Sub

	''' <summary>
	''' Gx_mode is set to Delete first, so the concurrency check runs and the Updating event reports
	''' a delete. The statement matches on CallTransactionID alone; a stale row is caught by the
	''' concurrency check before it.
	''' </summary>
	Private Sub Delete()
		Dim cmCallTransactionDelete As ReadWriteCommand
		Gx_mode = System.Data.StatementType.Delete
		CheckOptimisticConcurrencyCalltransaction()
		AfterConfirmCalltransaction()
		cmCallTransactionDelete = connDefault.GetCommand( _
		 "DELETE FROM [CallTransaction] " & 
		 " WHERE [CallTransactionID] = @CallTransactionID", False)
		 If cmCallTransactionDelete.IDbCommand.Parameters.Count=0 Then
		 	cmCallTransactionDelete.IDbCommand.Parameters.Add(New SqlParameter("@CallTransactionID", SqlDbType.Int))
		 End If
		 
		 cmCallTransactionDelete.ErrorMask = CType(2, ErrorMask)
		 
		cmCallTransactionDelete.SetParameter(0, rowCallTransaction("CallTransactionID"))
		cmCallTransactionDelete.ExecuteStmt()
		OnCallTransactionUpdated(new CallTransactionEventArgs(rowCallTransaction, System.Data.StatementType.Delete))
		' Deletes the working row, which at this point is the clone made by
		' ReadRowCalltransaction.
		rowCallTransaction.Delete()
		sMode13 = Gx_mode
		Gx_mode = System.Data.StatementType.Delete
		EndLevelCalltransaction()
		Gx_mode = sMode13
	End Sub

	Private Sub EndLevelCalltransaction()
	End Sub

	''' <summary>
	''' Builds one of three queries from the paging arguments and binds the EmployeeID held in
	''' rowCallTransaction. It then loads the first record into that same row, leaving the reader
	''' and connection open for LoadDataCalltransaction.
	''' </summary>
	Private Sub ScanByEmployeeID(ByVal startRow As Integer, ByVal maxRows As Integer) 
		connCallTransactionSelect5 = dsDefault.GetReadOnlyConnection()
		If maxRows >= 0
			If startRow = 0
				' With startRow 0 nothing has to be skipped, so a single TOP is enough; maxRows 0
				' returns no rows.
				scmdbuf = "SELECT TOP " & maxRows.ToString & " " & " [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] FROM [CallTransaction] (NOLOCK) WHERE [EmployeeID] = @EmployeeID " + "ORDER BY [CallTransactionID]"
			Else
				' The nested TOP queries skip then take. The inner query finds the first startRow
				' keys, the middle one takes the next maxRows keys not among them, and the outer
				' returns those rows in key order. For example, startRow 20 and maxRows 10 return
				' the keys ranked 21 to 30.
				scmdbuf = "SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] FROM [CallTransaction] (NOLOCK) WHERE [CallTransactionID] IN ( SELECT TOP " & maxRows.ToString & " [CallTransactionID] " & " FROM [CallTransaction] (NOLOCK) WHERE [EmployeeID] = @EmployeeID AND [CallTransactionID] NOT IN ( SELECT TOP " & startRow.ToString & " [CallTransactionID] " & " FROM [CallTransaction] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ORDER BY [CallTransactionID]) ORDER BY [CallTransactionID]) ORDER BY [CallTransactionID]"
			End If
		Else
			' A negative maxRows returns all matching rows, and startRow is ignored.
			scmdbuf = "SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] FROM [CallTransaction] (NOLOCK) WHERE [EmployeeID] = @EmployeeID " + "ORDER BY [CallTransactionID] "
		End If
		cmCallTransactionSelect5 = connCallTransactionSelect5.GetCommand(scmdbuf, False)
		If cmCallTransactionSelect5.IDbCommand.Parameters.Count = 0 Then
			cmCallTransactionSelect5.IDbCommand.Parameters.Add(New SqlParameter("@EmployeeID", SqlDbType.Int))
		End If
		cmCallTransactionSelect5.SetParameter(0, rowCallTransaction("EmployeeID"))
		CallTransactionSelect5 = cmCallTransactionSelect5.FetchData()
		RcdFound13 = 0
		ScanLoadCalltransaction() 
	End Sub

	''' <summary>
	''' Same three query shapes as ScanByEmployeeID, filtered on the CompanyContactID held in
	''' rowCallTransaction.
	''' </summary>
	Private Sub ScanByCompanyContactID(ByVal startRow As Integer, ByVal maxRows As Integer) 
		connCallTransactionSelect5 = dsDefault.GetReadOnlyConnection()
		If maxRows >= 0
			If startRow = 0
				scmdbuf = "SELECT TOP " & maxRows.ToString & " " & " [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] FROM [CallTransaction] (NOLOCK) WHERE [CompanyContactID] = @CompanyContactID " + "ORDER BY [CallTransactionID]"
			Else
				scmdbuf = "SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] FROM [CallTransaction] (NOLOCK) WHERE [CallTransactionID] IN ( SELECT TOP " & maxRows.ToString & " [CallTransactionID] " & " FROM [CallTransaction] (NOLOCK) WHERE [CompanyContactID] = @CompanyContactID AND [CallTransactionID] NOT IN ( SELECT TOP " & startRow.ToString & " [CallTransactionID] " & " FROM [CallTransaction] (NOLOCK) WHERE [CompanyContactID] = @CompanyContactID ORDER BY [CallTransactionID]) ORDER BY [CallTransactionID]) ORDER BY [CallTransactionID]"
			End If
		Else
			scmdbuf = "SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] FROM [CallTransaction] (NOLOCK) WHERE [CompanyContactID] = @CompanyContactID " + "ORDER BY [CallTransactionID] "
		End If
		cmCallTransactionSelect5 = connCallTransactionSelect5.GetCommand(scmdbuf, False)
		If cmCallTransactionSelect5.IDbCommand.Parameters.Count = 0 Then
			cmCallTransactionSelect5.IDbCommand.Parameters.Add(New SqlParameter("@CompanyContactID", SqlDbType.Int))
		End If
		cmCallTransactionSelect5.SetParameter(0, rowCallTransaction("CompanyContactID"))
		CallTransactionSelect5 = cmCallTransactionSelect5.FetchData()
		RcdFound13 = 0
		ScanLoadCalltransaction() 
	End Sub

	''' <summary>
	''' Same paging shapes over the whole table, so there is no parameter to bind.
	''' </summary>
	Private Sub ScanStartCalltransaction(ByVal startRow As Integer, ByVal maxRows As Integer) 
		connCallTransactionSelect5 = dsDefault.GetReadOnlyConnection()
		If maxRows >= 0
			If startRow = 0
				scmdbuf = "SELECT TOP " & maxRows.ToString & " " & " [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] FROM [CallTransaction] (NOLOCK) ORDER BY [CallTransactionID]"
			Else
				scmdbuf = "SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] FROM [CallTransaction] (NOLOCK) WHERE [CallTransactionID] IN ( SELECT TOP " & maxRows.ToString & " [CallTransactionID] " & " FROM [CallTransaction] (NOLOCK) WHERE [CallTransactionID] NOT IN ( SELECT TOP " & startRow.ToString & " [CallTransactionID] " & " FROM [CallTransaction] (NOLOCK) ORDER BY [CallTransactionID]) ORDER BY [CallTransactionID]) ORDER BY [CallTransactionID]"
			End If
		Else
			scmdbuf = "SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] FROM [CallTransaction] (NOLOCK) " + "ORDER BY [CallTransactionID] "
		End If
		cmCallTransactionSelect5 = connCallTransactionSelect5.GetCommand(scmdbuf, False)
		CallTransactionSelect5 = cmCallTransactionSelect5.FetchData()
		RcdFound13 = 0
		ScanLoadCalltransaction() 
	End Sub

	''' <summary>
	''' Advances the open reader and stores the result in HasMoreRows, which ScanLoadCalltransaction
	''' tests; RcdFound13 stays 0 once the reader is exhausted.
	''' </summary>
	Private Sub ScanNextCalltransaction() 
		cmCallTransactionSelect5.HasMoreRows = CallTransactionSelect5.Read()
		RcdFound13 = 0
		ScanLoadCalltransaction() 
	End Sub

	''' <summary>
	''' Copies the current record into rowCallTransaction by position, following the SELECT column
	''' order 0 to 6. It leaves RcdFound13 unchanged when there is no record, which is why every
	''' caller resets the flag first.
	''' </summary>
	Private Sub ScanLoadCalltransaction()
		Gx_mode = System.Data.StatementType.Select
		If cmCallTransactionSelect5.HasMoreRows Then
			RcdFound13 = 1
			rowCallTransaction("CallTransactionID") = dsDefault.Db.GetInt32(CallTransactionSelect5, 0)
			rowCallTransaction("CallDate") = dsDefault.Db.GetDateTime(CallTransactionSelect5, 1)
			rowCallTransaction("CallNote") = dsDefault.Db.GetString(CallTransactionSelect5, 2)
			rowCallTransaction("CallOrder") = dsDefault.Db.GetBoolean(CallTransactionSelect5, 3)
			rowCallTransaction("CallCompleted") = dsDefault.Db.GetBoolean(CallTransactionSelect5, 4)
			rowCallTransaction("EmployeeID") = dsDefault.Db.GetInt32(CallTransactionSelect5, 5)
			rowCallTransaction("CompanyContactID") = dsDefault.Db.GetInt32(CallTransactionSelect5, 6)
		End If
	End Sub

	''' <summary>
	''' Must run after every scan, including one that found nothing, or the reader and its
	''' connection stay open.
	''' </summary>
	Private Sub ScanEndCalltransaction()
		CallTransactionSelect5.Close()
		dsDefault.CloseConnection(connCallTransactionSelect5)
	End Sub

	''' <summary>
	''' Raises CallTransactionUpdating before each write's SQL, passing the row and the current
	''' Gx_mode.
	''' </summary>
	Private Sub AfterConfirmCalltransaction()
		OnCallTransactionUpdating(New CallTransactionEventArgs(rowCallTransaction, Gx_mode))
	End Sub

	''' <summary>
	''' The new row is detached and joins the table only through AddRowCalltransaction.
	''' </summary>
	Private Sub CreateNewRowCalltransaction()
		rowCallTransaction = CallTransactionSet.CallTransaction.NewCallTransactionRow()
	End Sub

	''' <summary>
	''' Starts with a fresh row because a whole-table scan needs no filter value in it.
	''' </summary>
	Private Sub LoadChildCalltransaction(ByVal startRow As Integer, ByVal maxRows As Integer)
		CreateNewRowCalltransaction()
		ScanStartCalltransaction(startRow, maxRows)
		LoadDataCalltransaction(maxRows)
	End Sub

	''' <summary>
	''' Adds rows while records remain and selectedRows differs from maxRows: maxRows 10 stops after
	''' 10 rows, while maxRows -1 never equals the count, so every record is loaded. The last fresh
	''' row, made when the reader ends, is never added. BeginLoadData and EndLoadData suspend
	''' notifications, index upkeep and constraints during the load.
	''' </summary>
	Private Sub LoadDataCalltransaction(ByVal maxRows As Integer)
		CallTransactionSet.CallTransaction.BeginLoadData()
		Dim selectedRows As Integer = 0
		If Not (RcdFound13 = 0)
			' Reads the current record again into the row the scan method already filled.
			ScanLoadCalltransaction()
			While ((RcdFound13 <> 0) AndAlso (selectedRows <> maxRows))
				selectedRows += 1
				LoadRowCalltransaction()
				' A new row is needed for each record, since the one just added belongs to the
				' table and must not be overwritten by the next read.
				CreateNewRowCalltransaction()
				ScanNextCalltransaction()
			End While
		End If
		ScanEndCalltransaction()
		CallTransactionSet.CallTransaction.EndLoadData()
	End Sub

	''' <summary>
	''' No new row is made here: the row holding the CompanyContactID filter receives the first
	''' record.
	''' </summary>
	Private Sub LoadByCompanyContactID(ByVal startRow As Integer, ByVal maxRows As Integer)
		ScanByCompanyContactID(startRow, maxRows)
		LoadDataCalltransaction(maxRows)
	End Sub

	''' <summary>
	''' No new row is made here: the row holding the EmployeeID filter receives the first record.
	''' </summary>
	Private Sub LoadByEmployeeID(ByVal startRow As Integer, ByVal maxRows As Integer)
		ScanByEmployeeID(startRow, maxRows)
		LoadDataCalltransaction(maxRows)
	End Sub

	Private Sub AddRowCalltransaction()
		CallTransactionSet.CallTransaction.AddCallTransactionRow(rowCallTransaction)
	End Sub

	''' <summary>
	''' Raised after each successful insert, update or delete, while the Update transaction is still
	''' open.
	''' </summary>
	Public Event CallTransactionUpdated As CallTransactionUpdateEventHandler

	Private Sub OnCallTransactionUpdated(ByVal e As CallTransactionEventArgs)
		RaiseEvent CallTransactionUpdated(Me, e)
	End Sub

	''' <summary>
	''' Raised before each write's SQL runs. An exception from a handler aborts the save and rolls
	''' back the whole Update.
	''' </summary>
	Public Event CallTransactionUpdating As CallTransactionUpdateEventHandler

	Private Sub OnCallTransactionUpdating(ByVal e As CallTransactionEventArgs)
		RaiseEvent CallTransactionUpdating(Me, e)
	End Sub

	''' <summary>
	''' Disposes the DataStore created by InitializeMembers; each public operation that creates one
	''' calls this from a Finally or Catch.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose()
	End Sub

	''' <summary>
	''' Resets the per-operation state so values from an earlier call do not carry into a later one.
	''' </summary>
	Private Sub Initialize()
		resourceManager = Deklarit.Utils.ResourceManager.Instance 
		RcdFound13 = 0
		_Gxremove = False
		Me.m__CallDateOriginal = New Object()
		Me.m__CallNoteOriginal = New Object()
		Me.m__CallOrderOriginal = New Object()
		Me.m__CallCompletedOriginal = New Object()
		Me.m__EmployeeIDOriginal = New Object()
		Me.m__CompanyContactIDOriginal = New Object()
		_Condition = false
		scmdbuf = ""
		' When no usable transaction was assigned, the one stored in this thread's named data slot
		' is taken, so code on the same thread can include this adapter without setting
		' Transaction.
		If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
			 Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), Idbtransaction)
		End If
	End Sub

	''' <summary>
	''' Event data for Updating and Updated: the row being written and the statement kind. Setting
	''' Row changes only this argument object; the adapter keeps writing its own working row.
	''' </summary>
	Public Class CallTransactionEventArgs
	Inherits EventArgs

		Public _statementType As System.Data.StatementType
		Public _dataRow As CallTransactionDataSet.CallTransactionRow

		Public Sub New(ByVal row As CallTransactionDataSet.CallTransactionRow, ByVal statementType As System.Data.StatementType)
			_dataRow = row
			_statementType = statementType
		End Sub

		Public ReadOnly Property StatementType() As System.Data.StatementType
		Get 
			Return _statementType
		End Get
		End Property

		Public Property Row() As CallTransactionDataSet.CallTransactionRow
		Get 
			Return _dataRow
		End Get
		Set (ByVal Value As CallTransactionDataSet.CallTransactionRow)
			_dataRow = Value
		End Set
		End Property

	End Class

	' Exceptions for table CALLTRANSACTION

	<Serializable()> Public Class CallTransactionNotFoundException
	Inherits DataNotFoundException

		''' <summary>
		''' Thrown by Fill when no record has the key. The protected constructor taking
		''' SerializationInfo serves deserialization, which the Serializable attribute allows.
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub 

	End Class

	''' <summary>
	''' Thrown when the row's EmployeeID has no Employee record.
	''' </summary>
	<Serializable()> Public Class EmployeeForeignKeyNotFoundException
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub 

	End Class

	''' <summary>
	''' Thrown when the row's CompanyContactID has no CompanyContact record.
	''' </summary>
	<Serializable()> Public Class CompanyContactForeignKeyNotFoundException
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub 

	End Class

''' <summary>
''' Nested here, so code in this class that names ForeignKeyNotFoundException gets this type rather
''' than the Deklarit one it derives from.
''' </summary>
<Serializable()> Public Class ForeignKeyNotFoundException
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

	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub 

End Class

''' <summary>
''' Thrown when the UPDLOCK read reports the row as locked.
''' </summary>
<Serializable()> Public Class CallTransactionDataLockedException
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
''' Thrown when the row changed or disappeared after it was loaded.
''' </summary>
<Serializable()> Public Class CallTransactionDataChangedException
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
	''' Signature shared by the CallTransactionUpdating and CallTransactionUpdated events.
	''' </summary>
	Public Delegate Sub CallTransactionUpdateEventHandler(ByVal sender As Object, ByVal e As CallTransactionEventArgs)

End Class
