' Runs two filtered product scans: one matches rowProduct's CyhperType and the other matches its
' CompanyTypeID. Each scan picks one of three SQL shapes from startRow and maxRows, takes a
' read-only connection from dsDefault and binds one filter value read from rowProduct. It then
' stores the open reader in ProductSelect5, clears RcdFound1 and calls ScanLoadProduct. Both
' methods use the same select list, join chain and paging technique and differ only in the filter
' column and parameter type, so a change to one query shape usually has to be repeated in the
' other five. The Imports block is compiled only when the CONFIG constant is not "Production".
#If CONFIG <> "Production" Then
Imports Microsoft.VisualBasic
Imports System
Imports System.Linq
Imports System.Data
Imports System.Data.SqlTypes
Imports Deklarit.Data
Imports Deklarit.Utilities
#End If

Partial Public Class ProductDataAdapter
	Inherits System.MarshalByRefObject
	Implements IDataAdapter, IProductDataAdapter

	' rowProduct, RcdFound1, scmdbuf, dsDefault and the Select5 connection, command and reader that
	' both scans use are declared once, in ProductDataAdapter.vb and ProductDataAdapter.Loads.vb.
	''' <summary>
	''' Opens a reader over the products whose CyhperType equals rowProduct's CyhperType, ordered by
	''' ProductID, and hands it to ScanLoadProduct. A negative maxRows returns every match.
	''' Otherwise up to maxRows rows are returned after skipping the first startRow. startRow must
	''' not be negative when maxRows is zero or more, because it is written straight into a TOP
	''' clause.
	''' </summary>
	Private Sub ScanByCyhperType(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' The connection comes from dsDefault's read-only connection on each call and is stored in
        ' the shared field that the command below is built from.
        connProductSelect5 = dsDefault.GetReadOnlyConnection()
        ' Three query shapes are possible: maxRows >= 0 with startRow 0 uses a single TOP, maxRows
        ' >= 0 with a nonzero startRow uses nested ID subqueries to skip rows, and a negative
        ' maxRows drops TOP entirely. For example, maxRows = 0 with startRow = 0 produces TOP 0,
        ' which returns no rows rather than every row.
        If maxRows >= 0 Then
            If startRow = 0 Then
                ' When nothing is skipped, a plain TOP n over the filtered, ProductID-ordered set
                ' is enough; maxRows = 50 gives SELECT TOP 50 and so the 50 matching products with
                ' the lowest ProductID.
                scmdbuf = "SELECT TOP " + maxRows.ToString()
                ' The three shapes return the same columns in the same order, so whatever reads
                ' ProductSelect5 sees one layout whichever branch ran. ProductType and
                ' ProductPackaging are INNER JOINed, so a product with no matching row in either
                ' table never appears in the scan, while the other six lookups are LEFT JOINs that
                ' only give null descriptions when unmatched.
                scmdbuf += "  T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID]"
                ' Every table is read with NOLOCK, so the scan is not blocked by writers but can
                ' see rows from transactions that have not committed. Only the integer counts are
                ' spliced into the text; the filter value always goes through @CyhperType.
                scmdbuf += " = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[CyhperType] = @CyhperType ORDER BY T1.[ProductID]"
                scmdbuf = scmdbuf
            Else
                ' This is paging without OFFSET. The innermost subquery takes the first startRow
                ' matching ProductIDs, the middle one takes the next maxRows IDs not among them,
                ' and the outer query fetches full rows for those IDs. Traced with startRow = 20
                ' and maxRows = 10: the NOT IN set holds the 20 lowest matching IDs, TOP 10 of the
                ' remainder are the 21st to 30th, and the outer ORDER BY returns them in ProductID
                ' order.
                scmdbuf = ""
                scmdbuf += "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)"
                ' The outer query filters only by ProductID IN (...). The CyhperType filter lives
                ' in the subqueries, which repeat the full join chain so that the skipped and the
                ' taken IDs are counted over exactly the same rows as a non-paged scan would
                ' return.
                scmdbuf += " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[ProductID] IN ( SELECT TOP "
                ' Both subqueries carry TOP, which is what lets SQL Server accept their ORDER BY
                ' and what makes "first startRow" and "next maxRows" well defined; removing TOP
                ' would make the ORDER BY inside IN and NOT IN invalid. If startRow is at least
                ' the number of matches, the NOT IN set covers them all and the result is empty.
                ' All three @CyhperType references bind to the one parameter added below.
                scmdbuf = scmdbuf & maxRows.ToString() + " T1.[ProductID]  FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[CyhperType] = @CyhperType AND T1.[ProductID] NOT IN ( SELECT TOP " + startRow.ToString() + " T1.[ProductID]  FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[CyhperType] = @CyhperType ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]"
            End If
        Else
            ' A negative maxRows ignores startRow completely and returns every product with the
            ' matching CyhperType, ordered by ProductID.
            scmdbuf = ""
            scmdbuf += "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)"
            scmdbuf += " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[CyhperType] = @CyhperType ORDER BY T1.[ProductID] "
            scmdbuf = scmdbuf
        End If
        ' The command is built from whichever of the three texts scmdbuf now holds; its parameter
        ' list is checked next rather than assumed empty.
        cmProductSelect5 = connProductSelect5.GetCommand(scmdbuf, False)
        ' Adding the parameter only when the command has none stops a second copy being added if
        ' the returned command already carries one, and keeps it at index 0, the index
        ' SetParameter uses below.
        If cmProductSelect5.IDbCommand.Parameters.Count = 0 Then
            ' It is declared as VarChar of length 20. One parameter object serves every
            ' @CyhperType occurrence in the text, since SQL Server binds a named parameter
            ' wherever its name appears.
            cmProductSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
        End If
        ' The filter value is read from the CyhperType column of rowProduct, so that row must hold
        ' the wanted value before the scan is called.
        cmProductSelect5.SetParameter(0, rowProduct("CyhperType"))
        ' The open reader is kept in the shared ProductSelect5 field instead of being returned,
        ' and ScanLoadProduct picks it up from there.
        ProductSelect5 = cmProductSelect5.FetchData()
        ' RcdFound1 is reset here so that a value left by an earlier load on this adapter does not
        ' carry into this scan.
        RcdFound1 = 0
        ' ScanLoadProduct must run last, after both ProductSelect5 and RcdFound1 have been set by
        ' the lines above.
        ScanLoadProduct()
	End Sub

    ''' <summary>
    ''' Works like ScanByCyhperType but filters on rowProduct's CompanyTypeID. A negative maxRows
    ''' returns every match and maxRows &gt;= 0 with startRow 0 returns the first maxRows; otherwise
    ''' the first startRow matches are skipped before up to maxRows are taken, all in ProductID
    ''' order. startRow is written into a TOP clause only in the skipping case.
    ''' </summary>
    Private Sub ScanByCompanyTypeID(ByVal startRow As Integer, ByVal maxRows As Integer)
        connProductSelect5 = dsDefault.GetReadOnlyConnection()
        ' The branch choice is the same as in ScanByCyhperType, so the same startRow and maxRows
        ' give the same page position over a differently filtered set.
        If maxRows >= 0 Then
            If startRow = 0 Then
                ' With maxRows = 25 and startRow = 0, this produces SELECT TOP 25, the first 25
                ' products of the company type by ProductID.
                scmdbuf = "SELECT TOP " + maxRows.ToString()
                ' CompanyType is a LEFT JOIN, so filtering on T1.CompanyTypeID still returns
                ' products whose CompanyTypeID has no CompanyType row, and such rows carry a null
                ' CompanyTypeDesc.
                scmdbuf += "  T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID]"
                ' The filter value always goes through @CompanyTypeID; only maxRows and startRow
                ' are concatenated into the text.
                scmdbuf += " = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[CompanyTypeID] = @CompanyTypeID ORDER BY T1.[ProductID]"
                scmdbuf = scmdbuf
            Else
                ' This uses the same nested-ID paging as the CyhperType scan. With startRow = 100
                ' and maxRows = 25, the NOT IN subquery holds the 100 lowest matching ProductIDs,
                ' the IN subquery takes the next 25, and the outer query returns rows 101 to 125
                ' in ProductID order.
                scmdbuf = ""
                scmdbuf += "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)"
                ' The outer WHERE tests only ProductID membership, so the company-type filter and
                ' the join chain inside both subqueries must stay identical to the non-paged
                ' shapes, or pages would be cut from a different row set.
                scmdbuf += " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[ProductID] IN ( SELECT TOP "
                ' The ORDER BY in each subquery is valid only because that subquery has TOP, and
                ' it is what fixes which IDs fall into the skipped and taken groups. The three
                ' @CompanyTypeID references share the one bound parameter.
                scmdbuf = scmdbuf & maxRows.ToString() + " T1.[ProductID]  FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[CompanyTypeID] = @CompanyTypeID AND T1.[ProductID] NOT IN ( SELECT TOP " + startRow.ToString() + " T1.[ProductID]  FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[CompanyTypeID] = @CompanyTypeID ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]"
            End If
        Else
            ' A negative maxRows ignores startRow and returns every product of the company type,
            ' ordered by ProductID.
            scmdbuf = ""
            scmdbuf += "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)"
            scmdbuf += " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[CompanyTypeID] = @CompanyTypeID ORDER BY T1.[ProductID] "
            scmdbuf = scmdbuf
        End If
        cmProductSelect5 = connProductSelect5.GetCommand(scmdbuf, False)
        ' As in the other scan, the parameter is added only to a command with none, so it stays at
        ' index 0 and is never duplicated.
        If cmProductSelect5.IDbCommand.Parameters.Count = 0 Then
            ' The parameter is SmallInt, so the CompanyTypeID value bound below has to fall within
            ' the SmallInt range of -32,768 to 32,767.
            cmProductSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTypeID", SqlDbType.SmallInt))
        End If
        ' The value comes from rowProduct's CompanyTypeID column, which must be set before this
        ' scan is called.
        cmProductSelect5.SetParameter(0, rowProduct("CompanyTypeID"))
        ' As with the CyhperType scan, the reader goes into the shared ProductSelect5 field for
        ' ScanLoadProduct rather than being returned.
        ProductSelect5 = cmProductSelect5.FetchData()
        ' RcdFound1 is cleared before loading, exactly as in ScanByCyhperType, so both scans start
        ' ScanLoadProduct from the same state.
        RcdFound1 = 0
        ScanLoadProduct()
    End Sub

End Class
