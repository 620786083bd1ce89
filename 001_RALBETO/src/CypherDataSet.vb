''' <summary>
''' Defines a typed DataSet that holds one table, "Cypher", whose only column, CyhperType, is a
''' unique, non-null string key of at most 20 characters. A new instance builds this schema in
''' InitClass. XML deserialization (ReadXmlSerializable) and binary deserialization (the protected
''' constructor) take another route: they load a plain DataSet, wrap its "Cypher" table in a
''' CypherDataTable, copy the DataSet-level settings and Merge in the rest. Every path that replaces
''' tables must end with InitVars, which rebinds the tableCypher and columnCyhperType fields to the
''' live objects. The nested table raises typed CypherRow events after the base row events fire.
''' </summary>
<System.Serializable()> _
  <System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class CypherDataSet
    Inherits DataSet

    ''' <summary>
    ''' Points at the typed table that is currently in Tables. After Clone or deserialization,
    ''' InitVars reassigns it, and it is Nothing if the loaded data had no "Cypher" table.
    ''' </summary>
    Public tableCypher As CypherDataTable

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Cypher() As CypherDataTable
        Get
            Return Me.tableCypher
        End Get
    End Property

    Public Sub New()

        MyBase.New()
        InitClass()

    End Sub

    ''' <summary>
    ''' Writes this DataSet's schema into memory and parses it back as an XmlSchema.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema

        Dim stream As New System.IO.MemoryStream()
        WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinds the stream, because after writing it sits at the end and the reader would find
        ' nothing to parse.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)

    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)

        ' Clears the tables built by the constructor, so the incoming "Cypher" table does not
        ' collide with an existing one of the same name.
        Me.Reset()
        Dim ds As DataSet = New DataSet()
        ds.ReadXml(reader)
        ' The CypherDataTable(DataTable) constructor copies only table-level settings and no
        ' columns. The columns, key and rows arrive through the Merge below, where
        ' MissingSchemaAction.Add creates whatever schema is absent.
        If (ds.Tables("Cypher") IsNot Nothing) Then Tables.Add(New CypherDataTable(ds.Tables("Cypher")))
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Without this, tableCypher would still reference the table removed by Reset, or a table
        ' whose column field was never set.
        Me.InitVars()

    End Sub

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        ' The schema text is read from the "XmlSchema" entry. When it is Nothing, the schema is
        ' built from scratch by InitClass instead.
        Dim schema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        If (schema IsNot Nothing) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(schema)))
            If (ds.Tables("Cypher") IsNot Nothing) Then Tables.Add(New CypherDataTable(ds.Tables("Cypher")))
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge brings the schema into the typed table here, in the same way as
            ' ReadXmlSerializable. The rows are loaded later by GetSerializationData.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            InitClass()
        End If
        ' Runs after the schema is in place, because the serialized data is loaded into the tables
        ' that now exist.
        Me.GetSerializationData(info, context)

    End Sub

    Private Sub InitClass()

        Me.DataSetName = "CypherDataSet"

        Me.Namespace = "http://www.tempuri.org/Cypher"

        tableCypher = New CypherDataTable()

        Tables.Add(tableCypher)

        ' These string pairs are descriptive metadata stored on the DataSet. Nothing in this class
        ' reads them back.
        ExtendedProperties.Add("DataAdapterName", "CypherDataAdapter")
        ExtendedProperties.Add("Deklarit.PermissionBaseId", "2045")
        ExtendedProperties.Add("DataSetName", "CypherDataSet")
        ExtendedProperties.Add("DataAdapterInterfaceName", "ICypherDataAdapter")
        ExtendedProperties.Add("ObjectName", "Cypher")
        ExtendedProperties.Add("ObjectDescription", "Cypher")
        ExtendedProperties.Add("ObjectType", "BusinessComponent")
        ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        ExtendedProperties.Add("NameSpace", "RALBETO")
        ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        ExtendedProperties.Add("CachePriority", "Medium")
        ExtendedProperties.Add("Deklarit.LowCardinality", "false")

    End Sub

    Public Overrides Function Clone() As System.Data.DataSet

        ' The base Clone creates an instance of the derived type, so this cast succeeds. The copy
        ' has the structure but no rows.
        Dim cln As CypherDataSet = CType(MyBase.Clone, CypherDataSet)
        ' Rebinds the clone's fields to its own tables. Without this, they would stay Nothing.
        cln.InitVars()
        Return cln

    End Function

    Friend Sub InitVars()

        ' CType of a missing table yields Nothing, which the next line guards against before
        ' touching columns.
        tableCypher = CType(Tables("Cypher"), CypherDataTable)
        If (tableCypher IsNot Nothing) Then Call tableCypher.InitVars()

    End Sub

    ''' <summary>
    ''' Tells the base class not to persist the Tables and Relations collections as properties. The
    ''' schema comes from InitClass or from deserialization instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean

        Return False

    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean

        Return False

    End Function

    Private Function ShouldSerializeCypher() As Boolean

        Return False

    End Function

    <Serializable()> _
    Public Class CypherDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Set by InitClass or InitVars. It stays Nothing on a table built with the DataTable
        ''' overload until InitVars runs after the Merge.
        ''' </summary>
        Public columnCyhperType As DataColumn

        Friend Sub New()
            MyBase.New("Cypher")
            Me.InitClass()
        End Sub

        Protected Sub New( _
          ByVal info As System.Runtime.Serialization.SerializationInfo, _
          ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Requires table.DataSet to be non-null, because each check below compares against it. A
        ''' setting is copied only when it differs from its DataSet's value, so otherwise the table
        ''' takes it from the DataSet it joins.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
            DisplayExpression = table.DisplayExpression
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Public ReadOnly Property CyhperTypeColumn() As DataColumn
            Get
                Return Me.columnCyhperType
            End Get
        End Property

        ''' <summary>
        ''' Rows throws IndexOutOfRangeException for an index outside 0 to Count-1. The cast holds
        ''' because NewRowFromBuilder creates every row.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As CypherRow
            Get
                Return CType(Rows(index), CypherRow)
            End Get
        End Property

        Public Event CypherRowChanged As CypherRowChangeEventHandler

        Public Event CypherRowChanging As CypherRowChangeEventHandler

        Public Event CypherRowDeleted As CypherRowChangeEventHandler

        Public Event CypherRowDeleting As CypherRowChangeEventHandler

        Public Overloads Sub AddCypherRow(ByVal row As CypherRow)
            Rows.Add(row)
        End Sub

        Public Overloads Function AddCypherRow(ByVal cyhperType As String) As CypherRow

            Dim rowCypherRow As CypherRow = CType(Me.NewRow, CypherRow)

            ' A value longer than 20 characters is rejected when assigned, because of MaxLength.
            rowCypherRow.Item("CyhperType") = cyhperType

            ' Because the column is unique and the primary key, adding "A" when "A" already exists
            ' throws ConstraintException, and the row is not added.
            Rows.Add(rowCypherRow)
            Return rowCypherRow
        End Function

        Public Function FindByCyhperType(ByVal cyhperType As String) As CypherRow

            ' Looks up by primary key and returns Nothing when no row matches. Matching follows
            ' CaseSensitive, so with the default of False, "abc" finds a row stored as "ABC".
            Return CType(Rows.Find(New Object() {cyhperType}), CypherRow)

        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator _
          Implements System.Collections.IEnumerable.GetEnumerator

            ' Yields the table's rows, each of which is a CypherRow.
            Return Rows.GetEnumerator

        End Function

        Public Overrides Function Clone() As DataTable

            Dim cln As CypherDataTable = CType(MyBase.Clone, CypherDataTable)
            cln.InitVars()
            Return cln

        End Function

        Friend Sub InitVars()

            ' Finds the column by name and yields Nothing if it is absent.
            Me.columnCyhperType = Me.Columns("CyhperType")

        End Sub

        Public Sub InitClass()

            columnCyhperType = New DataColumn("CyhperType", GetType(String), "", System.Data.MappingType.Element)
            ' DefaultValue is DBNull and nulls are disallowed, so a row from NewCypherRow must
            ' have CyhperType set before Rows.Add. Otherwise the add fails with
            ' NoNullAllowedException.
            columnCyhperType.AllowDBNull = False
            columnCyhperType.Caption = "Cyhper Type"
            columnCyhperType.MaxLength = 20
            columnCyhperType.Unique = True
            columnCyhperType.DefaultValue = System.Convert.DBNull
            columnCyhperType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            columnCyhperType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            columnCyhperType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            columnCyhperType.ExtendedProperties.Add("IsKey", "true")
            columnCyhperType.ExtendedProperties.Add("ReadOnly", "false")
            columnCyhperType.ExtendedProperties.Add("DeklaritType", "svchar")
            columnCyhperType.ExtendedProperties.Add("Description", "Cyhper Type")
            columnCyhperType.ExtendedProperties.Add("Length", "20")
            columnCyhperType.ExtendedProperties.Add("Decimals", "0")
            columnCyhperType.ExtendedProperties.Add("AllowDBNulls", "false")
            columnCyhperType.ExtendedProperties.Add("IsInReader", "true")
            columnCyhperType.ExtendedProperties.Add("Deklarit.Casing", "default")
            columnCyhperType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            columnCyhperType.ExtendedProperties.Add("Deklarit.InternalName", "CyhperType")
            Me.Columns.Add(columnCyhperType)

            ' The primary key is what makes Rows.Find in FindByCyhperType work.
            PrimaryKey = New DataColumn() {columnCyhperType}

            ExtendedProperties.Add("ParentLvl", "")
            ExtendedProperties.Add("LevelName", "Cypher")
            ExtendedProperties.Add("Description", "Cypher")
            ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")

        End Sub

        Public Function NewCypherRow() As CypherRow

            Return CType(Me.NewRow, CypherRow)

        End Function

        ''' <summary>
        ''' The base NewRow calls this, which makes every row in the table a CypherRow. GetRowType
        ''' below reports the same type to the base class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            Return New CypherRow(builder)

        End Function

        Protected Overrides Function GetRowType() As System.Type

            Return GetType(CypherRow)

        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)

            ' Base handlers run first, then the typed event fires with the same row and action.
            ' The three overrides below follow the same order.
            MyBase.OnRowChanged(e)
            RaiseEvent CypherRowChanged(Me, New CypherRowChangeEvent(CType(e.Row, CypherRow), e.Action))

        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)
            RaiseEvent CypherRowChanging(Me, New CypherRowChangeEvent(CType(e.Row, CypherRow), e.Action))

        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)
            RaiseEvent CypherRowDeleted(Me, New CypherRowChangeEvent(CType(e.Row, CypherRow), e.Action))

        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)
            RaiseEvent CypherRowDeleting(Me, New CypherRowChangeEvent(CType(e.Row, CypherRow), e.Action))

        End Sub

        Public Sub RemoveCypherRow(ByVal row As CypherRow)
            Rows.Remove(row)
        End Sub

    End Class
    Public Class CypherRow
        Inherits DataRow

        Public tableCypher As CypherDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The base constructor has already attached the row to its table through the builder.
            ' The cast holds because only a CypherDataTable creates these builders.
            Me.tableCypher = CType(Table, CypherDataTable)
        End Sub

        Public Property CyhperType() As String
            Get
                ' CStr fails on DBNull, for example on a new row before CyhperType is assigned.
                ' Check IsCyhperTypeNull first in that case.
                Return CStr(Item(tableCypher.CyhperTypeColumn))
            End Get
            Set(ByVal value As String)
                Item(tableCypher.CyhperTypeColumn) = value
            End Set
        End Property

        Public Function IsCyhperTypeNull() As Boolean
            Return IsNull(tableCypher.CyhperTypeColumn)
        End Function

    End Class
    ''' <summary>
    ''' Carries the typed row and the DataRowAction into the four CypherRow events.
    ''' </summary>
    Public Class CypherRowChangeEvent
        Inherits EventArgs

        Public eventRow As CypherRow
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As CypherRow, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As CypherRow
            Get
                Return eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property

    End Class
    Public Delegate Sub CypherRowChangeEventHandler(ByVal sender As Object, ByVal e As CypherRowChangeEvent)

End Class
