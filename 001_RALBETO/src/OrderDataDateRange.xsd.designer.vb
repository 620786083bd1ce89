Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable()> _
Public Class OrderDataDateRangeDataSet
    Inherits Global.System.Data.DataSet

    Private tableOrders As OrdersDataTable

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Orders() As OrdersDataTable
        Get
            Return Me.tableOrders
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        Me.Reset()
        Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
        ds.ReadXml(reader)
        If (Not (ds.Tables("Orders")) Is Nothing) Then
            Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
        Me.InitVars()
    End Sub

    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        Dim schema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Not (schema) Is Nothing) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(schema)))
            If (Not (ds.Tables("Orders")) Is Nothing) Then
                Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.InitClass()
        End If
        Me.GetSerializationData(info, context)
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "OrderDataDateRangeDataSet"
        Me.Namespace = "http://www.tempuri.org/OrderDataDateRange"
        Me.tableOrders = New OrdersDataTable()
        Me.Tables.Add(Me.tableOrders)
        Me.ExtendedProperties.Add("DataAdapterName", "OrderDataDateRangeDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2068")
        Me.ExtendedProperties.Add("DataSetName", "OrderDataDateRangeDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrderDataDateRangeDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "OrderDataDateRange")
        Me.ExtendedProperties.Add("ObjectDescription", "OrderDataDateRange")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "Orders")
    End Sub

    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As OrderDataDateRangeDataSet = CType(MyBase.Clone(), OrderDataDateRangeDataSet)
        cln.InitVars()
        Return cln
    End Function

    Friend Sub InitVars()
        Me.tableOrders = CType(Me.Tables("Orders"), OrdersDataTable)
        If (Not (Me.tableOrders) Is Nothing) Then
            Me.tableOrders.InitVars()
        End If
    End Sub

    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeOrders() As Boolean
        Return False
    End Function

    Public Delegate Sub OrdersRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersRowChangeEvent)

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable()> _
    Public Class OrdersDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        Private columnOrderID As Global.System.Data.DataColumn

        Private columnOrderAccountID As Global.System.Data.DataColumn

        Private columnEmployeeFirstName As Global.System.Data.DataColumn

        Private columnEmployeeLastName As Global.System.Data.DataColumn

        Private columnCompanyCode As Global.System.Data.DataColumn

        Private columnCompanyName As Global.System.Data.DataColumn

        Private columnCompanyTruckRunNo As Global.System.Data.DataColumn

        Private columnOrderNo As Global.System.Data.DataColumn

        Private columnOrderedDate As Global.System.Data.DataColumn

        Private columnOrderCheckoutDate As Global.System.Data.DataColumn

        Private columnOrderNote As Global.System.Data.DataColumn

        Private columnOrderDiscount As Global.System.Data.DataColumn

        Private columnOrderTotalWeight As Global.System.Data.DataColumn

        Private columnOrderTotalCost As Global.System.Data.DataColumn

        Private columnOrderTotalCostWithDiscount As Global.System.Data.DataColumn

        Private columnOrderPackaged As Global.System.Data.DataColumn

        Private columnOrderHalfPackaged As Global.System.Data.DataColumn

        Private columnOrderInactive As Global.System.Data.DataColumn

        Private columnOrderReady As Global.System.Data.DataColumn

        Private columnOrderExported As Global.System.Data.DataColumn

        Friend Sub New()
            MyBase.New("Orders")
            Me.InitClass()
        End Sub

        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New(table.TableName)
            If Not (table.CaseSensitive = table.DataSet.CaseSensitive) Then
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

        Public ReadOnly Property OrderIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderID
            End Get
        End Property

        Public ReadOnly Property OrderAccountIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderAccountID
            End Get
        End Property

        Public ReadOnly Property EmployeeFirstNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmployeeFirstName
            End Get
        End Property

        Public ReadOnly Property EmployeeLastNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmployeeLastName
            End Get
        End Property

        Public ReadOnly Property CompanyCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCompanyCode
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyTruckRunNoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCompanyTruckRunNo
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderNo
            End Get
        End Property

        Public ReadOnly Property OrderedDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderedDate
            End Get
        End Property

        Public ReadOnly Property OrderCheckoutDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderCheckoutDate
            End Get
        End Property

        Public ReadOnly Property OrderNoteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderNote
            End Get
        End Property

        Public ReadOnly Property OrderDiscountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderDiscount
            End Get
        End Property

        Public ReadOnly Property OrderTotalWeightColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderTotalWeight
            End Get
        End Property

        Public ReadOnly Property OrderTotalCostColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderTotalCost
            End Get
        End Property

        Public ReadOnly Property OrderTotalCostWithDiscountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderTotalCostWithDiscount
            End Get
        End Property

        Public ReadOnly Property OrderPackagedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderPackaged
            End Get
        End Property

        Public ReadOnly Property OrderHalfPackagedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderHalfPackaged
            End Get
        End Property

        Public ReadOnly Property OrderInactiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderInactive
            End Get
        End Property

        Public ReadOnly Property OrderReadyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderReady
            End Get
        End Property

        Public ReadOnly Property OrderExportedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrderExported
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As OrdersRow
            Get
                Return CType(Me.Rows(index), OrdersRow)
            End Get
        End Property

        Public Event OrdersRowChanged As OrdersRowChangeEventHandler

        Public Event OrdersRowChanging As OrdersRowChangeEventHandler

        Public Event OrdersRowDeleted As OrdersRowChangeEventHandler

        Public Event OrdersRowDeleting As OrdersRowChangeEventHandler

        Public Overloads Sub AddOrdersRow(ByVal row As OrdersRow)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddOrdersRow(ByVal orderID As Integer, ByVal orderAccountID As String, ByVal employeeFirstName As String, ByVal employeeLastName As String, ByVal companyCode As String, ByVal companyName As String, ByVal companyTruckRunNo As Integer, ByVal orderNo As String, ByVal orderedDate As Date, ByVal orderCheckoutDate As Date, ByVal orderNote As String, ByVal orderDiscount As Decimal, ByVal orderTotalWeight As Decimal, ByVal orderTotalCost As Decimal, ByVal orderTotalCostWithDiscount As Decimal, ByVal orderPackaged As Boolean, ByVal orderHalfPackaged As Boolean, ByVal orderInactive As Boolean, ByVal orderReady As Boolean, ByVal orderExported As Boolean) As OrdersRow
            Dim rowOrdersRow As OrdersRow = CType(Me.NewRow, OrdersRow)
            rowOrdersRow.ItemArray = New Object() {orderID, orderAccountID, employeeFirstName, employeeLastName, companyCode, companyName, companyTruckRunNo, orderNo, orderedDate, orderCheckoutDate, orderNote, orderDiscount, orderTotalWeight, orderTotalCost, orderTotalCostWithDiscount, orderPackaged, orderHalfPackaged, orderInactive, orderReady, orderExported}
            Me.Rows.Add(rowOrdersRow)
            Return rowOrdersRow
        End Function

        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As OrdersDataTable = CType(MyBase.Clone(), OrdersDataTable)
            cln.InitVars()
            Return cln
        End Function

        Friend Sub InitVars()
            Me.columnOrderID = Me.Columns("OrderID")
            Me.columnOrderAccountID = Me.Columns("OrderAccountID")
            Me.columnEmployeeFirstName = Me.Columns("EmployeeFirstName")
            Me.columnEmployeeLastName = Me.Columns("EmployeeLastName")
            Me.columnCompanyCode = Me.Columns("CompanyCode")
            Me.columnCompanyName = Me.Columns("CompanyName")
            Me.columnCompanyTruckRunNo = Me.Columns("CompanyTruckRunNo")
            Me.columnOrderNo = Me.Columns("OrderNo")
            Me.columnOrderedDate = Me.Columns("OrderedDate")
            Me.columnOrderCheckoutDate = Me.Columns("OrderCheckoutDate")
            Me.columnOrderNote = Me.Columns("OrderNote")
            Me.columnOrderDiscount = Me.Columns("OrderDiscount")
            Me.columnOrderTotalWeight = Me.Columns("OrderTotalWeight")
            Me.columnOrderTotalCost = Me.Columns("OrderTotalCost")
            Me.columnOrderTotalCostWithDiscount = Me.Columns("OrderTotalCostWithDiscount")
            Me.columnOrderPackaged = Me.Columns("OrderPackaged")
            Me.columnOrderHalfPackaged = Me.Columns("OrderHalfPackaged")
            Me.columnOrderInactive = Me.Columns("OrderInactive")
            Me.columnOrderReady = Me.Columns("OrderReady")
            Me.columnOrderExported = Me.Columns("OrderExported")
        End Sub

        Public Sub InitClass()
            Me.columnOrderID = New Global.System.Data.DataColumn("OrderID", GetType(Integer), "", Global.System.Data.MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            Me.columnOrderID.DefaultValue = Global.System.Convert.DBNull
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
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
            Me.columnOrderAccountID = New Global.System.Data.DataColumn("OrderAccountID", GetType(String), "", Global.System.Data.MappingType.Element)
            Me.columnOrderAccountID.Caption = "Order Account ID"
            Me.columnOrderAccountID.MaxLength = 50
            Me.columnOrderAccountID.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnEmployeeFirstName = New Global.System.Data.DataColumn("EmployeeFirstName", GetType(String), "", Global.System.Data.MappingType.Element)
            Me.columnEmployeeFirstName.Caption = "Employee First Name"
            Me.columnEmployeeFirstName.MaxLength = 50
            Me.columnEmployeeFirstName.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnEmployeeLastName = New Global.System.Data.DataColumn("EmployeeLastName", GetType(String), "", Global.System.Data.MappingType.Element)
            Me.columnEmployeeLastName.Caption = "Employee Last Name"
            Me.columnEmployeeLastName.MaxLength = 50
            Me.columnEmployeeLastName.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnCompanyCode = New Global.System.Data.DataColumn("CompanyCode", GetType(String), "", Global.System.Data.MappingType.Element)
            Me.columnCompanyCode.Caption = "Company Code"
            Me.columnCompanyCode.MaxLength = 20
            Me.columnCompanyCode.DefaultValue = Global.System.Convert.DBNull
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyCode.ExtendedProperties.Add("Description", "Company Code")
            Me.columnCompanyCode.ExtendedProperties.Add("Length", "20")
            Me.columnCompanyCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyCode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("RightTrim", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCode")
            Me.Columns.Add(Me.columnCompanyCode)
            Me.columnCompanyName = New Global.System.Data.DataColumn("CompanyName", GetType(String), "", Global.System.Data.MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnCompanyTruckRunNo = New Global.System.Data.DataColumn("CompanyTruckRunNo", GetType(Integer), "", Global.System.Data.MappingType.Element)
            Me.columnCompanyTruckRunNo.Caption = "Company Truck Run No"
            Me.columnCompanyTruckRunNo.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderNo = New Global.System.Data.DataColumn("OrderNo", GetType(String), "", Global.System.Data.MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
            Me.columnOrderNo.MaxLength = 24
            Me.columnOrderNo.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderedDate = New Global.System.Data.DataColumn("OrderedDate", GetType(Date), "", Global.System.Data.MappingType.Element)
            Me.columnOrderedDate.Caption = "Ordered Date"
            Me.columnOrderedDate.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderCheckoutDate = New Global.System.Data.DataColumn("OrderCheckoutDate", GetType(Date), "", Global.System.Data.MappingType.Element)
            Me.columnOrderCheckoutDate.Caption = "Order Checkout Date"
            Me.columnOrderCheckoutDate.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderNote = New Global.System.Data.DataColumn("OrderNote", GetType(String), "", Global.System.Data.MappingType.Element)
            Me.columnOrderNote.Caption = "Order Note"
            Me.columnOrderNote.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderNote.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderNote.ExtendedProperties.Add("DomainType", "NoteType")
            Me.columnOrderNote.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderNote.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderNote.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderNote.ExtendedProperties.Add("Deklarit.InternalName", "OrderNote")
            Me.Columns.Add(Me.columnOrderNote)
            Me.columnOrderDiscount = New Global.System.Data.DataColumn("OrderDiscount", GetType(Decimal), "", Global.System.Data.MappingType.Element)
            Me.columnOrderDiscount.Caption = "Order Discount"
            Me.columnOrderDiscount.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderTotalWeight = New Global.System.Data.DataColumn("OrderTotalWeight", GetType(Decimal), "", Global.System.Data.MappingType.Element)
            Me.columnOrderTotalWeight.Caption = "Order Total Weight"
            Me.columnOrderTotalWeight.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderTotalCost = New Global.System.Data.DataColumn("OrderTotalCost", GetType(Decimal), "", Global.System.Data.MappingType.Element)
            Me.columnOrderTotalCost.Caption = "Order Total Cost"
            Me.columnOrderTotalCost.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderTotalCostWithDiscount = New Global.System.Data.DataColumn("OrderTotalCostWithDiscount", GetType(Decimal), "", Global.System.Data.MappingType.Element)
            Me.columnOrderTotalCostWithDiscount.Caption = "Order Total Cost With Discount"
            Me.columnOrderTotalCostWithDiscount.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderPackaged = New Global.System.Data.DataColumn("OrderPackaged", GetType(Boolean), "", Global.System.Data.MappingType.Element)
            Me.columnOrderPackaged.Caption = "Order Packaged"
            Me.columnOrderPackaged.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderHalfPackaged = New Global.System.Data.DataColumn("OrderHalfPackaged", GetType(Boolean), "", Global.System.Data.MappingType.Element)
            Me.columnOrderHalfPackaged.Caption = "Order Half Packaged"
            Me.columnOrderHalfPackaged.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderInactive = New Global.System.Data.DataColumn("OrderInactive", GetType(Boolean), "", Global.System.Data.MappingType.Element)
            Me.columnOrderInactive.Caption = "Order Inactive"
            Me.columnOrderInactive.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderReady = New Global.System.Data.DataColumn("OrderReady", GetType(Boolean), "", Global.System.Data.MappingType.Element)
            Me.columnOrderReady.Caption = "Order Ready"
            Me.columnOrderReady.DefaultValue = Global.System.Convert.DBNull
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
            Me.columnOrderExported = New Global.System.Data.DataColumn("OrderExported", GetType(Boolean), "", Global.System.Data.MappingType.Element)
            Me.columnOrderExported.Caption = "Order Exported"
            Me.columnOrderExported.DefaultValue = Global.System.Convert.DBNull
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
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "Orders")
        End Sub

        Public Function NewOrdersRow() As OrdersRow
            Dim rowOrdersRow As OrdersRow = CType(Me.NewRow, OrdersRow)
            Return rowOrdersRow
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New OrdersRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(OrdersRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.OrdersRowChangedEvent) Is Nothing) Then
                RaiseEvent OrdersRowChanged(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.OrdersRowChangingEvent) Is Nothing) Then
                RaiseEvent OrdersRowChanging(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.OrdersRowDeletedEvent) Is Nothing) Then
                RaiseEvent OrdersRowDeleted(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.OrdersRowDeletingEvent) Is Nothing) Then
                RaiseEvent OrdersRowDeleting(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        Public Sub RemoveOrdersRow(ByVal row As OrdersRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class OrdersRow
        Inherits Global.System.Data.DataRow

        Private tableOrders As OrdersDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrders = CType(Me.Table, OrdersDataTable)
        End Sub

        Public Property OrderID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderIDColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableOrders.OrderIDColumn) = value
            End Set
        End Property

        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderIDColumn)
        End Function

        Public Sub SetOrderIDNull()
            Me(Me.tableOrders.OrderIDColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderAccountID() As String
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderAccountIDColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderAccountIDColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property EmployeeFirstName() As String
            Get
                Try
                    Return CType(Me(Me.tableOrders.EmployeeFirstNameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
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
            Me(Me.tableOrders.EmployeeFirstNameColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property EmployeeLastName() As String
            Get
                Try
                    Return CType(Me(Me.tableOrders.EmployeeLastNameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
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
            Me(Me.tableOrders.EmployeeLastNameColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property CompanyCode() As String
            Get
                Try
                    Return CType(Me(Me.tableOrders.CompanyCodeColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrders.CompanyCodeColumn) = value
            End Set
        End Property

        Public Function IsCompanyCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CompanyCodeColumn)
        End Function

        Public Sub SetCompanyCodeNull()
            Me(Me.tableOrders.CompanyCodeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    Return CType(Me(Me.tableOrders.CompanyNameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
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
            Me(Me.tableOrders.CompanyNameColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property CompanyTruckRunNo() As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrders.CompanyTruckRunNoColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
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
            Me(Me.tableOrders.CompanyTruckRunNoColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderNo() As String
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderNoColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrders.OrderNoColumn) = value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            Me(Me.tableOrders.OrderNoColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderedDate() As Date
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderedDateColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderedDateColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderCheckoutDate() As Date
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderCheckoutDateColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderCheckoutDateColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderNote() As String
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderNoteColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrders.OrderNoteColumn) = value
            End Set
        End Property

        Public Function IsOrderNoteNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderNoteColumn)
        End Function

        Public Sub SetOrderNoteNull()
            Me(Me.tableOrders.OrderNoteColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderDiscount() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderDiscountColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderDiscount because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderDiscountColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderTotalWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderTotalWeightColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderTotalWeight because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderTotalWeightColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderTotalCost() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderTotalCostColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderTotalCost because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderTotalCostColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderTotalCostWithDiscount() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderTotalCostWithDiscountColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderTotalCostWithDiscount because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderTotalCostWithDiscountColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderPackaged() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderPackagedColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderPackaged because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderPackagedColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderHalfPackaged() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderHalfPackagedColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderHalfPackaged because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderHalfPackagedColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderInactive() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderInactiveColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderInactive because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderInactiveColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderReady() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderReadyColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderReady because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderReadyColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property OrderExported() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderExportedColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderExported because it is DBNull.", e)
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
            Me(Me.tableOrders.OrderExportedColumn) = Global.System.Convert.DBNull
        End Sub
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class OrdersRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As OrdersRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As OrdersRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As OrdersRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
