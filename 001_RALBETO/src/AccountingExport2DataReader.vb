' Reads orders whose checkout date falls in a given range, joined to their employee and
' (optionally) their company, and hands the caller an open data reader over the result. Callers
' may set Filter and Order before calling Open; Open turns them into extra WHERE text and an ORDER
' BY clause. Each Open call first disposes any previous data store, then builds a new one. Dispose
' (or Close) releases the reader, the connection and the data store, in that order. The Attribute
' enum values index attributeNames, so the two must list columns in the same order.
Option Strict Off
Option Explicit On

Imports Deklarit.Data

Public Class AccountingExport2DataReader
    Implements IDisposable

    ''' <summary>
    ''' Raw filter text as set through Filter; filterString holds that text after
    ''' QueryHelper.AddFilterString, and while no filter is set it is Nothing, which VB concatenates
    ''' as an empty string.
    ''' </summary>
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String

    Private orderString As String
    Private orderArray As Global.System.Collections.ArrayList

    ''' <summary>
    ''' Guards Dispose so its closing steps run once per Open; init_reader resets it.
    ''' </summary>
    Private m_Disposed As Boolean

    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmOrdersSelect3 As ReadWriteCommand
    Private OrdersSelect3 As Global.System.Data.IDataReader

    ' This array holds the names of the different attributes in the database
    Private Shared attributeNames As String() = New String() { _
        "T1.[OrderID]", _
        "T1.[OrderAccountID]", _
        "T1.[OrderNo]", _
        "T1.[OrderedDate]", _
        "T1.[OrderCheckoutDate]", _
        "T3.[CompanyName]", _
        "T3.[CompanyCode]", _
        "T3.[CompanyTruckRunNo]", _
        "T2.[EmployeeFirstName]", _
        "T2.[EmployeeLastName]", _
        "T1.[OrderPackaged]", _
        "T1.[OrderHalfPackaged]", _
        "T1.[OrderReady]", _
        "T1.[OrderInactive]", _
        "T1.[OrderExported]" _
    }

    Public Sub New()
        Init_order_Orders()
        orderString = GetOrderString(Order)

    End Sub

    Private Sub init_reader()
        If dsDefault IsNot Nothing Then Dispose()
        Initialize()

        ' Recomputed here, so Order changes made after construction still take effect on the next
        ' Open.
        orderString = GetOrderString(Order)
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Public Function Open(ByVal dteStartCheckoutDate As Global.System.DateTime, ByVal dteEndCheckoutDate As Global.System.DateTime) As Global.System.Data.IDataReader

        init_reader()

        ' Get a connection from the datastore
        connDefault = dsDefault.GetReadWriteConnection()

        ' Both date bounds are inclusive. The LEFT JOIN leaves company columns null for orders
        ' without a company, and the IS NULL test keeps those orders. Filter text is pasted
        ' verbatim between WHERE and the date condition. The query returns three columns beyond
        ' attributeNames: EmployeeID, CompanyID and CompanyCustomText5.
        cmOrdersSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T1.[OrderAccountID], T1.[OrderNo], T1.[OrderedDate], T1.[OrderCheckoutDate], T3.[CompanyName], T3.[CompanyCode], T3.[CompanyTruckRunNo], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderReady], T1.[OrderInactive], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID], T3.[CompanyCustomText5] FROM (([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) WHERE " & filterString & "  (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T3.[CompanyCustomText5] IS NULL OR T3.[CompanyCustomText5] <> 'Y')" & orderString & "  ", False)

        ' Create the parameters
        If cmOrdersSelect3.IDbCommand.Parameters.Count = 0 Then
            ' Parameters are added only when the command has none. Their order fixes the indexes
            ' used below: 0 is the start date, 1 is the end date.
            cmOrdersSelect3.IDbCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", Global.System.Data.SqlDbType.DateTime))
            cmOrdersSelect3.IDbCommand.Parameters.Add(New Global.System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", Global.System.Data.SqlDbType.DateTime))
        End If

        cmOrdersSelect3.SetParameterDateTimeObject(0, dteStartCheckoutDate)
        cmOrdersSelect3.SetParameterDateTimeObject(1, dteEndCheckoutDate)


        ' The reader is opened with CommandBehavior.CloseConnection, so closing it also closes the
        ' connection. The caller reads from the returned reader and must then call Close or
        ' Dispose on this object.
        cmOrdersSelect3.ErrorMask = ErrorMask.ThrowOnNotFound

        ' Execute the command
        Me.OrdersSelect3 = cmOrdersSelect3.ExecuteReader(Global.System.Data.CommandBehavior.CloseConnection)

        ' Return the datareader
        Return Me.OrdersSelect3
    End Function


    Public Sub Dispose() Implements IDisposable.Dispose
        If Not (Me.m_Disposed) Then
            Me.m_Disposed = True
            ' The nested Try/Finally blocks ensure the connection is closed and Cleanup runs even
            ' if closing the reader throws.
            Try
                If Me.OrdersSelect3 IsNot Nothing Then
                    Me.OrdersSelect3.Close()
                End If
            Finally
                Try
                    If connDefault IsNot Nothing Then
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

    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            ' The enum value is cast to its integer position in attributeNames, so
            ' OrderAttributeName.OrderNo (2) maps to "T1.[OrderNo]".
            Me.OrderAttributeString = attributeNames(CType(Me.OrderAttributeName, Integer))
        End Sub
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(CType(Me.OrderAttributeName, Integer))
        End Sub

    End Class

    Public Property Order() As Global.System.Collections.ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As Global.System.Collections.ArrayList)
            orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' The list must not be Nothing and must hold only OrderAttribute items. Example: a list of
    ''' [OrderNo ascending, OrderedDate descending] gives " ORDER BY  T1.[OrderNo],
    ''' T1.[OrderedDate] DESC". An empty list gives "", so the query has no ORDER BY.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As Global.System.Collections.ArrayList) As String
        Dim StringOrder As String = ""
        Dim OrderBy As String = ""
        Dim OrderAttr As OrderAttribute

        If ListOrder.Count > 0 Then
            OrderBy = " ORDER BY "
        End If

        For Each OrderAttr In ListOrder
            If (OrderAttr.OrderAttributeAscending) Then
                StringOrder = StringOrder & OrderBy & " " & OrderAttr.OrderAttributeString
            Else
                StringOrder = StringOrder & OrderBy & " " & OrderAttr.OrderAttributeString & " DESC"
            End If
            OrderBy = ", "
        Next
        Return StringOrder
    End Function

    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            ' Both the raw and the converted text are kept; only the converted filterString
            ' reaches the SQL built by Open.
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    Private Sub Init_order_Orders()
        ' Starts empty, so the constructor's GetOrderString call yields an empty string until
        ' items are added.
        Order = New Global.System.Collections.ArrayList()
    End Sub

    Public Enum Attribute
        OrderID
        OrderAccountID
        OrderNo
        OrderedDate
        OrderCheckoutDate
        CompanyName
        CompanyCode
        CompanyTruckRunNo
        EmployeeFirstName
        EmployeeLastName
        OrderPackaged
        OrderHalfPackaged
        OrderReady
        OrderInactive
        OrderExported
    End Enum

    ' Use this function to get the real name of the attribute as it is in the database
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        ' Uses the same enum-to-index mapping as OrderAttribute.
        Return attributeNames(CInt(attribute))
    End Function


    ' Clean up
    Protected Sub Cleanup()
        ' Disposes only the data store; Dispose closes the reader and connection before calling
        ' this.
        If dsDefault IsNot Nothing Then
            dsDefault.Dispose()
        End If
    End Sub

    ' Initialize
    Private Sub Initialize()
        ' This flag is used to prevent the object from begin disposed more than once
        m_Disposed = False
    End Sub
End Class
