' A typed, in-memory container for one table of employee records, built on ADO.NET's DataSet. The
' outer class owns a single EmployeeDataTable, which defines ten typed columns. That table creates
' EmployeeRow objects whose properties read and write those columns, and it re-raises row changes
' as EmployeeRowChangeEvent through EmployeeRowChangeEventHandler. Both the set and the table
' cache references: tableEmployee on the set and the column fields on the table. InitVars rebuilds
' those references by name after every path that builds the schema without InitClass, namely XML
' deserialization, binary deserialization and cloning. ADO.NET acts only on column settings such
' as data type, MaxLength and DefaultValue; the many extended properties are string metadata that
' it stores.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Marked Serializable so binary serialization can use the (SerializationInfo, StreamingContext)
''' constructor below. Every construction path must leave the tableEmployee field pointing at the
''' Employee table in Tables.
''' </summary>
<Serializable()> _
Public Class EmployeeViewDataSet
    Inherits DataSet

#Region " Private data "

    '''<summary>Backing field for the EmployeeViewDataSet.Employee property</summary>
    Private tableEmployee As EmployeeDataTable

#End Region

#Region " Public property - EmployeeViewDataSet.Employee "

    ''' <summary>
    ''' Content visibility asks design-time code serialization to persist the table's contents
    ''' rather than assign the property, which has no setter.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Employee() As EmployeeDataTable
        Get
            ' Returns the cached field rather than looking the table up. It is Nothing after
            ' deserialization when the incoming data has no Employee table. It also keeps
            ' referring to the old table if that table is removed from Tables without a later call
            ' to InitVars.
            Return tableEmployee
        End Get
    End Property

#End Region

    ''' <summary>Constructor</summary>
    Public Sub New()
        MyBase.New()
        ' InitClass must run only once per instance, because a second call would add a second
        ' table named Employee and repeat extended property keys, and both of those throw.
        InitClass()
    End Sub

#Region " XML Serialization/Deserialization "

    ''' <summary>Used by the framework whenever the EmployeeViewDataSet is serialized</summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' Round-trips the schema through memory: WriteXmlSchema emits this set's XSD, and
        ' XmlSchema.Read parses it back into an object the XML serializer can embed.
        Dim stream As New System.IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinds the stream before reading, because writing leaves the position at the end and
        ' the reader would otherwise find nothing to parse.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>Used by the framework whenever the EmployeeViewDataSet is deserialized</summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops all existing tables and data, so the incoming XML replaces prior content
        ' instead of merging into it. Until InitVars runs at the end, tableEmployee still points
        ' at the discarded table.
        Me.Reset()
        ' Reads into an untyped DataSet first, so the document's own schema or inference decides
        ' the columns before the typed table is attached.
        Dim ds As New DataSet
        ds.ReadXml(reader)
        ' Adds the typed shell before Merge because Merge matches tables by name. Rows then land
        ' in an EmployeeDataTable rather than a plain DataTable that Merge would create. The shell
        ' starts with no columns, and Merge supplies them.
        If ds.Tables("Employee") IsNot Nothing Then
            Me.Tables.Add(New EmployeeDataTable(ds.Tables("Employee")))
        End If
        ' Copies set-level settings from the parsed document, so the result reflects the incoming
        ' XML rather than the defaults that InitClass would set.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False, incoming values overwrite existing ones.
        ' MissingSchemaAction.Add brings in the Employee columns, and it brings in any other
        ' tables as plain DataTables.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Rebinds tableEmployee and the new table's column fields. Without this step, the Employee
        ' property would refer to the table discarded by Reset, and every EmployeeRow accessor
        ' would find its column fields set to Nothing.
        Me.InitVars()
    End Sub

#End Region

    'Constructor handling deserialization
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The payload carries the schema as an XSD string under the XmlSchema key. This
        ' constructor uses the parameterless DataSet base, so no table exists until one of the two
        ' branches below builds it.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' When a schema is present, the layout comes from the payload, using the same
        ' wrap-then-merge sequence as ReadXmlSerializable. Only a schema is read here, so Merge
        ' adds columns but no rows.
        If strSchema Is Nothing = False Then
            Dim ds As New DataSet
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If ds.Tables("Employee") Is Nothing = False Then
                Me.Tables.Add(New EmployeeDataTable(ds.Tables("Employee")))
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
            ' With no schema in the payload, the constructor falls back to the built-in layout
            ' from InitClass.
            InitClass()
        End If
        ' Restores the row data from the payload into the tables prepared by whichever branch ran
        ' above.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the default layout: it names the set, creates the Employee table (whose own
    ''' constructor defines the columns) and records the set's metadata.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "EmployeeViewDataSet"
        Me.Namespace = "http://www.tempuri.org/EmployeeView"

        ' Stores the table in the field before adding it, so the Employee property is valid at
        ' once. This path needs no InitVars, because the table's constructor already set its
        ' column fields.
        Me.tableEmployee = New EmployeeDataTable
        Me.Tables.Add(Me.tableEmployee)

#Region " Set extended properties "
        ' ExtendedProperties is a Hashtable-based collection, so Add throws on a repeated key.
        ' These string entries are stored and written into the XML schema, but ADO.NET never acts
        ' on them.
        Me.ExtendedProperties.Add("DataAdapterName", "EmployeeViewDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2025")
        Me.ExtendedProperties.Add("DataSetName", "EmployeeViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IEmployeeViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "EmployeeView")
        Me.ExtendedProperties.Add("ObjectDescription", "EmployeeView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "Employee")
#End Region

    End Sub

    ''' <summary>Clones this EmployeeViewDataSet instance <seealso cref="DataSet.Clone"/></summary>
    ''' <returns>A cloned EmployeeViewDataSet</returns>
    Public Overrides Function Clone() As DataSet
        ' The base clone copies the schema but not the rows into a new instance of this same type,
        ' so the cast holds. InitVars then points the clone's tableEmployee at the clone's own
        ' Employee table.
        Dim cln As EmployeeViewDataSet = CType(MyBase.Clone, EmployeeViewDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Shared by ReadXmlSerializable, the deserialization constructor and Clone. It finds the table
    ''' by the name Employee, so renaming the table in InitClass would break this binding.
    ''' </summary>
    Friend Sub InitVars()
        ' Tables.Item returns Nothing when no table has that name. The implicit narrowing from
        ' DataTable compiles only because Option Strict is Off, and it throws InvalidCastException
        ' if the table found is a plain DataTable.
        Me.tableEmployee = Me.Tables.Item("Employee")
        ' Skips column rebinding when no Employee table exists, which leaves the Employee property
        ' as Nothing.
        If Me.tableEmployee IsNot Nothing Then
            Me.tableEmployee.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps design-time serialization from writing out the Tables collection,
    ''' since the constructors recreate the table themselves.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same reasoning for Relations; InitClass defines none.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeEmployee() As Boolean
        Return False
    End Function

    ''' <summary>Represents the strongly named EmployeeDataTable class</summary>
    <Serializable()> _
    Public Class EmployeeDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

#Region " Column variables "
        ''' <summary>
        ''' Cached column references used by the accessor properties and by every EmployeeRow.
        ''' InitClass sets them when it creates the columns, and InitVars sets them when the columns
        ''' already exist.
        ''' </summary>
        Private columnEmployeeID As DataColumn
        Private columnEmployeeFirstName As DataColumn
        Private columnEmployeeLastName As DataColumn
        Private columnEmployeePhone As DataColumn
        Private columnEmployeePositionID As DataColumn
        Private columnEmployeePosition As DataColumn
        Private columnEmployeeNote As DataColumn
        Private columnEmployeeInactive As DataColumn
        Private columnEmployeeDomainUser As DataColumn
        Private columnEmployeeMaster As DataColumn
#End Region

        ''' <summary>Constructor</summary>
        Friend Sub New()
            ' The table is always named Employee here, which is the name the set's InitVars and
            ' the XML paths look up.
            MyBase.New("Employee")
            Me.InitClass()
        End Sub

        ''' <summary>Constructor</summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The base restores columns and rows from the payload, and InitVars then binds the
            ' column fields to those columns by name.
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>Constructor</summary>
        Friend Sub New(ByVal table As DataTable)
            ' Copies only table-level settings, not columns or rows; the caller adds this shell to
            ' a set and merges the source into it to fill it. The source must belong to a DataSet,
            ' because each comparison reads table.DataSet.
            MyBase.New(table.TableName)
            ' Settings equal to the source set's values are left unset, so the table keeps
            ' inheriting them from whichever set it joins. Only explicit overrides are carried
            ' over.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Compares locales by their names, for example en-US against fr-FR, rather than by
            ' object reference.
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

#Region " Column accessor properties "

        Public ReadOnly Property Count() As Integer
            Get
                ' Same value as Rows.Count, exposed directly on the typed table.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>Gets the EmployeeView_Employee_EmployeeIDColumn column.</summary>
        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return Me.columnEmployeeID
            End Get
        End Property

        ''' <summary>Gets the EmployeeView_Employee_EmployeeFirstNameColumn column.</summary>
        Public ReadOnly Property EmployeeFirstNameColumn() As DataColumn
            Get
                Return Me.columnEmployeeFirstName
            End Get
        End Property

        ''' <summary>Gets the EmployeeView_Employee_EmployeeLastNameColumn column.</summary>
        Public ReadOnly Property EmployeeLastNameColumn() As DataColumn
            Get
                Return Me.columnEmployeeLastName
            End Get
        End Property

        ''' <summary>Gets the EmployeeView_Employee_EmployeePhoneColumn column.</summary>
        Public ReadOnly Property EmployeePhoneColumn() As DataColumn
            Get
                Return Me.columnEmployeePhone
            End Get
        End Property

        ''' <summary>Gets the EmployeeView_Employee_EmployeePositionIDColumn column.</summary>
        Public ReadOnly Property EmployeePositionIDColumn() As DataColumn
            Get
                Return Me.columnEmployeePositionID
            End Get
        End Property

        ''' <summary>Gets the EmployeeView_Employee_EmployeePositionColumn column.</summary>
        Public ReadOnly Property EmployeePositionColumn() As DataColumn
            Get
                Return Me.columnEmployeePosition
            End Get
        End Property

        ''' <summary>Gets the EmployeeView_Employee_EmployeeNoteColumn column.</summary>
        Public ReadOnly Property EmployeeNoteColumn() As DataColumn
            Get
                Return Me.columnEmployeeNote
            End Get
        End Property

        ''' <summary>Gets the EmployeeView_Employee_EmployeeInactiveColumn column.</summary>
        Public ReadOnly Property EmployeeInactiveColumn() As DataColumn
            Get
                Return Me.columnEmployeeInactive
            End Get
        End Property

        ''' <summary>Gets the EmployeeView_Employee_EmployeeDomainUserColumn column.</summary>
        Public ReadOnly Property EmployeeDomainUserColumn() As DataColumn
            Get
                Return Me.columnEmployeeDomainUser
            End Get
        End Property

        ''' <summary>Gets the EmployeeView_Employee_EmployeeMasterColumn column.</summary>
        Public ReadOnly Property EmployeeMasterColumn() As DataColumn
            Get
                Return Me.columnEmployeeMaster
            End Get
        End Property

#End Region

        ''' <summary>EmployeeRow accessor property</summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As EmployeeRow
            Get
                ' The cast holds because NewRowFromBuilder makes every row an EmployeeRow. An
                ' index outside 0 to Count - 1 throws from the Rows collection.
                Return CType(Me.Rows(index), EmployeeRow)
            End Get
        End Property

        ''' <summary>Event raised when a EmployeeRow is changed</summary>
        Public Event EmployeeRowChanged As EmployeeRowChangeEventHandler

        ''' <summary>Event raised when a EmployeeRow is changing</summary>
        Public Event EmployeeRowChanging As EmployeeRowChangeEventHandler

        ''' <summary>Event raised when a EmployeeRow is deleted</summary>
        Public Event EmployeeRowDeleted As EmployeeRowChangeEventHandler

        ''' <summary>Event raised when a EmployeeRow is deleting</summary>
        Public Event EmployeeRowDeleting As EmployeeRowChangeEventHandler

        ''' <summary>
        ''' Adds a row made by NewEmployeeRow or NewRow. Rows.Add rejects a row that already belongs
        ''' to a table.
        ''' </summary>
        Public Overloads Sub AddEmployeeRow(ByVal row As EmployeeRow)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddEmployeeRow(ByVal employeeID As Integer, _
                ByVal employeeFirstName As String, _
                ByVal employeeLastName As String, _
                ByVal employeePhone As String, _
                ByVal employeePositionID As Integer, _
                ByVal employeePosition As String, _
                ByVal employeeNote As String, _
                ByVal employeeInactive As Boolean, _
                ByVal employeeDomainUser As String, _
                ByVal employeeMaster As Boolean) As EmployeeRow
            ' NewRow returns a detached EmployeeRow whose every column holds DBNull, from the
            ' defaults set in InitClass.
            Dim rowResult As EmployeeRow = CType(Me.NewRow, EmployeeRow)
            ' ItemArray is positional, so this array must follow the column order in InitClass:
            ' ID, first name, last name, phone, position ID, position, note, inactive, domain
            ' user, master. A value that breaks a column limit throws here, before the row is
            ' added; for example, a 16-character phone exceeds that column's MaxLength of 15.
            rowResult.ItemArray = New Object() {employeeID, employeeFirstName, employeeLastName, employeePhone, employeePositionID, employeePosition, employeeNote, employeeInactive, employeeDomainUser, employeeMaster}
            ' Adding the row raises the changing and changed events with action Add, through the
            ' overrides below.
            Me.Rows.Add(rowResult)
            Return rowResult
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Yields the same EmployeeRow objects that Item returns, typed as Object.
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>Clones this instance</summary>
        ''' <returns>A cloned EmployeeDataTable instance</returns>
        Public Overrides Function Clone() As DataTable
            ' The base clone copies the columns but no rows. InitVars binds the clone's column
            ' fields to its own columns, so the clone's accessors never reach back into this
            ' table.
            Dim cln As EmployeeDataTable = CType(MyBase.Clone, EmployeeDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks up each column by name. Columns.Item returns Nothing for a missing name, and the
        ''' matching row property then fails when it indexes with that Nothing column.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnEmployeeID = Me.Columns.Item("EmployeeID")
            Me.columnEmployeeFirstName = Me.Columns.Item("EmployeeFirstName")
            Me.columnEmployeeLastName = Me.Columns.Item("EmployeeLastName")
            Me.columnEmployeePhone = Me.Columns.Item("EmployeePhone")
            Me.columnEmployeePositionID = Me.Columns.Item("EmployeePositionID")
            Me.columnEmployeePosition = Me.Columns.Item("EmployeePosition")
            Me.columnEmployeeNote = Me.Columns.Item("EmployeeNote")
            Me.columnEmployeeInactive = Me.Columns.Item("EmployeeInactive")
            Me.columnEmployeeDomainUser = Me.Columns.Item("EmployeeDomainUser")
            Me.columnEmployeeMaster = Me.Columns.Item("EmployeeMaster")
        End Sub

        ''' <summary>
        ''' Creates the ten columns in a fixed order that the ItemArray in AddEmployeeRow depends
        ''' on. An empty expression makes each column a stored value rather than a computed one.
        ''' MappingType.Element writes each value as a child element in XML. A second call would
        ''' throw DuplicateNameException, because the column names would already exist.
        ''' </summary>
        Public Sub InitClass()
            ' An Int32 column defaulting to DBNull, so a new row has no ID until one is assigned,
            ' and the EmployeeID getter throws until then.
            Me.columnEmployeeID = New DataColumn("EmployeeID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnEmployeeID.Caption = "Employee ID"
            Me.columnEmployeeID.DefaultValue = CType(Convert.DBNull, Object)
            ' These entries are metadata only, and ADO.NET does not enforce ReadOnly,
            ' AllowDBNulls, Length or AutoNumber from them. Because none of the matching
            ' DataColumn properties is set, the column stays writable, accepts DBNull and does not
            ' auto-increment.
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeeID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnEmployeeID.ExtendedProperties.Add("Description", "Employee ID")
            Me.columnEmployeeID.ExtendedProperties.Add("Length", "5")
            Me.columnEmployeeID.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnEmployeeID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeID")
            Me.Columns.Add(Me.columnEmployeeID)
            Me.columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnEmployeeFirstName.Caption = "Employee First Name"
            ' MaxLength is the only length rule the table enforces. Assigning a 51-character first
            ' name throws ArgumentException, while the Length entry below is only recorded.
            Me.columnEmployeeFirstName.MaxLength = 50
            Me.columnEmployeeFirstName.DefaultValue = CType(Convert.DBNull, Object)
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Description", "Employee First Name")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeFirstName")
            Me.Columns.Add(Me.columnEmployeeFirstName)
            Me.columnEmployeeLastName = New DataColumn("EmployeeLastName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnEmployeeLastName.Caption = "Employee Last Name"
            Me.columnEmployeeLastName.MaxLength = 50
            Me.columnEmployeeLastName.DefaultValue = CType(Convert.DBNull, Object)
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Description", "Employee Last Name")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnEmployeeLastName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeLastName")
            Me.Columns.Add(Me.columnEmployeeLastName)
            Me.columnEmployeePhone = New DataColumn("EmployeePhone", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnEmployeePhone.Caption = "Employee Phone"
            ' Enforced limit of 15 characters, the same as this column's Length entry.
            Me.columnEmployeePhone.MaxLength = 15
            Me.columnEmployeePhone.DefaultValue = CType(Convert.DBNull, Object)
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeePhone.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeePhone.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeePhone.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeePhone.ExtendedProperties.Add("Description", "Employee Phone")
            Me.columnEmployeePhone.ExtendedProperties.Add("Length", "15")
            Me.columnEmployeePhone.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeePhone.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeePhone.ExtendedProperties.Add("DomainType", "TeleNoType")
            Me.columnEmployeePhone.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeePhone.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.InternalName", "EmployeePhone")
            Me.Columns.Add(Me.columnEmployeePhone)
            Me.columnEmployeePositionID = New DataColumn("EmployeePositionID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnEmployeePositionID.Caption = "Employee Position ID"
            Me.columnEmployeePositionID.DefaultValue = CType(Convert.DBNull, Object)
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeePositionID.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Description", "Employee Position ID")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Length", "5")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeePositionID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnEmployeePositionID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.InternalName", "EmployeePositionID")
            Me.Columns.Add(Me.columnEmployeePositionID)
            Me.columnEmployeePosition = New DataColumn("EmployeePosition", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnEmployeePosition.Caption = "Employee Position"
            Me.columnEmployeePosition.MaxLength = 50
            Me.columnEmployeePosition.DefaultValue = CType(Convert.DBNull, Object)
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeePosition.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeePosition.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeePosition.ExtendedProperties.Add("Description", "Employee Position")
            Me.columnEmployeePosition.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeePosition.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeePosition.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnEmployeePosition.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.InternalName", "EmployeePosition")
            Me.Columns.Add(Me.columnEmployeePosition)
            ' This column sets no MaxLength, so the table accepts notes of any length; its Length
            ' entry of 500 is stored metadata only.
            Me.columnEmployeeNote = New DataColumn("EmployeeNote", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnEmployeeNote.Caption = "Employee Note"
            Me.columnEmployeeNote.DefaultValue = CType(Convert.DBNull, Object)
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeeNote.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeNote.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeNote.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeNote.ExtendedProperties.Add("Description", "Employee Note")
            Me.columnEmployeeNote.ExtendedProperties.Add("Length", "500")
            Me.columnEmployeeNote.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeNote.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeeNote.ExtendedProperties.Add("DomainType", "NoteType")
            Me.columnEmployeeNote.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeNote.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeNote")
            Me.Columns.Add(Me.columnEmployeeNote)
            ' A Boolean column defaulting to DBNull, so a new row is neither True nor False until
            ' the flag is set, and the getter throws while it is unset.
            Me.columnEmployeeInactive = New DataColumn("EmployeeInactive", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnEmployeeInactive.Caption = "Employee Inactive"
            Me.columnEmployeeInactive.DefaultValue = CType(Convert.DBNull, Object)
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeeInactive.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeInactive.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Description", "Employee Inactive")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Length", "1")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeInactive.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeeInactive.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnEmployeeInactive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeInactive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeInactive")
            Me.Columns.Add(Me.columnEmployeeInactive)
            Me.columnEmployeeDomainUser = New DataColumn("EmployeeDomainUser", GetType(System.String), "", System.Data.MappingType.Element)
            ' The caption differs from the column name. Captions are display text and do not
            ' affect lookups by name, which use EmployeeDomainUser.
            Me.columnEmployeeDomainUser.Caption = "Employee User Name"
            Me.columnEmployeeDomainUser.MaxLength = 50
            Me.columnEmployeeDomainUser.DefaultValue = CType(Convert.DBNull, Object)
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Description", "Employee User Name")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeDomainUser")
            Me.Columns.Add(Me.columnEmployeeDomainUser)
            Me.columnEmployeeMaster = New DataColumn("EmployeeMaster", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnEmployeeMaster.Caption = "Employee Pa"
            Me.columnEmployeeMaster.DefaultValue = CType(Convert.DBNull, Object)
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeeMaster.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeMaster.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeMaster.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Description", "Employee Pa")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Length", "1")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeMaster.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeeMaster.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnEmployeeMaster.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnEmployeeMaster.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeMaster")
            Me.Columns.Add(Me.columnEmployeeMaster)
            ' Table-level metadata; as with the column entries, ADO.NET only stores these values.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "Employee")
        End Sub

        Public Function NewEmployeeRow() As EmployeeRow
            ' Returns a detached row with every column set to DBNull. The row joins the table only
            ' through AddEmployeeRow or Rows.Add.
            Dim newRow As EmployeeRow = CType(Me.NewRow, EmployeeRow)
            Return newRow
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row object this table creates passes through here, including rows made by
            ' NewRow and rows loaded by Merge or deserialization. That is why the EmployeeRow
            ' casts elsewhere hold.
            Return New EmployeeRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            ' Tells the base class which row type to use when it creates arrays of rows.
            Return GetType(EmployeeRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' Calls the base first, so handlers of the generic RowChanged event run before the
            ' typed EmployeeRowChanged event. RaiseEvent does nothing when no handler is attached.
            MyBase.OnRowChanged(e)
            RaiseEvent EmployeeRowChanged(Me, New EmployeeRowChangeEvent(CType(e.Row, EmployeeRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Same order as OnRowChanged, for the event raised before a change is applied.
            MyBase.OnRowChanging(e)
            RaiseEvent EmployeeRowChanging(Me, New EmployeeRowChangeEvent(CType(e.Row, EmployeeRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            ' Handlers receive a row already marked Deleted. Reading its current values through
            ' the typed properties throws, because a deleted row has no current version.
            MyBase.OnRowDeleted(e)
            RaiseEvent EmployeeRowDeleted(Me, New EmployeeRowChangeEvent(CType(e.Row, EmployeeRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            ' Raised while the row is still readable, so handlers needing its values should read
            ' them here rather than in EmployeeRowDeleted.
            RaiseEvent EmployeeRowDeleting(Me, New EmployeeRowChangeEvent(CType(e.Row, EmployeeRow), e.Action))
        End Sub

        Public Sub RemoveEmployeeRow(ByVal row As EmployeeRow)
            ' Removes the row outright instead of marking it Deleted, so no pending delete remains
            ' for a later update. Calling the row's Delete method keeps one.
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>Represents strongly named DataRow class.</summary>
    Public Class EmployeeRow
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cached once so that each property can reach the table's column fields.
        ''' </summary>
        Private tableEmployee As EmployeeDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Me.Table comes from the builder. The cast assumes an EmployeeDataTable built the
            ' row, which holds for rows made by its NewRowFromBuilder.
            Me.tableEmployee = CType(Me.Table, EmployeeDataTable)
        End Sub

        Public Property EmployeeID() As Integer
            Get
                Try
                    ' DBNull cannot convert to Int32, so the InvalidCastException is rethrown as
                    ' StrongTypingException naming the column. Callers should check
                    ' IsEmployeeIDNull first, since a new, unassigned row is in this state.
                    Return CType(Me(Me.tableEmployee.EmployeeIDColumn), System.Int32)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeID because it is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Writes through the DataRow indexer, which raises the table's change events when
                ' the row is attached.
                Me(Me.tableEmployee.EmployeeIDColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeIDNull() As Boolean
            ' The only way to detect the unset state without catching the exception from the
            ' getter.
            Return Me.IsNull(Me.tableEmployee.EmployeeIDColumn)
        End Function

        Public Sub SetEmployeeIDNull()
            ' Assigning DBNull succeeds because the column keeps AllowDBNull at its default of
            ' True.
            Me(Me.tableEmployee.EmployeeIDColumn) = System.Convert.DBNull
        End Sub

        Public Property EmployeeFirstName() As String
            Get
                Try
                    ' Visual Basic's conversion of DBNull to String also throws
                    ' InvalidCastException, so an unset first name surfaces as
                    ' StrongTypingException rather than as an empty string.
                    Return CType(Me(Me.tableEmployee.EmployeeFirstNameColumn), System.String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value longer than 50 characters is rejected by the column's MaxLength.
                Me(Me.tableEmployee.EmployeeFirstNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeFirstNameColumn)
        End Function

        Public Sub SetEmployeeFirstNameNull()
            Me(Me.tableEmployee.EmployeeFirstNameColumn) = System.Convert.DBNull
        End Sub

        Public Property EmployeeLastName() As String
            Get
                Try
                    Return CType(Me(Me.tableEmployee.EmployeeLastNameColumn), System.String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableEmployee.EmployeeLastNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeLastNameNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeLastNameColumn)
        End Function

        Public Sub SetEmployeeLastNameNull()
            Me(Me.tableEmployee.EmployeeLastNameColumn) = System.Convert.DBNull
        End Sub

        Public Property EmployeePhone() As String
            Get
                Try
                    Return CType(Me(Me.tableEmployee.EmployeePhoneColumn), System.String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeePhone because it is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value longer than 15 characters is rejected by the column's MaxLength.
                Me(Me.tableEmployee.EmployeePhoneColumn) = Value
            End Set
        End Property

        Public Function IsEmployeePhoneNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeePhoneColumn)
        End Function

        Public Sub SetEmployeePhoneNull()
            Me(Me.tableEmployee.EmployeePhoneColumn) = System.Convert.DBNull
        End Sub

        Public Property EmployeePositionID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableEmployee.EmployeePositionIDColumn), System.Int32)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeePositionID because it is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableEmployee.EmployeePositionIDColumn) = Value
            End Set
        End Property

        Public Function IsEmployeePositionIDNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeePositionIDColumn)
        End Function

        Public Sub SetEmployeePositionIDNull()
            Me(Me.tableEmployee.EmployeePositionIDColumn) = System.Convert.DBNull
        End Sub

        Public Property EmployeePosition() As String
            Get
                Try
                    Return CType(Me(Me.tableEmployee.EmployeePositionColumn), System.String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeePosition because it is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableEmployee.EmployeePositionColumn) = Value
            End Set
        End Property

        Public Function IsEmployeePositionNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeePositionColumn)
        End Function

        Public Sub SetEmployeePositionNull()
            Me(Me.tableEmployee.EmployeePositionColumn) = System.Convert.DBNull
        End Sub

        Public Property EmployeeNote() As String
            Get
                Try
                    Return CType(Me(Me.tableEmployee.EmployeeNoteColumn), System.String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeNote because it is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                ' No MaxLength is set on this column, so a note of any length is accepted here.
                Me(Me.tableEmployee.EmployeeNoteColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeNoteNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeNoteColumn)
        End Function

        Public Sub SetEmployeeNoteNull()
            Me(Me.tableEmployee.EmployeeNoteColumn) = System.Convert.DBNull
        End Sub

        Public Property EmployeeInactive() As Boolean
            Get
                Try
                    ' DBNull fails the Boolean conversion too, so a flag that was never set throws
                    ' here instead of reading as False.
                    Return CType(Me(Me.tableEmployee.EmployeeInactiveColumn), System.Boolean)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeInactive because it is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableEmployee.EmployeeInactiveColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeInactiveNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeInactiveColumn)
        End Function

        Public Sub SetEmployeeInactiveNull()
            Me(Me.tableEmployee.EmployeeInactiveColumn) = System.Convert.DBNull
        End Sub

        Public Property EmployeeDomainUser() As String
            Get
                Try
                    Return CType(Me(Me.tableEmployee.EmployeeDomainUserColumn), System.String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeDomainUser because it is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableEmployee.EmployeeDomainUserColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeDomainUserNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeDomainUserColumn)
        End Function

        Public Sub SetEmployeeDomainUserNull()
            Me(Me.tableEmployee.EmployeeDomainUserColumn) = System.Convert.DBNull
        End Sub

        Public Property EmployeeMaster() As Boolean
            Get
                Try
                    ' Same rule as EmployeeInactive: an unset flag throws rather than reading as
                    ' False.
                    Return CType(Me(Me.tableEmployee.EmployeeMasterColumn), System.Boolean)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeMaster because it is DBNull.", ex)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableEmployee.EmployeeMasterColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeMasterNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeMasterColumn)
        End Function

        Public Sub SetEmployeeMasterNull()
            Me(Me.tableEmployee.EmployeeMasterColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>Row event argument class</summary>
    Public Class EmployeeRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Set only in the constructor and exposed read-only, so handlers see the row and action
        ''' captured when the table's override raised the event.
        ''' </summary>
        Private eventRow As EmployeeRow
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As EmployeeRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As EmployeeRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                ' Tells handlers which change occurred, such as Add, Change or Delete, as passed
                ' on from the base event arguments.
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature shared by all four typed row events; the sender is the EmployeeDataTable that
    ''' raised the event.
    ''' </summary>
    Public Delegate Sub EmployeeRowChangeEventHandler(ByVal sender As Object, ByVal e As EmployeeRowChangeEvent)

End Class
