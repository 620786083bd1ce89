' Holds an in-memory, strongly typed view of orders. It is a DataSet subclass that owns one Orders
' table with 25 typed columns, plus a row class whose properties read and write each column, and
' an event-args class for row notifications. On normal construction, InitClass builds the table
' and column schema once. When the schema arrives another way (cloning, reading XML or binary
' deserialization), InitVars rebinds the cached table and column fields by name. Rows are created
' through the table's overridden NewRowFromBuilder, and row changes pass through the table's
' OnRow* overrides, which re-raise them as typed events carrying the OrdersRow and its
' DataRowAction.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Marked Serializable so the DataSet's binary serialization can reach the protected (info,
''' context) constructor further down. That constructor rebuilds the typed Orders table, so dropping
''' the attribute or the constructor breaks round-tripping of this type.
''' </summary>
<Serializable()>
Public Class OrderViewDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the typed Orders table, shared by the Orders property, Clone and
    ''' InitVars. InitClass sets it on normal construction. InitVars resets it after any path that
    ''' replaces the Tables collection, and it becomes Nothing when the loaded data carried no table
    ''' named Orders.
    ''' </summary>
    Private tableOrders As OrdersDataTable

    ''' <summary>
    ''' Content visibility tells the designer to persist the table's contents through this property.
    ''' It pairs with the ShouldSerializeTables and ShouldSerializeRelations overrides, which return
    ''' False, so the same table is not also written a second time through the base Tables
    ''' collection.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property Orders() As OrdersDataTable
        Get
            ' Returns the cached field rather than looking the table up by name. After Reset,
            ' Merge or Clone it is only correct once InitVars has run, which is why every such
            ' path below ends with an InitVars call.
            Return Me.tableOrders
        End Get
    End Property

    ''' <summary>
    ''' The parameterless constructor is the only path that calls InitClass directly. InitClass must
    ''' run exactly once per instance: a second call would add another table named Orders and repeat
    ''' extended property keys, and both of those throw.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Supplies the XSD that XML serialization publishes for this type. It writes the DataSet's own
    ''' schema into a memory buffer and parses it back, so the published schema always mirrors the
    ''' tables and columns the instance currently has rather than a fixed file.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinds the buffer before parsing. After writing, the position sits at the end of the
        ' stream, and the schema reader would otherwise start there and find nothing to read.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds this instance from XML in four steps: clear, read into a scratch DataSet, transfer
    ''' schema and data, rebind fields. The order matters because each step depends on the state the
    ''' previous one leaves behind.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the Orders table that InitClass created in the constructor. Without it, the
        ' Tables.Add below would meet an existing table with the same name and throw a
        ' DuplicateNameException.
        Me.Reset()
        Dim ds As New DataSet()
        ' The XML is first read into a plain DataSet, so its schema and rows can be inspected and
        ' taken over selectively instead of being poured straight into the typed instance.
        ds.ReadXml(reader)
        If ds.Tables("Orders") IsNot Nothing Then
            ' Adds a typed OrdersDataTable that copies only table-level settings and has no
            ' columns yet. The later Merge finds it by name and adds the missing columns and the
            ' rows to it, so the incoming rows become OrdersRow objects instead of landing in a
            ' plain DataTable.
            MyBase.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
        End If
        ' Dataset-level settings are copied before merging, so the merge runs under the incoming
        ' case sensitivity, locale and constraint enforcement. Comparisons and constraint checks
        ' during the merge then behave as they did in the source XML.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' preserveChanges False lets incoming values replace anything already present.
        ' MissingSchemaAction.Add creates the columns, and any other tables, that this instance
        ' lacks, and this is how the empty typed Orders table receives its column set.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' InitVars must come last. Only after the merge do the table and its columns exist to bind
        ' to; skipping it would leave tableOrders pointing at the table Reset discarded, and every
        ' column field Nothing, so the first typed property access would fail.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Runs during binary deserialization. VB implicitly calls the base DataSet's parameterless
    ''' constructor here, not this class's, so InitClass has not run and Tables starts empty, which
    ''' lets the schema branch add its Orders table without a name clash.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' GetValue throws if the serialized data has no "XmlSchema" entry. When the entry is
        ' present, the string holds the complete schema the sending instance had, which may differ
        ' from the default built by InitClass.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(System.String)))
        If strSchema IsNot Nothing Then
            ' Only the schema is read into this scratch DataSet, so it contains tables and columns
            ' but no rows. The rows are restored afterwards by GetSerializationData.
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If ds.Tables("Orders") IsNot Nothing Then
                ' Same pattern as ReadXmlSerializable: a column-less typed table is added first,
                ' so that the merge places the columns into an OrdersDataTable and later rows are
                ' built as OrdersRow.
                MyBase.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a row-less DataSet with MissingSchemaAction.Add only transfers structure:
            ' the Orders columns and any other tables the schema defines. No data moves at this
            ' point.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Binds tableOrders and the column fields to the objects the merge just created,
            ' before GetSerializationData starts filling rows into them.
            Me.InitVars()
        Else
            ' Without a schema string, the default shape from InitClass is built, so the
            ' serialized rows still have a table and columns to land in.
            Me.InitClass()
        End If
        ' Reading the data last is required. GetSerializationData fills tables that already exist,
        ' so the schema from either branch must be complete before it runs.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Gives the DataSet its name and XML namespace, creates the typed table and attaches
    ''' descriptive metadata. The name and namespace appear in WriteXml and WriteXmlSchema output,
    ''' so changing them changes the XML this type produces and expects.
    ''' </summary>
    Private Sub InitClass()
        MyBase.DataSetName = "OrderViewDataSet"
        MyBase.Namespace = "http://www.tempuri.org/OrderView"
        ' The field and the entry in Tables are the same object. InitVars relies on this when it
        ' later recovers the field by looking up the name "Orders" in the collection.
        Me.tableOrders = New OrdersDataTable()
        MyBase.Tables.Add(Me.tableOrders)
        ' The entries that follow are descriptive strings in ExtendedProperties. DataSet does not
        ' act on them, but WriteXmlSchema writes them into the schema, so they travel with it.
        ' ExtendedProperties rejects a duplicate key, so each key can be added only once per
        ' instance.
        Me.ExtendedProperties.Add("DataAdapterName", "OrderViewDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2031")
        Me.ExtendedProperties.Add("DataSetName", "OrderViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrderViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "OrderView")
        Me.ExtendedProperties.Add("ObjectDescription", "OrderView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "Orders")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    ''' <summary>
    ''' The base Clone copies structure without rows into a new instance of the same runtime type.
    ''' The cast relies on that instance being an OrderViewDataSet.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As OrderViewDataSet = CType(MyBase.Clone, OrderViewDataSet)
        ' Rebinds the copy's cached table field to the Orders table now held in the copy's own
        ' Tables collection, so the copy's Orders property and typed access use the copy's
        ' objects, not the source's.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by name rather than trusting the field, so it works after Reset, Merge or
    ''' Clone has replaced the collection. If no table named Orders exists, the field becomes
    ''' Nothing and column rebinding is skipped; the cast fails if a table with that name is a plain
    ''' DataTable.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableOrders = CType(MyBase.Tables("Orders"), OrdersDataTable)
        If Me.tableOrders IsNot Nothing Then
            ' Rebinding cascades to the table, because its column fields go stale for the same
            ' reasons the dataset's table field does.
            Me.tableOrders.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False stops the designer from persisting Tables as a separate collection. The
    ''' Orders property with Content visibility covers the table instead, so the schema is not
    ''' written twice.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same rule for Relations. This dataset defines no relations in InitClass, so there is nothing
    ''' of its own to persist through that collection.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The component model finds ShouldSerialize methods by their name pattern, even when they are
    ''' private. Returning False tells it the Orders property value itself needs no separate
    ''' persistence.
    ''' </summary>
    Private Function ShouldSerializeOrders() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Handler signature shared by all four typed row events of OrdersDataTable. The sender is the
    ''' table and the argument carries the affected OrdersRow.
    ''' </summary>
    Public Delegate Sub OrdersRowChangeEventHandler(
    ByVal sender As Object,
    ByVal e As OrdersRowChangeEvent)

    ''' <summary>
    ''' Typed table of 25 columns whose private fields cache each DataColumn, so row properties
    ''' avoid name lookups. InitClass fills the fields for a fresh table, and InitVars fills them
    ''' when columns arrived by deserialization, merge or clone. Any other path that creates the
    ''' columns must call InitVars afterwards, or the typed accessors dereference Nothing.
    ''' </summary>
    <Serializable()>
    Public Class OrdersDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Cached column references, one per column. They appear in the same order as InitClass
        ''' adds the columns and as AddOrdersRow fills ItemArray; the blank lines group them without
        ''' affecting that order.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnEmployeeFirstName As DataColumn
        Private columnEmployeeLastName As DataColumn
        Private columnCompanyName As DataColumn
        Private columnCompanyTel As DataColumn
        Private columnOrderNo As DataColumn
        Private columnOrderDiscount As DataColumn

        Private columnOrderedDate As DataColumn
        Private columnOrderPackaged As DataColumn
        Private columnOrderHalfPackaged As DataColumn
        Private columnOrderCheckoutDate As DataColumn
        Private columnCompanyTruckRunNo As DataColumn
        Private columnFreightCompanyDescription As DataColumn
        Private columnOrdersLocationDescription As DataColumn
        Private columnOrderInactive As DataColumn
        Private columnOrderReady As DataColumn
        Private columnOrderExported As DataColumn
        Private columnOrderPrinted As DataColumn
        Private columnOrderAccountID As DataColumn

        Private columnOrderTotalCost As DataColumn
        Private columnOrderTotalWeight As DataColumn
        Private columnOrderTotalCostWithDiscount As DataColumn
        Private columnOrderTotalItemOrdered As DataColumn
        Private columnOrderTotalItemPicked As DataColumn
        Private columnOrderTotalItemPickedWeight As DataColumn

        ''' <summary>
        ''' Used by the DataSet's InitClass. It names the table Orders, the key by which InitVars,
        ''' ReadXmlSerializable and the deserialization constructor all locate it.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Orders")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Binary deserialization of a standalone table. The base constructor restores columns and
        ''' rows, and InitVars then binds the column fields by name, because InitClass is not called
        ''' on this path.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from a source table that must belong to a DataSet,
        ''' since the source's DataSet is read for every comparison; a table without one makes these
        ''' lines throw. No columns are added here: the caller's Merge supplies them afterwards.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' Settings are copied only when they differ from the source DataSet's. An equal
            ' setting stays inherited, so the new table follows whichever DataSet later owns it.
            ' For example, a source table with locale en-US under a DataSet with fr-FR becomes
            ' explicitly en-US here, while matching locales, compared by culture name, are left
            ' alone.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression have no inherited form, so they are
            ' copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted, which stay in the collection
        ''' until AcceptChanges. With 3 rows and one Delete()d, Count is still 3; if instead one is
        ''' removed with RemoveOrdersRow, Count is 2.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each of the column properties from here on returns its cached DataColumn. They are
        ''' Nothing until InitClass or InitVars has run, and the row properties dereference them
        ''' without checking.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return Me.columnOrderID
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

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyTelColumn() As DataColumn
            Get
                Return Me.columnCompanyTel
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn() As DataColumn
            Get
                Return Me.columnOrderNo
            End Get
        End Property

        Public ReadOnly Property OrderDiscountColumn() As DataColumn
            Get
                Return Me.columnOrderDiscount
            End Get
        End Property

        Public ReadOnly Property OrderedDateColumn() As DataColumn
            Get
                Return Me.columnOrderedDate
            End Get
        End Property

        Public ReadOnly Property OrderPackagedColumn() As DataColumn
            Get
                Return Me.columnOrderPackaged
            End Get
        End Property

        Public ReadOnly Property OrderHalfPackagedColumn() As DataColumn
            Get
                Return Me.columnOrderHalfPackaged
            End Get
        End Property

        Public ReadOnly Property OrderCheckoutDateColumn() As DataColumn
            Get
                Return Me.columnOrderCheckoutDate
            End Get
        End Property

        Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
            Get
                Return Me.columnCompanyTruckRunNo
            End Get
        End Property

        Public ReadOnly Property FreightCompanyDescriptionColumn() As DataColumn
            Get
                Return Me.columnFreightCompanyDescription
            End Get
        End Property

        Public ReadOnly Property OrdersLocationDescriptionColumn() As DataColumn
            Get
                Return Me.columnOrdersLocationDescription
            End Get
        End Property

        Public ReadOnly Property OrderInactiveColumn() As DataColumn
            Get
                Return Me.columnOrderInactive
            End Get
        End Property

        Public ReadOnly Property OrderReadyColumn() As DataColumn
            Get
                Return Me.columnOrderReady
            End Get
        End Property

        Public ReadOnly Property OrderExportedColumn() As DataColumn
            Get
                Return Me.columnOrderExported
            End Get
        End Property

        Public ReadOnly Property OrderPrintedColumn() As DataColumn
            Get
                Return Me.columnOrderPrinted
            End Get
        End Property

        Public ReadOnly Property OrderAccountIDColumn() As DataColumn
            Get
                Return Me.columnOrderAccountID
            End Get
        End Property

        Public ReadOnly Property OrderTotalCostColumn() As DataColumn
            Get
                Return Me.columnOrderTotalCost
            End Get
        End Property

        Public ReadOnly Property OrderTotalWeightColumn() As DataColumn
            Get
                Return Me.columnOrderTotalWeight
            End Get
        End Property

        Public ReadOnly Property OrderTotalCostWithDiscountColumn() As DataColumn
            Get
                Return Me.columnOrderTotalCostWithDiscount
            End Get
        End Property

        Public ReadOnly Property OrderTotalItemOrderedColumn() As DataColumn
            Get
                Return Me.columnOrderTotalItemOrdered
            End Get
        End Property

        Public ReadOnly Property OrderTotalItemPickedColumn() As DataColumn
            Get
                Return Me.columnOrderTotalItemPicked
            End Get
        End Property

        Public ReadOnly Property OrderTotalItemPickedWeightColumn() As DataColumn
            Get
                Return Me.columnOrderTotalItemPickedWeight
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at a position to OrdersRow. Positions run from 0 to Count minus 1 and
        ''' include deleted rows. With 2 rows, Item(2) makes the Rows collection throw.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As OrdersRow
            Get
                Return CType(Me.Rows(index), OrdersRow)
            End Get
        End Property

        ''' <summary>
        ''' Each typed event is raised from the matching OnRow* override below, after the base
        ''' DataTable event, and only when at least one handler is attached.
        ''' </summary>
        Public Event OrdersRowChanged As OrdersRowChangeEventHandler
        Public Event OrdersRowChanging As OrdersRowChangeEventHandler
        Public Event OrdersRowDeleted As OrdersRowChangeEventHandler
        Public Event OrdersRowDeleting As OrdersRowChangeEventHandler

        ''' <summary>
        ''' The row must have been created by this table's NewOrdersRow or NewRow and must not
        ''' already be in a table; DataRowCollection.Add throws in either case.
        ''' </summary>
        Public Overloads Sub AddOrdersRow(ByVal row As OrdersRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds and adds a complete row in one call. Every value-type parameter is non-nullable,
        ''' so this overload cannot leave the ID, dates, flags, amounts or counts as DBNull. To
        ''' leave any of them unset, use NewOrdersRow with the property setters and the SetXxxNull
        ''' methods instead.
        ''' </summary>
        Public Overloads Function AddOrdersRow(
            ByVal orderID As Integer,
            ByVal employeeFirstName As String,
            ByVal employeeLastName As String,
            ByVal companyName As String,
            ByVal companyTel As String,
            ByVal orderNo As String,
            ByVal orderDiscount As Decimal,
            ByVal orderedDate As Date,
            ByVal orderPackaged As Boolean,
            ByVal orderHalfPackaged As Boolean,
            ByVal orderCheckoutDate As Date,
            ByVal companyTruckRunNo As Integer,
            ByVal freightCompanyDescription As String,
            ByVal ordersLocationDescription As String,
            ByVal orderInactive As Boolean,
            ByVal orderReady As Boolean,
            ByVal orderExported As Boolean,
            ByVal orderPrinted As Boolean,
            ByVal orderAccountID As String,
            ByVal orderTotalCost As Decimal,
            ByVal orderTotalWeight As Decimal,
            ByVal orderTotalCostWithDiscount As Decimal,
            ByVal orderTotalItemOrdered As Integer,
            ByVal orderTotalItemPicked As Integer,
            ByVal orderTotalItemPickedWeight As Integer
            ) As OrdersRow
            ' NewRow goes through NewRowFromBuilder, so the result is an OrdersRow. The new row is
            ' detached and every cell starts at its column's DefaultValue, which is DBNull for all
            ' 25 columns.
            Dim rowOrdersRow As OrdersRow = CType(Me.NewRow, OrdersRow)
            ' ItemArray is positional: the 25 values must stay in exactly the order InitClass adds
            ' the columns. Swapping two arguments of the same type, such as orderTotalItemOrdered
            ' and orderTotalItemPicked, silently stores each in the other's column. A value of the
            ' wrong type fails conversion, and a string longer than its column's MaxLength (24 for
            ' OrderNo, 50 for the other strings) throws.
            rowOrdersRow.ItemArray = New Object() _
            {
            orderID,
            employeeFirstName,
            employeeLastName,
            companyName,
            companyTel,
            orderNo,
            orderDiscount,
            orderedDate,
            orderPackaged,
            orderHalfPackaged,
            orderCheckoutDate,
            companyTruckRunNo,
            freightCompanyDescription,
            ordersLocationDescription,
            orderInactive,
            orderReady,
            orderExported,
            orderPrinted,
            orderAccountID,
            orderTotalCost,
            orderTotalWeight,
            orderTotalCostWithDiscount,
            orderTotalItemOrdered,
            orderTotalItemPicked,
            orderTotalItemPickedWeight
            }
            ' Adding fires the changing and changed hooks with DataRowAction.Add. Because the
            ' values were filled first, typed handlers see the complete row rather than an empty
            ' one.
            Me.Rows.Add(rowOrdersRow)
            Return rowOrdersRow
        End Function

        ''' <summary>
        ''' Enumerates the underlying Rows, yielding OrdersRow objects typed as Object. Deleted rows
        ''' are included, and reading their typed properties throws, so loops should check RowState
        ''' when deletions are pending.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The base Clone copies structure without rows into a new instance of this type. InitVars
        ''' then binds that instance's column fields to its own columns by name, so the copy does
        ''' not depend on the source's column objects.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDataTable = CType(MyBase.Clone, OrdersDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks each column up by name. A name missing from Columns leaves that field Nothing, and
        ''' the matching row property then fails with a NullReferenceException on use. The names
        ''' here must stay identical to the names InitClass gives the columns.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnEmployeeFirstName = MyBase.Columns("EmployeeFirstName")
            Me.columnEmployeeLastName = MyBase.Columns("EmployeeLastName")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyTel = MyBase.Columns("CompanyTel")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnOrderDiscount = MyBase.Columns("OrderDiscount")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnOrderPackaged = MyBase.Columns("OrderPackaged")
            Me.columnOrderHalfPackaged = MyBase.Columns("OrderHalfPackaged")
            Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
            Me.columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
            Me.columnFreightCompanyDescription = MyBase.Columns("FreightCompanyDescription")
            Me.columnOrdersLocationDescription = MyBase.Columns("OrdersLocationDescription")
            Me.columnOrderInactive = MyBase.Columns("OrderInactive")
            Me.columnOrderReady = MyBase.Columns("OrderReady")
            Me.columnOrderExported = MyBase.Columns("OrderExported")
            Me.columnOrderPrinted = MyBase.Columns("OrderPrinted")
            Me.columnOrderAccountID = MyBase.Columns("OrderAccountID")
            Me.columnOrderTotalCost = MyBase.Columns("OrderTotalCost")
            Me.columnOrderTotalWeight = MyBase.Columns("OrderTotalWeight")
            Me.columnOrderTotalCostWithDiscount = MyBase.Columns("OrderTotalCostWithDiscount")
            Me.columnOrderTotalItemOrdered = MyBase.Columns("OrderTotalItemOrdered")
            Me.columnOrderTotalItemPicked = MyBase.Columns("OrderTotalItemPicked")
            Me.columnOrderTotalItemPickedWeight = MyBase.Columns("OrderTotalItemPickedWeight")
        End Sub

        ''' <summary>
        ''' Builds all 25 columns in the order AddOrdersRow relies on, then adds table-level
        ''' metadata. It is Public, but it may run only once per table: a second call adds columns
        ''' whose names already exist and throws a DuplicateNameException.
        ''' </summary>
        Public Sub InitClass()
            ' Each column is created with an empty expression, so its value is stored rather than
            ' computed. MappingType.Element makes WriteXml write the value as a child element of
            ' the row.
            Me.columnOrderID = New DataColumn("OrderID", GetType(Integer), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            ' With DBNull as the default, NewRow leaves this cell null. The OrderID getter then
            ' throws StrongTypingException until a value is assigned, so callers check
            ' IsOrderIDNull first.
            Me.columnOrderID.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            ' The entries that follow are free-form strings written into the schema, and
            ' DataColumn does not enforce them. "ReadOnly" true does not set DataColumn.ReadOnly,
            ' "AllowDBNulls" false does not set AllowDBNull, and "AutoNumber" true does not set
            ' AutoIncrement, so OrderID can hold DBNull, be overwritten, and keep whatever
            ' AddOrdersRow passes.
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            ' This visibility entry stores "True" with a capital letter, while the neighbouring
            ' flags store "true". Code comparing these strings must ignore case to treat them
            ' alike.
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderID.ExtendedProperties.Add("AutoNumber", "true")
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
            Me.columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(String), String.Empty, System.Data.MappingType.Element)
            Me.columnEmployeeFirstName.Caption = "Employee First Name"
            ' MaxLength is enforced by the column: assigning a 51-character string throws
            ' ArgumentException and keeps the old value, while a 50-character string is accepted.
            Me.columnEmployeeFirstName.MaxLength = 50
            Me.columnEmployeeFirstName.DefaultValue = DirectCast(System.Convert.DBNull, Object)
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
            Me.columnEmployeeLastName = New DataColumn("EmployeeLastName", GetType(String), String.Empty, System.Data.MappingType.Element)
            Me.columnEmployeeLastName.Caption = "Employee Last Name"
            Me.columnEmployeeLastName.MaxLength = 50
            Me.columnEmployeeLastName.DefaultValue = DirectCast(System.Convert.DBNull, Object)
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
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(String), String.Empty, System.Data.MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = DirectCast(System.Convert.DBNull, Object)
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
            Me.columnCompanyTel = New DataColumn("CompanyTel", GetType(String), String.Empty, System.Data.MappingType.Element)
            ' The caption ("Company Phone") differs from the column name. Data binding shows the
            ' caption, while code must still use the name CompanyTel to find the column.
            Me.columnCompanyTel.Caption = "Company Phone"
            Me.columnCompanyTel.MaxLength = 50
            Me.columnCompanyTel.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyTel.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTel.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyTel.ExtendedProperties.Add("Description", "Company Phone")
            Me.columnCompanyTel.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyTel.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTel.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTel")
            Me.Columns.Add(Me.columnCompanyTel)
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(String), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
            ' OrderNo is the only string column limited to 24 characters instead of 50. A
            ' 25-character order number fails on assignment or in AddOrdersRow.
            Me.columnOrderNo.MaxLength = 24
            Me.columnOrderNo.DefaultValue = DirectCast(System.Convert.DBNull, Object)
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
            Me.columnOrderNo.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.InternalName", "OrderNo")
            Me.Columns.Add(Me.columnOrderNo)
            ' Stored as System.Decimal. The "Length" and "Decimals" entries below are metadata
            ' only and neither round nor limit the stored value, so 12.345 is kept with all three
            ' decimals.
            Me.columnOrderDiscount = New DataColumn("OrderDiscount", GetType(System.Decimal), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderDiscount.Caption = "Order Discount"
            Me.columnOrderDiscount.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrderDiscount.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderDiscount.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderDiscount.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderDiscount.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderDiscount.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderDiscount.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderDiscount.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderDiscount.ExtendedProperties.Add("Description", "Order Discount")
            Me.columnOrderDiscount.ExtendedProperties.Add("Length", "5")
            Me.columnOrderDiscount.ExtendedProperties.Add("Decimals", "2")
            Me.columnOrderDiscount.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderDiscount.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnOrderDiscount.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderDiscount.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderDiscount.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderDiscount.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderDiscount.ExtendedProperties.Add("Deklarit.InternalName", "OrderDiscount")
            Me.Columns.Add(Me.columnOrderDiscount)

            ' The date columns set no DateTimeMode, so values are stored in the column's default
            ' mode and written to XML accordingly.
            Me.columnOrderedDate = New DataColumn("OrderedDate", GetType(System.DateTime), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderedDate.Caption = "Ordered Date"
            Me.columnOrderedDate.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderedDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderedDate.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("DeklaritType", "dtime")
            Me.columnOrderedDate.ExtendedProperties.Add("Description", "Ordered Date")
            Me.columnOrderedDate.ExtendedProperties.Add("Length", "7")
            Me.columnOrderedDate.ExtendedProperties.Add("Decimals", "5")
            Me.columnOrderedDate.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("DomainType", "DateType")
            Me.columnOrderedDate.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderedDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderedDate")

            Me.Columns.Add(Me.columnOrderedDate)
            ' Boolean columns also default to DBNull, so a new row's flag is neither True nor
            ' False until set. IsOrderPackagedNull tells that third state apart from an explicit
            ' False.
            Me.columnOrderPackaged = New DataColumn("OrderPackaged", GetType(Boolean), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderPackaged.Caption = "Order Packaged"
            Me.columnOrderPackaged.DefaultValue = DirectCast(System.Convert.DBNull, Object)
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
            Me.columnOrderPackaged.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderPackaged.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderPackaged.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderPackaged.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderPackaged.ExtendedProperties.Add("Deklarit.InternalName", "OrderPackaged")
            Me.Columns.Add(Me.columnOrderPackaged)
            Me.columnOrderHalfPackaged = New DataColumn("OrderHalfPackaged", GetType(Boolean), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderHalfPackaged.Caption = "Order Half Packaged"
            Me.columnOrderHalfPackaged.DefaultValue = DirectCast(System.Convert.DBNull, Object)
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
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.InternalName", "OrderHalfPackaged")
            Me.Columns.Add(Me.columnOrderHalfPackaged)
            Me.columnOrderCheckoutDate = New DataColumn("OrderCheckoutDate", GetType(System.DateTime), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderCheckoutDate.Caption = "Order Checkout Date"
            Me.columnOrderCheckoutDate.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("DeklaritType", "dtime")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Description", "Order Checkout Date")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Length", "7")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Decimals", "5")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("DomainType", "DateType")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderCheckoutDate")
            Me.Columns.Add(Me.columnOrderCheckoutDate)
            Me.columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(Integer), String.Empty, System.Data.MappingType.Element)
            Me.columnCompanyTruckRunNo.Caption = "Company Truck Run No"
            Me.columnCompanyTruckRunNo.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Description", "Company Truck Run No")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Length", "6")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTruckRunNo")
            Me.Columns.Add(Me.columnCompanyTruckRunNo)
            Me.columnFreightCompanyDescription = New DataColumn("FreightCompanyDescription", GetType(String), String.Empty, System.Data.MappingType.Element)
            Me.columnFreightCompanyDescription.Caption = "Freight Company Description"
            Me.columnFreightCompanyDescription.MaxLength = 50
            Me.columnFreightCompanyDescription.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            ' The "Description" entry ("Freight Company") differs from the column's caption. The
            ' two are independent strings, so code reading one does not see the other.
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Description", "Freight Company")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Length", "50")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.InternalName", "FreightCompanyDescription")
            Me.Columns.Add(Me.columnFreightCompanyDescription)
            Me.columnOrdersLocationDescription = New DataColumn("OrdersLocationDescription", GetType(String), String.Empty, System.Data.MappingType.Element)
            Me.columnOrdersLocationDescription.Caption = "Orders Location Description"
            Me.columnOrdersLocationDescription.MaxLength = 50
            Me.columnOrdersLocationDescription.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Description", "Orders Location Description")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Length", "50")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrdersLocationDescription.ExtendedProperties.Add("Deklarit.InternalName", "OrdersLocationDescription")
            Me.Columns.Add(Me.columnOrdersLocationDescription)
            Me.columnOrderInactive = New DataColumn("OrderInactive", GetType(Boolean), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderInactive.Caption = "Order Inactive"
            Me.columnOrderInactive.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrderInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderInactive.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderInactive.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderInactive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderInactive.ExtendedProperties.Add("Description", "Order Inactive")
            Me.columnOrderInactive.ExtendedProperties.Add("Length", "1")
            Me.columnOrderInactive.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderInactive.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderInactive.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnOrderInactive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderInactive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderInactive.ExtendedProperties.Add("Deklarit.InternalName", "OrderInactive")
            Me.Columns.Add(Me.columnOrderInactive)
            Me.columnOrderReady = New DataColumn("OrderReady", GetType(Boolean), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderReady.Caption = "Order Ready"
            Me.columnOrderReady.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrderReady.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderReady.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderReady.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderReady.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderReady.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderReady.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderReady.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderReady.ExtendedProperties.Add("Description", "Order Ready")
            Me.columnOrderReady.ExtendedProperties.Add("Length", "1")
            Me.columnOrderReady.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderReady.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderReady.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnOrderReady.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderReady.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderReady.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderReady.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderReady.ExtendedProperties.Add("Deklarit.InternalName", "OrderReady")
            Me.Columns.Add(Me.columnOrderReady)
            Me.columnOrderExported = New DataColumn("OrderExported", GetType(Boolean), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderExported.Caption = "Order Exported"
            Me.columnOrderExported.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrderExported.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderExported.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderExported.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderExported.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderExported.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderExported.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderExported.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderExported.ExtendedProperties.Add("Description", "Order Exported")
            Me.columnOrderExported.ExtendedProperties.Add("Length", "1")
            Me.columnOrderExported.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderExported.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderExported.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnOrderExported.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderExported.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderExported.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderExported.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderExported.ExtendedProperties.Add("Deklarit.InternalName", "OrderExported")
            Me.Columns.Add(Me.columnOrderExported)
            Me.columnOrderPrinted = New DataColumn("OrderPrinted", GetType(Boolean), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderPrinted.Caption = "Order Printed"
            Me.columnOrderPrinted.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrderPrinted.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderPrinted.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderPrinted.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderPrinted.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderPrinted.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderPrinted.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderPrinted.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderPrinted.ExtendedProperties.Add("Description", "Order Printed")
            Me.columnOrderPrinted.ExtendedProperties.Add("Length", "1")
            Me.columnOrderPrinted.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderPrinted.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderPrinted.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnOrderPrinted.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderPrinted.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderPrinted.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderPrinted.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderPrinted.ExtendedProperties.Add("Deklarit.InternalName", "OrderPrinted")
            Me.Columns.Add(Me.columnOrderPrinted)
            Me.columnOrderAccountID = New DataColumn("OrderAccountID", GetType(String), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderAccountID.Caption = "Order Account ID"
            Me.columnOrderAccountID.MaxLength = 50
            Me.columnOrderAccountID.DefaultValue = DirectCast(System.Convert.DBNull, Object)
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
            Me.columnOrderAccountID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderAccountID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.InternalName", "OrderAccountID")
            Me.Columns.Add(Me.columnOrderAccountID)
            ' From OrderTotalCost onward, none of the six remaining columns has an "IsInReader"
            ' entry. Code reading that key must handle its absence for these columns.
            Me.columnOrderTotalCost = New DataColumn("OrderTotalCost", GetType(System.Decimal), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderTotalCost.Caption = "Order Total Cost"
            Me.columnOrderTotalCost.DefaultValue = DirectCast(System.Convert.DBNull, Object)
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

            ' OrderTotalWeight is Decimal, whereas OrderTotalItemPickedWeight further down is
            ' Int32. The two weight columns do not share a type, and their row properties follow
            ' their own column types.
            Me.columnOrderTotalWeight = New DataColumn("OrderTotalWeight", GetType(System.Decimal), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderTotalWeight.Caption = "Order Total Weight"
            Me.columnOrderTotalWeight.DefaultValue = DirectCast(System.Convert.DBNull, Object)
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

            ' Nothing in this table computes the totals: the expression is empty, so
            ' OrderTotalCostWithDiscount holds exactly what was loaded or assigned, independent of
            ' OrderTotalCost and OrderDiscount.
            Me.columnOrderTotalCostWithDiscount = New DataColumn("OrderTotalCostWithDiscount", GetType(System.Decimal), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderTotalCostWithDiscount.Caption = "Order Total Cost With Discount"
            Me.columnOrderTotalCostWithDiscount.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Description", "Order Total Cost With Discount")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Length", "5")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Decimals", "2")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderTotalCostWithDiscount.ExtendedProperties.Add("Deklarit.InternalName", "OrderTotalCostWithDiscount")
            Me.Columns.Add(Me.columnOrderTotalCostWithDiscount)

            ' The three item-count columns use System.Int32, the same type as Integer in the other
            ' columns. Their row properties therefore read and write Integer.
            Me.columnOrderTotalItemOrdered = New DataColumn("OrderTotalItemOrdered", GetType(System.Int32), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderTotalItemOrdered.Caption = "Order Total Item Ord"
            Me.columnOrderTotalItemOrdered.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("Description", "Order Total Item Ord")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("Length", "5")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderTotalItemOrdered.ExtendedProperties.Add("Deklarit.InternalName", "OrderTotalItemOrdered")
            Me.Columns.Add(Me.columnOrderTotalItemOrdered)

            Me.columnOrderTotalItemPicked = New DataColumn("OrderTotalItemPicked", GetType(System.Int32), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderTotalItemPicked.Caption = "Order Total Item Picked"
            Me.columnOrderTotalItemPicked.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("Description", "Order Total Item Picked")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("Length", "5")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderTotalItemPicked.ExtendedProperties.Add("Deklarit.InternalName", "OrderTotalItemPicked")
            Me.Columns.Add(Me.columnOrderTotalItemPicked)

            ' Both this column and its row property are Int32/Integer, so it holds whole numbers
            ' only, unlike the Decimal OrderTotalWeight.
            Me.columnOrderTotalItemPickedWeight = New DataColumn("OrderTotalItemPickedWeight", GetType(System.Int32), String.Empty, System.Data.MappingType.Element)
            Me.columnOrderTotalItemPickedWeight.Caption = "Order Total Item Picked Weight"
            Me.columnOrderTotalItemPickedWeight.DefaultValue = DirectCast(System.Convert.DBNull, Object)
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("Description", "Order Total Item Picked Weight")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("Length", "5")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderTotalItemPickedWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderTotalItemPickedWeight")
            Me.Columns.Add(Me.columnOrderTotalItemPickedWeight)

            ' Table-level entries. "ParentLvl" is stored as an empty string, which still counts as
            ' a present key in ExtendedProperties, and "Description" is kept with the table's
            ' schema.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "Orders")
        End Sub

        ''' <summary>
        ''' Returns a detached row with all cells DBNull. The row joins the table only when passed
        ''' to AddOrdersRow, so Count and the row events are unaffected until then.
        ''' </summary>
        Public Function NewOrdersRow() As OrdersRow
            Dim rowOrdersRow As OrdersRow = CType(Me.NewRow, OrdersRow)
            Return rowOrdersRow
        End Function

        ''' <summary>
        ''' DataTable calls this for every row it creates, including rows from Merge, ReadXml and
        ''' deserialization. Returning an OrdersRow here is what makes each cast to OrdersRow in
        ''' this class valid.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row type it holds. The base uses it when it builds row
        ''' arrays, for example from Select, so those arrays can be cast to OrdersRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersRow)
        End Function

        ''' <summary>
        ''' The base handler runs first, so plain RowChanged subscribers fire before the typed ones.
        ''' Checking the hidden event field skips building an OrdersRowChangeEvent when nobody
        ''' listens.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Me.OrdersRowChangedEvent IsNot Nothing) Then
                RaiseEvent OrdersRowChanged(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Changing is raised before the new value is committed. As with the base RowChanging
        ''' event, a handler that throws aborts the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Me.OrdersRowChangingEvent IsNot Nothing) Then
                RaiseEvent OrdersRowChanging(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after the row has been marked Deleted. Handlers reading its typed properties get
        ''' DeletedRowInaccessibleException; only the row object and the action are usable here.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Me.OrdersRowDeletedEvent IsNot Nothing) Then
                RaiseEvent OrdersRowDeleted(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the row is marked Deleted, so its typed properties are still readable in
        ''' handlers.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Me.OrdersRowDeletingEvent IsNot Nothing) Then
                RaiseEvent OrdersRowDeleting(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once instead of marking it Deleted, so a data adapter
        ''' applying changes later sees no delete for it. Use the row's Delete method when the
        ''' deletion must be carried through.
        ''' </summary>
        Public Sub RemoveOrdersRow(ByVal row As OrdersRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' A row whose properties pair each column with a typed getter and setter plus IsXxxNull and
    ''' SetXxxNull helpers. All of them reach their DataColumn through the owning table's cached
    ''' column fields.
    ''' </summary>
    Public Class OrdersRow
        Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor. The row reaches every column through this reference, so it
        ''' depends on the table's column fields having been bound.
        ''' </summary>
        Private tableOrders As OrdersDataTable

        ''' <summary>
        ''' Created only through the table's NewRowFromBuilder. Me.Table is already set by the base
        ''' constructor, and the cast fails if the builder belongs to a plain DataTable.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrders = CType(Me.Table, OrdersDataTable)
        End Sub

        Public Property OrderID() As Integer
            Get
                ' The getter casts the stored object. For a DBNull cell the cast raises
                ' InvalidCastException, which is rethrown as StrongTypingException with the
                ' original exception as its inner exception. The same pattern repeats for every
                ' property below.
                Try
                    Return (CType(Me(Me.tableOrders.OrderIDColumn), Integer))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                ' Assigning through the indexer converts the value to the column type. On a row
                ' already in the table, it fires OrdersRowChanging and then OrdersRowChanged
                ' through the overrides above, with DataRowAction.Change.
                Me(Me.tableOrders.OrderIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' IsNull inspects the row's current values. On a Deleted row there are no current values,
        ''' so it throws instead of returning True or False.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderIDColumn)
        End Function

        Public Sub SetOrderIDNull()
            ' Storing DBNull is the only way to clear a value-type column, because the property
            ' setter accepts only an Integer.
            Me(Me.tableOrders.OrderIDColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property EmployeeFirstName() As String
            Get
                Try
                    ' With Option Strict Off, the String conversion of DBNull also fails with
                    ' InvalidCastException. String columns therefore follow the same rule as
                    ' numeric ones: an unset name throws instead of returning an empty string.
                    Return (CType(Me(Me.tableOrders.EmployeeFirstNameColumn), String))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrders.EmployeeFirstNameColumn) = value
            End Set
        End Property

        Public Function IsEmployeeFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableOrders.EmployeeFirstNameColumn)
        End Function

        Public Sub SetEmployeeFirstNameNull()
            Me(Me.tableOrders.EmployeeFirstNameColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property EmployeeLastName() As String
            Get
                Try
                    Return (CType(Me(Me.tableOrders.EmployeeLastNameColumn), String))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrders.EmployeeLastNameColumn) = value
            End Set
        End Property

        Public Function IsEmployeeLastNameNull() As Boolean
            Return Me.IsNull(Me.tableOrders.EmployeeLastNameColumn)
        End Function

        Public Sub SetEmployeeLastNameNull()
            Me(Me.tableOrders.EmployeeLastNameColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    Return (CType(Me(Me.tableOrders.CompanyNameColumn), String))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrders.CompanyNameColumn) = value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            Me(Me.tableOrders.CompanyNameColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property CompanyTel() As String
            Get
                Try
                    Return (CType(Me(Me.tableOrders.CompanyTelColumn), String))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTel because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrders.CompanyTelColumn) = value
            End Set
        End Property

        Public Function IsCompanyTelNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CompanyTelColumn)
        End Function

        Public Sub SetCompanyTelNull()
            Me(Me.tableOrders.CompanyTelColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderNo() As String
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderNoColumn), String))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Values longer than 24 characters make the indexer throw ArgumentException and
                ' leave the previous order number in place.
                Me(Me.tableOrders.OrderNoColumn) = value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            Me(Me.tableOrders.OrderNoColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderDiscount() As Decimal
            Get
                Try
                    ' The Decimal value comes back exactly as stored, with no rounding to the two
                    ' "Decimals" recorded in the column's metadata.
                    Return (CType(Me(Me.tableOrders.OrderDiscountColumn), Decimal))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderDiscount because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableOrders.OrderDiscountColumn) = value
            End Set
        End Property

        Public Function IsOrderDiscountNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderDiscountColumn)
        End Function

        Public Sub SetOrderDiscountNull()
            Me(Me.tableOrders.OrderDiscountColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderedDate() As Date
            Get
                Try
                    ' A new row holds DBNull in OrderedDate until one is set. The getter throws
                    ' rather than returning a default Date, so a missing date cannot be mistaken
                    ' for a real one.
                    Return (CType(Me(Me.tableOrders.OrderedDateColumn), Date))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableOrders.OrderedDateColumn) = value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderedDateColumn)
        End Function

        Public Sub SetOrderedDateNull()
            Me(Me.tableOrders.OrderedDateColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderPackaged() As Boolean
            Get
                Try
                    ' Reading an unset flag throws rather than returning False. Code that treats
                    ' "not set" as False must test IsOrderPackagedNull first.
                    Return (CType(Me(Me.tableOrders.OrderPackagedColumn), Boolean))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderPackaged because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableOrders.OrderPackagedColumn) = value
            End Set
        End Property

        Public Function IsOrderPackagedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderPackagedColumn)
        End Function

        Public Sub SetOrderPackagedNull()
            Me(Me.tableOrders.OrderPackagedColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderHalfPackaged() As Boolean
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderHalfPackagedColumn), Boolean))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderHalfPackaged because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableOrders.OrderHalfPackagedColumn) = value
            End Set
        End Property

        Public Function IsOrderHalfPackagedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderHalfPackagedColumn)
        End Function

        Public Sub SetOrderHalfPackagedNull()
            Me(Me.tableOrders.OrderHalfPackagedColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderCheckoutDate() As Date
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderCheckoutDateColumn), Date))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableOrders.OrderCheckoutDateColumn) = value
            End Set
        End Property

        Public Function IsOrderCheckoutDateNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderCheckoutDateColumn)
        End Function

        Public Sub SetOrderCheckoutDateNull()
            Me(Me.tableOrders.OrderCheckoutDateColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property CompanyTruckRunNo() As Integer
            Get
                Try
                    ' CompanyTruckRunNo is an optional integer in practice: AddOrdersRow always
                    ' supplies one, but rows loaded from other sources may leave it DBNull, so
                    ' check IsCompanyTruckRunNoNull before reading.
                    Return (CType(Me(Me.tableOrders.CompanyTruckRunNoColumn), Integer))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableOrders.CompanyTruckRunNoColumn) = value
            End Set
        End Property

        Public Function IsCompanyTruckRunNoNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CompanyTruckRunNoColumn)
        End Function

        Public Sub SetCompanyTruckRunNoNull()
            Me(Me.tableOrders.CompanyTruckRunNoColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property FreightCompanyDescription() As String
            Get
                Try
                    Return (CType(Me(Me.tableOrders.FreightCompanyDescriptionColumn), String))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value FreightCompanyDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrders.FreightCompanyDescriptionColumn) = value
            End Set
        End Property

        Public Function IsFreightCompanyDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrders.FreightCompanyDescriptionColumn)
        End Function

        Public Sub SetFreightCompanyDescriptionNull()
            Me(Me.tableOrders.FreightCompanyDescriptionColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrdersLocationDescription() As String
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrdersLocationDescriptionColumn), String))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrdersLocationDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrders.OrdersLocationDescriptionColumn) = value
            End Set
        End Property

        Public Function IsOrdersLocationDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrdersLocationDescriptionColumn)
        End Function

        Public Sub SetOrdersLocationDescriptionNull()
            Me(Me.tableOrders.OrdersLocationDescriptionColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderInactive() As Boolean
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderInactiveColumn), Boolean))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableOrders.OrderInactiveColumn) = value
            End Set
        End Property

        Public Function IsOrderInactiveNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderInactiveColumn)
        End Function

        Public Sub SetOrderInactiveNull()
            Me(Me.tableOrders.OrderInactiveColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderReady() As Boolean
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderReadyColumn), Boolean))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderReady because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableOrders.OrderReadyColumn) = value
            End Set
        End Property

        Public Function IsOrderReadyNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderReadyColumn)
        End Function

        Public Sub SetOrderReadyNull()
            Me(Me.tableOrders.OrderReadyColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderExported() As Boolean
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderExportedColumn), Boolean))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderExported because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableOrders.OrderExportedColumn) = value
            End Set
        End Property

        Public Function IsOrderExportedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderExportedColumn)
        End Function

        Public Sub SetOrderExportedNull()
            Me(Me.tableOrders.OrderExportedColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderPrinted() As Boolean
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderPrintedColumn), Boolean))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderPrinted because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableOrders.OrderPrintedColumn) = value
            End Set
        End Property

        Public Function IsOrderPrintedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderPrintedColumn)
        End Function

        Public Sub SetOrderPrintedNull()
            Me(Me.tableOrders.OrderPrintedColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderAccountID() As String
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderAccountIDColumn), String))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrders.OrderAccountIDColumn) = value
            End Set
        End Property

        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderAccountIDColumn)
        End Function

        Public Sub SetOrderAccountIDNull()
            Me(Me.tableOrders.OrderAccountIDColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderTotalCost() As Decimal
            Get
                Try
                    ' The total properties read plain stored values; none is recomputed from other
                    ' columns, so setting OrderDiscount leaves OrderTotalCostWithDiscount
                    ' unchanged.
                    Return (CType(Me(Me.tableOrders.OrderTotalCostColumn), Decimal))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalCost because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableOrders.OrderTotalCostColumn) = value
            End Set
        End Property

        Public Function IsOrderTotalCostNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalCostColumn)
        End Function

        Public Sub SetOrderTotalCostNull()
            Me(Me.tableOrders.OrderTotalCostColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderTotalWeight() As Decimal
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderTotalWeightColumn), Decimal))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableOrders.OrderTotalWeightColumn) = value
            End Set
        End Property

        Public Function IsOrderTotalWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalWeightColumn)
        End Function

        Public Sub SetOrderTotalWeightNull()
            Me(Me.tableOrders.OrderTotalWeightColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderTotalCostWithDiscount() As Decimal
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderTotalCostWithDiscountColumn), Decimal))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalCostWithDiscount because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableOrders.OrderTotalCostWithDiscountColumn) = value
            End Set
        End Property

        Public Function IsOrderTotalCostWithDiscountNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalCostWithDiscountColumn)
        End Function

        Public Sub SetOrderTotalCostWithDiscountNull()
            Me(Me.tableOrders.OrderTotalCostWithDiscountColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderTotalItemOrdered() As Integer
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderTotalItemOrderedColumn), Integer))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalItemOrdered because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableOrders.OrderTotalItemOrderedColumn) = value
            End Set
        End Property

        Public Function IsOrderTotalItemOrderedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalItemOrderedColumn)
        End Function

        Public Sub SetOrderTotalItemOrderedNull()
            Me(Me.tableOrders.OrderTotalItemOrderedColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderTotalItemPicked() As Integer
            Get
                Try
                    Return (CType(Me(Me.tableOrders.OrderTotalItemPickedColumn), Integer))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalItemPicked because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableOrders.OrderTotalItemPickedColumn) = value
            End Set
        End Property

        Public Function IsOrderTotalItemPickedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalItemPickedColumn)
        End Function

        Public Sub SetOrderTotalItemPickedNull()
            Me(Me.tableOrders.OrderTotalItemPickedColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

        Public Property OrderTotalItemPickedWeight() As Integer
            Get
                Try
                    ' Like the other Integer properties, this one returns only whole values and
                    ' throws StrongTypingException when the cell is DBNull.
                    Return (CType(Me(Me.tableOrders.OrderTotalItemPickedWeightColumn), Integer))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalItemPickedWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableOrders.OrderTotalItemPickedWeightColumn) = value
            End Set
        End Property

        Public Function IsOrderTotalItemPickedWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalItemPickedWeightColumn)
        End Function

        Public Sub SetOrderTotalItemPickedWeightNull()
            ' This is the last of the clear helpers. Each SetXxxNull assignment raises the same
            ' changing and changed events as a normal property set.
            Me(Me.tableOrders.OrderTotalItemPickedWeightColumn) = DirectCast(System.Convert.DBNull, Object)
        End Sub

    End Class

    ''' <summary>
    ''' Carrier passed to the typed row events. It holds the row and the DataRowAction copied from
    ''' the base event args, for example Add when AddOrdersRow inserts, Change when a property is
    ''' set, and Delete on deletion.
    ''' </summary>
    Public Class OrdersRowChangeEvent
        Inherits EventArgs

        Private eventRow As OrdersRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both values are fixed at construction and exposed read-only, so handlers cannot alter
        ''' what later handlers of the same event see.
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
End Class
