Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Read-only DataSet of DeliveryDetailsRptViewDataAdapter: the delivery lines of one vehicle on one day.
''' </summary>
<Serializable()> _
Public Class DeliveryDetailsRptViewDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the one typed table, returned by the DeliveryDetails property. InitClass
    ''' sets it on a fresh set, and InitVars sets it again after Reset, Merge, deserialization or
    ''' Clone. It is Nothing when the loaded data had no table named "DeliveryDetails". A Reset
    ''' removes tables from the set, but this field still points at the removed table until InitVars
    ''' runs.
    ''' </summary>
    Public tableDeliveryDetails As DeliveryDetailsDataTable

    ''' <summary>
    ''' The property returns the cached field rather than looking the table up by name, so it is
    ''' only current after InitClass or InitVars has run. The Content visibility attribute tells the
    ''' designer to serialize the table's contents rather than the reference itself.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property DeliveryDetails() As DeliveryDetailsDataTable
        Get
            Return tableDeliveryDetails
        End Get
    End Property

    ''' <summary>
    ''' The parameterless path builds the full schema through InitClass, leaving one empty typed
    ''' table with all eighteen columns and no rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Produces the set's schema as an XmlSchema object. The schema is written as XML into an
    ''' in-memory stream, and the same bytes are then parsed back with XmlSchema.Read, with no
    ''' validation callback.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Writing leaves the stream positioned at its end. Without this rewind, the reader would
        ' start past the last byte, find no document and fail.
        stream.Position = 0
        GetSchemaSerializable = System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Replaces the set's contents from XML. The incoming document is read into a scratch DataSet,
    ''' a typed table of the same name is placed here, the set-level settings are copied, and Merge
    ''' pours in columns and rows. InitVars then rebinds the cached fields.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables, so the incoming XML replaces the contents.
        Reset()
        ' The scratch set takes whatever schema and rows the XML carries, whether from an inline
        ' schema or by inference.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' The typed table must be in place before Merge. Merge matches tables by name, so the rows
        ' then land in a DeliveryDetailsDataTable. Otherwise MissingSchemaAction.Add would create
        ' a plain DataTable, and the cast in InitVars would throw InvalidCastException. When the
        ' XML has no such table, nothing is added here and the cached field ends up Nothing.
        If (Not ds.Tables("DeliveryDetails") Is Nothing) Then
            Me.Tables.Add(New DeliveryDetailsDataTable(ds.Tables("DeliveryDetails")))
        End If
        ' Set-level name, prefix, namespace, culture, case rule and constraint flag are taken from
        ' the incoming document. The typed set then matches what was read rather than the values
        ' InitClass gave it.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' Passing False for preserveChanges lets incoming values overwrite any existing ones.
        ' MissingSchemaAction.Add matters because the typed table from the copy constructor has no
        ' columns yet, so every column in the XML is added here. Any other tables in the XML
        ' arrive as plain DataTables.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Without this call, the DeliveryDetails property and every column field would still refer
        ' to the table that Reset removed, or to nothing.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Binary or remoting deserialization path. VB implicitly calls the base parameterless
    ''' constructor, so the base does no deserialization work and this body must rebuild the schema
    ''' itself before the row data is read.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The schema travels as a string under the "XmlSchema" entry. GetValue throws when that
        ' name is absent, so the Else branch below is reached only when the entry holds Nothing.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' ReadXmlSchema loads structure only: tables and columns, with no rows.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("DeliveryDetails") Is Nothing) Then
                ' The rule is the same as in ReadXmlSerializable: the typed table is added first
                ' so Merge fills it instead of adding a plain DataTable that InitVars could not
                ' cast.
                Me.Tables.Add(New DeliveryDetailsDataTable(ds.Tables("DeliveryDetails")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a schema-only set brings in columns but no rows. The rows come later from
            ' GetSerializationData.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' With no stored schema, the default schema is built exactly as the public constructor
            ' does.
            Me.InitClass()
        End If
        ' This reads the row data from the serialization info into the tables now present. It must
        ' come after the tables exist so the values land in the typed table.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the default schema: set name and namespace, one typed table whose own constructor
    ''' creates the columns, and a group of descriptive entries in ExtendedProperties.
    ''' ExtendedProperties.Add throws on a duplicate key, so this must run once per instance. Both
    ''' callers run it on a freshly constructed set.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName and Namespace name the root element and its namespace in XML written by this
        ' set, so changing them changes the documents it produces.
        Me.DataSetName = "DeliveryDetailsRptViewDataSet"
        Me.Namespace = "http://www.tempuri.org/DeliveryDetailsRptView"
        ' The field is assigned before the table is added, so the DeliveryDetails property works
        ' as soon as construction ends without needing InitVars.
        Me.tableDeliveryDetails = New DeliveryDetailsDataTable()
        Me.Tables.Add(Me.tableDeliveryDetails)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "DeliveryDetailsRptViewDataAdapter")
        ' These entries are descriptive strings only. Nothing in this class reads them back.
        Me.ExtendedProperties.Add("DataSetName", "DeliveryDetailsRptViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IDeliveryDetailsRptViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "DeliveryDetailsRptView")
        Me.ExtendedProperties.Add("ObjectDescription", "DeliveryDetailsRptView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' MyBase.Clone copies structure without rows. InitVars then points the clone's cached table
    ''' field at the table found by name in the clone.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As DeliveryDetailsRptViewDataSet = CType(MyBase.Clone, DeliveryDetailsRptViewDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by its fixed name and casts it to the typed class. The lookup yields
    ''' Nothing if the table is absent, and the cast throws InvalidCastException if a table of that
    ''' name is a plain DataTable. When found, the table rebinds its own column fields.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableDeliveryDetails = CType(MyBase.Tables("DeliveryDetails"), DeliveryDetailsDataTable)
        If (Not Me.tableDeliveryDetails Is Nothing) Then
            Me.tableDeliveryDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False tells design-time serialization not to persist the Tables collection as a
    ''' property value. The schema comes from InitClass or from the serialized schema string
    ''' instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The Relations collection is likewise not persisted. This set defines no relations.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Found by name through the ShouldSerialize-plus-property-name convention. It keeps the
    ''' DeliveryDetails property out of design-time serialization in the same way.
    ''' </summary>
    Private Function ShouldSerializeDeliveryDetails() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' One report line per delivered order. No key: every column may be null.
    ''' </summary>
    <Serializable()> _
    Public Class DeliveryDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Public cached column references, one per column. They are set by InitClass on a new
        ''' table or by InitVars after clone or deserialization, and stay Nothing until then. Every
        ''' typed row property reads through them, so a Nothing field makes the matching row
        ''' property unusable.
        ''' </summary>
        Public columnDeliveryID As DataColumn
        Public columnDeliveryDate As DataColumn
        Public columnCarPlate As DataColumn
        Public columnDeliveryPriority As DataColumn
        Public columnDeliveryInstructions As DataColumn
        Public columnOrderID As DataColumn
        Public columnOrderAccountID As DataColumn
        Public columnOrderCartonCount As DataColumn
        Public columnOrderHookCount As DataColumn
        Public columnOrderNo As DataColumn
        Public columnOrderInstructions As DataColumn
        Public columnOrderNote As DataColumn
        Public columnCompanyName As DataColumn
        Public columnCompanyCreditDays As DataColumn
        Public columnCompanyAddress As DataColumn
        Public columnSuburbName As DataColumn
        Public columnStateName As DataColumn
        Public columnSuburbPostcode As DataColumn

        ''' <summary>
        ''' The table name "DeliveryDetails" is the key every lookup in the enclosing set uses.
        ''' Renaming it here alone would leave InitVars, ReadXmlSerializable and the serialization
        ''' constructor finding no table.
        ''' </summary>
        Friend Sub New()
            MyBase.New("DeliveryDetails")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows from the serialization info. InitVars
        ''' then binds the cached fields to those restored columns by name.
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
            ' its DataSet's settings below. The callers only pass tables taken from a DataSet's
            ' Tables collection.
            MyBase.New(table.TableName)
            ' A setting is copied only when the source table overrides its set's value. Example:
            ' with source table and set both case-insensitive, nothing is copied and this table
            ' inherits from the typed set, whose CaseSensitive the caller sets from the same
            ' source set.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Cultures are compared by their names as text, so two CultureInfo objects for the
            ' same culture count as equal.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, minimum capacity and display expression are always copied, whatever the
            ' set's values.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' This counts every entry in Rows, including rows marked Deleted that have not yet been
        ''' accepted. It can therefore exceed the number of rows a caller can read values from.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column property returns its cached field and is Nothing until InitClass or InitVars
        ''' has run. The row class indexes values through these properties.
        ''' </summary>
        Public ReadOnly Property DeliveryIDColumn() As DataColumn
            Get
                Return columnDeliveryID
            End Get
        End Property

        Public ReadOnly Property DeliveryDateColumn() As DataColumn
            Get
                Return columnDeliveryDate
            End Get
        End Property

        Public ReadOnly Property CarPlateColumn() As DataColumn
            Get
                Return columnCarPlate
            End Get
        End Property

        Public ReadOnly Property DeliveryPriorityColumn() As DataColumn
            Get
                Return columnDeliveryPriority
            End Get
        End Property

        Public ReadOnly Property DeliveryInstructionsColumn() As DataColumn
            Get
                Return columnDeliveryInstructions
            End Get
        End Property

        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return columnOrderID
            End Get
        End Property

        Public ReadOnly Property OrderAccountIDColumn() As DataColumn
            Get
                Return columnOrderAccountID
            End Get
        End Property

        Public ReadOnly Property OrderCartonCountColumn() As DataColumn
            Get
                Return columnOrderCartonCount
            End Get
        End Property

        Public ReadOnly Property OrderHookCountColumn() As DataColumn
            Get
                Return columnOrderHookCount
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn() As DataColumn
            Get
                Return columnOrderNo
            End Get
        End Property

        Public ReadOnly Property OrderInstructionsColumn() As DataColumn
            Get
                Return columnOrderInstructions
            End Get
        End Property

        Public ReadOnly Property OrderNoteColumn() As DataColumn
            Get
                Return columnOrderNote
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyCreditDaysColumn() As DataColumn
            Get
                Return columnCompanyCreditDays
            End Get
        End Property

        Public ReadOnly Property CompanyAddressColumn() As DataColumn
            Get
                Return columnCompanyAddress
            End Get
        End Property

        Public ReadOnly Property SuburbNameColumn() As DataColumn
            Get
                Return columnSuburbName
            End Get
        End Property

        Public ReadOnly Property StateNameColumn() As DataColumn
            Get
                Return columnStateName
            End Get
        End Property

        Public ReadOnly Property SuburbPostcodeColumn() As DataColumn
            Get
                Return columnSuburbPostcode
            End Get
        End Property

        ''' <summary>
        ''' Positional typed access to a row. An index outside 0 to Rows.Count - 1 throws from Rows,
        ''' so on an empty table even index 0 fails. The cast holds because NewRowFromBuilder makes
        ''' every row of this table a DeliveryDetailsRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As DeliveryDetailsRow
            Get
                Return CType(Me.Rows(index), DeliveryDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed versions of the base row events. The matching overrides further down raise them
        ''' after the base handlers, passing the same row and action wrapped in
        ''' DeliveryDetailsRowChangeEvent.
        ''' </summary>
        Public Event DeliveryDetailsRowChanged As DeliveryDetailsRowChangeEventHandler
        Public Event DeliveryDetailsRowChanging As DeliveryDetailsRowChangeEventHandler
        Public Event DeliveryDetailsRowDeleted As DeliveryDetailsRowChangeEventHandler
        Public Event DeliveryDetailsRowDeleting As DeliveryDetailsRowChangeEventHandler

        ''' <summary>
        ''' The row must have been created by this table, for example through NewDeliveryDetailsRow.
        ''' Adding a row that belongs to another table, or one already added, makes Rows.Add throw.
        ''' Adding raises the Changing and Changed events with the Add action.
        ''' </summary>
        Public Overloads Sub AddDeliveryDetailsRow(ByVal row As DeliveryDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and adds a row in one call. Every column gets a value, so none is left at
        ''' its DBNull default; the numeric and date parameters are value types and cannot pass a
        ''' null. A string longer than its column's MaxLength throws during the assignment, before
        ''' Rows.Add, so no row is added.
        ''' </summary>
        Public Overloads Function AddDeliveryDetailsRow(ByVal deliveryID As Int32, ByVal deliveryDate As DateTime, ByVal carPlate As String, ByVal deliveryPriority As Int16, ByVal deliveryInstructions As String, ByVal orderID As Int32, ByVal orderAccountID As String, ByVal orderCartonCount As Int32, ByVal orderHookCount As Int32, ByVal orderNo As String, ByVal orderInstructions As String, ByVal orderNote As String, ByVal companyName As String, ByVal companyCreditDays As String, ByVal companyAddress As String, ByVal suburbName As String, ByVal stateName As String, ByVal suburbPostcode As String) As DeliveryDetailsRow
            ' NewRow goes through NewRowFromBuilder, which is why the result can be cast to the
            ' typed row.
            Dim rowDeliveryDetailsRow As DeliveryDetailsRow = CType(Me.NewRow, DeliveryDetailsRow)
            rowDeliveryDetailsRow("DeliveryID") = deliveryID
            rowDeliveryDetailsRow("DeliveryDate") = deliveryDate
            rowDeliveryDetailsRow("CarPlate") = carPlate
            rowDeliveryDetailsRow("DeliveryPriority") = deliveryPriority
            rowDeliveryDetailsRow("DeliveryInstructions") = deliveryInstructions
            rowDeliveryDetailsRow("OrderID") = orderID
            rowDeliveryDetailsRow("OrderAccountID") = orderAccountID
            rowDeliveryDetailsRow("OrderCartonCount") = orderCartonCount
            rowDeliveryDetailsRow("OrderHookCount") = orderHookCount
            ' Example: OrderNo has MaxLength 24, so a 25-character order number throws an
            ' ArgumentException here and the partly filled row is never added.
            rowDeliveryDetailsRow("OrderNo") = orderNo
            rowDeliveryDetailsRow("OrderInstructions") = orderInstructions
            rowDeliveryDetailsRow("OrderNote") = orderNote
            rowDeliveryDetailsRow("CompanyName") = companyName
            rowDeliveryDetailsRow("CompanyCreditDays") = companyCreditDays
            rowDeliveryDetailsRow("CompanyAddress") = companyAddress
            rowDeliveryDetailsRow("SuburbName") = suburbName
            rowDeliveryDetailsRow("StateName") = stateName
            rowDeliveryDetailsRow("SuburbPostcode") = suburbPostcode
            ' The row joins the table only here. Until then it is detached, and the typed row
            ' events have not fired.
            Me.Rows.Add(rowDeliveryDetailsRow)
            Return rowDeliveryDetailsRow
        End Function

        ''' <summary>
        ''' Lets callers use For Each directly on the table. Each item is a DeliveryDetailsRow,
        ''' typed as Object.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The base Clone copies columns without rows. InitVars then binds the clone's fields to
        ''' the clone's own columns, found by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As DeliveryDetailsDataTable = CType(MyBase.Clone, DeliveryDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Columns are found by name, and a name the collection lacks yields Nothing. A column
        ''' missing from loaded data therefore leaves its field Nothing while the other fields still
        ''' bind.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnDeliveryID = MyBase.Columns("DeliveryID")
            Me.columnDeliveryDate = MyBase.Columns("DeliveryDate")
            Me.columnCarPlate = MyBase.Columns("CarPlate")
            Me.columnDeliveryPriority = MyBase.Columns("DeliveryPriority")
            Me.columnDeliveryInstructions = MyBase.Columns("DeliveryInstructions")
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnOrderAccountID = MyBase.Columns("OrderAccountID")
            Me.columnOrderCartonCount = MyBase.Columns("OrderCartonCount")
            Me.columnOrderHookCount = MyBase.Columns("OrderHookCount")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnOrderInstructions = MyBase.Columns("OrderInstructions")
            Me.columnOrderNote = MyBase.Columns("OrderNote")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyCreditDays = MyBase.Columns("CompanyCreditDays")
            Me.columnCompanyAddress = MyBase.Columns("CompanyAddress")
            Me.columnSuburbName = MyBase.Columns("SuburbName")
            Me.columnStateName = MyBase.Columns("StateName")
            Me.columnSuburbPostcode = MyBase.Columns("SuburbPostcode")
        End Sub

        ''' <summary>
        ''' Creates the eighteen columns in a fixed order, which sets their ordinal positions and
        ''' their element order in written XML. Each column gets a CLR type, a caption, a DBNull
        ''' default and, for some string columns, a MaxLength. The extended-property entries are
        ''' plain metadata: DataColumn.ReadOnly and AllowDBNull keep their defaults, so every column
        ''' accepts writes and nulls whatever those entries say.
        ''' </summary>
        Public Sub InitClass()
            ' An empty expression means a stored value rather than a computed one.
            ' MappingType.Element writes the value as a child element, not an attribute, in XML
            ' output.
            Me.columnDeliveryID = New DataColumn("DeliveryID", GetType(System.Int32), "", MappingType.Element)
            Me.columnDeliveryID.Caption = "Delivery ID"
            ' A DBNull default means a row from NewRow starts with this column null until a value
            ' is assigned.
            Me.columnDeliveryID.DefaultValue = Convert.DBNull
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnDeliveryID.ExtendedProperties.Add("IsKey", "false")
            Me.columnDeliveryID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnDeliveryID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnDeliveryID.ExtendedProperties.Add("Description", "Delivery ID")
            Me.columnDeliveryID.ExtendedProperties.Add("Length", "5")
            Me.columnDeliveryID.ExtendedProperties.Add("Decimals", "0")
            Me.columnDeliveryID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnDeliveryID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryID")
            Me.Columns.Add(Me.columnDeliveryID)
            ' The column holds a full DateTime, including the time of day. Nothing here trims it
            ' to a date.
            Me.columnDeliveryDate = New DataColumn("DeliveryDate", GetType(System.DateTime), "", MappingType.Element)
            Me.columnDeliveryDate.Caption = "Delivery Date"
            Me.columnDeliveryDate.DefaultValue = Convert.DBNull
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnDeliveryDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnDeliveryDate.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("DeklaritType", "datetime")
            Me.columnDeliveryDate.ExtendedProperties.Add("Description", "Delivery Date")
            Me.columnDeliveryDate.ExtendedProperties.Add("Length", "8")
            Me.columnDeliveryDate.ExtendedProperties.Add("Decimals", "0")
            Me.columnDeliveryDate.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnDeliveryDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryDate")
            Me.Columns.Add(Me.columnDeliveryDate)
            ' MaxLength 50 is enforced on assignment, so a 51-character plate throws instead of
            ' being truncated.
            Me.columnCarPlate = New DataColumn("CarPlate", GetType(System.String), "", MappingType.Element)
            Me.columnCarPlate.Caption = "Car Plate"
            Me.columnCarPlate.MaxLength = 50
            Me.columnCarPlate.DefaultValue = Convert.DBNull
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCarPlate.ExtendedProperties.Add("IsKey", "false")
            Me.columnCarPlate.ExtendedProperties.Add("ReadOnly", "true")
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
            ' The column is typed Int16, so only values from -32768 to 32767 can be stored. The
            ' typed row property also takes and returns Int16.
            Me.columnDeliveryPriority = New DataColumn("DeliveryPriority", GetType(System.Int16), "", MappingType.Element)
            Me.columnDeliveryPriority.Caption = "Delivery Priority"
            Me.columnDeliveryPriority.DefaultValue = Convert.DBNull
            Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnDeliveryPriority.ExtendedProperties.Add("IsKey", "false")
            Me.columnDeliveryPriority.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnDeliveryPriority.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnDeliveryPriority.ExtendedProperties.Add("Description", "Delivery Priority")
            Me.columnDeliveryPriority.ExtendedProperties.Add("Length", "2")
            Me.columnDeliveryPriority.ExtendedProperties.Add("Decimals", "0")
            Me.columnDeliveryPriority.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnDeliveryPriority.ExtendedProperties.Add("IsInReader", "true")
            Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnDeliveryPriority.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryPriority")
            Me.Columns.Add(Me.columnDeliveryPriority)
            ' No MaxLength is set, so the DataColumn default of no limit applies and the 500 in
            ' the metadata is not enforced. The same holds for the order instructions and note
            ' columns.
            Me.columnDeliveryInstructions = New DataColumn("DeliveryInstructions", GetType(System.String), "", MappingType.Element)
            Me.columnDeliveryInstructions.Caption = "Delivery Instructions"
            Me.columnDeliveryInstructions.DefaultValue = Convert.DBNull
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("IsKey", "false")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Description", "Delivery Instructions")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Length", "500")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Decimals", "0")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("IsInReader", "true")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryInstructions")
            Me.Columns.Add(Me.columnDeliveryInstructions)
            ' The column is typed Int32, matching the Int32 parameter of the add overload and of
            ' the typed row property.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            Me.columnOrderID.DefaultValue = Convert.DBNull
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderID.ExtendedProperties.Add("Description", "Order ID")
            Me.columnOrderID.ExtendedProperties.Add("Length", "5")
            Me.columnOrderID.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
            Me.Columns.Add(Me.columnOrderID)
            ' The account identifier is held as text with a 50-character limit, not as a number.
            Me.columnOrderAccountID = New DataColumn("OrderAccountID", GetType(System.String), "", MappingType.Element)
            Me.columnOrderAccountID.Caption = "Order Account ID"
            Me.columnOrderAccountID.MaxLength = 50
            Me.columnOrderAccountID.DefaultValue = Convert.DBNull
            Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderAccountID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderAccountID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderAccountID.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderAccountID.ExtendedProperties.Add("Description", "Order Account ID")
            Me.columnOrderAccountID.ExtendedProperties.Add("Length", "50")
            Me.columnOrderAccountID.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderAccountID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderAccountID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.InternalName", "OrderAccountID")
            Me.Columns.Add(Me.columnOrderAccountID)
            ' Carton and hook counts are Int32 columns. Nothing here restricts them to
            ' non-negative values.
            Me.columnOrderCartonCount = New DataColumn("OrderCartonCount", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderCartonCount.Caption = "Order Carton Count"
            Me.columnOrderCartonCount.DefaultValue = Convert.DBNull
            Me.columnOrderCartonCount.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderCartonCount.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderCartonCount.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderCartonCount.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderCartonCount.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderCartonCount.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderCartonCount.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderCartonCount.ExtendedProperties.Add("Description", "Order Carton Count")
            Me.columnOrderCartonCount.ExtendedProperties.Add("Length", "5")
            Me.columnOrderCartonCount.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderCartonCount.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderCartonCount.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderCartonCount.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderCartonCount.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderCartonCount.ExtendedProperties.Add("Deklarit.InternalName", "OrderCartonCount")
            Me.Columns.Add(Me.columnOrderCartonCount)
            Me.columnOrderHookCount = New DataColumn("OrderHookCount", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderHookCount.Caption = "Order Hook Count"
            Me.columnOrderHookCount.DefaultValue = Convert.DBNull
            Me.columnOrderHookCount.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderHookCount.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderHookCount.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderHookCount.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderHookCount.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderHookCount.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderHookCount.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderHookCount.ExtendedProperties.Add("Description", "Order Hook Count")
            Me.columnOrderHookCount.ExtendedProperties.Add("Length", "5")
            Me.columnOrderHookCount.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderHookCount.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderHookCount.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderHookCount.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderHookCount.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderHookCount.ExtendedProperties.Add("Deklarit.InternalName", "OrderHookCount")
            Me.Columns.Add(Me.columnOrderHookCount)
            ' The order number is text limited to 24 characters, so any leading zeros it has are
            ' kept as typed.
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
            Me.columnOrderNo.MaxLength = 24
            Me.columnOrderNo.DefaultValue = Convert.DBNull
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderNo.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderNo.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderNo.ExtendedProperties.Add("Description", "Order No")
            Me.columnOrderNo.ExtendedProperties.Add("Length", "24")
            Me.columnOrderNo.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderNo.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.InternalName", "OrderNo")
            Me.Columns.Add(Me.columnOrderNo)
            Me.columnOrderInstructions = New DataColumn("OrderInstructions", GetType(System.String), "", MappingType.Element)
            Me.columnOrderInstructions.Caption = "Order Instructions"
            Me.columnOrderInstructions.DefaultValue = Convert.DBNull
            Me.columnOrderInstructions.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderInstructions.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderInstructions.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderInstructions.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderInstructions.ExtendedProperties.Add("Description", "Order Instructions")
            Me.columnOrderInstructions.ExtendedProperties.Add("Length", "500")
            Me.columnOrderInstructions.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderInstructions.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderInstructions.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderInstructions.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderInstructions.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderInstructions.ExtendedProperties.Add("Deklarit.InternalName", "OrderInstructions")
            Me.Columns.Add(Me.columnOrderInstructions)
            ' Unlimited text, as for the delivery and order instructions.
            Me.columnOrderNote = New DataColumn("OrderNote", GetType(System.String), "", MappingType.Element)
            Me.columnOrderNote.Caption = "Order Note"
            Me.columnOrderNote.DefaultValue = Convert.DBNull
            Me.columnOrderNote.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderNote.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderNote.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderNote.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderNote.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderNote.ExtendedProperties.Add("Description", "Order Note")
            Me.columnOrderNote.ExtendedProperties.Add("Length", "500")
            Me.columnOrderNote.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderNote.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderNote.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderNote.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderNote.ExtendedProperties.Add("Deklarit.InternalName", "OrderNote")
            Me.Columns.Add(Me.columnOrderNote)
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = Convert.DBNull
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyName.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyName.ExtendedProperties.Add("Description", "Company Name")
            Me.columnCompanyName.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyName.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyName")
            Me.Columns.Add(Me.columnCompanyName)
            ' Credit days are held as a String, not a number, so callers must parse the value
            ' before any arithmetic. An entry such as "30" is stored as two characters.
            Me.columnCompanyCreditDays = New DataColumn("CompanyCreditDays", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyCreditDays.Caption = "Company Credit Days"
            Me.columnCompanyCreditDays.MaxLength = 50
            Me.columnCompanyCreditDays.DefaultValue = Convert.DBNull
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Description", "Company Credit Days")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCreditDays")
            Me.Columns.Add(Me.columnCompanyCreditDays)
            ' This is the widest enforced limit in the table: addresses up to 200 characters.
            Me.columnCompanyAddress = New DataColumn("CompanyAddress", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyAddress.Caption = "Company Address"
            Me.columnCompanyAddress.MaxLength = 200
            Me.columnCompanyAddress.DefaultValue = Convert.DBNull
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyAddress.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyAddress.ExtendedProperties.Add("Description", "Company Address")
            Me.columnCompanyAddress.ExtendedProperties.Add("Length", "200")
            Me.columnCompanyAddress.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyAddress.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.InternalName", "CompanyAddress")
            Me.Columns.Add(Me.columnCompanyAddress)
            Me.columnSuburbName = New DataColumn("SuburbName", GetType(System.String), "", MappingType.Element)
            Me.columnSuburbName.Caption = "Suburb Name"
            Me.columnSuburbName.MaxLength = 50
            Me.columnSuburbName.DefaultValue = Convert.DBNull
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnSuburbName.ExtendedProperties.Add("IsKey", "false")
            Me.columnSuburbName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSuburbName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSuburbName.ExtendedProperties.Add("Description", "Suburb Name")
            Me.columnSuburbName.ExtendedProperties.Add("Length", "50")
            Me.columnSuburbName.ExtendedProperties.Add("Decimals", "0")
            Me.columnSuburbName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSuburbName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.InternalName", "SuburbName")
            Me.Columns.Add(Me.columnSuburbName)
            Me.columnStateName = New DataColumn("StateName", GetType(System.String), "", MappingType.Element)
            Me.columnStateName.Caption = "State Name"
            Me.columnStateName.MaxLength = 50
            Me.columnStateName.DefaultValue = Convert.DBNull
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnStateName.ExtendedProperties.Add("IsKey", "false")
            Me.columnStateName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnStateName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnStateName.ExtendedProperties.Add("Description", "State Name")
            Me.columnStateName.ExtendedProperties.Add("Length", "50")
            Me.columnStateName.ExtendedProperties.Add("Decimals", "0")
            Me.columnStateName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnStateName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.InternalName", "StateName")
            Me.Columns.Add(Me.columnStateName)
            ' The postcode is text with a 10-character limit, so a value such as "0800" keeps its
            ' leading zero and stays four characters long.
            Me.columnSuburbPostcode = New DataColumn("SuburbPostcode", GetType(System.String), "", MappingType.Element)
            Me.columnSuburbPostcode.Caption = "Suburb Postcode"
            Me.columnSuburbPostcode.MaxLength = 10
            Me.columnSuburbPostcode.DefaultValue = Convert.DBNull
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnSuburbPostcode.ExtendedProperties.Add("IsKey", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Description", "Suburb Postcode")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Length", "10")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Decimals", "0")
            Me.columnSuburbPostcode.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.InternalName", "SuburbPostcode")
            Me.Columns.Add(Me.columnSuburbPostcode)

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            ' Table-level descriptive entries. Nothing in this class reads them.
            Me.ExtendedProperties.Add("Description", "DeliveryDetails")
        End Sub

        ''' <summary>
        ''' Returns a detached row with every column at its DBNull default. It appears in the table
        ''' only after AddDeliveryDetailsRow, and until then its typed getters throw
        ''' StrongTypingException.
        ''' </summary>
        Public Function NewDeliveryDetailsRow() As DeliveryDetailsRow
            Return CType(Me.NewRow, DeliveryDetailsRow)
        End Function

        ''' <summary>
        ''' This is the hook that makes NewRow and all row loading produce DeliveryDetailsRow
        ''' instances. The casts in Item, in the event overrides and in the row constructor depend
        ''' on it.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New DeliveryDetailsRow(builder)
        End Function

        ''' <summary>
        ''' The base uses this type when it builds row arrays, such as the results of Select, so
        ''' those arrays hold DeliveryDetailsRow elements.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(DeliveryDetailsRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' VB gives each event a hidden backing field named after the event with the suffix
            ' Event. It is Nothing while no handler is attached, which avoids building the event
            ' data for nobody.
            If (Not Me.DeliveryDetailsRowChangedEvent Is Nothing) Then
                ' The cast of e.Row holds because every row of this table comes from
                ' NewRowFromBuilder.
                RaiseEvent DeliveryDetailsRowChanged(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the change is committed. An exception thrown from a handler propagates out
        ''' of the operation that caused the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.DeliveryDetailsRowChangingEvent Is Nothing) Then
                RaiseEvent DeliveryDetailsRowChanging(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By this point the row's state is Deleted, so reading its current column values throws.
        ''' Handlers that need the data should use the Deleting event.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.DeliveryDetailsRowDeletedEvent Is Nothing) Then
                RaiseEvent DeliveryDetailsRowDeleted(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires while the row's values can still be read, before the delete takes effect.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.DeliveryDetailsRowDeletingEvent Is Nothing) Then
                RaiseEvent DeliveryDetailsRowDeleting(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts that deletion at once, so no Deleted row stays
        ''' behind to be reverted or sent to a database. Row.Delete leaves the row in the Deleted
        ''' state instead. The Deleting and Deleted events fire either way.
        ''' </summary>
        Public Sub RemoveDeliveryDetailsRow(ByVal row As DeliveryDetailsRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the DeliveryDetails table.
    ''' </summary>
    Public Class DeliveryDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' Cached owner table, used to reach the column objects. It is assigned once at
        ''' construction and is a public field.
        ''' </summary>
        Public tableDeliveryDetails As DeliveryDetailsDataTable

        ''' <summary>
        ''' Rows are created only by the table's NewRowFromBuilder, so the owning table is always a
        ''' DeliveryDetailsDataTable and this cast holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableDeliveryDetails = CType(Me.Table, DeliveryDetailsDataTable)
        End Sub

        ''' <summary>
        ''' The getter casts the stored object. A DBNull value fails the cast with
        ''' InvalidCastException, which is rethrown as StrongTypingException with the original as
        ''' the inner exception, so call IsDeliveryIDNull first. The setter takes an Int32, so
        ''' writing a null requires SetDeliveryIDNull.
        ''' </summary>
        Public Property DeliveryID() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.DeliveryIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableDeliveryDetails.DeliveryIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' IsNull checks the row's current value for DBNull. It is the way to test before using the
        ''' getter, which throws on null.
        ''' </summary>
        Public Function IsDeliveryIDNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.DeliveryIDColumn)
        End Function

        ''' <summary>
        ''' Writing DBNull goes through the normal item setter, so the Changing and Changed events
        ''' fire as for any other value.
        ''' </summary>
        Public Sub SetDeliveryIDNull()
            MyBase.Item(Me.tableDeliveryDetails.DeliveryIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null date cannot become DateTime.MinValue or any other placeholder: the getter throws
        ''' StrongTypingException, so test IsDeliveryDateNull first.
        ''' </summary>
        Public Property DeliveryDate() As DateTime
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.DeliveryDateColumn), DateTime)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As DateTime)
                MyBase.Item(Me.tableDeliveryDetails.DeliveryDateColumn) = Value
            End Set
        End Property

        Public Function IsDeliveryDateNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.DeliveryDateColumn)
        End Function

        Public Sub SetDeliveryDateNull()
            MyBase.Item(Me.tableDeliveryDetails.DeliveryDateColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Under VB conversion rules a DBNull cannot convert to String, so a null plate throws
        ''' StrongTypingException rather than returning Nothing or an empty string. The setter
        ''' enforces the column's 50-character limit.
        ''' </summary>
        Public Property CarPlate() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.CarPlateColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CarPlate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.CarPlateColumn) = Value
            End Set
        End Property

        Public Function IsCarPlateNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.CarPlateColumn)
        End Function

        Public Sub SetCarPlateNull()
            MyBase.Item(Me.tableDeliveryDetails.CarPlateColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The getter returns the stored Int16 and throws StrongTypingException when the value is
        ''' null. The setter accepts only Int16 values.
        ''' </summary>
        Public Property DeliveryPriority() As Int16
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.DeliveryPriorityColumn), Int16)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryPriority because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int16)
                MyBase.Item(Me.tableDeliveryDetails.DeliveryPriorityColumn) = Value
            End Set
        End Property

        Public Function IsDeliveryPriorityNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.DeliveryPriorityColumn)
        End Function

        Public Sub SetDeliveryPriorityNull()
            MyBase.Item(Me.tableDeliveryDetails.DeliveryPriorityColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null value throws StrongTypingException here. No length limit is enforced on
        ''' assignment.
        ''' </summary>
        Public Property DeliveryInstructions() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.DeliveryInstructionsColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryInstructions because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.DeliveryInstructionsColumn) = Value
            End Set
        End Property

        Public Function IsDeliveryInstructionsNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.DeliveryInstructionsColumn)
        End Function

        Public Sub SetDeliveryInstructionsNull()
            MyBase.Item(Me.tableDeliveryDetails.DeliveryInstructionsColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The order identifier follows the same rule: check IsOrderIDNull before reading, and use
        ''' SetOrderIDNull to clear the value.
        ''' </summary>
        Public Property OrderID() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.OrderIDColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableDeliveryDetails.OrderIDColumn) = Value
            End Set
        End Property

        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderIDColumn)
        End Function

        Public Sub SetOrderIDNull()
            MyBase.Item(Me.tableDeliveryDetails.OrderIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The getter returns the text or throws StrongTypingException on null. The setter throws
        ''' when the value exceeds 50 characters.
        ''' </summary>
        Public Property OrderAccountID() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.OrderAccountIDColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.OrderAccountIDColumn) = Value
            End Set
        End Property

        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderAccountIDColumn)
        End Function

        Public Sub SetOrderAccountIDNull()
            MyBase.Item(Me.tableDeliveryDetails.OrderAccountIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null carton count throws rather than reading as zero, so totals over rows must test
        ''' IsOrderCartonCountNull to skip or count null rows.
        ''' </summary>
        Public Property OrderCartonCount() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.OrderCartonCountColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderCartonCount because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableDeliveryDetails.OrderCartonCountColumn) = Value
            End Set
        End Property

        Public Function IsOrderCartonCountNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderCartonCountColumn)
        End Function

        Public Sub SetOrderCartonCountNull()
            MyBase.Item(Me.tableDeliveryDetails.OrderCartonCountColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Hook counts behave like carton counts: a null throws StrongTypingException instead of
        ''' yielding zero.
        ''' </summary>
        Public Property OrderHookCount() As Int32
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.OrderHookCountColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderHookCount because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableDeliveryDetails.OrderHookCountColumn) = Value
            End Set
        End Property

        Public Function IsOrderHookCountNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderHookCountColumn)
        End Function

        Public Sub SetOrderHookCountNull()
            MyBase.Item(Me.tableDeliveryDetails.OrderHookCountColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Assignments are limited to 24 characters. Example: a 25-character value throws
        ''' ArgumentException and the row keeps its previous value.
        ''' </summary>
        Public Property OrderNo() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.OrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.OrderNoColumn) = Value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            MyBase.Item(Me.tableDeliveryDetails.OrderNoColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' No length limit applies. A null value throws StrongTypingException on read.
        ''' </summary>
        Public Property OrderInstructions() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.OrderInstructionsColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderInstructions because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.OrderInstructionsColumn) = Value
            End Set
        End Property

        Public Function IsOrderInstructionsNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderInstructionsColumn)
        End Function

        Public Sub SetOrderInstructionsNull()
            MyBase.Item(Me.tableDeliveryDetails.OrderInstructionsColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The note behaves like the instructions: unlimited text, and an exception on reading a
        ''' null.
        ''' </summary>
        Public Property OrderNote() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.OrderNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.OrderNoteColumn) = Value
            End Set
        End Property

        Public Function IsOrderNoteNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderNoteColumn)
        End Function

        Public Sub SetOrderNoteNull()
            MyBase.Item(Me.tableDeliveryDetails.OrderNoteColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The name is limited to 50 characters on assignment. A null value throws
        ''' StrongTypingException on read.
        ''' </summary>
        Public Property CompanyName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            MyBase.Item(Me.tableDeliveryDetails.CompanyNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the stored text as is, with no conversion to a number. A null throws
        ''' StrongTypingException.
        ''' </summary>
        Public Property CompanyCreditDays() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.CompanyCreditDaysColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCreditDays because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.CompanyCreditDaysColumn) = Value
            End Set
        End Property

        Public Function IsCompanyCreditDaysNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.CompanyCreditDaysColumn)
        End Function

        Public Sub SetCompanyCreditDaysNull()
            MyBase.Item(Me.tableDeliveryDetails.CompanyCreditDaysColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Assignments over 200 characters throw. A null value throws StrongTypingException on
        ''' read.
        ''' </summary>
        Public Property CompanyAddress() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.CompanyAddressColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyAddress because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.CompanyAddressColumn) = Value
            End Set
        End Property

        Public Function IsCompanyAddressNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.CompanyAddressColumn)
        End Function

        Public Sub SetCompanyAddressNull()
            MyBase.Item(Me.tableDeliveryDetails.CompanyAddressColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The suburb name is limited to 50 characters, and reading a null throws
        ''' StrongTypingException.
        ''' </summary>
        Public Property SuburbName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.SuburbNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.SuburbNameColumn) = Value
            End Set
        End Property

        Public Function IsSuburbNameNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.SuburbNameColumn)
        End Function

        Public Sub SetSuburbNameNull()
            MyBase.Item(Me.tableDeliveryDetails.SuburbNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The state name follows the same 50-character limit and the same exception on a null
        ''' read.
        ''' </summary>
        Public Property StateName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.StateNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value StateName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.StateNameColumn) = Value
            End Set
        End Property

        Public Function IsStateNameNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.StateNameColumn)
        End Function

        Public Sub SetStateNameNull()
            MyBase.Item(Me.tableDeliveryDetails.StateNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Assignments over 10 characters throw. A null value throws StrongTypingException on read,
        ''' so test IsSuburbPostcodeNull first.
        ''' </summary>
        Public Property SuburbPostcode() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableDeliveryDetails.SuburbPostcodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbPostcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableDeliveryDetails.SuburbPostcodeColumn) = Value
            End Set
        End Property

        Public Function IsSuburbPostcodeNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.SuburbPostcodeColumn)
        End Function

        Public Sub SetSuburbPostcodeNull()
            MyBase.Item(Me.tableDeliveryDetails.SuburbPostcodeColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class DeliveryDetailsRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' The row and action are stored at construction and exposed read-only through Row and
        ''' Action, although both fields are also public.
        ''' </summary>
        Public eventRow As DeliveryDetailsRow
        Public eventAction As DataRowAction

        ''' <summary>
        ''' The table's event overrides create one instance per raised typed event. The action is
        ''' the one the base event reported, such as Add, Change or Delete.
        ''' </summary>
        Public Sub New(ByVal row As DeliveryDetailsRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' This is the same row object the table holds, not a copy, so changes made through it
        ''' change the table.
        ''' </summary>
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
    ''' Handler signature for the four typed row events. The sender is the DeliveryDetailsDataTable
    ''' that raised the event.
    ''' </summary>
    Public Delegate Sub DeliveryDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As DeliveryDetailsRowChangeEvent)

End Class
