Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet filled by OrderZeroProductsNoNADataAdapter: order lines with a zero quantity, checked out within a date range.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class OrderZeroProductsNoNADataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached typed reference to the set's single table. InitClass sets it, and InitVars sets it
    ''' again whenever Reset, Merge or Clone swap the table object. It remains Nothing if
    ''' deserialized data has no "OrdersDetails" table.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Returns the cached field, not a fresh lookup, so callers see the table bound by the most
    ''' recent InitClass or InitVars. Content visibility makes designer code serialization write the
    ''' table's contents rather than a reference to it.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            Return tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' InitClass creates the table with its eighteen columns and the set's metadata. The resulting
    ''' set holds no rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Produces the set's XSD as an XmlSchema object by writing it to an in-memory stream and
    ''' parsing it back.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinding is needed because writing leaves the stream at its end. Without it,
        ' XmlSchema.Read would begin after the schema it is meant to read.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Restores the set from XML in two stages. A plain DataSet parses the XML. A column-less typed
    ''' table under the same name is then added so that Merge lands the data in it rather than in an
    ''' untyped table.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset removes the table InitClass created so the typed table added below can take the
        ' name "OrdersDetails". Until InitVars runs, the cached field still refers to the removed
        ' table.
        Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        If (Not ds.Tables("OrdersDetails") Is Nothing) Then
            ' The table-copy constructor copies settings only, so the new typed table has no
            ' columns until Merge supplies them.
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If
        ' Name, prefix, namespace, locale, case sensitivity and constraint enforcement are taken
        ' from the XML, so a round trip keeps them.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' preserveChanges False lets the incoming values win. MissingSchemaAction.Add creates all
        ' eighteen columns, or whatever subset the XML carries, in the empty typed table; other
        ' actions would leave it without columns or reject the merge.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Points the cached table and its column fields at the merged objects. Without it,
        ' OrdersDetails and the typed row accessors would use the table discarded by Reset.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. The "XmlSchema" entry gives the structure, and
    ''' GetSerializationData then loads the rows, so the structure has to exist first.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' CType of a missing or null entry gives Nothing, which sends control to the InitClass
        ' branch.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' ReadXmlSchema reads structure only. The later Merge therefore copies columns and
            ' settings but no data.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("OrdersDetails") Is Nothing) Then
                Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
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
            ' Without a schema string, the set is built from InitClass's own definition.
            Me.InitClass()
        End If
        ' Fills the tables built above with the serialized rows.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Sets up name, namespace, the typed table and the metadata entries. It must run at most once
    ''' per instance, since ExtendedProperties.Add throws ArgumentException for an existing key.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "OrderZeroProductsNoNADataSet"
        Me.Namespace = "http://www.tempuri.org/OrderZeroProductsNoNA"
        Me.tableOrdersDetails = New OrdersDetailsDataTable()
        ' Once the table is in the set, it takes its Namespace, Locale and CaseSensitive from the
        ' set unless it sets its own.
        Me.Tables.Add(Me.tableOrdersDetails)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "OrderZeroProductsNoNADataAdapter")
        ' Metadata stored in ExtendedProperties and written with the set's XML schema. Nothing in
        ' this class reads these values.
        Me.ExtendedProperties.Add("DataSetName", "OrderZeroProductsNoNADataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrderZeroProductsNoNADataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "OrderZeroProductsNoNA")
        Me.ExtendedProperties.Add("ObjectDescription", "OrderZeroProductsNoNA")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' Base Clone returns a structure-only copy built from new table objects. InitVars then points
    ''' the clone's cached field at the clone's own table instead of leaving it stale.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As OrderZeroProductsNoNADataSet = CType(MyBase.Clone, OrderZeroProductsNoNADataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks up the table by name, then has it look up its own eighteen column fields. It runs
    ''' after every path that may replace the table object: XML load, deserialization and Clone.
    ''' </summary>
    Friend Sub InitVars()
        ' If a table called "OrdersDetails" exists but is a plain DataTable, CType throws
        ' InvalidCastException. The callers prevent this by adding the typed table before merging.
        Me.tableOrdersDetails = CType(MyBase.Tables("OrdersDetails"), OrdersDetailsDataTable)
        ' A missing table leaves the field Nothing, and the column binding is skipped.
        If (Not Me.tableOrdersDetails Is Nothing) Then
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' False keeps the designer's code serializer from emitting the Tables collection, because the
    ''' constructor already rebuilds it.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Likewise for Relations; this set defines none, and the constructor recreates the structure
    ''' anyway.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Picked up by the component model through the ShouldSerialize-plus-property-name convention.
    ''' False keeps OrdersDetails out of generated designer code.
    ''' </summary>
    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' One row per order line, with its order, employee, company and product.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Cached column objects behind the typed accessors. InitClass creates them; InitVars finds
        ''' them by name after a load or clone. A field is Nothing if its column is absent.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnOrderAccountID As DataColumn
        Private columnOrderNo As DataColumn
        Private columnOrderedDate As DataColumn
        Private columnOrderCheckoutDate As DataColumn
        Private columnEmployeeFirstName As DataColumn
        Private columnEmployeeLastName As DataColumn
        Private columnCompanyID As DataColumn
        Private columnCompanyName As DataColumn
        Private columnCompanyTel As DataColumn
        Private columnProductID As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnItemQuantity As DataColumn
        Private columnOrderItemType As DataColumn
        Private columnOrderItemNote As DataColumn
        Private columnOrderItemWeight As DataColumn
        Private columnOrderItemQuantity As DataColumn

        ''' <summary>
        ''' The name "OrdersDetails" has to match the name the DataSet and its InitVars look up, or
        ''' the cached table reference will not resolve.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            InitClass()
        End Sub

        ''' <summary>
        ''' Used when the table is serialized on its own. The base constructor restores its columns
        ''' and rows, and InitVars binds the column fields.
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
            ' Only the name is passed to the base constructor; columns and rows are left to the
            ' Merge that follows.
            MyBase.New(table.TableName)
            ' A setting is copied only when the source table differs from its own DataSet.
            ' Matching settings stay unset so this table inherits them from the DataSet it is
            ' added to.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name. For example, "de-DE" against a set in "en-US"
            ' is copied, while equal names are skipped.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            ' Same rule for Namespace: the table keeps its own only when it differs from its
            ' DataSet's.
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are per-table settings, so they are
            ' always copied.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Same as Rows.Count. Rows marked Deleted but not yet accepted are still counted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column property returns its cached field. After a load, the field is Nothing if the
        ''' XML lacked that column.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return columnOrderID
            End Get
        End Property

        Public ReadOnly Property OrderAccountIDColumn() As DataColumn
            Get
                Return columnOrderAccountID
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

        Public ReadOnly Property CompanyTelColumn() As DataColumn
            Get
                Return columnCompanyTel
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

        Public ReadOnly Property ItemQuantityColumn() As DataColumn
            Get
                Return columnItemQuantity
            End Get
        End Property

        Public ReadOnly Property OrderItemTypeColumn() As DataColumn
            Get
                Return columnOrderItemType
            End Get
        End Property

        Public ReadOnly Property OrderItemNoteColumn() As DataColumn
            Get
                Return columnOrderItemNote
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

        ''' <summary>
        ''' The cast relies on NewRowFromBuilder producing only OrdersDetailsRow objects. An index
        ''' outside 0 to Count-1 throws from the row collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed versions of the base row events, raised by the On... overrides after the base
        ''' events have fired.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        ''' <summary>
        ''' Accepts only a detached row created by NewOrdersDetailsRow on this table. Rows.Add
        ''' throws for a row that already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Makes the table usable directly in For Each. Items are typed rows, Deleted ones
        ''' included.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Rebinds the typed column fields to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' Base Clone copies columns and constraints without rows; InitVars then binds the
            ' clone's fields to its own columns.
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Binds every column field by name. Each name here must match the one used in InitClass,
        ''' or that field stays Nothing and its typed accessor stops working.
        ''' </summary>
        Friend Sub InitVars()
            ' A name lookup returns Nothing for a missing column rather than throwing, so a
            ' partial schema loads without error.
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnOrderAccountID = MyBase.Columns("OrderAccountID")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
            Me.columnEmployeeFirstName = MyBase.Columns("EmployeeFirstName")
            Me.columnEmployeeLastName = MyBase.Columns("EmployeeLastName")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyTel = MyBase.Columns("CompanyTel")
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
            Me.columnOrderItemType = MyBase.Columns("OrderItemType")
            Me.columnOrderItemNote = MyBase.Columns("OrderItemNote")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
            Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
        End Sub

        ''' <summary>
        ''' A read-only result: no key, and every column may hold DBNull (left joins and nullable
        ''' columns of the query). "AllowDBNulls" records the source column's rule only.
        ''' </summary>
        Public Sub InitClass()
            ' Columns are added in a fixed order that sets their ordinals: OrderID is 0,
            ' ItemQuantity 13 and OrderItemQuantity 17.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            ' With DBNull as the default, every column of a new row starts null, and each typed
            ' getter throws until its value is assigned.
            Me.columnOrderID.DefaultValue = Convert.DBNull
            ' Extended properties are descriptive only. "ReadOnly" does not set
            ' DataColumn.ReadOnly and "IsKey" adds no constraint, so the typed setters can still
            ' write every column.
            Me.columnOrderID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderID.ExtendedProperties.Add("Description", "Order ID")
            Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
            Me.Columns.Add(Me.columnOrderID)
            ' Account ID and order number are held as strings, so comparisons and sorting on them
            ' are textual: "10" sorts before "9".
            Me.columnOrderAccountID = New DataColumn("OrderAccountID", GetType(System.String), "", MappingType.Element)
            Me.columnOrderAccountID.Caption = "Order Account ID"
            Me.columnOrderAccountID.DefaultValue = Convert.DBNull
            Me.columnOrderAccountID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderAccountID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderAccountID.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderAccountID.ExtendedProperties.Add("Description", "Order Account ID")
            Me.columnOrderAccountID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderAccountID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderAccountID.ExtendedProperties.Add("Deklarit.InternalName", "OrderAccountID")
            Me.Columns.Add(Me.columnOrderAccountID)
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
            ' DateTimeMode is left at its default for both date columns, so values are stored
            ' without any time zone conversion.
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
            Me.columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(System.String), "", MappingType.Element)
            Me.columnEmployeeFirstName.Caption = "Employee First Name"
            Me.columnEmployeeFirstName.DefaultValue = Convert.DBNull
            Me.columnEmployeeFirstName.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("Description", "Employee First Name")
            Me.columnEmployeeFirstName.ExtendedProperties.Add("AllowDBNulls", "true")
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
            Me.columnEmployeeLastName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeeLastName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeLastName")
            Me.Columns.Add(Me.columnEmployeeLastName)
            ' CompanyID here is an Int32 like OrderID and ProductID; its getter throws on DBNull
            ' just as theirs do.
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = Convert.DBNull
            Me.columnCompanyID.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
            Me.columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
            Me.Columns.Add(Me.columnCompanyID)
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
            Me.columnCompanyTel = New DataColumn("CompanyTel", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyTel.Caption = "Company Tel"
            Me.columnCompanyTel.DefaultValue = Convert.DBNull
            Me.columnCompanyTel.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyTel.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyTel.ExtendedProperties.Add("Description", "Company Tel")
            Me.columnCompanyTel.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyTel.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTel")
            Me.Columns.Add(Me.columnCompanyTel)
            Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", MappingType.Element)
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = Convert.DBNull
            Me.columnProductID.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductID.ExtendedProperties.Add("Description", "Product ID")
            Me.columnProductID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.InternalName", "ProductID")
            Me.Columns.Add(Me.columnProductID)
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", MappingType.Element)
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            Me.columnProductPLUCode.DefaultValue = Convert.DBNull
            Me.columnProductPLUCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductPLUCode.ExtendedProperties.Add("Description", "Product PLU Code")
            Me.columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
            Me.Columns.Add(Me.columnProductPLUCode)
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", MappingType.Element)
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = Convert.DBNull
            Me.columnProductDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductDescription.ExtendedProperties.Add("Description", "Product Description")
            Me.columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
            Me.Columns.Add(Me.columnProductDescription)
            ' System.Decimal keeps quantities exact in base 10. A value such as 0.125 is stored as
            ' written, with no binary rounding.
            Me.columnItemQuantity = New DataColumn("ItemQuantity", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemQuantity.Caption = "Item Quantity"
            Me.columnItemQuantity.DefaultValue = Convert.DBNull
            Me.columnItemQuantity.ExtendedProperties.Add("IsKey", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnItemQuantity.ExtendedProperties.Add("Description", "Item Quantity")
            Me.columnItemQuantity.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnItemQuantity.ExtendedProperties.Add("IsInReader", "true")
            Me.columnItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "ItemQuantity")
            Me.Columns.Add(Me.columnItemQuantity)
            ' The type, note, weight and quantity columns that follow are the per-line fields. The
            ' code defines no link between ItemQuantity and OrderItemQuantity.
            Me.columnOrderItemType = New DataColumn("OrderItemType", GetType(System.String), "", MappingType.Element)
            Me.columnOrderItemType.Caption = "Order Item Type"
            Me.columnOrderItemType.DefaultValue = Convert.DBNull
            Me.columnOrderItemType.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderItemType.ExtendedProperties.Add("Description", "Order Item Type")
            Me.columnOrderItemType.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderItemType.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemType.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemType")
            Me.Columns.Add(Me.columnOrderItemType)
            Me.columnOrderItemNote = New DataColumn("OrderItemNote", GetType(System.String), "", MappingType.Element)
            Me.columnOrderItemNote.Caption = "Order Item Note"
            Me.columnOrderItemNote.DefaultValue = Convert.DBNull
            Me.columnOrderItemNote.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemNote.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemNote.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnOrderItemNote.ExtendedProperties.Add("Description", "Order Item Note")
            Me.columnOrderItemNote.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderItemNote.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemNote.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemNote")
            Me.Columns.Add(Me.columnOrderItemNote)
            ' Weight is a Decimal like the quantities, so the typed getter returns an exact
            ' decimal value or throws when the cell is DBNull.
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderItemWeight.Caption = "Order Item Weight"
            Me.columnOrderItemWeight.DefaultValue = Convert.DBNull
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemWeight.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Description", "Order Item Weight")
            Me.columnOrderItemWeight.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemWeight")
            Me.Columns.Add(Me.columnOrderItemWeight)
            ' OrderItemQuantity is the last column, ordinal 17.
            Me.columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderItemQuantity.Caption = "Order Item Quantity"
            Me.columnOrderItemQuantity.DefaultValue = Convert.DBNull
            Me.columnOrderItemQuantity.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("DeklaritType", "decimal")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Description", "Order Item Quantity")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderItemQuantity.ExtendedProperties.Add("Deklarit.InternalName", "OrderItemQuantity")
            Me.Columns.Add(Me.columnOrderItemQuantity)

            ' Table-level metadata entries. "ParentLvl" is empty because this set holds only this
            ' one table.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "OrdersDetails")
            Me.ExtendedProperties.Add("Description", "OrdersDetails")
        End Sub

        ''' <summary>
        ''' The returned row is detached and fully DBNull. It becomes part of the table only when
        ''' passed to AddOrdersDetailsRow.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Return CType(Me.NewRow, OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The base class calls this for NewRow and while loading data, so every row in this table
        ''' is an OrdersDetailsRow. The casts in Item and the event overrides depend on that.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base class the row type to use when it creates arrays of this table's rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The base handler runs first, so plain RowChanged subscribers see the change before typed
        ''' ones. The typed event data is only built when a typed handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.OrdersDetailsRowChangedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the change is applied. An exception thrown by a subscriber propagates out
        ''' of the write that triggered it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.OrdersDetailsRowChangingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after a row has been marked Deleted; e.Row still refers to that row.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.OrdersDetailsRowDeletedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before deletion, while the row's current values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.OrdersDetailsRowDeletingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove drops the row at once rather than marking it Deleted, so change tracking
        ''' keeps no deletion for it.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row over OrdersDetailsDataTable. A getter on a DBNull column throws StrongTypingException; check
    ''' Is...Null first.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cast once so each accessor can reach its column object through the
        ''' typed column properties.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        ''' <summary>
        ''' Only the table's row factory calls this constructor; the builder links the row to its
        ''' table before the cast below runs.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The cast holds because only OrdersDetailsDataTable creates these rows through
            ' NewRowFromBuilder.
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        ''' <summary>
        ''' Integer accessor. Reading a DBNull cell throws StrongTypingException; call IsOrderIDNull
        ''' first when the value may be missing.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                ' CType to Integer throws InvalidCastException on DBNull. That exception is
                ' wrapped as StrongTypingException with the original kept as the inner exception.
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Writing through the base indexer raises RowChanging and RowChanged for an
                ' attached row and marks it Modified.
                MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns True for DBNull, including a fresh row that still has its default.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function

        ''' <summary>
        ''' Assigns DBNull, which the Integer setter has no way to express. Afterwards the getter
        ''' throws until a value is set again.
        ''' </summary>
        Public Sub SetOrderIDNull()
            MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor. An empty string is a value; only DBNull makes the getter throw.
        ''' </summary>
        Public Property OrderAccountID() As String
            Get
                Try
                    ' With Option Strict Off, CType of DBNull to String throws
                    ' InvalidCastException as well, so String columns follow the same rule as
                    ' value types.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderAccountIDColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.OrderAccountIDColumn) = Value
            End Set
        End Property

        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderAccountIDColumn)
        End Function

        Public Sub SetOrderAccountIDNull()
            MyBase.Item(Me.tableOrdersDetails.OrderAccountIDColumn) = Convert.DBNull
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
                MyBase.Item(Me.tableOrdersDetails.OrderNoColumn) = Value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            MyBase.Item(Me.tableOrdersDetails.OrderNoColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Date is the VB name for System.DateTime. A DBNull cell throws rather than returning a
        ''' default such as DateTime.MinValue.
        ''' </summary>
        Public Property OrderedDate() As Date
            Get
                Try
                    ' CType to Date fails on DBNull with InvalidCastException, which is rewrapped
                    ' below.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                ' The Date setter cannot store DBNull; use SetOrderedDateNull to clear the cell.
                MyBase.Item(Me.tableOrdersDetails.OrderedDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
        End Function

        Public Sub SetOrderedDateNull()
            MyBase.Item(Me.tableOrdersDetails.OrderedDateColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same pattern as OrderedDate. Check IsOrderCheckoutDateNull before reading, since the
        ''' getter throws on DBNull.
        ''' </summary>
        Public Property OrderCheckoutDate() As Date
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderCheckoutDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderCheckoutDateColumn)
        End Function

        Public Sub SetOrderCheckoutDateNull()
            MyBase.Item(Me.tableOrdersDetails.OrderCheckoutDateColumn) = Convert.DBNull
        End Sub

        Public Property EmployeeFirstName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.EmployeeFirstNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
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
                MyBase.Item(Me.tableOrdersDetails.EmployeeLastNameColumn) = Value
            End Set
        End Property

        Public Function IsEmployeeLastNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.EmployeeLastNameColumn)
        End Function

        Public Sub SetEmployeeLastNameNull()
            MyBase.Item(Me.tableOrdersDetails.EmployeeLastNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' CompanyID uses the same Integer pattern. A missing value must be checked with
        ''' IsCompanyIDNull, because the getter cannot return one.
        ''' </summary>
        Public Property CompanyID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.CompanyIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrdersDetails.CompanyIDColumn) = Value
            End Set
        End Property

        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyIDColumn)
        End Function

        Public Sub SetCompanyIDNull()
            MyBase.Item(Me.tableOrdersDetails.CompanyIDColumn) = Convert.DBNull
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
                MyBase.Item(Me.tableOrdersDetails.CompanyTelColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTelNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTelColumn)
        End Function

        Public Sub SetCompanyTelNull()
            MyBase.Item(Me.tableOrdersDetails.CompanyTelColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' ProductID uses the same Integer pattern: check IsProductIDNull before reading.
        ''' </summary>
        Public Property ProductID() As Integer
            Get
                Try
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
                MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal accessor. On DBNull the getter throws rather than returning 0, so a true zero
        ''' and a missing value stay distinct.
        ''' </summary>
        Public Property ItemQuantity() As Decimal
            Get
                Try
                    ' CType to Decimal throws InvalidCastException on DBNull, which is rewrapped
                    ' as StrongTypingException.
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Distinguishes a missing quantity from one equal to 0, which the getter alone cannot do
        ''' without throwing.
        ''' </summary>
        Public Function IsItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemQuantityColumn)
        End Function

        Public Sub SetItemQuantityNull()
            MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String accessor for the item type. An empty string is returned as it is; only DBNull
        ''' throws.
        ''' </summary>
        Public Property OrderItemType() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemTypeColumn)
        End Function

        Public Sub SetOrderItemTypeNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same String pattern. Check IsOrderItemNoteNull when the note may be missing.
        ''' </summary>
        Public Property OrderItemNote() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.OrderItemNoteColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemNoteNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemNoteColumn)
        End Function

        Public Sub SetOrderItemNoteNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemNoteColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal accessor for the weight. A DBNull cell throws, so test IsOrderItemWeightNull
        ''' first.
        ''' </summary>
        Public Property OrderItemWeight() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
        End Function

        Public Sub SetOrderItemWeightNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Separate from ItemQuantity: it reads and writes only its own column, ordinal 17.
        ''' </summary>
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

    End Class

    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class OrdersDetailsRowChangeEvent
        Inherits EventArgs

        Private eventRow As OrdersDetailsRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Keeps the row and action as passed in; both are then exposed read-only.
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
    ''' Delegate for the four typed row events. The handler receives the table as sender, and e
    ''' carries the typed row and the DataRowAction.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

End Class
