' The partial ProductDataAdapter writes the row held in rowProduct back to the Product table,
' either updating it in place or removing it, with both statements keyed on ProductID.
' UpdateProduct runs its checks first, then builds a parameterized UPDATE over connDefault and
' fills its parameters by position from rowProduct. After that it executes the statement, raises
' OnProductUpdated, and finishes with ProcessLevelProduct and EndLevelProduct. Delete follows the
' same check, execute and notify pattern with a single-parameter DELETE, then marks rowProduct
' deleted. Both methods share rowProduct, connDefault and the mode fields Gx_mode and sMode1, and
' they depend on the statement running only after the check calls.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports Deklarit.Data
Imports RALBETO.Business
Imports RALBETO.Data.Model


Partial Public Class ProductDataAdapter
	Inherits System.MarshalByRefObject    
	Implements IDataAdapter, IProductDataAdapter

#Region " Instance Variables "       

#End Region

#Region " Methods "

    ''' <summary>
    ''' Sends every non-key column of rowProduct to the Product row with the same ProductID, so the
    ''' caller must have loaded rowProduct with the values to keep.
    ''' </summary>
    Private Sub UpdateProduct()

        ' The three calls run before the SQL text and parameters are built, so any change they
        ' make to rowProduct is picked up by the parameter copy below.
        CheckExtendedTableProduct()
        CheckOptimisticConcurrencyProduct()
        AfterConfirmProduct()
        Dim sql As String
        Dim cmd As ReadWriteCommand
        ' Sets 62 columns and matches on ProductID in the WHERE clause, so the key itself is never
        ' changed; no concurrency condition appears in the WHERE, only in the earlier
        ' CheckOptimisticConcurrencyProduct call.
        sql = " UPDATE [Product] SET [ProductTax]=@ProductTax, [ProductInactive]=@ProductInactive, [ProductWeightBased]=@ProductWeightBased, [ProductWeight]=@ProductWeight, [PriceLvl1]=@PriceLvl1, [PriceLvl2]=@PriceLvl2, [PriceLvl3]=@PriceLvl3, [PriceLvl4]=@PriceLvl4, [PriceLvl5]=@PriceLvl5, [PriceLvl6]=@PriceLvl6, [PriceLvl7]=@PriceLvl7, [PriceLvl8]=@PriceLvl8, [PriceLvl9]=@PriceLvl9, [PriceLvl10]=@PriceLvl10, [PriceLvl11]=@PriceLvl11, [PriceLvl12]=@PriceLvl12, [PriceLvl13]=@PriceLvl13, [PriceLvl14]=@PriceLvl14, [PriceLvl15]=@PriceLvl15, [PriceLvl16]=@PriceLvl16, [PriceLvl17]=@PriceLvl17, [PriceLvl18]=@PriceLvl18, [PriceLvl19]=@PriceLvl19, [PriceLvl20]=@PriceLvl20, [PriceLvl21]=@PriceLvl21, [PriceLvl22]=@PriceLvl22, [PriceLvl23]=@PriceLvl23, [PriceLvl24]=@PriceLvl24, [PriceLvl25]=@PriceLvl25, [PriceLvl26]=@PriceLvl26, [PriceLvl27]=@PriceLvl27, [PriceLvl28]=@PriceLvl28, [PriceLvl29]=@PriceLvl29, [PriceLvl30]=@PriceLvl30, [ProductPLUCode]=@ProductPLUCode, [ProductEANBarcode]=@ProductEANBarcode, [ProductAccountingCode]=@ProductAccountingCode, [ProductCustomerCode]=@ProductCustomerCode, [ProductDescription]=@ProductDescription, [ProductBrandName]=@ProductBrandName, [ProductTypeOrder]=@ProductTypeOrder, [ProductCost]=@ProductCost, [ProductPrice]=@ProductPrice, [ProductOrderWarn]=@ProductOrderWarn, [ProductCustomText1]=@ProductCustomText1, [ProductCustomText2]=@ProductCustomText2, [ProductCustomText3]=@ProductCustomText3, [ProductCustomText4]=@ProductCustomText4, [ProductCustomText5]=@ProductCustomText5, [ProductReplacementCode1]=@ProductReplacementCode1, [ProductReplacementCode2]=@ProductReplacementCode2, [ProductCurrentQTY]=@ProductCurrentQTY, [ProductCurrentWeight]=@ProductCurrentWeight, [ProductTypeID]=@ProductTypeID, [ProductPackagingID]=@ProductPackagingID, [CompanyTypeID]=@CompanyTypeID,  [CyhperType]=@CyhperType, [ProductLocationID]=@ProductLocationID, [ProductAreaID]=@ProductAreaID, [SpecieCode]=@SpecieCode, [ProductGroupID]=@ProductGroupID, [UnitOfMeasureID]=@UnitOfMeasureID  WHERE [ProductID] = @ProductID"

        ' The command may come back already carrying parameters, and the Count = 0 test reuses
        ' them instead of adding duplicates that would shift every index.
        cmd = connDefault.GetCommand(sql, False)

        ' Parameters are added in exactly the order of the SET list, with ProductID last, because
        ' SetParameter below addresses them by position and not by name.
        If cmd.IDbCommand.Parameters.Count = 0 Then

            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductTax", SqlDbType.Bit))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductInactive", SqlDbType.Bit))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductWeightBased", SqlDbType.Bit))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductWeight", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl1", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl2", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl3", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl4", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl5", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl6", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl7", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl8", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl9", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl10", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl11", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl12", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl13", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl14", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl15", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl16", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl17", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl18", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl19", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl20", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl21", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl22", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl23", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl24", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl25", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl26", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl27", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl28", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl29", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceLvl30", SqlDbType.Decimal))
            ' For string parameters the Size argument is the maximum length SqlClient sends, so a
            ' longer value in rowProduct reaches the table cut to that length, e.g. at most 16
            ' characters for the PLU code.
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPLUCode", SqlDbType.VarChar, 16))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductEANBarcode", SqlDbType.BigInt))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductAccountingCode", SqlDbType.VarChar, 20))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductCustomerCode", SqlDbType.VarChar, 20))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductDescription", SqlDbType.VarChar, 500))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductBrandName", SqlDbType.VarChar, 50))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductTypeOrder", SqlDbType.VarChar, 50))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductCost", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPrice", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductOrderWarn", SqlDbType.Bit))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductCustomText1", SqlDbType.VarChar, 20))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductCustomText2", SqlDbType.VarChar, 500))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductCustomText3", SqlDbType.VarChar, 50))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductCustomText4", SqlDbType.VarChar, 50))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductCustomText5", SqlDbType.VarChar, 50))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductReplacementCode1", SqlDbType.VarChar, 16))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductReplacementCode2", SqlDbType.VarChar, 16))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductCurrentQTY", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductCurrentWeight", SqlDbType.Decimal))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductTypeID", SqlDbType.Int))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPackagingID", SqlDbType.Int))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CompanyTypeID", SqlDbType.SmallInt))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationID", SqlDbType.Int))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductAreaID", SqlDbType.Int))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@SpecieCode", SqlDbType.SmallInt))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupID", SqlDbType.Int))
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@UnitOfMeasureID", SqlDbType.Int))
            ' Added last, so it sits at index 62 and feeds the @ProductID placeholder in the WHERE
            ' clause.
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductID", SqlDbType.Int))

        End If

        ' Set after the parameters exist and before any value is assigned, so it applies to this
        ' execution of the UPDATE.
        cmd.ErrorMask = ErrorMask.DisplayError

        ' Each index matches the parameter added at the same position above, e.g. PriceLvl1 is
        ' index 4 because three Bit flags and ProductWeight come first; a new column must go at
        ' the same place in the SQL, the parameter list and here.
        cmd.SetParameter(0, rowProduct("ProductTax"))
        cmd.SetParameter(1, rowProduct("ProductInactive"))
        cmd.SetParameter(2, rowProduct("ProductWeightBased"))
        cmd.SetParameter(3, rowProduct("ProductWeight"))
        cmd.SetParameter(4, rowProduct("PriceLvl1"))
        cmd.SetParameter(5, rowProduct("PriceLvl2"))
        cmd.SetParameter(6, rowProduct("PriceLvl3"))
        cmd.SetParameter(7, rowProduct("PriceLvl4"))
        cmd.SetParameter(8, rowProduct("PriceLvl5"))
        cmd.SetParameter(9, rowProduct("PriceLvl6"))
        cmd.SetParameter(10, rowProduct("PriceLvl7"))
        cmd.SetParameter(11, rowProduct("PriceLvl8"))
        cmd.SetParameter(12, rowProduct("PriceLvl9"))
        cmd.SetParameter(13, rowProduct("PriceLvl10"))
        cmd.SetParameter(14, rowProduct("PriceLvl11"))
        cmd.SetParameter(15, rowProduct("PriceLvl12"))
        cmd.SetParameter(16, rowProduct("PriceLvl13"))
        cmd.SetParameter(17, rowProduct("PriceLvl14"))
        cmd.SetParameter(18, rowProduct("PriceLvl15"))
        cmd.SetParameter(19, rowProduct("PriceLvl16"))
        cmd.SetParameter(20, rowProduct("PriceLvl17"))
        cmd.SetParameter(21, rowProduct("PriceLvl18"))
        cmd.SetParameter(22, rowProduct("PriceLvl19"))
        cmd.SetParameter(23, rowProduct("PriceLvl20"))
        cmd.SetParameter(24, rowProduct("PriceLvl21"))
        cmd.SetParameter(25, rowProduct("PriceLvl22"))
        cmd.SetParameter(26, rowProduct("PriceLvl23"))
        cmd.SetParameter(27, rowProduct("PriceLvl24"))
        cmd.SetParameter(28, rowProduct("PriceLvl25"))
        cmd.SetParameter(29, rowProduct("PriceLvl26"))
        cmd.SetParameter(30, rowProduct("PriceLvl27"))
        cmd.SetParameter(31, rowProduct("PriceLvl28"))
        cmd.SetParameter(32, rowProduct("PriceLvl29"))
        cmd.SetParameter(33, rowProduct("PriceLvl30"))
        cmd.SetParameter(34, rowProduct("ProductPLUCode"))
        cmd.SetParameter(35, rowProduct("ProductEANBarcode"))
        cmd.SetParameter(36, rowProduct("ProductAccountingCode"))
        cmd.SetParameter(37, rowProduct("ProductCustomerCode"))
        cmd.SetParameter(38, rowProduct("ProductDescription"))
        cmd.SetParameter(39, rowProduct("ProductBrandName"))
        cmd.SetParameter(40, rowProduct("ProductTypeOrder"))
        cmd.SetParameter(41, rowProduct("ProductCost"))
        cmd.SetParameter(42, rowProduct("ProductPrice"))
        cmd.SetParameter(43, rowProduct("ProductOrderWarn"))
        cmd.SetParameter(44, rowProduct("ProductCustomText1"))
        cmd.SetParameter(45, rowProduct("ProductCustomText2"))
        cmd.SetParameter(46, rowProduct("ProductCustomText3"))
        cmd.SetParameter(47, rowProduct("ProductCustomText4"))
        cmd.SetParameter(48, rowProduct("ProductCustomText5"))
        cmd.SetParameter(49, rowProduct("ProductReplacementCode1"))
        cmd.SetParameter(50, rowProduct("ProductReplacementCode2"))
        cmd.SetParameter(51, rowProduct("ProductCurrentQTY"))
        cmd.SetParameter(52, rowProduct("ProductCurrentWeight"))
        cmd.SetParameter(53, rowProduct("ProductTypeID"))
        cmd.SetParameter(54, rowProduct("ProductPackagingID"))
        cmd.SetParameter(55, rowProduct("CompanyTypeID"))
        cmd.SetParameter(56, rowProduct("CyhperType"))
        cmd.SetParameter(57, rowProduct("ProductLocationID"))
        cmd.SetParameter(58, rowProduct("ProductAreaID"))
        cmd.SetParameter(59, rowProduct("SpecieCode"))
        cmd.SetParameter(60, rowProduct("ProductGroupID"))
        cmd.SetParameter(61, rowProduct("UnitOfMeasureID"))
        ' The key is read from the row's current value, so the UPDATE hits the row whose ProductID
        ' rowProduct now holds.
        cmd.SetParameter(62, rowProduct("ProductID"))

        cmd.ExecuteStmt()

        ' The statement's own result is only inspected for a foreign key error, and
        ' CheckIntegrityErrorsProduct is called for that case alone.
        If cmd.ForeignKeyError Then
            CheckIntegrityErrorsProduct()
        End If

        ' Raised after the statement runs, carrying the same row and StatementType.Update, so
        ' handlers see the values just sent to the table.
        OnProductUpdated(New ProductEventArgs(rowProduct, StatementType.Update))

        ' Level processing and closing happen only after subscribers have been notified of the
        ' update.
        ProcessLevelProduct()
        EndLevelProduct()
    End Sub

    ''' <summary>
    ''' Removes the Product row whose ProductID matches rowProduct, then marks the in-memory row as
    ''' deleted.
    ''' </summary>
    Private Sub Delete()
        ' Set before any check runs, so CheckOptimisticConcurrencyProduct and the calls after it
        ' see Delete as the current mode.
        Gx_mode = StatementType.Delete
        CheckOptimisticConcurrencyProduct()
        OnDeleteControlsProduct()
        ' The controls and nested-level step come before AfterConfirmProduct and before the
        ' DELETE, keeping the same check-then-confirm-then-execute order used by UpdateProduct.
        ProcessNestedLevelProductexception()
        AfterConfirmProduct()
        Dim cmd As ReadWriteCommand
        ' Only the key is needed here, so the command carries a single parameter at index 0.
        cmd = connDefault.GetCommand("DELETE FROM [Product]  WHERE [ProductID] = @ProductID", False)

        ' As in UpdateProduct, a reused command that already has its parameter is left as it is.
        If cmd.IDbCommand.Parameters.Count = 0 Then
            cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductID", SqlDbType.Int))
        End If

        cmd.ErrorMask = ErrorMask.DisplayError
        ' ProductID must be read here, before rowProduct.Delete below, because ADO.NET does not
        ' allow reading the current version of a row once it is marked deleted.
        cmd.SetParameter(0, rowProduct("ProductID"))
        cmd.ExecuteStmt()
        ' A foreign key error from the DELETE is passed to CheckDeleteErrorsProduct; no other
        ' result of the statement is examined.
        If cmd.ForeignKeyError Then
            CheckDeleteErrorsProduct()
        End If

        ' The event is raised while rowProduct is still readable, so handlers can use its current
        ' values before the row is marked deleted.
        OnProductUpdated(New ProductEventArgs(rowProduct, StatementType.Delete))
        ' Marks the DataRow deleted in its table; for a row that was only added and never
        ' accepted, ADO.NET removes it from the table outright.
        rowProduct.Delete()
        ' Gx_mode is saved into sMode1, forced to Delete for EndLevelProduct, then restored.
        ' EndLevelProduct therefore always runs in Delete mode, even if an earlier call changed
        ' Gx_mode, and afterward the mode in effect before this step is put back.
        sMode1 = Gx_mode
        Gx_mode = StatementType.Delete
        EndLevelProduct()
        Gx_mode = sMode1
    End Sub

#End Region

End Class
