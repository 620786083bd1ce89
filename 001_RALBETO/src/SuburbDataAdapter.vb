' Loads and saves rows of the SQL Server Suburb table through a typed SuburbDataSet, exposing the
' IDataAdapter contract plus single-row, paged and count queries. Every public data method first
' calls InitializeMembers to get a fresh DataStore and ends in Cleanup, which disposes it. The
' private helpers share state through fields such as rowSuburb, Gx_mode and RcdFound5 rather than
' through parameters. Reads use read-only connections: a key lookup fills one row, while
' ScanStartSuburb, ScanLoadSuburb and ScanNextSuburb walk a reader into new rows. Update runs all
' changed rows in one transaction, checks each against its original values under an update lock,
' raises SuburbUpdating before and SuburbUpdated after each statement, and commits or rolls back
' the whole batch.
Imports Deklarit.Utils
Imports Deklarit.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Deklarit
Imports System.Threading

''' <summary>
''' Deriving from MarshalByRefObject lets remoting callers in another AppDomain use an instance by
''' reference rather than receive a copy.
''' </summary>
Public Class SuburbDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, ISuburbDataAdapter

    ''' <summary>
    ''' Target of the current fill or update; InitializeMembers replaces it with an empty set, so
    ''' each public method reassigns it to the caller's dataset afterwards.
    ''' </summary>
    Public SuburbSet As SuburbDataSet
    ''' <summary>
    ''' Transaction used when Update opens its read-write connection; Initialize fills it from a
    ''' thread data slot when it is unset or no longer tied to a connection.
    ''' </summary>
    Public daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Row currently being read or written; the private helpers read and write it instead of taking
    ''' a parameter, so only one row is in flight at a time.
    ''' </summary>
    Public rowSuburb As SuburbDataSet.SuburbRow
    ''' <summary>
    ''' When set, Fill(SuburbDataSet) reads the first parameter's value as the SuburbID to load
    ''' instead of loading the whole table.
    ''' </summary>
    Public fillDataParameters As SqlParameter()

    ''' <summary>
    ''' Set to 1 when the last key lookup or scan step produced a row and 0 otherwise;
    ''' FillBySuburbID and LoadDataSuburb branch on it.
    ''' </summary>
    Private RcdFound5 As Short
    Private scmdbuf As String
    Private _Gxremove As Boolean
    ''' <summary>
    ''' Created anew by InitializeMembers and disposed by Cleanup, so it lives for a single public
    ''' call.
    ''' </summary>
    Private dsDefault As DataStore
    Private resourceManager As System.Resources.ResourceManager

    ' --- Select 1
    Private connSuburbSelect1 As ReadOnlyConnection
    ''' <summary>
    ''' Command and reader used only by GetInternalRecordCount.
    ''' </summary>
    Private cmSuburbSelect1 As ReadOnlyCommand
    Private SuburbSelect1 As IDataReader
    
    ' --- Update
    Private connDefault As ReadWriteConnection
    
    ' --- Select 4
    Private connSuburbSelect4 As ReadOnlyConnection
    ''' <summary>
    ''' Command and reader of the row scan; ScanStartSuburb opens them, ScanNextSuburb advances them
    ''' and ScanEndSuburb closes them.
    ''' </summary>
    Private cmSuburbSelect4 As ReadOnlyCommand
    Private SuburbSelect4 As IDataReader
    
    ''' <summary>
    ''' Kind of statement for the current row, set from its RowState in ReadRowSuburb;
    ''' CheckOptimisticConcurrencySuburb skips its check when it is Insert, and AfterConfirmSuburb
    ''' passes it to SuburbUpdating.
    ''' </summary>
    Private Gx_mode As StatementType
    Private sMode5 As StatementType
    
    ''' <summary>
    ''' Column values the current row held when loaded, compared with the database before an update
    ''' or delete; Initialize sets each to a fresh Object until ReadRowSuburb replaces it.
    ''' </summary>
    Private m__SuburbNameOriginal As Object
    Private m__SuburbPostcodeOriginal As Object
    Private m__SuburbStateOriginal As Object
    
    ''' <summary>
    ''' Resets per-call state; Initialize runs before the DataStore is built, and callers working on
    ''' a caller's dataset overwrite the new SuburbSet right after.
    ''' </summary>
    Private Sub InitializeMembers()
        SuburbSet = New SuburbDataSet
        Initialize()
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub
    
    Public Property Transaction As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property
    
    ''' <summary>
    ''' The getter reports Passthrough whatever value is assigned.
    ''' </summary>
    Public Property MissingMappingAction As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set
    End Property
    
    ''' <summary>
    ''' The getter reports Ignore whatever value is assigned.
    ''' </summary>
    Public Property MissingSchemaAction As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set
    End Property
    
    ''' <summary>
    ''' Returns a new, empty collection on every read, so mappings added to it are not kept between
    ''' reads.
    ''' </summary>
    Public ReadOnly Property TableMappings As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim dtm As New System.Data.Common.DataTableMappingCollection()
            Return dtm
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the tables already in the dataset without reading any schema from the database; for
    ''' a dataset with no tables the upper bound is -1, giving an empty array.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim dataTableArray As DataTable() = New DataTable(dataSet.Tables.Count - 1) {}
        dataSet.Tables.CopyTo(dataTableArray, 0)
        Return dataTableArray
    End Function
    
    ''' <summary>
    ''' Both record overloads take the key from the SuburbID column and throw
    ''' SuburbNotFoundException if no such suburb exists.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As SuburbDataSet, ByVal dataRecord As IDataRecord) As Integer
        Return Fill(dataSet, CInt(dataRecord.Item("SuburbID")))
    End Function
    
    Public Overridable Function Fill(ByVal dataSet As SuburbDataSet, ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CInt(dataRecord.Item("SuburbID")))
    End Function
    
    ''' <summary>
    ''' Builds a detached row carrying only the key, lets GetByPrimaryKey fill its other columns and
    ''' adds it only when found; returns False rather than throwing when the key is absent.
    ''' </summary>
    Public Overridable Function FillBySuburbID(ByVal dataSet As SuburbDataSet, ByVal suburbID As Integer) As Boolean Implements ISuburbDataAdapter.FillBySuburbID
        InitializeMembers()
        Me.SuburbSet = dataSet
        rowSuburb = SuburbSet.Suburb.NewSuburbRow
        rowSuburb.SuburbID = suburbID
        
        Try
            LoadTableSuburb()
            ' Accepting changes marks the loaded row Unchanged, so a later Update on the same
            ' dataset does not try to insert it again.
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        ' RcdFound5 still holds the lookup result after Cleanup, since Cleanup only disposes the
        ' DataStore.
        If (RcdFound5 = 0) Then
            Return False
        End If
        Return True
    End Function
    
    ''' <summary>
    ''' Returns 0 on success, not a row count; a missing key becomes SuburbNotFoundException with
    ''' the message from the "inex" resource.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As SuburbDataSet, ByVal suburbID As Integer) As Integer Implements ISuburbDataAdapter.Fill
        If Not FillBySuburbID(dataSet, suburbID) Then
            Throw New SuburbDataAdapter.SuburbNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Suburb"))
        End If
        Return 0
    End Function
    
    Public Overridable Function Fill(ByVal dataSet As SuburbDataSet) As Integer Implements ISuburbDataAdapter.Fill
        ' With fill parameters set, loads just the suburb whose ID is the first parameter's value;
        ' otherwise loads every row, since startRow 0 with maxRows -1 means no paging.
        If Not (fillDataParameters Is Nothing) Then
            Fill(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString))
        Else
            Try
                InitializeMembers()
                Me.SuburbSet = dataSet
                LoadChildSuburb(0, -1)
                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If
        Return 0
    End Function
    
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, ISuburbDataAdapter.Fill
        ' A typed dataset is filled directly; any other dataset receives the rows through a
        ' temporary SuburbDataSet merged into it.
        Me.SuburbSet = TryCast(dataSet, SuburbDataSet)
        If (Not Me.SuburbSet Is Nothing) Then
            Return Fill(Me.SuburbSet)
        Else
            Me.SuburbSet = New SuburbDataSet()
            Fill(Me.SuburbSet)
            dataSet.Merge(Me.SuburbSet)
            Return 0
        End If
    End Function
    
    ''' <summary>
    ''' Loads up to maxRows rows after skipping startRow rows in SuburbID order; ScanStartSuburb
    ''' builds the paging query.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As SuburbDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISuburbDataAdapter.FillPage
        InitializeMembers()
        Me.SuburbSet = dataSet
        
        Try
            LoadChildSuburb(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    
    Public Overridable Function GetRecordCount() As Integer Implements ISuburbDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            Return GetInternalRecordCount
        Finally
            Cleanup()
        End Try
    End Function
    
    ' Used By The GetRecordCount Public Method
    Private Function GetInternalRecordCount() As Integer
        connSuburbSelect1 = dsDefault.GetReadOnlyConnection
        ' NOLOCK reads without shared locks, so the count can include rows from uncommitted
        ' transactions.
        cmSuburbSelect1 = connSuburbSelect1.GetCommand("SELECT COUNT(*) FROM [Suburb] (NOLOCK) ", False)
        SuburbSelect1 = cmSuburbSelect1.FetchData
        
        Dim result As Integer
        ' A DBNull result is mapped to 0.
        If SuburbSelect1.IsDBNull(0) Then
            result = 0
        Else
            result = SuburbSelect1.GetInt32(0)
        End If
        
        SuburbSelect1.Close
        dsDefault.CloseConnection(connSuburbSelect1)
        Return result
    End Function
    
    ''' <summary>
    ''' Creates a single Int parameter named SuburbID on the first call and returns the same array
    ''' afterwards; assigning its Value makes later Fill(SuburbDataSet) calls load only that suburb.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If (fillDataParameters Is Nothing) Then
            Dim param0 As SqlParameter = New SqlParameter("SuburbID", SqlDbType.Int)
            fillDataParameters = New SqlParameter() {param0}
        End If
        Return fillDataParameters
    End Function
    
    ''' <summary>
    ''' Writes every changed row in one transaction and returns 0; a null dataset yields
    ''' ArgumentException, and a dataset that is not a SuburbDataSet fails the cast, which disposes
    ''' the DataStore before rethrowing.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update, ISuburbDataAdapter.Update
        InitializeMembers()
        Try
            connDefault = dsDefault.GetReadWriteConnection(Me.daCurrentTransaction)
            SuburbSet = CType(dataSet, SuburbDataSet)
        Catch
            Cleanup()
            Throw
        End Try
        
        If Not (SuburbSet Is Nothing) Then
            Try
                connDefault.BeginTransaction()
                Dim _r_ As SuburbDataSet.SuburbRow
                For Each _r_ In SuburbSet.Suburb
                    Me.rowSuburb = _r_
                    ' Unchanged rows are skipped; for the rest, ReadRowSuburb must run first
                    ' because it sets Gx_mode, the original values and _Gxremove that the branches
                    ' below rely on.
                    If Deklarit.Data.Helpers.IsRowChanged(rowSuburb) Then
                        ReadRowSuburb()
                        If rowSuburb.RowState = DataRowState.Added Then
                            InsertSuburb()
                        Else
                            If _Gxremove Then
                                Delete()
                            Else
                                UpdateSuburb()
                            End If
                        End If
                    End If
                Next _r_
                ' Changes are accepted only after every row succeeds, and after the commit.
                connDefault.Commit()
                dataSet.AcceptChanges()
            Catch ex As Exception
                ' Any failure, including a concurrency, lock or delete exception or one thrown by
                ' an event handler, undoes all rows written so far and leaves the dataset's
                ' changes unaccepted, so the caller still holds the pending edits.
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
    ''' Adds the row named by rowSuburb's key to the table only when the lookup finds it.
    ''' </summary>
    Private Sub LoadTableSuburb()
        GetByPrimaryKey()

        If (RcdFound5 = 1) Then
            AddRowSuburb()
        End If
    End Sub
    
    Private Sub LoadRowSuburb()
        AddRowSuburb()
    End Sub
    
    Private Sub ReadRowSuburb()
        
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowSuburb.RowState)
        
        ' A Deleted or Modified row keeps its loaded values in the Original version; an Added row
        ' has none, so its current values stand in.
        If (rowSuburb.RowState <> DataRowState.Added) Then
            m__SuburbNameOriginal = rowSuburb.Item("SuburbName", DataRowVersion.Original)
            m__SuburbPostcodeOriginal = rowSuburb.Item("SuburbPostcode", DataRowVersion.Original)
            m__SuburbStateOriginal = rowSuburb.Item("SuburbState", DataRowVersion.Original)
        Else
            m__SuburbNameOriginal = rowSuburb.Item("SuburbName")
            m__SuburbPostcodeOriginal = rowSuburb.Item("SuburbPostcode")
            m__SuburbStateOriginal = rowSuburb.Item("SuburbState")
        End If
                    
        _Gxremove = (rowSuburb.RowState = DataRowState.Deleted)
        
        ' Column values of a Deleted row can only be read through the Original version, so the row
        ' is swapped for a copy of its original values, giving Delete and the concurrency check a
        ' readable SuburbID.
        If _Gxremove Then
            rowSuburb = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowSuburb), SuburbDataSet.SuburbRow)
        End If
    End Sub
    
    Private Sub GetByPrimaryKey()
        Dim connReadOnly As ReadOnlyConnection = dsDefault.GetReadOnlyConnection
        Dim cmd As ReadOnlyCommand = connReadOnly.GetCommand("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] (NOLOCK) WHERE [SuburbID] = @SuburbID ", False)

        ' The count check keeps the parameter from being added twice to a command that already
        ' carries it.
        If (cmd.IDbCommand.Parameters.Count = 0) Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SuburbID", SqlDbType.Int))
        End If
        
        cmd.SetParameter(0, Me.rowSuburb.Item("SuburbID"))
        
        Dim dataReader As IDataReader = cmd.FetchData
                
        ' HasMoreRows is tested straight after FetchData with no Read call, so the reader is taken
        ' to be already on its first row.
        If (cmd.HasMoreRows) Then
            RcdFound5 = 1
            ' Copies the stored values over the key-only row, which is still detached at this
            ' point.
            rowSuburb.Item("SuburbID") = dsDefault.Db.GetInt32(dataReader, 0)
            rowSuburb.Item("SuburbName") = dsDefault.Db.GetString(dataReader, 1)
            rowSuburb.Item("SuburbPostcode") = dsDefault.Db.GetString(dataReader, 2)
            rowSuburb.Item("SuburbState") = dsDefault.Db.GetString(dataReader, 3)
            
            sMode5 = Gx_mode
            Gx_mode = StatementType.Select
            Gx_mode = sMode5
        Else
            RcdFound5 = 0
        End If
        
        dataReader.Close
        dsDefault.CloseConnection(connReadOnly)
    End Sub
    
    ''' <summary>
    ''' Within the update transaction, UPDLOCK reads the stored row and holds an update lock on it
    ''' until commit or rollback, so the row cannot be changed by another writer between this check
    ''' and the statement that follows.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencySuburb()
        If Not (Gx_mode = StatementType.Insert) Then
            Dim cmd As ReadWriteCommand = connDefault.GetCommand("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] (UPDLOCK) WHERE [SuburbID] = @SuburbID ", False)
            If (cmd.IDbCommand.Parameters.Count = 0) Then
                cmd.IDbCommand.Parameters.Add(New SqlParameter("@SuburbID", SqlDbType.Int))
            End If
            cmd.SetParameter(0, Me.rowSuburb.Item("SuburbID"))
            
            Dim dataReader As IDataReader = cmd.FetchData
            ' When the command reports the row as locked, the reader is closed and
            ' SuburbDataLockedException is thrown, which makes Update roll back.
            If (cmd.Locked) Then
                dataReader.Close
                Throw New SuburbDataAdapter.SuburbDataLockedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "Suburb"))
            End If
            
            ' The row counts as changed when it no longer exists or any of the three columns
            ' differs from the value saved in ReadRowSuburb; for example, if a name loaded as one
            ' value was since saved as another by a different session, SuburbDataChangedException
            ' is thrown and the whole Update rolls back.
            If Not (((cmd.HasMoreRows = True) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__SuburbNameOriginal, dsDefault.Db.GetString(dataReader, 1))) AndAlso Deklarit.Utils.StringUtil.ObjectStringEquals(m__SuburbPostcodeOriginal, dsDefault.Db.GetString(dataReader, 2))) OrElse Not Deklarit.Utils.StringUtil.ObjectStringEquals(m__SuburbStateOriginal, dsDefault.Db.GetString(dataReader, 3)) Then
                dataReader.Close
                Throw New SuburbDataAdapter.SuburbDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "Suburb"))
            End If
            
            dataReader.Close
        End If
    End Sub
    
    Private Sub InsertSuburb()
        CheckOptimisticConcurrencySuburb()
        AfterConfirmSuburb()
        
        ' The insert leaves SuburbID out and the batched SELECT SCOPE_IDENTITY() returns the key
        ' the database generated within this scope.
        Dim cmd As ReadWriteCommand = connDefault.GetCommand("INSERT INTO [Suburb] ([SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbName, @SuburbPostcode, @SuburbState); SELECT SCOPE_IDENTITY()", False)
                
        If (cmd.IDbCommand.Parameters.Count = 0) Then
            ' Sizes 50, 10 and 50 set the VarChar parameter lengths for name, postcode and state.
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SuburbName", SqlDbType.VarChar, 50))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SuburbPostcode", SqlDbType.VarChar, 10))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SuburbState", SqlDbType.VarChar, 50))
        End If
        cmd.SetParameter(0, Me.rowSuburb.Item("SuburbName"))
        cmd.SetParameter(1, Me.rowSuburb.Item("SuburbPostcode"))
        cmd.SetParameter(2, Me.rowSuburb.Item("SuburbState"))
        
        Dim dataReader As IDataReader = cmd.FetchData
        ' SCOPE_IDENTITY() returns a numeric value, read as Decimal and narrowed to Int32, then
        ' written into the row so the caller's dataset holds the database key after AcceptChanges.
        rowSuburb.SuburbID = Convert.ToInt32(dataReader.GetDecimal(0))
        dataReader.Close
        If cmd.DupKey Then
        End If
        
        OnSuburbUpdated(New SuburbDataAdapter.SuburbEventArgs(Me.rowSuburb, StatementType.Insert))
        EndLevelSuburb()
    End Sub
    
    ''' <summary>
    ''' Updates by key after the concurrency check; SuburbUpdating is raised before the statement
    ''' and SuburbUpdated after it.
    ''' </summary>
    Private Sub UpdateSuburb()
        CheckOptimisticConcurrencySuburb()
        AfterConfirmSuburb()
                
        Dim cmd As ReadWriteCommand = connDefault.GetCommand("UPDATE [Suburb] SET [SuburbName]=@SuburbName, [SuburbPostcode]=@SuburbPostcode, [SuburbState]=@SuburbState " & " WHERE [SuburbID] = @SuburbID", False)
                
        If (cmd.IDbCommand.Parameters.Count = 0) Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SuburbName", SqlDbType.VarChar, 50))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SuburbPostcode", SqlDbType.VarChar, 10))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SuburbState", SqlDbType.VarChar, 50))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SuburbID", SqlDbType.Int))
        End If
        cmd.SetParameter(0, Me.rowSuburb.Item("SuburbName"))
        cmd.SetParameter(1, Me.rowSuburb.Item("SuburbPostcode"))
        cmd.SetParameter(2, Me.rowSuburb.Item("SuburbState"))
        cmd.SetParameter(3, Me.rowSuburb.Item("SuburbID"))
        
        cmd.ExecuteStmt
                        
        OnSuburbUpdated(New SuburbDataAdapter.SuburbEventArgs(Me.rowSuburb, StatementType.Update))
        EndLevelSuburb()
    End Sub
    
    Private Sub Delete()
        ' Gx_mode is forced to Delete so the concurrency check runs and SuburbUpdating reports a
        ' delete.
        Gx_mode = StatementType.Delete
        CheckOptimisticConcurrencySuburb()
        AfterConfirmSuburb()
    
        Dim cmd As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [Suburb] " & " WHERE [SuburbID] = @SuburbID", False)
                
        If (cmd.IDbCommand.Parameters.Count = 0) Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SuburbID", SqlDbType.Int))
        End If
        ' With the FKError mask, a foreign key violation is reported through cmd.ForeignKeyError,
        ' which leads to CheckDeleteErrorsSuburb looking for referencing Company rows.
        cmd.ErrorMask = Deklarit.Data.ErrorMask.FKError
        cmd.SetParameter(0, Me.rowSuburb.Item("SuburbID"))
        cmd.ExecuteStmt
        If cmd.ForeignKeyError Then
            CheckDeleteErrorsSuburb()
        End If
        OnSuburbUpdated(New SuburbDataAdapter.SuburbEventArgs(Me.rowSuburb, StatementType.Delete))
        ' Acts on rowSuburb, which for a deleted row is the copy made in ReadRowSuburb, not the
        ' row in the caller's table.
        Me.rowSuburb.Delete
        
        sMode5 = Gx_mode
        Gx_mode = StatementType.Delete
        EndLevelSuburb()
        Gx_mode = sMode5
    End Sub
    
    ''' <summary>
    ''' Looks for any Company row with this SuburbID on a separate read-only connection outside the
    ''' update transaction; finding one throws CompanyInvalidDeleteException with the "del" resource
    ''' message, and the reader and connection are closed on both paths.
    ''' </summary>
    Private Sub CheckDeleteErrorsSuburb()
        Dim connReadOnly As ReadOnlyConnection = dsDefault.GetReadOnlyConnection
        Dim cmd As ReadOnlyCommand = connReadOnly.GetCommand("SELECT [CompanyID] FROM [Company] (NOLOCK) WHERE [SuburbID] = @SuburbID ", False)

        If (cmd.IDbCommand.Parameters.Count = 0) Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SuburbID", SqlDbType.Int))
        End If
        
        cmd.SetParameter(0, Me.rowSuburb.Item("SuburbID"))
        
        Dim dataReader As IDataReader = cmd.FetchData
                        
        If (cmd.HasMoreRows) Then
            dataReader.Close
            dsDefault.CloseConnection(connReadOnly)
            Throw New SuburbDataAdapter.CompanyInvalidDeleteException(String.Format(resourceManager.GetString("del"), "Company"))
        End If
        
        dataReader.Close
        dsDefault.CloseConnection(connReadOnly)
    End Sub
    
    Private Sub EndLevelSuburb()
        If Not (Gx_mode = StatementType.Insert) Then
        End If
    End Sub
    
    ''' <summary>
    ''' A negative maxRows loads all rows, startRow 0 takes the first maxRows by SuburbID, and
    ''' otherwise the first startRow IDs are excluded before taking maxRows; for example startRow 20
    ''' and maxRows 10 select the 21st through 30th suburbs in SuburbID order.
    ''' </summary>
    Private Sub ScanStartSuburb(ByVal startRow As Integer, ByVal maxRows As Integer)
        connSuburbSelect4 = dsDefault.GetReadOnlyConnection
                
        ' maxRows 0 gives TOP 0, which returns no rows.
        If (maxRows >= 0) Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString & "  [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] (NOLOCK) ORDER BY [SuburbID]"
            Else
                scmdbuf = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] (NOLOCK) WHERE [SuburbID] IN ( SELECT TOP " & maxRows.ToString & " [SuburbID] " _
                         & " FROM [Suburb] (NOLOCK) WHERE [SuburbID] NOT IN ( SELECT TOP " & startRow.ToString & " [SuburbID] " _
                         & " FROM [Suburb] (NOLOCK) ORDER BY [SuburbID]) ORDER BY [SuburbID]) ORDER BY [SuburbID]"
            End If
        Else
            scmdbuf = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] (NOLOCK) ORDER BY [SuburbID] "
        End If
                
        cmSuburbSelect4 = connSuburbSelect4.GetCommand(scmdbuf, False)
            
        SuburbSelect4 = cmSuburbSelect4.FetchData
        ' RcdFound5 is reset so that ScanLoadSuburb alone decides whether a row was found.
        RcdFound5 = 0
        ScanLoadSuburb()
    End Sub
    
    Private Sub ScanNextSuburb()
        ' Read advances the reader and its result becomes HasMoreRows, which ScanLoadSuburb then
        ' tests.
        cmSuburbSelect4.HasMoreRows = SuburbSelect4.Read
        RcdFound5 = 0
        ScanLoadSuburb()
    End Sub
    
    ''' <summary>
    ''' Copies the reader's current row into rowSuburb and sets RcdFound5 to 1; once the reader is
    ''' exhausted it leaves rowSuburb untouched and RcdFound5 at the caller's 0.
    ''' </summary>
    Private Sub ScanLoadSuburb()

        Gx_mode = StatementType.Select

        If (cmSuburbSelect4.HasMoreRows) Then
            RcdFound5 = 1
            rowSuburb.Item("SuburbID") = dsDefault.Db.GetInt32(SuburbSelect4, 0)
            rowSuburb.Item("SuburbName") = dsDefault.Db.GetString(SuburbSelect4, 1)
            rowSuburb.Item("SuburbPostcode") = dsDefault.Db.GetString(SuburbSelect4, 2)
            rowSuburb.Item("SuburbState") = dsDefault.Db.GetString(SuburbSelect4, 3)
            
        End If
    End Sub
    
    Private Sub ScanEndSuburb()
        SuburbSelect4.Close
        dsDefault.CloseConnection(connSuburbSelect4)
    End Sub
    
    Private Sub AfterConfirmSuburb()
        OnSuburbUpdating(New SuburbDataAdapter.SuburbEventArgs(Me.rowSuburb, Gx_mode))
    End Sub
    
    Private Sub CreateNewRowSuburb()
        rowSuburb = SuburbSet.Suburb.NewSuburbRow
    End Sub
    
    ''' <summary>
    ''' A fresh detached row must exist before the scan starts, because ScanStartSuburb already
    ''' loads the first reader row into rowSuburb.
    ''' </summary>
    Private Sub LoadChildSuburb(ByVal startRow As Integer, ByVal maxRows As Integer)
        CreateNewRowSuburb()
        ScanStartSuburb(startRow, maxRows)
        LoadDataSuburb(maxRows)
        
    End Sub
    
    Private Sub LoadDataSuburb(ByVal maxRows As Integer)
        ' BeginLoadData turns off notifications, index upkeep and constraints while rows are
        ' added; EndLoadData turns them back on and checks constraints.
        SuburbSet.Suburb.BeginLoadData
        Dim rowCount As Integer = 0
        If (RcdFound5 <> 0) Then
            ScanLoadSuburb()
            ' Each pass adds the filled row, makes a fresh one and advances the reader; rowCount
            ' stops the loop at maxRows, and a negative maxRows is never reached, so the loop then
            ' runs until the reader is exhausted.
            Do While (RcdFound5 <> 0) AndAlso Not (rowCount = maxRows)
                rowCount = (rowCount + 1)
                LoadRowSuburb()
                CreateNewRowSuburb()
                ScanNextSuburb()
            Loop
        End If
        ' Runs whether or not rows were found, closing the reader and connection opened by
        ' ScanStartSuburb.
        ScanEndSuburb()
        SuburbSet.Suburb.EndLoadData
    End Sub
    
    Private Sub AddRowSuburb()
    
        SuburbSet.Suburb.AddSuburbRow(rowSuburb)
                       
    End Sub
    
    ''' <summary>
    ''' Raised after each insert, update or delete statement with the row and the statement kind;
    ''' handlers run while the update transaction is still open.
    ''' </summary>
    Public Event SuburbUpdated As SuburbUpdateEventHandler
    
    Private Sub OnSuburbUpdated(ByVal e As SuburbDataAdapter.SuburbEventArgs)
        RaiseEvent SuburbUpdated(Me, e)
    End Sub
    
    ''' <summary>
    ''' Raised before each statement with the current Gx_mode; an exception thrown from a handler
    ''' aborts and rolls back the whole Update.
    ''' </summary>
    Public Event SuburbUpdating As SuburbUpdateEventHandler
    
    Private Sub OnSuburbUpdating(ByVal e As SuburbDataAdapter.SuburbEventArgs)
        RaiseEvent SuburbUpdating(Me, e)
    End Sub
    
    ''' <summary>
    ''' Disposes the per-call DataStore; the public data methods reach this in a Finally block or an
    ''' error path.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose
    End Sub
    
    Private Sub Initialize()
        Me.resourceManager = Deklarit.Utils.ResourceManager.Instance
        RcdFound5 = 0
        _Gxremove = False
        m__SuburbNameOriginal = New Object
        m__SuburbPostcodeOriginal = New Object
        m__SuburbStateOriginal = New Object
        scmdbuf = ""
        ' A committed or rolled-back SqlTransaction reports a null Connection, so a finished
        ' transaction is replaced by whatever the calling thread stored in the
        ' "_Deklarit_Transaction" data slot, which may itself be Nothing.
        If (Transaction Is Nothing OrElse Transaction.Connection Is Nothing) Then
           Transaction = DirectCast(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub
    
    ''' <summary>
    ''' Carries the row and statement kind to event handlers; the row is the object the adapter
    ''' writes from, so column changes a SuburbUpdating handler makes are what the following insert
    ''' or update sends.
    ''' </summary>
    Public Class SuburbEventArgs
        Inherits EventArgs
        
        Public _statementType As StatementType
        Public _dataRow As SuburbDataSet.SuburbRow
        
        Public Sub New(ByVal row As SuburbDataSet.SuburbRow, ByVal statementType As StatementType)
            MyBase.New
            _dataRow = row
            _statementType = statementType
        End Sub
        
        Public ReadOnly Property StatementType As StatementType
            Get
                Return _statementType
            End Get
        End Property
        
        Public Property Row As SuburbDataSet.SuburbRow
            Get
                Return _dataRow
            End Get
            Set(ByVal value As SuburbDataSet.SuburbRow)
                _dataRow = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Thrown by Fill when no suburb has the requested key; like the exceptions below, it is
    ''' serializable and keeps the protected serialization constructor so it can cross remoting
    ''' boundaries.
    ''' </summary>
    <Serializable()>  _
    Public Class SuburbNotFoundException
        Inherits Deklarit.DataNotFoundException
        
        Public Sub New()
            MyBase.New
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
    ''' Thrown when the concurrency check finds the row locked.
    ''' </summary>
    <Serializable()>  _
    Public Class SuburbDataLockedException
        Inherits Deklarit.DataLockedException
        
        Public Sub New()
            MyBase.New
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
    ''' Thrown when the stored row was removed or differs from the values originally loaded.
    ''' </summary>
    <Serializable()>  _
    Public Class SuburbDataChangedException
        Inherits Deklarit.DataChangedException
        
        Public Sub New()
            MyBase.New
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
    ''' Thrown when a delete is refused because Company rows still reference the suburb.
    ''' </summary>
    <Serializable()>  _
    Public Class CompanyInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        
        Public Sub New()
            MyBase.New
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
    ''' Signature shared by SuburbUpdating and SuburbUpdated.
    ''' </summary>
    Public Delegate Sub SuburbUpdateEventHandler(ByVal sender As Object, ByVal e As SuburbDataAdapter.SuburbEventArgs)
End Class
