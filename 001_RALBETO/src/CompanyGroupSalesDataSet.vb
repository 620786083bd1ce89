Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the OrdersDetails rows of the group sales report that
''' CompanyGroupSalesDataAdapter reads: order lines of a group's companies in a checkout
''' date range, with each line's total price and cost. Read only.
''' </summary>
<Serializable()> _
Public Class CompanyGroupSalesDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the typed table that the OrdersDetails property returns. InitClass sets
    ''' it for a new set, and InitVars looks it up again by name after ReadFrom or Clone. The lookup
    ''' leaves Nothing when the set holds no OrdersDetails table.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Content visibility makes the designer serialize what the table holds rather than the
    ''' reference itself. The getter only returns the cached field, so it is Nothing when the set
    ''' was filled from XML or from a stored schema that had no OrdersDetails table.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            Return tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' Default construction builds the full 32-column schema with no rows. The set is then ready
    ''' for an adapter fill or for rows added through AddOrdersDetailsRow.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Produces this set's schema as an XmlSchema object by writing it out as XML and parsing it
    ''' back through one memory stream.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        ' With Nothing as the encoding, XmlTextWriter writes UTF-8, which the XmlTextReader below
        ' detects from the bytes.
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewound so the schema reader starts at the first byte written.
        stream.Position = 0
        ' With a Nothing validation handler, XmlSchema.Read throws an XmlSchemaException on a
        ' schema error instead of reporting it to a callback.
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Called when the whole set is read back from XML. The XML goes first into an untyped DataSet,
    ''' so that ReadFrom can rebuild the typed table from whatever shape the XML has.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the current table, so the incoming XML replaces the contents.
        Reset()
        ' A fresh untyped set, so only the XML's own schema, or the schema inferred from its
        ' elements, decides which tables and columns arrive.
        Dim ds As DataSet = New DataSet
        ' ReadXml brings the schema and the rows together, so ds carries both the columns and the
        ' data into ReadFrom.
        ds.ReadXml(reader)
        ReadFrom(ds)
    End Sub

    ''' <summary>
    ''' Constructor used by binary or SOAP deserialization. The stored XmlSchema string decides how
    ''' the table is built before the rows are restored.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' SerializationInfo.GetValue throws when the key is absent, so the serialized data must
        ' hold an XmlSchema entry, even if its value is Nothing.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With a stored schema the typed table is rebuilt from it; otherwise the default one is built.
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here, giving an empty typed table; the rows come in
            ' afterwards through GetSerializationData.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ReadFrom(ds)
        Else
            Me.InitClass()
        End If
        ' Runs last so the rows load into a table whose schema already exists.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' The typed table is added empty before the Merge, so the merged rows land in it; InitVars
    ''' then binds the typed fields to the merged columns.
    ''' </summary>
    Private Sub ReadFrom(ByVal ds As DataSet)
        ' Only an OrdersDetails table in the source yields a typed table here. Any other table in
        ' ds is added by the Merge below as a plain DataTable. Without an OrdersDetails table, the
        ' tableOrdersDetails field ends up Nothing after InitVars.
        If (Not ds.Tables("OrdersDetails") Is Nothing) Then
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If
        ' Set-level settings are copied before the Merge, so that tables following the set's
        ' defaults get the source's name, namespace, locale and case rules.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        ' EnforceConstraints comes from the source as well, so constraint checking here matches
        ' the source's setting while the rows are merged in.
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False, incoming values replace current ones for matching rows.
        ' MissingSchemaAction.Add creates every column the typed table lacks, which is all of
        ' them, because its table-copying constructor adds none.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' InitVars must follow the Merge, because only now do the columns exist for the typed
        ' fields to bind to. Called before it, every column field would be Nothing.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Builds the default schema from scratch: the set's name and namespace, one typed
    ''' OrdersDetails table with all its columns, and descriptive extended properties. It runs from
    ''' the default constructor and from deserialization without a stored schema.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName and Namespace become the root element name and the XML namespace when the
        ' set is written with WriteXml or WriteXmlSchema.
        Me.DataSetName = "CompanyGroupSalesDataSet"
        Me.Namespace = "http://www.tempuri.org/CompanyGroupSales"
        Me.tableOrdersDetails = New OrdersDetailsDataTable()
        ' Adding the table here makes this set its DataSet, so the set's Locale and CaseSensitive
        ' apply to it unless the table overrides them.
        Me.Tables.Add(Me.tableOrdersDetails)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "CompanyGroupSalesDataAdapter")
        ' ExtendedProperties.Add throws ArgumentException for a key that is already present, so
        ' InitClass must not run twice on one instance. These pairs are metadata only; nothing in
        ' this set reads them back.
        Me.ExtendedProperties.Add("DataSetName", "CompanyGroupSalesDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICompanyGroupSalesDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "CompanyGroupSales")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "OrdersDetails")
    End Sub

    ''' <summary>
    ''' InitVars points the clone's typed fields at its own table, not at this instance's.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        ' Base Clone copies the schema but not the rows, and returns an instance of this same
        ' class, which is why the cast holds.
        Dim cln As CompanyGroupSalesDataSet = CType(MyBase.Clone, CompanyGroupSalesDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Rebinds the set's table field, then the table's column fields, by name. This is needed
    ''' whenever the Tables collection was filled by something other than InitClass, such as
    ''' ReadFrom or Clone.
    ''' </summary>
    Friend Sub InitVars()
        ' Nothing when the set holds no OrdersDetails table.
        Me.tableOrdersDetails = CType(MyBase.Tables("OrdersDetails"), OrdersDetailsDataTable)
        ' The table-level InitVars is skipped when the lookup found nothing, so a missing table
        ' leaves the field Nothing instead of raising NullReferenceException.
        If (Not Me.tableOrdersDetails Is Nothing) Then
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps design-time code serialization from writing out the Tables collection,
    ''' because the constructor builds the table itself.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returning False does the same for Relations, which stays empty in this set since InitClass
    ''' defines no relations.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Design-time serialization finds this method through the ShouldSerialize naming pattern for
    ''' the OrdersDetails property, even though it is Private. Returning False stops the designer
    ''' from persisting the table.
    ''' </summary>
    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed OrdersDetails report table. The two totals are always set by the adapter; the
    ''' other columns take DBNull for a null field.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Cached references to this table's columns, read by the Column properties and, through
        ''' them, by every typed row accessor. InitClass fills them as it creates the columns;
        ''' InitVars fills them by name when the columns came from elsewhere.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnEmployeeFirstName As DataColumn
        Private columnEmployeeLastName As DataColumn
        Private columnGroupID As DataColumn
        Private columnGroupName As DataColumn
        Private columnCompanyName As DataColumn
        Private columnCompanyTel As DataColumn
        Private columnCompanyTruckRunNo As DataColumn
        Private columnCompanyRebate As DataColumn
        Private columnCompanyDiscount As DataColumn
        Private columnOrderNo As DataColumn
        Private columnFreightCompanyDescription As DataColumn
        Private columnOrderAccountID As DataColumn
        Private columnOrderedDate As DataColumn
        Private columnOrderDiscount As DataColumn
        Private columnOrderCheckoutDate As DataColumn
        Private columnOrderPackaged As DataColumn
        Private columnOrderHalfPackaged As DataColumn
        Private columnOrdersLocationDescription As DataColumn
        Private columnOrderInactive As DataColumn
        Private columnOrderReady As DataColumn
        Private columnOrderExported As DataColumn
        Private columnProductID As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnSpecieDescription As DataColumn
        Private columnOrderItemWeightBased As DataColumn
        Private columnItemUnitPrice As DataColumn
        Private columnOrderItemWeight As DataColumn
        Private columnOrderItemQuantity As DataColumn
        Private columnItemTotalPrice As DataColumn
        Private columnItemtotalCost As DataColumn

        ''' <summary>
        ''' Friend, so only code in this assembly can create the table directly. The name
        ''' OrdersDetails is the one ReadFrom and the set's InitVars look for.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns and rows from the serialized data, and
        ''' InitVars then binds the column fields to them. InitClass is not called, so no column is
        ''' added twice.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge. The
        ''' table must belong to a DataSet, whose settings are compared.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' The new table takes the source table's name; from ReadFrom that name is always
            ' OrdersDetails.
            MyBase.New(table.TableName)
            ' Case sensitivity, locale and namespace are copied only where the source table
            ' overrides its set. Copying a value equal to the set's would fix it on this table and
            ' stop it following a later change to the set.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name. A table in fr-FR inside a set in en-US differs
            ' and is copied, while two separate CultureInfo objects both named en-US count as
            ' equal.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied without comparing them
            ' against the set.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Count equals Rows.Count, which still includes rows marked Deleted until AcceptChanges
        ''' removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each Column property returns its cached field. The field is Nothing when InitVars ran on
        ''' a schema lacking that column name, and the row accessors that pass it on then fail.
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

        Public ReadOnly Property GroupIDColumn() As DataColumn
            Get
                Return columnGroupID
            End Get
        End Property

        Public ReadOnly Property GroupNameColumn() As DataColumn
            Get
                Return columnGroupName
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyTelColumn() As DataColumn
            Get
                Return columnCompanyTel
            End Get
        End Property

        Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
            Get
                Return columnCompanyTruckRunNo
            End Get
        End Property

        Public ReadOnly Property CompanyRebateColumn() As DataColumn
            Get
                Return columnCompanyRebate
            End Get
        End Property

        Public ReadOnly Property CompanyDiscountColumn() As DataColumn
            Get
                Return columnCompanyDiscount
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn() As DataColumn
            Get
                Return columnOrderNo
            End Get
        End Property

        Public ReadOnly Property FreightCompanyDescriptionColumn() As DataColumn
            Get
                Return columnFreightCompanyDescription
            End Get
        End Property

        Public ReadOnly Property OrderAccountIDColumn() As DataColumn
            Get
                Return columnOrderAccountID
            End Get
        End Property

        Public ReadOnly Property OrderedDateColumn() As DataColumn
            Get
                Return columnOrderedDate
            End Get
        End Property

        Public ReadOnly Property OrderDiscountColumn() As DataColumn
            Get
                Return columnOrderDiscount
            End Get
        End Property

        Public ReadOnly Property OrderCheckoutDateColumn() As DataColumn
            Get
                Return columnOrderCheckoutDate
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

        Public ReadOnly Property OrdersLocationDescriptionColumn() As DataColumn
            Get
                Return columnOrdersLocationDescription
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

        Public ReadOnly Property OrderExportedColumn() As DataColumn
            Get
                Return columnOrderExported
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

        Public ReadOnly Property SpecieDescriptionColumn() As DataColumn
            Get
                Return columnSpecieDescription
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightBasedColumn() As DataColumn
            Get
                Return columnOrderItemWeightBased
            End Get
        End Property

        Public ReadOnly Property ItemUnitPriceColumn() As DataColumn
            Get
                Return columnItemUnitPrice
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightColumn() As DataColumn
            Get
                Return columnOrderItemWeight
            End Get
        End Property

        Public ReadOnly Property OrderItemQuantityColumn() As DataColumn
            Get
                Return columnOrderItemQuantity
            End Get
        End Property

        Public ReadOnly Property ItemTotalPriceColumn() As DataColumn
            Get
                Return columnItemTotalPrice
            End Get
        End Property

        Public ReadOnly Property ItemtotalCostColumn() As DataColumn
            Get
                Return columnItemtotalCost
            End Get
        End Property

        ''' <summary>
        ''' The default indexer, so table(i) gives a typed row. The cast holds because
        ''' NewRowFromBuilder makes every row of this table an OrdersDetailsRow. An index outside 0
        ''' to Count - 1 throws IndexOutOfRangeException.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base row events, raised from the On overrides below with the
        ''' row already cast to OrdersDetailsRow.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        ''' <summary>
        ''' The row must come from this table's NewRow or NewOrdersDetailsRow and must not be added
        ''' yet. Rows.Add throws ArgumentException for a row that belongs to another table or is
        ''' already in this one.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and adds a row in one call, taking the columns in declaration order. The
        ''' value-type parameters cannot carry DBNull, so to leave such a column null, call its
        ''' SetXNull on the returned row.
        ''' </summary>
        Public Overloads Function AddOrdersDetailsRow(ByVal orderID As Integer, ByVal employeeFirstName As String, ByVal employeeLastName As String, ByVal groupID As Integer, ByVal groupName As String, ByVal companyName As String, ByVal companyTel As String, ByVal companyTruckRunNo As Integer, ByVal companyRebate As Decimal, ByVal companyDiscount As Decimal, ByVal orderNo As String, ByVal freightCompanyDescription As String, ByVal orderAccountID As String, ByVal orderedDate As DateTime, ByVal orderDiscount As Decimal, ByVal orderCheckoutDate As DateTime, ByVal orderPackaged As Boolean, ByVal orderHalfPackaged As Boolean, ByVal ordersLocationDescription As String, ByVal orderInactive As Boolean, ByVal orderReady As Boolean, ByVal orderExported As Boolean, ByVal productID As Integer, ByVal productPLUCode As String, ByVal productDescription As String, ByVal specieDescription As String, ByVal orderItemWeightBased As Boolean, ByVal itemUnitPrice As Decimal, ByVal orderItemWeight As Decimal, ByVal orderItemQuantity As Decimal, ByVal itemTotalPrice As Decimal, ByVal itemtotalCost As Decimal) As OrdersDetailsRow
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
            ' Values are assigned by column name. A string longer than its column's MaxLength
            ' throws ArgumentException here, before the row is added; for example, a 25-character
            ' orderNo is rejected against the limit of 24.
            rowOrdersDetailsRow("OrderID") = orderID
            rowOrdersDetailsRow("EmployeeFirstName") = employeeFirstName
            rowOrdersDetailsRow("EmployeeLastName") = employeeLastName
            rowOrdersDetailsRow("GroupID") = groupID
            rowOrdersDetailsRow("GroupName") = groupName
            rowOrdersDetailsRow("CompanyName") = companyName
            rowOrdersDetailsRow("CompanyTel") = companyTel
            rowOrdersDetailsRow("CompanyTruckRunNo") = companyTruckRunNo
            rowOrdersDetailsRow("CompanyRebate") = companyRebate
            rowOrdersDetailsRow("CompanyDiscount") = companyDiscount
            rowOrdersDetailsRow("OrderNo") = orderNo
            rowOrdersDetailsRow("FreightCompanyDescription") = freightCompanyDescription
            rowOrdersDetailsRow("OrderAccountID") = orderAccountID
            ' Both dates are passed as DateTime, so this overload always stores a date in
            ' OrderedDate and OrderCheckoutDate.
            rowOrdersDetailsRow("OrderedDate") = orderedDate
            rowOrdersDetailsRow("OrderDiscount") = orderDiscount
            rowOrdersDetailsRow("OrderCheckoutDate") = orderCheckoutDate
            rowOrdersDetailsRow("OrderPackaged") = orderPackaged
            rowOrdersDetailsRow("OrderHalfPackaged") = orderHalfPackaged
            rowOrdersDetailsRow("OrdersLocationDescription") = ordersLocationDescription
            rowOrdersDetailsRow("OrderInactive") = orderInactive
            rowOrdersDetailsRow("OrderReady") = orderReady
            rowOrdersDetailsRow("OrderExported") = orderExported
            rowOrdersDetailsRow("ProductID") = productID
            rowOrdersDetailsRow("ProductPLUCode") = productPLUCode
            rowOrdersDetailsRow("ProductDescription") = productDescription
            rowOrdersDetailsRow("SpecieDescription") = specieDescription
            rowOrdersDetailsRow("OrderItemWeightBased") = orderItemWeightBased
            rowOrdersDetailsRow("ItemUnitPrice") = itemUnitPrice
            rowOrdersDetailsRow("OrderItemWeight") = orderItemWeight
            rowOrdersDetailsRow("OrderItemQuantity") = orderItemQuantity
            rowOrdersDetailsRow("ItemTotalPrice") = itemTotalPrice
            rowOrdersDetailsRow("ItemtotalCost") = itemtotalCost
            ' Adding fires RowChanging and RowChanged with DataRowAction.Add, so the typed
            ' Changing and Changed events see the row with all 32 values already set.
            Me.Rows.Add(rowOrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' Lets For Each run over the table directly. The items are DataRow references to typed
        ''' rows, so a loop variable declared as OrdersDetailsRow converts without error.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The clone gets the schema and no rows. InitVars then binds its column fields by name to
        ''' the columns the clone holds after copying.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base class uses this when it needs a new instance of this table, for example in
        ''' Clone, so the copy is typed and the cast in Clone holds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New OrdersDetailsDataTable()
        End Function

        ''' <summary>
        ''' A name not present leaves its field Nothing rather than throwing. A partial schema
        ''' therefore fails only later, at the accessor that needs the missing column.
        ''' </summary>
        Friend Sub InitVars()
            ' Columns are found by name; these strings must match those in InitClass.
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnEmployeeFirstName = MyBase.Columns("EmployeeFirstName")
            Me.columnEmployeeLastName = MyBase.Columns("EmployeeLastName")
            Me.columnGroupID = MyBase.Columns("GroupID")
            Me.columnGroupName = MyBase.Columns("GroupName")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyTel = MyBase.Columns("CompanyTel")
            Me.columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
            Me.columnCompanyRebate = MyBase.Columns("CompanyRebate")
            Me.columnCompanyDiscount = MyBase.Columns("CompanyDiscount")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnFreightCompanyDescription = MyBase.Columns("FreightCompanyDescription")
            Me.columnOrderAccountID = MyBase.Columns("OrderAccountID")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnOrderDiscount = MyBase.Columns("OrderDiscount")
            Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
            Me.columnOrderPackaged = MyBase.Columns("OrderPackaged")
            Me.columnOrderHalfPackaged = MyBase.Columns("OrderHalfPackaged")
            Me.columnOrdersLocationDescription = MyBase.Columns("OrdersLocationDescription")
            Me.columnOrderInactive = MyBase.Columns("OrderInactive")
            Me.columnOrderReady = MyBase.Columns("OrderReady")
            Me.columnOrderExported = MyBase.Columns("OrderExported")
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnSpecieDescription = MyBase.Columns("SpecieDescription")
            Me.columnOrderItemWeightBased = MyBase.Columns("OrderItemWeightBased")
            Me.columnItemUnitPrice = MyBase.Columns("ItemUnitPrice")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
            Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
            Me.columnItemTotalPrice = MyBase.Columns("ItemTotalPrice")
            Me.columnItemtotalCost = MyBase.Columns("ItemtotalCost")
        End Sub

        ''' <summary>
        ''' Creates and adds the 32 columns in the same order as the AddOrdersDetailsRow parameters.
        ''' Column names must be unique, so a second call on the same table throws
        ''' DuplicateNameException at the first Columns.Add.
        ''' </summary>
        Public Sub InitClass()
            ' An empty expression makes a stored column rather than a computed one, and
            ' MappingType.Element writes each value as a child element in XML output. The DBNull
            ' default means a new row starts with every column null.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", MappingType.Element)
            ' Caption is the header text that bound grids show. Lookups ignore it and use the
            ' column name.
            Me.columnOrderID.Caption = "Order ID"
            Me.columnOrderID.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderID)
            Me.columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeeFirstName.Caption = "Employee First Name"
            ' MaxLength is checked on assignment: a first name of 50 characters fits, while one of
            ' 51 throws ArgumentException.
            Me.columnEmployeeFirstName.MaxLength = 50
            Me.columnEmployeeFirstName.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnEmployeeFirstName)
            Me.columnEmployeeLastName = New DataColumn("EmployeeLastName", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeeLastName.Caption = "Employee Last Name"
            Me.columnEmployeeLastName.MaxLength = 50
            Me.columnEmployeeLastName.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnEmployeeLastName)
            Me.columnGroupID = New DataColumn("GroupID", GetType(System.Int32), "", MappingType.Element)
            Me.columnGroupID.Caption = "Group ID"
            Me.columnGroupID.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnGroupID)
            Me.columnGroupName = New DataColumn("GroupName", GetType(System.String), "", MappingType.Element)
            Me.columnGroupName.Caption = "Group Name"
            ' Group names may be twice the usual length, up to 100 characters.
            Me.columnGroupName.MaxLength = 100
            Me.columnGroupName.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnGroupName)
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyName)
            Me.columnCompanyTel = New DataColumn("CompanyTel", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyTel.Caption = "Company Tel"
            Me.columnCompanyTel.MaxLength = 50
            Me.columnCompanyTel.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyTel)
            Me.columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyTruckRunNo.Caption = "Truck Run No"
            Me.columnCompanyTruckRunNo.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyTruckRunNo)
            ' Decimal columns keep the exact values they are given. No scale or rounding is
            ' applied by the table.
            Me.columnCompanyRebate = New DataColumn("CompanyRebate", GetType(System.Decimal), "", MappingType.Element)
            Me.columnCompanyRebate.Caption = "Rebate"
            Me.columnCompanyRebate.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyRebate)
            Me.columnCompanyDiscount = New DataColumn("CompanyDiscount", GetType(System.Decimal), "", MappingType.Element)
            Me.columnCompanyDiscount.Caption = "Discount"
            Me.columnCompanyDiscount.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyDiscount)
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
            ' Order numbers are capped at 24 characters, so a 25-character value fails on
            ' assignment.
            Me.columnOrderNo.MaxLength = 24
            Me.columnOrderNo.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderNo)
            Me.columnFreightCompanyDescription = New DataColumn("FreightCompanyDescription", GetType(System.String), "", MappingType.Element)
            Me.columnFreightCompanyDescription.Caption = "Freight Company"
            Me.columnFreightCompanyDescription.MaxLength = 50
            Me.columnFreightCompanyDescription.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnFreightCompanyDescription)
            Me.columnOrderAccountID = New DataColumn("OrderAccountID", GetType(System.String), "", MappingType.Element)
            Me.columnOrderAccountID.Caption = "Account ID"
            Me.columnOrderAccountID.MaxLength = 50
            Me.columnOrderAccountID.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderAccountID)
            ' No DateTimeMode is set, so the column uses the DataColumn default of
            ' UnspecifiedLocal when written to XML or serialized.
            Me.columnOrderedDate = New DataColumn("OrderedDate", GetType(System.DateTime), "", MappingType.Element)
            Me.columnOrderedDate.Caption = "Ordered Date"
            Me.columnOrderedDate.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderedDate)
            Me.columnOrderDiscount = New DataColumn("OrderDiscount", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderDiscount.Caption = "Order Discount"
            Me.columnOrderDiscount.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderDiscount)
            Me.columnOrderCheckoutDate = New DataColumn("OrderCheckoutDate", GetType(System.DateTime), "", MappingType.Element)
            Me.columnOrderCheckoutDate.Caption = "Checkout Date"
            Me.columnOrderCheckoutDate.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderCheckoutDate)
            ' Boolean columns can hold True, False or DBNull. DBNull is a third state that the
            ' typed getter does not turn into False.
            Me.columnOrderPackaged = New DataColumn("OrderPackaged", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderPackaged.Caption = "Packaged"
            Me.columnOrderPackaged.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderPackaged)
            Me.columnOrderHalfPackaged = New DataColumn("OrderHalfPackaged", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderHalfPackaged.Caption = "Half Packaged"
            Me.columnOrderHalfPackaged.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderHalfPackaged)
            Me.columnOrdersLocationDescription = New DataColumn("OrdersLocationDescription", GetType(System.String), "", MappingType.Element)
            Me.columnOrdersLocationDescription.Caption = "Location"
            Me.columnOrdersLocationDescription.MaxLength = 50
            Me.columnOrdersLocationDescription.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrdersLocationDescription)
            Me.columnOrderInactive = New DataColumn("OrderInactive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderInactive.Caption = "Inactive"
            Me.columnOrderInactive.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderInactive)
            Me.columnOrderReady = New DataColumn("OrderReady", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderReady.Caption = "Ready"
            Me.columnOrderReady.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderReady)
            Me.columnOrderExported = New DataColumn("OrderExported", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderExported.Caption = "Exported"
            Me.columnOrderExported.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderExported)
            Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", MappingType.Element)
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnProductID)
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", MappingType.Element)
            Me.columnProductPLUCode.Caption = "PLU Code"
            ' PLU codes are limited to 16 characters.
            Me.columnProductPLUCode.MaxLength = 16
            Me.columnProductPLUCode.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnProductPLUCode)
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", MappingType.Element)
            Me.columnProductDescription.Caption = "Product"
            ' Product descriptions allow up to 500 characters, the longest limit in this table.
            Me.columnProductDescription.MaxLength = 500
            Me.columnProductDescription.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnProductDescription)
            Me.columnSpecieDescription = New DataColumn("SpecieDescription", GetType(System.String), "", MappingType.Element)
            Me.columnSpecieDescription.Caption = "Specie"
            Me.columnSpecieDescription.MaxLength = 50
            Me.columnSpecieDescription.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnSpecieDescription)
            Me.columnOrderItemWeightBased = New DataColumn("OrderItemWeightBased", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderItemWeightBased.Caption = "Weight Based"
            Me.columnOrderItemWeightBased.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderItemWeightBased)
            Me.columnItemUnitPrice = New DataColumn("ItemUnitPrice", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemUnitPrice.Caption = "Unit Price"
            Me.columnItemUnitPrice.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnItemUnitPrice)
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderItemWeight.Caption = "Weight"
            Me.columnOrderItemWeight.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderItemWeight)
            Me.columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderItemQuantity.Caption = "Quantity"
            Me.columnOrderItemQuantity.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderItemQuantity)
            ' The totals are stored columns, not expressions over ItemUnitPrice, OrderItemWeight
            ' or OrderItemQuantity. Changing those on a row does not change ItemTotalPrice or
            ' ItemtotalCost.
            Me.columnItemTotalPrice = New DataColumn("ItemTotalPrice", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemTotalPrice.Caption = "Total Price"
            Me.columnItemTotalPrice.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnItemTotalPrice)
            Me.columnItemtotalCost = New DataColumn("ItemtotalCost", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemtotalCost.Caption = "Total Cost"
            Me.columnItemtotalCost.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnItemtotalCost)
        End Sub

        ''' <summary>
        ''' Returns a detached row with every column DBNull. The row joins the table only through
        ''' AddOrdersDetailsRow and raises no row events before that.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Return CType(Me.NewRow, OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The base class calls this to create each row. Returning the typed row here is what makes
        ''' every row of this table an OrdersDetailsRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type this table creates, matching NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function

        ' The base handler runs first; each typed event is raised only when it has subscribers.
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base call comes first, so handlers of the untyped RowChanged event run before
            ' those of the typed event.
            MyBase.OnRowChanged(e)
            ' OrdersDetailsRowChangedEvent is the backing field Visual Basic creates for the
            ' event, and it is Nothing while no handler is attached.
            If (Not Me.OrdersDetailsRowChangedEvent Is Nothing) Then
                ' The cast of e.Row cannot fail, since every row here is typed. Each raise wraps
                ' the row and the action in a new event-args object.
                RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Changing handlers run before the change is committed, and an exception thrown from
            ' one of them stops the change.
            MyBase.OnRowChanging(e)
            If (Not Me.OrdersDetailsRowChangingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            ' Deleted fires after the row is marked deleted or detached. Reading its current
            ' values through the typed getters in these handlers throws.
            MyBase.OnRowDeleted(e)
            If (Not Me.OrdersDetailsRowDeletedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Deleting fires before the row is marked, so handlers can still read its values here.
            MyBase.OnRowDeleting(e)
            If (Not Me.OrdersDetailsRowDeletingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once instead of leaving it marked Deleted,
        ''' so no pending delete remains. The Deleting and Deleted events are still raised.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub
    End Class


    ''' <summary>
    ''' Typed row; a getter throws StrongTypingException on DBNull, so check IsXNull first.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cached once at construction. Every accessor reaches its column through
        ''' this table's Column properties.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        ''' <summary>
        ''' NewRowFromBuilder supplies the builder, so Me.Table is an OrdersDetailsDataTable and the
        ''' cast holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        Public Property OrderID() As Integer
            Get
                Try
                    ' CType unboxes the stored Int32. DBNull cannot be unboxed and raises
                    ' InvalidCastException, which is rethrown with a message naming the column.
                    ' The getter never returns 0 in place of null.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Outside BeginEdit, assigning fires RowChanging and RowChanged with action Change
                ' for a row in the table. It also replaces any DBNull, so IsOrderIDNull then
                ' returns False.
                MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' IsNull takes the cached column object. If InitVars found no OrderID column, that object
        ''' is Nothing and the call fails.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is DBNull.Value. After this call the getter throws until a value is
        ''' assigned again.
        ''' </summary>
        Public Sub SetOrderIDNull()
            MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Convert.DBNull
        End Sub

        Public Property EmployeeFirstName() As String
            Get
                Try
                    ' CType from DBNull to String also raises InvalidCastException, so String
                    ' columns fail on null just like value-type columns instead of returning
                    ' Nothing.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.EmployeeFirstNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Strings over 50 characters are refused by the column's MaxLength with
                ' ArgumentException.
                MyBase.Item(Me.tableOrdersDetails.EmployeeFirstNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.EmployeeFirstNameColumn)
        End Function

        Public Sub SetEmployeeFirstNameNull()
            MyBase.Item(Me.tableOrdersDetails.EmployeeFirstNameColumn) = Convert.DBNull
        End Sub

        Public Property EmployeeLastName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.EmployeeLastNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The last name has the same 50-character limit as the first name.
                MyBase.Item(Me.tableOrdersDetails.EmployeeLastNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeLastNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.EmployeeLastNameColumn)
        End Function

        Public Sub SetEmployeeLastNameNull()
            MyBase.Item(Me.tableOrdersDetails.EmployeeLastNameColumn) = Convert.DBNull
        End Sub

        Public Property GroupID() As Integer
            Get
                Try
                    ' GroupID comes back as a plain Integer; a null group has no Integer form and
                    ' reaches the catch.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.GroupIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value GroupID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrdersDetails.GroupIDColumn) = Value
            End Set
        End Property

        Public Function IsGroupIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.GroupIDColumn)
        End Function

        Public Sub SetGroupIDNull()
            MyBase.Item(Me.tableOrdersDetails.GroupIDColumn) = Convert.DBNull
        End Sub

        Public Property GroupName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.GroupNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value GroupName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' GroupName accepts up to 100 characters; a 101-character value throws
                ' ArgumentException.
                MyBase.Item(Me.tableOrdersDetails.GroupNameColumn) = Value
            End Set
        End Property

        Public Function IsGroupNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.GroupNameColumn)
        End Function

        Public Sub SetGroupNameNull()
            MyBase.Item(Me.tableOrdersDetails.GroupNameColumn) = Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The company name is limited to 50 characters.
                MyBase.Item(Me.tableOrdersDetails.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            MyBase.Item(Me.tableOrdersDetails.CompanyNameColumn) = Convert.DBNull
        End Sub

        Public Property CompanyTel() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.CompanyTelColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTel because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' CompanyTel is a text column of up to 50 characters, so spaces, dashes or other
                ' formatting are kept exactly as given.
                MyBase.Item(Me.tableOrdersDetails.CompanyTelColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTelNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTelColumn)
        End Function

        Public Sub SetCompanyTelNull()
            MyBase.Item(Me.tableOrdersDetails.CompanyTelColumn) = Convert.DBNull
        End Sub

        Public Property CompanyTruckRunNo() As Integer
            Get
                Try
                    ' Unlike the text columns beside it, the truck run number is an Int32 column.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.CompanyTruckRunNoColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTruckRunNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTruckRunNoColumn)
        End Function

        Public Sub SetCompanyTruckRunNoNull()
            MyBase.Item(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = Convert.DBNull
        End Sub

        Public Property CompanyRebate() As Decimal
            Get
                Try
                    ' The Decimal column holds only boxed Decimal values, so only DBNull reaches
                    ' the catch.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.CompanyRebateColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyRebate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.CompanyRebateColumn) = Value
            End Set
        End Property

        Public Function IsCompanyRebateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyRebateColumn)
        End Function

        Public Sub SetCompanyRebateNull()
            MyBase.Item(Me.tableOrdersDetails.CompanyRebateColumn) = Convert.DBNull
        End Sub

        Public Property CompanyDiscount() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.CompanyDiscountColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyDiscount because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Setting the company discount has no effect on OrderDiscount or on the stored
                ' totals.
                MyBase.Item(Me.tableOrdersDetails.CompanyDiscountColumn) = Value
            End Set
        End Property

        Public Function IsCompanyDiscountNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyDiscountColumn)
        End Function

        Public Sub SetCompanyDiscountNull()
            MyBase.Item(Me.tableOrdersDetails.CompanyDiscountColumn) = Convert.DBNull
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
                ' Order numbers over 24 characters are refused by MaxLength when assigned.
                MyBase.Item(Me.tableOrdersDetails.OrderNoColumn) = Value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            MyBase.Item(Me.tableOrdersDetails.OrderNoColumn) = Convert.DBNull
        End Sub

        Public Property FreightCompanyDescription() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.FreightCompanyDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value FreightCompanyDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The freight company text is limited to 50 characters.
                MyBase.Item(Me.tableOrdersDetails.FreightCompanyDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsFreightCompanyDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.FreightCompanyDescriptionColumn)
        End Function

        Public Sub SetFreightCompanyDescriptionNull()
            MyBase.Item(Me.tableOrdersDetails.FreightCompanyDescriptionColumn) = Convert.DBNull
        End Sub

        Public Property OrderAccountID() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderAccountIDColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' OrderAccountID is a String column of up to 50 characters, unlike the Integer ID
                ' columns.
                MyBase.Item(Me.tableOrdersDetails.OrderAccountIDColumn) = Value
            End Set
        End Property

        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderAccountIDColumn)
        End Function

        Public Sub SetOrderAccountIDNull()
            MyBase.Item(Me.tableOrdersDetails.OrderAccountIDColumn) = Convert.DBNull
        End Sub

        Public Property OrderedDate() As DateTime
            Get
                Try
                    ' The DateTime is returned exactly as stored, with no conversion in the row.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderedDateColumn), DateTime)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As DateTime)
                MyBase.Item(Me.tableOrdersDetails.OrderedDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
        End Function

        Public Sub SetOrderedDateNull()
            MyBase.Item(Me.tableOrdersDetails.OrderedDateColumn) = Convert.DBNull
        End Sub

        Public Property OrderDiscount() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderDiscountColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderDiscount because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.OrderDiscountColumn) = Value
            End Set
        End Property

        Public Function IsOrderDiscountNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderDiscountColumn)
        End Function

        Public Sub SetOrderDiscountNull()
            MyBase.Item(Me.tableOrdersDetails.OrderDiscountColumn) = Convert.DBNull
        End Sub

        Public Property OrderCheckoutDate() As DateTime
            Get
                Try
                    ' For a null checkout date the getter returns no default date; it throws
                    ' instead.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn), DateTime)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As DateTime)
                MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderCheckoutDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderCheckoutDateColumn)
        End Function

        Public Sub SetOrderCheckoutDateNull()
            MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn) = Convert.DBNull
        End Sub

        Public Property OrderPackaged() As Boolean
            Get
                Try
                    ' For a null flag the getter throws rather than returning False, so use
                    ' IsOrderPackagedNull to tell an unset flag from False.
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

        Public Property OrderHalfPackaged() As Boolean
            Get
                Try
                    ' OrderHalfPackaged is a separate column from OrderPackaged, and nothing here
                    ' keeps the two flags consistent with each other.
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

        Public Property OrdersLocationDescription() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrdersLocationDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrdersLocationDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The location text is limited to 50 characters.
                MyBase.Item(Me.tableOrdersDetails.OrdersLocationDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsOrdersLocationDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrdersLocationDescriptionColumn)
        End Function

        Public Sub SetOrdersLocationDescriptionNull()
            MyBase.Item(Me.tableOrdersDetails.OrdersLocationDescriptionColumn) = Convert.DBNull
        End Sub

        Public Property OrderInactive() As Boolean
            Get
                Try
                    ' Like the other flags, OrderInactive has three states: True, False and
                    ' DBNull.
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

        Public Property OrderReady() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderReadyColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderReady because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                ' Setting OrderReady leaves every other flag on the row unchanged.
                MyBase.Item(Me.tableOrdersDetails.OrderReadyColumn) = Value
            End Set
        End Property

        Public Function IsOrderReadyNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderReadyColumn)
        End Function

        Public Sub SetOrderReadyNull()
            MyBase.Item(Me.tableOrdersDetails.OrderReadyColumn) = Convert.DBNull
        End Sub

        Public Property OrderExported() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderExportedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderExported because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                ' Assigning OrderExported fires the same Changing and Changed events as any other
                ' setter.
                MyBase.Item(Me.tableOrdersDetails.OrderExportedColumn) = Value
            End Set
        End Property

        Public Function IsOrderExportedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderExportedColumn)
        End Function

        Public Sub SetOrderExportedNull()
            MyBase.Item(Me.tableOrdersDetails.OrderExportedColumn) = Convert.DBNull
        End Sub

        Public Property ProductID() As Integer
            Get
                Try
                    ' ProductID comes back as a plain Integer; a null product ID throws rather
                    ' than returning 0.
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
                ' A PLU code longer than 16 characters throws ArgumentException when it is set.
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
                ' Product descriptions may run up to 500 characters.
                MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn) = Convert.DBNull
        End Sub

        Public Property SpecieDescription() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.SpecieDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SpecieDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The specie text is limited to 50 characters.
                MyBase.Item(Me.tableOrdersDetails.SpecieDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsSpecieDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.SpecieDescriptionColumn)
        End Function

        Public Sub SetSpecieDescriptionNull()
            MyBase.Item(Me.tableOrdersDetails.SpecieDescriptionColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemWeightBased() As Boolean
            Get
                Try
                    ' OrderItemWeightBased is a three-state flag like the others; no column's
                    ' value is derived from it within this class.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemWeightBasedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrdersDetails.OrderItemWeightBasedColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightBasedColumn)
        End Function

        Public Sub SetOrderItemWeightBasedNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemWeightBasedColumn) = Convert.DBNull
        End Sub

        Public Property ItemUnitPrice() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemUnitPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Setting the unit price does not recompute ItemTotalPrice or ItemtotalCost.
                MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn) = Value
            End Set
        End Property

        Public Function IsItemUnitPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemUnitPriceColumn)
        End Function

        Public Sub SetItemUnitPriceNull()
            MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemWeight() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' OrderItemWeight and OrderItemQuantity are both Decimal columns, so fractional
                ' values are stored without rounding.
                MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
        End Function

        Public Sub SetOrderItemWeightNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemQuantity() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemQuantityColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.OrderItemQuantityColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemQuantityColumn)
        End Function

        Public Sub SetOrderItemQuantityNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemQuantityColumn) = Convert.DBNull
        End Sub

        Public Property ItemTotalPrice() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemTotalPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemTotalPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Setting the total leaves ItemUnitPrice, OrderItemWeight and OrderItemQuantity
                ' untouched, and keeping them consistent with it is up to the caller.
                MyBase.Item(Me.tableOrdersDetails.ItemTotalPriceColumn) = Value
            End Set
        End Property

        Public Function IsItemTotalPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemTotalPriceColumn)
        End Function

        Public Sub SetItemTotalPriceNull()
            MyBase.Item(Me.tableOrdersDetails.ItemTotalPriceColumn) = Convert.DBNull
        End Sub

        Public Property ItemtotalCost() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemtotalCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemtotalCost because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' ItemtotalCost is set independently of ItemTotalPrice, and no check ties the two
                ' together.
                MyBase.Item(Me.tableOrdersDetails.ItemtotalCostColumn) = Value
            End Set
        End Property

        Public Function IsItemtotalCostNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemtotalCostColumn)
        End Function

        Public Sub SetItemtotalCostNull()
            MyBase.Item(Me.tableOrdersDetails.ItemtotalCostColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class OrdersDetailsRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Both fields are set once in the constructor and exposed read-only, so handlers see the
        ''' row and action of the one change that raised the event.
        ''' </summary>
        Private eventRow As OrdersDetailsRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' The table's On overrides build one of these for each raise of a typed event.
        ''' </summary>
        Public Sub New(ByVal row As OrdersDetailsRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As OrdersDetailsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells which change happened: for example Add from AddOrdersDetailsRow, Change from a
        ''' setter, or Delete from RemoveOrdersDetailsRow.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The signature shared by the four typed row events; sender is the OrdersDetailsDataTable that
    ''' raised the event.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

End Class
