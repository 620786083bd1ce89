' Holds order summary rows (ID, number, company, date, total weight and cost) as a strongly typed
' ADO.NET DataSet with a single table named Orders. On normal construction, the outer class builds
' that table in code through InitClass. When it is read from XML or deserialized, the outer class
' instead rebuilds the table from an XML schema, and then InitVars rebinds the cached table and
' column fields; any path that replaces Tables must end with InitVars. OrdersDataTable defines the
' columns and turns base row events into typed ones. OrdersRow exposes each column as a typed
' property with null helpers, and OrdersRowChangeEvent carries the row and action to handlers.
Imports System.Runtime.Serialization
Imports System.Xml


<Serializable()> _
Public Class CustomerSaleSummaryDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the Orders table, refreshed by InitVars whenever Tables is rebuilt; it
    ''' is Nothing if the set holds no table named Orders.
    ''' </summary>
    Private tableOrders As OrdersDataTable
    ''' <summary>
    ''' Content visibility tells the component-model serializer to persist the table's contents
    ''' rather than the property reference itself.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Orders() As OrdersDataTable
        Get
            Return Me.tableOrders
        End Get
    End Property

    ''' <summary>
    ''' Normal construction path: the schema is built from code and no XML is involved.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Produces the schema as an XmlSchema object by writing it to an in-memory stream and parsing
    ''' that stream back.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim ms As New System.IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(ms, Nothing))
        ' Rewinds the stream; without this the reader would start at the end and see an empty
        ' document.
        ms.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(ms), Nothing)
    End Function

    ''' <summary>
    ''' Replaces the whole content from XML. An untyped DataSet reads the XML first, then a typed
    ''' OrdersDataTable shell is added so that Merge fills a typed table instead of creating a plain
    ''' one.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Clears existing tables and settings so the merge starts from an empty set.
        Me.Reset()
        Dim ds As New DataSet
        ds.ReadXml(reader)
        If Not ds.Tables("Orders") Is Nothing Then
            ' The copy constructor copies only table-level settings, not columns; Merge below
            ' supplies the columns and rows.
            Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' preserveChanges False lets incoming values overwrite existing ones, and
        ' MissingSchemaAction.Add creates the columns the empty typed shell lacks.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Must run after Merge, because only then do the Orders columns exist to be bound to the
        ' cached fields.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. When the serialized data carries a schema, the tables are
    ''' rebuilt from it the same way ReadXmlSerializable does; otherwise InitClass builds the
    ''' schema. In both branches GetSerializationData then loads the data into the prepared tables.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim schema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If Not schema Is Nothing Then
            Dim ds As New DataSet
            ' Reads only the schema, so ds has tables and columns but no rows at this point.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(schema)))
            If Not ds.Tables("Orders") Is Nothing Then
                Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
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
        ' Runs last so the tables and columns already exist when the serialized data is applied.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the one-table schema from code and records descriptive metadata. The extended
    ''' properties are plain string pairs that nothing in this file reads; they travel with the
    ''' DataSet for other code to inspect.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "CustomerSaleSummaryDataSet"
        ' The namespace becomes the XML namespace used when the set is written as XML or as a
        ' schema.
        Me.Namespace = "http://www.tempuri.org/CustomerSaleSummary"
        tableOrders = New OrdersDataTable
        ' Adding the table makes this DataSet its parent, so settings the table does not set
        ' itself, such as namespace and locale, come from the set.
        Tables.Add(tableOrders)
        ExtendedProperties.Add("DataAdapterName", "CustomerSaleSummaryDataAdapter")
        ExtendedProperties.Add("Deklarit.PermissionBaseId", "2054")
        ExtendedProperties.Add("DataSetName", "CustomerSaleSummaryDataSet")
        ExtendedProperties.Add("DataAdapterInterfaceName", "ICustomerSaleSummaryDataAdapter")
        ExtendedProperties.Add("ObjectName", "CustomerSaleSummary")
        ExtendedProperties.Add("ObjectDescription", "CustomerSaleSummary")
        ExtendedProperties.Add("ObjectType", "DataProvider")
        ExtendedProperties.Add("ObjectPath", "\DataProviders")
        ExtendedProperties.Add("NameSpace", "RALBETO")
        ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        ExtendedProperties.Add("CachePriority", "Medium")
        ExtendedProperties.Add("DefaultBusinessComponent", "Orders")
    End Sub

    ''' <summary>
    ''' Base Clone copies the schema into a new instance of this type; InitVars then points the
    ''' cached field at the clone's own Orders table.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As CustomerSaleSummaryDataSet = CType(MyBase.Clone, CustomerSaleSummaryDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by name, so a set without an Orders table leaves the field Nothing; a
    ''' table named Orders of another type would make the cast throw.
    ''' </summary>
    Friend Sub InitVars()
        tableOrders = CType(Tables("Orders"), OrdersDataTable)
        If Not (tableOrders Is Nothing) Then
            tableOrders.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps design-time code serialization from persisting Tables, since InitClass
    ''' rebuilds them on construction.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeOrders() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Signature shared by the four typed row events raised by OrdersDataTable.
    ''' </summary>
    Public Delegate Sub OrdersRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersRowChangeEvent)

    ''' <summary>
    ''' Defines the Orders columns, offers typed add, lookup and remove helpers, and re-raises the
    ''' base row events with OrdersRow-typed arguments. Column fields are filled by InitClass for a
    ''' new table and by InitVars when the columns come from elsewhere, such as deserialization or
    ''' cloning.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Cached column references used by the OrdersRow accessors; each stays Nothing until
        ''' InitClass or InitVars runs.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnOrderNo As DataColumn
        Private columnCompanyName As DataColumn
        Private columnOrderedDate As DataColumn
        Private columnOrderTotalWeight As DataColumn
        Private columnOrderTotalCost As DataColumn

        ''' <summary>
        ''' Creates a table named Orders with its full column set.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Orders")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from serialized data, so only the cached
        ''' fields need rebinding.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an untyped table but no columns or rows. The source
        ''' table must belong to a DataSet, because case sensitivity, locale and namespace are
        ''' compared with that set's values and copied only where they differ, leaving the rest to
        ''' be inherited from the new parent. Prefix, MinimumCapacity and DisplayExpression are
        ''' copied unconditionally.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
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
        ''' Same value as Rows.Count, offered directly on the typed table.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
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

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property

        Public ReadOnly Property OrderedDateColumn() As DataColumn
            Get
                Return Me.columnOrderedDate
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

        ''' <summary>
        ''' The cast succeeds for rows this table creates, because NewRowFromBuilder builds
        ''' OrdersRow instances; an index outside 0 to Count-1 throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As OrdersRow
            Get
                Return CType(Me.Rows(index), OrdersRow)
            End Get
        End Property

        Public Event OrdersRowChanged As OrdersRowChangeEventHandler
        Public Event OrdersRowChanging As OrdersRowChangeEventHandler
        Public Event OrdersRowDeleted As OrdersRowChangeEventHandler
        Public Event OrdersRowDeleting As OrdersRowChangeEventHandler

        ''' <summary>
        ''' The row should come from NewOrdersRow on this table; adding a row that already belongs
        ''' to a table throws.
        ''' </summary>
        Public Overloads Sub AddOrdersRow(ByVal row As OrdersRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds and adds a row in one call. The ItemArray order must match the column order
        ''' created in InitClass: AddOrdersRow(7, "A-1", "Co", d, 2.5, 10) stores 7 in OrderID and
        ''' 10 in OrderTotalCost. Values are checked against column types and MaxLength when
        ''' ItemArray is assigned, before the row joins the table.
        ''' </summary>
        Public Overloads Function AddOrdersRow(ByVal orderID As Integer, ByVal orderNo As String, ByVal companyName As String, ByVal orderedDate As DateTime, ByVal orderTotalWeight As Decimal, ByVal orderTotalCost As Decimal) As OrdersRow
            Dim rowOrdersRow As OrdersRow = CType(Me.NewRow, OrdersRow)
            rowOrdersRow.ItemArray = New Object() {orderID, orderNo, companyName, orderedDate, orderTotalWeight, orderTotalCost}
            Me.Rows.Add(rowOrdersRow)
            Return rowOrdersRow
        End Function

        ''' <summary>
        ''' Lets For Each run over the table directly; items come back as Object and can be cast to
        ''' OrdersRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Base Clone copies the columns; InitVars rebinds the cached fields by name so they refer
        ''' to the clone's columns rather than to this table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDataTable = CType(MyBase.Clone, OrdersDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Binds by column name; a missing column leaves its field Nothing, and accessors that use
        ''' that field will then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnOrderTotalWeight = MyBase.Columns("OrderTotalWeight")
            Me.columnOrderTotalCost = MyBase.Columns("OrderTotalCost")
        End Sub

        ''' <summary>
        ''' Creates the six columns in the fixed order that AddOrdersRow relies on. Each column
        ''' defaults to DBNull, so a new row reads as null in every field until set. Only the
        ''' DataColumn settings (type, Caption, MaxLength, DefaultValue) change behaviour here; the
        ''' ExtendedProperties entries are descriptive strings this file never reads.
        ''' </summary>
        Public Sub InitClass()
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            Me.columnOrderID.DefaultValue = System.Convert.DBNull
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
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
            ' Assigning a longer string to OrderNo throws, as DataColumn enforces MaxLength on
            ' string columns.
            Me.columnOrderNo.MaxLength = 24
            Me.columnOrderNo.DefaultValue = System.Convert.DBNull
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
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            ' CompanyName is limited to 50 characters in the same way.
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = System.Convert.DBNull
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
            ' DateTime column; values are stored as full date and time.
            Me.columnOrderedDate = New DataColumn("OrderedDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
            Me.columnOrderedDate.Caption = "Ordered Date"
            Me.columnOrderedDate.DefaultValue = System.Convert.DBNull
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
            ' Stored as Decimal, so fractional weights such as 2.5 keep their fraction.
            Me.columnOrderTotalWeight = New DataColumn("OrderTotalWeight", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderTotalWeight.Caption = "Order Total Weight"
            Me.columnOrderTotalWeight.DefaultValue = System.Convert.DBNull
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
            ' Decimal as well, keeping fractional costs such as 10.75.
            Me.columnOrderTotalCost = New DataColumn("OrderTotalCost", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderTotalCost.Caption = "Order Total Cost"
            Me.columnOrderTotalCost.DefaultValue = System.Convert.DBNull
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
            ' Table-level metadata entries, read by nothing in this file.
            ExtendedProperties.Add("ParentLvl", "")
            ExtendedProperties.Add("Description", "Orders")
        End Sub

        ''' <summary>
        ''' Creates a detached typed row with every field DBNull; it joins the table only when
        ''' passed to AddOrdersRow.
        ''' </summary>
        Public Function NewOrdersRow() As OrdersRow
            Dim rowOrdersRow As OrdersRow = CType(Me.NewRow, OrdersRow)
            Return rowOrdersRow
        End Function

        ''' <summary>
        ''' Called by NewRow; this override is what makes every row of the table an OrdersRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersRow(builder)
        End Function

        ''' <summary>
        ''' Reports the row type to the base table, which uses it when allocating typed row arrays
        ''' such as Select results.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersRow)
        End Function

        ''' <summary>
        ''' The base call comes first so untyped RowChanged handlers run before the typed ones; the
        ''' typed argument is built only when a handler is attached, checked through the event's
        ''' hidden backing field.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (Me.OrdersRowChangedEvent Is Nothing) Then
                RaiseEvent OrdersRowChanged(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for RowChanging; an exception from a typed handler here reaches the code
        ''' that is making the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (Me.OrdersRowChangingEvent Is Nothing) Then
                RaiseEvent OrdersRowChanging(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for RowDeleted, raised after the row is marked deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (Me.OrdersRowDeletedEvent Is Nothing) Then
                RaiseEvent OrdersRowDeleted(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for RowDeleting, raised before the deletion takes effect.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (Me.OrdersRowDeletingEvent Is Nothing) Then
                RaiseEvent OrdersRowDeleting(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row from the collection outright rather than marking it deleted, so no
        ''' deleted version remains for later change tracking.
        ''' </summary>
        Public Sub RemoveOrdersRow(ByVal row As OrdersRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed view of one Orders row. Each column gets a property that casts the stored value, plus
    ''' IsXNull and SetXNull helpers; reading a property while its value is DBNull throws
    ''' StrongTypingException, so callers should check IsXNull first.
    ''' </summary>
    Public Class OrdersRow
        Inherits DataRow

        ''' <summary>
        ''' Owning table, cached at construction so the accessors can reach its column fields.
        ''' </summary>
        Private tableOrders As OrdersDataTable

        ''' <summary>
        ''' Rows are built only through a table's builder; the cast assumes that table is an
        ''' OrdersDataTable.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrders = CType(Me.Table, OrdersDataTable)
        End Sub

        ''' <summary>
        ''' DBNull cannot be cast to Integer, so the InvalidCastException is rethrown as
        ''' StrongTypingException naming the column.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Assignment goes through the untyped indexer, which checks the type and raises
                ' the table's change events.
                Me(Me.tableOrders.OrderIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Check this before reading OrderID to avoid the exception on null.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderIDColumn)
        End Function

        ''' <summary>
        ''' Puts the value back to DBNull, the same state a new row starts in.
        ''' </summary>
        Public Sub SetOrderIDNull()
            Me(Me.tableOrders.OrderIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Unlike a plain Object read, a null OrderNo throws rather than returning Nothing.
        ''' </summary>
        Public Property OrderNo() As String
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrders.OrderNoColumn) = Value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            Me(Me.tableOrders.OrderNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null CompanyName throws on read in the same way.
        ''' </summary>
        Public Property CompanyName() As String
            Get
                Try
                    Return CType(Me(Me.tableOrders.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrders.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            Me(Me.tableOrders.CompanyNameColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Setting takes a DateTime value; to clear the date, use SetOrderedDateNull.
        ''' </summary>
        Public Property OrderedDate() As DateTime
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderedDateColumn), DateTime)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As DateTime)
                Me(Me.tableOrders.OrderedDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderedDateColumn)
        End Function

        Public Sub SetOrderedDateNull()
            Me(Me.tableOrders.OrderedDateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal properties follow the same null rule, so a null total weight throws on read.
        ''' </summary>
        Public Property OrderTotalWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderTotalWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrders.OrderTotalWeightColumn) = Value
            End Set
        End Property

        Public Function IsOrderTotalWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalWeightColumn)
        End Function

        Public Sub SetOrderTotalWeightNull()
            Me(Me.tableOrders.OrderTotalWeightColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null total cost throws on read; check IsOrderTotalCostNull first.
        ''' </summary>
        Public Property OrderTotalCost() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableOrders.OrderTotalCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalCost because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrders.OrderTotalCostColumn) = Value
            End Set
        End Property

        Public Function IsOrderTotalCostNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalCostColumn)
        End Function

        Public Sub SetOrderTotalCostNull()
            Me(Me.tableOrders.OrderTotalCostColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event arguments pairing the affected row with the DataRowAction reported by the base event,
    ''' such as Add, Change or Delete.
    ''' </summary>
    Public Class OrdersRowChangeEvent
        Inherits EventArgs

        Private eventRow As OrdersRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Stores both values as given; they are exposed read-only afterwards.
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
