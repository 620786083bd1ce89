Option Explicit On
Option Strict On

Imports System.Data

Imports System.Data.SqlClient

Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Read-only adapter. Each fill stores its dataset, parameters and current row in instance fields,
''' so one instance must not run two fills at the same time.
''' </summary>
Public Class GovermentSalesDataAdapter
Inherits MarshalByRefObject
Implements IDataAdapter
Implements IGovermentSalesDataAdapter
	''' <summary>
	''' Name of a column in Orders table
	''' </summary>
	Public Enum Attribute
		OrderID
		OrderAccountID
		OrderNo
		CompanyID
		CompanyName
		CompanyTel
		CompanyEmailAddress
		ProductID
		ProductPLUCode
		ProductDescription
		OrderItemWeight
		OrderItemQuantity
		OrderItemWeightBased
		OrderItemType
		ProductTypeOrder
		ProductTax
		ItemUnitPrice
		ProductPrice
	End Enum


	''' <summary>
	''' Order by
	''' </summary>
	Public Class OrderAttribute
		''' <summary>
		''' Set through the constructors. Assigning OrderAttributeName directly leaves
		''' OrderAttributeString unchanged.
		''' </summary>
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			' The string is looked up from attributeNames by the enum's integer value. The
			' Attribute members and the attributeNames entries must stay in the same order and
			' have the same count. The string is fixed here, so changing OrderAttributeName
			' afterwards does not change the column used for sorting.
			Me.OrderAttributeString = attributeNames(CType(Me.OrderAttributeName, Integer))
		End Sub

		Public Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(CType(Me.OrderAttributeName, Integer))
		End Sub

	End Class

	''' <summary>
	''' Dataset to fill.
	''' </summary>
	Private GovermentSalesSet As GovermentSalesDataSet

	''' <summary>
	''' Transaction object to be used by DataAdapter.
	''' This class will enter in a transaction as needed.
	''' If this field is set, it will be as a result of this class
	''' participating in an external transaction.
	''' </summary>
	Private daCurrentTransaction As IDbTransaction

	''' <summary>
	''' Filter for sql command
	''' </summary>
	Private filterCondition As String

	''' <summary>
	''' Filter string for sql command
	''' </summary>
	Private filterString As String

	''' <summary>
	''' Conditional filter string for sql command
	''' </summary>
	Private filterStringCond As String

	''' <summary>
	''' Ordered by atributes string
	''' </summary>
	Private orderString As String

	''' <summary>
	''' Ordered by attributes
	''' </summary>
	Private orderArray As ArrayList

	''' <summary>
	''' Parameters used as criteria in the Fill, FillPage and GetRecordCount method.
	''' </summary>
	Private fillDataParameters() As SqlParameter

	''' <summary>
	''' Fields to be loaded.
	''' </summary>
	Private rowOrdersDetails As GovermentSalesDataSet.OrdersDetailsRow

	''' <summary>
	''' Attribute names in OrderdDetails
	''' </summary>
	Private Shared attributeNames As String() = { _
		"T1.[OrderID]", _
		"T3.[OrderAccountID]", _
		"T3.[OrderNo]", _
		"T3.[CompanyID]", _
		"T4.[CompanyName]", _
		"T4.[CompanyTel]", _
		"T4.[CompanyEmailAddress]", _
		"T1.[ProductID]", _
		"T2.[ProductPLUCode]", _
		"T2.[ProductDescription]", _
		"T1.[OrderItemWeight]", _
		"T1.[OrderItemQuantity]", _
		"T1.[OrderItemWeightBased]", _
		"T1.[OrderItemType]", _
		"T2.[ProductTypeOrder]", _
		"T2.[ProductTax]", _
		"T1.[ItemUnitPrice]", _
		"T2.[ProductPrice]"}


	Private AV10lngGro As Integer
	Private m_RecordCount As Integer

	Private m_OrderID As Integer
	Private m_CompanyID As Integer
	Private m_ProductID As Integer
	Private m_GroupID As Integer
	Private m_OrderItemWeight As Decimal
	Private m_OrderItemQuantity As Decimal
	Private m_ItemUnitPrice As Decimal
	Private m_ProductPrice As Decimal

	Private scmdbuf As String
	Private AV8dteStar As DateTime
	Private AV9dteEndC As DateTime

	Private m_OrderCheckoutDate As DateTime
	Private m__OrderIDIsNull As Boolean
	Private m__OrderAccountIDIsNull As Boolean
	Private m__OrderNoIsNull As Boolean
	Private m__CompanyIDIsNull As Boolean
	Private m__CompanyNameIsNull As Boolean
	Private m__CompanyTelIsNull As Boolean
	Private m__CompanyEmailAddressIsNull As Boolean
	Private m__ProductIDIsNull As Boolean
	Private m__ProductPLUCodeIsNull As Boolean
	Private m__ProductDescriptionIsNull As Boolean
	Private m__OrderItemWeightIsNull As Boolean
	Private m__OrderItemQuantityIsNull As Boolean
	Private m__OrderItemWeightBasedIsNull As Boolean
	Private m_OrderItemWeightBased As Boolean
	Private m__OrderItemTypeIsNull As Boolean
	Private m__ProductTypeOrderIsNull As Boolean
	Private m__ProductTaxIsNull As Boolean
	Private m_ProductTax As Boolean
	Private m__ItemUnitPriceIsNull As Boolean
	Private m__ProductPriceIsNull As Boolean
	Private m__GroupIDIsNull As Boolean
	Private m__OrderCheckoutDateIsNull As Boolean
	Private m_OrderAccountID As String
	Private m_OrderNo As String
	Private m_CompanyName As String
	Private m_CompanyTel As String
	Private m_CompanyEmailAddress As String
	Private m_ProductPLUCode As String
	Private m_ProductDescription As String
	Private m_OrderItemType As String
	Private m_ProductTypeOrder As String

	''' <summary>
	''' Resource manager 
	''' </summary>
	Private resourceManager As System.Resources.ResourceManager

	''' <summary>
	''' read only connection object to the database.
	''' </summary>
	Private connOrdersDetailsSelect1 As ReadOnlyConnection

	''' <summary>
	''' readonly command object to retrieve data from the database.
	''' </summary>
	Private cmOrdersDetailsSelect1 As ReadOnlyCommand

	''' <summary>
	''' used to retrieve data data from the database.
	''' </summary>
	Private OrdersDetailsSelect1 As System.Data.IDataReader

	''' <summary>
	''' read only connection object to the database.
	''' </summary>
	Private connOrdersDetailsSelect2 As ReadOnlyConnection

	''' <summary>
	''' readonly command object to retrieve data from the database.
	''' </summary>
	Private cmOrdersDetailsSelect2 As ReadOnlyCommand

	''' <summary>
	''' used to retrieve data data from the database.
	''' </summary>
	Private OrdersDetailsSelect2 As System.Data.IDataReader

	''' <summary>
	''' DataStore for MsSQL Server Database.
	''' </summary>
	Private dsDefault As DataStore
	Public Sub New()
		MyBase.New()
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
		Init_order_Ordersdetails()
		' Order was just set to an empty list, so orderString starts empty.
		orderString = GovermentSalesDataAdapter.GetOrderString(Order)
	End Sub

	''' <summary>
	''' Gets or sets the transaction class that enlists in another
	''' outer transaction. At the same time, any database operation
	''' performed should include this transaction.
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
	''' List of order atributes in Order table
	''' </summary>
	Public Property Order() As ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal Value As ArrayList)
			orderArray = Value
		End Set
	End Property

	''' <summary>
	''' Create orderString from OrderList
	''' </summary>
	Public shared function GetOrderString(ListOrder as ArrayList) as String
		Dim strResult As String

		strResult = ""
		Dim strSeparator As String
		strSeparator = ""

		' ListOrder must not be Nothing. An empty list gives an empty string, and the query is
		' then sent without ORDER BY.
		If (ListOrder.Count > 0) Then
			strSeparator = " ORDER BY "
		End If

		Dim oneAttribute As OrderAttribute
		' For example, OrderNo ascending then ProductID descending gives " ORDER BY  T3.[OrderNo],
		' T1.[ProductID] DESC". Only the first entry gets " ORDER BY " in front of it. Each later
		' entry is joined with ", ".
		For Each oneAttribute In ListOrder
			If (oneAttribute.OrderAttributeAscending) Then
				strResult = strResult & strSeparator & " " & oneAttribute.OrderAttributeString
			Else
				strResult = strResult & strSeparator & " " & oneAttribute.OrderAttributeString  & " DESC"
			End If
			strSeparator = ", "
		Next

		return strResult
	End Function

	''' <summary>
	''' Configure the MissingMappingAction for the DataAdapter. It
	''' has no effect in the Fill method of this class as column names
	''' do not need to be mapped. Returns always MissingMappingAction.Passthrough
	''' </summary>
	Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
		Get
			' The setter ignores its value, so reads always give Passthrough.
			Return MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As MissingMappingAction)
		End Set
	End Property

	''' <summary>
	''' Configure the MissingSchemaAction for the DataAdapter. It
	''' has no effect in the Fill method of this class as there is
	''' no automatic creation of tables. Returns always MissingSchemaAction.Ignore.
	''' </summary>
	Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
		Get
			Return MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As MissingSchemaAction)
		End Set
	End Property

	''' <summary>
	''' TableMappings is empty as there is no automatic creation 
	''' of tables and column mappings are not needed.
	''' </summary>
	Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
		Get
			Dim coll As System.Data.Common.DataTableMappingCollection
			' A new empty collection is returned on every call, so mappings added to it are lost.
			coll = New System.Data.Common.DataTableMappingCollection()
			Return coll
		End Get
	End Property

	''' <summary>
	''' Returns an array with the tables of the dataset passed in.
	''' </summary>
	Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
		Dim tables As DataTable()

		' An empty dataset gives a length of 0 - 1 = -1 here, which is a zero-length array.
		' schemaType is ignored.
		tables = New DataTable(dataSet.Tables.Count - 1) {}

		dataSet.Tables.CopyTo(tables, 0)

		Return tables
	End Function

	''' <summary>
	''' No updates can be made to the database
	''' </summary>
	Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
		' Always throws. This adapter only reads.
		Throw New InvalidOperationException()
	End Function

	''' <summary>
	''' Returns a defined array of parameters used by the Fill method. This
	''' array is also used when filling partial pages of this dataset of an
	''' object. The same array should be passed to both Fill method implementation
	''' and Fill invoked by FillPage.
	''' </summary>
	Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
		' The array is created once and then returned on every call. Callers set the Values on
		' this same array before calling Fill(dataSet) or FillPage(dataSet, startRow, maxRows).
		' Its names carry no "@" because the array only holds values and is never attached to a
		' command.
		If fillDataParameters Is Nothing Then
		Dim paramdteStartCheckoutDate As SqlParameter
		Dim paramdteEndCheckoutDate As SqlParameter
		Dim paramlngGroupID As SqlParameter
			paramdteStartCheckoutDate = New SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
			paramdteEndCheckoutDate = New SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
			paramlngGroupID = New SqlParameter("lngGroupID", SqlDbType.Int)

			fillDataParameters = New SqlParameter() {paramdteStartCheckoutDate, paramdteEndCheckoutDate, paramlngGroupID}
		End If

		Return fillDataParameters

	End Function

	''' <summary>
	''' Fill a single result set.
	''' @param dataSet The dataset instance to fill.
	''' @param dteStartCheckoutDate this parameter value will filter the results.
	''' @param dteEndCheckoutDate this parameter value will filter the results.
	''' @param lngGroupID this parameter value will filter the results.
	''' @return The count of records affected by the command (SELECT may not return any number).
	''' </summary>
	Public overridable Function Fill(ByVal dataSet As GovermentSalesDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngGroupID As Integer) as Integer Implements IGovermentSalesDataAdapter.Fill
		GovermentSalesSet = dataSet

		' Initialize clears the parameter fields, so it has to run before they are assigned below.
		' Swapping these steps would query with empty dates and group 0.
		Me.Initialize()
		' Milliseconds are dropped from both bounds. Both bounds are inclusive in the query (>=
		' and <=).
		AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
		AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		 AV10lngGro = lngGroupID
		' orderString is rebuilt on every fill, so changes to Order after construction take
		' effect. Order must not be Nothing at this point.
		orderString = GovermentSalesDataAdapter.GetOrderString(Order)

		try
		   
			executePrivate(0, -1)
		Finally
			' Runs even when the fill throws. It disposes the current DataStore and puts a new one
			' in its place.
			Cleanup()
		End Try

		' Always returns 0, not the number of rows added.
		Return 0
		
	End Function


	''' <summary>
	''' Fill a partial result set.
	''' @param dataSet The dataset instance to fill.
	''' @param dteStartCheckoutDate this parameter value will filter the results.
	''' @param dteEndCheckoutDate this parameter value will filter the results.
	''' @param lngGroupID this parameter value will filter the results.
	''' @param startRow Number of skipped records before beginning copying
	''' @param maxRows Maximum number of records to fill in the DataSet, or -1 for no limits.
	''' @return The count of records affected by the command (SELECT may not return any number).
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As GovermentSalesDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngGroupID As Integer, ByVal startRow as Integer, ByVal maxRows as Integer) as Integer Implements IGovermentSalesDataAdapter.FillPage
		GovermentSalesSet = dataSet

		Me.Initialize()
		AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
		AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
		 AV10lngGro = lngGroupID
		orderString = GovermentSalesDataAdapter.GetOrderString(Order)

		try
		   
			executePrivate(startRow, maxRows)
		Finally
			Cleanup()
		End Try

		Return 0
		
	End Function


	''' <summary>
	''' Returns the count of records in the internal Select.
	''' @param dteStartCheckoutDate this parameter value will filter the results.
	''' @param dteEndCheckoutDate this parameter value will filter the results.
	''' @param lngGroupID this parameter value will filter the results.
	''' @return The count of records given the query's filter conditions.
	''' </summary>
	Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngGroupID As Integer) As Integer Implements IGovermentSalesDataAdapter.GetRecordCount

		' The count applies Filter, the date range and the group, and drops milliseconds from the
		' dates as Fill does. It always opens its own read-only connection and never uses
		' Transaction.
		return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate, lngGroupID)
	
	End Function

	''' <summary>
	''' Returns the count of records in the internal Select.
	''' @param dteStartCheckoutDate this parameter value will filter the results.
	''' @param dteEndCheckoutDate this parameter value will filter the results.
	''' @param lngGroupID this parameter value will filter the results.
	''' @return The count of records given the query's filter conditions.
	''' </summary>
	Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngGroupID As Integer) As Integer

		' read only connection object to the database.
		connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()

		' readonly command object to retrieve data from the database.
		cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM ((([OrdersDetails]" _
        + " T1" _
        + " INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID])" _
        + " INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID])" _
        + " LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID])" _
        + " WHERE " + filterString + " " _
        + "(T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T4.[GroupID] = @lngGroupID) " _
        + "", False)

            ' Parameters are added only to a command that has none yet, so a reused command keeps
            ' its existing ones. The order of these Adds fixes the indexes 0, 1 and 2 used by the
            ' Set calls below.
            If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
                cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
                cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
                cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngGroupID", SqlDbType.Int))
            End If
            cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
            cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))
            cmOrdersDetailsSelect1.SetParameter(2, lngGroupID)


        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.Lock

        OrdersDetailsSelect1 = Nothing
        Try
        OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()

        ' A NULL count is reported as 0.
        If OrdersDetailsSelect1.IsDBNull(0) Then
            m_RecordCount = 0
        Else
            m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
        End If

        Finally
        If Not (OrdersDetailsSelect1 Is Nothing) Then
            OrdersDetailsSelect1.Close()
        End If

		dsDefault.CloseConnection(connOrdersDetailsSelect1)	 
        End Try

		return m_RecordCount

	End Function


	''' <summary>
	''' Fill a single result set by unwrapping
	''' the parameters into primitive types.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, _
 IGovermentSalesDataAdapter.Fill

		' A typed dataset is filled in place. Any other DataSet is filled through a new typed
		' dataset, which is then merged into the caller's set.
		GovermentSalesSet = TryCast(dataSet, GovermentSalesDataSet)

		If Not (GovermentSalesSet Is Nothing) Then
			Return Fill(GovermentSalesSet)
		Else
			GovermentSalesSet = New GovermentSalesDataSet()
			Fill(GovermentSalesSet)
			dataSet.Merge(GovermentSalesSet)
		End If

		Return 0

	End Function

	''' <summary>
	''' Fill a partial result set by unwrapping
	''' the parameters into primitive types.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IGovermentSalesDataAdapter.FillPage

		' Same unwrapping as Fill. A plain DataSet receives only the requested page, through
		' Merge.
		GovermentSalesSet = TryCast(dataSet, GovermentSalesDataSet)

		If Not (GovermentSalesSet Is Nothing) Then
			Return FillPage(GovermentSalesSet, startRow, maxRows)
		Else
			GovermentSalesSet = New GovermentSalesDataSet()
			FillPage(GovermentSalesSet, startRow, maxRows)
			dataSet.Merge(GovermentSalesSet)
		End If

		Return 0

	End Function
    
	''' <summary>
	''' Fill a single result set.
	''' <param>dataSet The dataset instance to fill.</param>
	''' Gets the parameters stored in the fillDataParameters array to
	''' know what parameters should be passed in to the Fill method.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As GovermentSalesDataSet) As Integer Implements IGovermentSalesDataAdapter.Fill
		If Not (fillDataParameters Is Nothing) Then
			' GetFillParameters must have been called and all three Values set before this point.
			' A Value left as Nothing throws on ToString. The values go through ToString and Parse
			' under the current culture, so a date must round-trip in that culture to be read back
			' correctly.
			Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()), Int32.Parse(fillDataParameters(2).Value.ToString()))
		Else
			' Thrown when GetFillParameters was never called on this instance.
			Throw New ArgumentException()
		End If

		Return 0
	End Function

	''' <summary>
	''' Fill a partial result set.
	''' @param dataSet The dataset instance to fill.
	''' @param startRow Number of skipped records before beginning copying
	''' @param maxRows Maximum number of records to fill in the DataSet, or -1 for no limits.
	''' Gets the parameters stored in the fillDataParameters array to
	''' know what parameters should be passed in to the Fill method.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As GovermentSalesDataSet, ByVal startRow as Integer, ByVal maxRows as Integer) As Integer Implements IGovermentSalesDataAdapter.FillPage
		If Not (fillDataParameters Is Nothing) Then
			' Same preconditions as Fill: the three fill parameters must exist and hold parseable
			' values.
			FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()), Int32.Parse(fillDataParameters(2).Value.ToString()), startRow, maxRows)
		Else
			Throw New ArgumentException()
		End If

		Return 0
	End Function

	''' <summary>
	''' Fill a dataset with records.
	''' @param startRow Number of skipped records before beginning copying
	''' @param maxRows Maximum number of records to fill in the DataSet, or -1 for no limits
	''' </summary>
	Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)


		' Retrieve the connection from the transaction 
		' if it is not null. 
		If Not (daCurrentTransaction Is Nothing) Then
			' With a transaction, the reader runs on that transaction's connection and inside it.
			' Without one, it runs on a separate read-only connection.
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
		Else
			connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
		End If

		' Set query text.
		If Not ( maxRows < 0) Then
			If  startRow = 0 Then
				scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[CompanyID], T4.[CompanyName], T4.[CompanyTel], T4.[CompanyEmailAddress], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[OrderItemWeightBased], T1.[OrderItemType], T2.[ProductTypeOrder], T2.[ProductTax], T1.[ItemUnitPrice], T2.[ProductPrice], T4.[GroupID], T3.[OrderCheckoutDate]" _
         + " FROM ((([OrdersDetails]" _
         + " T1" _
         + " INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID])" _
         + " INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID])" _
         + " LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID])" _
         + " WHERE " + filterString + " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T4.[GroupID] = @lngGroupID)" + orderString + "" _
         + ""
			else
				' Paging is done in two steps. The server returns the first startRow + maxRows
				' rows, and the skip loop below throws away the first startRow of them. For
				' example, startRow 20 and maxRows 10 sends TOP 30, skips 20 and copies 10. Every
				' skipped row still crosses the wire, so later pages cost more.
				scmdbuf = "SELECT TOP " + (startRow + maxRows).ToString() + "  T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[CompanyID], T4.[CompanyName], T4.[CompanyTel], T4.[CompanyEmailAddress], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[OrderItemWeightBased], T1.[OrderItemType], T2.[ProductTypeOrder], T2.[ProductTax], T1.[ItemUnitPrice], T2.[ProductPrice], T4.[GroupID], T3.[OrderCheckoutDate]" _
         + " FROM ((([OrdersDetails]" _
         + " T1" _
         + " INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID])" _
         + " INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID])" _
         + " LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID])" _
         + " WHERE " + filterString + " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T4.[GroupID] = @lngGroupID)" + orderString + "" _
         + ""
			End If
		Else
			scmdbuf = "SELECT T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[CompanyID], T4.[CompanyName], T4.[CompanyTel], T4.[CompanyEmailAddress], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[OrderItemWeightBased], T1.[OrderItemType], T2.[ProductTypeOrder], T2.[ProductTax], T1.[ItemUnitPrice], T2.[ProductPrice], T4.[GroupID], T3.[OrderCheckoutDate]" _
         + " FROM ((([OrdersDetails]" _
         + " T1" _
         + " INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID])" _
         + " INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID])" _
         + " LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID])" _
         + " WHERE " + filterString + " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T4.[GroupID] = @lngGroupID)" + orderString + " "  _
         + ""
		End If

		' Prepare the connection and command objects.
		cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, false)

            ' The order of these Adds must match indexes 0, 1 and 2 in the Set calls below.
            If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
                cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
                cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
                cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngGroupID", SqlDbType.Int))
            End If
                cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
                cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
                cmOrdersDetailsSelect2.SetParameter(2, AV10lngGro)
            

		cmOrdersDetailsSelect2.ErrorMask = ErrorMask.Lock

		OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()

		' Skip record before copying.
		While (cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0)
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
			startRow -= 1
		End While

		Dim retrievedRows As Integer = 0

		' A negative maxRows never equals retrievedRows, so -1 copies every remaining row. With
		' maxRows 0 the loop never runs, and the query above already asked for TOP 0.
		While (cmOrdersDetailsSelect2.HasMoreRows AndAlso retrievedRows <> maxRows)
	

			 ' These ordinals follow the column order of the SELECT list in scmdbuf, 0 to 19.
			 ' Adding, removing or moving a selected column means renumbering every read here.
			 ' GroupID (18) and OrderCheckoutDate (19) are read but never copied into the row.
			 m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0 , m__OrderIDIsNull)
			 m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 1 , m__OrderAccountIDIsNull)
			 m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 2 , m__OrderNoIsNull)
			 m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3 , m__CompanyIDIsNull)
			 m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 4 , m__CompanyNameIsNull)
			 m_CompanyTel = dsDefault.Db.GetString(OrdersDetailsSelect2, 5 , m__CompanyTelIsNull)
			 m_CompanyEmailAddress = dsDefault.Db.GetString(OrdersDetailsSelect2, 6 , m__CompanyEmailAddressIsNull)
			 m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 7 , m__ProductIDIsNull)
			 m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 8 , m__ProductPLUCodeIsNull)
			 m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9 , m__ProductDescriptionIsNull)
			 m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 10, m__OrderItemWeightIsNull)
			 m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 11, m__OrderItemQuantityIsNull)
			 m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 12, m__OrderItemWeightBasedIsNull)
			 m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 13, m__OrderItemTypeIsNull)
			 m_ProductTypeOrder = dsDefault.Db.GetString(OrdersDetailsSelect2, 14, m__ProductTypeOrderIsNull)
			 m_ProductTax = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 15, m__ProductTaxIsNull)
			 m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 16, m__ItemUnitPriceIsNull)
			 m_ProductPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 17, m__ProductPriceIsNull)
			 m_GroupID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 18, m__GroupIDIsNull)
			 m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 19, m__OrderCheckoutDateIsNull)

			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 8 , m__ProductPLUCodeIsNull)
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9 , m__ProductDescriptionIsNull)
			m_ProductTypeOrder = dsDefault.Db.GetString(OrdersDetailsSelect2, 14, m__ProductTypeOrderIsNull)
			m_ProductTax = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 15, m__ProductTaxIsNull)
			m_ProductPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 17, m__ProductPriceIsNull)
			m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 1 , m__OrderAccountIDIsNull)
			m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 2 , m__OrderNoIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3 , m__CompanyIDIsNull)
			m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 19, m__OrderCheckoutDateIsNull)
			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 4 , m__CompanyNameIsNull)
			m_CompanyTel = dsDefault.Db.GetString(OrdersDetailsSelect2, 5 , m__CompanyTelIsNull)
			m_CompanyEmailAddress = dsDefault.Db.GetString(OrdersDetailsSelect2, 6 , m__CompanyEmailAddressIsNull)
			m_GroupID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 18, m__GroupIDIsNull)
			rowOrdersDetails = GovermentSalesSet.OrdersDetails.NewOrdersDetailsRow()
			' Each IsNull flag was set by the matching Get call above. A NULL column becomes
			' DBNull in the row instead of the default value held in the field. IIf evaluates both
			' arguments, so the field value is always read even when it is replaced.
			rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
			rowOrdersDetails("OrderAccountID") = IIf(m__OrderAccountIDIsNull, Convert.DBNull, m_OrderAccountID)
			rowOrdersDetails("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
			rowOrdersDetails("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)
			rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
			rowOrdersDetails("CompanyTel") = IIf(m__CompanyTelIsNull, Convert.DBNull, m_CompanyTel)
			rowOrdersDetails("CompanyEmailAddress") = IIf(m__CompanyEmailAddressIsNull, Convert.DBNull, m_CompanyEmailAddress)
			rowOrdersDetails("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)
			rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
			rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
			rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
			rowOrdersDetails("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)
			rowOrdersDetails("OrderItemWeightBased") = IIf(m__OrderItemWeightBasedIsNull, Convert.DBNull, m_OrderItemWeightBased)
			rowOrdersDetails("OrderItemType") = IIf(m__OrderItemTypeIsNull, Convert.DBNull, m_OrderItemType)
			rowOrdersDetails("ProductTypeOrder") = IIf(m__ProductTypeOrderIsNull, Convert.DBNull, m_ProductTypeOrder)
			rowOrdersDetails("ProductTax") = IIf(m__ProductTaxIsNull, Convert.DBNull, m_ProductTax)
			rowOrdersDetails("ItemUnitPrice") = IIf(m__ItemUnitPriceIsNull, Convert.DBNull, m_ItemUnitPrice)
			rowOrdersDetails("ProductPrice") = IIf(m__ProductPriceIsNull, Convert.DBNull, m_ProductPrice)
		
			AddRowOrdersdetails()
			retrievedRows += 1
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()

		End While

		OrdersDetailsSelect2.Close()

		dsDefault.CloseConnection(connOrdersDetailsSelect2)	 

		Cleanup()

	End Sub
	''' <summary>
	''' Cleanup
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose()
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
	End Sub


	Private Sub AddRowOrdersdetails()
		GovermentSalesSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
		' Rows are marked Unchanged right after they are added, so the filled table holds no
		' pending inserts.
		rowOrdersDetails.AcceptChanges()
	End Sub

	''' <summary>
	''' Filter for sql command
	''' </summary>
	Public Property Filter() As String Implements IGovermentSalesDataAdapter.Filter
		Get
			Return filterCondition
		End Get
		Set(ByVal Value As String)
			filterCondition = Value
			filterString = QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property

	Private Sub Init_order_Ordersdetails()
		Order = New ArrayList()
	End Sub

	''' <summary>
	''' Returns column name for given attribute
	''' </summary>
	''' <param name="attribute">Attribute for which column name returns</param>
	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		' Indexes attributeNames by the enum value, so the same ordering rule as in OrderAttribute
		' applies. A value outside the enum throws IndexOutOfRangeException.
		Return attributeNames(CType(attribute, Integer))
	End Function


	''' <summary>
	''' Initialize DataAdapter
	''' </summary>
	Private Sub Initialize()
		resourceManager = Deklarit.Utils.ResourceManager.Instance
		AV8dteStar = Nothing
		AV9dteEndC = Nothing
		AV10lngGro = 0
		m_RecordCount = 0
		scmdbuf = ""
		m__OrderIDIsNull = false
		m_OrderID = 0
		m__OrderAccountIDIsNull = false
		m_OrderAccountID = ""
		m__OrderNoIsNull = false
		m_OrderNo = ""
		m__CompanyIDIsNull = false
		m_CompanyID = 0
		m__CompanyNameIsNull = false
		m_CompanyName = ""
		m__CompanyTelIsNull = false
		m_CompanyTel = ""
		m__CompanyEmailAddressIsNull = false
		m_CompanyEmailAddress = ""
		m__ProductIDIsNull = false
		m_ProductID = 0
		m__ProductPLUCodeIsNull = false
		m_ProductPLUCode = ""
		m__ProductDescriptionIsNull = false
		m_ProductDescription = ""
		m__OrderItemWeightIsNull = false
		m_OrderItemWeight = 0
		m__OrderItemQuantityIsNull = false
		m_OrderItemQuantity = 0
		m__OrderItemWeightBasedIsNull = false
		m_OrderItemWeightBased = false
		m__OrderItemTypeIsNull = false
		m_OrderItemType = ""
		m__ProductTypeOrderIsNull = false
		m_ProductTypeOrder = ""
		m__ProductTaxIsNull = false
		m_ProductTax = false
		m__ItemUnitPriceIsNull = false
		m_ItemUnitPrice = 0
		m__ProductPriceIsNull = false
		m_ProductPrice = 0
		m__GroupIDIsNull = false
		m_GroupID = 0
		m__OrderCheckoutDateIsNull = false
		m_OrderCheckoutDate = nothing
		' An adapter with no Transaction picks up any transaction stored in the thread's
		' "_Deklarit_Transaction" data slot. That lets it join an outer transaction on the same
		' thread without being told. Once picked up, the value stays in the field and is reused by
		' later fills on this instance until that transaction has completed.
		If ( Transaction Is Nothing ) OrElse ( Transaction.Connection Is Nothing ) Then
			Transaction = Ctype(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
		End If
	
	End Sub


End Class
