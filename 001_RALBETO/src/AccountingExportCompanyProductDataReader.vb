' Runs a fixed order-line query for one product over an inclusive checkout-date range and hands
' back an open data reader. Callers may set Filter and edit Order before calling Open. Open
' rebuilds the data store and splices the filter text and ORDER BY clause into the SQL. Closing
' the returned reader closes its connection, while Dispose or Close releases the reader,
' connection and store together, so one instance can be reopened repeatedly.
Imports System.Data
Imports System.Data.SqlClient
Imports Deklarit.Data

Public Class AccountingExportCompanyProductDataReader
	Implements System.IDisposable

#Region "Members"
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
#End Region

	Public Sub New()
		' Starts with an empty list, so orderString is "" and the query is unsorted until entries
		' are added.
		Init_order_Ordersdetails()
		orderString = GetOrderString(Order)
	End Sub

	Private Sub init_reader()
		' A previous Open leaves dsDefault set, so its reader, connection and store are released
		' before new ones are made.
		If Not dsDefault Is Nothing Then
			Dispose()
		End If
		'Remove Initialize if you don't use Deklarit to update
		'this tables
		Initialize()

		'Recalculate the orderstring in case the user has modified the
		'orderarray. This is necessary because we only want to recalulate
		'this when this method is called and not everytime the user adds
		'a new order attribute.
		orderString = GetOrderString(Order)

		dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)

		m_Disposed = False
	End Sub

	''' <summary>
	''' Both dates are inclusive bounds on OrderCheckoutDate, and only rows for the given product
	''' are returned.
	''' </summary>
	Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngProductID As Integer) As IDataReader
		init_reader()

		connDefault = dsDefault.GetReadWriteConnection()
		' filterString sits right after WHERE and before the date condition; if Filter was never
		' set it is Nothing, which the & operator joins as an empty string.
		cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderNo], T4.[OrderCheckoutDate], T4.[CompanyID], T5.[CompanyCode], T5.[CompanyName], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " & filterString & "  (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductID] = @lngProductID)" & orderString & "  ", False)

		' Parameters are added only when the command has none; values are then set by position, so
		' indexes 0, 1 and 2 must keep this add order.
		If (cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0) Then
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngProductID", SqlDbType.Int))
		End If

		cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
		cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
		cmOrdersDetailsSelect3.SetParameter(2, lngProductID)

		cmOrdersDetailsSelect3.ErrorMask = ErrorMask.NoChangedRows
		' CloseConnection ties the connection's lifetime to the reader, so a caller that only
		' closes the reader still frees the connection.
		OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersDetailsSelect3
	End Function

#Region "IDisposable Implementation"
	Public Sub Dispose() Implements System.IDisposable.Dispose

		'Check to see if this objected already was disposed
		If m_Disposed = False Then

			' Set before any release work, so a nested or repeated call returns at once;
			' init_reader clears it again on the next Open.
			m_Disposed = True

			'Default code to Dispose/Close ...the connection, readers, dataobjects
			'and writers

			Try
				If Not OrdersDetailsSelect3 Is Nothing Then
					OrdersDetailsSelect3.Close()
				End If
			Finally
				' The nested Finally blocks mean the connection close and Cleanup still run even
				' if closing the reader throws.
				Try
					If Not connDefault Is Nothing Then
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
#End Region


#Region "Order methods"
	''' <summary>
	''' The column text is looked up once, at construction, from the Attribute value's index into
	''' attributeNames.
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

	''' <summary>
	''' Each element is cast to OrderAttribute, so any other type in the list raises an invalid
	''' cast. Example: OrderNo ascending then CompanyName descending gives " ORDER BY  T4.[OrderNo],
	''' T5.[CompanyName] DESC"; an empty list gives "".
	''' </summary>
	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String

		 Dim sOrdStr As String = ""
		 Dim sSep As String = ""

		 If ListOrder.Count > 0 Then
			  sSep = " ORDER BY "
		 End If

		 Dim orderEntry As OrderAttribute

		 For Each orderEntry In ListOrder

			 If orderEntry.OrderAttributeAscending Then
				  sOrdStr = sOrdStr & sSep & " " & orderEntry.OrderAttributeString
			 Else
				  sOrdStr = sOrdStr & sSep & " " & orderEntry.OrderAttributeString & " DESC"
			 End If

			 ' After the first entry, the ORDER BY prefix is replaced by a comma separator.
			 sSep = ", "
		 Next

		 Return sOrdStr

	End Function
#End Region

#Region "Filter methods"

	Public Property Filter() As String
		Get
			 Return filterCondition
		End Get
		Set(ByVal Value As String)
			 filterCondition = Value
			 ' The filter clause is rebuilt as soon as it is assigned, whereas the order string is
			 ' rebuilt only when Open runs.
			 filterString = QueryHelper.AddFilterString(filterCondition)
		End Set
	End Property
#End Region

#Region "Order variables"

    Private Sub Init_order_Ordersdetails()
		 Order = New ArrayList
    End Sub

    ''' <summary>
    ''' Replacing or editing this list affects only the next Open, because init_reader recomputes
    ''' orderString then.
    ''' </summary>
    Public Property Order() As System.Collections.ArrayList
		 Get
			  Return orderArray
		 End Get
		 Set(ByVal Value As System.Collections.ArrayList)
			  orderArray = Value
		 End Set
    End Property
#End Region

#Region "Attributes"
	''' <summary>
	''' Each value is an index into attributeNames, so both lists must stay in the same order.
	''' SpecieCode, OrderItemWeightBased and ItemUnitPrice are selected but cannot be sorted on.
	''' </summary>
	Public Enum [Attribute] As Integer
	  OrderID = 0
	  OrderAccountID = 1
	  OrderedDate = 2
	  OrderNo = 3
	  OrderCheckoutDate = 4
	  CompanyID = 5
	  CompanyCode = 6
	  CompanyName = 7
	  CompanyTruckRunNo = 8
	  SpecieDescription = 9
	  ProductID = 10
	  ProductPLUCode = 11
	  ProductDescription = 12
	  OrderItemWeight = 13
	  OrderItemQuantity = 14
	  ProductWeightBased = 15
	End Enum

	Private Shared attributeNames() As String = new String() _
		{ _
			"T1.[OrderID]", _
			"T4.[OrderAccountID]", _
			"T4.[OrderedDate]", _
			"T4.[OrderNo]", _
			"T4.[OrderCheckoutDate]", _
			"T4.[CompanyID]", _
			"T5.[CompanyCode]", _
			"T5.[CompanyName]", _
			"T5.[CompanyTruckRunNo]", _
			"T3.[SpecieDescription]", _
			"T1.[ProductID]", _
			"T2.[ProductPLUCode]", _
			"T2.[ProductDescription]", _
			"T1.[OrderItemWeight]", _
			"T1.[OrderItemQuantity]", _
			"T2.[ProductWeightBased]" _
		}

	Public Shared Function GetAttributeName(ByVal attribute As [Attribute]) As String
		Return attributeNames(attribute)
	End Function
#End Region

#Region "Cleanup"
	Protected Sub Cleanup()
		' Put extra code here if you need to cleanup your object
		If Not dsDefault Is Nothing Then
			' Called last in Dispose, after the reader and connection have been closed.
			dsDefault.Dispose()
		End If
	End Sub
#End Region

#Region "Initialize"
	Private Sub Initialize()
		' Put extra code here if you need to initialize your object
		' before the Insert or Update operation is performed
	 ' (validation and checking for values, syncing classes etc.)
		m_Disposed = False
	End Sub
#End Region

End Class
