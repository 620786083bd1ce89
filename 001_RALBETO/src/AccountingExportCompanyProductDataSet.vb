''' <summary>
''' Defines a typed, serializable DataSet that holds one table of order line details. Each row joins
''' order, company, species and product data with an item's total price, weight and quantity.
''' Building an instance with no arguments creates the schema in code through InitClass. The binary
''' deserialization constructor and ReadXmlSerializable instead rebuild the schema from serialized
''' form: they register an empty typed table and merge the untyped content into it, then call
''' InitVars, as Clone does, to rebind the cached table field and the table's seventeen cached
''' column fields by name, on which every typed accessor depends. The table builds every row through
''' NewRowFromBuilder, so rows are always OrdersDetailsRow objects, and it re-raises the base row
''' events as typed events.
''' </summary>
<Serializable()>  _
Public Class AccountingExportCompanyProductDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached typed reference to the single table. It is not separate state: whenever the table set
    ''' is rebuilt by Reset, deserialization or Clone, InitVars re-reads it from Tables by name, so
    ''' it stays valid only because InitVars runs after each of those.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Content visibility tells the designer serializer to persist the table's contents rather than
    ''' assign a new table object to the property. The property has no setter, so callers reach the
    ''' table only through this getter.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            ' This is Nothing only when the data set was rebuilt from a schema that has no
            ' "OrdersDetails" table, because InitVars then finds nothing to bind.
            Return Me.tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' Parameterless construction builds the full schema in code, so a new instance already holds
    ''' the empty OrdersDetails table with all its columns and needs no schema file.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.InitClass
    End Sub

    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written into memory and read back, which turns it into an XmlSchema object
        ' for the XML serializer. The Nothing encoding argument lets the writer fall back to
        ' UTF-8.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream positioned after the last byte. Rewinding to 0 is required;
        ' otherwise XmlSchema.Read would start at the end and find no document.
        stream.Position = 0
        ' A Nothing validation handler means schema errors surface as exceptions instead of being
        ' passed to a callback.
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds this instance from XML written by the XML serializer. The document first goes into
    ''' a plain DataSet. Only the recognised table is then recreated as the typed class before the
    ''' data is merged in, so its rows arrive as OrdersDetailsRow objects.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Reset clears the existing tables, relations and data, so the typed table can be added
        ' again under the same name without a duplicate-name error.
        Me.Reset
        Dim ds As DataSet = New DataSet
        ' Reading into an untyped DataSet loads both schema and rows. A document without an
        ' OrdersDetails table yields no such table, and the typed field is later left Nothing.
        ds.ReadXml(reader)
        If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
            ' The copying constructor takes only the name and table-level settings, not columns or
            ' rows, and Merge below supplies both. Because a typed table with that name is already
            ' present, merged rows land in it rather than in a new untyped table.
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If
        ' Data-set-level settings are taken from the loaded document, so the rebuilt instance
        ' reports the same name, prefix, namespace, locale, case rule and constraint setting as
        ' the data it was read from.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' PreserveChanges set to False lets incoming values replace current ones.
        ' MissingSchemaAction.Add creates every column found in the source but absent here, and
        ' every other table too. Example: a document whose OrdersDetails has only OrderID and
        ' OrderNo yields a typed table with exactly those two columns, and the other fifteen
        ' column fields stay Nothing after InitVars.
        Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
        ' Merge added columns after the typed table object was created, so InitVars must run last
        ' to bind tableOrdersDetails and every column field by name. Skipping it would leave the
        ' typed accessors with no columns to read through.
        Me.InitVars
    End Sub

    ''' <summary>
    ''' Binary deserialization path. The schema travels as an XML string under the "XmlSchema" key,
    ''' so the table structure is rebuilt from it here, and the row data is restored afterwards by
    ''' GetSerializationData.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New
        ' SerializationInfo.GetValue throws when the key is absent, so a stream without the schema
        ' entry fails here rather than reaching the InitClass branch.
        Dim schema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),String)
        If (Not (schema) Is Nothing) Then
            Dim ds As DataSet = New DataSet
            ' Only the schema is read here, so the untyped DataSet has tables and columns but no
            ' rows yet.
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(schema)))
            ' This is the same substitution as in ReadXmlSerializable: an empty typed table is
            ' registered under the expected name before Merge adds its columns.
            If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
                Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a schema-only DataSet brings over table and column definitions only; the
            ' rows come later.
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' A Nothing schema string means the stream carried no schema, so the default structure
            ' from InitClass is built instead.
            Me.InitClass
        End If
        ' This runs after both branches because it loads the serialized rows into the tables built
        ' above, so the schema must already be in place.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the default schema: it names the data set, creates and registers the OrdersDetails
    ''' table, and attaches string metadata as extended properties. DataSet itself does not act on
    ''' any of these entries.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "AccountingExportCompanyProductDataSet"
        Me.Namespace = "http://www.tempuri.org/AccountingExportCompanyProduct"
        Me.tableOrdersDetails = New OrdersDetailsDataTable
        ' Tables.Add rejects a second table with the same name, and ExtendedProperties.Add rejects
        ' a repeated key. InitClass may therefore run only once per instance, on a data set that
        ' holds no OrdersDetails table yet.
        Me.Tables.Add(Me.tableOrdersDetails)
        Me.ExtendedProperties.Add("DataAdapterName", "AccountingExportCompanyProductDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2077")
        Me.ExtendedProperties.Add("DataSetName", "AccountingExportCompanyProductDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IAccountingExportCompanyProductDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "AccountingExportCompanyProduct")
        Me.ExtendedProperties.Add("ObjectDescription", "AccountingExportCompanyProduct")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
    End Sub

    Public Overrides Function Clone() As DataSet
        ' MyBase.Clone copies structure but not rows into a new instance of this same type, so the
        ' cast holds. InitVars then rebinds the clone's typed field to the table found by name in
        ' the clone's own Tables collection.
        Dim cln As AccountingExportCompanyProductDataSet = CType(MyBase.Clone,AccountingExportCompanyProductDataSet)
        cln.InitVars
        Return cln
    End Function

    Friend Sub InitVars()
        ' The lookup is by name. It gives Nothing when no such table exists, and CType throws
        ' InvalidCastException if a table named OrdersDetails exists but is a plain DataTable
        ' rather than the typed class.
        Me.tableOrdersDetails = CType(Me.Tables("OrdersDetails"),OrdersDetailsDataTable)
        ' When the table is absent, the field stays Nothing and column binding is skipped, so the
        ' OrdersDetails property simply returns Nothing.
        If (Not (Me.tableOrdersDetails) Is Nothing) Then
            Me.tableOrdersDetails.InitVars
        End If
    End Sub

    ''' <summary>
    ''' Returning False tells the component-model serializer not to persist the Tables collection;
    ''' InitClass recreates the table whenever an instance is constructed.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function

    ''' <summary>
    ''' The relation collection is likewise kept out of designer persistence; InitClass defines no
    ''' relations for this data set.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function

    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return false
    End Function

    ''' <summary>
    ''' This is the handler signature for the four typed row events. Listeners receive the typed row
    ''' and its action instead of the general DataRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

    ''' <summary>
    ''' Typed table for order line details. Its fixed column set is defined in InitClass, column
    ''' references are cached for typed access, row creation is overridden to produce
    ''' OrdersDetailsRow, and row events are re-raised in typed form.
    ''' </summary>
    <Serializable()>
    Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Each column field is set either by InitClass, which creates the column, or by InitVars,
        ''' which finds an existing one by name. Every typed accessor on OrdersDetailsRow reads
        ''' through these fields.
        ''' </summary>
        Private columnOrderID As DataColumn

        Private columnOrderAccountID As DataColumn

        Private columnOrderedDate As DataColumn

        Private columnOrderNo As DataColumn

        Private columnOrderCheckoutDate As DataColumn

        Private columnCompanyID As DataColumn

        Private columnCompanyCode As DataColumn

        Private columnCompanyName As DataColumn

        Private columnCompanyTruckRunNo As DataColumn

        Private columnSpecieDescription As DataColumn

        Private columnProductID As DataColumn

        Private columnProductPLUCode As DataColumn

        Private columnProductDescription As DataColumn

        Private columnItemTotalPrice As DataColumn

        Private columnOrderItemWeight As DataColumn

        Private columnOrderItemQuantity As DataColumn

        Private columnProductWeightBased As DataColumn

        ''' <summary>
        ''' Used for the default schema. The table gets the name "OrdersDetails", which is the name
        ''' the data set's InitVars looks up, and its columns are then created.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Binary serialization of a standalone table. The base class restores columns and rows, so
        ''' only the column fields need rebinding.
        ''' </summary>
        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Creates an empty table that carries another table's name and table-level settings, but
        ''' no columns, constraints or rows. Callers must add the columns afterwards, as the data
        ''' set does through Merge, and then bind them with InitVars. The source table must belong
        ''' to a DataSet, because its DataSet is read for each comparison below.
        ''' </summary>
        Friend Sub New(table As DataTable)
            MyBase.New(table.TableName)
            ' Case sensitivity, locale and namespace are copied only where the source table
            ' overrode its data set's value; where they match, the new table inherits from the
            ' data set it joins. Example: if the source data set uses en-US and the source table
            ' de-DE, this table gets de-DE; if both use en-US, it follows its own data set.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string names, so two CultureInfo objects for the same
            ' culture count as equal.
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, minimum capacity and display expression are copied unconditionally, whatever
            ' the data set holds.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Equals Rows.Count, which includes rows marked Deleted, since those stay in the
        ''' collection until changes are accepted.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The column properties expose the same DataColumn objects the typed row accessors use,
        ''' for indexing rows, setting captions or binding. Each returns Nothing if InitVars found
        ''' no column of that name.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn As DataColumn
            Get
                Return Me.columnOrderID
            End Get
        End Property

        Public ReadOnly Property OrderAccountIDColumn As DataColumn
            Get
                Return Me.columnOrderAccountID
            End Get
        End Property

        Public ReadOnly Property OrderedDateColumn As DataColumn
            Get
                Return Me.columnOrderedDate
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn As DataColumn
            Get
                Return Me.columnOrderNo
            End Get
        End Property

        Public ReadOnly Property OrderCheckoutDateColumn As DataColumn
            Get
                Return Me.columnOrderCheckoutDate
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn As DataColumn
            Get
                Return Me.columnCompanyID
            End Get
        End Property

        Public ReadOnly Property CompanyCodeColumn As DataColumn
            Get
                Return Me.columnCompanyCode
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn As DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyTruckRunNoColumn As DataColumn
            Get
                Return Me.columnCompanyTruckRunNo
            End Get
        End Property

        Public ReadOnly Property SpecieDescriptionColumn As DataColumn
            Get
                Return Me.columnSpecieDescription
            End Get
        End Property

        Public ReadOnly Property ProductIDColumn As DataColumn
            Get
                Return Me.columnProductID
            End Get
        End Property

        Public ReadOnly Property ProductPLUCodeColumn As DataColumn
            Get
                Return Me.columnProductPLUCode
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn As DataColumn
            Get
                Return Me.columnProductDescription
            End Get
        End Property

        Public ReadOnly Property ItemTotalPriceColumn As DataColumn
            Get
                Return Me.columnItemTotalPrice
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightColumn As DataColumn
            Get
                Return Me.columnOrderItemWeight
            End Get
        End Property

        Public ReadOnly Property OrderItemQuantityColumn As DataColumn
            Get
                Return Me.columnOrderItemQuantity
            End Get
        End Property

        Public ReadOnly Property ProductWeightBasedColumn As DataColumn
            Get
                Return Me.columnProductWeightBased
            End Get
        End Property

        ''' <summary>
        ''' The index is zero-based into Rows, and an index outside 0 to Count - 1 throws from the
        ''' row collection. The cast cannot fail, because every row is created through
        ''' NewRowFromBuilder.
        ''' </summary>
        Default Public ReadOnly Property Item(index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' These are the typed counterparts of the base RowChanged, RowChanging, RowDeleted and
        ''' RowDeleting events. Each is raised right after the base event for the same change.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        ''' <summary>
        ''' Adds a row made by NewOrdersDetailsRow. The row must be detached and created by this
        ''' table; the row collection throws for a row already in a table or made by another table.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and adds a row in one call. The integer, date, decimal and Boolean
        ''' parameters cannot carry DBNull, so rows that need those columns unset must be built with
        ''' NewOrdersDetailsRow and the SetXNull methods.
        ''' </summary>
        Public Overloads Function AddOrdersDetailsRow(orderID As Integer, orderAccountID As String, orderedDate As Date, orderNo As String, orderCheckoutDate As Date, companyID As Integer, companyCode As String, companyName As String, companyTruckRunNo As Integer, specieDescription As String, productID As Integer, productPLUCode As String, productDescription As String, itemTotalPrice As Decimal, orderItemWeight As Decimal, orderItemQuantity As Decimal, productWeightBased As Boolean) As OrdersDetailsRow
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
            ' Values are assigned by position, so this array must follow the table's column order.
            ' With the default schema that is the order of InitClass: seventeen columns, from
            ' OrderID to ProductWeightBased.
            Dim columnValuesArray() As Object = New Object() {orderID, orderAccountID, orderedDate, orderNo, orderCheckoutDate, companyID, companyCode, companyName, companyTruckRunNo, specieDescription, productID, productPLUCode, productDescription, itemTotalPrice, orderItemWeight, orderItemQuantity, productWeightBased}
            ' Setting ItemArray checks each value against its column. For example, an orderNo
            ' longer than 24 characters is rejected here with an exception, before the row is
            ' added.
            rowOrdersDetailsRow.ItemArray = columnValuesArray
            ' Adding raises RowChanging and RowChanged with action Add, and through the overrides
            ' below the typed events as well.
            Me.Rows.Add(rowOrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' Enumerates the Rows collection directly, so For Each over the table yields
        ''' OrdersDetailsRow objects typed as Object, including rows marked Deleted.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' DataTable.Clone copies structure but not rows into a new instance of this type. InitVars
        ''' then binds the column fields to the clone's own columns by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Binds each column field by name. A column missing from Columns leaves its field Nothing,
        ''' and any typed row accessor that reads that column then fails. This must be called after
        ''' the columns exist and again after any operation that replaces them.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderID = Me.Columns("OrderID")
            Me.columnOrderAccountID = Me.Columns("OrderAccountID")
            Me.columnOrderedDate = Me.Columns("OrderedDate")
            Me.columnOrderNo = Me.Columns("OrderNo")
            Me.columnOrderCheckoutDate = Me.Columns("OrderCheckoutDate")
            Me.columnCompanyID = Me.Columns("CompanyID")
            Me.columnCompanyCode = Me.Columns("CompanyCode")
            Me.columnCompanyName = Me.Columns("CompanyName")
            Me.columnCompanyTruckRunNo = Me.Columns("CompanyTruckRunNo")
            Me.columnSpecieDescription = Me.Columns("SpecieDescription")
            Me.columnProductID = Me.Columns("ProductID")
            Me.columnProductPLUCode = Me.Columns("ProductPLUCode")
            Me.columnProductDescription = Me.Columns("ProductDescription")
            Me.columnItemTotalPrice = Me.Columns("ItemTotalPrice")
            Me.columnOrderItemWeight = Me.Columns("OrderItemWeight")
            Me.columnOrderItemQuantity = Me.Columns("OrderItemQuantity")
            Me.columnProductWeightBased = Me.Columns("ProductWeightBased")
        End Sub

        Public Sub InitClass()
            ' Every column follows the same pattern: a stored, element-mapped column of a fixed
            ' CLR type, a caption, DBNull as the default so a new row starts with each value
            ' unset, then string metadata in ExtendedProperties. Entries such as ReadOnly,
            ' AllowDBNulls and Length are descriptive only, because the column's own ReadOnly and
            ' AllowDBNull properties are not set from them. OrderID, for instance, still accepts
            ' DBNull and can be written.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            Me.columnOrderID.DefaultValue = System.Convert.DBNull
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
            ' Columns are added in a fixed order that defines their positions, and
            ' AddOrdersDetailsRow relies on this order when it sets ItemArray.
            Me.Columns.Add(Me.columnOrderID)
            Me.columnOrderAccountID = New DataColumn("OrderAccountID", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderAccountID.Caption = "Order Account ID"
            ' MaxLength is the only limit here that the table enforces on a string column.
            ' Assigning a 51-character OrderAccountID throws, while 50 characters are accepted.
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
            Me.Columns.Add(Me.columnOrderAccountID)
            ' Date columns store System.DateTime. The attached Length and Decimals entries are
            ' metadata only and do not restrict which DateTime values the column accepts.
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
            Me.Columns.Add(Me.columnOrderedDate)
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
            ' This 24-character limit is checked by the column on every assignment, including
            ' through ItemArray.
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
            Me.Columns.Add(Me.columnOrderNo)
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
            Me.Columns.Add(Me.columnOrderCheckoutDate)
            ' Like OrderID, this is Int32 with a DBNull default. Its metadata marks nulls as
            ' allowed, unlike OrderID's, but both columns accept DBNull in the table itself.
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
            Me.Columns.Add(Me.columnCompanyID)
            Me.columnCompanyCode = New DataColumn("CompanyCode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyCode.Caption = "Company Code"
            ' The code is limited to 20 characters. The RightTrim entry is only metadata; the
            ' column does not trim values, so "AB  " is stored with its trailing spaces.
            Me.columnCompanyCode.MaxLength = 20
            Me.columnCompanyCode.DefaultValue = System.Convert.DBNull
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCode.ExtendedProperties.Add("Description", "Company Code")
            Me.columnCompanyCode.ExtendedProperties.Add("Length", "20")
            Me.columnCompanyCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("RightTrim", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCode")
            Me.Columns.Add(Me.columnCompanyCode)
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
            Me.Columns.Add(Me.columnCompanyName)
            ' This Int32 column has no MaxLength, and its Length entry limits nothing in the
            ' table.
            Me.columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnCompanyTruckRunNo.Caption = "Company Truck Run No"
            Me.columnCompanyTruckRunNo.DefaultValue = System.Convert.DBNull
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Description", "Company Truck Run No")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Length", "6")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTruckRunNo")
            Me.Columns.Add(Me.columnCompanyTruckRunNo)
            ' The species text is limited to 50 characters by MaxLength.
            Me.columnSpecieDescription = New DataColumn("SpecieDescription", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnSpecieDescription.Caption = "Specie Description"
            Me.columnSpecieDescription.MaxLength = 50
            Me.columnSpecieDescription.DefaultValue = System.Convert.DBNull
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnSpecieDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnSpecieDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSpecieDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSpecieDescription.ExtendedProperties.Add("Description", "Specie Description")
            Me.columnSpecieDescription.ExtendedProperties.Add("Length", "50")
            Me.columnSpecieDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnSpecieDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnSpecieDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.InternalName", "SpecieDescription")
            Me.Columns.Add(Me.columnSpecieDescription)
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
            Me.Columns.Add(Me.columnProductID)
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            ' The PLU code is limited to 16 characters by MaxLength.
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
            Me.Columns.Add(Me.columnProductPLUCode)
            ' No MaxLength is set on this string column, so the table accepts descriptions of any
            ' length, and the Length entry is metadata only.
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
            Me.Columns.Add(Me.columnProductDescription)
            ' The three measure columns use System.Decimal, so a value such as 12.345 keeps all
            ' its digits. No rounding follows from the type or Decimals entries in the metadata.
            Me.columnItemTotalPrice = New DataColumn("ItemTotalPrice", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnItemTotalPrice.Caption = "Item Total Price"
            Me.columnItemTotalPrice.DefaultValue = System.Convert.DBNull
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnItemTotalPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemTotalPrice.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Description", "Item Total Price")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Length", "5")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Decimals", "2")
            Me.columnItemTotalPrice.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnItemTotalPrice.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.InternalName", "ItemTotalPrice")
            Me.Columns.Add(Me.columnItemTotalPrice)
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
            Me.Columns.Add(Me.columnOrderItemWeight)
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
            Me.Columns.Add(Me.columnOrderItemQuantity)
            ' With a DBNull default, a row can hold True, False or unset here, and the typed
            ' getter throws when it is unset.
            Me.columnProductWeightBased = New DataColumn("ProductWeightBased", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnProductWeightBased.Caption = "Product Weight Based"
            Me.columnProductWeightBased.DefaultValue = System.Convert.DBNull
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductWeightBased.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductWeightBased.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnProductWeightBased.ExtendedProperties.Add("Description", "Product Weight Based")
            Me.columnProductWeightBased.ExtendedProperties.Add("Length", "1")
            Me.columnProductWeightBased.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductWeightBased.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnProductWeightBased.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.InternalName", "ProductWeightBased")
            Me.Columns.Add(Me.columnProductWeightBased)
            ' Table-level metadata; nothing in this class reads it.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "OrdersDetails")
        End Sub

        ''' <summary>
        ''' Returns a detached row. It has the table's columns, all DBNull by default, but it is not
        ''' in Rows until AddOrdersDetailsRow(row) adds it.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' Every row this table creates, whether by NewRow, by adding values, by loading or by
        ''' merging, is built here, which is why casts to OrdersDetailsRow elsewhere always succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' Reports the row type to the base table, which uses it when it creates arrays of rows,
        ''' for example for Select results.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The base handler runs first, so listeners of the untyped RowChanged see the change
        ''' before OrdersDetailsRowChanged handlers do. e.Action is passed through unchanged, for
        ''' example Add, Change, Commit or Rollback.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Changing is raised before the change is applied, and an exception thrown by any handler
        ''' propagates out of the operation that triggered it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Deleted fires once the row is marked Deleted. Its current values can then no longer be
        ''' read through the typed properties, because a deleted row has no current version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Deleting fires while the row still holds its values, so handlers can still read them.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Remove detaches the row at once. DataRow.Delete, by contrast, marks a row Deleted and
        ''' keeps it until changes are accepted, so a removed row leaves no Deleted record behind
        ''' for later change processing. Passing a row that is not in this table throws.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row with one property per column, plus an IsXNull and SetXNull pair for each. Getters
    ''' fail with StrongTypingException on DBNull, so callers check IsXNull first.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' Cached once from Me.Table at construction. Accessors read column references through it,
        ''' so they use whatever column fields the table holds at call time.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        Friend Sub New(rb As DataRowBuilder)
            MyBase.New(rb)
            ' Rows are built only by OrdersDetailsDataTable.NewRowFromBuilder, so Me.Table is
            ' always that typed table and this cast holds.
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        Public Property OrderID As Integer
            Get
                Try
                    ' The value is read through the cached DataColumn. DBNull cannot be cast to
                    ' Integer, so the InvalidCastException is caught and rethrown as
                    ' StrongTypingException, with the original kept as the inner exception.
                    ' Example: after SetOrderIDNull, reading OrderID throws while IsOrderIDNull
                    ' returns True.
                    Return CType(Me(Me.tableOrdersDetails.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try

            End Get
            Set(value As Integer)
                ' The column checks the assigned value, and setting it marks an attached Unchanged
                ' row as Modified.
                Me(Me.tableOrdersDetails.OrderIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' IsNull tests the current value for DBNull. Use it before the getter, which throws
        ''' instead of returning a default.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function

        Public Sub SetOrderIDNull()
            ' Storing DBNull is the only way to clear a value-typed column through this class:
            ' assigning Nothing to the Integer property stores 0, not a null.
            Me(Me.tableOrdersDetails.OrderIDColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderAccountID As String
            Get
                Try
                    ' Strings follow the same rule: DBNull does not convert to String, so an unset
                    ' OrderAccountID throws rather than returning Nothing.
                    Return CType(Me(Me.tableOrdersDetails.OrderAccountIDColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
                End Try

            End Get
            Set(value As String)
                ' The column's 50-character limit applies here, so a longer string throws on
                ' assignment.
                Me(Me.tableOrdersDetails.OrderAccountIDColumn) = value
            End Set
        End Property

        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderAccountIDColumn)
        End Function

        Public Sub SetOrderAccountIDNull()
            Me(Me.tableOrdersDetails.OrderAccountIDColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderedDate As System.DateTime
            Get
                Try
                    ' The stored DateTime is returned as it is, and a date that was never set
                    ' throws rather than returning DateTime.MinValue.
                    Return CType(Me(Me.tableOrdersDetails.OrderedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try

            End Get
            Set(value As System.DateTime)
                Me(Me.tableOrdersDetails.OrderedDateColumn) = value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
        End Function

        Public Sub SetOrderedDateNull()
            Me(Me.tableOrdersDetails.OrderedDateColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderNo As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try

            End Get
            Set(value As String)
                ' The column's 24-character limit applies, and a longer order number throws here.
                Me(Me.tableOrdersDetails.OrderNoColumn) = value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            Me(Me.tableOrdersDetails.OrderNoColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderCheckoutDate As System.DateTime
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderCheckoutDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
                End Try

            End Get
            Set(value As System.DateTime)
                Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = value
            End Set
        End Property

        Public Function IsOrderCheckoutDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderCheckoutDateColumn)
        End Function

        Public Sub SetOrderCheckoutDateNull()
            Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyID As Integer
            Get
                Try
                    ' The Integer properties all follow the OrderID pattern. Because the column
                    ' default is DBNull, a row from NewOrdersDetailsRow throws here until a value
                    ' is set.
                    Return CType(Me(Me.tableOrdersDetails.CompanyIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try

            End Get
            Set(value As Integer)
                Me(Me.tableOrdersDetails.CompanyIDColumn) = value
            End Set
        End Property

        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyIDColumn)
        End Function

        Public Sub SetCompanyIDNull()
            Me(Me.tableOrdersDetails.CompanyIDColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyCode As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCode because it is DBNull.", e)
                End Try

            End Get
            Set(value As String)
                ' The column's 20-character limit applies, and a longer code throws here.
                Me(Me.tableOrdersDetails.CompanyCodeColumn) = value
            End Set
        End Property

        Public Function IsCompanyCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyCodeColumn)
        End Function

        Public Sub SetCompanyCodeNull()
            Me(Me.tableOrdersDetails.CompanyCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyName As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try

            End Get
            Set(value As String)
                Me(Me.tableOrdersDetails.CompanyNameColumn) = value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            Me(Me.tableOrdersDetails.CompanyNameColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyTruckRunNo As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
                End Try

            End Get
            Set(value As Integer)
                Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = value
            End Set
        End Property

        Public Function IsCompanyTruckRunNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTruckRunNoColumn)
        End Function

        Public Sub SetCompanyTruckRunNoNull()
            Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = System.Convert.DBNull
        End Sub

        Public Property SpecieDescription As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.SpecieDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SpecieDescription because it is DBNull.", e)
                End Try

            End Get
            Set(value As String)
                ' The column's 50-character limit applies to the species text.
                Me(Me.tableOrdersDetails.SpecieDescriptionColumn) = value
            End Set
        End Property

        Public Function IsSpecieDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.SpecieDescriptionColumn)
        End Function

        Public Sub SetSpecieDescriptionNull()
            Me(Me.tableOrdersDetails.SpecieDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductID As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ProductIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try

            End Get
            Set(value As Integer)
                Me(Me.tableOrdersDetails.ProductIDColumn) = value
            End Set
        End Property

        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductIDColumn)
        End Function

        Public Sub SetProductIDNull()
            Me(Me.tableOrdersDetails.ProductIDColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPLUCode As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ProductPLUCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try

            End Get
            Set(value As String)
                ' The column's 16-character limit applies, and a longer PLU code throws here.
                Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPLUCodeColumn)
        End Function

        Public Sub SetProductPLUCodeNull()
            Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductDescription As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ProductDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try

            End Get
            Set(value As String)
                ' The column sets no MaxLength, so descriptions of any length are stored.
                Me(Me.tableOrdersDetails.ProductDescriptionColumn) = value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            Me(Me.tableOrdersDetails.ProductDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ItemTotalPrice As Decimal
            Get
                Try
                    ' The stored Decimal comes back with its full scale, so 12.50 is returned as
                    ' 12.50.
                    Return CType(Me(Me.tableOrdersDetails.ItemTotalPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemTotalPrice because it is DBNull.", e)
                End Try

            End Get
            Set(value As Decimal)
                Me(Me.tableOrdersDetails.ItemTotalPriceColumn) = value
            End Set
        End Property

        Public Function IsItemTotalPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemTotalPriceColumn)
        End Function

        Public Sub SetItemTotalPriceNull()
            Me(Me.tableOrdersDetails.ItemTotalPriceColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemWeight As Decimal
            Get
                Try
                    ' Weight and quantity are separate Decimal columns, each nullable on its own.
                    ' A row may carry either, both or neither, and nothing in this class ties them
                    ' to ProductWeightBased.
                    Return CType(Me(Me.tableOrdersDetails.OrderItemWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
                End Try

            End Get
            Set(value As Decimal)
                Me(Me.tableOrdersDetails.OrderItemWeightColumn) = value
            End Set
        End Property

        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
        End Function

        Public Sub SetOrderItemWeightNull()
            Me(Me.tableOrdersDetails.OrderItemWeightColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemQuantity As Decimal
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderItemQuantityColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemQuantity because it is DBNull.", e)
                End Try

            End Get
            Set(value As Decimal)
                Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = value
            End Set
        End Property

        Public Function IsOrderItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemQuantityColumn)
        End Function

        Public Sub SetOrderItemQuantityNull()
            Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductWeightBased As Boolean
            Get
                Try
                    ' An unset flag throws here rather than reading as False. Test
                    ' IsProductWeightBasedNull to tell unset apart from False.
                    Return CType(Me(Me.tableOrdersDetails.ProductWeightBasedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductWeightBased because it is DBNull.", e)
                End Try

            End Get
            Set(value As Boolean)
                Me(Me.tableOrdersDetails.ProductWeightBasedColumn) = value
            End Set
        End Property

        Public Function IsProductWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductWeightBasedColumn)
        End Function

        Public Sub SetProductWeightBasedNull()
            ' After this call IsProductWeightBasedNull returns True and the getter throws until a
            ' value is assigned again.
            Me(Me.tableOrdersDetails.ProductWeightBasedColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event data for the typed row events: the affected row and the DataRowAction taken from the
    ''' base event arguments, both fixed at construction.
    ''' </summary>
    Public Class OrdersDetailsRowChangeEvent
        Inherits EventArgs

        Private eventRow As OrdersDetailsRow

        Private eventAction As DataRowAction

        ''' <summary>
        ''' The row is held by reference, so handlers read its values as they are when the handler
        ''' runs, not a snapshot taken at the event.
        ''' </summary>
        Public Sub New(row As OrdersDetailsRow, action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row As OrdersDetailsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
