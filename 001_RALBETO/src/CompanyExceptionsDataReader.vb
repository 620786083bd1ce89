' Opens a forward-only reader over the product exceptions of one company, each row joined to its
' product's PLU code and description, and hands it to the caller. Each Open disposes any previous
' data store, builds a new one and runs the query on a read-write connection with CloseConnection,
' so closing the returned reader also closes that connection. Dispose, or Close, shuts the reader,
' the connection and the data store once; a later Open makes the instance usable again.
Imports System.Resources
Imports System.Data
Imports System.Data.SqlClient

Imports Deklarit.Data
Imports Deklarit.Data.DataStore
Imports Deklarit.Utils
Imports Deklarit.Utils.StringUtil
Imports Deklarit.Utils.ResourceManager

Public Class CompanyExceptionsDataReader
    Implements IDisposable
         
    Dim scmdbuf As String
    Dim sWhereString As String

    Dim m_Disposed As Boolean
    '----------------------------------------------------------------------------
    ' Init Reader
    '----------------------------------------------------------------------------
    Private Sub init_reader()
        ' A previous Open leaves a store behind, which is disposed along with its reader and
        ' connection before a new one is made; on the first Open the store is Nothing and this is
        ' skipped.
        If dsDefault IsNot Nothing Then Dispose()
        Initialize()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = false
        
    End Sub

    '----------------------------------------------------------------------------
    ' Reader
    '----------------------------------------------------------------------------
    Dim dsDefault As DataStore
    Dim connDefault As ReadWriteConnection
    Dim cmProductExceptionSelect3 As ReadWriteCommand
    Dim ProductExceptionSelect3 As IDataReader
    Public Function Open( _
    ByVal lngCompanyID As System.Int32, _
    ByVal lngProductID As System.Int32 _
    ) As IDataReader

        Me.init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        scmdbuf = "SELECT T1.[CompanyID], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], " &
                               "T1.[ExceptionPrice], T1.[ExceptionStartDate], " &
                               "T1.[ExceptionEndDate], T1.[ExceptionDateRequired], T1.[ExceptionActive] " &
                               "FROM ([ProductException] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID])"
        scmdbuf = scmdbuf & " WHERE (T1.[CompanyID] = " & lngCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        sWhereString = ""
        ' A non-zero lngProductID narrows the result to one product; 0 returns every exception of
        ' the company.
        If (lngProductID) Then
            sWhereString = sWhereString & " and (T1.[ProductID] = " & lngProductID.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        End If
        scmdbuf = scmdbuf & sWhereString

        ' Replace null with empty-string to avoid command building errors
        scmdbuf = If(scmdbuf, "")
        cmProductExceptionSelect3 = connDefault.GetCommand(scmdbuf, False)
        cmProductExceptionSelect3.ErrorMask = Deklarit.Data.ErrorMask.AllowBindNulls
        ' The returned reader stays open until the caller closes it or calls Close or Dispose
        ' here.
        ProductExceptionSelect3 = cmProductExceptionSelect3.ExecuteReader(CommandBehavior.CloseConnection)

        Return ProductExceptionSelect3
    End Function
    '----------------------------------------------------------------------------
    ' Dispose
    ' Clean-up CommandObjects 
    '----------------------------------------------------------------------------
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' m_Disposed turns repeat calls into no-ops, and the nested Finally blocks still close the
        ' connection and dispose the store if closing the reader throws.
        If Not m_Disposed Then
            m_Disposed = True
            Try
                ProductExceptionSelect3?.Close()
            Finally
                Try
                    connDefault?.Close()
                Finally
                    Cleanup()
                End Try
            End Try
        End If
    End Sub

    Public Sub Close()
        Dispose()
    End Sub


    '----------------------------------------------------------------------------
    ' Cleanup
    '----------------------------------------------------------------------------
    Protected Sub Cleanup()
            dsDefault?.Dispose()
    End Sub
    ' ----------------------------------------------------------------------------
    ' Initialize
    ' ----------------------------------------------------------------------------
    Private Sub Initialize()
        m_Disposed = false
        scmdbuf = ""
        sWhereString = ""
    End Sub

End Class
