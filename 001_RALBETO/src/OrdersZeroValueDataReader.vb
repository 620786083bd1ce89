' Runs a SQL Server query for orders whose checkout date falls in a given range, joined with the
' ordering employee's names and, where one exists, the company's name and phone, and returns the
' open data reader. Before calling Open, callers may set Filter and fill Order with OrderAttribute
' entries; both become text spliced into the SQL. Each Open releases any earlier store, connection
' and reader, then creates a fresh DataStore. Dispose or Close closes the reader, then the
' connection, then disposes the store, and each step runs even if the one before it throws.
Option Strict Off
Imports System
Imports System.Xml.XPath
Imports System.Collections
Imports Deklarit.Data

Public Class OrdersZeroValueDataReader
    Implements IDisposable


    ''' <summary>
    ''' filterCondition keeps the text given to Filter, and filterString keeps the clause built from
    ''' it that Open inserts right after WHERE.
    ''' </summary>
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    Private orderString As String
    ''' <summary>
    ''' Holds OrderAttribute entries that GetOrderString turns into the ORDER BY clause.
    ''' </summary>
    Private orderArray As ArrayList
    ''' <summary>
    ''' Each value is used as an index into attributeNames, so the members must stay in the same
    ''' order as that array.
    ''' </summary>
    Public Enum Attribute
        OrderID
        OrderAccountID
        OrderedDate
        OrderNo
        OrderCheckoutDate
        EmployeeFirstName
        EmployeeLastName
        CompanyID
        CompanyName
        CompanyTel
    End Enum
    ''' <summary>
    ''' Stands for one sort key; the qualified column text is looked up once, when the key is built.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As RALBETO.OrdersZeroValueDataReader.Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        Public Sub New(ByVal orderAttributeName As RALBETO.OrdersZeroValueDataReader.Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(orderAttributeName)
        End Sub
        ''' <summary>
        ''' With no direction given, the key sorts ascending.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As RALBETO.OrdersZeroValueDataReader.Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(orderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Order starts empty, so orderString is empty here; init_reader rebuilds it on every Open, so
    ''' keys added later still apply.
    ''' </summary>
    Public Sub New()
        Init_order_Orders()
        Me.orderString = GetOrderString(Me.Order)
    End Sub


    Private Sub init_reader()
        ' A store left from an earlier Open is released first; Initialize then clears the disposed
        ' flag that Dispose set, so the next Dispose does its work.
        If Not Me.dsDefault Is Nothing Then Me.Dispose()
        Me.Initialize()
        Me.orderString = GetOrderString(Me.Order)
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub


    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmOrdersSelect3 As ReadWriteCommand
    Private OrdersSelect3 As IDataReader
    ''' <summary>
    ''' The caller owns the returned reader and should close it, or call Close or Dispose here.
    ''' </summary>
    Function Open(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As IDataReader
        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()
        ' For example, with no filter and Order holding only OrderNo descending, the text ends
        ' with the date range followed by " ORDER BY  T1.[OrderNo] DESC".
        cmOrdersSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T1.[OrderAccountID], T1.[OrderedDate], T1.[OrderNo], T1.[OrderCheckoutDate], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[CompanyID], T3.[CompanyName], T3.[CompanyTel], T1.[EmployeeID] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + "  T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate" + orderString + "  ", False)
        ' Parameters are added only when the command has none, so they are never added twice; the
        ' setters below address them by position 0 and 1.
        If cmOrdersSelect3.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            cmOrdersSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        cmOrdersSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)
        cmOrdersSelect3.ErrorMask = 1
        ' CloseConnection makes closing the reader also close its connection.
        OrdersSelect3 = cmOrdersSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return OrdersSelect3
    End Function


    Dim m_Disposed As Boolean
    ''' <summary>
    ''' The flag turns repeated calls into no-ops, and the nested Finally blocks make sure the store
    ''' is disposed even if a close throws.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If Not Me.OrdersSelect3 Is Nothing Then Me.OrdersSelect3.Close()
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
        Me.Dispose()
    End Sub

    Public Property Order() As ArrayList
        Get
            Return Me.orderArray
        End Get
        Set(ByVal Value As ArrayList)
            Me.orderArray = Value
        End Set
    End Property
    ''' <summary>
    ''' With the keys [OrderNo descending, CompanyName ascending], the result is " ORDER BY
    ''' T1.[OrderNo] DESC,  T3.[CompanyName]"; an empty list gives "". Any item that is not an
    ''' OrderAttribute fails the cast in the loop.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim AllOrder As String = ""
        Dim strConcat As String = ""

        If (ListOrder.Count > 0) Then
            strConcat = " ORDER BY "
        End If

        Dim orderAttribute As OrderAttribute
        For Each orderAttribute In ListOrder
            If orderAttribute.OrderAttributeAscending Then
                AllOrder = AllOrder & strConcat & " " & orderAttribute.OrderAttributeString

            Else
                AllOrder = AllOrder & strConcat & " " & orderAttribute.OrderAttributeString & " DESC"
            End If
            strConcat = ", "
        Next

        Return AllOrder
    End Function

    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            ' Each time the value is set, the clause text is rebuilt.
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property
    Private Sub Init_order_Orders()
        Me.Order = New ArrayList()
    End Sub

    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function
    ''' <summary>
    ''' Position i holds the column for Attribute value i.
    ''' </summary>
    Private Shared attributeNames() As String = { _
        "T1.[OrderID]", _
        "T1.[OrderAccountID]", _
        "T1.[OrderedDate]", _
        "T1.[OrderNo]", _
        "T1.[OrderCheckoutDate]", _
        "T2.[EmployeeFirstName]", _
        "T2.[EmployeeLastName]", _
        "T1.[CompanyID]", _
        "T3.[CompanyName]", _
        "T3.[CompanyTel]"}
    Protected Sub Cleanup()

'Cleanup code is with dsDefault cleanup
        If Not dsDefault Is Nothing Then dsDefault.Dispose()
    End Sub
    Private Sub Initialize()
        m_Disposed = False
    End Sub
End Class
