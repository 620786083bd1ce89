' Checks and fills in the single Product row held in rowProduct against its lookup tables, and
' reloads that row from the Product table by its key. Every lookup follows one pattern: take a
' read-only connection from dsDefault, get a command with one parameter, set that parameter from
' rowProduct, fetch, then close the reader and release the connection before copying a value into
' the row or throwing a typed foreign-key exception. The methods share rowProduct, dsDefault and
' resourceManager. GetByPrimaryKey also sets RcdFound1 for its callers and switches Gx_mode to
' Select only while LoadProduct runs.
Option Strict Off

Imports System
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Deklarit
Imports System.Globalization
Imports System.Resources
Imports System.Threading.Thread
Imports System.Reflection.Assembly

Partial Public Class ProductDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter
    Implements IProductDataAdapter

#Region "Standard Select, Insert, Update, Delete, Open, Close, CheckExtendedTable, CheckIntegrityErrorS and GetByPrimaryKey Methods"

    'Checks if Foreign Keys exist on Extended Entities and retrieves additional fields' values for Foreign Keys' entities
    'errors are returned as Strings
    Private Sub CheckExtendedTableProduct()
        ' One command variable is reused for every lookup below, but each lookup opens and
        ' releases its own read-only connection, so no connection stays open from one lookup to
        ' the next.
        Dim cmdBuffer As Deklarit.Data.ReadOnlyCommand
        Dim Producer_CompanyTypeDT As System.Data.IDataReader
        Dim readerProducerCompanyType As Deklarit.Data.ReadOnlyConnection
        cmdBuffer = Nothing
        ' CompanyTypeID is optional: when it is null, no query runs and only the description
        ' column is set.
        If Not (rowProduct.IsCompanyTypeIDNull()) Then
            readerProducerCompanyType = dsDefault.GetReadOnlyConnection()
            ' The NOLOCK hint makes SQL Server read without shared locks, so the check can see
            ' rows that are not yet committed. The False argument is passed through to GetCommand
            ' unchanged.
            cmdBuffer = readerProducerCompanyType.GetCommand("SELECT [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID ", False)
            ' The parameter is added only when the command has none, so a command that already
            ' carries its parameter is reused and only its value changes.
            If (cmdBuffer.IDbCommand.Parameters.Count = 0) Then
                ' SmallInt matches the Int16 that GetByPrimaryKey reads for CompanyTypeID.
                cmdBuffer.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CompanyTypeID", SqlDbType.SmallInt))
            End If
            ' Index 0 refers to the single parameter added above, so the order of parameters must
            ' match these SetParameter indexes.
            cmdBuffer.SetParameter(0, rowProduct("CompanyTypeID"))
            Producer_CompanyTypeDT = cmdBuffer.FetchData
            ' A false HasMoreRows after FetchData means no CompanyType row has this ID.
            If Not (cmdBuffer.HasMoreRows) Then
                ' An ID of 0 with no matching row is not treated as an error. For example,
                ' CompanyTypeID = 0 skips the throw, while CompanyTypeID = 7 with no row throws.
                If Not (rowProduct.CompanyTypeID = 0) Then
                    ' There is no Try/Finally here, so the reader and the connection are closed by
                    ' hand before each throw. Otherwise the connection would stay held after the
                    ' exception.
                    Producer_CompanyTypeDT.Close()
                    dsDefault.CloseConnection(readerProducerCompanyType)
                    ' The "inex" resource string is formatted with the table name as its only
                    ' argument, using the invariant culture.
                    Throw New ProductDataAdapter.CompanyTypeForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "CompanyType"))
                End If
            End If
            ' The looked-up description is copied into the Product row, so the row carries the
            ' referenced text next to its ID.
            rowProduct("CompanyTypeDesc") = dsDefault.Db.GetString(Producer_CompanyTypeDT, 0)
            Producer_CompanyTypeDT.Close()
            dsDefault.CloseConnection(readerProducerCompanyType)
        Else
            ' A null ID gives an empty string rather than DBNull in the description column.
            rowProduct("CompanyTypeDesc") = "" 'rowProduct.CompanyTypeDesc nullable
        End If
        ' ProductTypeID has no null check, so this lookup always runs, and any miss throws,
        ' including an ID of 0.
        Dim Product_ProductTypeDT As System.Data.IDataReader
        Dim readerProductProductType As Deklarit.Data.ReadOnlyConnection
        readerProductProductType = dsDefault.GetReadOnlyConnection()
        ' Int is used here because GetByPrimaryKey reads ProductTypeID as Int32.
        cmdBuffer = readerProductProductType.GetCommand("SELECT [ProductType] FROM [ProductType] (NOLOCK) WHERE [ProductTypeID] = @ProductTypeID ", False)
        If (cmdBuffer.IDbCommand.Parameters.Count = 0) Then
            cmdBuffer.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductTypeID", SqlDbType.Int))
        End If
        cmdBuffer.SetParameter(0, rowProduct("ProductTypeID"))
        Product_ProductTypeDT = cmdBuffer.FetchData
        If Not (cmdBuffer.HasMoreRows) Then
            Product_ProductTypeDT.Close()
            dsDefault.CloseConnection(readerProductProductType)
            ' Unlike the optional lookups, there is no exemption for 0, so every missing
            ' ProductType aborts the check.
            Throw New ProductDataAdapter.ProductTypeForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "ProductType"))
        End If
        ' The ProductType text replaces whatever the row held in that column before.
        rowProduct("ProductType") = dsDefault.Db.GetString(Product_ProductTypeDT, 0)
        Product_ProductTypeDT.Close()
        dsDefault.CloseConnection(readerProductProductType)
        ' ProductPackagingID is also required: like ProductType, it is always queried and has no
        ' exemption for 0.
        Dim Product_ProductPackagingDT As System.Data.IDataReader
        Dim readerProductProductPackaging As Deklarit.Data.ReadOnlyConnection
        readerProductProductPackaging = dsDefault.GetReadOnlyConnection()
        cmdBuffer = readerProductProductPackaging.GetCommand("SELECT [ProductPackaging] FROM [ProductPackaging] (NOLOCK) WHERE [ProductPackagingID] = @ProductPackagingID ", False)
        If (cmdBuffer.IDbCommand.Parameters.Count = 0) Then
            cmdBuffer.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPackagingID", SqlDbType.Int))
        End If
        cmdBuffer.SetParameter(0, rowProduct("ProductPackagingID"))
        Product_ProductPackagingDT = cmdBuffer.FetchData
        ' A missing packaging row ends the method here, so the optional lookups below do not run
        ' and their description columns keep their previous values.
        If Not (cmdBuffer.HasMoreRows) Then
            Product_ProductPackagingDT.Close()
            dsDefault.CloseConnection(readerProductProductPackaging)
            Throw New ProductDataAdapter.ProductPackagingForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "ProductPackaging"))
        End If
        ' The packaging text is copied only after the reader has confirmed a row.
        rowProduct("ProductPackaging") = dsDefault.Db.GetString(Product_ProductPackagingDT, 0)
        Product_ProductPackagingDT.Close()
        dsDefault.CloseConnection(readerProductProductPackaging)
        ' From here on, each of the remaining lookups repeats the CompanyType pattern: a null ID
        ' blanks the description, and a miss throws unless the ID is 0.
        If Not (rowProduct.IsProductLocationIDNull()) Then
            Dim Product_ProductLocationDT As System.Data.IDataReader
            Dim readerProductProductLocation As Deklarit.Data.ReadOnlyConnection
            readerProductProductLocation = dsDefault.GetReadOnlyConnection()
            cmdBuffer = readerProductProductLocation.GetCommand("SELECT [ProductLocationDescription] FROM [ProductLocation] (NOLOCK) WHERE [ProductLocationID] = @ProductLocationID ", False)
            If (cmdBuffer.IDbCommand.Parameters.Count = 0) Then
                cmdBuffer.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationID", SqlDbType.Int))
            End If
            cmdBuffer.SetParameter(0, rowProduct("ProductLocationID"))
            Product_ProductLocationDT = cmdBuffer.FetchData
            If Not (cmdBuffer.HasMoreRows) Then
                ' ProductLocationID = 0 with no matching row falls through without an exception.
                If Not (rowProduct.ProductLocationID = 0) Then
                    Product_ProductLocationDT.Close()
                    dsDefault.CloseConnection(readerProductProductLocation)
                    Throw New ProductDataAdapter.ProductLocationForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "ProductLocation"))
                End If
            End If
            rowProduct("ProductLocationDescription") = dsDefault.Db.GetString(Product_ProductLocationDT, 0)
            Product_ProductLocationDT.Close()
            dsDefault.CloseConnection(readerProductProductLocation)
        Else
            ' A null location ID gives an empty description rather than DBNull.
            rowProduct("ProductLocationDescription") = "" 'rowProduct.ProductLocationDescription nullable
        End If
        ' ProductArea is optional in the same way as ProductLocation.
        If Not (rowProduct.IsProductAreaIDNull()) Then
            Dim Product_ProductAreaDT As System.Data.IDataReader
            Dim readerProductProductArea As Deklarit.Data.ReadOnlyConnection
            readerProductProductArea = dsDefault.GetReadOnlyConnection()
            cmdBuffer = readerProductProductArea.GetCommand("SELECT [ProductAreaDescription] FROM [ProductArea] (NOLOCK) WHERE [ProductAreaID] = @ProductAreaID ", False)
            If (cmdBuffer.IDbCommand.Parameters.Count = 0) Then
                cmdBuffer.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductAreaID", SqlDbType.Int))
            End If
            cmdBuffer.SetParameter(0, rowProduct("ProductAreaID"))
            Product_ProductAreaDT = cmdBuffer.FetchData
            If Not (cmdBuffer.HasMoreRows) Then
                ' An area ID of 0 is exempt from the existence check.
                If Not (rowProduct.ProductAreaID = 0) Then
                    Product_ProductAreaDT.Close()
                    dsDefault.CloseConnection(readerProductProductArea)
                    Throw New ProductDataAdapter.ProductAreaForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "ProductArea"))
                End If
            End If
            rowProduct("ProductAreaDescription") = dsDefault.Db.GetString(Product_ProductAreaDT, 0)
            Product_ProductAreaDT.Close()
            dsDefault.CloseConnection(readerProductProductArea)
        Else
            rowProduct("ProductAreaDescription") = "" 'rowProduct.ProductAreaDescription nullable
        End If
        ' ProductGroup is optional; the order of these lookups decides which exception a row with
        ' several bad IDs raises first.
        If Not (rowProduct.IsProductGroupIDNull()) Then
            Dim Product_ProductGroupDT As System.Data.IDataReader
            Dim readerProductProductGroup As Deklarit.Data.ReadOnlyConnection
            readerProductProductGroup = dsDefault.GetReadOnlyConnection()
            cmdBuffer = readerProductProductGroup.GetCommand("SELECT [ProductGroupDescription] FROM [ProductGroup] (NOLOCK) WHERE [ProductGroupID] = @ProductGroupID ", False)
            If (cmdBuffer.IDbCommand.Parameters.Count = 0) Then
                cmdBuffer.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupID", SqlDbType.Int))
            End If
            cmdBuffer.SetParameter(0, rowProduct("ProductGroupID"))
            Product_ProductGroupDT = cmdBuffer.FetchData
            If Not (cmdBuffer.HasMoreRows) Then
                If Not (rowProduct.ProductGroupID = 0) Then
                    Product_ProductGroupDT.Close()
                    dsDefault.CloseConnection(readerProductProductGroup)
                    Throw New ProductDataAdapter.ProductGroupForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "ProductGroup"))
                End If
            End If
            rowProduct("ProductGroupDescription") = dsDefault.Db.GetString(Product_ProductGroupDT, 0)
            Product_ProductGroupDT.Close()
            dsDefault.CloseConnection(readerProductProductGroup)
        Else
            rowProduct("ProductGroupDescription") = "" 'rowProduct.ProductGroupDescription nullable
        End If
        ' SpecieCode is a code rather than an ID column, but it is checked the same way.
        If Not (rowProduct.IsSpecieCodeNull()) Then
            Dim Product_SpecieDT As System.Data.IDataReader
            Dim readerProductSpecie As Deklarit.Data.ReadOnlyConnection
            readerProductSpecie = dsDefault.GetReadOnlyConnection()
            cmdBuffer = readerProductSpecie.GetCommand("SELECT [SpecieDescription] FROM [Specie] (NOLOCK) WHERE [SpecieCode] = @SpecieCode ", False)
            If (cmdBuffer.IDbCommand.Parameters.Count = 0) Then
                ' SmallInt matches the Int16 that GetByPrimaryKey reads for SpecieCode.
                cmdBuffer.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@SpecieCode", SqlDbType.SmallInt))
            End If
            cmdBuffer.SetParameter(0, rowProduct("SpecieCode"))
            Product_SpecieDT = cmdBuffer.FetchData
            If Not (cmdBuffer.HasMoreRows) Then
                ' SpecieCode = 0 without a Specie row is allowed.
                If Not (rowProduct.SpecieCode = 0) Then
                    Product_SpecieDT.Close()
                    dsDefault.CloseConnection(readerProductSpecie)
                    Throw New ProductDataAdapter.SpecieForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Specie"))
                End If
            End If
            rowProduct("SpecieDescription") = dsDefault.Db.GetString(Product_SpecieDT, 0)
            Product_SpecieDT.Close()
            dsDefault.CloseConnection(readerProductSpecie)
        Else
            rowProduct("SpecieDescription") = "" 'rowProduct.SpecieDescription nullable
        End If
        ' UnitOfMeasure is the last optional lookup; when it passes, every description column has
        ' been refreshed.
        If Not (rowProduct.IsUnitOfMeasureIDNull()) Then
            Dim Product_UnitOfMeasureDT As System.Data.IDataReader
            Dim readerProductUnitOfMeasure As Deklarit.Data.ReadOnlyConnection
            readerProductUnitOfMeasure = dsDefault.GetReadOnlyConnection()
            cmdBuffer = readerProductUnitOfMeasure.GetCommand("SELECT [UnitOfMeasureDescription] FROM [UnitOfMeasure] (NOLOCK) WHERE [UnitOfMeasureID] = @UnitOfMeasureID ", False)
            If (cmdBuffer.IDbCommand.Parameters.Count = 0) Then
                cmdBuffer.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@UnitOfMeasureID", SqlDbType.Int))
            End If
            cmdBuffer.SetParameter(0, rowProduct("UnitOfMeasureID"))
            Product_UnitOfMeasureDT = cmdBuffer.FetchData
            If Not (cmdBuffer.HasMoreRows) Then
                ' A UnitOfMeasureID of 0 is exempt from the existence check.
                If Not (rowProduct.UnitOfMeasureID = 0) Then
                    Product_UnitOfMeasureDT.Close()
                    dsDefault.CloseConnection(readerProductUnitOfMeasure)
                    Throw New ProductDataAdapter.UnitOfMeasureForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "UnitOfMeasure"))
                End If
            End If
            rowProduct("UnitOfMeasureDescription") = dsDefault.Db.GetString(Product_UnitOfMeasureDT, 0)
            Product_UnitOfMeasureDT.Close()
            dsDefault.CloseConnection(readerProductUnitOfMeasure)
        Else
            ' A null unit-of-measure ID gives an empty description rather than DBNull.
            rowProduct("UnitOfMeasureDescription") = "" 'rowProduct.UnitOfMeasureDescription nullable
        End If
    End Sub

    'Checks for errors before performing DML to DataStore
    Private Sub CheckIntegrityErrorsProduct()
        ' Only the Cypher reference is checked here, and its value is not copied back into the
        ' row.
        Dim cmdBuffer As Deklarit.Data.ReadOnlyCommand
        Dim Product_CypherDT As System.Data.IDataReader
        Dim readerProductCypher As Deklarit.Data.ReadOnlyConnection
        readerProductCypher = dsDefault.GetReadOnlyConnection()
        ' The column is spelled CyhperType both in the Cypher table and in the Product row, so any
        ' query or row access must use that exact spelling.
        cmdBuffer = readerProductCypher.GetCommand("SELECT [CyhperType] FROM [Cypher] (NOLOCK) WHERE [CyhperType] = @CyhperType ", False)
        If (cmdBuffer.IDbCommand.Parameters.Count = 0) Then
            ' SqlParameter truncates input strings to its Size, so only the first 20 characters of
            ' the row value are compared.
            cmdBuffer.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
        End If
        ' CyhperType is read with no null check, unlike the optional lookups in
        ' CheckExtendedTableProduct.
        cmdBuffer.SetParameter(0, rowProduct("CyhperType"))
        Product_CypherDT = cmdBuffer.FetchData
        ' When no Cypher row matches, the reader and connection are released before the typed
        ' exception is thrown.
        If Not (cmdBuffer.HasMoreRows) Then
            Product_CypherDT.Close()
            dsDefault.CloseConnection(readerProductCypher)
            Throw New ProductDataAdapter.CypherForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Cypher"))
        End If
        Product_CypherDT.Close()
        dsDefault.CloseConnection(readerProductCypher)
        Throw New ProductDataAdapter.ForeignKeyNotFoundException(resourceManager.GetString("refinterror"))
    End Sub

    ''' <summary>
    ''' Reloads the Product row whose key is already in rowProduct("ProductID"), so the caller must
    ''' set that column first.
    ''' </summary>
    Private Sub GetByPrimaryKey()
        Dim cmdBuffer As Deklarit.Data.ReadOnlyCommand
        Dim Productdatareader As System.Data.IDataReader
        Dim readerProduct As Deklarit.Data.ReadOnlyConnection
        readerProduct = dsDefault.GetReadOnlyConnection()
        ' The select list fixes the ordinal positions used below: ProductID is 0, the thirty price
        ' levels are 5 to 34, and UnitOfMeasureID is 62. Inserting a column means shifting every
        ' later index.
        cmdBuffer = readerProduct.GetCommand("SELECT [ProductID], [ProductTax], [ProductInactive], [ProductWeightBased], [ProductWeight], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductPLUCode], [ProductEANBarcode], [ProductAccountingCode], [ProductCustomerCode], [ProductDescription], [ProductBrandName], [ProductTypeOrder], [ProductCost], [ProductPrice], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductCurrentQTY], [ProductCurrentWeight], [ProductTypeID], [ProductPackagingID], [CompanyTypeID], [CyhperType], [ProductLocationID], [ProductAreaID], [SpecieCode], [ProductGroupID], [UnitOfMeasureID] FROM [Product] (NOLOCK) WHERE [ProductID] = @ProductID ", False)
        If (cmdBuffer.IDbCommand.Parameters.Count = 0) Then
            cmdBuffer.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductID", SqlDbType.Int))
        End If
        ' The key is bound as Int, which matches the Int32 read back into ProductID.
        cmdBuffer.SetParameter(0, rowProduct("ProductID"))
        Productdatareader = cmdBuffer.FetchData
        ' RcdFound1 tells callers whether the key exists: 1 when a row was read and 0 when none
        ' was found.
        If (cmdBuffer.HasMoreRows) Then
            RcdFound1 = 1
            ' Every column from the query overwrites the matching column in rowProduct, including
            ' the key itself.
            rowProduct("ProductID") = dsDefault.Db.GetInt32(Productdatareader, 0)
            rowProduct("ProductTax") = dsDefault.Db.GetBoolean(Productdatareader, 1)
            rowProduct("ProductInactive") = dsDefault.Db.GetBoolean(Productdatareader, 2)
            rowProduct("ProductWeightBased") = dsDefault.Db.GetBoolean(Productdatareader, 3)
            ' ProductWeight and the price levels are read as Decimal.
            rowProduct("ProductWeight") = dsDefault.Db.GetDecimal(Productdatareader, 4)
            rowProduct("PriceLvl1") = dsDefault.Db.GetDecimal(Productdatareader, 5)
            rowProduct("PriceLvl2") = dsDefault.Db.GetDecimal(Productdatareader, 6)
            rowProduct("PriceLvl3") = dsDefault.Db.GetDecimal(Productdatareader, 7)
            rowProduct("PriceLvl4") = dsDefault.Db.GetDecimal(Productdatareader, 8)
            rowProduct("PriceLvl5") = dsDefault.Db.GetDecimal(Productdatareader, 9)
            rowProduct("PriceLvl6") = dsDefault.Db.GetDecimal(Productdatareader, 10)
            rowProduct("PriceLvl7") = dsDefault.Db.GetDecimal(Productdatareader, 11)
            rowProduct("PriceLvl8") = dsDefault.Db.GetDecimal(Productdatareader, 12)
            rowProduct("PriceLvl9") = dsDefault.Db.GetDecimal(Productdatareader, 13)
            rowProduct("PriceLvl10") = dsDefault.Db.GetDecimal(Productdatareader, 14)
            rowProduct("PriceLvl11") = dsDefault.Db.GetDecimal(Productdatareader, 15)
            rowProduct("PriceLvl12") = dsDefault.Db.GetDecimal(Productdatareader, 16)
            rowProduct("PriceLvl13") = dsDefault.Db.GetDecimal(Productdatareader, 17)
            rowProduct("PriceLvl14") = dsDefault.Db.GetDecimal(Productdatareader, 18)
            rowProduct("PriceLvl15") = dsDefault.Db.GetDecimal(Productdatareader, 19)
            rowProduct("PriceLvl16") = dsDefault.Db.GetDecimal(Productdatareader, 20)
            rowProduct("PriceLvl17") = dsDefault.Db.GetDecimal(Productdatareader, 21)
            rowProduct("PriceLvl18") = dsDefault.Db.GetDecimal(Productdatareader, 22)
            rowProduct("PriceLvl19") = dsDefault.Db.GetDecimal(Productdatareader, 23)
            rowProduct("PriceLvl20") = dsDefault.Db.GetDecimal(Productdatareader, 24)
            rowProduct("PriceLvl21") = dsDefault.Db.GetDecimal(Productdatareader, 25)
            rowProduct("PriceLvl22") = dsDefault.Db.GetDecimal(Productdatareader, 26)
            rowProduct("PriceLvl23") = dsDefault.Db.GetDecimal(Productdatareader, 27)
            rowProduct("PriceLvl24") = dsDefault.Db.GetDecimal(Productdatareader, 28)
            rowProduct("PriceLvl25") = dsDefault.Db.GetDecimal(Productdatareader, 29)
            rowProduct("PriceLvl26") = dsDefault.Db.GetDecimal(Productdatareader, 30)
            rowProduct("PriceLvl27") = dsDefault.Db.GetDecimal(Productdatareader, 31)
            rowProduct("PriceLvl28") = dsDefault.Db.GetDecimal(Productdatareader, 32)
            rowProduct("PriceLvl29") = dsDefault.Db.GetDecimal(Productdatareader, 33)
            rowProduct("PriceLvl30") = dsDefault.Db.GetDecimal(Productdatareader, 34)
            rowProduct("ProductPLUCode") = dsDefault.Db.GetString(Productdatareader, 35)
            ' The EAN barcode is read as Int64, not as a string like the other codes.
            rowProduct("ProductEANBarcode") = dsDefault.Db.GetInt64(Productdatareader, 36)
            rowProduct("ProductAccountingCode") = dsDefault.Db.GetString(Productdatareader, 37)
            rowProduct("ProductCustomerCode") = dsDefault.Db.GetString(Productdatareader, 38)
            rowProduct("ProductDescription") = dsDefault.Db.GetString(Productdatareader, 39)
            rowProduct("ProductBrandName") = dsDefault.Db.GetString(Productdatareader, 40)
            ' ProductTypeOrder is read as a string, not as a number.
            rowProduct("ProductTypeOrder") = dsDefault.Db.GetString(Productdatareader, 41)
            rowProduct("ProductCost") = dsDefault.Db.GetDecimal(Productdatareader, 42)
            rowProduct("ProductPrice") = dsDefault.Db.GetDecimal(Productdatareader, 43)
            rowProduct("ProductOrderWarn") = dsDefault.Db.GetBoolean(Productdatareader, 44)
            rowProduct("ProductCustomText1") = dsDefault.Db.GetString(Productdatareader, 45)
            rowProduct("ProductCustomText2") = dsDefault.Db.GetString(Productdatareader, 46)
            rowProduct("ProductCustomText3") = dsDefault.Db.GetString(Productdatareader, 47)
            rowProduct("ProductCustomText4") = dsDefault.Db.GetString(Productdatareader, 48)
            rowProduct("ProductCustomText5") = dsDefault.Db.GetString(Productdatareader, 49)
            rowProduct("ProductReplacementCode1") = dsDefault.Db.GetString(Productdatareader, 50)
            rowProduct("ProductReplacementCode2") = dsDefault.Db.GetString(Productdatareader, 51)
            ' Current quantity and weight are read as Decimal.
            rowProduct("ProductCurrentQTY") = dsDefault.Db.GetDecimal(Productdatareader, 52)
            rowProduct("ProductCurrentWeight") = dsDefault.Db.GetDecimal(Productdatareader, 53)
            ' The foreign-key IDs read here are the ones CheckExtendedTableProduct later uses to
            ' look up descriptions.
            rowProduct("ProductTypeID") = dsDefault.Db.GetInt32(Productdatareader, 54)
            rowProduct("ProductPackagingID") = dsDefault.Db.GetInt32(Productdatareader, 55)
            ' CompanyTypeID and SpecieCode (ordinals 56 and 60) are Int16, and the other IDs are
            ' Int32.
            rowProduct("CompanyTypeID") = dsDefault.Db.GetInt16(Productdatareader, 56)
            rowProduct("CyhperType") = dsDefault.Db.GetString(Productdatareader, 57)
            rowProduct("ProductLocationID") = dsDefault.Db.GetInt32(Productdatareader, 58)
            rowProduct("ProductAreaID") = dsDefault.Db.GetInt32(Productdatareader, 59)
            rowProduct("SpecieCode") = dsDefault.Db.GetInt16(Productdatareader, 60)
            rowProduct("ProductGroupID") = dsDefault.Db.GetInt32(Productdatareader, 61)
            rowProduct("UnitOfMeasureID") = dsDefault.Db.GetInt32(Productdatareader, 62)
            ' The current mode is saved in sMode1 so that it can be restored after loading.
            sMode1 = Gx_mode
            Gx_mode = StatementType.Select
            ' LoadProduct runs while Gx_mode is Select.
            LoadProduct()
            ' Restoring the mode means the caller's Insert, Update or Delete mode survives the
            ' reload.
            Gx_mode = sMode1
        Else
            ' When no row matches, rowProduct keeps the values it already had, and only the flag
            ' shows the miss.
            RcdFound1 = 0
        End If
        ' The reader and connection are closed on both the found and the not-found paths.
        Productdatareader.Close()
        dsDefault.CloseConnection(readerProduct)
    End Sub

#End Region

End Class
