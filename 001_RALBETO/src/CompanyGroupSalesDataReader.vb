' Reads order line items for one company group whose orders were checked out within a date range,
' returning them as a forward-only data reader over a SQL Server query that joins order details
' with products, species, orders, employees, companies, groups, locations and freight companies.
' Callers may set Filter and Order first and then call Open, which rebuilds the data store and SQL
' each time, so those settings apply to the next Open. The Attribute enum, the attributeNames
' array and the SELECT column list share one ordering. The caller reads the returned reader and
' releases everything through Close or Dispose.
Option Strict Off

Option Explicit On 

Imports Deklarit.Data

''' <summary>
''' Owns one data store, connection, command and reader at a time; each Open releases the previous
''' set before creating a new one.
''' </summary>
Public Class CompanyGroupSalesDataReader
    Implements IDisposable 
    ''' <summary>
    ''' Raw text given to the Filter setter; filterString holds the version actually spliced into
    ''' the SQL.
    ''' </summary>
    Private filterCondition As String
    Private filterString    As String
    ''' <summary>
    ''' Only declared here; nothing in this class reads or writes it.
    ''' </summary>
    Private filterStringCond As String
    ''' <summary>
    ''' Cached ORDER BY clause, recomputed from orderArray in the constructor and at every Open.
    ''' </summary>
    Private orderString As String
    ''' <summary>
    ''' Expected to hold OrderAttribute items; any other item type fails the cast in GetOrderString.
    ''' </summary>
    Private orderArray As ArrayList
    ''' <summary>
    ''' Set when resources are released, so repeated Dispose or Close calls do nothing.
    ''' </summary>
    Private m_Disposed As Boolean
    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmOrdersDetailsSelect3 As ReadWriteCommand
    Private OrdersDetailsSelect3 As IDataReader

    ''' <summary>
    ''' Each member's ordinal indexes attributeNames and also equals the column ordinal of that
    ''' field in the reader returned by Open.
    ''' </summary>
    Public Enum Attribute As Integer
        OrderID
        EmployeeFirstName
        EmployeeLastName
        GroupID
        GroupName
        CompanyName
        CompanyTel
        CompanyTruckRunNo
        CompanyRebate
        CompanyDiscount
        OrderNo
        FreightCompanyDescription
        OrderAccountID
        OrderedDate
        OrderDiscount
        OrderCheckoutDate
        OrderPackaged
        OrderHalfPackaged
        OrdersLocationDescription
        OrderInactive
        OrderReady
        OrderExported
        ProductID
        ProductPLUCode
        ProductDescription
        SpecieDescription
        OrderItemWeightBased
        ItemUnitPrice
        OrderItemWeight
        OrderItemQuantity
    End Enum

    ''' <summary>
    ''' One sort key: the enum value, its direction, and the qualified column text looked up once at
    ''' construction.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        Public Sub New( _
            ByVal attributeName As Attribute, _
            ByVal isAscending As Boolean)
            Me.OrderAttributeName = attributeName
            Me.OrderAttributeAscending = isAscending
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
        Public Sub New( _
            ByVal attributeName As Attribute)
            Me.OrderAttributeName = attributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' With the fresh empty list, GetOrderString yields an empty string, so no ORDER BY is emitted
    ''' until Order is filled.
    ''' </summary>
    Public Sub New() 
        Init_order_Ordersdetails()
        orderString = GetOrderString(Me.Order)
    End Sub

    ''' <summary>
    ''' Must stay in the same order as the Attribute enum, because both GetAttributeName and
    ''' OrderAttribute index it by the enum's ordinal.
    ''' </summary>
    Private Shared attributeNames() As String = { _
        "T1.[OrderID]", "T5.[EmployeeFirstName]", "T5.[EmployeeLastName]",
        "T6.[GroupID]", "T7.[GroupName]", "T6.[CompanyName]", 
        "T6.[CompanyTel]", "T6.[CompanyTruckRunNo]", "T6.[CompanyRebate]",
        "T6.[CompanyDiscount]", "T4.[OrderNo]", "T9.[FreightCompanyDescription]",
        "T4.[OrderAccountID]", "T4.[OrderedDate]", "T4.[OrderDiscount]",
        "T4.[OrderCheckoutDate]", "T4.[OrderPackaged]", "T4.[OrderHalfPackaged]",
        "T8.[OrdersLocationDescription]", "T4.[OrderInactive]", "T4.[OrderReady]",
        "T4.[OrderExported]", "T1.[ProductID]", "T2.[ProductPLUCode]",
        "T2.[ProductDescription]", "T3.[SpecieDescription]", "T1.[OrderItemWeightBased]",
        "T1.[ItemUnitPrice]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]"}

    ''' <summary>
    ''' Dispose runs first so a reader, connection or store left from an earlier Open is closed. The
    ''' reset flag then lets the new resources be released later. The sort clause is rebuilt so
    ''' Order changes made since construction take effect.
    ''' </summary>
    Private Sub init_reader
        Dispose()
        Initialize()
        orderString = GetOrderString(Me.Order)
        dsDefault = New DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = false
    End Sub

    ''' <summary>
    ''' Both dates are inclusive bounds on the checkout date. Although Company is a LEFT JOIN, the
    ''' group test in WHERE drops any order without a matching company, because a null GroupID never
    ''' equals the parameter. The first 30 columns follow the Attribute enum, and six key and cost
    ''' columns follow at ordinals 30 to 35.
    ''' </summary>
    Public Function Open(ByVal dteStartCheckoutDate As Date,ByVal dteEndCheckoutDate As Date,ByVal lngGroupID As Integer) As IDataReader

        Call init_reader()
        connDefault = dsDefault.GetReadWriteConnection() 
        ' The filter text is placed directly after WHERE and before the date condition, and the
        ' sort clause goes at the very end. A filter therefore has to join validly with the
        ' condition that follows it.
        cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T1.[OrderID]" +
                                                                       ", T5.[EmployeeFirstName]" +
                                                                       ", T5.[EmployeeLastName]" +
                                                                       ", T6.[GroupID]" +
                                                                       ", T7.[GroupName]" +
                                                                       ", T6.[CompanyName]" +
                                                                       ", T6.[CompanyTel]" +
                                                                       ", T6.[CompanyTruckRunNo]" +
                                                                       ", T6.[CompanyRebate]" +
                                                                       ", T6.[CompanyDiscount]" +
                                                                       ", T4.[OrderNo]" +
                                                                       ", T9.[FreightCompanyDescription]" +
                                                                       ", T4.[OrderAccountID]" +
                                                                       ", T4.[OrderedDate]" +
                                                                       ", T4.[OrderDiscount]" +
                                                                       ", T4.[OrderCheckoutDate]" +
                                                                       ", T4.[OrderPackaged]" +
                                                                       ", T4.[OrderHalfPackaged]" +
                                                                       ", T8.[OrdersLocationDescription]" +
                                                                       ", T4.[OrderInactive]" +
                                                                       ", T4.[OrderReady]" +
                                                                       ", T4.[OrderExported]" +
                                                                       ", T1.[ProductID]" +
                                                                       ", T2.[ProductPLUCode]" +
                                                                       ", T2.[ProductDescription]" +
                                                                       ", T3.[SpecieDescription]" +
                                                                       ", T1.[OrderItemWeightBased]" +
                                                                       ", T1.[ItemUnitPrice]" +
                                                                       ", T1.[OrderItemWeight]" +
                                                                       ", T1.[OrderItemQuantity]" +
                                                                       ", T4.[EmployeeID]" +
                                                                       ", T4.[CompanyID]" +
                                                                       ", T4.[OrdersLocationID]" +
                                                                       ", T4.[FreightCompanyID]" +
                                                                       ", T2.[SpecieCode]" +
                                                                       ", T2.[ProductCost] FROM (((((((([OrdersDetails] T1 " +
                                                                       "INNER JOIN [Product] T2 " +
                                                                       "ON T2.[ProductID] = T1.[ProductID]) " +
                                                                       "LEFT JOIN [Specie] T3 " +
                                                                       "ON T3.[SpecieCode] = T2.[SpecieCode]) " +
                                                                       "INNER JOIN [Orders] T4 " +
                                                                       "ON T4.[OrderID] = T1.[OrderID]) " +
                                                                       "INNER JOIN [Employee] T5 " +
                                                                       "ON T5.[EmployeeID] = T4.[EmployeeID]) " +
                                                                       "LEFT JOIN [Company] T6 " +
                                                                       "ON T6.[CompanyID] = T4.[CompanyID]) " +
                                                                       "LEFT JOIN [Group] T7 " +
                                                                       "ON T7.[GroupID] = T6.[GroupID]) " +
                                                                       "LEFT JOIN [OrdersLocation] T8 " +
                                                                       "ON T8.[OrdersLocationID] = T4.[OrdersLocationID]) " +
                                                                       "LEFT JOIN [FreightCompany] T9 " +
                                                                       "ON T9.[FreightCompanyID] = T4.[FreightCompanyID]) WHERE " +
                                                                       filterString + "  (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T6.[GroupID] = @lngGroupID)" +
                                                                       orderString + "  ",
                                                                       false)
        ' Parameters are added only when the command has none, then bound by position, so the Add
        ' order (start, end, group) must keep matching indexes 0, 1 and 2 below.
        if cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 then 
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(new System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime)) 
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(new System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime)) 
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(new System.Data.SqlClient.SqlParameter("@lngGroupID", System.Data.SqlDbType.Int)) 
        end if
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(0,dteStartCheckoutDate)
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(1,dteEndCheckoutDate)
        cmOrdersDetailsSelect3.SetParameter(2,lngGroupID)

        cmOrdersDetailsSelect3.ErrorMask = CType(1, ErrorMask)

        ' CloseConnection ties the connection's lifetime to the reader, so closing the returned
        ' reader also closes the connection.
        OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Open = OrdersDetailsSelect3
    End Function

    ''' <summary>
    ''' The nested Finally blocks make sure the connection close and the store disposal still run if
    ''' closing the reader throws.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            try
                If OrdersDetailsSelect3 IsNot Nothing Then OrdersDetailsSelect3.Close
            finally
                try
                    If connDefault IsNot Nothing Then connDefault.Close
                finally
                    Cleanup
                end try
            end try
        End If
    End Sub

    ''' <summary>
    ''' Same as Dispose; callers can use whichever name reads better.
    ''' </summary>
    Public Sub Close  
        Dispose 
    End Sub

    Public Property Order() As ArrayList
        Get
            Order = orderArray
        End Get
        Set( _
            BYVal theValue As ArrayList)
            orderArray = theValue
        End Set
    End Property

    ''' <summary>
    ''' Example: OrderNo ascending then OrderedDate descending gives " ORDER BY  T4.[OrderNo],
    ''' T4.[OrderedDate] DESC". An empty list gives "". A Nothing list throws at the Count check,
    ''' and so would Open, because it calls this with Order.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim orderString As String = ""
        Dim separateString As String = ""
        Dim currentAttribute As OrderAttribute

        if ListOrder.Count > 0 then separateString = " ORDER BY "
        For Each currentAttribute In ListOrder
            if currentAttribute.OrderAttributeAscending then
                orderString = orderString + separateString + " " + _
                        currentAttribute.OrderAttributeString
            Else
                orderString = orderString + separateString + " " + _
                        currentAttribute.OrderAttributeString + " DESC"
            End If
            ' After the first key, each later key is joined with a comma instead of the ORDER BY
            ' keyword.
            separateString = ", "
        Next
        Return orderString
    End Function
    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set( _
            BYval theValue As String )
            filterCondition = theValue
            ' The derived string is computed once here, so Open sees only the value from the
            ' latest assignment.
            filterString = QueryHelper.AddFilterString( filterCondition )
        End Set
    End Property

    Private Sub Init_order_Ordersdetails
        Order = new ArrayList
    End Sub

    Public Shared Function GetAttributeName( _
            ByVal attributeValue As Attribute) As String
        ' An integer cast to Attribute outside 0 to 29 throws an index-out-of-range exception.
        GetAttributeName = attributeNames(attributeValue)
    End Function

    ''' <summary>
    ''' Called last in Dispose so the store is released after its connection and reader.
    ''' </summary>
    Protected Overloads Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose
    End Sub

    ''' <summary>
    ''' Clears the flag so the resources opened next can be released by a later Dispose.
    ''' </summary>
    Private Overloads Sub Initialize()
        m_Disposed = false
    End Sub

End Class
