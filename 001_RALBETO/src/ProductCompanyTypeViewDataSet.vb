''' <summary>
''' Holds a strongly typed, in-memory dataset with one table named "Product", whose ten columns
''' carry product codes, descriptions, type texts, a price and two flags, plus string metadata kept
''' in extended properties. ProductDataTable defines the columns and builds ProductRow objects, and
''' each row reaches its values through the column references the table caches; the dataset in turn
''' caches its table. Those cached references must be rebound by InitVars whenever the tables are
''' built by some path other than InitClass: after cloning, after reading XML and in the
''' serialization constructor. Row change and delete notifications from the base table are raised
''' again as typed events carrying a ProductRow and its DataRowAction.
''' </summary>
<System.Serializable()>  _
Public Class ProductCompanyTypeViewDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the table named "Product" in Tables. InitClass sets it, and InitVars
    ''' refreshes it after any path that replaces the tables, so it can be Nothing if read XML held
    ''' no such table.
    ''' </summary>
    Private tableProduct As ProductDataTable

    ''' <summary>
    ''' Content visibility tells the component designer to persist the table's contents rather than
    ''' the property reference itself.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Product() As ProductDataTable
        Get
            Return Me.tableProduct
        End Get
    End Property

#Region "Constructors"
    ''' <summary>
    ''' The parameterless constructor builds the full schema through InitClass, so every new
    ''' instance starts with an empty Product table and its metadata in place.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.InitClass
    End Sub
#End Region

#Region "XML Schema"
    ''' <summary>
    ''' Produces the schema by writing it into a memory buffer and parsing it back, which gives
    ''' callers an XmlSchema object that matches the current tables and columns.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream positioned at its end. Rewinding to zero lets the reader
        ' start at the first byte; without it the read would see no content.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Replaces the whole contents from XML. The XML is read into a scratch DataSet first, then its
    ''' settings and data are copied into this instance, so the typed table ends up holding the
    ''' rows.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Reset drops the existing tables and relations. The cached tableProduct field stays stale
        ' from here until InitVars runs at the end.
        Me.Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' An empty typed shell with the same name is added before Merge. Merge then fills this
        ' ProductDataTable, and new rows come from its row builder, so they are ProductRow
        ' objects. Without the shell, Merge would add a plain DataTable.
        If (Not (ds.Tables("Product")) Is Nothing) Then
            Me.Tables.Add(New ProductDataTable(ds.Tables("Product")))
        End If
        ' Dataset-level settings are copied across before the merge, so the merged table inherits
        ' them; EnforceConstraints in particular is in effect while rows arrive.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' preserveChanges False lets incoming values overwrite matching rows.
        ' MissingSchemaAction.Add copies the scratch table's columns into the empty typed shell,
        ' because the copy constructor adds none.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Rebinds the cached table and column fields by name to the objects that exist after the
        ' merge.
        Me.InitVars
    End Sub

    ''' <summary>
    ''' Deserialization constructor. When the stream stored a schema string, the schema is rebuilt
    ''' from it the same way ReadXmlSerializable does. Otherwise InitClass supplies the fixed
    ''' schema. In both cases the row data is loaded afterwards.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New
        ' GetValue returns Nothing when the stored entry is null, and that case sends control to
        ' the InitClass branch below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),String)
        If Not strSchema Is Nothing Then
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' Same shell-then-merge order as in ReadXmlSerializable: the typed table must exist
            ' under the name "Product" before Merge adds the columns read from the schema.
            If (Not (ds.Tables("Product")) Is Nothing) Then
                Me.Tables.Add(New ProductDataTable(ds.Tables("Product")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' InitClass sets both cached fields itself, so this branch needs no InitVars call.
            Me.InitClass
        End If
        ' Runs after the schema is in place, because the data it loads is placed into the tables
        ' that already exist.
        Me.GetSerializationData(info, context)
    End Sub
#End Region

#Region "InitClass"
    ''' <summary>
    ''' Builds the schema for a new instance: the name, the XML namespace, the one typed table and
    ''' fixed metadata strings. ExtendedProperties and Tables both reject a duplicate key or name,
    ''' so this must run only once per instance.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "ProductCompanyTypeViewDataSet"
        Me.Namespace = "http://www.tempuri.org/ProductCompanyTypeView"
        ' The field is assigned before Tables.Add, so the cache and the collection refer to the
        ' same table object.
        Me.tableProduct = New ProductDataTable
        Me.Tables.Add(Me.tableProduct)
        ' These entries are plain string pairs for other code to read. They do not change how the
        ' DataSet or its tables behave.
        Me.ExtendedProperties.Add("DataAdapterName", "ProductCompanyTypeViewDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2046")
        Me.ExtendedProperties.Add("DataSetName", "ProductCompanyTypeViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductCompanyTypeViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "ProductCompanyTypeView")
        Me.ExtendedProperties.Add("ObjectDescription", "ProductCompanyTypeView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "Product")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub
#End Region

#Region ". . ."

    ''' <summary>
    ''' The base clone copies the schema without data. InitVars then points the copy's cached fields
    ''' at the copy's own table and columns, not at this instance's.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As ProductCompanyTypeViewDataSet = CType(MyBase.Clone,ProductCompanyTypeViewDataSet)
        cln.InitVars
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by name. If no table is named "Product", the lookup gives Nothing and the
    ''' guard skips the column rebind.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableProduct = CType(Me.Tables("Product"),ProductDataTable)
        If (Not (Me.tableProduct) Is Nothing) Then
            Me.tableProduct.InitVars
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returning False keeps the component designer from persisting the Tables collection. The
    ''' schema is rebuilt by InitClass or by the schema-reading paths instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The component model finds this by its ShouldSerialize naming convention for the Product
    ''' property. Returning False means the designer never writes that property out.
    ''' </summary>
    Private Function ShouldSerializeProduct() As Boolean
        Return False
    End Function

#Region "Event ChangeRow"
    ''' <summary>
    ''' Handler signature shared by the four typed row events of ProductDataTable.
    ''' </summary>
    <System.Serializable()>  _
    Public Delegate Sub ProductRowChangeEventHandler(ByVal sender As Object, ByVal e As ProductRowChangeEvent)

    ''' <summary>
    ''' Immutable event arguments: the row and the action are fixed at construction and exposed
    ''' read-only.
    ''' </summary>
    Public Class ProductRowChangeEvent
        Inherits System.EventArgs
        Private eventRow As ProductRow

        Private eventAction As System.Data.DataRowAction

        ''' <summary>
        ''' The action is passed through unchanged from the base DataRowChangeEventArgs, for example
        ''' Add, Change or Delete.
        ''' </summary>
        Public Sub New(ByVal row As ProductRow, ByVal action As System.Data.DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ProductRow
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
#End Region

#Region "Table"
    ''' <summary>
    ''' Typed table holding the ten product columns. It creates ProductRow instances, caches each
    ''' column in a field for the row accessors, and enumerates its Rows collection directly.
    ''' </summary>
    <System.Serializable()>  _
    Public Class ProductDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

#Region "Fields"
        ''' <summary>
        ''' Each column field is set by InitClass for new tables and by InitVars for tables built
        ''' elsewhere. ProductRow reads and writes through these references.
        ''' </summary>
        Private columnProductPLUCode As DataColumn

        Private columnProductEANBarcode As DataColumn

        Private columnProductDescription As DataColumn

        Private columnCyhperType As DataColumn

        Private columnCompanyTypeDesc As DataColumn

        Private columnProductType As DataColumn

        Private columnProductPackaging As DataColumn

        Private columnProductPrice As DataColumn

        Private columnProductWeightBased As DataColumn

        Private columnProductInactive As DataColumn

#End Region

#Region "Constructors and Initializer"
        ''' <summary>
        ''' Used by the dataset's InitClass. The table gets the fixed name "Product" and builds its
        ''' columns immediately.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Product")
            Me.InitClass
        End Sub

        ''' <summary>
        ''' After the base class restores columns and rows from the stream, InitVars binds the
        ''' cached column fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from another table and adds no columns, which is why
        ''' callers merge the columns in afterwards. The source table must belong to a DataSet,
        ''' since that DataSet's settings are read.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' CaseSensitive, Locale and Namespace are copied only where the source differs from
            ' its DataSet. When they match, this table keeps inheriting them from whichever
            ' dataset it joins.
            If (Not (table.CaseSensitive = table.DataSet.CaseSensitive)) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared through their culture names, so two culture objects with the
            ' same name count as equal.
            If (Not (table.Locale.ToString = table.DataSet.Locale.ToString)) Then
                Me.Locale = table.Locale
            End If
            If (Not (table.Namespace = table.DataSet.Namespace)) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub
#End Region

        ''' <summary>
        ''' Shortcut for Rows.Count; deleted rows that remain in the collection are still counted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#Region "Column Property"
        Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
            Get
                Return Me.columnProductPLUCode
            End Get
        End Property

        Public ReadOnly Property ProductEANBarcodeColumn() As DataColumn
            Get
                Return Me.columnProductEANBarcode
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductDescription
            End Get
        End Property

        Public ReadOnly Property CyhperTypeColumn() As DataColumn
            Get
                Return Me.columnCyhperType
            End Get
        End Property

        Public ReadOnly Property CompanyTypeDescColumn() As DataColumn
            Get
                Return Me.columnCompanyTypeDesc
            End Get
        End Property

        Public ReadOnly Property ProductTypeColumn() As DataColumn
            Get
                Return Me.columnProductType
            End Get
        End Property

        Public ReadOnly Property ProductPackagingColumn() As DataColumn
            Get
                Return Me.columnProductPackaging
            End Get
        End Property

        Public ReadOnly Property ProductPriceColumn() As DataColumn
            Get
                Return Me.columnProductPrice
            End Get
        End Property

        Public ReadOnly Property ProductWeightBasedColumn() As DataColumn
            Get
                Return Me.columnProductWeightBased
            End Get
        End Property

        Public ReadOnly Property ProductInactiveColumn() As DataColumn
            Get
                Return Me.columnProductInactive
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Indexes into Rows and casts the result. An index outside 0 to Count minus 1 throws from
        ''' the rows collection. The cast holds because NewRowFromBuilder creates every row.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ProductRow
            Get
                Return CType(Me.Rows(index),ProductRow)
            End Get
        End Property

#Region "ChangedRow"
        ''' <summary>
        ''' Each of the four events is raised after the matching base notification, and only when at
        ''' least one handler is attached.
        ''' </summary>
        Public Event ProductRowChanged As ProductRowChangeEventHandler

        Public Event ProductRowChanging As ProductRowChangeEventHandler

        Public Event ProductRowDeleted As ProductRowChangeEventHandler

        Public Event ProductRowDeleting As ProductRowChangeEventHandler

#End Region

#Region "Add Row Data Table"
        ''' <summary>
        ''' Adds a row that must have come from this table's NewProductRow. A row already in a
        ''' table, or one created by another table, is rejected by the rows collection.
        ''' </summary>
        Public Overloads Sub AddProductRow(ByVal row As ProductRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and adds a row in one step, and returns it so the caller can keep a
        ''' reference.
        ''' </summary>
        Public Overloads Function AddProductRow(ByVal productPLUCode As String, ByVal productEANBarcode As Long, ByVal productDescription As String, ByVal cyhperType As String, ByVal companyTypeDesc As String, ByVal productType As String, ByVal productPackaging As String, ByVal productPrice As Decimal, ByVal productWeightBased As Boolean, ByVal productInactive As Boolean) As ProductRow

            Dim rowProductRow As ProductRow = CType(Me.NewRow,ProductRow)
            ' New Object(9) has upper bound 9, so it holds ten values at indexes 0 to 9. They are
            ' assigned by position, so their order must match the order in which InitClass adds
            ' the columns. Reordering either side would put values into the wrong columns.
            rowProductRow.ItemArray = New Object(9) {productPLUCode, productEANBarcode, productDescription, cyhperType, companyTypeDesc, productType, productPackaging, productPrice, productWeightBased, productInactive}
            ' Adding the row fires the changing and changed notifications, and through them the
            ' typed events.
            Me.Rows.Add(rowProductRow)
            Return rowProductRow
        End Function
#End Region

#Region "..."
        ''' <summary>
        ''' Returns the rows collection's enumerator, so items come out typed as Object and callers
        ''' cast them to ProductRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' As in the dataset's Clone, InitVars rebinds the copy's cached column fields to the
        ''' copy's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As ProductDataTable = CType(MyBase.Clone,ProductDataTable)
            cln.InitVars
            Return cln
        End Function
#End Region

#Region "Init Column Field"
        ''' <summary>
        ''' Lookups are by column name. A name missing from the collection leaves its field Nothing,
        ''' so these names must match the ones InitClass uses.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductEANBarcode = MyBase.Columns("ProductEANBarcode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnCyhperType = MyBase.Columns("CyhperType")
            Me.columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
            Me.columnProductType = MyBase.Columns("ProductType")
            Me.columnProductPackaging = MyBase.Columns("ProductPackaging")
            Me.columnProductPrice = MyBase.Columns("ProductPrice")
            Me.columnProductWeightBased = MyBase.Columns("ProductWeightBased")
            Me.columnProductInactive = MyBase.Columns("ProductInactive")
        End Sub

        ''' <summary>
        ''' Creates the ten columns in a fixed order, matching the positional ItemArray in
        ''' AddProductRow, and attaches string metadata to each. Calling this again on a table that
        ''' already has them fails, because column names must be unique.
        ''' </summary>
        Public Sub InitClass()
            ' The empty expression string makes this an ordinary stored column, and
            ' MappingType.Element writes its values as XML elements.
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String),"", System.Data.MappingType.Element)
            Me.columnProductPLUCode.Caption =  "Product PLU Code"
            ' MaxLength is enforced on assignment: a 16-character code is accepted, while a
            ' 17-character one makes the row setter throw.
            Me.columnProductPLUCode.MaxLength = 16
            ' With a DBNull default, every column of a new row starts as DBNull, and the typed
            ' getters throw until a value is assigned.
            Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductPLUCode.ExtendedProperties.Add("IsKey", "false")
            ' Entries such as ReadOnly and AllowDBNulls are metadata strings only. They leave the
            ' column's own ReadOnly and AllowDBNull settings at their defaults, so the column can
            ' still be written and can still hold DBNull.
            Me.columnProductPLUCode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductPLUCode.ExtendedProperties.Add("Description", "Product PLU Code")
            Me.columnProductPLUCode.ExtendedProperties.Add("Length", "16")
            Me.columnProductPLUCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
            MyBase.Columns.Add(Me.columnProductPLUCode)
            Me.columnProductEANBarcode = New DataColumn("ProductEANBarcode", GetType(System.Int64),"", System.Data.MappingType.Element)
            Me.columnProductEANBarcode.Caption =  "Product EAN Barcode"
            Me.columnProductEANBarcode.DefaultValue = System.Convert.DBNull
            Me.columnProductEANBarcode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductEANBarcode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductEANBarcode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductEANBarcode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductEANBarcode.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductEANBarcode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductEANBarcode.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductEANBarcode.ExtendedProperties.Add("Description", "Product EAN Barcode")
            Me.columnProductEANBarcode.ExtendedProperties.Add("Length", "12")
            Me.columnProductEANBarcode.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductEANBarcode.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductEANBarcode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductEANBarcode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductEANBarcode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductEANBarcode.ExtendedProperties.Add("Deklarit.InternalName", "ProductEANBarcode")
            MyBase.Columns.Add(Me.columnProductEANBarcode)
            ' Only the metadata records a length of 500 here. No MaxLength is set, so the column
            ' itself does not limit the string's length.
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String),"", System.Data.MappingType.Element)
            Me.columnProductDescription.Caption =  "Product Description"
            Me.columnProductDescription.DefaultValue = System.Convert.DBNull
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            ' This IsKey entry is only a string. No PrimaryKey or unique constraint is set on the
            ' table, so rows with equal descriptions are accepted.
            Me.columnProductDescription.ExtendedProperties.Add("IsKey", "true")
            Me.columnProductDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductDescription.ExtendedProperties.Add("Description", "Product Description")
            Me.columnProductDescription.ExtendedProperties.Add("Length", "500")
            Me.columnProductDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductDescription.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductDescription.ExtendedProperties.Add("DomainType", "NoteType")
            Me.columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
            MyBase.Columns.Add(Me.columnProductDescription)
            ' The column name is used exactly as spelled: InitVars, the row accessors and any XML
            ' or merge source must all use this same spelling.
            Me.columnCyhperType = New DataColumn("CyhperType", GetType(System.String),"", System.Data.MappingType.Element)
            Me.columnCyhperType.Caption =  "Cyhper Type"
            Me.columnCyhperType.MaxLength = 20
            Me.columnCyhperType.DefaultValue = System.Convert.DBNull
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCyhperType.ExtendedProperties.Add("IsKey", "false")
            Me.columnCyhperType.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCyhperType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCyhperType.ExtendedProperties.Add("Description", "Cyhper Type")
            Me.columnCyhperType.ExtendedProperties.Add("Length", "20")
            Me.columnCyhperType.ExtendedProperties.Add("Decimals", "0")
            Me.columnCyhperType.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCyhperType.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCyhperType.ExtendedProperties.Add("Deklarit.InternalName", "CyhperType")
            MyBase.Columns.Add(Me.columnCyhperType)
            Me.columnCompanyTypeDesc = New DataColumn("CompanyTypeDesc", GetType(System.String),"", System.Data.MappingType.Element)
            Me.columnCompanyTypeDesc.Caption =  "Company Type"
            Me.columnCompanyTypeDesc.MaxLength = 50
            Me.columnCompanyTypeDesc.DefaultValue = System.Convert.DBNull
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Description", "Company Type")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeDesc")
            MyBase.Columns.Add(Me.columnCompanyTypeDesc)
            Me.columnProductType = New DataColumn("ProductType", GetType(System.String),"", System.Data.MappingType.Element)
            Me.columnProductType.Caption =  "Product Type"
            Me.columnProductType.MaxLength = 50
            Me.columnProductType.DefaultValue = System.Convert.DBNull
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductType.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductType.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductType.ExtendedProperties.Add("Description", "Product Type")
            Me.columnProductType.ExtendedProperties.Add("Length", "50")
            Me.columnProductType.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductType.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductType.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.InternalName", "ProductType")
            MyBase.Columns.Add(Me.columnProductType)
            Me.columnProductPackaging = New DataColumn("ProductPackaging", GetType(System.String),"", System.Data.MappingType.Element)
            Me.columnProductPackaging.Caption =  "Product Packaging"
            Me.columnProductPackaging.MaxLength = 50
            Me.columnProductPackaging.DefaultValue = System.Convert.DBNull
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductPackaging.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPackaging.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductPackaging.ExtendedProperties.Add("Description", "Product Packaging")
            Me.columnProductPackaging.ExtendedProperties.Add("Length", "50")
            Me.columnProductPackaging.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductPackaging.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.InternalName", "ProductPackaging")
            MyBase.Columns.Add(Me.columnProductPackaging)
            ' Stored as Decimal. The Length and Decimals entries below are metadata and do not
            ' round or limit the stored value.
            Me.columnProductPrice = New DataColumn("ProductPrice", GetType(System.Decimal),"", System.Data.MappingType.Element)
            Me.columnProductPrice.Caption =  "Product Price"
            Me.columnProductPrice.DefaultValue = System.Convert.DBNull
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPrice.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPrice.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductPrice.ExtendedProperties.Add("Description", "Product Price")
            Me.columnProductPrice.ExtendedProperties.Add("Length", "5")
            Me.columnProductPrice.ExtendedProperties.Add("Decimals", "2")
            Me.columnProductPrice.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductPrice.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnProductPrice.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductPrice.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.InternalName", "ProductPrice")
            MyBase.Columns.Add(Me.columnProductPrice)
            Me.columnProductWeightBased = New DataColumn("ProductWeightBased", GetType(System.Boolean),"", System.Data.MappingType.Element)
            Me.columnProductWeightBased.Caption =  "Product Weight Based"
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
            Me.columnProductWeightBased.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductWeightBased.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.InternalName", "ProductWeightBased")
            MyBase.Columns.Add(Me.columnProductWeightBased)
            Me.columnProductInactive = New DataColumn("ProductInactive", GetType(System.Boolean),"", System.Data.MappingType.Element)
            Me.columnProductInactive.Caption =  "Product Inactive"
            Me.columnProductInactive.DefaultValue = System.Convert.DBNull
            Me.columnProductInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductInactive.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductInactive.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnProductInactive.ExtendedProperties.Add("Description", "Product Inactive")
            Me.columnProductInactive.ExtendedProperties.Add("Length", "1")
            Me.columnProductInactive.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductInactive.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductInactive.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnProductInactive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductInactive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductInactive.ExtendedProperties.Add("Deklarit.InternalName", "ProductInactive")
            MyBase.Columns.Add(Me.columnProductInactive)
            ' Table-level metadata strings, stored like the column entries and not acted on by the
            ' table itself.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "Product")
        End Sub
#End Region

        ''' <summary>
        ''' Returns a detached row with every column DBNull. It joins the table only when passed to
        ''' AddProductRow.
        ''' </summary>
        Public Function NewProductRow() As ProductRow
            Dim rowProductRow As ProductRow = CType(Me.NewRow,ProductRow)
            Return rowProductRow
        End Function

        ''' <summary>
        ''' The base NewRow calls this, so every row created by this table, including rows added
        ''' during a merge, is a ProductRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ProductRow(builder)
        End Function

        ''' <summary>
        ''' Reports ProductRow as the row type to the base table, consistent with NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(ProductRow)
        End Function

        ''' <summary>
        ''' The base handler runs first, so base listeners see the change before the typed ones.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The null test on the event's hidden backing field skips building an argument object
            ' when no handler is attached.
            If (Not (Me.ProductRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductRowChanged(Me, New ProductRowChangeEvent(CType(e.Row,ProductRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ProductRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductRowChanging(Me, New ProductRowChangeEvent(CType(e.Row,ProductRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductRowDeleted(Me, New ProductRowChangeEvent(CType(e.Row,ProductRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductRowDeleting(Me, New ProductRowChangeEvent(CType(e.Row,ProductRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection instead of marking it Deleted, so later
        ''' change tracking has no record of it.
        ''' </summary>
        Public Sub RemoveProductRow(ByVal row As ProductRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
#End Region

#Region "Row"
    ''' <summary>
    ''' Typed row with one property per column, plus null test and null setter helpers. Each
    ''' accessor goes through the column references cached on its table.
    ''' </summary>
    Public Class ProductRow
        Inherits DataRow
        ''' <summary>
        ''' Set once in the constructor; every accessor depends on it and on that table's cached
        ''' column fields.
        ''' </summary>
        Private tableProduct As ProductDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Table is available at this point because the builder ties the new row to the table
            ' creating it, and that table is always a ProductDataTable.
            Me.tableProduct = CType(Me.Table,ProductDataTable)
        End Sub

#Region "P. L. U."
        ''' <summary>
        ''' Casting DBNull to String raises InvalidCastException, which is rethrown as
        ''' StrongTypingException with a clearer message. Call IsProductPLUCodeNull first when the
        ''' value may be unset.
        ''' </summary>
        Public Property ProductPLUCode() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductPLUCodeColumn),String)
                Catch e As System.InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Assignment goes through the row indexer, so column checks such as MaxLength
                ' apply here, and the table's change events fire.
                Me(Me.tableProduct.ProductPLUCodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' True while the column holds DBNull, which is also its default in a new row.
        ''' </summary>
        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPLUCodeColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull directly. The metadata marks this column as not nullable, but that does
        ''' not stop the write.
        ''' </summary>
        Public Sub SetProductPLUCodeNull()
            Me(Me.tableProduct.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub
#End Region

#Region "EAN Barcode"
        ''' <summary>
        ''' Same DBNull-to-exception handling as the other getters, for an Int64 column; a null
        ''' barcode cannot be read as 0.
        ''' </summary>
        Public Property ProductEANBarcode() As Long
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductEANBarcodeColumn),Long)
                Catch e As System.InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductEANBarcode because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductEANBarcodeColumn) = value
            End Set
        End Property

        Public Function IsProductEANBarcodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductEANBarcodeColumn)
        End Function

        Public Sub SetProductEANBarcodeNull()
            Me(Me.tableProduct.ProductEANBarcodeColumn) = System.Convert.DBNull
        End Sub
#End Region

#Region "Product Description"
        ''' <summary>
        ''' Like the other string getters, this throws StrongTypingException on DBNull. An empty
        ''' string is a valid non-null value and is returned as is.
        ''' </summary>
        Public Property ProductDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductDescriptionColumn),String)
                Catch e As System.InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductDescriptionColumn) = value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            Me(Me.tableProduct.ProductDescriptionColumn) = System.Convert.DBNull
        End Sub
#End Region

#Region "C. T."
        ''' <summary>
        ''' Accessor for the column spelled "CyhperType"; the same getter, setter and null-helper
        ''' pattern applies.
        ''' </summary>
        Public Property CyhperType() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.CyhperTypeColumn),String)
                Catch e As System.InvalidCastException
                    Throw New StrongTypingException("Cannot get value CyhperType because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.CyhperTypeColumn) = value
            End Set
        End Property

        Public Function IsCyhperTypeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.CyhperTypeColumn)
        End Function

        Public Sub SetCyhperTypeNull()
            Me(Me.tableProduct.CyhperTypeColumn) = System.Convert.DBNull
        End Sub
#End Region

#Region "Company Type"
        ''' <summary>
        ''' The metadata marks this column as nullable, yet the getter still throws on DBNull, so
        ''' callers should test IsCompanyTypeDescNull first.
        ''' </summary>
        Public Property CompanyTypeDesc() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.CompanyTypeDescColumn),String)
                Catch e As System.InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTypeDesc because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.CompanyTypeDescColumn) = value
            End Set
        End Property

        Public Function IsCompanyTypeDescNull() As Boolean
            Return Me.IsNull(Me.tableProduct.CompanyTypeDescColumn)
        End Function

        Public Sub SetCompanyTypeDescNull()
            Me(Me.tableProduct.CompanyTypeDescColumn) = System.Convert.DBNull
        End Sub
#End Region

#Region "P. T."
        ''' <summary>
        ''' Same pattern; the metadata allows nulls here, so the null check before reading matters
        ''' in practice.
        ''' </summary>
        Public Property ProductType() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductTypeColumn),String)
                Catch e As System.InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductType because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductTypeColumn) = value
            End Set
        End Property

        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTypeColumn)
        End Function

        Public Sub SetProductTypeNull()
            Me(Me.tableProduct.ProductTypeColumn) = System.Convert.DBNull
        End Sub
#End Region

#Region "P. P."
        ''' <summary>
        ''' Same pattern; another column that the metadata marks as nullable, so check before
        ''' reading.
        ''' </summary>
        Public Property ProductPackaging() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductPackagingColumn),String)
                Catch e As System.InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPackaging because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductPackagingColumn) = value
            End Set
        End Property

        Public Function IsProductPackagingNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPackagingColumn)
        End Function

        Public Sub SetProductPackagingNull()
            Me(Me.tableProduct.ProductPackagingColumn) = System.Convert.DBNull
        End Sub
#End Region

#Region "P. P."
        ''' <summary>
        ''' Returns the stored Decimal unchanged. Precision is whatever was assigned, for example
        ''' 12.345 stays 12.345 despite the two-decimal metadata.
        ''' </summary>
        Public Property ProductPrice() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductPriceColumn),Decimal)
                Catch e As System.InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPrice because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The Decimal is stored as given; no rounding happens on assignment.
                Me(Me.tableProduct.ProductPriceColumn) = value
            End Set
        End Property

        Public Function IsProductPriceNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPriceColumn)
        End Function

        Public Sub SetProductPriceNull()
            Me(Me.tableProduct.ProductPriceColumn) = System.Convert.DBNull
        End Sub
#End Region

#Region "P. W. B."
        ''' <summary>
        ''' A Boolean read of an unset value throws rather than returning False, so a new row must
        ''' have this set before it is read.
        ''' </summary>
        Public Property ProductWeightBased() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductWeightBasedColumn),Boolean)
                Catch e As System.InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductWeightBasedColumn) = value
            End Set
        End Property

        Public Function IsProductWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductWeightBasedColumn)
        End Function

        Public Sub SetProductWeightBasedNull()
            Me(Me.tableProduct.ProductWeightBasedColumn) = System.Convert.DBNull
        End Sub
#End Region

#Region "P. I."
        ''' <summary>
        ''' Same as ProductWeightBased: DBNull is never read as False; the getter throws instead.
        ''' </summary>
        Public Property ProductInactive() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductInactiveColumn),Boolean)
                Catch e As System.InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductInactive because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductInactiveColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Lets callers tell an unset flag from a False one before reading ProductInactive.
        ''' </summary>
        Public Function IsProductInactiveNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductInactiveColumn)
        End Function

        ''' <summary>
        ''' After this call, reading ProductInactive throws until a Boolean is assigned again.
        ''' </summary>
        Public Sub SetProductInactiveNull()
            Me(Me.tableProduct.ProductInactiveColumn) = System.Convert.DBNull
        End Sub
#End Region

    End Class

#End Region

End Class
