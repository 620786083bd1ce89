''' <summary>
''' Holds one flat table of order-line records (order, company, group, truck run, product, price,
''' weight, quantity) as a strongly typed, serializable DataSet, with a typed table, a typed row
''' class, row-change event arguments and a handler delegate. A new instance builds the
''' OrdersDetails table and its eighteen columns in InitClass. A copy rebuilt from XML, from a
''' serialized schema or by Clone instead gets its columns from a merged or cloned schema, and
''' InitVars then rebinds the cached table and column fields by name. Every typed row accessor reads
''' through those cached column fields, so InitVars has to run after any step that replaces tables
''' or columns.
''' </summary>
<System.Serializable()>  _
Public Class AccountingExportProductGroupDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the OrdersDetails table. InitClass sets it on construction, and InitVars
    ''' resets it by name after deserialization or Clone. It is Nothing when the loaded data has no
    ''' table of that name.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Content visibility lets designer serialization write out the table's contents instead of
    ''' replacing the reference, which the read-only property could not accept anyway.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            Return Me.tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' Parameterless constructor that builds the fixed schema. The base DataSet starts with no
    ''' tables, so InitClass has to run before the OrdersDetails property or any typed row is used.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitClass()
    End Sub

    ''' <summary>
    ''' Returns this DataSet's schema as an XmlSchema object by writing the XSD into an in-memory
    ''' stream and parsing it back.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream
        stream = New IO.MemoryStream()

        ' WriteXmlSchema emits the current tables and columns, so the result reflects this
        ' instance's actual schema, not a fixed one.
        Me.WriteXmlSchema(CType(New Xml.XmlTextWriter(stream, Nothing), System.Xml.XmlWriter))

        ' The writer leaves the stream positioned at its end. Without rewinding to 0, the reader
        ' would start past the data and find nothing to parse.
        stream.Position = 0

        Return Xml.Schema.XmlSchema.Read(CType(New Xml.XmlTextReader(stream), System.Xml.XmlReader), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds this instance from XML containing schema and data. The XML is first read into a
    ''' plain DataSet, its table is wrapped in the typed table class, and the rest is merged in.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Reset removes the existing tables, so the cached tableOrdersDetails field goes stale
        ' until InitVars runs at the end.
        Me.Reset()

        Dim ds As DataSet
        ds = New DataSet()

        ' Reading into an untyped DataSet first lets the XML carry any schema; only a table named
        ' exactly OrdersDetails is turned into the typed table below.
        ds.ReadXml(reader)

        ' The typed table made here copies only table-level settings and has no columns yet. Its
        ' columns arrive from the Merge call further down.
        If ds.Tables("OrdersDetails") IsNot Nothing Then
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If

        ' These dataset-level settings are copied before Merge so that the merged tables fall
        ' under the loaded name, namespace, locale and case rules.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' MissingSchemaAction.Add makes Merge create every column and table the loaded data has
        ' and this instance lacks. That is how the empty typed OrdersDetails table receives its
        ' eighteen columns. The False argument means changes already in this instance are not kept
        ' over incoming values.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' InitVars has to run after Merge, because only then do the columns exist for the by-name
        ' lookups that fill the typed column fields. If it ran earlier, those fields would stay
        ' Nothing and every typed row accessor would fail.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor used by binary or SOAP formatters. It has no explicit base
    ''' constructor call, so the base DataSet starts empty through its parameterless constructor.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        Dim strSchema As String
        ' The schema is stored in the serialization info as an XSD string under the key XmlSchema.
        strSchema = CStr(info.GetValue("XmlSchema", GetType(String)))

        ' With a stored schema, the tables are rebuilt from that schema the same way
        ' ReadXmlSerializable does it. Without one, InitClass builds the fixed eighteen-column
        ' layout instead.
        If strSchema IsNot Nothing Then
            Dim ds As DataSet
            ds = New DataSet

            ' Only the schema is read here, so the temporary DataSet ends up with tables and
            ' columns but no rows.
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New IO.StringReader(strSchema)))

            ' If the stored schema lacks OrdersDetails, no typed table is added. InitVars then
            ' leaves the table field as Nothing.
            If (ds.Tables("OrdersDetails") IsNot Nothing) Then
                Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
            End If

            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging the schema-only DataSet adds the columns to the typed table without adding
            ' any rows.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Binds the column fields now that Merge has created the columns.
            Me.InitVars()
        Else
            InitClass()
        End If

        ' Rows are restored last, by the base class from the same serialization info, into
        ' whichever tables the previous branch created.
        GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Defines the fixed schema used by new instances. It adds extended properties with Add, which
    ''' throws on a key that already exists, so it can run only once per instance.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "AccountingExportProductGroupDataSet"
        ' The namespace is the XML namespace written into the DataSet's XML and XSD output.
        ' Changing it changes what ReadXml accepts as matching.
        Me.Namespace = "http://www.tempuri.org/AccountingExportProductGroup"

        ' Creating the table through its parameterless constructor runs the table's own InitClass,
        ' which defines all eighteen columns and fills the column fields directly, so no InitVars
        ' call is needed on this path.
        Me.tableOrdersDetails = New OrdersDetailsDataTable()
        Me.Tables.Add(Me.tableOrdersDetails)

        ' The extended properties are name and value strings that DataSet itself ignores. They are
        ' serialized with the schema and exist only for other code that looks them up by key.
        Me.ExtendedProperties.Add("DataAdapterName", "AccountingExportProductGroupDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2078")
        Me.ExtendedProperties.Add("DataSetName", "AccountingExportProductGroupDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IAccountingExportProductGroupDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "AccountingExportProductGroup")
        Me.ExtendedProperties.Add("ObjectDescription", "AccountingExportProductGroup")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")

    End Sub

    ''' <summary>
    ''' Clone copies the schema but not the rows. The result is created as this same type, which is
    ''' why the cast succeeds.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As AccountingExportProductGroupDataSet = CType(MyBase.Clone(), AccountingExportProductGroupDataSet)
        ' Rebinds the clone's cached table and column fields to the clone's own table, so they do
        ' not keep pointing into the original.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Resets the cached table field by looking up the table by name, then lets the table rebind
    ''' its column fields. It must run after every operation that replaces tables or columns, such
    ''' as Merge or Clone.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableOrdersDetails = CType(Me.Tables("OrdersDetails"), OrdersDetailsDataTable)
        ' The null check covers loaded data with no OrdersDetails table. In that case the
        ' OrdersDetails property returns Nothing.
        If (Not (Me.tableOrdersDetails) Is Nothing) Then
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False stops the component designer from writing code for the Tables collection.
    ''' The tables are defined by InitClass instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Relations are likewise excluded from designer serialization. This DataSet defines none.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Follows the ShouldSerialize naming convention for the OrdersDetails property. Because it
    ''' returns False, the designer never writes that property as a value.
    ''' </summary>
    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed table for order lines. It caches one field per column, exposes each column through a
    ''' property, adds typed row creation and lookup by index, and re-raises the base row events
    ''' with typed arguments. Enumerating it yields rows from the Rows collection.
    ''' </summary>
    <System.Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable


        ''' <summary>
        ''' Column fields are filled in one of two ways: directly by InitClass for a table created
        ''' here, or by name lookup in InitVars for a table whose columns came from elsewhere. They
        ''' are Nothing until one of the two has run.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnOrderNo As DataColumn
        Private columnOrderAccountID As DataColumn
        Private columnOrderedDate As DataColumn
        Private columnOrderCheckoutDate As DataColumn
        Private columnCompanyID As DataColumn
        Private columnCompanyCode As DataColumn
        Private columnCompanyName As DataColumn
        Private columnGroupID As DataColumn
        Private columnGroupName As DataColumn
        Private columnCompanyTruckRunNo As DataColumn
        Private columnSpecieDescription As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnItemTotalPrice As DataColumn
        Private columnOrderItemWeight As DataColumn
        Private columnOrderItemQuantity As DataColumn
        Private columnProductWeightBased As DataColumn

        ''' <summary>
        ''' Builds a complete table named OrdersDetails with all eighteen columns. The row-creation
        ''' overrides further down depend on this schema being in place.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            Me.InitClass()

        End Sub

        ''' <summary>
        ''' Deserialization constructor. The base constructor restores columns and rows from the
        ''' serialization info, so only the column fields need rebinding afterwards.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an untyped table but no columns or rows, which the
        ''' caller supplies later with Merge. The source table must belong to a DataSet, since its
        ''' DataSet's settings are read here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' Case sensitivity, locale and namespace are copied only when the source table
            ' overrides its DataSet's value. Otherwise the typed table keeps inheriting those
            ' settings from whichever DataSet it is added to.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names. For example, a table on en-US inside a
            ' DataSet on en-US is left inheriting, while a table on fr-FR would get its own Locale
            ' set.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, minimum capacity and display expression are copied unconditionally, because
            ' a DataTable does not inherit them from its DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Shortcut for Rows.Count. The count includes rows marked as deleted but not yet accepted,
        ''' as Rows.Count does.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column property returns the cached field. It is Nothing if InitVars found no column
        ''' of that name in the loaded schema.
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

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.columnCompanyID
            End Get
        End Property

        Public ReadOnly Property CompanyCodeColumn() As DataColumn
            Get
                Return Me.columnCompanyCode
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property

        Public ReadOnly Property GroupIDColumn() As DataColumn
            Get
                Return Me.columnGroupID
            End Get
        End Property

        Public ReadOnly Property GroupNameColumn() As DataColumn
            Get
                Return Me.columnGroupName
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
        ''' Typed access by position. It casts the row from Rows, so an index outside 0 to Count
        ''' minus 1 fails in the Rows collection, and the cast relies on rows having been built by
        ''' NewRowFromBuilder.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index),OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base row events. Each one is raised from its matching override
        ''' only after the base handler has run, and only when a handler is attached.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler

        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        ''' <summary>
        ''' Adds a row that the caller built, normally one returned by NewOrdersDetailsRow. A row
        ''' already in a table, or one built by another table, is rejected by Rows.Add.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and adds a row in one call. The parameters are taken in the exact order
        ''' the columns are created in InitClass.
        ''' </summary>
        Public Overloads Function AddOrdersDetailsRow(ByVal orderID As Integer, ByVal orderNo As String, ByVal orderAccountID As String, _
                                                      ByVal orderedDate As Date, ByVal orderCheckoutDate As Date, ByVal companyID As Integer, _
                                                      ByVal companyCode As String, ByVal companyName As String, ByVal groupID As Integer, _
                                                      ByVal groupName As String, ByVal companyTruckRunNo As Integer, ByVal specieDescription As String, _
                                                      ByVal productPLUCode As String, ByVal productDescription As String, ByVal itemTotalPrice As Decimal, _
                                                      ByVal orderItemWeight As Decimal, ByVal orderItemQuantity As Decimal, ByVal productWeightBased As Boolean) As OrdersDetailsRow
            ' NewRow goes through NewRowFromBuilder, so the result is an OrdersDetailsRow carrying
            ' this table's schema and every field defaulted to DBNull.
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)

            ' ItemArray assigns values by position, so the array order has to match the column
            ' order. For example, element 14 (itemTotalPrice) lands in column 14, ItemTotalPrice,
            ' and element 17 in ProductWeightBased. Any reordering of the column definitions
            ' silently shifts the values. A string longer than its column's MaxLength makes this
            ' assignment throw.
            rowOrdersDetailsRow.ItemArray = New Object() {orderID, orderNo, orderAccountID, orderedDate, orderCheckoutDate, _
                                                          companyID, companyCode, companyName, groupID, groupName, _
                                                          companyTruckRunNo, specieDescription, productPLUCode, productDescription, _
                                                          itemTotalPrice, orderItemWeight, orderItemQuantity, productWeightBased}
            ' The row is only part of the table after this Add. If the ItemArray assignment above
            ' throws, the detached row is discarded and the table is unchanged.
            Me.Rows.Add(rowOrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' Enumerates the Rows collection as untyped objects. Callers cast each item to
        ''' OrdersDetailsRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Copies columns and settings but not rows. The cast holds because the base clone creates
        ''' an instance of this same table type.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            ' Without rebinding, the clone's column fields would be unset or would point at the
            ' original table's columns.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks up each column by its fixed name. A name missing from the loaded schema leaves
        ''' that field as Nothing instead of failing here, so any problem only shows when a typed
        ''' accessor uses that column.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderID = Columns("OrderID")
            Me.columnOrderNo = Columns("OrderNo")
            Me.columnOrderAccountID = Columns("OrderAccountID")
            Me.columnOrderedDate = Columns("OrderedDate")
            Me.columnOrderCheckoutDate = Columns("OrderCheckoutDate")
            Me.columnCompanyID = Columns("CompanyID")
            Me.columnCompanyCode = Columns("CompanyCode")
            Me.columnCompanyName = Columns("CompanyName")
            Me.columnGroupID = Columns("GroupID")
            Me.columnGroupName = Columns("GroupName")
            Me.columnCompanyTruckRunNo = Columns("CompanyTruckRunNo")
            Me.columnSpecieDescription = Columns("SpecieDescription")
            Me.columnProductPLUCode = Columns("ProductPLUCode")
            Me.columnProductDescription = Columns("ProductDescription")
            Me.columnItemTotalPrice = Columns("ItemTotalPrice")
            Me.columnOrderItemWeight = Columns("OrderItemWeight")
            Me.columnOrderItemQuantity = Columns("OrderItemQuantity")
            Me.columnProductWeightBased = Columns("ProductWeightBased")
        End Sub

        ''' <summary>
        ''' Creates the eighteen columns in a fixed order that AddOrdersDetailsRow's ItemArray
        ''' depends on. Columns.Add throws on a name that already exists, so this can only run on a
        ''' table that has no columns yet.
        ''' </summary>
        Public Sub InitClass()
            ' Column 0, a 32-bit integer. The empty expression string means a stored value, not a
            ' computed one.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            ' DBNull as the default makes every new row start with no value in this column, so
            ' reading OrderID before it is set throws StrongTypingException.
            Me.columnOrderID.DefaultValue = System.Convert.DBNull
            ' The extended properties below are metadata strings only. For example, ReadOnly
            ' "true" and AllowDBNulls "false" do not set the column's own ReadOnly or AllowDBNull,
            ' so the table still accepts writes and nulls here.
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

            ' Column 1, a string limited by MaxLength to 24 characters. A 25-character value is
            ' rejected when assigned.
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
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
            Me.Columns.Add(Me.columnOrderNo)

            ' Column 2, a string of at most 50 characters.
            Me.columnOrderAccountID = New DataColumn("OrderAccountID", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnOrderAccountID.Caption = "Order Account ID"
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
            Me.Columns.Add(Me.columnOrderAccountID)

            ' Column 3, a DateTime. The Length and Decimals strings attached to it are metadata
            ' only and do not limit the stored value.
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
            Me.columnOrderedDate.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderedDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderedDate")
            Me.Columns.Add(Me.columnOrderedDate)

            ' Column 4, another DateTime defaulting to DBNull. Rows that never set it report
            ' IsOrderCheckoutDateNull as True.
            Me.columnOrderCheckoutDate = New DataColumn("OrderCheckoutDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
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
            Me.Columns.Add(Me.columnOrderCheckoutDate)

            ' Column 5, a 32-bit integer.
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = System.Convert.DBNull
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

            ' Column 6, a string of at most 20 characters.
            Me.columnCompanyCode = New DataColumn("CompanyCode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyCode.Caption = "Company Code"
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
            ' RightTrim is stored as metadata only. The column itself keeps trailing spaces
            ' exactly as assigned.
            Me.columnCompanyCode.ExtendedProperties.Add("RightTrim", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyCode.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCode")
            Me.Columns.Add(Me.columnCompanyCode)

            ' Column 7, a string of at most 50 characters.
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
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

            ' Column 8, a 32-bit integer.
            Me.columnGroupID = New DataColumn("GroupID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnGroupID.Caption = "Group ID"
            Me.columnGroupID.DefaultValue = System.Convert.DBNull
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnGroupID.ExtendedProperties.Add("IsKey", "false")
            Me.columnGroupID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnGroupID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnGroupID.ExtendedProperties.Add("Description", "Group ID")
            Me.columnGroupID.ExtendedProperties.Add("Length", "5")
            Me.columnGroupID.ExtendedProperties.Add("Decimals", "0")
            Me.columnGroupID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnGroupID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnGroupID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnGroupID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnGroupID.ExtendedProperties.Add("Deklarit.InternalName", "GroupID")
            Me.Columns.Add(Me.columnGroupID)

            ' Column 9, a string of at most 100 characters, the largest MaxLength set in this
            ' table.
            Me.columnGroupName = New DataColumn("GroupName", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnGroupName.Caption = "Group Name"
            Me.columnGroupName.MaxLength = 100
            Me.columnGroupName.DefaultValue = System.Convert.DBNull
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnGroupName.ExtendedProperties.Add("IsKey", "false")
            Me.columnGroupName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnGroupName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnGroupName.ExtendedProperties.Add("Description", "Group Name")
            Me.columnGroupName.ExtendedProperties.Add("Length", "100")
            Me.columnGroupName.ExtendedProperties.Add("Decimals", "0")
            Me.columnGroupName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnGroupName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnGroupName.ExtendedProperties.Add("Deklarit.InternalName", "GroupName")
            Me.Columns.Add(Me.columnGroupName)

            ' Column 10, a 32-bit integer. Its metadata Length is 6, against 5 for the other
            ' integer columns.
            Me.columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(System.Int32), "", System.Data.MappingType.Element)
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
            Me.Columns.Add(Me.columnCompanyTruckRunNo)

            ' Column 11, a string of at most 50 characters.
            Me.columnSpecieDescription = New DataColumn("SpecieDescription", GetType(System.String), "", System.Data.MappingType.Element)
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
            Me.Columns.Add(Me.columnSpecieDescription)

            ' Column 12, a string of at most 16 characters.
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.Caption = "Product PLU Code"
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
            Me.Columns.Add(Me.columnProductPLUCode)

            ' Column 13, a string. No MaxLength is set, so the column accepts any length.
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", System.Data.MappingType.Element)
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
            ' The length of 500 recorded here is metadata only. The DataColumn itself does not
            ' enforce it.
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

            ' Column 14, a Decimal. Its metadata Decimals value of 2 is not applied, so values
            ' keep whatever scale they are assigned with.
            Me.columnItemTotalPrice = New DataColumn("ItemTotalPrice", GetType(System.Decimal), "", System.Data.MappingType.Element)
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
            Me.Columns.Add(Me.columnItemTotalPrice)

            ' Column 15, a Decimal defaulting to DBNull.
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(System.Decimal), "", System.Data.MappingType.Element)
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
            Me.Columns.Add(Me.columnOrderItemWeight)

            ' Column 16, a Decimal. It can hold fractional quantities such as 2.5, since the
            ' column type is Decimal.
            Me.columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType(System.Decimal), "", System.Data.MappingType.Element)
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
            Me.Columns.Add(Me.columnOrderItemQuantity)

            ' Column 17, the last one, a Boolean. Its DBNull default gives a third state beyond
            ' True and False, which only IsProductWeightBasedNull can detect.
            Me.columnProductWeightBased = New DataColumn("ProductWeightBased", GetType(System.Boolean), "", System.Data.MappingType.Element)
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
            Me.Columns.Add(Me.columnProductWeightBased)

            ' Table-level metadata strings, ignored by DataTable itself.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "OrdersDetails")
        End Sub

        ''' <summary>
        ''' Returns a detached row with this table's schema and all fields DBNull. It is not in Rows
        ''' until passed to AddOrdersDetailsRow.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' Called by the base NewRow and when rows are loaded, so every row this table holds is an
        ''' OrdersDetailsRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type to use when it creates row arrays for this table.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The base call runs first, so untyped RowChanged handlers fire before the typed event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The EventNameEvent field is the delegate that Visual Basic generates for the event.
            ' Checking it avoids building an event-argument object when no handler is attached.
            If (Not (Me.OrdersDetailsRowChangedEvent) Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a change is committed. A handler that throws here stops the change, as
        ''' with the base RowChanging event.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.OrdersDetailsRowChangingEvent) Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after a row is deleted. By then the row's current values are no longer readable
        ''' through the typed properties, only its original version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.OrdersDetailsRowDeletedEvent) Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a delete, while the row's values are still readable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.OrdersDetailsRowDeletingEvent) Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once, instead of marking it Deleted as
        ''' row.Delete does. A later update therefore sees no delete for that row.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub
    End Class

    ''' <summary>
    ''' Typed row with one property per column. A getter converts the stored object to the column's
    ''' type and turns a DBNull into StrongTypingException. A setter stores the value directly. The
    ''' IsXxxNull and SetXxxNull pairs test for and store DBNull.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' Owning table, cached when the row is built so each accessor can reach the column fields
        ''' without casting Me.Table again.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        ''' <summary>
        ''' Only a table's row factory calls this, through NewRowFromBuilder, so the cast of
        ''' Me.Table cannot meet a different table type.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrdersDetails = CType(Me.Table,OrdersDetailsDataTable)
        End Sub

        ''' <summary>
        ''' Reading the property while the field holds DBNull throws. Callers should check
        ''' IsOrderIDNull first. The same pattern holds for every property below.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                Try
                    ' The conversion throws InvalidCastException on DBNull, and that case is
                    ' translated into the typed exception below.
                    Return CType(Me(Me.tableOrdersDetails.OrderIDColumn),Integer)
                Catch e As InvalidCastException
                    ' The original InvalidCastException is kept as the inner exception. Any other
                    ' InvalidCastException from this conversion gets the same DBNull message.
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Writes through the column object. The value is checked against the column's type
                ' and constraints at this point, inside the RowChanging and RowChanged events.
                Me(Me.tableOrdersDetails.OrderIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True for a field never set on a new row, since every column defaults to DBNull.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull, which makes the getter throw until a real value is written again.
        ''' </summary>
        Public Sub SetOrderIDNull()
            Me(Me.tableOrdersDetails.OrderIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A string property still throws on DBNull. The Visual Basic conversion does not turn
        ''' DBNull into Nothing or into an empty string.
        ''' </summary>
        Public Property OrderNo() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderNoColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' A string longer than the column's 24-character MaxLength makes this assignment
                ' throw, leaving the old value in place.
                Me(Me.tableOrdersDetails.OrderNoColumn) = Value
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
                    Return CType(Me(Me.tableOrdersDetails.OrderAccountIDColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.OrderAccountIDColumn) = Value
            End Set
        End Property

        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderAccountIDColumn)
        End Function

        Public Sub SetOrderAccountIDNull()
            Me(Me.tableOrdersDetails.OrderAccountIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Dates keep whatever Kind and time of day the caller supplies. The column does not strip
        ''' or convert them.
        ''' </summary>
        Public Property OrderedDate() As Date
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderedDateColumn),Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableOrdersDetails.OrderedDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
        End Function

        Public Sub SetOrderedDateNull()
            Me(Me.tableOrdersDetails.OrderedDateColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderCheckoutDate() As Date
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderCheckoutDateColumn),Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderCheckoutDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderCheckoutDateColumn)
        End Function

        Public Sub SetOrderCheckoutDateNull()
            Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyIDColumn),Integer)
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
        ''' Values are stored and returned untrimmed, whatever the RightTrim metadata on this column
        ''' says.
        ''' </summary>
        Public Property CompanyCode() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyCodeColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.CompanyCodeColumn) = Value
            End Set
        End Property

        Public Function IsCompanyCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyCodeColumn)
        End Function

        Public Sub SetCompanyCodeNull()
            Me(Me.tableOrdersDetails.CompanyCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyNameColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            Me(Me.tableOrdersDetails.CompanyNameColumn) = System.Convert.DBNull
        End Sub

        Public Property GroupID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.GroupIDColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value GroupID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableOrdersDetails.GroupIDColumn) = Value
            End Set
        End Property

        Public Function IsGroupIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.GroupIDColumn)
        End Function

        Public Sub SetGroupIDNull()
            Me(Me.tableOrdersDetails.GroupIDColumn) = System.Convert.DBNull
        End Sub

        Public Property GroupName() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.GroupNameColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value GroupName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.GroupNameColumn) = Value
            End Set
        End Property

        Public Function IsGroupNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.GroupNameColumn)
        End Function

        Public Sub SetGroupNameNull()
            Me(Me.tableOrdersDetails.GroupNameColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyTruckRunNo() As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = Value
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
                    Return CType(Me(Me.tableOrdersDetails.SpecieDescriptionColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SpecieDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.SpecieDescriptionColumn) = Value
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
                    Return CType(Me(Me.tableOrdersDetails.ProductPLUCodeColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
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
        ''' This is the one string column with no MaxLength, so the setter accepts any length.
        ''' </summary>
        Public Property ProductDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ProductDescriptionColumn),String)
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
        ''' Decimal values keep the scale they are set with. For example, 10.5 is stored and
        ''' returned as 10.5, not padded to 10.50.
        ''' </summary>
        Public Property ItemTotalPrice() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ItemTotalPriceColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemTotalPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.ItemTotalPriceColumn) = Value
            End Set
        End Property

        Public Function IsItemTotalPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemTotalPriceColumn)
        End Function

        Public Sub SetItemTotalPriceNull()
            Me(Me.tableOrdersDetails.ItemTotalPriceColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderItemWeightColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.OrderItemWeightColumn) = Value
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
                    Return CType(Me(Me.tableOrdersDetails.OrderItemQuantityColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemQuantityColumn)
        End Function

        Public Sub SetOrderItemQuantityNull()
            Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns only True or False. A row that was never set throws instead of returning False,
        ''' so IsProductWeightBasedNull separates the unset case.
        ''' </summary>
        Public Property ProductWeightBased() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ProductWeightBasedColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableOrdersDetails.ProductWeightBasedColumn) = Value
            End Set
        End Property

        Public Function IsProductWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductWeightBasedColumn)
        End Function

        Public Sub SetProductWeightBasedNull()
            Me(Me.tableOrdersDetails.ProductWeightBasedColumn) = System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    ''' Event arguments carrying the typed row and the DataRowAction that triggered the event, such
    ''' as Add, Change or Delete. Both are set once in the constructor and are read-only afterwards.
    ''' </summary>
    Public Class OrdersDetailsRowChangeEvent
        Inherits EventArgs

        Private eventRow As OrdersDetailsRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' The table passes e.Row cast to the typed row. Both values are stored exactly as given.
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
    ''' Handler signature shared by all four typed row events of the table. The sender is the
    ''' OrdersDetailsDataTable that raised the event.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

End Class
