#Region " Imports "
Imports System
Imports System.Data
Imports System.Collections
Imports System.ComponentModel
Imports System.Runtime.Serialization
#End Region

#Region " AccountingExportGroupProductDataSet "
''' <summary>
''' Order lines checked out in a date range whose product is in one product group, one row a
''' line, with the line total worked out by the adapter (AccountingExportGroupProductDataAdapter).
''' </summary>
<Serializable()> _
Public Class AccountingExportGroupProductDataSet
	Inherits DataSet
	Private tableOrdersDetails As OrdersDetailsDataTable
	'-----------------------------------------------------------------------
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
		Get
			Return tableOrdersDetails
		End Get
	End Property
	'-----------------------------------------------------------------------
	Public Sub New()
		InitClass()
	End Sub
	'-----------------------------------------------------------------------
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		' The schema is written from the live tables into a memory buffer and parsed back, so the
		' XmlSchema returned matches the columns InitClass defined or that were restored from XML.
		Dim stream As New System.IO.MemoryStream()
		WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
		' Rewinds the buffer after writing. Without this the reader would start at the end of the
		' stream and find no schema to parse.
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
	End Function
	'-----------------------------------------------------------------------
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
		' Reset empties Tables and Relations first, so reading XML replaces the current contents
		' instead of adding a second OrdersDetails table beside the old one.
		Me.Reset()
		' The XML is read into a plain DataSet first, with untyped tables. The typed table is then
		' built from what it holds.
		Dim ds As New DataSet()
		ds.ReadXml(reader)
		' The typed table goes in before the Merge, so the Merge fills it by name.
		If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
			Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
		End If
		' Set-level properties are copied from what the XML declared. The name, namespace, culture
		' and comparison rules then follow the incoming data rather than the values InitClass
		' would set.
		Me.DataSetName = ds.DataSetName
		Me.Prefix = ds.Prefix
		Me.Namespace = ds.Namespace
		Me.Locale = ds.Locale
		Me.CaseSensitive = ds.CaseSensitive
		Me.EnforceConstraints = ds.EnforceConstraints
		' Merge with preserveChanges False and MissingSchemaAction.Add brings over the columns and
		' rows. Columns the typed table lacks are added to it, and any other table in the XML is
		' added as a plain DataTable.
		Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
		' After Reset the cached field still points at the discarded table. InitVars rebinds it
		' and the column fields to the table now in Tables.
		InitVars()
	End Sub
	'-----------------------------------------------------------------------
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Deserialization path: the schema arrives as an XML string under the "XmlSchema" entry of
		' the serialization info.
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
		' With a schema, the tables are rebuilt from it the way ReadXmlSerializable does, but
		' without any rows. With none, InitClass builds the default empty schema instead.
		If (Not (strSchema) Is Nothing) Then
			Dim ds As New DataSet()
			ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
			' Only a table named OrdersDetails gets the typed class; its rows arrive later, from
			' GetSerializationData.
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
			' No schema entry: InitClass builds the default schema, and GetSerializationData below
			' fills it.
			Me.InitClass()
		End If
		' Runs last because it loads the serialized data into the tables, and those tables must
		' already be set up by the branch above.
		Me.GetSerializationData(info, context)
	End Sub
	'-----------------------------------------------------------------------
	Private Sub InitClass()
		' DataSetName and Namespace name the root element and XML namespace used by WriteXml and
		' WriteXmlSchema. Changing either changes the XML this set writes and the XML it reads
		' back.
		DataSetName = "AccountingExportGroupProductDataSet"
		Me.Namespace = "http://www.tempuri.org/AccountingExportGroupProduct"
		' Creating the table runs its own InitClass, so all its columns exist before the table
		' joins the set.
		tableOrdersDetails = New OrdersDetailsDataTable()
		Tables.Add(tableOrdersDetails)
	End Sub
	'-----------------------------------------------------------------------
	Public Overrides Function Clone() As DataSet
		' The base clone creates a new instance of this type and copies the schema without rows.
		' InitVars then re-reads the table field from the clone's Tables, so its OrdersDetails
		' property refers to the clone's own table.
		Dim newDs As AccountingExportGroupProductDataSet = CType(MyBase.Clone(), AccountingExportGroupProductDataSet)
		newDs.InitVars()
		Return newDs
	End Function
	'-----------------------------------------------------------------------
	Friend Sub InitVars()
		' Lookup by name. A table named OrdersDetails that is a plain DataTable makes this cast
		' throw InvalidCastException. A missing one leaves the field Nothing and skips the column
		' refresh below.
		tableOrdersDetails = CType(Me.Tables("OrdersDetails"), OrdersDetailsDataTable)
		If Not (tableOrdersDetails Is Nothing) Then
			' The table's own InitVars re-reads its column fields; the row accessors depend on
			' those as much as on the table reference.
			tableOrdersDetails.InitVars()
		End If
	End Sub
	'-----------------------------------------------------------------------
	Protected Overrides Function ShouldSerializeTables() As Boolean
		' Returning False tells the base DataSet not to persist the Tables collection as a
		' property. The table is recreated by InitClass or from the schema carried with the data.
		Return False
	End Function
	'-----------------------------------------------------------------------
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		' Likewise for Relations, of which this set defines none.
		Return False
	End Function
	'-----------------------------------------------------------------------
#Region "OrdersDetailsDataTable"
	''' <summary>
	''' Typed OrdersDetails table. Rows are added by the adapter and accepted at once, so a filled set
	''' holds no pending changes.
	''' </summary>
	<Serializable()> _
	Public Class OrdersDetailsDataTable
		Inherits DataTable
		Implements IEnumerable
		''' <summary>
		''' One cached DataColumn per column, so the row accessors index by column object instead of
		''' by name. InitClass creates them, and InitVars re-reads them by name after cloning or
		''' deserialization.
		''' </summary>
		Private columnOrderID As DataColumn
		Private columnOrderNo As DataColumn
		Private columnOrderAccountID As DataColumn
		Private columnOrderedDate As DataColumn
		Private columnOrderCheckoutDate As DataColumn
		Private columnCompanyID As DataColumn
		Private columnCompanyName As DataColumn
		Private columnCompanyCode As DataColumn
		Private columnProductGroupID As DataColumn
		Private columnProductGroupDescription As DataColumn
		Private columnCompanyTruckRunNo As DataColumn
		Private columnSpecieDescription As DataColumn
		Private columnProductPLUCode As DataColumn
		Private columnProductDescription As DataColumn
		Private columnItemTotalPrice As DataColumn
		Private columnOrderItemWeight As DataColumn
		Private columnOrderItemQuantity As DataColumn
		Private columnProductWeightBased As DataColumn
		'-----------------------------------------------------------------------
		Friend Sub New()
			' The name OrdersDetails is what ReadXmlSerializable, the deserialization constructor
			' and the set's InitVars look up, so renaming it here breaks those lookups.
			MyBase.New("OrdersDetails")
			InitClass()
		End Sub
		'-----------------------------------------------------------------------
		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' The base constructor restores the columns and rows from the serialized data.
			' InitVars then points the column fields at those restored columns.
			MyBase.New(info, context)
			InitVars()
		End Sub
		'-----------------------------------------------------------------------
		Friend Sub New(ByVal table As DataTable)
			' Table-level settings only; the columns and rows come with the Merge that follows.
			MyBase.New(table.TableName)
			' Precondition: the source table must belong to a DataSet, since its settings are
			' compared with the set's. CaseSensitive is taken over only where it differs, so in
			' the usual case the table keeps following the value of the set it joins.
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			' Cultures are compared by name, for example "en-US" against "en-US". Two equal
			' cultures held in different CultureInfo objects therefore count as the same, and the
			' table keeps following the set's Locale.
			If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			' Prefix, MinimumCapacity and DisplayExpression are copied unconditionally, unlike the
			' three settings above that are compared with the set first.
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
			Me.DisplayExpression = table.DisplayExpression
		End Sub
		'-----------------------------------------------------------------------
		Public ReadOnly Property Count() As Integer
			Get
				' Rows.Count includes rows marked Deleted that have not been accepted yet. After
				' row.Delete the count stays the same until AcceptChanges runs.
				Return Me.Rows.Count
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderIDColumn() As DataColumn
			Get
				' The column properties return the cached fields, which are Nothing until
				' InitClass or InitVars has run for this instance.
				Return columnOrderID
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderNoColumn() As DataColumn
			Get
				Return columnOrderNo
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderAccountIDColumn() As DataColumn
			Get
				Return columnOrderAccountID
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderedDateColumn() As DataColumn
			Get
				Return columnOrderedDate
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderCheckoutDateColumn() As DataColumn
			Get
				Return columnOrderCheckoutDate
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property CompanyIDColumn() As DataColumn
			Get
				Return columnCompanyID
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property CompanyNameColumn() As DataColumn
			Get
				Return columnCompanyName
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property CompanyCodeColumn() As DataColumn
			Get
				Return columnCompanyCode
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property ProductGroupIDColumn() As DataColumn
			Get
				Return columnProductGroupID
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property ProductGroupDescriptionColumn() As DataColumn
			Get
				Return columnProductGroupDescription
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
			Get
				Return columnCompanyTruckRunNo
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property SpecieDescriptionColumn() As DataColumn
			Get
				Return columnSpecieDescription
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
			Get
				Return columnProductPLUCode
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property ProductDescriptionColumn() As DataColumn
			Get
				Return columnProductDescription
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property ItemTotalPriceColumn() As DataColumn
			Get
				Return columnItemTotalPrice
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderItemWeightColumn() As DataColumn
			Get
				Return columnOrderItemWeight
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderItemQuantityColumn() As DataColumn
			Get
				Return columnOrderItemQuantity
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property ProductWeightBasedColumn() As DataColumn
			Get
				Return columnProductWeightBased
			End Get
		End Property
		'-----------------------------------------------------------------------
		Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
			Get
				' Rows(index) is zero-based and throws IndexOutOfRangeException outside 0 to Count
				' - 1. The cast holds because NewRowFromBuilder makes every row of this table an
				' OrdersDetailsRow.
				Return CType(Me.Rows(index), OrdersDetailsRow)
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler
		Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler
		Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler
		Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler
		'-----------------------------------------------------------------------
		Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
			' The row must come from NewOrdersDetailsRow on this table. Rows.Add throws for a row
			' created by another table or one that is already added.
			Me.Rows.Add(row)
		End Sub
		'-----------------------------------------------------------------------
		Public Overloads Function AddOrdersDetailsRow(ByVal orderID As Integer, ByVal orderNo As String, ByVal orderAccountID As String, ByVal orderedDate As Date, ByVal orderCheckoutDate As Date, ByVal companyID As Integer, ByVal companyName As String, ByVal companyCode As String, ByVal productGroupID As Integer, ByVal productGroupDescription As String, ByVal companyTruckRunNo As Integer, ByVal specieDescription As String, ByVal productPLUCode As String, ByVal productDescription As String, ByVal itemTotalPrice As Decimal, ByVal orderItemWeight As Decimal, ByVal orderItemQuantity As Decimal, ByVal productWeightBased As Boolean) As OrdersDetailsRow
			' NewRow goes through NewRowFromBuilder. It yields an OrdersDetailsRow whose fields
			' start at their DBNull defaults and which is not yet in Rows.
			Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow(), OrdersDetailsRow)
			' Same order as the columns in InitClass.
			rowOrdersDetailsRow.ItemArray = New Object() {orderID, orderNo, orderAccountID, orderedDate, orderCheckoutDate, companyID, companyName, companyCode, productGroupID, productGroupDescription, companyTruckRunNo, specieDescription, productPLUCode, productDescription, itemTotalPrice, orderItemWeight, orderItemQuantity, productWeightBased}
			' Adding raises the changing and changed events with action Add, which the overrides
			' below pass on as the typed events.
			Me.Rows.Add(rowOrdersDetailsRow)
			Return rowOrdersDetailsRow
		End Function
		'-----------------------------------------------------------------------
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			' Enumerates the Rows collection, so For Each over this table yields OrdersDetailsRow
			' objects, including any marked Deleted.
			Return CType(Me.Rows, IEnumerable).GetEnumerator()
		End Function
		'-----------------------------------------------------------------------
		Public Overrides Function Clone() As DataTable
			' The base clone copies the columns, but no rows, into a new instance of this type.
			' InitVars re-reads the column fields by name so the clone's accessors address its own
			' columns.
			Dim newTable As OrdersDetailsDataTable = CType(MyBase.Clone(), OrdersDetailsDataTable)
			newTable.InitVars()
			Return newTable
		End Function
		'-----------------------------------------------------------------------
		Friend Sub InitVars()
			' Each lookup returns Nothing when no column of that name exists, for instance after
			' reading XML that lacked it. The typed accessor for such a column then throws when
			' used instead of reading another column.
			columnOrderID = MyBase.Columns("OrderID")
			columnOrderNo = MyBase.Columns("OrderNo")
			columnOrderAccountID = MyBase.Columns("OrderAccountID")
			columnOrderedDate = MyBase.Columns("OrderedDate")
			columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
			columnCompanyID = MyBase.Columns("CompanyID")
			columnCompanyName = MyBase.Columns("CompanyName")
			columnCompanyCode = MyBase.Columns("CompanyCode")
			columnProductGroupID = MyBase.Columns("ProductGroupID")
			columnProductGroupDescription = MyBase.Columns("ProductGroupDescription")
			columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
			columnSpecieDescription = MyBase.Columns("SpecieDescription")
			columnProductPLUCode = MyBase.Columns("ProductPLUCode")
			columnProductDescription = MyBase.Columns("ProductDescription")
			columnItemTotalPrice = MyBase.Columns("ItemTotalPrice")
			columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
			columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
			columnProductWeightBased = MyBase.Columns("ProductWeightBased")
		End Sub
		'-----------------------------------------------------------------------
		Public Sub InitClass()
			' The adapter fills every column from a read-only query and may leave any of them
			' DBNull, so all columns allow nulls and none is a key.
			columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element)
			' Captions are display labels only; every lookup in this set uses the column names.
			columnOrderID.Caption = "Order ID"
			columnOrderID.DefaultValue = DBNull.Value
			' Columns are added by name, so a second InitClass on the same table throws
			' DuplicateNameException at this first Add. It must run once, on an empty table.
			MyBase.Columns.Add(columnOrderID)
			columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", System.Data.MappingType.Element)
			columnOrderNo.Caption = "Order No"
			' MaxLength is enforced on assignment. With 24 here, a 25-character order number makes
			' the setter or AddOrdersDetailsRow throw ArgumentException, while 24 characters are
			' stored as given.
			columnOrderNo.MaxLength = 24
			columnOrderNo.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderNo)
			columnOrderAccountID = New DataColumn("OrderAccountID", GetType(System.String), "", System.Data.MappingType.Element)
			columnOrderAccountID.Caption = "Order Account ID"
			columnOrderAccountID.MaxLength = 50
			columnOrderAccountID.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderAccountID)
			columnOrderedDate = New DataColumn("OrderedDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
			columnOrderedDate.Caption = "Ordered Date"
			columnOrderedDate.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderedDate)
			columnOrderCheckoutDate = New DataColumn("OrderCheckoutDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
			columnOrderCheckoutDate.Caption = "Order Checkout Date"
			columnOrderCheckoutDate.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderCheckoutDate)
			columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", System.Data.MappingType.Element)
			columnCompanyID.Caption = "Company ID"
			columnCompanyID.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnCompanyID)
			columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
			columnCompanyName.Caption = "Company Name"
			columnCompanyName.MaxLength = 50
			columnCompanyName.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnCompanyName)
			columnCompanyCode = New DataColumn("CompanyCode", GetType(System.String), "", System.Data.MappingType.Element)
			columnCompanyCode.Caption = "Company Code"
			columnCompanyCode.MaxLength = 20
			columnCompanyCode.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnCompanyCode)
			columnProductGroupID = New DataColumn("ProductGroupID", GetType(System.Int32), "", System.Data.MappingType.Element)
			columnProductGroupID.Caption = "Product Group ID"
			columnProductGroupID.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnProductGroupID)
			columnProductGroupDescription = New DataColumn("ProductGroupDescription", GetType(System.String), "", System.Data.MappingType.Element)
			columnProductGroupDescription.Caption = "Product Group Description"
			columnProductGroupDescription.MaxLength = 200
			columnProductGroupDescription.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnProductGroupDescription)
			columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(System.Int32), "", System.Data.MappingType.Element)
			columnCompanyTruckRunNo.Caption = "Company Truck Run No"
			columnCompanyTruckRunNo.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnCompanyTruckRunNo)
			columnSpecieDescription = New DataColumn("SpecieDescription", GetType(System.String), "", System.Data.MappingType.Element)
			columnSpecieDescription.Caption = "Specie Description"
			columnSpecieDescription.MaxLength = 50
			columnSpecieDescription.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnSpecieDescription)
			columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", System.Data.MappingType.Element)
			columnProductPLUCode.Caption = "Product PLU Code"
			columnProductPLUCode.MaxLength = 16
			columnProductPLUCode.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnProductPLUCode)
			columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", System.Data.MappingType.Element)
			' No MaxLength is set, so product descriptions keep the default of -1 and have no
			' length limit in the table.
			columnProductDescription.Caption = "Product Description"
			columnProductDescription.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnProductDescription)
			' The three amount columns are Decimal, so totals, weights and quantities keep exact
			' decimal digits rather than binary floating-point values.
			columnItemTotalPrice = New DataColumn("ItemTotalPrice", GetType(System.Decimal), "", System.Data.MappingType.Element)
			columnItemTotalPrice.Caption = "Item Total Price"
			columnItemTotalPrice.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnItemTotalPrice)
			columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(System.Decimal), "", System.Data.MappingType.Element)
			columnOrderItemWeight.Caption = "Order Item Weight"
			columnOrderItemWeight.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderItemWeight)
			columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType(System.Decimal), "", System.Data.MappingType.Element)
			columnOrderItemQuantity.Caption = "Order Item Quantity"
			columnOrderItemQuantity.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderItemQuantity)
			' With DBNull as its default, this Boolean field is neither True nor False until a
			' value is set, which is why IsProductWeightBasedNull exists.
			columnProductWeightBased = New DataColumn("ProductWeightBased", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnProductWeightBased.Caption = "Product Weight Based"
			columnProductWeightBased.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnProductWeightBased)
		End Sub
		'-----------------------------------------------------------------------
		Public Function NewOrdersDetailsRow() As OrdersDetailsRow
			' Creates a detached row with this table's schema. It joins the table only when passed
			' to AddOrdersDetailsRow.
			Return CType(Me.NewRow(), OrdersDetailsRow)
		End Function
		'-----------------------------------------------------------------------
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			' The base DataTable calls this whenever it builds a row for this table. That keeps
			' the casts in Item and in the event overrides valid.
			Return New OrdersDetailsRow(builder)
		End Function
		'-----------------------------------------------------------------------
		Protected Overrides Function GetRowType() As System.Type
			' Tells the base DataTable the row type to use when it creates typed row arrays.
			Return GetType(OrdersDetailsRow)
		End Function
		'-----------------------------------------------------------------------
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			' The base handler runs first, so plain RowChanged subscribers see the change before
			' OrdersDetailsRowChanged subscribers. The same order holds in the three overrides
			' below.
			MyBase.OnRowChanged(e)
			RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			' Raised before the change is committed. An exception thrown by a handler of either
			' changing event stops the change.
			RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			' A handler of OrdersDetailsRowDeleting still sees the row's current values, since the
			' row is not yet marked Deleted.
			MyBase.OnRowDeleting(e)
			RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
			' Rows.Remove takes the row out at once instead of marking it Deleted. No pending
			' deletion is recorded, and RejectChanges cannot bring the row back.
			Me.Rows.Remove(row)
		End Sub
	End Class 'OrdersDetailsDataTable
#End Region
#Region "OrdersDetailsRow"
	''' <summary>
	''' Typed access to one OrdersDetails row. A getter on a DBNull field throws StrongTypingException;
	''' check IsXNull first.
	''' </summary>
	Public Class OrdersDetailsRow
		Inherits DataRow
		''' <summary>
		''' Cached typed table, set once at construction. Each accessor reaches its column through
		''' the table's cached column fields without a cast.
		''' </summary>
		Private tableOrdersDetails As OrdersDetailsDataTable
		'-----------------------------------------------------------------------
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' The builder comes from NewRowFromBuilder, so Table is already the
			' OrdersDetailsDataTable that is creating this row.
			tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderID() As Integer
			Get
				Try
					' A DBNull field makes CType throw InvalidCastException, which is rewrapped
					' with the column named and the original kept as inner exception. For example,
					' after SetOrderIDNull, IsOrderIDNull returns True and reading OrderID throws
					' StrongTypingException.
					Return CType(Me(tableOrdersDetails.OrderIDColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Integer)
				' Writing through the row indexer raises the table's changing and changed events.
				' For a row already in the table, it moves Unchanged to Modified; an Added row
				' stays Added.
				Me(tableOrdersDetails.OrderIDColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderIDNull() As Boolean
			' IsNull tests the field's current value for DBNull. It is the check to make before
			' reading the getter.
			Return IsNull(tableOrdersDetails.OrderIDColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderIDNull()
			' Convert.DBNull is DBNull.Value. The typed setters take only a real value, so this is
			' how to empty a value-typed field through the typed interface.
			Me(tableOrdersDetails.OrderIDColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderNo() As String
			Get
				Try
					' String getters follow the same rule. A DBNull field throws rather than
					' returning Nothing or an empty string, so a missing order number must be
					' tested with IsOrderNoNull.
					Return CType(Me(tableOrdersDetails.OrderNoColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrdersDetails.OrderNoColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderNoNull() As Boolean
			Return IsNull(tableOrdersDetails.OrderNoColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderNoNull()
			Me(tableOrdersDetails.OrderNoColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderAccountID() As String
			Get
				Try
					Return CType(Me(tableOrdersDetails.OrderAccountIDColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrdersDetails.OrderAccountIDColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderAccountIDNull() As Boolean
			Return IsNull(tableOrdersDetails.OrderAccountIDColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderAccountIDNull()
			Me(tableOrdersDetails.OrderAccountIDColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderedDate() As Date
			Get
				Try
					' A DBNull date throws as well; no fallback value such as Date.MinValue is
					' returned.
					Return CType(Me(tableOrdersDetails.OrderedDateColumn), Date)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Date)
				Me(tableOrdersDetails.OrderedDateColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderedDateNull() As Boolean
			Return IsNull(tableOrdersDetails.OrderedDateColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderedDateNull()
			Me(tableOrdersDetails.OrderedDateColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderCheckoutDate() As Date
			Get
				Try
					' The checkout date is read like every other field. Choosing which rows belong
					' to a date range happens when the rows are loaded, not in this getter.
					Return CType(Me(tableOrdersDetails.OrderCheckoutDateColumn), Date)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Date)
				Me(tableOrdersDetails.OrderCheckoutDateColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderCheckoutDateNull() As Boolean
			Return IsNull(tableOrdersDetails.OrderCheckoutDateColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderCheckoutDateNull()
			Me(tableOrdersDetails.OrderCheckoutDateColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property CompanyID() As Integer
			Get
				Try
					Return CType(Me(tableOrdersDetails.CompanyIDColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Integer)
				Me(tableOrdersDetails.CompanyIDColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsCompanyIDNull() As Boolean
			Return IsNull(tableOrdersDetails.CompanyIDColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetCompanyIDNull()
			Me(tableOrdersDetails.CompanyIDColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property CompanyName() As String
			Get
				Try
					Return CType(Me(tableOrdersDetails.CompanyNameColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrdersDetails.CompanyNameColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsCompanyNameNull() As Boolean
			Return IsNull(tableOrdersDetails.CompanyNameColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetCompanyNameNull()
			Me(tableOrdersDetails.CompanyNameColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property CompanyCode() As String
			Get
				Try
					Return CType(Me(tableOrdersDetails.CompanyCodeColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value CompanyCode because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrdersDetails.CompanyCodeColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsCompanyCodeNull() As Boolean
			Return IsNull(tableOrdersDetails.CompanyCodeColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetCompanyCodeNull()
			Me(tableOrdersDetails.CompanyCodeColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property ProductGroupID() As Integer
			Get
				Try
					Return CType(Me(tableOrdersDetails.ProductGroupIDColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductGroupID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Integer)
				Me(tableOrdersDetails.ProductGroupIDColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsProductGroupIDNull() As Boolean
			Return IsNull(tableOrdersDetails.ProductGroupIDColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetProductGroupIDNull()
			Me(tableOrdersDetails.ProductGroupIDColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property ProductGroupDescription() As String
			Get
				Try
					Return CType(Me(tableOrdersDetails.ProductGroupDescriptionColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductGroupDescription because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrdersDetails.ProductGroupDescriptionColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsProductGroupDescriptionNull() As Boolean
			Return IsNull(tableOrdersDetails.ProductGroupDescriptionColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetProductGroupDescriptionNull()
			Me(tableOrdersDetails.ProductGroupDescriptionColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property CompanyTruckRunNo() As Integer
			Get
				Try
					Return CType(Me(tableOrdersDetails.CompanyTruckRunNoColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Integer)
				Me(tableOrdersDetails.CompanyTruckRunNoColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsCompanyTruckRunNoNull() As Boolean
			Return IsNull(tableOrdersDetails.CompanyTruckRunNoColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetCompanyTruckRunNoNull()
			Me(tableOrdersDetails.CompanyTruckRunNoColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property SpecieDescription() As String
			Get
				Try
					Return CType(Me(tableOrdersDetails.SpecieDescriptionColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value SpecieDescription because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrdersDetails.SpecieDescriptionColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsSpecieDescriptionNull() As Boolean
			Return IsNull(tableOrdersDetails.SpecieDescriptionColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetSpecieDescriptionNull()
			Me(tableOrdersDetails.SpecieDescriptionColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property ProductPLUCode() As String
			Get
				Try
					' The value read here can never exceed the MaxLength of 16 that InitClass sets
					' on this column, because longer values are rejected on assignment.
					Return CType(Me(tableOrdersDetails.ProductPLUCodeColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrdersDetails.ProductPLUCodeColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsProductPLUCodeNull() As Boolean
			Return IsNull(tableOrdersDetails.ProductPLUCodeColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetProductPLUCodeNull()
			Me(tableOrdersDetails.ProductPLUCodeColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property ProductDescription() As String
			Get
				Try
					Return CType(Me(tableOrdersDetails.ProductDescriptionColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrdersDetails.ProductDescriptionColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsProductDescriptionNull() As Boolean
			Return IsNull(tableOrdersDetails.ProductDescriptionColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetProductDescriptionNull()
			Me(tableOrdersDetails.ProductDescriptionColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property ItemTotalPrice() As Decimal
			Get
				Try
					' Returns the stored total as it is. This getter does no arithmetic with
					' weight or quantity.
					Return CType(Me(tableOrdersDetails.ItemTotalPriceColumn), Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ItemTotalPrice because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Decimal)
				Me(tableOrdersDetails.ItemTotalPriceColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsItemTotalPriceNull() As Boolean
			Return IsNull(tableOrdersDetails.ItemTotalPriceColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetItemTotalPriceNull()
			Me(tableOrdersDetails.ItemTotalPriceColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderItemWeight() As Decimal
			Get
				Try
					' Weight and quantity are separate nullable Decimal fields, so a row can hold
					' one without the other. Test each with its own IsXNull method.
					Return CType(Me(tableOrdersDetails.OrderItemWeightColumn), Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Decimal)
				Me(tableOrdersDetails.OrderItemWeightColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderItemWeightNull() As Boolean
			Return IsNull(tableOrdersDetails.OrderItemWeightColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderItemWeightNull()
			Me(tableOrdersDetails.OrderItemWeightColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderItemQuantity() As Decimal
			Get
				Try
					Return CType(Me(tableOrdersDetails.OrderItemQuantityColumn), Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderItemQuantity because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Decimal)
				Me(tableOrdersDetails.OrderItemQuantityColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderItemQuantityNull() As Boolean
			Return IsNull(tableOrdersDetails.OrderItemQuantityColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderItemQuantityNull()
			Me(tableOrdersDetails.OrderItemQuantityColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property ProductWeightBased() As Boolean
			Get
				Try
					' CType of DBNull to Boolean throws too, so a row whose flag was never set
					' does not read as False.
					Return CType(Me(tableOrdersDetails.ProductWeightBasedColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductWeightBased because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Boolean)
				Me(tableOrdersDetails.ProductWeightBasedColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsProductWeightBasedNull() As Boolean
			Return IsNull(tableOrdersDetails.ProductWeightBasedColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetProductWeightBasedNull()
			Me(tableOrdersDetails.ProductWeightBasedColumn) = System.Convert.DBNull
		End Sub
	End Class 'OrdersDetailsRow
#End Region
#Region "OrdersDetailsRowChangeEvent"
	'-----------------------------------------------------------------------
	Public Class OrdersDetailsRowChangeEvent
		Inherits EventArgs
		''' <summary>
		''' Row and action are set once in the constructor and exposed read-only, so handlers cannot
		''' swap the row the event refers to.
		''' </summary>
		Private eventRow As OrdersDetailsRow
		Private eventAction As DataRowAction
		'-----------------------------------------------------------------------
		Public Sub New(ByVal row As OrdersDetailsRow, ByVal action As DataRowAction)
			MyBase.New()
			Me.eventRow = row
			' Action is the DataRowAction the base table reported. For example, it is Add when
			' AddOrdersDetailsRow inserts a row and Change when a setter alters a field.
			Me.eventAction = action
		End Sub
		'-----------------------------------------------------------------------
		Public ReadOnly Property Row() As OrdersDetailsRow
			Get
				Return Me.eventRow
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property Action() As DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class 'OrdersDetailsRowChangeEvent
	''' <summary>
	''' Handler signature shared by all four typed table events; the sender is the
	''' OrdersDetailsDataTable that raised the event.
	''' </summary>
	Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)
#End Region
End Class 'AccountingExportGroupProductDataSet
#End Region
