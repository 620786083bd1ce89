Imports Deklarit.Utils

Public Class SearchOrderItemsDataReader
	Implements IDisposable
	
	' Attribute names exactly as they appear in the ADO.NET resultset
	Public Enum Attribute
		''' <summary>
		''' The order here must match attributeNames, because each value is used as an index into
		''' that array.
		''' </summary>
		OrderID
OrderedDate
OrderNo
OrderCheckoutDate
CompanyName
EmployeeFirstName
EmployeeLastName
OrderNote
OrderInstructions
ProductPLUCode
ItemQuantity
ProductDescription
OrderItemType
OrderItemNote
	End Enum

	' Contains information about ordering
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
			Me.OrderAttributeName = attributeName
			Me.OrderAttributeAscending = ascending
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub

		Public Sub New(ByVal attributeName As Attribute)
			Me.OrderAttributeName = attributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
		End Sub
	End Class

	' Attribute names exactly as they appear in the resultset
	Private Shared attributeNames() As String = {"T1.[OrderID]", "T3.[OrderedDate]", "T3.[OrderNo]", "T3.[OrderCheckoutDate]", "T5.[CompanyName]", "T4.[EmployeeFirstName]", "T4.[EmployeeLastName]", "T3.[OrderNote]", "T3.[OrderInstructions]", "T2.[ProductPLUCode]", "T1.[ItemQuantity]", "T2.[ProductDescription]", "T1.[OrderItemType]", "T1.[OrderItemNote]"}
	
	Private filterCondition As String
	Private filterString As String
	Private filterStringCond As String
	Private orderString As String
	Private orderArray As ArrayList
	Private m_Disposed As Boolean

	Public Sub New()
		Init_order_Ordersdetails()
		' Open rebuilds orderString from Order, so changes made to Order after construction take
		' effect on the next Open.
		orderString = GetOrderString(Order)
	End Sub

	' Performs common initialization
	Private Sub init_reader()
		'
		' set some defaults
		'
		Dispose()
		Initialize()
		'
		' clear order string (we generate the string at open time)
		'
		orderString = GetOrderString(Order)
		'
		' init datastore
		'
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, RALBETO.Configuration.ConnectionString)
		'
		' reset "fully initialized" flag
		'
		Me.m_Disposed = false
	End Sub
	
	' Complete the intialization and opens the cursor
	Public Function Open(ByVal strSearchData As String, ByVal strProductCode As String, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As System.Data.IDataReader
		'
		' initialize everything common to all readers
		'
		init_reader()
		'
		' initialize specific objects
		'
		Me.connDefault = Me.dsDefault.GetReadWriteConnection
		' Columns 1 to 14 follow the order of Attribute and attributeNames. The LEFT JOIN keeps
		' orders with no company, whose CompanyName is then null. The inner joins drop items with
		' no matching product, order or employee. The filter text goes right after WHERE, and
		' orderString, which starts with a space, goes at the end.
		Me.cmOrdersDetailsSelect3 = Me.connDefault.GetCommand("SELECT T1.[OrderID], T3.[OrderedDate], T3.[OrderNo], T3.[OrderCheckoutDate], T5.[CompanyName], T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[OrderNote], T3.[OrderInstructions], T2.[ProductPLUCode], T1.[ItemQuantity], T2.[ProductDescription], T1.[OrderItemType], T1.[OrderItemNote], T3.[EmployeeID], T3.[CompanyID], T1.[ProductID] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " & filterString & " " & " (T1.[OrderItemNote] like '%' + @strSearchData + '%') AND (T2.[ProductPLUCode] like '%' + @strProductCode + '%') AND (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate)" & orderString & "  ", False)
		'
		' add parameters if needed
		'
		If Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
			' Parameters are added only while the command has none. Sizes 500 and 16 match the
			' padding lengths used below.
			Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@strSearchData", SqlDbType.VarChar,500))
			Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@strProductCode", SqlDbType.VarChar,16))
			Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
		End If
		'
		' declare local copies of varchar parameters
		'
		lV8strSear = Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(strSearchData),500,"%")
		' RTrim, then pad with '%' up to the parameter size, so the trailing wildcards still
		' match. For example, "AB12" becomes "AB12" followed by twelve '%' characters, 16 in all.
		lV9strProd = Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(strProductCode),16,"%")
		'
		' assign parameter values
		'
		Me.cmOrdersDetailsSelect3.SetParameter(0, lV8strSear)
		Me.cmOrdersDetailsSelect3.SetParameter(1, lV9strProd)
		Me.cmOrdersDetailsSelect3.SetParameterDateTimeObject(2, dteStartCheckoutDate)
		' Both ends of the checkout date range are inclusive.
		Me.cmOrdersDetailsSelect3.SetParameterDateTimeObject(3, dteEndCheckoutDate)
		'
		' signal errors whenever the server encounters an unknown object 
		'
		Me.cmOrdersDetailsSelect3.ErrorMask = Deklarit.Data.ErrorMask.UnknownObject
		'
		' execute
		'
		Me.OrdersDetailsSelect3 = Me.cmOrdersDetailsSelect3.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
		'
		' and return it
		'
		Return Me.OrdersDetailsSelect3
	End Function

	' Closes the cursor. Must be called as soon as we are
	' done with fetching rows.
	Public Sub Dispose() Implements IDisposable.Dispose
		' Don't do anything if we were not entirely initialized
		If Not m_Disposed Then
			' Flag immediately (in case an unexpected exception is thrown)
			m_Disposed = true
			' The nested Finally blocks close the connection and dispose the data store even if
			' closing the reader throws.
			Try
				' close cursor
				If Not OrdersDetailsSelect3 Is Nothing Then OrdersDetailsSelect3.Close()
			Finally
				Try
					' close connection
					If Not connDefault Is Nothing Then connDefault.Close()
				Finally
					Cleanup()
				End Try
			End Try
		End If
	End Sub
	
	' Same as dispose. Added for convenience.
	Public Sub Close()
		Dispose()
	End Sub
	
	Public Property Order() As ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal Value As ArrayList)
			orderArray = Value
		End Set
	End Property
	
	' Returns the order string (e.g., "ORDER BY ...") based on the current ordering.
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		Dim orderText As String = ""
		Dim orderBuilder As String = ""

		' ListOrder must not be Nothing. An empty list gives "" and no ORDER BY clause.
		If ListOrder.Count > 0 Then
			orderBuilder = " ORDER BY "
		End If

'		Send back the order text
		Dim orderAttr As OrderAttribute
		For Each orderAttr In ListOrder
			If orderAttr.OrderAttributeAscending = True Then
				orderText = orderText & orderBuilder & " " & orderAttr.OrderAttributeString
			Else
				orderText = orderText & orderBuilder & " " & orderAttr.OrderAttributeString & " DESC"
			End If
			' Only the first attribute gets " ORDER BY ". The rest are joined with ", ", so
			' OrderNo ascending then OrderedDate descending gives " ORDER BY  T3.[OrderNo],
			' T3.[OrderedDate] DESC".
			orderBuilder = ", "
		Next orderAttr

		Return orderText
	End Function

	' Specifies a filter condition to be merged in with the
	' generated query
	Public Property Filter() As String
		Get
			Return filterCondition
		End Get
		Set(ByVal Value As String)
			filterCondition = Value
			' Only this setter updates filterString. It stays Nothing until Filter is set, and
			' Nothing joins into the SQL as an empty string.
			filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property
 
	' Init routine for Orders_Ordersdetails
	Private Sub Init_order_Ordersdetails()
		' This gives Order a list from the start, so GetOrderString works in the constructor.
		Order = New ArrayList()
	End Sub

	' Returns the ADO.NET resultset name, given the a Reader attribute.
	Public Overloads Shared Function GetAttributeName(ByVal attributeId As Attribute) As String
		Return attributeNames(attributeId)
	End Function

	' *************************************************************
	' MANUALLY MAINTAINED FROM THIS POINT ON (not overwritten)
	' *************************************************************
	
	' Declare Member Variables
	Private dsDefault As Deklarit.Data.DataStore
	Private cmOrdersDetailsSelect3 As Deklarit.Data.ReadWriteCommand
	Private OrdersDetailsSelect3 As System.Data.IDataReader
	'
	' non-gentable declare
	'
	Dim connDefault As Deklarit.Data.ReadWriteConnection
	Private lV8strSear As String 
	Private lV9strProd As String 
	'
	' Closes the cursor, cleans up
	'
	Protected Sub Cleanup()
		' Open creates a new data store each time, and this disposes the current one.
		If Not dsDefault Is Nothing Then dsDefault.Dispose()
	End Sub
	'
	' Cleans up the other variables
	'
	Private Sub Initialize()
		Me.m_Disposed = false
		lV8strSear = "" 
		lV9strProd = "" 
	End Sub
End Class
