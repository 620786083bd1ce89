' Runs a read-only product search on SQL Server, joining Product with ProductPackaging and
' ProductType, and loads the matching rows into the Product table of a ProductSearchViewDataSet.
' Each Fill or FillPage first resets instance state with Initialize and then stores the three
' search values. executePrivate builds the filter and SQL as plain text, reads rows through the
' data store and adds them as unchanged rows, and Cleanup then replaces the data store.
' GetRecordCount builds the same filter into a COUNT query, and the dataset-only fills take their
' search values from the array that GetFillParameters hands out. Update always throws, so the
' adapter only reads.
Option Strict Off
Option Explicit On

Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Data.SqlClient
Imports local = Deklarit.Localization
Imports System.Runtime.InteropServices
Imports System

''' <summary>
''' Implements the platform IDataAdapter so generic adapter code can use it. Inherits
''' MarshalByRefObject, so callers in another application domain get a proxy to this instance. All
''' fields below are instance state reused by both the count path and the fill path, so one instance
''' serves one query at a time.
''' </summary>
Public Class ProductSearchViewDataAdapter
	Inherits MarshalByRefObject
	Implements System.Data.IDataAdapter, IProductSearchViewDataAdapter
	''' <summary>
	''' Target typed dataset for the current fill; rows go to its Product table. It is set on every
	''' Fill or FillPage entry and replaced by a new instance when an untyped DataSet is passed.
	''' </summary>
	Private ProductSearchViewSet As ProductSearchViewDataSet
	''' <summary>
	''' Backing field for Transaction. When it is set, queries run on its connection instead of one
	''' taken from dsDefault.
	''' </summary>
	Private daCurrentTransaction As System.Data.IDbTransaction
	''' <summary>
	''' Cached by GetFillParameters and read by the dataset-only Fill and FillPage overloads, which
	''' throw ArgumentException while it is Nothing. Its values are only copied into the search
	''' fields and are never bound to a command.
	''' </summary>
	Private fillDataParameters() As System.Data.SqlClient.SqlParameter
	''' <summary>
	''' Row being filled from the current reader record; AddRowProduct adds it to the table.
	''' </summary>
	Private rowProduct As ProductSearchViewDataSet.ProductRow
	Private m_RecordCount As Integer
	Private m_ProductID As Integer
	Private m_ProductTypeID As Integer
	Private m_ProductPackagingID As Integer
	''' <summary>
	''' This field, AV8strProd and AV10strPro hold the barcode, PLU code and accounting code filters
	''' for the current fill. Initialize clears all three, so callers assign them after Initialize.
	''' </summary>
	Private AV9lngProd As Long
	''' <summary>
	''' The m_ value fields buffer one reader record per loop pass before it is copied into
	''' rowProduct; each has a matching IsNull flag below.
	''' </summary>
	Private m_ProductEANBarcode As Long
	Private m_ProductPrice As Decimal
	Private m_PriceLvl1 As Decimal
	Private m_PriceLvl2 As Decimal
	Private m_PriceLvl3 As Decimal
	Private m_PriceLvl4 As Decimal
	Private m_PriceLvl5 As Decimal
	Private m_PriceLvl6 As Decimal
	Private m_PriceLvl7 As Decimal
	Private m_PriceLvl8 As Decimal
	Private m_PriceLvl9 As Decimal
	Private m_PriceLvl10 As Decimal
	Private m_PriceLvl11 As Decimal
	Private m_PriceLvl12 As Decimal
	Private m_PriceLvl13 As Decimal
	Private m_PriceLvl14 As Decimal
	Private m_PriceLvl15 As Decimal
	Private m_PriceLvl16 As Decimal
	Private m_PriceLvl17 As Decimal
	Private m_PriceLvl18 As Decimal
	Private m_PriceLvl19 As Decimal
	Private m_PriceLvl20 As Decimal
	''' <summary>
	''' scmdbuf holds the SQL being built and is overwritten by both the count and the fill.
	''' sWhereString joins the filter conditions, sDynWhereString is that filter with a " WHERE "
	''' prefix (or empty), and sWhereSep attaches the paging condition.
	''' </summary>
	Private scmdbuf As String
	Private sWhereString As String
	Private sDynWhereString As String
	Private sDynOrderString As String
	Private sDynRevOrderString As String
	Private sWhereSep As String
	''' <summary>
	''' Each flag is passed with its column to a dsDefault.Db getter and read when the row is built.
	''' True stores DBNull in the row instead of the buffered value.
	''' </summary>
	Private m__ProductIDIsNull As Boolean
	Private m__ProductPLUCodeIsNull As Boolean
	Private m__ProductEANBarcodeIsNull As Boolean
	Private m__ProductAccountingCodeIsNull As Boolean
	Private m__ProductTypeIDIsNull As Boolean
	Private m__ProductTypeIsNull As Boolean
	Private m__ProductDescriptionIsNull As Boolean
	Private m__ProductPackagingIDIsNull As Boolean
	Private m__ProductPackagingIsNull As Boolean
	Private m__ProductInactiveIsNull As Boolean
	Private m_ProductInactive As Boolean
	Private m__ProductPriceIsNull As Boolean
	Private m__PriceLvl1IsNull As Boolean
	Private m__PriceLvl2IsNull As Boolean
	Private m__PriceLvl3IsNull As Boolean
	Private m__PriceLvl4IsNull As Boolean
	Private m__PriceLvl5IsNull As Boolean
	Private m__PriceLvl6IsNull As Boolean
	Private m__PriceLvl7IsNull As Boolean
	Private m__PriceLvl8IsNull As Boolean
	Private m__PriceLvl9IsNull As Boolean
	Private m__PriceLvl10IsNull As Boolean
	Private m__PriceLvl11IsNull As Boolean
	Private m__PriceLvl12IsNull As Boolean
	Private m__PriceLvl13IsNull As Boolean
	Private m__PriceLvl14IsNull As Boolean
	Private m__PriceLvl15IsNull As Boolean
	Private m__PriceLvl16IsNull As Boolean
	Private m__PriceLvl17IsNull As Boolean
	Private m__PriceLvl18IsNull As Boolean
	Private m__PriceLvl19IsNull As Boolean
	Private m__PriceLvl20IsNull As Boolean
	Private m__ProductWeightBasedIsNull As Boolean
	Private m_ProductWeightBased As Boolean
	''' <summary>
	''' Supplies connections and commands. Cleanup disposes it and creates a new one after each
	''' fill.
	''' </summary>
	Private dsDefault As Deklarit.Data.DataStore
	Private resourceManager As System.Resources.ResourceManager

	Private AV8strProd As String
	Private AV10strPro As String
	Private m_ProductPLUCode As String
	Private m_ProductAccountingCode As String
	Private m_ProductType As String
	Private m_ProductDescription As String
	Private m_ProductPackaging As String
	''' <summary>
	''' Connection, command and reader for the COUNT query in GetInternalRecordCount.
	''' </summary>
	Private connProductSelect1 As Deklarit.Data.ReadOnlyConnection
	Private cmProductSelect1 As Deklarit.Data.ReadOnlyCommand
	Private ProductSelect1 As System.Data.IDataReader
	''' <summary>
	''' Connection, command and reader for the row query in executePrivate.
	''' </summary>
	Private connProductSelect2 As Deklarit.Data.ReadOnlyConnection
	Private cmProductSelect2 As Deklarit.Data.ReadOnlyCommand
	Private ProductSelect2 As System.Data.IDataReader
	
	Public Sub New()
		MyBase.New()
		' The data store is created with the adapter instance, from the configured connection
		' string. Cleanup disposes it and creates a new one for the next call.
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
	End Sub
	
	''' <summary>
	''' Set this before a call to run both the count and the fill on the transaction's connection.
	''' If it is Nothing or has no connection when a fill starts, Initialize replaces it with
	''' whatever the current thread's named data slot holds, which may also be Nothing.
	''' </summary>
	Public Property Transaction() As System.Data.IDbTransaction
		Get
			Return daCurrentTransaction
		End Get
		Set
			daCurrentTransaction = value
		End Set
	End Property
	
	''' <summary>
	''' The getter always reports Passthrough and the setter discards its value; the fill writes
	''' columns by name and never consults it.
	''' </summary>
	Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
		Get
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set(ByVal Value As System.Data.MissingMappingAction)
		End Set
	End Property
	
	''' <summary>
	''' Same pattern: the getter always reports Ignore and assignments are dropped.
	''' </summary>
	Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
		Get
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set(ByVal Value As System.Data.MissingSchemaAction)
		End Set
	End Property
	
	Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
		Get
			Dim t As System.Data.Common.DataTableMappingCollection
			' A new empty collection is returned on every read, so mappings added to it are lost
			' and never affect a fill.
			t = New System.Data.Common.DataTableMappingCollection
			Return t
		End Get
	End Property
	
	''' <summary>
	''' Returns the tables already in dataSet and adds or changes no schema; schemaType is not used.
	''' </summary>
	Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
		Dim returnTables() As System.Data.DataTable
		' ReDim takes an upper bound, so the array has one slot per table.
		ReDim returnTables(dataSet.Tables.Count - 1)
		' A dataset with no tables gives an upper bound of -1, which makes an empty array, and
		' CopyTo then copies nothing.
		dataSet.Tables.CopyTo(returnTables,0)
		Return returnTables
	End Function
	
	Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
		' The adapter only reads, so every call to Update throws InvalidOperationException.
		Throw New System.InvalidOperationException
	End Function
	
	''' <summary>
	''' Creates the three-parameter array once and returns the same instance on later calls, so a
	''' caller sets each element's Value in place. Index 0 is the PLU code, 1 the barcode and 2 the
	''' accounting code, matching how the dataset-only Fill and FillPage read them.
	''' </summary>
	Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
		If fillDataParameters Is Nothing Then
			Dim paramstrProductPLUCode As System.Data.SqlClient.SqlParameter
			paramstrProductPLUCode = New System.Data.SqlClient.SqlParameter("strProductPLUCode",System.Data.SqlDbType.VarChar)
			Dim paramlngProductEANBarcode As System.Data.SqlClient.SqlParameter
			paramlngProductEANBarcode = New System.Data.SqlClient.SqlParameter("lngProductEANBarcode",System.Data.SqlDbType.BigInt)
			Dim paramstrProductAccountingCode As System.Data.SqlClient.SqlParameter
			paramstrProductAccountingCode = New System.Data.SqlClient.SqlParameter("strProductAccountingCode",System.Data.SqlDbType.VarChar)
			' A new SqlParameter's Value is Nothing. All three must therefore be set before a
			' dataset-only fill, or the ToString call in those overloads fails.
			fillDataParameters = New System.Data.SqlClient.SqlParameter(){paramstrProductPLUCode, paramlngProductEANBarcode, paramstrProductAccountingCode}
		End If
		Return fillDataParameters
	End Function
	
	''' <summary>
	''' Loads every match: startRow 0 with maxRows -1 makes executePrivate use the unpaged query.
	''' Its row counter starts at 0 and only rises, so it never reaches -1 and the loop never stops
	''' early. The result is always 0, not the number of rows loaded.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As ProductSearchViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String) As Integer Implements IProductSearchViewDataAdapter.Fill
		ProductSearchViewSet = dataSet
		' Initialize must run before the three filter fields are assigned, because it resets them
		' to empty and 0.
		Initialize()
		AV8strProd = strProductPLUCode
		AV9lngProd = lngProductEANBarcode
		AV10strPro = strProductAccountingCode
		Try
			executePrivate(0, - 1)
		Finally
			' Runs even when the query throws, so the next call on this instance starts with a
			' fresh data store.
			Cleanup()
		End Try
		Return 0
	End Function
	
	''' <summary>
	''' Loads one page of maxRows rows after skipping the first startRow matches. For example,
	''' startRow 20 with maxRows 10 loads the 21st to 30th match. A negative maxRows loads
	''' everything and maxRows 0 loads nothing; the return is 0, as with Fill.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As ProductSearchViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductSearchViewDataAdapter.FillPage
		ProductSearchViewSet = dataSet
		Initialize()
		AV8strProd = strProductPLUCode
		AV9lngProd = lngProductEANBarcode
		AV10strPro = strProductAccountingCode
		Try
			executePrivate(startRow, maxRows)
		Finally
			Cleanup()
		End Try
		Return 0
	End Function
	
	''' <summary>
	''' Empty strings and a barcode of 0 mean no filter on that field. The strings must not be
	''' Nothing, because their Length is read.
	''' </summary>
	Public Overridable Function GetRecordCount(ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String) As Integer Implements IProductSearchViewDataAdapter.GetRecordCount
		Return GetInternalRecordCount(strProductPLUCode, lngProductEANBarcode, strProductAccountingCode)
	End Function
	
	''' <summary>
	''' Does not call Initialize, so the last fill's search fields are left as they were; it
	''' overwrites scmdbuf, sWhereString and m_RecordCount. Its filter building repeats the one in
	''' executePrivate, and both must change together for counts to match pages.
	''' </summary>
	Private Function GetInternalRecordCount(ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String) As Integer
		scmdbuf = "SELECT COUNT(*) FROM (([Product] T1 INNER JOIN [ProductPackaging] T2 ON T2.[ProductPackagingID] = T1.[ProductPackagingID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T1.[ProductTypeID])"
		sWhereString = ""
		If strProductPLUCode.Length <> 0 Then
			' Comparing a trimmed empty string with the trimmed filter is nonzero only when a
			' condition is already present. In that case the next condition is wrapped as " and
			' (...)"; otherwise it is written bare.
			If String.Compare("".TrimEnd(New Char(){" "c}),sWhereString.TrimEnd(New Char(){" "c}), False,System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
				' The PLU text is placed in the SQL itself, not bound, after
				' StringUtil.StringReplace of ' with '', RTrim and PadRight(16, "%"). Its LIKE
				' pattern has no leading '%' in the SQL, unlike the accounting code.
				sWhereString = sWhereString & " and (T1.[ProductPLUCode] like '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductPLUCode,"'","''")),16,"%") & "')"
			Else
				sWhereString = sWhereString & "T1.[ProductPLUCode] like '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductPLUCode,"'","''")),16,"%") & "'"
			End If
		End If
		' With only a barcode of 123 the filter is "T1.[ProductEANBarcode] = 123". If a PLU
		' condition comes first, the barcode is appended as " and (T1.[ProductEANBarcode] = 123)".
		If lngProductEANBarcode <> 0 Then
			If String.Compare("".TrimEnd(New Char(){" "c}),sWhereString.TrimEnd(New Char(){" "c}), False,System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
				sWhereString = sWhereString & " and (T1.[ProductEANBarcode] = " & lngProductEANBarcode.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
			Else
				sWhereString = sWhereString & "T1.[ProductEANBarcode] = " & lngProductEANBarcode.ToString(System.Globalization.CultureInfo.InvariantCulture)
			End If
		End If
		If strProductAccountingCode.Length <> 0 Then
			If String.Compare("".TrimEnd(New Char(){" "c}),sWhereString.TrimEnd(New Char(){" "c}), False,System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
				' The accounting-code pattern sits between '%' literals joined in SQL, so it can
				' match anywhere inside the column; its PadRight length is 20, not 16.
				sWhereString = sWhereString & " and (T1.[ProductAccountingCode] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductAccountingCode,"'","''")),20,"%") & "' + '%')"
			Else
				sWhereString = sWhereString & "T1.[ProductAccountingCode] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductAccountingCode,"'","''")),20,"%") & "' + '%'"
			End If
		End If
		' With no condition at all, no WHERE is added and every joined product is counted.
		If String.Compare("".TrimEnd(New Char(){" "c}),sWhereString.TrimEnd(New Char(){" "c}), False,System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
			scmdbuf = scmdbuf & " WHERE " & sWhereString
		End If
		scmdbuf = scmdbuf & ""
		' Like the fill, the count runs on the Transaction's connection when one is set, so rows
		' written in that open transaction are counted.
		If (Not daCurrentTransaction Is Nothing AndAlso daCurrentTransaction.Connection IsNot Nothing) Then
			connProductSelect1 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection(), daCurrentTransaction)
		Else
			connProductSelect1 = dsDefault.GetReadOnlyConnection
		End If
		ProductSelect1 = Nothing
		Try
		cmProductSelect1 = connProductSelect1.GetCommand(scmdbuf, False)
		cmProductSelect1.ErrorMask = 1
		' GetInt32 reads column 0 straight after FetchData with no Read call, so the count relies
		' on FetchData leaving the reader on the single result row.
		ProductSelect1 = cmProductSelect1.FetchData
		' A DBNull result is stored as a count of 0.
		If ProductSelect1.IsDBNull(0) Then
			m_RecordCount = 0
		Else
			m_RecordCount = CType(ProductSelect1.GetInt32(0), Integer)
		End If
		Finally
		' Closes the reader only if FetchData returned one, and always hands the connection back
		' to the data store, even when the query throws.
		If Not ProductSelect1 Is Nothing Then ProductSelect1.Close
		dsDefault.CloseConnection(connProductSelect1)
		End Try
		Return m_RecordCount
	End Function
	
	''' <summary>
	''' Entry point for plain IDataAdapter callers. A ProductSearchViewDataSet is filled directly;
	''' for any other DataSet a new typed set is filled and then merged into the caller's DataSet.
	''' Both paths need the values from GetFillParameters to have been set first.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IProductSearchViewDataAdapter.Fill
		ProductSearchViewSet = TryCast(dataSet, ProductSearchViewDataSet)
		If (Not ProductSearchViewSet Is Nothing) Then
			Return Fill(ProductSearchViewSet)
		End If
		ProductSearchViewSet = New ProductSearchViewDataSet
		Fill(ProductSearchViewSet)
		dataSet.Merge(ProductSearchViewSet)
		Return 0
	End Function
	
	''' <summary>
	''' Same dispatch as the untyped Fill, but with the paging arguments passed through unchanged.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductSearchViewDataAdapter.FillPage
		ProductSearchViewSet = TryCast(dataSet, ProductSearchViewDataSet)
		If (Not ProductSearchViewSet Is Nothing) Then
			Return FillPage(ProductSearchViewSet, startRow, maxRows)
		End If
		ProductSearchViewSet = New ProductSearchViewDataSet
		FillPage(ProductSearchViewSet, startRow, maxRows)
		dataSet.Merge(ProductSearchViewSet)
		Return 0
	End Function
	
	''' <summary>
	''' The barcode value's text goes through Long.Parse, so text that is not a whole number throws
	''' FormatException. Pass 0 for no barcode filter. Without an earlier GetFillParameters call the
	''' array is Nothing and ArgumentException is thrown.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As ProductSearchViewDataSet) As Integer Implements IProductSearchViewDataAdapter.Fill
		If (Not fillDataParameters Is Nothing) Then
			Fill(dataSet, CType(fillDataParameters(0).Value.ToString, String), CType(Long.Parse(fillDataParameters(1).Value.ToString), Long), CType(fillDataParameters(2).Value.ToString, String))
		Else
			Throw New System.ArgumentException
		End If
		Return 0
	End Function
	
	''' <summary>
	''' Reads the cached parameters the same way as the dataset-only Fill, then passes startRow and
	''' maxRows on.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As ProductSearchViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductSearchViewDataAdapter.FillPage
		If (Not fillDataParameters Is Nothing) Then
			FillPage(dataSet, CType(fillDataParameters(0).Value.ToString, String), CType(Long.Parse(fillDataParameters(1).Value.ToString), Long), CType(fillDataParameters(2).Value.ToString, String), startRow, maxRows)
		Else
			Throw New System.ArgumentException
		End If
		Return 0
	End Function
	
	''' <summary>
	''' Builds the filter from the three search fields, picks one of three SELECT forms from
	''' startRow and maxRows, and opens a reader. Each record becomes a new Product row until the
	''' rows run out or maxRows rows have been added.
	''' </summary>
	Public Overloads Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
		sDynWhereString = ""
		sWhereString = ""
		If AV8strProd.Length <> 0 Then
			If String.Compare("".TrimEnd(New Char(){" "c}),sWhereString.TrimEnd(New Char(){" "c}), False,System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
				sWhereString = sWhereString & " and (T1.[ProductPLUCode] like '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(AV8strProd,"'","''")),16,"%") & "')"
			Else
				sWhereString = sWhereString & "T1.[ProductPLUCode] like '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(AV8strProd,"'","''")),16,"%") & "'"
			End If
		End If
		If AV9lngProd <> 0 Then
			If String.Compare("".TrimEnd(New Char(){" "c}),sWhereString.TrimEnd(New Char(){" "c}), False,System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
				' A barcode of 0 means no barcode filter, so a product whose barcode really is 0
				' cannot be searched for here. The value is written into the SQL text as a plain
				' number.
				sWhereString = sWhereString & " and (T1.[ProductEANBarcode] = " & AV9lngProd.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
			Else
				sWhereString = sWhereString & "T1.[ProductEANBarcode] = " & AV9lngProd.ToString(System.Globalization.CultureInfo.InvariantCulture)
			End If
		End If
		If AV10strPro.Length <> 0 Then
			If String.Compare("".TrimEnd(New Char(){" "c}),sWhereString.TrimEnd(New Char(){" "c}), False,System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
				sWhereString = sWhereString & " and (T1.[ProductAccountingCode] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(AV10strPro,"'","''")),20,"%") & "' + '%')"
			Else
				sWhereString = sWhereString & "T1.[ProductAccountingCode] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(AV10strPro,"'","''")),20,"%") & "' + '%'"
			End If
		End If
		' Only a non-blank filter gains the " WHERE " prefix. A barcode-only search gives " WHERE
		' T1.[ProductEANBarcode] = 123"; with no filter, sDynWhereString stays empty.
		If String.Compare("".TrimEnd(New Char(){" "c}),sWhereString.TrimEnd(New Char(){" "c}), False,System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
			sDynWhereString = sDynWhereString & " WHERE " & sWhereString
		End If
		' The order strings stay empty, so no ORDER BY is emitted. Which rows TOP picks, and so
		' which rows land on each page, is left to the server.
		sDynOrderString = ""
		sDynRevOrderString = ""
		sDynOrderString = sDynOrderString & ""
		sDynRevOrderString = sDynRevOrderString & ""
		sWhereSep = ""
		' sWhereSep joins the paging NOT IN condition: " AND " when the filter already produced a
		' WHERE, " WHERE " otherwise.
		If String.Compare(sDynWhereString.TrimEnd(New Char(){" "c}),"".TrimEnd(New Char(){" "c}), False,System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
			sWhereSep = " AND "
		Else
			sWhereSep = " WHERE "
		End If
		' A negative maxRows, as Fill passes, skips both TOP forms and selects every match.
		If maxRows >= 0 Then
			If startRow = 0 Then
				' The first page needs no skipping, so TOP maxRows is enough; maxRows 0 gives TOP
				' 0 and no rows.
				scmdbuf = "SELECT TOP " & maxRows.ToString & "  T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductTypeID], T3.[ProductType], T1.[ProductDescription], T1.[ProductPackagingID], T2.[ProductPackaging], T1.[ProductInactive], T1.[ProductPrice], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[ProductWeightBased] FROM (([Product] T1 INNER JOIN [ProductPackaging] T2 ON T2.[ProductPackagingID] = T1.[ProductPackagingID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T1.[ProductTypeID])" & sDynWhereString & sDynOrderString
			Else
				' Later pages keep products whose ProductID is among the next maxRows IDs, after
				' the first startRow IDs are excluded; both subqueries apply the same filter. For
				' startRow 20 and maxRows 10 the text contains "TOP 10 ... NOT IN ( SELECT TOP 20
				' ...".
				scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductTypeID], T3.[ProductType], T1.[ProductDescription], T1.[ProductPackagingID], T2.[ProductPackaging], T1.[ProductInactive], T1.[ProductPrice], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[ProductWeightBased] FROM (([Product] T1 INNER JOIN [ProductPackaging] T2 ON T2.[ProductPackagingID] = T1.[ProductPackagingID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T1.[ProductTypeID]) WHERE T1.[ProductID] IN ( SELECT TOP " & maxRows.ToString & " T1.[ProductID]  FROM (([Product] T1 INNER JOIN [ProductPackaging] T2 ON T2.[ProductPackagingID] = T1.[ProductPackagingID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T1.[ProductTypeID])" & sDynWhereString & sWhereSep & "T1.[ProductID] NOT IN ( SELECT TOP " & startRow.ToString & " T1.[ProductID]  FROM (([Product] T1 INNER JOIN [ProductPackaging] T2 ON T2.[ProductPackagingID] = T1.[ProductPackagingID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T1.[ProductTypeID])" & sDynWhereString & sDynOrderString & ")" & sDynOrderString & ")" & sDynOrderString
			End If
		Else
			scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductTypeID], T3.[ProductType], T1.[ProductDescription], T1.[ProductPackagingID], T2.[ProductPackaging], T1.[ProductInactive], T1.[ProductPrice], T1.[PriceLvl1], T1.[PriceLvl2], T1.[PriceLvl3], T1.[PriceLvl4], T1.[PriceLvl5], T1.[PriceLvl6], T1.[PriceLvl7], T1.[PriceLvl8], T1.[PriceLvl9], T1.[PriceLvl10], T1.[PriceLvl11], T1.[PriceLvl12], T1.[PriceLvl13], T1.[PriceLvl14], T1.[PriceLvl15], T1.[PriceLvl16], T1.[PriceLvl17], T1.[PriceLvl18], T1.[PriceLvl19], T1.[PriceLvl20], T1.[ProductWeightBased] FROM (([Product] T1 INNER JOIN [ProductPackaging] T2 ON T2.[ProductPackagingID] = T1.[ProductPackagingID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T1.[ProductTypeID])" & sDynWhereString & sDynOrderString
		End If
		' When a transaction is set, rows are read on its connection, so rows written in that open
		' transaction are returned.
		If (Not daCurrentTransaction Is Nothing) Then
			connProductSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection(), daCurrentTransaction)
		Else
			connProductSelect2 = dsDefault.GetReadOnlyConnection()
		End If
		cmProductSelect2 = connProductSelect2.GetCommand(scmdbuf, False)
		cmProductSelect2.ErrorMask = 1
		' The loop reads columns before its first Read, so it relies on FetchData leaving the
		' reader on the first record and setting HasMoreRows for it.
		ProductSelect2 = cmProductSelect2.FetchData
		Dim count As Integer = 0
		' count = maxRows ends the loop after maxRows rows. With maxRows -1 that test is never
		' true, and only HasMoreRows turning False ends the loop.
		Do While (cmProductSelect2.HasMoreRows AndAlso Not (count = maxRows))
			' Ordinals 0 to 31 follow the SELECT list order exactly, so adding or moving a column
			' in the SQL means changing these indexes to match.
			m_ProductID = dsDefault.Db.GetInt32(ProductSelect2, 0, m__ProductIDIsNull)
			m_ProductPLUCode = dsDefault.Db.GetString(ProductSelect2, 1, m__ProductPLUCodeIsNull)
			m_ProductEANBarcode = dsDefault.Db.GetInt64(ProductSelect2, 2, m__ProductEANBarcodeIsNull)
			m_ProductAccountingCode = dsDefault.Db.GetString(ProductSelect2, 3, m__ProductAccountingCodeIsNull)
			m_ProductTypeID = dsDefault.Db.GetInt32(ProductSelect2, 4, m__ProductTypeIDIsNull)
			m_ProductType = dsDefault.Db.GetString(ProductSelect2, 5, m__ProductTypeIsNull)
			m_ProductDescription = dsDefault.Db.GetString(ProductSelect2, 6, m__ProductDescriptionIsNull)
			m_ProductPackagingID = dsDefault.Db.GetInt32(ProductSelect2, 7, m__ProductPackagingIDIsNull)
			m_ProductPackaging = dsDefault.Db.GetString(ProductSelect2, 8, m__ProductPackagingIsNull)
			m_ProductInactive = dsDefault.Db.GetBoolean(ProductSelect2, 9, m__ProductInactiveIsNull)
			m_ProductPrice = dsDefault.Db.GetDecimal(ProductSelect2, 10, m__ProductPriceIsNull)
			m_PriceLvl1 = dsDefault.Db.GetDecimal(ProductSelect2, 11, m__PriceLvl1IsNull)
			m_PriceLvl2 = dsDefault.Db.GetDecimal(ProductSelect2, 12, m__PriceLvl2IsNull)
			m_PriceLvl3 = dsDefault.Db.GetDecimal(ProductSelect2, 13, m__PriceLvl3IsNull)
			m_PriceLvl4 = dsDefault.Db.GetDecimal(ProductSelect2, 14, m__PriceLvl4IsNull)
			m_PriceLvl5 = dsDefault.Db.GetDecimal(ProductSelect2, 15, m__PriceLvl5IsNull)
			m_PriceLvl6 = dsDefault.Db.GetDecimal(ProductSelect2, 16, m__PriceLvl6IsNull)
			m_PriceLvl7 = dsDefault.Db.GetDecimal(ProductSelect2, 17, m__PriceLvl7IsNull)
			m_PriceLvl8 = dsDefault.Db.GetDecimal(ProductSelect2, 18, m__PriceLvl8IsNull)
			m_PriceLvl9 = dsDefault.Db.GetDecimal(ProductSelect2, 19, m__PriceLvl9IsNull)
			m_PriceLvl10 = dsDefault.Db.GetDecimal(ProductSelect2, 20, m__PriceLvl10IsNull)
			m_PriceLvl11 = dsDefault.Db.GetDecimal(ProductSelect2, 21, m__PriceLvl11IsNull)
			m_PriceLvl12 = dsDefault.Db.GetDecimal(ProductSelect2, 22, m__PriceLvl12IsNull)
			m_PriceLvl13 = dsDefault.Db.GetDecimal(ProductSelect2, 23, m__PriceLvl13IsNull)
			m_PriceLvl14 = dsDefault.Db.GetDecimal(ProductSelect2, 24, m__PriceLvl14IsNull)
			m_PriceLvl15 = dsDefault.Db.GetDecimal(ProductSelect2, 25, m__PriceLvl15IsNull)
			m_PriceLvl16 = dsDefault.Db.GetDecimal(ProductSelect2, 26, m__PriceLvl16IsNull)
			m_PriceLvl17 = dsDefault.Db.GetDecimal(ProductSelect2, 27, m__PriceLvl17IsNull)
			m_PriceLvl18 = dsDefault.Db.GetDecimal(ProductSelect2, 28, m__PriceLvl18IsNull)
			m_PriceLvl19 = dsDefault.Db.GetDecimal(ProductSelect2, 29, m__PriceLvl19IsNull)
			m_PriceLvl20 = dsDefault.Db.GetDecimal(ProductSelect2, 30, m__PriceLvl20IsNull)
			m_ProductWeightBased = dsDefault.Db.GetBoolean(ProductSelect2, 31, m__ProductWeightBasedIsNull)
			'Return data
			m_ProductPackaging = dsDefault.Db.GetString(ProductSelect2, 8, m__ProductPackagingIsNull)
			m_ProductType = dsDefault.Db.GetString(ProductSelect2, 5, m__ProductTypeIsNull)
			' A fresh row is taken from the table on each pass and filled by column name. A set
			' IsNull flag stores DBNull; otherwise the buffered value is boxed by IIf.
			rowProduct = ProductSearchViewSet.Product.NewProductRow
			rowProduct.Item("ProductID") = IIf((m__ProductIDIsNull = True), Convert.DBNull, m_ProductID)
			rowProduct.Item("ProductPLUCode") = IIf((m__ProductPLUCodeIsNull = True), Convert.DBNull, m_ProductPLUCode)
			rowProduct.Item("ProductEANBarcode") = IIf((m__ProductEANBarcodeIsNull = True), Convert.DBNull, m_ProductEANBarcode)
			rowProduct.Item("ProductAccountingCode") = IIf((m__ProductAccountingCodeIsNull = True), Convert.DBNull, m_ProductAccountingCode)
			rowProduct.Item("ProductTypeID") = IIf((m__ProductTypeIDIsNull = True), Convert.DBNull, m_ProductTypeID)
			rowProduct.Item("ProductType") = IIf((m__ProductTypeIsNull = True), Convert.DBNull, m_ProductType)
			rowProduct.Item("ProductDescription") = IIf((m__ProductDescriptionIsNull = True), Convert.DBNull, m_ProductDescription)
			rowProduct.Item("ProductPackagingID") = IIf((m__ProductPackagingIDIsNull = True), Convert.DBNull, m_ProductPackagingID)
			rowProduct.Item("ProductPackaging") = IIf((m__ProductPackagingIsNull = True), Convert.DBNull, m_ProductPackaging)
			rowProduct.Item("ProductInactive") = IIf((m__ProductInactiveIsNull = True), Convert.DBNull, m_ProductInactive)
			rowProduct.Item("ProductPrice") = IIf((m__ProductPriceIsNull = True), Convert.DBNull, m_ProductPrice)
			rowProduct.Item("PriceLvl1") = IIf((m__PriceLvl1IsNull = True), Convert.DBNull, m_PriceLvl1)
			rowProduct.Item("PriceLvl2") = IIf((m__PriceLvl2IsNull = True), Convert.DBNull, m_PriceLvl2)
			rowProduct.Item("PriceLvl3") = IIf((m__PriceLvl3IsNull = True), Convert.DBNull, m_PriceLvl3)
			rowProduct.Item("PriceLvl4") = IIf((m__PriceLvl4IsNull = True), Convert.DBNull, m_PriceLvl4)
			rowProduct.Item("PriceLvl5") = IIf((m__PriceLvl5IsNull = True), Convert.DBNull, m_PriceLvl5)
			rowProduct.Item("PriceLvl6") = IIf((m__PriceLvl6IsNull = True), Convert.DBNull, m_PriceLvl6)
			rowProduct.Item("PriceLvl7") = IIf((m__PriceLvl7IsNull = True), Convert.DBNull, m_PriceLvl7)
			rowProduct.Item("PriceLvl8") = IIf((m__PriceLvl8IsNull = True), Convert.DBNull, m_PriceLvl8)
			rowProduct.Item("PriceLvl9") = IIf((m__PriceLvl9IsNull = True), Convert.DBNull, m_PriceLvl9)
			rowProduct.Item("PriceLvl10") = IIf((m__PriceLvl10IsNull = True), Convert.DBNull, m_PriceLvl10)
			rowProduct.Item("PriceLvl11") = IIf((m__PriceLvl11IsNull = True), Convert.DBNull, m_PriceLvl11)
			rowProduct.Item("PriceLvl12") = IIf((m__PriceLvl12IsNull = True), Convert.DBNull, m_PriceLvl12)
			rowProduct.Item("PriceLvl13") = IIf((m__PriceLvl13IsNull = True), Convert.DBNull, m_PriceLvl13)
			rowProduct.Item("PriceLvl14") = IIf((m__PriceLvl14IsNull = True), Convert.DBNull, m_PriceLvl14)
			rowProduct.Item("PriceLvl15") = IIf((m__PriceLvl15IsNull = True), Convert.DBNull, m_PriceLvl15)
			rowProduct.Item("PriceLvl16") = IIf((m__PriceLvl16IsNull = True), Convert.DBNull, m_PriceLvl16)
			rowProduct.Item("PriceLvl17") = IIf((m__PriceLvl17IsNull = True), Convert.DBNull, m_PriceLvl17)
			rowProduct.Item("PriceLvl18") = IIf((m__PriceLvl18IsNull = True), Convert.DBNull, m_PriceLvl18)
			rowProduct.Item("PriceLvl19") = IIf((m__PriceLvl19IsNull = True), Convert.DBNull, m_PriceLvl19)
			rowProduct.Item("PriceLvl20") = IIf((m__PriceLvl20IsNull = True), Convert.DBNull, m_PriceLvl20)
			rowProduct.Item("ProductWeightBased") = IIf((m__ProductWeightBasedIsNull = True), Convert.DBNull, m_ProductWeightBased)
			AddRowProduct()
			' Counts only rows actually added, for the maxRows limit.
			count += 1
			'Publish output values
			cmProductSelect2.HasMoreRows = ProductSelect2.Read()
		Loop
		' These run only when the loop ends normally. If a read throws, they are skipped and the
		' caller's Finally disposes the data store through Cleanup.
		ProductSelect2.Close
		dsDefault.CloseConnection(connProductSelect2)
		' On a normal run, Cleanup runs both here and again in the caller's Finally block.
		Cleanup()
	End Sub
	
	''' <summary>
	''' Disposes the current data store and builds a new one from Configuration.ConnectionString. A
	''' normal fill calls this twice, which just replaces the store twice.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
	End Sub
	
	''' <summary>
	''' AcceptChanges marks the new row Unchanged, so the dataset holds no pending insert for loaded
	''' rows and GetChanges returns none of them.
	''' </summary>
	Private Sub AddRowProduct()
		ProductSearchViewSet.Product.AddProductRow(rowProduct)
		rowProduct.AcceptChanges
	End Sub
	
	''' <summary>
	''' Resets every search, SQL, buffer and null-flag field to empty, 0 or False before each fill,
	''' and takes resourceManager from the shared instance.
	''' </summary>
	Private Sub Initialize()
		resourceManager = Deklarit.Utils.ResourceManager.Instance
		AV8strProd = ""
		AV9lngProd = 0
		AV10strPro = ""
		scmdbuf = ""
		sWhereString = ""
		m_RecordCount = 0
		sDynWhereString = ""
		sDynOrderString = ""
		sDynRevOrderString = ""
		sWhereSep = ""
		m__ProductIDIsNull = False
		m_ProductID = CType(0, Integer)
		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = CType("", String)
		m__ProductEANBarcodeIsNull = False
		m_ProductEANBarcode = CType(0, Long)
		m__ProductAccountingCodeIsNull = False
		m_ProductAccountingCode = CType("", String)
		m__ProductTypeIDIsNull = False
		m_ProductTypeID = CType(0, Integer)
		m__ProductTypeIsNull = False
		m_ProductType = CType("", String)
		m__ProductDescriptionIsNull = False
		m_ProductDescription = CType("", String)
		m__ProductPackagingIDIsNull = False
		m_ProductPackagingID = CType(0, Integer)
		m__ProductPackagingIsNull = False
		m_ProductPackaging = CType("", String)
		m__ProductInactiveIsNull = False
		m_ProductInactive = CType(0, Boolean)
		m__ProductPriceIsNull = False
		m_ProductPrice = CType(0, Decimal)
		m__PriceLvl1IsNull = False
		m_PriceLvl1 = CType(0, Decimal)
		m__PriceLvl2IsNull = False
		m_PriceLvl2 = CType(0, Decimal)
		m__PriceLvl3IsNull = False
		m_PriceLvl3 = CType(0, Decimal)
		m__PriceLvl4IsNull = False
		m_PriceLvl4 = CType(0, Decimal)
		m__PriceLvl5IsNull = False
		m_PriceLvl5 = CType(0, Decimal)
		m__PriceLvl6IsNull = False
		m_PriceLvl6 = CType(0, Decimal)
		m__PriceLvl7IsNull = False
		m_PriceLvl7 = CType(0, Decimal)
		m__PriceLvl8IsNull = False
		m_PriceLvl8 = CType(0, Decimal)
		m__PriceLvl9IsNull = False
		m_PriceLvl9 = CType(0, Decimal)
		m__PriceLvl10IsNull = False
		m_PriceLvl10 = CType(0, Decimal)
		m__PriceLvl11IsNull = False
		m_PriceLvl11 = CType(0, Decimal)
		m__PriceLvl12IsNull = False
		m_PriceLvl12 = CType(0, Decimal)
		m__PriceLvl13IsNull = False
		m_PriceLvl13 = CType(0, Decimal)
		m__PriceLvl14IsNull = False
		m_PriceLvl14 = CType(0, Decimal)
		m__PriceLvl15IsNull = False
		m_PriceLvl15 = CType(0, Decimal)
		m__PriceLvl16IsNull = False
		m_PriceLvl16 = CType(0, Decimal)
		m__PriceLvl17IsNull = False
		m_PriceLvl17 = CType(0, Decimal)
		m__PriceLvl18IsNull = False
		m_PriceLvl18 = CType(0, Decimal)
		m__PriceLvl19IsNull = False
		m_PriceLvl19 = CType(0, Decimal)
		m__PriceLvl20IsNull = False
		m_PriceLvl20 = CType(0, Decimal)
		m__ProductWeightBasedIsNull = False
		m_ProductWeightBased = CType(False, Boolean)
		' With no usable transaction set, the value in the current thread's named data slot is
		' taken. A transaction placed there on this thread is thus used without being set on the
		' adapter; an empty slot leaves Transaction as Nothing.
		If (Transaction Is Nothing) OrElse (Transaction.Connection Is Nothing) Then
			Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")),System.Data.IDbTransaction)
		End If
	End Sub
	
End Class	' End Class - Deklarit generated code.
