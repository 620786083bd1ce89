' Runs a SQL Server query for one company's orders whose checkout date falls in a given range,
' joined with employee names and company details, and returns a live IDataReader. Callers may set
' Filter and Order before calling Open. Open then builds the SQL from the filter fragment and an
' ORDER BY clause made from the OrderAttribute list, binds three parameters and executes. Dispose
' or Close shuts the reader, then the connection, then the data store.
Imports System
Imports Deklarit.Data
Imports System.Data
Imports System.Data.SqlClient
Public Class OrderCompanyDataDateRangeDataReader
    Implements System.IDisposable

    Dim filterCondition As String
    ''' <summary>
    ''' SQL fragment from QueryHelper.AddFilterString, placed straight after WHERE and ahead of the
    ''' date condition; it stays Nothing until Filter is set, and &amp; joins Nothing as empty text.
    ''' </summary>
    Dim filterString As String
    Dim filterStringCond As String
    ''' <summary>
    ''' ORDER BY clause, or empty text when the Order list is empty; Open rebuilds it, so changes to
    ''' Order made after construction still apply.
    ''' </summary>
    Dim orderString As String
    Dim orderArray As ArrayList
    Private m_Disposed As Boolean
    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmOrdersSelect3 As ReadWriteCommand
    Private OrdersSelect3 As IDataReader
    'Attributes
    Public Enum Attribute
        ''' <summary>
        ''' Each member's ordinal indexes attributeNames, so both must keep the same order; for
        ''' example CompanyName is 3 and maps to T3.[CompanyName].
        ''' </summary>
        OrderID
        EmployeeFirstName
        EmployeeLastName
        CompanyName
        OrderNo
        OrderedDate
        OrderCheckoutDate
        OrderDiscount
        OrderPackaged
        OrderHalfPackaged
        CompanyTruckRunNo
        OrderInactive
        OrderReady
    End Enum

    ''' <summary>
    ''' One sort key; the column text is resolved from attributeNames when the key is built, not
    ''' when the query runs.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeName As Attribute, ByVal _
            orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub

        ''' <summary>
        ''' With no direction given, the key sorts ascending.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            OrderAttributeAscending = True
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Starting with an empty list makes orderString empty, so a query with no sort keys has no
    ''' ORDER BY.
    ''' </summary>
    Public Sub New()
        Init_order_Orders()
        orderString = GetOrderString(Order)
    End Sub

    ''' <summary>
    ''' Disposes the previous store and connection before creating a new store, clears the disposed
    ''' flag so a later Dispose runs again, and refreshes the sort clause.
    ''' </summary>
    Private Sub init_reader()
        If Not dsDefault Is Nothing Then
            Dispose()
        End If
        Initialize()

        orderString = GetOrderString(Order)
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    ''' <summary>
    ''' T1, T2 and T3 are the Orders, Employee and Company aliases in Open's query.
    ''' </summary>
    Private Shared attributeNames As String() = New String() {"T1.[OrderID]", _
        "T2.[EmployeeFirstName]", "T2.[EmployeeLastName]", "T3.[CompanyName]", _
        "T1.[OrderNo]", "T1.[OrderedDate]", "T1.[OrderCheckoutDate]", "T1.[OrderDiscount]", _
        "T1.[OrderPackaged]", "T1.[OrderHalfPackaged]", "T3.[CompanyTruckRunNo]", _
        "T1.[OrderInactive]", "T1.[OrderReady]"}

    Public Function Open(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As _
        Date, ByVal lngCompanyID As Int32) As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        ' The inner join drops orders with no matching employee. Both date bounds are inclusive.
        cmOrdersSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T2.[EmployeeFirstName], T2." & _
            "[EmployeeLastName], T3.[CompanyName], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate]" & _
            ", T1.[OrderDiscount], T1.[OrderPackaged], T1.[OrderHalfPackaged], T3.[CompanyTruckRunNo]" & _
            ", T1.[OrderInactive], T1.[OrderReady], T1.[EmployeeID], T1.[CompanyID] FROM (([Orders] T1" & _
            " INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3" & _
            " ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & " " & _
             " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <=" & _
            " @dteEndCheckoutDate) AND (T1.[CompanyID] = @lngCompanyID)" & orderString & " " & _
             " ", False)
        ' Parameters are added only when the command has none; the indexes 0 to 2 below follow
        ' this add order.
        If (cmOrdersSelect3.IDbCommand.Parameters.Count = 0) Then
            cmOrdersSelect3.IDbCommand.Parameters.Add( _
                New Data.SqlClient.SqlParameter("@dteStartCheckoutDate", Data.SqlDbType.DateTime))
            cmOrdersSelect3.IDbCommand.Parameters.Add( _
                New Data.SqlClient.SqlParameter("@dteEndCheckoutDate", Data.SqlDbType.DateTime))
            cmOrdersSelect3.IDbCommand.Parameters.Add( _
                New Data.SqlClient.SqlParameter("@lngCompanyID", Data.SqlDbType.Int))

        End If
        cmOrdersSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        cmOrdersSelect3.SetParameter(2, lngCompanyID)
        cmOrdersSelect3.ErrorMask = 1
        ' With CloseConnection, closing the returned reader also closes its connection.
        OrdersSelect3 = cmOrdersSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return OrdersSelect3
    End Function

    ''' <summary>
    ''' The nested Try/Finally blocks make the connection close and Cleanup run even if closing the
    ''' reader throws.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If Not OrdersSelect3 Is Nothing Then
                    OrdersSelect3.Close()
                End If
            Finally
                Try
                    If Not connDefault Is Nothing Then
                        connDefault.Close()
                    End If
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

        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' The keys OrderNo ascending and OrderedDate descending give " ORDER BY  T1.[OrderNo],
    ''' T1.[OrderedDate] DESC", because the first separator is the keyword and each later one is a
    ''' comma.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim oString As String = ""
        Dim sep As String = ""
        If ListOrder.Count > 0 Then
            sep = " ORDER BY "
        End If
        Dim attr As OrderAttribute
        For Each attr In ListOrder
            If attr.OrderAttributeAscending Then
                oString = oString + sep + " " + attr.OrderAttributeString
            Else
                oString = oString + sep + " " + attr.OrderAttributeString + " DESC"
            End If
            sep = ", "
        Next
        Return oString
    End Function

    ''' <summary>
    ''' Setting the filter recomputes the SQL fragment at once; a query picks it up on its next
    ''' Open.
    ''' </summary>
    Public Property Filter() As String
        Get
            Return filterCondition
        End Get

        Set(ByVal Value As String)
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    Private Sub Init_order_Orders()
        Order = New ArrayList()
    End Sub

    ''' <summary>
    ''' Returns the table-qualified column text for an attribute, taken from the same table Open
    ''' sorts by.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function

    'Cleanup instead of dispose to avoid collision with Dispose method of
    'IDisposable
    Protected Sub Cleanup()
        ' Releases the data store created by init_reader.
        If Not dsDefault Is Nothing Then
            dsDefault.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Clears the flag so the next Dispose runs for the new store.
    ''' </summary>
    Private Sub Initialize()
        m_Disposed = False
    End Sub

End Class
