Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the single Vehicle table that VehicleDataAdapter loads and saves.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class VehicleDataSet
    Inherits DataSet

    ''' <summary>
    ''' Public field read by the Vehicle property. Clone, ReadXmlSerializable and the serialization
    ''' constructor reset it through InitVars.
    ''' </summary>
    Public tableVehicle As VehicleDataTable

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Vehicle() As VehicleDataTable
        Get
            Return tableVehicle
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Writes the set's schema into memory and parses it back as an XmlSchema object. The stream is
    ''' rewound to 0 so the reader starts at the schema just written.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        GetSchemaSerializable = System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds the set from XML: the XML is parsed into a plain DataSet, a typed Vehicle table is
    ''' created when one is present, set-level settings are copied, and Merge brings in columns and
    ''' rows.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables, so the incoming XML replaces the contents.
        Reset()
        ' A plain DataSet takes whatever schema the XML carries, so nothing has to match the typed
        ' layout before the merge.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' If the XML has no Vehicle table, no typed table is added; Merge still adds any other
        ' tables untyped, and tableVehicle ends up Nothing.
        If (Not ds.Tables("Vehicle") Is Nothing) Then
            Me.Tables.Add(New VehicleDataTable(ds.Tables("Vehicle")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' The typed table was created with no columns, so MissingSchemaAction.Add is what creates
        ' them here along with the rows; passing False means incoming values overwrite rather than
        ' keep local changes.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Runs after Merge because only then do the columns the cached fields look up exist.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' If the stream carries an XmlSchema string, the typed table is rebuilt from that schema;
    ''' otherwise InitClass builds the default layout. Either way the rows are loaded only
    ''' afterwards.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here, so the merge below adds columns but no rows.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("Vehicle") Is Nothing) Then
                Me.Tables.Add(New VehicleDataTable(ds.Tables("Vehicle")))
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
        ' Fills the tables built above from the serialized data, so the schema must already be in
        ' place.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the default schema for a new set: names it, creates the Vehicle table and attaches
    ''' metadata.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "VehicleDataSet"
        Me.Namespace = "http://www.tempuri.org/Vehicle"
        Me.tableVehicle = New VehicleDataTable()
        Me.Tables.Add(Me.tableVehicle)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "VehicleDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "VehicleDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IVehicleDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "Vehicle")
        Me.ExtendedProperties.Add("ObjectDescription", "Vehicle")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    ''' <summary>
    ''' Rebinding is needed because the base clone copies the tables but not this class's cached
    ''' field.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As VehicleDataSet = CType(MyBase.Clone, VehicleDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Finds the table by name, so a table renamed after creation leaves tableVehicle Nothing and
    ''' skips the column rebinding.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableVehicle = CType(MyBase.Tables("Vehicle"), VehicleDataTable)
        If (Not Me.tableVehicle Is Nothing) Then
            Me.tableVehicle.InitVars()
        End If
    End Sub

    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Matches the ShouldSerialize pattern that component serialization discovers by reflection, so
    ''' the Vehicle property is not written as its own value.
    ''' </summary>
    Private Function ShouldSerializeVehicle() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed Vehicle table: ID (key, auto-numbered), plate, model, note, capacity and inactive flag.
    ''' </summary>
    <Serializable()> _
    Public Class VehicleDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Public column fields used by the row accessors. Each stays Nothing until InitClass or
        ''' InitVars assigns it.
        ''' </summary>
        Public columnVehicleID As DataColumn
        Public columnCarPlate As DataColumn
        Public columnVehicleModel As DataColumn
        Public columnVehicleNote As DataColumn
        Public columnVehicleCapacity As DataColumn
        Public columnVehicleInactive As DataColumn

        Friend Sub New()
            MyBase.New("Vehicle")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns, so only the cached fields are rebound.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' The source table must belong to a DataSet, because its settings are compared with
            ' the set's. The new table gets no columns here.
            MyBase.New(table.TableName)
            ' Each setting is copied only when the table overrides its set's value; otherwise this
            ' table keeps inheriting from the set it joins. Locales are compared by culture name.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, minimum capacity and display expression are copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' The count includes rows marked Deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property VehicleIDColumn() As DataColumn
            Get
                Return columnVehicleID
            End Get
        End Property

        Public ReadOnly Property CarPlateColumn() As DataColumn
            Get
                Return columnCarPlate
            End Get
        End Property

        Public ReadOnly Property VehicleModelColumn() As DataColumn
            Get
                Return columnVehicleModel
            End Get
        End Property

        Public ReadOnly Property VehicleNoteColumn() As DataColumn
            Get
                Return columnVehicleNote
            End Get
        End Property

        Public ReadOnly Property VehicleCapacityColumn() As DataColumn
            Get
                Return columnVehicleCapacity
            End Get
        End Property

        Public ReadOnly Property VehicleInactiveColumn() As DataColumn
            Get
                Return columnVehicleInactive
            End Get
        End Property

        ''' <summary>
        ''' Deleted rows are returned too, and an out-of-range index throws from Rows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As VehicleRow
            Get
                Return CType(Me.Rows(index), VehicleRow)
            End Get
        End Property

        ''' <summary>
        ''' Raised only from the On overrides below, and only after the base handling for the same
        ''' change.
        ''' </summary>
        Public Event VehicleRowChanged As VehicleRowChangeEventHandler
        Public Event VehicleRowChanging As VehicleRowChangeEventHandler
        Public Event VehicleRowDeleted As VehicleRowChangeEventHandler
        Public Event VehicleRowDeleting As VehicleRowChangeEventHandler

        Public Overloads Sub AddVehicleRow(ByVal row As VehicleRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Fills the columns by name and adds the row in one step. After earlier new rows took -1
        ''' and -2, this row gets VehicleID -3.
        ''' </summary>
        Public Overloads Function AddVehicleRow(ByVal carPlate As String, ByVal vehicleModel As String, ByVal vehicleNote As String, ByVal vehicleCapacity As Int32, ByVal vehicleInactive As Boolean) As VehicleRow
            ' The key is left unset here; the column's auto-increment supplies it.
            Dim rowVehicleRow As VehicleRow = CType(Me.NewRow, VehicleRow)
            rowVehicleRow("CarPlate") = carPlate
            rowVehicleRow("VehicleModel") = vehicleModel
            rowVehicleRow("VehicleNote") = vehicleNote
            rowVehicleRow("VehicleCapacity") = vehicleCapacity
            rowVehicleRow("VehicleInactive") = vehicleInactive
            Me.Rows.Add(rowVehicleRow)
            Return rowVehicleRow
        End Function

        ''' <summary>
        ''' The lookup uses the primary key on VehicleID. Negative IDs match only rows added
        ''' locally.
        ''' </summary>
        Public Function FindByVehicleID(ByVal vehicleID As Int32) As VehicleRow
            ' Returns Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {vehicleID}), VehicleRow)
        End Function

        ''' <summary>
        ''' Yields VehicleRow instances typed as Object, since every row is built by
        ''' NewRowFromBuilder.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Copies the schema without rows, then rebinds the cached column fields on the copy.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As VehicleDataTable = CType(MyBase.Clone, VehicleDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Rebinds by exact column name. A missing column leaves its field Nothing, and its row
        ''' accessor then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnVehicleID = MyBase.Columns("VehicleID")
            Me.columnCarPlate = MyBase.Columns("CarPlate")
            Me.columnVehicleModel = MyBase.Columns("VehicleModel")
            Me.columnVehicleNote = MyBase.Columns("VehicleNote")
            Me.columnVehicleCapacity = MyBase.Columns("VehicleCapacity")
            Me.columnVehicleInactive = MyBase.Columns("VehicleInactive")
        End Sub

        ''' <summary>
        ''' Each column gets type, constraints and caption, then string metadata that nothing in
        ''' this file reads. VehicleNote gets no MaxLength, so its Length entry of 500 is metadata
        ''' only.
        ''' </summary>
        Public Sub InitClass()
            Me.columnVehicleID = New DataColumn("VehicleID", GetType(System.Int32), "", MappingType.Element)
            Me.columnVehicleID.AllowDBNull = False
            Me.columnVehicleID.Caption = "Vehicle ID"
            Me.columnVehicleID.Unique = True
            Me.columnVehicleID.AutoIncrement = True
            ' New rows count down from -1, and the table never produces a positive ID itself.
            Me.columnVehicleID.AutoIncrementSeed = -1
            Me.columnVehicleID.AutoIncrementStep = -1
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnVehicleID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnVehicleID.ExtendedProperties.Add("IsKey", "true")
            Me.columnVehicleID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnVehicleID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnVehicleID.ExtendedProperties.Add("Description", "Vehicle ID")
            Me.columnVehicleID.ExtendedProperties.Add("Length", "5")
            Me.columnVehicleID.ExtendedProperties.Add("Decimals", "0")
            Me.columnVehicleID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnVehicleID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.InternalName", "VehicleID")
            Me.Columns.Add(Me.columnVehicleID)
            ' MaxLength 50 makes a longer plate throw ArgumentException at the moment it is
            ' assigned.
            Me.columnCarPlate = New DataColumn("CarPlate", GetType(System.String), "", MappingType.Element)
            Me.columnCarPlate.AllowDBNull = False
            Me.columnCarPlate.Caption = "Car Plate"
            Me.columnCarPlate.MaxLength = 50
            ' With a DBNull default and nulls disallowed, a new row reports IsCarPlateNull as True
            ' and cannot be added until a plate is set.
            Me.columnCarPlate.DefaultValue = Convert.DBNull
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCarPlate.ExtendedProperties.Add("IsKey", "false")
            Me.columnCarPlate.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCarPlate.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCarPlate.ExtendedProperties.Add("Description", "Car Plate")
            Me.columnCarPlate.ExtendedProperties.Add("Length", "50")
            Me.columnCarPlate.ExtendedProperties.Add("Decimals", "0")
            Me.columnCarPlate.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCarPlate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.InternalName", "CarPlate")
            Me.Columns.Add(Me.columnCarPlate)
            Me.columnVehicleModel = New DataColumn("VehicleModel", GetType(System.String), "", MappingType.Element)
            Me.columnVehicleModel.AllowDBNull = False
            Me.columnVehicleModel.Caption = "Vehicle Model"
            Me.columnVehicleModel.MaxLength = 50
            Me.columnVehicleModel.DefaultValue = Convert.DBNull
            Me.columnVehicleModel.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnVehicleModel.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnVehicleModel.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnVehicleModel.ExtendedProperties.Add("IsKey", "false")
            Me.columnVehicleModel.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnVehicleModel.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnVehicleModel.ExtendedProperties.Add("Description", "Vehicle Model")
            Me.columnVehicleModel.ExtendedProperties.Add("Length", "50")
            Me.columnVehicleModel.ExtendedProperties.Add("Decimals", "0")
            Me.columnVehicleModel.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnVehicleModel.ExtendedProperties.Add("IsInReader", "true")
            Me.columnVehicleModel.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnVehicleModel.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnVehicleModel.ExtendedProperties.Add("Deklarit.InternalName", "VehicleModel")
            Me.Columns.Add(Me.columnVehicleModel)
            Me.columnVehicleNote = New DataColumn("VehicleNote", GetType(System.String), "", MappingType.Element)
            Me.columnVehicleNote.AllowDBNull = False
            Me.columnVehicleNote.Caption = "Vehicle Note"
            Me.columnVehicleNote.DefaultValue = Convert.DBNull
            Me.columnVehicleNote.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnVehicleNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnVehicleNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnVehicleNote.ExtendedProperties.Add("IsKey", "false")
            Me.columnVehicleNote.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnVehicleNote.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnVehicleNote.ExtendedProperties.Add("Description", "Vehicle Note")
            Me.columnVehicleNote.ExtendedProperties.Add("Length", "500")
            Me.columnVehicleNote.ExtendedProperties.Add("Decimals", "0")
            Me.columnVehicleNote.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnVehicleNote.ExtendedProperties.Add("IsInReader", "true")
            Me.columnVehicleNote.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnVehicleNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnVehicleNote.ExtendedProperties.Add("Deklarit.InternalName", "VehicleNote")
            Me.Columns.Add(Me.columnVehicleNote)
            Me.columnVehicleCapacity = New DataColumn("VehicleCapacity", GetType(System.Int32), "", MappingType.Element)
            Me.columnVehicleCapacity.AllowDBNull = False
            Me.columnVehicleCapacity.Caption = "Vehicle Capacity"
            Me.columnVehicleCapacity.DefaultValue = Convert.DBNull
            Me.columnVehicleCapacity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnVehicleCapacity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnVehicleCapacity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnVehicleCapacity.ExtendedProperties.Add("IsKey", "false")
            Me.columnVehicleCapacity.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnVehicleCapacity.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnVehicleCapacity.ExtendedProperties.Add("Description", "Vehicle Capacity")
            Me.columnVehicleCapacity.ExtendedProperties.Add("Length", "5")
            Me.columnVehicleCapacity.ExtendedProperties.Add("Decimals", "0")
            Me.columnVehicleCapacity.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnVehicleCapacity.ExtendedProperties.Add("IsInReader", "true")
            Me.columnVehicleCapacity.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnVehicleCapacity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnVehicleCapacity.ExtendedProperties.Add("Deklarit.InternalName", "VehicleCapacity")
            Me.Columns.Add(Me.columnVehicleCapacity)
            Me.columnVehicleInactive = New DataColumn("VehicleInactive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnVehicleInactive.AllowDBNull = False
            Me.columnVehicleInactive.Caption = "Vehicle Inactive"
            ' VehicleInactive defaults to False. That makes it the only non-key column a new row
            ' may leave unset and still pass Rows.Add.
            Me.columnVehicleInactive.DefaultValue = False
            Me.columnVehicleInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnVehicleInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnVehicleInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnVehicleInactive.ExtendedProperties.Add("IsKey", "false")
            Me.columnVehicleInactive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnVehicleInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnVehicleInactive.ExtendedProperties.Add("Description", "Vehicle Inactive")
            Me.columnVehicleInactive.ExtendedProperties.Add("Length", "1")
            Me.columnVehicleInactive.ExtendedProperties.Add("Decimals", "0")
            Me.columnVehicleInactive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnVehicleInactive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnVehicleInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnVehicleInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnVehicleInactive.ExtendedProperties.Add("Deklarit.InternalName", "VehicleInactive")
            Me.Columns.Add(Me.columnVehicleInactive)
            ' Set after all the columns are added; FindByVehicleID depends on this key.
            Me.PrimaryKey = New DataColumn() {Me.columnVehicleID}

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "Vehicle")
            Me.ExtendedProperties.Add("Description", "Vehicle")
        End Sub

        ''' <summary>
        ''' The row is detached, and its defaults apply, until AddVehicleRow or Rows.Add attaches
        ''' it.
        ''' </summary>
        Public Function NewVehicleRow() As VehicleRow
            Return CType(Me.NewRow, VehicleRow)
        End Function

        ''' <summary>
        ''' Every row the table creates passes through here, which is what lets the event overrides
        ''' and the indexer cast to VehicleRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New VehicleRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(VehicleRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' VehicleRowChangedEvent is the backing delegate of the event, and Nothing means no
            ' handlers are attached, so no event object is built.
            If (Not Me.VehicleRowChangedEvent Is Nothing) Then
                RaiseEvent VehicleRowChanged(Me, New VehicleRowChangeEvent(CType(e.Row, VehicleRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Base handling runs first. The typed event then fires before the change is applied,
            ' with the same subscriber check.
            MyBase.OnRowChanging(e)
            If (Not Me.VehicleRowChangingEvent Is Nothing) Then
                RaiseEvent VehicleRowChanging(Me, New VehicleRowChangeEvent(CType(e.Row, VehicleRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            ' By now the row is in the Deleted state, so handlers reading its current values
            ' through the typed properties get DeletedRowInaccessibleException.
            MyBase.OnRowDeleted(e)
            If (Not Me.VehicleRowDeletedEvent Is Nothing) Then
                RaiseEvent VehicleRowDeleted(Me, New VehicleRowChangeEvent(CType(e.Row, VehicleRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Fires before the deletion, while the row's values can still be read.
            MyBase.OnRowDeleting(e)
            If (Not Me.VehicleRowDeletingEvent Is Nothing) Then
                RaiseEvent VehicleRowDeleting(Me, New VehicleRowChangeEvent(CType(e.Row, VehicleRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out at once and keeps no Deleted row behind, unlike calling
        ''' Delete on the row.
        ''' </summary>
        Public Sub RemoveVehicleRow(ByVal row As VehicleRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the Vehicle table.
    ''' </summary>
    Public Class VehicleRow
        Inherits DataRow

        ''' <summary>
        ''' Owning table, captured at construction; the accessors reach their columns through it.
        ''' </summary>
        Public tableVehicle As VehicleDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableVehicle = CType(Me.Table, VehicleDataTable)
        End Sub

        Public Property VehicleID() As Int32
            Get
                ' Unlike the other getters, a DBNull here surfaces as a bare InvalidCastException.
                Return CType(MyBase.Item(Me.tableVehicle.VehicleIDColumn), Int32)
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableVehicle.VehicleIDColumn) = Value
            End Set
        End Property

        Public Function IsVehicleIDNull() As Boolean
            Return Me.IsNull(Me.tableVehicle.VehicleIDColumn)
        End Function

        Public Property CarPlate() As String
            Get
                Try
                    ' Casting DBNull to String throws InvalidCastException. It is rethrown as
                    ' StrongTypingException with the column named and the original kept as the
                    ' inner exception.
                    Return CType(MyBase.Item(Me.tableVehicle.CarPlateColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CarPlate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableVehicle.CarPlateColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Test this before reading CarPlate on a new row, because the column starts as DBNull.
        ''' </summary>
        Public Function IsCarPlateNull() As Boolean
            Return Me.IsNull(Me.tableVehicle.CarPlateColumn)
        End Function

        Public Sub SetCarPlateNull()
            MyBase.Item(Me.tableVehicle.CarPlateColumn) = Convert.DBNull
        End Sub

        Public Property VehicleModel() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableVehicle.VehicleModelColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value VehicleModel because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableVehicle.VehicleModelColumn) = Value
            End Set
        End Property

        Public Function IsVehicleModelNull() As Boolean
            Return Me.IsNull(Me.tableVehicle.VehicleModelColumn)
        End Function

        Public Sub SetVehicleModelNull()
            MyBase.Item(Me.tableVehicle.VehicleModelColumn) = Convert.DBNull
        End Sub

        Public Property VehicleNote() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableVehicle.VehicleNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value VehicleNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableVehicle.VehicleNoteColumn) = Value
            End Set
        End Property

        Public Function IsVehicleNoteNull() As Boolean
            Return Me.IsNull(Me.tableVehicle.VehicleNoteColumn)
        End Function

        Public Sub SetVehicleNoteNull()
            MyBase.Item(Me.tableVehicle.VehicleNoteColumn) = Convert.DBNull
        End Sub

        Public Property VehicleCapacity() As Int32
            Get
                Try
                    ' Same wrapping as CarPlate; a DBNull capacity becomes StrongTypingException
                    ' instead of a zero.
                    Return CType(MyBase.Item(Me.tableVehicle.VehicleCapacityColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value VehicleCapacity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableVehicle.VehicleCapacityColumn) = Value
            End Set
        End Property

        Public Function IsVehicleCapacityNull() As Boolean
            Return Me.IsNull(Me.tableVehicle.VehicleCapacityColumn)
        End Function

        Public Sub SetVehicleCapacityNull()
            MyBase.Item(Me.tableVehicle.VehicleCapacityColumn) = Convert.DBNull
        End Sub

        Public Property VehicleInactive() As Boolean
            Get
                Try
                    ' Because of the False default, this getter throws only after
                    ' SetVehicleInactiveNull or a DBNull loaded from outside.
                    Return CType(MyBase.Item(Me.tableVehicle.VehicleInactiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value VehicleInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableVehicle.VehicleInactiveColumn) = Value
            End Set
        End Property

        Public Function IsVehicleInactiveNull() As Boolean
            Return Me.IsNull(Me.tableVehicle.VehicleInactiveColumn)
        End Function

        Public Sub SetVehicleInactiveNull()
            MyBase.Item(Me.tableVehicle.VehicleInactiveColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class VehicleRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Public fields that the read-only Row and Action properties return unchanged.
        ''' </summary>
        Public eventRow As VehicleRow
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As VehicleRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VehicleRow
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
    ''' Signature shared by all four typed events; sender is the raising VehicleDataTable.
    ''' </summary>
    Public Delegate Sub VehicleRowChangeEventHandler(ByVal sender As Object, ByVal e As VehicleRowChangeEvent)

End Class
