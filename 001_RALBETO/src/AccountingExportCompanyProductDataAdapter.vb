' Reads order detail lines for one product whose order checkout date falls in a date range, joins
' each line to its product, species, order and company, and loads the results into the
' OrdersDetails table of a typed dataset. Callers pass the range and product directly, or set them
' as values on the parameters from GetFillParameters and call the DataSet-style overloads, which
' parse those values and forward to the typed Fill or FillPage. Each fill first clears the per-row
' fields in Initialize and stores its arguments in fields, then rebuilds the ORDER BY text from
' Order. executePrivate then builds the SELECT with the Filter text and paging, copies each row
' into the m_ fields, computes a line total and adds the row. Writing back is not supported, and
' GetRecordCount runs a separate COUNT over the same joins.
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Data
Imports System.Text
Imports System.Threading
Imports System.Collections.Generic

Public Class AccountingExportCompanyProductDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter, IAccountingExportCompanyProductDataAdapter

	' Data
	Private AccountingExportCompanyProductSet As AccountingExportCompanyProductDataSet
	''' <summary>
	''' When set, selects run on this transaction's connection. Initialize may take one from the
	''' thread's named slot.
	''' </summary>
	Private daCurrentTransaction As IDbTransaction

	' Safe Filter
	Private filterCondition As String
	''' <summary>
	''' Filter keeps the caller's raw text in filterCondition and the QueryHelper result here. That
	''' result is spliced verbatim right after WHERE, ahead of the fixed date and product condition.
	''' </summary>
	Private filterString As String
	Private filterStringCond As String

	' Safe Order
	Private orderString As String
	''' <summary>
	''' List of OrderAttribute items. orderString is its rendered ORDER BY clause and is rebuilt on
	''' every fill, so changes to Order take effect on the next call.
	''' </summary>
	Private orderArray As ArrayList

	''' <summary>
	''' Created on first use by GetFillParameters in the order start date, end date, product ID. The
	''' Fill and FillPage overloads without range arguments read the values by these positions.
	''' </summary>
	Private fillDataParameters() As SqlParameter
	Private rowOrdersDetails As AccountingExportCompanyProductDataSet.OrdersDetailsRow

	' Select Columns
	Private m_SpecieCode As Short
	Private AV10lngPro As Integer
	''' <summary>
	''' Result of the most recent GetInternalRecordCount call.
	''' </summary>
	Private m_RecordCount As Integer
	Private m_OrderID As Integer
	Private m_CompanyID As Integer
	Private m_CompanyTruckRunNo As Integer
	Private m_ProductID As Integer
	Private m_OrderItemWeight As Decimal
	Private m_OrderItemQuantity As Decimal
	Private m_ItemUnitPrice As Decimal
	Private m_ItemTotalPrice As Decimal

	''' <summary>
	''' SQL text of the main select, rebuilt on every executePrivate call.
	''' </summary>
	Private scmdbuf As String
	Private AV8dteStar As Date
	Private AV9dteEndC As Date
	Private m_OrderedDate As Date
	Private m_OrderCheckoutDate As Date

	''' <summary>
	''' Each IsNull flag is set by the reader call for its column. It decides whether the dataset
	''' gets DBNull or the value held in the matching m_ field.
	''' </summary>
	Private m__OrderIDIsNull As Boolean
	Private m__OrderAccountIDIsNull As Boolean
	Private m__OrderedDateIsNull As Boolean
	Private m__OrderNoIsNull As Boolean
	Private m__OrderCheckoutDateIsNull As Boolean
	Private m__CompanyIDIsNull As Boolean
	Private m__CompanyCodeIsNull As Boolean
	Private m__CompanyNameIsNull As Boolean
	Private m__CompanyTruckRunNoIsNull As Boolean
	Private m__SpecieDescriptionIsNull As Boolean
	Private m__ProductIDIsNull As Boolean
	Private m__ProductPLUCodeIsNull As Boolean
	Private m__ProductDescriptionIsNull As Boolean
	Private m__OrderItemWeightIsNull As Boolean
	Private m__OrderItemQuantityIsNull As Boolean
	Private m__ProductWeightBasedIsNull As Boolean
	Private m_ProductWeightBased As Boolean
	Private m__SpecieCodeIsNull As Boolean
	Private m__OrderItemWeightBasedIsNull As Boolean
	Private m_OrderItemWeightBased As Boolean
	Private m__ItemUnitPriceIsNull As Boolean
	Private m_OrderAccountID As System.String
	Private m_OrderNo As System.String
	Private m_CompanyCode As System.String
	Private m_CompanyName As System.String
	Private m_SpecieDescription As System.String
	Private m_ProductPLUCode As System.String
	Private m_ProductDescription As System.String


	' Data store handler and connections/commands
	Private dsDefault As DataStore
	Private m_ResourceManager As System.Resources.ResourceManager

	''' <summary>
	''' Select1 serves only the count query and Select2 only the main select. Both connections are
	''' handed back through dsDefault.CloseConnection after reading.
	''' </summary>
	Private connOrdersDetailsSelect1 As ReadOnlyConnection
	Private cmOrdersDetailsSelect1 As ReadOnlyCommand
	Private OrdersDetailsSelect1 As IDataReader
	Private connOrdersDetailsSelect2 As ReadOnlyConnection
	Private cmOrdersDetailsSelect2 As ReadOnlyCommand
	Private OrdersDetailsSelect2 As IDataReader

	''' <summary>
	''' Column expressions indexed by the Attribute enum values 0 to 15 and used to build ORDER BY
	''' items. The order here must stay in step with the enum; for example, Attribute.CompanyName =
	''' 7 maps to T5.[CompanyName].
	''' </summary>
	Private Shared attributeNames As String() = {"T1.[OrderID]", _
			"T4.[OrderAccountID]", _
			"T4.[OrderedDate]", _
			"T4.[OrderNo]", _
			"T4.[OrderCheckoutDate]", _
			"T4.[CompanyID]", _
			"T5.[CompanyCode]", _
			"T5.[CompanyName]", _
			"T5.[CompanyTruckRunNo]", _
			"T3.[SpecieDescription]", _
			"T1.[ProductID]", _
			"T2.[ProductPLUCode]", _
			"T2.[ProductDescription]", _
			"T1.[OrderItemWeight]", _
			"T1.[OrderItemQuantity]", _
			"T2.[ProductWeightBased]"}

	''' <summary>
	''' Every instance starts with its own DataStore on the configured connection string and an
	''' empty Order, so orderString stays empty until sort items are added.
	''' </summary>
	Public Sub New()
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
		Init_order_Ordersdetails()
		orderString = GetOrderString(Order)
	End Sub ' New	

	Public Property Transaction() As IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set(ByVal Value As IDbTransaction)
			daCurrentTransaction = Value
		End Set
	End Property


	Public Property Order() As ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal Value As ArrayList)
			orderArray = Value
		End Set
	End Property

	''' <summary>
	''' Renders the sort list as a clause appended to the end of the SELECT, and an empty list
	''' yields an empty string. Example: OrderNo ascending then OrderedDate descending gives " ORDER
	''' BY  T4.[OrderNo],  T4.[OrderedDate] DESC", because the separator switches from ORDER BY to a
	''' comma after the first item. ListOrder must not be Nothing, since Count is read first.
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		Dim strResult As String = ""
		Dim strSeparator As String = ""

		If (ListOrder.Count > 0) Then
			strSeparator = " ORDER BY "
		End If

		For Each o As OrderAttribute In ListOrder
			If (o.OrderAttributeAscending = True) Then
				strResult &= strSeparator & " " & o.OrderAttributeString
			Else
				strResult &= strSeparator & " " & o.OrderAttributeString & " DESC"
			End If
			strSeparator = ", "
		Next

		Return strResult
	End Function

	''' <summary>
	''' Always reports Passthrough, and the setter discards any assigned value.
	''' </summary>
	Public Property MissingMappingAction() As MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
		Get
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As MissingMappingAction)
		End Set
	End Property


	''' <summary>
	''' Always reports Ignore, and assigned values are discarded.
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
			Dim collection As ITableMappingCollection = New System.Data.Common.DataTableMappingCollection()
			Return collection
		End Get
	End Property


	''' <summary>
	''' Returns the tables already present in dataSet without reading any schema from the database,
	''' and schemaType is not used. An empty dataset gives an empty array, since the upper bound is
	''' Count - 1.
	''' </summary>
	Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
		Dim dataTables As DataTable() = New DataTable(dataSet.Tables.Count - 1) {}
		dataSet.Tables.CopyTo(dataTables, 0)
		Return dataTables
	End Function


	''' <summary>
	''' The adapter only reads, so any call to Update throws.
	''' </summary>
	Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
		Throw New InvalidOperationException
	End Function

	''' <summary>
	''' Callers set the Value of each returned parameter before calling Fill(dataSet) or
	''' FillPage(dataSet, startRow, maxRows). The array is created once and the same instances come
	''' back on later calls, so values persist between fills.
	''' </summary>
	Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
		If (fillDataParameters Is Nothing) Then
			Dim useParam1 As New SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
			Dim useParam2 As New SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
			Dim useParam3 As New SqlParameter("lngProductID", SqlDbType.Int)
			fillDataParameters = New SqlParameter() {useParam1, useParam2, useParam3}
		End If
		Return fillDataParameters
	End Function


	''' <summary>
	''' Fills OrdersDetails with every matching row. Initialize runs before the arguments are stored
	''' because it clears those same fields. Cleanup runs in Finally so the DataStore is replaced
	''' even when the query throws. The result is 0 however many rows were loaded.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As AccountingExportCompanyProductDataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngProductID As Integer) As Integer Implements IAccountingExportCompanyProductDataAdapter.Fill
		AccountingExportCompanyProductSet = dataSet
		Me.Initialize()
		AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
		AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		AV10lngPro = lngProductID

		orderString = GetOrderString(Me.Order)
		Try
			' A maxRows of -1 means no TOP and no row limit, because rowCounter counts up from 0
			' and never equals -1.
			executePrivate(0, -1)
		Finally
			Cleanup()
		End Try
		Return 0
	End Function ' Fill


	''' <summary>
	''' Same steps as Fill, but it loads at most maxRows rows after skipping startRow rows;
	''' executePrivate shows how that window is applied.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As AccountingExportCompanyProductDataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngProductID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportCompanyProductDataAdapter.FillPage
		AccountingExportCompanyProductSet = dataSet
		Initialize()
		AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
		AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		AV10lngPro = lngProductID

		orderString = GetOrderString(Order)
		Try
			executePrivate(startRow, maxRows)
		Finally
			Cleanup()
		End Try
		Return 0
	End Function ' FillPage


	Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngProductID As Integer) As Integer Implements IAccountingExportCompanyProductDataAdapter.GetRecordCount
		Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate, lngProductID)
	End Function ' GetRecordCount

	''' <summary>
	''' Runs COUNT(*) over the same joins and date and product condition as the main select, on its
	''' own read-only connection. Filter, Order and Transaction are not applied, and the dates are
	''' bound exactly as passed. A null result counts as 0. The reader and connection are released
	''' in Finally, so a failing query still frees them.
	''' </summary>
	Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngProductID As Integer) As Integer
		connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
		OrdersDetailsSelect1 = Nothing
		Try

		' The INNER JOINs drop detail lines with no matching product or order. The LEFT JOINs keep
		' lines whose order has no company or whose product has no species, and those columns come
		' back null. Both ends of the checkout-date range are inclusive.
		cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductID] = @lngProductID) ", False)

		' Parameters are added only when the command has none, so positions 0, 1 and 2 always mean
		' start date, end date and product ID for the SetParameter calls below.
		If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@lngProductID", SqlDbType.Int))
		End If

		cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, dteStartCheckoutDate)
		cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, dteEndCheckoutDate)
		cmOrdersDetailsSelect1.SetParameter(2, lngProductID)
		cmOrdersDetailsSelect1.ErrorMask = ErrorMask.ReturnEof

		OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()
		If OrdersDetailsSelect1.IsDBNull(0) Then
			m_RecordCount = 0
		Else
			m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
		End If	
		Finally
			If OrdersDetailsSelect1 IsNot Nothing Then
				OrdersDetailsSelect1.Close()
			End If
			dsDefault.CloseConnection(connOrdersDetailsSelect1)
		End Try
		Return m_RecordCount
	End Function ' GetRecordCount	


	' we provide an interface to the fill function to make this a DataAdapter for use in web services
	#Region "SYSTEM DATA ADAPTER (SUPPORT)"	
	''' <summary>
	''' Accepts any DataSet. A typed set is filled in place. Otherwise a new typed set is filled and
	''' merged into the caller's dataset, which then receives its OrdersDetails table. The range and
	''' product come from the GetFillParameters values.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IAccountingExportCompanyProductDataAdapter.Fill, IDataAdapter.Fill
		AccountingExportCompanyProductSet = TryCast(dataSet, AccountingExportCompanyProductDataSet)
		If (AccountingExportCompanyProductSet IsNot Nothing) Then
			Return Fill(AccountingExportCompanyProductSet)
		Else
			AccountingExportCompanyProductSet = New AccountingExportCompanyProductDataSet()
			Fill(AccountingExportCompanyProductSet)
			dataSet.Merge(AccountingExportCompanyProductSet)
			Return 0
		End If

	End Function

	''' <summary>
	''' Paged counterpart of Fill(DataSet), with the same fill-in-place or merge behaviour.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportCompanyProductDataAdapter.FillPage
		AccountingExportCompanyProductSet = TryCast(dataSet, AccountingExportCompanyProductDataSet)
		If (AccountingExportCompanyProductSet IsNot Nothing) Then
			Return FillPage(AccountingExportCompanyProductSet, startRow, maxRows)
		Else
			AccountingExportCompanyProductSet = New AccountingExportCompanyProductDataSet()
			FillPage(AccountingExportCompanyProductSet, startRow, maxRows)
			dataSet.Merge(AccountingExportCompanyProductSet)
			Return 0
		End If
	End Function


	''' <summary>
	''' Throws ArgumentException unless GetFillParameters has been called. Each parameter Value must
	''' be set, because it is converted through ToString and then parsed, so it must hold text that
	''' Date.Parse or Integer.Parse accepts under the current culture.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As AccountingExportCompanyProductDataSet) As Integer Implements IAccountingExportCompanyProductDataAdapter.Fill
		If (fillDataParameters IsNot Nothing) Then
			Fill(dataSet, Date.Parse(fillDataParameters(0).Value.ToString()), Date.Parse(fillDataParameters(1).Value.ToString()), Integer.Parse(fillDataParameters(2).Value.ToString()))
		Else
			Throw New ArgumentException
		End If
		Return 0
	End Function ' Fill


	Public Overridable Function FillPage(ByVal dataSet As AccountingExportCompanyProductDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportCompanyProductDataAdapter.FillPage
		If (fillDataParameters IsNot Nothing) Then
			FillPage(dataSet, Date.Parse(fillDataParameters(0).Value.ToString()), Date.Parse(fillDataParameters(1).Value.ToString()), Integer.Parse(fillDataParameters(2).Value.ToString()), startRow, maxRows)
		Else
			Throw New ArgumentException
		End If
		Return 0
	End Function ' FillPage
	#End Region
	''' <summary>
	''' Builds and runs the main select and copies its rows into OrdersDetails. With maxRows &gt;= 0
	''' the query asks for TOP (startRow + maxRows) rows and the client skips the first startRow;
	''' for example, startRow 10 and maxRows 5 request TOP 15, skip ten and keep up to five. With a
	''' negative maxRows there is no TOP and every row is kept.
	''' </summary>
	Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

		' Inside a transaction the read uses that transaction's connection and runs as part of
		' that transaction.
		If (daCurrentTransaction IsNot Nothing) Then
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
		Else
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection
		End If

		' With startRow 0 the TOP count is just maxRows, and maxRows 0 gives TOP 0 and no rows.
		' Page boundaries depend on orderString; with an empty Order the server picks the row
		' order.
		If maxRows >= 0 Then
			If (startRow = 0) Then
				scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[OrderID], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderNo], T4.[OrderCheckoutDate], T4.[CompanyID], T5.[CompanyCode], T5.[CompanyName], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " & filterString & _
				" (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductID] = @lngProductID)" & _
				orderString & ""
			Else			
				scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & "  T1.[OrderID], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderNo], T4.[OrderCheckoutDate], T4.[CompanyID], T5.[CompanyCode], T5.[CompanyName], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " & filterString & _
				" (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductID] = @lngProductID)" & _
				orderString & ""
			End If
		Else
			scmdbuf = "SELECT T1.[OrderID], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderNo], T4.[OrderCheckoutDate], T4.[CompanyID], T5.[CompanyCode], T5.[CompanyName], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " & filterString & _
			" (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductID] = @lngProductID)" & _
			orderString & " "
		End If

		cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)

		' Same guard as in the count query. The positional bindings below depend on this parameter
		' order.
		If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@lngProductID", SqlDbType.Int))
		End If

		cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
		cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
		cmOrdersDetailsSelect2.SetParameter(2, AV10lngPro)
		cmOrdersDetailsSelect2.ErrorMask = ErrorMask.ReturnEof
		OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()	

		' Skips startRow rows on the client. If the result runs out first, HasMoreRows turns false
		' and no rows are added.
		While cmOrdersDetailsSelect2.HasMoreRows AndAlso (startRow > 0)
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
			startRow -= 1
		End While
		Dim rowCounter As Integer = 0
		' rowCounter stops the loop at maxRows. With maxRows -1 the loop runs until the reader has
		' no more rows.
		While cmOrdersDetailsSelect2.HasMoreRows AndAlso rowCounter <> maxRows

			' Column positions 0 to 18 follow the SELECT list, and each read also sets the
			' matching IsNull flag. Changing the SELECT list means renumbering these reads.
			m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
			m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderAccountIDIsNull)
			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 2, m__OrderedDateIsNull)
			m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__OrderNoIsNull)
			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__CompanyIDIsNull)
			' Trailing spaces are stripped from the company code; for example, "AB  " becomes
			' "AB".
			m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyCodeIsNull).TrimEnd(Char.Parse(" "))
			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__CompanyNameIsNull)
			m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__CompanyTruckRunNoIsNull)
			m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__SpecieDescriptionIsNull)
			m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 10, m__ProductIDIsNull)
			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__ProductPLUCodeIsNull)
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__ProductDescriptionIsNull)
			m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 13, m__OrderItemWeightIsNull)
			m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 14, m__OrderItemQuantityIsNull)
			m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 15, m__ProductWeightBasedIsNull)
			m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 16, m__SpecieCodeIsNull)
			m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 17, m__OrderItemWeightBasedIsNull)
			m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 18, m__ItemUnitPriceIsNull)

			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__ProductPLUCodeIsNull)
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__ProductDescriptionIsNull)
			m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 15, m__ProductWeightBasedIsNull)
			m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 16, m__SpecieCodeIsNull)
			m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__SpecieDescriptionIsNull)
			m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderAccountIDIsNull)
			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 2, m__OrderedDateIsNull)
			m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__OrderNoIsNull)
			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__CompanyIDIsNull)
			m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyCodeIsNull).TrimEnd(Char.Parse(" "))
			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__CompanyNameIsNull)
			m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__CompanyTruckRunNoIsNull)

			' The line total uses weight or quantity according to the line's own
			' OrderItemWeightBased flag, not the product's ProductWeightBased. For example,
			' quantity 3 at unit price 2.50 gives 7.50, and weight 1.2 at 10.00 gives 12.00.
			If (m_OrderItemWeightBased = False) Then
				m_ItemTotalPrice = m_OrderItemQuantity * m_ItemUnitPrice
			Else
				m_ItemTotalPrice = m_OrderItemWeight * m_ItemUnitPrice
			End If

			' NewOrdersDetailsRow creates a detached row with the table's schema. The row joins
			' the table only in AddRowOrdersdetails.
			rowOrdersDetails = AccountingExportCompanyProductSet.OrdersDetails.NewOrdersDetailsRow()


			' IIf evaluates both branches, then stores DBNull when the column was null, so the
			' dataset keeps null apart from a default value.
			rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
			rowOrdersDetails("OrderAccountID") = IIf(m__OrderAccountIDIsNull, Convert.DBNull, m_OrderAccountID)
			rowOrdersDetails("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
			rowOrdersDetails("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
			rowOrdersDetails("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)
			rowOrdersDetails("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)
			rowOrdersDetails("CompanyCode") = IIf(m__CompanyCodeIsNull, Convert.DBNull, m_CompanyCode)
			rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
			rowOrdersDetails("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, Convert.DBNull, m_CompanyTruckRunNo)
			rowOrdersDetails("SpecieDescription") = IIf(m__SpecieDescriptionIsNull, Convert.DBNull, m_SpecieDescription)
			rowOrdersDetails("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)
			rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
			rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)

			' ItemTotalPrice is computed on the client and is always set, even when quantity,
			' weight or price was null.
			rowOrdersDetails.ItemTotalPrice = m_ItemTotalPrice

			rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
			rowOrdersDetails("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)
			rowOrdersDetails("ProductWeightBased") = IIf(m__ProductWeightBasedIsNull, Convert.DBNull, m_ProductWeightBased)
			' SpecieCode, OrderItemWeightBased and ItemUnitPrice are read only to feed the total
			' and are not stored in the row.
			AddRowOrdersdetails()
			rowCounter += 1
			' Read moves to the next row, and its result is what the loop condition checks.
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
		End While
		OrdersDetailsSelect2.Close()
		dsDefault.CloseConnection(connOrdersDetailsSelect2)
		Cleanup()
	End Sub ' executePrivate

	''' <summary>
	''' Disposes the current DataStore and creates a fresh one on the same connection string, so the
	''' next query starts from a new store.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose()
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
	End Sub ' Cleanup	

	''' <summary>
	''' AcceptChanges marks each loaded row Unchanged, so the dataset's change tracking does not
	''' report rows just read as additions.
	''' </summary>
	Private Sub AddRowOrdersdetails()		
		AccountingExportCompanyProductSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
		rowOrdersDetails.AcceptChanges()
	End Sub ' AddRowOrdersdetails


	''' <summary>
	''' Setting Filter changes the WHERE clause of later fills, but not of GetRecordCount.
	''' </summary>
	Public Property Filter() As String Implements IAccountingExportCompanyProductDataAdapter.Filter
		Get
			Return filterCondition
		End Get
		Set(ByVal Value As String)
			filterCondition = Value
			filterString = QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property

	Private Sub Init_order_Ordersdetails()
		Order = New ArrayList
	End Sub ' Init_order_Ordersdetails

	''' <summary>
	''' Returns the column expression for an Attribute value. An integer outside 0 to 15 cast to
	''' Attribute throws IndexOutOfRangeException.
	''' </summary>
	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		Return attributeNames(attribute)
	End Function
	''' <summary>
	''' Resets the query arguments and every per-row field and flag so nothing from a previous fill
	''' carries into this one, then resolves the transaction.
	''' </summary>
	Private Sub Initialize()
		m_ResourceManager = Deklarit.Utils.ResourceManager.Instance
		AV8dteStar = Nothing
		AV9dteEndC = Nothing
		AV10lngPro = 0
		m_RecordCount = 0
		scmdbuf = ""
		m__OrderIDIsNull = False
		m_OrderID = 0
		m__OrderAccountIDIsNull = False
		m_OrderAccountID = ""
		m__OrderedDateIsNull = False
		m_OrderedDate = Nothing
		m__OrderNoIsNull = False
		m_OrderNo = ""
		m__OrderCheckoutDateIsNull = False
		m_OrderCheckoutDate = Nothing
		m__CompanyIDIsNull = False
		m_CompanyID = 0
		m__CompanyCodeIsNull = False
		m_CompanyCode = ""
		m__CompanyNameIsNull = False
		m_CompanyName = ""
		m__CompanyTruckRunNoIsNull = False
		m_CompanyTruckRunNo = 0
		m__SpecieDescriptionIsNull = False
		m_SpecieDescription = ""
		m__ProductIDIsNull = False
		m_ProductID = 0
		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = ""
		m__ProductDescriptionIsNull = False
		m_ProductDescription = ""
		m__OrderItemWeightIsNull = False
		m_OrderItemWeight = Nothing
		m__OrderItemQuantityIsNull = False
		m_OrderItemQuantity = Nothing
		m__ProductWeightBasedIsNull = False
		m_ProductWeightBased = Nothing
		m__SpecieCodeIsNull = False
		m_SpecieCode = 0
		m__OrderItemWeightBasedIsNull = False
		m_OrderItemWeightBased = Nothing
		m__ItemUnitPriceIsNull = False
		m_ItemUnitPrice = Nothing
		m_ItemTotalPrice = Nothing
		' The thread's named slot is used only when no transaction was set, or the one set has
		' completed. Once picked up, it
		' stays on the adapter for later fills until it has completed.
		If (Transaction Is Nothing OrElse Transaction.Connection Is Nothing) Then
			Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
		End If
	End Sub

	''' <summary>
	''' One sort item for Order. Its column text is looked up in attributeNames when the item is
	''' built and stays fixed for the item's lifetime.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			Me.OrderAttributeString = AccountingExportCompanyProductDataAdapter.attributeNames(Me.OrderAttributeName)
		End Sub

		''' <summary>
		''' Defaults to ascending order.
		''' </summary>
		Public Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = AccountingExportCompanyProductDataAdapter.attributeNames(Me.OrderAttributeName)
		End Sub
	End Class

	''' <summary>
	''' Columns that can be named in Order or GetAttributeName, and their values index
	''' attributeNames. SpecieCode, OrderItemWeightBased and ItemUnitPrice are selected but have no
	''' entry here.
	''' </summary>
	Public Enum Attribute
		OrderID = 0
		OrderAccountID = 1
		OrderedDate = 2
		OrderNo = 3
		OrderCheckoutDate = 4
		CompanyID = 5
		CompanyCode = 6
		CompanyName = 7
		CompanyTruckRunNo = 8
		SpecieDescription = 9
		ProductID = 10
		ProductPLUCode = 11
		ProductDescription = 12
		OrderItemWeight = 13
		OrderItemQuantity = 14
		ProductWeightBased = 15
	End Enum
End Class 
