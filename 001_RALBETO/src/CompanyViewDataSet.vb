' Defines a strongly typed ADO.NET DataSet that holds one Company table of fifteen columns, along
' with its typed row, its row-change event arguments and its handler delegate. The outer class
' gets its Company table in one of two ways: InitClass builds it from scratch, or the XML or
' binary deserialization path rebuilds it from a schema. After rebuilding, InitVars repoints the
' cached table and column fields at the columns that actually exist. Every CompanyRow property
' reads and writes through the column fields that CompanyDataTable caches, so those fields must be
' bound before any row property is used. Row changes pass through the DataTable overrides, which
' run the base event first and then raise a typed event carrying a CompanyRow. Descriptive
' metadata for the set, the table and each column is stored as string extended properties, and no
' code here reads them back.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' The Serializable attribute lets the whole set travel through binary serialization. The protected
''' constructor that takes SerializationInfo is the matching way back in, and it restores the schema
''' before it loads any data.
''' </summary>
<Serializable()> _
Public Class CompanyViewDataSet

    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the typed Company table. InitClass sets it when the set is built from
    ''' scratch. InitVars rebinds it after each path that replaces the tables (XML read, binary
    ''' deserialization, Clone). Between a Reset and the next InitVars call, it can still point at a
    ''' table the set no longer holds.
    ''' </summary>
    Private tableCompany As CompanyDataTable

    ''' <summary>
    ''' Content visibility makes the designer serialize what the table contains rather than assign
    ''' the property, which has no setter.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Company() As CompanyDataTable
        Get
            ' Returns the cached field rather than looking the name up in Tables. It is Nothing
            ' when the set was restored from XML or a schema that had no Company table.
            Return tableCompany
        End Get
    End Property

    ''' <summary>
    ''' The public constructor builds the complete compiled-in schema through InitClass and loads no
    ''' data.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Supplies the XSD that describes this set to XML serialization. It writes the set's schema
    ''' into memory and parses it back as an XmlSchema object.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As Xml.Schema.XmlSchema

        Dim stream As MemoryStream = New MemoryStream
        WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The rewind is required. After writing, the position sits at the end of the stream, so a
        ' reader started there would find no schema content to parse.
        stream.Position = 0

        ' Passing Nothing as the validation handler means that a malformed schema raises an
        ' exception instead of being reported to a callback.
        Return System.Xml.Schema.XmlSchema.Read( _
                    New XmlTextReader(stream), Nothing)

    End Function

    ''' <summary>
    ''' Restores the set from XML produced by its own serialization. Everything is read first into
    ''' an untyped DataSet and then moved into a typed Company table, so rows come back as
    ''' CompanyRow instances.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable( _
                    ByVal reader As System.Xml.XmlReader)

        ' Reset drops every existing table and relation, which discards the typed Company table
        ' built by the constructor; it is recreated below. Until InitVars runs at the end,
        ' tableCompany still refers to the discarded table.
        Me.Reset()

        Dim ds As DataSet = New DataSet
        ' ReadXml loads the inline schema and the rows into the untyped set, which supplies the
        ' columns and data that the steps below transfer.
        ds.ReadXml(reader)

        ' Adds an empty typed shell that carries only the source table's name and its table-level
        ' settings; the Merge below supplies its columns. When the XML has no Company table, this
        ' step is skipped and tableCompany ends up Nothing after InitVars.
        If Not (ds.Tables("Company") Is Nothing) Then
            Me.Tables.Add(New CompanyDataTable(ds.Tables("Company")))
        End If

        ' Copies the source set's name, prefix, namespace, locale and case rule onto this set. A
        ' table that does not override Locale or CaseSensitive inherits these values, which is why
        ' the typed table's copy constructor copies its own settings only when they differ.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        ' EnforceConstraints is copied as well, so a source set that had constraint checking
        ' switched off stays that way here.
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges set to False, incoming values replace current ones.
        ' MissingSchemaAction.Add creates every column the typed shell lacks, which is how the
        ' Company table gets its columns on this path.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' This call must come last. Only now do the Company table and its columns exist, so
        ' InitVars can rebind tableCompany and the per-column fields that the row accessors read
        ' through.
        Me.InitVars()

    End Sub

    ''' <summary>
    ''' Binary deserialization entry point. No base constructor is named, so the parameterless
    ''' DataSet constructor runs implicitly and the set starts with no tables. The schema is rebuilt
    ''' here before any rows are loaded.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, _
                    ByVal context As StreamingContext)

        ' The schema arrives as an XSD string stored under the key XmlSchema.
        Dim schema As String = _
            CType(info.GetValue("XmlSchema", GetType(System.String)), String)

        ' When a schema string is present, the tables are rebuilt from it, so any schema carried
        ' in the stream is honoured. Without one, the compiled-in schema from InitClass is used
        ' instead.
        If (Not (schema) Is Nothing) Then

            Dim ds As DataSet = New DataSet
            ' ReadXmlSchema reads the schema only, so the untyped set holds empty tables whose
            ' columns the Merge below copies across.
            ds.ReadXmlSchema(New _
                XmlTextReader(New System.IO.StringReader(schema)))

            If Not (ds.Tables("Company") Is Nothing) Then
                ' Same typed-shell step as in ReadXmlSerializable. The shell takes its name and
                ' table-level settings from the schema table, and its columns arrive through
                ' Merge.
                Me.Tables.Add(New CompanyDataTable(ds.Tables("Company")))
            End If

            ' Set-level settings are copied before merging for the same reason as on the XML path:
            ' tables without their own Locale or CaseSensitive value inherit them from this set.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a set that holds only a schema adds the missing columns to the typed shell
            ' and brings no rows, because the source has none.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Binds tableCompany and the column fields now that the merged columns exist.
            Me.InitVars()

        Else

            ' Fallback path: builds the tables, columns and extended properties exactly as the
            ' public constructor does.
            Me.InitClass()

        End If

        ' Loads the serialized rows into the tables built above. For that reason it comes after
        ' both schema branches.
        Me.GetSerializationData(info, context)

    End Sub

    ''' <summary>
    ''' Builds the compiled-in schema: the set name and namespace, one typed Company table, and the
    ''' set-level extended properties. Each call adds another table named Company and repeats the
    ''' same property keys. It is therefore called only from the public constructor and the
    ''' deserialization fallback, once per instance.
    ''' </summary>
    Private Sub InitClass()

        Me.DataSetName = "CompanyViewDataSet"
        Me.Namespace = "http://www.tempuri.org/CompanyView"

        tableCompany = New CompanyDataTable
        ' Adding the table to Tables gives it this set's Locale, CaseSensitive and namespace
        ' defaults. It also lets Tables("Company") find the table when InitVars runs later.
        Me.Tables.Add(tableCompany)

        ' Extended properties are plain string key/value pairs kept with the set, and nothing in
        ' this file reads them. Adding a key that already exists throws, which is a second reason
        ' this method must not run twice on one instance.
        Me.ExtendedProperties.Add("DataAdapterName", "CompanyViewDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2020")
        Me.ExtendedProperties.Add("DataSetName", "CompanyViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICompanyViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "CompanyView")
        Me.ExtendedProperties.Add("ObjectDescription", "CompanyView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        ' DataChangeFrequency and CachePriority are stored only as strings; nothing here acts on
        ' them.
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "Company")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")

    End Sub

    ''' <summary>
    ''' Copies structure without data. The base Clone creates the new set and its tables, and
    ''' InitVars then points the clone's tableCompany at the clone's own Company table, so the typed
    ''' property on the clone returns the clone's table.
    ''' </summary>
    Public Overrides Function Clone() As DataSet

        ' The cast holds because the base Clone creates an instance of the runtime type, which
        ' here is CompanyViewDataSet.
        Dim cln As CompanyViewDataSet = CType(MyBase.Clone, CompanyViewDataSet)
        cln.InitVars()
        Return cln

    End Function

    ''' <summary>
    ''' Rebinds the cached table field by name after the tables have been replaced, then has the
    ''' table rebind its own column fields. It is Friend so that the set can call it after Merge,
    ''' Clone and deserialization.
    ''' </summary>
    Friend Sub InitVars()

        ' Tables("Company") returns Nothing when there is no such table. In that case the check
        ' below skips the column binding and the Company property returns Nothing.
        tableCompany = CType(Me.Tables("Company"), CompanyDataTable)
        If (Not (tableCompany) Is Nothing) Then
            tableCompany.InitVars()
        End If

    End Sub

    ''' <summary>
    ''' Returning False keeps designer-generated code from serializing the Tables collection, which
    ''' the constructors already rebuild.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same as ShouldSerializeTables, for the Relations collection; this set defines no relations.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The designer finds ShouldSerialize methods by name, matching the property name. Returning
    ''' False keeps the Company property out of generated code even though the property's visibility
    ''' is Content.
    ''' </summary>
    Private Function ShouldSerializeCompany() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Typed table for company rows. Its column fields are the single route every row accessor
    ''' reads through: InitClass creates them, and InitVars finds them by name when the columns were
    ''' created elsewhere. Implementing IEnumerable lets For Each run over the table directly.
    ''' </summary>
    <Serializable(), System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1812")> _
    Public Class CompanyDataTable
        Inherits DataTable
        Implements IEnumerable

        ''' <summary>
        ''' Cached column references for name-free access. They are valid only after InitClass or
        ''' InitVars has run. A field left Nothing makes the matching row property fail, because the
        ''' row indexer receives no column.
        ''' </summary>
        Private columnCompanyID As DataColumn
        Private columnCompanyCode As DataColumn
        Private columnCompanyName As DataColumn
        Private columnCompanyTel As DataColumn
        Private columnCompanyTypeDesc As DataColumn
        Private columnCompanyAddress As DataColumn
        Private columnSuburbName As DataColumn
        Private columnStateName As DataColumn
        Private columnSuburbPostcode As DataColumn
        Private columnCompanyWebsite As DataColumn
        Private columnCompanyPricingLevel As DataColumn
        Private columnCompanyTruckRunNo As DataColumn
        Private columnCompanyDeliveryPriority As DataColumn
        Private columnCompanyTerminalNo As DataColumn
        Private columnCompanyInactive As DataColumn

        ''' <summary>
        ''' Used by the set's InitClass. It names the table Company, the name that InitVars and both
        ''' XML paths look up, and then creates all of the columns.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Company")
            InitClass()
        End Sub

        ''' <summary>
        ''' Binary deserialization of the table on its own. The base constructor restores the
        ''' columns and rows from the stream, so only the field binding remains to be done.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copy constructor for the XML and schema paths. It takes the source table's name and
        ''' table-level settings but no columns or rows; those arrive later through Merge. The
        ''' source table must belong to a DataSet, because its settings are compared with that set's
        ''' settings.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' CaseSensitive, Locale and Namespace are copied only when the source table overrode
            ' its set's value. Otherwise the new table is left to inherit from the set it joins,
            ' which the caller has just given the same settings. For example, a source set and a
            ' source table that are both en-US leave Locale unset here.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name through ToString rather than by object
            ' reference.
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression

        End Sub

        ''' <summary>
        ''' Count comes straight from Rows, so it includes rows marked Deleted that have not yet
        ''' been accepted. The indexer and enumeration include those rows too.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column property returns the cached field. It returns Nothing if InitVars found no
        ''' column of that name.
        ''' </summary>
        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return columnCompanyID
            End Get
        End Property

        Public ReadOnly Property CompanyCodeColumn() As DataColumn
            Get
                Return columnCompanyCode
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyTelColumn() As DataColumn
            Get
                Return columnCompanyTel
            End Get
        End Property

        Public ReadOnly Property CompanyTypeDescColumn() As DataColumn
            Get
                Return columnCompanyTypeDesc
            End Get
        End Property

        Public ReadOnly Property CompanyAddressColumn() As DataColumn
            Get
                Return columnCompanyAddress
            End Get
        End Property

        Public ReadOnly Property SuburbNameColumn() As DataColumn
            Get
                Return columnSuburbName
            End Get
        End Property

        Public ReadOnly Property StateNameColumn() As DataColumn
            Get
                Return columnStateName
            End Get
        End Property

        Public ReadOnly Property SuburbPostcodeColumn() As DataColumn
            Get
                Return columnSuburbPostcode
            End Get
        End Property

        Public ReadOnly Property CompanyWebsiteColumn() As DataColumn
            Get
                Return columnCompanyWebsite
            End Get
        End Property

        Public ReadOnly Property CompanyPricingLevelColumn() As DataColumn
            Get
                Return columnCompanyPricingLevel
            End Get
        End Property

        Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
            Get
                Return columnCompanyTruckRunNo
            End Get
        End Property

        Public ReadOnly Property CompanyDeliveryPriorityColumn() As DataColumn
            Get
                Return columnCompanyDeliveryPriority
            End Get
        End Property

        Public ReadOnly Property CompanyTerminalNoColumn() As DataColumn
            Get
                Return columnCompanyTerminalNo
            End Get
        End Property

        Public ReadOnly Property CompanyInactiveColumn() As DataColumn
            Get
                Return columnCompanyInactive
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at a zero-based position in Rows. An index outside 0 to Count - 1 throws
        ''' from Rows. The cast holds because NewRowFromBuilder creates this table's rows as
        ''' CompanyRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As CompanyRow
            Get
                Return CType(Me.Rows(index), CompanyRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the DataTable row events. The On overrides below raise them after
        ''' the base events, and only when a handler is attached.
        ''' </summary>
        Public Event CompanyRowChanged As CompanyRowChangeEventHandler

        Public Event CompanyRowChanging As CompanyRowChangeEventHandler

        Public Event CompanyRowDeleted As CompanyRowChangeEventHandler

        Public Event CompanyRowDeleting As CompanyRowChangeEventHandler


        ''' <summary>
        ''' Adds a row that was made by NewCompanyRow and is still detached. A row created by
        ''' another table, or one already added, makes Rows.Add throw.
        ''' </summary>
        Public Overloads Sub AddCompanyRow(ByVal row As CompanyRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds and adds a complete row from one value per column in a single call, and returns
        ''' the added row.
        ''' </summary>
        Public Overloads Function AddCompanyRow( _
                    ByVal companyID As Integer, _
                    ByVal companyCode As String, _
                    ByVal companyName As String, _
                    ByVal companyTel As String, _
                    ByVal companyTypeDesc As String, _
                    ByVal companyAddress As String, _
                    ByVal suburbName As String, _
                    ByVal stateName As String, _
                    ByVal suburbPostcode As String, _
                    ByVal companyWebsite As String, _
                    ByVal companyPricingLevel As Int16, _
                    ByVal companyTruckRunNo As Integer, _
                    ByVal companyDeliveryPriority As Integer, _
                    ByVal companyTerminalNo As Int16, _
                    ByVal companyInactive As Boolean) As CompanyRow

            ' NewRow goes through NewRowFromBuilder, so the cast to CompanyRow holds. The new row
            ' starts with DBNull in every column because of the DefaultValue settings.
            Dim rowCompanyRow As CompanyRow = CType(Me.NewRow, CompanyRow)
            ' ItemArray assigns by position, so the array order must match the column order set up
            ' in InitClass. Index 0 is CompanyID, index 10 is CompanyPricingLevel as an Int16, and
            ' index 14 is CompanyInactive. A string longer than its column's MaxLength, such as a
            ' 21-character companyCode, is rejected when assigned.
            rowCompanyRow.ItemArray = New Object() {companyID, _
                        companyCode, _
                        companyName, _
                        companyTel, _
                        companyTypeDesc, _
                        companyAddress, _
                        suburbName, _
                        stateName, _
                        suburbPostcode, _
                        companyWebsite, _
                        companyPricingLevel, _
                        companyTruckRunNo, _
                        companyDeliveryPriority, _
                        companyTerminalNo, _
                        companyInactive}

            ' Rows.Add raises the changing and changed events, so typed handlers see this row with
            ' the action Add.
            Me.Rows.Add(rowCompanyRow)

            Return rowCompanyRow

        End Function

        ''' <summary>
        ''' Enumerates Rows, so For Each yields each row as Object in Rows order, including deleted
        ''' rows that have not been accepted.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' The base Clone creates a new table of this type with the same columns and no rows.
        ''' InitVars then points the clone's column fields at the clone's own columns, so the
        ''' clone's rows do not read through the original table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As CompanyDataTable = CType(MyBase.Clone, CompanyDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks up each column by name. A missing column leaves its field Nothing rather than
        ''' throwing, because the Columns indexer returns Nothing for an unknown name. Renaming a
        ''' column in InitClass requires the same change here.
        ''' </summary>
        Friend Sub InitVars()

            columnCompanyID = MyBase.Columns("CompanyID")
            columnCompanyCode = MyBase.Columns("CompanyCode")
            columnCompanyName = MyBase.Columns("CompanyName")
            columnCompanyTel = MyBase.Columns("CompanyTel")
            columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
            columnCompanyAddress = MyBase.Columns("CompanyAddress")
            columnSuburbName = MyBase.Columns("SuburbName")
            columnStateName = MyBase.Columns("StateName")
            columnSuburbPostcode = MyBase.Columns("SuburbPostcode")
            columnCompanyWebsite = MyBase.Columns("CompanyWebsite")
            columnCompanyPricingLevel = MyBase.Columns("CompanyPricingLevel")
            columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
            columnCompanyDeliveryPriority = MyBase.Columns("CompanyDeliveryPriority")
            columnCompanyTerminalNo = MyBase.Columns("CompanyTerminalNo")
            columnCompanyInactive = MyBase.Columns("CompanyInactive")

        End Sub

        ''' <summary>
        ''' Creates the fifteen columns in the order that AddCompanyRow's ItemArray assumes, each
        ''' with its caption, length limit and string metadata, and then adds table-level metadata.
        ''' A second call on the same table throws, because the column names and extended-property
        ''' keys would be duplicated.
        ''' </summary>
        Public Sub InitClass()

            ' An Int32 column built with an empty expression, so it holds stored values rather
            ' than computed ones, and it is mapped as an XML element. The AutoNumber entry is
            ' metadata only: AutoIncrement is not set on the DataColumn, so the table generates no
            ' values.
            columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", System.Data.MappingType.Element)
            columnCompanyID.Caption = "Company ID"
            ' With DBNull as the default, a new row has no ID until one is assigned, and reading
            ' CompanyID before then throws StrongTypingException.
            columnCompanyID.DefaultValue = System.Convert.DBNull
            columnCompanyID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            ' The IsVisibleOn entries are descriptive flags kept with the column. Nothing in this
            ' file reads them.
            columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnCompanyID.ExtendedProperties.Add("AutoNumber", "true")
            ' The IsKey, ReadOnly and AllowDBNulls entries are descriptive strings only. No
            ' primary key is set, DataColumn.ReadOnly stays false and DataColumn.AllowDBNull stays
            ' true, so the table accepts edits and nulls in this column.
            columnCompanyID.ExtendedProperties.Add("IsKey", "false")
            columnCompanyID.ExtendedProperties.Add("ReadOnly", "true")
            columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
            columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
            ' Length 5 and Decimals 0 describe the value's width for whatever consumes the
            ' metadata. An Int32 column has no MaxLength, so nothing enforces this width.
            columnCompanyID.ExtendedProperties.Add("Length", "5")
            columnCompanyID.ExtendedProperties.Add("Decimals", "0")
            columnCompanyID.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnCompanyID.ExtendedProperties.Add("DomainType", "AutoIDType")
            columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "false")
            columnCompanyID.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyID.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
            Me.Columns.Add(columnCompanyID)

            ' A String column whose MaxLength of 20 matches its Length entry. The table rejects a
            ' longer value on assignment.
            columnCompanyCode = New DataColumn("CompanyCode", GetType(System.String), "", System.Data.MappingType.Element)
            columnCompanyCode.Caption = "Company Code"
            columnCompanyCode.MaxLength = 20
            columnCompanyCode.DefaultValue = System.Convert.DBNull
            columnCompanyCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnCompanyCode.ExtendedProperties.Add("IsKey", "false")
            columnCompanyCode.ExtendedProperties.Add("ReadOnly", "true")
            columnCompanyCode.ExtendedProperties.Add("DeklaritType", "svchar")
            columnCompanyCode.ExtendedProperties.Add("Description", "Company Code")
            columnCompanyCode.ExtendedProperties.Add("Length", "20")
            columnCompanyCode.ExtendedProperties.Add("Decimals", "0")
            columnCompanyCode.ExtendedProperties.Add("AllowDBNulls", "false")
            ' RightTrim appears only on this column. It is stored as metadata, and no trimming
            ' happens anywhere in this file.
            columnCompanyCode.ExtendedProperties.Add("RightTrim", "true")
            columnCompanyCode.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyCode.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCode")
            Me.Columns.Add(columnCompanyCode)

            ' 50-character limit, mirrored by the Length entry. MaxLength and Length must be
            ' changed together to stay consistent.
            columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
            columnCompanyName.Caption = "Company Name"
            columnCompanyName.MaxLength = 50
            columnCompanyName.DefaultValue = System.Convert.DBNull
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
            columnCompanyName.ExtendedProperties.Add("AllowDBNulls", "false")
            columnCompanyName.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyName.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyName")
            Me.Columns.Add(columnCompanyName)

            ' Unlike CompanyCode and CompanyName, this column's AllowDBNulls entry is true. The
            ' table itself accepts null in every column regardless of that entry.
            columnCompanyTel = New DataColumn("CompanyTel", GetType(System.String), "", System.Data.MappingType.Element)
            columnCompanyTel.Caption = "Company Phone"
            columnCompanyTel.MaxLength = 50
            columnCompanyTel.DefaultValue = System.Convert.DBNull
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

            ' Another 50-character column whose metadata allows nulls. IsCompanyTypeDescNull
            ' should be checked before reading it, because the getter throws on DBNull.
            columnCompanyTypeDesc = New DataColumn("CompanyTypeDesc", GetType(System.String), "", System.Data.MappingType.Element)
            columnCompanyTypeDesc.Caption = "Company Type"
            columnCompanyTypeDesc.MaxLength = 50
            columnCompanyTypeDesc.DefaultValue = System.Convert.DBNull
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnCompanyTypeDesc.ExtendedProperties.Add("IsKey", "false")
            columnCompanyTypeDesc.ExtendedProperties.Add("ReadOnly", "true")
            columnCompanyTypeDesc.ExtendedProperties.Add("DeklaritType", "svchar")
            columnCompanyTypeDesc.ExtendedProperties.Add("Description", "Company Type")
            columnCompanyTypeDesc.ExtendedProperties.Add("Length", "50")
            columnCompanyTypeDesc.ExtendedProperties.Add("Decimals", "0")
            columnCompanyTypeDesc.ExtendedProperties.Add("AllowDBNulls", "true")
            columnCompanyTypeDesc.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeDesc")
            Me.Columns.Add(columnCompanyTypeDesc)

            ' At 200 characters, this is the largest text limit in the table.
            columnCompanyAddress = New DataColumn("CompanyAddress", GetType(System.String), "", System.Data.MappingType.Element)
            columnCompanyAddress.Caption = "Company Address"
            columnCompanyAddress.MaxLength = 200
            columnCompanyAddress.DefaultValue = System.Convert.DBNull
            columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnCompanyAddress.ExtendedProperties.Add("IsKey", "false")
            columnCompanyAddress.ExtendedProperties.Add("ReadOnly", "true")
            columnCompanyAddress.ExtendedProperties.Add("DeklaritType", "svchar")
            columnCompanyAddress.ExtendedProperties.Add("Description", "Company Address")
            columnCompanyAddress.ExtendedProperties.Add("Length", "200")
            columnCompanyAddress.ExtendedProperties.Add("Decimals", "0")
            columnCompanyAddress.ExtendedProperties.Add("AllowDBNulls", "false")
            columnCompanyAddress.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyAddress.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyAddress.ExtendedProperties.Add("Deklarit.InternalName", "CompanyAddress")
            Me.Columns.Add(columnCompanyAddress)

            ' SuburbName and StateName share the DomainType NameType and the same 50-character
            ' limit.
            columnSuburbName = New DataColumn("SuburbName", GetType(System.String), "", System.Data.MappingType.Element)
            columnSuburbName.Caption = "Suburb Name"
            columnSuburbName.MaxLength = 50
            columnSuburbName.DefaultValue = System.Convert.DBNull
            columnSuburbName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnSuburbName.ExtendedProperties.Add("IsKey", "false")
            columnSuburbName.ExtendedProperties.Add("ReadOnly", "true")
            columnSuburbName.ExtendedProperties.Add("DeklaritType", "svchar")
            columnSuburbName.ExtendedProperties.Add("Description", "Suburb Name")
            columnSuburbName.ExtendedProperties.Add("Length", "50")
            columnSuburbName.ExtendedProperties.Add("Decimals", "0")
            columnSuburbName.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnSuburbName.ExtendedProperties.Add("DomainType", "NameType")
            columnSuburbName.ExtendedProperties.Add("AllowDBNulls", "true")
            columnSuburbName.ExtendedProperties.Add("IsInReader", "true")
            columnSuburbName.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnSuburbName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnSuburbName.ExtendedProperties.Add("Deklarit.InternalName", "SuburbName")
            Me.Columns.Add(columnSuburbName)

            columnStateName = New DataColumn("StateName", GetType(System.String), "", System.Data.MappingType.Element)
            columnStateName.Caption = "State Name"
            columnStateName.MaxLength = 50
            columnStateName.DefaultValue = System.Convert.DBNull
            columnStateName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnStateName.ExtendedProperties.Add("IsKey", "false")
            columnStateName.ExtendedProperties.Add("ReadOnly", "true")
            columnStateName.ExtendedProperties.Add("DeklaritType", "svchar")
            columnStateName.ExtendedProperties.Add("Description", "State Name")
            columnStateName.ExtendedProperties.Add("Length", "50")
            columnStateName.ExtendedProperties.Add("Decimals", "0")
            columnStateName.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnStateName.ExtendedProperties.Add("DomainType", "NameType")
            columnStateName.ExtendedProperties.Add("AllowDBNulls", "true")
            columnStateName.ExtendedProperties.Add("IsInReader", "true")
            columnStateName.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnStateName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnStateName.ExtendedProperties.Add("Deklarit.InternalName", "StateName")
            Me.Columns.Add(columnStateName)

            ' The postcode is held as a String with a 10-character limit, so leading zeros are
            ' kept and values compare as text.
            columnSuburbPostcode = New DataColumn("SuburbPostcode", GetType(System.String), "", System.Data.MappingType.Element)
            columnSuburbPostcode.Caption = "Suburb Postcode"
            columnSuburbPostcode.MaxLength = 10
            columnSuburbPostcode.DefaultValue = System.Convert.DBNull
            columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnSuburbPostcode.ExtendedProperties.Add("IsKey", "false")
            columnSuburbPostcode.ExtendedProperties.Add("ReadOnly", "true")
            columnSuburbPostcode.ExtendedProperties.Add("DeklaritType", "svchar")
            columnSuburbPostcode.ExtendedProperties.Add("Description", "Suburb Postcode")
            columnSuburbPostcode.ExtendedProperties.Add("Length", "10")
            columnSuburbPostcode.ExtendedProperties.Add("Decimals", "0")
            columnSuburbPostcode.ExtendedProperties.Add("AllowDBNulls", "true")
            columnSuburbPostcode.ExtendedProperties.Add("IsInReader", "true")
            columnSuburbPostcode.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnSuburbPostcode.ExtendedProperties.Add("Deklarit.InternalName", "SuburbPostcode")
            Me.Columns.Add(columnSuburbPostcode)

            ' 80-character limit. The WebsiteType domain entry is metadata only.
            columnCompanyWebsite = New DataColumn("CompanyWebsite", GetType(System.String), "", System.Data.MappingType.Element)
            columnCompanyWebsite.Caption = "Company Website"
            columnCompanyWebsite.MaxLength = 80
            columnCompanyWebsite.DefaultValue = System.Convert.DBNull
            columnCompanyWebsite.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCompanyWebsite.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCompanyWebsite.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCompanyWebsite.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnCompanyWebsite.ExtendedProperties.Add("IsKey", "false")
            columnCompanyWebsite.ExtendedProperties.Add("ReadOnly", "true")
            columnCompanyWebsite.ExtendedProperties.Add("DeklaritType", "svchar")
            columnCompanyWebsite.ExtendedProperties.Add("Description", "Company Website")
            columnCompanyWebsite.ExtendedProperties.Add("Length", "80")
            columnCompanyWebsite.ExtendedProperties.Add("Decimals", "0")
            columnCompanyWebsite.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnCompanyWebsite.ExtendedProperties.Add("DomainType", "WebsiteType")
            columnCompanyWebsite.ExtendedProperties.Add("AllowDBNulls", "false")
            columnCompanyWebsite.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyWebsite.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyWebsite.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyWebsite.ExtendedProperties.Add("Deklarit.InternalName", "CompanyWebsite")
            Me.Columns.Add(columnCompanyWebsite)

            ' Int16 rather than Int32, so values outside -32768 to 32767 cannot be stored.
            ' AddCompanyRow and the row property take Int16 to match.
            columnCompanyPricingLevel = New DataColumn("CompanyPricingLevel", GetType(System.Int16), "", System.Data.MappingType.Element)
            columnCompanyPricingLevel.Caption = "Company Pricing Level"
            columnCompanyPricingLevel.DefaultValue = System.Convert.DBNull
            columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnCompanyPricingLevel.ExtendedProperties.Add("IsKey", "false")
            columnCompanyPricingLevel.ExtendedProperties.Add("ReadOnly", "true")
            columnCompanyPricingLevel.ExtendedProperties.Add("DeklaritType", "int")
            columnCompanyPricingLevel.ExtendedProperties.Add("Description", "Company Pricing Level")
            columnCompanyPricingLevel.ExtendedProperties.Add("Length", "2")
            columnCompanyPricingLevel.ExtendedProperties.Add("Decimals", "0")
            columnCompanyPricingLevel.ExtendedProperties.Add("AllowDBNulls", "false")
            columnCompanyPricingLevel.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.InternalName", "CompanyPricingLevel")
            Me.Columns.Add(columnCompanyPricingLevel)

            ' Int32 with a Length entry of 6, the same shape as CompanyDeliveryPriority below.
            columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(System.Int32), "", System.Data.MappingType.Element)
            columnCompanyTruckRunNo.Caption = "Company Truck Run No"
            columnCompanyTruckRunNo.DefaultValue = System.Convert.DBNull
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
            columnCompanyTruckRunNo.ExtendedProperties.Add("AllowDBNulls", "false")
            columnCompanyTruckRunNo.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTruckRunNo")
            Me.Columns.Add(columnCompanyTruckRunNo)

            columnCompanyDeliveryPriority = New DataColumn("CompanyDeliveryPriority", GetType(System.Int32), "", System.Data.MappingType.Element)
            columnCompanyDeliveryPriority.Caption = "Company Delivery Priority"
            columnCompanyDeliveryPriority.DefaultValue = System.Convert.DBNull
            columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("IsKey", "false")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("ReadOnly", "true")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("DeklaritType", "int")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("Description", "Company Delivery Priority")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("Length", "6")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("Decimals", "0")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("AllowDBNulls", "false")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.InternalName", "CompanyDeliveryPriority")
            Me.Columns.Add(columnCompanyDeliveryPriority)

            ' Int16 like CompanyPricingLevel, also with a Length entry of 2.
            columnCompanyTerminalNo = New DataColumn("CompanyTerminalNo", GetType(System.Int16), "", System.Data.MappingType.Element)
            columnCompanyTerminalNo.Caption = "Company Terminal No"
            columnCompanyTerminalNo.DefaultValue = System.Convert.DBNull
            columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnCompanyTerminalNo.ExtendedProperties.Add("IsKey", "false")
            columnCompanyTerminalNo.ExtendedProperties.Add("ReadOnly", "true")
            columnCompanyTerminalNo.ExtendedProperties.Add("DeklaritType", "int")
            columnCompanyTerminalNo.ExtendedProperties.Add("Description", "Company Terminal No")
            columnCompanyTerminalNo.ExtendedProperties.Add("Length", "2")
            columnCompanyTerminalNo.ExtendedProperties.Add("Decimals", "0")
            columnCompanyTerminalNo.ExtendedProperties.Add("AllowDBNulls", "false")
            columnCompanyTerminalNo.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTerminalNo")
            Me.Columns.Add(columnCompanyTerminalNo)

            ' A Boolean column that defaults to DBNull rather than False. A new row is therefore
            ' neither active nor inactive until the value is set, and the getter throws until
            ' then.
            columnCompanyInactive = New DataColumn("CompanyInactive", GetType(System.Boolean), "", System.Data.MappingType.Element)
            columnCompanyInactive.Caption = "Company Inactive"
            columnCompanyInactive.DefaultValue = System.Convert.DBNull
            columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            columnCompanyInactive.ExtendedProperties.Add("IsKey", "false")
            columnCompanyInactive.ExtendedProperties.Add("ReadOnly", "true")
            columnCompanyInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            columnCompanyInactive.ExtendedProperties.Add("Description", "Company Inactive")
            columnCompanyInactive.ExtendedProperties.Add("Length", "1")
            columnCompanyInactive.ExtendedProperties.Add("Decimals", "0")
            columnCompanyInactive.ExtendedProperties.Add("IsDomainAttribute", "true")
            columnCompanyInactive.ExtendedProperties.Add("DomainType", "BooleanType")
            columnCompanyInactive.ExtendedProperties.Add("AllowDBNulls", "false")
            columnCompanyInactive.ExtendedProperties.Add("IsInReader", "true")
            columnCompanyInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCompanyInactive.ExtendedProperties.Add("Deklarit.InternalName", "CompanyInactive")
            Me.Columns.Add(columnCompanyInactive)

            ' Table-level metadata. ParentLvl is stored as an empty string.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "Company")

        End Sub

        ''' <summary>
        ''' Creates a detached typed row with every column DBNull. It is not in Rows, and Count does
        ''' not include it, until AddCompanyRow(row) is called.
        ''' </summary>
        Public Function NewCompanyRow() As CompanyRow

            Dim rowCompanyRow As CompanyRow = CType(Me.NewRow, CompanyRow)
            Return rowCompanyRow

        End Function

        ''' <summary>
        ''' DataTable calls this whenever it creates a row for this table, so the rows it holds are
        ''' CompanyRow instances.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder( _
                        ByVal builder As DataRowBuilder) As DataRow
            Return New CompanyRow(builder)
        End Function

        ''' <summary>
        ''' Reports the row type to DataTable, which uses it when it needs typed arrays of this
        ''' table's rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(CompanyRow)
        End Function

        ''' <summary>
        ''' Runs the base handler first so that untyped RowChanged subscribers are notified, then
        ''' raises the typed event. The check on the hidden CompanyRowChangedEvent field skips
        ''' building the event arguments when nobody is listening.
        ''' </summary>
        Protected Overrides Sub OnRowChanged( _
                        ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)
            If (Not (Me.CompanyRowChangedEvent) Is Nothing) Then
                ' Casting e.Row to CompanyRow holds because NewRowFromBuilder creates this table's
                ' rows.
                RaiseEvent CompanyRowChanged(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' The changing event fires before the change is committed. An exception thrown by a typed
        ''' handler therefore propagates out of the edit, and the change does not complete.
        ''' </summary>
        Protected Overrides Sub OnRowChanging( _
                        ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)
            If (Not (Me.CompanyRowChangingEvent) Is Nothing) Then
                RaiseEvent CompanyRowChanging(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowDeleted( _
                        ByVal e As DataRowChangeEventArgs)

            ' Same pattern as the changed event: base notification first, then the typed event,
            ' raised only when a handler is attached.
            MyBase.OnRowDeleted(e)
            If (Not (Me.CompanyRowDeletedEvent) Is Nothing) Then
                RaiseEvent CompanyRowDeleted(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowDeleting( _
                        ByVal e As DataRowChangeEventArgs)

            ' Fires before the row is marked Deleted, so handlers can still read its current
            ' values.
            MyBase.OnRowDeleting(e)
            If (Not (Me.CompanyRowDeletingEvent) Is Nothing) Then
                RaiseEvent CompanyRowDeleting(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts that deletion at once, so the row leaves the
        ''' table entirely with no pending delete. DataRow.Delete, by contrast, leaves the row in
        ''' Rows marked Deleted.
        ''' </summary>
        Public Sub RemoveCompanyRow(ByVal row As CompanyRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row whose properties read and write through the owning table's cached column fields.
    ''' On read, DBNull is turned into a StrongTypingException.
    ''' </summary>
    Public Class CompanyRow

        Inherits DataRow

        ''' <summary>
        ''' The Friend constructor is called from CompanyDataTable.NewRowFromBuilder, so the table
        ''' cast below holds, and the reference stays fixed for the row's lifetime.
        ''' </summary>
        Private tableCompany As CompanyDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            tableCompany = CType(Me.Table, CompanyDataTable)
        End Sub

        ''' <summary>
        ''' Getter pattern used by every property below. The stored object is converted with CType,
        ''' and when it is DBNull the conversion throws InvalidCastException. That exception is
        ''' rethrown as StrongTypingException with the original kept as the inner exception. Callers
        ''' that may meet nulls should check IsCompanyIDNull first.
        ''' </summary>
        Public Property CompanyID() As Integer
            Get
                Try
                    Return CType(Me(tableCompany.CompanyIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException _
                    ("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Writes through the DataRow indexer, so the row change events fire and the value
                ' has to fit the Int32 column.
                Me(tableCompany.CompanyIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True when the column holds DBNull, which is the state of every column on a new row until
        ''' it is assigned.
        ''' </summary>
        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyIDColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull, which the table accepts because the column's AllowDBNull is left at its
        ''' default.
        ''' </summary>
        Public Sub SetCompanyIDNull()
            Me(tableCompany.CompanyIDColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyCode() As String
            Get
                Try
                    ' In Visual Basic, CType from DBNull to String also throws
                    ' InvalidCastException. String properties therefore follow the same rule as
                    ' the numeric ones and throw instead of returning an empty value.
                    Return CType(Me(tableCompany.CompanyCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value CompanyCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Assigning a string longer than CompanyCode's MaxLength of 20 throws here.
                Me(tableCompany.CompanyCodeColumn) = Value
            End Set
        End Property

        Public Function IsCompanyCodeNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyCodeColumn)
        End Function

        Public Sub SetCompanyCodeNull()
            Me(tableCompany.CompanyCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    Return CType(Me(tableCompany.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' CompanyName allows up to 50 characters; a longer value is rejected by the
                ' column.
                Me(tableCompany.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            Me(tableCompany.CompanyNameColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyTel() As String
            Get
                Try
                    ' CompanyTel's metadata marks it as nullable. IsCompanyTelNull avoids the
                    ' exception when the phone number was never set.
                    Return CType(Me(tableCompany.CompanyTelColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value CompanyTel because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(tableCompany.CompanyTelColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTelNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyTelColumn)
        End Function

        Public Sub SetCompanyTelNull()
            Me(tableCompany.CompanyTelColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyTypeDesc() As String
            Get
                Try
                    ' CompanyTypeDesc is another column whose metadata allows nulls, so
                    ' IsCompanyTypeDescNull is the expected guard before reading it.
                    Return CType(Me(tableCompany.CompanyTypeDescColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value CompanyTypeDesc because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(tableCompany.CompanyTypeDescColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTypeDescNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyTypeDescColumn)
        End Function

        Public Sub SetCompanyTypeDescNull()
            Me(tableCompany.CompanyTypeDescColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyAddress() As String
            Get
                Try
                    Return CType(Me(tableCompany.CompanyAddressColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value CompanyAddress because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' CompanyAddress accepts up to 200 characters, the widest text column in the
                ' table.
                Me(tableCompany.CompanyAddressColumn) = Value
            End Set
        End Property

        Public Function IsCompanyAddressNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyAddressColumn)
        End Function

        Public Sub SetCompanyAddressNull()
            Me(tableCompany.CompanyAddressColumn) = System.Convert.DBNull
        End Sub

        Public Property SuburbName() As String
            Get
                Try
                    ' SuburbName, like StateName below, is nullable in its metadata and limited to
                    ' 50 characters.
                    Return CType(Me(tableCompany.SuburbNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value SuburbName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(tableCompany.SuburbNameColumn) = Value
            End Set
        End Property

        Public Function IsSuburbNameNull() As Boolean
            Return Me.IsNull(tableCompany.SuburbNameColumn)
        End Function

        Public Sub SetSuburbNameNull()
            Me(tableCompany.SuburbNameColumn) = System.Convert.DBNull
        End Sub


        Public Property StateName() As String
            Get
                Try
                    Return CType(Me(tableCompany.StateNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value StateName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(tableCompany.StateNameColumn) = Value
            End Set
        End Property

        Public Function IsStateNameNull() As Boolean
            Return Me.IsNull(tableCompany.StateNameColumn)
        End Function

        Public Sub SetStateNameNull()
            Me(tableCompany.StateNameColumn) = System.Convert.DBNull
        End Sub

        Public Property SuburbPostcode() As String
            Get
                Try
                    ' Postcodes come back as text exactly as stored, with no numeric conversion,
                    ' so a value such as 0800 keeps its leading zero.
                    Return CType(Me(tableCompany.SuburbPostcodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value SuburbPostcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(tableCompany.SuburbPostcodeColumn) = Value
            End Set
        End Property

        Public Function IsSuburbPostcodeNull() As Boolean
            Return Me.IsNull(tableCompany.SuburbPostcodeColumn)
        End Function

        Public Sub SetSuburbPostcodeNull()
            Me(tableCompany.SuburbPostcodeColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyWebsite() As String
            Get
                Try
                    ' CompanyWebsite is limited to 80 characters by its column.
                    Return CType(Me(tableCompany.CompanyWebsiteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value CompanyWebsite because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(tableCompany.CompanyWebsiteColumn) = Value
            End Set
        End Property

        Public Function IsCompanyWebsiteNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyWebsiteColumn)
        End Function

        Public Sub SetCompanyWebsiteNull()
            Me(tableCompany.CompanyWebsiteColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyPricingLevel() As System.Int16
            Get
                Try
                    ' Returns Int16 to match the column. Under Option Strict, assigning a wider
                    ' Integer to the setter needs an explicit narrowing conversion, and that
                    ' conversion throws OverflowException for values beyond 32767, such as 40000.
                    Return CType(Me(tableCompany.CompanyPricingLevelColumn), System.Int16)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value CompanyPricingLevel because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.Int16)
                Me(tableCompany.CompanyPricingLevelColumn) = Value
            End Set
        End Property

        Public Function IsCompanyPricingLevelNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyPricingLevelColumn)
        End Function

        Public Sub SetCompanyPricingLevelNull()
            Me(tableCompany.CompanyPricingLevelColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyTruckRunNo() As Integer
            Get
                Try
                    ' Integer to match the Int32 column, which is unlike the two Int16 properties.
                    Return CType(Me(tableCompany.CompanyTruckRunNoColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException _
                    ("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(tableCompany.CompanyTruckRunNoColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTruckRunNoNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyTruckRunNoColumn)
        End Function

        Public Sub SetCompanyTruckRunNoNull()
            Me(tableCompany.CompanyTruckRunNoColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyDeliveryPriority() As Integer
            Get
                Try
                    ' Same Integer pattern as CompanyTruckRunNo, with its own null check in
                    ' IsCompanyDeliveryPriorityNull.
                    Return CType(Me(tableCompany.CompanyDeliveryPriorityColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException _
                    ("Cannot get value CompanyDeliveryPriority because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(tableCompany.CompanyDeliveryPriorityColumn) = Value
            End Set
        End Property

        Public Function IsCompanyDeliveryPriorityNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyDeliveryPriorityColumn)
        End Function

        Public Sub SetCompanyDeliveryPriorityNull()
            Me(tableCompany.CompanyDeliveryPriorityColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyTerminalNo() As System.Int16
            Get
                Try
                    ' Int16 like CompanyPricingLevel, with the same range limit of -32768 to
                    ' 32767.
                    Return CType(Me(tableCompany.CompanyTerminalNoColumn), System.Int16)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value CompanyTerminalNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.Int16)
                Me(tableCompany.CompanyTerminalNoColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTerminalNoNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyTerminalNoColumn)
        End Function

        Public Sub SetCompanyTerminalNoNull()
            Me(tableCompany.CompanyTerminalNoColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyInactive() As Boolean
            Get
                Try
                    ' A DBNull flag throws rather than reading as False, so callers cannot confuse
                    ' an unset flag with an active company.
                    Return CType(Me(tableCompany.CompanyInactiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException( _
                    "Cannot get value CompanyInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(tableCompany.CompanyInactiveColumn) = Value
            End Set
        End Property

        Public Function IsCompanyInactiveNull() As Boolean
            Return Me.IsNull(tableCompany.CompanyInactiveColumn)
        End Function

        Public Sub SetCompanyInactiveNull()
            ' After this call, CompanyInactive throws on read until the flag is assigned again.
            Me(tableCompany.CompanyInactiveColumn) = System.Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event arguments carrying the affected row and its DataRowAction, passed to the typed
    ''' handlers. Both values are fixed at construction.
    ''' </summary>
    Public Class CompanyRowChangeEvent
        Inherits EventArgs

        Private eventRow As CompanyRow
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As CompanyRow, _
                    ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As CompanyRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells handlers what happened: for example Add from AddCompanyRow, Change from a property
        ''' setter outside an edit, or Delete from a deletion.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class


    ''' <summary>
    ''' Handler signature shared by the four typed row events of CompanyDataTable.
    ''' </summary>
    Public Delegate Sub CompanyRowChangeEventHandler(ByVal sender As Object, _
                ByVal e As CompanyRowChangeEvent)

End Class
