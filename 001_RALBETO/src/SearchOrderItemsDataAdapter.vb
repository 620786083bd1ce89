''' <summary>
''' Reads order-item rows, joined with their product, order, employee and optional company, into the
''' OrdersDetails table of a SearchOrderItemsDataSet. Rows must match a note substring, a
''' product-code substring and an inclusive checkout-date range. Every Fill and FillPage overload
''' ends in the typed five- or seven-argument form, which resets per-call state in Initialize,
''' stores the arguments in the AV fields, rebuilds orderString from Order and hands off to
''' executePrivate. executePrivate puts filterString, the fixed search conditions and orderString
''' into one SQL statement, pages on the client and copies each row into the dataset. GetRecordCount
''' runs the same joins and conditions as a COUNT, and Cleanup disposes and rebuilds the shared
''' dsDefault store after each fill.
''' </summary>
Public Class SearchOrderItemsDataAdapter
	Inherits MarshalByRefObject
	Implements System.Data.IDataAdapter
	Implements ISearchOrderItemsDataAdapter

#Region "Variables"

	''' <summary>
	''' Target dataset for the fill in progress; each Fill and FillPage entry point reassigns it
	''' before any rows are added, and AddRowOrdersdetails writes into it.
	''' </summary>
	Private SearchOrderItemsSet As SearchOrderItemsDataSet

	''' <summary>
	''' Transaction whose connection executePrivate reuses; when it is empty or has lost its
	''' connection, Initialize reloads it from a thread-local slot at the start of each fill.
	''' </summary>
	Private daCurrentTransaction As System.Data.IDbTransaction

	' FilterCondition specifies whether there is a Filter set on the dataadapter
    ' filterString is sql ready represenation of FilterCondition

    Private filterCondition As String
	''' <summary>
	''' SQL text built by the Filter setter and spliced in right after WHERE in every query, so it
	''' must either be empty or end in a connector that joins it to the first fixed condition; if
	''' Filter is never set it stays Nothing, which VB string concatenation treats as empty.
	''' </summary>
	Private filterString As String

	Private filterStringCond As String
	' OrderString and OrderArray specify a user supplied ordering of the data
	Private orderString As String
    ''' <summary>
    ''' List of OrderAttribute entries that GetOrderString turns into orderString; the constructor
    ''' creates it empty, so by default no ORDER BY is emitted.
    ''' </summary>
    Private orderArray As ArrayList

    ''' <summary>
    ''' Cached result of GetFillParameters; the parameterless Fill and FillPage overloads read their
    ''' four search values from it and throw ArgumentException while it is still Nothing.
    ''' </summary>
    Private fillDataParameters() As System.Data.SqlClient.SqlParameter

    ' Unique index for table OrdersDetails
    Private rowOrdersDetails As SearchOrderItemsDataSet.OrdersDetailsRow

    ''' <summary>
    ''' Holds the last result of GetInternalRecordCount; Initialize resets it to 0.
    ''' </summary>
    Private m_RecordCount As Integer
	Private m_OrderID As Int32
	Private m_EmployeeID As Int32
	Private m_CompanyID As Int32
	Private m_ProductID As Int32
	Private m_ItemQuantity As [Decimal]
	''' <summary>
	''' Full SQL text for the current fill, rebuilt by executePrivate on every call because its TOP
	''' value and ORDER BY depend on the paging arguments and the Order list.
	''' </summary>
	Private scmdbuf As String
	''' <summary>
	''' AV10dteSta and AV11dteEnd hold the start and end checkout dates after ResetMilliseconds;
	''' they are bound unchanged as the inclusive bounds of the date condition.
	''' </summary>
	Private AV10dteSta As DateTime
	Private AV11dteEnd As DateTime
	Private m_OrderedDate As DateTime
	Private m_OrderCheckoutDate As DateTime
	''' <summary>
	''' Each IsNull flag is filled by the matching dsDefault.Db getter for the current row and
	''' decides whether the dataset column gets DBNull instead of the typed value.
	''' </summary>
	Private m__OrderIDIsNull As Boolean
	Private m__OrderedDateIsNull As Boolean
	Private m__OrderNoIsNull As Boolean
	Private m__OrderCheckoutDateIsNull As Boolean
	Private m__CompanyNameIsNull As Boolean
	Private m__EmployeeFirstNameIsNull As Boolean
	Private m__EmployeeLastNameIsNull As Boolean
	Private m__OrderNoteIsNull As Boolean
	Private m__OrderInstructionsIsNull As Boolean
	Private m__ProductPLUCodeIsNull As Boolean
	Private m__ItemQuantityIsNull As Boolean
	Private m__ProductDescriptionIsNull As Boolean
	Private m__OrderItemTypeIsNull As Boolean
	Private m__OrderItemNoteIsNull As Boolean
	Private m__EmployeeIDIsNull As Boolean
	Private m__CompanyIDIsNull As Boolean
	Private m__ProductIDIsNull As Boolean
	''' <summary>
	''' AV8strSear and AV9strProd keep the raw search and product-code arguments; lV8strSear and
	''' lV9strProd hold the trimmed, '%'-padded forms actually bound to the command.
	''' </summary>
	Private AV8strSear As String
	Private AV9strProd As String
	Private lV8strSear As String
	Private lV9strProd As String
	Private m_OrderNo As String
	Private m_CompanyName As String
	Private m_EmployeeFirstName As String
	Private m_EmployeeLastName As String
	Private m_OrderNote As String
	Private m_OrderInstructions As String
	Private m_ProductPLUCode As String
	Private m_ProductDescription As String
	Private m_OrderItemType As String
	Private m_OrderItemNote As String
	''' <summary>
	''' Data store that hands out read-only connections; Cleanup replaces it after each fill, so it
	''' is never reused across two fills.
	''' </summary>
	Dim dsDefault As Deklarit.Data.DataStore
    Dim resourceManager As System.Resources.ResourceManager


	'main Select statement
	Private connOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyConnection
	''' <summary>
	''' Command, connection and reader for the COUNT query in GetInternalRecordCount; the Select2
	''' trio serves the row query in executePrivate.
	''' </summary>
	Private cmOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyCommand
	Private OrdersDetailsSelect1 As System.Data.IDataReader

	'main Select statement
	Private connOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyConnection
	Private cmOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyCommand
	Private OrdersDetailsSelect2 As System.Data.IDataReader


#End Region


	''' <summary>
	''' This attribute specifies the Database name for each attribute in the data source.
	''' Used to translate the user supplied Attributes to Database format for the userdefined WhereStatements
	''' and to specify the Order By clause
	''' </summary>

    Private Shared attributeNames() As String = New [String]() {"T1.[OrderID]", "T3.[OrderedDate]", "T3.[OrderNo]", "T3.[OrderCheckoutDate]", "T5.[CompanyName]", "T4.[EmployeeFirstName]", "T4.[EmployeeLastName]", "T3.[OrderNote]", "T3.[OrderInstructions]", "T2.[ProductPLUCode]", "T1.[ItemQuantity]", "T2.[ProductDescription]", "T1.[OrderItemType]", "T1.[OrderItemNote]"}

    ''' <summary>
    ''' The order list must exist before GetOrderString runs, because GetOrderString reads
    ''' ListOrder.Count and would throw on Nothing; with the new empty list orderString starts as
    ''' "".
    ''' </summary>
    Public Sub New()
        'Added code for AppConfig
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)

        Init_order_Ordersdetails()

        orderString = GetOrderString(Order)

    End Sub

    ''' <summary>
    ''' Gets or sets the Transaction in which this dataadapter participates
    ''' </summary>
    Public Property Transaction() As System.Data.IDbTransaction
        Get
            ' Initialize may replace a missing or disconnected transaction here with the one in
            ' the thread slot, so a caller can see a value it never set.
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As System.Data.IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property



    ''' <summary>
    ''' Get or set the Order of the ArrayList
    ''' </summary>
    Public Property [Order]() As System.Collections.ArrayList
        Get
            ' Changes take effect only at the next Fill or FillPage, which rebuild orderString
            ' from this list; the constructor's empty list is replaced wholesale by a setter.
            Return orderArray
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' Utility function which converts a ArrayList into a SQL orderby statement
    ''' </summary>
    ''' <param name="ListOrder">The ArrayList to convert to sql format.</param>
    Public Shared Function GetOrderString(ByVal ListOrder As System.Collections.ArrayList) As String
        ' Builds the clause by prefixing the first entry with " ORDER BY " and later ones with ",
        ' ". For example, [OrderNo ascending, ItemQuantity descending] gives " ORDER BY
        ' T3.[OrderNo],  T1.[ItemQuantity] DESC", and an empty list gives "". The result is
        ' appended directly after the last WHERE condition.
        Dim sTmpOrderString As String = ""
        Dim sSeparator As String = ""
        ' A Nothing list fails here with NullReferenceException; an empty list skips the loop and
        ' returns "".
        If (ListOrder.Count > 0) Then
            sSeparator = " ORDER BY "
        End If
        Dim oOrderAttribute As SearchOrderItemsDataAdapter.OrderAttribute
        For Each oOrderAttribute In ListOrder
            If oOrderAttribute.OrderAttributeAscending Then
                sTmpOrderString &= sSeparator & " " & oOrderAttribute.OrderAttributeString
            Else
                sTmpOrderString &= sSeparator & " " & oOrderAttribute.OrderAttributeString & " DESC"
            End If
            ' After the first attribute the separator becomes a comma, so " ORDER BY " appears
            ' exactly once however many attributes are listed.
            sSeparator = ", "
        Next
        Return sTmpOrderString
    End Function


    ''' <summary>
    ''' Fixed at Passthrough; the setter discards its value.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property

    ''' <summary>
    ''' Fixed at Ignore; the setter discards its value.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property

    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            ' A new empty collection is returned on each call, so mappings added by a caller are
            ' not kept and play no part in filling.
            Dim tableMapping As New System.Data.Common.DataTableMappingCollection
            Return tableMapping
        End Get
    End Property

    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema

        ' Returns the tables the dataset already holds, in order, without contacting the database;
        ' schemaType is not consulted and an empty dataset gives an empty array.
        Dim schemaTables(dataSet.Tables.Count - 1) As System.Data.DataTable
        dataSet.Tables.CopyTo(schemaTables, 0)
        Return schemaTables
    End Function

	'''<summary>
	'''dataset Update method, throws an exception if method is called
	'''Update methods are implemented in a EventAdapter
	'''</summary>
	Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update

		' Every call throws, so this adapter cannot write changes back through
		' IDataAdapter.Update.
		Throw New System.InvalidOperationException

	End Function

    ''' <summary>
    ''' returns an array of SQL parameters used as a parameter array in Fill and FillPage methods
    ''' Each parameter in the array corresponds with a String found in the search statement
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        ' The array is created once and the same instance is returned afterwards, so values a
        ' caller sets on it persist for later parameterless Fill and FillPage calls.
        If Not fillDataParameters Is Nothing Then
            Return fillDataParameters
        End If
        ' The new parameters carry no Value; a caller must set all four before the parameterless
        ' Fill or FillPage, which read each Value with ToString and re-parse the two dates with
        ' DateTime.Parse.
        Dim parameter0 As New System.Data.SqlClient.SqlParameter("strSearchData", System.Data.SqlDbType.VarChar)
        Dim parameter1 As New System.Data.SqlClient.SqlParameter("strProductCode", System.Data.SqlDbType.VarChar)
        Dim parameter2 As New System.Data.SqlClient.SqlParameter("dteStartCheckoutDate", System.Data.SqlDbType.DateTime)
        Dim parameter3 As New System.Data.SqlClient.SqlParameter("dteEndCheckoutDate", System.Data.SqlDbType.DateTime)

        fillDataParameters = New System.Data.SqlClient.SqlParameter() {parameter0, parameter1, parameter2, parameter3}
        Return fillDataParameters
    End Function

	Public Overridable Function Fill(ByVal dataSet As SearchOrderItemsDataSet, ByVal strSearchData As String, ByVal strProductCode As String, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements ISearchOrderItemsDataAdapter.Fill
        ' Stores the target dataset for AddRowOrdersdetails before Initialize clears the rest of
        ' the per-call state.
        SearchOrderItemsSet = dataSet

		Initialize()
        AV8strSear = strSearchData
        AV9strProd = strProductCode
        ' The date bounds pass through ResetMilliseconds here, as they do in
        ' GetInternalRecordCount, so a fill and a count given the same arguments bind the same
        ' bounds.
        AV10dteSta = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV11dteEnd = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		orderString = GetOrderString([Order])
		Try
			' startRow 0 with maxRows -1 makes executePrivate fetch every matching row with no TOP
			' clause.
			executePrivate(0, -1)
		Finally
			' Runs even when executePrivate throws before reaching its own Cleanup, so the data
			' store is always disposed and replaced after the call.
			Cleanup()
		End Try

		' The result is always 0, not the number of rows loaded; GetRecordCount gives the match
		' count.
		Return 0

	End Function

	Public Overridable Function FillPage(ByVal dataSet As SearchOrderItemsDataSet, ByVal strSearchData As String, ByVal strProductCode As String, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISearchOrderItemsDataAdapter.FillPage
        SearchOrderItemsSet = dataSet

		Initialize()
        AV8strSear = strSearchData
        AV9strProd = strProductCode
        AV10dteSta = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV11dteEnd = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		orderString = GetOrderString([Order])
		Try

			' startRow rows are skipped on the client and at most maxRows are then added; see
			' executePrivate for how TOP is sized.
			executePrivate(startRow, maxRows)

		Finally

			Cleanup()
		End Try

		Return 0

	End Function


    ''' <summary>
    ''' Dynamically retrieves the recordcount, given a userdefined array of parameters.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal strSearchData As String, ByVal strProductCode As String, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer Implements ISearchOrderItemsDataAdapter.GetRecordCount
        ' Uses the raw arguments and none of the fill state, so it can run before or between
        ' fills; a Filter already set does narrow the count.
        Return GetInternalRecordCount(strSearchData, strProductCode, dteStartCheckoutDate, dteEndCheckoutDate)
    End Function



    ''' <summary>
    ''' Private function which retrieves the recordcount, given a userdefined array of parameters.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal strSearchData As String, ByVal strProductCode As String, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
        ' Always opens a plain read-only connection from dsDefault, ignoring Transaction, so the
        ' count runs outside any transaction the fills use.
        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()

        ' Same joins and conditions as the row query in executePrivate but with no ORDER BY or
        ' TOP, so the count equals the number of rows an unpaged Fill would load; rows with a NULL
        ' note or product code never match the LIKE conditions.
        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " + filterString + " (T1.[OrderItemNote] like '%' + @strSearchData + '%') AND (T2.[ProductPLUCode] like '%' + @strProductCode + '%') AND (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) ", False)

        ' Parameters are added only when the command comes back with none, and are then set by
        ' position, so their order must match the placeholders expected at indexes 0 to 3.
        If (cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0) Then
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@strSearchData", System.Data.SqlDbType.VarChar, 500))
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@strProductCode", System.Data.SqlDbType.VarChar, 16))
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
			cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
		End If
		' The value is right-trimmed and padded with '%' to the parameter's declared width of 500;
		' since the SQL wraps it in '%' on both sides, extra '%' only widen the match, so an empty
		' search string matches every non-null note.
		lV8strSear = Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(strSearchData), 500, "%")
		lV9strProd = Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(strProductCode), 16, "%")
		cmOrdersDetailsSelect1.SetParameter(0, lV8strSear)
		cmOrdersDetailsSelect1.SetParameter(1, lV9strProd)
		cmOrdersDetailsSelect1.SetParameterDateTimeObject(2, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
		cmOrdersDetailsSelect1.SetParameterDateTimeObject(3, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))
		' Sets the command's error mask, which governs how a fetch that returns no data is
		' reported.
		cmOrdersDetailsSelect1.ErrorMask = Deklarit.Data.ErrorMask.NodataToErrCodeMap

		OrdersDetailsSelect1 = Nothing
		Try
			' Column 0 is read without calling Read, so this relies on FetchData leaving the
			' reader on the single COUNT row.
			OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()

			' COUNT(*) is not normally NULL, but a NULL result is still mapped to 0 rather than
			' raising on GetInt32.
			If (OrdersDetailsSelect1.IsDBNull(0)) Then
				m_RecordCount = 0
			Else
				m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
			End If
		Finally
			If Not OrdersDetailsSelect1 Is Nothing Then
				OrdersDetailsSelect1.Close()
			End If

			' The connection is closed back to dsDefault even when the fetch throws; this method
			' does not call Cleanup.
			dsDefault.CloseConnection(connOrdersDetailsSelect1)
		End Try

        Return m_RecordCount
    End Function

    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, ISearchOrderItemsDataAdapter.Fill
        SearchOrderItemsSet = TryCast(dataSet, SearchOrderItemsDataSet)
        If Not SearchOrderItemsSet Is Nothing Then
            Return Fill(SearchOrderItemsSet)
        Else
            SearchOrderItemsSet = New SearchOrderItemsDataSet
            Fill(SearchOrderItemsSet)
            dataSet.Merge(SearchOrderItemsSet)
            Return 0
        End If
    End Function

    Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISearchOrderItemsDataAdapter.FillPage
        SearchOrderItemsSet = TryCast(dataSet, SearchOrderItemsDataSet)
        If Not SearchOrderItemsSet Is Nothing Then
            Return FillPage(SearchOrderItemsSet, startRow, maxRows)
        Else
            SearchOrderItemsSet = New SearchOrderItemsDataSet
            FillPage(SearchOrderItemsSet, startRow, maxRows)
            dataSet.Merge(SearchOrderItemsSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Fills the dataset using the values of the fill parameters.
    ''' </summary>
    ''' <param name="dataSet">The dataset to fill with data.</param>
	Public Overridable Function Fill(ByVal dataSet As SearchOrderItemsDataSet) As Integer Implements ISearchOrderItemsDataAdapter.Fill
        If (Not fillDataParameters Is Nothing) Then
            Fill(dataSet, fillDataParameters(0).Value.ToString(), fillDataParameters(1).Value.ToString(), DateTime.Parse(fillDataParameters(2).Value.ToString()), DateTime.Parse(fillDataParameters(3).Value.ToString()))
        Else
            Throw New System.ArgumentException
		End If
		Return 0
	End Function

    ''' <summary>
    ''' Fills the dataset using the values of the fill parameters.
    ''' </summary>
    ''' <param name="dataSet">The dataset to fill with data.</param>
	Public Overridable Function FillPage(ByVal dataSet As SearchOrderItemsDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISearchOrderItemsDataAdapter.FillPage
        If (Not fillDataParameters Is Nothing) Then
            FillPage(dataSet, fillDataParameters(0).Value.ToString(), fillDataParameters(1).Value.ToString(), DateTime.Parse(fillDataParameters(2).Value.ToString()), DateTime.Parse(fillDataParameters(3).Value.ToString()), startRow, maxRows)
        Else
            Throw New System.ArgumentException
		End If
		Return 0
	End Function


    ''' <summary>
    ''' Runs the row query for the current AV fields and appends matches to SearchOrderItemsSet. A
    ''' negative maxRows means no limit, and startRow rows are skipped on the client before any are
    ''' kept.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

        'If this dataadapter participates in a Transnational dataset, the dataadapter should use the same connection as specified for
        'the current transaction.
        If Not daCurrentTransaction Is Nothing Then
            ' The query runs on the current transaction's own connection instead of opening a
            ' separate one.
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
        End If

        'buffer containing the SQL statement that has to be prepared.
        If (Not maxRows < 0) Then
            If (startRow = 0) Then
                scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T1.[OrderID], T3.[OrderedDate], T3.[OrderNo], T3.[OrderCheckoutDate], T5.[CompanyName], T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[OrderNote], T3.[OrderInstructions], T2.[ProductPLUCode], T1.[ItemQuantity], T2.[ProductDescription], T1.[OrderItemType], T1.[OrderItemNote], T3.[EmployeeID], T3.[CompanyID], T1.[ProductID] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " + filterString + " (T1.[OrderItemNote] like '%' + @strSearchData + '%') AND (T2.[ProductPLUCode] like '%' + @strProductCode + '%') AND (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate)" + orderString + ""
            Else
                ' For example, startRow 20 and maxRows 10 give TOP 30: the first loop below
                ' discards 20 rows and the second keeps at most the remaining 10, which only gives
                ' a stable page when orderString imposes an order.
                scmdbuf = "SELECT TOP " + (startRow + maxRows).ToString() + "  T1.[OrderID], T3.[OrderedDate], T3.[OrderNo], T3.[OrderCheckoutDate], T5.[CompanyName], T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[OrderNote], T3.[OrderInstructions], T2.[ProductPLUCode], T1.[ItemQuantity], T2.[ProductDescription], T1.[OrderItemType], T1.[OrderItemNote], T3.[EmployeeID], T3.[CompanyID], T1.[ProductID] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " + filterString + " (T1.[OrderItemNote] like '%' + @strSearchData + '%') AND (T2.[ProductPLUCode] like '%' + @strProductCode + '%') AND (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate)" + orderString + ""
            End If
        Else
            scmdbuf = "SELECT T1.[OrderID], T3.[OrderedDate], T3.[OrderNo], T3.[OrderCheckoutDate], T5.[CompanyName], T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[OrderNote], T3.[OrderInstructions], T2.[ProductPLUCode], T1.[ItemQuantity], T2.[ProductDescription], T1.[OrderItemType], T1.[OrderItemNote], T3.[EmployeeID], T3.[CompanyID], T1.[ProductID] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " + filterString + " (T1.[OrderItemNote] like '%' + @strSearchData + '%') AND (T2.[ProductPLUCode] like '%' + @strProductCode + '%') AND (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate)" + orderString + " "
        End If

        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)
        If (cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0) Then
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@strSearchData", System.Data.SqlDbType.VarChar, 500))
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@strProductCode", System.Data.SqlDbType.VarChar, 16))
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        ' Same trim-and-pad to the parameter widths as in GetInternalRecordCount, applied here to
        ' the stored AV8strSear and AV9strProd values.
        lV8strSear = Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(AV8strSear), 500, "%")
        lV9strProd = Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(AV9strProd), 16, "%")
		cmOrdersDetailsSelect2.SetParameter(0, lV8strSear)
		cmOrdersDetailsSelect2.SetParameter(1, lV9strProd)
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(2, AV10dteSta)
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(3, AV11dteEnd)
        cmOrdersDetailsSelect2.ErrorMask = Deklarit.Data.ErrorMask.NodataToErrCodeMap

		' The loops below read the current row before calling Read, so they rely on FetchData
		' leaving the reader on the first row with HasMoreRows telling whether one exists.
		OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()

		' Each Read moves one row on, so with startRow 2 the reader goes from row 1 to row 3 and
		' the first kept row is the third match; the loop also stops early if the result runs out.
		While (cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0)
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
			startRow -= 1
		End While

		Dim rowcount As Integer = 0


		' With maxRows -1, rowcount (never negative) can never equal it, so the loop runs until
		' the reader is exhausted; with maxRows 0 no row is added.
		While (cmOrdersDetailsSelect2.HasMoreRows AndAlso rowcount <> maxRows)

            'retrieve the row into the local variables
            m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 1, m__OrderedDateIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderNoIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderCheckoutDateIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__CompanyNameIsNull)
            m_EmployeeFirstName = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__EmployeeFirstNameIsNull)
            m_EmployeeLastName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__EmployeeLastNameIsNull)
            m_OrderNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__OrderNoteIsNull)
            m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__OrderInstructionsIsNull)
            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductPLUCodeIsNull)
            m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 10, m__ItemQuantityIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__ProductDescriptionIsNull)
            m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__OrderItemTypeIsNull)
            m_OrderItemNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 13, m__OrderItemNoteIsNull)
			m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 14, m__EmployeeIDIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 15, m__CompanyIDIsNull)
			m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 16, m__ProductIDIsNull)

            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__ProductDescriptionIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 1, m__OrderedDateIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__OrderNoIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 3, m__OrderCheckoutDateIsNull)
            m_OrderNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__OrderNoteIsNull)
            m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__OrderInstructionsIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 14, m__EmployeeIDIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 15, m__CompanyIDIsNull)
			m_EmployeeFirstName = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__EmployeeFirstNameIsNull)
			m_EmployeeLastName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__EmployeeLastNameIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__CompanyNameIsNull)

            ' A fresh row is created on each pass, so no value from the previous row can leak into
            ' this one; unset columns keep the table's defaults.
            rowOrdersDetails = SearchOrderItemsSet.OrdersDetails.NewOrdersDetailsRow()


            ' IIf evaluates both branches and returns Object, so the typed value is boxed either
            ' way and DBNull is chosen only when the column's IsNull flag is set; CompanyName is
            ' null when the LEFT JOIN finds no company.
            rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, DBNull.Value, m_OrderID)
            rowOrdersDetails("OrderedDate") = IIf(m__OrderedDateIsNull, DBNull.Value, m_OrderedDate)
            rowOrdersDetails("OrderNo") = IIf(m__OrderNoIsNull, DBNull.Value, m_OrderNo)
            rowOrdersDetails("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, DBNull.Value, m_OrderCheckoutDate)
            rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, DBNull.Value, m_CompanyName)
            rowOrdersDetails("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, DBNull.Value, m_EmployeeFirstName)
            rowOrdersDetails("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, DBNull.Value, m_EmployeeLastName)
            rowOrdersDetails("OrderNote") = IIf(m__OrderNoteIsNull, DBNull.Value, m_OrderNote)
            rowOrdersDetails("OrderInstructions") = IIf(m__OrderInstructionsIsNull, DBNull.Value, m_OrderInstructions)
            rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, DBNull.Value, m_ProductPLUCode)
            rowOrdersDetails("ItemQuantity") = IIf(m__ItemQuantityIsNull, DBNull.Value, m_ItemQuantity)
            rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, DBNull.Value, m_ProductDescription)
            rowOrdersDetails("OrderItemType") = IIf(m__OrderItemTypeIsNull, DBNull.Value, m_OrderItemType)
            rowOrdersDetails("OrderItemNote") = IIf(m__OrderItemNoteIsNull, DBNull.Value, m_OrderItemNote)
			' Adds the row and marks it Unchanged, so loaded search results never show up as
			' pending inserts in the dataset.
			AddRowOrdersdetails()
			rowcount += 1

			' Moves to the next row and records whether one exists, which ends the loop when the
			' result set is exhausted.
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()

		End While

        ' The reader is closed and the connection returned on the normal path only; if a row fails
        ' mid-loop, the Finally in Fill or FillPage still disposes and replaces the store.
        OrdersDetailsSelect2.Close()

		dsDefault.CloseConnection(connOrdersDetailsSelect2)

		Cleanup()

	End Sub

    ''' <summary>
    ''' Release the ReadonlyConnection object which is used by the command object and hold by the dsDefault object,
    ''' and create a new dsDefault for the next call.
    ''' </summary>
    Protected Sub Cleanup()
        ' Disposing the store releases the connection the command used; a new store is then built
        ' from the same connection string so the next fill starts with no open connection.
        dsDefault.Dispose()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Adds the current row to the OrdersDetails table and accepts its changes.
    ''' </summary>
    Private Sub AddRowOrdersdetails()
        ' Appends the prepared row to the OrdersDetails table of the dataset being filled.
        SearchOrderItemsSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
        ' Accepting changes on the added row sets its state to Unchanged so later change tracking
        ' ignores rows that came from the database.
        rowOrdersDetails.AcceptChanges()
    End Sub


    Public Property Filter() As String Implements ISearchOrderItemsDataAdapter.Filter
		Get
			' Returns the raw condition as set; the SQL form used in queries is filterString.
			Return filterCondition
		End Get
		Set(ByVal Value As String)
			filterCondition = Value
            ' filterString is recomputed on every assignment, so the next Fill, FillPage or
            ' GetRecordCount uses the new filter without further calls.
            filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property

    ''' <summary>
    ''' Initialize the order ArrayLists
    ''' </summary>
    Private Sub Init_order_Ordersdetails()
        Order = New System.Collections.ArrayList
    End Sub
	''' <summary> Gets the database name of the specified Attribute </summary>
    Public Shared Function GetAttributeName(ByVal attribute As SearchOrderItemsDataAdapter.Attribute) As String
        ' The enum value is used directly as an array index, so entries in attributeNames must
        ' stay in the same order as Attribute; for example Attribute.ItemQuantity, value 10, maps
        ' to "T1.[ItemQuantity]".
        Return attributeNames(attribute)
    End Function

    ''' <summary>
    ''' This function initializes the SearchOrderItemsDataAdapter. 
    ''' </summary>
    Private Sub Initialize()
        ' Clears every search argument, padded value and row buffer so nothing from a previous
        ' fill carries over; Fill sets the search arguments again right after this returns.
        resourceManager = Deklarit.Utils.ResourceManager.Instance

		AV8strSear = ""
		AV9strProd = ""
		AV10dteSta = DateTime.MinValue
		AV11dteEnd = DateTime.MinValue
		lV8strSear = ""
		lV9strProd = ""
		m_RecordCount = 0
		scmdbuf = ""
		m__OrderIDIsNull = False
		m_OrderID = 0
		m__OrderedDateIsNull = False
		m_OrderedDate = DateTime.MinValue
		m__OrderNoIsNull = False
		m_OrderNo = ""
		m__OrderCheckoutDateIsNull = False
		m_OrderCheckoutDate = DateTime.MinValue
		m__CompanyNameIsNull = False
		m_CompanyName = ""
		m__EmployeeFirstNameIsNull = False
		m_EmployeeFirstName = ""
		m__EmployeeLastNameIsNull = False
		m_EmployeeLastName = ""
		m__OrderNoteIsNull = False
		m_OrderNote = ""
		m__OrderInstructionsIsNull = False
		m_OrderInstructions = ""
		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = ""
		m__ItemQuantityIsNull = False
		m_ItemQuantity = 0.0
		m__ProductDescriptionIsNull = False
		m_ProductDescription = ""
		m__OrderItemTypeIsNull = False
		m_OrderItemType = ""
		m__OrderItemNoteIsNull = False
		m_OrderItemNote = ""
		m__EmployeeIDIsNull = False
		m_EmployeeID = 0
		m__CompanyIDIsNull = False
		m_CompanyID = 0
		m__ProductIDIsNull = False
        m_ProductID = 0

        ' A transaction is taken from the thread-local named slot only when none is set or the set
        ' one has no connection; if the slot is empty, Transaction becomes Nothing and
        ' executePrivate opens its own read-only connection.
        If (Transaction Is Nothing) OrElse (Transaction.Connection Is Nothing) Then
            Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If
    End Sub

    ''' <summary>
    ''' Values 0 to 13 index attributeNames, which holds the qualified column names used in ORDER
    ''' BY.
    ''' </summary>
    Enum Attribute
        OrderID
        OrderedDate
        OrderNo
        OrderCheckoutDate
        CompanyName
        EmployeeFirstName
        EmployeeLastName
        OrderNote
        OrderInstructions
        ProductPLUCode
        ItemQuantity
        ProductDescription
        OrderItemType
        OrderItemNote
    End Enum

    ''' <summary>
    ''' Classes used in the  sortin operation.
    ''' Here we specify how the user gets to specify attributes used in sorting ..
    ''' </summary>

    Public Class OrderAttribute
        ''' <summary>
        ''' Enum value chosen by the caller; OrderAttributeString is derived from it once, at
        ''' construction.
        ''' </summary>
        Public OrderAttributeName As SearchOrderItemsDataAdapter.Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        ''' <summary>
        ''' Looks up the qualified column name immediately, so an enum value outside 0 to 13 throws
        ''' IndexOutOfRangeException here rather than when GetOrderString runs.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As SearchOrderItemsDataAdapter.Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub

        Public Sub New(ByVal orderAttributeName As SearchOrderItemsDataAdapter.Attribute)
            Me.OrderAttributeName = orderAttributeName
            ' Without an explicit direction the attribute sorts ascending, so GetOrderString adds
            ' no DESC for it.
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub
    End Class

End Class
