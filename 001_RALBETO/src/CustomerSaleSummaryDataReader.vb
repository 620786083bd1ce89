Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Returns a live reader over the same order query the adapter uses, with no paging and no computed
''' totals; the caller reads it and then calls Close or Dispose.
''' </summary>
Public Class CustomerSaleSummaryDataReader
	Implements IDisposable

	Private filterCondition As String
	Private filterString As String
	Private filterStringCond As String

	Private orderString As String

	Private orderArray As ArrayList

	''' <summary>
	''' Makes Dispose run only once per Open; init_reader sets it back to False.
	''' </summary>
	Private m_Disposed As Boolean

	' Declaration for the data store
	Dim dsDefault As DataStore

	''' <summary>
	''' Opened by Open and closed by Dispose; the reader returned by Open also closes it.
	''' </summary>
	Dim connDefault As ReadWriteConnection

	Dim cmOrdersSelect3 As ReadWriteCommand

	' Declaration for the reader
	Dim OrdersSelect3 As IDataReader

	Public Enum Attribute
		OrderID
		OrderNo
		CompanyName
		OrderedDate
	End Enum

	Public Class OrderAttribute

		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString As String

		Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			Me.OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
		End Sub

		Public Sub New(ByVal orderAttributeName As Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = True
			Me.OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
		End Sub

	End Class

	Public Sub New()
		MyBase.New()
		Init_order_Orders()
		orderString = GetOrderString(Me.Order)
	End Sub

	''' <summary>
	''' Recomputes orderString from the current Order list, so changes to Order made before Open are
	''' used, and creates a new data store for this Open.
	''' </summary>
	Private Sub init_reader()

		Initialize()

		orderString = GetOrderString(Me.Order)

		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)

		m_Disposed = False

	End Sub

	Public Function Open(ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As IDataReader

		' Closes any reader, connection and store left from a previous Open. On a new object
		' nothing is set yet, so only Cleanup runs, and it does nothing.
		Dispose()
		Call init_reader()

		connDefault = dsDefault.GetReadWriteConnection()
		cmOrdersSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T1.[OrderNo], T2.[CompanyName], T1.[OrderedDate], T1.[CompanyID] FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & "  T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate" & orderString & "  ", False)
		If cmOrdersSelect3.IDbCommand.Parameters.Count = 0 Then
			cmOrdersSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dtStartOrderDate", System.Data.SqlDbType.DateTime))
			cmOrdersSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dtEndOrderDate", System.Data.SqlDbType.DateTime))
		End If
		' Unlike the adapter, the dates are bound as given, milliseconds included.
		cmOrdersSelect3.SetParameterDateTimeObject(0, dtStartOrderDate)
		cmOrdersSelect3.SetParameterDateTimeObject(1, dtEndOrderDate)
		cmOrdersSelect3.ErrorMask = ErrorMask.IgnoreDatabaseException
		' CloseConnection makes closing the returned reader also close the underlying connection.
		OrdersSelect3 = cmOrdersSelect3.ExecuteReader(CommandBehavior.CloseConnection)
		Return OrdersSelect3

	End Function

	''' <summary>
	''' The nested Finally blocks make the connection close and Cleanup still run if closing the
	''' reader throws.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		If (m_Disposed) Then Return
		m_Disposed = True
		Try
			If OrdersSelect3 IsNot Nothing Then OrdersSelect3.Close()
		Finally
			Try
				If connDefault IsNot Nothing Then connDefault.Close()
			Finally
				Cleanup()
			End Try
		End Try
	End Sub

	''' <summary>
	''' Same as Dispose, for callers that expect a Close method.
	''' </summary>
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
	' Build the orderString from the order-fields in the ListOrder
	Dim sTmp As String = ""
	Dim prefix = ""
	If ListOrder.Count > 0 Then
		prefix = " ORDER BY "
	End If
	Dim sortingAttribute As OrderAttribute
	Dim e As System.Collections.IEnumerator
	e = ListOrder.GetEnumerator()
	Do While e.MoveNext()
		sortingAttribute = CType(e.Current, OrderAttribute)
		If sortingAttribute.OrderAttributeAscending Then
			sTmp = sTmp & prefix & " " & sortingAttribute.OrderAttributeString
		Else
			sTmp = sTmp & prefix & " " & sortingAttribute.OrderAttributeString & " DESC"
		End If
		prefix = ", "
	Loop
	Return sTmp
End Function


	''' <summary>
	''' Takes effect only on the next Open, which places filterString directly after WHERE.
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

	Private Sub Init_order_Orders()
		Order = New ArrayList
	End Sub

	Private Shared attributeNames As String() = {"T1.[OrderID]", "T1.[OrderNo]", "T2.[CompanyName]", "T1.[OrderedDate]"}
	Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
		Return attributeNames(CInt(attribute))
	End Function

	''' <summary>
	''' Guarded because dsDefault stays Nothing until the first Open.
	''' </summary>
	Protected Sub Cleanup()
		If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub

	Private Sub Initialize()
		m_Disposed = False
	End Sub
End Class
