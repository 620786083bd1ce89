' Inserts the product held in the class field rowProduct as one new row of the Product table,
' using a parameterized SQL command obtained from connDefault. The statement also selects the
' identity value the database generated, and that value is written back into rowProduct.ProductID.
' The order of steps is fixed: three check calls run first, then the command is built, filled and
' executed, then the result flags are examined. After that the ProductUpdated event is raised for
' the row, and ProcessLevelProduct and EndLevelProduct run last. Each parameter is tied to a
' column only by its position, so the column list, the parameter list and the SetParameter indexes
' must stay aligned.
Option Strict Off
Option Explicit On

Imports RALBETO.ProductDataSet
Imports RALBETO.ProductDataSet.ProductDataTable
Imports RALBETO.ProductDataSet.ProductRow
Imports RALBETO.ProductDataSet.Invoice_SummaryDataTable
Imports RALBETO.ProductDataSet.Invoice_SummaryRow
Imports RALBETO.ProductDataSet.AutoCompleteProductDataTable
Imports RALBETO.ProductDataSet.AutoCompleteProductRow
Imports System

Partial Public Class ProductDataAdapter
    Inherits System.MarshalByRefObject
    Implements System.Data.IDataAdapter, IProductDataAdapter

#Region "Global Variables"
#End Region

#Region "Methods"

    ''' <summary>
    ''' Writes rowProduct to the database and updates its ProductID from the generated key. It takes
    ''' no arguments and reads only class state, so rowProduct and connDefault must be set before it
    ''' is called.
    ''' </summary>
    Private Sub InsertProduct()
        ' These three calls run before any SQL is built. If one of them throws, the exception
        ' leaves this method and no insert is attempted.
        CheckExtendedTableProduct()
        CheckOptimisticConcurrencyProduct()
        AfterConfirmProduct()

        ' Assigned only by FetchData below. It is read only when the insert reported neither a
        ' foreign key error nor a duplicate key.
        Dim rReader As IDataReader
        Dim cmdInsert As Deklarit.Data.ReadWriteCommand

        Dim strSqlInsert As String
        ' ProductID is not in the column list, so the database supplies it. The trailing SELECT
        ' SCOPE_IDENTITY() returns that new identity as a one-row, one-column result. There are 62
        ' columns: 4 flag and weight columns, 30 price levels and 28 others. The VALUES list must
        ' name them in the same order as the parameters added below.
        strSqlInsert = " INSERT INTO [Product] ([ProductTax], [ProductInactive], [ProductWeightBased], [ProductWeight], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductPLUCode], [ProductEANBarcode], [ProductAccountingCode], [ProductCustomerCode], [ProductDescription], [ProductBrandName], [ProductTypeOrder], [ProductCost], [ProductPrice], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductCurrentQTY], [ProductCurrentWeight], [ProductTypeID], [ProductPackagingID], [CompanyTypeID], [CyhperType], [ProductLocationID], [ProductAreaID], [SpecieCode], [ProductGroupID], [UnitOfMeasureID]) VALUES (@ProductTax, @ProductInactive, @ProductWeightBased, @ProductWeight, @PriceLvl1, @PriceLvl2, @PriceLvl3, @PriceLvl4, @PriceLvl5, @PriceLvl6, @PriceLvl7, @PriceLvl8, @PriceLvl9, @PriceLvl10, @PriceLvl11, @PriceLvl12, @PriceLvl13, @PriceLvl14, @PriceLvl15, @PriceLvl16, @PriceLvl17, @PriceLvl18, @PriceLvl19, @PriceLvl20, @PriceLvl21, @PriceLvl22, @PriceLvl23, @PriceLvl24, @PriceLvl25, @PriceLvl26, @PriceLvl27, @PriceLvl28, @PriceLvl29, @PriceLvl30, @ProductPLUCode, @ProductEANBarcode, @ProductAccountingCode, @ProductCustomerCode, @ProductDescription, @ProductBrandName, @ProductTypeOrder, @ProductCost, @ProductPrice, @ProductOrderWarn, @ProductCustomText1, @ProductCustomText2, @ProductCustomText3, @ProductCustomText4,  @ProductCustomText5, @ProductReplacementCode1, @ProductReplacementCode2, @ProductCurrentQTY, @ProductCurrentWeight, @ProductTypeID, @ProductPackagingID, @CompanyTypeID, @CyhperType, @ProductLocationID, @ProductAreaID, @SpecieCode, @ProductGroupID, @UnitOfMeasureID); SELECT SCOPE_IDENTITY()"
        ' Gets the command for this SQL text from connDefault. All parameter and execution work
        ' below goes through this object.
        cmdInsert = connDefault.GetCommand(strSqlInsert, False)

        ' Parameters are added only when the command arrives with none. A command that already has
        ' parameters keeps them unchanged, and only their values are set below.
        If cmdInsert.IDbCommand.Parameters.Count = 0 Then
            ' The order of these Add calls defines each parameter's index for SetParameter. For
            ' example, @ProductTax is added first and gets index 0, and @PriceLvl1 is added fifth
            ' and gets index 4. Inserting, removing or moving a line here shifts every later
            ' index.
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductTax", SqlDbType.Bit))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductInactive", SqlDbType.Bit))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductWeightBased", SqlDbType.Bit))
            ' Decimal parameters are created without precision or scale. The values from
            ' rowProduct are passed as they are.
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductWeight", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl1", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl2", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl3", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl4", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl5", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl6", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl7", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl8", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl9", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl10", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl11", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl12", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl13", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl14", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl15", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl16", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl17", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl18", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl19", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl20", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl21", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl22", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl23", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl24", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl25", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl26", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl27", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl28", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl29", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@PriceLvl30", SqlDbType.Decimal))
            ' String parameters carry explicit lengths: 16 for PLU and replacement codes, 20 for
            ' accounting, customer, CustomText1 and CyhperType, 50 for brand, type order and
            ' CustomText3 to 5, and 500 for description and CustomText2.
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductPLUCode", SqlDbType.VarChar, 16))
            ' The EAN barcode travels as a 64-bit integer rather than text. Leading zeros in a
            ' barcode are therefore not kept.
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductEANBarcode", SqlDbType.BigInt))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductAccountingCode", SqlDbType.VarChar, 20))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductCustomerCode", SqlDbType.VarChar, 20))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductDescription", SqlDbType.VarChar, 500))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductBrandName", SqlDbType.VarChar, 50))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductTypeOrder", SqlDbType.VarChar, 50))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductCost", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductPrice", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductOrderWarn", SqlDbType.Bit))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductCustomText1", SqlDbType.VarChar, 20))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductCustomText2", SqlDbType.VarChar, 500))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductCustomText3", SqlDbType.VarChar, 50))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductCustomText4", SqlDbType.VarChar, 50))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductCustomText5", SqlDbType.VarChar, 50))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductReplacementCode1", SqlDbType.VarChar, 16))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductReplacementCode2", SqlDbType.VarChar, 16))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductCurrentQTY", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductCurrentWeight", SqlDbType.Decimal))
            ' Foreign-key style IDs are Int except CompanyTypeID and SpecieCode, which are
            ' SmallInt. Values for those two must fit in -32768 to 32767.
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductTypeID", SqlDbType.Int))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductPackagingID", SqlDbType.Int))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTypeID", SqlDbType.SmallInt))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductLocationID", SqlDbType.Int))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductAreaID", SqlDbType.Int))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@SpecieCode", SqlDbType.SmallInt))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductGroupID", SqlDbType.Int))
            cmdInsert.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@UnitOfMeasureID", SqlDbType.Int))
        End If

        ' Set on the command before FetchData, so it is in place for this execution.
        cmdInsert.ErrorMask = CType(2, Deklarit.Data.ErrorMask)

        ' Each value is read from rowProduct by column name and placed at the index matching its
        ' Add call. For example, index 33 is PriceLvl30 and index 34 is ProductPLUCode. A column
        ' name missing from the row's table makes the DataRow indexer throw an ArgumentException
        ' before anything runs.
        cmdInsert.SetParameter(0, rowProduct("ProductTax"))
        cmdInsert.SetParameter(1, rowProduct("ProductInactive"))
        cmdInsert.SetParameter(2, rowProduct("ProductWeightBased"))
        cmdInsert.SetParameter(3, rowProduct("ProductWeight"))
        cmdInsert.SetParameter(4, rowProduct("PriceLvl1"))
        cmdInsert.SetParameter(5, rowProduct("PriceLvl2"))
        cmdInsert.SetParameter(6, rowProduct("PriceLvl3"))
        cmdInsert.SetParameter(7, rowProduct("PriceLvl4"))
        cmdInsert.SetParameter(8, rowProduct("PriceLvl5"))
        cmdInsert.SetParameter(9, rowProduct("PriceLvl6"))
        cmdInsert.SetParameter(10, rowProduct("PriceLvl7"))
        cmdInsert.SetParameter(11, rowProduct("PriceLvl8"))
        cmdInsert.SetParameter(12, rowProduct("PriceLvl9"))
        cmdInsert.SetParameter(13, rowProduct("PriceLvl10"))
        cmdInsert.SetParameter(14, rowProduct("PriceLvl11"))
        cmdInsert.SetParameter(15, rowProduct("PriceLvl12"))
        cmdInsert.SetParameter(16, rowProduct("PriceLvl13"))
        cmdInsert.SetParameter(17, rowProduct("PriceLvl14"))
        cmdInsert.SetParameter(18, rowProduct("PriceLvl15"))
        cmdInsert.SetParameter(19, rowProduct("PriceLvl16"))
        cmdInsert.SetParameter(20, rowProduct("PriceLvl17"))
        cmdInsert.SetParameter(21, rowProduct("PriceLvl18"))
        cmdInsert.SetParameter(22, rowProduct("PriceLvl19"))
        cmdInsert.SetParameter(23, rowProduct("PriceLvl20"))
        cmdInsert.SetParameter(24, rowProduct("PriceLvl21"))
        cmdInsert.SetParameter(25, rowProduct("PriceLvl22"))
        cmdInsert.SetParameter(26, rowProduct("PriceLvl23"))
        cmdInsert.SetParameter(27, rowProduct("PriceLvl24"))
        cmdInsert.SetParameter(28, rowProduct("PriceLvl25"))
        cmdInsert.SetParameter(29, rowProduct("PriceLvl26"))
        cmdInsert.SetParameter(30, rowProduct("PriceLvl27"))
        cmdInsert.SetParameter(31, rowProduct("PriceLvl28"))
        cmdInsert.SetParameter(32, rowProduct("PriceLvl29"))
        cmdInsert.SetParameter(33, rowProduct("PriceLvl30"))
        cmdInsert.SetParameter(34, rowProduct("ProductPLUCode"))
        cmdInsert.SetParameter(35, rowProduct("ProductEANBarcode"))
        cmdInsert.SetParameter(36, rowProduct("ProductAccountingCode"))
        cmdInsert.SetParameter(37, rowProduct("ProductCustomerCode"))
        cmdInsert.SetParameter(38, rowProduct("ProductDescription"))
        cmdInsert.SetParameter(39, rowProduct("ProductBrandName"))
        cmdInsert.SetParameter(40, rowProduct("ProductTypeOrder"))
        cmdInsert.SetParameter(41, rowProduct("ProductCost"))
        cmdInsert.SetParameter(42, rowProduct("ProductPrice"))
        cmdInsert.SetParameter(43, rowProduct("ProductOrderWarn"))
        cmdInsert.SetParameter(44, rowProduct("ProductCustomText1"))
        cmdInsert.SetParameter(45, rowProduct("ProductCustomText2"))
        cmdInsert.SetParameter(46, rowProduct("ProductCustomText3"))
        cmdInsert.SetParameter(47, rowProduct("ProductCustomText4"))
        cmdInsert.SetParameter(48, rowProduct("ProductCustomText5"))
        cmdInsert.SetParameter(49, rowProduct("ProductReplacementCode1"))
        cmdInsert.SetParameter(50, rowProduct("ProductReplacementCode2"))
        cmdInsert.SetParameter(51, rowProduct("ProductCurrentQTY"))
        cmdInsert.SetParameter(52, rowProduct("ProductCurrentWeight"))
        cmdInsert.SetParameter(53, rowProduct("ProductTypeID"))
        cmdInsert.SetParameter(54, rowProduct("ProductPackagingID"))
        cmdInsert.SetParameter(55, rowProduct("CompanyTypeID"))
        cmdInsert.SetParameter(56, rowProduct("CyhperType"))
        cmdInsert.SetParameter(57, rowProduct("ProductLocationID"))
        cmdInsert.SetParameter(58, rowProduct("ProductAreaID"))
        cmdInsert.SetParameter(59, rowProduct("SpecieCode"))
        cmdInsert.SetParameter(60, rowProduct("ProductGroupID"))
        cmdInsert.SetParameter(61, rowProduct("UnitOfMeasureID"))

        ' Runs the INSERT plus SELECT and returns a reader over the identity result. The DupKey
        ' and ForeignKeyError flags tested below are read from this same command after the call.
        rReader = cmdInsert.FetchData

        ' The identity is read only when both flags are clear, that is, only when the insert
        ' succeeded.
        If Not cmdInsert.ForeignKeyError And Not cmdInsert.DupKey Then
            ' The value is read straight from field 0 without a Read call, so FetchData must
            ' return the reader already on its first row. SCOPE_IDENTITY comes back as a numeric,
            ' hence GetDecimal followed by conversion. For example, 1042D becomes 1042. A value
            ' above Int32.MaxValue makes Convert.ToInt32 throw an OverflowException.
            rowProduct.ProductID = Convert.ToInt32(rReader.GetDecimal(0))
            ' The reader is closed here, inside the success branch.
            rReader.Close()
        End If

        ' Because this block is empty, a duplicate key does not stop the method. ProductID keeps
        ' whatever value it had, and the event and level calls below still run.
        If cmdInsert.DupKey Then
            ' we ought to do something if the insert failed due to duplicate primary key
            ' to deal with that we have to study the table definition a little more...
        End If

        ' On a foreign key error, handling passes to CheckIntegrityErrorsProduct and ProductID is
        ' not assigned.
        If cmdInsert.ForeignKeyError Then
            CheckIntegrityErrorsProduct()
        End If

        ' Raised after the insert attempt with StatementType.Insert and the same row object. On
        ' success, handlers already see the new ProductID in it.
        OnProductUpdated(New ProductEventArgs(rowProduct, System.Data.StatementType.Insert))


        ' These two calls run after the event, in this order, whatever the outcome flags were,
        ' unless an earlier call threw.
        ProcessLevelProduct()
        EndLevelProduct()
    End Sub

#End Region        'Methods

End Class
