' Reads order line items whose checkout date lies in a given range and whose ItemQuantity exceeds
' OrderItemQuantity, joined to product, order and company rows, and returns them as a live data
' reader. Callers may set Order (a list of OrderAttribute) and Filter before calling Open. Open
' rebuilds the ORDER BY text from Order and places the filter text at the start of the WHERE
' clause. The reader shares this object's connection, so Close or Dispose must follow reading.
Option Strict Off
Option Explicit On

Imports Deklarit.Data
Imports System.Data.SqlClient

Public Class OrderShortagesByCompanyDataReader
    Implements System.IDisposable

    ''' <summary>
    ''' Pairs an Attribute with a sort direction and caches its SQL column text, looked up by the
    ''' enum's integer value in attributeNames.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
            OrderAttributeName = attributeName
            OrderAttributeAscending = ascending
            OrderAttributeString = attributeNames(CType(OrderAttributeName, Integer))
        End Sub

        Public Sub New(ByVal attributeName As Attribute)
            OrderAttributeName = attributeName
            ' The single-argument form sorts ascending.
            OrderAttributeAscending = True
            OrderAttributeString = attributeNames(CType(OrderAttributeName, Integer))
        End Sub
    End Class
    ''' <summary>
    ''' Values are positional indexes into attributeNames, so both lists must stay in the same
    ''' order; for example, CompanyName is 2 and maps to "T4.[CompanyName]".
    ''' </summary>
    Public Enum Attribute
        OrderID 'T1.[OrderID]
        CompanyID 'T3.[CompanyID]
        CompanyName 'T4.[CompanyName]
        CompanyTruckRunNo 'T4.[CompanyTruckRunNo]
        OrderedDate 'T3.[OrderedDate]
        OrderCheckoutDate 'T3.[OrderCheckoutDate]
        OrderNo 'T3.[OrderNo]
        CompanyTel 'T4.[CompanyTel]
        ProductID 'T1.[ProductID]
        ProductPLUCode 'T2.[ProductPLUCode]
        ProductDescription 'T2.[ProductDescription]
        ProductWeightBased 'T2.[ProductWeightBased]
        ItemQuantity 'T1.[ItemQuantity]
        OrderItemQuantity 'T1.[OrderItemQuantity]
        OrderItemWeight 'T1.[OrderItemWeight]
        OrderItemType 'T1.[OrderItemType]
    End Enum
    ''' <summary>
    ''' The aliases T1 to T4 must match those in the FROM clause built in Open.
    ''' </summary>
    Private Shared attributeNames() As String = {"T1.[OrderID]", "T3.[CompanyID]", "T4.[CompanyName]", "T4.[CompanyTruckRunNo]", "T3.[OrderedDate]", "T3.[OrderCheckoutDate]", "T3.[OrderNo]", "T4.[CompanyTel]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T2.[ProductWeightBased]", "T1.[ItemQuantity]", "T1.[OrderItemQuantity]", "T1.[OrderItemWeight]", "T1.[OrderItemType]"}

    Dim filterCondition As String
    Dim filterString As String
    Dim filterStringCond As String

    Dim orderString As String
    Dim orderArray As ArrayList

    Private m_Disposed As Boolean

    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmOrdersDetailsSelect3 As ReadWriteCommand
    Private OrdersDetailsSelect3 As IDataReader

    ''' <summary>
    ''' The sort list starts empty, so orderString is "" and no ORDER BY is emitted until Order is
    ''' filled.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub

    Private Sub init_reader()
        ' Reopening first releases the previous reader, connection and data store.
        If Not Me.dsDefault Is Nothing Then Dispose()
        Initialize()
        ' Recomputed on every open so that changes to Order made after construction take effect.
        orderString = GetOrderString(Order)
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Function Open( _
       ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime) _
       As IDataReader
        init_reader()

        connDefault = Me.dsDefault.GetReadWriteConnection()
        ' filterString is placed directly before the date condition with no connector of its own.
        ' If Filter was never set, filterString is Nothing, which VB concatenates as empty text.
        Me.cmOrdersDetailsSelect3 = connDefault.GetCommand( _
            "SELECT T1.[OrderID], T3.[CompanyID], T4.[CompanyName], T4.[CompanyTruckRunNo], T3.[OrderedDate], T3.[OrderCheckoutDate], T3.[OrderNo], T4.[CompanyTel], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T2.[ProductWeightBased], T1.[ItemQuantity], T1.[OrderItemQuantity], T1.[OrderItemWeight], T1.[OrderItemType] " & _
        "FROM ((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T4 ON T4.[CompanyID] = T3.[CompanyID]) WHERE " & filterString & " " & _
        " (T3.[OrderCheckoutDate] >= @dteStartDate and T3.[OrderCheckoutDate] <= @dteEndDate) AND (T1.[ItemQuantity] > T1.[OrderItemQuantity])" & orderString & " " & _
        " ", False)

        ' Parameters are added only when the command has none. They are then filled by position,
        ' so index 0 must stay the start date and index 1 the end date.
        If Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
            Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Add( _
                New SqlClient.SqlParameter("@dteStartDate", SqlDbType.DateTime))
            Me.cmOrdersDetailsSelect3.IDbCommand.Parameters.Add( _
                New SqlClient.SqlParameter("@dteEndDate", SqlDbType.DateTime))
        End If
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartDate)
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndDate)

        cmOrdersDetailsSelect3.ErrorMask = ErrorMask.ThrowOnNotFound

        ' CloseConnection makes closing the returned reader also close the connection.
        OrdersDetailsSelect3 = Me.cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return OrdersDetailsSelect3
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose

        ' The flag makes repeated Close or Dispose calls do nothing. The nested Finally blocks
        ' still close the connection and dispose the data store if an earlier step throws.
        If Not Me.m_Disposed Then
            Me.m_Disposed = True
            Try
                If Not Me.OrdersDetailsSelect3 Is Nothing Then Me.OrdersDetailsSelect3.Close()
            Finally
                Try
                    If Not Me.connDefault Is Nothing Then Me.connDefault.Close()
                Finally
                    Me.Cleanup()
                End Try
            End Try
        End If
    End Sub

    Public Sub Close()
        Dispose()
    End Sub

    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' For the list [CompanyName ascending, OrderNo descending], the result is " ORDER BY
    ''' T4.[CompanyName],  T3.[OrderNo] DESC", and an empty list yields "". Items that are not
    ''' OrderAttribute fail the loop's cast.
    ''' </summary>
    Public Overloads Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim strOrder As String = ""
        Dim strSeparate As String = ""

        If ListOrder.Count > 0 Then
            strSeparate = " ORDER BY "
        End If
        Dim objOrderClause As OrderAttribute
        For Each objOrderClause In ListOrder
            If objOrderClause.OrderAttributeAscending Then
                strOrder = strOrder & strSeparate & " " & objOrderClause.OrderAttributeString
            Else
                strOrder = strOrder & strSeparate & " " & objOrderClause.OrderAttributeString & " DESC"
            End If
            strSeparate = ", "
        Next objOrderClause
        Return strOrder
    End Function


    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            ' Get returns the raw text, while the converted form is computed here at once for Open
            ' to use.
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    Private Sub Init_order_Ordersdetails()
        Me.Order = New ArrayList()
    End Sub

    Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
        Return attributeNames(CType(attributeValue, Integer))
    End Function

    ''' <summary>
    ''' Runs last in Dispose, after the reader and connection are closed.
    ''' </summary>
    Protected Sub Cleanup()
        If Not Me.dsDefault Is Nothing Then Me.dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Clears the disposed flag so the Dispose that follows a reopen runs again.
    ''' </summary>
    Private Sub Initialize()
        Me.m_Disposed = False
    End Sub

End Class
