Option Explicit On 

Imports Deklarit.Data.QueryHelper
Imports System.Configuration

''' <summary>
''' Wraps one parameterised SQL query over order detail lines as a forward-only IDataReader, with an
''' optional caller filter and caller-chosen sort order. The caller owns the returned reader until
''' Dispose or Close.
''' </summary>
Public Class AccountingExportGroupProductDataReader  
    Implements IDisposable

    ''' <summary>
    ''' Holds the raw condition exactly as given to Filter. filterString holds the form built from
    ''' it, which Open splices into the WHERE clause.
    ''' </summary>
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String

    ''' <summary>
    ''' Recomputed from Order on every Open, so sort changes made after construction still take
    ''' effect.
    ''' </summary>
    Private orderString As String
    Private orderArray As ArrayList

    Public Sub New()

        Init_order_Ordersdetails()

        orderString = GetOrderString(Order)

    End Sub

    ''' <summary>
    ''' Each Open calls this first, so a reader and connection left from an earlier Open are
    ''' released before new ones are made. m_Disposed is then cleared so the next Dispose really
    ''' closes things.
    ''' </summary>
    Private Sub init_reader()
        If Not dsDefault Is Nothing Then Dispose()

        'Initialize objects and variables
        Initialize()

        orderString = GetOrderString(Order)

        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)

        m_Disposed = False

    End Sub

    Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngGroupID As Integer) As IDataReader

        init_reader()

        connDefault = dsDefault.GetReadWriteConnection

        ' Order details with no product or no order are dropped by the inner joins. A missing
        ' specie, group or company only gives nulls in those columns. The date range includes both
        ' ends, and an unset filter adds nothing, because concatenating Nothing gives an empty
        ' string.
        cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T5.[OrderNo], T5.[OrderAccountID], T5.[OrderedDate], T5.[OrderCheckoutDate], T5.[CompanyID], T6.[CompanyName], T6.[CompanyCode], T2.[ProductGroupID], T4.[ProductGroupDescription], T6.[CompanyTruckRunNo], T3.[SpecieDescription], T2.[ProductPLUCode], T2.[ProductDescription], T1.[OrderItemWeight], T1.[OrderItemQuantity], T2.[ProductWeightBased], T1.[ProductID], T2.[SpecieCode], T1.[OrderItemWeightBased], T1.[ItemUnitPrice] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T2.[ProductGroupID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " & filterString & "  (T5.[OrderCheckoutDate] >= @dteStartCheckoutDate and T5.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T2.[ProductGroupID] = @lngGroupID)" & orderString & "  ", False)

        ' The parameters are created only when the command has none, so a command that already
        ' holds them is just refilled. The indexes 0 to 2 used below must match the order in which
        ' they are added here.
        If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@lngGroupID", System.Data.SqlDbType.Int))
        End If
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        cmOrdersDetailsSelect3.SetParameter(2, lngGroupID)

        cmOrdersDetailsSelect3.ErrorMask = Deklarit.Data.ErrorMask.DuplicateKey

        ' With CloseConnection, closing the reader also closes its connection, so a caller that
        ' only closes the reader still frees the connection.
        OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)

        Return OrdersDetailsSelect3
    End Function

#Region "Dispose"

    Public Sub Dispose() Implements IDisposable.Dispose

        ' The nested Try/Finally blocks make sure the connection close and Cleanup still run even
        ' if closing the reader throws.
        If Not m_Disposed Then
            m_Disposed = True       ' Prevent repeated calls

            Try
                If Not OrdersDetailsSelect3 Is Nothing Then OrdersDetailsSelect3.Close()
            Finally
                Try
                    If Not connDefault Is Nothing Then connDefault.Close()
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

#Region "Order- and Filterstring generation"


    Public Class OrderAttribute

        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        ''' <summary>
        ''' The SQL column text is looked up once here by enum position, so later changes to
        ''' attributeNames do not affect existing instances.
        ''' </summary>
        Sub New(ByVal orderAttributeName As AccountingExportGroupProductDataReader.Attribute, ByVal orderAttributeAscending As Boolean)

            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(OrderAttributeName)

        End Sub

        ''' <summary>
        ''' A sort key built with this constructor always sorts ascending.
        ''' </summary>
        Sub New(ByVal orderAttributeName As AccountingExportGroupProductDataReader.Attribute)

            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(OrderAttributeName)

        End Sub

    End Class


    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' Order must not be Nothing, since Count is read. An empty list gives "". For the list
    ''' [CompanyName ascending, OrderNo descending], the result is " ORDER BY  T6.[CompanyName],
    ''' T5.[OrderNo] DESC": the first item takes the ORDER BY fragment, and every later item takes
    ''' ", ".
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String

        Dim strOrder As String = ""
        Dim strFragment As String = ""

        If ListOrder.Count > 0 Then
            strFragment = " ORDER BY "
        End If

        Dim orderAttr As OrderAttribute
        For Each orderAttr In ListOrder
            If orderAttr.OrderAttributeAscending Then
                strOrder = strOrder & strFragment & " " & orderAttr.OrderAttributeString
            Else
                strOrder = strOrder & strFragment & " " & orderAttr.OrderAttributeString & " DESC"
            End If
            strFragment = ", "
        Next

        Return strOrder

    End Function
    Public Property Filter() As String
        Get

            Return filterCondition

        End Get

        Set(ByVal Value As String)

            filterCondition = Value
            ' The built fragment is placed in Open's WHERE clause directly before the date and
            ' group conditions.
            filterString = AddFilterString(filterCondition)

        End Set
    End Property

    Private Sub Init_order_Ordersdetails()

        Order = New ArrayList

    End Sub
#End Region

#Region "Attributes"

    Public Enum Attribute
        OrderID
        OrderNo
        OrderAccountID
        OrderedDate
        OrderCheckoutDate
        CompanyID
        CompanyName
        CompanyCode
        ProductGroupID
        ProductGroupDescription
        CompanyTruckRunNo
        SpecieDescription
        ProductPLUCode
        ProductDescription
        OrderItemWeight
        OrderItemQuantity
        ProductWeightBased
    End Enum

    ''' <summary>
    ''' Indexed by the Attribute enum value, so entry N must be the column for enum member N. The
    ''' bound of 16 gives the 17 slots that match the 17 members, and a new member needs an entry at
    ''' the same position.
    ''' </summary>
    Private Shared attributeNames() As String = New String(16) {"T1.[OrderID]", "T5.[OrderNo]", "T5.[OrderAccountID]", "T5.[OrderedDate]", "T5.[OrderCheckoutDate]", "T5.[CompanyID]", "T6.[CompanyName]", "T6.[CompanyCode]", "T2.[ProductGroupID]", "T4.[ProductGroupDescription]", "T6.[CompanyTruckRunNo]", "T3.[SpecieDescription]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]", "T2.[ProductWeightBased]"}

    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function

#End Region


#Region "Members"

    Private m_Disposed As Boolean

    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmOrdersDetailsSelect3 As Deklarit.Data.ReadWriteCommand
    Private OrdersDetailsSelect3 As IDataReader

#End Region

#Region "New and Cleanup"

    ''' <summary>
    ''' dsDefault is not reset here, so a later init_reader still calls Dispose, which the
    ''' m_Disposed flag turns into a no-op.
    ''' </summary>
    Protected Sub Cleanup()

        If Not dsDefault Is Nothing Then dsDefault.Dispose()


    End Sub

    Private Sub Initialize()

        m_Disposed = False


    End Sub

#End Region


End Class
