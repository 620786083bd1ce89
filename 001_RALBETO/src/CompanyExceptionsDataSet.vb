#Region "CompanyExceptionsDataSet Class"

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Serializable()> _
Public Class CompanyExceptionsDataSet
    Inherits System.Data.DataSet

#Region "Constructors"

    '''<summary>
    '''Default constructor
    '''</summary>
    Public Sub New()

        ' Builds the schema from code rather than from serialized data. InitClass creates the
        ' ProductException table, adds it to Tables and stores it in the tableProductException
        ' field that the ProductException property returns.
        MyBase.New()
        InitClass()

    End Sub 'New

    '''<summary>
    '''Constructor for Serialization
    '''</summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        ' This is the deserialization path. VB runs the parameterless base constructor implicitly,
        ' so the dataset starts with no tables. The serialized XmlSchema entry decides whether the
        ' structure is rebuilt from that schema or from InitClass. In both cases
        ' GetSerializationData then loads the row data.
        Dim schema As String
        schema = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If Not (schema Is Nothing) Then
            Dim ds As System.Data.DataSet
            ds = New System.Data.DataSet
            ' The schema is read into a throwaway untyped DataSet first, so its table and settings
            ' can be inspected before anything is added to this instance.
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(schema)))
            ' The typed table is added before the Merge so that the merge fills this
            ' ProductExceptionDataTable, matched by name, instead of creating a plain DataTable.
            ' Its table-copy constructor brings no columns, so the columns arrive only through the
            ' Merge. If the schema has no ProductException table, none is added and the
            ' ProductException property returns Nothing.
            If Not (ds.Tables("ProductException") Is Nothing) Then
                MyBase.Tables.Add(New ProductExceptionDataTable(ds.Tables("ProductException")))
            End If
            ' Dataset-level settings are copied from the schema's dataset before merging. The
            ' typed table inherits Locale, CaseSensitive and Namespace from here unless its
            ' constructor copied an explicit override.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add creates the columns the typed table lacks, plus any other
            ' tables in the schema, and preserveChanges False lets incoming values win. Only
            ' schema is present at this point, so no rows are merged here.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' InitVars must follow the Merge, because before it the typed table has no columns and
            ' every column field would be bound to Nothing.
            InitVars()
        Else
            ' Without a schema entry, the structure is built from code exactly as the default
            ' constructor does.
            InitClass()
        End If
        ' Runs last because the serialized row data needs the tables and columns built above to
        ' already exist under matching names.
        Me.GetSerializationData(info, context)

    End Sub 'New

#End Region

    '''<summary>
    '''GetSchemaSerializable is overridden to correctly serialize the schema
    '''</summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema

        ' Produces the schema that serialization embeds. The dataset's own schema is written as
        ' XML into memory, then parsed back as an XmlSchema object.
        Dim stream As System.IO.MemoryStream
        stream = New System.IO.MemoryStream
        MyBase.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Writing leaves the stream positioned at its end. Rewinding to 0 is required, otherwise
        ' XmlSchema.Read would start at the end and find no content.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)

    End Function 'GetSchemaSerializable

#Region "ReadXmlSerializable"

    '''<summary>
    '''ReadXml is overridden to correctly serialize the DataSet
    '''</summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)

        ' Reset discards the current tables, relations and data, so the XML fully replaces the
        ' dataset's contents rather than being merged into them. This also drops the table that
        ' InitVars later rebinds.
        Me.Reset()
        Dim ds As System.Data.DataSet
        ds = New System.Data.DataSet
        ' ReadXml loads both the inline schema and the rows into a plain DataSet. Unlike in the
        ' serialization constructor, the Merge below therefore carries data as well as structure.
        ds.ReadXml(reader)
        ' Same rebuild order as the serialization constructor: the typed table first so Merge
        ' fills it by name, then the settings, the Merge, and finally InitVars to bind the column
        ' fields.
        If Not (ds.Tables("ProductException") Is Nothing) Then
            MyBase.Tables.Add(New ProductExceptionDataTable(ds.Tables("ProductException")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' If the XML had no ProductException table, InitVars leaves the field Nothing and the
        ' ProductException property returns Nothing.
        InitVars()

    End Sub 'ReadXmlSerializable

#End Region

#Region "InitClass & InitVars"

    '''<summary>
    '''Initializes the DataSet (calls from constructor)
    '''</summary>
    Private Sub InitClass()

        ' Runs only from constructors on an empty dataset. Tables.Add throws on a second table
        ' with the same name and ExtendedProperties.Add throws on a duplicate key, so a second
        ' call on one instance fails.
        Me.DataSetName = "CompanyExceptionsDataSet"
        Me.Namespace = "http://www.tempuri.org/CompanyExceptions"
        ' The typed table's parameterless constructor names it ProductException and builds its
        ' nine columns, so the field and the Tables entry refer to the same object.
        tableProductException = New ProductExceptionDataTable()
        MyBase.Tables.Add(tableProductException)
        ' These string entries are descriptive metadata stored with the dataset. Nothing in this
        ' class reads them back, and numeric-looking values are kept as plain strings.
        Me.ExtendedProperties.Add("DataAdapterName", "CompanyExceptionsDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2065")
        Me.ExtendedProperties.Add("DataSetName", "CompanyExceptionsDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICompanyExceptionsDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "CompanyExceptions")
        Me.ExtendedProperties.Add("ObjectDescription", "CompanyExceptions")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")

    End Sub 'InitClass

    '''<summary>
    '''Clones the DataSet (override from base type)
    '''</summary>
    Public Overrides Function Clone() As System.Data.DataSet

        ' The base Clone copies structure but not rows. InitVars then binds the clone's own table
        ' field and column fields by name, so the ProductException property on the clone refers to
        ' the clone's table rather than this one's.
        Dim cln As CompanyExceptionsDataSet
        cln = CType(MyBase.Clone, CompanyExceptionsDataSet)
        cln.InitVars()
        Return cln

    End Function 'Clone

    '''<summary>
    '''Initialize the references to the tables and relations
    '''</summary>
    Friend Sub InitVars()

        ' Looks the table up by name. CType yields Nothing when the table is absent, but throws
        ' InvalidCastException if a table with that name exists and is not a
        ' ProductExceptionDataTable. That is why every rebuild path adds the typed table before
        ' merging.
        Me.tableProductException = CType(MyBase.Tables("ProductException"), ProductExceptionDataTable)
        If Not (Me.tableProductException Is Nothing) Then
            Me.tableProductException.InitVars()
        End If

    End Sub 'InitVars

#End Region

#Region "Table? Property"

    ''' <summary>
    ''' Content visibility tells the designer to persist the table's contents through this property
    ''' rather than replacing the table object.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ProductException() As ProductExceptionDataTable
        Get
            ' Returns the cached field, which is Nothing when a schema or XML read contained no
            ' ProductException table. Callers that load external data should check for that.
            Return Me.tableProductException
        End Get
    End Property

#End Region

#Region "Should Serialize"

    '''<summary>
    '''Returns false since tables are not serialized separately for this DataSet
    '''</summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean

        ' The table structure travels in the schema produced by GetSchemaSerializable, and the
        ' constructors rebuild the typed table from it. The collection therefore needs no separate
        ' persistence.
        Return False

    End Function 'ShouldSerializeTables

    '''<summary>
    '''Returns false since relations are not used when serializing this DataSet
    '''</summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean

        ' No code in this class adds a relation, so there is nothing to persist here.
        Return False

    End Function 'ShouldSerializeRelations

    ''' <summary>
    ''' Follows the ShouldSerialize naming pattern that the component model looks up by reflection
    ''' for the ProductException property. Returning False keeps designers from writing the table
    ''' out through that property.
    ''' </summary>
    Private Function ShouldSerializeProductException() As Boolean

        Return False

    End Function 'ShouldSerializeProductException

#End Region

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Serializable()> _
    Public Class ProductExceptionDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

#Region "Class Members"

        ''' <summary>
        ''' Cached column references used by the column properties and, through them, by every typed
        ''' row accessor. InitClass sets them when it creates the columns, and InitVars rebinds them
        ''' by name after deserialization or cloning.
        ''' </summary>
        Private columnCompanyID As System.Data.DataColumn
        Private columnProductID As System.Data.DataColumn
        Private columnProductPLUCode As System.Data.DataColumn
        Private columnProductDescription As System.Data.DataColumn
        Private columnExceptionPrice As System.Data.DataColumn
        Private columnExceptionStartDate As System.Data.DataColumn
        Private columnExceptionEndDate As System.Data.DataColumn
        Private columnExceptionDateRequired As System.Data.DataColumn
        Private columnExceptionActive As System.Data.DataColumn

#End Region

#Region "Exposed Row Events"

        ''' <summary>
        ''' Typed counterparts of the base row events, raised from the On* overrides below after the
        ''' base events have fired. Handlers receive the row already cast to ProductExceptionRow.
        ''' </summary>
        Public Event ProductExceptionRowChanged As ProductExceptionRowChangeEventHandler

        Public Event ProductExceptionRowChanging As ProductExceptionRowChangeEventHandler

        Public Event ProductExceptionRowDeleted As ProductExceptionRowChangeEventHandler

        Public Event ProductExceptionRowDeleting As ProductExceptionRowChangeEventHandler

#End Region

#Region "Constructors"

        '''<summary>
        '''Default constructor
        '''</summary>
        Friend Sub New()
            ' The name ProductException is the key the dataset uses to find this table in
            ' InitVars, ReadXmlSerializable and the serialization constructor. It must not change
            ' independently of those lookups.
            MyBase.New("ProductException")
            InitClass()
        End Sub 'New

        '''<summary>
        '''Constructor for serialization
        '''</summary>
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            ' The base constructor restores columns and data from the serialized form. InitClass
            ' is not called because the columns already exist; InitVars binds the fields to them
            ' by name.
            MyBase.New(info, context)
            InitVars()
        End Sub 'New

        '''<summary>
        '''Initialize class with columns from data adapter
        '''</summary>
        Friend Sub New(ByVal table As System.Data.DataTable)
            ' Copies table-level settings only and creates no columns; the caller's Merge supplies
            ' those. The source table must belong to a DataSet, because its settings are compared
            ' with table.DataSet's and a detached table would throw NullReferenceException.
            MyBase.New(table.TableName)
            ' CaseSensitive, Locale and Namespace are copied only when the source table overrides
            ' its own dataset's value; otherwise the new table keeps inheriting them from
            ' whichever dataset it joins. Locale is compared by its name string, so two
            ' CultureInfo objects for the same culture count as equal.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                MyBase.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                MyBase.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied unconditionally, with no
            ' comparison against the dataset.
            MyBase.Prefix = table.Prefix
            MyBase.MinimumCapacity = table.MinimumCapacity
            MyBase.DisplayExpression = table.DisplayExpression
        End Sub 'New

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted but not yet removed by
        ''' AcceptChanges. For example, three rows with one deleted still gives 3.
        ''' </summary>
        Public ReadOnly Property Count() As System.Int32
            Get
                Return MyBase.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Like the other column properties, returns the cached field. It is Nothing until
        ''' InitClass or InitVars has run, or when InitVars found no column by this name; the typed
        ''' row accessors then fail.
        ''' </summary>
        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.columnCompanyID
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

        Public ReadOnly Property ExceptionPriceColumn() As DataColumn
            Get
                Return Me.columnExceptionPrice
            End Get
        End Property

        Public ReadOnly Property ExceptionStartDateColumn() As DataColumn
            Get
                Return Me.columnExceptionStartDate
            End Get
        End Property

        Public ReadOnly Property ExceptionEndDateColumn() As DataColumn
            Get
                Return Me.columnExceptionEndDate
            End Get
        End Property

        Public ReadOnly Property ExceptionDateRequiredColumn() As DataColumn
            Get
                Return Me.columnExceptionDateRequired
            End Get
        End Property

        Public ReadOnly Property ExceptionActiveColumn() As DataColumn
            Get
                Return Me.columnExceptionActive
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the given zero-based position. The cast holds because NewRowFromBuilder
        ''' makes every row this table creates a ProductExceptionRow, and an index outside 0 to
        ''' Count - 1 throws from the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Int32) As ProductExceptionRow
            Get
                Return CType(Me.Rows(index), ProductExceptionRow)
            End Get
        End Property

#End Region

#Region "AddRow, New, Clone, Remove Row"

        ''' <summary>
        ''' Adds a row created by NewProductExceptionRow. The Rows collection rejects a row that is
        ''' already in this or another table.
        ''' </summary>
        Public Sub AddProductExceptionRow(ByVal row As ProductExceptionRow)
            Me.Rows.Add(row)
        End Sub 'AddProductExceptionRow

        ''' <summary>
        ''' Creates, fills and adds a row in one call. ItemArray assigns values by position, so the
        ''' parameter order must match the column order built in InitClass. For example,
        ''' exceptionPrice 12.50, the fifth value, lands in the fifth column, ExceptionPrice, and
        ''' swapping two parameters would silently store them in the wrong columns.
        ''' </summary>
        Public Function AddProductExceptionRow(ByVal companyID As Global.System.Int32, ByVal productID As Global.System.Int32, ByVal productPLUCode As Global.System.String, ByVal productDescription As Global.System.String, ByVal exceptionPrice As Global.System.Decimal, ByVal exceptionStartDate As Global.System.DateTime, ByVal exceptionEndDate As Global.System.DateTime, ByVal exceptionDateRequired As Global.System.Boolean, ByVal exceptionActive As Global.System.Boolean) As ProductExceptionRow
            Dim rowProductException As ProductExceptionRow
            rowProductException = CType(Me.NewRow, ProductExceptionRow)
            rowProductException.ItemArray = New Object() {companyID, productID, productPLUCode, productDescription, exceptionPrice, exceptionStartDate, exceptionEndDate, exceptionDateRequired, exceptionActive}
            Me.Rows.Add(rowProductException)
            Return rowProductException
        End Function 'AddProductExceptionRow

        ''' <summary>
        ''' Lets For Each run over the table directly. Items come from the Rows collection and are
        ''' ProductExceptionRow instances typed as Object.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function 'System.Collections.IEnumerable.GetEnumerator

        ''' <summary>
        ''' Same rebinding as the dataset's Clone: the base copy is a new instance of this type, and
        ''' InitVars binds its column fields to its own columns by name.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As ProductExceptionDataTable
            cln = CType(MyBase.Clone, ProductExceptionDataTable)
            cln.InitVars()
            Return cln
        End Function 'Clone

        ''' <summary>
        ''' Binds each column field by name rather than creating columns, and a name missing from
        ''' Columns leaves its field Nothing. Used after deserialization, merging and cloning, where
        ''' the columns already exist.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnCompanyID = Me.Columns("CompanyID")
            Me.columnProductID = Me.Columns("ProductID")
            Me.columnProductPLUCode = Me.Columns("ProductPLUCode")
            Me.columnProductDescription = Me.Columns("ProductDescription")
            Me.columnExceptionPrice = Me.Columns("ExceptionPrice")
            Me.columnExceptionStartDate = Me.Columns("ExceptionStartDate")
            Me.columnExceptionEndDate = Me.Columns("ExceptionEndDate")
            Me.columnExceptionDateRequired = Me.Columns("ExceptionDateRequired")
            Me.columnExceptionActive = Me.Columns("ExceptionActive")
        End Sub 'InitVars

        ''' <summary>
        ''' Builds the nine columns in a fixed order that AddProductExceptionRow depends on. It is
        ''' Public but must run only once per table, because a second call would add columns with
        ''' names already in use and throw DuplicateNameException.
        ''' </summary>
        Public Sub InitClass()
            'Manage CompanyID column
            Me.columnCompanyID = New System.Data.DataColumn("CompanyID", GetType(System.[Int32]), "", MappingType.Element)
            ' An empty expression makes this a stored rather than computed column, and
            ' MappingType.Element writes it as a child element in XML.
            Me.columnCompanyID.Caption = "Company ID"
            ' The DBNull default means every new row starts with this column null, so the
            ' CompanyID getter throws StrongTypingException until a value is set. All nine columns
            ' use the same default.
            Me.columnCompanyID.DefaultValue = Global.System.Convert.DBNull
            ' These string entries only describe the column. The AllowDBNulls entry does not
            ' change the DataColumn's own AllowDBNull, which stays at its default, so the table
            ' itself accepts DBNull in this column.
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
            Me.columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
            MyBase.Columns.Add(Me.columnCompanyID)
            'Manage ProductID column
            Me.columnProductID = New System.Data.DataColumn("ProductID", GetType(System.[Int32]), "", MappingType.Element)
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = Global.System.Convert.DBNull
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
            'Manage ProductPLUCode column
            Me.columnProductPLUCode = New System.Data.DataColumn("ProductPLUCode", GetType(System.[String]), "", MappingType.Element)
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            ' MaxLength is enforced by the column: assigning a 17-character string throws
            ' ArgumentException, while 16 characters fit. It matches the Length entry below.
            Me.columnProductPLUCode.MaxLength = 16
            Me.columnProductPLUCode.DefaultValue = Global.System.Convert.DBNull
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
            'Manage ProductDescription column
            Me.columnProductDescription = New System.Data.DataColumn("ProductDescription", GetType(System.[String]), "", MappingType.Element)
            ' Unlike the PLU code column, no MaxLength is set here, so the Length entry of 500
            ' below is not enforced by the table.
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = Global.System.Convert.DBNull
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
            'Manage ExceptionPrice column
            Me.columnExceptionPrice = New System.Data.DataColumn("ExceptionPrice", GetType(System.[Decimal]), "", MappingType.Element)
            ' Decimal column. The Decimals entry of 2 is metadata only, so the table keeps
            ' whatever scale is assigned; for example, 12.345 stays 12.345.
            Me.columnExceptionPrice.Caption = "Exception Price"
            Me.columnExceptionPrice.DefaultValue = Global.System.Convert.DBNull
            Me.columnExceptionPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnExceptionPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnExceptionPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnExceptionPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnExceptionPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnExceptionPrice.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnExceptionPrice.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnExceptionPrice.ExtendedProperties.Add("Description", "Exception Price")
            Me.columnExceptionPrice.ExtendedProperties.Add("Length", "5")
            Me.columnExceptionPrice.ExtendedProperties.Add("Decimals", "2")
            Me.columnExceptionPrice.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnExceptionPrice.ExtendedProperties.Add("IsInReader", "true")
            Me.columnExceptionPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnExceptionPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnExceptionPrice.ExtendedProperties.Add("Deklarit.InternalName", "ExceptionPrice")
            MyBase.Columns.Add(Me.columnExceptionPrice)
            'Manage ExceptionStartDate column
            Me.columnExceptionStartDate = New System.Data.DataColumn("ExceptionStartDate", GetType(System.[DateTime]), "", MappingType.Element)
            ' DateTime column. Neither the table nor the row compares this date with
            ' ExceptionEndDate, so any pair of dates is stored as given.
            Me.columnExceptionStartDate.Caption = "Exception Start Date"
            Me.columnExceptionStartDate.DefaultValue = Global.System.Convert.DBNull
            Me.columnExceptionStartDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnExceptionStartDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnExceptionStartDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnExceptionStartDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnExceptionStartDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnExceptionStartDate.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnExceptionStartDate.ExtendedProperties.Add("DeklaritType", "dtime")
            Me.columnExceptionStartDate.ExtendedProperties.Add("Description", "Exception Start Date")
            Me.columnExceptionStartDate.ExtendedProperties.Add("Length", "7")
            Me.columnExceptionStartDate.ExtendedProperties.Add("Decimals", "5")
            Me.columnExceptionStartDate.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnExceptionStartDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnExceptionStartDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnExceptionStartDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnExceptionStartDate.ExtendedProperties.Add("Deklarit.InternalName", "ExceptionStartDate")
            MyBase.Columns.Add(Me.columnExceptionStartDate)
            'Manage ExceptionEndDate column
            Me.columnExceptionEndDate = New System.Data.DataColumn("ExceptionEndDate", GetType(System.[DateTime]), "", MappingType.Element)
            Me.columnExceptionEndDate.Caption = "Exception End Date"
            Me.columnExceptionEndDate.DefaultValue = Global.System.Convert.DBNull
            Me.columnExceptionEndDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnExceptionEndDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnExceptionEndDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnExceptionEndDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnExceptionEndDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnExceptionEndDate.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnExceptionEndDate.ExtendedProperties.Add("DeklaritType", "dtime")
            Me.columnExceptionEndDate.ExtendedProperties.Add("Description", "Exception End Date")
            Me.columnExceptionEndDate.ExtendedProperties.Add("Length", "7")
            Me.columnExceptionEndDate.ExtendedProperties.Add("Decimals", "5")
            Me.columnExceptionEndDate.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnExceptionEndDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnExceptionEndDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnExceptionEndDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnExceptionEndDate.ExtendedProperties.Add("Deklarit.InternalName", "ExceptionEndDate")
            MyBase.Columns.Add(Me.columnExceptionEndDate)
            'Manage ExceptionDateRequired column
            Me.columnExceptionDateRequired = New System.Data.DataColumn("ExceptionDateRequired", GetType(System.[Boolean]), "", MappingType.Element)
            Me.columnExceptionDateRequired.Caption = "Exception Date"
            ' Boolean columns, here and for ExceptionActive, default to DBNull rather than False,
            ' so a new row reads as neither true nor false until a value is set.
            Me.columnExceptionDateRequired.DefaultValue = Global.System.Convert.DBNull
            Me.columnExceptionDateRequired.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("IsKey", "false")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("Description", "Exception Date")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("Length", "1")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("Decimals", "0")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("IsInReader", "true")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnExceptionDateRequired.ExtendedProperties.Add("Deklarit.InternalName", "ExceptionDateRequired")
            MyBase.Columns.Add(Me.columnExceptionDateRequired)
            'Manage ExceptionActive column
            Me.columnExceptionActive = New System.Data.DataColumn("ExceptionActive", GetType(System.[Boolean]), "", MappingType.Element)
            Me.columnExceptionActive.Caption = "Exception Active"
            Me.columnExceptionActive.DefaultValue = Global.System.Convert.DBNull
            Me.columnExceptionActive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnExceptionActive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnExceptionActive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnExceptionActive.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnExceptionActive.ExtendedProperties.Add("IsKey", "false")
            Me.columnExceptionActive.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnExceptionActive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnExceptionActive.ExtendedProperties.Add("Description", "Exception Active")
            Me.columnExceptionActive.ExtendedProperties.Add("Length", "1")
            Me.columnExceptionActive.ExtendedProperties.Add("Decimals", "0")
            Me.columnExceptionActive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnExceptionActive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnExceptionActive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnExceptionActive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnExceptionActive.ExtendedProperties.Add("Deklarit.InternalName", "ExceptionActive")
            MyBase.Columns.Add(Me.columnExceptionActive)
            ' Table-level metadata entries, added once after all columns exist.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "ProductException")
        End Sub 'InitClass

        ''' <summary>
        ''' Returns a detached row with every column DBNull. It is not in Rows until passed to
        ''' AddProductExceptionRow, and the cast holds because NewRow goes through
        ''' NewRowFromBuilder.
        ''' </summary>
        Public Function NewProductExceptionRow() As ProductExceptionRow
            Dim rowProductException As ProductExceptionRow
            rowProductException = CType(Me.NewRow, ProductExceptionRow)
            Return rowProductException
        End Function 'NewProductExceptionRow

#End Region

#Region "Overrides"

        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            ' The base table calls this whenever it creates a row, so every row in Rows is a
            ' ProductExceptionRow; the typed casts throughout this file depend on that.
            Return New ProductExceptionRow(builder)
        End Function 'NewRowFromBuilder

        Protected Overrides Function GetRowType() As System.Type
            ' Tells the base table which row class it holds, matching NewRowFromBuilder.
            Return GetType(ProductExceptionRow)
        End Function 'GetRowType

#End Region

#Region "Notify Row Events"

        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            ' Base handling runs first, so subscribers to the untyped RowChanged event hear of the
            ' change before those of ProductExceptionRowChanged. The CType succeeds because every
            ' row here is a ProductExceptionRow.
            MyBase.OnRowChanged(e)
            RaiseEvent ProductExceptionRowChanged(Me, New ProductExceptionRowChangeEvent(CType(e.Row, ProductExceptionRow), e.Action))
        End Sub 'OnRowChanged

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            ' Raised before the change is applied. An exception thrown from a handler of either
            ' event stops the change from taking effect.
            MyBase.OnRowChanging(e)
            RaiseEvent ProductExceptionRowChanging(Me, New ProductExceptionRowChangeEvent(CType(e.Row, ProductExceptionRow), e.Action))
        End Sub 'OnRowChanging

        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            ' At this point the row is in the Deleted state, so handlers reading its typed
            ' properties get DeletedRowInaccessibleException; only the Original version can still
            ' be read.
            MyBase.OnRowDeleted(e)
            RaiseEvent ProductExceptionRowDeleted(Me, New ProductExceptionRowChangeEvent(CType(e.Row, ProductExceptionRow), e.Action))
        End Sub 'OnRowDeleted

        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            ' Raised before the delete takes effect, while the row's values can still be read
            ' through the typed properties.
            MyBase.OnRowDeleting(e)
            RaiseEvent ProductExceptionRowDeleting(Me, New ProductExceptionRowChangeEvent(CType(e.Row, ProductExceptionRow), e.Action))
        End Sub 'OnRowDeleting

        Public Sub RemoveProductExceptionRow(ByVal row As ProductExceptionRow)
            ' Rows.Remove deletes and detaches the row at once rather than marking it Deleted. The
            ' removal therefore leaves no deleted row behind for a data adapter to send as a
            ' delete.
            Me.Rows.Remove(row)
        End Sub 'RemoveProductExceptionRow

#End Region

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class ProductExceptionRow
        Inherits System.Data.DataRow

#Region "Class Members"

        ''' <summary>
        ''' Cached typed table, set once when the row is built, so that each accessor avoids casting
        ''' Me.Table again.
        ''' </summary>
        Private tableProductException As ProductExceptionDataTable

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Called only through NewRowFromBuilder. The builder ties the row to this table, so the
        ''' cast of Me.Table cannot fail here.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProductException = CType(Me.Table, ProductExceptionDataTable)
        End Sub 'New

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Every typed property below follows this pattern. The getter converts the stored value
        ''' and rewraps the InvalidCastException that DBNull causes as StrongTypingException. The
        ''' setter stores the value through the cached column.
        ''' </summary>
        Public Property CompanyID() As System.Int32
            Get
                Try
                    ' For example, on a row from NewProductExceptionRow nothing has been set, so
                    ' the cell holds DBNull and this cast fails. Callers should test
                    ' IsCompanyIDNull first.
                    Return CType(Me(Me.tableProductException.CompanyIDColumn), Global.System.Int32)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.Int32)
                ' Setting a value on a row that is already in Rows raises RowChanging and
                ' RowChanged for the table, and therefore the typed events.
                Me(Me.tableProductException.CompanyIDColumn) = Value
            End Set
        End Property

        Public Function IsCompanyIDNull() As Boolean
            ' The safe check before reading CompanyID. IsNull compares the current value with
            ' DBNull.
            Return Me.IsNull(Me.tableProductException.CompanyIDColumn)
        End Function 'IsCompanyIDNull

        Public Sub SetCompanyIDNull()
            ' Stores DBNull back into the column, returning it to the state a new row starts in.
            ' The table accepts this because the column's AllowDBNull is left at its default.
            Me(Me.tableProductException.CompanyIDColumn) = Global.System.Convert.DBNull
        End Sub 'SetCompanyIDNull

        Public Property ProductID() As System.Int32
            Get
                Try
                    ' Same rule as CompanyID: reading an unset ProductID throws
                    ' StrongTypingException.
                    Return CType(Me(Me.tableProductException.ProductIDColumn), Global.System.Int32)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.Int32)
                Me(Me.tableProductException.ProductIDColumn) = Value
            End Set
        End Property

        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ProductIDColumn)
        End Function 'IsProductIDNull

        Public Sub SetProductIDNull()
            Me(Me.tableProductException.ProductIDColumn) = Global.System.Convert.DBNull
        End Sub 'SetProductIDNull

        Public Property ProductPLUCode() As System.String
            Get
                Try
                    ' For strings too, DBNull does not convert and throws. An empty string is a
                    ' value and is returned as is.
                    Return CType(Me(Me.tableProductException.ProductPLUCodeColumn), Global.System.String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.String)
                ' The column's MaxLength of 16 applies here, so a longer string throws
                ' ArgumentException.
                Me(Me.tableProductException.ProductPLUCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ProductPLUCodeColumn)
        End Function 'IsProductPLUCodeNull

        Public Sub SetProductPLUCodeNull()
            Me(Me.tableProductException.ProductPLUCodeColumn) = Global.System.Convert.DBNull
        End Sub 'SetProductPLUCodeNull

        Public Property ProductDescription() As System.String
            Get
                Try
                    Return CType(Me(Me.tableProductException.ProductDescriptionColumn), Global.System.String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.String)
                ' No length limit applies to this setter, since the column has no MaxLength.
                Me(Me.tableProductException.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ProductDescriptionColumn)
        End Function 'IsProductDescriptionNull

        Public Sub SetProductDescriptionNull()
            Me(Me.tableProductException.ProductDescriptionColumn) = Global.System.Convert.DBNull
        End Sub 'SetProductDescriptionNull

        Public Property ExceptionPrice() As System.Decimal
            Get
                Try
                    ' Returns the Decimal exactly as stored, with no rounding to two places.
                    Return CType(Me(Me.tableProductException.ExceptionPriceColumn), Global.System.Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ExceptionPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.Decimal)
                Me(Me.tableProductException.ExceptionPriceColumn) = Value
            End Set
        End Property

        Public Function IsExceptionPriceNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionPriceColumn)
        End Function 'IsExceptionPriceNull

        Public Sub SetExceptionPriceNull()
            Me(Me.tableProductException.ExceptionPriceColumn) = Global.System.Convert.DBNull
        End Sub 'SetExceptionPriceNull

        Public Property ExceptionStartDate() As System.DateTime
            Get
                Try
                    ' Returns the stored DateTime including any time of day; nothing here
                    ' truncates it to the date.
                    Return CType(Me(Me.tableProductException.ExceptionStartDateColumn), Global.System.DateTime)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ExceptionStartDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.DateTime)
                Me(Me.tableProductException.ExceptionStartDateColumn) = Value
            End Set
        End Property

        Public Function IsExceptionStartDateNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionStartDateColumn)
        End Function 'IsExceptionStartDateNull

        Public Sub SetExceptionStartDateNull()
            Me(Me.tableProductException.ExceptionStartDateColumn) = Global.System.Convert.DBNull
        End Sub 'SetExceptionStartDateNull

        Public Property ExceptionEndDate() As System.DateTime
            Get
                Try
                    ' Read independently of ExceptionStartDate; the row applies no ordering
                    ' between the two dates.
                    Return CType(Me(Me.tableProductException.ExceptionEndDateColumn), Global.System.DateTime)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ExceptionEndDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.DateTime)
                Me(Me.tableProductException.ExceptionEndDateColumn) = Value
            End Set
        End Property

        Public Function IsExceptionEndDateNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionEndDateColumn)
        End Function 'IsExceptionEndDateNull

        Public Sub SetExceptionEndDateNull()
            Me(Me.tableProductException.ExceptionEndDateColumn) = Global.System.Convert.DBNull
        End Sub 'SetExceptionEndDateNull

        Public Property ExceptionDateRequired() As System.Boolean
            Get
                Try
                    ' A Boolean column defaults to DBNull rather than False, so a freshly created
                    ' row throws here instead of returning False.
                    Return CType(Me(Me.tableProductException.ExceptionDateRequiredColumn), Global.System.Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ExceptionDateRequired because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.Boolean)
                Me(Me.tableProductException.ExceptionDateRequiredColumn) = Value
            End Set
        End Property

        Public Function IsExceptionDateRequiredNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionDateRequiredColumn)
        End Function 'IsExceptionDateRequiredNull

        Public Sub SetExceptionDateRequiredNull()
            Me(Me.tableProductException.ExceptionDateRequiredColumn) = Global.System.Convert.DBNull
        End Sub 'SetExceptionDateRequiredNull

        Public Property ExceptionActive() As System.Boolean
            Get
                Try
                    ' Like ExceptionDateRequired, this flag has no False default.
                    ' IsExceptionActiveNull tells an unset flag apart from False.
                    Return CType(Me(Me.tableProductException.ExceptionActiveColumn), Global.System.Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ExceptionActive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.Boolean)
                Me(Me.tableProductException.ExceptionActiveColumn) = Value
            End Set
        End Property

        Public Function IsExceptionActiveNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionActiveColumn)
        End Function 'IsExceptionActiveNull

        Public Sub SetExceptionActiveNull()
            Me(Me.tableProductException.ExceptionActiveColumn) = Global.System.Convert.DBNull
        End Sub 'SetExceptionActiveNull

#End Region

    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class ProductExceptionRowChangeEvent
        Inherits System.EventArgs

        ''' <summary>
        ''' Set only by the constructor and exposed read-only, so handlers cannot swap the row or
        ''' the action.
        ''' </summary>
        Private eventRow As ProductExceptionRow
        Private eventAction As System.Data.DataRowAction

        ''' <summary>
        ''' Built by the table's On* overrides from the base event's row and action. For example,
        ''' the action is DataRowAction.Add when a row enters Rows, and DataRowAction.Delete for the
        ''' delete events.
        ''' </summary>
        Public Sub New(ByVal row As ProductExceptionRow, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub 'New

        Public ReadOnly Property Row() As ProductExceptionRow
            Get
                Return Me.eventRow
            End Get
        End Property 'Row

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property 'Action

    End Class

#Region "CompanyExceptionsDataSet Class Members Declarations"

    ''' <summary>
    ''' Shared by InitClass, InitVars and the ProductException property. It is Nothing whenever the
    ''' dataset holds no ProductException table.
    ''' </summary>
    Private tableProductException As ProductExceptionDataTable

#End Region

    '''<summary>
    '''Row event handler delegate
    '''</summary>
    Public Delegate Sub ProductExceptionRowChangeEventHandler(ByVal sender As Object, ByVal e As ProductExceptionRowChangeEvent)

End Class

#End Region
