Option Strict Off
Option Explicit On

#Region "Imports statements"

Imports Deklarit.Data
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections

#End Region

''' <summary>
''' Reads order-detail rows for one product within a date range, joined with their order, product
''' and optional company, and hands the caller a live data reader whose lifetime this object also
''' controls.
''' </summary>
Public Class ProductCompanySaleDataReader

    Implements IDisposable

#Region "Attribute enum"
    ''' <summary>
    ''' Each value's ordinal indexes attributeNames, so the enum order and that array's order must
    ''' stay aligned.
    ''' </summary>
    Public Enum Attribute
        ProductID
        ProductPLUCode
        ProductDescription
        ItemQuantity
        ItemUnitPrice
        OrderItemWeight
        OrderItemQuantity
        PriceChangeReason
        OrderItemNote
        CompanyID
        CompanyName
        OrderNo
        OrderedDate
    End Enum
#End Region

#Region "Attribute names"
    ''' <summary>
    ''' Thirteen column expressions, one per Attribute value, using the T1 to T4 aliases from the
    ''' SELECT in Open; they are used for ORDER BY text.
    ''' </summary>
    Private Shared attributeNames As String() = New String(12) {"T1.[ProductID]", "T4.[ProductPLUCode]", "T4.[ProductDescription]", "T1.[ItemQuantity]", "T1.[ItemUnitPrice]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]", "T1.[PriceChangeReason]", "T1.[OrderItemNote]", "T2.[CompanyID]", "T3.[CompanyName]", "T2.[OrderNo]", "T2.[OrderedDate]"}
#End Region

#Region "Order class"
    ''' <summary>
    ''' One sort key; the column expression is looked up once, when the key is constructed.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        Public Sub New(orderAttributeName As Attribute, orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            OrderAttributeString = attributeNames(orderAttributeName)
        End Sub
        ''' <summary>
        ''' Defaults to ascending order.
        ''' </summary>
        Public Sub New(orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            OrderAttributeString = attributeNames(orderAttributeName)
        End Sub
    End Class
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The order list starts empty, so orderString starts as an empty string and the query has no
    ''' ORDER BY.
    ''' </summary>
    Public Sub New()
        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub
#End Region

#Region "Initialization init_reader"
    ''' <summary>
    ''' Dispose first closes any earlier reader, connection and data store. It then recomputes
    ''' orderString, so changes made to Order after construction take effect on the next Open.
    ''' </summary>
    Private Sub init_reader()
        Dispose()
        Initialize()
        orderString = GetOrderString(Order)
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub
#End Region

#Region "Override"

#Region "Open"
    Public Function Open(ByVal lngProductID As Int32, ByVal dteStartDate As System.DateTime, ByVal dteEndDate As System.DateTime) As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        ' filterString is placed directly before the date condition; a Nothing value concatenates
        ' as empty text in VB. Rows with no matching company are still returned, with null company
        ' columns, because of the LEFT JOIN.
        cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T1.[ProductID], T4.[ProductPLUCode], T4.[ProductDescription], " & _
            "T1.[ItemQuantity], T1.[ItemUnitPrice], T1.[OrderItemWeight], T1.[OrderItemQuantity], T1.[PriceChangeReason], T1.[OrderItemNote], " & _
            "T2.[CompanyID], T3.[CompanyName], T2.[OrderNo], T2.[OrderedDate], " & _
            "T1.[OrderID] " & _
            "FROM ((([OrdersDetails] T1 " & _
            "INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) " & _
            "LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) " & _
            "INNER JOIN [Product] T4 ON T4.[ProductID] = T1.[ProductID]) " & _
            "WHERE " & filterString & "  (T2.[OrderedDate] >= @dteStartDate and T2.[OrderedDate] <= @dteEndDate) " & _
            "AND (T1.[ProductID] = @lngProductID)" & _
            orderString & "  ", _
            False)
        ' This adds the parameters only when the command has none, so they are never added twice.
        ' The indexes 0, 1 and 2 used below depend on this add order.
        If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dteStartDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dteEndDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlParameter("@lngProductID", SqlDbType.Int))
        End If
        ' Both date bounds are inclusive (>= and <=).
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartDate)
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndDate)
        cmOrdersDetailsSelect3.SetParameter(2, lngProductID)
        cmOrdersDetailsSelect3.ErrorMask = ErrorMask.ThrowException
        ' Closing the returned reader also closes the connection. The reader is kept so Dispose
        ' can close it.
        OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return (OrdersDetailsSelect3)
    End Function
#End Region


#Region "Dispose() , Close()"
    ''' <summary>
    ''' m_Disposed is set first, so repeat calls do nothing. The nested Finally blocks still close
    ''' the connection and dispose the store if an earlier step throws.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not (m_Disposed) Then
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

#End Region

#Region "Properties"

#Region "Order"
    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(value As ArrayList)
            orderArray = value
        End Set
    End Property
#End Region

#Region "GetOrderString"
    ''' <summary>
    ''' For example, ProductID ascending followed by OrderedDate descending gives " ORDER BY
    ''' T1.[ProductID],  T2.[OrderedDate] DESC". An empty list gives "", and a Nothing list throws
    ''' on Count.
    ''' </summary>
    Public Shared Function GetOrderString(ListOrder As ArrayList) As String
        Dim str As String = ""
        Dim strPrefix As String = ""
        If (ListOrder.Count > 0) Then
            strPrefix = " ORDER BY "
        End If

        For Each o As OrderAttribute In ListOrder
            If (o.OrderAttributeAscending = True) Then
                ' After the first key, the prefix becomes ", ", so every later key is separated by
                ' a comma.
                str = str & strPrefix & " " & o.OrderAttributeString
            Else
                str = str & strPrefix & " " & o.OrderAttributeString & " DESC"
            End If
            strPrefix = ", "
        Next

        Return str
    End Function
#End Region

#Region "Filter"
    ''' <summary>
    ''' The setter keeps the raw condition and also stores the text built by QueryHelper, which Open
    ''' inserts into the WHERE clause.
    ''' </summary>
    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set(value As String)
            filterCondition = value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

#End Region

#End Region

#Region "Private methods"

#Region "Init_order_Ordersdetails"
    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList
    End Sub
#End Region

#End Region

#Region "Protected methods"


#Region "GetAttributeName"
    ''' <summary>
    ''' Returns the aliased column expression for the attribute, indexed by the enum's ordinal.
    ''' </summary>
    Public Shared Function GetAttributeName(attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function
#End Region

#Region "Cleanup"
    ''' <summary>
    ''' This runs last in Dispose, after the reader and connection have been closed.
    ''' </summary>
    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub
#End Region


#End Region

#Region "Private worker methods"
    Private Sub Initialize()
        m_Disposed = False
    End Sub
#End Region

#Region "Private member variables"

    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String

    ''' <summary>
    ''' Rebuilt from Order on every Open by init_reader.
    ''' </summary>
    Private orderString As String
    Private orderArray As ArrayList
    ''' <summary>
    ''' Cleared again by init_reader, so the object can be reopened after Dispose.
    ''' </summary>
    Private m_Disposed As Boolean


    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmOrdersDetailsSelect3 As ReadWriteCommand
    ''' <summary>
    ''' Reader from the last Open; it is closed by Dispose or by the next Open.
    ''' </summary>
    Private OrdersDetailsSelect3 As IDataReader
#End Region
End Class
