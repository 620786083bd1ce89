' Loads rows of the OrdersLocation SQL Server table into a typed OrdersLocationDataSet and writes
' the dataset's changes back. Reads take one of two routes: a keyed lookup (FillByOrdersLocationID
' to LoadTableOrderslocation to GetByPrimaryKey), or a scan (LoadChildOrderslocation driving
' ScanStart, ScanLoad, ScanNext and ScanEnd) that can be limited to a page window. Update walks
' the changed rows inside one transaction and sends each to an insert, update or delete routine.
' Update and delete first compare the stored row with the captured original values, and every
' write raises OrdersLocationUpdating before its statement and OrdersLocationUpdated after it. The
' current row, found flag, mode and original values are instance fields, rebuilt by
' InitializeMembers at the start of each public call, and Cleanup disposes the data store at the
' end, so overlapping calls on one instance would share them.
Imports Deklarit
Imports Deklarit.Data
Imports System.Data.SqlClient
Imports system.resources
Imports Deklarit.Utils
Imports System.Globalization
Imports System.Threading

Public Class OrdersLocationDataAdapter
   Inherits System.MarshalByRefObject
   Implements System.Data.IDataAdapter, IOrdersLocationDataAdapter

   ''' <summary>
   ''' Typed dataset the current call reads into or saves from; each public Fill, FillPage and
   ''' Update reassigns it.
   ''' </summary>
   Public OrdersLocationSet As OrdersLocationDataSet
   ''' <summary>
   ''' Backing field for Transaction; Update passes it to GetReadWriteConnection, and Initialize
   ''' fills it from the thread data slot when it is empty.
   ''' </summary>
   Public daCurrentTransaction As IDbTransaction
   ''' <summary>
   ''' Row being worked on. Reads fill it and then add it to the table; Update points it at each
   ''' changed row, or at a clone of the original values when the row is deleted.
   ''' </summary>
   Public rowOrdersLocation As OrdersLocationDataSet.OrdersLocationRow
#Region "     Private and Protected Members    "
   ''' <summary>
   ''' When set, the parameterless typed Fill loads only the record keyed by the first element's
   ''' Value instead of scanning the table; GetFillParameters creates it.
   ''' </summary>
   Public fillDataParameters() As SqlParameter
   ''' <summary>
   ''' Set to 1 when the last read produced a row and to 0 otherwise; it decides
   ''' FillByOrdersLocationID's result and ends the scan loop.
   ''' </summary>
   Private RcdFound44 As Int16
   Private scmdbuf As String
   Private sMode44 As System.Data.StatementType
   ''' <summary>
   ''' True while the row being saved is in the Deleted state; ReadRowOrderslocation sets it and
   ''' Update uses it to choose Delete.
   ''' </summary>
   Private _Gxremove As Boolean
   ''' <summary>
   ''' Created new in every InitializeMembers call from Configuration.ConnectionString and disposed
   ''' in Cleanup; every connection used here comes from it.
   ''' </summary>
   Private dsDefault As Deklarit.Data.DataStore
   Private resourceManager As System.Resources.ResourceManager
   ''' <summary>
   ''' Connection, command and reader used only by the record count query.
   ''' </summary>
   Private connOrdersLocationSelect1 As Deklarit.Data.ReadOnlyConnection
   Private cmOrdersLocationSelect1 As Deklarit.Data.ReadOnlyCommand
   Private OrdersLocationSelect1 As IDataReader
   Private connDefault As Deklarit.Data.ReadWriteConnection
   ''' <summary>
   ''' Scan connection, command and reader stay open from ScanStartOrderslocation until
   ''' ScanEndOrderslocation.
   ''' </summary>
   Private connOrdersLocationSelect4 As Deklarit.Data.ReadOnlyConnection
   Private cmOrdersLocationSelect4 As Deklarit.Data.ReadOnlyCommand
   Private OrdersLocationSelect4 As IDataReader
   ''' <summary>
   ''' Statement kind of the current operation; the concurrency check returns early when it is
   ''' Insert, and it is passed with the Updating event.
   ''' </summary>
   Private Gx_mode As StatementType
   ''' <summary>
   ''' Column values from before the edit, captured by ReadRowOrderslocation and compared with the
   ''' database row in CheckOptimisticConcurrencyOrderslocation.
   ''' </summary>
   Private m__OrdersLocationDescriptionOriginal As Object
   Private m__OrdersLocationActiveOriginal As Object

   ''' <summary>
   ''' Must run first in every public entry point: it replaces OrdersLocationSet with an empty
   ''' dataset (callers then put their own in its place), resets state through Initialize and opens
   ''' a new DataStore that Cleanup later disposes.
   ''' </summary>
   Private Sub InitializeMembers()
      OrdersLocationSet = New OrdersLocationDataSet
      Initialize()
      dsDefault = New Deklarit.Data.DataStore(New SqlServerHandler, Configuration.ConnectionString)
   End Sub
#End Region

#Region "     DataAdapter interface methods   "
   ''' <summary>
   ''' Not part of the IDataAdapter implementation; a transaction assigned here makes Update run on
   ''' it through GetReadWriteConnection.
   ''' </summary>
   Public Property Transaction() As System.Data.IDbTransaction
      Get
         Return daCurrentTransaction
      End Get
      Set(ByVal Value As System.Data.IDbTransaction)
         daCurrentTransaction = Value
      End Set
   End Property

   ''' <summary>
   ''' Always reports Passthrough; an assigned value is discarded.
   ''' </summary>
   Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
      Get
         Return System.Data.MissingMappingAction.Passthrough
      End Get
      Set(ByVal Value As System.Data.MissingMappingAction)

      End Set
   End Property

   ''' <summary>
   ''' Always reports Ignore; an assigned value is discarded.
   ''' </summary>
   Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
      Get
         Return System.Data.MissingSchemaAction.Ignore
      End Get
      Set(ByVal Value As System.Data.MissingSchemaAction)

      End Set
   End Property

   ''' <summary>
   ''' Returns a new empty collection on each access, so mappings added to it are not kept.
   ''' </summary>
   Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
      Get
         Dim tm As System.Data.Common.DataTableMappingCollection
         tm = New System.Data.Common.DataTableMappingCollection
         Return tm
      End Get
   End Property

   ''' <summary>
   ''' Reads no schema from the database: it copies the tables already in the dataset into an array,
   ''' so a dataset with one table yields an array of length 1. schemaType is not used.
   ''' </summary>
   Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements System.Data.IDataAdapter.FillSchema
      Dim tables(dataSet.Tables.Count - 1) As DataTable

      dataSet.Tables.CopyTo(tables, 0)
      Return tables
   End Function

   ''' <summary>
   ''' Takes the key from the record's OrdersLocationID column and delegates to the keyed Fill,
   ''' which throws when no row matches.
   ''' </summary>
   Public Overridable Overloads Function Fill(ByVal dataSet As OrdersLocationDataSet, ByVal dataRecord As System.Data.IDataRecord) As Integer
      Return Fill(dataSet, CType(dataRecord.Item("OrdersLocationID"), Integer))
   End Function

   Public Overridable Overloads Function Fill(ByVal dataSet As OrdersLocationDataSet, ByVal dataRecord As DataRow) As Integer
      Return Fill(dataSet, CType(dataRecord.Item("OrdersLocationID"), Integer))
   End Function


   ''' <summary>
   ''' Builds a detached row holding only the key, lets GetByPrimaryKey fill its other columns and
   ''' adds the row only when it was found. Returns False instead of throwing on a miss.
   ''' AcceptChanges leaves the loaded row Unchanged, so a later Update does not treat it as an
   ''' insert. Cleanup runs even when the read throws.
   ''' </summary>
   Public Overridable Function FillByOrdersLocationID(ByVal dataSet As OrdersLocationDataSet, ByVal ordersLocationID As Integer) As Boolean Implements IOrdersLocationDataAdapter.FillByOrdersLocationID
      InitializeMembers()
      Me.OrdersLocationSet = dataSet
      rowOrdersLocation = Me.OrdersLocationSet.OrdersLocation.NewOrdersLocationRow
      rowOrdersLocation.OrdersLocationID = ordersLocationID
      Try
         LoadTableOrderslocation()
         dataSet.AcceptChanges()
      Finally
         Cleanup()
      End Try
      ' RcdFound44 still holds the value GetByPrimaryKey set; Cleanup does not reset it.
      If RcdFound44 = 0 Then
         Return False
      End If
      Return True
   End Function


   ''' <summary>
   ''' Turns a miss from FillByOrdersLocationID into OrdersLocationNotFoundException, with the
   ''' message from the "inex" resource formatted with the table name. The return value is always 0,
   ''' not a row count.
   ''' </summary>
   Public Overridable Overloads Function Fill(ByVal dataSet As OrdersLocationDataSet, ByVal ordersLocationID As Integer) As Integer Implements IOrdersLocationDataAdapter.Fill
      If Not FillByOrdersLocationID(dataSet, ordersLocationID) Then
         Throw New OrdersLocationNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "OrdersLocation"))
      End If
      Return 0
   End Function

   ''' <summary>
   ''' With fill parameters present, only the record whose key is the first parameter's Value is
   ''' loaded; the value is parsed from its string form, so it must hold an integer. Otherwise the
   ''' whole table is scanned: startRow 0 with maxRows -1 means no TOP clause and no loop limit.
   ''' </summary>
   Public Overridable Overloads Function Fill(ByVal dataSet As OrdersLocationDataSet) As Integer Implements IOrdersLocationDataAdapter.Fill
      If Not fillDataParameters Is Nothing Then
         Fill(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString))
      Else
         Try
            InitializeMembers()
            OrdersLocationSet = dataSet
            LoadChildOrderslocation(0, -1)
            dataSet.AcceptChanges()
         Finally
            Cleanup()
         End Try
      End If
      Return 0
   End Function

   ''' <summary>
   ''' A typed dataset is filled directly. Any other DataSet gets a fresh typed set filled and then
   ''' merged into it, so the caller's dataset receives the OrdersLocation table through Merge.
   ''' </summary>
   Public Overridable Overloads Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IOrdersLocationDataAdapter.Fill
      OrdersLocationSet = TryCast(dataSet, OrdersLocationDataSet)
      If Not OrdersLocationSet Is Nothing Then
         Return Fill(OrdersLocationSet)
      Else
         OrdersLocationSet = New OrdersLocationDataSet
         Fill(OrdersLocationSet)
         dataSet.Merge(OrdersLocationSet)
      End If
      Return 0
   End Function

   ''' <summary>
   ''' Loads at most maxRows rows after skipping startRow rows in key order. For example, startRow
   ''' 20 and maxRows 10 load the 21st to 30th keys; a negative maxRows loads every row and ignores
   ''' startRow.
   ''' </summary>
   Public Overridable Function FillPage(ByVal dataSet As OrdersLocationDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersLocationDataAdapter.FillPage
      InitializeMembers()
      Me.OrdersLocationSet = dataSet
      Try
         LoadChildOrderslocation(startRow, maxRows)
         dataSet.AcceptChanges()
      Finally
         Cleanup()
      End Try
      Return 0
   End Function

   Public Overridable Function GetRecordCount() As Integer Implements IOrdersLocationDataAdapter.GetRecordCount
      InitializeMembers()
      Try
         Return GetInternalRecordCount()
      Finally
         Cleanup()
      End Try
   End Function

   ''' <summary>
   ''' Opens and closes its own read-only connection. The NOLOCK hint means uncommitted rows may be
   ''' counted, and a DBNull result is treated as 0. The reader is closed before its connection.
   ''' </summary>
   Private Function GetInternalRecordCount() As Integer
      connOrdersLocationSelect1 = dsDefault.GetReadOnlyConnection
      cmOrdersLocationSelect1 = connOrdersLocationSelect1.GetCommand("SELECT COUNT(*) FROM [OrdersLocation] (NOLOCK) ", False)
      OrdersLocationSelect1 = cmOrdersLocationSelect1.FetchData
      Dim recordCount As Integer
      If OrdersLocationSelect1.IsDBNull(0) Then
         recordCount = 0
      Else
         recordCount = OrdersLocationSelect1.GetInt32(0)
      End If
      OrdersLocationSelect1.Close()
      dsDefault.CloseConnection(connOrdersLocationSelect1)
      Return recordCount
   End Function

   ''' <summary>
   ''' Creates a single Int parameter named OrdersLocationID on first call and returns the same
   ''' array after that. A caller can set its Value, and the parameterless Fill then loads just that
   ''' record.
   ''' </summary>
   Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
      If fillDataParameters Is Nothing Then
         Dim paramPrimaryKey0 As New SqlParameter("OrdersLocationID", SqlDbType.Int)
         fillDataParameters = New SqlParameter() {paramPrimaryKey0}
      End If
      Return fillDataParameters
   End Function

   ''' <summary>
   ''' CType fails with InvalidCastException for a DataSet that is not typed; Nothing passes the
   ''' cast and reaches the ArgumentException branch. Rows are processed in table order inside one
   ''' transaction. Any exception rolls back and is rethrown before AcceptChanges, so the row states
   ''' stay as they were and the save can be retried.
   ''' </summary>
   Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update, IOrdersLocationDataAdapter.Update

      Dim typedSet As OrdersLocationDataSet = CType(dataSet, OrdersLocationDataSet)
      InitializeMembers()
      connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
      OrdersLocationSet = typedSet
      If Not OrdersLocationSet Is Nothing Then
         Try
            connDefault.BeginTransaction()
            Dim row As OrdersLocationDataSet.OrdersLocationRow
            For Each row In OrdersLocationSet.OrdersLocation
               rowOrdersLocation = row
               ' Unchanged rows are skipped. ReadRowOrderslocation must run before the dispatch
               ' because it sets Gx_mode, the original values and _Gxremove.
               If Helpers.IsRowChanged(rowOrdersLocation) Then
                  ReadRowOrderslocation()
                  ' Added rows are inserted; any other changed row is deleted when it is in the
                  ' Deleted state and updated otherwise.
                  If rowOrdersLocation.RowState = DataRowState.Added Then
                     InsertOrderslocation()
                  Else
                     If _Gxremove Then
                        Delete()
                     Else
                        UpdateOrderslocation()
                     End If
                  End If
               End If
            Next

            ' Changes are accepted only after the commit succeeds, so a failed commit leaves the
            ' row states ready for another attempt.
            connDefault.Commit()
            dataSet.AcceptChanges()
         Catch e As Exception
            connDefault.Rollback()
            Throw
         Finally
            Cleanup()
         End Try
      Else
         ' The data store opened by InitializeMembers is disposed before the null dataset is
         ' rejected.
         Cleanup()
         Throw New ArgumentException(resourceManager.GetString("nulldset"))
      End If
      Return 0
   End Function

#End Region    ' IDataAdapter interface methods

#Region "    Orderslocation  "

   ''' <summary>
   ''' Adds the keyed row to the table only when GetByPrimaryKey found it; on a miss the table is
   ''' left as it was.
   ''' </summary>
   Private Sub LoadTableOrderslocation()
      GetByPrimaryKey()
      If RcdFound44 = 1 Then
         AddRowOrderslocation()
      End If
   End Sub

   Private Sub LoadRowOrderslocation()
      AddRowOrderslocation()
   End Sub

   ''' <summary>
   ''' An added row has no Original version, so current values are taken. A deleted row's current
   ''' values cannot be read in ADO.NET, so the row is swapped for a clone of its original values,
   ''' which lets the delete path still read the key.
   ''' </summary>
   Private Sub ReadRowOrderslocation()
      Gx_mode = Deklarit.Utils.Mode.FromRowState(rowOrdersLocation.RowState)
      If rowOrdersLocation.RowState = DataRowState.Added Then
         m__OrdersLocationDescriptionOriginal = rowOrdersLocation.Item("OrdersLocationDescription")
         m__OrdersLocationActiveOriginal = rowOrdersLocation.Item("OrdersLocationActive")
      Else
         m__OrdersLocationDescriptionOriginal = rowOrdersLocation.Item("OrdersLocationDescription", DataRowVersion.Original)
         m__OrdersLocationActiveOriginal = rowOrdersLocation.Item("OrdersLocationActive", DataRowVersion.Original)
      End If
      _Gxremove = rowOrdersLocation.RowState = DataRowState.Deleted
      If _Gxremove Then
         rowOrdersLocation = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowOrdersLocation), OrdersLocationDataSet.OrdersLocationRow)
      End If
   End Sub

   ''' <summary>
   ''' Reads the row whose key is already in rowOrdersLocation, with NOLOCK, and overwrites the
   ''' row's columns with the stored values. The parameter is added only when the command has none
   ''' yet, so it is never added twice; only the first returned row is used.
   ''' </summary>
   Private Sub GetByPrimaryKey()
      Dim connrdOrderslocation As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
      Dim cmdrdOrderslocation As ReadOnlyCommand = connrdOrderslocation.GetCommand("SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] (NOLOCK) WHERE [OrdersLocationID] = @OrdersLocationID ", False)
      If cmdrdOrderslocation.IDbCommand.Parameters.Count = 0 Then
         cmdrdOrderslocation.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationID", SqlDbType.Int))
      End If
      cmdrdOrderslocation.SetParameter(0, rowOrdersLocation.Item("OrdersLocationID"))

      Dim rdOrderslocation As IDataReader = cmdrdOrderslocation.FetchData()
      If cmdrdOrderslocation.HasMoreRows Then
         RcdFound44 = 1
         rowOrdersLocation.Item("OrdersLocationID") = dsDefault.Db.GetInt32(rdOrderslocation, 0)
         rowOrdersLocation.Item("OrdersLocationDescription") = dsDefault.Db.GetString(rdOrderslocation, 1)
         rowOrdersLocation.Item("OrdersLocationActive") = dsDefault.Db.GetBoolean(rdOrderslocation, 2)
         sMode44 = Me.Gx_mode
         Me.Gx_mode = StatementType.Select
         Me.Gx_mode = sMode44
      Else
         RcdFound44 = 0
      End If
      rdOrderslocation.Close()
      dsDefault.CloseConnection(connrdOrderslocation)
   End Sub

   ''' <summary>
   ''' Reads the stored row with UPDLOCK on the write connection, so it stays locked inside the
   ''' Update transaction. It throws OrdersLocationDataLockedException when the command reports a
   ''' lock, and OrdersLocationDataChangedException when the row is gone or differs from the
   ''' captured originals. Example: a row loaded with description "A" and changed to "B" by someone
   ''' else fails the check, and nothing is written.
   ''' </summary>
   Private Sub CheckOptimisticConcurrencyOrderslocation()
      If Me.Gx_mode = StatementType.Insert Then
         Return
      End If

      Dim rdOrderslocation As IDataReader
      Dim cmdOrderslocation As ReadWriteCommand = connDefault.GetCommand("SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] (UPDLOCK) WHERE [OrdersLocationID] = @OrdersLocationID ", False)
      If cmdOrderslocation.IDbCommand.Parameters.Count = 0 Then
         cmdOrderslocation.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationID", SqlDbType.Int))
      End If
      cmdOrderslocation.SetParameter(0, rowOrdersLocation.Item("OrdersLocationID"))

      rdOrderslocation = cmdOrderslocation.FetchData()
      If cmdOrderslocation.Locked Then
         rdOrderslocation.Close()
         Throw New OrdersLocationDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "OrdersLocation"))
      End If
      ' AndAlso stops at a missing row before any column is read. The description is compared with
      ' StringUtil.ObjectStringEquals and the active flag with Equals on the boxed original.
      If Not (cmdOrderslocation.HasMoreRows AndAlso StringUtil.ObjectStringEquals(Me.m__OrdersLocationDescriptionOriginal, dsDefault.Db.GetString(rdOrderslocation, 1)) _
AndAlso Me.m__OrdersLocationActiveOriginal.Equals(dsDefault.Db.GetBoolean(rdOrderslocation, 2))) Then
         rdOrderslocation.Close()
         Throw New OrdersLocationDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "OrdersLocation"))
      End If

      rdOrderslocation.Close()
   End Sub

   ''' <summary>
   ''' The key column is not sent. SCOPE_IDENTITY returns the generated identity as a decimal, which
   ''' is converted to Int32 and written into the row so the dataset holds the new key. The Updating
   ''' event fires before the INSERT and Updated after it.
   ''' </summary>
   Private Sub InsertOrderslocation()
      CheckOptimisticConcurrencyOrderslocation()
      AfterConfirmOrderslocation()

      Dim rdOrderslocation As IDataReader
      Dim cmdOrderslocation As ReadWriteCommand = connDefault.GetCommand("INSERT INTO [OrdersLocation] ([OrdersLocationDescription], [OrdersLocationActive]) VALUES (@OrdersLocationDescription, @OrdersLocationActive); SELECT SCOPE_IDENTITY()", False)
      If cmdOrderslocation.IDbCommand.Parameters.Count = 0 Then
         cmdOrderslocation.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationDescription", SqlDbType.VarChar, 50))
         cmdOrderslocation.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationActive", SqlDbType.Bit))
      End If
      cmdOrderslocation.SetParameter(0, rowOrdersLocation.Item("OrdersLocationDescription"))
      cmdOrderslocation.SetParameter(1, rowOrdersLocation.Item("OrdersLocationActive"))
      rdOrderslocation = cmdOrderslocation.FetchData()

      rowOrdersLocation.OrdersLocationID = Convert.ToInt32(rdOrderslocation.GetDecimal(0))
      rdOrderslocation.Close()
      If cmdOrderslocation.DupKey Then
      End If
      OnOrdersLocationUpdated(New OrdersLocationEventArgs(rowOrdersLocation, StatementType.Insert))

      EndLevelOrderslocation()
   End Sub

   ''' <summary>
   ''' Writes both data columns for the row's key once the concurrency check has locked and compared
   ''' the stored row; Updating handlers run before the statement and Updated handlers after it.
   ''' </summary>
   Private Sub UpdateOrderslocation()
      CheckOptimisticConcurrencyOrderslocation()
      AfterConfirmOrderslocation()

      Dim cmdOrderslocation As ReadWriteCommand = connDefault.GetCommand("UPDATE [OrdersLocation] SET [OrdersLocationDescription]=@OrdersLocationDescription, [OrdersLocationActive]=@OrdersLocationActive  WHERE [OrdersLocationID] = @OrdersLocationID", False)
      If cmdOrderslocation.IDbCommand.Parameters.Count = 0 Then
         cmdOrderslocation.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationDescription", SqlDbType.VarChar, 50))
         cmdOrderslocation.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationActive", SqlDbType.Bit))
         cmdOrderslocation.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationID", SqlDbType.Int))
      End If
      cmdOrderslocation.SetParameter(0, rowOrdersLocation.Item("OrdersLocationDescription"))
      cmdOrderslocation.SetParameter(1, rowOrdersLocation.Item("OrdersLocationActive"))
      cmdOrderslocation.SetParameter(2, rowOrdersLocation.Item("OrdersLocationID"))
      cmdOrderslocation.ExecuteStmt()

      OnOrdersLocationUpdated(New OrdersLocationEventArgs(rowOrdersLocation, StatementType.Update))

      EndLevelOrderslocation()
   End Sub

   ''' <summary>
   ''' Gx_mode is forced to Delete first, so the concurrency check always compares the stored row
   ''' before removal. When the command reports a foreign key error, CheckDeleteErrorsOrderslocation
   ''' looks for referencing Orders rows in order to raise a specific exception.
   ''' </summary>
   Private Sub Delete()
      Gx_mode = StatementType.Delete
      CheckOptimisticConcurrencyOrderslocation()
      AfterConfirmOrderslocation()

      Dim cmdrDelete As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [OrdersLocation]  WHERE [OrdersLocationID] = @OrdersLocationID", False)
      If cmdrDelete.IDbCommand.Parameters.Count = 0 Then
         cmdrDelete.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationID", SqlDbType.Int))
      End If
      cmdrDelete.ErrorMask = Deklarit.Data.ErrorMask.ForeignKeyError
      cmdrDelete.SetParameter(0, rowOrdersLocation.Item("OrdersLocationID"))

      cmdrDelete.ExecuteStmt()
      If cmdrDelete.ForeignKeyError Then
         CheckDeleteErrorsOrderslocation()
      End If
      OnOrdersLocationUpdated(New OrdersLocationEventArgs(rowOrdersLocation, StatementType.Delete))
      rowOrdersLocation.Delete()
      sMode44 = Me.Gx_mode
      Me.Gx_mode = StatementType.Delete
      EndLevelOrderslocation()
      Me.Gx_mode = sMode44
   End Sub

   ''' <summary>
   ''' Uses its own read-only connection rather than the transaction's. When any Orders row still
   ''' references this key, it throws OrdersInvalidDeleteException; otherwise it returns and Delete
   ''' continues. The reader and connection are closed on both paths.
   ''' </summary>
   Private Sub CheckDeleteErrorsOrderslocation()
      Dim rdrOrders As IDataReader
      Dim cmdrChkOrders As ReadOnlyCommand
      Dim connrdConnection As ReadOnlyConnection = dsDefault.GetReadOnlyConnection
      cmdrChkOrders = connrdConnection.GetCommand("SELECT [OrderID] FROM [Orders] (NOLOCK) WHERE [OrdersLocationID] = @OrdersLocationID ", False)
      If cmdrChkOrders.IDbCommand.Parameters.Count = 0 Then
         cmdrChkOrders.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationID", SqlDbType.Int))
      End If
      cmdrChkOrders.SetParameter(0, rowOrdersLocation.Item("OrdersLocationID"))
      rdrOrders = cmdrChkOrders.FetchData()
      If cmdrChkOrders.HasMoreRows Then
         rdrOrders.Close()
         dsDefault.CloseConnection(connrdConnection)
         Throw New OrdersInvalidDeleteException(String.Format(resourceManager.GetString("del"), "Orders"))
      End If
      rdrOrders.Close()
      dsDefault.CloseConnection(connrdConnection)
   End Sub

   Private Sub EndLevelOrderslocation()
      If Not (Me.Gx_mode = StatementType.Insert) Then

      End If
   End Sub

   ''' <summary>
   ''' Builds one of three queries. A negative maxRows selects every row; startRow 0 uses TOP
   ''' maxRows; otherwise nested NOT IN subqueries skip the first startRow keys. Example: startRow
   ''' 20 and maxRows 10 exclude the first 20 keys, take the next 10 and select their full columns,
   ''' all ordered by key. Both numbers enter the SQL only through Integer.ToString.
   ''' </summary>
   Private Sub ScanStartOrderslocation(ByVal startRow As Integer, ByVal maxRows As Integer)
      connOrdersLocationSelect4 = dsDefault.GetReadOnlyConnection()
      If maxRows >= 0 Then
         If startRow = 0 Then
            scmdbuf = "SELECT TOP " + maxRows.ToString() + "  [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] (NOLOCK) ORDER BY [OrdersLocationID]"
         Else
            scmdbuf = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] (NOLOCK) WHERE [OrdersLocationID] IN ( SELECT TOP " + maxRows.ToString() + " [OrdersLocationID]  FROM [OrdersLocation] (NOLOCK) WHERE [OrdersLocationID] NOT IN ( SELECT TOP " + startRow.ToString() + " [OrdersLocationID]  FROM [OrdersLocation] (NOLOCK) ORDER BY [OrdersLocationID]) ORDER BY [OrdersLocationID]) ORDER BY [OrdersLocationID]"
         End If
      Else
         scmdbuf = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] (NOLOCK) ORDER BY [OrdersLocationID] "
      End If
      cmOrdersLocationSelect4 = connOrdersLocationSelect4.GetCommand(scmdbuf, False)
      OrdersLocationSelect4 = cmOrdersLocationSelect4.FetchData()
      RcdFound44 = 0
      ScanLoadOrderslocation()

   End Sub
   ''' <summary>
   ''' Advances the reader, stores whether a row remains in HasMoreRows, clears the found flag and
   ''' copies the new current row, if any.
   ''' </summary>
   Private Sub ScanNextOrderslocation()
      cmOrdersLocationSelect4.HasMoreRows = OrdersLocationSelect4.Read()
      RcdFound44 = 0
      ScanLoadOrderslocation()
   End Sub

   ''' <summary>
   ''' Copies the reader's current row into rowOrdersLocation, which must be a fresh row from
   ''' CreateNewRowOrderslocation so that each row added to the table is a separate object.
   ''' </summary>
   Private Sub ScanLoadOrderslocation()
      Gx_mode = StatementType.Select
      If cmOrdersLocationSelect4.HasMoreRows Then
         RcdFound44 = 1
         rowOrdersLocation.Item("OrdersLocationID") = dsDefault.Db.GetInt32(OrdersLocationSelect4, 0)
         rowOrdersLocation.Item("OrdersLocationDescription") = dsDefault.Db.GetString(OrdersLocationSelect4, 1)
         rowOrdersLocation.Item("OrdersLocationActive") = dsDefault.Db.GetBoolean(OrdersLocationSelect4, 2)
      End If
   End Sub
   ''' <summary>
   ''' Closes the scan reader and its connection; LoadDataOrderslocation calls it even when nothing
   ''' was found.
   ''' </summary>
   Private Sub ScanEndOrderslocation()
      OrdersLocationSelect4.Close()
      dsDefault.CloseConnection(connOrdersLocationSelect4)
   End Sub

   ''' <summary>
   ''' Raises Updating with the current row and mode before the SQL runs; a handler that throws
   ''' stops the save, and inside Update that rolls back the transaction.
   ''' </summary>
   Private Sub AfterConfirmOrderslocation()

      OnOrdersLocationUpdating(New OrdersLocationEventArgs(rowOrdersLocation, Me.Gx_mode))

   End Sub

   Private Sub CreateNewRowOrderslocation()
      rowOrdersLocation = Me.OrdersLocationSet.OrdersLocation.NewOrdersLocationRow
   End Sub

   ''' <summary>
   ''' The row must exist before the scan starts, because ScanStartOrderslocation already copies the
   ''' first record into it.
   ''' </summary>
   Private Sub LoadChildOrderslocation(ByVal startRow As Integer, ByVal maxRows As Integer)
      CreateNewRowOrderslocation()
      ScanStartOrderslocation(startRow, maxRows)
      LoadDataOrderslocation(maxRows)
   End Sub

   ''' <summary>
   ''' Each pass adds the current row, creates a new one and advances. The loop stops when the
   ''' reader runs out or i reaches maxRows; with maxRows -1, i never matches, so every row is
   ''' loaded. For example, maxRows 10 adds at most 10 rows. The last created row is never added.
   ''' BeginLoadData and EndLoadData suspend notifications and constraints while the rows are
   ''' loaded.
   ''' </summary>
   Private Sub LoadDataOrderslocation(ByVal maxRows As Integer)
      Me.OrdersLocationSet.OrdersLocation.BeginLoadData()
      Dim i As Integer = 0
      If RcdFound44 <> 0 Then
         ScanLoadOrderslocation()
         While (RcdFound44 <> 0) AndAlso Not (i = maxRows)
            i = i + 1
            LoadRowOrderslocation()
            CreateNewRowOrderslocation()
            ScanNextOrderslocation()
         End While
      End If
      ScanEndOrderslocation()
      Me.OrdersLocationSet.OrdersLocation.EndLoadData()
   End Sub

   Private Sub AddRowOrderslocation()
      Me.OrdersLocationSet.OrdersLocation.AddOrdersLocationRow(rowOrdersLocation)
   End Sub

   ''' <summary>
   ''' Handler type shared by both events; handlers receive this adapter and the row with its
   ''' statement kind.
   ''' </summary>
   Delegate Sub OrdersLocationUpdateEventHandler(ByVal sender As Object, ByVal e As OrdersLocationEventArgs)
   Public Event OrdersLocationUpdated As OrdersLocationUpdateEventHandler

   Private Sub OnOrdersLocationUpdated(ByVal e As OrdersLocationEventArgs)
      RaiseEvent OrdersLocationUpdated(Me, e)
   End Sub

   Public Event OrdersLocationUpdating As OrdersLocationUpdateEventHandler

   Private Sub OnOrdersLocationUpdating(ByVal e As OrdersLocationEventArgs)
      RaiseEvent OrdersLocationUpdating(Me, e)
   End Sub

#End Region    ' Orderslocation

   ''' <summary>
   ''' Disposes the data store made by InitializeMembers; every public read path calls it in a
   ''' Finally block.
   ''' </summary>
   Protected Sub Cleanup()
      dsDefault.Dispose()
   End Sub

   ''' <summary>
   ''' Resets the found flag, the delete flag and the original values, so nothing from a previous
   ''' call on this instance carries over.
   ''' </summary>
   Private Sub Initialize()
      Me.resourceManager = Deklarit.Utils.ResourceManager.Instance
      Me.RcdFound44 = 0
      Me._Gxremove = False
      Me.m__OrdersLocationDescriptionOriginal = New Object
      Me.m__OrdersLocationActiveOriginal = New Object
      Me.scmdbuf = ""
      ' Without an explicit transaction, one stored in the thread's named data slot is picked
      ' up, so Update joins a transaction started elsewhere on the same thread. The property
      ' keeps its value across calls until that transaction has completed.
      If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
         Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
      End If
   End Sub
   ''' <summary>
   ''' Carries the row and statement kind to event handlers. All handlers of one event share the
   ''' same instance, and the adapter does not read Row back, so assigning it affects only the
   ''' handlers that run later.
   ''' </summary>
   Public Class OrdersLocationEventArgs
      Inherits EventArgs

      Public _statementType As StatementType

      Public _dataRow As OrdersLocationDataSet.OrdersLocationRow

      Public Sub New(ByVal row As OrdersLocationDataSet.OrdersLocationRow, ByVal statementType As StatementType)
         Me._dataRow = row
         Me._statementType = statementType
      End Sub

      Public ReadOnly Property StatementType() As StatementType
         Get
            Return _statementType
         End Get
      End Property

      Public Property Row() As OrdersLocationDataSet.OrdersLocationRow
         Get
            Return Me._dataRow
         End Get
         Set(ByVal Value As OrdersLocationDataSet.OrdersLocationRow)
            Me._dataRow = Value
         End Set
      End Property
   End Class
   ''' <summary>
   ''' Thrown by the keyed Fill when no row matches. Like the three exception types after it, it
   ''' only forwards to the base constructors; the protected one is what deserialization calls.
   ''' </summary>
   <Serializable()> Public Class OrdersLocationNotFoundException
      Inherits DataNotFoundException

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
   ''' Thrown when the concurrency read reports that the stored row is locked.
   ''' </summary>
   <Serializable()> Public Class OrdersLocationDataLockedException
      Inherits DataLockedException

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
   ''' Thrown when the stored row is missing or no longer matches the values captured before the
   ''' edit.
   ''' </summary>
   <Serializable()> Public Class OrdersLocationDataChangedException
      Inherits DataChangedException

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
   ''' Thrown when a delete is refused because Orders rows still reference the location.
   ''' </summary>
   <Serializable()> Public Class OrdersInvalidDeleteException
      Inherits InvalidDeleteException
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

End Class
