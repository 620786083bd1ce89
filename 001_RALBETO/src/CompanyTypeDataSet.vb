' Defines a typed DataSet holding one CompanyType table, along with its typed table, typed row,
' row-change event arguments and the handler delegate for them. InitClass builds the table's
' columns, key and metadata once for a new set. InitVars re-binds the typed table and column
' fields by name whenever the schema arrives another way: cloning, XML reading or binary
' deserialization. The typed accessors depend on those fields, so InitVars must follow each such
' path. The table creates its rows through NewRowFromBuilder, so they are CompanyTypeRow objects
' that keep a reference to their table, and it forwards row changes as typed events after the base
' DataTable has handled them.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Serializable lets binary serialization reach the protected constructor that takes
''' SerializationInfo; the Designer attribute names the type used for this class at design time.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class CompanyTypeDataSet
    Inherits DataSet

	''' <summary>
	''' Points at the CompanyType table in Tables. InitClass sets it for a new set and InitVars
	''' after cloning or deserializing; it is Nothing if no table of that name exists.
	''' </summary>
	Public tableCompanyType As CompanyTypeDataTable

	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property CompanyType() As CompanyTypeDataTable
		Get
			Return tableCompanyType
		End Get
	End Property

    ''' <summary>
    ''' A new, empty set gets its table and metadata from InitClass.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Writes this set's schema to an in-memory stream and parses it back as an XmlSchema. The
    ''' stream is rewound to position 0 first, otherwise the read would start at the end and find no
    ''' schema.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        GetSchemaSerializable = System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Reset clears the current contents, then the XML is read into a plain DataSet. An empty typed
    ''' table with the same name is added here, copying only table-level settings, and the set-level
    ''' properties are copied across. Merge with MissingSchemaAction.Add then brings in the columns
    ''' and rows, since the typed table starts with none. InitVars runs last so the typed fields
    ''' point at the merged columns.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        If (Not ds.Tables("CompanyType") Is Nothing) Then
            Me.Tables.Add(New CompanyTypeDataTable(ds.Tables("CompanyType")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Binary deserialization constructor. When the info carries an XmlSchema string, the schema is
    ''' rebuilt the same way as in ReadXmlSerializable but without data; otherwise InitClass builds
    ''' the default schema. In both cases GetSerializationData then loads the serialized contents
    ''' into the tables.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("CompanyType") Is Nothing) Then
                Me.Tables.Add(New CompanyTypeDataTable(ds.Tables("CompanyType")))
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
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the default schema: names the set, adds a freshly built CompanyType table and records
    ''' metadata as extended properties, which nothing in this class reads back.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "CompanyTypeDataSet"
        Me.Namespace = "http://www.tempuri.org/CompanyType"
        Me.tableCompanyType = New CompanyTypeDataTable()
        Me.Tables.Add(Me.tableCompanyType)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "CompanyTypeDataAdapter") 'Dataadpater that retrieves data from database into this dataset
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2042") 'For role based security
        Me.ExtendedProperties.Add("DataSetName", "CompanyTypeDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICompanyTypeDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "CompanyType")
        Me.ExtendedProperties.Add("ObjectDescription", "CompanyType")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")

    End Sub

    ''' <summary>
    ''' MyBase.Clone copies the schema into a new instance of this type; InitVars then binds
    ''' tableCompanyType by name to the table inside the clone.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As CompanyTypeDataSet = CType(MyBase.Clone, CompanyTypeDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Binds the field by table name; if the table exists but is not a CompanyTypeDataTable, the
    ''' cast throws InvalidCastException. The table's own InitVars then binds its column fields.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableCompanyType = CType(MyBase.Tables("CompanyType"), CompanyTypeDataTable)
        If (Not Me.tableCompanyType Is Nothing) Then
            Me.tableCompanyType.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps design-time code generation from persisting the Tables collection,
    ''' since the constructor rebuilds it through InitClass; Relations below is handled the same
    ''' way.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Follows the ShouldSerialize naming convention, so the designer also skips writing the
    ''' CompanyType property.
    ''' </summary>
    Private Function ShouldSerializeCompanyType() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed table for CompanyType. It enumerates its Rows collection directly, so a For Each over
    ''' the table yields its rows.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyTypeDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Public column fields set by InitClass or InitVars; the typed row reads through them, so
        ''' they must be bound before any row property is used.
        ''' </summary>
        Public columnCompanyTypeID As DataColumn
        Public columnCompanyTypeDesc As DataColumn
        Public columnCompanyTypeInactive As DataColumn

        ''' <summary>
        ''' Used by the owning set's InitClass: names the table CompanyType and builds its columns.
        ''' </summary>
        Friend Sub New()
            MyBase.New("CompanyType")
            InitClass()
        End Sub

        ''' <summary>
        ''' Deserializing constructor: the base restores the columns, then InitVars binds the fields
        ''' to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Creates an empty table that copies only table-level settings from table; columns and
        ''' rows come later through Merge. CaseSensitive, Locale and Namespace are copied only where
        ''' they differ from the source's DataSet, so values the source merely inherited stay
        ''' inherited here. The table argument must belong to a DataSet, since table.DataSet is read
        ''' without a check.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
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
        ''' Same as Rows.Count, so it includes rows marked deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property


        Public ReadOnly Property CompanyTypeIDColumn() As DataColumn
            Get
                Return columnCompanyTypeID
            End Get
        End Property

        Public ReadOnly Property CompanyTypeDescColumn() As DataColumn
            Get
                Return columnCompanyTypeDesc
            End Get
        End Property

        Public ReadOnly Property CompanyTypeInactiveColumn() As DataColumn
            Get
                Return columnCompanyTypeInactive
            End Get
        End Property


        ''' <summary>
        ''' Casts the row at a position in Rows; an index outside 0 to Count - 1 throws from the
        ''' Rows indexer.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As CompanyTypeRow
            Get
                Return CType(Me.Rows(index), CompanyTypeRow)
            End Get
        End Property


		''' <summary>
		''' Typed counterparts of the DataTable row events, raised by the OnRowChanged,
		''' OnRowChanging, OnRowDeleted and OnRowDeleting overrides below.
		''' </summary>
		Public Event CompanyTypeRowChanged As CompanyTypeRowChangeEventHandler
		Public Event CompanyTypeRowChanging As CompanyTypeRowChangeEventHandler
		Public Event CompanyTypeRowDeleted As CompanyTypeRowChangeEventHandler
		Public Event CompanyTypeRowDeleting As CompanyTypeRowChangeEventHandler


        Public Overloads Sub AddCompanyTypeRow(ByVal row As CompanyTypeRow)
            Me.Rows.Add(row)
        End Sub


        ''' <summary>
        ''' The ID is left unset, so AutoIncrement supplies it. In an empty table the first row
        ''' added this way gets -1 and the next -2.
        ''' </summary>
        Public Overloads Function AddCompanyTypeRow(ByVal companyTypeDesc As String, ByVal companyTypeInactive As Boolean) As CompanyTypeRow
            Dim rowCompanyTypeRow As CompanyTypeRow = CType(Me.NewRow, CompanyTypeRow)
            rowCompanyTypeRow("CompanyTypeDesc") = companyTypeDesc
            rowCompanyTypeRow("CompanyTypeInactive") = companyTypeInactive

            Me.Rows.Add(rowCompanyTypeRow)
            Return rowCompanyTypeRow
        End Function


        ''' <summary>
        ''' Looks the row up through the primary key set in InitClass; returns Nothing when no row
        ''' has that ID.
        ''' </summary>
        Public Function FindByCompanyTypeID(ByVal companyTypeID As Int16) As CompanyTypeRow
            Return CType(Me.Rows.Find(New Object() {companyTypeID}), CompanyTypeRow)
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Clone copies the schema only; InitVars then points the clone's column fields at its own
        ''' columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As CompanyTypeDataTable = CType(MyBase.Clone, CompanyTypeDataTable)
            cln.InitVars()
            Return cln
        End Function


        ''' <summary>
        ''' Binds the column fields by name. A missing column leaves its field Nothing, and typed
        ''' row access through that field then throws.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnCompanyTypeID = MyBase.Columns("CompanyTypeID")
            Me.columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
            Me.columnCompanyTypeInactive = MyBase.Columns("CompanyTypeInactive")
        End Sub

        ''' <summary>
        ''' Builds the three columns and the key once per new table; calling it again would add
        ''' columns with names already in use and throw.
        ''' </summary>
        Public Sub InitClass()

            Me.columnCompanyTypeID = New DataColumn("CompanyTypeID", GetType(System.Int16), "", MappingType.Element)
            Me.columnCompanyTypeID.AllowDBNull = False
            Me.columnCompanyTypeID.Caption = "Company Type ID"
            Me.columnCompanyTypeID.Unique = True
            ' With seed -1 and step -1, locally added rows are numbered -1, -2, -3 and so on.
            Me.columnCompanyTypeID.AutoIncrement = True
            Me.columnCompanyTypeID.AutoIncrementSeed = -1
            Me.columnCompanyTypeID.AutoIncrementStep = -1
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTypeID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnCompanyTypeID.ExtendedProperties.Add("IsKey", "true")
            Me.columnCompanyTypeID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyTypeID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Description", "Company Type ID")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Length", "2")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTypeID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyTypeID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTypeID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeID")
            Me.Columns.Add(Me.columnCompanyTypeID)
            Me.columnCompanyTypeDesc = New DataColumn("CompanyTypeDesc", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyTypeDesc.AllowDBNull = False
            Me.columnCompanyTypeDesc.Caption = "Company Type"
            Me.columnCompanyTypeDesc.MaxLength = 50
            ' A new row starts with a null description, and AllowDBNull False makes Rows.Add
            ' reject the row until a value is set.
            Me.columnCompanyTypeDesc.DefaultValue = Convert.DBNull
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Description", "Company Type")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTypeDesc.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeDesc")
            Me.Columns.Add(Me.columnCompanyTypeDesc)
            Me.columnCompanyTypeInactive = New DataColumn("CompanyTypeInactive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCompanyTypeInactive.AllowDBNull = False
            Me.columnCompanyTypeInactive.Caption = "Company Type Inactive"
            ' Unlike the description, a new row starts as active (False), so it can be added
            ' without setting this column.
            Me.columnCompanyTypeInactive.DefaultValue = False
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("Description", "Inactive")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("Length", "1")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTypeInactive.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTypeInactive")
            Me.Columns.Add(Me.columnCompanyTypeInactive)
            ' The key on CompanyTypeID is what lets FindByCompanyTypeID use Rows.Find, which
            ' throws MissingPrimaryKeyException without it.
            Me.PrimaryKey = New DataColumn() {Me.columnCompanyTypeID}

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "CompanyType")
			Me.ExtendedProperties.Add("Description", "CompanyType")
			Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub


        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast succeeds; the row stays detached
        ''' until it is passed to AddCompanyTypeRow.
        ''' </summary>
        Public Function NewCompanyTypeRow() As CompanyTypeRow
            Dim rowCompanyTypeRow As CompanyTypeRow = CType(Me.NewRow, CompanyTypeRow)
            Return rowCompanyTypeRow
        End Function

        ''' <summary>
        ''' Makes the rows this table creates CompanyTypeRow objects, which the typed casts
        ''' throughout rely on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CompanyTypeRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(CompanyTypeRow)
        End Function

        ''' <summary>
        ''' Base handling runs first, then the typed event is raised only if a handler is attached.
        ''' CompanyTypeRowChangedEvent is the backing field VB generates for the event, and the
        ''' three overrides below follow the same pattern.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.CompanyTypeRowChangedEvent Is Nothing) Then
                RaiseEvent CompanyTypeRowChanged(Me, New CompanyTypeRowChangeEvent(CType(e.Row, CompanyTypeRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.CompanyTypeRowChangingEvent Is Nothing) Then
                RaiseEvent CompanyTypeRowChanging(Me, New CompanyTypeRowChangeEvent(CType(e.Row, CompanyTypeRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.CompanyTypeRowDeletedEvent Is Nothing) Then
                RaiseEvent CompanyTypeRowDeleted(Me, New CompanyTypeRowChangeEvent(CType(e.Row, CompanyTypeRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.CompanyTypeRowDeletingEvent Is Nothing) Then
                RaiseEvent CompanyTypeRowDeleting(Me, New CompanyTypeRowChangeEvent(CType(e.Row, CompanyTypeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out immediately instead of marking it Deleted, so it is no
        ''' longer tracked as a pending change.
        ''' </summary>
        Public Sub RemoveCompanyTypeRow(ByVal row As CompanyTypeRow)
            Me.Rows.Remove(row)
        End Sub


    End Class


    ''' <summary>
    ''' Typed row: each property reads or writes the underlying DataRow through the column fields of
    ''' its table.
    ''' </summary>
    Public Class CompanyTypeRow
        Inherits DataRow

        Public tableCompanyType As CompanyTypeDataTable


        ''' <summary>
        ''' Caches the owning table, taken from the builder, for the property accessors.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableCompanyType = CType(Me.Table, CompanyTypeDataTable)
        End Sub


        ''' <summary>
        ''' Unlike the other getters there is no InvalidCastException handling here; the column
        ''' disallows nulls.
        ''' </summary>
        Public Property CompanyTypeID() As Int16
            Get
                Return CType(MyBase.Item(Me.tableCompanyType.CompanyTypeIDColumn), Int16)
            End Get
            Set(ByVal Value As Int16)
                MyBase.Item(Me.tableCompanyType.CompanyTypeIDColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableCompanyType.CompanyTypeIDColumn)
        End Function


        Public Property CompanyTypeDesc() As String
            Get
                ' CType of DBNull to String throws InvalidCastException, which is rewrapped as
                ' StrongTypingException with the original as its inner exception; call
                ' IsCompanyTypeDescNull first to avoid it.
                Try
                    Return CType(MyBase.Item(Me.tableCompanyType.CompanyTypeDescColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTypeDesc because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableCompanyType.CompanyTypeDescColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTypeDescNull() As Boolean
            Return Me.IsNull(Me.tableCompanyType.CompanyTypeDescColumn)
        End Function

        Public Sub SetCompanyTypeDescNull()
            MyBase.Item(Me.tableCompanyType.CompanyTypeDescColumn) = Convert.DBNull
        End Sub


        Public Property CompanyTypeInactive() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyType.CompanyTypeInactiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTypeInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableCompanyType.CompanyTypeInactiveColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTypeInactiveNull() As Boolean
            Return Me.IsNull(Me.tableCompanyType.CompanyTypeInactiveColumn)
        End Function

        Public Sub SetCompanyTypeInactiveNull()
            MyBase.Item(Me.tableCompanyType.CompanyTypeInactiveColumn) = Convert.DBNull
        End Sub


    End Class


    ''' <summary>
    ''' Event arguments pairing the affected row with the DataRowAction reported by the base event.
    ''' </summary>
    Public Class CompanyTypeRowChangeEvent
        Inherits EventArgs

        Public eventRow As CompanyTypeRow
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As CompanyTypeRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub


        Public ReadOnly Property Row() As CompanyTypeRow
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
    ''' Signature shared by all four typed row events of CompanyTypeDataTable.
    ''' </summary>
    Public Delegate Sub CompanyTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As CompanyTypeRowChangeEvent)

End Class
