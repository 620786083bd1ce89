Imports System.Data
Imports Deklarit.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System
Imports System.Collections
 
''' <summary>
''' Forward-only reader over zero-quantity, zero-weight order lines. Set Filter and Order before
''' Open, then call Close or Dispose to release the reader, connection and store.
''' </summary>
Public Class OrderZeroProductsDataReader
    Implements System.IDisposable

    ''' <summary>
    ''' A filter condition
    ''' </summary>

    Private filterCondition As String

    ''' <summary>
    ''' A filter string that is part of an SQL query
    ''' </summary>

    Private filterString As String

    ''' <summary>
    ''' A filter string that is part of an SQL query and includes start&apos;preserve beginning&apos; condition
    ''' </summary>

    Private filterStringCond As String

    ''' <summary>
    ''' An order by string that is passed to the SQL query
    ''' </summary>

    Private orderString As String

    ''' <summary>
    ''' An array list containing order attributes
    ''' </summary>

    Private orderArray As ArrayList

    ''' <summary>
    ''' Constructs an object of <see cref="OrderZeroProductsDataReader"></see> class
    ''' </summary>
    Public Sub New()
        Init_order_Ordersdetails
        orderString = GetOrderString(Order)
  
  
    End Sub

    Private m_Disposed As Boolean
    Private Sub init_reader()
        If Not dsDefault Is Nothing Then Dispose
        Initialize
        ' The sort string is rebuilt on every Open, so Order changes made after construction
        ' still take effect.
        orderString = GetOrderString(Order)
  
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
  
        ' Resetting the flag lets Dispose run again after a later Open.
        m_Disposed = False
    End Sub
    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmOrdersDetailsSelect3 As Deklarit.Data.ReadWriteCommand
    Private OrdersDetailsSelect3 As System.Data.IDataReader
    Public Function Open(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As System.Data.IDataReader
        init_reader
        connDefault = dsDefault.GetReadWriteConnection
  
        ' The caller's filter text goes straight after WHERE with nothing between it and the
        ' date condition. If Filter was never set, the string is Nothing, VB concatenates it
        ' as empty, and WHERE starts with the date range. Both date bounds are inclusive, so
        ' an end value at midnight leaves out rows checked out later that day.
        cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[OrderedDate], T3.[OrderCheckoutDate], T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[CompanyID], T5.[CompanyName], T5.[CompanyTel], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemQuantity], T1.[OrderItemType], T1.[OrderItemNote], T1.[OrderItemWeight], T1.[OrderItemQuantity], T3.[EmployeeID] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " + filterString + "  (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[OrderItemQuantity] = 0) AND (T1.[OrderItemWeight] = 0)" + orderString + "  ", false)
  
        ' Parameters are added only when the command has none, and they are then filled by
        ' position, so the Add order must stay start date, then end date.
        If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(new SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(new SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
        End If
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
  
        cmOrdersDetailsSelect3.ErrorMask = Deklarit.Data.ErrorMask.ModifiedCriteria
        ' CloseConnection makes closing the returned reader close the connection as well.
        OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return OrdersDetailsSelect3
    End Function

    ''' <summary>
    ''' Disposes the component
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If not m_Disposed then
            m_Disposed = True
            ' The nested Finally blocks let the connection close and the store be disposed
            ' even if an earlier close throws.
            Try
                If Not OrdersDetailsSelect3 Is Nothing Then OrdersDetailsSelect3.Close
            Finally
                Try
        
                    If Not connDefault Is Nothing Then connDefault.Close
                Finally 
                    Cleanup
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Closes the DataReader
    ''' </summary>
    Public Sub Close()
        ' The same as Dispose, so calling it a second time before another Open does nothing.
        Dispose
    End Sub

    ''' <summary>
    ''' An ArrayList of order attributes
    ''' </summary>
    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set
            orderArray = value
        End Set
    End Property

    ''' <summary>
    ''' Converts an ArrayList of order attributes as OrderAttribute objects into a String 
    ''' that can be used as an OrderBy clause in an SQL statement 
    ''' </summary>
    ''' <param name="ListOrder">An ArrayList containing order attributes</param>
    ''' <returns>An order string (e.g., ORDER BY attribute1 DESC, attribute2) that sorts the record set</returns>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        ' Example: ascending OrderNo, then descending CompanyName, gives " ORDER BY
        ' T3.[OrderNo],  T5.[CompanyName] DESC". An empty list gives "", which leaves the
        ' query unsorted.
        Dim OrderString As String = ""
        Dim OrderPredicate As String = ""
        If ListOrder.Count > 0 Then
            ' The leading space matters because the result is appended directly after the last
            ' WHERE condition.
            OrderPredicate = " ORDER BY "
        End If
        Dim c As OrderAttribute
        Dim i As IEnumerator = ListOrder.GetEnumerator
        Do While i.MoveNext
            ' Items that are not OrderAttribute make CType throw InvalidCastException.
            c = CType(i.Current, OrderAttribute)
            If c.OrderAttributeAscending Then
                OrderString = OrderString + OrderPredicate + " " + c.OrderAttributeString
            Else
                OrderString = OrderString + OrderPredicate + " " + c.OrderAttributeString + " DESC"
            End If
            ' Every item after the first is joined with a comma instead of repeating ORDER BY.
            OrderPredicate =", "
        Loop
        Return OrderString
    End Function

    ''' <summary>
    ''' Gets or sets a filter condition
    ''' </summary>
    ''' <example>T1.ItemCode = 'Code1' AND T2.ItemId &gt; 1</example>
    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set
            filterCondition = value
            ' The SQL fragment is rebuilt only here, so a filter must be assigned through this
            ' property to be used.
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    Private Sub Init_order_Ordersdetails()
        Order = new ArrayList
    End Sub
  public enum Attribute
        OrderID
        OrderAccountID
        OrderNo
        OrderedDate
        OrderCheckoutDate
        EmployeeFirstName
        EmployeeLastName
        CompanyID
        CompanyName
        CompanyTel
        ProductID
        ProductPLUCode
        ProductDescription
        ItemQuantity
        OrderItemType
        OrderItemNote
        OrderItemWeight
        OrderItemQuantity
    End Enum

  ''' <summary>
  ''' Indexed by the integer value of Attribute, so entries must stay in the same order as the
  ''' enum. EmployeeID is selected but has no entry here, so it cannot be used for sorting.
  ''' </summary>
  Private Shared attributeNames() As String = { "T1.[OrderID]", "T3.[OrderAccountID]", "T3.[OrderNo]", "T3.[OrderedDate]", "T3.[OrderCheckoutDate]", "T4.[EmployeeFirstName]", "T4.[EmployeeLastName]", "T3.[CompanyID]", "T5.[CompanyName]", "T5.[CompanyTel]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T1.[ItemQuantity]", "T1.[OrderItemType]", "T1.[OrderItemNote]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]" }
  
  Public Shared Function GetAttributeName(ByVal attribute as Attribute) As String
     Return attributeNames(CInt(attribute))
  End Function

    Protected Sub Cleanup()
        If Not dsDefault Is Nothing Then dsDefault.Dispose
    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub

    ''' <summary>
    ''' A class that represents an order attribute to be used for sorting the DataReader
    ''' </summary>
    Public class OrderAttribute
        ''' <summary>
        ''' An attribute of <see cref="OrderZeroProductsDataReader"></see> class 
        ''' that will be used to sort the data
        ''' </summary>
        Public OrderAttributeName As Attribute
        ''' <summary>
        ''' If True then the order attribute will be sorted in ascending order; if False, it will be sorted in descending order
        ''' </summary>
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
  
        ''' <summary>
        ''' Constructs an OrderAttribute class that represents an order attribute. 
        ''' </summary>
        ''' <param name="orderAttributeName">An attribute of <see cref="OrderZeroProductsDataReader"></see> class 
        ''' that will be used to sort the data</param>
        ''' <param name="orderAttributeAscending">If True then the order attribute will be sorted in ascending order; if False, it will be sorted in descending order</param>
        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            ' The column text is fixed here from attributeNames. Changing OrderAttributeName
            ' later does not update it.
            Me.OrderAttributeString = attributeNames(cint(Me.OrderAttributeName))
        End Sub
  
        ''' <summary>
        ''' Constructs an OrderAttribute class that represents an order attribute. 
        ''' </summary>
        ''' <param name="orderAttributeName">An attribute of <see cref="OrderZeroProductsDataReader"></see> class 
        ''' that will be used to sort the data</param>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            ' Ascending is the default when no direction is given.
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(cint(Me.OrderAttributeName))
        End Sub
  
    End Class
End Class
