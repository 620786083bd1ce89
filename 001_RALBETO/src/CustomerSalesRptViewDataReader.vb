' Opens a forward-only reader over the same active-orders query the adapter uses: company name
' containing a text, an inclusive date range and OrderInactive = 0, with Filter and Order spliced
' into the SQL. Each Open first runs init_reader, which disposes whatever the previous Open left,
' builds a new DataStore and recomputes the order string. The caller reads the returned
' IDataReader and then calls Dispose or Close, which closes the reader, then the connection, then
' the store. No totals are computed, and dates are bound with their milliseconds intact.
imports System
Imports System.Data.SqlClient
imports Deklarit.Data
imports Deklarit.Utils

Public Class CustomerSalesRptViewDataReader
	Implements IDisposable

	#Region "Data set default instance"

	private dsDefault as DataStore

	#End Region

	Private filterCondition as String 
	''' <summary>
	''' Concatenated directly after WHERE; Nothing joins as an empty string until Filter is set.
	''' </summary>
	Private filterString as String
	Private filterStringCond as String 
	Private orderString as String
	Private orderArray as ArrayList

	''' <summary>
	''' One sort key whose column text comes from this class's attributeNames by enum ordinal.
	''' </summary>
	Public Class OrderAttribute
		Public OrderAttributeName As Attribute
		Public OrderAttributeAscending As Boolean
		Public OrderAttributeString as string
		Public Sub New(orderAttributeName As CustomerSalesRptViewDataReader.Attribute, orderAttributeAscending as Boolean)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = orderAttributeAscending
			Me.OrderAttributeString = attributeNames(CType(Me.OrderAttributeName, Int32))
		End Sub
		Public Sub New(orderAttributeName As CustomerSalesRptViewDataReader.Attribute)
			Me.OrderAttributeName = orderAttributeName
			Me.OrderAttributeAscending = true
			Me.OrderAttributeString = attributeNames(CType(Me.OrderAttributeName, Int32))
		End Sub
	End Class
	''' <summary>
	''' Builds the same text as the adapter's version. For example, [OrderID descending] gives "
	''' ORDER BY  T1.[OrderID] DESC", and an empty list gives "".
	''' </summary>
	Public Shared Function GetOrderString(ListOrder As ArrayList) As String
		Dim result As String = ""
		Dim strSeparator as string = ""
		If ListOrder.Count > 0 Then
			strSeparator = " ORDER BY "
		End If
		Dim liOrderAttribute As OrderAttribute
		For Each liOrderAttribute In ListOrder
			If liOrderAttribute.OrderAttributeAscending Then
				result = result + strSeparator + " " + liOrderAttribute.OrderAttributeString 
			Else
				result = result + strSeparator + " " + liOrderAttribute.OrderAttributeString + " DESC"
			End If
			strSeparator = ", "
		Next
		Return result
	End Function
	Private Shared attributeNames() As String = { _
	 "T1.[OrderID]", "T1.[OrderNo]", "T2.[CompanyName]", "T1.[OrderedDate]", "T1.[OrderInactive]"}

	Public Enum Attribute
		OrderID
		OrderNo
		CompanyName
		OrderedDate
		OrderInactive
	End Enum


    Public Sub New ()
        ' Initialize Order By
        Init_order_Orders()
        OrderString = CustomerSalesRptViewDataReader.GetOrderString(Me.Order)
    End Sub

	Private Sub init_reader()
		' Releases anything left from a previous Open. On the first Open the fields are Nothing,
		' and each close step checks for that.
		Dispose()
		OrdersSelect3 = Nothing
		connDefault = Nothing
		dsDefault = Nothing
		Initialize()
		' Sort keys added to Order since the last Open are applied here.
		OrderString = CustomerSalesRptViewDataReader.GetOrderString(Me.Order)
		dsDefault = New DataStore( _
			new Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
		' Re-armed so that the Dispose after this Open runs its release steps.
		m_Disposed = False
	End Sub

	Public Function Open (strCompanyName As String, dtStartOrderDate As DateTime, dtEndOrderDate As DateTime) As System.Data.IDataReader
		init_reader()


		connDefault = dsDefault.GetReadWriteConnection
		 cmOrdersSelect3 = connDefault.GetCommand(  "SELECT T1.[OrderID], T1.[OrderNo], T2.[CompanyName], T1.[OrderedDate], T1.[OrderInactive], T1.[CompanyID] FROM ([Orders] T1 LEFT JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) " & _
	         "WHERE " & Me.filterString & " " & _
	 " (T2.[CompanyName] like '%' + @strCompanyName + '%') AND (T1.[OrderedDate] >= @dtStartOrderDate and T1.[OrderedDate] <= @dtEndOrderDate) AND (T1.[OrderInactive] = 0)" & Me.orderString & "  "  , _
	       false)

		 If cmOrdersSelect3.IDbCommand.Parameters.Count = 0 Then
			 cmOrdersSelect3.IDbCommand.Parameters.Add(new SqlParameter("@strCompanyName", System.Data.SqlDbType.VarChar, 50))
			 cmOrdersSelect3.IDbCommand.Parameters.Add(new SqlParameter("@dtStartOrderDate", System.Data.SqlDbType.DateTime))
			 cmOrdersSelect3.IDbCommand.Parameters.Add(new SqlParameter("@dtEndOrderDate", System.Data.SqlDbType.DateTime))
		 End If

	    ' "ACME" becomes "ACME" plus 46 '%', matching names that contain ACME.
	    lV8strComp = StringUtil.PadRight(StringUtil.RTrim(strCompanyName), 50, "%")

		cmOrdersSelect3.SetParameter(0, lV8strComp)
		cmOrdersSelect3.SetParameterDateTimeObject(1, DirectCast(dtStartOrderDate, System.DateTime))
		cmOrdersSelect3.SetParameterDateTimeObject(2, DirectCast(dtEndOrderDate, System.DateTime))
		cmOrdersSelect3.ErrorMask = CType(1, ErrorMask)
		' With CloseConnection, closing the returned reader also closes its connection. The caller
		' owns the reader until Dispose.
		OrdersSelect3 = cmOrdersSelect3.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
		Return OrdersSelect3
	End Function

	' Dispose objects
	Public Sub Dispose() Implements IDisposable.Dispose
		' The flag lets the release steps run once per Open. The nested Finally blocks still close
		' the connection and run Cleanup if an earlier close throws.
		if not(m_Disposed) then
			m_Disposed=True
			Try
				If OrdersSelect3 IsNot Nothing Then OrdersSelect3.Close()
			Finally
				Try
					If connDefault IsNot Nothing Then connDefault.Close()
				Finally
					Cleanup()
				End Try
			End Try
		end if
	End Sub

	' Alias to Dispose
	Public Sub Close()
		Dispose()
	End Sub

	Public Property Order As ArrayList
		Get
			Return Me.orderArray
		End Get
		Set(ByVal Value As ArrayList)
			Me.orderArray = Value
		End Set
	End Property
	public property Filter as string
	Get
		Return Me.filterCondition
	End Get
	Set (ByVal whereCond as String ) 
	Me.filterCondition = whereCond
	Me.filterString = QueryHelper.AddFilterString(whereCond)
	End Set
	End Property
	Private Sub Init_order_Orders() 
		Me.Order = New ArrayList()
	End Sub
	Public Shared Function GetAttributeName(attribute As Attribute) As String
		Return attributeNames(CType(attribute, Integer))
	End Function
	Protected Sub Cleanup()
		' Only disposes the store; the field keeps its reference until init_reader clears it.
		If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub

	Private lV8strComp as string
	Private m_Disposed as Boolean
	Private connDefault As Deklarit.Data.ReadWriteConnection
	Private cmOrdersSelect3 As Deklarit.Data.ReadWriteCommand
	Private OrdersSelect3 As System.Data.IDataReader


	Private Sub Initialize()
		m_Disposed = False
		Me.lV8strComp = ""

    End Sub
 End class
