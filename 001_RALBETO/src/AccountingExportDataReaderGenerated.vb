Imports Deklarit.Data

Imports System.Data.SqlClient

Public Class AccountingExportDataReader
    Implements IDisposable
Private filterCondition As String
Private filterString As String
Private filterStringCond As String
Private orderString As String
Private orderArray As ArrayList
Private m_Disposed As Boolean

Private dsDefault As DataStore
Private connDefault As ReadWriteConnection

Dim cmOrdersSelect3 As ReadWriteCommand
Dim OrdersSelect3 As IDataReader
''' <summary>
''' Indexed by the ordinal of the Attribute enum, so entry k must be the column for the k-th enum
''' member: OrderID (0) gives T1.[OrderID] and OrderExported (14) gives T1.[OrderExported].
''' </summary>
Private Shared attributeNames() As String = New String(){"T1.[OrderID]", "T1.[OrderAccountID]", "T1.[OrderNo]", "T1.[OrderedDate]", "T1.[OrderCheckoutDate]", "T3.[CompanyCode]", "T3.[CompanyName]", "T3.[CompanyTruckRunNo]", "T2.[EmployeeFirstName]", "T2.[EmployeeLastName]", "T1.[OrderPackaged]", "T1.[OrderHalfPackaged]", "T1.[OrderReady]", "T1.[OrderInactive]", "T1.[OrderExported]"}
    

    ''' <summary>
    ''' Starts with an empty sort list, so orderString is "" and no ORDER BY is added until entries
    ''' go into Order.
    ''' </summary>
    Sub New()
        Me.Init_order_Orders()
orderString = GetOrderString(Me.Order)
    End Sub
    
    ''' <summary>
    ''' Lets one instance be opened again: any earlier store, reader and connection are released
    ''' first, and the sort is rebuilt so changes to Order since construction take effect.
    ''' </summary>
    Private Sub init_reader()
        If dsDefault IsNot Nothing Then Dispose()
        Initialize
        orderString = GetOrderString(Me.Order)
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    ''' <summary>
    ''' Both dates are inclusive bounds on OrderCheckoutDate. Each call replaces the result of the
    ''' previous one.
    ''' </summary>
    Public function Open(dteStartCheckoutDate As DateTime, dteEndCheckoutDate As DateTime) As System.Data.IDataReader
        init_reader
        connDefault = dsDefault.GetReadWriteConnection()
        ' filterString is pasted straight in front of the date condition. An unset filter adds
        ' nothing, but a set one must end in a connector for the WHERE clause to parse. The
        ' Employee inner join drops orders without a matching employee. The Company left join
        ' keeps orders without a company, with null company columns.
        cmOrdersSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T1.[OrderAccountID], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T3.[CompanyCode], T3.[CompanyName], T3.[CompanyTruckRunNo], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderReady], T1.[OrderInactive], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + "  T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" + Me.orderString + "  ", False)
        ' Parameters are filled by position below, so they must be added in this order: start
        ' date, then end date.
        If (cmOrdersSelect3.IDbCommand.Parameters.Count = 0) Then
            cmOrdersSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
        End If 
        cmOrdersSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        cmOrdersSelect3.ErrorMask = ErrorMask.connection
        ' With CloseConnection, closing the returned reader also closes the connection. Disposing
        ' this object still releases the data store.
        OrdersSelect3 = cmOrdersSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        return OrdersSelect3
    End Function

''' <summary>
''' The nested Finally blocks close the connection and run Cleanup even if closing the reader
''' throws. The flag makes later calls do nothing.
''' </summary>
Public Sub Dispose() Implements IDisposable.Dispose
If Not m_Disposed Then
m_Disposed = True
Try
	If OrdersSelect3 IsNot Nothing Then OrdersSelect3.Close()
Finally
	Try
If connDefault IsNot Nothing Then connDefault.Close()
	Finally
		Cleanup
	End Try
End Try
End If
End Sub

Public Sub Close()
Dispose
End Sub

Public Property Order() As System.Collections.ArrayList
Get
Return orderArray
End Get
Set
orderArray = Value
End Set
End Property

''' <summary>
''' Example: OrderNo ascending, then CompanyName descending, gives " ORDER BY  T1.[OrderNo],
''' T3.[CompanyName] DESC". An empty list gives "".
''' </summary>
Public Shared Function GetOrderString(ListOrder As ArrayList) As String
Dim stOrder As String = ""
Dim stCondition As String = ""
If (ListOrder.Count > 0) Then stCondition = " ORDER BY "

Dim orderAttr As OrderAttribute
For Each orderAttr In ListOrder
If (orderAttr.OrderAttributeAscending) Then
	stOrder = stOrder + stCondition + " " + orderAttr.OrderAttributeString
Else
	stOrder = stOrder + stCondition + " " + orderAttr.OrderAttributeString + " DESC"
End If
stCondition = ", "
Next
Return stOrder
End Function 'GetOrderString

''' <summary>
''' The query is built only in Open, so a new filter applies from the next Open.
''' </summary>
Public Property Filter As String
Get
Return filterCondition
End Get
Set (Value As String)
filterCondition = Value
filterString = QueryHelper.AddFilterString(filterCondition)
End Set
End Property

Private Sub Init_order_Orders()
Order = new ArrayList()
End Sub

Public Shared Function GetAttributeName(attribute As Attribute) As String
Return attributeNames(attribute)
End Function 'GetAttributeName

protected Sub Cleanup()
If dsDefault IsNot Nothing Then dsDefault.Dispose()
End Sub

Private Sub Initialize()
m_Disposed = false
End Sub

Public Class OrderAttribute
Public OrderAttributeName As Attribute
Public OrderAttributeAscending As Boolean
Public OrderAttributeString As String

''' <summary>
''' Resolves the column text once at construction, so GetOrderString can use it directly.
''' </summary>
Public Sub New(orderAttributeName As Attribute, orderAttributeAscending As Boolean)
Me.OrderAttributeName = orderAttributeName
Me.OrderAttributeAscending = orderAttributeAscending
OrderAttributeString = AccountingExportDataReader.attributeNames(Me.OrderAttributeName)
End Sub

''' <summary>
''' Sorts ascending by default.
''' </summary>
Public Sub New(orderAttributeName As Attribute)
Me.OrderAttributeName = orderAttributeName
Me.OrderAttributeAscending = true
OrderAttributeString = AccountingExportDataReader.attributeNames(Me.OrderAttributeName)
End Sub
End Class

''' <summary>
''' The member order must match attributeNames, because the ordinal is used as the array index.
''' </summary>
Public Enum Attribute
OrderID
OrderAccountID
OrderNo
OrderedDate
OrderCheckoutDate
CompanyCode
CompanyName
CompanyTruckRunNo
EmployeeFirstName
EmployeeLastName
OrderPackaged
OrderHalfPackaged
OrderReady
OrderInactive
OrderExported
End Enum

End Class
