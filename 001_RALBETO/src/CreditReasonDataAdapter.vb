' Reads and writes rows of the CreditReason table for a typed dataset, acting as a hand-built data
' adapter. Each public operation first calls InitializeMembers to build a fresh data store and
' reset per-call fields. It then works through private helpers that share the current row, mode
' flag and reader in instance fields, and calls Cleanup in a Finally block to dispose the store.
' Reads use either a primary-key lookup or a forward scan that can be paged and adds one row per
' record. Update saves the changed rows in one transaction, checks each update or delete against
' the values it was loaded with, and raises an Updating event before each statement and an Updated
' event after it.
Imports System.Globalization

''' <summary>
''' The current row, mode flag, readers and data store all live in instance fields, so calls on one
''' instance must not overlap, and each public call replaces the data store created by the previous
''' one.
''' </summary>
Public Class CreditReasonDataAdapter
                        Inherits System.MarshalByRefObject
                        Implements System.Data.IDataAdapter
                        Implements ICreditReasonDataAdapter

    ''' <summary>
    ''' Typed dataset being filled or saved; each public call points it at the caller's dataset
    ''' right after InitializeMembers replaces it with an empty one.
    ''' </summary>
    Public CreditReasonSet As CreditReasonDataSet

    ''' <summary>
    ''' Transaction passed to GetReadWriteConnection in Update; when it is left Nothing, Initialize
    ''' tries to fill it from a named thread data slot.
    ''' </summary>
    Public daCurrentTransaction As System.Data.IDbTransaction


    ''' <summary>
    ''' Row currently being read or written; the scan and the key lookup fill it in place, and the
    ''' write helpers take their parameter values from it.
    ''' </summary>
    Public rowCreditReason As CreditReasonDataSet.CreditReasonRow

    ''' <summary>
    ''' Set only through GetFillParameters; when present, Fill(dataSet) loads the single row whose
    ''' ID is in element 0's Value instead of every row.
    ''' </summary>
    Public fillDataParameters As System.Data.SqlClient.SqlParameter()

    Public Sub New()
                    MyBase.New()

    End Sub

    ''' <summary>
    ''' Prepares per-call state: Initialize resets the fields and may pick up a thread transaction,
    ''' then a new data store is opened on SQL Server with the configured connection string. Cleanup
    ''' disposes this store at the end of each public call.
    ''' </summary>
    Private Sub InitializeMembers()
                    CreditReasonSet = New CreditReasonDataSet
        Initialize()

                    dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)

    End Sub


    Public Property Transaction() As System.Data.IDbTransaction
        Get
            Transaction = daCurrentTransaction
        End Get
        Set(ByVal Value As System.Data.IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property


    ''' <summary>
    ''' Always reports Passthrough; the setter keeps nothing that is assigned.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            MissingMappingAction = System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property

    ''' <summary>
    ''' Always reports Ignore; the setter keeps nothing that is assigned.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            MissingSchemaAction = System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property

    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            ' A new empty collection is built on every read, so mappings added by a caller are not
            ' kept and play no part in filling.
            Dim ret As New System.Data.Common.DataTableMappingCollection
            TableMappings = ret
        End Get
    End Property

    ''' <summary>
    ''' Returns the tables already in the dataset without contacting the database; schemaType is not
    ''' used.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim ret(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(ret, 0)
        FillSchema = ret
    End Function

    Public Overridable Function Fill(ByVal dataSet As CreditReasonDataSet, _
                      ByVal dataRecord As System.Data.IDataRecord) As Integer
                    ' Reads the key from the record's CreditReasonID column and defers to Fill by
                    ' ID, so a missing row raises CreditReasonNotFoundException; a DBNull key
                    ' fails in the Integer conversion.
                    Return Fill(dataSet, CType(dataRecord.Item("CreditReasonID"), Integer))
    End Function


    ''' <summary>
    ''' Same as the record overload, for a DataRow that carries a CreditReasonID column.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CreditReasonDataSet, _
                      ByVal dataRecord As System.Data.DataRow) As Integer
                    Return Fill(dataSet, CType(dataRecord.Item("CreditReasonID"), Integer))
    End Function


    ''' <summary>
    ''' Loads at most one row by key and reports whether it existed. The row starts with only its ID
    ''' set, GetByPrimaryKey fills the other columns in place, and the row is added only when found,
    ''' so a missing key leaves the table unchanged.
    ''' </summary>
    Public Overridable Function FillByCreditReasonID(ByVal dataSet As CreditReasonDataSet, _
                                      ByVal creditReasonID As Integer) As Boolean Implements ICreditReasonDataAdapter.FillByCreditReasonID
                    InitializeMembers()
                    ' Replaces the empty dataset InitializeMembers just made, so the new row is
                    ' created for the caller's table.
                    CreditReasonSet = dataSet
                    rowCreditReason = CreditReasonSet.CreditReason.NewCreditReasonRow

                    rowCreditReason.CreditReasonID = creditReasonID


        Try
            LoadTableCreditreason()

            ' Accepts every pending change in the caller's dataset, not only the new row, so a
            ' later Update does not treat the loaded row, or earlier edits, as changes.
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try

        ' RcdFound45 still holds the key lookup's result here, because Cleanup does not reset it.
        If RcdFound45 = 0 Then
                        Return False
                    Else

                        Return True
                    End If
    End Function

    Public Overridable Function Fill(ByVal dataSet As CreditReasonDataSet, _
                      ByVal creditReasonID As Integer) As Integer Implements ICreditReasonDataAdapter.Fill

                    ' Throws instead of returning False when the key is absent; the message is the
                    ' inex resource text formatted with the table name, and the return value is
                    ' always 0, not a row count.
                    If Not FillByCreditReasonID(dataSet, creditReasonID) Then
            Throw New CreditReasonDataAdapter.CreditReasonNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "CreditReason"))
        End If
        Return 0
    End Function

    Public Overridable Function Fill(ByVal dataSet As CreditReasonDataSet) As Integer Implements ICreditReasonDataAdapter.Fill
        ' A parameter array from GetFillParameters switches to a single-row load; its Value must
        ' be set to text that parses as an Integer, or Integer.Parse throws.
        If Not fillDataParameters Is Nothing Then
            Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString))
        Else

            Try
                InitializeMembers()
                CreditReasonSet = dataSet
                ' startRow 0 with maxRows -1 means no paging, so every row in the table is read in
                ' ID order.
                LoadChildCreditreason(0, -1)
                dataSet.AcceptChanges()

            Finally
                Cleanup()
            End Try
        End If
        Return 0
    End Function


    ''' <summary>
    ''' Accepts any DataSet. A typed one is filled directly; any other is given the rows through a
    ''' temporary typed set that is merged in, so it gains a CreditReason table.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, ICreditReasonDataAdapter.Fill
        CreditReasonSet = TryCast(dataSet, CreditReasonDataSet)
        If (CreditReasonSet Is Nothing) = False Then
            Return Fill(CreditReasonSet)
        Else
            CreditReasonSet = New CreditReasonDataSet
            Fill(CreditReasonSet)

            dataSet.Merge(CreditReasonSet)

            Return 0
        End If

    End Function


    ''' <summary>
    ''' Loads up to maxRows rows after skipping startRow rows in ID order; for example, startRow 20
    ''' and maxRows 10 give the 21st to 30th rows. A negative maxRows loads every row and ignores
    ''' startRow.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As CreditReasonDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICreditReasonDataAdapter.FillPage

        InitializeMembers()
        CreditReasonSet = dataSet

        Try
            LoadChildCreditreason(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function GetRecordCount() As Integer Implements ICreditReasonDataAdapter.GetRecordCount

        InitializeMembers()
        Try
            ' The count is computed before the Finally runs, so Cleanup cannot affect the returned
            ' value.
            Return GetInternalRecordCount
        Finally
            Cleanup()
        End Try

    End Function

    ''' <summary>
    ''' Runs COUNT(*) under NOLOCK, so the number may include uncommitted rows. The value is read
    ''' straight after FetchData, with the reader treated as already on the single result row, and
    ''' DBNull counts as 0.
    ''' </summary>
    Private Function GetInternalRecordCount() As Integer
                    connCreditReasonSelect1 = dsDefault.GetReadOnlyConnection()
                    cmCreditReasonSelect1 = connCreditReasonSelect1.GetCommand("SELECT COUNT(*) FROM [CreditReason] (NOLOCK) ", False)
                    CreditReasonSelect1 = cmCreditReasonSelect1.FetchData
                    Dim recordCount As Integer
                    If CreditReasonSelect1.IsDBNull(0) Then
                        recordCount = 0
                    Else
                        recordCount = CreditReasonSelect1.GetInt32(0)
                    End If
                    CreditReasonSelect1.Close()
                    dsDefault.CloseConnection(connCreditReasonSelect1)
                    Return recordCount
    End Function



    ''' <summary>
    ''' Creates the one-element parameter array once and returns the same array after that; a caller
    ''' sets element 0's Value, which Fill(dataSet) then reads as the ID.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements IDataAdapter.GetFillParameters
                    If fillDataParameters Is Nothing Then
            Dim parameter1 As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter("CreditReasonID", System.Data.SqlDbType.Int)
            fillDataParameters = New System.Data.SqlClient.SqlParameter(0) {parameter1}
        End If
        Return fillDataParameters
    End Function


    ''' <summary>
    ''' Saves every changed CreditReason row in one database transaction, inserting Added rows,
    ''' deleting Deleted rows and updating the rest. Any failure, including a concurrency or delete
    ''' check, rolls back all rows written so far and rethrows.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update, ICreditReasonDataAdapter.Update
                    InitializeMembers()
                    Try
                    ' Joins daCurrentTransaction when one is set; a failure here or in the dataset
                    ' conversion still disposes the store before rethrowing.
                    connDefault=dsDefault.GetReadWriteConnection(daCurrentTransaction)

                    ' This is a narrowing conversion: a DataSet that is not a CreditReasonDataSet
                    ' throws here and is handled by the Catch, while Nothing passes through and
                    ' leads to the ArgumentException below.
                    CreditReasonSet = dataSet
                    Catch
                        Cleanup()
                        Throw
                    End Try
        Dim rowSource As CreditReasonDataSet.CreditReasonRow
        If (CreditReasonSet Is Nothing) = False Then


            Try


                ' Every write command below comes from this connection, so they all share this
                ' transaction, which the Commit or Rollback ends.
                connDefault.BeginTransaction()


                For Each rowSource In CreditReasonSet.CreditReason
                    rowCreditReason = rowSource
                    ' Unchanged rows are skipped, so the loop touches only rows a caller added,
                    ' edited or deleted.
                    If Deklarit.Data.Helpers.IsRowChanged(rowCreditReason) Then
                        ' Must run first, because it sets Gx_mode, records the original values for
                        ' the concurrency check and, for a deleted row, swaps in a readable copy.
                        ReadRowCreditreason()
                        If rowCreditReason.RowState = DataRowState.Added Then
                            InsertCreditreason()
                        Else
                                                        If _Gxremove Then
                                                            Delete()
                                                        Else
                                                            UpdateCreditreason()
                                                        End If
                                                    End If
                    End If
                Next
                connDefault.Commit()
                ' Runs only after Commit, so a failed save leaves the row states as they were and
                ' the same dataset can be saved again.
                dataSet.AcceptChanges()
            Catch ex As Exception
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
    ''' Adds the row to the table only when the key lookup found it.
    ''' </summary>
    Private Sub LoadTableCreditreason()

        GetByPrimaryKey()

        If RcdFound45 = 1 Then
            AddRowCreditreason()
        End If
    End Sub

    Private Sub LoadRowCreditreason()
        AddRowCreditreason()
    End Sub


    ''' <summary>
    ''' Rows that are not new give their Original version, which holds the values as loaded. An
    ''' Added row has no Original version, so its current values are used, and they go unchecked
    ''' because inserts skip the concurrency test.
    ''' </summary>
    Private Sub ReadRowCreditreason()
                    Gx_mode = Deklarit.Utils.Mode.FromRowState(rowCreditReason.RowState)

                    If rowCreditReason.RowState <> DataRowState.Added Then
                        m__CreditReasonDescriptionOriginal = rowCreditReason.Item("CreditReasonDescription", DataRowVersion.Original)
                        m__CreditReasonActiveOriginal = rowCreditReason.Item("CreditReasonActive", DataRowVersion.Original)
                    Else
                        m__CreditReasonDescriptionOriginal = rowCreditReason.Item("CreditReasonDescription")
                        m__CreditReasonActiveOriginal = rowCreditReason.Item("CreditReasonActive")
                    End If

                    ' A deleted DataRow throws when its values are read, so a copy holding the
                    ' original values becomes the current row for the delete.
                    _Gxremove = (rowCreditReason.RowState = DataRowState.Deleted)
                    If _Gxremove Then
                        rowCreditReason = Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowCreditReason)
                    End If
    End Sub

    ''' <summary>
    ''' Fills rowCreditReason in place from the stored row with the same ID and sets RcdFound45 to 1
    ''' or 0, using its own read-only connection and closing it.
    ''' </summary>
    Private Sub GetByPrimaryKey()

                    Dim datareader As System.Data.IDataReader

                    Dim connCreditReasonSelect0 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection

                    Dim cmCreditReasonSelect0 As Deklarit.Data.ReadOnlyCommand = connCreditReasonSelect0.GetCommand("SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" & _
                                      " FROM [CreditReason] (NOLOCK)" & _
                                      " WHERE [CreditReasonID] = @CreditReasonID " _
                                      ,False)


                    ' Parameters are added only when the command has none, so a command that
                    ' already carries them is not given a second set; the other commands follow
                    ' the same pattern.
                    If cmCreditReasonSelect0.IDbCommand.Parameters.Count = 0 Then
                        cmCreditReasonSelect0.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditReasonID", System.Data.SqlDbType.Int))
                    End If
                    cmCreditReasonSelect0.SetParameter(0, rowCreditReason.Item("CreditReasonID"))


                    datareader = cmCreditReasonSelect0.FetchData
                    ' On a miss, the row keeps only its ID and is never added to the table.
                    If cmCreditReasonSelect0.HasMoreRows Then
                        RcdFound45 = 1

                        rowCreditReason.Item("CreditReasonID") = dsDefault.Db.GetInt32(datareader, 0)
                        rowCreditReason.Item("CreditReasonDescription") = dsDefault.Db.GetString(datareader, 1)
                        rowCreditReason.Item("CreditReasonActive") = dsDefault.Db.GetBoolean(datareader, 2)

                        sMode45 = Gx_mode
                        Gx_mode = System.Data.StatementType.Select

                        Gx_mode = sMode45

                    Else
                        RcdFound45 = 0
                    End If
                    datareader.Close()
                    dsDefault.CloseConnection(connCreditReasonSelect0)
    End Sub

    ''' <summary>
    ''' Guards updates and deletes by rereading the row under UPDLOCK on the transaction's
    ''' connection, which holds the lock until that transaction ends, and comparing it with the
    ''' values captured by ReadRowCreditreason.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyCreditreason()
                    If Not (Gx_mode = System.Data.StatementType.Insert) Then
                        Dim datareader As System.Data.IDataReader
                        Dim cmCreditReasonSelect0 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" & _
                                      " FROM [CreditReason] (UPDLOCK) " & _
                                      " WHERE [CreditReasonID] = @CreditReasonID " _
                                      ,False)
                        If cmCreditReasonSelect0.IDbCommand.Parameters.Count = 0 Then
                            cmCreditReasonSelect0.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditReasonID", System.Data.SqlDbType.Int))
                        End If
                        cmCreditReasonSelect0.SetParameter(0, rowCreditReason.Item("CreditReasonID"))
                        datareader = cmCreditReasonSelect0.FetchData
                        ' When the command reports the row as locked, the reader is closed and the
                        ' locked exception is raised.
                        If cmCreditReasonSelect0.Locked Then
                            datareader.Close()
                            Throw New CreditReasonDataAdapter.CreditReasonDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "CreditReason"))
                        End If
                        ' A missing row, or a description or active flag that differs from the
                        ' captured original, counts as a change made since loading. For example, a
                        ' row read with description A that now holds B throws here, and Update
                        ' rolls back.
                        If Not (cmCreditReasonSelect0.HasMoreRows) OrElse Not (Deklarit.Utils.StringUtil.ObjectStringEquals(m__CreditReasonDescriptionOriginal, dsDefault.Db.GetString(datareader, 1)) AndAlso m__CreditReasonActiveOriginal.Equals(dsDefault.Db.GetBoolean(datareader, 2))) Then
                            datareader.Close()
                            Throw New CreditReasonDataAdapter.CreditReasonDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "CreditReason"))
                        End If
                        datareader.Close()
                    End If
    End Sub


    ''' <summary>
    ''' Inserts without the ID column; the server assigns it and SCOPE_IDENTITY returns it in the
    ''' same batch.
    ''' </summary>
    Private Sub InsertCreditreason()

                    Dim datareader As System.Data.IDataReader

        ' Gx_mode is Insert here, so the check returns at once, and AfterConfirm raises the
        ' Updating event before the statement runs.
        CheckOptimisticConcurrencyCreditreason()
        AfterConfirmCreditreason()


        Dim cmCreditReasonInsert As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("INSERT INTO [CreditReason] ([CreditReasonDescription], [CreditReasonActive])" & _
                      " VALUES " & _
                      "(@CreditReasonDescription, @CreditReasonActive)" & _
                      "; SELECT SCOPE_IDENTITY()" _
                      ,False)

        If cmCreditReasonInsert.IDbCommand.Parameters.Count = 0 Then
            cmCreditReasonInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditReasonDescription", System.Data.SqlDbType.VarChar, 50))
            cmCreditReasonInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditReasonActive", System.Data.SqlDbType.Bit))
        End If
        cmCreditReasonInsert.SetParameter(0, rowCreditReason.Item("CreditReasonDescription"))
        cmCreditReasonInsert.SetParameter(1, rowCreditReason.Item("CreditReasonActive"))

        datareader = cmCreditReasonInsert.FetchData
                    ' SCOPE_IDENTITY is read as a decimal and narrowed to Int32, then written into
                    ' the row, so after Commit and AcceptChanges the caller's row holds the key
                    ' the server assigned.
                    rowCreditReason.CreditReasonID = CType(datareader.GetDecimal(0), Int32)
                    datareader.Close()
        If cmCreditReasonInsert.DupKey Then
        End If
        ' Raised after the statement but before Commit, so a handler that throws still rolls the
        ' whole save back.
        OnCreditReasonUpdated(New CreditReasonEventArgs(rowCreditReason, StatementType.Insert))

        EndLevelCreditreason()


    End Sub

    ''' <summary>
    ''' Writes both data columns by ID after the concurrency check has locked the row and confirmed
    ''' it matches the originals.
    ''' </summary>
    Private Sub UpdateCreditreason()


        CheckOptimisticConcurrencyCreditreason()
        AfterConfirmCreditreason()


        Dim cmCreditReasonUpdate As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("UPDATE [CreditReason]" & _
                      " SET [CreditReasonDescription]=@CreditReasonDescription, [CreditReasonActive]=@CreditReasonActive " & _
                      " WHERE [CreditReasonID] = @CreditReasonID" _
                      ,False)
                    If cmCreditReasonUpdate.IDbCommand.Parameters.Count = 0 Then
            cmCreditReasonUpdate.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditReasonDescription", System.Data.SqlDbType.VarChar, 50))
            cmCreditReasonUpdate.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditReasonActive", System.Data.SqlDbType.Bit))
            cmCreditReasonUpdate.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditReasonID", System.Data.SqlDbType.Int))
        End If
        cmCreditReasonUpdate.SetParameter(0, rowCreditReason.Item("CreditReasonDescription"))
        cmCreditReasonUpdate.SetParameter(1, rowCreditReason.Item("CreditReasonActive"))
        cmCreditReasonUpdate.SetParameter(2, rowCreditReason.Item("CreditReasonID"))
                    cmCreditReasonUpdate.ExecuteStmt()
                    OnCreditReasonUpdated(New CreditReasonEventArgs(rowCreditReason, StatementType.Update))
        EndLevelCreditreason()
    End Sub


    Private Sub Delete()


        ' Mode is forced to Delete so the concurrency check runs and the Updating event reports a
        ' delete.
        Gx_mode = System.Data.StatementType.Delete
        CheckOptimisticConcurrencyCreditreason()
        AfterConfirmCreditreason()
        Dim cmCreditReasonDelete As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("DELETE FROM [CreditReason]" & _
            "  WHERE [CreditReasonID] = @CreditReasonID" _
            , False)
                    If cmCreditReasonDelete.IDbCommand.Parameters.Count = 0 Then
                        cmCreditReasonDelete.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditReasonID", System.Data.SqlDbType.Int))
                    End If
                    ' This error mask goes with the ForeignKeyError check below, which is read
                    ' after the statement has run.
                    cmCreditReasonDelete.ErrorMask = Deklarit.Data.ErrorMask.InvalidDelete

                    cmCreditReasonDelete.SetParameter(0, rowCreditReason.Item("CreditReasonID"))
                    cmCreditReasonDelete.ExecuteStmt()

                    ' On a foreign-key error, Orders is searched for rows that still use this ID,
                    ' and a specific exception naming Orders is raised if any exist.
                    If cmCreditReasonDelete.ForeignKeyError Then
                        CheckDeleteErrorsCreditreason()
                    End If

        OnCreditReasonUpdated(New CreditReasonEventArgs(rowCreditReason, StatementType.Delete))

        ' Acts on rowCreditReason, which for a deleted source row is the copy made in
        ' ReadRowCreditreason.
        rowCreditReason.Delete()

        sMode45 = Gx_mode
        Gx_mode = System.Data.StatementType.Delete
        EndLevelCreditreason()
                    Gx_mode = sMode45
    End Sub


    ''' <summary>
    ''' Runs on a separate read-only connection with NOLOCK, outside the save's transaction, and
    ''' closes that connection both before throwing and before returning.
    ''' </summary>
    Private Sub CheckDeleteErrorsCreditreason()

                    Dim datareader As System.Data.IDataReader

                    Dim connOrdersSelect As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection

                    Dim cmOrdersSelect As Deklarit.Data.ReadOnlyCommand = connOrdersSelect.GetCommand("SELECT [OrderID]" & _
                                      " FROM [Orders] (NOLOCK)" & _
                                      " WHERE [CreditReasonID] = @CreditReasonID " _
                                      ,False)

                    If cmOrdersSelect.IDbCommand.Parameters.Count = 0 Then
                        cmOrdersSelect.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CreditReasonID", System.Data.SqlDbType.Int))
                    End If
                    cmOrdersSelect.SetParameter(0, rowCreditReason.Item("CreditReasonID"))

                    datareader = cmOrdersSelect.FetchData
                    If cmOrdersSelect.HasMoreRows Then
                        datareader.Close()
                        dsDefault.CloseConnection(connOrdersSelect)
                        Throw New CreditReasonDataAdapter.OrdersInvalidDeleteException(String.Format(resourceManager.GetString("del"), "Orders"))
                    End If
                    datareader.Close()
                    dsDefault.CloseConnection(connOrdersSelect)

    End Sub

    Private Sub EndLevelCreditreason()


    End Sub




    ''' <summary>
    ''' Builds the scan query, opens the shared reader and loads its first record into the current
    ''' row; ScanEndCreditreason must be called later to close both.
    ''' </summary>
    Private Sub ScanStartCreditreason(ByVal startRow As Integer, ByVal maxRows As Integer)

                    connCreditReasonSelect4 = dsDefault.GetReadOnlyConnection()
                    ' A negative maxRows selects every row and ignores startRow.
                    If Not (maxRows < 0) Then
                        If startRow = 0 Then
                            scmdbuf = "SELECT TOP " + maxRows.ToString + "  [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" & _
                  " FROM [CreditReason] (NOLOCK)" & _
                  " ORDER BY [CreditReasonID]"
                        Else
                            ' Skips by key rather than by position: the innermost query takes the
                            ' first startRow IDs, the middle one the next maxRows IDs after those,
                            ' and the outer query returns their rows in ID order. With startRow 20
                            ' and maxRows 10, the 21st to 30th rows by ID come back.
                            scmdbuf = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" & _
                  " FROM [CreditReason] (NOLOCK)" & _
                  " WHERE [CreditReasonID] IN ( SELECT TOP " + maxRows.ToString + " [CreditReasonID] " & _
                      " FROM [CreditReason] (NOLOCK)" & _
                      " WHERE [CreditReasonID] NOT IN ( SELECT TOP " + startRow.ToString + " [CreditReasonID] " & _
                          " FROM [CreditReason] (NOLOCK)" & _
                          " ORDER BY [CreditReasonID]" & _
                              ") ORDER BY [CreditReasonID]" & _
                              ") ORDER BY [CreditReasonID]"

                        End If
                    Else
                        scmdbuf = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" & _
                           " FROM [CreditReason] (NOLOCK)" & _
                           " ORDER BY [CreditReasonID] "
                    End If

                    cmCreditReasonSelect4 = connCreditReasonSelect4.GetCommand(scmdbuf, False)

                    ' The reader is treated as already on its first record after FetchData;
                    ' ScanLoadCreditreason checks HasMoreRows to tell whether one exists.
                    CreditReasonSelect4 = cmCreditReasonSelect4.FetchData

                    RcdFound45 = 0

                    ScanLoadCreditreason()
    End Sub


    ''' <summary>
    ''' Advances the shared reader one record, records whether one was read, then loads it into the
    ''' current row.
    ''' </summary>
    Private Sub ScanNextCreditreason()


                    cmCreditReasonSelect4.HasMoreRows = CreditReasonSelect4.Read
                    RcdFound45 = 0

                    ScanLoadCreditreason()
    End Sub


    ''' <summary>
    ''' Copies the reader's current record into rowCreditReason; RcdFound45 becomes 1 only when a
    ''' record is present, and a 0 is what ends the load loop.
    ''' </summary>
    Private Sub ScanLoadCreditreason()


                    Gx_mode = System.Data.StatementType.Select

                    If cmCreditReasonSelect4.HasMoreRows Then
                        RcdFound45 = 1

                        rowCreditReason.Item("CreditReasonID") = dsDefault.Db.GetInt32(CreditReasonSelect4, 0)
                        rowCreditReason.Item("CreditReasonDescription") = dsDefault.Db.GetString(CreditReasonSelect4, 1)
                        rowCreditReason.Item("CreditReasonActive") = dsDefault.Db.GetBoolean(CreditReasonSelect4, 2)
                    End If
    End Sub

    ''' <summary>
    ''' Must run after every scan, including an empty one, to close the reader and return the
    ''' connection.
    ''' </summary>
    Private Sub ScanEndCreditreason()


                    CreditReasonSelect4.Close()

                    dsDefault.CloseConnection(connCreditReasonSelect4)
    End Sub


    Private Sub AfterConfirmCreditreason()
                    OnCreditReasonUpdating(New CreditReasonEventArgs(rowCreditReason, Gx_mode))
    End Sub

    Private Sub CreateNewRowCreditreason()
        rowCreditReason = CreditReasonSet.CreditReason.NewCreditReasonRow
    End Sub

    ''' <summary>
    ''' Order matters: a blank row must exist before the scan starts, because ScanStartCreditreason
    ''' loads the first record into it at once.
    ''' </summary>
    Private Sub LoadChildCreditreason(ByVal startRow As Integer, ByVal maxRows As Integer)
        CreateNewRowCreditreason()
        ScanStartCreditreason(startRow, maxRows)
        LoadDataCreditreason(maxRows)

    End Sub
    ''' <summary>
    ''' Adds rows until the scan runs out or n reaches maxRows. For maxRows 10, at most 10 rows are
    ''' added; with maxRows -1, n never equals it, so only the end of the data stops the loop.
    ''' </summary>
    Private Sub LoadDataCreditreason(ByVal maxRows As Integer)


        ' BeginLoadData suspends notifications, index upkeep and constraints while rows are added;
        ' EndLoadData restores them and can throw if the loaded rows break a constraint.
        CreditReasonSet.CreditReason.BeginLoadData()
        Dim n As Integer = 0

        If Not RcdFound45 = 0 Then
            ' Reloads the first record that ScanStartCreditreason already copied, leaving the same
            ' values in the row.
            ScanLoadCreditreason()
            While Not (RcdFound45 = 0) AndAlso Not (n = maxRows)
                LoadRowCreditreason()
                n = n + 1
                ' A fresh row is made after each add, because the added row now belongs to the
                ' table and must not be overwritten by the next record.
                CreateNewRowCreditreason()
                ScanNextCreditreason()
            End While
        End If
        ScanEndCreditreason()

        CreditReasonSet.CreditReason.EndLoadData()
    End Sub

    Private Sub AddRowCreditreason()
        CreditReasonSet.CreditReason.AddCreditReasonRow(rowCreditReason)
    End Sub

    ''' <summary>
    ''' Raised after each insert, update or delete statement, before Commit, with the row and the
    ''' statement type.
    ''' </summary>
    Public Event CreditReasonUpdated As CreditReasonUpdateEventHandler
    Private Sub OnCreditReasonUpdated(ByVal e As CreditReasonEventArgs)
                    RaiseEvent CreditReasonUpdated(Me, e)
    End Sub
    ''' <summary>
    ''' Raised before each write statement with the mode being applied; an exception from a handler
    ''' aborts the save and rolls it back.
    ''' </summary>
    Public Event CreditReasonUpdating As CreditReasonUpdateEventHandler
    Private Sub OnCreditReasonUpdating(ByVal e As CreditReasonEventArgs)
                    RaiseEvent CreditReasonUpdating(Me, e)
    End Sub

    ''' <summary>
    ''' Called from each public operation's Finally, so the data store made by InitializeMembers is
    ''' disposed even when the operation fails.
    ''' </summary>
    Protected Sub Cleanup()

        dsDefault.Dispose()

                End Sub
    Public Delegate Sub CreditReasonUpdateEventHandler(ByVal sender As Object, ByVal e As CreditReasonDataAdapter.CreditReasonEventArgs)
    ''' <summary>
    ''' Event data for both update events, carrying the row being written and the statement type; a
    ''' handler can replace the row through Row.
    ''' </summary>
    Public Class CreditReasonEventArgs
        Inherits EventArgs
        Public _statementType As StatementType
        Public _dataRow As CreditReasonDataSet.CreditReasonRow
        Public Sub New(ByVal row As CreditReasonDataSet.CreditReasonRow, ByVal statementType As StatementType)

            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As StatementType
            Get
                Return _statementType
            End Get
        End Property

        Public Property Row() As CreditReasonDataSet.CreditReasonRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As CreditReasonDataSet.CreditReasonRow)
                _dataRow = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Raised by Fill(dataSet, id) when no row has the requested key; the protected constructor
    ''' lets serialization rebuild it.
    ''' </summary>
    <Serializable()> _
    Public Class CreditReasonNotFoundException
        Inherits Deklarit.DataNotFoundException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Raised by the concurrency check when the row to update or delete is reported as locked.
    ''' </summary>
    <Serializable()> _
    Public Class CreditReasonDataLockedException
        Inherits Deklarit.DataLockedException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Raised when the stored row is gone or differs from the values it was loaded with.
    ''' </summary>
    <Serializable()> _
    Public Class CreditReasonDataChangedException
        Inherits Deklarit.DataChangedException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Raised when a delete is refused because Orders rows still refer to the credit reason.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Resets the per-call fields so that results from an earlier call, such as RcdFound45 or a
    ''' pending delete flag, do not carry into this one.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        RcdFound45 = 0
        _Gxremove = False
        m__CreditReasonDescriptionOriginal = New Object
        m__CreditReasonActiveOriginal = New Object
        scmdbuf = ""


        ' A Transaction set by the caller takes precedence; otherwise whatever the named thread
        ' data slot holds for this thread is used, which may be Nothing.
        If (Transaction Is Nothing) = True Then
            Transaction = System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"))
        End If

    End Sub

    ''' <summary>
    ''' 1 when the last key lookup or scan step found a record, 0 otherwise.
    ''' </summary>
    Private RcdFound45 As Short

    Private scmdbuf As String
    ''' <summary>
    ''' True while the row being saved was deleted in the dataset; it makes the save loop choose
    ''' Delete over UpdateCreditreason.
    ''' </summary>
    Private _Gxremove As Boolean

    Private dsDefault As Deklarit.Data.DataStore

    Private resourceManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Connection, command and reader used only by the record count.
    ''' </summary>
    Private connCreditReasonSelect1 As Deklarit.Data.ReadOnlyConnection
    Private cmCreditReasonSelect1 As Deklarit.Data.ReadOnlyCommand
    Private CreditReasonSelect1 As System.Data.IDataReader
    Private connDefault As Deklarit.Data.ReadWriteConnection
    ''' <summary>
    ''' Connection, command and reader shared by the scan helpers from ScanStartCreditreason until
    ''' ScanEndCreditreason.
    ''' </summary>
    Private connCreditReasonSelect4 As Deklarit.Data.ReadOnlyConnection
    Private cmCreditReasonSelect4 As Deklarit.Data.ReadOnlyCommand
    Private CreditReasonSelect4 As System.Data.IDataReader

    ''' <summary>
    ''' Statement type of the row being processed, taken from its row state and passed to the
    ''' Updating event; Insert makes the concurrency check return at once.
    ''' </summary>
    Private Gx_mode As System.Data.StatementType
    Private sMode45 As System.Data.StatementType
    ''' <summary>
    ''' Values of the two data columns as first loaded, which are compared with the database before
    ''' an update or delete.
    ''' </summary>
    Private m__CreditReasonDescriptionOriginal As Object
    Private m__CreditReasonActiveOriginal As Object


End Class
