' Runs a fixed SQL Server query that joins order lines to product, location, area, type, order,
' company and company-type data, and exposes the rows as an IDataReader. Callers may set Filter
' and Order, then call Open with a checkout-date range and read the returned reader. Open first
' disposes any previous reader, connection and data store, so each instance holds at most one open
' result. Order entries map to column expressions through the shared attributeNames table, which
' is indexed by the Attribute enum.
Option Explicit On
Option Strict On

Imports Deklarit.Data

Public Class ProductionReportDataReader
	Implements  IDisposable

	Private filterCondition As String
	Private filterString As String
	Private filterStringCond As String
	Private orderString As String
	Private orderArray As ArrayList


	Public Enum Attribute As System.Int32
		ProductPLUCode
		ProductAccountingCode
		ProductDescription
		ProductTypeID
		ProductType
		OrderItemType
		ItemQuantity
		OrderItemQuantity
		OrderItemWeight
		ProductCurrentQTY
		ProductCurrentWeight
		OrderItemNote
		ProductLocationDescription
		ProductAreaDescription
		ProductAreaSortOrder
		CompanyTypeID
		CompanyTypeDesc
		CompanyTruckRunNo
		CompanyDeliveryPriority
		CompanyID
		CompanyName
		OrderID
		OrderNo
		OrderInstructions
	End Enum


	''' <summary>
	''' Each entry sits at the index of its Attribute value, so the enum and this array must keep
	''' the same order. They also match the first 24 SELECT columns in Open.
	''' </summary>
	Private Shared attributeNames As String() = {"T2.[ProductPLUCode]","T2.[ProductAccountingCode]","T2.[ProductDescription]","T2.[ProductTypeID]","T5.[ProductType]","T1.[OrderItemType]","T1.[ItemQuantity]","T1.[OrderItemQuantity]","T1.[OrderItemWeight]","T2.[ProductCurrentQTY]","T2.[ProductCurrentWeight]","T1.[OrderItemNote]","T3.[ProductLocationDescription]","T4.[ProductAreaDescription]","T4.[ProductAreaSortOrder]","T7.[CompanyTypeID]","T8.[CompanyTypeDesc]","T7.[CompanyTruckRunNo]","T7.[CompanyDeliveryPriority]","T6.[CompanyID]","T7.[CompanyName]","T1.[OrderID]","T6.[OrderNo]","T6.[OrderInstructions]"}

	Private m_Disposed As Boolean
	Private dsDefault As DataStore
	Private connDefault As ReadWriteConnection
	Private cmOrdersDetailsSelect3 As ReadWriteCommand
	Private OrdersDetailsSelect3 As IDataReader


 Public Sub New()
  Init_order_Ordersdetails
  orderString = GetOrderString(Order)

 End Sub
	
	Private Sub init_reader()
		Dispose()
		Initialize()
 ' Rebuilt on every Open, so changes to the Order list made after construction still take effect.
 orderString = GetOrderString(Order)
 dsDefault = New DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
		m_Disposed = False
	End Sub


 Public Function Open(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As IDataReader
  init_reader()

  connDefault = dsDefault.GetReadWriteConnection()

  ' The Filter text is inserted unchanged directly before the date clause. If Filter was never
  ' set, filterString is Nothing and adds nothing. Both date bounds are inclusive, and rows with
  ' ProductPick nonzero are excluded.
  cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T2.[ProductPLUCode], T2.[ProductAccountingCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemQuantity], T1.[OrderItemWeight], T2.[ProductCurrentQTY], T2.[ProductCurrentWeight], T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T4.[ProductAreaSortOrder], T7.[CompanyTypeID], T8.[CompanyTypeDesc], T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], T6.[OrderInstructions], T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " + filterString + "  (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] <> 'RETAIL CHRISTMAS ORDERS')" + orderString + "  ", False)
  If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
   ' The parameters are added in this order, so indices 0 and 1 below refer to the start and end
   ' dates.
   cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", Data.SqlDbType.DateTime))
   cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", Data.SqlDbType.DateTime))
  End If
  cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
  cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
  cmOrdersDetailsSelect3.ErrorMask = CType(1, ErrorMask)
  ' CloseConnection closes the connection when the caller closes the reader, even if Dispose is
  ' never called.
  OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)

  Open = OrdersDetailsSelect3
 End Function


	Public Sub Dispose() Implements IDisposable.Dispose
		' The flag makes repeated Dispose or Close calls do nothing. Initialize clears it again
		' before the next Open.
		If Not m_Disposed Then
			m_Disposed = True
			' The nested Finally blocks still close the connection and dispose the data store if
			' closing the reader throws.
			Try
			 If Not OrdersDetailsSelect3 Is Nothing Then OrdersDetailsSelect3.Close()
			Finally
			 Try
			  If Not connDefault Is Nothing Then connDefault.Close()
			 Finally
			 
			  Cleanup()
			 End Try
			End Try
		End If
	End Sub


	Public Sub Close()
		Dispose()
	End Sub


	Public Property Order() As Arraylist
		Get
			Return orderArray
		End Get
		Set(ByVal Value As Arraylist)
			orderArray = Value
		End Set
	End Property


	''' <summary>
	''' A list of Nothing throws when Count is read. An empty list gives "". For example,
	''' ProductAreaSortOrder ascending then OrderNo descending gives " ORDER BY
	''' T4.[ProductAreaSortOrder],  T6.[OrderNo] DESC".
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		Dim orderString As String = ""
		Dim separator As String = ""

		If ListOrder.Count > 0 Then
			separator = " ORDER BY "
		End If

		Dim attributeItem As OrderAttribute
		For Each attributeItem In ListOrder
			If attributeItem.OrderAttributeAscending = True Then
				orderString = String.Concat(orderString, separator, " ", attributeItem.OrderAttributeString)
			Else
				orderString = String.Concat(orderString, separator, " ", attributeItem.OrderAttributeString, " DESC")
			End If
			' The separator becomes a comma after the first item, so only the first column follows
			' ORDER BY.
			separator = ", "
		Next

		GetOrderString = orderString
	End Function

	''' <summary>
	''' Holds one sort key for the Order list. The SQL column text is resolved once, at
	''' construction.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub

		Public Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub

	End Class


	Public Property Filter() As String
		Get
			Return filterCondition
		End Get
		Set(ByVal Value As String)
			filterCondition = Value
			' The raw condition is kept for the getter, and the converted string is what Open
			' uses.
			filterString = QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property


 Private Sub Init_order_Ordersdetails
  Order = new ArrayList()
 End Sub


	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		Return attributeNames(attribute)
	End Function


	Protected Sub Cleanup()
		If Not dsDefault Is Nothing Then dsDefault.Dispose()
	End Sub

	Private Sub Initialize()
		
	  m_Disposed = False
	End Sub

End Class
