' Reads order-detail rows joined with product, species, order and company data for one company
' within a checkout-date range, and hands back an open data reader. A caller may set Filter and
' Order before calling Open. Open then builds the SQL text by splicing in the filter text and the
' ORDER BY clause from GetOrderString, binds three parameters and executes. Each Open first
' disposes any earlier store, so an instance keeps one live reader at a time. Dispose closes the
' reader, then the connection, then the data store, with each step in a Finally so the later steps
' still run if an earlier one throws.
Imports System.Data.SqlClient
Imports Deklarit.Data
Public Class AccountingExportProductCompanyDataReader
        Implements IDisposable
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    Private orderString As String
    Private orderArray As ArrayList
    Private m_Disposed As Boolean

    Dim dsDefault As DataStore
    Dim connDefault As ReadWriteConnection
    Dim cmOrdersDetailsSelect3 As ReadWriteCommand
    Dim OrdersDetailsSelect3 As IDataReader

    ''' <summary>
    ''' Positions here match the Attribute enum order, because OrderAttribute and GetAttributeName
    ''' index this array by enum value; a new enum member needs its column at the same position.
    ''' </summary>
    Private Shared attributeNames As String() = {"T1.[OrderID]", "T4.[OrderNo]", "T4.[OrderAccountID]", "T4.[OrderedDate]", "T4.[OrderCheckoutDate]", "T4.[CompanyID]", "T5.[CompanyName]", "T5.[CompanyCode]", "T5.[CompanyTruckRunNo]", "T3.[SpecieDescription]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]", "T2.[ProductWeightBased]"}

    Public Sub New()
        Init_order_Ordersdetails()
        ' Computed from the empty list, so orderString is empty until Open recomputes it.
        orderString = GetOrderString(Order)
    End Sub

    Private Sub init_reader()
        If dsDefault IsNot Nothing Then Dispose()
        Call Initialize()
        ' Recomputed from the current Order, so sort changes made after construction apply on the
        ' next Open.
        orderString = GetOrderString(Order)
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngCompanyID As Integer) As IDataReader

        Call init_reader()
        connDefault = dsDefault.GetReadWriteConnection
        ' filterString goes directly after WHERE with no connector of its own, so any joining AND
        ' must come from the text QueryHelper.AddFilterString produced. If Filter was never set,
        ' the Nothing string concatenates as empty text. Extra selected columns such as
        ' ItemUnitPrice have no Attribute entry and cannot be sorted on.
        cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T4.[OrderNo], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderCheckoutDate], T4.[CompanyID], T5.[CompanyName], T5.[CompanyCode], T5.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T4.[CompanyID]) WHERE " + filterString + "  (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T4.[CompanyID] = @lngCompanyID)" + orderString + "  ", False)
        ' Parameters are added only when the command has none, so a command that already carries
        ' them is reused as is. The add order fixes the indexes 0, 1 and 2 used by the setters
        ' below.
        If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New SqlParameter("@lngCompanyID", SqlDbType.Int))
        End If
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        cmOrdersDetailsSelect3.SetParameter(2, lngCompanyID)
        cmOrdersDetailsSelect3.ErrorMask = ErrorMask.MinRows1
        ' With CloseConnection, closing the reader also closes the connection, and Dispose still
        ' closes both explicitly.
        OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Open = OrdersDetailsSelect3
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag turns repeat Dispose or Close calls into no-ops until init_reader clears it.
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If OrdersDetailsSelect3 IsNot Nothing Then OrdersDetailsSelect3.Close()
            Finally
                Try
                    If connDefault IsNot Nothing Then connDefault.Close()
                Finally
                    Call Cleanup()
                End Try
            End Try
        End If
    End Sub

    Public Sub Close()
        Call Dispose()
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
    ''' Example: the list (OrderNo ascending, CompanyName descending) gives " ORDER BY
    ''' T4.[OrderNo],  T5.[CompanyName] DESC". An empty list gives "", and a Nothing list fails at
    ''' Count.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim strRetVal As String
        Dim orderItem As OrderAttribute
        Dim enum_Renamed As IEnumerator

        strRetVal = ""
        Dim cmdOrderString As String
        cmdOrderString = ""
        If ListOrder.Count > 0 Then
            cmdOrderString = " ORDER BY "
        End If
        enum_Renamed = ListOrder.GetEnumerator
        While enum_Renamed.MoveNext
            ' Each item is converted to OrderAttribute, so a list holding other types fails here.
            orderItem = enum_Renamed.Current
            If orderItem.OrderAttributeAscending Then
                strRetVal = strRetVal & cmdOrderString & " " & orderItem.OrderAttributeString
            Else
                strRetVal = strRetVal & cmdOrderString & " " & orderItem.OrderAttributeString & " DESC"
            End If
            cmdOrderString = ", "
        End While

        GetOrderString = strRetVal
    End Function

    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            ' The raw condition is kept for the getter, while the converted text is what Open puts
            ' into the query.
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    Public Enum Attribute
        OrderID
        OrderNo
        OrderAccountID
        OrderedDate
        OrderCheckoutDate
        CompanyID
        CompanyName
        CompanyCode
        CompanyTruckRunNo
        SpecieDescription
        ProductPLUCode
        ProductDescription
        OrderItemWeight
        OrderItemQuantity
        ProductWeightBased
    End Enum

    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            ' The enum value indexes attributeNames to give the qualified column text. A value
            ' outside 0 to 14 throws.
            Me.OrderAttributeString = AccountingExportProductCompanyDataReader.attributeNames(Me.OrderAttributeName)
        End Sub

        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            ' The one-argument form always sorts ascending.
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = AccountingExportProductCompanyDataReader.attributeNames(Me.OrderAttributeName)
        End Sub
    End Class
    Private Sub Init_order_Ordersdetails()
        ' Starting with an empty list keeps GetOrderString from receiving Nothing in the
        ' constructor.
        Order = New ArrayList
    End Sub

    Public Shared Function GetAttributeName(ByVal attribute As AccountingExportProductCompanyDataReader.Attribute) As String
        GetAttributeName = attributeNames(attribute)
    End Function

    Protected Sub Cleanup()
        ' dsDefault stays non-null after this, so the next init_reader calls Dispose again, which
        ' does nothing while m_Disposed is True.
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub

End Class
