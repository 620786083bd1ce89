' Reads order-line rows for one company and one ordered date from SQL Server into the
' OrdersDetails table of an OrderRptViewDataSet, joining each line with its product, product type,
' packaging, order header and company. Fill and FillPage store the two keys in fields, rebuild the
' ORDER BY text from Order, and then executePrivate builds the SELECT with the optional Filter
' text, binds the keys, skips rows for paging, computes ItemTotalPrice and appends each row.
' GetRecordCount runs a COUNT over the same joins and conditions so that paging totals agree with
' the fill. The parameterless and untyped overloads take their keys from the array that
' GetFillParameters creates, so that array must be requested and given values first. Filter, Order
' and Transaction persist on the instance between calls, while the DataStore is disposed and
' rebuilt after every fill.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections
Imports System.Threading
Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Resources

''' <summary>
''' Implements the IDataAdapter contract over one fixed joined query; Update always throws, so the
''' adapter only reads. Inheriting MarshalByRefObject lets code in another application domain use an
''' instance by reference.
''' </summary>
Public Class OrderRptViewDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter, IOrderRptViewDataAdapter

	'************ Attributes ****************
	Private OrderRptViewSet As OrderRptViewDataSet
	''' <summary>
	''' When this holds a transaction, executePrivate reads through that transaction's connection
	''' instead of opening its own; initialize may take it from the thread's named data slot.
	''' </summary>
	Private daCurrentTransaction As IDbTransaction
	''' <summary>
	''' Raw text last given to Filter; the getter returns it unchanged.
	''' </summary>
	Private filterCondition As String
	''' <summary>
	''' Derived from filterCondition by QueryHelper.AddFilterString and pasted verbatim between
	''' WHERE and the fixed conditions of both the count and the fill query; while Filter has never
	''' been set it is Nothing, which VB string concatenation treats as empty.
	''' </summary>
	Private filterString As String
	Private filterStringCond As String
	''' <summary>
	''' ORDER BY text appended to the fill query; recomputed at each Fill and FillPage, so changes
	''' made to Order after construction take effect on the next fill.
	''' </summary>
	Private orderString As String
	''' <summary>
	''' Holds OrderAttribute items; an empty list produces no ORDER BY clause at all.
	''' </summary>
	Private orderArray As ArrayList
	'************* Parameters ***************
	Private fillDataParameters() As SqlParameter
	'************ Variables *****************
	Private rowOrdersDetails As OrderRptViewDataSet.OrdersDetailsRow
	''' <summary>
	''' Working fields for the current reader row, overwritten column by column in executePrivate
	''' and reset in initialize before each fill.
	''' </summary>
	Private m_CompanyStatus As Short
	Private AV8intComp As Integer
	''' <summary>
	''' m_RecordCount is written only by GetInternalRecordCount; the other integers hold the current
	''' row's values.
	''' </summary>
	Private m_RecordCount, m_OrderID, m_EmployeeID, m_CompanyID, m_ProductID, m_OrderDetailsID, m_ProductTypeID, m_ProductPackagingID As Integer
	''' <summary>
	''' m_ItemTotalPrice is computed from the others and never read from the database.
	''' </summary>
	Private m_OrderDiscount, m_ItemUnitPrice, m_ItemQuantity, m_OrderItemWeight, m_OrderItemQuantity, m_ItemTotalPrice As Decimal
	''' <summary>
	''' Holds the SELECT text built for the current fill; its TOP clause depends on startRow and
	''' maxRows.
	''' </summary>
	Private scmdbuf As String
	Private AV9dtOrder, m_OrderedDate, m_OrderCheckoutDate As DateTime
	''' <summary>
	''' Each flag is set by the matching dsDefault.Db getter and decides whether the row column
	''' receives DBNull or the value field.
	''' </summary>
	Private m__OrderIDIsNull, m__EmployeeIDIsNull, m__CompanyIDIsNull, m__CompanyNameIsNull, m__CompanyStatusIsNull, m__CompanyCreditDaysIsNull, m__OrderNoIsNull, m__OrderedDateIsNull, m__OrderInstructionsIsNull, m__OrderNoteIsNull, m__OrderDiscountIsNull, m__OrderHalfPackagedIsNull, m__OrderPackagedIsNull, m__OrderPickupIsNull, m__OrderCheckoutDateIsNull, m__OrderInactiveIsNull, m__ProductIDIsNull, m__ProductPLUCodeIsNull, m__ProductDescriptionIsNull, m__ProductTypeIsNull, m__ProductPackagingIsNull, m__ProductCustomText1IsNull, m__ProductCustomText2IsNull, m__ProductCustomText3IsNull, m__ProductCustomText4IsNull, m__ProductCustomText5IsNull, m__ProductPickIsNull, m__OrderItemTypeIsNull, m__ItemUnitPriceIsNull, m__ItemQuantityIsNull, m__OrderItemWeightIsNull, m__OrderItemWeightBasedIsNull, m__OrderDetailsIDIsNull, m__ProductTypeIDIsNull, m__ProductPackagingIDIsNull, m__OrderItemQuantityIsNull As Boolean
	Private m_OrderHalfPackaged, m_OrderPackaged, m_OrderPickup, m_OrderInactive, m_ProductPick, m_OrderItemWeightBased As Boolean
	Private m_CompanyName, m_CompanyCreditDays, m_OrderNo, m_OrderInstructions, m_OrderNote, m_ProductPLUCode, m_ProductDescription, m_ProductType, m_ProductPackaging, m_ProductCustomText1, m_ProductCustomText2, m_ProductCustomText3, m_ProductCustomText4, m_ProductCustomText5, m_OrderItemType As String
	'************ Data Store ****************
	Private dsDefault As Deklarit.Data.DataStore
	Private resourceManager As System.Resources.ResourceManager
	'************ Command Objects ***********
	Private connOrdersDetailsSelect1 As ReadOnlyConnection
	''' <summary>
	''' The Select1 command and reader serve only the count query, while the Select2 trio below
	''' serves only the fill query, so a count and a fill do not share command objects.
	''' </summary>
	Private cmOrdersDetailsSelect1 As ReadOnlyCommand
	Private OrdersDetailsSelect1 As IDataReader
	Private connOrdersDetailsSelect2 As ReadOnlyConnection
	Private cmOrdersDetailsSelect2 As ReadOnlyCommand
	Private OrdersDetailsSelect2 As IDataReader
	'************ Attribute Names ***********
	Private Shared attributeNames() As String = {"T1.[OrderID]", "T5.[EmployeeID]", "T5.[CompanyID]", "T6.[CompanyName]", "T6.[CompanyStatus]", "T6.[CompanyCreditDays]", "T5.[OrderNo]", "T5.[OrderedDate]", "T5.[OrderInstructions]", "T5.[OrderNote]", "T5.[OrderDiscount]", "T5.[OrderHalfPackaged]", "T5.[OrderPackaged]", "T5.[OrderPickup]", "T5.[OrderCheckoutDate]", "T5.[OrderInactive]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T3.[ProductType]", "T4.[ProductPackaging]", "T2.[ProductCustomText1]", "T2.[ProductCustomText2]", "T2.[ProductCustomText3]", "T2.[ProductCustomText4]", "T2.[ProductCustomText5]", "T1.[ProductPick]", "T1.[OrderItemType]", "T1.[ItemUnitPrice]", "T1.[ItemQuantity]", "T1.[OrderItemWeight]", "T1.[OrderItemWeightBased]", "T1.[OrderDetailsID]"}

	'***************************************************************
	'*    DataAdapter Constructor
	'***************************************************************
	Public Sub New()
		' Built from the same handler and connection string that cleanup uses when it replaces the
		' store.
		dsDefault = New Deklarit.Data.DataStore(New SqlServerHandler, Configuration.ConnectionString)
		' Must run before GetOrderString, which reads Order.Count and would fail on a list that is
		' still Nothing.
		init_order_Ordersdetails()
		' The list is empty here, so orderString starts as an empty string.
		Me.orderString = GetOrderString(Order)
	End Sub

	''' <summary>
	''' Keeps its value across fills; initialize replaces it only when it is Nothing or its
	''' Connection is Nothing.
	''' </summary>
	Public Property Transaction() As IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set(ByVal Value As IDbTransaction)
			daCurrentTransaction = Value
		End Set
	End Property


	''' <summary>
	''' The same list object is read by GetOrderString at every fill; setting it to Nothing makes
	''' the next fill throw at ListOrder.Count.
	''' </summary>
	Public Property Order() As ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal Value As ArrayList)
			orderArray = Value
		End Set
	End Property

	'***************************************************************
	'*    Return a textual representation of order
	'*    Example: ORDER BY ProductID, CatalogID DESC
	'***************************************************************
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		' Prefixes the first item with ORDER BY and each later item with a comma. For [OrderNo
		' ascending, OrderedDate descending] the result is " ORDER BY  T5.[OrderNo],
		' T5.[OrderedDate] DESC"; an empty list returns "" so nothing is appended to the query.
		Dim localOrderString As String = ""
		Dim strOrder As String = ""
		If ListOrder.Count > 0 Then strOrder = " ORDER BY "
		Dim orderPart As OrderAttribute
		Dim enumOrder As IEnumerator = ListOrder.GetEnumerator()
		Do While enumOrder.MoveNext()
			' Any item that is not an OrderAttribute raises InvalidCastException here.
			orderPart = CType(enumOrder.Current, OrderAttribute)
			If orderPart.OrderAttributeAscending Then
				localOrderString = localOrderString + strOrder + " " + orderPart.OrderAttributeString
			Else
				localOrderString = localOrderString + strOrder + " " + orderPart.OrderAttributeString + " DESC"
			End If
			' From the second item on, the separator is a comma instead of the clause keyword.
			strOrder = ", "
		Loop
		Return localOrderString
	End Function

#Region "Interface Implementation"
	''' <summary>
	''' The getter always reports Passthrough and the setter discards its value, so callers cannot
	''' change this setting.
	''' </summary>
	Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
		Get
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As MissingMappingAction)
		End Set
	End Property
	'-------------------

	Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
		Get
			' Fixed at Ignore in the same way; assignments have no effect.
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As MissingSchemaAction)
		End Set
	End Property
	'-------------------

	Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
		Get
			' A new empty collection is created on every read, so mappings added to it are not
			' kept and have no effect on filling.
			Dim ColMap As System.Data.Common.DataTableMappingCollection
			ColMap = New System.Data.Common.DataTableMappingCollection
			Return ColMap
		End Get
	End Property
	'-------------------

	Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
		'default implementation. A dataReader could be added to fetch the schema 
		Dim tables(dataSet.Tables.Count - 1) As DataTable
		' Returns the tables already present in the DataSet without touching the database; an
		' empty set yields a zero-length array because the bound is Count - 1.
		dataSet.Tables.CopyTo(tables, 0)
		Return tables
	End Function
	'-------------------

	Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
		' Writing back is not supported; any call throws.
		Throw New InvalidOperationException
	End Function
	'-------------------

	Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
		' The array is created once and the same two parameter objects are returned on later
		' calls, so the caller sets Value on index 0 (company id) and index 1 (date) and the
		' parameterless Fill and FillPage overloads then parse those values.
		If fillDataParameters Is Nothing Then
			Dim intCompanyIDParam As New SqlParameter("intCompanyID", SqlDbType.Int)
			Dim dtOrderedDateParam As New SqlParameter("dtOrderedDate", SqlDbType.DateTime)
			ReDim fillDataParameters(1)
			fillDataParameters(0) = intCompanyIDParam
			fillDataParameters(1) = dtOrderedDateParam
		End If
		Return fillDataParameters
	End Function
	'-------------------

	Public Overridable Overloads Function Fill(ByVal dataSet As OrderRptViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime) As Integer Implements IOrderRptViewDataAdapter.Fill
		' The target set is stored before initialize, which resets every key and working field;
		' the keys are therefore assigned only after that call.
		Me.OrderRptViewSet = dataSet
		initialize()
		AV8intComp = intCompanyID
		' GetInternalRecordCount passes its date through the same call, so the count and the fill
		' compare OrderedDate with equal values.
		AV9dtOrder = DateTimeUtil.ResetMilliseconds(dtOrderedDate)
		' Rebuilt here so the current contents of Order are used even if the list changed since
		' construction.
		Me.orderString = GetOrderString(Order)
		Try
			' startRow 0 with maxRows -1 means no TOP clause and no skipped rows, so every
			' matching row is copied.
			executePrivate(0, -1)
		Finally
			' Runs whether or not executePrivate throws; on success executePrivate has already
			' called cleanup once.
			cleanup()
		End Try
		' Always 0, not the number of rows added; callers read the table or call GetRecordCount
		' for a count.
		Return 0
	End Function
	'-------------------

	Public Overridable Overloads Function FillPage(ByVal dataSet As OrderRptViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderRptViewDataAdapter.FillPage
		Me.OrderRptViewSet = dataSet
		initialize()
		AV8intComp = intCompanyID
		AV9dtOrder = DateTimeUtil.ResetMilliseconds(dtOrderedDate)
		Me.orderString = GetOrderString(Order)
		Try
			' Paging is passed through unchanged; see executePrivate for how startRow and maxRows
			' shape the query and the loops.
			executePrivate(startRow, maxRows)
		Finally
			cleanup()
		End Try
		Return 0
	End Function
	'-------------------

	Public Overridable Function GetRecordCount(ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime) As Integer Implements IOrderRptViewDataAdapter.GetRecordCount
		' Runs a separate COUNT query and stores the result in m_RecordCount as well as returning
		' it.
		Return Me.GetInternalRecordCount(intCompanyID, dtOrderedDate)
	End Function
	'-------------------

	Private Function GetInternalRecordCount(ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime) As Integer
		' The count always opens its own read-only connection and does not consult Transaction,
		' and it does not call cleanup afterwards.
		Me.connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
		' This count uses the same joins, conditions and Filter as the fill query.
		Me.cmOrdersDetailsSelect1 = Me.connOrdersDetailsSelect1.GetCommand(
			"SELECT COUNT(*) FROM " +
			"((((([OrdersDetails] T1 " +
			"INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) " +
			"INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) " +
			"INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) " +
			"INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) " +
			"LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) " +
			"WHERE " + filterString + " (T5.[CompanyID] = @intCompanyID) AND (T5.[OrderedDate] = @dtOrderedDate) " +
			"", False)

		' Parameters are added only when the command has none, and their positions 0 and 1 are the
		' ones SetParameter addresses below.
		If Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
			Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@intCompanyID", SqlDbType.Int))
			Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dtOrderedDate", SqlDbType.DateTime))
		End If
		Me.cmOrdersDetailsSelect1.SetParameter(0, intCompanyID)
		' The date goes through the same ResetMilliseconds step that Fill applies.
		Me.cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dtOrderedDate))
		Me.cmOrdersDetailsSelect1.ErrorMask = ErrorMask.ExecuteReader_ReturnsNoRecords
		OrdersDetailsSelect1 = Nothing
		Try
			OrdersDetailsSelect1 = Me.cmOrdersDetailsSelect1.FetchData()
			' COUNT(*) returns one row; a DBNull in its first column is treated as a count of 0.
			If OrdersDetailsSelect1.IsDBNull(0) Then
				m_RecordCount = 0
			Else
				m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
			End If
		Finally
			' The reader is closed only if FetchData returned one, but the connection is closed in
			' every case.
			If Not (OrdersDetailsSelect1 Is Nothing) Then OrdersDetailsSelect1.Close()
			dsDefault.CloseConnection(connOrdersDetailsSelect1)
		End Try
		Return Me.m_RecordCount

	End Function
	'-------------------

	Public Overridable Overloads Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IOrderRptViewDataAdapter.Fill
		' The typed overload reads its keys from fillDataParameters.
		Me.OrderRptViewSet = TryCast(dataSet, OrderRptViewDataSet)
		If (Not (Me.OrderRptViewSet) Is Nothing) Then
			' A typed set is filled directly through the overload that reads keys from
			' fillDataParameters.
			Return Fill(Me.OrderRptViewSet)
		End If
		' Any other DataSet is filled indirectly: rows go into a fresh typed set, which
		' DataSet.Merge then copies into the caller's set by table name.
		Me.OrderRptViewSet = New OrderRptViewDataSet
		Me.Fill(Me.OrderRptViewSet)
		dataSet.Merge(Me.OrderRptViewSet)
		Return 0
	End Function
	'-------------------

	Public Overridable Overloads Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderRptViewDataAdapter.FillPage
		' Same dispatch as the untyped Fill: a typed set is paged directly, any other set is paged
		' into a fresh typed set and merged.
		Me.OrderRptViewSet = TryCast(dataSet, OrderRptViewDataSet)
		If (Not (Me.OrderRptViewSet) Is Nothing) Then
			Return FillPage(Me.OrderRptViewSet, startRow, maxRows)
		End If
		Me.OrderRptViewSet = New OrderRptViewDataSet
		Me.FillPage(Me.OrderRptViewSet, startRow, maxRows)
		dataSet.Merge(Me.OrderRptViewSet)
		Return 0
	End Function
	'-------------------

	Public Overridable Overloads Function Fill(ByVal dataSet As OrderRptViewDataSet) As Integer Implements IOrderRptViewDataAdapter.Fill
		' Without a prior GetFillParameters call this overload throws ArgumentException. Values
		' are parsed from their ToString text, so a Value left as Nothing fails, and the date text
		' is parsed with the current culture.
		If (Not (fillDataParameters) Is Nothing) Then
			Fill(dataSet, _
			Integer.Parse(fillDataParameters(0).Value.ToString()), _
			DateTime.Parse(fillDataParameters(1).Value.ToString()))
		Else
			Throw New ArgumentException
		End If
		Return 0
	End Function
	'-------------------

	Public Overridable Overloads Function FillPage(ByVal dataSet As OrderRptViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderRptViewDataAdapter.FillPage
		' Same key handling as the parameterless Fill, with startRow and maxRows forwarded.
		If (Not (fillDataParameters) Is Nothing) Then
			FillPage(dataSet, _
			Integer.Parse(fillDataParameters(0).Value.ToString()), _
			DateTime.Parse(fillDataParameters(1).Value.ToString()), _
			startRow, _
			maxRows)
		Else
			Throw New ArgumentException
		End If
		Return 0
	End Function
	'-------------------

	Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

		' With a transaction set, the query runs on its connection inside that transaction, so
		' rows not yet committed by it are visible.
		If Not (Me.daCurrentTransaction Is Nothing) Then
			Me.connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(Me.daCurrentTransaction.Connection, Me.daCurrentTransaction)
		Else
			Me.connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
		End If

		' A non-negative maxRows adds a TOP clause so the server returns no more rows than the
		' page needs.
		If maxRows >= 0 Then
			' For the first page the limit is just maxRows.
			If startRow = 0 Then
				scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T1.[OrderID], T5.[EmployeeID], T5.[CompanyID], T6.[CompanyName], T6.[CompanyStatus], T6.[CompanyCreditDays], T5.[OrderNo], T5.[OrderedDate], T5.[OrderInstructions], T5.[OrderNote], T5.[OrderDiscount], T5.[OrderHalfPackaged], T5.[OrderPackaged], T5.[OrderPickup], T5.[OrderCheckoutDate], T5.[OrderInactive], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T3.[ProductType], T4.[ProductPackaging], T2.[ProductCustomText1], T2.[ProductCustomText2], T2.[ProductCustomText3], T2.[ProductCustomText4], T2.[ProductCustomText5], T1.[ProductPick], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemWeightBased], T1.[OrderDetailsID], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemQuantity] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " + filterString + " (T5.[CompanyID] = @intCompanyID) AND (T5.[OrderedDate] = @dtOrderedDate)" + Me.orderString + ""
			Else
				' For later pages the server returns the skipped rows as well: startRow 20 and
				' maxRows 10 give TOP 30, the skip loop passes 20 of them and the copy loop keeps
				' 10.
				scmdbuf = "SELECT TOP " + (startRow + (maxRows)).ToString() + "  T1.[OrderID], T5.[EmployeeID], T5.[CompanyID], T6.[CompanyName], T6.[CompanyStatus], T6.[CompanyCreditDays], T5.[OrderNo], T5.[OrderedDate], T5.[OrderInstructions], T5.[OrderNote], T5.[OrderDiscount], T5.[OrderHalfPackaged], T5.[OrderPackaged], T5.[OrderPickup], T5.[OrderCheckoutDate], T5.[OrderInactive], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T3.[ProductType], T4.[ProductPackaging], T2.[ProductCustomText1], T2.[ProductCustomText2], T2.[ProductCustomText3], T2.[ProductCustomText4], T2.[ProductCustomText5], T1.[ProductPick], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemWeightBased], T1.[OrderDetailsID], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemQuantity] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " + filterString + " (T5.[CompanyID] = @intCompanyID) AND (T5.[OrderedDate] = @dtOrderedDate)" + Me.orderString + ""
			End If
		Else
			' A negative maxRows drops TOP entirely, so all matching rows come back; startRow
			' still skips the leading ones.
			scmdbuf = "SELECT T1.[OrderID], T5.[EmployeeID], T5.[CompanyID], T6.[CompanyName], T6.[CompanyStatus], T6.[CompanyCreditDays], T5.[OrderNo], T5.[OrderedDate], T5.[OrderInstructions], T5.[OrderNote], T5.[OrderDiscount], T5.[OrderHalfPackaged], T5.[OrderPackaged], T5.[OrderPickup], T5.[OrderCheckoutDate], T5.[OrderInactive], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T3.[ProductType], T4.[ProductPackaging], T2.[ProductCustomText1], T2.[ProductCustomText2], T2.[ProductCustomText3], T2.[ProductCustomText4], T2.[ProductCustomText5], T1.[ProductPick], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemWeightBased], T1.[OrderDetailsID], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemQuantity] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " + filterString + " (T5.[CompanyID] = @intCompanyID) AND (T5.[OrderedDate] = @dtOrderedDate)" + Me.orderString + " "
		End If

		Me.cmOrdersDetailsSelect2 = Me.connOrdersDetailsSelect2.GetCommand(scmdbuf, False)
		' Same parameter setup as the count query; positions 0 and 1 match the SetParameter calls
		' that follow.
		If Me.cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
			Me.cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@intCompanyID", SqlDbType.Int))
			Me.cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dtOrderedDate", SqlDbType.DateTime))
		End If
		Me.cmOrdersDetailsSelect2.SetParameter(0, AV8intComp)
		Me.cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dtOrder)
		Me.cmOrdersDetailsSelect2.ErrorMask = ErrorMask.ExecuteReader_ReturnsNoRecords
		' The copy loop reads the current row before it ever calls Read, so a true HasMoreRows
		' after FetchData means the reader already sits on the first row.
		OrdersDetailsSelect2 = Me.cmOrdersDetailsSelect2.FetchData()

		' Each Read moves past one row and uses up one unit of startRow; if rows run out first,
		' HasMoreRows is false and the copy loop does not run.
		Do While Me.cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
			Me.cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
			startRow -= 1
		Loop

		' Counts rows copied on this page; with maxRows -1 it never equals maxRows, so copying
		' stops only when rows run out, and with maxRows 0 it stops at once.
		Dim processedRows As Integer = 0
		Do While Me.cmOrdersDetailsSelect2.HasMoreRows AndAlso processedRows <> maxRows
			' Column indices follow the SELECT list order, 0 to 35; adding or moving a column in
			' the query means shifting these indices to match.
			m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
			m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__EmployeeIDIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 2, m__CompanyIDIsNull)
			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__CompanyNameIsNull)
			m_CompanyStatus = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 4, m__CompanyStatusIsNull)
			m_CompanyCreditDays = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CompanyCreditDaysIsNull)
			m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__OrderNoIsNull)
			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 7, m__OrderedDateIsNull)
			m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__OrderInstructionsIsNull)
			m_OrderNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__OrderNoteIsNull)
			m_OrderDiscount = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 10, m__OrderDiscountIsNull)
			m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 11, m__OrderHalfPackagedIsNull)
			m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 12, m__OrderPackagedIsNull)
			m_OrderPickup = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 13, m__OrderPickupIsNull)
			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 14, m__OrderCheckoutDateIsNull)
			m_OrderInactive = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 15, m__OrderInactiveIsNull)
			m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 16, m__ProductIDIsNull)
			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 17, m__ProductPLUCodeIsNull)
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 18, m__ProductDescriptionIsNull)
			m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 19, m__ProductTypeIsNull)
			m_ProductPackaging = dsDefault.Db.GetString(OrdersDetailsSelect2, 20, m__ProductPackagingIsNull)
			m_ProductCustomText1 = dsDefault.Db.GetString(OrdersDetailsSelect2, 21, m__ProductCustomText1IsNull)
			m_ProductCustomText2 = dsDefault.Db.GetString(OrdersDetailsSelect2, 22, m__ProductCustomText2IsNull)
			m_ProductCustomText3 = dsDefault.Db.GetString(OrdersDetailsSelect2, 23, m__ProductCustomText3IsNull)
			m_ProductCustomText4 = dsDefault.Db.GetString(OrdersDetailsSelect2, 24, m__ProductCustomText4IsNull)
			m_ProductCustomText5 = dsDefault.Db.GetString(OrdersDetailsSelect2, 25, m__ProductCustomText5IsNull)
			m_ProductPick = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 26, m__ProductPickIsNull)
			m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 27, m__OrderItemTypeIsNull)
			m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 28, m__ItemUnitPriceIsNull)
			m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 29, m__ItemQuantityIsNull)
			m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 30, m__OrderItemWeightIsNull)
			m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 31, m__OrderItemWeightBasedIsNull)
			m_OrderDetailsID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 32, m__OrderDetailsIDIsNull)
			m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 33, m__ProductTypeIDIsNull)
			m_ProductPackagingID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 34, m__ProductPackagingIDIsNull)
			m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 35, m__OrderItemQuantityIsNull)
			'***************************************************************
			'* Do the calculations
			'***************************************************************
			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 17, m__ProductPLUCodeIsNull) 'Renglones pantalla 1
			' These repeat reads of the current row overwrite each field and its null flag from
			' the same column, so the values written into the row below are those of this row.
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 18, m__ProductDescriptionIsNull) 'Renglones pantalla 1
			m_ProductCustomText1 = dsDefault.Db.GetString(OrdersDetailsSelect2, 21, m__ProductCustomText1IsNull) 'Renglones pantalla 1
			m_ProductCustomText2 = dsDefault.Db.GetString(OrdersDetailsSelect2, 22, m__ProductCustomText2IsNull) 'Renglones pantalla 1
			m_ProductCustomText3 = dsDefault.Db.GetString(OrdersDetailsSelect2, 23, m__ProductCustomText3IsNull) 'Renglones pantalla 1
			m_ProductCustomText4 = dsDefault.Db.GetString(OrdersDetailsSelect2, 24, m__ProductCustomText4IsNull) 'Renglones pantalla 1
			m_ProductCustomText5 = dsDefault.Db.GetString(OrdersDetailsSelect2, 25, m__ProductCustomText5IsNull) 'Renglones pantalla 1
			m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 33, m__ProductTypeIDIsNull) 'Renglones pantalla 1
			m_ProductPackagingID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 34, m__ProductPackagingIDIsNull) 'Renglones pantalla 1
			m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 19, m__ProductTypeIsNull) 'Renglones pantalla 1
			m_ProductPackaging = dsDefault.Db.GetString(OrdersDetailsSelect2, 20, m__ProductPackagingIsNull) 'Renglones pantalla 1
			m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__EmployeeIDIsNull) 'Salta pantalla
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 2, m__CompanyIDIsNull) 'Salta pantalla
			m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__OrderNoIsNull) 'Salta pantalla
			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 7, m__OrderedDateIsNull) 'Salta pantalla
			m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__OrderInstructionsIsNull) 'Salta pantalla
			m_OrderNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__OrderNoteIsNull) 'Salta pantalla
			m_OrderDiscount = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 10, m__OrderDiscountIsNull) 'Salta pantalla
			m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 11, m__OrderHalfPackagedIsNull) 'Salta pantalla
			m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 12, m__OrderPackagedIsNull) 'Salta pantalla
			m_OrderPickup = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 13, m__OrderPickupIsNull) 'Salta pantalla
			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 14, m__OrderCheckoutDateIsNull) 'Salta pantalla
			m_OrderInactive = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 15, m__OrderInactiveIsNull) 'Salta pantalla
			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__CompanyNameIsNull) 'Renglones pantalla 0
			m_CompanyStatus = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 4, m__CompanyStatusIsNull) 'Renglones pantalla 0
			m_CompanyCreditDays = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CompanyCreditDaysIsNull) 'Renglones pantalla 0
			' The total uses OrderItemQuantity (column 35), not ItemQuantity, unless the line is
			' weight based. Example: quantity 3 at 4.50 gives 13.50; a weight-based line of 2.25
			' at 4.00 gives 9.00.
			If Not m_OrderItemWeightBased Then
				m_ItemTotalPrice = m_OrderItemQuantity * m_ItemUnitPrice
			Else
				m_ItemTotalPrice = m_OrderItemWeight * m_ItemUnitPrice
			End If
			' A new row with the table's schema; it does not join the table until
			' addRowOrdersdetails runs.
			rowOrdersDetails = OrderRptViewSet.OrdersDetails.NewOrdersDetailsRow()
			' IIf evaluates both operands and returns Object; the flag chooses between DBNull and
			' the value, so a null column never shows up as the default 0, "" or MinValue.
			rowOrdersDetails("OrderID") = (IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID))
			rowOrdersDetails("EmployeeID") = (IIf(m__EmployeeIDIsNull, Convert.DBNull, m_EmployeeID))
			rowOrdersDetails("CompanyID") = (IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID))
			rowOrdersDetails("CompanyName") = (IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName))
			rowOrdersDetails("CompanyStatus") = (IIf(m__CompanyStatusIsNull, Convert.DBNull, m_CompanyStatus))
			rowOrdersDetails("CompanyCreditDays") = (IIf(m__CompanyCreditDaysIsNull, Convert.DBNull, m_CompanyCreditDays))
			rowOrdersDetails("OrderNo") = (IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo))
			rowOrdersDetails("OrderedDate") = (IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate))
			rowOrdersDetails("OrderInstructions") = (IIf(m__OrderInstructionsIsNull, Convert.DBNull, m_OrderInstructions))
			rowOrdersDetails("OrderNote") = (IIf(m__OrderNoteIsNull, Convert.DBNull, m_OrderNote))
			rowOrdersDetails("OrderDiscount") = (IIf(m__OrderDiscountIsNull, Convert.DBNull, m_OrderDiscount))
			rowOrdersDetails("OrderHalfPackaged") = (IIf(m__OrderHalfPackagedIsNull, Convert.DBNull, m_OrderHalfPackaged))
			rowOrdersDetails("OrderPackaged") = (IIf(m__OrderPackagedIsNull, Convert.DBNull, m_OrderPackaged))
			rowOrdersDetails("OrderPickup") = (IIf(m__OrderPickupIsNull, Convert.DBNull, m_OrderPickup))
			rowOrdersDetails("OrderCheckoutDate") = (IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate))
			rowOrdersDetails("OrderInactive") = (IIf(m__OrderInactiveIsNull, Convert.DBNull, m_OrderInactive))
			rowOrdersDetails("ProductID") = (IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID))
			rowOrdersDetails("ProductPLUCode") = (IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode))
			rowOrdersDetails("ProductDescription") = (IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription))
			rowOrdersDetails("ProductType") = (IIf(m__ProductTypeIsNull, Convert.DBNull, m_ProductType))
			rowOrdersDetails("ProductPackaging") = (IIf(m__ProductPackagingIsNull, Convert.DBNull, m_ProductPackaging))
			rowOrdersDetails("ProductCustomText1") = (IIf(m__ProductCustomText1IsNull, Convert.DBNull, m_ProductCustomText1))
			rowOrdersDetails("ProductCustomText2") = (IIf(m__ProductCustomText2IsNull, Convert.DBNull, m_ProductCustomText2))
			rowOrdersDetails("ProductCustomText3") = (IIf(m__ProductCustomText3IsNull, Convert.DBNull, m_ProductCustomText3))
			rowOrdersDetails("ProductCustomText4") = (IIf(m__ProductCustomText4IsNull, Convert.DBNull, m_ProductCustomText4))
			rowOrdersDetails("ProductCustomText5") = (IIf(m__ProductCustomText5IsNull, Convert.DBNull, m_ProductCustomText5))
			rowOrdersDetails("ProductPick") = (IIf(m__ProductPickIsNull, Convert.DBNull, m_ProductPick))
			rowOrdersDetails("OrderItemType") = (IIf(m__OrderItemTypeIsNull, Convert.DBNull, m_OrderItemType))
			rowOrdersDetails("ItemUnitPrice") = (IIf(m__ItemUnitPriceIsNull, Convert.DBNull, m_ItemUnitPrice))
			rowOrdersDetails("ItemQuantity") = (IIf(m__ItemQuantityIsNull, Convert.DBNull, m_ItemQuantity))
			' Assigned through the typed property with the computed number, so this column never
			' receives DBNull, even when the price or quantity column was null.
			rowOrdersDetails.ItemTotalPrice = m_ItemTotalPrice
			rowOrdersDetails("OrderItemWeight") = (IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight))
			rowOrdersDetails("OrderItemWeightBased") = (IIf(m__OrderItemWeightBasedIsNull, Convert.DBNull, m_OrderItemWeightBased))
			rowOrdersDetails("OrderDetailsID") = (IIf(m__OrderDetailsIDIsNull, Convert.DBNull, m_OrderDetailsID))
			' The row is added and accepted before the reader advances, so rows appear in the
			' table in query order.
			AddRowOrdersdetails()
			processedRows += 1

			' Advancing last is what lets the next pass read a fresh row; a false result ends the
			' loop.
			Me.cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
		Loop

		' Reached only when nothing above threw; on failure only the cleanup in the caller's
		' Finally runs.
		OrdersDetailsSelect2.Close()
		dsDefault.CloseConnection(connOrdersDetailsSelect2)
		cleanup()
	End Sub
	'-------------------

#End Region

	'***************************************************************
	'*    Cleanup method
	'***************************************************************
	Protected Sub cleanup()
		' The store is disposed and replaced with a new one built from the same arguments as in
		' New, so the next call starts with a fresh DataStore.
		dsDefault.Dispose()
		dsDefault = New Deklarit.Data.DataStore(New SqlServerHandler, Configuration.ConnectionString)
	End Sub

	Private Sub addRowOrdersdetails()
		' AcceptChanges marks the row Unchanged, so the set does not report it as a pending insert
		' and GetChanges leaves it out.
		OrderRptViewSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
		rowOrdersDetails.AcceptChanges()
	End Sub

	''' <summary>
	''' Affects both the count and the fill query; the getter returns the raw text, not the form
	''' that is pasted into SQL.
	''' </summary>
	Public Property Filter() As String Implements IOrderRptViewDataAdapter.Filter
		Get
			Return filterCondition
		End Get
		Set(ByVal Value As String)
			Me.filterCondition = Value
			Me.filterString = QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property

	Private Sub init_order_ordersdetails()
		' A new empty list means no ORDER BY until OrderAttribute items are added.
		Me.Order = New ArrayList
	End Sub

	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		' The enum value is used directly as an index into attributeNames, whose 33 entries line
		' up with members 0 to 32; any other value raises IndexOutOfRangeException.
		Return attributeNames(attribute)
	End Function

	'***************************************************************
	'*    Initialize attributes, variables and queues
	'***************************************************************
	Private Sub initialize()
		' Every key, value and null flag is reset so that values from an earlier fill on the same
		' instance cannot carry into this one.
		resourceManager = Deklarit.Utils.ResourceManager.Instance
		AV8intComp = 0
		AV9dtOrder = DateTime.MinValue
		m_RecordCount = 0
		scmdbuf = ""
		m__OrderIDIsNull = False
		m_OrderID = 0
		m__EmployeeIDIsNull = False
		m_EmployeeID = 0
		m__CompanyIDIsNull = False
		m_CompanyID = 0
		m__CompanyNameIsNull = False
		m_CompanyName = ""
		m__CompanyStatusIsNull = False
		m_CompanyStatus = 0
		m__CompanyCreditDaysIsNull = False
		m_CompanyCreditDays = ""
		m__OrderNoIsNull = False
		m_OrderNo = ""
		m__OrderedDateIsNull = False
		m_OrderedDate = DateTime.MinValue
		m__OrderInstructionsIsNull = False
		m_OrderInstructions = ""
		m__OrderNoteIsNull = False
		m_OrderNote = ""
		m__OrderDiscountIsNull = False
		m_OrderDiscount = 0
		m__OrderHalfPackagedIsNull = False
		m_OrderHalfPackaged = False
		m__OrderPackagedIsNull = False
		m_OrderPackaged = False
		m__OrderPickupIsNull = False
		m_OrderPickup = False
		m__OrderCheckoutDateIsNull = False
		m_OrderCheckoutDate = DateTime.MinValue
		m__OrderInactiveIsNull = False
		m_OrderInactive = False
		m__ProductIDIsNull = False
		m_ProductID = 0
		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = ""
		m__ProductDescriptionIsNull = False
		m_ProductDescription = ""
		m__ProductTypeIsNull = False
		m_ProductType = ""
		m__ProductPackagingIsNull = False
		m_ProductPackaging = ""
		m__ProductCustomText1IsNull = False
		m_ProductCustomText1 = ""
		m__ProductCustomText2IsNull = False
		m_ProductCustomText2 = ""
		m__ProductCustomText3IsNull = False
		m_ProductCustomText3 = ""
		m__ProductCustomText4IsNull = False
		m_ProductCustomText4 = ""
		m__ProductCustomText5IsNull = False
		m_ProductCustomText5 = ""
		m__ProductPickIsNull = False
		m_ProductPick = False
		m__OrderItemTypeIsNull = False
		m_OrderItemType = ""
		m__ItemUnitPriceIsNull = False
		m_ItemUnitPrice = 0
		m__ItemQuantityIsNull = False
		m_ItemQuantity = 0
		m__OrderItemWeightIsNull = False
		m_OrderItemWeight = 0
		m__OrderItemWeightBasedIsNull = False
		m_OrderItemWeightBased = False
		m__OrderDetailsIDIsNull = False
		m_OrderDetailsID = 0
		m__ProductTypeIDIsNull = False
		m_ProductTypeID = 0
		m__ProductPackagingIDIsNull = False
		m_ProductPackagingID = 0
		m__OrderItemQuantityIsNull = False
		m_OrderItemQuantity = 0
		m_ItemTotalPrice = 0
		' A transaction is taken from the thread's named data slot only when none has been set or
		' the one set has completed. Until then it carries over to later fills on this instance.
		If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
			' GetData returns Nothing when nothing was stored in the slot, which leaves
			' Transaction Nothing and the fill on its own connection; an object of another type
			' makes CType throw.
			Me.Transaction = CType(System.Threading.Thread.GetData( _
			System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
		End If
	End Sub

	' ORDER CLASS
	Public Class OrderAttribute
		''' <summary>
		''' The column text is copied from attributeNames in the constructor, so changing
		''' OrderAttributeName afterwards does not change what GetOrderString emits.
		''' </summary>
		Public OrderAttributeName As Attribute
		''' <summary>
		''' When False, GetOrderString appends DESC after this column.
		''' </summary>
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String
		Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
			Me.OrderAttributeName = attributeName
			Me.OrderAttributeAscending = ascending
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub
		''' <summary>
		''' The one-argument form sorts ascending.
		''' </summary>
		Public Sub New(ByVal attributeName As Attribute)
			Me.OrderAttributeName = attributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub

	End Class

	' ATTRIBUTE ENUM
	Public Enum Attribute As Integer
		''' <summary>
		''' Each value is an index into attributeNames and must stay in step with it; ProductTypeID,
		''' ProductPackagingID and OrderItemQuantity are selected but have no member here, so they
		''' cannot be sorted on through OrderAttribute.
		''' </summary>
		OrderID = 0
		EmployeeID = 1
		CompanyID = 2
		CompanyName = 3
		CompanyStatus = 4
		CompanyCreditDays = 5
		OrderNo = 6
		OrderedDate = 7
		OrderInstructions = 8
		OrderNote = 9
		OrderDiscount = 10
		OrderHalfPackaged = 11
		OrderPackaged = 12
		OrderPickup = 13
		OrderCheckoutDate = 14
		OrderInactive = 15
		ProductID = 16
		ProductPLUCode = 17
		ProductDescription = 18
		ProductType = 19
		ProductPackaging = 20
		ProductCustomText1 = 21
		ProductCustomText2 = 22
		ProductCustomText3 = 23
		ProductCustomText4 = 24
		ProductCustomText5 = 25
		ProductPick = 26
		OrderItemType = 27
		ItemUnitPrice = 28
		ItemQuantity = 29
		OrderItemWeight = 30
		OrderItemWeightBased = 31
		''' <summary>
		''' The last member, 32, matches the last entry of attributeNames, T1.[OrderDetailsID].
		''' </summary>
		OrderDetailsID = 32
	End Enum

End Class
