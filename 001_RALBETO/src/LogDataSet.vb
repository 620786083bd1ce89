Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the single Log table that LogDataAdapter loads and saves.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class LogDataSet
    Inherits DataSet

    ''' <summary>
    ''' Kept equal to Tables("Log") by InitClass and InitVars. It becomes Nothing when loaded data
    ''' contains no Log table, and the Log property then returns Nothing.
    ''' </summary>
    Public tableLog As LogDataTable

    ''' <summary>
    ''' Content visibility has the designer serialize the table's contents through this property
    ''' instead of replacing the table object.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Log() As LogDataTable
        Get
            Return tableLog
        End Get
    End Property

    ''' <summary>
    ''' Runs InitClass once, so every new set starts with an empty Log table, its eight columns and
    ''' the set's extended properties. A second InitClass call on the same instance would throw on
    ''' the duplicate extended property keys.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Produces the schema used for XML serialization by writing the current schema into a memory
    ''' stream and parsing it back. Assigning to the function name returns the parsed schema.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Without rewinding, the reader would start at the end of what was just written and find
        ' nothing to parse.
        stream.Position = 0
        GetSchemaSerializable = System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables, so the incoming XML replaces the contents.
        Reset()
        ' The XML goes into an untyped DataSet first, which takes whatever schema the XML carries.
        ' Its contents are then moved into this typed set by the steps below.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' An empty LogDataTable named Log is added before Merge. Merge matches tables by name, so
        ' it fills this typed table; otherwise it would add a plain DataTable, and the CType in
        ' InitVars would throw.
        If (Not ds.Tables("Log") Is Nothing) Then
            Me.Tables.Add(New LogDataTable(ds.Tables("Log")))
        End If
        ' Copies the incoming set's settings before Merge. The typed table kept only the settings
        ' where its source differed from its set, so it follows these values for the rest.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False, incoming values replace current ones.
        ' MissingSchemaAction.Add creates the columns that the empty typed table still lacks.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Must follow Merge, because the column fields can be found only once Merge has created
        ' the columns.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Serialization constructor. A stored "XmlSchema" string means the schema travelled with the
    ''' data, and it is rebuilt through the same typed-table-then-Merge sequence as
    ''' ReadXmlSerializable. Without one, InitClass builds the default schema.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here, so the untyped set has tables and columns but no rows
            ' yet.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("Log") Is Nothing) Then
                Me.Tables.Add(New LogDataTable(ds.Tables("Log")))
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
            Me.InitClass()
        End If
        ' Loads the serialized rows. It sits after both branches, so the Log table and its columns
        ' already exist when the rows arrive.
        Me.GetSerializationData(info, context)
    End Sub

    Private Sub InitClass()
        ' These give the root element name and the XML namespace used when the set writes XML or a
        ' schema.
        Me.DataSetName = "LogDataSet"
        Me.Namespace = "http://www.tempuri.org/Log"
        ' The field and the Tables entry are the same object, and InitVars later finds it again
        ' under the name Log.
        Me.tableLog = New LogDataTable()
        Me.Tables.Add(Me.tableLog)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "LogDataAdapter")
        ' ExtendedProperties entries are string metadata that WriteXmlSchema writes into the
        ' schema; DataSet takes no action on them. Each key can be added only once, which is why
        ' InitClass must run at most once per instance.
        Me.ExtendedProperties.Add("DataSetName", "LogDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ILogDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "Log")
        Me.ExtendedProperties.Add("ObjectDescription", "Log")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    ''' <summary>
    ''' The base clone copies tables, columns and constraints without rows. InitVars then points the
    ''' clone's field at the clone's own Log table rather than this set's.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As LogDataSet = CType(MyBase.Clone, LogDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Called whenever the table collection has been rebuilt: by ReadXmlSerializable, the
    ''' serialization constructor and Clone. It finds the table by name and rebinds its column
    ''' fields.
    ''' </summary>
    Friend Sub InitVars()
        ' CType of Nothing yields Nothing, so a set without a Log table leaves tableLog Nothing. A
        ' Log table that is not a LogDataTable makes this cast throw.
        Me.tableLog = CType(MyBase.Tables("Log"), LogDataTable)
        If (Not Me.tableLog Is Nothing) Then
            Me.tableLog.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps the designer from emitting code for the Tables collection; InitClass
    ''' recreates the tables at run time.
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
    ''' The designer pairs this method with the Log property by its ShouldSerialize name, and False
    ''' keeps the property's content out of generated code.
    ''' </summary>
    Private Function ShouldSerializeLog() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed Log table: Int64 ID (key, auto-numbered), time, text, the log type and employee references and their read-only descriptions.
    ''' </summary>
    <Serializable()> _
    Public Class LogDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' InitClass sets these fields for a new table, and InitVars sets them when the columns
        ''' come from a schema, a clone or deserialization. Every LogRow accessor reads through
        ''' them, so they must be bound before any row value is read or written.
        ''' </summary>
        Public columnfldLogID As DataColumn
        Public columnfldLogDateTime As DataColumn
        Public columnfldLogTypeDescription As DataColumn
        Public columnfldLogDescription As DataColumn
        Public columnEmployeeFirstName As DataColumn
        Public columnEmployeeLastName As DataColumn
        Public columnfldLogTypeID As DataColumn
        Public columnEmployeeID As DataColumn

        ''' <summary>
        ''' Builds the full eight-column schema with its primary key. The set's InitClass uses it
        ''' for a fresh LogDataSet.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Log")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows from serialized data, and InitVars then
        ''' finds each column by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Table settings are copied only where the source table overrides its set's value.
            ' Example: with the source set and the source table both case-insensitive,
            ' CaseSensitive is left unset here, so the table follows whatever set it joins.
            ' table.DataSet must not be Nothing, or these comparisons throw.
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Compared by culture name, so two CultureInfo objects for the same culture count as
            ' equal and Locale is left to follow the set.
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
        ''' Same as Rows.Count, so rows marked Deleted but not yet accepted are still counted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column accessor returns the field that InitClass or InitVars bound. It is Nothing
        ''' if InitVars ran on a table with no column of that name.
        ''' </summary>
        Public ReadOnly Property fldLogIDColumn() As DataColumn
            Get
                Return columnfldLogID
            End Get
        End Property

        Public ReadOnly Property fldLogDateTimeColumn() As DataColumn
            Get
                Return columnfldLogDateTime
            End Get
        End Property

        Public ReadOnly Property fldLogTypeDescriptionColumn() As DataColumn
            Get
                Return columnfldLogTypeDescription
            End Get
        End Property

        Public ReadOnly Property fldLogDescriptionColumn() As DataColumn
            Get
                Return columnfldLogDescription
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

        ''' <summary>
        ''' fldLogTypeID and EmployeeID are plain Int32 columns. No relation to other tables is
        ''' declared here, so their values are not checked against anything.
        ''' </summary>
        Public ReadOnly Property fldLogTypeIDColumn() As DataColumn
            Get
                Return columnfldLogTypeID
            End Get
        End Property

        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return columnEmployeeID
            End Get
        End Property

        ''' <summary>
        ''' Throws for any index outside 0 to Count minus 1. The cast holds because
        ''' NewRowFromBuilder makes every row a LogRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As LogRow
            Get
                Return CType(Me.Rows(index), LogRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base RowChanged, RowChanging, RowDeleted and RowDeleting
        ''' events. The overrides below raise them with the row already cast to LogRow.
        ''' </summary>
        Public Event LogRowChanged As LogRowChangeEventHandler
        Public Event LogRowChanging As LogRowChangeEventHandler
        Public Event LogRowDeleted As LogRowChangeEventHandler
        Public Event LogRowDeleting As LogRowChangeEventHandler

        ''' <summary>
        ''' The row must come from NewLogRow on this table and must not already be attached.
        ''' fldLogDateTime, fldLogDescription, fldLogTypeID and EmployeeID default to DBNull and
        ''' disallow it, so assign them before adding.
        ''' </summary>
        Public Overloads Sub AddLogRow(ByVal row As LogRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Assigns every column except the key, by name. A fldLogTypeDescription or employee name
        ''' longer than 50 characters is rejected on assignment. Example: two calls on a fresh table
        ''' return rows whose fldLogID is -1 and then -2.
        ''' </summary>
        Public Overloads Function AddLogRow(ByVal fldLogDateTime As DateTime, ByVal fldLogTypeDescription As String, ByVal fldLogDescription As String, ByVal employeeFirstName As String, ByVal employeeLastName As String, ByVal fldLogTypeID As Int32, ByVal employeeID As Int32) As LogRow
            ' The key is left unset here; the column's auto-increment supplies it.
            Dim rowLogRow As LogRow = CType(Me.NewRow, LogRow)
            rowLogRow("fldLogDateTime") = fldLogDateTime
            rowLogRow("fldLogTypeDescription") = fldLogTypeDescription
            rowLogRow("fldLogDescription") = fldLogDescription
            rowLogRow("EmployeeFirstName") = employeeFirstName
            rowLogRow("EmployeeLastName") = employeeLastName
            rowLogRow("fldLogTypeID") = fldLogTypeID
            rowLogRow("EmployeeID") = employeeID
            Me.Rows.Add(rowLogRow)
            Return rowLogRow
        End Function

        ''' <summary>
        ''' The Int64 argument matches the key column's type. The one-element array matches the
        ''' single-column primary key set at the end of InitClass.
        ''' </summary>
        Public Function FindByfldLogID(ByVal fldLogID As Int64) As LogRow
            ' Returns Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {fldLogID}), LogRow)
        End Function

        ''' <summary>
        ''' Yields DataRow references, each of them a LogRow, so For Each can use LogRow as its loop
        ''' variable.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The base Clone builds a fresh LogDataTable through CreateInstance, which this table does
        ''' not override, and copies the columns and constraints without rows. InitVars then rebinds
        ''' the copy's fields; without it they would still refer to this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As LogDataTable = CType(MyBase.Clone, LogDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Binds fields by column name after the columns were created elsewhere. A missing name
        ''' leaves its field Nothing, and any accessor that uses that field then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnfldLogID = MyBase.Columns("fldLogID")
            Me.columnfldLogDateTime = MyBase.Columns("fldLogDateTime")
            Me.columnfldLogTypeDescription = MyBase.Columns("fldLogTypeDescription")
            Me.columnfldLogDescription = MyBase.Columns("fldLogDescription")
            Me.columnEmployeeFirstName = MyBase.Columns("EmployeeFirstName")
            Me.columnEmployeeLastName = MyBase.Columns("EmployeeLastName")
            Me.columnfldLogTypeID = MyBase.Columns("fldLogTypeID")
            Me.columnEmployeeID = MyBase.Columns("EmployeeID")
        End Sub

        ''' <summary>
        ''' Creates the columns in the order fldLogID, fldLogDateTime, fldLogTypeDescription,
        ''' fldLogDescription, EmployeeFirstName, EmployeeLastName, fldLogTypeID, EmployeeID. That
        ''' order is their ordinal order in rows and their element order in written XML.
        ''' </summary>
        Public Sub InitClass()
            Me.columnfldLogID = New DataColumn("fldLogID", GetType(System.Int64), "", MappingType.Element)
            Me.columnfldLogID.AllowDBNull = False
            Me.columnfldLogID.Caption = "Log ID"
            ' Unique, together with the primary key set at the end, allows only one row per
            ' fldLogID.
            Me.columnfldLogID.Unique = True
            Me.columnfldLogID.AutoIncrement = True
            ' With seed -1 and step -1, rows created locally get -1, -2 and -3 in turn, counting
            ' down in Int64.
            Me.columnfldLogID.AutoIncrementSeed = -1
            Me.columnfldLogID.AutoIncrementStep = -1
            ' These column ExtendedProperties entries are string metadata written into the XML
            ' schema. DataColumn does not act on them, so entries such as ReadOnly, Length or
            ' AllowDBNulls change no behaviour by themselves.
            Me.columnfldLogID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnfldLogID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnfldLogID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnfldLogID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnfldLogID.ExtendedProperties.Add("IsKey", "true")
            Me.columnfldLogID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnfldLogID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnfldLogID.ExtendedProperties.Add("Description", "Log ID")
            Me.columnfldLogID.ExtendedProperties.Add("Length", "10")
            Me.columnfldLogID.ExtendedProperties.Add("Decimals", "0")
            Me.columnfldLogID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnfldLogID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnfldLogID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnfldLogID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnfldLogID.ExtendedProperties.Add("Deklarit.InternalName", "fldLogID")
            Me.Columns.Add(Me.columnfldLogID)
            Me.columnfldLogDateTime = New DataColumn("fldLogDateTime", GetType(System.DateTime), "", MappingType.Element)
            Me.columnfldLogDateTime.AllowDBNull = False
            Me.columnfldLogDateTime.Caption = "Log Date Time"
            ' A fresh row has no time until one is assigned. While constraints are enforced,
            ' adding the row before then is rejected because AllowDBNull is False.
            Me.columnfldLogDateTime.DefaultValue = Convert.DBNull
            Me.columnfldLogDateTime.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnfldLogDateTime.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnfldLogDateTime.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnfldLogDateTime.ExtendedProperties.Add("IsKey", "false")
            Me.columnfldLogDateTime.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnfldLogDateTime.ExtendedProperties.Add("DeklaritType", "datetime")
            Me.columnfldLogDateTime.ExtendedProperties.Add("Description", "Log Date Time")
            Me.columnfldLogDateTime.ExtendedProperties.Add("Length", "8")
            Me.columnfldLogDateTime.ExtendedProperties.Add("Decimals", "0")
            Me.columnfldLogDateTime.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnfldLogDateTime.ExtendedProperties.Add("IsInReader", "true")
            Me.columnfldLogDateTime.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnfldLogDateTime.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnfldLogDateTime.ExtendedProperties.Add("Deklarit.InternalName", "fldLogDateTime")
            Me.Columns.Add(Me.columnfldLogDateTime)
            Me.columnfldLogTypeDescription = New DataColumn("fldLogTypeDescription", GetType(System.String), "", MappingType.Element)
            ' This description may hold DBNull, so check IsfldLogTypeDescriptionNull before
            ' reading the typed property.
            Me.columnfldLogTypeDescription.AllowDBNull = True
            Me.columnfldLogTypeDescription.Caption = "Log Type Description"
            ' MaxLength 50 makes longer assignments to this column throw ArgumentException.
            Me.columnfldLogTypeDescription.MaxLength = 50
            Me.columnfldLogTypeDescription.DefaultValue = Convert.DBNull
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("IsKey", "false")
            ' Metadata only: DataColumn.ReadOnly stays False, so the row setter can still write
            ' this column.
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Description", "Log Type Description")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Length", "50")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.InternalName", "fldLogTypeDescription")
            Me.Columns.Add(Me.columnfldLogTypeDescription)
            ' MaxLength keeps its default of -1 here, so the table accepts text of any length. The
            ' Length entry below does not limit it.
            Me.columnfldLogDescription = New DataColumn("fldLogDescription", GetType(System.String), "", MappingType.Element)
            Me.columnfldLogDescription.AllowDBNull = False
            Me.columnfldLogDescription.Caption = "Log Description"
            Me.columnfldLogDescription.DefaultValue = Convert.DBNull
            Me.columnfldLogDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnfldLogDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnfldLogDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnfldLogDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnfldLogDescription.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnfldLogDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnfldLogDescription.ExtendedProperties.Add("Description", "Log Description")
            Me.columnfldLogDescription.ExtendedProperties.Add("Length", "1000")
            Me.columnfldLogDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnfldLogDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnfldLogDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnfldLogDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnfldLogDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnfldLogDescription.ExtendedProperties.Add("Deklarit.InternalName", "fldLogDescription")
            Me.Columns.Add(Me.columnfldLogDescription)
            Me.columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(System.String), "", MappingType.Element)
            ' Like the type description, both employee name columns allow DBNull and accept at
            ' most 50 characters.
            Me.columnEmployeeFirstName.AllowDBNull = True
            Me.columnEmployeeFirstName.Caption = "Employee First Name"
            Me.columnEmployeeFirstName.MaxLength = 50
            Me.columnEmployeeFirstName.DefaultValue = Convert.DBNull
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Description", "Employee First Name")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeFirstName")
            Me.Columns.Add(Me.columnEmployeeFirstName)
            Me.columnEmployeeLastName = New DataColumn("EmployeeLastName", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeeLastName.AllowDBNull = True
            Me.columnEmployeeLastName.Caption = "Employee Last Name"
            Me.columnEmployeeLastName.MaxLength = 50
            Me.columnEmployeeLastName.DefaultValue = Convert.DBNull
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Description", "Employee Last Name")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeLastName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeLastName")
            Me.Columns.Add(Me.columnEmployeeLastName)
            ' Required, with no auto-increment, so AddLogRow or the caller must supply a value
            ' before the row is added.
            Me.columnfldLogTypeID = New DataColumn("fldLogTypeID", GetType(System.Int32), "", MappingType.Element)
            Me.columnfldLogTypeID.AllowDBNull = False
            Me.columnfldLogTypeID.Caption = "Log Type ID"
            Me.columnfldLogTypeID.DefaultValue = Convert.DBNull
            Me.columnfldLogTypeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnfldLogTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnfldLogTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnfldLogTypeID.ExtendedProperties.Add("IsKey", "false")
            Me.columnfldLogTypeID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnfldLogTypeID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnfldLogTypeID.ExtendedProperties.Add("Description", "Log Type ID")
            Me.columnfldLogTypeID.ExtendedProperties.Add("Length", "5")
            Me.columnfldLogTypeID.ExtendedProperties.Add("Decimals", "0")
            Me.columnfldLogTypeID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnfldLogTypeID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnfldLogTypeID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnfldLogTypeID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnfldLogTypeID.ExtendedProperties.Add("Deklarit.InternalName", "fldLogTypeID")
            Me.Columns.Add(Me.columnfldLogTypeID)
            ' Same rules as fldLogTypeID: a required Int32 with no usable default.
            Me.columnEmployeeID = New DataColumn("EmployeeID", GetType(System.Int32), "", MappingType.Element)
            Me.columnEmployeeID.AllowDBNull = False
            Me.columnEmployeeID.Caption = "Employee ID"
            Me.columnEmployeeID.DefaultValue = Convert.DBNull
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("IsKey", "false")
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
            ' Single-column key. FindByfldLogID searches through Rows.Find on it, and the key also
            ' keeps fldLogID unique and non-null.
            Me.PrimaryKey = New DataColumn() {Me.columnfldLogID}

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            ' Table-level metadata carried into the written schema; it does not change DataTable
            ' behaviour.
            Me.ExtendedProperties.Add("LevelName", "Log")
            Me.ExtendedProperties.Add("Description", "Log")
        End Sub

        ''' <summary>
        ''' Returns a detached LogRow with the table's defaults, whose fldLogID already holds the
        ''' next auto-increment value.
        ''' </summary>
        Public Function NewLogRow() As LogRow
            Return CType(Me.NewRow, LogRow)
        End Function

        ''' <summary>
        ''' NewRow calls this, so every row this table creates is a LogRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New LogRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row type its row arrays use.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(LogRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' LogRowChangedEvent is the backing delegate field that VB generates for the
            ' LogRowChanged event.
            If (Not Me.LogRowChangedEvent Is Nothing) Then
                RaiseEvent LogRowChanged(Me, New LogRowChangeEvent(CType(e.Row, LogRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.LogRowChangingEvent Is Nothing) Then
                ' Changing and Deleting fire before the change is applied, so an exception from a
                ' handler stops the change.
                RaiseEvent LogRowChanging(Me, New LogRowChangeEvent(CType(e.Row, LogRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.LogRowDeletedEvent Is Nothing) Then
                RaiseEvent LogRowDeleted(Me, New LogRowChangeEvent(CType(e.Row, LogRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.LogRowDeletingEvent Is Nothing) Then
                RaiseEvent LogRowDeleting(Me, New LogRowChangeEvent(CType(e.Row, LogRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Detaches the row at once instead of marking it Deleted, so a later save does not see it
        ''' as a deletion.
        ''' </summary>
        Public Sub RemoveLogRow(ByVal row As LogRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the Log table.
    ''' </summary>
    Public Class LogRow
        Inherits DataRow

        ''' <summary>
        ''' The owning table, captured once when the row is built. Each accessor looks up its column
        ''' object through it.
        ''' </summary>
        Public tableLog As LogDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableLog = CType(Me.Table, LogDataTable)
        End Sub

        ''' <summary>
        ''' The key getter has no DBNull handling of its own: a DBNull value makes CType throw
        ''' InvalidCastException directly, while the getters below turn that case into
        ''' StrongTypingException.
        ''' </summary>
        Public Property fldLogID() As Int64
            Get
                Return CType(MyBase.Item(Me.tableLog.fldLogIDColumn), Int64)
            End Get
            Set(ByVal Value As Int64)
                MyBase.Item(Me.tableLog.fldLogIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Pairs with the key getter; use it before reading fldLogID on a row that may lack a key.
        ''' </summary>
        Public Function IsfldLogIDNull() As Boolean
            Return Me.IsNull(Me.tableLog.fldLogIDColumn)
        End Function

        ''' <summary>
        ''' Reading DBNull makes CType throw InvalidCastException. That exception is rethrown as
        ''' StrongTypingException with the original as its inner exception, so check
        ''' IsfldLogDateTimeNull first.
        ''' </summary>
        Public Property fldLogDateTime() As DateTime
            Get
                Try
                    Return CType(MyBase.Item(Me.tableLog.fldLogDateTimeColumn), DateTime)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value fldLogDateTime because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As DateTime)
                MyBase.Item(Me.tableLog.fldLogDateTimeColumn) = Value
            End Set
        End Property

        Public Function IsfldLogDateTimeNull() As Boolean
            Return Me.IsNull(Me.tableLog.fldLogDateTimeColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull in the cell, after which IsfldLogDateTimeNull returns True.
        ''' </summary>
        Public Sub SetfldLogDateTimeNull()
            MyBase.Item(Me.tableLog.fldLogDateTimeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The getter follows the same DBNull-to-StrongTypingException rule, and the setter is
        ''' checked against the column's 50-character MaxLength.
        ''' </summary>
        Public Property fldLogTypeDescription() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableLog.fldLogTypeDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value fldLogTypeDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableLog.fldLogTypeDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsfldLogTypeDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableLog.fldLogTypeDescriptionColumn)
        End Function

        Public Sub SetfldLogTypeDescriptionNull()
            MyBase.Item(Me.tableLog.fldLogTypeDescriptionColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The getter follows the same DBNull rule. The setter accepts text of any length, because
        ''' this column has no MaxLength.
        ''' </summary>
        Public Property fldLogDescription() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableLog.fldLogDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value fldLogDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableLog.fldLogDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsfldLogDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableLog.fldLogDescriptionColumn)
        End Function

        Public Sub SetfldLogDescriptionNull()
            MyBase.Item(Me.tableLog.fldLogDescriptionColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The getter follows the same DBNull rule, and the setter is limited to 50 characters.
        ''' </summary>
        Public Property EmployeeFirstName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableLog.EmployeeFirstNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableLog.EmployeeFirstNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableLog.EmployeeFirstNameColumn)
        End Function

        Public Sub SetEmployeeFirstNameNull()
            MyBase.Item(Me.tableLog.EmployeeFirstNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same rules as EmployeeFirstName: DBNull reads raise StrongTypingException, and writes
        ''' are limited to 50 characters.
        ''' </summary>
        Public Property EmployeeLastName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableLog.EmployeeLastNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableLog.EmployeeLastNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeLastNameNull() As Boolean
            Return Me.IsNull(Me.tableLog.EmployeeLastNameColumn)
        End Function

        Public Sub SetEmployeeLastNameNull()
            MyBase.Item(Me.tableLog.EmployeeLastNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The Int32 getter follows the same rule: DBNull leads to InvalidCastException, which is
        ''' rethrown as StrongTypingException.
        ''' </summary>
        Public Property fldLogTypeID() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableLog.fldLogTypeIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value fldLogTypeID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableLog.fldLogTypeIDColumn) = Value
            End Set
        End Property

        Public Function IsfldLogTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableLog.fldLogTypeIDColumn)
        End Function

        Public Sub SetfldLogTypeIDNull()
            MyBase.Item(Me.tableLog.fldLogTypeIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same DBNull handling as fldLogTypeID; the value is stored as Int32.
        ''' </summary>
        Public Property EmployeeID() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableLog.EmployeeIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableLog.EmployeeIDColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeIDNull() As Boolean
            Return Me.IsNull(Me.tableLog.EmployeeIDColumn)
        End Function

        Public Sub SetEmployeeIDNull()
            MyBase.Item(Me.tableLog.EmployeeIDColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class LogRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Set only by the constructor, and read through the read-only Row and Action properties.
        ''' </summary>
        Public eventRow As LogRow
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As LogRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As LogRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Passes on the DataRowAction from the base event arguments, such as Add, Change or
        ''' Delete.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Signature shared by all four typed row events of LogDataTable.
    ''' </summary>
    Public Delegate Sub LogRowChangeEventHandler(ByVal sender As Object, ByVal e As LogRowChangeEvent)

End Class
