' Reads order line items for the daily calls view from SQL Server into the OrdersDetails table of
' a DailyCallsOrderDetailsViewDataSet. Each item is joined to its product, product type and
' packaging, and a line total is computed for each row. Every Fill or FillPage overload ends in
' executePrivate, which builds the SELECT text, opens a read-only connection (through the current
' transaction when one is set), skips and copies rows, then closes everything. The order ID
' reaches executePrivate through the AV8intOrde field, so it must be assigned after Initialize,
' which resets it to 0. GetRecordCount runs a COUNT query with the same joins and filter, and
' saving changes is not supported.
Option Strict Off
Option Explicit On

Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading


''' <summary>
''' Inherits MarshalByRefObject, so a caller in another application domain works with this instance
''' through a proxy rather than through a copy.
''' </summary>
Public Class DailyCallsOrderDetailsViewDataAdapter
	Inherits MarshalByRefObject
	implements System.Data.IDataAdapter
	implements IDailyCallsOrderDetailsViewDataAdapter

    ''' <summary>
    ''' Backing field of Transaction. When it holds a transaction, executePrivate reads through that
    ''' transaction's connection; GetInternalRecordCount does not consult it.
    ''' </summary>
    Dim daCurrentTransaction As IDbTransaction
	''' <summary>
	''' Target of the current fill. Every Fill and FillPage entry point sets it before
	''' executePrivate adds rows to its OrdersDetails table.
	''' </summary>
	Private DailyCallsOrderDetailsViewSet As DailyCallsOrderDetailsViewDataSet
	''' <summary>
	''' Created with the adapter instance; Cleanup disposes it and creates a new one for the next call.
	''' </summary>
	Private dsDefault As DataStore = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)

	''' <summary>
	''' Created on the first call to GetFillParameters with a single Int parameter named intOrderID.
	''' The overloads that take no order ID read the filter from its Value and throw
	''' ArgumentException while the array is still Nothing.
	''' </summary>
	Private fillDataParameters As SqlParameter()

	''' <summary>
	''' Row under construction in executePrivate; AddRowOrdersdetails adds this same instance to the
	''' table.
	''' </summary>
	Private rowOrdersDetails As DailyCallsOrderDetailsViewDataSet.OrdersDetailsRow
	''' <summary>
	''' Order ID filter for the current fill. 0 means no WHERE clause, so every order's details are
	''' returned. Initialize resets it, so callers must assign it after Initialize.
	''' </summary>
	Private AV8intOrde As Integer
	Private m_RecordCount As Integer
	Private m_OrderID As Integer
	Private m_ProductID As Integer
	Private m_ProductTypeID As Integer
	Private m_ProductPackagingID As Integer
	Private m_ProductEANBarcode As Long
	Private m_ItemUnitPrice As [Decimal]
	Private m_ItemQuantity As [Decimal]
	Private m_OrderItemWeight As [Decimal]
	Private m_OrderItemQuantity As [Decimal]
	''' <summary>
	''' Computed in executePrivate from the unit price and either the weight or the quantity. It has
	''' no null flag, so it is always written to the row as a number.
	''' </summary>
	Private m_ItemTotalPrice As [Decimal]
	''' <summary>
	''' SQL text for the next command, rebuilt from scratch on every count or fill.
	''' </summary>
	Private scmdbuf As String
	Private sWhereString As String
	Private sDynWhereString As String
	Private sDynOrderString As String
	Private sDynRevOrderString As String
	' SQL command to dynamically add ORDER BY clause
	' SQL command to dynamically add reverse ORDER BY clause
	' Null indicators for table columns
	Private m__OrderIDIsNull As Boolean
	Private m__ProductIDIsNull As Boolean
	Private m__ProductPLUCodeIsNull As Boolean
	Private m__ProductEANBarcodeIsNull As Boolean
	Private m__ProductDescriptionIsNull As Boolean
	Private m__CyhperTypeIsNull As Boolean
	Private m__ProductTypeIsNull As Boolean
	Private m__ProductPackagingIsNull As Boolean
	Private m__OrderItemTypeIsNull As Boolean
	Private m__ItemUnitPriceIsNull As Boolean
	Private m__ItemQuantityIsNull As Boolean
	Private m__OrderItemWeightIsNull As Boolean
	Private m__ProductTypeIDIsNull As Boolean
	Private m__ProductPackagingIDIsNull As Boolean
	Private m__OrderItemWeightBasedIsNull As Boolean
	''' <summary>
	''' Chooses which amount multiplies the unit price when the line total is computed.
	''' </summary>
	Private m_OrderItemWeightBased As Boolean
	Private m__OrderItemQuantityIsNull As Boolean
	Private m_ProductPLUCode As String
	Private m_ProductDescription As String
	Private m_CyhperType As String
	Private m_ProductType As String
	Private m_ProductPackaging As String
	Private m_OrderItemType As String
	Private resourceManager As System.Resources.ResourceManager
	Private connOrdersDetailsSelect1 As ReadOnlyConnection
	Private cmOrdersDetailsSelect1 As ReadOnlyCommand
	Private OrdersDetailsSelect1 As IDataReader
	Private connOrdersDetailsSelect2 As ReadOnlyConnection
	Private cmOrdersDetailsSelect2 As ReadOnlyCommand
	Private OrdersDetailsSelect2 As IDataReader
	
Public Property Transaction() As IDbTransaction
            Get
                Transaction = daCurrentTransaction
            End Get
            Set
                daCurrentTransaction = value
            End Set
        End Property
	
        ''' <summary>
        ''' Get or set the action taken for missing mappings.
        ''' </summary>
Public Property MissingMappingAction As MissingMappingAction Implements IDataAdapter.MissingMappingAction
            Get
                ' Any assigned value is ignored; the getter always reports Passthrough.
                Return System.Data.MissingMappingAction.Passthrough
            End Get
            Set 
            End Set
        End Property

        ''' <summary>
        ''' Get or set the action taken for a missing schema.
        ''' </summary>
Public Property MissingSchemaAction As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
            Get
                ' As with MissingMappingAction, assignments are discarded and Ignore is always
                ' reported.
                Return System.Data.MissingSchemaAction.Ignore
            End Get
            Set 
            End Set
        End Property

        ''' <summary>
        ''' Get the table mappings.
        ''' </summary>
Public ReadOnly Property TableMappings As ITableMappingCollection Implements IDataAdapter.TableMappings
            Get
                ' Returns a new empty collection on each call, so mappings added by a caller are
                ' not kept and are not used by Fill.
                Return New DataTableMappingCollection()
            End Get
        End Property

        ''' <summary>
        ''' Adds or refreshes rows in the DataSet to match those in the data source using the DataSet name and creates a System.Data.DataTable named "Table"
        ''' </summary>
Public Overridable Function FillSchema(dataSet as DataSet, schemaType as SchemaType) as DataTable() Implements IDataAdapter.FillSchema
            ' Does not query the database. The array is a snapshot of the tables already in the
            ' DataSet, whatever schemaType is.
            Dim copyTable(dataSet.Tables.Count - 1) As DataTable
            dataSet.Tables.CopyTo(copyTable, 0)
            Return copyTable
        End Function

        ''' <summary>
        ''' Update - Update the data store.
        ''' </summary>
Public Overridable Function Update(dataSet as DataSet) as Integer Implements IDataAdapter.Update
            ' The adapter is read-only, so any attempt to save changes throws.
            throw new InvalidOperationException()
        End Function

Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
          ' The parameter array is built once and then reused, so a Value set by a caller persists
          ' for later parameterless Fill and FillPage calls.
          If (fillDataParameters Is Nothing) Then        
            Dim intOrderID As SqlParameter  = new SqlParameter("intOrderID", SqlDbType.Int )
            fillDataParameters = new SqlParameter() {intOrderID}
          End If
          Return fillDataParameters
        End Function

        ''' <summary>
        ''' DailyCallsOrderDetailsView - Fetch rows from the data store table.
        ''' </summary>
Public Overridable Overloads Function Fill(dataSet As DailyCallsOrderDetailsViewDataSet, intOrderID as Integer) As Integer Implements IDailyCallsOrderDetailsViewDataAdapter.Fill
            ' Order matters here. The target set and Initialize come first, and AV8intOrde is
            ' assigned after Initialize, which would otherwise reset it to 0.
            DailyCallsOrderDetailsViewSet = dataSet
            Initialize()
            AV8intOrde = intOrderID
            Try
            	' startRow 0 and maxRows -1 mean no TOP clause and no skipping. Because rowCount
            	' never equals -1, every matching row is copied.
            	executePrivate(0, -1)
            Finally
                ' Runs even if executePrivate throws, replacing the data store so the next call
                ' starts fresh.
                Cleanup()
            End Try

			' Always returns 0 rather than a row count; callers read the rows from the dataset's
			' OrdersDetails table.
			Return 0
		End Function

        ''' <summary>
        ''' DailyCallsOrderDetailsView - Fetch rows from the data store table.
        ''' </summary>
        ''' <Param Name="dataSet">Data Set</Param>
        ''' <Param Name="intOrderID"></Param>
        ''' <Param Name="startRow">Start Row</Param>
        ''' <Param Name="maxRows">Max Rows</Param>
Public Overridable Overloads Function FillPage(ByVal dataSet as DailyCallsOrderDetailsViewDataSet, _
            intOrderID as Integer, _
            ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDailyCallsOrderDetailsViewDataAdapter.FillPage
            DailyCallsOrderDetailsViewSet = dataSet
            Initialize()
            AV8intOrde = intOrderID
            Try
              ' Example: startRow 20 and maxRows 10 select TOP 30, discard the first 20 rows and
              ' add the next 10.
              executePrivate(startRow, maxRows)
            Finally
                Cleanup()
            End Try

			Return 0
		End Function

        ''' <summary>
        ''' DailyCallsOrderDetailsViewRecordCount - Get the number of rows in the data store table.
        ''' </summary>
Public Overridable Overloads Function GetRecordCount(intOrderID As Integer) As Integer Implements IDailyCallsOrderDetailsViewDataAdapter.GetRecordCount
            Return GetInternalRecordCount(intOrderID)
		End Function

        ''' <summary>
        ''' DailyCallsOrderDetailsViewRecordCount - Get the number of rows in the data store table.
        ''' </summary>
        Private Function GetInternalRecordCount(intOrderID As Integer) As Integer
            ' Uses the same inner joins as the row query, so the count matches what a full Fill
            ' returns for the same order ID. Details whose product, type or packaging has no match
            ' are not counted.
            scmdbuf = "SELECT COUNT(*) FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID])"
            sWhereString = ""
            ' Zero means no filter. For intOrderID 42 the clause becomes T1.[OrderID] = 42 and the
            ' query ends in WHERE T1.[OrderID] = 42. InvariantCulture keeps the number's text
            ' independent of the current culture.
            If intOrderID <> 0 Then
                ' True only when sWhereString already holds text. It was just cleared, so the
                ' plain form is taken here, and the and-joined form applies only if other
                ' conditions come before it.
                If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, CultureInfo.CurrentCulture) <> 0 Then
                    sWhereString &= " and (T1.[OrderID] = " & intOrderID.ToString(CultureInfo.InvariantCulture) & ")"
                Else
                    sWhereString &= "T1.[OrderID] = " & intOrderID.ToString(CultureInfo.InvariantCulture)
                End If
            End If

            ' WHERE is appended only when some condition was built.
            If (String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, CultureInfo.CurrentCulture) <> 0) Then
                scmdbuf &= " WHERE " & sWhereString
            End If

            scmdbuf &= ""
            ' Cleared first so that the Finally block closes only what was actually opened.
            connOrdersDetailsSelect1 = Nothing
            OrdersDetailsSelect1 = Nothing
            Try
            ' Always a fresh read-only connection, independent of any transaction set on this
            ' adapter.
            connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
            cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand(scmdbuf, False) : cmOrdersDetailsSelect1.ErrorMask = ErrorMask._INLIST
            OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()
            ' A NULL in the first column yields a count of 0.
            If OrdersDetailsSelect1.IsDBNull(0) Then
                m_RecordCount = 0
            Else
                m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
            End If

            Finally
            If OrdersDetailsSelect1 IsNot Nothing Then OrdersDetailsSelect1.Close()
            If connOrdersDetailsSelect1 IsNot Nothing Then dsDefault.CloseConnection(connOrdersDetailsSelect1)
            ' Replaces the data store, so a count call leaves the adapter ready for a following
            ' Fill.
            Cleanup()
            End Try
            Return m_RecordCount
            
        End Function

        ''' <summary>
        ''' DailyCallsOrderDetailsView - Fetch rows from the data store table.
        ''' </summary>
        ''' <Param Name="dataSet">Data Set</Param>
Public Overridable Overloads Function Fill(dataSet as System.Data.DataSet) as Integer Implements System.Data.IDataAdapter.Fill, IDailyCallsOrderDetailsViewDataAdapter.Fill 
									
			' A typed set is filled directly. Any other DataSet gets a freshly filled typed set
			' merged into it, so its tables gain the OrdersDetails rows.
			DailyCallsOrderDetailsViewSet = TryCast(dataSet, DailyCallsOrderDetailsViewDataSet)
			if (DailyCallsOrderDetailsViewSet IsNot Nothing)	Then
				' Resolves to the typed parameterless overload, which takes the order ID from the
				' fill parameters.
				Return Fill(DailyCallsOrderDetailsViewSet)
			Else
				DailyCallsOrderDetailsViewSet = New DailyCallsOrderDetailsViewDataSet()
				Fill(DailyCallsOrderDetailsViewSet)
				dataSet.Merge (DailyCallsOrderDetailsViewSet)
				Return 0
			End If
		End Function

        ''' <summary>
        ''' DailyCallsOrderDetailsView - Fetch rows from the data store table.
        ''' </summary>
Public Overridable Overloads Function FillPage(ByVal dataSet as System.Data.DataSet, _
            ByVal startRow As Integer, ByVal maxRows As Integer) as Integer Implements IDailyCallsOrderDetailsViewDataAdapter.FillPage
			
			' Same routing as Fill(DataSet), with the page bounds passed through unchanged.
			DailyCallsOrderDetailsViewSet = TryCast(dataSet, DailyCallsOrderDetailsViewDataSet)
			if (DailyCallsOrderDetailsViewSet IsNot Nothing)	Then
				Return FillPage(DailyCallsOrderDetailsViewSet, startRow, maxRows)
			Else
				DailyCallsOrderDetailsViewSet = New DailyCallsOrderDetailsViewDataSet()
				FillPage(DailyCallsOrderDetailsViewSet, startRow, maxRows)
				dataSet.Merge (DailyCallsOrderDetailsViewSet)
				Return 0
			End If
		End Function

        ''' <summary>
        ''' DailyCallsOrderDetailsView - Fetch rows from the data store table.
        ''' </summary>
        ''' <Param Name="dataSet">Data Set</Param>
Public Overridable Overloads Function Fill(ByVal dataSet as DailyCallsOrderDetailsViewDataSet) as Integer Implements IDailyCallsOrderDetailsViewDataAdapter.Fill

			' The order ID comes from the first fill parameter, which must be obtained through
			' GetFillParameters and given a value before this call. Its value is parsed from its
			' string form, so 7 and "7" both select order 7.
			if (fillDataParameters IsNot Nothing) Then	
			            Fill(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString()))
            Else
      	        throw new ArgumentException()
			 End If

			Return 0
		End Function

        ''' <summary>
        ''' DailyCallsOrderDetailsView - Fetch rows from the data store table.
        ''' </summary>
        ''' <Param Name="dataSet">Data Set</Param>
        ''' <Param Name="startRow">Start Row</Param>
        ''' <Param Name="maxRows">Max Rows</Param>
Public Overridable Overloads Function FillPage(ByVal dataSet as DailyCallsOrderDetailsViewDataSet, _
            ByVal startRow As Integer, ByVal maxRows As Integer) as Integer Implements IDailyCallsOrderDetailsViewDataAdapter.FillPage

			' Same parameter rule as the parameterless Fill; startRow and maxRows are passed on
			' unchanged.
			if (fillDataParameters IsNot Nothing) Then	
			            FillPage(dataSet, Int32.Parse(fillDataParameters(0).Value.ToString()), startRow, maxRows)
            Else
      	        throw new ArgumentException()
			 End If

			Return 0
		End Function

        ''' <summary>
        ''' DailyCallsOrderDetailsView - Fetch rows from the data store table.
        ''' </summary>
        ''' <Param Name="startRow">Start Row</Param>
        ''' <Param Name="maxRows">Max Rows</Param>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' Both where strings are fields shared with GetInternalRecordCount, so they are reset on
        ' each call.
        sDynWhereString = ""
        sWhereString = ""
        ' Same filter rule as GetInternalRecordCount. A nonzero order ID becomes T1.[OrderID] = n,
        ' and zero leaves the query unfiltered.
        If AV8intOrde <> 0 Then
            If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, CultureInfo.CurrentCulture) <> 0 Then
                sWhereString &= " and (T1.[OrderID] = " & AV8intOrde.ToString(CultureInfo.InvariantCulture) & ")"
            Else
                sWhereString &= "T1.[OrderID] = " & AV8intOrde.ToString(CultureInfo.InvariantCulture)
            End If
        End If
        If (String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, CultureInfo.CurrentCulture) <> 0) Then
            sDynWhereString &= " WHERE " & sWhereString
        End If
        ' The ordering strings stay empty, so no ORDER BY is appended. Row order, and which rows a
        ' page covers, is left to the server.
        sDynOrderString = ""
        sDynRevOrderString = ""
        sDynOrderString &= ""
        sDynRevOrderString &= ""
        ' A negative maxRows selects every matching row. Otherwise TOP limits the fetch to the
        ' rows up to the end of the requested page.
        If (maxRows >= 0) Then
            ' get only the specified number of records and skip the specified number of rows
            If (startRow = 0) Then
			scmdbuf = "SELECT TOP " & maxRows.ToString() & " " & " T1.[OrderID], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductEANBarcode], T2.[ProductDescription], T2.[CyhperType], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemWeightBased], T1.[OrderItemQuantity] FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID])" & sDynWhereString & sDynOrderString
            Else
			' TOP also covers the rows to be skipped. Example: startRow 20 and maxRows 10 give TOP
			' 30.
			scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & " " & " T1.[OrderID], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductEANBarcode], T2.[ProductDescription], T2.[CyhperType], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemWeightBased], T1.[OrderItemQuantity] FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID])" & sDynWhereString & sDynOrderString
            End If
        Else
			' The column order here fixes the ordinals 0 to 15 read below. Adding or moving a
			' column means renumbering those reads.
			scmdbuf = "SELECT T1.[OrderID], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductEANBarcode], T2.[ProductDescription], T2.[CyhperType], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemWeightBased], T1.[OrderItemQuantity] FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID])" & sDynWhereString & sDynOrderString

        End If

		' With a transaction set, the read runs inside that transaction on its connection, so it
		' sees the transaction's uncommitted changes. Otherwise a separate read-only connection is
		' opened.
		If Not daCurrentTransaction is Nothing Then
		    connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection(), daCurrentTransaction)
		Else
		    connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
		End If

  	    cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, false) : cmOrdersDetailsSelect2.ErrorMask = ErrorMask._INLIST
	    OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()

        ' Discards startRow rows from the reader before copying. Each Read updates HasMoreRows, so
        ' a short result ends the skip early.
        Do While cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
            startRow -= 1
        Loop
        Dim rowCount As Integer = 0
        ' rowCount stops the loop at maxRows. With maxRows -1 it never matches, so only the end of
        ' the data stops the loop; maxRows 0 copies nothing.
        Do While cmOrdersDetailsSelect2.HasMoreRows AndAlso rowCount <> maxRows
			
			' Each read pairs a column ordinal from the SELECT list with a null flag. Those flags
			' later decide between DBNull and the value.
			m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
			m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__ProductIDIsNull)
			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__ProductPLUCodeIsNull)
			m_ProductEANBarcode = dsDefault.Db.GetInt64(OrdersDetailsSelect2, 3, m__ProductEANBarcodeIsNull)
			m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__ProductDescriptionIsNull)
			m_CyhperType = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CyhperTypeIsNull)
			m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__ProductTypeIsNull)
			m_ProductPackaging = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__ProductPackagingIsNull)
			m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__OrderItemTypeIsNull)
			m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 9, m__ItemUnitPriceIsNull)
			m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 10, m__ItemQuantityIsNull)
			m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 11, m__OrderItemWeightIsNull)
			m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 12, m__ProductTypeIDIsNull)
			m_ProductPackagingID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 13, m__ProductPackagingIDIsNull)
			m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 14, m__OrderItemWeightBasedIsNull)
			m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 15, m__OrderItemQuantityIsNull)

	                                        
			m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__ProductPLUCodeIsNull)
            m_ProductEANBarcode = dsDefault.Db.GetInt64(OrdersDetailsSelect2, 3, m__ProductEANBarcodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__ProductDescriptionIsNull)
            m_CyhperType = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CyhperTypeIsNull)

            m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 12, m__ProductTypeIDIsNull)
            m_ProductPackagingID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 13, m__ProductPackagingIDIsNull)
            m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__ProductTypeIsNull)
            m_ProductPackaging = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__ProductPackagingIsNull)

            ' Weight-based items are priced by weight and the others by OrderItemQuantity, not
            ' ItemQuantity. Example: quantity 3 at unit price 2.50 gives 7.50, and weight 1.2 at
            ' 10.00 gives 12.00.
            If (m_OrderItemWeightBased = false) then
               	m_ItemTotalPrice = m_OrderItemQuantity * m_ItemUnitPrice
            Else
               	m_ItemTotalPrice = m_OrderItemWeight * m_ItemUnitPrice
            End If

            ' Only OrderID through OrderItemWeight, plus ItemTotalPrice, are written.
            ' ProductTypeID, ProductPackagingID, OrderItemWeightBased and OrderItemQuantity are
            ' read but not stored in the row.
            rowOrdersDetails = DailyCallsOrderDetailsViewSet.OrdersDetails.NewOrdersDetailsRow()
            ' IIf evaluates both branches. It stores DBNull when the column was NULL and the read
            ' value otherwise.
            rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)	
            rowOrdersDetails("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)	
            rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)	
            rowOrdersDetails("ProductEANBarcode") = IIf(m__ProductEANBarcodeIsNull, Convert.DBNull, m_ProductEANBarcode)	
            rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)	
            rowOrdersDetails("CyhperType") = IIf(m__CyhperTypeIsNull, Convert.DBNull, m_CyhperType)	
            rowOrdersDetails("ProductType") = IIf(m__ProductTypeIsNull, Convert.DBNull, m_ProductType)	
            rowOrdersDetails("ProductPackaging") = IIf(m__ProductPackagingIsNull, Convert.DBNull, m_ProductPackaging)	
            rowOrdersDetails("OrderItemType") = IIf(m__OrderItemTypeIsNull, Convert.DBNull, m_OrderItemType)	
            rowOrdersDetails("ItemUnitPrice") = IIf(m__ItemUnitPriceIsNull, Convert.DBNull, m_ItemUnitPrice)	
            rowOrdersDetails("ItemQuantity") = IIf(m__ItemQuantityIsNull, Convert.DBNull, m_ItemQuantity)	
            ' Written through the typed property without a null check; it always holds the value
            ' computed above.
            rowOrdersDetails.ItemTotalPrice = m_ItemTotalPrice
            rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)	
            AddRowOrdersdetails() 
            rowCount += 1
            ' Advancing after the row is added keeps HasMoreRows in step with the reader for the
            ' loop test.
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        Loop
        ' Reached only on normal completion. If an exception escapes the loop, the Cleanup in the
        ' calling Fill or FillPage still replaces the data store.
        OrdersDetailsSelect2.Close()
        dsDefault.CloseConnection(connOrdersDetailsSelect2)
        ' Replaces the data store here as well; the caller's Finally replaces it once more.
        Cleanup()
    End Sub

        ''' <summary>
        ''' Release the data store.
        ''' </summary>
        Protected Sub Cleanup()
            ' Releases the current data store and creates a new one for the next call.
            dsDefault.Dispose()
            ' A new store for each operation, so no connection state carries over between calls.
            dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        End Sub

        ''' <summary>
        ''' Add OrdersDetailsRow to the table.
        ''' </summary>
        Private Sub AddRowOrdersdetails()
        ' AcceptChanges marks the row Unchanged, so the dataset does not report fetched rows as
        ' pending inserts.
        DailyCallsOrderDetailsViewSet.OrdersDetails.AddOrdersDetailsRow (rowOrdersDetails)
        rowOrdersDetails.AcceptChanges ()
        End Sub

        ''' <summary>
        ''' Initialize class variables.
        ''' </summary>
		Private Sub Initialize()		
			resourceManager = Deklarit.Utils.ResourceManager.Instance
			' Every field is reset on each fill so that values from a previous row or call never
			' leak into this one.
			AV8intOrde = 0
			scmdbuf = "" ' Set to empty string
			sWhereString = "" ' Set to empty string
			m_RecordCount = 0
			sDynWhereString = "" ' Set to empty string
			sDynOrderString = "" ' Set to empty string
			sDynRevOrderString = "" ' Set to empty string
			m__OrderIDIsNull = False ' Set to False
			m_OrderID = 0
			m__ProductIDIsNull = False ' Set to False
			m_ProductID = 0
			m__ProductPLUCodeIsNull = False ' Set to False
			m_ProductPLUCode = "" ' Set to empty string
			m__ProductEANBarcodeIsNull = False ' Set to False
			m_ProductEANBarcode = 0
			m__ProductDescriptionIsNull = False ' Set to False
			m_ProductDescription = "" ' Set to empty string
			m__CyhperTypeIsNull = False ' Set to False
			m_CyhperType = "" ' Set to empty string
			m__ProductTypeIsNull = False ' Set to False
			m_ProductType = "" ' Set to empty string
			m__ProductPackagingIsNull = False ' Set to False
			m_ProductPackaging = "" ' Set to empty string
			m__OrderItemTypeIsNull = False ' Set to False
			m_OrderItemType = "" ' Set to empty string
			m__ItemUnitPriceIsNull = False ' Set to False
			m_ItemUnitPrice = 0
			m__ItemQuantityIsNull = False ' Set to False
			m_ItemQuantity = 0
			m__OrderItemWeightIsNull = False ' Set to False
			m_OrderItemWeight = 0
			m__ProductTypeIDIsNull = False ' Set to False
			m_ProductTypeID = 0
			m__ProductPackagingIDIsNull = False ' Set to False
			m_ProductPackagingID = 0
			m__OrderItemWeightBasedIsNull = False ' Set to False
			m_OrderItemWeightBased = False
			m__OrderItemQuantityIsNull = False ' Set to False
			m_OrderItemQuantity = 0
			m_ItemTotalPrice = 0

			' A transaction set earlier, whether by the caller or by a previous fill, is kept
			' while it is still open. Otherwise the thread slot is consulted.
			If (Transaction is Nothing OrElse Transaction.Connection Is Nothing) Then
				' The slot is read by name. If it holds nothing, Transaction becomes Nothing and
				' the fill uses its own connection.
				Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
			End If
		End Sub
	End class
