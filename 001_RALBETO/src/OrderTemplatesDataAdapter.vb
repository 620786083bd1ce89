Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Adapter for the OrderTemplates header table and its OrderTemplatesDetails child table. It
''' satisfies both the generic IDataAdapter contract and the typed IOrderTemplatesDataAdapter
''' contract, and each interface member forwards to the typed public methods below.
''' </summary>
Public Class OrderTemplatesDataAdapter
  Inherits MarshalByRefObject
  Implements IDataAdapter
  Implements IOrderTemplatesDataAdapter

  ''' <summary>
  ''' Target dataset. Each Fill and Update replaces it with the caller's dataset right after
  ''' InitializeMembers has created a throwaway one.
  ''' </summary>
  Public OrderTemplatesSet As OrderTemplatesDataSet
  ''' <summary>
  ''' Read by Update when it asks the store for a read-write connection. Initialize replaces it from
  ''' a named thread data slot when it is Nothing or has no connection.
  ''' </summary>
  Public daCurrentTransaction As IDbTransaction
  ''' <summary>
  ''' Current detail row. The scan, check and write methods read and write it instead of taking a
  ''' parameter, so callers must set it before calling them.
  ''' </summary>
  Public rowOrderTemplatesDetails As OrderTemplatesDataSet.OrderTemplatesDetailsRow
  ''' <summary>
  ''' Current header row, shared the same way. GetByPrimaryKey and ScanByCompanyID take their key or
  ''' filter value from whatever row is in it.
  ''' </summary>
  Public rowOrderTemplates As OrderTemplatesDataSet.OrderTemplatesRow
  ''' <summary>
  ''' When not Nothing, Fill(dataSet) treats element 0's Value as an OrderTemplateID and loads just
  ''' that template. GetFillParameters creates the array.
  ''' </summary>
  Public fillDataParameters As SqlParameter()
  ''' <summary>
  ''' Created anew by every InitializeMembers call and disposed by Cleanup, so it is valid only for
  ''' the duration of one public call.
  ''' </summary>
  Private dsDefault As Deklarit.Data.DataStore
  Private resourceManager As System.Resources.ResourceManager ' Resource Manager
  ''' <summary>
  ''' 1 while the header reader or the primary-key lookup sits on a row, 0 otherwise. Load loops
  ''' stop on 0, and FillByOrderTemplateID turns it into its Boolean result.
  ''' </summary>
  Private RcdFound32 As Int16
  ''' <summary>
  ''' Same role as RcdFound32, but for the detail reader. LoadDataOrdertemplatesdetails loops while
  ''' it is nonzero.
  ''' </summary>
  Private RcdFound33 As Int16
  ''' <summary>
  ''' SQL text assembled by the paging scans, because the TOP counts are spliced in as literals
  ''' rather than passed as parameters.
  ''' </summary>
  Private scmdbuf As String
  ' Nullable columns temporary storage.
  Private _Gxremove As Boolean
  ''' <summary>
  ''' Captured by ReadRowOrdertemplatesdetails and compared with the database in
  ''' CheckOptimisticConcurrencyOrdertemplatesdetails. For added rows it holds the current value
  ''' instead of an original one.
  ''' </summary>
  Private m__OrderTemplateQtyOriginal As Object
  Private m__OrderTemplatePriceOriginal As Object
  Private m__OrderTemplateItemTypeOriginal As Object
  Private m__OrderTemplateNoteOriginal As Object
  ''' <summary>
  ''' True when the current detail row was in the Deleted state.
  ''' ProcessNestedLevelOrdertemplatesdetails uses it to route the row to
  ''' DeleteOrdertemplatesdetails.
  ''' </summary>
  Private _Gxremove21 As Boolean
  ''' <summary>
  ''' Header counterparts of the detail originals, captured by ReadRowOrdertemplates and compared in
  ''' CheckOptimisticConcurrencyOrdertemplates.
  ''' </summary>
  Private m__OrderTemplateDescriptionOriginal As Object
  Private m__OrderTemplateActiveOriginal As Object
  Private m__CompanyIDOriginal As Object

  ''' <summary>
  ''' Connection, command and reader used only by GetInternalRecordCountByCompanyID, which closes
  ''' both before returning.
  ''' </summary>
  Private connOrderTemplatesSelect1 As Deklarit.Data.ReadOnlyConnection
  Private cmOrderTemplatesSelect1 As Deklarit.Data.ReadOnlyCommand
  Private OrderTemplatesSelect1 As IDataReader

  ''' <summary>
  ''' Connection, command and reader used only by GetInternalRecordCount.
  ''' </summary>
  Private connOrderTemplatesSelect2 As Deklarit.Data.ReadOnlyConnection
  Private cmOrderTemplatesSelect2 As Deklarit.Data.ReadOnlyCommand
  Private OrderTemplatesSelect2 As IDataReader
  ''' <summary>
  ''' Read-write connection opened by Update. Every UPDLOCK check and every INSERT, UPDATE and
  ''' DELETE goes through it, so they all share Update's transaction.
  ''' </summary>
  Private connDefault As ReadWriteConnection
  ''' <summary>
  ''' Detail reader state. It stays open from ScanStartOrdertemplatesdetails through ScanNext calls
  ''' until ScanEndOrdertemplatesdetails closes it.
  ''' </summary>
  Private connOrderTemplatesDetailsSelect2 As Deklarit.Data.ReadOnlyConnection
  Private cmOrderTemplatesDetailsSelect2 As Deklarit.Data.ReadOnlyCommand
  Private OrderTemplatesDetailsSelect2 As IDataReader
  ''' <summary>
  ''' Header reader state, shared by ScanStartOrdertemplates and ScanByCompanyID and closed by
  ''' ScanEndOrdertemplates.
  ''' </summary>
  Private connOrderTemplatesSelect5 As Deklarit.Data.ReadOnlyConnection
  Private cmOrderTemplatesSelect5 As Deklarit.Data.ReadOnlyCommand
  Private OrderTemplatesSelect5 As IDataReader

  ''' <summary>
  ''' Statement type of the operation in progress. It is passed to Updating events, and the
  ''' concurrency checks skip their lookup when it is Insert.
  ''' </summary>
  Private Gx_mode As StatementType
  ''' <summary>
  ''' Saved copies of Gx_mode, used where a nested step overwrites it and the caller's value has to
  ''' be restored afterwards.
  ''' </summary>
  Private sMode32 As StatementType
  Private sMode33 As StatementType


  ''' <summary>
  ''' Runs first in every public operation. It resets the per-call fields and opens a new SQL Server
  ''' data store on the configured connection string.
  ''' </summary>
  Private Sub InitializeMembers()
    OrderTemplatesSet = New OrderTemplatesDataSet()
    Initialize()
    dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
  End Sub

  ''' <summary>
  ''' Transaction joined by Update. When it is left unset, Initialize fills it from the thread data
  ''' slot.
  ''' </summary>
  Property Transaction() As IDbTransaction
    Get
      Return daCurrentTransaction
    End Get
    Set(ByVal Value As IDbTransaction)
      daCurrentTransaction = Value
    End Set
  End Property

  ''' <summary>
  ''' The getter returns Passthrough whatever was assigned, because the setter keeps nothing.
  ''' </summary>
  Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
    Get
      Return System.Data.MissingMappingAction.Passthrough
    End Get
    Set(ByVal Value As MissingMappingAction)
    End Set
  End Property

  ''' <summary>
  ''' The getter returns Ignore. Assigned values are not kept.
  ''' </summary>
  Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
    Get
      Return System.Data.MissingSchemaAction.Ignore
    End Get
    Set(ByVal Value As MissingSchemaAction)
    End Set
  End Property

  ''' <summary>
  ''' A new, empty DataTableMappingCollection is built on every read, so mappings added to a
  ''' returned instance are not seen on the next read.
  ''' </summary>
  Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
    Get
      Dim mappingCollection As System.Data.Common.DataTableMappingCollection = _
       New System.Data.Common.DataTableMappingCollection()
      Return mappingCollection
    End Get
  End Property

  ''' <summary>
  ''' Returns the tables already present in the dataset, copied into an array of matching size. The
  ''' database is not queried and schemaType is not consulted.
  ''' </summary>
  Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
    Dim table(dataSet.Tables.Count - 1) As DataTable
    dataSet.Tables.CopyTo(table, 0)
    Return table
  End Function


  ''' <summary>
  ''' Loads the template whose key is in the record's OrderTemplateID column. The Int32 overload
  ''' throws when no such template exists.
  ''' </summary>
  Public Overridable Function Fill(ByVal dataSet As OrderTemplatesDataSet, ByVal dataRecord As IDataRecord) As Integer
    Return Fill(dataSet, CType(dataRecord.Item("OrderTemplateID"), Int32))
  End Function


  ''' <summary>
  ''' Same as the IDataRecord overload, but for a DataRow. The key column must hold a value
  ''' convertible to Int32.
  ''' </summary>
  Public Overridable Function Fill(ByVal dataSet As OrderTemplatesDataSet, ByVal dataRecord As DataRow) As Integer
    Return Fill(dataSet, CType(dataRecord.Item("OrderTemplateID"), Int32))
  End Function

  ''' <summary>
  ''' The key is placed on a new, detached row because GetByPrimaryKey reads its parameter from
  ''' rowOrderTemplates. A match adds the header and its details to the dataset and returns True; no
  ''' match returns False and adds nothing.
  ''' </summary>
  Public Overridable Function FillByOrderTemplateID(ByVal dataSet As OrderTemplatesDataSet, ByVal orderTemplateID As Int32) As Boolean Implements IOrderTemplatesDataAdapter.FillByOrderTemplateID
    InitializeMembers()
    OrderTemplatesSet = dataSet
    rowOrderTemplates = OrderTemplatesSet.OrderTemplates.NewOrderTemplatesRow()
    rowOrderTemplates.OrderTemplateID = orderTemplateID
    Try
      LoadTableOrdertemplates()
      ' Marks the loaded rows Unchanged, so a later Update does not try to write them back as
      ' inserts.
      dataSet.AcceptChanges()
    Finally
      Cleanup()
    End Try
    ' RcdFound32 is set by GetByPrimaryKey and stays valid after Cleanup, because Cleanup only
    ' disposes the store.
    If (RcdFound32 = 0) Then
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Strict variant of FillByOrderTemplateID: a missing key becomes an
  ''' OrderTemplatesNotFoundException carrying a formatted resource message. On success it returns
  ''' 0, not a row count.
  ''' </summary>
  Public Overridable Function Fill(ByVal dataSet As OrderTemplatesDataSet, ByVal orderTemplateID As Int32) As Integer Implements IOrderTemplatesDataAdapter.Fill
    If Not FillByOrderTemplateID(dataSet, orderTemplateID) Then
      Throw New OrderTemplatesNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "OrderTemplates"))
    End If
    Return 0
  End Function

  ''' <summary>
  ''' With fill parameters set, it loads one template by key, for example Value 42 loads template 42
  ''' or throws. Otherwise it loads every template. A maxRows of -1 disables both TOP in the SQL and
  ''' the row limit in the load loop.
  ''' </summary>
  Public Overridable Function Fill(ByVal dataSet As OrderTemplatesDataSet) As Integer Implements IOrderTemplatesDataAdapter.Fill
    If Not (fillDataParameters Is Nothing) Then
      Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString))
    Else
      Try
        InitializeMembers()
        OrderTemplatesSet = dataSet
        LoadChildOrdertemplates(0, -1)
        dataSet.AcceptChanges()
      Finally
        Cleanup()
      End Try
    End If
    Return 0
  End Function

  Public Overridable Function FillByCompanyID(ByVal dataSet As OrderTemplatesDataSet, ByVal companyID As Int32) As Integer Implements IOrderTemplatesDataAdapter.FillByCompanyID
    InitializeMembers()
    OrderTemplatesSet = dataSet
    rowOrderTemplates = OrderTemplatesSet.OrderTemplates.NewOrderTemplatesRow()
    rowOrderTemplates.CompanyID = companyID
    Try
      LoadByCompanyID(0, -1)
      dataSet.AcceptChanges()
    Finally
      Cleanup()
    End Try
    Return 0
  End Function

  ''' <summary>
  ''' Paged form of FillByCompanyID, ordered by OrderTemplateID. For example, startRow 20 and
  ''' maxRows 10 load the 21st through 30th templates of that company. A negative maxRows loads them
  ''' all and ignores startRow.
  ''' </summary>
  Public Overridable Function FillPageByCompanyID(ByVal dataSet As OrderTemplatesDataSet, ByVal companyID As Int32, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderTemplatesDataAdapter.FillPageByCompanyID
    InitializeMembers()
    OrderTemplatesSet = dataSet
    rowOrderTemplates = OrderTemplatesSet.OrderTemplates.NewOrderTemplatesRow()
    rowOrderTemplates.CompanyID = companyID
    Try
      LoadByCompanyID(startRow, maxRows)
      dataSet.AcceptChanges()
    Finally
      Cleanup()
    End Try
    Return 0
  End Function

  ''' <summary>
  ''' Counts templates for one company on a fresh store, and disposes the store even when the query
  ''' throws.
  ''' </summary>
  Public Overridable Function GetRecordCountByCompanyID(ByVal companyID As Int32) As Integer Implements IOrderTemplatesDataAdapter.GetRecordCountByCompanyID
    InitializeMembers()
    Try
      Return GetInternalRecordCountByCompanyID(companyID)
    Finally
      Cleanup()
    End Try
  End Function

  ''' <summary>
  ''' Runs SELECT COUNT(*) under NOLOCK, so the figure can include rows from transactions that have
  ''' not committed and can differ from what a following fill returns.
  ''' </summary>
  Private Function GetInternalRecordCountByCompanyID(ByVal companyID As Int32) As Integer
    connOrderTemplatesSelect1 = dsDefault.GetReadOnlyConnection()

    cmOrderTemplatesSelect1 = connOrderTemplatesSelect1.GetCommand("SELECT COUNT(*) FROM [OrderTemplates] (NOLOCK) " & _
"WHERE [CompanyID] = @CompanyID ", False)
    ' The parameter is added only to a command that has none yet, so a command that already
    ' carries it does not get a second copy.
    If cmOrderTemplatesSelect1.IDbCommand.Parameters.Count = 0 Then
      cmOrderTemplatesSelect1.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
    End If


    cmOrderTemplatesSelect1.SetParameter(0, companyID)


    ' Forward only datareader in order to minimize memory use.
    OrderTemplatesSelect1 = cmOrderTemplatesSelect1.FetchData()
    ' Determine RecordCount if possible
    Dim RecordCount0 As Integer
    ' A database NULL in the count column is reported as 0.
    If Not OrderTemplatesSelect1.IsDBNull(0) Then
      RecordCount0 = OrderTemplatesSelect1.GetInt32(0)
    Else
      RecordCount0 = 0
    End If
    ' The reader and its connection are released before returning, because no Finally block here
    ' would do it.
    OrderTemplatesSelect1.Close()
    dsDefault.CloseConnection(connOrderTemplatesSelect1)
    Return RecordCount0
  End Function

  ''' <summary>
  ''' An OrderTemplatesDataSet is filled directly.
  ''' </summary>
  Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer
    ' A typed dataset is filled in place. Any other dataset gets a temporary typed one filled and
    ' then merged in, so the caller's tables receive the rows through Merge.
    OrderTemplatesSet = TryCast(dataSet, OrderTemplatesDataSet)
    If Not OrderTemplatesSet Is Nothing Then
      Return Fill(OrderTemplatesSet)
    Else
      OrderTemplatesSet = New OrderTemplatesDataSet()
      Fill(OrderTemplatesSet)
      dataSet.Merge(OrderTemplatesSet)
      Return 0
    End If
  End Function

  ''' <summary>
  ''' Explicit IDataAdapter.Fill implementation, forwarding to the public Fill(DataSet).
  ''' </summary>
  Private Function IDataAdapter_Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill
    Return Me.Fill(dataSet)
  End Function

  ''' <summary>
  ''' Explicit typed-interface Fill implementation, forwarding to the same public method.
  ''' </summary>
  Private Function IOrderTemplatesDataAdapter_Fill(ByVal dataSet As DataSet) As Integer Implements IOrderTemplatesDataAdapter.Fill
    Return Me.Fill(dataSet)
  End Function

  ''' <summary>
  ''' Pages over all templates by OrderTemplateID with the same startRow and maxRows rules as
  ''' FillPageByCompanyID. Each loaded header brings its detail rows.
  ''' </summary>
  Public Overridable Function FillPage(ByVal dataSet As OrderTemplatesDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderTemplatesDataAdapter.FillPage
    InitializeMembers()
    OrderTemplatesSet = dataSet
    Try
      LoadChildOrdertemplates(startRow, maxRows)
      dataSet.AcceptChanges()
    Finally
      Cleanup()
    End Try
    Return 0
  End Function

  ''' <summary>
  ''' Counts all templates on a fresh store. Like the company variant, it uses NOLOCK.
  ''' </summary>
  Public Overridable Function GetRecordCount() As Integer Implements IOrderTemplatesDataAdapter.GetRecordCount
    InitializeMembers()
    Try
      Return GetInternalRecordCount()
    Finally
      Cleanup()
    End Try
  End Function

  ''' <summary>
  ''' Same single-row COUNT(*) pattern as GetInternalRecordCountByCompanyID, without a filter, so it
  ''' needs no parameter.
  ''' </summary>
  Private Function GetInternalRecordCount() As Integer
    connOrderTemplatesSelect2 = dsDefault.GetReadOnlyConnection()

    cmOrderTemplatesSelect2 = connOrderTemplatesSelect2.GetCommand("SELECT COUNT(*) FROM [OrderTemplates] (NOLOCK) ", False)
    ' Forward only datareader in order to minimize memory use.
    OrderTemplatesSelect2 = cmOrderTemplatesSelect2.FetchData()
    ' Determine RecordCount if possible
    Dim RecordCount1 As Integer
    If Not OrderTemplatesSelect2.IsDBNull(0) Then
      RecordCount1 = OrderTemplatesSelect2.GetInt32(0)
    Else
      RecordCount1 = 0
    End If
    OrderTemplatesSelect2.Close()
    dsDefault.CloseConnection(connOrderTemplatesSelect2)
    Return RecordCount1
  End Function

  ''' <summary>
  ''' Creates the one-element parameter array on first call and stores it in fillDataParameters.
  ''' Setting its Value afterwards makes Fill(dataSet) load only that OrderTemplateID.
  ''' </summary>
  Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
    If fillDataParameters Is Nothing Then
      Dim OrderTemplateID As SqlParameter = New SqlParameter("OrderTemplateID", SqlDbType.Int)
      fillDataParameters = New SqlParameter() {OrderTemplateID}
    End If
    Return fillDataParameters
  End Function

  ''' <summary>
  ''' Writes pending header changes in one transaction: added rows are inserted, deleted rows
  ''' deleted, other changed rows updated. Detail rows are handled by
  ''' ProcessNestedLevelOrdertemplatesdetails, which header insert, update and delete call. Any
  ''' exception rolls back everything and is rethrown.
  ''' </summary>
  Public Overridable Function Update(ByVal dataSet As DataSet) As Integer
    ' CType fails with InvalidCastException for a dataset of another type, before any connection
    ' is taken.
    Dim typedSet As OrderTemplatesDataSet = CType(dataSet, OrderTemplatesDataSet)
    InitializeMembers()
    ' The connection joins daCurrentTransaction when one is set, so the caller's transaction and
    ' this adapter's writes can share one unit of work.
    connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
    OrderTemplatesSet = typedSet
    If Not OrderTemplatesSet Is Nothing Then
      Try
        Dim currRow As OrderTemplatesDataSet.OrderTemplatesRow
        connDefault.BeginTransaction()
        Try
          For Each currRow In OrderTemplatesSet.OrderTemplates
            rowOrderTemplates = currRow
            ' Unchanged rows are skipped. Only rows that Helpers.IsRowChanged reports as changed
            ' cause database work.
            If Helpers.IsRowChanged(rowOrderTemplates) Then
              ' Must run before the branch below. It captures original values for the concurrency
              ' check and, for a deleted row, replaces rowOrderTemplates with a readable copy of
              ' its original values.
              ReadRowOrdertemplates()
              ' The Added test comes first. Otherwise _Gxremove, set by ReadRowOrdertemplates,
              ' separates deletes from updates.
              If rowOrderTemplates.RowState = DataRowState.Added Then
                InsertOrdertemplates()
              ElseIf _Gxremove Then
                Delete()
              Else
                UpdateOrdertemplates()
              End If
            End If
          Next
          connDefault.Commit()
          ' AcceptChanges runs only after Commit. After a rollback the row states stay as they
          ' were, so the same dataset can be submitted again.
          dataSet.AcceptChanges()
        Catch ex As Exception
          ' Rollback comes before the rethrow, so no partial header or detail write survives a
          ' failed row.
          connDefault.Rollback()
          Throw
        End Try
      Finally
        Cleanup()
      End Try
    Else
      ' A null DataSet is refused. The read-write connection is already taken at this point, so
      ' the store is released first.
      Cleanup()
      Throw New ArgumentException(resourceManager.GetString("nulldset"))
    End If
    Return 0
  End Function

  ''' <summary>
  ''' Explicit IDataAdapter.Update implementation, forwarding to the public Update.
  ''' </summary>
  Private Function IDataAdapter_Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
    Return Me.Update(dataSet)
  End Function

  ''' <summary>
  ''' Explicit typed-interface Update implementation, forwarding to the public Update.
  ''' </summary>
  Private Function IOrderTemplatesDataAdapter_Update(ByVal dataSet As DataSet) As Integer Implements IOrderTemplatesDataAdapter.Update
    Return Me.Update(dataSet)
  End Function


  ''' <summary>
  ''' Adds the current scanned detail row to the dataset's detail table.
  ''' </summary>
  Private Sub LoadRowOrdertemplatesdetails()
    AddRowOrdertemplatesdetails()
  End Sub

  ''' <summary>
  ''' Counterpart of ReadRowOrdertemplates for the current detail row: it sets Gx_mode from the row
  ''' state and captures the four non-key originals.
  ''' </summary>
  Private Sub ReadRowOrdertemplatesdetails()
    Gx_mode = Mode.FromRowState(rowOrderTemplatesDetails.RowState)
    ' Added rows have no Original version, so their current values are taken instead.
    If Not (rowOrderTemplatesDetails.RowState = DataRowState.Added) Then
      m__OrderTemplateQtyOriginal = rowOrderTemplatesDetails("OrderTemplateQty", DataRowVersion.Original)
      m__OrderTemplatePriceOriginal = rowOrderTemplatesDetails("OrderTemplatePrice", DataRowVersion.Original)
      m__OrderTemplateItemTypeOriginal = rowOrderTemplatesDetails("OrderTemplateItemType", DataRowVersion.Original)
      m__OrderTemplateNoteOriginal = rowOrderTemplatesDetails("OrderTemplateNote", DataRowVersion.Original)
    Else
      m__OrderTemplateQtyOriginal = rowOrderTemplatesDetails("OrderTemplateQty")
      m__OrderTemplatePriceOriginal = rowOrderTemplatesDetails("OrderTemplatePrice")
      m__OrderTemplateItemTypeOriginal = rowOrderTemplatesDetails("OrderTemplateItemType")
      m__OrderTemplateNoteOriginal = rowOrderTemplatesDetails("OrderTemplateNote")
    End If
    ' A Deleted row's current values cannot be read, so a deleted row is swapped for a clone
    ' holding its original values before any column is read.
    _Gxremove21 = (rowOrderTemplatesDetails.RowState = DataRowState.Deleted)

    If (_Gxremove21) Then
      rowOrderTemplatesDetails = DirectCast(DataSetUtil.CloneOriginalDataRow(rowOrderTemplatesDetails), OrderTemplatesDataSet.OrderTemplatesDetailsRow)
    End If
  End Sub

  ''' <summary>
  ''' Checks that the detail's ProductID exists in Product and copies ProductPLUCode and
  ''' ProductDescription onto the row. It runs on its own read-only connection, not on connDefault.
  ''' </summary>
  Private Sub CheckExtendedTableOrdertemplatesdetails()
    Dim Product As IDataReader
    Dim connProduct1 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

    Dim cmProduct1 As Deklarit.Data.ReadOnlyCommand = connProduct1.GetCommand("SELECT [ProductPLUCode], [ProductDescription] FROM [Product] (NOLOCK) " & _
"WHERE [ProductID] = @ProductID ", False)
    If cmProduct1.IDbCommand.Parameters.Count = 0 Then
      cmProduct1.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
    End If

    cmProduct1.SetParameter(0, rowOrderTemplatesDetails("ProductID"))

    Product = cmProduct1.FetchData()
    ' No product row means a ProductForeignKeyNotFoundException. The reader and connection are
    ' closed first, because the throw skips the closing lines below.
    If Not cmProduct1.HasMoreRows Then
      Product.Close()
      dsDefault.CloseConnection(connProduct1)
      Throw New ProductForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Product"))
    End If
    rowOrderTemplatesDetails.Item("ProductPLUCode") = dsDefault.Db.GetString(Product, 0)
    rowOrderTemplatesDetails.Item("ProductDescription") = dsDefault.Db.GetString(Product, 1)

    Product.Close()
    dsDefault.CloseConnection(connProduct1)
  End Sub

  ''' <summary>
  ''' Locks the stored detail row with UPDLOCK on the transaction's connection and compares it with
  ''' the captured originals. Inserts skip this, because there is nothing stored yet to compare.
  ''' </summary>
  Private Sub CheckOptimisticConcurrencyOrdertemplatesdetails()
    Dim Ordertemplatesdetails As IDataReader
    If Not (Gx_mode = StatementType.Insert) Then
      Dim cmOrdertemplatesdetails3 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("SELECT [OrderTemplateID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateItemType], [OrderTemplateNote], [ProductID] FROM [OrderTemplatesDetails] (UPDLOCK) " & _
"WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID ", False)
      If cmOrdertemplatesdetails3.IDbCommand.Parameters.Count = 0 Then
        cmOrdertemplatesdetails3.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateID", SqlDbType.Int))
        cmOrdertemplatesdetails3.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
      End If

      cmOrdertemplatesdetails3.SetParameter(0, rowOrderTemplatesDetails("OrderTemplateID"))
      cmOrdertemplatesdetails3.SetParameter(1, rowOrderTemplatesDetails("ProductID"))

      Ordertemplatesdetails = cmOrdertemplatesdetails3.FetchData()
      ' A lock reported by the command becomes an OrderTemplatesDetailsDataLockedException instead
      ' of a wait.
      If cmOrdertemplatesdetails3.Locked Then
        Ordertemplatesdetails.Close()
        Throw New OrderTemplatesDetailsDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "OrderTemplatesDetails"))
      End If
      ' Throws when the stored row is gone or any of quantity, price, item type or note differs
      ' from the captured original. For example, original quantity 5 against a stored 6 fails the
      ' decimal Equals and raises OrderTemplatesDetailsDataChangedException.
      If Not (cmOrdertemplatesdetails3.HasMoreRows AndAlso m__OrderTemplateQtyOriginal.Equals(dsDefault.Db.GetDecimal(Ordertemplatesdetails, 1)) AndAlso m__OrderTemplatePriceOriginal.Equals(dsDefault.Db.GetDecimal(Ordertemplatesdetails, 2)) AndAlso StringUtil.ObjectStringEquals(m__OrderTemplateItemTypeOriginal, dsDefault.Db.GetString(Ordertemplatesdetails, 3))) _
       OrElse Not StringUtil.ObjectStringEquals(m__OrderTemplateNoteOriginal, dsDefault.Db.GetString(Ordertemplatesdetails, 4)) Then
        Ordertemplatesdetails.Close()
        Throw New OrderTemplatesDetailsDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "OrderTemplatesDetails"))
      End If

      Ordertemplatesdetails.Close()
    End If
  End Sub

  ''' <summary>
  ''' Order matters here: the product check, then the concurrency check, then the Updating event,
  ''' then the INSERT. A handler of the Updating event can still change the row, because the
  ''' parameters are read after it returns.
  ''' </summary>
  Private Sub InsertOrdertemplatesdetails()
    CheckExtendedTableOrdertemplatesdetails()
    CheckOptimisticConcurrencyOrdertemplatesdetails()
    AfterConfirmOrdertemplatesdetails()
    Dim cmOrdertemplatesdetails1 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("INSERT INTO [OrderTemplatesDetails] ([OrderTemplateID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateItemType], [OrderTemplateNote], [ProductID]) VALUES (@OrderTemplateID, @OrderTemplateQty, @OrderTemplatePrice, @OrderTemplateItemType, @OrderTemplateNote, @ProductID)", False)
    If cmOrdertemplatesdetails1.IDbCommand.Parameters.Count = 0 Then
      cmOrdertemplatesdetails1.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateID", SqlDbType.Int))
      cmOrdertemplatesdetails1.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateQty", SqlDbType.Decimal))
      cmOrdertemplatesdetails1.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplatePrice", SqlDbType.Decimal))
      cmOrdertemplatesdetails1.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateItemType", SqlDbType.VarChar, 50))
      cmOrdertemplatesdetails1.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateNote", SqlDbType.VarChar, 2000))
      cmOrdertemplatesdetails1.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
    End If
    ' SetParameter indices follow the order in which the parameters were added above, which here
    ' matches the column order of the INSERT.
    cmOrdertemplatesdetails1.SetParameter(0, rowOrderTemplatesDetails("OrderTemplateID"))
    cmOrdertemplatesdetails1.SetParameter(1, rowOrderTemplatesDetails("OrderTemplateQty"))
    cmOrdertemplatesdetails1.SetParameter(2, rowOrderTemplatesDetails("OrderTemplatePrice"))
    cmOrdertemplatesdetails1.SetParameter(3, rowOrderTemplatesDetails("OrderTemplateItemType"))
    cmOrdertemplatesdetails1.SetParameter(4, rowOrderTemplatesDetails("OrderTemplateNote"))
    cmOrdertemplatesdetails1.SetParameter(5, rowOrderTemplatesDetails("ProductID"))


    cmOrdertemplatesdetails1.ExecuteStmt()

    ' A duplicate key, that is, the same OrderTemplateID and ProductID pair, is detected through
    ' the command's DupKey flag after execution and surfaces as
    ' OrderTemplatesDetailsDuplicateKeyException.
    If cmOrdertemplatesdetails1.DupKey Then
      Throw New OrderTemplatesDetailsDuplicateKeyException(resourceManager.GetString("noupdate"))
    End If


    ' The Updated event fires inside the still-open transaction, so a handler that throws causes
    ' the whole Update to roll back.
    OnOrderTemplatesDetailsUpdated(New OrderTemplatesDetailsEventArgs(rowOrderTemplatesDetails, StatementType.Insert))
    EndLevelOrdertemplatesdetails()
  End Sub

  ''' <summary>
  ''' Updates the four non-key columns. OrderTemplateID and ProductID appear only in the WHERE
  ''' clause, so this statement never changes the key pair.
  ''' </summary>
  Private Sub UpdateOrdertemplatesdetails()
    CheckExtendedTableOrdertemplatesdetails()
    CheckOptimisticConcurrencyOrdertemplatesdetails()
    AfterConfirmOrdertemplatesdetails()
    Dim cmOrdertemplatesdetails2 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("UPDATE [OrderTemplatesDetails] SET [OrderTemplateQty]=@OrderTemplateQty, [OrderTemplatePrice]=@OrderTemplatePrice, [OrderTemplateItemType]=@OrderTemplateItemType, [OrderTemplateNote]=@OrderTemplateNote  " & _
"WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID", False)
    If cmOrdertemplatesdetails2.IDbCommand.Parameters.Count = 0 Then
      cmOrdertemplatesdetails2.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateQty", SqlDbType.Decimal))
      cmOrdertemplatesdetails2.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplatePrice", SqlDbType.Decimal))
      cmOrdertemplatesdetails2.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateItemType", SqlDbType.VarChar, 50))
      cmOrdertemplatesdetails2.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateNote", SqlDbType.VarChar, 2000))
      cmOrdertemplatesdetails2.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateID", SqlDbType.Int))
      cmOrdertemplatesdetails2.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
    End If
    ' The indices match the parameter order added above, where the two key parameters come last,
    ' not the order in which the SQL text names the columns.
    cmOrdertemplatesdetails2.SetParameter(0, rowOrderTemplatesDetails("OrderTemplateQty"))
    cmOrdertemplatesdetails2.SetParameter(1, rowOrderTemplatesDetails("OrderTemplatePrice"))
    cmOrdertemplatesdetails2.SetParameter(2, rowOrderTemplatesDetails("OrderTemplateItemType"))
    cmOrdertemplatesdetails2.SetParameter(3, rowOrderTemplatesDetails("OrderTemplateNote"))
    cmOrdertemplatesdetails2.SetParameter(4, rowOrderTemplatesDetails("OrderTemplateID"))
    cmOrdertemplatesdetails2.SetParameter(5, rowOrderTemplatesDetails("ProductID"))


    cmOrdertemplatesdetails2.ExecuteStmt()


    OnOrderTemplatesDetailsUpdated(New OrderTemplatesDetailsEventArgs(rowOrderTemplatesDetails, StatementType.Update))
    EndLevelOrdertemplatesdetails()
  End Sub

  ''' <summary>
  ''' Gx_mode is forced to Delete so that the concurrency check runs and the Updating event reports
  ''' a delete. The product lookup here only refreshes the display columns and does not throw when
  ''' the product is gone.
  ''' </summary>
  Private Sub DeleteOrdertemplatesdetails()
    Gx_mode = StatementType.Delete
    CheckOptimisticConcurrencyOrdertemplatesdetails()
    OnDeleteControlsOrdertemplatesdetails()
    AfterConfirmOrdertemplatesdetails()
    Dim cmOrdertemplatesdetails4 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("DELETE FROM [OrderTemplatesDetails]  WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID", False)
    If cmOrdertemplatesdetails4.IDbCommand.Parameters.Count = 0 Then
      cmOrdertemplatesdetails4.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateID", SqlDbType.Int))
      cmOrdertemplatesdetails4.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
    End If
    cmOrdertemplatesdetails4.ErrorMask = Deklarit.Data.ErrorMask.NoRows
    cmOrdertemplatesdetails4.SetParameter(0, rowOrderTemplatesDetails("OrderTemplateID"))
    cmOrdertemplatesdetails4.SetParameter(1, rowOrderTemplatesDetails("ProductID"))


    cmOrdertemplatesdetails4.ExecuteStmt()


    OnOrderTemplatesDetailsUpdated(New OrderTemplatesDetailsEventArgs(rowOrderTemplatesDetails, StatementType.Delete))
    ' Marks the current row, which is the original-value clone made by
    ' ReadRowOrdertemplatesdetails, as deleted after the database row is removed.
    rowOrderTemplatesDetails.Delete()

    ' Gx_mode is saved and restored around EndLevelOrdertemplatesdetails, so the mode seen by the
    ' caller is unchanged afterwards.
    sMode33 = Gx_mode
    Gx_mode = StatementType.Delete
    EndLevelOrdertemplatesdetails()
    Gx_mode = sMode33
  End Sub

  ''' <summary>
  ''' Refreshes the product display columns on the row being deleted when the product still exists.
  ''' A missing product is ignored.
  ''' </summary>
  Private Sub OnDeleteControlsOrdertemplatesdetails()
    Dim Product As IDataReader
    Dim connProduct1 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

    Dim cmProduct1 As Deklarit.Data.ReadOnlyCommand = connProduct1.GetCommand("SELECT [ProductPLUCode], [ProductDescription] FROM [Product] (NOLOCK) " & _
"WHERE [ProductID] = @ProductID ", False)
    If cmProduct1.IDbCommand.Parameters.Count = 0 Then
      cmProduct1.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
    End If

    cmProduct1.SetParameter(0, rowOrderTemplatesDetails("ProductID"))

    Product = cmProduct1.FetchData()
    If cmProduct1.HasMoreRows Then
      rowOrderTemplatesDetails.Item("ProductPLUCode") = dsDefault.Db.GetString(Product, 0)
      rowOrderTemplatesDetails.Item("ProductDescription") = dsDefault.Db.GetString(Product, 1)
    End If

    Product.Close()
    dsDefault.CloseConnection(connProduct1)
  End Sub

  ''' <summary>
  ''' Does nothing in either branch. It is the end-of-step hook called after each detail write.
  ''' </summary>
  Private Sub EndLevelOrdertemplatesdetails()
    If Not (Gx_mode = StatementType.Insert) Then
      'No action
    End If
  End Sub

  ''' <summary>
  ''' Opens the detail reader for the current header's OrderTemplateID, taken from the new detail
  ''' row made by CreateNewRowOrdertemplatesdetails. The INNER JOIN leaves out details whose
  ''' ProductID has no Product row.
  ''' </summary>
  Private Sub ScanStartOrdertemplatesdetails()
    connOrderTemplatesDetailsSelect2 = dsDefault.GetReadOnlyConnection()

    cmOrderTemplatesDetailsSelect2 = connOrderTemplatesDetailsSelect2.GetCommand("SELECT T1.[OrderTemplateID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderTemplateQty], T1.[OrderTemplatePrice], T1.[OrderTemplateItemType], T1.[OrderTemplateNote], T1.[ProductID] FROM ([OrderTemplatesDetails] T1 (NOLOCK) INNER JOIN [Product] T2 (NOLOCK) ON T2.[ProductID] = T1.[ProductID]) " & _
"WHERE T1.[OrderTemplateID] = @OrderTemplateID ORDER BY T1.[OrderTemplateID], T1.[ProductID] ", False)
    If cmOrderTemplatesDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
      cmOrderTemplatesDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateID", SqlDbType.Int))
    End If
    cmOrderTemplatesDetailsSelect2.SetParameter(0, rowOrderTemplatesDetails("OrderTemplateID"))

    OrderTemplatesDetailsSelect2 = cmOrderTemplatesDetailsSelect2.FetchData()

    ' RcdFound33 is cleared before ScanLoadOrdertemplatesdetails, so it ends at 1 only when the
    ' reader is on a row.
    RcdFound33 = 0
    ScanLoadOrdertemplatesdetails()
  End Sub

  ''' <summary>
  ''' Advances the reader, stores the result in HasMoreRows, and loads the new current row or leaves
  ''' RcdFound33 at 0 to end the loop.
  ''' </summary>
  Private Sub ScanNextOrdertemplatesdetails()
    cmOrderTemplatesDetailsSelect2.HasMoreRows = OrderTemplatesDetailsSelect2.Read()
    RcdFound33 = 0
    ScanLoadOrdertemplatesdetails()
  End Sub

  Private Sub SkipNextOrdertemplatesdetails()
    cmOrderTemplatesDetailsSelect2.HasMoreRows = OrderTemplatesDetailsSelect2.Read()
    RcdFound33 = 0
    If cmOrderTemplatesDetailsSelect2.HasMoreRows Then
      RcdFound33 = 1
    End If
  End Sub

  ''' <summary>
  ''' Copies reader columns 1 to 7 into the current detail row. Column 0 is not copied, because the
  ''' row already carries the header's OrderTemplateID.
  ''' </summary>
  Private Sub ScanLoadOrdertemplatesdetails()
    Gx_mode = StatementType.Select
    If cmOrderTemplatesDetailsSelect2.HasMoreRows Then
      RcdFound33 = 1
      rowOrderTemplatesDetails.Item("ProductPLUCode") = dsDefault.Db.GetString(OrderTemplatesDetailsSelect2, 1)
      rowOrderTemplatesDetails.Item("ProductDescription") = dsDefault.Db.GetString(OrderTemplatesDetailsSelect2, 2)
      rowOrderTemplatesDetails.Item("OrderTemplateQty") = dsDefault.Db.GetDecimal(OrderTemplatesDetailsSelect2, 3)
      rowOrderTemplatesDetails.Item("OrderTemplatePrice") = dsDefault.Db.GetDecimal(OrderTemplatesDetailsSelect2, 4)
      rowOrderTemplatesDetails.Item("OrderTemplateItemType") = dsDefault.Db.GetString(OrderTemplatesDetailsSelect2, 5)
      rowOrderTemplatesDetails.Item("OrderTemplateNote") = dsDefault.Db.GetString(OrderTemplatesDetailsSelect2, 6)
      rowOrderTemplatesDetails.Item("ProductID") = dsDefault.Db.GetInt32(OrderTemplatesDetailsSelect2, 7)
      rowOrderTemplatesDetails.Item("ProductPLUCode") = dsDefault.Db.GetString(OrderTemplatesDetailsSelect2, 1)
      rowOrderTemplatesDetails.Item("ProductDescription") = dsDefault.Db.GetString(OrderTemplatesDetailsSelect2, 2)
    End If
  End Sub

  ''' <summary>
  ''' Closes the detail reader and returns its connection. It runs once per header after its details
  ''' are loaded.
  ''' </summary>
  Private Sub ScanEndOrdertemplatesdetails()
    OrderTemplatesDetailsSelect2.Close()
    dsDefault.CloseConnection(connOrderTemplatesDetailsSelect2)
  End Sub

  ''' <summary>
  ''' Raises OrderTemplatesDetailsUpdating with the current Gx_mode just before the statement's
  ''' parameters are filled.
  ''' </summary>
  Private Sub AfterConfirmOrdertemplatesdetails()
    OnOrderTemplatesDetailsUpdating(New OrderTemplatesDetailsEventArgs(rowOrderTemplatesDetails, Gx_mode))
  End Sub

  ''' <summary>
  ''' Adds the current detail row. A duplicate key in the table fails here while constraints are on.
  ''' </summary>
  Private Sub AddRowOrdertemplatesdetails()
    OrderTemplatesSet.OrderTemplatesDetails.AddOrderTemplatesDetailsRow(rowOrderTemplatesDetails)
  End Sub

  ''' <summary>
  ''' Loads one header by key and, only when it exists, adds it and loads its detail rows.
  ''' </summary>
  Private Sub LoadTableOrdertemplates()
    GetByPrimaryKey()
    If (RcdFound32 = 1) Then
      AddRowOrdertemplates()
      LoadChildOrdertemplatesdetails()
    End If
  End Sub

  ''' <summary>
  ''' Adds the current scanned header and loads its details. Each call opens a separate detail
  ''' reader while the header reader stays open.
  ''' </summary>
  Private Sub LoadRowOrdertemplates()
    AddRowOrdertemplates()
    LoadChildOrdertemplatesdetails()
  End Sub

  ''' <summary>
  ''' Sets Gx_mode from the header's row state and captures the description, active flag and
  ''' CompanyID originals for the concurrency check.
  ''' </summary>
  Private Sub ReadRowOrdertemplates()
    Gx_mode = Mode.FromRowState(rowOrderTemplates.RowState)
    If Not (rowOrderTemplates.RowState = DataRowState.Added) Then
      m__OrderTemplateDescriptionOriginal = rowOrderTemplates("OrderTemplateDescription", DataRowVersion.Original)
      m__OrderTemplateActiveOriginal = rowOrderTemplates("OrderTemplateActive", DataRowVersion.Original)
      m__CompanyIDOriginal = rowOrderTemplates("CompanyID", DataRowVersion.Original)
    Else
      m__OrderTemplateDescriptionOriginal = rowOrderTemplates("OrderTemplateDescription")
      m__OrderTemplateActiveOriginal = rowOrderTemplates("OrderTemplateActive")
      m__CompanyIDOriginal = rowOrderTemplates("CompanyID")
    End If
    ' _Gxremove drives the delete branch in Update. A deleted header is replaced by a clone of its
    ' original values so its columns can still be read.
    _Gxremove = (rowOrderTemplates.RowState = DataRowState.Deleted)

    If (_Gxremove) Then
      rowOrderTemplates = DirectCast(DataSetUtil.CloneOriginalDataRow(rowOrderTemplates), OrderTemplatesDataSet.OrderTemplatesRow)
    End If

  End Sub

  ''' <summary>
  ''' Fills CompanyName for a header found by primary key. A missing company leaves the name unset
  ''' instead of failing the fill.
  ''' </summary>
  Private Sub LoadOrdertemplates()
    Dim Company As IDataReader
    Dim connCompany1 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

    Dim cmCompany1 As Deklarit.Data.ReadOnlyCommand = connCompany1.GetCommand("SELECT [CompanyName] FROM [Company] (NOLOCK) " & _
"WHERE [CompanyID] = @CompanyID ", False)
    If cmCompany1.IDbCommand.Parameters.Count = 0 Then
      cmCompany1.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
    End If

    cmCompany1.SetParameter(0, rowOrderTemplates("CompanyID"))

    Company = cmCompany1.FetchData()
    If cmCompany1.HasMoreRows Then

      rowOrderTemplates.Item("CompanyName") = dsDefault.Db.GetString(Company, 0)

    End If
    Company.Close()
    dsDefault.CloseConnection(connCompany1)

  End Sub

  ''' <summary>
  ''' Insert/update check: the header's CompanyID must exist in Company, otherwise
  ''' CompanyForeignKeyNotFoundException is thrown. On success CompanyName is refreshed on the row.
  ''' </summary>
  Private Sub CheckExtendedTableOrdertemplates()
    Dim Company As IDataReader
    Dim connCompany1 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

    Dim cmCompany1 As Deklarit.Data.ReadOnlyCommand = connCompany1.GetCommand("SELECT [CompanyName] FROM [Company] (NOLOCK) " & _
"WHERE [CompanyID] = @CompanyID ", False)
    If cmCompany1.IDbCommand.Parameters.Count = 0 Then
      cmCompany1.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
    End If

    cmCompany1.SetParameter(0, rowOrderTemplates("CompanyID"))

    Company = cmCompany1.FetchData()
    If Not cmCompany1.HasMoreRows Then
      Company.Close()
      dsDefault.CloseConnection(connCompany1)
      Throw New CompanyForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Company"))
    End If
    rowOrderTemplates.Item("CompanyName") = dsDefault.Db.GetString(Company, 0)

    Company.Close()
    dsDefault.CloseConnection(connCompany1)
  End Sub

  ''' <summary>
  ''' Looks up the OrderTemplateID already placed on rowOrderTemplates, copies the stored columns
  ''' into that row, and sets RcdFound32 to 1 on a match or 0 otherwise.
  ''' </summary>
  Private Sub GetByPrimaryKey()
    Dim Ordertemplates As IDataReader
    Dim connOrdertemplates2 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

    Dim cmOrdertemplates2 As Deklarit.Data.ReadOnlyCommand = connOrdertemplates2.GetCommand("SELECT [OrderTemplateID], [OrderTemplateDescription], [OrderTemplateActive], [CompanyID] FROM [OrderTemplates] (NOLOCK) " & _
"WHERE [OrderTemplateID] = @OrderTemplateID ", False)
    If cmOrdertemplates2.IDbCommand.Parameters.Count = 0 Then
      cmOrdertemplates2.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateID", SqlDbType.Int))
    End If

    cmOrdertemplates2.SetParameter(0, rowOrderTemplates("OrderTemplateID"))

    Ordertemplates = cmOrdertemplates2.FetchData()
    If cmOrdertemplates2.HasMoreRows Then
      RcdFound32 = 1
      rowOrderTemplates.Item("OrderTemplateID") = dsDefault.Db.GetInt32(Ordertemplates, 0)
      rowOrderTemplates.Item("OrderTemplateDescription") = dsDefault.Db.GetString(Ordertemplates, 1)
      rowOrderTemplates.Item("OrderTemplateActive") = dsDefault.Db.GetBoolean(Ordertemplates, 2)
      rowOrderTemplates.Item("CompanyID") = dsDefault.Db.GetInt32(Ordertemplates, 3)


      ' Gx_mode is set to Select while the company name is read, then restored, so the caller's
      ' mode is kept.
      sMode32 = Gx_mode

      Gx_mode = StatementType.Select

      LoadOrdertemplates()
      Gx_mode = sMode32
    Else
      RcdFound32 = 0
    End If

    Ordertemplates.Close()
    dsDefault.CloseConnection(connOrdertemplates2)
  End Sub

  ''' <summary>
  ''' Header form of the optimistic check: the stored row is locked with UPDLOCK on the
  ''' transaction's connection and compared with the captured originals. It is skipped for inserts.
  ''' </summary>
  Private Sub CheckOptimisticConcurrencyOrdertemplates()
    Dim Ordertemplates As IDataReader
    If Not (Gx_mode = StatementType.Insert) Then
      Dim cmOrdertemplates3 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("SELECT [OrderTemplateID], [OrderTemplateDescription], [OrderTemplateActive], [CompanyID] FROM [OrderTemplates] (UPDLOCK) " & _
"WHERE [OrderTemplateID] = @OrderTemplateID ", False)
      If cmOrdertemplates3.IDbCommand.Parameters.Count = 0 Then
        cmOrdertemplates3.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateID", SqlDbType.Int))
      End If

      cmOrdertemplates3.SetParameter(0, rowOrderTemplates("OrderTemplateID"))

      Ordertemplates = cmOrdertemplates3.FetchData()
      If cmOrdertemplates3.Locked Then
        Ordertemplates.Close()
        Throw New OrderTemplatesDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "OrderTemplates"))
      End If
      ' Fails when the row is missing or any of description, active flag or CompanyID differs from
      ' its original. For example, an original CompanyID of 3 against a stored 4 raises
      ' OrderTemplatesDataChangedException.
      If Not (cmOrdertemplates3.HasMoreRows AndAlso StringUtil.ObjectStringEquals(m__OrderTemplateDescriptionOriginal, dsDefault.Db.GetString(Ordertemplates, 1)) AndAlso m__OrderTemplateActiveOriginal.Equals(dsDefault.Db.GetBoolean(Ordertemplates, 2))) _
       OrElse Not m__CompanyIDOriginal.Equals(dsDefault.Db.GetInt32(Ordertemplates, 3)) Then
        Ordertemplates.Close()
        Throw New OrderTemplatesDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "OrderTemplates"))
      End If

      Ordertemplates.Close()
    End If
  End Sub

  ''' <summary>
  ''' Inserts the header without its key and lets the database assign OrderTemplateID. The Company
  ''' check and the Updating event run first, as for updates.
  ''' </summary>
  Private Sub InsertOrdertemplates()
    CheckExtendedTableOrdertemplates()
    CheckOptimisticConcurrencyOrdertemplates()
    AfterConfirmOrdertemplates()

    Dim cmOrdertemplates1 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("INSERT INTO [OrderTemplates] ([OrderTemplateDescription], [OrderTemplateActive], [CompanyID]) VALUES (@OrderTemplateDescription, @OrderTemplateActive, @CompanyID); SELECT SCOPE_IDENTITY()", False)
    If cmOrdertemplates1.IDbCommand.Parameters.Count = 0 Then
      cmOrdertemplates1.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateDescription", SqlDbType.VarChar, 50))
      cmOrdertemplates1.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateActive", SqlDbType.Bit))
      cmOrdertemplates1.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
    End If
    cmOrdertemplates1.SetParameter(0, rowOrderTemplates("OrderTemplateDescription"))
    cmOrdertemplates1.SetParameter(1, rowOrderTemplates("OrderTemplateActive"))
    cmOrdertemplates1.SetParameter(2, rowOrderTemplates("CompanyID"))
    ' Forward only datareader in order to minimize memory use.
    Dim reader As IDataReader
    reader = cmOrdertemplates1.FetchData()
    ' SELECT SCOPE_IDENTITY() returns a numeric value, hence GetDecimal followed by
    ' Convert.ToInt32. The new key is written into the row before the detail rows are processed,
    ' which match on it.
    rowOrderTemplates.OrderTemplateID = Convert.ToInt32(reader.GetDecimal(0))
    reader.Close()

    If cmOrdertemplates1.DupKey Then
    End If
    ' After the Updated event, ProcessLevelOrdertemplates writes this template's changed detail
    ' rows under the same transaction.
    OnOrderTemplatesUpdated(New OrderTemplatesEventArgs(rowOrderTemplates, StatementType.Insert))
    ProcessLevelOrdertemplates()

    EndLevelOrdertemplates()
  End Sub

  ''' <summary>
  ''' Updates the three non-key header columns and then processes this template's changed detail
  ''' rows. A missing Company or a stale original aborts it before the UPDATE runs.
  ''' </summary>
  Private Sub UpdateOrdertemplates()
    CheckExtendedTableOrdertemplates()
    CheckOptimisticConcurrencyOrdertemplates()
    AfterConfirmOrdertemplates()

    Dim cmOrdertemplates2 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("UPDATE [OrderTemplates] SET [OrderTemplateDescription]=@OrderTemplateDescription, [OrderTemplateActive]=@OrderTemplateActive, [CompanyID]=@CompanyID  " & _
"WHERE [OrderTemplateID] = @OrderTemplateID", False)
    If cmOrdertemplates2.IDbCommand.Parameters.Count = 0 Then
      cmOrdertemplates2.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateDescription", SqlDbType.VarChar, 50))
      cmOrdertemplates2.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateActive", SqlDbType.Bit))
      cmOrdertemplates2.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
      cmOrdertemplates2.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateID", SqlDbType.Int))
    End If
    cmOrdertemplates2.SetParameter(0, rowOrderTemplates("OrderTemplateDescription"))
    cmOrdertemplates2.SetParameter(1, rowOrderTemplates("OrderTemplateActive"))
    cmOrdertemplates2.SetParameter(2, rowOrderTemplates("CompanyID"))
    cmOrdertemplates2.SetParameter(3, rowOrderTemplates("OrderTemplateID"))
    cmOrdertemplates2.ExecuteStmt()


    OnOrderTemplatesUpdated(New OrderTemplatesEventArgs(rowOrderTemplates, StatementType.Update))
    ProcessLevelOrdertemplates()

    EndLevelOrdertemplates()
  End Sub

  ''' <summary>
  ''' Delete order: lock and compare, refresh the company name, process the template's changed
  ''' detail rows, raise Updating, then delete the header. The detail rows are therefore handled
  ''' before their header row is removed.
  ''' </summary>
  Private Sub Delete()
    Gx_mode = StatementType.Delete
    CheckOptimisticConcurrencyOrdertemplates()
    OnDeleteControlsOrdertemplates()
    ProcessNestedLevelOrdertemplatesdetails()
    AfterConfirmOrdertemplates()
    Dim cmOrdertemplates3 As Deklarit.Data.ReadWriteCommand = connDefault.GetCommand("DELETE FROM [OrderTemplates]  WHERE [OrderTemplateID] = @OrderTemplateID", False)
    If cmOrdertemplates3.IDbCommand.Parameters.Count = 0 Then
      cmOrdertemplates3.IDbCommand.Parameters.Add(New SqlParameter("@OrderTemplateID", SqlDbType.Int))
    End If
    cmOrdertemplates3.ErrorMask = Deklarit.Data.ErrorMask.NoRows
    cmOrdertemplates3.SetParameter(0, rowOrderTemplates("OrderTemplateID"))
    cmOrdertemplates3.ExecuteStmt()


    OnOrderTemplatesUpdated(New OrderTemplatesEventArgs(rowOrderTemplates, StatementType.Delete))
    ' Marks the original-value clone made by ReadRowOrdertemplates as deleted once the database
    ' row is gone.
    rowOrderTemplates.Delete()

    ' Gx_mode is saved and restored around EndLevelOrdertemplates so the caller sees the mode it
    ' had before.
    sMode32 = Gx_mode
    Gx_mode = StatementType.Delete
    EndLevelOrdertemplates()
    Gx_mode = sMode32
  End Sub

  ''' <summary>
  ''' Refreshes CompanyName on a header being deleted. A missing company is ignored here, unlike in
  ''' CheckExtendedTableOrdertemplates.
  ''' </summary>
  Private Sub OnDeleteControlsOrdertemplates()
    Dim Company As IDataReader
    Dim connCompany1 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()

    Dim cmCompany1 As Deklarit.Data.ReadOnlyCommand = connCompany1.GetCommand("SELECT [CompanyName] FROM [Company] (NOLOCK) " & _
"WHERE [CompanyID] = @CompanyID ", False)
    If cmCompany1.IDbCommand.Parameters.Count = 0 Then
      cmCompany1.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
    End If

    cmCompany1.SetParameter(0, rowOrderTemplates("CompanyID"))

    Company = cmCompany1.FetchData()
    If cmCompany1.HasMoreRows Then

      rowOrderTemplates.Item("CompanyName") = dsDefault.Db.GetString(Company, 0)

    End If
    Company.Close()
    dsDefault.CloseConnection(connCompany1)

  End Sub

  ''' <summary>
  ''' Walks every detail row in the dataset and handles the changed ones that belong to the current
  ''' header. They are routed to insert, update or delete, with Gx_mode set explicitly for each.
  ''' </summary>
  Private Sub ProcessNestedLevelOrdertemplatesdetails()
    Dim currRow As DataRow
    For Each currRow In OrderTemplatesSet.OrderTemplatesDetails
      rowOrderTemplatesDetails = DirectCast(currRow, OrderTemplatesDataSet.OrderTemplatesDetailsRow)
      If Helpers.IsRowChanged(rowOrderTemplatesDetails) Then
        Dim processRow As Boolean
        If (rowOrderTemplatesDetails.RowState <> DataRowState.Deleted) Then
          processRow = rowOrderTemplatesDetails.OrderTemplateID = rowOrderTemplates.OrderTemplateID
        Else
          ' A deleted row's current values cannot be read, so its original OrderTemplateID is
          ' compared instead. For example, a deleted detail originally under template 7 is
          ' processed while header 7 is current.
          processRow = rowOrderTemplatesDetails("OrderTemplateID", DataRowVersion.Original).Equals(rowOrderTemplates.OrderTemplateID)
        End If
        If processRow Then
          ' Must run before the state tests. It sets _Gxremove21 and swaps a deleted row for its
          ' readable clone, so the Added check below still sees the state of the row being
          ' processed.
          ReadRowOrdertemplatesdetails()
          If rowOrderTemplatesDetails.RowState = DataRowState.Added Then
            Gx_mode = StatementType.Insert
            InsertOrdertemplatesdetails()
          Else
            If Not _Gxremove21 Then
              Gx_mode = StatementType.Update
              UpdateOrdertemplatesdetails()
            Else
              Gx_mode = StatementType.Delete
              DeleteOrdertemplatesdetails()
            End If
          End If
        End If
      End If
    Next
  End Sub

  ''' <summary>
  ''' Gx_mode is saved around the detail processing, because each detail write sets it to its own
  ''' statement type.
  ''' </summary>
  Private Sub ProcessLevelOrdertemplates()
    sMode32 = Gx_mode
    ProcessNestedLevelOrdertemplatesdetails()
    Gx_mode = sMode32
  End Sub

  ''' <summary>
  ''' Does nothing in either branch. It is the end-of-step hook after each header write.
  ''' </summary>
  Private Sub EndLevelOrdertemplates()
    If Not (Gx_mode = StatementType.Insert) Then
      'No action
    End If
  End Sub


  ''' <summary>
  ''' Opens the header reader filtered by the CompanyID on rowOrderTemplates. The three SQL shapes
  ''' mirror ScanStartOrdertemplates but add the company filter to every level of the paging query.
  ''' </summary>
  Private Sub ScanByCompanyID(ByVal startRow As Integer, ByVal maxRows As Integer)

    connOrderTemplatesSelect5 = dsDefault.GetReadOnlyConnection()
    ' A negative maxRows selects every matching row. A startRow of 0 uses a single TOP. Any other
    ' startRow excludes the first startRow IDs with NOT IN and takes the next maxRows: startRow 20
    ' and maxRows 10 gives IDs in positions 21 to 30.
    If Not (maxRows < 0) Then
      If (startRow = 0) Then
        scmdbuf = "SELECT TOP " & maxRows.ToString() & " " & _
" T1.[OrderTemplateID], T1.[OrderTemplateDescription], T2.[CompanyName], T1.[OrderTemplateActive], T1.[CompanyID] " & _
"FROM ([OrderTemplates] T1 (NOLOCK) INNER JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " & _
"WHERE T1.[CompanyID] = @CompanyID ORDER BY T1.[OrderTemplateID]"
      Else
        scmdbuf = "SELECT " & _
"T1.[OrderTemplateID], T1.[OrderTemplateDescription], T2.[CompanyName], T1.[OrderTemplateActive], T1.[CompanyID] " & _
"FROM ([OrderTemplates] T1 (NOLOCK) INNER JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " & _
"WHERE T1.[OrderTemplateID] IN ( SELECT TOP " & maxRows.ToString() & " " & _
"T1.[OrderTemplateID]  " & _
"FROM ([OrderTemplates] T1 (NOLOCK) INNER JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " & _
"WHERE T1.[CompanyID] = @CompanyID AND T1.[OrderTemplateID] NOT IN ( SELECT TOP " & startRow.ToString() & " " & _
"T1.[OrderTemplateID]  " & _
"FROM ([OrderTemplates] T1 (NOLOCK) INNER JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " & _
"WHERE T1.[CompanyID] = @CompanyID ORDER BY T1.[OrderTemplateID]) ORDER BY T1.[OrderTemplateID]) ORDER BY T1.[OrderTemplateID]"
      End If
    Else
      scmdbuf = "SELECT " & _
"T1.[OrderTemplateID], T1.[OrderTemplateDescription], T2.[CompanyName], T1.[OrderTemplateActive], T1.[CompanyID] " & _
"FROM ([OrderTemplates] T1 (NOLOCK) INNER JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " & _
"WHERE T1.[CompanyID] = @CompanyID ORDER BY T1.[OrderTemplateID] "
    End If
    ' The company filter is the only parameter, because the TOP counts are already part of the SQL
    ' text.
    cmOrderTemplatesSelect5 = connOrderTemplatesSelect5.GetCommand(scmdbuf, False)
    If cmOrderTemplatesSelect5.IDbCommand.Parameters.Count = 0 Then
      cmOrderTemplatesSelect5.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
    End If

    cmOrderTemplatesSelect5.SetParameter(0, rowOrderTemplates("CompanyID"))

    OrderTemplatesSelect5 = cmOrderTemplatesSelect5.FetchData()

    ' Reset RecordFound
    RcdFound32 = 0
    ScanLoadOrdertemplates()
  End Sub

  ''' <summary>
  ''' Opens the header reader over all templates, ordered by OrderTemplateID, with the same paging
  ''' shapes as ScanByCompanyID. The INNER JOIN leaves out templates whose CompanyID has no Company
  ''' row.
  ''' </summary>
  Private Sub ScanStartOrdertemplates(ByVal startRow As Integer, ByVal maxRows As Integer)
    connOrderTemplatesSelect5 = dsDefault.GetReadOnlyConnection()
    If Not (maxRows < 0) Then
      If (startRow = 0) Then
        scmdbuf = "SELECT TOP " & maxRows.ToString() & " " & _
" T1.[OrderTemplateID], T1.[OrderTemplateDescription], T2.[CompanyName], T1.[OrderTemplateActive], T1.[CompanyID] " & _
"FROM ([OrderTemplates] T1 (NOLOCK) INNER JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " & _
"ORDER BY T1.[OrderTemplateID]"
      Else
        scmdbuf = "SELECT " & _
"T1.[OrderTemplateID], T1.[OrderTemplateDescription], T2.[CompanyName], T1.[OrderTemplateActive], T1.[CompanyID] " & _
"FROM ([OrderTemplates] T1 (NOLOCK) INNER JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " & _
"WHERE T1.[OrderTemplateID] IN ( SELECT TOP " & maxRows.ToString() & " " & _
"T1.[OrderTemplateID]  " & _
"FROM ([OrderTemplates] T1 (NOLOCK) INNER JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " & _
"WHERE T1.[OrderTemplateID] NOT IN ( SELECT TOP " & startRow.ToString() & " " & _
"T1.[OrderTemplateID]  " & _
"FROM ([OrderTemplates] T1 (NOLOCK) INNER JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " & _
"ORDER BY T1.[OrderTemplateID]) ORDER BY T1.[OrderTemplateID]) ORDER BY T1.[OrderTemplateID]"
      End If
    Else
      scmdbuf = "SELECT " & _
"T1.[OrderTemplateID], T1.[OrderTemplateDescription], T2.[CompanyName], T1.[OrderTemplateActive], T1.[CompanyID] " & _
"FROM ([OrderTemplates] T1 (NOLOCK) INNER JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " & _
"ORDER BY T1.[OrderTemplateID] "
    End If
    cmOrderTemplatesSelect5 = connOrderTemplatesSelect5.GetCommand(scmdbuf, False)

    OrderTemplatesSelect5 = cmOrderTemplatesSelect5.FetchData()

    ' Reset RecordFound
    RcdFound32 = 0
    ScanLoadOrdertemplates()
  End Sub

  ''' <summary>
  ''' Advances the header reader and reloads rowOrderTemplates, or leaves RcdFound32 at 0 when the
  ''' rows run out.
  ''' </summary>
  Private Sub ScanNextOrdertemplates()
    cmOrderTemplatesSelect5.HasMoreRows = OrderTemplatesSelect5.Read()
    RcdFound32 = 0
    ScanLoadOrdertemplates()
  End Sub

  ''' <summary>
  ''' Copies the five scanned columns into rowOrderTemplates and sets RcdFound32 to 1. With no
  ''' current row it changes nothing, so RcdFound32 keeps the 0 set by the caller.
  ''' </summary>
  Private Sub ScanLoadOrdertemplates()
    Gx_mode = StatementType.Select
    If cmOrderTemplatesSelect5.HasMoreRows Then
      RcdFound32 = 1
      rowOrderTemplates.Item("OrderTemplateID") = dsDefault.Db.GetInt32(OrderTemplatesSelect5, 0)
      rowOrderTemplates.Item("OrderTemplateDescription") = dsDefault.Db.GetString(OrderTemplatesSelect5, 1)
      rowOrderTemplates.Item("CompanyName") = dsDefault.Db.GetString(OrderTemplatesSelect5, 2)
      rowOrderTemplates.Item("OrderTemplateActive") = dsDefault.Db.GetBoolean(OrderTemplatesSelect5, 3)
      rowOrderTemplates.Item("CompanyID") = dsDefault.Db.GetInt32(OrderTemplatesSelect5, 4)
      rowOrderTemplates.Item("CompanyName") = dsDefault.Db.GetString(OrderTemplatesSelect5, 2)
    End If
  End Sub

  ''' <summary>
  ''' Closes the header reader and returns its connection. LoadDataOrdertemplates always reaches
  ''' this call, even when nothing matched.
  ''' </summary>
  Private Sub ScanEndOrdertemplates()
    OrderTemplatesSelect5.Close()
    dsDefault.CloseConnection(connOrderTemplatesSelect5)
  End Sub

  ''' <summary>
  ''' Raises OrderTemplatesUpdating with the current Gx_mode before the header statement's
  ''' parameters are filled.
  ''' </summary>
  Private Sub AfterConfirmOrdertemplates()
    OnOrderTemplatesUpdating(New OrderTemplatesEventArgs(rowOrderTemplates, Gx_mode))
  End Sub

  ''' <summary>
  ''' A new, detached header row that the next scan step fills and LoadRowOrdertemplates adds.
  ''' </summary>
  Private Sub CreateNewRowOrdertemplates()
    rowOrderTemplates = OrderTemplatesSet.OrderTemplates.NewOrderTemplatesRow()
  End Sub

  ''' <summary>
  ''' The empty row must exist before ScanStartOrdertemplates, because its first ScanLoad writes
  ''' into rowOrderTemplates.
  ''' </summary>
  Private Sub LoadChildOrdertemplates(ByVal startRow As Integer, ByVal maxRows As Integer)
    CreateNewRowOrdertemplates()
    ScanStartOrdertemplates(startRow, maxRows)
    LoadDataOrdertemplates(maxRows)
  End Sub

  ''' <summary>
  ''' Loads at most maxRows headers, each followed by its details. With maxRows 3 and 5 matching
  ''' rows, 3 are loaded. With maxRows -1, rows never equals -1, so everything is loaded. With
  ''' maxRows 0, the loop body never runs.
  ''' </summary>
  Private Sub LoadDataOrdertemplates(ByVal maxRows As Integer)
    ' BeginLoadData suspends notifications, index maintenance and constraints on both tables
    ' during the bulk add, and EndLoadData below turns them back on.
    OrderTemplatesSet.OrderTemplatesDetails.BeginLoadData()
    OrderTemplatesSet.OrderTemplates.BeginLoadData()
    Dim rows As Integer = 0
    If RcdFound32 <> 0 Then
      ScanLoadOrdertemplates()
      While RcdFound32 <> 0 AndAlso (rows <> maxRows)
        rows = rows + 1
        LoadRowOrdertemplates()
        ' After adding the current row, a new empty row is created so that the next ScanLoad does
        ' not overwrite the row just added.
        CreateNewRowOrdertemplates()
        ScanNextOrdertemplates()
      End While
    End If
    ScanEndOrdertemplates()
    OrderTemplatesSet.OrderTemplatesDetails.EndLoadData()
    OrderTemplatesSet.OrderTemplates.EndLoadData()
  End Sub

  ''' <summary>
  ''' Paged or full load filtered by company. It uses the row FillByCompanyID prepared, instead of
  ''' creating one, because that row carries the CompanyID filter.
  ''' </summary>
  Private Sub LoadByCompanyID(ByVal startRow As Integer, ByVal maxRows As Integer)
    ScanByCompanyID(startRow, maxRows)
    LoadDataOrdertemplates(maxRows)
  End Sub

  ''' <summary>
  ''' The new detail row gets the current header's OrderTemplateID, which
  ''' ScanStartOrdertemplatesdetails uses as its filter and ScanLoad does not overwrite.
  ''' </summary>
  Private Sub CreateNewRowOrdertemplatesdetails()
    rowOrderTemplatesDetails = OrderTemplatesSet.OrderTemplatesDetails.NewOrderTemplatesDetailsRow()
    rowOrderTemplatesDetails.OrderTemplateID = rowOrderTemplates.OrderTemplateID
  End Sub

  ''' <summary>
  ''' Loads all detail rows of the current header. Unlike the header load, it takes no paging limit.
  ''' </summary>
  Private Sub LoadChildOrdertemplatesdetails()
    CreateNewRowOrdertemplatesdetails()
    ScanStartOrdertemplatesdetails()
    LoadDataOrdertemplatesdetails()
  End Sub

  ''' <summary>
  ''' Adds each scanned detail row and prepares a fresh one. The last fresh row is created but never
  ''' added, because the loop ends when the scan reports no row.
  ''' </summary>
  Private Sub LoadDataOrdertemplatesdetails()
    While RcdFound33 <> 0
      LoadRowOrdertemplatesdetails()
      CreateNewRowOrdertemplatesdetails()
      ScanNextOrdertemplatesdetails()
    End While
    ScanEndOrdertemplatesdetails()
  End Sub

  ''' <summary>
  ''' Adds the current header row. It fails on a duplicate OrderTemplateID once constraints apply.
  ''' </summary>
  Private Sub AddRowOrdertemplates()
    OrderTemplatesSet.OrderTemplates.AddOrderTemplatesRow(rowOrderTemplates)
  End Sub

  ' Events
  Public Event OrderTemplatesDetailsUpdated As OrderTemplatesDetailsUpdateEventHandler

  ''' <summary>
  ''' Raised after each detail INSERT, UPDATE or DELETE, inside the open transaction.
  ''' </summary>
  Private Sub OnOrderTemplatesDetailsUpdated(ByVal e As OrderTemplatesDetailsEventArgs)
    RaiseEvent OrderTemplatesDetailsUpdated(Me, e)
  End Sub
  Public Event OrderTemplatesDetailsUpdating As OrderTemplatesDetailsUpdateEventHandler

  ''' <summary>
  ''' Raised before each detail statement. Its row can still be changed, because parameters are read
  ''' afterwards.
  ''' </summary>
  Private Sub OnOrderTemplatesDetailsUpdating(ByVal e As OrderTemplatesDetailsEventArgs)
    RaiseEvent OrderTemplatesDetailsUpdating(Me, e)
  End Sub
  Public Event OrderTemplatesUpdated As OrderTemplatesUpdateEventHandler

  ''' <summary>
  ''' Raised after each header statement. Handlers run before the header's detail rows are written.
  ''' </summary>
  Private Sub OnOrderTemplatesUpdated(ByVal e As OrderTemplatesEventArgs)
    RaiseEvent OrderTemplatesUpdated(Me, e)
  End Sub
  Public Event OrderTemplatesUpdating As OrderTemplatesUpdateEventHandler

  ''' <summary>
  ''' Raised before each header statement, after the foreign-key and concurrency checks have passed.
  ''' </summary>
  Private Sub OnOrderTemplatesUpdating(ByVal e As OrderTemplatesEventArgs)
    RaiseEvent OrderTemplatesUpdating(Me, e)
  End Sub

  ''' <summary>
  ''' Disposes the data store created by InitializeMembers. Each public operation calls it in a
  ''' Finally block so the store is released on failure too.
  ''' </summary>
  Protected Sub Cleanup()
    dsDefault.Dispose()
  End Sub

  ''' <summary>
  ''' Resets the per-call flags and placeholders. The original-value fields get fresh objects that
  ''' ReadRow methods replace before any concurrency check reads them.
  ''' </summary>
  Private Sub Initialize()
    resourceManager = Deklarit.Utils.ResourceManager.Instance
    RcdFound32 = 0
    ' Nullable columns initialization.
    _Gxremove = False
    m__OrderTemplateQtyOriginal = New Object
    m__OrderTemplatePriceOriginal = New Object
    m__OrderTemplateItemTypeOriginal = New Object
    m__OrderTemplateNoteOriginal = New Object
    _Gxremove21 = False
    RcdFound33 = 0
    m__OrderTemplateDescriptionOriginal = New Object
    m__OrderTemplateActiveOriginal = New Object
    m__CompanyIDOriginal = New Object
    scmdbuf = ""
    ' A transaction with no connection is treated like no transaction, and the value stored in the
    ' thread's named data slot is used instead.
    If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
      Transaction = DirectCast(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
    End If
  End Sub

  ''' <summary>
  ''' Payload for the detail Updating and Updated events: the detail row and the statement type
  ''' being applied. Row is settable.
  ''' </summary>
  Public Class OrderTemplatesDetailsEventArgs
    Inherits EventArgs
    Public _statementType As StatementType
    Public _dataRow As OrderTemplatesDataSet.OrderTemplatesDetailsRow

    ' Constructor for OrderTemplatesDetailsEventArgs.
    Public Sub New(ByVal row As OrderTemplatesDataSet.OrderTemplatesDetailsRow, ByVal statementType As StatementType)
      MyBase.New()
      _dataRow = row
      _statementType = statementType
    End Sub

    ' StatementType property for OrderTemplatesDetailsEventArgs.
    Public ReadOnly Property StatementType() As StatementType
      Get
        Return _statementType
      End Get
    End Property

    ' Row property for OrderTemplatesDetailsEventArgs.
    Public Property Row() As OrderTemplatesDataSet.OrderTemplatesDetailsRow
      Get
        Return _dataRow
      End Get
      Set(ByVal Value As OrderTemplatesDataSet.OrderTemplatesDetailsRow)
        _dataRow = Value
      End Set
    End Property
  End Class
  ''' <summary>
  ''' Payload for the header Updating and Updated events, carrying the header row and the statement
  ''' type.
  ''' </summary>
  Public Class OrderTemplatesEventArgs
    Inherits EventArgs
    Public _statementType As StatementType
    Public _dataRow As OrderTemplatesDataSet.OrderTemplatesRow

    ' Constructor for OrderTemplatesEventArgs.
    Public Sub New(ByVal row As OrderTemplatesDataSet.OrderTemplatesRow, ByVal statementType As StatementType)
      MyBase.New()
      _dataRow = row
      _statementType = statementType
    End Sub

    ' StatementType property for OrderTemplatesEventArgs.
    Public ReadOnly Property StatementType() As StatementType
      Get
        Return _statementType
      End Get
    End Property

    ' Row property for OrderTemplatesEventArgs.
    Public Property Row() As OrderTemplatesDataSet.OrderTemplatesRow
      Get
        Return _dataRow
      End Get
      Set(ByVal Value As OrderTemplatesDataSet.OrderTemplatesRow)
        _dataRow = Value
      End Set
    End Property
  End Class

  ''' <summary>
  ''' Thrown by Fill(dataSet, orderTemplateID) when no template has that key. The protected
  ''' constructor supports serialization of this Serializable type.
  ''' </summary>
  <System.Serializable()> _
  Public Class OrderTemplatesNotFoundException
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
  ''' Thrown by CheckExtendedTableOrdertemplatesdetails when a detail's ProductID has no Product
  ''' row.
  ''' </summary>
  <System.Serializable()> _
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

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
  End Class

  ''' <summary>
  ''' Thrown when the detail row lock check reports the row as locked.
  ''' </summary>
  <System.Serializable()> _
  Public Class OrderTemplatesDetailsDataLockedException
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
  ''' Thrown when a stored detail row is missing or differs from the values captured before the
  ''' change.
  ''' </summary>
  <System.Serializable()> _
  Public Class OrderTemplatesDetailsDataChangedException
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
  ''' Thrown by InsertOrdertemplatesdetails when the OrderTemplateID and ProductID pair already
  ''' exists.
  ''' </summary>
  <System.Serializable()> _
  Public Class OrderTemplatesDetailsDuplicateKeyException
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

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
  End Class

  ''' <summary>
  ''' Thrown by CheckExtendedTableOrdertemplates when a header's CompanyID has no Company row.
  ''' </summary>
  <System.Serializable()> _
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

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
  End Class

  ''' <summary>
  ''' Thrown when the header row lock check reports the row as locked.
  ''' </summary>
  <System.Serializable()> _
  Public Class OrderTemplatesDataLockedException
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
  ''' Thrown when a stored header row is missing or its description, active flag or CompanyID
  ''' differs from the captured original.
  ''' </summary>
  <System.Serializable()> _
  Public Class OrderTemplatesDataChangedException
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
  ''' Handler signature for the OrderTemplatesDetailsUpdating and OrderTemplatesDetailsUpdated
  ''' events.
  ''' </summary>
  Public Delegate Sub OrderTemplatesDetailsUpdateEventHandler(ByVal sender As Object, ByVal e As OrderTemplatesDetailsEventArgs)
  ''' <summary>
  ''' Handler signature for the OrderTemplatesUpdating and OrderTemplatesUpdated events.
  ''' </summary>
  Public Delegate Sub OrderTemplatesUpdateEventHandler(ByVal sender As Object, ByVal e As OrderTemplatesEventArgs)
End Class
