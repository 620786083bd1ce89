Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the single LogType table that LogTypeDataAdapter loads and saves.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class LogTypeDataSet
    Inherits DataSet

    Public tableLogType As LogTypeDataTable

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property LogType() As LogTypeDataTable
        Get
            Return tableLogType
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Builds the schema by writing this set's schema to an in-memory stream and reading it back as
    ''' an XmlSchema. Resetting Position to 0 is required, because otherwise the reader would start
    ''' at the end of what was just written and find nothing.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        GetSchemaSerializable = System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' The whole XML is first read into a plain DataSet. Only an empty typed table shell is added,
    ''' since its constructor copies just the settings, and then the set-level properties are
    ''' copied. After that, Merge brings in the columns and rows, and InitVars rebinds the fields.
    ''' If the XML has no LogType table, no typed table is added and tableLogType ends up Nothing.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables, so the incoming XML replaces the contents.
        Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        If (Not ds.Tables("LogType") Is Nothing) Then
            Me.Tables.Add(New LogTypeDataTable(ds.Tables("LogType")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' Passing False for preserveChanges, together with MissingSchemaAction.Add, lets Merge
        ' create the columns the empty typed shell lacks. This is the only way the shell gets its
        ' columns here.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' The table in Tables is now a different instance from any one InitClass created, so the
        ' cached table and column fields must be looked up again by name.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' This is the deserialization constructor. When an "XmlSchema" entry is present, the schema is
    ''' rebuilt from it the same way ReadXmlSerializable does, using schema only and no rows.
    ''' Otherwise InitClass builds the default two-column schema.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("LogType") Is Nothing) Then
                Me.Tables.Add(New LogTypeDataTable(ds.Tables("LogType")))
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
        ' This must run after a schema exists, because it loads the serialized data into whichever
        ' schema the branch above built.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Sets the fixed set name and namespace and creates the single table. The extended properties
    ''' are plain string metadata stored with the set, and no code in this class reads them.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "LogTypeDataSet"
        Me.Namespace = "http://www.tempuri.org/LogType"
        Me.tableLogType = New LogTypeDataTable()
        Me.Tables.Add(Me.tableLogType)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "LogTypeDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "LogTypeDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ILogTypeDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "LogType")
        Me.ExtendedProperties.Add("ObjectDescription", "LogType")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    ''' <summary>
    ''' The base Clone copies the schema but not the rows. InitVars then re-reads the table from the
    ''' copy's own Tables collection, so that the clone's typed field does not keep pointing at this
    ''' set's table.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As LogTypeDataSet = CType(MyBase.Clone, LogTypeDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by the name "LogType". If no such table exists, the result is Nothing and
    ''' column binding is skipped. If a table with that name exists but is a plain DataTable, the
    ''' CType throws InvalidCastException.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableLogType = CType(MyBase.Tables("LogType"), LogTypeDataTable)
        If (Not Me.tableLogType Is Nothing) Then
            Me.tableLogType.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False from this and from ShouldSerializeRelations keeps designer serialization
    ''' from persisting the collections themselves.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Follows the ShouldSerialize&lt;Property&gt; naming pattern, so that designer serialization
    ''' skips the LogType property.
    ''' </summary>
    Private Function ShouldSerializeLogType() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed LogType table: the ID the caller gives (key) and its description.
    ''' </summary>
    <Serializable()> _
    Public Class LogTypeDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' These column fields are set by InitClass for a freshly built table, or by InitVars (by
        ''' column name) after deserialization or cloning. The typed row properties reach the
        ''' columns only through these fields.
        ''' </summary>
        Public columnfldLogTypeID As DataColumn
        Public columnfldLogTypeDescription As DataColumn

        Friend Sub New()
            MyBase.New("LogType")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data. InitVars then binds
        ''' the column fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' Each setting is copied only when it differs from the source table's DataSet, so
            ' otherwise the table takes the value of the set it joins. Because table.DataSet is
            ' dereferenced, the source table must belong to a DataSet, which holds for both
            ' callers, since each passes ds.Tables("LogType").
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string names, for example "en-US" against "en-US",
            ' rather than by reference.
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

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property fldLogTypeIDColumn() As DataColumn
            Get
                Return columnfldLogTypeID
            End Get
        End Property

        Public ReadOnly Property fldLogTypeDescriptionColumn() As DataColumn
            Get
                Return columnfldLogTypeDescription
            End Get
        End Property

        ''' <summary>
        ''' Because this is the default property, table(0) returns a typed row. An index outside 0
        ''' to Count-1 throws from the Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As LogTypeRow
            Get
                Return CType(Me.Rows(index), LogTypeRow)
            End Get
        End Property

        ''' <summary>
        ''' These events are raised by the OnRow* overrides below, always after the base DataTable
        ''' events have been raised.
        ''' </summary>
        Public Event LogTypeRowChanged As LogTypeRowChangeEventHandler
        Public Event LogTypeRowChanging As LogTypeRowChangeEventHandler
        Public Event LogTypeRowDeleted As LogTypeRowChangeEventHandler
        Public Event LogTypeRowDeleting As LogTypeRowChangeEventHandler

        Public Overloads Sub AddLogTypeRow(ByVal row As LogTypeRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' NewRow yields a LogTypeRow because of NewRowFromBuilder. Rows.Add enforces the primary
        ''' key, so adding ID 3 twice throws ConstraintException. A description longer than 50
        ''' characters is rejected by the column's MaxLength.
        ''' </summary>
        Public Overloads Function AddLogTypeRow(ByVal fldLogTypeID As Int32, ByVal fldLogTypeDescription As String) As LogTypeRow
            Dim rowLogTypeRow As LogTypeRow = CType(Me.NewRow, LogTypeRow)
            rowLogTypeRow("fldLogTypeID") = fldLogTypeID
            rowLogTypeRow("fldLogTypeDescription") = fldLogTypeDescription
            Me.Rows.Add(rowLogTypeRow)
            Return rowLogTypeRow
        End Function

        ''' <summary>
        ''' Rows.Find relies on the PrimaryKey that InitClass sets on fldLogTypeID.
        ''' </summary>
        Public Function FindByfldLogTypeID(ByVal fldLogTypeID As Int32) As LogTypeRow
            ' Returns Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {fldLogTypeID}), LogTypeRow)
        End Function

        ''' <summary>
        ''' For Each over the table yields the rows themselves, each a LogTypeRow, although it is
        ''' typed as Object.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The base Clone copies the columns but not the rows. InitVars rebinds the column fields
        ''' to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As LogTypeDataTable = CType(MyBase.Clone, LogTypeDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Each lookup returns Nothing when a column of that name is absent, for example when the
        ''' table was rebuilt from a schema that lacks it.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnfldLogTypeID = MyBase.Columns("fldLogTypeID")
            Me.columnfldLogTypeDescription = MyBase.Columns("fldLogTypeDescription")
        End Sub

        ''' <summary>
        ''' Both columns must be added before PrimaryKey is set, because key columns have to belong
        ''' to the table. With DefaultValue set to DBNull and AllowDBNull set to False, a new row
        ''' must receive both values before Rows.Add, or the add fails with NoNullAllowedException.
        ''' </summary>
        Public Sub InitClass()
            ' Of everything configured here, the DataTable enforces only AllowDBNull, the key, and
            ' the description's MaxLength. The ExtendedProperties entries such as "Length" are
            ' inert strings.
            Me.columnfldLogTypeID = New DataColumn("fldLogTypeID", GetType(System.Int32), "", MappingType.Element)
            Me.columnfldLogTypeID.AllowDBNull = False
            Me.columnfldLogTypeID.Caption = "Log Type ID"
            Me.columnfldLogTypeID.DefaultValue = Convert.DBNull
            Me.columnfldLogTypeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnfldLogTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnfldLogTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnfldLogTypeID.ExtendedProperties.Add("IsKey", "true")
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
            Me.columnfldLogTypeDescription = New DataColumn("fldLogTypeDescription", GetType(System.String), "", MappingType.Element)
            Me.columnfldLogTypeDescription.AllowDBNull = False
            Me.columnfldLogTypeDescription.Caption = "Log Type Description"
            ' Assigning a string of 51 or more characters to this column throws ArgumentException.
            Me.columnfldLogTypeDescription.MaxLength = 50
            Me.columnfldLogTypeDescription.DefaultValue = Convert.DBNull
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Description", "Log Type Description")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Length", "50")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnfldLogTypeDescription.ExtendedProperties.Add("Deklarit.InternalName", "fldLogTypeDescription")
            Me.Columns.Add(Me.columnfldLogTypeDescription)
            ' Setting the key also makes fldLogTypeID unique, which is what Rows.Find and the
            ' duplicate check in Rows.Add use.
            Me.PrimaryKey = New DataColumn() {Me.columnfldLogTypeID}

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "LogType")
            Me.ExtendedProperties.Add("Description", "LogType")
        End Sub

        ''' <summary>
        ''' The returned row is detached. Set both fields, then pass it to AddLogTypeRow(row) so
        ''' that it joins the table.
        ''' </summary>
        Public Function NewLogTypeRow() As LogTypeRow
            Return CType(Me.NewRow, LogTypeRow)
        End Function

        ''' <summary>
        ''' Every row created through NewRow comes from here, which is why the casts in Item,
        ''' FindByfldLogTypeID and the event overrides succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New LogTypeRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(LogTypeRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.LogTypeRowChangedEvent Is Nothing) Then
                RaiseEvent LogTypeRowChanged(Me, New LogTypeRowChangeEvent(CType(e.Row, LogTypeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Any exception thrown by a handler of either the base event or the typed event propagates
        ''' out of the call that changed the row.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.LogTypeRowChangingEvent Is Nothing) Then
                RaiseEvent LogTypeRowChanging(Me, New LogTypeRowChangeEvent(CType(e.Row, LogTypeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By the time this runs, the row has no current version. Handlers that read fldLogTypeID
        ''' or fldLogTypeDescription on e.Row will therefore throw.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.LogTypeRowDeletedEvent Is Nothing) Then
                RaiseEvent LogTypeRowDeleted(Me, New LogTypeRowChangeEvent(CType(e.Row, LogTypeRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.LogTypeRowDeletingEvent Is Nothing) Then
                RaiseEvent LogTypeRowDeleting(Me, New LogTypeRowChangeEvent(CType(e.Row, LogTypeRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove both deletes the row and accepts the change at once. The row leaves the
        ''' table without being marked Deleted, so a later update does not see it as a deletion.
        ''' </summary>
        Public Sub RemoveLogTypeRow(ByVal row As LogTypeRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the LogType table.
    ''' </summary>
    Public Class LogTypeRow
        Inherits DataRow

        ''' <summary>
        ''' Taken from Me.Table in the constructor. Every typed property resolves its column through
        ''' this table's column fields.
        ''' </summary>
        Public tableLogType As LogTypeDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableLogType = CType(Me.Table, LogTypeDataTable)
        End Sub

        ''' <summary>
        ''' The getter uses a plain CType. If the value is DBNull, which can happen on a detached
        ''' row before the value is set, the InvalidCastException reaches the caller unwrapped,
        ''' unlike with the description.
        ''' </summary>
        Public Property fldLogTypeID() As Int32
            Get
                Return CType(MyBase.Item(Me.tableLogType.fldLogTypeIDColumn), Int32)
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableLogType.fldLogTypeIDColumn) = Value
            End Set
        End Property

        Public Function IsfldLogTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableLogType.fldLogTypeIDColumn)
        End Function

        ''' <summary>
        ''' A DBNull value makes the CType throw InvalidCastException, and the getter rethrows it as
        ''' StrongTypingException. Call IsfldLogTypeDescriptionNull first when the value may be
        ''' DBNull.
        ''' </summary>
        Public Property fldLogTypeDescription() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableLogType.fldLogTypeDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value fldLogTypeDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableLogType.fldLogTypeDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsfldLogTypeDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableLogType.fldLogTypeDescriptionColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull in the description. Afterwards IsfldLogTypeDescriptionNull returns True
        ''' and the fldLogTypeDescription getter throws StrongTypingException.
        ''' </summary>
        Public Sub SetfldLogTypeDescriptionNull()
            MyBase.Item(Me.tableLogType.fldLogTypeDescriptionColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class LogTypeRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' These public fields back the read-only Row and Action properties, so assigning them
        ''' changes what those properties return.
        ''' </summary>
        Public eventRow As LogTypeRow
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As LogTypeRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As LogTypeRow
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
    ''' This signature is shared by all four typed row events: LogTypeRowChanged,
    ''' LogTypeRowChanging, LogTypeRowDeleted and LogTypeRowDeleting.
    ''' </summary>
    Public Delegate Sub LogTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As LogTypeRowChangeEvent)

End Class
