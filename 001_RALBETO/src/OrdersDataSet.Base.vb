Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' The members of OrdersDataSet that its other pieces lack: the data set itself with the Orders and
''' OrdersDetails tables and the relation between them, and each table's columns, accessors, Find
''' and constructors. The columns are built by InitClass in OrdersDataSet.Designer.vb (Orders) and
''' OrdersDataSet.vb (OrdersDetails); rows, events and the rest are in the other pieces.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Partial Public Class OrdersDataSet
    Inherits DataSet

    ''' <summary>
    ''' Set by InitClass, or by InitVars after a clone, read or deserialization, so it always names
    ''' the table found under "Orders" in this data set's own Tables collection; it is Nothing when
    ''' that collection holds no table of that name.
    ''' </summary>
    Private tableOrders As OrdersDataTable
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' The Content setting makes the designer serialize the table's contents instead of assigning
    ''' the property, which it could not do because the property has no setter.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Orders() As OrdersDataTable
        Get
            ' This can be Nothing after ReadXmlSerializable or the serialization constructor when
            ' the XML or schema read had no Orders table.
            Return tableOrders
        End Get
    End Property

    ''' <summary>
    ''' The child table of the Orders_OrdersDetails relation; its rows hang under an order through
    ''' their OrderID.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            ' This can be Nothing for the same reason as Orders when the read data had no
            ' OrdersDetails table.
            Return tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' InitClass builds both tables, their relation and the extended properties, so a data set made
    ''' here always holds both tables.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema goes through a memory stream because XmlSchema.Read needs a reader over text
        ' that WriteXmlSchema has already written in full.
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinds to the start; the writer leaves the stream positioned at its end, where the
        ' reader would find no schema to parse.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds the data set from XML in three steps: read into a plain DataSet, add an empty typed
    ''' table for each table found there, then merge so that columns and rows land in those typed
    ''' tables. InitClass is not run, so only the tables and relations that the XML holds come
    ''' across.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset removes every table and relation already present, so the typed tables added below
        ' do not clash by name with ones from the constructor.
        Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' The typed table is added before the merge so that Merge fills it, and not a plain
        ' DataTable, under the name Orders.
        If (Not ds.Tables("Orders") Is Nothing) Then
            Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
        End If
        If (Not ds.Tables("OrdersDetails") Is Nothing) Then
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If
        ' The data set settings are copied before the merge so that the merged tables are read
        ' with the same case rules and locale as the source.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' MissingSchemaAction.Add lets Merge create the columns the empty typed tables lack;
        ' preserveChanges False lets the incoming rows' values win.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' This must follow the merge: before it the typed tables have no columns, and every column
        ' field would stay Nothing.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. When the stream carries an "XmlSchema" entry, the tables are
    ''' shaped from that schema exactly as in ReadXmlSerializable; when it does not, InitClass
    ''' builds the default shape. In both cases the rows are read afterwards by
    ''' GetSerializationData.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' A missing entry yields Nothing from the CType, and that case falls to InitClass.
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("Orders") Is Nothing) Then
                Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
            End If
            If (Not ds.Tables("OrdersDetails") Is Nothing) Then
                Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a data set read from a schema only brings across columns and relations,
            ' because it holds no rows yet.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.InitClass()
        End If
        ' Fills the rows into the tables set up above, so the tables must exist before this call.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Called only from the constructors. Calling it again on the same data set would fail on the
    ''' duplicate table names and extended property keys.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "OrdersDataSet"
        Me.Namespace = "http://www.tempuri.org/Orders"
        ' Each typed table's parameterless constructor runs that table's own InitClass to create
        ' its columns.
        Me.tableOrders = New OrdersDataTable()
        Me.Tables.Add(Me.tableOrders)
        Me.tableOrdersDetails = New OrdersDetailsDataTable()
        Me.Tables.Add(Me.tableOrdersDetails)

        ' The relation puts a unique constraint on Orders.OrderID and a foreign key on the lines
        ' whose default rules cascade: the OrderID an insert gets from the database is copied down
        ' to the order's new lines, and deleting an order marks its lines deleted too.
        Me.Relations.Add("Orders_OrdersDetails", New DataColumn() {Me.tableOrders.OrderIDColumn}, New DataColumn() {Me.tableOrdersDetails.OrderIDColumn})
        ' When the data set is written as XML, each order's lines are written inside that order's
        ' element instead of as a separate list.
        Me.Relations("Orders_OrdersDetails").Nested = True

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "OrdersDataAdapter")
        ' ExtendedProperties is a keyed collection, so each key here can be added only once per
        ' data set.
        Me.ExtendedProperties.Add("DataSetName", "OrdersDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrdersDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "Orders")
        Me.ExtendedProperties.Add("ObjectDescription", "Orders")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' The base Clone copies tables and relations but not this class's typed fields. InitVars then
    ''' points Orders and OrdersDetails at the tables the clone really holds, so they do not refer
    ''' to other tables.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As OrdersDataSet = CType(MyBase.Clone, OrdersDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks each table up by name and rebinds its column fields. A table missing under that name
    ''' leaves its field Nothing and skips its InitVars. A table of that name that is not of the
    ''' typed class makes the CType throw.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableOrders = CType(MyBase.Tables("Orders"), OrdersDataTable)
        If (Not Me.tableOrders Is Nothing) Then
            Me.tableOrders.InitVars()
        End If
        Me.tableOrdersDetails = CType(MyBase.Tables("OrdersDetails"), OrdersDetailsDataTable)
        If (Not Me.tableOrdersDetails Is Nothing) Then
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Tables and relations are rebuilt by the constructors, so the designer is told not to write
    ''' them out as properties.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Relations are created in InitClass, or they come from the merged XML, so they are not
    ''' persisted as a property either.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' By the ShouldSerialize naming pattern, the designer reads this as "do not persist the Orders
    ''' property".
    ''' </summary>
    Private Function ShouldSerializeOrders() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function

    Partial Public Class OrdersDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Every column field is set by name, in InitClass and again in InitVars. A field stays
        ''' Nothing when the table has no column of that name, and the matching Column property then
        ''' returns Nothing too.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnEmployeeID As DataColumn
        Private columnSalesRepID As DataColumn
        Private columnCompanyID As DataColumn
        Private columnCompanyName As DataColumn
        Private columnFreightCompanyID As DataColumn
        Private columnFreightCompanyDescription As DataColumn
        Private columnOrdersLocationID As DataColumn
        Private columnOrdersLocationDescription As DataColumn
        Private columnCreditReasonID As DataColumn
        Private columnCreditReasonDescription As DataColumn
        Private columnCreditInvoiceNum As DataColumn
        Private columnCreditNote As DataColumn
        Private columnOrderNo As DataColumn
        Private columnOrderedDate As DataColumn
        Private columnOrderDiscount As DataColumn
        Private columnOrderTotalWeight As DataColumn
        Private columnOrderTotalCost As DataColumn
        Private columnOrderTotalCostWithDiscount As DataColumn
        Private columnOrderInstructions As DataColumn
        Private columnOrderNote As DataColumn
        Private columnOrderCartonCount As DataColumn
        Private columnOrderHookCount As DataColumn
        Private columnOrderHalfPackaged As DataColumn
        Private columnOrderPackaged As DataColumn
        Private columnOrderPickup As DataColumn
        Private columnOrderCheckoutDate As DataColumn
        Private columnOrderDelivery As DataColumn
        Private columnOrderReady As DataColumn
        Private columnOrderExported As DataColumn
        Private columnOrderPrinted As DataColumn
        Private columnOrderSlip As DataColumn
        Private columnOrderAccountID As DataColumn
        Private columnOrderInactive As DataColumn
        Private columnOrderLocked As DataColumn
        Private columnOrderLockDateTime As DataColumn
        Private columnOrderTotalItemOrdered As DataColumn
        Private columnOrderTotalItemPicked As DataColumn
        Private columnOrderTotalItemPickedWeight As DataColumn

        ''' <summary>
        ''' The name "Orders" is the one that the data set's InitVars and ReadXmlSerializable look
        ''' up, so it must not change on its own.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Orders")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns and rows. InitVars then binds the typed fields
        ''' to those restored columns.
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
            ' Each setting is copied only when the source table overrides its data set's value.
            ' Otherwise it is left unset, so the new table takes the value of the data set it is
            ' added to.
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Cultures are compared by name, so two distinct culture objects for the same culture
            ' count as equal and no override is made.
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

        ''' <summary>
        ''' This is the same as Rows.Count, so rows marked Deleted but not yet accepted are counted
        ''' too.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The parent column of the Orders_OrdersDetails relation, which gives it a unique
        ''' constraint: two orders with the same OrderID cannot both be in the table.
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

        Public ReadOnly Property SalesRepIDColumn() As DataColumn
            Get
                Return columnSalesRepID
            End Get
        End Property

        ''' <summary>
        ''' The key behind CompanyName. ReadRowOrders keeps its loaded value, as it does for the
        ''' other stored keys, for the concurrency check.
        ''' </summary>
        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return columnCompanyID
            End Get
        End Property

        ''' <summary>
        ''' Filled by LoadOrders from the left join on CompanyID, and only when the order row
        ''' exists. ReadRowOrders keeps no original for it, or for the other description columns.
        ''' </summary>
        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return columnCompanyName
            End Get
        End Property

        ''' <summary>
        ''' LoadOrders joins this key to fetch FreightCompanyDescription, just as it does with
        ''' CompanyID for CompanyName.
        ''' </summary>
        Public ReadOnly Property FreightCompanyIDColumn() As DataColumn
            Get
                Return columnFreightCompanyID
            End Get
        End Property

        ''' <summary>
        ''' Like CompanyName, this is filled from the join in LoadOrders and is not among the values
        ''' kept before a save.
        ''' </summary>
        Public ReadOnly Property FreightCompanyDescriptionColumn() As DataColumn
            Get
                Return columnFreightCompanyDescription
            End Get
        End Property

        ''' <summary>
        ''' LoadOrders joins this key to fetch OrdersLocationDescription.
        ''' </summary>
        Public ReadOnly Property OrdersLocationIDColumn() As DataColumn
            Get
                Return columnOrdersLocationID
            End Get
        End Property

        Public ReadOnly Property OrdersLocationDescriptionColumn() As DataColumn
            Get
                Return columnOrdersLocationDescription
            End Get
        End Property

        ''' <summary>
        ''' LoadOrders joins this key to fetch CreditReasonDescription.
        ''' </summary>
        Public ReadOnly Property CreditReasonIDColumn() As DataColumn
            Get
                Return columnCreditReasonID
            End Get
        End Property

        Public ReadOnly Property CreditReasonDescriptionColumn() As DataColumn
            Get
                Return columnCreditReasonDescription
            End Get
        End Property

        Public ReadOnly Property CreditInvoiceNumColumn() As DataColumn
            Get
                Return columnCreditInvoiceNum
            End Get
        End Property

        Public ReadOnly Property CreditNoteColumn() As DataColumn
            Get
                Return columnCreditNote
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

        ''' <summary>
        ''' ReadRowOrders keeps this column's loaded value in m__OrderDiscountOriginal before a
        ''' save.
        ''' </summary>
        Public ReadOnly Property OrderDiscountColumn() As DataColumn
            Get
                Return columnOrderDiscount
            End Get
        End Property

        ''' <summary>
        ''' Like the other total columns, this one is not among the values that ReadRowOrders keeps
        ''' for the concurrency check. The load steps run GetOrderTotalWeight for each order before
        ''' adding it.
        ''' </summary>
        Public ReadOnly Property OrderTotalWeightColumn() As DataColumn
            Get
                Return columnOrderTotalWeight
            End Get
        End Property

        ''' <summary>
        ''' No load step shown reads this column, and ReadRowOrders keeps no original for it.
        ''' </summary>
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

        Public ReadOnly Property OrderDeliveryColumn() As DataColumn
            Get
                Return columnOrderDelivery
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

        Public ReadOnly Property OrderPrintedColumn() As DataColumn
            Get
                Return columnOrderPrinted
            End Get
        End Property

        Public ReadOnly Property OrderSlipColumn() As DataColumn
            Get
                Return columnOrderSlip
            End Get
        End Property

        Public ReadOnly Property OrderAccountIDColumn() As DataColumn
            Get
                Return columnOrderAccountID
            End Get
        End Property

        Public ReadOnly Property OrderInactiveColumn() As DataColumn
            Get
                Return columnOrderInactive
            End Get
        End Property

        Public ReadOnly Property OrderLockedColumn() As DataColumn
            Get
                Return columnOrderLocked
            End Get
        End Property

        ''' <summary>
        ''' ReadRowOrders keeps this column's loaded value, together with OrderLocked, before a
        ''' save.
        ''' </summary>
        Public ReadOnly Property OrderLockDateTimeColumn() As DataColumn
            Get
                Return columnOrderLockDateTime
            End Get
        End Property

        ''' <summary>
        ''' The load steps run GetOrderTotalItemOrdered before an order is added. The column is not
        ''' among the values kept for the concurrency check.
        ''' </summary>
        Public ReadOnly Property OrderTotalItemOrderedColumn() As DataColumn
            Get
                Return columnOrderTotalItemOrdered
            End Get
        End Property

        Public ReadOnly Property OrderTotalItemPickedColumn() As DataColumn
            Get
                Return columnOrderTotalItemPicked
            End Get
        End Property

        ''' <summary>
        ''' The load steps run GetOrderTotalItemPickedWeight before an order is added.
        ''' </summary>
        Public ReadOnly Property OrderTotalItemPickedWeightColumn() As DataColumn
            Get
                Return columnOrderTotalItemPickedWeight
            End Get
        End Property

        ''' <summary>
        ''' The index is a position in Rows, not an OrderID. An index outside 0 to Count - 1 throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersRow
            Get
                Return CType(Me.Rows(index), OrdersRow)
            End Get
        End Property

        ''' <summary>
        ''' With constraints enforced, adding a row whose OrderID is already present throws, because
        ''' of the unique constraint the relation puts on this column.
        ''' </summary>
        Public Overloads Sub AddOrdersRow(ByVal row As OrdersRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Returns Nothing when no row has this key.
        ''' </summary>
        Public Function FindByOrderID(ByVal orderID As Integer) As OrdersRow
            ' Rows.Find searches by the table's primary key, so the single value given must match
            ' a one-column key.
            Return CType(Me.Rows.Find(New Object() {orderID}), OrdersRow)
        End Function

        ''' <summary>
        ''' Enumerates the same rows as Rows. Deleted rows are included, and reading their current
        ''' values throws, which is why ReadRowOrders reads a deleted order through a copy of its
        ''' original values.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Rebinds the typed column fields to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDataTable = CType(MyBase.Clone, OrdersDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Binds each field to the column of that name. It must run again whenever the columns are
        ''' replaced, as they are after a merge or clone.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnEmployeeID = MyBase.Columns("EmployeeID")
            Me.columnSalesRepID = MyBase.Columns("SalesRepID")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnFreightCompanyID = MyBase.Columns("FreightCompanyID")
            Me.columnFreightCompanyDescription = MyBase.Columns("FreightCompanyDescription")
            Me.columnOrdersLocationID = MyBase.Columns("OrdersLocationID")
            Me.columnOrdersLocationDescription = MyBase.Columns("OrdersLocationDescription")
            Me.columnCreditReasonID = MyBase.Columns("CreditReasonID")
            Me.columnCreditReasonDescription = MyBase.Columns("CreditReasonDescription")
            Me.columnCreditInvoiceNum = MyBase.Columns("CreditInvoiceNum")
            Me.columnCreditNote = MyBase.Columns("CreditNote")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnOrderDiscount = MyBase.Columns("OrderDiscount")
            Me.columnOrderTotalWeight = MyBase.Columns("OrderTotalWeight")
            Me.columnOrderTotalCost = MyBase.Columns("OrderTotalCost")
            Me.columnOrderTotalCostWithDiscount = MyBase.Columns("OrderTotalCostWithDiscount")
            Me.columnOrderInstructions = MyBase.Columns("OrderInstructions")
            Me.columnOrderNote = MyBase.Columns("OrderNote")
            Me.columnOrderCartonCount = MyBase.Columns("OrderCartonCount")
            Me.columnOrderHookCount = MyBase.Columns("OrderHookCount")
            Me.columnOrderHalfPackaged = MyBase.Columns("OrderHalfPackaged")
            Me.columnOrderPackaged = MyBase.Columns("OrderPackaged")
            Me.columnOrderPickup = MyBase.Columns("OrderPickup")
            Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
            Me.columnOrderDelivery = MyBase.Columns("OrderDelivery")
            Me.columnOrderReady = MyBase.Columns("OrderReady")
            Me.columnOrderExported = MyBase.Columns("OrderExported")
            Me.columnOrderPrinted = MyBase.Columns("OrderPrinted")
            Me.columnOrderSlip = MyBase.Columns("OrderSlip")
            Me.columnOrderAccountID = MyBase.Columns("OrderAccountID")
            Me.columnOrderInactive = MyBase.Columns("OrderInactive")
            Me.columnOrderLocked = MyBase.Columns("OrderLocked")
            Me.columnOrderLockDateTime = MyBase.Columns("OrderLockDateTime")
            Me.columnOrderTotalItemOrdered = MyBase.Columns("OrderTotalItemOrdered")
            Me.columnOrderTotalItemPicked = MyBase.Columns("OrderTotalItemPicked")
            Me.columnOrderTotalItemPickedWeight = MyBase.Columns("OrderTotalItemPickedWeight")
        End Sub

    End Class

    Partial Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Set by name in InitClass and InitVars, like the Orders column fields. A field stays
        ''' Nothing if its column is absent.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnProductID As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnCyhperType As DataColumn
        Private columnCompanyTypeDesc As DataColumn
        Private columnProductType As DataColumn
        Private columnProductPackaging As DataColumn
        Private columnProductCost As DataColumn
        Private columnProductTax As DataColumn
        Private columnOrderItemWeightBased As DataColumn
        Private columnOrderItemType As DataColumn
        Private columnItemUnitPrice As DataColumn
        Private columnItemQuantity As DataColumn
        Private columnItemTotalPrice As DataColumn
        Private columnItemtotalCost As DataColumn
        Private columnOrderItemWeight As DataColumn
        Private columnOrderItemQuantity As DataColumn
        Private columnProductPick As DataColumn
        Private columnPriceChangeReason As DataColumn
        Private columnOrderItemNote As DataColumn
        Private columnInPickingList As DataColumn
        Private columnOrderDetailsID As DataColumn
        Private columnOrderItemPickInfo As DataColumn
        Private columnOrderItemStatusCode As DataColumn
        Private columnOrderItemReady As DataColumn

        ''' <summary>
        ''' The name "OrdersDetails" is the one the data set looks up in InitVars and in the XML
        ''' read.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns and rows. InitVars then rebinds the fields to
        ''' them.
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
            ' As with Orders, a setting is copied only where the source table overrides its data
            ' set's value.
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

        ''' <summary>
        ''' Counts every row in Rows, including lines marked Deleted and not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The child side of Orders_OrdersDetails. The foreign key copies a new OrderID from the
        ''' order down to its lines, and with constraints enforced it rejects a line whose OrderID
        ''' has no order.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return columnOrderID
            End Get
        End Property

        ''' <summary>
        ''' The second part of the key that FindByOrderIDProductID searches, after OrderID.
        ''' </summary>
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

        ''' <summary>
        ''' ScanLoadOrdersdetails fills this from the last field of the line scan.
        ''' </summary>
        Public ReadOnly Property CyhperTypeColumn() As DataColumn
            Get
                Return columnCyhperType
            End Get
        End Property

        Public ReadOnly Property CompanyTypeDescColumn() As DataColumn
            Get
                Return columnCompanyTypeDesc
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

        Public ReadOnly Property ProductCostColumn() As DataColumn
            Get
                Return columnProductCost
            End Get
        End Property

        Public ReadOnly Property ProductTaxColumn() As DataColumn
            Get
                Return columnProductTax
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightBasedColumn() As DataColumn
            Get
                Return columnOrderItemWeightBased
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
        ''' The line scan does not read this column. AddRowOrdersdetails sets it from
        ''' m_ItemTotalPrice just before the line is added.
        ''' </summary>
        Public ReadOnly Property ItemTotalPriceColumn() As DataColumn
            Get
                Return columnItemTotalPrice
            End Get
        End Property

        ''' <summary>
        ''' Set by AddRowOrdersdetails from m_ItemtotalCost, never from the scan.
        ''' </summary>
        Public ReadOnly Property ItemtotalCostColumn() As DataColumn
            Get
                Return columnItemtotalCost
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

        Public ReadOnly Property ProductPickColumn() As DataColumn
            Get
                Return columnProductPick
            End Get
        End Property

        Public ReadOnly Property PriceChangeReasonColumn() As DataColumn
            Get
                Return columnPriceChangeReason
            End Get
        End Property

        Public ReadOnly Property OrderItemNoteColumn() As DataColumn
            Get
                Return columnOrderItemNote
            End Get
        End Property

        Public ReadOnly Property InPickingListColumn() As DataColumn
            Get
                Return columnInPickingList
            End Get
        End Property

        ''' <summary>
        ''' Read from the scan with the other line fields, but it is not part of the key that
        ''' FindByOrderIDProductID uses.
        ''' </summary>
        Public ReadOnly Property OrderDetailsIDColumn() As DataColumn
            Get
                Return columnOrderDetailsID
            End Get
        End Property

        Public ReadOnly Property OrderItemPickInfoColumn() As DataColumn
            Get
                Return columnOrderItemPickInfo
            End Get
        End Property

        Public ReadOnly Property OrderItemStatusCodeColumn() As DataColumn
            Get
                Return columnOrderItemStatusCode
            End Get
        End Property

        Public ReadOnly Property OrderItemReadyColumn() As DataColumn
            Get
                Return columnOrderItemReady
            End Get
        End Property

        ''' <summary>
        ''' The index is a position in Rows. A position past the end throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' These typed events are raised by the overrides below only when a handler is attached.
        ''' They carry the row already cast to OrdersDetailsRow.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        ''' <summary>
        ''' With constraints enforced, the line's OrderID must already be present in Orders, so the
        ''' order row has to be added first, as LoadTableOrders does before LoadChildOrdersdetails.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Returns Nothing when no row has this key.
        ''' </summary>
        Public Function FindByOrderIDProductID(ByVal orderID As Integer, ByVal productID As Integer) As OrdersDetailsRow
            ' Key values go in the order OrderID, then ProductID. For example,
            ' FindByOrderIDProductID(10, 7) returns the line for product 7 in order 10, or
            ' Nothing.
            Return CType(Me.Rows.Find(New Object() {orderID, productID}), OrdersDetailsRow)
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Rebinds the typed column fields to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        Friend Sub InitVars()
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnCyhperType = MyBase.Columns("CyhperType")
            Me.columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
            Me.columnProductType = MyBase.Columns("ProductType")
            Me.columnProductPackaging = MyBase.Columns("ProductPackaging")
            Me.columnProductCost = MyBase.Columns("ProductCost")
            Me.columnProductTax = MyBase.Columns("ProductTax")
            Me.columnOrderItemWeightBased = MyBase.Columns("OrderItemWeightBased")
            Me.columnOrderItemType = MyBase.Columns("OrderItemType")
            Me.columnItemUnitPrice = MyBase.Columns("ItemUnitPrice")
            Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
            Me.columnItemTotalPrice = MyBase.Columns("ItemTotalPrice")
            Me.columnItemtotalCost = MyBase.Columns("ItemtotalCost")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
            Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
            Me.columnProductPick = MyBase.Columns("ProductPick")
            Me.columnPriceChangeReason = MyBase.Columns("PriceChangeReason")
            Me.columnOrderItemNote = MyBase.Columns("OrderItemNote")
            Me.columnInPickingList = MyBase.Columns("InPickingList")
            Me.columnOrderDetailsID = MyBase.Columns("OrderDetailsID")
            Me.columnOrderItemPickInfo = MyBase.Columns("OrderItemPickInfo")
            Me.columnOrderItemStatusCode = MyBase.Columns("OrderItemStatusCode")
            Me.columnOrderItemReady = MyBase.Columns("OrderItemReady")
        End Sub

        ''' <summary>
        ''' The new row is detached and holds column defaults until it is added through
        ''' AddOrdersDetailsRow.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Return CType(Me.NewRow, OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' NewRow builds rows through this override, which is why the CType in NewOrdersDetailsRow
        ''' and in Item succeeds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this type when it creates row arrays, so arrays of this table's rows hold
        ''' OrdersDetailsRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The base handlers run first, so the untyped RowChanged event is raised before the typed
        ''' one, and both see the same row state.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.OrdersDetailsRowChangedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.OrdersDetailsRowChangingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' After a line is deleted, the order it belonged to is marked Modified when it was
        ''' Unchanged, so that changes gathered from the data set include the order as well as its
        ''' removed line.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            ' A deleted row has no Current version, so the parent is found through the Original
            ' one.
            Dim parentRow As DataRow = e.Row.GetParentRow("Orders_OrdersDetails", DataRowVersion.Original)
            ' An order already Added, Modified or Deleted is left as it is, because only an
            ' Unchanged order needs marking. For example, order 10 Unchanged with one of its lines
            ' deleted ends up Modified.
            If (Not (parentRow) Is Nothing AndAlso parentRow.RowState = DataRowState.Unchanged) Then
                ' Assigning the first column its own value changes no data, but it moves the row
                ' from Unchanged to Modified.
                parentRow(0) = parentRow(0)
            End If
            If (Not Me.OrdersDetailsRowDeletedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the row is marked Deleted, so handlers can still read its current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.OrdersDetailsRowDeletingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove leaves the row Detached instead of Deleted, so it does not carry a pending
        ''' delete the way a deleted row does.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

End Class
