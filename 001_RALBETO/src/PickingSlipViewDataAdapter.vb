' Loads a read-only picking-slip view into the OrdersDetails table of a PickingSlipViewDataSet.
' Each row is an order line joined with its order, company, product, product type and packaging,
' filtered by company, ordered date and order ID, and optionally limited to lines not yet in a
' picking list. The typed Fill and FillPage overloads reset state through Initialize, store the
' filters in fields and call executePrivate, which builds the SQL text, reads rows through a
' DataStore read-only command and copies each into a new DataRow; Cleanup then replaces the
' DataStore. The untyped overloads read their filters from the array built by GetFillParameters,
' so that method must be called and its Values set first. GetRecordCount wraps the same WHERE
' clause in COUNT(*), and Update always throws.
Option Strict Off
Option Explicit On 

Imports System
Imports System.Resources
Imports System.Data.SqlTypes
Imports Deklarit.Utils
Imports Deklarit.Data

''' <summary>
''' All query state lives in instance fields that each fill resets and overwrites, so one instance
''' runs one fill at a time; as a MarshalByRefObject it can also be used across application domain
''' boundaries.
''' </summary>
Public Class PickingSlipViewDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter, IPickingSlipViewDataAdapter

	''' <summary>
	''' Target set of the current fill; executePrivate adds rows to its OrdersDetails table. Every
	''' Fill and FillPage overload sets it before any query runs.
	''' </summary>
	Private PickingSlipViewSet As PickingSlipViewDataSet

	''' <summary>
	'''  IDbTransaction interface: Used to set a transaction for this adapter. The runtime
	'''  will set this value when a transaction has been initiated. 
	''' </summary>
	Private daCurrentTransaction As System.Data.IDbTransaction

	''' <summary>
	''' Created once by GetFillParameters and then reused; the untyped Fill and FillPage overloads
	''' read positions 0 to 3 as company ID, ordered date, update-state flag and order ID, and throw
	''' ArgumentException while it is Nothing.
	''' </summary>
	Private fillDataParameters() As System.Data.SqlClient.SqlParameter

	''' <summary>
	''' Row under construction inside the executePrivate loop, handed to AddRowOrdersdetails once
	''' all its columns are set.
	''' </summary>
	Private rowOrdersDetails As PickingSlipViewDataSet.OrdersDetailsRow

	''' <summary>
	''' Filter values of the current fill, assigned right after Initialize zeroes them and read by
	''' executePrivate when it builds the WHERE clause.
	''' </summary>
	Private AV8intComp As Integer,AV11intOrd As Integer
	''' <summary>
	''' m_RecordCount holds the result of GetInternalRecordCount; the other m_ fields here and below
	''' hold the current reader row's column values between reading them and copying them into the
	''' DataRow.
	''' </summary>
	Private m_RecordCount As Integer,m_OrderID As Integer,m_EmployeeID As Integer,m_CompanyID As Integer
	Private m_ProductID As Integer,m_ProductTypeID As Integer,m_ProductPackagingID As Integer
	Private m_ProductEANBarcode As Long
	Private m_ItemUnitPrice As Decimal,m_ItemQuantity As Decimal,m_OrderItemWeight As Decimal
	Private m_OrderItemQuantity As Decimal,m_ItemTotalPrice As Decimal
	''' <summary>
	''' scmdbuf holds the final SQL text, sWhereString the optional InPickingList filter and
	''' sDynWhereString the full WHERE clause of executePrivate; sDynOrderString stays empty, so no
	''' ORDER BY is appended and row order is whatever the server returns.
	''' </summary>
	Private scmdbuf As String,sWhereString As String,sDynWhereString As String,GXt_char1 As String,sDynOrderString As String,sDynRevOrderString As String
	Private AV9dtOrder As DateTime
	Private m_OrderedDate As DateTime,m_OrderCheckoutDate As DateTime
	Private AV10blnUpd As Boolean
	''' <summary>
	''' Each IsNull flag is passed along with its column read and decides whether the row gets
	''' DBNull or the read value; the flags without IsNull in this list hold Boolean column values.
	''' </summary>
	Private m__OrderIDIsNull As Boolean,m__EmployeeIDIsNull As Boolean,m__CompanyIDIsNull As Boolean,m__CompanyNameIsNull As Boolean,m__OrderNoIsNull As Boolean,m__OrderedDateIsNull As Boolean,m__OrderInstructionsIsNull As Boolean,m__OrderNoteIsNull As Boolean,m__OrderHalfPackagedIsNull As Boolean,m_OrderHalfPackaged As Boolean,m__OrderPackagedIsNull As Boolean,m_OrderPackaged As Boolean,m__OrderPickupIsNull As Boolean,m_OrderPickup As Boolean,m__OrderCheckoutDateIsNull As Boolean,m__OrderInactiveIsNull As Boolean,m_OrderInactive As Boolean,m__ProductIDIsNull As Boolean,m__ProductPLUCodeIsNull As Boolean,m__ProductEANBarcodeIsNull As Boolean,m__ProductDescriptionIsNull As Boolean,m__CyhperTypeIsNull As Boolean,m__ProductTypeIsNull As Boolean,m__ProductPackagingIsNull As Boolean,m__ProductPickIsNull As Boolean,m_ProductPick As Boolean,m__OrderItemTypeIsNull As Boolean,m__ItemUnitPriceIsNull As Boolean,m__ItemQuantityIsNull As Boolean,m__OrderItemWeightIsNull As Boolean,m__OrderItemWeightBasedIsNull As Boolean,m_OrderItemWeightBased As Boolean,m__OrderItemNoteIsNull As Boolean,m__InPickingListIsNull As Boolean,m_InPickingList As Boolean,m__ProductTypeIDIsNull As Boolean,m__ProductPackagingIDIsNull As Boolean,m__OrderItemQuantityIsNull As Boolean
	Private m_CompanyName As String,m_OrderNo As String,m_OrderInstructions As String,m_OrderNote As String,m_ProductPLUCode As String,m_ProductDescription As String,m_CyhperType As String,m_ProductType As String,m_ProductPackaging As String,m_OrderItemType As String,m_OrderItemNote As String
	''' <summary>
	''' Source of connections and commands; Cleanup disposes it and puts a fresh one in its place
	''' after each fill.
	''' </summary>
	Private dsDefault As DataStore
	Private resourceManager As System.Resources.ResourceManager
	''' <summary>
	''' Connection, command and reader used only by the COUNT query.
	''' </summary>
	Private connOrdersDetailsSelect1 As ReadOnlyConnection
	Private cmOrdersDetailsSelect1 As ReadOnlyCommand
	Private OrdersDetailsSelect1 As System.Data.IDataReader
	''' <summary>
	''' Connection, command and reader used only by the detail query in executePrivate.
	''' </summary>
	Private connOrdersDetailsSelect2 As ReadOnlyConnection
	Private cmOrdersDetailsSelect2 As ReadOnlyCommand
	Private OrdersDetailsSelect2 As System.Data.IDataReader

	Public Sub New()
		MyBase.New
		' Created up front because GetRecordCount can run before any fill has called Initialize or
		' Cleanup.
		Me.dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
	End Sub

	''' <summary>
	''' IDbTransaction interface: Used to set a transaction for this adapter. The runtime
	''' will set this value when a transaction has been initiated. 
	''' </summary>
	Public Property Transaction() As System.Data.IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set(ByVal Value As System.Data.IDbTransaction)
			' A value set here is kept by Initialize while its Connection is not Nothing;
			' otherwise Initialize replaces it with whatever the thread slot holds.
			daCurrentTransaction = Value
		End Set
	End Property

	''' <summary>
	''' IDataAdapter interface: Always Passthrough; setting it has no effect.
	''' </summary>
	Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
		Get
			Return Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As System.Data.MissingMappingAction)
		End Set
	End Property

	''' <summary>
	''' IDataAdapter interface: Always Ignore; setting it has no effect.
	''' </summary>
	Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
		Get
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As System.Data.MissingSchemaAction)
		End Set
	End Property

	''' <summary>
	''' IDataAdapter interface: Returns a new, empty table mapping collection.
	''' </summary>
	Public ReadOnly Property TableMappings() As Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
		Get
			Dim ta As Data.Common.DataTableMappingCollection = New Data.Common.DataTableMappingCollection()
			Return ta
		End Get
	End Property


	''' <summary>
	''' IDataAdapter interface: Returns the tables of the given DataSet.
	''' </summary>
	''' <returns>An array of the DataTable objects within the DataSet.
	''' </returns>
	''' <param name="dataSet">DataSet whose tables are returned.</param>
	''' <param name="schemaType">Not used.</param>
	Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
		' The array holds the DataSet's own table objects; with no tables the upper bound is -1
		' and an empty array is returned.
		Dim tables(dataSet.Tables.Count - 1) As DataTable
		dataSet.Tables.CopyTo(tables, 0)
		Return tables
	End Function

	''' <summary>
	''' IDataAdapter interface: Updates the PickingSlipViewDataSet. Not implemented.
	''' </summary>
	''' <returns>Not implemented</returns>
	''' <param name="dataSet">PickingSlipViewDataSet with the pending changes.</param>
	Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
		Throw New InvalidOperationException
	End Function

	''' <summary>
	''' IDataAdapter interface: Typed parameters used to fill PickingSlipViewDataSet.
	''' </summary>
	''' <returns>An array of IDataParameters to be used in the Fill statement.</returns>
	Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
		' Built only on the first call; later calls return the same array, so Values the caller
		' sets stay in place until an untyped Fill or FillPage reads them.
		If fillDataParameters Is Nothing Then
			Dim p1 As System.Data.SqlClient.SqlParameter
			p1 = New System.Data.SqlClient.SqlParameter("intCompanyID", System.Data.SqlDbType.Int)
			Dim p2 As System.Data.SqlClient.SqlParameter
			p2 = New System.Data.SqlClient.SqlParameter("dtOrderedDate", System.Data.SqlDbType.DateTime)
			Dim p3 As System.Data.SqlClient.SqlParameter
			p3 = New System.Data.SqlClient.SqlParameter("blnUpdateState", System.Data.SqlDbType.Bit)
			Dim p4 As System.Data.SqlClient.SqlParameter
			p4 = New System.Data.SqlClient.SqlParameter("intOrderID", System.Data.SqlDbType.Int)
			' Order matters: the untyped overloads read these parameters by index, not by name.
			fillDataParameters = New System.Data.SqlClient.SqlParameter() {p1, p2, p3, p4}
		End If
		Return fillDataParameters
	End Function

	''' <summary>
	'''     Executes the SQL statement and loads the result set into PickingSlipViewDataSet. 
	''' </summary>
	''' <param name="dataSet">PickingSlipViewDataSet to load with data.</param>
	''' <param name="intCompanyID">Specifies the value for field &lt;CompanyID&gt;.</param>
	''' <param name="dtOrderedDate">Specifies the value for field &lt;OrderedDate&gt;.</param>
	''' <param name="blnUpdateState">When True, only rows whose &lt;InPickingList&gt; is not set are loaded.</param>
	''' <param name="intOrderID">Specifies the value for field &lt;OrderID&gt;.</param>
	''' <returns>Zero</returns>
	Public Overridable Function Fill(ByVal dataSet As PickingSlipViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer) As Integer Implements IPickingSlipViewDataAdapter.Fill
		Me.PickingSlipViewSet = dataSet
		' Initialize zeroes the filter fields, so it must run before they are assigned below; it
		' also picks up the thread-slot transaction when none is set.
		Me.Initialize
		Me.AV8intComp = intCompanyID
		' Milliseconds are dropped here, before executePrivate turns the date into SQL text.
		Me.AV9dtOrder = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dtOrderedDate)
		Me.AV10blnUpd = blnUpdateState
		Me.AV11intOrd = intOrderID
		Try
			' startRow 0 and maxRows -1 make executePrivate build a SELECT without TOP and read
			' until the reader runs out, since count never equals -1.
			Me.executePrivate(0, -1)
		Finally
			' Runs even when the query throws; on success executePrivate has already called
			' Cleanup, so the DataStore is then replaced a second time.
			Me.Cleanup
		End Try
		Return 0
	End Function

	''' <summary>
	''' Same as the full typed Fill but loads a page: startRow rows are skipped and at most maxRows
	''' are loaded, so startRow 20 with maxRows 10 loads rows 21 to 30 of the result; a negative
	''' maxRows loads every row after the skipped ones.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As PickingSlipViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IPickingSlipViewDataAdapter.FillPage
		Me.PickingSlipViewSet = dataSet
		Me.Initialize
		Me.AV8intComp = intCompanyID
		Me.AV9dtOrder = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dtOrderedDate)
		Me.AV10blnUpd = blnUpdateState
		Me.AV11intOrd = intOrderID
		Try
			Me.executePrivate(startRow, maxRows)
		Finally
			Me.Cleanup
		End Try
		Return 0
	End Function

	''' <summary>
	''' Returns how many detail rows match the filters the fills use, which a caller can use to size
	''' pages; unlike the fills it calls no Initialize and does not trim milliseconds from the date.
	''' </summary>
	Public Overridable Function GetRecordCount(ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer) As Integer Implements IPickingSlipViewDataAdapter.GetRecordCount
		Return Me.GetInternalRecordCount(intCompanyID, dtOrderedDate, blnUpdateState, intOrderID)
	End Function

	''' <summary>
	''' Builds the COUNT(*) statement with the joins and WHERE clause of executePrivate and runs it
	''' on a fresh read-only connection from dsDefault rather than through Transaction; the reader
	''' and connection are closed in Finally even when the query throws.
	''' </summary>
	Private Function GetInternalRecordCount(ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer) As Integer
		' INNER JOINs drop detail lines whose order, product, product type or packaging row is
		' missing; the LEFT JOIN keeps orders without a Company row, giving a null CompanyName.
		Me.scmdbuf = "SELECT COUNT(*) FROM ((((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON T4.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T4.[ProductTypeID]) INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T4.[ProductPackagingID])"
		' IDs are formatted with the invariant culture so the SQL literal does not depend on the
		' thread's culture settings.
		Me.scmdbuf = (Me.scmdbuf + (" WHERE (T2.[CompanyID] = " _
					+ (intCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture) + ")")))
		' Dates after the YMDToD(1753, 1, 1) floor are sent as convert(DATETIME, text, 120); any
		' other date, such as DateTime.MinValue, is replaced by the floor literal, since SQL
		' Server DATETIME cannot hold earlier values.
		Me.scmdbuf = (Me.scmdbuf + (" and (T2.[OrderedDate] = " _
					+ (CType(IIf((Date.Compare(dtOrderedDate, Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1))>0), ("convert( DATETIME,'"+Deklarit.Utils.DateTimeUtil.TToC(dtOrderedDate, 10, 8, 0, 0)+"',120)"), "convert( DATETIME, '17530101', 112 )"), String)+ ")")))
		Me.scmdbuf = (Me.scmdbuf + (" and (T1.[OrderID] = " _
					+ (intOrderID.ToString(System.Globalization.CultureInfo.InvariantCulture) + ")")))
		Me.sWhereString = ""
		' With blnUpdateState True only lines whose InPickingList is 0 are counted; False adds no
		' condition on that column.
		If blnUpdateState Then
			Me.sWhereString = (Me.sWhereString + " and (T1.[InPickingList] = 0)")
		End If
		Me.scmdbuf = (Me.scmdbuf + Me.sWhereString)
		Me.scmdbuf = (Me.scmdbuf+ "")
		Me.connOrdersDetailsSelect1 = Me.dsDefault.GetReadOnlyConnection
		Me.cmOrdersDetailsSelect1 = Me.connOrdersDetailsSelect1.GetCommand(Me.scmdbuf, false)
		CType(Me.cmOrdersDetailsSelect1,Command).ErrorMask = ErrorMask.RecordNotFoundInDatabase
		' Reset so the Finally block can tell whether FetchData returned a reader before anything
		' failed.
		Me.OrdersDetailsSelect1 = Nothing
		Try
			Me.OrdersDetailsSelect1 = Me.cmOrdersDetailsSelect1.FetchData
			' Column 0 is read straight after FetchData with no Read call first; a DBNull count is
			' taken as 0.
			If Me.OrdersDetailsSelect1.IsDbNull(0) Then
				Me.m_RecordCount = 0
			Else
				Me.m_RecordCount = Me.OrdersDetailsSelect1.GetInt32(0)
			End If
		Finally
			If Not (Me.OrdersDetailsSelect1 Is Nothing) Then Me.OrdersDetailsSelect1.Close
			Me.dsDefault.CloseConnection(Me.connOrdersDetailsSelect1)
		End Try
		Return Me.m_RecordCount
	End Function

	''' <summary>
	''' IDataAdapter interface: Executes the SQL statement and loads the result set into the given
	''' DataSet; another DataSet gets them merged from a new PickingSlipViewDataSet. Use GetFillParameters to set the parameters.
	''' </summary>
	''' <param name="dataSet">PickingSlipViewDataSet to load with data.</param>
	''' <returns>Zero.</returns>
	Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IPickingSlipViewDataAdapter.Fill
		' A typed set is filled directly; any other DataSet gets a new typed set filled from the
		' stored parameters and then merged into it with DataSet.Merge.
		Me.PickingSlipViewSet = TryCast(dataSet, PickingSlipViewDataSet)
		If (Not (Me.PickingSlipViewSet) Is Nothing) Then
			Return Me.Fill(Me.PickingSlipViewSet)
		Else
			Me.PickingSlipViewSet = New PickingSlipViewDataSet
			Me.Fill(Me.PickingSlipViewSet)
			dataSet.Merge(Me.PickingSlipViewSet)
			Return 0
		End If
	End Function

	''' <summary>
	''' Paged counterpart of the untyped Fill: a typed set is paged directly, while any other
	''' DataSet receives the page merged from a new typed set.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IPickingSlipViewDataAdapter.FillPage
		Me.PickingSlipViewSet = TryCast(dataSet, PickingSlipViewDataSet)
		If (Not (Me.PickingSlipViewSet) Is Nothing) Then
			Return Me.FillPage(Me.PickingSlipViewSet, startRow, maxRows)
		Else
			Me.PickingSlipViewSet = New PickingSlipViewDataSet
			Me.FillPage(Me.PickingSlipViewSet, startRow, maxRows)
			dataSet.Merge(Me.PickingSlipViewSet)
			Return 0
		End If
	End Function

	''' <summary>
	'''     Executes the SQL statement and loads the result set into PickingSlipViewDataSet. 
	'''     Use GetFillParameters to set the parameters for the SQL statement.
	''' </summary>
	''' <param name="dataSet">PickingSlipViewDataSet to load with data.</param>
	''' <returns>Zero</returns>
	Public Overridable Function Fill(ByVal dataSet As PickingSlipViewDataSet) As Integer Implements IPickingSlipViewDataAdapter.Fill
		' Each stored Value is turned into text and parsed back, so every parameter's Value must
		' be set first (a Nothing Value fails on ToString) and must parse as Integer, DateTime or
		' Boolean, for example "True" or "False" at position 2.
		If Not (Me.fillDataParameters Is Nothing) Then
			Fill(dataSet, Int32.Parse(Me.fillDataParameters(0).Value.ToString), DateTime.Parse(Me.fillDataParameters(1).Value.ToString), Boolean.Parse(Me.fillDataParameters(2).Value.ToString), Int32.Parse(Me.fillDataParameters(3).Value.ToString))
		Else
			' Thrown when GetFillParameters was never called, because no filter values exist to
			' read.
			Throw New ArgumentException
		End If
		Return 0
	End Function

	''' <summary>
	''' Paged version of the previous overload with the same parameter rules; startRow and maxRows
	''' pass straight through to the typed FillPage.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As PickingSlipViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IPickingSlipViewDataAdapter.FillPage
		If Not (Me.fillDataParameters Is Nothing) Then
			FillPage(dataSet, Int32.Parse(Me.fillDataParameters(0).Value.ToString), DateTime.Parse(Me.fillDataParameters(1).Value.ToString), Boolean.Parse(Me.fillDataParameters(2).Value.ToString), Int32.Parse(Me.fillDataParameters(3).Value.ToString), startRow, maxRows)
		Else
			Throw New ArgumentException
		End If
		Return 0
	End Function

	''' <summary>
	''' Builds the SELECT from the current filter fields, runs it on the Transaction's connection
	''' when one is set, skips startRow rows and then copies up to maxRows rows into OrdersDetails
	''' with a computed ItemTotalPrice; a negative maxRows means no limit. It closes its reader and
	''' connection and calls Cleanup only when it finishes normally; after an exception the caller's
	''' Finally replaces the DataStore.
	''' </summary>
	Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
		Me.sDynWhereString = ""
		' Company, ordered date and order ID must all match, so one call returns the lines of a
		' single order; the clause text matches the one GetInternalRecordCount builds.
		Me.sDynWhereString = (Me.sDynWhereString + (" WHERE (T2.[CompanyID] = " _
					+ (Me.AV8intComp.ToString(System.Globalization.CultureInfo.InvariantCulture) + ")")))
		Me.sDynWhereString = (Me.sDynWhereString + (" and (T2.[OrderedDate] = " _
					+ (CType(IIf((Date.Compare(Me.AV9dtOrder, Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1))>0), ("convert( DATETIME,'"+Deklarit.Utils.DateTimeUtil.TToC(Me.AV9dtOrder, 10, 8, 0, 0)+"',120)"), "convert( DATETIME, '17530101', 112 )"), String)+ ")")))
		Me.sDynWhereString = (Me.sDynWhereString + (" and (T1.[OrderID] = " _
					+ (Me.AV11intOrd.ToString(System.Globalization.CultureInfo.InvariantCulture) + ")")))
		Me.sWhereString = ""
		' The InPickingList = 0 condition is added only when the stored update-state flag is set.
		If Me.AV10blnUpd Then
			Me.sWhereString = (Me.sWhereString + " and (T1.[InPickingList] = 0)")
		End If
		Me.sDynWhereString = (Me.sDynWhereString + Me.sWhereString)
		Me.sDynOrderString = ""
		Me.sDynRevOrderString = ""
		Me.sDynOrderString = (Me.sDynOrderString+ "")
		Me.sDynRevOrderString = (Me.sDynRevOrderString+ "")
		' Paging uses TOP without OFFSET: the server returns startRow + maxRows rows and the first
		' startRow are skipped on the client, so startRow 20 with maxRows 10 sends TOP 30 and
		' loads rows 21 to 30.
		If (Not (maxRows<0)) Then
			If (startRow = 0) Then
				Me.scmdbuf = ("SELECT TOP " _
							+ (maxRows.ToString + "  T1.[OrderID], T2.[EmployeeID], T2.[CompanyID], T3.[CompanyName], T2.[OrderNo], T2.[OrderedDate], T2.[OrderInstructions], T2.[OrderNote], T2.[OrderHalfPackaged], T2.[OrderPackaged], T2.[OrderPickup], T2.[OrderCheckoutDate], T2.[OrderInactive], T1.[ProductID], T4.[ProductPLUCode], T4.[ProductEANBarcode], T4.[ProductDescription], T4.[CyhperType], T5.[ProductType], T6.[ProductPackaging], T1.[ProductPick], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemWeightBased], T1.[OrderItemNote], T1.[InPickingList], T4.[ProductTypeID], T4.[ProductPackagingID], T1.[OrderItemQuantity] FROM ((((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON T4.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T4.[ProductTypeID]) INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T4.[ProductPackagingID])" _
											+ (Me.sDynWhereString + Me.sDynOrderString)))
			Else
				Me.scmdbuf = ("SELECT TOP " _
							+ ((startRow + maxRows).ToString + "  T1.[OrderID], T2.[EmployeeID], T2.[CompanyID], T3.[CompanyName], T2.[OrderNo], T2.[OrderedDate], T2.[OrderInstructions], T2.[OrderNote], T2.[OrderHalfPackaged], T2.[OrderPackaged], T2.[OrderPickup], T2.[OrderCheckoutDate], T2.[OrderInactive], T1.[ProductID], T4.[ProductPLUCode], T4.[ProductEANBarcode], T4.[ProductDescription], T4.[CyhperType], T5.[ProductType], T6.[ProductPackaging], T1.[ProductPick], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemWeightBased], T1.[OrderItemNote], T1.[InPickingList], T4.[ProductTypeID], T4.[ProductPackagingID], T1.[OrderItemQuantity] FROM ((((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON T4.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T4.[ProductTypeID]) INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T4.[ProductPackagingID])" _
											+ (Me.sDynWhereString + Me.sDynOrderString)))
			End If
		Else
			' A negative maxRows sends no TOP, so every matching row is returned.
			Me.scmdbuf = ("SELECT T1.[OrderID], T2.[EmployeeID], T2.[CompanyID], T3.[CompanyName], T2.[OrderNo], T2.[OrderedDate], T2.[OrderInstructions], T2.[OrderNote], T2.[OrderHalfPackaged], T2.[OrderPackaged], T2.[OrderPickup], T2.[OrderCheckoutDate], T2.[OrderInactive], T1.[ProductID], T4.[ProductPLUCode], T4.[ProductEANBarcode], T4.[ProductDescription], T4.[CyhperType], T5.[ProductType], T6.[ProductPackaging], T1.[ProductPick], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemWeightBased], T1.[OrderItemNote], T1.[InPickingList], T4.[ProductTypeID], T4.[ProductPackagingID], T1.[OrderItemQuantity] FROM ((((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON T4.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T4.[ProductTypeID]) INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T4.[ProductPackagingID])" _
									+ (Me.sDynWhereString + Me.sDynOrderString))
		End If
		' An open transaction is used through its own connection so the read joins it; otherwise a
		' fresh read-only connection is taken from dsDefault.
		If Not (Me.daCurrentTransaction Is Nothing) Then
			Me.connOrdersDetailsSelect2 = Me.dsDefault.GetReadOnlyExternalConnection(Me.daCurrentTransaction.Connection, Me.daCurrentTransaction)
		Else
			Me.connOrdersDetailsSelect2 = Me.dsDefault.GetReadOnlyConnection
		End If
		Me.cmOrdersDetailsSelect2 = Me.connOrdersDetailsSelect2.GetCommand(Me.scmdbuf, false)
		CType(Me.cmOrdersDetailsSelect2,Command).ErrorMask = ErrorMask.RecordNotFoundInDatabase
		' The first row is read without a prior Read call; from here on the command's HasMoreRows
		' flag records whether a current row exists, and every Read below stores its result there.
		Me.OrdersDetailsSelect2 = Me.cmOrdersDetailsSelect2.FetchData
		' Each pass moves one row forward, so after startRow passes the current row is number
		' startRow + 1; the loop stops early if the rows run out.
		Do While (CType(Me.cmOrdersDetailsSelect2,Command).HasMoreRows AndAlso (startRow > 0))
			CType(Me.cmOrdersDetailsSelect2,Command).HasMoreRows = Me.OrdersDetailsSelect2.Read
			startRow = (startRow - 1)
		Loop
		Dim count As Integer = 0
		' count never equals a negative maxRows, so in that case the loop runs until HasMoreRows
		' is False; maxRows 0 loads nothing.
		Do While (CType(Me.cmOrdersDetailsSelect2,Command).HasMoreRows AndAlso (Not (count = maxRows)))
			' Each Db getter receives the matching IsNull flag, which the row assignments below
			' use to write DBNull; column indexes follow the SELECT list, 0 to 30.
			Me.m_OrderID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 0, Me.m__OrderIDIsNull)
			Me.m_EmployeeID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 1, Me.m__EmployeeIDIsNull)
			Me.m_CompanyID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 2, Me.m__CompanyIDIsNull)
			Me.m_CompanyName = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 3, Me.m__CompanyNameIsNull)
			Me.m_OrderNo = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 4, Me.m__OrderNoIsNull)
			Me.m_OrderedDate = Me.dsDefault.Db.GetDateTime(Me.OrdersDetailsSelect2, 5, Me.m__OrderedDateIsNull)
			Me.m_OrderInstructions = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 6, Me.m__OrderInstructionsIsNull)
			Me.m_OrderNote = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 7, Me.m__OrderNoteIsNull)
			Me.m_OrderHalfPackaged = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 8, Me.m__OrderHalfPackagedIsNull)
			Me.m_OrderPackaged = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 9, Me.m__OrderPackagedIsNull)
			Me.m_OrderPickup = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 10, Me.m__OrderPickupIsNull)
			Me.m_OrderCheckoutDate = Me.dsDefault.Db.GetDateTime(Me.OrdersDetailsSelect2, 11, Me.m__OrderCheckoutDateIsNull)
			Me.m_OrderInactive = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 12, Me.m__OrderInactiveIsNull)
			Me.m_ProductID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 13, Me.m__ProductIDIsNull)
			Me.m_ProductPLUCode = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 14, Me.m__ProductPLUCodeIsNull)
			Me.m_ProductEANBarcode = Me.dsDefault.Db.GetInt64(Me.OrdersDetailsSelect2, 15, Me.m__ProductEANBarcodeIsNull)
			Me.m_ProductDescription = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 16, Me.m__ProductDescriptionIsNull)
			Me.m_CyhperType = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 17, Me.m__CyhperTypeIsNull)
			Me.m_ProductType = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 18, Me.m__ProductTypeIsNull)
			Me.m_ProductPackaging = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 19, Me.m__ProductPackagingIsNull)
			Me.m_ProductPick = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 20, Me.m__ProductPickIsNull)
			Me.m_OrderItemType = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 21, Me.m__OrderItemTypeIsNull)
			Me.m_ItemUnitPrice = Me.dsDefault.Db.GetDecimal(Me.OrdersDetailsSelect2, 22, Me.m__ItemUnitPriceIsNull)
			Me.m_ItemQuantity = Me.dsDefault.Db.GetDecimal(Me.OrdersDetailsSelect2, 23, Me.m__ItemQuantityIsNull)
			Me.m_OrderItemWeight = Me.dsDefault.Db.GetDecimal(Me.OrdersDetailsSelect2, 24, Me.m__OrderItemWeightIsNull)
			Me.m_OrderItemWeightBased = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 25, Me.m__OrderItemWeightBasedIsNull)
			Me.m_OrderItemNote = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 26, Me.m__OrderItemNoteIsNull)
			Me.m_InPickingList = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 27, Me.m__InPickingListIsNull)
			Me.m_ProductTypeID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 28, Me.m__ProductTypeIDIsNull)
			Me.m_ProductPackagingID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 29, Me.m__ProductPackagingIDIsNull)
			Me.m_OrderItemQuantity = Me.dsDefault.Db.GetDecimal(Me.OrdersDetailsSelect2, 30, Me.m__OrderItemQuantityIsNull)
			' Reads the order, company and product columns a second time into the same fields; the
			' DataRow is built from these latest values.
			Me.m_EmployeeID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 1, Me.m__EmployeeIDIsNull)
			Me.m_CompanyID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 2, Me.m__CompanyIDIsNull)
			Me.m_OrderNo = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 4, Me.m__OrderNoIsNull)
			Me.m_OrderedDate = Me.dsDefault.Db.GetDateTime(Me.OrdersDetailsSelect2, 5, Me.m__OrderedDateIsNull)
			Me.m_OrderInstructions = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 6, Me.m__OrderInstructionsIsNull)
			Me.m_OrderNote = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 7, Me.m__OrderNoteIsNull)
			Me.m_OrderHalfPackaged = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 8, Me.m__OrderHalfPackagedIsNull)
			Me.m_OrderPackaged = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 9, Me.m__OrderPackagedIsNull)
			Me.m_OrderPickup = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 10, Me.m__OrderPickupIsNull)
			Me.m_OrderCheckoutDate = Me.dsDefault.Db.GetDateTime(Me.OrdersDetailsSelect2, 11, Me.m__OrderCheckoutDateIsNull)
			Me.m_OrderInactive = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 12, Me.m__OrderInactiveIsNull)
			Me.m_CompanyName = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 3, Me.m__CompanyNameIsNull)
			Me.m_ProductPLUCode = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 14, Me.m__ProductPLUCodeIsNull)
			Me.m_ProductEANBarcode = Me.dsDefault.Db.GetInt64(Me.OrdersDetailsSelect2, 15, Me.m__ProductEANBarcodeIsNull)
			Me.m_ProductDescription = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 16, Me.m__ProductDescriptionIsNull)
			Me.m_CyhperType = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 17, Me.m__CyhperTypeIsNull)
			Me.m_ProductTypeID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 28, Me.m__ProductTypeIDIsNull)
			Me.m_ProductPackagingID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 29, Me.m__ProductPackagingIDIsNull)
			Me.m_ProductType = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 18, Me.m__ProductTypeIsNull)
			Me.m_ProductPackaging = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 19, Me.m__ProductPackagingIsNull)
			' Weight-based lines are priced by weight, others by OrderItemQuantity (not
			' ItemQuantity): quantity 3 at 2.50 gives 7.50, while weight 1.2 at 10 gives 12.0.
			If Me.m_OrderItemWeightBased = false Then
				Me.m_ItemTotalPrice = (Me.m_OrderItemQuantity * Me.m_ItemUnitPrice)
			Else
				Me.m_ItemTotalPrice = (Me.m_OrderItemWeight * Me.m_ItemUnitPrice)
			End If
			Me.rowOrdersDetails = Me.PickingSlipViewSet.OrdersDetails.NewOrdersDetailsRow
			' Each column gets DBNull when its IsNull flag was set and the read value otherwise;
			' IIf evaluates both branches, which here are only plain values.
			Me.rowOrdersDetails.Item("OrderID") = CType(IIf(Me.m__OrderIDIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderID),Object)
			Me.rowOrdersDetails.Item("EmployeeID") = CType(IIf(Me.m__EmployeeIDIsNull, CType(System.Convert.DBNull,Object), Me.m_EmployeeID),Object)
			Me.rowOrdersDetails.Item("CompanyID") = CType(IIf(Me.m__CompanyIDIsNull, CType(System.Convert.DBNull,Object), Me.m_CompanyID),Object)
			Me.rowOrdersDetails.Item("CompanyName") = CType(IIf(Me.m__CompanyNameIsNull, CType(System.Convert.DBNull,Object), Me.m_CompanyName),Object)
			Me.rowOrdersDetails.Item("OrderNo") = CType(IIf(Me.m__OrderNoIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderNo),Object)
			Me.rowOrdersDetails.Item("OrderedDate") = CType(IIf(Me.m__OrderedDateIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderedDate),Object)
			Me.rowOrdersDetails.Item("OrderInstructions") = CType(IIf(Me.m__OrderInstructionsIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderInstructions),Object)
			Me.rowOrdersDetails.Item("OrderNote") = CType(IIf(Me.m__OrderNoteIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderNote),Object)
			Me.rowOrdersDetails.Item("OrderHalfPackaged") = CType(IIf(Me.m__OrderHalfPackagedIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderHalfPackaged),Object)
			Me.rowOrdersDetails.Item("OrderPackaged") = CType(IIf(Me.m__OrderPackagedIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderPackaged),Object)
			Me.rowOrdersDetails.Item("OrderPickup") = CType(IIf(Me.m__OrderPickupIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderPickup),Object)
			Me.rowOrdersDetails.Item("OrderCheckoutDate") = CType(IIf(Me.m__OrderCheckoutDateIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderCheckoutDate),Object)
			Me.rowOrdersDetails.Item("OrderInactive") = CType(IIf(Me.m__OrderInactiveIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderInactive),Object)
			Me.rowOrdersDetails.Item("ProductID") = CType(IIf(Me.m__ProductIDIsNull, CType(System.Convert.DBNull,Object), Me.m_ProductID),Object)
			Me.rowOrdersDetails.Item("ProductPLUCode") = CType(IIf(Me.m__ProductPLUCodeIsNull, CType(System.Convert.DBNull,Object), Me.m_ProductPLUCode),Object)
			Me.rowOrdersDetails.Item("ProductEANBarcode") = CType(IIf(Me.m__ProductEANBarcodeIsNull, CType(System.Convert.DBNull,Object), Me.m_ProductEANBarcode),Object)
			Me.rowOrdersDetails.Item("ProductDescription") = CType(IIf(Me.m__ProductDescriptionIsNull, CType(System.Convert.DBNull,Object), Me.m_ProductDescription),Object)
			Me.rowOrdersDetails.Item("CyhperType") = CType(IIf(Me.m__CyhperTypeIsNull, CType(System.Convert.DBNull,Object), Me.m_CyhperType),Object)
			Me.rowOrdersDetails.Item("ProductType") = CType(IIf(Me.m__ProductTypeIsNull, CType(System.Convert.DBNull,Object), Me.m_ProductType),Object)
			Me.rowOrdersDetails.Item("ProductPackaging") = CType(IIf(Me.m__ProductPackagingIsNull, CType(System.Convert.DBNull,Object), Me.m_ProductPackaging),Object)
			Me.rowOrdersDetails.Item("ProductPick") = CType(IIf(Me.m__ProductPickIsNull, CType(System.Convert.DBNull,Object), Me.m_ProductPick),Object)
			Me.rowOrdersDetails.Item("OrderItemType") = CType(IIf(Me.m__OrderItemTypeIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderItemType),Object)
			Me.rowOrdersDetails.Item("ItemUnitPrice") = CType(IIf(Me.m__ItemUnitPriceIsNull, CType(System.Convert.DBNull,Object), Me.m_ItemUnitPrice),Object)
			Me.rowOrdersDetails.Item("ItemQuantity") = CType(IIf(Me.m__ItemQuantityIsNull, CType(System.Convert.DBNull,Object), Me.m_ItemQuantity),Object)
			' ItemTotalPrice has no null branch, so it is always written as a number, even when
			' price, weight or quantity came back null.
			Me.rowOrdersDetails.ItemTotalPrice = Me.m_ItemTotalPrice
			Me.rowOrdersDetails.Item("OrderItemWeight") = CType(IIf(Me.m__OrderItemWeightIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderItemWeight),Object)
			Me.rowOrdersDetails.Item("OrderItemWeightBased") = CType(IIf(Me.m__OrderItemWeightBasedIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderItemWeightBased),Object)
			Me.rowOrdersDetails.Item("OrderItemNote") = CType(IIf(Me.m__OrderItemNoteIsNull, CType(System.Convert.DBNull,Object), Me.m_OrderItemNote),Object)
			Me.rowOrdersDetails.Item("InPickingList") = CType(IIf(Me.m__InPickingListIsNull, CType(System.Convert.DBNull,Object), Me.m_InPickingList),Object)
			' The row is added and accepted before the next Read moves the reader on.
			Me.AddRowOrdersdetails
			count = (count + 1)
			' Advances the reader; False ends the loop after the last row.
			CType(Me.cmOrdersDetailsSelect2,Command).HasMoreRows = Me.OrdersDetailsSelect2.Read
		Loop
		' Reached only when the loop ends without an exception.
		Me.OrdersDetailsSelect2.Close
		Me.dsDefault.CloseConnection(Me.connOrdersDetailsSelect2)
		Me.Cleanup
	End Sub

	''' <summary>
	''' Disposes the current DataStore and creates a new one for the next query. Fill and
	''' FillPage also call this in Finally, so it runs even when the query throws.
	''' </summary>
	Protected Sub Cleanup()
		Me.dsDefault.Dispose
		Me.dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
	End Sub

	''' <summary>
	''' Adds the built row to OrdersDetails and calls AcceptChanges so each loaded row is Unchanged
	''' rather than Added, leaving the set with no pending inserts.
	''' </summary>
	Private Sub AddRowOrdersdetails()
		Me.PickingSlipViewSet.OrdersDetails.AddOrdersDetailsRow(Me.rowOrdersDetails)
		Me.rowOrdersDetails.AcceptChanges
	End Sub

	''' <summary>
	''' Resets every per-fill field to its default so no value from a previous fill carries into the
	''' next one, then chooses the transaction the query will run under.
	''' </summary>
	Private Sub Initialize()
		Me.resourceManager = Deklarit.Utils.ResourceManager.Instance
		Me.AV8intComp = 0
		Me.AV9dtOrder =  DateTime.MinValue
		Me.AV10blnUpd = false
		Me.AV11intOrd = 0
		Me.scmdbuf = ""
		Me.sWhereString = ""
		Me.m_RecordCount = 0
		Me.sDynWhereString = ""
		GXt_char1 = ""
		Me.sDynOrderString = ""
		Me.sDynRevOrderString = ""
		Me.m__OrderIDIsNull = false
		Me.m_OrderID = 0
		Me.m__EmployeeIDIsNull = false
		Me.m_EmployeeID = 0
		Me.m__CompanyIDIsNull = false
		Me.m_CompanyID = 0
		Me.m__CompanyNameIsNull = false
		Me.m_CompanyName = ""
		Me.m__OrderNoIsNull = false
		Me.m_OrderNo = ""
		Me.m__OrderedDateIsNull = false
		Me.m_OrderedDate =  DateTime.MinValue
		Me.m__OrderInstructionsIsNull = false
		Me.m_OrderInstructions = ""
		Me.m__OrderNoteIsNull = false
		Me.m_OrderNote = ""
		Me.m__OrderHalfPackagedIsNull = false
		Me.m_OrderHalfPackaged = false
		Me.m__OrderPackagedIsNull = false
		Me.m_OrderPackaged = false
		Me.m__OrderPickupIsNull = false
		Me.m_OrderPickup = false
		Me.m__OrderCheckoutDateIsNull = false
		Me.m_OrderCheckoutDate =  DateTime.MinValue
		Me.m__OrderInactiveIsNull = false
		Me.m_OrderInactive = false
		Me.m__ProductIDIsNull = false
		Me.m_ProductID = 0
		Me.m__ProductPLUCodeIsNull = false
		Me.m_ProductPLUCode = ""
		Me.m__ProductEANBarcodeIsNull = false
		Me.m_ProductEANBarcode = 0
		Me.m__ProductDescriptionIsNull = false
		Me.m_ProductDescription = ""
		Me.m__CyhperTypeIsNull = false
		Me.m_CyhperType = ""
		Me.m__ProductTypeIsNull = false
		Me.m_ProductType = ""
		Me.m__ProductPackagingIsNull = false
		Me.m_ProductPackaging = ""
		Me.m__ProductPickIsNull = false
		Me.m_ProductPick = false
		Me.m__OrderItemTypeIsNull = false
		Me.m_OrderItemType = ""
		Me.m__ItemUnitPriceIsNull = false
		Me.m_ItemUnitPrice = 0
		Me.m__ItemQuantityIsNull = false
		Me.m_ItemQuantity = 0
		Me.m__OrderItemWeightIsNull = false
		Me.m_OrderItemWeight = 0
		Me.m__OrderItemWeightBasedIsNull = false
		Me.m_OrderItemWeightBased = false
		Me.m__OrderItemNoteIsNull = false
		Me.m_OrderItemNote = ""
		Me.m__InPickingListIsNull = false
		Me.m_InPickingList = false
		Me.m__ProductTypeIDIsNull = false
		Me.m_ProductTypeID = 0
		Me.m__ProductPackagingIDIsNull = false
		Me.m_ProductPackagingID = 0
		Me.m__OrderItemQuantityIsNull = false
		Me.m_OrderItemQuantity = 0
		Me.m_ItemTotalPrice = 0
		' A transaction set through the Transaction property takes precedence while it is open.
		' Otherwise the one stored in the thread's "_Deklarit_Transaction" data slot is used, if any.
		If (Me.Transaction Is Nothing) OrElse (Me.Transaction.Connection Is Nothing) Then
			' A slot holding no data gives Nothing, and the query then runs on a new read-only
			' connection.
			Me.Transaction = CType(Threading.Thread.GetData(Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")),IDbTransaction)
		End If
	End Sub

End Class
