' Defines a typed DataSet with one table, DeliveryDetails, whose 25 columns describe a delivery
' with its vehicle, employee, order, company, suburb and state values, together with the typed row
' class and event-argument class that go with it. The parameterless path runs InitClass to build
' the table and its columns. The XML-read, binary-deserialization and clone paths instead attach a
' DeliveryDetailsDataTable by name, then call InitVars so the cached table and column fields point
' at the live objects. The row class reads and writes every field through those cached column
' fields. The table re-raises the base row events as typed events that carry DeliveryDetailsRow
' instances. The set and each column carry string metadata in ExtendedProperties that nothing in
' this file reads.
Imports System.Runtime.Serialization
Imports System.ComponentModel

''' <summary>
''' Typed container for the DeliveryDetails table. Merging arbitrary XML can add further plain
''' tables, but only DeliveryDetails gets the typed wrapper and a typed property.
''' </summary>
<Serializable()> Public Class DeliveryViewDataSet
    Inherits DataSet
    ''' <summary>
    ''' Cached reference to the DeliveryDetails table. InitClass sets it on construction, and
    ''' InitVars resolves it again by name after any path that rebuilds Tables. It is Nothing when
    ''' no table of that name exists.
    ''' </summary>
    Private tableDeliveryDetails As DeliveryDetailsDataTable



    ''' <summary>
    ''' Content visibility tells designer serialization to treat this property as content rather
    ''' than as a reference to assign.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property DeliveryDetails() As DeliveryDetailsDataTable
        Get
            ' Returns the cached field rather than looking the table up, so the value is only
            ' current if InitVars ran after the last change to Tables. It is Nothing after XML
            ' input that had no DeliveryDetails table.
            Return Me.tableDeliveryDetails
        End Get
    End Property


    ''' <summary>
    ''' Builds an empty set with its schema already in place: the base constructor makes an empty
    ''' DataSet, and InitClass then adds the DeliveryDetails table with all of its columns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()

    End Sub

    ''' <summary>
    ''' Produces the schema used when the set is serialized as XML. It writes the WriteXmlSchema
    ''' output into memory and parses it back into an XmlSchema object.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        ' Passing Nothing as the encoding makes XmlTextWriter use its default UTF-8 encoding,
        ' which XmlTextReader then detects when it reads the stream back.
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinds the stream. Writing leaves the position at the end, so without this step the
        ' reader would see no content and parsing would fail.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Replaces this set's contents from XML. The document is first read into a plain DataSet, and
    ''' then its typed table, set-level settings, schema and rows are copied in, in that order.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Clears the existing tables, relations and settings, so the incoming schema is not merged
        ' with columns left over from earlier contents.
        Me.Reset()
        Dim ds As DataSet = New DataSet()
        ds.ReadXml(reader)
        ' Only a table named DeliveryDetails gets the typed wrapper. If it is absent, Merge still
        ' adds any other tables as plain DataTables, and InitVars leaves the table field Nothing.
        If Not ds.Tables("DeliveryDetails") Is Nothing Then
            ' The copy constructor takes only table-level settings and no columns. The columns
            ' arrive when Merge adds the missing schema into this already-registered typed table,
            ' so its rows are created as DeliveryDetailsRow.
            Me.Tables.Add(New DeliveryDetailsDataTable(ds.Tables("DeliveryDetails")))
        End If

        ' Copies the set-level name, prefix, namespace, locale, case sensitivity and constraint
        ' setting from the source document before merging, so this set matches what was read.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' Merge with preserveChanges False and MissingSchemaAction.Add copies every row and adds
        ' any columns or tables the target lacks. Because the typed table was registered first,
        ' incoming DeliveryDetails rows land in it and are built through NewRowFromBuilder.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Must follow Merge, because only then do the columns exist. InitVars can now bind the
        ' column fields that every typed row accessor depends on.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. It rebuilds the schema from the XmlSchema string stored in the
    ''' SerializationInfo, then loads the row data with GetSerializationData.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' info.GetValue throws SerializationException when the stream has no XmlSchema entry. A
        ' stored Nothing leads to the InitClass branch below instead.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)

        If (Not (strSchema) Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Reads the schema only, so ds ends up with tables and columns but no rows. The Merge
            ' below therefore contributes structure, not data.
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))

            ' Same typed-wrapper rule as in ReadXmlSerializable: only a table named
            ' DeliveryDetails becomes a DeliveryDetailsDataTable, and any other table stays plain.
            If Not ds.Tables("DeliveryDetails") Is Nothing Then
                Me.Tables.Add(New DeliveryDetailsDataTable(ds.Tables("DeliveryDetails")))
            End If

            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging the schema-only set builds the typed table's columns. InitVars then binds
            ' the fields before any data is loaded.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' With no stored schema, the set falls back to the same structure the parameterless
            ' constructor builds.
            Me.InitClass()
        End If

        ' Runs on both branches, after the schema is in place, so the serialized data has columns
        ' to fill.
        Me.GetSerializationData(info, context)
    End Sub




    ''' <summary>
    ''' Builds the default schema. It is called only from the parameterless constructor and from the
    ''' deserialization fallback, never after XML input, which takes its schema from the document.
    ''' </summary>
    Private Sub InitClass()

        ' DataSetName and Namespace appear in the XML and schema this set writes, so changing
        ' either changes the documents it produces and the documents it matches on read.
        Me.DataSetName = "DeliveryViewDataSet"
        Me.Namespace = "http://www.tempuri.org/DeliveryView"

        ' Creates the table through its Friend constructor, which runs the table's own InitClass
        ' and adds all 25 columns before the table joins the set.
        Me.tableDeliveryDetails = New DeliveryDetailsDataTable()
        Me.Tables.Add(Me.tableDeliveryDetails)

        ' Extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "DeliveryViewDataAdapter")
        ' These entries are plain strings stored on the set for outside readers, and DataSet
        ' itself does not act on them. ExtendedProperties.Add throws ArgumentException when a key
        ' already exists, so InitClass can run only once per instance.
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2035")
        Me.ExtendedProperties.Add("DataSetName", "DeliveryViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IDeliveryViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "DeliveryView")
        Me.ExtendedProperties.Add("ObjectDescription", "DeliveryView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")

    End Sub


    ''' <summary>
    ''' Returns a copy of the schema without rows. The base Clone builds the new instance and its
    ''' tables, and InitVars then points the copy's table and column fields at the copy's own
    ''' objects.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As DeliveryViewDataSet = CType(MyBase.Clone, DeliveryViewDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Binds the cached table field again by name and, if the table is found, has it bind its
    ''' column fields too. It only reads Tables, so calling it more than once is harmless.
    ''' </summary>
    Friend Sub InitVars()
        ' CType throws InvalidCastException if the table stored under that name is not a
        ' DeliveryDetailsDataTable. A missing table yields Nothing instead.
        Me.tableDeliveryDetails = CType(Me.Tables("DeliveryDetails"), DeliveryDetailsDataTable)
        If (Not (Me.tableDeliveryDetails) Is Nothing) Then
           Me.tableDeliveryDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps designers from writing out the Tables collection. The table is reached
    ''' through the DeliveryDetails property instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returning False keeps designers from writing out Relations; this set defines none.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' A private ShouldSerialize method is found by name for the DeliveryDetails property.
    ''' Returning False stops designers from persisting that property as a value.
    ''' </summary>
    Private Function ShouldSerializeDeliveryDetails() As Boolean
        Return False
    End Function




    ''' <summary>
    ''' Typed table for delivery detail rows. Its column fields are the only route the row accessors
    ''' use, so InitClass or InitVars must bind them before any typed row access. Implementing
    ''' IEnumerable lets For Each run directly over the table.
    ''' </summary>
    <Serializable()>
    Public Class DeliveryDetailsDataTable
       Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' One field per column, in the order InitClass adds the columns. Each field is Nothing
        ''' until InitClass creates the column or InitVars finds it by name.
        ''' </summary>
        Private columnDeliveryID As DataColumn
        Private columnVehicleID As DataColumn
        Private columnCarPlate As DataColumn
        Private columnEmployeeID As DataColumn
        Private columnEmployeeFirstName As DataColumn
        Private columnEmployeeLastName As DataColumn
        Private columnDeliveryDate As DataColumn
        Private columnOrderID As DataColumn
        Private columnOrderNo As DataColumn
        Private columnCompanyID As DataColumn
        Private columnCompanyName As DataColumn
        Private columnCompanyAddress As DataColumn
        Private columnCompanyCreditDays As DataColumn
        Private columnSuburbID As DataColumn
        Private columnSuburbName As DataColumn
        Private columnStateID As DataColumn
        Private columnStateName As DataColumn
        Private columnSuburbPostcode As DataColumn
        Private columnOrderTotalWeight As DataColumn
        Private columnOrderTotalCost As DataColumn
        Private columnOrderHalfPackaged As DataColumn
        Private columnOrderPackaged As DataColumn
        Private columnDeliveryPriority As DataColumn
        Private columnDeliveryInstructions As DataColumn
        Private columnOrderPickup As DataColumn

        ''' <summary>
        ''' Used by the set's InitClass. It names the table DeliveryDetails and builds every column
        ''' at once.
        ''' </summary>
        Friend Sub New()
            MyBase.New("DeliveryDetails")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Serialization constructor. The base restores the columns and rows, and InitVars then
        ''' binds the fields, because InitClass does not run on this path.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from a source table, not columns or rows. table.DataSet
        ''' must not be Nothing, because the comparisons below read its settings. Both callers pass
        ''' a table taken from a DataSet's Tables.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' A setting is copied only when the source table differs from its own set. Otherwise
            ' this table keeps following whichever set it joins.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by name, so two en-AU cultures count as equal and the set's
            ' locale is kept.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Same as Rows.Count. It includes rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property



        ''' <summary>
        ''' The column accessors return the cached fields. Each one is Nothing until InitClass or
        ''' InitVars has run, and the row class reads every value through them.
        ''' </summary>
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

        Public ReadOnly Property CarPlateColumn() As DataColumn
            Get
                Return Me.columnCarPlate
            End Get
        End Property

        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return Me.columnEmployeeID
            End Get
        End Property

        Public ReadOnly Property EmployeeFirstNameColumn() As DataColumn
            Get
                Return Me.columnEmployeeFirstName
            End Get
        End Property

        Public ReadOnly Property EmployeeLastNameColumn() As DataColumn
            Get
                Return Me.columnEmployeeLastName
            End Get
        End Property

        Public ReadOnly Property DeliveryDateColumn() As DataColumn
            Get
                Return Me.columnDeliveryDate
            End Get
        End Property

        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return Me.columnOrderID
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn() As DataColumn
            Get
                Return Me.columnOrderNo
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.columnCompanyID
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyAddressColumn() As DataColumn
            Get
                Return Me.columnCompanyAddress
            End Get
        End Property

        Public ReadOnly Property CompanyCreditDaysColumn() As DataColumn
            Get
                Return Me.columnCompanyCreditDays
            End Get
        End Property

        Public ReadOnly Property SuburbIDColumn() As DataColumn
            Get
                Return Me.columnSuburbID
            End Get
        End Property

        Public ReadOnly Property SuburbNameColumn() As DataColumn
            Get
                Return Me.columnSuburbName
            End Get
        End Property

        Public ReadOnly Property StateIDColumn() As DataColumn
            Get
                Return Me.columnStateID
            End Get
        End Property

        Public ReadOnly Property StateNameColumn() As DataColumn
            Get
                Return Me.columnStateName
            End Get
        End Property

        Public ReadOnly Property SuburbPostcodeColumn() As DataColumn
            Get
                Return Me.columnSuburbPostcode
            End Get
        End Property

        Public ReadOnly Property OrderTotalWeightColumn() As DataColumn
            Get
                Return Me.columnOrderTotalWeight
            End Get
        End Property

        Public ReadOnly Property OrderTotalCostColumn() As DataColumn
            Get
                Return Me.columnOrderTotalCost
            End Get
        End Property

        Public ReadOnly Property OrderHalfPackagedColumn() As DataColumn
            Get
                Return Me.columnOrderHalfPackaged
            End Get
        End Property

        Public ReadOnly Property OrderPackagedColumn() As DataColumn
            Get
                Return Me.columnOrderPackaged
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

        Public ReadOnly Property OrderPickupColumn() As DataColumn
            Get
                Return Me.columnOrderPickup
            End Get
        End Property


        ''' <summary>
        ''' Indexes Rows by position, from 0 to Count - 1. An index outside that range throws
        ''' IndexOutOfRangeException. The cast holds because NewRowFromBuilder creates every row in
        ''' this table.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As DeliveryDetailsRow
            Get
                Return CType(Me.Rows(index), DeliveryDetailsRow)
            End Get
        End Property


        ''' <summary>
        ''' Raised after a row change, with the typed row and its DataRowAction. Subscribers see it
        ''' after the handlers of the base RowChanged event.
        ''' </summary>
        Public Event DeliveryDetailsRowChanged As DeliveryDetailsRowChangeEventHandler


        ''' <summary>
        ''' Raised before a change is committed. An exception thrown from a handler propagates to
        ''' the code that made the change.
        ''' </summary>
        Public Event DeliveryDetailsRowChanging As DeliveryDetailsRowChangeEventHandler


        ''' <summary>
        ''' Raised after a row is deleted. The row is then in Deleted state, so its typed property
        ''' getters throw when read.
        ''' </summary>
        Public Event DeliveryDetailsRowDeleted As DeliveryDetailsRowChangeEventHandler


        ''' <summary>
        ''' Raised before a deletion takes effect, while the row's values can still be read through
        ''' the typed properties.
        ''' </summary>
        Public Event DeliveryDetailsRowDeleting As DeliveryDetailsRowChangeEventHandler


        ''' <summary>
        ''' Attaches a row made by NewDeliveryDetailsRow. Rows.Add throws ArgumentException for a
        ''' row that belongs to another table or is already in this one.
        ''' </summary>
        Public Overloads Sub AddDeliveryDetailsRow(ByVal row As DeliveryDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Adds a fully populated row in one call. The 25 parameters follow the column order, and
        ''' every value-typed argument is required, so this overload cannot leave those fields
        ''' DBNull.
        ''' </summary>
        Public Overloads Function AddDeliveryDetailsRow(ByVal deliveryID As Integer, ByVal vehicleID As Integer, ByVal carPlate As String, ByVal employeeID As Integer, ByVal employeeFirstName As String, ByVal employeeLastName As String, ByVal deliveryDate As Date, ByVal orderID As Integer, ByVal orderNo As String, ByVal companyID As Integer, ByVal companyName As String, ByVal companyAddress As String, ByVal companyCreditDays As String, ByVal suburbID As Integer, ByVal suburbName As String, ByVal stateID As Integer, ByVal stateName As String, ByVal suburbPostcode As String, ByVal orderTotalWeight As Decimal, ByVal orderTotalCost As Decimal, ByVal orderHalfPackaged As Boolean, ByVal orderPackaged As Boolean, ByVal deliveryPriority As Short, ByVal deliveryInstructions As String, ByVal orderPickup As Boolean) As DeliveryDetailsRow
            ' NewRow yields a detached DeliveryDetailsRow with every field set to DBNull, the
            ' DefaultValue InitClass gives each column.
            Dim rowDeliveryDetailsRow As DeliveryDetailsRow = CType(Me.NewRow, DeliveryDetailsRow)
            ' ItemArray is positional: element 0 fills DeliveryID and element 24 fills
            ' OrderPickup, matching the order in which InitClass adds the columns, so reordering
            ' either breaks the mapping. A string longer than its column's MaxLength, such as a
            ' 25-character orderNo where the limit is 24, throws here before the row is added.
            rowDeliveryDetailsRow.ItemArray = New Object() {deliveryID, vehicleID, carPlate, employeeID, employeeFirstName, employeeLastName, deliveryDate, orderID, orderNo, companyID, companyName, companyAddress, companyCreditDays, suburbID, suburbName, stateID, stateName, suburbPostcode, orderTotalWeight, orderTotalCost, orderHalfPackaged, orderPackaged, deliveryPriority, deliveryInstructions, orderPickup}
            ' Attaches the row in Added state and raises the Changing and Changed events with
            ' action Add. Use the Set...Null methods on the returned row to clear fields
            ' afterwards.
            Me.Rows.Add(rowDeliveryDetailsRow)
            Return rowDeliveryDetailsRow
        End Function

        ''' <summary>
        ''' Enumerates Rows, so For Each over the table yields each row typed as Object, including
        ''' rows marked Deleted.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Copies the structure without rows. InitVars binds the copy's column fields to the copy's
        ''' own columns, so its typed rows read from the right objects.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As DeliveryDetailsDataTable = CType(MyBase.Clone, DeliveryDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks each column up by name. A missing name leaves its field Nothing rather than
        ''' throwing, and a later read through the matching row property then fails. The names must
        ''' match those used in InitClass.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnDeliveryID = Me.Columns("DeliveryID")
            Me.columnVehicleID = Me.Columns("VehicleID")
            Me.columnCarPlate = Me.Columns("CarPlate")
            Me.columnEmployeeID = Me.Columns("EmployeeID")
            Me.columnEmployeeFirstName = Me.Columns("EmployeeFirstName")
            Me.columnEmployeeLastName = Me.Columns("EmployeeLastName")
            Me.columnDeliveryDate = Me.Columns("DeliveryDate")
            Me.columnOrderID = Me.Columns("OrderID")
            Me.columnOrderNo = Me.Columns("OrderNo")
            Me.columnCompanyID = Me.Columns("CompanyID")
            Me.columnCompanyName = Me.Columns("CompanyName")
            Me.columnCompanyAddress = Me.Columns("CompanyAddress")
            Me.columnCompanyCreditDays = Me.Columns("CompanyCreditDays")
            Me.columnSuburbID = Me.Columns("SuburbID")
            Me.columnSuburbName = Me.Columns("SuburbName")
            Me.columnStateID = Me.Columns("StateID")
            Me.columnStateName = Me.Columns("StateName")
            Me.columnSuburbPostcode = Me.Columns("SuburbPostcode")
            Me.columnOrderTotalWeight = Me.Columns("OrderTotalWeight")
            Me.columnOrderTotalCost = Me.Columns("OrderTotalCost")
            Me.columnOrderHalfPackaged = Me.Columns("OrderHalfPackaged")
            Me.columnOrderPackaged = Me.Columns("OrderPackaged")
            Me.columnDeliveryPriority = Me.Columns("DeliveryPriority")
            Me.columnDeliveryInstructions = Me.Columns("DeliveryInstructions")
            Me.columnOrderPickup = Me.Columns("OrderPickup")
        End Sub

        ''' <summary>
        ''' Builds the 25 columns in the order that ItemArray and XML output use. Each column gets a
        ''' caption, a DBNull default, a MaxLength if it holds strings, and string extended
        ''' properties. Those extended properties, including ReadOnly and AllowDBNulls, are metadata
        ''' only: DataColumn.ReadOnly and DataColumn.AllowDBNull keep their defaults, so every
        ''' column accepts writes and DBNull. Running this a second time throws
        ''' DuplicateNameException on the first Columns.Add.
        ''' </summary>
        Public Sub InitClass()
            ' Column 0, Integer. The DBNull default means a fresh row holds no id until one is
            ' assigned. The extended properties describe it as non-key and not nullable, but the
            ' column enforces neither.
            Me.columnDeliveryID = New DataColumn("DeliveryID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnDeliveryID.Caption = "Delivery ID"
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
            Me.columnDeliveryID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnDeliveryID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnDeliveryID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnDeliveryID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnDeliveryID.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryID")
            Me.Columns.Add(Me.columnDeliveryID)
            ' Column 1, Integer, starting as DBNull. Its extended properties allow nulls, and the
            ' column accepts them as well.
            Me.columnVehicleID = New DataColumn("VehicleID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnVehicleID.Caption = "Vehicle ID"
            Me.columnVehicleID.DefaultValue = Convert.DBNull
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnVehicleID.ExtendedProperties.Add("IsKey", "false")
            Me.columnVehicleID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnVehicleID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnVehicleID.ExtendedProperties.Add("Description", "Vehicle ID")
            Me.columnVehicleID.ExtendedProperties.Add("Length", "5")
            Me.columnVehicleID.ExtendedProperties.Add("Decimals", "0")
            Me.columnVehicleID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnVehicleID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnVehicleID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnVehicleID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnVehicleID.ExtendedProperties.Add("Deklarit.InternalName", "VehicleID")
            Me.Columns.Add(Me.columnVehicleID)
            ' Column 2, String. MaxLength 50 is enforced, so assigning 51 characters throws
            ' ArgumentException. The extended Length property repeats 50 but only as text.
            Me.columnCarPlate = New DataColumn("CarPlate", GetType(String), "", System.Data.MappingType.Element)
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
            Me.columnCarPlate.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCarPlate.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnCarPlate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCarPlate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCarPlate.ExtendedProperties.Add("Deklarit.InternalName", "CarPlate")
            Me.Columns.Add(Me.columnCarPlate)
            ' Column 3, Integer, starting as DBNull until it is set or filled.
            Me.columnEmployeeID = New DataColumn("EmployeeID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnEmployeeID.Caption = "Employee ID"
            Me.columnEmployeeID.DefaultValue = Convert.DBNull
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeeID.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnEmployeeID.ExtendedProperties.Add("Description", "Employee ID")
            Me.columnEmployeeID.ExtendedProperties.Add("Length", "5")
            Me.columnEmployeeID.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnEmployeeID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeID")
            Me.Columns.Add(Me.columnEmployeeID)
            ' Column 4, String, with MaxLength 50 enforced on every assignment.
            Me.columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(String), "", System.Data.MappingType.Element)
            Me.columnEmployeeFirstName.Caption = "Employee First Name"
            Me.columnEmployeeFirstName.MaxLength = 50
            Me.columnEmployeeFirstName.DefaultValue = Convert.DBNull
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Description", "Employee First Name")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeFirstName")
            Me.Columns.Add(Me.columnEmployeeFirstName)
            ' Column 5, String, with MaxLength 50 enforced on every assignment.
            Me.columnEmployeeLastName = New DataColumn("EmployeeLastName", GetType(String), "", System.Data.MappingType.Element)
            Me.columnEmployeeLastName.Caption = "Employee Last Name"
            Me.columnEmployeeLastName.MaxLength = 50
            Me.columnEmployeeLastName.DefaultValue = Convert.DBNull
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Description", "Employee Last Name")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnEmployeeLastName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeLastName")
            Me.Columns.Add(Me.columnEmployeeLastName)
            ' Column 6, Date. MaxLength applies only to string columns, so this column has none,
            ' and the extended Length of 8 is not used by the column.
            Me.columnDeliveryDate = New DataColumn("DeliveryDate", GetType(Date), "", System.Data.MappingType.Element)
            Me.columnDeliveryDate.Caption = "Delivery Date"
            Me.columnDeliveryDate.DefaultValue = Convert.DBNull
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnDeliveryDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnDeliveryDate.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("DeklaritType", "date")
            Me.columnDeliveryDate.ExtendedProperties.Add("Description", "Delivery Date")
            Me.columnDeliveryDate.ExtendedProperties.Add("Length", "8")
            Me.columnDeliveryDate.ExtendedProperties.Add("Decimals", "0")
            Me.columnDeliveryDate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnDeliveryDate.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryDate")
            Me.Columns.Add(Me.columnDeliveryDate)
            ' Column 7, Integer. As with column 0, the extended properties say not nullable, but
            ' the column itself accepts DBNull.
            Me.columnOrderID = New DataColumn("OrderID", GetType(Integer), "", System.Data.MappingType.Element)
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
            Me.columnOrderID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
            Me.Columns.Add(Me.columnOrderID)
            ' Column 8, String, with MaxLength 24: a 24-character order number fits, and a
            ' 25-character one throws ArgumentException.
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(String), "", System.Data.MappingType.Element)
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
            Me.columnOrderNo.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderNo.ExtendedProperties.Add("DomainType", "OrderNoType")
            Me.columnOrderNo.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.InternalName", "OrderNo")
            Me.Columns.Add(Me.columnOrderNo)
            ' Column 9, Integer, starting as DBNull.
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = Convert.DBNull
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyID.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
            Me.columnCompanyID.ExtendedProperties.Add("Length", "5")
            Me.columnCompanyID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
            Me.Columns.Add(Me.columnCompanyID)
            ' Column 10, String, with MaxLength 50 enforced.
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(String), "", System.Data.MappingType.Element)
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
            Me.columnCompanyName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyName")
            Me.Columns.Add(Me.columnCompanyName)
            ' Column 11, String, with MaxLength 200, the widest limit in this table.
            Me.columnCompanyAddress = New DataColumn("CompanyAddress", GetType(String), "", System.Data.MappingType.Element)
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
            Me.columnCompanyAddress.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyAddress.ExtendedProperties.Add("Deklarit.InternalName", "CompanyAddress")
            Me.Columns.Add(Me.columnCompanyAddress)
            ' Column 12, typed as String with MaxLength 50, so the row property returns text and
            ' any numeric use is up to the caller.
            Me.columnCompanyCreditDays = New DataColumn("CompanyCreditDays", GetType(String), "", System.Data.MappingType.Element)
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
            Me.columnCompanyCreditDays.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCreditDays")
            Me.Columns.Add(Me.columnCompanyCreditDays)
            ' Column 13, Integer, starting as DBNull.
            Me.columnSuburbID = New DataColumn("SuburbID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnSuburbID.Caption = "Suburb ID"
            Me.columnSuburbID.DefaultValue = Convert.DBNull
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnSuburbID.ExtendedProperties.Add("IsKey", "false")
            Me.columnSuburbID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSuburbID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnSuburbID.ExtendedProperties.Add("Description", "Suburb ID")
            Me.columnSuburbID.ExtendedProperties.Add("Length", "5")
            Me.columnSuburbID.ExtendedProperties.Add("Decimals", "0")
            Me.columnSuburbID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnSuburbID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnSuburbID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnSuburbID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.InternalName", "SuburbID")
            Me.Columns.Add(Me.columnSuburbID)
            ' Column 14, String, with MaxLength 50 enforced.
            Me.columnSuburbName = New DataColumn("SuburbName", GetType(String), "", System.Data.MappingType.Element)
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
            Me.columnSuburbName.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnSuburbName.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnSuburbName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnSuburbName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.InternalName", "SuburbName")
            Me.Columns.Add(Me.columnSuburbName)
            ' Column 15, Integer, starting as DBNull.
            Me.columnStateID = New DataColumn("StateID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnStateID.Caption = "State ID"
            Me.columnStateID.DefaultValue = Convert.DBNull
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnStateID.ExtendedProperties.Add("IsKey", "false")
            Me.columnStateID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnStateID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnStateID.ExtendedProperties.Add("Description", "State ID")
            Me.columnStateID.ExtendedProperties.Add("Length", "5")
            Me.columnStateID.ExtendedProperties.Add("Decimals", "0")
            Me.columnStateID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnStateID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnStateID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnStateID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnStateID.ExtendedProperties.Add("Deklarit.InternalName", "StateID")
            Me.Columns.Add(Me.columnStateID)
            ' Column 16, String, with MaxLength 50 enforced.
            Me.columnStateName = New DataColumn("StateName", GetType(String), "", System.Data.MappingType.Element)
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
            Me.columnStateName.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnStateName.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnStateName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnStateName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnStateName.ExtendedProperties.Add("Deklarit.InternalName", "StateName")
            Me.Columns.Add(Me.columnStateName)
            ' Column 17, String, with MaxLength 10: a value such as "3000" fits, and eleven
            ' characters throw.
            Me.columnSuburbPostcode = New DataColumn("SuburbPostcode", GetType(String), "", System.Data.MappingType.Element)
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
            Me.columnSuburbPostcode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.InternalName", "SuburbPostcode")
            Me.Columns.Add(Me.columnSuburbPostcode)
            ' Column 18, Decimal. The extended Decimals value of 2 is not applied by the column,
            ' so a value such as 12.345 is stored as 12.345.
            Me.columnOrderTotalWeight = New DataColumn("OrderTotalWeight", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderTotalWeight.Caption = "Order Total Weight"
            Me.columnOrderTotalWeight.DefaultValue = Convert.DBNull
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Description", "Order Total Weight")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Length", "5")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Decimals", "2")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("DomainType", "WeightType")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderTotalWeight")
            Me.Columns.Add(Me.columnOrderTotalWeight)
            ' Column 19, Decimal, with the same behaviour: the extended Length and Decimals values
            ' are recorded but neither rounds nor limits the stored value.
            Me.columnOrderTotalCost = New DataColumn("OrderTotalCost", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderTotalCost.Caption = "Order Total Cost"
            Me.columnOrderTotalCost.DefaultValue = Convert.DBNull
            Me.columnOrderTotalCost.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderTotalCost.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderTotalCost.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderTotalCost.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderTotalCost.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderTotalCost.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderTotalCost.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderTotalCost.ExtendedProperties.Add("Description", "Order Total Cost")
            Me.columnOrderTotalCost.ExtendedProperties.Add("Length", "5")
            Me.columnOrderTotalCost.ExtendedProperties.Add("Decimals", "2")
            Me.columnOrderTotalCost.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderTotalCost.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnOrderTotalCost.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderTotalCost.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderTotalCost.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderTotalCost.ExtendedProperties.Add("Deklarit.InternalName", "OrderTotalCost")
            Me.Columns.Add(Me.columnOrderTotalCost)
            ' Column 20, Boolean. Because of the DBNull default, a fresh row is neither True nor
            ' False until it is set.
            Me.columnOrderHalfPackaged = New DataColumn("OrderHalfPackaged", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnOrderHalfPackaged.Caption = "Order Half Packaged"
            Me.columnOrderHalfPackaged.DefaultValue = Convert.DBNull
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Description", "Order Half Packaged")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Length", "1")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.InternalName", "OrderHalfPackaged")
            Me.Columns.Add(Me.columnOrderHalfPackaged)
            ' Column 21, Boolean, starting as DBNull.
            Me.columnOrderPackaged = New DataColumn("OrderPackaged", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnOrderPackaged.Caption = "Order Packaged"
            Me.columnOrderPackaged.DefaultValue = Convert.DBNull
            Me.columnOrderPackaged.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderPackaged.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderPackaged.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderPackaged.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderPackaged.ExtendedProperties.Add("Description", "Order Packaged")
            Me.columnOrderPackaged.ExtendedProperties.Add("Length", "1")
            Me.columnOrderPackaged.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderPackaged.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderPackaged.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnOrderPackaged.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderPackaged.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderPackaged.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderPackaged.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderPackaged.ExtendedProperties.Add("Deklarit.InternalName", "OrderPackaged")
            Me.Columns.Add(Me.columnOrderPackaged)
            ' Column 22, Short. A value assigned through ItemArray or the indexer must convert to
            ' Int16; for example, 40000 is out of range and throws.
            Me.columnDeliveryPriority = New DataColumn("DeliveryPriority", GetType(Short), "", System.Data.MappingType.Element)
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
            ' Column 23, String. No MaxLength is set, so the DataColumn default of -1 leaves
            ' length unlimited, and the extended Length of 500 is not enforced.
            Me.columnDeliveryInstructions = New DataColumn("DeliveryInstructions", GetType(String), "", System.Data.MappingType.Element)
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
            Me.columnDeliveryInstructions.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("DomainType", "NoteType")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("IsInReader", "true")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryInstructions")
            Me.Columns.Add(Me.columnDeliveryInstructions)
            ' Column 24, the last in ItemArray order, Boolean, starting as DBNull.
            Me.columnOrderPickup = New DataColumn("OrderPickup", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnOrderPickup.Caption = "Order Pickup"
            Me.columnOrderPickup.DefaultValue = Convert.DBNull
            Me.columnOrderPickup.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderPickup.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderPickup.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderPickup.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderPickup.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderPickup.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderPickup.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderPickup.ExtendedProperties.Add("Description", "Order Pickup")
            Me.columnOrderPickup.ExtendedProperties.Add("Length", "1")
            Me.columnOrderPickup.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderPickup.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderPickup.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnOrderPickup.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderPickup.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderPickup.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderPickup.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderPickup.ExtendedProperties.Add("Deklarit.InternalName", "OrderPickup")
            Me.Columns.Add(Me.columnOrderPickup)
            ' Table-level extended properties are added once. A second Add with the same key would
            ' throw ArgumentException.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "DeliveryDetails")
        End Sub

        ''' <summary>
        ''' Returns a detached row with every field DBNull. It joins the table only through
        ''' AddDeliveryDetailsRow(row) or Rows.Add.
        ''' </summary>
        Public Function NewDeliveryDetailsRow() As DeliveryDetailsRow
            Return CType(Me.NewRow, DeliveryDetailsRow)
        End Function

        ''' <summary>
        ''' Hook that the base NewRow calls. Every row this table creates, including rows created by
        ''' Merge or by loading data, is therefore a DeliveryDetailsRow, and the casts elsewhere
        ''' hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New DeliveryDetailsRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type to use for the arrays it builds, such as the result
        ''' of Select, so those arrays can be cast to DeliveryDetailsRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(DeliveryDetailsRow)
        End Function

        ''' <summary>
        ''' Calls the base first, so the untyped RowChanged event fires before the typed one. The
        ''' cast relies on NewRowFromBuilder having created every row.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent DeliveryDetailsRowChanged(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Same order as above: the base RowChanging handlers run first, and an exception from
        ''' either kind of handler aborts the pending change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent DeliveryDetailsRowChanging(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Base first, then the typed Deleted event, with the row already marked Deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent DeliveryDetailsRowDeleted(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Base first, then the typed Deleting event, while the row's values are still readable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent DeliveryDetailsRowDeleting(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table entirely rather than leaving it in Deleted
        ''' state, so no pending deletion remains for later processing. A row from another table
        ''' throws.
        ''' </summary>
        Public Sub RemoveDeliveryDetailsRow(ByVal row As DeliveryDetailsRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row whose properties read and write through the table's cached column fields. Use the
    ''' Is...Null and Set...Null pairs to test and clear fields, since the value-typed getters
    ''' cannot return DBNull.
    ''' </summary>
    Public Class DeliveryDetailsRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Set once in the constructor. A DataRow never changes table, so the cached value stays
        ''' valid.
        ''' </summary>
        Private tableDeliveryDetails As DeliveryDetailsDataTable

        ''' <summary>
        ''' Rows reach this constructor through NewRowFromBuilder, so Me.Table is the typed table
        ''' that the cast expects.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableDeliveryDetails = CType(Me.Table, DeliveryDetailsDataTable)
        End Sub

        ''' <summary>
        ''' Integer view of DeliveryID. A DBNull field makes CType throw InvalidCastException, which
        ''' the getter throws again as StrongTypingException with the original as its inner
        ''' exception. New rows start as DBNull, so reading before assigning throws.
        ''' </summary>
        Public Property DeliveryID() As Integer
            Get
                Try
                    ' Me(column) returns the current version of the field. On a row marked Deleted
                    ' it throws DeletedRowInaccessibleException, which is not caught here.
                    Return CType(Me(Me.tableDeliveryDetails.DeliveryIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                ' Writes through the DataRow indexer. The column change events fire, and for an
                ' attached row outside BeginEdit the table's row change events fire too.
                Me(Me.tableDeliveryDetails.DeliveryIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' IsNull tests the current version of the field for DBNull. It is the check to make before
        ''' calling the getter.
        ''' </summary>
        Public Function IsDeliveryIDNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.DeliveryIDColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is DBNull.Value. Storing it succeeds because AllowDBNull was left at its
        ''' default of True.
        ''' </summary>
        Public Sub SetDeliveryIDNull()
            Me(Me.tableDeliveryDetails.DeliveryIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer view of VehicleID. It throws StrongTypingException when the field is DBNull,
        ''' which is the starting value of every new row.
        ''' </summary>
        Public Property VehicleID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.VehicleIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value VehicleID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableDeliveryDetails.VehicleIDColumn) = value
            End Set
        End Property

        Public Function IsVehicleIDNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.VehicleIDColumn)
        End Function

        ''' <summary>
        ''' Clears VehicleID. A later read then throws until a value is assigned again.
        ''' </summary>
        Public Sub SetVehicleIDNull()
            Me(Me.tableDeliveryDetails.VehicleIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String view of CarPlate. The setter throws ArgumentException for more than 50 characters
        ''' because of the column's MaxLength.
        ''' </summary>
        Public Property CarPlate() As String
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.CarPlateColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CarPlate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDeliveryDetails.CarPlateColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Distinguishes a DBNull plate from an empty string, which the getter returns without
        ''' throwing.
        ''' </summary>
        Public Function IsCarPlateNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.CarPlateColumn)
        End Function

        Public Sub SetCarPlateNull()
            Me(Me.tableDeliveryDetails.CarPlateColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer view of EmployeeID, with the same DBNull-to-StrongTypingException rule as the
        ''' other getters.
        ''' </summary>
        Public Property EmployeeID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.EmployeeIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableDeliveryDetails.EmployeeIDColumn) = value
            End Set
        End Property

        Public Function IsEmployeeIDNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.EmployeeIDColumn)
        End Function

        Public Sub SetEmployeeIDNull()
            Me(Me.tableDeliveryDetails.EmployeeIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String view of EmployeeFirstName. The setter is limited to 50 characters by the column's
        ''' MaxLength.
        ''' </summary>
        Public Property EmployeeFirstName() As String
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.EmployeeFirstNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDeliveryDetails.EmployeeFirstNameColumn) = value
            End Set
        End Property

        Public Function IsEmployeeFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.EmployeeFirstNameColumn)
        End Function

        Public Sub SetEmployeeFirstNameNull()
            Me(Me.tableDeliveryDetails.EmployeeFirstNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String view of EmployeeLastName. The setter is limited to 50 characters by the column's
        ''' MaxLength.
        ''' </summary>
        Public Property EmployeeLastName() As String
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.EmployeeLastNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDeliveryDetails.EmployeeLastNameColumn) = value
            End Set
        End Property

        Public Function IsEmployeeLastNameNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.EmployeeLastNameColumn)
        End Function

        Public Sub SetEmployeeLastNameNull()
            Me(Me.tableDeliveryDetails.EmployeeLastNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Date view of DeliveryDate. Date is DateTime, so a stored time of day comes back
        ''' unchanged.
        ''' </summary>
        Public Property DeliveryDate() As Date
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.DeliveryDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableDeliveryDetails.DeliveryDateColumn) = value
            End Set
        End Property

        Public Function IsDeliveryDateNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.DeliveryDateColumn)
        End Function

        Public Sub SetDeliveryDateNull()
            Me(Me.tableDeliveryDetails.DeliveryDateColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer view of OrderID. DBNull is accepted here even though the column's extended
        ''' properties describe it as not nullable.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableDeliveryDetails.OrderIDColumn) = value
            End Set
        End Property

        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderIDColumn)
        End Function

        Public Sub SetOrderIDNull()
            Me(Me.tableDeliveryDetails.OrderIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String view of OrderNo. The setter throws for more than 24 characters.
        ''' </summary>
        Public Property OrderNo() As String
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.OrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDeliveryDetails.OrderNoColumn) = value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            Me(Me.tableDeliveryDetails.OrderNoColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer view of CompanyID. It throws StrongTypingException while the field is DBNull.
        ''' </summary>
        Public Property CompanyID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.CompanyIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableDeliveryDetails.CompanyIDColumn) = value
            End Set
        End Property

        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.CompanyIDColumn)
        End Function

        Public Sub SetCompanyIDNull()
            Me(Me.tableDeliveryDetails.CompanyIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String view of CompanyName. The setter is limited to 50 characters.
        ''' </summary>
        Public Property CompanyName() As String
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDeliveryDetails.CompanyNameColumn) = value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            Me(Me.tableDeliveryDetails.CompanyNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String view of CompanyAddress. The setter is limited to 200 characters.
        ''' </summary>
        Public Property CompanyAddress() As String
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.CompanyAddressColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyAddress because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDeliveryDetails.CompanyAddressColumn) = value
            End Set
        End Property

        Public Function IsCompanyAddressNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.CompanyAddressColumn)
        End Function

        Public Sub SetCompanyAddressNull()
            Me(Me.tableDeliveryDetails.CompanyAddressColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the stored text as it is, so a value such as "30" comes back as the string "30",
        ''' not a number.
        ''' </summary>
        Public Property CompanyCreditDays() As String
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.CompanyCreditDaysColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCreditDays because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDeliveryDetails.CompanyCreditDaysColumn) = value
            End Set
        End Property

        Public Function IsCompanyCreditDaysNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.CompanyCreditDaysColumn)
        End Function

        Public Sub SetCompanyCreditDaysNull()
            Me(Me.tableDeliveryDetails.CompanyCreditDaysColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer view of SuburbID. It throws StrongTypingException while the field is DBNull.
        ''' </summary>
        Public Property SuburbID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.SuburbIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableDeliveryDetails.SuburbIDColumn) = value
            End Set
        End Property

        Public Function IsSuburbIDNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.SuburbIDColumn)
        End Function

        Public Sub SetSuburbIDNull()
            Me(Me.tableDeliveryDetails.SuburbIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String view of SuburbName. The setter is limited to 50 characters.
        ''' </summary>
        Public Property SuburbName() As String
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.SuburbNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDeliveryDetails.SuburbNameColumn) = value
            End Set
        End Property

        Public Function IsSuburbNameNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.SuburbNameColumn)
        End Function

        Public Sub SetSuburbNameNull()
            Me(Me.tableDeliveryDetails.SuburbNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer view of StateID. It throws StrongTypingException while the field is DBNull.
        ''' </summary>
        Public Property StateID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.StateIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value StateID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableDeliveryDetails.StateIDColumn) = value
            End Set
        End Property

        Public Function IsStateIDNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.StateIDColumn)
        End Function

        Public Sub SetStateIDNull()
            Me(Me.tableDeliveryDetails.StateIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String view of StateName. The setter is limited to 50 characters.
        ''' </summary>
        Public Property StateName() As String
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.StateNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value StateName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDeliveryDetails.StateNameColumn) = value
            End Set
        End Property

        Public Function IsStateNameNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.StateNameColumn)
        End Function

        Public Sub SetStateNameNull()
            Me(Me.tableDeliveryDetails.StateNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String view of SuburbPostcode. The setter throws ArgumentException above 10 characters.
        ''' </summary>
        Public Property SuburbPostcode() As String
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.SuburbPostcodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbPostcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDeliveryDetails.SuburbPostcodeColumn) = value
            End Set
        End Property

        Public Function IsSuburbPostcodeNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.SuburbPostcodeColumn)
        End Function

        Public Sub SetSuburbPostcodeNull()
            Me(Me.tableDeliveryDetails.SuburbPostcodeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal view of OrderTotalWeight. The value keeps whatever scale was stored, since the
        ''' column does not round.
        ''' </summary>
        Public Property OrderTotalWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.OrderTotalWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableDeliveryDetails.OrderTotalWeightColumn) = value
            End Set
        End Property

        Public Function IsOrderTotalWeightNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderTotalWeightColumn)
        End Function

        Public Sub SetOrderTotalWeightNull()
            Me(Me.tableDeliveryDetails.OrderTotalWeightColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal view of OrderTotalCost. The same scale rule applies: 9.999 is stored and
        ''' returned as 9.999.
        ''' </summary>
        Public Property OrderTotalCost() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.OrderTotalCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalCost because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableDeliveryDetails.OrderTotalCostColumn) = value
            End Set
        End Property

        Public Function IsOrderTotalCostNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderTotalCostColumn)
        End Function

        Public Sub SetOrderTotalCostNull()
            Me(Me.tableDeliveryDetails.OrderTotalCostColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Boolean view of OrderHalfPackaged. DBNull is a third state that only
        ''' IsOrderHalfPackagedNull can report without throwing.
        ''' </summary>
        Public Property OrderHalfPackaged() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.OrderHalfPackagedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderHalfPackaged because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableDeliveryDetails.OrderHalfPackagedColumn) = value
            End Set
        End Property

        Public Function IsOrderHalfPackagedNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderHalfPackagedColumn)
        End Function

        Public Sub SetOrderHalfPackagedNull()
            Me(Me.tableDeliveryDetails.OrderHalfPackagedColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Boolean view of OrderPackaged. Reading it while the field is DBNull throws rather than
        ''' returning False.
        ''' </summary>
        Public Property OrderPackaged() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.OrderPackagedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderPackaged because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableDeliveryDetails.OrderPackagedColumn) = value
            End Set
        End Property

        Public Function IsOrderPackagedNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderPackagedColumn)
        End Function

        Public Sub SetOrderPackagedNull()
            Me(Me.tableDeliveryDetails.OrderPackagedColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Short view of DeliveryPriority. The setter's Short parameter keeps values within -32768
        ''' to 32767, matching the column type.
        ''' </summary>
        Public Property DeliveryPriority() As Short
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.DeliveryPriorityColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryPriority because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableDeliveryDetails.DeliveryPriorityColumn) = value
            End Set
        End Property

        Public Function IsDeliveryPriorityNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.DeliveryPriorityColumn)
        End Function

        Public Sub SetDeliveryPriorityNull()
            Me(Me.tableDeliveryDetails.DeliveryPriorityColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String view of DeliveryInstructions. The column has no MaxLength, so the setter accepts
        ''' text of any length.
        ''' </summary>
        Public Property DeliveryInstructions() As String
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.DeliveryInstructionsColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryInstructions because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDeliveryDetails.DeliveryInstructionsColumn) = value
            End Set
        End Property

        Public Function IsDeliveryInstructionsNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.DeliveryInstructionsColumn)
        End Function

        Public Sub SetDeliveryInstructionsNull()
            Me(Me.tableDeliveryDetails.DeliveryInstructionsColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Boolean view of OrderPickup. Reading it while the field is DBNull throws
        ''' StrongTypingException.
        ''' </summary>
        Public Property OrderPickup() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableDeliveryDetails.OrderPickupColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderPickup because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableDeliveryDetails.OrderPickupColumn) = value
            End Set
        End Property

        Public Function IsOrderPickupNull() As Boolean
            Return Me.IsNull(Me.tableDeliveryDetails.OrderPickupColumn)
        End Function

        ''' <summary>
        ''' Clears OrderPickup to DBNull. This is the only way to return this field to its unset
        ''' starting state through the typed API.
        ''' </summary>
        Public Sub SetOrderPickupNull()
            Me(Me.tableDeliveryDetails.OrderPickupColumn) = Convert.DBNull
        End Sub


    End Class

    ''' <summary>
    ''' Pairs a row with the action that affected it, for the typed row events. The table's On...
    ''' overrides create a new instance for each event they raise.
    ''' </summary>
    Public Class DeliveryDetailsRowChangeEvent
        Inherits EventArgs

        Private eventRow As DeliveryDetailsRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Stores the row and action as given; the properties below never change them afterwards.
        ''' </summary>
        Public Sub New(ByVal row As DeliveryDetailsRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' The typed row the event concerns. In Deleted events its field values can no longer be
        ''' read.
        ''' </summary>
        Public ReadOnly Property Row() As DeliveryDetailsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The DataRowAction from the base event. For example, AddDeliveryDetailsRow produces Add,
        ''' and assigning a field through a row property produces Change.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature shared by all four typed events. The sender is the DeliveryDetailsDataTable that
    ''' raised the event.
    ''' </summary>
    Public Delegate Sub DeliveryDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As DeliveryDetailsRowChangeEvent)


End Class
