' Runs the same query for active companies with their type, state and suburb names, but returns an
' open data reader instead of filling a dataset. Filter and Order are set before Open. Open
' disposes any previous run, builds a new DataStore and executes the SELECT with
' CommandBehavior.CloseConnection. Close or Dispose then closes the reader and the connection and
' disposes the DataStore, and m_Disposed keeps a second call from repeating that work.
Imports Deklarit.Data


Public Class DeliveryPriorityDetailsDataReader
    Implements System.IDisposable

    Public Sub New()
        Init_order_Company()
        orderString = GetOrderString(Order)
    End Sub

    Private Sub init_reader()
        ' A reader from an earlier Open is released before the new one is built, so Open can be
        ' called repeatedly on one instance. On the first call dsDefault is Nothing, so this step
        ' is skipped.
        If Not dsDefault Is Nothing Then Dispose()
        Initialize()
        orderString = GetOrderString(Order)
        dsDefault = New DataStore(New SqlServerHandler(), RALBETO.Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Public Function Open() As IDataReader

        init_reader()

        ' A read-write connection is used and no transaction is taken.
        connDefault = dsDefault.GetReadWriteConnection()

        cmCompanySelect3 = connDefault.GetCommand( _
            "SELECT T1.[CompanyID], T1.[CompanyCode], T1.[CompanyName], T1.[CompanyAddress], T1.[SuburbID], T4.[SuburbName], T4.[SuburbPostcode], T1.[StateID], T3.[StateName], T2.[CompanyTypeDesc], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyCreditDays], T1.[CompanyInactive], T1.[CompanyTypeID]" & _
            " FROM ((([Company] T1" & _
            " LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID])" & _
            " INNER JOIN [State] T3 ON T3.[StateID] = T1.[StateID])" & _
            " INNER JOIN [Suburb] T4 ON T4.[SuburbID] = T1.[SuburbID])" & _
            " WHERE " & _
            Me.filterString & _
            "  T1.[CompanyInactive] = 0" & _
            Me.orderString & "  ", _
            False)

        Me.cmCompanySelect3.ErrorMask = CType(1, ErrorMask)
        ' With CloseConnection, closing the returned reader also closes its connection. The caller
        ' must still call Close or Dispose to release the DataStore.
        CompanySelect3 = cmCompanySelect3.ExecuteReader(CommandBehavior.CloseConnection)

        Return CompanySelect3
    End Function

    Private m_Disposed As Boolean

    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' The flag is set before the work so that repeated calls do nothing, and init_reader
        ' clears it for the next Open. The nested Finally blocks make the connection close and
        ' Cleanup run even if closing the reader throws.
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If Not CompanySelect3 Is Nothing Then CompanySelect3.Close()
            Finally
                Try
                    If Not connDefault Is Nothing Then connDefault.Close()
                Finally
                    Cleanup()
                End Try
            End Try
        End If
    End Sub

    Public Sub Close()
        Me.Dispose()
    End Sub

    Public Property Order() As System.Collections.ArrayList
        Get
            Return Me.orderArray
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            Me.orderArray = Value
        End Set
    End Property
    Private orderArray As System.Collections.ArrayList


    ''' <summary>
    ''' Builds the ORDER BY text: an empty list gives no ORDER BY, otherwise columns are joined with
    ''' commas and descending items get DESC.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As System.Collections.ArrayList) As String

        ' Declaring variables
        Dim strOrderSQL, strTempOrder As String
        Dim oaOrder As OrderAttribute

        strOrderSQL = ""
        strTempOrder = ""

        If ListOrder.Count > 0 Then strTempOrder = " ORDER BY "
        For Each oaOrder In ListOrder
            If oaOrder.OrderAttributeAscending = True Then
                strOrderSQL = strOrderSQL & strTempOrder & " " & _
                        oaOrder.OrderAttributeString
            Else
                strOrderSQL = strOrderSQL & strTempOrder & " " & _
                        oaOrder.OrderAttributeString & " DESC"
            End If
            strTempOrder = ", "
        Next

        Return strOrderSQL
    End Function

    ' Summary for Filter
    Public Property Filter() As String
        Get
            Return Me.filterCondition
        End Get

        Set(ByVal Value As String)
            Me.filterCondition = Value
            ' filterString goes directly in front of the inactive test in Open's WHERE clause. If
            ' Filter was never set it is Nothing, which concatenates as empty.
            Me.filterString = QueryHelper.AddFilterString(Me.filterCondition)
        End Set
    End Property

    ''' <summary>
    ''' Only disposes here; the next Open creates the store again.
    ''' </summary>
    Protected Sub Cleanup()

        ' Dispose the dataStore object
        If Not dsDefault Is Nothing Then dsDefault.Dispose()

    End Sub

#Region "Private Methods"

    Private Sub Initialize()
        m_Disposed = False
    End Sub

    Private Sub Init_order_Company()

        Order = New System.Collections.ArrayList

    End Sub
#End Region

    Public Enum Attribute
        CompanyID = 0
        CompanyCode = 1
        CompanyName = 2
        CompanyAddress = 3
        SuburbID = 4
        SuburbName = 5
        SuburbPostcode = 6
        StateID = 7
        StateName = 8
        CompanyTypeDesc = 9
        CompanyTruckRunNo = 10
        CompanyDeliveryPriority = 11
        CompanyCreditDays = 12
        CompanyInactive = 13
    End Enum
    Private filterCondition As String


    Private filterString As String
    Private filterStringCond As String
    Private orderString As String

    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmCompanySelect3 As ReadWriteCommand
    Private CompanySelect3 As IDataReader

    ''' <summary>
    ''' Indexed by Attribute values, so its order must match the enum above.
    ''' </summary>
    Private Shared attributeNames() As String = { _
        "T1.[CompanyID]", _
        "T1.[CompanyCode]", _
        "T1.[CompanyName]", _
        "T1.[CompanyAddress]", _
        "T1.[SuburbID]", _
        "T4.[SuburbName]", _
        "T4.[SuburbPostcode]", _
        "T1.[StateID]", _
        "T3.[StateName]", _
        "T2.[CompanyTypeDesc]", _
        "T1.[CompanyTruckRunNo]", _
        "T1.[CompanyDeliveryPriority]", _
        "T1.[CompanyCreditDays]", _
        "T1.[CompanyInactive]"}


    Public Class OrderAttribute

        Public Sub New(ByVal orderAttributeName As Attribute, _
                       ByVal orderAttributeAscending As Boolean)

            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)

        End Sub

        Public Sub New(ByVal orderAttributeName As Attribute)

            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)

        End Sub

        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

    End Class

    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function


End Class
