' Reads delivery detail rows for one vehicle plate on one delivery date, joining each delivery
' line to its order, company, suburb, state, delivery and vehicle. Callers may set Filter and
' Order first, then call Open, which builds the SQL text, binds the two parameters and returns a
' live data reader. Open opens a fresh data store each time and first disposes any earlier one, so
' a single instance can be reopened. Dispose or Close releases the reader, the connection and the
' data store.
Imports System
Imports System.Collections
Imports System.Data
Imports Deklarit.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Public Class DeliveryDetailsRptViewDataReader
    Implements IDisposable
    
#Region "User Interface"

    ''' <summary>
    ''' Starts with an empty sort list, so the query has no ORDER BY unless Order is replaced before
    ''' Open.
    ''' </summary>
    Public Sub New()
        Init_order_Deliverydetails()
        orderString = GetOrderString(Order)
    End Sub

    ''' <summary>
    ''' Sorting is recomputed here from the current Order list, so changes made after construction
    ''' take effect on the next Open. A previous reader, connection and store are released before
    ''' the new store is created.
    ''' </summary>
    Private Sub init_reader()
        If dsDefault IsNot Nothing Then Dispose()
        Initialize()
        orderString = GetOrderString(Order)

        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Public Function Open( _
            ByVal strCarPlate As String _
            , ByVal dtDeliveryDate As Date _
            ) As System.Data.IDataReader

        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()
        ' The Filter text is placed directly in front of the fixed plate and date conditions; an
        ' unset Filter concatenates as empty in VB. Orders, Delivery and Vehicle are inner joins,
        ' so lines without them are dropped, while Company, Suburb and State are left joins whose
        ' columns come back NULL when missing.
        cmDeliveryDetailsSelect3 = connDefault.GetCommand("SELECT T1.[DeliveryID], T6.[DeliveryDate], T7.[CarPlate], T1.[DeliveryPriority], T1.[DeliveryInstructions], T1.[OrderID], T2.[OrderAccountID], T2.[OrderCartonCount], T2.[OrderHookCount], T2.[OrderNo], T2.[OrderInstructions], T2.[OrderNote], T3.[CompanyName], T3.[CompanyCreditDays], T3.[CompanyAddress], T4.[SuburbName], T5.[StateName], T4.[SuburbPostcode], T6.[VehicleID], T2.[CompanyID], T3.[SuburbID], T3.[StateID] FROM (((((([DeliveryDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID]) LEFT JOIN [Suburb] T4 ON T4.[SuburbID] = T3.[SuburbID]) LEFT JOIN [State] T5 ON T5.[StateID] = T3.[StateID]) INNER JOIN [Delivery] T6 ON T6.[DeliveryID] = T1.[DeliveryID]) INNER JOIN [Vehicle] T7 ON T7.[VehicleID] = T6.[VehicleID]) WHERE " & filterString & "  (T7.[CarPlate] = @strCarPlate) AND (T6.[DeliveryDate] = @dtDeliveryDate)" & orderString & "  ", False)
        
        ' Parameters are added only when the command has none yet; the values are then set by
        ' position, so index 0 is the plate and 1 is the date.
        If cmDeliveryDetailsSelect3.IDbCommand.Parameters.Count = 0 Then
            cmDeliveryDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@strCarPlate", System.Data.SqlDbType.VarChar, 50))
            cmDeliveryDetailsSelect3.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dtDeliveryDate", System.Data.SqlDbType.DateTime))
        End If
        cmDeliveryDetailsSelect3.SetParameter(0, strCarPlate)
        ' The date is compared for exact equality, so a time part on dtDeliveryDate must match the
        ' stored value.
        cmDeliveryDetailsSelect3.SetParameterDateObject(1, dtDeliveryDate)
        cmDeliveryDetailsSelect3.ErrorMask = ErrorMask.ForeignKey

        ' CloseConnection ties the connection's lifetime to the reader, so closing the returned
        ' reader also closes the connection.
        DeliveryDetailsSelect3 = cmDeliveryDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return DeliveryDetailsSelect3

    End Function

    ''' <summary>
    ''' The flag is set first so repeated calls do nothing. The nested Finally blocks still close
    ''' the connection and dispose the store if closing the reader throws.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If DeliveryDetailsSelect3 IsNot Nothing Then DeliveryDetailsSelect3.Close()
            Finally
                Try
                    If connDefault IsNot Nothing Then connDefault.Close()
                Finally
                    If dsDefault IsNot Nothing Then Cleanup()
                End Try
            End Try
        End If
    End Sub

    Public Sub Close()
        Dispose()
    End Sub


    Public Property Order() As System.Collections.ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            orderArray = Value
        End Set
    End Property
    
    ''' <summary>
    ''' Turns the list into an ORDER BY clause, with each column ascending unless flagged otherwise.
    ''' Example: CarPlate ascending then DeliveryDate descending gives " ORDER BY  T7.[CarPlate],
    ''' T6.[DeliveryDate] DESC". An empty list gives "", and a null list throws on Count.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As System.Collections.ArrayList) As String

        Dim orderString As String = ""
        Dim separator As String = ""

        If ListOrder.Count > 0 Then
            separator = " ORDER BY "
        End If

        Dim attr As OrderAttribute
        For Each attr In ListOrder
            If attr.OrderAttributeAscending Then
                orderString = orderString & separator & " " & attr.OrderAttributeString
            Else
                orderString = orderString & separator & " " & attr.OrderAttributeString & " DESC"
            End If
            separator = ", "
        Next

        Return orderString

    End Function

    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            ' The raw condition is kept for the getter, while the converted text is what Open puts
            ' into the WHERE clause.
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

#End Region

#Region "Support Code"

    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    Private orderString As String
    Private orderArray As System.Collections.ArrayList
    Private m_Disposed As Boolean
    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmDeliveryDetailsSelect3 As ReadWriteCommand
    Private DeliveryDetailsSelect3 As System.Data.IDataReader

    Private Sub Init_order_Deliverydetails()
        Order = New System.Collections.ArrayList()
    End Sub


    ''' <summary>
    ''' Maps an Attribute to its table-qualified column by its numeric value, so it depends on the
    ''' array below matching the Enum order.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function

    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub

    ''' <summary>
    ''' One member for each selectable output column; the key columns VehicleID, CompanyID, SuburbID
    ''' and StateID have no member and cannot be sorted through OrderAttribute.
    ''' </summary>
    Public Enum Attribute
        DeliveryID
        DeliveryDate
        CarPlate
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
        CompanyCreditDays
        CompanyAddress
        SuburbName
        StateName
        SuburbPostcode
    End Enum

    ''' <summary>
    ''' Indexed by Attribute value: entry n must be the column for the nth Enum member, and both
    ''' hold 18 items. Reordering either one breaks sorting and GetAttributeName.
    ''' </summary>
    Private Shared attributeNames As String() = New String(){
                            "T1.[DeliveryID]" _
                            , "T6.[DeliveryDate]" _
                            , "T7.[CarPlate]" _
                            , "T1.[DeliveryPriority]" _
                            , "T1.[DeliveryInstructions]" _
                            , "T1.[OrderID]" _
                            , "T2.[OrderAccountID]" _
                            , "T2.[OrderCartonCount]" _
                            , "T2.[OrderHookCount]" _
                            , "T2.[OrderNo]" _
                            , "T2.[OrderInstructions]" _
                            , "T2.[OrderNote]" _
                            , "T3.[CompanyName]" _
                            , "T3.[CompanyCreditDays]" _
                            , "T3.[CompanyAddress]" _
                            , "T4.[SuburbName]" _
                            , "T5.[StateName]" _
                            , "T4.[SuburbPostcode]" _
                            }


    ''' <summary>
    ''' One sort key; the column text is resolved when the key is constructed, not when
    ''' GetOrderString runs.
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
        ''' Sorts ascending by default.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub

    End Class

#End Region

End Class
