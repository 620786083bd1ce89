' Loads and saves Specials records, with their SpecialsCompany and SpecialsProducts child rows,
' between a typed SpecialsDataSet and SQL Server tables of the same names, through the Deklarit
' DataStore and command wrappers. Each public entry point calls InitializeMembers to build a fresh
' DataStore and reset the shared working fields. It then does its work and calls Cleanup in a
' Finally or Catch block to dispose that store. Reads walk a Specials reader record by record and,
' for each parent loaded, scan its company and product children into the DataSet. Update runs in
' one database transaction: each changed Specials row is checked against the stored row under an
' update lock and written, then its changed child rows are checked against Company and Product and
' written, with Updating and Updated events raised around each row. The working state (current
' rows, found flags, Gx_mode and original-value snapshots) lives in instance fields, so calls on
' the same instance must not overlap.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization
Imports System.Threading
Imports Deklarit.Data
Imports Deklarit.Utils
''' <summary>
''' Data Adapter for SpecialsDataSet
''' </summary>
Public Class SpecialsDataAdapter
    Inherits System.MarshalByRefObject
    Implements System.Data.IDataAdapter
    Implements ISpecialsDataAdapter
#Region "DataSet field"
    ' DataSet 
    Public SpecialsSet As SpecialsDataSet
#End Region 'DataSet field
#Region " Class Member Declarations "
    ''' <summary>
    ''' The current row of each table. The scan, check and write steps read and write these fields
    ''' instead of taking parameters, so the current row must be set in the field before such a step
    ''' runs. CreateNewRow*, ReadRow* and the ProcessNestedLevel loops are the places that set them.
    ''' </summary>
    Public rowSpecialsProducts As SpecialsDataSet.SpecialsProductsRow
    Public rowSpecialsCompany As SpecialsDataSet.SpecialsCompanyRow
    Public rowSpecials As SpecialsDataSet.SpecialsRow
    ''' <summary>
    ''' RcdFound28, RcdFound29 and RcdFound30 are 1 while the Specials, SpecialsProducts and
    ''' SpecialsCompany readers sit on a record, and 0 otherwise. The load loops stop when they fall
    ''' to 0, and FillBySpecialID turns RcdFound28 into its Boolean result.
    ''' </summary>
    Private RcdFound28 As Short
    Private RcdFound29 As Short
    Private RcdFound30 As Short
    ''' <summary>
    ''' SQL text built by ScanStartSpecials; its shape depends on the paging arguments.
    ''' </summary>
    Dim scmdbuf As String
    ''' <summary>
    ''' _Gxremove, _Gxremove26 and _Gxremove23 record whether the current Specials, SpecialsProducts
    ''' and SpecialsCompany row was Deleted when ReadRow* examined it. The callers use them to
    ''' choose the delete path after ReadRow* has replaced the row with a clone.
    ''' </summary>
    Private _Gxremove As Boolean
    Private _Gxremove26 As Boolean
    Private _Gxremove23 As Boolean
    ''' <summary>
    ''' Created anew by InitializeMembers on each public call and disposed by Cleanup, so it is only
    ''' usable between those two calls.
    ''' </summary>
    Private dsDefault As Deklarit.Data.DataStore
    Dim resourceManager As System.Resources.ResourceManager
    ' connections
    Private connSpecialsSelect1 As ReadOnlyConnection
    Private cmSpecialsSelect1 As ReadOnlyCommand
    Private SpecialsSelect1 As System.Data.IDataReader
    ''' <summary>
    ''' Read-write connection of Update; every UPDLOCK check, INSERT, UPDATE and DELETE goes through
    ''' it, so they all share the transaction begun in Update.
    ''' </summary>
    Private connDefault As ReadWriteConnection
    Private connSpecialsProductsSelect2 As ReadOnlyConnection
    Private cmSpecialsProductsSelect2 As ReadOnlyCommand
    Private SpecialsProductsSelect2 As System.Data.IDataReader
    Private connSpecialsCompanySelect2 As ReadOnlyConnection
    Private cmSpecialsCompanySelect2 As ReadOnlyCommand
    Private SpecialsCompanySelect2 As System.Data.IDataReader
    Private connSpecialsSelect4 As ReadOnlyConnection
    Private cmSpecialsSelect4 As ReadOnlyCommand
    Private SpecialsSelect4 As System.Data.IDataReader
    ''' <summary>
    ''' Statement type of the row being processed. The Updating events receive it, and the
    ''' CheckOptimisticConcurrency* methods skip their check when it is Insert. The sMode fields
    ''' below hold saved copies while steps that overwrite it run.
    ''' </summary>
    Dim Gx_mode As System.Data.StatementType
    Dim sMode29 As System.Data.StatementType
    Dim sMode30 As System.Data.StatementType
    Dim sMode28 As System.Data.StatementType
    ''' <summary>
    ''' Values a row had when it was read from the database, taken by ReadRowSpecials and
    ''' ReadRowSpecialsproducts. The concurrency checks compare them with the stored row to detect
    ''' changes saved by others since the read. Initialize resets them to bare Objects.
    ''' </summary>
    Dim m__SpecialPriceOriginal As Object
    Dim m__SpecialDescriptionOriginal As Object
    Dim m__SpecialStartDateOriginal As Object
    Dim m__SpecialEndDateOriginal As Object
    Dim m__SpecialAllLevelsOriginal As Object
    Dim m__SpecialActiveOriginal As Object
#End Region 'Class Member Declarations
    ''' <summary>
    ''' Holds no state of its own; the DataStore and working DataSet are only built when a Fill or
    ''' Update method calls InitializeMembers.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub 'New
#Region " Class Methods "
    ''' <summary>
    ''' Resets the per-call state. It replaces SpecialsSet with an empty DataSet, which each caller
    ''' then overwrites with its own argument, runs Initialize, and creates a DataStore with a SQL
    ''' Server handler on Configuration.ConnectionString.
    ''' </summary>
    Private Sub InitializeMembers()
        Me.SpecialsSet = New SpecialsDataSet
        Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
    End Sub 'InitializeMembers
    ''' <summary>
    ''' Transaction the adapter joins. Update hands it to GetReadWriteConnection; when it is Nothing
    ''' or has no connection, Initialize takes one from the thread's named data slot.
    ''' </summary>
    Public daCurrentTransaction As System.Data.IDbTransaction
    '''<summary>
    '''Property for the transaction in which the DataAdapter takes part. (BL-306) 
    '''</summary>
    Public Property Transaction() As System.Data.IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As System.Data.IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter discards its value, so this property always reads back as Passthrough; the
    ''' adapter maps columns in its own code.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
            'Do nothing
        End Set
    End Property
    ''' <summary>
    ''' Like MissingMappingAction, fixed: assignments are dropped and Ignore is always returned.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
            'Do nothing
        End Set
    End Property
    ''' <summary>
    ''' Returns a new, empty collection on every read, so mappings added to it are not kept and have
    ''' no effect on Fill or Update.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim _TableMappings As New System.Data.Common.DataTableMappingCollection
            Return _TableMappings
        End Get
    End Property
    ''' <summary> 
    ''' Returns the tables of the given DataSet.
    ''' </summary>
    Public Overridable Function FillSchema (ByVal DataSet As System.Data.DataSet, _
    ByVal SchemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        ' Does not touch the database and ignores SchemaType: it copies the DataSet's existing
        ' tables into an array sized to the table count, so a DataSet with no tables gives an
        ' empty array.
        Dim tables(DataSet.Tables.Count - 1) As System.Data.DataTable
        DataSet.Tables.CopyTo(tables, 0)
        Return tables
    End Function
    ''' <summary>
    ''' Fills a given existing DataSet with data from Specials.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As SpecialsDataSet, _
    ByVal dataRecord As IDataRecord) As Integer
        ' Takes the key from the record's SpecialID column and delegates to the key overload; CInt
        ' throws if the value is DBNull or cannot be converted.
        Return Fill(dataSet, CInt(dataRecord("SpecialID")))
    End Function
    ''' <summary>
    ''' Fills a given existing DataSet with data from Specials.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As SpecialsDataSet, _
    ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CInt(dataRecord("SpecialID")))
    End Function
    ''' <summary>
    ''' Fills a given existing DataSet with the Specials row of the given key. Returns whether it was found.
    ''' </summary>
    Public Overridable Function FillBySpecialID(ByVal dataSet As SpecialsDataSet, _
        ByVal specialID As Integer) As Boolean Implements ISpecialsDataAdapter.FillBySpecialID
        ' The new row is not added to the table yet; it only carries the key into GetByPrimaryKey.
        ' LoadTableSpecials adds it only when a record is found, so a missing key leaves no extra
        ' row in the DataSet.
        InitializeMembers()
        SpecialsSet = dataSet
        rowSpecials = SpecialsSet.Specials.NewSpecialsRow
        rowSpecials.SpecialID = specialID
        Try
            LoadTableSpecials()
            ' AcceptChanges marks the loaded rows Unchanged, so passing the same DataSet to Update
            ' later does not send them back as inserts.
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        ' GetByPrimaryKey set RcdFound28 before Cleanup ran, and Cleanup does not reset it, so it
        ' still reflects the lookup here.
        If RcdFound28 = 0 Then
            Return False
        Else
            Return True
        End If
    End Function 'FillBySpecialID
    ''' <summary>
    ''' Fills a given existing DataSet with data from Specials.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As SpecialsDataSet, _
        ByVal specialID As Integer) As Integer Implements ISpecialsDataAdapter.Fill
        Dim result As Boolean
        Dim find_result0 As Boolean
        ' Unlike FillBySpecialID, a missing key here becomes SpecialsNotFoundException, whose
        ' message is the inex resource string formatted with the table name. When no exception is
        ' thrown the method returns 0.
        find_result0 = FillBySpecialID(dataSet, specialID)
        result = find_result0
        If Not result Then
            Throw New SpecialsNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Specials"))
        End If
        Return 0
    End Function 'Fill 
    ''' <param name="dataSet"> Instance of DataSet subclass (e.g. CountryDataSet) to be populated with RelatedDataSets</param>
    Public Overridable Function Fill(ByVal dataSet As SpecialsDataSet) As Integer Implements ISpecialsDataAdapter.Fill
        ' Once GetFillParameters has created the parameter array, the first parameter's value is
        ' parsed as a SpecialID and only that record is loaded, so the caller must set that value
        ' beforehand. Otherwise all Specials rows are loaded, because maxRows -1 removes the limit
        ' in ScanStartSpecials and LoadDataSpecials.
        If Not (Me.fillDataParameters Is Nothing) Then
            Fill(dataSet, Integer.Parse(Me.fillDataParameters(0).Value.ToString()))
        Else
            Try
                InitializeMembers()
                SpecialsSet = dataSet
                ' Load child Rows
                LoadChildSpecials(0, -1)
                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
        End If
        Return 0
    End Function 'Fill
    ''' <param name="dataSet">DataSet object to be filled.</param>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, ISpecialsDataAdapter.Fill
        ' A SpecialsDataSet is filled in place. Any other DataSet is filled indirectly: a new
        ' SpecialsDataSet is loaded and then merged in, so the caller's DataSet receives the
        ' Specials tables through Merge.
        Me.SpecialsSet = TryCast(dataSet, SpecialsDataSet)
        If Not Me.SpecialsSet Is Nothing Then
            Return Fill(Me.SpecialsSet)
        Else
            Me.SpecialsSet = New SpecialsDataSet
            Fill(Me.SpecialsSet)
            dataSet.Merge(SpecialsSet)
            Return 0
        End If
    End Function 'Fill
    ''' <param name="dataSet"> Instance of DataSet subclass (e.g. CountryDataSet) to be populated with RelatedDataSets</param>
    Public Overridable Function FillPage(ByVal dataSet As SpecialsDataSet, ByVal startRow As Integer, _
        ByVal maxRows As Integer) As Integer Implements ISpecialsDataAdapter.FillPage
        ' Pages in SpecialID order: startRow records are skipped and at most maxRows are loaded,
        ' each with its child rows; ScanStartSpecials builds the paging SQL.
        InitializeMembers()
        SpecialsSet = dataSet
        Try
            ' Load child Rows
            LoadChildSpecials(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Cleanup()
        End Try
        Return 0
    End Function 'FillPage
    '''<summary>
    '''Returns the number of records in the Specials table.
    '''</summary>
    Public Overridable Function GetRecordCount() As Integer Implements ISpecialsDataAdapter.GetRecordCount
        ' Builds its own DataStore just for the count and disposes it when the count has been
        ' read.
        InitializeMembers()
        Try
            Return (GetInternalRecordCount())
        Finally
            Cleanup()
        End Try
    End Function 'GetRecordCount
    Private Function GetInternalRecordCount() As Integer
        connSpecialsSelect1 = dsDefault.GetReadOnlyConnection
        ' The NOLOCK table hint reads without taking shared locks, so the count can include rows
        ' written by transactions that have not yet committed.
        cmSpecialsSelect1 = connSpecialsSelect1.GetCommand("SELECT COUNT(*) " &
        "FROM [Specials] (NOLOCK) ", False)
        SpecialsSelect1 = cmSpecialsSelect1.FetchData
        Dim _RecordCount As Integer
        Try
            ' The column is read right after FetchData without a Read call, so FetchData is relied
            ' on to leave the reader on its first row. A DBNull result counts as 0.
            If SpecialsSelect1.IsDBNull(0) Then
                _RecordCount = 0
            Else
                _RecordCount = SpecialsSelect1.GetInt32(0)
            End If
        Finally
            ' Reader and connection are released in Finally, so a failed read still gives the
            ' connection back.
            SpecialsSelect1.Close()
            dsDefault.CloseConnection(connSpecialsSelect1)
        End Try
        Return _RecordCount
    End Function 'GetInternalRecordCount
    ' Fill Parameters
    Public fillDataParameters() As SqlParameter
    ''' <summary>
    ''' Creates the SpecialID parameter on the first call and returns the same array afterwards. It
    ''' starts with no value, and from then on Fill(SpecialsDataSet) loads only the single record
    ''' named by it.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If (Me.fillDataParameters Is Nothing) Then
            Dim parameterSpecialID As SqlParameter = New SqlParameter("SpecialID", SqlDbType.Int)
            Me.fillDataParameters = New SqlParameter() {parameterSpecialID}
        End If
        Return Me.fillDataParameters
    End Function 'GetFillParameters 
#End Region ' Class Methods
#Region " Data Access Methods "
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update, ISpecialsDataAdapter.Update
        ' Until the Try below, a failure to get the connection, or a CType failure on a DataSet
        ' that is not a SpecialsDataSet, disposes the store and rethrows. A Nothing DataSet
        ' converts to Nothing and reaches the ArgumentException branch instead.
        InitializeMembers()
        Try
            Me.connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
            Me.SpecialsSet = CType(dataSet, SpecialsDataSet)
        Catch
            Cleanup()
            Throw
        End Try
        If Not (Me.SpecialsSet Is Nothing) Then
            Try
                Me.connDefault.BeginTransaction()
                ' Only changed parent rows are visited. Child rows are written from
                ' InsertSpecials, UpdateSpecials and Delete, so a child change is sent only when
                ' its parent Specials row is changed as well.
                For Each myRow As SpecialsDataSet.SpecialsRow In Me.SpecialsSet.Specials
                    rowSpecials = myRow
                    If Deklarit.Data.Helpers.IsRowChanged(rowSpecials) Then
                        ' ReadRowSpecials must run first: it sets Gx_mode, the snapshots and
                        ' _Gxremove, which the branches below depend on.
                        ReadRowSpecials()
                        If rowSpecials.RowState = DataRowState.Added Then
                            InsertSpecials()
                        Else
                            If _Gxremove Then
                                Delete()
                            Else
                                UpdateSpecials()
                            End If
                        End If
                    End If
                Next
                ' AcceptChanges runs only after every row has been written and committed. When an
                ' exception skips it, the rows keep their pending state, so the same DataSet can be
                ' passed to Update again after the rollback.
                Me.connDefault.Commit()
                dataSet.AcceptChanges()
            Catch e As Exception
                ' Rollback undoes every write of this call, including child rows already written,
                ' and the exception goes on to the caller; Cleanup still disposes the store.
                Me.connDefault.Rollback()
                Throw
            Finally
                Cleanup()
            End Try
        Else
            Cleanup()
            ' Reached when the argument is Nothing; the store is disposed before the exception is
            ' thrown.
            Throw New ArgumentException(resourceManager.GetString("nulldset"))
        End If
        Return 0
    End Function
#Region "Specialsproducts"
    Private Sub LoadRowSpecialsproducts()
        AddRowSpecialsproducts()
    End Sub
    Private Sub ReadRowSpecialsproducts()
        ' Snapshots SpecialPrice for the concurrency check. In ADO.NET a row in the Added state
        ' has no Original version, so its current value is taken instead; that snapshot is never
        ' compared, because the check skips inserts.
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowSpecialsProducts.RowState)
        If rowSpecialsProducts.RowState <> DataRowState.Added Then
            ' SpecialPrice
            m__SpecialPriceOriginal = rowSpecialsProducts("SpecialPrice", DataRowVersion.Original)
        Else
            m__SpecialPriceOriginal = rowSpecialsProducts("SpecialPrice")
        End If
        ' Reading current values of a Deleted row throws, so the row is swapped for the copy
        ' returned by CloneOriginalDataRow, and the delete path reads its keys from that copy.
        _Gxremove26 = rowSpecialsProducts.RowState = DataRowState.Deleted
        If _Gxremove26 Then
            rowSpecialsProducts = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowSpecialsProducts), SpecialsDataSet.SpecialsProductsRow)
        End If
    End Sub
    Private Sub CheckExtendedTableSpecialsproducts()
        Dim r As System.Data.IDataReader
        Dim cmd As ReadOnlyCommand
        Dim conn As ReadOnlyConnection
        ' Checks the ProductID reference against Product and refreshes the row's ProductPLUCode
        ' and ProductDescription from it, on a separate read-only connection rather than the
        ' Update transaction. With no matching Product, the reader and connection are closed
        ' before ProductForeignKeyNotFoundException is thrown, which makes Update roll back.
        conn = dsDefault.GetReadOnlyConnection
        cmd = conn.GetCommand("SELECT [ProductPLUCode], [ProductDescription] " &
                    "FROM [Product] (NOLOCK) " &
                    "WHERE [ProductID] = @ProductID ", False)
        ' The parameter list is built only when the command comes back without parameters, so a
        ' command that already has them is reused with fresh values; every command below follows
        ' this pattern.
        If cmd.IDbCommand.Parameters.Count = 0 Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
        End If
        cmd.SetParameter(0, rowSpecialsProducts("ProductID"))
        r = cmd.FetchData
        If cmd.HasMoreRows Then
            rowSpecialsProducts("ProductPLUCode") = dsDefault.Db.GetString(r, 0)
            rowSpecialsProducts("ProductDescription") = dsDefault.Db.GetString(r, 1)
            r.Close()
        Else
            r.Close()
            dsDefault.CloseConnection(conn)
            Throw New ProductForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Product"))
        End If
        dsDefault.CloseConnection(conn)
    End Sub
    Private Sub CheckOptimisticConcurrencySpecialsproducts()
        ' Inserts have no stored row to compare against, so they skip this check.
        If Gx_mode <> System.Data.StatementType.Insert Then
            Dim cmd As ReadWriteCommand
            Dim R2 As System.Data.IDataReader
            ' UPDLOCK takes an update lock on the stored row inside the Update transaction and
            ' holds it to the end of that transaction, so other writers cannot change the row
            ' between this check and the write that follows.
            cmd = connDefault.GetCommand("SELECT [SpecialID], [SpecialPrice], [ProductID] " &
                                         "FROM [SpecialsProducts] (UPDLOCK) " &
                                         "WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID " _
                                         , False)
            If cmd.IDbCommand.Parameters.Count = 0 Then
                cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
                cmd.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
            End If
            cmd.SetParameter(0, rowSpecialsProducts("SpecialID"))
            cmd.SetParameter(1, rowSpecialsProducts("ProductID"))
            R2 = cmd.FetchData
            ' A lock conflict reported by cmd.Locked raises SpecialsProductsDataLockedException
            ' before any values are compared.
            If cmd.Locked Then
                R2.Close()
                Throw New SpecialsProductsDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "SpecialsProducts"))
            End If
            ' Passes only if the row still exists and its stored SpecialPrice equals the snapshot.
            ' Example: the row was read at 12.50 and another user saved 11.00; the stored 11.00
            ' does not equal the boxed 12.50, so SpecialsProductsDataChangedException is thrown
            ' and Update rolls back. A stored row that was deleted fails the HasMoreRows test the
            ' same way.
            If (cmd.HasMoreRows) AndAlso (m__SpecialPriceOriginal.Equals(dsDefault.Db.GetDecimal(R2, 1))) Then
            Else
                R2.Close()
                Throw New SpecialsProductsDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "SpecialsProducts"))
            End If
            R2.Close()
        End If
    End Sub
    Private Sub InsertSpecialsproducts()
        ' The order matters. The foreign-key check fills the product columns, the concurrency
        ' check does nothing for an insert, and the Updating event fires before the INSERT, so a
        ' handler that throws stops the write.
        CheckExtendedTableSpecialsproducts()
        CheckOptimisticConcurrencySpecialsproducts()
        AfterConfirmSpecialsproducts()
        Dim cmd As ReadWriteCommand
        cmd = connDefault.GetCommand("INSERT INTO [SpecialsProducts] ([SpecialID], [SpecialPrice], [ProductID]) " &
        "VALUES (@SpecialID, @SpecialPrice, @ProductID)", _
        False)
        If (cmd.IDbCommand.Parameters.Count = 0) Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialPrice", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
        End If
        cmd.SetParameter(0, rowSpecialsProducts("SpecialID"))
        cmd.SetParameter(1, rowSpecialsProducts("SpecialPrice"))
        cmd.SetParameter(2, rowSpecialsProducts("ProductID"))
        cmd.ExecuteStmt()
        ' A duplicate (SpecialID, ProductID) pair is reported through cmd.DupKey and turned into
        ' SpecialsProductsDuplicateKeyException, which rolls back the whole Update.
        If cmd.DupKey Then
            Throw New SpecialsProductsDuplicateKeyException(resourceManager.GetString("noupdate"))
        End If
        ' Updated fires after the statement ran but while the transaction is still open, so a
        ' later failure in the same Update can still undo this row.
        OnSpecialsProductsUpdated(New SpecialsProductsEventArgs(rowSpecialsProducts, System.Data.StatementType.Insert))
        EndLevelSpecialsproducts()
    End Sub
    Private Sub UpdateSpecialsproducts()
        ' Same checks as the insert, but the concurrency check now runs because the caller set
        ' Gx_mode to Update. Only SpecialPrice is changed; the two key columns select the row.
        CheckExtendedTableSpecialsproducts()
        CheckOptimisticConcurrencySpecialsproducts()
        AfterConfirmSpecialsproducts()
        Dim cmd As ReadWriteCommand
        cmd = connDefault.GetCommand("UPDATE [SpecialsProducts] " &
        "SET [SpecialPrice]=@SpecialPrice " &
         " WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID", _
        False)
        If (cmd.IDbCommand.Parameters.Count = 0) Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialPrice", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
        End If
        cmd.SetParameter(0, rowSpecialsProducts("SpecialPrice"))
        cmd.SetParameter(1, rowSpecialsProducts("SpecialID"))
        cmd.SetParameter(2, rowSpecialsProducts("ProductID"))
        cmd.ExecuteStmt()
        OnSpecialsProductsUpdated(New SpecialsProductsEventArgs(rowSpecialsProducts, System.Data.StatementType.Update))
        EndLevelSpecialsproducts()
    End Sub
    Private Sub DeleteSpecialsproducts()
        ' Gx_mode is set first, so the concurrency check runs and the Updating event reports a
        ' delete. No foreign-key check is made on this path; OnDeleteControlsSpecialsproducts only
        ' refreshes the product columns when the product still exists.
        Gx_mode = System.Data.StatementType.Delete
        CheckOptimisticConcurrencySpecialsproducts()
        OnDeleteControlsSpecialsproducts()
        AfterConfirmSpecialsproducts()
        Dim cmd As ReadWriteCommand
        cmd = connDefault.GetCommand("DELETE FROM [SpecialsProducts] " &
         " WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID", _
        False)
        If Not (cmd.IDbCommand.Parameters.Count = 0) Then
        Else
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
        End If
        cmd.ErrorMask = Deklarit.Data.ErrorMask.NotFound
        cmd.SetParameter(0, rowSpecialsProducts("SpecialID"))
        cmd.SetParameter(1, rowSpecialsProducts("ProductID"))
        cmd.ExecuteStmt()
        OnSpecialsProductsUpdated(New SpecialsProductsEventArgs(rowSpecialsProducts, System.Data.StatementType.Delete))
        ' On this path rowSpecialsProducts holds the clone that ReadRowSpecialsproducts put there,
        ' so Delete is called on that row.
        rowSpecialsProducts.Delete()
        ' Gx_mode is saved in sMode29, forced to Delete for EndLevelSpecialsproducts, then
        ' restored, so the caller finds the mode it had before.
        sMode29 = Gx_mode
        Gx_mode = System.Data.StatementType.Delete
        EndLevelSpecialsproducts()
        Gx_mode = sMode29
    End Sub
    Private Sub OnDeleteControlsSpecialsproducts()
        Dim r As System.Data.IDataReader
        Dim cmd As ReadOnlyCommand
        Dim conn As ReadOnlyConnection
        ' Same lookup as CheckExtendedTableSpecialsproducts, but a missing Product is not an error
        ' here; the product columns just keep their values.
        conn = dsDefault.GetReadOnlyConnection
        cmd = conn.GetCommand("SELECT [ProductPLUCode], [ProductDescription] " &
                    "FROM [Product] (NOLOCK) " &
                    "WHERE [ProductID] = @ProductID ", False)
        If cmd.IDbCommand.Parameters.Count = 0 Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
        End If
        cmd.SetParameter(0, rowSpecialsProducts("ProductID"))
        r = cmd.FetchData
        If cmd.HasMoreRows Then
            rowSpecialsProducts("ProductPLUCode") = dsDefault.Db.GetString(r, 0)
            rowSpecialsProducts("ProductDescription") = dsDefault.Db.GetString(r, 1)
        End If
        r.Close()
        dsDefault.CloseConnection(conn)
    End Sub
    Private Sub EndLevelSpecialsproducts()
        If Gx_mode <> System.Data.StatementType.Insert Then
        End If
    End Sub
    Private Sub ScanStartSpecialsproducts()
        ' Starts the scan of one special's product rows, joined to Product for the PLU code and
        ' description. The INNER JOIN leaves out any SpecialsProducts record whose product no
        ' longer exists, and rows come in ProductID order. The parent key is read from
        ' rowSpecialsProducts, which CreateNewRowSpecialsproducts has stamped with the parent's
        ' SpecialID.
        connSpecialsProductsSelect2 = dsDefault.GetReadOnlyConnection
        cmSpecialsProductsSelect2 = connSpecialsProductsSelect2.GetCommand("SELECT T1.[SpecialID], T2.[ProductPLUCode], " &
                                                    "T2.[ProductDescription], T1.[SpecialPrice], " &
                                                    "T1.[ProductID]" &
                                       " FROM ([SpecialsProducts] T1 (NOLOCK) INNER JOIN [Product] T2" &
                                               " (NOLOCK) ON T2.[ProductID] = T1.[ProductID])" &
                                             " WHERE T1.[SpecialID] = @SpecialID" &
                                             " ORDER BY T1.[SpecialID], T1.[ProductID] " _
                        , False)
        If cmSpecialsProductsSelect2.IDbCommand.Parameters.Count = 0 Then
            cmSpecialsProductsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
        End If
        cmSpecialsProductsSelect2.SetParameter(0, rowSpecialsProducts("SpecialID"))
        SpecialsProductsSelect2 = cmSpecialsProductsSelect2.FetchData()
        ' RcdFound29 is cleared, then set to 1 again by ScanLoadSpecialsproducts if FetchData left
        ' the reader on a record.
        RcdFound29 = 0
        ScanLoadSpecialsproducts()
    End Sub
    Private Sub ScanNextSpecialsproducts()
        ' The result of Read is stored in HasMoreRows, which ScanLoadSpecialsproducts tests to see
        ' whether a record is there.
        cmSpecialsProductsSelect2.HasMoreRows = SpecialsProductsSelect2.Read()
        RcdFound29 = 0
        ScanLoadSpecialsproducts()
    End Sub
    Private Sub SkipNextSpecialsproducts()
        ' Advances without copying any values into the row; only RcdFound29 is updated.
        cmSpecialsProductsSelect2.HasMoreRows = SpecialsProductsSelect2.Read()
        RcdFound29 = 0
        If (cmSpecialsProductsSelect2.HasMoreRows) Then
            RcdFound29 = 1
        End If
    End Sub
    Private Sub ScanLoadSpecialsproducts()
        ' Copies the current record into rowSpecialsProducts by position in the SELECT list: 1 PLU
        ' code, 2 description, 3 price, 4 ProductID. Column 0, SpecialID, is not copied because
        ' the row already holds it.
        Gx_mode = System.Data.StatementType.Select
        If cmSpecialsProductsSelect2.HasMoreRows Then
            RcdFound29 = 1
            rowSpecialsProducts("ProductPLUCode") = dsDefault.Db.GetString(SpecialsProductsSelect2, 1)
            rowSpecialsProducts("ProductDescription") = dsDefault.Db.GetString(SpecialsProductsSelect2, 2)
            rowSpecialsProducts("SpecialPrice") = dsDefault.Db.GetDecimal(SpecialsProductsSelect2, 3)
            rowSpecialsProducts("ProductID") = dsDefault.Db.GetInt32(SpecialsProductsSelect2, 4)
            rowSpecialsProducts("ProductPLUCode") = dsDefault.Db.GetString(SpecialsProductsSelect2, 1)
            rowSpecialsProducts("ProductDescription") = dsDefault.Db.GetString(SpecialsProductsSelect2, 2)
        End If
    End Sub
    Private Sub ScanEndSpecialsproducts()
        ' The reader is closed before its connection is released; each ScanStart call needs this
        ' matching call.
        SpecialsProductsSelect2.Close()
        dsDefault.CloseConnection(connSpecialsProductsSelect2)
    End Sub
    Private Sub AfterConfirmSpecialsproducts()
        ' Raised after the checks and before the row's SQL statement, carrying the current
        ' Gx_mode.
        OnSpecialsProductsUpdating(New SpecialsProductsEventArgs(rowSpecialsProducts, Gx_mode))
    End Sub
    Private Sub AddRowSpecialsproducts()
        SpecialsSet.SpecialsProducts.AddSpecialsProductsRow(rowSpecialsProducts)
    End Sub
#End Region
#Region "Specialscompany"
    Private Sub LoadRowSpecialscompany()
        AddRowSpecialscompany()
    End Sub
    Private Sub ReadRowSpecialscompany()
        ' Company rows have no non-key columns to snapshot, so only Gx_mode and the delete flag
        ' are set.
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowSpecialsCompany.RowState)
        If rowSpecialsCompany.RowState <> DataRowState.Added Then
            ' Nothing to read
        Else
        End If
        ' As for products, the flag is taken before a Deleted row is swapped for its clone, whose
        ' keys the delete path then reads.
        _Gxremove23 = rowSpecialsCompany.RowState = DataRowState.Deleted
        If _Gxremove23 Then
            rowSpecialsCompany = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowSpecialsCompany), SpecialsDataSet.SpecialsCompanyRow)
        End If
    End Sub
    Private Sub CheckExtendedTableSpecialscompany()
        Dim r As System.Data.IDataReader
        Dim cmd As ReadOnlyCommand
        Dim conn As ReadOnlyConnection
        ' Same reference check as for products, against Company: fills CompanyName, or closes the
        ' reader and connection and throws CompanyForeignKeyNotFoundException when no Company
        ' matches.
        conn = dsDefault.GetReadOnlyConnection
        cmd = conn.GetCommand("SELECT [CompanyName] " &
                    "FROM [Company] (NOLOCK) " &
                    "WHERE [CompanyID] = @CompanyID ", False)
        If cmd.IDbCommand.Parameters.Count = 0 Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
        End If
        cmd.SetParameter(0, rowSpecialsCompany("CompanyID"))
        r = cmd.FetchData
        If cmd.HasMoreRows Then
            rowSpecialsCompany("CompanyName") = dsDefault.Db.GetString(r, 0)
            r.Close()
        Else
            r.Close()
            dsDefault.CloseConnection(conn)
            Throw New CompanyForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Company"))
        End If
        dsDefault.CloseConnection(conn)
    End Sub
    Private Sub CheckOptimisticConcurrencySpecialscompany()
        If Gx_mode <> System.Data.StatementType.Insert Then
            Dim cmd As ReadWriteCommand
            Dim R2 As System.Data.IDataReader
            cmd = connDefault.GetCommand("SELECT [SpecialID], [CompanyID] " &
                                         "FROM [SpecialsCompany] (UPDLOCK) " &
                                         "WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID " _
                                         , False)
            If cmd.IDbCommand.Parameters.Count = 0 Then
                cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
                cmd.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
            End If
            cmd.SetParameter(0, rowSpecialsCompany("SpecialID"))
            cmd.SetParameter(1, rowSpecialsCompany("CompanyID"))
            R2 = cmd.FetchData
            If cmd.Locked Then
                R2.Close()
                Throw New SpecialsCompanyDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "SpecialsCompany"))
            End If
            ' The comparison is by existence only, since the stored pair has no other columns: a
            ' row still present counts as unchanged, and a missing one raises
            ' SpecialsCompanyDataChangedException.
            If (cmd.HasMoreRows) Then
            Else
                R2.Close()
                Throw New SpecialsCompanyDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "SpecialsCompany"))
            End If
            R2.Close()
        End If
    End Sub
    Private Sub InsertSpecialscompany()
        CheckExtendedTableSpecialscompany()
        CheckOptimisticConcurrencySpecialscompany()
        AfterConfirmSpecialscompany()
        Dim cmd As ReadWriteCommand
        cmd = connDefault.GetCommand("INSERT INTO [SpecialsCompany] ([SpecialID], [CompanyID]) " &
        "VALUES (@SpecialID, @CompanyID)", _
        False)
        If (cmd.IDbCommand.Parameters.Count = 0) Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
        End If
        cmd.SetParameter(0, rowSpecialsCompany("SpecialID"))
        cmd.SetParameter(1, rowSpecialsCompany("CompanyID"))
        cmd.ExecuteStmt()
        ' A duplicate (SpecialID, CompanyID) pair ends in SpecialsCompanyDuplicateKeyException and
        ' a rollback of the whole Update.
        If cmd.DupKey Then
            Throw New SpecialsCompanyDuplicateKeyException(resourceManager.GetString("noupdate"))
        End If
        OnSpecialsCompanyUpdated(New SpecialsCompanyEventArgs(rowSpecialsCompany, System.Data.StatementType.Insert))
        EndLevelSpecialscompany()
    End Sub
    Private Sub UpdateSpecialscompany()
        ' No UPDATE statement is sent: both columns of SpecialsCompany are its key, so this path
        ' only runs the checks and raises the two events.
        CheckExtendedTableSpecialscompany()
        CheckOptimisticConcurrencySpecialscompany()
        AfterConfirmSpecialscompany()
        OnSpecialsCompanyUpdated(New SpecialsCompanyEventArgs(rowSpecialsCompany, System.Data.StatementType.Update))
        EndLevelSpecialscompany()
    End Sub
    Private Sub DeleteSpecialscompany()
        ' Same order as for products: lock and check the stored pair, refresh CompanyName, raise
        ' Updating, then DELETE.
        Gx_mode = System.Data.StatementType.Delete
        CheckOptimisticConcurrencySpecialscompany()
        OnDeleteControlsSpecialscompany()
        AfterConfirmSpecialscompany()
        Dim cmd As ReadWriteCommand
        cmd = connDefault.GetCommand("DELETE FROM [SpecialsCompany] " &
         " WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID", _
        False)
        If Not (cmd.IDbCommand.Parameters.Count = 0) Then
        Else
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
        End If
        cmd.ErrorMask = Deklarit.Data.ErrorMask.NotFound
        cmd.SetParameter(0, rowSpecialsCompany("SpecialID"))
        cmd.SetParameter(1, rowSpecialsCompany("CompanyID"))
        cmd.ExecuteStmt()
        OnSpecialsCompanyUpdated(New SpecialsCompanyEventArgs(rowSpecialsCompany, System.Data.StatementType.Delete))
        rowSpecialsCompany.Delete()
        ' Gx_mode is saved in sMode30 around EndLevelSpecialscompany and restored for the caller.
        sMode30 = Gx_mode
        Gx_mode = System.Data.StatementType.Delete
        EndLevelSpecialscompany()
        Gx_mode = sMode30
    End Sub
    Private Sub OnDeleteControlsSpecialscompany()
        Dim r As System.Data.IDataReader
        Dim cmd As ReadOnlyCommand
        Dim conn As ReadOnlyConnection
        conn = dsDefault.GetReadOnlyConnection
        cmd = conn.GetCommand("SELECT [CompanyName] " &
                    "FROM [Company] (NOLOCK) " &
                    "WHERE [CompanyID] = @CompanyID ", False)
        If cmd.IDbCommand.Parameters.Count = 0 Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
        End If
        cmd.SetParameter(0, rowSpecialsCompany("CompanyID"))
        r = cmd.FetchData
        If cmd.HasMoreRows Then
            rowSpecialsCompany("CompanyName") = dsDefault.Db.GetString(r, 0)
        End If
        r.Close()
        dsDefault.CloseConnection(conn)
    End Sub
    Private Sub EndLevelSpecialscompany()
        If Gx_mode <> System.Data.StatementType.Insert Then
        End If
    End Sub
    Private Sub ScanStartSpecialscompany()
        ' Loads one special's company links joined to Company for the name; links to missing
        ' companies are left out by the INNER JOIN, and rows come in CompanyID order.
        connSpecialsCompanySelect2 = dsDefault.GetReadOnlyConnection
        cmSpecialsCompanySelect2 = connSpecialsCompanySelect2.GetCommand("SELECT T1.[SpecialID], T2.[CompanyName], " &
                                                    "T1.[CompanyID]" &
                                       " FROM ([SpecialsCompany] T1 (NOLOCK) INNER JOIN [Company] T2" &
                                               " (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID])" &
                                             " WHERE T1.[SpecialID] = @SpecialID" &
                                             " ORDER BY T1.[SpecialID], T1.[CompanyID] " _
                        , False)
        If cmSpecialsCompanySelect2.IDbCommand.Parameters.Count = 0 Then
            cmSpecialsCompanySelect2.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
        End If
        cmSpecialsCompanySelect2.SetParameter(0, rowSpecialsCompany("SpecialID"))
        SpecialsCompanySelect2 = cmSpecialsCompanySelect2.FetchData()
        RcdFound30 = 0
        ScanLoadSpecialscompany()
    End Sub
    Private Sub ScanNextSpecialscompany()
        cmSpecialsCompanySelect2.HasMoreRows = SpecialsCompanySelect2.Read()
        RcdFound30 = 0
        ScanLoadSpecialscompany()
    End Sub
    Private Sub SkipNextSpecialscompany()
        cmSpecialsCompanySelect2.HasMoreRows = SpecialsCompanySelect2.Read()
        RcdFound30 = 0
        If (cmSpecialsCompanySelect2.HasMoreRows) Then
            RcdFound30 = 1
        End If
    End Sub
    Private Sub ScanLoadSpecialscompany()
        ' Column positions in the SELECT list: 1 CompanyName, 2 CompanyID.
        Gx_mode = System.Data.StatementType.Select
        If cmSpecialsCompanySelect2.HasMoreRows Then
            RcdFound30 = 1
            rowSpecialsCompany("CompanyName") = dsDefault.Db.GetString(SpecialsCompanySelect2, 1)
            rowSpecialsCompany("CompanyID") = dsDefault.Db.GetInt32(SpecialsCompanySelect2, 2)
            rowSpecialsCompany("CompanyName") = dsDefault.Db.GetString(SpecialsCompanySelect2, 1)
        End If
    End Sub
    Private Sub ScanEndSpecialscompany()
        SpecialsCompanySelect2.Close()
        dsDefault.CloseConnection(connSpecialsCompanySelect2)
    End Sub
    Private Sub AfterConfirmSpecialscompany()
        OnSpecialsCompanyUpdating(New SpecialsCompanyEventArgs(rowSpecialsCompany, Gx_mode))
    End Sub
    Private Sub AddRowSpecialscompany()
        SpecialsSet.SpecialsCompany.AddSpecialsCompanyRow(rowSpecialsCompany)
    End Sub
#End Region
#Region "Specials"
    ''' <summary>
    ''' Adds the parent row, and loads its children, only when GetByPrimaryKey found it, so the
    ''' child scans always use a key that exists in Specials.
    ''' </summary>
    Private Sub LoadTableSpecials()
        GetByPrimaryKey()
        If (RcdFound28 = 1) Then
            AddRowSpecials()
            LoadChildSpecialscompany()
            LoadChildSpecialsproducts()
        End If
    End Sub
    ''' <summary>
    ''' Used by the multi-row load. The parent must be added before its children are scanned,
    ''' because CreateNewRow* copy rowSpecials.SpecialID into each child row.
    ''' </summary>
    Private Sub LoadRowSpecials()
        AddRowSpecials()
        LoadChildSpecialscompany()
        LoadChildSpecialsproducts()
    End Sub
    Private Sub ReadRowSpecials()
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowSpecials.RowState)
        ' Both date columns are rewritten through ResetMillisecondsObject before the writes send
        ' them. A Deleted row is skipped because its values cannot be set.
        If rowSpecials.RowState <> DataRowState.Deleted Then
            ' SpecialStartDate
            rowSpecials("SpecialStartDate") = Deklarit.Utils.DateTimeUtil.ResetMillisecondsObject(rowSpecials("SpecialStartDate"))
            ' SpecialEndDate
            rowSpecials("SpecialEndDate") = Deklarit.Utils.DateTimeUtil.ResetMillisecondsObject(rowSpecials("SpecialEndDate"))
        End If
        ' Modified and Deleted rows give their Original values, the ones read from the database,
        ' for the concurrency comparison. Added rows have no Original version, so their current
        ' values are taken; these are never compared.
        If rowSpecials.RowState <> DataRowState.Added Then
            m__SpecialDescriptionOriginal = rowSpecials("SpecialDescription", DataRowVersion.Original)
            m__SpecialStartDateOriginal = rowSpecials("SpecialStartDate", DataRowVersion.Original)
            m__SpecialEndDateOriginal = rowSpecials("SpecialEndDate", DataRowVersion.Original)
            m__SpecialAllLevelsOriginal = rowSpecials("SpecialAllLevels", DataRowVersion.Original)
            m__SpecialActiveOriginal = rowSpecials("SpecialActive", DataRowVersion.Original)
        Else
            m__SpecialDescriptionOriginal = rowSpecials("SpecialDescription")
            m__SpecialStartDateOriginal = rowSpecials("SpecialStartDate")
            m__SpecialEndDateOriginal = rowSpecials("SpecialEndDate")
            m__SpecialAllLevelsOriginal = rowSpecials("SpecialAllLevels")
            m__SpecialActiveOriginal = rowSpecials("SpecialActive")
        End If
        ' The delete flag is read before the clone replaces rowSpecials, so it reflects the state
        ' of the row in the DataSet.
        _Gxremove = rowSpecials.RowState = DataRowState.Deleted
        If _Gxremove Then
            rowSpecials = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowSpecials), SpecialsDataSet.SpecialsRow)
        End If
    End Sub
    ''' <summary>
    ''' Reads one record by the key already in rowSpecials and overwrites the row's columns with the
    ''' stored values. RcdFound28 becomes 1 on a match and 0 otherwise; LoadTableSpecials and
    ''' FillBySpecialID depend on that.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim cmd As ReadOnlyCommand
        Dim r As System.Data.IDataReader
        Dim conn As ReadOnlyConnection
        conn = dsDefault.GetReadOnlyConnection
        cmd = conn.GetCommand("SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], " &
                                    "[SpecialAllLevels], [SpecialActive] " &
                                "FROM [Specials] (NOLOCK) " &
                                "WHERE [SpecialID] = @SpecialID " _
                , False)
        If cmd.IDbCommand.Parameters.Count = 0 Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
        End If
        cmd.SetParameter(0, rowSpecials("SpecialID"))
        r = cmd.FetchData()
        If cmd.HasMoreRows Then
            RcdFound28 = 1
            rowSpecials("SpecialID") = dsDefault.Db.GetInt32(r, 0)
            rowSpecials("SpecialDescription") = dsDefault.Db.GetString(r, 1)
            rowSpecials("SpecialStartDate") = dsDefault.Db.GetDateTime(r, 2)
            rowSpecials("SpecialEndDate") = dsDefault.Db.GetDateTime(r, 3)
            rowSpecials("SpecialAllLevels") = dsDefault.Db.GetBoolean(r, 4)
            rowSpecials("SpecialActive") = dsDefault.Db.GetBoolean(r, 5)
            sMode28 = Gx_mode
            Gx_mode = System.Data.StatementType.Select
            Gx_mode = sMode28
        Else
            RcdFound28 = 0
        End If
        r.Close()
        dsDefault.CloseConnection(conn)
    End Sub
    Private Sub CheckOptimisticConcurrencySpecials()
        ' Checks every non-key column against the snapshot under an update lock: the description
        ' through ObjectStringEquals, the dates through ObjectDateTimeEquals, the two flags
        ' through Equals. Example: the row was loaded with SpecialActive True and another user
        ' saved False; the check reads False, Equals fails, and SpecialsDataChangedException makes
        ' Update roll back.
        If Gx_mode <> System.Data.StatementType.Insert Then
            Dim cmd As ReadWriteCommand
            Dim R2 As System.Data.IDataReader
            cmd = connDefault.GetCommand("SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], " &
                    "[SpecialEndDate], [SpecialAllLevels], [SpecialActive] " &
                    "FROM [Specials] (UPDLOCK) " &
                    "WHERE [SpecialID] = @SpecialID " _
                    , False)
            If cmd.IDbCommand.Parameters.Count = 0 Then
                cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
            End If
            cmd.SetParameter(0, rowSpecials("SpecialID"))
            R2 = cmd.FetchData
            If cmd.Locked Then
                R2.Close()
                Throw New SpecialsDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "Specials"))
            End If
            If (cmd.HasMoreRows) AndAlso (Deklarit.Utils.StringUtil.ObjectStringEquals(m__SpecialDescriptionOriginal, dsDefault.Db.GetString(R2, 1))) AndAlso (Deklarit.Utils.DateTimeUtil.ObjectDateTimeEquals(m__SpecialStartDateOriginal, dsDefault.Db.GetDateTime(R2, 2))) AndAlso (Deklarit.Utils.DateTimeUtil.ObjectDateTimeEquals(m__SpecialEndDateOriginal, dsDefault.Db.GetDateTime(R2, 3))) AndAlso (m__SpecialAllLevelsOriginal.Equals(dsDefault.Db.GetBoolean(R2, 4))) AndAlso (m__SpecialActiveOriginal.Equals(dsDefault.Db.GetBoolean(R2, 5))) Then
            Else
                R2.Close()
                Throw New SpecialsDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "Specials"))
            End If
            R2.Close()
        End If
    End Sub
    Private Sub InsertSpecials()
        CheckOptimisticConcurrencySpecials()
        AfterConfirmSpecials()
        Dim rAutoInc As System.Data.IDataReader
        Dim cmd As ReadWriteCommand
        ' SpecialID is not sent. The batch inserts the row and then selects SCOPE_IDENTITY(), the
        ' identity value generated by that INSERT in the same scope.
        cmd = connDefault.GetCommand("INSERT INTO [Specials] ([SpecialDescription], [SpecialStartDate], [SpecialEndDate], " &
        "[SpecialAllLevels], [SpecialActive]) " &
        "VALUES (@SpecialDescription, @SpecialStartDate, @SpecialEndDate, " &
        "@SpecialAllLevels, @SpecialActive); SELECT SCOPE_IDENTITY()", _
        False)
        If (cmd.IDbCommand.Parameters.Count = 0) Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialDescription", SqlDbType.VarChar, 50))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialStartDate", SqlDbType.DateTime))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialEndDate", SqlDbType.DateTime))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialAllLevels", SqlDbType.Bit))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialActive", SqlDbType.Bit))
        End If
        cmd.SetParameter(0, rowSpecials("SpecialDescription"))
        cmd.SetParameterDateTimeObject(1, rowSpecials("SpecialStartDate"))
        cmd.SetParameterDateTimeObject(2, rowSpecials("SpecialEndDate"))
        cmd.SetParameter(3, rowSpecials("SpecialAllLevels"))
        cmd.SetParameter(4, rowSpecials("SpecialActive"))
        ' SCOPE_IDENTITY() returns a numeric value, so it is read as Decimal and converted.
        ' Storing it in rowSpecials.SpecialID before ProcessLevelSpecials matters, because the
        ' child loops pick rows whose SpecialID equals it. Example: if the identity comes back as
        ' 42, only child rows holding SpecialID 42 at that point are written with this parent.
        rAutoInc = cmd.FetchData
        rowSpecials.SpecialID = Convert.ToInt32(rAutoInc.GetDecimal(0))
        rAutoInc.Close()
        If cmd.DupKey Then
        End If
        OnSpecialsUpdated(New SpecialsEventArgs(rowSpecials, System.Data.StatementType.Insert))
        ' ProcessLevelSpecials saves and restores Gx_mode, so EndLevelSpecials still sees the
        ' parent's mode.
        ProcessLevelSpecials()
        EndLevelSpecials()
    End Sub
    Private Sub UpdateSpecials()
        ' Writes all five non-key columns, keyed by SpecialID, after the concurrency check has
        ' confirmed and locked the stored row; the child rows are processed afterwards.
        CheckOptimisticConcurrencySpecials()
        AfterConfirmSpecials()
        Dim cmd As ReadWriteCommand
        cmd = connDefault.GetCommand("UPDATE [Specials] " &
        "SET [SpecialDescription]=@SpecialDescription, [SpecialStartDate]=@SpecialStartDate, " &
        "[SpecialEndDate]=@SpecialEndDate, " &
        "[SpecialAllLevels]=@SpecialAllLevels, " &
        "[SpecialActive]=@SpecialActive " &
         " WHERE [SpecialID] = @SpecialID", _
        False)
        If (cmd.IDbCommand.Parameters.Count = 0) Then
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialDescription", SqlDbType.VarChar, 50))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialStartDate", SqlDbType.DateTime))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialEndDate", SqlDbType.DateTime))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialAllLevels", SqlDbType.Bit))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialActive", SqlDbType.Bit))
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
        End If
        cmd.SetParameter(0, rowSpecials("SpecialDescription"))
        cmd.SetParameterDateTimeObject(1, rowSpecials("SpecialStartDate"))
        cmd.SetParameterDateTimeObject(2, rowSpecials("SpecialEndDate"))
        cmd.SetParameter(3, rowSpecials("SpecialAllLevels"))
        cmd.SetParameter(4, rowSpecials("SpecialActive"))
        cmd.SetParameter(5, rowSpecials("SpecialID"))
        cmd.ExecuteStmt()
        OnSpecialsUpdated(New SpecialsEventArgs(rowSpecials, System.Data.StatementType.Update))
        ProcessLevelSpecials()
        EndLevelSpecials()
    End Sub
    Private Sub Delete()
        ' Children are processed before the parent's DELETE, so deleted SpecialsCompany and
        ' SpecialsProducts rows of this special are removed from the database before the Specials
        ' row. Child rows left unchanged in the DataSet are not touched here.
        Gx_mode = System.Data.StatementType.Delete
        CheckOptimisticConcurrencySpecials()
        ProcessNestedLevelSpecialscompany()
        ProcessNestedLevelSpecialsproducts()
        AfterConfirmSpecials()
        Dim cmd As ReadWriteCommand
        cmd = connDefault.GetCommand("DELETE FROM [Specials] " &
         " WHERE [SpecialID] = @SpecialID", _
        False)
        If Not (cmd.IDbCommand.Parameters.Count = 0) Then
        Else
            cmd.IDbCommand.Parameters.Add(New SqlParameter("@SpecialID", SqlDbType.Int))
        End If
        cmd.ErrorMask = Deklarit.Data.ErrorMask.NotFound
        cmd.SetParameter(0, rowSpecials("SpecialID"))
        cmd.ExecuteStmt()
        OnSpecialsUpdated(New SpecialsEventArgs(rowSpecials, System.Data.StatementType.Delete))
        rowSpecials.Delete()
        sMode28 = Gx_mode
        Gx_mode = System.Data.StatementType.Delete
        EndLevelSpecials()
        Gx_mode = sMode28
    End Sub
    ''' <summary>
    ''' Walks every SpecialsCompany row in the DataSet, not only the current special's, and picks
    ''' changed rows whose SpecialID matches rowSpecials. Deleted rows are matched through their
    ''' Original SpecialID, because their current value cannot be read. Each branch sets Gx_mode
    ''' itself before calling the insert, delete or update step.
    ''' </summary>
    Private Sub ProcessNestedLevelSpecialscompany()
        Dim myRow As DataRow
        For Each myRow In SpecialsSet.SpecialsCompany
            rowSpecialsCompany = CType(myRow, SpecialsDataSet.SpecialsCompanyRow)
            If Deklarit.Data.Helpers.IsRowChanged(rowSpecialsCompany) Then
                Dim isChildRow As Boolean
                If rowSpecialsCompany.RowState <> DataRowState.Deleted Then
                    isChildRow = rowSpecialsCompany.SpecialID = rowSpecials.SpecialID
                Else
                    isChildRow = rowSpecialsCompany("SpecialID", DataRowVersion.Original).Equals(rowSpecials.SpecialID)
                End If
                If isChildRow Then
                    ReadRowSpecialscompany()
                    If rowSpecialsCompany.RowState = DataRowState.Added Then
                        Gx_mode = System.Data.StatementType.Insert
                        InsertSpecialscompany()
                    Else
                        If _Gxremove23 Then
                            Gx_mode = System.Data.StatementType.Delete
                            DeleteSpecialscompany()
                        Else
                            Gx_mode = System.Data.StatementType.Update
                            UpdateSpecialscompany()
                        End If
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same walk for SpecialsProducts; ProcessLevelSpecials and Delete both run the company rows of
    ''' a special before its product rows.
    ''' </summary>
    Private Sub ProcessNestedLevelSpecialsproducts()
        Dim myRow As DataRow
        For Each myRow In SpecialsSet.SpecialsProducts
            rowSpecialsProducts = CType(myRow, SpecialsDataSet.SpecialsProductsRow)
            If Deklarit.Data.Helpers.IsRowChanged(rowSpecialsProducts) Then
                Dim isChildRow As Boolean
                If rowSpecialsProducts.RowState <> DataRowState.Deleted Then
                    isChildRow = rowSpecialsProducts.SpecialID = rowSpecials.SpecialID
                Else
                    isChildRow = rowSpecialsProducts("SpecialID", DataRowVersion.Original).Equals(rowSpecials.SpecialID)
                End If
                If isChildRow Then
                    ReadRowSpecialsproducts()
                    If rowSpecialsProducts.RowState = DataRowState.Added Then
                        Gx_mode = System.Data.StatementType.Insert
                        InsertSpecialsproducts()
                    Else
                        If _Gxremove26 Then
                            Gx_mode = System.Data.StatementType.Delete
                            DeleteSpecialsproducts()
                        Else
                            Gx_mode = System.Data.StatementType.Update
                            UpdateSpecialsproducts()
                        End If
                    End If
                End If
            End If
        Next
    End Sub
    Private Sub ProcessLevelSpecials()
        ' The nested loops overwrite Gx_mode for each child row, so it is saved in sMode28 and
        ' restored to give the caller back the parent's mode.
        sMode28 = Gx_mode
        ProcessNestedLevelSpecialscompany()
        ProcessNestedLevelSpecialsproducts()
        Gx_mode = sMode28
    End Sub
    Private Sub EndLevelSpecials()
        If Gx_mode <> System.Data.StatementType.Insert Then
        End If
    End Sub
    Private Sub ScanStartSpecials(ByVal startRow As Integer, ByVal maxRows As Integer)
        connSpecialsSelect4 = dsDefault.GetReadOnlyConnection
        ' Builds a SELECT for one page in SpecialID order. A negative maxRows loads every row, and
        ' startRow 0 uses TOP maxRows, so maxRows 0 yields no rows. Otherwise the innermost query
        ' takes the first startRow keys, the middle one the next maxRows keys not among them, and
        ' the outer query fetches those rows. Example: startRow 20 and maxRows 10 skip the 20
        ' smallest SpecialIDs and return the 21st to the 30th.
        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & _
                        "  [SpecialID], [SpecialDescription], [SpecialStartDate], " & _
                        "[SpecialEndDate], [SpecialAllLevels], [SpecialActive] " & _
                                "FROM [Specials] (NOLOCK) " & _
                                "ORDER BY [SpecialID]"
            Else
                scmdbuf = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], " & _
                        "[SpecialEndDate], [SpecialAllLevels], [SpecialActive] " & _
                    "FROM [Specials] (NOLOCK) " & _
                    "WHERE [SpecialID] IN " & _
                    "( SELECT TOP " & maxRows.ToString() & " [SpecialID]  " & _
                      "FROM [Specials] (NOLOCK) " & _
                      "WHERE [SpecialID] NOT IN " & _
                      "( SELECT TOP " & startRow.ToString() & " [SpecialID]  " & _
                      "FROM [Specials] (NOLOCK) " & _
                      "ORDER BY [SpecialID]) " & _
                      "ORDER BY [SpecialID]) " & _
                    "ORDER BY [SpecialID]"
            End If
        Else
            scmdbuf = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], " & _
                    "[SpecialEndDate], [SpecialAllLevels], [SpecialActive] " & _
                                "FROM [Specials] (NOLOCK) " & _
                                "ORDER BY [SpecialID] "
        End If
        cmSpecialsSelect4 = connSpecialsSelect4.GetCommand(scmdbuf, False)
        SpecialsSelect4 = cmSpecialsSelect4.FetchData()
        ' RcdFound28 is cleared, then set to 1 again by ScanLoadSpecials if FetchData left the
        ' reader on a record.
        RcdFound28 = 0
        ScanLoadSpecials()
    End Sub
    Private Sub ScanNextSpecials()
        cmSpecialsSelect4.HasMoreRows = SpecialsSelect4.Read()
        RcdFound28 = 0
        ScanLoadSpecials()
    End Sub
    Private Sub ScanLoadSpecials()
        ' Copies columns 0 to 5 of the current record into rowSpecials, including SpecialID, which
        ' the child scans later read from it.
        Gx_mode = System.Data.StatementType.Select
        If cmSpecialsSelect4.HasMoreRows Then
            RcdFound28 = 1
            rowSpecials("SpecialID") = dsDefault.Db.GetInt32(SpecialsSelect4, 0)
            rowSpecials("SpecialDescription") = dsDefault.Db.GetString(SpecialsSelect4, 1)
            rowSpecials("SpecialStartDate") = dsDefault.Db.GetDateTime(SpecialsSelect4, 2)
            rowSpecials("SpecialEndDate") = dsDefault.Db.GetDateTime(SpecialsSelect4, 3)
            rowSpecials("SpecialAllLevels") = dsDefault.Db.GetBoolean(SpecialsSelect4, 4)
            rowSpecials("SpecialActive") = dsDefault.Db.GetBoolean(SpecialsSelect4, 5)
        End If
    End Sub
    Private Sub ScanEndSpecials()
        SpecialsSelect4.Close()
        dsDefault.CloseConnection(connSpecialsSelect4)
    End Sub
    Private Sub AfterConfirmSpecials()
        OnSpecialsUpdating(New SpecialsEventArgs(rowSpecials, Gx_mode))
    End Sub
#End Region
#End Region 'Data Access Methods
#Region "Child Row Loading"
    Private Sub CreateNewRowSpecials()
        ' Creates a detached row; only LoadRowSpecials adds it to the table.
        rowSpecials = SpecialsSet.Specials.NewSpecialsRow
    End Sub

    Private Sub LoadChildSpecials(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' Creates the first empty row, opens the scan, which copies the first record into that
        ' row, and hands over to the loop.
        CreateNewRowSpecials()
        ScanStartSpecials(startRow, maxRows)
        LoadDataSpecials(maxRows)
    End Sub
    Private Sub LoadDataSpecials(ByVal maxRows As Integer)
        ' BeginLoadData suspends notifications, index maintenance and constraint checks on each
        ' table while rows are added. EndLoadData restores them and checks the constraints for all
        ' loaded rows at once, so a violation surfaces there.
        SpecialsSet.SpecialsProducts.BeginLoadData()
        SpecialsSet.SpecialsCompany.BeginLoadData()
        SpecialsSet.Specials.BeginLoadData()
        Dim i As Integer = 0
        ' The current record is already in rowSpecials. LoadRowSpecials adds it and loads its
        ' children, a fresh row is created, and ScanNextSpecials copies the next record into it.
        ' When the reader runs out, RcdFound28 is 0 and that last fresh row is never added.
        If RcdFound28 <> 0 Then
            ' Copies the current record into rowSpecials again; it is the same record
            ' ScanStartSpecials already copied there.
            ScanLoadSpecials()
            Do While RcdFound28 <> 0
                ' A limit on top of TOP. With maxRows 2, two rows are loaded and the loop exits
                ' when i reaches 2. With maxRows -1, i counts up from 0 and never equals it, so
                ' only the reader ends the loop.
                If i = maxRows Then
                    Exit Do
                End If
                i += 1
                LoadRowSpecials()
                CreateNewRowSpecials()
                ScanNextSpecials()
            Loop
        End If
        ' Runs whether or not a row was found, closing the reader and its connection.
        ScanEndSpecials()
        SpecialsSet.SpecialsProducts.EndLoadData()
        SpecialsSet.SpecialsCompany.EndLoadData()
        SpecialsSet.Specials.EndLoadData()
    End Sub
#End Region 'Child Row Loading
#Region "Child Row Loading"
    Private Sub CreateNewRowSpecialscompany()
        ' Child rows get the parent's SpecialID when created; ScanStartSpecialscompany reads its
        ' query key from this row.
        rowSpecialsCompany = SpecialsSet.SpecialsCompany.NewSpecialsCompanyRow
        rowSpecialsCompany.SpecialID = rowSpecials.SpecialID
    End Sub

    Private Sub LoadChildSpecialscompany()
        CreateNewRowSpecialscompany()
        ScanStartSpecialscompany()
        LoadDataSpecialscompany()
    End Sub
    Private Sub LoadDataSpecialscompany()
        ' Example with two company records: ScanStart loads the first and it is added; a fresh row
        ' is created and ScanNext loads the second, which is added; another fresh row is created,
        ' ScanNext finds nothing, and the loop ends with that row unused.
        Do While RcdFound30 <> 0
            LoadRowSpecialscompany()
            CreateNewRowSpecialscompany()
            ScanNextSpecialscompany()
        Loop
        ScanEndSpecialscompany()
    End Sub
#End Region 'Child Row Loading
#Region "Child Row Loading"
    Private Sub CreateNewRowSpecialsproducts()
        rowSpecialsProducts = SpecialsSet.SpecialsProducts.NewSpecialsProductsRow
        rowSpecialsProducts.SpecialID = rowSpecials.SpecialID
    End Sub

    Private Sub LoadChildSpecialsproducts()
        CreateNewRowSpecialsproducts()
        ScanStartSpecialsproducts()
        LoadDataSpecialsproducts()
    End Sub
    Private Sub LoadDataSpecialsproducts()
        ' Same loop as for companies. It runs after the company reader has been closed, while the
        ' Specials reader is still open on its own connection.
        Do While RcdFound29 <> 0
            LoadRowSpecialsproducts()
            CreateNewRowSpecialsproducts()
            ScanNextSpecialsproducts()
        Loop
        ScanEndSpecialsproducts()
    End Sub
#End Region 'Child Row Loading
#Region "Add Row to DataSet"
    Private Sub AddRowSpecials()
        SpecialsSet.Specials.AddSpecialsRow(rowSpecials)
    End Sub

#End Region 'Add Row to DataSet
#Region "Update Events"
    ''' <summary>
    ''' For each table, Updating is raised after the checks and before the row is written, and
    ''' Updated right after. Both run synchronously inside the Update transaction, so an exception
    ''' thrown by a handler leaves Update, which then rolls back.
    ''' </summary>
    Public Event SpecialsProductsUpdated As SpecialsProductsUpdateEventHandler
    Public Event SpecialsProductsUpdating As SpecialsProductsUpdateEventHandler
    Public Event SpecialsCompanyUpdated As SpecialsCompanyUpdateEventHandler
    Public Event SpecialsCompanyUpdating As SpecialsCompanyUpdateEventHandler
    Public Event SpecialsUpdated As SpecialsUpdateEventHandler
    Public Event SpecialsUpdating As SpecialsUpdateEventHandler
#End Region 'Update Events
#Region "On Events"
    Private Sub OnSpecialsProductsUpdated(ByVal e As SpecialsProductsEventArgs)
        RaiseEvent SpecialsProductsUpdated(Me, e)
    End Sub
    Private Sub OnSpecialsProductsUpdating(ByVal e As SpecialsProductsEventArgs)
        RaiseEvent SpecialsProductsUpdating(Me, e)
    End Sub
    Private Sub OnSpecialsCompanyUpdated(ByVal e As SpecialsCompanyEventArgs)
        RaiseEvent SpecialsCompanyUpdated(Me, e)
    End Sub
    Private Sub OnSpecialsCompanyUpdating(ByVal e As SpecialsCompanyEventArgs)
        RaiseEvent SpecialsCompanyUpdating(Me, e)
    End Sub
    Private Sub OnSpecialsUpdated(ByVal e As SpecialsEventArgs)
        RaiseEvent SpecialsUpdated(Me, e)
    End Sub
    Private Sub OnSpecialsUpdating(ByVal e As SpecialsEventArgs)
        RaiseEvent SpecialsUpdating(Me, e)
    End Sub
#End Region 'OnEvents
#Region " Support Classes "
    ''' <summary>
    ''' Carries the row being written and the statement type. Handlers get the same row object the
    ''' adapter then reads its parameter values from, so a value changed in an Updating handler is
    ''' sent by the next statement; assigning a new Row does not affect the adapter. On a delete,
    ''' Row is the clone made by ReadRowSpecialsproducts.
    ''' </summary>
    Public Class SpecialsProductsEventArgs
        Inherits System.EventArgs
        Public _statementType As System.Data.StatementType
        Public _dataRow As SpecialsDataSet.SpecialsProductsRow
        Public Sub New(ByVal row As SpecialsDataSet.SpecialsProductsRow, ByVal statementType As System.Data.StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub 'New
        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property 'StatementType
        ' DataRow
        Public Property Row() As SpecialsDataSet.SpecialsProductsRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As SpecialsDataSet.SpecialsProductsRow)
                _dataRow = Value
            End Set
        End Property 'Row
    End Class
    ''' <summary>
    ''' Same shape for SpecialsCompany rows.
    ''' </summary>
    Public Class SpecialsCompanyEventArgs
        Inherits System.EventArgs
        Public _statementType As System.Data.StatementType
        Public _dataRow As SpecialsDataSet.SpecialsCompanyRow
        Public Sub New(ByVal row As SpecialsDataSet.SpecialsCompanyRow, ByVal statementType As System.Data.StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub 'New
        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property 'StatementType
        ' DataRow
        Public Property Row() As SpecialsDataSet.SpecialsCompanyRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As SpecialsDataSet.SpecialsCompanyRow)
                _dataRow = Value
            End Set
        End Property 'Row
    End Class
    ''' <summary>
    ''' Same shape for Specials rows. In SpecialsUpdated after an insert, Row already holds the
    ''' SpecialID read back from SCOPE_IDENTITY().
    ''' </summary>
    Public Class SpecialsEventArgs
        Inherits System.EventArgs
        Public _statementType As System.Data.StatementType
        Public _dataRow As SpecialsDataSet.SpecialsRow
        Public Sub New(ByVal row As SpecialsDataSet.SpecialsRow, ByVal statementType As System.Data.StatementType)
            _dataRow = row
            _statementType = statementType
        End Sub 'New
        Public ReadOnly Property StatementType() As System.Data.StatementType
            Get
                Return _statementType
            End Get
        End Property 'StatementType
        ' DataRow
        Public Property Row() As SpecialsDataSet.SpecialsRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As SpecialsDataSet.SpecialsRow)
                _dataRow = Value
            End Set
        End Property 'Row
    End Class
#End Region
#Region "Exceptions"
    ''' <summary>
    ''' Thrown by Fill(SpecialsDataSet, Integer) when no record has the key. Like the exception
    ''' classes after it, it only passes the four usual constructors to its base, including the
    ''' protected one used by serialization.
    ''' </summary>
    <Serializable()> _
    Public Class SpecialsNotFoundException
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
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
    ''' <summary>
    ''' Thrown on insert or update of a SpecialsProducts row whose ProductID has no Product record.
    ''' </summary>
    <Serializable()> _
    Public Class ProductForeignKeyNotFoundException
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
    ''' Thrown when the locked read of a SpecialsProducts row reports a lock conflict.
    ''' </summary>
    <Serializable()> _
    Public Class SpecialsProductsDataLockedException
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
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
    ''' <summary>
    ''' Thrown when the stored SpecialsProducts row is gone or its SpecialPrice differs from the
    ''' snapshot.
    ''' </summary>
    <Serializable()> _
    Public Class SpecialsProductsDataChangedException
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
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
    ''' <summary>
    ''' Thrown when an insert finds the (SpecialID, ProductID) pair already stored.
    ''' </summary>
    <Serializable()> _
    Public Class SpecialsProductsDuplicateKeyException
        Inherits Deklarit.DuplicateKeyException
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
    ''' Thrown on insert or update of a SpecialsCompany row whose CompanyID has no Company record.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyForeignKeyNotFoundException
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
    ''' Thrown when the locked read of a SpecialsCompany row reports a lock conflict.
    ''' </summary>
    <Serializable()> _
    Public Class SpecialsCompanyDataLockedException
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
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
    ''' <summary>
    ''' Thrown when the stored SpecialsCompany pair no longer exists.
    ''' </summary>
    <Serializable()> _
    Public Class SpecialsCompanyDataChangedException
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
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
    ''' <summary>
    ''' Thrown when an insert finds the (SpecialID, CompanyID) pair already stored.
    ''' </summary>
    <Serializable()> _
    Public Class SpecialsCompanyDuplicateKeyException
        Inherits Deklarit.DuplicateKeyException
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
    ''' Thrown when the locked read of a Specials row reports a lock conflict.
    ''' </summary>
    <Serializable()> _
    Public Class SpecialsDataLockedException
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
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
    ''' <summary>
    ''' Thrown when the stored Specials row is gone or any non-key column differs from its snapshot.
    ''' </summary>
    <Serializable()> _
    Public Class SpecialsDataChangedException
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
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
#End Region
#Region "Delegates"
    ''' <summary>
    ''' Handler signatures for the events above; the sender passed is the adapter itself.
    ''' </summary>
    Public Delegate Sub SpecialsProductsUpdateEventHandler(ByVal sender As Object, ByVal e As SpecialsProductsEventArgs)
    Public Delegate Sub SpecialsCompanyUpdateEventHandler(ByVal sender As Object, ByVal e As SpecialsCompanyEventArgs)
    Public Delegate Sub SpecialsUpdateEventHandler(ByVal sender As Object, ByVal e As SpecialsEventArgs)
#End Region
#Region "Cleanup"
    ''' <summary>
    ''' Disposes the DataStore made by InitializeMembers. Every public Fill, FillPage,
    ''' GetRecordCount and Update call reaches this in a Finally or Catch block, so the instance can
    ''' serve another call, which builds a new store.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub
#End Region
#Region "Initialize"
    ''' <summary>
    ''' Resets every per-call field, so nothing carries over from an earlier call on the same
    ''' instance.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        RcdFound28 = 0
        _Gxremove = False
        m__SpecialPriceOriginal = New Object
        _Gxremove26 = False
        RcdFound29 = 0
        _Gxremove23 = False
        RcdFound30 = 0
        m__SpecialDescriptionOriginal = New Object
        m__SpecialStartDateOriginal = New Object
        m__SpecialEndDateOriginal = New Object
        m__SpecialAllLevelsOriginal = New Object
        m__SpecialActiveOriginal = New Object
        scmdbuf = ""
        ' A transaction whose Connection is Nothing is replaced as well, as SqlTransaction reports
        ' once committed or rolled back. The fallback reads the thread's data slot named
        ' _Deklarit_Transaction; when nothing was stored there, Transaction becomes Nothing.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If
    End Sub
#End Region
End Class
