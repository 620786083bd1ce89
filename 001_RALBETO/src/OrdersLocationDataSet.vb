' Typed DataSet for the OrdersLocation table: the DataSet owns one OrdersLocationDataTable, whose
' rows are OrdersLocationRow objects with typed ID, description and active-flag properties, and
' whose row events are raised again with OrdersLocationRowChangeEvent arguments. A new instance
' builds the table and its columns in InitClass. Instances rebuilt from XML, from binary
' serialization or by Clone take their schema from the source and then call InitVars, which
' rebinds the typed table and column fields by name. Row properties read through those fields, so
' InitVars must run whenever a table comes from an existing schema.
Option Strict Off
Option Explicit On 

Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Data
Imports System.Collections
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable(), DesignerAttribute("Deklarit.Designer.BCDesigner, DKDesigner")> Public Class OrdersLocationDataSet
    Inherits DataSet

#Region " TypedDataSet "
    ''' <summary>
    ''' Set by InitClass or by InitVars; stays Nothing when a loaded schema or XML has no table
    ''' named OrdersLocation.
    ''' </summary>
    Public tableOrdersLocation As OrdersLocationDataTable

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
      Public ReadOnly Property OrdersLocation() As OrdersLocationDataTable
        Get
            Return Me.tableOrdersLocation
        End Get
    End Property

#End Region

#Region "Constructor Logic"
    Public Sub New()
        InitClass()
    End Sub

    ''' <summary>
    ''' The schema is written to a memory stream and read back; the stream is rewound to position 0
    ''' first, or XmlSchema.Read would start at its end and find nothing.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As XmlSchema

        Dim stream As New MemoryStream()
        WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        GetSchemaSerializable = XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Reads the XML into a plain DataSet, adds an empty typed table carrying only table-level
    ''' settings, copies the DataSet settings, and then merges so the columns and rows arrive with
    ''' MissingSchemaAction.Add. InitVars runs last because the column fields can only be bound once
    ''' Merge has created the columns.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)

        Reset()
        Dim ds As New DataSet()
        ds.ReadXml(reader)
        ' When the XML holds no OrdersLocation table nothing is added here, and InitVars then
        ' leaves tableOrdersLocation as Nothing.
        If ds.Tables("OrdersLocation") Is Nothing = False Then _
            Me.Tables.Add(New OrdersLocationDataTable(ds.Tables("OrdersLocation")))

        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' Passing False for preserveChanges lets the incoming row values replace any current
        ' values on matching rows.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Binary deserialization: the stored XmlSchema string gives the structure, and
    ''' GetSerializationData at the end loads the data once the table exists.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If strSchema Is Nothing = False Then
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            If ds.Tables("OrdersLocation") Is Nothing = False Then _
                Me.Tables.Add(New OrdersLocationDataTable(ds.Tables("OrdersLocation")))

            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' No stored schema, so the table is built from scratch exactly as a new instance would
            ' build it.
            InitClass()
        End If
        GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Runs once per instance from a constructor; a second call would fail, because Tables.Add
    ''' rejects a second table named OrdersLocation and ExtendedProperties.Add rejects keys that
    ''' already exist.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "OrdersLocationDataSet"
        Me.Namespace = "http://www.tempuri.org/OrdersLocation"

        tableOrdersLocation = New OrdersLocationDataTable()
        Me.Tables.Add(tableOrdersLocation)

        Me.ExtendedProperties.Add("DataAdapterName", "OrdersLocationDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2100")

        Me.ExtendedProperties.Add("DataSetName", "OrdersLocationDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrdersLocationDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "OrdersLocation")
        Me.ExtendedProperties.Add("ObjectDescription", "OrdersLocation")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
    End Sub

    ''' <summary>
    ''' The copy comes from the base Clone with the same schema; InitVars then points its typed
    ''' field at the copy's own OrdersLocation table.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim ds As OrdersLocationDataSet
        ds = CType(MyBase.Clone(), OrdersLocationDataSet)

        ds.InitVars()
        Return ds
    End Function

    ''' <summary>
    ''' The lookup is by name, and CType throws InvalidCastException if a table of that name is a
    ''' plain DataTable rather than OrdersLocationDataTable. The table's own InitVars then rebinds
    ''' the three column fields.
    ''' </summary>
    Friend Sub InitVars()

        tableOrdersLocation = CType(Me.Tables("OrdersLocation"), OrdersLocationDataTable)

        If Not tableOrdersLocation Is Nothing Then
            tableOrdersLocation.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False tells design-time serialization to skip the Tables collection; the structure
    ''' travels in the XML schema instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Paired by name with the OrdersLocation property; returning False keeps design-time
    ''' serialization from writing that table's content.
    ''' </summary>
    Private Function ShouldSerializeOrdersLocation() As Boolean
        Return False
    End Function

#End Region

#Region " TypedTableDeclarations "
    ''' <summary>
    ''' Typed table with three columns, OrdersLocationID as primary key. Its column fields are set
    ''' either by InitClass, which creates the columns, or by InitVars, which finds columns that
    ''' already exist.
    ''' </summary>
    <Serializable()> Public Class OrdersLocationDataTable
        Inherits DataTable
        Implements IEnumerable

        Public columnOrdersLocationID As DataColumn
        Public columnOrdersLocationDescription As DataColumn
        Public columnOrdersLocationActive As DataColumn
        Friend Sub New()
            MyBase.New("OrdersLocation")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, so only the fields
        ''' need rebinding here.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from the source, no columns or rows; those come later
        ''' through Merge. CaseSensitive, Locale and Namespace are copied only when they differ from
        ''' the source DataSet's values, otherwise the table inherits them once added. The source
        ''' table must belong to a DataSet, since table.DataSet is read.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then _
                Me.CaseSensitive = table.CaseSensitive
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then _
                Me.Locale = table.Locale
            If table.Namespace <> table.DataSet.Namespace Then _
                Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property OrdersLocationIDColumn() As DataColumn
            Get
                Return Me.columnOrdersLocationID
            End Get
        End Property

        Public ReadOnly Property OrdersLocationDescriptionColumn() As DataColumn
            Get
                Return Me.columnOrdersLocationDescription
            End Get
        End Property

        Public ReadOnly Property OrdersLocationActiveColumn() As DataColumn
            Get
                Return Me.columnOrdersLocationActive
            End Get
        End Property

        ''' <summary>
        ''' Rows throws IndexOutOfRangeException for an index outside 0 to Count - 1.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As OrdersLocationRow
            Get
                Return CType(Me.Rows(index), OrdersLocationRow)
            End Get
        End Property

        ''' <summary>
        ''' These Shadows events are raised only from the OnRow overrides below, after the base
        ''' DataTable events.
        ''' </summary>
        Public Shadows Event OrdersLocationRowChanged As _
          OrdersLocationRowChangeEventHandler

        Public Shadows Event OrdersLocationRowChanging As _
            OrdersLocationRowChangeEventHandler

        Public Shadows Event OrdersLocationRowDeleted As _
            OrdersLocationRowChangeEventHandler

        Public Shadows Event OrdersLocationRowDeleting As _
            OrdersLocationRowChangeEventHandler

        Public Overloads Sub AddOrdersLocationRow(ByVal row As OrdersLocationRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The ID is not set here; AutoIncrement supplies it, so with seed -1 and step -1 the first
        ''' row added this way gets -1 and the next gets -2. Rows.Add throws if the description
        ''' breaks the 50-character limit or a value is DBNull.
        ''' </summary>
        Public Overloads Function AddOrdersLocationRow(ByVal ordersLocationDescription As String, _
            ByVal ordersLocationActive As Boolean) As OrdersLocationRow

            Dim rowOrdersLocationRow As OrdersLocationRow
            rowOrdersLocationRow = CType(Me.NewRow(), OrdersLocationRow)
            rowOrdersLocationRow("OrdersLocationDescription") = ordersLocationDescription
            rowOrdersLocationRow("OrdersLocationActive") = ordersLocationActive
            Me.Rows.Add(rowOrdersLocationRow)
            Return rowOrdersLocationRow
        End Function

        ''' <summary>
        ''' Rows.Find searches on the primary key set in InitClass and returns Nothing when no row
        ''' has the given ID.
        ''' </summary>
        Public Function FindByOrdersLocationID(ByVal ordersLocationID As Integer) As OrdersLocationRow
            Return CType(Me.Rows.Find(New Object() {ordersLocationID}), _
              OrdersLocationRow)
        End Function

        ''' <summary>
        ''' Yields the rows as Object, so callers must cast each one to OrdersLocationRow.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements _
            IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        Public Overrides Function Clone() As DataTable
            Dim dt As OrdersLocationDataTable
            dt = CType(MyBase.Clone(), OrdersLocationDataTable)
            dt.InitVars()
            Return dt
        End Function

        ''' <summary>
        ''' Each column is looked up by name; a missing column leaves its field Nothing, and the row
        ''' properties using it then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrdersLocationID = Me.Columns("OrdersLocationID")
            Me.columnOrdersLocationDescription = Me.Columns("OrdersLocationDescription")
            Me.columnOrdersLocationActive = Me.Columns("OrdersLocationActive")
        End Sub

        ''' <summary>
        ''' All three columns disallow DBNull, and the description and active columns default to
        ''' DBNull. A row from NewOrdersLocationRow therefore needs both values set before it is
        ''' added, or Rows.Add throws NoNullAllowedException; AddOrdersLocationRow sets both.
        ''' </summary>
        Public Sub InitClass()
            Me.columnOrdersLocationID = New DataColumn("OrdersLocationID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrdersLocationID.AllowDBNull = False
            Me.columnOrdersLocationID.Caption = "Orders Location ID"
            Me.columnOrdersLocationID.Unique = True
            Me.columnOrdersLocationID.AutoIncrement = True
            ' Seed and step of -1 hand out negative IDs counting down: -1, -2, -3, and so on.
            Me.columnOrdersLocationID.AutoIncrementSeed = -1
            Me.columnOrdersLocationID.AutoIncrementStep = -1
            Me.columnOrdersLocationID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrdersLocationID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrdersLocationID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrdersLocationID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnOrdersLocationID.ExtendedProperties.Add("IsKey", "true")
            Me.columnOrdersLocationID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrdersLocationID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrdersLocationID.ExtendedProperties.Add("Description", "ID")
            Me.columnOrdersLocationID.ExtendedProperties.Add("Length", "5")
            Me.columnOrdersLocationID.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrdersLocationID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrdersLocationID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnOrdersLocationID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrdersLocationID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrdersLocationID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrdersLocationID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrdersLocationID.ExtendedProperties.Add("Deklarit.InternalName", "OrdersLocationID")
            Me.Columns.Add(Me.columnOrdersLocationID)
            Me.columnOrdersLocationDescription = New DataColumn("OrdersLocationDescription", GetType(System.String), "", MappingType.Element)
            Me.columnOrdersLocationDescription.AllowDBNull = False
            Me.columnOrdersLocationDescription.Caption = "Orders Location Description"
            ' Assigning a string longer than 50 characters throws ArgumentException.
            Me.columnOrdersLocationDescription.MaxLength = 50
            Me.columnOrdersLocationDescription.DefaultValue = Convert.DBNull
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Description", "Location Description")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Length", "50")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.InternalName", "OrdersLocationDescription")
            Me.Columns.Add(Me.columnOrdersLocationDescription)
            Me.columnOrdersLocationActive = New DataColumn("OrdersLocationActive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrdersLocationActive.AllowDBNull = False
            Me.columnOrdersLocationActive.Caption = "Orders Location Active"
            Me.columnOrdersLocationActive.DefaultValue = Convert.DBNull
            Me.columnOrdersLocationActive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("Description", "Location Active")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("Length", "1")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrdersLocationActive.ExtendedProperties.Add("Deklarit.InternalName", "OrdersLocationActive")
            Me.Columns.Add(Me.columnOrdersLocationActive)
            ' Gives Rows.Find its key and rejects a second row with the same ID.
            Me.PrimaryKey = New DataColumn() {Me.columnOrdersLocationID}
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "OrdersLocation")
            Me.ExtendedProperties.Add("Description", "OrdersLocation")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub

        ''' <summary>
        ''' The new row is detached; it joins the table only when passed to AddOrdersLocationRow.
        ''' </summary>
        Public Function NewOrdersLocationRow() As OrdersLocationRow
            Dim rowOrdersLocationRow As OrdersLocationRow
            rowOrdersLocationRow = CType(Me.NewRow(), OrdersLocationRow)
            Return rowOrdersLocationRow
        End Function

        ''' <summary>
        ''' This override makes NewRow build OrdersLocationRow objects, which is why the CType casts
        ''' after each NewRow call succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersLocationRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersLocationRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers,
        ''' with the row cast to OrdersLocationRow.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not Me.OrdersLocationRowChangedEvent Is Nothing Then
                RaiseEvent OrdersLocationRowChanged(Me, _
                    New OrdersLocationRowChangeEvent(CType(e.Row, OrdersLocationRow), _
                    e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not Me.OrdersLocationRowChangingEvent Is Nothing Then
                RaiseEvent OrdersLocationRowChanging(Me, _
                    New OrdersLocationRowChangeEvent(CType(e.Row, OrdersLocationRow), _
                    e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not Me.OrdersLocationRowDeletedEvent Is Nothing Then
                RaiseEvent OrdersLocationRowDeleted(Me, _
                    New OrdersLocationRowChangeEvent(CType(e.Row, OrdersLocationRow), _
                    e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not Me.OrdersLocationRowDeletingEvent Is Nothing Then
                RaiseEvent OrdersLocationRowDeleting(Me, _
                    New OrdersLocationRowChangeEvent(CType(e.Row, OrdersLocationRow), _
                    e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove drops the row at once, so unlike Delete it leaves no row in Deleted state in
        ''' the table.
        ''' </summary>
        Public Sub RemoveOrdersLocationRow(ByVal row As OrdersLocationRow)
            Me.Rows.Remove(row)
        End Sub

    End Class
#End Region

#Region " TypedTableRow "
    ''' <summary>
    ''' Typed row whose properties read and write through the column fields of its owning table.
    ''' </summary>
    Public Class OrdersLocationRow
        Inherits DataRow

        Public tableOrdersLocation As OrdersLocationDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cached at construction so each property can reach the typed
            ' column fields.
            Me.tableOrdersLocation = CType(Me.Table, OrdersLocationDataTable)
        End Sub

        Public Property OrdersLocationID() As Integer
            Get
                ' A DBNull here is cast directly, so InvalidCastException reaches the caller;
                ' check IsOrdersLocationIDNull first.
                Return CType(Me(Me.tableOrdersLocation.OrdersLocationIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableOrdersLocation.OrdersLocationIDColumn) = Value
            End Set
        End Property

        Public Function IsOrdersLocationIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersLocation.OrdersLocationIDColumn)
        End Function

        Public Property OrdersLocationDescription() As String
            Get
                Try
                    ' A DBNull value fails the cast, and the exception is wrapped in
                    ' StrongTypingException with the original as inner exception.
                    Return CType(Me(Me.tableOrdersLocation.OrdersLocationDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrdersLocationDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersLocation.OrdersLocationDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsOrdersLocationDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersLocation.OrdersLocationDescriptionColumn)
        End Function

        ''' <summary>
        ''' The column was created with AllowDBNull False, so the table raises
        ''' NoNullAllowedException when it checks this value on a row it holds.
        ''' </summary>
        Public Sub SetOrdersLocationDescriptionNull()
            Me(Me.tableOrdersLocation.OrdersLocationDescriptionColumn) = Convert.DBNull
        End Sub

        Public Property OrdersLocationActive() As Boolean
            Get
                Try
                    ' As with the description, a DBNull value surfaces as StrongTypingException
                    ' rather than as False.
                    Return CType(Me(Me.tableOrdersLocation.OrdersLocationActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrdersLocationActive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableOrdersLocation.OrdersLocationActiveColumn) = Value
            End Set
        End Property
        Public Function IsOrdersLocationActiveNull() As Boolean
            Return Me.IsNull(Me.tableOrdersLocation.OrdersLocationActiveColumn)
        End Function

        Public Sub SetOrdersLocationActiveNull()
            Me(Me.tableOrdersLocation.OrdersLocationActiveColumn) = Convert.DBNull
        End Sub
    End Class
#End Region

    ''' <summary>
    ''' Event arguments for the typed row events, carrying the affected row and the DataRowAction
    ''' passed by the DataTable event.
    ''' </summary>
    Public Class OrdersLocationRowChangeEvent
        Inherits EventArgs

        Public eventRow As OrdersLocationRow
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As OrdersLocationRow, ByVal action As DataRowAction)

            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As OrdersLocationRow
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
    ''' Signature shared by all four typed row events of OrdersLocationDataTable.
    ''' </summary>
    Public Delegate Sub OrdersLocationRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersLocationRowChangeEvent)

End Class
