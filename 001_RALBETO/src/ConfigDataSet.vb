Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the single Config table of settings that ConfigDataAdapter loads and saves.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class ConfigDataSet
    Inherits DataSet

    ''' <summary>
    ''' The typed handle on the set's Config table. InitClass and InitVars keep it pointing at the
    ''' table in Tables, and after Reset it refers to a discarded table until InitVars runs again.
    ''' </summary>
    Public tableConfig As ConfigDataTable

    ''' <summary>
    ''' Content visibility lets a designer persist the table's contents through this property, while
    ''' ShouldSerializeTables keeps the Tables collection itself out of generated code.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Config() As ConfigDataTable
        Get
            Return tableConfig
        End Get
    End Property

    ''' <summary>
    ''' A new set always starts with one empty, typed Config table built by InitClass.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written out as XSD text into a memory buffer and then parsed back into the
        ' XmlSchema object that XML serialization asks for when it describes this type.
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        GetSchemaSerializable = System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables, so the incoming XML replaces the contents.
        Reset()
        ' Reading into a plain, untyped DataSet first yields the schema and rows as ordinary
        ' tables, which the typed table then absorbs.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        If (Not ds.Tables("Config") Is Nothing) Then
            ' The typed table is registered under the name Config before the Merge, so Merge
            ' matches it by name and fills it. Without it, Merge would create a plain DataTable,
            ' and the cast in InitVars would then throw InvalidCastException.
            Me.Tables.Add(New ConfigDataTable(ds.Tables("Config")))
        End If
        ' Set-level settings are copied before the Merge, so the merged rows are compared under
        ' the source's case, locale and constraint rules.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' preserveChanges False lets incoming values overwrite existing ones.
        ' MissingSchemaAction.Add creates the columns the empty typed table lacks, which is how
        ' fldConfigKey and fldConfigValue come into being on this path.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Rebinds tableConfig and the column handles to the merged objects; skipping it leaves
        ' them on the table Reset discarded.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Runtime deserialization entry point: the schema string stored under XmlSchema decides how
    ''' the table is rebuilt before the row data is read.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("Config") Is Nothing) Then
                Me.Tables.Add(New ConfigDataTable(ds.Tables("Config")))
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
            ' With no stored schema, it falls back to the same empty typed table that a new set
            ' gets.
            Me.InitClass()
        End If
        ' Loads the serialized rows last, into whichever table the branch above prepared.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the default shape: a fixed set name and namespace, the typed Config table, and
    ''' descriptive name/value strings.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "ConfigDataSet"
        Me.Namespace = "http://www.tempuri.org/Config"
        Me.tableConfig = New ConfigDataTable()
        Me.Tables.Add(Me.tableConfig)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "ConfigDataAdapter")
        ' These pairs are descriptive metadata only in this code; as extended properties, they are
        ' written into the XML schema along with the set.
        Me.ExtendedProperties.Add("DataSetName", "ConfigDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IConfigDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "Config")
        Me.ExtendedProperties.Add("ObjectDescription", "Config")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    Public Overrides Function Clone() As DataSet
        ' The base clone copies the schema into fresh table objects, so InitVars must re-read the
        ' clone's tableConfig from the clone's own Tables.
        Dim cln As ConfigDataSet = CType(MyBase.Clone, ConfigDataSet)
        cln.InitVars()
        Return cln
    End Function

    Friend Sub InitVars()
        ' This is Nothing when no table is named Config, and the cast throws InvalidCastException
        ' if that table is a plain DataTable rather than a ConfigDataTable.
        Me.tableConfig = CType(MyBase.Tables("Config"), ConfigDataTable)
        If (Not Me.tableConfig Is Nothing) Then
            Me.tableConfig.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False here and in the two functions below stops designer code generation from
    ''' emitting Tables, Relations or Config on their own; the contents travel through the
    ''' schema-based serialization instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeConfig() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed Config table: a setting's name (String key) and its value.
    ''' </summary>
    <Serializable()> _
    Public Class ConfigDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Column handles cached by InitClass or InitVars, so row accessors index by column object
        ''' rather than by name. Both are Nothing until one of those methods runs.
        ''' </summary>
        Public columnfldConfigKey As DataColumn
        Public columnfldConfigValue As DataColumn

        ''' <summary>
        ''' Builds a ready-to-use table with both columns and the primary key in place.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Config")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns, so InitVars only has to look them up again by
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
            ' Only the name goes to the base constructor. table.DataSet must not be Nothing, since
            ' each setting below is compared against it.
            MyBase.New(table.TableName)
            ' A setting is copied only when the source table overrides its DataSet's value;
            ' matching values are left to be inherited from the set this table joins. Example: a
            ' table with CaseSensitive True inside a set with False copies True.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name, so en-US against fr-FR counts as a difference
            ' and is copied.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' These three are copied as they stand, with no comparison.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Same as Rows.Count, so rows marked Deleted but not yet accepted still count.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property fldConfigKeyColumn() As DataColumn
            Get
                Return columnfldConfigKey
            End Get
        End Property

        Public ReadOnly Property fldConfigValueColumn() As DataColumn
            Get
                Return columnfldConfigValue
            End Get
        End Property

        ''' <summary>
        ''' The index runs from 0 to Count - 1 in Rows order. The cast succeeds because
        ''' NewRowFromBuilder makes every row a ConfigRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ConfigRow
            Get
                Return CType(Me.Rows(index), ConfigRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the DataTable row events, raised from the On... overrides below.
        ''' </summary>
        Public Event ConfigRowChanged As ConfigRowChangeEventHandler
        Public Event ConfigRowChanging As ConfigRowChangeEventHandler
        Public Event ConfigRowDeleted As ConfigRowChangeEventHandler
        Public Event ConfigRowDeleting As ConfigRowChangeEventHandler

        ''' <summary>
        ''' Adds a row obtained from NewConfigRow. Both fields must already hold values, since
        ''' neither column allows DBNull.
        ''' </summary>
        Public Overloads Sub AddConfigRow(ByVal row As ConfigRow)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddConfigRow(ByVal fldConfigKey As String, ByVal fldConfigValue As String) As ConfigRow
            ' NewRow yields a detached ConfigRow whose fields start as DBNull, the columns'
            ' DefaultValue.
            Dim rowConfigRow As ConfigRow = CType(Me.NewRow, ConfigRow)
            rowConfigRow("fldConfigKey") = fldConfigKey
            rowConfigRow("fldConfigValue") = fldConfigValue
            ' With constraints enforced, Rows.Add throws ConstraintException for a key already
            ' present. A key longer than 50 characters has already been refused at the assignment
            ' above.
            Me.Rows.Add(rowConfigRow)
            Return rowConfigRow
        End Function

        ''' <summary>
        ''' Looks up by the primary key set in InitClass. Matching follows the table's CaseSensitive
        ''' setting, so with it False, 'Theme' and 'theme' find the same row.
        ''' </summary>
        Public Function FindByfldConfigKey(ByVal fldConfigKey As String) As ConfigRow
            ' Returns Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {fldConfigKey}), ConfigRow)
        End Function

        ''' <summary>
        ''' Enumerates the DataRow objects in Rows, so For Each yields rows that can be cast to
        ''' ConfigRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        Public Overrides Function Clone() As DataTable
            ' The base clone copies structure but no rows; InitVars then rebinds the clone's
            ' column handles to its own columns.
            Dim cln As ConfigDataTable = CType(MyBase.Clone, ConfigDataTable)
            cln.InitVars()
            Return cln
        End Function

        Friend Sub InitVars()
            ' Each handle is looked up by name; a missing column leaves it Nothing, and the row
            ' accessors that use it then fail.
            Me.columnfldConfigKey = MyBase.Columns("fldConfigKey")
            Me.columnfldConfigValue = MyBase.Columns("fldConfigValue")
        End Sub

        Public Sub InitClass()
            ' These column names are also the keys AddConfigRow writes by, so renaming one means
            ' changing every string use.
            Me.columnfldConfigKey = New DataColumn("fldConfigKey", GetType(System.String), "", MappingType.Element)
            Me.columnfldConfigKey.AllowDBNull = False
            Me.columnfldConfigKey.Caption = "Config Key"
            ' DataTable enforces this limit: assigning a key longer than 50 characters throws
            ' ArgumentException.
            Me.columnfldConfigKey.MaxLength = 50
            ' A DBNull default together with AllowDBNull False means every new row must be given a
            ' key before it can be added.
            Me.columnfldConfigKey.DefaultValue = Convert.DBNull
            Me.columnfldConfigKey.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnfldConfigKey.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnfldConfigKey.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnfldConfigKey.ExtendedProperties.Add("IsKey", "true")
            Me.columnfldConfigKey.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnfldConfigKey.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnfldConfigKey.ExtendedProperties.Add("Description", "Config Key")
            Me.columnfldConfigKey.ExtendedProperties.Add("Length", "50")
            Me.columnfldConfigKey.ExtendedProperties.Add("Decimals", "0")
            Me.columnfldConfigKey.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnfldConfigKey.ExtendedProperties.Add("IsInReader", "true")
            Me.columnfldConfigKey.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnfldConfigKey.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnfldConfigKey.ExtendedProperties.Add("Deklarit.InternalName", "fldConfigKey")
            Me.Columns.Add(Me.columnfldConfigKey)
            Me.columnfldConfigValue = New DataColumn("fldConfigValue", GetType(System.String), "", MappingType.Element)
            Me.columnfldConfigValue.AllowDBNull = False
            Me.columnfldConfigValue.Caption = "Config Value"
            Me.columnfldConfigValue.DefaultValue = Convert.DBNull
            Me.columnfldConfigValue.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnfldConfigValue.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnfldConfigValue.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnfldConfigValue.ExtendedProperties.Add("IsKey", "false")
            Me.columnfldConfigValue.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnfldConfigValue.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnfldConfigValue.ExtendedProperties.Add("Description", "Config Value")
            ' This length exists only as metadata; the column sets no MaxLength, so DataTable
            ' itself does not cap the value at 500.
            Me.columnfldConfigValue.ExtendedProperties.Add("Length", "500")
            Me.columnfldConfigValue.ExtendedProperties.Add("Decimals", "0")
            Me.columnfldConfigValue.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnfldConfigValue.ExtendedProperties.Add("IsInReader", "true")
            Me.columnfldConfigValue.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnfldConfigValue.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnfldConfigValue.ExtendedProperties.Add("Deklarit.InternalName", "fldConfigValue")
            Me.Columns.Add(Me.columnfldConfigValue)
            ' The key column alone forms the primary key, which makes keys unique and is what
            ' FindByfldConfigKey searches.
            Me.PrimaryKey = New DataColumn() {Me.columnfldConfigKey}

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "Config")
            Me.ExtendedProperties.Add("Description", "Config")
        End Sub

        ''' <summary>
        ''' Returns a detached row; set both fields, then pass it to AddConfigRow.
        ''' </summary>
        Public Function NewConfigRow() As ConfigRow
            Return CType(Me.NewRow, ConfigRow)
        End Function

        ''' <summary>
        ''' NewRow and row loading go through this, which is what makes every row in the table a
        ''' ConfigRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ConfigRow(builder)
        End Function

        ''' <summary>
        ''' Row arrays the table builds, for example from Select, are typed ConfigRow arrays because
        ''' of this.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(ConfigRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' ConfigRowChangedEvent is the backing delegate VB creates for the event. Checking it
            ' skips building the event object when nobody listens.
            If (Not Me.ConfigRowChangedEvent Is Nothing) Then
                RaiseEvent ConfigRowChanged(Me, New ConfigRowChangeEvent(CType(e.Row, ConfigRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.ConfigRowChangingEvent Is Nothing) Then
                RaiseEvent ConfigRowChanging(Me, New ConfigRowChangeEvent(CType(e.Row, ConfigRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.ConfigRowDeletedEvent Is Nothing) Then
                RaiseEvent ConfigRowDeleted(Me, New ConfigRowChangeEvent(CType(e.Row, ConfigRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.ConfigRowDeletingEvent Is Nothing) Then
                RaiseEvent ConfigRowDeleting(Me, New ConfigRowChangeEvent(CType(e.Row, ConfigRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once rather than marking it Deleted, so no pending
        ''' delete remains for later saving.
        ''' </summary>
        Public Sub RemoveConfigRow(ByVal row As ConfigRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the Config table.
    ''' </summary>
    Public Class ConfigRow
        Inherits DataRow

        ''' <summary>
        ''' The owning typed table, captured once when the row is built; every accessor reads its
        ''' column handles from it.
        ''' </summary>
        Public tableConfig As ConfigDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableConfig = CType(Me.Table, ConfigDataTable)
        End Sub

        ''' <summary>
        ''' Reading this on a row whose key was never set raises InvalidCastException directly,
        ''' since this getter does no DBNull wrapping.
        ''' </summary>
        Public Property fldConfigKey() As String
            Get
                Return CType(MyBase.Item(Me.tableConfig.fldConfigKeyColumn), String)
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableConfig.fldConfigKeyColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True for a fresh NewConfigRow row until the key is assigned, because the column default
        ''' is DBNull.
        ''' </summary>
        Public Function IsfldConfigKeyNull() As Boolean
            Return Me.IsNull(Me.tableConfig.fldConfigKeyColumn)
        End Function

        Public Property fldConfigValue() As String
            Get
                ' The cast fails only when the field holds DBNull, and that failure is rethrown as
                ' StrongTypingException with the original as inner exception.
                Try
                    Return CType(MyBase.Item(Me.tableConfig.fldConfigValueColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value fldConfigValue because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableConfig.fldConfigValueColumn) = Value
            End Set
        End Property

        Public Function IsfldConfigValueNull() As Boolean
            Return Me.IsNull(Me.tableConfig.fldConfigValueColumn)
        End Function

        ''' <summary>
        ''' The column's AllowDBNull False still applies, so once the row is in the table a DBNull
        ''' value here is rejected.
        ''' </summary>
        Public Sub SetfldConfigValueNull()
            MyBase.Item(Me.tableConfig.fldConfigValueColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class ConfigRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Public fields that back the Row and Action properties; only the constructor sets them.
        ''' </summary>
        Public eventRow As ConfigRow
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As ConfigRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ConfigRow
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
    ''' Signature shared by the four typed row events of ConfigDataTable.
    ''' </summary>
    Public Delegate Sub ConfigRowChangeEventHandler(ByVal sender As Object, ByVal e As ConfigRowChangeEvent)

End Class
