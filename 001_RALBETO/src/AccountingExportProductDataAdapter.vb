' Loads order line items whose order checkout date lies in a date range into the OrdersDetails
' table of an AccountingExportProductDataSet, joining each line to its product, species, order and
' company and computing a total price per line. Callers either pass the two dates to Fill or
' FillPage directly, or set them as values on the array from GetFillParameters and use the
' overloads that take no dates. Each fill calls Initialize, which resets every per-row field, and
' then stores the dates and rebuilds the ORDER BY text from Order. executePrivate then builds the
' SELECT, reads each row into instance fields and copies those fields into a new dataset row.
' Every working value lives in instance fields that all calls share, and Cleanup replaces the
' DataStore after each fill or page.
Imports System.Data.SqlClient

Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Read-only adapter over the OrdersDetails query; inheriting MarshalByRefObject lets it be used by
''' reference across application domain boundaries.
''' </summary>
Public Class AccountingExportProductDataAdapter
    Inherits MarshalByRefObject
	Implements IDataAdapter, IAccountingExportProductDataAdapter

	''' <summary>
	''' Target dataset of the fill in progress; every Fill and FillPage overload overwrites it
	''' before rows are added.
	''' </summary>
	Private AccountingExportProductSet As AccountingExportProductDataSet
	''' <summary>
	''' When set to a transaction that has a connection, executePrivate runs its query on that
	''' connection. Otherwise Initialize may take one from the thread's named data slot.
	''' </summary>
	Private daCurrentTransaction As System.Data.IDbTransaction
	''' <summary>
	''' Filter text exactly as the caller gave it; only the Filter getter reads it.
	''' </summary>
	Private filterCondition As String
	''' <summary>
	''' Filter text after it passes through AddFilterString; executePrivate places it verbatim right
	''' after WHERE, ahead of the date conditions.
	''' </summary>
	Private filterString As String
	Private filterStringCond As String
	''' <summary>
	''' ORDER BY clause appended to the fill query; it is rebuilt from Order at the start of every
	''' date-taking Fill and FillPage.
	''' </summary>
	Private orderString As String
	Private orderArray As ArrayList
	''' <summary>
	''' Created on the first GetFillParameters call and then reused; the overloads without dates
	''' read the start date from position 0 and the end date from position 1.
	''' </summary>
	Private fillDataParameters() As SqlParameter
	''' <summary>
	''' Each value's ordinal is used as an index into attributeNames, so members must stay in the
	''' same order as that array.
	''' </summary>
	Public Enum Attribute
		OrderID
		OrderNo
		OrderAccountID
		OrderedDate
		OrderCheckoutDate
		CompanyName
		CompanyCode
		CompanyTruckRunNo
		SpecieDescription
		ProductPLUCode
		ProductDescription
		OrderItemWeight
		OrderItemQuantity
		ProductWeightBased
	End Enum

	''' <summary>
	''' Qualified column text for each Attribute value. The aliases T1 to T5 only resolve inside the
	''' joined FROM clause that executePrivate builds.
	''' </summary>
	Private Shared attributeNames() As String =	_
	  New String() { _
		"T1.[OrderID]", _
		"T4.[OrderNo]", _
		"T4.[OrderAccountID]", _
		"T4.[OrderedDate]", _
		"T4.[OrderCheckoutDate]", _
		"T5.[CompanyName]", _
		"T5.[CompanyCode]", _
		"T5.[CompanyTruckRunNo]", _
		"T3.[SpecieDescription]", _
		"T2.[ProductPLUCode]", _
		"T2.[ProductDescription]", _
		"T1.[OrderItemWeight]", _
		"T1.[OrderItemQuantity]", _
		"T2.[ProductWeightBased]" _
        }

#Region " OrderAttribute class "

	''' <summary>
	''' One sort key for the Order list; the SQL column text is looked up once in the constructor,
	''' so later changes to OrderAttributeName do not change OrderAttributeString.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
			Me.OrderAttributeName = attributeName
			Me.OrderAttributeAscending = ascending
			OrderAttributeString = AccountingExportProductDataAdapter.attributeNames(CInt(Me.OrderAttributeName))
		End Sub

		Public Sub New(ByVal attributeName As Attribute)
			Me.OrderAttributeName = attributeName
			Me.OrderAttributeAscending = True
			OrderAttributeString = AccountingExportProductDataAdapter.attributeNames(CInt(Me.OrderAttributeName))
		End Sub

	End Class

	''' <summary>
	''' Joins the sort keys in list order, for example OrderNo ascending then OrderedDate descending
	''' gives " ORDER BY  T4.[OrderNo],  T4.[OrderedDate] DESC". An empty list gives "", and a list
	''' that is Nothing throws on the Count check.
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		Dim orderString As String = ""
		Dim separatorString As String = ""

		If ListOrder.Count > 0 Then
			separatorString = " ORDER BY "
		End If

        ' Every element must be an OrderAttribute, or the For Each cast throws
        ' InvalidCastException.
        For Each attr As OrderAttribute In ListOrder
            If attr.OrderAttributeAscending Then
                orderString += separatorString + " " + attr.OrderAttributeString
            Else
                orderString += separatorString + " " + attr.OrderAttributeString + " DESC"
            End If

            ' After the first key the separator becomes a comma, so only the first key is preceded
            ' by ORDER BY.
            separatorString = ", "
        Next attr

		Return orderString
	End Function

#End Region

	''' <summary>
	''' Opens a DataStore on the configured connection string and starts with an empty sort list, so
	''' orderString is "" until keys are added.
	''' </summary>
	Public Sub New()
		MyBase.New()
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
		Init_order_Ordersdetails()
		orderString = GetOrderString(Me.Order)
	End Sub

	Public Property Transaction() As System.Data.IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set(ByVal Value As System.Data.IDbTransaction)
			daCurrentTransaction = Value
		End Set
	End Property

    ''' <summary>
    ''' Callers add OrderAttribute items here; the list is read again at each date-taking fill, so
    ''' changes apply to the next fill.
    ''' </summary>
    Public Property [Order]() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property


#Region "Shadowing Methods"

    ''' <summary>
    ''' Values assigned are discarded; the getter always reports Passthrough.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
		Get
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal value As System.Data.MissingMappingAction)
		End Set
	End Property

    ''' <summary>
    ''' Values assigned are discarded; the getter always reports Ignore.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
		Get
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set(ByVal value As System.Data.MissingSchemaAction)
		End Set
	End Property

    ''' <summary>
    ''' Returns a new empty collection on every read, so mappings added to it are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
		Get
			Dim table_mappings As System.Data.Common.DataTableMappingCollection = New System.Data.Common.DataTableMappingCollection()
			Return table_mappings
		End Get
	End Property

    ''' <summary>
    ''' Makes no database call and ignores schemaType; it returns the tables already in dataSet in
    ''' their current order.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
		Dim table_array(dataSet.Tables.Count - 1) As System.Data.DataTable
		dataSet.Tables.CopyTo(table_array, 0)
		Return table_array
	End Function

    ''' <summary>
    ''' Always throws, because this adapter only reads.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        Throw New InvalidOperationException()
    End Function

    ''' <summary>
    ''' Parameter names here lack the "@" prefix used in the SQL; callers use only their Value
    ''' fields, which the overloads without dates parse back into dates.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then

            Dim parameterdteStartCheckoutDate As SqlParameter = New SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
            Dim parameterdteEndCheckoutDate As SqlParameter = New SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
            fillDataParameters = New SqlParameter() {parameterdteStartCheckoutDate, parameterdteEndCheckoutDate}

        End If
        Return fillDataParameters
    End Function



    ''' <summary>
    ''' Initialize resets AV8dteStar and AV9dteEndC to MinValue, so the dates must be stored after
    ''' that call. ResetMilliseconds drops the millisecond part of both bounds. The Finally block
    ''' runs Cleanup even when the query throws. The method returns 0 whatever the number of rows.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As AccountingExportProductDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IAccountingExportProductDataAdapter.Fill
        Me.AccountingExportProductSet = dataSet
        Initialize()

        AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        orderString = GetOrderString(Me.Order)

        Try
            executePrivate(0, -1)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Same steps as Fill, but it passes the page bounds to executePrivate; a negative maxRows
    ''' reads every row from startRow onward.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As AccountingExportProductDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProductDataAdapter.FillPage
        Me.AccountingExportProductSet = dataSet
        Initialize()

        AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
        orderString = GetOrderString(Me.Order)

        Try
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function
#End Region

    ''' <summary>
    ''' Counts the matching rows for a date range; it applies neither Filter nor Order.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements IAccountingExportProductDataAdapter.GetRecordCount
        Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)
    End Function

    ''' <summary>
    ''' Runs on its own read-only connection from dsDefault rather than on Transaction, and passes
    ''' the dates without removing milliseconds.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        OrdersDetailsSelect1 = Nothing
        Try

        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate ", False)
        ' Parameters are added only when the returned command has none, so a command that already
        ' has them keeps them and only their values are set below.
        If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
        End If

        cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, dteStartCheckoutDate)

        cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, dteEndCheckoutDate)

        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.DefaultErrorMask


        OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()


        ' A NULL count is stored as 0.
        If OrdersDetailsSelect1.IsDBNull(0) Then
            m_RecordCount = 0
        Else
            m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
        End If
        Finally
            ' The reader is Nothing if GetCommand or FetchData threw, so it is closed only when it
            ' was actually opened.
            If Not OrdersDetailsSelect1 Is Nothing Then
                OrdersDetailsSelect1.Close()
            End If

            dsDefault.CloseConnection(connOrdersDetailsSelect1)
        End Try

        Return m_RecordCount
    End Function
#Region "Fill Methods"

    ''' <summary>
    ''' A typed dataset is filled directly. Any other DataSet gets a temporary typed set that is
    ''' filled and then merged into it. Both paths read their dates from fillDataParameters, so
    ''' GetFillParameters must have been called and its values set first.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IAccountingExportProductDataAdapter.Fill
		AccountingExportProductSet = TryCast(dataSet, AccountingExportProductDataSet)
		If Not AccountingExportProductSet Is Nothing Then
			Return Fill(AccountingExportProductSet)
		Else
			AccountingExportProductSet = New AccountingExportProductDataSet()
			Me.Fill(AccountingExportProductSet)
			dataSet.Merge(AccountingExportProductSet)
			Return 0
		End If
	End Function

    ''' <summary>
    ''' Paged form of the untyped Fill, with the same choice between filling directly and filling a
    ''' temporary set that is then merged.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProductDataAdapter.FillPage

		AccountingExportProductSet = TryCast(dataSet, AccountingExportProductDataSet)
		If Not AccountingExportProductSet Is Nothing Then
			Return FillPage(AccountingExportProductSet, startRow, maxRows)
		Else
			AccountingExportProductSet = New AccountingExportProductDataSet()
			Me.FillPage(AccountingExportProductSet, startRow, maxRows)
			dataSet.Merge(AccountingExportProductSet)
			Return 0
		End If
	End Function
	
    ''' <summary>
    ''' Throws ArgumentException when GetFillParameters was never called. A parameter whose Value is
    ''' still Nothing fails in ToString, and the text is parsed with the current culture.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As AccountingExportProductDataSet) As Integer Implements IAccountingExportProductDataAdapter.Fill
        If Not fillDataParameters Is Nothing Then
            Dim dteStartCheckoutDate As DateTime = DateTime.Parse(fillDataParameters(0).Value.ToString())
            Dim dteEndCheckoutDate As DateTime = DateTime.Parse(fillDataParameters(1).Value.ToString())
            Fill(dataSet, dteStartCheckoutDate, dteEndCheckoutDate)
        Else
            Throw New ArgumentException()
        End If
        Return 0
    End Function 

    ''' <summary>
    ''' Reads the dates from fillDataParameters just as the Fill above does, then hands the page
    ''' bounds to the date-taking FillPage.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As AccountingExportProductDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportProductDataAdapter.FillPage
        If Not fillDataParameters Is Nothing Then
            Dim dteStartCheckoutDate As DateTime = DateTime.Parse(fillDataParameters(0).Value.ToString())
            Dim dteEndCheckoutDate As DateTime = DateTime.Parse(fillDataParameters(1).Value.ToString())
            FillPage(dataSet, dteStartCheckoutDate, dteEndCheckoutDate, startRow, maxRows)
        Else
            Throw New ArgumentException()
        End If
        Return 0
    End Function

#End Region

	''' <summary>
	''' Expects Initialize to have run and AV8dteStar and AV9dteEndC to hold the bounds, as the
	''' date-taking Fill and FillPage arrange. It reads up to maxRows rows after skipping startRow
	''' rows.
	''' </summary>
	Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

		' An external transaction's connection is used so the read joins that transaction;
		' otherwise a fresh read-only connection is taken from dsDefault.
		If Not daCurrentTransaction Is Nothing Then
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection,daCurrentTransaction)
		Else
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
		End If

		' SQL Server has no offset here, so a page is fetched as the first startRow+maxRows rows
		' and the leading rows are skipped below. For example, startRow 20 and maxRows 10 send TOP
		' 30, skip 20 rows and keep 10. maxRows 0 sends TOP 0 and returns no rows.
		If maxRows >= 0 Then

			If startRow = 0 Then
				' Besides the 14 Attribute columns, the query selects CompanyID, ProductID,
				' SpecieCode, OrderItemWeightBased and ItemUnitPrice at indexes 14 to 18, which
				' the read loop uses by position. An unset filterString adds nothing to the text.
				scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[OrderID], T4.[OrderNo], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderCheckoutDate], T5.[CompanyName], T5.[CompanyCode], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T4.[CompanyID], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " & filterString + " T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & ""
			Else
				scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & "  T1.[OrderID], T4.[OrderNo], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderCheckoutDate], T5.[CompanyName], T5.[CompanyCode], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T4.[CompanyID], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " & filterString + " T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & ""
			End If

		Else

			' A negative maxRows drops TOP and returns every matching row.
			scmdbuf = "SELECT T1.[OrderID], T4.[OrderNo], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderCheckoutDate], T5.[CompanyName], T5.[CompanyCode], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T4.[CompanyID], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " & filterString + " T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & " "

		End If

		cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)
		' As in GetInternalRecordCount, the two date parameters are added only when the command
		' has none.
		If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
		End If
		' The bounds come from the fill method that called this one, with milliseconds already
		' removed.
		cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
		cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)

		cmOrdersDetailsSelect2.ErrorMask = ErrorMask.DefaultErrorMask


		' The read loop takes column values before its first Read call, so it relies on FetchData
		' leaving the reader on the first row with HasMoreRows set.
		OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()



		' Skip processing until start of page

		While cmOrdersDetailsSelect2.HasMoreRows AndAlso (startRow > 0)
			' Each Read moves past one row; for example, startRow 20 discards 20 rows, or fewer if
			' the result ends first.
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
			startRow -= 1
		End While

		' Process OrdersDetailsSelect2 fields into dataset

		Dim rowCount As Integer = 0


		' A negative maxRows never equals rowCount, so in that case the loop runs until the reader
		' has no more rows.
		While (cmOrdersDetailsSelect2.HasMoreRows) AndAlso (rowCount <> maxRows)
			' Each getter reads by column position and comes with its own IsNull flag; those flags
			' decide below whether a column gets DBNull.
			m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
			m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderNoIsNull)
			m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderAccountIDIsNull)
			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)
			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)
			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CompanyNameIsNull)
			' Trailing spaces are removed from the company code before it is stored.
			m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyCodeIsNull).TrimEnd(CType(" ", Char))
			m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 7, m__CompanyTruckRunNoIsNull)
			m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__SpecieDescriptionIsNull)
			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductPLUCodeIsNull)
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__ProductDescriptionIsNull)
			m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 11, m__OrderItemWeightIsNull)
			m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 12, m__OrderItemQuantityIsNull)
			m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 13, m__ProductWeightBasedIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 14, m__CompanyIDIsNull)
			m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 15, m__ProductIDIsNull)
			m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 16, m__SpecieCodeIsNull)
			m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 17, m__OrderItemWeightBasedIsNull)
			m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 18, m__ItemUnitPriceIsNull)

			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductPLUCodeIsNull)

			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__ProductDescriptionIsNull)

			m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 13, m__ProductWeightBasedIsNull)

			m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 16, m__SpecieCodeIsNull)
			m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__SpecieDescriptionIsNull)

			m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__OrderNoIsNull)

			m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderAccountIDIsNull)
			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderedDateIsNull)
			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderCheckoutDateIsNull)

			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 14, m__CompanyIDIsNull)
			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CompanyNameIsNull)
			m_CompanyCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyCodeIsNull).TrimEnd(CType(" ", Char))
			m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 7, m__CompanyTruckRunNoIsNull)


			' The line's own OrderItemWeightBased flag selects the multiplier, not the product's
			' ProductWeightBased. For example, quantity 3 at unit price 2.50 gives 7.50, and a
			' weight-based line of 1.2 at 10.00 gives 12.00.
			If Not m_OrderItemWeightBased Then
				m_ItemTotalPrice = m_OrderItemQuantity * m_ItemUnitPrice
			Else
				m_ItemTotalPrice = m_OrderItemWeight * m_ItemUnitPrice
			End If

			' Columns are assigned by name, with DBNull wherever the matching IsNull flag is set.
			' ItemTotalPrice is set through the typed property and always receives a value.
			rowOrdersDetails = AccountingExportProductSet.OrdersDetails.NewOrdersDetailsRow()
			rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
			rowOrdersDetails("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
			rowOrdersDetails("OrderAccountID") = IIf(m__OrderAccountIDIsNull, Convert.DBNull, m_OrderAccountID)
			rowOrdersDetails("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
			rowOrdersDetails("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)
			rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
			rowOrdersDetails("CompanyCode") = IIf(m__CompanyCodeIsNull, Convert.DBNull, m_CompanyCode)
			rowOrdersDetails("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, Convert.DBNull, m_CompanyTruckRunNo)
			rowOrdersDetails("SpecieDescription") = IIf(m__SpecieDescriptionIsNull, Convert.DBNull, m_SpecieDescription)
			rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
			rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
			rowOrdersDetails.ItemTotalPrice = m_ItemTotalPrice
			rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
			rowOrdersDetails("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)
			rowOrdersDetails("ProductWeightBased") = IIf(m__ProductWeightBasedIsNull, Convert.DBNull, m_ProductWeightBased)
			rowOrdersDetails("SpecieDescription") = IIf(m__SpecieDescriptionIsNull, Convert.DBNull, m_SpecieDescription)

			' Adds the row to the dataset and accepts it, so the row does not show up as an
			' insertion.
			AddRowOrdersdetails()

			rowCount += 1
			' Advancing only after the row is added keeps HasMoreRows in step with the reader for
			' the loop test.
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
		End While

		' Releases the reader and connection, and Cleanup swaps in a new DataStore before
		' returning to the fill method.
		OrdersDetailsSelect2.Close()
		dsDefault.CloseConnection(connOrdersDetailsSelect2)
		Cleanup()
	End Sub


	''' <summary>
	''' Disposes the current DataStore and opens a new one on the configured connection string, so
	''' each call after a fill starts with a fresh store.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose()
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
	End Sub

	''' <summary>
	''' Uses the row that executePrivate has just built in rowOrdersDetails.
	''' </summary>
	Private Sub AddRowOrdersdetails()

		AccountingExportProductSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
		rowOrdersDetails.AcceptChanges()

	End Sub
#Region "Filter Functions"

	''' <summary>
	''' Defines a filter condition.
	''' </summary>
	Public Property Filter() As String Implements IAccountingExportProductDataAdapter.Filter
		Get
			Return filterCondition
		End Get
		Set(ByVal MyFilterString As String)
			' Both forms are kept: the getter returns the caller's text, and the converted form is
			' what executePrivate inserts into the WHERE clause.
			filterCondition = MyFilterString
			filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property


#End Region

	''' <summary>
	''' Called from the constructor so Order is never Nothing before the first GetOrderString call.
	''' </summary>
	Private Sub Init_order_Ordersdetails()
		Order = New ArrayList()
	End Sub

	''' <summary>
	''' Returns the same column text that OrderAttribute uses; a value outside the enum throws
	''' IndexOutOfRangeException.
	''' </summary>
	Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
		Return attributeNames(CInt(attributeValue))
	End Function

	''' <summary>
	''' Resets the bounds, the SQL text and every per-row value and IsNull flag to defaults before a
	''' fill. Because it also clears the date bounds, callers must store the dates after calling it.
	''' </summary>
	Private Sub Initialize()
        resourceManagerInstance = Deklarit.Utils.ResourceManager.Instance
        AV8dteStar = DateTime.MinValue
        AV9dteEndC = DateTime.MinValue
		m_RecordCount = 0
		scmdbuf = ""
		m__OrderIDIsNull = False
		m_OrderID = 0
		m__OrderNoIsNull = False
		m_OrderNo = ""
		m__OrderAccountIDIsNull = False
		m_OrderAccountID = ""
		m__OrderedDateIsNull = False
		m_OrderedDate = DateTime.MinValue
		m__OrderCheckoutDateIsNull = False
		m_OrderCheckoutDate = DateTime.MinValue
		m__CompanyNameIsNull = False
		m_CompanyName = ""
		m__CompanyCodeIsNull = False
		m_CompanyCode = ""
		m__CompanyTruckRunNoIsNull = False
		m_CompanyTruckRunNo = 0
		m__SpecieDescriptionIsNull = False
		m_SpecieDescription = ""
		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = ""
		m__ProductDescriptionIsNull = False
		m_ProductDescription = ""
		m__OrderItemWeightIsNull = False
		m_OrderItemWeight = 0
		m__OrderItemQuantityIsNull = False
		m_OrderItemQuantity = 0
		m__ProductWeightBasedIsNull = False
		m_ProductWeightBased = False
		m__CompanyIDIsNull = False
		m_CompanyID = 0
		m__ProductIDIsNull = False
		m_ProductID = 0
		m__SpecieCodeIsNull = False
		m_SpecieCode = 0
		m__OrderItemWeightBasedIsNull = False
		m_OrderItemWeightBased = False
		m__ItemUnitPriceIsNull = False
		m_ItemUnitPrice = 0
		m_ItemTotalPrice = 0


		' A transaction set through the property takes precedence. Otherwise the one in the
		' thread's "_Deklarit_Transaction" slot is taken and kept for later fills of this
		' instance until it has completed.
		If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
			Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
		End If

	End Sub

	''' <summary>
	''' Checkout date bounds with milliseconds removed, set by the date-taking Fill and FillPage and
	''' bound to the two date parameters in executePrivate.
	''' </summary>
	Dim AV8dteStar As DateTime
	Dim AV9dteEndC As DateTime
	''' <summary>
	''' SQL text of the most recent fill query.
	''' </summary>
	Private scmdbuf As String
	''' <summary>
	''' Result of the last GetInternalRecordCount call.
	''' </summary>
	Private m_RecordCount As Integer
	''' <summary>
	''' Each m_ field below holds one column of the current row, paired with a flag that is true
	''' when that column was NULL.
	''' </summary>
	Private m__OrderIDIsNull As Boolean
	Private m_OrderID As Integer
	Private m__OrderNoIsNull As Boolean
	Private m_OrderNo As String
	Private m__OrderAccountIDIsNull As Boolean
	Private m_OrderAccountID As String
	Private m__OrderedDateIsNull As Boolean
	Private m_OrderedDate As DateTime
	Private m__OrderCheckoutDateIsNull As Boolean
	Private m_OrderCheckoutDate As DateTime
	Private m__CompanyNameIsNull As Boolean
	Private m_CompanyName As String
	Private m__CompanyCodeIsNull As Boolean
	Private m_CompanyCode As String
	Private m__CompanyTruckRunNoIsNull As Boolean
	Private m_CompanyTruckRunNo As Integer
	Private m__SpecieDescriptionIsNull As Boolean
	Private m_SpecieDescription As String
	Private m__ProductPLUCodeIsNull As Boolean
	Private m_ProductPLUCode As String
	Private m__ProductDescriptionIsNull As Boolean
	Private m_ProductDescription As String
	Private m__OrderItemWeightIsNull As Boolean
	Private m_OrderItemWeight As Decimal
	Private m__OrderItemQuantityIsNull As Boolean
	Private m_OrderItemQuantity As Decimal
	Private m__ProductWeightBasedIsNull As Boolean
	Private m_ProductWeightBased As Boolean
	Private m__CompanyIDIsNull As Boolean
	Private m_CompanyID As Integer
	Private m__ProductIDIsNull As Boolean
	Private m_ProductID As Integer
	Private m__SpecieCodeIsNull As Boolean
	Private m_SpecieCode As Int16
	Private m__OrderItemWeightBasedIsNull As Boolean
	Private m_OrderItemWeightBased As Boolean
	Private m__ItemUnitPriceIsNull As Boolean
	Private m_ItemUnitPrice As Decimal
	''' <summary>
	''' Derived per row from quantity or weight times unit price; it has no IsNull flag.
	''' </summary>
	Private m_ItemTotalPrice As Decimal

	''' <summary>
	''' Source of connections for both queries; Cleanup replaces it after every fill.
	''' </summary>
	Private dsDefault As DataStore

	Private resourceManagerInstance As System.Resources.ResourceManager

	''' <summary>
	''' Connection, command and reader of the count query.
	''' </summary>
	Private connOrdersDetailsSelect1 As ReadOnlyConnection
	Private cmOrdersDetailsSelect1 As ReadOnlyCommand
	Private OrdersDetailsSelect1 As IDataReader

	''' <summary>
	''' Connection, command and reader of the fill query, used only inside executePrivate.
	''' </summary>
	Private connOrdersDetailsSelect2 As ReadOnlyConnection
	Private cmOrdersDetailsSelect2 As ReadOnlyCommand
	Private OrdersDetailsSelect2 As IDataReader
	''' <summary>
	''' Row being built for the current result row, which AddRowOrdersdetails then adds to the
	''' dataset.
	''' </summary>
	Private rowOrdersDetails As AccountingExportProductDataSet.OrdersDetailsRow

End Class 'AccountingExportProductDataAdapter
