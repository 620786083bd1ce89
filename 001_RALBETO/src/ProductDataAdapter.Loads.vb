' Loads Product rows from the database into ProductSet through a forward-only cursor that several
' methods share. A Load method opens a scan; ScanStartProduct builds the unfiltered query, with
' optional paging by startRow and maxRows. LoadDataProduct then walks the cursor: ScanLoadProduct
' copies the current record into rowProduct and sets RcdFound1, LoadRowProduct takes the row, a
' fresh row is created, and ScanNextProduct advances. The cursor state (connProductSelect5,
' cmProductSelect5, ProductSelect5, RcdFound1, rowProduct) lives in fields, so the scan start, the
' load loop and ScanEndProduct must run in that order. ProductException child rows follow the same
' pattern, keyed on the current product's ID.
Imports Deklarit.Data


Partial Public Class ProductDataAdapter
	Inherits System.MarshalByRefObject
	Implements System.Data.IDataAdapter, IProductDataAdapter


	''' <summary>
	''' Picks one of three query shapes from the paging arguments, runs it, and loads the first
	''' record into rowProduct. For example, (0, 25) gives the first 25 products by ProductID, (20,
	''' 10) gives the 21st to 30th, and a negative maxRows gives every product.
	''' </summary>
	Private Sub ScanStartProduct(ByVal startRow As Integer, _
								ByVal maxRows As Integer)
        ' The connection opened here stays open for the whole load. ScanEndProduct is the only
        ' place in this file that returns it, so every scan has to finish through that method.
        connProductSelect5 = dsDefault.GetReadOnlyConnection()
		' A negative maxRows means no limit. The query then has no TOP, and LoadDataProduct's
		' counter never equals a negative number, so neither side caps the rows.
		If Not (maxRows < 0) Then
		' For the first page a plain TOP ordered by ProductID is enough. With maxRows = 0 the
		' query asks for TOP 0 and returns no rows.
		If (startRow = 0) Then 
			scmdbuf = "SELECT TOP " + maxRows.ToString()
				' The order of this column list fixes the ordinals 0 to 70 that ScanLoadProduct
				' reads, and the other two query texts repeat the same list. Any column change has
				' to be made in all three texts and in ScanLoadProduct. The INNER JOINs leave out
				' products whose ProductTypeID or ProductPackagingID has no match, while the LEFT
				' JOINs keep products whose other references are missing. NOLOCK makes SQL Server
				' read without shared locks, so uncommitted changes can be seen.
				scmdbuf = scmdbuf & "  T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1."& _
					"[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[Pri"& _
					"ceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[Price"& _
					"Lvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[Pri"& _
					"ceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1."& _
					"[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22],"& _
					" T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl"& _
					"27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.["& _
					"ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[Pr"& _
					"oductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeO"& _
					"rder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], "& _
					"T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription]"& _
					", T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[Product"& _
					"OrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomT"& _
					"ext3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCo"& _
					"de1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWei"& _
					"ght], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperT"& _
					"ype], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGro"& _
					"upID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [Company"& _
					"Type] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [Product"& _
					"Type] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [Produc"& _
					"tPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEF"& _
					"T JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID]"
				scmdbuf = scmdbuf & " = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAre"& _
					"aID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGr"& _
					"oupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT"& _
					" JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID])"& _
					" ORDER BY T1.[ProductID]"
				scmdbuf = scmdbuf
		Else 
			scmdbuf = ""
			' For a later page the outer query keeps only the ProductIDs picked by a nested
			' subquery, then sorts the result by ProductID again, because the IN filter does not
			' carry an order.
			scmdbuf = scmdbuf + "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[Produc"& _
				"tWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3],"& _
				" T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T"& _
				"1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13],"& _
				" T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl1"& _
				"8], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceL"& _
				"vl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[Pri"& _
				"ceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBar"& _
				"code], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescriptio"& _
				"n], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[Produc"& _
				"tType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDes"& _
				"cription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasure"& _
				"Description], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[Prod"& _
				"uctCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCust"& _
				"omText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplac"& _
				"ementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID]"& _
				", T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocatio"& _
				"nID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureI"& _
				"D] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[C"& _
				"ompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[Pr"& _
				"oductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4"& _
				".[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (N"& _
				"OLOCK)"
			scmdbuf = scmdbuf + " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[Produc"& _
				"tAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[Product"& _
				"GroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode]"& _
				" = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID]"& _
				" = T1.[UnitOfMeasureID]) WHERE T1.[ProductID] IN ( SELECT TOP "
			' The middle subquery takes the first maxRows ProductIDs that the innermost subquery
			' did not pick. It uses the same joins, so skipped and returned rows are counted over
			' the same set of products.
			scmdbuf = scmdbuf + maxRows.ToString() + " T1.[ProductID]  FROM (((((((([Product] T1"& _
				" (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[Compa"& _
				"nyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[Prod"& _
				"uctTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID]"& _
				" = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[Produ"& _
				"ctLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6"& _
				".[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7"& _
				".[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[Sp"& _
				"ecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfM"& _
				"easureID] = T1.[UnitOfMeasureID]) WHERE T1.[ProductID] NOT IN ( SELECT TOP "
			' The innermost subquery selects the first startRow ProductIDs, and the middle level
			' skips them. The three closing ORDER BY clauses belong to the innermost, middle and
			' outer query in that order. For (20, 10), IDs 1 to 20 in sort order are excluded, and
			' the next 10 are kept.
			scmdbuf = scmdbuf + startRow.ToString() + " T1.[ProductID]  FROM (((((((([Product] T1 (NOLOC"& _
				"K) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]"& _
				") INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]"& _
				") INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[Prod"& _
				"uctPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID"& _
				"] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAre"& _
				"aID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGro"& _
				"upID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = "& _
				"T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = "& _
				"T1.[UnitOfMeasureID]) ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]) ORDER BY "& _
				"T1.[ProductID]"
		End If
		Else 
			scmdbuf = ""
				' When maxRows is negative, every joined product is selected and ordered by
				' ProductID, with no TOP anywhere.
				scmdbuf = scmdbuf & "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1."& _
					"[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[Pri"& _
					"ceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[Price"& _
					"Lvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[Pri"& _
					"ceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1."& _
					"[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22],"& _
					" T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl"& _
					"27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.["& _
					"ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[Pr"& _
					"oductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeO"& _
					"rder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], "& _
					"T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription]"& _
					", T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[Product"& _
					"OrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomT"& _
					"ext3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCo"& _
					"de1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWei"& _
					"ght], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperT"& _
					"ype], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGro"& _
					"upID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [Company"& _
					"Type] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [Product"& _
					"Type] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [Produc"& _
					"tPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEF"& _
					"T JOIN [ProductLocation] T5 (NOLOCK)"
				scmdbuf = scmdbuf & " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[Produc"& _
					"tAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[Product"& _
					"GroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode]"& _
					" = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID"& _
					"] = T1.[UnitOfMeasureID]) ORDER BY T1.[ProductID] "
				scmdbuf = scmdbuf
		End If
		' FetchData returns the reader kept in ProductSelect5. ScanLoadProduct, ScanNextProduct
		' and ScanEndProduct all work on that reader, and ScanLoadProduct tests the HasMoreRows
		' flag of this command.
		cmProductSelect5 = connProductSelect5.GetCommand(scmdbuf, False)
		ProductSelect5 = cmProductSelect5.FetchData()
		' RcdFound1 is cleared before the load so that it stays 0 when no record is available.
		' LoadDataProduct then skips its loop and goes straight to ScanEndProduct.
		RcdFound1 = 0
		ScanLoadProduct()
	End Sub

	''' <summary>
	''' Advances the reader and stores the result of Read in HasMoreRows. RcdFound1 is cleared
	''' first, so after the last record it remains 0 and the load loop in LoadDataProduct stops.
	''' </summary>
	Private Sub ScanNextProduct()
		cmProductSelect5.HasMoreRows = ProductSelect5.Read()
		RcdFound1 = 0
		ScanLoadProduct()
	End Sub


	''' <summary>
	''' These fields hold the connection and command from ScanStartProduct until ScanEndProduct, so
	''' only one product scan can be open on an instance at a time.
	''' </summary>
	Private Dim connProductSelect5 As ReadOnlyConnection
	Private Dim cmProductSelect5 As ReadOnlyCommand
	''' <summary>
	''' Copies the current record into rowProduct by column position and sets RcdFound1 to 1, but
	''' only when HasMoreRows is True. Otherwise rowProduct is left untouched and RcdFound1 keeps
	''' the 0 set by the caller. It also sets Gx_mode to Select, and AfterConfirmProduct passes that
	''' mode on with the row.
	''' </summary>
	Private Sub ScanLoadProduct()
		Gx_mode = StatementType.Select
		If cmProductSelect5.HasMoreRows = True Then
			RcdFound1 = 1
			' Each ordinal must match the position of its column in the SELECT list. For example,
			' 0 is T1.ProductID and 41 is T2.CompanyTypeDesc from the CompanyType join.
			rowProduct("ProductID") = dsDefault.Db.GetInt32(ProductSelect5, 0)
			rowProduct("ProductTax") = dsDefault.Db.GetBoolean(ProductSelect5, 1)
			rowProduct("ProductInactive") = dsDefault.Db.GetBoolean(ProductSelect5, 2)
			rowProduct("ProductWeightBased") = dsDefault.Db.GetBoolean(ProductSelect5, 3)
			rowProduct("ProductWeight") = dsDefault.Db.GetDecimal(ProductSelect5, 4)
			rowProduct("PriceLvl1") = dsDefault.Db.GetDecimal(ProductSelect5, 5)
			rowProduct("PriceLvl2") = dsDefault.Db.GetDecimal(ProductSelect5, 6)
			rowProduct("PriceLvl3") = dsDefault.Db.GetDecimal(ProductSelect5, 7)
			rowProduct("PriceLvl4") = dsDefault.Db.GetDecimal(ProductSelect5, 8)
			rowProduct("PriceLvl5") = dsDefault.Db.GetDecimal(ProductSelect5, 9)
			rowProduct("PriceLvl6") = dsDefault.Db.GetDecimal(ProductSelect5, 10)
			rowProduct("PriceLvl7") = dsDefault.Db.GetDecimal(ProductSelect5, 11)
			rowProduct("PriceLvl8") = dsDefault.Db.GetDecimal(ProductSelect5, 12)
			rowProduct("PriceLvl9") = dsDefault.Db.GetDecimal(ProductSelect5, 13)
			rowProduct("PriceLvl10") = dsDefault.Db.GetDecimal(ProductSelect5, 14)
			rowProduct("PriceLvl11") = dsDefault.Db.GetDecimal(ProductSelect5, 15)
			rowProduct("PriceLvl12") = dsDefault.Db.GetDecimal(ProductSelect5, 16)
			rowProduct("PriceLvl13") = dsDefault.Db.GetDecimal(ProductSelect5, 17)
			rowProduct("PriceLvl14") = dsDefault.Db.GetDecimal(ProductSelect5, 18)
			rowProduct("PriceLvl15") = dsDefault.Db.GetDecimal(ProductSelect5, 19)
			rowProduct("PriceLvl16") = dsDefault.Db.GetDecimal(ProductSelect5, 20)
			rowProduct("PriceLvl17") = dsDefault.Db.GetDecimal(ProductSelect5, 21)
			rowProduct("PriceLvl18") = dsDefault.Db.GetDecimal(ProductSelect5, 22)
			rowProduct("PriceLvl19") = dsDefault.Db.GetDecimal(ProductSelect5, 23)
			rowProduct("PriceLvl20") = dsDefault.Db.GetDecimal(ProductSelect5, 24)
			rowProduct("PriceLvl21") = dsDefault.Db.GetDecimal(ProductSelect5, 25)
			rowProduct("PriceLvl22") = dsDefault.Db.GetDecimal(ProductSelect5, 26)
			rowProduct("PriceLvl23") = dsDefault.Db.GetDecimal(ProductSelect5, 27)
			rowProduct("PriceLvl24") = dsDefault.Db.GetDecimal(ProductSelect5, 28)
			rowProduct("PriceLvl25") = dsDefault.Db.GetDecimal(ProductSelect5, 29)
			rowProduct("PriceLvl26") = dsDefault.Db.GetDecimal(ProductSelect5, 30)
			rowProduct("PriceLvl27") = dsDefault.Db.GetDecimal(ProductSelect5, 31)
			rowProduct("PriceLvl28") = dsDefault.Db.GetDecimal(ProductSelect5, 32)
			rowProduct("PriceLvl29") = dsDefault.Db.GetDecimal(ProductSelect5, 33)
			rowProduct("PriceLvl30") = dsDefault.Db.GetDecimal(ProductSelect5, 34)
			rowProduct("ProductPLUCode") = dsDefault.Db.GetString(ProductSelect5, 35)
			' The getter has to fit the database column type: the EAN barcode is read as a 64-bit
			' integer, and CompanyTypeID and SpecieCode (ordinals 64 and 68) as 16-bit integers.
			rowProduct("ProductEANBarcode") = dsDefault.Db.GetInt64(ProductSelect5, 36)
			rowProduct("ProductAccountingCode") = dsDefault.Db.GetString(ProductSelect5, 37)
			rowProduct("ProductCustomerCode") = dsDefault.Db.GetString(ProductSelect5, 38)
			rowProduct("ProductDescription") = dsDefault.Db.GetString(ProductSelect5, 39)
			rowProduct("ProductBrandName") = dsDefault.Db.GetString(ProductSelect5, 40)
			rowProduct("CompanyTypeDesc") = dsDefault.Db.GetString(ProductSelect5, 41)
			rowProduct("ProductTypeOrder") = dsDefault.Db.GetString(ProductSelect5, 42)
			rowProduct("ProductType") = dsDefault.Db.GetString(ProductSelect5, 43)
			rowProduct("ProductPackaging") = dsDefault.Db.GetString(ProductSelect5, 44)
			rowProduct("ProductLocationDescription") = dsDefault.Db.GetString(ProductSelect5, 45)
			rowProduct("ProductAreaDescription") = dsDefault.Db.GetString(ProductSelect5, 46)
			rowProduct("ProductGroupDescription") = dsDefault.Db.GetString(ProductSelect5, 47)
			rowProduct("SpecieDescription") = dsDefault.Db.GetString(ProductSelect5, 48)
			rowProduct("UnitOfMeasureDescription") = dsDefault.Db.GetString(ProductSelect5, 49)
			rowProduct("ProductCost") = dsDefault.Db.GetDecimal(ProductSelect5, 50)
			rowProduct("ProductPrice") = dsDefault.Db.GetDecimal(ProductSelect5, 51)
			rowProduct("ProductOrderWarn") = dsDefault.Db.GetBoolean(ProductSelect5, 52)
			rowProduct("ProductCustomText1") = dsDefault.Db.GetString(ProductSelect5, 53)
			rowProduct("ProductCustomText2") = dsDefault.Db.GetString(ProductSelect5, 54)
			rowProduct("ProductCustomText3") = dsDefault.Db.GetString(ProductSelect5, 55)
			rowProduct("ProductCustomText4") = dsDefault.Db.GetString(ProductSelect5, 56)
			rowProduct("ProductCustomText5") = dsDefault.Db.GetString(ProductSelect5, 57)
			rowProduct("ProductReplacementCode1") = dsDefault.Db.GetString(ProductSelect5, 58)
			rowProduct("ProductReplacementCode2") = dsDefault.Db.GetString(ProductSelect5, 59)
			rowProduct("ProductCurrentQTY") = dsDefault.Db.GetDecimal(ProductSelect5, 60)
			rowProduct("ProductCurrentWeight") = dsDefault.Db.GetDecimal(ProductSelect5, 61)
			rowProduct("ProductTypeID") = dsDefault.Db.GetInt32(ProductSelect5, 62)
			rowProduct("ProductPackagingID") = dsDefault.Db.GetInt32(ProductSelect5, 63)
			rowProduct("CompanyTypeID") = dsDefault.Db.GetInt16(ProductSelect5, 64)
			rowProduct("CyhperType") = dsDefault.Db.GetString(ProductSelect5, 65)
			rowProduct("ProductLocationID") = dsDefault.Db.GetInt32(ProductSelect5, 66)
			rowProduct("ProductAreaID") = dsDefault.Db.GetInt32(ProductSelect5, 67)
			rowProduct("SpecieCode") = dsDefault.Db.GetInt16(ProductSelect5, 68)
			rowProduct("ProductGroupID") = dsDefault.Db.GetInt32(ProductSelect5, 69)
			rowProduct("UnitOfMeasureID") = dsDefault.Db.GetInt32(ProductSelect5, 70)
			rowProduct("CompanyTypeDesc") = dsDefault.Db.GetString(ProductSelect5, 41)
			rowProduct("ProductType") = dsDefault.Db.GetString(ProductSelect5, 43)
			rowProduct("ProductPackaging") = dsDefault.Db.GetString(ProductSelect5, 44)
			rowProduct("ProductLocationDescription") = dsDefault.Db.GetString(ProductSelect5, 45)
			rowProduct("ProductAreaDescription") = dsDefault.Db.GetString(ProductSelect5, 46)
			rowProduct("ProductGroupDescription") = dsDefault.Db.GetString(ProductSelect5, 47)
			rowProduct("SpecieDescription") = dsDefault.Db.GetString(ProductSelect5, 48)
			rowProduct("UnitOfMeasureDescription") = dsDefault.Db.GetString(ProductSelect5, 49)
		End If
	End Sub

	''' <summary>
	''' Closes the reader before handing the connection back, since the connection is still in use
	''' while the reader is open. LoadDataProduct calls this even when no record was found.
	''' </summary>
	Private Sub ScanEndProduct()
		ProductSelect5.Close()
		dsDefault.CloseConnection(connProductSelect5)
	End Sub


	''' <summary>
	''' Raises the updating event with the current row and the statement mode last set in Gx_mode.
	''' </summary>
	Private Sub AfterConfirmProduct()
		OnProductUpdating(New ProductEventArgs(rowProduct, Gx_mode))
	End Sub

	''' <summary>
	''' NewProductRow gives a row that follows the Product table schema but is not in the table. It
	''' only joins the table through AddRowProduct.
	''' </summary>
	Private Sub CreateNewRowProduct()
		rowProduct = ProductSet.Product.NewProductRow()
	End Sub

	''' <summary>
	''' Needs a fresh rowProduct before the scan starts, because ScanStartProduct fills the current
	''' row straight away.
	''' </summary>
	Private Sub LoadChildProduct(ByVal startRow As Integer, _
							ByVal maxRows As Integer)
		CreateNewRowProduct()
		ScanStartProduct(startRow, maxRows)
		' Detail Record
		LoadDataProduct(maxRows)
	End Sub

	''' <summary>
	''' Loads at most maxRows records from the open cursor, or all of them when maxRows is negative.
	''' It then closes the cursor and turns normal table processing back on.
	''' </summary>
	Private Sub LoadDataProduct(ByVal maxRows As Integer)
		' Using cursor ScanStartProduct
		ProductSet.ProductException.BeginLoadData()
		' BeginLoadData on both the Product and ProductException tables turns off notifications,
		' index upkeep and constraint checks while the rows are added.
		ProductSet.Product.BeginLoadData()
		Dim counter As Integer = 0

		If RcdFound1 <> 0 Then
			' Copies the current record into rowProduct again, so the first row passed to
			' LoadRowProduct matches the cursor position whichever scan opened it.
			ScanLoadProduct()
			' The counter caps the loop at maxRows rows. With maxRows = 3 and five records, rows
			' are loaded at counter 1, 2 and 3, and the test counter <> maxRows then ends the
			' loop. With a negative maxRows only the end of data stops it.
			While RcdFound1 <> 0 AndAlso (counter <> maxRows)
				counter = counter + 1

				' Load Level 1
				LoadRowProduct()

				' A new row is created before advancing. ScanLoadProduct then fills that new row
				' and does not overwrite the one just passed to LoadRowProduct.
				CreateNewRowProduct()
				ScanNextProduct()
			End While
		End If

		' The cursor is closed before EndLoadData, so the connection is returned even if
		' constraint checking fails afterwards.
		ScanEndProduct()

		' EndLoadData checks the constraints again. A loaded row that breaks one makes it throw a
		' ConstraintException.
		ProductSet.ProductException.EndLoadData()
		ProductSet.Product.EndLoadData()
	End Sub

	''' <summary>
	''' Each LoadBy method pairs a filtered scan with the shared LoadDataProduct loop. Because
	''' LoadDataProduct reads ProductSelect5, cmProductSelect5, RcdFound1 and rowProduct, the scan
	''' it calls has to leave all of them set. Unlike LoadChildProduct, it does not call
	''' CreateNewRowProduct first.
	''' </summary>
	Private Sub LoadByProductPackagingID(ByVal startRow As Integer, _
							ByVal maxRows As Integer)
		ScanByProductPackagingID(startRow, maxRows)
		' Detail Record
		LoadDataProduct(maxRows)
	End Sub

	Private Sub LoadByProductTypeID(ByVal startRow As Integer, _
							ByVal maxRows As Integer)
		ScanByProductTypeID(startRow, maxRows)
		' Detail Record
		LoadDataProduct(maxRows)
	End Sub

	Private Sub LoadByCompanyTypeID(ByVal startRow As Integer, _
							ByVal maxRows As Integer)
		ScanByCompanyTypeID(startRow, maxRows)
		' Detail Record
		LoadDataProduct(maxRows)
	End Sub

	Private Sub LoadByCyhperType(ByVal startRow As Integer, _
							ByVal maxRows As Integer)
		ScanByCyhperType(startRow, maxRows)
		' Detail Record
		LoadDataProduct(maxRows)
	End Sub

	Private Sub LoadByProductLocationID(ByVal startRow As Integer, _
							ByVal maxRows As Integer)
		ScanByProductLocationID(startRow, maxRows)
		' Detail Record
		LoadDataProduct(maxRows)
	End Sub

	Private Sub LoadBySpecieCode(ByVal startRow As Integer, _
							ByVal maxRows As Integer)
		ScanBySpecieCode(startRow, maxRows)
		' Detail Record
		LoadDataProduct(maxRows)
	End Sub

	Private Sub LoadByProductAreaID(ByVal startRow As Integer, _
							ByVal maxRows As Integer)
		ScanByProductAreaID(startRow, maxRows)
		' Detail Record
		LoadDataProduct(maxRows)
	End Sub

	Private Sub LoadByProductGroupID(ByVal startRow As Integer, _
							ByVal maxRows As Integer)
		ScanByProductGroupID(startRow, maxRows)
		' Detail Record
		LoadDataProduct(maxRows)
	End Sub

	Private Sub LoadByUnitOfMeasureID(ByVal startRow As Integer, _
							ByVal maxRows As Integer)
		ScanByUnitOfMeasureID(startRow, maxRows)
		' Detail Record
		LoadDataProduct(maxRows)
	End Sub

	''' <summary>
	''' Copies ProductID from the current product row so that the new exception row points at its
	''' parent. It must run while rowProduct still holds that parent, before CreateNewRowProduct
	''' replaces it.
	''' </summary>
	Private Sub CreateNewRowProductexception()
		rowProductException = ProductSet.ProductException.NewProductExceptionRow()
		rowProductException.ProductID = rowProduct.ProductID
	End Sub

	''' <summary>
	''' Same order as the product load: create the child row first, then start the scan, then walk
	''' the records.
	''' </summary>
	Private Sub LoadChildProductexception()
		CreateNewRowProductexception()
		ScanStartProductexception()
		' Detail Record
		LoadDataProductexception()
	End Sub

	''' <summary>
	''' Unlike LoadDataProduct there is no row limit here: the loop stops only when RcdFound31
	''' becomes 0. Each new child row is created before the cursor moves on, so every record fills
	''' its own row.
	''' </summary>
	Private Sub LoadDataProductexception()
		' Using cursor ScanStartProductexception
		' Load Level 1
		While RcdFound31 <> 0
			LoadRowProductexception()

			CreateNewRowProductexception()
			ScanNextProductexception()
		End While

		ScanEndProductexception()
	End Sub

	''' <summary>
	''' Attaches the detached rowProduct to the Product table. Until this runs, the row is not part
	''' of ProductSet.
	''' </summary>
	Private Sub AddRowProduct()
		ProductSet.Product.AddProductRow(rowProduct)
	End Sub

End Class
