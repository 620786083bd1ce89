' Writes the ProductException child rows of a product for the adapter and reads them back. A save
' follows a fixed path. ReadRowProductexception records the row's mode and original values. The
' insert, update or delete routine then checks the Company reference and compares the stored
' originals with the database under an update lock. It raises the updating event, runs the SQL and
' raises the updated event. Reading uses a forward-only reader kept in fields: ScanStart opens it,
' ScanNext or SkipNext advances it, and ScanEnd closes it, with RcdFound31 set to 1 while a row is
' current.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Globalization
Imports System.Resources

Imports Deklarit.Data
Imports Deklarit.Utils

Partial Public Class ProductDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter
	Implements IProductDataAdapter


	''' <summary>
	''' Must run before insert, update or delete, because the concurrency check compares the
	''' m__...Original fields it fills. An Added row has no Original version in ADO.NET, so its
	''' current values serve as the originals.
	''' </summary>
	Private Sub ReadRowProductexception()
		Gx_mode = Mode.FromRowState(rowProductException.RowState)

		If Not (rowProductException.RowState = DataRowState.Added) Then
			m__ExceptionPriceOriginal = rowProductException.Item("ExceptionPrice", DataRowVersion.Original)
			m__ExceptionStartDateOriginal = rowProductException.Item("ExceptionStartDate", DataRowVersion.Original)
			m__ExceptionEndDateOriginal = rowProductException.Item("ExceptionEndDate", DataRowVersion.Original)
			m__ExceptionDateRequiredOriginal = rowProductException.Item("ExceptionDateRequired", DataRowVersion.Original)
			m__ExceptionActiveOriginal = rowProductException.Item("ExceptionActive", DataRowVersion.Original)
		Else
			m__ExceptionPriceOriginal = rowProductException.Item("ExceptionPrice")
			m__ExceptionStartDateOriginal = rowProductException.Item("ExceptionStartDate")
			m__ExceptionEndDateOriginal = rowProductException.Item("ExceptionEndDate")
			m__ExceptionDateRequiredOriginal = rowProductException.Item("ExceptionDateRequired")
			m__ExceptionActiveOriginal = rowProductException.Item("ExceptionActive")
		End If

           _Gxremove153 = (rowProductException.RowState = DataRowState.Deleted)
		' A deleted row's current values cannot be read, so the row is replaced by the copy
		' DataSetUtil.CloneOriginalDataRow returns, keeping the later Item reads working.
		If _Gxremove153 Then
			rowProductException = DirectCast(DataSetUtil.CloneOriginalDataRow(rowProductException), ProductDataSet.ProductExceptionRow)
		End If
	End Sub

	''' <summary>
	''' Looks up the row's Company without locks. It copies CompanyName into the row, or closes the
	''' reader and connection and throws CompanyForeignKeyNotFoundException when no Company has that
	''' CompanyID.
	''' </summary>
	Private Sub CheckExtendedTableProductexception()
		Dim rdr As IDataReader
		Dim cmd As ReadOnlyCommand
		Dim conn As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
		cmd = conn.GetCommand("SELECT [CompanyName] " & _
			"FROM [Company] (NOLOCK) " & _
			"WHERE [CompanyID] = @CompanyID ", False)
		' The Count = 0 guard adds parameters only when the command has none yet, so a command
		' returned again does not get a second parameter list.
		If cmd.IDbCommand.Parameters.Count = 0 Then
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
		End If
		cmd.SetParameter(0, rowProductException.Item("CompanyID"))
		rdr = cmd.FetchData()
		If Not cmd.HasMoreRows Then
			rdr.Close()
			dsDefault.CloseConnection(conn)
			Throw New CompanyForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Company"))
		End If
		rowProductException.Item("CompanyName") = dsDefault.Db.GetString(rdr, 0)

		rdr.Close()
		dsDefault.CloseConnection(conn)
	End Sub

	''' <summary>
	''' Runs on connDefault with UPDLOCK, so the read row stays locked for the write that follows.
	''' For example, if the row was read with ExceptionPrice 10.00 and the database now holds 12.50,
	''' Equals fails and ProductExceptionDataChangedException is thrown. A missing row is treated
	''' the same way.
	''' </summary>
	Private Sub CheckOptimisticConcurrencyProductexception()
		' Gx_mode comes from ReadRowProductexception, so an Added row skips the check.
		If Gx_mode = StatementType.Insert Then Exit Sub

		Dim rdr As IDataReader
		Dim cmd As ReadWriteCommand
		cmd = connDefault.GetCommand("SELECT [ProductID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive], [CompanyID] " & _
			"FROM [ProductException] (UPDLOCK) " & _
			"WHERE [ProductID] = @ProductID " & _
				"AND [CompanyID] = @CompanyID ", False)
		If cmd.IDbCommand.Parameters.Count = 0 Then
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
		End If
		cmd.SetParameter(0, rowProductException.Item("ProductID"))
		cmd.SetParameter(1, rowProductException.Item("CompanyID"))
		rdr = cmd.FetchData()
		' A lock held elsewhere is reported as ProductExceptionDataLockedException instead of a
		' data change.
		If cmd.Locked Then
			rdr.Close()
			Throw New ProductExceptionDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "ProductException"))
		End If
		If Not (cmd.HasMoreRows AndAlso m__ExceptionPriceOriginal.Equals(dsDefault.Db.GetDecimal(rdr, 1)) AndAlso DateTimeUtil.ObjectDateTimeEquals(m__ExceptionStartDateOriginal, dsDefault.Db.GetDateTime(rdr, 2)) AndAlso DateTimeUtil.ObjectDateTimeEquals(m__ExceptionEndDateOriginal, dsDefault.Db.GetDateTime(rdr, 3)) AndAlso m__ExceptionDateRequiredOriginal.Equals(dsDefault.Db.GetBoolean(rdr, 4))) OrElse Not m__ExceptionActiveOriginal.Equals(dsDefault.Db.GetBoolean(rdr, 5)) Then
			rdr.Close()
			Throw New ProductExceptionDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "ProductException"))
		End If
		rdr.Close()
	End Sub

	''' <summary>
	''' Runs the checks before the SQL, so a bad CompanyID throws before anything is written. The
	''' updating event fires only after both checks pass.
	''' </summary>
	Private Sub InsertProductexception()
		' Check for foreign key references.
		CheckExtendedTableProductexception()

		CheckOptimisticConcurrencyProductexception()
		AfterConfirmProductexception()

		Dim cmd As ReadWriteCommand
		cmd = connDefault.GetCommand("INSERT INTO [ProductException] ([ProductID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive], [CompanyID]) VALUES (@ProductID, @ExceptionPrice, @ExceptionStartDate, @ExceptionEndDate, @ExceptionDateRequired, @ExceptionActive, @CompanyID)", False)
		If cmd.IDbCommand.Parameters.Count = 0 Then
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ExceptionPrice", SqlDbType.Decimal))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ExceptionStartDate", SqlDbType.DateTime))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ExceptionEndDate", SqlDbType.DateTime))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ExceptionDateRequired", SqlDbType.Bit))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ExceptionActive", SqlDbType.Bit))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
		End If
		' The SetParameter indices follow the order in which the parameters were added, which
		' matches the VALUES list.
		cmd.SetParameter(0, rowProductException.Item("ProductID"))
		cmd.SetParameter(1, rowProductException.Item("ExceptionPrice"))
		' Date columns go through SetParameterDateTimeObject instead of SetParameter.
		cmd.SetParameterDateTimeObject(2, rowProductException.Item("ExceptionStartDate"))
		cmd.SetParameterDateTimeObject(3, rowProductException.Item("ExceptionEndDate"))
		cmd.SetParameter(4, rowProductException.Item("ExceptionDateRequired"))
		cmd.SetParameter(5, rowProductException.Item("ExceptionActive"))
		cmd.SetParameter(6, rowProductException.Item("CompanyID"))
		cmd.ExecuteStmt()
		' On a duplicate key the exception is thrown before the updated event, so handlers never
		' see a failed insert.
		If cmd.DupKey Then
			Throw New ProductExceptionDuplicateKeyException(resourceManager.GetString("noupdate"))
		End If
		OnProductExceptionUpdated(New ProductExceptionEventArgs(rowProductException, StatementType.Insert))
		EndLevelProductexception()
	End Sub

	''' <summary>
	''' Only the non-key columns are set. ProductID and CompanyID select the row and cannot be
	''' changed this way.
	''' </summary>
	Private Sub UpdateProductexception()
		' Check for foreign key references.
		CheckExtendedTableProductexception()

		CheckOptimisticConcurrencyProductexception()
		AfterConfirmProductexception()

		Dim cmd As ReadWriteCommand
		cmd = connDefault.GetCommand("UPDATE [ProductException] SET [ExceptionPrice]=@ExceptionPrice, [ExceptionStartDate]=@ExceptionStartDate, [ExceptionEndDate]=@ExceptionEndDate, [ExceptionDateRequired]=@ExceptionDateRequired, [ExceptionActive]=@ExceptionActive " & _
			" WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID", False)
		' The parameters are added in SET-then-WHERE order: indices 0–4 carry values and 5–6 carry
		' the key.
		If cmd.IDbCommand.Parameters.Count = 0 Then
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ExceptionPrice", SqlDbType.Decimal))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ExceptionStartDate", SqlDbType.DateTime))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ExceptionEndDate", SqlDbType.DateTime))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ExceptionDateRequired", SqlDbType.Bit))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ExceptionActive", SqlDbType.Bit))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
		End If
		cmd.SetParameter(0, rowProductException.Item("ExceptionPrice"))
		cmd.SetParameterDateTimeObject(1, rowProductException.Item("ExceptionStartDate"))
		cmd.SetParameterDateTimeObject(2, rowProductException.Item("ExceptionEndDate"))
		cmd.SetParameter(3, rowProductException.Item("ExceptionDateRequired"))
		cmd.SetParameter(4, rowProductException.Item("ExceptionActive"))
		cmd.SetParameter(5, rowProductException.Item("ProductID"))
		cmd.SetParameter(6, rowProductException.Item("CompanyID"))
		cmd.ExecuteStmt()
		OnProductExceptionUpdated(New ProductExceptionEventArgs(rowProductException, StatementType.Update))
		EndLevelProductexception()
	End Sub

	''' <summary>
	''' Sets Gx_mode to Delete itself, so the concurrency check always runs. No Company existence
	''' check is made.
	''' </summary>
	Private Sub DeleteProductexception()
		Gx_mode = StatementType.Delete
		CheckOptimisticConcurrencyProductexception()
		OnDeleteControlsProductexception()
		AfterConfirmProductexception()

		Dim cmd As ReadWriteCommand
		cmd = connDefault.GetCommand("DELETE FROM [ProductException] " & _
			" WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID", False)
		If cmd.IDbCommand.Parameters.Count = 0 Then
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
		End If
		' The error mask is set on the command before ExecuteStmt runs the DELETE.
		cmd.ErrorMask = ErrorMask.IgnoreRowDel
		cmd.SetParameter(0, rowProductException.Item("ProductID"))
		cmd.SetParameter(1, rowProductException.Item("CompanyID"))
		cmd.ExecuteStmt()
		' The updated event fires before rowProductException.Delete(), while the row's values can
		' still be read.
		OnProductExceptionUpdated(New ProductExceptionEventArgs(rowProductException, StatementType.Delete))
		rowProductException.Delete()
		' Gx_mode is saved in sMode31 and restored after EndLevelProductexception, so the mode
		' seen by later code is the one held before this step.
		sMode31 = Gx_mode

           Gx_mode = StatementType.Delete
		EndLevelProductexception()

           Gx_mode = sMode31
	End Sub

	''' <summary>
	''' Unlike CheckExtendedTableProductexception, a missing Company is not an error here.
	''' CompanyName is simply left as it was.
	''' </summary>
	Private Sub OnDeleteControlsProductexception()
		Dim rdr As IDataReader
		Dim cmd As ReadOnlyCommand
		Dim conn As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
		cmd = conn.GetCommand("SELECT [CompanyName] " & _
			"FROM [Company] (NOLOCK) " & _
			"WHERE [CompanyID] = @CompanyID ", False)
		If cmd.IDbCommand.Parameters.Count = 0 Then
			cmd.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
		End If
		cmd.SetParameter(0, rowProductException.Item("CompanyID"))
		rdr = cmd.FetchData()
		If cmd.HasMoreRows Then
			rowProductException.Item("CompanyName") = dsDefault.Db.GetString(rdr, 0)
		End If
		rdr.Close()
		dsDefault.CloseConnection(conn)
	End Sub

	Private Sub EndLevelProductexception()
		If Gx_mode <> StatementType.Insert Then
		End If
	End Sub

	''' <summary>
	''' The reader and its read-only connection are stored in fields and stay open until
	''' ScanEndProductexception. The INNER JOIN supplies CompanyName, so exception rows with no
	''' matching Company are not returned. Rows come back in CompanyID order.
	''' </summary>
	Private Sub ScanStartProductexception()
           connProductExceptionSelect2 = dsDefault.GetReadOnlyConnection()
           cmProductExceptionSelect2 = connProductExceptionSelect2.GetCommand("SELECT T1.[ProductID], T2.[CompanyName], T1.[ExceptionPrice], T1.[ExceptionStartDate], T1.[ExceptionEndDate], T1.[ExceptionDateRequired], T1.[ExceptionActive], T1.[CompanyID] " & _
               "FROM ([ProductException] T1 (NOLOCK) INNER JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " & _
               "WHERE T1.[ProductID] = @ProductID " & _
               "ORDER BY T1.[ProductID], T1.[CompanyID] ", False)
           If cmProductExceptionSelect2.IDbCommand.Parameters.Count = 0 Then
               cmProductExceptionSelect2.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
           End If
           ' The filter takes ProductID from rowProductException, so that value must be set before
           ' the scan starts.
           cmProductExceptionSelect2.SetParameter(0, rowProductException.Item("ProductID"))
           ProductExceptionSelect2 = cmProductExceptionSelect2.FetchData()
           RcdFound31 = 0
           ScanLoadProductexception()
	End Sub

	''' <summary>
	''' Stores the result of Read in HasMoreRows for ScanLoadProductexception. At the end of the
	''' rows, RcdFound31 stays 0 and the row is left unchanged.
	''' </summary>
	Private Sub ScanNextProductexception()
		cmProductExceptionSelect2.HasMoreRows = ProductExceptionSelect2.Read()
		RcdFound31 = 0

		ScanLoadProductexception()
	End Sub

	''' <summary>
	''' Advances past a row without copying its values into rowProductException. RcdFound31 still
	''' reports whether a row is current.
	''' </summary>
	Private Sub SkipNextProductexception()
		cmProductExceptionSelect2.HasMoreRows = ProductExceptionSelect2.Read()
           RcdFound31 = 0
           If (cmProductExceptionSelect2.HasMoreRows) Then
               RcdFound31 = 1
           End If
	End Sub

	''' <summary>
	''' The reader ordinals follow the SELECT list: 0 ProductID, 1 CompanyName, 2–7 the exception
	''' columns and CompanyID. ProductID is not copied, since the row already holds it as the filter
	''' value.
	''' </summary>
	Private Sub ScanLoadProductexception()
		Gx_mode = StatementType.Select
		If cmProductExceptionSelect2.HasMoreRows Then
			RcdFound31 = 1
			rowProductException.Item("CompanyName") = dsDefault.Db.GetString(ProductExceptionSelect2, 1)
			rowProductException.Item("ExceptionPrice") = dsDefault.Db.GetDecimal(ProductExceptionSelect2, 2)
			rowProductException.Item("ExceptionStartDate") = dsDefault.Db.GetDateTime(ProductExceptionSelect2, 3)
			rowProductException.Item("ExceptionEndDate") = dsDefault.Db.GetDateTime(ProductExceptionSelect2, 4)
			rowProductException.Item("ExceptionDateRequired") = dsDefault.Db.GetBoolean(ProductExceptionSelect2, 5)
			rowProductException.Item("ExceptionActive") = dsDefault.Db.GetBoolean(ProductExceptionSelect2, 6)
			rowProductException.Item("CompanyID") = dsDefault.Db.GetInt32(ProductExceptionSelect2, 7)
			rowProductException.Item("CompanyName") = dsDefault.Db.GetString(ProductExceptionSelect2, 1)
		End If
	End Sub

	''' <summary>
	''' Must follow every ScanStartProductexception to release the reader and the connection held in
	''' fields.
	''' </summary>
	Private Sub ScanEndProductexception()
		ProductExceptionSelect2.Close()
		dsDefault.CloseConnection(connProductExceptionSelect2)
	End Sub

	''' <summary>
	''' Raises the updating event with the current Gx_mode. The callers invoke it after their checks
	''' and before the SQL, so a handler sees a row that has passed validation.
	''' </summary>
	Private Sub AfterConfirmProductexception()

		OnProductExceptionUpdating(New ProductExceptionEventArgs(rowProductException, Gx_mode))
	End Sub

	''' <summary>
	''' Attaches rowProductException to the ProductException table of ProductSet.
	''' </summary>
	Private Sub AddRowProductexception()
           ProductSet.ProductException.AddProductExceptionRow(rowProductException)
       End Sub

	''' <summary>
	''' GetByPrimaryKey sets RcdFound1. The product and its exceptions are loaded only when it is 1,
	''' so a missing product adds nothing.
	''' </summary>
	Private Sub LoadTableProduct()
		GetByPrimaryKey()
		If RcdFound1 = 1 Then
			AddRowProduct()
			LoadChildProductexception()
		End If
	End Sub

	''' <summary>
	''' Skips the key lookup, so the caller must already know the product exists.
	''' </summary>
	Private Sub LoadRowProduct()
		AddRowProduct()
		LoadChildProductexception()
	End Sub
End Class
