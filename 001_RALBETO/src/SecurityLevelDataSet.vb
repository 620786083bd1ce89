Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding security levels and their detail lines, joined by SecurityLevelID through the
''' SecurityLevel_SecurityLevelDetails relation.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class SecurityLevelDataSet
    Inherits DataSet

    ''' <summary>
    ''' Set by InitClass for a new instance and rebound by InitVars after an XML load,
    ''' deserialization or Clone. It stays Nothing when the loaded data holds no
    ''' SecurityLevelDetails table.
    ''' </summary>
    Public tableSecurityLevelDetails As SecurityLevelDetailsDataTable
    ''' <summary>
    ''' Follows the same lifecycle as tableSecurityLevelDetails, for the parent table. This is the
    ''' table on the parent side of the relation that InitClass builds.
    ''' </summary>
    Public tableSecurityLevel As SecurityLevelDataTable

    ''' <summary>
    ''' Returns the cached field rather than looking the table up, so it reflects whatever InitClass
    ''' or InitVars last bound. After a load without this table it returns Nothing.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SecurityLevelDetails() As SecurityLevelDetailsDataTable
        Get
            Return tableSecurityLevelDetails
        End Get
    End Property

    ''' <summary>
    ''' Also returns the cached field, so it is Nothing after a load that held no SecurityLevel
    ''' table.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SecurityLevel() As SecurityLevelDataTable
        Get
            Return tableSecurityLevel
        End Get
    End Property

    ''' <summary>
    ''' Going through InitClass gives the full empty schema: both typed tables, their primary keys
    ''' and the nested relation, with no rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Round-trips the schema through text. WriteXmlSchema writes this DataSet's current schema
    ''' into a memory stream, and XmlSchema.Read parses that text back into an XmlSchema object.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinding is required because writing leaves the position at the end, where the reader
        ' would find no schema to parse.
        stream.Position = 0
        GetSchemaSerializable = System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' The XML is read into a plain DataSet rather than straight into this one. Empty typed tables
    ''' with matching names are then added, and Merge fills in their columns, keys, relation and
    ''' rows. Because Merge creates rows through each typed table, the loaded rows come out as typed
    ''' rows.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables, so the incoming XML replaces the contents.
        Reset()
        ' A plain DataSet accepts whatever tables the XML declares, whether or not they match this
        ' class's schema.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' A table absent from the XML is not added at all, so InitVars later leaves its field
        ' Nothing.
        If (Not ds.Tables("SecurityLevelDetails") Is Nothing) Then
            Me.Tables.Add(New SecurityLevelDetailsDataTable(ds.Tables("SecurityLevelDetails")))
        End If
        If (Not ds.Tables("SecurityLevel") Is Nothing) Then
            Me.Tables.Add(New SecurityLevelDataTable(ds.Tables("SecurityLevel")))
        End If
        ' The dataset-level settings are copied before Merge. The merge then runs under the
        ' incoming name, namespace, locale, case rules and constraint setting.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False and MissingSchemaAction.Add, incoming columns the typed
        ' tables lack are created and incoming values win. Reset has already emptied this DataSet,
        ' so the merge amounts to copying everything in.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' This call must come after Merge, because only then do the typed tables own their columns
        ' for the column fields to bind to.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' This is the runtime-serialization path, with the schema carried as XML text under the
    ''' "XmlSchema" key. When that key holds text, the same plain-then-merge sequence as
    ''' ReadXmlSerializable rebuilds the typed tables from it; otherwise InitClass builds the
    ''' default schema. GetSerializationData then restores the serialized data into whichever schema
    ''' was built, so it must run last.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only a schema is read here, so the Merge below copies structure and no rows; the
            ' data arrives through GetSerializationData.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("SecurityLevelDetails") Is Nothing) Then
                Me.Tables.Add(New SecurityLevelDetailsDataTable(ds.Tables("SecurityLevelDetails")))
            End If
            If (Not ds.Tables("SecurityLevel") Is Nothing) Then
                Me.Tables.Add(New SecurityLevelDataTable(ds.Tables("SecurityLevel")))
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
            ' When no schema text was stored, this builds the same tables and relation as the
            ' public constructor.
            Me.InitClass()
        End If
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the default schema. The relation is created only after both tables are added, because
    ''' it looks up each table and its SecurityLevelID column by name. Both sides use the Int32
    ''' SecurityLevelID column, so their types match.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "SecurityLevelDataSet"
        Me.Namespace = "http://www.tempuri.org/SecurityLevel"
        ' The detail table is created and added first; the order in Tables is therefore
        ' SecurityLevelDetails, then SecurityLevel.
        Me.tableSecurityLevelDetails = New SecurityLevelDetailsDataTable()
        Me.Tables.Add(Me.tableSecurityLevelDetails)
        Me.tableSecurityLevel = New SecurityLevelDataTable()
        Me.Tables.Add(Me.tableSecurityLevel)
        ' The relation's foreign key cascades a new parent key, and a parent delete, to the child rows.
        Me.Relations.Add("SecurityLevel_SecurityLevelDetails", New DataColumn() {Me.Tables("SecurityLevel").Columns("SecurityLevelID")}, New DataColumn() {Me.Tables("SecurityLevelDetails").Columns("SecurityLevelID")})
        ' With Nested set, WriteXml places each detail row as a child element inside its
        ' SecurityLevel element instead of as a sibling, and ReadXml expects that nesting back.
        Me.Relations("SecurityLevel_SecurityLevelDetails").Nested = True

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "SecurityLevelDataAdapter")
        ' Extended properties are plain string metadata that DataSet does not interpret itself.
        ' WriteXmlSchema emits them as msprop annotations, so they survive the schema round trip
        ' in GetSchemaSerializable.
        Me.ExtendedProperties.Add("DataSetName", "SecurityLevelDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ISecurityLevelDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "SecurityLevel")
        Me.ExtendedProperties.Add("ObjectDescription", "SecurityLevel")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    ''' <summary>
    ''' The base Clone produces a new SecurityLevelDataSet with the schema and no rows. InitVars
    ''' then re-reads the typed table fields from the clone's own Tables collection, so its
    ''' SecurityLevel and SecurityLevelDetails properties point at its own tables.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As SecurityLevelDataSet = CType(MyBase.Clone, SecurityLevelDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Binds fields by table name once the Tables collection has been filled by Merge or Clone. The
    ''' CType casts only succeed if the tables in the collection are the typed classes. That is why
    ''' both loading paths add typed tables before merging. Each table's own InitVars then binds its
    ''' column fields.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableSecurityLevelDetails = CType(MyBase.Tables("SecurityLevelDetails"), SecurityLevelDetailsDataTable)
        If (Not Me.tableSecurityLevelDetails Is Nothing) Then
            Me.tableSecurityLevelDetails.InitVars()
        End If
        Me.tableSecurityLevel = CType(MyBase.Tables("SecurityLevel"), SecurityLevelDataTable)
        If (Not Me.tableSecurityLevel Is Nothing) Then
            Me.tableSecurityLevel.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False here and from ShouldSerializeRelations keeps the designer from writing
    ''' tables and relations into generated code, since InitClass recreates them in the constructor.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The designer finds these private ShouldSerialize methods by name through reflection.
    ''' Returning False stops it from persisting the typed table properties.
    ''' </summary>
    Private Function ShouldSerializeSecurityLevelDetails() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeSecurityLevel() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' The forms and fields a security level enables, keyed by all three columns (the adapter writes no UPDATE for them).
    ''' </summary>
    <Serializable()> _
    Public Class SecurityLevelDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Bound by InitClass or InitVars. Every typed row accessor reads and writes through these
        ''' column objects, so they must be set before any row property is used.
        ''' </summary>
        Public columnSecurityLevelID As DataColumn
        Public columnSecurityLevelForm As DataColumn
        Public columnSecurityLevelFieldsEnabled As DataColumn

        ''' <summary>
        ''' Used by the DataSet's InitClass. It gives the table the fixed name that the relation and
        ''' InitVars look up.
        ''' </summary>
        Friend Sub New()
            MyBase.New("SecurityLevelDetails")
            InitClass()
        End Sub

        ''' <summary>
        ''' Runtime-serialization constructor for the table on its own. The base constructor
        ''' restores columns and rows, then InitVars binds the column fields by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' The source table must belong to a DataSet, because each check reads table.DataSet.
            ' Settings equal to the DataSet's are not copied, so the typed table keeps inheriting
            ' them from the DataSet it is added to. Only values the source overrides are set
            ' explicitly.
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names, so two distinct CultureInfo objects for
            ' the same culture count as equal and nothing is copied.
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
        ''' Returns Rows.Count, which still includes rows marked Deleted until AcceptChanges removes
        ''' them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property SecurityLevelIDColumn() As DataColumn
            Get
                Return columnSecurityLevelID
            End Get
        End Property

        Public ReadOnly Property SecurityLevelFormColumn() As DataColumn
            Get
                Return columnSecurityLevelForm
            End Get
        End Property

        Public ReadOnly Property SecurityLevelFieldsEnabledColumn() As DataColumn
            Get
                Return columnSecurityLevelFieldsEnabled
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at that position. An index outside 0 to Count-1 makes the Rows lookup
        ''' throw IndexOutOfRangeException.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As SecurityLevelDetailsRow
            Get
                Return CType(Me.Rows(index), SecurityLevelDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' These typed events fire from the OnRow overrides below, after the base DataTable has
        ''' raised its untyped events for the same change.
        ''' </summary>
        Public Event SecurityLevelDetailsRowChanged As SecurityLevelDetailsRowChangeEventHandler
        Public Event SecurityLevelDetailsRowChanging As SecurityLevelDetailsRowChangeEventHandler
        Public Event SecurityLevelDetailsRowDeleted As SecurityLevelDetailsRowChangeEventHandler
        Public Event SecurityLevelDetailsRowDeleting As SecurityLevelDetailsRowChangeEventHandler

        ''' <summary>
        ''' The row should come from NewSecurityLevelDetailsRow with all three values set. Rows.Add
        ''' checks the non-null columns and the three-column key, and it throws on a duplicate key.
        ''' </summary>
        Public Overloads Sub AddSecurityLevelDetailsRow(ByVal row As SecurityLevelDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' All three values are key parts. For example, (1, "Customers", "Name") and (1,
        ''' "Customers", "Name;Phone") are two distinct rows, but adding (1, "Customers", "Name") a
        ''' second time throws ConstraintException. A form name longer than 50 characters is
        ''' rejected by the column's MaxLength. With constraints enforced, an ID that has no
        ''' SecurityLevel row is rejected by the relation's foreign key.
        ''' </summary>
        Public Overloads Function AddSecurityLevelDetailsRow(ByVal securityLevelID As Int32, ByVal securityLevelForm As String, ByVal securityLevelFieldsEnabled As String) As SecurityLevelDetailsRow
            Dim rowSecurityLevelDetailsRow As SecurityLevelDetailsRow = CType(Me.NewRow, SecurityLevelDetailsRow)
            rowSecurityLevelDetailsRow("SecurityLevelID") = securityLevelID
            rowSecurityLevelDetailsRow("SecurityLevelForm") = securityLevelForm
            rowSecurityLevelDetailsRow("SecurityLevelFieldsEnabled") = securityLevelFieldsEnabled
            Me.Rows.Add(rowSecurityLevelDetailsRow)
            Return rowSecurityLevelDetailsRow
        End Function

        ''' <summary>
        ''' Values must be passed in PrimaryKey order: ID, then form, then fields. The string parts
        ''' compare under the table's CaseSensitive setting, which is False for a new DataSet, so
        ''' "customers" would find a row stored as "Customers".
        ''' </summary>
        Public Function FindBySecurityLevelIDSecurityLevelFormSecurityLevelFieldsEnabled(ByVal securityLevelID As Int32, ByVal securityLevelForm As String, ByVal securityLevelFieldsEnabled As String) As SecurityLevelDetailsRow
            ' Returns Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {securityLevelID, securityLevelForm, securityLevelFieldsEnabled}), SecurityLevelDetailsRow)
        End Function

        ''' <summary>
        ''' Yields untyped DataRow objects, including rows marked Deleted. Reading a deleted row
        ''' through the typed properties throws DeletedRowInaccessibleException, so loops should
        ''' check RowState first.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The base Clone copies columns and key into a new instance of this class. InitVars then
        ''' points the column fields at the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As SecurityLevelDetailsDataTable = CType(MyBase.Clone, SecurityLevelDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Columns are found by name. A missing column leaves its field Nothing, and the matching
        ''' row accessor would then throw when used.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnSecurityLevelID = MyBase.Columns("SecurityLevelID")
            Me.columnSecurityLevelForm = MyBase.Columns("SecurityLevelForm")
            Me.columnSecurityLevelFieldsEnabled = MyBase.Columns("SecurityLevelFieldsEnabled")
        End Sub

        ''' <summary>
        ''' Each column disallows nulls and defaults to DBNull, so a row from NewRow must have all
        ''' three values assigned before Rows.Add accepts it. The primary key is set last, once all
        ''' three columns exist.
        ''' </summary>
        Public Sub InitClass()
            Me.columnSecurityLevelID = New DataColumn("SecurityLevelID", GetType(System.Int32), "", MappingType.Element)
            ' AllowDBNull is the actual rule enforced here; the "AllowDBNulls" and "IsKey" entries
            ' below are descriptive strings only.
            Me.columnSecurityLevelID.AllowDBNull = False
            Me.columnSecurityLevelID.Caption = "Security Level ID"
            Me.columnSecurityLevelID.DefaultValue = Convert.DBNull
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("IsKey", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Description", "Security Level ID")
            ' The "Length" entry is metadata; an Int32 column enforces no digit count.
            Me.columnSecurityLevelID.ExtendedProperties.Add("Length", "5")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Decimals", "0")
            Me.columnSecurityLevelID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.InternalName", "SecurityLevelID")
            Me.Columns.Add(Me.columnSecurityLevelID)
            Me.columnSecurityLevelForm = New DataColumn("SecurityLevelForm", GetType(System.String), "", MappingType.Element)
            Me.columnSecurityLevelForm.AllowDBNull = False
            Me.columnSecurityLevelForm.Caption = "Security Level Form"
            ' MaxLength is enforced: assigning a string of 51 or more characters throws
            ' ArgumentException.
            Me.columnSecurityLevelForm.MaxLength = 50
            Me.columnSecurityLevelForm.DefaultValue = Convert.DBNull
            Me.columnSecurityLevelForm.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("IsKey", "true")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("Description", "Security Level Form")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("Length", "50")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("Decimals", "0")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSecurityLevelForm.ExtendedProperties.Add("Deklarit.InternalName", "SecurityLevelForm")
            Me.Columns.Add(Me.columnSecurityLevelForm)
            Me.columnSecurityLevelFieldsEnabled = New DataColumn("SecurityLevelFieldsEnabled", GetType(System.String), "", MappingType.Element)
            Me.columnSecurityLevelFieldsEnabled.AllowDBNull = False
            Me.columnSecurityLevelFieldsEnabled.Caption = "Security Level Fields Enabled"
            Me.columnSecurityLevelFieldsEnabled.DefaultValue = Convert.DBNull
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("IsKey", "true")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("Description", "Security Level Fields Enabled")
            ' This 500 is metadata only; the column sets no MaxLength, so DataTable places no
            ' limit on the string's length.
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("Length", "500")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("Decimals", "0")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSecurityLevelFieldsEnabled.ExtendedProperties.Add("Deklarit.InternalName", "SecurityLevelFieldsEnabled")
            Me.Columns.Add(Me.columnSecurityLevelFieldsEnabled)
            ' Because the key spans all three columns, one level may list the same form several
            ' times as long as the enabled-fields text differs. Editing any of the three values on
            ' an existing row changes that row's key.
            Me.PrimaryKey = New DataColumn() {Me.columnSecurityLevelID, Me.columnSecurityLevelForm, Me.columnSecurityLevelFieldsEnabled}

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "SecurityLevel")
            ' ParentLvl names the table one level up. SecurityLevel's own entry is empty because
            ' it is the top level.
            Me.ExtendedProperties.Add("LevelName", "SecurityLevelDetails")
            Me.ExtendedProperties.Add("Description", "SecurityLevelDetails")
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast holds. The row stays detached until
        ''' it is added.
        ''' </summary>
        Public Function NewSecurityLevelDetailsRow() As SecurityLevelDetailsRow
            Return CType(Me.NewRow, SecurityLevelDetailsRow)
        End Function

        ''' <summary>
        ''' This override makes every row created for this table a SecurityLevelDetailsRow,
        ''' including rows created by NewRow and by Merge.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SecurityLevelDetailsRow(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class, which DataTable uses when it builds row arrays such as
        ''' those returned by Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SecurityLevelDetailsRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.SecurityLevelDetailsRowChangedEvent Is Nothing) Then
                RaiseEvent SecurityLevelDetailsRowChanged(Me, New SecurityLevelDetailsRowChangeEvent(CType(e.Row, SecurityLevelDetailsRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.SecurityLevelDetailsRowChangingEvent Is Nothing) Then
                RaiseEvent SecurityLevelDetailsRowChanging(Me, New SecurityLevelDetailsRowChangeEvent(CType(e.Row, SecurityLevelDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' A deleted detail row also marks its parent as changed, as traced below, before the typed
        ''' event is raised.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            ' A deleted row has no Current version, so the parent is located through the Original
            ' value of the row's SecurityLevelID.
            Dim parentRow As DataRow = e.Row.GetParentRow("SecurityLevel_SecurityLevelDetails", DataRowVersion.Original)
            If (Not (parentRow) Is Nothing AndAlso parentRow.RowState = DataRowState.Unchanged) Then
                ' Assigning column 0 to itself moves an Unchanged parent to Modified, so
                ' HasChanges and GetChanges include the parent whenever one of its details is
                ' deleted. For example, if parent 3 is Unchanged and detail (3, "Orders", "All")
                ' is deleted, parent 3 becomes Modified. A parent that is already Added or
                ' Modified is left as it is.
                parentRow(0) = parentRow(0)
            End If
            If (Not Me.SecurityLevelDetailsRowDeletedEvent Is Nothing) Then
                RaiseEvent SecurityLevelDetailsRowDeleted(Me, New SecurityLevelDetailsRowChangeEvent(CType(e.Row, SecurityLevelDetailsRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.SecurityLevelDetailsRowDeletingEvent Is Nothing) Then
                RaiseEvent SecurityLevelDetailsRowDeleting(Me, New SecurityLevelDetailsRowChangeEvent(CType(e.Row, SecurityLevelDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection instead of leaving it in the Deleted
        ''' state. Nothing about it remains for GetChanges, unlike a call to row.Delete().
        ''' </summary>
        Public Sub RemoveSecurityLevelDetailsRow(ByVal row As SecurityLevelDetailsRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the SecurityLevelDetails table.
    ''' </summary>
    Public Class SecurityLevelDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' Cached in the constructor so each accessor can reach its column without casting Me.Table
        ''' again.
        ''' </summary>
        Public tableSecurityLevelDetails As SecurityLevelDetailsDataTable

        ''' <summary>
        ''' A DataRowBuilder comes only from the table's row creation, which runs NewRowFromBuilder,
        ''' so Me.Table is a SecurityLevelDetailsDataTable here.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableSecurityLevelDetails = CType(Me.Table, SecurityLevelDetailsDataTable)
        End Sub

        ''' <summary>
        ''' Unlike the SecurityLevelRow accessors, there is no Try here. Reading a DBNull value
        ''' makes the Int32 conversion throw InvalidCastException directly, for example on a freshly
        ''' created row whose ID has not been set.
        ''' </summary>
        Public Property SecurityLevelID() As Int32
            Get
                Return CType(MyBase.Item(Me.tableSecurityLevelDetails.SecurityLevelIDColumn), Int32)
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableSecurityLevelDetails.SecurityLevelIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Checks for the DBNull default, which a row from NewSecurityLevelDetailsRow holds until
        ''' SecurityLevelID is assigned.
        ''' </summary>
        Public Function IsSecurityLevelIDNull() As Boolean
            Return Me.IsNull(Me.tableSecurityLevelDetails.SecurityLevelIDColumn)
        End Function

        ''' <summary>
        ''' A value longer than 50 characters is rejected by the column's MaxLength with an
        ''' ArgumentException.
        ''' </summary>
        Public Property SecurityLevelForm() As String
            Get
                Return CType(MyBase.Item(Me.tableSecurityLevelDetails.SecurityLevelFormColumn), String)
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableSecurityLevelDetails.SecurityLevelFormColumn) = Value
            End Set
        End Property

        Public Function IsSecurityLevelFormNull() As Boolean
            Return Me.IsNull(Me.tableSecurityLevelDetails.SecurityLevelFormColumn)
        End Function

        ''' <summary>
        ''' The column sets no MaxLength, so strings of any length are stored.
        ''' </summary>
        Public Property SecurityLevelFieldsEnabled() As String
            Get
                Return CType(MyBase.Item(Me.tableSecurityLevelDetails.SecurityLevelFieldsEnabledColumn), String)
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableSecurityLevelDetails.SecurityLevelFieldsEnabledColumn) = Value
            End Set
        End Property

        Public Function IsSecurityLevelFieldsEnabledNull() As Boolean
            Return Me.IsNull(Me.tableSecurityLevelDetails.SecurityLevelFieldsEnabledColumn)
        End Function

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class SecurityLevelDetailsRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Set only by the constructor and also exposed through the read-only Row and Action
        ''' properties.
        ''' </summary>
        Public eventRow As SecurityLevelDetailsRow
        Public eventAction As DataRowAction

        ''' <summary>
        ''' Built by the table's OnRow overrides, which pass the row already cast and the
        ''' DataRowAction of the untyped event, such as Add, Change or Delete.
        ''' </summary>
        Public Sub New(ByVal row As SecurityLevelDetailsRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As SecurityLevelDetailsRow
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
    ''' Handler signature shared by the four typed events of SecurityLevelDetailsDataTable.
    ''' </summary>
    Public Delegate Sub SecurityLevelDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As SecurityLevelDetailsRowChangeEvent)

    ''' <summary>
    ''' Typed SecurityLevel table: ID (key, auto-numbered), description and active flag.
    ''' </summary>
    <Serializable()> _
    Public Class SecurityLevelDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Bound by InitClass or InitVars and read by every SecurityLevelRow accessor, so they must
        ''' be set before any row property is used.
        ''' </summary>
        Public columnSecurityLevelID As DataColumn
        Public columnSecurityLevelDescription As DataColumn
        Public columnSecurityLevelActive As DataColumn

        ''' <summary>
        ''' Used by the DataSet's InitClass. It gives the fixed table name that the relation and
        ''' InitVars look up.
        ''' </summary>
        Friend Sub New()
            MyBase.New("SecurityLevel")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows, and InitVars binds the column fields by
        ''' name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Same rule as the detail table's copy constructor: the source must belong to a
            ' DataSet, and only settings that differ from that DataSet's are copied.
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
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
        ''' Returns Rows.Count, which includes rows marked Deleted until AcceptChanges.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property SecurityLevelIDColumn() As DataColumn
            Get
                Return columnSecurityLevelID
            End Get
        End Property

        Public ReadOnly Property SecurityLevelDescriptionColumn() As DataColumn
            Get
                Return columnSecurityLevelDescription
            End Get
        End Property

        Public ReadOnly Property SecurityLevelActiveColumn() As DataColumn
            Get
                Return columnSecurityLevelActive
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at that position. An index outside 0 to Count-1 throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As SecurityLevelRow
            Get
                Return CType(Me.Rows(index), SecurityLevelRow)
            End Get
        End Property

        ''' <summary>
        ''' Raised from the OnRow overrides below, after the base untyped events.
        ''' </summary>
        Public Event SecurityLevelRowChanged As SecurityLevelRowChangeEventHandler
        Public Event SecurityLevelRowChanging As SecurityLevelRowChangeEventHandler
        Public Event SecurityLevelRowDeleted As SecurityLevelRowChangeEventHandler
        Public Event SecurityLevelRowDeleting As SecurityLevelRowChangeEventHandler

        ''' <summary>
        ''' The row must have a description set, because that column disallows nulls and defaults to
        ''' DBNull; its ID is generated when it is created.
        ''' </summary>
        Public Overloads Sub AddSecurityLevelRow(ByVal row As SecurityLevelRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' In a fresh table, AddSecurityLevelRow("Admin", True) gets ID -1 and the next call gets
        ''' -2. These negative keys cannot collide with rows loaded with positive IDs. A description
        ''' longer than 50 characters throws ArgumentException.
        ''' </summary>
        Public Overloads Function AddSecurityLevelRow(ByVal securityLevelDescription As String, ByVal securityLevelActive As Boolean) As SecurityLevelRow
            ' The key is left unset here; the column's auto-increment supplies it.
            Dim rowSecurityLevelRow As SecurityLevelRow = CType(Me.NewRow, SecurityLevelRow)
            rowSecurityLevelRow("SecurityLevelDescription") = securityLevelDescription
            rowSecurityLevelRow("SecurityLevelActive") = securityLevelActive
            Me.Rows.Add(rowSecurityLevelRow)
            Return rowSecurityLevelRow
        End Function

        ''' <summary>
        ''' This is a single-column key lookup. It works for generated negative IDs too, so
        ''' FindBySecurityLevelID(-1) returns the first row added in a fresh table.
        ''' </summary>
        Public Function FindBySecurityLevelID(ByVal securityLevelID As Int32) As SecurityLevelRow
            ' Returns Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {securityLevelID}), SecurityLevelRow)
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The base Clone copies the columns, including the auto-increment settings, into a new
        ''' instance. InitVars then rebinds the column fields to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As SecurityLevelDataTable = CType(MyBase.Clone, SecurityLevelDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Columns are found by name; a missing column leaves its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnSecurityLevelID = MyBase.Columns("SecurityLevelID")
            Me.columnSecurityLevelDescription = MyBase.Columns("SecurityLevelDescription")
            Me.columnSecurityLevelActive = MyBase.Columns("SecurityLevelActive")
        End Sub

        ''' <summary>
        ''' SecurityLevelID gets no DefaultValue because AutoIncrement fills it whenever a row is
        ''' created. Description must be supplied, and Active falls back to False.
        ''' </summary>
        Public Sub InitClass()
            Me.columnSecurityLevelID = New DataColumn("SecurityLevelID", GetType(System.Int32), "", MappingType.Element)
            Me.columnSecurityLevelID.AllowDBNull = False
            Me.columnSecurityLevelID.Caption = "Security Level ID"
            ' Uniqueness is also implied by the single-column PrimaryKey set at the end of this
            ' method.
            Me.columnSecurityLevelID.Unique = True
            Me.columnSecurityLevelID.AutoIncrement = True
            ' With a seed of -1 and a step of -1, generated values run -1, -2, -3 and so on. When
            ' such a key is later replaced, the relation's cascade carries the new value into the
            ' matching detail rows.
            Me.columnSecurityLevelID.AutoIncrementSeed = -1
            Me.columnSecurityLevelID.AutoIncrementStep = -1
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("IsKey", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Description", "Security Level ID")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Length", "5")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Decimals", "0")
            Me.columnSecurityLevelID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.InternalName", "SecurityLevelID")
            Me.Columns.Add(Me.columnSecurityLevelID)
            Me.columnSecurityLevelDescription = New DataColumn("SecurityLevelDescription", GetType(System.String), "", MappingType.Element)
            ' This column defaults to DBNull but disallows it, so a description must be assigned
            ' before the row is added.
            Me.columnSecurityLevelDescription.AllowDBNull = False
            Me.columnSecurityLevelDescription.Caption = "Security Level Description"
            Me.columnSecurityLevelDescription.MaxLength = 50
            Me.columnSecurityLevelDescription.DefaultValue = Convert.DBNull
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Description", "Security Level Description")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Length", "50")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.InternalName", "SecurityLevelDescription")
            Me.Columns.Add(Me.columnSecurityLevelDescription)
            Me.columnSecurityLevelActive = New DataColumn("SecurityLevelActive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnSecurityLevelActive.AllowDBNull = False
            Me.columnSecurityLevelActive.Caption = "Security Level Active"
            ' A row added without an explicit Active value is stored as inactive.
            Me.columnSecurityLevelActive.DefaultValue = False
            Me.columnSecurityLevelActive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("IsKey", "false")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("Description", "Security Level Active")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("Length", "1")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("Decimals", "0")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSecurityLevelActive.ExtendedProperties.Add("Deklarit.InternalName", "SecurityLevelActive")
            Me.Columns.Add(Me.columnSecurityLevelActive)
            ' FindBySecurityLevelID and the parent side of the relation to SecurityLevelDetails
            ' both rest on this one-column key.
            Me.PrimaryKey = New DataColumn() {Me.columnSecurityLevelID}

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            ' These are descriptive strings only; the real structure comes from the columns and
            ' key above.
            Me.ExtendedProperties.Add("LevelName", "SecurityLevel")
            Me.ExtendedProperties.Add("Description", "SecurityLevel")
        End Sub

        Public Function NewSecurityLevelRow() As SecurityLevelRow
            Return CType(Me.NewRow, SecurityLevelRow)
        End Function

        ''' <summary>
        ''' Every row this table creates, whether through NewRow, Merge or deserialization, becomes
        ''' a SecurityLevelRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SecurityLevelRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SecurityLevelRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.SecurityLevelRowChangedEvent Is Nothing) Then
                RaiseEvent SecurityLevelRowChanged(Me, New SecurityLevelRowChangeEvent(CType(e.Row, SecurityLevelRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.SecurityLevelRowChangingEvent Is Nothing) Then
                RaiseEvent SecurityLevelRowChanging(Me, New SecurityLevelRowChangeEvent(CType(e.Row, SecurityLevelRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Unlike the detail table, this override touches no other row. Removing the related
        ''' details on a parent delete is left to the relation's constraint.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.SecurityLevelRowDeletedEvent Is Nothing) Then
                RaiseEvent SecurityLevelRowDeleted(Me, New SecurityLevelRowChangeEvent(CType(e.Row, SecurityLevelRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.SecurityLevelRowDeletingEvent Is Nothing) Then
                RaiseEvent SecurityLevelRowDeleting(Me, New SecurityLevelRowChangeEvent(CType(e.Row, SecurityLevelRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The row leaves the collection without staying in the Deleted state, so GetChanges will
        ''' not report it.
        ''' </summary>
        Public Sub RemoveSecurityLevelRow(ByVal row As SecurityLevelRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the SecurityLevel table.
    ''' </summary>
    Public Class SecurityLevelRow
        Inherits DataRow

        ''' <summary>
        ''' Cached once in the constructor for all column accessors.
        ''' </summary>
        Public tableSecurityLevel As SecurityLevelDataTable

        ''' <summary>
        ''' Me.Table is a SecurityLevelDataTable here because only that table's NewRowFromBuilder
        ''' creates this row type.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableSecurityLevel = CType(Me.Table, SecurityLevelDataTable)
        End Sub

        ''' <summary>
        ''' There is no Try here. A DBNull value makes the Int32 conversion throw
        ''' InvalidCastException, although AutoIncrement fills the ID when the row is created.
        ''' </summary>
        Public Property SecurityLevelID() As Int32
            Get
                Return CType(MyBase.Item(Me.tableSecurityLevel.SecurityLevelIDColumn), Int32)
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableSecurityLevel.SecurityLevelIDColumn) = Value
            End Set
        End Property

        Public Function IsSecurityLevelIDNull() As Boolean
            Return Me.IsNull(Me.tableSecurityLevel.SecurityLevelIDColumn)
        End Function

        ''' <summary>
        ''' Reading a DBNull value makes the String conversion throw InvalidCastException. It is
        ''' rethrown as StrongTypingException with the original exception as the inner one.
        ''' </summary>
        Public Property SecurityLevelDescription() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableSecurityLevel.SecurityLevelDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SecurityLevelDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableSecurityLevel.SecurityLevelDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsSecurityLevelDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableSecurityLevel.SecurityLevelDescriptionColumn)
        End Function

        Public Sub SetSecurityLevelDescriptionNull()
            MyBase.Item(Me.tableSecurityLevel.SecurityLevelDescriptionColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A DBNull value fails the Boolean conversion and surfaces as StrongTypingException. Rows
        ''' added without a value read as False because of the column default.
        ''' </summary>
        Public Property SecurityLevelActive() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableSecurityLevel.SecurityLevelActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SecurityLevelActive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableSecurityLevel.SecurityLevelActiveColumn) = Value
            End Set
        End Property

        Public Function IsSecurityLevelActiveNull() As Boolean
            Return Me.IsNull(Me.tableSecurityLevel.SecurityLevelActiveColumn)
        End Function

        Public Sub SetSecurityLevelActiveNull()
            MyBase.Item(Me.tableSecurityLevel.SecurityLevelActiveColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class SecurityLevelRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Set only by the constructor and also exposed through the read-only Row and Action
        ''' properties.
        ''' </summary>
        Public eventRow As SecurityLevelRow
        Public eventAction As DataRowAction

        ''' <summary>
        ''' Built by SecurityLevelDataTable's OnRow overrides with the row already cast and the
        ''' DataRowAction of the untyped event.
        ''' </summary>
        Public Sub New(ByVal row As SecurityLevelRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As SecurityLevelRow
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
    ''' Handler signature shared by the four typed events of SecurityLevelDataTable.
    ''' </summary>
    Public Delegate Sub SecurityLevelRowChangeEventHandler(ByVal sender As Object, ByVal e As SecurityLevelRowChangeEvent)

End Class
