Option Strict Off
Option Explicit On

<System.Serializable()> _
Public Class OrderShortagesByCompanyDataSet
	Inherits System.Data.DataSet

	Private tableOrdersDetails As OrdersDetailsDataTable

	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
		Get
			Return Me.tableOrdersDetails
		End Get
	End Property

	Public Sub New()
		MyBase.New()
		Me.InitClass()
	End Sub

	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		Dim stream As New System.IO.MemoryStream()
		Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
	End Function

	Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
		Me.Reset()
		Dim ds As New System.Data.DataSet()
		ds.ReadXml(reader)
		If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
			Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
		End If
		Me.DataSetName = ds.DataSetName
		Me.Prefix = ds.Prefix
		Me.Namespace = ds.Namespace
		Me.Locale = ds.Locale
		Me.CaseSensitive = ds.CaseSensitive
		Me.EnforceConstraints = ds.EnforceConstraints
		Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
		Me.InitVars()
	End Sub

	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
		If (Not (strSchema) Is Nothing) Then
			Dim ds As New System.Data.DataSet()
			ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
			If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
				Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
			Me.InitVars()
		Else
			Me.InitClass()
		End If
		Me.GetSerializationData(info, context)
	End Sub

	Private Sub InitClass()
		Me.DataSetName = "OrderShortagesByCompanyDataSet"
		Me.Namespace = "http://www.tempuri.org/OrderShortagesByCompany"

		Me.tableOrdersDetails = New OrdersDetailsDataTable()
		Me.Tables.Add(tableOrdersDetails)

		Me.ExtendedProperties.Add("DataAdapterName", "OrderShortagesByCompanyDataAdapter")
		Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2067")
		Me.ExtendedProperties.Add("DataSetName", "OrderShortagesByCompanyDataSet")
		Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrderShortagesByCompanyDataAdapter")
		Me.ExtendedProperties.Add("ObjectName", "OrderShortagesByCompany")
		Me.ExtendedProperties.Add("ObjectDescription", "OrderShortagesByCompany")
		Me.ExtendedProperties.Add("ObjectType", "DataProvider")
		Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
		Me.ExtendedProperties.Add("NameSpace", "RALBETO")
		Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
		Me.ExtendedProperties.Add("CachePriority", "Medium")
		Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")

	End Sub

	Public Overrides Function Clone() As System.Data.DataSet
		Dim cln As OrderShortagesByCompanyDataSet = CType(MyBase.Clone(), OrderShortagesByCompanyDataSet)
		cln.InitVars()
		Return cln
	End Function

	Friend Sub InitVars()
		Me.tableOrdersDetails = CType(Me.Tables("OrdersDetails"), OrdersDetailsDataTable)
		If (Not (Me.tableOrdersDetails) Is Nothing) Then
			Me.tableOrdersDetails.InitVars()
		End If
	End Sub

	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return False
	End Function

	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return False
	End Function


	Private Function ShouldSerializeOrdersDetails() As Boolean
		Return False
	End Function

	Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

	<System.Serializable()> _
	Public Class OrdersDetailsDataTable
		Inherits System.Data.DataTable
		Implements System.Collections.IEnumerable

		Private columnOrderID As System.Data.DataColumn

		Private columnCompanyID As System.Data.DataColumn

		Private columnCompanyName As System.Data.DataColumn

		Private columnCompanyTruckRunNo As System.Data.DataColumn

		Private columnOrderedDate As System.Data.DataColumn

		Private columnOrderCheckoutDate As System.Data.DataColumn

		Private columnOrderNo As System.Data.DataColumn

		Private columnCompanyTel As System.Data.DataColumn

		Private columnProductID As System.Data.DataColumn

		Private columnProductPLUCode As System.Data.DataColumn

		Private columnProductDescription As System.Data.DataColumn

		Private columnProductWeightBased As System.Data.DataColumn

		Private columnItemQuantity As System.Data.DataColumn

		Private columnOrderItemQuantity As System.Data.DataColumn

		Private columnOrderItemWeight As System.Data.DataColumn

		Private columnOrderItemType As System.Data.DataColumn

		Friend Sub New()
			MyBase.New("OrdersDetails")
			Me.InitClass()
		End Sub

		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		Friend Sub New(ByVal table As System.Data.DataTable)
			MyBase.New(table.TableName)
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
			Me.DisplayExpression = table.DisplayExpression
		End Sub

		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		Public ReadOnly Property OrderIDColumn() As System.Data.DataColumn
			Get
				Return Me.columnOrderID
			End Get
		End Property

		Public ReadOnly Property CompanyIDColumn() As System.Data.DataColumn
			Get
				Return Me.columnCompanyID
			End Get
		End Property

		Public ReadOnly Property CompanyNameColumn() As System.Data.DataColumn
			Get
				Return Me.columnCompanyName
			End Get
		End Property

		Public ReadOnly Property CompanyTruckRunNoColumn() As System.Data.DataColumn
			Get
				Return Me.columnCompanyTruckRunNo
			End Get
		End Property

		Public ReadOnly Property OrderedDateColumn() As System.Data.DataColumn
			Get
				Return Me.columnOrderedDate
			End Get
		End Property

		Public ReadOnly Property OrderCheckoutDateColumn() As System.Data.DataColumn
			Get
				Return Me.columnOrderCheckoutDate
			End Get
		End Property

		Public ReadOnly Property OrderNoColumn() As System.Data.DataColumn
			Get
				Return Me.columnOrderNo
			End Get
		End Property

		Public ReadOnly Property CompanyTelColumn() As System.Data.DataColumn
			Get
				Return Me.columnCompanyTel
			End Get
		End Property

		Public ReadOnly Property ProductIDColumn() As System.Data.DataColumn
			Get
				Return Me.columnProductID
			End Get
		End Property

		Public ReadOnly Property ProductPLUCodeColumn() As System.Data.DataColumn
			Get
				Return Me.columnProductPLUCode
			End Get
		End Property

		Public ReadOnly Property ProductDescriptionColumn() As System.Data.DataColumn
			Get
				Return Me.columnProductDescription
			End Get
		End Property

		Public ReadOnly Property ProductWeightBasedColumn() As System.Data.DataColumn
			Get
				Return Me.columnProductWeightBased
			End Get
		End Property

		Public ReadOnly Property ItemQuantityColumn() As System.Data.DataColumn
			Get
				Return Me.columnItemQuantity
			End Get
		End Property

		Public ReadOnly Property OrderItemQuantityColumn() As System.Data.DataColumn
			Get
				Return Me.columnOrderItemQuantity
			End Get
		End Property

		Public ReadOnly Property OrderItemWeightColumn() As System.Data.DataColumn
			Get
				Return Me.columnOrderItemWeight
			End Get
		End Property

		Public ReadOnly Property OrderItemTypeColumn() As System.Data.DataColumn
			Get
				Return Me.columnOrderItemType
			End Get
		End Property

		Public Default ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
			Get
				Return CType(Me.Rows(index), OrdersDetailsRow)
			End Get
		End Property

		Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler

		Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler

		Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler

		Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

		Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
			Me.Rows.Add(row)
		End Sub

		Public Overloads Function AddOrdersDetailsRow(ByVal orderID As Integer, ByVal companyID As Integer, ByVal companyName As String, ByVal companyTruckRunNo As Integer, ByVal orderedDate As Date, ByVal orderCheckoutDate As Date, ByVal orderNo As String, ByVal companyTel As String, ByVal productID As Integer, ByVal productPLUCode As String, ByVal productDescription As String, ByVal productWeightBased As Boolean, ByVal itemQuantity As Decimal, ByVal orderItemQuantity As Decimal, ByVal orderItemWeight As Decimal, ByVal orderItemType As String) As OrdersDetailsRow
			Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow(), OrdersDetailsRow)
			rowOrdersDetailsRow.ItemArray = New Object() {orderID, companyID, companyName, companyTruckRunNo, orderedDate, orderCheckoutDate, orderNo, companyTel, productID, productPLUCode, productDescription, productWeightBased, itemQuantity, orderItemQuantity, orderItemWeight, orderItemType}
			Me.Rows.Add(rowOrdersDetailsRow)
			Return rowOrdersDetailsRow
		End Function

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return Me.Rows.GetEnumerator()
		End Function

		Public Overrides Function Clone() As System.Data.DataTable
			Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone(), OrdersDetailsDataTable)
			cln.InitVars()
			Return cln
		End Function

		Friend Sub InitVars()
			Me.columnOrderID = MyBase.Columns("OrderID")
			Me.columnCompanyID = MyBase.Columns("CompanyID")
			Me.columnCompanyName = MyBase.Columns("CompanyName")
			Me.columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
			Me.columnOrderedDate = MyBase.Columns("OrderedDate")
			Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
			Me.columnOrderNo = MyBase.Columns("OrderNo")
			Me.columnCompanyTel = MyBase.Columns("CompanyTel")
			Me.columnProductID = MyBase.Columns("ProductID")
			Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
			Me.columnProductDescription = MyBase.Columns("ProductDescription")
			Me.columnProductWeightBased = MyBase.Columns("ProductWeightBased")
			Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
			Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
			Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
			Me.columnOrderItemType = MyBase.Columns("OrderItemType")
		End Sub

		Public Sub InitClass()

			Me.columnOrderID = New System.Data.DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element)
			columnOrderID.Caption = "Order ID"
			columnOrderID.DefaultValue = System.Convert.DBNull

			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderID.ExtendedProperties.Add("IsKey", "false")
			columnOrderID.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
			columnOrderID.ExtendedProperties.Add("Description", "Order ID")
			columnOrderID.ExtendedProperties.Add("Length", "5")
			columnOrderID.ExtendedProperties.Add("Decimals", "0")
			columnOrderID.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderID.ExtendedProperties.Add("DomainType", "AutoIDType")
			columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
			columnOrderID.ExtendedProperties.Add("IsInReader", "true")
			columnOrderID.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
			Me.Columns.Add(columnOrderID)

			Me.columnCompanyID = New System.Data.DataColumn("CompanyID", GetType(System.Int32), "", System.Data.MappingType.Element)
			columnCompanyID.Caption = "Company ID"
			columnCompanyID.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnCompanyID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnCompanyID.ExtendedProperties.Add("IsKey", "false")
			columnCompanyID.ExtendedProperties.Add("ReadOnly", "true")
			columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
			columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
			columnCompanyID.ExtendedProperties.Add("Length", "5")
			columnCompanyID.ExtendedProperties.Add("Decimals", "0")
			columnCompanyID.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnCompanyID.ExtendedProperties.Add("DomainType", "AutoIDType")
			columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "true")
			columnCompanyID.ExtendedProperties.Add("IsInReader", "true")
			columnCompanyID.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnCompanyID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
			Me.Columns.Add(columnCompanyID)

			Me.columnCompanyName = New System.Data.DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
			columnCompanyName.Caption = "Company Name"
			columnCompanyName.MaxLength = 50
			columnCompanyName.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnCompanyName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnCompanyName.ExtendedProperties.Add("IsKey", "false")
			columnCompanyName.ExtendedProperties.Add("ReadOnly", "true")
			columnCompanyName.ExtendedProperties.Add("DeklaritType", "svchar")
			columnCompanyName.ExtendedProperties.Add("Description", "Company Name")
			columnCompanyName.ExtendedProperties.Add("Length", "50")
			columnCompanyName.ExtendedProperties.Add("Decimals", "0")
			columnCompanyName.ExtendedProperties.Add("AllowDBNulls", "true")
			columnCompanyName.ExtendedProperties.Add("IsInReader", "true")
			columnCompanyName.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnCompanyName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnCompanyName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyName")
			Me.Columns.Add(columnCompanyName)

			Me.columnCompanyTruckRunNo = New System.Data.DataColumn("CompanyTruckRunNo", GetType(System.Int32), "", System.Data.MappingType.Element)
			columnCompanyTruckRunNo.Caption = "Company Truck Run No"
			columnCompanyTruckRunNo.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnCompanyTruckRunNo.ExtendedProperties.Add("IsKey", "false")
			columnCompanyTruckRunNo.ExtendedProperties.Add("ReadOnly", "true")
			columnCompanyTruckRunNo.ExtendedProperties.Add("DeklaritType", "int")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Description", "Company Truck Run No")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Length", "6")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Decimals", "0")
			columnCompanyTruckRunNo.ExtendedProperties.Add("AllowDBNulls", "true")
			columnCompanyTruckRunNo.ExtendedProperties.Add("IsInReader", "true")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTruckRunNo")
			Me.Columns.Add(columnCompanyTruckRunNo)

			Me.columnOrderedDate = New System.Data.DataColumn("OrderedDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
			columnOrderedDate.Caption = "Ordered Date"
			columnOrderedDate.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnOrderedDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderedDate.ExtendedProperties.Add("IsKey", "false")
			columnOrderedDate.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderedDate.ExtendedProperties.Add("DeklaritType", "dtime")
			columnOrderedDate.ExtendedProperties.Add("Description", "Ordered Date")
			columnOrderedDate.ExtendedProperties.Add("Length", "7")
			columnOrderedDate.ExtendedProperties.Add("Decimals", "5")
			columnOrderedDate.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderedDate.ExtendedProperties.Add("DomainType", "DateType")
			columnOrderedDate.ExtendedProperties.Add("AllowDBNulls", "true")
			columnOrderedDate.ExtendedProperties.Add("IsInReader", "true")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderedDate")
			Me.Columns.Add(columnOrderedDate)

			Me.columnOrderCheckoutDate = New System.Data.DataColumn("OrderCheckoutDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
			columnOrderCheckoutDate.Caption = "Order Checkout Date"
			columnOrderCheckoutDate.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderCheckoutDate.ExtendedProperties.Add("IsKey", "false")
			columnOrderCheckoutDate.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderCheckoutDate.ExtendedProperties.Add("DeklaritType", "dtime")
			columnOrderCheckoutDate.ExtendedProperties.Add("Description", "Order Checkout Date")
			columnOrderCheckoutDate.ExtendedProperties.Add("Length", "7")
			columnOrderCheckoutDate.ExtendedProperties.Add("Decimals", "5")
			columnOrderCheckoutDate.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderCheckoutDate.ExtendedProperties.Add("DomainType", "DateType")
			columnOrderCheckoutDate.ExtendedProperties.Add("AllowDBNulls", "true")
			columnOrderCheckoutDate.ExtendedProperties.Add("IsInReader", "true")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderCheckoutDate")
			Me.Columns.Add(columnOrderCheckoutDate)

			Me.columnOrderNo = New System.Data.DataColumn("OrderNo", GetType(System.String), "", System.Data.MappingType.Element)
			columnOrderNo.Caption = "Order No"
			columnOrderNo.MaxLength = 24
			columnOrderNo.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnOrderNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderNo.ExtendedProperties.Add("IsKey", "false")
			columnOrderNo.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderNo.ExtendedProperties.Add("DeklaritType", "svchar")
			columnOrderNo.ExtendedProperties.Add("Description", "Order No")
			columnOrderNo.ExtendedProperties.Add("Length", "24")
			columnOrderNo.ExtendedProperties.Add("Decimals", "0")
			columnOrderNo.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderNo.ExtendedProperties.Add("DomainType", "OrderNoType")
			columnOrderNo.ExtendedProperties.Add("AllowDBNulls", "true")
			columnOrderNo.ExtendedProperties.Add("IsInReader", "true")
			columnOrderNo.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderNo.ExtendedProperties.Add("Deklarit.InternalName", "OrderNo")
			Me.Columns.Add(columnOrderNo)

			Me.columnCompanyTel = New System.Data.DataColumn("CompanyTel", GetType(System.String), "", System.Data.MappingType.Element)
			columnCompanyTel.Caption = "Company Phone"
			columnCompanyTel.MaxLength = 50
			columnCompanyTel.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnCompanyTel.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnCompanyTel.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnCompanyTel.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnCompanyTel.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnCompanyTel.ExtendedProperties.Add("IsKey", "false")
			columnCompanyTel.ExtendedProperties.Add("ReadOnly", "true")
			columnCompanyTel.ExtendedProperties.Add("DeklaritType", "svchar")
			columnCompanyTel.ExtendedProperties.Add("Description", "Company Phone")
			columnCompanyTel.ExtendedProperties.Add("Length", "50")
			columnCompanyTel.ExtendedProperties.Add("Decimals", "0")
			columnCompanyTel.ExtendedProperties.Add("AllowDBNulls", "true")
			columnCompanyTel.ExtendedProperties.Add("IsInReader", "true")
			columnCompanyTel.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnCompanyTel.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnCompanyTel.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTel")
			Me.Columns.Add(columnCompanyTel)

			Me.columnProductID = New System.Data.DataColumn("ProductID", GetType(System.Int32), "", System.Data.MappingType.Element)
			columnProductID.Caption = "Product ID"
			columnProductID.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnProductID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnProductID.ExtendedProperties.Add("IsKey", "false")
			columnProductID.ExtendedProperties.Add("ReadOnly", "true")
			columnProductID.ExtendedProperties.Add("DeklaritType", "int")
			columnProductID.ExtendedProperties.Add("Description", "Product ID")
			columnProductID.ExtendedProperties.Add("Length", "5")
			columnProductID.ExtendedProperties.Add("Decimals", "0")
			columnProductID.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnProductID.ExtendedProperties.Add("DomainType", "AutoIDType")
			columnProductID.ExtendedProperties.Add("AllowDBNulls", "false")
			columnProductID.ExtendedProperties.Add("IsInReader", "true")
			columnProductID.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnProductID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnProductID.ExtendedProperties.Add("Deklarit.InternalName", "ProductID")
			Me.Columns.Add(columnProductID)

			Me.columnProductPLUCode = New System.Data.DataColumn("ProductPLUCode", GetType(System.String), "", System.Data.MappingType.Element)
			columnProductPLUCode.Caption = "Product PLU Code"
			columnProductPLUCode.MaxLength = 16
			columnProductPLUCode.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnProductPLUCode.ExtendedProperties.Add("IsKey", "false")
			columnProductPLUCode.ExtendedProperties.Add("ReadOnly", "true")
			columnProductPLUCode.ExtendedProperties.Add("DeklaritType", "svchar")
			columnProductPLUCode.ExtendedProperties.Add("Description", "Product PLU Code")
			columnProductPLUCode.ExtendedProperties.Add("Length", "16")
			columnProductPLUCode.ExtendedProperties.Add("Decimals", "0")
			columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "true")
			columnProductPLUCode.ExtendedProperties.Add("IsInReader", "true")
			columnProductPLUCode.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
			Me.Columns.Add(columnProductPLUCode)

			Me.columnProductDescription = New System.Data.DataColumn("ProductDescription", GetType(System.String), "", System.Data.MappingType.Element)
			columnProductDescription.Caption = "Product Description"
			columnProductDescription.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnProductDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnProductDescription.ExtendedProperties.Add("IsKey", "false")
			columnProductDescription.ExtendedProperties.Add("ReadOnly", "true")
			columnProductDescription.ExtendedProperties.Add("DeklaritType", "svchar")
			columnProductDescription.ExtendedProperties.Add("Description", "Product Description")
			columnProductDescription.ExtendedProperties.Add("Length", "500")
			columnProductDescription.ExtendedProperties.Add("Decimals", "0")
			columnProductDescription.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnProductDescription.ExtendedProperties.Add("DomainType", "NoteType")
			columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "true")
			columnProductDescription.ExtendedProperties.Add("IsInReader", "true")
			columnProductDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnProductDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
			Me.Columns.Add(columnProductDescription)

			Me.columnProductWeightBased = New System.Data.DataColumn("ProductWeightBased", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnProductWeightBased.Caption = "Product Weight Based"
			columnProductWeightBased.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnProductWeightBased.ExtendedProperties.Add("IsKey", "false")
			columnProductWeightBased.ExtendedProperties.Add("ReadOnly", "true")
			columnProductWeightBased.ExtendedProperties.Add("DeklaritType", "boolean")
			columnProductWeightBased.ExtendedProperties.Add("Description", "Product Weight Based")
			columnProductWeightBased.ExtendedProperties.Add("Length", "1")
			columnProductWeightBased.ExtendedProperties.Add("Decimals", "0")
			columnProductWeightBased.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnProductWeightBased.ExtendedProperties.Add("DomainType", "BooleanType")
			columnProductWeightBased.ExtendedProperties.Add("AllowDBNulls", "true")
			columnProductWeightBased.ExtendedProperties.Add("IsInReader", "true")
			columnProductWeightBased.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnProductWeightBased.ExtendedProperties.Add("Deklarit.InternalName", "ProductWeightBased")
			Me.Columns.Add(columnProductWeightBased)

			Me.columnItemQuantity = New System.Data.DataColumn("ItemQuantity", GetType(System.Decimal), "", System.Data.MappingType.Element)
			columnItemQuantity.Caption = "Item Quantity"
			columnItemQuantity.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnItemQuantity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnItemQuantity.ExtendedProperties.Add("IsKey", "false")
			columnItemQuantity.ExtendedProperties.Add("ReadOnly", "true")
			columnItemQuantity.ExtendedProperties.Add("DeklaritType", "int")
			columnItemQuantity.ExtendedProperties.Add("Description", "Item Quantity")
			columnItemQuantity.ExtendedProperties.Add("Length", "5")
			columnItemQuantity.ExtendedProperties.Add("Decimals", "2")
			columnItemQuantity.ExtendedProperties.Add("AllowDBNulls", "false")
			columnItemQuantity.ExtendedProperties.Add("IsInReader", "true")
			columnItemQuantity.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnItemQuantity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "ItemQuantity")
			Me.Columns.Add(columnItemQuantity)

			Me.columnOrderItemQuantity = New System.Data.DataColumn("OrderItemQuantity", GetType(System.Decimal), "", System.Data.MappingType.Element)
			columnOrderItemQuantity.Caption = "Order Item Quantity"
			columnOrderItemQuantity.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderItemQuantity.ExtendedProperties.Add("IsKey", "false")
			columnOrderItemQuantity.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderItemQuantity.ExtendedProperties.Add("DeklaritType", "int")
			columnOrderItemQuantity.ExtendedProperties.Add("Description", "Order Item Quantity")
			columnOrderItemQuantity.ExtendedProperties.Add("Length", "5")
			columnOrderItemQuantity.ExtendedProperties.Add("Decimals", "2")
			columnOrderItemQuantity.ExtendedProperties.Add("AllowDBNulls", "true")
			columnOrderItemQuantity.ExtendedProperties.Add("IsInReader", "true")
			columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemQuantity")
			Me.Columns.Add(columnOrderItemQuantity)

			Me.columnOrderItemWeight = New System.Data.DataColumn("OrderItemWeight", GetType(System.Decimal), "", System.Data.MappingType.Element)
			columnOrderItemWeight.Caption = "Order Item Weight"
			columnOrderItemWeight.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderItemWeight.ExtendedProperties.Add("IsKey", "false")
			columnOrderItemWeight.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderItemWeight.ExtendedProperties.Add("DeklaritType", "int")
			columnOrderItemWeight.ExtendedProperties.Add("Description", "Order Item Weight")
			columnOrderItemWeight.ExtendedProperties.Add("Length", "5")
			columnOrderItemWeight.ExtendedProperties.Add("Decimals", "2")
			columnOrderItemWeight.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderItemWeight.ExtendedProperties.Add("DomainType", "WeightType")
			columnOrderItemWeight.ExtendedProperties.Add("AllowDBNulls", "true")
			columnOrderItemWeight.ExtendedProperties.Add("IsInReader", "true")
			columnOrderItemWeight.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderItemWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemWeight")
			Me.Columns.Add(columnOrderItemWeight)

			Me.columnOrderItemType = New System.Data.DataColumn("OrderItemType", GetType(System.String), "", System.Data.MappingType.Element)
			columnOrderItemType.Caption = "Order Item Type"
			columnOrderItemType.MaxLength = 50
			columnOrderItemType.DefaultValue = System.Convert.DBNull
			'DEKLARIT CODE SEPARATOR	 ---------------------- CreateColumnCode

			columnOrderItemType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderItemType.ExtendedProperties.Add("IsKey", "false")
			columnOrderItemType.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderItemType.ExtendedProperties.Add("DeklaritType", "svchar")
			columnOrderItemType.ExtendedProperties.Add("Description", "Order Item Type")
			columnOrderItemType.ExtendedProperties.Add("Length", "50")
			columnOrderItemType.ExtendedProperties.Add("Decimals", "0")
			columnOrderItemType.ExtendedProperties.Add("AllowDBNulls", "false")
			columnOrderItemType.ExtendedProperties.Add("IsInReader", "true")
			columnOrderItemType.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderItemType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderItemType.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemType")
			Me.Columns.Add(columnOrderItemType)
			Me.ExtendedProperties.Add("ParentLvl", "")
			Me.ExtendedProperties.Add("Description", "OrdersDetails")
		End Sub

		Public Function NewOrdersDetailsRow() As OrdersDetailsRow
			Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow(), OrdersDetailsRow)
			Return rowOrdersDetailsRow
		End Function

		Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
			Return New OrdersDetailsRow(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(OrdersDetailsRow)
		End Function

		Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub

		Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
			Me.Rows.Remove(row)
		End Sub

	End Class

	Public Class OrdersDetailsRow
		Inherits System.Data.DataRow

		Private tableOrdersDetails As OrdersDetailsDataTable

		Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
			MyBase.New(rb)
			Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
		End Sub

		Public Property OrderID() As Integer
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderIDColumn), Integer)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As Integer)
				Me(Me.tableOrdersDetails.OrderIDColumn) = value
			End Set
		End Property

		Public Function IsOrderIDNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
		End Function

		Public Sub SetOrderIDNull()
			Me(Me.tableOrdersDetails.OrderIDColumn) = System.Convert.DBNull
		End Sub

		Public Property CompanyID() As Integer
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.CompanyIDColumn), Integer)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As Integer)
				Me(Me.tableOrdersDetails.CompanyIDColumn) = value
			End Set
		End Property

		Public Function IsCompanyIDNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.CompanyIDColumn)
		End Function

		Public Sub SetCompanyIDNull()
			Me(Me.tableOrdersDetails.CompanyIDColumn) = System.Convert.DBNull
		End Sub

		Public Property CompanyName() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.CompanyNameColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As String)
				Me(Me.tableOrdersDetails.CompanyNameColumn) = value
			End Set
		End Property

		Public Function IsCompanyNameNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.CompanyNameColumn)
		End Function

		Public Sub SetCompanyNameNull()
			Me(Me.tableOrdersDetails.CompanyNameColumn) = System.Convert.DBNull
		End Sub

		Public Property CompanyTruckRunNo() As Integer
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn), Integer)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As Integer)
				Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = value
			End Set
		End Property

		Public Function IsCompanyTruckRunNoNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.CompanyTruckRunNoColumn)
		End Function

		Public Sub SetCompanyTruckRunNoNull()
			Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = System.Convert.DBNull
		End Sub

		Public Property OrderedDate() As Date
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderedDateColumn), Date)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As Date)
				Me(Me.tableOrdersDetails.OrderedDateColumn) = value
			End Set
		End Property

		Public Function IsOrderedDateNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
		End Function

		Public Sub SetOrderedDateNull()
			Me(Me.tableOrdersDetails.OrderedDateColumn) = System.Convert.DBNull
		End Sub

		Public Property OrderCheckoutDate() As Date
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderCheckoutDateColumn), Date)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As Date)
				Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = value
			End Set
		End Property

		Public Function IsOrderCheckoutDateNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderCheckoutDateColumn)
		End Function

		Public Sub SetOrderCheckoutDateNull()
			Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = System.Convert.DBNull
		End Sub

		Public Property OrderNo() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderNoColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As String)
				Me(Me.tableOrdersDetails.OrderNoColumn) = value
			End Set
		End Property

		Public Function IsOrderNoNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderNoColumn)
		End Function

		Public Sub SetOrderNoNull()
			Me(Me.tableOrdersDetails.OrderNoColumn) = System.Convert.DBNull
		End Sub

		Public Property CompanyTel() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.CompanyTelColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value CompanyTel because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As String)
				Me(Me.tableOrdersDetails.CompanyTelColumn) = value
			End Set
		End Property

		Public Function IsCompanyTelNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.CompanyTelColumn)
		End Function

		Public Sub SetCompanyTelNull()
			Me(Me.tableOrdersDetails.CompanyTelColumn) = System.Convert.DBNull
		End Sub

		Public Property ProductID() As Integer
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.ProductIDColumn), Integer)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As Integer)
				Me(Me.tableOrdersDetails.ProductIDColumn) = value
			End Set
		End Property

		Public Function IsProductIDNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.ProductIDColumn)
		End Function

		Public Sub SetProductIDNull()
			Me(Me.tableOrdersDetails.ProductIDColumn) = System.Convert.DBNull
		End Sub

		Public Property ProductPLUCode() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.ProductPLUCodeColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As String)
				Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = value
			End Set
		End Property

		Public Function IsProductPLUCodeNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.ProductPLUCodeColumn)
		End Function

		Public Sub SetProductPLUCodeNull()
			Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = System.Convert.DBNull
		End Sub

		Public Property ProductDescription() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.ProductDescriptionColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As String)
				Me(Me.tableOrdersDetails.ProductDescriptionColumn) = value
			End Set
		End Property

		Public Function IsProductDescriptionNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
		End Function

		Public Sub SetProductDescriptionNull()
			Me(Me.tableOrdersDetails.ProductDescriptionColumn) = System.Convert.DBNull
		End Sub

		Public Property ProductWeightBased() As Boolean
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.ProductWeightBasedColumn), Boolean)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value ProductWeightBased because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As Boolean)
				Me(Me.tableOrdersDetails.ProductWeightBasedColumn) = value
			End Set
		End Property

		Public Function IsProductWeightBasedNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.ProductWeightBasedColumn)
		End Function

		Public Sub SetProductWeightBasedNull()
			Me(Me.tableOrdersDetails.ProductWeightBasedColumn) = System.Convert.DBNull
		End Sub

		Public Property ItemQuantity() As Decimal
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.ItemQuantityColumn), Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value ItemQuantity because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As Decimal)
				Me(Me.tableOrdersDetails.ItemQuantityColumn) = value
			End Set
		End Property

		Public Function IsItemQuantityNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.ItemQuantityColumn)
		End Function

		Public Sub SetItemQuantityNull()
			Me(Me.tableOrdersDetails.ItemQuantityColumn) = System.Convert.DBNull
		End Sub

		Public Property OrderItemQuantity() As Decimal
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderItemQuantityColumn), Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderItemQuantity because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As Decimal)
				Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = value
			End Set
		End Property

		Public Function IsOrderItemQuantityNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderItemQuantityColumn)
		End Function

		Public Sub SetOrderItemQuantityNull()
			Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = System.Convert.DBNull
		End Sub

		Public Property OrderItemWeight() As Decimal
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderItemWeightColumn), Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As Decimal)
				Me(Me.tableOrdersDetails.OrderItemWeightColumn) = value
			End Set
		End Property

		Public Function IsOrderItemWeightNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
		End Function

		Public Sub SetOrderItemWeightNull()
			Me(Me.tableOrdersDetails.OrderItemWeightColumn) = System.Convert.DBNull
		End Sub

		Public Property OrderItemType() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderItemTypeColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderItemType because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As String)
				Me(Me.tableOrdersDetails.OrderItemTypeColumn) = value
			End Set
		End Property

		Public Function IsOrderItemTypeNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderItemTypeColumn)
		End Function

		Public Sub SetOrderItemTypeNull()
			Me(Me.tableOrdersDetails.OrderItemTypeColumn) = System.Convert.DBNull
		End Sub
	End Class

	Public Class OrdersDetailsRowChangeEvent
		Inherits System.EventArgs

		Private eventRow As OrdersDetailsRow

		Private eventAction As System.Data.DataRowAction

		Public Sub New(ByVal row As OrdersDetailsRow, ByVal action As System.Data.DataRowAction)
			MyBase.New()
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row() As OrdersDetailsRow
			Get
				Return Me.eventRow
			End Get
		End Property

		Public ReadOnly Property Action() As System.Data.DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class
End Class
