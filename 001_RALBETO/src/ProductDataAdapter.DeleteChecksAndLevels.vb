' Supports the Product data adapter's delete and save paths and one filtered scan, all through
' read-only connections from dsDefault and the shared row fields rowProduct and
' rowProductException. OnDeleteControlsProduct refreshes the lookup descriptions on rowProduct
' from their reference tables by ID. CheckDeleteErrorsProduct refuses the delete with a
' table-specific exception when any of four detail tables still references the product.
' ProcessLevelProduct walks the ProductException child rows and sends each changed row for the
' current product to its insert, update or delete routine, then puts Gx_mode back.
' ScanByUnitOfMeasureID builds a paged query of products for one unit of measure and hands the
' open reader to ScanLoadProduct through fields.
Imports System.Resources

Partial Public Class ProductDataAdapter
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Fills each description column on rowProduct from its reference table, keyed by the matching
    ''' ID column. A null optional ID writes an empty string. A lookup that finds no row leaves the
    ''' column as it was. ProductType and ProductPackaging are looked up without a null check, which
    ''' matches the INNER JOINs on those two tables in the scan below.
    ''' </summary>
    Private Sub OnDeleteControlsProduct()

        ' A null CompanyTypeID skips the query and blanks the description, so the delete path
        ' never sends a null to the parameter.
        If Not rowProduct.IsCompanyTypeIDNull Then
            Dim rdrCompanyType As IDataReader
            ' Each lookup opens its own read-only connection and closes it before the next lookup
            ' starts, so at most one of these connections is open at a time.
            Dim connCompanyType As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
            Dim cmCompanyType As Deklarit.Data.ReadOnlyCommand = connCompanyType.GetCommand("SELECT [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID ", False)
            ' The parameter is added only when the collection is empty, so a command that already
            ' has @CompanyTypeID is not given a second one. SetParameter then fills slot 0.
            If cmCompanyType.IDbCommand.Parameters.Count = 0 Then
                cmCompanyType.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTypeID", System.Data.SqlDbType.SmallInt))
            End If
            cmCompanyType.SetParameter(0, rowProduct("CompanyTypeID"))
            rdrCompanyType = cmCompanyType.FetchData()
            ' HasMoreRows means the ID matched a row. With no match, CompanyTypeDesc keeps
            ' whatever value the row already had.
            If cmCompanyType.HasMoreRows Then
                rowProduct("CompanyTypeDesc") = dsDefault.Db.GetString(rdrCompanyType, 0)
            End If
            ' The reader is closed before the connection is handed back. Both steps run on the
            ' found and not-found paths alike.
            rdrCompanyType.Close()
            dsDefault.CloseConnection(connCompanyType)
        Else
            rowProduct("CompanyTypeDesc") = ""
        End If

        Dim connProductType As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
        ' ProductTypeID has no null guard here, so its value always goes to the query. A missing
        ' match leaves ProductType unchanged rather than blanking it.
        Dim cmProductType As Deklarit.Data.ReadOnlyCommand = connProductType.GetCommand("SELECT [ProductType] FROM [ProductType] (NOLOCK) WHERE [ProductTypeID] = @ProductTypeID ", False)
        If cmProductType.IDbCommand.Parameters.Count = 0 Then
            cmProductType.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductTypeID", System.Data.SqlDbType.Int))
        End If
        cmProductType.SetParameter(0, rowProduct("ProductTypeID"))
        Dim rdrProductType As IDataReader = cmProductType.FetchData()
        If cmProductType.HasMoreRows Then
            rowProduct("ProductType") = dsDefault.Db.GetString(rdrProductType, 0)
        End If
        rdrProductType.Close()
        dsDefault.CloseConnection(connProductType)

        Dim connProductPackaging As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
        ' Same pattern as the ProductType lookup: no null branch, and the column is written only
        ' when a matching ProductPackaging row exists.
        Dim cmProductPackaging As Deklarit.Data.ReadOnlyCommand = connProductPackaging.GetCommand("SELECT [ProductPackaging] FROM [ProductPackaging] (NOLOCK) WHERE [ProductPackagingID] = @ProductPackagingID ", False)
        If cmProductPackaging.IDbCommand.Parameters.Count = 0 Then
            cmProductPackaging.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductPackagingID", System.Data.SqlDbType.Int))
        End If
        cmProductPackaging.SetParameter(0, rowProduct("ProductPackagingID"))
        Dim rdrProductPackaging As IDataReader = cmProductPackaging.FetchData()
        If cmProductPackaging.HasMoreRows Then
            rowProduct("ProductPackaging") = dsDefault.Db.GetString(rdrProductPackaging, 0)
        End If
        rdrProductPackaging.Close()
        dsDefault.CloseConnection(connProductPackaging)

        ' Optional link. A null ProductLocationID gives an empty description instead of a database
        ' round trip.
        If Not rowProduct.IsProductLocationIDNull Then
            Dim connProductLocation As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
            Dim cmProductLocation As Deklarit.Data.ReadOnlyCommand = connProductLocation.GetCommand("SELECT [ProductLocationDescription] FROM [ProductLocation] (NOLOCK) WHERE [ProductLocationID] = @ProductLocationID ", False)
            If cmProductLocation.IDbCommand.Parameters.Count = 0 Then
                cmProductLocation.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductLocationID", System.Data.SqlDbType.Int))
            End If
            cmProductLocation.SetParameter(0, rowProduct("ProductLocationID"))
            Dim rdrProductLocation As IDataReader = cmProductLocation.FetchData()
            If cmProductLocation.HasMoreRows Then
                rowProduct("ProductLocationDescription") = dsDefault.Db.GetString(rdrProductLocation, 0)
            End If
            rdrProductLocation.Close()
            dsDefault.CloseConnection(connProductLocation)
        Else
            rowProduct("ProductLocationDescription") = ""
        End If

        ' Optional link, handled the same way as location: null gives an empty
        ' ProductAreaDescription.
        If Not rowProduct.IsProductAreaIDNull Then
            Dim connProductArea As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
            Dim cmProductArea As Deklarit.Data.ReadOnlyCommand = connProductArea.GetCommand("SELECT [ProductAreaDescription] FROM [ProductArea] (NOLOCK) WHERE [ProductAreaID] = @ProductAreaID ", False)
            If cmProductArea.IDbCommand.Parameters.Count = 0 Then
                cmProductArea.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductAreaID", System.Data.SqlDbType.Int))
            End If
            cmProductArea.SetParameter(0, rowProduct("ProductAreaID"))
            Dim rdrProductArea As IDataReader = cmProductArea.FetchData()
            If cmProductArea.HasMoreRows Then
                rowProduct("ProductAreaDescription") = dsDefault.Db.GetString(rdrProductArea, 0)
            End If
            rdrProductArea.Close()
            dsDefault.CloseConnection(connProductArea)
        Else
            rowProduct("ProductAreaDescription") = ""
        End If

        ' Optional link. A null ProductGroupID gives an empty ProductGroupDescription.
        If Not rowProduct.IsProductGroupIDNull Then
            Dim connProductGroup As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
            Dim cmProductGroup As Deklarit.Data.ReadOnlyCommand = connProductGroup.GetCommand("SELECT [ProductGroupDescription] FROM [ProductGroup] (NOLOCK) WHERE [ProductGroupID] = @ProductGroupID ", False)
            If cmProductGroup.IDbCommand.Parameters.Count = 0 Then
                cmProductGroup.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductGroupID", System.Data.SqlDbType.Int))
            End If
            cmProductGroup.SetParameter(0, rowProduct("ProductGroupID"))
            Dim rdrProductGroup As IDataReader = cmProductGroup.FetchData()
            If cmProductGroup.HasMoreRows Then
                rowProduct("ProductGroupDescription") = dsDefault.Db.GetString(rdrProductGroup, 0)
            End If
            rdrProductGroup.Close()
            dsDefault.CloseConnection(connProductGroup)
        Else
            rowProduct("ProductGroupDescription") = ""
        End If

        ' SpecieCode is sent as SmallInt, like CompanyTypeID, while the other IDs here are Int. A
        ' null code blanks SpecieDescription.
        If Not rowProduct.IsSpecieCodeNull Then
            Dim connSpecie As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
            Dim cmSpecie As Deklarit.Data.ReadOnlyCommand = connSpecie.GetCommand("SELECT [SpecieDescription] FROM [Specie] (NOLOCK) WHERE [SpecieCode] = @SpecieCode ", False)
            If cmSpecie.IDbCommand.Parameters.Count = 0 Then
                cmSpecie.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@SpecieCode", System.Data.SqlDbType.SmallInt))
            End If
            cmSpecie.SetParameter(0, rowProduct("SpecieCode"))
            Dim rdrSpecie As IDataReader = cmSpecie.FetchData()
            If cmSpecie.HasMoreRows Then
                rowProduct("SpecieDescription") = dsDefault.Db.GetString(rdrSpecie, 0)
            End If
            rdrSpecie.Close()
            dsDefault.CloseConnection(connSpecie)
        Else
            rowProduct("SpecieDescription") = ""
        End If

        ' Last optional link. A null UnitOfMeasureID blanks UnitOfMeasureDescription, otherwise
        ' the description is read from UnitOfMeasure.
        If Not rowProduct.IsUnitOfMeasureIDNull Then
            Dim connUnitOfMeasure As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
            Dim cmUnitOfMeasure As Deklarit.Data.ReadOnlyCommand = connUnitOfMeasure.GetCommand("SELECT [UnitOfMeasureDescription] FROM [UnitOfMeasure] (NOLOCK) WHERE [UnitOfMeasureID] = @UnitOfMeasureID ", False)
            If cmUnitOfMeasure.IDbCommand.Parameters.Count = 0 Then
                cmUnitOfMeasure.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@UnitOfMeasureID", System.Data.SqlDbType.Int))
            End If
            cmUnitOfMeasure.SetParameter(0, rowProduct("UnitOfMeasureID"))
            Dim rdrUnitOfMeasure As IDataReader = cmUnitOfMeasure.FetchData()
            If cmUnitOfMeasure.HasMoreRows Then
                rowProduct("UnitOfMeasureDescription") = dsDefault.Db.GetString(rdrUnitOfMeasure, 0)
            End If
            rdrUnitOfMeasure.Close()
            dsDefault.CloseConnection(connUnitOfMeasure)
        Else
            rowProduct("UnitOfMeasureDescription") = ""
        End If

    End Sub


    ''' <summary>
    ''' Blocks deletion of rowProduct while dependent rows exist. Four tables are checked in a fixed
    ''' order: CreditsLines, OrderTemplatesDetails, SpecialsProducts, OrdersDetails. Only the first
    ''' table with a match raises an exception, and later tables are not queried. Each message comes
    ''' from the "del" resource string formatted with the table name as argument 0.
    ''' </summary>
    Private Sub CheckDeleteErrorsProduct()
        Dim connCreditsLines As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
        Dim cmCreditsLines As Deklarit.Data.ReadOnlyCommand = connCreditsLines.GetCommand("SELECT [CreditID], [CreditLineID] FROM [CreditsLines] (NOLOCK) WHERE [ProductID] = @ProductID ", False)
        If cmCreditsLines.IDbCommand.Parameters.Count = 0 Then
            cmCreditsLines.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductID", System.Data.SqlDbType.Int))
        End If
        ' The key comes from the current rowProduct, so that field must already hold the product
        ' being deleted when this runs.
        cmCreditsLines.SetParameter(0, rowProduct("ProductID"))

        Dim rdrCreditsLines As IDataReader = cmCreditsLines.FetchData()
        ' A single matching row is enough to refuse the delete. The reader and connection are
        ' closed before the throw because the throw leaves the method and skips the closes further
        ' down.
        If cmCreditsLines.HasMoreRows Then
            rdrCreditsLines.Close()
            dsDefault.CloseConnection(connCreditsLines)
            Throw New CreditsLinesInvalidDeleteException( String.Format( resourceManager.GetString("del"), "CreditsLines" ) )
        End If
        ' Reached only when no credit line uses the product. Resources are released before the
        ' next check opens its own connection.
        rdrCreditsLines.Close()
        dsDefault.CloseConnection(connCreditsLines)

        Dim connOrderTemplatesDetails As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
        Dim cmOrderTemplatesDetails As Deklarit.Data.ReadOnlyCommand = connOrderTemplatesDetails.GetCommand("SELECT [OrderTemplateID], [ProductID] FROM [OrderTemplatesDetails] (NOLOCK) WHERE [ProductID] = @ProductID ", False)
        If cmOrderTemplatesDetails.IDbCommand.Parameters.Count = 0 Then
            cmOrderTemplatesDetails.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductID", System.Data.SqlDbType.Int))
        End If
        cmOrderTemplatesDetails.SetParameter(0, rowProduct("ProductID"))

        Dim rdrOrderTemplatesDetails As IDataReader = cmOrderTemplatesDetails.FetchData()
        ' A product still used in any order template raises
        ' OrderTemplatesDetailsInvalidDeleteException, after the reader and connection are closed.
        If cmOrderTemplatesDetails.HasMoreRows Then
            rdrOrderTemplatesDetails.Close()
            dsDefault.CloseConnection(connOrderTemplatesDetails)
            Throw New OrderTemplatesDetailsInvalidDeleteException( String.Format( resourceManager.GetString("del"), "OrderTemplatesDetails" ) )
        End If
        rdrOrderTemplatesDetails.Close()
        dsDefault.CloseConnection(connOrderTemplatesDetails)

        Dim connSpecialsProducts As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
        Dim cmSpecialsProducts As Deklarit.Data.ReadOnlyCommand = connSpecialsProducts.GetCommand("SELECT [SpecialID], [ProductID] FROM [SpecialsProducts] (NOLOCK) WHERE [ProductID] = @ProductID ", False)
        If cmSpecialsProducts.IDbCommand.Parameters.Count = 0 Then
            cmSpecialsProducts.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductID", System.Data.SqlDbType.Int))
        End If
        cmSpecialsProducts.SetParameter(0, rowProduct("ProductID"))

        Dim rdrSpecialsProducts As IDataReader = cmSpecialsProducts.FetchData()
        ' A product still listed in any special raises SpecialsProductsInvalidDeleteException.
        If cmSpecialsProducts.HasMoreRows Then
            rdrSpecialsProducts.Close()
            dsDefault.CloseConnection(connSpecialsProducts)
            Throw New SpecialsProductsInvalidDeleteException( String.Format( resourceManager.GetString("del"), "SpecialsProducts" ) )
        End If
        rdrSpecialsProducts.Close()
        dsDefault.CloseConnection(connSpecialsProducts)

        Dim connOrdersDetails As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection
        Dim cmOrdersDetails As Deklarit.Data.ReadOnlyCommand = connOrdersDetails.GetCommand("SELECT [OrderID], [ProductID] FROM [OrdersDetails] (NOLOCK) WHERE [ProductID] = @ProductID ", False)
        If cmOrdersDetails.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetails.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductID", System.Data.SqlDbType.Int))
        End If
        cmOrdersDetails.SetParameter(0, rowProduct("ProductID"))

        Dim rdrOrdersDetails As IDataReader = cmOrdersDetails.FetchData()
        ' This is the last check. If it passes, the method returns normally and the caller may go
        ' on with the delete.
        If cmOrdersDetails.HasMoreRows Then
            rdrOrdersDetails.Close()
            dsDefault.CloseConnection(connOrdersDetails)
            Throw New OrdersDetailsInvalidDeleteException( String.Format( resourceManager.GetString("del"), "OrdersDetails" ) )
        End If
        rdrOrdersDetails.Close()
        dsDefault.CloseConnection(connOrdersDetails)

    End Sub

    ''' <summary>
    ''' Walks every ProductException row in ProductSet and applies the changed rows that belong to
    ''' rowProduct. For each one it sets Gx_mode and calls the matching insert, update or delete
    ''' routine. rowProductException is a field, so each routine works on the row selected in the
    ''' current iteration.
    ''' </summary>
    Private Sub ProcessNestedLevelProductexception()
        Dim readerProductException As IEnumerator = ProductSet.ProductException.GetEnumerator
        Try
            While readerProductException.MoveNext
                Dim currentRowProductException As DataRow = CType(readerProductException.Current, DataRow)
                rowProductException = CType(currentRowProductException, ProductDataSet.ProductExceptionRow)
                ' Unchanged rows are skipped, so only added, modified or deleted rows reach the
                ' database routines.
                If Deklarit.Data.Helpers.IsRowChanged(CType(rowProductException, DataRow)) Then
                    ' Millisecond trimming happens only on rows that are not deleted, because the
                    ' current values of a deleted DataRow cannot be read or written in ADO.NET.
                    If Not rowProductException.RowState = DataRowState.Deleted Then
                        ' Resets the milliseconds of both exception dates before they are written.
                        ' For example, 10:15:30.456 becomes 10:15:30.000.
                        rowProductException("ExceptionStartDate") = Deklarit.Utils.DateTimeUtil.ResetMillisecondsObject(rowProductException("ExceptionStartDate"))
                        rowProductException("ExceptionEndDate") = Deklarit.Utils.DateTimeUtil.ResetMillisecondsObject(rowProductException("ExceptionEndDate"))
                    End If
                    ' The ownership test differs by row state. A live row compares its current
                    ' ProductID, while a deleted row has to use its Original version because its
                    ' current values are not accessible. This keeps exception rows of other
                    ' products in the same dataset from being written under this product.
                    If (CBool(If(Not rowProductException.RowState = DataRowState.Deleted, rowProductException.ProductID = rowProduct.ProductID, rowProductException("ProductID", DataRowVersion.Original).Equals(rowProduct.ProductID)))) Then
                        ' ReadRowProductexception runs before the mode is chosen, so the insert,
                        ' update or delete routine is called after it on the same row.
                        ReadRowProductexception()
                        ' Added rows always insert. Every other changed row, including rows marked
                        ' Deleted, goes on to the _Gxremove153 test.
                        If rowProductException.RowState = DataRowState.Added Then
                            Gx_mode = StatementType.Insert
                            InsertProductexception()
                        Else
                            ' _Gxremove153 alone chooses between delete and update here. Gx_mode
                            ' is set first so the called routine runs in the right statement mode.
                            If _Gxremove153 Then
                                Gx_mode = StatementType.Delete
                                DeleteProductexception()
                            Else
                                Gx_mode = StatementType.Update
                                UpdateProductexception()
                            End If
                        End If
                    End If
                End If
            End While
        Finally
            ' The enumerator is disposed in Finally, so it is released even when an insert, update
            ' or delete throws partway through the rows.
            If TypeOf readerProductException Is IDisposable Then
                CType(readerProductException, IDisposable).Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves Gx_mode in sMode1 before the child rows are processed and restores it afterwards. The
    ''' nested loop overwrites Gx_mode with each child's Insert, Update or Delete. Without the
    ''' restore, the product's own mode would be left as whatever the last exception row used.
    ''' </summary>
    Private Sub ProcessLevelProduct()
        sMode1 = Gx_mode
        ProcessNestedLevelProductexception()
        Gx_mode = sMode1

    End Sub

    Private Sub EndLevelProduct()
        If (Gx_mode <> StatementType.Insert) Then
        End If
    End Sub

#Region "Scans"
    ''' <summary>
    ''' Runs the product query filtered on rowProduct's UnitOfMeasureID and ordered by ProductID. It
    ''' stores the reader in ProductSelect5 and the connection in connProductSelect5, then calls
    ''' ScanLoadProduct to consume them. A negative maxRows returns every match. Otherwise maxRows
    ''' caps the rows and startRow is the count of rows to skip.
    ''' </summary>
    Private Sub ScanByUnitOfMeasureID(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' The connection is kept in a field and not closed here, because the reader handed to
        ' ScanLoadProduct still needs it.
        connProductSelect5 = dsDefault.GetReadOnlyConnection
        If maxRows >= 0 Then
            ' First page: a plain TOP maxRows is enough. With maxRows = 0, TOP 0 returns no rows.
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString()
                ' ProductType and ProductPackaging use INNER JOINs, so a product whose type or
                ' packaging row is missing is left out of the results. The other six lookups use
                ' LEFT JOINs and return NULL descriptions when nothing matches.
                scmdbuf += "  T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID]"
                scmdbuf += " = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[UnitOfMeasureID] = @UnitOfMeasureID ORDER BY T1.[ProductID]"
                scmdbuf = scmdbuf
            Else
                scmdbuf = ""
                ' Later pages emulate an offset. The outer query keeps the ProductIDs that are in
                ' the first startRow+maxRows-ranked window but not in the first startRow. For
                ' example, startRow = 20 and maxRows = 10 skips the first 20 ProductIDs in order
                ' and returns the 21st through 30th.
                scmdbuf += "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)"
                scmdbuf += " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[ProductID] IN ( SELECT TOP "
                ' Both subqueries repeat the same joins, filter and ORDER BY as the outer query.
                ' This makes the inner TOP lists rank exactly the rows the outer query can return,
                ' so the skipped and taken sets line up.
                scmdbuf += maxRows.ToString() & " T1.[ProductID]  FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[UnitOfMeasureID] = @UnitOfMeasureID AND T1.[ProductID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[ProductID]  FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK) ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[UnitOfMeasureID] = @UnitOfMeasureID ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]) ORDER BY T1.[ProductID]"
            End If
        Else
            ' A negative maxRows means no paging: all products with this unit of measure, in
            ' ProductID order.
            scmdbuf = ""
            scmdbuf += "SELECT T1.[ProductID], T1.[ProductTax], T1.[ProductInactive], T1.[ProductWeightBased], T1.[ProductWeight], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[PriceLvl21], T1.[PriceLvl22], T1.[PriceLvl23], T1.[PriceLvl24], T1.[PriceLvl25], T1.[PriceLvl26], T1.[PriceLvl27], T1.[PriceLvl28], T1.[PriceLvl29], T1.[PriceLvl30], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductCustomerCode], T1.[ProductDescription], T1.[ProductBrandName], T2.[CompanyTypeDesc], T1.[ProductTypeOrder], T3.[ProductType], T4.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T7.[ProductGroupDescription], T8.[SpecieDescription], T9.[UnitOfMeasureDescription], T1.[ProductCost], T1.[ProductPrice], T1.[ProductOrderWarn], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductReplacementCode1], T1.[ProductReplacementCode2], T1.[ProductCurrentQTY], T1.[ProductCurrentWeight], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[CyhperType], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID], T1.[UnitOfMeasureID] FROM (((((((([Product] T1 (NOLOCK) LEFT JOIN [CompanyType] T2 (NOLOCK) ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [ProductLocation] T5 (NOLOCK)"
            scmdbuf += " ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 (NOLOCK) ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T7 (NOLOCK) ON T7.[ProductGroupID] = T1.[ProductGroupID]) LEFT JOIN [Specie] T8 (NOLOCK) ON T8.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [UnitOfMeasure] T9 (NOLOCK) ON T9.[UnitOfMeasureID] = T1.[UnitOfMeasureID]) WHERE T1.[UnitOfMeasureID] = @UnitOfMeasureID ORDER BY T1.[ProductID] "
            scmdbuf = scmdbuf
        End If

        ' All three branches select the same column list in the same order, so the reader in
        ' ProductSelect5 has one shape whether or not paging is used.
        cmProductSelect5 = connProductSelect5.GetCommand(scmdbuf, False)
        If cmProductSelect5.IDbCommand.Parameters.Count = 0 Then
            ' The whole statement uses one @UnitOfMeasureID, including the paging subqueries. A
            ' single parameter covers every occurrence.
            cmProductSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@UnitOfMeasureID", System.Data.SqlDbType.Int))
        End If
        cmProductSelect5.SetParameter(0, rowProduct("UnitOfMeasureID"))
        ProductSelect5 = cmProductSelect5.FetchData()
        ' RcdFound1 is reset to 0 before ScanLoadProduct runs, so that call begins with no record
        ' counted as found.
        RcdFound1 = 0
        ScanLoadProduct()
    End Sub
#End Region

#Region "Utility Methods"

#End Region

End Class
