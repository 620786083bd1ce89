' Loads and saves rows of the ProductPackaging SQL Server table, which has an integer identity key
' and one text column, using a typed ProductPackagingDataSet. It offers the IDataAdapter contract
' plus reads by key, paged reads and a row count. Every public entry point first calls
' InitializeMembers to build a fresh data store and ends with Cleanup to dispose it, so no store
' outlives a call. Reads go through a scan cursor (ScanStart, ScanLoad, ScanNext, ScanEnd) that
' fills a reusable row buffer, and the buffer is then appended to the table. Update walks the
' changed rows inside one transaction. It checks each existing row against its original value
' under an update lock, raises Updating before and Updated after each write, and rolls everything
' back on the first failure.
Imports System.Runtime.Serialization
Imports Deklarit.Utils
Imports Deklarit.Data.Helpers

''' <summary>
''' Deriving from MarshalByRefObject means that when an instance is used across an
''' application-domain boundary, callers hold a proxy and calls run on the instance where it was
''' created.
''' </summary>
Public Class ProductPackagingDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter
    Implements IProductPackagingDataAdapter

    ''' <summary>
    ''' Typed dataset the current operation reads into or writes from. InitializeMembers replaces
    ''' it, and then each public method reassigns it to the caller's dataset.
    ''' </summary>
    Public ProductPackagingSet As ProductPackagingDataSet
    ''' <summary>
    ''' Transaction passed when Update opens its read-write connection. When it is Nothing or has
    ''' lost its connection, Initialize takes one from the thread's named data slot instead.
    ''' </summary>
    Public daCurrentTransaction As IDbTransaction

#Region "Row Variables"
    ''' <summary>
    ''' Row buffer shared by the load and save steps. Scans write column values into it and
    ''' AddRowProductpackaging appends it. During Update it points at the row being saved, or at a
    ''' clone of a deleted row's original values.
    ''' </summary>
    Public rowProductPackaging As ProductPackagingDataSet.ProductPackagingRow
#End Region

#Region "Public and Private Declarations"

    ''' <summary>
    ''' Created by GetFillParameters. When set, Fill(ProductPackagingDataSet) loads only the row
    ''' whose key is in element 0's Value.
    ''' </summary>
    Public fillDataParameters As SqlClient.SqlParameter()
    ''' <summary>
    ''' Raised after each insert, update or delete statement has run, still inside the open
    ''' transaction.
    ''' </summary>
    Public Event ProductPackagingUpdated As ProductPackagingUpdateEventHandler
    ''' <summary>
    ''' Raised before each write and after the concurrency check. On insert or update, the command
    ''' parameters are read from the row after this event, so a handler that changes the row's
    ''' ProductPackaging value changes what is written.
    ''' </summary>
    Public Event ProductPackagingUpdating As ProductPackagingUpdateEventHandler
    ''' <summary>
    ''' Event data carrying the affected row and the statement type being applied to it.
    ''' </summary>
    Public Class ProductPackagingEventArgs
        Inherits System.EventArgs

        Public Sub New(ByVal row As ProductPackagingDataSet.ProductPackagingRow, ByVal statementType As System.Data.StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property

        Public _statementType As System.Data.StatementType
        Public Property Row() As ProductPackagingDataSet.ProductPackagingRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As ProductPackagingDataSet.ProductPackagingRow)
                _dataRow = Value
            End Set
        End Property

        'The Event Data Row.
        Public _dataRow As ProductPackagingDataSet.ProductPackagingRow
    End Class

    ''' <summary>
    ''' Thrown by Fill when no row has the requested key. The four exception types here add only
    ''' constructors. The protected SerializationInfo constructor is what lets a Serializable
    ''' exception be rebuilt when it is deserialized.
    ''' </summary>
    <SerializableAttribute()> _
    Public Class ProductPackagingNotFoundException
        Inherits Deklarit.DataNotFoundException
        Public Sub New()
            MyBase.New()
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
    ''' Thrown by the concurrency check when the data store reports the row as locked.
    ''' </summary>
    <SerializableAttribute()> _
    Public Class ProductPackagingDataLockedException
        Inherits Deklarit.DataLockedException
        Public Sub New()
            MyBase.New()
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
    ''' Thrown when the row has disappeared or its stored ProductPackaging value no longer matches
    ''' the value originally read.
    ''' </summary>
    <SerializableAttribute()> _
    Public Class ProductPackagingDataChangedException
        Inherits Deklarit.DataChangedException
        Public Sub New()
            MyBase.New()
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
    ''' Thrown when a delete hits a foreign-key error and Product rows still refer to this packaging
    ''' key.
    ''' </summary>
    <SerializableAttribute()> _
    Public Class ProductInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException
        Public Sub New()
            MyBase.New()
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

    Public Delegate Sub ProductPackagingUpdateEventHandler(ByVal sender As Object, ByVal e As ProductPackagingEventArgs)
    ''' <summary>
    ''' Set to 1 when the last primary-key read or scan step found a row, 0 otherwise.
    ''' FillByProductPackagingID and the load loop decide from it.
    ''' </summary>
    Private RcdFound2 As Short
    ''' <summary>
    ''' Holds the SELECT text that ScanStartProductpackaging builds for the requested page.
    ''' </summary>
    Private scmdbuf As String
    ''' <summary>
    ''' True while the row being saved is in the Deleted state, which routes it to Delete in Update.
    ''' </summary>
    Private _Gxremove As Boolean
    ''' <summary>
    ''' Created fresh by InitializeMembers and disposed by Cleanup on every public call.
    ''' </summary>
    Private dsDefault As Deklarit.Data.DataStore
    Private resourceManager As System.Resources.ResourceManager

#Region "ProductPackaging Data Command Handles"

    ''' <summary>
    ''' Connection, command and reader for the record count, opened and closed within
    ''' GetInternalRecordCount.
    ''' </summary>
    Private connProductPackagingSelect1 As Deklarit.Data.ReadOnlyConnection

    Private cmProductPackagingSelect1 As Deklarit.Data.ReadOnlyCommand

    Private ProductPackagingSelect1 As System.Data.IDataReader
    ''' <summary>
    ''' Read-write connection for Update. All writes and the update-locked concurrency reads share
    ''' it, and so share its transaction. GetByPrimaryKey and CheckDeleteErrorsProductpackaging
    ''' declare a local of the same name, so they use their own read-only connection instead.
    ''' </summary>
    Private connDefault As Deklarit.Data.ReadWriteConnection
    ''' <summary>
    ''' Scan cursor state shared by ScanStart, ScanNext and ScanLoad. ScanEndProductpackaging must
    ''' run to close the reader and the connection.
    ''' </summary>
    Private connProductPackagingSelect4 As Deklarit.Data.ReadOnlyConnection

    Private cmProductPackagingSelect4 As Deklarit.Data.ReadOnlyCommand

    Private ProductPackagingSelect4 As System.Data.IDataReader
#End Region
#End Region
    ''' <summary>
    ''' Gx_mode is the statement type of the current row. sMode2 holds a saved copy while Delete
    ''' forces the mode.
    ''' </summary>
    Private Gx_mode, sMode2 As System.Data.StatementType
    ''' <summary>
    ''' Original ProductPackaging value of the row being saved, which the concurrency check compares
    ''' with the stored value.
    ''' </summary>
    Private m__ProductPackagingOriginal As Object

    Public Sub New()
        MyBase.New()
    End Sub

    'CODEGEN: Generated code may not be modified.
    Private Sub InitializeMembers()
        ' The caller overwrites this empty dataset with its own right after the call. Initialize
        ' runs before the store is created, so the transaction lookup has already happened.
        Me.ProductPackagingSet = New ProductPackagingDataSet()
        Initialize()

        ' A new store on the configured connection string for every call. Cleanup disposes it,
        ' which is why each public method calls InitializeMembers first.
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
    End Sub

#Region "IDbCommand Methods"

    ''' <summary>
    ''' Wraps daCurrentTransaction. Initialize reads it and may replace it with the thread's
    ''' transaction.
    ''' </summary>
    Public Property Transaction As IDbTransaction
        Get
            Return Me.daCurrentTransaction
        End Get
        Set(value As IDbTransaction)
            Me.daCurrentTransaction = value
        End Set
    End Property


#End Region

#Region "MissingMappingAction Property"
    ''' <summary>
    ''' Always reports Passthrough; assigned values are discarded.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
            'Do nothing
        End Set
    End Property
#End Region

#Region "MissingSchemaAction Property"
    ''' <summary>
    ''' Always reports Ignore; assigned values are discarded.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
            'Do nothing
        End Set
    End Property
#End Region

#Region "TableMappings Property"
    ''' <summary>
    ''' Returns a new empty collection on each read; the adapter applies no table mappings.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim dtm As New System.Data.Common.DataTableMappingCollection
            Return dtm
        End Get
    End Property
#End Region

#Region "FillSchema"

    ''' <summary>
    ''' Does not query the database. It returns the dataset's existing tables whatever schemaType
    ''' is. A dataset with no tables gives an empty array, because the array bound is Count - 1 =
    ''' -1.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        Dim tables(dataSet.Tables.Count - 1) As System.Data.DataTable
        dataSet.Tables.CopyTo(tables, 0)
        Return tables
    End Function

#End Region

#Region "Fill Methods"
    ''' <summary>
    ''' Reads the key from the record's ProductPackagingID column and loads by that key. CInt throws
    ''' if the column holds DBNull or a non-numeric value. The DataRow overload below works the same
    ''' way.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As ProductPackagingDataSet, ByVal dataRecord As IDataRecord) As Integer
        Return Fill(dataSet, CInt(dataRecord("ProductPackagingID")))
    End Function
    Public Overridable Function Fill(ByVal dataSet As ProductPackagingDataSet, ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CInt(dataRecord("ProductPackagingID")))
    End Function

    ''' <summary>
    ''' Puts the key into a detached new row buffer, lets GetByPrimaryKey fill it, and appends it
    ''' only when found. AcceptChanges then marks the loaded row Unchanged, so a later Update does
    ''' not insert it again.
    ''' </summary>
    Public Overridable Function FillByProductPackagingID(ByVal dataSet As ProductPackagingDataSet, ByVal productPackagingID As Integer) As Boolean Implements IProductPackagingDataAdapter.FillByProductPackagingID
        InitializeMembers()
        ProductPackagingSet = dataSet
        rowProductPackaging = ProductPackagingSet.ProductPackaging.NewProductPackagingRow()
        rowProductPackaging.ProductPackagingID = productPackagingID
        Try
            LoadTableProductpackaging()
            dataSet.AcceptChanges()
        Finally
            ' Disposes the store even when the read throws. RcdFound2 is a field, so its value
            ' survives for the result below.
            Cleanup()
        End Try
        If (RcdFound2 = 0) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Same read as FillByProductPackagingID, but a missing key becomes
    ''' ProductPackagingNotFoundException. Its message is formatted from the "inex" resource with
    ''' the table name.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As ProductPackagingDataSet, ByVal productPackagingID As Integer) As Integer Implements IProductPackagingDataAdapter.Fill

        If Not FillByProductPackagingID(dataSet, productPackagingID) Then
            Throw New ProductPackagingDataAdapter.ProductPackagingNotFoundException(String.Format(System.Globalization.CultureInfo.InvariantCulture, Me.resourceManager.GetString("inex"), New Object() {"ProductPackaging"}))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' With fill parameters set, loads one row by the first parameter's key. For example, Value 7
    ''' becomes the string "7" and then Fill(dataSet, 7), which throws if no row 7 exists. Without
    ''' them, loads every row.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As ProductPackagingDataSet) As Integer Implements IProductPackagingDataAdapter.Fill
        If ((Not fillDataParameters Is Nothing)) Then
            Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString))
        Else
            Try
                InitializeMembers()
                ProductPackagingSet = dataSet

                ' startRow 0 with maxRows -1 selects the unpaged query and removes the row limit
                ' in the load loop.
                LoadChildProductpackaging(0, -1)
                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If

        Return 0
    End Function

    ''' <summary>
    ''' A typed dataset is filled directly. Any other DataSet receives a freshly filled typed
    ''' dataset through Merge, which brings both the ProductPackaging table schema and its rows.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IProductPackagingDataAdapter.Fill
        Me.ProductPackagingSet = TryCast(dataSet, ProductPackagingDataSet)
        If (Not Me.ProductPackagingSet Is Nothing) Then
            Return Fill(ProductPackagingSet)
        Else
            Me.ProductPackagingSet = New ProductPackagingDataSet
            Fill(Me.ProductPackagingSet)
            dataSet.Merge(Me.ProductPackagingSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Skips the first startRow rows by ascending key and adds up to maxRows more.
    ''' ScanStartProductpackaging builds the query.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As ProductPackagingDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductPackagingDataAdapter.FillPage
        InitializeMembers()
        ProductPackagingSet = dataSet
        Try

            LoadChildProductpackaging(startRow, maxRows)

            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function


    ''' <summary>
    ''' Counts all rows with a NOLOCK read, so the number can include rows written by transactions
    ''' that have not committed.
    ''' </summary>
    Public Overridable Function GetRecordCount() As Integer Implements IProductPackagingDataAdapter.GetRecordCount
        InitializeMembers()
        Try
            Return GetInternalRecordCount()
        Finally
            Cleanup()
        End Try
    End Function

    'CODEGEN: Generated code may not be modified.
    Private Function GetInternalRecordCount() As Integer
        connProductPackagingSelect1 = Me.dsDefault.GetReadOnlyConnection
        Me.cmProductPackagingSelect1 = connProductPackagingSelect1.GetCommand("SELECT COUNT(*) FROM [ProductPackaging] (NOLOCK) ", False)
        Me.ProductPackagingSelect1 = cmProductPackagingSelect1.FetchData()
        Dim count As Integer
        ' A null first column counts as 0.
        If (Me.ProductPackagingSelect1.IsDBNull(0)) Then
            count = 0
        Else
            count = Me.ProductPackagingSelect1.GetInt32(0)
        End If
        Me.ProductPackagingSelect1.Close()
        dsDefault.CloseConnection(connProductPackagingSelect1)
        Return count
    End Function
#End Region

#Region "Get Fill Parameters Method"
    ''' <summary>
    ''' Creates the one-element parameter array on the first call and returns the same array
    ''' afterwards. A caller can therefore set its Value and then call Fill.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If (fillDataParameters Is Nothing) Then
            Dim parameterProductPackagingID As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter("ProductPackagingID", System.Data.SqlDbType.Int)
            Dim parameters(0) As SqlClient.SqlParameter
            parameters(0) = parameterProductPackagingID
            fillDataParameters = parameters
        End If
        Return fillDataParameters
    End Function
#End Region

#Region "Updates Method"

    ''' <summary>
    ''' Saves every changed row in one transaction. A non-typed dataset makes DirectCast throw
    ''' inside the first Try, which disposes the store before rethrowing. A Nothing dataset casts to
    ''' Nothing and leads to the ArgumentException below.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update, IProductPackagingDataAdapter.Update
        InitializeMembers()
        Try
            connDefault = dsDefault.GetReadWriteConnection(Me.daCurrentTransaction)
            ProductPackagingSet = DirectCast(dataSet, ProductPackagingDataSet)
        Catch
            Cleanup()
            Throw
        End Try
        If (Not ProductPackagingSet Is Nothing) Then

            Try
                Me.connDefault.BeginTransaction()
                ' Rows are handled in table order: Added rows are inserted, Deleted rows deleted
                ' and other changed rows updated. The first exception ends the loop, so later rows
                ' are not attempted and earlier ones are rolled back.
                For Each row As ProductPackagingDataSet.ProductPackagingRow In Me.ProductPackagingSet.ProductPackaging
                    Me.rowProductPackaging = row
                    If IsRowChanged(rowProductPackaging) Then
                        ' Must run before the branch. It sets Gx_mode, the original value for the
                        ' concurrency check and _Gxremove.
                        Me.ReadRowProductpackaging()
                        If rowProductPackaging.RowState = System.Data.DataRowState.Added Then
                            Me.InsertProductpackaging()
                        Else
                            If (Me._Gxremove) Then
                                Me.Delete()
                            Else
                                Me.UpdateProductpackaging()
                            End If
                        End If
                    End If
                Next row
                ' AcceptChanges runs only after every row succeeded and the commit, so on failure the
                ' dataset keeps its pending changes and can be resubmitted.
                Me.connDefault.Commit()

                dataSet.AcceptChanges()
            Catch e As System.Exception
                ' Undoes every statement issued in this call, then rethrows the original exception
                ' unchanged.
                Me.connDefault.Rollback()
                Throw
            Finally
                Cleanup()
            End Try
        Else
            Cleanup()
            Throw New System.ArgumentException(resourceManager.GetString("nulldset"))
        End If
        Return 0
    End Function


#End Region

    ''' <summary>
    ''' Runs after the buffer's key is set, and appends the buffer to the table only when
    ''' GetByPrimaryKey found the key.
    ''' </summary>
    Private Sub LoadTableProductpackaging()
        Me.GetByPrimaryKey()
        If (Me.RcdFound2 = 1) Then
            Me.AddRowProductpackaging()
        End If
    End Sub

    Private Sub LoadRowProductpackaging()
        Me.AddRowProductpackaging()
    End Sub

    ''' <summary>
    ''' Sets the per-row state for saving. For existing rows the Original version of
    ''' ProductPackaging is kept, so the check compares against what was first read. An Added row
    ''' has no Original version, so its current value is used.
    ''' </summary>
    Private Sub ReadRowProductpackaging()
        Me.Gx_mode = Deklarit.Utils.Mode.FromRowState(Me.rowProductPackaging.RowState)
        If (rowProductPackaging.RowState <> System.Data.DataRowState.Added) Then
            Me.m__ProductPackagingOriginal = rowProductPackaging("ProductPackaging", DataRowVersion.Original)
        Else
            Me.m__ProductPackagingOriginal = rowProductPackaging("ProductPackaging")
        End If
        _Gxremove = (rowProductPackaging.RowState = System.Data.DataRowState.Deleted)
        If (_Gxremove) Then
            ' ADO.NET cannot read a Deleted row's current values, so the rest of the save works on
            ' a clone holding its original values.
            Me.rowProductPackaging = DirectCast(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowProductPackaging), ProductPackagingDataSet.ProductPackagingRow)
        End If
    End Sub

    ''' <summary>
    ''' Reads the row whose key is in the buffer on its own read-only connection, without locks. It
    ''' copies both columns into the buffer and sets RcdFound2 for the caller.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim rdr As System.Data.IDataReader

        Dim connDefault As Deklarit.Data.ReadOnlyConnection, cmdDefault As Deklarit.Data.ReadOnlyCommand
        connDefault = dsDefault.GetReadOnlyConnection()
        cmdDefault = connDefault.GetCommand("SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] (NOLOCK) WHERE [ProductPackagingID] = @ProductPackagingID ", False)
        ' The guard keeps a command that already carries its parameter from getting a second one.
        ' The same pattern recurs in every command below.
        If cmdDefault.IDbCommand.Parameters.Count = 0 Then
            cmdDefault.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPackagingID", SqlDbType.Int))
        End If
        cmdDefault.SetParameter(0, rowProductPackaging("ProductPackagingID"))
        rdr = cmdDefault.FetchData()
        If (cmdDefault.HasMoreRows()) Then
            Me.RcdFound2 = 1
            rowProductPackaging("ProductPackagingID") = (Me.dsDefault.Db.GetInt32(rdr, 0))
            rowProductPackaging("ProductPackaging") = (Me.dsDefault.Db.GetString(rdr, 1))
            sMode2 = Gx_mode
            Gx_mode = System.Data.StatementType.Select
            Gx_mode = sMode2
        Else
            Me.RcdFound2 = 0
        End If
        rdr.Close()

        dsDefault.CloseConnection(connDefault)
    End Sub

    ''' <summary>
    ''' Skipped when the mode is Insert. For updates and deletes it re-reads the row with UPDLOCK on
    ''' the transaction's connection, so the lock lasts until commit or rollback, and compares the
    ''' stored text with the original. For example, if the row was read as Box but someone else
    ''' changed it to Crate, this throws ProductPackagingDataChangedException. A row deleted
    ''' elsewhere also throws it.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyProductpackaging()
        Dim rdr As System.Data.IDataReader

        If (Not (Me.Gx_mode = System.Data.StatementType.Insert)) Then
            Dim cmdDefault As Deklarit.Data.ReadWriteCommand
            cmdDefault = connDefault.GetCommand("SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] (UPDLOCK) WHERE [ProductPackagingID] = @ProductPackagingID ", False)
            If cmdDefault.IDbCommand.Parameters.Count = 0 Then
                cmdDefault.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPackagingID", SqlDbType.Int))
            End If
            cmdDefault.SetParameter(0, Me.rowProductPackaging("ProductPackagingID"))
            rdr = cmdDefault.FetchData()
            ' Locked is tested first, so a lock conflict raises the locked exception rather than
            ' the changed one.
            If cmdDefault.Locked Then
                rdr.Close()
                Throw New ProductPackagingDataAdapter.ProductPackagingDataLockedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, Me.resourceManager.GetString("lock"), New Object() {"ProductPackaging"}))
            ElseIf ((Not cmdDefault.HasMoreRows()) OrElse (Not Deklarit.Utils.StringUtil.ObjectStringEquals(Me.m__ProductPackagingOriginal, Me.dsDefault.Db.GetString(rdr, 1)))) Then
                rdr.Close()
                Throw New ProductPackagingDataAdapter.ProductPackagingDataChangedException(String.Format(System.Globalization.CultureInfo.InvariantCulture, Me.resourceManager.GetString("waschg"), New Object() {"ProductPackaging"}))
            End If
            rdr.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only the ProductPackaging column is sent, because the database generates the key. The
    ''' concurrency check and the Updating event come before the INSERT.
    ''' </summary>
    Private Sub InsertProductpackaging()
        Dim rdr As System.Data.IDataReader

        CheckOptimisticConcurrencyProductpackaging()
        AfterConfirmProductpackaging()
        Dim cmdDefault As Deklarit.Data.ReadWriteCommand
        cmdDefault = connDefault.GetCommand("INSERT INTO [ProductPackaging] ([ProductPackaging]) VALUES (@ProductPackaging); SELECT SCOPE_IDENTITY()", False)
        If cmdDefault.IDbCommand.Parameters.Count = 0 Then
            cmdDefault.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPackaging", SqlDbType.VarChar, 50))
        End If
        cmdDefault.SetParameter(0, rowProductPackaging("ProductPackaging"))
        rdr = cmdDefault.FetchData()
        ' SCOPE_IDENTITY() returns a numeric value, so it is read as Decimal and converted.
        ' Writing it back gives the added row its generated key, for example 42, before Updated is
        ' raised.
        rowProductPackaging.ProductPackagingID = System.Convert.ToInt32(rdr.GetDecimal(0))
        rdr.Close()
        If cmdDefault.DupKey Then
        End If
        Me.OnProductPackagingUpdated(New ProductPackagingEventArgs(rowProductPackaging, System.Data.StatementType.Insert))
        EndLevelProductpackaging()
    End Sub

    ''' <summary>
    ''' Same order as insert: locked concurrency check, Updating event, then the UPDATE keyed by
    ''' ProductPackagingID, then Updated.
    ''' </summary>
    Private Sub UpdateProductpackaging()
        CheckOptimisticConcurrencyProductpackaging()
        AfterConfirmProductpackaging()
        Dim cmdDefault As Deklarit.Data.ReadWriteCommand
        cmdDefault = connDefault.GetCommand("UPDATE [ProductPackaging] SET [ProductPackaging]=@ProductPackaging  WHERE [ProductPackagingID] = @ProductPackagingID", False)
        If cmdDefault.IDbCommand.Parameters.Count = 0 Then
            cmdDefault.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPackaging", SqlDbType.VarChar, 50))
            cmdDefault.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPackagingID", SqlDbType.Int))
        End If
        cmdDefault.SetParameter(0, rowProductPackaging("ProductPackaging"))
        cmdDefault.SetParameter(1, rowProductPackaging("ProductPackagingID"))
        cmdDefault.ExecuteStmt()
        Me.OnProductPackagingUpdated(New ProductPackagingEventArgs(rowProductPackaging, System.Data.StatementType.Update))

        EndLevelProductpackaging()
    End Sub

    ''' <summary>
    ''' Works on the clone made in ReadRowProductpackaging. Setting Gx_mode to Delete first makes
    ''' the concurrency check run and makes Updating report a delete.
    ''' </summary>
    Private Sub Delete()
        Gx_mode = System.Data.StatementType.Delete
        CheckOptimisticConcurrencyProductpackaging()
        AfterConfirmProductpackaging()
        Dim cmdDefault As Deklarit.Data.ReadWriteCommand
        cmdDefault = connDefault.GetCommand("DELETE FROM [ProductPackaging]  WHERE [ProductPackagingID] = @ProductPackagingID", False)
        If cmdDefault.IDbCommand.Parameters.Count = 0 Then
            cmdDefault.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPackagingID", SqlDbType.Int))
        End If
        ' The code then reads ForeignKeyError after the statement runs and, when it is set, looks
        ' for the Product rows that still refer to this key.
        cmdDefault.ErrorMask = Deklarit.Data.ErrorMask.ForeignKey
        cmdDefault.SetParameter(0, rowProductPackaging("ProductPackagingID"))
        cmdDefault.ExecuteStmt()
        If cmdDefault.ForeignKeyError Then
            CheckDeleteErrorsProductpackaging()
        End If
        Me.OnProductPackagingUpdated(New ProductPackagingEventArgs(rowProductPackaging, System.Data.StatementType.Delete))
        rowProductPackaging.Delete()
        sMode2 = Gx_mode
        Gx_mode = System.Data.StatementType.Delete
        EndLevelProductpackaging()
        Gx_mode = sMode2
    End Sub

    ''' <summary>
    ''' Searches on a separate read-only connection for any Product row that still uses this key. If
    ''' one exists, the delete is refused with an exception formatted from the "del" resource. Both
    ''' paths close the reader and the connection first.
    ''' </summary>
    Private Sub CheckDeleteErrorsProductpackaging()
        Dim rdr As System.Data.IDataReader

        Dim connDefault As Deklarit.Data.ReadOnlyConnection, cmdDefault As Deklarit.Data.ReadOnlyCommand
        connDefault = dsDefault.GetReadOnlyConnection()
        cmdDefault = connDefault.GetCommand("SELECT [ProductID] FROM [Product] (NOLOCK) WHERE [ProductPackagingID] = @ProductPackagingID ", False)
        If cmdDefault.IDbCommand.Parameters.Count = 0 Then
            cmdDefault.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPackagingID", SqlDbType.Int))
        End If
        cmdDefault.SetParameter(0, rowProductPackaging("ProductPackagingID"))
        rdr = cmdDefault.FetchData()
        If (cmdDefault.HasMoreRows()) Then
            rdr.Close()
            dsDefault.CloseConnection(connDefault)
            Throw New ProductPackagingDataAdapter.ProductInvalidDeleteException(String.Format(resourceManager.GetString("del"), New Object() {"Product"}))
        End If
        rdr.Close()

        dsDefault.CloseConnection(connDefault)
    End Sub

    Private Sub EndLevelProductpackaging()
        If (Not (Me.Gx_mode = System.Data.StatementType.Insert)) Then
        End If
    End Sub

    ''' <summary>
    ''' maxRows below 0 selects every row, and startRow 0 uses TOP maxRows. Otherwise a nested query
    ''' skips the first startRow keys. For example, startRow 20 and maxRows 10 set aside the 20
    ''' lowest keys and take the 10 lowest of the rest, which is rows 21 to 30 by key. The first row
    ''' is loaded into the buffer at once.
    ''' </summary>
    Private Sub ScanStartProductpackaging(ByVal startRow As Integer, ByVal maxRows As Integer)
        Me.connProductPackagingSelect4 = Me.dsDefault.GetReadOnlyConnection
        If (maxRows >= 0) Then
            If (startRow = 0) Then
                scmdbuf = ("SELECT TOP " & (maxRows.ToString & "  [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] (NOLOCK) ORDER BY [ProductPackagingID]"))
            Else
                scmdbuf = ("SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] (NOLOCK) WHERE [ProductPackagingID] IN ( SELECT TOP " & (maxRows.ToString & (" [ProductPackagingID]  FROM [ProductPackaging] (NOLOCK) WHERE [ProductPackagingID] NOT IN ( SELECT TOP " & (startRow.ToString & " [ProductPackagingID]  FROM [ProductPackaging] (NOLOCK) ORDER BY [ProductPackagingID]) ORDER BY [ProductPackagingID]) ORDER BY [ProductPackagingID]"))))
            End If
        Else
            scmdbuf = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] (NOLOCK) ORDER BY [ProductPackagingID] "
        End If
        Me.cmProductPackagingSelect4 = connProductPackagingSelect4.GetCommand(scmdbuf, False)
        Me.ProductPackagingSelect4 = cmProductPackagingSelect4.FetchData()
        Me.RcdFound2 = 0
        ScanLoadProductpackaging()
    End Sub

    ''' <summary>
    ''' Moves the reader forward and records the result in HasMoreRows. RcdFound2 is cleared first,
    ''' so it ends at 0 when the data runs out.
    ''' </summary>
    Private Sub ScanNextProductpackaging()
        cmProductPackagingSelect4.HasMoreRows = ProductPackagingSelect4.Read()
        Me.RcdFound2 = 0
        ScanLoadProductpackaging()
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the buffer only when HasMoreRows is set. Otherwise
    ''' RcdFound2 stays at the 0 set by the caller.
    ''' </summary>
    Private Sub ScanLoadProductpackaging()
        Gx_mode = System.Data.StatementType.Select
        If cmProductPackagingSelect4.HasMoreRows Then
            RcdFound2 = 1
            rowProductPackaging("ProductPackagingID") = (Me.dsDefault.Db.GetInt32(ProductPackagingSelect4, 0))
            rowProductPackaging("ProductPackaging") = (Me.dsDefault.Db.GetString(ProductPackagingSelect4, 1))
        End If
    End Sub

    ''' <summary>
    ''' Closes the scan reader and its connection. LoadDataProductpackaging calls it even when no
    ''' row was found.
    ''' </summary>
    Private Sub ScanEndProductpackaging()
        Me.ProductPackagingSelect4.Close()
        Me.dsDefault.CloseConnection(Me.connProductPackagingSelect4)
    End Sub

#Region "AfterConfirm Loop Start Methods"
    Private Sub AfterConfirmProductpackaging()
        ' Gx_mode is the mode set by ReadRowProductpackaging, or Delete when called from Delete.
        OnProductPackagingUpdating(New ProductPackagingEventArgs(rowProductPackaging, Gx_mode))

    End Sub

#End Region

#Region "Create New RowBuffer Methods for All the Active Tables"
    Private Sub CreateNewRowProductpackaging()
        ' A new detached row from the table, so the next scan step cannot overwrite a row already
        ' added.
        rowProductPackaging = ProductPackagingSet.ProductPackaging.NewProductPackagingRow
    End Sub

#End Region

    Private Sub LoadChildProductpackaging(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' The buffer must exist before ScanStart, because ScanStart already loads the first row
        ' into it.
        CreateNewRowProductpackaging()

        Me.ScanStartProductpackaging(startRow, maxRows)
        Me.LoadDataProductpackaging(maxRows)
    End Sub

    ''' <summary>
    ''' Appends scanned rows until the reader ends or maxRows rows were added. rowCount starts at 0
    ''' and only grows, so maxRows -1 never matches and every row loads, while maxRows 0 loads none.
    ''' For example, maxRows 2 over 5 rows appends two. BeginLoadData and EndLoadData suspend
    ''' notifications, index upkeep and constraints during the adds.
    ''' </summary>
    Private Sub LoadDataProductpackaging(ByVal maxRows As Integer)
        ProductPackagingSet.ProductPackaging.BeginLoadData()
        Dim rowCount As Integer = 0
        If (Not (Me.RcdFound2 = 0)) Then
            Me.ScanLoadProductpackaging()
            While ((Not (Me.RcdFound2 = 0)) AndAlso (Not (rowCount = maxRows)))
                rowCount = rowCount + 1

                ' Adds the current buffer, then replaces it before the next read so the added row
                ' keeps its values.
                LoadRowProductpackaging()
                CreateNewRowProductpackaging()
                Me.ScanNextProductpackaging()
            End While
        End If
        Me.ScanEndProductpackaging()
        ProductPackagingSet.ProductPackaging.EndLoadData()
    End Sub


    Private Sub AddRowProductpackaging()
        ' Attaches the buffer row to the ProductPackaging table; after this it can no longer serve
        ' as a fresh buffer.
        ProductPackagingSet.ProductPackaging.AddProductPackagingRow(rowProductPackaging)
    End Sub

    Private Sub OnProductPackagingUpdated(ByVal e As ProductPackagingEventArgs)
        RaiseEvent ProductPackagingUpdated(Me, e)
    End Sub

    Private Sub OnProductPackagingUpdating(ByVal e As ProductPackagingEventArgs)
        RaiseEvent ProductPackagingUpdating(Me, e)
    End Sub

    Protected Sub Cleanup()
        ' Disposes the per-call store that InitializeMembers created.
        dsDefault.Dispose()
    End Sub

    'CODEGEN: Generated code may not be modified.
    Private Sub Initialize()
        ' Resets the per-call fields before each public operation, so nothing left from an earlier
        ' call leaks into this one.
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        RcdFound2 = 0
        _Gxremove = False
        m__ProductPackagingOriginal = New Object
        scmdbuf = ""
        ' A committed or rolled-back transaction has Connection Nothing, so it is replaced with
        ' the one in the thread's named data slot. The result is Nothing when that slot is empty.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub


End Class
