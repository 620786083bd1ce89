' Reads order-detail lines for a date range and an optional company from SQL Server and loads them
' into the OrdersDetails table of a dvProductSaleSummaryDataSet, adding a computed line total to
' each row. Every Fill and FillPage overload ends in the one that stores the target dataset, calls
' Initialize to reset per-call state and pick up a thread transaction, copies its arguments into
' AV8dteStar, AV9dteEndD and AV10lngCom, then runs executePrivate with Cleanup in a Finally block.
' The overloads without filter arguments read them from the array built by GetFillParameters, so
' that method must be called and its values set first. GetRecordCount runs a COUNT(*) over the
' same joins and filter. Update throws, so the adapter can read but never write.
Imports PlainPart = Deklarit.Data.PlainPart
Imports FieldInfo = Deklarit.Data.FieldInfo
Imports ReadOnlyConnection = Deklarit.Data.ReadOnlyConnection
Imports ReadOnlyCommand = Deklarit.Data.ReadOnlyCommand
Imports Connection = Deklarit.Data.Connection
Imports Command = Deklarit.Data.Command
Imports ErrorMask = Deklarit.Data.ErrorMask
Imports SQLStatement = Deklarit.Data.SQLStatement
Imports DMLCommand = Deklarit.Data.DMLCommand

Imports System.Data.SqlClient
''' <summary>
''' Implements IDataAdapter so it can stand where a generic adapter is expected, but it only reads.
''' </summary>
Public Class dvProductSaleSummaryDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter, IdvProductSaleSummaryDataAdapter


	''' <summary>
	''' Target dataset; each fill call sets it before building rows, and every row read is appended
	''' to its OrdersDetails table.
	''' </summary>
	Private dvProductSaleSummarySet As dvProductSaleSummaryDataSet

	''' <summary>
	''' When set, both queries run on this transaction's connection; when Nothing, Initialize looks
	''' for one in the thread's data slot.
	''' </summary>
	Private daCurrentTransaction As IDbTransaction


	''' <summary>
	''' Per-row buffers: executePrivate overwrites these for each reader row, and each one pairs
	''' with an m__...IsNull flag below that marks the column as NULL so the row gets DBNull instead
	''' of the default.
	''' </summary>
	Private m_CompanyPricingLevel As Int16
	Private m_SpecieCode As Int16
	''' <summary>
	''' Company filter taken from lngCompanyID; 0 leaves the query unfiltered by company.
	''' </summary>
	Private AV10lngCom As Integer
	Private m_RecordCount As Integer
	Private m_CompanyID As Integer
	Private m_OrderID As Integer
	Private m_ProductID As Integer
	Private m_ProductEANBarcode As Long
	Private m_ProductPrice As Decimal
	Private m_ProductCost As Decimal
	Private m_ItemQuantity As Decimal
	Private m_OrderItemWeight As Decimal
	Private m_OrderItemQuantity As Decimal
	Private m_ItemUnitPrice As Decimal
	''' <summary>
	''' Not read from the database; executePrivate computes it for each row from quantity or weight
	''' times unit price.
	''' </summary>
	Private m_ItemTotalPrice As Decimal
	''' <summary>
	''' SQL text of the query being run, rebuilt on every count or fill call.
	''' </summary>
	Private scmdbuf As String
	Private sWhereString As String
	Private sDynWhereString As String
	Private GXt_char2 As String
	Private GXt_char1 As String
	''' <summary>
	''' Both order strings stay empty in the shown code, so the fill query has no ORDER BY clause.
	''' </summary>
	Private sDynOrderString As String
	Private sDynRevOrderString As String
	''' <summary>
	''' Date bounds with milliseconds cleared; both are inclusive in the WHERE clause.
	''' </summary>
	Private AV8dteStar As Date
	Private AV9dteEndD As Date
	Private m_OrderedDate As Date
	Private m__OrderedDateIsNull As Boolean
	Private m__CompanyIDIsNull As Boolean
	Private m__CompanyNameIsNull As Boolean
	Private m__CompanyPricingLevelIsNull As Boolean
	Private m__ProductPLUCodeIsNull As Boolean
	Private m__ProductEANBarcodeIsNull As Boolean
	Private m__ProductAccountingCodeIsNull As Boolean
	Private m__ProductWeightBasedIsNull As Boolean
	Private m_ProductWeightBased As Boolean
	Private m__OrderItemWeightBasedIsNull As Boolean
	Private m_OrderItemWeightBased As Boolean
	Private m__ProductDescriptionIsNull As Boolean
	Private m__SpecieDescriptionIsNull As Boolean
	Private m__ProductPriceIsNull As Boolean
	Private m__ProductCostIsNull As Boolean
	Private m__ItemQuantityIsNull As Boolean
	Private m__OrderItemTypeIsNull As Boolean
	Private m__OrderItemWeightIsNull As Boolean
	Private m__OrderItemQuantityIsNull As Boolean
	Private m__ItemUnitPriceIsNull As Boolean
	Private m__OrderIDIsNull As Boolean
	Private m__ProductIDIsNull As Boolean
	Private m__SpecieCodeIsNull As Boolean
	Private m_CompanyName As String
	Private m_ProductPLUCode As String
	Private m_ProductAccountingCode As String
	Private m_ProductDescription As String
	Private m_SpecieDescription As String
	Private m_OrderItemType As String
	''' <summary>
	''' Data store used for connections and column getters; Cleanup disposes it and puts a new one
	''' in its place after each fill.
	''' </summary>
	Private dsDefault As Deklarit.Data.DataStore
	Private resourceManager As System.Resources.ResourceManager

	Public Sub New()
		' The store pairs a SQL Server handler with the connection string from Configuration.
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
	End Sub

	''' <summary>
	''' Set this before filling to make the queries run inside a caller's transaction.
	''' </summary>
	Public Property Transaction() As IDbTransaction
      Get 
          Return daCurrentTransaction
      End Get
      Set(ByVal value As IDbTransaction)
          daCurrentTransaction = value
      End Set
    End Property

	''' <summary>
	''' MissingMappingAction specifies what data command to take when column 
	''' mappings are missing in the TableMapping. 
	''' </summary>
	Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
		Get
			' Always Passthrough; values assigned through the setter are dropped.
			Return System.Data.MissingMappingAction.Passthrough
		End Get
		Set
		End Set
	End Property

	''' <summary>
	''' MissingSchemaAction specifies what data command to take when 
	''' schema is missing from the existing DataTable. 
	''' </summary>
	Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
		Get
			' Always Ignore; the setter keeps nothing.
			Return System.Data.MissingSchemaAction.Ignore
		End Get
		Set
		End Set
	End Property

	Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
		Get
			' A new empty collection on each get, so mappings added by a caller are not kept; rows
			' are written by column name instead.
			Dim mappings As New System.Data.Common.DataTableMappingCollection()

			Return mappings
		End Get
	End Property


	Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
		' Returns the tables the dataset already holds and reads no schema from the database;
		' schemaType is not used. For an empty dataset the upper bound is -1, giving a zero-length
		' array.
		Dim dataTables As DataTable() = New DataTable(dataSet.Tables.Count - 1) {}
		dataSet.Tables.CopyTo(dataTables, 0)
		Return dataTables
	End Function

	Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
		' The adapter only reads, so every Update call fails.
		Throw New InvalidOperationException()
	End Function


	''' <summary>
	''' Built on first call to GetFillParameters; the parameterless Fill and FillPage overloads read
	''' their filter values from it by index.
	''' </summary>
	Private fillDataParameters As SqlParameter()


	Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters

		If fillDataParameters Is Nothing Then
			' Upper bound 2 gives three slots: 0 start date, 1 end date, 2 company ID, the order
			' the parameterless overloads expect.
			fillDataParameters = New SqlParameter(2) {}

			Dim param_dteStartDate As New SqlParameter("dteStartDate", SqlDbType.DateTime)
			Dim param_dteEndDate As New SqlParameter("dteEndDate", SqlDbType.DateTime)
			Dim param_lngCompanyID As New SqlParameter("lngCompanyID", SqlDbType.Int)

			fillDataParameters(0) = param_dteStartDate
			fillDataParameters(1) = param_dteEndDate
			fillDataParameters(2) = param_lngCompanyID

		End If

		Return fillDataParameters
	End Function


	''' <summary>
	''' Returns 0 whatever the number of rows loaded.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As dvProductSaleSummaryDataSet, ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal lngCompanyID As Integer) As Integer Implements IdvProductSaleSummaryDataAdapter.Fill
		dvProductSaleSummarySet = dataSet

		' Initialize resets AV8dteStar, AV9dteEndD and AV10lngCom, so it must run before they are
		' set from the arguments.
		Initialize()

		AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartDate)
		AV9dteEndD = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndDate)
		AV10lngCom = lngCompanyID
		Try
			' maxRows -1 builds the query without TOP, and the row counter in executePrivate never
			' reaches -1, so every matching row is loaded.
			executePrivate(0, -1)
		Finally
			' In the Finally block the data store is replaced even when the query throws.
			Cleanup()
		End Try
		Return 0
	End Function


	''' <summary>
	''' Skips startRow matching rows and loads at most maxRows after them; a negative maxRows loads
	''' everything after the skipped rows.
	''' </summary>
	Public Overridable Function FillPage(ByVal dataSet As dvProductSaleSummaryDataSet, ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal lngCompanyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IdvProductSaleSummaryDataAdapter.FillPage
		dvProductSaleSummarySet = dataSet

		Initialize()

		AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartDate)
		AV9dteEndD = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndDate)
		AV10lngCom = lngCompanyID
		Try
			executePrivate(startRow, maxRows)
		Finally
			Cleanup()
		End Try
		Return 0
	End Function



	''' <summary>
	''' Reader, command and connection of the count query, kept apart from those of the fill query.
	''' </summary>
	Private OrdersDetailsSelect1 As IDataReader
	Private cmOrdersDetailsSelect1 As ReadOnlyCommand
	Private connOrdersDetailsSelect1 As ReadOnlyConnection
	''' <summary>
	''' Does not call Initialize, so it uses whatever Transaction is set at the time.
	''' </summary>
	Public Overridable Function GetRecordCount(ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal lngCompanyID As Integer) As Integer Implements IdvProductSaleSummaryDataAdapter.GetRecordCount
		Return GetInternalRecordCount(dteStartDate, dteEndDate, lngCompanyID)
	End Function

	Private Function GetInternalRecordCount(ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal lngCompanyID As Integer) As Integer
		' Same joins as the fill query: inner joins drop details with no matching order or
		' product, while left joins keep rows with no company or species.
		scmdbuf = "SELECT COUNT(*) FROM (((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON T4.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T5 ON T5.[SpecieCode] = T4.[SpecieCode])"

		' Dates after 1753-01-01 go in as text with convert style 120; earlier ones,
		' DateTime.MinValue included, become 1753-01-01, the lowest value SQL Server DATETIME
		' takes, which leaves that side of the range open.
		scmdbuf += " WHERE (T2.[OrderedDate] >= " & IIf(dteStartDate > Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(dteStartDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )") & " and T2.[OrderedDate] <= " & IIf(dteEndDate > Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(dteEndDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )") & ")"
		sWhereString = ""
		' A company ID of 42 adds " and (T2.[CompanyID] = 42)"; invariant culture keeps the number
		' free of culture-specific formatting.
		If (lngCompanyID <> 0) Then
			sWhereString += " and (T2.[CompanyID] = " & lngCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
		End If
		scmdbuf += sWhereString

		scmdbuf = scmdbuf & ""

		' Running on the transaction's own connection lets the count run inside that transaction;
		' otherwise a separate read-only connection is opened.
		If daCurrentTransaction IsNot Nothing AndAlso daCurrentTransaction.Connection IsNot Nothing Then
			connOrdersDetailsSelect1 = dsDefault.GetReadOnlyExternalConnection( daCurrentTransaction.Connection, daCurrentTransaction )
		Else
			connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
		End If
		' Cleared first so the Finally block never closes a reader left over from an earlier call
		' when GetCommand throws.
		OrdersDetailsSelect1 = Nothing
		Try
			cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand(scmdbuf, False)
			cmOrdersDetailsSelect1.ErrorMask = ErrorMask.Read
			OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()
			' The value is read straight after FetchData with no Read call; a NULL count is
			' reported as 0.
			If OrdersDetailsSelect1.IsDBNull(0) Then
				m_RecordCount = 0
			Else
				m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
			End If
		Finally
			' The reader and the connection are closed on success and on failure alike.
			If OrdersDetailsSelect1 IsNot Nothing Then
				OrdersDetailsSelect1.Close()
			End If
			dsDefault.CloseConnection(connOrdersDetailsSelect1)
		End Try
		Return m_RecordCount
	End Function


	Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IdvProductSaleSummaryDataAdapter.Fill
		' A typed dataset is filled in place; any other DataSet gets a new typed one, filled and
		' then merged into the caller's.
		dvProductSaleSummarySet = TryCast(dataSet, dvProductSaleSummaryDataSet)
		If dvProductSaleSummarySet Is Nothing Then 
			dvProductSaleSummarySet = New dvProductSaleSummaryDataSet()
			' Goes to the typed overload, which takes its filter from fillDataParameters.
			Fill(dvProductSaleSummarySet)
			dataSet.Merge(dvProductSaleSummarySet)
			Return 0
		End If

		Return Fill(dvProductSaleSummarySet)
	End Function

	Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IdvProductSaleSummaryDataAdapter.FillPage
		' Same routing as Fill(DataSet), with paging kept.
		dvProductSaleSummarySet = TryCast(dataSet, dvProductSaleSummaryDataSet)
		If dvProductSaleSummarySet Is Nothing Then 
			dvProductSaleSummarySet = New dvProductSaleSummaryDataSet()
			FillPage(dvProductSaleSummarySet, startRow, maxRows)
			dataSet.Merge(dvProductSaleSummarySet)
			Return 0
		End If

		Return FillPage(dvProductSaleSummarySet, startRow, maxRows)
	End Function


	Public Overridable Function Fill(ByVal dataSet As dvProductSaleSummaryDataSet) As Integer Implements IdvProductSaleSummaryDataAdapter.Fill
		' Throws ArgumentException unless GetFillParameters has been called; each Value goes
		' through ToString and Parse, so an unset Value makes that call fail and dates are parsed
		' in the current culture.
		If Not fillDataParameters Is Nothing Then
			Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()), Int32.Parse(fillDataParameters(2).Value.ToString()))
		Else
			Throw New ArgumentException()
		End If	
		Return 0
	End Function

	Public Overridable Function FillPage(ByVal dataSet As dvProductSaleSummaryDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IdvProductSaleSummaryDataAdapter.FillPage
		' Same parameter handling as the parameterless Fill, passing startRow and maxRows on.
		If Not fillDataParameters Is Nothing Then
			FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()), Int32.Parse(fillDataParameters(2).Value.ToString()), startRow, maxRows)
		Else
			Throw New ArgumentException()
		End If	
		Return 0
	End Function


	''' <summary>
	''' Row being built for the current reader record, handed to AddRowOrdersdetails once filled.
	''' </summary>
	Private rowOrdersDetails As dvProductSaleSummaryDataSet.OrdersDetailsRow

	Private OrdersDetailsSelect2 As IDataReader
	Private cmOrdersDetailsSelect2 As ReadOnlyCommand
	Private connOrdersDetailsSelect2 As ReadOnlyConnection

	''' <summary>
	''' Expects Initialize and the AV fields to have been set by a Fill or FillPage overload; it
	''' builds the query, skips startRow rows, then copies up to maxRows rows into the dataset.
	''' </summary>
	Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
    Dim DATAROWSCount As Integer

		'Dynamic WHERE, ORDER BY generation
		sDynWhereString = ""
		' Same date and company filter as the count query, so GetRecordCount matches the number of
		' rows an unpaged fill loads.
		sDynWhereString += " WHERE (T2.[OrderedDate] >= " & IIf(AV8dteStar > Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(AV8dteStar, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )") & " and T2.[OrderedDate] <= " & IIf(AV9dteEndD > Deklarit.Utils.DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & Deklarit.Utils.DateTimeUtil.TToC(AV9dteEndD, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )") & ")"
		sWhereString = ""
		If (AV10lngCom <> 0) Then
			sWhereString += " and (T2.[CompanyID] = " & AV10lngCom.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
		End If
		sDynWhereString += sWhereString

		sDynOrderString = ""
		sDynRevOrderString = ""

		sDynOrderString = sDynOrderString & ""
		sDynRevOrderString = sDynRevOrderString & ""

		' For startRow 20 and maxRows 10 the server returns TOP 30 and the first 20 are skipped
		' below, leaving 10. With maxRows 0 the query is TOP 0 or TOP startRow, and the load loop
		' stops before reading any row.
		If maxRows >= 0 Then
			If startRow = 0  Then
        scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T2.[OrderedDate], T2.[CompanyID], T3.[CompanyName], T3.[CompanyPricingLevel], T4.[ProductPLUCode], T4.[ProductEANBarcode], T4.[ProductAccountingCode], T4.[ProductWeightBased], T1.[OrderItemWeightBased], T4.[ProductDescription], T5.[SpecieDescription], T4.[ProductPrice], T4.[ProductCost], T1.[ItemQuantity], T1.[OrderItemType], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[ItemUnitPrice], T1.[OrderID], T1.[ProductID], T4.[SpecieCode] FROM (((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON T4.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T5 ON T5.[SpecieCode] = T4.[SpecieCode])"+sDynWhereString+sDynOrderString
			Else
			scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & "  T2.[OrderedDate], T2.[CompanyID], T3.[CompanyName], T3.[CompanyPricingLevel], T4.[ProductPLUCode], T4.[ProductEANBarcode], T4.[ProductAccountingCode], T4.[ProductWeightBased], T1.[OrderItemWeightBased], T4.[ProductDescription], T5.[SpecieDescription], T4.[ProductPrice], T4.[ProductCost], T1.[ItemQuantity], T1.[OrderItemType], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[ItemUnitPrice], T1.[OrderID], T1.[ProductID], T4.[SpecieCode] FROM (((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON T4.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T5 ON T5.[SpecieCode] = T4.[SpecieCode])"+sDynWhereString+sDynOrderString
			End If
		Else
		' A negative maxRows leaves out TOP and fetches every matching row.
		scmdbuf = "SELECT T2.[OrderedDate], T2.[CompanyID], T3.[CompanyName], T3.[CompanyPricingLevel], T4.[ProductPLUCode], T4.[ProductEANBarcode], T4.[ProductAccountingCode], T4.[ProductWeightBased], T1.[OrderItemWeightBased], T4.[ProductDescription], T5.[SpecieDescription], T4.[ProductPrice], T4.[ProductCost], T1.[ItemQuantity], T1.[OrderItemType], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[ItemUnitPrice], T1.[OrderID], T1.[ProductID], T4.[SpecieCode] FROM (((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) INNER JOIN [Product] T4 ON T4.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T5 ON T5.[SpecieCode] = T4.[SpecieCode])"+sDynWhereString+sDynOrderString
		End If

    ' With a transaction, the read joins its connection; without one, the store opens its own
    ' read-only connection.
    If daCurrentTransaction IsNot Nothing Then
		connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection( daCurrentTransaction.Connection, daCurrentTransaction )
    Else
		connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
    End If

		cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)
		cmOrdersDetailsSelect2.ErrorMask = ErrorMask.Read
		' HasMoreRows drives both loops below and is updated from each Read call.
		OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()

		' Skips rows one at a time; for startRow 2 two Read calls pass over the first two rows.
		Do While cmOrdersDetailsSelect2.HasMoreRows 
			If startRow <= 0 Then
				Exit Do
			End If
			startRow -= 1
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
		Loop
		DATAROWSCount = 0

		' DATAROWSCount counts up from 0, so with maxRows -1 the second test never fails and the
		' loop runs to the end of the reader.
		Do While cmOrdersDetailsSelect2.HasMoreRows AndAlso (DATAROWSCount <> maxRows) 
			' Each getter returns the column value and sets the matching IsNull flag by reference.
			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 0, m__OrderedDateIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__CompanyIDIsNull)
			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__CompanyNameIsNull)
			m_CompanyPricingLevel = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 3, m__CompanyPricingLevelIsNull)
			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__ProductPLUCodeIsNull)
			m_ProductEANBarcode = dsDefault.Db.GetInt64(OrdersDetailsSelect2, 5, m__ProductEANBarcodeIsNull)
			m_ProductAccountingCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__ProductAccountingCodeIsNull)
			m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 7, m__ProductWeightBasedIsNull)
			m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 8, m__OrderItemWeightBasedIsNull)
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductDescriptionIsNull)
			m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__SpecieDescriptionIsNull)
			m_ProductPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 11, m__ProductPriceIsNull)
			m_ProductCost = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 12, m__ProductCostIsNull)
			m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 13, m__ItemQuantityIsNull)
			m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 14, m__OrderItemTypeIsNull)
			m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 15, m__OrderItemWeightIsNull)
			m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 16, m__OrderItemQuantityIsNull)
			m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 17, m__ItemUnitPriceIsNull)
			m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 18, m__OrderIDIsNull)
			m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 19, m__ProductIDIsNull)
			m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 20, m__SpecieCodeIsNull)

			m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 0, m__OrderedDateIsNull)
			m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__CompanyIDIsNull)
			m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__CompanyNameIsNull)
			m_CompanyPricingLevel = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 3, m__CompanyPricingLevelIsNull)
			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__ProductPLUCodeIsNull)
			m_ProductEANBarcode = dsDefault.Db.GetInt64(OrdersDetailsSelect2, 5, m__ProductEANBarcodeIsNull)
			m_ProductAccountingCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__ProductAccountingCodeIsNull)
			m_ProductWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 7, m__ProductWeightBasedIsNull)
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductDescriptionIsNull)
			m_ProductPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 11, m__ProductPriceIsNull)
			m_ProductCost = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 12, m__ProductCostIsNull)
			m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 20, m__SpecieCodeIsNull)
			m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__SpecieDescriptionIsNull)

			' Weight-based lines use weight: weight 1.2 at unit price 10 gives 12; others use
			' quantity: 3 at 2.50 gives 7.50.
			If m_OrderItemWeightBased = False Then
				m_ItemTotalPrice = m_OrderItemQuantity * m_ItemUnitPrice
			Else
				m_ItemTotalPrice = m_OrderItemWeight * m_ItemUnitPrice
			End If

			' Each column gets DBNull when its flag says the database value was NULL, and the
			' buffered value otherwise.
			rowOrdersDetails = dvProductSaleSummarySet.OrdersDetails.NewOrdersDetailsRow()
			rowOrdersDetails("OrderedDate") = IIf(m__OrderedDateIsNull, DBNull.Value, m_OrderedDate)
			rowOrdersDetails("CompanyID") = IIf(m__CompanyIDIsNull, DBNull.Value, m_CompanyID)
			rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, DBNull.Value, m_CompanyName)
			rowOrdersDetails("CompanyPricingLevel") = IIf(m__CompanyPricingLevelIsNull, DBNull.Value, m_CompanyPricingLevel)
			rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, DBNull.Value, m_ProductPLUCode)
			rowOrdersDetails("ProductEANBarcode") = IIf(m__ProductEANBarcodeIsNull, DBNull.Value, m_ProductEANBarcode)
			rowOrdersDetails("ProductAccountingCode") = IIf(m__ProductAccountingCodeIsNull, DBNull.Value, m_ProductAccountingCode)
			rowOrdersDetails("ProductWeightBased") = IIf(m__ProductWeightBasedIsNull, DBNull.Value, m_ProductWeightBased)
			rowOrdersDetails("OrderItemWeightBased") = IIf(m__OrderItemWeightBasedIsNull, DBNull.Value, m_OrderItemWeightBased)
			rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, DBNull.Value, m_ProductDescription)
			rowOrdersDetails("SpecieDescription") = IIf(m__SpecieDescriptionIsNull, DBNull.Value, m_SpecieDescription)
			rowOrdersDetails("ProductPrice") = IIf(m__ProductPriceIsNull, DBNull.Value, m_ProductPrice)
			rowOrdersDetails("ProductCost") = IIf(m__ProductCostIsNull, DBNull.Value, m_ProductCost)
			rowOrdersDetails("ItemQuantity") = IIf(m__ItemQuantityIsNull, DBNull.Value, m_ItemQuantity)
			rowOrdersDetails("OrderItemType") = IIf(m__OrderItemTypeIsNull, DBNull.Value, m_OrderItemType)
			rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, DBNull.Value, m_OrderItemWeight)
			rowOrdersDetails("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, DBNull.Value, m_OrderItemQuantity)
			rowOrdersDetails("ItemUnitPrice") = IIf(m__ItemUnitPriceIsNull, DBNull.Value, m_ItemUnitPrice)
			' Set through the typed property and never DBNull, since the total is always computed.
			rowOrdersDetails.ItemTotalPrice = m_ItemTotalPrice
			AddRowOrdersdetails()
			DATAROWSCount += 1
			' Advancing here ends the loop once the reader is exhausted or maxRows rows have been
			' added.
			cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
		Loop
		' The reader and connection are closed only on this normal path; the caller's Finally
		' still runs Cleanup if an exception is thrown before this point.
		OrdersDetailsSelect2.Close()
		dsDefault.CloseConnection(connOrdersDetailsSelect2)
		Cleanup()
	End Sub

	''' <summary>
	''' Disposes the data store and builds a new one with the same handler and connection string, so
	''' the next call starts from a fresh store.
	''' </summary>
	Protected Sub Cleanup()
        	dsDefault.Dispose()
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
	End Sub

	Private Sub AddRowOrdersdetails()
		dvProductSaleSummarySet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
		' AcceptChanges marks the row Unchanged rather than Added, so loaded rows don't show up as
		' pending inserts in the dataset's changes.
		rowOrdersDetails.AcceptChanges()
	End Sub

	''' <summary>
	''' Resets every buffer, flag and SQL string to defaults so nothing from an earlier call carries
	''' into this one.
	''' </summary>
	Private Sub Initialize()
		' Resource Manager for Localized Messages
		resourceManager = Deklarit.Utils.ResourceManager.Instance
		' Set to these defaults here and overwritten by the calling Fill or FillPage right after
		' Initialize returns.
		AV8dteStar = DateTime.MinValue
		AV9dteEndD = DateTime.MinValue
		AV10lngCom = 0
		scmdbuf = ""
		sWhereString = ""
		m_RecordCount = 0
		sDynWhereString = ""
		GXt_char2 = ""
		GXt_char1 = ""
		sDynOrderString = ""
		sDynRevOrderString = ""
		m__OrderedDateIsNull = False
		m_OrderedDate = DateTime.MinValue
		m__CompanyIDIsNull = False
		m_CompanyID = 0
		m__CompanyNameIsNull = False
		m_CompanyName = ""
		m__CompanyPricingLevelIsNull = False
		m_CompanyPricingLevel = 0
		m__ProductPLUCodeIsNull = False
		m_ProductPLUCode = ""
		m__ProductEANBarcodeIsNull = False
		m_ProductEANBarcode = 0
		m__ProductAccountingCodeIsNull = False
		m_ProductAccountingCode = ""
		m__ProductWeightBasedIsNull = False
		m_ProductWeightBased = False
		m__OrderItemWeightBasedIsNull = False
		m_OrderItemWeightBased = False
		m__ProductDescriptionIsNull = False
		m_ProductDescription = ""
		m__SpecieDescriptionIsNull = False
		m_SpecieDescription = ""
		m__ProductPriceIsNull = False
		m_ProductPrice = 0
		m__ProductCostIsNull = False
		m_ProductCost = 0
		m__ItemQuantityIsNull = False
		m_ItemQuantity = 0
		m__OrderItemTypeIsNull = False
		m_OrderItemType = ""
		m__OrderItemWeightIsNull = False
		m_OrderItemWeight = 0
		m__OrderItemQuantityIsNull = False
		m_OrderItemQuantity = 0
		m__ItemUnitPriceIsNull = False
		m_ItemUnitPrice = 0
		m__OrderIDIsNull = False
		m_OrderID = 0
		m__ProductIDIsNull = False
		m_ProductID = 0
		m__SpecieCodeIsNull = False
		m_SpecieCode = 0
		m_ItemTotalPrice = 0
		' When the caller has not set Transaction, the transaction stored in the thread's
		' "_Deklarit_Transaction" slot is used. Once found, it stays on this instance for later
		' calls until that transaction has completed.
		If (Transaction Is Nothing) OrElse (Transaction.Connection Is Nothing) Then
			Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
		End If
	End Sub

End Class
