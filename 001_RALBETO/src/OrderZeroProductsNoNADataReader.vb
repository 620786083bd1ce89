' Runs a reporting query over SQL Server for order lines in a checkout-date range whose note
' contains both "Not Available" and "N/A" and whose quantity and weight are zero, and hands the
' caller a live data reader. Column, product, order, employee and company data come from one
' joined SELECT. An optional filter and a list of OrderAttribute sort keys are turned into SQL
' fragments, and Open splices them into that SELECT. Each Open builds a fresh DataStore and
' connection. Dispose, or Close, releases the reader, the connection and the store in that order.
Imports System
Imports Deklarit.Data

Public Class OrderZeroProductsNoNADataReader
    Implements IDisposable

    ''' <summary>
    ''' Member order must match attributeNames exactly, because each value is used directly as an
    ''' index into that array.
    ''' </summary>
    Public Enum Attribute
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
    ''' Qualified column names per Attribute, with aliases T1 to T5 taken from the SELECT in Open,
    ''' so they can be dropped straight into an ORDER BY clause.
    ''' </summary>
    Private Shared attributeNames() As String = New String() {"T1.[OrderID]", "T3.[OrderAccountID]", "T3.[OrderNo]", "T3.[OrderedDate]", "T3.[OrderCheckoutDate]", "T4.[EmployeeFirstName]", "T4.[EmployeeLastName]", "T3.[CompanyID]", "T5.[CompanyName]", "T5.[CompanyTel]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T1.[ItemQuantity]", "T1.[OrderItemType]", "T1.[OrderItemNote]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]"}

    ''' <summary>
    ''' One sort key, with its SQL column text resolved once at construction from the enum value.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
            Me.OrderAttributeName = attributeName
            Me.OrderAttributeAscending = ascending
            Me.OrderAttributeString = OrderZeroProductsNoNADataReader.attributeNames(Me.OrderAttributeName)
        End Sub

        Public Sub New(ByVal attributeName As Attribute)
            Me.OrderAttributeName = attributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = OrderZeroProductsNoNADataReader.attributeNames(Me.OrderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Only the sort list is prepared here; no database work happens until Open.
    ''' </summary>
    Public Sub New()
        Init_order_Ordersdetails()
        Me.orderString = OrderZeroProductsNoNADataReader.GetOrderString(Me.Order)
    End Sub

    Private Sub init_reader()
        'CodeGen will put initialization code for your Data Tier here
        Initialize()
        ' The sort text is rebuilt from the current Order list, so keys added after construction
        ' still take effect on the next Open.
        Me.orderString = OrderZeroProductsNoNADataReader.GetOrderString(Me.Order)

        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)

        m_Disposed = False
    End Sub

    Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As System.Data.IDataReader
        ' A store left by an earlier Open is released first. If Dispose already ran, this call
        ' does nothing, and init_reader then replaces the store anyway.
        If Not Me.dsDefault Is Nothing Then Dispose()
        init_reader()
        Me.connDefault = Me.dsDefault.GetReadWriteConnection()
        ' The filter text goes before the fixed conditions and the ORDER BY text after them. The
        ' LEFT JOIN keeps lines whose order has no matching company, giving null company columns.
        Me.cmOrdersDetailsSelect3 = Me.connDefault.GetCommand("SELECT T1.[OrderID], T3.[OrderAccountID], T3.[OrderNo], T3.[OrderedDate], T3.[OrderCheckoutDate], T4.[EmployeeFirstName], T4.[EmployeeLastName], T3.[CompanyID], T5.[CompanyName], T5.[CompanyTel], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemQuantity], T1.[OrderItemType], T1.[OrderItemNote], T1.[OrderItemWeight], T1.[OrderItemQuantity], T3.[EmployeeID] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " & Me.filterString & "  (T3.[OrderCheckoutDate] >= @dteStartCheckoutDate and T3.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[OrderItemNote] like '%Not Available%') AND (T1.[OrderItemNote] like '%N/A%') AND (T1.[OrderItemQuantity] = 0) AND (T1.[OrderItemWeight] = 0)" & Me.orderString & "  ", False)

        ' Parameters are added only when the command has none, so a command that already carries
        ' them is not given duplicates. Indexes 0 and 1 below follow this Add order.
        If Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
            Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        Me.cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        Me.cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        Me.cmOrdersDetailsSelect3.ErrorMask = Deklarit.Data.ErrorMask.ReaderAlreadyOpened
        ' CloseConnection makes closing the returned reader also close the connection.
        Me.OrdersDetailsSelect3 = Me.cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)

        Return Me.OrdersDetailsSelect3
    End Function

    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmOrdersDetailsSelect3 As Deklarit.Data.ReadWriteCommand
    Private OrdersDetailsSelect3 As System.Data.IDataReader

    ''' <summary>
    ''' The flag is set before any release, so a second call is a no-op. The nested Finally blocks
    ''' still close the connection and dispose the store if closing the reader throws.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If Not Me.OrdersDetailsSelect3 Is Nothing Then Me.OrdersDetailsSelect3.Close()
            Finally
                Try
                    If Not Me.connDefault Is Nothing Then Me.connDefault.Close()
                Finally
                    Cleanup()
                End Try
            End Try
        End If
    End Sub

    Public Sub Close()
        Dispose()
    End Sub

    Public Property [Order]() As System.Collections.ArrayList
        Get
            Return Me.orderArray
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            Me.orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the ORDER BY tail. For example, OrderNo ascending then OrderedDate descending gives "
    ''' ORDER BY  T3.[OrderNo],  T3.[OrderedDate] DESC". An empty list gives "", so the query is
    ''' left unsorted.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As System.Collections.ArrayList) As String
        Dim returnString As String = ""
        Dim separator As String = ""

        If ListOrder.Count > 0 Then
            separator = " ORDER BY "
        End If

        Dim attribOrder As OrderAttribute
        For Each attribOrder In ListOrder
            If attribOrder.OrderAttributeAscending = True Then
                returnString = returnString & separator & " " & attribOrder.OrderAttributeString
            Else
                returnString = returnString & separator & " " & attribOrder.OrderAttributeString & " DESC"
            End If
            ' Every key after the first is joined with a comma rather than the ORDER BY keyword.
            separator = ", "
        Next attribOrder
        Return returnString
    End Function

    Public Property Filter() As String
        Get
            Return Me.filterCondition
        End Get
        Set(ByVal Value As String)
            Me.filterCondition = Value
            Me.filterString = QueryHelper.AddFilterString(Me.filterCondition)
        End Set
    End Property

    Private Sub Init_order_Ordersdetails()
        Me.Order = New System.Collections.ArrayList
    End Sub

    Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
        Return attributeNames(attributeValue)
    End Function

    Protected Sub Cleanup()
        ' The store is disposed but not set to Nothing, which is why Open still sees it and calls
        ' Dispose before creating a new one.
        If Not dsDefault Is Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub

    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    Private orderString As String
    Private orderArray As System.Collections.ArrayList
    Private m_Disposed As Boolean

    Private dsDefault As DataStore
End Class
