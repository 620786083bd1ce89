' Loads delivery-detail report rows for one vehicle car plate and one delivery date into the
' DeliveryDetails table of a typed dataset. The rows come from SQL Server, joining
' DeliveryDetails, Orders, Company, Suburb, State, Delivery and Vehicle. Each Fill and FillPage
' overload funnels into the form taking (dataSet, strCarPlate, dtDeliveryDate): it resets per-call
' state in Initialize, stores the query arguments, rebuilds the ORDER BY text from Order, runs
' executePrivate and then calls Cleanup. Filter, Order and Transaction are instance state that
' carry over from call to call. GetRecordCount runs a COUNT over the same joins and filter. Update
' throws, so the adapter only reads.
Imports Deklarit.Data
Imports Deklarit.Utils
Public Class DeliveryDetailsRptViewDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter, IDeliveryDetailsRptViewDataAdapter
#Region "Class Attribute Collection Declaration"
	  ''' <summary>
	  ''' Target dataset for the current fill, assigned by each Fill or FillPage before
	  ''' executePrivate runs; AddRowDeliverydetails writes into its DeliveryDetails table.
	  ''' </summary>
	  Private DeliveryDetailsRptViewSet As DeliveryDetailsRptViewDataSet
	  Private daCurrentTransaction As IDbTransaction
	  ''' <summary>
	  ''' Filter text as the caller set it; filterString below holds the form returned by
	  ''' QueryHelper.AddFilterString, which is spliced into both SQL statements.
	  ''' </summary>
	  Private filterCondition As String
	  Private filterString As String
	  Private filterStringCond As String
	  ''' <summary>
	  ''' ORDER BY text appended to the fill query; it is rebuilt from orderArray at the start of
	  ''' every Fill and FillPage, so edits to the Order list take effect on the next call.
	  ''' </summary>
	  Private orderString As String
	  Private orderArray As ArrayList
         ''' <summary>
         ''' Parameters handed out by GetFillParameters; the dataset-only Fill and FillPage read
         ''' their values back from here as car plate (index 0) and delivery date (index 1).
         ''' </summary>
         Private fillDataParameters As SqlClient.SqlParameter()
Private rowDeliveryDetails As DeliveryDetailsRptViewDataSet.DeliveryDetailsRow
       Private m_DeliveryPriority As Short
       Private m_RecordCount As Integer
       Private m_DeliveryID As Int32
       Private m_OrderID As Int32
       Private m_OrderCartonCount As Int32
       Private m_OrderHookCount As Int32
       Private m_VehicleID As Int32
       Private m_CompanyID As Int32
       Private m_SuburbID As Int32
       Private m_StateID As Int32
       ''' <summary>
       ''' SQL text built by executePrivate for the current fill.
       ''' </summary>
       Private scmdbuf As String
Private AV9dtDeliv As System.DateTime
Private m_DeliveryDate As System.DateTime
''' <summary>
''' Null flags, one per column read. Each is set by the read call that goes with it and decides
''' whether the dataset row gets DBNull or the matching m_ value.
''' </summary>
Private m__DeliveryIDIsNull As Boolean
Private m__DeliveryDateIsNull As Boolean
Private m__CarPlateIsNull As Boolean
Private m__DeliveryPriorityIsNull As Boolean
Private m__DeliveryInstructionsIsNull As Boolean
Private m__OrderIDIsNull As Boolean
Private m__OrderAccountIDIsNull As Boolean
Private m__OrderCartonCountIsNull As Boolean
Private m__OrderHookCountIsNull As Boolean
Private m__OrderNoIsNull As Boolean
Private m__OrderInstructionsIsNull As Boolean
Private m__OrderNoteIsNull As Boolean
Private m__CompanyNameIsNull As Boolean
Private m__CompanyCreditDaysIsNull As Boolean
Private m__CompanyAddressIsNull As Boolean
Private m__SuburbNameIsNull As Boolean
Private m__StateNameIsNull As Boolean
Private m__SuburbPostcodeIsNull As Boolean
Private m__VehicleIDIsNull As Boolean
Private m__CompanyIDIsNull As Boolean
Private m__SuburbIDIsNull As Boolean
Private m__StateIDIsNull As Boolean
Private AV8strCarP As String
  Private m_CarPlate As String
  Private m_DeliveryInstructions As String
  Private m_OrderAccountID As String
  Private m_OrderNo As String
  Private m_OrderInstructions As String
  Private m_OrderNote As String
  Private m_CompanyName As String
  Private m_CompanyCreditDays As String
  Private m_CompanyAddress As String
  Private m_SuburbName As String
  Private m_StateName As String
  Private m_SuburbPostcode As String
	''' <summary>
	''' Replaced with a new DataStore by Cleanup after every fill, so each query starts on a fresh
	''' store.
	''' </summary>
	Private dsDefault As DataStore = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
	  Private resourceManager As System.Resources.ResourceManager
	  ''' <summary>
	  ''' Connection, command and reader used only by GetInternalRecordCount; the Select2 set below
	  ''' belongs to executePrivate.
	  ''' </summary>
	  Private connDeliveryDetailsSelect1 As ReadOnlyConnection
	  Private cmDeliveryDetailsSelect1 As ReadOnlyCommand
	  Private DeliveryDetailsSelect1 As IDataReader
	  Private connDeliveryDetailsSelect2 As ReadOnlyConnection
	  Private cmDeliveryDetailsSelect2 As ReadOnlyCommand
	  Private DeliveryDetailsSelect2 As IDataReader
	''' <summary>
	''' Member order matches attributeNames position for position; the numeric value of each member
	''' is used as an index into that array.
	''' </summary>
	Public Enum Attribute
		DeliveryID
		DeliveryDate
		CarPlate
		DeliveryPriority
		DeliveryInstructions
		OrderID
		OrderAccountID
		OrderCartonCount
		OrderHookCount
		OrderNo
		OrderInstructions
		OrderNote
		CompanyName
		CompanyCreditDays
		CompanyAddress
		SuburbName
		StateName
		SuburbPostcode
	End Enum
	''' <summary>
	''' One ORDER BY entry. The column text is looked up once in the constructor, so it reflects
	''' attributeNames at the time the entry is created.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String
		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub
		Public Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub
	End Class
	''' <summary>
	''' Qualified column for each Attribute member, using the table aliases of the SELECT (T1
	''' DeliveryDetails, T2 Orders, T3 Company, T4 Suburb, T5 State, T6 Delivery, T7 Vehicle). A new
	''' Attribute member needs a string at the same position, or the lookup indexes past the end or
	''' picks the wrong column.
	''' </summary>
	Private Shared attributeNames() As String = New String() { _
			"T1.[DeliveryID]", _
			"T6.[DeliveryDate]", _
			"T7.[CarPlate]", _
			"T1.[DeliveryPriority]", _
			"T1.[DeliveryInstructions]", _
			"T1.[OrderID]", _
			"T2.[OrderAccountID]", _
			"T2.[OrderCartonCount]", _
			"T2.[OrderHookCount]", _
			"T2.[OrderNo]", _
			"T2.[OrderInstructions]", _
			"T2.[OrderNote]", _
			"T3.[CompanyName]", _
			"T3.[CompanyCreditDays]", _
			"T3.[CompanyAddress]", _
			"T4.[SuburbName]", _
			"T5.[StateName]", _
			"T4.[SuburbPostcode]" _
			}

#End Region 'Class Attribute Collection Declaration
	  '****************************************************************************
'*
'* Class Constructors. Configure default DataStore and prepare ORDER BY array
'*
Public Sub New()
' Starts with an empty Order list, so orderString is "" and the query runs unordered until entries
' are added.
Me.Init_order_Deliverydetails()
Me.orderString = GetOrderString(Me.Order)
End Sub
	#Region "*** IDataAdapter and IDeliveryDetailsRptViewDataAdapter Common Properties ***"

	  ''' <summary>
	  ''' When set, executePrivate runs the fill on this transaction's connection; GetRecordCount
	  ''' ignores it.
	  ''' </summary>
	  Public Property Transaction() As IDbTransaction
		  Get
			  Return daCurrentTransaction
		  End Get
		  Set(ByVal Value As IDbTransaction)
			  daCurrentTransaction = Value
		  End Set
	  End Property
	  '****************************************************************************
'*
'* IDeliveryDetailsRptViewDataAdapter Order Property
'* Used to exclusively order the Select "Order by"
'*
Public Property Order() As ArrayList
Get
Return Me.orderArray
End Get
Set(ByVal Value As ArrayList)
	' Setting Nothing makes the next Fill or FillPage throw from GetOrderString, because
	' ListOrder.Count is read on a null list.
	Me.orderArray = Value
	End Set
End Property
''' <summary>
''' Builds the ORDER BY clause: the first entry is prefixed with " ORDER BY " and the rest with ",
''' ", and descending entries get " DESC". Example: DeliveryID ascending then CompanyName descending
''' gives " ORDER BY  T1.[DeliveryID],  T3.[CompanyName] DESC"; an empty list gives "".
''' </summary>
Public Shared Function GetOrderString(ByVal ListOrder As arrayList) As String
Dim orderString As String = ""
Dim listString As String = ""
If ListOrder.Count > 0 Then
	listString = " ORDER BY "
End If
 Dim attr As OrderAttribute
' Every element must be an OrderAttribute, or the implicit cast in the loop throws.
For Each attr In ListOrder
	If attr.OrderAttributeAscending Then
		orderString = orderString & listString & " " & attr.OrderAttributeString
	Else
		orderString = orderString & listString & " " & attr.OrderAttributeString & " DESC"
	End If
	listString = ", "
Next attr
Return orderString
End Function

#End Region
#Region "***** IDataAdapter Methods and Properties *****"
	  ''' <summary>
	  ''' Always reports Passthrough; assignments are ignored.
	  ''' </summary>
	  Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
		  Get
			  Return System.Data.MissingMappingAction.Passthrough
		  End Get
		  Set(ByVal Value As MissingMappingAction)
		  End Set
	  End Property

	  ''' <summary>
	  ''' Always reports Ignore; assignments are ignored.
	  ''' </summary>
	  Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
		  Get
			  Return System.Data.MissingSchemaAction.Ignore
		  End Get
		  Set(ByVal Value As MissingSchemaAction)
		  End Set
	  End Property

	  ''' <summary>
	  ''' Returns a new empty collection on each read, so mappings added to it are not kept.
	  ''' </summary>
	  Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
		  Get
			  Dim ret As New System.Data.Common.DataTableMappingCollection
			  Return ret
		  End Get
	  End Property

	  ''' <summary>
	  ''' Returns the tables already in the dataset without changing it; schemaType is not used. A
	  ''' dataset with no tables yields an empty array.
	  ''' </summary>
	  Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
		  ' make room for the current tables
		  Dim schemaTables(dataSet.Tables.Count - 1) As DataTable
		  ' copy the current tables into the new table array
		  dataSet.Tables.CopyTo(schemaTables, 0)
		  Return schemaTables

	  End Function

	  Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
		  ' Not applicable for the DeliveryDetailsRptView table
		  Throw New InvalidOperationException
	  End Function

	  ''' <summary>
	  ''' Created once with no values set. Before the dataset-only Fill or FillPage is called, both
	  ''' Values must be assigned, and the second must be text that Date.Parse accepts.
	  ''' </summary>
	  Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
		  If fillDataParameters Is Nothing Then
                              Dim resultParameterA As New SqlClient.SqlParameter("strCarPlate", SqlDbType.VarChar)
               Dim resultParameterB As New SqlClient.SqlParameter("dtDeliveryDate", SqlDbType.DateTime)
			  fillDataParameters = New SqlClient.SqlParameter() {resultParameterA, resultParameterB}
		  End If
		  Return fillDataParameters
	  End Function

	  ''' <summary>
	  ''' Returns 0 rather than the number of rows loaded.
	  ''' </summary>
	  Public Overridable Function Fill(ByVal dataSet As DeliveryDetailsRptViewDataSet, ByVal strCarPlate As String, ByVal dtDeliveryDate As Date) As Integer Implements IDeliveryDetailsRptViewDataAdapter.Fill
		  DeliveryDetailsRptViewSet = dataSet
		  Initialize()
            AV8strCarP = strCarPlate
               ' The query matches DeliveryDate by equality, so what is bound is the value after
               ' DateTimeUtil.ResetTime, not the raw argument.
               AV9dtDeliv = Deklarit.Utils.DateTimeUtil.ResetTime(dtDeliveryDate)
orderString = GetOrderString(Me.Order)
		  Try
			  ' Start row 0 with maxRows -1 means no TOP clause and no row limit in
			  ' executePrivate.
			  executePrivate(0, -1)
		  Finally
			  ' Runs Cleanup even when executePrivate throws, since executePrivate only reaches
			  ' its own Cleanup on success.
			  Cleanup()
		  End Try
		  Return 0
	  End Function

	  ''' <summary>
	  ''' startRow rows are skipped and at most maxRows rows are loaded; see executePrivate for how
	  ''' the TOP value is chosen.
	  ''' </summary>
	  Public Overridable Function FillPage(ByVal dataSet As DeliveryDetailsRptViewDataSet, ByVal strCarPlate As String, ByVal dtDeliveryDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDeliveryDetailsRptViewDataAdapter.FillPage
		  DeliveryDetailsRptViewSet = dataSet
		  Initialize()
            AV8strCarP = strCarPlate
               AV9dtDeliv = Deklarit.Utils.DateTimeUtil.ResetTime(dtDeliveryDate)
orderString = GetOrderString(Me.Order)
		  Try
			  executePrivate(startRow, maxRows)
		  Finally
			  Cleanup()
		  End Try
		  Return 0
	  End Function

	  Public Overridable Function GetRecordCount(ByVal strCarPlate As String, ByVal dtDeliveryDate As Date) As Integer Implements IDeliveryDetailsRptViewDataAdapter.GetRecordCount
		  ' Counts rows for the same car plate, date and Filter as the fill, with no ORDER BY and
		  ' no paging. The date is bound as given, without the ResetTime step used by Fill.
		  Return GetInternalRecordCount(strCarPlate, dtDeliveryDate)
	  End Function

	''' <summary>
	''' This method opens its own read-only connection and does not use Transaction. It applies
	''' Filter as the fill does.
	''' </summary>
	Private Function GetInternalRecordCount(ByVal strCarPlate As String, ByVal dtDeliveryDate As Date) As Integer

		' Uses a read-only connection of its own, so the count is taken outside any transaction
		' held in Transaction.
		connDeliveryDetailsSelect1 = dsDefault.GetReadOnlyConnection()
		DeliveryDetailsSelect1 = Nothing
		Try
		' filterString is placed verbatim between WHERE and the car-plate condition, so whatever
		' it holds must form valid SQL with that condition. When Filter was never set it is
		' Nothing, which VB concatenation treats as "".
		cmDeliveryDetailsSelect1 = connDeliveryDetailsSelect1.GetCommand("SELECT COUNT(*) FROM (((((([DeliveryDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) LEFT JOIN [Suburb] T4 ON T4.[SuburbID] = T3.[SuburbID]) LEFT JOIN [State] T5 ON T5.[StateID] = T3.[StateID]) INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) INNER JOIN [Vehicle] T7 ON T7.[VehicleID] = T6.[VehicleID]) WHERE " & filterString & " (T7.[CarPlate] = @strCarPlate) AND (T6.[DeliveryDate] = @dtDeliveryDate) ", False)

		' Parameters are added only when the command has none, so a command that already carries
		' them keeps them and only their values are set. Index 0 must stay @strCarPlate and index
		' 1 @dtDeliveryDate.
		If cmDeliveryDetailsSelect1.IDbCommand.Parameters.Count() = 0 Then
			 cmDeliveryDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@strCarPlate", SqlDbType.VarChar, 50))
			 cmDeliveryDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dtDeliveryDate", SqlDbType.DateTime))
		End If
		 cmDeliveryDetailsSelect1.SetParameter(0, strCarPlate)
		 cmDeliveryDetailsSelect1.SetParameterDateObject(1, dtDeliveryDate)
		cmDeliveryDetailsSelect1.ErrorMask = ErrorMask.Sql_ValueMismatch

		DeliveryDetailsSelect1 = cmDeliveryDetailsSelect1.FetchData()

		' Column 0 is read with no Read call first, so FetchData is relied on to leave the reader
		' on the single COUNT row.
		If Not DeliveryDetailsSelect1.IsDBNull(0) Then
			m_RecordCount = DeliveryDetailsSelect1.GetInt32(0)
		Else
			m_RecordCount = 0
		End If

		Finally
			' The reader is Nothing when GetCommand or FetchData threw, so only a reader that was
			' obtained is closed; the connection is closed in every case.
			If Not DeliveryDetailsSelect1 Is Nothing Then
				DeliveryDetailsSelect1.Close()
			End If
			dsDefault.CloseConnection(connDeliveryDetailsSelect1)
		End Try
		Return m_RecordCount

	End Function


	''' <summary>
	''' When the caller passes a plain DataSet, a typed set is filled first and merged into it. In
	''' both branches the fill depends on GetFillParameters having supplied the arguments.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IDeliveryDetailsRptViewDataAdapter.Fill
		  DeliveryDetailsRptViewSet = TryCast(dataSet, DeliveryDetailsRptViewDataSet)
		  If Not (DeliveryDetailsRptViewSet Is Nothing) Then
			  Return Fill(DeliveryDetailsRptViewSet)
		  Else
			  DeliveryDetailsRptViewSet = New DeliveryDetailsRptViewDataSet
			  Fill(DeliveryDetailsRptViewSet)
			  ' Merge copies the typed table and its rows into the caller's dataset; the return
			  ' value is 0 on this path.
			  dataSet.Merge(DeliveryDetailsRptViewSet)
			  Return 0
		  End If
	  End Function


	  ''' <summary>
	  ''' Same plain-DataSet handling as Fill(DataSet), with paging passed through unchanged.
	  ''' </summary>
	  Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer _
Implements IDeliveryDetailsRptViewDataAdapter.FillPage
		  DeliveryDetailsRptViewSet = TryCast(dataSet, DeliveryDetailsRptViewDataSet)
		  If Not (DeliveryDetailsRptViewSet Is Nothing) Then
			  Return FillPage(DeliveryDetailsRptViewSet, startRow, maxRows)
		  Else
			  DeliveryDetailsRptViewSet = New DeliveryDetailsRptViewDataSet
			  FillPage(DeliveryDetailsRptViewSet, startRow, maxRows)
			  dataSet.Merge(DeliveryDetailsRptViewSet)
			  Return 0
		  End If
	  End Function

	#End Region 'IDataAdapter Methods and Properties
#Region "***** IDeliveryDetailsRptViewDataAdapter Methods and Properties *****"
	  Public Overridable Function Fill(ByVal dataSet As DeliveryDetailsRptViewDataSet) As Integer Implements IDeliveryDetailsRptViewDataAdapter.Fill
		  If Not (Me.fillDataParameters Is Nothing) Then
' Values are turned into text and the date is parsed back from it; a parameter whose Value was
' never set fails here before any query runs.
Fill(dataSet, Me.fillDataParameters(0).Value.ToString(), Date.Parse(Me.fillDataParameters(1).Value.ToString()))
		Else
			  ' Raised when GetFillParameters was never called, since no car plate or date is
			  ' available.
			  Throw New ArgumentException
		  End If
		  Return 0
	  End Function


	  Public Overridable Function FillPage(ByVal dataSet As DeliveryDetailsRptViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDeliveryDetailsRptViewDataAdapter.FillPage
		  If Not (fillDataParameters Is Nothing) Then
FillPage(dataSet, Me.fillDataParameters(0).Value.ToString(), Date.Parse(Me.fillDataParameters(1).Value.ToString()), startRow, maxRows)
		Else
			  Throw New ArgumentException
		  End If
		  Return 0
	  End Function
	#End Region 'IDeliveryDetailsRptViewDataAdapter Methods and Properties

	''' <summary>
	''' Builds one of three SELECT statements, binds the car plate and date, skips startRow rows,
	''' and copies up to maxRows rows into the target dataset. Initialize and the argument fields
	''' must be set before it is called. Columns 0 to 17 follow the Attribute order; columns 18 to
	''' 21 are key columns that are read but not stored in the row.
	''' </summary>
	Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

           ' With a transaction, the command runs on that transaction's connection so it can see
           ' the transaction's uncommitted changes.
           If Not Me.daCurrentTransaction Is Nothing Then
               Me.connDeliveryDetailsSelect2 = Me.dsDefault.GetReadOnlyExternalConnection(Me.daCurrentTransaction.Connection, Me.daCurrentTransaction)
           Else
               Me.connDeliveryDetailsSelect2 = Me.dsDefault.GetReadOnlyConnection()
           End If
           ' Paging is done with TOP plus client-side skipping. Example: startRow 20 and maxRows
           ' 10 builds TOP 30; the server returns up to 30 rows, the first 20 are skipped below
           ' and the last 10 are loaded. maxRows 0 builds TOP 0 and loads nothing.
           If maxRows >= 0 Then
               If startRow = 0 Then
                   scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[DeliveryID], T6.[DeliveryDate], T7.[CarPlate], T1.[DeliveryPriority], T1.[DeliveryInstructions], T1.[OrderID], T2.[OrderAccountID], T2.[OrderCartonCount], T2.[OrderHookCount], T2.[OrderNo], T2.[OrderInstructions], T2.[OrderNote], T3.[CompanyName], T3.[CompanyCreditDays], T3.[CompanyAddress], T4.[SuburbName], T5.[StateName], T4.[SuburbPostcode], T6.[VehicleID], T2.[CompanyID], T3.[SuburbID], T3.[StateID] FROM (((((([DeliveryDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) LEFT JOIN [Suburb] T4 ON T4.[SuburbID] = T3.[SuburbID]) LEFT JOIN [State] T5 ON T5.[StateID] = T3.[StateID]) INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) INNER JOIN [Vehicle] T7 ON T7.[VehicleID] = T6.[VehicleID]) WHERE " & filterString & " (T7.[CarPlate] = @strCarPlate) AND (T6.[DeliveryDate] = @dtDeliveryDate)" & (orderString & "")
               Else
                   scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & "  T1.[DeliveryID], T6.[DeliveryDate], T7.[CarPlate], T1.[DeliveryPriority], T1.[DeliveryInstructions], T1.[OrderID], T2.[OrderAccountID], T2.[OrderCartonCount], T2.[OrderHookCount], T2.[OrderNo], T2.[OrderInstructions], T2.[OrderNote], T3.[CompanyName], T3.[CompanyCreditDays], T3.[CompanyAddress], T4.[SuburbName], T5.[StateName], T4.[SuburbPostcode], T6.[VehicleID], T2.[CompanyID], T3.[SuburbID], T3.[StateID] FROM (((((([DeliveryDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) LEFT JOIN [Suburb] T4 ON T4.[SuburbID] = T3.[SuburbID]) LEFT JOIN [State] T5 ON T5.[StateID] = T3.[StateID]) INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) INNER JOIN [Vehicle] T7 ON T7.[VehicleID] = T6.[VehicleID]) WHERE " & filterString & " (T7.[CarPlate] = @strCarPlate) AND (T6.[DeliveryDate] = @dtDeliveryDate)" & (orderString & "")
               End If
           Else
               ' A negative maxRows, as Fill passes, builds the statement with no TOP, so every
               ' matching row is returned.
               scmdbuf = "SELECT T1.[DeliveryID], T6.[DeliveryDate], T7.[CarPlate], T1.[DeliveryPriority], T1.[DeliveryInstructions], T1.[OrderID], T2.[OrderAccountID], T2.[OrderCartonCount], T2.[OrderHookCount], T2.[OrderNo], T2.[OrderInstructions], T2.[OrderNote], T3.[CompanyName], T3.[CompanyCreditDays], T3.[CompanyAddress], T4.[SuburbName], T5.[StateName], T4.[SuburbPostcode], T6.[VehicleID], T2.[CompanyID], T3.[SuburbID], T3.[StateID] FROM (((((([DeliveryDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) LEFT JOIN [Suburb] T4 ON T4.[SuburbID] = T3.[SuburbID]) LEFT JOIN [State] T5 ON T5.[StateID] = T3.[StateID]) INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) INNER JOIN [Vehicle] T7 ON T7.[VehicleID] = T6.[VehicleID]) WHERE " & filterString & " (T7.[CarPlate] = @strCarPlate) AND (T6.[DeliveryDate] = @dtDeliveryDate)" & (orderString & "") & " "
           End If
           Me.cmDeliveryDetailsSelect2 = Me.connDeliveryDetailsSelect2.GetCommand(scmdbuf, False)
           ' Same rule as in the count query: parameters are added by position only when missing,
           ' and values are set by index 0 and 1 to match.
           If Me.cmDeliveryDetailsSelect2.IDbCommand.Parameters.Count() = 0 Then
               Me.cmDeliveryDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@strCarPlate", SqlDbType.VarChar, 50))
               Me.cmDeliveryDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dtDeliveryDate", SqlDbType.DateTime))
           End If
           Me.cmDeliveryDetailsSelect2.SetParameter(0, Me.AV8strCarP)
           Me.cmDeliveryDetailsSelect2.SetParameterDateObject(1, Me.AV9dtDeliv)
           Me.cmDeliveryDetailsSelect2.ErrorMask = ErrorMask.Sql_ValueMismatch
           DeliveryDetailsSelect2 = Me.cmDeliveryDetailsSelect2.FetchData()


           ' Each Read moves one row forward. After startRow reads the reader sits on row
           ' startRow+1, which is the first row loaded. If the result runs out first, HasMoreRows
           ' becomes False and nothing is loaded.
           While Me.cmDeliveryDetailsSelect2.HasMoreRows AndAlso startRow > 0
               Me.cmDeliveryDetailsSelect2.HasMoreRows = DeliveryDetailsSelect2.Read()
               startRow -= (1)
           End While

           Dim rowCount As Integer = 0


		  ' rowCount starts at 0 and only grows, so with maxRows -1 the limit is never reached and
		  ' the loop ends only when rows run out.
		  While Me.cmDeliveryDetailsSelect2.HasMoreRows AndAlso Not rowCount = maxRows
' Values are taken from the current row before Read is called at the bottom of the loop, so the
' reader is expected to be on the first wanted row when the loop starts.
m_DeliveryID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,0,m__DeliveryIDIsNull)
                   m_DeliveryDate = dsDefault.Db.GetDateTime(DeliveryDetailsSelect2,1,m__DeliveryDateIsNull)
                   m_CarPlate = dsDefault.Db.GetString(DeliveryDetailsSelect2,2,m__CarPlateIsNull)
                   m_DeliveryPriority = dsDefault.Db.GetInt16(DeliveryDetailsSelect2,3,m__DeliveryPriorityIsNull)
                   m_DeliveryInstructions = dsDefault.Db.GetString(DeliveryDetailsSelect2,4,m__DeliveryInstructionsIsNull)
                   m_OrderID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,5,m__OrderIDIsNull)
                   m_OrderAccountID = dsDefault.Db.GetString(DeliveryDetailsSelect2,6,m__OrderAccountIDIsNull)
                   m_OrderCartonCount = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,7,m__OrderCartonCountIsNull)
                   m_OrderHookCount = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,8,m__OrderHookCountIsNull)
                   m_OrderNo = dsDefault.Db.GetString(DeliveryDetailsSelect2,9,m__OrderNoIsNull)
                   m_OrderInstructions = dsDefault.Db.GetString(DeliveryDetailsSelect2,10,m__OrderInstructionsIsNull)
                   m_OrderNote = dsDefault.Db.GetString(DeliveryDetailsSelect2,11,m__OrderNoteIsNull)
                   m_CompanyName = dsDefault.Db.GetString(DeliveryDetailsSelect2,12,m__CompanyNameIsNull)
                   m_CompanyCreditDays = dsDefault.Db.GetString(DeliveryDetailsSelect2,13,m__CompanyCreditDaysIsNull)
                   m_CompanyAddress = dsDefault.Db.GetString(DeliveryDetailsSelect2,14,m__CompanyAddressIsNull)
                   m_SuburbName = dsDefault.Db.GetString(DeliveryDetailsSelect2,15,m__SuburbNameIsNull)
                   m_StateName = dsDefault.Db.GetString(DeliveryDetailsSelect2,16,m__StateNameIsNull)
                   m_SuburbPostcode = dsDefault.Db.GetString(DeliveryDetailsSelect2,17,m__SuburbPostcodeIsNull)
                   m_VehicleID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,18,m__VehicleIDIsNull)
                   m_CompanyID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,19,m__CompanyIDIsNull)
                   m_SuburbID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,20,m__SuburbIDIsNull)
                   m_StateID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,21,m__StateIDIsNull)
m_OrderAccountID = dsDefault.Db.GetString(DeliveryDetailsSelect2,6,m__OrderAccountIDIsNull)
m_OrderCartonCount = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,7,m__OrderCartonCountIsNull)
m_OrderHookCount = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,8,m__OrderHookCountIsNull)
m_OrderNo = dsDefault.Db.GetString(DeliveryDetailsSelect2,9,m__OrderNoIsNull)
m_OrderInstructions = dsDefault.Db.GetString(DeliveryDetailsSelect2,10,m__OrderInstructionsIsNull)
m_OrderNote = dsDefault.Db.GetString(DeliveryDetailsSelect2,11,m__OrderNoteIsNull)
m_CompanyID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,19,m__CompanyIDIsNull)
m_CompanyName = dsDefault.Db.GetString(DeliveryDetailsSelect2,12,m__CompanyNameIsNull)
m_CompanyCreditDays = dsDefault.Db.GetString(DeliveryDetailsSelect2,13,m__CompanyCreditDaysIsNull)
m_CompanyAddress = dsDefault.Db.GetString(DeliveryDetailsSelect2,14,m__CompanyAddressIsNull)
m_SuburbID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,20,m__SuburbIDIsNull)
m_StateID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,21,m__StateIDIsNull)
m_SuburbName = dsDefault.Db.GetString(DeliveryDetailsSelect2,15,m__SuburbNameIsNull)
m_SuburbPostcode = dsDefault.Db.GetString(DeliveryDetailsSelect2,17,m__SuburbPostcodeIsNull)
m_StateName = dsDefault.Db.GetString(DeliveryDetailsSelect2,16,m__StateNameIsNull)
m_DeliveryDate = dsDefault.Db.GetDateTime(DeliveryDetailsSelect2,1,m__DeliveryDateIsNull)
m_VehicleID = dsDefault.Db.GetInt32(DeliveryDetailsSelect2,18,m__VehicleIDIsNull)
m_CarPlate = dsDefault.Db.GetString(DeliveryDetailsSelect2,2,m__CarPlateIsNull)

  ' Only the 18 report columns are written. VehicleID, CompanyID, SuburbID and StateID stay in
  ' fields and do not reach the dataset.
  rowDeliveryDetails = DeliveryDetailsRptViewSet.DeliveryDetails.NewDeliveryDetailsRow()
  ' IIf evaluates both branches, so the m_ value is always read; a set null flag stores DBNull
  ' instead of the default value left by the read.
  rowDeliveryDetails("DeliveryID") = IIf(Me.m__DeliveryIDIsNull, CType(DBNull.Value, Object), Me.m_DeliveryID)
  rowDeliveryDetails("DeliveryDate") = IIf(Me.m__DeliveryDateIsNull, CType(DBNull.Value, Object), Me.m_DeliveryDate)
  rowDeliveryDetails("CarPlate") = IIf(Me.m__CarPlateIsNull, CType(DBNull.Value, Object), Me.m_CarPlate)
  rowDeliveryDetails("DeliveryPriority") = IIf(Me.m__DeliveryPriorityIsNull, CType(DBNull.Value, Object), Me.m_DeliveryPriority)
  rowDeliveryDetails("DeliveryInstructions") = IIf(Me.m__DeliveryInstructionsIsNull, CType(DBNull.Value, Object), Me.m_DeliveryInstructions)
  rowDeliveryDetails("OrderID") = IIf(Me.m__OrderIDIsNull, CType(DBNull.Value, Object), Me.m_OrderID)
  rowDeliveryDetails("OrderAccountID") = IIf(Me.m__OrderAccountIDIsNull, CType(DBNull.Value, Object), Me.m_OrderAccountID)
  rowDeliveryDetails("OrderCartonCount") = IIf(Me.m__OrderCartonCountIsNull, CType(DBNull.Value, Object), Me.m_OrderCartonCount)
  rowDeliveryDetails("OrderHookCount") = IIf(Me.m__OrderHookCountIsNull, CType(DBNull.Value, Object), Me.m_OrderHookCount)
  rowDeliveryDetails("OrderNo") = IIf(Me.m__OrderNoIsNull, CType(DBNull.Value, Object), Me.m_OrderNo)
  rowDeliveryDetails("OrderInstructions") = IIf(Me.m__OrderInstructionsIsNull, CType(DBNull.Value, Object), Me.m_OrderInstructions)
  rowDeliveryDetails("OrderNote") = IIf(Me.m__OrderNoteIsNull, CType(DBNull.Value, Object), Me.m_OrderNote)
  rowDeliveryDetails("CompanyName") = IIf(Me.m__CompanyNameIsNull, CType(DBNull.Value, Object), Me.m_CompanyName)
  rowDeliveryDetails("CompanyCreditDays") = IIf(Me.m__CompanyCreditDaysIsNull, CType(DBNull.Value, Object), Me.m_CompanyCreditDays)
  rowDeliveryDetails("CompanyAddress") = IIf(Me.m__CompanyAddressIsNull, CType(DBNull.Value, Object), Me.m_CompanyAddress)
  rowDeliveryDetails("SuburbName") = IIf(Me.m__SuburbNameIsNull, CType(DBNull.Value, Object), Me.m_SuburbName)
  rowDeliveryDetails("StateName") = IIf(Me.m__StateNameIsNull, CType(DBNull.Value, Object), Me.m_StateName)
  rowDeliveryDetails("SuburbPostcode") = IIf(Me.m__SuburbPostcodeIsNull, CType(DBNull.Value, Object), Me.m_SuburbPostcode)
  ' Appends the row and marks it unchanged, so the loaded rows carry no pending edits.
  Me.AddRowDeliverydetails()
rowCount += 1
               Me.cmDeliveryDetailsSelect2.HasMoreRows = DeliveryDetailsSelect2.Read()
		  End While
           ' Reached only when the loop ends normally. If an exception occurs earlier, the reader
           ' and connection stay open here and only the caller's Cleanup runs.
           DeliveryDetailsSelect2.Close()
           dsDefault.CloseConnection(connDeliveryDetailsSelect2)
           Cleanup()
       End Sub

       '*
       '* Close and dispose of the datastore object.
       '*
       Protected Sub Cleanup()
           ' Disposes the store used by the finished query and creates a fresh one with the same
           ' handler and connection string for the next call.
           Me.dsDefault.Dispose()
           Me.dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
       End Sub

       '****************************************************************************************
'*
'* Add a DeliveryDetails to DataSet
'*
Private Sub AddRowDeliverydetails()
' The row was created from this same table by NewDeliveryDetailsRow, which adding it requires.
Me.DeliveryDetailsRptViewSet.DeliveryDetails.AddDeliveryDetailsRow(rowDeliveryDetails)
' AcceptChanges sets the row state to Unchanged, so a later GetChanges or HasChanges on the
' dataset does not report report rows as new.
rowDeliveryDetails.AcceptChanges()
End Sub
#Region "*** Filter Property ***"
	  Public Property Filter As String Implements IDeliveryDetailsRptViewDataAdapter.Filter
		  Get
			  Return filterCondition
		  End Get
		  Set(ByVal Value As String)
			  filterCondition = Value
			' Only the processed form is used in SQL; Filter returns the raw text as set. The
			' filter stays in force for every later Fill, FillPage and GetRecordCount until it is
			' replaced.
			filterString = QueryHelper.AddFilterString(filterCondition)
		  End Set
	  End Property
'*
'* Initialise class attributes. One call for each ORDER of type Ref Table / Frame Name
'*
Private Sub Init_order_Deliverydetails()
' Replaces any existing ordering with an empty list.
Me.Order = New ArrayList
End Sub
#End Region
#Region "*** *** AttributeName Public method for filters ***"
	  ''' <summary>
	  ''' Gives the qualified column text for an attribute, the same text OrderAttribute uses, so
	  ''' callers can name columns when writing Filter text.
	  ''' </summary>
	  Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		  Return attributeNames(attribute)
	  End Function
#End Region
#Region "*** *** Initialize Module ***"
	  '****************************************************************************
	  ' *** Initialize procedure
	  ' *** Used in Filter and Order Adapter mode
	  ' *** Sets global variables before actual implementation
	  '*
	  Private Sub Initialize()
resourceManager = Deklarit.Utils.ResourceManager.Instance()
' Clears the query arguments and every column field with its null flag, so values from an earlier
' fill do not carry into this one. The callers assign the arguments again right after this
' returns.
AV8strCarP = ""
AV9dtDeliv = Nothing
m_RecordCount=0
scmdbuf = ""
Me.m__DeliveryIDIsNull = False
Me.m_DeliveryID = 0
Me.m__DeliveryDateIsNull = False
Me.m_DeliveryDate = DateTime.MinValue
Me.m__CarPlateIsNull = False
Me.m_CarPlate = ""
Me.m__DeliveryPriorityIsNull = False
Me.m_DeliveryPriority = 0
Me.m__DeliveryInstructionsIsNull = False
Me.m_DeliveryInstructions = ""
Me.m__OrderIDIsNull = False
Me.m_OrderID = 0
Me.m__OrderAccountIDIsNull = False
Me.m_OrderAccountID = ""
Me.m__OrderCartonCountIsNull = False
Me.m_OrderCartonCount = 0
Me.m__OrderHookCountIsNull = False
Me.m_OrderHookCount = 0
Me.m__OrderNoIsNull = False
Me.m_OrderNo = ""
Me.m__OrderInstructionsIsNull = False
Me.m_OrderInstructions = ""
Me.m__OrderNoteIsNull = False
Me.m_OrderNote = ""
Me.m__CompanyNameIsNull = False
Me.m_CompanyName = ""
Me.m__CompanyCreditDaysIsNull = False
Me.m_CompanyCreditDays = ""
Me.m__CompanyAddressIsNull = False
Me.m_CompanyAddress = ""
Me.m__SuburbNameIsNull = False
Me.m_SuburbName = ""
Me.m__StateNameIsNull = False
Me.m_StateName = ""
Me.m__SuburbPostcodeIsNull = False
Me.m_SuburbPostcode = ""
Me.m__VehicleIDIsNull = False
Me.m_VehicleID= 0
Me.m__CompanyIDIsNull = False
Me.m_CompanyID= 0
Me.m__SuburbIDIsNull = False
Me.m_SuburbID= 0
	Me.m__StateIDIsNull = False
Me.m_StateID= 0
		  ' When no transaction was assigned, one stored in the thread's
		  ' "_Deklarit_Transaction" data slot is picked up. Once set, it stays in Transaction
		  ' for later calls on this instance until it has completed.
		  If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
			  ' The slot lookup runs only when Transaction is Nothing or has no connection; a
			  ' transaction assigned through the property is kept as is.
			  Transaction = DirectCast(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
		  End If
	  End Sub


	#End Region
End Class
