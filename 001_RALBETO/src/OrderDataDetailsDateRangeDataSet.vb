Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet filled by OrderDataDetailsDateRangeDataAdapter: the order lines of orders checked out within a date range.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class OrderDataDetailsDateRangeDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the typed table. InitClass sets it for a freshly built DataSet; InitVars
    ''' rebinds it by name after deserialization, XML loading or cloning. It stays Nothing when the
    ''' loaded schema has no table named "OrdersDetails".
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Content visibility makes the designer serializer write out the table's contents instead of
    ''' the property reference itself.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            ' Returns the cached field, not a fresh lookup in Tables. If tables are swapped
            ' through the base collection without a later InitVars call, this can refer to a table
            ' that is no longer in the DataSet.
            Return tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' Builds the full schema in code through InitClass. The new DataSet holds the one empty
    ''' OrdersDetails table and no rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Produces the schema by writing this DataSet's own XSD into memory and parsing it back, so
    ''' the result always matches the columns currently defined.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream positioned at its end. Rewinding to zero lets the XmlSchema
        ' reader start at the first byte; without it the reader would see an empty document.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds the DataSet from XML in four steps. It clears everything, loads the XML into a
    ''' plain DataSet, adds an empty typed table and copies the DataSet-level settings, then merges
    ''' the loaded schema and rows in. InitVars runs last so the typed fields point at the merged
    ''' columns.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset removes the table that InitClass added. Without it, adding a second table named
        ' "OrdersDetails" would fail on the duplicate name.
        Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' If the XML carries no "OrdersDetails" table, no typed table is added. The Merge below
        ' then brings in whatever tables the XML has as plain DataTables, and tableOrdersDetails
        ' ends up Nothing.
        If (Not ds.Tables("OrdersDetails") Is Nothing) Then
            ' The typed table must be in Tables before Merge. Merge matches tables by name, so the
            ' incoming columns and rows land in this typed instance instead of in a new plain
            ' DataTable.
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If
        ' DataSet-level settings are copied from the loaded DataSet before merging, so the merged
        ' table is compared and constrained the way the XML described.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' preserveChanges False lets the incoming values overwrite existing ones.
        ' MissingSchemaAction.Add creates the columns that the empty typed table does not yet
        ' have.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Must run after Merge, because the columns only exist from that point on. Earlier, every
        ' typed column field would be Nothing and each row getter and setter would fail.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. When an "XmlSchema" string is stored, the schema is rebuilt
    ''' from it through the same typed-table-then-merge sequence as ReadXmlSerializable. Otherwise
    ''' InitClass builds the schema in code. Either way, the rows are read afterwards by
    ''' GetSerializationData.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' A stored Nothing value is what sends control to the InitClass branch.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' ReadXmlSchema reads structure only. The plain DataSet has tables and columns but no
            ' rows at this point.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("OrdersDetails") Is Nothing) Then
                Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a schema-only DataSet adds columns to the typed table without adding any
            ' rows.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' With no stored schema, the schema is the one defined in code, which already binds
            ' the typed fields.
            Me.InitClass()
        End If
        ' Runs last so that the serialized row data is read into a DataSet whose typed table and
        ' columns already exist.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Sets the DataSet name and namespace, creates the single typed table (whose constructor
    ''' defines all 21 columns), and records metadata. The extended properties are plain string
    ''' pairs; nothing shown here reads them back.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "OrderDataDetailsDateRangeDataSet"
        Me.Namespace = "http://www.tempuri.org/OrderDataDetailsDateRange"
        ' The table's own constructor calls its InitClass, so the columns and the table's column
        ' fields exist before the table joins this DataSet.
        Me.tableOrdersDetails = New OrdersDetailsDataTable()
        Me.Tables.Add(Me.tableOrdersDetails)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "OrderDataDetailsDateRangeDataAdapter")
        ' These entries have no effect on how the DataSet behaves. Code elsewhere can read them
        ' through ExtendedProperties by key.
        Me.ExtendedProperties.Add("DataSetName", "OrderDataDetailsDateRangeDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrderDataDetailsDateRangeDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "OrderDataDetailsDateRange")
        Me.ExtendedProperties.Add("ObjectDescription", "OrderDataDetailsDateRange")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' The base clone copies the schema but not the rows, and returns an instance of this typed
    ''' class. InitVars then points the clone's field and the table's column fields at the clone's
    ''' own objects.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As OrderDataDetailsDateRangeDataSet = CType(MyBase.Clone, OrderDataDetailsDateRangeDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by name and binds it, then lets the table bind its column fields. A table
    ''' with that name must be an OrdersDetailsDataTable, or the cast throws.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableOrdersDetails = CType(MyBase.Tables("OrdersDetails"), OrdersDetailsDataTable)
        ' The table is absent when a loaded schema lacked it; skipping the table-level bind keeps
        ' this from throwing on Nothing.
        If (Not Me.tableOrdersDetails Is Nothing) Then
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps the designer from serializing the Tables collection, because the
    ''' constructor recreates the table in code.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' No relations are defined, and returning False keeps the designer from serializing the
    ''' Relations collection.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Designer convention for the OrdersDetails property: its contents are not serialized, for the
    ''' same reason as the Tables collection.
    ''' </summary>
    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' One row per order line, with its product, product type and packaging and the company type of the order.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' One field per column, kept so that typed accessors avoid looking columns up by name on
        ''' each access. InitClass sets them for a table built in code; InitVars rebinds them for a
        ''' table restored, merged or cloned. Each field is Nothing until one of those runs.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnOrderCheckoutDate As DataColumn
        Private columnProductID As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductDescription As DataColumn
        ''' <summary>
        ''' Field for the CyhperType column, named exactly as the column.
        ''' </summary>
        Private columnCyhperType As DataColumn
        Private columnCompanyTypeDesc As DataColumn
        Private columnProductType As DataColumn
        Private columnProductPackaging As DataColumn
        Private columnOrderItemWeightBased As DataColumn
        Private columnOrderItemType As DataColumn
        Private columnItemUnitPrice As DataColumn
        Private columnItemQuantity As DataColumn
        Private columnOrderItemWeight As DataColumn
        Private columnOrderItemQuantity As DataColumn
        Private columnProductPick As DataColumn
        Private columnPriceChangeReason As DataColumn
        Private columnOrderItemNote As DataColumn
        Private columnInPickingList As DataColumn
        Private columnOrderDetailsID As DataColumn
        Private columnOrderItemPickInfo As DataColumn

        ''' <summary>
        ''' The table name "OrdersDetails" is the key that InitVars, ReadXmlSerializable and the
        ''' deserialization constructor use to find this table. Renaming it would break each of
        ''' those lookups.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns and rows from the serialized data, so only
        ''' InitVars is needed. Calling InitClass here would try to add the 21 columns a second
        ''' time.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge. The table
        ''' must belong to a DataSet, since that DataSet's settings are read.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Keeps the source table's name, so the later Merge and InitVars find this instance
            ' under that name.
            MyBase.New(table.TableName)
            ' A setting is copied only when the source table overrode its DataSet's value.
            ' Example: if the source table and its DataSet are both case-insensitive, nothing is
            ' set, and the new table follows whatever DataSet it joins.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names. A table in "fr-FR" inside a DataSet in
            ' "en-US" gets its own Locale; a matching pair leaves the Locale inherited.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' These three are copied without comparison, because a DataSet has no matching setting
            ' for them to inherit.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Counts every entry in Rows, which includes rows marked Deleted until AcceptChanges
        ''' removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column accessor returns its cached field. The row class uses these accessors for
        ''' every typed read and write.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return columnOrderID
            End Get
        End Property

        Public ReadOnly Property OrderCheckoutDateColumn() As DataColumn
            Get
                Return columnOrderCheckoutDate
            End Get
        End Property

        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return columnProductID
            End Get
        End Property

        Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
            Get
                Return columnProductPLUCode
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return columnProductDescription
            End Get
        End Property

        ''' <summary>
        ''' Accessor for the CyhperType column, named exactly as the column.
        ''' </summary>
        Public ReadOnly Property CyhperTypeColumn() As DataColumn
            Get
                Return columnCyhperType
            End Get
        End Property

        Public ReadOnly Property CompanyTypeDescColumn() As DataColumn
            Get
                Return columnCompanyTypeDesc
            End Get
        End Property

        Public ReadOnly Property ProductTypeColumn() As DataColumn
            Get
                Return columnProductType
            End Get
        End Property

        Public ReadOnly Property ProductPackagingColumn() As DataColumn
            Get
                Return columnProductPackaging
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightBasedColumn() As DataColumn
            Get
                Return columnOrderItemWeightBased
            End Get
        End Property

        Public ReadOnly Property OrderItemTypeColumn() As DataColumn
            Get
                Return columnOrderItemType
            End Get
        End Property

        Public ReadOnly Property ItemUnitPriceColumn() As DataColumn
            Get
                Return columnItemUnitPrice
            End Get
        End Property

        Public ReadOnly Property ItemQuantityColumn() As DataColumn
            Get
                Return columnItemQuantity
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightColumn() As DataColumn
            Get
                Return columnOrderItemWeight
            End Get
        End Property

        Public ReadOnly Property OrderItemQuantityColumn() As DataColumn
            Get
                Return columnOrderItemQuantity
            End Get
        End Property

        Public ReadOnly Property ProductPickColumn() As DataColumn
            Get
                Return columnProductPick
            End Get
        End Property

        Public ReadOnly Property PriceChangeReasonColumn() As DataColumn
            Get
                Return columnPriceChangeReason
            End Get
        End Property

        Public ReadOnly Property OrderItemNoteColumn() As DataColumn
            Get
                Return columnOrderItemNote
            End Get
        End Property

        Public ReadOnly Property InPickingListColumn() As DataColumn
            Get
                Return columnInPickingList
            End Get
        End Property

        Public ReadOnly Property OrderDetailsIDColumn() As DataColumn
            Get
                Return columnOrderDetailsID
            End Get
        End Property

        Public ReadOnly Property OrderItemPickInfoColumn() As DataColumn
            Get
                Return columnOrderItemPickInfo
            End Get
        End Property

        ''' <summary>
        ''' Positional access to a row. An index outside 0 to Count minus 1 throws from the base
        ''' collection. The cast succeeds because NewRowFromBuilder makes every row this table
        ''' creates an OrdersDetailsRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base row events. The On... overrides below raise them right
        ''' after the untyped events.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        ''' <summary>
        ''' The row must be detached and created by this table, normally through
        ''' NewOrdersDetailsRow. The base collection rejects a row that already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Lets For Each walk the rows directly on the table. Each item is an OrdersDetailsRow
        ''' typed as Object, and rows marked Deleted are included.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Rebinds the typed column fields to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' The base clone copies the columns and settings but no rows.
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Binds each field by column name. A name missing from Columns leaves its field Nothing
        ''' instead of throwing, so a schema lacking a column fails only later, when that column's
        ''' row accessor is used.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnCyhperType = MyBase.Columns("CyhperType")
            Me.columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
            Me.columnProductType = MyBase.Columns("ProductType")
            Me.columnProductPackaging = MyBase.Columns("ProductPackaging")
            Me.columnOrderItemWeightBased = MyBase.Columns("OrderItemWeightBased")
            Me.columnOrderItemType = MyBase.Columns("OrderItemType")
            Me.columnItemUnitPrice = MyBase.Columns("ItemUnitPrice")
            Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
            Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
            Me.columnProductPick = MyBase.Columns("ProductPick")
            Me.columnPriceChangeReason = MyBase.Columns("PriceChangeReason")
            Me.columnOrderItemNote = MyBase.Columns("OrderItemNote")
            Me.columnInPickingList = MyBase.Columns("InPickingList")
            Me.columnOrderDetailsID = MyBase.Columns("OrderDetailsID")
            Me.columnOrderItemPickInfo = MyBase.Columns("OrderItemPickInfo")
        End Sub

        ''' <summary>
        ''' A read-only result: no key, and every column may hold DBNull (left joins and nullable
        ''' columns of the query). "AllowDBNulls" records the source column's rule only.
        ''' </summary>
        Public Sub InitClass()
            ' Every column follows the same pattern. An empty expression makes it a stored column,
            ' not a computed one; Element maps it to an XML child element; the extended properties
            ' only record metadata. The "ReadOnly" entry does not set DataColumn.ReadOnly, so the
            ' row setters can still write values.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            ' A DBNull default means a row from NewOrdersDetailsRow starts with every column null.
            ' Reading OrderID from such a row throws StrongTypingException until a value is set.
            Me.columnOrderID.DefaultValue = Convert.DBNull
            Me.columnOrderID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderID.ExtendedProperties.Add("Description", "Order ID")
            Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
            ' The order of Columns.Add fixes each ordinal: OrderID is 0, and so on down to
            ' OrderItemPickInfo at 20. Inserting a column earlier would shift the ordinals of
            ' every column after it.
            Me.Columns.Add(Me.columnOrderID)
            Me.columnOrderCheckoutDate = New DataColumn("OrderCheckoutDate", GetType(System.DateTime), "", MappingType.Element)
            Me.columnOrderCheckoutDate.Caption = "Order Checkout Date"
            Me.columnOrderCheckoutDate.DefaultValue = Convert.DBNull
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("DeklaritType", "datetime")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Description", "Order Checkout Date")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderCheckoutDate")
            Me.Columns.Add(Me.columnOrderCheckoutDate)
            Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", MappingType.Element)
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = Convert.DBNull
            Me.columnProductID.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductID.ExtendedProperties.Add("Description", "Product ID")
            Me.columnProductID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.InternalName", "ProductID")
            Me.Columns.Add(Me.columnProductID)
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", MappingType.Element)
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            Me.columnProductPLUCode.DefaultValue = Convert.DBNull
            Me.columnProductPLUCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductPLUCode.ExtendedProperties.Add("Description", "Product PLU Code")
            Me.columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
            Me.Columns.Add(Me.columnProductPLUCode)
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", MappingType.Element)
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = Convert.DBNull
            Me.columnProductDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductDescription.ExtendedProperties.Add("Description", "Product Description")
            Me.columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
            Me.Columns.Add(Me.columnProductDescription)
            ' Defined like the other string columns, under the name CyhperType.
            Me.columnCyhperType = New DataColumn("CyhperType", GetType(System.String), "", MappingType.Element)
            Me.columnCyhperType.Caption = "Cyhper Type"
            Me.columnCyhperType.DefaultValue = Convert.DBNull
            Me.columnCyhperType.ExtendedProperties.Add("IsKey", "false")
            Me.columnCyhperType.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCyhperType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCyhperType.ExtendedProperties.Add("Description", "Cyhper Type")
            Me.columnCyhperType.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCyhperType.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.InternalName", "CyhperType")
            Me.Columns.Add(Me.columnCyhperType)
            Me.columnCompanyTypeDesc = New DataColumn("CompanyTypeDesc", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyTypeDesc.Caption = "Company Type Desc"
            Me.columnCompanyTypeDesc.DefaultValue = Convert.DBNull
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Description", "Company Type Desc")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeDesc")
            Me.Columns.Add(Me.columnCompanyTypeDesc)
            Me.columnProductType = New DataColumn("ProductType", GetType(System.String), "", MappingType.Element)
            Me.columnProductType.Caption = "Product Type"
            Me.columnProductType.DefaultValue = Convert.DBNull
            Me.columnProductType.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductType.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductType.ExtendedProperties.Add("Description", "Product Type")
            Me.columnProductType.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductType.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.InternalName", "ProductType")
            Me.Columns.Add(Me.columnProductType)
            Me.columnProductPackaging = New DataColumn("ProductPackaging", GetType(System.String), "", MappingType.Element)
            Me.columnProductPackaging.Caption = "Product Packaging"
            Me.columnProductPackaging.DefaultValue = Convert.DBNull
            Me.columnProductPackaging.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPackaging.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductPackaging.ExtendedProperties.Add("Description", "Product Packaging")
            Me.columnProductPackaging.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.InternalName", "ProductPackaging")
            Me.Columns.Add(Me.columnProductPackaging)
            ' Boolean columns (this one, ProductPick and InPickingList) have no default value
            ' apart from DBNull, so they read as neither True nor False until set.
            Me.columnOrderItemWeightBased = New DataColumn("OrderItemWeightBased", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderItemWeightBased.Caption = "Order Item Weight Based"
            Me.columnOrderItemWeightBased.DefaultValue = Convert.DBNull
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Description", "Order Item Weight Based")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemWeightBased")
            Me.Columns.Add(Me.columnOrderItemWeightBased)
            Me.columnOrderItemType = New DataColumn("OrderItemType", GetType(System.String), "", MappingType.Element)
            Me.columnOrderItemType.Caption = "Order Item Type"
            Me.columnOrderItemType.DefaultValue = Convert.DBNull
            Me.columnOrderItemType.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderItemType.ExtendedProperties.Add("Description", "Order Item Type")
            Me.columnOrderItemType.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemType")
            Me.Columns.Add(Me.columnOrderItemType)
            ' Decimal column. This one and ItemQuantity, OrderItemWeight and OrderItemQuantity
            ' keep exact decimal values; for example, 2.50 times 3 gives 7.50 with no binary
            ' rounding.
            Me.columnItemUnitPrice = New DataColumn("ItemUnitPrice", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemUnitPrice.Caption = "Item Unit Price"
            Me.columnItemUnitPrice.DefaultValue = Convert.DBNull
            Me.columnItemUnitPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemUnitPrice.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Description", "Item Unit Price")
            Me.columnItemUnitPrice.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("IsInReader", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.InternalName", "ItemUnitPrice")
            Me.Columns.Add(Me.columnItemUnitPrice)
            Me.columnItemQuantity = New DataColumn("ItemQuantity", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemQuantity.Caption = "Item Quantity"
            Me.columnItemQuantity.DefaultValue = Convert.DBNull
            Me.columnItemQuantity.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnItemQuantity.ExtendedProperties.Add("Description", "Item Quantity")
            Me.columnItemQuantity.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("IsInReader", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "ItemQuantity")
            Me.Columns.Add(Me.columnItemQuantity)
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderItemWeight.Caption = "Order Item Weight"
            Me.columnOrderItemWeight.DefaultValue = Convert.DBNull
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Description", "Order Item Weight")
            Me.columnOrderItemWeight.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemWeight")
            Me.Columns.Add(Me.columnOrderItemWeight)
            Me.columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderItemQuantity.Caption = "Order Item Quantity"
            Me.columnOrderItemQuantity.DefaultValue = Convert.DBNull
            Me.columnOrderItemQuantity.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Description", "Order Item Quantity")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemQuantity")
            Me.Columns.Add(Me.columnOrderItemQuantity)
            Me.columnProductPick = New DataColumn("ProductPick", GetType(System.Boolean), "", MappingType.Element)
            Me.columnProductPick.Caption = "Product Pick"
            Me.columnProductPick.DefaultValue = Convert.DBNull
            Me.columnProductPick.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPick.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPick.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnProductPick.ExtendedProperties.Add("Description", "Product Pick")
            Me.columnProductPick.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPick.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPick.ExtendedProperties.Add("Deklarit.InternalName", "ProductPick")
            Me.Columns.Add(Me.columnProductPick)
            Me.columnPriceChangeReason = New DataColumn("PriceChangeReason", GetType(System.String), "", MappingType.Element)
            Me.columnPriceChangeReason.Caption = "Price Change Reason"
            Me.columnPriceChangeReason.DefaultValue = Convert.DBNull
            Me.columnPriceChangeReason.ExtendedProperties.Add("IsKey", "false")
            Me.columnPriceChangeReason.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnPriceChangeReason.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Description", "Price Change Reason")
            Me.columnPriceChangeReason.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnPriceChangeReason.ExtendedProperties.Add("IsInReader", "true")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.InternalName", "PriceChangeReason")
            Me.Columns.Add(Me.columnPriceChangeReason)
            Me.columnOrderItemNote = New DataColumn("OrderItemNote", GetType(System.String), "", MappingType.Element)
            Me.columnOrderItemNote.Caption = "Order Item Note"
            Me.columnOrderItemNote.DefaultValue = Convert.DBNull
            Me.columnOrderItemNote.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemNote.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemNote.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderItemNote.ExtendedProperties.Add("Description", "Order Item Note")
            Me.columnOrderItemNote.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemNote.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemNote")
            Me.Columns.Add(Me.columnOrderItemNote)
            Me.columnInPickingList = New DataColumn("InPickingList", GetType(System.Boolean), "", MappingType.Element)
            Me.columnInPickingList.Caption = "In Picking List"
            Me.columnInPickingList.DefaultValue = Convert.DBNull
            Me.columnInPickingList.ExtendedProperties.Add("IsKey", "false")
            Me.columnInPickingList.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnInPickingList.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnInPickingList.ExtendedProperties.Add("Description", "In Picking List")
            Me.columnInPickingList.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnInPickingList.ExtendedProperties.Add("IsInReader", "true")
            Me.columnInPickingList.ExtendedProperties.Add("Deklarit.InternalName", "InPickingList")
            Me.Columns.Add(Me.columnInPickingList)
            ' OrderDetailsID sits at ordinal 19. Nothing in this table enforces its uniqueness,
            ' since no primary key or unique constraint is declared.
            Me.columnOrderDetailsID = New DataColumn("OrderDetailsID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderDetailsID.Caption = "Order Details ID"
            Me.columnOrderDetailsID.DefaultValue = Convert.DBNull
            Me.columnOrderDetailsID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderDetailsID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderDetailsID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Description", "Order Details ID")
            Me.columnOrderDetailsID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderDetailsID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Deklarit.InternalName", "OrderDetailsID")
            Me.Columns.Add(Me.columnOrderDetailsID)
            Me.columnOrderItemPickInfo = New DataColumn("OrderItemPickInfo", GetType(System.String), "", MappingType.Element)
            Me.columnOrderItemPickInfo.Caption = "Order Item Pick Info"
            Me.columnOrderItemPickInfo.DefaultValue = Convert.DBNull
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("Description", "Order Item Pick Info")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemPickInfo.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemPickInfo")
            Me.Columns.Add(Me.columnOrderItemPickInfo)

            ' Table-level metadata, stored as plain strings; it does not change how the DataTable
            ' behaves.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "OrdersDetails")
            Me.ExtendedProperties.Add("Description", "OrdersDetails")
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast holds. The row starts detached, with
        ''' every column DBNull, until AddOrdersDetailsRow adds it.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Return CType(Me.NewRow, OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' Every row the base table builds, whether from NewRow or from loading, is created here.
        ''' That is what keeps the casts in Item, NewOrdersDetailsRow and the event overrides valid.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' The base table uses this type when it allocates row arrays, so arrays it returns hold
        ''' OrdersDetailsRow objects.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The base handler runs first, so untyped RowChanged listeners are notified before typed
        ''' ones. The typed event is raised only when it has handlers, which avoids building event
        ''' args nobody reads.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' OrdersDetailsRowChangedEvent is the backing delegate field that Visual Basic
            ' generates for the event. It is Nothing when no handler is attached.
            If (Not Me.OrdersDetailsRowChangedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a change is applied. As with the other overrides, the untyped base event
        ''' fires first.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.OrdersDetailsRowChangingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after a row has been marked Deleted. The row is still reachable through e.Row,
        ''' but its current values can no longer be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.OrdersDetailsRowDeletedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a row is marked Deleted, while its values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.OrdersDetailsRowDeletingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once rather than marking it Deleted. A removed row
        ''' leaves no pending deletion for a data adapter to send.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row over OrdersDetailsDataTable. A getter on a DBNull column throws StrongTypingException; check
    ''' Is...Null first.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' Cached owning table, used by every accessor to reach the typed column fields. It is set
        ''' once, when the row is built.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        ''' <summary>
        ''' The builder comes from the table's NewRowFromBuilder, so Me.Table is always an
        ''' OrdersDetailsDataTable and the cast cannot fail.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        ''' <summary>
        ''' The getter casts the stored object. DBNull cannot convert to Integer, so the resulting
        ''' InvalidCastException is rethrown as StrongTypingException with the original as its inner
        ''' exception. The setter stores the value through the same column.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                Try
                    ' Example: a row loaded with OrderID 42 returns 42. The same row after
                    ' SetOrderIDNull throws StrongTypingException here.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True when the column holds DBNull, which is every new row's starting state given the
        ''' column defaults.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull. Afterwards IsOrderIDNull returns True and the OrderID getter throws.
        ''' </summary>
        Public Sub SetOrderIDNull()
            MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null checkout date throws on read instead of returning Date.MinValue, so callers
        ''' filtering by date should test IsOrderCheckoutDateNull first.
        ''' </summary>
        Public Property OrderCheckoutDate() As Date
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderCheckoutDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderCheckoutDateColumn)
        End Function

        Public Sub SetOrderCheckoutDateNull()
            MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn) = Convert.DBNull
        End Sub

        Public Property ProductID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrdersDetails.ProductIDColumn) = Value
            End Set
        End Property

        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductIDColumn)
        End Function

        Public Sub SetProductIDNull()
            MyBase.Item(Me.tableOrdersDetails.ProductIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' With Option Strict Off, CType on DBNull to String still throws InvalidCastException. A
        ''' null string column therefore throws rather than returning Nothing or an empty string.
        ''' </summary>
        Public Property ProductPLUCode() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductPLUCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductPLUCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPLUCodeColumn)
        End Function

        Public Sub SetProductPLUCodeNull()
            MyBase.Item(Me.tableOrdersDetails.ProductPLUCodeColumn) = Convert.DBNull
        End Sub

        Public Property ProductDescription() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Typed access to the CyhperType column, with the same DBNull behaviour as the other
        ''' string properties.
        ''' </summary>
        Public Property CyhperType() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.CyhperTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CyhperType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.CyhperTypeColumn) = Value
            End Set
        End Property

        Public Function IsCyhperTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CyhperTypeColumn)
        End Function

        Public Sub SetCyhperTypeNull()
            MyBase.Item(Me.tableOrdersDetails.CyhperTypeColumn) = Convert.DBNull
        End Sub

        Public Property CompanyTypeDesc() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.CompanyTypeDescColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTypeDesc because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.CompanyTypeDescColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTypeDescNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTypeDescColumn)
        End Function

        Public Sub SetCompanyTypeDescNull()
            MyBase.Item(Me.tableOrdersDetails.CompanyTypeDescColumn) = Convert.DBNull
        End Sub

        Public Property ProductType() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductTypeColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductTypeColumn)
        End Function

        Public Sub SetProductTypeNull()
            MyBase.Item(Me.tableOrdersDetails.ProductTypeColumn) = Convert.DBNull
        End Sub

        Public Property ProductPackaging() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductPackagingColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPackaging because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductPackagingColumn) = Value
            End Set
        End Property

        Public Function IsProductPackagingNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPackagingColumn)
        End Function

        Public Sub SetProductPackagingNull()
            MyBase.Item(Me.tableOrdersDetails.ProductPackagingColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null Boolean throws on read instead of reading as False.
        ''' </summary>
        Public Property OrderItemWeightBased() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemWeightBasedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrdersDetails.OrderItemWeightBasedColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightBasedColumn)
        End Function

        Public Sub SetOrderItemWeightBasedNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemWeightBasedColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemType() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemTypeColumn)
        End Function

        Public Sub SetOrderItemTypeNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Example: a stored 12.345 returns 12.345 exactly, since the column and the property are
        ''' both Decimal.
        ''' </summary>
        Public Property ItemUnitPrice() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemUnitPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn) = Value
            End Set
        End Property

        Public Function IsItemUnitPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemUnitPriceColumn)
        End Function

        Public Sub SetItemUnitPriceNull()
            MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn) = Convert.DBNull
        End Sub

        Public Property ItemQuantity() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn) = Value
            End Set
        End Property

        Public Function IsItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemQuantityColumn)
        End Function

        Public Sub SetItemQuantityNull()
            MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same pattern as the other decimal properties. Whether OrderItemWeight or
        ''' OrderItemQuantity is filled for a given row is decided by the query, not here.
        ''' </summary>
        Public Property OrderItemWeight() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
        End Function

        Public Sub SetOrderItemWeightNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemQuantity() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemQuantityColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.OrderItemQuantityColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemQuantityColumn)
        End Function

        Public Sub SetOrderItemQuantityNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemQuantityColumn) = Convert.DBNull
        End Sub

        Public Property ProductPick() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductPickColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPick because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrdersDetails.ProductPickColumn) = Value
            End Set
        End Property

        Public Function IsProductPickNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPickColumn)
        End Function

        Public Sub SetProductPickNull()
            MyBase.Item(Me.tableOrdersDetails.ProductPickColumn) = Convert.DBNull
        End Sub

        Public Property PriceChangeReason() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.PriceChangeReasonColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value PriceChangeReason because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.PriceChangeReasonColumn) = Value
            End Set
        End Property

        Public Function IsPriceChangeReasonNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.PriceChangeReasonColumn)
        End Function

        Public Sub SetPriceChangeReasonNull()
            MyBase.Item(Me.tableOrdersDetails.PriceChangeReasonColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemNote() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.OrderItemNoteColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemNoteNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemNoteColumn)
        End Function

        Public Sub SetOrderItemNoteNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemNoteColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null InPickingList throws on read; test IsInPickingListNull first.
        ''' </summary>
        Public Property InPickingList() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.InPickingListColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value InPickingList because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrdersDetails.InPickingListColumn) = Value
            End Set
        End Property

        Public Function IsInPickingListNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.InPickingListColumn)
        End Function

        Public Sub SetInPickingListNull()
            MyBase.Item(Me.tableOrdersDetails.InPickingListColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Typed access to OrderDetailsID, with the same DBNull-to-StrongTypingException behaviour
        ''' as OrderID.
        ''' </summary>
        Public Property OrderDetailsID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderDetailsIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderDetailsID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrdersDetails.OrderDetailsIDColumn) = Value
            End Set
        End Property

        Public Function IsOrderDetailsIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderDetailsIDColumn)
        End Function

        Public Sub SetOrderDetailsIDNull()
            MyBase.Item(Me.tableOrdersDetails.OrderDetailsIDColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemPickInfo() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemPickInfoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemPickInfo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.OrderItemPickInfoColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemPickInfoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemPickInfoColumn)
        End Function

        Public Sub SetOrderItemPickInfoNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemPickInfoColumn) = Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class OrdersDetailsRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Both fields are set only by the constructor and exposed read-only, so handlers see the
        ''' row and action exactly as they were when the event fired.
        ''' </summary>
        Private eventRow As OrdersDetailsRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Built by the table's On... overrides from the base event's row and action.
        ''' </summary>
        Public Sub New(ByVal row As OrdersDetailsRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' The row the event concerns, already typed, so handlers need no cast.
        ''' </summary>
        Public ReadOnly Property Row() As OrdersDetailsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' What happened to the row, for example DataRowAction.Add when a row joins the table or
        ''' DataRowAction.Change when a value is modified.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Signature shared by all four typed row events; sender is the OrdersDetailsDataTable that
    ''' raised the event.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

End Class
