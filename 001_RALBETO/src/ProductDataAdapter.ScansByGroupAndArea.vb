' Builds and runs a SELECT over the Product table joined to eight lookup tables, filtered by the
' product group or product area value held in rowProduct, then hands the fetched rows to
' ScanLoadProduct. Each scan method picks one of three query shapes from its arguments: a negative
' maxRows returns every matching row, startRow 0 takes the first maxRows rows with TOP, and any
' other startRow pages with nested IN / NOT IN TOP subqueries ordered by ProductID. The text is
' assembled in the shared field scmdbuf, run through cmProductSelect5 on connProductSelect5, and
' the result is stored in ProductSelect5 before RcdFound1 is reset and ScanLoadProduct is called,
' so rowProduct must hold the filter value before either method runs.
Partial Public Class ProductDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter
	Implements IProductDataAdapter

    ''' <summary>
    ''' Loads one page of products whose ProductGroupID equals rowProduct("ProductGroupID"), where
    ''' startRow is the number of rows to skip and maxRows the page size, both counted in ProductID
    ''' order.
    ''' </summary>
    Private Sub ScanByProductGroupID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' A read-only connection is fetched on every call and kept in connProductSelect5, which
        ' the command created below depends on.
        Me.connProductSelect5 = dsDefault.GetReadOnlyConnection()
        ' A negative maxRows selects the unbounded branch at the bottom; maxRows 0 still takes
        ' this branch and yields "SELECT TOP 0", which returns no rows.
        If maxRows >= 0 Then
            ' With nothing to skip a plain TOP is enough, so the nested paging subqueries are
            ' built only when startRow is non-zero.
            If startRow = 0 Then
                ' The page size is spliced into the SQL text as digits, e.g. maxRows 25 gives
                ' "SELECT TOP 25", because TOP here takes a literal rather than a parameter.
                scmdbuf = "SELECT TOP " + maxRows.ToString
                ' Every branch of both methods repeats this exact column list in the same order,
                ' so a column added or moved must be changed in all six query strings to keep the
                ' result shape identical whichever branch runs.
                scmdbuf = scmdbuf & "  " & "T1.[ProductID], " & "T1.[ProductTax], " & "T1.[ProductInactive], " & _
                   "T1.[ProductWeightBased], " & _
                   "T1.[ProductWeight], " & _
                   "T1.[PriceLvl1], " & _
                   "T1.[PriceLvl2], " & _
                   "T1.[PriceLvl3], " & _
                   "T1.[PriceLvl4], " & _
                   "T1.[PriceLvl5], " & _
                   "T1.[PriceLvl6], " & _
                   "T1.[PriceLvl7], " & _
                   "T1.[PriceLvl8], " & _
                   "T1.[PriceLvl9], " & _
                   "T1.[PriceLvl10], " & _
                   "T1.[PriceLvl11], " & _
                   "T1.[PriceLvl12], " & _
                   "T1.[PriceLvl13], " & _
                   "T1.[PriceLvl14], " & _
                   "T1.[PriceLvl15], " & _
                   "T1.[PriceLvl16], " & _
                   "T1.[PriceLvl17], " & _
                   "T1.[PriceLvl18], " & _
                   "T1.[PriceLvl19], " & _
                   "T1.[PriceLvl20], " & _
                   "T1.[PriceLvl21], " & _
                   "T1.[PriceLvl22], " & _
                   "T1.[PriceLvl23], " & _
                   "T1.[PriceLvl24], " & _
                   "T1.[PriceLvl25], " & _
                   "T1.[PriceLvl26], " & _
                   "T1.[PriceLvl27], " & _
                   "T1.[PriceLvl28], " & _
                   "T1.[PriceLvl29], " & _
                   "T1.[PriceLvl30], " & _
                   "T1.[ProductPLUCode], " & "T1.[ProductEANBarcode], " & "T1.[ProductAccountingCode], " & "T1.[ProductCustomerCode], " & "T1.[ProductDescription], " & "T1.[ProductBrandName], " & "T2.[CompanyTypeDesc], " & _
                   "T1.[ProductTypeOrder], " & _
                   "T3.[ProductType], " & _
                   "T4.[ProductPackaging], " & _
                   "T5.[ProductLocationDescription], " & _
                   "T6.[ProductAreaDescription], " & _
                   "T7.[ProductGroupDescription], " & _
                   "T8.[SpecieDescription], " & _
                   "T9.[UnitOfMeasureDescription], " & _
                   "T1.[ProductCost], " & "T1.[ProductPrice], " & "T1.[ProductOrderWarn], " & "T1.[ProductCustomText1], " & "T1.[ProductCustomText2], " & "T1.[ProductCustomText3], " & "T1.[ProductCustomText4], " & "T1.[ProductCustomText5], " & "T1.[ProductReplacementCode1], " & "T1.[ProductReplacementCode2], " & "T1.[ProductCurrentQTY], " & "T1.[ProductCurrentWeight], " & "T1.[ProductTypeID], " & "T1.[ProductPackagingID], " & "T1.[CompanyTypeID], " & "T1.[CyhperType], " & "T1.[ProductLocationID], " & "T1.[ProductAreaID], " & "T1.[SpecieCode], " & "T1.[ProductGroupID], " & "T1.[UnitOfMeasureID] " & "FROM ((((((((" & "[Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & "WHERE T1.[ProductGroupID] = @ProductGroupID ORDER BY T1.[ProductID]"
                scmdbuf = scmdbuf
            Else
                ' scmdbuf is a class field that still holds the text of the previous query, so it
                ' is cleared before the paged query is appended piece by piece.
                scmdbuf = ""

                ' The outer query has no group filter of its own; it returns full rows only for
                ' the ProductIDs chosen by the subquery that follows, and those IDs are already
                ' limited to the group.
                scmdbuf = scmdbuf & "SELECT " & "T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], " & "T1.[ProductPLUCode], " & "T1.[ProductEANBarcode], " & "T1.[ProductAccountingCode], " & "T1.[ProductCustomerCode], " & "T1.[ProductDescription], " & "T1.[ProductBrandName], " & "T2.[CompanyTypeDesc], " & "T1.[ProductTypeOrder], " & "T3.[ProductType], " & "T4.[ProductPackaging], " & "T5.[ProductLocationDescription], " & "T6.[ProductAreaDescription], " & "T7.[ProductGroupDescription], " & "T8.[SpecieDescription], " & "T9.[UnitOfMeasureDescription], " & "T1.[ProductCost], " & "T1.[ProductPrice], " & "T1.[ProductOrderWarn], " & "T1.[ProductCustomText1], " & "T1.[ProductCustomText2], " & "T1.[ProductCustomText3], " & "T1.[ProductCustomText4], " & "T1.[ProductCustomText5], " & "T1.[ProductReplacementCode1], " & "T1.[ProductReplacementCode2], " & "T1.[ProductCurrentQTY], " & "T1.[ProductCurrentWeight], " & "T1.[ProductTypeID], " & "T1.[ProductPackagingID], " & "T1.[CompanyTypeID], " & "T1.[CyhperType], " & "T1.[ProductLocationID], " & "T1.[ProductAreaID], " & "T1.[SpecieCode], " & "T1.[ProductGroupID], " & "T1.[UnitOfMeasureID] " & "FROM ((((((((" & "[Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)"
                ' INNER JOINs to ProductType and ProductPackaging drop products lacking a matching
                ' row there, while the LEFT JOINs keep products with missing lookups and return
                ' NULL descriptions; the subqueries repeat the same joins so they count the same
                ' set of rows.
                scmdbuf = scmdbuf & " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & "WHERE " & "T1.[ProductID] IN ( " & _
                          "SELECT TOP "

                ' The middle subquery takes the first maxRows group IDs that are not among the
                ' skipped IDs; for example startRow 40 and maxRows 20 skips IDs in positions 1 to
                ' 40 and keeps positions 41 to 60.
                scmdbuf = scmdbuf + maxRows.ToString + " " + "T1.[ProductID]" & _
                          " " & _
                          " FROM ((((((((" & "[Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                          "WHERE T1.[ProductGroupID] = @ProductGroupID AND T1.[ProductID] NOT IN ( " & _
                          "SELECT TOP "

                ' The innermost subquery lists the first startRow group IDs to exclude; all three
                ' levels sort by ProductID, which is what makes "skip" and "take" refer to the
                ' same ordering, and the three closing ORDER BY clauses end the inner, middle and
                ' outer queries in turn.
                scmdbuf = scmdbuf + startRow.ToString + " " + "T1.[ProductID]" & _
                          " " & _
                          " FROM ((((((((" & "[Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                          "WHERE T1.[ProductGroupID] = @ProductGroupID ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]"

            End If

        Else
            ' Unbounded branch: the buffer is reset and a query without TOP is built, returning
            ' every product in the group whatever startRow holds.
            scmdbuf = ""

            scmdbuf = scmdbuf & "SELECT " & "T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], " & "T1.[ProductPLUCode], " & "T1.[ProductEANBarcode], " & "T1.[ProductAccountingCode], " & "T1.[ProductCustomerCode], " & "T1.[ProductDescription], " & "T1.[ProductBrandName], " & "T2.[CompanyTypeDesc], " & "T1.[ProductTypeOrder], " & "T3.[ProductType], " & "T4.[ProductPackaging], " & "T5.[ProductLocationDescription], " & "T6.[ProductAreaDescription], " & "T7.[ProductGroupDescription], " & "T8.[SpecieDescription], " & "T9.[UnitOfMeasureDescription], " & "T1.[ProductCost], " & "T1.[ProductPrice], " & "T1.[ProductOrderWarn], " & "T1.[ProductCustomText1], " & "T1.[ProductCustomText2], " & "T1.[ProductCustomText3], " & "T1.[ProductCustomText4], " & "T1.[ProductCustomText5], " & "T1.[ProductReplacementCode1], " & "T1.[ProductReplacementCode2], " & "T1.[ProductCurrentQTY], " & "T1.[ProductCurrentWeight], " & "T1.[ProductTypeID], " & "T1.[ProductPackagingID], " & "T1.[CompanyTypeID], " & "T1.[CyhperType], " & "T1.[ProductLocationID], " & "T1.[ProductAreaID], " & "T1.[SpecieCode], " & "T1.[ProductGroupID], " & "T1.[UnitOfMeasureID] " & "FROM ((((((((" & "[Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)"
            ' The NOLOCK hints read without taking shared locks, so uncommitted changes can
            ' appear, and rows inserted or deleted between two paged calls can shift which
            ' ProductIDs fall on a given page.
            scmdbuf = scmdbuf & " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & "WHERE T1.[ProductGroupID] = @ProductGroupID ORDER BY T1.[ProductID] "
            scmdbuf = scmdbuf

        End If
        ' The command is rebuilt from the freshly assembled text on every call, so the SQL
        ' executed always matches the branch chosen above.
        Me.cmProductSelect5 = Me.connProductSelect5.GetCommand(scmdbuf, False)

        ' @ProductGroupID is added only when the command has no parameters yet, so a command that
        ' already carries one does not get a duplicate; the paged query names @ProductGroupID
        ' twice but both uses bind to this single parameter.
        If Me.cmProductSelect5.IDbCommand.Parameters.Count = 0 Then
            Me.cmProductSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductGroupID", System.Data.SqlDbType.Int))
        End If
        ' Index 0 is the only parameter; its value comes from the current rowProduct, so the
        ' caller must have set ProductGroupID there before scanning.
        Me.cmProductSelect5.SetParameter(0, rowProduct("ProductGroupID"))
        ' The fetched rows are kept in ProductSelect5, which ScanLoadProduct reads in place of any
        ' rows left from an earlier scan.
        Me.ProductSelect5 = Me.cmProductSelect5.FetchData()
        ' RcdFound1 is zeroed before loading so the record-found flag left by an earlier read does
        ' not carry into this scan.
        RcdFound1 = 0
        ' Loading the first fetched row happens immediately, so after this method returns the
        ' adapter is already positioned on the result.
        Me.ScanLoadProduct()
    End Sub

    ''' <summary>
    ''' Same three-way paging as the group scan, but filtered by ProductAreaID taken from
    ''' rowProduct("ProductAreaID"); startRow rows are skipped and at most maxRows returned in
    ''' ProductID order.
    ''' </summary>
    Private Sub ScanByProductAreaID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' The read-only connection is fetched again here rather than shared with the group scan,
        ' so either scan can run first.
        Me.connProductSelect5 = dsDefault.GetReadOnlyConnection()
        ' A negative maxRows falls through to the unbounded query, and maxRows 0 produces TOP 0
        ' and an empty result.
        If maxRows >= 0 Then
            ' startRow 0 needs no exclusion list, so only the single TOP query is built.
            If startRow = 0 Then
                ' The page size is written into the text, e.g. maxRows 10 gives "SELECT TOP 10".
                scmdbuf = "SELECT TOP " + maxRows.ToString
                ' The string breaks in the middle of the T5 ON clause and the next statement
                ' supplies " = T1.[ProductLocationID]", so the two pieces join into the same SQL
                ' the group scan builds on one line.
                scmdbuf = scmdbuf & "  " & "T1.[ProductID], " & "T1.[ProductTax], " & "T1.[ProductInactive], " & _
                   "T1.[ProductWeightBased], " & _
                   "T1.[ProductWeight], " & _
                   "T1.[PriceLvl1], " & _
                   "T1.[PriceLvl2], " & _
                   "T1.[PriceLvl3], " & _
                   "T1.[PriceLvl4], " & _
                   "T1.[PriceLvl5], " & _
                   "T1.[PriceLvl6], " & _
                   "T1.[PriceLvl7], " & _
                   "T1.[PriceLvl8], " & _
                   "T1.[PriceLvl9], " & _
                   "T1.[PriceLvl10], " & _
                   "T1.[PriceLvl11], " & _
                   "T1.[PriceLvl12], " & _
                   "T1.[PriceLvl13], " & _
                   "T1.[PriceLvl14], " & _
                   "T1.[PriceLvl15], " & _
                   "T1.[PriceLvl16], " & _
                   "T1.[PriceLvl17], " & _
                   "T1.[PriceLvl18], " & _
                   "T1.[PriceLvl19], " & _
                   "T1.[PriceLvl20], " & _
                   "T1.[PriceLvl21], " & _
                   "T1.[PriceLvl22], " & _
                   "T1.[PriceLvl23], " & _
                   "T1.[PriceLvl24], " & _
                   "T1.[PriceLvl25], " & _
                   "T1.[PriceLvl26], " & _
                   "T1.[PriceLvl27], " & _
                   "T1.[PriceLvl28], " & _
                   "T1.[PriceLvl29], " & _
                   "T1.[PriceLvl30], " & _
                   "T1.[ProductPLUCode], " & "T1.[ProductEANBarcode], " & "T1.[ProductAccountingCode], " & "T1.[ProductCustomerCode], " & "T1.[ProductDescription], " & "T1.[ProductBrandName], " & "T2.[CompanyTypeDesc], " & _
                   "T1.[ProductTypeOrder], " & _
                   "T3.[ProductType], " & _
                   "T4.[ProductPackaging], " & _
                   "T5.[ProductLocationDescription], " & _
                   "T6.[ProductAreaDescription], " & _
                   "T7.[ProductGroupDescription], " & _
                   "T8.[SpecieDescription], " & _
                   "T9.[UnitOfMeasureDescription], " & _
                   "T1.[ProductCost], " & "T1.[ProductPrice], " & "T1.[ProductOrderWarn], " & "T1.[ProductCustomText1], " & "T1.[ProductCustomText2], " & "T1.[ProductCustomText3], " & "T1.[ProductCustomText4], " & "T1.[ProductCustomText5], " & "T1.[ProductReplacementCode1], " & "T1.[ProductReplacementCode2], " & "T1.[ProductCurrentQTY], " & "T1.[ProductCurrentWeight], " & "T1.[ProductTypeID], " & "T1.[ProductPackagingID], " & "T1.[CompanyTypeID], " & "T1.[CyhperType], " & "T1.[ProductLocationID], " & "T1.[ProductAreaID], " & "T1.[SpecieCode], " & "T1.[ProductGroupID], " & "T1.[UnitOfMeasureID] " & "FROM ((((((((" & "[Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID]"
                ' Only the WHERE clause differs from the group scan: rows are matched on
                ' ProductAreaID through the @ProductAreaID parameter.
                scmdbuf = scmdbuf & " = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & "WHERE T1.[ProductAreaID] = @ProductAreaID ORDER BY T1.[ProductID]"
                scmdbuf = scmdbuf
            Else
                ' scmdbuf is cleared first because it still holds the previous query text.
                scmdbuf = ""

                ' The outer select fetches full rows for the IDs the subquery picks, with no area
                ' filter of its own since those IDs already satisfy it.
                scmdbuf = scmdbuf & "SELECT " & "T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], " & "T1.[ProductPLUCode], " & "T1.[ProductEANBarcode], " & "T1.[ProductAccountingCode], " & "T1.[ProductCustomerCode], " & "T1.[ProductDescription], " & "T1.[ProductBrandName], " & "T2.[CompanyTypeDesc], " & "T1.[ProductTypeOrder], " & "T3.[ProductType], " & "T4.[ProductPackaging], " & "T5.[ProductLocationDescription], " & "T6.[ProductAreaDescription], " & "T7.[ProductGroupDescription], " & "T8.[SpecieDescription], " & "T9.[UnitOfMeasureDescription], " & "T1.[ProductCost], " & "T1.[ProductPrice], " & "T1.[ProductOrderWarn], " & "T1.[ProductCustomText1], " & "T1.[ProductCustomText2], " & "T1.[ProductCustomText3], " & "T1.[ProductCustomText4], " & "T1.[ProductCustomText5], " & "T1.[ProductReplacementCode1], " & "T1.[ProductReplacementCode2], " & "T1.[ProductCurrentQTY], " & "T1.[ProductCurrentWeight], " & "T1.[ProductTypeID], " & "T1.[ProductPackagingID], " & "T1.[CompanyTypeID], " & "T1.[CyhperType], " & "T1.[ProductLocationID], " & "T1.[ProductAreaID], " & "T1.[SpecieCode], " & "T1.[ProductGroupID], " & "T1.[UnitOfMeasureID] " & "FROM ((((((((" & "[Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)"
                ' Rows are restricted through "ProductID IN (...)" rather than a row-number
                ' window, so the page is defined purely by which IDs the two TOP subqueries
                ' select.
                scmdbuf = scmdbuf & " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & "WHERE " & "T1.[ProductID] IN ( " & _
                          "SELECT TOP "

                ' The middle subquery keeps the first maxRows area IDs not in the skip list; with
                ' startRow 10 and maxRows 10 it returns the IDs in positions 11 to 20.
                scmdbuf = scmdbuf + maxRows.ToString + " " + "T1.[ProductID]" & _
                          " " & _
                          " FROM ((((((((" & "[Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                          "WHERE T1.[ProductAreaID] = @ProductAreaID AND T1.[ProductID] NOT IN ( " & _
                          "SELECT TOP "

                ' The innermost subquery lists the first startRow area IDs to exclude, sorted by
                ' ProductID like the levels around it so the skip and the take use one ordering.
                scmdbuf = scmdbuf + startRow.ToString + " " + "T1.[ProductID]" & _
                          " " & _
                          " FROM ((((((((" & "[Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & _
                          "WHERE T1.[ProductAreaID] = @ProductAreaID ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]"

            End If

        Else
            ' Unbounded branch for a negative maxRows: every product in the area is returned and
            ' startRow has no effect.
            scmdbuf = ""

            scmdbuf = scmdbuf & "SELECT " & "T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], " & "T1.[ProductPLUCode], " & "T1.[ProductEANBarcode], " & "T1.[ProductAccountingCode], " & "T1.[ProductCustomerCode], " & "T1.[ProductDescription], " & "T1.[ProductBrandName], " & "T2.[CompanyTypeDesc], " & "T1.[ProductTypeOrder], " & "T3.[ProductType], " & "T4.[ProductPackaging], " & "T5.[ProductLocationDescription], " & "T6.[ProductAreaDescription], " & "T7.[ProductGroupDescription], " & "T8.[SpecieDescription], " & "T9.[UnitOfMeasureDescription], " & "T1.[ProductCost], " & "T1.[ProductPrice], " & "T1.[ProductOrderWarn], " & "T1.[ProductCustomText1], " & "T1.[ProductCustomText2], " & "T1.[ProductCustomText3], " & "T1.[ProductCustomText4], " & "T1.[ProductCustomText5], " & "T1.[ProductReplacementCode1], " & "T1.[ProductReplacementCode2], " & "T1.[ProductCurrentQTY], " & "T1.[ProductCurrentWeight], " & "T1.[ProductTypeID], " & "T1.[ProductPackagingID], " & "T1.[CompanyTypeID], " & "T1.[CyhperType], " & "T1.[ProductLocationID], " & "T1.[ProductAreaID], " & "T1.[SpecieCode], " & "T1.[ProductGroupID], " & "T1.[UnitOfMeasureID] " & "FROM ((((((((" & "[Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)"
            ' The trailing ORDER BY keeps the full result in ProductID order, the same order the
            ' paged branches use.
            scmdbuf = scmdbuf & " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) " & "WHERE T1.[ProductAreaID] = @ProductAreaID ORDER BY T1.[ProductID] "
            scmdbuf = scmdbuf

        End If
        ' The command is created from the current scmdbuf, so it must follow the branch that
        ' finished building the text.
        Me.cmProductSelect5 = Me.connProductSelect5.GetCommand(scmdbuf, False)

        ' The area parameter is added only to a command with no parameters, so repeated calls
        ' never stack a second @ProductAreaID; it serves every place the paged query names it.
        If Me.cmProductSelect5.IDbCommand.Parameters.Count = 0 Then
            Me.cmProductSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductAreaID", System.Data.SqlDbType.Int))
        End If
        ' The filter value is read from rowProduct at call time, so it must be set there before
        ' this scan starts.
        Me.cmProductSelect5.SetParameter(0, rowProduct("ProductAreaID"))
        ' The result replaces whatever ProductSelect5 held before, so a later load reads only the
        ' rows of this area.
        Me.ProductSelect5 = Me.cmProductSelect5.FetchData()
        ' The found flag is reset so ScanLoadProduct starts from a clean state and does not see a
        ' stale result.
        RcdFound1 = 0
        ' ScanLoadProduct is called last, after ProductSelect5 and RcdFound1 are both set, since
        ' it works from that shared state.
        Me.ScanLoadProduct()
    End Sub

End Class
