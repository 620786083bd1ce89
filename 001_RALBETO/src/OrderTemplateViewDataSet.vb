Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet filled by OrderTemplateViewDataAdapter: order templates with their company's name.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class OrderTemplateViewDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached typed reference to the set's only table. InitClass sets it, and InitVars sets it
    ''' again after Reset, Merge or Clone replace the table object. It stays Nothing when
    ''' deserialized data has no "OrderTemplates" table.
    ''' </summary>
    Private tableOrderTemplates As OrderTemplatesDataTable

    ''' <summary>
    ''' Returns the cached field instead of looking the table up, so it shows only what the last
    ''' InitClass or InitVars call bound. Content visibility makes designer code serialization write
    ''' the table's contents rather than the reference.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrderTemplates() As OrderTemplatesDataTable
        Get
            Return tableOrderTemplates
        End Get
    End Property

    ''' <summary>
    ''' InitClass builds the whole schema here: the table, its five columns and the metadata
    ''' entries. A set made this way starts with no rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Gets the set's own XSD as an XmlSchema object by writing it into a MemoryStream and parsing
    ''' it back.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' WriteXmlSchema leaves the stream positioned at its end. Rewinding to 0 lets the reader
        ' start at the first byte of the schema instead of past it.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds the set from XML. The XML is first read into a plain DataSet. Then an empty typed
    ''' table is registered under the same name, so Merge fills that typed table instead of adding
    ''' an untyped one.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset empties Tables so the typed table added below does not clash with the one
        ' InitClass created. The cached field still points at the old table until InitVars runs.
        Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        If (Not ds.Tables("OrderTemplates") Is Nothing) Then
            ' The table-copy constructor does not call InitClass, so this typed table has no
            ' columns yet; Merge brings them in.
            Me.Tables.Add(New OrderTemplatesDataTable(ds.Tables("OrderTemplates")))
        End If
        ' DataSet-level settings are taken from the XML so they survive the round trip.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False, incoming values win. MissingSchemaAction.Add adds every
        ' column found in the XML to the column-less typed table; with Ignore it would stay empty,
        ' and with Error the merge would fail.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Rebinds the cached table and its column fields by name. Without this, OrderTemplates
        ' would still return the table that Reset removed.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. The schema comes from the "XmlSchema" entry and the rows come
    ''' afterwards from GetSerializationData, so the schema has to be built first.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' ReadXmlSchema loads structure only. No rows exist yet, so the Merge below only
            ' copies columns into the typed table.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("OrderTemplates") Is Nothing) Then
                Me.Tables.Add(New OrderTemplatesDataTable(ds.Tables("OrderTemplates")))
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
            ' With no schema string, InitClass builds the schema defined in this class.
            Me.InitClass()
        End If
        ' Loads the serialized rows into whichever tables the branches above built.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Sets the set's name, namespace, typed table and metadata. It must run only once per
    ''' instance, because ExtendedProperties.Add throws ArgumentException for a key that is already
    ''' present.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "OrderTemplateViewDataSet"
        Me.Namespace = "http://www.tempuri.org/OrderTemplateView"
        Me.tableOrderTemplates = New OrderTemplatesDataTable()
        ' Once added, the table inherits this set's Namespace, Locale and CaseSensitive unless the
        ' table sets them itself.
        Me.Tables.Add(Me.tableOrderTemplates)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "OrderTemplateViewDataAdapter")
        ' These keys go into the set's ExtendedProperties collection and are written out with its
        ' XML schema. No code in this class reads them back.
        Me.ExtendedProperties.Add("DataSetName", "OrderTemplateViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrderTemplateViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "OrderTemplateView")
        Me.ExtendedProperties.Add("ObjectDescription", "OrderTemplateView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' Base Clone gives a structure-only copy with new table objects, so InitVars has to point the
    ''' clone's cached field at the clone's own table.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As OrderTemplateViewDataSet = CType(MyBase.Clone, OrderTemplateViewDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks up the table by name, then the table's column fields. ReadXmlSerializable, the
    ''' deserialization constructor and Clone each call it after the table object may have been
    ''' replaced.
    ''' </summary>
    Friend Sub InitVars()
        ' CType throws InvalidCastException if a table named "OrderTemplates" exists but is not an
        ' OrderTemplatesDataTable. The callers avoid this by adding the typed table before they
        ' merge.
        Me.tableOrderTemplates = CType(MyBase.Tables("OrderTemplates"), OrderTemplatesDataTable)
        ' Tables(name) returns Nothing for a missing table. The check then leaves the field
        ' Nothing instead of failing.
        If (Not Me.tableOrderTemplates Is Nothing) Then
            Me.tableOrderTemplates.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False stops the designer's code serializer from writing out the Tables and
    ''' Relations collections, since the constructor already recreates them.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The component model finds this method through its ShouldSerialize-plus-property-name
    ''' convention. Returning False keeps the OrderTemplates property out of generated code.
    ''' </summary>
    Private Function ShouldSerializeOrderTemplates() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' One row per order template.
    ''' </summary>
    <Serializable()> _
    Public Class OrderTemplatesDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Cached column objects for typed access. InitClass sets them when it creates the columns,
        ''' and InitVars sets them by name lookup. A field is Nothing when no column of that name
        ''' exists.
        ''' </summary>
        Private columnOrderTemplateID As DataColumn
        Private columnOrderTemplateDescription As DataColumn
        Private columnCompanyID As DataColumn
        Private columnCompanyName As DataColumn
        Private columnOrderTemplateActive As DataColumn

        ''' <summary>
        ''' The name "OrderTemplates" must match the name the DataSet uses in its lookups, or
        ''' InitVars will not find this table.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrderTemplates")
            InitClass()
        End Sub

        ''' <summary>
        ''' Binary deserialization of the table on its own. The base constructor restores the
        ''' columns, and InitVars binds the fields to them.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge. The table
        ''' must belong to a DataSet, since that DataSet's settings are read.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' CaseSensitive, Locale and Namespace are copied only when the source table overrides
            ' its DataSet's value. Otherwise this table keeps inheriting them from whichever
            ' DataSet it joins.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Cultures are compared by name. A table in "fr-FR" under a set in "en-US" differs, so
            ' its Locale is copied; two "en-US" values are left alone.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' These three settings have no DataSet counterpart, so they are copied
            ' unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Counts every row in the collection, including rows marked Deleted that have not yet been
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property OrderTemplateIDColumn() As DataColumn
            Get
                Return columnOrderTemplateID
            End Get
        End Property

        Public ReadOnly Property OrderTemplateDescriptionColumn() As DataColumn
            Get
                Return columnOrderTemplateDescription
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return columnCompanyID
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return columnCompanyName
            End Get
        End Property

        Public ReadOnly Property OrderTemplateActiveColumn() As DataColumn
            Get
                Return columnOrderTemplateActive
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder makes every row of this table an
        ''' OrderTemplatesRow. An index outside 0 to Count-1 throws from the row collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrderTemplatesRow
            Get
                Return CType(Me.Rows(index), OrderTemplatesRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed versions of the base row events. The On... overrides below raise them after the
        ''' base events.
        ''' </summary>
        Public Event OrderTemplatesRowChanged As OrderTemplatesRowChangeEventHandler
        Public Event OrderTemplatesRowChanging As OrderTemplatesRowChangeEventHandler
        Public Event OrderTemplatesRowDeleted As OrderTemplatesRowChangeEventHandler
        Public Event OrderTemplatesRowDeleting As OrderTemplatesRowChangeEventHandler

        ''' <summary>
        ''' The row must come from NewOrderTemplatesRow on this table. Rows.Add throws for a row
        ''' owned by another table or one already added.
        ''' </summary>
        Public Overloads Sub AddOrderTemplatesRow(ByVal row As OrderTemplatesRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Lets For Each walk the table directly. Each item is a typed row, and Deleted rows are
        ''' included.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Rebinds the typed column fields to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' Base Clone copies columns and constraints but no rows.
            Dim cln As OrderTemplatesDataTable = CType(MyBase.Clone, OrderTemplatesDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' These column names must match the ones given in InitClass. A name the table lacks leaves
        ''' its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderTemplateID = MyBase.Columns("OrderTemplateID")
            Me.columnOrderTemplateDescription = MyBase.Columns("OrderTemplateDescription")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnOrderTemplateActive = MyBase.Columns("OrderTemplateActive")
        End Sub

        ''' <summary>
        ''' A read-only result: no key, and every column may hold DBNull (left joins and nullable
        ''' columns of the query). "AllowDBNulls" records the source column's rule only.
        ''' </summary>
        Public Sub InitClass()
            ' The order in which columns are added fixes their ordinals, from OrderTemplateID at 0
            ' to OrderTemplateActive at 4.
            Me.columnOrderTemplateID = New DataColumn("OrderTemplateID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderTemplateID.Caption = "Order Template ID"
            ' With a DBNull default, a new row starts with every column null, so each typed getter
            ' throws until its value is set.
            Me.columnOrderTemplateID.DefaultValue = Convert.DBNull
            ' Extended properties are metadata only. "ReadOnly" here does not set
            ' DataColumn.ReadOnly, so the typed setters still write.
            Me.columnOrderTemplateID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderTemplateID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderTemplateID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderTemplateID.ExtendedProperties.Add("Description", "Order Template ID")
            Me.columnOrderTemplateID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderTemplateID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderTemplateID.ExtendedProperties.Add("Deklarit.InternalName", "OrderTemplateID")
            Me.Columns.Add(Me.columnOrderTemplateID)
            Me.columnOrderTemplateDescription = New DataColumn("OrderTemplateDescription", GetType(System.String), "", MappingType.Element)
            Me.columnOrderTemplateDescription.Caption = "Order Template Description"
            Me.columnOrderTemplateDescription.DefaultValue = Convert.DBNull
            Me.columnOrderTemplateDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderTemplateDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderTemplateDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderTemplateDescription.ExtendedProperties.Add("Description", "Order Template Description")
            Me.columnOrderTemplateDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderTemplateDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderTemplateDescription.ExtendedProperties.Add("Deklarit.InternalName", "OrderTemplateDescription")
            Me.Columns.Add(Me.columnOrderTemplateDescription)
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = Convert.DBNull
            Me.columnCompanyID.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
            Me.columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
            Me.Columns.Add(Me.columnCompanyID)
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            Me.columnCompanyName.DefaultValue = Convert.DBNull
            Me.columnCompanyName.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyName.ExtendedProperties.Add("Description", "Company Name")
            Me.columnCompanyName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyName")
            Me.Columns.Add(Me.columnCompanyName)
            Me.columnOrderTemplateActive = New DataColumn("OrderTemplateActive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderTemplateActive.Caption = "Order Template Active"
            Me.columnOrderTemplateActive.DefaultValue = Convert.DBNull
            Me.columnOrderTemplateActive.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderTemplateActive.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderTemplateActive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderTemplateActive.ExtendedProperties.Add("Description", "Order Template Active")
            Me.columnOrderTemplateActive.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderTemplateActive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderTemplateActive.ExtendedProperties.Add("Deklarit.InternalName", "OrderTemplateActive")
            Me.Columns.Add(Me.columnOrderTemplateActive)

            ' Table-level metadata entries. "ParentLvl" is empty because this set holds only this
            ' one table.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "OrderTemplates")
            Me.ExtendedProperties.Add("Description", "OrderTemplates")
        End Sub

        ''' <summary>
        ''' The new row starts detached with every column at its DBNull default. It joins the table
        ''' only through AddOrderTemplatesRow.
        ''' </summary>
        Public Function NewOrderTemplatesRow() As OrderTemplatesRow
            Return CType(Me.NewRow, OrderTemplatesRow)
        End Function

        ''' <summary>
        ''' The base NewRow and the load paths call this, so every row the table creates is typed.
        ''' The casts in Item and in the event overrides depend on it.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrderTemplatesRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type this table holds, for the row arrays it creates.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrderTemplatesRow)
        End Function

        ''' <summary>
        ''' The base event fires first, so plain RowChanged handlers run before typed ones. The
        ''' typed event data is built only when there is a subscriber.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.OrderTemplatesRowChangedEvent Is Nothing) Then
                RaiseEvent OrderTemplatesRowChanged(Me, New OrderTemplatesRowChangeEvent(CType(e.Row, OrderTemplatesRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.OrderTemplatesRowChangingEvent Is Nothing) Then
                RaiseEvent OrderTemplatesRowChanging(Me, New OrderTemplatesRowChangeEvent(CType(e.Row, OrderTemplatesRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.OrderTemplatesRowDeletedEvent Is Nothing) Then
                RaiseEvent OrderTemplatesRowDeleted(Me, New OrderTemplatesRowChangeEvent(CType(e.Row, OrderTemplatesRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.OrderTemplatesRowDeletingEvent Is Nothing) Then
                RaiseEvent OrderTemplatesRowDeleting(Me, New OrderTemplatesRowChangeEvent(CType(e.Row, OrderTemplatesRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out at once instead of marking it Deleted, so change tracking
        ''' keeps no record of the deletion.
        ''' </summary>
        Public Sub RemoveOrderTemplatesRow(ByVal row As OrderTemplatesRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row over OrderTemplatesDataTable. A getter on a DBNull column throws StrongTypingException; check
    ''' Is...Null first.
    ''' </summary>
    Public Class OrderTemplatesRow
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cast once here so each property can reach its column object without
        ''' casting again.
        ''' </summary>
        Private tableOrderTemplates As OrderTemplatesDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The base constructor has already set Me.Table from the builder.
            Me.tableOrderTemplates = CType(Me.Table, OrderTemplatesDataTable)
        End Sub

        Public Property OrderTemplateID() As Integer
            Get
                ' A DBNull cell fails the conversion to Integer with InvalidCastException. That is
                ' rethrown as StrongTypingException, with the original kept as the inner
                ' exception.
                Try
                    Return CType(MyBase.Item(Me.tableOrderTemplates.OrderTemplateIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTemplateID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' The setter goes through the base indexer, so an attached row raises RowChanging
                ' and RowChanged and records the change.
                MyBase.Item(Me.tableOrderTemplates.OrderTemplateIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Check this before reading the getter. It is True for a fresh row too, since the default
        ''' value is DBNull.
        ''' </summary>
        Public Function IsOrderTemplateIDNull() As Boolean
            Return Me.IsNull(Me.tableOrderTemplates.OrderTemplateIDColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull, which the Integer setter cannot express. Afterwards IsOrderTemplateIDNull
        ''' returns True and the getter throws.
        ''' </summary>
        Public Sub SetOrderTemplateIDNull()
            MyBase.Item(Me.tableOrderTemplates.OrderTemplateIDColumn) = Convert.DBNull
        End Sub

        Public Property OrderTemplateDescription() As String
            Get
                Try
                    ' Under Option Strict Off, CType of DBNull to String also throws
                    ' InvalidCastException, so String columns get the same StrongTypingException
                    ' as value-typed ones.
                    Return CType(MyBase.Item(Me.tableOrderTemplates.OrderTemplateDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTemplateDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrderTemplates.OrderTemplateDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsOrderTemplateDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrderTemplates.OrderTemplateDescriptionColumn)
        End Function

        Public Sub SetOrderTemplateDescriptionNull()
            MyBase.Item(Me.tableOrderTemplates.OrderTemplateDescriptionColumn) = Convert.DBNull
        End Sub

        Public Property CompanyID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrderTemplates.CompanyIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrderTemplates.CompanyIDColumn) = Value
            End Set
        End Property

        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableOrderTemplates.CompanyIDColumn)
        End Function

        Public Sub SetCompanyIDNull()
            MyBase.Item(Me.tableOrderTemplates.CompanyIDColumn) = Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrderTemplates.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrderTemplates.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrderTemplates.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            MyBase.Item(Me.tableOrderTemplates.CompanyNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A DBNull cell is distinct from False. Test IsOrderTemplateActiveNull before using the
        ''' getter's value.
        ''' </summary>
        Public Property OrderTemplateActive() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrderTemplates.OrderTemplateActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTemplateActive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrderTemplates.OrderTemplateActiveColumn) = Value
            End Set
        End Property

        Public Function IsOrderTemplateActiveNull() As Boolean
            Return Me.IsNull(Me.tableOrderTemplates.OrderTemplateActiveColumn)
        End Function

        Public Sub SetOrderTemplateActiveNull()
            MyBase.Item(Me.tableOrderTemplates.OrderTemplateActiveColumn) = Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class OrderTemplatesRowChangeEvent
        Inherits EventArgs

        Private eventRow As OrderTemplatesRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Stores the row and action exactly as given; both are exposed read-only.
        ''' </summary>
        Public Sub New(ByVal row As OrderTemplatesRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As OrderTemplatesRow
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
    ''' Signature shared by the four typed row events. e.Row is the affected row and e.Action is the
    ''' kind of change.
    ''' </summary>
    Public Delegate Sub OrderTemplatesRowChangeEventHandler(ByVal sender As Object, ByVal e As OrderTemplatesRowChangeEvent)

End Class
