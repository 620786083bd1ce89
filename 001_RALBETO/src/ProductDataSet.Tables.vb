''' <summary>
''' The rest of ProductDataSet that none of its pieces holds: the data set's own members (its two
''' tables and the Product_ProductException relation that ProductRow.GetProductExceptionRows and
''' ProductExceptionRow.GetProductRow name), the Product table's constructor and the column
''' properties the pieces read but do not declare, and the ProductException table that
''' ProductDataAdapter loads and saves with each product.
''' </summary>
Partial Public Class ProductDataSet
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Typed handle to the Product table, set when InitClass builds the schema and set again by
    ''' InitVars after a clone, so the Product property returns a field instead of searching Tables
    ''' by name.
    ''' </summary>
    Private tableProduct As ProductDataTable
    ''' <summary>
    ''' Typed handle to the ProductException table; like tableProduct it has to point at the
    ''' instance held in Tables, or rows reached through the property would not be the rows the
    ''' relation and an adapter see.
    ''' </summary>
    Private tableProductException As ProductExceptionDataTable
    ''' <summary>
    ''' Kept so the relation can be reached without a name lookup; InitVars refreshes it from
    ''' Relations by the name Product_ProductException.
    ''' </summary>
    Private relationProduct_ProductException As DataRelation

    ''' <summary>
    ''' Content visibility makes a designer serialize the table's contents through this property,
    ''' which pairs with ShouldSerializeTables returning False so the tables are not written twice.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Product() As ProductDataTable
        Get
            ' Returns the field, not a lookup in Tables, so on a cloned data set it is only right
            ' once InitVars has run.
            Return Me.tableProduct
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ProductException() As ProductExceptionDataTable
        Get
            Return Me.tableProductException
        End Get
    End Property

    ''' <summary>
    ''' The parameterless constructor builds the whole schema, so a new ProductDataSet already holds
    ''' both empty tables and the relation between them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Order matters here: both tables must exist before the relation is built, because its
    ''' constructor takes ProductIDColumn from each, and both must already be in this data set's
    ''' Tables before Relations.Add will accept a relation between them.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName and Namespace become the root element name and namespace when the data set
        ' is written as XML, so changing either changes the XML that ReadXml expects back.
        Me.DataSetName = "ProductDataSet"
        Me.Namespace = "http://www.tempuri.org/Product"
        Me.tableProduct = New ProductDataTable
        Me.Tables.Add(Me.tableProduct)
        Me.tableProductException = New ProductExceptionDataTable
        Me.Tables.Add(Me.tableProductException)
        ' The relation's foreign key cascades: when Update writes the identity of a new product
        ' back into ProductID, its exception rows take the same key before they are saved.
        Me.relationProduct_ProductException = New DataRelation("Product_ProductException", New DataColumn() {Me.tableProduct.ProductIDColumn}, New DataColumn() {Me.tableProductException.ProductIDColumn}, True)
        ' With createConstraints True the relation also adds a unique constraint on
        ' Product.ProductID, if none is there, and a foreign key on ProductException.ProductID, so
        ' while EnforceConstraints is on an exception row whose ProductID matches no product is
        ' rejected when added.
        Me.Relations.Add(Me.relationProduct_ProductException)
        ' These name/value pairs record the adapter, interface, object and namespace names that
        ' belong with this data set; the data set itself does not act on them.
        Me.ExtendedProperties.Add("DataAdapterName", "ProductDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "ProductDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "Product")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' Clone copies the schema, meaning tables, columns, constraints and relations, but no rows.
    ''' </summary>
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As ProductDataSet = CType(MyBase.Clone, ProductDataSet)
        ' The base clone does not set the typed fields, so they are rebound by name.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Rebinds every typed field to the objects actually held in Tables and Relations, looking each
    ''' up by its fixed name; Clone depends on it so the typed properties return the clone's own
    ''' tables rather than stale handles.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableProduct = CType(Me.Tables("Product"), ProductDataTable)
        ' Tables("Product") returns Nothing when no table has that name, so the table's InitVars
        ' runs only when the table is present, and the Product property then returns Nothing.
        If Not (Me.tableProduct Is Nothing) Then
            Me.tableProduct.InitVars()
        End If
        Me.tableProductException = CType(Me.Tables("ProductException"), ProductExceptionDataTable)
        If Not (Me.tableProductException Is Nothing) Then
            Me.tableProductException.InitVars()
        End If
        ' The name indexer of Relations returns Nothing rather than throwing when no relation of
        ' that name exists.
        Me.relationProduct_ProductException = Me.Relations("Product_ProductException")
    End Sub

    ''' <summary>
    ''' Returning False keeps a designer from serializing the Tables collection itself; the tables
    ''' are reached through the typed properties marked with Content visibility instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The same holds for Relations: the relation is rebuilt by InitClass each time the data set is
    ''' constructed, so it is not serialized on its own.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Partial Public Class ProductDataTable

        ''' <summary>
        ''' Friend, so only code in this assembly can create the table; the name Product passed to
        ''' the base is the name the data set's InitVars looks up.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Product")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Used when a serialized table is read back: the base restores the columns, so only
        ''' InitVars runs to rebind the column fields, since running InitClass here would try to add
        ''' columns that already exist and fail on the duplicate names.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Rows.Count counts every row in the collection, including rows marked Deleted that have
        ''' not been accepted; after one of three rows is deleted it still returns 3 until
        ''' AcceptChanges runs.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' This column is the parent side of the Product_ProductException relation; the data set's
        ''' InitClass reads it, so it must already be set when the table constructor returns.
        ''' </summary>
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

        Public ReadOnly Property ProductEANBarcodeColumn() As DataColumn
            Get
                Return Me.columnProductEANBarcode
            End Get
        End Property

        Public ReadOnly Property ProductAccountingCodeColumn() As DataColumn
            Get
                Return Me.columnProductAccountingCode
            End Get
        End Property

        Public ReadOnly Property ProductCustomerCodeColumn() As DataColumn
            Get
                Return Me.columnProductCustomerCode
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductDescription
            End Get
        End Property

        Public ReadOnly Property ProductBrandNameColumn() As DataColumn
            Get
                Return Me.columnProductBrandName
            End Get
        End Property

        Public ReadOnly Property CyhperTypeColumn() As DataColumn
            Get
                Return Me.columnCyhperType
            End Get
        End Property

        Public ReadOnly Property CompanyTypeIDColumn() As DataColumn
            Get
                Return Me.columnCompanyTypeID
            End Get
        End Property

        Public ReadOnly Property CompanyTypeDescColumn() As DataColumn
            Get
                Return Me.columnCompanyTypeDesc
            End Get
        End Property

        Public ReadOnly Property ProductTypeIDColumn() As DataColumn
            Get
                Return Me.columnProductTypeID
            End Get
        End Property

        Public ReadOnly Property ProductTypeOrderColumn() As DataColumn
            Get
                Return Me.columnProductTypeOrder
            End Get
        End Property

        Public ReadOnly Property ProductTypeColumn() As DataColumn
            Get
                Return Me.columnProductType
            End Get
        End Property

        Public ReadOnly Property ProductPackagingIDColumn() As DataColumn
            Get
                Return Me.columnProductPackagingID
            End Get
        End Property

        Public ReadOnly Property ProductPackagingColumn() As DataColumn
            Get
                Return Me.columnProductPackaging
            End Get
        End Property

        Public ReadOnly Property ProductLocationIDColumn() As DataColumn
            Get
                Return Me.columnProductLocationID
            End Get
        End Property

        Public ReadOnly Property ProductLocationDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductLocationDescription
            End Get
        End Property

        Public ReadOnly Property ProductAreaIDColumn() As DataColumn
            Get
                Return Me.columnProductAreaID
            End Get
        End Property

        Public ReadOnly Property ProductAreaDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductAreaDescription
            End Get
        End Property

        Public ReadOnly Property ProductGroupIDColumn() As DataColumn
            Get
                Return Me.columnProductGroupID
            End Get
        End Property

        Public ReadOnly Property ProductGroupDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductGroupDescription
            End Get
        End Property

        Public ReadOnly Property SpecieCodeColumn() As DataColumn
            Get
                Return Me.columnSpecieCode
            End Get
        End Property

        Public ReadOnly Property SpecieDescriptionColumn() As DataColumn
            Get
                Return Me.columnSpecieDescription
            End Get
        End Property

        Public ReadOnly Property UnitOfMeasureIDColumn() As DataColumn
            Get
                Return Me.columnUnitOfMeasureID
            End Get
        End Property

        Public ReadOnly Property UnitOfMeasureDescriptionColumn() As DataColumn
            Get
                Return Me.columnUnitOfMeasureDescription
            End Get
        End Property

        Public ReadOnly Property ProductInactiveColumn() As DataColumn
            Get
                Return Me.columnProductInactive
            End Get
        End Property

        Public ReadOnly Property ProductTaxColumn() As DataColumn
            Get
                Return Me.columnProductTax
            End Get
        End Property

        Public ReadOnly Property ProductCostColumn() As DataColumn
            Get
                Return Me.columnProductCost
            End Get
        End Property

        Public ReadOnly Property ProductPriceColumn() As DataColumn
            Get
                Return Me.columnProductPrice
            End Get
        End Property

        ''' <summary>
        ''' PriceLvl1Column through PriceLvl30Column expose thirty separate price columns, one
        ''' property per level numbered 1 to 30, so code working across levels has to name each one.
        ''' </summary>
        Public ReadOnly Property PriceLvl1Column() As DataColumn
            Get
                Return Me.columnPriceLvl1
            End Get
        End Property

        Public ReadOnly Property PriceLvl2Column() As DataColumn
            Get
                Return Me.columnPriceLvl2
            End Get
        End Property

        Public ReadOnly Property PriceLvl3Column() As DataColumn
            Get
                Return Me.columnPriceLvl3
            End Get
        End Property

        Public ReadOnly Property PriceLvl4Column() As DataColumn
            Get
                Return Me.columnPriceLvl4
            End Get
        End Property

        Public ReadOnly Property PriceLvl5Column() As DataColumn
            Get
                Return Me.columnPriceLvl5
            End Get
        End Property

        Public ReadOnly Property PriceLvl6Column() As DataColumn
            Get
                Return Me.columnPriceLvl6
            End Get
        End Property

        Public ReadOnly Property PriceLvl7Column() As DataColumn
            Get
                Return Me.columnPriceLvl7
            End Get
        End Property

        Public ReadOnly Property PriceLvl8Column() As DataColumn
            Get
                Return Me.columnPriceLvl8
            End Get
        End Property

        Public ReadOnly Property PriceLvl9Column() As DataColumn
            Get
                Return Me.columnPriceLvl9
            End Get
        End Property

        Public ReadOnly Property PriceLvl10Column() As DataColumn
            Get
                Return Me.columnPriceLvl10
            End Get
        End Property

        Public ReadOnly Property PriceLvl11Column() As DataColumn
            Get
                Return Me.columnPriceLvl11
            End Get
        End Property

        Public ReadOnly Property PriceLvl12Column() As DataColumn
            Get
                Return Me.columnPriceLvl12
            End Get
        End Property

        Public ReadOnly Property PriceLvl13Column() As DataColumn
            Get
                Return Me.columnPriceLvl13
            End Get
        End Property

        Public ReadOnly Property PriceLvl14Column() As DataColumn
            Get
                Return Me.columnPriceLvl14
            End Get
        End Property

        Public ReadOnly Property PriceLvl15Column() As DataColumn
            Get
                Return Me.columnPriceLvl15
            End Get
        End Property

        Public ReadOnly Property PriceLvl16Column() As DataColumn
            Get
                Return Me.columnPriceLvl16
            End Get
        End Property

        Public ReadOnly Property PriceLvl17Column() As DataColumn
            Get
                Return Me.columnPriceLvl17
            End Get
        End Property

        Public ReadOnly Property PriceLvl18Column() As DataColumn
            Get
                Return Me.columnPriceLvl18
            End Get
        End Property

        Public ReadOnly Property PriceLvl19Column() As DataColumn
            Get
                Return Me.columnPriceLvl19
            End Get
        End Property

        Public ReadOnly Property PriceLvl20Column() As DataColumn
            Get
                Return Me.columnPriceLvl20
            End Get
        End Property

        Public ReadOnly Property PriceLvl21Column() As DataColumn
            Get
                Return Me.columnPriceLvl21
            End Get
        End Property

        Public ReadOnly Property PriceLvl22Column() As DataColumn
            Get
                Return Me.columnPriceLvl22
            End Get
        End Property

        Public ReadOnly Property PriceLvl23Column() As DataColumn
            Get
                Return Me.columnPriceLvl23
            End Get
        End Property

        Public ReadOnly Property PriceLvl24Column() As DataColumn
            Get
                Return Me.columnPriceLvl24
            End Get
        End Property

        Public ReadOnly Property PriceLvl25Column() As DataColumn
            Get
                Return Me.columnPriceLvl25
            End Get
        End Property

        Public ReadOnly Property PriceLvl26Column() As DataColumn
            Get
                Return Me.columnPriceLvl26
            End Get
        End Property

        Public ReadOnly Property PriceLvl27Column() As DataColumn
            Get
                Return Me.columnPriceLvl27
            End Get
        End Property

        Public ReadOnly Property PriceLvl28Column() As DataColumn
            Get
                Return Me.columnPriceLvl28
            End Get
        End Property

        Public ReadOnly Property PriceLvl29Column() As DataColumn
            Get
                Return Me.columnPriceLvl29
            End Get
        End Property

        Public ReadOnly Property PriceLvl30Column() As DataColumn
            Get
                Return Me.columnPriceLvl30
            End Get
        End Property

        Public ReadOnly Property ProductWeightBasedColumn() As DataColumn
            Get
                Return Me.columnProductWeightBased
            End Get
        End Property

        Public ReadOnly Property ProductWeightColumn() As DataColumn
            Get
                Return Me.columnProductWeight
            End Get
        End Property

        Public ReadOnly Property ProductOrderWarnColumn() As DataColumn
            Get
                Return Me.columnProductOrderWarn
            End Get
        End Property

        Public ReadOnly Property ProductCustomText1Column() As DataColumn
            Get
                Return Me.columnProductCustomText1
            End Get
        End Property

        Public ReadOnly Property ProductCustomText2Column() As DataColumn
            Get
                Return Me.columnProductCustomText2
            End Get
        End Property

        Public ReadOnly Property ProductCustomText3Column() As DataColumn
            Get
                Return Me.columnProductCustomText3
            End Get
        End Property

        Public ReadOnly Property ProductCustomText4Column() As DataColumn
            Get
                Return Me.columnProductCustomText4
            End Get
        End Property

        Public ReadOnly Property ProductCustomText5Column() As DataColumn
            Get
                Return Me.columnProductCustomText5
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Serializable lets the table be written with binary serialization; reading it back goes
    ''' through the Protected New(info, context) constructor below.
    ''' </summary>
    <Serializable()> _
    Public Class ProductExceptionDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable

        ''' <summary>
        ''' Column handles set by InitClass when the table is built and reset from Columns by name
        ''' in InitVars after a clone or deserialization.
        ''' </summary>
        Private columnProductID As DataColumn
        Private columnCompanyID As DataColumn
        Private columnCompanyName As DataColumn
        Private columnExceptionPrice As DataColumn
        Private columnExceptionStartDate As DataColumn
        Private columnExceptionEndDate As DataColumn
        Private columnExceptionDateRequired As DataColumn
        Private columnExceptionActive As DataColumn

        ''' <summary>
        ''' These typed events carry the row already cast to ProductExceptionRow and are raised from
        ''' the On overrides below, each after the matching base DataTable event.
        ''' </summary>
        Public Event ProductExceptionRowChanged As ProductExceptionRowChangeEventHandler
        Public Event ProductExceptionRowChanging As ProductExceptionRowChangeEventHandler
        Public Event ProductExceptionRowDeleted As ProductExceptionRowChangeEventHandler
        Public Event ProductExceptionRowDeleting As ProductExceptionRowChangeEventHandler

        ''' <summary>
        ''' Builds the eight columns and the two-column primary key; the name ProductException is
        ''' what the data set's InitVars looks up.
        ''' </summary>
        Friend Sub New()
            MyBase.New("ProductException")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Deserialization restores the columns and key from the stream, so only InitVars runs to
        ''' rebind the typed fields.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' ProductID is both the child side of Product_ProductException and the first part of the
        ''' primary key, so when the relation cascades a new product's identity, every exception row
        ''' of that product takes a new key value too.
        ''' </summary>
        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return Me.columnProductID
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

        Public ReadOnly Property ExceptionPriceColumn() As DataColumn
            Get
                Return Me.columnExceptionPrice
            End Get
        End Property

        Public ReadOnly Property ExceptionStartDateColumn() As DataColumn
            Get
                Return Me.columnExceptionStartDate
            End Get
        End Property

        Public ReadOnly Property ExceptionEndDateColumn() As DataColumn
            Get
                Return Me.columnExceptionEndDate
            End Get
        End Property

        Public ReadOnly Property ExceptionDateRequiredColumn() As DataColumn
            Get
                Return Me.columnExceptionDateRequired
            End Get
        End Property

        Public ReadOnly Property ExceptionActiveColumn() As DataColumn
            Get
                Return Me.columnExceptionActive
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder makes every row of this table a
        ''' ProductExceptionRow; an index outside 0 to Count - 1 throws IndexOutOfRangeException.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProductExceptionRow
            Get
                Return CType(Me.Rows(index), ProductExceptionRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from NewProductExceptionRow of this same table; a second row with the
        ''' same ProductID and CompanyID, or one whose required columns are still DBNull, makes the
        ''' add throw, as does, while constraints are enforced in ProductDataSet, a ProductID that
        ''' matches no product.
        ''' </summary>
        Public Sub AddProductExceptionRow(ByVal row As ProductExceptionRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Keys go in the order of PrimaryKey: FindByProductIDCompanyID(7, 3) finds the row whose
        ''' ProductID is 7 and CompanyID is 3, not the one with ProductID 3 and CompanyID 7.
        ''' </summary>
        Public Function FindByProductIDCompanyID(ByVal productID As Integer, ByVal companyID As Integer) As ProductExceptionRow
            ' Returns Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {productID, companyID}), ProductExceptionRow)
        End Function

        ''' <summary>
        ''' Enumerates the DataRow objects in Rows, so For Each over the table gives untyped items
        ''' that must be cast to ProductExceptionRow, and rows marked Deleted are included.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Clone copies columns and key but no rows; InitVars then points the typed column fields
        ''' at the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ProductExceptionDataTable = CType(MyBase.Clone, ProductExceptionDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Each column is looked up by name and a missing name leaves its field Nothing, so these
        ''' names must match the ones given in InitClass.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnExceptionPrice = MyBase.Columns("ExceptionPrice")
            Me.columnExceptionStartDate = MyBase.Columns("ExceptionStartDate")
            Me.columnExceptionEndDate = MyBase.Columns("ExceptionEndDate")
            Me.columnExceptionDateRequired = MyBase.Columns("ExceptionDateRequired")
            Me.columnExceptionActive = MyBase.Columns("ExceptionActive")
        End Sub

        ''' <summary>
        ''' Every column starts as DBNull through DefaultValue, yet all but CompanyName disallow
        ''' nulls, so a new row needs ProductID, CompanyID, ExceptionPrice, both dates and both
        ''' flags set before it is added, or the add throws NoNullAllowedException.
        ''' </summary>
        Private Sub InitClass()
            Me.columnProductID = New DataColumn("ProductID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnProductID.AllowDBNull = False
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductID)
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnCompanyID.AllowDBNull = False
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnCompanyID)
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyName.AllowDBNull = True
            Me.columnCompanyName.Caption = "Company Name"
            ' A CompanyName longer than 50 characters is rejected when it is set.
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnCompanyName)
            Me.columnExceptionPrice = New DataColumn("ExceptionPrice", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnExceptionPrice.AllowDBNull = False
            Me.columnExceptionPrice.Caption = "Exception Price"
            Me.columnExceptionPrice.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnExceptionPrice)
            ' Both dates are required on every row, whatever ExceptionDateRequired holds.
            Me.columnExceptionStartDate = New DataColumn("ExceptionStartDate", GetType(Date), "", System.Data.MappingType.Element)
            Me.columnExceptionStartDate.AllowDBNull = False
            Me.columnExceptionStartDate.Caption = "Exception Start Date"
            Me.columnExceptionStartDate.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnExceptionStartDate)
            Me.columnExceptionEndDate = New DataColumn("ExceptionEndDate", GetType(Date), "", System.Data.MappingType.Element)
            Me.columnExceptionEndDate.AllowDBNull = False
            Me.columnExceptionEndDate.Caption = "Exception End Date"
            Me.columnExceptionEndDate.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnExceptionEndDate)
            Me.columnExceptionDateRequired = New DataColumn("ExceptionDateRequired", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnExceptionDateRequired.AllowDBNull = False
            Me.columnExceptionDateRequired.Caption = "Exception Date Required"
            Me.columnExceptionDateRequired.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnExceptionDateRequired)
            Me.columnExceptionActive = New DataColumn("ExceptionActive", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnExceptionActive.AllowDBNull = False
            Me.columnExceptionActive.Caption = "Exception Active"
            Me.columnExceptionActive.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnExceptionActive)
            ' A product has at most one exception price per company.
            Me.PrimaryKey = New DataColumn() {Me.columnProductID, Me.columnCompanyID}
        End Sub

        ''' <summary>
        ''' Returns a detached row with this table's schema and DBNull in every column; it joins the
        ''' table only through AddProductExceptionRow.
        ''' </summary>
        Public Function NewProductExceptionRow() As ProductExceptionRow
            Return CType(Me.NewRow, ProductExceptionRow)
        End Function

        ''' <summary>
        ''' The base calls this for every new row, including rows an adapter loads, which is why the
        ''' casts to ProductExceptionRow in Item and in the events hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ProductExceptionRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base the row type so it can build arrays of that type, for example from
        ''' Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ProductExceptionRow)
        End Function

        ''' <summary>
        ''' The base call raises the untyped RowChanged event first, then the typed event follows
        ''' with the same action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ProductExceptionRowChanged(Me, New ProductExceptionRowChangeEvent(CType(e.Row, ProductExceptionRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ProductExceptionRowChanging(Me, New ProductExceptionRowChangeEvent(CType(e.Row, ProductExceptionRow), e.Action))
        End Sub

        ''' <summary>
        ''' After the base RowDeleted event, a deleted exception row marks its product as changed
        ''' before the typed event is raised.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            ' The Original version is read because a deleted row has no Current version, so asking
            ' for the parent through Current would throw.
            Dim parentRow As DataRow = e.Row.GetParentRow("Product_ProductException", DataRowVersion.Original)
            ' Only an Unchanged product is touched, since an Added or Modified product already
            ' counts as changed, and Nothing means the row had no parent.
            If (Not (parentRow) Is Nothing AndAlso parentRow.RowState = DataRowState.Unchanged) Then
                ' Writing the first column's value back onto itself moves the product from
                ' Unchanged to Modified without changing its data, so
                ' GetChanges(DataRowState.Modified) on the Product table includes a product whose
                ' only edit was a deleted exception.
                parentRow(0) = parentRow(0)
            End If
            RaiseEvent ProductExceptionRowDeleted(Me, New ProductExceptionRowChangeEvent(CType(e.Row, ProductExceptionRow), e.Action))
        End Sub

        ''' <summary>
        ''' The base RowDeleting event runs first, and the typed event follows while the row is
        ''' still readable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ProductExceptionRowDeleting(Me, New ProductExceptionRowChangeEvent(CType(e.Row, ProductExceptionRow), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table instead of leaving it marked Deleted, so an
        ''' adapter that saves this table afterwards has no row from which to send a delete for it.
        ''' </summary>
        Public Sub RemoveProductExceptionRow(ByVal row As ProductExceptionRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
End Class
