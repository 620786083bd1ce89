' Runs one SQL query that lists unpicked order lines for orders checked out between two dates,
' joined to their product, location, area, product type and company details, and returns a live
' data reader over the rows. Callers may set Filter and Order before calling Open. Open resets the
' instance, rebuilds the ORDER BY clause from Order, opens a new connection and executes the
' query. The Attribute enum indexes attributeNames, which maps each value to its qualified column.
' The reader, connection and data store are held in fields until Dispose or Close releases them.
Imports Deklarit.Data

Public Class ProductionLevelReportDataReader
	Implements IDisposable
	''' <summary>
	''' Each value is used as an index into attributeNames, so the two must keep the same order; for
	''' example, OrderItemWeight = 8 selects "T1.[OrderItemWeight]".
	''' </summary>
	Public Enum Attribute
		ProductPLUCode = 0
		ProductAccountingCode = 1
		ProductDescription = 2
		ProductTypeID = 3
		ProductType = 4
		OrderItemType = 5
		ItemQuantity = 6
		OrderItemQuantity = 7
		OrderItemWeight = 8
		OrderItemNote = 9
		ProductLocationDescription = 10
		ProductAreaDescription = 11
		ProductAreaSortOrder = 12
		CompanyTypeID = 13
		CompanyTypeDesc = 14
		CompanyTruckRunNo = 15
		CompanyDeliveryPriority = 16
		CompanyID = 17
		CompanyName = 18
		OrderID = 19
		OrderNo = 20
		OrderInstructions = 21
		ProductCurrentQTY = 22
		ProductCurrentWeight = 23
	End Enum
	''' <summary>
	''' One sort key. The column text is resolved once in the constructor, and GetOrderString reads
	''' only that text and the ascending flag, so changing OrderAttributeName later has no effect on
	''' sorting.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String
		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			Me.OrderAttributeString = attributeNames(CInt(orderAttributeName))
		End Sub
		''' <summary>
		''' Sorts ascending when no direction is given.
		''' </summary>
		Public Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(CInt(orderAttributeName))
		End Sub
	End Class
	Private filterCondition As String
	Private filterString As String
	Private filterStringCond As String
	Private orderString As String
	Private orderArray As ArrayList
	''' <summary>
	''' The T1 to T8 prefixes match the table aliases in the FROM clause built in Open.
	''' </summary>
	Private Shared attributeNames As String() = { _
				"T2.[ProductPLUCode]", _
				"T2.[ProductAccountingCode]", _
				"T2.[ProductDescription]", _
				"T2.[ProductTypeID]", _
				"T5.[ProductType]", _
				"T1.[OrderItemType]", _
				"T1.[ItemQuantity]", _
				"T1.[OrderItemQuantity]", _
				"T1.[OrderItemWeight]", _
				"T1.[OrderItemNote]", _
				"T3.[ProductLocationDescription]", _
				"T4.[ProductAreaDescription]", _
				"T4.[ProductAreaSortOrder]", _
				"T7.[CompanyTypeID]", _
				"T8.[CompanyTypeDesc]", _
				"T7.[CompanyTruckRunNo]", _
				"T7.[CompanyDeliveryPriority]", _
				"T6.[CompanyID]", _
				"T7.[CompanyName]", _
				"T1.[OrderID]", _
				"T6.[OrderNo]", _
				"T6.[OrderInstructions]", _
				"T2.[ProductCurrentQTY]", _
				"T2.[ProductCurrentWeight]"}
	''' <summary>
	''' The order list starts empty, so orderString is "" and no ORDER BY is added until Order is
	''' filled.
	''' </summary>
	Public Sub New()
		Me.Init_order_Ordersdetails()
		Me.orderString = Me.GetOrderString(Me.Order)
	End Sub
	Private Sub init_reader()
		' Dispose sets m_Disposed to True, so Initialize must clear it again; otherwise a later
		' Dispose would skip releasing the new reader and connection.
		Me.Dispose()
		Me.Initialize()
		' The clause is rebuilt here so that changes to Order made after construction are picked
		' up.
		Me.orderString = Me.GetOrderString(Me.Order)
		dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
		m_Disposed = False
	End Sub
	Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As System.Data.IDataReader
		Me.init_reader()
		connDefault = dsDefault.GetReadWriteConnection
		' The filter text is placed directly after WHERE. Only rows with ProductPick = 0 are kept.
		' Because Company is LEFT JOINed, orders with no company have a NULL CompanyName, and the
		' <> test then excludes those rows. Reader columns 24 to 28 are join keys and the checkout
		' date, and they have no Attribute value.
		cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T2.[ProductPLUCode], T2.[ProductAccountingCode], T2.[ProductDescription], T2.[ProductTy" & _
				"peID], T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemQuan" & _
				"tity], T1.[OrderItemWeight], T1.[OrderItemNote], T3.[ProductLocationDescription]," & _
				" T4.[ProductAreaDescription], T4.[ProductAreaSortOrder], T7.[CompanyTypeID], T8.[" & _
				"CompanyTypeDesc], T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[Compa" & _
				"nyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], T6.[OrderInstructions], T2." & _
				"[ProductCurrentQTY], T2.[ProductCurrentWeight], T1.[ProductID], T2.[ProductLocati" & _
				"onID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] FROM ((((((([" & _
				"OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEF" & _
				"T JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) L" & _
				"EFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN " & _
				"[ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] " & _
				"T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6." & _
				"[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeI" & _
				"D]) WHERE " & filterString & "  (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate]" & _
				" <= @dteEndCheckoutDate) AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] <> 'RET" & _
				"AIL CHRISTMAS ORDERS')" & orderString & "  ", False)
		' The date parameters are added only while the command has none, so positions 0 and 1
		' below are always start and end.
		If (cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0) Then
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
		End If
		cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
		cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
		cmOrdersDetailsSelect3.ErrorMask = ErrorMask.ThrowException
		' CloseConnection makes closing the reader also close its connection.
		OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
		Return (OrdersDetailsSelect3)
	End Function
	Public Sub Dispose() Implements IDisposable.Dispose

		' This method may be called twice, once by the user
		' application and once by the .NET Garbage Collector
		' If the class is not already disposed
		If Not (m_Disposed) Then
			' Mark the class as being disposed, in case
			' the dispose method is called somehow
			' in this class or a child class
			m_Disposed = True
			' The nested Finally blocks make sure the connection close and the store cleanup still
			' run if closing the reader throws.
			Try
				If Not OrdersDetailsSelect3 Is Nothing Then OrdersDetailsSelect3.Close()
			Finally
				Try
					If Not connDefault Is Nothing Then connDefault.Close()
				Finally
					If Not dsDefault Is Nothing Then Me.Cleanup()
				End Try
			End Try
		End If
	End Sub
	Public Sub Close()
		Me.Dispose()
	End Sub
	Public Property [Order]() As ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal Value As ArrayList)
			orderArray = Value
		End Set
	End Property
	''' <summary>
	''' Example: [ProductAreaSortOrder ascending, CompanyName descending] gives " ORDER BY
	''' T4.[ProductAreaSortOrder],  T7.[CompanyName] DESC", and an empty list gives "". Every item
	''' must be an OrderAttribute, or the For Each cast fails.
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		Dim orderString As String = ""
		Dim cod As String = ""
		If ListOrder.Count > 0 Then
			cod = " ORDER BY "
		End If
		Dim ColumnOrder As OrderAttribute
		For Each ColumnOrder In ListOrder
			If ColumnOrder.OrderAttributeAscending = True Then
				orderString = orderString & cod & " " & ColumnOrder.OrderAttributeString
			Else
				orderString = orderString & cod & " " & ColumnOrder.OrderAttributeString & " DESC"
			End If
			cod = ", "
		Next
		Return (orderString)
	End Function
	''' <summary>
	''' The getter returns the raw condition. The setter also stores the text from
	''' QueryHelper.AddFilterString that Open inserts, and it takes effect only on the next Open.
	''' </summary>
	Public Property Filter() As String
		Get
			Return filterCondition
		End Get
		Set(ByVal Value As String)
			filterCondition = Value
			filterString = QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property
	''' <summary>
	''' A value cast from outside the enum range throws an index error.
	''' </summary>
	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		Return (attributeNames(CInt(attribute)))
	End Function
	Private Sub Init_order_Ordersdetails()
		Me.Order = New ArrayList
	End Sub
	Protected Sub Cleanup()
		Me.dsDefault.Dispose()
	End Sub
	Private Sub Initialize()
		m_Disposed = False
	End Sub
	''' <summary>
	''' These fields are set by init_reader and Open and are released by Dispose.
	''' </summary>
	Private dsDefault As DataStore
	Private connDefault As ReadWriteConnection
	Private cmOrdersDetailsSelect3 As ReadWriteCommand
	Private OrdersDetailsSelect3 As IDataReader
	Private m_Disposed As Boolean
End Class
