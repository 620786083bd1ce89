' Defines a strongly typed ADO.NET DataSet that holds one table, OrdersDetails, with fifteen
' columns per order line: order, company, specie, product, price, weight and quantity values. The
' outer dataset owns the table and can rebuild its schema from XML or from binary serialization.
' The nested table class declares the columns and raises typed row events. The row class exposes
' each column as a typed property, with helpers to test for null and to set null. The table caches
' references to its columns, so whenever its columns come from a schema instead of InitClass,
' InitVars must rebind them before any row accessor is used.
Option Strict Off
Option Explicit On

Imports Deklarit.Config

''' <summary>
''' The dataset keeps one typed reference to its table. Every path that creates or replaces the
''' table ends by setting that reference, either directly in InitClass or through InitVars. Code
''' outside therefore sees the current table only after one of those has run.
''' </summary>
<Serializable()> _
Public Class AccountingExportProductDataSet
    Inherits DataSet

    ''' <summary>
    ''' The typed reference to the table, returned by the OrdersDetails property. It becomes Nothing
    ''' after InitVars runs on a dataset that has no table named "OrdersDetails", for example after
    ''' reading XML that lacks that table.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Content visibility tells the designer to serialize the table's contents rather than replace
    ''' the reference.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            ' Returns the cached field instead of looking up Tables("OrdersDetails"). After a read
            ' or clone, the value is only current once InitVars has run.
            Return Me.tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' Builds the full schema from code through InitClass, with no XML involved. This is the path
    ''' every fresh dataset takes.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Produces the schema by writing this dataset's XML schema into a memory stream and parsing it
    ''' back as an XmlSchema object.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream position at its end. Without this rewind the reader would
        ' start at the end, see no content, and fail to load a schema.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Replaces this dataset's content with the schema and data from the reader. The XML is first
    ''' loaded into an untyped DataSet, and its table and settings are then moved into typed
    ''' objects.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable( _
        ByVal reader As System.Xml.XmlReader)
        ' Reset drops the current tables and data, so the read replaces them instead of adding a
        ' second OrdersDetails table.
        Me.Reset()
        ' A plain DataSet accepts whatever schema the XML carries. The typed table is built from
        ' it afterwards rather than being loaded directly.
        Dim ds As DataSet = New DataSet()
        ds.ReadXml(reader)
        ' Only a table named exactly "OrdersDetails" is wrapped. Other tables in the XML still
        ' arrive through the Merge below, but as plain DataTables.
        If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
            ' The copy constructor carries over only table-level settings, so this typed table
            ' starts with no columns and no rows. The Merge below fills both.
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If
        ' Copies dataset-level settings, including EnforceConstraints, from the loaded DataSet so
        ' that this dataset matches what the XML described.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False and MissingSchemaAction.Add, Merge first adds any columns
        ' missing from the empty typed table and then copies the rows. For example, an XML file
        ' with three OrdersDetails rows gives the typed table the XML's columns plus those three
        ' rows.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Binds the table field and each column field to the objects the Merge just created. Row
        ' accessors called before this would find no column to read.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. It restores the schema from the "XmlSchema" string when one is
    ''' present; otherwise it builds the schema from code. Row data is then loaded by
    ''' GetSerializationData.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New()
        ' The stored schema is read as a String. A missing schema means the standard schema from
        ' InitClass is used instead.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Not (strSchema) Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Parses only the schema here. The temporary DataSet has tables and columns but no
            ' rows.
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' Same wrapping as in ReadXmlSerializable: the typed table starts empty and receives
            ' its columns from the Merge below.
            If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
                Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a schema-only DataSet adds the columns to the typed table but no rows. The
            ' rows arrive from the serialized data afterwards.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Binding must happen before GetSerializationData, so the typed fields already point
            ' at the restored table and columns.
            Me.InitVars()
        Else
            ' With no stored schema, the fixed schema from code is used, exactly as in the public
            ' constructor.
            Me.InitClass()
        End If
        ' Loads the serialized row data into whichever schema the branches above set up.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Creates the table with all its columns and attaches dataset metadata. The ExtendedProperties
    ''' collection rejects a duplicate key, so this method can only run once per instance.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "AccountingExportProductDataSet"
        Me.Namespace = "http://www.tempuri.org/AccountingExportProduct"
        ' The table's parameterless constructor runs its own InitClass, so the table already has
        ' all fifteen columns and bound column fields when it is added.
        Me.tableOrdersDetails = New OrdersDetailsDataTable()
        Me.Tables.Add(tableOrdersDetails)

        'Extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "AccountingExportProductDataAdapter")
        ' These entries are plain string pairs kept in ExtendedProperties. The DataSet itself
        ' takes no action based on them; they are read only by code that looks them up by key.
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2075")
        Me.ExtendedProperties.Add("DataSetName", "AccountingExportProductDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IAccountingExportProductDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "AccountingExportProduct")
        Me.ExtendedProperties.Add("ObjectDescription", "AccountingExportProduct")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
    End Sub

    ''' <summary>
    ''' The base Clone copies the schema but not the data. InitVars then points the clone's typed
    ''' fields at its own table instead of leaving them unset.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As AccountingExportProductDataSet = CType(MyBase.Clone, AccountingExportProductDataSet)
        ' Without this call, the clone's OrdersDetails property would not reference the clone's
        ' table.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by name and casts it to the typed class. A plain DataTable stored under
    ''' that name would make the cast throw InvalidCastException. A missing table leaves the field
    ''' as Nothing, and column binding is skipped.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableOrdersDetails = CType(Me.Tables("OrdersDetails"), OrdersDetailsDataTable)
        If (Not (Me.tableOrdersDetails) Is Nothing) Then
            ' The table rebinds its own column fields in turn, so each row accessor resolves to
            ' the columns that now exist.
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps designer serialization from writing out the Tables collection, since
    ''' this class recreates its table itself.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Same for Relations: this dataset defines none to persist.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Follows the same ShouldSerialize naming pattern for the OrdersDetails property and always
    ''' answers False.
    ''' </summary>
    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Typed table for order line data. Column objects are cached in fields so that accessors avoid
    ''' name lookups, and typed row-change events wrap the standard DataTable events.
    ''' </summary>
    <System.Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' One cached field per column. They are set either by InitClass when the columns are
        ''' created, or by InitVars when the columns already exist.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnOrderNo As DataColumn
        Private columnOrderAccountID As DataColumn
        Private columnOrderedDate As DataColumn
        Private columnOrderCheckoutDate As DataColumn
        Private columnCompanyName As DataColumn
        Private columnCompanyCode As DataColumn
        Private columnCompanyTruckRunNo As DataColumn
        Private columnSpecieDescription As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnItemTotalPrice As DataColumn
        Private columnOrderItemWeight As DataColumn
        Private columnOrderItemQuantity As DataColumn
        Private columnProductWeightBased As DataColumn

        ''' <summary>
        ''' Names the table "OrdersDetails", the name that the dataset's InitVars and the XML paths
        ''' look up, and creates its columns.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' The base deserialization restores the columns, and InitVars then binds the cached fields
        ''' to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from a loaded table but no columns or rows. It assumes the
        ''' source table belongs to a DataSet, because each comparison reads table.DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' CaseSensitive, Locale and Namespace are copied only when they differ from the
            ' source's DataSet. Otherwise the table keeps inheriting them from whichever dataset
            ' it is added to.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names as strings, so two CultureInfo objects
            ' with the same name count as equal.
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied unconditionally, since they
            ' have no dataset-level value to inherit.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Same value as Rows.Count, provided here for callers that use the typed table directly.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column property returns its cached field. The field stays Nothing until InitClass
        ''' or InitVars has run, and is also Nothing when the schema has no column of that name.
        ''' </summary>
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

        Public ReadOnly Property OrderAccountIDColumn() As DataColumn
            Get
                Return Me.columnOrderAccountID
            End Get
        End Property

        Public ReadOnly Property OrderedDateColumn() As DataColumn
            Get
                Return Me.columnOrderedDate
            End Get
        End Property

        Public ReadOnly Property OrderCheckoutDateColumn() As DataColumn
            Get
                Return Me.columnOrderCheckoutDate
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyCodeColumn() As DataColumn
            Get
                Return Me.columnCompanyCode
            End Get
        End Property

        Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
            Get
                Return Me.columnCompanyTruckRunNo
            End Get
        End Property

        Public ReadOnly Property SpecieDescriptionColumn() As DataColumn
            Get
                Return Me.columnSpecieDescription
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

        Public ReadOnly Property ItemTotalPriceColumn() As DataColumn
            Get
                Return Me.columnItemTotalPrice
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

        Public ReadOnly Property ProductWeightBasedColumn() As DataColumn
            Get
                Return Me.columnProductWeightBased
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the given index to the typed row. An index out of range throws from the
        ''' Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' These four events carry the typed row and action. They are raised after the base class
        ''' has raised its own untyped events.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        ''' <summary>
        ''' Adds a row that was created by this table's NewOrdersDetailsRow. A row that belongs to
        ''' another table is rejected by the Rows collection.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and adds a row in one call. Parameters are given in the same order as the
        ''' columns are declared in InitClass.
        ''' </summary>
        Public Overloads Function AddOrdersDetailsRow(ByVal orderID As Integer, ByVal orderNo As String, ByVal orderAccountID As String, ByVal orderedDate As Date, ByVal orderCheckoutDate As Date, ByVal companyName As String, ByVal companyCode As String, ByVal companyTruckRunNo As Integer, ByVal specieDescription As String, ByVal productPLUCode As String, ByVal productDescription As String, ByVal itemTotalPrice As [Decimal], ByVal orderItemWeight As [Decimal], ByVal orderItemQuantity As [Decimal], ByVal productWeightBased As Boolean) As OrdersDetailsRow
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
            ' Values are assigned by position. For example, orderID lands in column 0 (OrderID),
            ' and productWeightBased lands in column 14 (ProductWeightBased), so reordering the
            ' columns in InitClass would shift every value.
            rowOrdersDetailsRow.ItemArray = New Object() {orderID, orderNo, orderAccountID, orderedDate, orderCheckoutDate, companyName, companyCode, companyTruckRunNo, specieDescription, productPLUCode, productDescription, itemTotalPrice, orderItemWeight, orderItemQuantity, productWeightBased}
            ' Adding the row raises the row changing and changed events, and with them the typed
            ' events below.
            Me.Rows.Add(rowOrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' Enumerates the Rows collection, so each element is returned as Object and must be cast
        ''' to OrdersDetailsRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' The base Clone copies columns but not rows. InitVars rebinds the clone's column fields
        ''' to its own columns rather than leaving them unset.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks up each column by name. A name absent from the current schema leaves its field as
        ''' Nothing, and the matching row property then fails when used.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnOrderAccountID = MyBase.Columns("OrderAccountID")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyCode = MyBase.Columns("CompanyCode")
            Me.columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
            Me.columnSpecieDescription = MyBase.Columns("SpecieDescription")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnItemTotalPrice = MyBase.Columns("ItemTotalPrice")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
            Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
            Me.columnProductWeightBased = MyBase.Columns("ProductWeightBased")
        End Sub

        ''' <summary>
        ''' Creates all fifteen columns in a fixed order, which is the order that
        ''' AddOrdersDetailsRow's ItemArray depends on. Calling it a second time would add duplicate
        ''' column names, which the Columns collection rejects.
        ''' </summary>
        Public Sub InitClass()
            Me.columnOrderID = New DataColumn("OrderID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            ' Every column defaults to DBNull. A fresh row therefore reads as null in each column,
            ' and each typed getter throws until a value is set.
            Me.columnOrderID.DefaultValue = System.Convert.DBNull
            ' The extended properties below are string metadata only. DataColumn does not act on
            ' any of these keys.
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnOrderID.ExtendedProperties.Add("IsKey", "false")
            ' Only metadata: the column's own ReadOnly property is left unset, so the typed
            ' setters can still write this value.
            Me.columnOrderID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderID.ExtendedProperties.Add("Description", "Order ID")
            Me.columnOrderID.ExtendedProperties.Add("Length", "5")
            Me.columnOrderID.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderID.ExtendedProperties.Add("DomainType", "AutoIDType")
            ' Recorded only as metadata. The DataColumn keeps its default AllowDBNull, so the
            ' table accepts DBNull here, as the DBNull default above requires.
            Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
            MyBase.Columns.Add(Me.columnOrderID)
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(String), "", System.Data.MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
            ' MaxLength is enforced by the column: assigning a 25-character order number throws an
            ' ArgumentException, while 24 characters are accepted.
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
            Me.columnOrderNo.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderNo.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderNo.ExtendedProperties.Add("Deklarit.InternalName", "OrderNo")
            MyBase.Columns.Add(Me.columnOrderNo)
            Me.columnOrderAccountID = New DataColumn("OrderAccountID", GetType(String), "", System.Data.MappingType.Element)
            Me.columnOrderAccountID.Caption = "Order Account ID"
            ' Caps the account identifier at 50 characters, which matches its "Length" metadata.
            Me.columnOrderAccountID.MaxLength = 50
            Me.columnOrderAccountID.DefaultValue = System.Convert.DBNull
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
            MyBase.Columns.Add(Me.columnOrderAccountID)
            ' Date columns store a full DateTime, time of day included. The "Length" and
            ' "Decimals" metadata values play no part in that storage.
            Me.columnOrderedDate = New DataColumn("OrderedDate", GetType(Date), "", System.Data.MappingType.Element)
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
            Me.columnOrderedDate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderedDate")
            MyBase.Columns.Add(Me.columnOrderedDate)
            Me.columnOrderCheckoutDate = New DataColumn("OrderCheckoutDate", GetType(Date), "", System.Data.MappingType.Element)
            Me.columnOrderCheckoutDate.Caption = "Order Checkout Date"
            Me.columnOrderCheckoutDate.DefaultValue = System.Convert.DBNull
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
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderCheckoutDate")
            MyBase.Columns.Add(Me.columnOrderCheckoutDate)
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            ' 50-character limit enforced by the column, the same cap as the account identifier.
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
            MyBase.Columns.Add(Me.columnCompanyName)
            Me.columnCompanyCode = New DataColumn("CompanyCode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyCode.Caption = "Company Code"
            ' Company codes longer than 20 characters are rejected when assigned.
            Me.columnCompanyCode.MaxLength = 20
            Me.columnCompanyCode.DefaultValue = System.Convert.DBNull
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
            ' Metadata only: the column stores trailing spaces exactly as given and does not trim
            ' them.
            Me.columnCompanyCode.ExtendedProperties.Add("RightTrim", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCode")
            MyBase.Columns.Add(Me.columnCompanyCode)
            ' Integer column. A value that is not an integer fails the column's type conversion
            ' when assigned.
            Me.columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnCompanyTruckRunNo.Caption = "Company Truck Run No"
            Me.columnCompanyTruckRunNo.DefaultValue = System.Convert.DBNull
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
            MyBase.Columns.Add(Me.columnCompanyTruckRunNo)
            Me.columnSpecieDescription = New DataColumn("SpecieDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnSpecieDescription.Caption = "Specie Description"
            Me.columnSpecieDescription.MaxLength = 50
            Me.columnSpecieDescription.DefaultValue = System.Convert.DBNull
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnSpecieDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnSpecieDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSpecieDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSpecieDescription.ExtendedProperties.Add("Description", "Specie Description")
            Me.columnSpecieDescription.ExtendedProperties.Add("Length", "50")
            Me.columnSpecieDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnSpecieDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnSpecieDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSpecieDescription.ExtendedProperties.Add("Deklarit.InternalName", "SpecieDescription")
            MyBase.Columns.Add(Me.columnSpecieDescription)
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            ' Product PLU codes are limited to 16 characters.
            Me.columnProductPLUCode.MaxLength = 16
            Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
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
            MyBase.Columns.Add(Me.columnProductPLUCode)
            ' No MaxLength is set here, so the column accepts strings of any length. The "Length"
            ' value of 500 below is metadata and is not enforced.
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = System.Convert.DBNull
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
            MyBase.Columns.Add(Me.columnProductDescription)
            ' Price, weight and quantity are stored as Decimal. The "Length" and "Decimals"
            ' metadata do not round or limit the stored value.
            Me.columnItemTotalPrice = New DataColumn("ItemTotalPrice", GetType([Decimal]), "", System.Data.MappingType.Element)
            Me.columnItemTotalPrice.Caption = "Item Total Price"
            Me.columnItemTotalPrice.DefaultValue = System.Convert.DBNull
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnItemTotalPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemTotalPrice.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Description", "Item Total Price")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Length", "5")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Decimals", "2")
            Me.columnItemTotalPrice.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("DomainType", "PriceType")
            Me.columnItemTotalPrice.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnItemTotalPrice.ExtendedProperties.Add("Deklarit.InternalName", "ItemTotalPrice")
            MyBase.Columns.Add(Me.columnItemTotalPrice)
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType([Decimal]), "", System.Data.MappingType.Element)
            Me.columnOrderItemWeight.Caption = "Order Item Weight"
            Me.columnOrderItemWeight.DefaultValue = System.Convert.DBNull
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
            MyBase.Columns.Add(Me.columnOrderItemWeight)
            ' Quantity also uses Decimal, so fractional quantities such as 1.5 are stored exactly
            ' as given.
            Me.columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType([Decimal]), "", System.Data.MappingType.Element)
            Me.columnOrderItemQuantity.Caption = "Order Item Quantity"
            Me.columnOrderItemQuantity.DefaultValue = System.Convert.DBNull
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
            MyBase.Columns.Add(Me.columnOrderItemQuantity)
            ' A Boolean column that also defaults to DBNull, so a new row holds neither True nor
            ' False until the value is set.
            Me.columnProductWeightBased = New DataColumn("ProductWeightBased", GetType([Boolean]), "", System.Data.MappingType.Element)
            Me.columnProductWeightBased.Caption = "Product Weight Based"
            Me.columnProductWeightBased.DefaultValue = System.Convert.DBNull
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnProductWeightBased.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductWeightBased.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnProductWeightBased.ExtendedProperties.Add("Description", "Product Weight Based")
            Me.columnProductWeightBased.ExtendedProperties.Add("Length", "1")
            Me.columnProductWeightBased.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductWeightBased.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("DomainType", "BooleanType")
            Me.columnProductWeightBased.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductWeightBased.ExtendedProperties.Add("Deklarit.InternalName", "ProductWeightBased")
            MyBase.Columns.Add(Me.columnProductWeightBased)
            ' Table-level metadata, stored the same way as the column metadata and likewise not
            ' used by DataTable itself.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "OrdersDetails")
        End Sub

        ''' <summary>
        ''' Returns a detached row that has this table's schema. It joins the table only when passed
        ''' to AddOrdersDetailsRow.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' Makes every row that this table creates, including rows added by Merge or
        ''' deserialization, an OrdersDetailsRow. Without it, the casts in NewOrdersDetailsRow and
        ''' Item would fail.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the base table, which uses it when building rows and
        ''' arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The base event is raised first, then the typed one. Both receive the same row and
        ''' action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Runs before the change is committed. An exception thrown from a handler propagates out
        ''' of the operation that triggered it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Raised after a row is deleted. The typed row is still passed, though its current values
        ''' can no longer be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Raised before deletion, while the row's values are still readable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Removes the row from the table outright, leaving it detached, instead of marking it
        ''' Deleted for a later update.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed access to one order line. Each column has a property that throws StrongTypingException
    ''' on DBNull, plus an IsNull test and a SetNull helper for that column.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' Cached at construction so that each accessor can reach the table's column fields without
        ''' a cast.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        ''' <summary>
        ''' Called only through the table's NewRowFromBuilder, so Me.Table is always an
        ''' OrdersDetailsDataTable and the cast succeeds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        ''' <summary>
        ''' Every typed getter follows the same pattern: read the column, convert it to the property
        ''' type, and translate a failed conversion into StrongTypingException.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                ' The value is read through the cached column field, so the table's InitVars or
                ' InitClass must have bound the column first.
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    ' Converting DBNull to Integer throws InvalidCastException, and this rethrows
                    ' it with a message naming the column. Callers should check IsOrderIDNull
                    ' first.
                    Throw New System.Data.StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                ' The column converts and validates the value. For string columns, this is where
                ' MaxLength is enforced.
                Me(Me.tableOrdersDetails.OrderIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Returns True for DBNull, the value every column holds in a new row.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function

        ''' <summary>
        ''' Writing DBNull is the only way to clear a typed column, because the setters take value
        ''' types that cannot be null.
        ''' </summary>
        Public Sub SetOrderIDNull()
            Me(Me.tableOrdersDetails.OrderIDColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderNo() As String
            Get
                Try
                    ' For string columns, the DBNull conversion also fails with
                    ' InvalidCastException. A stored empty string is returned as is and does not
                    ' count as null.
                    Return CType(Me(Me.tableOrdersDetails.OrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Strings longer than 24 characters are rejected here by the column's MaxLength.
                Me(Me.tableOrdersDetails.OrderNoColumn) = value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            Me(Me.tableOrdersDetails.OrderNoColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderAccountID() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderAccountIDColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrdersDetails.OrderAccountIDColumn) = value
            End Set
        End Property

        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderAccountIDColumn)
        End Function

        Public Sub SetOrderAccountIDNull()
            Me(Me.tableOrdersDetails.OrderAccountIDColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderedDate() As Date
            Get
                Try
                    ' Dates come back as stored, so a value that was set with a time of day keeps
                    ' it.
                    Return CType(Me(Me.tableOrdersDetails.OrderedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableOrdersDetails.OrderedDateColumn) = value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
        End Function

        ''' <summary>
        ''' Clears the order date. Afterwards IsOrderedDateNull returns True, and the getter throws.
        ''' </summary>
        Public Sub SetOrderedDateNull()
            Me(Me.tableOrdersDetails.OrderedDateColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderCheckoutDate() As Date
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderCheckoutDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = value
            End Set
        End Property

        Public Function IsOrderCheckoutDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderCheckoutDateColumn)
        End Function

        Public Sub SetOrderCheckoutDateNull()
            Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrdersDetails.CompanyNameColumn) = value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            Me(Me.tableOrdersDetails.CompanyNameColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyCode() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrdersDetails.CompanyCodeColumn) = value
            End Set
        End Property

        Public Function IsCompanyCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyCodeColumn)
        End Function

        Public Sub SetCompanyCodeNull()
            Me(Me.tableOrdersDetails.CompanyCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyTruckRunNo() As Integer
            Get
                Try
                    ' A truck run number of DBNull raises StrongTypingException. Callers must
                    ' check IsCompanyTruckRunNoNull before reading it.
                    Return CType(Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn), Integer)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = value
            End Set
        End Property

        Public Function IsCompanyTruckRunNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTruckRunNoColumn)
        End Function

        Public Sub SetCompanyTruckRunNoNull()
            Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = System.Convert.DBNull
        End Sub

        Public Property SpecieDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.SpecieDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value SpecieDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrdersDetails.SpecieDescriptionColumn) = value
            End Set
        End Property

        Public Function IsSpecieDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.SpecieDescriptionColumn)
        End Function

        Public Sub SetSpecieDescriptionNull()
            Me(Me.tableOrdersDetails.SpecieDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPLUCode() As String
            Get
                Try
                    ' Returns the PLU code as stored, up to its 16-character limit.
                    Return CType(Me(Me.tableOrdersDetails.ProductPLUCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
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
                    ' No length limit applies when setting this description, unlike the other
                    ' string columns.
                    Return CType(Me(Me.tableOrdersDetails.ProductDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableOrdersDetails.ProductDescriptionColumn) = value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            Me(Me.tableOrdersDetails.ProductDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ItemTotalPrice() As [Decimal]
            Get
                Try
                    ' Decimal getters throw on DBNull exactly like the others. A stored zero is a
                    ' real value and is not treated as null.
                    Return CType(Me(Me.tableOrdersDetails.ItemTotalPriceColumn), [Decimal])
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ItemTotalPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As [Decimal])
                Me(Me.tableOrdersDetails.ItemTotalPriceColumn) = value
            End Set
        End Property

        Public Function IsItemTotalPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemTotalPriceColumn)
        End Function

        Public Sub SetItemTotalPriceNull()
            Me(Me.tableOrdersDetails.ItemTotalPriceColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemWeight() As [Decimal]
            Get
                Try
                    ' Weight is read independently of ProductWeightBased. Nothing here ties the
                    ' two columns together.
                    Return CType(Me(Me.tableOrdersDetails.OrderItemWeightColumn), [Decimal])
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As [Decimal])
                Me(Me.tableOrdersDetails.OrderItemWeightColumn) = value
            End Set
        End Property

        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
        End Function

        Public Sub SetOrderItemWeightNull()
            Me(Me.tableOrdersDetails.OrderItemWeightColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemQuantity() As [Decimal]
            Get
                Try
                    ' Quantity can be fractional, since it is stored as Decimal rather than
                    ' Integer.
                    Return CType(Me(Me.tableOrdersDetails.OrderItemQuantityColumn), [Decimal])
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As [Decimal])
                Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = value
            End Set
        End Property

        Public Function IsOrderItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemQuantityColumn)
        End Function

        Public Sub SetOrderItemQuantityNull()
            Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductWeightBased() As Boolean
            Get
                Try
                    ' A DBNull flag throws StrongTypingException instead of reading as False, so
                    ' IsProductWeightBasedNull must be checked first when the flag may be unset.
                    Return CType(Me(Me.tableOrdersDetails.ProductWeightBasedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableOrdersDetails.ProductWeightBasedColumn) = value
            End Set
        End Property

        Public Function IsProductWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductWeightBasedColumn)
        End Function

        ''' <summary>
        ''' Returns the flag to DBNull, the third state that this column allows beside True and
        ''' False.
        ''' </summary>
        Public Sub SetProductWeightBasedNull()
            Me(Me.tableOrdersDetails.ProductWeightBasedColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event data for the typed row events. The row and action are fixed at construction and
    ''' exposed read-only.
    ''' </summary>
    Public Class OrdersDetailsRowChangeEvent
        Inherits EventArgs

        Private eventRow As OrdersDetailsRow

        Private eventAction As DataRowAction

        ''' <summary>
        ''' Stores the row and the DataRowAction taken from the base event, for example Add, Change
        ''' or Delete.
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

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Signature shared by all four typed row events on the table. The sender is the table that
    ''' raised the event.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

End Class
