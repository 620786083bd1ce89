Imports Deklarit
Imports Deklarit.Data
Imports System.Data

''' <summary>
''' Runs a report query over order line items that have a non-empty price-change reason, joined with
''' product, order, employee and company data, and returns an open IDataReader to the caller.
''' Callers may set Order, a list of OrderAttribute, and Filter before calling Open. Open rebuilds
''' the data store, turns Order into an ORDER BY suffix, splices the filter text into the WHERE
''' clause, binds the date range and company pattern, and then executes the query. The Attribute
''' enum and the shared attributeNames array are aligned by position, so each enum value maps to the
''' qualified column text used for sorting. Dispose closes the reader, the connection and the data
''' store, and it also runs at the start of every Open, so a second Open closes the reader from the
''' first.
''' </summary>
Public Class PriceChangeReasonRptViewDataReader
    Implements System.IDisposable

    ''' <summary>
    ''' Starts with an empty Order list, so orderString is empty and no ORDER BY is added unless
    ''' Order is changed before Open.
    ''' </summary>
    Public Sub New()
        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub

    ''' <summary>
    ''' Dispose releases any earlier reader, connection and data store. Initialize then clears the
    ''' disposed flag that Dispose just set, and orderString is rebuilt so that edits to Order made
    ''' since construction apply to this query.
    ''' </summary>
    Private Sub init_reader()
        Dispose()
        Initialize()
        orderString = GetOrderString(Order)

        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)

        m_Disposed = False
    End Sub

    ''' <summary>
    ''' Both date bounds are inclusive (&gt;= and &lt;=). The Filter text is inserted ahead of the
    ''' fixed conditions, and the ORDER BY suffix is appended last.
    ''' </summary>
    Public Function Open(ByVal strCompanyName As String, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date) As IDataReader

        Init_Reader()

        connDefault = dsDefault.GetReadWriteConnection
        cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT " + _
            "T1.[OrderID], " + _
            "T3.[CompanyID], " + _
            "T5.[CompanyName], " + _
            "T3.[OrderNo], " + _
            "T3.[OrderedDate], " + _
            "T3.[EmployeeID], " + _
            "T4.[EmployeeFirstName], " + _
            "T4.[EmployeeLastName], " + _
            "T1.[ProductID], " + _
            "T2.[ProductPLUCode], " + _
            "T2.[ProductDescription], " + _
            "T1.[ItemUnitPrice], " + _
            "T1.[ItemQuantity], " + _
            "T1.[PriceChangeReason] " + _
        "FROM (((([OrdersDetails] T1 " + _
            "INNER JOIN [Product] T2 " + _
            "ON T2.[ProductID] = T1.[ProductID]) " + _
            "INNER JOIN [Orders] T3 " + _
            "ON T3.[OrderID] = T1.[OrderID]) " + _
            "INNER JOIN [Employee] T4 " + _
            "ON T4.[EmployeeID] = T3.[EmployeeID]) " + _
            "LEFT JOIN [Company] T5 " + _
            "ON T5.[CompanyID] = T3.[CompanyID]) " + _
        "WHERE " + filterString + " " + _
            " (T1.[PriceChangeReason] <> '') AND " + _
            "(T3.[OrderedDate] >= @dtStartOrderDate and T3.[OrderedDate] <= @dtEndOrderDate) AND " + _
            "(T5.[CompanyName] like @strCompanyName)" + orderString + "  ", False)
        ' Parameters are added only when the command has none yet, so a command that already
        ' carries them does not get duplicates. Their positions (0, 1, 2) are what the
        ' SetParameter calls below rely on.
        If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dtStartOrderDate", System.Data.SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dtEndOrderDate", System.Data.SqlDbType.DateTime))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@strCompanyName", System.Data.SqlDbType.VarChar, 50))
        End If

        ' The trimmed name is padded with '%' to the 50-character parameter width, so LIKE treats
        ' it as a prefix. For example, "Acme " becomes "Acme" followed by 46 '%' characters, and
        ' an empty name matches any non-null CompanyName.
        lV8strComp = Utils.StringUtil.PadRight(Utils.StringUtil.RTrim(strCompanyName), 50, "%")
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(0, dtStartOrderDate)
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dtEndOrderDate)
        cmOrdersDetailsSelect3.SetParameter(2, lV8strComp)

        cmOrdersDetailsSelect3.ErrorMask = ErrorMask.DeklaritErrors
        ' CloseConnection ties the connection to the returned reader, so closing that reader also
        ' closes the connection.
        OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return OrdersDetailsSelect3
    End Function

    ''' <summary>
    ''' The nested Try/Finally blocks make the connection close and Cleanup still run if closing the
    ''' reader throws. The m_Disposed flag makes repeated calls do nothing until init_reader resets
    ''' it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If (Not m_Disposed) Then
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

    ''' <summary>
    ''' filterCondition keeps the text exactly as given, while filterString is the QueryHelper form
    ''' placed into SQL. If Filter is never set, filterString stays Nothing and adds nothing to the
    ''' WHERE clause.
    ''' </summary>
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String

    Private orderString As String
    Private orderArray As ArrayList

    ''' <summary>
    ''' With (OrderedDate, ascending) and then (CompanyName, descending), this yields " ORDER BY
    ''' T3.[OrderedDate],  T5.[CompanyName] DESC". An empty list yields "", and every element must
    ''' be an OrderAttribute or the For Each cast fails.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim strOrder As String
        Dim Diff As String

        strOrder = ""
        Diff = ""
        If ListOrder.Count > 0 Then
            Diff = " ORDER BY "
        End If

        Dim OrderAttr As OrderAttribute
        For Each OrderAttr In ListOrder
            If OrderAttr.OrderAttributeAscending Then
                strOrder = strOrder + Diff + " " + OrderAttr.OrderAttributeString
            Else
                strOrder = strOrder + Diff + " " + OrderAttr.OrderAttributeString + " DESC"
            End If
            Diff = ", "
        Next

        Return strOrder
    End Function

    ''' <summary>
    ''' The list is read only when orderString is rebuilt, in the constructor and in each Open.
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
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList()
        End Sub

    ''' <summary>
    ''' Each member's ordinal indexes attributeNames, so the order of members must match that array.
    ''' </summary>
    Public Enum Attribute
        OrderID

        CompanyID

        CompanyName

        OrderNo

        OrderedDate

        EmployeeID

        EmployeeFirstName

        EmployeeLastName

        ProductID

        ProductPLUCode

        ProductDescription

        ItemUnitPrice

        ItemQuantity

        PriceChangeReason

    End Enum

    ''' <summary>
    ''' Resolves the column text once at construction. The one-argument constructor defaults to
    ''' ascending order.
    ''' </summary>
    Public Class OrderAttribute
        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
        End Sub
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            OrderAttributeAscending = True
            OrderAttributeString = attributeNames(CInt(Me.OrderAttributeName))
        End Sub
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
    End Class

    Private m_Disposed As Boolean
    Private lV8strComp As String
    
    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmOrdersDetailsSelect3 As ReadWriteCommand
    Private OrdersDetailsSelect3 As IDataReader

    
    ''' <summary>
    ''' The entries match the Attribute ordinals and the aliased columns in the SELECT list of Open.
    ''' </summary>
    Private Shared attributeNames As String() = { _
        "T1.[OrderID]", _
        "T3.[CompanyID]", _
        "T5.[CompanyName]", _
        "T3.[OrderNo]", _
        "T3.[OrderedDate]", _
        "T3.[EmployeeID]", _
        "T4.[EmployeeFirstName]", _
        "T4.[EmployeeLastName]", _
        "T1.[ProductID]", _
        "T2.[ProductPLUCode]", _
        "T2.[ProductDescription]", _
        "T1.[ItemUnitPrice]", _
        "T1.[ItemQuantity]", _
        "T1.[PriceChangeReason]" _
        }

    ''' <summary>
    ''' For example, Attribute.CompanyName, ordinal 2, returns "T5.[CompanyName]".
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(CInt(attribute))
    End Function

    ''' <summary>
    ''' Runs last in Dispose, after the reader and the connection have been closed.
    ''' </summary>
    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        m_Disposed = False
        lV8strComp = ""
    End Sub
End Class
