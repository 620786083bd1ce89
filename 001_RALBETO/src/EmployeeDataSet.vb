Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the single Employee table that EmployeeDataAdapter loads and saves.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class EmployeeDataSet
    Inherits DataSet

    ''' <summary>
    ''' Holds the typed Employee table that sits inside Tables. In this class only InitClass and
    ''' InitVars assign it, so it is Nothing whenever Tables has no table named Employee.
    ''' </summary>
    Public tableEmployee As EmployeeDataTable

    ''' <summary>
    ''' Content visibility tells a designer to persist what the table holds rather than the
    ''' reference. ShouldSerializeEmployee returns False, so the property itself is left out of
    ''' designer output.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Employee() As EmployeeDataTable
        Get
            ' Returns the cached field instead of looking up Tables("Employee"), so the value is
            ' only as current as the last InitClass or InitVars call.
            Return tableEmployee
        End Get
    End Property

    ''' <summary>
    ''' A new instance gets the full Employee schema from InitClass but starts with no rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Builds the schema offered when the data set is serialized as XML by writing the schema into
    ''' memory and parsing it back as an XmlSchema object.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        ' Nothing as the encoding leaves the writer on its default. The writer fills the same
        ' stream that the reader below consumes.
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Writing leaves the stream positioned at its end. Rewinding to 0 lets the reader start at
        ' the first byte; without it XmlSchema.Read would find nothing to read.
        stream.Position = 0
        ' Nothing as the validation handler means a malformed schema raises an exception instead
        ' of being reported to a callback.
        GetSchemaSerializable = System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Runs when the data set is filled during XML deserialization. The XML is first parsed into a
    ''' plain DataSet, and its contents are then moved into this typed instance.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables, so the incoming XML replaces the contents.
        Reset()
        ' The plain DataSet takes whatever schema the XML carries, so its tables are ordinary
        ' DataTable objects that the typed accessors cannot use.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' When the XML holds no Employee table none is added, and InitVars below leaves
        ' tableEmployee as Nothing.
        If (Not ds.Tables("Employee") Is Nothing) Then
            ' Adds a typed shell that carries only table-level settings, before the merge. Merge
            ' then finds a table named Employee and fills this typed one instead of adding a plain
            ' DataTable. The shell has no columns yet, so its columns come from the merge.
            Me.Tables.Add(New EmployeeDataTable(ds.Tables("Employee")))
        End If
        ' These data-set-level settings are copied from the parsed source before Merge, so the
        ' typed instance carries the same name, prefix, namespace, locale, case rule and
        ' constraint setting as the XML.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False the incoming values win. MissingSchemaAction.Add creates
        ' every column, table or constraint the typed instance lacks, which is how the empty
        ' Employee shell receives its columns.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' The shell added above was built without InitClass, so its column fields are unset.
        ' InitVars binds tableEmployee and, through it, each column field by name.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor for formatter-based serialization. The schema comes from the
    ''' "XmlSchema" entry and the data is loaded afterwards by GetSerializationData.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The implicit base call is the parameterless one, so the schema has to be rebuilt by hand
        ' from this string.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' A missing schema entry falls to the Else branch, which builds the schema from code
        ' instead.
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here. The rows come later from GetSerializationData.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' The same shell-then-merge order as ReadXmlSerializable applies: the typed table must
            ' be in Tables before Merge so that it receives the columns.
            If (Not ds.Tables("Employee") Is Nothing) Then
                Me.Tables.Add(New EmployeeDataTable(ds.Tables("Employee")))
            End If
            ' The data set settings follow the serialized schema rather than the defaults
            ' InitClass would set.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' A schema-only DataSet is merged, so this step adds columns and constraints but no
            ' rows.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Binds the fields to the merged columns. If the schema had no Employee table,
            ' tableEmployee stays Nothing.
            Me.InitVars()
        Else
            ' Builds the default schema so that GetSerializationData below has columns to load
            ' data into.
            Me.InitClass()
        End If
        ' Runs after either branch and loads the serialized rows into whichever schema was set up
        ' above.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Sets up a new instance: its name, its namespace, its single Employee table and the
    ''' data-set-level metadata.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "EmployeeDataSet"
        Me.Namespace = "http://www.tempuri.org/Employee"
        ' The parameterless table constructor runs the table's InitClass, so all columns exist
        ' before the table is added to Tables.
        Me.tableEmployee = New EmployeeDataTable()
        ' Adding the table to Tables is what lets MyBase.Tables("Employee") in InitVars find it
        ' again later.
        Me.Tables.Add(Me.tableEmployee)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "EmployeeDataAdapter")
        ' The ExtendedProperties entries are plain name/value strings kept with the data set.
        ' Nothing in this class reads them back, so they do not change how the data set behaves
        ' here.
        Me.ExtendedProperties.Add("DataSetName", "EmployeeDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IEmployeeDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "Employee")
        Me.ExtendedProperties.Add("ObjectDescription", "Employee")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        ' DataChangeFrequency and CachePriority are stored only as strings; no caching logic in
        ' this class uses them.
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    ''' <summary>
    ''' The base Clone returns a new EmployeeDataSet with the schema but none of the rows.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As EmployeeDataSet = CType(MyBase.Clone, EmployeeDataSet)
        ' InitVars points tableEmployee and its column fields at the clone's own table, so the
        ' accessors of the clone never reach the source's table.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Rebinds the cached table field by name, and through the table's InitVars every column field,
    ''' after Merge, Clone or deserialization has supplied new table objects.
    ''' </summary>
    Friend Sub InitVars()
        ' Any table named Employee must be an EmployeeDataTable for this cast to succeed. When no
        ' such table exists the lookup gives Nothing.
        Me.tableEmployee = CType(MyBase.Tables("Employee"), EmployeeDataTable)
        ' With no Employee table there are no column fields to bind, so the call is skipped.
        If (Not Me.tableEmployee Is Nothing) Then
            Me.tableEmployee.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps a designer from writing the Tables collection out as code; InitClass
    ''' builds the table instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Relations are treated the same way. InitClass defines none for this data set.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' A designer finds this method by its ShouldSerialize-plus-property-name convention. Returning
    ''' False keeps the Employee property out of what it persists.
    ''' </summary>
    Private Function ShouldSerializeEmployee() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed Employee table: ID (key, auto-numbered), the employee's own columns, the position and security level references (the security level may be null) and their read-only descriptions.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeeDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' The column fields are set by InitClass for a new table and by name in InitVars after
        ''' clone or deserialization. Every typed row accessor reads and writes through them.
        ''' </summary>
        Public columnEmployeeID As DataColumn
        Public columnEmployeeMaster As DataColumn
        Public columnEmployeeCode As DataColumn
        Public columnEmployeePassword As DataColumn
        Public columnEmployeeFirstName As DataColumn
        Public columnEmployeeLastName As DataColumn
        Public columnEmployeePhone As DataColumn
        Public columnEmployeePosition As DataColumn
        Public columnEmployeeNote As DataColumn
        Public columnEmployeeDomainUser As DataColumn
        Public columnSecurityLevelDescription As DataColumn
        Public columnEmployeeInactive As DataColumn
        Public columnEmployeePositionID As DataColumn
        Public columnSecurityLevelID As DataColumn

        ''' <summary>
        ''' The name "Employee" is the one that the data set's InitVars, ReadXmlSerializable and
        ''' deserialization constructor look up.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Employee")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base restores columns and rows from the serialized data. InitClass does not run on
        ''' this path, so InitVars binds the column fields to the restored columns by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Both callers pass a table that belongs to a DataSet, since table.DataSet is read
            ' below.
            MyBase.New(table.TableName)
            ' CaseSensitive is copied only when it differs from the owning data set's value, so
            ' otherwise the new table keeps inheriting from its data set. For example, a source
            ' table and data set that are both case-insensitive leave this property unset.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string form, that is by culture name. A table and data
            ' set both on "en-US" skip the assignment.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            ' Namespace follows the same rule: a table without a namespace of its own keeps
            ' following the data set's.
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied unconditionally, whatever
            ' the data set holds.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Equals Rows.Count, which also counts rows marked Deleted until their changes are
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column property returns the field bound by InitClass or InitVars. It is Nothing if
        ''' the table has no column of that name.
        ''' </summary>
        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return columnEmployeeID
            End Get
        End Property

        Public ReadOnly Property EmployeeMasterColumn() As DataColumn
            Get
                Return columnEmployeeMaster
            End Get
        End Property

        Public ReadOnly Property EmployeeCodeColumn() As DataColumn
            Get
                Return columnEmployeeCode
            End Get
        End Property

        Public ReadOnly Property EmployeePasswordColumn() As DataColumn
            Get
                Return columnEmployeePassword
            End Get
        End Property

        Public ReadOnly Property EmployeeFirstNameColumn() As DataColumn
            Get
                Return columnEmployeeFirstName
            End Get
        End Property

        Public ReadOnly Property EmployeeLastNameColumn() As DataColumn
            Get
                Return columnEmployeeLastName
            End Get
        End Property

        Public ReadOnly Property EmployeePhoneColumn() As DataColumn
            Get
                Return columnEmployeePhone
            End Get
        End Property

        Public ReadOnly Property EmployeePositionColumn() As DataColumn
            Get
                Return columnEmployeePosition
            End Get
        End Property

        Public ReadOnly Property EmployeeNoteColumn() As DataColumn
            Get
                Return columnEmployeeNote
            End Get
        End Property

        Public ReadOnly Property EmployeeDomainUserColumn() As DataColumn
            Get
                Return columnEmployeeDomainUser
            End Get
        End Property

        Public ReadOnly Property SecurityLevelDescriptionColumn() As DataColumn
            Get
                Return columnSecurityLevelDescription
            End Get
        End Property

        Public ReadOnly Property EmployeeInactiveColumn() As DataColumn
            Get
                Return columnEmployeeInactive
            End Get
        End Property

        Public ReadOnly Property EmployeePositionIDColumn() As DataColumn
            Get
                Return columnEmployeePositionID
            End Get
        End Property

        Public ReadOnly Property SecurityLevelIDColumn() As DataColumn
            Get
                Return columnSecurityLevelID
            End Get
        End Property

        ''' <summary>
        ''' Index 0 is the first row in Rows order, and an index out of range throws from Rows. The
        ''' cast holds because NewRowFromBuilder creates every row of this table as an EmployeeRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As EmployeeRow
            Get
                Return CType(Me.Rows(index), EmployeeRow)
            End Get
        End Property

        ''' <summary>
        ''' For each of these events VB generates a hidden backing field, such as
        ''' EmployeeRowChangedEvent. The On... overrides below test that field for subscribers.
        ''' </summary>
        Public Event EmployeeRowChanged As EmployeeRowChangeEventHandler
        Public Event EmployeeRowChanging As EmployeeRowChangeEventHandler
        Public Event EmployeeRowDeleted As EmployeeRowChangeEventHandler
        Public Event EmployeeRowDeleting As EmployeeRowChangeEventHandler

        ''' <summary>
        ''' The row must be created by this table, through NewEmployeeRow or NewRow. A row that
        ''' already belongs to a table is refused by Rows.Add.
        ''' </summary>
        Public Overloads Sub AddEmployeeRow(ByVal row As EmployeeRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Every column except EmployeeID is assigned by name before the row is added.
        ''' securityLevelID is an Int32 here, so this overload always stores a security level; a row
        ''' without one is built with NewEmployeeRow and SetSecurityLevelIDNull.
        ''' </summary>
        Public Overloads Function AddEmployeeRow(ByVal employeeMaster As Boolean, ByVal employeeCode As Int32, ByVal employeePassword As String, ByVal employeeFirstName As String, ByVal employeeLastName As String, ByVal employeePhone As String, ByVal employeePosition As String, ByVal employeeNote As String, ByVal employeeDomainUser As String, ByVal securityLevelDescription As String, ByVal employeeInactive As Boolean, ByVal employeePositionID As Int32, ByVal securityLevelID As Int32) As EmployeeRow
            ' The key is left unset here; the column's auto-increment supplies it.
            Dim rowEmployeeRow As EmployeeRow = CType(Me.NewRow, EmployeeRow)
            rowEmployeeRow("EmployeeMaster") = employeeMaster
            rowEmployeeRow("EmployeeCode") = employeeCode
            rowEmployeeRow("EmployeePassword") = employeePassword
            rowEmployeeRow("EmployeeFirstName") = employeeFirstName
            rowEmployeeRow("EmployeeLastName") = employeeLastName
            rowEmployeeRow("EmployeePhone") = employeePhone
            rowEmployeeRow("EmployeePosition") = employeePosition
            rowEmployeeRow("EmployeeNote") = employeeNote
            rowEmployeeRow("EmployeeDomainUser") = employeeDomainUser
            ' EmployeePosition and SecurityLevelDescription are marked read-only only in
            ' ExtendedProperties. The DataColumn itself accepts the assigned value.
            rowEmployeeRow("SecurityLevelDescription") = securityLevelDescription
            rowEmployeeRow("EmployeeInactive") = employeeInactive
            rowEmployeeRow("EmployeePositionID") = employeePositionID
            rowEmployeeRow("SecurityLevelID") = securityLevelID
            ' The key comes from the column's auto-increment, not from the arguments. On a fresh
            ' table the first row gets -1 and the next one -2.
            Me.Rows.Add(rowEmployeeRow)
            Return rowEmployeeRow
        End Function

        ''' <summary>
        ''' Rows.Find works only because InitClass makes EmployeeID the primary key. The one-element
        ''' array matches that single key column.
        ''' </summary>
        Public Function FindByEmployeeID(ByVal employeeID As Int32) As EmployeeRow
            ' Returns Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {employeeID}), EmployeeRow)
        End Function

        ''' <summary>
        ''' Enumerates Rows, so a For Each loop yields objects that are EmployeeRow at runtime and
        ''' can be typed as such.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The base Clone copies the columns and constraints without the rows.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As EmployeeDataTable = CType(MyBase.Clone, EmployeeDataTable)
            ' The clone's columns are separate objects, so InitVars rebinds its fields to them
            ' instead of leaving them on the source table's columns.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks up each column by name. A name the table lacks leaves that field Nothing, and the
        ''' matching row accessor then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnEmployeeID = MyBase.Columns("EmployeeID")
            Me.columnEmployeeMaster = MyBase.Columns("EmployeeMaster")
            Me.columnEmployeeCode = MyBase.Columns("EmployeeCode")
            Me.columnEmployeePassword = MyBase.Columns("EmployeePassword")
            Me.columnEmployeeFirstName = MyBase.Columns("EmployeeFirstName")
            Me.columnEmployeeLastName = MyBase.Columns("EmployeeLastName")
            Me.columnEmployeePhone = MyBase.Columns("EmployeePhone")
            Me.columnEmployeePosition = MyBase.Columns("EmployeePosition")
            Me.columnEmployeeNote = MyBase.Columns("EmployeeNote")
            Me.columnEmployeeDomainUser = MyBase.Columns("EmployeeDomainUser")
            Me.columnSecurityLevelDescription = MyBase.Columns("SecurityLevelDescription")
            Me.columnEmployeeInactive = MyBase.Columns("EmployeeInactive")
            Me.columnEmployeePositionID = MyBase.Columns("EmployeePositionID")
            Me.columnSecurityLevelID = MyBase.Columns("SecurityLevelID")
        End Sub

        ''' <summary>
        ''' Builds the fourteen columns in a fixed order, then the primary key. The order given here
        ''' is the table's column order, so EmployeeID is at ordinal 0.
        ''' </summary>
        Public Sub InitClass()
            ' The key column is non-null, unique and auto-increment with seed -1 and step -1, so
            ' keys created in memory run -1, -2, -3 and so on.
            Me.columnEmployeeID = New DataColumn("EmployeeID", GetType(System.Int32), "", MappingType.Element)
            Me.columnEmployeeID.AllowDBNull = False
            Me.columnEmployeeID.Caption = "Employee ID"
            Me.columnEmployeeID.Unique = True
            Me.columnEmployeeID.AutoIncrement = True
            Me.columnEmployeeID.AutoIncrementSeed = -1
            Me.columnEmployeeID.AutoIncrementStep = -1
            ' ExtendedProperties entries on columns are string metadata that this class never
            ' reads back. For example, Length "5" sets no limit on the Int32 value, and ReadOnly
            ' "true" does not make a column read-only.
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("IsKey", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnEmployeeID.ExtendedProperties.Add("Description", "Employee ID")
            Me.columnEmployeeID.ExtendedProperties.Add("Length", "5")
            Me.columnEmployeeID.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeID")
            Me.Columns.Add(Me.columnEmployeeID)
            ' A Boolean column with DefaultValue False, so a new row starts as False and meets the
            ' non-null rule without being set.
            Me.columnEmployeeMaster = New DataColumn("EmployeeMaster", GetType(System.Boolean), "", MappingType.Element)
            Me.columnEmployeeMaster.AllowDBNull = False
            Me.columnEmployeeMaster.Caption = "Employee Master"
            Me.columnEmployeeMaster.DefaultValue = False
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeMaster.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeMaster.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeeMaster.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Description", "Employee Master")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Length", "1")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeMaster.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeMaster.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeMaster.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeMaster")
            Me.Columns.Add(Me.columnEmployeeMaster)
            ' DefaultValue DBNull together with AllowDBNull False means a new row holds DBNull
            ' here until a value is assigned. The table refuses the row if it is still null.
            Me.columnEmployeeCode = New DataColumn("EmployeeCode", GetType(System.Int32), "", MappingType.Element)
            Me.columnEmployeeCode.AllowDBNull = False
            Me.columnEmployeeCode.Caption = "Employee Code"
            Me.columnEmployeeCode.DefaultValue = Convert.DBNull
            Me.columnEmployeeCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeCode.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeeCode.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnEmployeeCode.ExtendedProperties.Add("Description", "Employee Code")
            Me.columnEmployeeCode.ExtendedProperties.Add("Length", "5")
            Me.columnEmployeeCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeCode.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeCode.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeCode")
            Me.Columns.Add(Me.columnEmployeeCode)
            ' MaxLength 10 makes the column refuse any longer string, such as an eleven-character
            ' value. The Length entry below repeats the 10 only as metadata.
            Me.columnEmployeePassword = New DataColumn("EmployeePassword", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeePassword.AllowDBNull = False
            Me.columnEmployeePassword.Caption = "Password"
            Me.columnEmployeePassword.MaxLength = 10
            Me.columnEmployeePassword.DefaultValue = Convert.DBNull
            Me.columnEmployeePassword.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeePassword.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeePassword.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeePassword.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeePassword.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeePassword.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeePassword.ExtendedProperties.Add("Description", "Password")
            Me.columnEmployeePassword.ExtendedProperties.Add("Length", "10")
            Me.columnEmployeePassword.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeePassword.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeePassword.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeePassword.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeePassword.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeePassword.ExtendedProperties.Add("Deklarit.InternalName", "EmployeePassword")
            Me.Columns.Add(Me.columnEmployeePassword)
            ' First and last names take at most 50 characters each and cannot be null.
            Me.columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeeFirstName.AllowDBNull = False
            Me.columnEmployeeFirstName.Caption = "Employee First Name"
            Me.columnEmployeeFirstName.MaxLength = 50
            Me.columnEmployeeFirstName.DefaultValue = Convert.DBNull
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Description", "Employee First Name")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeFirstName")
            Me.Columns.Add(Me.columnEmployeeFirstName)
            Me.columnEmployeeLastName = New DataColumn("EmployeeLastName", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeeLastName.AllowDBNull = False
            Me.columnEmployeeLastName.Caption = "Employee Last Name"
            Me.columnEmployeeLastName.MaxLength = 50
            Me.columnEmployeeLastName.DefaultValue = Convert.DBNull
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Description", "Employee Last Name")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeLastName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeLastName")
            Me.Columns.Add(Me.columnEmployeeLastName)
            ' Phone is kept as text of at most 15 characters rather than as a number.
            Me.columnEmployeePhone = New DataColumn("EmployeePhone", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeePhone.AllowDBNull = False
            Me.columnEmployeePhone.Caption = "Employee Phone"
            Me.columnEmployeePhone.MaxLength = 15
            Me.columnEmployeePhone.DefaultValue = Convert.DBNull
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeePhone.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeePhone.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeePhone.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeePhone.ExtendedProperties.Add("Description", "Employee Phone")
            Me.columnEmployeePhone.ExtendedProperties.Add("Length", "15")
            Me.columnEmployeePhone.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeePhone.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeePhone.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeePhone.ExtendedProperties.Add("Deklarit.InternalName", "EmployeePhone")
            Me.Columns.Add(Me.columnEmployeePhone)
            ' One of three nullable columns, with SecurityLevelDescription and SecurityLevelID.
            ' Rows can hold DBNull here, so its getter is guarded by IsEmployeePositionNull.
            Me.columnEmployeePosition = New DataColumn("EmployeePosition", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeePosition.AllowDBNull = True
            Me.columnEmployeePosition.Caption = "Employee Position"
            Me.columnEmployeePosition.MaxLength = 50
            Me.columnEmployeePosition.DefaultValue = Convert.DBNull
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeePosition.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeePosition.ExtendedProperties.Add("Description", "Employee Position")
            Me.columnEmployeePosition.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeePosition.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeePosition.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.InternalName", "EmployeePosition")
            Me.Columns.Add(Me.columnEmployeePosition)
            ' Unlike the other string columns, this one has no MaxLength set. The Length entry of
            ' 500 is metadata only, and the column accepts text of any length.
            Me.columnEmployeeNote = New DataColumn("EmployeeNote", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeeNote.AllowDBNull = False
            Me.columnEmployeeNote.Caption = "Employee Note"
            Me.columnEmployeeNote.DefaultValue = Convert.DBNull
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeNote.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeNote.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeeNote.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeNote.ExtendedProperties.Add("Description", "Employee Note")
            Me.columnEmployeeNote.ExtendedProperties.Add("Length", "500")
            Me.columnEmployeeNote.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeNote.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeNote.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeNote.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeNote")
            Me.Columns.Add(Me.columnEmployeeNote)
            ' Up to 50 characters and non-null, like the name columns.
            Me.columnEmployeeDomainUser = New DataColumn("EmployeeDomainUser", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeeDomainUser.AllowDBNull = False
            Me.columnEmployeeDomainUser.Caption = "Employee Domain User"
            Me.columnEmployeeDomainUser.MaxLength = 50
            Me.columnEmployeeDomainUser.DefaultValue = Convert.DBNull
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Description", "Employee Domain User")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeDomainUser.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeDomainUser")
            Me.Columns.Add(Me.columnEmployeeDomainUser)
            ' Nullable like EmployeePosition, so a row without a security level can hold DBNull
            ' here too.
            Me.columnSecurityLevelDescription = New DataColumn("SecurityLevelDescription", GetType(System.String), "", MappingType.Element)
            Me.columnSecurityLevelDescription.AllowDBNull = True
            Me.columnSecurityLevelDescription.Caption = "Security Level Description"
            Me.columnSecurityLevelDescription.MaxLength = 50
            Me.columnSecurityLevelDescription.DefaultValue = Convert.DBNull
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Description", "Security Level Description")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Length", "50")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSecurityLevelDescription.ExtendedProperties.Add("Deklarit.InternalName", "SecurityLevelDescription")
            Me.Columns.Add(Me.columnSecurityLevelDescription)
            ' Defaults to False like EmployeeMaster, so a new row reads as not inactive until it
            ' is changed.
            Me.columnEmployeeInactive = New DataColumn("EmployeeInactive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnEmployeeInactive.AllowDBNull = False
            Me.columnEmployeeInactive.Caption = "Employee Inactive"
            Me.columnEmployeeInactive.DefaultValue = False
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeInactive.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeInactive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeeInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Description", "Employee Inactive")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Length", "1")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeInactive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeInactive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeInactive.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeInactive")
            Me.Columns.Add(Me.columnEmployeeInactive)
            ' Non-null with a DBNull default, so every new row needs a position ID, even though
            ' the position text column may stay null.
            Me.columnEmployeePositionID = New DataColumn("EmployeePositionID", GetType(System.Int32), "", MappingType.Element)
            Me.columnEmployeePositionID.AllowDBNull = False
            Me.columnEmployeePositionID.Caption = "Employee Position ID"
            Me.columnEmployeePositionID.DefaultValue = Convert.DBNull
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Description", "Employee Position ID")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Length", "5")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeePositionID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.InternalName", "EmployeePositionID")
            Me.Columns.Add(Me.columnEmployeePositionID)
            ' The only nullable Int32 column. Its getter throws on DBNull, so
            ' IsSecurityLevelIDNull is the way to tell whether a level is set.
            Me.columnSecurityLevelID = New DataColumn("SecurityLevelID", GetType(System.Int32), "", MappingType.Element)
            Me.columnSecurityLevelID.AllowDBNull = True
            Me.columnSecurityLevelID.Caption = "Security Level ID"
            Me.columnSecurityLevelID.DefaultValue = Convert.DBNull
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("IsKey", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Description", "Security Level ID")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Length", "5")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Decimals", "0")
            Me.columnSecurityLevelID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSecurityLevelID.ExtendedProperties.Add("Deklarit.InternalName", "SecurityLevelID")
            Me.Columns.Add(Me.columnSecurityLevelID)
            ' Setting the primary key is what lets FindByEmployeeID use Rows.Find. The key
            ' column's Unique flag also makes the table refuse a second row with the same ID.
            Me.PrimaryKey = New DataColumn() {Me.columnEmployeeID}

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            ' Table-level metadata strings; nothing in this class reads them.
            Me.ExtendedProperties.Add("LevelName", "Employee")
            Me.ExtendedProperties.Add("Description", "Employee")
        End Sub

        ''' <summary>
        ''' The cast holds because NewRow goes through NewRowFromBuilder. The returned row is
        ''' detached until it is passed to AddEmployeeRow.
        ''' </summary>
        Public Function NewEmployeeRow() As EmployeeRow
            Return CType(Me.NewRow, EmployeeRow)
        End Function

        ''' <summary>
        ''' The base calls this for every row it creates, including rows made while loading or
        ''' merging, so all rows of this table are EmployeeRow instances.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New EmployeeRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base which row type this table holds, so row arrays the base creates use
        ''' EmployeeRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(EmployeeRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.EmployeeRowChangedEvent Is Nothing) Then
                ' The base event's DataRow is cast to EmployeeRow, which holds for every row of
                ' this table.
                RaiseEvent EmployeeRowChanged(Me, New EmployeeRowChangeEvent(CType(e.Row, EmployeeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The base handler runs before the typed one. Both run before the change is applied, so a
        ''' handler that throws stops the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.EmployeeRowChangingEvent Is Nothing) Then
                RaiseEvent EmployeeRowChanging(Me, New EmployeeRowChangeEvent(CType(e.Row, EmployeeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after the row has been marked Deleted. Its current values can no longer be read
        ''' at this point, but its RowState can.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.EmployeeRowDeletedEvent Is Nothing) Then
                RaiseEvent EmployeeRowDeleted(Me, New EmployeeRowChangeEvent(CType(e.Row, EmployeeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the delete, while the row's current values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.EmployeeRowDeletingEvent Is Nothing) Then
                RaiseEvent EmployeeRowDeleting(Me, New EmployeeRowChangeEvent(CType(e.Row, EmployeeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table instead of marking it Deleted, so a later
        ''' adapter update sends no delete for it. DataRow.Delete is the call that leaves a Deleted
        ''' row for an update.
        ''' </summary>
        Public Sub RemoveEmployeeRow(ByVal row As EmployeeRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the Employee table.
    ''' </summary>
    Public Class EmployeeRow
        Inherits DataRow

        ''' <summary>
        ''' Cached at construction so every accessor reaches its column without casting Me.Table
        ''' each time. It refers to the table that created the row.
        ''' </summary>
        Public tableEmployee As EmployeeDataTable

        ''' <summary>
        ''' Rows are created only through the table's NewRowFromBuilder. The builder ties the row to
        ''' its table before the cast below runs.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableEmployee = CType(Me.Table, EmployeeDataTable)
        End Sub

        ''' <summary>
        ''' The key getter has no Try/Catch, so reading it while it is DBNull raises the
        ''' InvalidCastException itself rather than a StrongTypingException.
        ''' </summary>
        Public Property EmployeeID() As Int32
            Get
                Return CType(MyBase.Item(Me.tableEmployee.EmployeeIDColumn), Int32)
            End Get
            Set(ByVal Value As Int32)
                ' Assigning a key that another row already uses breaks the column's Unique rule,
                ' and the table refuses the value.
                MyBase.Item(Me.tableEmployee.EmployeeIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True only when no key is set. Rows created by the table normally receive an
        ''' auto-increment value.
        ''' </summary>
        Public Function IsEmployeeIDNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeIDColumn)
        End Function

        ''' <summary>
        ''' On DBNull the cast to Boolean throws InvalidCastException, which is rethrown as
        ''' StrongTypingException with the original as inner exception. Every nullable-guarded
        ''' getter below follows the same pattern.
        ''' </summary>
        Public Property EmployeeMaster() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.EmployeeMasterColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeMaster because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                ' Setters store through the same column object, so that column's type, MaxLength
                ' and null rules apply to the value.
                MyBase.Item(Me.tableEmployee.EmployeeMasterColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeMasterNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeMasterColumn)
        End Function

        ''' <summary>
        ''' EmployeeMaster is a non-null column, so a row holding this null cannot be added to or
        ''' kept in the table.
        ''' </summary>
        Public Sub SetEmployeeMasterNull()
            MyBase.Item(Me.tableEmployee.EmployeeMasterColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A new row holds DBNull here until EmployeeCode is set, because the column's default is
        ''' DBNull. Reading it before then throws StrongTypingException.
        ''' </summary>
        Public Property EmployeeCode() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.EmployeeCodeColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableEmployee.EmployeeCodeColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeCodeNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeCodeColumn)
        End Function

        Public Sub SetEmployeeCodeNull()
            MyBase.Item(Me.tableEmployee.EmployeeCodeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String getters fail the same way on DBNull, because VB's conversion of DBNull to String
        ''' throws InvalidCastException.
        ''' </summary>
        Public Property EmployeePassword() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.EmployeePasswordColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeePassword because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A value longer than the column's MaxLength of 10 characters is refused by the
                ' column.
                MyBase.Item(Me.tableEmployee.EmployeePasswordColumn) = Value
            End Set
        End Property

        Public Function IsEmployeePasswordNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeePasswordColumn)
        End Function

        Public Sub SetEmployeePasswordNull()
            MyBase.Item(Me.tableEmployee.EmployeePasswordColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Like the last name, limited to 50 characters and non-null, so this getter only throws on
        ''' a new row that has not yet been filled.
        ''' </summary>
        Public Property EmployeeFirstName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.EmployeeFirstNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableEmployee.EmployeeFirstNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeFirstNameColumn)
        End Function

        Public Sub SetEmployeeFirstNameNull()
            MyBase.Item(Me.tableEmployee.EmployeeFirstNameColumn) = Convert.DBNull
        End Sub

        Public Property EmployeeLastName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.EmployeeLastNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableEmployee.EmployeeLastNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeLastNameNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeLastNameColumn)
        End Function

        Public Sub SetEmployeeLastNameNull()
            MyBase.Item(Me.tableEmployee.EmployeeLastNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Phone values longer than 15 characters are refused when set through this property.
        ''' </summary>
        Public Property EmployeePhone() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.EmployeePhoneColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeePhone because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableEmployee.EmployeePhoneColumn) = Value
            End Set
        End Property

        Public Function IsEmployeePhoneNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeePhoneColumn)
        End Function

        Public Sub SetEmployeePhoneNull()
            MyBase.Item(Me.tableEmployee.EmployeePhoneColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' DBNull is an expected value for this nullable column. Calling IsEmployeePositionNull
        ''' first avoids the StrongTypingException.
        ''' </summary>
        Public Property EmployeePosition() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.EmployeePositionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeePosition because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableEmployee.EmployeePositionColumn) = Value
            End Set
        End Property

        Public Function IsEmployeePositionNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeePositionColumn)
        End Function

        ''' <summary>
        ''' Allowed here, because EmployeePosition is one of the nullable columns.
        ''' </summary>
        Public Sub SetEmployeePositionNull()
            MyBase.Item(Me.tableEmployee.EmployeePositionColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' No MaxLength applies, so notes of any length pass through this setter.
        ''' </summary>
        Public Property EmployeeNote() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.EmployeeNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableEmployee.EmployeeNoteColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeNoteNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeNoteColumn)
        End Function

        Public Sub SetEmployeeNoteNull()
            MyBase.Item(Me.tableEmployee.EmployeeNoteColumn) = Convert.DBNull
        End Sub

        Public Property EmployeeDomainUser() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.EmployeeDomainUserColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeDomainUser because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableEmployee.EmployeeDomainUserColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeDomainUserNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeDomainUserColumn)
        End Function

        Public Sub SetEmployeeDomainUserNull()
            MyBase.Item(Me.tableEmployee.EmployeeDomainUserColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Nullable like EmployeePosition. Check IsSecurityLevelDescriptionNull before reading it,
        ''' or the getter throws for rows without a security level.
        ''' </summary>
        Public Property SecurityLevelDescription() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.SecurityLevelDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SecurityLevelDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableEmployee.SecurityLevelDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsSecurityLevelDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.SecurityLevelDescriptionColumn)
        End Function

        ''' <summary>
        ''' Allowed, because SecurityLevelDescription accepts nulls.
        ''' </summary>
        Public Sub SetSecurityLevelDescriptionNull()
            MyBase.Item(Me.tableEmployee.SecurityLevelDescriptionColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Defaults to False, so on a new row the getter returns False rather than throwing.
        ''' </summary>
        Public Property EmployeeInactive() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.EmployeeInactiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableEmployee.EmployeeInactiveColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeInactiveNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeeInactiveColumn)
        End Function

        Public Sub SetEmployeeInactiveNull()
            MyBase.Item(Me.tableEmployee.EmployeeInactiveColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A new row holds DBNull here until a position ID is assigned, because the column has no
        ''' default.
        ''' </summary>
        Public Property EmployeePositionID() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.EmployeePositionIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeePositionID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableEmployee.EmployeePositionIDColumn) = Value
            End Set
        End Property

        Public Function IsEmployeePositionIDNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.EmployeePositionIDColumn)
        End Function

        Public Sub SetEmployeePositionIDNull()
            MyBase.Item(Me.tableEmployee.EmployeePositionIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The Int32 result cannot express "no level", so the getter throws on DBNull instead of
        ''' returning a placeholder value.
        ''' </summary>
        Public Property SecurityLevelID() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableEmployee.SecurityLevelIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SecurityLevelID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableEmployee.SecurityLevelIDColumn) = Value
            End Set
        End Property

        Public Function IsSecurityLevelIDNull() As Boolean
            Return Me.IsNull(Me.tableEmployee.SecurityLevelIDColumn)
        End Function

        ''' <summary>
        ''' This is the only way to store "no security level", since the Int32 setter always stores
        ''' a number.
        ''' </summary>
        Public Sub SetSecurityLevelIDNull()
            MyBase.Item(Me.tableEmployee.SecurityLevelIDColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class EmployeeRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Public fields that the Row and Action properties also expose. The constructor sets both.
        ''' </summary>
        Public eventRow As EmployeeRow
        Public eventAction As DataRowAction

        ''' <summary>
        ''' row is the base event's DataRow after the cast to EmployeeRow, and action is its
        ''' DataRowAction, such as Add, Change or Delete.
        ''' </summary>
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
                Return Me.eventAction
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Signature shared by the four typed events. The sender is the EmployeeDataTable that raised
    ''' the event.
    ''' </summary>
    Public Delegate Sub EmployeeRowChangeEventHandler(ByVal sender As Object, ByVal e As EmployeeRowChangeEvent)

End Class
