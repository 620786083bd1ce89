' Loads rows of the EmployeePosition SQL Server table into a typed EmployeePositionDataSet and
' writes that dataset's changes back, behind the IDataAdapter contract. Each public entry point
' calls InitializeMembers first to get fresh per-call state and a new DataStore, and calls Cleanup
' in a Finally block to dispose that store. Reads and writes all work through the shared field
' rowEmployeePosition. A keyed fill fills it with GetByPrimaryKey, and a paged fill steps one
' reader through the ScanStart, ScanLoad, ScanNext and ScanEnd methods. Update runs every changed
' row in one transaction, and each write goes through a concurrency check, then the Updating
' event, the SQL statement and the Updated event.
Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports System.Globalization
Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Because it derives from MarshalByRefObject, an instance can be used by reference across
''' application-domain boundaries. Instances keep per-call state in fields, so calls on one instance
''' must not overlap.
''' </summary>
Public Class EmployeePositionDataAdapter
    Inherits System.MarshalByRefObject
    Implements System.Data.IDataAdapter, IEmployeePositionDataAdapter


#Region " Constructors "

    ''' <summary>
    ''' Replaces the working dataset with an empty one, resets flags and the transaction through
    ''' Initialize, and opens a new DataStore on the configured connection string. Callers that pass
    ''' their own dataset assign it to EmployeePositionSet only after this call.
    ''' </summary>
    Private Sub InitializeMembers()
        EmployeePositionSet = New EmployeePositionDataSet
        Initialize()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

#End Region

    ''' <summary>
    ''' Update passes this transaction to GetReadWriteConnection. When it is unset or its Connection
    ''' is Nothing, Initialize replaces it with the transaction stored in the thread's named data
    ''' slot.
    ''' </summary>
    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal value As IDbTransaction)
            daCurrentTransaction = value
        End Set
    End Property


#Region " Placeholders "

    ''' <summary>
    ''' The getter always reports Passthrough, and the setter discards whatever value it is given.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property

    ''' <summary>
    ''' The getter always reports Ignore, and the setter discards whatever value it is given.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property

    ''' <summary>
    ''' A new empty collection is built on every read, so mappings added to it are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Return New System.Data.Common.DataTableMappingCollection
        End Get
    End Property

    ''' <summary>
    ''' Returns the tables the dataset already holds and does not query the database or look at
    ''' schemaType. For a dataset with no tables the bound is 0 - 1 = -1, which in VB gives an empty
    ''' array.
    ''' </summary>
    Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        Dim table(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(table, 0)
        Return table
    End Function


    ''' <summary>
    ''' Reads the key column, converts it with CInt and defers to the keyed Fill. That Fill throws
    ''' if no matching row exists.
    ''' </summary>
    Overridable Function Fill(ByVal dataSet As EmployeePositionDataSet, ByVal dataRecord As System.Data.IDataRecord) As Integer
        Return Fill(dataSet, CInt(dataRecord.Item("EmployeePositionID")))
    End Function

    Overridable Function Fill(ByVal dataSet As EmployeePositionDataSet, ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CInt(dataRecord.Item("EmployeePositionID")))
    End Function

    ''' <summary>
    ''' Builds a detached row that carries only the key, lets GetByPrimaryKey fill in the stored
    ''' values, and adds the row to the caller's table only when a match exists. Returns False
    ''' instead of throwing when there is no match.
    ''' </summary>
    Overridable Function FillByEmployeePositionID(ByVal dataSet As EmployeePositionDataSet, ByVal employeePositionID As Integer) As Boolean Implements IEmployeePositionDataAdapter.FillByEmployeePositionID

        ' Initialize
        Me.InitializeMembers()

        ' Subsequent calls to Update() will use this dataset
        Me.EmployeePositionSet = dataSet
        ' The row comes from the caller's table so that AddRowEmployeeposition can later add it to
        ' that same table.
        Me.rowEmployeePosition = Me.EmployeePositionSet.EmployeePosition.NewEmployeePositionRow

        Me.rowEmployeePosition.EmployeePositionID = employeePositionID

        ' AcceptChanges leaves the loaded row Unchanged, so a later Update does not write it back.
        Try
            LoadTableEmployeeposition()
            ' Mark table for wire serialization
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        ' return false if record was not found
        If RcdFound11 = 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Turns a missing row into EmployeePositionNotFoundException, using the "inex" resource text
    ''' formatted with the table name. It returns 0 whatever happens, not a row count.
    ''' </summary>
    Overridable Function Fill(ByVal dataSet As EmployeePositionDataSet, ByVal employeePositionID As Integer) As Integer Implements IEmployeePositionDataAdapter.Fill
        If Not FillByEmployeePositionID(dataSet, employeePositionID) Then
            Throw New EmployeePositionNotFoundException(String.Format(CultureInfo.InvariantCulture, Me.resourceManager.GetString("inex"), "EmployeePosition"))
        End If
        Return 0
    End Function


    ''' <summary>
    ''' After GetFillParameters has created the parameter array, the first parameter's Value is
    ''' parsed as the key and only that row is loaded. The caller must therefore have set it to an
    ''' integer. Otherwise every row is loaded: a maxRows of -1 picks the unlimited query, and the
    ''' load loop's count never reaches -1.
    ''' </summary>
    Overridable Function Fill(ByVal dataSet As EmployeePositionDataSet) As Integer Implements IEmployeePositionDataAdapter.Fill

        If fillDataParameters Is Nothing = False Then
            Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString()))
        Else
            Try
                ' Initialize
                Me.InitializeMembers()

                ' Subsequent calls to Update() will use this dataset
                EmployeePositionSet = dataSet

                ' A startRow of 0 with a maxRows of -1 means no rows are skipped and there is no
                ' limit.
                LoadChildEmployeeposition(0, -1)

                ' Mark table for wire serialization
                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try

        End If

        Return 0

    End Function

    ''' <summary>
    ''' A typed dataset is filled directly. Any other dataset gets a temporary typed dataset that is
    ''' filled and then merged in. The keyed and full paths both leave EmployeePositionSet pointing
    ''' at that temporary set, which is what the Merge reads.
    ''' </summary>
    Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IEmployeePositionDataAdapter.Fill

        EmployeePositionSet = TryCast(dataSet, EmployeePositionDataSet)

        If Not EmployeePositionSet Is Nothing Then
            Return Fill(EmployeePositionSet)

        Else
            EmployeePositionSet = New EmployeePositionDataSet
            Fill(EmployeePositionSet)
            dataSet.Merge(Me.EmployeePositionSet)
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Skips startRow rows and loads up to maxRows rows in EmployeePositionID order. For example, a
    ''' startRow of 20 and a maxRows of 10 loads the 21st to 30th rows by key. It always returns 0.
    ''' </summary>
    Overridable Function FillPage(ByVal dataSet As EmployeePositionDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeePositionDataAdapter.FillPage

        ' Initialize
        InitializeMembers()
        Me.EmployeePositionSet = dataSet

        Try
            LoadChildEmployeeposition(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        Return 0

    End Function

    Overridable Function GetRecordCount() As Integer Implements IEmployeePositionDataAdapter.GetRecordCount

        InitializeMembers()

        Try
            ' Return inside Try still runs the Finally, so the store is disposed after the count
            ' is read.
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try

    End Function

    Private Function GetInternalRecordCount() As Integer

        connEmployeePositionSelect1 = dsDefault.GetReadOnlyConnection()
        ' NOLOCK reads at read-uncommitted isolation, so the count can include rows from
        ' transactions that have not committed.
        cmEmployeePositionSelect1 = connEmployeePositionSelect1.GetCommand("SELECT COUNT(*) FROM [EmployeePosition] (NOLOCK) ", False) ' NO LOCK
        EmployeePositionSelect1 = cmEmployeePositionSelect1.FetchData()

        Dim selectCount As Integer
        ' A NULL result is treated as a count of 0.
        If EmployeePositionSelect1.IsDBNull(0) Then
            selectCount = 0
        Else
            selectCount = EmployeePositionSelect1.GetInt32(0)
        End If

        EmployeePositionSelect1.Close()

        dsDefault.CloseConnection(connEmployeePositionSelect1)

        Return selectCount

    End Function


    ''' <summary>
    ''' Creates the single Int parameter named EmployeePositionID once and hands back the same array
    ''' afterwards. Setting its Value switches Fill(dataSet) from loading every row to loading that
    ''' one row.
    ''' </summary>
    Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim pEmployeePositionID As New SqlParameter("EmployeePositionID", System.Data.SqlDbType.Int)
            fillDataParameters = New SqlParameter() {pEmployeePositionID}
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' The connection is opened before the cast, so a failed CType also reaches the Catch, which
    ''' disposes the store and rethrows. A Nothing dataset raises ArgumentException with the
    ''' "nulldset" resource text.
    ''' </summary>
    Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update, IEmployeePositionDataAdapter.Update

        ' Initialize
        InitializeMembers()

        Try
            ' Get a writable connection
            connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)

            EmployeePositionSet = CType(dataSet, EmployeePositionDataSet)
        Catch
            Cleanup()
            Throw
        End Try

        Dim rowEmployeePosition As EmployeePositionDataSet.EmployeePositionRow
        If Not EmployeePositionSet Is Nothing Then

            Try

                Try
                    ' All row writes share this one transaction. Any exception rolls back every
                    ' row and skips AcceptChanges, so the rows keep their states and the same
                    ' dataset can be submitted again.
                    connDefault.BeginTransaction()

                    For Each rowEmployeePosition In EmployeePositionSet.EmployeePosition
                        Me.rowEmployeePosition = rowEmployeePosition
                        ' Rows that the helper reports as unchanged are skipped without any
                        ' database access.
                        If Helpers.IsRowChanged(rowEmployeePosition) Then ' Update
                            ' This must run before the branch below. It sets Gx_mode, records the
                            ' value the concurrency check compares against, and for deleted rows
                            ' swaps in a copy holding the original values.
                            ReadRowEmployeeposition()
                            If Me.rowEmployeePosition.RowState = DataRowState.Added Then
                                Me.InsertEmployeeposition()
                            ElseIf Me._Gxremove Then
                                Me.Delete()
                            Else
                                Me.UpdateEmployeeposition()
                            End If
                        End If
                    Next

                    ' Commit changes
                    connDefault.Commit()
                    ' Runs only after Commit succeeds, so the dataset's row states are reset only
                    ' once the database holds the changes.
                    dataSet.AcceptChanges()

                Catch e As Exception
                    connDefault.Rollback()
                    Throw

                End Try

            Finally
                Cleanup()
            End Try

        Else
            Cleanup()
            Throw New ArgumentException(Me.resourceManager.GetString("nulldset"))
        End If

        Return 0

    End Function


#End Region


#Region " Load "

    ''' <summary>
    ''' Adds the keyed row to the table only when GetByPrimaryKey found it, so a missing key leaves
    ''' the table untouched.
    ''' </summary>
    Private Sub LoadTableEmployeeposition()

        GetByPrimaryKey()
        If Me.RcdFound11 = 1 Then
            AddRowEmployeeposition()

        End If


    End Sub

    Private Sub LoadRowEmployeeposition()
        AddRowEmployeeposition()
    End Sub


    ''' <summary>
    ''' An Added row has no Original version, so its current value serves as the baseline. Every
    ''' other state uses the Original value loaded from the database.
    ''' </summary>
    Private Sub ReadRowEmployeeposition()

        Me.Gx_mode = Mode.FromRowState(rowEmployeePosition.RowState)
        If Me.rowEmployeePosition.RowState = DataRowState.Added Then
            m__EmployeePositionOriginal = Me.rowEmployeePosition("EmployeePosition")
        Else
            m__EmployeePositionOriginal = Me.rowEmployeePosition("EmployeePosition", DataRowVersion.Original)

        End If

        ' A deleted row's current values cannot be read, which is why the delete path works on a
        ' copy built from its original values.
        Me._Gxremove = (Me.rowEmployeePosition.RowState = DataRowState.Deleted)
        If Me._Gxremove Then
            Me.rowEmployeePosition = CType(DataSetUtil.CloneOriginalDataRow(rowEmployeePosition), EmployeePositionDataSet.EmployeePositionRow)
        End If
    End Sub

#End Region


#Region " Primary GetByKey "

    ''' <summary>
    ''' Looks up the key held in rowEmployeePosition and overwrites that row's columns with the
    ''' stored values, setting RcdFound11 to 1 on a match or 0 otherwise. The parameter is added
    ''' only when the command has none, so a command that already carries it does not get a second
    ''' one.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim connEmployeePositionSelect6 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmEmployeePositionSelect6 As Deklarit.Data.ReadOnlyCommand = connEmployeePositionSelect6.GetCommand("SELECT [EmployeePositionID], [EmployeePosition] FROM [EmployeePosition] (NOLOCK) WHERE [EmployeePositionID] = @EmployeePositionID ", False)
        If cmEmployeePositionSelect6.IDbCommand.Parameters.Count = 0 Then
            cmEmployeePositionSelect6.IDbCommand.Parameters.Add(New SqlParameter("@EmployeePositionID", SqlDbType.Int))
        End If
        cmEmployeePositionSelect6.SetParameter(0, Me.rowEmployeePosition("EmployeePositionID"))

        Dim EmployeePositionSelect6 As IDataReader = cmEmployeePositionSelect6.FetchData()

        If cmEmployeePositionSelect6.HasMoreRows Then
            Me.RcdFound11 = 1
            Me.rowEmployeePosition("EmployeePositionID") = dsDefault.Db.GetInt32(EmployeePositionSelect6, 0)
            Me.rowEmployeePosition("EmployeePosition") = dsDefault.Db.GetString(EmployeePositionSelect6, 1)
            ' Gx_mode ends up unchanged, because it is saved to sMode11, set to Select and then
            ' restored.
            Me.sMode11 = Gx_mode
            Me.Gx_mode = StatementType.Select
            Me.Gx_mode = Me.sMode11
        Else
            Me.RcdFound11 = 0
        End If

        EmployeePositionSelect6.Close()
        dsDefault.CloseConnection(connEmployeePositionSelect6)

    End Sub

#End Region


#Region " Optimistic Concurrency Control "

    ''' <summary>
    ''' Skipped when Gx_mode is Insert. Otherwise the stored row is re-read with UPDLOCK inside the
    ''' open transaction, which holds it until commit or rollback. It throws the locked exception if
    ''' the command reports a lock. It throws the changed exception if the row is gone or its name
    ''' differs from the recorded original: a row loaded as "Clerk" and since renamed "Senior Clerk"
    ''' by someone else fails here.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyEmployeeposition()

        If Me.Gx_mode <> StatementType.Insert Then
            Dim cmdEmployeePositionLock3 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("SELECT [EmployeePositionID], [EmployeePosition] FROM [EmployeePosition] (UPDLOCK) WHERE [EmployeePositionID] = @EmployeePositionID ", False)
            If cmdEmployeePositionLock3.IDbCommand.Parameters.Count = 0 Then
                cmdEmployeePositionLock3.IDbCommand.Parameters.Add(New SqlParameter("@EmployeePositionID", SqlDbType.Int))
            End If
            cmdEmployeePositionLock3.SetParameter(0, Me.rowEmployeePosition("EmployeePositionID"))

            Dim EmployeePositionLock3 As IDataReader = cmdEmployeePositionLock3.FetchData()

            If cmdEmployeePositionLock3.Locked Then
                EmployeePositionLock3.Close()
                Throw New EmployeePositionDataLockedException(
                    String.Format(CultureInfo.InvariantCulture, Me.resourceManager.GetString("lock"), "EmployeePosition"))
            End If
            ' OrElse short-circuits, so GetString is never attempted when no row came back.
            If cmdEmployeePositionLock3.HasMoreRows = False OrElse Not StringUtil.ObjectStringEquals(m__EmployeePositionOriginal, dsDefault.Db.GetString(EmployeePositionLock3, 1)) Then
                EmployeePositionLock3.Close()
                Throw New EmployeePositionDataChangedException(
                    String.Format(CultureInfo.InvariantCulture, Me.resourceManager.GetString("waschg"), "EmployeePosition"))
            End If
            EmployeePositionLock3.Close()
        End If

    End Sub

#End Region

#Region " Insert "

    ''' <summary>
    ''' Raises Updating, inserts only the name column, and reads back the identity the server
    ''' generated.
    ''' </summary>
    Private Sub InsertEmployeeposition()

        ' Check for concurrency violation
        CheckOptimisticConcurrencyEmployeeposition()

        ' Ask table
        AfterConfirmEmployeeposition()


        ' SCOPE_IDENTITY returns a numeric value, so the reader yields a Decimal. That Decimal is
        ' converted to Integer and written into the row so the dataset carries the server-assigned
        ' key.
        Dim EmployeePositionCmdInsert0 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("INSERT INTO [EmployeePosition] ([EmployeePosition]) VALUES (@EmployeePosition); SELECT SCOPE_IDENTITY()", False)
        If EmployeePositionCmdInsert0.IDbCommand.Parameters.Count = 0 Then
            EmployeePositionCmdInsert0.IDbCommand.Parameters.Add(New SqlParameter("@EmployeePosition", SqlDbType.VarChar, 50))
        End If
        EmployeePositionCmdInsert0.SetParameter(0, Me.rowEmployeePosition("EmployeePosition"))

        Dim EmployeePositionInsert0 As IDataReader = EmployeePositionCmdInsert0.FetchData()
        Me.rowEmployeePosition.EmployeePositionID = CType(EmployeePositionInsert0.GetDecimal(0), Integer)
        EmployeePositionInsert0.Close()

        If EmployeePositionCmdInsert0.DupKey Then
        End If

        OnEmployeePositionUpdated(New EmployeePositionEventArgs(rowEmployeePosition, StatementType.Insert))


        Me.EndLevelEmployeeposition()

    End Sub

#End Region

#Region " Update "

    ''' <summary>
    ''' Checks concurrency, raises Updating, then writes the name column for the row's key. The key
    ''' column itself is never changed.
    ''' </summary>
    Private Sub UpdateEmployeeposition()

        ' Check for concurrency violation
        CheckOptimisticConcurrencyEmployeeposition()

        ' Ask table
        AfterConfirmEmployeeposition()


        Dim EmployeePositionCmdUpdate4 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("UPDATE [EmployeePosition] SET [EmployeePosition]=@EmployeePosition  WHERE [EmployeePositionID] = @EmployeePositionID", False)
        If EmployeePositionCmdUpdate4.IDbCommand.Parameters.Count = 0 Then
            EmployeePositionCmdUpdate4.IDbCommand.Parameters.Add(New SqlParameter("@EmployeePosition", SqlDbType.VarChar, 50))
            EmployeePositionCmdUpdate4.IDbCommand.Parameters.Add(New SqlParameter("@EmployeePositionID", SqlDbType.Int))
        End If
        EmployeePositionCmdUpdate4.SetParameter(0, Me.rowEmployeePosition("EmployeePosition"))
        EmployeePositionCmdUpdate4.SetParameter(1, Me.rowEmployeePosition("EmployeePositionID"))
        EmployeePositionCmdUpdate4.ExecuteStmt()

        OnEmployeePositionUpdated(New EmployeePositionEventArgs(rowEmployeePosition, StatementType.Update))


        Me.EndLevelEmployeeposition()

    End Sub

#End Region

#Region " Delete "

    ''' <summary>
    ''' Gx_mode is forced to Delete so that the concurrency check runs and both events report a
    ''' delete.
    ''' </summary>
    Private Sub Delete()

        Gx_mode = StatementType.Delete

        ' Check for concurrency violation
        CheckOptimisticConcurrencyEmployeeposition()

        ' Ask table
        AfterConfirmEmployeeposition()


        Dim EmployeePositionCmdDelete2 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("DELETE FROM [EmployeePosition]  WHERE [EmployeePositionID] = @EmployeePositionID", False)
        If EmployeePositionCmdDelete2.IDbCommand.Parameters.Count = 0 Then
            EmployeePositionCmdDelete2.IDbCommand.Parameters.Add(New SqlParameter("@EmployeePositionID", SqlDbType.Int))
        End If
        EmployeePositionCmdDelete2.ErrorMask = CType(2, ErrorMask)
        EmployeePositionCmdDelete2.SetParameter(0, Me.rowEmployeePosition("EmployeePositionID"))
        EmployeePositionCmdDelete2.ExecuteStmt()

        ' When the server reports a foreign-key conflict, the referencing Employee rows are looked
        ' up so that a specific exception can be thrown.
        If EmployeePositionCmdDelete2.ForeignKeyError Then
            Me.CheckDeleteErrorsEmployeeposition()
        End If

        OnEmployeePositionUpdated(New EmployeePositionEventArgs(rowEmployeePosition, StatementType.Delete))

        ' Marks the working row as deleted after the Updated event has seen it.
        rowEmployeePosition.Delete()

        ' Gx_mode is saved before EndLevelEmployeeposition and restored after it, so the
        ' end-of-level step sees Delete without changing the caller's mode.
        sMode11 = Gx_mode
        Me.Gx_mode = StatementType.Delete
        EndLevelEmployeeposition()

        Me.Gx_mode = sMode11


    End Sub

#End Region


#Region " Delete Errors "

    ''' <summary>
    ''' Throws EmployeeInvalidDeleteException, with the "del" resource text naming Employee, when
    ''' any Employee row still references this position. It closes the reader and connection before
    ''' throwing and returns quietly when none are found.
    ''' </summary>
    Private Sub CheckDeleteErrorsEmployeeposition()

        Dim connEmployeePositionSelect5 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim cmEmployeePositionSelect5 As Deklarit.Data.ReadOnlyCommand = connEmployeePositionSelect5.GetCommand("SELECT [EmployeeID] FROM [Employee] (NOLOCK) WHERE [EmployeePositionID] = @EmployeePositionID ", False)
        If cmEmployeePositionSelect5.IDbCommand.Parameters.Count = 0 Then
            cmEmployeePositionSelect5.IDbCommand.Parameters.Add(New SqlParameter("@EmployeePositionID", SqlDbType.Int))
        End If
        cmEmployeePositionSelect5.SetParameter(0, Me.rowEmployeePosition("EmployeePositionID"))

        Dim EmployeePositionSelect5 As IDataReader = cmEmployeePositionSelect5.FetchData()

        If cmEmployeePositionSelect5.HasMoreRows Then
            EmployeePositionSelect5.Close()
            dsDefault.CloseConnection(connEmployeePositionSelect5)
            Throw New EmployeeInvalidDeleteException(String.Format(Me.resourceManager.GetString("del"), "Employee"))
        End If


        EmployeePositionSelect5.Close()
        dsDefault.CloseConnection(connEmployeePositionSelect5)


    End Sub

#End Region


#Region " EndLevel "

    Private Sub EndLevelEmployeeposition()

        If Me.Gx_mode <> StatementType.Insert Then

        End If

    End Sub

#End Region


#Region " Scan "


    ''' <summary>
    ''' Picks one of three queries. A negative maxRows returns all rows. A startRow of 0 returns the
    ''' first maxRows rows. Any other startRow uses nested TOP queries: the first startRow keys are
    ''' excluded and the next maxRows keys are taken. With startRow 20 and maxRows 10, keys 1 to 20
    ''' in order are excluded and the next ten are returned. Only integers are concatenated into the
    ''' SQL text.
    ''' </summary>
    Private Sub ScanStartEmployeeposition(ByVal startRow As Integer, ByVal maxRows As Integer)

        connEmployeePositionSelect4 = dsDefault.GetReadOnlyConnection()

        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString & "  [EmployeePositionID], [EmployeePosition] FROM [EmployeePosition] (NOLOCK) ORDER BY [EmployeePositionID]"
            Else
                scmdbuf = "SELECT [EmployeePositionID], [EmployeePosition] FROM [EmployeePosition] (NOLOCK) WHERE [EmployeePositionID] IN" & _
                  " ( " & _
                   "SELECT TOP " & maxRows.ToString & " [EmployeePositionID]  FROM [EmployeePosition] (NOLOCK) WHERE [EmployeePositionID] NOT IN" & _
                  " ( " & _
                   "SELECT TOP " & startRow.ToString & " [EmployeePositionID]  FROM [EmployeePosition] (NOLOCK) ORDER BY [EmployeePositionID]" & _
                  ") ORDER BY [EmployeePositionID]" & _
                ") ORDER BY [EmployeePositionID]"
            End If
        Else
            scmdbuf = "SELECT [EmployeePositionID], [EmployeePosition] FROM [EmployeePosition] (NOLOCK) ORDER BY [EmployeePositionID] "
        End If

        cmEmployeePositionSelect4 = connEmployeePositionSelect4.GetCommand(scmdbuf, False)

        EmployeePositionSelect4 = cmEmployeePositionSelect4.FetchData()

        ' ScanLoad sets the flag back to 1 if the reader is positioned on a first row, going by
        ' HasMoreRows as left by FetchData.
        RcdFound11 = 0

        ScanLoadEmployeeposition()
    End Sub

    Private Sub ScanNextEmployeeposition()
        ' Get row from db
        cmEmployeePositionSelect4.HasMoreRows = Me.EmployeePositionSelect4.Read()
        RcdFound11 = 0

        ScanLoadEmployeeposition()

    End Sub

    ''' <summary>
    ''' Copies the reader's current row into rowEmployeePosition and sets RcdFound11 to 1. When the
    ''' reader is exhausted it leaves the 0 that its callers set.
    ''' </summary>
    Private Sub ScanLoadEmployeeposition()
        Me.Gx_mode = StatementType.Select
        If cmEmployeePositionSelect4.HasMoreRows Then
            Me.RcdFound11 = 1
            rowEmployeePosition("EmployeePositionID") = dsDefault.Db.GetInt32(EmployeePositionSelect4, 0)
            rowEmployeePosition("EmployeePosition") = dsDefault.Db.GetString(EmployeePositionSelect4, 1)
        End If
    End Sub

    ''' <summary>
    ''' LoadDataEmployeeposition calls this even when no row was found, so the reader and connection
    ''' are always released.
    ''' </summary>
    Private Sub ScanEndEmployeeposition()
        EmployeePositionSelect4.Close()
        dsDefault.CloseConnection(connEmployeePositionSelect4)

    End Sub
#End Region


#Region " Ask "

    ''' <summary>
    ''' Raises Updating before each SQL statement, with the current row and Gx_mode. A handler that
    ''' throws stops the write, and Update then rolls the transaction back.
    ''' </summary>
    Private Sub AfterConfirmEmployeeposition()
        OnEmployeePositionUpdating(New EmployeePositionEventArgs(rowEmployeePosition, Gx_mode))
    End Sub

#End Region

#Region " CreateNewRow "
    Private Sub CreateNewRowEmployeeposition()
        rowEmployeePosition = EmployeePositionSet.EmployeePosition.NewEmployeePositionRow()

    End Sub
#End Region

#Region " LoadPage "

    ''' <summary>
    ''' The order matters: a fresh row must exist before the scan starts, because ScanLoad writes
    ''' the first reader row into it.
    ''' </summary>
    Private Sub LoadChildEmployeeposition(ByVal startRow As Integer, ByVal maxRows As Integer)
        CreateNewRowEmployeeposition()
        ScanStartEmployeeposition(startRow, maxRows)
        LoadDataEmployeeposition(maxRows)
    End Sub

    ''' <summary>
    ''' Adds rows until the reader runs out or count reaches maxRows. With maxRows 10 the loop stops
    ''' after ten rows, with 0 it adds none, and with -1 it never stops early. BeginLoadData and
    ''' EndLoadData bracket the adds so that table notifications and constraints are suspended in
    ''' between.
    ''' </summary>
    Private Sub LoadDataEmployeeposition(ByVal maxRows As Integer)
        EmployeePositionSet.EmployeePosition.BeginLoadData()
        Dim count As Integer = 0
        If RcdFound11 <> 0 Then
            ' Copies the first reader row into the freshly created row again before the loop adds
            ' it.
            ScanLoadEmployeeposition()
            While RcdFound11 <> 0 AndAlso count <> maxRows
                count += 1
                LoadRowEmployeeposition()
                ' Create a new row for the next iteration
                CreateNewRowEmployeeposition()
                ScanNextEmployeeposition()
            End While
        End If
        ScanEndEmployeeposition()
        EmployeePositionSet.EmployeePosition.EndLoadData()
    End Sub

    ''' <summary>
    ''' Adds the current working row to the working dataset's table.
    ''' </summary>
    Private Sub AddRowEmployeeposition()
        EmployeePositionSet.EmployeePosition.AddEmployeePositionRow(rowEmployeePosition)

    End Sub

#End Region


#Region " OnUpdate Events "

    ''' <summary>
    ''' Carries the affected row and statement kind to the Updating and Updated handlers. The Row
    ''' setter lets a handler replace the row object held by these arguments.
    ''' </summary>
    Public Class EmployeePositionEventArgs
        Inherits EventArgs

        Public _statementType As System.Data.StatementType
        Public _dataRow As EmployeePositionDataSet.EmployeePositionRow
        Public Sub New(ByVal row As EmployeePositionDataSet.EmployeePositionRow, ByVal statementType As System.Data.StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property

        Public Property Row() As EmployeePositionDataSet.EmployeePositionRow
            Get
                Return _dataRow
            End Get
            Set(ByVal value As EmployeePositionDataSet.EmployeePositionRow)
                _dataRow = value
            End Set
        End Property
    End Class

#End Region


#Region " Exceptions "


    ''' <summary>
    ''' Thrown by the keyed Fill when the key matches no stored row. The protected constructor
    ''' supports deserialization.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeePositionNotFoundException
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
    ''' Thrown by the concurrency check when the read reports the row as locked.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeePositionDataLockedException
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
    ''' Thrown by the concurrency check when the row has vanished or its name no longer matches the
    ''' recorded original.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeePositionDataChangedException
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
    ''' Thrown by CheckDeleteErrorsEmployeeposition when Employee rows still reference the position
    ''' being deleted.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeeInvalidDeleteException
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


#Region " Cleanup "

    ''' <summary>
    ''' Disposes the DataStore that InitializeMembers created for this call. The next public call
    ''' opens a new one.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

#End Region

#Region " Declarations "

    ''' <summary>
    ''' Resets the per-call flags. The original value is set to a plain Object so it matches no
    ''' stored string until ReadRowEmployeeposition assigns a real one. When no usable transaction
    ''' is set, the one stored on the current thread under the named slot is picked up.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        RcdFound11 = 0
        _Gxremove = False
        m__EmployeePositionOriginal = New Object
        scmdbuf = ""

        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub

    ''' <summary>
    ''' The dataset that reads fill and Update writes from, normally the caller's own dataset once
    ''' an entry point has assigned it.
    ''' </summary>
    Public EmployeePositionSet As EmployeePositionDataSet

    Public daCurrentTransaction As IDbTransaction

    ''' <summary>
    ''' The single working row that every load, check, write and event in this class reads or
    ''' writes.
    ''' </summary>
    Public rowEmployeePosition As EmployeePositionDataSet.EmployeePositionRow

    ''' <summary>
    ''' Stays Nothing until GetFillParameters is called. From then on, Fill(dataSet) loads by the
    ''' key held in its first parameter.
    ''' </summary>
    Public fillDataParameters() As SqlParameter


    Public Delegate Sub EmployeePositionUpdateEventHandler(ByVal sender As Object, ByVal e As EmployeePositionEventArgs)


    Public Event EmployeePositionUpdated As EmployeePositionUpdateEventHandler

    Private Sub OnEmployeePositionUpdated(ByVal e As EmployeePositionEventArgs)
        If Not EmployeePositionUpdatedEvent Is Nothing Then
            RaiseEvent EmployeePositionUpdated(Me, e)

        End If
    End Sub


    Public Event EmployeePositionUpdating As EmployeePositionUpdateEventHandler

    Private Sub OnEmployeePositionUpdating(ByVal e As EmployeePositionEventArgs)
        If Not EmployeePositionUpdatingEvent Is Nothing Then
            RaiseEvent EmployeePositionUpdating(Me, e)

        End If
    End Sub


    ''' <summary>
    ''' 1 when the last lookup or scan step produced a row, and 0 otherwise. Load loops and the
    ''' keyed Fill result depend on it.
    ''' </summary>
    Dim RcdFound11 As Int16
    Dim scmdbuf As String
    ''' <summary>
    ''' True while Update processes a row that was deleted in the dataset, which sends that row to
    ''' Delete.
    ''' </summary>
    Dim _Gxremove As Boolean

    Private dsDefault As DataStore
    Private resourceManager As System.Resources.ResourceManager
    Private connEmployeePositionSelect1 As ReadOnlyConnection
    Private cmEmployeePositionSelect1 As ReadOnlyCommand
    Private EmployeePositionSelect1 As IDataReader
    Private connDefault As ReadWriteConnection
    Private connEmployeePositionSelect4 As ReadOnlyConnection
    Private cmEmployeePositionSelect4 As ReadOnlyCommand
    Private EmployeePositionSelect4 As IDataReader

    ''' <summary>
    ''' Gx_mode is the statement kind for the current row, which the concurrency check and events
    ''' read. sMode11 holds a saved copy while the mode is switched temporarily.
    ''' </summary>
    Private Gx_mode, sMode11 As StatementType

    ''' <summary>
    ''' The name value captured before editing, which the concurrency check compares against the
    ''' stored value.
    ''' </summary>
    Private m__EmployeePositionOriginal As Object


#End Region
End Class
