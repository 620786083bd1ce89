Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet filled by OrderCompanyDataDateRangeDataAdapter: one company's orders checked out within a date range.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class OrderCompanyDataDateRangeDataSet
    Inherits DataSet

    ''' <summary>
    ''' Typed reference to the Orders table inside Tables. InitClass sets it for a freshly built
    ''' instance. InitVars sets it again after any path that builds the table elsewhere: XML read,
    ''' deserialization or Clone. It is Nothing whenever Tables holds no table named "Orders".
    ''' </summary>
    Private tableOrders As OrdersDataTable

    ''' <summary>
    ''' Tells the designer to persist the table's contents rather than the property reference. The
    ''' property has no setter, so the table can only be replaced by rebuilding Tables and then
    ''' calling InitVars.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Orders() As OrdersDataTable
        Get
            ' Returns the cached field rather than looking the table up in Tables. If Tables is
            ' changed without InitVars running afterwards, a caller gets a stale reference or
            ' Nothing.
            Return tableOrders
        End Get
    End Property

    ''' <summary>
    ''' Builds the schema from code: one empty Orders table with sixteen columns, no rows, no keys
    ''' and no relations.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' InitClass fills ExtendedProperties and Tables with Add, and both reject a repeated key
        ' or name. It must therefore run exactly once per instance and never on top of a schema
        ' already loaded.
        InitClass()
    End Sub

    ''' <summary>
    ''' Supplies the schema used when this DataSet is serialized as XML. It writes the current
    ''' schema into memory and parses it back into an XmlSchema object, so the result always matches
    ''' the live tables and columns, not a fixed file.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        ' Passing Nothing as the encoding leaves the writer on its default encoding. The schema
        ' written includes the column types and the extended properties set in InitClass.
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinds the stream. Without this the reader would start at the end of what was just
        ' written and find no schema.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds this instance from XML that carries a schema and possibly data. The XML is first
    ''' read into a plain DataSet so that the typed table can be put in place before any rows are
    ''' merged in.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the table and settings that InitClass made in the constructor. The typed
        ' table added below is then the only Orders table, and Tables.Add meets no duplicate name.
        Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' When the XML has no Orders table, no typed table is added. InitVars later leaves
        ' tableOrders as Nothing, and the Orders property then returns Nothing.
        If (Not ds.Tables("Orders") Is Nothing) Then
            ' The typed table must be in Tables before Merge runs. Merge matches tables by name
            ' and fills this one. Without it, Merge would add a plain DataTable named Orders, and
            ' the cast in InitVars would then fail.
            Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        ' EnforceConstraints is copied before the merge, so constraint checking while rows are
        ' merged follows the setting found in the XML.
        Me.EnforceConstraints = ds.EnforceConstraints
        ' Passing False for preserveChanges lets incoming values overwrite existing ones.
        ' MissingSchemaAction.Add creates the columns from the XML inside the typed table, which
        ' until now holds only table-level settings copied by its DataTable constructor.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Binds tableOrders and the sixteen column fields to the objects Merge just created. Until
        ' this runs the column fields are unset, so every typed row accessor would pass Nothing as
        ' its column.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. With no explicit base call, VB runs the parameterless DataSet
    ''' constructor, so nothing is restored by the base. The schema and the data are read here by
    ''' hand: schema first, then rows through GetSerializationData.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The schema travels as an XML string stored under the key "XmlSchema".
        ' SerializationInfo.GetValue throws if that key is absent, so the Else branch only covers
        ' a stored value that is Nothing.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read at this point. ds gets tables and columns but no rows.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("Orders") Is Nothing) Then
                ' Same ordering as in ReadXmlSerializable: the typed table goes in first, so the
                ' Merge below creates its columns inside it instead of adding a plain table.
                Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a schema-only DataSet copies column definitions into the typed table; no
            ' rows cross over here.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' With no schema string, the schema is built from code exactly as the public
            ' constructor does.
            Me.InitClass()
        End If
        ' Restores the row data into whichever tables exist now. It must come last because it
        ' needs the columns created by either branch above.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the fixed schema. OrdersDataTable's own constructor runs its InitClass, so the table
    ''' already has all sixteen columns when it is added to Tables.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName becomes the root element name in WriteXml output, and Namespace becomes the
        ' target namespace in WriteXmlSchema output. Changing either changes the shape of the XML
        ' this class writes and expects to read.
        Me.DataSetName = "OrderCompanyDataDateRangeDataSet"
        Me.Namespace = "http://www.tempuri.org/OrderCompanyDataDateRange"
        Me.tableOrders = New OrdersDataTable()
        Me.Tables.Add(Me.tableOrders)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "OrderCompanyDataDateRangeDataAdapter")
        ' No member of these classes reads these entries back; WriteXmlSchema writes them out with
        ' the schema. PropertyCollection.Add throws on a key that is already present, which is
        ' another reason InitClass may run only once.
        Me.ExtendedProperties.Add("DataSetName", "OrderCompanyDataDateRangeDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrderCompanyDataDateRangeDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "OrderCompanyDataDateRange")
        Me.ExtendedProperties.Add("ObjectDescription", "OrderCompanyDataDateRange")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' The base clone copies the structure into a new instance of this type. InitVars then points
    ''' tableOrders and the column fields at the clone's own table and columns, not the original's.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As OrderCompanyDataDateRangeDataSet = CType(MyBase.Clone, OrderCompanyDataDateRangeDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Re-reads the typed references from Tables by name. Call it after anything that replaces the
    ''' Orders table. The null check covers XML or schema that has no Orders table, leaving
    ''' tableOrders as Nothing instead of throwing.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableOrders = CType(MyBase.Tables("Orders"), OrdersDataTable)
        If (Not Me.tableOrders Is Nothing) Then
            ' Also rebinds the sixteen column fields of the table, which every OrdersRow accessor
            ' reads on each call.
            Me.tableOrders.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps the designer from writing the Tables collection, and in the method
    ''' below the Relations collection, into generated code. The structure instead always comes from
    ''' InitClass or from a loaded schema.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Applies the same rule to the Orders property. The designer finds the method by the
    ''' ShouldSerialize naming convention, so it can stay Private.
    ''' </summary>
    Private Function ShouldSerializeOrders() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' One row per order, with the employee and company names and the totals the adapter works out from the order's lines.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Column fields cached so that typed rows avoid name lookups. InitClass creates them;
        ''' InitVars finds them again by name after cloning, XML reading or deserialization. A field
        ''' stays Nothing if its column is missing from Columns.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnEmployeeFirstName As DataColumn
        Private columnEmployeeLastName As DataColumn
        Private columnCompanyName As DataColumn
        Private columnOrderNo As DataColumn
        Private columnOrderedDate As DataColumn
        Private columnOrderCheckoutDate As DataColumn
        Private columnOrderDiscount As DataColumn
        Private columnOrderTotalWeight As DataColumn
        Private columnOrderTotalCost As DataColumn
        Private columnOrderTotalCostWithDiscount As DataColumn
        Private columnOrderPackaged As DataColumn
        Private columnOrderHalfPackaged As DataColumn
        Private columnCompanyTruckRunNo As DataColumn
        Private columnOrderInactive As DataColumn
        Private columnOrderReady As DataColumn

        ''' <summary>
        ''' Creates the table named "Orders", the name that the DataSet's InitVars and both XML
        ''' paths look up. InitClass then adds all columns and the table-level metadata.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Orders")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows from info. InitClass is not run on this
        ''' path, so InitVars must bind the column fields to what was restored.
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
            ' Each of these three settings is copied only when the source table differs from its
            ' own DataSet. Otherwise the new table keeps its default and follows the DataSet it
            ' later joins. table.DataSet is dereferenced, so a table without a DataSet cannot be
            ' passed.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names, so two distinct CultureInfo objects for
            ' the same culture count as equal and nothing is copied.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression have no DataSet-level counterpart and
            ' are always copied. Columns, constraints and rows are not copied here at all.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Rows.Count counts every row in the collection. That includes rows marked Deleted that
        ''' have not yet been accepted, so it can exceed the number of live orders.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column accessor returns a field cached by InitClass or InitVars and is Nothing
        ''' until one of them has run.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return columnOrderID
            End Get
        End Property

        Public ReadOnly Property EmployeeFirstNameColumn() As DataColumn
            Get
                Return columnEmployeeFirstName
            End Get
        End Property

        Public ReadOnly Property EmployeeLastNameColumn() As DataColumn
            Get
                Return columnEmployeeLastName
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

        Public ReadOnly Property OrderCheckoutDateColumn() As DataColumn
            Get
                Return columnOrderCheckoutDate
            End Get
        End Property

        Public ReadOnly Property OrderDiscountColumn() As DataColumn
            Get
                Return columnOrderDiscount
            End Get
        End Property

        Public ReadOnly Property OrderTotalWeightColumn() As DataColumn
            Get
                Return columnOrderTotalWeight
            End Get
        End Property

        Public ReadOnly Property OrderTotalCostColumn() As DataColumn
            Get
                Return columnOrderTotalCost
            End Get
        End Property

        Public ReadOnly Property OrderTotalCostWithDiscountColumn() As DataColumn
            Get
                Return columnOrderTotalCostWithDiscount
            End Get
        End Property

        Public ReadOnly Property OrderPackagedColumn() As DataColumn
            Get
                Return columnOrderPackaged
            End Get
        End Property

        Public ReadOnly Property OrderHalfPackagedColumn() As DataColumn
            Get
                Return columnOrderHalfPackaged
            End Get
        End Property

        Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
            Get
                Return columnCompanyTruckRunNo
            End Get
        End Property

        Public ReadOnly Property OrderInactiveColumn() As DataColumn
            Get
                Return columnOrderInactive
            End Get
        End Property

        Public ReadOnly Property OrderReadyColumn() As DataColumn
            Get
                Return columnOrderReady
            End Get
        End Property

        ''' <summary>
        ''' Rows throws IndexOutOfRangeException when index is outside 0 to Count - 1. The cast
        ''' always succeeds because NewRowFromBuilder is the only place rows are created.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersRow
            Get
                Return CType(Me.Rows(index), OrdersRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base row events. The On... overrides below raise them with the
        ''' row already cast to OrdersRow.
        ''' </summary>
        Public Event OrdersRowChanged As OrdersRowChangeEventHandler
        Public Event OrdersRowChanging As OrdersRowChangeEventHandler
        Public Event OrdersRowDeleted As OrdersRowChangeEventHandler
        Public Event OrdersRowDeleting As OrdersRowChangeEventHandler

        ''' <summary>
        ''' The row must come from this table's NewOrdersRow and must not be in a collection yet.
        ''' Rows.Add rejects a row that belongs to another table or has already been added.
        ''' </summary>
        Public Overloads Sub AddOrdersRow(ByVal row As OrdersRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Enumerates the rows as plain DataRow objects in collection order, deleted rows included.
        ''' A For Each over the table must cast each item to OrdersRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Rebinds the typed column fields to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' DataTable.Clone copies structure only, so the clone has all sixteen columns and no
            ' rows.
            Dim cln As OrdersDataTable = CType(MyBase.Clone, OrdersDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lookups are by column name, so they work however the columns were created. A renamed or
        ''' missing column leaves its field Nothing, and typed row access to that column then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnEmployeeFirstName = MyBase.Columns("EmployeeFirstName")
            Me.columnEmployeeLastName = MyBase.Columns("EmployeeLastName")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
            Me.columnOrderDiscount = MyBase.Columns("OrderDiscount")
            Me.columnOrderTotalWeight = MyBase.Columns("OrderTotalWeight")
            Me.columnOrderTotalCost = MyBase.Columns("OrderTotalCost")
            Me.columnOrderTotalCostWithDiscount = MyBase.Columns("OrderTotalCostWithDiscount")
            Me.columnOrderPackaged = MyBase.Columns("OrderPackaged")
            Me.columnOrderHalfPackaged = MyBase.Columns("OrderHalfPackaged")
            Me.columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
            Me.columnOrderInactive = MyBase.Columns("OrderInactive")
            Me.columnOrderReady = MyBase.Columns("OrderReady")
        End Sub

        ''' <summary>
        ''' A read-only result: no key, and every column may hold DBNull (left joins and nullable
        ''' columns of the query). "AllowDBNulls" records the source column's rule only.
        ''' </summary>
        Public Sub InitClass()
            ' Every column is stored rather than computed (empty expression) and uses
            ' MappingType.Element. Each value is therefore written as a child element of the row
            ' in XML.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            ' With DBNull as default, a row from NewOrdersRow starts with every column DBNull.
            ' Every typed getter throws until its value is set.
            Me.columnOrderID.DefaultValue = Convert.DBNull
            Me.columnOrderID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderID.ExtendedProperties.Add("Description", "Order ID")
            ' OrderID, EmployeeFirstName and EmployeeLastName are the only three columns marked
            ' "false" here. The DataColumn's own AllowDBNull stays at its default of True, so
            ' nothing enforces this.
            Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
            ' The order of Add calls fixes the ItemArray positions: OrderID at 0 through
            ' OrderReady at 15. A second run of InitClass would hit DuplicateNameException here.
            Me.Columns.Add(Me.columnOrderID)
            Me.columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeeFirstName.Caption = "Employee First Name"
            Me.columnEmployeeFirstName.DefaultValue = Convert.DBNull
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Description", "Employee First Name")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeFirstName")
            Me.Columns.Add(Me.columnEmployeeFirstName)
            Me.columnEmployeeLastName = New DataColumn("EmployeeLastName", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeeLastName.Caption = "Employee Last Name"
            Me.columnEmployeeLastName.DefaultValue = Convert.DBNull
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Description", "Employee Last Name")
            Me.columnEmployeeLastName.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeLastName")
            Me.Columns.Add(Me.columnEmployeeLastName)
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
            Me.columnOrderDiscount = New DataColumn("OrderDiscount", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderDiscount.Caption = "Order Discount"
            Me.columnOrderDiscount.DefaultValue = Convert.DBNull
            Me.columnOrderDiscount.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderDiscount.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderDiscount.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnOrderDiscount.ExtendedProperties.Add("Description", "Order Discount")
            Me.columnOrderDiscount.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderDiscount.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderDiscount.ExtendedProperties.Add("Deklarit.InternalName", "OrderDiscount")
            Me.Columns.Add(Me.columnOrderDiscount)
            Me.columnOrderTotalWeight = New DataColumn("OrderTotalWeight", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderTotalWeight.Caption = "Order Total Weight"
            Me.columnOrderTotalWeight.DefaultValue = Convert.DBNull
            Me.columnOrderTotalWeight.ExtendedProperties.Add("IsKey", "false")
            ' OrderTotalWeight, OrderTotalCost and OrderTotalCostWithDiscount are the only columns
            ' with "ReadOnly" and "IsInReader" set to "false"; the other thirteen carry "true" for
            ' both. These are metadata strings only, and DataColumn.ReadOnly is left False on
            ' every column.
            Me.columnOrderTotalWeight.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Description", "Order Total Weight")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("IsInReader", "false")
            Me.columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderTotalWeight")
            Me.Columns.Add(Me.columnOrderTotalWeight)
            Me.columnOrderTotalCost = New DataColumn("OrderTotalCost", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderTotalCost.Caption = "Order Total Cost"
            Me.columnOrderTotalCost.DefaultValue = Convert.DBNull
            Me.columnOrderTotalCost.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderTotalCost.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderTotalCost.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnOrderTotalCost.ExtendedProperties.Add("Description", "Order Total Cost")
            Me.columnOrderTotalCost.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderTotalCost.ExtendedProperties.Add("IsInReader", "false")
            Me.columnOrderTotalCost.ExtendedProperties.Add("Deklarit.InternalName", "OrderTotalCost")
            Me.Columns.Add(Me.columnOrderTotalCost)
            Me.columnOrderTotalCostWithDiscount = New DataColumn("OrderTotalCostWithDiscount", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderTotalCostWithDiscount.Caption = "Order Total Cost With Discount"
            Me.columnOrderTotalCostWithDiscount.DefaultValue = Convert.DBNull
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Description", "Order Total Cost With Discount")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("IsInReader", "false")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Deklarit.InternalName", "OrderTotalCostWithDiscount")
            Me.Columns.Add(Me.columnOrderTotalCostWithDiscount)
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
            Me.columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyTruckRunNo.Caption = "Company Truck Run No"
            Me.columnCompanyTruckRunNo.DefaultValue = Convert.DBNull
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Description", "Company Truck Run No")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTruckRunNo")
            Me.Columns.Add(Me.columnCompanyTruckRunNo)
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
            Me.columnOrderReady = New DataColumn("OrderReady", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderReady.Caption = "Order Ready"
            Me.columnOrderReady.DefaultValue = Convert.DBNull
            Me.columnOrderReady.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderReady.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderReady.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderReady.ExtendedProperties.Add("Description", "Order Ready")
            Me.columnOrderReady.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderReady.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderReady.ExtendedProperties.Add("Deklarit.InternalName", "OrderReady")
            Me.Columns.Add(Me.columnOrderReady)

            ' Table-level metadata. ParentLvl is left empty, and no relation or constraint is
            ' created anywhere in these classes.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "Orders")
            Me.ExtendedProperties.Add("Description", "Orders")
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast always holds. The returned row is
        ''' detached, with every column DBNull, until it is passed to AddOrdersRow.
        ''' </summary>
        Public Function NewOrdersRow() As OrdersRow
            Return CType(Me.NewRow, OrdersRow)
        End Function

        ''' <summary>
        ''' The single place rows are made. Every row in this table is therefore an OrdersRow, which
        ''' the casts in Item, NewOrdersRow and the four event overrides rely on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which type to use when it builds row arrays, such as the result of
        ''' Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersRow)
        End Function

        ''' <summary>
        ''' The base call comes first, so handlers of the plain RowChanged event run before the
        ''' typed one. OrdersRowChangedEvent is the hidden delegate field VB creates for the event.
        ''' The typed event args are built only when a handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.OrdersRowChangedEvent Is Nothing) Then
                RaiseEvent OrdersRowChanged(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern before a change is applied. An exception thrown by a handler here
        ''' propagates to the code making the change and stops it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.OrdersRowChangingEvent Is Nothing) Then
                RaiseEvent OrdersRowChanging(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after a row is deleted. e.Row is the same row object, now in the Deleted state,
        ''' and its current values can no longer be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.OrdersRowDeletedEvent Is Nothing) Then
                RaiseEvent OrdersRowDeleted(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a deletion. As with RowChanging, a handler that throws stops the delete.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.OrdersRowDeletingEvent Is Nothing) Then
                RaiseEvent OrdersRowDeleting(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table entirely instead of marking it Deleted.
        ''' Afterwards the row is neither enumerated nor counted, and it leaves no pending change
        ''' behind.
        ''' </summary>
        Public Sub RemoveOrdersRow(ByVal row As OrdersRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row over OrdersDataTable. A getter on a DBNull column throws StrongTypingException; check
    ''' Is...Null first.
    ''' </summary>
    Public Class OrdersRow
        Inherits DataRow

        ''' <summary>
        ''' Typed table cached once at construction. Every accessor goes through it to reach the
        ''' column fields, so those fields must already be bound when rows are read.
        ''' </summary>
        Private tableOrders As OrdersDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Rows are created only through OrdersDataTable.NewRowFromBuilder, so Me.Table is
            ' always an OrdersDataTable and this cast succeeds.
            Me.tableOrders = CType(Me.Table, OrdersDataTable)
        End Sub

        Public Property OrderID() As Integer
            Get
                Try
                    ' A DBNull value fails the Integer conversion with InvalidCastException. The
                    ' catch turns it into StrongTypingException and keeps the original as the
                    ' inner exception.
                    Return CType(MyBase.Item(Me.tableOrders.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Writes the current value. On a row that is in the table, this raises the table's
                ' RowChanging and RowChanged events and, with them, the typed events.
                MyBase.Item(Me.tableOrders.OrderIDColumn) = Value
            End Set
        End Property

        Public Function IsOrderIDNull() As Boolean
            ' IsNull checks the row's current value. Call it before the getter to avoid the
            ' exception thrown for DBNull.
            Return Me.IsNull(Me.tableOrders.OrderIDColumn)
        End Function

        Public Sub SetOrderIDNull()
            ' The only way to clear the value: the typed setter takes an Integer, so it cannot
            ' receive DBNull.
            MyBase.Item(Me.tableOrders.OrderIDColumn) = Convert.DBNull
        End Sub

        Public Property EmployeeFirstName() As String
            Get
                Try
                    ' DBNull does not convert to String in VB, so this getter throws like the
                    ' others rather than returning Nothing or an empty string.
                    Return CType(MyBase.Item(Me.tableOrders.EmployeeFirstNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrders.EmployeeFirstNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableOrders.EmployeeFirstNameColumn)
        End Function

        Public Sub SetEmployeeFirstNameNull()
            MyBase.Item(Me.tableOrders.EmployeeFirstNameColumn) = Convert.DBNull
        End Sub

        Public Property EmployeeLastName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.EmployeeLastNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrders.EmployeeLastNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeLastNameNull() As Boolean
            Return Me.IsNull(Me.tableOrders.EmployeeLastNameColumn)
        End Function

        Public Sub SetEmployeeLastNameNull()
            MyBase.Item(Me.tableOrders.EmployeeLastNameColumn) = Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    ' CompanyName is one of the columns marked as allowing DBNulls. Callers should
                    ' check IsCompanyNameNull before reading it.
                    Return CType(MyBase.Item(Me.tableOrders.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrders.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            MyBase.Item(Me.tableOrders.CompanyNameColumn) = Convert.DBNull
        End Sub

        Public Property OrderNo() As String
            Get
                Try
                    ' OrderNo is a String and may also be DBNull according to its column metadata,
                    ' so the same check applies before reading.
                    Return CType(MyBase.Item(Me.tableOrders.OrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrders.OrderNoColumn) = Value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            MyBase.Item(Me.tableOrders.OrderNoColumn) = Convert.DBNull
        End Sub

        Public Property OrderedDate() As Date
            Get
                Try
                    ' Both date columns may be DBNull. The getter never returns a placeholder date
                    ' such as Date.MinValue; it throws instead.
                    Return CType(MyBase.Item(Me.tableOrders.OrderedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                MyBase.Item(Me.tableOrders.OrderedDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderedDateColumn)
        End Function

        Public Sub SetOrderedDateNull()
            MyBase.Item(Me.tableOrders.OrderedDateColumn) = Convert.DBNull
        End Sub

        Public Property OrderCheckoutDate() As Date
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.OrderCheckoutDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                MyBase.Item(Me.tableOrders.OrderCheckoutDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderCheckoutDateNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderCheckoutDateColumn)
        End Function

        Public Sub SetOrderCheckoutDateNull()
            MyBase.Item(Me.tableOrders.OrderCheckoutDateColumn) = Convert.DBNull
        End Sub

        Public Property OrderDiscount() As Decimal
            Get
                Try
                    ' OrderDiscount may be DBNull. The getter never substitutes zero, so a missing
                    ' discount and a zero discount stay distinguishable through
                    ' IsOrderDiscountNull.
                    Return CType(MyBase.Item(Me.tableOrders.OrderDiscountColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderDiscount because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrders.OrderDiscountColumn) = Value
            End Set
        End Property

        Public Function IsOrderDiscountNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderDiscountColumn)
        End Function

        Public Sub SetOrderDiscountNull()
            MyBase.Item(Me.tableOrders.OrderDiscountColumn) = Convert.DBNull
        End Sub

        Public Property OrderTotalWeight() As Decimal
            Get
                Try
                    ' The three total columns start as DBNull like every other column. Reading one
                    ' before a value is stored throws.
                    Return CType(MyBase.Item(Me.tableOrders.OrderTotalWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrders.OrderTotalWeightColumn) = Value
            End Set
        End Property

        Public Function IsOrderTotalWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalWeightColumn)
        End Function

        Public Sub SetOrderTotalWeightNull()
            MyBase.Item(Me.tableOrders.OrderTotalWeightColumn) = Convert.DBNull
        End Sub

        Public Property OrderTotalCost() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.OrderTotalCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalCost because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrders.OrderTotalCostColumn) = Value
            End Set
        End Property

        Public Function IsOrderTotalCostNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalCostColumn)
        End Function

        Public Sub SetOrderTotalCostNull()
            MyBase.Item(Me.tableOrders.OrderTotalCostColumn) = Convert.DBNull
        End Sub

        Public Property OrderTotalCostWithDiscount() As Decimal
            Get
                Try
                    ' Reads the stored value as is. The row does not recompute it from
                    ' OrderTotalCost and OrderDiscount, so those three values only agree if
                    ' whatever fills the row keeps them in step.
                    Return CType(MyBase.Item(Me.tableOrders.OrderTotalCostWithDiscountColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalCostWithDiscount because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrders.OrderTotalCostWithDiscountColumn) = Value
            End Set
        End Property

        Public Function IsOrderTotalCostWithDiscountNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalCostWithDiscountColumn)
        End Function

        Public Sub SetOrderTotalCostWithDiscountNull()
            MyBase.Item(Me.tableOrders.OrderTotalCostWithDiscountColumn) = Convert.DBNull
        End Sub

        Public Property OrderPackaged() As Boolean
            Get
                Try
                    ' A DBNull flag throws rather than reading as False. Use IsOrderPackagedNull
                    ' to tell an unknown state from False; the same holds for the other three
                    ' Boolean columns below.
                    Return CType(MyBase.Item(Me.tableOrders.OrderPackagedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderPackaged because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrders.OrderPackagedColumn) = Value
            End Set
        End Property

        Public Function IsOrderPackagedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderPackagedColumn)
        End Function

        Public Sub SetOrderPackagedNull()
            MyBase.Item(Me.tableOrders.OrderPackagedColumn) = Convert.DBNull
        End Sub

        Public Property OrderHalfPackaged() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.OrderHalfPackagedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderHalfPackaged because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrders.OrderHalfPackagedColumn) = Value
            End Set
        End Property

        Public Function IsOrderHalfPackagedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderHalfPackagedColumn)
        End Function

        Public Sub SetOrderHalfPackagedNull()
            MyBase.Item(Me.tableOrders.OrderHalfPackagedColumn) = Convert.DBNull
        End Sub

        Public Property CompanyTruckRunNo() As Integer
            Get
                Try
                    ' CompanyTruckRunNo is an Integer column marked as allowing DBNulls. A row may
                    ' have no run number, so check IsCompanyTruckRunNoNull first.
                    Return CType(MyBase.Item(Me.tableOrders.CompanyTruckRunNoColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrders.CompanyTruckRunNoColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTruckRunNoNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CompanyTruckRunNoColumn)
        End Function

        Public Sub SetCompanyTruckRunNoNull()
            MyBase.Item(Me.tableOrders.CompanyTruckRunNoColumn) = Convert.DBNull
        End Sub

        Public Property OrderInactive() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.OrderInactiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrders.OrderInactiveColumn) = Value
            End Set
        End Property

        Public Function IsOrderInactiveNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderInactiveColumn)
        End Function

        Public Sub SetOrderInactiveNull()
            MyBase.Item(Me.tableOrders.OrderInactiveColumn) = Convert.DBNull
        End Sub

        Public Property OrderReady() As Boolean
            Get
                Try
                    ' The last typed accessor. The same DBNull rule as OrderPackaged applies.
                    Return CType(MyBase.Item(Me.tableOrders.OrderReadyColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderReady because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrders.OrderReadyColumn) = Value
            End Set
        End Property

        Public Function IsOrderReadyNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderReadyColumn)
        End Function

        Public Sub SetOrderReadyNull()
            MyBase.Item(Me.tableOrders.OrderReadyColumn) = Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class OrdersRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Holds the references passed in. Row is the live row in the table, not a copy, so edits
        ''' made through it change the table.
        ''' </summary>
        Private eventRow As OrdersRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Built by the table's On... overrides from the base event's row and action. Action tells
        ''' handlers which kind of change (Add, Change, Delete and so on) raised the event.
        ''' </summary>
        Public Sub New(ByVal row As OrdersRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As OrdersRow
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
    ''' Signature of the four typed events. The table raises them with itself as sender.
    ''' </summary>
    Public Delegate Sub OrdersRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersRowChangeEvent)

End Class
