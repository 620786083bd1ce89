Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' The members of OrderReportDataSet that its other pieces lack: the data set itself with its
''' OrdersDetails table, and the table's constructors and column accessors. Fields and InitVars are in
''' OrderReportDataSet.designer.vb, InitClass in .DetailsTableInit, rows and events in the other pieces.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Partial Public Class OrderReportDataSet
    Inherits DataSet

    ''' <summary>
    ''' Field behind the OrdersDetails property. InitClass sets it on fresh construction, and
    ''' InitVars re-reads it by name after anything that rebuilds the Tables collection
    ''' (deserialization, ReadXmlSerializable, Clone). It is Nothing whenever no table named
    ''' "OrdersDetails" is present.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Content visibility tells the designer's code serializer to persist the table's contents
    ''' rather than assign the property, which it cannot do because the property is read-only.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            ' Can return Nothing when the data set was rebuilt from a schema or XML that had no
            ' "OrdersDetails" table, so callers of deserialized instances should check it.
            Return tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' The public parameterless path: InitClass builds the table and its extended properties, so
    ''' every instance made this way starts with an empty OrdersDetails table.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Produces the schema by writing this data set's own schema into memory and parsing it back,
    ''' so the result always matches the current tables and columns.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream positioned at its end, so it must be rewound to zero or
        ' XmlSchema.Read would find nothing to read.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Loads XML into an untyped DataSet first, then moves its content into this typed instance.
    ''' The typed table shell has to be in Tables before Merge, because Merge matches tables by name
    ''' and would otherwise add a plain DataTable that InitVars could not cast.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the tables and relations InitClass created, so the incoming XML fully
        ' decides what exists afterwards.
        Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' If the XML has no OrdersDetails table, no typed table is added and InitVars later leaves
        ' tableOrdersDetails as Nothing.
        If (Not ds.Tables("OrdersDetails") Is Nothing) Then
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If
        ' Data-set-level settings are copied before Merge so the merged tables are checked and
        ' compared under the incoming CaseSensitive, Locale and constraint rules.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' preserveChanges False lets incoming values win. MissingSchemaAction.Add creates the
        ' columns in the empty typed table shell, and any other tables in the XML, from the source
        ' schema.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Re-points tableOrdersDetails, and through the table's InitVars its column fields, at the
        ' objects that now exist after Merge.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor; with no explicit MyBase.New, the base DataSet's parameterless
    ''' constructor runs first. A stored schema string rebuilds the structure the same way
    ''' ReadXmlSerializable does, only from schema without data. A null entry falls back to the
    ''' default structure from InitClass.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' SerializationInfo.GetValue throws when the "XmlSchema" entry is absent entirely; only a
        ' present-but-null value reaches the Else branch.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' ReadXmlSchema loads structure only. Rows are restored afterwards by
            ' GetSerializationData, once the typed table and its column fields exist.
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
            ' Same merge as in ReadXmlSerializable: the untyped schema's columns are added into
            ' the typed shell added just above.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' With no schema to restore, the default OrdersDetails table is created so
            ' GetSerializationData has the expected table to load rows into.
            Me.InitClass()
        End If
        ' Must run last, after the tables exist in their final form, because it fills the existing
        ' tables with the serialized row data.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Runs only on fresh construction or when no schema was serialized. ExtendedProperties.Add
    ''' throws on a key that already exists, so calling it twice on one instance would fail.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "OrderReportDataSet"
        Me.Namespace = "http://www.tempuri.org/OrderReport"
        ' The table's parameterless constructor names it "OrdersDetails", which is the name
        ' InitVars, ReadXmlSerializable and the deserialization constructor look up.
        Me.tableOrdersDetails = New OrdersDetailsDataTable()
        Me.Tables.Add(Me.tableOrdersDetails)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "OrderReportDataAdapter")
        ' This "DataSetName" is an extended-property key, separate from the DataSetName property
        ' set above; both hold the same text.
        Me.ExtendedProperties.Add("DataSetName", "OrderReportDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IOrderReportDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "OrderReport")
        Me.ExtendedProperties.Add("ObjectDescription", "OrderReport")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' The base Clone copies structure and extended properties, not rows, into a new instance of
    ''' this runtime type, which is why the cast to OrderReportDataSet succeeds.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As OrderReportDataSet = CType(MyBase.Clone, OrderReportDataSet)
        ' The copy's field must be re-read from its own Tables collection; otherwise it would not
        ' point at the table that cln.Tables actually holds.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by name rather than trusting the field. The CType throws
    ''' InvalidCastException if a table with that name exists but is a plain DataTable, which is why
    ''' the typed shell is added before every Merge.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableOrdersDetails = CType(MyBase.Tables("OrdersDetails"), OrdersDetailsDataTable)
        ' Absent table: the field stays Nothing and no column fields are bound.
        If (Not Me.tableOrdersDetails Is Nothing) Then
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False for Tables, Relations and OrdersDetails stops the designer's code
    ''' serializer, which looks for ShouldSerialize methods by property name, from writing these
    ''' properties into generated code.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function

    Partial Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Friend, so only this assembly creates the table. The "OrdersDetails" name here must stay
        ''' in step with every lookup string in the enclosing data set.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base restores the table from the serialized form, then InitVars rebinds the column
        ''' fields to the restored columns.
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
            MyBase.New(table.TableName)
            ' Settings are copied only where the source table differs from its data set. When they
            ' match, the new table keeps its own defaults, which a DataTable's data set can supply
            ' once the table is added to one.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their ToString names, so two distinct CultureInfo objects
            ' for the same culture count as equal and nothing is copied.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied unconditionally because
            ' they have no data-set-level counterpart.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Same value as Rows.Count; 0 for a new or cleared table.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Like every column accessor in this class, it returns a cached field instead of looking
        ''' the column up by name. The value is therefore only as current as the last InitVars or
        ''' InitClass on this table.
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

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return columnCompanyID
            End Get
        End Property

        Public ReadOnly Property CompanyCodeColumn() As DataColumn
            Get
                Return columnCompanyCode
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyAddressColumn() As DataColumn
            Get
                Return columnCompanyAddress
            End Get
        End Property

        Public ReadOnly Property CompanyStatusColumn() As DataColumn
            Get
                Return columnCompanyStatus
            End Get
        End Property

        Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
            Get
                Return columnCompanyTruckRunNo
            End Get
        End Property

        Public ReadOnly Property CompanyDeliveryPriorityColumn() As DataColumn
            Get
                Return columnCompanyDeliveryPriority
            End Get
        End Property

        Public ReadOnly Property CompanyCreditDaysColumn() As DataColumn
            Get
                Return columnCompanyCreditDays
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

        Public ReadOnly Property CompanyCustomText1Column() As DataColumn
            Get
                Return columnCompanyCustomText1
            End Get
        End Property

        Public ReadOnly Property CompanyCustomText2Column() As DataColumn
            Get
                Return columnCompanyCustomText2
            End Get
        End Property

        Public ReadOnly Property CompanyCustomText3Column() As DataColumn
            Get
                Return columnCompanyCustomText3
            End Get
        End Property

        Public ReadOnly Property CompanyCustomText4Column() As DataColumn
            Get
                Return columnCompanyCustomText4
            End Get
        End Property

        Public ReadOnly Property CompanyCustomText5Column() As DataColumn
            Get
                Return columnCompanyCustomText5
            End Get
        End Property

        Public ReadOnly Property SuburbNameColumn() As DataColumn
            Get
                Return columnSuburbName
            End Get
        End Property

        Public ReadOnly Property SuburbPostcodeColumn() As DataColumn
            Get
                Return columnSuburbPostcode
            End Get
        End Property

        Public ReadOnly Property StateNameColumn() As DataColumn
            Get
                Return columnStateName
            End Get
        End Property

        Public ReadOnly Property CompanyPostalAddressColumn() As DataColumn
            Get
                Return columnCompanyPostalAddress
            End Get
        End Property

        Public ReadOnly Property CompanyTelColumn() As DataColumn
            Get
                Return columnCompanyTel
            End Get
        End Property

        Public ReadOnly Property CompanyFaxColumn() As DataColumn
            Get
                Return columnCompanyFax
            End Get
        End Property

        Public ReadOnly Property CompanyEmailAddressColumn() As DataColumn
            Get
                Return columnCompanyEmailAddress
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn() As DataColumn
            Get
                Return columnOrderNo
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

        Public ReadOnly Property OrderDiscountColumn() As DataColumn
            Get
                Return columnOrderDiscount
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

        Public ReadOnly Property OrderInactiveColumn() As DataColumn
            Get
                Return columnOrderInactive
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

        Public ReadOnly Property ProductWeightColumn() As DataColumn
            Get
                Return columnProductWeight
            End Get
        End Property

        ''' <summary>
        ''' Column name kept as spelled; renaming the accessor would not rename the underlying
        ''' column that XML or merged data match against.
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

        Public ReadOnly Property ProductTaxColumn() As DataColumn
            Get
                Return columnProductTax
            End Get
        End Property

        Public ReadOnly Property ProductCustomText1Column() As DataColumn
            Get
                Return columnProductCustomText1
            End Get
        End Property

        Public ReadOnly Property ProductCustomText2Column() As DataColumn
            Get
                Return columnProductCustomText2
            End Get
        End Property

        Public ReadOnly Property ProductCustomerCodeColumn() As DataColumn
            Get
                Return columnProductCustomerCode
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

        Public ReadOnly Property OrderDetailsIDColumn() As DataColumn
            Get
                Return columnOrderDetailsID
            End Get
        End Property

        ''' <summary>
        ''' Indexes into Rows, so an index outside 0 to Count - 1 throws as DataRowCollection does.
        ''' The CType throws if the row at that index is not an OrdersDetailsRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' Rows.Add throws ArgumentException if the row already belongs to this or another table,
        ''' so a row can be added only once.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Makes For Each over the table work. It yields the DataRow objects in Rows order, each
        ''' needing a cast to OrdersDetailsRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Rebinds the typed column fields to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' The base Clone creates an instance of this runtime type with structure only and no
            ' rows, so the cast holds and the copy starts empty.
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

    End Class

End Class
