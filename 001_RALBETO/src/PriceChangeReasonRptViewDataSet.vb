''' <summary>
''' Defines a strongly typed ADO.NET DataSet with one table, OrdersDetails, whose fourteen columns
''' describe order lines: company, employee, product, unit price, quantity and price change reason.
''' The outer DataSet builds that table in InitClass. InitVars rebinds the cached table and column
''' fields by name after the table is rebuilt from XML, from a serialized schema or by Clone.
''' OrdersDetailsDataTable creates the columns and produces OrdersDetailsRow objects, whose typed
''' properties read and write fields through those cached columns. Base DataTable row notifications
''' are re-raised as typed events that carry an OrdersDetailsRowChangeEvent.
''' </summary>
<System.Serializable()> _
Public Class PriceChangeReasonRptViewDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the OrdersDetails table in Tables. InitClass sets it and InitVars
    ''' refreshes it, and the OrdersDetails property returns it without any lookup. It can be
    ''' Nothing when a deserialized document held no OrdersDetails table.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Content visibility tells the designer serializer to write the table's contents rather than
    ''' assigning a new table reference to the read-only property.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            ' Returns the cached field, so the result reflects the last InitClass or InitVars call
            ' and not a fresh search of the Tables collection.
            Return Me.tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' The parameterless constructor builds the full schema at once, so a new instance has the
    ''' OrdersDetails table with all fourteen columns ready to receive rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Returns this DataSet's schema as an XmlSchema object by writing the schema as XML text into
    ''' memory and parsing it back.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream
        WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        ' WriteXmlSchema leaves the stream positioned at its end. Rewinding is required, otherwise
        ' XmlSchema.Read would see an empty stream.
        stream.Position = 0
        Return Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds this instance from XML. The XML is loaded into an untyped scratch DataSet, and its
    ''' table, settings and data are then copied into the typed structure.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Xml.XmlReader)
        ' Reset clears the existing tables and their data, so the table from the XML is not added
        ' next to the one InitClass created, which would give a duplicate table name.
        Reset()
        Dim ds As New DataSet()
        ' ReadXml fills the scratch DataSet with the schema and rows found in the XML, inferring
        ' structure when the XML carries no inline schema.
        ds.ReadXml(reader)

        ' The typed table is created only when the XML held a table named OrdersDetails. If it did
        ' not, InitVars later sets the cached field to Nothing.
        If (Not (ds.Tables("OrdersDetails") Is Nothing)) Then
            ' The copy constructor carries over only table-level settings and no columns. The
            ' columns and rows arrive through the Merge below.
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If

        ' DataSet-level settings are copied before the merge so that locale and case sensitivity
        ' apply while rows are merged in.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' MissingSchemaAction.Add lets Merge create the columns the empty typed table lacks, then
        ' copy the rows. Passing False for preserveChanges means incoming values overwrite current
        ' ones.
        Me.Merge(ds, False, Data.MissingSchemaAction.Add)
        ' The columns only exist after the merge, so InitVars must run last to bind the column
        ' fields by name. Before this point every column field would be Nothing.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Binary deserialization constructor. If the serialized data carries a schema, the structure
    ''' is rebuilt from it. Otherwise the default schema is built, and in both cases the rows are
    ''' then loaded.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Reads the XmlSchema entry written when this DataSet was serialized. A missing entry
        ' yields Nothing and selects the InitClass branch.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not (strSchema) Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here, so the scratch DataSet has tables and columns but no
            ' rows. Row data is loaded afterwards by GetSerializationData.
            ds.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' As in ReadXmlSerializable, the typed table is added only when the schema defines an
            ' OrdersDetails table, and Merge then supplies its columns.
            If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
                Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a schema-only DataSet adds the missing columns to the typed table. InitVars
            ' can then bind the column fields.
            Me.Merge(ds, False, Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without a serialized schema the default structure from InitClass is used, so the
            ' incoming data must match its table and column names.
            InitClass()
        End If
        ' Loads the serialized row data into the tables prepared above. This must come after the
        ' schema is in place, or the data would have no matching columns.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Sets the DataSet name and XML namespace, creates the typed table and attaches descriptive
    ''' extended properties. It runs from the parameterless constructor and from the serialization
    ''' fallback.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "PriceChangeReasonRptViewDataSet"
        Me.Namespace = "http://www.tempuri.org/PriceChangeReasonRptView"

        ' The table is created with its full column set before it is added, so the field and the
        ' Tables entry refer to the same instance.
        Me.tableOrdersDetails = New OrdersDetailsDataTable
        Me.Tables.Add(Me.tableOrdersDetails)


        ' These extended properties are name and value strings describing the data provider and
        ' caching hints. Nothing in this file reads them back.
        Me.ExtendedProperties.Add("DataAdapterName", "PriceChangeReasonRptViewDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2041")
        Me.ExtendedProperties.Add("DataSetName", "PriceChangeReasonRptViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IPriceChangeReasonRptViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "PriceChangeReasonRptView")
        Me.ExtendedProperties.Add("ObjectDescription", "PriceChangeReasonRptView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    ''' <summary>
    ''' Clones the structure without data. The clone's cached fields must be rebound, because the
    ''' typed property would otherwise not match the clone's own Tables collection.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As PriceChangeReasonRptViewDataSet = CType(MyBase.Clone, PriceChangeReasonRptViewDataSet)
        ' InitVars looks up OrdersDetails in the clone's Tables, so the clone's OrdersDetails
        ' property returns the clone's table.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Rebinds the cached table field by name, then lets the table rebind its column fields. It is
    ''' called after any operation that replaces the table or its columns.
    ''' </summary>
    Friend Sub InitVars()
        ' When no table named OrdersDetails exists, the name lookup returns Nothing. The cast
        ' passes Nothing through and the field becomes Nothing.
        Me.tableOrdersDetails = CType(Me.Tables("OrdersDetails"), OrdersDetailsDataTable)
        ' The guard skips column binding when the table is missing. Otherwise the call would fail
        ' on a Nothing reference.
        If (Not (Me.tableOrdersDetails) Is Nothing) Then
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False stops the designer from writing the Tables collection into generated code,
    ''' since InitClass recreates the tables at run time.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Relations are likewise not written by the designer. This DataSet defines none.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The designer finds a ShouldSerialize method for the OrdersDetails property by name. False
    ''' keeps it from emitting the table's contents into generated code.
    ''' </summary>
    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Signature for the four typed row events. The handler receives the typed row and action
    ''' through OrdersDetailsRowChangeEvent rather than the untyped DataRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

    ''' <summary>
    ''' Typed DataTable holding the order line data. It defines the fourteen columns, creates
    ''' OrdersDetailsRow instances for every row and raises typed events for row changes and
    ''' deletions.
    ''' </summary>
    <System.Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Cached column references used by the typed row properties. InitClass assigns them when
        ''' columns are created and InitVars reassigns them by name when columns come from
        ''' elsewhere.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnCompanyID As DataColumn
        Private columnCompanyName As DataColumn
        Private columnOrderNo As DataColumn
        Private columnOrderedDate As DataColumn
        Private columnEmployeeID As DataColumn
        Private columnEmployeeFirstName As DataColumn
        Private columnEmployeeLastName As DataColumn
        Private columnProductID As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnItemUnitPrice As DataColumn
        Private columnItemQuantity As DataColumn
        Private columnPriceChangeReason As DataColumn

        ''' <summary>
        ''' Creates the table under the fixed name OrdersDetails and builds all columns. The outer
        ''' DataSet's InitVars and ReadXml paths look the table up by this name.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Binary deserialization path for a standalone table. The base constructor restores the
        ''' columns, so only the cached column fields need binding.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an untyped table without creating columns. The caller
        ''' must add the columns afterwards, as the outer DataSet does through Merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' The table must belong to a DataSet, because its settings are compared with the
            ' DataSet's. A setting is copied only when it differs, so the new table keeps
            ' following the DataSet default otherwise.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string names. For example, a table in en-US inside a
            ' DataSet in fr-FR keeps en-US, while matching locales are left inherited.
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, minimum capacity and display expression are copied unconditionally, because
            ' none of them is inherited from the DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Shortcut for Rows.Count. It includes rows marked Deleted that have not yet been
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column accessor returns the cached field, which is Nothing until InitClass or
        ''' InitVars has run.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return columnOrderID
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

        Public ReadOnly Property EmployeeIDColumn() As DataColumn
            Get
                Return columnEmployeeID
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

        Public ReadOnly Property PriceChangeReasonColumn() As DataColumn
            Get
                Return columnPriceChangeReason
            End Get
        End Property

        ''' <summary>
        ''' Returns the row at a zero-based position in Rows, cast to the typed row. An index
        ''' outside the range makes Rows throw.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed events raised from the overridden On* methods after the base DataTable has raised
        ''' its own untyped events.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        ''' <summary>
        ''' Adds a row already created by this table, for example from NewOrdersDetailsRow. A row
        ''' belonging to another table is rejected by Rows.Add.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates a row from one value per column, adds it to the table and returns it. Setting
        ''' ItemArray and calling Rows.Add can throw for a wrong type or a string over MaxLength.
        ''' </summary>
        Public Overloads Function AddOrdersDetailsRow( _
            ByVal orderID As Integer, _
            ByVal companyID As Integer, _
            ByVal companyName As String, _
            ByVal orderNo As String, _
            ByVal orderedDate As DateTime, _
            ByVal employeeID As Integer, _
            ByVal employeeFirstName As String, _
            ByVal employeeLastName As String, _
            ByVal productID As Integer, _
            ByVal productPLUCode As String, _
            ByVal productDescription As String, _
            ByVal itemUnitPrice As Decimal, _
            ByVal itemQuantity As Decimal, _
            ByVal priceChangeReason As String) _
            As OrdersDetailsRow

            ' NewRow goes through NewRowFromBuilder, so the cast to OrdersDetailsRow succeeds.
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
            ' Values are matched to columns by position, so this array must follow the column
            ' order built in InitClass. For example, the twelfth value, itemUnitPrice, lands in
            ' ItemUnitPrice, and reordering the columns would shift every value after the change.
            rowOrdersDetailsRow.ItemArray = New Object() {orderID, companyID, companyName, orderNo, orderedDate, employeeID, employeeFirstName, employeeLastName, productID, productPLUCode, productDescription, itemUnitPrice, itemQuantity, priceChangeReason}
            ' Adding the row raises RowChanging and RowChanged, and therefore the typed events,
            ' with action Add.
            Me.Rows.Add(rowOrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' Enables For Each over the table itself. It yields the items of Rows, which are
        ''' OrdersDetailsRow objects typed as Object.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Clones structure without data. InitVars rebinds the column fields to the clone's own
        ''' columns, so its typed row properties do not use columns of this table.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Binds each column field by column name. A name missing from Columns leaves that field
        ''' Nothing, and the matching row property then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnEmployeeID = MyBase.Columns("EmployeeID")
            Me.columnEmployeeFirstName = MyBase.Columns("EmployeeFirstName")
            Me.columnEmployeeLastName = MyBase.Columns("EmployeeLastName")
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnItemUnitPrice = MyBase.Columns("ItemUnitPrice")
            Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
            Me.columnPriceChangeReason = MyBase.Columns("PriceChangeReason")

        End Sub

        ''' <summary>
        ''' Builds the fourteen columns in a fixed order that AddOrdersDetailsRow relies on. Each
        ''' column gets a caption, a DBNull default and descriptive extended properties.
        ''' </summary>
        Public Sub InitClass()
            ' An empty expression makes this a plain stored column, and MappingType.Element writes
            ' it as a child element in XML.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            ' A DBNull default means a new row starts with this field null. Reading OrderID before
            ' assigning it throws StrongTypingException.
            Me.columnOrderID.DefaultValue = CType(System.Convert.DBNull, Object)
            ' Extended property entries such as IsKey, ReadOnly and AllowDBNulls are stored as
            ' plain strings. The DataTable does not act on them, so they do not change what values
            ' the column accepts.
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
            ' Adding columns in sequence fixes their ordinal positions. OrderID is position 0,
            ' CompanyID position 1, and so on.
            Me.Columns.Add(Me.columnOrderID)
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = CType(System.Convert.DBNull, Object)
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
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            ' MaxLength is enforced by the DataTable. Assigning a 51-character company name throws
            ' ArgumentException, while 50 characters are accepted.
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = CType(System.Convert.DBNull, Object)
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
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
            ' Order numbers are limited to 24 characters by the column itself, in addition to the
            ' Length entry in the extended properties.
            Me.columnOrderNo.MaxLength = 24
            Me.columnOrderNo.DefaultValue = CType(System.Convert.DBNull, Object)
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
            ' OrderedDate stores a DateTime. Its extended property strings describe it for other
            ' consumers and do not affect what the column stores.
            Me.columnOrderedDate = New DataColumn("OrderedDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
            Me.columnOrderedDate.Caption = "Ordered Date"
            Me.columnOrderedDate.DefaultValue = CType(System.Convert.DBNull, Object)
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
            Me.columnOrderedDate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderedDate")
            Me.Columns.Add(Me.columnOrderedDate)
            Me.columnEmployeeID = New DataColumn("EmployeeID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnEmployeeID.Caption = "Employee ID"
            Me.columnEmployeeID.DefaultValue = CType(System.Convert.DBNull, Object)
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
            Me.columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnEmployeeFirstName.Caption = "Employee First Name"
            ' Employee first and last names share the 50-character MaxLength limit enforced on
            ' assignment.
            Me.columnEmployeeFirstName.MaxLength = 50
            Me.columnEmployeeFirstName.DefaultValue = CType(System.Convert.DBNull, Object)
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
            Me.columnEmployeeLastName = New DataColumn("EmployeeLastName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnEmployeeLastName.Caption = "Employee Last Name"
            Me.columnEmployeeLastName.MaxLength = 50
            Me.columnEmployeeLastName.DefaultValue = CType(System.Convert.DBNull, Object)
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
            Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = CType(System.Convert.DBNull, Object)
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
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            ' Product PLU codes longer than 16 characters are rejected when assigned.
            Me.columnProductPLUCode.MaxLength = 16
            Me.columnProductPLUCode.DefaultValue = CType(System.Convert.DBNull, Object)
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
            ' ProductDescription sets no MaxLength, so the DataTable accepts a string of any
            ' length here.
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = CType(System.Convert.DBNull, Object)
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
            ' Unit price and quantity are stored as Decimal, matching the Decimal parameters of
            ' AddOrdersDetailsRow and the typed row properties.
            Me.columnItemUnitPrice = New DataColumn("ItemUnitPrice", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnItemUnitPrice.Caption = "Item Unit Price"
            Me.columnItemUnitPrice.DefaultValue = CType(System.Convert.DBNull, Object)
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
            Me.columnItemQuantity = New DataColumn("ItemQuantity", GetType(System.Decimal), "", System.Data.MappingType.Element)
            Me.columnItemQuantity.Caption = "Item Quantity"
            Me.columnItemQuantity.DefaultValue = CType(System.Convert.DBNull, Object)
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnItemQuantity.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnItemQuantity.ExtendedProperties.Add("Description", "Item Quantity")
            Me.columnItemQuantity.ExtendedProperties.Add("Length", "5")
            Me.columnItemQuantity.ExtendedProperties.Add("Decimals", "2")
            Me.columnItemQuantity.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("IsInReader", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "ItemQuantity")
            Me.Columns.Add(Me.columnItemQuantity)
            ' PriceChangeReason is the last column, at position 13, and therefore the final
            ' element of the ItemArray built by AddOrdersDetailsRow.
            Me.columnPriceChangeReason = New DataColumn("PriceChangeReason", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnPriceChangeReason.Caption = "Price Change Reason"
            Me.columnPriceChangeReason.DefaultValue = CType(System.Convert.DBNull, Object)
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnPriceChangeReason.ExtendedProperties.Add("IsKey", "false")
            Me.columnPriceChangeReason.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnPriceChangeReason.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Description", "Price Change Reason")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Length", "500")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Decimals", "0")
            Me.columnPriceChangeReason.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnPriceChangeReason.ExtendedProperties.Add("DomainType", "NoteType")
            Me.columnPriceChangeReason.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnPriceChangeReason.ExtendedProperties.Add("IsInReader", "true")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnPriceChangeReason.ExtendedProperties.Add("Deklarit.InternalName", "PriceChangeReason")
            Me.Columns.Add(Me.columnPriceChangeReason)

            ' Table-level extended properties hold descriptive strings alongside those on each
            ' column.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "OrdersDetails")

        End Sub

        ''' <summary>
        ''' Returns a detached row with every field DBNull. It becomes part of the table only after
        ''' AddOrdersDetailsRow or Rows.Add.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' DataTable calls this whenever it creates a row, so every row in this table is an
        ''' OrdersDetailsRow and the casts in this file succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the base DataTable, which uses it when allocating row
        ''' arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The base handler runs first and raises the untyped RowChanged event. The typed event
        ''' follows with the same row and action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' RowChanging fires before a change is committed. An exception thrown by a typed handler
        ''' reaches the caller and stops the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Raised after a row is marked deleted, so a handler can still reach the row object but
        ''' not read its current field values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Raised before deletion. A handler can still read the row's values here.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and detaches it at once, rather than marking it Deleted
        ''' until AcceptChanges.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed view of one OrdersDetails row. Each column has a property that casts the stored value,
    ''' plus IsXNull and SetXNull methods for checking and clearing it.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' Cached owning table, used to reach the column objects without a name lookup on each
        ''' property access.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        ''' <summary>
        ''' Called only through NewRowFromBuilder, so Me.Table is an OrdersDetailsDataTable and the
        ''' cast succeeds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        ''' <summary>
        ''' The getter casts the stored value to Integer. A DBNull field makes the cast fail with
        ''' InvalidCastException, which is rethrown as StrongTypingException naming the column.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    ' The original InvalidCastException is kept as the inner exception. Callers
                    ' avoid this path by checking IsOrderIDNull first.
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Setting through the column object runs the usual DataTable checks and raises
                ' RowChanging and RowChanged on a row that is attached.
                Me(Me.tableOrdersDetails.OrderIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns True for a DBNull field, which is the state of every field in a new row until it
        ''' is assigned.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull in the field. A later OrderID read then throws until a value is assigned
        ''' again.
        ''' </summary>
        Public Sub SetOrderIDNull()
            Me(Me.tableOrdersDetails.OrderIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same pattern as OrderID. Check IsCompanyIDNull before reading, because the column
        ''' default is DBNull.
        ''' </summary>
        Public Property CompanyID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableOrdersDetails.CompanyIDColumn) = Value
            End Set
        End Property

        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyIDColumn)
        End Function

        Public Sub SetCompanyIDNull()
            Me(Me.tableOrdersDetails.CompanyIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null company name is reported as StrongTypingException by the getter rather than
        ''' returned as Nothing.
        ''' </summary>
        Public Property CompanyName() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Assigning a string longer than 50 characters throws ArgumentException because of
                ' the column's MaxLength.
                Me(Me.tableOrdersDetails.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            Me(Me.tableOrdersDetails.CompanyNameColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderNo() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Order numbers over 24 characters are rejected by the column on assignment.
                Me(Me.tableOrdersDetails.OrderNoColumn) = Value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            Me(Me.tableOrdersDetails.OrderNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the stored DateTime. A DBNull field raises StrongTypingException rather than
        ''' returning a default date.
        ''' </summary>
        Public Property OrderedDate() As DateTime
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderedDateColumn), DateTime)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As DateTime)
                Me(Me.tableOrdersDetails.OrderedDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
        End Function

        Public Sub SetOrderedDateNull()
            Me(Me.tableOrdersDetails.OrderedDateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' EmployeeID follows the same null rules as the other integer columns: check
        ''' IsEmployeeIDNull before reading.
        ''' </summary>
        Public Property EmployeeID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.EmployeeIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableOrdersDetails.EmployeeIDColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.EmployeeIDColumn)
        End Function

        Public Sub SetEmployeeIDNull()
            Me(Me.tableOrdersDetails.EmployeeIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The first and last name getters throw for DBNull. Display code should test
        ''' IsEmployeeFirstNameNull and IsEmployeeLastNameNull first.
        ''' </summary>
        Public Property EmployeeFirstName() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.EmployeeFirstNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.EmployeeFirstNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.EmployeeFirstNameColumn)
        End Function

        Public Sub SetEmployeeFirstNameNull()
            Me(Me.tableOrdersDetails.EmployeeFirstNameColumn) = System.Convert.DBNull
        End Sub

        Public Property EmployeeLastName() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.EmployeeLastNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.EmployeeLastNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeLastNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.EmployeeLastNameColumn)
        End Function

        Public Sub SetEmployeeLastNameNull()
            Me(Me.tableOrdersDetails.EmployeeLastNameColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' ProductID starts as DBNull like every other column, so the getter throws until a value
        ''' is assigned.
        ''' </summary>
        Public Property ProductID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ProductIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableOrdersDetails.ProductIDColumn) = Value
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
                    Return CType(Me(Me.tableOrdersDetails.ProductPLUCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' PLU codes over 16 characters make this assignment throw ArgumentException.
                Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPLUCodeColumn)
        End Function

        Public Sub SetProductPLUCodeNull()
            Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' ProductDescription has no length limit on the column, so any string is stored unchanged.
        ''' </summary>
        Public Property ProductDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ProductDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            Me(Me.tableOrdersDetails.ProductDescriptionColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Unit price is read as Decimal. A DBNull field throws StrongTypingException, so code that
        ''' computes totals must check IsItemUnitPriceNull first.
        ''' </summary>
        Public Property ItemUnitPrice() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ItemUnitPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemUnitPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.ItemUnitPriceColumn) = Value
            End Set
        End Property

        Public Function IsItemUnitPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemUnitPriceColumn)
        End Function

        Public Sub SetItemUnitPriceNull()
            Me(Me.tableOrdersDetails.ItemUnitPriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Quantity is Decimal, so fractional amounts such as 1.5 are kept as given.
        ''' </summary>
        Public Property ItemQuantity() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ItemQuantityColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.ItemQuantityColumn) = Value
            End Set
        End Property

        Public Function IsItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemQuantityColumn)
        End Function

        Public Sub SetItemQuantityNull()
            Me(Me.tableOrdersDetails.ItemQuantityColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The reason text is read like the other strings. A DBNull value raises
        ''' StrongTypingException rather than returning an empty string.
        ''' </summary>
        Public Property PriceChangeReason() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.PriceChangeReasonColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value PriceChangeReason because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.PriceChangeReasonColumn) = Value
            End Set
        End Property

        Public Function IsPriceChangeReasonNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.PriceChangeReasonColumn)
        End Function

        ''' <summary>
        ''' Clearing the reason stores DBNull, and a later read of PriceChangeReason throws until a
        ''' value is set again.
        ''' </summary>
        Public Sub SetPriceChangeReasonNull()
            Me(Me.tableOrdersDetails.PriceChangeReasonColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event data passed to the typed row events: the affected row and the DataRowAction taken from
    ''' the base event.
    ''' </summary>
    Public Class OrdersDetailsRowChangeEvent
        Inherits EventArgs

        Private eventRow As OrdersDetailsRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both values are stored as given and exposed through read-only properties, so a handler
        ''' cannot replace them.
        ''' </summary>
        Public Sub New(ByVal row As OrdersDetailsRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Returns the row the event refers to. For the deleted event, its field values are no
        ''' longer readable as current values.
        ''' </summary>
        Public ReadOnly Property Row() As OrdersDetailsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells handlers which change happened, such as Add, Change, Delete or Commit, copied from
        ''' the base event's Action.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
