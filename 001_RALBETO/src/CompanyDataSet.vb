Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization
Imports System
Imports System.Data
Imports System.Collections
Imports System.ComponentModel
Imports System.Xml


''' <summary>
''' Typed data set around one table, "Company". The Company property and the column fields are
''' cached references, so every path that rebuilds the tables (ReadXmlSerializable, the
''' serialization constructor, Clone) must end with InitVars. Otherwise those references still point
''' at tables and columns that are no longer in this set.
''' </summary>
<Serializable(), _
 System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
  Public Class CompanyDataSet
        Inherits DataSet

    ''' <summary>
    ''' Public and writable, so outside code can replace it, and the Company property simply returns
    ''' whatever it holds. InitClass points it at the table it builds. InitVars resets it from
    ''' Tables("Company"), which leaves Nothing when the set has no table of that name.
    ''' </summary>
    Public tableCompany As CompanyDataTable
    ''' <summary>
    ''' Content visibility tells the designer to treat the table's contents, rather than the
    ''' reference, as what it would persist. ShouldSerializeCompany below then returns False for
    ''' this property. The getter does no lookup, so its result follows the last InitClass or
    ''' InitVars call, not the current Tables collection.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Company() As CompanyDataTable
        Get
            Return Me.tableCompany
        End Get
    End Property
    ''' <summary>
    ''' InitClass assigns tableCompany directly, so no InitVars call is needed on this path. A set
    ''' made here starts with one empty Company table of 44 columns, keyed on CompanyID.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub
    ''' <summary>
    ''' Writes this set's current schema as XML into a MemoryStream and parses it back as an
    ''' XmlSchema. The schema comes from the live Tables, so after ReadXmlSerializable it describes
    ''' whatever columns the XML brought in, not the fixed layout from InitClass. With Nothing as
    ''' the validation handler, XmlSchema.Read reports a schema error by throwing rather than
    ''' through an event.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream
        stream = New IO.MemoryStream
        WriteXmlSchema( _
            New XmlTextWriter(stream, Nothing))
        ' Writing left the stream positioned after the last byte. Without rewinding, the reader
        ' would start at the end and find no document to parse.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read( _
            New XmlTextReader(stream), Nothing)
    End Function
    ''' <summary>
    ''' The base DataSet calls this when the set is read back through its IXmlSerializable support.
    ''' The steps run in a fixed order: clear this set, read into a scratch set, add the typed
    ''' table, copy the set-level settings, merge, and rebind the cached fields.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable( _
                        ByVal reader As XmlReader)
        ' Reset drops the table that the constructor's InitClass built. Without it, adding the
        ' second "Company" table below would throw DuplicateNameException.
        Me.Reset()
        ' The XML is first read into a plain DataSet so its table can be inspected and re-created
        ' as a CompanyDataTable. Column settings after the merge are whatever this XML carries,
        ' not the ones InitClass sets up.
        Dim ds As New DataSet()
        ' ReadXml uses an inline schema when the document carries one and otherwise infers tables
        ' and columns from the elements. The scratch set's layout therefore depends entirely on
        ' the incoming document.
        ds.ReadXml(reader)
        ' If the XML has no Company table, nothing typed is added. Merge then brings in whatever
        ' tables the XML does hold as plain DataTables, and the Company property returns Nothing
        ' afterwards.
        If (Not (ds.Tables("Company")) Is Nothing) Then
            ' The typed table has to be in Tables before Merge. If it were not, Merge would create
            ' a plain DataTable named "Company", and the CType in InitVars would throw
            ' InvalidCastException.
            Me.Tables.Add(New CompanyDataTable(ds.Tables("Company")))
        End If

        ' These six set-level settings are copied from the scratch set, so this set ends up with
        ' the name, prefix, namespace, locale and comparison rules that were written out, not the
        ' ones InitClass assigned.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        ' Copied before Merge, so the merge runs under the incoming set's constraint setting
        ' rather than the one this set had.
        Me.EnforceConstraints = ds.EnforceConstraints
        ' preserveChanges is False and missing columns are added, so the schema and rows come from
        ' the XML even where this set has nothing matching. The set-level properties are copied
        ' first so the merged tables take them on.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Runs after Merge because the typed table's columns only exist once Merge has copied them
        ' in. Before that, every column lookup in the table's InitVars would return Nothing.
        Me.InitVars()
    End Sub
    ''' <summary>
    ''' Runs when a formatter deserializes the set. The string stored under "XmlSchema" decides the
    ''' layout. When it is present, the typed table is rebuilt from that schema; otherwise the fixed
    ''' InitClass layout is used.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' GetValue throws SerializationException when the stream has no "XmlSchema" entry at all.
        ' The Else branch below therefore runs only when the entry is present but holds Nothing.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' A schema string of Nothing sends construction to the InitClass path in the Else branch.
        If (Not (strSchema) Is Nothing) Then
            ' A scratch set keeps the incoming schema apart from this instance, so the typed table
            ' can be added here before Merge copies the columns across.
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here; no rows come from this string. The rows arrive through
            ' GetSerializationData at the end of the constructor.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' Tables("Company") returns Nothing when the schema defines no such table. In that
            ' case no typed table is added, and InitVars below leaves tableCompany as Nothing.
            If (Not (ds.Tables("Company")) Is Nothing) Then
                ' Same ordering rule as in ReadXmlSerializable: the typed table must exist before
                ' Merge, or InitVars would find a plain DataTable.
                Me.Tables.Add(New CompanyDataTable(ds.Tables("Company")))
            End If
            ' These are the same six settings ReadXmlSerializable copies, taken here from the
            ' schema string rather than from an XML document.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' The scratch set holds a schema only, so this Merge brings in tables and columns but
            ' no rows.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Builds the fixed 44-column layout exactly as the public constructor does.
            ' GetSerializationData then loads rows into that layout.
            Me.InitClass()
        End If
        ' Runs on both branches. On the Else branch it fills the table that InitClass has just
        ' built.
        Me.GetSerializationData(info, context)
    End Sub
    ''' <summary>
    ''' Builds the fixed schema. ExtendedProperties.Add throws ArgumentException on a key that is
    ''' already present, so this must run only once per instance. The constructors call it only on
    ''' paths where no table has been built yet.
    ''' </summary>
    Private Sub InitClass()
        ' ReadXmlSerializable and the serialization constructor overwrite this when they copy
        ' DataSetName from incoming data.
        Me.DataSetName = "CompanyDataSet"
        ' XML written by this set carries this namespace. ReadXmlSerializable and the
        ' serialization constructor replace it with the one the incoming XML or schema declares.
        Me.Namespace = "http://www.tempuri.org/Company"
        ' The Friend parameterless constructor names the table "Company" and builds every column
        ' and the primary key before the table joins the set.
        Me.tableCompany = New CompanyDataTable()
        ' Once added, the table takes CaseSensitive and Locale from this set unless values were
        ' set on the table itself.
        Me.Tables.Add(Me.tableCompany)
        ' These entries are plain strings stored with the set. Nothing in this class reads them
        ' back.
        Me.ExtendedProperties.Add("DataAdapterName", "CompanyDataAdapter")
        ' Stored as a plain string, not a number. Code that wants to compare it numerically must
        ' parse it.
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2021")
        Me.ExtendedProperties.Add("DataSetName", "CompanyDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICompanyDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "Company")
        Me.ExtendedProperties.Add("ObjectDescription", "Company")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub
    ''' <summary>
    ''' The cast holds because the base Clone creates the copy as an instance of this same class.
    ''' The result has the tables and columns but no rows.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        ' The base Clone copies structure but leaves this class's cached fields unset for the
        ' copy. InitVars points them at the clone's own table and columns.
        Dim cln As CompanyDataSet = CType(MyBase.Clone(), CompanyDataSet)
        ' Rebinds cln's own cached fields. This object's fields are left untouched, so the
        ' original and the copy each keep pointing at their own table.
        cln.InitVars()
        ' The return type stays DataSet to match the base signature. Callers cast back to
        ' CompanyDataSet to reach the Company property.
        Return cln
    End Function
    ''' <summary>
    ''' Re-reads the cached table and column references from the Tables collection. It is safe to
    ''' call more than once, because it only assigns fields.
    ''' </summary>
    Friend Sub InitVars()
        ' Tables("Company") returns Nothing when there is no such table, so the field becomes
        ' Nothing rather than throwing. If a table of that name exists but is not a
        ' CompanyDataTable, the CType throws InvalidCastException.
        Me.tableCompany = CType(Me.Tables("Company"), CompanyDataTable)
        ' Skips table-level rebinding when the lookup found nothing. Calling InitVars on Nothing
        ' would throw NullReferenceException.
        If (Not (Me.tableCompany) Is Nothing) Then
            ' Points the 44 column fields at the columns now in the table. ReadXmlSerializable and
            ' the serialization constructor need this because their table received its columns
            ' from Merge rather than from InitClass.
            Me.tableCompany.InitVars()
        End If
    End Sub
    ''' <summary>
    ''' Returning False keeps the designer from writing the Tables collection into generated code.
    ''' The constructor rebuilds it through InitClass.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The class itself defines no DataRelation, so returning False keeps the designer from writing
    ''' the Relations collection into generated code.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Found by name through the ShouldSerialize&lt;Property&gt; convention for the Company
    ''' property. Returning False stops the designer persisting the table's contents despite the
    ''' Content visibility on that property.
    ''' </summary>
    Private Function ShouldSerializeCompany() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Typed table for company rows. Rows are always CompanyRow, because NewRowFromBuilder is
    ''' overridden. The column fields are filled either by InitClass (new table) or by InitVars
    ''' (table whose columns came from elsewhere).
    ''' </summary>
    <Serializable()> _
    Public Class CompanyDataTable
        Inherits DataTable
        Implements IEnumerable

        ''' <summary>
        ''' The 44 column fields are public and writable. CompanyRow reaches them through the
        ''' matching ...Column properties, so reassigning a field redirects every typed row property
        ''' that uses it. After InitVars, any field whose column name is missing from the table
        ''' holds Nothing.
        ''' </summary>
        Public columnCompanyID As DataColumn
        Public columnCompanyName As DataColumn
        Public columnCompanyEntity As DataColumn
        Public columnCompanyAddress As DataColumn
        Public columnSuburbID As DataColumn
        Public columnSuburbName As DataColumn
        Public columnSuburbPostcode As DataColumn
        Public columnStateID As DataColumn
        Public columnStateName As DataColumn
        Public columnCompanyPostcode As DataColumn
        Public columnCompanyPostalAddress As DataColumn
        Public columnCompanyWebsite As DataColumn
        Public columnCompanyTel As DataColumn
        Public columnCompanyFax As DataColumn
        Public columnCompanyEmailAddress As DataColumn
        Public columnCompanyContact As DataColumn
        Public columnCompanyTypeID As DataColumn
        Public columnCompanyTypeDesc As DataColumn
        ''' <summary>
        ''' GroupID and GroupName, like SuburbID/SuburbName and StateID/StateName, sit side by side.
        ''' The name columns are separate string columns and are not filled from the ID columns by
        ''' anything in this class.
        ''' </summary>
        Public columnGroupID As DataColumn
        Public columnGroupName As DataColumn
        Public columnCompanyPricingLevel As DataColumn
        Public columnCompanyInactive As DataColumn
        Public columnCompanyTruckRunNo As DataColumn
        Public columnCompanyDeliveryPriority As DataColumn
        Public columnCompanyTerminalNo As DataColumn
        Public columnCompanyRebate As DataColumn
        Public columnCompanyDiscount As DataColumn
        Public columnCompanyCode As DataColumn
        Public columnCompanyReferenceCode As DataColumn
        Public columnCompanyEditDate As DataColumn
        Public columnCompanyStatus As DataColumn
        Public columnCompanyCreditDays As DataColumn
        Public columnCompanyNote As DataColumn
        Public columnCompanyOrderNote As DataColumn
        Public columnCompanySalesNote As DataColumn
        Public columnCompanyRequiresOrderNo As DataColumn
        Public columnCompanyStandingOrderNo As DataColumn
        Public columnCompanyStandingOrderNoDate As DataColumn
        Public columnCompanyCustomText1 As DataColumn
        Public columnCompanyCustomText2 As DataColumn
        Public columnCompanyCustomText3 As DataColumn
        Public columnCompanyCustomText4 As DataColumn
        Public columnCompanyCustomText5 As DataColumn
        Public columnHooksOnLoan As DataColumn
        ''' <summary>
        ''' The name "Company" must match the lookups in InitVars and ReadXmlSerializable, or the
        ''' typed table is not found after a reload.
        ''' </summary>
        Friend Sub New()
            ' "Company" is the exact name that the data set's InitVars and ReadXmlSerializable
            ' look up.
            MyBase.New("Company")
            InitClass()
        End Sub
        ''' <summary>
        ''' The base constructor restores the columns and rows from the stream, so only the cached
        ''' column fields need rebinding. Calling InitClass here would add every column a second
        ''' time and throw DuplicateNameException.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal ctxt As StreamingContext)
            MyBase.New(info, ctxt)
            InitVars()
        End Sub
        ''' <summary>
        ''' Copies only table-level settings, not columns or rows; those arrive when the caller
        ''' merges data in. Precondition: table.DataSet must not be Nothing, since it is read below
        ''' without a check. Both callers pass a table taken from a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Keeps the source table's name, "Company" in both callers, so the following Merge
            ' matches this table to the incoming one by name instead of adding a second table.
            MyBase.New(table.TableName)
            ' CaseSensitive, Locale and Namespace are copied only when the source table overrides
            ' its data set. Otherwise they stay unset here, so this table inherits them from the
            ' set it is added to.
            If (Not (table.CaseSensitive = table.DataSet.CaseSensitive)) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name, so two CultureInfo objects for the same name
            ' count as equal.
            If (Not (table.Locale.ToString() = table.DataSet.Locale.ToString())) Then
                Me.Locale = table.Locale
            End If
            If (Not (table.Namespace = table.DataSet.Namespace)) Then
                Me.Namespace = table.Namespace
            End If
            ' Unlike the three settings above, these are copied without comparing against the
            ' source's data set.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub
        ''' <summary>
        ''' Rows.Count includes rows marked Deleted until AcceptChanges runs. For example, three
        ''' rows with one deleted still count 3.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                ' Used only as a convenience count. Loops that skip deleted rows must test each
                ' row's RowState.
                Return Me.Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' Each ...Column property returns its cached field without a lookup. CompanyRow indexes
        ''' its values through these properties, so the fields must be bound before any typed row
        ''' property is read.
        ''' </summary>
        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.columnCompanyID
            End Get
        End Property
        ''' <summary>
        ''' Backs CompanyRow.CompanyName and its null helpers. The column rejects DBNull on rows in
        ''' the table.
        ''' </summary>
        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property
        ''' <summary>
        ''' Backs CompanyRow.CompanyEntity. The column accepts DBNull but starts new rows at "".
        ''' </summary>
        Public ReadOnly Property CompanyEntityColumn() As DataColumn
            Get
                Return Me.columnCompanyEntity
            End Get
        End Property
        ''' <summary>
        ''' Backs CompanyRow.CompanyAddress. The column rejects DBNull, but a new row already
        ''' satisfies that with "".
        ''' </summary>
        Public ReadOnly Property CompanyAddressColumn() As DataColumn
            Get
                Return Me.columnCompanyAddress
            End Get
        End Property
        ''' <summary>
        ''' Int32 column, read by CompanyRow.SuburbID as Integer. It has no usable default, so new
        ''' rows must receive a value before Rows.Add.
        ''' </summary>
        Public ReadOnly Property SuburbIDColumn() As DataColumn
            Get
                Return Me.columnSuburbID
            End Get
        End Property
        ''' <summary>
        ''' String column for the suburb's name, written only when callers assign it. AddCompanyRow
        ''' does not touch it.
        ''' </summary>
        Public ReadOnly Property SuburbNameColumn() As DataColumn
            Get
                Return Me.columnSuburbName
            End Get
        End Property
        ''' <summary>
        ''' String column limited to 10 characters. It is separate from CompanyPostcodeColumn, which
        ''' has its own value and default.
        ''' </summary>
        Public ReadOnly Property SuburbPostcodeColumn() As DataColumn
            Get
                Return Me.columnSuburbPostcode
            End Get
        End Property
        ''' <summary>
        ''' Int32 column read by CompanyRow.StateID. Like SuburbID, it rejects DBNull and has no
        ''' default.
        ''' </summary>
        Public ReadOnly Property StateIDColumn() As DataColumn
            Get
                Return Me.columnStateID
            End Get
        End Property
        ''' <summary>
        ''' String column that starts as DBNull on new rows. CompanyRow.StateName throws
        ''' StrongTypingException until it is set.
        ''' </summary>
        Public ReadOnly Property StateNameColumn() As DataColumn
            Get
                Return Me.columnStateName
            End Get
        End Property
        ''' <summary>
        ''' The company's own postcode, separate from SuburbPostcodeColumn. It starts as DBNull on
        ''' new rows.
        ''' </summary>
        Public ReadOnly Property CompanyPostcodeColumn() As DataColumn
            Get
                Return Me.columnCompanyPostcode
            End Get
        End Property
        ''' <summary>
        ''' String column of up to 200 characters that starts as "".
        ''' </summary>
        Public ReadOnly Property CompanyPostalAddressColumn() As DataColumn
            Get
                Return Me.columnCompanyPostalAddress
            End Get
        End Property
        ''' <summary>
        ''' String column of up to 80 characters. It rejects DBNull, so clearing it means assigning
        ''' "".
        ''' </summary>
        Public ReadOnly Property CompanyWebsiteColumn() As DataColumn
            Get
                Return Me.columnCompanyWebsite
            End Get
        End Property
        ''' <summary>
        ''' Backs CompanyRow.CompanyTel. The column's display caption is "Company Phone", but code
        ''' must look it up by the name "CompanyTel".
        ''' </summary>
        Public ReadOnly Property CompanyTelColumn() As DataColumn
            Get
                Return Me.columnCompanyTel
            End Get
        End Property
        ''' <summary>
        ''' Nullable string column of up to 50 characters that starts as "".
        ''' </summary>
        Public ReadOnly Property CompanyFaxColumn() As DataColumn
            Get
                Return Me.columnCompanyFax
            End Get
        End Property
        ''' <summary>
        ''' Nullable string column of up to 250 characters that starts as "".
        ''' </summary>
        Public ReadOnly Property CompanyEmailAddressColumn() As DataColumn
            Get
                Return Me.columnCompanyEmailAddress
            End Get
        End Property
        ''' <summary>
        ''' Nullable string column that starts as DBNull. CompanyRow.CompanyContact throws on a new
        ''' row until a contact is assigned.
        ''' </summary>
        Public ReadOnly Property CompanyContactColumn() As DataColumn
            Get
                Return Me.columnCompanyContact
            End Get
        End Property
        ''' <summary>
        ''' Int16 column. CompanyRow.CompanyTypeID reads it as Short, so values outside -32768 to
        ''' 32767 cannot be stored.
        ''' </summary>
        Public ReadOnly Property CompanyTypeIDColumn() As DataColumn
            Get
                Return Me.columnCompanyTypeID
            End Get
        End Property
        ''' <summary>
        ''' String column whose display caption is "Company Type". Nothing in this class fills it
        ''' from CompanyTypeID.
        ''' </summary>
        Public ReadOnly Property CompanyTypeDescColumn() As DataColumn
            Get
                Return Me.columnCompanyTypeDesc
            End Get
        End Property
        ''' <summary>
        ''' Int32 column that accepts DBNull but starts at 0. CompanyRow.IsGroupIDNull is therefore
        ''' False on a new row.
        ''' </summary>
        Public ReadOnly Property GroupIDColumn() As DataColumn
            Get
                Return Me.columnGroupID
            End Get
        End Property
        ''' <summary>
        ''' String column of up to 100 characters that starts as DBNull. AddCompanyRow leaves it
        ''' unset.
        ''' </summary>
        Public ReadOnly Property GroupNameColumn() As DataColumn
            Get
                Return Me.columnGroupName
            End Get
        End Property
        ''' <summary>
        ''' Int16 column that rejects DBNull. CompanyRow.CompanyPricingLevel reads it as Short.
        ''' </summary>
        Public ReadOnly Property CompanyPricingLevelColumn() As DataColumn
            Get
                Return Me.columnCompanyPricingLevel
            End Get
        End Property
        ''' <summary>
        ''' Boolean column that rejects DBNull. CompanyRow.CompanyInactive reads False on new rows.
        ''' </summary>
        Public ReadOnly Property CompanyInactiveColumn() As DataColumn
            Get
                Return Me.columnCompanyInactive
            End Get
        End Property
        ''' <summary>
        ''' Int32 column that rejects DBNull and starts at 0.
        ''' </summary>
        Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
            Get
                Return Me.columnCompanyTruckRunNo
            End Get
        End Property
        ''' <summary>
        ''' Int32 column that rejects DBNull and starts at 0. Nothing in this class sorts or
        ''' validates by it.
        ''' </summary>
        Public ReadOnly Property CompanyDeliveryPriorityColumn() As DataColumn
            Get
                Return Me.columnCompanyDeliveryPriority
            End Get
        End Property
        ''' <summary>
        ''' Int16 column that rejects DBNull and starts at 0. CompanyRow reads it as Short.
        ''' </summary>
        Public ReadOnly Property CompanyTerminalNoColumn() As DataColumn
            Get
                Return Me.columnCompanyTerminalNo
            End Get
        End Property
        ''' <summary>
        ''' Decimal column. CompanyRow.CompanyRebate returns the stored Decimal without rounding.
        ''' </summary>
        Public ReadOnly Property CompanyRebateColumn() As DataColumn
            Get
                Return Me.columnCompanyRebate
            End Get
        End Property
        ''' <summary>
        ''' Decimal column handled the same way as CompanyRebateColumn.
        ''' </summary>
        Public ReadOnly Property CompanyDiscountColumn() As DataColumn
            Get
                Return Me.columnCompanyDiscount
            End Get
        End Property
        ''' <summary>
        ''' String column of up to 20 characters that rejects DBNull. Values are stored exactly as
        ''' assigned.
        ''' </summary>
        Public ReadOnly Property CompanyCodeColumn() As DataColumn
            Get
                Return Me.columnCompanyCode
            End Get
        End Property
        ''' <summary>
        ''' Nullable string column of up to 20 characters that starts as "".
        ''' </summary>
        Public ReadOnly Property CompanyReferenceCodeColumn() As DataColumn
            Get
                Return Me.columnCompanyReferenceCode
            End Get
        End Property
        ''' <summary>
        ''' DateTime column that starts as DBNull. CompanyRow.CompanyEditDate throws until a date is
        ''' stored.
        ''' </summary>
        Public ReadOnly Property CompanyEditDateColumn() As DataColumn
            Get
                Return Me.columnCompanyEditDate
            End Get
        End Property
        ''' <summary>
        ''' Int16 column whose display caption is "Company CR Hold". Code must use the name
        ''' "CompanyStatus" to find it.
        ''' </summary>
        Public ReadOnly Property CompanyStatusColumn() As DataColumn
            Get
                Return Me.columnCompanyStatus
            End Get
        End Property
        ''' <summary>
        ''' String column, so CompanyRow.CompanyCreditDays returns text such as "7" rather than a
        ''' number.
        ''' </summary>
        Public ReadOnly Property CompanyCreditDaysColumn() As DataColumn
            Get
                Return Me.columnCompanyCreditDays
            End Get
        End Property
        ''' <summary>
        ''' Nullable string column of up to 200 characters.
        ''' </summary>
        Public ReadOnly Property CompanyNoteColumn() As DataColumn
            Get
                Return Me.columnCompanyNote
            End Get
        End Property
        ''' <summary>
        ''' Nullable string column of up to 200 characters.
        ''' </summary>
        Public ReadOnly Property CompanyOrderNoteColumn() As DataColumn
            Get
                Return Me.columnCompanyOrderNote
            End Get
        End Property
        ''' <summary>
        ''' String column with no MaxLength set, so no length check applies when values are
        ''' assigned.
        ''' </summary>
        Public ReadOnly Property CompanySalesNoteColumn() As DataColumn
            Get
                Return Me.columnCompanySalesNote
            End Get
        End Property
        ''' <summary>
        ''' Boolean column that accepts DBNull but starts as False.
        ''' </summary>
        Public ReadOnly Property CompanyRequiresOrderNoColumn() As DataColumn
            Get
                Return Me.columnCompanyRequiresOrderNo
            End Get
        End Property
        ''' <summary>
        ''' Nullable string column of up to 20 characters.
        ''' </summary>
        Public ReadOnly Property CompanyStandingOrderNoColumn() As DataColumn
            Get
                Return Me.columnCompanyStandingOrderNo
            End Get
        End Property
        ''' <summary>
        ''' DateTime column that starts as DBNull, read by CompanyRow.CompanyStandingOrderNoDate as
        ''' Date.
        ''' </summary>
        Public ReadOnly Property CompanyStandingOrderNoDateColumn() As DataColumn
            Get
                Return Me.columnCompanyStandingOrderNoDate
            End Get
        End Property
        ''' <summary>
        ''' CompanyCustomText1Column to CompanyCustomText5Column back five separate row properties
        ''' with identical column rules.
        ''' </summary>
        Public ReadOnly Property CompanyCustomText1Column() As DataColumn
            Get
                Return Me.columnCompanyCustomText1
            End Get
        End Property
        Public ReadOnly Property CompanyCustomText2Column() As DataColumn
            Get
                Return Me.columnCompanyCustomText2
            End Get
        End Property
        Public ReadOnly Property CompanyCustomText3Column() As DataColumn
            Get
                Return Me.columnCompanyCustomText3
            End Get
        End Property
        Public ReadOnly Property CompanyCustomText4Column() As DataColumn
            Get
                Return Me.columnCompanyCustomText4
            End Get
        End Property
        Public ReadOnly Property CompanyCustomText5Column() As DataColumn
            Get
                Return Me.columnCompanyCustomText5
            End Get
        End Property
        ''' <summary>
        ''' Int32 column that accepts DBNull but starts at 0.
        ''' </summary>
        Public ReadOnly Property HooksOnLoanColumn() As DataColumn
            Get
                Return Me.columnHooksOnLoan
            End Get
        End Property
        ''' <summary>
        ''' Deleted rows stay at their index until AcceptChanges. The row comes back, but reading
        ''' its fields throws DeletedRowInaccessibleException.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As CompanyRow
            Get
                ' An index outside 0 to Rows.Count - 1 makes Rows throw IndexOutOfRangeException.
                ' The CType succeeds because every row this table creates is a CompanyRow.
                Return CType(Me.Rows(index), CompanyRow)
            End Get
        End Property
        ''' <summary>
        ''' Each event is raised after the matching base DataTable event, from the On... overrides
        ''' below.
        ''' </summary>
        Public Event CompanyRowChanged As CompanyRowChangeEventHandler
        ''' <summary>
        ''' Raised before a row change is applied, so a handler that throws can stop the change.
        ''' </summary>
        Public Event CompanyRowChanging As CompanyRowChangeEventHandler
        ''' <summary>
        ''' Raised after a row has been marked Deleted or removed.
        ''' </summary>
        Public Event CompanyRowDeleted As CompanyRowChangeEventHandler
        ''' <summary>
        ''' Raised before a row is deleted, with the row still readable.
        ''' </summary>
        Public Event CompanyRowDeleting As CompanyRowChangeEventHandler
        ''' <summary>
        ''' The row must come from NewCompanyRow on this table and must not be attached yet. A row
        ''' of another table, or one added twice, makes Rows.Add throw ArgumentException.
        ''' </summary>
        Public Overloads Sub AddCompanyRow(ByVal row As CompanyRow)
            ' The row enters the table with RowState Added, and the column constraints and the
            ' CompanyID key are checked at this point.
            Me.Rows.Add(row)
        End Sub
        ''' <summary>
        ''' CompanyID has no parameter, so the row keeps the auto-increment value NewRow gave it.
        ''' SuburbName, SuburbPostcode, StateName, CompanyTypeDesc and GroupName have no parameter
        ''' either, so they stay DBNull. Every value-type parameter is required, so this overload
        ''' can never leave GroupID, CompanyRebate, CompanyDiscount, CompanyStatus,
        ''' CompanyRequiresOrderNo or HooksOnLoan as DBNull; call the matching Set...Null afterwards
        ''' for that.
        ''' </summary>
        Public Overloads Function AddCompanyRow( _
                    ByVal companyName As String, _
                    ByVal companyEntity As String, _
                    ByVal companyAddress As String, _
                    ByVal suburbID As Integer, _
                    ByVal stateID As Integer, _
                    ByVal companyPostcode As String, _
                    ByVal companyPostalAddress As String, _
                    ByVal companyWebsite As String, _
                    ByVal companyTel As String, _
                    ByVal companyFax As String, _
                    ByVal companyEmailAddress As String, _
                    ByVal companyContact As String, _
                    ByVal companyTypeID As Short, _
                    ByVal groupID As Integer, _
                    ByVal companyPricingLevel As Short, _
                    ByVal companyInactive As Boolean, _
                    ByVal companyTruckRunNo As Integer, _
                    ByVal companyDeliveryPriority As Integer, _
                    ByVal companyTerminalNo As Short, _
                    ByVal companyRebate As Decimal, _
                    ByVal companyDiscount As Decimal, _
                    ByVal companyCode As String, _
                    ByVal companyReferenceCode As String, _
                    ByVal companyEditDate As Date, _
                    ByVal companyStatus As Short, _
                    ByVal companyCreditDays As String, _
                    ByVal companyNote As String, _
                    ByVal companyOrderNote As String, _
                    ByVal companySalesNote As String, _
                    ByVal companyRequiresOrderNo As Boolean, _
                    ByVal companyStandingOrderNo As String, _
                    ByVal companyStandingOrderNoDate As Date, _
                    ByVal companyCustomText1 As String, _
                    ByVal companyCustomText2 As String, _
                    ByVal companyCustomText3 As String, _
                    ByVal companyCustomText4 As String, _
                    ByVal companyCustomText5 As String, _
                    ByVal hooksOnLoan As Integer) As CompanyRow
            ' NewRow fills every column with its DefaultValue and the next auto-increment ID. The
            ' assignments below then overwrite all but the six columns noted above.
            Dim rowCompanyRow As CompanyRow = CType(Me.NewRow(), CompanyRow)
            ' String values longer than a column's MaxLength throw ArgumentException on
            ' assignment, before the row is added. For example, a 51-character companyName fails
            ' here because the limit is 50.
            rowCompanyRow.Item("CompanyName") = companyName
            ' The limit is 100 characters, checked when the value is assigned.
            rowCompanyRow.Item("CompanyEntity") = companyEntity
            ' The limit is 200 characters. An empty string is accepted, though the column rejects
            ' DBNull.
            rowCompanyRow.Item("CompanyAddress") = companyAddress
            ' Integer is stored as Int32, matching the column type, so no conversion takes place.
            rowCompanyRow.Item("SuburbID") = suburbID
            rowCompanyRow.Item("StateID") = stateID
            ' The limit is 10 characters. This is the company's own postcode, not SuburbPostcode.
            rowCompanyRow.Item("CompanyPostcode") = companyPostcode
            rowCompanyRow.Item("CompanyPostalAddress") = companyPostalAddress
            ' An 81-character website throws here, because the limit is 80.
            rowCompanyRow.Item("CompanyWebsite") = companyWebsite
            rowCompanyRow.Item("CompanyTel") = companyTel
            rowCompanyRow.Item("CompanyFax") = companyFax
            ' The limit is 250 characters, the widest in this method.
            rowCompanyRow.Item("CompanyEmailAddress") = companyEmailAddress
            rowCompanyRow.Item("CompanyContact") = companyContact
            ' A Short goes into an Int16 column. The parameter type already bounds it to the
            ' column's range.
            rowCompanyRow.Item("CompanyTypeID") = companyTypeID
            rowCompanyRow.Item("GroupID") = groupID
            rowCompanyRow.Item("CompanyPricingLevel") = companyPricingLevel
            ' Boolean into a Boolean column. Passing False gives the same value the column's
            ' default would.
            rowCompanyRow.Item("CompanyInactive") = companyInactive
            rowCompanyRow.Item("CompanyTruckRunNo") = companyTruckRunNo
            rowCompanyRow.Item("CompanyDeliveryPriority") = companyDeliveryPriority
            rowCompanyRow.Item("CompanyTerminalNo") = companyTerminalNo
            ' Decimal values are stored exactly as passed. Nothing here rounds to two places.
            rowCompanyRow.Item("CompanyRebate") = companyRebate
            rowCompanyRow.Item("CompanyDiscount") = companyDiscount
            ' The limit is 20 characters. A 21-character code throws ArgumentException before the
            ' row is added.
            rowCompanyRow.Item("CompanyCode") = companyCode
            rowCompanyRow.Item("CompanyReferenceCode") = companyReferenceCode
            ' Date is a value type, so passing Nothing for this or companyStandingOrderNoDate
            ' stores 1/1/0001, not DBNull.
            rowCompanyRow.Item("CompanyEditDate") = companyEditDate
            rowCompanyRow.Item("CompanyStatus") = companyStatus
            ' Stored as text, so passing "30" stores the string "30" and the row returns "30", not
            ' 30.
            rowCompanyRow.Item("CompanyCreditDays") = companyCreditDays
            rowCompanyRow.Item("CompanyNote") = companyNote
            rowCompanyRow.Item("CompanyOrderNote") = companyOrderNote
            ' No MaxLength is set on this column, so long notes are not rejected here.
            rowCompanyRow.Item("CompanySalesNote") = companySalesNote
            ' Because the parameter is Boolean, this overload stores True or False and never
            ' leaves DBNull.
            rowCompanyRow.Item("CompanyRequiresOrderNo") = companyRequiresOrderNo
            rowCompanyRow.Item("CompanyStandingOrderNo") = companyStandingOrderNo
            rowCompanyRow.Item("CompanyStandingOrderNoDate") = companyStandingOrderNoDate
            rowCompanyRow.Item("CompanyCustomText1") = companyCustomText1
            rowCompanyRow.Item("CompanyCustomText2") = companyCustomText2
            rowCompanyRow.Item("CompanyCustomText3") = companyCustomText3
            rowCompanyRow.Item("CompanyCustomText4") = companyCustomText4
            rowCompanyRow.Item("CompanyCustomText5") = companyCustomText5
            ' The last assignment. After it, every column except the six noted in the summary
            ' holds a caller value.
            rowCompanyRow.Item("HooksOnLoan") = hooksOnLoan
            ' Rows.Add checks the not-nullable columns and the unique CompanyID. A failure throws
            ' and the row stays detached.
            Me.Rows.Add(rowCompanyRow)
            ' The row returned is already in Rows with RowState Added and its negative CompanyID.
            Return rowCompanyRow
        End Function
        ''' <summary>
        ''' Uses the primary key set in InitClass and returns Nothing when no row has that ID. If
        ''' the table was rebuilt from XML without a key, Rows.Find throws
        ''' MissingPrimaryKeyException.
        ''' </summary>
        Public Function FindByCompanyID(ByVal companyID As Integer) As CompanyRow
            ' The key is wrapped in a one-element array, because Rows.Find takes one value per
            ' primary-key column. A key of -1 finds the first row created locally by NewRow.
            Return CType(Me.Rows.Find(New Object() {companyID}), CompanyRow)
        End Function
        ''' <summary>
        ''' Yields every row as a plain object, Deleted rows included, so callers cast to CompanyRow
        ''' and check RowState before reading fields.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Enumerates Rows directly, so a row added or removed during a For Each changes the
            ' collection under the loop.
            Return Me.Rows.GetEnumerator()
        End Function
        ''' <summary>
        ''' Same reason as the data set's Clone: the copy's cached column fields must be repointed
        ''' at its own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' The cast holds because the base Clone creates the copy as an instance of this same
            ' class. The copy gets columns and key but no rows.
            Dim cln As CompanyDataTable = CType(MyBase.Clone(), CompanyDataTable)
            ' Without this call, the copy's column fields would not refer to the copy's own
            ' columns, and typed row properties would index with columns that belong to another
            ' table.
            cln.InitVars()
            ' The copy is not attached to any DataSet. It can be added to one once its name
            ' "Company" does not clash there.
            Return cln
        End Function
        ''' <summary>
        ''' Each lookup returns Nothing for a column name the table does not have. A typed property
        ''' on such a column then fails when used, not here.
        ''' </summary>
        Friend Sub InitVars()
            ' Lookups are by column name, so renaming a column elsewhere leaves its field Nothing
            ' after this call.
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyEntity = MyBase.Columns("CompanyEntity")
            Me.columnCompanyAddress = MyBase.Columns("CompanyAddress")
            Me.columnSuburbID = MyBase.Columns("SuburbID")
            Me.columnSuburbName = MyBase.Columns("SuburbName")
            Me.columnSuburbPostcode = MyBase.Columns("SuburbPostcode")
            Me.columnStateID = MyBase.Columns("StateID")
            Me.columnStateName = MyBase.Columns("StateName")
            Me.columnCompanyPostcode = MyBase.Columns("CompanyPostcode")
            Me.columnCompanyPostalAddress = MyBase.Columns("CompanyPostalAddress")
            Me.columnCompanyWebsite = MyBase.Columns("CompanyWebsite")
            Me.columnCompanyTel = MyBase.Columns("CompanyTel")
            Me.columnCompanyFax = MyBase.Columns("CompanyFax")
            Me.columnCompanyEmailAddress = MyBase.Columns("CompanyEmailAddress")
            Me.columnCompanyContact = MyBase.Columns("CompanyContact")
            Me.columnCompanyTypeID = MyBase.Columns("CompanyTypeID")
            Me.columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
            Me.columnGroupID = MyBase.Columns("GroupID")
            Me.columnGroupName = MyBase.Columns("GroupName")
            Me.columnCompanyPricingLevel = MyBase.Columns("CompanyPricingLevel")
            Me.columnCompanyInactive = MyBase.Columns("CompanyInactive")
            Me.columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
            Me.columnCompanyDeliveryPriority = MyBase.Columns("CompanyDeliveryPriority")
            Me.columnCompanyTerminalNo = MyBase.Columns("CompanyTerminalNo")
            Me.columnCompanyRebate = MyBase.Columns("CompanyRebate")
            Me.columnCompanyDiscount = MyBase.Columns("CompanyDiscount")
            Me.columnCompanyCode = MyBase.Columns("CompanyCode")
            Me.columnCompanyReferenceCode = MyBase.Columns("CompanyReferenceCode")
            Me.columnCompanyEditDate = MyBase.Columns("CompanyEditDate")
            Me.columnCompanyStatus = MyBase.Columns("CompanyStatus")
            Me.columnCompanyCreditDays = MyBase.Columns("CompanyCreditDays")
            Me.columnCompanyNote = MyBase.Columns("CompanyNote")
            Me.columnCompanyOrderNote = MyBase.Columns("CompanyOrderNote")
            Me.columnCompanySalesNote = MyBase.Columns("CompanySalesNote")
            Me.columnCompanyRequiresOrderNo = MyBase.Columns("CompanyRequiresOrderNo")
            Me.columnCompanyStandingOrderNo = MyBase.Columns("CompanyStandingOrderNo")
            Me.columnCompanyStandingOrderNoDate = MyBase.Columns("CompanyStandingOrderNoDate")
            Me.columnCompanyCustomText1 = MyBase.Columns("CompanyCustomText1")
            Me.columnCompanyCustomText2 = MyBase.Columns("CompanyCustomText2")
            Me.columnCompanyCustomText3 = MyBase.Columns("CompanyCustomText3")
            Me.columnCompanyCustomText4 = MyBase.Columns("CompanyCustomText4")
            Me.columnCompanyCustomText5 = MyBase.Columns("CompanyCustomText5")
            ' The final lookup. A table rebuilt from XML that lacks HooksOnLoan ends with this
            ' field Nothing while the other fields are still bound.
            Me.columnHooksOnLoan = MyBase.Columns("HooksOnLoan")
        End Sub
        ''' <summary>
        ''' Public, but it must run only on a table with no columns yet. A second call throws
        ''' DuplicateNameException on the first Columns.Add. The order of the Columns.Add calls
        ''' fixes each column's ordinal, so code that reads columns by index depends on it.
        ''' </summary>
        Public Sub InitClass()
            ' Primary key column. AllowDBNull False and Unique True are both implied again by the
            ' PrimaryKey set at the end of this method.
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", System.Data.MappingType.Element)
            ' Not nullable. It carries no DefaultValue, so NewRow's auto-increment supplies its
            ' value.
            Me.columnCompanyID.AllowDBNull = False
            ' Caption is display text only. Lookups by name still use "CompanyID".
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.Unique = True
            ' Auto-increment numbers come from this column's own counter, separate for each table
            ' instance, so a Clone starts counting again from the seed.
            Me.columnCompanyID.AutoIncrement = True
            ' Seed -1 with step -1 gives locally created rows -1, -2, -3 and so on, so they never
            ' equal a key that is zero or positive. The number is taken when NewRow is called, not
            ' when the row is added. If NewCompanyRow is called twice and only the second row is
            ' added, that row holds -2.
            Me.columnCompanyID.AutoIncrementSeed = -1
            Me.columnCompanyID.AutoIncrementStep = -1
            ' These entries are stored on the column as plain strings, and nothing in this class
            ' reads them back. AutoNumber, IsKey and Length have no effect on DataColumn behavior;
            ' AutoIncrement and PrimaryKey provide that.
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnCompanyID.ExtendedProperties.Add("IsKey", "true")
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
            ' Added at ordinal 0, so ItemArray and index-based reads of a CompanyRow see CompanyID
            ' first.
            MyBase.Columns.Add(Me.columnCompanyID)
            ' Not nullable and defaults to DBNull, so every new row needs a name before Rows.Add,
            ' or Add throws NoNullAllowedException. Limit is 50 characters.
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyName.AllowDBNull = False
            Me.columnCompanyName.Caption = "Company Name"
            ' MaxLength applies to every assignment, whether through the typed setter,
            ' AddCompanyRow or the row indexer.
            Me.columnCompanyName.MaxLength = 50
            ' DBNull as the default means NewCompanyRow gives a row whose IsCompanyNameNull is
            ' True.
            Me.columnCompanyName.DefaultValue = System.Convert.DBNull
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyName.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyName.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyName.ExtendedProperties.Add("Description", "Company Name")
            Me.columnCompanyName.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyName.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyName")
            ' Ordinal 1, so row(1) reads the company name.
            MyBase.Columns.Add(Me.columnCompanyName)
            ' Nullable with default "". New rows read "", but rows loaded with DBNull make the
            ' CompanyEntity getter throw. Limit is 100 characters.
            Me.columnCompanyEntity = New DataColumn("CompanyEntity", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyEntity.AllowDBNull = True
            Me.columnCompanyEntity.Caption = "Company Entity"
            ' A 101-character entity name throws ArgumentException when assigned.
            Me.columnCompanyEntity.MaxLength = 100
            Me.columnCompanyEntity.DefaultValue = ""
            Me.columnCompanyEntity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyEntity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyEntity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyEntity.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyEntity.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyEntity.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyEntity.ExtendedProperties.Add("Description", "Company Entity")
            Me.columnCompanyEntity.ExtendedProperties.Add("Length", "100")
            Me.columnCompanyEntity.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyEntity.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyEntity.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyEntity.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyEntity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyEntity.ExtendedProperties.Add("Deklarit.InternalName", "CompanyEntity")
            ' Ordinal 2.
            MyBase.Columns.Add(Me.columnCompanyEntity)
            ' Not nullable, but the default "" satisfies that, so a new row can be added without
            ' an address. Limit is 200 characters.
            Me.columnCompanyAddress = New DataColumn("CompanyAddress", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyAddress.AllowDBNull = False
            Me.columnCompanyAddress.Caption = "Company Address"
            Me.columnCompanyAddress.MaxLength = 200
            ' An empty default on a non-nullable column makes the column effectively optional for
            ' new rows.
            Me.columnCompanyAddress.DefaultValue = ""
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyAddress.ExtendedProperties.Add("Description", "Company Address")
            Me.columnCompanyAddress.ExtendedProperties.Add("Length", "200")
            Me.columnCompanyAddress.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyAddress.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.InternalName", "CompanyAddress")
            ' Ordinal 3.
            MyBase.Columns.Add(Me.columnCompanyAddress)
            ' Not nullable and defaults to DBNull, so it must be set before Rows.Add.
            ' AddCompanyRow always sets it, because its parameter is an Integer.
            Me.columnSuburbID = New DataColumn("SuburbID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnSuburbID.AllowDBNull = False
            Me.columnSuburbID.Caption = "Suburb ID"
            ' A new row that skips AddCompanyRow must have SuburbID assigned, or Rows.Add throws
            ' NoNullAllowedException.
            Me.columnSuburbID.DefaultValue = System.Convert.DBNull
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbID.ExtendedProperties.Add("IsKey", "false")
            Me.columnSuburbID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSuburbID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnSuburbID.ExtendedProperties.Add("Description", "Suburb ID")
            Me.columnSuburbID.ExtendedProperties.Add("Length", "5")
            Me.columnSuburbID.ExtendedProperties.Add("Decimals", "0")
            Me.columnSuburbID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnSuburbID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnSuburbID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSuburbID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.InternalName", "SuburbID")
            ' Ordinal 4.
            MyBase.Columns.Add(Me.columnSuburbID)
            ' The "ReadOnly" extended property below is recorded, but DataColumn.ReadOnly is not
            ' set, so assignments to this column are still accepted. AddCompanyRow never sets it.
            Me.columnSuburbName = New DataColumn("SuburbName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnSuburbName.AllowDBNull = True
            Me.columnSuburbName.Caption = "Suburb Name"
            Me.columnSuburbName.MaxLength = 50
            ' DBNull default, so the SuburbName getter throws StrongTypingException on new rows
            ' until a value is assigned.
            Me.columnSuburbName.DefaultValue = System.Convert.DBNull
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbName.ExtendedProperties.Add("IsKey", "false")
            Me.columnSuburbName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSuburbName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSuburbName.ExtendedProperties.Add("Description", "Suburb Name")
            Me.columnSuburbName.ExtendedProperties.Add("Length", "50")
            Me.columnSuburbName.ExtendedProperties.Add("Decimals", "0")
            Me.columnSuburbName.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnSuburbName.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnSuburbName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnSuburbName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.InternalName", "SuburbName")
            ' Ordinal 5.
            MyBase.Columns.Add(Me.columnSuburbName)
            ' Same handling as SuburbName: nullable, default DBNull, not set by AddCompanyRow, and
            ' writable despite the "ReadOnly" entry. Limit is 10 characters.
            Me.columnSuburbPostcode = New DataColumn("SuburbPostcode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnSuburbPostcode.AllowDBNull = True
            Me.columnSuburbPostcode.Caption = "Suburb Postcode"
            Me.columnSuburbPostcode.MaxLength = 10
            Me.columnSuburbPostcode.DefaultValue = System.Convert.DBNull
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("IsKey", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Description", "Suburb Postcode")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Length", "10")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Decimals", "0")
            Me.columnSuburbPostcode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.InternalName", "SuburbPostcode")
            ' Ordinal 6.
            MyBase.Columns.Add(Me.columnSuburbPostcode)
            ' Not nullable with DBNull default, like SuburbID, so it must be given before
            ' Rows.Add.
            Me.columnStateID = New DataColumn("StateID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnStateID.AllowDBNull = False
            Me.columnStateID.Caption = "State ID"
            ' Same rule as SuburbID: without an assigned value, adding the row fails the not-null
            ' check.
            Me.columnStateID.DefaultValue = System.Convert.DBNull
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnStateID.ExtendedProperties.Add("IsKey", "false")
            Me.columnStateID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnStateID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnStateID.ExtendedProperties.Add("Description", "State ID")
            Me.columnStateID.ExtendedProperties.Add("Length", "5")
            Me.columnStateID.ExtendedProperties.Add("Decimals", "0")
            Me.columnStateID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnStateID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnStateID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnStateID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.InternalName", "StateID")
            ' Ordinal 7.
            MyBase.Columns.Add(Me.columnStateID)
            ' Nullable lookup text with default DBNull and the "ReadOnly" entry only recorded.
            ' Check IsStateNameNull before reading.
            Me.columnStateName = New DataColumn("StateName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnStateName.AllowDBNull = True
            Me.columnStateName.Caption = "State Name"
            Me.columnStateName.MaxLength = 50
            Me.columnStateName.DefaultValue = System.Convert.DBNull
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnStateName.ExtendedProperties.Add("IsKey", "false")
            Me.columnStateName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnStateName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnStateName.ExtendedProperties.Add("Description", "State Name")
            Me.columnStateName.ExtendedProperties.Add("Length", "50")
            Me.columnStateName.ExtendedProperties.Add("Decimals", "0")
            Me.columnStateName.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnStateName.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnStateName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnStateName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.InternalName", "StateName")
            ' Ordinal 8.
            MyBase.Columns.Add(Me.columnStateName)
            ' Nullable with default DBNull, unlike CompanyPostalAddress, which defaults to "". New
            ' rows read as null here. Limit is 10 characters.
            Me.columnCompanyPostcode = New DataColumn("CompanyPostcode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyPostcode.AllowDBNull = True
            Me.columnCompanyPostcode.Caption = "Company Postcode"
            Me.columnCompanyPostcode.MaxLength = 10
            ' Contrast with CompanyPostalAddress below: this column's new-row value is DBNull,
            ' that one's is "".
            Me.columnCompanyPostcode.DefaultValue = System.Convert.DBNull
            Me.columnCompanyPostcode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyPostcode.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyPostcode.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyPostcode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyPostcode.ExtendedProperties.Add("Description", "Company Postcode")
            Me.columnCompanyPostcode.ExtendedProperties.Add("Length", "10")
            Me.columnCompanyPostcode.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyPostcode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyPostcode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyPostcode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyPostcode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyPostcode.ExtendedProperties.Add("Deklarit.InternalName", "CompanyPostcode")
            ' Ordinal 9.
            MyBase.Columns.Add(Me.columnCompanyPostcode)
            ' Nullable with default "". Limit is 200 characters, the same as CompanyAddress.
            Me.columnCompanyPostalAddress = New DataColumn("CompanyPostalAddress", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyPostalAddress.AllowDBNull = True
            Me.columnCompanyPostalAddress.Caption = "Company Postal Address"
            Me.columnCompanyPostalAddress.MaxLength = 200
            Me.columnCompanyPostalAddress.DefaultValue = ""
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("Description", "Company Postal Address")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("Length", "200")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyPostalAddress.ExtendedProperties.Add("Deklarit.InternalName", "CompanyPostalAddress")
            ' Ordinal 10.
            MyBase.Columns.Add(Me.columnCompanyPostalAddress)
            ' Not nullable, but the default "" means a new row passes that check without a
            ' website. Limit is 80 characters.
            Me.columnCompanyWebsite = New DataColumn("CompanyWebsite", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyWebsite.AllowDBNull = False
            Me.columnCompanyWebsite.Caption = "Company Website"
            Me.columnCompanyWebsite.MaxLength = 80
            ' The empty default is what lets a new row pass the not-null rule without a website.
            Me.columnCompanyWebsite.DefaultValue = ""
            Me.columnCompanyWebsite.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyWebsite.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyWebsite.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyWebsite.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyWebsite.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyWebsite.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyWebsite.ExtendedProperties.Add("Description", "Company Website")
            Me.columnCompanyWebsite.ExtendedProperties.Add("Length", "80")
            Me.columnCompanyWebsite.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyWebsite.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyWebsite.ExtendedProperties.Add("DomainType", "WebsiteType")
            Me.columnCompanyWebsite.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyWebsite.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyWebsite.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyWebsite.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyWebsite.ExtendedProperties.Add("Deklarit.InternalName", "CompanyWebsite")
            ' Ordinal 11.
            MyBase.Columns.Add(Me.columnCompanyWebsite)
            ' Nullable with default "". Limit is 50 characters.
            Me.columnCompanyTel = New DataColumn("CompanyTel", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyTel.AllowDBNull = True
            ' The caption reads "Company Phone", but code that finds the column by name must use
            ' "CompanyTel".
            Me.columnCompanyTel.Caption = "Company Phone"
            Me.columnCompanyTel.MaxLength = 50
            Me.columnCompanyTel.DefaultValue = ""
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTel.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyTel.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyTel.ExtendedProperties.Add("Description", "Company Phone")
            Me.columnCompanyTel.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyTel.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTel.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTel")
            ' Ordinal 12.
            MyBase.Columns.Add(Me.columnCompanyTel)
            ' Nullable with default "". Limit is 50 characters.
            Me.columnCompanyFax = New DataColumn("CompanyFax", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyFax.AllowDBNull = True
            Me.columnCompanyFax.Caption = "Company Fax"
            Me.columnCompanyFax.MaxLength = 50
            Me.columnCompanyFax.DefaultValue = ""
            Me.columnCompanyFax.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyFax.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyFax.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyFax.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyFax.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyFax.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyFax.ExtendedProperties.Add("Description", "Company Fax")
            Me.columnCompanyFax.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyFax.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyFax.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyFax.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyFax.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyFax.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyFax.ExtendedProperties.Add("Deklarit.InternalName", "CompanyFax")
            ' Ordinal 13.
            MyBase.Columns.Add(Me.columnCompanyFax)
            ' Nullable with default "". Limit is 250 characters, the widest text limit in this
            ' table.
            Me.columnCompanyEmailAddress = New DataColumn("CompanyEmailAddress", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyEmailAddress.AllowDBNull = True
            Me.columnCompanyEmailAddress.Caption = "Company Email Address"
            ' A 251-character address throws ArgumentException on assignment.
            Me.columnCompanyEmailAddress.MaxLength = 250
            Me.columnCompanyEmailAddress.DefaultValue = ""
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Description", "Company Email Address")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Length", "250")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.InternalName", "CompanyEmailAddress")
            ' Ordinal 14.
            MyBase.Columns.Add(Me.columnCompanyEmailAddress)
            ' Nullable with default DBNull, so new rows read as null until a contact is set. Limit
            ' is 50 characters.
            Me.columnCompanyContact = New DataColumn("CompanyContact", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyContact.AllowDBNull = True
            Me.columnCompanyContact.Caption = "Company Contact"
            Me.columnCompanyContact.MaxLength = 50
            Me.columnCompanyContact.DefaultValue = System.Convert.DBNull
            Me.columnCompanyContact.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyContact.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyContact.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyContact.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyContact.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyContact.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyContact.ExtendedProperties.Add("Description", "Company Contact")
            Me.columnCompanyContact.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyContact.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyContact.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyContact.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyContact.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyContact.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyContact.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContact")
            ' Ordinal 15.
            MyBase.Columns.Add(Me.columnCompanyContact)
            ' Int16, so values run from -32768 to 32767. Nullable with DBNull default, although
            ' AddCompanyRow always stores a Short here.
            Me.columnCompanyTypeID = New DataColumn("CompanyTypeID", GetType(System.Int16), "", System.Data.MappingType.Element)
            Me.columnCompanyTypeID.AllowDBNull = True
            Me.columnCompanyTypeID.Caption = "Company Type ID"
            ' DBNull default, so a row built through NewCompanyRow reports IsCompanyTypeIDNull
            ' True until a Short is assigned.
            Me.columnCompanyTypeID.DefaultValue = System.Convert.DBNull
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTypeID.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTypeID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyTypeID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Description", "Company Type ID")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Length", "2")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTypeID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyTypeID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeID")
            ' Ordinal 16.
            MyBase.Columns.Add(Me.columnCompanyTypeID)
            ' Nullable lookup text with default DBNull. AddCompanyRow has no parameter for it, and
            ' the "ReadOnly" entry is only recorded.
            Me.columnCompanyTypeDesc = New DataColumn("CompanyTypeDesc", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyTypeDesc.AllowDBNull = True
            ' The caption reads "Company Type", while the column name stays "CompanyTypeDesc".
            Me.columnCompanyTypeDesc.Caption = "Company Type"
            Me.columnCompanyTypeDesc.MaxLength = 50
            Me.columnCompanyTypeDesc.DefaultValue = System.Convert.DBNull
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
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
            ' Ordinal 17.
            MyBase.Columns.Add(Me.columnCompanyTypeDesc)
            ' Nullable, but the default is 0, not DBNull. A new row's IsGroupIDNull is therefore
            ' False until SetGroupIDNull is called.
            Me.columnGroupID = New DataColumn("GroupID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnGroupID.AllowDBNull = True
            Me.columnGroupID.Caption = "Group ID"
            ' The default 0 is converted to Int32 when assigned, so new rows hold 0 rather than
            ' DBNull.
            Me.columnGroupID.DefaultValue = 0
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnGroupID.ExtendedProperties.Add("IsKey", "false")
            Me.columnGroupID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnGroupID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnGroupID.ExtendedProperties.Add("Description", "Group ID")
            Me.columnGroupID.ExtendedProperties.Add("Length", "5")
            Me.columnGroupID.ExtendedProperties.Add("Decimals", "0")
            Me.columnGroupID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnGroupID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnGroupID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnGroupID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.InternalName", "GroupID")
            ' Ordinal 18.
            MyBase.Columns.Add(Me.columnGroupID)
            ' Nullable lookup text with default DBNull and no AddCompanyRow parameter. Limit is
            ' 100 characters.
            Me.columnGroupName = New DataColumn("GroupName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnGroupName.AllowDBNull = True
            Me.columnGroupName.Caption = "Group Name"
            Me.columnGroupName.MaxLength = 100
            Me.columnGroupName.DefaultValue = System.Convert.DBNull
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnGroupName.ExtendedProperties.Add("IsKey", "false")
            Me.columnGroupName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnGroupName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnGroupName.ExtendedProperties.Add("Description", "Group Name")
            Me.columnGroupName.ExtendedProperties.Add("Length", "100")
            Me.columnGroupName.ExtendedProperties.Add("Decimals", "0")
            Me.columnGroupName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnGroupName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.InternalName", "GroupName")
            ' Ordinal 19.
            MyBase.Columns.Add(Me.columnGroupName)
            ' Not nullable and stored as Int16, so AddCompanyRow takes a Short.
            Me.columnCompanyPricingLevel = New DataColumn("CompanyPricingLevel", GetType(System.Int16), "", System.Data.MappingType.Element)
            Me.columnCompanyPricingLevel.AllowDBNull = False
            Me.columnCompanyPricingLevel.Caption = "Company Pricing Level"
            ' The default is given as a Boolean on an Int16 column. DataColumn converts a default
            ' to the column's type when it is assigned, so new rows start at 0.
            Me.columnCompanyPricingLevel.DefaultValue = False
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("Description", "Company Pricing Level")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("Length", "2")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyPricingLevel.ExtendedProperties.Add("Deklarit.InternalName", "CompanyPricingLevel")
            ' Ordinal 20.
            MyBase.Columns.Add(Me.columnCompanyPricingLevel)
            ' Not nullable with default False, so new rows count as active unless set otherwise.
            Me.columnCompanyInactive = New DataColumn("CompanyInactive", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnCompanyInactive.AllowDBNull = False
            Me.columnCompanyInactive.Caption = "Company Inactive"
            Me.columnCompanyInactive.DefaultValue = False
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyInactive.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyInactive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyInactive.ExtendedProperties.Add("Description", "Company Inactive")
            Me.columnCompanyInactive.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyInactive.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyInactive.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyInactive.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnCompanyInactive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyInactive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyInactive.ExtendedProperties.Add("Deklarit.InternalName", "CompanyInactive")
            ' Ordinal 21.
            MyBase.Columns.Add(Me.columnCompanyInactive)
            ' Not nullable with default 0. Int32, although AddCompanyRow also takes an Integer.
            Me.columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnCompanyTruckRunNo.AllowDBNull = False
            Me.columnCompanyTruckRunNo.Caption = "Company Truck Run No"
            Me.columnCompanyTruckRunNo.DefaultValue = 0
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Description", "Company Truck Run No")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Length", "6")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTruckRunNo")
            ' Ordinal 22.
            MyBase.Columns.Add(Me.columnCompanyTruckRunNo)
            ' Not nullable with default 0, like CompanyTruckRunNo.
            Me.columnCompanyDeliveryPriority = New DataColumn("CompanyDeliveryPriority", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnCompanyDeliveryPriority.AllowDBNull = False
            Me.columnCompanyDeliveryPriority.Caption = "Company Delivery Priority"
            Me.columnCompanyDeliveryPriority.DefaultValue = 0
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Description", "Company Delivery Priority")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Length", "6")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyDeliveryPriority.ExtendedProperties.Add("Deklarit.InternalName", "CompanyDeliveryPriority")
            ' Ordinal 23.
            MyBase.Columns.Add(Me.columnCompanyDeliveryPriority)
            ' Not nullable with default 0, stored as Int16.
            Me.columnCompanyTerminalNo = New DataColumn("CompanyTerminalNo", GetType(System.Int16), "", System.Data.MappingType.Element)
            Me.columnCompanyTerminalNo.AllowDBNull = False
            Me.columnCompanyTerminalNo.Caption = "Company Terminal No"
            ' The Integer literal 0 is converted to Int16 for this column's default.
            Me.columnCompanyTerminalNo.DefaultValue = 0
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("Description", "Company Terminal No")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("Length", "2")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTerminalNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTerminalNo")
            ' Ordinal 24.
            MyBase.Columns.Add(Me.columnCompanyTerminalNo)
            ' Decimal, nullable, default 0. A new row reads 0D, and IsCompanyRebateNull is False
            ' until SetCompanyRebateNull is called.
            Me.columnCompanyRebate = New DataColumn("CompanyRebate", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnCompanyRebate.AllowDBNull = True
            Me.columnCompanyRebate.Caption = "Company Rebate"
            ' The Integer literal 0 is converted to Decimal, so new rows read 0D.
            Me.columnCompanyRebate.DefaultValue = 0
            Me.columnCompanyRebate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyRebate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyRebate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyRebate.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyRebate.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyRebate.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyRebate.ExtendedProperties.Add("Description", "Company Rebate")
            Me.columnCompanyRebate.ExtendedProperties.Add("Length", "5")
            ' "Decimals" is recorded only. The Decimal column stores 1.234 as 1.234 and does not
            ' round to two places.
            Me.columnCompanyRebate.ExtendedProperties.Add("Decimals", "2")
            Me.columnCompanyRebate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyRebate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyRebate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyRebate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyRebate.ExtendedProperties.Add("Deklarit.InternalName", "CompanyRebate")
            ' Ordinal 25.
            MyBase.Columns.Add(Me.columnCompanyRebate)
            ' Same rules as CompanyRebate: Decimal, nullable, default 0.
            Me.columnCompanyDiscount = New DataColumn("CompanyDiscount", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnCompanyDiscount.AllowDBNull = True
            Me.columnCompanyDiscount.Caption = "Company Discount"
            Me.columnCompanyDiscount.DefaultValue = 0
            Me.columnCompanyDiscount.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyDiscount.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyDiscount.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyDiscount.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyDiscount.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyDiscount.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyDiscount.ExtendedProperties.Add("Description", "Company Discount")
            Me.columnCompanyDiscount.ExtendedProperties.Add("Length", "5")
            Me.columnCompanyDiscount.ExtendedProperties.Add("Decimals", "2")
            Me.columnCompanyDiscount.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyDiscount.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyDiscount.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyDiscount.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyDiscount.ExtendedProperties.Add("Deklarit.InternalName", "CompanyDiscount")
            ' Ordinal 26.
            MyBase.Columns.Add(Me.columnCompanyDiscount)
            ' Not nullable; the default "" satisfies that. Limit is 20 characters. The "RightTrim"
            ' entry is recorded only, so values are stored exactly as assigned.
            Me.columnCompanyCode = New DataColumn("CompanyCode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyCode.AllowDBNull = False
            Me.columnCompanyCode.Caption = "Company Code"
            Me.columnCompanyCode.MaxLength = 20
            Me.columnCompanyCode.DefaultValue = ""
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCode.ExtendedProperties.Add("Description", "Company Code")
            Me.columnCompanyCode.ExtendedProperties.Add("Length", "20")
            Me.columnCompanyCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCode.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("RightTrim", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCode")
            ' Ordinal 27.
            MyBase.Columns.Add(Me.columnCompanyCode)
            ' Nullable with default "". Limit is 20 characters.
            Me.columnCompanyReferenceCode = New DataColumn("CompanyReferenceCode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyReferenceCode.AllowDBNull = True
            Me.columnCompanyReferenceCode.Caption = "Company Reference Code"
            Me.columnCompanyReferenceCode.MaxLength = 20
            Me.columnCompanyReferenceCode.DefaultValue = ""
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("Description", "Company Reference Code")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("Length", "20")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyReferenceCode.ExtendedProperties.Add("Deklarit.InternalName", "CompanyReferenceCode")
            ' Ordinal 28.
            MyBase.Columns.Add(Me.columnCompanyReferenceCode)
            ' Nullable with default DBNull. New rows read as null, but AddCompanyRow always stores
            ' a Date here.
            Me.columnCompanyEditDate = New DataColumn("CompanyEditDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
            Me.columnCompanyEditDate.AllowDBNull = True
            Me.columnCompanyEditDate.Caption = "Company Edit Date"
            ' DBNull default, so NewCompanyRow rows start with no edit date. AddCompanyRow fills
            ' it from its Date parameter.
            Me.columnCompanyEditDate.DefaultValue = System.Convert.DBNull
            Me.columnCompanyEditDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyEditDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyEditDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyEditDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyEditDate.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyEditDate.ExtendedProperties.Add("DeklaritType", "dtime")
            Me.columnCompanyEditDate.ExtendedProperties.Add("Description", "Company Edit Date")
            Me.columnCompanyEditDate.ExtendedProperties.Add("Length", "7")
            Me.columnCompanyEditDate.ExtendedProperties.Add("Decimals", "5")
            Me.columnCompanyEditDate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyEditDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyEditDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyEditDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyEditDate.ExtendedProperties.Add("Deklarit.InternalName", "CompanyEditDate")
            ' Ordinal 29.
            MyBase.Columns.Add(Me.columnCompanyEditDate)
            ' Int16, nullable, default 0.
            Me.columnCompanyStatus = New DataColumn("CompanyStatus", GetType(System.Int16), "", System.Data.MappingType.Element)
            Me.columnCompanyStatus.AllowDBNull = True
            ' The caption reads "Company CR Hold", while the column name stays "CompanyStatus".
            Me.columnCompanyStatus.Caption = "Company CR Hold"
            ' The default 0 means a new row reads CompanyStatus 0 and IsCompanyStatusNull False.
            Me.columnCompanyStatus.DefaultValue = 0
            Me.columnCompanyStatus.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyStatus.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyStatus.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyStatus.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyStatus.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyStatus.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyStatus.ExtendedProperties.Add("Description", "Company CR Hold")
            Me.columnCompanyStatus.ExtendedProperties.Add("Length", "2")
            Me.columnCompanyStatus.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyStatus.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyStatus.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyStatus.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyStatus.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyStatus.ExtendedProperties.Add("Deklarit.InternalName", "CompanyStatus")
            ' Ordinal 30.
            MyBase.Columns.Add(Me.columnCompanyStatus)
            ' Stored as text, not a number. A new row reads the string "7", and callers parse it
            ' themselves. Limit is 50 characters.
            Me.columnCompanyCreditDays = New DataColumn("CompanyCreditDays", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyCreditDays.AllowDBNull = True
            Me.columnCompanyCreditDays.Caption = "Company Credit Days"
            Me.columnCompanyCreditDays.MaxLength = 50
            ' The default is the string "7". A numeric comparison must parse it first.
            Me.columnCompanyCreditDays.DefaultValue = "7"
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Description", "Company Credit Days")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCreditDays")
            ' Ordinal 31.
            MyBase.Columns.Add(Me.columnCompanyCreditDays)
            ' Nullable with default "". Limit is 200 characters.
            Me.columnCompanyNote = New DataColumn("CompanyNote", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyNote.AllowDBNull = True
            Me.columnCompanyNote.Caption = "Company Note"
            Me.columnCompanyNote.MaxLength = 200
            Me.columnCompanyNote.DefaultValue = ""
            Me.columnCompanyNote.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyNote.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyNote.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyNote.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyNote.ExtendedProperties.Add("Description", "Company Note")
            Me.columnCompanyNote.ExtendedProperties.Add("Length", "200")
            Me.columnCompanyNote.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyNote.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyNote.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyNote.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyNote.ExtendedProperties.Add("Deklarit.InternalName", "CompanyNote")
            ' Ordinal 32.
            MyBase.Columns.Add(Me.columnCompanyNote)
            ' Nullable with default "". Limit is 200 characters.
            Me.columnCompanyOrderNote = New DataColumn("CompanyOrderNote", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyOrderNote.AllowDBNull = True
            Me.columnCompanyOrderNote.Caption = "Company Order Note"
            Me.columnCompanyOrderNote.MaxLength = 200
            Me.columnCompanyOrderNote.DefaultValue = ""
            Me.columnCompanyOrderNote.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("Description", "Company Order Note")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("Length", "200")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyOrderNote.ExtendedProperties.Add("Deklarit.InternalName", "CompanyOrderNote")
            ' Ordinal 33.
            MyBase.Columns.Add(Me.columnCompanyOrderNote)
            ' No MaxLength is set here, so this table enforces no length for this column. The
            ' "500" below is a recorded length only.
            Me.columnCompanySalesNote = New DataColumn("CompanySalesNote", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanySalesNote.AllowDBNull = True
            Me.columnCompanySalesNote.Caption = "Company Sales Note"
            Me.columnCompanySalesNote.DefaultValue = ""
            Me.columnCompanySalesNote.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanySalesNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanySalesNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanySalesNote.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanySalesNote.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanySalesNote.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanySalesNote.ExtendedProperties.Add("Description", "Company Sales Note")
            Me.columnCompanySalesNote.ExtendedProperties.Add("Length", "500")
            Me.columnCompanySalesNote.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanySalesNote.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanySalesNote.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanySalesNote.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanySalesNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanySalesNote.ExtendedProperties.Add("Deklarit.InternalName", "CompanySalesNote")
            ' Ordinal 34.
            MyBase.Columns.Add(Me.columnCompanySalesNote)
            ' Nullable with default False, so a new row reads False rather than null.
            Me.columnCompanyRequiresOrderNo = New DataColumn("CompanyRequiresOrderNo", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnCompanyRequiresOrderNo.AllowDBNull = True
            Me.columnCompanyRequiresOrderNo.Caption = "Company Requires Order No"
            ' A new row reads False here, even though the column also accepts DBNull.
            Me.columnCompanyRequiresOrderNo.DefaultValue = False
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("Description", "Company Requires Order No")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyRequiresOrderNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyRequiresOrderNo")
            ' Ordinal 35.
            MyBase.Columns.Add(Me.columnCompanyRequiresOrderNo)
            ' Nullable with default "". Limit is 20 characters.
            Me.columnCompanyStandingOrderNo = New DataColumn("CompanyStandingOrderNo", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyStandingOrderNo.AllowDBNull = True
            Me.columnCompanyStandingOrderNo.Caption = "Company Standing Order No"
            Me.columnCompanyStandingOrderNo.MaxLength = 20
            Me.columnCompanyStandingOrderNo.DefaultValue = ""
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("Description", "Company Standing Order No")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("Length", "20")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyStandingOrderNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyStandingOrderNo")
            ' Ordinal 36.
            MyBase.Columns.Add(Me.columnCompanyStandingOrderNo)
            ' Nullable with default DBNull. The same Nothing-means-1/1/0001 rule applies when it
            ' is set through AddCompanyRow.
            Me.columnCompanyStandingOrderNoDate = New DataColumn("CompanyStandingOrderNoDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
            Me.columnCompanyStandingOrderNoDate.AllowDBNull = True
            Me.columnCompanyStandingOrderNoDate.Caption = "Company Standing Order No Date"
            Me.columnCompanyStandingOrderNoDate.DefaultValue = System.Convert.DBNull
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("DeklaritType", "date")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("Description", "Company Standing Order No Date")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("Length", "8")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyStandingOrderNoDate.ExtendedProperties.Add("Deklarit.InternalName", "CompanyStandingOrderNoDate")
            ' Ordinal 37.
            MyBase.Columns.Add(Me.columnCompanyStandingOrderNoDate)
            ' CompanyCustomText1 to CompanyCustomText5 all follow the same rules: nullable,
            ' default "", limit 200 characters.
            Me.columnCompanyCustomText1 = New DataColumn("CompanyCustomText1", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyCustomText1.AllowDBNull = True
            Me.columnCompanyCustomText1.Caption = "Company Custom Text1"
            Me.columnCompanyCustomText1.MaxLength = 200
            Me.columnCompanyCustomText1.DefaultValue = ""
            Me.columnCompanyCustomText1.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("Description", "Company Custom Text1")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("Length", "200")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCustomText1.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCustomText1")
            ' Ordinal 38.
            MyBase.Columns.Add(Me.columnCompanyCustomText1)
            Me.columnCompanyCustomText2 = New DataColumn("CompanyCustomText2", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyCustomText2.AllowDBNull = True
            Me.columnCompanyCustomText2.Caption = "Company Custom Text2"
            Me.columnCompanyCustomText2.MaxLength = 200
            Me.columnCompanyCustomText2.DefaultValue = ""
            Me.columnCompanyCustomText2.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("Description", "Company Custom Text2")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("Length", "200")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCustomText2.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCustomText2")
            ' Ordinal 39.
            MyBase.Columns.Add(Me.columnCompanyCustomText2)
            Me.columnCompanyCustomText3 = New DataColumn("CompanyCustomText3", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyCustomText3.AllowDBNull = True
            Me.columnCompanyCustomText3.Caption = "Company Custom Text3"
            Me.columnCompanyCustomText3.MaxLength = 200
            Me.columnCompanyCustomText3.DefaultValue = ""
            Me.columnCompanyCustomText3.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("Description", "Company Custom Text3")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("Length", "200")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCustomText3.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCustomText3")
            ' Ordinal 40.
            MyBase.Columns.Add(Me.columnCompanyCustomText3)
            Me.columnCompanyCustomText4 = New DataColumn("CompanyCustomText4", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyCustomText4.AllowDBNull = True
            Me.columnCompanyCustomText4.Caption = "Company Custom Text4"
            Me.columnCompanyCustomText4.MaxLength = 200
            Me.columnCompanyCustomText4.DefaultValue = ""
            Me.columnCompanyCustomText4.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("Description", "Company Custom Text4")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("Length", "200")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCustomText4.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCustomText4")
            ' Ordinal 41.
            MyBase.Columns.Add(Me.columnCompanyCustomText4)
            Me.columnCompanyCustomText5 = New DataColumn("CompanyCustomText5", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyCustomText5.AllowDBNull = True
            Me.columnCompanyCustomText5.Caption = "Company Custom Text5"
            Me.columnCompanyCustomText5.MaxLength = 200
            Me.columnCompanyCustomText5.DefaultValue = ""
            Me.columnCompanyCustomText5.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("Description", "Company Custom Text5")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("Length", "200")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCustomText5.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCustomText5")
            ' Ordinal 42.
            MyBase.Columns.Add(Me.columnCompanyCustomText5)
            ' Int32, nullable, default 0. A new row reads 0 and IsHooksOnLoanNull is False.
            Me.columnHooksOnLoan = New DataColumn("HooksOnLoan", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnHooksOnLoan.AllowDBNull = True
            Me.columnHooksOnLoan.Caption = "Hooks On Loan"
            Me.columnHooksOnLoan.DefaultValue = 0
            Me.columnHooksOnLoan.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnHooksOnLoan.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnHooksOnLoan.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnHooksOnLoan.ExtendedProperties.Add("IsKey", "false")
            Me.columnHooksOnLoan.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnHooksOnLoan.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnHooksOnLoan.ExtendedProperties.Add("Description", "Hooks On Loan")
            Me.columnHooksOnLoan.ExtendedProperties.Add("Length", "5")
            Me.columnHooksOnLoan.ExtendedProperties.Add("Decimals", "0")
            Me.columnHooksOnLoan.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnHooksOnLoan.ExtendedProperties.Add("IsInReader", "true")
            Me.columnHooksOnLoan.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnHooksOnLoan.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnHooksOnLoan.ExtendedProperties.Add("Deklarit.InternalName", "HooksOnLoan")
            ' Ordinal 43, the last of 44 columns, so a CompanyRow's ItemArray has 44 elements with
            ' HooksOnLoan at index 43.
            MyBase.Columns.Add(Me.columnHooksOnLoan)
            ' The key index behind FindByCompanyID. Rows.Add and CompanyID assignments that would
            ' repeat an ID throw ConstraintException.
            Me.PrimaryKey = New DataColumn() {Me.columnCompanyID}
            ' These table-level entries are plain strings that nothing in this class reads. They
            ' are added once per InitClass call, which is one more reason a second call throws.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "Company")
            Me.ExtendedProperties.Add("Description", "Company")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub
        ''' <summary>
        ''' The row is detached and filled with defaults plus a new negative ID. It does not count
        ''' in Rows until AddCompanyRow(row) adds it.
        ''' </summary>
        Public Function NewCompanyRow() As CompanyRow
            ' Each call takes the next auto-increment value even if the row is never added, so IDs
            ' of added rows can skip numbers.
            Dim rowCompanyRow As CompanyRow = CType(Me.NewRow(), CompanyRow)
            Return rowCompanyRow
        End Function
        ''' <summary>
        ''' Makes NewRow and every row-loading path create CompanyRow. The CType casts in Item,
        ''' AddCompanyRow and the events rely on this.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' The builder comes from the base class. The new CompanyRow's constructor reads its
            ' owning table from the row it is building.
            Return New CompanyRow(builder)
        End Function
        ''' <summary>
        ''' The base class uses this type when it creates row arrays, so results such as Select can
        ''' be cast to CompanyRow arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(CompanyRow)
        End Function
        ''' <summary>
        ''' The base call comes first, so handlers on the plain RowChanged event run before
        ''' CompanyRowChanged handlers. The same order holds in the three overrides below.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The sender is this table. e.Action is Change for an edit, Add for a new row and
            ' Commit after AcceptChanges.
            RaiseEvent CompanyRowChanged(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
        End Sub
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            ' Fires before the change lands. An exception thrown from a handler here propagates to
            ' the code that made the change.
            RaiseEvent CompanyRowChanging(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
        End Sub
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            ' By the time this fires the row is Deleted or detached, so reading its typed
            ' properties can throw.
            RaiseEvent CompanyRowDeleted(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
        End Sub
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            ' The row is still intact here, so handlers can read its values before they become
            ' inaccessible.
            RaiseEvent CompanyRowDeleting(Me, New CompanyRowChangeEvent(CType(e.Row, CompanyRow), e.Action))
        End Sub
        ''' <summary>
        ''' Rows.Remove takes the row out entirely instead of marking it Deleted. Nothing about it
        ''' is left for a later update to see; use row.Delete() when the deletion itself must be
        ''' kept.
        ''' </summary>
        Public Sub RemoveCompanyRow(ByVal row As CompanyRow)
            ' A removed row becomes detached. Its typed properties can still be read because
            ' tableCompany keeps the table reference.
            Me.Rows.Remove(row)
        End Sub
    End Class
    ''' <summary>
    ''' Typed row. Each getter throws StrongTypingException when the column holds DBNull, so callers
    ''' check the matching Is...Null first. The Set...Null methods write DBNull, which columns
    ''' declared not nullable reject.
    ''' </summary>
    Public Class CompanyRow
        Inherits DataRow
        ''' <summary>
        ''' Public and writable. Assigning a different table makes every typed property index this
        ''' row with another table's columns, which DataRow rejects with ArgumentException.
        ''' </summary>
        Public tableCompany As CompanyDataTable
        ''' <summary>
        ''' Friend, so only code in this assembly can build rows, in practice through
        ''' NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cached once at construction, so the typed properties always use
            ' this table's column objects.
            Me.tableCompany = CType(Me.Table, CompanyDataTable)
        End Sub
        ''' <summary>
        ''' Rows made by NewCompanyRow or AddCompanyRow carry the negative auto-increment IDs from
        ''' InitClass, such as -1 and -2. Rows loaded from elsewhere keep whatever ID they arrived
        ''' with.
        ''' </summary>
        Public Property CompanyID() As Integer
            Get
                ' Unlike the other getters, this has no Try. The column is not nullable and
                ' receives a value at NewRow, but a DBNull here would surface as
                ' InvalidCastException.
                Return CType(Me(Me.tableCompany.CompanyIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                ' Changes the primary key. An ID already used by another row throws
                ' ConstraintException.
                Me(Me.tableCompany.CompanyIDColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' CompanyID is not nullable and auto-numbered, so this returns False for any row created
        ''' by NewRow.
        ''' </summary>
        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyIDColumn)
        End Function
        Public Property CompanyName() As String
            Get
                ' CType of DBNull to String throws InvalidCastException. It is rethrown as
                ' StrongTypingException with the column named. The same applies to every getter
                ' below.
                Try
                    Return CType(Me(Me.tableCompany.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' On a row already in the table, each assignment raises CompanyRowChanging and
                ' CompanyRowChanged with action Change. A value over 50 characters throws
                ' ArgumentException.
                Me(Me.tableCompany.CompanyNameColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' True on a fresh NewCompanyRow row because the default is DBNull. A row that passed
        ''' Rows.Add reports False.
        ''' </summary>
        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyNameColumn)
        End Function
        Public Sub SetCompanyNameNull()
            ' CompanyName does not allow DBNull, so this is rejected with NoNullAllowedException
            ' once the change is committed on a row in the table.
            Me(Me.tableCompany.CompanyNameColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyEntity() As String
            Get
                Try
                    ' Rows created here start at "", but rows filled from outside may hold DBNull,
                    ' which throws.
                    Return CType(Me(Me.tableCompany.CompanyEntityColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyEntity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 100 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyEntityColumn) = Value
            End Set
        End Property
        Public Function IsCompanyEntityNull() As Boolean
            ' False on new rows because the default is "". It becomes True only after
            ' SetCompanyEntityNull or a load that stored DBNull.
            Return Me.IsNull(Me.tableCompany.CompanyEntityColumn)
        End Function
        Public Sub SetCompanyEntityNull()
            ' Accepted, because the column allows DBNull. The CompanyEntity getter then throws
            ' StrongTypingException until a string is assigned.
            Me(Me.tableCompany.CompanyEntityColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyAddress() As String
            Get
                Try
                    Return CType(Me(Me.tableCompany.CompanyAddressColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyAddress because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' An empty string is accepted, which is the way to clear the address when DBNull
                ' is rejected.
                Me(Me.tableCompany.CompanyAddressColumn) = Value
            End Set
        End Property
        Public Function IsCompanyAddressNull() As Boolean
            ' For a row in the table this is False, because the column rejects DBNull.
            Return Me.IsNull(Me.tableCompany.CompanyAddressColumn)
        End Function
        Public Sub SetCompanyAddressNull()
            ' CompanyAddress does not allow DBNull, so this is rejected like SetCompanyNameNull.
            Me(Me.tableCompany.CompanyAddressColumn) = System.Convert.DBNull
        End Sub
        Public Property SuburbID() As Integer
            Get
                Try
                    ' On a NewCompanyRow row that has not been assigned a suburb, the default
                    ' DBNull makes this throw StrongTypingException.
                    Return CType(Me(Me.tableCompany.SuburbIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Stores the Integer as Int32. Nothing in this class checks it against SuburbName.
                Me(Me.tableCompany.SuburbIDColumn) = Value
            End Set
        End Property
        Public Function IsSuburbIDNull() As Boolean
            ' True on a fresh NewCompanyRow row. A row that has been added reports False.
            Return Me.IsNull(Me.tableCompany.SuburbIDColumn)
        End Function
        Public Sub SetSuburbIDNull()
            ' SuburbID does not allow DBNull, so this is rejected on a row in the table.
            Me(Me.tableCompany.SuburbIDColumn) = System.Convert.DBNull
        End Sub
        Public Property SuburbName() As String
            Get
                Try
                    ' Never set by AddCompanyRow and defaults to DBNull, so this throws on new
                    ' rows unless assigned.
                    Return CType(Me(Me.tableCompany.SuburbNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Assignment is accepted despite the column's recorded read-only entry. The limit
                ' is 50 characters.
                Me(Me.tableCompany.SuburbNameColumn) = Value
            End Set
        End Property
        Public Function IsSuburbNameNull() As Boolean
            ' True on new rows, because AddCompanyRow never sets this column.
            Return Me.IsNull(Me.tableCompany.SuburbNameColumn)
        End Function
        Public Sub SetSuburbNameNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.SuburbNameColumn) = System.Convert.DBNull
        End Sub
        Public Property SuburbPostcode() As String
            Get
                Try
                    ' Same as SuburbName: DBNull on new rows, so check IsSuburbPostcodeNull first.
                    Return CType(Me(Me.tableCompany.SuburbPostcodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbPostcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 10 characters throws ArgumentException.
                Me(Me.tableCompany.SuburbPostcodeColumn) = Value
            End Set
        End Property
        Public Function IsSuburbPostcodeNull() As Boolean
            ' True on new rows, because the default is DBNull.
            Return Me.IsNull(Me.tableCompany.SuburbPostcodeColumn)
        End Function
        Public Sub SetSuburbPostcodeNull()
            Me(Me.tableCompany.SuburbPostcodeColumn) = System.Convert.DBNull
        End Sub
        Public Property StateID() As Integer
            Get
                Try
                    ' Throws StrongTypingException on a NewCompanyRow row until a state is
                    ' assigned.
                    Return CType(Me(Me.tableCompany.StateIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value StateID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Stores the Integer as Int32. Nothing in this class checks it against StateName.
                Me(Me.tableCompany.StateIDColumn) = Value
            End Set
        End Property
        Public Function IsStateIDNull() As Boolean
            ' True on a fresh NewCompanyRow row. For a row in the table it is False.
            Return Me.IsNull(Me.tableCompany.StateIDColumn)
        End Function
        Public Sub SetStateIDNull()
            ' StateID does not allow DBNull, so this is rejected on a row in the table.
            Me(Me.tableCompany.StateIDColumn) = System.Convert.DBNull
        End Sub
        Public Property StateName() As String
            Get
                Try
                    ' DBNull on new rows unless assigned, so check IsStateNameNull first.
                    Return CType(Me(Me.tableCompany.StateNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value StateName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Accepted despite the recorded read-only entry. The limit is 50 characters.
                Me(Me.tableCompany.StateNameColumn) = Value
            End Set
        End Property
        Public Function IsStateNameNull() As Boolean
            Return Me.IsNull(Me.tableCompany.StateNameColumn)
        End Function
        Public Sub SetStateNameNull()
            ' Allowed. The StateName getter then throws until a value is stored again.
            Me(Me.tableCompany.StateNameColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyPostcode() As String
            Get
                Try
                    ' Defaults to DBNull, so this throws on a new row until a postcode is set.
                    Return CType(Me(Me.tableCompany.CompanyPostcodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyPostcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 10 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyPostcodeColumn) = Value
            End Set
        End Property
        Public Function IsCompanyPostcodeNull() As Boolean
            ' True on new rows until a postcode is assigned, because the default is DBNull.
            Return Me.IsNull(Me.tableCompany.CompanyPostcodeColumn)
        End Function
        Public Sub SetCompanyPostcodeNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyPostcodeColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyPostalAddress() As String
            Get
                Try
                    ' New rows read "" here, so this throws only after SetCompanyPostalAddressNull
                    ' or a load that stored DBNull.
                    Return CType(Me(Me.tableCompany.CompanyPostalAddressColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyPostalAddress because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 200 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyPostalAddressColumn) = Value
            End Set
        End Property
        Public Function IsCompanyPostalAddressNull() As Boolean
            ' False on new rows because the default is "".
            Return Me.IsNull(Me.tableCompany.CompanyPostalAddressColumn)
        End Function
        Public Sub SetCompanyPostalAddressNull()
            ' Allowed. The CompanyPostalAddress getter then throws StrongTypingException.
            Me(Me.tableCompany.CompanyPostalAddressColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyWebsite() As String
            Get
                Try
                    ' For a row in the table this cannot throw, because the column rejects DBNull
                    ' and starts at "".
                    Return CType(Me(Me.tableCompany.CompanyWebsiteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyWebsite because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 80 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyWebsiteColumn) = Value
            End Set
        End Property
        Public Function IsCompanyWebsiteNull() As Boolean
            ' False for any row in the table.
            Return Me.IsNull(Me.tableCompany.CompanyWebsiteColumn)
        End Function
        Public Sub SetCompanyWebsiteNull()
            ' CompanyWebsite does not allow DBNull. Clear it with "" instead.
            Me(Me.tableCompany.CompanyWebsiteColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyTel() As String
            Get
                Try
                    ' New rows read "" here. Only an explicit SetCompanyTelNull or loaded DBNull
                    ' makes this throw.
                    Return CType(Me(Me.tableCompany.CompanyTelColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTel because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 50 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyTelColumn) = Value
            End Set
        End Property
        Public Function IsCompanyTelNull() As Boolean
            ' False on new rows because the default is "".
            Return Me.IsNull(Me.tableCompany.CompanyTelColumn)
        End Function
        Public Sub SetCompanyTelNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyTelColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyFax() As String
            Get
                Try
                    ' New rows read "". Only explicit or loaded DBNull makes this throw.
                    Return CType(Me(Me.tableCompany.CompanyFaxColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyFax because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 50 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyFaxColumn) = Value
            End Set
        End Property
        Public Function IsCompanyFaxNull() As Boolean
            ' False on new rows.
            Return Me.IsNull(Me.tableCompany.CompanyFaxColumn)
        End Function
        Public Sub SetCompanyFaxNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyFaxColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyEmailAddress() As String
            Get
                Try
                    ' New rows read "". Only explicit or loaded DBNull makes this throw.
                    Return CType(Me(Me.tableCompany.CompanyEmailAddressColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyEmailAddress because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 250 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyEmailAddressColumn) = Value
            End Set
        End Property
        Public Function IsCompanyEmailAddressNull() As Boolean
            ' False on new rows.
            Return Me.IsNull(Me.tableCompany.CompanyEmailAddressColumn)
        End Function
        Public Sub SetCompanyEmailAddressNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyEmailAddressColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyContact() As String
            Get
                Try
                    ' Defaults to DBNull, so this throws on a new row until a contact is set.
                    Return CType(Me(Me.tableCompany.CompanyContactColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContact because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 50 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyContactColumn) = Value
            End Set
        End Property
        Public Function IsCompanyContactNull() As Boolean
            ' True on new rows until a contact is assigned.
            Return Me.IsNull(Me.tableCompany.CompanyContactColumn)
        End Function
        Public Sub SetCompanyContactNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyContactColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyTypeID() As Short
            Get
                Try
                    ' Defaults to DBNull, although AddCompanyRow always supplies a Short.
                    Return CType(Me(Me.tableCompany.CompanyTypeIDColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTypeID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Short)
                ' Stores the Short as Int16.
                Me(Me.tableCompany.CompanyTypeIDColumn) = Value
            End Set
        End Property
        Public Function IsCompanyTypeIDNull() As Boolean
            ' True on a fresh NewCompanyRow row. False after AddCompanyRow, which always assigns a
            ' Short.
            Return Me.IsNull(Me.tableCompany.CompanyTypeIDColumn)
        End Function
        Public Sub SetCompanyTypeIDNull()
            ' Allowed. The getter then throws StrongTypingException.
            Me(Me.tableCompany.CompanyTypeIDColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyTypeDesc() As String
            Get
                Try
                    ' Never set by AddCompanyRow, so new rows throw here until assigned.
                    Return CType(Me(Me.tableCompany.CompanyTypeDescColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTypeDesc because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Assignment is accepted despite the recorded read-only entry. The limit is 50
                ' characters.
                Me(Me.tableCompany.CompanyTypeDescColumn) = Value
            End Set
        End Property
        Public Function IsCompanyTypeDescNull() As Boolean
            ' True on new rows, because AddCompanyRow never sets this column.
            Return Me.IsNull(Me.tableCompany.CompanyTypeDescColumn)
        End Function
        Public Sub SetCompanyTypeDescNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyTypeDescColumn) = System.Convert.DBNull
        End Sub
        Public Property GroupID() As Integer
            Get
                Try
                    ' A new row reads 0 from the default, not an exception. Only an explicit
                    ' SetGroupIDNull, or loaded DBNull, makes this throw.
                    Return CType(Me(Me.tableCompany.GroupIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value GroupID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Stores the Integer as Int32. Nothing here checks it against GroupName.
                Me(Me.tableCompany.GroupIDColumn) = Value
            End Set
        End Property
        Public Function IsGroupIDNull() As Boolean
            ' False on new rows, because the default is 0 rather than DBNull.
            Return Me.IsNull(Me.tableCompany.GroupIDColumn)
        End Function
        Public Sub SetGroupIDNull()
            ' This is the only way to make a row's group null. Assigning 0 stores 0, not DBNull.
            Me(Me.tableCompany.GroupIDColumn) = System.Convert.DBNull
        End Sub
        Public Property GroupName() As String
            Get
                Try
                    ' Never set by AddCompanyRow, so new rows throw here until assigned.
                    Return CType(Me(Me.tableCompany.GroupNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value GroupName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 100 characters throws ArgumentException.
                Me(Me.tableCompany.GroupNameColumn) = Value
            End Set
        End Property
        Public Function IsGroupNameNull() As Boolean
            ' True on new rows.
            Return Me.IsNull(Me.tableCompany.GroupNameColumn)
        End Function
        Public Sub SetGroupNameNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.GroupNameColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyPricingLevel() As Short
            Get
                Try
                    ' A new row reads 0 here from the converted default.
                    Return CType(Me(Me.tableCompany.CompanyPricingLevelColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyPricingLevel because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Short)
                ' Stores the Short as Int16.
                Me(Me.tableCompany.CompanyPricingLevelColumn) = Value
            End Set
        End Property
        Public Function IsCompanyPricingLevelNull() As Boolean
            ' False for any row in the table.
            Return Me.IsNull(Me.tableCompany.CompanyPricingLevelColumn)
        End Function
        Public Sub SetCompanyPricingLevelNull()
            ' CompanyPricingLevel does not allow DBNull, so this is rejected on a row in the
            ' table.
            Me(Me.tableCompany.CompanyPricingLevelColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyInactive() As Boolean
            Get
                Try
                    ' A new row reads False from the default.
                    Return CType(Me(Me.tableCompany.CompanyInactiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                ' On a row in the table, this raises CompanyRowChanging and CompanyRowChanged like
                ' any other setter.
                Me(Me.tableCompany.CompanyInactiveColumn) = Value
            End Set
        End Property
        Public Function IsCompanyInactiveNull() As Boolean
            ' False for any row in the table.
            Return Me.IsNull(Me.tableCompany.CompanyInactiveColumn)
        End Function
        Public Sub SetCompanyInactiveNull()
            ' CompanyInactive does not allow DBNull, so this is rejected on a row in the table.
            Me(Me.tableCompany.CompanyInactiveColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyTruckRunNo() As Integer
            Get
                Try
                    ' A new row reads 0 from the default.
                    Return CType(Me(Me.tableCompany.CompanyTruckRunNoColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Stores the Integer as Int32. Nothing here checks its range.
                Me(Me.tableCompany.CompanyTruckRunNoColumn) = Value
            End Set
        End Property
        Public Function IsCompanyTruckRunNoNull() As Boolean
            ' False for any row in the table.
            Return Me.IsNull(Me.tableCompany.CompanyTruckRunNoColumn)
        End Function
        Public Sub SetCompanyTruckRunNoNull()
            ' CompanyTruckRunNo does not allow DBNull, so this is rejected on a row in the table.
            Me(Me.tableCompany.CompanyTruckRunNoColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyDeliveryPriority() As Integer
            Get
                Try
                    ' A new row reads 0 from the default.
                    Return CType(Me(Me.tableCompany.CompanyDeliveryPriorityColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyDeliveryPriority because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Stores the Integer as Int32.
                Me(Me.tableCompany.CompanyDeliveryPriorityColumn) = Value
            End Set
        End Property
        Public Function IsCompanyDeliveryPriorityNull() As Boolean
            ' False for any row in the table.
            Return Me.IsNull(Me.tableCompany.CompanyDeliveryPriorityColumn)
        End Function
        Public Sub SetCompanyDeliveryPriorityNull()
            ' CompanyDeliveryPriority does not allow DBNull, so this is rejected on a row in the
            ' table.
            Me(Me.tableCompany.CompanyDeliveryPriorityColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyTerminalNo() As Short
            Get
                Try
                    ' A new row reads 0 from the default.
                    Return CType(Me(Me.tableCompany.CompanyTerminalNoColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTerminalNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Short)
                ' Stores the Short as Int16.
                Me(Me.tableCompany.CompanyTerminalNoColumn) = Value
            End Set
        End Property
        Public Function IsCompanyTerminalNoNull() As Boolean
            ' False for any row in the table.
            Return Me.IsNull(Me.tableCompany.CompanyTerminalNoColumn)
        End Function
        Public Sub SetCompanyTerminalNoNull()
            ' CompanyTerminalNo does not allow DBNull, so this is rejected on a row in the table.
            Me(Me.tableCompany.CompanyTerminalNoColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyRebate() As Decimal
            Get
                Try
                    ' A new row reads 0 from the default. Only an explicit SetCompanyRebateNull,
                    ' or loaded DBNull, makes this throw.
                    Return CType(Me(Me.tableCompany.CompanyRebateColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyRebate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Stored without rounding. For example, 2.345D stays 2.345D.
                Me(Me.tableCompany.CompanyRebateColumn) = Value
            End Set
        End Property
        Public Function IsCompanyRebateNull() As Boolean
            ' False on new rows, because the default is 0.
            Return Me.IsNull(Me.tableCompany.CompanyRebateColumn)
        End Function
        Public Sub SetCompanyRebateNull()
            ' Allowed. This is the only way to make the rebate null, since assigning 0 stores 0.
            Me(Me.tableCompany.CompanyRebateColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyDiscount() As Decimal
            Get
                Try
                    ' Same as CompanyRebate: 0 on new rows, throws only on DBNull.
                    Return CType(Me(Me.tableCompany.CompanyDiscountColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyDiscount because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Stored without rounding, like CompanyRebate.
                Me(Me.tableCompany.CompanyDiscountColumn) = Value
            End Set
        End Property
        Public Function IsCompanyDiscountNull() As Boolean
            ' False on new rows.
            Return Me.IsNull(Me.tableCompany.CompanyDiscountColumn)
        End Function
        Public Sub SetCompanyDiscountNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyDiscountColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyCode() As String
            Get
                Try
                    ' For a row in the table this cannot throw, because the column rejects DBNull
                    ' and starts at "".
                    Return CType(Me(Me.tableCompany.CompanyCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Stored exactly as given, trailing spaces included. A value over 20 characters
                ' throws ArgumentException.
                Me(Me.tableCompany.CompanyCodeColumn) = Value
            End Set
        End Property
        Public Function IsCompanyCodeNull() As Boolean
            ' False for any row in the table.
            Return Me.IsNull(Me.tableCompany.CompanyCodeColumn)
        End Function
        Public Sub SetCompanyCodeNull()
            ' CompanyCode does not allow DBNull. Clear it with "" instead.
            Me(Me.tableCompany.CompanyCodeColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyReferenceCode() As String
            Get
                Try
                    ' New rows read "". Only explicit or loaded DBNull makes this throw.
                    Return CType(Me(Me.tableCompany.CompanyReferenceCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyReferenceCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 20 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyReferenceCodeColumn) = Value
            End Set
        End Property
        Public Function IsCompanyReferenceCodeNull() As Boolean
            ' False on new rows.
            Return Me.IsNull(Me.tableCompany.CompanyReferenceCodeColumn)
        End Function
        Public Sub SetCompanyReferenceCodeNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyReferenceCodeColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyEditDate() As Date
            Get
                Try
                    ' Defaults to DBNull, so this throws on a NewCompanyRow row until a date is
                    ' set.
                    Return CType(Me(Me.tableCompany.CompanyEditDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyEditDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                ' Date is a value type, so this setter cannot store DBNull. Use
                ' SetCompanyEditDateNull for that.
                Me(Me.tableCompany.CompanyEditDateColumn) = Value
            End Set
        End Property
        Public Function IsCompanyEditDateNull() As Boolean
            ' True on a fresh NewCompanyRow row. False after AddCompanyRow.
            Return Me.IsNull(Me.tableCompany.CompanyEditDateColumn)
        End Function
        Public Sub SetCompanyEditDateNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyEditDateColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyStatus() As Short
            Get
                Try
                    ' A new row reads 0 from the default.
                    Return CType(Me(Me.tableCompany.CompanyStatusColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyStatus because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Short)
                ' Stores the Short as Int16.
                Me(Me.tableCompany.CompanyStatusColumn) = Value
            End Set
        End Property
        Public Function IsCompanyStatusNull() As Boolean
            ' False on new rows, because the default is 0.
            Return Me.IsNull(Me.tableCompany.CompanyStatusColumn)
        End Function
        Public Sub SetCompanyStatusNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyStatusColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyCreditDays() As String
            Get
                Try
                    ' Returns the text as stored. A new row gives "7", not a number.
                    Return CType(Me(Me.tableCompany.CompanyCreditDaysColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCreditDays because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Any text up to 50 characters is accepted. Nothing checks that it is numeric, so
                ' "thirty" is stored as given.
                Me(Me.tableCompany.CompanyCreditDaysColumn) = Value
            End Set
        End Property
        Public Function IsCompanyCreditDaysNull() As Boolean
            ' False on new rows, because the default is "7".
            Return Me.IsNull(Me.tableCompany.CompanyCreditDaysColumn)
        End Function
        Public Sub SetCompanyCreditDaysNull()
            ' Allowed. The getter then throws rather than returning "7".
            Me(Me.tableCompany.CompanyCreditDaysColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyNote() As String
            Get
                Try
                    ' New rows read "". Only explicit or loaded DBNull makes this throw.
                    Return CType(Me(Me.tableCompany.CompanyNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 200 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyNoteColumn) = Value
            End Set
        End Property
        Public Function IsCompanyNoteNull() As Boolean
            ' False on new rows.
            Return Me.IsNull(Me.tableCompany.CompanyNoteColumn)
        End Function
        Public Sub SetCompanyNoteNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyNoteColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyOrderNote() As String
            Get
                Try
                    ' New rows read "". Only explicit or loaded DBNull makes this throw.
                    Return CType(Me(Me.tableCompany.CompanyOrderNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyOrderNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 200 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyOrderNoteColumn) = Value
            End Set
        End Property
        Public Function IsCompanyOrderNoteNull() As Boolean
            ' False on new rows.
            Return Me.IsNull(Me.tableCompany.CompanyOrderNoteColumn)
        End Function
        Public Sub SetCompanyOrderNoteNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyOrderNoteColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanySalesNote() As String
            Get
                Try
                    ' New rows read "". Only explicit or loaded DBNull makes this throw.
                    Return CType(Me(Me.tableCompany.CompanySalesNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanySalesNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' No MaxLength is set on this column, so long text is accepted.
                Me(Me.tableCompany.CompanySalesNoteColumn) = Value
            End Set
        End Property
        Public Function IsCompanySalesNoteNull() As Boolean
            ' False on new rows.
            Return Me.IsNull(Me.tableCompany.CompanySalesNoteColumn)
        End Function
        Public Sub SetCompanySalesNoteNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanySalesNoteColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyRequiresOrderNo() As Boolean
            Get
                Try
                    ' A new row reads False from the default.
                    Return CType(Me(Me.tableCompany.CompanyRequiresOrderNoColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyRequiresOrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                ' Boolean is a value type, so clearing the flag to null needs
                ' SetCompanyRequiresOrderNoNull.
                Me(Me.tableCompany.CompanyRequiresOrderNoColumn) = Value
            End Set
        End Property
        Public Function IsCompanyRequiresOrderNoNull() As Boolean
            ' False on new rows, because the default is False rather than DBNull.
            Return Me.IsNull(Me.tableCompany.CompanyRequiresOrderNoColumn)
        End Function
        Public Sub SetCompanyRequiresOrderNoNull()
            ' Allowed. The getter then throws StrongTypingException.
            Me(Me.tableCompany.CompanyRequiresOrderNoColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyStandingOrderNo() As String
            Get
                Try
                    ' New rows read "". Only explicit or loaded DBNull makes this throw.
                    Return CType(Me(Me.tableCompany.CompanyStandingOrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyStandingOrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 20 characters throws ArgumentException.
                Me(Me.tableCompany.CompanyStandingOrderNoColumn) = Value
            End Set
        End Property
        Public Function IsCompanyStandingOrderNoNull() As Boolean
            ' False on new rows.
            Return Me.IsNull(Me.tableCompany.CompanyStandingOrderNoColumn)
        End Function
        Public Sub SetCompanyStandingOrderNoNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyStandingOrderNoColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyStandingOrderNoDate() As Date
            Get
                Try
                    ' Defaults to DBNull, so this throws on a NewCompanyRow row until a date is
                    ' set.
                    Return CType(Me(Me.tableCompany.CompanyStandingOrderNoDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyStandingOrderNoDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                ' Date is a value type, so this setter cannot store DBNull. Use
                ' SetCompanyStandingOrderNoDateNull for that.
                Me(Me.tableCompany.CompanyStandingOrderNoDateColumn) = Value
            End Set
        End Property
        Public Function IsCompanyStandingOrderNoDateNull() As Boolean
            ' True on a fresh NewCompanyRow row. False after AddCompanyRow.
            Return Me.IsNull(Me.tableCompany.CompanyStandingOrderNoDateColumn)
        End Function
        Public Sub SetCompanyStandingOrderNoDateNull()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyStandingOrderNoDateColumn) = System.Convert.DBNull
        End Sub
        Public Property CompanyCustomText1() As String
            Get
                Try
                    ' New rows read "". The same holds for CompanyCustomText2 to
                    ' CompanyCustomText5 below.
                    Return CType(Me(Me.tableCompany.CompanyCustomText1Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCustomText1 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value over 200 characters throws ArgumentException. The same limit applies to
                ' the other four custom text setters.
                Me(Me.tableCompany.CompanyCustomText1Column) = Value
            End Set
        End Property
        Public Function IsCompanyCustomText1Null() As Boolean
            ' False on new rows, because the default is "".
            Return Me.IsNull(Me.tableCompany.CompanyCustomText1Column)
        End Function
        Public Sub SetCompanyCustomText1Null()
            ' Allowed, because the column accepts DBNull.
            Me(Me.tableCompany.CompanyCustomText1Column) = System.Convert.DBNull
        End Sub
        Public Property CompanyCustomText2() As String
            Get
                Try
                    Return CType(Me(Me.tableCompany.CompanyCustomText2Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCustomText2 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCompany.CompanyCustomText2Column) = Value
            End Set
        End Property
        Public Function IsCompanyCustomText2Null() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyCustomText2Column)
        End Function
        Public Sub SetCompanyCustomText2Null()
            Me(Me.tableCompany.CompanyCustomText2Column) = System.Convert.DBNull
        End Sub
        Public Property CompanyCustomText3() As String
            Get
                Try
                    Return CType(Me(Me.tableCompany.CompanyCustomText3Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCustomText3 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCompany.CompanyCustomText3Column) = Value
            End Set
        End Property
        Public Function IsCompanyCustomText3Null() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyCustomText3Column)
        End Function
        Public Sub SetCompanyCustomText3Null()
            Me(Me.tableCompany.CompanyCustomText3Column) = System.Convert.DBNull
        End Sub
        Public Property CompanyCustomText4() As String
            Get
                Try
                    Return CType(Me(Me.tableCompany.CompanyCustomText4Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCustomText4 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCompany.CompanyCustomText4Column) = Value
            End Set
        End Property
        Public Function IsCompanyCustomText4Null() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyCustomText4Column)
        End Function
        Public Sub SetCompanyCustomText4Null()
            Me(Me.tableCompany.CompanyCustomText4Column) = System.Convert.DBNull
        End Sub
        Public Property CompanyCustomText5() As String
            Get
                Try
                    Return CType(Me(Me.tableCompany.CompanyCustomText5Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCustomText5 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCompany.CompanyCustomText5Column) = Value
            End Set
        End Property
        Public Function IsCompanyCustomText5Null() As Boolean
            Return Me.IsNull(Me.tableCompany.CompanyCustomText5Column)
        End Function
        Public Sub SetCompanyCustomText5Null()
            Me(Me.tableCompany.CompanyCustomText5Column) = System.Convert.DBNull
        End Sub
        Public Property HooksOnLoan() As Integer
            Get
                Try
                    ' A new row reads 0 from the default. Only an explicit SetHooksOnLoanNull, or
                    ' loaded DBNull, makes this throw.
                    Return CType(Me(Me.tableCompany.HooksOnLoanColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value HooksOnLoan because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Stores the Integer as Int32. Negative values are not rejected here.
                Me(Me.tableCompany.HooksOnLoanColumn) = Value
            End Set
        End Property
        Public Function IsHooksOnLoanNull() As Boolean
            ' False on new rows, because the default is 0.
            Return Me.IsNull(Me.tableCompany.HooksOnLoanColumn)
        End Function
        Public Sub SetHooksOnLoanNull()
            ' Allowed. This is the only way to make the value null, since assigning 0 stores 0.
            Me(Me.tableCompany.HooksOnLoanColumn) = System.Convert.DBNull
        End Sub
    End Class
    ''' <summary>
    ''' Event data for the four typed row events. It carries the row already cast to CompanyRow and
    ''' the action the base event reported.
    ''' </summary>
    Public Class CompanyRowChangeEvent
        Inherits EventArgs
        ''' <summary>
        ''' Public fields, readable directly as well as through Row and Action.
        ''' </summary>
        Public eventRow As CompanyRow
        ''' <summary>
        ''' Holds the DataRowAction from the base event, such as Change, Add, Delete or Commit.
        ''' </summary>
        Public eventAction As DataRowAction
        ''' <summary>
        ''' Stores both values as given. No check is made that row is Nothing or belongs to any
        ''' table.
        ''' </summary>
        Public Sub New(ByVal row As CompanyRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        ''' <summary>
        ''' The row as CompanyRow, so handlers can use the typed properties without a cast.
        ''' </summary>
        Public ReadOnly Property Row() As CompanyRow
            Get
                Return Me.eventRow
            End Get
        End Property
        ''' <summary>
        ''' Lets a handler tell an edit from an add, delete or commit without inspecting the row.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Handler type for CompanyRowChanged, CompanyRowChanging, CompanyRowDeleted and
    ''' CompanyRowDeleting. The sender is always the CompanyDataTable raising the event.
    ''' </summary>
    Public Delegate Sub CompanyRowChangeEventHandler(ByVal sender As Object, ByVal e As CompanyRowChangeEvent)
End Class
