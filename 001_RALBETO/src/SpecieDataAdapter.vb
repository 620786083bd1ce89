' Loads and saves rows of the SQL Server table Specie through a Deklarit DataStore, using the
' typed SpecieDataSet. Reads go either through GetByPrimaryKey for one key or through the
' ScanStart/ScanLoad/ScanNext/ScanEnd cycle driven by LoadDataSpecie for all rows or a page, with
' rowSpecie holding the row being filled and RcdFound35 telling whether the last read produced a
' row. Update walks the changed rows inside one transaction; for each row ReadRowSpecie captures
' the mode and original values, then the insert, update or delete method checks concurrency,
' raises SpecieUpdating, runs its SQL and raises SpecieUpdated. Each public entry point calls
' InitializeMembers first, which builds a new DataStore, and Cleanup last, which disposes it, so
' the instance fields are per-call state that overlapping calls on one instance would share.
Option Explicit On
Option Strict Off

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading
Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils
Imports Microsoft.Win32

''' <summary>
''' Also carries the nested event-argument and exception types it raises and throws.
''' </summary>
Public Class SpecieDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter
	
    Implements ISpecieDataAdapter
	
	''' <summary>
	''' Target set for the current call; InitializeMembers replaces it, so each public method
	''' assigns the caller's set only after that call.
	''' </summary>
	Public SpecieSet As SpecieDataSet
	''' <summary>
	''' When left empty or when its connection is gone, Initialize takes the transaction stored in
	''' the thread's "_Deklarit_Transaction" data slot.
	''' </summary>
	Public daCurrentTransaction As IDbTransaction
	''' <summary>
	''' Row every private helper reads from or writes to; Update's loop and the scan methods move it
	''' from row to row.
	''' </summary>
	Public rowSpecie As SpecieDataSet.SpecieRow
        ''' <summary>
        ''' Created by GetFillParameters; once present, Fill(SpecieDataSet) loads by the key in its
        ''' first element instead of loading the whole table.
        ''' </summary>
        Public fillDataParameters() As System.Data.SqlClient.SqlParameter
	Public Event SpecieUpdated As SpecieUpdateEventHandler
	Public Event SpecieUpdating As SpecieUpdateEventHandler
	
	''' <summary>
	''' 1 after a read that found a row, 0 otherwise; the fill methods test it to decide whether to
	''' add rows.
	''' </summary>
	Private RcdFound35 As Int16
	Private scmdbuf As String
	''' <summary>
	''' True while Update is handling a row in the Deleted state.
	''' </summary>
	Private _Gxremove As Boolean
	Private dsDefault As Deklarit.Data.DataStore
	Private resourceManager As System.Resources.ResourceManager
	
	Private connSpecieSelect1 As Deklarit.Data.ReadOnlyConnection
	Private cmSpecieSelect1 As Deklarit.Data.ReadOnlyCommand
	Private SpecieSelect1 As IDataReader
	Private connDefault As Deklarit.Data.ReadWriteConnection
	Private connSpecieSelect4 As Deklarit.Data.ReadOnlyConnection
	Private cmSpecieSelect4 As Deklarit.Data.ReadOnlyCommand
	Private SpecieSelect4 As IDataReader
	
	''' <summary>
	''' Statement kind for the current row; CheckOptimisticConcurrencySpecie skips its check when
	''' this is Insert, and the SpecieUpdating event reports it.
	''' </summary>
	Private Gx_mode As StatementType
	Private sMode35 As StatementType
	''' <summary>
	''' Values the row held when it was read, compared against the database row to detect changes
	''' made by someone else in the meantime.
	''' </summary>
	Private m__SpecieDescriptionOriginal As Object
	Private m__SpecieActiveOriginal As Object
	
	
	''' <summary>
	''' Must run before the other helpers on each call; it also resets the counters and flags
	''' through Initialize before the new DataStore is opened.
	''' </summary>
	Private Sub InitializeMembers()
		SpecieSet = New SpecieDataSet()
		Initialize()
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
	End Sub
	
	Public Property Transaction() As IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set(ByVal Value As IDbTransaction)
			daCurrentTransaction = value
		End Set
	End Property
	
	''' <summary>
	''' The setter ignores its value, so Passthrough is always reported.
	''' </summary>
	Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
		Get
			Return MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As MissingMappingAction)
		End Set
	End Property
	
	''' <summary>
	''' The setter ignores its value, so Ignore is always reported.
	''' </summary>
	Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
		Get
			Return MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As MissingSchemaAction)
		End Set
	End Property
	
	''' <summary>
	''' A new empty collection is returned on each call, so mappings added to it are not kept.
	''' </summary>
	Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
		Get
			Return New DataTableMappingCollection()
		End Get
	End Property
	
	''' <summary>
	''' Uses no database access and ignores schemaType; it only copies the tables the set already
	''' holds into an array.
	''' </summary>
	Public Overridable Overloads Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim tbls(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(tbls, 0)
		Return tbls
	End Function
	
    ''' <summary>
    ''' SpecieCode is read from the record and converted to Short; a missing column or a value that
    ''' can't be converted throws before anything is loaded.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As SpecieDataSet, ByVal dataRecord As IDataRecord) As Integer
		Return Fill(dataSet, CType(dataRecord("SpecieCode"), Short))
	End Function
	
    Public Overridable Overloads Function Fill(ByVal dataSet As SpecieDataSet, ByVal dataRecord As DataRow) As Integer
		Return Fill(dataSet, CType(dataRecord("SpecieCode"), Short))
	End Function
	
	''' <summary>
	''' Builds a detached row with only the key, lets GetByPrimaryKey fill it, and adds it to the
	''' set only when found. AcceptChanges marks the loaded row Unchanged. For a missing code,
	''' RcdFound35 stays 0, the set gets no row and the result is False.
	''' </summary>
	Public Overridable Overloads Function FillBySpecieCode(ByVal dataSet As SpecieDataSet, ByVal specieCode As Short) As Boolean Implements ISpecieDataAdapter.FillBySpecieCode
		InitializeMembers()
		SpecieSet = dataSet
		rowSpecie = SpecieSet.Specie.NewSpecieRow()
		rowSpecie.SpecieCode = specieCode
		
		Try
			LoadTableSpecie()
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try
		
		If (RcdFound35 = 0) Then
			Return False
		End If
		
		Return True
	End Function
	
	''' <summary>
	''' Turns a failed key lookup into SpecieNotFoundException; the return value is always 0, not a
	''' row count.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet As SpecieDataSet, ByVal specieCode As Short) As Integer Implements ISpecieDataAdapter.Fill
		If Not FillBySpecieCode(dataSet, specieCode) Then
			Throw New SpecieNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Specie"))
		End If
		
		Return 0
	End Function
	
	''' <summary>
	''' After GetFillParameters, the first parameter's Value is parsed as a Short, so a parameter
	''' with no Value throws here. Otherwise LoadChildSpecie(0, -1) loads every row, because a
	''' negative maxRows means no limit.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet As SpecieDataSet) As Integer Implements ISpecieDataAdapter.Fill
		If (Not fillDataParameters Is Nothing) Then
            Return Fill(dataSet, Short.Parse(fillDataParameters(0).Value.ToString()))
		End If
		
		Try
			InitializeMembers()
			SpecieSet = dataSet
			LoadChildSpecie(0, -1)
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try
		
		Return 0
	End Function
	
	''' <summary>
	''' A typed set is filled directly; any other DataSet gets a temporary SpecieDataSet that is
	''' filled and then merged into it.
	''' </summary>
	Public Overridable Overloads Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, ISpecieDataAdapter.Fill
		SpecieSet = TryCast(dataSet, SpecieDataSet)
		If (Not SpecieSet Is Nothing) Then
			Return Fill(SpecieSet)
		End If
		
		SpecieSet = New SpecieDataSet()
		Fill(SpecieSet)
		dataSet.Merge(SpecieSet)
		
		Return 0
	End Function
	
    ''' <summary>
    ''' Skips startRow rows in SpecieCode order and loads at most maxRows. For example, startRow 20
    ''' and maxRows 10 load the 21st to 30th rows. A negative maxRows loads all rows and ignores
    ''' startRow.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As SpecieDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISpecieDataAdapter.FillPage
		InitializeMembers()
		SpecieSet = dataSet
		
		Try
			LoadChildSpecie(startRow, maxRows)
			dataSet.AcceptChanges()
		Finally
			Cleanup()
		End Try
		
		Return 0
	End Function
	
	Public Overridable Function GetRecordCount() As Integer Implements ISpecieDataAdapter.GetRecordCount
		InitializeMembers()
		Try
			Return GetInternalRecordCount()
		Finally
			Cleanup()
		End Try
	End Function
	
	''' <summary>
	''' COUNT(*) is read with NOLOCK; a null result is reported as 0.
	''' </summary>
	Private Function GetInternalRecordCount() As Integer
		connSpecieSelect1 = dsDefault.GetReadOnlyConnection()
		cmSpecieSelect1 = connSpecieSelect1.GetCommand("SELECT COUNT(*) FROM [Specie] (NOLOCK) ", False)
		SpecieSelect1 = cmSpecieSelect1.FetchData()
		
        If SpecieSelect1.IsDBNull(0) Then
            GetInternalRecordCount = 0
        Else
            GetInternalRecordCount = SpecieSelect1.GetInt32(0)
        End If
        SpecieSelect1.Close()
        dsDefault.CloseConnection(connSpecieSelect1)
    End Function

    ''' <summary>
    ''' Created once as a single SmallInt parameter named SpecieCode; the caller sets its Value, and
    ''' Fill(SpecieDataSet) then loads that key.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim param2 As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter("SpecieCode", System.Data.SqlDbType.SmallInt)
            fillDataParameters = New System.Data.SqlClient.SqlParameter() {param2}
        End If
        Return fillDataParameters
    End Function
	
	''' <summary>
	''' The read-write connection is opened before the cast, so a set that is not a SpecieDataSet
	''' throws InvalidCastException and is cleaned up by the Catch. A Nothing set reaches the
	''' ArgumentException at the end.
	''' </summary>
	Public Overridable Overloads Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update, ISpecieDataAdapter.Update
		InitializeMembers()
		
		Try
			connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)

			SpecieSet = CType(dataSet, SpecieDataSet)
		Catch
			Cleanup()
			Throw
		End Try
		
		If Not SpecieSet Is Nothing Then
			' All changed rows share one transaction: any exception rolls every row back and is
			' rethrown, and AcceptChanges runs only after the commit succeeds. The return value is
			' always 0.
			Try
                connDefault.BeginTransaction()
                
                ' The loop variable is the rowSpecie field itself, so the helpers called below
                ' work on the current row without it being passed to them.
                For Each rowSpecie In SpecieSet.Specie
                    If Deklarit.Data.Helpers.IsRowChanged(rowSpecie) Then
                        ReadRowSpecie()
                        ' Added rows are inserted; for the others, the Deleted flag set by
                        ' ReadRowSpecie picks Delete over UpdateSpecie.
                        If (rowSpecie.RowState = DataRowState.Added) Then
                            InsertSpecie()
                        Else
                            If (_Gxremove) Then
                                Delete()
                            Else
                                UpdateSpecie()
                            End If
                        End If
                    End If
                Next
			    
				connDefault.Commit()
                dataSet.AcceptChanges()
			Catch e As Exception
                connDefault.Rollback()
				Throw
			Finally
				Cleanup()
			End Try
            Return 0
        End If

		Cleanup()
		Throw New ArgumentException(resourceManager.GetString("nulldset"))
	End Function
	
	''' <summary>
	''' Adds the row to the set only when the key lookup found it.
	''' </summary>
	Private Sub LoadTableSpecie()
		GetByPrimaryKey()
		
		If (RcdFound35 = 1) Then
			AddRowSpecie()
		End If
	End Sub
	
	Private Sub LoadRowSpecie()
		AddRowSpecie()
	End Sub
	
	''' <summary>
	''' Added rows have no Original version, so their current values serve as the originals. Deleted
	''' rows can't be read in their Current version, so rowSpecie is replaced by a clone of the
	''' original values, which the delete SQL and the events then use.
	''' </summary>
	Private Sub ReadRowSpecie()
		Gx_mode = Deklarit.Utils.Mode.FromRowState(rowSpecie.RowState)
		
		If (rowSpecie.RowState = DataRowState.Added) Then
			m__SpecieDescriptionOriginal = rowSpecie("SpecieDescription")
			m__SpecieActiveOriginal = rowSpecie("SpecieActive")
		Else
			m__SpecieDescriptionOriginal = rowSpecie("SpecieDescription", DataRowVersion.Original)
			m__SpecieActiveOriginal = rowSpecie("SpecieActive", DataRowVersion.Original)
		End If
		
		_Gxremove = (rowSpecie.RowState = DataRowState.Deleted)
		
		If (_Gxremove) Then
			rowSpecie = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowSpecie), SpecieDataSet.SpecieRow)
		End If
	End Sub
	
	''' <summary>
	''' Uses its own read-only connection, which hides the connDefault field, so this lookup runs
	''' outside any write transaction.
	''' </summary>
	Private Sub GetByPrimaryKey()
		Dim reader As IDataReader
		
		Dim connDefault As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
		Dim cmDefault As ReadOnlyCommand = connDefault.GetCommand("SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] (NOLOCK) WHERE [SpecieCode] = @SpecieCode ", False)
		
		' The parameter is added only when the command has none, so a command that already has its
		' parameters in place is used as it is.
		If (cmDefault.IDbCommand.Parameters.Count = 0) Then
			cmDefault.IDbCommand.Parameters.Add(New SqlParameter("@SpecieCode", SqlDbType.SmallInt))
		End If
		
		cmDefault.SetParameter(0, rowSpecie("SpecieCode"))
		reader = cmDefault.FetchData()
		
		If (cmDefault.HasMoreRows) Then
			RcdFound35 = 1
			rowSpecie("SpecieCode") = dsDefault.Db.GetInt16(reader, 0)
			rowSpecie("SpecieDescription") = dsDefault.Db.GetString(reader, 1)
			rowSpecie("SpecieActive") = dsDefault.Db.GetBoolean(reader, 2)
			sMode35 = Gx_mode
			Gx_mode = StatementType.Select
			
			
			Gx_mode = sMode35
		Else
			RcdFound35 = 0
		End If
		
		reader.Close()
		dsDefault.CloseConnection(connDefault)
	End Sub
	
    ''' <summary>
    ''' Reads the row with UPDLOCK on the transaction's connection, so the row stays locked until
    ''' commit or rollback. It throws SpecieDataLockedException when the lock can't be taken. It
    ''' throws SpecieDataChangedException when the row is gone or a column differs from the captured
    ''' original, for example when the description was read as "Oak" and is now "Pine"; Update then
    ''' rolls back every row.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencySpecie()
        If (Gx_mode <> StatementType.[Insert]) Then
            Dim reader As IDataReader
            Dim cmDefault As ReadWriteCommand = connDefault.GetCommand("SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] (UPDLOCK) WHERE [SpecieCode] = @SpecieCode ", False)

            If (cmDefault.IDbCommand.Parameters.Count = 0) Then
                cmDefault.IDbCommand.Parameters.Add(New SqlParameter("@SpecieCode", SqlDbType.SmallInt))
            End If

            cmDefault.SetParameter(0, rowSpecie("SpecieCode"))
            reader = cmDefault.FetchData()

            If (cmDefault.Locked) Then
                reader.Close()
                Throw New SpecieDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "Specie"))
            End If

            If ((Not cmDefault.HasMoreRows) OrElse (Not StringUtil.ObjectStringEquals(m__SpecieDescriptionOriginal, dsDefault.Db.GetString(reader, 1))) OrElse (Not m__SpecieActiveOriginal.Equals(dsDefault.Db.GetBoolean(reader, 2)))) Then
                reader.Close()
                Throw New SpecieDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "Specie"))
            End If

            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' SpecieCode is not sent: the database assigns it, and SCOPE_IDENTITY returns it as a decimal
    ''' that is narrowed to Short and written back into the row. The event handlers therefore see
    ''' the key the database assigned.
    ''' </summary>
    Private Sub InsertSpecie()
        Dim returnKeys As IDataReader

        CheckOptimisticConcurrencySpecie()
        AfterConfirmSpecie()
        Dim cmDefault As ReadWriteCommand = connDefault.GetCommand("INSERT INTO [Specie] ([SpecieDescription], [SpecieActive]) VALUES (@SpecieDescription, @SpecieActive); SELECT SCOPE_IDENTITY()", False)

        If (cmDefault.IDbCommand.Parameters.Count = 0) Then
            ' Parameters are later set by position, so the order of these Add calls must match the
            ' SetParameter indexes.
            cmDefault.IDbCommand.Parameters.Add(New SqlParameter("@SpecieDescription", SqlDbType.VarChar, 50))
            cmDefault.IDbCommand.Parameters.Add(New SqlParameter("@SpecieActive", SqlDbType.Bit))
        End If

        cmDefault.SetParameter(0, rowSpecie("SpecieDescription"))
        cmDefault.SetParameter(1, rowSpecie("SpecieActive"))
        returnKeys = cmDefault.FetchData()
        rowSpecie.SpecieCode = CType(CType(returnKeys.GetDecimal(0), Short), Short)
        returnKeys.Close()

        If cmDefault.DupKey Then
        End If

        OnSpecieUpdated(New SpecieEventArgs(rowSpecie, StatementType.[Insert]))
        EndLevelSpecie()
    End Sub

	''' <summary>
	''' Writes every non-key column, matching the row on SpecieCode; the concurrency check must run
	''' first, so the row is locked and unchanged since it was read.
	''' </summary>
	Private Sub UpdateSpecie()
        Dim cmDefault As ReadWriteCommand

        CheckOptimisticConcurrencySpecie()
		AfterConfirmSpecie()
        cmDefault = connDefault.GetCommand("UPDATE [Specie] SET [SpecieDescription]=@SpecieDescription, [SpecieActive]=@SpecieActive  WHERE [SpecieCode] = @SpecieCode", False)
		
		If (cmDefault.IDbCommand.Parameters.Count = 0) Then
			cmDefault.IDbCommand.Parameters.Add(New SqlParameter("@SpecieDescription", SqlDbType.VarChar, 50))
			cmDefault.IDbCommand.Parameters.Add(New SqlParameter("@SpecieActive", SqlDbType.Bit))
			cmDefault.IDbCommand.Parameters.Add(New SqlParameter("@SpecieCode", SqlDbType.SmallInt))
		End If
		
		cmDefault.SetParameter(0, rowSpecie("SpecieDescription"))
		cmDefault.SetParameter(1, rowSpecie("SpecieActive"))
		cmDefault.SetParameter(2, rowSpecie("SpecieCode"))
		cmDefault.ExecuteStmt()
		
		OnSpecieUpdated(New SpecieEventArgs(rowSpecie, StatementType.Update))
		EndLevelSpecie()
	End Sub
	
	''' <summary>
	''' Gx_mode is set to Delete before the concurrency check, so the check always runs for deletes.
	''' </summary>
	Private Sub Delete()
		Gx_mode = StatementType.Delete
		
		
		CheckOptimisticConcurrencySpecie()
		AfterConfirmSpecie()
        Dim cmDefault As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [Specie]  WHERE [SpecieCode] = @SpecieCode", False)

        If (cmDefault.IDbCommand.Parameters.Count = 0) Then
            cmDefault.IDbCommand.Parameters.Add(New SqlParameter("@SpecieCode", SqlDbType.SmallInt))
        End If

        ' With foreign-key errors ignored, a blocked delete raises the ForeignKeyError flag
        ' instead of an exception, and CheckDeleteErrorsSpecie turns that flag into a specific
        ' error.
        cmDefault.ErrorMask = ErrorMask.IgnoreForeignKeyErrors
        cmDefault.SetParameter(0, rowSpecie("SpecieCode"))
        cmDefault.ExecuteStmt()

        If cmDefault.ForeignKeyError Then
            CheckDeleteErrorsSpecie()
        End If

        OnSpecieUpdated(New SpecieEventArgs(rowSpecie, StatementType.Delete))
        ' The row is marked deleted only after the SQL has run and SpecieUpdated has been raised.
        rowSpecie.Delete()
        sMode35 = Gx_mode
        Gx_mode = StatementType.Delete
        EndLevelSpecie()
        Gx_mode = sMode35
    End Sub
	
	''' <summary>
	''' Uses a separate read-only connection to find Product rows that still refer to this
	''' SpecieCode. When any exist, it closes the reader and the connection before throwing
	''' ProductInvalidDeleteException.
	''' </summary>
	Private Sub CheckDeleteErrorsSpecie()
		Dim reader As IDataReader
		
		Dim connDefault As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
		Dim cmDefault As ReadOnlyCommand = connDefault.GetCommand("SELECT [ProductID] FROM [Product] (NOLOCK) WHERE [SpecieCode] = @SpecieCode ", False)
		
		If (cmDefault.IDbCommand.Parameters.Count = 0) Then
			cmDefault.IDbCommand.Parameters.Add(New SqlParameter("@SpecieCode", SqlDbType.SmallInt))
		End If
		
		cmDefault.SetParameter(0, rowSpecie("SpecieCode"))
		reader = cmDefault.FetchData()
		
		If cmDefault.HasMoreRows Then
			reader.Close()
			
			dsDefault.CloseConnection(connDefault)
			Throw New ProductInvalidDeleteException(String.Format(resourceManager.GetString("del"), "Product"))
		End If
		
		reader.Close()
		dsDefault.CloseConnection(connDefault)
    End Sub

    Private Sub EndLevelSpecie()
        If Gx_mode <> StatementType.[Insert] Then
        End If
    End Sub
	
	''' <summary>
	''' Builds one of three queries, all in SpecieCode order: TOP maxRows for the first page; an
	''' IN/NOT IN pair for later pages, excluding the first startRow keys and taking the next
	''' maxRows; and a plain query when maxRows is negative. Both numbers are concatenated as
	''' integers. With startRow 0 and maxRows 0, TOP 0 returns no rows.
	''' </summary>
	Private Sub ScanStartSpecie(ByVal startRow As Integer, ByVal maxRows As Integer)
		connSpecieSelect4 = dsDefault.GetReadOnlyConnection()
		
		If maxRows >= 0 Then
			If (startRow = 0) Then
				scmdbuf = "SELECT TOP " & maxRows.ToString() & _
				"  [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] (NOLOCK)" & _
				" ORDER BY [SpecieCode]"
			Else
				scmdbuf = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] " & _
				"(NOLOCK) WHERE [SpecieCode] IN ( SELECT TOP " & maxRows.ToString() & _
				" [SpecieCode]  FROM [Specie] (NOLOCK) WHERE [SpecieCode] NOT IN ( SELECT " & _
				"TOP " & startRow.ToString() & " [SpecieCode]  FROM [Specie] (NOLOCK) ORDER BY [SpecieCode]" & _
				") ORDER BY [SpecieCode]) ORDER BY [SpecieCode]"
			End If
		Else
			scmdbuf = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie] " & _
			"(NOLOCK) ORDER BY [SpecieCode] "
		End If

		cmSpecieSelect4 = connSpecieSelect4.GetCommand(scmdbuf, False)
		' ScanLoadSpecie relies on HasMoreRows as left by FetchData to tell whether a first row
		' exists.
		SpecieSelect4 = cmSpecieSelect4.FetchData()
		RcdFound35 = 0
		ScanLoadSpecie()
	End Sub
	
	''' <summary>
	''' Read moves the reader to the next row, and its result replaces HasMoreRows, so the read that
	''' follows sees the end of data.
	''' </summary>
	Private Sub ScanNextSpecie()
		cmSpecieSelect4.HasMoreRows = SpecieSelect4.Read()
		RcdFound35 = 0
		ScanLoadSpecie()
	End Sub
	
	''' <summary>
	''' Copies the reader's current row into rowSpecie; RcdFound35 stays 0 when the reader is
	''' exhausted.
	''' </summary>
	Private Sub ScanLoadSpecie()
		Gx_mode = StatementType.Select
		
		If (cmSpecieSelect4.HasMoreRows) Then
			RcdFound35 = 1
			rowSpecie("SpecieCode") = dsDefault.Db.GetInt16(SpecieSelect4, 0)
			rowSpecie("SpecieDescription") = dsDefault.Db.GetString(SpecieSelect4, 1)
			rowSpecie("SpecieActive") = dsDefault.Db.GetBoolean(SpecieSelect4, 2)
		End If
	End Sub
	
	Private Sub ScanEndSpecie()
		SpecieSelect4.Close()
		dsDefault.CloseConnection(connSpecieSelect4)
	End Sub
	
	''' <summary>
	''' Raised before each insert, update or delete statement, after the concurrency check.
	''' </summary>
	Private Sub AfterConfirmSpecie()
		OnSpecieUpdating(New SpecieEventArgs(rowSpecie, Gx_mode))
	End Sub
	
	Private Sub CreateNewRowSpecie()
		rowSpecie = SpecieSet.Specie.NewSpecieRow()
	End Sub
	
	''' <summary>
	''' A fresh row must exist before the scan starts, because ScanLoadSpecie writes the first
	''' result into rowSpecie.
	''' </summary>
	Private Sub LoadChildSpecie(ByVal startRow As Integer, ByVal maxRows As Integer)
		CreateNewRowSpecie()
		ScanStartSpecie(startRow, maxRows)
		LoadDataSpecie(maxRows)
	End Sub
	
	''' <summary>
	''' Each pass adds the filled row, creates the next empty one and advances the reader. The loop
	''' stops at the end of data or when counter reaches maxRows; with maxRows -1, counter never
	''' matches, so all rows load, and with maxRows 0 none do. The reader and connection are closed
	''' whether or not any row was found.
	''' </summary>
	Private Sub LoadDataSpecie(ByVal maxRows As Integer)
		Dim counter As Integer
					
		' BeginLoadData suspends notifications, index maintenance and constraints until
		' EndLoadData below.
		SpecieSet.Specie.BeginLoadData()
		counter = 0
		
		If (RcdFound35 <> 0) Then
			ScanLoadSpecie()
			
			Do While (RcdFound35 <> 0) AndAlso Not (counter = maxRows)
				counter = counter + 1
				LoadRowSpecie()
				CreateNewRowSpecie()
				ScanNextSpecie()
			Loop
		End If
		
		ScanEndSpecie()
		SpecieSet.Specie.EndLoadData()
		
	End Sub
	
	Private Sub AddRowSpecie()
        SpecieSet.Specie.AddSpecieRow(rowSpecie)
    End Sub
	
	Private Sub OnSpecieUpdated(ByVal e As SpecieEventArgs)
		RaiseEvent SpecieUpdated(Me, e)
	End Sub
	
	Private Sub OnSpecieUpdating(ByVal e As SpecieEventArgs)
		RaiseEvent SpecieUpdating(Me, e)
	End Sub
	
	''' <summary>
	''' Disposes the DataStore created by InitializeMembers; the next public call builds a new one.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose()
	End Sub
	
	''' <summary>
	''' Resets per-call state. The originals start as plain Object placeholders until ReadRowSpecie
	''' fills them.
	''' </summary>
	Private Sub Initialize()
		resourceManager = Deklarit.Utils.ResourceManager.Instance

		RcdFound35 = 0
		_Gxremove = False
        m__SpecieDescriptionOriginal = New Object
        m__SpecieActiveOriginal = New Object
        scmdbuf = ""

        If (Transaction Is Nothing OrElse Transaction.Connection Is Nothing) Then
            Transaction = Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction"))
        End If
	End Sub
	
	
	''' <summary>
	''' Passed to both SpecieUpdating and SpecieUpdated; for deletes the row is the clone of the
	''' original values made in ReadRowSpecie.
	''' </summary>
	Public Class SpecieEventArgs
		Inherits EventArgs
		
		Public _statementType As StatementType
		Public _dataRow As SpecieDataSet.SpecieRow
		
		Public Sub New(ByVal row As SpecieDataSet.SpecieRow, ByVal statementType As StatementType)
			_dataRow = row
			_statementType = statementType
		End Sub
		
		Public ReadOnly Property StatementType() As StatementType
			Get
				Return _statementType
			End Get
		End Property
		
		Public Property Row() As SpecieDataSet.SpecieRow
			Get
				Return _dataRow
			End Get
			Set(ByVal Value As SpecieDataSet.SpecieRow)
				_dataRow = Value
			End Set
		End Property
	End Class
	
	''' <summary>
	''' Thrown by Fill when no row has the requested SpecieCode.
	''' </summary>
	<Serializable()> _
	Public Class SpecieNotFoundException
		Inherits DataNotFoundException
		
		Public Sub New()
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
	''' Thrown by the concurrency check when the row's update lock can't be taken.
	''' </summary>
	<Serializable()> _
	Public Class SpecieDataLockedException
		Inherits DataLockedException
		
		Public Sub New()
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
	''' Thrown by the concurrency check when the row is gone or its values differ from those
	''' originally read.
	''' </summary>
	<Serializable()> _
	Public Class SpecieDataChangedException
		Inherits DataChangedException
		
		Public Sub New()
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
	''' Thrown when a delete fails because Product rows still refer to the Specie row.
	''' </summary>
	<Serializable()> _
	Public Class ProductInvalidDeleteException
		Inherits Deklarit.InvalidDeleteException
		
		Public Sub New()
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
	''' Signature of the handlers for SpecieUpdating and SpecieUpdated.
	''' </summary>
	Public Delegate Sub SpecieUpdateEventHandler(ByVal sender As Object, ByVal e As SpecieEventArgs)

End Class
