' These two private scans load Product rows filtered by product type or by packaging ID. Each
' query joins eight lookup tables to add descriptive columns. Each routine builds one of three SQL
' texts from maxRows and startRow: an unlimited select, a first page using TOP, or a later page
' using nested TOP and NOT IN subqueries, all in ProductID order. Both routines share the class
' fields connProductSelect5, scmdbuf, cmProductSelect5, ProductSelect5 and RcdFound1, and they
' take the filter value from the current rowProduct, so that row must be set first. After
' fetching, each clears RcdFound1 and passes control to ScanLoadProduct with the result held in
' ProductSelect5.
Option Strict Off
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports Deklarit.Data


Partial Public Class ProductDataAdapter
    Inherits MarshalByRefObject
    Implements      System.Data.IDataAdapter      ,IProductDataAdapter

#Region "Extended Select Commands"
    ''' <summary>
    ''' Loads the products whose ProductTypeID matches rowProduct's. A negative maxRows means no
    ''' limit, and startRow is then ignored. A maxRows of zero or more with startRow = 0 returns the
    ''' first maxRows rows. Any other startRow skips the first startRow rows and returns the next
    ''' maxRows. Rows are always ordered by ProductID.
    ''' </summary>
    Private Sub ScanByProductTypeID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' The connection is stored in a field because the command built below is created from it,
        ' and that command's reader stays in use after this method returns.
        connProductSelect5 = dsDefault.GetReadOnlyConnection()
        '   Append the maximum number of rows to return to the SQL statement
        If (maxRows >= 0) Then
            '   and a WHERE clause catering for the start row
            If (startRow = 0) Then
                ' maxRows is written into the SQL text as a number, not passed as a parameter,
                ' because TOP here takes a literal. For example, maxRows = 25 gives "SELECT TOP
                ' 25", and maxRows = 0 gives TOP 0, which returns an empty result.
                scmdbuf = "SELECT TOP " & maxRows.ToString
                ' All three branches select the same columns in the same order, so the result has
                ' one shape whichever branch runs. A column change must be made in all three
                ' branches, and in the packaging scan too. ProductType and ProductPackaging use
                ' INNER JOIN, so a product without a matching row in either table is left out. The
                ' other lookups use LEFT JOIN, so a missing lookup only leaves its description
                ' column null.
                scmdbuf = scmdbuf + "  T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], " + _
                        "T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], " + _
                        "T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], " + _
                        "T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], " + _
                        "T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], " + _
                        "T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], " + _
                        "T1.[ProductBrandName], " + _
                        "T2.[CompanyTypeDesc], " + _
                        "T1.[ProductTypeOrder], " + _
                        "T3.[ProductType], " + _
                        "T4.[ProductPackaging], " + _
                        "T5.[ProductLocationDescription], " + _
                        "T6.[ProductAreaDescription], " + _
                        "T7.[ProductGroupDescription], " + _
                        "T8.[SpecieDescription], " + _
                        "T9.[UnitOfMeasureDescription], " + _
                        "T1.[ProductCost], " + _
                        "T1.[ProductPrice], " + _
                        "T1.[ProductOrderWarn], " + _
                        "T1.[ProductCustomText1], " + _
                        "T1.[ProductCustomText2], " + _
                        "T1.[ProductCustomText3], " + _
                        "T1.[ProductCustomText4], " + _
                        "T1.[ProductCustomText5], " + _
                        "T1.[ProductReplacementCode1], " + _
                        "T1.[ProductReplacementCode2], " + _
                        "T1.[ProductCurrentQTY], " + _
                        "T1.[ProductCurrentWeight], " + _
                        "T1.[ProductTypeID], " + _
                        "T1.[ProductPackagingID], " + _
                        "T1.[CompanyTypeID], " + _
                        "T1.[CyhperType], " + _
                        "T1.[ProductLocationID], " + _
                        "T1.[ProductAreaID], " + _
                        "T1.[SpecieCode], " + _
                        "T1.[ProductGroupID], " + _
                        "T1.[UnitOfMeasureID] FROM (((((((([Product] T1 " + _
                        "(NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) " + _
                        "INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) " + _
                        "INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) " + _
                        "LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID]"
                ' This line continues the ProductLocation ON condition, which was split across the
                ' two assignments. ORDER BY ProductID gives the fixed order that the paged branch
                ' also relies on, so pages line up with this first page.
                scmdbuf = scmdbuf + " = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) " + _
                        "LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) " + _
                        "LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) " + _
                        "LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID])" + _
                        " WHERE T1.[ProductTypeID] = @ProductTypeID" + _
                        " ORDER BY T1.[ProductID]"
                scmdbuf = scmdbuf
            Else
                ' scmdbuf is a shared field that still holds the previous query's text, so it is
                ' cleared before the new text is appended.
                scmdbuf = ""
                ' In this outer select, TOP does not set the page size. The ProductID IN subquery
                ' appended below decides which rows come back.
                scmdbuf = scmdbuf & "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], " + _
                        "T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], " + _
                        "T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], " + _
                        "T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], " + _
                        "T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], " + _
                        "T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], " + _
                        "T1.[ProductBrandName], " + _
                        "T2.[CompanyTypeDesc], " + _
                        "T1.[ProductTypeOrder], " + _
                        "T3.[ProductType], " + _
                        "T4.[ProductPackaging], " + _
                        "T5.[ProductLocationDescription], " + _
                        "T6.[ProductAreaDescription], " + _
                        "T7.[ProductGroupDescription], " + _
                        "T8.[SpecieDescription], " + _
                        "T9.[UnitOfMeasureDescription], " + _
                        "T1.[ProductCost], " + _
                        "T1.[ProductPrice], " + _
                        "T1.[ProductOrderWarn], " + _
                        "T1.[ProductCustomText1], " + _
                        "T1.[ProductCustomText2], " + _
                        "T1.[ProductCustomText3], " + _
                        "T1.[ProductCustomText4], " + _
                        "T1.[ProductCustomText5], " + _
                        "T1.[ProductReplacementCode1], " + _
                        "T1.[ProductReplacementCode2], " + _
                        "T1.[ProductCurrentQTY], " + _
                        "T1.[ProductCurrentWeight], " + _
                        "T1.[ProductTypeID], " + _
                        "T1.[ProductPackagingID], " + _
                        "T1.[CompanyTypeID], " + _
                        "T1.[CyhperType], " + _
                        "T1.[ProductLocationID], " + _
                        "T1.[ProductAreaID], " + _
                        "T1.[SpecieCode], " + _
                        "T1.[ProductGroupID], " + _
                        "T1.[UnitOfMeasureID] FROM (((((((([Product] T1 " + _
                        "(NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) " + _
                        "INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) " + _
                        "INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) " + _
                        "LEFT JOIN [ProductLocation] T5 (NOLOCK)"
                ' The outer WHERE filters only on ProductID membership. The ProductTypeID filter
                ' is applied inside the subqueries, which list only IDs of the requested type.
                scmdbuf = scmdbuf + " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) " + _
                        "LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) " + _
                        "LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) " + _
                        "LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID])" + _
                        " WHERE T1.[ProductID] IN ( SELECT TOP "
                ' Trace for startRow = 20 and maxRows = 10. The innermost query takes the first 20
                ' ProductIDs of the type. The middle query takes the first 10 IDs of the type that
                ' are not among those 20. The outer query returns the full rows for those 10 IDs,
                ' which are rows 21 to 30 in ProductID order. Page edges hold only as long as
                ' ProductID is unique. Each deeper page repeats the scan of every earlier row.
                scmdbuf = scmdbuf + maxRows.ToString + " T1.[ProductID] " + _
                        " FROM (((((((([Product] T1" + _
                        " (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID])" + _
                        " INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID])" + _
                        " INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID])" + _
                        " LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID])" + _
                        " LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID])" + _
                        " LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID])" + _
                        " LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode])" + _
                        " LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID])" + _
                        " WHERE T1.[ProductTypeID] = @ProductTypeID AND T1.[ProductID] NOT IN ( SELECT TOP " + startRow.ToString + " T1.[ProductID] " + _
                        " FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID])" + _
                        " INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID])" + _
                        " INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID])" + _
                        " LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID])" + _
                        " LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID])" + _
                        " LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID])" + _
                        " LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode])" + _
                        " LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID])" + _
                        " WHERE T1.[ProductTypeID] = @ProductTypeID ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID])" + _
                        " ORDER BY T1.[ProductID]"
            End If
        Else
            ' This branch runs for any negative maxRows, for example -1. It returns every matching
            ' row and never reads startRow.
            scmdbuf = ""
            ' The column list and joins match the paged branches, so callers get the same columns
            ' when no limit is applied.
            scmdbuf = scmdbuf & "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], " + _
                    "T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], " + _
                    "T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], " + _
                    "T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], " + _
                    "T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], " + _
                    "T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], " + _
                    "T1.[ProductBrandName], " + _
                    "T2.[CompanyTypeDesc], " + _
                    "T1.[ProductTypeOrder], " + _
                    "T3.[ProductType], " + _
                    "T4.[ProductPackaging], " + _
                    "T5.[ProductLocationDescription], " + _
                    "T6.[ProductAreaDescription], " + _
                    "T7.[ProductGroupDescription], " + _
                    "T8.[SpecieDescription], " + _
                    "T9.[UnitOfMeasureDescription], " + _
                    "T1.[ProductCost], " + _
                    "T1.[ProductPrice], " + _
                    "T1.[ProductOrderWarn], " + _
                    "T1.[ProductCustomText1], " + _
                    "T1.[ProductCustomText2], " + _
                    "T1.[ProductCustomText3], " + _
                    "T1.[ProductCustomText4], " + _
                    "T1.[ProductCustomText5], " + _
                    "T1.[ProductReplacementCode1], " + _
                    "T1.[ProductReplacementCode2], " + _
                    "T1.[ProductCurrentQTY], " + _
                    "T1.[ProductCurrentWeight], " + _
                    "T1.[ProductTypeID], " + _
                    "T1.[ProductPackagingID], " + _
                    "T1.[CompanyTypeID], " + _
                    "T1.[CyhperType], " + _
                    "T1.[ProductLocationID], " + _
                    "T1.[ProductAreaID], " + _
                    "T1.[SpecieCode], " + _
                    "T1.[ProductGroupID], " + _
                    "T1.[UnitOfMeasureID] FROM (((((((([Product] T1 " + _
                    "(NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) " + _
                    "INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) " + _
                    "INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) " + _
                    "LEFT JOIN [ProductLocation] T5 (NOLOCK)"
            ' There is no TOP and no subquery here. The only restriction is the type filter, and
            ' ProductID order still applies.
            scmdbuf = scmdbuf + " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) " + _
                    "LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) " + _
                    "LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) " + _
                    "LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID])" + _
                    " WHERE T1.[ProductTypeID] = @ProductTypeID ORDER BY T1.[ProductID] "
            scmdbuf = scmdbuf
        End If
        ' Start the select
        '   Start the select
        cmProductSelect5 = connProductSelect5.GetCommand(scmdbuf, False)

        ' The parameter is added only when the command has none, so a command that already carries
        ' one does not get a duplicate. A single parameter serves every occurrence of
        ' @ProductTypeID in the text, including the two in the paged query.
        If cmProductSelect5.IDbCommand.Parameters.Count = 0 Then
            ' The parameter is typed Int, so the value from rowProduct must convert to an integer.
            cmProductSelect5.IDbCommand.Parameters.Add(New SqlParameter("@ProductTypeID", SqlDbType.Int))
        End If

        ' Index 0 is the parameter added above. Its value comes from the current rowProduct's
        ' ProductTypeID, so the caller must load that row before scanning. This line indexes
        ' rowProduct directly, so a missing row stops the scan here.
        cmProductSelect5.SetParameter(0, rowProduct("ProductTypeID"))

        ' FetchData runs the query, and the result is kept in the ProductSelect5 field for
        ' ScanLoadProduct rather than returned.
        ProductSelect5 = cmProductSelect5.FetchData

        ' Clear the RcdFound indicator
        RcdFound1 = 0
        ' Steps run in this order: fetch, then clear RcdFound1, then load. ScanLoadProduct
        ' therefore starts with no record marked as found and works on the result just fetched.
        ScanLoadProduct()
    End Sub

    ' retrieve list of Products by ProductPackagingID
    '   Available parameters : startRow, maxRows
    Private Sub ScanByProductPackagingID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' This routine mirrors ScanByProductTypeID step for step. The only difference is that
        ' every filter uses ProductPackagingID. It reuses the same fields, so it replaces whatever
        ' connection, command and result the type scan left behind.
        connProductSelect5 = dsDefault.GetReadOnlyConnection()
        '   Append the maximum number of rows to return to the SQL statement
        If (maxRows >= 0) Then
            '   and a WHERE clause catering for the start row
            If (startRow = 0) Then
                ' maxRows goes into the text as a literal, so maxRows = 50 gives "SELECT TOP 50"
                ' followed by the column list. Since the value is an Integer, only digits and a
                ' sign can appear.
                scmdbuf = "SELECT TOP " & maxRows.ToString
                ' This list is the same column list, in the same order, as the type scan. The
                ' INNER JOINs to ProductType and ProductPackaging drop products that have no row
                ' in either table, even when the packaging filter itself matches.
                scmdbuf = scmdbuf + "  T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], " + _
                        "T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], " + _
                        "T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], " + _
                        "T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], " + _
                        "T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], " + _
                        "T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], " + _
                        "T1.[ProductBrandName], " + _
                        "T2.[CompanyTypeDesc], " + _
                        "T1.[ProductTypeOrder], " + _
                        "T3.[ProductType], " + _
                        "T4.[ProductPackaging], " + _
                        "T5.[ProductLocationDescription], " + _
                        "T6.[ProductAreaDescription], " + _
                        "T7.[ProductGroupDescription], " + _
                        "T8.[SpecieDescription], " + _
                        "T9.[UnitOfMeasureDescription], " + _
                        "T1.[ProductCost], " + _
                        "T1.[ProductPrice], " + _
                        "T1.[ProductOrderWarn], " + _
                        "T1.[ProductCustomText1], " + _
                        "T1.[ProductCustomText2], " + _
                        "T1.[ProductCustomText3], " + _
                        "T1.[ProductCustomText4], " + _
                        "T1.[ProductCustomText5], " + _
                        "T1.[ProductReplacementCode1], " + _
                        "T1.[ProductReplacementCode2], " + _
                        "T1.[ProductCurrentQTY], " + _
                        "T1.[ProductCurrentWeight], " + _
                        "T1.[ProductTypeID], " + _
                        "T1.[ProductPackagingID], " + _
                        "T1.[CompanyTypeID], " + _
                        "T1.[CyhperType], " + _
                        "T1.[ProductLocationID], " + _
                        "T1.[ProductAreaID], " + _
                        "T1.[SpecieCode], " + _
                        "T1.[ProductGroupID], " + _
                        "T1.[UnitOfMeasureID] FROM (((((((([Product] T1 " + _
                        "(NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) " + _
                        "INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) " + _
                        "INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) " + _
                        "LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID]"
                ' The filter moves to ProductPackagingID. The ProductID ordering matches the paged
                ' branch, so the first page and later pages follow one sequence.
                scmdbuf = scmdbuf + " = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) " + _
                        "LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) " + _
                        "LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) " + _
                        "LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID])" + _
                        " WHERE T1.[ProductPackagingID] = @ProductPackagingID" + _
                        " ORDER BY T1.[ProductID]"
                scmdbuf = scmdbuf
            Else
                ' The buffer is cleared because the field may still hold the last query text from
                ' either scan.
                scmdbuf = ""
                ' As in the type scan, this outer select has no TOP. Paging comes entirely from
                ' the IN subquery that follows.
                scmdbuf = scmdbuf & "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], " + _
                        "T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], " + _
                        "T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], " + _
                        "T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], " + _
                        "T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], " + _
                        "T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], " + _
                        "T1.[ProductBrandName], " + _
                        "T2.[CompanyTypeDesc], " + _
                        "T1.[ProductTypeOrder], " + _
                        "T3.[ProductType], " + _
                        "T4.[ProductPackaging], " + _
                        "T5.[ProductLocationDescription], " + _
                        "T6.[ProductAreaDescription], " + _
                        "T7.[ProductGroupDescription], " + _
                        "T8.[SpecieDescription], " + _
                        "T9.[UnitOfMeasureDescription], " + _
                        "T1.[ProductCost], " + _
                        "T1.[ProductPrice], " + _
                        "T1.[ProductOrderWarn], " + _
                        "T1.[ProductCustomText1], " + _
                        "T1.[ProductCustomText2], " + _
                        "T1.[ProductCustomText3], " + _
                        "T1.[ProductCustomText4], " + _
                        "T1.[ProductCustomText5], " + _
                        "T1.[ProductReplacementCode1], " + _
                        "T1.[ProductReplacementCode2], " + _
                        "T1.[ProductCurrentQTY], " + _
                        "T1.[ProductCurrentWeight], " + _
                        "T1.[ProductTypeID], " + _
                        "T1.[ProductPackagingID], " + _
                        "T1.[CompanyTypeID], " + _
                        "T1.[CyhperType], " + _
                        "T1.[ProductLocationID], " + _
                        "T1.[ProductAreaID], " + _
                        "T1.[SpecieCode], " + _
                        "T1.[ProductGroupID], " + _
                        "T1.[UnitOfMeasureID] FROM (((((((([Product] T1 " + _
                        "(NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) " + _
                        "INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) " + _
                        "INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) " + _
                        "LEFT JOIN [ProductLocation] T5 (NOLOCK)"
                ' Once the lookup joins are finished, the outer query only checks that ProductID
                ' is in the selected page of IDs. The packaging filter lives in the inner queries.
                scmdbuf = scmdbuf + " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) " + _
                        "LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) " + _
                        "LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) " + _
                        "LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID])" + _
                        " WHERE T1.[ProductID] IN ( SELECT TOP "
                ' Trace for startRow = 40 and maxRows = 20. The innermost query lists the first 40
                ' ProductIDs with this packaging. The middle query takes the next 20 IDs with this
                ' packaging that are outside that list. The outer query returns those 20 full
                ' rows, positions 41 to 60 in ProductID order. @ProductPackagingID appears twice
                ' and is bound once.
                scmdbuf = scmdbuf + maxRows.ToString + " T1.[ProductID] " + _
                        " FROM (((((((([Product] T1" + _
                        " (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID])" + _
                        " INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID])" + _
                        " INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID])" + _
                        " LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID])" + _
                        " LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID])" + _
                        " LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID])" + _
                        " LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode])" + _
                        " LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID])" + _
                        " WHERE T1.[ProductPackagingID] = @ProductPackagingID AND T1.[ProductID] NOT IN ( SELECT TOP " + startRow.ToString + " T1.[ProductID] " + _
                        " FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID])" + _
                        " INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID])" + _
                        " INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID])" + _
                        " LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID])" + _
                        " LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID])" + _
                        " LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID])" + _
                        " LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode])" + _
                        " LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID])" + _
                        " WHERE T1.[ProductPackagingID] = @ProductPackagingID ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID])" + _
                        " ORDER BY T1.[ProductID]"
            End If
        Else
            ' A negative maxRows lands here and returns all products with this packaging in
            ' ProductID order. Whatever startRow holds has no effect in this branch.
            scmdbuf = ""
            ' This is the same select list as the other branches, so the row shape is the same
            ' whether the scan is paged or not.
            scmdbuf = scmdbuf & "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], " + _
                    "T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], " + _
                    "T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], " + _
                    "T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], " + _
                    "T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], " + _
                    "T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], " + _
                    "T1.[ProductBrandName], " + _
                    "T2.[CompanyTypeDesc], " + _
                    "T1.[ProductTypeOrder], " + _
                    "T3.[ProductType], " + _
                    "T4.[ProductPackaging], " + _
                    "T5.[ProductLocationDescription], " + _
                    "T6.[ProductAreaDescription], " + _
                    "T7.[ProductGroupDescription], " + _
                    "T8.[SpecieDescription], " + _
                    "T9.[UnitOfMeasureDescription], " + _
                    "T1.[ProductCost], " + _
                    "T1.[ProductPrice], " + _
                    "T1.[ProductOrderWarn], " + _
                    "T1.[ProductCustomText1], " + _
                    "T1.[ProductCustomText2], " + _
                    "T1.[ProductCustomText3], " + _
                    "T1.[ProductCustomText4], " + _
                    "T1.[ProductCustomText5], " + _
                    "T1.[ProductReplacementCode1], " + _
                    "T1.[ProductReplacementCode2], " + _
                    "T1.[ProductCurrentQTY], " + _
                    "T1.[ProductCurrentWeight], " + _
                    "T1.[ProductTypeID], " + _
                    "T1.[ProductPackagingID], " + _
                    "T1.[CompanyTypeID], " + _
                    "T1.[CyhperType], " + _
                    "T1.[ProductLocationID], " + _
                    "T1.[ProductAreaID], " + _
                    "T1.[SpecieCode], " + _
                    "T1.[ProductGroupID], " + _
                    "T1.[UnitOfMeasureID] FROM (((((((([Product] T1 " + _
                    "(NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) " + _
                    "INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) " + _
                    "INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) " + _
                    "LEFT JOIN [ProductLocation] T5 (NOLOCK)"
            ' Only the packaging filter and the ordering are added. There is no row limit in this
            ' branch.
            scmdbuf = scmdbuf + " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) " + _
                    "LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) " + _
                    "LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) " + _
                    "LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID])" + _
                    " WHERE T1.[ProductPackagingID] = @ProductPackagingID ORDER BY T1.[ProductID] "
            scmdbuf = scmdbuf
        End If
        ' Start the select
        '   Start the select
        cmProductSelect5 = connProductSelect5.GetCommand(scmdbuf, False)

        ' The parameter is added only when none is present, so the command does not gain a
        ' duplicate. A parameter that already exists is reused with the new value set below.
        If cmProductSelect5.IDbCommand.Parameters.Count = 0 Then
            ' The name must match the @ProductPackagingID placeholder in the text, and the Int
            ' type must fit the column's values.
            cmProductSelect5.IDbCommand.Parameters.Add(New SqlParameter("@ProductPackagingID", SqlDbType.Int))
        End If

        ' The value comes from the current rowProduct's ProductPackagingID, so the caller sets
        ' that column before the scan. It is bound to parameter index 0, the only parameter the
        ' command has.
        cmProductSelect5.SetParameter(0, rowProduct("ProductPackagingID"))

        ' The result replaces whatever ProductSelect5 held from an earlier scan, since both scans
        ' write to this field.
        ProductSelect5 = cmProductSelect5.FetchData

        ' Clear the RcdFound indicator
        RcdFound1 = 0
        ' RcdFound1 is cleared before ScanLoadProduct runs, in the same order as the type scan, so
        ' loading starts with no record marked as found.
        ScanLoadProduct()
    End Sub
#End Region
End Class
