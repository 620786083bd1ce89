' Reads order detail rows for an accounting export from SQL Server. The query joins order details
' to product, species, order, company and group, keeps only one checkout-date range and one group
' ID, and can be narrowed by an extra filter and sorted by an attribute list. Callers set Filter
' and Order, then call Open, which rebuilds the data store, builds the SQL, binds three parameters
' and returns a reader. Dispose or Close releases the reader, then the connection, then the data
' store. Open disposes any earlier run first, so one instance can be opened again.
Imports System.Data
Imports Deklarit.Data

Public Class AccountingExportProductGroupDataReader 
 Implements IDisposable
	Private filterCondition As String
	Private filterString As String
	Private filterStringCond As String
	Private orderString As String
	Private orderArray As ArrayList
	Private m_Disposed As Boolean
	Private dsDefault As DataStore
	Private connDefault As ReadWriteConnection
	Private cmOrdersDetailsSelect3 As ReadWriteCommand
	Private OrdersDetailsSelect3 As IDataReader
	''' <summary>
	''' Indexed by the Attribute enum values 0 to 16, so the two must stay in the same order. The
	''' last four columns the query selects, such as ProductID and ItemUnitPrice, have no entry here
	''' and cannot be used for sorting.
	''' </summary>
	Private Shared attributeNames() as String = new String(16) {"T1.[OrderID]", "T4.[OrderNo]", "T4.[OrderAccountID]", "T4.[OrderedDate]", "T4.[OrderCheckoutDate]", "T4.[CompanyID]", "T5.[CompanyCode]", "T5.[CompanyName]", "T5.[GroupID]", "T6.[GroupName]", "T5.[CompanyTruckRunNo]", "T3.[SpecieDescription]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]", "T2.[ProductWeightBased]"}
	''' <summary>
	''' Sorting Ascending CompanyName then descending OrderID gives " ORDER BY  T5.[CompanyName],
	''' T1.[OrderID] DESC". An empty list returns an empty string, so the query gets no ORDER BY.
	''' </summary>
	Public Shared Function GetOrderString(ListOrder As ArrayList) As String 
		Dim sortString As String = ""
		Dim separator As String = ""
		If ListOrder.Count > 0 Then 
			separator = " ORDER BY "
		End If
		Dim attr As OrderAttribute
		For Each attr In ListOrder 
			If attr.OrderAttributeAscending Then 
				sortString &= separator & " " & attr.OrderAttributeString
			Else 
				sortString &= separator & " " & attr.OrderAttributeString & " DESC"
			End If
			separator = ", "
		Next
		Return sortString
	End Function

	''' <summary>
	''' Each value doubles as the index into attributeNames.
	''' </summary>
	Public Enum Attribute
		OrderID = 0
		OrderNo = 1
		OrderAccountID = 2
		OrderedDate = 3
		OrderCheckoutDate = 4
		CompanyID = 5
		CompanyCode = 6
		CompanyName = 7
		GroupID = 8
		GroupName = 9
		CompanyTruckRunNo = 10
		SpecieDescription = 11
		ProductPLUCode = 12
		ProductDescription = 13
		OrderItemWeight = 14
		OrderItemQuantity = 15
		ProductWeightBased = 16
	End Enum

	''' <summary>
	''' The column text is resolved once, in the constructor, from attributeNames.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(attributeName As Attribute, ascending As Boolean)
			OrderAttributeName = attributeName
			OrderAttributeAscending = ascending
			OrderAttributeString = AccountingExportProductGroupDataReader.attributeNames(OrderAttributeName)
		End Sub

		Public Sub New(attributeName As Attribute)
			OrderAttributeName = attributeName
			OrderAttributeAscending = True
			OrderAttributeString = AccountingExportProductGroupDataReader.attributeNames(OrderAttributeName)
		End Sub
	End Class


	''' <summary>
	''' Disposes only when a store from an earlier Open exists, then clears the disposed flag so the
	''' next Dispose runs again. The order string is recomputed here, so changes made to Order after
	''' construction reach the query.
	''' </summary>
	Private Sub init_reader ()
		If dsDefault IsNot Nothing Then Dispose()
		Initialize()
		orderString = GetOrderString(Order)
		dsDefault = New DataStore(New SqlServerHandler(), RALBETO.Configuration.ConnectionString)
		m_Disposed = false
	End Sub
	Public Function Open (dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		' Any filter text is placed right after WHERE, ahead of the fixed date-range and group
		' conditions, and the order string is appended last.
		cmOrdersDetailsSelect3 = connDefault.GetCommand(
		"SELECT T1.[OrderID], " + _
			"T4.[OrderNo], " + _
			"T4.[OrderAccountID], " + _
			"T4.[OrderedDate], " + _
			"T4.[OrderCheckoutDate], " + _
			"T4.[CompanyID], " + _
			"T5.[CompanyCode], " + _
			"T5.[CompanyName], " + _
			"T5.[GroupID], " + _
			"T6.[GroupName], " + _
			"T5.[CompanyTruckRunNo], " + _
			"T3.[SpecieDescription], " + _
			"T2.[ProductPLUCode], " + _
			"T2.[ProductDescription], " + _
			"T1.[OrderItemWeight], " + _
			"T1.[OrderItemQuantity], " + _
			"T2.[ProductWeightBased], " + _
			"T1.[ProductID], " + _
			"T2.[SpecieCode], " + _
			"T1.[OrderItemWeightBased], " + _
			"T1.[ItemUnitPrice] " + _
		"FROM (((((" + _
			"[OrdersDetails] T1" + _
		" INNER JOIN [Product] T2 " + _
			"ON T2.[ProductID] = T1.[ProductID])" + _
		" LEFT JOIN [Specie] T3 " + _
			"ON T3.[SpecieCode] = T2.[SpecieCode])" + _
		" INNER JOIN [Orders] T4 " + _
			"ON T4.[OrderID] = T1.[OrderID])" + _
		" LEFT JOIN [Company] T5 " + _
			"ON T5.[CompanyID] = T4.[CompanyID])" + _
		" LEFT JOIN [Group] T6 " + _
			"ON T6.[GroupID] = T5.[GroupID]) " + _
		"WHERE " + filterString + "  (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T5.[GroupID] = @lngGroupID)" + orderString + "  ", False)
		' Parameters are added only when the command has none, so they are never doubled. Their
		' positions 0 to 2 must match the indices used by the SetParameter calls below.
		If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then 
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@lngGroupID", System.Data.SqlDbType.Int))
		End If
		cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
		cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
		cmOrdersDetailsSelect3.SetParameter(2, lngGroupID)
		cmOrdersDetailsSelect3.ErrorMask = CType(1, Deklarit.Data.ErrorMask)
		' CloseConnection ties the connection to the reader, so closing the returned reader also
		' closes the connection.
		OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersDetailsSelect3
	End Function
	''' <summary>
	''' The flag is set first, so repeated calls do nothing. The nested Finally blocks make the
	''' connection close and Cleanup run even if closing the reader throws.
	''' </summary>
	Public Sub Dispose () Implements IDisposable.Dispose
		If NOT m_Disposed Then
			m_Disposed = true
			Try
				If OrdersDetailsSelect3 IsNot Nothing Then OrdersDetailsSelect3.Close()
			Finally
				Try
					If connDefault IsNot Nothing Then connDefault.Close()
				Finally
					Cleanup()
				End Try
			End Try
		End If
	End Sub
	Public Sub Close ()
		Dispose()
	End Sub
	Public Property Order As ArrayList
		Get
			return orderArray
		End Get
		Set (Value As ArrayList)
			orderArray = Value
		End Set
	End Property
	Public Property Filter As String
		Get
			Return filterCondition
		End Get
		Set
			filterCondition = Value
			filterString = QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property
	Private Sub Init_order_Ordersdetails ()
		Order = New ArrayList()
	End Sub
	''' <summary>
	''' An enum value outside 0 to 16 throws an index error from the array.
	''' </summary>
	Public Shared Function GetAttributeName (attributeValue As Attribute) As String
		return attributeNames(attributeValue)
	End Function
	''' <summary>
	''' Only the data store is released here; the reader and connection are closed in Dispose.
	''' </summary>
	Protected Sub Cleanup ()
		If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub
	Private Sub Initialize ()
		m_Disposed = false
	End Sub
	''' <summary>
	''' Starts with an empty sort list, so until Order is set the query has no ORDER BY.
	''' </summary>
	Public Sub New ()
		Init_order_Ordersdetails()
		orderString = GetOrderString(Order)
	End Sub
End Class
