' Runs a fixed SQL Server query that lists the orders on one delivery, joined with the delivery's
' date, vehicle plate, driver name, customer company, suburb and state, and returns it as a live
' data reader. The caller sets Order and Filter first, then calls Open for each run. Each Open
' rebuilds the data store and the command text from the current sort list and filter fragment.
' Dispose or Close releases the reader, the connection and the store, and must be called once the
' returned reader is no longer needed.
Imports System
Imports System.Data
Imports System.Data.SqlClient

Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Holds one open reader at a time; a new Open releases the reader, connection and store from the
''' previous call first.
''' </summary>
Public Class DeliveryRptViewDataReader
    Implements IDisposable
    Private filterCondition As String
    ''' <summary>
    ''' Derived from filterCondition by the Filter setter and spliced verbatim at the start of the
    ''' WHERE clause, ahead of the fixed conditions.
    ''' </summary>
    Private filterString As String
    Private filterStringCond As String
    Private orderString As String
    ''' <summary>
    ''' Sort list of OrderAttribute items; it is turned into the ORDER BY text when the object is
    ''' built and again at every Open.
    ''' </summary>
    Private orderArray As ArrayList
    Private m_Disposed As Boolean
    ''' <summary>
    ''' Hold the driver name patterns after trimming and padding with "%", as sent to the query.
    ''' </summary>
    Dim lV8strDriv, lV9strDriv As String
    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmDeliveryDetailsSelect3 as Deklarit.Data.ReadWriteCommand
    Private DeliveryDetailsSelect3 As IDataReader
    Enum Attribute
        DeliveryID
        DeliveryDate
        CarPlate
        EmployeeFirstName
        EmployeeLastName
        DeliveryPriority
        DeliveryInstructions
        OrderID
        OrderAccountID
        OrderCartonCount
        OrderHookCount
        OrderNo
        OrderInstructions
        OrderNote
        CompanyName
        CompanyAddress
        CompanyCreditDays
        SuburbName
        StateName
        SuburbPostcode
    End Enum
    ''' <summary>
    ''' Indexed by the Attribute enum's integer value, so the two must keep the same order and the
    ''' same count, currently 20.
    ''' </summary>
    Private Shared attributeNames As String() = { _
        "T1.[DeliveryID]", _
        "T6.[DeliveryDate]", _
        "T7.[CarPlate]", _
        "T8.[EmployeeFirstName]", _
        "T8.[EmployeeLastName]", _
        "T1.[DeliveryPriority]", _
        "T1.[DeliveryInstructions]", _
        "T1.[OrderID]", _
        "T2.[OrderAccountID]", _
        "T2.[OrderCartonCount]", _
        "T2.[OrderHookCount]", _
        "T2.[OrderNo]", _
        "T2.[OrderInstructions]", _
        "T2.[OrderNote]", _
        "T3.[CompanyName]", _
        "T3.[CompanyAddress]", _
        "T3.[CompanyCreditDays]", _
        "T4.[SuburbName]", _
        "T5.[StateName]", _
        "T4.[SuburbPostcode]"}
    Private table As IDataReader
    ''' <summary>
    ''' Default sort is DeliveryPriority ascending.
    ''' </summary>
    Public Sub New()
        Init_order_Deliverydetails()
        Me.orderString = GetOrderString(Order)
    End Sub
    Private Sub init_reader()
        ' Releases everything left from a previous Open before new resources are made.
        If dsDefault IsNot Nothing Then Dispose()
        Initialize()
        ' Recomputed here so that Order changes made after construction reach the next query.
        Me.orderString = GetOrderString(Order)
        dsDefault = New Deklarit.Data.DataStore( _
            New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub
    Public Function Open(strDriverFirstName As String, strDriverLastName As String, strCarPlate As String, dtDeliveryDate As DateTime) As System.data.IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        ' The driver name conditions are substring matches, while the plate and the date must
        ' match exactly, so the date's time part must match as well.
        cmDeliveryDetailsSelect3 = connDefault.GetCommand("SELECT T1.[DeliveryID], T6.[DeliveryDate], T7.[CarPlate], T8.[EmployeeFirstName], T8.[EmployeeLastName], T1.[DeliveryPriority], T1.[DeliveryInstructions], T1.[OrderID], T2.[OrderAccountID], T2.[OrderCartonCount], T2.[OrderHookCount], T2.[OrderNo], T2.[OrderInstructions], T2.[OrderNote], T3.[CompanyName], T3.[CompanyAddress], T3.[CompanyCreditDays], T4.[SuburbName], T5.[StateName], T4.[SuburbPostcode], T6.[VehicleID], T6.[EmployeeID], T2.[CompanyID], T3.[SuburbID], T3.[StateID] FROM ((((((([DeliveryDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) LEFT JOIN [Suburb] T4 ON T4.[SuburbID] = T3.[SuburbID]) LEFT JOIN [State] T5 ON T5.[StateID] = T3.[StateID]) INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) INNER JOIN [Vehicle] T7 ON T7.[VehicleID] = T6.[VehicleID]) INNER JOIN [Employee] T8 ON T8.[EmployeeID] = T6.[EmployeeID]) WHERE " + Me.filterString + "  (T8.[EmployeeFirstName] like '%' + @strDriverFirstName + '%') AND (T8.[EmployeeLastName] like '%' + @strDriverLastName + '%') AND (T7.[CarPlate] = @strCarPlate) AND (T6.[DeliveryDate] = @dtDeliveryDate)" + Me.orderString + "  ", False)
        ' Parameters are added only when the returned command has none yet, so a command handed
        ' back again does not get duplicates.
        if cmDeliveryDetailsSelect3.idbcommand.Parameters.count = 0  then
        cmDeliveryDetailsSelect3.IDbCommand.Parameters.add(new SqlClient.SqlParameter("@strDriverFirstName", SqlDbType.VarChar , 50))
        cmDeliveryDetailsSelect3.IDbCommand.Parameters.add(new SqlClient.SqlParameter("@strDriverLastName", SqlDbType.VarChar , 50))
        cmDeliveryDetailsSelect3.IDbCommand.Parameters.add(new SqlClient.SqlParameter("@strCarPlate", SqlDbType.VarChar , 50))
        cmDeliveryDetailsSelect3.IDbCommand.Parameters.add(new SqlClient.SqlParameter("@dtDeliveryDate", SqlDbType.DateTime ))
        end if
        ' Example: "Ann  " is trimmed to "Ann" and padded to 50 characters with "%", giving
        ' "Ann%%%…". Together with the surrounding '%' this matches any first name that contains
        ' "Ann". An empty name matches every row.
        lV8strDriv =  Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(strDriverFirstName), 50, "%")
        lV9strDriv =  Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(strDriverLastName), 50, "%")
        cmDeliveryDetailsSelect3.SetParameter(0, lV8strDriv)
        cmDeliveryDetailsSelect3.SetParameter(1, lV9strDriv)
        cmDeliveryDetailsSelect3.SetParameter(2, strCarPlate)
        cmDeliveryDetailsSelect3.SetParameterDateObject(3, dtDeliveryDate)
        cmDeliveryDetailsSelect3.ErrorMask = Deklarit.Data.ErrorMask.NoMask
        ' With CloseConnection, closing the returned reader also closes its connection.
        DeliveryDetailsSelect3 = cmDeliveryDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return DeliveryDetailsSelect3
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag is set before any cleanup, so repeated calls do nothing. The nested Finally
        ' blocks still close the connection and dispose the store when an earlier step throws.
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If Me.DeliveryDetailsSelect3 IsNot Nothing Then Me.DeliveryDetailsSelect3.Close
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
    Public Property Order() As ArrayList
        Get
            Return Me.orderArray
        End Get
        Set(value As ArrayList)
            orderArray = value
        End Set
    End Property
    ''' <summary>
    ''' Example: DeliveryPriority ascending, then OrderID descending, gives " ORDER BY
    ''' T1.[DeliveryPriority],  T1.[OrderID] DESC". An empty list gives "".
    ''' </summary>
    Public Shared Function GetOrderString(ListOrder As ArrayList) As String
        Dim strTmp As String = ""
        Dim orderStr As String = ""
        IF ListOrder.Count > 0 Then
            orderStr = " ORDER BY "
        End If
        Dim oa As OrderAttribute
        For Each oa In ListOrder
            IF oa.OrderAttributeAscending then
                strTmp &= orderStr & " " & oa.OrderAttributeString
            Else
                strTmp &= orderStr & " " &  oa.OrderAttributeString & " DESC"
            End If
            orderStr = ", "
        Next
        Return strTmp
    End Function
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        Public Sub New(orderAttributeName As Attribute, orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            ' Resolves the enum value to its table-qualified column through attributeNames.
            Me.OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub
        Public Sub New(orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub
    End Class
    Public Property Filter() As String
        Get
            Return Me.filterCondition
        End Get
        Set(Value As String)
            Me.filterCondition = Value
            ' The raw condition is kept for the getter, and the converted fragment takes effect on
            ' the next Open.
            Me.filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property
    Private Sub Init_order_Deliverydetails()
        Me.Order = new ArrayList()
        Me.order.add(new OrderAttribute(Attribute.DeliveryPriority, True))
    End Sub
    Public Shared Function GetAttributeName(attribute As Attribute) As String
        Return attributeNames(CInt(attribute))
    End Function
    Protected Sub Cleanup()
        ' Disposes the store created in init_reader, and runs even when closing the reader or the
        ' connection fails.
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub
    Private Sub Initialize()
        ' Clears the flag so that the resources created next are released by the following
        ' Dispose.
        m_Disposed = False
         lV8strDriv = "" 
         lV9strDriv = "" 
    End Sub
End Class
