Imports System
Imports System.Collections
Imports System.Data
Imports Deklarit.Data

''' <summary>
''' Builds and runs a SQL Server query that joins delivery details with their orders, companies,
''' states, suburbs, deliveries, employees and vehicles, and hands back the rows as an IDataReader.
''' Callers may set Filter and Order before calling Open, which turns them into a WHERE prefix and
''' an ORDER BY clause while always keeping only rows whose OrderPickup is 0. Each Open releases any
''' store left by an earlier call and then creates a new store, connection and command. Dispose or
''' Close releases the reader, the connection and the store, in that order.
''' </summary>
Public Class DeliveryViewDataReader
    Implements IDisposable

    ''' <summary>
    ''' Raw filter as assigned through Filter; filterString holds the AddFilterString result, which
    ''' Open places directly before the fixed OrderPickup condition, and an unset Nothing
    ''' concatenates as an empty string.
    ''' </summary>
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' ORDER BY clause built from Order by the constructor and again on every Open, so changes to
    ''' Order only take effect at the next Open.
    ''' </summary>
    Private orderString As String
    Private orderArray As ArrayList
    ''' <summary>
    ''' Makes Dispose run its release steps once per Open; Initialize resets it when Open builds a
    ''' new store.
    ''' </summary>
    Private m_Disposed As Boolean
    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmDeliveryDetailsSelect3 As Deklarit.Data.ReadWriteCommand
    Private DeliveryDetailsSelect3 As IDataReader
    ''' <summary>
    ''' Indexed by the integer value of Attribute, so entries must stay in the same order as the
    ''' enum; the T1 to T8 aliases are the ones defined in Open's FROM clause.
    ''' </summary>
    Private Shared attributeNames() As String = New String() {  _
                                                                "T1.[DeliveryID]", _
                                                                "T6.[VehicleID]", _
                                                                "T8.[CarPlate]", _
                                                                "T6.[EmployeeID]", _
                                                                "T7.[EmployeeFirstName]", _
                                                                "T7.[EmployeeLastName]", _
                                                                "T6.[DeliveryDate]", _
                                                                "T1.[OrderID]", _
                                                                "T2.[OrderNo]", _
                                                                "T2.[CompanyID]", _
                                                                "T3.[CompanyName]", _
                                                                "T3.[CompanyAddress]", _
                                                                "T3.[CompanyCreditDays]", _
                                                                "T3.[SuburbID]", _
                                                                "T5.[SuburbName]", _
                                                                "T3.[StateID]", _
                                                                "T4.[StateName]", _
                                                                "T5.[SuburbPostcode]", _
                                                                "T2.[OrderHalfPackaged]", _
                                                                "T2.[OrderPackaged]", _
                                                                "T1.[DeliveryPriority]", _
                                                                "T1.[DeliveryInstructions]", _
                                                                "T2.[OrderPickup]"  _
                                                              }

    Public Enum Attribute
        DeliveryID
        VehicleID
        CarPlate
        EmployeeID
        EmployeeFirstName
        EmployeeLastName
        DeliveryDate
        OrderID
        OrderNo
        CompanyID
        CompanyName
        CompanyAddress
        CompanyCreditDays
        SuburbID
        SuburbName
        StateID
        StateName
        SuburbPostcode
        OrderHalfPackaged
        OrderPackaged
        DeliveryPriority
        DeliveryInstructions
        OrderPickup
    End Enum

    ''' <summary>
    ''' One sort key for Order; the column text is looked up when the object is constructed, so
    ''' later changing OrderAttributeName does not update OrderAttributeString.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
        ''' <summary>
        ''' Sorts ascending when no direction is given.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Starts with an empty Order list, so the query is unsorted unless keys are added.
    ''' </summary>
    Public Sub New()
        Init_order_Deliverydetails()
        Me.orderString = GetOrderString(Me.Order)
    End Sub

    Private Sub init_reader()
        Me.Initialize()
        Me.orderString = GetOrderString(Me.Order)
        Me.dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
        m_Disposed = False
    End Sub
    
    Public Function Open() As IDataReader
        If Me.dsDefault IsNot Nothing Then Dispose()
        init_reader()
        Me.connDefault = Me.dsDefault.GetReadWriteConnection()
        ' Inner joins drop details with no matching order, delivery, employee or vehicle, while
        ' left joins keep orders whose company, state or suburb is missing, returning nulls in
        ' those columns.
        Me.cmDeliveryDetailsSelect3 = Me.connDefault.GetCommand("SELECT T1.[DeliveryID], T6.[VehicleID], T8.[CarPlate], T6.[EmployeeID], T7.[EmployeeFirstName], T7.[EmployeeLastName], T6.[DeliveryDate], T1.[OrderID], T2.[OrderNo], T2.[CompanyID], T3.[CompanyName], T3.[CompanyAddress], T3.[CompanyCreditDays], T3.[SuburbID], T5.[SuburbName], T3.[StateID], T4.[StateName], T5.[SuburbPostcode], T2.[OrderHalfPackaged], T2.[OrderPackaged], T1.[DeliveryPriority], T1.[DeliveryInstructions], T2.[OrderPickup] " + _
                                           "FROM ((((((([DeliveryDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) LEFT JOIN [State] T4 ON T4.[StateID] = T3.[StateID]) LEFT JOIN [Suburb] T5 ON T5.[SuburbID] = T3.[SuburbID]) INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) INNER JOIN [Employee] T7 ON T7.[EmployeeID] = T6.[EmployeeID]) INNER JOIN [Vehicle] T8 ON T8.[VehicleID] = T6.[VehicleID]) " + _
                                           "WHERE " & Me.filterString & "  T2.[OrderPickup] = 0" + Me.orderString + "  ", False)
        Me.cmDeliveryDetailsSelect3.ErrorMask = Deklarit.Data.ErrorMask.NoDataFound
        ' CloseConnection makes closing the returned reader also close the connection, so a caller
        ' that only closes the reader still frees it.
        Me.DeliveryDetailsSelect3 = Me.cmDeliveryDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Open = Me.DeliveryDetailsSelect3
    End Function
    '
    ' Implementazione dell' interfaccia IDisposable
    '
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            ' The nested Finally blocks make sure the connection is closed and the store disposed
            ' even if closing the reader throws.
            Try
                If Me.DeliveryDetailsSelect3 IsNot Nothing Then Me.DeliveryDetailsSelect3.Close()
            Finally
                Try
                    If Me.connDefault IsNot Nothing Then Me.connDefault.Close()
                Finally
                    Me.Cleanup()
                End Try
            End Try
        End If
    End Sub

    Public Sub Close()
        Dispose()
    End Sub

    '
    ' Public subs and methods
    '
    Public Property Order() As ArrayList
        Get
            Order = Me.orderArray
        End Get
        Set(ByVal value As ArrayList)
            Me.orderArray = value
        End Set
    End Property

    ''' <summary>
    ''' Example: CompanyName ascending then DeliveryDate descending gives " ORDER BY
    ''' T3.[CompanyName], T6.[DeliveryDate] DESC". An empty list gives an empty string, and each
    ''' item must be an OrderAttribute or the loop's cast fails.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim sOrderString As String
        Dim sFirstColumnChar As String
        sOrderString = ""
        sFirstColumnChar = ""
        If ListOrder.Count > 0 Then
            sFirstColumnChar = " ORDER BY "
        End If
        Dim ColumnOrder As OrderAttribute
        For Each ColumnOrder In ListOrder
            If ColumnOrder.OrderAttributeAscending Then
                sOrderString = sOrderString & sFirstColumnChar & " " & ColumnOrder.OrderAttributeString
            Else
                sOrderString = sOrderString & sFirstColumnChar & " " & ColumnOrder.OrderAttributeString & " DESC"
            End If
            ' Every key after the first is separated by a comma instead of the ORDER BY keyword.
            sFirstColumnChar = ","
        Next
        GetOrderString = sOrderString
    End Function
    ''' <summary>
    ''' Setting the filter immediately recomputes filterString; the query uses it at the next Open.
    ''' </summary>
    Public Property Filter() As String
        Get
            Filter = Me.filterCondition
        End Get
        Set(ByVal value As String)
            Me.filterCondition = value
            Me.filterString = Deklarit.Data.QueryHelper.AddFilterString(Me.filterCondition)
        End Set
    End Property

    Private Sub Init_order_Deliverydetails()
        Me.Order = New ArrayList
    End Sub

    ''' <summary>
    ''' Returns the table-qualified column text for an attribute, the same text used in the SELECT
    ''' list.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        GetAttributeName = attributeNames(attribute)
    End Function

    ''' <summary>
    ''' Disposes the store but leaves dsDefault set, so the next Open still calls Dispose; that call
    ''' does nothing because m_Disposed is already True, and init_reader then replaces the store.
    ''' </summary>
    Protected Sub Cleanup()
        If Me.dsDefault IsNot Nothing Then Me.dsDefault.Dispose()
    End Sub
    ''' <summary>
    ''' Called by init_reader so the next Dispose runs its release steps for the new reader and
    ''' connection.
    ''' </summary>
    Private Sub Initialize()
        m_Disposed = False
    End Sub
End Class
