' Defines a strongly typed ADO.NET DataSet that holds delivery headers and their detail lines,
' with typed tables, typed rows, typed change events and the hooks needed to serialize it. The
' dataset builds two tables and links them through a nested parent-child relation on DeliveryID.
' It keeps public fields that point at the typed tables and columns, so row properties read values
' through column objects rather than by name. Those fields must be rebound by the InitVars methods
' whenever the table or column objects are recreated, which is why the XML read, binary
' deserialization and Clone paths all end with InitVars. Each row object caches its owning typed
' table when it is constructed and exposes typed properties plus null checks for each column.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema


''' <summary>
''' Serializable lets the dataset pass through binary and remoting formatters. The nested classes
''' and delegates below supply its typed tables, rows and event plumbing.
''' </summary>
<Serializable(), _
  System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class DeliveryDataSet
  Inherits System.Data.DataSet

  ''' <summary>
  ''' Cached typed reference to the DeliveryDetails table in Tables. It is set by InitClass or
  ''' InitVars, and it stays Nothing if a deserialized schema had no table of that name.
  ''' </summary>
  Public tableDeliveryDetails As DeliveryDetailsDataTable

  ''' <summary>
  ''' Cached typed reference to the Delivery table, bound the same way as tableDeliveryDetails.
  ''' </summary>
  Public tableDelivery As DeliveryDataTable

  <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
  Public ReadOnly Property DeliveryDetails() As DeliveryDetailsDataTable
    Get
      ' Returns the cached field, not a lookup in Tables, so it is only current once InitVars has
      ' run after any schema rebuild.
      Return Me.tableDeliveryDetails
    End Get
  End Property

  <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
  Public ReadOnly Property Delivery() As DeliveryDataTable
    Get
      Return Me.tableDelivery
    End Get
  End Property

  ''' <summary>
  ''' A dataset created this way always starts with the full two-table schema and the relation from
  ''' InitClass.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    InitClass()
  End Sub

  ''' <summary>
  ''' Round-trips the schema through an in-memory XML stream. WriteXmlSchema serializes the current
  ''' tables and relation, the position is reset to 0 so the reader starts at the beginning, and
  ''' XmlSchema.Read parses the result back into an object model for the serializer.
  ''' </summary>
  Protected Overrides Function GetSchemaSerializable() As XmlSchema
    Dim stream As New System.IO.MemoryStream()
    WriteXmlSchema(New XmlTextWriter(stream, Nothing))
    stream.Position = 0
    Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
  End Function

  ''' <summary>
  ''' Runs when the dataset is read from XML by the serializer. Reset first empties tables and
  ''' relations, so the content is replaced rather than merged into what was there.
  ''' </summary>
  Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
    Me.Reset()
    ' The XML goes into an untyped DataSet first. Only table names found there get a typed
    ' counterpart here.
    Dim ds As New DataSet()
    ds.ReadXml(reader)
    If (Not (ds.Tables("DeliveryDetails")) Is Nothing) Then
      ' The copy constructor brings over table-level settings only, not columns. The Merge below
      ' adds the columns and rows through MissingSchemaAction.Add.
      Me.Tables.Add(New DeliveryDetailsDataTable(ds.Tables("DeliveryDetails")))
    End If
    If (Not (ds.Tables("Delivery")) Is Nothing) Then
      Me.Tables.Add(New DeliveryDataTable(ds.Tables("Delivery")))
    End If
    ' Dataset-wide settings are taken from what was read, so the rebuilt dataset reports the same
    ' name, namespace, locale and case rules as the XML.
    Me.DataSetName = ds.DataSetName
    Me.Prefix = ds.Prefix
    Me.Namespace = ds.Namespace
    Me.Locale = ds.Locale
    Me.CaseSensitive = ds.CaseSensitive
    Me.EnforceConstraints = ds.EnforceConstraints
    ' With preserveChanges False, Merge takes the incoming rows and adds any missing columns,
    ' relations and constraints. Tables with other names are added as plain DataTables, not typed
    ' ones.
    Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
    ' InitVars must come last, because the typed column fields can only bind once Merge has
    ' created the columns.
    Me.InitVars()
  End Sub

  ''' <summary>
  ''' Binary deserialization constructor. When the stream carries an XmlSchema entry, the schema is
  ''' rebuilt from it the same way ReadXmlSerializable does; otherwise the default schema from
  ''' InitClass is used.
  ''' </summary>
  Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
    If (Not (strSchema) Is Nothing) Then
      Dim ds As New DataSet()
      ' Only the schema is read here, so the typed tables start empty and their data arrives
      ' later.
      ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
      If (Not (ds.Tables("DeliveryDetails")) Is Nothing) Then
        Me.Tables.Add(New DeliveryDetailsDataTable(ds.Tables("DeliveryDetails")))
      End If
      If (Not (ds.Tables("Delivery")) Is Nothing) Then
        Me.Tables.Add(New DeliveryDataTable(ds.Tables("Delivery")))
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
    ' Loads the serialized rows into whichever schema the branch above built, so it must run after
    ' the tables exist.
    Me.GetSerializationData(info, context)
  End Sub

  ''' <summary>
  ''' Builds the default schema. Both tables must be in Tables before the relation is added, because
  ''' the relation finds its columns by table name.
  ''' </summary>
  Private Sub InitClass()
    Me.DataSetName = "DeliveryDataSet"
    Me.Namespace = "http://www.tempuri.org/Delivery"
    Me.tableDeliveryDetails = New DeliveryDetailsDataTable()
    Me.Tables.Add(Me.tableDeliveryDetails)
    Me.tableDelivery = New DeliveryDataTable()
    Me.Tables.Add(Me.tableDelivery)
    ' This overload also creates constraints: a unique constraint on Delivery.DeliveryID and a
    ' foreign key on DeliveryDetails.DeliveryID. While constraints are enforced, a detail row
    ' whose DeliveryID has no matching delivery is therefore rejected.
    Me.Relations.Add("Delivery_DeliveryDetails", New DataColumn() {Me.Tables("Delivery").Columns("DeliveryID")}, New DataColumn() {Me.Tables("DeliveryDetails").Columns("DeliveryID")})
    ' Nested makes WriteXml emit each delivery's detail rows inside its Delivery element rather
    ' than as sibling elements.
    Me.Relations("Delivery_DeliveryDetails").Nested = True
    ' Extended properties are string metadata kept with the schema and written out by
    ' WriteXmlSchema. Nothing in this file reads them back.
    Me.ExtendedProperties.Add("DataAdapterName", "DeliveryDataAdapter")
    Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2007")
    Me.ExtendedProperties.Add("DataSetName", "DeliveryDataSet")
    Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IDeliveryDataAdapter")
    Me.ExtendedProperties.Add("ObjectName", "Delivery")
    Me.ExtendedProperties.Add("ObjectDescription", "Delivery")
    Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
    Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
    Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
    Me.ExtendedProperties.Add("CachePriority", "Medium")
    Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
  End Sub

  ''' <summary>
  ''' MyBase.Clone copies the schema without rows. InitVars then rebinds the clone's typed fields,
  ''' by name, to the tables in the clone's own collection.
  ''' </summary>
  Public Overrides Function Clone() As DataSet
    Dim cln As DeliveryDataSet = CType(MyBase.Clone, DeliveryDataSet)
    cln.InitVars()
    Return cln
  End Function

  ''' <summary>
  ''' Rebinds the table fields by name and then each table's column fields. A missing table leaves
  ''' its field Nothing and skips its column binding, so that table's typed property returns
  ''' Nothing.
  ''' </summary>
  Friend Sub InitVars()
    Me.tableDeliveryDetails = CType(MyBase.Tables("DeliveryDetails"), DeliveryDetailsDataTable)
    If (Not (Me.tableDeliveryDetails) Is Nothing) Then
      Me.tableDeliveryDetails.InitVars()
    End If
    Me.tableDelivery = CType(MyBase.Tables("Delivery"), DeliveryDataTable)
    If (Not (Me.tableDelivery) Is Nothing) Then
      Me.tableDelivery.InitVars()
    End If
  End Sub

  ''' <summary>
  ''' Returning False here and for Relations keeps the designer from serializing the tables and
  ''' relations, since the constructor recreates them through InitClass.
  ''' </summary>
  Protected Overrides Function ShouldSerializeTables() As Boolean
    Return False
  End Function

  Protected Overrides Function ShouldSerializeRelations() As Boolean
    Return False
  End Function

  ''' <summary>
  ''' Private ShouldSerialize methods whose names match the typed table properties suppress designer
  ''' serialization of those properties.
  ''' </summary>
  Private Function ShouldSerializeDeliveryDetails() As Boolean
    Return False
  End Function

  Private Function ShouldSerializeDelivery() As Boolean
    Return False
  End Function

  ''' <summary>
  ''' Typed table for the detail lines of a delivery, keyed by the pair DeliveryID and OrderID.
  ''' Enumerating it yields DeliveryDetailsRow objects, because NewRowFromBuilder creates that row
  ''' type.
  ''' </summary>
  <Serializable()> _
  Public Class DeliveryDetailsDataTable
    Inherits DataTable
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' The column fields are bound by InitClass for a new table, or by InitVars after
    ''' deserialization or cloning. The row properties read values through them.
    ''' </summary>
    Public columnDeliveryID As DataColumn

    Public columnOrderID As DataColumn

    Public columnDeliveryPriority As DataColumn

    Public columnDeliveryInstructions As DataColumn

    ''' <summary>
    ''' Used by the dataset's InitClass. It names the table and builds its columns and key.
    ''' </summary>
    Friend Sub New()
      MyBase.New("DeliveryDetails")
      InitClass()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. The base restores the columns, so only the typed fields need
    ''' rebinding.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
      InitVars()
    End Sub

    ''' <summary>
    ''' Copy constructor used when the dataset is rebuilt from XML or a serialized schema. It copies
    ''' table settings only and leaves the columns for the dataset's Merge to add. The source table
    ''' must belong to a DataSet, because its settings are compared against that dataset's settings.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New(table.TableName)
      ' CaseSensitive, Locale and Namespace are copied only when they differ from the source
      ' dataset's values, so matching values keep following whichever dataset owns this table.
      If table.CaseSensitive <> table.DataSet.CaseSensitive Then
        Me.CaseSensitive = table.CaseSensitive
      End If
      ' Locales are compared by their culture name strings.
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

    Public ReadOnly Property DeliveryIDColumn() As DataColumn
      Get
        Return Me.columnDeliveryID
      End Get
    End Property

    Public ReadOnly Property OrderIDColumn() As DataColumn
      Get
        Return Me.columnOrderID
      End Get
    End Property

    Public ReadOnly Property DeliveryPriorityColumn() As DataColumn
      Get
        Return Me.columnDeliveryPriority
      End Get
    End Property

    Public ReadOnly Property DeliveryInstructionsColumn() As DataColumn
      Get
        Return Me.columnDeliveryInstructions
      End Get
    End Property

    ''' <summary>
    ''' Casts the row at a zero-based position. An index outside 0 to Count-1 throws from the Rows
    ''' collection.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As DeliveryDetailsRow
      Get
        Return CType(Me.Rows(index), DeliveryDetailsRow)
      End Get
    End Property

    ''' <summary>
    ''' Typed counterparts of the DataTable row events. The overrides below raise them with the row
    ''' already cast to DeliveryDetailsRow.
    ''' </summary>
    Public Event DeliveryDetailsRowChanged As DeliveryDetailsRowChangeEventHandler

    Public Event DeliveryDetailsRowChanging As DeliveryDetailsRowChangeEventHandler

    Public Event DeliveryDetailsRowDeleted As DeliveryDetailsRowChangeEventHandler

    Public Event DeliveryDetailsRowDeleting As DeliveryDetailsRowChangeEventHandler

    ''' <summary>
    ''' Every column is non-nullable with no usable default. A row from NewDeliveryDetailsRow must
    ''' therefore have all four values set before it is added here, or Rows.Add throws
    ''' NoNullAllowedException.
    ''' </summary>
    Public Overloads Sub AddDeliveryDetailsRow(ByVal row As DeliveryDetailsRow)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Creates, fills and adds a row in one call. The key pair must be unique: if a row with
    ''' DeliveryID 7 and OrderID 3 already exists, adding that pair again throws
    ''' ConstraintException. While constraints are enforced, DeliveryID must also match an existing
    ''' Delivery row.
    ''' </summary>
    Public Overloads Function AddDeliveryDetailsRow(ByVal deliveryID As Integer, ByVal orderID As Integer, ByVal deliveryPriority As Short, ByVal deliveryInstructions As String) As DeliveryDetailsRow
      Dim rowDeliveryDetailsRow As DeliveryDetailsRow = CType(Me.NewRow, DeliveryDetailsRow)
      rowDeliveryDetailsRow("DeliveryID") = deliveryID
      rowDeliveryDetailsRow("OrderID") = orderID
      rowDeliveryDetailsRow("DeliveryPriority") = deliveryPriority
      rowDeliveryDetailsRow("DeliveryInstructions") = deliveryInstructions
      Me.Rows.Add(rowDeliveryDetailsRow)
      Return rowDeliveryDetailsRow
    End Function

    ''' <summary>
    ''' Key values must be given in primary key order, DeliveryID then OrderID. Find returns Nothing
    ''' when no row matches, and the cast passes Nothing through.
    ''' </summary>
    Public Function FindByDeliveryIDOrderID(ByVal deliveryID As Integer, ByVal orderID As Integer) As DeliveryDetailsRow
      Return CType(Me.Rows.Find(New Object() {deliveryID, orderID}), DeliveryDetailsRow)
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
      Return Me.Rows.GetEnumerator
    End Function

    ''' <summary>
    ''' Schema-only copy. InitVars rebinds the column fields to the clone's own columns.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
      Dim cln As DeliveryDetailsDataTable = CType(MyBase.Clone, DeliveryDetailsDataTable)
      cln.InitVars()
      Return cln
    End Function

    ''' <summary>
    ''' Looks each column up by name. A column missing from a deserialized schema leaves its field
    ''' Nothing.
    ''' </summary>
    Friend Sub InitVars()
      Me.columnDeliveryID = MyBase.Columns("DeliveryID")
      Me.columnOrderID = MyBase.Columns("OrderID")
      Me.columnDeliveryPriority = MyBase.Columns("DeliveryPriority")
      Me.columnDeliveryInstructions = MyBase.Columns("DeliveryInstructions")
    End Sub

    ''' <summary>
    ''' Builds the four columns, all non-nullable, and then the composite primary key. The columns
    ''' must be in Columns before PrimaryKey refers to them.
    ''' </summary>
    Public Sub InitClass()
      ' In this table DeliveryID is the child side of the relation. The caller sets it; it is not
      ' auto-incremented.
      Me.columnDeliveryID = New DataColumn("DeliveryID", GetType(Integer), "", System.Data.MappingType.Element)
      Me.columnDeliveryID.AllowDBNull = False
      Me.columnDeliveryID.Caption = "Delivery ID"
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("IsKey", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("ReadOnly", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("DeklaritType", "int")
      Me.columnDeliveryID.ExtendedProperties.Add("Description", "Delivery ID")
      Me.columnDeliveryID.ExtendedProperties.Add("Length", "5")
      Me.columnDeliveryID.ExtendedProperties.Add("Decimals", "0")
      Me.columnDeliveryID.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("DomainType", "AutoIDType")
      Me.columnDeliveryID.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnDeliveryID.ExtendedProperties.Add("IsInReader", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryID")
      Me.Columns.Add(Me.columnDeliveryID)
      Me.columnOrderID = New DataColumn("OrderID", GetType(Integer), "", System.Data.MappingType.Element)
      Me.columnOrderID.AllowDBNull = False
      Me.columnOrderID.Caption = "Order ID"
      ' A DBNull default combined with AllowDBNull False means a new row holds no acceptable value
      ' here until the caller sets one.
      Me.columnOrderID.DefaultValue = System.Convert.DBNull
      Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnOrderID.ExtendedProperties.Add("IsKey", "true")
      Me.columnOrderID.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
      Me.columnOrderID.ExtendedProperties.Add("Description", "Order ID")
      Me.columnOrderID.ExtendedProperties.Add("Length", "5")
      Me.columnOrderID.ExtendedProperties.Add("Decimals", "0")
      Me.columnOrderID.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnOrderID.ExtendedProperties.Add("DomainType", "AutoIDType")
      Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnOrderID.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
      Me.Columns.Add(Me.columnOrderID)
      ' Stored as Short, so priorities are limited to -32768 through 32767.
      Me.columnDeliveryPriority = New DataColumn("DeliveryPriority", GetType(Short), "", System.Data.MappingType.Element)
      Me.columnDeliveryPriority.AllowDBNull = False
      Me.columnDeliveryPriority.Caption = "Delivery Priority"
      Me.columnDeliveryPriority.DefaultValue = System.Convert.DBNull
      Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnDeliveryPriority.ExtendedProperties.Add("IsKey", "false")
      Me.columnDeliveryPriority.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnDeliveryPriority.ExtendedProperties.Add("DeklaritType", "int")
      Me.columnDeliveryPriority.ExtendedProperties.Add("Description", "Delivery Priority")
      Me.columnDeliveryPriority.ExtendedProperties.Add("Length", "2")
      Me.columnDeliveryPriority.ExtendedProperties.Add("Decimals", "0")
      Me.columnDeliveryPriority.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryPriority")
      Me.Columns.Add(Me.columnDeliveryPriority)
      ' MaxLength keeps its default, so the Length metadata of 500 added below does not limit
      ' string length in the table.
      Me.columnDeliveryInstructions = New DataColumn("DeliveryInstructions", GetType(System.String), "", System.Data.MappingType.Element)
      Me.columnDeliveryInstructions.AllowDBNull = False
      Me.columnDeliveryInstructions.Caption = "Delivery Instructions"
      Me.columnDeliveryInstructions.DefaultValue = System.Convert.DBNull
      Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("IsKey", "false")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("DeklaritType", "svchar")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("Description", "Delivery Instructions")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("Length", "500")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("Decimals", "0")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("DomainType", "NoteType")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryInstructions")
      Me.Columns.Add(Me.columnDeliveryInstructions)
      ' The composite key makes each DeliveryID and OrderID pair unique. One delivery can list
      ' many orders, but each order only once.
      Me.PrimaryKey = New DataColumn() {Me.columnDeliveryID, Me.columnOrderID}
      ' ParentLvl names the Delivery table, which is the parent in the Delivery_DeliveryDetails
      ' relation.
      Me.ExtendedProperties.Add("ParentLvl", "Delivery")
      Me.ExtendedProperties.Add("LevelName", "DeliveryDetails")
      Me.ExtendedProperties.Add("Description", "DeliveryDetails")
      Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
    End Sub

    ''' <summary>
    ''' The returned row is detached. It is not in Rows until it is passed to AddDeliveryDetailsRow.
    ''' </summary>
    Public Function NewDeliveryDetailsRow() As DeliveryDetailsRow
      Dim rowDeliveryDetailsRow As DeliveryDetailsRow = CType(Me.NewRow, DeliveryDetailsRow)
      Return rowDeliveryDetailsRow
    End Function

    ''' <summary>
    ''' Makes every row this table creates a DeliveryDetailsRow. The casts in Item,
    ''' FindByDeliveryIDOrderID and the event overrides depend on this.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New DeliveryDetailsRow(builder)
    End Function

    ''' <summary>
    ''' The base uses this row type when it builds row arrays, such as the array returned by
    ''' GetChildRows. That is why the cast in GetDeliveryDetailsRows succeeds.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
      Return GetType(DeliveryDetailsRow)
    End Function

    ''' <summary>
    ''' The base runs first, so untyped RowChanged subscribers see the change before typed ones. The
    ''' typed event argument is only built when a handler is attached.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      ' DeliveryDetailsRowChangedEvent is the hidden backing field VB creates for the event. It is
      ' Nothing when no handler is attached.
      If (Not (Me.DeliveryDetailsRowChangedEvent) Is Nothing) Then
        RaiseEvent DeliveryDetailsRowChanged(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.DeliveryDetailsRowChangingEvent) Is Nothing) Then
        RaiseEvent DeliveryDetailsRowChanging(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' After a detail row is deleted, its parent delivery is found through the Original version,
    ''' because a deleted row has no Current values with which to follow the relation.
    ''' </summary>
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      Dim parentDataRow As DataRow = e.Row.GetParentRow("Delivery_DeliveryDetails", System.Data.DataRowVersion.Original)
      If (Not (parentDataRow) Is Nothing) AndAlso (parentDataRow.RowState = System.Data.DataRowState.Unchanged) Then
        ' Assigning the first column to itself moves an Unchanged parent to Modified, so a
        ' delivery whose only change is a removed detail still appears among changed rows. Parents
        ' already Added or Modified are left as they are.
        parentDataRow(0) = parentDataRow(0)
      End If
      If (Not (Me.DeliveryDetailsRowDeletedEvent) Is Nothing) Then
        RaiseEvent DeliveryDetailsRowDeleted(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.DeliveryDetailsRowDeletingEvent) Is Nothing) Then
        RaiseEvent DeliveryDetailsRowDeleting(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Rows.Remove deletes the row and accepts the deletion at once, so no Deleted row is left
    ''' behind to report as a change.
    ''' </summary>
    Public Sub RemoveDeliveryDetailsRow(ByVal row As DeliveryDetailsRow)
      Me.Rows.Remove(row)
    End Sub

  End Class

  ''' <summary>
  ''' Typed table for delivery headers, keyed by an auto-numbered DeliveryID. Through the dataset's
  ''' relation it is the parent of DeliveryDetails.
  ''' </summary>
  <Serializable()> _
  Public Class DeliveryDataTable
    Inherits DataTable
    Implements System.Collections.IEnumerable

    Public columnDeliveryID As DataColumn

    Public columnVehicleID As DataColumn

    Public columnEmployeeID As DataColumn

    Public columnDeliveryDate As DataColumn

    Public columnDeliveryInactive As DataColumn

    Friend Sub New()
      MyBase.New("Delivery")
      InitClass()
    End Sub

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
      InitVars()
    End Sub

    ''' <summary>
    ''' Same copy constructor as the detail table's: it copies table settings only, and only those
    ''' that differ from the source dataset's. The columns arrive through Merge.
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

    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    Public ReadOnly Property DeliveryIDColumn() As DataColumn
      Get
        Return Me.columnDeliveryID
      End Get
    End Property

    Public ReadOnly Property VehicleIDColumn() As DataColumn
      Get
        Return Me.columnVehicleID
      End Get
    End Property

    Public ReadOnly Property EmployeeIDColumn() As DataColumn
      Get
        Return Me.columnEmployeeID
      End Get
    End Property

    Public ReadOnly Property DeliveryDateColumn() As DataColumn
      Get
        Return Me.columnDeliveryDate
      End Get
    End Property

    Public ReadOnly Property DeliveryInactiveColumn() As DataColumn
      Get
        Return Me.columnDeliveryInactive
      End Get
    End Property

    ''' <summary>
    ''' Casts the row at a zero-based position. An out-of-range index throws from the Rows
    ''' collection.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As DeliveryRow
      Get
        Return CType(Me.Rows(index), DeliveryRow)
      End Get
    End Property

    Public Event DeliveryRowChanged As DeliveryRowChangeEventHandler

    Public Event DeliveryRowChanging As DeliveryRowChangeEventHandler

    Public Event DeliveryRowDeleted As DeliveryRowChangeEventHandler

    Public Event DeliveryRowDeleting As DeliveryRowChangeEventHandler

    ''' <summary>
    ''' Before adding a row built with NewDeliveryRow, set VehicleID, EmployeeID and DeliveryDate.
    ''' DeliveryID is filled by auto-increment, and DeliveryInactive defaults to False.
    ''' </summary>
    Public Overloads Sub AddDeliveryRow(ByVal row As DeliveryRow)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' DeliveryID is not a parameter, because auto-increment assigns it when NewRow creates the
    ''' row. The returned row carries that value, so detail rows can be linked to it.
    ''' </summary>
    Public Overloads Function AddDeliveryRow(ByVal vehicleID As Integer, ByVal employeeID As Integer, ByVal deliveryDate As Date, ByVal deliveryInactive As Boolean) As DeliveryRow
      Dim rowDeliveryRow As DeliveryRow = CType(Me.NewRow, DeliveryRow)
      rowDeliveryRow("VehicleID") = vehicleID
      rowDeliveryRow("EmployeeID") = employeeID
      rowDeliveryRow("DeliveryDate") = deliveryDate
      rowDeliveryRow("DeliveryInactive") = deliveryInactive
      Me.Rows.Add(rowDeliveryRow)
      Return rowDeliveryRow
    End Function

    ''' <summary>
    ''' Returns Nothing when no delivery has that key.
    ''' </summary>
    Public Function FindByDeliveryID(ByVal deliveryID As Integer) As DeliveryRow
      Return CType(Me.Rows.Find(New Object() {deliveryID}), DeliveryRow)
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
      Return Me.Rows.GetEnumerator
    End Function

    Public Overrides Function Clone() As DataTable
      Dim cln As DeliveryDataTable = CType(MyBase.Clone, DeliveryDataTable)
      cln.InitVars()
      Return cln
    End Function

    ''' <summary>
    ''' Rebinds the five column fields by name. Any column that is missing leaves its field Nothing.
    ''' </summary>
    Friend Sub InitVars()
      Me.columnDeliveryID = MyBase.Columns("DeliveryID")
      Me.columnVehicleID = MyBase.Columns("VehicleID")
      Me.columnEmployeeID = MyBase.Columns("EmployeeID")
      Me.columnDeliveryDate = MyBase.Columns("DeliveryDate")
      Me.columnDeliveryInactive = MyBase.Columns("DeliveryInactive")
    End Sub

    Public Sub InitClass()
      Me.columnDeliveryID = New DataColumn("DeliveryID", GetType(Integer), "", System.Data.MappingType.Element)
      Me.columnDeliveryID.AllowDBNull = False
      Me.columnDeliveryID.Caption = "Delivery ID"
      ' Unique repeats what the primary key already enforces. With seed and step both -1, new rows
      ' get -1, -2, -3 and so on, so locally added keys never collide with positive keys loaded
      ' into the table.
      Me.columnDeliveryID.Unique = True
      Me.columnDeliveryID.AutoIncrement = True
      Me.columnDeliveryID.AutoIncrementSeed = -1
      Me.columnDeliveryID.AutoIncrementStep = -1
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("AutoNumber", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("IsKey", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnDeliveryID.ExtendedProperties.Add("DeklaritType", "int")
      Me.columnDeliveryID.ExtendedProperties.Add("Description", "Delivery ID")
      Me.columnDeliveryID.ExtendedProperties.Add("Length", "5")
      Me.columnDeliveryID.ExtendedProperties.Add("Decimals", "0")
      Me.columnDeliveryID.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("DomainType", "AutoIDType")
      Me.columnDeliveryID.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnDeliveryID.ExtendedProperties.Add("IsInReader", "true")
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryID")
      Me.Columns.Add(Me.columnDeliveryID)
      Me.columnVehicleID = New DataColumn("VehicleID", GetType(Integer), "", System.Data.MappingType.Element)
      Me.columnVehicleID.AllowDBNull = False
      Me.columnVehicleID.Caption = "Vehicle ID"
      Me.columnVehicleID.DefaultValue = System.Convert.DBNull
      Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnVehicleID.ExtendedProperties.Add("IsKey", "false")
      Me.columnVehicleID.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnVehicleID.ExtendedProperties.Add("DeklaritType", "int")
      Me.columnVehicleID.ExtendedProperties.Add("Description", "Vehicle ID")
      Me.columnVehicleID.ExtendedProperties.Add("Length", "5")
      Me.columnVehicleID.ExtendedProperties.Add("Decimals", "0")
      Me.columnVehicleID.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnVehicleID.ExtendedProperties.Add("DomainType", "AutoIDType")
      Me.columnVehicleID.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnVehicleID.ExtendedProperties.Add("IsInReader", "true")
      Me.columnVehicleID.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnVehicleID.ExtendedProperties.Add("Deklarit.InternalName", "VehicleID")
      Me.Columns.Add(Me.columnVehicleID)
      Me.columnEmployeeID = New DataColumn("EmployeeID", GetType(Integer), "", System.Data.MappingType.Element)
      Me.columnEmployeeID.AllowDBNull = False
      Me.columnEmployeeID.Caption = "Employee ID"
      Me.columnEmployeeID.DefaultValue = System.Convert.DBNull
      Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnEmployeeID.ExtendedProperties.Add("IsKey", "false")
      Me.columnEmployeeID.ExtendedProperties.Add("ReadOnly", "false")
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
      ' Holds a full Date value. The Length metadata of 8 places no limit on it in the table.
      Me.columnDeliveryDate = New DataColumn("DeliveryDate", GetType(Date), "", System.Data.MappingType.Element)
      Me.columnDeliveryDate.AllowDBNull = False
      Me.columnDeliveryDate.Caption = "Delivery Date"
      Me.columnDeliveryDate.DefaultValue = System.Convert.DBNull
      Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnDeliveryDate.ExtendedProperties.Add("IsKey", "false")
      Me.columnDeliveryDate.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnDeliveryDate.ExtendedProperties.Add("DeklaritType", "date")
      Me.columnDeliveryDate.ExtendedProperties.Add("Description", "Delivery Date")
      Me.columnDeliveryDate.ExtendedProperties.Add("Length", "8")
      Me.columnDeliveryDate.ExtendedProperties.Add("Decimals", "0")
      Me.columnDeliveryDate.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnDeliveryDate.ExtendedProperties.Add("IsInReader", "true")
      Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryDate")
      Me.Columns.Add(Me.columnDeliveryDate)
      Me.columnDeliveryInactive = New DataColumn("DeliveryInactive", GetType(Boolean), "", System.Data.MappingType.Element)
      Me.columnDeliveryInactive.AllowDBNull = False
      Me.columnDeliveryInactive.Caption = "Delivery Inactive"
      ' The only column with a real default: new rows start with DeliveryInactive set to False, so
      ' callers need not set it.
      Me.columnDeliveryInactive.DefaultValue = CType(False, Boolean)
      Me.columnDeliveryInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnDeliveryInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnDeliveryInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnDeliveryInactive.ExtendedProperties.Add("IsKey", "false")
      Me.columnDeliveryInactive.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnDeliveryInactive.ExtendedProperties.Add("DeklaritType", "boolean")
      Me.columnDeliveryInactive.ExtendedProperties.Add("Description", "Delivery Inactive")
      Me.columnDeliveryInactive.ExtendedProperties.Add("Length", "1")
      Me.columnDeliveryInactive.ExtendedProperties.Add("Decimals", "0")
      Me.columnDeliveryInactive.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnDeliveryInactive.ExtendedProperties.Add("DomainType", "BooleanType")
      Me.columnDeliveryInactive.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnDeliveryInactive.ExtendedProperties.Add("IsInReader", "true")
      Me.columnDeliveryInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnDeliveryInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnDeliveryInactive.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryInactive")
      Me.Columns.Add(Me.columnDeliveryInactive)
      ' Single-column key. FindByDeliveryID and the parent side of the relation rely on it.
      Me.PrimaryKey = New DataColumn() {Me.columnDeliveryID}
      ' An empty ParentLvl marks this as the top-level table.
      Me.ExtendedProperties.Add("ParentLvl", "")
      Me.ExtendedProperties.Add("LevelName", "Delivery")
      Me.ExtendedProperties.Add("Description", "Delivery")
      Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
    End Sub

    Public Function NewDeliveryRow() As DeliveryRow
      Dim rowDeliveryRow As DeliveryRow = CType(Me.NewRow, DeliveryRow)
      Return rowDeliveryRow
    End Function

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New DeliveryRow(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
      Return GetType(DeliveryRow)
    End Function

    ''' <summary>
    ''' Base handler first, then the typed event, raised only when a handler is attached.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      If (Not (Me.DeliveryRowChangedEvent) Is Nothing) Then
        RaiseEvent DeliveryRowChanged(Me, New DeliveryRowChangeEvent(CType(e.Row, DeliveryRow), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.DeliveryRowChangingEvent) Is Nothing) Then
        RaiseEvent DeliveryRowChanging(Me, New DeliveryRowChangeEvent(CType(e.Row, DeliveryRow), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Unlike the detail table, deleting a delivery touches no parent row. The foreign key from the
    ''' relation, with its default cascade rule, deletes the delivery's detail rows as well.
    ''' </summary>
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (Me.DeliveryRowDeletedEvent) Is Nothing) Then
        RaiseEvent DeliveryRowDeleted(Me, New DeliveryRowChangeEvent(CType(e.Row, DeliveryRow), e.Action))
      End If
    End Sub

    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.DeliveryRowDeletingEvent) Is Nothing) Then
        RaiseEvent DeliveryRowDeleting(Me, New DeliveryRowChangeEvent(CType(e.Row, DeliveryRow), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' As with the detail table, Rows.Remove drops the row outright instead of leaving it in the
    ''' Deleted state.
    ''' </summary>
    Public Sub RemoveDeliveryRow(ByVal row As DeliveryRow)
      Me.Rows.Remove(row)
    End Sub

  End Class

  ''' <summary>
  ''' Typed row for a detail line. Only the owning table creates it, through NewRowFromBuilder.
  ''' </summary>
  Public Class DeliveryDetailsRow
    Inherits DataRow

    ''' <summary>
    ''' Owning table, cast once at construction, so each property can reach its column object
    ''' directly.
    ''' </summary>
    Public tableDeliveryDetails As DeliveryDetailsDataTable

    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      Me.tableDeliveryDetails = CType(Me.Table, DeliveryDetailsDataTable)
    End Sub

    ''' <summary>
    ''' Follows the relation to the parent delivery. Returns Nothing when no delivery has this row's
    ''' DeliveryID.
    ''' </summary>
    Public Function GetDeliveryRow() As DeliveryRow
      Return CType(Me.GetParentRow("Delivery_DeliveryDetails"), DeliveryRow)
    End Function

    ''' <summary>
    ''' Unlike the getters further down, this one has no DBNull guard. A DBNull value here raises
    ''' InvalidCastException directly rather than StrongTypingException.
    ''' </summary>
    Public Property DeliveryID() As Integer
      Get
        Return CType(Me(Me.tableDeliveryDetails.DeliveryIDColumn), Integer)
      End Get
      Set(ByVal Value As Integer)
        Me(Me.tableDeliveryDetails.DeliveryIDColumn) = Value
      End Set
    End Property

    Public Function IsDeliveryIDNull() As Boolean
      Return Me.IsNull(Me.tableDeliveryDetails.DeliveryIDColumn)
    End Function

    Public Property OrderID() As Integer
      Get
        Return CType(Me(Me.tableDeliveryDetails.OrderIDColumn), Integer)
      End Get
      Set(ByVal Value As Integer)
        Me(Me.tableDeliveryDetails.OrderIDColumn) = Value
      End Set
    End Property

    Public Function IsOrderIDNull() As Boolean
      Return Me.IsNull(Me.tableDeliveryDetails.OrderIDColumn)
    End Function

    ''' <summary>
    ''' Casting DBNull to Short throws InvalidCastException, which is rewrapped as
    ''' StrongTypingException. Call IsDeliveryPriorityNull first to avoid it.
    ''' </summary>
    Public Property DeliveryPriority() As Short
      Get
        Try
          Return CType(Me(Me.tableDeliveryDetails.DeliveryPriorityColumn), Short)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value DeliveryPriority because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As Short)
        Me(Me.tableDeliveryDetails.DeliveryPriorityColumn) = Value
      End Set
    End Property

    Public Function IsDeliveryPriorityNull() As Boolean
      Return Me.IsNull(Me.tableDeliveryDetails.DeliveryPriorityColumn)
    End Function

    Public Sub SetDeliveryPriorityNull()
      Me(Me.tableDeliveryDetails.DeliveryPriorityColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Same DBNull handling as DeliveryPriority. Check IsDeliveryInstructionsNull before reading a
    ''' row that may not have been filled.
    ''' </summary>
    Public Property DeliveryInstructions() As String
      Get
        Try
          Return CType(Me(Me.tableDeliveryDetails.DeliveryInstructionsColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value DeliveryInstructions because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As String)
        Me(Me.tableDeliveryDetails.DeliveryInstructionsColumn) = Value
      End Set
    End Property

    Public Function IsDeliveryInstructionsNull() As Boolean
      Return Me.IsNull(Me.tableDeliveryDetails.DeliveryInstructionsColumn)
    End Function

    Public Sub SetDeliveryInstructionsNull()
      Me(Me.tableDeliveryDetails.DeliveryInstructionsColumn) = System.Convert.DBNull
    End Sub

  End Class

  ''' <summary>
  ''' Event data for the detail table's typed events: the affected row and the DataRowAction, such
  ''' as Add, Change or Delete.
  ''' </summary>
  Public Class DeliveryDetailsRowChangeEvent
    Inherits System.EventArgs

    Public eventRow As DeliveryDetailsRow

    Public eventAction As DataRowAction

    Public Sub New(ByVal row As DeliveryDetailsRow, ByVal action As DataRowAction)
      MyBase.New()
      Me.eventRow = row
      Me.eventAction = action
    End Sub

    Public ReadOnly Property Row() As DeliveryDetailsRow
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
  ''' Typed row for a delivery header, created by DeliveryDataTable through NewRowFromBuilder.
  ''' </summary>
  Public Class DeliveryRow
    Inherits DataRow

    ''' <summary>
    ''' Owning table, cast once at construction and used by every property to reach its columns.
    ''' </summary>
    Public tableDelivery As DeliveryDataTable

    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      Me.tableDelivery = CType(Me.Table, DeliveryDataTable)
    End Sub

    ''' <summary>
    ''' Returns the child rows through the relation, or an empty array when the delivery has no
    ''' details.
    ''' </summary>
    Public Function GetDeliveryDetailsRows() As DeliveryDetailsRow()
      Return CType(Me.GetChildRows("Delivery_DeliveryDetails"), DeliveryDetailsRow())
    End Function

    ''' <summary>
    ''' No DBNull guard here. Auto-increment normally fills this column when NewRow creates the row.
    ''' </summary>
    Public Property DeliveryID() As Integer
      Get
        Return CType(Me(Me.tableDelivery.DeliveryIDColumn), Integer)
      End Get
      Set(ByVal Value As Integer)
        Me(Me.tableDelivery.DeliveryIDColumn) = Value
      End Set
    End Property

    Public Function IsDeliveryIDNull() As Boolean
      Return Me.IsNull(Me.tableDelivery.DeliveryIDColumn)
    End Function

    ''' <summary>
    ''' DBNull values surface as StrongTypingException. Check IsVehicleIDNull first on rows that may
    ''' not be filled yet.
    ''' </summary>
    Public Property VehicleID() As Integer
      Get
        Try
          Return CType(Me(Me.tableDelivery.VehicleIDColumn), Integer)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value VehicleID because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As Integer)
        Me(Me.tableDelivery.VehicleIDColumn) = Value
      End Set
    End Property

    Public Function IsVehicleIDNull() As Boolean
      Return Me.IsNull(Me.tableDelivery.VehicleIDColumn)
    End Function

    Public Sub SetVehicleIDNull()
      Me(Me.tableDelivery.VehicleIDColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Same pattern as VehicleID: the InvalidCastException from DBNull is rewrapped as
    ''' StrongTypingException.
    ''' </summary>
    Public Property EmployeeID() As Integer
      Get
        Try
          Return CType(Me(Me.tableDelivery.EmployeeIDColumn), Integer)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value EmployeeID because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As Integer)
        Me(Me.tableDelivery.EmployeeIDColumn) = Value
      End Set
    End Property

    Public Function IsEmployeeIDNull() As Boolean
      Return Me.IsNull(Me.tableDelivery.EmployeeIDColumn)
    End Function

    Public Sub SetEmployeeIDNull()
      Me(Me.tableDelivery.EmployeeIDColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Returns the stored Date. On a row not yet filled, the value is DBNull and reading it raises
    ''' StrongTypingException.
    ''' </summary>
    Public Property DeliveryDate() As Date
      Get
        Try
          Return CType(Me(Me.tableDelivery.DeliveryDateColumn), Date)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value DeliveryDate because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As Date)
        Me(Me.tableDelivery.DeliveryDateColumn) = Value
      End Set
    End Property

    Public Function IsDeliveryDateNull() As Boolean
      Return Me.IsNull(Me.tableDelivery.DeliveryDateColumn)
    End Function

    Public Sub SetDeliveryDateNull()
      Me(Me.tableDelivery.DeliveryDateColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' On a new row this reads False from the column default rather than throwing.
    ''' </summary>
    Public Property DeliveryInactive() As Boolean
      Get
        Try
          Return CType(Me(Me.tableDelivery.DeliveryInactiveColumn), Boolean)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value DeliveryInactive because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As Boolean)
        Me(Me.tableDelivery.DeliveryInactiveColumn) = Value
      End Set
    End Property

    Public Function IsDeliveryInactiveNull() As Boolean
      Return Me.IsNull(Me.tableDelivery.DeliveryInactiveColumn)
    End Function

    Public Sub SetDeliveryInactiveNull()
      Me(Me.tableDelivery.DeliveryInactiveColumn) = System.Convert.DBNull
    End Sub

  End Class

  ''' <summary>
  ''' Event data for the delivery table's typed events, carrying the cast row and its DataRowAction.
  ''' </summary>
  Public Class DeliveryRowChangeEvent
    Inherits System.EventArgs

    Public eventRow As DeliveryRow

    Public eventAction As DataRowAction

    Public Sub New(ByVal row As DeliveryRow, ByVal action As DataRowAction)
      MyBase.New()
      Me.eventRow = row
      Me.eventAction = action
    End Sub

    Public ReadOnly Property Row() As DeliveryRow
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
  ''' Handler signatures for the typed events. The sender is the typed table that raised the event.
  ''' </summary>
  Public Delegate Sub DeliveryDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As DeliveryDetailsRowChangeEvent)

  Public Delegate Sub DeliveryRowChangeEventHandler(ByVal sender As Object, ByVal e As DeliveryRowChangeEvent)

End Class
