''' <summary>
''' A typed DataSet holding one table, OrdersDetails, whose rows are flat records of order,
''' employee, company, product and order-item fields. The outer class creates or restores that
''' table, the nested table class defines its eighteen columns, keeps one field per column and
''' re-raises row events in typed form, and the nested row class reads and writes each column
''' through those fields. Each path that takes its tables from another source (XML read, binary
''' deserialization, Clone) ends by calling InitVars, so the cached table and column fields point at
''' the live objects. Rows must come from the table, because NewRowFromBuilder makes every row an
''' OrdersDetailsRow and the casts in the indexer, events and accessors depend on that.
''' </summary>
<Serializable()>  _
Public Class OrderZeroProductsDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached reference to the OrdersDetails table, set directly by InitClass or looked up again by
    ''' InitVars. After a load whose data has no table by that name it becomes Nothing, and the
    ''' OrdersDetails property then returns Nothing.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

	''' <summary>
	''' Content visibility tells the designer to serialize the table's contents rather than assign
	''' the property, which has no setter.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	 Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
		Get
			Return Me.tableOrdersDetails
		End Get
	End Property

	''' <summary>
	''' Builds the default empty schema: the OrdersDetails table with all of its columns, ready to
	''' receive rows.
	''' </summary>
	Public Sub New()
		Me.InitClass()
	End Sub

	''' <summary>
	''' Returns the schema in object form by writing this DataSet's XSD to an in-memory stream and
	''' parsing it back with XmlSchema.Read; the base class calls it when XML serialization needs
	''' the schema.
	''' </summary>
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		Dim stream As New System.IO.MemoryStream
		Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
		' Rewinds to the start; without this the reader would begin at the end of what was just
		' written and find no schema to read.
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
	End Function

	''' <summary>
	''' Replaces the whole content of this DataSet from XML. It parses into a plain DataSet first,
	''' then copies over the table shell, the DataSet-level settings and finally columns and rows,
	''' because the typed table built here starts with no columns of its own.
	''' </summary>
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
		' Reset drops every existing table and relation, so tableOrdersDetails and the column
		' fields are stale until InitVars runs at the end.
		Me.Reset()
		Dim ds As New System.Data.DataSet()
		ds.ReadXml(reader)
		' Only a table named exactly OrdersDetails becomes the typed table. For example, XML whose
		' table is named Orders produces no typed table, although the Merge below still brings
		' that table in as a plain DataTable.
		If Not (ds.Tables("OrdersDetails") Is Nothing) Then
			' The copy constructor takes only the name and table-level settings, not columns; the
			' columns arrive through the Merge below.
			Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
		End If
		' These DataSet-level settings are copied one by one because Merge moves tables, columns
		' and rows but leaves the target's own properties as they were.
		Me.DataSetName = ds.DataSetName
		Me.Prefix = ds.Prefix
		Me.Namespace = ds.Namespace
		Me.Locale = ds.Locale
		Me.CaseSensitive = ds.CaseSensitive
		Me.EnforceConstraints = ds.EnforceConstraints
		' preserveChanges False lets incoming values win, and MissingSchemaAction.Add creates
		' every column and table this DataSet lacks, which is how the empty typed table receives
		' the source's columns and then its rows.
		Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
		' Rebinds the table field and, through the table's InitVars, each column field to the
		' columns just merged in; a column absent from the XML leaves its field Nothing.
		Me.InitVars()
	End Sub

	''' <summary>
	''' Binary-deserialization constructor. It rebuilds the schema from the XSD text stored under
	''' XmlSchema and only then lets the base class load the rows, since the data needs its tables
	''' and columns to exist first.
	''' </summary>
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		' GetValue throws if there is no XmlSchema entry at all, so the Nothing test below only
		' covers an entry stored with a null value.
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
		If (Not (strSchema) Is Nothing) Then
			Dim ds As New System.Data.DataSet()
			' ReadXmlSchema builds tables and columns but no rows, so ds here carries structure
			' only.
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
			' Because ds holds no rows, this merge only adds the saved columns to the empty typed
			' table and any other saved tables to this DataSet.
			Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
			Me.InitVars()
		Else
			' With no saved schema, the default table and columns from InitClass are used instead.
			Me.InitClass()
		End If
		' Loads the serialized row data into whichever tables the branch above created; calling it
		' before the schema exists would leave the rows nowhere to go.
		Me.GetSerializationData(info, context)
	End Sub

	''' <summary>
	''' Creates the default schema and the typed table, then records descriptive strings in
	''' ExtendedProperties. It assumes an empty DataSet: a second table named OrdersDetails or a
	''' repeated ExtendedProperties key would throw.
	''' </summary>
	Private Sub InitClass()
		Me.DataSetName = "OrderZeroProductsDataSet"
		Me.Namespace = "http://www.tempuri.org/OrderZeroProducts"
		' The field is assigned here directly, so this path needs no InitVars call afterwards.
		Me.tableOrdersDetails = New OrdersDetailsDataTable()
		Me.Tables.Add(Me.tableOrdersDetails)
		' These entries are plain key and value strings stored with the DataSet; nothing in this
		' class reads them back, and they do not change how data is stored or checked.
		Me.ExtendedProperties.Add("DataAdapterName", "OrderZeroProductsDataAdapter")
		Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2094")
		Me.ExtendedProperties.Add("DataSetName", "OrderZeroProductsDataSet")
		Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrderZeroProductsDataAdapter")
		Me.ExtendedProperties.Add("ObjectName", "OrderZeroProducts")
		Me.ExtendedProperties.Add("ObjectDescription", "OrderZeroProducts")
		Me.ExtendedProperties.Add("ObjectType", "DataProvider")
		Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
		Me.ExtendedProperties.Add("NameSpace", "RALBETO")
		Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
		Me.ExtendedProperties.Add("CachePriority", "Medium")
	End Sub

	''' <summary>
	''' Copies the structure without the rows. The base Clone builds the copy's tables from this
	''' one, so InitVars must rebind the copy's field; otherwise OrdersDetails on the copy could
	''' hand back a table the copy does not hold.
	''' </summary>
	Public Overrides Function Clone() As System.Data.DataSet
		' The cast succeeds because the base Clone creates an instance of the runtime type, here
		' OrderZeroProductsDataSet.
		Dim cln As OrderZeroProductsDataSet = CType(MyBase.Clone, OrderZeroProductsDataSet)
		cln.InitVars()
		Return cln
	End Function

	''' <summary>
	''' Finds the OrdersDetails table by name and refreshes its column fields. The CType throws
	''' InvalidCastException if a table by that name exists but is a plain DataTable rather than the
	''' typed one.
	''' </summary>
	Friend Sub InitVars()
		Me.tableOrdersDetails = CType(Me.Tables("OrdersDetails"), OrdersDetailsDataTable)
		If (Not (Me.tableOrdersDetails) Is Nothing) Then
			' The table's own InitVars binds every column field, so this one call refreshes
			' everything the row accessors depend on.
			Me.tableOrdersDetails.InitVars()
		End If
	End Sub

	''' <summary>
	''' Returning False here and in ShouldSerializeRelations keeps the designer from writing the
	''' Tables and Relations collections out as code.
	''' </summary>
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return False
	End Function

	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return False
	End Function

	Private Function ShouldSerializeOrdersDetails() As Boolean
		Return False
	End Function

	''' <summary>
	''' Signature shared by the four typed row events: the sender is the table and the argument
	''' carries the typed row plus its DataRowAction.
	''' </summary>
	Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

    ''' <summary>
    ''' The typed table: it defines the columns, caches one field per column for the row accessors,
    ''' creates OrdersDetailsRow instances and re-raises base row events in typed form. Implementing
    ''' IEnumerable lets callers use For Each on the table directly, yielding the same objects as
    ''' Rows.
    ''' </summary>
    <Serializable()>  _
    Public Class OrdersDetailsDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' One field per column, set by InitClass when the columns are created or by InitVars when
        ''' they are looked up after a load or clone. The row properties reach their columns only
        ''' through these, so a stale or Nothing field breaks every accessor for that column.
        ''' </summary>
        Private columnOrderID As DataColumn

        Private columnOrderAccountID As DataColumn

        Private columnOrderNo As DataColumn

        Private columnOrderedDate As DataColumn

        Private columnOrderCheckoutDate As DataColumn

        Private columnEmployeeFirstName As DataColumn

        Private columnEmployeeLastName As DataColumn

        Private columnCompanyID As DataColumn

        Private columnCompanyName As DataColumn

        Private columnCompanyTel As DataColumn

        Private columnProductID As DataColumn

        Private columnProductPLUCode As DataColumn

        Private columnProductDescription As DataColumn

        Private columnItemQuantity As DataColumn

        Private columnOrderItemType As DataColumn

        Private columnOrderItemNote As DataColumn

        Private columnOrderItemWeight As DataColumn

        Private columnOrderItemQuantity As DataColumn

		''' <summary>
		''' Used by the DataSet's InitClass; the name OrdersDetails given here is the key the
		''' DataSet later uses to find this table again.
		''' </summary>
		Friend Sub New()
			MyBase.New("OrdersDetails")
			Me.InitClass()
		End Sub

		''' <summary>
		''' Restores a standalone table: the base constructor rebuilds columns and rows from info,
		''' and InitVars then binds the fields to those restored columns.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		''' <summary>
		''' Copy constructor used when loading from XML or a saved schema. It copies the name and
		''' table-level settings but no columns or rows, and it needs table to belong to a DataSet
		''' because it reads table.DataSet.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New(table.TableName)
			' Each setting is copied only where the source table differs from its DataSet, so a
			' table that simply inherited its DataSet's value keeps inheriting from the DataSet it
			' joins. For example, a source table with CaseSensitive False inside a DataSet that is
			' also False is left unset here and later follows this DataSet's setting.
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			' Locales are compared by their names, so two culture objects for the same culture
			' count as equal and nothing is copied.
			If table.Locale.ToString <> table.DataSet.Locale.ToString Then
				Me.Locale = table.Locale
			End If
			If table.Namespace <> table.DataSet.Namespace Then
				Me.Namespace = table.Namespace
			End If
			' Prefix, MinimumCapacity and DisplayExpression are copied every time, whatever the
			' DataSet holds.
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
			Me.DisplayExpression = table.DisplayExpression
		End Sub

        ''' <summary>
        ''' Same as Rows.Count, so it includes rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

		''' <summary>
		''' Each column property returns the cached field rather than looking the column up by name,
		''' so it reflects whatever InitClass or the last InitVars bound.
		''' </summary>
		Public ReadOnly Property OrderIDColumn() As DataColumn
			Get
				Return Me.columnOrderID
			End Get
		End Property

		Public ReadOnly Property OrderAccountIDColumn() As DataColumn
			Get
				Return Me.columnOrderAccountID
			End Get
		End Property

		Public ReadOnly Property OrderNoColumn() As DataColumn
			Get
				Return Me.columnOrderNo
			End Get
		End Property

		Public ReadOnly Property OrderedDateColumn() As DataColumn
			Get
				Return Me.columnOrderedDate
			End Get
		End Property

		Public ReadOnly Property OrderCheckoutDateColumn() As DataColumn
			Get
				Return Me.columnOrderCheckoutDate
			End Get
		End Property

		Public ReadOnly Property EmployeeFirstNameColumn() As DataColumn
			Get
				Return Me.columnEmployeeFirstName
			End Get
		End Property

		Public ReadOnly Property EmployeeLastNameColumn() As DataColumn
			Get
				Return Me.columnEmployeeLastName
			End Get
		End Property

		Public ReadOnly Property CompanyIDColumn() As DataColumn
			Get
				Return Me.columnCompanyID
			End Get
		End Property

		Public ReadOnly Property CompanyNameColumn() As DataColumn
			Get
				Return Me.columnCompanyName
			End Get
		End Property

		Public ReadOnly Property CompanyTelColumn() As DataColumn
			Get
				Return Me.columnCompanyTel
			End Get
		End Property

		Public ReadOnly Property ProductIDColumn() As DataColumn
			Get
				Return Me.columnProductID
			End Get
		End Property

		Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
			Get
				Return Me.columnProductPLUCode
			End Get
		End Property

		Public ReadOnly Property ProductDescriptionColumn() As DataColumn
			Get
				Return Me.columnProductDescription
			End Get
		End Property

		Public ReadOnly Property ItemQuantityColumn() As DataColumn
			Get
				Return Me.columnItemQuantity
			End Get
		End Property

		Public ReadOnly Property OrderItemTypeColumn() As DataColumn
			Get
				Return Me.columnOrderItemType
			End Get
		End Property

		Public ReadOnly Property OrderItemNoteColumn() As DataColumn
			Get
				Return Me.columnOrderItemNote
			End Get
		End Property

		Public ReadOnly Property OrderItemWeightColumn() As DataColumn
			Get
				Return Me.columnOrderItemWeight
			End Get
		End Property

		Public ReadOnly Property OrderItemQuantityColumn() As DataColumn
			Get
				Return Me.columnOrderItemQuantity
			End Get
		End Property

		''' <summary>
		''' Zero-based position in Rows; an index outside 0 to Count - 1 throws from the Rows
		''' indexer, and the cast holds because NewRowFromBuilder makes each row an
		''' OrdersDetailsRow.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
			Get
				Return CType(Me.Rows(index), OrdersDetailsRow)
			End Get
		End Property

		''' <summary>
		''' Typed counterparts of the base RowChanged, RowChanging, RowDeleted and RowDeleting
		''' events, raised by the overrides below right after the base events.
		''' </summary>
		Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler

		Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler

		Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler

		Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

		''' <summary>
		''' The row must be new and detached, made by NewOrdersDetailsRow on this table; adding a
		''' row that already belongs to this or another table throws.
		''' </summary>
		Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
			Me.Rows.Add(row)
		End Sub

        ''' <summary>
        ''' Builds and adds a row in one call. Dates, integers and decimals are value types and
        ''' cannot be passed as null here, so a missing value needs the matching SetXNull call after
        ''' the row is added.
        ''' </summary>
        Public Overloads Function AddOrdersDetailsRow(ByVal orderID As Integer, ByVal orderAccountID As String, ByVal orderNo As String, ByVal orderedDate As Date, ByVal orderCheckoutDate As Date, ByVal employeeFirstName As String, ByVal employeeLastName As String, ByVal companyID As Integer, ByVal companyName As String, ByVal companyTel As String, ByVal productID As Integer, ByVal productPLUCode As String, ByVal productDescription As String, ByVal itemQuantity As Decimal, ByVal orderItemType As String, ByVal orderItemNote As String, ByVal orderItemWeight As Decimal, ByVal orderItemQuantity As Decimal) As OrdersDetailsRow
            ' NewRow goes through NewRowFromBuilder, so this cast to OrdersDetailsRow always
            ' succeeds.
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
            ' Array positions must match the order columns are added in InitClass: index 0 goes to
            ' OrderID and index 13 to ItemQuantity. A Nothing string stores the column default,
            ' DBNull, and a string over MaxLength, such as a 25-character orderNo against the
            ' limit of 24, throws before the row is added.
            rowOrdersDetailsRow.ItemArray = New Object() {orderID, orderAccountID, orderNo, orderedDate, orderCheckoutDate, employeeFirstName, employeeLastName, companyID, companyName, companyTel, productID, productPLUCode, productDescription, itemQuantity, orderItemType, orderItemNote, orderItemWeight, orderItemQuantity}
            ' Adding raises the changing and changed events with action Add, both base and typed.
            Me.Rows.Add(rowOrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' Enumerates Rows in order, so rows deleted but not yet accepted are included and reading
        ''' their values throws; items come back as Object and need a cast to OrdersDetailsRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

		''' <summary>
		''' The base Clone copies the columns but no rows; InitVars then rebinds the column fields
		''' to the columns the clone actually holds, so its rows never read through another table's
		''' columns.
		''' </summary>
		Public Overrides Function Clone() As System.Data.DataTable
			Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' Looks each column up by name; a name not present returns Nothing rather than throwing,
		''' so after a load from other XML some fields can be Nothing.
		''' </summary>
		Friend Sub InitVars()
			' These names must match the ones given in InitClass exactly; renaming a column in one
			' place only leaves that field Nothing after any clone or load.
			Me.columnOrderID = MyBase.Columns("OrderID")
			Me.columnOrderAccountID = MyBase.Columns("OrderAccountID")
			Me.columnOrderNo = MyBase.Columns("OrderNo")
			Me.columnOrderedDate = MyBase.Columns("OrderedDate")
			Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
			Me.columnEmployeeFirstName = MyBase.Columns("EmployeeFirstName")
			Me.columnEmployeeLastName = MyBase.Columns("EmployeeLastName")
			Me.columnCompanyID = MyBase.Columns("CompanyID")
			Me.columnCompanyName = MyBase.Columns("CompanyName")
			Me.columnCompanyTel = MyBase.Columns("CompanyTel")
			Me.columnProductID = MyBase.Columns("ProductID")
			Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
			Me.columnProductDescription = MyBase.Columns("ProductDescription")
			Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
			Me.columnOrderItemType = MyBase.Columns("OrderItemType")
			Me.columnOrderItemNote = MyBase.Columns("OrderItemNote")
			Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
			Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
		End Sub

		''' <summary>
		''' Creates the eighteen columns in a fixed order and adds each to the table. That order is
		''' what the ItemArray in AddOrdersDetailsRow relies on, so inserting or moving a column
		''' means changing both.
		''' </summary>
		Public Sub InitClass()
			' Every column here maps as an XML element, has no expression and uses DBNull as its
			' default, so a fresh row from NewOrdersDetailsRow holds DBNull in every field until
			' it is set.
			Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element)
			Me.columnOrderID.Caption = "Order ID"
			Me.columnOrderID.DefaultValue = System.Convert.DBNull
			' Only the DataColumn properties set directly, such as MaxLength and DefaultValue, are
			' enforced by the table; these extended-property strings are stored with the column
			' and its schema but are not interpreted by it.
			Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnOrderID.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderID.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnOrderID.ExtendedProperties.Add("Description", "Order ID")
			Me.columnOrderID.ExtendedProperties.Add("Length", "5")
			Me.columnOrderID.ExtendedProperties.Add("Decimals", "0")
			Me.columnOrderID.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnOrderID.ExtendedProperties.Add("DomainType", "AutoIDType")
			Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnOrderID.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderID.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
			' Each Add appends, so a column's position in the table is the order of these Add
			' calls.
			MyBase.Columns.Add(Me.columnOrderID)
			Me.columnOrderAccountID = New DataColumn("OrderAccountID", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnOrderAccountID.Caption = "Order Account ID"
			' MaxLength is checked whenever a value is set: a 51-character account ID throws
			' ArgumentException and the row keeps its old value.
			Me.columnOrderAccountID.MaxLength = 50
			Me.columnOrderAccountID.DefaultValue = System.Convert.DBNull
			Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnOrderAccountID.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderAccountID.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnOrderAccountID.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnOrderAccountID.ExtendedProperties.Add("Description", "Order Account ID")
			Me.columnOrderAccountID.ExtendedProperties.Add("Length", "50")
			Me.columnOrderAccountID.ExtendedProperties.Add("Decimals", "0")
			Me.columnOrderAccountID.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnOrderAccountID.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.InternalName", "OrderAccountID")
			MyBase.Columns.Add(Me.columnOrderAccountID)
			Me.columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnOrderNo.Caption = "Order No"
			Me.columnOrderNo.MaxLength = 24
			Me.columnOrderNo.DefaultValue = System.Convert.DBNull
			Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnOrderNo.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderNo.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnOrderNo.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnOrderNo.ExtendedProperties.Add("Description", "Order No")
			Me.columnOrderNo.ExtendedProperties.Add("Length", "24")
			Me.columnOrderNo.ExtendedProperties.Add("Decimals", "0")
			Me.columnOrderNo.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnOrderNo.ExtendedProperties.Add("DomainType", "OrderNoType")
			Me.columnOrderNo.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnOrderNo.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderNo.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderNo.ExtendedProperties.Add("Deklarit.InternalName", "OrderNo")
			MyBase.Columns.Add(Me.columnOrderNo)
			Me.columnOrderedDate = New DataColumn("OrderedDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
			Me.columnOrderedDate.Caption = "Ordered Date"
			Me.columnOrderedDate.DefaultValue = System.Convert.DBNull
			Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnOrderedDate.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderedDate.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnOrderedDate.ExtendedProperties.Add("DeklaritType", "dtime")
			Me.columnOrderedDate.ExtendedProperties.Add("Description", "Ordered Date")
			Me.columnOrderedDate.ExtendedProperties.Add("Length", "7")
			Me.columnOrderedDate.ExtendedProperties.Add("Decimals", "5")
			Me.columnOrderedDate.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnOrderedDate.ExtendedProperties.Add("DomainType", "DateType")
			Me.columnOrderedDate.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnOrderedDate.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderedDate")
			MyBase.Columns.Add(Me.columnOrderedDate)
			Me.columnOrderCheckoutDate = New DataColumn("OrderCheckoutDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
			Me.columnOrderCheckoutDate.Caption = "Order Checkout Date"
			Me.columnOrderCheckoutDate.DefaultValue = System.Convert.DBNull
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("DeklaritType", "dtime")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("Description", "Order Checkout Date")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("Length", "7")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("Decimals", "5")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("DomainType", "DateType")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderCheckoutDate")
			MyBase.Columns.Add(Me.columnOrderCheckoutDate)
			Me.columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnEmployeeFirstName.Caption = "Employee First Name"
			Me.columnEmployeeFirstName.MaxLength = 50
			Me.columnEmployeeFirstName.DefaultValue = System.Convert.DBNull
			Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("IsKey", "false")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("Description", "Employee First Name")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("Length", "50")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("Decimals", "0")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("DomainType", "NameType")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("IsInReader", "true")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeFirstName")
			MyBase.Columns.Add(Me.columnEmployeeFirstName)
			Me.columnEmployeeLastName = New DataColumn("EmployeeLastName", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnEmployeeLastName.Caption = "Employee Last Name"
			Me.columnEmployeeLastName.MaxLength = 50
			Me.columnEmployeeLastName.DefaultValue = System.Convert.DBNull
			Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnEmployeeLastName.ExtendedProperties.Add("IsKey", "false")
			Me.columnEmployeeLastName.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnEmployeeLastName.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnEmployeeLastName.ExtendedProperties.Add("Description", "Employee Last Name")
			Me.columnEmployeeLastName.ExtendedProperties.Add("Length", "50")
			Me.columnEmployeeLastName.ExtendedProperties.Add("Decimals", "0")
			Me.columnEmployeeLastName.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnEmployeeLastName.ExtendedProperties.Add("DomainType", "NameType")
			Me.columnEmployeeLastName.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnEmployeeLastName.ExtendedProperties.Add("IsInReader", "true")
			Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeLastName")
			MyBase.Columns.Add(Me.columnEmployeeLastName)
			Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", System.Data.MappingType.Element)
			Me.columnCompanyID.Caption = "Company ID"
			Me.columnCompanyID.DefaultValue = System.Convert.DBNull
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnCompanyID.ExtendedProperties.Add("IsKey", "false")
			Me.columnCompanyID.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
			Me.columnCompanyID.ExtendedProperties.Add("Length", "5")
			Me.columnCompanyID.ExtendedProperties.Add("Decimals", "0")
			Me.columnCompanyID.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnCompanyID.ExtendedProperties.Add("DomainType", "AutoIDType")
			Me.columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnCompanyID.ExtendedProperties.Add("IsInReader", "true")
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
			MyBase.Columns.Add(Me.columnCompanyID)
			Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnCompanyName.Caption = "Company Name"
			Me.columnCompanyName.MaxLength = 50
			Me.columnCompanyName.DefaultValue = System.Convert.DBNull
			Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnCompanyName.ExtendedProperties.Add("IsKey", "false")
			Me.columnCompanyName.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnCompanyName.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnCompanyName.ExtendedProperties.Add("Description", "Company Name")
			Me.columnCompanyName.ExtendedProperties.Add("Length", "50")
			Me.columnCompanyName.ExtendedProperties.Add("Decimals", "0")
			Me.columnCompanyName.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnCompanyName.ExtendedProperties.Add("IsInReader", "true")
			Me.columnCompanyName.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnCompanyName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyName")
			MyBase.Columns.Add(Me.columnCompanyName)
			Me.columnCompanyTel = New DataColumn("CompanyTel", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnCompanyTel.Caption = "Company Phone"
			Me.columnCompanyTel.MaxLength = 50
			Me.columnCompanyTel.DefaultValue = System.Convert.DBNull
			Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnCompanyTel.ExtendedProperties.Add("IsKey", "false")
			Me.columnCompanyTel.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnCompanyTel.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnCompanyTel.ExtendedProperties.Add("Description", "Company Phone")
			Me.columnCompanyTel.ExtendedProperties.Add("Length", "50")
			Me.columnCompanyTel.ExtendedProperties.Add("Decimals", "0")
			Me.columnCompanyTel.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnCompanyTel.ExtendedProperties.Add("IsInReader", "true")
			Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTel")
			MyBase.Columns.Add(Me.columnCompanyTel)
			Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", System.Data.MappingType.Element)
			Me.columnProductID.Caption = "Product ID"
			Me.columnProductID.DefaultValue = System.Convert.DBNull
			Me.columnProductID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnProductID.ExtendedProperties.Add("IsKey", "false")
			Me.columnProductID.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnProductID.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnProductID.ExtendedProperties.Add("Description", "Product ID")
			Me.columnProductID.ExtendedProperties.Add("Length", "5")
			Me.columnProductID.ExtendedProperties.Add("Decimals", "0")
			Me.columnProductID.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnProductID.ExtendedProperties.Add("DomainType", "AutoIDType")
			Me.columnProductID.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnProductID.ExtendedProperties.Add("IsInReader", "true")
			Me.columnProductID.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnProductID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnProductID.ExtendedProperties.Add("Deklarit.InternalName", "ProductID")
			MyBase.Columns.Add(Me.columnProductID)
			Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnProductPLUCode.Caption = "Product PLU Code"
			' PLU codes are limited to 16 characters by this MaxLength; longer values throw when
			' set.
			Me.columnProductPLUCode.MaxLength = 16
			Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnProductPLUCode.ExtendedProperties.Add("IsKey", "false")
			Me.columnProductPLUCode.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnProductPLUCode.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnProductPLUCode.ExtendedProperties.Add("Description", "Product PLU Code")
			Me.columnProductPLUCode.ExtendedProperties.Add("Length", "16")
			Me.columnProductPLUCode.ExtendedProperties.Add("Decimals", "0")
			Me.columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnProductPLUCode.ExtendedProperties.Add("IsInReader", "true")
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
			MyBase.Columns.Add(Me.columnProductPLUCode)
			' No MaxLength is set for ProductDescription, so the table accepts strings of any
			' length in this column.
			Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnProductDescription.Caption = "Product Description"
			Me.columnProductDescription.DefaultValue = System.Convert.DBNull
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnProductDescription.ExtendedProperties.Add("IsKey", "false")
			Me.columnProductDescription.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnProductDescription.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnProductDescription.ExtendedProperties.Add("Description", "Product Description")
			Me.columnProductDescription.ExtendedProperties.Add("Length", "500")
			Me.columnProductDescription.ExtendedProperties.Add("Decimals", "0")
			Me.columnProductDescription.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnProductDescription.ExtendedProperties.Add("DomainType", "NoteType")
			Me.columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnProductDescription.ExtendedProperties.Add("IsInReader", "true")
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
			MyBase.Columns.Add(Me.columnProductDescription)
			' Held as Decimal, so fractional quantities such as 2.5 are stored exactly rather than
			' rounded.
			Me.columnItemQuantity = New DataColumn("ItemQuantity", GetType(System.Decimal), "", System.Data.MappingType.Element)
			Me.columnItemQuantity.Caption = "Item Quantity"
			Me.columnItemQuantity.DefaultValue = System.Convert.DBNull
			Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnItemQuantity.ExtendedProperties.Add("IsKey", "false")
			Me.columnItemQuantity.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnItemQuantity.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnItemQuantity.ExtendedProperties.Add("Description", "Item Quantity")
			Me.columnItemQuantity.ExtendedProperties.Add("Length", "5")
			Me.columnItemQuantity.ExtendedProperties.Add("Decimals", "2")
			Me.columnItemQuantity.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnItemQuantity.ExtendedProperties.Add("IsInReader", "true")
			Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "ItemQuantity")
			MyBase.Columns.Add(Me.columnItemQuantity)
			Me.columnOrderItemType = New DataColumn("OrderItemType", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnOrderItemType.Caption = "Order Item Type"
			Me.columnOrderItemType.MaxLength = 50
			Me.columnOrderItemType.DefaultValue = System.Convert.DBNull
			Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnOrderItemType.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderItemType.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnOrderItemType.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnOrderItemType.ExtendedProperties.Add("Description", "Order Item Type")
			Me.columnOrderItemType.ExtendedProperties.Add("Length", "50")
			Me.columnOrderItemType.ExtendedProperties.Add("Decimals", "0")
			Me.columnOrderItemType.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnOrderItemType.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemType")
			MyBase.Columns.Add(Me.columnOrderItemType)
			' Like ProductDescription, OrderItemNote sets no MaxLength, so its length is not
			' limited by the table.
			Me.columnOrderItemNote = New DataColumn("OrderItemNote", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnOrderItemNote.Caption = "Order Item Note"
			Me.columnOrderItemNote.DefaultValue = System.Convert.DBNull
			Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnOrderItemNote.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderItemNote.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnOrderItemNote.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnOrderItemNote.ExtendedProperties.Add("Description", "Order Item Note")
			Me.columnOrderItemNote.ExtendedProperties.Add("Length", "2000")
			Me.columnOrderItemNote.ExtendedProperties.Add("Decimals", "0")
			Me.columnOrderItemNote.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnOrderItemNote.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemNote")
			MyBase.Columns.Add(Me.columnOrderItemNote)
			Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(System.Decimal), "", System.Data.MappingType.Element)
			Me.columnOrderItemWeight.Caption = "Order Item Weight"
			Me.columnOrderItemWeight.DefaultValue = System.Convert.DBNull
			Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnOrderItemWeight.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderItemWeight.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnOrderItemWeight.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnOrderItemWeight.ExtendedProperties.Add("Description", "Order Item Weight")
			Me.columnOrderItemWeight.ExtendedProperties.Add("Length", "5")
			Me.columnOrderItemWeight.ExtendedProperties.Add("Decimals", "2")
			Me.columnOrderItemWeight.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnOrderItemWeight.ExtendedProperties.Add("DomainType", "WeightType")
			Me.columnOrderItemWeight.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnOrderItemWeight.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemWeight")
			MyBase.Columns.Add(Me.columnOrderItemWeight)
			Me.columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType(System.Decimal), "", System.Data.MappingType.Element)
			Me.columnOrderItemQuantity.Caption = "Order Item Quantity"
			Me.columnOrderItemQuantity.DefaultValue = System.Convert.DBNull
			Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("Description", "Order Item Quantity")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("Length", "5")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("Decimals", "2")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemQuantity")
			MyBase.Columns.Add(Me.columnOrderItemQuantity)
			' Table-level metadata strings, stored alongside the column entries and likewise not
			' interpreted by the table.
			Me.ExtendedProperties.Add("ParentLvl", "")
			Me.ExtendedProperties.Add("Description", "OrdersDetails")
		End Sub

		''' <summary>
		''' Creates a detached row with every field DBNull; it is not part of Rows until passed to
		''' AddOrdersDetailsRow.
		''' </summary>
		Public Function NewOrdersDetailsRow() As OrdersDetailsRow
			Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
			Return rowOrdersDetailsRow
		End Function

		''' <summary>
		''' The base table calls this each time it creates a row, including rows loaded by Merge or
		''' ReadXml, which is why every row in this table can be cast to OrdersDetailsRow.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
			Return New OrdersDetailsRow(builder)
		End Function

		''' <summary>
		''' Tells the base table which row type to use when it creates arrays of rows, such as the
		''' results of Select.
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(OrdersDetailsRow)
		End Function

		''' <summary>
		''' Base handlers run first; the typed event then receives the same row and action. The cast
		''' is sound because NewRowFromBuilder makes each row an OrdersDetailsRow.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub

		''' <summary>
		''' Raised before the change is committed; an exception from a base or typed handler
		''' propagates to the code that made the change.
		''' </summary>
		Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub

		''' <summary>
		''' After a delete the row is in Deleted state, so handlers can check e.Row.RowState, but
		''' reading its current values throws.
		''' </summary>
		Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub

		''' <summary>
		''' Raised before the delete, while the row's values can still be read.
		''' </summary>
		Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
		End Sub

		''' <summary>
		''' Rows.Remove deletes and accepts in one step, so the row vanishes from Rows and leaves no
		''' pending delete; the row's own Delete keeps it as a pending deletion instead.
		''' </summary>
		Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
			Me.Rows.Remove(row)
		End Sub

    End Class

    ''' <summary>
    ''' Typed row: each column has a property that converts the stored value, plus IsXNull and
    ''' SetXNull helpers, all going through the column fields of the owning table.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Owning table, captured once at construction; every read and write uses its column
        ''' fields.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

		''' <summary>
		''' Only the table creates rows, through NewRowFromBuilder; Me.Table is already set by the
		''' base constructor, so the cast yields the typed table.
		''' </summary>
		Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
			MyBase.New(rb)
			Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
		End Sub

		''' <summary>
		''' The getter converts the stored object to Integer. DBNull cannot be converted, so the
		''' InvalidCastException is rethrown as StrongTypingException with the original as its inner
		''' exception; the other properties below follow the same pattern, and IsXNull should be
		''' checked first when a value may be missing.
		''' </summary>
		Public Property OrderID() As Integer
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderIDColumn), Integer)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
				End Try
			End Get
			Set
				' Assigning through the row indexer applies the column's type and MaxLength checks
				' and raises the column and row change events.
				Me(Me.tableOrdersDetails.OrderIDColumn) = value
			End Set
		End Property

		''' <summary>
		''' True when the stored value is DBNull; this is the check to make before reading OrderID.
		''' </summary>
		Public Function IsOrderIDNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
		End Function

		''' <summary>
		''' Writing DBNull directly is the only way to clear this value: setting OrderID = Nothing
		''' stores 0, since Nothing converts to the Integer default.
		''' </summary>
		Public Sub SetOrderIDNull()
			Me(Me.tableOrdersDetails.OrderIDColumn) = System.Convert.DBNull
		End Sub

		Public Property OrderAccountID() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderAccountIDColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.OrderAccountIDColumn) = value
			End Set
		End Property

		''' <summary>
		''' For string columns this is how a missing value is told apart from an empty one, since
		''' the getter throws on DBNull rather than returning Nothing.
		''' </summary>
		Public Function IsOrderAccountIDNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderAccountIDColumn)
		End Function

		Public Sub SetOrderAccountIDNull()
			Me(Me.tableOrdersDetails.OrderAccountIDColumn) = System.Convert.DBNull
		End Sub

		Public Property OrderNo() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderNoColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.OrderNoColumn) = value
			End Set
		End Property

		Public Function IsOrderNoNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderNoColumn)
		End Function

		Public Sub SetOrderNoNull()
			Me(Me.tableOrdersDetails.OrderNoColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' A DBNull date throws StrongTypingException rather than returning a default Date, so a
		''' missing date must be detected with IsOrderedDateNull.
		''' </summary>
		Public Property OrderedDate() As Date
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderedDateColumn), Date)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.OrderedDateColumn) = value
			End Set
		End Property

		Public Function IsOrderedDateNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
		End Function

		''' <summary>
		''' Setting OrderedDate = Nothing stores Date.MinValue, 1 January year 1, not DBNull, so
		''' this method is the way to store a missing date.
		''' </summary>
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
			Set
				Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = value
			End Set
		End Property

		Public Function IsOrderCheckoutDateNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderCheckoutDateColumn)
		End Function

		''' <summary>
		''' Same rule as for OrderedDate: this, not assigning Nothing, is what leaves the checkout
		''' date empty.
		''' </summary>
		Public Sub SetOrderCheckoutDateNull()
			Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = System.Convert.DBNull
		End Sub

		Public Property EmployeeFirstName() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.EmployeeFirstNameColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.EmployeeFirstNameColumn) = value
			End Set
		End Property

		Public Function IsEmployeeFirstNameNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.EmployeeFirstNameColumn)
		End Function

		Public Sub SetEmployeeFirstNameNull()
			Me(Me.tableOrdersDetails.EmployeeFirstNameColumn) = System.Convert.DBNull
		End Sub

		Public Property EmployeeLastName() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.EmployeeLastNameColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.EmployeeLastNameColumn) = value
			End Set
		End Property

		Public Function IsEmployeeLastNameNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.EmployeeLastNameColumn)
		End Function

		Public Sub SetEmployeeLastNameNull()
			Me(Me.tableOrdersDetails.EmployeeLastNameColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' CompanyID reads as Integer from an Int32 column; a DBNull value throws rather than
		''' reading as 0.
		''' </summary>
		Public Property CompanyID As Integer
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.CompanyIDColumn), Integer)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.CompanyIDColumn) = value
			End Set
		End Property

		Public Function IsCompanyIDNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.CompanyIDColumn)
		End Function

		''' <summary>
		''' Clears CompanyID to DBNull; assigning Nothing to the property would store 0 instead.
		''' </summary>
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
			Set
				Me(Me.tableOrdersDetails.CompanyNameColumn) = value
			End Set
		End Property

		Public Function IsCompanyNameNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.CompanyNameColumn)
		End Function

		Public Sub SetCompanyNameNull()
			Me(Me.tableOrdersDetails.CompanyNameColumn) = System.Convert.DBNull
		End Sub

		Public Property CompanyTel() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.CompanyTelColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value CompanyTel because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.CompanyTelColumn) = value
			End Set
		End Property

		Public Function IsCompanyTelNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.CompanyTelColumn)
		End Function

		Public Sub SetCompanyTelNull()
			Me(Me.tableOrdersDetails.CompanyTelColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' ProductID follows the Integer pattern of OrderID: DBNull throws and Nothing stores 0.
		''' </summary>
		Public Property ProductID() As Integer
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.ProductIDColumn), Integer)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.ProductIDColumn) = value
			End Set
		End Property

		Public Function IsProductIDNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.ProductIDColumn)
		End Function

		Public Sub SetProductIDNull()
			Me(Me.tableOrdersDetails.ProductIDColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' The setter rejects codes longer than the column's 16-character MaxLength.
		''' </summary>
		Public Property ProductPLUCode() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.ProductPLUCodeColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
				End Try
			End Get
			Set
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
			Set
				Me(Me.tableOrdersDetails.ProductDescriptionColumn) = value
			End Set
		End Property

		Public Function IsProductDescriptionNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
		End Function

		Public Sub SetProductDescriptionNull()
			Me(Me.tableOrdersDetails.ProductDescriptionColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Unboxing keeps the stored Decimal as it is, so a value stored as 2.50 reads back as 2.50
		''' with its scale.
		''' </summary>
		Public Property ItemQuantity As Decimal
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.ItemQuantityColumn), Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value ItemQuantity because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.ItemQuantityColumn) = value
			End Set
		End Property

		Public Function IsItemQuantityNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.ItemQuantityColumn)
		End Function

		''' <summary>
		''' Setting ItemQuantity = Nothing stores 0D, so this is the way to mark the quantity as
		''' missing.
		''' </summary>
		Public Sub SetItemQuantityNull()
			Me(Me.tableOrdersDetails.ItemQuantityColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' The setter rejects values longer than the column's 50-character MaxLength.
		''' </summary>
		Public Property OrderItemType() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderItemTypeColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderItemType because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.OrderItemTypeColumn) = value
			End Set
		End Property

		Public Function IsOrderItemTypeNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderItemTypeColumn)
		End Function

		Public Sub SetOrderItemTypeNull()
			Me(Me.tableOrdersDetails.OrderItemTypeColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' No length limit applies to this column, so any string can be stored; DBNull still throws
		''' on read.
		''' </summary>
		Public Property OrderItemNote() As String
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderItemNoteColumn), String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderItemNote because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.OrderItemNoteColumn) = value
			End Set
		End Property

		Public Function IsOrderItemNoteNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderItemNoteColumn)
		End Function

		Public Sub SetOrderItemNoteNull()
			Me(Me.tableOrdersDetails.OrderItemNoteColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Decimal column, so weights keep their fractional part exactly; DBNull throws
		''' StrongTypingException on read.
		''' </summary>
		Public Property OrderItemWeight As Decimal
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderItemWeightColumn), Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.OrderItemWeightColumn) = value
			End Set
		End Property

		Public Function IsOrderItemWeightNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
		End Function

		Public Sub SetOrderItemWeightNull()
			Me(Me.tableOrdersDetails.OrderItemWeightColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Reads from the OrderItemQuantity column, separate from ItemQuantity; each has its own
		''' value and null state.
		''' </summary>
		Public Property OrderItemQuantity As Decimal
			Get
				Try
					Return CType(Me(Me.tableOrdersDetails.OrderItemQuantityColumn), Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("Cannot get value OrderItemQuantity because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = value
			End Set
		End Property

		Public Function IsOrderItemQuantityNull() As Boolean
			Return Me.IsNull(Me.tableOrdersDetails.OrderItemQuantityColumn)
		End Function

		''' <summary>
		''' Setting OrderItemQuantity = Nothing stores 0D, so this method is the only way to store
		''' DBNull in this column.
		''' </summary>
		Public Sub SetOrderItemQuantityNull()
			Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = System.Convert.DBNull
		End Sub

	End Class

	''' <summary>
	''' Event data for the typed row events: the affected row and the DataRowAction the base event
	''' reported, such as Add, Change or Delete, both fixed at construction.
	''' </summary>
	Public Class OrdersDetailsRowChangeEvent
		Inherits System.EventArgs

		Private eventRow As OrdersDetailsRow

		Private eventAction As System.Data.DataRowAction

		''' <summary>
		''' The table's overrides pass e.Row cast to the typed row and e.Action unchanged; neither
		''' can be changed afterwards.
		''' </summary>
		Public Sub New(ByVal row As OrdersDetailsRow, ByVal action As System.Data.DataRowAction)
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
