' Loads rows of the SQL Server Vehicle table into a typed VehicleDataSet and writes its changes
' back. A fill by key goes FillByVehicleID → LoadTableVehicle → GetByPrimaryKey → AddRowVehicle. A
' whole-table or paged fill goes LoadChildVehicle → ScanStartVehicle / ScanNextVehicle /
' ScanEndVehicle. Update walks every row in one transaction: ReadRowVehicle captures the original
' values, then InsertVehicle, UpdateVehicle or Delete runs. Each of those first re-reads the
' stored row for the concurrency check, then raises VehicleUpdating before its statement and
' VehicleUpdated after it. Calls pass state through instance fields such as rowVehicle, RcdFound9,
' Gx_mode and the open readers, so every public entry starts with InitializeMembers and ends with
' Cleanup, and calls on one instance must not overlap.
Option Strict Off

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Globalization
Imports System.Runtime.Serialization


''' <summary>
''' Inheriting MarshalByRefObject means that when an instance is used across application domains,
''' callers get a proxy rather than a copy.
''' </summary>
Public Class VehicleDataAdapter 
	Inherits MarshalByRefObject
	Implements System.Data.IDataAdapter
    Implements IVehicleDataAdapter

	''' <summary>
	''' The set being filled or updated; each public entry replaces it with the caller's set.
	''' </summary>
	Public VehicleSet As VehicleDataSet
	''' <summary>
	''' Given to GetReadWriteConnection in Update; Initialize fills it from a thread data slot when
	''' it is Nothing or has no connection.
	''' </summary>
	Public daCurrentTransaction As System.Data.IDbTransaction
	''' <summary>
	''' The single working row: key lookup, scanning and each write read and write their values
	''' through this field.
	''' </summary>
	Public rowVehicle As VehicleDataSet.VehicleRow
	''' <summary>
	''' Built by GetFillParameters. Once it exists, Fill(VehicleDataSet) loads only the row whose
	''' key is in the first parameter's Value.
	''' </summary>
	Public fillDataParameters As SqlParameter()
	
	#Region "Constructors"
		''' <summary>
		''' Does nothing; the data store and default set are rebuilt on every call by
		''' InitializeMembers.
		''' </summary>
		Public Sub New()
		End Sub
		
		''' <summary>
		''' Initialize runs before the data store is built, so the per-call state and the ambient
		''' transaction are in place first. dsDefault must be recreated here because Cleanup
		''' disposes it at the end of each call.
		''' </summary>
		Private Sub InitializeMembers()
			VehicleSet = New VehicleDataSet()
			Me.Initialize()
			dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
		End Sub
	#End Region

	#Region "Properties"
		Public Property Transaction() As System.Data.IDbTransaction
			Get
				Return daCurrentTransaction
			End Get
			Set(ByVal Value As System.Data.IDbTransaction)
				daCurrentTransaction = Value
			End Set
		End Property
		
		''' <summary>
		''' Fixed at Passthrough; the setter discards any value assigned.
		''' </summary>
		Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
			Get
				Return System.Data.MissingMappingAction.Passthrough
			End Get
			Set(ByVal Value As System.Data.MissingMappingAction)
			End Set
		End Property
		
		''' <summary>
		''' Fixed at Ignore; the setter discards any value assigned.
		''' </summary>
		Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
			Get
				Return System.Data.MissingSchemaAction.Ignore
			End Get
			Set(ByVal Value As System.Data.MissingSchemaAction)
			End Set
		End Property
		
		''' <summary>
		''' Returns a new empty collection on each read, so mappings added to the returned
		''' collection are not kept by the adapter.
		''' </summary>
		Public ReadOnly Property TableMappings() As ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
			Get
				Dim arrayMappings As System.Data.Common.DataTableMappingCollection
				arrayMappings = New System.Data.Common.DataTableMappingCollection()
				Return arrayMappings
			End Get
		End Property
	#End Region

	#Region "IDataAdapter"		
		
		''' <summary>
		''' Makes no database call and ignores schemaType; it returns the tables already in the set.
		''' For a set with no tables the array bound is -1, which gives an empty array.
		''' </summary>
		Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
			Dim dataTables(dataSet.Tables.Count - 1) As DataTable
			dataSet.Tables.CopyTo(dataTables, 0)
			Return dataTables		
		End Function


        ''' <summary>
        ''' Takes the key from the record's VehicleID column and uses the key overload, so a missing
        ''' row throws VehicleNotFoundException.
        ''' </summary>
        Public Overridable Function Fill(ByVal dataSet As VehicleDataSet, ByVal dataRecord As IDataRecord) As Integer
            Return Fill(dataSet, CInt(dataRecord.Item("VehicleID")))
        End Function 'Fill


        Public Overridable Function Fill(ByVal dataSet As VehicleDataSet, ByVal dataRecord As DataRow) As Integer
            Return Fill(dataSet, CInt(dataRecord.Item("VehicleID")))
        End Function 'Fill

#Region "Fill By"


        ''' <summary>
        ''' Builds a detached row holding only the key; LoadTableVehicle fills it from the database
        ''' and adds it to the set only if it was found. AcceptChanges marks the loaded row
        ''' Unchanged, so a later Update does not write it back. The return value reports whether
        ''' the key exists.
        ''' </summary>
        Public Overridable Function FillByVehicleID(ByVal dataSet As VehicleDataSet, ByVal vehicleID As Integer) As Boolean Implements IVehicleDataAdapter.FillByVehicleID
            InitializeMembers()
            VehicleSet = dataSet
            rowVehicle = VehicleSet.Vehicle.NewVehicleRow()
            rowVehicle.VehicleID = vehicleID
            Try
                LoadTableVehicle()
                dataSet.AcceptChanges()
            Finally
                Cleanup()
            End Try
            ' GetByPrimaryKey sets RcdFound9 to 1 or 0.
            If (RcdFound9 = 0) Then Return False Else Return True
        End Function

        ''' <summary>
        ''' Turns the False result into VehicleNotFoundException, with the message taken from the
        ''' "inex" resource and formatted with the table name. The return value is always 0, not a
        ''' row count.
        ''' </summary>
        Public Overridable Function Fill(ByVal dataSet As VehicleDataSet, ByVal vehicleID As Integer) As Integer Implements IVehicleDataAdapter.Fill
            If Not FillByVehicleID(dataSet, vehicleID) Then Throw New VehicleNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Vehicle"))
            Return 0
        End Function


#End Region


		''' <summary>
		''' In key mode the parameter's Value must be set and hold integer text, or ToString or
		''' Parse throws. Otherwise startRow 0 and maxRows -1 load the whole table: the scan gets no
		''' TOP clause and the load loop has no limit.
		''' </summary>
		Public Overridable Function Fill(ByVal dataSet As VehicleDataSet) As Integer Implements IVehicleDataAdapter.Fill
			If fillDataParameters IsNot Nothing Then
				Fill(dataSet, System.Int32.Parse(fillDataParameters(0).Value.ToString))
			Else
				Try
					InitializeMembers()
					VehicleSet = dataSet
					LoadChildVehicle(0, -1)
					dataSet.AcceptChanges
				Finally
					Cleanup()
				End Try
			End If
			Return 0
		End Function

		''' <summary>
		''' A typed set is filled directly. Any other DataSet is filled through a temporary
		''' VehicleDataSet whose tables are then merged into it.
		''' </summary>
		Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IVehicleDataAdapter.Fill
			VehicleSet = TryCast(dataSet, VehicleDataSet)
			If VehicleSet IsNot Nothing Then
				Return Fill(VehicleSet)
			Else
				VehicleSet = New VehicleDataSet()
				Fill(VehicleSet)
				dataSet.Merge(VehicleSet)
				Return 0
			End If
		End Function			


		''' <summary>
		''' Skips startRow rows in VehicleID order and adds up to maxRows. For example, startRow 20
		''' and maxRows 10 give the 21st to 30th vehicles by key. Returns 0 whatever the count.
		''' </summary>
		Public Overridable Function FillPage(ByVal dataSet As VehicleDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IVehicleDataAdapter.FillPage
			InitializeMembers()
			VehicleSet = dataSet
			Try
				LoadChildVehicle(startRow, maxRows)
				dataSet.AcceptChanges()
			Finally
				Cleanup()
			End Try
			Return 0
		End Function

		Public Overridable Function GetRecordCount() As Integer Implements IVehicleDataAdapter.GetRecordCount
			InitializeMembers()
			Try
				Return GetInternalRecordCount()
			Finally
				Cleanup()
			End Try
		End Function	

		''' <summary>
		''' Uses a read-only connection with NOLOCK. A NULL result is treated as 0, and the reader
		''' is closed before its connection is released.
		''' </summary>
		Private Function GetInternalRecordCount() As Integer
			connVehicleSelect1 = dsDefault.GetReadOnlyConnection()
			cmVehicleSelect1 = connVehicleSelect1.GetCommand("SELECT COUNT(*) FROM [Vehicle] (NOLOCK) ",  false)
			VehicleSelect1 = cmVehicleSelect1.FetchData()
			Dim count As Integer
			If VehicleSelect1.IsDBNull(0) Then
				count = 0
			Else
				count = VehicleSelect1.GetInt32(0)
			End If
			VehicleSelect1.Close()
			dsDefault.CloseConnection(connVehicleSelect1)
			Return count
		End Function

		''' <summary>
		''' Creates, once, a single Int parameter named VehicleID with no value. A caller sets its
		''' Value to switch Fill(VehicleDataSet) into single-key mode.
		''' </summary>
		Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
			If fillDataParameters Is Nothing Then 
				Dim param0 As New SqlParameter("VehicleID", SqlDbType.Int) 
				fillDataParameters = New SqlParameter() {param0}
			End If
			Return fillDataParameters
		End Function


		''' <summary>
		''' The connection is opened with the current transaction, which may come from the thread
		''' slot. CType throws for a DataSet that is not a VehicleDataSet; the Catch disposes the
		''' store and rethrows. A Nothing argument leaves VehicleSet Nothing, which ends in
		''' ArgumentException.
		''' </summary>
		Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update, IVehicleDataAdapter.Update
			InitializeMembers()
			Try
				connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
				VehicleSet = CType(dataSet, VehicleDataSet)
			Catch
				Cleanup()
				Throw
			End Try
			If VehicleSet IsNot Nothing Then
				Try
					' Every row change shares one transaction: if any row fails, including a
					' handler exception, all are rolled back and the exception is rethrown.
					connDefault.BeginTransaction()
					For Each changedRow As VehicleDataSet.VehicleRow In VehicleSet.Vehicle
                            Me.rowVehicle = changedRow
                            If Helpers.IsRowChanged(rowVehicle) Then
                                ReadRowVehicle()
                                If rowVehicle.RowState = DataRowState.Added Then
                                    InsertVehicle()
                                Else
                                    ' ReadRowVehicle sets _Gxremove for rows in Deleted state, so
                                    ' those rows take the Delete path instead of an update.
                                    If _Gxremove Then
                                        Delete()
                                    Else
                                        UpdateVehicle()
                                    End If
                                End If
                            End If
                    Next
					connDefault.Commit()
					' Runs only after the commit succeeds. On failure the set keeps its pending
					' changes, so the same set can be submitted again.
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

#End Region	


    #Region "LoadTable"      
        ''' <summary>
        ''' Adds the row only when GetByPrimaryKey found it, so a missing key leaves the set
        ''' untouched.
        ''' </summary>
        Private Sub LoadTableVehicle()
            GetByPrimaryKey()
            If RcdFound9 = 1 Then
				AddRowVehicle()
            End If
        End Sub
    #End Region


    #Region "LoadRow"
        Private Sub LoadRowVehicle()
            AddRowVehicle()
        End Sub
    #End Region


     #Region "ReadRow"
		''' <summary>
		''' Captures the values the concurrency check compares against. Changed or deleted rows use
		''' their Original version, the values as loaded; added rows use their current values. A
		''' Deleted row's current values cannot be read in ADO.NET, so the working row is replaced
		''' by a clone built from the original values; later reads of rowVehicle("VehicleID") then
		''' work.
		''' </summary>
		Private Sub ReadRowVehicle()
			' The mode decides whether CheckOptimisticConcurrencyVehicle runs and is passed to
			' VehicleUpdating handlers.
			Gx_mode = Deklarit.Utils.Mode.FromRowState(rowVehicle.RowState)
			If (rowVehicle.RowState <> DataRowState.Added) Then
				m__CarPlateOriginal = rowVehicle("CarPlate", DataRowVersion.Original)
				m__VehicleModelOriginal = rowVehicle("VehicleModel", DataRowVersion.Original)
				m__VehicleNoteOriginal = rowVehicle("VehicleNote", DataRowVersion.Original)
				m__VehicleCapacityOriginal = rowVehicle("VehicleCapacity", DataRowVersion.Original)
				m__VehicleInactiveOriginal = rowVehicle("VehicleInactive", DataRowVersion.Original)
			Else
			    m__CarPlateOriginal = rowVehicle("CarPlate")
			    m__VehicleModelOriginal = rowVehicle("VehicleModel")
			    m__VehicleNoteOriginal = rowVehicle("VehicleNote")
			    m__VehicleCapacityOriginal = rowVehicle("VehicleCapacity")
			    m__VehicleInactiveOriginal = rowVehicle("VehicleInactive")
			End If
			_Gxremove = rowVehicle.RowState = DataRowState.Deleted
			If (_Gxremove) Then
				rowVehicle = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowVehicle), VehicleDataSet.VehicleRow)
			End If
		End Sub

    #End Region
  

    #Region "Select BL"

        ''' <summary>
        ''' Reads one row by key with NOLOCK and overwrites the working row's six columns with it.
        ''' The parameter is added only when the command has none, so reusing a command object does
        ''' not add it twice. RcdFound9 tells callers whether the key was found.
        ''' </summary>
        Private Sub GetByPrimaryKey()

            Dim reader As IDataReader
            Dim smt As ReadOnlyCommand
            Dim conn As ReadOnlyConnection
			conn = dsDefault.GetReadOnlyConnection()
			smt = conn.GetCommand("SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleCapacity], [VehicleInactive] FROM [Vehicle] (NOLOCK) WHERE [VehicleID] = @VehicleID ", false)
			If smt.IDbCommand.Parameters.Count = 0 Then
				smt.IDbCommand.Parameters.Add(new SqlParameter("@VehicleID", SqlDbType.Int))
			End If
			smt.SetParameter(0, rowVehicle("VehicleID"))
			reader = smt.FetchData
			If (smt.HasMoreRows) Then
				Me.RcdFound9 = 1
				rowVehicle("VehicleID") = dsDefault.Db.GetInt32(reader, 0)
				rowVehicle("CarPlate") = dsDefault.Db.GetString(reader, 1)
				rowVehicle("VehicleModel") = dsDefault.Db.GetString(reader, 2)
				rowVehicle("VehicleNote") = dsDefault.Db.GetString(reader, 3)
				rowVehicle("VehicleCapacity") = dsDefault.Db.GetInt32(reader, 4)
				rowVehicle("VehicleInactive") = dsDefault.Db.GetBoolean(reader, 5)
				sMode9 = Me.Gx_mode
				Gx_mode = StatementType.Select
				Gx_mode = sMode9
			Else
				RcdFound9 = 0
			End If
			reader.Close()
			dsDefault.CloseConnection(conn)
        End Sub

    #End Region

    
    #Region "Optimistic Concurrency Control"
       ''' <summary>
       ''' Skipped for inserts. The stored row is re-read with UPDLOCK on the write transaction's
       ''' connection, so it stays locked against other writers until commit. A lock that cannot be
       ''' taken raises VehicleDataLockedException. A missing row, or any of the five columns
       ''' differing from the captured originals, raises VehicleDataChangedException. For example, a
       ''' CarPlate loaded as "ABC1" but now stored as "XYZ9" aborts the whole batch.
       ''' </summary>
       Private Sub CheckOptimisticConcurrencyVehicle()
            If Gx_mode <> StatementType.Insert Then
                Dim reader As IDataReader
                Dim smtT As ReadWriteCommand = connDefault.GetCommand("SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleCapacity], [VehicleInactive] FROM [Vehicle] (UPDLOCK) WHERE [VehicleID] = @VehicleID ", false)
                If smtT.IDbCommand.Parameters.Count = 0 Then
                    smtT.IDbCommand.Parameters.Add(new SqlParameter("@VehicleID", SqlDbType.Int))
                End If
                smtT.SetParameter(0, rowVehicle("VehicleID"))
                reader = smtT.FetchData()
                If smtT.Locked Then
                    reader.Close()
                    Throw New VehicleDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "Vehicle"))
                Else
                    ' Text columns are compared with StringUtil.ObjectStringEquals; capacity and
                    ' the inactive flag are compared with Object.Equals on the boxed values.
                    If (Not (smtT.HasMoreRows) OrElse Not StringUtil.ObjectStringEquals(m__CarPlateOriginal, dsDefault.Db.GetString(reader, 1)) OrElse Not StringUtil.ObjectStringEquals(m__VehicleModelOriginal, dsDefault.Db.GetString(reader, 2)) OrElse Not StringUtil.ObjectStringEquals(m__VehicleNoteOriginal, dsDefault.Db.GetString(reader, 3)) OrElse Not m__VehicleCapacityOriginal.Equals(dsDefault.Db.GetInt32(reader, 4)) OrElse Not m__VehicleInactiveOriginal.Equals(dsDefault.Db.GetBoolean(reader, 5))) Then
                        reader.Close()
                        Throw New VehicleDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "Vehicle"))
                    End If
                End If
                reader.Close()
            End If
        End Sub
    #End Region


    #Region "Insert BL"
        ''' <summary>
        ''' InsertVehicle also calls the concurrency check, which does nothing while Gx_mode is
        ''' Insert. VehicleUpdating is raised before the parameters are read from the row, so a
        ''' handler can still change the values to be stored. VehicleID is not inserted; the
        ''' database generates it.
        ''' </summary>
        Private Sub InsertVehicle()
            CheckOptimisticConcurrencyVehicle()
            AfterConfirmVehicle()
            Dim reader As IDataReader
            Dim smtI As ReadWriteCommand
            smtI = connDefault.GetCommand("INSERT INTO [Vehicle] ([CarPlate], [VehicleModel], [VehicleNote], [VehicleCapacity], [VehicleInactive]) VALUES (@CarPlate, @VehicleModel, @VehicleNote, @VehicleCapacity, @VehicleInactive); SELECT SCOPE_IDENTITY()", false)
            If smtI.IDbCommand.Parameters.Count = 0 Then
                smtI.IDbCommand.Parameters.Add(new SqlParameter("@CarPlate", SqlDbType.VarChar, 50))
                smtI.IDbCommand.Parameters.Add(new SqlParameter("@VehicleModel", SqlDbType.VarChar, 50))
                smtI.IDbCommand.Parameters.Add(new SqlParameter("@VehicleNote", SqlDbType.VarChar, 500))
                smtI.IDbCommand.Parameters.Add(new SqlParameter("@VehicleCapacity", SqlDbType.Int))
                smtI.IDbCommand.Parameters.Add(new SqlParameter("@VehicleInactive", SqlDbType.Bit))
            End If
            smtI.SetParameter(0, rowVehicle("CarPlate"))
            smtI.SetParameter(1, rowVehicle("VehicleModel"))
            smtI.SetParameter(2, rowVehicle("VehicleNote"))
            smtI.SetParameter(3, rowVehicle("VehicleCapacity"))
            smtI.SetParameter(4, rowVehicle("VehicleInactive"))
            reader = smtI.FetchData()
			' SCOPE_IDENTITY() returns a numeric value, so it is read as Decimal and converted.
			' For example, 42D becomes 42 and is written into the row, so the caller sees the new
			' key after Update.
			rowVehicle.VehicleID = Convert.ToInt32(reader.GetDecimal(0))
            reader.Close()
            If smtI.DupKey Then
            End If
            OnVehicleUpdated(New VehicleEventArgs(rowVehicle, StatementType.Insert))
            EndLevelVehicle()
        End Sub
    #End Region

    #Region "Update BL"
        ''' <summary>
        ''' Writes all five non-key columns and finds the row by key through the sixth parameter.
        ''' SetParameter ordinals must match the order in which parameters were added.
        ''' </summary>
        Private Sub UpdateVehicle()
            checkOptimisticConcurrencyVehicle()
            AfterConfirmVehicle()
            Dim smtU As ReadWriteCommand
            smtU = connDefault.GetCommand("UPDATE [Vehicle] SET [CarPlate]=@CarPlate, [VehicleModel]=@VehicleModel, [VehicleNote]=@VehicleNote, [VehicleCapacity]=@VehicleCapacity, [VehicleInactive]=@VehicleInactive  WHERE [VehicleID] = @VehicleID", false)
            If smtU.IDbCommand.Parameters.Count = 0 Then
                smtU.IDbCommand.Parameters.Add(new SqlParameter("@CarPlate", SqlDbType.VarChar, 50))
                smtU.IDbCommand.Parameters.Add(new SqlParameter("@VehicleModel", SqlDbType.VarChar, 50))
                smtU.IDbCommand.Parameters.Add(new SqlParameter("@VehicleNote", SqlDbType.VarChar, 500))
                smtU.IDbCommand.Parameters.Add(new SqlParameter("@VehicleCapacity", SqlDbType.Int))
                smtU.IDbCommand.Parameters.Add(new SqlParameter("@VehicleInactive", SqlDbType.Bit))

                smtU.IDbCommand.Parameters.Add(new SqlParameter("@VehicleID", SqlDbType.Int))
            End If
            smtU.SetParameter(0, rowVehicle("CarPlate"))
            smtU.SetParameter(1, rowVehicle("VehicleModel"))
            smtU.SetParameter(2, rowVehicle("VehicleNote"))
            smtU.SetParameter(3, rowVehicle("VehicleCapacity"))
            smtU.SetParameter(4, rowVehicle("VehicleInactive"))

            smtU.SetParameter(5, rowVehicle("VehicleID"))
            smtU.ExecuteStmt()
            OnVehicleUpdated(New VehicleEventArgs(rowVehicle, StatementType.Update))
            EndLevelVehicle()
        End Sub
    #End Region

    #Region "Delete BL"
        ''' <summary>
        ''' Forces Delete mode so the concurrency check runs and VehicleUpdating reports Delete. The
        ''' key comes from the clone ReadRowVehicle made from the original values.
        ''' </summary>
        Private Sub Delete()
            Gx_mode = StatementType.Delete
            CheckOptimisticConcurrencyVehicle()
            AfterConfirmVehicle()
            Dim smtD As ReadWriteCommand
            smtD = connDefault.GetCommand("DELETE FROM [Vehicle]  WHERE [VehicleID] = @VehicleID", false)
            If smtD.IDbCommand.Parameters.Count = 0 Then
                smtD.IDbCommand.Parameters.Add(new SqlParameter("@VehicleID", SqlDbType.Int))
            End If
            ' With ReportForeignKey, a foreign-key violation sets ForeignKeyError, which leads to
            ' CheckDeleteErrorsVehicle.
            smtD.ErrorMask = Deklarit.Data.ErrorMask.ReportForeignKey
            smtD.SetParameter(0, rowVehicle("VehicleID"))
            smtD.ExecuteStmt()
            If smtD.ForeignKeyError Then CheckDeleteErrorsVehicle()
            OnVehicleUpdated(New VehicleEventArgs(rowVehicle, StatementType.Delete))
            rowVehicle.Delete()
            sMode9 = Gx_mode
            Gx_mode = StatementType.Delete
            EndLevelVehicle()
            Gx_mode = CType(sMode9, StatementType)
        End Sub

        ''' <summary>
        ''' Looks on a separate read-only connection for Delivery rows that reference this vehicle.
        ''' If any exist it closes the reader and connection and throws
        ''' DeliveryInvalidDeleteException, which makes Update roll back the whole batch.
        ''' </summary>
        Private Sub CheckDeleteErrorsVehicle()
            Dim reader As IDataReader
            Dim smt As ReadOnlyCommand
            Dim conn As ReadOnlyConnection
            conn = dsDefault.GetReadOnlyConnection()
            smt = conn.getCommand("SELECT [DeliveryID] FROM [Delivery] (NOLOCK) WHERE [VehicleID] = @VehicleID ", false)
            If smt.IDbCommand.Parameters.Count = 0 Then
                smt.IDbCommand.Parameters.Add(new SqlParameter("@VehicleID", SqlDbType.Int))
            End If
            smt.SetParameter(0, rowVehicle("VehicleID"))
            reader = smt.FetchData()
            If smt.HasMoreRows Then
                reader.Close()
                dsDefault.CloseConnection(conn)
                Throw New DeliveryInvalidDeleteException(String.Format(resourceManager.GetString("del"), "Delivery"))
            End If
            reader.Close()
            dsDefault.CloseConnection(conn)
        End Sub
    #End Region

    #Region "Level"

        Private Sub EndLevelVehicle()
            If Gx_mode <> StatementType.Insert Then
            End If
        End Sub
    #End Region

    #Region "Scan"
        ''' <summary>
        ''' Chooses one of three queries. With maxRows &lt; 0 it reads the whole table. With
        ''' startRow 0 it uses TOP maxRows. Otherwise it nests queries: startRow 20 and maxRows 10
        ''' exclude the first 20 keys, take the next 10 keys, then select those full rows, all in
        ''' VehicleID order. maxRows 0 with startRow 0 yields no rows.
        ''' </summary>
        Private Sub ScanStartVehicle(ByVal startRow As Integer, ByVal maxRows As Integer)
            connVehicleSelect4 = dsDefault.GetReadOnlyConnection()
            If Not (maxRows < 0) Then
                If (startRow = 0) Then
                    scmdbuf = "SELECT TOP " & maxRows.ToString() & "  [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleCapacity], [VehicleInactive] FROM [Vehicle] (NOLOCK) ORDER BY [VehicleID]"
                Else
                    scmdbuf = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleCapacity], [VehicleInactive] FROM [Vehicle] (NOLOCK) WHERE [VehicleID] IN ( SELECT TOP " & maxRows.ToString() & " [VehicleID]  FROM [Vehicle] (NOLOCK) WHERE [VehicleID] NOT IN ( SELECT TOP " & startRow.ToString() & " [VehicleID]  FROM [Vehicle] (NOLOCK) ORDER BY [VehicleID]) ORDER BY [VehicleID]) ORDER BY [VehicleID]"
                End If
            Else
                scmdbuf = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleCapacity], [VehicleInactive] FROM [Vehicle] (NOLOCK) ORDER BY [VehicleID] "
            End If
            cmVehicleSelect4 = connVehicleSelect4.GetCommand(scmdbuf, false)
            VehicleSelect4 = cmVehicleSelect4.FetchData()
            ' RcdFound9 is cleared before loading because ScanLoadVehicle only ever sets it to 1.
            RcdFound9 = 0
            ScanLoadVehicle()
        End Sub


        ''' <summary>
        ''' Advances the reader and stores the Read result in HasMoreRows, which ScanLoadVehicle
        ''' tests.
        ''' </summary>
        Private Sub ScanNextVehicle()
            cmVehicleSelect4.HasMoreRows = VehicleSelect4.Read()
            RcdFound9 = 0
            ScanLoadVehicle()
        End Sub

        ''' <summary>
        ''' Copies the reader's current record into the working row when one is available, so the
        ''' row must exist already; LoadChildVehicle and LoadDataVehicle create it first.
        ''' </summary>
        Private Sub ScanLoadVehicle()
            Me.Gx_mode = StatementType.Select
            If (cmVehicleSelect4.HasMoreRows) Then
                RcdFound9 = 1
				rowVehicle("VehicleID") = dsDefault.Db.GetInt32(VehicleSelect4, 0)
				rowVehicle("CarPlate") = dsDefault.Db.GetString(VehicleSelect4, 1)
				rowVehicle("VehicleModel") = dsDefault.Db.GetString(VehicleSelect4, 2)
				rowVehicle("VehicleNote") = dsDefault.Db.GetString(VehicleSelect4, 3)
				rowVehicle("VehicleCapacity") = dsDefault.Db.GetInt32(VehicleSelect4, 4)
				rowVehicle("VehicleInactive") = dsDefault.Db.GetBoolean(VehicleSelect4, 5)
			End If

		End Sub


        ''' <summary>
        ''' Closes the reader before releasing its connection; LoadDataVehicle calls it even when no
        ''' row was found.
        ''' </summary>
        Private Sub ScanEndVehicle()
            VehicleSelect4.Close()
            dsDefault.CloseConnection(connVehicleSelect4)
        End Sub

    #End Region

    #Region "AfterConfirm"
        Private Sub AfterConfirmVehicle()
            OnVehicleUpdating(New VehicleEventArgs(rowVehicle, Gx_mode))
        End Sub
    #End Region

    #Region "Load Children"
        Private Sub CreateNewRowVehicle()
            rowVehicle = VehicleSet.Vehicle.NewVehicleRow()
        End Sub

        ''' <summary>
        ''' A fresh detached row must exist before ScanStartVehicle, because the first record is
        ''' copied into it right away.
        ''' </summary>
        Private Sub LoadChildVehicle(ByVal startRow As Integer, ByVal maxRows As Integer)
            CreateNewRowVehicle()
            ScanStartVehicle(startRow, maxRows)
            LoadDataVehicle(maxRows)
        End Sub

        ''' <summary>
        ''' BeginLoadData and EndLoadData bracket the bulk add into the table. Each pass adds the
        ''' filled row, creates an empty one and advances the reader. The last row created, after
        ''' the final Read fails, is never added. maxRows -1 never equals rowsRead, so there is no
        ''' limit. For example, three stored rows with maxRows -1 add three rows, and the fourth
        ''' Read ends the loop.
        ''' </summary>
        Private Sub LoadDataVehicle(ByVal maxRows As Integer)
            VehicleSet.Vehicle.BeginLoadData()
            Dim rowsRead As Integer = 0
            If RcdFound9 <> 0 Then
                ' Reloads the already-fetched first record into the same row before the loop adds
                ' it.
                ScanLoadVehicle()
                While (RcdFound9 <> 0) AndAlso (rowsRead <> maxRows)
                    rowsRead = rowsRead+1
                    LoadRowVehicle()
                    CreateNewRowVehicle()
                    ScanNextVehicle()
                End While
            End If
            ScanEndVehicle()
            VehicleSet.Vehicle.EndLoadData()
        End Sub
    #End Region

    #Region "Data Row Functionality"
        Private Sub AddRowVehicle()
            VehicleSet.Vehicle.AddVehicleRow(Me.rowVehicle)
        End Sub

    #End Region


    #Region "Event Handlers"
        ''' <summary>
        ''' Raised after each insert, update or delete statement, before the transaction commits. An
        ''' exception in a handler is caught by Update and rolls back the batch.
        ''' </summary>
        Public Event VehicleUpdated As VehicleUpdateEventHandler
        Private Sub OnVehicleUpdated(ByVal e As VehicleEventArgs)
            RaiseEvent VehicleUpdated(Me, e)
        End Sub
        ''' <summary>
        ''' Raised after the concurrency check and before the statement's parameters are read, so
        ''' handlers see the pending row and can still change its values.
        ''' </summary>
        Public Event VehicleUpdating As VehicleUpdateEventHandler
        Private Sub OnVehicleUpdating(ByVal e As VehicleEventArgs)
            RaiseEvent VehicleUpdating(Me, e)
        End Sub

    #End Region

    #Region "Utility Functions/Properties"
        ''' <summary>
        ''' Disposes the data store; the next public call builds a new one through
        ''' InitializeMembers.
        ''' </summary>
        Protected Sub Cleanup()
            dsDefault.dispose()
        End Sub
    #End Region


    #Region "Initialization"
        ''' <summary>
        ''' Resets the per-call state. Each original-value field starts as its own new Object. When
        ''' no usable transaction is set, it takes one from the thread's "_Deklarit_Transaction"
        ''' named data slot, which allows callers on the same thread to share a transaction. The
        ''' untyped GetData result is assigned implicitly under Option Strict Off.
        ''' </summary>
        Private Sub Initialize()
            resourceManager = Deklarit.Utils.ResourceManager.Instance
            RcdFound9 = 0
            _Gxremove = false
            m__CarPlateOriginal = new Object()
            m__VehicleModelOriginal = new Object()
            m__VehicleNoteOriginal = new Object()
            m__VehicleCapacityOriginal = new Object()
            m__VehicleInactiveOriginal = new Object()
            scmdbuf = ""
            If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
                Transaction = System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"))
            End If
        End Sub
    #End Region

    #Region "Statement/DataReaders"
        Private dsDefault As Deklarit.Data.DataStore
        Private resourceManager As System.Resources.ResourceManager


			Private connVehicleSelect1 As ReadOnlyConnection
			Private cmVehicleSelect1 As ReadOnlyCommand
			Private VehicleSelect1 As IDataReader
			''' <summary>
			''' The read-write connection opened by Update; the insert, update, delete and
			''' concurrency-check commands all run on it, inside its transaction.
			''' </summary>
			Private connDefault As ReadWriteConnection
			Private connVehicleSelect4 As ReadOnlyConnection
			Private cmVehicleSelect4 As ReadOnlyCommand
			''' <summary>
			''' The reader that stays open across ScanStartVehicle, ScanNextVehicle and
			''' ScanEndVehicle.
			''' </summary>
			Private VehicleSelect4 As IDataReader
    #End Region

    #Region "Declarations"
        ''' <summary>
        ''' 1 when the last key lookup or scan step produced a row, 0 otherwise; Fill and the load
        ''' loop branch on it.
        ''' </summary>
        Private RcdFound9 As Short
        ''' <summary>
        ''' The current statement kind, set from the row state or forced to Select or Delete, and
        ''' read by the concurrency check and by event args.
        ''' </summary>
        Private Gx_mode As StatementType
        Private sMode9 As StatementType
        Private scmdbuf As String
        ''' <summary>
        ''' True while the current row in Update is a deleted row.
        ''' </summary>
        Private _Gxremove As Boolean
		''' <summary>
		''' Values captured by ReadRowVehicle and compared with the stored row before any update or
		''' delete.
		''' </summary>
		Private m__CarPlateOriginal As Object
		Private m__VehicleModelOriginal As Object
		Private m__VehicleNoteOriginal As Object
		Private m__VehicleCapacityOriginal As Object
		Private m__VehicleInactiveOriginal As Object

	#End Region
	
	#Region "Nested Classes"
	''' <summary>
	''' Thrown by the key overload of Fill when no Vehicle row has the requested key. The protected
	''' constructor supports .NET serialization.
	''' </summary>
	<Serializable()> Public Class VehicleNotFoundException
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

	''' <summary>
	''' Thrown when the UPDLOCK read during the concurrency check reports the row as locked.
	''' </summary>
	<Serializable()> Public Class VehicleDataLockedException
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

	''' <summary>
	''' Thrown when the stored row is gone or differs from the values loaded into the set.
	''' </summary>
	<Serializable()> Public Class VehicleDataChangedException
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

	''' <summary>
	''' Thrown when deleting a vehicle that Delivery rows still reference.
	''' </summary>
	<Serializable()> Public Class DeliveryInvalidDeleteException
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

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
	End Class

    	' VehicleEventArgs
	Public Class VehicleEventArgs
		Inherits EventArgs

		''' <summary>
		''' Backs the StatementType property; it is public, so callers can also change it directly.
		''' </summary>
		Public _statementType As StatementType
		Public _dataRow As VehicleDataSet.VehicleRow

		''' <summary>
		''' Holds a reference to the working row itself, so handlers that change it change the
		''' values about to be written.
		''' </summary>
		Public Sub New(ByVal row As VehicleDataSet.VehicleRow, ByVal statementType As StatementType)
			_dataRow = row
			_statementType = statementType
		End Sub 'New

		Public ReadOnly Property StatementType() As StatementType
			Get
				Return _statementType
			End Get
		End Property 'StatementType

		''' <summary>
		''' Settable, but the adapter does not read it back; changes must be made to the row's
		''' values instead.
		''' </summary>
		Public Property Row() As VehicleDataSet.VehicleRow
			Get
				Return _dataRow
			End Get
			Set
				_dataRow = value
			End Set
		End Property 'Row

	End Class

	' VehicleUpdateEventHandler
	Public Delegate Sub VehicleUpdateEventHandler(ByVal sender As Object, ByVal e As VehicleEventArgs)

	#End Region

End Class
