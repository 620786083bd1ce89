Option Strict Off
Option Explicit On

Imports Deklarit.Business.Mapping
Imports Deklarit.Data
Imports System
Imports System.Collections

Partial Public Class OrderRptViewDataReader
Implements IDisposable

    ''' <summary>
    ''' Raw filter text as given to Filter; only filterString, derived from it, is placed in the
    ''' SQL.
    ''' </summary>
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' ORDER BY text built from Order; it is rebuilt on each Open, so changes to Order made after
    ''' construction still take effect.
    ''' </summary>
    Private orderString As String
    Private orderArray As ArrayList

    ''
    '' Dynamic Where condition definition.
    ''
    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set (ByVal Value As String)
            filterCondition = Value
            ' filterString is derived once, at set time, and spliced straight ahead of the fixed
            ' company and date conditions in Open, so the value AddFilterString returns must read
            ' as the start of that WHERE clause; when Filter is never set, the Nothing value
            ' concatenates as an empty string.
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    ''
    '' Default constructor.
    ''
    Public Sub New()
        ' Order must exist before GetOrderString runs, because that method reads ListOrder.Count
        ' and would fail on Nothing.
        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub


    Private Sub init_reader()
        ' Reopening first releases the previous reader, connection and DataStore; if Close was
        ' already called, m_Disposed is True and this Dispose call does nothing.
        If dsDefault IsNot Nothing Then Dispose()
        Initialize()
        orderString = GetOrderString(Order)
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        ' Clears the flag that Dispose set during the reset above, so the next Close releases the
        ' new resources.
        m_Disposed = false
    End Sub

    ''
    '' Factory method to open the data reader. A ReadWriteConnection is
    '' retrieved and held during the lifetime of this object.
    ''
    Public Function Open(ByVal intCompanyID As Int32, ByVal dtOrderedDate As DateTime) As IDataReader
        init_reader()
        ' The connection stays in connDefault until Dispose, so one object serves one open reader
        ' at a time.
        connDefault = dsDefault.GetReadWriteConnection()
        ' The first 33 selected columns follow the Attribute enum order, so an Attribute value is
        ' also that column's ordinal in the returned reader; the last three columns have no enum
        ' member.
        cmOrdersDetailsSelect3 = connDefault.GetCommand("SELECT T1.[OrderID], T5.[EmployeeID], T5.[CompanyID], T6.[CompanyName], T6.[CompanyStatus], T6.[CompanyCreditDays], T5.[OrderNo], T5.[OrderedDate], T5.[OrderInstructions], T5.[OrderNote], T5.[OrderDiscount], T5.[OrderHalfPackaged], T5.[OrderPackaged], T5.[OrderPickup], T5.[OrderCheckoutDate], T5.[OrderInactive], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T3.[ProductType], T4.[ProductPackaging], T2.[ProductCustomText1], T2.[ProductCustomText2], T2.[ProductCustomText3], T2.[ProductCustomText4], T2.[ProductCustomText5], T1.[ProductPick], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderItemWeightBased], T1.[OrderDetailsID], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemQuantity] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " & filterString & " " & " (T5.[CompanyID] = @intCompanyID) AND (T5.[OrderedDate] = @dtOrderedDate)" & orderString & " " & " ", False)

        ' Parameters are added only when the command has none, so a command that already carries
        ' them is reused rather than given duplicates.
        If cmOrdersDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@intCompanyID", System.Data.SqlDbType.Int))
            cmOrdersDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dtOrderedDate", System.Data.SqlDbType.DateTime))
        End If

        ' Indexes 0 and 1 match the order in which @intCompanyID and @dtOrderedDate were added
        ' above.
        cmOrdersDetailsSelect3.SetParameter(0, intCompanyID)
        cmOrdersDetailsSelect3.SetParameterDateTimeObject(1, dtOrderedDate)
        cmOrdersDetailsSelect3.ErrorMask = ErrorMask.DBNoDataAllowed

        ' With CloseConnection, closing the reader also closes its connection; the caller gets the
        ' reader, but this object still closes it in Dispose.
        OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return OrdersDetailsSelect3
    End Function

    ''
    '' Releases all resources used and returns the ReadWriteConnection to the pool.
    ''
    Public Sub Dispose() Implements IDisposable.Dispose

        ' The flag makes repeated calls from Close, init_reader or a Using block harmless.
        If Not m_Disposed Then
            m_Disposed = True

            ' The nested Try/Finally blocks make sure the connection close and Cleanup still run
            ' if closing the reader throws, and Cleanup still runs if closing the connection
            ' throws.
            Try
                If OrdersDetailsSelect3 IsNot Nothing Then OrdersDetailsSelect3.Close()
            Finally
                Try
                    ' This also covers the case where Open failed before the reader was created.
                    If connDefault IsNot Nothing Then connDefault.Close()
                Finally
                    Cleanup()
                End Try
            End Try

        End If

    End Sub

    ''
    '' Closes all resources used and returns the ReadWriteConnection to the pool.
    ''
    Public Sub Close()
            Dispose()
    End Sub

    ''
    '' The list holding the attributes to order by.
    ''
    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    ''
    '' Static method to get the order by attributes as a concatenated string.
    ''
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        ' Worked example: a list holding OrderAttribute(OrderNo) and OrderAttribute(ItemUnitPrice,
        ' False) yields " ORDER BY  T5.[OrderNo],  T1.[ItemUnitPrice] DESC"; an empty list yields
        ' "", so no ORDER BY is appended.
        Dim orderClause As String = ""
        Dim sep As String = ""
    
        If ListOrder.Count > 0 Then
            sep = " ORDER BY "
        End If
    
        Dim orderAttribute As OrderAttribute
        ' Every item must be an OrderAttribute; with Option Strict Off, any other item fails with
        ' a cast exception at run time.
        For Each orderAttribute In ListOrder
            If orderAttribute.OrderAttributeAscending Then
                orderClause &= sep & " " & orderAttribute.OrderAttributeString
            Else
                orderClause &= sep & " " & orderAttribute.OrderAttributeString & " DESC"
            End If
            ' After the first item the separator becomes a comma, so " ORDER BY " appears only
            ' once.
            sep = ", "
        Next
    
        Return orderClause
    End Function

    ''
    '' Initialize the order 
    ''
    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList
    End Sub

    ''
    '' Enum that holds the attributes which can be retrieved in this object.
    ''
    Public Enum Attribute
        ''' <summary>
        ''' Each member's numeric value indexes attributeNames by position, so members and array
        ''' entries must stay in the same order and count (33 each).
        ''' </summary>
        OrderID
        EmployeeID
        CompanyID
        CompanyName
        CompanyStatus
        CompanyCreditDays
        OrderNo
        OrderedDate
        OrderInstructions
        OrderNote
        OrderDiscount
        OrderHalfPackaged
        OrderPackaged
        OrderPickup
        OrderCheckoutDate
        OrderInactive
        ProductID
        ProductPLUCode
        ProductDescription
        ProductType
        ProductPackaging
        ProductCustomText1
        ProductCustomText2
        ProductCustomText3
        ProductCustomText4
        ProductCustomText5
        ProductPick
        OrderItemType
        ItemUnitPrice
        ItemQuantity
        OrderItemWeight
        OrderItemWeightBased
        OrderDetailsID
    End Enum

    ''
    '' Definition of the attributes in the correct order.
    ''
    Private Shared attributeNames() As String = { _
        "T1.[OrderID]", _
        "T5.[EmployeeID]", _
        "T5.[CompanyID]", _
        "T6.[CompanyName]", _
        "T6.[CompanyStatus]", _
        "T6.[CompanyCreditDays]", _
        "T5.[OrderNo]", _
        "T5.[OrderedDate]", _
        "T5.[OrderInstructions]", _
        "T5.[OrderNote]", _
        "T5.[OrderDiscount]", _
        "T5.[OrderHalfPackaged]", _
        "T5.[OrderPackaged]", _
        "T5.[OrderPickup]", _
        "T5.[OrderCheckoutDate]", _
        "T5.[OrderInactive]", _
        "T1.[ProductID]", _
        "T2.[ProductPLUCode]", _
        "T2.[ProductDescription]", _
        "T3.[ProductType]", _
        "T4.[ProductPackaging]", _
        "T2.[ProductCustomText1]", _
        "T2.[ProductCustomText2]", _
        "T2.[ProductCustomText3]", _
        "T2.[ProductCustomText4]", _
        "T2.[ProductCustomText5]", _
        "T1.[ProductPick]", _
        "T1.[OrderItemType]", _
        "T1.[ItemUnitPrice]", _
        "T1.[ItemQuantity]", _
        "T1.[OrderItemWeight]", _
        "T1.[OrderItemWeightBased]", _
        "T1.[OrderDetailsID]" _
        }

    ''
    '' Returns the attribute name based on the specified Attribute.
    ''
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        ' An integer cast to Attribute outside 0 to 32 throws IndexOutOfRangeException here.
        Return attributeNames (attribute)
    End Function

    ''' <summary>
    ''' Holds one sort key for the Order list; the column text is looked up once in the constructor,
    ''' so later assigning OrderAttributeName does not update OrderAttributeString.
    ''' </summary>
    Public Class OrderAttribute

        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames (orderAttributeName)
        End Sub

        ''' <summary>
        ''' Shorthand for an ascending sort on the given attribute.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames (orderAttributeName)
        End Sub    
    End Class

    ''' <summary>
    ''' Disposes the DataStore but leaves the field set, which is why init_reader's check still sees
    ''' it on a later Open.
    ''' </summary>
    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub
    ''
    '' The default DataStore for the default database.
    ''
    Private dsDefault As DataStore

    ''
    '' The default ReadWriteConnection held during the lifetime of this object.
    ''
    Private connDefault As ReadWriteConnection

    ''
    '' Object-wide ReadWriteCommand
    ''
    Private cmOrdersDetailsSelect3 As ReadWriteCommand

    ''
    '' The IDataReader to retrieve the data from.
    ''
    Private OrdersDetailsSelect3 As IDataReader

    ''
    '' Initialize the object for (re)use
    ''
    Private Sub Initialize()
        ' Resets the disposal flag so a reader object can be reopened after Close.
        m_Disposed = False
    End Sub

    ''
    '' Boolean variable to detect redundant Dispose() calls.
    ''
    Private m_Disposed As Boolean

End Class
