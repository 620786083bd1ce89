' Runs one fixed query over orders joined to their employee and, when present, their company,
' limited to a checkout-date range, and returns an open data reader over the result. Callers may
' set Filter and Order before calling Open. The Filter text is placed ahead of the date condition,
' and Order's OrderAttribute entries become an ORDER BY clause. Each Open builds a new data store,
' connection and command, disposing any earlier set first, and Dispose releases them again.
Imports Deklarit.Data
Imports System.Data.SqlClient

Public Class OrderDataDateRangeDataReader
	Implements IDisposable

	Private filterCondition As String
	Private filterString As String
	Private filterStringCond As String
	Private orderString As String
	Private orderArray As ArrayList ' of Type OrderAttribute

	Private m_Disposed As Boolean

	Public Sub New()
		Init_order_Orders()
		' The list is empty at this point, so this yields an empty string; init_reader recomputes
		' it at Open time.
		orderString = GetOrderString(Order)
	End Sub

	Private Sub init_reader()
		' Releases the reader, connection and store from a previous Open before replacing them.
		' m_Disposed is reset afterwards so a later Dispose runs again.
		If dsDefault IsNot Nothing Then Dispose()
		Initialize()
		' Recomputed here so that changes made to Order after construction take effect on the next
		' Open.
		orderString = GetOrderString(Order)
		dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
		m_Disposed = False
	End Sub

	'@ Returns the opened Reader
	Public Function Open(ByVal dteStartCheckoutDate as date, ByVal dteEndCheckoutDate as date) As System.Data.IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		' The INNER JOIN drops orders whose employee row is missing, while the LEFT JOIN keeps
		' orders without a company and returns nulls in the T3 columns. Both date bounds are
		' inclusive.
		cmOrdersSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T1.[OrderAccountID], T2.[EmployeeFirstName], T2.[EmployeeLastName], T3.[CompanyCode], T3.[CompanyName], T3.[CompanyTruckRunNo], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T1.[OrderNote], T1.[OrderDiscount], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderInactive], T1.[OrderReady], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & "  T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & "  ", false)
		' Parameters are added only when the command has none, so positions 0 and 1 below always
		' mean start date and end date.
		If(cmOrdersSelect3.IDbCommand.Parameters.Count = 0) Then 
			cmOrdersSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
			cmOrdersSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
		End If
		cmOrdersSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
		cmOrdersSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
		cmOrdersSelect3.ErrorMask = Deklarit.Data.ErrorMask.ReturnNullForNoDefaultConstructor
		' With CloseConnection, closing the returned reader also closes its connection. Dispose
		' closes both anyway.
		OrdersSelect3 = cmOrdersSelect3.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
		Return OrdersSelect3
	End Function

	#Region " IDisposable Members "

	'@ Cleanup
	Public Sub Dispose() Implements IDisposable.Dispose
		' The flag makes repeated Dispose or Close calls do nothing until init_reader clears it.
		If (Not (m_Disposed)) Then
			m_Disposed = True
			' Nested Finally blocks ensure that the connection and store are still released if
			' closing the reader throws.
			Try 
				If OrdersSelect3 IsNot Nothing Then OrdersSelect3.Close()
			Finally
				Try 
					If connDefault IsNot Nothing Then connDefault.Close()
				Finally
					If dsDefault IsNot Nothing Then Cleanup()
				End Try
			End Try
		End If
	End Sub
	#End Region

	'@ Cleanup
	Public Sub Close()
		Dispose()
	End Sub

	#Region " Public member access"

	'@ Collection of Order
	Public Property Order() As ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal Value As ArrayList)
			orderArray = Value
		End Set
	End Property

	''' <summary>
	''' For example, OrderNo ascending then CompanyName descending gives " ORDER BY  T1.[OrderNo],
	''' T3.[CompanyName] DESC". An empty list gives "", and a Nothing list throws on Count.
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		Dim orderItem As OrderAttribute
		Dim sOrderString As String = ""
		Dim strSeparator As String = ""
		If(ListOrder.Count > 0) Then
			strSeparator = " ORDER BY "
		End If
		For Each orderItem In ListOrder
			If (orderItem.OrderAttributeAscending) Then
				sOrderString = sOrderString & strSeparator & " " & orderItem.OrderAttributeString
			Else
				sOrderString = sOrderString & strSeparator & " " & orderItem.OrderAttributeString & " DESC"
			End If
			strSeparator = ", "
		Next
		Return sOrderString
	End Function

	Public Property Filter() As String
		Get
			Return filterCondition
		End Get
		Set(ByVal Value As String)
			filterCondition = Value
			' The converted fragment is rebuilt on every set, while the getter returns the raw
			' condition.
			filterString = QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property

	Private Sub Init_order_Orders()
		Order = New ArrayList()
	End Sub

	''' <summary>
	''' Each value is an index into attributeNames, so the two must stay in the same order.
	''' </summary>
	Public Enum Attribute As Integer
		OrderID = 0
		OrderAccountID
		EmployeeFirstName
		EmployeeLastName
		CompanyCode
		CompanyName
		CompanyTruckRunNo
		OrderNo
		OrderedDate
		OrderCheckoutDate
		OrderNote
		OrderDiscount
		OrderPackaged
		OrderHalfPackaged
		OrderInactive
		OrderReady
		OrderExported
	End Enum

	Private Shared attributeNames() As String = _
	New String() {"T1.[OrderID]", _
	  "T1.[OrderAccountID]", _
	  "T2.[EmployeeFirstName]", _
	  "T2.[EmployeeLastName]", _
	  "T3.[CompanyCode]", _
	  "T3.[CompanyName]", _
	  "T3.[CompanyTruckRunNo]", _
	  "T1.[OrderNo]", _
	  "T1.[OrderedDate]", _
	  "T1.[OrderCheckoutDate]", _
	  "T1.[OrderNote]", _
	  "T1.[OrderDiscount]", _
	  "T1.[OrderPackaged]", _
	  "T1.[OrderHalfPackaged]", _
	  "T1.[OrderInactive]", _
	  "T1.[OrderReady]", _
	  "T1.[OrderExported]"}

	#End Region

	#Region " OrderAttribute class"
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
			OrderAttributeName = attributeName
			OrderAttributeAscending = ascending
			' A value outside the enum's 0 to 16 range makes this lookup throw.
			OrderAttributeString = attributeNames(CInt(OrderAttributeName))
		End Sub

		Public Sub New(ByVal attributeName As Attribute)
			OrderAttributeName = attributeName
			OrderAttributeAscending = True
			OrderAttributeString = attributeNames(CInt(OrderAttributeName))
		End Sub
	End Class
	#End Region

	Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
		Return OrderDataDateRangeDataReader.attributeNames(CInt(attributeValue))
	End Function

	''' <summary>
	''' Called only from Dispose, and only once a data store exists.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose()
	End Sub

	Private Sub Initialize()
		m_Disposed = False
	End Sub

	'@ Custom Command
	Private cmOrdersSelect3 As Deklarit.Data.ReadWriteCommand
	'@ Custom Command wrapped DataReader
	Private OrdersSelect3 As IDataReader
	'@ The default DataStore
	Private dsDefault As Deklarit.Data.DataStore
	'@ The default Read-Write Connection
	Private connDefault As Deklarit.Data.ReadWriteConnection
End Class
