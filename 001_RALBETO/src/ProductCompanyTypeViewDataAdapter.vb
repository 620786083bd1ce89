' Loads active products, joined with their product type, packaging and company type, into the
' Product table of a ProductCompanyTypeViewDataSet, keeping only rows whose company type
' description contains a search text. The Fill and FillPage overloads all lead to executePrivate.
' It builds the SELECT from the current filterString and from the ORDER BY that GetOrderString
' produces over Order, binds the search text, and copies each row into the data set as an
' unchanged row. GetRecordCount runs the same joins and conditions as a COUNT(*). The overloads
' that take no search text need GetFillParameters called first, with its single parameter's Value
' set. Update is rejected, so the adapter only reads.
Option Strict On

Imports System
Imports System.Data
Imports Deklarit.Data
Imports Deklarit.Utils

Public Class ProductCompanyTypeViewDataAdapter
	Inherits MarshalByRefObject
	Implements System.Data.IDataAdapter, IProductCompanyTypeViewDataAdapter

	' Data set
	Private ProductCompanyTypeViewSet As ProductCompanyTypeViewDataSet

	' Transaction this DataAdapter is enlisted into.
	Private daCurrentTransaction As IDbTransaction

	' WHERE clause part of the Fill statement defined so far
	Private filterCondition As String
	' WHERE clause part of the Fill statement defined so far
	Private filterString As String
	' WHERE clause part of the Fill statement defined so far
	Private filterStringCond As String
	' ORDER clause part of the Fill statement defined so far
	Private orderString As String

	' ORDER clause part of the Fill statement defined so far
	Private orderArray As ArrayList

	' The parameter(s) to use on the Fill statement(s)
	Private fillDataParameters As System.Data.SqlClient.SqlParameter()

	' The rows for all tables 
	Private rowProduct As ProductCompanyTypeViewDataSet.ProductRow

	''' <summary>
	''' Per-row buffers. executePrivate reads each column into one of these and sets the matching
	''' IsNull flag, then copies them into the new row. Initialize resets all of them before each
	''' typed Fill or FillPage.
	''' </summary>
	Private m_CompanyTypeID As Int16
	Private m_RecordCount As Integer
	Private m_ProductTypeID As Integer
	Private m_ProductPackagingID As Integer
	Private m_ProductEANBarcode As Int64
	Private m_ProductPrice As Decimal
	Private scmdbuf As String
	Private m__ProductPLUCodeIsNull As Boolean
	Private m__ProductEANBarcodeIsNull As Boolean
	Private m__ProductDescriptionIsNull As Boolean
	Private m__CyhperTypeIsNull As Boolean
	Private m__CompanyTypeDescIsNull As Boolean
	Private m__ProductTypeIsNull As Boolean
	Private m__ProductPackagingIsNull As Boolean
	Private m__ProductPriceIsNull As Boolean
	Private m__ProductWeightBasedIsNull As Boolean
	Private m_ProductWeightBased As Boolean
	Private m__ProductInactiveIsNull As Boolean
	Private m_ProductInactive As Boolean
	Private m__ProductTypeIDIsNull As Boolean
	Private m__ProductPackagingIDIsNull As Boolean
	Private m__CompanyTypeIDIsNull As Boolean
	Private AV8strComp As String
	Private lV8strComp As String
	Private m_ProductPLUCode As String
	Private m_ProductDescription As String
	Private m_CyhperType As String
	Private m_CompanyTypeDesc As String
	Private m_ProductType As String
	Private m_ProductPackaging As String
	' Default Datastore
	Dim dsDefault As New DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
	' Resource Manager
	Private resourceManager As System.Resources.ResourceManager

	' Read Only Configuration
	Private connProductSelect1 As Deklarit.Data.ReadOnlyConnection
	Private cmProductSelect1 As Deklarit.Data.ReadOnlyCommand
	Private ProductSelect1 As System.Data.IDataReader

	' Read Only Configuration
	Private connProductSelect2 As Deklarit.Data.ReadOnlyConnection
	Private cmProductSelect2 As Deklarit.Data.ReadOnlyCommand
	Private ProductSelect2 As System.Data.IDataReader

	''' <summary>
	''' Column expressions indexed by the Attribute enum's numeric value, so their order must match
	''' the enum's member order. For example, Attribute.ProductPrice is 7 and resolves to
	''' T1.[ProductPrice].
	''' </summary>
	Private Shared attributeNames As String() = {"T1.[ProductPLUCode]", "T1.[ProductEANBarcode]", "T1.[ProductDescription]", "T1.[CyhperType]", "T4.[CompanyTypeDesc]", "T2.[ProductType]", "T3.[ProductPackaging]", "T1.[ProductPrice]", "T1.[ProductWeightBased]", "T1.[ProductInactive]"}

#Region " Constructor "

	Sub New()

		MyBase.New()

		' Sets the default sort, ProductDescription ascending, so Order is not Nothing when
		' orderString is first built.
		Init_order_Product()
		' Order
		orderString = GetOrderString(Order)

	End Sub

#End Region

	' Transaction the Adapter is enlisted into
	Public Property Transaction() As IDbTransaction

		Get

			Return daCurrentTransaction

		End Get
		Set(ByVal Value As IDbTransaction)

			' When a transaction is set here, executePrivate runs its query on that transaction's
			' connection instead of opening a separate read-only connection.
			daCurrentTransaction = Value

		End Set

	End Property

	''' <summary>
	''' Sortable columns; each value is the index of its SQL expression in attributeNames.
	''' </summary>
	Public Enum Attribute
		ProductPLUCode
		ProductEANBarcode
		ProductDescription
		CyhperType
		CompanyTypeDesc
		ProductType
		ProductPackaging
		ProductPrice
		ProductWeightBased
		ProductInactive
	End Enum

	''' <summary>
	''' One sort key: the column, its direction, and the SQL expression looked up from
	''' attributeNames once at construction, so later changes to OrderAttributeName do not update
	''' OrderAttributeString.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			Me.OrderAttributeString = ProductCompanyTypeViewDataAdapter.attributeNames(CType(Me.OrderAttributeName, Int32))
		End Sub

		''' <summary>
		''' Same as the two-argument constructor with ascending order.
		''' </summary>
		Public Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = ProductCompanyTypeViewDataAdapter.attributeNames(CType(Me.OrderAttributeName, Int32))
		End Sub
	End Class

	''' <summary>
	''' Builds the ORDER BY suffix. For [ProductDescription ascending, ProductPrice descending] the
	''' first key gets " ORDER BY " and later keys get ", ", which gives " ORDER BY
	''' T1.[ProductDescription],  T1.[ProductPrice] DESC".
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		GetOrderString = ""

		Dim separator As String
		separator = ""
		' An empty list yields an empty string, which leaves the query unsorted; a Nothing list
		' fails here on Count.
		If ListOrder.Count > 0 Then
			separator = " ORDER BY "
		End If
		Dim item As OrderAttribute
		For Each item In ListOrder
			If (item.OrderAttributeAscending) Then
				GetOrderString += separator + " " + item.OrderAttributeString
			Else
				GetOrderString += separator + " " + item.OrderAttributeString + " DESC"
			End If
			separator = ", "
		Next

		Return GetOrderString
	End Function

	' Order
	Public Property Order() As ArrayList

		Get

			Return orderArray

		End Get
		Set(ByVal Value As ArrayList)

			' Fill and FillPage rebuild orderString from this list on every call, so changes made
			' between calls take effect on the next fill.
			orderArray = Value

		End Set

	End Property

	' Not used (View)
	Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
		Get
			' Fixed values; the setters discard whatever they receive.
			Return MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As MissingMappingAction)
		End Set
	End Property
	' Not used (View)
	Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
		Get
			Return MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As MissingSchemaAction)
		End Set
	End Property
	' Not used (View)
	Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
		Get
			' A new empty collection is returned on every read, so mappings added to it are not
			' kept.
			Dim tableMap As System.Data.Common.DataTableMappingCollection = New System.Data.Common.DataTableMappingCollection()
			Return tableMap
		End Get
	End Property

	' Adds the result table to the DataSet if required.
	Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
		' Copies the data set's current tables into an array; schemaType is not used and the data
		' set is left unchanged.
		Dim listTables(dataSet.Tables.Count - 1) As DataTable
		dataSet.Tables.CopyTo(listTables, 0)
		Return listTables
	End Function

	Public Overridable Function [Update](ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
		' Always throws, because the adapter has no way to write rows back.
		Throw New InvalidOperationException()
	End Function

	' Returns the parameter useed by the two Fill methods.
	Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters

		' The array is created once and then cached. A caller can set Value on the returned
		' parameter, and the Fill and FillPage overloads without a search text read that Value.
		If fillDataParameters Is Nothing Then
			Dim parameter As System.Data.SqlClient.SqlParameter

			parameter = New System.Data.SqlClient.SqlParameter("strCompanyType", System.Data.SqlDbType.VarChar)
			fillDataParameters = New System.Data.SqlClient.SqlParameter(){parameter}
		End If
		Return fillDataParameters

	End Function

	' Fill
	Public Overridable Function Fill(ByVal dataSet As ProductCompanyTypeViewDataSet, ByVal strCompanyType As String) As Integer Implements IProductCompanyTypeViewDataAdapter.Fill

		' Kept in a field because executePrivate and AddRowProduct add their rows to this set.
		ProductCompanyTypeViewSet = dataSet

		' Clears AV8strComp and the row buffers, and may take a transaction from the thread slot,
		' so it must run before the search text is assigned.
		Me.Initialize()

		Me.AV8strComp = strCompanyType
		' Order
		orderString = GetOrderString(Order)

		'
		' Execute the fill
		'
		Try
			' A startRow of 0 with a maxRows of -1 selects every matching row, and the read loop
			' never reaches a count of -1.
			Me.executePrivate(0, -1)
		Finally

			' Runs even when the fill throws. On success executePrivate has already replaced the
			' DataStore once, so this replaces it again.
			Me.Cleanup()
		End Try

		' Returns 0, not the number of rows added.
		Return 0

	End Function

	' Fill
	Public Overridable Function FillPage(ByVal dataSet As ProductCompanyTypeViewDataSet, ByVal strCompanyType As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductCompanyTypeViewDataAdapter.FillPage

		ProductCompanyTypeViewSet = dataSet

		Me.Initialize()

		Me.AV8strComp = strCompanyType
		' Order
		orderString = GetOrderString(Order)

		'
		' Execute the fill
		'
		Try
			' See executePrivate for how startRow and maxRows shape the query.
			Me.executePrivate(startRow, maxRows)
		Finally

			Me.Cleanup()
		End Try

		Return 0

	End Function

	' Gets the record count, depending on fill parameters.
	Public Overridable Function GetRecordCount(ByVal strCompanyType As String) As Integer Implements IProductCompanyTypeViewDataAdapter.GetRecordCount

		Return GetInternalRecordCount(strCompanyType)

	End Function

	''' <summary>
	''' Counts the rows a full fill would return for this search text, without paging or ordering.
	''' </summary>
	Private Function GetInternalRecordCount(ByVal strCompanyType As String) As Integer

		' Like the fill, the count runs on the Transaction's connection when one is set.
		If Not (daCurrentTransaction Is Nothing) AndAlso daCurrentTransaction.Connection IsNot Nothing Then
			connProductSelect1 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
		Else
			connProductSelect1 = dsDefault.GetReadOnlyConnection()
		End If
		ProductSelect1 = Nothing
		Try

		' Uses the same joins and WHERE as executePrivate, without ORDER BY. The condition is on
		' the LEFT JOINed T4, so a product without a company type has a NULL description, fails
		' the LIKE and is never counted.
		cmProductSelect1 = connProductSelect1.GetCommand("SELECT COUNT(*) FROM ((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) WHERE " + filterString + " (T4.[CompanyTypeDesc] like '%' + @strCompanyType + '%') AND (T1.[ProductInactive] = 0) ", False)

		' Adds @strCompanyType only when the command has no parameters yet; SetParameter(0, ...)
		' then fills it by position.
		If cmProductSelect1.IDbCommand.Parameters.Count = 0 Then

			cmProductSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@strCompanyType", System.Data.SqlDbType.VarChar, 50))

		End If

		' Trailing spaces are trimmed and the text is padded with '%' to the 50-character
		' parameter size. Together with the '%' on both sides in the SQL, the LIKE matches any
		' description that contains the text.
		lV8strComp = StringUtil.PadRight(StringUtil.RTrim(strCompanyType), 50, "%")
		cmProductSelect1.SetParameter(0, lV8strComp)

		cmProductSelect1.ErrorMask = ErrorMask.SearchMode

		ProductSelect1 = cmProductSelect1.FetchData()

		' COUNT(*) returns one row; a DBNull in it is treated as 0.
		If ProductSelect1.IsDBNull(0) Then
			m_RecordCount = 0
		Else
			m_RecordCount = ProductSelect1.GetInt32(0)
		End If

		Finally
		' The reader and connection are released whether or not the count succeeded.
		If Not ProductSelect1 Is Nothing Then ProductSelect1.Close()
		dsDefault.CloseConnection(connProductSelect1)
		End Try

		Return m_RecordCount

	End Function

	' Fill
	Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IProductCompanyTypeViewDataAdapter.Fill
		' A typed set is filled directly. Any other DataSet gets a new typed set that is filled
		' and then merged into it.
		ProductCompanyTypeViewSet = TryCast(dataSet, ProductCompanyTypeViewDataSet)
		If Not ProductCompanyTypeViewSet Is Nothing Then
			Return Fill(ProductCompanyTypeViewSet)
		Else
			ProductCompanyTypeViewSet = New ProductCompanyTypeViewDataSet()
			Fill(ProductCompanyTypeViewSet)
			dataSet.Merge(ProductCompanyTypeViewSet)

			Return 0
		End If

	End Function

	' Fill
	Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductCompanyTypeViewDataAdapter.FillPage
		ProductCompanyTypeViewSet = TryCast(dataSet, ProductCompanyTypeViewDataSet)
		If Not ProductCompanyTypeViewSet Is Nothing Then
			Return FillPage(ProductCompanyTypeViewSet, startRow, maxRows)
		Else
			ProductCompanyTypeViewSet = New ProductCompanyTypeViewDataSet()
			FillPage(ProductCompanyTypeViewSet, startRow, maxRows)
			dataSet.Merge(ProductCompanyTypeViewSet)

			Return 0
		End If

	End Function

	' Fill
	Public Overridable Function Fill(ByVal dataSet As ProductCompanyTypeViewDataSet) As Integer Implements IProductCompanyTypeViewDataAdapter.Fill
		' Requires GetFillParameters to have been called; the cached parameter's Value supplies
		' the search text, and a Value left as Nothing fails on ToString.
		If Not Me.fillDataParameters Is Nothing Then
			Fill(dataSet, fillDataParameters(0).Value.ToString())
		Else
			Throw New ArgumentException()
		End If

		Return 0
	End Function

	' Fill
	Public Overridable Function FillPage(ByVal dataSet As ProductCompanyTypeViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductCompanyTypeViewDataAdapter.FillPage
		If Not Me.fillDataParameters Is Nothing Then
			FillPage(dataSet, fillDataParameters(0).Value.ToString(), startRow, maxRows)
		Else
			Throw New ArgumentException()
		End If

		Return 0
	End Function

	''' <summary>
	''' Builds one of three query shapes, binds the search text, and copies up to maxRows rows into
	''' ProductCompanyTypeViewSet. It expects Fill or FillPage to have set
	''' ProductCompanyTypeViewSet, AV8strComp and orderString first.
	''' </summary>
	Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

		' With a transaction set, the query runs on that transaction's connection and inside it.
		If Not (daCurrentTransaction Is Nothing) Then
			connProductSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
		Else
			connProductSelect2 = dsDefault.GetReadOnlyConnection()
		End If

		' A negative maxRows means no limit. A startRow of 0 only needs TOP maxRows, and any other
		' startRow needs the nested paging query.
		If Not (maxRows < 0) Then
			If startRow = 0 Then
				scmdbuf = "SELECT TOP " + maxRows.ToString + "  T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductDescription], T1.[CyhperType], T4.[CompanyTypeDesc], T2.[ProductType], T3.[ProductPackaging], T1.[ProductPrice], T1.[ProductWeightBased], T1.[ProductInactive], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID] FROM ((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) WHERE " + filterString + " (T4.[CompanyTypeDesc] like '%' + @strCompanyType + '%') AND (T1.[ProductInactive] = 0)" + orderString + ""
			Else
				' Pages with nested TOP queries. For startRow 20 and maxRows 10, the innermost
				' query takes the first 20 matching ProductIDs in sort order, and the middle query
				' takes the first 10 matching IDs that are not among them. The outer query then
				' returns those rows sorted, which are rows 21 to 30.
				scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductDescription], T1.[CyhperType], T4.[CompanyTypeDesc], T2.[ProductType], T3.[ProductPackaging], T1.[ProductPrice], T1.[ProductWeightBased], T1.[ProductInactive], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID] FROM ((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) WHERE T1.[ProductID] IN ( SELECT TOP " + maxRows.ToString + " T1.[ProductID]  FROM ((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) WHERE " + filterString + " (T4.[CompanyTypeDesc] like '%' + @strCompanyType + '%') AND (T1.[ProductInactive] = 0) AND T1.[ProductID] NOT IN ( SELECT TOP " + startRow.ToString + " T1.[ProductID]  FROM ((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) WHERE " + filterString + " (T4.[CompanyTypeDesc] like '%' + @strCompanyType + '%') AND (T1.[ProductInactive] = 0)" + orderString + ")" + orderString + ")" + orderString + ""
			End If
		Else
			' No TOP here, so every matching row is returned in orderString order.
			scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductDescription], T1.[CyhperType], T4.[CompanyTypeDesc], T2.[ProductType], T3.[ProductPackaging], T1.[ProductPrice], T1.[ProductWeightBased], T1.[ProductInactive], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID] FROM ((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) WHERE " + filterString + " (T4.[CompanyTypeDesc] like '%' + @strCompanyType + '%') AND (T1.[ProductInactive] = 0)" + orderString + " "
		End If

		cmProductSelect2 = connProductSelect2.GetCommand(scmdbuf, False)

		If cmProductSelect2.IDbCommand.Parameters.Count = 0 Then

			cmProductSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@strCompanyType", System.Data.SqlDbType.VarChar, 50))

		End If

		' Same trim-and-pad treatment as in the count query, applied to the search text that Fill
		' or FillPage stored.
		lV8strComp = StringUtil.PadRight(StringUtil.RTrim(AV8strComp), 50, "%")
		cmProductSelect2.SetParameter(0, lV8strComp)

		cmProductSelect2.ErrorMask = ErrorMask.SearchMode

		ProductSelect2 = cmProductSelect2.FetchData()

		Dim count As Integer = 0

		' The loop reads the current row before calling Read, so it relies on FetchData leaving
		' the reader on the first row with HasMoreRows set. It stops at maxRows rows or when no
		' rows remain.
		While cmProductSelect2.HasMoreRows AndAlso Not (count = maxRows)

			'produced by: Product.Import1 
			m_ProductPLUCode = dsDefault.Db.GetString(ProductSelect2, 1, m__ProductPLUCodeIsNull)
			'produced by: Product.Import2 
			m_ProductEANBarcode = dsDefault.Db.GetInt64(ProductSelect2, 2, m__ProductEANBarcodeIsNull)
			'produced by: Product.Import3 
			m_ProductDescription = dsDefault.Db.GetString(ProductSelect2, 3, m__ProductDescriptionIsNull)
			'produced by: Product.Import4 
			m_CyhperType = dsDefault.Db.GetString(ProductSelect2, 4, m__CyhperTypeIsNull)
			'produced by: Product.Import5 
			m_CompanyTypeDesc = dsDefault.Db.GetString(ProductSelect2, 5, m__CompanyTypeDescIsNull)
			'produced by: ProductType.Import1 
			m_ProductType = dsDefault.Db.GetString(ProductSelect2, 6, m__ProductTypeIsNull)
			'produced by: ProductPackaging.Import1 
			m_ProductPackaging = dsDefault.Db.GetString(ProductSelect2, 7, m__ProductPackagingIsNull)
			'produced by: Product.Import6 
			m_ProductPrice = dsDefault.Db.GetDecimal(ProductSelect2, 8, m__ProductPriceIsNull)
			'produced by: Product.Import7 
			m_ProductWeightBased = dsDefault.Db.GetBoolean(ProductSelect2, 9, m__ProductWeightBasedIsNull)
			'produced by: Product.Import8 
			m_ProductInactive = dsDefault.Db.GetBoolean(ProductSelect2, 10, m__ProductInactiveIsNull)
			'produced by: Product.Import1 
			m_ProductTypeID = dsDefault.Db.GetInt32(ProductSelect2, 11, m__ProductTypeIDIsNull)
			'produced by: Product.Import1 
			m_ProductPackagingID = dsDefault.Db.GetInt32(ProductSelect2, 12, m__ProductPackagingIDIsNull)
			'produced by: Product.Import1 
			m_CompanyTypeID = dsDefault.Db.GetInt16(ProductSelect2, 13, m__CompanyTypeIDIsNull)

			'produced by: ProductType.Import1 
			m_ProductType = dsDefault.Db.GetString(ProductSelect2, 6, m__ProductTypeIsNull)
			'produced by: ProductPackaging.Import1 
			m_ProductPackaging = dsDefault.Db.GetString(ProductSelect2, 7, m__ProductPackagingIsNull)
			'produced by: Product.Import5 
			m_CompanyTypeDesc = dsDefault.Db.GetString(ProductSelect2, 5, m__CompanyTypeDescIsNull)

			' NewProductRow creates a detached row with the table's schema. Only the ten view
			' columns are copied, and each true IsNull flag becomes DBNull.
			rowProduct = ProductCompanyTypeViewSet.Product.NewProductRow()
			rowProduct("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, System.Convert.DBNull, m_ProductPLUCode)
			rowProduct("ProductEANBarcode") = IIf(m__ProductEANBarcodeIsNull, System.Convert.DBNull, m_ProductEANBarcode)
			rowProduct("ProductDescription") = IIf(m__ProductDescriptionIsNull, System.Convert.DBNull, m_ProductDescription)
			rowProduct("CyhperType") = IIf(m__CyhperTypeIsNull, System.Convert.DBNull, m_CyhperType)
			rowProduct("CompanyTypeDesc") = IIf(m__CompanyTypeDescIsNull, System.Convert.DBNull, m_CompanyTypeDesc)
			rowProduct("ProductType") = IIf(m__ProductTypeIsNull, System.Convert.DBNull, m_ProductType)
			rowProduct("ProductPackaging") = IIf(m__ProductPackagingIsNull, System.Convert.DBNull, m_ProductPackaging)
			rowProduct("ProductPrice") = IIf(m__ProductPriceIsNull, System.Convert.DBNull, m_ProductPrice)
			rowProduct("ProductWeightBased") = IIf(m__ProductWeightBasedIsNull, System.Convert.DBNull, m_ProductWeightBased)
			rowProduct("ProductInactive") = IIf(m__ProductInactiveIsNull, System.Convert.DBNull, m_ProductInactive)
			Me.AddRowProduct()
			count = count + 1
			cmProductSelect2.HasMoreRows = ProductSelect2.Read

		End While


		' The reader and connection are closed only after the loop ends; Cleanup then replaces the
		' DataStore.
		ProductSelect2.Close()
		dsDefault.CloseConnection(connProductSelect2)
		Me.Cleanup()

	End Sub

	' Perform housekeeping
	Protected Sub Cleanup()
		' Disposes the current DataStore and creates a fresh one, so the next call on this adapter
		' works with a new store.
		dsDefault.Dispose()
		dsDefault = New DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
	End Sub

	Private Sub AddRowProduct()
		' AcceptChanges marks the added row Unchanged, so the filled table holds no pending
		' inserts.
		ProductCompanyTypeViewSet.Product.AddProductRow(rowProduct)
		rowProduct.AcceptChanges()
	End Sub


	' Filter
	Public Property Filter() As String Implements IProductCompanyTypeViewDataAdapter.Filter
		Get
			Return filterCondition
		End Get
		Set(ByVal Value As String)
			filterCondition = Value
			' Every query places filterString, not filterCondition, directly before the fixed
			' WHERE conditions. Until Filter is set the field is Nothing, which VB string
			' concatenation treats as empty.
			filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property

	'
	' Initialize collection of order object
	'
	Private Sub Init_order_Product()

		' Replaces any previous list with the single default key, ProductDescription ascending.
		Order = New ArrayList()
		Order.Add(New OrderAttribute(Attribute.ProductDescription, True))


	End Sub


	Public Shared Function GetAttributeName(ByVal attribute As ProductCompanyTypeViewDataAdapter.Attribute) As String
		Return ProductCompanyTypeViewDataAdapter.attributeNames(CInt(attribute))
	End Function

	' Initialize private variables
	Private Sub Initialize()

		resourceManager = Deklarit.Utils.ResourceManager.Instance

		AV8strComp = ""
		lV8strComp = ""
		m_RecordCount = 0
		scmdbuf = ""
		' dim attribute variables
		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = ""
		m__ProductEANBarcodeIsNull = False
		m_ProductEANBarcode = 0
		m__ProductDescriptionIsNull = False
		m_ProductDescription = ""
		m__CyhperTypeIsNull = False
		m_CyhperType = ""
		m__CompanyTypeDescIsNull = False
		m_CompanyTypeDesc = ""
		m__ProductTypeIsNull = False
		m_ProductType = ""
		m__ProductPackagingIsNull = False
		m_ProductPackaging = ""
		m__ProductPriceIsNull = False
		m_ProductPrice = 0
		m__ProductWeightBasedIsNull = False
		m_ProductWeightBased = False
		m__ProductInactiveIsNull = False
		m_ProductInactive = False
		m__ProductTypeIDIsNull = False
		m_ProductTypeID = 0
		m__ProductPackagingIDIsNull = False
		m_ProductPackagingID = 0
		m__CompanyTypeIDIsNull = False
		m_CompanyTypeID = 0
		' Initialize the dataadapter's transaction from the thread-static
		' variable
		If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
			' The thread slot is consulted only when no transaction is set or it has completed.
			' Until then, one taken from the slot stays on this adapter for later calls.
			Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
		End If
	End Sub

End Class
