Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the Group table that GroupDataAdapter loads and saves.
''' </summary>
<Serializable()> _
Public Class GroupDataSet
    Inherits DataSet

    ''' <summary>
    ''' Holds the same object as Tables("Group") once InitClass or InitVars has run. It becomes
    ''' Nothing after a load whose data had no Group table, and then the Group property returns
    ''' Nothing.
    ''' </summary>
    Private tableGroup As GroupDataTable

    ''' <summary>
    ''' Content visibility tells the designer to serialize the table's contents through this
    ''' property rather than replace the table object itself.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Group() As GroupDataTable
        Get
            Return tableGroup
        End Get
    End Property

    ''' <summary>
    ''' Runs InitClass exactly once, so a new set starts with an empty Group table and its extended
    ''' properties. A second InitClass call on the same instance would throw, because the extended
    ''' property keys are added rather than assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Builds the schema used for XML serialization by writing this set's current schema to memory
    ''' and parsing it back. Columns changed at run time therefore appear in the result.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewound so the schema reader starts at the first byte written.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Called when the set is read from XML. The XML is first loaded into an untyped DataSet, which
    ''' takes whatever schema the XML carries, and ReadFrom then moves that content into this typed
    ''' set.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the current table, so the incoming XML replaces the contents.
        Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ReadFrom(ds)
    End Sub

    ''' <summary>
    ''' Deserialization constructor. When the "XmlSchema" entry is present, it holds the schema
    ''' stored during serialization, and ReadFrom rebuilds the typed table from it.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With a stored schema the typed table is rebuilt from it; otherwise the default one is built.
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' ReadFrom installs a GroupDataTable before merging, so even a schema-only DataSet
            ' produces typed rows.
            ReadFrom(ds)
        Else
            Me.InitClass()
        End If
        ' Runs last so the rows load into a table whose schema already exists.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' The typed table is added empty before the Merge, so the merged rows land in it; InitVars
    ''' then binds the typed fields to the merged columns.
    ''' </summary>
    Private Sub ReadFrom(ByVal ds As DataSet)
        ' Merge matches tables by name, so the typed table must carry the name Group. Without this
        ' step, MissingSchemaAction.Add would copy the plain DataTable in, and the CType in
        ' InitVars would throw InvalidCastException.
        If (Not ds.Tables("Group") Is Nothing) Then
            Me.Tables.Add(New GroupDataTable(ds.Tables("Group")))
        End If
        ' Set-level settings are copied before Merge. The typed table kept only the settings that
        ' differed from its source set, so it now follows this set's locale, namespace and case
        ' rule.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False, incoming values overwrite current ones.
        ' MissingSchemaAction.Add creates the columns that the typed table still lacks, because
        ' the GroupDataTable(table) constructor built it with none.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Must come after Merge, because the column fields can be bound only once Merge has
        ' created the columns.
        Me.InitVars()
    End Sub

    Private Sub InitClass()
        ' DataSetName and Namespace become the root element name and the XML namespace used by
        ' WriteXml and WriteXmlSchema.
        Me.DataSetName = "GroupDataSet"
        Me.Namespace = "http://www.tempuri.org/Group"
        ' The field and the Tables entry are the same object, and InitVars relies on finding it
        ' again under the name Group.
        Me.tableGroup = New GroupDataTable()
        Me.Tables.Add(Me.tableGroup)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "GroupDataAdapter")
        ' These entries are name/value metadata that WriteXmlSchema writes into the schema;
        ' DataSet itself does not act on them.
        Me.ExtendedProperties.Add("DataSetName", "GroupDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IGroupDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "Group")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' InitVars points the clone's typed fields at its own table, not at this instance's.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        ' The base clone produces a new GroupDataSet with copies of the table schemas but no rows.
        Dim cln As GroupDataSet = CType(MyBase.Clone, GroupDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Called by ReadFrom and Clone after the table collection has been rebuilt. It rebinds this
    ''' set's field and then the table's column fields.
    ''' </summary>
    Friend Sub InitVars()
        ' Nothing when the set holds no Group table.
        Me.tableGroup = CType(MyBase.Tables("Group"), GroupDataTable)
        If (Not Me.tableGroup Is Nothing) Then
            Me.tableGroup.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps the designer from writing the Tables collection into generated code;
    ''' InitClass recreates the tables at run time instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same for Relations; this set defines none.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The designer pairs this method with the Group property by its ShouldSerialize name.
    ''' Returning False keeps the property's content out of generated code.
    ''' </summary>
    Private Function ShouldSerializeGroup() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed Group table: ID (key, auto-numbered by the database), name and active flag.
    ''' </summary>
    <Serializable()> _
    Public Class GroupDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' InitClass sets these fields for a new table, and InitVars sets them for a table built
        ''' from a schema or a clone. The GroupRow accessors read through them.
        ''' </summary>
        Private columnGroupID As DataColumn
        Private columnGroupName As DataColumn
        Private columnGroupActive As DataColumn

        ''' <summary>
        ''' Builds the full three-column schema. The set's InitClass and this table's CreateInstance
        ''' both use it.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Group")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows from serialized data, and InitVars then
        ''' reattaches the fields by column name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge. The
        ''' table must belong to a DataSet, whose settings are compared.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Example: if the source set is case-insensitive and the source table is
            ' case-sensitive, CaseSensitive is set here and stays True after the table joins this
            ' set. Equal values are left unset, so the table follows its new set.
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name, so two separate CultureInfo objects for the
            ' same culture count as equal.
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
        ''' Same as Rows.Count, so rows marked Deleted but not yet accepted are included.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property GroupIDColumn() As DataColumn
            Get
                Return columnGroupID
            End Get
        End Property

        Public ReadOnly Property GroupNameColumn() As DataColumn
            Get
                Return columnGroupName
            End Get
        End Property

        Public ReadOnly Property GroupActiveColumn() As DataColumn
            Get
                Return columnGroupActive
            End Get
        End Property

        ''' <summary>
        ''' Throws for any index outside 0 to Count minus 1. The cast succeeds because
        ''' NewRowFromBuilder makes every row of this table a GroupRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As GroupRow
            Get
                Return CType(Me.Rows(index), GroupRow)
            End Get
        End Property

        Public Event GroupRowChanged As GroupRowChangeEventHandler
        Public Event GroupRowChanging As GroupRowChangeEventHandler
        Public Event GroupRowDeleted As GroupRowChangeEventHandler
        Public Event GroupRowDeleting As GroupRowChangeEventHandler

        ''' <summary>
        ''' The row must come from NewGroupRow on this table and must not already be attached;
        ''' Rows.Add rejects any other row. GroupName and GroupActive default to DBNull and disallow
        ''' it, so set both before adding.
        ''' </summary>
        Public Overloads Sub AddGroupRow(ByVal row As GroupRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' A GroupName longer than 100 characters is rejected on assignment because of MaxLength.
        ''' Example: two calls on a fresh table give rows with GroupID -1 and then -2.
        ''' </summary>
        Public Overloads Function AddGroupRow(ByVal groupName As String, ByVal groupActive As Boolean) As GroupRow
            ' The key is left unset; the column's auto-increment supplies it.
            Dim rowGroupRow As GroupRow = CType(Me.NewRow, GroupRow)
            rowGroupRow("GroupName") = groupName
            rowGroupRow("GroupActive") = groupActive
            Me.Rows.Add(rowGroupRow)
            Return rowGroupRow
        End Function

        ''' <summary>
        ''' The one-element key array matches the single-column primary key.
        ''' </summary>
        Public Function FindByGroupID(ByVal groupID As Integer) As GroupRow
            ' Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {groupID}), GroupRow)
        End Function

        ''' <summary>
        ''' Yields DataRow references, each of them a GroupRow, so a For Each loop may declare
        ''' GroupRow as its loop variable.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The base Clone copies the columns into a new instance without rows. InitVars then points
        ''' the copy's fields at its own columns, not at this table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As GroupDataTable = CType(MyBase.Clone, GroupDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Supplies the GroupDataTable instance that the base Clone and copy operations start from.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New GroupDataTable()
        End Function

        Friend Sub InitVars()
            ' Columns are found by name; these strings must match those in InitClass.
            Me.columnGroupID = MyBase.Columns("GroupID")
            Me.columnGroupName = MyBase.Columns("GroupName")
            Me.columnGroupActive = MyBase.Columns("GroupActive")
        End Sub

        ''' <summary>
        ''' Columns are added in the order GroupID, GroupName, GroupActive. That order is also their
        ''' ordinal position in rows and their element order in written XML.
        ''' </summary>
        Public Sub InitClass()
            Me.columnGroupID = New DataColumn("GroupID", GetType(System.Int32), "", MappingType.Element)
            Me.columnGroupID.Caption = "Group ID"
            Me.columnGroupID.AllowDBNull = False
            ' Unique, together with the primary key set at the end, allows only one row per
            ' GroupID.
            Me.columnGroupID.Unique = True
            Me.columnGroupID.AutoIncrement = True
            ' New rows count down from -1 until the database hands out the real key.
            Me.columnGroupID.AutoIncrementSeed = -1
            ' With seed -1 and step -1, the first three rows created locally get -1, -2 and -3 in
            ' turn.
            Me.columnGroupID.AutoIncrementStep = -1
            Me.Columns.Add(Me.columnGroupID)
            Me.columnGroupName = New DataColumn("GroupName", GetType(System.String), "", MappingType.Element)
            Me.columnGroupName.Caption = "Group Name"
            Me.columnGroupName.AllowDBNull = False
            Me.columnGroupName.MaxLength = 100
            ' A new row has no name until one is assigned. While constraints are enforced, a row
            ' added before then is rejected because AllowDBNull is False.
            Me.columnGroupName.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnGroupName)
            Me.columnGroupActive = New DataColumn("GroupActive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnGroupActive.Caption = "Group Active"
            Me.columnGroupActive.AllowDBNull = False
            Me.columnGroupActive.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnGroupActive)
            ' FindByGroupID needs this primary key.
            Me.PrimaryKey = New DataColumn() {Me.columnGroupID}
        End Sub

        ''' <summary>
        ''' Returns a detached GroupRow whose GroupID already holds the next auto-increment value.
        ''' </summary>
        Public Function NewGroupRow() As GroupRow
            Return CType(Me.NewRow, GroupRow)
        End Function

        ''' <summary>
        ''' NewRow calls this, so every row this table creates is a GroupRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New GroupRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(GroupRow)
        End Function

        ' The base handler runs first; each typed event is raised only when it has subscribers.
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' GroupRowChangedEvent is the backing delegate field that VB generates for the
            ' GroupRowChanged event.
            If (Not Me.GroupRowChangedEvent Is Nothing) Then
                RaiseEvent GroupRowChanged(Me, New GroupRowChangeEvent(CType(e.Row, GroupRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.GroupRowChangingEvent Is Nothing) Then
                ' Changing and Deleting fire before the change is applied, so an exception thrown
                ' by a handler stops the change.
                RaiseEvent GroupRowChanging(Me, New GroupRowChangeEvent(CType(e.Row, GroupRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.GroupRowDeletedEvent Is Nothing) Then
                RaiseEvent GroupRowDeleted(Me, New GroupRowChangeEvent(CType(e.Row, GroupRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.GroupRowDeletingEvent Is Nothing) Then
                RaiseEvent GroupRowDeleting(Me, New GroupRowChangeEvent(CType(e.Row, GroupRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once instead of marking it Deleted, so a later save does
        ''' not see it as a deletion.
        ''' </summary>
        Public Sub RemoveGroupRow(ByVal row As GroupRow)
            Me.Rows.Remove(row)
        End Sub
    End Class


    ''' <summary>
    ''' Typed row giving strongly typed access to the Group columns.
    ''' </summary>
    Public Class GroupRow
        Inherits DataRow

        ''' <summary>
        ''' Captured once from the owning table at construction. The accessors look up their column
        ''' objects through it.
        ''' </summary>
        Private tableGroup As GroupDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableGroup = CType(Me.Table, GroupDataTable)
        End Sub

        ''' <summary>
        ''' The getter casts with CType, so a DBNull key throws InvalidCastException; check
        ''' IsGroupIDNull first if the key may be missing.
        ''' </summary>
        Public Property GroupID() As Integer
            Get
                Return CType(MyBase.Item(Me.tableGroup.GroupIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableGroup.GroupIDColumn) = Value
            End Set
        End Property

        Public Function IsGroupIDNull() As Boolean
            Return Me.IsNull(Me.tableGroup.GroupIDColumn)
        End Function

        ''' <summary>
        ''' Assigned strings are checked against the 100-character MaxLength of the column.
        ''' </summary>
        Public Property GroupName() As String
            Get
                Return CType(MyBase.Item(Me.tableGroup.GroupNameColumn), String)
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableGroup.GroupNameColumn) = Value
            End Set
        End Property

        Public Function IsGroupNameNull() As Boolean
            Return Me.IsNull(Me.tableGroup.GroupNameColumn)
        End Function

        Public Property GroupActive() As Boolean
            Get
                Return CType(MyBase.Item(Me.tableGroup.GroupActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableGroup.GroupActiveColumn) = Value
            End Set
        End Property

        Public Function IsGroupActiveNull() As Boolean
            Return Me.IsNull(Me.tableGroup.GroupActiveColumn)
        End Function

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class GroupRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Set only by the constructor and exposed only through the read-only properties.
        ''' </summary>
        Private eventRow As GroupRow
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As GroupRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As GroupRow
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
    ''' Signature shared by all four typed row events of GroupDataTable.
    ''' </summary>
    Public Delegate Sub GroupRowChangeEventHandler(ByVal sender As Object, ByVal e As GroupRowChangeEvent)

End Class
