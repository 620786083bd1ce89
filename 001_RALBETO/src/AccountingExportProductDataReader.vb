' Builds and runs a SQL query over order line items joined to products, species, orders and
' companies, limited to a checkout-date range, and returns a live data reader. Callers may set
' Filter and Order before Open: the filter text goes ahead of the date test, and the order list
' becomes an ORDER BY clause through the shared column-name table indexed by the Attribute enum.
' Each Open creates a new data store, and Close or Dispose closes the reader, then the connection,
' then disposes the store.
Imports System
Imports System.Collections
Imports Deklarit.Data
Imports System.Data
Imports System.Data.SqlClient

Public Class AccountingExportProductDataReader
	Implements System.IDisposable

	'Attributes
	Enum Attribute
		''' <summary>
		''' Each value's position is its index into attributeNames, so adding or reordering members
		''' must keep both lists in step.
		''' </summary>
		OrderID
		OrderNo
		OrderAccountID
		OrderedDate
		OrderCheckoutDate
		CompanyName
		CompanyCode
		CompanyTruckRunNo
		SpecieDescription
		ProductPLUCode
		ProductDescription
		OrderItemWeight
		OrderItemQuantity
		ProductWeightBased
	End Enum

	Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			' The enum's integer value picks the column text; for example ProductPLUCode (9) gives
			' "T2.[ProductPLUCode]".
			Me.OrderAttributeString = attributeNames(OrderAttributeName)
		End Sub

		Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			' With no direction given, the column sorts ascending.
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(OrderAttributeName)
		End Sub
	End Class

	'Attribute names
	Private Shared attributeNames As String() = New String() { _
		"T1.[OrderID]", _
		"T4.[OrderNo]", _
		"T4.[OrderAccountID]", _
		"T4.[OrderedDate]", _
		"T4.[OrderCheckoutDate]", _
		"T5.[CompanyName]", _
		"T5.[CompanyCode]", _
		"T5.[CompanyTruckRunNo]", _
		"T3.[SpecieDescription]", _
		"T2.[ProductPLUCode]", _
		"T2.[ProductDescription]", _
		"T1.[OrderItemWeight]", _
		"T1.[OrderItemQuantity]", _
		"T2.[ProductWeightBased]"}

	'Restriction filter
	Dim filterCondition As String 'the condition to filter by
	Dim filterString As String 'the constant part of the condition
	Dim filterStringCond As String = Nothing 'the filter query part of the query

	'Members to hold order attribute / direction
	Dim orderString As String
	Dim orderArray As ArrayList

	'Data store, connection, command and reader
	Dim dsDefault As DataStore
	Dim connDefault As ReadWriteConnection
	Dim cmOrdersDetailsSelect3 As ReadWriteCommand
	Dim OrdersDetailsSelect3 As IDataReader

	'Constructor
	Sub New()
		init_order_Ordersdetails()
		' The order list is new and empty here, so orderString starts as an empty string.
		orderString = GetOrderString(Me.Order)
	End Sub

	Private Sub init_reader()
		' A store left from an earlier Open is released first; Dispose does nothing if Close was
		' already called.
		If Not dsDefault Is Nothing Then Dispose()
		Initialize()
		' Recomputed because Order may have been replaced or filled since construction.
		orderString = GetOrderString(Me.Order)
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
		m_Disposed = False
	End Sub

	'Retrieval method
	'  Opens a connection to the datastore, executes the query
	'  and returns an IDataReader interface.
	'  The application should call "Close()" when done with the reader
	Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As IDataReader
		init_reader()

		'Create Connections
		connDefault = dsDefault.GetReadWriteConnection()

		'Create Commands
		cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T4.[OrderNo], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderCheckoutDate], T5.[CompanyName], T5.[CompanyCode], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T4.[CompanyID], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " + filterString + "  T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate" + orderString + "  ", False)

		' Parameters are added only when the command has none; either way their values are then
		' set by position, 0 for the start date and 1 for the end date, matching the order of the
		' placeholders in the query text.
		If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
			cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
		End If
		cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
		cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
		cmOrdersDetailsSelect3.ErrorMask = ErrorMask.SqlException

		'Execute Reader
		OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
		' The reader was run with CloseConnection behaviour, so the caller must call Close when
		' done; that closes both the reader and the connection.
		Return OrdersDetailsSelect3
	End Function

	'Dispose method
	Private m_Disposed As Boolean
	Public Sub Dispose() Implements System.IDisposable.Dispose
		' The flag makes repeated Close calls harmless, and the nested Finally blocks still close
		' the connection and dispose the store if closing the reader throws.
		If Not m_Disposed Then
			m_Disposed = True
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

	'Close method
	Public Sub Close()
		Dispose()
	End Sub

	Public Property Order() As ArrayList
		Get
			Return orderArray
		End Get
		Set(ByVal value As ArrayList)
			orderArray = value
		End Set
	End Property

	Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
		Dim strRet As String = ""
		Dim strSep As String = ""
		' An empty list yields an empty string, so the query gets no ORDER BY; a null list throws
		' here.
		If ListOrder.Count > 0 Then
			strSep = " ORDER BY "
		End If
		Dim enumOrderArray As IEnumerator = ListOrder.GetEnumerator()
		Dim attrib As OrderAttribute
		While enumOrderArray.MoveNext()
			attrib = CType(enumOrderArray.Current, OrderAttribute)
			If attrib.OrderAttributeAscending Then
				' For OrderNo ascending then CompanyName descending the result is " ORDER BY
				' T4.[OrderNo],  T5.[CompanyName] DESC", since only the first item uses the ORDER
				' BY separator.
				strRet += strSep + " " + attrib.OrderAttributeString
			Else
				strRet += strSep + " " + attrib.OrderAttributeString + " DESC"
			End If
			strSep = ", "
		End While
		Return strRet
	End Function

	Public Property Filter() As String
		Get
			Return filterCondition
		End Get
		Set(ByVal value As String)
			filterCondition = value
			' Open reads filterString, not filterCondition, so a filter only takes effect when set
			' through this property.
			filterString = QueryHelper.AddFilterString((filterCondition))
		End Set
	End Property

	Private Sub init_order_Ordersdetails()
		Me.Order = New ArrayList
	End Sub

	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		' Uses the same table as OrderAttribute, so the names match those used in the ORDER BY
		' text.
		GetAttributeName = attributeNames(attribute)
	End Function

	Protected Sub Cleanup()
		' Only the store is disposed, so a later Open can still run because init_reader builds a
		' new store.
		If Not dsDefault Is Nothing Then dsDefault.Dispose()
	End Sub

	Private Sub Initialize()
		m_Disposed = False
	End Sub
End Class
