Imports System
Imports Deklarit.Data
Imports System.Collections
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes


''' <summary>
''' Wraps one parameterized query over order details, joined to product, location, area, type,
''' order, company and company type rows, and hands the caller a live data reader. The caller sets
''' Order and Filter, then calls Open, reads the returned reader, then calls Close or Dispose.
''' </summary>
Public Class ProductionHistoryReportDataReader
    Implements IDisposable

    Public Sub New()
        ' Starting with an empty Order list makes the initial orderString empty, so the query has
        ' no ORDER BY clause until sort attributes are added.
        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)

    End Sub

    'InitData method to initialize data store, but doesn't open it
    Private Sub init_reader()
        'release anything left open by a previous Open call
        Dispose()
        ' Dispose leaves m_Disposed True, so it must be cleared here or the next Dispose would
        ' skip closing this run's reader and connection.
        Initialize()
        'init the order by string, needs to be done here, instead of constructor, since
        'order could have change just before the InitData was call (an edit from previous
        'page that invoke the InitData.
        orderString = GetOrderString(Order)
        'bind to the database instance
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub


    Public Function Open(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As IDataReader
        ' Each Open first releases the previous run's reader, connection and data store, then
        ' builds a new data store.
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()

        'preparing the condition/filter string 
        cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T2.[ProductPLUCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T7.[CompanyTypeID], T8.[CompanyTypeDesc], T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & "  T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & "  ", False)

        ' Parameters are added only when the command has none, so a command that already carries
        ' them just gets new values.
        If (cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0) Then
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
        End If

        ' Index 0 and index 1 follow the order in which the two parameters are added.
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        cmOrdersDetailsSelect3.ErrorMask = ErrorMask.DatabaseError
        ' CloseConnection makes closing the returned reader also close the connection.
        OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)

        Return (OrdersDetailsSelect3)

    End Function


    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag is set before anything is released, so repeated or nested calls do nothing.
        If Not m_Disposed Then
            m_Disposed = True

            ' The nested Finally blocks close the connection and dispose the data store even if
            ' closing the reader throws.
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


    Private orderArray As Collections.ArrayList 'multiple order contains Tables.OrderAttribute
    Public Property Order() As Collections.ArrayList
        Get
            Return (orderArray)
        End Get
        Set(ByVal Value As Collections.ArrayList)
            orderArray = Value
        End Set
    End Property


    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim orderStr As String
        Dim strSeparate As String

        orderStr = ""
        strSeparate = ""

        ' Example: ProductType ascending, then CompanyName descending, gives " ORDER BY
        ' T5.[ProductType],  T7.[CompanyName] DESC". An empty list gives "".
        If (ListOrder.Count > 0) Then
            strSeparate = " ORDER BY "
        Else
            strSeparate = ""
        End If

        Dim tmpOrderAttribute As OrderAttribute
        Dim Enum3 As IEnumerator

        Enum3 = ListOrder.GetEnumerator
        While Enum3.MoveNext()
            tmpOrderAttribute = CType(Enum3.Current, OrderAttribute)
            If tmpOrderAttribute.OrderAttributeAscending Then
                orderStr = orderStr & strSeparate & " " & tmpOrderAttribute.OrderAttributeString
            Else
                orderStr = orderStr & strSeparate & " " & tmpOrderAttribute.OrderAttributeString & " DESC"
            End If
            ' Only the first attribute is preceded by the ORDER BY keyword. Each later attribute
            ' is preceded by a comma.
            strSeparate = ", "
        End While

        Return (orderStr)
    End Function


    'direct string containing Filter Condition
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String

    Public Property Filter() As String
        Get
            Return (filterCondition)
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            ' The derived filterString, not the raw condition, is what Open places into the SQL.
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property


#Region " Class Data Members "

    Private dsDefault As DataStore
    ''' <summary>
    ''' The connection and reader are kept as fields so Dispose can close them after Open returns.
    ''' </summary>
    Private connDefault As ReadWriteConnection
    Private cmOrdersDetailsSelect3 As ReadWriteCommand
    Private OrdersDetailsSelect3 As IDataReader

#End Region


    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList
    End Sub

    Dim orderString As String

    ''' <summary>
    ''' Entries are indexed by Attribute values, so their order must match the enum. There are 16
    ''' entries, one per enum member. The query's last four selected columns have no entry and
    ''' cannot be used for sorting.
    ''' </summary>
    Private Shared attributeNames() As String = {"T2.[ProductPLUCode]", "T2.[ProductDescription]", "T2.[ProductTypeID]", "T5.[ProductType]", "T1.[OrderItemType]", "T1.[ItemQuantity]", "T1.[OrderItemNote]", "T3.[ProductLocationDescription]", "T4.[ProductAreaDescription]", "T7.[CompanyTypeID]", "T8.[CompanyTypeDesc]", "T7.[CompanyTruckRunNo]", "T7.[CompanyDeliveryPriority]", "T6.[CompanyID]", "T7.[CompanyName]", "T1.[OrderID]"}

    Public Enum Attribute As Integer
        ProductPLUCode
        ProductDescription
        ProductTypeID
        ProductType
        OrderItemType
        ItemQuantity
        OrderItemNote
        ProductLocationDescription
        ProductAreaDescription
        CompanyTypeID
        CompanyTypeDesc
        CompanyTruckRunNo
        CompanyDeliveryPriority
        CompanyID
        CompanyName
        OrderID
    End Enum

    ''' <summary>
    ''' Holds one sort key: the enum member, its direction, and the column text that GetOrderString
    ''' writes into the ORDER BY clause.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        'constructor
        Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
            OrderAttributeName = attributeName
            OrderAttributeAscending = ascending
            OrderAttributeString = attributeNames(CType(OrderAttributeName, Integer))
        End Sub

        'constructor
        Public Sub New(ByVal attributeName As Attribute)
            OrderAttributeName = attributeName
            ' With no direction given, the sort is ascending.
            OrderAttributeAscending = True
            OrderAttributeString = attributeNames(CType(OrderAttributeName, Integer))
        End Sub
    End Class

#Region " Shared Code "

    Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
        Return attributeNames(CType(attributeValue, Integer))
    End Function

#End Region

    Protected Sub Cleanup()
        ' dispose of an internally maintained data store
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub

    'handles to dispose resources
    Private m_Disposed As Boolean

End Class
