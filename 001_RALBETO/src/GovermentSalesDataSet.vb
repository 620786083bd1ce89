' Defines a strongly typed DataSet holding one table, OrdersDetails, with eighteen columns per
' order line covering order, company, product, quantity, weight, tax and price values. A fresh
' instance builds that table in InitClass. A set rebuilt from XML or from binary serialization
' instead adds an empty typed table, lets Merge bring in columns and rows, and then calls InitVars
' so the cached table and column fields point at the objects actually in the set. OrdersDetailsRow
' reads and writes every cell through those cached columns, so InitVars has to run after any step
' that replaces tables or columns, as Clone does. Row events from the table are raised again with
' typed OrdersDetailsRowChangeEvent arguments through the OrdersDetailsRowChangeEventHandler
' delegate.
Imports System.Xml

''' <summary>
''' Marks the set for binary serialization; the protected constructor taking SerializationInfo is
''' the matching path that rebuilds it.
''' </summary>
<System.SerializableAttribute()>  _
Public Class GovermentSalesDataSet
    Inherits DataSet
    
    ''' <summary>
    ''' Cached reference to the OrdersDetails table. InitClass sets it for a fresh set, and InitVars
    ''' sets it after deserialization or cloning. It stays Nothing when the set holds no table of
    ''' that name.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable
    
    ''' <summary>
    ''' Content visibility tells the designer serializer to treat the table as content of the set
    ''' rather than as a separate object to assign.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            ' Returns the cached field without searching Tables again. If the Tables collection is
            ' changed directly without calling InitVars, this can still return the old table
            ' object.
            Return Me.tableOrdersDetails
        End Get
    End Property
    
    ''' <summary>
    ''' Fresh construction runs InitClass once, giving an empty OrdersDetails table with all
    ''' eighteen columns and no rows.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.InitClass
    End Sub
    
    ''' <summary>
    ''' Produces the schema used when the set is serialized as XML. The schema is written to memory
    ''' and then parsed back into an XmlSchema object, so the result always matches the set's
    ''' current tables and columns.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream positioned at its end. Rewinding to 0 lets XmlSchema.Read
        ' start at the first byte; without it the reader would find no content.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    ''' <summary>
    ''' Rebuilds the whole set from incoming XML. It reads into a throwaway DataSet first, recreates
    ''' the typed table, copies the set-level settings, merges schema and rows, and finally rebinds
    ''' the cached fields.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the table that InitClass added in the constructor. Adding a second table
        ' named OrdersDetails in the same namespace would throw DuplicateNameException.
        Me.Reset
        ' The untyped DataSet takes whatever schema and rows the XML carries, so everything can be
        ' inspected before it is moved into the typed set.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' The typed table is created only if the XML contained OrdersDetails. Otherwise the set
        ' ends up without it, and InitVars leaves the OrdersDetails property returning Nothing.
        If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
            ' The copy constructor creates an empty typed table with the same name and table
            ' settings but no columns. Merge supplies the columns and rows afterwards.
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If
        ' Set-level settings are copied before Merge so that the merged tables pick them up. For
        ' example, CaseSensitive changes how string comparisons in Select and in constraints
        ' behave.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With MissingSchemaAction.Add, Merge adds every column the empty typed table lacks and
        ' then copies the rows. Each row is created through NewRowFromBuilder, so it becomes an
        ' OrdersDetailsRow. Because preserveChanges is False, incoming values win over any
        ' existing ones.
        Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
        ' Must follow Merge: the columns exist only after it, and InitVars looks them up by name
        ' to fill the cached fields.
        Me.InitVars
    End Sub
    
    ''' <summary>
    ''' Binary deserialization constructor. It restores the schema, either from the serialized XML
    ''' schema text or from InitClass, before the stored data is read into it.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New
        ' The schema is stored as a single string entry named XmlSchema. A Nothing value sends
        ' construction to the InitClass branch.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),String)
        If (Not (strSchema) Is Nothing) Then
            Dim ds As DataSet = New DataSet
            ' ReadXmlSchema loads only tables and columns, never rows, so the temporary set is
            ' structure-only.
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' Same pattern as ReadXmlSerializable: an empty typed table is added only when the
            ' schema defines OrdersDetails.
            If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
                Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a structure-only set adds the columns to the typed table without any rows.
            ' The rows come later from GetSerializationData.
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' With no stored schema, the default structure is built exactly as for a new instance.
            Me.InitClass
        End If
        ' Loads the serialized rows into the tables built above. It must come after the schema is
        ' in place because the data is matched to existing tables and columns.
        Me.GetSerializationData(info, context)
    End Sub
    
    ''' <summary>
    ''' Builds the default structure: the set's name and namespace, the single OrdersDetails table
    ''' and the set's descriptive extended properties. It is called only from constructors.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "GovermentSalesDataSet"
        Me.Namespace = "http://www.tempuri.org/GovermentSales"
        ' The field is assigned before the table is added, so after construction the OrdersDetails
        ' property never returns Nothing.
        Me.tableOrdersDetails = New OrdersDetailsDataTable
        Me.Tables.Add(Me.tableOrdersDetails)
        'Initiate dataset extended properties >>
        Me.ExtendedProperties.Add("DataAdapterName", "GovermentSalesDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2080")
        Me.ExtendedProperties.Add("DataSetName", "GovermentSalesDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IGovermentSalesDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "GovermentSales")
        Me.ExtendedProperties.Add("ObjectDescription", "GovermentSales")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
        'Initiate dataset extended properties <<
    End Sub
    
    ''' <summary>
    ''' The base Clone copies structure but not rows into a new instance of this type. The cached
    ''' field is then rebound, because it must point at the clone's own table rather than the
    ''' original's.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As GovermentSalesDataSet = CType(MyBase.Clone,GovermentSalesDataSet)
        cln.InitVars
        Return cln
    End Function
    
    
    ''' <summary>
    ''' Re-derives the cached table from the Tables collection by name, then has the table re-derive
    ''' its column fields. The set and its table must call this after any operation that swaps
    ''' tables or columns.
    ''' </summary>
    Friend Sub InitVars()
        ' The cast throws InvalidCastException if a plain DataTable named OrdersDetails was added
        ' instead of the typed one.
        Me.tableOrdersDetails = CType(Me.Tables("OrdersDetails"),OrdersDetailsDataTable)
        ' A set without the table skips column binding, which leaves the field Nothing.
        If (Not (Me.tableOrdersDetails) Is Nothing) Then
            Me.tableOrdersDetails.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Returning False keeps the designer from emitting the Tables collection as separate content;
    ''' the structure is rebuilt by InitClass instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' No relations are defined in this set, and the designer is told not to serialize the
    ''' Relations collection.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Found by the designer through the ShouldSerialize naming pattern for the OrdersDetails
    ''' property. Returning False stops that property from being written out.
    ''' </summary>
    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return false
    End Function

#Region "Named DataTable class"
    ''' <summary>
    ''' Typed table for order lines. It keeps a cached DataColumn per column so that rows can read
    ''' and write cells without looking up names. It also re-raises the base row events with typed
    ''' arguments.
    ''' </summary>
    <System.Serializable()>  _
    Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable
        
        ''' <summary>
        ''' The eighteen column fields below are filled by InitClass for a new table or by InitVars
        ''' after deserialization, cloning or merging. A field is Nothing when the table has no
        ''' column of that exact name.
        ''' </summary>
        Private columnOrderID As DataColumn
        
        Private columnOrderAccountID As DataColumn
        
        Private columnOrderNo As DataColumn
        
        Private columnCompanyID As DataColumn
        
        Private columnCompanyName As DataColumn
        
        Private columnCompanyTel As DataColumn
        
        Private columnCompanyEmailAddress As DataColumn
        
        Private columnProductID As DataColumn
        
        Private columnProductPLUCode As DataColumn
        
        Private columnProductDescription As DataColumn
        
        Private columnOrderItemWeight As DataColumn
        
        Private columnOrderItemQuantity As DataColumn
        
        Private columnOrderItemWeightBased As DataColumn
        
        Private columnOrderItemType As DataColumn
        
        Private columnProductTypeOrder As DataColumn
        
        Private columnProductTax As DataColumn
        
        Private columnItemUnitPrice As DataColumn
        
        Private columnProductPrice As DataColumn
        
        ''' <summary>
        ''' Names the table OrdersDetails, the name that InitVars and the rebuild paths of the set
        ''' look up, and then creates all columns.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            Me.InitClass
        End Sub
        
        ''' <summary>
        ''' The base constructor restores columns and rows from the serialization data, and InitVars
        ''' then binds the cached fields to those restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' Creates an empty typed table that mirrors another table's settings but not its columns.
        ''' The source table must belong to a DataSet, since its DataSet settings are read here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' CaseSensitive is copied only when the source table overrides its DataSet's value.
            ' Otherwise it is left unset, so this table follows the set it is added to.
            If (Not (table.CaseSensitive = table.DataSet.CaseSensitive)) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name. For example, "en-US" on both the table and its
            ' set compares equal, so nothing is copied and the new table inherits from its future
            ' set.
            If (Not (table.Locale.ToString = table.DataSet.Locale.ToString)) Then
                Me.Locale = table.Locale
            End If
            ' Namespace follows the same rule: it is copied only when the source table set its
            ' own.
            If (Not (table.Namespace = table.DataSet.Namespace)) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression have no set-level counterpart, so they
            ' are always copied.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub
        
        ''' <summary>
        ''' Number of rows currently in the collection. Rows marked deleted but not yet accepted are
        ''' still counted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Each column accessor returns its cached field and does no lookup, so it returns Nothing
        ''' until InitClass or InitVars has run.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return Me.columnOrderID
            End Get
        End Property
        
        Public ReadOnly Property OrderAccountIDColumn() As DataColumn
            Get
                Return Me.columnOrderAccountID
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
        
        Public ReadOnly Property CompanyTelColumn() As DataColumn
            Get
                Return Me.columnCompanyTel
            End Get
        End Property
        
        Public ReadOnly Property CompanyEmailAddressColumn() As DataColumn
            Get
                Return Me.columnCompanyEmailAddress
            End Get
        End Property
        
        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return Me.columnProductID
            End Get
        End Property
        
        Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
            Get
                Return Me.columnProductPLUCode
            End Get
        End Property
        
        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductDescription
            End Get
        End Property
        
        Public ReadOnly Property OrderItemWeightColumn() As DataColumn
            Get
                Return Me.columnOrderItemWeight
            End Get
        End Property
        
        Public ReadOnly Property OrderItemQuantityColumn() As DataColumn
            Get
                Return Me.columnOrderItemQuantity
            End Get
        End Property
        
        Public ReadOnly Property OrderItemWeightBasedColumn() As DataColumn
            Get
                Return Me.columnOrderItemWeightBased
            End Get
        End Property
        
        Public ReadOnly Property OrderItemTypeColumn() As DataColumn
            Get
                Return Me.columnOrderItemType
            End Get
        End Property
        
        Public ReadOnly Property ProductTypeOrderColumn() As DataColumn
            Get
                Return Me.columnProductTypeOrder
            End Get
        End Property
        
        Public ReadOnly Property ProductTaxColumn() As DataColumn
            Get
                Return Me.columnProductTax
            End Get
        End Property
        
        Public ReadOnly Property ItemUnitPriceColumn() As DataColumn
            Get
                Return Me.columnItemUnitPrice
            End Get
        End Property
        
        Public ReadOnly Property ProductPriceColumn() As DataColumn
            Get
                Return Me.columnProductPrice
            End Get
        End Property
        
        ''' <summary>
        ''' Typed index into Rows; an index outside 0 to Count − 1 throws. The cast succeeds because
        ''' NewRowFromBuilder makes every row an OrdersDetailsRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index),OrdersDetailsRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Typed counterparts of the base row events, raised by the On… overrides below after the
        ''' base handlers have run.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler
        
        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler
        
        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler
        
        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler
        
        ''' <summary>
        ''' Adds a row made by this table's NewOrdersDetailsRow. A row that already belongs to a
        ''' table cannot be added and causes an ArgumentException.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Builds, fills and adds a row in one call, returning the attached row. Every argument is
        ''' a non-nullable value, so a column can only be left as DBNull by calling the matching
        ''' Set…Null method afterwards.
        ''' </summary>
        Public Overloads Function AddOrdersDetailsRow(ByVal orderID As Integer, ByVal orderAccountID As String, ByVal orderNo As String, ByVal companyID As Integer, ByVal companyName As String, ByVal companyTel As String, ByVal companyEmailAddress As String, ByVal productID As Integer, ByVal productPLUCode As String, ByVal productDescription As String, ByVal orderItemWeight As Decimal, ByVal orderItemQuantity As Decimal, ByVal orderItemWeightBased As Boolean, ByVal orderItemType As String, ByVal productTypeOrder As String, ByVal productTax As Boolean, ByVal itemUnitPrice As Decimal, ByVal productPrice As Decimal) As OrdersDetailsRow
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow,OrdersDetailsRow)
            ' ItemArray maps values to columns by position, so this order must match the order in
            ' which InitClass adds columns. For example, element 10, orderItemWeight, lands in
            ' OrderItemWeight, the eleventh column added.
            rowOrdersDetailsRow.ItemArray = New Object() {orderID, orderAccountID, orderNo, companyID, companyName, companyTel, companyEmailAddress, productID, productPLUCode, productDescription, orderItemWeight, orderItemQuantity, orderItemWeightBased, orderItemType, productTypeOrder, productTax, itemUnitPrice, productPrice}
            ' Adding raises RowChanging and RowChanged with DataRowAction.Add, which reach the
            ' typed events through the overrides below.
            Me.Rows.Add(rowOrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function
        
        ''' <summary>
        ''' Lets For Each run directly over the table. Each item comes back typed as Object but is
        ''' an OrdersDetailsRow and can be cast to it.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' The base Clone copies columns without rows into a new table of this type. InitVars then
        ''' points the cached fields at the clone's own columns instead of the source's.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone,OrdersDetailsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Looks up each column by name and caches it. A renamed or absent column leaves its field
        ''' Nothing, and the row property that uses it then fails at runtime.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnOrderAccountID = MyBase.Columns("OrderAccountID")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyTel = MyBase.Columns("CompanyTel")
            Me.columnCompanyEmailAddress = MyBase.Columns("CompanyEmailAddress")
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
            Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
            Me.columnOrderItemWeightBased = MyBase.Columns("OrderItemWeightBased")
            Me.columnOrderItemType = MyBase.Columns("OrderItemType")
            Me.columnProductTypeOrder = MyBase.Columns("ProductTypeOrder")
            Me.columnProductTax = MyBase.Columns("ProductTax")
            Me.columnItemUnitPrice = MyBase.Columns("ItemUnitPrice")
            Me.columnProductPrice = MyBase.Columns("ProductPrice")
        End Sub
        
        ''' <summary>
        ''' Creates the eighteen columns in the fixed order that AddOrdersDetailsRow relies on, then
        ''' adds the table's extended properties. Calling it again on the same table throws
        ''' DuplicateNameException at the first Columns.Add.
        ''' </summary>
        Public Sub InitClass()
            ' Column 0, Int32. The empty expression makes this a stored column rather than a
            ' computed one, and MappingType.Element writes each value as a child element in XML.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            ' A DBNull default means a new row starts with no value here, and the OrderID getter
            ' throws StrongTypingException until a value is set.
            Me.columnOrderID.DefaultValue = System.Convert.DBNull
            'Init OrderID Extended properties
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
            ' Column 1, String. With MaxLength 50, assigning a 51-character value throws
            ' ArgumentException.
            Me.columnOrderAccountID = New DataColumn("OrderAccountID", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderAccountID.Caption = "Order Account ID"
            Me.columnOrderAccountID.MaxLength = 50
            Me.columnOrderAccountID.DefaultValue = System.Convert.DBNull
            'Init OrderAccountID Extended properties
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
            ' Column 2, String, limited to 24 characters by MaxLength.
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
            Me.columnOrderNo.MaxLength = 24
            Me.columnOrderNo.DefaultValue = System.Convert.DBNull
            'Init OrderNo Extended properties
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
            ' Column 3, Int32, DBNull until set.
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = System.Convert.DBNull
            'Init CompanyID Extended properties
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
            ' Column 4, String, limited to 50 characters.
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = System.Convert.DBNull
            'Init CompanyName Extended properties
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
            ' Column 5, String, limited to 50 characters. The caption reads "Company Phone", but
            ' lookups by name, including InitVars, use "CompanyTel".
            Me.columnCompanyTel = New DataColumn("CompanyTel", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyTel.Caption = "Company Phone"
            Me.columnCompanyTel.MaxLength = 50
            Me.columnCompanyTel.DefaultValue = System.Convert.DBNull
            'Init CompanyTel Extended properties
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
            ' Column 6, String, limited to 250 characters.
            Me.columnCompanyEmailAddress = New DataColumn("CompanyEmailAddress", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyEmailAddress.Caption = "Company Email Address"
            Me.columnCompanyEmailAddress.MaxLength = 250
            Me.columnCompanyEmailAddress.DefaultValue = System.Convert.DBNull
            'Init CompanyEmailAddress Extended properties
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Description", "Company Email Address")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Length", "250")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyEmailAddress.ExtendedProperties.Add("Deklarit.InternalName", "CompanyEmailAddress")
            Me.Columns.Add(Me.columnCompanyEmailAddress)
            ' Column 7, Int32, DBNull until set.
            Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = System.Convert.DBNull
            'Init ProductID Extended properties
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductID.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductID.ExtendedProperties.Add("Description", "Product ID")
            Me.columnProductID.ExtendedProperties.Add("Length", "5")
            Me.columnProductID.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnProductID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.InternalName", "ProductID")
            Me.Columns.Add(Me.columnProductID)
            ' Column 8, String, limited to 16 characters.
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            Me.columnProductPLUCode.MaxLength = 16
            Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
            'Init ProductPLUCode Extended properties
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductPLUCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductPLUCode.ExtendedProperties.Add("Description", "Product PLU Code")
            Me.columnProductPLUCode.ExtendedProperties.Add("Length", "16")
            Me.columnProductPLUCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
            Me.Columns.Add(Me.columnProductPLUCode)
            ' Column 9, String. MaxLength is not set, so the column keeps the DataColumn default
            ' of −1 and accepts any length. The Length entry below is metadata only.
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = System.Convert.DBNull
            'Init ProductDescription Extended properties
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductDescription.ExtendedProperties.Add("Description", "Product Description")
            Me.columnProductDescription.ExtendedProperties.Add("Length", "500")
            Me.columnProductDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductDescription.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductDescription.ExtendedProperties.Add("DomainType", "NoteType")
            Me.columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
            Me.Columns.Add(Me.columnProductDescription)
            ' Column 10, Decimal. The Decimals entry is metadata; the column keeps the full
            ' Decimal value, so 1.234 is stored as 1.234, not rounded to 1.23.
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderItemWeight.Caption = "Order Item Weight"
            Me.columnOrderItemWeight.DefaultValue = System.Convert.DBNull
            'Init OrderItemWeight Extended properties
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Description", "Order Item Weight")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Length", "5")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Decimals", "2")
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("DomainType", "WeightType")
            Me.columnOrderItemWeight.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemWeight")
            Me.Columns.Add(Me.columnOrderItemWeight)
            ' Column 11, Decimal, again storing full precision regardless of its metadata.
            Me.columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderItemQuantity.Caption = "Order Item Quantity"
            Me.columnOrderItemQuantity.DefaultValue = System.Convert.DBNull
            'Init OrderItemQuantity Extended properties
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Description", "Order Item Quantity")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Length", "5")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Decimals", "2")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemQuantity")
            Me.Columns.Add(Me.columnOrderItemQuantity)
            ' Column 12, Boolean, DBNull until set.
            Me.columnOrderItemWeightBased = New DataColumn("OrderItemWeightBased", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnOrderItemWeightBased.Caption = "Order Item Weight Based"
            Me.columnOrderItemWeightBased.DefaultValue = System.Convert.DBNull
            'Init OrderItemWeightBased Extended properties
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Description", "Order Item Weight Based")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Length", "1")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemWeightBased.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemWeightBased")
            Me.Columns.Add(Me.columnOrderItemWeightBased)
            ' Column 13, String, limited to 50 characters.
            Me.columnOrderItemType = New DataColumn("OrderItemType", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderItemType.Caption = "Order Item Type"
            Me.columnOrderItemType.MaxLength = 50
            Me.columnOrderItemType.DefaultValue = System.Convert.DBNull
            'Init OrderItemType Extended properties
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderItemType.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderItemType.ExtendedProperties.Add("Description", "Order Item Type")
            Me.columnOrderItemType.ExtendedProperties.Add("Length", "50")
            Me.columnOrderItemType.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderItemType.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemType")
            Me.Columns.Add(Me.columnOrderItemType)
            ' Column 14, String, limited to 50 characters.
            Me.columnProductTypeOrder = New DataColumn("ProductTypeOrder", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductTypeOrder.Caption = "Product Type Order"
            Me.columnProductTypeOrder.MaxLength = 50
            Me.columnProductTypeOrder.DefaultValue = System.Convert.DBNull
            'Init ProductTypeOrder Extended properties
            Me.columnProductTypeOrder.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductTypeOrder.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductTypeOrder.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductTypeOrder.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductTypeOrder.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductTypeOrder.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductTypeOrder.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductTypeOrder.ExtendedProperties.Add("Description", "Product Type Order")
            Me.columnProductTypeOrder.ExtendedProperties.Add("Length", "50")
            Me.columnProductTypeOrder.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductTypeOrder.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductTypeOrder.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductTypeOrder.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductTypeOrder.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductTypeOrder.ExtendedProperties.Add("Deklarit.InternalName", "ProductTypeOrder")
            Me.Columns.Add(Me.columnProductTypeOrder)
            ' Column 15, Boolean, DBNull until set.
            Me.columnProductTax = New DataColumn("ProductTax", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnProductTax.Caption = "Product Tax"
            Me.columnProductTax.DefaultValue = System.Convert.DBNull
            'Init ProductTax Extended properties
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductTax.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductTax.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductTax.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnProductTax.ExtendedProperties.Add("Description", "Product Tax")
            Me.columnProductTax.ExtendedProperties.Add("Length", "1")
            Me.columnProductTax.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductTax.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductTax.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnProductTax.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductTax.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductTax.ExtendedProperties.Add("Deklarit.InternalName", "ProductTax")
            Me.Columns.Add(Me.columnProductTax)
            ' Column 16, Decimal.
            Me.columnItemUnitPrice = New DataColumn("ItemUnitPrice", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnItemUnitPrice.Caption = "Item Unit Price"
            Me.columnItemUnitPrice.DefaultValue = System.Convert.DBNull
            'Init ItemUnitPrice Extended properties
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnItemUnitPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemUnitPrice.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Description", "Item Unit Price")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Length", "5")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Decimals", "2")
            Me.columnItemUnitPrice.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnItemUnitPrice.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnItemUnitPrice.ExtendedProperties.Add("IsInReader", "true")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnItemUnitPrice.ExtendedProperties.Add("Deklarit.InternalName", "ItemUnitPrice")
            Me.Columns.Add(Me.columnItemUnitPrice)
            ' Column 17, Decimal, the last column. It matches the last element of the ItemArray in
            ' AddOrdersDetailsRow.
            Me.columnProductPrice = New DataColumn("ProductPrice", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnProductPrice.Caption = "Product Price"
            Me.columnProductPrice.DefaultValue = System.Convert.DBNull
            'Init ProductPrice Extended properties
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPrice.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPrice.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductPrice.ExtendedProperties.Add("Description", "Product Price")
            Me.columnProductPrice.ExtendedProperties.Add("Length", "5")
            Me.columnProductPrice.ExtendedProperties.Add("Decimals", "2")
            Me.columnProductPrice.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductPrice.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnProductPrice.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPrice.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductPrice.ExtendedProperties.Add("Deklarit.InternalName", "ProductPrice")
            Me.Columns.Add(Me.columnProductPrice)
            'Initiate table Extended Properties >>
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "OrdersDetails")
            'Initiate table Extended Properties <<
        End Sub
        
        ''' <summary>
        ''' Returns a detached row with every column DBNull. It does not count in Count and raises
        ''' no events until it is passed to AddOrdersDetailsRow.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow,OrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function
        
        ''' <summary>
        ''' Called for every NewRow, including rows created during Merge and deserialization. This
        ''' is what guarantees that the typed casts in the indexer and the events succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base table which row type it creates, keeping it consistent with
        ''' NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function
        
        ''' <summary>
        ''' The base handler runs first, so handlers of the untyped RowChanged event see a change
        ''' before handlers of the typed event do.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' RaiseEvent with no subscribers does nothing, so a typed wrapper is allocated on
            ' every change but needs no listeners.
            RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row,OrdersDetailsRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised before a change to a row is committed. The Action value, such as Add or Change,
        ''' says what is about to happen.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row,OrdersDetailsRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised after a row is marked deleted. Reading its current values at this point throws,
        ''' since a deleted row has no current version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row,OrdersDetailsRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised before the row is marked deleted, while its values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row,OrdersDetailsRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Rows.Remove works like Delete followed by AcceptChanges. The row leaves the table
        ''' entirely, and no deleted-row state remains for an adapter to send to a database.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
    
#End Region
    
#Region "Named DataRow class"
    ''' <summary>
    ''' Typed row. Each column has a property that casts the cell value, a check for null and a
    ''' setter for null, all going through the cached columns of the owning table.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits DataRow
        
        ''' <summary>
        ''' The owning table, cast once at construction so that property access does not cast
        ''' Me.Table every time.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable
        
        ''' <summary>
        ''' Only the table creates rows, through NewRowFromBuilder; the builder ties the row to that
        ''' table before this cast runs.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrdersDetails = CType(Me.Table,OrdersDetailsDataTable)
        End Sub
        
        ''' <summary>
        ''' Reading a DBNull cell makes the cast to Integer throw InvalidCastException, which is
        ''' rethrown as StrongTypingException. Callers should test IsOrderIDNull first.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderIDColumn),Integer)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' Setting a value on an attached row outside BeginEdit raises RowChanging and
                ' RowChanged with the Change action.
                Me(Me.tableOrdersDetails.OrderIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The safe way to check a cell before reading the typed property. It reads the current
        ''' version of the row.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function
        
        ''' <summary>
        ''' The only way to clear this column, because the property type Integer cannot hold Nothing
        ''' as a null.
        ''' </summary>
        Public Sub SetOrderIDNull()
            Me(Me.tableOrdersDetails.OrderIDColumn) = System.Convert.DBNull
        End Sub
        
        Public Property OrderAccountID() As String
            Get
                Try 
                    ' A DBNull cell also throws for String, because VB will not convert DBNull to
                    ' a String, so a null text cell reads as an exception rather than as Nothing.
                    Return CType(Me(Me.tableOrdersDetails.OrderAccountIDColumn),String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' A value longer than the column's MaxLength of 50 throws ArgumentException and
                ' leaves the cell unchanged.
                Me(Me.tableOrdersDetails.OrderAccountIDColumn) = value
            End Set
        End Property
        
        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderAccountIDColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull, after which IsOrderAccountIDNull returns True and the getter throws.
        ''' </summary>
        Public Sub SetOrderAccountIDNull()
            Me(Me.tableOrdersDetails.OrderAccountIDColumn) = System.Convert.DBNull
        End Sub
        
        Public Property OrderNo() As String
            Get
                Try 
                    ' As with the other strings, a DBNull cell throws StrongTypingException
                    ' instead of returning an empty string.
                    Return CType(Me(Me.tableOrdersDetails.OrderNoColumn),String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' Values over 24 characters are rejected by the column's MaxLength.
                Me(Me.tableOrdersDetails.OrderNoColumn) = value
            End Set
        End Property
        
        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderNoColumn)
        End Function
        
        Public Sub SetOrderNoNull()
            Me(Me.tableOrdersDetails.OrderNoColumn) = System.Convert.DBNull
        End Sub
        
        Public Property CompanyID() As Integer
            Get
                Try 
                    ' Same DBNull handling as OrderID: the failed Integer cast is wrapped in
                    ' StrongTypingException.
                    Return CType(Me(Me.tableOrdersDetails.CompanyIDColumn),Integer)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", ex)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Useful before reading CompanyID, which starts as DBNull on rows from
        ''' NewOrdersDetailsRow.
        ''' </summary>
        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyIDColumn)
        End Function
        
        Public Sub SetCompanyIDNull()
            Me(Me.tableOrdersDetails.CompanyIDColumn) = System.Convert.DBNull
        End Sub
        
        Public Property CompanyName() As String
            Get
                Try 
                    ' Throws StrongTypingException for a DBNull cell, like every typed getter in
                    ' this row.
                    Return CType(Me(Me.tableOrdersDetails.CompanyNameColumn),String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' Limited to 50 characters by the column's MaxLength.
                Me(Me.tableOrdersDetails.CompanyNameColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyNameColumn)
        End Function
        
        Public Sub SetCompanyNameNull()
            Me(Me.tableOrdersDetails.CompanyNameColumn) = System.Convert.DBNull
        End Sub
        
        Public Property CompanyTel() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyTelColumn),String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTel because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' Limited to 50 characters by the column's MaxLength.
                Me(Me.tableOrdersDetails.CompanyTelColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyTelNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTelColumn)
        End Function
        
        Public Sub SetCompanyTelNull()
            Me(Me.tableOrdersDetails.CompanyTelColumn) = System.Convert.DBNull
        End Sub
        
        Public Property CompanyEmailAddress() As String
            Get
                Try 
                    ' A null email cell is reported through StrongTypingException, so callers
                    ' should test IsCompanyEmailAddressNull first.
                    Return CType(Me(Me.tableOrdersDetails.CompanyEmailAddressColumn),String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyEmailAddress because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' Accepts up to 250 characters and throws ArgumentException beyond that.
                Me(Me.tableOrdersDetails.CompanyEmailAddressColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyEmailAddressNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyEmailAddressColumn)
        End Function
        
        Public Sub SetCompanyEmailAddressNull()
            Me(Me.tableOrdersDetails.CompanyEmailAddressColumn) = System.Convert.DBNull
        End Sub
        
        Public Property ProductID() As Integer
            Get
                Try 
                    ' A DBNull cell fails the Integer cast and is rethrown as
                    ' StrongTypingException.
                    Return CType(Me(Me.tableOrdersDetails.ProductIDColumn),Integer)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductID because it is DBNull.", ex)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductIDColumn) = value
            End Set
        End Property
        
        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductIDColumn)
        End Function
        
        Public Sub SetProductIDNull()
            Me(Me.tableOrdersDetails.ProductIDColumn) = System.Convert.DBNull
        End Sub
        
        Public Property ProductPLUCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductPLUCodeColumn),String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' Limited to 16 characters by the column's MaxLength.
                Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = value
            End Set
        End Property
        
        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPLUCodeColumn)
        End Function
        
        Public Sub SetProductPLUCodeNull()
            Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub
        
        Public Property ProductDescription() As String
            Get
                Try 
                    ' A DBNull cell throws StrongTypingException.
                    Return CType(Me(Me.tableOrdersDetails.ProductDescriptionColumn),String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductDescription because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' No length limit is enforced here, because the column leaves MaxLength at −1.
                Me(Me.tableOrdersDetails.ProductDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
        End Function
        
        Public Sub SetProductDescriptionNull()
            Me(Me.tableOrdersDetails.ProductDescriptionColumn) = System.Convert.DBNull
        End Sub
        
        Public Property OrderItemWeight() As Decimal
            Get
                Try 
                    ' The Decimal cast throws for DBNull, and the exception is wrapped. Stored
                    ' values come back with the precision they were given.
                    Return CType(Me(Me.tableOrdersDetails.OrderItemWeightColumn),Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' Stores the Decimal unchanged. For example, 2.375 is kept as 2.375 even though
                ' the column's metadata mentions two decimals.
                Me(Me.tableOrdersDetails.OrderItemWeightColumn) = value
            End Set
        End Property
        
        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
        End Function
        
        Public Sub SetOrderItemWeightNull()
            Me(Me.tableOrdersDetails.OrderItemWeightColumn) = System.Convert.DBNull
        End Sub
        
        Public Property OrderItemQuantity() As Decimal
            Get
                Try 
                    ' Behaves like OrderItemWeight: a DBNull cell is wrapped in
                    ' StrongTypingException, and a stored value is returned exactly.
                    Return CType(Me(Me.tableOrdersDetails.OrderItemQuantityColumn),Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemQuantity because it is DBNull.", ex)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = value
            End Set
        End Property
        
        Public Function IsOrderItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemQuantityColumn)
        End Function
        
        Public Sub SetOrderItemQuantityNull()
            Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = System.Convert.DBNull
        End Sub
        
        Public Property OrderItemWeightBased() As Boolean
            Get
                Try 
                    ' A DBNull cell cannot be read as False; it throws StrongTypingException.
                    ' IsOrderItemWeightBasedNull tells the two cases apart.
                    Return CType(Me(Me.tableOrdersDetails.OrderItemWeightBasedColumn),Boolean)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeightBased because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' Setting True or False always clears a prior null state for this cell.
                Me(Me.tableOrdersDetails.OrderItemWeightBasedColumn) = value
            End Set
        End Property
        
        Public Function IsOrderItemWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightBasedColumn)
        End Function
        
        Public Sub SetOrderItemWeightBasedNull()
            Me(Me.tableOrdersDetails.OrderItemWeightBasedColumn) = System.Convert.DBNull
        End Sub
        
        Public Property OrderItemType() As String
            Get
                Try 
                    ' A DBNull cell throws StrongTypingException.
                    Return CType(Me(Me.tableOrdersDetails.OrderItemTypeColumn),String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemType because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' Limited to 50 characters by the column's MaxLength.
                Me(Me.tableOrdersDetails.OrderItemTypeColumn) = value
            End Set
        End Property
        
        Public Function IsOrderItemTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemTypeColumn)
        End Function
        
        Public Sub SetOrderItemTypeNull()
            Me(Me.tableOrdersDetails.OrderItemTypeColumn) = System.Convert.DBNull
        End Sub
        
        Public Property ProductTypeOrder() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductTypeOrderColumn),String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductTypeOrder because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' Limited to 50 characters by the column's MaxLength.
                Me(Me.tableOrdersDetails.ProductTypeOrderColumn) = value
            End Set
        End Property
        
        Public Function IsProductTypeOrderNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductTypeOrderColumn)
        End Function
        
        Public Sub SetProductTypeOrderNull()
            Me(Me.tableOrdersDetails.ProductTypeOrderColumn) = System.Convert.DBNull
        End Sub
        
        Public Property ProductTax() As Boolean
            Get
                Try 
                    ' As with OrderItemWeightBased, a null tax flag throws instead of defaulting
                    ' to False.
                    Return CType(Me(Me.tableOrdersDetails.ProductTaxColumn),Boolean)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductTax because it is DBNull.", ex)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductTaxColumn) = value
            End Set
        End Property
        
        Public Function IsProductTaxNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductTaxColumn)
        End Function
        
        Public Sub SetProductTaxNull()
            Me(Me.tableOrdersDetails.ProductTaxColumn) = System.Convert.DBNull
        End Sub
        
        Public Property ItemUnitPrice() As Decimal
            Get
                Try 
                    ' A DBNull cell throws StrongTypingException; check IsItemUnitPriceNull first.
                    Return CType(Me(Me.tableOrdersDetails.ItemUnitPriceColumn),Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemUnitPrice because it is DBNull.", ex)
                End Try
            End Get
            Set
                ' Stores the price exactly as given, with no rounding to a fixed scale.
                Me(Me.tableOrdersDetails.ItemUnitPriceColumn) = value
            End Set
        End Property
        
        Public Function IsItemUnitPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemUnitPriceColumn)
        End Function
        
        Public Sub SetItemUnitPriceNull()
            Me(Me.tableOrdersDetails.ItemUnitPriceColumn) = System.Convert.DBNull
        End Sub
        
        Public Property ProductPrice() As Decimal
            Get
                Try 
                    ' A DBNull cell throws StrongTypingException; ProductPrice is the last column,
                    ' at position 17 in the ItemArray.
                    Return CType(Me(Me.tableOrdersDetails.ProductPriceColumn),Decimal)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPrice because it is DBNull.", ex)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductPriceColumn) = value
            End Set
        End Property
        
        Public Function IsProductPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPriceColumn)
        End Function
        
        ''' <summary>
        ''' Clears the last column; once it is cleared, IsProductPriceNull returns True.
        ''' </summary>
        Public Sub SetProductPriceNull()
            Me(Me.tableOrdersDetails.ProductPriceColumn) = System.Convert.DBNull
        End Sub
    End Class
    
#End Region
    
	''' <summary>
	''' Event argument that carries the affected typed row and the action from the base
	''' DataRowChangeEventArgs, so handlers need no cast.
	''' </summary>
	Public Class OrdersDetailsRowChangeEvent 
		Inherits EventArgs
		
		Private eventRow As OrdersDetailsRow
		
		Private eventAction As DataRowAction
		
		''' <summary>
		''' Stores both values once; the read-only properties below expose them unchanged.
		''' </summary>
		Public Sub New(ByVal row As OrdersDetailsRow, ByVal action As DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		''' <summary>
		''' The same row object as in the underlying event. It is not a copy, so reading it inside a
		''' handler sees the row's live values.
		''' </summary>
		Public ReadOnly Property Row As OrdersDetailsRow 
			Get
				Return Me.eventRow
			End Get
		End Property
		
		''' <summary>
		''' For example, Add when AddOrdersDetailsRow inserts a row, Change when a property setter
		''' runs, and Delete for the deleting and deleted events.
		''' </summary>
		Public ReadOnly Property Action As DataRowAction 
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class
	
	''' <summary>
	''' Signature shared by all four typed row events of OrdersDetailsDataTable; the sender is
	''' always the table that raised the event.
	''' </summary>
	Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)
	
End Class
