' Runs a parameterized SQL Server query that joins order detail lines with products, product
' types, packaging, orders and companies, and returns an open data reader to the caller. Before
' calling Open, callers can set Filter and fill Order with OrderAttribute items. Open rebuilds the
' ORDER BY text from Order, creates a fresh DataStore, binds the two dates and executes the query.
' Dispose, which Close also calls, closes the reader, then the connection, then the DataStore. The
' m_Disposed flag makes repeated calls do nothing.
Option Strict Off
Option Explicit On
Imports Deklarit.Data

Public Class OrderListRptViewDataReader
	Implements IDisposable
	
	''' <summary>
	''' Each value is used as an index into attributeNames, so the two must stay in the same order;
	''' for example, CompanyName (3) maps to "T6.[CompanyName]".
	''' </summary>
	Public Enum Attribute
		OrderID
		EmployeeID
		CompanyID
		CompanyName
		OrderNo
		OrderedDate
		OrderInstructions
		OrderNote
		OrderHalfPackaged
		OrderPackaged
		OrderPickup
		OrderCheckoutDate
		OrderInactive
		ProductID
		ProductPLUCode
		ProductDescription
		ProductType
		ProductPackaging
		OrderItemType
		ItemUnitPrice
		ItemQuantity
		OrderItemWeight
		OrderDetailsID
	End Enum
	
	''' <summary>
	''' A sort key: a column plus its direction, with the qualified column text resolved once in the
	''' constructor.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String
		
		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			Me.OrderAttributeString = attributeNames(CInt(OrderAttributeName))
		End Sub
		
		Public Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(CInt(OrderAttributeName))
		End Sub
		
	End Class
	
	''' <summary>
	''' filterCondition keeps the text exactly as set; filterString holds the QueryHelper result
	''' that Open places directly after WHERE.
	''' </summary>
	Dim filterCondition As String
	Dim filterString As String
	Dim filterStringCond As String
	Dim orderString As String
	Dim orderArray As System.Collections.ArrayList
	''' <summary>
	''' The T1–T6 prefixes must match the table aliases in Open's FROM clause.
	''' </summary>
	Private Shared attributeNames() As String = New String() {"T1.[OrderID]", "T5.[EmployeeID]", "T5.[CompanyID]", "T6.[CompanyName]", "T5.[OrderNo]", "T5.[OrderedDate]", "T5.[OrderInstructions]", "T5.[OrderNote]", "T5.[OrderHalfPackaged]", "T5.[OrderPackaged]", "T5.[OrderPickup]", "T5.[OrderCheckoutDate]", "T5.[OrderInactive]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T3.[ProductType]", "T4.[ProductPackaging]", "T1.[OrderItemType]", "T1.[ItemUnitPrice]", "T1.[ItemQuantity]", "T1.[OrderItemWeight]", "T1.[OrderDetailsID]"}
	''' <summary>
	''' Starting with an empty Order makes orderString "" and keeps GetOrderString from reading
	''' Count on Nothing.
	''' </summary>
	Sub New()
		Init_order_Ordersdetails()
		orderString = GetOrderString(Order)
	End Sub
	Private Sub init_reader()
		' If the previous run was not yet disposed, this closes its reader and connection. After a
		' Dispose, m_Disposed is True and the call does nothing.
		If dsDefault IsNot Nothing Then Dispose()
		Initialize()
		' Recomputed on every Open so that changes to Order made after construction take effect.
		orderString = GetOrderString(Order)
		dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
		m_Disposed = False
	End Sub
	Public Function Open(ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As System.Data.IDataReader
		
		init_reader()
		
		connDefault = dsDefault.GetReadWriteConnection
		
		' When Filter was never set, filterString is Nothing, and VB concatenation treats it as
		' "", leaving only the inclusive date range and the inactive check.
		cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T5.[EmployeeID], T5.[CompanyID], T6.[CompanyName], T5.[OrderNo], T5.[OrderedDate], T5.[OrderInstructions], T5.[OrderNote], T5.[OrderHalfPackaged], T5.[OrderPackaged], T5.[OrderPickup], T5.[OrderCheckoutDate], T5.[OrderInactive], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderDetailsID], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemWeightBased], T1.[OrderItemQuantity] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " + filterString + "  (T5.[OrderedDate] >= @dtStartOrderDate and T5.[OrderedDate] <= @dtEndOrderDate) AND (T5.[OrderInactive] = 0)" + orderString + "  ", False)
		' Adding the parameters only to an empty collection keeps them from doubling. The start
		' date must be added first because the lines below set values by position 0 and 1.
		If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dtStartOrderDate", System.Data.SqlDbType.DateTime))
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dtEndOrderDate", System.Data.SqlDbType.DateTime))
		End If
		cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dtStartOrderDate)
		cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dtEndOrderDate)
		cmOrdersDetailsSelect3.ErrorMask = Deklarit.Data.ErrorMask.NoMatchAllowed
		' CloseConnection ties the connection to the reader, so a caller that closes the returned
		' reader also closes the connection. The reader is kept in a field so Dispose can close
		' it.
		OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
		Open = OrdersDetailsSelect3
	End Function
	
	''' <summary>
	''' The nested Finally blocks make sure the connection close and Cleanup still run even if
	''' closing the reader throws.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		If m_Disposed = False Then
			m_Disposed = True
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
	
	Public Sub Close()
		Dispose()
	End Sub
	
	
	Public Property Order() As System.Collections.ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal Value As System.Collections.ArrayList)
			orderArray = Value
		End Set
	End Property
	
	''' <summary>
	''' For [CompanyName ascending, OrderedDate descending], this yields " ORDER BY
	''' T6.[CompanyName],  T5.[OrderedDate] DESC". An empty list yields "", and every item must be
	''' an OrderAttribute.
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As System.Collections.ArrayList) As String
		Dim orderClause As String
		Dim strComma As String
		Dim MyOrderAttribute As OrderAttribute
		orderClause = ""
		strComma = ""
		If ListOrder.Count > 0 Then
			strComma = " ORDER BY "
		End If
		For	Each MyOrderAttribute In ListOrder
			If MyOrderAttribute.OrderAttributeAscending = True Then
				orderClause = orderClause & strComma & " " & MyOrderAttribute.OrderAttributeString
			Else
				orderClause = orderClause & strComma & " " & MyOrderAttribute.OrderAttributeString & " DESC"
			End If
			strComma = ", "
		Next 
		Return orderClause
	End Function
	
	Public Property Filter() As String
		
		Get
			Filter = filterCondition
		End Get
		Set(ByVal Value As String)
			filterCondition = Value
			' The filter is translated as soon as it is set, so Open only reads the already
			' prepared text.
			filterString = QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property
	
	Private Sub Init_order_Ordersdetails()
		Order = New System.Collections.ArrayList
	End Sub
	
	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		Return attributeNames(CInt(attribute))
	End Function
	
	''' <summary>
	''' Only the DataStore is disposed here; dsDefault keeps its reference.
	''' </summary>
	Protected Sub Cleanup()
		If dsDefault IsNot Nothing Then DsDefault.Dispose()
	End Sub
	
	Private Sub Initialize()
		m_Disposed = False
	End Sub
	
	Private dsDefault As Deklarit.Data.DataStore
	Private connDefault As Deklarit.Data.ReadWriteConnection
	Private cmOrdersDetailsSelect3 As Deklarit.Data.ReadWriteCommand
	Private OrdersDetailsSelect3 As System.Data.IDataReader
	Private m_Disposed As Boolean
	
End Class
