Option Strict Off
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports System.Collections

''' <summary>
''' Runs one fixed query over order details, joined with product, location, area, product type,
''' order, company and company type. Open runs it for a checkout date range and hands back a live
''' reader, which Dispose or Close later releases along with the connection and data store.
''' </summary>
Public Class ProductionRetailReportDataReader
	Implements IDisposable

	''' <summary>
	''' The members line up by position with attributeNames, because CInt(attribute) indexes that
	''' array, so adding or reordering a member needs the same change there.
	''' </summary>
	Public Enum Attribute
		ProductPLUCode
		ProductDescription
		ProductTypeID
		ProductType
		OrderItemType
		ItemQuantity
		OrderItemNote
		ProductLocationDescription
		ProductAreaDescription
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
	''' filterCondition keeps the text as it was set, and filterString keeps the
	''' QueryHelper.AddFilterString result that Open puts right after WHERE. filterString stays
	''' Nothing until Filter is assigned.
	''' </summary>
	Private filterCondition As String
	Private filterString As String
	Private filterStringCond As String
	Private orderString As String
	''' <summary>
	''' Holds OrderAttribute items, since GetOrderString casts each element to that type.
	''' </summary>
	Private orderArray As ArrayList

	''' <summary>
	''' Pairs an Attribute with a direction and looks up its column text once, at construction.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
		End Sub

		''' <summary>
		''' This form always sorts ascending.
		''' </summary>
		Public Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			OrderAttributeAscending = True
			OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
		End Sub
	End Class

	''' <summary>
	''' Column expressions use the T1 to T8 aliases from the query in Open, and index n belongs to
	''' Attribute value n.
	''' </summary>
	Private Shared attributeNames() As String = { _
		"T2.[ProductPLUCode]", _
		"T2.[ProductDescription]", _
		"T2.[ProductTypeID]", _
		"T5.[ProductType]", _
		"T1.[OrderItemType]", _
		"T1.[ItemQuantity]", _
		"T1.[OrderItemNote]", _
		"T3.[ProductLocationDescription]", _
		"T4.[ProductAreaDescription]", _
		"T7.[CompanyTypeID]", _
		"T8.[CompanyTypeDesc]", _
		"T7.[CompanyTruckRunNo]", _
           "T7.[CompanyDeliveryPriority]", _
           "T6.[CompanyID]", _
		"T7.[CompanyName]", _
           "T1.[OrderID]", _
           "T6.[OrderNo]", _
           "T6.[OrderInstructions]"}

	''' <summary>
	''' Starts with an empty order list, so orderString is "" until Order is changed.
	''' </summary>
	Public Sub New()
           '  Construct non instantiatable members
           Init_order_Ordersdetails()

		orderString = GetOrderString(Me.Order)
	End Sub

	''' <summary>
	''' Open calls this after Dispose. It rebuilds orderString from the current Order, so changes
	''' made before Open take effect, and it creates a new DataStore because Cleanup disposed the
	''' old one.
	''' </summary>
	Private Sub init_reader()
		Initialize()

		orderString = GetOrderString(Me.Order)

           dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
		m_Disposed = False
	End Sub

	''' <summary>
	''' Calling Dispose first closes any reader, connection and store left from a previous Open, so
	''' an instance has at most one open reader. Both bounds are inclusive, so an end value at
	''' midnight matches only rows at or before that instant.
	''' </summary>
	Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As IDataReader
           Dispose()
           init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		' The 18 columns listed first follow the Attribute order, so reader ordinals 0 to 17 match
		' the enum values, and the extra columns come after them. orderString is appended at the
		' very end.
		cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T2.[ProductPLUCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T7.[CompanyTypeID], T8.[CompanyTypeDesc], T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], T6.[OrderInstructions], T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " + filterString + " " & _
               " (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] = 'RETAIL CHRISTMAS ORDERS')" + orderString + " " & _
               " ", False)
           ' Parameters are added only once per command, and the positional setters below rely on
           ' start being added before end.
           If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
               cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
               cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
           End If
           cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
           cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
		cmOrdersDetailsSelect3.ErrorMask = ErrorMask.AllSqlExceptions
		' With CloseConnection, closing this reader also closes its connection. The same reader is
		' kept in OrdersDetailsSelect3, so Dispose or the next Open closes the caller's copy.
		OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersDetailsSelect3
	End Function

	''' <summary>
	''' The flag is set first, so repeated calls do nothing. The nested Finally blocks still close
	''' the connection and run Cleanup if closing the reader throws.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		If Not m_Disposed Then
			m_Disposed = True
			Try
				If OrdersDetailsSelect3 IsNot Nothing Then
					OrdersDetailsSelect3.Close()
				End If
			Finally
				Try
					If connDefault IsNot Nothing Then
						connDefault.Close()
					End If
				Finally
					Cleanup()
				End Try
			End Try
		End If
	End Sub

	Public Sub Close()
		Dispose()
	End Sub

	Public Property Order() As Collections.ArrayList
		Get
               Return orderArray
		End Get
		Set(ByVal Value As Collections.ArrayList)
               orderArray = Value
		End Set
	End Property

	''' <summary>
	''' For example, ProductDescription ascending followed by ItemQuantity descending yields " ORDER
	''' BY  T2.[ProductDescription],  T1.[ItemQuantity] DESC", and an empty list yields "".
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		Dim theOrderString As String
		Dim theOrderSeparator As String
		Dim tempOrderAttribute As OrderAttribute
		Dim enumListOrder As IEnumerator

		theOrderString = ""
		theOrderSeparator = ""
		If ListOrder.Count > 0 Then
			theOrderSeparator = " ORDER BY "
		End If
		enumListOrder = ListOrder.GetEnumerator()
		Do While enumListOrder.MoveNext()
               tempOrderAttribute = CType(enumListOrder.Current, OrderAttribute)
			If tempOrderAttribute.OrderAttributeAscending Then
				theOrderString = theOrderString & theOrderSeparator & " " & tempOrderAttribute.OrderAttributeString
			Else
				theOrderString = theOrderString & theOrderSeparator & " " & tempOrderAttribute.OrderAttributeString & " DESC"
			End If
			theOrderSeparator = ", "
		Loop
		Return theOrderString
	End Function

	''' <summary>
	''' The setter recomputes filterString right away, but the query only sees it on the next Open.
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

	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		Return attributeNames(CInt(attribute))
	End Function

	''' <summary>
	''' dsDefault is left assigned after disposal, and init_reader replaces it.
	''' </summary>
	Protected Sub Cleanup()
		If dsDefault IsNot Nothing Then
			dsDefault.Dispose()
		End If
	End Sub

	Private Sub Initialize()
		m_Disposed = False
	End Sub

	Private Sub Init_order_Ordersdetails()
           Me.Order = New Collections.ArrayList()
       End Sub

	''' <summary>
	''' These are set by init_reader and Open and released by Dispose.
	''' </summary>
	Dim dsDefault As DataStore
	Dim connDefault As ReadWriteConnection
	Dim cmOrdersDetailsSelect3 As ReadWriteCommand
	Dim OrdersDetailsSelect3 As IDataReader

       Private m_Disposed As Boolean
End Class
