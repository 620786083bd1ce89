' Moves rows of the CompanyContact table between SQL Server and a typed CompanyContactDataSet,
' through both the IDataAdapter contract and the ICompanyContactDataAdapter contract. Every public
' fill, count and update call first runs InitializeMembers to build a fresh DataStore and ends
' with Cleanup, which disposes it. Reads go by primary key, by CompanyID or over the whole table,
' optionally paged, and stream each reader row into the shared rowCompanyContact field before
' adding it to the set. Update walks the changed rows inside one transaction. For each row it
' snapshots the original values, re-reads the stored row under UPDLOCK to detect concurrent edits,
' issues INSERT, UPDATE or DELETE, and raises CompanyContactUpdating before and
' CompanyContactUpdated after each write. The working row, mode, flags and readers live in
' instance fields, so calls on one instance share that state and overlapping calls would overwrite
' it.
Imports System.Data.SqlClient
Imports System.Resources
Imports System.Globalization
Imports System.Threading
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Inheriting MarshalByRefObject lets callers in another application domain use an instance by
''' reference rather than receiving a serialized copy.
''' </summary>
Public Class CompanyContactDataAdapter
	Inherits MarshalByRefObject
	Implements System.Data.IDataAdapter, ICompanyContactDataAdapter
	
#Region "Data Attributes"
	
	''' <summary>
	''' Typed set being filled or saved. InitializeMembers puts a throwaway set here, and the fill
	''' and update methods then replace it with the caller's set.
	''' </summary>
	Public CompanyContactSet As CompanyContactDataSet
	''' <summary>
	''' Transaction that Update passes to GetReadWriteConnection. Initialize replaces it with the
	''' one stored in the thread's named data slot when it is Nothing or its Connection is Nothing.
	''' </summary>
	Public daCurrentTransaction As IDbTransaction
	''' <summary>
	''' Working row shared by every load, check and write method. Read methods fill it column by
	''' column and write methods bind parameters from it, so its contents only mean something during
	''' one call.
	''' </summary>
	Public rowCompanyContact As CompanyContactDataSet.CompanyContactRow
	''' <summary>
	''' Created lazily by GetFillParameters. When it is set, Fill(dataSet) reads element 0 as a
	''' CompanyContactID and loads only that contact.
	''' </summary>
	Public fillDataParameters As SqlParameter()

#End Region		
#Region "Property Attributes"
#End Region
#Region "Utility Variables"
#End Region
#Region "Initialisation"
	''' <summary>
	''' Runs before every public data operation. It creates an empty placeholder set, resets the
	''' flags and original-value snapshots, then opens a new DataStore on the configured SQL Server
	''' connection string. Cleanup disposes that store, so the two calls bracket each operation.
	''' </summary>
	Private Sub InitializeMembers()
				
		CompanyContactSet = New CompanyContactDataSet()
		Initialize()
		' Created after Initialize, so each operation gets its own store; every read-only and
		' read-write connection below comes from it.
		dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
	End Sub
#End Region
#Region "Transaction Methods"

	''' <summary>
	''' Transaction that Update joins. If it is left Nothing, Initialize looks for one stored on the
	''' current thread.
	''' </summary>
	Public Property Transaction() As IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set
			daCurrentTransaction = value
		End Set
	End Property

#End Region
#Region "IDataAdapter Methods"
'==============================================================================
' method -> IDataAdapter.MissingMappingAction
Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
Get
	' Passthrough is reported but never applied, because the adapter maps columns by name in its
	' own code; a value set here is discarded.
	return System.Data.MissingMappingAction.Passthrough
End Get
Set
	' do nothing
End Set
End Property

'==============================================================================
' method -> IDataAdapter.MissingSchemaAction
Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
Get
	' Ignore is reported and a value set here has no effect, since the typed set already carries
	' its own schema.
	return System.Data.MissingSchemaAction.Ignore
End Get
Set
	' do nothing
End Set
End Property

'==============================================================================
' method -> IDataAdapter.TableMappings
Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
Get
	' Each read returns a new empty collection, so mappings a caller adds are not kept.
	Dim result As DataTableMappingCollection = New DataTableMappingCollection()
	' default action since we ignore the table mappings
	Return result
End Get
End Property

'==============================================================================
' method -> IDataAdapter.FillSchema
Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
' The VB array bound is Count - 1, so two tables give New DataTable(1) with two slots. The
' existing tables are copied in as they are, and no schema is read from the database.
Dim result As DataTable() = New DataTable(dataSet.Tables.Count - 1) {}
' default action since we ignore the table mappings
dataSet.Tables.CopyTo(result, 0)
Return result
End Function

'==============================================================================
' method -> Fill
Public Overridable Function Fill(ByVal dataSet As CompanyContactDataSet, ByVal dataRecord As System.Data.IDataRecord) As Integer
' Takes the key from the record's CompanyContactID column and delegates to the key Fill, which
' throws when no such contact exists.
Return Fill(dataSet, CInt(dataRecord("CompanyContactID")))
End Function

''' <summary>
''' Same as the IDataRecord overload, for a key held in a DataRow.
''' </summary>
Public Overridable Function Fill(ByVal dataSet As CompanyContactDataSet, ByVal dataRecord As System.Data.DataRow) As Integer
Return Fill(dataSet, CInt(dataRecord("CompanyContactID")))
End Function

''' <summary>
''' Loads one contact by key into the caller's set and reports whether it was found. The key is put
''' on a detached new row because GetByPrimaryKey binds its parameter from rowCompanyContact; that
''' row is added to the table only on a hit.
''' </summary>
Public Overridable Function FillByCompanyContactID(ByVal dataSet As CompanyContactDataSet, ByVal companyContactID As Integer) As Boolean Implements ICompanyContactDataAdapter.FillByCompanyContactID
	InitializeMembers()
	CompanyContactSet = dataSet
	rowCompanyContact = CompanyContactSet.CompanyContact.NewCompanyContactRow()
	rowCompanyContact.CompanyContactID = companyContactID

	Try
		' Sets RcdFound19 to 1 or 0. AcceptChanges then marks any added row Unchanged, so a later
		' Update does not insert it again.
		LoadTableCompanycontact()
		dataSet.AcceptChanges()
	Finally
		' Disposes the DataStore even when the read throws.
		Cleanup()
	End Try
	
	' RcdFound19 is a plain field that Cleanup does not touch, so it can still be read after the
	' Finally block.
	If RcdFound19 = 0 Then
		Return false
	Else
		Return true
	End If
End Function

''' <summary>
''' Turns a miss in FillByCompanyContactID into CompanyContactNotFoundException. On success it
''' returns 0, not a row count.
''' </summary>
Public Overridable Function Fill(ByVal dataSet As CompanyContactDataSet, ByVal companyContactID As Integer) As Integer Implements ICompanyContactDataAdapter.Fill
If Not FillByCompanyContactID(dataSet, companyContactID) Then
	Throw New CompanyContactNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "CompanyContact"))
End If				
Return 0 
End Function

''' <summary>
''' With fill parameters set, loads one contact by the value of parameter 0, which goes through
''' ToString and Int32.Parse, so a value that is not an integer throws. Without them, loads the
''' whole table with startRow 0 and maxRows -1, meaning no limit.
''' </summary>
Public Overridable Function Fill(ByVal dataSet As CompanyContactDataSet) As Integer Implements ICompanyContactDataAdapter.Fill
If Not fillDataParameters Is Nothing Then
	Fill(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString()))
Else
	Try
		InitializeMembers()
		CompanyContactSet = dataSet
		' maxRows -1 never equals the loaded count in LoadDataCompanycontact, because that count
		' starts at 0 and only rises, so every row is read.
		LoadChildCompanycontact(0,-1)
		dataSet.AcceptChanges()
	Finally
		Cleanup()
	End Try
	End If
Return 0 
End Function

''' <summary>
''' Loads every contact of one company. The CompanyID is placed on a detached row because
''' ScanByCompanyID binds its parameter from rowCompanyContact.
''' </summary>
Public Overridable Function FillByCompanyID(ByVal dataSet As CompanyContactDataSet, ByVal companyID As Integer) As Integer Implements ICompanyContactDataAdapter.FillByCompanyID
	InitializeMembers()
	CompanyContactSet = dataSet
	rowCompanyContact = CompanyContactSet.CompanyContact.NewCompanyContactRow()
	rowCompanyContact.CompanyID = companyID

	Try
		' The first row read reuses the row created above, which already holds the CompanyID; each
		' later row gets a fresh row.
		LoadByCompanyID(0,-1)
		dataSet.AcceptChanges()
	Finally
		Cleanup()
	End Try
	
	Return 0 
End Function

''' <summary>
''' Paged variant. In CompanyContactID order it skips startRow contacts of the company and loads up
''' to maxRows. For example, startRow 20 and maxRows 10 load the 21st to 30th contact. A negative
''' maxRows loads all rows and ignores startRow.
''' </summary>
Public Overridable Function FillPageByCompanyID(ByVal dataSet As CompanyContactDataSet, ByVal companyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyContactDataAdapter.FillPageByCompanyID
	InitializeMembers()
	CompanyContactSet = dataSet
	rowCompanyContact = CompanyContactSet.CompanyContact.NewCompanyContactRow()
	rowCompanyContact.CompanyID = companyID

	Try
		LoadByCompanyID(startRow, maxRows)
		dataSet.AcceptChanges()
	Finally
		Cleanup()
	End Try
	
	Return 0 
End Function

''' <summary>
''' Counts one company's contacts on its own DataStore. The Finally block disposes the store after
''' the return value has been computed.
''' </summary>
Public Overridable Function GetRecordCountByCompanyID( ByVal companyID As Integer ) As Integer Implements ICompanyContactDataAdapter.GetRecordCountByCompanyID
InitializeMembers()
Try
	Return GetInternalRecordCountByCompanyID(companyID) 
Finally
	Cleanup()
End Try
End Function

Private Function GetInternalRecordCountByCompanyID( ByVal companyID As Integer ) As Integer 
' The connection, command and reader are held in fields, but they are opened and closed within
' this one call.
connCompanyContactSelect1 = dsDefault.GetReadOnlyConnection()
' NOLOCK reads without shared locks, so the count can include rows from transactions that have not
' yet committed.
cmCompanyContactSelect1 = connCompanyContactSelect1.GetCommand("SELECT COUNT(*) FROM [CompanyContact] (NOLOCK) WHERE [CompanyID] = @CompanyID ", False)
' @CompanyID is added only when the command arrives with no parameters, so slot 0 exists for
' SetParameter without being added twice.
If cmCompanyContactSelect1.IDbCommand.Parameters.Count = 0 Then
	cmCompanyContactSelect1.IDbCommand.Parameters.Add( _
		New SqlParameter( _
			"@CompanyID", _
			SqlDbType.Int))
End If	
cmCompanyContactSelect1.SetParameter(0, companyID)
' Column 0 is read directly after FetchData with no Read call, relying on FetchData to leave the
' reader on the first row, as the scan methods also do.
CompanyContactSelect1 = cmCompanyContactSelect1.FetchData()

' Reads from datareader.  
Dim ret As Integer
' COUNT(*) always yields one row. The DBNull guard turns a null into 0 instead of letting GetInt32
' throw.
If CompanyContactSelect1.IsDBNull(0) Then
	ret = 0
Else
	ret = CompanyContactSelect1.GetInt32(0)
End If
' Clean up.
CompanyContactSelect1.Close()
dsDefault.CloseConnection(connCompanyContactSelect1)
Return ret
End Function

''' <summary>
''' A typed set goes straight to the typed Fill. Any other DataSet gets a temporary
''' CompanyContactDataSet that is filled and then merged into it. Both paths return 0.
''' </summary>
Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, ICompanyContactDataAdapter.Fill
CompanyContactSet = TryCast(dataSet, CompanyContactDataSet)
If Not CompanyContactSet Is Nothing Then
	Return Fill(CompanyContactSet)
Else
	' merge new data
	CompanyContactSet = New CompanyContactDataSet()
	Fill(CompanyContactSet)
	dataSet.Merge(CompanyContactSet)
	Return 0
End If
End Function

''' <summary>
''' Pages over the whole table in CompanyContactID order, with the same startRow and maxRows rules
''' as FillPageByCompanyID.
''' </summary>
Public Overridable Function FillPage(ByVal dataSet As CompanyContactDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyContactDataAdapter.FillPage
InitializeMembers()
CompanyContactSet = dataSet

Try
	LoadChildCompanycontact(startRow, maxRows)
	dataSet.AcceptChanges()
Finally
	Cleanup()
End Try

Return 0 

End Function

''' <summary>
''' Counts all contacts on a fresh DataStore; Cleanup runs after the count even if the query throws.
''' </summary>
Public Overridable Function GetRecordCount() As Integer Implements ICompanyContactDataAdapter.GetRecordCount
InitializeMembers()
Try
	Return GetInternalRecordCount() 
Finally
	Cleanup()
End Try
End Function

''' <summary>
''' Same pattern as GetInternalRecordCountByCompanyID, but without a filter or parameter.
''' </summary>
Private Function GetInternalRecordCount() As Integer 
connCompanyContactSelect2 = dsDefault.GetReadOnlyConnection()
cmCompanyContactSelect2 = connCompanyContactSelect2.GetCommand("SELECT COUNT(*) FROM [CompanyContact] (NOLOCK) ", False)
CompanyContactSelect2 = cmCompanyContactSelect2.FetchData()

' Reads from datareader.  
Dim ret As Integer
If CompanyContactSelect2.IsDBNull(0) Then
	ret = 0
Else
	ret = CompanyContactSelect2.GetInt32(0)
End If
' Clean up.
CompanyContactSelect2.Close()
dsDefault.CloseConnection(connCompanyContactSelect2)
Return ret
End Function

''' <summary>
''' Creates the single CompanyContactID parameter on first call and returns the same array
''' afterwards. A caller sets its Value to make Fill(dataSet) load just that contact.
''' </summary>
Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
If fillDataParameters Is Nothing Then
	Dim parameterCompanyContactID As SqlParameter
	parameterCompanyContactID = New SqlParameter("CompanyContactID", SqlDbType.Int)
	
	fillDataParameters = New SqlParameter() {parameterCompanyContactID}
End If
Return fillDataParameters
End Function

''' <summary>
''' Saves every changed CompanyContact row in one database transaction and returns 0. An exception
''' anywhere in the loop rolls back every row written so far and is rethrown, so either all changes
''' commit or none do. AcceptChanges runs only after Commit succeeds.
''' </summary>
Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update, ICompanyContactDataAdapter.Update
InitializeMembers()
Try
	' Opened against daCurrentTransaction. CType throws for a set that is not a
	' CompanyContactDataSet, and the Catch disposes the store before rethrowing.
	connDefault = dsDefault.GetReadWriteConnection(daCurrentTransaction)
	CompanyContactSet = CType(dataSet, CompanyContactDataSet)
Catch
	Cleanup()
	Throw
End Try
	' CType of Nothing gives Nothing, so this test fails only when the dataSet argument was
	' Nothing. That case ends in an ArgumentException after Cleanup.
	If Not CompanyContactSet Is Nothing Then

		Try
			connDefault.BeginTransaction()
			Dim rowCompanyContact As CompanyContactDataSet.CompanyContactRow
			' Deleted rows stay in the collection until AcceptChanges, so they are visited here
			' along with added and modified rows.
			For Each rowCompanyContact In CompanyContactSet.CompanyContact
				' The loop variable is a local that shadows the field. It is copied into
				' Me.rowCompanyContact because every helper works on the field.
				Me.rowCompanyContact = rowCompanyContact
				If Helpers.IsRowChanged(rowCompanyContact) Then
					' Sets Gx_mode and _Gxremove and snapshots the original values. It may point
					' the field at a different row for deletes, which is why the RowState test
					' below uses the local variable.
					ReadRowCompanycontact()
					' Added rows are inserted. Other changed rows are deleted when
					' ReadRowCompanycontact marked them as removed, and updated otherwise.
					If rowCompanyContact.RowState = DataRowState.Added Then
						InsertCompanycontact()
					Else
						If _Gxremove Then
							Delete()
						Else
							UpdateCompanycontact()
						End If
					End If
				End If 
			Next
			' If Commit throws, control goes to the Catch and AcceptChanges is skipped, so the
			' rows keep their pending state.
			connDefault.Commit()
			dataSet.AcceptChanges()

		Catch e As Exception
			' Undoes every row written in this call and leaves the DataSet's pending changes in
			' place.
			connDefault.Rollback()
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
	
#Region "Table Load Methods"
' load methods
Private Sub LoadTableCompanycontact()
	' Reads the contact whose key sits on rowCompanyContact and adds that same row to the table
	' only on a hit, so a miss leaves the table unchanged.
	GetByPrimaryKey()
	If RcdFound19 = 1 Then
		AddRowCompanycontact()
	End If
End Sub

''' <summary>
''' Used by the scan loop to add the row that was just filled from the reader.
''' </summary>
Private Sub LoadRowCompanycontact()
	AddRowCompanycontact()
End Sub

#End Region
#Region "Read DB Methods"
' read row methods
Private Sub ReadRowCompanycontact()
	' The mode follows the row state. It is passed to the Updating event and tested by the
	' concurrency check.
	Gx_mode = Deklarit.Utils.Mode.FromRowState(rowCompanyContact.RowState)
		
	If rowCompanyContact.RowState <> DataRowState.Deleted Then
		' Skipped for Deleted rows because ADO.NET throws when the current values of a deleted row
		' are read or written. Other rows have the date and time passed through
		' DateTimeUtil.ResetMillisecondsObject before they are saved.
		rowCompanyContact("CompanyContactAnotherCallDateTime") = DateTimeUtil.ResetMillisecondsObject(rowCompanyContact("CompanyContactAnotherCallDateTime"))
	End If
	' Modified and deleted rows keep their loaded values in the Original version, and these become
	' the snapshots that CheckOptimisticConcurrencyCompanycontact compares with the database. An
	' Added row has no Original version and would throw, so the Else branch takes its current
	' values.
	If rowCompanyContact.RowState <> DataRowState.Added Then
		m__CompanyContactSundayOriginal = rowCompanyContact("CompanyContactSunday", DataRowVersion.Original)
		m__CompanyContactMondayOriginal = rowCompanyContact("CompanyContactMonday", DataRowVersion.Original)
		m__CompanyContactTuesdayOriginal = rowCompanyContact("CompanyContactTuesday", DataRowVersion.Original)
		m__CompanyContactWednesdayOriginal = rowCompanyContact("CompanyContactWednesday", DataRowVersion.Original)
		m__CompanyContactThursdayOriginal = rowCompanyContact("CompanyContactThursday", DataRowVersion.Original)
		m__CompanyContactFridayOriginal = rowCompanyContact("CompanyContactFriday", DataRowVersion.Original)
		m__CompanyContactSaturdayOriginal = rowCompanyContact("CompanyContactSaturday", DataRowVersion.Original)
		m__CompanyContactCompletedOriginal = rowCompanyContact("CompanyContactCompleted", DataRowVersion.Original)
		m__CompanyContactInactiveOriginal = rowCompanyContact("CompanyContactInactive", DataRowVersion.Original)
		m__CompanyContactFirstNameOriginal = rowCompanyContact("CompanyContactFirstName", DataRowVersion.Original)
		m__CompanyContactLastNameOriginal = rowCompanyContact("CompanyContactLastName", DataRowVersion.Original)
		m__CompanyContactNoOriginal = rowCompanyContact("CompanyContactNo", DataRowVersion.Original)
		m__CompanyFaxNoOriginal = rowCompanyContact("CompanyFaxNo", DataRowVersion.Original)
		m__CompanyContactMobileOriginal = rowCompanyContact("CompanyContactMobile", DataRowVersion.Original)
		m__CompanyEmailOriginal = rowCompanyContact("CompanyEmail", DataRowVersion.Original)
		m__CompanyContactCallTimeOriginal = rowCompanyContact("CompanyContactCallTime", DataRowVersion.Original)
		m__CompanyContactAnotherCallDateTimeOriginal = rowCompanyContact("CompanyContactAnotherCallDateTime", DataRowVersion.Original)
		m__CompanyIDOriginal = rowCompanyContact("CompanyID", DataRowVersion.Original)
	Else
		m__CompanyContactSundayOriginal = rowCompanyContact("CompanyContactSunday")
		m__CompanyContactMondayOriginal = rowCompanyContact("CompanyContactMonday")
		m__CompanyContactTuesdayOriginal = rowCompanyContact("CompanyContactTuesday")
		m__CompanyContactWednesdayOriginal = rowCompanyContact("CompanyContactWednesday")
		m__CompanyContactThursdayOriginal = rowCompanyContact("CompanyContactThursday")
		m__CompanyContactFridayOriginal = rowCompanyContact("CompanyContactFriday")
		m__CompanyContactSaturdayOriginal = rowCompanyContact("CompanyContactSaturday")
		m__CompanyContactCompletedOriginal = rowCompanyContact("CompanyContactCompleted")
		m__CompanyContactInactiveOriginal = rowCompanyContact("CompanyContactInactive")
		m__CompanyContactFirstNameOriginal = rowCompanyContact("CompanyContactFirstName")
		m__CompanyContactLastNameOriginal = rowCompanyContact("CompanyContactLastName")
		m__CompanyContactNoOriginal = rowCompanyContact("CompanyContactNo")
		m__CompanyFaxNoOriginal = rowCompanyContact("CompanyFaxNo")
		m__CompanyContactMobileOriginal = rowCompanyContact("CompanyContactMobile")
		m__CompanyEmailOriginal = rowCompanyContact("CompanyEmail")
		m__CompanyContactCallTimeOriginal = rowCompanyContact("CompanyContactCallTime")
		m__CompanyContactAnotherCallDateTimeOriginal = rowCompanyContact("CompanyContactAnotherCallDateTime")
		m__CompanyIDOriginal = rowCompanyContact("CompanyID")
	End If
	' The field is replaced by the row that DataSetUtil.CloneOriginalDataRow returns, so Delete
	' binds the key and raises its events with that row instead of the deleted row, whose values
	' cannot be read.
	_Gxremove = rowCompanyContact.RowState = DataRowState.Deleted
	If (_Gxremove) Then
		rowCompanyContact = DirectCast(DataSetUtil.CloneOriginalDataRow(rowCompanyContact), CompanyContactDataSet.CompanyContactRow)
	End If
End Sub

''' <summary>
''' Runs after a write reports a foreign key error and checks whether the referenced Company exists.
''' A missing company raises CompanyForeignKeyNotFoundException; an existing one leads to the
''' generic ForeignKeyNotFoundException. Either way the method ends in an exception, which makes
''' Update roll back.
''' </summary>
Private Sub CheckIntegrityErrorsCompanycontact()
	Dim cmCompanyContact0 As ReadOnlyCommand
	Dim rdrCompanyContact0 As IDataReader
	Dim connCompanyContact0 As ReadOnlyConnection
	
	' Uses a separate read-only connection outside Update's transaction, and closes it on both
	' paths before throwing.
	connCompanyContact0 = dsDefault.GetReadOnlyConnection()
	cmCompanyContact0 = connCompanyContact0.GetCommand("SELECT [CompanyID] FROM [Company] (NOLOCK) WHERE [CompanyID] = @CompanyID ", False)
	If cmCompanyContact0.IDbCommand.Parameters.Count = 0 Then
		cmCompanyContact0.IDbCommand.Parameters.Add( _
		    New SqlParameter( _
		        "@CompanyID", _
		        SqlDbType.Int))
	End If
	cmCompanyContact0.SetParameter(0, rowCompanyContact("CompanyID"))
	rdrCompanyContact0 = cmCompanyContact0.FetchData()
	If Not cmCompanyContact0.HasMoreRows Then
		rdrCompanyContact0.Close
		dsDefault.CloseConnection(connCompanyContact0)
		Throw New CompanyForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Company"))
	End If
	rdrCompanyContact0.Close 
	dsDefault.CloseConnection(connCompanyContact0)
	Throw New ForeignKeyNotFoundException(resourceManager.GetString("refinterror"))
End Sub

''' <summary>
''' Reads one contact by the key held on rowCompanyContact and copies every column into that row,
''' setting RcdFound19 to 1, or to 0 when nothing matches. The local connDefault is a read-only
''' connection that hides the read-write field of the same name.
''' </summary>
Private Sub GetByPrimaryKey()
	Dim connDefault As ReadOnlyConnection
	Dim rdrCompanyContact As IDataReader
	Dim cmCompanyContact As ReadOnlyCommand

	connDefault = dsDefault.GetReadOnlyConnection()
	cmCompanyContact = connDefault.GetCommand("SELECT [CompanyContactID], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID] FROM [CompanyContact] (NOLOCK) WHERE [CompanyContactID] = @CompanyContactID ", False)
	If cmCompanyContact.IDbCommand.Parameters.Count = 0 Then
       		    cmCompanyContact.IDbCommand.Parameters.Add( _
       		        New SqlParameter( _
       		            "@CompanyContactID", _
       		            SqlDbType.Int))
       		End If
	cmCompanyContact.SetParameter(0, rowCompanyContact("CompanyContactID"))
	rdrCompanyContact = cmCompanyContact.FetchData()

	If cmCompanyContact.HasMoreRows Then
     		RcdFound19 = 1
     		' Ordinals follow the SELECT list: 0 is the key, 1 to 9 the Bit columns, 10 to 16 the
     		' strings, 17 the date and time and 18 CompanyID. Adding a column means shifting these
     		' ordinals here, in ScanLoadCompanycontact and in the concurrency check.
     		rowCompanyContact("CompanyContactID") = dsDefault.Db.GetInt32(rdrCompanyContact, 0)
	    	rowCompanyContact("CompanyContactSunday") = dsDefault.Db.GetBoolean(rdrCompanyContact, 1)
	    	rowCompanyContact("CompanyContactMonday") = dsDefault.Db.GetBoolean(rdrCompanyContact, 2)
	    	rowCompanyContact("CompanyContactTuesday") = dsDefault.Db.GetBoolean(rdrCompanyContact, 3)
	    	rowCompanyContact("CompanyContactWednesday") = dsDefault.Db.GetBoolean(rdrCompanyContact, 4)
	    	rowCompanyContact("CompanyContactThursday") = dsDefault.Db.GetBoolean(rdrCompanyContact, 5)
	    	rowCompanyContact("CompanyContactFriday") = dsDefault.Db.GetBoolean(rdrCompanyContact, 6)
	    	rowCompanyContact("CompanyContactSaturday") = dsDefault.Db.GetBoolean(rdrCompanyContact, 7)
	    	rowCompanyContact("CompanyContactCompleted") = dsDefault.Db.GetBoolean(rdrCompanyContact, 8)
	    	rowCompanyContact("CompanyContactInactive") = dsDefault.Db.GetBoolean(rdrCompanyContact, 9)
	    	rowCompanyContact("CompanyContactFirstName") = dsDefault.Db.GetString(rdrCompanyContact, 10)
	    	rowCompanyContact("CompanyContactLastName") = dsDefault.Db.GetString(rdrCompanyContact, 11)
	    	rowCompanyContact("CompanyContactNo") = dsDefault.Db.GetString(rdrCompanyContact, 12)
	    	rowCompanyContact("CompanyFaxNo") = dsDefault.Db.GetString(rdrCompanyContact, 13)
	    	rowCompanyContact("CompanyContactMobile") = dsDefault.Db.GetString(rdrCompanyContact, 14)
	    	rowCompanyContact("CompanyEmail") = dsDefault.Db.GetString(rdrCompanyContact, 15)
	    	rowCompanyContact("CompanyContactCallTime") = dsDefault.Db.GetString(rdrCompanyContact, 16)
	    	rowCompanyContact("CompanyContactAnotherCallDateTime") = dsDefault.Db.GetDateTime(rdrCompanyContact, 17)
	    	rowCompanyContact("CompanyID") = dsDefault.Db.GetInt32(rdrCompanyContact, 18)
      			sMode19 = Gx_mode
      			Gx_mode = StatementType.Select
      			Gx_mode = sMode19
     		Else
     			RcdFound19 = 0
	End If
	' The reader and connection are closed on both the hit and the miss path.
	rdrCompanyContact.Close()
	dsDefault.CloseConnection(connDefault)
End Sub

''' <summary>
''' When Gx_mode is not Insert, re-reads the stored row on the transaction's connection and compares
''' each column with its snapshot. A reported lock, a missing row or any differing column aborts the
''' write with an exception, which Update turns into a rollback of the whole batch.
''' </summary>
Private Sub CheckOptimisticConcurrencyCompanycontact()
	If Gx_mode <> StatementType.Insert Then

Dim rdrCompanyContact As IDataReader
Dim cmCompanyContact As ReadWriteCommand

' UPDLOCK holds an update lock on the row until the transaction ends, so no other writer can
' change it between this check and the statement that follows.
cmCompanyContact = connDefault.GetCommand("SELECT [CompanyContactID], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID] FROM [CompanyContact] (UPDLOCK) WHERE [CompanyContactID] = @CompanyContactID ", False)
If cmCompanyContact.IDbCommand.Parameters.Count = 0 Then
       	cmCompanyContact.IDbCommand.Parameters.Add( _
       	    New SqlParameter( _
       	        "@CompanyContactID", _
       	        SqlDbType.Int))
       End If
cmCompanyContact.SetParameter(0, rowCompanyContact("CompanyContactID"))
rdrCompanyContact = cmCompanyContact.FetchData()

If cmCompanyContact.Locked Then
	rdrCompanyContact.Close()
	Throw New CompanyContactDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "CompanyContact"))
End If
' The comparison is split into four blocks, and each block runs only while _Condition is still
' False.
_Condition = False
' OrElse matters here: when no row came back, Not hasMoreRows is True and no column is read from
' the empty reader.
If (Not(cmCompanyContact.hasMoreRows) OrElse _
(Not (m__CompanyContactSundayOriginal.Equals(dsDefault.Db.GetBoolean(rdrCompanyContact, 1))) OrElse _
Not (m__CompanyContactMondayOriginal.Equals(dsDefault.Db.GetBoolean(rdrCompanyContact, 2))) OrElse _
Not (m__CompanyContactTuesdayOriginal.Equals(dsDefault.Db.GetBoolean(rdrCompanyContact, 3))) OrElse _
Not (m__CompanyContactWednesdayOriginal.Equals(dsDefault.Db.GetBoolean(rdrCompanyContact, 4))) OrElse _
Not (m__CompanyContactThursdayOriginal.Equals(dsDefault.Db.GetBoolean(rdrCompanyContact, 5))))) Then 
	_Condition = True 
End If
If Not _Condition Then 
	If Not(m__CompanyContactFridayOriginal.Equals(dsDefault.Db.GetBoolean(rdrCompanyContact, 6))) OrElse _
Not (m__CompanyContactSaturdayOriginal.Equals(dsDefault.Db.GetBoolean(rdrCompanyContact, 7))) OrElse _
Not (m__CompanyContactCompletedOriginal.Equals(dsDefault.Db.GetBoolean(rdrCompanyContact, 8))) OrElse _
Not (m__CompanyContactInactiveOriginal.Equals(dsDefault.Db.GetBoolean(rdrCompanyContact, 9))) OrElse _
Not (StringUtil.ObjectStringEquals(m__CompanyContactFirstNameOriginal, dsDefault.Db.GetString(rdrCompanyContact, 10))) Then 
	_Condition = True 
End If
End If
If Not _Condition Then 
	If Not(StringUtil.ObjectStringEquals(m__CompanyContactLastNameOriginal, dsDefault.Db.GetString(rdrCompanyContact, 11))) OrElse _
Not (StringUtil.ObjectStringEquals(m__CompanyContactNoOriginal, dsDefault.Db.GetString(rdrCompanyContact, 12))) OrElse _
Not (StringUtil.ObjectStringEquals(m__CompanyFaxNoOriginal, dsDefault.Db.GetString(rdrCompanyContact, 13))) OrElse _
Not (StringUtil.ObjectStringEquals(m__CompanyContactMobileOriginal, dsDefault.Db.GetString(rdrCompanyContact, 14))) OrElse _
Not (StringUtil.ObjectStringEquals(m__CompanyEmailOriginal, dsDefault.Db.GetString(rdrCompanyContact, 15))) Then 
	_Condition = True 
End If
End If
If Not _Condition Then 
	If Not(StringUtil.ObjectStringEquals(m__CompanyContactCallTimeOriginal, dsDefault.Db.GetString(rdrCompanyContact, 16))) OrElse _
Not (DateTimeUtil.ObjectDateTimeEquals(m__CompanyContactAnotherCallDateTimeOriginal, dsDefault.Db.GetDateTime(rdrCompanyContact, 17))) OrElse _
Not (m__CompanyIDOriginal.Equals(dsDefault.Db.GetInt32(rdrCompanyContact, 18))) Then 
	_Condition = True 
End If
End If
' Any difference, for example another session setting CompanyContactCompleted after this row was
' loaded, throws CompanyContactDataChangedException before the write runs.
If _Condition Then
	rdrCompanyContact.Close()
	Throw New CompanyContactDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "CompanyContact"))
End If
rdrCompanyContact.Close()

	End If
End Sub

''' <summary>
''' Inserts every column except the key. The database generates the key, and SCOPE_IDENTITY in the
''' same batch returns it.
''' </summary>
Private Sub InsertCompanycontact()
	CheckOptimisticConcurrencyCompanycontact()
	' Raises CompanyContactUpdating before any SQL runs, inside the transaction, so an exception
	' from a handler rolls back the batch.
	AfterConfirmCompanycontact()

Dim rdrCompanyContact As IDataReader
Dim cmCompanyContact As ReadWriteCommand

' SCOPE_IDENTITY returns the identity produced in this scope, so an identity generated by a
' trigger on another table does not replace it.
cmCompanyContact = connDefault.GetCommand("INSERT INTO [CompanyContact] ([CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID]) VALUES (@CompanyContactSunday, @CompanyContactMonday, @CompanyContactTuesday, @CompanyContactWednesday, @CompanyContactThursday, @CompanyContactFriday, @CompanyContactSaturday, @CompanyContactCompleted, @CompanyContactInactive, @CompanyContactFirstName, @CompanyContactLastName, @CompanyContactNo, @CompanyFaxNo, @CompanyContactMobile, @CompanyEmail, @CompanyContactCallTime, @CompanyContactAnotherCallDateTime, @CompanyID); SELECT SCOPE_IDENTITY()", False)
' The order of the parameters added here must match the SetParameter indexes 0 to 17 below.
' VarChar sizes are 50 for the names and CompanyEmail, 15 for CompanyContactNo, CompanyFaxNo and
' CompanyContactMobile, and 10 for CompanyContactCallTime.
If cmCompanyContact.IDbCommand.Parameters.Count = 0 Then

       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactSunday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactMonday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactTuesday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactWednesday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactThursday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactFriday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactSaturday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactCompleted", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactInactive", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactFirstName", _
       	            SqlDbType.VarChar, _
			50))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactLastName", _
       	            SqlDbType.VarChar, _
			50))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactNo", _
       	            SqlDbType.VarChar, _
			15))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyFaxNo", _
       	            SqlDbType.VarChar, _
			15))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactMobile", _
       	            SqlDbType.VarChar, _
			15))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyEmail", _
       	            SqlDbType.VarChar, _
			50))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactCallTime", _
       	            SqlDbType.VarChar, _
			10))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactAnotherCallDateTime", _
       	            SqlDbType.DateTime))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyID", _
       	            SqlDbType.Int))
       	End If

' ForeignKeyError is tested after the statement runs, so this mask has to route foreign key
' failures there.
cmCompanyContact.ErrorMask = ErrorMask.ForeignKey
cmCompanyContact.SetParameter(0,  rowCompanyContact("CompanyContactSunday"))
cmCompanyContact.SetParameter(1,  rowCompanyContact("CompanyContactMonday"))
cmCompanyContact.SetParameter(2,  rowCompanyContact("CompanyContactTuesday"))
cmCompanyContact.SetParameter(3,  rowCompanyContact("CompanyContactWednesday"))
cmCompanyContact.SetParameter(4,  rowCompanyContact("CompanyContactThursday"))
cmCompanyContact.SetParameter(5,  rowCompanyContact("CompanyContactFriday"))
cmCompanyContact.SetParameter(6,  rowCompanyContact("CompanyContactSaturday"))
cmCompanyContact.SetParameter(7,  rowCompanyContact("CompanyContactCompleted"))
cmCompanyContact.SetParameter(8,  rowCompanyContact("CompanyContactInactive"))
cmCompanyContact.SetParameter(9,  rowCompanyContact("CompanyContactFirstName"))
cmCompanyContact.SetParameter(10,  rowCompanyContact("CompanyContactLastName"))
cmCompanyContact.SetParameter(11,  rowCompanyContact("CompanyContactNo"))
cmCompanyContact.SetParameter(12,  rowCompanyContact("CompanyFaxNo"))
cmCompanyContact.SetParameter(13,  rowCompanyContact("CompanyContactMobile"))
cmCompanyContact.SetParameter(14,  rowCompanyContact("CompanyEmail"))
cmCompanyContact.SetParameter(15,  rowCompanyContact("CompanyContactCallTime"))
cmCompanyContact.SetParameterDateTimeObject(16, rowCompanyContact("CompanyContactAnotherCallDateTime"))
cmCompanyContact.SetParameter(17,  rowCompanyContact("CompanyID"))

' The reader carries the SCOPE_IDENTITY result from the second statement in the batch.
rdrCompanyContact = cmCompanyContact.FetchData()
' The key is read only when the insert hit neither a foreign key nor a duplicate key error.
If Not (cmCompanyContact.ForeignKeyError OR cmCompanyContact.DupKey) Then
	' SCOPE_IDENTITY returns a decimal value, hence GetDecimal and Convert.ToInt32; a value of
	' 1042 becomes the Integer 1042 written back to the row's key.
	rowCompanyContact.CompanyContactID = Convert.ToInt32(rdrCompanyContact.GetDecimal(0))
End If
rdrCompanyContact.Close()

If cmCompanyContact.DupKey Then
End If
' Sends a foreign key failure to CheckIntegrityErrorsCompanycontact, which throws and so rolls
' back the whole Update.
If cmCompanyContact.ForeignKeyError Then
	CheckIntegrityErrorsCompanycontact()
End If

	' Updated fires after the statement, with the row now holding its generated key.
	OnCompanyContactUpdated(New CompanyContactEventArgs(rowCompanyContact, System.Data.StatementType.Insert))

	EndLevelCompanycontact()
End Sub

''' <summary>
''' Rewrites every non-key column by CompanyContactID, after the concurrency check has locked and
''' verified the row.
''' </summary>
Private Sub UpdateCompanycontact()
	CheckOptimisticConcurrencyCompanycontact()
	AfterConfirmCompanycontact()

Dim cmCompanyContact As ReadWriteCommand
cmCompanyContact = connDefault.GetCommand("UPDATE [CompanyContact] SET [CompanyContactSunday]=@CompanyContactSunday, [CompanyContactMonday]=@CompanyContactMonday, [CompanyContactTuesday]=@CompanyContactTuesday, [CompanyContactWednesday]=@CompanyContactWednesday, [CompanyContactThursday]=@CompanyContactThursday, [CompanyContactFriday]=@CompanyContactFriday, [CompanyContactSaturday]=@CompanyContactSaturday, [CompanyContactCompleted]=@CompanyContactCompleted, [CompanyContactInactive]=@CompanyContactInactive, [CompanyContactFirstName]=@CompanyContactFirstName, [CompanyContactLastName]=@CompanyContactLastName, [CompanyContactNo]=@CompanyContactNo, [CompanyFaxNo]=@CompanyFaxNo, [CompanyContactMobile]=@CompanyContactMobile, [CompanyEmail]=@CompanyEmail, [CompanyContactCallTime]=@CompanyContactCallTime, [CompanyContactAnotherCallDateTime]=@CompanyContactAnotherCallDateTime, [CompanyID]=@CompanyID  WHERE [CompanyContactID] = @CompanyContactID", False)
If cmCompanyContact.IDbCommand.Parameters.Count = 0 Then

       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactSunday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactMonday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactTuesday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactWednesday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactThursday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactFriday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactSaturday", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactCompleted", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactInactive", _
       	            SqlDbType.Bit))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactFirstName", _
       	            SqlDbType.VarChar, _
			50))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactLastName", _
       	            SqlDbType.VarChar, _
			50))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactNo", _
       	            SqlDbType.VarChar, _
			15))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyFaxNo", _
       	            SqlDbType.VarChar, _
			15))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactMobile", _
       	            SqlDbType.VarChar, _
			15))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyEmail", _
       	            SqlDbType.VarChar, _
			50))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactCallTime", _
       	            SqlDbType.VarChar, _
			10))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactAnotherCallDateTime", _
       	            SqlDbType.DateTime))
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyID", _
       	            SqlDbType.Int))

       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactID", _
       	            SqlDbType.Int))
       	End If

cmCompanyContact.ErrorMask = ErrorMask.ForeignKey
cmCompanyContact.SetParameter(0,  rowCompanyContact("CompanyContactSunday"))
cmCompanyContact.SetParameter(1,  rowCompanyContact("CompanyContactMonday"))
cmCompanyContact.SetParameter(2,  rowCompanyContact("CompanyContactTuesday"))
cmCompanyContact.SetParameter(3,  rowCompanyContact("CompanyContactWednesday"))
cmCompanyContact.SetParameter(4,  rowCompanyContact("CompanyContactThursday"))
cmCompanyContact.SetParameter(5,  rowCompanyContact("CompanyContactFriday"))
cmCompanyContact.SetParameter(6,  rowCompanyContact("CompanyContactSaturday"))
cmCompanyContact.SetParameter(7,  rowCompanyContact("CompanyContactCompleted"))
cmCompanyContact.SetParameter(8,  rowCompanyContact("CompanyContactInactive"))
cmCompanyContact.SetParameter(9,  rowCompanyContact("CompanyContactFirstName"))
cmCompanyContact.SetParameter(10,  rowCompanyContact("CompanyContactLastName"))
cmCompanyContact.SetParameter(11,  rowCompanyContact("CompanyContactNo"))
cmCompanyContact.SetParameter(12,  rowCompanyContact("CompanyFaxNo"))
cmCompanyContact.SetParameter(13,  rowCompanyContact("CompanyContactMobile"))
cmCompanyContact.SetParameter(14,  rowCompanyContact("CompanyEmail"))
cmCompanyContact.SetParameter(15,  rowCompanyContact("CompanyContactCallTime"))
cmCompanyContact.SetParameterDateTimeObject(16, rowCompanyContact("CompanyContactAnotherCallDateTime"))
cmCompanyContact.SetParameter(17,  rowCompanyContact("CompanyID"))

' The key goes in parameter 18, matching the @CompanyContactID added last above, and feeds the
' WHERE clause.
cmCompanyContact.SetParameter(18,  rowCompanyContact("CompanyContactID"))

' Runs the statement without a reader, since UPDATE returns no rows.
cmCompanyContact.ExecuteStmt()
	If cmCompanyContact.ForeignKeyError Then
		CheckIntegrityErrorsCompanycontact()
	End If

	OnCompanyContactUpdated(New CompanyContactEventArgs(rowCompanyContact, System.Data.StatementType.Update))

	EndLevelCompanycontact()
End Sub

''' <summary>
''' Deletes by key after the same concurrency check. Gx_mode is set to Delete first, so the check
''' runs and the Updating event reports a delete.
''' </summary>
Private Sub Delete()
	Gx_mode = StatementType.Delete
	CheckOptimisticConcurrencyCompanycontact()
	AfterConfirmCompanycontact()
Dim cmCompanyContact As ReadWriteCommand
cmCompanyContact = connDefault.GetCommand("DELETE FROM [CompanyContact]  WHERE [CompanyContactID] = @CompanyContactID", False)
If cmCompanyContact.IDbCommand.Parameters.Count = 0 Then
       	    cmCompanyContact.IDbCommand.Parameters.Add( _
       	        New SqlParameter( _
       	            "@CompanyContactID", _
       	            SqlDbType.Int))
       	End If

cmCompanyContact.ErrorMask = ErrorMask.ForeignKey
' Binds the key from the row that ReadRowCompanycontact placed in the field for deleted rows.
cmCompanyContact.SetParameter(0,  rowCompanyContact("CompanyContactID"))

cmCompanyContact.ExecuteStmt()
' A foreign key failure on delete is passed to CheckDeleteErrorsCompanycontact, which throws if a
' CallTransaction row still points at this contact.
If cmCompanyContact.ForeignKeyError Then
	CheckDeleteErrorsCompanycontact()
End If

	OnCompanyContactUpdated(New CompanyContactEventArgs(rowCompanyContact, System.Data.StatementType.Delete))

	' Acts on whichever row the field holds, which for deletes is the row ReadRowCompanycontact
	' substituted, not the row in the caller's table.
	rowCompanyContact.Delete

	sMode19 = Gx_mode
	Gx_mode = StatementType.Delete

	EndLevelCompanycontact()
	Gx_mode = sMode19
End Sub

''' <summary>
''' Looks for any CallTransaction row that references this contact and throws
''' CallTransactionInvalidDeleteException if one exists. If none is found it returns, and Delete
''' goes on to raise the Updated event.
''' </summary>
Private Sub CheckDeleteErrorsCompanycontact()
	Dim cmCompanyContact0 As ReadOnlyCommand
	Dim rdrCompanyContact0 As IDataReader
	Dim connCompanyContact0 As ReadOnlyConnection

	connCompanyContact0 = dsDefault.GetReadOnlyConnection()
	cmCompanyContact0 = connCompanyContact0.GetCommand("SELECT [CallTransactionID] FROM [CallTransaction] (NOLOCK) WHERE [CompanyContactID] = @CompanyContactID ", False)
	If cmCompanyContact0.IDbCommand.Parameters.Count = 0 Then
		cmCompanyContact0.IDbCommand.Parameters.Add( _
		    New SqlParameter( _
		        "@CompanyContactID", _
		        SqlDbType.Int))
	End If
	cmCompanyContact0.SetParameter(0, rowCompanyContact("CompanyContactID"))
	rdrCompanyContact0 = cmCompanyContact0.FetchData()
	If cmCompanyContact0.HasMoreRows Then
		rdrCompanyContact0.Close
		dsDefault.CloseConnection(connCompanyContact0)
		Throw New CallTransactionInvalidDeleteException(String.Format(resourceManager.GetString("del"), "CallTransaction"))
	End If
	rdrCompanyContact0.Close 
	dsDefault.CloseConnection(connCompanyContact0)
End Sub

Private Sub EndLevelCompanycontact()
	If Gx_mode <> StatementType.Insert Then

	End If
End Sub

''' <summary>
''' Opens a scan over one company's contacts and leaves the reader open in CompanyContactSelect5 for
''' ScanNextCompanycontact. ScanEndCompanycontact must close the reader afterwards.
''' </summary>
Private Sub ScanByCompanyID(ByVal startRow As Integer, ByVal maxRows As Integer)
	connCompanyContactSelect5 = dsDefault.GetReadOnlyConnection()

	' There are three SQL shapes. A negative maxRows reads every row. startRow 0 uses TOP maxRows,
	' so maxRows 0 loads nothing. Otherwise a nested query takes the TOP maxRows keys not among
	' the first startRow keys; startRow 20 and maxRows 10 exclude the 20 lowest keys and keep the
	' next 10. Only the two integers are concatenated into the text, while CompanyID is bound as
	' @CompanyID.
	If maxRows >= 0 Then ' If we can get all rows, then don't bother with TOP n.
		If startRow = 0 Then
		' TOP is faster than ROWCOUNT for retrieving top rows
	        scmdbuf =  "SELECT TOP " + maxRows.ToString() + "  [CompanyContactID], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID] FROM [CompanyContact] (NOLOCK) WHERE [CompanyID] = @CompanyID ORDER BY [CompanyContactID]"
		Else
		' Complex paging requirement.  Currently we only support views with a single primary key.
		' Experimental SQL Server-specific technique for complex paging
	        scmdbuf = "SELECT [CompanyContactID], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID] FROM [CompanyContact] (NOLOCK) WHERE [CompanyContactID] IN ( SELECT TOP " + maxRows.ToString() + " [CompanyContactID]  FROM [CompanyContact] (NOLOCK) WHERE [CompanyID] = @CompanyID AND [CompanyContactID] NOT IN ( SELECT TOP " + startRow.ToString() + " [CompanyContactID]  FROM [CompanyContact] (NOLOCK) WHERE [CompanyID] = @CompanyID ORDER BY [CompanyContactID]) ORDER BY [CompanyContactID]) ORDER BY [CompanyContactID]"
		End If
	Else
	        scmdbuf = "SELECT [CompanyContactID], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID] FROM [CompanyContact] (NOLOCK) WHERE [CompanyID] = @CompanyID ORDER BY [CompanyContactID] "
	End If
	cmCompanyContactSelect5 = connCompanyContactSelect5.GetCommand(scmdbuf, False)
	If cmCompanyContactSelect5.IDbCommand.Parameters.Count = 0 Then
		cmCompanyContactSelect5.IDbCommand.Parameters.Add( _
		    New SqlParameter( _
		        "@CompanyID", _
		        SqlDbType.Int))
	End If	
	' The CompanyID comes from the row the caller prepared before the scan.
	cmCompanyContactSelect5.SetParameter(0, rowCompanyContact("CompanyID"))
	CompanyContactSelect5 = cmCompanyContactSelect5.FetchData()

       ' Reset so that ScanLoadCompanycontact raises the flag to 1 only if a first row exists.
       RcdFound19 = 0
       ScanLoadCompanycontact()

End Sub

''' <summary>
''' Same as ScanByCompanyID, without the CompanyID filter or parameter; the whole-table loads use
''' it.
''' </summary>
Private Sub ScanStartCompanycontact(ByVal startRow As Integer, ByVal maxRows As Integer)
	connCompanyContactSelect5 = dsDefault.GetReadOnlyConnection()

	If maxRows >= 0 Then ' If we can get all rows, then don't bother with TOP n.
		If startRow = 0 Then
		' TOP is faster than ROWCOUNT for retrieving top rows
	        scmdbuf =  "SELECT TOP " + maxRows.ToString() + "  [CompanyContactID], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID] FROM [CompanyContact] (NOLOCK) ORDER BY [CompanyContactID]"
		Else
		' Complex paging requirement.  Currently we only support views with a single primary key.
		' Experimental SQL Server-specific technique for complex paging
	        scmdbuf = "SELECT [CompanyContactID], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID] FROM [CompanyContact] (NOLOCK) WHERE [CompanyContactID] IN ( SELECT TOP " + maxRows.ToString() + " [CompanyContactID]  FROM [CompanyContact] (NOLOCK) WHERE [CompanyContactID] NOT IN ( SELECT TOP " + startRow.ToString() + " [CompanyContactID]  FROM [CompanyContact] (NOLOCK) ORDER BY [CompanyContactID]) ORDER BY [CompanyContactID]) ORDER BY [CompanyContactID]"
		End If
	Else
	        scmdbuf = "SELECT [CompanyContactID], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID] FROM [CompanyContact] (NOLOCK) ORDER BY [CompanyContactID] "
	End If
	cmCompanyContactSelect5 = connCompanyContactSelect5.GetCommand(scmdbuf, False)
	CompanyContactSelect5 = cmCompanyContactSelect5.FetchData()
       RcdFound19 = 0
       ScanLoadCompanycontact()

End Sub

''' <summary>
''' Advances the open reader, records the result in HasMoreRows and loads the next row into the
''' working row. At the end of data RcdFound19 stays at 0, which ends the load loop.
''' </summary>
Private Sub ScanNextCompanycontact()
	cmCompanyContactSelect5.HasMoreRows = CompanyContactSelect5.Read()
       RcdFound19 = 0
       ScanLoadCompanycontact()
End Sub

''' <summary>
''' Copies the current reader row into rowCompanyContact, using the same ordinals as
''' GetByPrimaryKey. When no row is present, it leaves both the row and RcdFound19 as they were.
''' </summary>
Private Sub ScanLoadCompanycontact()
	Gx_mode = StatementType.Select
	If cmCompanyContactSelect5.HasMoreRows Then
      		RcdFound19 = 1
         rowCompanyContact("CompanyContactID") = dsDefault.Db.GetInt32( _
	       CompanyContactSelect5, 0)
         rowCompanyContact("CompanyContactSunday") = dsDefault.Db.GetBoolean( _
	       CompanyContactSelect5, 1)
         rowCompanyContact("CompanyContactMonday") = dsDefault.Db.GetBoolean( _
	       CompanyContactSelect5, 2)
         rowCompanyContact("CompanyContactTuesday") = dsDefault.Db.GetBoolean( _
	       CompanyContactSelect5, 3)
         rowCompanyContact("CompanyContactWednesday") = dsDefault.Db.GetBoolean( _
	       CompanyContactSelect5, 4)
         rowCompanyContact("CompanyContactThursday") = dsDefault.Db.GetBoolean( _
	       CompanyContactSelect5, 5)
         rowCompanyContact("CompanyContactFriday") = dsDefault.Db.GetBoolean( _
	       CompanyContactSelect5, 6)
         rowCompanyContact("CompanyContactSaturday") = dsDefault.Db.GetBoolean( _
	       CompanyContactSelect5, 7)
         rowCompanyContact("CompanyContactCompleted") = dsDefault.Db.GetBoolean( _
	       CompanyContactSelect5, 8)
         rowCompanyContact("CompanyContactInactive") = dsDefault.Db.GetBoolean( _
	       CompanyContactSelect5, 9)
         rowCompanyContact("CompanyContactFirstName") = dsDefault.Db.GetString( _
	       CompanyContactSelect5, 10)
         rowCompanyContact("CompanyContactLastName") = dsDefault.Db.GetString( _
	       CompanyContactSelect5, 11)
         rowCompanyContact("CompanyContactNo") = dsDefault.Db.GetString( _
	       CompanyContactSelect5, 12)
         rowCompanyContact("CompanyFaxNo") = dsDefault.Db.GetString( _
	       CompanyContactSelect5, 13)
         rowCompanyContact("CompanyContactMobile") = dsDefault.Db.GetString( _
	       CompanyContactSelect5, 14)
         rowCompanyContact("CompanyEmail") = dsDefault.Db.GetString( _
	       CompanyContactSelect5, 15)
         rowCompanyContact("CompanyContactCallTime") = dsDefault.Db.GetString( _
	       CompanyContactSelect5, 16)
         rowCompanyContact("CompanyContactAnotherCallDateTime") = dsDefault.Db.GetDateTime( _
	       CompanyContactSelect5, 17)
         rowCompanyContact("CompanyID") = dsDefault.Db.GetInt32( _
	       CompanyContactSelect5, 18)
	End If

End Sub

''' <summary>
''' Closes the scan reader and its connection. LoadDataCompanycontact calls it even when no row was
''' found.
''' </summary>
Private Sub ScanEndCompanycontact()
	CompanyContactSelect5.Close
	dsDefault.CloseConnection(connCompanyContactSelect5)
End Sub


''' <summary>
''' Passes the working row and the current Gx_mode to the Updating event. Insert, update and delete
''' each call it just before their statement.
''' </summary>
Private Sub AfterConfirmCompanycontact()
	OnCompanyContactUpdating(New CompanyContactEventArgs(rowCompanyContact, Gx_mode))
End Sub

''' <summary>
''' A new detached row from the typed table; it joins the table only through AddRowCompanycontact.
''' </summary>
Private Sub CreateNewRowCompanycontact()
	rowCompanyContact = CompanyContactSet.CompanyContact.NewCompanyContactRow()
End Sub

''' <summary>
''' Whole-table load: starts with an empty working row, opens the scan and hands over to the shared
''' loop.
''' </summary>
Private Sub LoadChildCompanycontact(ByVal startRow as Integer, ByVal maxRows as Integer)
	CreateNewRowCompanycontact()
	ScanStartCompanycontact(startRow, maxRows)
	LoadDataCompanycontact(maxRows)
End Sub

''' <summary>
''' Shared loop for every multi-row load. While data is loading, BeginLoadData suspends
''' notifications, index upkeep and constraints. Each pass adds the filled row, makes a fresh one
''' and reads the next, stopping at the end of data or when rowsLoaded reaches maxRows. With maxRows
''' 2 and five rows available, it adds two rows and stops.
''' </summary>
Private Sub LoadDataCompanycontact(ByVal maxRows as Integer)
	CompanyContactSet.CompanyContact.BeginLoadData()
	Dim rowsLoaded as integer = 0
	If RcdFound19 <> 0 Then
		ScanLoadCompanycontact()
		Do While RcdFound19 <> 0 AndAlso rowsLoaded <> maxRows
			rowsLoaded = rowsLoaded + 1
			LoadRowCompanycontact()
			CreateNewRowCompanycontact()
      			ScanNextCompanycontact()
		Loop
	End If
	ScanEndCompanycontact()
	' EndLoadData turns constraints back on and throws if the loaded rows break them.
	CompanyContactSet.CompanyContact.EndLoadData()
End Sub


''' <summary>
''' Company-filtered load. Unlike LoadChildCompanycontact it creates no row first, so the row
''' already holding the CompanyID receives the first read.
''' </summary>
Private Sub LoadByCompanyID(ByVal startRow as Integer, ByVal maxRows as Integer)
	ScanByCompanyID(startRow, maxRows)
	LoadDataCompanycontact(maxRows)
End Sub


''' <summary>
''' Adds the working row to the typed table. The caller then has to put a new row in the field
''' before the next read, as the load loop does.
''' </summary>
Private Sub AddRowCompanycontact()
   	CompanyContactSet.CompanyContact.AddCompanyContactRow(rowCompanyContact)
End Sub

#End Region
#Region "Class Event Methods"
' Data Events
Public Class CompanyContactEventArgs
	Inherits EventArgs

	' members
	Public _statementType As StatementType
	Public _dataRow As CompanyContactDataSet.CompanyContactRow

	' constructor
	Public Sub New(ByVal row As CompanyContactDataSet.CompanyContactRow, ByVal statementType As StatementType)
		Me._dataRow = row
		Me._statementType = statementType
	End Sub

	' properties
	Public ReadOnly Property StatementType() As StatementType
		Get
			Return Me._statementType
		End Get
	End Property

	''' <summary>
	''' Settable, but after raising an event the adapter keeps using its own field, so a handler
	''' that replaces Row does not change what gets written.
	''' </summary>
	Public Property Row() As CompanyContactDataSet.CompanyContactRow
		Get
			Return Me._dataRow
		End Get
		Set
			Me._dataRow = value
		End Set
	End Property
End Class

''' <summary>
''' Thrown by the key Fill when no contact has the requested id. The serialization constructor lets
''' the exception be rebuilt after it crosses an application domain boundary.
''' </summary>
<Serializable()> _
Public Class CompanyContactNotFoundException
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
''' Thrown after a foreign key error on insert or update when the referenced Company row is not
''' found.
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
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
End Class

''' <summary>
''' Thrown when a foreign key error occurred although the Company row was found. It has the same
''' simple name as its base type, which is qualified to tell them apart.
''' </summary>
<Serializable()> _
Public Class ForeignKeyNotFoundException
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
''' Thrown when the UPDLOCK read in the concurrency check reports the row as locked.
''' </summary>
<Serializable()> _
Public Class CompanyContactDataLockedException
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
''' Thrown when the stored row is gone or differs from the values the row was loaded with.
''' </summary>
<Serializable()> _
Public Class CompanyContactDataChangedException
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
''' Thrown on delete while CallTransaction rows still reference the contact.
''' </summary>
<Serializable()> _
Public Class CallTransactionInvalidDeleteException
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

' Data Events
Public Event CompanyContactUpdated As CompanyContactUpdateEventHandler
''' <summary>
''' Both events share this delegate, and handlers receive the adapter as the sender.
''' </summary>
Public Delegate Sub CompanyContactUpdateEventHandler(sender As Object, e As CompanyContactEventArgs)
''' <summary>
''' Raised after each insert, update or delete statement, while the transaction is still open.
''' </summary>
Private Sub OnCompanyContactUpdated(e as CompanyContactEventArgs)
	RaiseEvent CompanyContactUpdated( me, e )
End Sub


Public Event CompanyContactUpdating As CompanyContactUpdateEventHandler
''' <summary>
''' Raised before each write statement, from AfterConfirmCompanycontact.
''' </summary>
Private Sub OnCompanyContactUpdating(e as CompanyContactEventArgs)
	RaiseEvent CompanyContactUpdating( me, e )
End Sub

#End Region
#Region "IDispose"
' dispose method
Protected Sub Cleanup()
	' Disposes the DataStore created by InitializeMembers. Every public operation reaches it
	' through a Finally or error path, so a new store is made before the next operation.
	dsDefault.Dispose()
End Sub

#End Region
#Region "Class Constructor / Destructor"
' constructors
Private Sub Initialize()
	resourceManager = Deklarit.Utils.ResourceManager.Instance

       ' start standard initialisation
       RcdFound19 = 0
       _Gxremove = False

	    ' Each snapshot starts as a distinct new Object, which Equals no database value, until
	    ' ReadRowCompanycontact replaces it.
	    m__CompanyContactSundayOriginal = New Object()
	    m__CompanyContactMondayOriginal = New Object()
	    m__CompanyContactTuesdayOriginal = New Object()
	    m__CompanyContactWednesdayOriginal = New Object()
	    m__CompanyContactThursdayOriginal = New Object()
	    m__CompanyContactFridayOriginal = New Object()
	    m__CompanyContactSaturdayOriginal = New Object()
	    m__CompanyContactCompletedOriginal = New Object()
	    m__CompanyContactInactiveOriginal = New Object()
	    m__CompanyContactFirstNameOriginal = New Object()
	    m__CompanyContactLastNameOriginal = New Object()
	    m__CompanyContactNoOriginal = New Object()
	    m__CompanyFaxNoOriginal = New Object()
	    m__CompanyContactMobileOriginal = New Object()
	    m__CompanyEmailOriginal = New Object()
	    m__CompanyContactCallTimeOriginal = New Object()
	    m__CompanyContactAnotherCallDateTimeOriginal = New Object()
	    m__CompanyIDOriginal = New Object()

	    _Condition = False
	    scmdbuf = ""

	' An explicitly set transaction with a live connection is kept. Otherwise the value stored in
	' the thread's named data slot is taken, which is Nothing when nothing was stored there.
	If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
		Transaction = DirectCast(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
	End If

End Sub

#End Region
#Region "Program Variables"
       ' program variables
       Private _Gxremove As Boolean
       ''' <summary>
       ''' Set when any column checked in CheckOptimisticConcurrencyCompanycontact differs from its
       ''' snapshot, or when the stored row is missing.
       ''' </summary>
       Private _Condition As Boolean

       ''' <summary>
       ''' 1 when the last read produced a row, 0 otherwise. It drives the result of
       ''' FillByCompanyContactID and ends the scan loop.
       ''' </summary>
       Private RcdFound19 As Short
       Dim sMode19 As StatementType
	''' <summary>
	''' Per-row snapshots of the original values, taken by ReadRowCompanycontact and compared in
	''' CheckOptimisticConcurrencyCompanycontact.
	''' </summary>
	Private m__CompanyContactSundayOriginal As Object
	Private m__CompanyContactMondayOriginal As Object
	Private m__CompanyContactTuesdayOriginal As Object
	Private m__CompanyContactWednesdayOriginal As Object
	Private m__CompanyContactThursdayOriginal As Object
	Private m__CompanyContactFridayOriginal As Object
	Private m__CompanyContactSaturdayOriginal As Object
	Private m__CompanyContactCompletedOriginal As Object
	Private m__CompanyContactInactiveOriginal As Object
	Private m__CompanyContactFirstNameOriginal As Object
	Private m__CompanyContactLastNameOriginal As Object
	Private m__CompanyContactNoOriginal As Object
	Private m__CompanyFaxNoOriginal As Object
	Private m__CompanyContactMobileOriginal As Object
	Private m__CompanyEmailOriginal As Object
	Private m__CompanyContactCallTimeOriginal As Object
	Private m__CompanyContactAnotherCallDateTimeOriginal As Object
	Private m__CompanyIDOriginal As Object

    ''' <summary>
    ''' SQL text the scan methods build for the chosen paging shape.
    ''' </summary>
    Dim scmdbuf As String 
    
    ''' <summary>
    ''' Created for each operation by InitializeMembers and disposed by Cleanup.
    ''' </summary>
    Private dsDefault As DataStore 
    Private resourceManager As System.Resources.ResourceManager
   Private connCompanyContactSelect1 As ReadOnlyConnection
   Private cmCompanyContactSelect1 As ReadOnlyCommand 
   Private CompanyContactSelect1 As IDataReader
   Private connCompanyContactSelect2 As ReadOnlyConnection
   Private cmCompanyContactSelect2 As ReadOnlyCommand 
   Private CompanyContactSelect2 As IDataReader
   ''' <summary>
   ''' Opened by Update and used by every write and concurrency command, so they all share its
   ''' transaction.
   ''' </summary>
   Private connDefault As ReadWriteConnection
   Private connCompanyContactSelect5 As ReadOnlyConnection
   Private cmCompanyContactSelect5 As ReadOnlyCommand 
   ''' <summary>
   ''' Open scan reader shared by ScanByCompanyID or ScanStartCompanycontact, ScanNextCompanycontact
   ''' and ScanEndCompanycontact.
   ''' </summary>
   Private CompanyContactSelect5 As IDataReader

   ''' <summary>
   ''' Current statement kind: taken from the row state, set to Select by scans and to Delete by
   ''' Delete.
   ''' </summary>
   Private Gx_mode As StatementType 
#End Region
#Region " Parameter Properties "
#End Region
End Class
