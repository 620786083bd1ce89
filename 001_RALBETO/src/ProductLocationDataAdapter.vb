' Copies rows of the ProductLocation table between SQL Server and a typed ProductLocationDataSet
' through the IDataAdapter contract. Reads go either through GetByPrimaryKey for one ID or through
' the Scan methods for the whole or a paged table, each filling rowProductLocation and appending
' it to the set. Update walks the changed rows inside one transaction, captures their original
' values, checks them against the database under an update lock, then inserts, updates or deletes,
' raising ProductLocationUpdating before and ProductLocationUpdated after each statement. Each
' fill, count and update operation starts with InitializeMembers, which builds a fresh DataStore,
' and ends with Cleanup, which disposes it. The instance fields (current row, RcdFound27, Gx_mode,
' stored originals) are shared by these steps, so calls on one instance must not overlap.
Imports System.Data.SqlClient
Imports System.Resources
Imports System.Globalization
Imports System.Threading
Imports Deklarit.Utils
Imports Deklarit.Data

''' <summary>
''' Inheriting MarshalByRefObject lets callers in another application domain use the adapter by
''' reference.
''' </summary>
Public Class ProductLocationDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter
    Implements IProductLocationDataAdapter

#Region " Declares and Initialization "
    ''' <summary>
    ''' The set being filled or saved; each operation replaces it with the caller's set after
    ''' InitializeMembers has created a throwaway one.
    ''' </summary>
    Public ProductLocationSet As ProductLocationDataSet
    ''' <summary>
    ''' Passed to GetReadWriteConnection in Update; Initialize fills it from the thread's named data
    ''' slot when it is unset or its connection is gone.
    ''' </summary>
    Public daCurrentTransaction As IDbTransaction

    ''' <summary>
    ''' The row currently being read or written: the scan code writes each result into it, Update
    ''' points it at each changed row, and for deleted rows it is swapped for a clone.
    ''' </summary>
    Public rowProductLocation As ProductLocationDataSet.ProductLocationRow
    ''' <summary>
    ''' When set, Fill(ProductLocationDataSet) loads only the record whose ID is the value of
    ''' element 0 instead of the whole table.
    ''' </summary>
    Public fillDataParameters() As SqlParameter
    ''' <summary>
    ''' Set to 1 when the last read produced a row and to 0 otherwise; it decides
    ''' FillByProductLocationID's result and ends the load loop.
    ''' </summary>
    Private RcdFound27 As Short
    ''' <summary>
    ''' SQL text assembled by ScanStartProductlocation for the chosen paging case.
    ''' </summary>
    Private scmdbuf As String
    ''' <summary>
    ''' True while Update handles a row whose RowState is Deleted, which routes it to Delete instead
    ''' of UpdateProductlocation.
    ''' </summary>
    Private _Gxremove As Boolean

    ''' <summary>
    ''' Recreated by every InitializeMembers call and disposed by Cleanup; every connection below is
    ''' taken from it, so it must not be used after Cleanup.
    ''' </summary>
    Private dsDefault As DataStore

    Private resManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Connection, command and reader for the COUNT query; GetInternalRecordCount opens and closes
    ''' them within one call.
    ''' </summary>
    Private connProductLocationSelect1 As ReadOnlyConnection
    Private cmProductLocationSelect1 As ReadOnlyCommand
    Private ProductLocationSelect1 As IDataReader

    ''' <summary>
    ''' Update runs the lock check and every write on this one connection, so they all share the
    ''' transaction begun on it.
    ''' </summary>
    Private connDefault As ReadWriteConnection

    ''' <summary>
    ''' Connection, command and reader for the table scan; they stay open from
    ''' ScanStartProductlocation until ScanEndProductlocation.
    ''' </summary>
    Private connProductLocationSelect4 As ReadOnlyConnection
    Private cmProductLocationSelect4 As ReadOnlyCommand
    Private ProductLocationSelect4 As IDataReader

    ''' <summary>
    ''' Statement type of the row being processed; it is reported to ProductLocationUpdating
    ''' handlers and decides whether the concurrency check runs.
    ''' </summary>
    Private Gx_mode As StatementType
    Private sMode27 As StatementType

    ''' <summary>
    ''' Original column values captured by ReadRowProductlocation and compared with the database row
    ''' in CheckOptimisticConcurrencyProductlocation.
    ''' </summary>
    Private m__ProductLocationDescriptionOriginal As Object
    Private m__ProductLocationActiveOriginal As Object

    ''' <summary>
    ''' Must run before any data access in an operation: it resets the per-call state, loads
    ''' resManager and creates the DataStore the queries use.
    ''' </summary>
    Private Sub InitializeMembers()
        ProductLocationSet = New ProductLocationDataSet
        Initialize()

        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub

    ' Transaction used for update
    Public Property Transaction() As IDbTransaction
        Get
            Transaction = daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

#End Region

#Region " IDataAdapter Interface "

    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            ' The value is fixed; an assigned value is not kept.
            MissingMappingAction = System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property

    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            ' Reports Ignore whatever the caller assigns.
            MissingSchemaAction = System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property

    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            ' Each read builds a new, empty collection, so mappings added to it are not kept
            ' between calls.
            Dim dtm As New System.Data.Common.DataTableMappingCollection
            TableMappings = dtm
        End Get
    End Property

    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        ' The array length is dataSet.Tables.Count (the bound is the upper index). The existing
        ' tables are copied and the database is not queried.
        Dim schemaTable() As System.Data.DataTable = New System.Data.DataTable(dataSet.Tables.Count - 1) {}
        dataSet.Tables.CopyTo(schemaTable, 0)
        Return schemaTable
    End Function

#End Region

#Region " Fill Methods "

    ''' <summary>
    ''' Both record overloads read the ProductLocationID column, convert it with CInt and delegate
    ''' to Fill(dataSet, id), so a missing record throws ProductLocationNotFoundException.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As ProductLocationDataSet, ByVal dataRecord As IDataRecord) As Integer
        Fill = Fill(dataSet, CInt(dataRecord.Item("ProductLocationID")))
    End Function

    Public Overridable Function Fill(ByVal dataSet As ProductLocationDataSet, ByVal dataRecord As DataRow) As Integer
        Fill = Fill(dataSet, CInt(dataRecord.Item("ProductLocationID")))
    End Function

    ''' <summary>
    ''' Returns whether a row with this ID exists; when it does, the row is appended to the caller's
    ''' set, otherwise the set is left as it was.
    ''' </summary>
    Public Overridable Function FillByProductLocationID(ByVal dataSet As ProductLocationDataSet, ByVal productLocationID As Integer) As Boolean Implements IProductLocationDataAdapter.FillByProductLocationID
        InitializeMembers()
        ProductLocationSet = dataSet
        ' A new detached row carries only the key; GetByPrimaryKey reads the key from it and
        ' writes the remaining columns into it.
        Me.rowProductLocation = ProductLocationSet.ProductLocation.NewProductLocationRow
        Me.rowProductLocation.ProductLocationID = productLocationID
        Try
            LoadTableProductlocation()
            ' AcceptChanges marks the loaded row Unchanged, so a later Update on the same set does
            ' not insert it again.
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        If Me.RcdFound27 = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Turns a False result from FillByProductLocationID into ProductLocationNotFoundException; on
    ''' success it returns 0, not a row count.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As ProductLocationDataSet, ByVal productLocationID As Integer) As Integer Implements IProductLocationDataAdapter.Fill
        If Not FillByProductLocationID(dataSet, productLocationID) Then
            ' resManager is available here because FillByProductLocationID has already run
            ' InitializeMembers.
            Throw New ProductLocationNotFoundException(String.Format(CultureInfo.InvariantCulture, _
            resManager.GetString("inex"), "ProductLocation"))
        End If
        Return 0
    End Function

    Public Overridable Function Fill(ByVal dataSet As ProductLocationDataSet) As Integer Implements IProductLocationDataAdapter.Fill

        ' A configured fill parameter narrows the fill to one record: its value is converted to
        ' text and parsed as the integer ID.
        If Not Me.fillDataParameters Is Nothing Then
            Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString))
            Exit Function
        End If

        Try
            InitializeMembers()
            ProductLocationSet = dataSet
            ' A start of 0 with maxRows -1 means no row limit, so the whole table is loaded in
            ' ProductLocationID order.
            LoadChildProductlocation(0, -1)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IProductLocationDataAdapter.Fill
        ' A typed set is filled directly; any other DataSet gets a temporary typed set filled and
        ' merged into it.
        ProductLocationSet = TryCast(dataSet, ProductLocationDataSet)
        If Not ProductLocationSet Is Nothing Then
            Return Fill(ProductLocationSet)
        Else
            ProductLocationSet = New ProductLocationDataSet
            Fill(ProductLocationSet)
            ' Merge copies the loaded ProductLocation table and rows into the caller's plain
            ' DataSet.
            dataSet.Merge(ProductLocationSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Loads at most maxRows rows after skipping startRow rows in ProductLocationID order; for
    ''' example startRow 20 and maxRows 10 load the 21st to 30th rows.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As ProductLocationDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductLocationDataAdapter.FillPage
        InitializeMembers()
        ProductLocationSet = dataSet
        Try
            LoadChildProductlocation(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function GetRecordCount() As Integer Implements IProductLocationDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            Return Me.GetInternalRecordCount
        Finally
            Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Counts every row of the table without locking; the reader and the connection are released in
    ''' Finally even when the query fails.
    ''' </summary>
    Private Function GetInternalRecordCount() As Integer
        connProductLocationSelect1 = dsDefault.GetReadOnlyConnection
        ProductLocationSelect1 = Nothing
        Try
            cmProductLocationSelect1 = connProductLocationSelect1.GetCommand("SELECT COUNT(*) FROM [ProductLocation] (NOLOCK) ", False)
            ProductLocationSelect1 = cmProductLocationSelect1.FetchData
            ' A DBNull result is reported as 0.
            If ProductLocationSelect1.IsDBNull(0) Then
                GetInternalRecordCount = 0
            Else
                GetInternalRecordCount = ProductLocationSelect1.GetInt32(0)
            End If
        Finally
            If Not ProductLocationSelect1 Is Nothing Then
                ProductLocationSelect1.Close()
            End If
            dsDefault.CloseConnection(connProductLocationSelect1)
        End Try
    End Function

#End Region

#Region " GetFillParameters Method "

    ''' <summary>
    ''' Creates the single ProductLocationID parameter on first request and afterwards returns the
    ''' same array, so a value set on it is later seen by Fill.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If Me.fillDataParameters Is Nothing Then
            Dim parameter0 As New SqlParameter("ProductLocationID", SqlDbType.Int)
            ReDim Me.fillDataParameters(0)
            Me.fillDataParameters(0) = parameter0
        End If
        Return Me.fillDataParameters
    End Function

#End Region

#Region " Update Method "

    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update, IProductLocationDataAdapter.Update
        Dim rowProductLocation As ProductLocationDataSet.ProductLocationRow
        ' The implicit conversion to the typed set happens before the null check, so only a
        ' Nothing argument reaches the ArgumentException branch.
        Dim typedSet As ProductLocationDataSet = dataSet

        InitializeMembers()
        ProductLocationSet = typedSet
        If Not ProductLocationSet Is Nothing Then
            ' The read-write connection is obtained with the current transaction, which may come
            ' from the thread slot read in Initialize.
            Me.connDefault = Me.dsDefault.GetReadWriteConnection(daCurrentTransaction)
            Try
                Me.connDefault.BeginTransaction()
                For Each rowProductLocation In ProductLocationSet.ProductLocation
                    Me.rowProductLocation = rowProductLocation
                    ' Rows that Helpers.IsRowChanged reports as unchanged are skipped and send no
                    ' statement.
                    If Helpers.IsRowChanged(Me.rowProductLocation) Then
                        ' Must run before the branch below: it sets _Gxremove and Gx_mode and
                        ' stores the original values the concurrency check compares.
                        ReadRowProductlocation()
                        If Me.rowProductLocation.RowState = DataRowState.Added Then
                            ' Insert a new row to the database
                            InsertProductlocation()
                        Else
                            ' Check if the row was removed
                            If Me._Gxremove Then
                                ' Delete row from the database
                                Me.Delete()
                            Else
                                ' Update row to database
                                UpdateProductlocation()
                            End If
                        End If
                    End If
                Next
                ' AcceptChanges runs only after every row has been written and committed, so a
                ' failed batch leaves the row states as they were.
                Me.connDefault.Commit()
                dataSet.AcceptChanges()
            Catch e As Exception
                ' Any failure on any row rolls back every statement already sent in this batch,
                ' then the exception is rethrown to the caller.
                Me.connDefault.Rollback()
                Throw
            Finally
                Cleanup()
            End Try
        Else
            Cleanup()
            ' A Nothing data set still releases the DataStore before the error is raised.
            Throw New ArgumentException(Me.resManager.GetString("nulldset"))
        End If
        Return 0
    End Function

#End Region

#Region " Data Access Methods "
    Private Sub LoadTableProductlocation()
        ' Only a found row is added, so a missing ID leaves the table untouched and RcdFound27 at
        ' 0.
        GetByPrimaryKey()
        If RcdFound27 = 1 Then
            Me.AddRowProductlocation()
        End If
    End Sub

    Private Sub LoadRowProductlocation()
        Me.AddRowProductlocation()
    End Sub

    Private Sub ReadRowProductlocation()
        ' Mode.FromRowState turns the row state into the statement type later reported to event
        ' handlers.
        Me.Gx_mode = Deklarit.Utils.Mode.FromRowState(rowProductLocation.RowState)
        ' Added rows have no Original version in ADO.NET, so their current values serve as
        ' originals.
        If Not rowProductLocation.RowState = DataRowState.Added Then
            m__ProductLocationDescriptionOriginal = rowProductLocation("ProductLocationDescription", DataRowVersion.Original)
            m__ProductLocationActiveOriginal = rowProductLocation("ProductLocationActive", DataRowVersion.Original)
        Else 'Using current values for added rows
            m__ProductLocationDescriptionOriginal = rowProductLocation("ProductLocationDescription")
            m__ProductLocationActiveOriginal = rowProductLocation("ProductLocationActive")
        End If
        ' A Deleted row's current values cannot be read in ADO.NET, so the field is pointed at a
        ' clone built from the original values, which the delete code can read.
        Me._Gxremove = rowProductLocation.RowState = DataRowState.Deleted
        If Me._Gxremove Then
            rowProductLocation = Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowProductLocation)
        End If
    End Sub

    Private Sub GetByPrimaryKey()
        Dim dr As IDataReader
        Dim cmSelect As ReadOnlyCommand
        Dim conn As ReadOnlyConnection

        conn = dsDefault.GetReadOnlyConnection
        ' The row is read without locks; the key value is bound as a parameter, not placed in the
        ' SQL text.
        cmSelect = conn.GetCommand("SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] (NOLOCK) WHERE [ProductLocationID] = @ProductLocationID ", False)
        ' Parameters are added only when the returned command has none, so a command that already
        ' carries them is not given duplicates.
        If cmSelect.IDbCommand.Parameters.Count = 0 Then
            cmSelect.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationID", SqlDbType.Int))
        End If
        cmSelect.SetParameter(0, rowProductLocation("ProductLocationID"))
        dr = cmSelect.FetchData
        ' The code treats FetchData as already positioned on the first row, so no Read call comes
        ' before the columns are read.
        If cmSelect.HasMoreRows Then
            RcdFound27 = 1
            rowProductLocation.Item("ProductLocationID") = dsDefault.Db.GetInt32(dr, 0)
            rowProductLocation.Item("ProductLocationDescription") = dsDefault.Db.GetString(dr, 1)
            rowProductLocation.Item("ProductLocationActive") = dsDefault.Db.GetBoolean(dr, 2)
            sMode27 = Gx_mode
            Gx_mode = StatementType.Select
            Gx_mode = sMode27
        Else
            RcdFound27 = 0
        End If
        dr.Close()
        dsDefault.CloseConnection(conn)
    End Sub

    Private Sub CheckOptimisticConcurrencyProductlocation()
        If Not (Gx_mode = StatementType.Insert) Then
            Dim dr As IDataReader
            Dim cmSelect As ReadWriteCommand
            ' UPDLOCK, run on the transaction's connection, holds the row against other writers
            ' until the transaction ends, so the compared values stay valid until the write.
            cmSelect = connDefault.GetCommand("SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] (UPDLOCK) WHERE [ProductLocationID] = @ProductLocationID ", False)
            If cmSelect.IDbCommand.Parameters.Count = 0 Then
                cmSelect.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationID", SqlDbType.Int))
            End If
            cmSelect.SetParameter(0, rowProductLocation("ProductLocationID"))
            dr = cmSelect.FetchData
            ' A row locked by another session ends the whole Update with
            ' ProductLocationDataLockedException.
            If cmSelect.Locked Then
                dr.Close()
                Throw New ProductLocationDataLockedException(String.Format(CultureInfo.InvariantCulture, _
                Me.resManager.GetString("lock"), "ProductLocation"))
            End If
            ' Fails when the row is gone or either column differs from the captured original; for
            ' example a description read as "A" but now "B" in the database throws
            ' ProductLocationDataChangedException.
            If cmSelect.HasMoreRows() = False OrElse _
             Not StringUtil.ObjectStringEquals(Me.m__ProductLocationDescriptionOriginal, dsDefault.Db.GetString(dr, 1)) OrElse _
             Not Me.m__ProductLocationActiveOriginal.Equals(dsDefault.Db.GetBoolean(dr, 2)) Then
                dr.Close()
                Throw New ProductLocationDataChangedException(String.Format(CultureInfo.InvariantCulture, _
                Me.resManager.GetString("waschg"), "ProductLocation"))
            End If
            dr.Close()
        End If
    End Sub

    Private Sub InsertProductlocation()
        Dim cmInsert As ReadWriteCommand
        Dim dr As IDataReader


        ' The check runs only when Gx_mode is not Insert; the Updating event is raised before the
        ' INSERT so handlers see the row first.
        CheckOptimisticConcurrencyProductlocation()
        AfterConfirmProductlocation()
        ' The identity column is not sent; SCOPE_IDENTITY in the same batch returns the key the
        ' INSERT generated.
        cmInsert = connDefault.GetCommand("INSERT INTO [ProductLocation] ([ProductLocationDescription], [ProductLocationActive]) VALUES (@ProductLocationDescription, @ProductLocationActive); SELECT SCOPE_IDENTITY()", False)
        If cmInsert.IDbCommand.Parameters.Count = 0 Then
            cmInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationDescription", SqlDbType.VarChar, 100))
            cmInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationActive", SqlDbType.Bit))
        End If

        cmInsert.SetParameter(0, rowProductLocation("ProductLocationDescription"))
        cmInsert.SetParameter(1, rowProductLocation("ProductLocationActive"))

        dr = cmInsert.FetchData()
        ' SCOPE_IDENTITY returns a SQL numeric, read as Decimal; an identity of 42 comes back as
        ' 42D and Convert.ToInt32 stores 42 in the row.
        rowProductLocation.ProductLocationID = Convert.ToInt32(dr.GetDecimal(0)) 'Batch Insert

        dr.Close()
        If cmInsert.DupKey Then
        End If
        ' Raised only after the INSERT has succeeded, carrying the row with its new key.
        OnProductLocationUpdated(New ProductLocationEventArgs(rowProductLocation, StatementType.Insert))
        EndLevelProductlocation()
    End Sub

    Private Sub UpdateProductlocation()
        Dim cmUpdate As ReadWriteCommand
        ' The lock check runs before the UPDATE, so a row changed since it was read is not
        ' overwritten.
        CheckOptimisticConcurrencyProductlocation()
        AfterConfirmProductlocation()

        ' Update Productlocation record
        cmUpdate = Me.connDefault.GetCommand("UPDATE [ProductLocation] SET [ProductLocationDescription]=@ProductLocationDescription, [ProductLocationActive]=@ProductLocationActive " & _
         " WHERE [ProductLocationID] = @ProductLocationID", False)
        If cmUpdate.IDbCommand.Parameters.Count = 0 Then
            cmUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationDescription", SqlDbType.VarChar, 100))
            cmUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationActive", SqlDbType.Bit))
            cmUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationID", SqlDbType.Int))
        End If

        cmUpdate.SetParameter(0, rowProductLocation("ProductLocationDescription"))
        cmUpdate.SetParameter(1, rowProductLocation("ProductLocationActive"))
        ' Parameter indexes follow the Add order: description 0, active 1, key 2.
        cmUpdate.SetParameter(2, rowProductLocation("ProductLocationID"))

        cmUpdate.ExecuteStmt()
        OnProductLocationUpdated(New ProductLocationEventArgs(rowProductLocation, StatementType.Update))
        EndLevelProductlocation()
    End Sub

    Private Sub Delete()
        Dim cmDelete As ReadWriteCommand

        ' The mode is set explicitly, so the concurrency check runs and handlers see Delete
        ' whatever ReadRowProductlocation derived.
        Gx_mode = StatementType.Delete
        CheckOptimisticConcurrencyProductlocation()
        AfterConfirmProductlocation()

        ' Delete Productlocation record
        cmDelete = Me.connDefault.GetCommand("DELETE FROM [ProductLocation] " & _
         " WHERE [ProductLocationID] = @ProductLocationID", False)
        If cmDelete.IDbCommand.Parameters.Count = 0 Then
            cmDelete.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationID", SqlDbType.Int))
        End If

        ' The mask asks the command to report a foreign key violation through ForeignKeyError
        ' instead of throwing.
        cmDelete.ErrorMask = Deklarit.Data.ErrorMask.ForeignKey
        cmDelete.SetParameter(0, rowProductLocation("ProductLocationID"))

        cmDelete.ExecuteStmt()
        ' On a foreign key error the referencing Product rows are looked up so the failure is
        ' raised as ProductInvalidDeleteException.
        If cmDelete.ForeignKeyError Then
            Me.CheckDeleteErrorsProductlocation()
        End If
        OnProductLocationUpdated(New ProductLocationEventArgs(rowProductLocation, StatementType.Delete))
        ' Marks the cloned row as deleted after the Updated event has seen it.
        rowProductLocation.Delete()

        Me.sMode27 = Me.Gx_mode
        Me.Gx_mode = StatementType.Delete
        EndLevelProductlocation()
        Me.Gx_mode = Me.sMode27
    End Sub
    Private Sub CheckDeleteErrorsProductlocation()
        Dim dr As IDataReader
        Dim conn As ReadOnlyConnection
        Dim cmSelect As ReadOnlyCommand

        conn = dsDefault.GetReadOnlyConnection
        ' Looks for any Product row still pointing at this location; one match is enough to refuse
        ' the delete.
        cmSelect = conn.GetCommand("SELECT [ProductID] FROM [Product] (NOLOCK) WHERE [ProductLocationID] = @ProductLocationID ", False)
        If cmSelect.IDbCommand.Parameters.Count = 0 Then
            cmSelect.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationID", SqlDbType.Int))
        End If
        cmSelect.SetParameter(0, rowProductLocation("ProductLocationID"))
        dr = cmSelect.FetchData()
        If cmSelect.HasMoreRows Then
            dr.Close()
            dsDefault.CloseConnection(conn)
            Throw New ProductInvalidDeleteException(String.Format(resManager.GetString("del"), "Product"))
        End If
        dr.Close()
        dsDefault.CloseConnection(conn)
    End Sub

    Private Sub EndLevelProductlocation()
        If Not (Gx_mode = StatementType.Insert) Then
        End If
    End Sub

    Private Sub ScanStartProductlocation(ByVal startRow As Integer, ByVal maxRows As Integer)
        Me.connProductLocationSelect4 = Me.dsDefault.GetReadOnlyConnection
        ' maxRows below zero selects every row; zero or more uses TOP, and maxRows 0 returns no
        ' rows.
        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] (NOLOCK) ORDER BY [ProductLocationID]"
            Else
                ' Skips the first startRow keys and takes the next maxRows keys; startRow 20 and
                ' maxRows 10 select the keys ranked 21 to 30, then read those rows.
                scmdbuf = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] (NOLOCK) WHERE [ProductLocationID] IN ( SELECT TOP " & maxRows.ToString() & " [ProductLocationID]  FROM [ProductLocation] (NOLOCK) WHERE [ProductLocationID] NOT IN ( SELECT TOP " & startRow.ToString() & " [ProductLocationID]  FROM [ProductLocation] (NOLOCK) ORDER BY [ProductLocationID]) ORDER BY [ProductLocationID]) ORDER BY [ProductLocationID]"
            End If
        Else
            Me.scmdbuf = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] (NOLOCK) ORDER BY [ProductLocationID] "
        End If
        ' Only integers converted with ToString are placed in the SQL text.
        Me.cmProductLocationSelect4 = Me.connProductLocationSelect4.GetCommand(scmdbuf, False)
        Me.ProductLocationSelect4 = Me.cmProductLocationSelect4.FetchData
        ' Cleared before ScanLoadProductlocation so an empty result leaves it at 0.
        RcdFound27 = 0
        Me.ScanLoadProductlocation()
    End Sub

    Private Sub ScanNextProductlocation()
        ' Read advances the reader and its result becomes HasMoreRows, which
        ' ScanLoadProductlocation then checks.
        Me.cmProductLocationSelect4.HasMoreRows = Me.ProductLocationSelect4.Read()
        Me.RcdFound27 = 0
        Me.ScanLoadProductlocation()
    End Sub

    Private Sub ScanLoadProductlocation()
        Me.Gx_mode = StatementType.Select
        ' Columns are copied only when a row is present, into the current rowProductLocation.
        If Me.cmProductLocationSelect4.HasMoreRows Then
            Me.RcdFound27 = 1
            Me.rowProductLocation.Item("ProductLocationID") = Me.dsDefault.Db.GetInt32(Me.ProductLocationSelect4, 0)
            Me.rowProductLocation.Item("ProductLocationDescription") = Me.dsDefault.Db.GetString(Me.ProductLocationSelect4, 1)
            Me.rowProductLocation.Item("ProductLocationActive") = Me.dsDefault.Db.GetBoolean(Me.ProductLocationSelect4, 2)
        End If
    End Sub

    Private Sub ScanEndProductlocation()
        ' Closes the scan reader and returns its connection; LoadDataProductlocation calls it
        ' after its loop.
        Me.ProductLocationSelect4.Close()
        Me.dsDefault.CloseConnection(Me.connProductLocationSelect4)
    End Sub

    Private Sub AfterConfirmProductlocation()
        ' Raised before each write, after the concurrency check, with the row and the current
        ' Gx_mode.
        OnProductLocationUpdating(New ProductLocationEventArgs(rowProductLocation, Me.Gx_mode))
    End Sub
    Private Sub CreateNewRowProductlocation()
        Me.rowProductLocation = Me.ProductLocationSet.ProductLocation.NewProductLocationRow
    End Sub

    ''' <summary>
    ''' Order matters: the empty row must exist before the scan starts, because
    ''' ScanLoadProductlocation writes the first result into it.
    ''' </summary>
    Private Sub LoadChildProductlocation(ByVal startRow As Integer, ByVal maxRows As Integer)
        Me.CreateNewRowProductlocation()
        Me.ScanStartProductlocation(startRow, maxRows)
        Me.LoadDataProductlocation(maxRows)
    End Sub

    Private Sub LoadDataProductlocation(ByVal maxRows As Integer)
        Dim rows As Integer

        ' BeginLoadData suspends notifications and constraint checks while rows are added;
        ' EndLoadData turns them back on.
        Me.ProductLocationSet.ProductLocation.BeginLoadData()
        rows = 0
        If Not Me.RcdFound27 = 0 Then
            Me.ScanLoadProductlocation()

            'Get rows and also add the rows in the dataset
            Do While Not Me.RcdFound27 = 0 AndAlso Not rows = maxRows
                ' The loop ends at end of data or after maxRows rows; with maxRows -1 the count
                ' never matches, so every row is loaded.
                rows += 1
                Me.LoadRowProductlocation()
                ' A new row is created before the next read so the row just added is not
                ' overwritten.
                Me.CreateNewRowProductlocation()
                Me.ScanNextProductlocation()
            Loop
        End If
        Me.ScanEndProductlocation()
        Me.ProductLocationSet.ProductLocation.EndLoadData()
    End Sub

    Private Sub AddRowProductlocation()
        ' Adds the current row to the set's ProductLocation table.
        Me.ProductLocationSet.ProductLocation.AddProductLocationRow(rowProductLocation)
    End Sub


#End Region

#Region " Event Methods "
    ''' <summary>
    ''' Signature shared by ProductLocationUpdating and ProductLocationUpdated.
    ''' </summary>
    Public Delegate Sub ProductLocationUpdateEventHandler(ByVal sender As Object, ByVal e As ProductLocationEventArgs)

    ''' <summary>
    ''' Carries the row being written and the statement type; handlers may replace the row through
    ''' the Row setter.
    ''' </summary>
    Public Class ProductLocationEventArgs
        Inherits EventArgs
        Public _statementType As StatementType
        Public _dataRow As ProductLocationDataSet.ProductLocationRow

        Public Sub New(ByVal row As ProductLocationDataSet.ProductLocationRow, ByVal statementType As StatementType)
            Me._dataRow = row
            Me._statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As StatementType
            Get
                StatementType = Me._statementType
            End Get
        End Property

        Public Property Row() As ProductLocationDataSet.ProductLocationRow
            Get
                Row = Me._dataRow
            End Get
            Set(ByVal Value As ProductLocationDataSet.ProductLocationRow)
                Me._dataRow = Value
            End Set
        End Property
    End Class

''' <summary>
''' Thrown by Fill when no row has the requested ProductLocationID.
''' </summary>
<Serializable()> _
Public Class ProductLocationNotFoundException
    Inherits Deklarit.DataNotFoundException

    'Runtime Serialization constructor
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.new(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.new(message, inner)
    End Sub
End Class

''' <summary>
''' Thrown when the UPDLOCK read finds the row locked by another session.
''' </summary>
<Serializable()> _
Public Class ProductLocationDataLockedException
    Inherits Deklarit.DataLockedException

    'Runtime Serialization constructor
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.new(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.new(message, inner)
    End Sub
End Class

''' <summary>
''' Thrown when the row has vanished or no longer matches the values read earlier.
''' </summary>
<Serializable()> _
Public Class ProductLocationDataChangedException
    Inherits Deklarit.DataChangedException

    'Runtime Serialization constructor
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.new(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.new(message, inner)
    End Sub
End Class

''' <summary>
''' Thrown when a delete is refused because Product rows still reference the location.
''' </summary>
<Serializable()> _
Public Class ProductInvalidDeleteException
    Inherits Deklarit.InvalidDeleteException

    'Runtime Serialization constructor
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.new(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.new(message, inner)
    End Sub
End Class

    ''' <summary>
    ''' Raised after each successful insert, update or delete, before Commit.
    ''' </summary>
    Public Event ProductLocationUpdated As ProductLocationUpdateEventHandler

    Private Sub OnProductLocationUpdated(ByVal e As ProductLocationEventArgs)
        RaiseEvent ProductLocationUpdated(Me, e)
    End Sub

    ''' <summary>
    ''' Raised before each insert, update or delete is sent, after the concurrency check.
    ''' </summary>
    Public Event ProductLocationUpdating As ProductLocationUpdateEventHandler

    Private Sub OnProductLocationUpdating(ByVal e As ProductLocationEventArgs)
        RaiseEvent ProductLocationUpdating(Me, e)
    End Sub

#End Region

#Region " Component Designer Generated Code "

    ''' <summary>
    ''' Disposes the DataStore created by InitializeMembers; later data access requires another
    ''' InitializeMembers call.
    ''' </summary>
    Protected Sub Cleanup()
        Me.dsDefault.Dispose()
    End Sub

#End Region

#Region " Standard Initialize "
    ''' <summary>
    ''' Resets the per-call state; the originals start as distinct placeholder objects until
    ''' ReadRowProductlocation stores real values.
    ''' </summary>
    Private Sub Initialize()
        resManager = Deklarit.Utils.ResourceManager.Instance
        RcdFound27 = 0
        _Gxremove = False
        Me.m__ProductLocationDescriptionOriginal = New Object
        Me.m__ProductLocationActiveOriginal = New Object
        scmdbuf = ""
        ' A missing transaction, or one whose Connection is Nothing as after commit or rollback,
        ' is replaced by the value in the thread's named slot.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction"))
        End If
    End Sub
#End Region
End Class
