' Reads and writes Delivery records and their DeliveryDetails child rows, moving them between a
' typed DeliveryDataSet and SQL Server tables through Deklarit DataStore connections. Each public
' entry point calls InitializeMembers to build a fresh DataStore, points DeliverySet at the
' caller's dataset, and disposes the store through Cleanup. Per-call state lives in shared fields
' such as rowDelivery, rowDeliveryDetails, Gx_mode and the RcdFound counters, so overlapping calls
' on one instance would overwrite each other's state. Reads use a scan start, scan next, scan end
' sequence that fills one row at a time, adds it to the set and then loads that row's details.
' Update walks the changed Delivery rows inside one transaction, re-checks stored values under an
' update lock, writes parent and child rows, and raises Updating and Updated events around each
' statement.
Option Explicit On
Option Infer On
Option Strict On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Globalization
Imports System.Threading
Imports System.Resources
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Deklarit.Data
Imports Deklarit.Types
Imports Deklarit.Utils
Imports Deklarit.Utils.DataSetUtil

''' <summary>
''' Implements IDataAdapter on top of Deklarit's DataStore; inheriting MarshalByRefObject lets
''' callers in another application domain use an instance by reference.
''' </summary>
Public Class DeliveryDataAdapter
   Inherits MarshalByRefObject
   Implements System.Data.IDataAdapter, IDeliveryDataAdapter

   Public DeliverySet As DeliveryDataSet ' Our local dataset variable, which will contain all selected records

   ''' <summary>
   ''' Set through the Transaction property, or taken from a thread data slot in Initialize when
   ''' empty or detached from a connection; Update passes it to GetReadWriteConnection.
   ''' </summary>
   Public daCurrentTransaction As IDbTransaction ' database transaction for this adapter

   ''' <summary>
   ''' Detail row currently being loaded or written; the scan, concurrency and write methods for
   ''' DeliveryDetails all work on this field rather than on a parameter.
   ''' </summary>
   Public rowDeliveryDetails as DeliveryDataSet.DeliveryDetailsRow
   
   ''' <summary>
   ''' Parent row currently being loaded or written; it also carries filter values (DeliveryID,
   ''' EmployeeID, VehicleID) into the scans before the first result is read into it.
   ''' </summary>
   Public rowDelivery as DeliveryDataSet.DeliveryRow
   
   ''' <summary>
   ''' Stays Nothing until GetFillParameters is called; once it is set, Fill(DeliveryDataSet) loads
   ''' only the delivery named by element 0 instead of the whole table.
   ''' </summary>
   Public fillDataParameters As SqlClient.SqlParameter()

   ''' <summary>
   ''' Set to 1 when the last Delivery read found a row and to 0 otherwise; the load loop and
   ''' FillByDeliveryID branch on it.
   ''' </summary>
   Private RcdFound7 As Short
   ''' <summary>
   ''' Same found flag for the current DeliveryDetails read; LoadDataDeliverydetails loops while it
   ''' is non-zero.
   ''' </summary>
   Private RcdFound24 As Short
   ''' <summary>
   ''' SELECT text built by the scan methods, which differs with the paging arguments.
   ''' </summary>
   Private scmdbuf As String
   ''' <summary>
   ''' True when the Delivery row being saved is marked Deleted; set by ReadRowDelivery and used by
   ''' Update to choose Delete.
   ''' </summary>
   Private _Gxremove as Boolean
   ''' <summary>
   ''' True when the detail row being saved is marked Deleted; set by ReadRowDeliverydetails.
   ''' </summary>
   Private _Gxremove21 as Boolean
   
   ' Data store for this adapter.
   Private dsDefault As DataStore
   
   ''' <summary>
   ''' Source of the localized message formats (inex, lock, waschg, noupdate, refinterror,
   ''' nulldset); assigned in Initialize.
   ''' </summary>
   Private resourceManager As System.Resources.ResourceManager

   ''' <summary>
   ''' Runs at the start of every public Fill, count and Update call, so each call gets reset fields
   ''' and a new DataStore; Cleanup disposes that store when the call ends.
   ''' </summary>
   Private Sub InitializeMembers()
      ' Placeholder set; each caller replaces it with the dataset it was given.
      DeliverySet = New DeliveryDataSet
      Initialize()
      ' The store opens its connections with the configured connection string through a SQL Server
      ' handler.
      dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
   End Sub
   
   ' Database transaction for this DataAdapter
   Property Transaction As IDbTransaction
   Get
      Return daCurrentTransaction
   End Get
   Set 
      daCurrentTransaction = Value
   End Set
   End Property
   
   ''' <summary>
   ''' Raised after each DeliveryDetails INSERT, UPDATE or DELETE statement has run.
   ''' </summary>
   Private Sub OnDeliveryDetailsUpdated( e As DeliveryDetailsEventArgs)
      RaiseEvent DeliveryDetailsUpdated(Me, e)
   End Sub
   
   ''' <summary>
   ''' Raised through AfterConfirmDeliverydetails after the concurrency check passes and before the
   ''' detail statement is built.
   ''' </summary>
   Private Sub OnDeliveryDetailsUpdating( e As DeliveryDetailsEventArgs)
      RaiseEvent DeliveryDetailsUpdating(Me, e)
   End Sub
   
   Private Sub OnDeliveryUpdated( e As DeliveryEventArgs)
      RaiseEvent DeliveryUpdated(Me, e)
   End Sub
   
   Private Sub OnDeliveryUpdating( e As DeliveryEventArgs)
      RaiseEvent DeliveryUpdating(Me, e)
   End Sub
   
   ''' <summary>
   ''' Always reports Passthrough; values assigned to it are discarded.
   ''' </summary>
   Property MissingMappingAction As MissingMappingAction Implements IDataAdapter.MissingMappingAction
   Get
      Return System.Data.MissingMappingAction.Passthrough
   End Get
   Set
   End Set
   End Property
   
   ''' <summary>
   ''' Always reports Ignore; the setter discards values.
   ''' </summary>
   Property MissingSchemaAction As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
   Get
      Return System.Data.MissingSchemaAction.Ignore
   End Get
   Set
   End Set
   End Property

   ''' <summary>
   ''' Lazily creates one Int parameter named DeliveryID and then keeps the same array, so a caller
   ''' can set its Value and call Fill(DeliveryDataSet) to load just that delivery.
   ''' </summary>
   Overridable Function GetFillParameters() as System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters

      If fillDataParameters Is Nothing Then
         Dim param As New SqlClient.SqlParameter("DeliveryID", SqlDbType.Int)
         ReDim fillDataParameters(0)
         fillDataParameters(0) = param
      End If
      
      Return fillDataParameters
   End Function
   
   ''' <summary>
   ''' A new empty collection is built on each read, so mappings a caller adds are not kept, and
   ''' nothing here consults them.
   ''' </summary>
   ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
      Get
         Dim mappings As New System.Data.Common.DataTableMappingCollection
         Return mappings
      End Get
   End Property
   
   ''' <summary>
   ''' Returns the tables already in the dataset without querying the database, and schemaType is
   ''' not used; for a set with two tables the array holds both, in the set's order.
   ''' </summary>
   Overridable Function FillSchema(dataSet As System.Data.DataSet, schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
      Dim tables(dataSet.Tables.Count - 1) As DataTable
      
      dataSet.Tables.CopyTo(tables, 0)
      
      Return tables
   End Function
   
   ''' <summary>
   ''' Reads DeliveryID from the record and delegates to Fill by key, which throws
   ''' DeliveryNotFoundException for a missing delivery; CInt fails on a DBNull value.
   ''' </summary>
   Overridable Function Fill(dataSet As DeliveryDataSet, dataRecord As System.Data.IDataRecord) As Integer
      Return Fill(dataSet, CInt (dataRecord("DeliveryID")))
   End Function
   
   ''' <summary>
   ''' DataRow form of the same lookup by the DeliveryID column.
   ''' </summary>
   Overridable Function Fill(dataSet As DeliveryDataSet, dataRecord As System.Data.DataRow) As Integer

      Return Fill(dataSet, CInt (dataRecord("DeliveryID")))
   End Function
   
   ''' <summary>
   ''' Loads one delivery and its details into dataSet and reports whether the delivery exists; a
   ''' missing key returns False rather than throwing.
   ''' </summary>
   Overridable Function FillByDeliveryID( dataSet As DeliveryDataSet, deliveryID As Integer) As Boolean Implements IDeliveryDataAdapter.FillByDeliveryID
      InitializeMembers()

      DeliverySet = dataSet
      ' The new row acts as key carrier: GetByPrimaryKey reads DeliveryID from it and fills the
      ' other columns into this same row before it is added to the table.
      rowDelivery = DeliverySet.Delivery.NewDeliveryRow

      rowDelivery.DeliveryID = deliveryID
      
      Try
         ' On a miss nothing is added to the set, not even the key-carrier row.
         LoadTableDelivery()
         ' Marks the loaded rows Unchanged, so a later Update does not treat them as inserts.
         dataSet.AcceptChanges()
      Finally
         ' Runs even when loading throws, disposing this call's DataStore.
         Cleanup
      End Try

      ' RcdFound7 can still be read after Cleanup because it is a plain field.
      If RcdFound7 = 0 Then
         Return False
      End If
      
      Return True
   End Function

   ''' <summary>
   ''' Throws DeliveryNotFoundException, built from the inex message with the word Delivery, when
   ''' the key does not exist; otherwise returns 0, not a row count.
   ''' </summary>
   Overridable Function Fill(dataSet as DeliveryDataSet, deliveryID As Integer) As Integer Implements IDeliveryDataAdapter.Fill
      If Not FillByDeliveryID(dataSet, deliveryID) Then
         Throw New DeliveryNotFoundException( string.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Delivery"))
      End If
      
      return 0
      
   End Function
   
   Overridable Function Fill(dataSet As DeliveryDataSet) As Integer Implements IDeliveryDataAdapter.Fill
      ' Precondition for this path: GetFillParameters has been called and its single parameter's
      ' Value has been set to text Int32.Parse accepts, such as 42.
      If fillDataParameters IsNot Nothing Then
         Return Fill(dataSet,Int32.Parse( fillDataParameters(0).Value.ToString() ))
      End If

      Try
         InitializeMembers()
         DeliverySet = dataSet
         ' startRow 0 with maxRows -1 loads every delivery together with its details.
         LoadChildDelivery (0, -1)         
         dataSet.AcceptChanges()
      Finally
         Cleanup
      End Try
      Return 0
   End Function
   
   ''' <summary>
   ''' Loads all deliveries of one employee, each with its details, and returns 0.
   ''' </summary>
   Overridable Function FillByEmployeeID( dataSet As DeliveryDataSet, employeeID As Integer) As Integer Implements IDeliveryDataAdapter.FillByEmployeeID
       InitializeMembers()
       
       DeliverySet = dataSet
       ' This row carries EmployeeID into ScanByEmployeeID and then receives the first result,
       ' because LoadByEmployeeID does not create a fresh row before scanning.
       rowDelivery = DeliverySet.Delivery.NewDeliveryRow
       rowDelivery.EmployeeID = employeeID
       Try
         LoadByEmployeeID(0, -1)
         dataSet.AcceptChanges()
       Finally
         Cleanup
      End Try

      Return 0
   End Function
   
   ''' <summary>
   ''' Paged form: the first startRow matching rows in DeliveryID order are skipped and at most
   ''' maxRows are loaded; maxRows -1 loads all remaining rows (see ScanByEmployeeID).
   ''' </summary>
   Overridable Function FillPageByEmployeeID( dataSet As DeliveryDataSet, employeeID As Integer, startRow As Integer, maxRows As Integer) As Integer Implements IDeliveryDataAdapter.FillPageByEmployeeID
      InitializeMembers()
      
      DeliverySet = dataSet
      rowDelivery = DeliverySet.Delivery.NewDeliveryRow
      rowDelivery.EmployeeID = employeeID
      

      Try
         LoadByEmployeeID(startRow, maxRows)
         dataSet.AcceptChanges()
      Finally
         Cleanup
      End Try
     
      Return 0      
   End Function
   
   ''' <summary>
   ''' Counts an employee's deliveries with its own DataStore; the Finally block disposes it even
   ''' though the value is returned from inside the Try.
   ''' </summary>
   Overridable Function GetRecordCountByEmployeeID( employeeID As Integer) As Integer Implements IDeliveryDataAdapter.GetRecordCountByEmployeeID
      InitializeMembers()

      Try
         Return GetInternalRecordCountByEmployeeID(employeeID)
      Finally
         Cleanup
      End Try
   End Function

   ''' <summary>
   ''' Connection, command and reader shared by both filtered count queries; as fields, each query
   ''' overwrites the previous query's handles.
   ''' </summary>
   Dim connDeliverySelect1 As ReadOnlyConnection
   Dim cmDeliverySelect1 As ReadOnlyCommand
   Dim DeliverySelect1 As System.Data.IDataReader

   ''' <summary>
   ''' Runs COUNT(*) under a NOLOCK hint, so the count can include rows written by transactions that
   ''' have not committed.
   ''' </summary>
   Private Function GetInternalRecordCountByEmployeeID( employeeID As Integer) As Integer

      Dim  RecordCount As Integer
      connDeliverySelect1 = dsDefault.GetReadOnlyConnection()
      
      cmDeliverySelect1 = connDeliverySelect1.GetCommand( "SELECT COUNT(*) FROM [Delivery] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ", False)
      ' The Count check keeps @EmployeeID from being added twice when GetCommand returns a command
      ' that already carries its parameters.
      If cmDeliverySelect1.IDbCommand.Parameters.Count = 0 Then
         cmDeliverySelect1.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
         
      End If

      cmDeliverySelect1.SetParameter(0, employeeID)

      DeliverySelect1 = cmDeliverySelect1.FetchData()      
      ' A NULL count is treated as 0.
      If DeliverySelect1.IsDBNull(0) Then
         RecordCount = 0
      Else
         RecordCount = DeliverySelect1.GetInt32(0)
      End If
      DeliverySelect1.Close()      

      ' The connection is handed back only after its reader has been closed.
      dsDefault.CloseConnection(connDeliverySelect1)

      return RecordCount

   End Function
   
   ''' <summary>
   ''' Vehicle version of FillByEmployeeID; the key-carrier row holds VehicleID and becomes the
   ''' first loaded row.
   ''' </summary>
   Overridable Function FillByVehicleID( dataSet As DeliveryDataSet, vehicleID As Integer) As Integer Implements IDeliveryDataAdapter.FillByVehicleID
       InitializeMembers()
       
       DeliverySet = dataSet
       rowDelivery = DeliverySet.Delivery.NewDeliveryRow
       rowDelivery.VehicleID = vehicleID
       Try
         LoadByVehicleID(0, -1)
         dataSet.AcceptChanges()
       Finally
         Cleanup
      End Try

      Return 0
   End Function
   
   ''' <summary>
   ''' Paged vehicle load with the same startRow and maxRows rules as FillPageByEmployeeID.
   ''' </summary>
   Overridable Function FillPageByVehicleID( dataSet As DeliveryDataSet, vehicleID As Integer, startRow As Integer, maxRows As Integer) As Integer Implements IDeliveryDataAdapter.FillPageByVehicleID
      InitializeMembers()
      
      DeliverySet = dataSet
      rowDelivery = DeliverySet.Delivery.NewDeliveryRow
      rowDelivery.VehicleID = vehicleID
      

      Try
         LoadByVehicleID(startRow, maxRows)
         dataSet.AcceptChanges()
      Finally
         Cleanup
      End Try
     
      Return 0      
   End Function
   
   ''' <summary>
   ''' Counts a vehicle's deliveries in a DataStore that is disposed in Finally.
   ''' </summary>
   Overridable Function GetRecordCountByVehicleID( vehicleID As Integer) As Integer Implements IDeliveryDataAdapter.GetRecordCountByVehicleID
      InitializeMembers()

      Try
         Return GetInternalRecordCountByVehicleID(vehicleID)
      Finally
         Cleanup
      End Try
   End Function

   ''' <summary>
   ''' Same COUNT(*) pattern, filtered on VehicleID.
   ''' </summary>
   Private Function GetInternalRecordCountByVehicleID( vehicleID As Integer) As Integer

      Dim  RecordCount As Integer
      connDeliverySelect1 = dsDefault.GetReadOnlyConnection()
      
      cmDeliverySelect1 = connDeliverySelect1.GetCommand( "SELECT COUNT(*) FROM [Delivery] (NOLOCK) WHERE [VehicleID] = @VehicleID ", False)
      If cmDeliverySelect1.IDbCommand.Parameters.Count = 0 Then
         cmDeliverySelect1.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@VehicleID", SqlDbType.Int))
         
      End If

      cmDeliverySelect1.SetParameter(0, vehicleID)

      DeliverySelect1 = cmDeliverySelect1.FetchData()      
      If DeliverySelect1.IsDBNull(0) Then
         RecordCount = 0
      Else
         RecordCount = DeliverySelect1.GetInt32(0)
      End If
      DeliverySelect1.Close()      

      dsDefault.CloseConnection(connDeliverySelect1)

      return RecordCount

   End Function
   
   ''' <summary>
   ''' Untyped IDataAdapter entry point: a DeliveryDataSet is filled directly, while any other
   ''' DataSet gets the rows through Merge from a temporary DeliveryDataSet, which matches tables
   ''' and columns by name.
   ''' </summary>
   Overridable Function Fill(dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IDeliveryDataAdapter.Fill
      DeliverySet = TryCast (dataSet, DeliveryDataSet)
      If DeliverySet IsNot Nothing Then
        Return Fill(DeliverySet)
      Else
        DeliverySet = New DeliveryDataSet
        Fill(DeliverySet)
        dataSet.Merge(DeliverySet)
        return 0
      End If
      
      
     End Function
   
   ''' <summary>
   ''' Loads one page of all deliveries in DeliveryID order; startRow 20 with maxRows 10 loads the
   ''' 21st through 30th rows.
   ''' </summary>
   Overridable Function FillPage(dataSet as DeliveryDataSet, startRow As Integer, maxRows As Integer) As Integer Implements IDeliveryDataAdapter.FillPage
      InitializeMembers()
     
      DeliverySet = dataSet
      Try
         LoadChildDelivery (startRow, maxRows)
         dataSet.AcceptChanges()
      Finally
         Cleanup
      End Try
      Return 0
   End Function
   
   ''' <summary>
   ''' Counts every Delivery row with a NOLOCK read.
   ''' </summary>
   Overridable Function GetRecordCount() As Integer Implements IDeliveryDataAdapter.GetRecordCount
      InitializeMembers()
      
      Try
         Return GetInternalRecordCount()
      Finally
         Cleanup
      End Try
   End Function

   ''' <summary>
   ''' Handles for the unfiltered count query.
   ''' </summary>
   Dim connDeliverySelect2 As ReadOnlyConnection
   Dim cmDeliverySelect2 As ReadOnlyCommand
   Dim DeliverySelect2 As System.Data.IDataReader

   Private Function GetInternalRecordCount() As Integer
      
      Dim  RecordCount As Integer
      connDeliverySelect2 = dsDefault.GetReadOnlyConnection()
      
      
      ' This statement takes no parameters.
      cmDeliverySelect2 = connDeliverySelect2.GetCommand( "SELECT COUNT(*) FROM [Delivery] (NOLOCK) ", False)
      DeliverySelect2 = cmDeliverySelect2.FetchData()      
      If DeliverySelect2.IsDBNull(0) Then
         RecordCount = 0
      Else
         RecordCount = DeliverySelect2.GetInt32(0)
      End If
      DeliverySelect2.Close()      

      dsDefault.CloseConnection(connDeliverySelect2)

      Return RecordCount

   End Function
   
   ''' <summary>
   ''' Read-write connection opened by Update; the concurrency checks and all write statements use
   ''' it, so all of them run inside the transaction begun there.
   ''' </summary>
   Dim connDefault As ReadWriteConnection
   
   ''' <summary>
   ''' Handles of the DeliveryDetails scan: ScanStartDeliverydetails opens them,
   ''' ScanNextDeliverydetails advances them and ScanEndDeliverydetails closes them.
   ''' </summary>
   Dim connDeliveryDetailsSelect2 As ReadOnlyConnection
   Dim cmDeliveryDetailsSelect2 As ReadOnlyCommand
   Dim DeliveryDetailsSelect2 As System.Data.IDataReader
   
   ''' <summary>
   ''' Handles of the Delivery scans (all rows, by employee or by vehicle); ScanEndDelivery closes
   ''' them.
   ''' </summary>
   Dim connDeliverySelect5 As ReadOnlyConnection
   Dim cmDeliverySelect5 As ReadOnlyCommand
   Dim DeliverySelect5 As System.Data.IDataReader
   
   ''' <summary>
   ''' Statement kind for the current row; it is passed to the Updating events, and both concurrency
   ''' checks skip their query when it is Insert.
   ''' </summary>
   Dim Gx_mode as StatementType
   ''' <summary>
   ''' Saved copies of Gx_mode, restored around steps that change it.
   ''' </summary>
   Dim sMode24 as StatementType
   Dim sMode7 as StatementType

   ''' <summary>
   ''' Saves pending changes in one transaction: each changed Delivery row is inserted, updated or
   ''' deleted together with its matching changed DeliveryDetails rows; returns 0.
   ''' </summary>
   Overridable Function Update(dataSet as System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update, IDeliveryDataAdapter.Update

      InitializeMembers()
      
      Try
         ' Opening the connection and casting inside this Try means a failed cast
         ' (InvalidCastException for any other dataset type) still disposes the store before the
         ' exception is rethrown.
         connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)

         DeliverySet = CType (dataSet, DeliveryDataSet)
      Catch
         Cleanup
         Throw
      End Try
      ' CType of Nothing yields Nothing, which leads to the ArgumentException below.
      If DeliverySet IsNot Nothing Then
         Try
            connDefault.BeginTransaction
            ' Only Delivery rows drive this loop, so a changed DeliveryDetails row is written only
            ' when its parent Delivery row has also changed, through ProcessLevelDelivery or
            ' Delete.
            For Each drv1 As DeliveryDataSet.DeliveryRow In DeliverySet.Delivery
               rowDelivery = drv1

               If Helpers.IsRowChanged(rowDelivery) Then
               
                  ' Captures original values and the deletion flag; for a deleted row it replaces
                  ' rowDelivery with a copy built from original values, because a deleted
                  ' DataRow's current values cannot be read.
                  ReadRowDelivery

                  ' Added rows are inserted, deleted rows removed, and any other changed row
                  ' updated.
                  If rowDelivery.RowState = DataRowState.Added Then
                     InsertDelivery  
                  ElseIf _Gxremove Then

                     Delete   

                  Else
                  
                     UpdateDelivery  

                  End If 
               End If
            Next
            ' Commit happens only after every changed row has succeeded; AcceptChanges afterward
            ' makes the set match the database, so the same changes are not sent again.
            connDefault.Commit
            dataSet.AcceptChanges
         Catch ex As Exception
            ' Any failure, including a lock, changed data, a key error or an exception thrown by
            ' an event handler, rolls back every statement of this call.
            connDefault.Rollback()
            Throw
         Finally
            Cleanup
         End Try
      Else
         Cleanup
         ' The message comes from the nulldset resource.
         Throw New System.ArgumentException(resourceManager.GetString("nulldset"))
      End If
      
      Return 0


   End Function

   ''' <summary>
   ''' Original detail values captured by ReadRowDeliverydetails for the concurrency comparison.
   ''' </summary>
   Private m__DeliveryPriorityOriginal As Object
   Private m__DeliveryInstructionsOriginal As Object

   ''' <summary>
   ''' Adds the filled detail row to the dataset.
   ''' </summary>
   Private Sub LoadRowDeliverydetails()
      
      AddRowDeliverydetails

   End Sub
   
   ''' <summary>
   ''' Prepares rowDeliveryDetails for writing: sets Gx_mode from the row state, captures the values
   ''' the database must still hold, and flags deletion.
   ''' </summary>
   Private Sub ReadRowDeliverydetails()

      Gx_mode = Mode.FromRowState(rowDeliveryDetails.RowState)
      ' An Added row has no Original version, so its current values are taken; the insert path
      ' sets Gx_mode to Insert, which skips the comparison that would use them.
      If Not rowDeliveryDetails.RowState = DataRowState.Added Then
      
         m__DeliveryPriorityOriginal = rowDeliveryDetails("DeliveryPriority",System.Data.DataRowVersion.Original)
         m__DeliveryInstructionsOriginal = rowDeliveryDetails("DeliveryInstructions",System.Data.DataRowVersion.Original)

      Else
      
         m__DeliveryPriorityOriginal = rowDeliveryDetails("DeliveryPriority")
         m__DeliveryInstructionsOriginal = rowDeliveryDetails("DeliveryInstructions")

      End If
      
      ' A deleted row's current values cannot be read, so the row is replaced by one built from
      ' its original values, whose keys the DELETE statement then uses.
      _Gxremove21 = rowDeliveryDetails.RowState = DataRowState.Deleted
      If _Gxremove21 Then
      
         rowDeliveryDetails = CType (CloneOriginalDataRow(rowDeliveryDetails), DeliveryDataSet.DeliveryDetailsRow)
         
      End If
         
   End Sub

   ''' <summary>
   ''' Runs after a foreign-key error on a detail write: throws OrdersForeignKeyNotFoundException if
   ''' OrderID has no Orders row, otherwise the generic ForeignKeyNotFoundException with the
   ''' refinterror message, so every call ends in an exception.
   ''' </summary>
   Private Sub CheckIntegrityErrorsDeliverydetails()
      Dim connDeliveryITe1 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
      Dim cmDeliveryITe1 As ReadOnlyCommand =  connDeliveryITe1.GetCommand("SELECT [OrderID] FROM [Orders] (NOLOCK) WHERE [OrderID] = @OrderID ", False)
      If cmDeliveryITe1.IDbCommand.Parameters.Count = 0 Then
       	 	 cmDeliveryITe1.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
      End If
      cmDeliveryITe1.SetParameter(0, rowDeliveryDetails("OrderID"))
      Dim DeliveryITe1 As IDataReader = cmDeliveryITe1.FetchData()
      ' The reader and connection are closed before throwing, so the lookup connection is not left
      ' open.
      If Not cmDeliveryITe1.HasMoreRows Then
         DeliveryITe1.Close()
         dsDefault.CloseConnection(connDeliveryITe1)
         Throw New OrdersForeignKeyNotFoundException( string.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Orders"))
      End If
      DeliveryITe1.Close()      
      dsDefault.CloseConnection(connDeliveryITe1)
        
      Throw New ForeignKeyNotFoundException (resourceManager.GetString("refinterror") )

   End Sub

   ''' <summary>
   ''' Re-reads the stored detail row under UPDLOCK on the transaction's connection and throws if it
   ''' is locked, missing, or its priority or instructions differ from the captured originals; the
   ''' lock lasts until the transaction ends.
   ''' </summary>
   Private Sub CheckOptimisticConcurrencyDeliverydetails()
   
      ' New rows have no stored values to compare against.
      If Not (Gx_mode = StatementType.Insert) Then         

         Dim connDeliveryDetailsSelect1 As ReadWriteConnection
         Dim cmDeliveryDetailsSelect1 As ReadWriteCommand
         Dim DeliveryDetailsSelect1 As IDataReader
         connDeliveryDetailsSelect1 = connDefault
               cmDeliveryDetailsSelect1 = connDeliveryDetailsSelect1.GetCommand( "SELECT [DeliveryID], [DeliveryPriority], [DeliveryInstructions], [OrderID] FROM [DeliveryDetails] (UPDLOCK) WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID ", False)
         If cmDeliveryDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
            
            cmDeliveryDetailsSelect1.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@DeliveryID", SqlDbType.Int))
            cmDeliveryDetailsSelect1.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
            
         End If

         cmDeliveryDetailsSelect1.SetParameter(0, rowDeliveryDetails("DeliveryID"))
         cmDeliveryDetailsSelect1.SetParameter(1, rowDeliveryDetails("OrderID"))
         DeliveryDetailsSelect1 = cmDeliveryDetailsSelect1.FetchData()
         ' A lock reported by the command becomes DeliveryDetailsDataLockedException, formatted
         ' with the lock message.
         If cmDeliveryDetailsSelect1.Locked Then
            DeliveryDetailsSelect1.Close()
            Throw New DeliveryDetailsDataLockedException (string.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "DeliveryDetails"))
         End If 
         ' Example: the row was loaded with DeliveryPriority 2 and another user then saved 3;
         ' GetInt16 returns 3, Equals fails, and DeliveryDetailsDataChangedException is thrown. A
         ' row deleted by someone else fails the HasMoreRows test in the same way.
         If Not ((cmDeliveryDetailsSelect1.HasMoreRows)   AndAlso (m__DeliveryPriorityOriginal.Equals(dsDefault.Db.GetInt16(DeliveryDetailsSelect1, 1)))   AndAlso (StringUtil.ObjectStringEquals(m__DeliveryInstructionsOriginal, dsDefault.Db.GetString(DeliveryDetailsSelect1, 2))   )) Then
            DeliveryDetailsSelect1.Close()
            Throw New DeliveryDetailsDataChangedException (string.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "DeliveryDetails"))
         End If 
         DeliveryDetailsSelect1.Close()      
               
      End If   

   End Sub


   ''' <summary>
   ''' Inserts the current detail row: concurrency check (skipped because Gx_mode is Insert),
   ''' Updating event, INSERT, error checks, then the Updated event.
   ''' </summary>
   Private Sub InsertDeliverydetails()

      CheckOptimisticConcurrencyDeliverydetails
      ' Handlers run before the parameters are set, so a change an Updating handler makes to
      ' rowDeliveryDetails reaches the INSERT.
      AfterConfirmDeliverydetails()
               
      Dim cmDeliveryDetails As ReadWriteCommand  = connDefault.GetCommand("INSERT INTO [DeliveryDetails] ([DeliveryID], [DeliveryPriority], [DeliveryInstructions], [OrderID]) VALUES (@DeliveryID, @DeliveryPriority, @DeliveryInstructions, @OrderID)", False)
      If cmDeliveryDetails.IDbCommand.Parameters.Count = 0 Then

         cmDeliveryDetails.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryID", SqlDbType.Int))
         cmDeliveryDetails.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryPriority", SqlDbType.SmallInt))
         cmDeliveryDetails.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryInstructions", SqlDbType.VarChar, 500))
         cmDeliveryDetails.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))

      End If
      ' After the statement runs, the code checks DupKey and ForeignKeyError, the two error kinds
      ' named in this mask.
      cmDeliveryDetails.ErrorMask = ErrorMask.DupKey Or ErrorMask.ForeignKey
      
      ' Parameter indexes follow the order in which the parameters were added above.
      cmDeliveryDetails.SetParameter(0, rowDeliveryDetails("DeliveryID"))
      cmDeliveryDetails.SetParameter(1, rowDeliveryDetails("DeliveryPriority"))
      cmDeliveryDetails.SetParameter(2, rowDeliveryDetails("DeliveryInstructions"))
      cmDeliveryDetails.SetParameter(3, rowDeliveryDetails("OrderID"))
      
      cmDeliveryDetails.ExecuteStmt
      ' A duplicate DeliveryID and OrderID pair becomes DeliveryDetailsDuplicateKeyException with
      ' the noupdate message.
      If cmDeliveryDetails.DupKey Then
         Throw New DeliveryDetailsDuplicateKeyException (resourceManager.GetString("noupdate"))
      End If
         
      ' An OrderID with no matching Orders row shows up here; CheckIntegrityErrorsDeliverydetails
      ' then throws.
      If cmDeliveryDetails.ForeignKeyError Then
         CheckIntegrityErrorsDeliverydetails
      End If

      OnDeliveryDetailsUpdated( new  DeliveryDetailsEventArgs(rowDeliveryDetails, StatementType.Insert))
      
      
      EndLevelDeliverydetails()
                        
   End Sub

   ''' <summary>
   ''' Updates priority and instructions of the detail row identified by DeliveryID and OrderID;
   ''' this statement never changes the key columns themselves.
   ''' </summary>
   Private Sub UpdateDeliverydetails()

      CheckOptimisticConcurrencyDeliverydetails
      AfterConfirmDeliverydetails()
      
      ' The key columns come last in the SQL, and their parameters are added last so the indexes
      ' line up.
      Dim cmDeliveryDetails As ReadWriteCommand  = connDefault.GetCommand("UPDATE [DeliveryDetails] SET [DeliveryPriority]=@DeliveryPriority, [DeliveryInstructions]=@DeliveryInstructions  WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID", False)
      If cmDeliveryDetails.IDbCommand.Parameters.Count = 0 Then

         cmDeliveryDetails.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryPriority", SqlDbType.SmallInt))
         cmDeliveryDetails.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryInstructions", SqlDbType.VarChar, 500))
         cmDeliveryDetails.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryID", SqlDbType.Int))
         cmDeliveryDetails.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))

      End If
      cmDeliveryDetails.ErrorMask = ErrorMask.DupKey Or ErrorMask.ForeignKey
        
      cmDeliveryDetails.SetParameter(0, rowDeliveryDetails("DeliveryPriority"))
      cmDeliveryDetails.SetParameter(1, rowDeliveryDetails("DeliveryInstructions"))
      cmDeliveryDetails.SetParameter(2, rowDeliveryDetails("DeliveryID"))
      cmDeliveryDetails.SetParameter(3, rowDeliveryDetails("OrderID"))
      
      
      cmDeliveryDetails.ExecuteStmt

      If cmDeliveryDetails.ForeignKeyError Then
         CheckIntegrityErrorsDeliverydetails
      End If

      OnDeliveryDetailsUpdated( new  DeliveryDetailsEventArgs(rowDeliveryDetails, StatementType.Update))

      EndLevelDeliverydetails()

   End Sub

   ''' <summary>
   ''' Deletes the detail row by its original keys after the concurrency check confirms the stored
   ''' values still match.
   ''' </summary>
   Private Sub DeleteDeliverydetails()
      Gx_mode = StatementType.Delete 

      CheckOptimisticConcurrencyDeliverydetails
      AfterConfirmDeliverydetails()

      Dim cmDeliveryDetails As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [DeliveryDetails]  WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID", False)
      If cmDeliveryDetails.IDbCommand.Parameters.Count = 0 Then

         cmDeliveryDetails.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryID", SqlDbType.Int))
         cmDeliveryDetails.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))

      End If
      cmDeliveryDetails.ErrorMask = ErrorMask.DupKey Or ErrorMask.ForeignKey

      cmDeliveryDetails.SetParameter(0, rowDeliveryDetails("DeliveryID"))
      cmDeliveryDetails.SetParameter(1, rowDeliveryDetails("OrderID"))
      
      
      cmDeliveryDetails.ExecuteStmt

      OnDeliveryDetailsUpdated(  new  DeliveryDetailsEventArgs(rowDeliveryDetails, StatementType.Delete))
      ' Marks the in-memory copy deleted once the database row is gone.
      rowDeliveryDetails.Delete

      sMode24 = Gx_mode
      Gx_mode = StatementType.Delete
      EndLevelDeliverydetails()
      Gx_mode = sMode24
   
   End Sub
   
   Private Sub EndLevelDeliverydetails()
      If Not ( Gx_mode = StatementType.Insert ) Then
      End If
   End Sub
   
   ''' <summary>
   ''' Opens a read-only connection and reader over all detail rows of the current delivery, ordered
   ''' by OrderID, and loads the first one into rowDeliveryDetails.
   ''' </summary>
   Private Sub ScanStartDeliverydetails()
      connDeliveryDetailsSelect2  = dsDefault.GetReadOnlyConnection()
      cmDeliveryDetailsSelect2 = connDeliveryDetailsSelect2.GetCommand( "SELECT [DeliveryID], [DeliveryPriority], [DeliveryInstructions], [OrderID] FROM [DeliveryDetails] (NOLOCK) WHERE [DeliveryID] = @DeliveryID ORDER BY [DeliveryID], [OrderID] ", False)
      If cmDeliveryDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
         
         cmDeliveryDetailsSelect2.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@DeliveryID", SqlDbType.Int))
         
      End If
      ' DeliveryID was copied onto this row from the parent by CreateNewRowDeliverydetails.
      cmDeliveryDetailsSelect2.SetParameter(0, rowDeliveryDetails("DeliveryID"))
      DeliveryDetailsSelect2 = cmDeliveryDetailsSelect2.FetchData()
      RcdFound24 = 0
      ScanLoadDeliverydetails() 
   End Sub

   Private Sub ScanNextDeliverydetails()
         ' Advances the reader, records whether a row was found, and copies that row into the
         ' current detail row.
         cmDeliveryDetailsSelect2.HasMoreRows = DeliveryDetailsSelect2.Read()
         RcdFound24 = 0
         ScanLoadDeliverydetails()   
   End Sub

   ''' <summary>
   ''' Advances without copying any values; only RcdFound24 is updated.
   ''' </summary>
   Private Sub SkipNextDeliverydetails()
      cmDeliveryDetailsSelect2.HasMoreRows = DeliveryDetailsSelect2.Read()
      RcdFound24 = 0
      If cmDeliveryDetailsSelect2.HasMoreRows Then
         RcdFound24 = 1
      End If
      
   End Sub

   ''' <summary>
   ''' When a row is present, copies the reader's values into rowDeliveryDetails and sets RcdFound24
   ''' to 1; with no row the detail row is left as it was and RcdFound24 stays 0.
   ''' </summary>
   Private Sub ScanLoadDeliverydetails()
   
      Gx_mode = StatementType.Select
      If cmDeliveryDetailsSelect2.HasMoreRows Then
         RcdFound24 = 1
         rowDeliveryDetails("DeliveryPriority") = (dsDefault.Db.GetInt16(DeliveryDetailsSelect2,1))
         rowDeliveryDetails("DeliveryInstructions") = (dsDefault.Db.GetString(DeliveryDetailsSelect2,2))
         rowDeliveryDetails("OrderID") = (dsDefault.Db.GetInt32(DeliveryDetailsSelect2,3))
      End If      
   End Sub

   ''' <summary>
   ''' Must follow every ScanStartDeliverydetails, to close the reader and hand back its connection.
   ''' </summary>
   Private Sub ScanEndDeliverydetails()
      DeliveryDetailsSelect2.Close()      
      dsDefault.CloseConnection(connDeliveryDetailsSelect2)
      
   End Sub

   ''' <summary>
   ''' Raises DeliveryDetailsUpdating with the current Gx_mode, telling handlers whether an insert,
   ''' update or delete follows.
   ''' </summary>
   Private Sub AfterConfirmDeliverydetails()

          OnDeliveryDetailsUpdating( New DeliveryDetailsEventArgs(rowDeliveryDetails,Gx_mode))
   End Sub

   Private Sub AddRowDeliverydetails()
   	DeliverySet.DeliveryDetails.AddDeliveryDetailsRow(rowDeliveryDetails)
   End Sub

   ''' <summary>
   ''' Loads the delivery keyed by rowDelivery.DeliveryID; when it is found, adds it to the set
   ''' before loading its details.
   ''' </summary>
   Private Sub LoadTableDelivery()
      GetByPrimaryKey
            
      If RcdFound7 = 1 Then
      	AddRowDelivery()
         LoadChildDeliverydetails
            
         
      End If
      
      
   End Sub

   ''' <summary>
   ''' Used by the scan loop for each delivery it finds.
   ''' </summary>
   Private Sub LoadRowDelivery()
      AddRowDelivery()
      LoadChildDeliverydetails
   End Sub
   
   ''' <summary>
   ''' Prepares rowDelivery for writing: mode from the row state, DeliveryDate passed through
   ''' ResetTimeObject, originals captured for the concurrency check, and deleted rows replaced by
   ''' an original-value copy.
   ''' </summary>
   Private Sub ReadRowDelivery()

      Gx_mode = Deklarit.Utils.Mode.FromRowState(rowDelivery.RowState)
      ' A deleted row's current values cannot be read or written, so the date step is skipped for
      ' it.
      If Not rowDelivery.RowState = DataRowState.Deleted Then
         rowDelivery("DeliveryDate")=Deklarit.Utils.DateTimeUtil.ResetTimeObject(rowDelivery("DeliveryDate"))
      End If

      ' For a modified row the Original version holds the values read from the database, which
      ' CheckOptimisticConcurrencyDelivery compares with the stored row.
      If Not rowDelivery.RowState = DataRowState.Added Then
      
         m__DeliveryInactiveOriginal = rowDelivery("DeliveryInactive",System.Data.DataRowVersion.Original)
         m__DeliveryDateOriginal = rowDelivery("DeliveryDate",System.Data.DataRowVersion.Original)
         m__VehicleIDOriginal = rowDelivery("VehicleID",System.Data.DataRowVersion.Original)
         m__EmployeeIDOriginal = rowDelivery("EmployeeID",System.Data.DataRowVersion.Original)

      Else
      
         m__DeliveryInactiveOriginal = rowDelivery("DeliveryInactive")
         m__DeliveryDateOriginal = rowDelivery("DeliveryDate")
         m__VehicleIDOriginal = rowDelivery("VehicleID")
         m__EmployeeIDOriginal = rowDelivery("EmployeeID")

      End If
      
      _Gxremove = rowDelivery.RowState = DataRowState.Deleted
      If _Gxremove Then
      
         rowDelivery = CType (CloneOriginalDataRow(rowDelivery), DeliveryDataSet.DeliveryRow)
         
      End If
         
   End Sub

   ''' <summary>
   ''' Runs after a foreign-key error on a Delivery write: checks VehicleID against Vehicle, then
   ''' EmployeeID against Employee, and throws the specific exception for the first missing parent,
   ''' or the generic ForeignKeyNotFoundException when both exist.
   ''' </summary>
   Private Sub CheckIntegrityErrorsDelivery()
      Dim connDeliveryITe1 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
      Dim cmDeliveryITe1 As ReadOnlyCommand =  connDeliveryITe1.GetCommand("SELECT [VehicleID] FROM [Vehicle] (NOLOCK) WHERE [VehicleID] = @VehicleID ", False)
      If cmDeliveryITe1.IDbCommand.Parameters.Count = 0 Then
       	 	 cmDeliveryITe1.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@VehicleID", SqlDbType.Int))
      End If
      cmDeliveryITe1.SetParameter(0, rowDelivery("VehicleID"))
      Dim DeliveryITe1 As IDataReader = cmDeliveryITe1.FetchData()
      If Not cmDeliveryITe1.HasMoreRows Then
         DeliveryITe1.Close()
         dsDefault.CloseConnection(connDeliveryITe1)
         Throw New VehicleForeignKeyNotFoundException( string.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Vehicle"))
      End If
      DeliveryITe1.Close()      
      dsDefault.CloseConnection(connDeliveryITe1)
      ' The employee lookup asks for its connection after the vehicle lookup has closed its own.
      Dim connDeliveryITe2 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
      Dim cmDeliveryITe2 As ReadOnlyCommand =  connDeliveryITe2.GetCommand("SELECT [EmployeeID] FROM [Employee] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ", False)
      If cmDeliveryITe2.IDbCommand.Parameters.Count = 0 Then
       	 	 cmDeliveryITe2.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
      End If
      cmDeliveryITe2.SetParameter(0, rowDelivery("EmployeeID"))
      Dim DeliveryITe2 As IDataReader = cmDeliveryITe2.FetchData()
      If Not cmDeliveryITe2.HasMoreRows Then
         DeliveryITe2.Close()
         dsDefault.CloseConnection(connDeliveryITe2)
         Throw New EmployeeForeignKeyNotFoundException( string.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Employee"))
      End If
      DeliveryITe2.Close()      
      dsDefault.CloseConnection(connDeliveryITe2)
        
      Throw New ForeignKeyNotFoundException (resourceManager.GetString("refinterror") )

   End Sub

   ''' <summary>
   ''' Reads one Delivery row by DeliveryID on a read-only connection, copies all five columns into
   ''' rowDelivery, and sets RcdFound7 to 1 on a hit and 0 on a miss.
   ''' </summary>
   Private Sub GetByPrimaryKey()

      Dim connDeliverySelect3 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
      
      Dim cmDeliverySelect3 As ReadOnlyCommand = connDeliverySelect3.GetCommand( "SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] (NOLOCK) WHERE [DeliveryID] = @DeliveryID ", False)
      If cmDeliverySelect3.IDbCommand.Parameters.Count = 0 Then
       	 	 cmDeliverySelect3.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@DeliveryID", SqlDbType.Int))
      End If
      ' The key comes from rowDelivery, which FillByDeliveryID set up.
      cmDeliverySelect3.SetParameter(0, rowDelivery("DeliveryID"))

      Dim DeliverySelect3 As IDataReader = cmDeliverySelect3.FetchData()      
      If cmDeliverySelect3.HasMoreRows Then
         RcdFound7 = 1
         rowDelivery("DeliveryID") = dsDefault.Db.GetInt32(DeliverySelect3,0)
         rowDelivery("DeliveryInactive") = dsDefault.Db.GetBoolean(DeliverySelect3,1)
         rowDelivery("DeliveryDate") = dsDefault.Db.GetDateTime(DeliverySelect3,2)
         rowDelivery("VehicleID") = dsDefault.Db.GetInt32(DeliverySelect3,3)
         rowDelivery("EmployeeID") = dsDefault.Db.GetInt32(DeliverySelect3,4)
         sMode7 = Gx_mode
         Gx_mode = StatementType.Select
         Gx_mode = sMode7
      Else
         RcdFound7 = 0
      End If
      DeliverySelect3.Close()      

      dsDefault.CloseConnection(connDeliverySelect3)

   End Sub

   ''' <summary>
   ''' Original Delivery values captured by ReadRowDelivery; Initialize resets them to fresh objects
   ''' that equal no stored value.
   ''' </summary>
   Private m__DeliveryInactiveOriginal As Object
   Private m__DeliveryDateOriginal As Object
   Private m__VehicleIDOriginal As Object
   Private m__EmployeeIDOriginal As Object

   ''' <summary>
   ''' Re-reads the stored Delivery row under UPDLOCK inside the update transaction, throwing
   ''' DeliveryDataLockedException if it is locked, or DeliveryDataChangedException if it is gone or
   ''' any of the four data columns differs from the captured original; skipped for inserts.
   ''' </summary>
   Private Sub CheckOptimisticConcurrencyDelivery()
   
      If Not (Gx_mode = StatementType.Insert) Then         

         Dim connDeliverySelect4 As ReadWriteConnection
         Dim cmDeliverySelect4 As ReadWriteCommand
         Dim DeliverySelect4 As IDataReader
         connDeliverySelect4 = connDefault
               cmDeliverySelect4 = connDeliverySelect4.GetCommand( "SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] (UPDLOCK) WHERE [DeliveryID] = @DeliveryID ", False)
         If cmDeliverySelect4.IDbCommand.Parameters.Count = 0 Then
            
            cmDeliverySelect4.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@DeliveryID", SqlDbType.Int))
            
         End If

         cmDeliverySelect4.SetParameter(0, rowDelivery("DeliveryID"))
         DeliverySelect4 = cmDeliverySelect4.FetchData()
         If cmDeliverySelect4.Locked Then
            DeliverySelect4.Close()
            Throw New DeliveryDataLockedException (string.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "Delivery"))
         End If 
         ' Example: the row was loaded with VehicleID 4 and EmployeeID 9, and another save then
         ' set EmployeeID to 11; VehicleID matches, 9.Equals(11) is false, so this row's save
         ' stops and Update rolls back.
         If Not ((cmDeliverySelect4.HasMoreRows)   AndAlso (m__DeliveryInactiveOriginal.Equals(dsDefault.Db.GetBoolean(DeliverySelect4, 1)))   AndAlso (DateTimeUtil.ObjectDateEquals(m__DeliveryDateOriginal, dsDefault.Db.GetDateTime(DeliverySelect4, 2)))   AndAlso (m__VehicleIDOriginal.Equals(dsDefault.Db.GetInt32(DeliverySelect4, 3)))   AndAlso (m__EmployeeIDOriginal.Equals(dsDefault.Db.GetInt32(DeliverySelect4, 4))   )) Then
            DeliverySelect4.Close()
            Throw New DeliveryDataChangedException (string.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "Delivery"))
         End If 
         DeliverySelect4.Close()      
               
      End If   

   End Sub


   ''' <summary>
   ''' Inserts the parent row, then writes its details through ProcessLevelDelivery using the new
   ''' identity value.
   ''' </summary>
   Private Sub InsertDelivery()

      CheckOptimisticConcurrencyDelivery
      AfterConfirmDelivery()
               
      ' The batch returns SCOPE_IDENTITY, the DeliveryID generated by this INSERT, so the identity
      ' column is left out of the column list.
      Dim cmDelivery As ReadWriteCommand  = connDefault.GetCommand("INSERT INTO [Delivery] ([DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID]) VALUES (@DeliveryInactive, @DeliveryDate, @VehicleID, @EmployeeID); SELECT SCOPE_IDENTITY()", False)
      If cmDelivery.IDbCommand.Parameters.Count = 0 Then

         cmDelivery.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryInactive", SqlDbType.Bit))
         cmDelivery.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryDate", SqlDbType.DateTime))
         cmDelivery.IDbCommand.Parameters.Add(New SqlParameter("@VehicleID", SqlDbType.Int))
         cmDelivery.IDbCommand.Parameters.Add(New SqlParameter("@EmployeeID", SqlDbType.Int))

      End If
      cmDelivery.ErrorMask = ErrorMask.DupKey Or ErrorMask.ForeignKey
      
      cmDelivery.SetParameter(0, rowDelivery("DeliveryInactive"))
      ' Dates go through SetParameterDateObject rather than SetParameter.
      cmDelivery.SetParameterDateObject(1, rowDelivery("DeliveryDate"))
      cmDelivery.SetParameter(2, rowDelivery("VehicleID"))
      cmDelivery.SetParameter(3, rowDelivery("EmployeeID"))
      
      ' FetchData runs the whole batch and returns the reader whose column 0 holds the identity.
      Dim DeliveryIdentity As IDataReader = cmDelivery.FetchData()

      If Not cmDelivery.ForeignKeyError AndAlso Not cmDelivery.DupKey Then
         ' SCOPE_IDENTITY comes back as a decimal, so it is read with GetDecimal and converted;
         ' for example 1057 replaces the row's temporary DeliveryID.
         rowDelivery.DeliveryID = Convert.ToInt32(DeliveryIdentity.GetDecimal(0))
         DeliveryIdentity.Close()
      End If 

      If cmDelivery.DupKey Then
      End If
         
      If cmDelivery.ForeignKeyError Then
         CheckIntegrityErrorsDelivery
      End If
      ' Handlers see the row with its database-assigned DeliveryID.
      OnDeliveryUpdated(New DeliveryEventArgs(rowDelivery, StatementType.Insert))
      ' Detail rows are matched on DeliveryID after it has been replaced, so only detail rows that
      ' already hold the new value are written.
      ProcessLevelDelivery()
      EndLevelDelivery()
            
   End Sub
   
   ''' <summary>
   ''' Updates every non-key column of the parent row, then processes its changed detail rows.
   ''' </summary>
   Private Sub UpdateDelivery()

      CheckOptimisticConcurrencyDelivery
      AfterConfirmDelivery()
      
      Dim cmDelivery As ReadWriteCommand  = connDefault.GetCommand("UPDATE [Delivery] SET [DeliveryInactive]=@DeliveryInactive, [DeliveryDate]=@DeliveryDate, [VehicleID]=@VehicleID, [EmployeeID]=@EmployeeID  WHERE [DeliveryID] = @DeliveryID", False)
      If cmDelivery.IDbCommand.Parameters.Count = 0 Then

         cmDelivery.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryInactive", SqlDbType.Bit))
         cmDelivery.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryDate", SqlDbType.DateTime))
         cmDelivery.IDbCommand.Parameters.Add(New SqlParameter("@VehicleID", SqlDbType.Int))
         cmDelivery.IDbCommand.Parameters.Add(New SqlParameter("@EmployeeID", SqlDbType.Int))
         cmDelivery.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryID", SqlDbType.Int))

      End If
      cmDelivery.ErrorMask = ErrorMask.DupKey Or ErrorMask.ForeignKey
        
      cmDelivery.SetParameter(0, rowDelivery("DeliveryInactive"))
      cmDelivery.SetParameterDateObject(1, rowDelivery("DeliveryDate"))
      cmDelivery.SetParameter(2, rowDelivery("VehicleID"))
      cmDelivery.SetParameter(3, rowDelivery("EmployeeID"))
      ' DeliveryID is the WHERE key and the last parameter added, so it sits at index 4.
      cmDelivery.SetParameter(4, rowDelivery("DeliveryID"))
      
      
      cmDelivery.ExecuteStmt

      If cmDelivery.ForeignKeyError Then
         CheckIntegrityErrorsDelivery
      End If

      OnDeliveryUpdated(  new  DeliveryEventArgs(rowDelivery, StatementType.Update))
      ProcessLevelDelivery()

      EndLevelDelivery()

   End Sub

   ''' <summary>
   ''' Deletes the parent only after its changed detail rows have been processed, so those detail
   ''' deletes run before the parent DELETE.
   ''' </summary>
   Private Sub Delete()
      Gx_mode = StatementType.Delete 

      CheckOptimisticConcurrencyDelivery
      
      ' Runs with Gx_mode set to Delete; each detail row then sets its own mode.
      ProcessNestedLevelDeliverydetails
      AfterConfirmDelivery()

      Dim cmDelivery As ReadWriteCommand = connDefault.GetCommand("DELETE FROM [Delivery]  WHERE [DeliveryID] = @DeliveryID", False)
      If cmDelivery.IDbCommand.Parameters.Count = 0 Then

         cmDelivery.IDbCommand.Parameters.Add(New SqlParameter("@DeliveryID", SqlDbType.Int))

      End If
      cmDelivery.ErrorMask = ErrorMask.DupKey Or ErrorMask.ForeignKey

      cmDelivery.SetParameter(0, rowDelivery("DeliveryID"))
      
      
      cmDelivery.ExecuteStmt

      OnDeliveryUpdated(  new  DeliveryEventArgs(rowDelivery, StatementType.Delete))
      ' Marks the original-value copy deleted; the set's own deleted row is removed when Update
      ' calls AcceptChanges after the commit.
      rowDelivery.Delete

      sMode7 = Gx_mode
      Gx_mode = StatementType.Delete

      EndLevelDelivery()

      Gx_mode = sMode7
   
   End Sub

   
   ''' <summary>
   ''' Walks every DeliveryDetails row in the set and writes the changed rows that belong to
   ''' rowDelivery, matching non-deleted rows on their current DeliveryID and deleted rows on their
   ''' Original DeliveryID; unchanged rows and rows of other deliveries are skipped.
   ''' </summary>
   Private Sub ProcessNestedLevelDeliverydetails()
   
      Dim dRow As DataRow
      
      For Each dRow In DeliverySet.DeliveryDetails
      
         rowDeliveryDetails = CType (dRow, DeliveryDataSet.DeliveryDetailsRow)
         If Helpers.IsRowChanged(rowDeliveryDetails) Then
            
            if Not (rowDeliveryDetails.RowState = DataRowState.Deleted) Then
               ' A detail row of delivery 12 is written only while rowDelivery.DeliveryID is 12.
               If rowDeliveryDetails.DeliveryID = rowDelivery.DeliveryID  Then
                  ReadRowDeliverydetails
                  If rowDeliveryDetails.RowState = DataRowState.Added Then
                     Gx_mode = StatementType.Insert
                     InsertDeliverydetails()
                             
                  Else
                     
                  	' For a non-deleted row ReadRowDeliverydetails leaves _Gxremove21 False, so
                  	' this branch leads to the update.
                  	If _Gxremove21 Then
                        Gx_mode = StatementType.Delete
                        DeleteDeliverydetails()

                  	Else
                        Gx_mode = StatementType.Update
                        UpdateDeliverydetails()

                  	End If
                  End If
               End If

            Else 'Deleted rows
            
               ' Deleted rows are matched on their original key; ReadRowDeliverydetails then swaps
               ' in an original-value copy and sets _Gxremove21.
               If rowDeliveryDetails("DeliveryID", DataRowVersion.Original).Equals(rowDelivery.DeliveryID) Then
                  ReadRowDeliverydetails
                  If rowDeliveryDetails.RowState = DataRowState.Added Then
                     Gx_mode = StatementType.Insert
                     InsertDeliverydetails()
                             
                  Else
                     
                  	If _Gxremove21 Then
                        Gx_mode = StatementType.Delete
                        DeleteDeliverydetails()

                  	Else
                        Gx_mode = StatementType.Update
                        UpdateDeliverydetails()

                  	End If
                  End If
               End If
            End If
         End If    
      Next
   End Sub

   ''' <summary>
   ''' Saves Gx_mode, processes the detail rows (which set Gx_mode per row), then restores the
   ''' parent's mode.
   ''' </summary>
   Private Sub ProcessLevelDelivery()

      sMode7 = Gx_mode
      ProcessNestedLevelDeliverydetails()

      Gx_mode = sMode7
   End Sub

   Private Sub EndLevelDelivery()
      If Not ( Gx_mode = StatementType.Insert ) Then
      End If
   End Sub

   ''' <summary>
   ''' Builds a SELECT of one employee's deliveries in DeliveryID order. maxRows below 0 means no
   ''' limit, startRow 0 uses TOP maxRows, and otherwise an inner TOP startRow subquery lists IDs to
   ''' skip; startRow 20 with maxRows 10 returns the 21st through 30th rows.
   ''' </summary>
   Private Sub ScanByEmployeeID( startRow as Integer, maxRows as Integer)

      connDeliverySelect5  = dsDefault.GetReadOnlyConnection()

      If maxRows >= 0 Then
      	If startRow = 0 Then
         	' maxRows 0 gives TOP 0, which returns no rows.
         	scmdbuf = "SELECT TOP " + maxRows.ToString() + "  [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ORDER BY [DeliveryID]"
      	Else
         	' The page bounds are concatenated as integers, while the EmployeeID filter stays a
         	' parameter and is used under the same name in both subqueries.
         	scmdbuf = "SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] (NOLOCK) WHERE [DeliveryID] IN ( SELECT TOP " + maxRows.ToString() + " [DeliveryID]  FROM [Delivery] (NOLOCK) WHERE [EmployeeID] = @EmployeeID AND [DeliveryID] NOT IN ( SELECT TOP " + startRow.ToString() + " [DeliveryID]  FROM [Delivery] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ORDER BY [DeliveryID]) ORDER BY [DeliveryID]) ORDER BY [DeliveryID]"
        	End If
      Else
        scmdbuf = "SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] (NOLOCK) WHERE [EmployeeID] = @EmployeeID ORDER BY [DeliveryID] "
      End If
      
      cmDeliverySelect5 = connDeliverySelect5.GetCommand (scmdbuf, False)
      If cmDeliverySelect5.IDbCommand.Parameters.Count = 0 Then
         
         cmDeliverySelect5.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
         
      End If
      ' The filter value is read from rowDelivery, set by FillByEmployeeID or
      ' FillPageByEmployeeID.
      cmDeliverySelect5.SetParameter(0, rowDelivery("EmployeeID"))

      DeliverySelect5 = cmDeliverySelect5.FetchData()
      ' RcdFound7 is cleared so that ScanLoadDelivery sets it from the first row only.
      RcdFound7 = 0
      ScanLoadDelivery()

      End Sub

   ''' <summary>
   ''' Vehicle version of ScanByEmployeeID, with the same paging rules.
   ''' </summary>
   Private Sub ScanByVehicleID( startRow as Integer, maxRows as Integer)

      connDeliverySelect5  = dsDefault.GetReadOnlyConnection()

      If maxRows >= 0 Then
      	If startRow = 0 Then
         	scmdbuf = "SELECT TOP " + maxRows.ToString() + "  [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] (NOLOCK) WHERE [VehicleID] = @VehicleID ORDER BY [DeliveryID]"
      	Else
         	scmdbuf = "SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] (NOLOCK) WHERE [DeliveryID] IN ( SELECT TOP " + maxRows.ToString() + " [DeliveryID]  FROM [Delivery] (NOLOCK) WHERE [VehicleID] = @VehicleID AND [DeliveryID] NOT IN ( SELECT TOP " + startRow.ToString() + " [DeliveryID]  FROM [Delivery] (NOLOCK) WHERE [VehicleID] = @VehicleID ORDER BY [DeliveryID]) ORDER BY [DeliveryID]) ORDER BY [DeliveryID]"
        	End If
      Else
        scmdbuf = "SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] (NOLOCK) WHERE [VehicleID] = @VehicleID ORDER BY [DeliveryID] "
      End If
      
      cmDeliverySelect5 = connDeliverySelect5.GetCommand (scmdbuf, False)
      If cmDeliverySelect5.IDbCommand.Parameters.Count = 0 Then
         
         cmDeliverySelect5.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@VehicleID", SqlDbType.Int))
         
      End If
      cmDeliverySelect5.SetParameter(0, rowDelivery("VehicleID"))

      DeliverySelect5 = cmDeliverySelect5.FetchData()
      RcdFound7 = 0
      ScanLoadDelivery()

      End Sub

   ''' <summary>
   ''' Unfiltered scan over all deliveries with the same paging rules; it needs no parameters.
   ''' </summary>
   Private Sub ScanStartDelivery( startRow as Integer, maxRows as Integer)

      connDeliverySelect5  = dsDefault.GetReadOnlyConnection()

      If maxRows >= 0 Then
      	If startRow = 0 Then
         	scmdbuf = "SELECT TOP " + maxRows.ToString() + "  [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] (NOLOCK) ORDER BY [DeliveryID]"
      	Else
         	scmdbuf = "SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] (NOLOCK) WHERE [DeliveryID] IN ( SELECT TOP " + maxRows.ToString() + " [DeliveryID]  FROM [Delivery] (NOLOCK) WHERE [DeliveryID] NOT IN ( SELECT TOP " + startRow.ToString() + " [DeliveryID]  FROM [Delivery] (NOLOCK) ORDER BY [DeliveryID]) ORDER BY [DeliveryID]) ORDER BY [DeliveryID]"
        	End If
      Else
        scmdbuf = "SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] (NOLOCK) ORDER BY [DeliveryID] "
      End If
      
        
      cmDeliverySelect5 = connDeliverySelect5.GetCommand (scmdbuf, False)
      
      DeliverySelect5 = cmDeliverySelect5.FetchData()
      RcdFound7 = 0
      ScanLoadDelivery()

      End Sub

   ''' <summary>
   ''' Moves to the next row and copies it into rowDelivery, which the caller must already have
   ''' replaced with a fresh row so the row just added keeps its values.
   ''' </summary>
   Private Sub ScanNextDelivery()
         cmDeliverySelect5.HasMoreRows = DeliverySelect5.Read()
         RcdFound7 = 0
         ScanLoadDelivery()   
   End Sub

   ''' <summary>
   ''' When a row is present, copies all five reader columns into rowDelivery and sets RcdFound7 to
   ''' 1; with no row it changes nothing.
   ''' </summary>
   Private Sub ScanLoadDelivery()
   
      Gx_mode = StatementType.Select
      If cmDeliverySelect5.HasMoreRows Then
         RcdFound7 = 1
         rowDelivery("DeliveryID") = (dsDefault.Db.GetInt32(DeliverySelect5,0))
         rowDelivery("DeliveryInactive") = (dsDefault.Db.GetBoolean(DeliverySelect5,1))
         rowDelivery("DeliveryDate") = (dsDefault.Db.GetDateTime(DeliverySelect5,2))
         rowDelivery("VehicleID") = (dsDefault.Db.GetInt32(DeliverySelect5,3))
         rowDelivery("EmployeeID") = (dsDefault.Db.GetInt32(DeliverySelect5,4))
      End If      
   End Sub

   ''' <summary>
   ''' Closes the Delivery reader and hands back its connection; LoadDataDelivery calls it whether
   ''' or not any rows were found.
   ''' </summary>
   Private Sub ScanEndDelivery()
      DeliverySelect5.Close()      
      dsDefault.CloseConnection(connDeliverySelect5)
      
   End Sub

   ''' <summary>
   ''' Raises DeliveryUpdating with the row and the current Gx_mode before the Delivery statement is
   ''' built.
   ''' </summary>
   Private Sub AfterConfirmDelivery()

          OnDeliveryUpdating( New DeliveryEventArgs(rowDelivery,Gx_mode))
   End Sub

    Private Sub CreateNewRowDelivery()
      rowDelivery = DeliverySet.Delivery.NewDeliveryRow
    End Sub

    ''' <summary>
    ''' Starts a scan of all deliveries, or of one page, into a fresh row, and adds each delivery
    ''' found together with its details.
    ''' </summary>
    Private Sub LoadChildDelivery( startRow As Integer, maxRows As Integer)
   	   CreateNewRowDelivery
   	   ScanStartDelivery (startRow, maxRows)

   	   LoadDataDelivery(maxRows)

    End Sub

    
    ''' <summary>
    ''' Loads rows from an already-started Delivery scan until none remain or rows reaches maxRows.
    ''' With maxRows -1 the count never matches, so only the end of the reader stops the loop; with
    ''' maxRows 10 it stops after 10.
    ''' </summary>
    Private Sub LoadDataDelivery(maxRows As Integer)

      ' Load mode suspends notifications, index maintenance and constraints on both tables until
      ' EndLoadData, which re-checks constraints and can throw.
      DeliverySet.DeliveryDetails.BeginLoadData
   	   DeliverySet.Delivery.BeginLoadData
      
      Dim rows As Integer = 0
      
         If RcdFound7 <> 0 Then
            ' Copies the current reader row into rowDelivery again; these are the values the scan
            ' start already loaded.
            ScanLoadDelivery()
            While RcdFound7 <> 0 AndAlso Not rows = maxRows
               rows = rows + 1
               
   	         ' The row is added and its details loaded before the reader advances; each details
   	         ' scan asks dsDefault for a read-only connection while the Delivery reader is still
   	         ' open.
   	         LoadRowDelivery()
            
   	         ' A fresh row keeps the next read from overwriting the row just added; the fresh row
   	         ' left after the final read is never added.
   	         CreateNewRowDelivery
            
   	         ScanNextDelivery
   		      
   	      End While
   	   End If
      
      ScanEndDelivery
      DeliverySet.DeliveryDetails.EndLoadData
   	   DeliverySet.Delivery.EndLoadData
    End Sub

    ''' <summary>
    ''' No fresh row is created before the scan, so the key-carrier row set up by the caller becomes
    ''' the first result.
    ''' </summary>
    Private Sub LoadByVehicleID( startRow As Integer, maxRows As Integer)

      ScanByVehicleID (startRow, maxRows)
      LoadDataDelivery(maxRows)

    End Sub

    Private Sub LoadByEmployeeID( startRow As Integer, maxRows As Integer)

      ScanByEmployeeID (startRow, maxRows)
      LoadDataDelivery(maxRows)

    End Sub

   ''' <summary>
   ''' Each new detail row takes its DeliveryID from rowDelivery, which ties it to the delivery just
   ''' loaded.
   ''' </summary>
   Private Sub CreateNewRowDeliverydetails()
      rowDeliveryDetails = DeliverySet.DeliveryDetails.NewDeliveryDetailsRow
      rowDeliveryDetails.DeliveryID = rowDelivery.DeliveryID
   End Sub

   ''' <summary>
   ''' Loads every detail row of rowDelivery, which must already hold its DeliveryID.
   ''' </summary>
   Private Sub LoadChildDeliverydetails()
      CreateNewRowDeliverydetails
      ScanStartDeliverydetails()
      LoadDataDeliverydetails()
   End Sub

   ''' <summary>
   ''' The loop starts from RcdFound24 as ScanStartDeliverydetails set it; with zero rows nothing is
   ''' added, but the scan is still closed.
   ''' </summary>
   Private Sub LoadDataDeliverydetails()
      Do While RcdFound24 <> 0
         LoadRowDeliverydetails()
         CreateNewRowDeliverydetails
         ScanNextDeliverydetails 
      Loop
      ScanEndDeliverydetails()
   End Sub

   ''' <summary>
   ''' Adds rowDelivery, a row created by NewDeliveryRow, to the Delivery table.
   ''' </summary>
   Private Sub AddRowDelivery()

      DeliverySet.Delivery.AddDeliveryRow(rowDelivery)

      
   End Sub

    ''' <summary>
    ''' Disposes the DataStore made by InitializeMembers; each public method that calls
    ''' InitializeMembers also reaches this, through a Finally block or its error path.
    ''' </summary>
    Protected Sub Cleanup()
		  dsDefault.Dispose()

    End Sub

   'Initialize - Init system variables
   Private Sub Initialize()

      ' Get a locale specific ResourceManager instance
      resourceManager = Deklarit.Utils.ResourceManager.Instance

         ' Resets flags and captured originals so nothing carries over from an earlier call on
         ' this instance.
         RcdFound7 = 0
         _Gxremove = false
         m__DeliveryPriorityOriginal = new Object()
         m__DeliveryInstructionsOriginal = new Object()
         _Gxremove21 = false
         RcdFound24 = 0
         m__DeliveryInactiveOriginal = new Object()
         m__DeliveryDateOriginal = new Object()
         m__VehicleIDOriginal = new Object()
         m__EmployeeIDOriginal = new Object()
         scmdbuf = ""
   	' A transaction already on the adapter is kept; if there is none, or its connection is gone,
   	' the one stored in the current thread's _Deklarit_Transaction named data slot is taken, which
   	' can be Nothing.
   	if (Transaction Is Nothing OrElse Transaction.Connection Is Nothing) Then
				Transaction = CType (Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
   	End If
   End Sub
   
   ''' <summary>
   ''' Carries the detail row and statement kind to DeliveryDetailsUpdating and
   ''' DeliveryDetailsUpdated handlers; Row refers to the live row, so changes an Updating handler
   ''' makes reach the statement.
   ''' </summary>
   Class DeliveryDetailsEventArgs
      Inherits EventArgs
      
      Public _statementType As System.Data.StatementType
      Public _dataRow As DeliveryDataSet.DeliveryDetailsRow

      Sub New( row As DeliveryDataSet.DeliveryDetailsRow, statementType As System.Data.StatementType)
         _dataRow = row
         _statementType = statementType
      End Sub

      Public ReadOnly Property StatementType As System.Data.StatementType
         Get
            Return _statementType
         End Get
      End Property

      Public Property Row As DeliveryDataSet.DeliveryDetailsRow
         Get
            Return _dataRow
         End Get
         Set
            _dataRow = Value
         End Set
      End Property
   End Class
   ''' <summary>
   ''' Carries the Delivery row and statement kind to DeliveryUpdating and DeliveryUpdated handlers,
   ''' again referring to the live row.
   ''' </summary>
   Class DeliveryEventArgs
      Inherits EventArgs
      
      Public _statementType As System.Data.StatementType
      Public _dataRow As DeliveryDataSet.DeliveryRow

      Sub New( row As DeliveryDataSet.DeliveryRow, statementType As System.Data.StatementType)
         _dataRow = row
         _statementType = statementType
      End Sub

      Public ReadOnly Property StatementType As System.Data.StatementType
         Get
            Return _statementType
         End Get
      End Property

      Public Property Row As DeliveryDataSet.DeliveryRow
         Get
            Return _dataRow
         End Get
         Set
            _dataRow = Value
         End Set
      End Property
   End Class
   
   ''' <summary>
   ''' Thrown by Fill(dataSet, deliveryID) when no delivery has the given key.
   ''' </summary>
   <Serializable()>  Class DeliveryNotFoundException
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
        
      ''' <summary>
      ''' Deserialization constructor required by the Serializable exception pattern.
      ''' </summary>
      Protected Sub New(info As SerializationInfo, context As StreamingContext) 
         MyBase.New(info, context) 
      End Sub 
   End Class
   ''' <summary>
   ''' Thrown when a detail row's OrderID has no Orders row.
   ''' </summary>
   <Serializable()>  Class OrdersForeignKeyNotFoundException
      Inherits Deklarit.ForeignKeyNotFoundException
      Public Sub New() 
         MyBase.New() 
      End Sub 
      Public Sub New(message As String) 
         MyBase.New(message) 
      End Sub 
      Public Sub New(message As String, inner As Exception) 
         MyBase.New(message, inner) 
      End Sub 
        
      Protected Sub New(info As SerializationInfo, context As StreamingContext) 
         MyBase.New(info, context) 
      End Sub 
   End Class
   ''' <summary>
   ''' Generic foreign-key failure, raised when the specific parent lookups all found their rows.
   ''' </summary>
   <Serializable()>  Class ForeignKeyNotFoundException
      Inherits Deklarit.ForeignKeyNotFoundException
      Public Sub New() 
         MyBase.New() 
      End Sub 
      Public Sub New(message As String) 
         MyBase.New(message) 
      End Sub 
      Public Sub New(message As String, inner As Exception) 
         MyBase.New(message, inner) 
      End Sub 
        
      Protected Sub New(info As SerializationInfo, context As StreamingContext) 
         MyBase.New(info, context) 
      End Sub 
   End Class
   ''' <summary>
   ''' Thrown when the stored detail row is locked during the concurrency check.
   ''' </summary>
   <Serializable()>  Class DeliveryDetailsDataLockedException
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
        
      Protected Sub New(info As SerializationInfo, context As StreamingContext) 
         MyBase.New(info, context) 
      End Sub 
   End Class
   ''' <summary>
   ''' Thrown when the stored detail row is missing or differs from its captured originals.
   ''' </summary>
   <Serializable()>  Class DeliveryDetailsDataChangedException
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
        
      Protected Sub New(info As SerializationInfo, context As StreamingContext) 
         MyBase.New(info, context) 
      End Sub 
   End Class
   ''' <summary>
   ''' Thrown when a detail INSERT hits a duplicate key.
   ''' </summary>
   <Serializable()>  Class DeliveryDetailsDuplicateKeyException
      Inherits Deklarit.DuplicateKeyException
      Public Sub New() 
         MyBase.New() 
      End Sub 
      Public Sub New(message As String) 
         MyBase.New(message) 
      End Sub 
      Public Sub New(message As String, inner As Exception) 
         MyBase.New(message, inner) 
      End Sub 
        
      Protected Sub New(info As SerializationInfo, context As StreamingContext) 
         MyBase.New(info, context) 
      End Sub 
   End Class
   ''' <summary>
   ''' Thrown when a delivery's VehicleID has no Vehicle row.
   ''' </summary>
   <Serializable()>  Class VehicleForeignKeyNotFoundException
      Inherits Deklarit.ForeignKeyNotFoundException
      Public Sub New() 
         MyBase.New() 
      End Sub 
      Public Sub New(message As String) 
         MyBase.New(message) 
      End Sub 
      Public Sub New(message As String, inner As Exception) 
         MyBase.New(message, inner) 
      End Sub 
        
      Protected Sub New(info As SerializationInfo, context As StreamingContext) 
         MyBase.New(info, context) 
      End Sub 
   End Class
   ''' <summary>
   ''' Thrown when a delivery's EmployeeID has no Employee row.
   ''' </summary>
   <Serializable()>  Class EmployeeForeignKeyNotFoundException
      Inherits Deklarit.ForeignKeyNotFoundException
      Public Sub New() 
         MyBase.New() 
      End Sub 
      Public Sub New(message As String) 
         MyBase.New(message) 
      End Sub 
      Public Sub New(message As String, inner As Exception) 
         MyBase.New(message, inner) 
      End Sub 
        
      Protected Sub New(info As SerializationInfo, context As StreamingContext) 
         MyBase.New(info, context) 
      End Sub 
   End Class
   ''' <summary>
   ''' Thrown when the stored Delivery row is locked during the concurrency check.
   ''' </summary>
   <Serializable()>  Class DeliveryDataLockedException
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
        
      Protected Sub New(info As SerializationInfo, context As StreamingContext) 
         MyBase.New(info, context) 
      End Sub 
   End Class
   ''' <summary>
   ''' Thrown when the stored Delivery row is missing or differs from its captured originals.
   ''' </summary>
   <Serializable()>  Class DeliveryDataChangedException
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
        
      Protected Sub New(info As SerializationInfo, context As StreamingContext) 
         MyBase.New(info, context) 
      End Sub 
   End Class
   
   ''' <summary>
   ''' Updating events fire before each statement and Updated events after it; all run inside the
   ''' Update transaction, so an exception from a handler rolls the save back.
   ''' </summary>
   Public Event DeliveryDetailsUpdated As DeliveryDetailsUpdateEventHandler
   Public Event DeliveryDetailsUpdating As DeliveryDetailsUpdateEventHandler
   Public Event DeliveryUpdated As DeliveryUpdateEventHandler
   Public Event DeliveryUpdating As DeliveryUpdateEventHandler

   ''' <summary>
   ''' Handler signatures for the detail and delivery events; the sender is this adapter.
   ''' </summary>
   Public Delegate Sub DeliveryDetailsUpdateEventHandler(sender As Object, e As DeliveryDetailsEventArgs)
   Public Delegate Sub DeliveryUpdateEventHandler(sender As Object, e As DeliveryEventArgs)
End Class
