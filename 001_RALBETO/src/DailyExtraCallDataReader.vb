Option Strict Off

Imports System.Resources
''' <summary>
''' Opens a forward-only reader over the same contact query as the adapter. It holds the DataStore,
''' connection and reader until Dispose.
''' </summary>
Public Class DailyExtraCallDataReader
    Implements IDisposable
    
    ''' <summary>
    ''' Only builds an empty Order; no DataStore exists until Open, so Dispose before Open has
    ''' nothing to release.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        
        Init_order_Companycontact()
        
        orderString = GetOrderString(Order)
        
    End Sub
    
    ''' <summary>
    ''' Releases any earlier open state, recomputes orderString from the current Order and creates a
    ''' fresh DataStore. Order changes made before Open therefore apply, and one instance can be
    ''' opened repeatedly.
    ''' </summary>
    Private Sub init_reader()
        If Not dsDefault Is Nothing Then Dispose()
        Initialize()
        
        orderString = GetOrderString(Order)
        
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
        
        m_Disposed = False

    End Sub
    
    

    ''' <summary>
    ''' The caller owns the returned reader. The dates are bound as given, without the millisecond
    ''' step the adapter applies.
    ''' </summary>
    Public Function Open(ByVal dtCallDateTimeStart As Date, ByVal dtCallDateTimeEnd As Date) As IDataReader
    
        init_reader()
        
        connDefault = dsDefault.GetReadWriteConnection()
        ' filterString sits between WHERE and the date condition, so its text must read correctly
        ' there.
        cmCompanyContactSelect3 = connDefault.GetCommand("SELECT T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstName], T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyContactAnotherCallDateTime], T1.[CompanyContactInactive], T1.[CompanyContactCompleted], T1.[CompanyID] FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE " + filterString + "  (T1.[CompanyContactAnotherCallDateTime] >= @dtCallDateTimeStart and T1.[CompanyContactAnotherCallDateTime] <= @dtCallDateTimeEnd)" + _
        " AND (T1.[CompanyContactInactive] = 0) AND (T1.[CompanyContactCompleted] = 0)" + orderString + "  " _
            , False) 
            
            
            
        ' Parameters are added only once and set by position: index 0 is the start, index 1 the
        ' end.
        If cmCompanyContactSelect3.IDbCommand.Parameters.Count = 0 Then
            cmCompanyContactSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dtCallDateTimeStart", SqlDbType.DateTime))
            cmCompanyContactSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dtCallDateTimeEnd", SqlDbType.DateTime))
        End If
        cmCompanyContactSelect3.SetParameterDateTimeObject(0, dtCallDateTimeStart)
        cmCompanyContactSelect3.SetParameterDateTimeObject(1, dtCallDateTimeEnd)
        cmCompanyContactSelect3.ErrorMask = Deklarit.Data.ErrorMask.DekNoRowException
        ' CloseConnection makes closing the returned reader also close its connection.
        CompanyContactSelect3 = cmCompanyContactSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        
        Return CompanyContactSelect3
    End Function
    
    
    ''' <summary>
    ''' m_Disposed makes repeated calls do nothing until init_reader clears it. The nested Finally
    ''' blocks close the reader, then the connection, then dispose the DataStore, and each step runs
    ''' even if an earlier one throws.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    
        If Not m_Disposed Then
            m_Disposed = True
            
            Try
                If Not CompanyContactSelect3 Is Nothing Then CompanyContactSelect3.Close()
            Finally
                Try
                    If Not connDefault Is Nothing Then connDefault.Close()
                Finally
                    If Not dsDefault Is Nothing Then Cleanup()
                End Try
            End Try
        End If
        
    End Sub
    
    
    Public Sub Close()
        Dispose()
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
    ''' Same ORDER BY builder as in the adapter; an empty list gives an empty string.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim strOrder As String
        Dim strSep As String
        Dim Order As OrderAttribute
        strOrder = ""
        strSep = ""
        If ListOrder.Count > 0 Then
            strSep = " ORDER BY "
        End If
        For Each Order In ListOrder
            If Order.OrderAttributeAscending Then
                strOrder = strOrder + strSep + " " + Order.OrderAttributeString
            Else
                strOrder = strOrder + strSep + " " + Order.OrderAttributeString + " DESC"
            End If
            strSep = ", "
        Next
        Return strOrder
    End Function
        
    ''' <summary>
    ''' The processed filter is recomputed only here and used by the next Open.
    ''' </summary>
    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property
    
    Private Sub Init_order_Companycontact()
        Order = New ArrayList
        
    End Sub
            
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(CType(attribute, Integer))
    End Function

    ''' <summary>
    ''' Does not create a new DataStore; init_reader does that on the next Open.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    
    Private Sub Initialize()
        m_Disposed = false
    End Sub
    
    
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    
    Private orderString As String
    Private orderArray As ArrayList

    Private m_Disposed As Boolean

    Dim dsDefault As Deklarit.Data.DataStore
    Dim connDefault As Deklarit.Data.ReadWriteConnection


	Dim cmCompanyContactSelect3 As Deklarit.Data.ReadWriteCommand
	Dim CompanyContactSelect3 As IDataReader


	''' <summary>
	''' Indexed by the Attribute enum's integer value, so it must keep the enum's order and length.
	''' </summary>
	Private Shared attributeNames As String() = New String() {"T2.[CompanyName]", "T1.[CompanyContactID]", "T1.[CompanyContactFirstName]", "T1.[CompanyContactLastName]", "T1.[CompanyContactNo]", "T1.[CompanyContactAnotherCallDateTime]", "T1.[CompanyContactInactive]", "T1.[CompanyContactCompleted]"}
    
        
    Public Class OrderAttribute
        Public OrderAttributeName As DailyExtraCallDataReader.Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        Public Sub New(ByVal orderAttributeName As DailyExtraCallDataReader.Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = DailyExtraCallDataReader.attributeNames(CType(Me.OrderAttributeName, Integer))
        End Sub
        Public Sub New(ByVal orderAttributeName As DailyExtraCallDataReader.Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = DailyExtraCallDataReader.attributeNames(CType(Me.OrderAttributeName, Integer))
        End Sub
    End Class
    
    Public Enum Attribute
        CompanyName
        CompanyContactID
        CompanyContactFirstName
        CompanyContactLastName
        CompanyContactNo
        CompanyContactAnotherCallDateTime
        CompanyContactInactive
        CompanyContactCompleted
    End Enum
End Class
