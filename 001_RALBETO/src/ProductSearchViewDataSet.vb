''' <summary>
''' Rows that ProductSearchViewDataAdapter loads: one Product table, every column nullable
''' because the adapter writes DBNull for each value the query returns as NULL. Written from the columns the adapter sets.
''' </summary>
<Serializable()> _
Public Class ProductSearchViewDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Typed handle on the single table. InitClass assigns it and InitVars reassigns it on a clone,
    ''' so the Product property keeps returning the table that is really in Tables.
    ''' </summary>
    Private tableProduct As ProductDataTable

    ''' <summary>
    ''' Content visibility tells the designer to serialize the table's members rather than set this
    ''' read-only property.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Product() As ProductDataTable
        Get
            Return Me.tableProduct
        End Get
    End Property

    ''' <summary>
    ''' Each new instance starts with the Product table, its 32 columns and no rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        ' These become the root element name and XML namespace written by WriteXml and
        ' WriteXmlSchema. Both differ from ProductSearchView2DataSet's values, so the two sets
        ' write different XML roots.
        Me.DataSetName = "ProductSearchViewDataSet"
        Me.Namespace = "http://www.tempuri.org/ProductSearchView"
        Me.tableProduct = New ProductDataTable
        ' The table is added once; a second "Product" table in the collection would throw
        ' DuplicateNameException.
        Me.Tables.Add(Me.tableProduct)
        ' This key/value metadata is written into the XML schema, and no member shown reads it. A
        ' duplicate key would throw ArgumentException, which InitClass avoids by running once per
        ' instance.
        Me.ExtendedProperties.Add("DataAdapterName", "ProductSearchViewDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "ProductSearchViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductSearchViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "ProductSearchView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    Public Overrides Function Clone() As System.Data.DataSet
        ' Only structure is copied, so the clone's Product table is empty even when this one is
        ' filled. The cast holds because the base creates the clone from the runtime type.
        Dim cln As ProductSearchViewDataSet = CType(MyBase.Clone, ProductSearchViewDataSet)
        ' The base clone does not set the typed fields, so they are rebound by table name.
        cln.InitVars()
        Return cln
    End Function

    Friend Sub InitVars()
        ' The table is found by the name "Product", which ProductDataTable's constructor passes to
        ' its base. A plain DataTable of that name would make the CType throw
        ' InvalidCastException.
        Me.tableProduct = CType(Me.Tables("Product"), ProductDataTable)
        ' When the table is missing, Product returns Nothing and no column fields are rebound.
        If Not (Me.tableProduct Is Nothing) Then
            Me.tableProduct.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' False stops the designer writing code for Tables, because InitClass recreates the table on
    ''' every construction.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' There are no relations to persist, since the set holds one table.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' This ProductDataTable is a different type from ProductSearchView2DataSet.ProductDataTable
    ''' despite the shared name, and it has 32 columns against 9. Rows of one cannot be cast to the
    ''' other's ProductRow.
    ''' </summary>
    <Serializable()> _
    Public Class ProductDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Each field is filled either when InitClass creates its column or when InitVars finds an
        ''' existing column by name. A field left Nothing makes that column's row accessors throw.
        ''' </summary>
        Private columnProductID As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductEANBarcode As DataColumn
        Private columnProductAccountingCode As DataColumn
        Private columnProductTypeID As DataColumn
        Private columnProductType As DataColumn
        Private columnProductDescription As DataColumn
        Private columnProductPackagingID As DataColumn
        Private columnProductPackaging As DataColumn
        Private columnProductInactive As DataColumn
        Private columnProductPrice As DataColumn
        ''' <summary>
        ''' PriceLvl1 to PriceLvl20 are twenty Decimal columns built the same way. Adding a level
        ''' means a new field, a column property, lines in InitVars and InitClass, and a property,
        ''' null test and null setter on ProductRow.
        ''' </summary>
        Private columnPriceLvl1 As DataColumn
        Private columnPriceLvl2 As DataColumn
        Private columnPriceLvl3 As DataColumn
        Private columnPriceLvl4 As DataColumn
        Private columnPriceLvl5 As DataColumn
        Private columnPriceLvl6 As DataColumn
        Private columnPriceLvl7 As DataColumn
        Private columnPriceLvl8 As DataColumn
        Private columnPriceLvl9 As DataColumn
        Private columnPriceLvl10 As DataColumn
        Private columnPriceLvl11 As DataColumn
        Private columnPriceLvl12 As DataColumn
        Private columnPriceLvl13 As DataColumn
        Private columnPriceLvl14 As DataColumn
        Private columnPriceLvl15 As DataColumn
        Private columnPriceLvl16 As DataColumn
        Private columnPriceLvl17 As DataColumn
        Private columnPriceLvl18 As DataColumn
        Private columnPriceLvl19 As DataColumn
        Private columnPriceLvl20 As DataColumn
        Private columnProductWeightBased As DataColumn

        Friend Sub New()
            ' "Product" is the name the DataSet's InitVars uses to find this table again.
            MyBase.New("Product")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' The base restores columns and rows from the serialized data, so this constructor only
        ''' rebinds fields. Calling InitClass here would add duplicate columns and throw
        ''' DuplicateNameException.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count counts deleted rows until AcceptChanges removes them; an empty table
                ' returns 0.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' These column properties return Nothing when InitVars could not find the named column.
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

        ''' <summary>
        ''' ProductTypeID (Integer) and ProductType (String) are independent columns, and nothing
        ''' here keeps them in agreement.
        ''' </summary>
        Public ReadOnly Property ProductTypeIDColumn() As DataColumn
            Get
                Return Me.columnProductTypeID
            End Get
        End Property

        Public ReadOnly Property ProductTypeColumn() As DataColumn
            Get
                Return Me.columnProductType
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductDescription
            End Get
        End Property

        ''' <summary>
        ''' ProductPackagingID and ProductPackaging are likewise separate columns, and setting one
        ''' does not change the other.
        ''' </summary>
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

        ''' <summary>
        ''' ProductInactive is a nullable Boolean, so rows can hold True, False or DBNull.
        ''' </summary>
        Public ReadOnly Property ProductInactiveColumn() As DataColumn
            Get
                Return Me.columnProductInactive
            End Get
        End Property

        Public ReadOnly Property ProductPriceColumn() As DataColumn
            Get
                Return Me.columnProductPrice
            End Get
        End Property

        ''' <summary>
        ''' The level columns are reached only through these twenty named properties; nothing maps a
        ''' level number to a column.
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

        Public ReadOnly Property ProductWeightBasedColumn() As DataColumn
            Get
                Return Me.columnProductWeightBased
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder makes every row a ProductRow. An index outside
        ''' 0 to Count - 1 throws IndexOutOfRangeException, so with 5 rows, index 5 fails.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProductRow
            Get
                Return CType(Me.Rows(index), ProductRow)
            End Get
        End Property

        ''' <summary>
        ''' The row should be a detached one from NewProductRow. A row already in a table, this one
        ''' or another, throws ArgumentException. Columns never set stay DBNull.
        ''' </summary>
        Public Sub AddProductRow(ByVal row As ProductRow)
            Me.Rows.Add(row)
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' For Each over the table yields Rows in order as Object values, each of which casts
            ' to ProductRow.
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Columns are copied without rows, and InitVars then binds the fields to the clone's own
        ''' columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As ProductDataTable = CType(MyBase.Clone, ProductDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Each name must match InitClass exactly; a name with no matching column leaves its field
        ''' Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductEANBarcode = MyBase.Columns("ProductEANBarcode")
            Me.columnProductAccountingCode = MyBase.Columns("ProductAccountingCode")
            Me.columnProductTypeID = MyBase.Columns("ProductTypeID")
            Me.columnProductType = MyBase.Columns("ProductType")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnProductPackagingID = MyBase.Columns("ProductPackagingID")
            Me.columnProductPackaging = MyBase.Columns("ProductPackaging")
            Me.columnProductInactive = MyBase.Columns("ProductInactive")
            Me.columnProductPrice = MyBase.Columns("ProductPrice")
            Me.columnPriceLvl1 = MyBase.Columns("PriceLvl1")
            Me.columnPriceLvl2 = MyBase.Columns("PriceLvl2")
            Me.columnPriceLvl3 = MyBase.Columns("PriceLvl3")
            Me.columnPriceLvl4 = MyBase.Columns("PriceLvl4")
            Me.columnPriceLvl5 = MyBase.Columns("PriceLvl5")
            Me.columnPriceLvl6 = MyBase.Columns("PriceLvl6")
            Me.columnPriceLvl7 = MyBase.Columns("PriceLvl7")
            Me.columnPriceLvl8 = MyBase.Columns("PriceLvl8")
            Me.columnPriceLvl9 = MyBase.Columns("PriceLvl9")
            Me.columnPriceLvl10 = MyBase.Columns("PriceLvl10")
            Me.columnPriceLvl11 = MyBase.Columns("PriceLvl11")
            Me.columnPriceLvl12 = MyBase.Columns("PriceLvl12")
            Me.columnPriceLvl13 = MyBase.Columns("PriceLvl13")
            Me.columnPriceLvl14 = MyBase.Columns("PriceLvl14")
            Me.columnPriceLvl15 = MyBase.Columns("PriceLvl15")
            Me.columnPriceLvl16 = MyBase.Columns("PriceLvl16")
            Me.columnPriceLvl17 = MyBase.Columns("PriceLvl17")
            Me.columnPriceLvl18 = MyBase.Columns("PriceLvl18")
            Me.columnPriceLvl19 = MyBase.Columns("PriceLvl19")
            Me.columnPriceLvl20 = MyBase.Columns("PriceLvl20")
            Me.columnProductWeightBased = MyBase.Columns("ProductWeightBased")
        End Sub

        ''' <summary>
        ''' Add order fixes the ordinals: ProductID 0, ProductPLUCode 1, ProductEANBarcode 2,
        ''' ProductAccountingCode 3, ProductTypeID 4, ProductType 5, ProductDescription 6,
        ''' ProductPackagingID 7, ProductPackaging 8, ProductInactive 9, ProductPrice 10, PriceLvl1
        ''' to PriceLvl20 at 11 to 30, ProductWeightBased 31. Ordinal 4 is ProductTypeID here but
        ''' ProductDescription in the other set, so code that reads by position is not
        ''' interchangeable between them.
        ''' </summary>
        Private Sub InitClass()
            Me.columnProductID = New DataColumn("ProductID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnProductID.AllowDBNull = True
            Me.columnProductID.Caption = "Product ID"
            ' With AllowDBNull True and a DBNull default, every column of a new row is DBNull
            ' until set. Reading it through a typed property before then throws
            ' StrongTypingException.
            Me.columnProductID.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductID)
            ' Stored as text, so a code such as "0042" keeps its leading zeros.
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.AllowDBNull = True
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPLUCode)
            ' The column is Long because 1,234,567,890,123 exceeds Integer's 2,147,483,647. As a
            ' number it loses leading zeros, so 0123 is stored as 123.
            Me.columnProductEANBarcode = New DataColumn("ProductEANBarcode", GetType(Long), "", System.Data.MappingType.Element)
            Me.columnProductEANBarcode.AllowDBNull = True
            Me.columnProductEANBarcode.Caption = "Product EAN Barcode"
            Me.columnProductEANBarcode.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductEANBarcode)
            Me.columnProductAccountingCode = New DataColumn("ProductAccountingCode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductAccountingCode.AllowDBNull = True
            Me.columnProductAccountingCode.Caption = "Product Accounting Code"
            Me.columnProductAccountingCode.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductAccountingCode)
            ' Stored as Integer, separate from the ProductType text added next.
            Me.columnProductTypeID = New DataColumn("ProductTypeID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnProductTypeID.AllowDBNull = True
            Me.columnProductTypeID.Caption = "Product Type ID"
            Me.columnProductTypeID.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductTypeID)
            Me.columnProductType = New DataColumn("ProductType", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductType.AllowDBNull = True
            Me.columnProductType.Caption = "Product Type"
            Me.columnProductType.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductType)
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductDescription.AllowDBNull = True
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductDescription)
            Me.columnProductPackagingID = New DataColumn("ProductPackagingID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnProductPackagingID.AllowDBNull = True
            Me.columnProductPackagingID.Caption = "Product Packaging ID"
            Me.columnProductPackagingID.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPackagingID)
            Me.columnProductPackaging = New DataColumn("ProductPackaging", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductPackaging.AllowDBNull = True
            Me.columnProductPackaging.Caption = "Product Packaging"
            Me.columnProductPackaging.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPackaging)
            ' DBNull is a third state beside True and False and is not read as False.
            Me.columnProductInactive = New DataColumn("ProductInactive", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnProductInactive.AllowDBNull = True
            Me.columnProductInactive.Caption = "Product Inactive"
            Me.columnProductInactive.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductInactive)
            ' Decimal keeps amounts exact, so 0.10 + 0.20 is exactly 0.30.
            Me.columnProductPrice = New DataColumn("ProductPrice", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnProductPrice.AllowDBNull = True
            Me.columnProductPrice.Caption = "Product Price"
            Me.columnProductPrice.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPrice)
            ' Level n lands at ordinal 10 + n, so PriceLvl1 is 11 and PriceLvl20 is 30. None of
            ' the twenty has a range or other constraint, so any Decimal, including a negative
            ' one, is accepted.
            Me.columnPriceLvl1 = New DataColumn("PriceLvl1", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl1.AllowDBNull = True
            Me.columnPriceLvl1.Caption = "Price Lvl1"
            Me.columnPriceLvl1.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl1)
            Me.columnPriceLvl2 = New DataColumn("PriceLvl2", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl2.AllowDBNull = True
            Me.columnPriceLvl2.Caption = "Price Lvl2"
            Me.columnPriceLvl2.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl2)
            Me.columnPriceLvl3 = New DataColumn("PriceLvl3", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl3.AllowDBNull = True
            Me.columnPriceLvl3.Caption = "Price Lvl3"
            Me.columnPriceLvl3.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl3)
            Me.columnPriceLvl4 = New DataColumn("PriceLvl4", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl4.AllowDBNull = True
            Me.columnPriceLvl4.Caption = "Price Lvl4"
            Me.columnPriceLvl4.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl4)
            Me.columnPriceLvl5 = New DataColumn("PriceLvl5", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl5.AllowDBNull = True
            Me.columnPriceLvl5.Caption = "Price Lvl5"
            Me.columnPriceLvl5.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl5)
            Me.columnPriceLvl6 = New DataColumn("PriceLvl6", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl6.AllowDBNull = True
            Me.columnPriceLvl6.Caption = "Price Lvl6"
            Me.columnPriceLvl6.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl6)
            Me.columnPriceLvl7 = New DataColumn("PriceLvl7", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl7.AllowDBNull = True
            Me.columnPriceLvl7.Caption = "Price Lvl7"
            Me.columnPriceLvl7.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl7)
            Me.columnPriceLvl8 = New DataColumn("PriceLvl8", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl8.AllowDBNull = True
            Me.columnPriceLvl8.Caption = "Price Lvl8"
            Me.columnPriceLvl8.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl8)
            Me.columnPriceLvl9 = New DataColumn("PriceLvl9", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl9.AllowDBNull = True
            Me.columnPriceLvl9.Caption = "Price Lvl9"
            Me.columnPriceLvl9.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl9)
            Me.columnPriceLvl10 = New DataColumn("PriceLvl10", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl10.AllowDBNull = True
            Me.columnPriceLvl10.Caption = "Price Lvl10"
            Me.columnPriceLvl10.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl10)
            Me.columnPriceLvl11 = New DataColumn("PriceLvl11", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl11.AllowDBNull = True
            Me.columnPriceLvl11.Caption = "Price Lvl11"
            Me.columnPriceLvl11.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl11)
            Me.columnPriceLvl12 = New DataColumn("PriceLvl12", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl12.AllowDBNull = True
            Me.columnPriceLvl12.Caption = "Price Lvl12"
            Me.columnPriceLvl12.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl12)
            Me.columnPriceLvl13 = New DataColumn("PriceLvl13", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl13.AllowDBNull = True
            Me.columnPriceLvl13.Caption = "Price Lvl13"
            Me.columnPriceLvl13.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl13)
            Me.columnPriceLvl14 = New DataColumn("PriceLvl14", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl14.AllowDBNull = True
            Me.columnPriceLvl14.Caption = "Price Lvl14"
            Me.columnPriceLvl14.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl14)
            Me.columnPriceLvl15 = New DataColumn("PriceLvl15", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl15.AllowDBNull = True
            Me.columnPriceLvl15.Caption = "Price Lvl15"
            Me.columnPriceLvl15.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl15)
            Me.columnPriceLvl16 = New DataColumn("PriceLvl16", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl16.AllowDBNull = True
            Me.columnPriceLvl16.Caption = "Price Lvl16"
            Me.columnPriceLvl16.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl16)
            Me.columnPriceLvl17 = New DataColumn("PriceLvl17", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl17.AllowDBNull = True
            Me.columnPriceLvl17.Caption = "Price Lvl17"
            Me.columnPriceLvl17.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl17)
            Me.columnPriceLvl18 = New DataColumn("PriceLvl18", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl18.AllowDBNull = True
            Me.columnPriceLvl18.Caption = "Price Lvl18"
            Me.columnPriceLvl18.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl18)
            Me.columnPriceLvl19 = New DataColumn("PriceLvl19", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl19.AllowDBNull = True
            Me.columnPriceLvl19.Caption = "Price Lvl19"
            Me.columnPriceLvl19.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl19)
            Me.columnPriceLvl20 = New DataColumn("PriceLvl20", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnPriceLvl20.AllowDBNull = True
            Me.columnPriceLvl20.Caption = "Price Lvl20"
            Me.columnPriceLvl20.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceLvl20)
            ' Added last at ordinal 31, whereas the other set places this column at 7.
            Me.columnProductWeightBased = New DataColumn("ProductWeightBased", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnProductWeightBased.AllowDBNull = True
            Me.columnProductWeightBased.Caption = "Product Weight Based"
            Me.columnProductWeightBased.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductWeightBased)
        End Sub

        Public Function NewProductRow() As ProductRow
            ' NewRow passes through NewRowFromBuilder, so the cast holds. The row is detached
            ' until AddProductRow.
            Return CType(Me.NewRow, ProductRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' The base calls this for each row it creates for this table, which makes every row a
            ' ProductRow.
            Return New ProductRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            ' The base builds row arrays of this type, so arrays from Select can be cast to
            ' ProductRow().
            Return GetType(ProductRow)
        End Function
    End Class

    ''' <summary>
    ''' Each of the 32 columns gets a typed property that throws on DBNull, an IsXNull test and a
    ''' SetXNull writer. Callers test IsXNull before reading.
    ''' </summary>
    Public Class ProductRow
        Inherits System.Data.DataRow

        Private tableProduct As ProductDataTable

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already linked the row to its table, so Me.Table is set. Caching the
            ' typed table spares a cast in each accessor.
            Me.tableProduct = CType(Me.Table, ProductDataTable)
        End Sub

        Public Property ProductID() As Integer
            Get
                Try
                    ' CType of DBNull.Value to Integer throws InvalidCastException, which is
                    ' rethrown as StrongTypingException with the original inside. A row with a
                    ' NULL ProductID fails here while IsProductIDNull returns True.
                    Return CType(Me(Me.tableProduct.ProductIDColumn), Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' An Unchanged row becomes Modified when written; an Added row stays Added.
                Me(Me.tableProduct.ProductIDColumn) = Value
            End Set
        End Property

        Public Function IsProductIDNull() As Boolean
            ' Returns True for DBNull, including a new row whose ProductID was never assigned.
            Return Me.IsNull(Me.tableProduct.ProductIDColumn)
        End Function

        Public Sub SetProductIDNull()
            ' This is permitted because AllowDBNull is True; the column then reads as it did right
            ' after NewProductRow.
            Me(Me.tableProduct.ProductIDColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPLUCode() As String
            Get
                Try
                    ' VB's CType from DBNull to String throws as well, so a NULL code raises
                    ' StrongTypingException instead of returning Nothing or an empty string.
                    Return CType(Me(Me.tableProduct.ProductPLUCodeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductPLUCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPLUCodeColumn)
        End Function

        Public Sub SetProductPLUCodeNull()
            Me(Me.tableProduct.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductEANBarcode() As Long
            Get
                Try
                    ' A NULL barcode throws, so test IsProductEANBarcodeNull before reading.
                    Return CType(Me(Me.tableProduct.ProductEANBarcodeColumn), Long)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductEANBarcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableProduct.ProductEANBarcodeColumn) = Value
            End Set
        End Property

        Public Function IsProductEANBarcodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductEANBarcodeColumn)
        End Function

        Public Sub SetProductEANBarcodeNull()
            Me(Me.tableProduct.ProductEANBarcodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductAccountingCode() As String
            Get
                Try
                    ' A NULL accounting code throws rather than reading as an empty string.
                    Return CType(Me(Me.tableProduct.ProductAccountingCodeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductAccountingCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductAccountingCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductAccountingCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductAccountingCodeColumn)
        End Function

        Public Sub SetProductAccountingCodeNull()
            Me(Me.tableProduct.ProductAccountingCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductTypeID() As Integer
            Get
                Try
                    ' This reads ordinal 4 as Integer and throws when it is NULL. It does not
                    ' consult ProductType.
                    Return CType(Me(Me.tableProduct.ProductTypeIDColumn), Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductTypeID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableProduct.ProductTypeIDColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTypeIDColumn)
        End Function

        Public Sub SetProductTypeIDNull()
            Me(Me.tableProduct.ProductTypeIDColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductType() As String
            Get
                Try
                    ' Text at ordinal 5; a NULL value throws even when ProductTypeID holds a
                    ' value.
                    Return CType(Me(Me.tableProduct.ProductTypeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductTypeColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTypeColumn)
        End Function

        Public Sub SetProductTypeNull()
            Me(Me.tableProduct.ProductTypeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductDescription() As String
            Get
                Try
                    ' A NULL description throws. Since the column sets no MaxLength, any length of
                    ' text can be stored.
                    Return CType(Me(Me.tableProduct.ProductDescriptionColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            Me(Me.tableProduct.ProductDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPackagingID() As Integer
            Get
                Try
                    ' This reads ordinal 7 as Integer and throws on DBNull, regardless of what
                    ' ProductPackaging holds.
                    Return CType(Me(Me.tableProduct.ProductPackagingIDColumn), Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPackagingID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableProduct.ProductPackagingIDColumn) = Value
            End Set
        End Property

        Public Function IsProductPackagingIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPackagingIDColumn)
        End Function

        Public Sub SetProductPackagingIDNull()
            Me(Me.tableProduct.ProductPackagingIDColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPackaging() As String
            Get
                Try
                    ' A NULL packaging text throws StrongTypingException, like every other getter
                    ' here.
                    Return CType(Me(Me.tableProduct.ProductPackagingColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPackaging because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductPackagingColumn) = Value
            End Set
        End Property

        Public Function IsProductPackagingNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPackagingColumn)
        End Function

        Public Sub SetProductPackagingNull()
            Me(Me.tableProduct.ProductPackagingColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductInactive() As Boolean
            Get
                Try
                    ' A NULL flag throws; a row with no value is never reported as active or
                    ' inactive.
                    Return CType(Me(Me.tableProduct.ProductInactiveColumn), Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                ' Assigning False stores False, which IsProductInactiveNull reports as not null.
                Me(Me.tableProduct.ProductInactiveColumn) = Value
            End Set
        End Property

        Public Function IsProductInactiveNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductInactiveColumn)
        End Function

        Public Sub SetProductInactiveNull()
            Me(Me.tableProduct.ProductInactiveColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPrice() As Decimal
            Get
                Try
                    ' A NULL price throws; it is never read as 0.
                    Return CType(Me(Me.tableProduct.ProductPriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.ProductPriceColumn) = Value
            End Set
        End Property

        Public Function IsProductPriceNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPriceColumn)
        End Function

        Public Sub SetProductPriceNull()
            Me(Me.tableProduct.ProductPriceColumn) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl1() As Decimal
            Get
                Try
                    ' This reads ordinal 11; a NULL value throws StrongTypingException whose
                    ' message names PriceLvl1, showing which level was empty.
                    Return CType(Me(Me.tableProduct.PriceLvl1Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl1 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Storing 0 leaves the column non-null, so IsPriceLvl1Null turns False. Only
                ' SetPriceLvl1Null brings back DBNull.
                Me(Me.tableProduct.PriceLvl1Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl1Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl1Column)
        End Function

        Public Sub SetPriceLvl1Null()
            Me(Me.tableProduct.PriceLvl1Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl2() As Decimal
            Get
                Try
                    ' Each level is read on its own: a DBNull in PriceLvl2 does not fall back to
                    ' ProductPrice or PriceLvl1, it throws.
                    Return CType(Me(Me.tableProduct.PriceLvl2Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl2 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl2Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl2Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl2Column)
        End Function

        Public Sub SetPriceLvl2Null()
            Me(Me.tableProduct.PriceLvl2Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl3() As Decimal
            Get
                Try
                    ' This reads ordinal 13. Like every level getter, it returns the Decimal
                    ' exactly as stored, with no rounding.
                    Return CType(Me(Me.tableProduct.PriceLvl3Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl3 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl3Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl3Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl3Column)
        End Function

        Public Sub SetPriceLvl3Null()
            Me(Me.tableProduct.PriceLvl3Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl4() As Decimal
            Get
                Try
                    ' Level 4 is PriceLvl4Column at ordinal 14; a caller choosing a level by
                    ' number must map it to the matching property.
                    Return CType(Me(Me.tableProduct.PriceLvl4Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl4 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl4Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl4Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl4Column)
        End Function

        Public Sub SetPriceLvl4Null()
            Me(Me.tableProduct.PriceLvl4Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl5() As Decimal
            Get
                Try
                    ' A value such as 12.345 comes back as 12.345; nothing here rounds to two
                    ' decimal places.
                    Return CType(Me(Me.tableProduct.PriceLvl5Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl5 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl5Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl5Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl5Column)
        End Function

        Public Sub SetPriceLvl5Null()
            Me(Me.tableProduct.PriceLvl5Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl6() As Decimal
            Get
                Try
                    ' The column has no constraint, so a negative amount such as -1.50 is stored
                    ' and read back unchanged.
                    Return CType(Me(Me.tableProduct.PriceLvl6Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl6 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl6Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl6Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl6Column)
        End Function

        Public Sub SetPriceLvl6Null()
            Me(Me.tableProduct.PriceLvl6Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl7() As Decimal
            Get
                Try
                    ' This reads ordinal 17 through this row's own table field. The DataRow
                    ' indexer throws ArgumentException for a column from another table.
                    Return CType(Me(Me.tableProduct.PriceLvl7Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl7 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl7Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl7Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl7Column)
        End Function

        Public Sub SetPriceLvl7Null()
            Me(Me.tableProduct.PriceLvl7Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl8() As Decimal
            Get
                Try
                    ' Only InvalidCastException is converted. Other indexer errors, such as
                    ' DeletedRowInaccessibleException when reading a deleted row, pass through
                    ' unchanged.
                    Return CType(Me(Me.tableProduct.PriceLvl8Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl8 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl8Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl8Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl8Column)
        End Function

        Public Sub SetPriceLvl8Null()
            Me(Me.tableProduct.PriceLvl8Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl9() As Decimal
            Get
                Try
                    ' This reads ordinal 19, the Default version of the value: the proposed value
                    ' during BeginEdit, otherwise the current one.
                    Return CType(Me(Me.tableProduct.PriceLvl9Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl9 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl9Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl9Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl9Column)
        End Function

        Public Sub SetPriceLvl9Null()
            Me(Me.tableProduct.PriceLvl9Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl10() As Decimal
            Get
                Try
                    ' Because the getter reads the Default version, a value set after BeginEdit is
                    ' visible here before EndEdit.
                    Return CType(Me(Me.tableProduct.PriceLvl10Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl10 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl10Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl10Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl10Column)
        End Function

        Public Sub SetPriceLvl10Null()
            Me(Me.tableProduct.PriceLvl10Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl11() As Decimal
            Get
                Try
                    ' This reads ordinal 21 and fails on DBNull, like the others, through the
                    ' shared StrongTypingException pattern.
                    Return CType(Me(Me.tableProduct.PriceLvl11Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl11 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl11Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl11Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl11Column)
        End Function

        Public Sub SetPriceLvl11Null()
            Me(Me.tableProduct.PriceLvl11Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl12() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableProduct.PriceLvl12Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl12 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Writing raises the table's ColumnChanging and ColumnChanged events for
                ' PriceLvl12 before the row state changes.
                Me(Me.tableProduct.PriceLvl12Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl12Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl12Column)
        End Function

        Public Sub SetPriceLvl12Null()
            Me(Me.tableProduct.PriceLvl12Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl13() As Decimal
            Get
                Try
                    ' This reads ordinal 23; an empty level throws, so check IsPriceLvl13Null
                    ' first.
                    Return CType(Me(Me.tableProduct.PriceLvl13Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl13 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl13Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl13Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl13Column)
        End Function

        Public Sub SetPriceLvl13Null()
            Me(Me.tableProduct.PriceLvl13Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl14() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableProduct.PriceLvl14Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl14 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' After this write, RejectChanges on the row restores the value held at the last
                ' AcceptChanges.
                Me(Me.tableProduct.PriceLvl14Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl14Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl14Column)
        End Function

        Public Sub SetPriceLvl14Null()
            Me(Me.tableProduct.PriceLvl14Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl15() As Decimal
            Get
                Try
                    ' This reads ordinal 25; DBNull raises StrongTypingException naming
                    ' PriceLvl15.
                    Return CType(Me(Me.tableProduct.PriceLvl15Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl15 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl15Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl15Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl15Column)
        End Function

        Public Sub SetPriceLvl15Null()
            Me(Me.tableProduct.PriceLvl15Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl16() As Decimal
            Get
                Try
                    ' The getter casts back to Decimal, matching the Decimal type the column was
                    ' created with.
                    Return CType(Me(Me.tableProduct.PriceLvl16Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl16 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl16Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl16Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl16Column)
        End Function

        Public Sub SetPriceLvl16Null()
            Me(Me.tableProduct.PriceLvl16Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl17() As Decimal
            Get
                Try
                    ' This reads ordinal 27; DBNull raises StrongTypingException naming
                    ' PriceLvl17.
                    Return CType(Me(Me.tableProduct.PriceLvl17Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl17 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl17Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl17Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl17Column)
        End Function

        Public Sub SetPriceLvl17Null()
            Me(Me.tableProduct.PriceLvl17Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl18() As Decimal
            Get
                Try
                    ' This reads ordinal 28; a NULL level here does not affect reading any other
                    ' level.
                    Return CType(Me(Me.tableProduct.PriceLvl18Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl18 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl18Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl18Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl18Column)
        End Function

        Public Sub SetPriceLvl18Null()
            Me(Me.tableProduct.PriceLvl18Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl19() As Decimal
            Get
                Try
                    ' This reads ordinal 29; DBNull raises StrongTypingException naming
                    ' PriceLvl19.
                    Return CType(Me(Me.tableProduct.PriceLvl19Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl19 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl19Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl19Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl19Column)
        End Function

        Public Sub SetPriceLvl19Null()
            Me(Me.tableProduct.PriceLvl19Column) = System.Convert.DBNull
        End Sub

        Public Property PriceLvl20() As Decimal
            Get
                Try
                    ' The last level sits at ordinal 30. The message names PriceLvl20, so the
                    ' exception shows which column was NULL.
                    Return CType(Me(Me.tableProduct.PriceLvl20Column), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceLvl20 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.PriceLvl20Column) = Value
            End Set
        End Property

        Public Function IsPriceLvl20Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl20Column)
        End Function

        Public Sub SetPriceLvl20Null()
            Me(Me.tableProduct.PriceLvl20Column) = System.Convert.DBNull
        End Sub

        Public Property ProductWeightBased() As Boolean
            Get
                Try
                    ' This reads ordinal 31; a NULL flag throws rather than reading as False.
                    Return CType(Me(Me.tableProduct.ProductWeightBasedColumn), Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableProduct.ProductWeightBasedColumn) = Value
            End Set
        End Property

        Public Function IsProductWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductWeightBasedColumn)
        End Function

        Public Sub SetProductWeightBasedNull()
            ' Only this column is cleared; the other 31 values in the row stay as they were.
            Me(Me.tableProduct.ProductWeightBasedColumn) = System.Convert.DBNull
        End Sub
    End Class
End Class
