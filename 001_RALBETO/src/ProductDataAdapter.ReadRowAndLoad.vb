' Snapshots the stored values of the current product row into the m__…Original fields, then fills
' that row's description columns from related lookup tables. ReadRowProduct sets Gx_mode from the
' row state and saves each column's pre-edit value, or the current value for an Added row. For a
' Deleted row it also sets _Gxremove and points rowProduct at the row returned by
' DataSetUtil.CloneOriginalDataRow. LoadProduct reads the key columns of whatever row rowProduct
' holds and writes eight description columns back into it, one query per lookup. Both methods
' share the rowProduct field, so a row swapped in by ReadRowProduct is the one LoadProduct sees if
' it runs afterwards.
Imports System.Data.SqlTypes
Imports Deklarit.Utils

Partial Public Class ProductDataAdapter
	Inherits System.MarshalByRefObject
	Implements System.Data.IDataAdapter, IProductDataAdapter

	''' <summary>
	''' Prepares per-row state from rowProduct: the mode, the original value of every stored column,
	''' and the removal flag. Calculated description columns such as CompanyTypeDesc are not
	''' snapshotted here; only the base columns are.
	''' </summary>
	Private Sub ReadRowProduct()
		' The mode is taken from the row state before anything else, so it reflects the row as
		' handed in, not any row swapped in at the end of this method.
		Gx_mode = Deklarit.Utils.Mode.FromRowState(Me.rowProduct.RowState)
		' An Added row has no Original version in ADO.NET and indexing it with
		' DataRowVersion.Original throws, so only Modified, Unchanged and Deleted rows take this
		' branch.
		If (Me.rowProduct.RowState <> DataRowState.Added) Then
			' Original is the value as last loaded or accepted, not the edited one. Example:
			' ProductPrice loaded as 10 and edited to 12 on a Modified row gives
			' m__ProductPriceOriginal = 10. A Deleted row also works here, because its Original
			' version stays readable even though its current one does not.
			Me.m__ProductTaxOriginal = Me.rowProduct("ProductTax", DataRowVersion.Original)
			Me.m__ProductInactiveOriginal = Me.rowProduct("ProductInactive", DataRowVersion.Original)
			Me.m__ProductWeightBasedOriginal = Me.rowProduct("ProductWeightBased", DataRowVersion.Original)
			Me.m__ProductWeightOriginal = Me.rowProduct("ProductWeight", DataRowVersion.Original)
			Me.m__PriceLvl1Original = Me.rowProduct("PriceLvl1", DataRowVersion.Original)
			Me.m__PriceLvl2Original = Me.rowProduct("PriceLvl2", DataRowVersion.Original)
			Me.m__PriceLvl3Original = Me.rowProduct("PriceLvl3", DataRowVersion.Original)
			Me.m__PriceLvl4Original = Me.rowProduct("PriceLvl4", DataRowVersion.Original)
			Me.m__PriceLvl5Original = Me.rowProduct("PriceLvl5", DataRowVersion.Original)
			Me.m__PriceLvl6Original = Me.rowProduct("PriceLvl6", DataRowVersion.Original)
			Me.m__PriceLvl7Original = Me.rowProduct("PriceLvl7", DataRowVersion.Original)
			Me.m__PriceLvl8Original = Me.rowProduct("PriceLvl8", DataRowVersion.Original)
			Me.m__PriceLvl9Original = Me.rowProduct("PriceLvl9", DataRowVersion.Original)
			Me.m__PriceLvl10Original = Me.rowProduct("PriceLvl10", DataRowVersion.Original)
			Me.m__PriceLvl11Original = Me.rowProduct("PriceLvl11", DataRowVersion.Original)
			Me.m__PriceLvl12Original = Me.rowProduct("PriceLvl12", DataRowVersion.Original)
			Me.m__PriceLvl13Original = Me.rowProduct("PriceLvl13", DataRowVersion.Original)
			Me.m__PriceLvl14Original = Me.rowProduct("PriceLvl14", DataRowVersion.Original)
			Me.m__PriceLvl15Original = Me.rowProduct("PriceLvl15", DataRowVersion.Original)
			Me.m__PriceLvl16Original = Me.rowProduct("PriceLvl16", DataRowVersion.Original)
			Me.m__PriceLvl17Original = Me.rowProduct("PriceLvl17", DataRowVersion.Original)
			Me.m__PriceLvl18Original = Me.rowProduct("PriceLvl18", DataRowVersion.Original)
			Me.m__PriceLvl19Original = Me.rowProduct("PriceLvl19", DataRowVersion.Original)
			Me.m__PriceLvl20Original = Me.rowProduct("PriceLvl20", DataRowVersion.Original)
			Me.m__PriceLvl21Original = Me.rowProduct("PriceLvl21", DataRowVersion.Original)
			Me.m__PriceLvl22Original = Me.rowProduct("PriceLvl22", DataRowVersion.Original)
			Me.m__PriceLvl23Original = Me.rowProduct("PriceLvl23", DataRowVersion.Original)
			Me.m__PriceLvl24Original = Me.rowProduct("PriceLvl24", DataRowVersion.Original)
			Me.m__PriceLvl25Original = Me.rowProduct("PriceLvl25", DataRowVersion.Original)
			Me.m__PriceLvl26Original = Me.rowProduct("PriceLvl26", DataRowVersion.Original)
			Me.m__PriceLvl27Original = Me.rowProduct("PriceLvl27", DataRowVersion.Original)
			Me.m__PriceLvl28Original = Me.rowProduct("PriceLvl28", DataRowVersion.Original)
			Me.m__PriceLvl29Original = Me.rowProduct("PriceLvl29", DataRowVersion.Original)
			Me.m__PriceLvl30Original = Me.rowProduct("PriceLvl30", DataRowVersion.Original)
			Me.m__ProductPLUCodeOriginal = Me.rowProduct("ProductPLUCode", DataRowVersion.Original)
			Me.m__ProductEANBarcodeOriginal = Me.rowProduct("ProductEANBarcode", DataRowVersion.Original)
			Me.m__ProductAccountingCodeOriginal = Me.rowProduct("ProductAccountingCode", DataRowVersion.Original)
			Me.m__ProductCustomerCodeOriginal = Me.rowProduct("ProductCustomerCode", DataRowVersion.Original)
			Me.m__ProductDescriptionOriginal = Me.rowProduct("ProductDescription", DataRowVersion.Original)
			Me.m__ProductBrandNameOriginal = Me.rowProduct("ProductBrandName", DataRowVersion.Original)
			Me.m__ProductTypeOrderOriginal = Me.rowProduct("ProductTypeOrder", DataRowVersion.Original)
			Me.m__ProductCostOriginal = Me.rowProduct("ProductCost", DataRowVersion.Original)
			Me.m__ProductPriceOriginal = Me.rowProduct("ProductPrice", DataRowVersion.Original)
			Me.m__ProductOrderWarnOriginal = Me.rowProduct("ProductOrderWarn", DataRowVersion.Original)
			Me.m__ProductCustomText1Original = Me.rowProduct("ProductCustomText1", DataRowVersion.Original)
			Me.m__ProductCustomText2Original = Me.rowProduct("ProductCustomText2", DataRowVersion.Original)
			Me.m__ProductCustomText3Original = Me.rowProduct("ProductCustomText3", DataRowVersion.Original)
			Me.m__ProductCustomText4Original = Me.rowProduct("ProductCustomText4", DataRowVersion.Original)
			Me.m__ProductCustomText5Original = Me.rowProduct("ProductCustomText5", DataRowVersion.Original)
			Me.m__ProductReplacementCode1Original = Me.rowProduct("ProductReplacementCode1", DataRowVersion.Original)
			Me.m__ProductReplacementCode2Original = Me.rowProduct("ProductReplacementCode2", DataRowVersion.Original)
			Me.m__ProductCurrentQTYOriginal = Me.rowProduct("ProductCurrentQTY", DataRowVersion.Original)
			Me.m__ProductCurrentWeightOriginal = Me.rowProduct("ProductCurrentWeight", DataRowVersion.Original)
			' The foreign key columns are snapshotted the same way as the data columns, so the
			' saved originals cover ProductTypeID through UnitOfMeasureID as well.
			Me.m__ProductTypeIDOriginal = Me.rowProduct("ProductTypeID", DataRowVersion.Original)
			Me.m__ProductPackagingIDOriginal = Me.rowProduct("ProductPackagingID", DataRowVersion.Original)
			Me.m__CompanyTypeIDOriginal = Me.rowProduct("CompanyTypeID", DataRowVersion.Original)
			Me.m__CyhperTypeOriginal = Me.rowProduct("CyhperType", DataRowVersion.Original)
			Me.m__ProductLocationIDOriginal = Me.rowProduct("ProductLocationID", DataRowVersion.Original)
			Me.m__ProductAreaIDOriginal = Me.rowProduct("ProductAreaID", DataRowVersion.Original)
			Me.m__SpecieCodeOriginal = Me.rowProduct("SpecieCode", DataRowVersion.Original)
			Me.m__ProductGroupIDOriginal = Me.rowProduct("ProductGroupID", DataRowVersion.Original)
			Me.m__UnitOfMeasureIDOriginal = Me.rowProduct("UnitOfMeasureID", DataRowVersion.Original)
		Else
			' For a new row the current value stands in as the "original", so every m__…Original
			' field is still set on every call. Example: an Added row with ProductPrice 12 gives
			' m__ProductPriceOriginal = 12.
			Me.m__ProductTaxOriginal = Me.rowProduct("ProductTax")
			Me.m__ProductInactiveOriginal = Me.rowProduct("ProductInactive")
			Me.m__ProductWeightBasedOriginal = Me.rowProduct("ProductWeightBased")
			Me.m__ProductWeightOriginal = Me.rowProduct("ProductWeight")
			Me.m__PriceLvl1Original = Me.rowProduct("PriceLvl1")
			Me.m__PriceLvl2Original = Me.rowProduct("PriceLvl2")
			Me.m__PriceLvl3Original = Me.rowProduct("PriceLvl3")
			Me.m__PriceLvl4Original = Me.rowProduct("PriceLvl4")
			Me.m__PriceLvl5Original = Me.rowProduct("PriceLvl5")
			Me.m__PriceLvl6Original = Me.rowProduct("PriceLvl6")
			Me.m__PriceLvl7Original = Me.rowProduct("PriceLvl7")
			Me.m__PriceLvl8Original = Me.rowProduct("PriceLvl8")
			Me.m__PriceLvl9Original = Me.rowProduct("PriceLvl9")
			Me.m__PriceLvl10Original = Me.rowProduct("PriceLvl10")
			Me.m__PriceLvl11Original = Me.rowProduct("PriceLvl11")
			Me.m__PriceLvl12Original = Me.rowProduct("PriceLvl12")
			Me.m__PriceLvl13Original = Me.rowProduct("PriceLvl13")
			Me.m__PriceLvl14Original = Me.rowProduct("PriceLvl14")
			Me.m__PriceLvl15Original = Me.rowProduct("PriceLvl15")
			Me.m__PriceLvl16Original = Me.rowProduct("PriceLvl16")
			Me.m__PriceLvl17Original = Me.rowProduct("PriceLvl17")
			Me.m__PriceLvl18Original = Me.rowProduct("PriceLvl18")
			Me.m__PriceLvl19Original = Me.rowProduct("PriceLvl19")
			Me.m__PriceLvl20Original = Me.rowProduct("PriceLvl20")
			Me.m__PriceLvl21Original = Me.rowProduct("PriceLvl21")
			Me.m__PriceLvl22Original = Me.rowProduct("PriceLvl22")
			Me.m__PriceLvl23Original = Me.rowProduct("PriceLvl23")
			Me.m__PriceLvl24Original = Me.rowProduct("PriceLvl24")
			Me.m__PriceLvl25Original = Me.rowProduct("PriceLvl25")
			Me.m__PriceLvl26Original = Me.rowProduct("PriceLvl26")
			Me.m__PriceLvl27Original = Me.rowProduct("PriceLvl27")
			Me.m__PriceLvl28Original = Me.rowProduct("PriceLvl28")
			Me.m__PriceLvl29Original = Me.rowProduct("PriceLvl29")
			Me.m__PriceLvl30Original = Me.rowProduct("PriceLvl30")
			Me.m__ProductPLUCodeOriginal = Me.rowProduct("ProductPLUCode")
			Me.m__ProductEANBarcodeOriginal = Me.rowProduct("ProductEANBarcode")
			Me.m__ProductAccountingCodeOriginal = Me.rowProduct("ProductAccountingCode")
			Me.m__ProductCustomerCodeOriginal = Me.rowProduct("ProductCustomerCode")
			Me.m__ProductDescriptionOriginal = Me.rowProduct("ProductDescription")
			Me.m__ProductBrandNameOriginal = Me.rowProduct("ProductBrandName")
			Me.m__ProductTypeOrderOriginal = Me.rowProduct("ProductTypeOrder")
			Me.m__ProductCostOriginal = Me.rowProduct("ProductCost")
			Me.m__ProductPriceOriginal = Me.rowProduct("ProductPrice")
			Me.m__ProductOrderWarnOriginal = Me.rowProduct("ProductOrderWarn")
			Me.m__ProductCustomText1Original = Me.rowProduct("ProductCustomText1")
			Me.m__ProductCustomText2Original = Me.rowProduct("ProductCustomText2")
			Me.m__ProductCustomText3Original = Me.rowProduct("ProductCustomText3")
			Me.m__ProductCustomText4Original = Me.rowProduct("ProductCustomText4")
			Me.m__ProductCustomText5Original = Me.rowProduct("ProductCustomText5")
			Me.m__ProductReplacementCode1Original = Me.rowProduct("ProductReplacementCode1")
			Me.m__ProductReplacementCode2Original = Me.rowProduct("ProductReplacementCode2")
			Me.m__ProductCurrentQTYOriginal = Me.rowProduct("ProductCurrentQTY")
			Me.m__ProductCurrentWeightOriginal = Me.rowProduct("ProductCurrentWeight")
			Me.m__ProductTypeIDOriginal = Me.rowProduct("ProductTypeID")
			Me.m__ProductPackagingIDOriginal = Me.rowProduct("ProductPackagingID")
			Me.m__CompanyTypeIDOriginal = Me.rowProduct("CompanyTypeID")
			Me.m__CyhperTypeOriginal = Me.rowProduct("CyhperType")
			Me.m__ProductLocationIDOriginal = Me.rowProduct("ProductLocationID")
			Me.m__ProductAreaIDOriginal = Me.rowProduct("ProductAreaID")
			Me.m__SpecieCodeOriginal = Me.rowProduct("SpecieCode")
			Me.m__ProductGroupIDOriginal = Me.rowProduct("ProductGroupID")
			Me.m__UnitOfMeasureIDOriginal = Me.rowProduct("UnitOfMeasureID")
		End If
		' True only for a Deleted row. Added, Modified and Unchanged rows all leave _Gxremove
		' False.
		Me._Gxremove = (Me.rowProduct.RowState = DataRowState.Deleted)
		If Me._Gxremove Then
			' A Deleted row refuses default-version reads such as rowProduct("ProductTypeID").
			' After this line, later reads of rowProduct go to the row this call returns instead.
			' The DirectCast fails at run time if that row is not a ProductDataSet.ProductRow.
			Me.rowProduct = DirectCast(DataSetUtil.CloneOriginalDataRow(Me.rowProduct), ProductDataSet.ProductRow)
		End If
	End Sub

	''' <summary>
	''' Resolves each key column of rowProduct to its display text with a single-value SELECT,
	''' writing the result into the matching description column of the same row. Each lookup opens a
	''' connection, reads at most the first row's first column, then closes its reader and
	''' connection before the next lookup starts.
	''' </summary>
	Private Sub LoadProduct()
		' Each lookup has its own reader, command and connection variables. The numeric suffixes
		' do not follow the order the lookups run in, and the CompanyType trio is declared inside
		' its If block.
		Dim reader_7 As IDataReader
		Dim cmd_7 As Deklarit.Data.ReadOnlyCommand
		Dim con_7 As Deklarit.Data.ReadOnlyConnection

		Dim reader_6 As IDataReader
		Dim cmd_6 As Deklarit.Data.ReadOnlyCommand
		Dim con_6 As Deklarit.Data.ReadOnlyConnection

		Dim reader As IDataReader
		Dim cmd As Deklarit.Data.ReadOnlyCommand
		Dim con As Deklarit.Data.ReadOnlyConnection

		Dim reader_1 As IDataReader
		Dim cmd_1 As Deklarit.Data.ReadOnlyCommand
		Dim con_1 As Deklarit.Data.ReadOnlyConnection

		Dim reader_2 As IDataReader
		Dim cmd_2 As Deklarit.Data.ReadOnlyCommand
		Dim con_2 As Deklarit.Data.ReadOnlyConnection

		Dim reader_3 As IDataReader
		Dim cmd_3 As Deklarit.Data.ReadOnlyCommand
		Dim con_3 As Deklarit.Data.ReadOnlyConnection

		Dim reader_4 As IDataReader
		Dim cmd_4 As Deklarit.Data.ReadOnlyCommand
		Dim con_4 As Deklarit.Data.ReadOnlyConnection

		'Get CompanyTypeDesc 
		If Not rowProduct.IsCompanyTypeIDNull() Then
			Dim reader_5 As IDataReader
			Dim cmd_5 As Deklarit.Data.ReadOnlyCommand
			' A fresh read-only connection is taken from dsDefault for this one query and handed
			' back through CloseConnection below.
			Dim con_5 As Deklarit.Data.ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
			' (NOLOCK) is a SQL Server table hint that reads without taking shared locks, so the
			' lookup does not wait on writers and can see data other transactions have not
			' committed.
			cmd_5 = con_5.GetCommand("SELECT [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID ", False)
			' The parameter is added only when the command has none. If GetCommand returns a
			' command that already has one, it is not added twice, and index 0 is the slot filled
			' next either way.
			If cmd_5.IDbCommand.Parameters.Count = 0 Then cmd_5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CompanyTypeID", SqlDbType.SmallInt))
			' CompanyTypeID is bound as SmallInt, unlike the Int keys used by most of the other
			' lookups.
			cmd_5.SetParameter(0, rowProduct("CompanyTypeID"))
			reader_5 = cmd_5.FetchData()
			' With no matching CompanyType row nothing is written, so CompanyTypeDesc keeps
			' whatever value the row already held.
			If cmd_5.HasMoreRows Then
				Me.rowProduct("CompanyTypeDesc") = dsDefault.Db.GetString(reader_5, 0)
			End If
			' The reader is closed before its connection is released. The same order repeats for
			' every lookup below.
			reader_5.Close()
			dsDefault.CloseConnection(con_5)
		Else
			' A null key skips the query entirely and yields an empty description rather than
			' DBNull.
			Me.rowProduct("CompanyTypeDesc") = ""
		End If

		'Get ProductType 
		con_4 = dsDefault.GetReadOnlyConnection()
		' Unlike the null-guarded lookups, this one runs whatever ProductTypeID holds, and it has
		' no branch that writes an empty string.
		cmd_4 = con_4.GetCommand("SELECT [ProductType] FROM [ProductType] (NOLOCK) WHERE [ProductTypeID] = @ProductTypeID ", False)
		If cmd_4.IDbCommand.Parameters.Count = 0 Then cmd_4.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductTypeID", SqlDbType.Int))
		cmd_4.SetParameter(0, rowProduct("ProductTypeID"))
		reader_4 = cmd_4.FetchData()
		' Example: ProductTypeID 4 with no ProductType row of that id leaves ProductType
		' unchanged, because only a found row overwrites it.
		If cmd_4.HasMoreRows Then
			Me.rowProduct("ProductType") = dsDefault.Db.GetString(reader_4, 0)
		End If
		reader_4.Close()
		dsDefault.CloseConnection(con_4)

		'Get ProductPackaging 
		con_3 = dsDefault.GetReadOnlyConnection()
		' The packaging lookup, like the product type lookup, runs without a null check on its
		' key.
		cmd_3 = con_3.GetCommand("SELECT [ProductPackaging] FROM [ProductPackaging] (NOLOCK) WHERE [ProductPackagingID] = @ProductPackagingID ", False)
		If cmd_3.IDbCommand.Parameters.Count = 0 Then cmd_3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPackagingID", SqlDbType.Int))
		cmd_3.SetParameter(0, rowProduct("ProductPackagingID"))
		reader_3 = cmd_3.FetchData()
		If cmd_3.HasMoreRows Then
			Me.rowProduct("ProductPackaging") = dsDefault.Db.GetString(reader_3, 0)
		End If
		reader_3.Close()
		dsDefault.CloseConnection(con_3)

		'Get ProductLocationDescription 
		If Not rowProduct.IsProductLocationIDNull() Then
			con_2 = dsDefault.GetReadOnlyConnection()
			cmd_2 = con_2.GetCommand("SELECT [ProductLocationDescription] FROM [ProductLocation] (NOLOCK) WHERE [ProductLocationID] = @ProductLocationID ", False)
			If cmd_2.IDbCommand.Parameters.Count = 0 Then cmd_2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductLocationID", SqlDbType.Int))
			cmd_2.SetParameter(0, rowProduct("ProductLocationID"))
			reader_2 = cmd_2.FetchData()
			If cmd_2.HasMoreRows Then
				Me.rowProduct("ProductLocationDescription") = dsDefault.Db.GetString(reader_2, 0)
			End If
			reader_2.Close()
			dsDefault.CloseConnection(con_2)
		Else
			' Example: a product with ProductLocationID null gets ProductLocationDescription = ""
			' and no database round trip.
			Me.rowProduct("ProductLocationDescription") = ""
		End If

		'Get ProductAreaDescription 
		If Not rowProduct.IsProductAreaIDNull() Then
			con_1 = dsDefault.GetReadOnlyConnection()
			cmd_1 = con_1.GetCommand("SELECT [ProductAreaDescription] FROM [ProductArea] (NOLOCK) WHERE [ProductAreaID] = @ProductAreaID ", False)
			If cmd_1.IDbCommand.Parameters.Count = 0 Then cmd_1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductAreaID", SqlDbType.Int))
			cmd_1.SetParameter(0, rowProduct("ProductAreaID"))
			reader_1 = cmd_1.FetchData()
			If cmd_1.HasMoreRows Then
				Me.rowProduct("ProductAreaDescription") = dsDefault.Db.GetString(reader_1, 0)
			End If
			reader_1.Close()
			dsDefault.CloseConnection(con_1)
		Else
			Me.rowProduct("ProductAreaDescription") = ""
		End If

		'Get ProductGroupDescription 
		If Not rowProduct.IsProductGroupIDNull() Then
			' The connection variables for this lookup have no suffix. The pattern is otherwise
			' the same as the lookups above.
			con = dsDefault.GetReadOnlyConnection()
			cmd = con.GetCommand("SELECT [ProductGroupDescription] FROM [ProductGroup] (NOLOCK) WHERE [ProductGroupID] = @ProductGroupID ", False)
			If cmd.IDbCommand.Parameters.Count = 0 Then cmd.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductGroupID", SqlDbType.Int))
			cmd.SetParameter(0, rowProduct("ProductGroupID"))
			reader = cmd.FetchData()
			If cmd.HasMoreRows Then
				' Only column 0 of the first returned row is read. Any further matching rows are
				' ignored because the reader is closed right after.
				Me.rowProduct("ProductGroupDescription") = dsDefault.Db.GetString(reader, 0)
			End If
			reader.Close()
			dsDefault.CloseConnection(con)
		Else
			Me.rowProduct("ProductGroupDescription") = ""
		End If

		'Get SpecieDescription 
		If Not rowProduct.IsSpecieCodeNull() Then
			con_6 = dsDefault.GetReadOnlyConnection()
			cmd_6 = con_6.GetCommand("SELECT [SpecieDescription] FROM [Specie] (NOLOCK) WHERE [SpecieCode] = @SpecieCode ", False)
			' SpecieCode is bound as SmallInt, the same as CompanyTypeID, while the other keys use
			' Int.
			If cmd_6.IDbCommand.Parameters.Count = 0 Then cmd_6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@SpecieCode", SqlDbType.SmallInt))
			cmd_6.SetParameter(0, rowProduct("SpecieCode"))
			reader_6 = cmd_6.FetchData()
			If cmd_6.HasMoreRows Then
				Me.rowProduct("SpecieDescription") = dsDefault.Db.GetString(reader_6, 0)
			End If
			reader_6.Close()
			dsDefault.CloseConnection(con_6)
		Else
			Me.rowProduct("SpecieDescription") = ""
		End If

		'Get UnitOfMeasureDescription 
		If Not rowProduct.IsUnitOfMeasureIDNull() Then
			' This is the last lookup, so after it every description column handled here has
			' either been refreshed, set to "", or left as it was when no row matched.
			con_7 = dsDefault.GetReadOnlyConnection()
			cmd_7 = con_7.GetCommand("SELECT [UnitOfMeasureDescription] FROM [UnitOfMeasure] (NOLOCK) WHERE [UnitOfMeasureID] = @UnitOfMeasureID ", False)
			If cmd_7.IDbCommand.Parameters.Count = 0 Then cmd_7.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@UnitOfMeasureID", SqlDbType.Int))
			cmd_7.SetParameter(0, rowProduct("UnitOfMeasureID"))
			reader_7 = cmd_7.FetchData()
			If cmd_7.HasMoreRows Then
				Me.rowProduct("UnitOfMeasureDescription") = dsDefault.Db.GetString(reader_7, 0)
			End If
			reader_7.Close()
			dsDefault.CloseConnection(con_7)
		Else
			' As with the other guarded keys, a null UnitOfMeasureID gives an empty description.
			Me.rowProduct("UnitOfMeasureDescription") = ""
		End If

	End Sub


End Class
