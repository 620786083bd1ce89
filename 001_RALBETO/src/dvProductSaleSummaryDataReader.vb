' Builds and runs one SQL Server query that returns order-line rows joined with their order,
' company, product and species details. Rows are limited to an inclusive order-date range and,
' optionally, to one company. Open returns a live data reader, which the caller owns and must
' close. Close and Dispose release the reader, the connection and the data store. Each new Open
' first releases whatever the previous Open left open.
Imports Deklarit.Data
Imports Deklarit.Utils
Imports DeklaritLibrary.GeneXusUtil
Imports DeklaritLibrary.GeneXusProgram


	'Original : Print Sale Summary By Product Code Using Orders Details Year And Month
Public Class dvProductSaleSummaryDataReader
    Implements IDisposable

    Public Sub New()
    End Sub

#Region "Attributes/Methods forward declarations for syncing with other parts of program"
    Private scmdbuf As String
    Private GXt_char3 As String
    Private GXt_char4 As String
    Dim sWhereString As String
#End Region

#Region "Main Entry Point (constructor)"
    ''' <summary>
    ''' Dispose runs first to release any reader, connection and data store from an earlier Open.
    ''' m_Disposed is reset last because that Dispose call has just set it to True; without the
    ''' reset, the next Dispose would skip cleanup.
    ''' </summary>
    Private Sub init_reader()
        Dispose()
        Initialize()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub
#End Region

#Region "Runtime Events code"
#End Region

#Region "Source code"
    Public Function Open(dteStartDate As Date, dteEndDate As Date, lngCompanyID As Integer) As System.Data.IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        ' Using cursor OrdersDetailsSelect3
        scmdbuf = "SELECT T2.[OrderedDate], T2.[CompanyID], T3.[CompanyName], T3.[CompanyPricingLevel]," + _
                  " T4.[ProductPLUCode], T4.[ProductEANBarcode], T4.[ProductAccountingCode], T4.[ProductWeightBased]," + _
                  " T1.[OrderItemWeightBased], T4.[ProductDescription], T5.[SpecieDescription]," + _
                  " T4.[ProductPrice], T4.[ProductCost], T1.[ItemQuantity], T1.[OrderItemType], T1.[OrderItemWeight], T1.[OrderItemQuantity]," + _
                  " T1.[ItemUnitPrice], T1.[OrderID], T1.[ProductID], T4.[SpecieCode]" + _
                  " FROM (((([OrdersDetails] T1 INNER JOIN [Orders] T2 ON T2.[OrderID] = T1.[OrderID])" + _
                  " LEFT JOIN [Company] T3 ON T3.[CompanyID] = T2.[CompanyID])" + _
                  " INNER JOIN [Product] T4 ON T4.[ProductID] = T1.[ProductID])" + _
                  " LEFT JOIN [Specie] T5 ON T5.[SpecieCode] = T4.[SpecieCode])"

        ' Each bound is inlined as a text literal that SQL Server parses with style 120, and both
        ' bounds are inclusive. A date on or before 1753-01-01, such as Date.MinValue, becomes the
        ' literal 17530101, the lowest value SQL Server datetime accepts.
        scmdbuf = scmdbuf + " WHERE (T2.[OrderedDate] >= " + CStr(IIf(dteStartDate > DateTimeUtil.YMDToD(1753, 1, 1), _
                                "convert( DATETIME,'" + DateTimeUtil.TToC(dteStartDate, 10, 8, 0, 0) + "',120)", "convert( DATETIME, '17530101', 112 )")) + _
                            " and T2.[OrderedDate] <= " + CStr(IIf(dteEndDate > DateTimeUtil.YMDToD(1753, 1, 1), _
                                "convert( DATETIME,'" + DateTimeUtil.TToC(dteEndDate, 10, 8, 0, 0) + "',120)", "convert( DATETIME, '17530101', 112 )")) + ")"
        sWhereString = ""

        ' A company ID of 0 means all companies. Any other ID is added as an extra AND condition;
        ' for example, 42 gives " and (T2.[CompanyID] = 42)". Formatting with the invariant
        ' culture keeps the number free of culture-specific characters.
        If lngCompanyID <> 0 Then
            sWhereString = sWhereString + " and (T2.[CompanyID] = " + lngCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture) + ")"
        End If

        scmdbuf = scmdbuf + sWhereString
        scmdbuf = scmdbuf + ""

        cmOrdersDetailsSelect3 = connDefault.GetCommand(scmdbuf, False)
        cmOrdersDetailsSelect3.ErrorMask = 1

        ' With CloseConnection, closing the returned reader also closes the connection.
        OrdersDetailsSelect3 = cmOrdersDetailsSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return OrdersDetailsSelect3


    End Function

#End Region

#Region "Dispose and Cleanup code"
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag turns repeated Close or Dispose calls into no-ops. The nested Finally blocks
        ' still close the connection and dispose the data store if closing the reader throws.
        If Not m_Disposed Then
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

    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub
#End Region

#Region "Private members and Initialization code"
    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmOrdersDetailsSelect3 As ReadWriteCommand
    Private OrdersDetailsSelect3 As System.Data.IDataReader
    Private m_Disposed As Boolean

    Private Sub Initialize()
        m_Disposed = False

        scmdbuf = ""
        GXt_char3 = ""
        GXt_char4 = ""
        sWhereString = ""
    End Sub
#End Region

End Class
