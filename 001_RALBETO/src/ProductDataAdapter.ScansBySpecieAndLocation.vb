' Loads pages of Product rows, filtered either by species code or by product location, and joins
' them to their lookup tables for descriptions. Both methods follow the same path: take a
' read-only connection from dsDefault, build SQL text in scmdbuf from startRow and maxRows, get a
' command, bind the one filter parameter from the current rowProduct, fetch into ProductSelect5,
' reset RcdFound1 and call ScanLoadProduct. They share connProductSelect5, cmProductSelect5,
' scmdbuf, ProductSelect5 and RcdFound1 with the rest of the class, so each call overwrites what
' the previous scan stored there. The caller must load the filter value into rowProduct before
' calling either method.
Imports System.Data.SqlClient


Partial Public Class ProductDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter
    Implements IProductDataAdapter


    ''' <summary>
    ''' Selects products whose SpecieCode equals the SpecieCode of the current rowProduct, paged in
    ''' ProductID order. It skips startRow rows and returns at most maxRows; a negative maxRows
    ''' returns every match and ignores startRow.
    ''' </summary>
    Private Sub ScanBySpecieCode(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' The connection is kept in a shared field and used at the GetCommand step below; only
        ' SELECT text is ever run through it here.
        connProductSelect5 = dsDefault.GetReadOnlyConnection

        ' A non-negative maxRows selects a paged query; a maxRows of zero passes through as TOP 0,
        ' which returns no rows.
        If maxRows >= 0 Then

            ' With nothing to skip, a single TOP query is enough; ORDER BY ProductID makes the
            ' first page the lowest product IDs.
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString

                ' The INNER JOINs on ProductType and ProductPackaging drop products with no
                ' matching row in those tables, while the LEFT JOINs keep the product and return
                ' NULL for a missing description. NOLOCK reads without taking shared locks, so
                ' rows that other transactions are changing can be read uncommitted.
                scmdbuf = scmdbuf & "  T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID]" & _
                    " = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[SpecieCode] = @SpecieCode ORDER BY T1.[ProductID]"
                scmdbuf = "" & scmdbuf & ""
            Else
                ' Rows are skipped with nested TOP subqueries: the innermost takes the first
                ' startRow IDs, the middle one takes the next maxRows IDs not among them, and the
                ' outer query fetches all columns for those IDs. For example, startRow = 20 and
                ' maxRows = 10 skips the product IDs ranked 1 to 20 and returns ranks 21 to 30.
                scmdbuf = ""
                scmdbuf = scmdbuf & "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)" & _
                    " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[ProductID] IN ( SELECT TOP "
                ' Both subqueries repeat the outer joins and the SpecieCode filter, so they rank
                ' exactly the same row set as the single-page query; leaving the inner joins out
                ' of them would shift page boundaries. ORDER BY is allowed inside each subquery
                ' because it goes with TOP, and it decides which IDs TOP picks. The @SpecieCode
                ' placeholder appears twice but is bound by one named parameter.
                scmdbuf = scmdbuf & maxRows.ToString & " T1.[ProductID]  FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON " & _
                    "T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[SpecieCode] = @SpecieCode AND T1.[ProductID] NOT IN ( SELECT TOP " & startRow.ToString & " T1.[ProductID]  FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] =" & _
                    " T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[SpecieCode] = @SpecieCode ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]"
            End If
        Else
            ' A negative maxRows means no limit: every matching row is returned in ProductID
            ' order, and startRow is not used.
            scmdbuf = ""
            scmdbuf = scmdbuf & "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)" & _
                " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[SpecieCode] = @SpecieCode ORDER BY T1.[ProductID] "
            scmdbuf = "" & scmdbuf & ""
        End If

        ' GetCommand receives the finished SQL text, and its result replaces whatever
        ' cmProductSelect5 held from an earlier scan.
        cmProductSelect5 = connProductSelect5.GetCommand(scmdbuf, False)
        ' The parameter is added only when the returned command has none, so a command that
        ' already carries one does not get a duplicate. SetParameter below addresses it by index
        ' 0, which relies on it being the first parameter.
        If cmProductSelect5.IDbCommand.Parameters.Count = 0 Then
            ' SpecieCode is bound as SmallInt, while the location scan binds its filter as Int.
            cmProductSelect5.IDbCommand.Parameters.Add(New SqlParameter("@SpecieCode", SqlDbType.SmallInt))
        End If

        ' The filter value comes from the SpecieCode field of the current rowProduct, not from an
        ' argument, so the caller must set that row first.
        cmProductSelect5.SetParameter(0, rowProduct("SpecieCode"))
        ' FetchData runs the query, and its result is held in ProductSelect5 for the load step.
        ProductSelect5 = cmProductSelect5.FetchData()
        ' RcdFound1 is set to 0 here, so ScanLoadProduct starts from 0 rather than from whatever
        ' an earlier call left.
        RcdFound1 = 0

        ' ScanLoadProduct is called last, once ProductSelect5 and RcdFound1 hold this scan's
        ' values.
        ScanLoadProduct()
    End Sub

    ''' <summary>
    ''' Uses the same paging scheme as ScanBySpecieCode, filtered on the ProductLocationID of the
    ''' current rowProduct; only the WHERE clauses and the parameter type differ.
    ''' </summary>
    Private Sub ScanByProductLocationID(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' A fresh read-only connection reference is taken on every call and replaces the one left
        ' by the species scan.
        connProductSelect5 = dsDefault.GetReadOnlyConnection

        ' Same threshold as above: a maxRows of 0 or more gives paging, and a value below 0
        ' returns every product at the location.
        If maxRows >= 0 Then

            ' A startRow of 0 gives a plain TOP query; for example, maxRows = 25 returns the 25
            ' lowest ProductIDs at this location.
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString

                ' A product with a NULL ProductLocationID never equals the parameter, so it
                ' appears in no page of this scan, even though the LEFT JOIN to ProductLocation
                ' would keep it.
                scmdbuf = scmdbuf & "  T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID]" & _
                    " = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[ProductLocationID] = @ProductLocationID ORDER BY T1.[ProductID]"
                scmdbuf = "" & scmdbuf & ""
            Else
                scmdbuf = ""
                ' As in the species scan, the outer query matches on ProductID only; the location
                ' filter sits in the subqueries that choose the IDs.
                scmdbuf = scmdbuf & "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)" & _
                    " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[ProductID] IN ( SELECT TOP "
                ' The NOT IN list uses the same location filter, so startRow counts only products
                ' at this location. For example, startRow = 50 and maxRows = 25 returns ranks 51
                ' to 75.
                scmdbuf = scmdbuf & maxRows.ToString & " T1.[ProductID]  FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON " & _
                    "T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[ProductLocationID] = @ProductLocationID AND T1.[ProductID] NOT IN ( SELECT TOP " & startRow.ToString & " T1.[ProductID]  FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] =" & _
                    " T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[ProductLocationID] = @ProductLocationID ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]"
            End If
        Else
            ' The unlimited case uses no TOP and no subqueries, only the location filter and the
            ' ProductID ordering.
            scmdbuf = ""
            scmdbuf = scmdbuf & "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)" & _
                " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[ProductLocationID] = @ProductLocationID ORDER BY T1.[ProductID] "
            scmdbuf = "" & scmdbuf & ""
        End If

        ' The command is built from the location SQL on each call, so a page size or offset change
        ' takes effect immediately.
        cmProductSelect5 = connProductSelect5.GetCommand(scmdbuf, False)
        ' This is the same guard as in the species scan; index 0 in SetParameter below depends on
        ' it.
        If cmProductSelect5.IDbCommand.Parameters.Count = 0 Then
            ' ProductLocationID is bound as Int, and it is the only parameter this command gets
            ' here.
            cmProductSelect5.IDbCommand.Parameters.Add(New SqlParameter("@ProductLocationID", SqlDbType.Int))
        End If

        ' The value is read from rowProduct at call time, so changing the location on that row
        ' before the call changes which products are scanned.
        cmProductSelect5.SetParameter(0, rowProduct("ProductLocationID"))
        ' The fetched rows replace any earlier result in ProductSelect5.
        ProductSelect5 = cmProductSelect5.FetchData()
        ' This resets the counter before loading, the same as in the species scan.
        RcdFound1 = 0

        ' The load step runs last here too, after the result and counter are in place.
        ScanLoadProduct()
    End Sub

End Class
