Option Strict On
Option Explicit On

#Region "Imports"

#End Region

''' <summary>
''' Each public call rebuilds the data store and per-call fields and disposes the store when
''' done. Because these are instance fields, one instance serves one call at a time.
''' </summary>
Public Class GroupDataAdapter : Inherits MarshalByRefObject : Implements IDataAdapter, IGroupDataAdapter
    Public GroupSet As GroupDataSet
    Public daCurrentTransaction As IDbTransaction
    Public rowGroup As GroupDataSet.GroupRow
    Public fillDataParameters() As SqlClient.SqlParameter
    Public Event GroupUpdated As GroupUpdateEventHandler
    Public Event GroupUpdating As GroupUpdateEventHandler

    Private RcdFound34 As Int16
    Private scmdbuf As String
    Private _Gxremove As Boolean
    Private dsDefault As Deklarit.Data.DataStore
    Private resourceManager As System.Resources.ResourceManager

    ' Select commands

    'GroupSelect1
    Private connGroupSelect1 As Deklarit.Data.ReadOnlyConnection
    Private cmGroupSelect1 As Deklarit.Data.ReadOnlyCommand
    Private GroupSelect1 As IDataReader

    ' Write command connections
    Private connDefault As Deklarit.Data.ReadWriteConnection

    'GroupSelect4
    Private connGroupSelect4 As Deklarit.Data.ReadOnlyConnection
    Private cmGroupSelect4 As Deklarit.Data.ReadOnlyCommand
    Private GroupSelect4 As IDataReader

    Private Gx_mode As StatementType
    Private sMode34 As StatementType

    Private m__GroupNameOriginal As Object
    Private m__GroupActiveOriginal As Object

    Private Sub InitializeMembers()
        GroupSet = New GroupDataSet()
        Me.Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
    End Sub

#Region "DataAdapter members"

    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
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
            Dim t As New Data.Common.DataTableMappingCollection()
            Return t
        End Get
    End Property

    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim schema(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(schema, 0)
        Return schema
    End Function

    ''' <summary>
    ''' Load a datarow into the database and returns the number of
    ''' rows affected.
    ''' </summary>
    ''' <param name="dataSet">DataSet to be loaded</param>
    ''' <param name="dataRecord">DataRow containing primary keys</param>
    ''' <returns>Returns the number of rows affected by the load</returns>
    Public Overridable Overloads Function Fill(ByVal dataSet As GroupDataSet, ByVal dataRecord As IDataRecord) As Integer
        ' The record must hold a non-null GroupID, and a missing group throws
        ' GroupNotFoundException.
        Return Fill(dataSet, CInt(dataRecord("GroupID")))
    End Function

    ''' <summary>
    ''' Load a datarow into the database and returns the number of
    ''' rows affected.
    ''' </summary>
    ''' <param name="dataSet">DataSet to be loaded</param>
    ''' <param name="dataRecord">DataRow containing primary keys</param>
    ''' <returns>Returns the number of rows affected by the load</returns>
    Public Overridable Overloads Function Fill(ByVal dataSet As GroupDataSet, ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CInt(dataRecord("GroupID")))
    End Function

    ''' <summary>
    ''' Load a datarow into the database and returns the number of
    ''' rows affected.
    ''' </summary>
    ''' <param name="dataSet">DataSet to be loaded</param>
    ''' <param name="groupID">GroupID to be used to load the dataset</param>
    ''' <returns>Returns True if the load is successful</returns>
    Public Overridable Function FillByGroupID(ByVal dataSet As GroupDataSet, ByVal groupID As Int32) As Boolean Implements IGroupDataAdapter.FillByGroupID
        InitializeMembers()
        Me.GroupSet = dataSet
        Me.rowGroup = Me.GroupSet.Group.NewGroupRow()
        Me.rowGroup.GroupID = groupID
        Try
            LoadTableGroup()
            ' Loaded rows are marked unchanged so that a later Update does not insert them
            ' again.
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        ' A False result leaves the dataset untouched, because the row is only added when the
        ' key was found.
        If (Me.RcdFound34 = 0) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Load a datarow into the database and returns the number of
    ''' rows affected.
    ''' </summary>
    ''' <param name="dataSet">DataSet to be loaded</param>
    ''' <param name="groupID">GroupID to be used to load the dataset</param>
    ''' <returns>Returns the number of rows affected</returns>
    Public Overridable Overloads Function Fill(ByVal dataSet As GroupDataSet, ByVal groupID As Int32) As Integer Implements IGroupDataAdapter.Fill
        ' A missing group throws GroupNotFoundException. The result is always 0, not a row
        ' count.
        If (Me.FillByGroupID(dataSet, groupID)) Then
        Else
            Throw New GroupNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Group"))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Load all datarows matching the specified criteria and returns the
    ''' number rows loaded.
    ''' </summary>
    ''' <param name="dataSet">DataSet to be loaded</param>
    ''' <returns>Returns the number of rows affected</returns>
    Public Overridable Overloads Function Fill(ByVal dataSet As GroupDataSet) As Integer Implements IGroupDataAdapter.Fill
        ' Only the first parameter is used, and its Value is parsed as Int32. A parameter from
        ' GetFillParameters with no Value set makes this call throw.
        If (Not Me.fillDataParameters Is Nothing) Then
            Fill(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString()))
        Else
            Try
                InitializeMembers()
                Me.GroupSet = dataSet
                ' startRow 0 and maxRows -1 load every group.
                LoadChildGroup(0, -1)
                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Load all datarows matching the specified criteria and returns the
    ''' number rows loaded.
    ''' </summary>
    ''' <param name="dataSet">DataSet to be loaded</param>
    ''' <returns>Returns the number of rows affected</returns>
    Public Overridable Overloads Function Fill(ByVal dataSet As DataSet) As Integer Implements IGroupDataAdapter.Fill, IDataAdapter.Fill
        ' A plain DataSet gets a GroupDataSet loaded and then merged into it.
        Me.GroupSet = TryCast(dataSet, GroupDataSet)
        If (Not Me.GroupSet Is Nothing) Then
            Return Fill(Me.GroupSet)
        End If
        Me.GroupSet = New GroupDataSet()
        Fill(Me.GroupSet)
        dataSet.Merge(Me.GroupSet)
        Return 0
    End Function

    ''' <summary>
    ''' Load all datarows matching the specified criteria and returns the
    ''' number rows loaded.
    ''' </summary>
    ''' <param name="dataSet">DataSet to be loaded</param>
    ''' <param name="startRow">Starting row of the current recordset</param>
    ''' <param name="maxRows">Length of the current recordset</param>
    ''' <returns>Returns the number of rows affected</returns>
    Public Overridable Overloads Function FillPage(ByVal dataSet As GroupDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer Implements IGroupDataAdapter.FillPage
        ' Rows are taken in GroupID order. maxRows 0 with startRow 0 loads nothing, and a
        ' negative maxRows loads all rows.
        InitializeMembers()
        Me.GroupSet = dataSet
        Try
            LoadChildGroup(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Retrieve the number of rows that the current query is expected
    ''' to return.
    ''' </summary>
    ''' <returns>Number of rows affected</returns>
    Public Overridable Function GetRecordCount() As Int32 Implements IGroupDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Retrieve the number of rows that the current query is expected
    ''' to return.
    ''' </summary>
    ''' <returns>Number of rows affected</returns>
    Private Function GetInternalRecordCount() As Int32
        Me.connGroupSelect1 = Me.dsDefault.GetReadOnlyConnection()
        ' NOLOCK reads without waiting on locks, so the count can include uncommitted rows.
        Me.cmGroupSelect1 = Me.connGroupSelect1.GetCommand("SELECT COUNT(*) FROM [Group] (NOLOCK) ", False)
        Me.GroupSelect1 = Me.cmGroupSelect1.FetchData()
        Dim length As Integer
        If (Me.GroupSelect1.IsDBNull(0)) Then
            length = 0
        Else
            length = Me.GroupSelect1.GetInt32(0)
        End If
        Me.GroupSelect1.Close()

        Me.dsDefault.CloseConnection(Me.connGroupSelect1)
        Return length
    End Function

    ''' <summary>
    ''' Get the Fill method parameters and return it as an array
    ''' </summary>
    ''' <returns>IDataParameter array of all Fill parameters</returns>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        ' The same array is returned on every call, so a Value set on it here is what
        ' Fill(dataSet) later reads.
        If (Me.fillDataParameters Is Nothing) Then
            Dim par0 As New SqlClient.SqlParameter("GroupID", SqlDbType.Int)
            Me.fillDataParameters = New SqlClient.SqlParameter() {par0}
        End If
        Return Me.fillDataParameters
    End Function

    ''' <summary>
    ''' Persist the current changes in the DataSet to the database and
    ''' return the number of affected rows.
    ''' </summary>
    ''' <param name="dataSet">DataSet to be updated</param>
    ''' <returns>Return the number of rows affected</returns>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IGroupDataAdapter.Update, IDataAdapter.Update
        ' The write connection joins daCurrentTransaction when one is set. A set that is not a
        ' GroupDataSet fails in CType before the null check below is reached.
        InitializeMembers()
        Try
            Me.connDefault = Me.dsDefault.GetReadWriteConnection(Me.daCurrentTransaction)
            Me.GroupSet = CType(dataSet, GroupDataSet)
        Catch
            Cleanup()
            Throw
        End Try

        ' If no DataSet was specified, throw an error
        If (Not Me.GroupSet Is Nothing) Then
            Dim rowGroup As GroupDataSet.GroupRow

            Try


                ' All updates will be done in the context of a single transaction
                ' In ASP.NET applications, you will want to use a back end object for the scope of the transaction
                ' and use the object within your method.
                Me.connDefault.BeginTransaction()
                Try
                    ' Iterate over the Group table
                    For Each rowGroup In Me.GroupSet.Group

                        Me.rowGroup = rowGroup

                        ' Unchanged rows send no SQL. Added rows are inserted, deleted rows
                        ' are removed, and all other changed rows are updated.
                        If (Deklarit.Data.Helpers.IsRowChanged(Me.rowGroup)) Then
                            ReadRowGroup()
                            If (Me.rowGroup.RowState = DataRowState.Added) Then
                                ' Process an insert
                                InsertGroup()
                            Else
                                If (Me._Gxremove) Then
                                    ' Process a delete
                                    Delete()
                                Else
                                    ' Process a modification
                                    UpdateGroup()
                                End If
                            End If
                        End If
                    Next
                    ' If any row or the commit throws, this line is skipped, every earlier row is
                    ' rolled back, and the caller's set keeps its pending changes.
                    Me.connDefault.Commit()
                    dataSet.AcceptChanges()
                Catch ex As Exception
                    Me.connDefault.Rollback()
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

#End Region

#Region "Helper methods"

    ' Load a record into table Group


    Private Sub LoadTableGroup()
        GetByPrimaryKey()
        If (Me.RcdFound34 = 1) Then
            AddRowGroup()
        End If
    End Sub

    ' Load a records from table Group

    Private Sub LoadRowGroup()
        AddRowGroup()
    End Sub

    Private Sub ReadRowGroup()
        Me.Gx_mode = Deklarit.Utils.Mode.FromRowState(Me.rowGroup.RowState)
        ' Added rows have no Original version, so current values are taken. They are never
        ' compared, because inserts skip the concurrency check.
        If (Me.rowGroup.RowState <> DataRowState.Added) Then
            Me.m__GroupNameOriginal = Me.rowGroup("GroupName", DataRowVersion.Original)
            Me.m__GroupActiveOriginal = Me.rowGroup("GroupActive", DataRowVersion.Original)
        Else
            Me.m__GroupNameOriginal = Me.rowGroup("GroupName")
            Me.m__GroupActiveOriginal = Me.rowGroup("GroupActive")
        End If
        ' A deleted row cannot be read through its current version, so the statements that
        ' follow work on a clone of its original values.
        Me._Gxremove = (Me.rowGroup.RowState = DataRowState.Deleted)
        If (Me._Gxremove) Then
            ' Clone the original row values to avoid keys wipeout
            Me.rowGroup = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(Me.rowGroup), GroupDataSet.GroupRow)
        End If

    End Sub

    Private Sub GetByPrimaryKey()
        Dim connLocal As Deklarit.Data.ReadOnlyConnection = Me.dsDefault.GetReadOnlyConnection()
        Dim cmGroupSelect3 As Deklarit.Data.ReadOnlyCommand = connLocal.GetCommand("SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] (NOLOCK) WHERE [GroupID] = @GroupID ", False)
        If (cmGroupSelect3.IDbCommand.Parameters.Count = 0) Then
            cmGroupSelect3.IDbCommand.Parameters.Add(
                    New SqlClient.SqlParameter("@GroupID", SqlDbType.Int))
        End If
        cmGroupSelect3.SetParameter(0, Me.rowGroup("GroupID"))
        Dim GroupSelect3 As IDataReader = cmGroupSelect3.FetchData
        If (cmGroupSelect3.HasMoreRows) Then
            Me.RcdFound34 = 1
            Me.rowGroup("GroupID") = dsDefault.Db.GetInt32(GroupSelect3, 0)
            Me.rowGroup("GroupName") = dsDefault.Db.GetString(GroupSelect3, 1)
            Me.rowGroup("GroupActive") = dsDefault.Db.GetBoolean(GroupSelect3, 2)
            Me.sMode34 = Me.Gx_mode
            Me.Gx_mode = StatementType.Select
            Me.Gx_mode = Me.sMode34
        Else
            Me.RcdFound34 = 0
        End If
        GroupSelect3.Close()
        Me.dsDefault.CloseConnection(connLocal)
    End Sub

    Private Sub CheckOptimisticConcurrencyGroup()
        ' Inserts skip the check because no stored row exists yet. Gx_mode comes from the row
        ' state in ReadRowGroup.
        If (Me.Gx_mode = StatementType.Insert) Then
            Exit Sub
        End If
        ' UPDLOCK inside the write transaction keeps the row locked until commit, so no one
        ' else can change it between this check and the write that follows. The check fails
        ' with GroupDataChangedException when the row is gone or its name or active flag
        ' differs from the values captured in ReadRowGroup.
        Dim cmGroupLocked As Deklarit.Data.ReadWriteCommand = Me.connDefault.GetCommand("SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] (UPDLOCK) WHERE [GroupID] = @GroupID ", False)
        If (cmGroupLocked.IDbCommand.Parameters.Count = 0) Then
            cmGroupLocked.IDbCommand.Parameters.Add(
                    New SqlClient.SqlParameter("@GroupID", SqlDbType.Int))
        End If
        cmGroupLocked.SetParameter(0, Me.rowGroup("GroupID"))
        Dim Group As IDataReader = cmGroupLocked.FetchData()
        If (cmGroupLocked.Locked) Then
            Group.Close()
            Throw New GroupDataLockedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "Group"))
        End If
        ' OrElse stops at the first true test, so the column reads never run when no row came
        ' back.
        If (Not cmGroupLocked.HasMoreRows) OrElse
                (Not Deklarit.Utils.StringUtil.ObjectStringEquals(Me.m__GroupNameOriginal, dsDefault.Db.GetString(Group, 1)) OrElse
                Not Me.m__GroupActiveOriginal.Equals(dsDefault.Db.GetBoolean(Group, 2))) Then
            Group.Close()
            Throw New GroupDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "Group"))
        End If
        Group.Close()
    End Sub

    Private Sub InsertGroup()
        ' GroupUpdating is raised before the statement runs, and the parameters are read from
        ' the row afterwards, so field changes a handler makes to the row are written.
        CheckOptimisticConcurrencyGroup()
        Me.AfterConfirmGroup()

        ' GroupID is filled by the database. SCOPE_IDENTITY returns a numeric value, which is
        ' read as Decimal and converted. The new key is written back into the row so the
        ' caller's set holds the stored key after AcceptChanges.
        Dim cmGroupInsert As Deklarit.Data.ReadWriteCommand = Me.connDefault.GetCommand("INSERT INTO [Group] ([GroupName], [GroupActive]) VALUES (@GroupName, @GroupActive); SELECT SCOPE_IDENTITY()", False)
        If (cmGroupInsert.IDbCommand.Parameters.Count = 0) Then
            cmGroupInsert.IDbCommand.Parameters.Add(
                    New SqlClient.SqlParameter("@GroupName", SqlDbType.VarChar, 100))
            cmGroupInsert.IDbCommand.Parameters.Add(
                    New SqlClient.SqlParameter("@GroupActive", SqlDbType.Bit))
        End If
        cmGroupInsert.SetParameter(0, Me.rowGroup("GroupName"))
        cmGroupInsert.SetParameter(1, Me.rowGroup("GroupActive"))
        Dim Group As IDataReader = cmGroupInsert.FetchData()

        Me.rowGroup.GroupID = Convert.ToInt32(Group.GetDecimal(0))
        Group.Close()


        If (cmGroupInsert.DupKey) Then
        End If
        Me.OnGroupUpdated(New GroupEventArgs(Me.rowGroup, StatementType.Insert))
        Me.EndLevelGroup()
    End Sub

    Private Sub UpdateGroup()
        CheckOptimisticConcurrencyGroup()
        Me.AfterConfirmGroup()

        Dim cmGroupUpdate As Deklarit.Data.ReadWriteCommand = Me.connDefault.GetCommand("UPDATE [Group] SET [GroupName]=@GroupName, [GroupActive]=@GroupActive  WHERE [GroupID] = @GroupID", False)
        If (cmGroupUpdate.IDbCommand.Parameters.Count = 0) Then
            cmGroupUpdate.IDbCommand.Parameters.Add(
                    New SqlClient.SqlParameter("@GroupName", SqlDbType.VarChar, 100))
            cmGroupUpdate.IDbCommand.Parameters.Add(
                    New SqlClient.SqlParameter("@GroupActive", SqlDbType.Bit))
            cmGroupUpdate.IDbCommand.Parameters.Add(
                    New SqlClient.SqlParameter("@GroupID", SqlDbType.Int))
        End If
        cmGroupUpdate.SetParameter(0, Me.rowGroup("GroupName"))
        cmGroupUpdate.SetParameter(1, Me.rowGroup("GroupActive"))
        cmGroupUpdate.SetParameter(2, Me.rowGroup("GroupID"))
        cmGroupUpdate.ExecuteStmt()

        Me.OnGroupUpdated(New GroupEventArgs(Me.rowGroup, StatementType.Update))
        Me.EndLevelGroup()

    End Sub

    Private Sub Delete()
        ' Forces Delete so the concurrency check runs and GroupUpdating handlers see Delete as
        ' the statement type.
        Me.Gx_mode = StatementType.Delete
        CheckOptimisticConcurrencyGroup()
        AfterConfirmGroup()
        Dim cmGroupDelete As Deklarit.Data.ReadWriteCommand = Me.connDefault.GetCommand("DELETE FROM [Group]  WHERE [GroupID] = @GroupID", False)
        If (cmGroupDelete.IDbCommand.Parameters.Count = 0) Then
            cmGroupDelete.IDbCommand.Parameters.Add(
                  New SqlClient.SqlParameter("@GroupID", SqlDbType.Int))
        End If
        ' The mask makes a reference error readable from ForeignKeyError after the statement.
        ' A group still used by any Company row then fails with CompanyInvalidDeleteException,
        ' which rolls back the whole Update.
        cmGroupDelete.ErrorMask = Deklarit.Data.ErrorMask.DUPTREF
        cmGroupDelete.SetParameter(0, Me.rowGroup("GroupID"))
        cmGroupDelete.ExecuteStmt()

        If (cmGroupDelete.ForeignKeyError) Then
            CheckDeleteErrorsGroup()
        End If

        Me.OnGroupUpdated(New GroupEventArgs(Me.rowGroup, StatementType.Delete))

        Me.rowGroup.Delete()
        Me.sMode34 = Me.Gx_mode
        Me.Gx_mode = StatementType.Delete
        EndLevelGroup()
        Me.Gx_mode = sMode34

    End Sub

    ' Error when deleting a record with child records
    Private Sub CheckDeleteErrorsGroup()
        Dim connLocal As Deklarit.Data.ReadOnlyConnection = Me.dsDefault.GetReadOnlyConnection()
        ' This uses its own read-only connection with NOLOCK, outside the write transaction,
        ' so it can also see companies that are not yet committed.
        Dim cmGroupSelect2 As Deklarit.Data.ReadOnlyCommand = connLocal.GetCommand("SELECT [CompanyID] FROM [Company] (NOLOCK) WHERE [GroupID] = @GroupID ", False)
        If (cmGroupSelect2.IDbCommand.Parameters.Count = 0) Then
            cmGroupSelect2.IDbCommand.Parameters.Add(
                    New SqlClient.SqlParameter("@GroupID", SqlDbType.Int))
        End If
        cmGroupSelect2.SetParameter(0, Me.rowGroup("GroupID"))
        Dim GroupSelect2 As IDataReader = cmGroupSelect2.FetchData
        If (cmGroupSelect2.HasMoreRows) Then
            GroupSelect2.Close()
            Me.dsDefault.CloseConnection(connLocal)
            Throw New CompanyInvalidDeleteException(String.Format(resourceManager.GetString("del"), "Company"))
        End If
        GroupSelect2.Close()
        Me.dsDefault.CloseConnection(connLocal)
    End Sub

    Private Sub EndLevelGroup()
        If (Me.Gx_mode <> StatementType.Insert) Then
        End If
    End Sub

    ' Load a page of rows from table Group

    Private Sub ScanStartGroup(ByVal startRow As Integer, ByVal maxRows As Integer)
        Me.connGroupSelect4 = Me.dsDefault.GetReadOnlyConnection()
        ' There are three query forms. The first page uses TOP maxRows. A later page skips the
        ' first startRow IDs with NOT IN. A negative maxRows returns every row and ignores
        ' startRow. For example, startRow 20 and maxRows 10 return the 21st to 30th groups in
        ' GroupID order. Both values are Integers, so only digits enter the SQL text.
        If ((maxRows >= 0) AndAlso startRow = 0) Then
            Me.scmdbuf = "SELECT TOP " + maxRows.ToString() + "  [GroupID]" + _
                       ", [GroupName]" + _
                       ", [GroupActive] FROM [Group] (NOLOCK) ORDER BY [GroupID]"
            Me.cmGroupSelect4 = Me.connGroupSelect4.GetCommand(Me.scmdbuf, False)
        ElseIf (maxRows >= 0) Then
            Me.scmdbuf = "SELECT [GroupID]" + _
                       ", [GroupName]" + _
                       ", [GroupActive] FROM [Group] (NOLOCK) WHERE [GroupID] IN ( SELECT TOP " + maxRows.ToString() + " [GroupID] " + _
                        " FROM [Group] (NOLOCK) WHERE [GroupID] NOT IN ( SELECT TOP " + startRow.ToString() + " [GroupID] " + _
                        " FROM [Group] (NOLOCK) ORDER BY [GroupID]) ORDER BY [GroupID]) ORDER BY [GroupID]"
            Me.cmGroupSelect4 = Me.connGroupSelect4.GetCommand(Me.scmdbuf, False)
        Else
            Me.scmdbuf = "SELECT [GroupID]" + _
                       ", [GroupName]" + _
                       ", [GroupActive] FROM [Group] (NOLOCK) ORDER BY [GroupID] "
            Me.cmGroupSelect4 = Me.connGroupSelect4.GetCommand(Me.scmdbuf, False)
        End If
        Me.GroupSelect4 = Me.cmGroupSelect4.FetchData()
        ' RcdFound34 is 1 while a row is available and 0 at end of data. It drives the load
        ' loop.
        Me.RcdFound34 = 0
        ScanLoadGroup()
    End Sub

    Private Sub ScanNextGroup()
        ' HasMoreRows is set from Read so that ScanLoadGroup stops at end of data.
        Me.cmGroupSelect4.HasMoreRows = Me.GroupSelect4.Read()
        Me.RcdFound34 = 0
        ScanLoadGroup()
    End Sub

    Private Sub ScanLoadGroup()
        Me.Gx_mode = StatementType.Select
        If (Me.cmGroupSelect4.HasMoreRows) Then
            Me.RcdFound34 = 1
            Me.rowGroup("GroupID") = dsDefault.Db.GetInt32(Me.GroupSelect4, 0)
            Me.rowGroup("GroupName") = dsDefault.Db.GetString(Me.GroupSelect4, 1)
            Me.rowGroup("GroupActive") = dsDefault.Db.GetBoolean(Me.GroupSelect4, 2)
        End If
    End Sub

    Private Sub ScanEndGroup()
        Me.GroupSelect4.Close()
        Me.dsDefault.CloseConnection(Me.connGroupSelect4)
    End Sub

    Private Sub AfterConfirmGroup()
        OnGroupUpdating(New GroupEventArgs(Me.rowGroup, Me.Gx_mode))
    End Sub

    Private Sub CreateNewRowGroup()
        Me.rowGroup = Me.GroupSet.Group.NewGroupRow()
    End Sub

    Private Sub LoadChildGroup(ByVal startRow As Integer, ByVal maxRows As Integer)
        CreateNewRowGroup()
        ScanStartGroup(startRow, maxRows)
        LoadDataGroup(maxRows)
    End Sub

    ''' <summary>
    ''' BeginLoadData suspends notifications and constraints while rows are added. A negative
    ''' maxRows never equals rowCount, so every row is loaded.
    ''' </summary>
    Private Sub LoadDataGroup(ByVal maxRows As Integer)
        Dim rowCount As Integer
        GroupSet.Group.BeginLoadData()
        rowCount = 0
        If (RcdFound34 <> 0) Then
            ScanLoadGroup()
            Do While (RcdFound34 <> 0)
                If (rowCount = maxRows) Then
                    Exit Do
                End If
                LoadRowGroup()
                rowCount = (rowCount + 1)
                ' The previous row is now in the table, so each new read needs a fresh row
                ' object.
                CreateNewRowGroup()
                ScanNextGroup()
            Loop
        End If
        ScanEndGroup()
        GroupSet.Group.EndLoadData()
    End Sub

    Private Sub AddRowGroup()
        Me.GroupSet.Group.AddGroupRow(rowGroup)
    End Sub


    Private Sub OnGroupUpdated(ByVal e As GroupEventArgs)
        RaiseEvent GroupUpdated(Me, e)
    End Sub

    Private Sub OnGroupUpdating(ByVal e As GroupEventArgs)
        RaiseEvent GroupUpdating(Me, e)
    End Sub

#End Region

    ''' <summary>
    ''' Disposes the store created by InitializeMembers. The next public call creates a new one.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on every call. A transaction set through the Transaction property is kept, and the
    ''' thread data slot is consulted only when none is set.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        RcdFound34 = 0
        _Gxremove = False
        Me.m__GroupNameOriginal = New Object
        Me.m__GroupActiveOriginal = New Object
        Me.scmdbuf = ""
        If (Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing) Then
            Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If

    End Sub

    ''' <summary>
    ''' Event arguments exchanged with delegates when the an Update event is raised by the adapter
    ''' </summary>
    Public Class GroupEventArgs : Inherits EventArgs
        ''' <summary>
        ''' The adapter never reads Row back, so assigning a different row here does not change
        ''' what is written.
        ''' </summary>
        Public _statementType As StatementType
        Public _dataRow As GroupDataSet.GroupRow

        Public Sub New(ByVal row As GroupDataSet.GroupRow, ByVal statementType As StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub

        ''' <summary>
        ''' Return the statement type that occurred to fire the update event
        ''' </summary>
        Public ReadOnly Property StatementType() As StatementType
            Get
                Return _statementType
            End Get
        End Property

        ''' <summary>
        ''' Read or modify the current row that is about to be updated or has been updated
        ''' </summary>
        Public Property Row() As GroupDataSet.GroupRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As GroupDataSet.GroupRow)
                _dataRow = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Thrown by Fill when no group has the requested GroupID.
    ''' </summary>
    <SerializableAttribute()> Public Class GroupNotFoundException : Inherits Deklarit.DataNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        ' A constructor is needed for serialization when an
        ' exception propagates from a remoting server to the client. 
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <SerializableAttribute()> Public Class GroupDataLockedException : Inherits Deklarit.DataLockedException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        ' A constructor is needed for serialization when an
        ' exception propagates from a remoting server to the client. 
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <SerializableAttribute()> Public Class GroupDataChangedException : Inherits Deklarit.DataChangedException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        ' A constructor is needed for serialization when an
        ' exception propagates from a remoting server to the client. 
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <SerializableAttribute()> Public Class CompanyInvalidDeleteException : Inherits Deklarit.InvalidDeleteException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        ' A constructor is needed for serialization when an
        ' exception propagates from a remoting server to the client. 
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' GroupUpdating fires before each statement and GroupUpdated fires after it, both inside
    ''' the transaction. An exception from a handler rolls back every row.
    ''' </summary>
    Public Delegate Sub GroupUpdateEventHandler(ByVal sender As Object, ByVal e As GroupEventArgs)

End Class
