' Reads the line items of one order, joined to the order header, company, suburb, state, company
' type, group, employee, product, product type and packaging rows, and returns them as a live
' IDataReader. Callers may set Filter and Order (an ArrayList of OrderAttribute) before calling
' Open. Open rebuilds the ORDER BY text from Order and splices the filter text and ORDER BY into
' the SELECT. Dispose or Close closes the reader, then the connection, then disposes the data
' store. Because Open first disposes any earlier store, one instance backs one open reader at a
' time.
Imports System.Data.SqlClient

Public Class OrderReportDataReader
	Implements IDisposable
	
	'---------------------------------------------------------------------------
	' Member variables
	'---------------------------------------------------------------------------

	Private filterCondition As String
	Private filterString As String
	Private filterStringCond As String
	Private orderString As String
	Private orderArray As ArrayList
	Private m_Disposed As Boolean
	Private dsDefault As Deklarit.Data.DataStore
	Private connDefault As Deklarit.Data.ReadWriteConnection
	Private cmOrdersDetailsSelect3 As Deklarit.Data.ReadWriteCommand
	Private OrdersDetailsSelect3 As IDataReader
	
	''' <summary>
	''' Indexed by Attribute value, so position i must hold the column for the enum member with
	''' value i. For example, Attribute.CompanyName = 10 maps to "T4.[CompanyName]". A new sortable
	''' column must go into both at the same position.
	''' </summary>
	Private Shared attributeNames() As String = new String() {"T1.[OrderID]", "T2.[OrderAccountID]", "T3.[CreditReasonDescription]", "T2.[CreditInvoiceNum]", "T2.[CreditNote]", "T2.[EmployeeID]", "T9.[EmployeeFirstName]", "T9.[EmployeeLastName]", "T2.[CompanyID]", "T4.[CompanyCode]", "T4.[CompanyName]", "T4.[CompanyAddress]", "T4.[CompanyStatus]", "T4.[CompanyTruckRunNo]", "T4.[CompanyDeliveryPriority]", "T4.[CompanyCreditDays]", "T4.[CompanyRebate]", "T4.[CompanyDiscount]", "T4.[CompanyCustomText1]", "T4.[CompanyCustomText2]", "T4.[CompanyCustomText3]", "T4.[CompanyCustomText4]", "T4.[CompanyCustomText5]", "T5.[SuburbName]", "T5.[SuburbPostcode]", "T6.[StateName]", "T4.[CompanyPostalAddress]", "T4.[CompanyTel]", "T4.[CompanyFax]", "T4.[CompanyEmailAddress]", "T2.[OrderNo]", "T4.[GroupID]", "T8.[GroupName]", "T2.[OrderedDate]", "T2.[OrderCheckoutDate]", "T2.[OrderInstructions]", "T2.[OrderNote]", "T2.[OrderDiscount]", "T2.[OrderHalfPackaged]", "T2.[OrderPackaged]", "T2.[OrderDelivery]", "T2.[OrderReady]", "T2.[OrderExported]", "T2.[OrderInactive]", "T1.[ProductID]", "T10.[ProductPLUCode]", "T10.[ProductDescription]", "T10.[ProductWeight]", "T10.[CyhperType]", "T7.[CompanyTypeDesc]", "T11.[ProductType]", "T12.[ProductPackaging]", "T10.[ProductTax]", "T10.[ProductCustomText1]", "T10.[ProductCustomText2]", "T10.[ProductCustomerCode]", "T1.[OrderItemWeightBased]", "T1.[OrderItemType]", "T1.[ItemUnitPrice]", "T1.[ItemQuantity]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]", "T1.[ProductPick]", "T1.[PriceChangeReason]", "T1.[OrderItemNote]", "T1.[InPickingList]", "T2.[OrderCartonCount]", "T2.[OrderHookCount]", "T1.[OrderDetailsID]"}
	
	' The orderAttribute will be concatenated to the orderString variable
	' that is used to specifiy the order in which records of the recordset
	' are returned
	Public Class OrderAttribute
		' Constructor
		Public Sub New (attributeName As Attribute, attributeAscending As Boolean)
			' The column text is resolved once, here. A value outside 0 to 68 throws
			' IndexOutOfRangeException at construction rather than when the query runs.
			Me.OrderAttributeName = attributeName
			Me.OrderAttributeAscending = attributeAscending
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub
		
		''' <summary>
		''' Same as the two-argument form with ascending order.
		''' </summary>
		Public Sub New (attributeName As Attribute)
			Me.OrderAttributeName = attributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub
		
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String
	End Class
	
	'****************************************************************
	' Class Attributes. The Attribute enumeration defines
	' the numbers that can be used to specify which attributes
	' the records are ordered by
	'****************************************************************
	Public Enum Attribute
		''' <summary>
		''' Each value is an index into attributeNames, used both by OrderAttribute and by
		''' GetAttributeName.
		''' </summary>
		OrderID = 0
		OrderAccountID = 1
		CreditReasonDescription = 2
		CreditInvoiceNum = 3
		CreditNote = 4
		EmployeeID = 5
		EmployeeFirstName = 6
		EmployeeLastName = 7
		CompanyID = 8
		CompanyCode = 9
		CompanyName = 10
		CompanyAddress = 11
		CompanyStatus = 12
		CompanyTruckRunNo = 13
		CompanyDeliveryPriority = 14
		CompanyCreditDays = 15
		CompanyRebate = 16
		CompanyDiscount = 17
		CompanyCustomText1 = 18
		CompanyCustomText2 = 19
		CompanyCustomText3 = 20
		CompanyCustomText4 = 21
		CompanyCustomText5 = 22
		SuburbName = 23
		SuburbPostcode = 24
		StateName = 25
		CompanyPostalAddress = 26
		CompanyTel = 27
		CompanyFax = 28
		CompanyEmailAddress = 29
		OrderNo = 30
		GroupID = 31
		GroupName = 32
		OrderedDate = 33
		OrderCheckoutDate = 34
		OrderInstructions = 35
		OrderNote = 36
		OrderDiscount = 37
		OrderHalfPackaged = 38
		OrderPackaged = 39
		OrderDelivery = 40
		OrderReady = 41
		OrderExported = 42
		OrderInactive = 43
		ProductID = 44
		ProductPLUCode = 45
		ProductDescription = 46
		ProductWeight = 47
		CyhperType = 48
		CompanyTypeDesc = 49
		ProductType = 50
		ProductPackaging = 51
		ProductTax = 52
		ProductCustomText1 = 53
		ProductCustomText2 = 54
		ProductCustomerCode = 55
		OrderItemWeightBased = 56
		OrderItemType = 57
		ItemUnitPrice = 58
		ItemQuantity = 59
		OrderItemWeight = 60
		OrderItemQuantity = 61
		ProductPick = 62
		PriceChangeReason = 63
		OrderItemNote = 64
		InPickingList = 65
		OrderCartonCount = 66
		OrderHookCount = 67
		OrderDetailsID = 68
	End Enum
	

	' ------------------------------------------------------------------------
	Public Sub New()

		' Order starts empty, so GetOrderString yields "" and queries have no ORDER BY until a
		' caller sets Order.
		Init_order_Ordersdetails()
		orderString = GetOrderString(Me.Order)
	End Sub

	Private Sub init_reader ()
	
		' If an earlier Open created a store, Dispose closes its reader and connection and
		' disposes the store before a new one is built.
		If dsDefault IsNot Nothing Then Me.Dispose()
		' Dispose leaves m_Disposed True, so it is reset here; otherwise a later Dispose would
		' skip releasing the new store.
		Initialize()
		' Recomputed on every Open, so changes to Order after construction take effect.
		orderString = GetOrderString(Me.Order)
		dsDefault = New Deklarit.Data.DataStore(new Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
		m_Disposed = False
	End Sub
	
	Public Function Open(lngOrderID As Int32) As IDataReader
		
		init_reader ()
			
		Me.connDefault = dsDefault.GetReadWriteConnection
		' filterString sits right before the OrderID test with no connector added here. An unset
		' Filter leaves it Nothing, which & joins as empty. orderString follows the parameter;
		' with Order holding CompanyName descending, the text ends "@lngOrderID ORDER BY
		' T4.[CompanyName] DESC". The six trailing ID columns are readable at ordinals 69 to 74
		' but have no Attribute value, so they cannot be ordered by. The INNER JOINs drop detail
		' lines without a matching employee, product, product type or packaging row. The LEFT
		' JOINs keep lines that have no credit reason, company, suburb, state, company type or
		' group.
		Dim sSql As String = " SELECT T1.[OrderID], T2.[OrderAccountID], T3.[CreditReasonDescription], T2.[CreditInvoiceNum], T2.[CreditNote], T2.[EmployeeID], T9.[EmployeeFirstName], T9.[EmployeeLastName], T2.[CompanyID], T4.[CompanyCode], T4.[CompanyName], T4.[CompanyAddress], T4.[CompanyStatus], T4.[CompanyTruckRunNo], T4.[CompanyDeliveryPriority], T4.[CompanyCreditDays], T4.[CompanyRebate], T4.[CompanyDiscount], T4.[CompanyCustomText1], T4.[CompanyCustomText2], T4.[CompanyCustomText3], T4.[CompanyCustomText4], T4.[CompanyCustomText5], T5.[SuburbName], T5.[SuburbPostcode], T6.[StateName], T4.[CompanyPostalAddress], T4.[CompanyTel], T4.[CompanyFax], T4.[CompanyEmailAddress], T2.[OrderNo], T4.[GroupID], T8.[GroupName], T2.[OrderedDate], T2.[OrderCheckoutDate], T2.[OrderInstructions], T2.[OrderNote], T2.[OrderDiscount], T2.[OrderHalfPackaged], T2.[OrderPackaged], T2.[OrderDelivery], T2.[OrderReady], T2.[OrderExported], T2.[OrderInactive], T1.[ProductID], T10.[ProductPLUCode], T10.[ProductDescription], T10.[ProductWeight], T10.[CyhperType], T7.[CompanyTypeDesc], T11.[ProductType], T12.[ProductPackaging], T10.[ProductTax], T10.[ProductCustomText1], T10.[ProductCustomText2], T10.[ProductCustomerCode], T1.[OrderItemWeightBased], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[ProductPick], T1.[PriceChangeReason], T1.[OrderItemNote], T1.[InPickingList], T2.[OrderCartonCount], T2.[OrderHookCount], T1.[OrderDetailsID], T4.[SuburbID], T4.[StateID], T2.[CreditReasonID], T10.[ProductTypeID], T10.[ProductPackagingID], T4.[CompanyTypeID] FROM ((((((((((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [CreditReason] T3 ON T3.[CreditReasonID] = T2.[CreditReasonID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T2.[CompanyID])  LEFT JOIN [Suburb] T5 ON T5.[SuburbID] = T4.[SuburbID]) LEFT JOIN [State] T6 ON T6.[StateID] = T4.[StateID]) LEFT JOIN [CompanyType] T7 ON T7.[CompanyTypeID] = T4.[CompanyTypeID]) LEFT JOIN [Group] T8 ON T8.[GroupID] = T4.[GroupID]) INNER JOIN [Employee] T9 ON T9.[EmployeeID] = T2.[EmployeeID]) INNER JOIN [Product] T10 ON T10.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T11 ON T11.[ProductTypeID] = T10.[ProductTypeID]) INNER JOIN [ProductPackaging] T12 ON T12.[ProductPackagingID] = T10.[ProductPackagingID]) WHERE " & filterString & "  T1.[OrderID] = @lngOrderID" & orderString & "  "
		Me.cmOrdersDetailsSelect3 = Me.connDefault.GetCommand(sSql, False)
		' Adding only when the count is zero keeps a command that already carries parameters from
		' getting a second @lngOrderID. SetParameter then fills it by position 0.
		If Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Add( New SqlClient.SqlParameter( "@lngOrderID", System.Data.SqlDbType.Int))
		Me.cmOrdersDetailsSelect3.SetParameter(0,lngOrderID)
		
		Me.cmOrdersDetailsSelect3.ErrorMask = Deklarit.Data.ErrorMask.CustomError
		
		' With CloseConnection, closing the returned reader also closes its connection. Dispose
		' still closes both, whichever the caller does.
		Me.OrdersDetailsSelect3 = Me.cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
		Return Me.OrdersDetailsSelect3
	End Function
	
	
	Public Sub Dispose() Implements IDisposable.Dispose
		' Check that object has not been previously disposed
		If Not m_Disposed Then
			' Set before any release, so a repeated Dispose or Close does nothing.
			m_Disposed = True
			' The nested Try/Finally blocks make the connection close and Cleanup run even if
			' closing the reader throws.
			Try
				If Me.OrdersDetailsSelect3 IsNot Nothing Then Me.OrdersDetailsSelect3.Close()
			Finally
				Try
					If Me.connDefault IsNot Nothing Then Me.connDefault.Close()
				Finally
					Me.Cleanup()
				End Try
			End Try
		End If
		
	End Sub
	
	
	' Close method for those users who do not understand object life time management
	Public Sub Close()
		Me.Dispose()
	End Sub
	
	Public Property Order() As ArrayList
		Get
			Return Me.orderArray
		End Get
		Set
			Me.orderArray = value
		End Set
	End Property
	
	''' <summary>
	''' Trace for Order holding OrderNo ascending, then ProductDescription descending: first pass
	''' gives " ORDER BY  T2.[OrderNo]". After the separator becomes ", ", the result is " ORDER BY
	''' T2.[OrderNo],  T10.[ProductDescription] DESC". An empty list returns "". A Nothing list
	''' throws on Count. An item that is not an OrderAttribute throws InvalidCastException in the
	''' loop.
	''' </summary>
	Public Shared Function GetOrderString(ListOrder As ArrayList) As String
		Dim orderString As String = ""
		Dim strseparator As String = ""
		If ListOrder.Count > 0 Then strseparator = " ORDER BY "
		
		' go through the orderAttributeArray and create 
		' the string that will be used in the 
		' order by clause
		Dim OrderAttribute As OrderAttribute
		For Each OrderAttribute In ListOrder
			If OrderAttribute.OrderAttributeAscending Then
				orderString = orderString & strseparator & " " & OrderAttribute.OrderAttributeString
			Else
				orderString = orderString & strseparator & " " & OrderAttribute.OrderAttributeString & " DESC"
			End If
			strseparator = ", "
		Next
		Return orderString
	End Function

	Public Property Filter() As String
		Get
			Return Me.filterCondition
		End Get
		Set
			Me.filterCondition = Value
			' The raw condition is kept for the getter, while the text built by QueryHelper is
			' what Open inserts into the WHERE clause.
			filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property
	
	Private Sub Init_order_Ordersdetails()
		Me.Order = New ArrayList()
		
	End Sub
	
	''' <summary>
	''' Same index lookup as OrderAttribute; an out-of-range value throws IndexOutOfRangeException.
	''' </summary>
	Public Shared Function GetAttributeName(attribute As Attribute) As String
		Return(attributeNames(attribute))
	End Function
	
	Protected Sub Cleanup()
		' The reference is not cleared, so the next Open still sees a store and calls Dispose.
		' That call does nothing once m_Disposed is True.
		If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub
	
	Private Sub Initialize()
		m_Disposed = false
	End Sub

End Class
