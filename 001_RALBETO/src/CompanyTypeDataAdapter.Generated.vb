' Reads and writes rows of the CompanyType table in SQL Server for a typed CompanyTypeDataSet, as
' an IDataAdapter. Each public operation starts with InitializeMembers, which builds a fresh
' DataStore and resets the shared state, and ends with Cleanup, which disposes that store. Reads
' go through GetByPrimaryKey for a single ID, or through the Scan methods for ordered pages, and
' add rows into CompanyTypeSet through the shared rowCompanyType field. Update walks the changed
' rows inside one transaction on connDefault. For each row it runs a locked concurrency check,
' raises CompanyTypeUpdating, executes INSERT, UPDATE or DELETE, and raises CompanyTypeUpdated,
' rolling everything back if any row fails.
Imports Deklarit.Utils
Imports Deklarit.Data
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Runtime.Serialization

Public Class CompanyTypeDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter
    Implements ICompanyTypeDataAdapter

    ''' <summary>
    ''' Target data set for the current operation; each Fill, FillPage and Update replaces it, so
    ''' the adapter holds one operation's state at a time.
    ''' </summary>
    Public CompanyTypeSet As CompanyTypeDataSet
    ''' <summary>
    ''' Transaction handed to GetReadWriteConnection by Update; when it is Nothing or has no
    ''' connection, Initialize takes one from a named thread data slot instead.
    ''' </summary>
    Public daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Row currently being read or written; the private load, scan and write methods all read and
    ''' fill this one shared field instead of passing the row as a parameter.
    ''' </summary>
    Public rowCompanyType As CompanyTypeDataSet.CompanyTypeRow
    ''' <summary>
    ''' Set by GetFillParameters; once present, Fill(CompanyTypeDataSet) reads its first value as
    ''' the ID and loads just that record.
    ''' </summary>
    Public fillDataParameters() As SqlParameter

    ''' <summary>
    ''' Must run before every public operation: it discards the previous data set and opens a new
    ''' DataStore on the configured connection string, which Cleanup later disposes.
    ''' </summary>
    Private Sub InitializeMembers()
        Me.CompanyTypeSet = New CompanyTypeDataSet
        Me.Initialize()
        Me.dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub

    #Region "Transaction property"
    Public Property Transaction() As IDbTransaction
      Get
        Return daCurrentTransaction
      End Get
      Set(ByVal Value As IDbTransaction)
        daCurrentTransaction = Value
      End Set
    End Property
    #End Region

    #Region "MissingMappingAction"
    ''' <summary>
    ''' The getter always reports Passthrough and assigned values are not stored, so callers cannot
    ''' change mapping behaviour through this property.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
      Get
        Return System.Data.MissingMappingAction.Passthrough
      End Get
      Set(ByVal Value As MissingMappingAction)
      End Set
    End Property
    #End Region

    #Region "MissingSchemaAction"
    ''' <summary>
    ''' Always reports Ignore; the setter keeps nothing.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
      Get
        Return System.Data.MissingSchemaAction.Ignore
      End Get
      Set(ByVal Value As MissingSchemaAction)
      End Set
    End Property
    #End Region

    #Region "TableMappings"
    ''' <summary>
    ''' Returns a new, empty mapping collection on each access, so mappings added through this
    ''' property are not kept by the adapter.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
      Get
        Dim TableMapping As New Common.DataTableMappingCollection
        Return TableMapping
      End Get
    End Property
    #End Region

    #Region "Core FillSchema methods"
    ''' <summary>
    ''' Leaves the schema unchanged and ignores schemaType, returning the tables already present;
    ''' for a data set with no tables the upper bound is -1 and an empty array comes back.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
      Dim loArrDataTables(dataSet.Tables.Count - 1) As DataTable
      dataSet.Tables.CopyTo(loArrDataTables, 0)
      Return loArrDataTables
    End Function
    #End Region



    #Region "Core Fill methods"
    ''' <summary>
    ''' Takes the key from the record's CompanyTypeID column and converts it to Short; a value
    ''' outside -32768..32767 makes the conversion throw before any query runs.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CompanyTypeDataSet, ByVal dataRecord As IDataRecord) As Integer
        Return Fill(dataSet, CType(dataRecord.Item("CompanyTypeID"), Short))
    End Function
    Public Overridable Function Fill(ByVal dataSet As CompanyTypeDataSet, ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CType(dataRecord.Item("CompanyTypeID"), Short))
    End Function


    ''' <summary>
    ''' Returns True when the row exists. The row is created detached with only its ID set,
    ''' GetByPrimaryKey fills the other columns, and the row is added to the table only on a hit.
    ''' AcceptChanges marks it Unchanged, so a later Update does not treat it as an insert.
    ''' </summary>
    Public Overridable Function FillByCompanyTypeID(ByVal dataSet As CompanyTypeDataSet, ByVal companyTypeID As Short) As Boolean Implements ICompanyTypeDataAdapter.FillByCompanyTypeID
        Me.InitializeMembers()
        Me.CompanyTypeSet = dataSet

        Me.rowCompanyType = Me.CompanyTypeSet.CompanyType.NewCompanyTypeRow()
        Me.rowCompanyType.CompanyTypeID = companyTypeID
        Try
            Me.LoadTableCompanytype()
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
    ' RcdFound25 is a plain field and Cleanup does not reset it, so it still holds
    ' GetByPrimaryKey's result here.
    If RcdFound25 = 0 Then
      Return False
    Else
      Return True
    End If
    End Function


    ''' <summary>
    ''' Turns a miss from FillByCompanyTypeID into CompanyTypeNotFoundException, whose text comes
    ''' from the "inex" resource formatted with the table name. The return value is always 0, not a
    ''' row count.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CompanyTypeDataSet, ByVal companyTypeID As Short) As Integer Implements ICompanyTypeDataAdapter.Fill
        If Not Me.FillByCompanyTypeID(dataSet, companyTypeID) Then
            Throw New CompanyTypeNotFoundException(String.Format(CultureInfo.InvariantCulture, Me.resourceManager.GetString("inex"), "CompanyType"))
      End If
      Return 0
    End Function

    ''' <summary>
    ''' With fill parameters set, loads the single record whose ID is the first parameter's value;
    ''' Short.Parse needs that Value to be set, since GetFillParameters creates the parameter empty.
    ''' Otherwise loads every row: maxRows -1 puts no TOP limit on the scan.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CompanyTypeDataSet) As Integer Implements ICompanyTypeDataAdapter.Fill
        If Not Me.fillDataParameters Is Nothing Then
            Me.Fill(dataSet, Short.Parse(Me.fillDataParameters(0).Value.ToString))
        Else
            Try
                Me.InitializeMembers()
                Me.CompanyTypeSet = dataSet

                Me.LoadChildCompanytype(0, -1)
                dataSet.AcceptChanges()
            Finally
                Me.Cleanup()
            End Try
        End If
        Return 0
    End Function
    ''' <summary>
    ''' A typed data set is filled directly. Any other DataSet is filled through a new typed set
    ''' whose tables and rows are then merged in, so the caller's set gains the CompanyType table.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, ICompanyTypeDataAdapter.Fill

        Me.CompanyTypeSet = TryCast(dataSet, CompanyTypeDataSet)
        If Not Me.CompanyTypeSet Is Nothing Then
            Return Me.Fill(Me.CompanyTypeSet)
        Else
            Me.CompanyTypeSet = New CompanyTypeDataSet
            Me.Fill(Me.CompanyTypeSet)
            dataSet.Merge(Me.CompanyTypeSet)
            Return 0
        End If
    End Function
    #End Region


    #Region "FillPage methods"
    ''' <summary>
    ''' Loads a page of rows ordered by CompanyTypeID: startRow rows are skipped and at most maxRows
    ''' are added, and a negative maxRows loads everything from the start. Returns 0, not the number
    ''' of rows loaded.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As CompanyTypeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyTypeDataAdapter.FillPage
        Me.InitializeMembers()
        Me.CompanyTypeSet = dataSet
        Try
            Me.LoadChildCompanytype(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function
    #End Region

    #Region "Core GetRecordCount method"
    ''' <summary>
    ''' Runs the count on its own DataStore and disposes it in Finally, even when the query throws.
    ''' </summary>
    Public Overridable Function GetRecordCount() As Integer Implements ICompanyTypeDataAdapter.GetRecordCount
        Me.InitializeMembers()
        Try
            Return Me.GetInternalRecordCount()
        Finally
            Me.Cleanup()
        End Try
    End Function
    Private Function GetInternalRecordCount() As Integer
        Me.connCompanyTypeSelect1 = Me.dsDefault.GetReadOnlyConnection
        ' NOLOCK reads without taking shared locks, so the count can include rows from
        ' transactions that are not yet committed.
        Me.cmCompanyTypeSelect1 = Me.connCompanyTypeSelect1.GetCommand("SELECT COUNT(*) FROM [CompanyType] (NOLOCK) ", False)
        Me.CompanyTypeSelect1 = Me.cmCompanyTypeSelect1.FetchData
        Dim liRecordCount As Integer
        ' COUNT(*) is read defensively: a DBNull in the first column is treated as zero.
        If Me.CompanyTypeSelect1.IsDBNull(0) Then
            liRecordCount = 0
        Else
            liRecordCount = Me.CompanyTypeSelect1.GetInt32(0)
        End If
        Me.CompanyTypeSelect1.Close()
        Me.dsDefault.CloseConnection(connCompanyTypeSelect1)
        Return liRecordCount
    End Function
    #End Region

    #Region "Core GetFillParameters method"
    ''' <summary>
    ''' Creates the single SmallInt CompanyTypeID parameter on first call and returns the same array
    ''' afterwards. The caller sets its Value, and Fill(CompanyTypeDataSet) then uses it as the key.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If Me.fillDataParameters Is Nothing Then
            Dim loParamCompanyTypeID As New SqlParameter("CompanyTypeID", SqlDbType.SmallInt)
            Me.fillDataParameters = New SqlParameter() {loParamCompanyTypeID}
        End If
        Return Me.fillDataParameters
    End Function
    #End Region


    #Region "Update methods"

    ''' <summary>
    ''' Any data set that is not a CompanyTypeDataSet makes the cast throw; the Catch disposes the
    ''' store and rethrows. A Nothing argument passes the cast and reaches the ArgumentException
    ''' branch below.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update, ICompanyTypeDataAdapter.Update
        Me.InitializeMembers()
        Try
            Me.connDefault = Me.dsDefault.GetReadWriteConnection(Me.daCurrentTransaction)
            Me.CompanyTypeSet = CType(dataSet, CompanyTypeDataSet)
        Catch
            Me.Cleanup()
            Throw
        End Try
        If Not Me.CompanyTypeSet Is Nothing Then
            Try
                ' All inserts, updates and deletes for this call share one transaction, so a
                ' concurrency, lock or delete error on any row undoes the rows already written.
                Me.connDefault.BeginTransaction()
                Try
                    For Each rowCompanyType As CompanyTypeDataSet.CompanyTypeRow In Me.CompanyTypeSet.CompanyType
                        Me.rowCompanyType = rowCompanyType

                        ' Unchanged rows are skipped. For the rest, ReadRowCompanytype sets
                        ' Gx_mode and the original values that the concurrency check compares
                        ' against before the statement is chosen.
                        If Helpers.IsRowChanged(Me.rowCompanyType) Then
                            Me.ReadRowCompanytype()
                            If (Me.rowCompanyType.RowState = DataRowState.Added) Then
                                Me.InsertCompanytype()
                            Else
                                ' _Gxremove was set by ReadRowCompanytype for Deleted rows. By
                                ' this point rowCompanyType is a copy holding the row's original
                                ' values, because a deleted row's current values cannot be read.
                                If Me._Gxremove Then
                                    Me.Delete()
                                Else
                                    Me.UpdateCompanytype()
                                End If
                            End If
                        End If
                    Next

                    ' AcceptChanges runs after Commit, so the DataSet keeps its pending changes
                    ' if the commit does not succeed.
                    Me.connDefault.Commit()
                    dataSet.AcceptChanges()
                Catch ex As Exception
                    ' Rolls back and rethrows the first failure, so the caller's DataSet is left
                    ' with its pending changes and can be retried.
                    Me.connDefault.Rollback()
                    Throw
                End Try
            Finally
                Me.Cleanup()
            End Try
        Else
            Me.Cleanup()
            Throw New ArgumentException(Me.resourceManager.GetString("nulldset"))
        End If
        Return 0
    End Function

    #End Region

    #Region "Load methods"
    ''' <summary>
    ''' A single primary-key lookup: the row is added to the table only when the record exists, and
    ''' RcdFound25 tells the caller whether it did.
    ''' </summary>
    Private Sub LoadTableCompanytype()
        Me.GetByPrimaryKey()
        If Me.RcdFound25 = 1 Then
          Me.AddRowCompanytype()
        End If
    End Sub

    Private Sub LoadRowCompanytype()
        Me.AddRowCompanytype()
    End Sub
    #End Region

    #Region "GetByPrimaryKey"
    ''' <summary>
    ''' Maps the row state to Gx_mode and keeps the column values to compare with the database.
    ''' Modified and Deleted rows use their Original version, the values first loaded. Added rows
    ''' have no original version, so their current values are used, though the insert path runs no
    ''' comparison.
    ''' </summary>
    Private Sub ReadRowCompanytype()
        Me.Gx_mode=Deklarit.Utils.Mode.FromRowState(Me.rowCompanyType.RowState)
        If Not (Me.rowCompanyType.RowState = DataRowState.Added) Then
            Me.m__CompanyTypeInactiveOriginal = Me.rowCompanyType("CompanyTypeInactive", DataRowVersion.Original)
            Me.m__CompanyTypeDescOriginal = Me.rowCompanyType("CompanyTypeDesc", DataRowVersion.Original)
        Else
            Me.m__CompanyTypeInactiveOriginal = Me.rowCompanyType("CompanyTypeInactive")
            Me.m__CompanyTypeDescOriginal = Me.rowCompanyType("CompanyTypeDesc")
        End If
        Me._Gxremove = (Me.rowCompanyType.RowState = DataRowState.Deleted)
        If Me._Gxremove Then
        Me.rowCompanyType = DirectCast(DataSetUtil.CloneOriginalDataRow(Me.rowCompanyType), CompanyTypeDataSet.CompanyTypeRow)
        End If
    End Sub


    ''' <summary>
    ''' Reads by key with NOLOCK on a separate read-only connection. The reader and connection are
    ''' closed before returning in both the found and the not-found case.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim loReader As IDataReader
        Dim loCmd As ReadOnlyCommand
        Dim loConnection As ReadOnlyConnection = Me.dsDefault.GetReadOnlyConnection
        loCmd = loConnection.GetCommand("SELECT [CompanyTypeID], [CompanyTypeInactive], [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID ", False)
        ' The parameter is added only when the command has none, so a command handed back with its
        ' parameter already present does not receive a second one.
        If loCmd.IDbCommand.Parameters.Count = 0 Then
            Dim loParamCompanyTypeID As SqlParameter = New SqlParameter("@CompanyTypeID", SqlDbType.SmallInt)
            loCmd.IDbCommand.Parameters.Add(loParamCompanyTypeID)
        End If

        loCmd.SetParameter(0, Me.rowCompanyType.Item("CompanyTypeID"))
        loReader = loCmd.FetchData
        If loCmd.HasMoreRows Then
            Me.RcdFound25 = 1
            ' Overwrites rowCompanyType's columns with the stored values; the detached row gets
            ' its data here before LoadTableCompanytype adds it.
            Me.rowCompanyType("CompanyTypeID") = Me.dsDefault.Db.GetInt16(loReader, 0)
            Me.rowCompanyType("CompanyTypeInactive") = Me.dsDefault.Db.GetBoolean(loReader, 1)
            Me.rowCompanyType("CompanyTypeDesc") = Me.dsDefault.Db.GetString(loReader, 2)
            Me.sMode25 = Me.Gx_mode
            Me.Gx_mode = StatementType.Select

            Me.Gx_mode = sMode25
        Else
            Me.RcdFound25 = 0
        End If
        loReader.Close()
        Me.dsDefault.CloseConnection(loConnection)

    End Sub
    #End Region 'GetByPrimaryKey


    #Region "Concurrency methods"
    ''' <summary>
    ''' Runs on the transaction's connection with UPDLOCK, so the row stays locked until commit or
    ''' rollback and no other writer can change it between this check and the write. Inserts skip
    ''' it, as there is no stored row yet.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyCompanytype()
        If Not (Me.Gx_mode = StatementType.Insert) Then
            Dim loReader As IDataReader
            Dim loCmd As ReadWriteCommand
            loCmd = Me.connDefault.GetCommand("SELECT [CompanyTypeID], [CompanyTypeInactive], [CompanyTypeDesc] FROM [CompanyType] (UPDLOCK) WHERE [CompanyTypeID] = @CompanyTypeID ", False)
            If loCmd.IDbCommand.Parameters.Count = 0 Then
                Dim loParamCompanyTypeID As SqlParameter = New SqlParameter("@CompanyTypeID", SqlDbType.SmallInt)
                loCmd.IDbCommand.Parameters.Add(loParamCompanyTypeID)
            End If

            loCmd.SetParameter(0, Me.rowCompanyType.Item("CompanyTypeID"))
            loReader = loCmd.FetchData
            ' A lock reported by the command becomes CompanyTypeDataLockedException; the reader is
            ' closed before throwing.
            If loCmd.Locked Then
                loReader.Close()
                Throw New CompanyTypeDataLockedException(String.Format(CultureInfo.InvariantCulture, Me.resourceManager.GetString("lock"), "CompanyType"))
            End If

            ' Fails when the row is gone or a column differs from the value first loaded. Example:
            ' Desc loaded as "Retail" while another session saved "Wholesale" gives
            ' CompanyTypeDataChangedException, and Update rolls back the whole batch.
            If Not ((loCmd.HasMoreRows AndAlso (Me.m__CompanyTypeInactiveOriginal.Equals(Me.dsDefault.Db.GetBoolean(loReader, 1))) AndAlso StringUtil.ObjectStringEquals(Me.m__CompanyTypeDescOriginal, Me.dsDefault.Db.GetString(loReader, 2)))) Then
                loReader.Close()
                Throw New CompanyTypeDataChangedException(String.Format(CultureInfo.InvariantCulture, Me.resourceManager.GetString("waschg"), "CompanyType"))
            End If
            loReader.Close()
        End If
    End Sub
    #End Region

    #Region "Insert"
    ''' <summary>
    ''' CompanyTypeID is not sent. The database assigns it, and the trailing SELECT SCOPE_IDENTITY()
    ''' returns that value in the same batch. Because of the Insert mode, the concurrency call does
    ''' nothing here.
    ''' </summary>
    Private Sub InsertCompanytype()
        Me.CheckOptimisticConcurrencyCompanytype()
        Me.AfterConfirmCompanytype()
        Dim loReader As IDataReader
        Dim loCmd As ReadWriteCommand
        loCmd = Me.connDefault.GetCommand("INSERT INTO [CompanyType] ([CompanyTypeInactive], [CompanyTypeDesc]) VALUES (@CompanyTypeInactive, @CompanyTypeDesc); SELECT SCOPE_IDENTITY()", False)
        If loCmd.IDbCommand.Parameters.Count = 0 Then
            Dim loParamCompanyTypeInactive As SqlParameter = New SqlParameter("@CompanyTypeInactive", SqlDbType.Bit)
            Dim loParamCompanyTypeDesc As SqlParameter = New SqlParameter("@CompanyTypeDesc", SqlDbType.VarChar, 50)
            loCmd.IDbCommand.Parameters.Add(loParamCompanyTypeInactive)
            loCmd.IDbCommand.Parameters.Add(loParamCompanyTypeDesc)
        End If
        loCmd.SetParameter(0, Me.rowCompanyType.Item("CompanyTypeInactive"))
        loCmd.SetParameter(1, Me.rowCompanyType.Item("CompanyTypeDesc"))
        loReader = loCmd.FetchData
        ' SCOPE_IDENTITY returns a decimal, so it is read with GetDecimal and narrowed to Short.
        ' An identity above 32767 makes Convert.ToInt16 throw OverflowException, which rolls the
        ' transaction back. Writing the ID back lets the caller see the new key after
        ' AcceptChanges.
        Me.rowCompanyType.CompanyTypeID = Convert.ToInt16(loReader.GetDecimal(0))
        loReader.Close()
        If loCmd.DupKey Then
        End if
        ' Raised after the statement runs but before commit; an exception from a handler reaches
        ' Update's Catch and rolls back the transaction.
        Me.OnCompanyTypeUpdated(New CompanyTypeEventArgs(Me.rowCompanyType, StatementType.Insert))
        Me.EndLevelCompanytype()
    End Sub
    #End Region

    #Region "Update"
    ''' <summary>
    ''' Writes both non-key columns, matched by CompanyTypeID. The UPDLOCK check before it ensures
    ''' the stored row still equals what the caller loaded.
    ''' </summary>
    Private Sub UpdateCompanytype()
        Me.CheckOptimisticConcurrencyCompanytype()
        Me.AfterConfirmCompanytype()
        Dim loCmd As ReadWriteCommand
        loCmd = Me.connDefault.GetCommand("UPDATE [CompanyType] SET [CompanyTypeInactive]=@CompanyTypeInactive, [CompanyTypeDesc]=@CompanyTypeDesc  WHERE [CompanyTypeID] = @CompanyTypeID", False)
        If loCmd.IDbCommand.Parameters.Count = 0 Then
            Dim loParamCompanyTypeInactive As SqlParameter = New SqlParameter("@CompanyTypeInactive", SqlDbType.Bit)
            Dim loParamCompanyTypeDesc As SqlParameter = New SqlParameter("@CompanyTypeDesc", SqlDbType.VarChar, 50)
            Dim loParamCompanyTypeID As SqlParameter = New SqlParameter("@CompanyTypeID", SqlDbType.SmallInt)
            loCmd.IDbCommand.Parameters.Add(loParamCompanyTypeInactive)
            loCmd.IDbCommand.Parameters.Add(loParamCompanyTypeDesc)
            loCmd.IDbCommand.Parameters.Add(loParamCompanyTypeID)
        End If
        ' SetParameter indexes follow the order in which the parameters were added: Inactive, then
        ' Desc, then ID.
        loCmd.SetParameter(0, Me.rowCompanyType.Item("CompanyTypeInactive"))
        loCmd.SetParameter(1, Me.rowCompanyType.Item("CompanyTypeDesc"))
        loCmd.SetParameter(2, Me.rowCompanyType.Item("CompanyTypeID"))
        loCmd.ExecuteStmt()
        Me.OnCompanyTypeUpdated(New CompanyTypeEventArgs(Me.rowCompanyType, StatementType.Update))
        Me.EndLevelCompanytype()
    End Sub
    #End Region

    #Region "Delete"
    Private Sub Delete()
        ' Gx_mode is set to Delete so the concurrency check runs and the Updating handlers see
        ' StatementType.Delete.
        Me.Gx_mode = StatementType.Delete
        Me.CheckOptimisticConcurrencyCompanytype()
        Me.AfterConfirmCompanytype()

        Dim loCmd As ReadWriteCommand
        loCmd = Me.connDefault.GetCommand("DELETE FROM [CompanyType]  WHERE [CompanyTypeID] = @CompanyTypeID", False)
        If loCmd.IDbCommand.Parameters.Count = 0 Then
            Dim loParamCompanyTypeID As SqlParameter = New SqlParameter("@CompanyTypeID", SqlDbType.SmallInt)
            loCmd.IDbCommand.Parameters.Add(loParamCompanyTypeID)
        End If

        ' The foreign-key error mask makes a referential violation show up in ForeignKeyError,
        ' checked after execution.
        loCmd.ErrorMask = ErrorMask.FkConstraint
        loCmd.SetParameter(0, Me.rowCompanyType.Item("CompanyTypeID"))
        loCmd.ExecuteStmt()
        ' When the delete hits a foreign key, CheckDeleteErrorsCompanytype names the table that
        ' still refers to this type and throws that table's exception.
        If loCmd.ForeignKeyError Then
            Me.CheckDeleteErrorsCompanytype()
        End If
        Me.OnCompanyTypeUpdated(New CompanyTypeEventArgs(Me.rowCompanyType, StatementType.Delete))
        ' Marks the working copy Deleted. Gx_mode is saved in sMode25 and restored around
        ' EndLevelCompanytype, so the mode stays the same after this method.
        Me.rowCompanyType.Delete()
        Me.sMode25 = Me.Gx_mode
        Me.Gx_mode = StatementType.Delete
        Me.EndLevelCompanytype()
        Me.Gx_mode = Me.sMode25
    End Sub
    #End Region

    #Region "DeleteErrors"
    ''' <summary>
    ''' Company is checked before Product, so a type used by both raises
    ''' CompanyInvalidDeleteException. If neither table has a matching row, the method returns
    ''' without throwing and Delete carries on. Each lookup uses its own read-only connection,
    ''' closed on both paths.
    ''' </summary>
    Private Sub CheckDeleteErrorsCompanytype()
        Dim loReadDelCompany As IDataReader
        Dim loCmdDelCompany As ReadOnlyCommand
        Dim loReadDelProduct As IDataReader
        Dim loCmdDelProduct As ReadOnlyCommand
        Dim loConnectionDelProduct As ReadOnlyConnection
        Dim loConnection As ReadOnlyConnection = Me.dsDefault.GetReadOnlyConnection
        loCmdDelCompany = loConnection.GetCommand("SELECT [CompanyID] FROM [Company] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID ", False)
        If loCmdDelCompany.IDbCommand.Parameters.Count = 0 Then
            Dim loParamCompanyTypeID As SqlParameter = New SqlParameter("@CompanyTypeID", SqlDbType.SmallInt)
            loCmdDelCompany.IDbCommand.Parameters.Add(loParamCompanyTypeID)
        End If
        loCmdDelCompany.SetParameter(0, Me.rowCompanyType.Item("CompanyTypeID"))
        loReadDelCompany = loCmdDelCompany.FetchData
        If loCmdDelCompany.HasMoreRows Then
            loReadDelCompany.Close()
            Me.dsDefault.CloseConnection(loConnection)
            Throw New CompanyInvalidDeleteException(String.Format(Me.resourceManager.GetString("del"), "Company"))
        End If
        loReadDelCompany.Close()
        Me.dsDefault.CloseConnection(loConnection)

        loConnectionDelProduct = Me.dsDefault.GetReadOnlyConnection
        loCmdDelProduct = loConnectionDelProduct.GetCommand("SELECT [ProductID] FROM [Product] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID ", False)
        If loCmdDelProduct.IDbCommand.Parameters.Count = 0 Then
            Dim loParamCompanyTypeID As SqlParameter = New SqlParameter("@CompanyTypeID", SqlDbType.SmallInt)
            loCmdDelProduct.IDbCommand.Parameters.Add(loParamCompanyTypeID)
        End If
        loCmdDelProduct.SetParameter(0, Me.rowCompanyType.Item("CompanyTypeID"))
        loReadDelProduct = loCmdDelProduct.FetchData
        If loCmdDelProduct.HasMoreRows Then
            loReadDelProduct.Close()
            Me.dsDefault.CloseConnection(loConnectionDelProduct)
            Throw New ProductInvalidDeleteException(String.Format(Me.resourceManager.GetString("del"), "Product"))
        End If
        loReadDelProduct.Close()
        Me.dsDefault.CloseConnection(loConnectionDelProduct)
    End Sub
    #End Region

    #Region "EndLevel"
    Private Sub EndLevelCompanytype()
        If Not (Me.Gx_mode = StatementType.Insert) Then
        End If
    End Sub
    #End Region


    #Region "Scan Methods"
    ''' <summary>
    ''' Builds the scan query with no parameters; the numbers are formatted into the SQL text.
    ''' Example: startRow 20, maxRows 10 excludes the first 20 IDs in order and takes the next 10,
    ''' which are rows 21 to 30. Startrow 0 uses a plain TOP maxRows; negative maxRows drops TOP and
    ''' returns every row.
    ''' </summary>
    Private Sub ScanStartCompanytype(ByVal startRow As Integer, ByVal maxRows As Integer)
        Me.connCompanyTypeSelect4 = Me.dsDefault.GetReadOnlyConnection
        If maxRows >= 0 Then
            If startRow = 0 Then
                Me.scmdbuf = "SELECT TOP " & maxRows.ToString() & "  [CompanyTypeID], [CompanyTypeInactive], [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) ORDER BY [CompanyTypeID]"
            Else
                Me.scmdbuf = "SELECT [CompanyTypeID], [CompanyTypeInactive], [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) WHERE [CompanyTypeID] IN ( SELECT TOP " & maxRows.ToString() & " [CompanyTypeID]  FROM [CompanyType] (NOLOCK) WHERE [CompanyTypeID] NOT IN ( SELECT TOP " & startRow.ToString() & " [CompanyTypeID]  FROM [CompanyType] (NOLOCK) ORDER BY [CompanyTypeID]) ORDER BY [CompanyTypeID]) ORDER BY [CompanyTypeID]"
            End If
        Else
            Me.scmdbuf = "SELECT [CompanyTypeID], [CompanyTypeInactive], [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) ORDER BY [CompanyTypeID] "
        End If

        Me.cmCompanyTypeSelect4 = Me.connCompanyTypeSelect4.GetCommand(Me.scmdbuf, False)
        Me.CompanyTypeSelect4 = Me.cmCompanyTypeSelect4.FetchData
        ' RcdFound25 is cleared so that ScanLoadCompanytype alone decides, from HasMoreRows,
        ' whether a current record exists.
        Me.RcdFound25 = 0
        Me.ScanLoadCompanytype()
    End Sub

    Private Sub ScanNextCompanytype()
        ' Read's result is stored in HasMoreRows so that ScanLoadCompanytype stops at the end of
        ' the reader.
        Me.cmCompanyTypeSelect4.HasMoreRows = Me.CompanyTypeSelect4.Read
        Me.RcdFound25 = 0
        Me.ScanLoadCompanytype()
    End Sub

    ''' <summary>
    ''' Copies the reader's current record into rowCompanyType and sets RcdFound25 to 1. At the end
    ''' of the data, RcdFound25 stays 0 and the row is not touched.
    ''' </summary>
    Private Sub ScanLoadCompanytype()
        Me.Gx_mode = StatementType.Select
        If Me.cmCompanyTypeSelect4.HasMoreRows Then
            Me.RcdFound25 = 1
            Me.rowCompanyType("CompanyTypeID") = Me.dsDefault.Db.GetInt16(Me.CompanyTypeSelect4, 0)
            Me.rowCompanyType("CompanyTypeInactive") = Me.dsDefault.Db.GetBoolean(Me.CompanyTypeSelect4, 1)
            Me.rowCompanyType("CompanyTypeDesc") = Me.dsDefault.Db.GetString(Me.CompanyTypeSelect4, 2)
        End If
    End Sub

    ''' <summary>
    ''' Closes the scan reader and its connection; LoadDataCompanytype calls it whether or not any
    ''' row was read.
    ''' </summary>
    Private Sub ScanEndCompanytype()
      Me.CompanyTypeSelect4.Close()
      Me.dsDefault.CloseConnection(Me.connCompanyTypeSelect4)
    End Sub
    #End Region

#Region "After Confirm"
    ''' <summary>
    ''' Raises CompanyTypeUpdating with the current Gx_mode before the SQL runs, so handlers can see
    ''' or change the row first. An exception from a handler stops the statement and rolls back the
    ''' batch.
    ''' </summary>
    Private Sub AfterConfirmCompanytype()
        Me.OnCompanyTypeUpdating(New CompanyTypeEventArgs(Me.rowCompanyType, Me.Gx_mode))
    End Sub
#End Region

    #Region "Load methods"
    ''' <summary>
    ''' A new detached row is needed for each record, because a DataRow instance can belong to a
    ''' table only once.
    ''' </summary>
    Private Sub CreateNewRowCompanytype()
        Me.rowCompanyType = Me.CompanyTypeSet.CompanyType.NewCompanyTypeRow()
    End Sub

    Private Sub LoadChildCompanytype(ByVal startRow As Integer, ByVal maxRows As Integer)
        Me.CreateNewRowCompanytype()
        Me.ScanStartCompanytype(startRow, maxRows)
        Me.LoadDataCompanytype(maxRows)
    End Sub

    ''' <summary>
    ''' Counts loaded rows against maxRows. Example: maxRows 10 stops after the tenth row, while -1
    ''' never equals the counter, so every row is loaded. BeginLoadData and EndLoadData hold back
    ''' notifications, index upkeep and constraint checks until the load ends.
    ''' </summary>
    Private Sub LoadDataCompanytype(ByVal maxRows As Integer)
        Me.CompanyTypeSet.CompanyType.BeginLoadData()
        Dim liFetchedRows As Integer = 0
        If Not Me.RcdFound25 = 0 Then
            ' Copies the first record into the fresh row that LoadChildCompanytype created, so the
            ' loop starts with a filled row.
            Me.ScanLoadCompanytype()
            ' Each pass adds the filled row, creates an empty one and reads the next record into
            ' it. The loop ends when the reader runs out or maxRows rows have been added.
            Do While Not (Me.RcdFound25 = 0) AndAlso Not (liFetchedRows = maxRows)
                liFetchedRows = liFetchedRows + 1
                Me.LoadRowCompanytype()
                Me.CreateNewRowCompanytype()
                Me.ScanNextCompanytype()
            Loop
        End If
        Me.ScanEndCompanytype()
        Me.CompanyTypeSet.CompanyType.EndLoadData()

    End Sub

Private Sub AddRowCompanytype()
Me.CompanyTypeSet.CompanyType.AddCompanyTypeRow(Me.rowCompanyType)
End Sub
    #End Region


    ''' <summary>
    ''' Raised after each insert, update or delete runs, inside the open transaction.
    ''' </summary>
    Public Event CompanyTypeUpdated As CompanyTypeUpdateEventHandler
Private Sub OnCompanyTypeUpdated(ByVal e As CompanyTypeEventArgs)
        RaiseEvent CompanyTypeUpdated(Me, e)
    End Sub

    ''' <summary>
    ''' Raised before each write, from AfterConfirmCompanytype.
    ''' </summary>
    Public Event CompanyTypeUpdating As CompanyTypeUpdateEventHandler
    Private Sub OnCompanyTypeUpdating(ByVal e As CompanyTypeEventArgs)
        RaiseEvent CompanyTypeUpdating(Me, e)
    End Sub

    ''' <summary>
    ''' Disposes the DataStore made by InitializeMembers; every public operation calls it in Finally
    ''' or before rethrowing.
    ''' </summary>
    Protected Sub Cleanup()
        Me.dsDefault.Dispose()
    End Sub

#Region "Member variables"

    ''' <summary>
    ''' Passes the row being written and the statement type to CompanyTypeUpdating and
    ''' CompanyTypeUpdated handlers. For deletes, Row is the working copy that holds the original
    ''' values.
    ''' </summary>
    Public Class CompanyTypeEventArgs
        Inherits EventArgs

        Public Sub New(ByVal row As CompanyTypeDataSet.CompanyTypeRow, ByVal statementType As StatementType)
            MyBase.New()
            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As StatementType
            Get
                Return _statementType
            End Get
        End Property

        Public _statementType As StatementType

        Public Property Row() As CompanyTypeDataSet.CompanyTypeRow
            Get
                Return Me._dataRow
            End Get
            Set(ByVal Value As CompanyTypeDataSet.CompanyTypeRow)
                Me._dataRow = Value
            End Set
        End Property

        Public _dataRow As CompanyTypeDataSet.CompanyTypeRow
    End Class

    ''' <summary>
    ''' Each exception type keeps the protected serialization constructor, so it can be deserialized
    ''' when it crosses an application-domain or remoting boundary, as a MarshalByRefObject adapter
    ''' may do.
    ''' </summary>
    <Serializable()> Public Class CompanyTypeNotFoundException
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

    <Serializable()> Public Class CompanyTypeDataLockedException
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

    <Serializable()> Public Class CompanyTypeDataChangedException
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

    <Serializable()> Public Class CompanyInvalidDeleteException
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

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> Public Class ProductInvalidDeleteException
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

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class


    ''' <summary>
    ''' Handler signature shared by CompanyTypeUpdating and CompanyTypeUpdated.
    ''' </summary>
    Public Delegate Sub CompanyTypeUpdateEventHandler(ByVal sender As Object, ByVal e As CompanyTypeEventArgs)


''' <summary>
''' Clears the per-operation flags and the original-value holders. When the adapter has no usable
''' transaction, such as none assigned or one with no connection, it takes the transaction stored in
''' the thread's named data slot, so calls on one thread can share an outer transaction.
''' </summary>
Private Sub Initialize()
        Me.resourceManager = Deklarit.Utils.ResourceManager.Instance
        Me.RcdFound25 = 0
        Me._Gxremove = False
        Me.m__CompanyTypeInactiveOriginal = New Object()
        Me.m__CompanyTypeDescOriginal = New Object()
        Me.scmdbuf = ""
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            Me.Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub

    ''' <summary>
    ''' Set to 1 when the last key lookup or scan step found a record, and 0 otherwise.
    ''' </summary>
    Dim RcdFound25 As Short
    Dim scmdbuf As String
    Dim _Gxremove As Boolean
    Dim dsDefault As DataStore
    Dim resourceManager As System.Resources.ResourceManager
    Dim connCompanyTypeSelect1 As ReadOnlyConnection
    Dim cmCompanyTypeSelect1 As ReadOnlyCommand
    Dim CompanyTypeSelect1 As IDataReader
    Dim connDefault As ReadWriteConnection
    Dim connCompanyTypeSelect4 As ReadOnlyConnection
    Dim cmCompanyTypeSelect4 As ReadOnlyCommand
    Dim CompanyTypeSelect4 As IDataReader
    ''' <summary>
    ''' Statement type of the row being processed. It is set from the row state in
    ''' ReadRowCompanytype, forced to Select during scans and saved in sMode25 where it is restored.
    ''' </summary>
    Dim Gx_mode As StatementType
    Dim sMode25 As StatementType
    ''' <summary>
    ''' Column values as first loaded, compared with the locked database row by
    ''' CheckOptimisticConcurrencyCompanytype.
    ''' </summary>
    Dim m__CompanyTypeInactiveOriginal As Object
    Dim m__CompanyTypeDescOriginal As Object


#End Region
End Class
