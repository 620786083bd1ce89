''' <summary>
''' Runs a SQL Server query that joins order detail rows with their product, product type, packaging
''' and order, plus company data where present, limited to an inclusive checkout-date range, and
''' returns an open data reader over the result. Callers may set Filter and Order before calling
''' Open. Filter is turned into a WHERE fragment by a library helper, and Order, a list of
''' OrderAttribute entries, becomes an ORDER BY clause when Open runs. Open first disposes any
''' earlier reader and connection, then builds a fresh data store from the configured connection
''' string. Dispose, also reached through Close, closes the reader, then the connection, then
''' disposes the store, with each step in a Finally so a failure still runs the later ones.
''' </summary>
Public Class OrderDataDetailsDateRangeDataReader
    Implements IDisposable


#Region "Enums"
    ''' <summary>
    ''' Each value is used as an index into attributeNames, so the two must stay in the same order,
    ''' entry for entry; both hold 21 entries.
    ''' </summary>
    Public Enum Attribute
        OrderID
        OrderCheckoutDate
        ProductID
        ProductPLUCode
        ProductDescription
        CyhperType
        CompanyTypeDesc
        ProductType
        ProductPackaging
        OrderItemWeightBased
        OrderItemType
        ItemUnitPrice
        ItemQuantity
        OrderItemWeight
        OrderItemQuantity
        ProductPick
        PriceChangeReason
        OrderItemNote
        InPickingList
        OrderDetailsID
        OrderItemPickInfo
    End Enum
#End Region


#Region "OrderAttribute"


    ''' <summary>
    ''' One sort key. OrderAttributeString is copied from attributeNames at construction, so
    ''' ItemUnitPrice becomes T1.[ItemUnitPrice].
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeNameValue As Attribute, ByVal orderAttributeAscendingValue As Boolean)
            OrderAttributeName = orderAttributeNameValue
            OrderAttributeAscending = orderAttributeAscendingValue
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub

        ''' <summary>
        ''' With no direction given, the key sorts ascending.
        ''' </summary>
        Public Sub New(ByVal orderAttributeNameValue As Attribute)
            OrderAttributeName = orderAttributeNameValue
            OrderAttributeAscending = True
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub
    End Class


#End Region


#Region "Constructors"


    ''' <summary>
    ''' Starts with an empty sort list, so no ORDER BY is added until entries are put in Order.
    ''' </summary>
    Public Sub New()
        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub


#End Region


#Region "Open"


    ''' <summary>
    ''' Dispose closes whatever a previous Open left behind and sets m_Disposed, so Initialize must
    ''' follow to clear it; otherwise the next Dispose would skip the new reader and connection.
    ''' orderString is rebuilt here so changes made to Order since construction take effect.
    ''' </summary>
    Private Sub init_reader()
        Dispose()
        Initialize()

        orderString = GetOrderString(Order)
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection
        ' filterString sits directly before the date test with only a space between, so the
        ' helper's output must read correctly in that spot. If Filter was never set it is Nothing,
        ' which VB concatenates as empty text. Both date bounds are inclusive, so an end value at
        ' midnight leaves out rows later that same day.
        cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T5.[OrderCheckoutDate], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T2.[CyhperType], T7.[CompanyTypeDesc], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemWeightBased], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[ProductPick], T1.[PriceChangeReason], T1.[OrderItemNote], T1.[InPickingList], T1.[OrderDetailsID], T1.[OrderItemPickInfo], T5.[CompanyID], T2.[ProductTypeID], T2.[ProductPackagingID], T6.[CompanyTypeID] FROM (((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) LEFT JOIN [CompanyType] T7 ON T7.[CompanyTypeID] = T6.[CompanyTypeID]) WHERE " & filterString & " " & " T5.[OrderCheckoutDate] >= @dteStartCheckoutDate and T5.[OrderCheckoutDate] <= @dteEndCheckoutDate" + orderString & "  ", False)

        ' Parameters are added only when none exist, so indexes 0 and 1 below refer to start and
        ' end in the order they were added.
        If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)

        cmOrdersDetailsSelect3.ErrorMask = Deklarit.Data.ErrorMask.NoRecord

        ' With CloseConnection, closing the returned reader also closes the connection. Dispose
        ' still closes both explicitly.
        OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)

        Return OrdersDetailsSelect3
    End Function


#End Region


#Region "TableInfo"


    ''' <summary>
    ''' Column text uses the T1 to T7 aliases of the query in Open, so it is only valid inside that
    ''' statement.
    ''' </summary>
    Private Shared attributeNames As String() = {"T1.[OrderID]", "T5.[OrderCheckoutDate]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T2.[CyhperType]", "T7.[CompanyTypeDesc]", "T3.[ProductType]", "T4.[ProductPackaging]", "T1.[OrderItemWeightBased]", "T1.[OrderItemType]", "T1.[ItemUnitPrice]", "T1.[ItemQuantity]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]", "T1.[ProductPick]", "T1.[PriceChangeReason]", "T1.[OrderItemNote]", "T1.[InPickingList]", "T1.[OrderDetailsID]", "T1.[OrderItemPickInfo]"}

    Private orderArray As ArrayList
#End Region


#Region "Dispose"


    ''' <summary>
    ''' The nested Finally blocks guarantee the connection close and Cleanup run even if closing the
    ''' reader throws.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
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
        Dispose()
    End Sub


#End Region


#Region "Data Members"


    Private m_Disposed As Boolean
    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection

    Private cmOrdersDetailsSelect3 As Deklarit.Data.ReadWriteCommand
    Private OrdersDetailsSelect3 As System.Data.IDataReader
#End Region


#Region "Order By"


    ''' <summary>
    ''' Each item must be an OrderAttribute. For example, OrderID ascending followed by
    ''' ItemUnitPrice descending yields " ORDER BY  T1.[OrderID],  T1.[ItemUnitPrice] DESC", and an
    ''' empty list yields "".
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim orderString As String = ""
        Dim commaString As String = ""

        If ListOrder.Count > 0 Then
            commaString = " ORDER BY "
        End If

        Dim currentAttribute As OrderAttribute
        For Each currentAttribute In ListOrder
            If currentAttribute.OrderAttributeAscending Then
                orderString += commaString + " " + currentAttribute.OrderAttributeString
            Else
                orderString += commaString + " " + currentAttribute.OrderAttributeString + " DESC"
            End If
            commaString = ", "
        Next

        Return orderString
    End Function

    ''' <summary>
    ''' The list is read only in the constructor and init_reader, so edits apply at the next Open.
    ''' </summary>
    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property
    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            ' The raw condition is kept for the getter, and the SQL fragment is prepared once here
            ' for Open to splice in.
            filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property
    Dim filterCondition As String
    Dim filterString As String

    Dim filterStringCond As String

    Dim orderString As String


    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList
    End Sub
#End Region


#Region "GetAttributeName"


    ''' <summary>
    ''' Gives the same alias-qualified text the query uses, so a Filter condition built from it
    ''' refers to the right joined table.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
        Return attributeNames(attributeValue)
    End Function


#End Region


#Region "Misc"


    ''' <summary>
    ''' Runs last in Dispose, after the reader and connection are closed.
    ''' </summary>
    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Resets the flag so the next Dispose will close the reader and connection of the new Open.
    ''' </summary>
    Private Sub Initialize()
        m_Disposed = False
    End Sub


#End Region

End Class
