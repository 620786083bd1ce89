' Checks that a Product row that is not being inserted still holds, in the database, the values
' the adapter captured as originals. CheckOptimisticConcurrencyProduct re-reads the row by key
' under an update lock. It compares each column after the key with the matching m__...Original
' field, and throws a locked or changed exception when the check fails. It relies on class state
' set elsewhere: Gx_mode, rowProduct, connDefault, dsDefault, resourceManager and the
' original-value fields, which must hold the pre-edit values when this runs.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Resources

Imports Deklarit.Data
Imports Deklarit.Utils

Partial Public Class ProductDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter
	Implements IProductDataAdapter
 
  
#Region "Format  Declarations"
  
  
#End Region
#Region "Fields"
  
  
#End Region
#Region "Exception Classes"
#End Region
 
#Region "CheckOptimisticConcurrency"
    ''' <summary>
    ''' Returns normally only when the row exists and all 62 compared columns match; otherwise it
    ''' throws. Column 0, ProductID, is not compared because it is the lookup key.
    ''' </summary>
    Private Sub CheckOptimisticConcurrencyProduct()
        ' Inserts skip the check entirely, since a new row has no stored version to compare
        ' against.
        If Gx_mode <> StatementType.Insert Then
            Dim cmd As ReadWriteCommand
            ' The column order here fixes the ordinals read below, from ProductTax at 1 through
            ' UnitOfMeasureID at 62. Adding, removing or reordering a column means shifting every
            ' later index. UPDLOCK makes SQL Server take update locks on the row as it is read, so
            ' other writers wait while that lock is held.
            cmd = connDefault.GetCommand("SELECT [ProductID], [ProductTax], [ProductInactive], [ProductWeightBased], [ProductWeight], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductPLUCode], [ProductEANBarcode], [ProductAccountingCode], [ProductCustomerCode], [ProductDescription], [ProductBrandName], [ProductTypeOrder], [ProductCost], [ProductPrice], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductCurrentQTY], [ProductCurrentWeight], [ProductTypeID], [ProductPackagingID], [CompanyTypeID], [CyhperType], [ProductLocationID], [ProductAreaID], [SpecieCode], [ProductGroupID], [UnitOfMeasureID] FROM [Product] (UPDLOCK) WHERE [ProductID] = @ProductID ", False)
            ' The parameter is added only when the command has none, so a command returned with
            ' @ProductID already present is reused without adding it twice.
            If cmd.IDbCommand.Parameters.Count = 0 Then
                cmd.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", System.Data.SqlDbType.Int))
            End If
            ' Binds the key from the current row to parameter 0, @ProductID.
            cmd.SetParameter(0, rowProduct("ProductID"))
      Dim dr As System.Data.IDataReader = cmd.FetchData()
            ' A lock report takes precedence over any comparison. The reader is closed first so it
            ' is not left open when the exception leaves the method.
            If (cmd.Locked) Then
                dr.Close()
                Throw New ProductDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "Product"))
            End If
            ' _Condition records whether any mismatch has been found across the chained blocks
            ' below. It is a field, not a local, so it must be reset here or it could carry a
            ' value from an earlier call.
            _Condition = False
            ' Each block has the form Not(Not _Condition AndAlso a AndAlso b ...) OrElse Not e.
            ' Once _Condition is True, the AndAlso short-circuits and the OrElse never evaluates
            ' e, so no further columns are read. Here HasMoreRows guards the reader: if no row
            ' came back, for example because the product was deleted, no column is read,
            ' _Condition becomes True and the final block throws the changed exception.
            If Not (cmd.HasMoreRows AndAlso _
                m__ProductTaxOriginal.Equals(dsDefault.Db.GetBoolean(dr, 1)) AndAlso _
                m__ProductInactiveOriginal.Equals(dsDefault.Db.GetBoolean(dr, 2)) AndAlso _
                m__ProductWeightBasedOriginal.Equals(dsDefault.Db.GetBoolean(dr, 3)) AndAlso _
                m__ProductWeightOriginal.Equals(dsDefault.Db.GetDecimal(dr, 4))) OrElse _
                Not (m__PriceLvl1Original.Equals(dsDefault.Db.GetDecimal(dr, 5))) Then
                _Condition = True
            End If
            ' Example: if only PriceLvl7 differs, blocks one and two leave _Condition False. The
            ' third block's chain then fails at ordinal 11 and sets it True, and every later block
            ' skips its reads.
            If Not (Not (_Condition) AndAlso _
                m__PriceLvl2Original.Equals(dsDefault.Db.GetDecimal(dr, 6)) AndAlso _
                m__PriceLvl3Original.Equals(dsDefault.Db.GetDecimal(dr, 7)) AndAlso _
                m__PriceLvl4Original.Equals(dsDefault.Db.GetDecimal(dr, 8)) AndAlso _
                m__PriceLvl5Original.Equals(dsDefault.Db.GetDecimal(dr, 9))) OrElse _
                Not (m__PriceLvl6Original.Equals(dsDefault.Db.GetDecimal(dr, 10))) Then
                _Condition = True
            End If
            If Not (Not (_Condition) AndAlso _
                m__PriceLvl7Original.Equals(dsDefault.Db.GetDecimal(dr, 11)) AndAlso _
                m__PriceLvl8Original.Equals(dsDefault.Db.GetDecimal(dr, 12)) AndAlso _
                m__PriceLvl9Original.Equals(dsDefault.Db.GetDecimal(dr, 13)) AndAlso _
                m__PriceLvl10Original.Equals(dsDefault.Db.GetDecimal(dr, 14))) OrElse _
                Not (m__PriceLvl11Original.Equals(dsDefault.Db.GetDecimal(dr, 15))) Then
                _Condition = True
            End If
            If Not (Not (_Condition) AndAlso _
                m__PriceLvl12Original.Equals(dsDefault.Db.GetDecimal(dr, 16)) AndAlso _
                m__PriceLvl13Original.Equals(dsDefault.Db.GetDecimal(dr, 17)) AndAlso _
                m__PriceLvl14Original.Equals(dsDefault.Db.GetDecimal(dr, 18)) AndAlso _
                m__PriceLvl15Original.Equals(dsDefault.Db.GetDecimal(dr, 19))) OrElse _
                Not (m__PriceLvl16Original.Equals(dsDefault.Db.GetDecimal(dr, 20))) Then
                _Condition = True
            End If
            If Not (Not (_Condition) AndAlso _
                m__PriceLvl17Original.Equals(dsDefault.Db.GetDecimal(dr, 21)) AndAlso _
                m__PriceLvl18Original.Equals(dsDefault.Db.GetDecimal(dr, 22)) AndAlso _
                m__PriceLvl19Original.Equals(dsDefault.Db.GetDecimal(dr, 23)) AndAlso _
                m__PriceLvl20Original.Equals(dsDefault.Db.GetDecimal(dr, 24))) OrElse _
                Not (m__PriceLvl21Original.Equals(dsDefault.Db.GetDecimal(dr, 25))) Then
                _Condition = True
            End If
            If Not (Not (_Condition) AndAlso _
                m__PriceLvl22Original.Equals(dsDefault.Db.GetDecimal(dr, 26)) AndAlso _
                m__PriceLvl23Original.Equals(dsDefault.Db.GetDecimal(dr, 27)) AndAlso _
                m__PriceLvl24Original.Equals(dsDefault.Db.GetDecimal(dr, 28)) AndAlso _
                m__PriceLvl25Original.Equals(dsDefault.Db.GetDecimal(dr, 29))) OrElse _
                Not (m__PriceLvl26Original.Equals(dsDefault.Db.GetDecimal(dr, 30))) Then
                _Condition = True
            End If
            ' String columns go through StringUtil.ObjectStringEquals. Numeric and Boolean columns
            ' instead use Equals on the stored original against the typed value read at the same
            ' ordinal.
            If Not (Not (_Condition) AndAlso _
                m__PriceLvl27Original.Equals(dsDefault.Db.GetDecimal(dr, 31)) AndAlso _
                m__PriceLvl28Original.Equals(dsDefault.Db.GetDecimal(dr, 32)) AndAlso _
                m__PriceLvl29Original.Equals(dsDefault.Db.GetDecimal(dr, 33)) AndAlso _
                m__PriceLvl30Original.Equals(dsDefault.Db.GetDecimal(dr, 34))) OrElse _
                Not (StringUtil.ObjectStringEquals(m__ProductPLUCodeOriginal, dsDefault.Db.GetString(dr, 35))) Then
                _Condition = True
            End If
            ' ProductEANBarcode is read with GetInt64, while the other code columns are read as
            ' strings. Equals on a boxed value of a different numeric type returns False, so the
            ' getter must match the original field's type.
            If Not (Not (_Condition) AndAlso _
                m__ProductEANBarcodeOriginal.Equals(dsDefault.Db.GetInt64(dr, 36)) AndAlso _
                StringUtil.ObjectStringEquals(m__ProductAccountingCodeOriginal, dsDefault.Db.GetString(dr, 37)) AndAlso _
                StringUtil.ObjectStringEquals(m__ProductCustomerCodeOriginal, dsDefault.Db.GetString(dr, 38)) AndAlso _
                StringUtil.ObjectStringEquals(m__ProductDescriptionOriginal, dsDefault.Db.GetString(dr, 39))) OrElse _
                Not (StringUtil.ObjectStringEquals(m__ProductBrandNameOriginal, dsDefault.Db.GetString(dr, 40))) Then
                _Condition = True
            End If
            If Not (Not (_Condition) AndAlso _
                StringUtil.ObjectStringEquals(m__ProductTypeOrderOriginal, dsDefault.Db.GetString(dr, 41)) AndAlso _
                m__ProductCostOriginal.Equals(dsDefault.Db.GetDecimal(dr, 42)) AndAlso _
                m__ProductPriceOriginal.Equals(dsDefault.Db.GetDecimal(dr, 43)) AndAlso _
                m__ProductOrderWarnOriginal.Equals(dsDefault.Db.GetBoolean(dr, 44))) OrElse _
                Not (StringUtil.ObjectStringEquals(m__ProductCustomText1Original, dsDefault.Db.GetString(dr, 45))) Then
                _Condition = True
            End If
            If Not (Not (_Condition) AndAlso _
                StringUtil.ObjectStringEquals(m__ProductCustomText2Original, dsDefault.Db.GetString(dr, 46)) AndAlso _
                StringUtil.ObjectStringEquals(m__ProductCustomText3Original, dsDefault.Db.GetString(dr, 47)) AndAlso _
                StringUtil.ObjectStringEquals(m__ProductCustomText4Original, dsDefault.Db.GetString(dr, 48)) AndAlso _
                StringUtil.ObjectStringEquals(m__ProductCustomText5Original, dsDefault.Db.GetString(dr, 49))) OrElse _
                Not (StringUtil.ObjectStringEquals(m__ProductReplacementCode1Original, dsDefault.Db.GetString(dr, 50))) Then
                _Condition = True
            End If
            If Not (Not (_Condition) AndAlso _
                StringUtil.ObjectStringEquals(m__ProductReplacementCode2Original, dsDefault.Db.GetString(dr, 51)) AndAlso _
                m__ProductCurrentQTYOriginal.Equals(dsDefault.Db.GetDecimal(dr, 52)) AndAlso _
                m__ProductCurrentWeightOriginal.Equals(dsDefault.Db.GetDecimal(dr, 53)) AndAlso _
                m__ProductTypeIDOriginal.Equals(dsDefault.Db.GetInt32(dr, 54))) OrElse _
                Not (m__ProductPackagingIDOriginal.Equals(dsDefault.Db.GetInt32(dr, 55))) Then
                _Condition = True
            End If
            ' CompanyTypeID and SpecieCode use GetInt16, while the ID columns around them use
            ' GetInt32. Each getter has to agree with both the column type and the type of the
            ' original field.
            If Not (Not (_Condition) AndAlso _
                m__CompanyTypeIDOriginal.Equals(dsDefault.Db.GetInt16(dr, 56)) AndAlso _
                StringUtil.ObjectStringEquals(m__CyhperTypeOriginal, dsDefault.Db.GetString(dr, 57)) AndAlso _
                m__ProductLocationIDOriginal.Equals(dsDefault.Db.GetInt32(dr, 58)) AndAlso _
                m__ProductAreaIDOriginal.Equals(dsDefault.Db.GetInt32(dr, 59))) OrElse _
                Not (m__SpecieCodeOriginal.Equals(dsDefault.Db.GetInt16(dr, 60))) Then
                _Condition = True
            End If
            ' The last block both finishes the comparison and decides the outcome. If _Condition
            ' was already True, or either of the last two columns differs, the check fails here
            ' instead of setting the flag.
            If Not (Not (_Condition) AndAlso _
                m__ProductGroupIDOriginal.Equals(dsDefault.Db.GetInt32(dr, 61))) OrElse _
                Not (m__UnitOfMeasureIDOriginal.Equals(dsDefault.Db.GetInt32(dr, 62))) Then
                ' Closed before throwing, as on the locked path above.
                dr.Close()
                ' Both failure messages come from resource strings, "lock" and "waschg", formatted
                ' with the invariant culture and "Product" as the argument.
                Throw New ProductDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "Product"))
            End If
            ' Reached only when every compared column matched; this closes the reader on the
            ' success path.
            dr.Close()
        End If
    End Sub
#End Region
End Class
