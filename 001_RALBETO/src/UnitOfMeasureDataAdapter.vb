' Loads and saves rows of the UnitOfMeasure table between a typed UnitOfMeasureDataSet and SQL
' Server, exposed through IDataAdapter and IUnitOfMeasureDataAdapter. Each loading or saving entry
' point first calls InitializeMembers to build a fresh DataStore and reset state, then works
' through the shared current-row field rowUnitOfMeasure, and finally calls Cleanup to dispose the
' store. Reads go either by primary key through GetByPrimaryKey or through the
' ScanStart/ScanNext/ScanEnd sequence with optional paging. Update walks the changed rows inside
' one transaction, checking optimistic concurrency before each insert, update or delete and
' raising the Updating and Updated events around each statement.
Imports Deklarit.Data
Imports System.Data.SqlClient
Public Class UnitOfMeasureDataAdapter
    Inherits MarshalByRefObject
    Implements Data.IDataAdapter, IUnitOfMeasureDataAdapter
    ''' <summary>
    ''' Typed set being filled or saved; load and save methods replace it with the caller's set, so
    ''' it only reflects the latest call.
    ''' </summary>
    Public UnitOfMeasureSet As UnitOfMeasureDataSet
    ''' <summary>
    ''' Passed to GetReadWriteConnection in Update; when unset or without a connection, Initialize
    ''' takes it from the thread's "_Deklarit_Transaction" named data slot.
    ''' </summary>
    Public daCurrentTransaction As System.Data.IDbTransaction
    ''' <summary>
    ''' Current row shared by all private helpers: loaders write column values into it and writers
    ''' read their parameters from it, so each helper acts on whichever row was assigned last.
    ''' </summary>
    Public rowUnitOfMeasure As UnitOfMeasureDataSet.UnitOfMeasureRow
    ''' <summary>
    ''' Created lazily by GetFillParameters; when not Nothing, Fill(dataSet) parses its first value
    ''' as a key and loads that single row instead of the whole table.
    ''' </summary>
    Public fillDataParameters() As System.Data.SqlClient.SqlParameter
    ''' <summary>
    ''' Set to 1 when a key lookup or scan step finds a row and 0 otherwise; FillByUnitOfMeasureID
    ''' and the scan loop test it to decide whether to add the row and keep reading.
    ''' </summary>
    Private RcdFound46 As Int16
    Private scmdbuf As String
    ''' <summary>
    ''' True while the row being saved is marked Deleted in the set; Update uses it to choose
    ''' Delete.
    ''' </summary>
    Private _Gxremove As Boolean
    Private dsDefault As Deklarit.Data.DataStore
    Private resourceManager As Resources.ResourceManager
    Private connUnitOfMeasureSelect1 As Deklarit.Data.ReadOnlyConnection
    Private cmUnitOfMeasureSelect1 As Deklarit.Data.ReadOnlyCommand
    Private UnitOfMeasureSelect1 As System.Data.IDataReader
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private connUnitOfMeasureSelect4 As Deklarit.Data.ReadOnlyConnection
    Private cmUnitOfMeasureSelect4 As Deklarit.Data.ReadOnlyCommand
    Private UnitOfMeasureSelect4 As System.Data.IDataReader
    ''' <summary>
    ''' Statement kind of the row being processed; the concurrency check does nothing while this is
    ''' Insert, and the Updating event reports it.
    ''' </summary>
    Private Gx_mode As System.Data.StatementType
    Private sMode46 As System.Data.StatementType
    ''' <summary>
    ''' Column values as they were when the row was loaded, captured by ReadRowUnitofmeasure and
    ''' compared with the locked database row to detect concurrent edits.
    ''' </summary>
    Private m__UnitOfMeasureDescriptionOriginal As Object
    Private m__UnitOfMeasureActiveOriginal As Object
    ''' <summary>
    ''' Does no setup; state is built on each call by InitializeMembers.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Must run before anything touches dsDefault or resourceManager; it creates a new DataStore on
    ''' each call, which the matching Cleanup disposes.
    ''' </summary>
    Private Sub InitializeMembers()
        ' Callers that fill or save replace this empty set with their own right afterward.
        UnitOfMeasureSet = New UnitOfMeasureDataSet()
        Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
    End Sub
    Public Property Transaction() As System.Data.IDbTransaction
        Get
            Return Me.daCurrentTransaction
        End Get
        Set(ByVal Value As System.Data.IDbTransaction)
            Me.daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' Fixed at Passthrough; assigned values are discarded.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set
    End Property
    ''' <summary>
    ''' Fixed at Ignore; the setter drops the value.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
            'ignore
        End Set
    End Property
    ''' <summary>
    ''' A new empty collection is returned on each read, so mappings added to it are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim tableMapping As New System.Data.Common.DataTableMappingCollection
            Return tableMapping
        End Get
    End Property

    ''' <summary>
    ''' No schema is read from the database; the tables already defined in the given set are
    ''' returned in collection order, and schemaType is not used.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        'Implementation not needed for typed data set.
        Dim tables(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(tables, 0)
        Return tables

    End Function
    ''' <summary>
    ''' CInt converts the record's UnitOfMeasureID column; a missing or non-numeric value throws
    ''' before any database work.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As UnitOfMeasureDataSet, ByVal dataRecord As IDataRecord) As Integer
        Return Fill(dataSet, CInt(dataRecord("UnitOfMeasureID")))

    End Function
    Public Overridable Function Fill(ByVal dataSet As UnitOfMeasureDataSet, ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CInt(dataRecord("UnitOfMeasureID")))

    End Function
    ''' <summary>
    ''' Builds a detached row carrying only the key, lets GetByPrimaryKey fill it, and adds it only
    ''' when found; AcceptChanges marks it unchanged so a later Update does not treat it as an
    ''' insert. Returns False when no row matched, leaving the set as it was.
    ''' </summary>
    Public Overridable Function FillByUnitOfMeasureID(ByVal dataSet As UnitOfMeasureDataSet, ByVal unitOfMeasureID As Integer) As Boolean Implements IUnitOfMeasureDataAdapter.FillByUnitOfMeasureID
        InitializeMembers()
        UnitOfMeasureSet = dataSet
        Me.rowUnitOfMeasure = Me.UnitOfMeasureSet.UnitOfMeasure.NewUnitOfMeasureRow()
        Me.rowUnitOfMeasure.UnitOfMeasureID = unitOfMeasureID
        Try
            LoadTableUnitofmeasure()
            dataSet.AcceptChanges()
        Finally
            ' Disposes the store even when loading throws; RcdFound46 survives Cleanup and is read
            ' below.
            Cleanup()
        End Try
        If Me.RcdFound46 = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Turns a miss into UnitOfMeasureNotFoundException; resourceManager is already set because
    ''' FillByUnitOfMeasureID ran Initialize. Returns 0 rather than a row count.
    ''' </summary>
    Public Overridable Function Fill(dataSet As UnitOfMeasureDataSet, unitOfMeasureID As Integer) As Integer Implements IUnitOfMeasureDataAdapter.Fill
        If Not FillByUnitOfMeasureID(dataSet, unitOfMeasureID) Then
            Throw New UnitOfMeasureNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "UnitOfMeasure"))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' With fill parameters set, loads only the keyed row, e.g. a Value of 7 loads ID 7 or throws
    ''' if absent; otherwise loads the whole table.
    ''' </summary>
    Public Overridable Function Fill(dataSet As UnitOfMeasureDataSet) As Integer Implements IUnitOfMeasureDataAdapter.Fill
        If Me.fillDataParameters IsNot Nothing Then
            Me.Fill(dataSet, Int32.Parse(Me.fillDataParameters(0).Value.ToString()))
        Else

            Try
                InitializeMembers()
                UnitOfMeasureSet = dataSet
                ' A maxRows of -1 disables both the TOP clause and the read limit.
                LoadChildUnitofmeasure(0, -1)
                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Typed sets go straight to the typed overload; any other DataSet is filled through a
    ''' temporary typed set that is then merged in, so the caller's set gains the UnitOfMeasure
    ''' table and rows.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements Data.IDataAdapter.Fill, IUnitOfMeasureDataAdapter.Fill
        UnitOfMeasureSet = TryCast(dataSet, UnitOfMeasureDataSet)
        If UnitOfMeasureSet IsNot Nothing Then
            Return Fill(UnitOfMeasureSet)
        Else
            UnitOfMeasureSet = New UnitOfMeasureDataSet()
            Fill(UnitOfMeasureSet)
            dataSet.Merge(UnitOfMeasureSet)
            Return 0
        End If

    End Function

    ''' <summary>
    ''' startRow is the zero-based number of rows to skip in ID order and maxRows the page size; a
    ''' negative maxRows loads everything. Returns 0, not the number of rows read.
    ''' </summary>
    Public Overridable Function FillPage(dataSet As UnitOfMeasureDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IUnitOfMeasureDataAdapter.FillPage
        InitializeMembers()
        UnitOfMeasureSet = dataSet

        Try
            LoadChildUnitofmeasure(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function GetRecordCount() As Integer Implements IUnitOfMeasureDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try
    End Function
    ''' <summary>
    ''' NOLOCK counts without waiting on writers' locks; a NULL result is mapped to 0.
    ''' </summary>
    Private Function GetInternalRecordCount() As Integer
        connUnitOfMeasureSelect1 = dsDefault.GetReadOnlyConnection()
        cmUnitOfMeasureSelect1 = connUnitOfMeasureSelect1.GetCommand("SELECT COUNT(*) FROM [UnitOfMeasure] (NOLOCK) ", False)
        UnitOfMeasureSelect1 = cmUnitOfMeasureSelect1.FetchData()
        Dim recordCount As Integer
        If UnitOfMeasureSelect1.IsDBNull(0) Then
            recordCount = 0
        Else
            recordCount = UnitOfMeasureSelect1.GetInt32(0)
        End If
        UnitOfMeasureSelect1.Close()
        dsDefault.CloseConnection(connUnitOfMeasureSelect1)
        Return recordCount

    End Function
    ''' <summary>
    ''' Creates one Int parameter named UnitOfMeasureID on first call and returns the same array
    ''' afterward, so a value set on it steers a later Fill(dataSet).
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If Me.fillDataParameters Is Nothing Then
            Dim paramUnitOfMeasureID As SqlParameter = New SqlParameter("UnitOfMeasureID", SqlDbType.Int)
            Me.fillDataParameters = New SqlParameter() {paramUnitOfMeasureID}
        End If
        Return Me.fillDataParameters
    End Function

    ''' <summary>
    ''' Saves every changed row of the typed set in one transaction and returns 0. A set of another
    ''' type makes CType throw, caught only to dispose the store before rethrowing; Nothing reaches
    ''' the ArgumentException below.
    ''' </summary>
    Public Overridable Function Update(dataSet As DataSet) As Integer Implements Data.IDataAdapter.Update, IUnitOfMeasureDataAdapter.Update
        InitializeMembers()
        Try
            connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
            UnitOfMeasureSet = CType(dataSet, UnitOfMeasureDataSet)
        Catch
            Cleanup()
            Throw
        End Try
        If UnitOfMeasureSet Is Nothing Then
            Cleanup()
            Throw New System.ArgumentException(Me.resourceManager.GetString("nulldset"))
        End If
        Try
            connDefault.BeginTransaction()
            Try
                ' The loop variable shadows the field and is copied into Me.rowUnitOfMeasure
                ' because the private helpers read the field. Unchanged rows are skipped.
                For Each rowUnitOfMeasure As UnitOfMeasureDataSet.UnitOfMeasureRow In UnitOfMeasureSet.UnitOfMeasure
                    Me.rowUnitOfMeasure = rowUnitOfMeasure

                    If Deklarit.Data.Helpers.IsRowChanged(rowUnitOfMeasure) Then
                        ' Must run before the writers: it sets Gx_mode and the originals the
                        ' concurrency check compares against, and for a deleted row swaps the
                        ' field for a readable clone.
                        ReadRowUnitofmeasure()
                        If rowUnitOfMeasure.RowState = DataRowState.Added Then
                            InsertUnitofmeasure()
                        ElseIf _Gxremove Then
                            Delete()
                        Else 'If Changed
                            ' Any changed row that is neither Added nor Deleted is written as an
                            ' update.
                            UpdateUnitofmeasure()

                        End If

                    End If

                Next
                ' Any exception from any row, or from the commit, rolls back the whole batch
                ' and is rethrown.
                connDefault.Commit()
                ' Runs only after a successful commit, so after a rollback the set keeps its
                ' pending row states.
                dataSet.AcceptChanges()

            Catch ex As System.Exception

                connDefault.Rollback()
                Throw
            End Try
        Finally
            Cleanup()
        End Try
        Return 0

    End Function
    ''' <summary>
    ''' A miss leaves the set untouched.
    ''' </summary>
    Private Sub LoadTableUnitofmeasure()
        GetByPrimaryKey()
        If RcdFound46 = 1 Then
            AddRowUnitofmeasure()
        End If
    End Sub
    Private Sub LoadRowUnitofmeasure()
        AddRowUnitofmeasure()
    End Sub
    ''' <summary>
    ''' Added rows have no Original version, so their current values are captured instead.
    ''' </summary>
    Private Sub ReadRowUnitofmeasure()
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowUnitOfMeasure.RowState)

        If Not (rowUnitOfMeasure.RowState = DataRowState.Added) Then
            m__UnitOfMeasureDescriptionOriginal = rowUnitOfMeasure("UnitOfMeasureDescription", DataRowVersion.Original)
            m__UnitOfMeasureActiveOriginal = rowUnitOfMeasure("UnitOfMeasureActive", DataRowVersion.Original)
        Else
            m__UnitOfMeasureDescriptionOriginal = rowUnitOfMeasure("UnitOfMeasureDescription")
            m__UnitOfMeasureActiveOriginal = rowUnitOfMeasure("UnitOfMeasureActive")
        End If
        _Gxremove = (rowUnitOfMeasure.RowState = DataRowState.Deleted)
        If (_Gxremove) Then
            ' Reading current values of a deleted row throws; the clone carries the original
            ' values so Delete can read the key and event handlers get a usable row. The field now
            ' points to the clone, not to the set's row.
            rowUnitOfMeasure = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowUnitOfMeasure), UnitOfMeasureDataSet.UnitOfMeasureRow)
        End If
    End Sub
    ''' <summary>
    ''' Uses its own read-only connection, apart from any write transaction, and closes reader and
    ''' connection before returning.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        'Using command to perform SELECT.
        Dim rdrSelect As IDataReader
        Dim cmSelect As ReadOnlyCommand
        Dim conn As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        cmSelect = conn.GetCommand("SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] (NOLOCK) WHERE [UnitOfMeasureID] = @UnitOfMeasureID ", False)
        ' Adds the parameter only when the command has none, so a command that already carries it
        ' is not given a second one.
        If cmSelect.IDbCommand.Parameters.Count = 0 Then
            cmSelect.IDbCommand.Parameters.Add(New SqlParameter("@UnitOfMeasureID", SqlDbType.Int))
        End If
        cmSelect.SetParameter(0, rowUnitOfMeasure("UnitOfMeasureID"))
        rdrSelect = cmSelect.FetchData()


        ' HasMoreRows after FetchData tells whether the key matched; the row's columns are then
        ' overwritten with stored values.
        If cmSelect.HasMoreRows Then
            Me.RcdFound46 = 1
            rowUnitOfMeasure("UnitOfMeasureID") = dsDefault.Db.GetInt32(rdrSelect, 0)
            rowUnitOfMeasure("UnitOfMeasureDescription") = dsDefault.Db.GetString(rdrSelect, 1)
            rowUnitOfMeasure("UnitOfMeasureActive") = dsDefault.Db.GetBoolean(rdrSelect, 2)
            sMode46 = Gx_mode
            Gx_mode = Data.StatementType.Select
            Gx_mode = sMode46

        Else
            Me.RcdFound46 = 0

        End If
        rdrSelect.Close()
        dsDefault.CloseConnection(conn)
    End Sub
    ''' <summary>
    ''' For updates and deletes, re-reads the row inside the write transaction with UPDLOCK, holding
    ''' it until commit or rollback, and compares it with the originals. E.g. loaded Description
    ''' "Box" but the table now holds "Case": the comparison fails and
    ''' UnitOfMeasureDataChangedException aborts the batch.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyUnitofmeasure()
        If Not (Gx_mode = StatementType.Insert) Then
            Dim rdr As IDataReader
            Dim cm As ReadWriteCommand
            cm = connDefault.GetCommand("SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] (UPDLOCK) WHERE [UnitOfMeasureID] = @UnitOfMeasureID ", False)
            If cm.IDbCommand.Parameters.Count = 0 Then
                cm.IDbCommand.Parameters.Add(New SqlParameter("@UnitOfMeasureID", SqlDbType.Int))
            End If
            cm.SetParameter(0, rowUnitOfMeasure("UnitOfMeasureID"))
            rdr = cm.FetchData()
            ' Locked reports that the row could not be read because another holder has it locked.
            If cm.Locked Then
                rdr.Close()
                Throw New UnitOfMeasureDataLockedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "UnitOfMeasure"))
            End If
            ' No row means it was deleted since loading, reported as a data change.
            If (cm.HasMoreRows) Then
                'OK so far.
            Else
                rdr.Close()
                Throw New UnitOfMeasureDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "UnitOfMeasure"))
            End If
            ' Description is compared as strings through ObjectStringEquals; Active by Equals on
            ' the boxed original against the Boolean read.
            If Not (Deklarit.Utils.StringUtil.ObjectStringEquals(m__UnitOfMeasureDescriptionOriginal, dsDefault.Db.GetString(rdr, 1)) AndAlso m__UnitOfMeasureActiveOriginal.Equals(dsDefault.Db.GetBoolean(rdr, 2))) Then
                rdr.Close()
                Throw New UnitOfMeasureDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "UnitOfMeasure"))
            End If
            rdr.Close()
        End If
    End Sub
    Private Sub InsertUnitofmeasure()
        CheckOptimisticConcurrencyUnitofmeasure()
        AfterConfirmUnitofmeasure()
        Dim rdr As IDataReader
        Dim cm As ReadWriteCommand
        ' The ID is not sent; SCOPE_IDENTITY returns the identity generated by this insert in this
        ' scope as a numeric value, hence GetDecimal and the conversion. Writing it back before
        ' AcceptChanges gives the set the database key, e.g. 12, in place of whatever temporary
        ' key the row held.
        cm = connDefault.GetCommand("INSERT INTO [UnitOfMeasure] ([UnitOfMeasureDescription], [UnitOfMeasureActive]) VALUES (@UnitOfMeasureDescription, @UnitOfMeasureActive); SELECT SCOPE_IDENTITY()", False)
        If cm.IDbCommand.Parameters.Count = 0 Then
            cm.IDbCommand.Parameters.Add(New SqlParameter("@UnitOfMeasureDescription", SqlDbType.VarChar, 50))
            cm.IDbCommand.Parameters.Add(New SqlParameter("@UnitOfMeasureActive", SqlDbType.Bit))
        End If

        cm.SetParameter(0, rowUnitOfMeasure("UnitOfMeasureDescription"))
        cm.SetParameter(1, rowUnitOfMeasure("UnitOfMeasureActive"))
        rdr = cm.FetchData()
        rowUnitOfMeasure.UnitOfMeasureID = Convert.ToInt32(rdr.GetDecimal(0))
        rdr.Close()
        If cm.DupKey Then

        End If
        ' Handlers see the row already carrying its database key.
        OnUnitOfMeasureUpdated(New UnitOfMeasureEventArgs(rowUnitOfMeasure, StatementType.Insert))
        EndLevelUnitofmeasure()
    End Sub
    Private Sub UpdateUnitofmeasure()
        CheckOptimisticConcurrencyUnitofmeasure()
        AfterConfirmUnitofmeasure()
        Dim strSql As String = "UPDATE [UnitOfMeasure] SET [UnitOfMeasureDescription]=@UnitOfMeasureDescription, [UnitOfMeasureActive]=@UnitOfMeasureActive " & _
            " WHERE [UnitOfMeasureID] = @UnitOfMeasureID"
        Dim cmUpdate As ReadWriteCommand = connDefault.GetCommand(strSql, False)
        If cmUpdate.IDbCommand.Parameters.Count = 0 Then
            cmUpdate.IDbCommand.Parameters.Add(New SqlParameter("@UnitOfMeasureDescription", SqlDbType.VarChar, 50))
            cmUpdate.IDbCommand.Parameters.Add(New SqlParameter("@UnitOfMeasureActive", SqlDbType.Bit))
            cmUpdate.IDbCommand.Parameters.Add(New SqlParameter("@UnitOfMeasureID", SqlDbType.Int))

        End If

        ' Parameters are positional, so values must be set in the order they were added:
        ' description, active, ID.
        cmUpdate.SetParameter(0, rowUnitOfMeasure("UnitOfMeasureDescription"))
        cmUpdate.SetParameter(1, rowUnitOfMeasure("UnitOfMeasureActive"))
        cmUpdate.SetParameter(2, rowUnitOfMeasure("UnitOfMeasureID"))


        cmUpdate.ExecuteStmt()
        OnUnitOfMeasureUpdated(New UnitOfMeasureEventArgs(rowUnitOfMeasure, StatementType.Update))
        EndLevelUnitofmeasure()
    End Sub
    Private Sub Delete()
        ' Set explicitly so the concurrency check runs for this row.
        Gx_mode = Data.StatementType.Delete
        CheckOptimisticConcurrencyUnitofmeasure()
        AfterConfirmUnitofmeasure()
        Dim cmDelete As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [UnitOfMeasure]  WHERE [UnitOfMeasureID] = @UnitOfMeasureID", False)
        If cmDelete.IDbCommand.Parameters.Count = 0 Then
            cmDelete.IDbCommand.Parameters.Add _
                (New SqlParameter("@UnitOfMeasureID", SqlDbType.Int))

        End If
        ' A foreign-key violation is then reported through the command's ForeignKeyError flag,
        ' tested after execution.
        cmDelete.ErrorMask = Deklarit.Data.ErrorMask.ForeignKeyError
        cmDelete.SetParameter(0, rowUnitOfMeasure("UnitOfMeasureID"))

        cmDelete.ExecuteStmt()
        If cmDelete.ForeignKeyError Then

            CheckDeleteErrorsUnitofmeasure()
        End If
        OnUnitOfMeasureUpdated(New UnitOfMeasureEventArgs(rowUnitOfMeasure, StatementType.Delete))
        ' Deletes the clone made in ReadRowUnitofmeasure; the set's own row, already Deleted, is
        ' removed by AcceptChanges after commit.
        rowUnitOfMeasure.Delete()
        sMode46 = Gx_mode
        Gx_mode = StatementType.Delete
        EndLevelUnitofmeasure()
        Gx_mode = sMode46
    End Sub
    ''' <summary>
    ''' Looks for Product rows still referencing this unit and throws ProductInvalidDeleteException
    ''' if one exists, which propagates to Update and rolls back the batch. When none is found it
    ''' returns and the delete continues to the Updated event.
    ''' </summary>
    Private Sub CheckDeleteErrorsUnitofmeasure()
        Dim rdr As IDataReader
        Dim cm As ReadOnlyCommand

        Dim conn As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        cm = conn.GetCommand("SELECT [ProductID] FROM [Product] (NOLOCK) WHERE [UnitOfMeasureID] = @UnitOfMeasureID ", False)
        If cm.IDbCommand.Parameters.Count = 0 Then
            cm.IDbCommand.Parameters.Add(New SqlParameter("@UnitOfMeasureID", SqlDbType.Int))
        End If
        cm.SetParameter(0, rowUnitOfMeasure("UnitOfMeasureID"))
        rdr = cm.FetchData()

        If cm.HasMoreRows Then
            rdr.Close()
            dsDefault.CloseConnection(conn)
            Throw New ProductInvalidDeleteException(String.Format(resourceManager.GetString("del"), "Product"))
        End If
        rdr.Close()
        dsDefault.CloseConnection(conn)
    End Sub
    Private Sub EndLevelUnitofmeasure()
        If Not (Gx_mode = StatementType.Insert) Then
        End If

    End Sub
    ''' <summary>
    ''' Three query forms. startRow 0, maxRows 10 gives TOP 10. startRow 20, maxRows 10: the
    ''' innermost query picks the first 20 IDs, the middle takes the next 10 IDs not among them, and
    ''' the outer returns those rows, i.e. rows 21 to 30 in ID order. A negative maxRows reads the
    ''' whole table.
    ''' </summary>
    Private Sub ScanStartUnitofmeasure(ByVal startRow As Integer, ByVal maxRows As Integer)
        connUnitOfMeasureSelect4 = dsDefault.GetReadOnlyConnection()
        If Not (maxRows < 0) Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " + maxRows.ToString() + " " + " [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] (NOLOCK) ORDER BY [UnitOfMeasureID]"
            Else
                scmdbuf = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] (NOLOCK) WHERE [UnitOfMeasureID] IN ( SELECT TOP " + maxRows.ToString() + " [UnitOfMeasureID] " + " FROM [UnitOfMeasure] (NOLOCK) WHERE [UnitOfMeasureID] NOT IN ( SELECT TOP " + startRow.ToString() + " [UnitOfMeasureID] " + " FROM [UnitOfMeasure] (NOLOCK) ORDER BY [UnitOfMeasureID]) ORDER BY [UnitOfMeasureID]) ORDER BY [UnitOfMeasureID]"
            End If
        Else
            scmdbuf = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] (NOLOCK) ORDER BY [UnitOfMeasureID] "
        End If
        cmUnitOfMeasureSelect4 = connUnitOfMeasureSelect4.GetCommand(scmdbuf, False)
        UnitOfMeasureSelect4 = cmUnitOfMeasureSelect4.FetchData()
        ' Reset so that ScanLoadUnitofmeasure sets it to 1 only if a first record exists.
        RcdFound46 = 0
        ScanLoadUnitofmeasure()
    End Sub
    Private Sub ScanNextUnitofmeasure()
        ' The result of Read is stored as HasMoreRows, which ScanLoadUnitofmeasure tests next.
        cmUnitOfMeasureSelect4.HasMoreRows = UnitOfMeasureSelect4.Read()
        RcdFound46 = 0
        ScanLoadUnitofmeasure()
    End Sub
    ''' <summary>
    ''' Copies the reader's current record into rowUnitOfMeasure without adding it to the set.
    ''' </summary>
    Private Sub ScanLoadUnitofmeasure()
        Gx_mode = Data.StatementType.Select
        If cmUnitOfMeasureSelect4.HasMoreRows Then
            Me.RcdFound46 = 1
            rowUnitOfMeasure("UnitOfMeasureID") = dsDefault.Db.GetInt32(UnitOfMeasureSelect4, 0)
            rowUnitOfMeasure("UnitOfMeasureDescription") = dsDefault.Db.GetString(UnitOfMeasureSelect4, 1)
            rowUnitOfMeasure("UnitOfMeasureActive") = dsDefault.Db.GetBoolean(UnitOfMeasureSelect4, 2)
        End If

    End Sub
    ''' <summary>
    ''' Frees the scan reader and connection once the loop ends.
    ''' </summary>
    Private Sub ScanEndUnitofmeasure()
        UnitOfMeasureSelect4.Close()
        dsDefault.CloseConnection(connUnitOfMeasureSelect4)
    End Sub
    Private Sub AfterConfirmUnitofmeasure()
        OnUnitOfMeasureUpdating(New UnitOfMeasureEventArgs(rowUnitOfMeasure, Gx_mode))

    End Sub
    Private Sub CreateNewRowUnitofmeasure()
        rowUnitOfMeasure = Me.UnitOfMeasureSet.UnitOfMeasure.NewUnitOfMeasureRow()
    End Sub

    ''' <summary>
    ''' A fresh row must exist before ScanStart, which already copies the first record into it.
    ''' </summary>
    Private Sub LoadChildUnitofmeasure(ByVal startRow As Integer, ByVal maxRows As Integer)
        CreateNewRowUnitofmeasure()
        ScanStartUnitofmeasure(startRow, maxRows)
        LoadDataUnitofmeasure(maxRows)

    End Sub
    ''' <summary>
    ''' BeginLoadData and EndLoadData suspend notifications and constraints while rows are added.
    ''' Each pass adds the filled row, creates a blank one for the next record and advances,
    ''' stopping at end of data or when readCount equals maxRows. E.g. maxRows 3 over 5 rows adds 3;
    ''' maxRows -1 never equals readCount, so every row is added.
    ''' </summary>
    Private Sub LoadDataUnitofmeasure(ByVal maxRows As Integer)
        UnitOfMeasureSet.UnitOfMeasure.BeginLoadData()
        Dim readCount As Integer = 0
        If Me.RcdFound46 <> 0 Then
            ' Copies the first record again; it was already loaded by ScanStart.
            ScanLoadUnitofmeasure()
            While Me.RcdFound46 <> 0 AndAlso readCount <> maxRows
                readCount += 1
                LoadRowUnitofmeasure()
                CreateNewRowUnitofmeasure()
                ScanNextUnitofmeasure()
            End While
        End If
        ScanEndUnitofmeasure()
        UnitOfMeasureSet.UnitOfMeasure.EndLoadData()
    End Sub
    ''' <summary>
    ''' The row must be detached; the loop creates a fresh one before each next record.
    ''' </summary>
    Private Sub AddRowUnitofmeasure()
        UnitOfMeasureSet.UnitOfMeasure.AddUnitOfMeasureRow(rowUnitOfMeasure)
    End Sub
    ''' <summary>
    ''' Raised after each insert, update or delete statement, while the transaction is still open.
    ''' </summary>
    Public Event UnitOfMeasureUpdated As UnitOfMeasureUpdateEventHandler
    Private Sub OnUnitOfMeasureUpdated(ByVal e As UnitOfMeasureEventArgs)
        RaiseEvent UnitOfMeasureUpdated(Me, e)
    End Sub
    ''' <summary>
    ''' Raised before each statement with the current Gx_mode. Handlers get the same row object the
    ''' statement reads its parameters from afterward, so edits to its values are what gets written;
    ''' an exception from a handler rolls back the batch.
    ''' </summary>
    Public Event UnitOfMeasureUpdating As UnitOfMeasureUpdateEventHandler
    Private Sub OnUnitOfMeasureUpdating(ByVal e As UnitOfMeasureEventArgs)
        RaiseEvent UnitOfMeasureUpdating(Me, e)
    End Sub

    ''' <summary>
    ''' Disposes the store created by InitializeMembers; called from the Finally blocks.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()

    End Sub
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        RcdFound46 = 0
        _Gxremove = False
        m__UnitOfMeasureDescriptionOriginal = New Object
        m__UnitOfMeasureActiveOriginal = New Object
        scmdbuf = ""
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            ' The thread's named data slot lets a transaction opened elsewhere on the same thread
            ' be shared without passing it in.
            Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If


    End Sub

    ''' <summary>
    ''' Carries the row and statement kind to both events; replacing Row only changes this argument
    ''' object, not the adapter's current row.
    ''' </summary>
    Public Class UnitOfMeasureEventArgs
        Inherits EventArgs

        Public _statementType As System.Data.StatementType
        Public _dataRow As UnitOfMeasureDataSet.UnitOfMeasureRow

        Public Sub New(ByVal row As UnitOfMeasureDataSet.UnitOfMeasureRow, ByVal statementType As System.Data.StatementType)
            Me._dataRow = row
            Me._statementType = statementType
        End Sub
        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property

        Public Property Row() As UnitOfMeasureDataSet.UnitOfMeasureRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As UnitOfMeasureDataSet.UnitOfMeasureRow)
                _dataRow = Value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Serializable with a serialization constructor, as are the three exception types below, so
    ''' they can cross the remoting boundary that the MarshalByRefObject base supports.
    ''' </summary>
    <Serializable()> _
    Public Class UnitOfMeasureNotFoundException
        Inherits Deklarit.DataNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
    ''' <summary>
    ''' Thrown when the UPDLOCK re-read reports the row as locked.
    ''' </summary>
    <Serializable()> _
    Public Class UnitOfMeasureDataLockedException
        Inherits Deklarit.DataLockedException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
    ''' <summary>
    ''' Thrown when the stored row is gone or differs from the originals.
    ''' </summary>
    <Serializable()> _
    Public Class UnitOfMeasureDataChangedException
        Inherits Deklarit.DataChangedException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
    ''' <summary>
    ''' Thrown when a delete fails because Product rows still reference the unit.
    ''' </summary>
    <Serializable()> _
    Public Class ProductInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
    ''' <summary>
    ''' Signature shared by the Updating and Updated events.
    ''' </summary>
    Public Delegate Sub UnitOfMeasureUpdateEventHandler(ByVal sender As [Object], ByVal e As UnitOfMeasureEventArgs)
End Class
