''' <summary>
''' Holds order templates and their detail lines in one typed in-memory data set, with details
''' joined to templates by OrderTemplateID. The default constructor runs InitClass, which builds
''' both typed tables, their columns and keys, and the nested relation. The XML-reading and
''' binary-deserialization paths instead add empty typed tables, merge the incoming schema and data
''' into them, and then call InitVars. InitVars points the data set's table fields and each table's
''' column fields at whatever is now in the collections. Clone also calls InitVars, and the typed
''' rows read every value through those column fields, so any path that replaces tables must end
''' with InitVars before rows are touched.
''' </summary>
<Serializable(), _
    System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class OrderTemplatesDataSet
	Inherits DataSet

	''' <summary>
	''' Set by InitClass and rebound by InitVars. It is Nothing when the Tables collection has no
	''' table named "OrderTemplatesDetails", for example after reading XML that lacked it.
	''' </summary>
	Public tableOrderTemplatesDetails As OrderTemplatesDetailsDataTable
	''' <summary>
	''' Parent-table counterpart of the field above, kept in step by InitClass and InitVars in the
	''' same way.
	''' </summary>
	Public tableOrderTemplates As OrderTemplatesDataTable

	''' <summary>
	''' Returns the cached field rather than looking up Tables by name, so it can go stale if the
	''' collection changes without a following InitVars.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property OrderTemplatesDetails() As OrderTemplatesDetailsDataTable
		Get
			Return tableOrderTemplatesDetails
		End Get
	End Property

	''' <summary>
	''' Same caching rule as OrderTemplatesDetails: the field only reflects the collection after
	''' InitClass or InitVars.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property OrderTemplates() As OrderTemplatesDataTable
		Get
			Return tableOrderTemplates
		End Get
	End Property

	''' <summary>
	''' The base constructor leaves the data set empty, and InitClass then adds both typed tables,
	''' their keys and the nested relation.
	''' </summary>
	Public Sub New()
		MyBase.New()
		InitClass()
	End Sub

	''' <summary>
	''' Writes the schema to a MemoryStream and parses it back, so the returned XmlSchema describes
	''' the live tables, columns and relation rather than a stored copy.
	''' </summary>
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		Dim stream As New System.IO.MemoryStream()
		WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
		' The writer leaves the stream positioned at its end, so the stream is rewound before
		' reading or the reader would see no content.
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
	End Function

	''' <summary>
	''' Replaces the whole content of this instance with what the reader supplies. The XML is loaded
	''' into a plain DataSet first, then copied in table by table so the typed classes are kept.
	''' </summary>
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
		' Reset drops the tables and relation that InitClass built in the constructor, so only the
		' incoming schema shapes the result.
		Reset()
		Dim ds As New DataSet
		ds.ReadXml(reader)
		' Typed tables are added under the incoming names before the merge. Merge then finds them
		' by name and fills them with columns and rows instead of adding plain DataTables, which
		' the casts in InitVars would reject.
		If (ds.Tables("OrderTemplatesDetails") IsNot Nothing) Then
			' The table-copying constructor brings over only table-level settings, and the columns
			' arrive with the Merge below.
			Tables.Add(New OrderTemplatesDetailsDataTable(ds.Tables("OrderTemplatesDetails")))
		End If
		If (ds.Tables("OrderTemplates") IsNot Nothing) Then
			Tables.Add(New OrderTemplatesDataTable(ds.Tables("OrderTemplates")))
		End If
		' Naming, locale, case rules and constraint enforcement are copied from the read data, so
		' they override the values InitClass had set.
		Me.DataSetName = ds.DataSetName
		Me.Prefix = ds.Prefix
		Me.Namespace = ds.Namespace
		Me.Locale = ds.Locale
		Me.CaseSensitive = ds.CaseSensitive
		Me.EnforceConstraints = ds.EnforceConstraints
		' With preserveChanges False incoming values win, and MissingSchemaAction.Add lets the
		' merge create any columns the empty typed tables still lack.
		Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
		' Must run after the merge: until then the table and column fields still point at the
		' objects discarded by Reset, or at nothing.
		InitVars()
	End Sub

	''' <summary>
	''' Binary deserialization constructor. When the serialized form carries an "XmlSchema" entry,
	''' the schema is rebuilt from it much as ReadXmlSerializable does, and otherwise the default
	''' schema from InitClass is used.
	''' </summary>
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
		If (strSchema IsNot Nothing) Then
			Dim ds As New DataSet()
			Dim schemaReader As New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema))
			' Setting XmlResolver to Nothing stops the reader from fetching any external resource
			' that the schema text refers to.
			schemaReader.XmlResolver = Nothing
			ds.ReadXmlSchema(schemaReader)
			' As in ReadXmlSerializable, empty typed tables are registered first so the merged
			' schema lands in the typed classes.
			If (ds.Tables("OrderTemplatesDetails") IsNot Nothing) Then
				Tables.Add(New OrderTemplatesDetailsDataTable(ds.Tables("OrderTemplatesDetails")))
			End If
			If (ds.Tables("OrderTemplates") IsNot Nothing) Then
				Tables.Add(New OrderTemplatesDataTable(ds.Tables("OrderTemplates")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
			InitVars()
		Else
			' Without a stored schema the data set falls back to the built-in definition from
			' InitClass.
			InitClass()
		End If
		' Loads the serialized rows into whichever tables the branch above set up. It comes last
		' because the tables must exist before their data can be read.
		Me.GetSerializationData(info, context)
	End Sub

	''' <summary>
	''' Builds the default schema, and is called once per instance: the ExtendedProperties.Add calls
	''' below throw on a duplicate key, so a second call would fail.
	''' </summary>
	Private Sub InitClass()
		Me.DataSetName = "OrderTemplatesDataSet"
		Me.Namespace = "http://www.tempuri.org/OrderTemplates"

		' Both tables must be in the collection before the relation below, which looks its columns
		' up through Tables by name.
		Me.tableOrderTemplatesDetails = New OrderTemplatesDetailsDataTable()
		Tables.Add(Me.tableOrderTemplatesDetails)
		Me.tableOrderTemplates = New OrderTemplatesDataTable()
		Tables.Add(Me.tableOrderTemplates)

		' Relations.Add with column arrays also creates a unique constraint on the parent column
		' and a foreign-key constraint on the detail column. While EnforceConstraints is True, a
		' detail row whose OrderTemplateID has no matching template is refused. By the default
		' rules, deleting a template deletes its details and changing its ID carries the new value
		' into them, so a template renumbered from -1 to 42 moves its details from -1 to 42.
		Relations.Add("OrderTemplates_OrderTemplatesDetails", New DataColumn() {Tables("OrderTemplates").Columns("OrderTemplateID")}, New DataColumn() {Tables("OrderTemplatesDetails").Columns("OrderTemplateID")})
		' Nested makes WriteXml place each template's detail elements inside that template's
		' element instead of as separate top-level lists.
		Relations("OrderTemplates_OrderTemplatesDetails").Nested = True

		' These string entries are descriptive metadata stored with the schema. Nothing in this
		' class reads them back.
		ExtendedProperties.Add("DataAdapterName", "OrderTemplatesDataAdapter")
		ExtendedProperties.Add("Deklarit.PermissionBaseId", "2062")
		ExtendedProperties.Add("DataSetName", "OrderTemplatesDataSet")
		ExtendedProperties.Add("DataAdapterInterfaceName", "IOrderTemplatesDataAdapter")
		ExtendedProperties.Add("ObjectName", "OrderTemplates")
		ExtendedProperties.Add("ObjectDescription", "OrderTemplates")
		ExtendedProperties.Add("ObjectType", "BusinessComponent")
		ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
		ExtendedProperties.Add("NameSpace", "RALBETO")
		ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
		ExtendedProperties.Add("CachePriority", "Medium")
	End Sub

	''' <summary>
	''' MyBase.Clone yields a new OrderTemplatesDataSet with the same schema but no rows. Its typed
	''' fields must be rebound to the cloned tables, which InitVars does.
	''' </summary>
	Public Overrides Function Clone() As System.Data.DataSet
		Dim cln As OrderTemplatesDataSet = CType(MyBase.Clone, OrderTemplatesDataSet)
		cln.InitVars()
		Return cln
	End Function

	''' <summary>
	''' Rebinds each typed field by name, then lets each table rebind its own column fields. A
	''' missing table leaves its field Nothing and skips the nested call, while a same-named table
	''' that is not of the typed class makes the CType throw InvalidCastException.
	''' </summary>
	Friend Sub InitVars()
		Me.tableOrderTemplatesDetails = CType(Tables("OrderTemplatesDetails"), OrderTemplatesDetailsDataTable)
		If (Me.tableOrderTemplatesDetails IsNot Nothing) Then
			Me.tableOrderTemplatesDetails.InitVars()
		End If

		Me.tableOrderTemplates = CType(Tables("OrderTemplates"), OrderTemplatesDataTable)
		If (Me.tableOrderTemplates IsNot Nothing) Then
			Me.tableOrderTemplates.InitVars()
		End If

	End Sub

	''' <summary>
	''' Keeps the designer from persisting the table and relation collections, since InitClass
	''' recreates them at run time.
	''' </summary>
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return False
	End Function

	''' <summary>
	''' Like ShouldSerializeTables, this leaves the relation to InitClass rather than to designer
	''' output.
	''' </summary>
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return False
	End Function

	''' <summary>
	''' Found by the designer through its naming pattern for the OrderTemplatesDetails property, and
	''' returns False so that property is not persisted either.
	''' </summary>
	Private Function ShouldSerializeOrderTemplatesDetails() As Boolean
		Return False
	End Function

	Private Function ShouldSerializeOrderTemplates() As Boolean
		Return False
	End Function

	''' <summary>
	''' Typed table of template lines, one row per product within a template. Its column fields are
	''' set by InitClass when built fresh and by InitVars when the columns came from elsewhere, and
	''' the typed rows read through those fields.
	''' </summary>
	<Serializable()> _
	Public Class OrderTemplatesDetailsDataTable
		Inherits DataTable
		Implements System.Collections.IEnumerable

		''' <summary>
		''' Public column handles used by the typed row accessors. They are Nothing for any column
		''' that InitVars could not find by name.
		''' </summary>
		Public columnOrderTemplateID As DataColumn
		Public columnProductID As DataColumn
		Public columnProductPLUCode As DataColumn
		Public columnProductDescription As DataColumn
		Public columnOrderTemplateQty As DataColumn
		Public columnOrderTemplatePrice As DataColumn
		Public columnOrderTemplateItemType As DataColumn
		Public columnOrderTemplateNote As DataColumn

		''' <summary>
		''' Fresh table named "OrderTemplatesDetails", with its columns and composite key from
		''' InitClass.
		''' </summary>
		Friend Sub New()
			MyBase.New("OrderTemplatesDetails")
			InitClass()
		End Sub

		''' <summary>
		''' The base constructor restores columns and rows from the serialized form, so InitVars
		''' only has to bind the fields to them.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			InitVars()
		End Sub

		''' <summary>
		''' Builds an empty shell that matches a table from another data set without copying its
		''' columns or rows. The source table must belong to a DataSet, because its settings are
		''' compared with that set's.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New(table.TableName)
			' CaseSensitive, Locale and Namespace are copied only where the source table overrode
			' its data set's value. Otherwise the shell keeps inheriting them from the data set it
			' joins. Locales are compared by their culture-name strings.
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If table.Locale.ToString <> table.DataSet.Locale.ToString Then
				Me.Locale = table.Locale
			End If
			If table.Namespace <> table.DataSet.Namespace Then
				Me.Namespace = table.Namespace
			End If
			' Prefix, MinimumCapacity and DisplayExpression are copied whatever their values.
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
			Me.DisplayExpression = table.DisplayExpression
		End Sub

		''' <summary>
		''' Convenience count equal to Rows.Count, including rows in the Deleted state that have not
		''' yet been accepted.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		Public ReadOnly Property OrderTemplateIDColumn() As DataColumn
			Get
				Return Me.columnOrderTemplateID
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

		Public ReadOnly Property OrderTemplateQtyColumn() As DataColumn
			Get
				Return Me.columnOrderTemplateQty
			End Get
		End Property

		Public ReadOnly Property OrderTemplatePriceColumn() As DataColumn
			Get
				Return Me.columnOrderTemplatePrice
			End Get
		End Property

		Public ReadOnly Property OrderTemplateItemTypeColumn() As DataColumn
			Get
				Return Me.columnOrderTemplateItemType
			End Get
		End Property

		Public ReadOnly Property OrderTemplateNoteColumn() As DataColumn
			Get
				Return Me.columnOrderTemplateNote
			End Get
		End Property

		''' <summary>
		''' Positional access by index into Rows, not by key. An index outside 0 to Count - 1 throws
		''' from the Rows collection.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal index As Integer) As OrderTemplatesDetailsRow
			Get
				Return CType(Me.Rows(index), OrderTemplatesDetailsRow)
			End Get
		End Property

		''' <summary>
		''' Raised by the OnRow overrides below after the base DataTable events, carrying the row
		''' already cast to the typed class.
		''' </summary>
		Public Event OrderTemplatesDetailsRowChanged As OrderTemplatesDetailsRowChangeEventHandler

		Public Event OrderTemplatesDetailsRowChanging As OrderTemplatesDetailsRowChangeEventHandler

		Public Event OrderTemplatesDetailsRowDeleted As OrderTemplatesDetailsRowChangeEventHandler

		Public Event OrderTemplatesDetailsRowDeleting As OrderTemplatesDetailsRowChangeEventHandler

		''' <summary>
		''' Adds a row made by NewOrderTemplatesDetailsRow. Null, key and relation checks run inside
		''' Rows.Add.
		''' </summary>
		Public Overloads Sub AddOrderTemplatesDetailsRow(ByVal row As OrderTemplatesDetailsRow)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' Fills only the six listed columns: ProductPLUCode and ProductDescription keep their
		''' DBNull default. The same (orderTemplateID, productID) pair twice raises a
		''' ConstraintException. While constraints are enforced, an orderTemplateID with no matching
		''' template row is refused by the relation's foreign key.
		''' </summary>
		Public Overloads Function AddOrderTemplatesDetailsRow(ByVal orderTemplateID As Integer, ByVal productID As Integer, ByVal orderTemplateQty As Decimal, ByVal orderTemplatePrice As Decimal, ByVal orderTemplateItemType As String, ByVal orderTemplateNote As String) As OrderTemplatesDetailsRow
			Dim rowOrderTemplatesDetailsRow As OrderTemplatesDetailsRow = CType(Me.NewRow, OrderTemplatesDetailsRow)
			rowOrderTemplatesDetailsRow("OrderTemplateID") = orderTemplateID
			rowOrderTemplatesDetailsRow("ProductID") = productID
			rowOrderTemplatesDetailsRow("OrderTemplateQty") = orderTemplateQty
			rowOrderTemplatesDetailsRow("OrderTemplatePrice") = orderTemplatePrice
			rowOrderTemplatesDetailsRow("OrderTemplateItemType") = orderTemplateItemType
			rowOrderTemplatesDetailsRow("OrderTemplateNote") = orderTemplateNote
			' Rows.Add is where AllowDBNull is checked, so a non-nullable column left at DBNull
			' fails here rather than at assignment.
			Me.Rows.Add(rowOrderTemplatesDetailsRow)
			Return rowOrderTemplatesDetailsRow
		End Function

		''' <summary>
		''' Key values go in the primary-key order, template then product. The result is Nothing
		''' when no row matches, e.g. template 7 with product 3 when only (7, 4) exists.
		''' </summary>
		Public Function FindByOrderTemplateIDProductID(ByVal orderTemplateID As Integer, ByVal productID As Integer) As OrderTemplatesDetailsRow
			Return CType(Me.Rows.Find(New Object() {orderTemplateID, productID}), OrderTemplatesDetailsRow)
		End Function

		''' <summary>
		''' Enumerates the underlying Rows, so a For Each over the table yields DataRow objects that
		''' can be cast to OrderTemplatesDetailsRow.
		''' </summary>
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return Me.Rows.GetEnumerator
		End Function

		''' <summary>
		''' The base Clone copies the schema into a new instance of this class, and InitVars then
		''' points the clone's column fields at its own columns.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As OrderTemplatesDetailsDataTable = CType(MyBase.Clone, OrderTemplatesDetailsDataTable)
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' Binds fields by column name. A name absent from Columns leaves its field Nothing, and
		''' typed access to that column then fails.
		''' </summary>
		Friend Sub InitVars()
			Me.columnOrderTemplateID = Columns("OrderTemplateID")
			Me.columnProductID = Columns("ProductID")
			Me.columnProductPLUCode = Columns("ProductPLUCode")
			Me.columnProductDescription = Columns("ProductDescription")
			Me.columnOrderTemplateQty = Columns("OrderTemplateQty")
			Me.columnOrderTemplatePrice = Columns("OrderTemplatePrice")
			Me.columnOrderTemplateItemType = Columns("OrderTemplateItemType")
			Me.columnOrderTemplateNote = Columns("OrderTemplateNote")
		End Sub

		''' <summary>
		''' Defines all eight columns in order, then the composite primary key. Only AllowDBNull,
		''' Caption, MaxLength and DefaultValue affect behaviour here, and each ExtendedProperties
		''' entry is stored metadata.
		''' </summary>
		Public Sub InitClass()
			' First key column, and also the child side of the relation to the template table, so
			' its value must match an existing template while constraints are enforced.
			Me.columnOrderTemplateID = New DataColumn("OrderTemplateID", GetType(System.Int32), "", System.Data.MappingType.Element)
			Me.columnOrderTemplateID.AllowDBNull = False
			Me.columnOrderTemplateID.Caption = "Order Templates ID"
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("IsKey", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Description", "ID")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Length", "5")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Decimals", "0")
			Me.columnOrderTemplateID.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("DomainType", "AutoIDType")
			Me.columnOrderTemplateID.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnOrderTemplateID.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.InternalName", "OrderTemplateID")
			Columns.Add(Me.columnOrderTemplateID)
			Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", System.Data.MappingType.Element)
			Me.columnProductID.AllowDBNull = False
			Me.columnProductID.Caption = "Product ID"
			' DefaultValue is DBNull while AllowDBNull is False, so every new row must be given a
			' ProductID before Rows.Add accepts it.
			Me.columnProductID.DefaultValue = System.Convert.DBNull
			Me.columnProductID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnProductID.ExtendedProperties.Add("IsKey", "true")
			Me.columnProductID.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnProductID.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnProductID.ExtendedProperties.Add("Description", "Product ID")
			Me.columnProductID.ExtendedProperties.Add("Length", "5")
			Me.columnProductID.ExtendedProperties.Add("Decimals", "0")
			Me.columnProductID.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnProductID.ExtendedProperties.Add("DomainType", "AutoIDType")
			Me.columnProductID.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnProductID.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnProductID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnProductID.ExtendedProperties.Add("Deklarit.InternalName", "ProductID")
			Columns.Add(Me.columnProductID)
			' MaxLength 16 is enforced by the column: assigning a longer string throws at once.
			' Nullable, and not filled by the value-based add method.
			Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnProductPLUCode.AllowDBNull = True
			Me.columnProductPLUCode.Caption = "Product PLU Code"
			Me.columnProductPLUCode.MaxLength = 16
			Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnProductPLUCode.ExtendedProperties.Add("IsKey", "false")
			Me.columnProductPLUCode.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnProductPLUCode.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnProductPLUCode.ExtendedProperties.Add("Description", "Product PLU Code")
			Me.columnProductPLUCode.ExtendedProperties.Add("Length", "16")
			Me.columnProductPLUCode.ExtendedProperties.Add("Decimals", "0")
			Me.columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
			Columns.Add(Me.columnProductPLUCode)
			' Nullable string with no MaxLength set on the column, so the "Length" of 500 in its
			' metadata is not enforced here.
			Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnProductDescription.AllowDBNull = True
			Me.columnProductDescription.Caption = "Product Description"
			Me.columnProductDescription.DefaultValue = System.Convert.DBNull
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnProductDescription.ExtendedProperties.Add("IsKey", "false")
			Me.columnProductDescription.ExtendedProperties.Add("ReadOnly", "true")
			Me.columnProductDescription.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnProductDescription.ExtendedProperties.Add("Description", "Product Description")
			Me.columnProductDescription.ExtendedProperties.Add("Length", "500")
			Me.columnProductDescription.ExtendedProperties.Add("Decimals", "0")
			Me.columnProductDescription.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnProductDescription.ExtendedProperties.Add("DomainType", "NoteType")
			Me.columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
			Columns.Add(Me.columnProductDescription)
			' Stored as Decimal, so fractional quantities such as 2.5 are kept exactly. Required
			' before Rows.Add.
			Me.columnOrderTemplateQty = New DataColumn("OrderTemplateQty", GetType(System.Decimal), "", System.Data.MappingType.Element)
			Me.columnOrderTemplateQty.AllowDBNull = False
			Me.columnOrderTemplateQty.Caption = "Order Template Qty"
			Me.columnOrderTemplateQty.DefaultValue = System.Convert.DBNull
			Me.columnOrderTemplateQty.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("Description", "Qty")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("Length", "5")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("Decimals", "2")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderTemplateQty.ExtendedProperties.Add("Deklarit.InternalName", "OrderTemplateQty")
			Columns.Add(Me.columnOrderTemplateQty)
			' Decimal price per line, required before Rows.Add like the quantity.
			Me.columnOrderTemplatePrice = New DataColumn("OrderTemplatePrice", GetType(System.Decimal), "", System.Data.MappingType.Element)
			Me.columnOrderTemplatePrice.AllowDBNull = False
			Me.columnOrderTemplatePrice.Caption = "Order Template Price"
			Me.columnOrderTemplatePrice.DefaultValue = System.Convert.DBNull
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("Description", "Price")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("Length", "5")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("Decimals", "2")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderTemplatePrice.ExtendedProperties.Add("Deklarit.InternalName", "OrderTemplatePrice")
			Columns.Add(Me.columnOrderTemplatePrice)
			' Nullable string limited to 50 characters by MaxLength.
			Me.columnOrderTemplateItemType = New DataColumn("OrderTemplateItemType", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnOrderTemplateItemType.AllowDBNull = True
			Me.columnOrderTemplateItemType.Caption = "Order Template Item Type"
			Me.columnOrderTemplateItemType.MaxLength = 50
			Me.columnOrderTemplateItemType.DefaultValue = System.Convert.DBNull
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("Description", "Item Type")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("Length", "50")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("Decimals", "0")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderTemplateItemType.ExtendedProperties.Add("Deklarit.InternalName", "OrderTemplateItemType")
			Columns.Add(Me.columnOrderTemplateItemType)
			' Non-nullable, so Rows.Add fails while it is DBNull. No MaxLength is set on the
			' column, so only the metadata records a length.
			Me.columnOrderTemplateNote = New DataColumn("OrderTemplateNote", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnOrderTemplateNote.AllowDBNull = False
			Me.columnOrderTemplateNote.Caption = "Order Template Note"
			Me.columnOrderTemplateNote.DefaultValue = System.Convert.DBNull
			Me.columnOrderTemplateNote.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("Description", "Note")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("Length", "2000")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("Decimals", "0")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderTemplateNote.ExtendedProperties.Add("Deklarit.InternalName", "OrderTemplateNote")
			Columns.Add(Me.columnOrderTemplateNote)
			' The two-column key makes each product appear at most once per template and is what
			' FindByOrderTemplateIDProductID searches.
			Me.PrimaryKey = New DataColumn() {Me.columnOrderTemplateID, Me.columnProductID}
			' Table-level metadata naming the parent table and level, again stored but not read in
			' this class.
			ExtendedProperties.Add("ParentLvl", "OrderTemplates")
			ExtendedProperties.Add("LevelName", "OrderTemplatesLevel1")
			ExtendedProperties.Add("Description", "OrderTemplatesDetails")
			ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
		End Sub

		''' <summary>
		''' Returns a detached row with every column at its default. It joins the table only through
		''' AddOrderTemplatesDetailsRow or Rows.Add.
		''' </summary>
		Public Function NewOrderTemplatesDetailsRow() As OrderTemplatesDetailsRow
			Return CType(Me.NewRow, OrderTemplatesDetailsRow)
		End Function

		''' <summary>
		''' Lets the table create OrderTemplatesDetailsRow objects instead of plain DataRow, which
		''' the typed casts throughout depend on.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New OrderTemplatesDetailsRow(builder)
		End Function

		''' <summary>
		''' Reporting the typed row class lets row arrays from this table, such as GetChildRows
		''' results, be created as OrderTemplatesDetailsRow arrays, so the cast in
		''' GetOrderTemplatesDetailsRows succeeds.
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(OrderTemplatesDetailsRow)
		End Function

		''' <summary>
		''' Base handlers run first, then the typed event is raised with the same row and action.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			RaiseEvent OrderTemplatesDetailsRowChanged(Me, New OrderTemplatesDetailsRowChangeEvent(CType(e.Row, OrderTemplatesDetailsRow), e.Action))
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent OrderTemplatesDetailsRowChanging(Me, New OrderTemplatesDetailsRowChangeEvent(CType(e.Row, OrderTemplatesDetailsRow), e.Action))
		End Sub

		''' <summary>
		''' After a detail is deleted, its template is pushed from Unchanged to Modified. Then the
		''' template itself counts as changed, e.g. in GetChanges(DataRowState.Modified) or a check
		''' of its RowState.
		''' </summary>
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			' A row in the Deleted state has no Current version, so the parent is looked up
			' through the Original version of its OrderTemplateID.
			Dim parentRow As DataRow = e.Row.GetParentRow("OrderTemplates_OrderTemplatesDetails", DataRowVersion.Original)
			' Only an Unchanged template is touched. Templates that are Added, Modified or Deleted
			' already count as changed and are left alone.
			If (Not (parentRow) Is Nothing) AndAlso parentRow.RowState = DataRowState.Unchanged Then
				' Assigning the first column, OrderTemplateID, its own value changes nothing
				' visible but marks the row Modified. For example, deleting detail (5, 12) under
				' unchanged template 5 leaves template 5 Modified.
				parentRow(0) = parentRow(0)
			End If
			' The typed deleted event fires after the template has been marked.
			RaiseEvent OrderTemplatesDetailsRowDeleted(Me, New OrderTemplatesDetailsRowChangeEvent(CType(e.Row, OrderTemplatesDetailsRow), e.Action))
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent OrderTemplatesDetailsRowDeleting(Me, New OrderTemplatesDetailsRowChangeEvent(CType(e.Row, OrderTemplatesDetailsRow), e.Action))
		End Sub

		''' <summary>
		''' Rows.Remove deletes the row and accepts that deletion at once. The row then leaves the
		''' collection instead of staying in the Deleted state as a pending change.
		''' </summary>
		Public Sub RemoveOrderTemplatesDetailsRow(ByVal row As OrderTemplatesDetailsRow)
			Me.Rows.Remove(row)
		End Sub

	End Class

	''' <summary>
	''' Typed table of template headers, one row per template. It follows the same field-binding
	''' scheme as the detail table, but its key is generated locally as a decreasing negative
	''' number.
	''' </summary>
	<Serializable()> _
	Public Class OrderTemplatesDataTable
		Inherits DataTable
		Implements System.Collections.IEnumerable

		''' <summary>
		''' Column handles for the row accessors, set by InitClass or rebound by InitVars.
		''' </summary>
		Public columnOrderTemplateID As DataColumn
		Public columnOrderTemplateDescription As DataColumn
		Public columnCompanyID As DataColumn
		Public columnCompanyName As DataColumn
		Public columnOrderTemplateActive As DataColumn

		Friend Sub New()
			MyBase.New("OrderTemplates")
			InitClass()
		End Sub

		''' <summary>
		''' Serialized columns and rows are restored by the base, then InitVars binds the fields.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			InitVars()
		End Sub

		''' <summary>
		''' Same shell-building rule as the detail table: only settings that differ from the
		''' source's data set are copied, and no columns.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New(table.TableName)
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If table.Locale.ToString <> table.DataSet.Locale.ToString Then
				Me.Locale = table.Locale
			End If
			If table.Namespace <> table.DataSet.Namespace Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
			Me.DisplayExpression = table.DisplayExpression
		End Sub

		''' <summary>
		''' Same as Rows.Count, so deleted rows not yet accepted are included.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		Public ReadOnly Property OrderTemplateIDColumn() As DataColumn
			Get
				Return Me.columnOrderTemplateID
			End Get
		End Property

		Public ReadOnly Property OrderTemplateDescriptionColumn() As DataColumn
			Get
				Return Me.columnOrderTemplateDescription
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

		Public ReadOnly Property OrderTemplateActiveColumn() As DataColumn
			Get
				Return Me.columnOrderTemplateActive
			End Get
		End Property

		''' <summary>
		''' Index-based lookup that returns the row cast to OrderTemplatesRow.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal index As Integer) As OrderTemplatesRow
			Get
				Return CType(Me.Rows(index), OrderTemplatesRow)
			End Get
		End Property

		Public Event OrderTemplatesRowChanged As OrderTemplatesRowChangeEventHandler

		Public Event OrderTemplatesRowChanging As OrderTemplatesRowChangeEventHandler

		Public Event OrderTemplatesRowDeleted As OrderTemplatesRowChangeEventHandler

		Public Event OrderTemplatesRowDeleting As OrderTemplatesRowChangeEventHandler

		Public Overloads Sub AddOrderTemplatesRow(ByVal row As OrderTemplatesRow)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' The ID is not a parameter because the auto-increment column assigns it when NewRow
		''' creates the row. CompanyName stays DBNull. A description over 50 characters throws when
		''' assigned.
		''' </summary>
		Public Overloads Function AddOrderTemplatesRow(ByVal orderTemplateDescription As String, ByVal companyID As Integer, ByVal orderTemplateActive As Boolean) As OrderTemplatesRow
			Dim rowOrderTemplatesRow As OrderTemplatesRow = CType(Me.NewRow, OrderTemplatesRow)
			rowOrderTemplatesRow("OrderTemplateDescription") = orderTemplateDescription
			rowOrderTemplatesRow("CompanyID") = companyID
			rowOrderTemplatesRow("OrderTemplateActive") = orderTemplateActive
			Me.Rows.Add(rowOrderTemplatesRow)
			Return rowOrderTemplatesRow
		End Function

		''' <summary>
		''' Returns Nothing when no template has that ID. Rows added here carry negative IDs, so
		''' look those up with the negative value, e.g. -2 for the second new row.
		''' </summary>
		Public Function FindByOrderTemplateID(ByVal orderTemplateID As Integer) As OrderTemplatesRow
			Return CType(Me.Rows.Find(New Object() {orderTemplateID}), OrderTemplatesRow)
		End Function

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return Me.Rows.GetEnumerator
		End Function

		''' <summary>
		''' Same schema-only clone as the detail table, with fields rebound by InitVars.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As OrderTemplatesDataTable = CType(MyBase.Clone, OrderTemplatesDataTable)
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' Binds the five column fields by name, leaving Nothing for any absent column.
		''' </summary>
		Friend Sub InitVars()
			Me.columnOrderTemplateID = Columns("OrderTemplateID")
			Me.columnOrderTemplateDescription = Columns("OrderTemplateDescription")
			Me.columnCompanyID = Columns("CompanyID")
			Me.columnCompanyName = Columns("CompanyName")
			Me.columnOrderTemplateActive = Columns("OrderTemplateActive")
		End Sub

		''' <summary>
		''' Builds the five template columns and the single-column key, then stores table metadata.
		''' </summary>
		Public Sub InitClass()
			Me.columnOrderTemplateID = New DataColumn("OrderTemplateID", GetType(System.Int32), "", System.Data.MappingType.Element)
			Me.columnOrderTemplateID.AllowDBNull = False
			Me.columnOrderTemplateID.Caption = "Order Templates ID"
			' Unique duplicates the protection the primary key below already gives this column.
			Me.columnOrderTemplateID.Unique = True
			' New rows get -1, -2, -3 and so on from seed -1 and step -1. Locally created IDs
			' therefore stay negative and apart from any positive IDs loaded into the table.
			Me.columnOrderTemplateID.AutoIncrement = True
			Me.columnOrderTemplateID.AutoIncrementSeed = -1
			Me.columnOrderTemplateID.AutoIncrementStep = -1
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("AutoNumber", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("IsKey", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnOrderTemplateID.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Description", "ID")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Length", "5")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Decimals", "0")
			Me.columnOrderTemplateID.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("DomainType", "AutoIDType")
			Me.columnOrderTemplateID.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnOrderTemplateID.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.InternalName", "OrderTemplateID")
			Columns.Add(Me.columnOrderTemplateID)
			' Required, and limited to 50 characters by MaxLength.
			Me.columnOrderTemplateDescription = New DataColumn("OrderTemplateDescription", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnOrderTemplateDescription.AllowDBNull = False
			Me.columnOrderTemplateDescription.Caption = "Order Templates Description"
			Me.columnOrderTemplateDescription.MaxLength = 50
			Me.columnOrderTemplateDescription.DefaultValue = System.Convert.DBNull
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("Description", "Description")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("Length", "50")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("Decimals", "0")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderTemplateDescription.ExtendedProperties.Add("Deklarit.InternalName", "OrderTemplateDescription")
			Columns.Add(Me.columnOrderTemplateDescription)
			' Required integer with no default, so AddOrderTemplatesRow or the caller must set it
			' before Rows.Add.
			Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", System.Data.MappingType.Element)
			Me.columnCompanyID.AllowDBNull = False
			Me.columnCompanyID.Caption = "Company ID"
			Me.columnCompanyID.DefaultValue = System.Convert.DBNull
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnCompanyID.ExtendedProperties.Add("IsKey", "false")
			Me.columnCompanyID.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
			Me.columnCompanyID.ExtendedProperties.Add("Length", "5")
			Me.columnCompanyID.ExtendedProperties.Add("Decimals", "0")
			Me.columnCompanyID.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnCompanyID.ExtendedProperties.Add("DomainType", "AutoIDType")
			Me.columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnCompanyID.ExtendedProperties.Add("IsInReader", "true")
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
			Columns.Add(Me.columnCompanyID)
			' Nullable and capped at 50 characters. Nothing in this class fills it, and the
			' value-based add method leaves it DBNull.
			Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnCompanyName.AllowDBNull = True
			Me.columnCompanyName.Caption = "Company Name"
			Me.columnCompanyName.MaxLength = 50
			Me.columnCompanyName.DefaultValue = System.Convert.DBNull
			Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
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
			Columns.Add(Me.columnCompanyName)
			' Required Boolean with no default, so a new row must be given True or False before it
			' is added.
			Me.columnOrderTemplateActive = New DataColumn("OrderTemplateActive", GetType(System.Boolean), "", System.Data.MappingType.Element)
			Me.columnOrderTemplateActive.AllowDBNull = False
			Me.columnOrderTemplateActive.Caption = "Order Templates Active"
			Me.columnOrderTemplateActive.DefaultValue = System.Convert.DBNull
			Me.columnOrderTemplateActive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("IsKey", "false")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("DeklaritType", "boolean")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("Description", "Active")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("Length", "1")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("Decimals", "0")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("IsInReader", "true")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnOrderTemplateActive.ExtendedProperties.Add("Deklarit.InternalName", "OrderTemplateActive")
			Columns.Add(Me.columnOrderTemplateActive)
			' Single-column key on OrderTemplateID, which FindByOrderTemplateID searches and the
			' relation uses as its parent side.
			Me.PrimaryKey = New DataColumn() {Me.columnOrderTemplateID}
			' An empty ParentLvl marks this table as the top level, above the details whose
			' ParentLvl names it.
			ExtendedProperties.Add("ParentLvl", "")
			ExtendedProperties.Add("LevelName", "OrderTemplates")
			ExtendedProperties.Add("Description", "OrderTemplates")
			ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
		End Sub

		Public Function NewOrderTemplatesRow() As OrderTemplatesRow
			Return CType(Me.NewRow, OrderTemplatesRow)
		End Function

		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New OrderTemplatesRow(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(OrderTemplatesRow)
		End Function

		''' <summary>
		''' As in the detail table, base handlers run before the typed event.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			RaiseEvent OrderTemplatesRowChanged(Me, New OrderTemplatesRowChangeEvent(CType(e.Row, OrderTemplatesRow), e.Action))
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent OrderTemplatesRowChanging(Me, New OrderTemplatesRowChangeEvent(CType(e.Row, OrderTemplatesRow), e.Action))
		End Sub

		''' <summary>
		''' Unlike the detail table, there is no parent to mark here. The relation's cascade has
		''' already deleted the template's details.
		''' </summary>
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent OrderTemplatesRowDeleted(Me, New OrderTemplatesRowChangeEvent(CType(e.Row, OrderTemplatesRow), e.Action))
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent OrderTemplatesRowDeleting(Me, New OrderTemplatesRowChangeEvent(CType(e.Row, OrderTemplatesRow), e.Action))
		End Sub

		''' <summary>
		''' Removes and accepts in one step, and by the relation's cascade rule the template's
		''' detail rows go with it.
		''' </summary>
		Public Sub RemoveOrderTemplatesRow(ByVal row As OrderTemplatesRow)
			Me.Rows.Remove(row)
		End Sub

	End Class

	''' <summary>
	''' Typed view of one detail row. Each property reads or writes through the column handles of
	''' the owning table, so those handles must be bound before any property is used.
	''' </summary>
	Public Class OrderTemplatesDetailsRow
		Inherits DataRow

		''' <summary>
		''' Cached owning table, taken once in the constructor. Rows are always built through the
		''' table's NewRowFromBuilder, so the cast holds.
		''' </summary>
		Public tableOrderTemplatesDetails As OrderTemplatesDetailsDataTable

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			Me.tableOrderTemplatesDetails = CType(Me.Table, OrderTemplatesDetailsDataTable)
		End Sub

		''' <summary>
		''' Follows the relation from this detail to its template, returning Nothing when no
		''' template has a matching OrderTemplateID.
		''' </summary>
		Public Function GetOrderTemplatesRow() As OrderTemplatesRow
			Return CType(Me.GetParentRow("OrderTemplates_OrderTemplatesDetails"), OrderTemplatesRow)
		End Function

		''' <summary>
		''' Unlike the optional columns, this getter has no Try, so a DBNull value surfaces as a
		''' plain InvalidCastException rather than a StrongTypingException.
		''' </summary>
		Public Property OrderTemplateID() As Integer
			Get
				Return CType(Me(Me.tableOrderTemplatesDetails.OrderTemplateIDColumn), Integer)
			End Get
			Set(ByVal Value As Integer)
				Me(Me.tableOrderTemplatesDetails.OrderTemplateIDColumn) = Value
			End Set
		End Property

		''' <summary>
		''' Callers can check this before reading OrderTemplateID on a new row that has not yet been
		''' given a value.
		''' </summary>
		Public Function IsOrderTemplateIDNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplatesDetails.OrderTemplateIDColumn)
		End Function

		''' <summary>
		''' Same unwrapped pattern as OrderTemplateID: reading DBNull throws InvalidCastException.
		''' </summary>
		Public Property ProductID() As Integer
			Get
				Return CType(Me(Me.tableOrderTemplatesDetails.ProductIDColumn), Integer)
			End Get
			Set(ByVal Value As Integer)
				Me(Me.tableOrderTemplatesDetails.ProductIDColumn) = Value
			End Set
		End Property

		Public Function IsProductIDNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplatesDetails.ProductIDColumn)
		End Function

		''' <summary>
		''' A DBNull value fails the CType to String, and the resulting InvalidCastException is
		''' rethrown as StrongTypingException with the original as inner exception. Check
		''' IsProductPLUCodeNull first to avoid it.
		''' </summary>
		Public Property ProductPLUCode() As String
			Get
				Try
					Return CType(Me(Me.tableOrderTemplatesDetails.ProductPLUCodeColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(Me.tableOrderTemplatesDetails.ProductPLUCodeColumn) = Value
			End Set
		End Property

		Public Function IsProductPLUCodeNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplatesDetails.ProductPLUCodeColumn)
		End Function

		''' <summary>
		''' Stores DBNull, after which IsProductPLUCodeNull returns True and the getter throws.
		''' </summary>
		Public Sub SetProductPLUCodeNull()
			Me(Me.tableOrderTemplatesDetails.ProductPLUCodeColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Same null handling as ProductPLUCode: StrongTypingException on DBNull, so test
		''' IsProductDescriptionNull first.
		''' </summary>
		Public Property ProductDescription() As String
			Get
				Try
					Return CType(Me(Me.tableOrderTemplatesDetails.ProductDescriptionColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(Me.tableOrderTemplatesDetails.ProductDescriptionColumn) = Value
			End Set
		End Property

		Public Function IsProductDescriptionNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplatesDetails.ProductDescriptionColumn)
		End Function

		Public Sub SetProductDescriptionNull()
			Me(Me.tableOrderTemplatesDetails.ProductDescriptionColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Decimal read with the same StrongTypingException wrapping on DBNull.
		''' </summary>
		Public Property OrderTemplateQty() As Decimal
			Get
				Try
					Return CType(Me(Me.tableOrderTemplatesDetails.OrderTemplateQtyColumn), Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderTemplateQty because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Decimal)
				Me(Me.tableOrderTemplatesDetails.OrderTemplateQtyColumn) = Value
			End Set
		End Property

		Public Function IsOrderTemplateQtyNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplatesDetails.OrderTemplateQtyColumn)
		End Function

		''' <summary>
		''' The column is declared with AllowDBNull False, so the null stored here does not satisfy
		''' the table's null rule.
		''' </summary>
		Public Sub SetOrderTemplateQtyNull()
			Me(Me.tableOrderTemplatesDetails.OrderTemplateQtyColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Price getter with the same DBNull-to-StrongTypingException behaviour as the quantity.
		''' </summary>
		Public Property OrderTemplatePrice() As Decimal
			Get
				Try
					Return CType(Me(Me.tableOrderTemplatesDetails.OrderTemplatePriceColumn), Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderTemplatePrice because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Decimal)
				Me(Me.tableOrderTemplatesDetails.OrderTemplatePriceColumn) = Value
			End Set
		End Property

		Public Function IsOrderTemplatePriceNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplatesDetails.OrderTemplatePriceColumn)
		End Function

		Public Sub SetOrderTemplatePriceNull()
			Me(Me.tableOrderTemplatesDetails.OrderTemplatePriceColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Optional item type: DBNull surfaces as StrongTypingException, so test
		''' IsOrderTemplateItemTypeNull first.
		''' </summary>
		Public Property OrderTemplateItemType() As String
			Get
				Try
					Return CType(Me(Me.tableOrderTemplatesDetails.OrderTemplateItemTypeColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderTemplateItemType because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(Me.tableOrderTemplatesDetails.OrderTemplateItemTypeColumn) = Value
			End Set
		End Property

		Public Function IsOrderTemplateItemTypeNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplatesDetails.OrderTemplateItemTypeColumn)
		End Function

		Public Sub SetOrderTemplateItemTypeNull()
			Me(Me.tableOrderTemplatesDetails.OrderTemplateItemTypeColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Read wrapped like the other optional strings, though the column itself is declared
		''' non-nullable.
		''' </summary>
		Public Property OrderTemplateNote() As String
			Get
				Try
					Return CType(Me(Me.tableOrderTemplatesDetails.OrderTemplateNoteColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderTemplateNote because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(Me.tableOrderTemplatesDetails.OrderTemplateNoteColumn) = Value
			End Set
		End Property

		Public Function IsOrderTemplateNoteNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplatesDetails.OrderTemplateNoteColumn)
		End Function

		Public Sub SetOrderTemplateNoteNull()
			Me(Me.tableOrderTemplatesDetails.OrderTemplateNoteColumn) = System.Convert.DBNull
		End Sub

	End Class

	''' <summary>
	''' Typed view of one template row, reading and writing through the owning
	''' OrderTemplatesDataTable's column handles.
	''' </summary>
	Public Class OrderTemplatesRow
		Inherits DataRow

		''' <summary>
		''' Owning table cached by the constructor, valid because this table builds its rows through
		''' NewRowFromBuilder.
		''' </summary>
		Public tableOrderTemplates As OrderTemplatesDataTable

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			Me.tableOrderTemplates = CType(Me.Table, OrderTemplatesDataTable)
		End Sub

		''' <summary>
		''' Returns the current details of this template through the relation, excluding details
		''' already marked deleted. The cast works because GetRowType makes the detail table create
		''' typed row arrays.
		''' </summary>
		Public Function GetOrderTemplatesDetailsRows() As OrderTemplatesDetailsRow()
			Return CType(Me.GetChildRows("OrderTemplates_OrderTemplatesDetails"), OrderTemplatesDetailsRow())
		End Function

		''' <summary>
		''' Unwrapped getter: a DBNull ID throws InvalidCastException. Rows from
		''' NewOrderTemplatesRow always carry an auto-increment value.
		''' </summary>
		Public Property OrderTemplateID() As Integer
			Get
				Return CType(Me(Me.tableOrderTemplates.OrderTemplateIDColumn), Integer)
			End Get
			Set(ByVal Value As Integer)
				Me(Me.tableOrderTemplates.OrderTemplateIDColumn) = Value
			End Set
		End Property

		Public Function IsOrderTemplateIDNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplates.OrderTemplateIDColumn)
		End Function

		''' <summary>
		''' A DBNull description is reported as StrongTypingException, and a longer string than 50
		''' characters is refused by the column on assignment.
		''' </summary>
		Public Property OrderTemplateDescription() As String
			Get
				Try
					Return CType(Me(Me.tableOrderTemplates.OrderTemplateDescriptionColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderTemplateDescription because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(Me.tableOrderTemplates.OrderTemplateDescriptionColumn) = Value
			End Set
		End Property

		Public Function IsOrderTemplateDescriptionNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplates.OrderTemplateDescriptionColumn)
		End Function

		Public Sub SetOrderTemplateDescriptionNull()
			Me(Me.tableOrderTemplates.OrderTemplateDescriptionColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Wrapped like the optional columns, so a missing CompanyID surfaces as
		''' StrongTypingException rather than InvalidCastException.
		''' </summary>
		Public Property CompanyID() As Integer
			Get
				Try
					Return CType(Me(Me.tableOrderTemplates.CompanyIDColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Integer)
				Me(Me.tableOrderTemplates.CompanyIDColumn) = Value
			End Set
		End Property

		Public Function IsCompanyIDNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplates.CompanyIDColumn)
		End Function

		Public Sub SetCompanyIDNull()
			Me(Me.tableOrderTemplates.CompanyIDColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Nullable company name, so test IsCompanyNameNull before reading to avoid
		''' StrongTypingException.
		''' </summary>
		Public Property CompanyName() As String
			Get
				Try
					Return CType(Me(Me.tableOrderTemplates.CompanyNameColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(Me.tableOrderTemplates.CompanyNameColumn) = Value
			End Set
		End Property

		Public Function IsCompanyNameNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplates.CompanyNameColumn)
		End Function

		Public Sub SetCompanyNameNull()
			Me(Me.tableOrderTemplates.CompanyNameColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Boolean read that reports DBNull as StrongTypingException, e.g. on a detached row whose
		''' Active flag was never set.
		''' </summary>
		Public Property OrderTemplateActive() As Boolean
			Get
				Try
					Return CType(Me(Me.tableOrderTemplates.OrderTemplateActiveColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderTemplateActive because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Boolean)
				Me(Me.tableOrderTemplates.OrderTemplateActiveColumn) = Value
			End Set
		End Property

		Public Function IsOrderTemplateActiveNull() As Boolean
			Return Me.IsNull(Me.tableOrderTemplates.OrderTemplateActiveColumn)
		End Function

		Public Sub SetOrderTemplateActiveNull()
			Me(Me.tableOrderTemplates.OrderTemplateActiveColumn) = System.Convert.DBNull
		End Sub

	End Class

	''' <summary>
	''' Event data for the typed detail events, holding the row already cast and the DataRowAction
	''' passed by the base event.
	''' </summary>
	Public Class OrderTemplatesDetailsRowChangeEvent
		Inherits EventArgs

		''' <summary>
		''' Public fields behind the read-only Row and Action properties, set once by the
		''' constructor.
		''' </summary>
		Public eventRow As OrderTemplatesDetailsRow
		Public eventAction As DataRowAction

		Public Sub New(ByVal row As OrderTemplatesDetailsRow, ByVal action As DataRowAction)
			MyBase.New()
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row() As OrderTemplatesDetailsRow
			Get
				Return Me.eventRow
			End Get
		End Property

		Public ReadOnly Property Action() As DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class

	''' <summary>
	''' Template-table counterpart of the detail event data, pairing the typed template row with its
	''' DataRowAction.
	''' </summary>
	Public Class OrderTemplatesRowChangeEvent
		Inherits EventArgs

		Public eventRow As OrderTemplatesRow
		Public eventAction As DataRowAction

		Public Sub New(ByVal row As OrderTemplatesRow, ByVal action As DataRowAction)
			MyBase.New()
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row() As OrderTemplatesRow
			Get
				Return Me.eventRow
			End Get
		End Property

		Public ReadOnly Property Action() As DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class

	''' <summary>
	''' Handler signature for the four detail-table events, so subscribers receive the typed event
	''' data.
	''' </summary>
	Public Delegate Sub OrderTemplatesDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrderTemplatesDetailsRowChangeEvent)

	''' <summary>
	''' Handler signature for the four template-table events.
	''' </summary>
	Public Delegate Sub OrderTemplatesRowChangeEventHandler(ByVal sender As Object, ByVal e As OrderTemplatesRowChangeEvent)
End Class
