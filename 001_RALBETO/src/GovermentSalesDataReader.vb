' Runs one parameterised SQL query that joins order lines with their products, orders and the
' orders' companies, and returns an open data reader over the rows for a checkout-date range and
' company group. Callers may first set Order, a list of OrderAttribute sort keys, and Filter,
' extra WHERE text. Open then rebuilds the ORDER BY clause from that list and creates a fresh
' DataStore. Dispose closes the reader and the connection and disposes the store, and Open runs
' Dispose before each query, so each instance holds at most one open reader at a time.
Imports System.Data.SqlClient
Imports Deklarit.Data

Public Class GovermentSalesDataReader
    Implements IDisposable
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

    Public Sub New()
        ' The order list starts empty, so orderString starts as "" and the query is unsorted until
        ' Order gets entries.
        init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub

    Private Sub init_reader()
        ' Dispose runs first to release any reader, connection and store left by an earlier Open,
        ' and the flag is then reset so the next Dispose acts again.
        Dispose()
        Initialize()
        ' The clause is rebuilt here so sort keys added to Order after construction are applied.
        orderString = GetOrderString(Order)
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngGroupID As Integer) As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        ' The Filter text is placed just before the fixed date-range and group conditions. If
        ' Filter was never set, filterString is Nothing, which VB joins as empty text.
        cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[CompanyID], T4.[CompanyName], T4.[CompanyTel], T4.[CompanyEmailAddress], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[OrderItemWeightBased], T1.[OrderItemType], T2.[ProductTypeOrder], T2.[ProductTax], T1.[ItemUnitPrice], T2.[ProductPrice], T4.[GroupID], T3.[OrderCheckoutDate] FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID]) WHERE " & filterString & " " & " (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T4.[GroupID] = @lngGroupID)" & orderString & " " & " ", False)
        ' Parameters are added only when the command has none, and Add's order fixes the indexes 0
        ' to 2 used just below.
        If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngGroupID", SqlDbType.Int))
        End If
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        cmOrdersDetailsSelect3.SetParameter(2, lngGroupID)
        cmOrdersDetailsSelect3.ErrorMask = ErrorMask.ReturnNoRows
        ' CloseConnection makes closing the returned reader also close its connection.
        OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return OrdersDetailsSelect3
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag makes repeated calls do nothing. The nested Finally blocks still close the
        ' connection and dispose the store if closing the reader throws.
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If OrdersDetailsSelect3 IsNot Nothing Then OrdersDetailsSelect3.Close()
            Finally
                Try
                    If connDefault IsNot Nothing Then connDefault.Close()
                Finally
                    Cleanup()
                End Try
            End Try
        End If
    End Sub


    Public Sub Close()
        Me.Dispose()
    End Sub

    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal value As ArrayList)
            orderArray = value
        End Set
    End Property

    ''' <summary>
    ''' Each member's value is its index in attributeNames, so the two must stay in the same order.
    ''' GroupID and OrderCheckoutDate are selected but have no member, so they cannot be sort keys.
    ''' </summary>
    Public Enum Attribute
        OrderID
        OrderAccountID
        OrderNo
        CompanyID
        CompanyName
        CompanyTel
        CompanyEmailAddress
        ProductID
        ProductPLUCode
        ProductDescription
        OrderItemWeight
        OrderItemQuantity
        OrderItemWeightBased
        OrderItemType
        ProductTypeOrder
        ProductTax
        ItemUnitPrice
        ProductPrice

    End Enum

    Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub

        Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Example: OrderNo ascending then ProductPrice descending gives " ORDER BY  T3.[OrderNo],
    ''' T2.[ProductPrice] DESC". An empty list gives "", and Nothing throws on Count.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim orderString As String
        Dim orderStringComma As String
        orderString = ""
        orderStringComma = ""
        If ListOrder.Count > 0 Then
            orderStringComma = " ORDER BY "
        End If
        ' Every item must be an OrderAttribute; any other type fails the For Each cast.
        For Each criteria As OrderAttribute In ListOrder
            If criteria.OrderAttributeAscending = True Then
                orderString = orderString & orderStringComma & " " & criteria.OrderAttributeString
            Else
                orderString = orderString & orderStringComma & " " & criteria.OrderAttributeString & " DESC"
            End If
            ' Only the first key gets the ORDER BY prefix; later keys get a comma.
            orderStringComma = ", "
        Next
        Return orderString
    End Function

    Public Property Filter() As String
        Set(ByVal filterCondition As String)
            Me.filterCondition = filterCondition
            ' Only the processed form is used in the query, while the getter returns the raw text.
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
        Get
            Return filterCondition
        End Get
    End Property

    ''' <summary>
    ''' The 18 column expressions use the aliases T1 to T4 from the query in Open.
    ''' </summary>
    Private Shared attributeNames() As String = {"T1.[OrderID]", "T3.[OrderAccountID]", "T3.[OrderNo]", "T3.[CompanyID]", "T4.[CompanyName]", "T4.[CompanyTel]", "T4.[CompanyEmailAddress]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]", "T1.[OrderItemWeightBased]", "T1.[OrderItemType]", "T2.[ProductTypeOrder]", "T2.[ProductTax]", "T1.[ItemUnitPrice]", "T2.[ProductPrice]"}

    Private Sub init_order_Ordersdetails()
        Order = New ArrayList
    End Sub

    Public Shared Function GetAttributeName(ByVal attribute As GovermentSalesDataReader.Attribute) As String
        Return attributeNames(attribute)
    End Function

    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub
End Class
