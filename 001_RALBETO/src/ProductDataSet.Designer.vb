Partial Public Class ProductDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ProductDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Public columnProductID As Global.System.Data.DataColumn
        
        Public columnProductPLUCode As Global.System.Data.DataColumn
        
        Public columnProductEANBarcode As Global.System.Data.DataColumn
        
        Public columnProductAccountingCode As Global.System.Data.DataColumn
        
        Public columnProductCustomerCode As Global.System.Data.DataColumn
        
        Public columnProductDescription As Global.System.Data.DataColumn
        
        Public columnProductBrandName As Global.System.Data.DataColumn
        
        Public columnCyhperType As Global.System.Data.DataColumn
        
        Public columnCompanyTypeID As Global.System.Data.DataColumn
        
        Public columnCompanyTypeDesc As Global.System.Data.DataColumn
        
        Public columnProductTypeID As Global.System.Data.DataColumn
        
        Public columnProductTypeOrder As Global.System.Data.DataColumn
        
        Public columnProductType As Global.System.Data.DataColumn
        
        Public columnProductPackagingID As Global.System.Data.DataColumn
        
        Public columnProductPackaging As Global.System.Data.DataColumn
        
        Public columnProductLocationID As Global.System.Data.DataColumn
        
        Public columnProductLocationDescription As Global.System.Data.DataColumn
        
        Public columnProductAreaID As Global.System.Data.DataColumn
        
        Public columnProductAreaDescription As Global.System.Data.DataColumn
        
        Public columnProductGroupID As Global.System.Data.DataColumn
        
        Public columnProductGroupDescription As Global.System.Data.DataColumn
        
        Public columnSpecieCode As Global.System.Data.DataColumn
        
        Public columnSpecieDescription As Global.System.Data.DataColumn
        
        Public columnUnitOfMeasureID As Global.System.Data.DataColumn
        
        Public columnUnitOfMeasureDescription As Global.System.Data.DataColumn
        
        Public columnProductInactive As Global.System.Data.DataColumn
        
        Public columnProductTax As Global.System.Data.DataColumn
        
        Public columnProductCost As Global.System.Data.DataColumn
        
        Public columnProductPrice As Global.System.Data.DataColumn
        
        Public columnPriceLvl1 As Global.System.Data.DataColumn
        
        Public columnPriceLvl2 As Global.System.Data.DataColumn
        
        Public columnPriceLvl3 As Global.System.Data.DataColumn
        
        Public columnPriceLvl4 As Global.System.Data.DataColumn
        
        Public columnPriceLvl5 As Global.System.Data.DataColumn
        
        Public columnPriceLvl6 As Global.System.Data.DataColumn
        
        Public columnPriceLvl7 As Global.System.Data.DataColumn
        
        Public columnPriceLvl8 As Global.System.Data.DataColumn
        
        Public columnPriceLvl9 As Global.System.Data.DataColumn
        
        Public columnPriceLvl10 As Global.System.Data.DataColumn
        
        Public columnPriceLvl11 As Global.System.Data.DataColumn
        
        Public columnPriceLvl12 As Global.System.Data.DataColumn
        
        Public columnPriceLvl13 As Global.System.Data.DataColumn
        
        Public columnPriceLvl14 As Global.System.Data.DataColumn
        
        Public columnPriceLvl15 As Global.System.Data.DataColumn
        
        Public columnPriceLvl16 As Global.System.Data.DataColumn
        
        Public columnPriceLvl17 As Global.System.Data.DataColumn
        
        Public columnPriceLvl18 As Global.System.Data.DataColumn
        
        Public columnPriceLvl19 As Global.System.Data.DataColumn
        
        Public columnPriceLvl20 As Global.System.Data.DataColumn
        
        Public columnPriceLvl21 As Global.System.Data.DataColumn
        
        Public columnPriceLvl22 As Global.System.Data.DataColumn
        
        Public columnPriceLvl23 As Global.System.Data.DataColumn
        
        Public columnPriceLvl24 As Global.System.Data.DataColumn
        
        Public columnPriceLvl25 As Global.System.Data.DataColumn
        
        Public columnPriceLvl26 As Global.System.Data.DataColumn
        
        Public columnPriceLvl27 As Global.System.Data.DataColumn
        
        Public columnPriceLvl28 As Global.System.Data.DataColumn
        
        Public columnPriceLvl29 As Global.System.Data.DataColumn
        
        Public columnPriceLvl30 As Global.System.Data.DataColumn
        
        Public columnProductWeightBased As Global.System.Data.DataColumn
        
        Public columnProductWeight As Global.System.Data.DataColumn
        
        Public columnProductOrderWarn As Global.System.Data.DataColumn
        
        Public columnProductCustomText1 As Global.System.Data.DataColumn
        
        Public columnProductCustomText2 As Global.System.Data.DataColumn
        
        Public columnProductCustomText3 As Global.System.Data.DataColumn
        
        Public columnProductCustomText4 As Global.System.Data.DataColumn
        
        Public columnProductCustomText5 As Global.System.Data.DataColumn
        
        Public columnProductReplacementCode1 As Global.System.Data.DataColumn
        
        Public columnProductReplacementCode2 As Global.System.Data.DataColumn
        
        Public columnProductCurrentQTY As Global.System.Data.DataColumn
        
        Public columnProductCurrentWeight As Global.System.Data.DataColumn
        
        Public ReadOnly Property ProductReplacementCode1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnProductReplacementCode1
            End Get
        End Property
        
        Public ReadOnly Property ProductReplacementCode2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnProductReplacementCode2
            End Get
        End Property
        
        Public ReadOnly Property ProductCurrentQTYColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProductCurrentQTY
            End Get
        End Property
        
        Public ReadOnly Property ProductCurrentWeightColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProductCurrentWeight
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProductRow
            Get
                Return CType(Me.Rows(index),ProductRow)
            End Get
        End Property
        
        Public Event ProductRowChanged As ProductRowChangeEventHandler
        
        Public Event ProductRowChanging As ProductRowChangeEventHandler
        
        Public Event ProductRowDeleted As ProductRowChangeEventHandler
        
        Public Event ProductRowDeleting As ProductRowChangeEventHandler
        
        Public Overloads Sub AddProductRow(ByVal row As ProductRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddProductRow( _
                    ByVal productPLUCode As String,  _
                    ByVal productEANBarcode As Long,  _
                    ByVal productAccountingCode As String,  _
                    ByVal productCustomerCode As String,  _
                    ByVal productDescription As String,  _
                    ByVal productBrandName As String,  _
                    ByVal cyhperType As String,  _
                    ByVal companyTypeID As Short,  _
                    ByVal productTypeID As Integer,  _
                    ByVal productTypeOrder As String,  _
                    ByVal productPackagingID As Integer,  _
                    ByVal productLocationID As Integer,  _
                    ByVal productAreaID As Integer,  _
                    ByVal productGroupID As Integer,  _
                    ByVal specieCode As Short,  _
                    ByVal unitOfMeasureID As Integer,  _
                    ByVal productInactive As Boolean,  _
                    ByVal productTax As Boolean,  _
                    ByVal productCost As Decimal,  _
                    ByVal productPrice As Decimal,  _
                    ByVal priceLvl1 As Decimal,  _
                    ByVal priceLvl2 As Decimal,  _
                    ByVal priceLvl3 As Decimal,  _
                    ByVal priceLvl4 As Decimal,  _
                    ByVal priceLvl5 As Decimal,  _
                    ByVal priceLvl6 As Decimal,  _
                    ByVal priceLvl7 As Decimal,  _
                    ByVal priceLvl8 As Decimal,  _
                    ByVal priceLvl9 As Decimal,  _
                    ByVal priceLvl10 As Decimal,  _
                    ByVal priceLvl11 As Decimal,  _
                    ByVal priceLvl12 As Decimal,  _
                    ByVal priceLvl13 As Decimal,  _
                    ByVal priceLvl14 As Decimal,  _
                    ByVal priceLvl15 As Decimal,  _
                    ByVal priceLvl16 As Decimal,  _
                    ByVal priceLvl17 As Decimal,  _
                    ByVal priceLvl18 As Decimal,  _
                    ByVal priceLvl19 As Decimal,  _
                    ByVal priceLvl20 As Decimal,  _
                    ByVal priceLvl21 As Decimal,  _
                    ByVal priceLvl22 As Decimal,  _
                    ByVal priceLvl23 As Decimal,  _
                    ByVal priceLvl24 As Decimal,  _
                    ByVal priceLvl25 As Decimal,  _
                    ByVal priceLvl26 As Decimal,  _
                    ByVal priceLvl27 As Decimal,  _
                    ByVal priceLvl28 As Decimal,  _
                    ByVal priceLvl29 As Decimal,  _
                    ByVal priceLvl30 As Decimal,  _
                    ByVal productWeightBased As Boolean,  _
                    ByVal productWeight As Decimal,  _
                    ByVal productOrderWarn As Boolean,  _
                    ByVal productCustomText1 As String,  _
                    ByVal productCustomText2 As String,  _
                    ByVal productCustomText3 As String,  _
                    ByVal productCustomText4 As String,  _
                    ByVal productCustomText5 As String,  _
                    ByVal productReplacementCode1 As String,  _
                    ByVal productReplacementCode2 As String,  _
                    ByVal productCurrentQTY As Decimal,  _
                    ByVal productCurrentWeight As Decimal) As ProductRow
            Dim rowProductRow As ProductRow = CType(Me.NewRow,ProductRow)
            rowProductRow.Item("ProductPLUCode") = productPLUCode
            rowProductRow.Item("ProductEANBarcode") = productEANBarcode
            rowProductRow.Item("ProductAccountingCode") = productAccountingCode
            rowProductRow.Item("ProductCustomerCode") = productCustomerCode
            rowProductRow.Item("ProductDescription") = productDescription
            rowProductRow.Item("ProductBrandName") = productBrandName
            rowProductRow.Item("CyhperType") = cyhperType
            rowProductRow.Item("CompanyTypeID") = companyTypeID
            rowProductRow.Item("ProductTypeID") = productTypeID
            rowProductRow.Item("ProductTypeOrder") = productTypeOrder
            rowProductRow.Item("ProductPackagingID") = productPackagingID
            rowProductRow.Item("ProductLocationID") = productLocationID
            rowProductRow.Item("ProductAreaID") = productAreaID
            rowProductRow.Item("ProductGroupID") = productGroupID
            rowProductRow.Item("SpecieCode") = specieCode
            rowProductRow.Item("UnitOfMeasureID") = unitOfMeasureID
            rowProductRow.Item("ProductInactive") = productInactive
            rowProductRow.Item("ProductTax") = productTax
            rowProductRow.Item("ProductCost") = productCost
            rowProductRow.Item("ProductPrice") = productPrice
            rowProductRow.Item("PriceLvl1") = priceLvl1
            rowProductRow.Item("PriceLvl2") = priceLvl2
            rowProductRow.Item("PriceLvl3") = priceLvl3
            rowProductRow.Item("PriceLvl4") = priceLvl4
            rowProductRow.Item("PriceLvl5") = priceLvl5
            rowProductRow.Item("PriceLvl6") = priceLvl6
            rowProductRow.Item("PriceLvl7") = priceLvl7
            rowProductRow.Item("PriceLvl8") = priceLvl8
            rowProductRow.Item("PriceLvl9") = priceLvl9
            rowProductRow.Item("PriceLvl10") = priceLvl10
            rowProductRow.Item("PriceLvl11") = priceLvl11
            rowProductRow.Item("PriceLvl12") = priceLvl12
            rowProductRow.Item("PriceLvl13") = priceLvl13
            rowProductRow.Item("PriceLvl14") = priceLvl14
            rowProductRow.Item("PriceLvl15") = priceLvl15
            rowProductRow.Item("PriceLvl16") = priceLvl16
            rowProductRow.Item("PriceLvl17") = priceLvl17
            rowProductRow.Item("PriceLvl18") = priceLvl18
            rowProductRow.Item("PriceLvl19") = priceLvl19
            rowProductRow.Item("PriceLvl20") = priceLvl20
            rowProductRow.Item("PriceLvl21") = priceLvl21
            rowProductRow.Item("PriceLvl22") = priceLvl22
            rowProductRow.Item("PriceLvl23") = priceLvl23
            rowProductRow.Item("PriceLvl24") = priceLvl24
            rowProductRow.Item("PriceLvl25") = priceLvl25
            rowProductRow.Item("PriceLvl26") = priceLvl26
            rowProductRow.Item("PriceLvl27") = priceLvl27
            rowProductRow.Item("PriceLvl28") = priceLvl28
            rowProductRow.Item("PriceLvl29") = priceLvl29
            rowProductRow.Item("PriceLvl30") = priceLvl30
            rowProductRow.Item("ProductWeightBased") = productWeightBased
            rowProductRow.Item("ProductWeight") = productWeight
            rowProductRow.Item("ProductOrderWarn") = productOrderWarn
            rowProductRow.Item("ProductCustomText1") = productCustomText1
            rowProductRow.Item("ProductCustomText2") = productCustomText2
            rowProductRow.Item("ProductCustomText3") = productCustomText3
            rowProductRow.Item("ProductCustomText4") = productCustomText4
            rowProductRow.Item("ProductCustomText5") = productCustomText5
            rowProductRow.Item("ProductReplacementCode1") = productReplacementCode1
            rowProductRow.Item("ProductReplacementCode2") = productReplacementCode2
            rowProductRow.Item("ProductCurrentQTY") = productCurrentQTY
            rowProductRow.Item("ProductCurrentWeight") = productCurrentWeight
            Me.Rows.Add(rowProductRow)
            Return rowProductRow
        End Function
        
        Public Function FindByProductID(ByVal productID As Integer) As ProductRow
            Return CType(Me.Rows.Find(New Object() {productID}),ProductRow)
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ProductDataTable = CType(MyBase.Clone,ProductDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Friend Overloads Sub InitVars()
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductEANBarcode = MyBase.Columns("ProductEANBarcode")
            Me.columnProductAccountingCode = MyBase.Columns("ProductAccountingCode")
            Me.columnProductCustomerCode = MyBase.Columns("ProductCustomerCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnProductBrandName = MyBase.Columns("ProductBrandName")
            Me.columnCyhperType = MyBase.Columns("CyhperType")
            Me.columnCompanyTypeID = MyBase.Columns("CompanyTypeID")
            Me.columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
            Me.columnProductTypeID = MyBase.Columns("ProductTypeID")
            Me.columnProductTypeOrder = MyBase.Columns("ProductTypeOrder")
            Me.columnProductType = MyBase.Columns("ProductType")
            Me.columnProductPackagingID = MyBase.Columns("ProductPackagingID")
            Me.columnProductPackaging = MyBase.Columns("ProductPackaging")
            Me.columnProductLocationID = MyBase.Columns("ProductLocationID")
            Me.columnProductLocationDescription = MyBase.Columns("ProductLocationDescription")
            Me.columnProductAreaID = MyBase.Columns("ProductAreaID")
            Me.columnProductAreaDescription = MyBase.Columns("ProductAreaDescription")
            Me.columnProductGroupID = MyBase.Columns("ProductGroupID")
            Me.columnProductGroupDescription = MyBase.Columns("ProductGroupDescription")
            Me.columnSpecieCode = MyBase.Columns("SpecieCode")
            Me.columnSpecieDescription = MyBase.Columns("SpecieDescription")
            Me.columnUnitOfMeasureID = MyBase.Columns("UnitOfMeasureID")
            Me.columnUnitOfMeasureDescription = MyBase.Columns("UnitOfMeasureDescription")
            Me.columnProductInactive = MyBase.Columns("ProductInactive")
            Me.columnProductTax = MyBase.Columns("ProductTax")
            Me.columnProductCost = MyBase.Columns("ProductCost")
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
            Me.columnPriceLvl21 = MyBase.Columns("PriceLvl21")
            Me.columnPriceLvl22 = MyBase.Columns("PriceLvl22")
            Me.columnPriceLvl23 = MyBase.Columns("PriceLvl23")
            Me.columnPriceLvl24 = MyBase.Columns("PriceLvl24")
            Me.columnPriceLvl25 = MyBase.Columns("PriceLvl25")
            Me.columnPriceLvl26 = MyBase.Columns("PriceLvl26")
            Me.columnPriceLvl27 = MyBase.Columns("PriceLvl27")
            Me.columnPriceLvl28 = MyBase.Columns("PriceLvl28")
            Me.columnPriceLvl29 = MyBase.Columns("PriceLvl29")
            Me.columnPriceLvl30 = MyBase.Columns("PriceLvl30")
            Me.columnProductWeightBased = MyBase.Columns("ProductWeightBased")
            Me.columnProductWeight = MyBase.Columns("ProductWeight")
            Me.columnProductOrderWarn = MyBase.Columns("ProductOrderWarn")
            Me.columnProductCustomText1 = MyBase.Columns("ProductCustomText1")
            Me.columnProductCustomText2 = MyBase.Columns("ProductCustomText2")
            Me.columnProductCustomText3 = MyBase.Columns("ProductCustomText3")
            Me.columnProductCustomText4 = MyBase.Columns("ProductCustomText4")
            Me.columnProductCustomText5 = MyBase.Columns("ProductCustomText5")
            Me.columnProductReplacementCode1 = MyBase.Columns("ProductReplacementCode1")
            Me.columnProductReplacementCode2 = MyBase.Columns("ProductReplacementCode2")
            Me.columnProductCurrentQTY = MyBase.Columns("ProductCurrentQTY")
            Me.columnProductCurrentWeight = MyBase.Columns("ProductCurrentWeight")
        End Sub
        
    End Class
    
End Class
