Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet filled by OrderListRptViewDataAdapter: the lines of the active orders placed within a date range, for the order list report.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class OrderListRptViewDataSet
    Inherits DataSet

    ''' <summary>
    ''' Holds the typed table that the OrdersDetails property returns. InitClass sets it when this
    ''' instance builds its own schema. InitVars looks it up again by name after Clone and after
    ''' deserialization, because those paths put a different table object into Tables. If the
    ''' incoming XML or schema has no OrdersDetails table, InitVars leaves this field Nothing, and
    ''' the property then returns Nothing.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Content visibility makes the designer's code serializer write out the members of the
    ''' returned table instead of assigning the property. The property has no setter, so it could
    ''' not be assigned anyway.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            ' Returns the cached field and does not look up Tables("OrdersDetails"). It is only
            ' correct while InitClass or InitVars has kept the field in step with the table
            ' actually held in Tables.
            Return tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' The parameterless constructor is used for ordinary creation. The base DataSet.Clone also
    ''' creates its new instance of this type through it, which is why the Clone override must
    ''' rebind the field afterwards.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' InitClass adds the table and the extended properties with Add, which throws when a key
        ' already exists. It must therefore run once per instance, and only on a DataSet that has
        ' none of them yet.
        InitClass()
    End Sub

    ''' <summary>
    ''' Supplies the schema when this DataSet is written through XML serialization. The full schema,
    ''' with the table, its columns and the extended properties, is written into memory and then
    ''' parsed back as an XmlSchema object.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        ' Nothing as the encoding lets XmlTextWriter fall back to UTF-8, which the reader below
        ' detects again from the bytes.
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Writing leaves the stream positioned at its end. Rewinding to 0 lets the reader start at
        ' the first byte; without this it would see an empty document.
        stream.Position = 0
        ' With Nothing as the validation handler, XmlSchema.Read throws on a schema error instead
        ' of reporting it through a callback.
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds this DataSet from XML holding a schema and data, as the counterpart of
    ''' GetSchemaSerializable. It reads into an untyped DataSet first and then swaps in the typed
    ''' table, so every merged row is created as an OrdersDetailsRow.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset removes the tables the constructor built, so the typed table added below cannot
        ' collide with an existing OrdersDetails table. Until InitVars runs at the end,
        ' tableOrdersDetails still refers to the removed table.
        Reset()
        ' A plain DataSet accepts whatever structure the XML carries, with no typed rules applied
        ' while reading.
        Dim ds As DataSet = New DataSet
        ' ReadXml uses an inline schema if there is one and otherwise infers columns from the
        ' elements, so the column types that arrive depend on the XML.
        ds.ReadXml(reader)
        ' Only an incoming table named OrdersDetails gets the typed wrapper. Any other table in
        ' the XML reaches this DataSet through Merge as a plain DataTable.
        If (Not ds.Tables("OrdersDetails") Is Nothing) Then
            ' The wrapping constructor copies table-level settings only, so this table starts with
            ' no columns. Merge below both creates its columns and fills its rows.
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If
        ' Takes the DataSet-level settings from the XML, so that a DataSet written and read back
        ' keeps its name, prefix, namespace, locale and case rule.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        ' The typed table declares no key, so no constraint comes from this file. Only constraints
        ' described in the XML can be enforced here.
        Me.EnforceConstraints = ds.EnforceConstraints
        ' MissingSchemaAction.Add lets Merge create in the typed table every column the incoming
        ' table has, matching tables by name. False for preserveChanges lets incoming values win.
        ' Because no primary key exists, each incoming row is appended rather than matched against
        ' rows already present.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Rebinds the dataset field and the column fields. Without it, OrdersDetails would still
        ' return the table removed by Reset, and the row accessors would use columns that are not
        ' in the current table.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Constructor used by binary or SOAP deserialization. The schema and the row data arrive
    ''' separately in info: the schema stored under "XmlSchema" is restored first, and
    ''' GetSerializationData then loads the rows into it.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' GetValue throws SerializationException if the entry is missing entirely. A Nothing value
        ' means the stream held no schema string, and the fixed schema from InitClass is used
        ' instead.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            ' Only the schema is read here, with no data, so the merge below brings the columns
            ' and settings but no rows.
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("OrdersDetails") Is Nothing) Then
                ' Wraps the incoming table the same way as ReadXmlSerializable does, so rows
                ' loaded later become OrdersDetailsRow objects.
                Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a schema-only DataSet adds the columns to the typed table. The rows come
            ' afterwards from GetSerializationData.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' When no serialized schema is present, InitClass builds the standard schema, so the
            ' data below is loaded into the usual OrdersDetails table.
            Me.InitClass()
        End If
        ' Must run after the schema is in place, because it fills the existing tables with the
        ' serialized row data. Called earlier, there would be no typed table or columns for the
        ' rows to land in.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the fixed schema that the parameterless constructor and the schema-less
    ''' deserialization path rely on: one typed table plus DataSet-level metadata.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "OrderListRptViewDataSet"
        ' The Namespace becomes the target namespace of the XML and schema this DataSet writes.
        ' ReadXml matches incoming elements against it.
        Me.Namespace = "http://www.tempuri.org/OrderListRptView"
        Me.tableOrdersDetails = New OrdersDetailsDataTable()
        ' From here on, the field and the entry in Tables are the same object, which is the state
        ' InitVars restores after the table is replaced.
        Me.Tables.Add(Me.tableOrdersDetails)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "OrderListRptViewDataAdapter")
        ' These extended properties are name/value metadata only; nothing in this file reads them.
        ' They travel with the schema written by WriteXmlSchema and are copied by Clone. The keys
        ' are unique within the collection.
        Me.ExtendedProperties.Add("DataSetName", "OrderListRptViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrderListRptViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "OrderListRptView")
        Me.ExtendedProperties.Add("ObjectDescription", "OrderListRptView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' The base Clone copies the schema, settings and extended properties into a new
    ''' OrderListRptViewDataSet, but no rows. The new instance's field may still refer to the table
    ''' its own constructor made rather than the table the base left in Tables, so InitVars points
    ''' it at the table actually present.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As OrderListRptViewDataSet = CType(MyBase.Clone, OrderListRptViewDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Called by Clone and by both deserialization paths after the table object in Tables has
    ''' changed. The lookup is by the name "OrdersDetails". The CType throws if a table of that name
    ''' exists but is a plain DataTable and not the typed one.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableOrdersDetails = CType(MyBase.Tables("OrdersDetails"), OrdersDetailsDataTable)
        ' Tables returns Nothing when no table of that name exists. The column rebind is skipped
        ' then, and the OrdersDetails property returns Nothing.
        If (Not Me.tableOrdersDetails Is Nothing) Then
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False stops the designer from writing the Tables collection into generated code;
    ''' InitClass recreates the table at run time instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same rule for Relations; this DataSet defines no relations.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Its name follows the ShouldSerialize convention for the OrdersDetails property, so the
    ''' designer also leaves that property out of generated code.
    ''' </summary>
    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' One row per order line with its order header and product; ItemTotalPrice is worked out by the adapter.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' These fields cache the DataColumn objects so the row accessors avoid a name lookup on
        ''' every read. InitClass creates them, and InitVars finds them again by name whenever the
        ''' columns have been rebuilt elsewhere.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnEmployeeID As DataColumn
        Private columnCompanyID As DataColumn
        Private columnCompanyName As DataColumn
        Private columnOrderNo As DataColumn
        Private columnOrderedDate As DataColumn
        Private columnOrderInstructions As DataColumn
        Private columnOrderNote As DataColumn
        Private columnOrderHalfPackaged As DataColumn
        Private columnOrderPackaged As DataColumn
        Private columnOrderPickup As DataColumn
        Private columnOrderCheckoutDate As DataColumn
        Private columnOrderInactive As DataColumn
        Private columnProductID As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnProductType As DataColumn
        Private columnProductPackaging As DataColumn
        Private columnOrderItemType As DataColumn
        Private columnItemUnitPrice As DataColumn
        Private columnItemQuantity As DataColumn
        Private columnItemTotalPrice As DataColumn
        Private columnOrderItemWeight As DataColumn
        Private columnOrderDetailsID As DataColumn

        ''' <summary>
        ''' Only code in this assembly can create the table directly. It is named "OrdersDetails",
        ''' the name every lookup in this file and every merge by table name depends on.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores columns, rows and settings from info. InitVars then binds
        ''' the column fields to those restored columns, since InitClass is not run on this path.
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
            ' A DataTable follows its DataSet's CaseSensitive value until the value is set on the
            ' table. Copying only when the two differ keeps that link for tables that never
            ' overrode it.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names. For example, a source table with
            ' "fr-FR" inside a DataSet with "en-US" keeps "fr-FR" here, while equal names leave
            ' this table following its DataSet.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            ' The same follow-the-DataSet-unless-different rule applies to the XML namespace.
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied without any comparison.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that AcceptChanges has not yet
        ''' removed, so it can exceed the number of rows a report shows.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column property returns its cached field. After the columns have been rebuilt, the
        ''' value is only valid once InitVars has run. Use these properties rather than column names
        ''' when indexing rows.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return columnOrderID
            End Get
        End Property

        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return columnEmployeeID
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

        Public ReadOnly Property OrderNoColumn() As DataColumn
            Get
                Return columnOrderNo
            End Get
        End Property

        Public ReadOnly Property OrderedDateColumn() As DataColumn
            Get
                Return columnOrderedDate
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

        Public ReadOnly Property OrderHalfPackagedColumn() As DataColumn
            Get
                Return columnOrderHalfPackaged
            End Get
        End Property

        Public ReadOnly Property OrderPackagedColumn() As DataColumn
            Get
                Return columnOrderPackaged
            End Get
        End Property

        Public ReadOnly Property OrderPickupColumn() As DataColumn
            Get
                Return columnOrderPickup
            End Get
        End Property

        Public ReadOnly Property OrderCheckoutDateColumn() As DataColumn
            Get
                Return columnOrderCheckoutDate
            End Get
        End Property

        Public ReadOnly Property OrderInactiveColumn() As DataColumn
            Get
                Return columnOrderInactive
            End Get
        End Property

        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return columnProductID
            End Get
        End Property

        Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
            Get
                Return columnProductPLUCode
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return columnProductDescription
            End Get
        End Property

        Public ReadOnly Property ProductTypeColumn() As DataColumn
            Get
                Return columnProductType
            End Get
        End Property

        Public ReadOnly Property ProductPackagingColumn() As DataColumn
            Get
                Return columnProductPackaging
            End Get
        End Property

        Public ReadOnly Property OrderItemTypeColumn() As DataColumn
            Get
                Return columnOrderItemType
            End Get
        End Property

        Public ReadOnly Property ItemUnitPriceColumn() As DataColumn
            Get
                Return columnItemUnitPrice
            End Get
        End Property

        Public ReadOnly Property ItemQuantityColumn() As DataColumn
            Get
                Return columnItemQuantity
            End Get
        End Property

        ''' <summary>
        ''' ItemTotalPrice is the one column tagged as not filled from the reader, so code that
        ''' loads rows must write it itself or it remains DBNull.
        ''' </summary>
        Public ReadOnly Property ItemTotalPriceColumn() As DataColumn
            Get
                Return columnItemTotalPrice
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightColumn() As DataColumn
            Get
                Return columnOrderItemWeight
            End Get
        End Property

        Public ReadOnly Property OrderDetailsIDColumn() As DataColumn
            Get
                Return columnOrderDetailsID
            End Get
        End Property

        ''' <summary>
        ''' Indexes Rows by position, in insertion order, not by any key. An index outside 0 to
        ''' Count - 1 throws. The cast holds because NewRowFromBuilder makes every row of this table
        ''' an OrdersDetailsRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed versions of the DataTable row events. The On... overrides below raise them after
        ''' the base events and pass the row already cast.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        ''' <summary>
        ''' The row should come from NewOrdersDetailsRow on this same table and must not have been
        ''' added yet; Rows.Add throws for a row that belongs to another table or is already in one.
        ''' With no key, rows holding identical values are all kept.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Yields the rows in Rows order, typed as Object. Each one is an OrdersDetailsRow, so For
        ''' Each with a typed loop variable needs no explicit cast.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Rebinds the typed column fields to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' MyBase.Clone copies the columns, settings and extended properties, but no rows.
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        Friend Sub InitVars()
            ' Each column is found by name. A name missing from the current Columns leaves its
            ' field Nothing. Renaming a column in InitClass requires the same name to change here.
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnEmployeeID = MyBase.Columns("EmployeeID")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnOrderInstructions = MyBase.Columns("OrderInstructions")
            Me.columnOrderNote = MyBase.Columns("OrderNote")
            Me.columnOrderHalfPackaged = MyBase.Columns("OrderHalfPackaged")
            Me.columnOrderPackaged = MyBase.Columns("OrderPackaged")
            Me.columnOrderPickup = MyBase.Columns("OrderPickup")
            Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
            Me.columnOrderInactive = MyBase.Columns("OrderInactive")
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnProductType = MyBase.Columns("ProductType")
            Me.columnProductPackaging = MyBase.Columns("ProductPackaging")
            Me.columnOrderItemType = MyBase.Columns("OrderItemType")
            Me.columnItemUnitPrice = MyBase.Columns("ItemUnitPrice")
            Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
            Me.columnItemTotalPrice = MyBase.Columns("ItemTotalPrice")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
            Me.columnOrderDetailsID = MyBase.Columns("OrderDetailsID")
        End Sub

        ''' <summary>
        ''' A read-only result: no key, and every column may hold DBNull (left joins and nullable
        ''' columns of the query). "AllowDBNulls" records the source column's rule only.
        ''' </summary>
        Public Sub InitClass()
            ' Every column is built the same way: a CLR type, an empty expression so nothing is
            ' computed, and MappingType.Element so that WriteXml writes the value as a child
            ' element of its row.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            ' With DBNull as the default, a row from NewOrdersDetailsRow starts with every column
            ' DBNull, so each typed getter throws until its value is assigned.
            Me.columnOrderID.DefaultValue = Convert.DBNull
            Me.columnOrderID.ExtendedProperties.Add("IsKey", "false")
            ' "ReadOnly" here is only a metadata tag. DataColumn.ReadOnly itself is left False, so
            ' the row setters can still write this column.
            Me.columnOrderID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderID.ExtendedProperties.Add("Description", "Order ID")
            ' OrderID is tagged as non-nullable in its source, but DataColumn.AllowDBNull keeps
            ' its default of True, so a DBNull in this column is not rejected by the table.
            Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
            ' Columns are added in this order, which fixes their ordinal positions and the element
            ' order in written XML. The typed code finds columns by name, not by position.
            Me.Columns.Add(Me.columnOrderID)
            Me.columnEmployeeID = New DataColumn("EmployeeID", GetType(System.Int32), "", MappingType.Element)
            Me.columnEmployeeID.Caption = "Employee ID"
            Me.columnEmployeeID.DefaultValue = Convert.DBNull
            Me.columnEmployeeID.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnEmployeeID.ExtendedProperties.Add("Description", "Employee ID")
            Me.columnEmployeeID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeID")
            Me.Columns.Add(Me.columnEmployeeID)
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = Convert.DBNull
            Me.columnCompanyID.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
            Me.columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "true")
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
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
            Me.columnOrderNo.DefaultValue = Convert.DBNull
            Me.columnOrderNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderNo.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderNo.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderNo.ExtendedProperties.Add("Description", "Order No")
            Me.columnOrderNo.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.InternalName", "OrderNo")
            Me.Columns.Add(Me.columnOrderNo)
            Me.columnOrderedDate = New DataColumn("OrderedDate", GetType(System.DateTime), "", MappingType.Element)
            Me.columnOrderedDate.Caption = "Ordered Date"
            Me.columnOrderedDate.DefaultValue = Convert.DBNull
            Me.columnOrderedDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderedDate.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("DeklaritType", "datetime")
            Me.columnOrderedDate.ExtendedProperties.Add("Description", "Ordered Date")
            Me.columnOrderedDate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderedDate")
            Me.Columns.Add(Me.columnOrderedDate)
            Me.columnOrderInstructions = New DataColumn("OrderInstructions", GetType(System.String), "", MappingType.Element)
            Me.columnOrderInstructions.Caption = "Order Instructions"
            Me.columnOrderInstructions.DefaultValue = Convert.DBNull
            Me.columnOrderInstructions.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderInstructions.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderInstructions.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderInstructions.ExtendedProperties.Add("Description", "Order Instructions")
            Me.columnOrderInstructions.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderInstructions.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderInstructions.ExtendedProperties.Add("Deklarit.InternalName", "OrderInstructions")
            Me.Columns.Add(Me.columnOrderInstructions)
            Me.columnOrderNote = New DataColumn("OrderNote", GetType(System.String), "", MappingType.Element)
            Me.columnOrderNote.Caption = "Order Note"
            Me.columnOrderNote.DefaultValue = Convert.DBNull
            Me.columnOrderNote.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderNote.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderNote.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderNote.ExtendedProperties.Add("Description", "Order Note")
            Me.columnOrderNote.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderNote.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderNote.ExtendedProperties.Add("Deklarit.InternalName", "OrderNote")
            Me.Columns.Add(Me.columnOrderNote)
            ' The Boolean flag columns are nullable, so each cell holds True, False or DBNull.
            ' Reading DBNull through the typed getter throws rather than returning False.
            Me.columnOrderHalfPackaged = New DataColumn("OrderHalfPackaged", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderHalfPackaged.Caption = "Order Half Packaged"
            Me.columnOrderHalfPackaged.DefaultValue = Convert.DBNull
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Description", "Order Half Packaged")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.InternalName", "OrderHalfPackaged")
            Me.Columns.Add(Me.columnOrderHalfPackaged)
            Me.columnOrderPackaged = New DataColumn("OrderPackaged", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderPackaged.Caption = "Order Packaged"
            Me.columnOrderPackaged.DefaultValue = Convert.DBNull
            Me.columnOrderPackaged.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderPackaged.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderPackaged.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderPackaged.ExtendedProperties.Add("Description", "Order Packaged")
            Me.columnOrderPackaged.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderPackaged.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderPackaged.ExtendedProperties.Add("Deklarit.InternalName", "OrderPackaged")
            Me.Columns.Add(Me.columnOrderPackaged)
            Me.columnOrderPickup = New DataColumn("OrderPickup", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderPickup.Caption = "Order Pickup"
            Me.columnOrderPickup.DefaultValue = Convert.DBNull
            Me.columnOrderPickup.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderPickup.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderPickup.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderPickup.ExtendedProperties.Add("Description", "Order Pickup")
            Me.columnOrderPickup.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderPickup.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderPickup.ExtendedProperties.Add("Deklarit.InternalName", "OrderPickup")
            Me.Columns.Add(Me.columnOrderPickup)
            Me.columnOrderCheckoutDate = New DataColumn("OrderCheckoutDate", GetType(System.DateTime), "", MappingType.Element)
            Me.columnOrderCheckoutDate.Caption = "Order Checkout Date"
            Me.columnOrderCheckoutDate.DefaultValue = Convert.DBNull
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("DeklaritType", "datetime")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Description", "Order Checkout Date")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderCheckoutDate")
            Me.Columns.Add(Me.columnOrderCheckoutDate)
            Me.columnOrderInactive = New DataColumn("OrderInactive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderInactive.Caption = "Order Inactive"
            Me.columnOrderInactive.DefaultValue = Convert.DBNull
            Me.columnOrderInactive.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderInactive.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderInactive.ExtendedProperties.Add("Description", "Order Inactive")
            Me.columnOrderInactive.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderInactive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderInactive.ExtendedProperties.Add("Deklarit.InternalName", "OrderInactive")
            Me.Columns.Add(Me.columnOrderInactive)
            ' ProductID is one of exactly three columns tagged "AllowDBNulls" false, along with
            ' OrderID and OrderDetailsID. Every other column is tagged true.
            Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", MappingType.Element)
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = Convert.DBNull
            Me.columnProductID.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductID.ExtendedProperties.Add("Description", "Product ID")
            Me.columnProductID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.InternalName", "ProductID")
            Me.Columns.Add(Me.columnProductID)
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", MappingType.Element)
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            Me.columnProductPLUCode.DefaultValue = Convert.DBNull
            Me.columnProductPLUCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductPLUCode.ExtendedProperties.Add("Description", "Product PLU Code")
            Me.columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
            Me.Columns.Add(Me.columnProductPLUCode)
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", MappingType.Element)
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = Convert.DBNull
            Me.columnProductDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductDescription.ExtendedProperties.Add("Description", "Product Description")
            Me.columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
            Me.Columns.Add(Me.columnProductDescription)
            Me.columnProductType = New DataColumn("ProductType", GetType(System.String), "", MappingType.Element)
            Me.columnProductType.Caption = "Product Type"
            Me.columnProductType.DefaultValue = Convert.DBNull
            Me.columnProductType.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductType.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductType.ExtendedProperties.Add("Description", "Product Type")
            Me.columnProductType.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductType.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.InternalName", "ProductType")
            Me.Columns.Add(Me.columnProductType)
            Me.columnProductPackaging = New DataColumn("ProductPackaging", GetType(System.String), "", MappingType.Element)
            Me.columnProductPackaging.Caption = "Product Packaging"
            Me.columnProductPackaging.DefaultValue = Convert.DBNull
            Me.columnProductPackaging.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPackaging.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductPackaging.ExtendedProperties.Add("Description", "Product Packaging")
            Me.columnProductPackaging.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.InternalName", "ProductPackaging")
            Me.Columns.Add(Me.columnProductPackaging)
            Me.columnOrderItemType = New DataColumn("OrderItemType", GetType(System.String), "", MappingType.Element)
            Me.columnOrderItemType.Caption = "Order Item Type"
            Me.columnOrderItemType.DefaultValue = Convert.DBNull
            Me.columnOrderItemType.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderItemType.ExtendedProperties.Add("Description", "Order Item Type")
            Me.columnOrderItemType.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemType")
            Me.Columns.Add(Me.columnOrderItemType)
            ' ItemUnitPrice, ItemQuantity, ItemTotalPrice and OrderItemWeight are Decimal columns,
            ' so arithmetic on them stays in decimal without binary rounding. For example, 3 times
            ' 1.10 gives exactly 3.30.
            Me.columnItemUnitPrice = New DataColumn("ItemUnitPrice", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemUnitPrice.Caption = "Item Unit Price"
            Me.columnItemUnitPrice.DefaultValue = Convert.DBNull
            Me.columnItemUnitPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemUnitPrice.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Description", "Item Unit Price")
            Me.columnItemUnitPrice.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("IsInReader", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.InternalName", "ItemUnitPrice")
            Me.Columns.Add(Me.columnItemUnitPrice)
            Me.columnItemQuantity = New DataColumn("ItemQuantity", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemQuantity.Caption = "Item Quantity"
            Me.columnItemQuantity.DefaultValue = Convert.DBNull
            Me.columnItemQuantity.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnItemQuantity.ExtendedProperties.Add("Description", "Item Quantity")
            Me.columnItemQuantity.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("IsInReader", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "ItemQuantity")
            Me.Columns.Add(Me.columnItemQuantity)
            ' ItemTotalPrice has no column expression, so the table never derives it from the
            ' other columns. It holds whatever value is stored into it, and stays DBNull
            ' otherwise.
            Me.columnItemTotalPrice = New DataColumn("ItemTotalPrice", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemTotalPrice.Caption = "Item Total Price"
            Me.columnItemTotalPrice.DefaultValue = Convert.DBNull
            Me.columnItemTotalPrice.ExtendedProperties.Add("IsKey", "false")
            ' "ReadOnly" false together with "IsInReader" false below marks the only column meant
            ' to be written rather than loaded. Every other column carries "ReadOnly" true and
            ' "IsInReader" true.
            Me.columnItemTotalPrice.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnItemTotalPrice.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Description", "Item Total Price")
            Me.columnItemTotalPrice.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("IsInReader", "false")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.InternalName", "ItemTotalPrice")
            Me.Columns.Add(Me.columnItemTotalPrice)
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderItemWeight.Caption = "Order Item Weight"
            Me.columnOrderItemWeight.DefaultValue = Convert.DBNull
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Description", "Order Item Weight")
            Me.columnOrderItemWeight.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemWeight")
            Me.Columns.Add(Me.columnOrderItemWeight)
            ' OrderDetailsID is tagged "IsKey" false like every other column, and no PrimaryKey is
            ' set. Nothing enforces uniqueness, and Rows.Find throws on this table because it has
            ' no key.
            Me.columnOrderDetailsID = New DataColumn("OrderDetailsID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderDetailsID.Caption = "Order Details ID"
            Me.columnOrderDetailsID.DefaultValue = Convert.DBNull
            Me.columnOrderDetailsID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderDetailsID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderDetailsID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Description", "Order Details ID")
            Me.columnOrderDetailsID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderDetailsID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderDetailsID.ExtendedProperties.Add("Deklarit.InternalName", "OrderDetailsID")
            Me.Columns.Add(Me.columnOrderDetailsID)

            ' Table-level metadata tags; nothing in this file reads them, but they are written
            ' with the schema.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "OrdersDetails")
            Me.ExtendedProperties.Add("Description", "OrdersDetails")
        End Sub

        ''' <summary>
        ''' NewRow builds the row through NewRowFromBuilder, so the cast succeeds. The row stays
        ''' detached, and raises no table events, until AddOrdersDetailsRow adds it.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Return CType(Me.NewRow, OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' Creates every row for this table as an OrdersDetailsRow, including rows created by
        ''' Merge, ReadXml or a data adapter's Fill. The typed casts elsewhere in this file depend
        ''' on it.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' Reports the row class to the base DataTable, which uses it when it creates arrays of
        ''' rows, for example for Select, so those arrays hold the typed rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The base call comes first, so ordinary RowChanged handlers run before typed ones. The
        ''' typed event is raised only when its implicit event field is not Nothing, that is, when
        ''' at least one handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.OrdersDetailsRowChangedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before a change is applied. An exception thrown by a typed handler propagates out
        ''' of the row edit that raised it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.OrdersDetailsRowChangingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs after Delete has marked the row. By then the row's current values can no longer be
        ''' read through the typed getters; reading a deleted row's current version throws.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.OrdersDetailsRowDeletedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before the row is marked Deleted, so handlers can still read its values here.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.OrdersDetailsRowDeletingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once. Unlike Delete, it leaves no Deleted
        ''' row for RejectChanges to restore.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row over OrdersDetailsDataTable. A getter on a DBNull column throws StrongTypingException; check
    ''' Is...Null first.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cached so that each accessor reaches its DataColumn through a field
        ''' instead of a name lookup.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The base constructor sets Me.Table from the builder. The cast holds because rows of
            ' this type are created only through OrdersDetailsDataTable.NewRowFromBuilder.
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        ''' <summary>
        ''' Every typed getter follows this pattern. With Option Strict Off, CType converts the
        ''' stored Object, a boxed Integer here. DBNull cannot be converted and raises
        ''' InvalidCastException, which is rethrown as StrongTypingException with the original as
        ''' its inner exception.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Setters write through DataRow.Item. For an attached row that is not inside
                ' BeginEdit, this raises the table's RowChanging and RowChanged events and so also
                ' the typed events.
                MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Testing IsNull is the only way to read a column without risking the exception. For
        ''' example, on a fresh NewOrdersDetailsRow, IsOrderIDNull returns True and OrderID throws.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is DBNull.Value, so this restores the value a new row starts with.
        ''' </summary>
        Public Sub SetOrderIDNull()
            MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' EmployeeID, like CompanyID, is tagged nullable in its source, so DBNull here is an
        ''' expected value even on loaded rows, not only on new ones.
        ''' </summary>
        Public Property EmployeeID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.EmployeeIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrdersDetails.EmployeeIDColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.EmployeeIDColumn)
        End Function

        Public Sub SetEmployeeIDNull()
            MyBase.Item(Me.tableOrdersDetails.EmployeeIDColumn) = Convert.DBNull
        End Sub

        Public Property CompanyID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.CompanyIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrdersDetails.CompanyIDColumn) = Value
            End Set
        End Property

        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyIDColumn)
        End Function

        Public Sub SetCompanyIDNull()
            MyBase.Item(Me.tableOrdersDetails.CompanyIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String getters also throw on DBNull rather than returning Nothing, so a missing company
        ''' name has to be detected with IsCompanyNameNull.
        ''' </summary>
        Public Property CompanyName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            MyBase.Item(Me.tableOrdersDetails.CompanyNameColumn) = Convert.DBNull
        End Sub

        Public Property OrderNo() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.OrderNoColumn) = Value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            MyBase.Item(Me.tableOrdersDetails.OrderNoColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the stored DateTime unchanged; this file applies no time-zone or date-only
        ''' conversion.
        ''' </summary>
        Public Property OrderedDate() As Date
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                MyBase.Item(Me.tableOrdersDetails.OrderedDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
        End Function

        Public Sub SetOrderedDateNull()
            MyBase.Item(Me.tableOrdersDetails.OrderedDateColumn) = Convert.DBNull
        End Sub

        Public Property OrderInstructions() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderInstructionsColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderInstructions because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.OrderInstructionsColumn) = Value
            End Set
        End Property

        Public Function IsOrderInstructionsNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderInstructionsColumn)
        End Function

        Public Sub SetOrderInstructionsNull()
            MyBase.Item(Me.tableOrdersDetails.OrderInstructionsColumn) = Convert.DBNull
        End Sub

        Public Property OrderNote() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.OrderNoteColumn) = Value
            End Set
        End Property

        Public Function IsOrderNoteNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderNoteColumn)
        End Function

        Public Sub SetOrderNoteNull()
            MyBase.Item(Me.tableOrdersDetails.OrderNoteColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A Boolean getter has no third state. Treat IsOrderHalfPackagedNull as its own case
        ''' instead of reading it as False.
        ''' </summary>
        Public Property OrderHalfPackaged() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderHalfPackagedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderHalfPackaged because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrdersDetails.OrderHalfPackagedColumn) = Value
            End Set
        End Property

        Public Function IsOrderHalfPackagedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderHalfPackagedColumn)
        End Function

        Public Sub SetOrderHalfPackagedNull()
            MyBase.Item(Me.tableOrdersDetails.OrderHalfPackagedColumn) = Convert.DBNull
        End Sub

        Public Property OrderPackaged() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderPackagedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderPackaged because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrdersDetails.OrderPackagedColumn) = Value
            End Set
        End Property

        Public Function IsOrderPackagedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderPackagedColumn)
        End Function

        Public Sub SetOrderPackagedNull()
            MyBase.Item(Me.tableOrdersDetails.OrderPackagedColumn) = Convert.DBNull
        End Sub

        Public Property OrderPickup() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderPickupColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderPickup because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrdersDetails.OrderPickupColumn) = Value
            End Set
        End Property

        Public Function IsOrderPickupNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderPickupColumn)
        End Function

        Public Sub SetOrderPickupNull()
            MyBase.Item(Me.tableOrdersDetails.OrderPickupColumn) = Convert.DBNull
        End Sub

        Public Property OrderCheckoutDate() As Date
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderCheckoutDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderCheckoutDateColumn)
        End Function

        Public Sub SetOrderCheckoutDateNull()
            MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Reading OrderInactive on a row where it is DBNull throws, so test IsOrderInactiveNull
        ''' before filtering on the flag.
        ''' </summary>
        Public Property OrderInactive() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderInactiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrdersDetails.OrderInactiveColumn) = Value
            End Set
        End Property

        Public Function IsOrderInactiveNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderInactiveColumn)
        End Function

        Public Sub SetOrderInactiveNull()
            MyBase.Item(Me.tableOrdersDetails.OrderInactiveColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The setter accepts any Integer. No key or uniqueness rule exists, so two rows may carry
        ''' the same ProductID.
        ''' </summary>
        Public Property ProductID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrdersDetails.ProductIDColumn) = Value
            End Set
        End Property

        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductIDColumn)
        End Function

        Public Sub SetProductIDNull()
            MyBase.Item(Me.tableOrdersDetails.ProductIDColumn) = Convert.DBNull
        End Sub

        Public Property ProductPLUCode() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductPLUCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductPLUCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPLUCodeColumn)
        End Function

        Public Sub SetProductPLUCodeNull()
            MyBase.Item(Me.tableOrdersDetails.ProductPLUCodeColumn) = Convert.DBNull
        End Sub

        Public Property ProductDescription() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn) = Convert.DBNull
        End Sub

        Public Property ProductType() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductTypeColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductTypeColumn)
        End Function

        Public Sub SetProductTypeNull()
            MyBase.Item(Me.tableOrdersDetails.ProductTypeColumn) = Convert.DBNull
        End Sub

        Public Property ProductPackaging() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductPackagingColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPackaging because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductPackagingColumn) = Value
            End Set
        End Property

        Public Function IsProductPackagingNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPackagingColumn)
        End Function

        Public Sub SetProductPackagingNull()
            MyBase.Item(Me.tableOrdersDetails.ProductPackagingColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemType() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemTypeColumn)
        End Function

        Public Sub SetOrderItemTypeNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal getter: the stored value is already a boxed Decimal, so the conversion keeps
        ''' every digit.
        ''' </summary>
        Public Property ItemUnitPrice() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemUnitPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn) = Value
            End Set
        End Property

        Public Function IsItemUnitPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemUnitPriceColumn)
        End Function

        Public Sub SetItemUnitPriceNull()
            MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' ItemQuantity is Decimal, not Integer, so fractional quantities such as 1.5 are kept
        ''' exactly.
        ''' </summary>
        Public Property ItemQuantity() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn) = Value
            End Set
        End Property

        Public Function IsItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemQuantityColumn)
        End Function

        Public Sub SetItemQuantityNull()
            MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Because the reader does not supply this column, ItemTotalPrice stays DBNull and this
        ''' getter throws until something assigns the total through the setter.
        ''' </summary>
        Public Property ItemTotalPrice() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemTotalPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemTotalPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.ItemTotalPriceColumn) = Value
            End Set
        End Property

        Public Function IsItemTotalPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemTotalPriceColumn)
        End Function

        Public Sub SetItemTotalPriceNull()
            MyBase.Item(Me.tableOrdersDetails.ItemTotalPriceColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' OrderItemWeight is Decimal as well, so weights keep their fractional part without
        ''' rounding.
        ''' </summary>
        Public Property OrderItemWeight() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
        End Function

        Public Sub SetOrderItemWeightNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' OrderDetailsID, one of the three source-non-nullable columns, can still be DBNull on a
        ''' new row, so the same IsNull check applies.
        ''' </summary>
        Public Property OrderDetailsID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderDetailsIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderDetailsID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrdersDetails.OrderDetailsIDColumn) = Value
            End Set
        End Property

        Public Function IsOrderDetailsIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderDetailsIDColumn)
        End Function

        ''' <summary>
        ''' Last of the null setters; like the others, it writes through DataRow.Item and so raises
        ''' the change events for an attached row.
        ''' </summary>
        Public Sub SetOrderDetailsIDNull()
            MyBase.Item(Me.tableOrdersDetails.OrderDetailsIDColumn) = Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class OrdersDetailsRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Set only by the constructor and exposed without setters, so the arguments cannot be
        ''' replaced after creation. The row, though, is the live table row, so a handler that
        ''' changes it changes the table.
        ''' </summary>
        Private eventRow As OrdersDetailsRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Created by the table's On... overrides with the already-cast row and the DataRowAction
        ''' taken from the base event.
        ''' </summary>
        Public Sub New(ByVal row As OrdersDetailsRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' The typed row the event is about. In RowDeleted handlers its current values can no
        ''' longer be read.
        ''' </summary>
        Public ReadOnly Property Row() As OrdersDetailsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The DataRowAction from the base event, for example Add, Change or Delete.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Follows the usual sender-plus-arguments event signature, with the typed argument class, for
    ''' all four typed row events of OrdersDetailsDataTable.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

End Class
