' Builds and runs one parameterised SQL Server query that returns orders joined to their employee,
' company and group, limited to a checkout-date range and one group ID, and hands back the open
' data reader. Callers may set Filter and edit the Order list first; Open then rebuilds the ORDER
' BY text and appends both to the fixed query. Each Open disposes the previous store, connection
' and reader before opening new ones. Dispose, or Close, releases the reader, the connection and
' the data store, in that order.
Imports Deklarit.Data
Imports System.Data

Public Class AccountingExportGroupDataReader
    Implements IDisposable

    ' Filter string
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String

    ' Order string (generated during execution of query)
    Private orderString As String

    ' Order array list (containing OrderAttribute objects)
    Private orderArray As Collections.ArrayList

    ''' <summary>
    ''' The Order list starts empty, so the ORDER BY text is empty until entries are added.
    ''' </summary>
    Public Sub New()
        Init_order_Orders()

        ' Get order string based on order collections
        orderString = GetOrderString(Order)
    End Sub

    Private Sub init_reader()
        ' Calling Open again releases the reader, connection and store from the previous call
        ' before new ones replace them.
        If dsDefault IsNot Nothing Then Dispose()
        Initialize()
        ' The ORDER BY text is rebuilt here, so entries added to Order after construction still
        ' reach the query.
        orderString = GetOrderString(Order)
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    ' Open a data reader
    Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal lngGroupID As Integer) As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        ' filterString and orderString are joined straight into the SQL text; only the dates and
        ' group ID go in as parameters.
        cmOrdersSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T1.[OrderNo], T1.[OrderAccountID], T1.[OrderedDate], T1.[OrderCheckoutDate], T3.[CompanyName], T3.[CompanyCode], T3.[CompanyTruckRunNo], T3.[GroupID], T4.[GroupName], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderReady], T1.[OrderInactive], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID] FROM ((([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) LEFT JOIN [Group] T4 ON T4.[GroupID] = T3.[GroupID]) WHERE " & filterString & " " & _
" (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T3.[GroupID] = @lngGroupID)" & orderString & " " & _
" ", False)
        ' Parameters are added only when the command has none, so a command that already has them
        ' does not get duplicates that would shift the indexes 0 to 2 used below.
        If cmOrdersSelect3.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
            cmOrdersSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
            cmOrdersSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@lngGroupID", SqlDbType.Int))
        End If
        cmOrdersSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        cmOrdersSelect3.SetParameter(2, lngGroupID)
        cmOrdersSelect3.ErrorMask = CType(1, ErrorMask)
        ' With CloseConnection, closing the returned reader also closes the connection; the caller
        ' must still call Dispose or Close to release the data store.
        OrdersSelect3 = cmOrdersSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Open = OrdersSelect3
    End Function

    ' Close reader
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            ' The flag is set first, so a second Dispose does nothing.
            m_Disposed = True

            ' The nested Try/Finally blocks make the connection close and Cleanup run even if
            ' closing the reader throws.
            Try
                If OrdersSelect3 IsNot Nothing Then OrdersSelect3.Close()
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

    ' Order property. Use this to modify order.
    Public Property Order() As Collections.ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As Collections.ArrayList)
            orderArray = Value
        End Set
    End Property

    ' Return order string
    Public Shared Function GetOrderString(ByVal ListOrder As Collections.ArrayList) As String
        Dim strOrder As String = ""
        Dim strDelimiter As String = ""
        ' Only a non-empty list gets the ORDER BY keyword; an empty list gives an empty string.
        If ListOrder.Count > 0 Then
            strDelimiter = " ORDER BY "
        End If

        Dim ord As OrderAttribute
        For Each ord In ListOrder
            If ord.OrderAttributeAscending Then
                ' For OrderNo ascending then OrderedDate descending the result is " ORDER BY
                ' T1.[OrderNo],  T1.[OrderedDate] DESC".
                strOrder &= strDelimiter & " " & ord.OrderAttributeString
            Else
                strOrder &= strDelimiter & " " & ord.OrderAttributeString & " DESC"
            End If
            ' After the first entry, each later entry is separated by a comma.
            strDelimiter = ", "
        Next ord

        Return strOrder
    End Function

    ' Filter property. Use this set filter condition.
    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    Private Sub Init_order_Orders()
        Order = New Collections.ArrayList
    End Sub
 
    ''' <summary>
    ''' Each value is an index into attributeNames, so the enum and that array must keep the same
    ''' order and length.
    ''' </summary>
    Public Enum Attribute
        OrderID = 0
        OrderNo = 1
        OrderAccountID = 2
        OrderedDate = 3
        OrderCheckoutDate = 4
        CompanyName = 5
        CompanyCode = 6
        CompanyTruckRunNo = 7
        GroupID = 8
        GroupName = 9
        EmployeeFirstName = 10
        EmployeeLastName = 11
        OrderPackaged = 12
        OrderHalfPackaged = 13
        OrderReady = 14
        OrderInactive = 15
        OrderExported = 16
    End Enum

    Private Shared attributeNames() As String = {"T1.[OrderID]", "T1.[OrderNo]", "T1.[OrderAccountID]", "T1.[OrderedDate]", "T1.[OrderCheckoutDate]", "T3.[CompanyName]", "T3.[CompanyCode]", "T3.[CompanyTruckRunNo]", "T3.[GroupID]", "T4.[GroupName]", "T2.[EmployeeFirstName]", "T2.[EmployeeLastName]", "T1.[OrderPackaged]", "T1.[OrderHalfPackaged]", "T1.[OrderReady]", "T1.[OrderInactive]", "T1.[OrderExported]"}

    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function

    Public Class OrderAttribute

        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            ' The column text is looked up once here; later changes to OrderAttributeName do not
            ' update it.
            OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
        ''' <summary>
        ''' This constructor sorts ascending.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
    End Class

    ' Disposed
    Private m_Disposed As Boolean
    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmOrdersSelect3 As ReadWriteCommand
    Private OrdersSelect3 As IDataReader

    ' Cleanup
    Protected Sub Cleanup()
        ' Only the data store is released here; Dispose closes the reader and connection before
        ' calling it.
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    ' Initialize
    Private Sub Initialize()
        ' The disposed flag is cleared so the Dispose made for this Open will release its
        ' resources.
        m_Disposed = False
    End Sub
End Class
