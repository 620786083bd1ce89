' Defines a strongly typed ADO.NET DataSet with one table, Product, which has sixteen typed
' product columns, and a typed row class that reads and writes each column through a property.
' ProductViewDataSet builds the table in its InitClass. The table's InitClass creates the columns
' and keeps references to them in fields, and every ProductRow reads its values through those
' cached column references. When the tables are rebuilt by some other path (XML reading, binary
' deserialization, cloning), the cached fields point at the wrong objects, so InitVars must run
' afterwards to look the table and its columns up again by name. Row add, change and delete
' notifications from the base DataTable are raised again as typed events that carry the
' ProductRow.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Xml
Imports System.Runtime.Serialization
Imports System.ComponentModel


''' <summary>
''' Marked serializable so binary formatters can persist it. The base DataSet writes the schema and
''' data, and the protected constructor taking SerializationInfo reads them back.
''' </summary>
<Serializable()> _
Public Class ProductViewDataSet
    Inherits DataSet


#Region "Tables of the DataSet"

    ''' <summary>
    ''' Cached shortcut to the Product table; the Tables collection owns the table itself. InitVars
    ''' refreshes this field, so after any step that replaces the tables it is only correct once
    ''' InitVars has run. It is Nothing when the set has no table named Product.
    ''' </summary>
    Private tableProduct As ProductViewDataSet.ProductDataTable

#End Region

#Region "DataTables of the DataSet"

    ''' <summary>
    ''' Content visibility makes the designer serialize the members of the table object rather than
    ''' assign the property, which is read-only.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Product() As ProductViewDataSet.ProductDataTable
        Get
            ' Returns the cached field rather than searching Tables, so callers get Nothing after
            ' an XML read or deserialization that supplied no Product table.
            Return Me.tableProduct
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Normal construction path. InitClass creates and registers the Product table with all sixteen
    ''' columns, so a new instance accepts rows without loading any schema.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub


    ' Required for Serialization friendly code
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema

        ' Round-trips the schema through memory. The DataSet writes its XSD into the stream, and
        ' XmlSchema.Read parses it back into an object model for the caller that asked for the
        ' schema.
        Dim stream As New IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinds after writing. Without this the reader would start at the end of the stream and
        ' find no schema to parse.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)

    End Function

    ' Required for Serialization friendly code
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Reset clears the existing tables, relations and settings, including the table that
        ' InitClass created, so the incoming document fully replaces the current content.
        Me.Reset()
        ' Reads into an untyped DataSet first so its schema and data can be copied across. The
        ' typed table is then created empty, and Merge supplies its columns and rows.
        Dim ds As New DataSet()
        ds.ReadXml(reader)
        ' The typed table is added only when the incoming XML contains a Product table. Otherwise
        ' this set ends with no Product table, and InitVars leaves the cached field Nothing.
        If ds.Tables("Product") IsNot Nothing Then
            ' The copying constructor takes the name and settings of the table that was read, but
            ' none of its columns; those arrive with the Merge below.
            Me.Tables.Add(New ProductViewDataSet.ProductDataTable(ds.Tables("Product")))
        End If
        ' Set-level values are copied before Merge, so the added table inherits the incoming case
        ' sensitivity and locale unless its copying constructor pinned its own values.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False the incoming values are taken as they are, and
        ' MissingSchemaAction.Add adds any column or table this set lacks; this is how the empty
        ' typed table gets its columns. Example: an XML Product table with only ProductID and
        ' ProductPrice gives the typed table exactly those two columns, and InitVars then leaves
        ' the other fourteen column fields Nothing.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Must follow the merge, because only now do the table and its columns exist under the
        ' names that InitVars looks up.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. It does not chain to the base serialization constructor. It
    ''' rebuilds the tables from the stored XSD string and then loads the rows itself.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        ' The schema string stored under XmlSchema selects the path. When it is present, the
        ' tables come from that schema; when it is Nothing, the default layout from InitClass is
        ' used.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If strSchema IsNot Nothing Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here, so ds has tables and columns but no rows. The rows
            ' come from GetSerializationData at the end of the constructor.
            ds.ReadXmlSchema(New XmlTextReader(New IO.StringReader(strSchema)))
            If ds.Tables("Product") IsNot Nothing Then
                ' Same copy-then-merge sequence as ReadXmlSerializable, except that here only
                ' structure is merged.
                Me.Tables.Add(New ProductViewDataSet.ProductDataTable(ds.Tables("Product")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Adds the columns from the stored schema to the empty typed table, which has none of
            ' its own yet.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Binds the cached table and column fields now that the merged structure exists.
            Me.InitVars()
        Else
            ' Fallback when no schema string was stored: the typed default table and columns are
            ' built, and the serialized data that follows must fit them.
            Me.InitClass()
        End If

        ' Loads the serialized rows into whatever tables the branches above set up. It must come
        ' last, after those tables and columns exist.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity of the set and creates its one table. It is called only from the
    ''' parameterless constructor and from the deserialization fallback, both on a set that has no
    ''' tables yet; adding a second table named Product would be rejected by the Tables collection.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "ProductViewDataSet"

        ' This namespace becomes the target namespace of the XML and schema that the set writes.
        Me.Namespace = "http://www.tempuri.org/ProductView"

        ' The table's parameterless constructor names it Product and runs its own InitClass, so
        ' all columns exist before the table is added here.
        Me.tableProduct = New ProductViewDataSet.ProductDataTable
        Me.Tables.Add(Me.tableProduct)


        ' Extended properties are string metadata stored with the set and carried into its written
        ' schema. Nothing in this file reads them, so their meaning lies with whatever code
        ' consults them.
        Me.ExtendedProperties.Add("DataAdapterName", "ProductViewDataAdapter")

        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2026")
        Me.ExtendedProperties.Add("DataSetName", "ProductViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "ProductView")
        Me.ExtendedProperties.Add("ObjectDescription", "ProductView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "Product")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")

    End Sub

    ''' <summary>
    ''' The base Clone copies structure without rows. The copy's cached table field is then rebound
    ''' by name so that it refers to the copy's own Product table.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As ProductViewDataSet = CType(MyBase.Clone, ProductViewDataSet)
        cln.InitVars()
        Return cln
    End Function


    ''' <summary>
    ''' Friend, so that the XML path, the serialization path and Clone can all call it. It looks the
    ''' table up by name; the cast fails if a table named Product exists but is not a
    ''' ProductDataTable.
    ''' </summary>
    Friend Sub InitVars()
        tableProduct = CType(Me.Tables("Product"), ProductViewDataSet.ProductDataTable)
        ' A set without a Product table is allowed. The column fields are bound only when the
        ' table exists.
        If tableProduct IsNot Nothing Then
            tableProduct.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps designer serialization from writing the Tables and Relations
    ''' collections, because InitClass creates the table whenever the set is constructed.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Follows the ShouldSerialize naming pattern, which ComponentModel finds by reflection even on
    ''' a private method, so the designer never persists the Product property either.
    ''' </summary>
    Private Function ShouldSerializeProduct() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed table for product rows. Its columns are held in fields so that ProductRow can reach
    ''' them without a lookup by name. Every row it creates is a ProductRow, because
    ''' NewRowFromBuilder is overridden.
    ''' </summary>
    <System.Serializable()> _
    Public Class ProductDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' One field per column. InitClass fills these when it creates the columns, and InitVars
        ''' fills them when the columns already exist. A field left Nothing means the column is
        ''' absent, and the matching ProductRow accessor cannot work.
        ''' </summary>
        Private columnProductID As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductEANBarcode As DataColumn
        Private columnProductAccountingCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnCompanyTypeDesc As DataColumn
        Private columnProductType As DataColumn
        Private columnProductAreaDescription As DataColumn
        Private columnProductGroupDescription As DataColumn
        Private columnCyhperType As DataColumn
        Private columnProductTypeID As DataColumn
        Private columnProductPackagingID As DataColumn
        Private columnProductPackaging As DataColumn
        Private columnProductPrice As DataColumn
        Private columnProductWeightBased As DataColumn
        Private columnProductInactive As DataColumn


        ''' <summary>
        ''' Creates a complete, empty Product table with all sixteen columns. It is Friend, so code
        ''' outside the assembly gets the table through ProductViewDataSet.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Product")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns and rows from the serialized form. InitVars
        ''' then binds the column fields to those restored columns by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Copies the name and settings of a table that was read elsewhere, but no columns,
        ''' constraints or rows; the caller's Merge supplies those. The source table's DataSet is
        ''' dereferenced below, so the source must belong to a DataSet. Both callers pass a table
        ''' that was read into one.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' Each setting is copied only when it differs from the source table's own DataSet,
            ' because a table that never set the value follows its DataSet. Copying an equal value
            ' would pin it here. Example: a source table with locale en-US inside a set using
            ' fr-FR has en-US copied; when both use fr-FR, nothing is set and the locale is
            ' inherited.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If

            ' Cultures are compared by their names through ToString.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If

            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' These three values are copied unconditionally, because a table does not inherit them
            ' from its DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub


        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that have not yet been
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The column accessors return the cached fields, so each returns Nothing for a column that
        ''' InitVars could not find.
        ''' </summary>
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

        Public ReadOnly Property ProductEANBarcodeColumn() As DataColumn
            Get
                Return Me.columnProductEANBarcode
            End Get
        End Property

        Public ReadOnly Property ProductAccountingCodeColumn() As DataColumn
            Get
                Return Me.columnProductAccountingCode
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductDescription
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

        Public ReadOnly Property ProductAreaDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductAreaDescription
            End Get
        End Property

        Public ReadOnly Property ProductGroupDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductGroupDescription
            End Get
        End Property

        Public ReadOnly Property CyhperTypeColumn() As DataColumn
            Get
                Return Me.columnCyhperType
            End Get
        End Property

        Public ReadOnly Property ProductTypeIDColumn() As DataColumn
            Get
                Return Me.columnProductTypeID
            End Get
        End Property

        Public ReadOnly Property ProductPackagingIDColumn() As DataColumn
            Get
                Return Me.columnProductPackagingID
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

        ''' <summary>
        ''' Positional access into Rows, cast to ProductRow. The cast holds because this table
        ''' creates only ProductRow objects. An out-of-range index fails inside the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProductRow
            Get
                Return CType(Me.Rows(index), ProductRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base row events. The OnRow overrides below raise them after
        ''' the base events, and handlers receive the row already cast to ProductRow.
        ''' </summary>
        Public Event ProductRowChanged As ProductRowChangeEventHandler

        Public Event ProductRowChanging As ProductRowChangeEventHandler

        Public Event ProductRowDeleted As ProductRowChangeEventHandler

        Public Event ProductRowDeleting As ProductRowChangeEventHandler

        ''' <summary>
        ''' Adds a row created by NewProductRow. Rows.Add rejects a row that already belongs to a
        ''' table or that was created by a different table.
        ''' </summary>
        Public Overloads Sub AddProductRow(ByVal row As ProductRow)
            Me.Rows.Add(CType(row, DataRow))
        End Sub

        ''' <summary>
        ''' Builds and adds a row in one step. Every value must be supplied, so this overload cannot
        ''' create a row with DBNull fields; use NewProductRow and the property setters for that.
        ''' </summary>
        Public Overloads Function AddProductRow( _
        ByVal productID As Int32 _
        , ByVal productPLUCode As String _
        , ByVal productEANBarcode As Int64 _
        , ByVal productAccountingCode As String _
        , ByVal productDescription As String _
        , ByVal companyTypeDesc As String _
        , ByVal productType As String _
        , ByVal productAreaDescription As String _
        , ByVal productGroupDescription As String _
        , ByVal cyhperType As String _
        , ByVal productTypeID As Int32 _
        , ByVal productPackagingID As Int32 _
        , ByVal productPackaging As String _
        , ByVal productPrice As Decimal _
        , ByVal productWeightBased As Boolean _
        , ByVal productInactive As Boolean _
    ) As ProductRow
            Dim rowProductRow As ProductRow = CType(Me.NewRow, ProductRow)
            ' Values are matched to columns by position, so this array must keep the column order
            ' that InitClass creates: index 0 is ProductID, 13 is ProductPrice and 15 is
            ' ProductInactive. Reordering the columns without reordering this list would put
            ' values in the wrong columns or make the type conversion fail.
            rowProductRow.ItemArray = New Object() {productID _
            , productPLUCode _
            , productEANBarcode _
            , productAccountingCode _
            , productDescription _
            , companyTypeDesc _
            , productType _
            , productAreaDescription _
            , productGroupDescription _
            , cyhperType _
            , productTypeID _
            , productPackagingID _
            , productPackaging _
            , productPrice _
            , productWeightBased _
            , productInactive _
    }
            ' Adding attaches the row in the Added state and fires the changing and changed
            ' events, so the typed events see the action Add.
            Me.Rows.Add(rowProductRow)
            Return rowProductRow
        End Function

        ''' <summary>
        ''' For Each over the table yields the DataRow objects in Rows, typed as Object, including
        ''' rows marked Deleted; reading the current values of a Deleted row throws.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' The base Clone copies the schema without rows. The copy's column fields are then rebound
        ''' by name so that they refer to the copy's columns and not to this table's.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As ProductDataTable = CType(MyBase.Clone, ProductDataTable)
            cln.InitVars()
            Return cln
        End Function


        ''' <summary>
        ''' Rebinds every column field by name after the columns were created some other way:
        ''' deserialization, cloning or a merge. A lookup by a missing name returns Nothing, so a
        ''' partial schema leaves some fields Nothing instead of failing here.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductEANBarcode = MyBase.Columns("ProductEANBarcode")
            Me.columnProductAccountingCode = MyBase.Columns("ProductAccountingCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
            Me.columnProductType = MyBase.Columns("ProductType")
            Me.columnProductAreaDescription = MyBase.Columns("ProductAreaDescription")
            Me.columnProductGroupDescription = MyBase.Columns("ProductGroupDescription")
            Me.columnCyhperType = MyBase.Columns("CyhperType")
            Me.columnProductTypeID = MyBase.Columns("ProductTypeID")
            Me.columnProductPackagingID = MyBase.Columns("ProductPackagingID")
            Me.columnProductPackaging = MyBase.Columns("ProductPackaging")
            Me.columnProductPrice = MyBase.Columns("ProductPrice")
            Me.columnProductWeightBased = MyBase.Columns("ProductWeightBased")
            Me.columnProductInactive = MyBase.Columns("ProductInactive")
        End Sub

        ''' <summary>
        ''' Creates and registers the sixteen columns in a fixed order, which the ItemArray in
        ''' AddProductRow depends on. Run it only on a table that lacks these columns, because
        ''' Columns.Add rejects a duplicate name.
        ''' </summary>
        Public Sub InitClass()
            ' Every column follows one pattern: a typed DataColumn with no expression, mapped as
            ' an XML element, with a display caption, a DBNull default so new rows start empty,
            ' and string metadata in ExtendedProperties. The metadata is not applied to the column
            ' itself. The entries named ReadOnly and AllowDBNulls leave DataColumn.ReadOnly at
            ' False and AllowDBNull at True.
            Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = System.Convert.DBNull
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductID.ExtendedProperties.Add("AutoNumber", "true")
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
            ' The table enforces MaxLength when a value is assigned: a PLU code of 25 characters
            ' is accepted, and one of 26 is rejected with an exception.
            Me.columnProductPLUCode.MaxLength = 25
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
            Me.columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
            MyBase.Columns.Add(Me.columnProductPLUCode)
            ' Stored as Int64, so a barcode is held as a number. A value written with leading
            ' zeros, such as 0012, is stored and read back as 12.
            Me.columnProductEANBarcode = New DataColumn("ProductEANBarcode", GetType(System.Int64), "", System.Data.MappingType.Element)
            Me.columnProductEANBarcode.Caption = "Product EAN Barcode"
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
            Me.columnProductAccountingCode = New DataColumn("ProductAccountingCode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductAccountingCode.Caption = "Product Accounting Code"
            ' Accounting codes longer than 50 characters are rejected when assigned.
            Me.columnProductAccountingCode.MaxLength = 50
            Me.columnProductAccountingCode.DefaultValue = System.Convert.DBNull
            Me.columnProductAccountingCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductAccountingCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductAccountingCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductAccountingCode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductAccountingCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductAccountingCode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductAccountingCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductAccountingCode.ExtendedProperties.Add("Description", "Product Accounting Code")
            Me.columnProductAccountingCode.ExtendedProperties.Add("Length", "20")
            Me.columnProductAccountingCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductAccountingCode.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductAccountingCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductAccountingCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductAccountingCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductAccountingCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductAccountingCode")
            MyBase.Columns.Add(Me.columnProductAccountingCode)
            ' No MaxLength is set on this column, so the table accepts descriptions of any length.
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
            Me.columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
            MyBase.Columns.Add(Me.columnProductDescription)
            Me.columnCompanyTypeDesc = New DataColumn("CompanyTypeDesc", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyTypeDesc.Caption = "Company Type"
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
            ' This column is marked nullable in its metadata. As with every column here, the
            ' DataColumn itself accepts DBNull either way.
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeDesc")
            MyBase.Columns.Add(Me.columnCompanyTypeDesc)
            Me.columnProductType = New DataColumn("ProductType", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductType.Caption = "Product Type"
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
            Me.columnProductAreaDescription = New DataColumn("ProductAreaDescription", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductAreaDescription.Caption = "Product Area Description"
            Me.columnProductAreaDescription.MaxLength = 50
            Me.columnProductAreaDescription.DefaultValue = System.Convert.DBNull
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductAreaDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductAreaDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductAreaDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Description", "Product Area Description")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Length", "50")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductAreaDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductAreaDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductAreaDescription")
            MyBase.Columns.Add(Me.columnProductAreaDescription)
            Me.columnProductGroupDescription = New DataColumn("ProductGroupDescription", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductGroupDescription.Caption = "Product Group Description"
            ' This text column allows up to 200 characters, the widest MaxLength set on any column
            ' here.
            Me.columnProductGroupDescription.MaxLength = 200
            Me.columnProductGroupDescription.DefaultValue = System.Convert.DBNull
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductGroupDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductGroupDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductGroupDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Description", "Product Group Description")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Length", "200")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductGroupDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductGroupDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductGroupDescription")
            MyBase.Columns.Add(Me.columnProductGroupDescription)
            Me.columnCyhperType = New DataColumn("CyhperType", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCyhperType.Caption = "Cyhper Type"
            ' Values of more than 20 characters are rejected when assigned.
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
            Me.columnProductTypeID = New DataColumn("ProductTypeID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnProductTypeID.Caption = "Product Type ID"
            Me.columnProductTypeID.DefaultValue = System.Convert.DBNull
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductTypeID.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductTypeID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductTypeID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductTypeID.ExtendedProperties.Add("Description", "Product Type ID")
            Me.columnProductTypeID.ExtendedProperties.Add("Length", "5")
            Me.columnProductTypeID.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductTypeID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductTypeID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnProductTypeID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductTypeID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.InternalName", "ProductTypeID")
            MyBase.Columns.Add(Me.columnProductTypeID)
            Me.columnProductPackagingID = New DataColumn("ProductPackagingID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnProductPackagingID.Caption = "Product Packaging ID"
            Me.columnProductPackagingID.DefaultValue = System.Convert.DBNull
            Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductPackagingID.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPackagingID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPackagingID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductPackagingID.ExtendedProperties.Add("Description", "Product Packaging ID")
            Me.columnProductPackagingID.ExtendedProperties.Add("Length", "5")
            Me.columnProductPackagingID.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductPackagingID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductPackagingID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnProductPackagingID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductPackagingID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.InternalName", "ProductPackagingID")
            MyBase.Columns.Add(Me.columnProductPackagingID)
            Me.columnProductPackaging = New DataColumn("ProductPackaging", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductPackaging.Caption = "Product Packaging"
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
            ' Decimal keeps exact values such as 19.99, so a price is stored without binary
            ' floating-point rounding.
            Me.columnProductPrice = New DataColumn("ProductPrice", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnProductPrice.Caption = "Product Price"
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
            ' Boolean columns also default to DBNull, so a new row holds neither True nor False
            ' here until a value is assigned.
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
            Me.columnProductWeightBased.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductWeightBased.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.InternalName", "ProductWeightBased")
            MyBase.Columns.Add(Me.columnProductWeightBased)
            Me.columnProductInactive = New DataColumn("ProductInactive", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnProductInactive.Caption = "Product Inactive"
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
            ' Table-level metadata, which is also not read anywhere in this file.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "Product")

        End Sub

        ''' <summary>
        ''' Returns a detached row with every column set to DBNull. The row joins the table only
        ''' when it is passed to AddProductRow, and reading its typed properties before they are
        ''' assigned throws.
        ''' </summary>
        Public Function NewProductRow() As ProductRow
            Dim rowProductRow As ProductRow = CType(Me.NewRow, ProductRow)
            Return rowProductRow
        End Function

        ''' <summary>
        ''' The base table calls this whenever it needs a new row object, which is why every row in
        ''' this table is a ProductRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ProductRow(builder)
        End Function

        ''' <summary>
        ''' Reports the row type to the base table, which uses it when it creates typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(ProductRow)
        End Function

        ''' <summary>
        ''' The base handler runs first, so generic RowChanged subscribers are notified before typed
        ''' ones. ProductRowChangedEvent is the backing delegate that VB generates for the event,
        ''' and checking it avoids creating event data when nobody is listening.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ProductRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductRowChanged(Me, New ProductRowChangeEvent(CType(e.Row, ProductRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Changing events fire before the change is committed. An exception thrown from a handler
        ''' propagates out of the operation that caused the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ProductRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductRowChanging(Me, New ProductRowChangeEvent(CType(e.Row, ProductRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' After a deletion the row is usually in the Deleted state. Its current values can no
        ''' longer be read, so the typed properties of the event's row throw; handlers should read
        ''' Original values instead.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductRowDeleted(Me, New ProductRowChangeEvent(CType(e.Row, ProductRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the deletion takes effect, while the typed properties of the row can still
        ''' be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductRowDeleting(Me, New ProductRowChangeEvent(CType(e.Row, ProductRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table entirely instead of marking it Deleted as
        ''' row.Delete does, so no pending deletion remains in the change tracking.
        ''' </summary>
        Public Sub RemoveProductRow(ByVal row As ProductRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row. Each property reads or writes one column through the owning table's cached column
    ''' field, and each column has a pair of helpers that test for DBNull or store it.
    ''' </summary>
    Public Class ProductRow
        Inherits DataRow


        ''' <summary>
        ''' The owning table, cast once at construction so that the accessors can reach its column
        ''' fields without casting on every call.
        ''' </summary>
        Private tableProduct As ProductDataTable

        ''' <summary>
        ''' Rows are created through the table's NewRowFromBuilder, which passes the builder that
        ''' ties the row to that table.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableProduct = CType(Me.Table, ProductDataTable)
        End Sub

        Public Property ProductID() As Int32
            Get
                ' Reading DBNull makes the conversion throw InvalidCastException, which is wrapped
                ' in a StrongTypingException that names the column. Example: on a fresh row from
                ' NewProductRow, reading ProductID throws; call IsProductIDNull first or assign a
                ' value.
                Try
                    Return CType(Me(Me.tableProduct.ProductIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                ' Assignment goes through the DataRow indexer. On an attached row this fires the
                ' changing and changed events with the action Change, and the column's type and
                ' length checks apply.
                Me(Me.tableProduct.ProductIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Tests for DBNull without converting the value, so it is the way to check a column before
        ''' reading its typed property.
        ''' </summary>
        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductIDColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull. The column accepts it because AllowDBNull on the DataColumn keeps its
        ''' default of True.
        ''' </summary>
        Public Sub SetProductIDNull()
            Me(Me.tableProduct.ProductIDColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPLUCode() As String
            Get
                Try
                    ' An empty string is a real value and is returned as it is; only DBNull
                    ' throws.
                    Return CType(Me(Me.tableProduct.ProductPLUCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Values longer than this column's MaxLength of 25 are rejected when assigned.
                Me(Me.tableProduct.ProductPLUCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPLUCodeColumn)
        End Function

        Public Sub SetProductPLUCodeNull()
            Me(Me.tableProduct.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductEANBarcode() As Int64
            Get
                Try
                    ' Numeric column, so the value comes back without any leading zeros.
                    Return CType(Me(Me.tableProduct.ProductEANBarcodeColumn), Int64)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductEANBarcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int64)
                Me(Me.tableProduct.ProductEANBarcodeColumn) = Value
            End Set
        End Property

        Public Function IsProductEANBarcodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductEANBarcodeColumn)
        End Function

        Public Sub SetProductEANBarcodeNull()
            Me(Me.tableProduct.ProductEANBarcodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductAccountingCode() As String
            Get
                Try
                    ' Same DBNull wrapping as the other getters. An unset accounting code throws
                    ' here instead of returning Nothing.
                    Return CType(Me(Me.tableProduct.ProductAccountingCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductAccountingCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductAccountingCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductAccountingCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductAccountingCodeColumn)
        End Function

        Public Sub SetProductAccountingCodeNull()
            Me(Me.tableProduct.ProductAccountingCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductDescription() As String
            Get
                Try
                    ' The table sets no length limit on this column, so any length is stored and
                    ' returned.
                    Return CType(Me(Me.tableProduct.ProductDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            Me(Me.tableProduct.ProductDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyTypeDesc() As String
            Get
                Try
                    ' Returns the text stored on the row; no lookup in another table happens here.
                    Return CType(Me(Me.tableProduct.CompanyTypeDescColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTypeDesc because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.CompanyTypeDescColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTypeDescNull() As Boolean
            Return Me.IsNull(Me.tableProduct.CompanyTypeDescColumn)
        End Function

        Public Sub SetCompanyTypeDescNull()
            Me(Me.tableProduct.CompanyTypeDescColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductType() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductTypeColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTypeColumn)
        End Function

        Public Sub SetProductTypeNull()
            Me(Me.tableProduct.ProductTypeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductAreaDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductAreaDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductAreaDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductAreaDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductAreaDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductAreaDescriptionColumn)
        End Function

        Public Sub SetProductAreaDescriptionNull()
            Me(Me.tableProduct.ProductAreaDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductGroupDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductGroupDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductGroupDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Values longer than this column's MaxLength of 200 are rejected when assigned.
                Me(Me.tableProduct.ProductGroupDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductGroupDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductGroupDescriptionColumn)
        End Function

        Public Sub SetProductGroupDescriptionNull()
            Me(Me.tableProduct.ProductGroupDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property CyhperType() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.CyhperTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CyhperType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Values longer than this column's MaxLength of 20 are rejected when assigned.
                Me(Me.tableProduct.CyhperTypeColumn) = Value
            End Set
        End Property

        Public Function IsCyhperTypeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.CyhperTypeColumn)
        End Function

        Public Sub SetCyhperTypeNull()
            Me(Me.tableProduct.CyhperTypeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductTypeID() As Int32
            Get
                Try
                    ' The type ID is a plain Int32 stored on the row, independent of the
                    ' ProductType text column.
                    Return CType(Me(Me.tableProduct.ProductTypeIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductTypeID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                Me(Me.tableProduct.ProductTypeIDColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTypeIDColumn)
        End Function

        Public Sub SetProductTypeIDNull()
            Me(Me.tableProduct.ProductTypeIDColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPackagingID() As Int32
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductPackagingIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPackagingID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                Me(Me.tableProduct.ProductPackagingIDColumn) = Value
            End Set
        End Property

        Public Function IsProductPackagingIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPackagingIDColumn)
        End Function

        Public Sub SetProductPackagingIDNull()
            Me(Me.tableProduct.ProductPackagingIDColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPackaging() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductPackagingColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPackaging because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductPackagingColumn) = Value
            End Set
        End Property

        Public Function IsProductPackagingNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPackagingColumn)
        End Function

        Public Sub SetProductPackagingNull()
            Me(Me.tableProduct.ProductPackagingColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPrice() As Decimal
            Get
                Try
                    ' Decimal keeps the stored scale, so a price stored as 12.50 reads back as
                    ' 12.50.
                    Return CType(Me(Me.tableProduct.ProductPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.ProductPriceColumn) = Value
            End Set
        End Property

        Public Function IsProductPriceNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPriceColumn)
        End Function

        Public Sub SetProductPriceNull()
            Me(Me.tableProduct.ProductPriceColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductWeightBased() As Boolean
            Get
                Try
                    ' A DBNull flag throws instead of reading as False. Check
                    ' IsProductWeightBasedNull whenever the value may be unset.
                    Return CType(Me(Me.tableProduct.ProductWeightBasedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableProduct.ProductWeightBasedColumn) = Value
            End Set
        End Property

        Public Function IsProductWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductWeightBasedColumn)
        End Function

        Public Sub SetProductWeightBasedNull()
            Me(Me.tableProduct.ProductWeightBasedColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductInactive() As Boolean
            Get
                Try
                    ' As with the other flag, an unset ProductInactive throws instead of
                    ' defaulting to False.
                    Return CType(Me(Me.tableProduct.ProductInactiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableProduct.ProductInactiveColumn) = Value
            End Set
        End Property

        Public Function IsProductInactiveNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductInactiveColumn)
        End Function

        Public Sub SetProductInactiveNull()
            Me(Me.tableProduct.ProductInactiveColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event data for the typed row events. It pairs the affected row with the DataRowAction that
    ''' the base event reported.
    ''' </summary>
    Public Class ProductRowChangeEvent
        Inherits EventArgs

        Private eventRow As ProductRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both values are captured once here and exposed only through read-only properties.
        ''' </summary>
        Public Sub New(ByVal row As ProductRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ProductRow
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
    ''' Signature of the typed row events. The sender is the ProductDataTable that raised the event.
    ''' </summary>
    Public Delegate Sub ProductRowChangeEventHandler(ByVal sender As Object, ByVal e As ProductRowChangeEvent)

End Class
