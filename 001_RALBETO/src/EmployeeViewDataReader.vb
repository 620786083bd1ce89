' Opens a forward-only reader over employees joined to their positions, using the same name,
' position and flag filters as the data adapter. Open builds the query, runs it on a read-write
' connection with CommandBehavior.CloseConnection and hands the reader to the caller, who must
' call Close or Dispose. Dispose closes the reader, then the connection, then disposes the
' DataStore. Calling Open again first disposes whatever the earlier call left open.
Imports System
Imports System.Data
Imports Deklarit.Data
Imports Deklarit.Utils.StringUtil
Imports Deklarit.Utils.ResourceManager

Public Class EmployeeViewDataReader
    Implements IDisposable

    Private scmdbuf As String
    Private sWhereString As String
    
    Private m_Disposed As Boolean
    
    Private dsDefault As DataStore		' For DeklaritDB
    
    Private connDefault As ReadWriteConnection
    Private cmEmployeeSelect3 As ReadWriteCommand
    Private EmployeeSelect3 As IDataReader
    
    Public Sub New()

    End Sub
    
    Private Sub init_reader()
        ' A second Open disposes the earlier reader and DataStore first; Initialize then clears
        ' m_Disposed so the next Dispose releases the new resources.
        If dsDefault IsNot Nothing Then Dispose()
        Initialize
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
        m_Disposed = false
    End Sub
    
    Public Function Open( ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean ) As System.Data.IDataReader
        
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection
        
        scmdbuf = "SELECT T1.[EmployeeID], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T1.[EmployeePositionID], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeInactive], T1.[EmployeeDomainUser], T1.[EmployeeMaster] FROM ([Employee] T1 INNER JOIN [EmployeePosition] T2 ON T2.[EmployeePositionID] = T1.[EmployeePositionID])"
        scmdbuf = scmdbuf + " WHERE (T1.[EmployeeFirstName] like " + "'%'" + " + '" + PadRight(RTrim(StringReplace(strFirstName, "'", "''")), 50, "%") + "' + '%')"
        scmdbuf = scmdbuf + " and (T1.[EmployeeLastName] like " + "'%'" + " + '" + PadRight(RTrim(StringReplace(strLastName, "'", "''")), 50, "%") + "' + '%')"
        scmdbuf = scmdbuf + " and (T2.[EmployeePosition] like " + "'%'" + " + '" + PadRight(RTrim(StringReplace(strEmployeePosition, "'", "''")), 50, "%") + "' + '%')"
        sWhereString = ""
        If blnInactive Then
            sWhereString = sWhereString + " and (T1.[EmployeeInactive] = 1)"
        End If
        If blnMaster Then
            sWhereString = sWhereString + " and (T1.[EmployeeMaster] = 1)"
        End If
        scmdbuf = scmdbuf + sWhereString
        scmdbuf = If(scmdbuf, "")
        cmEmployeeSelect3 = connDefault.GetCommand( scmdbuf, false )
        cmEmployeeSelect3.ErrorMask = ErrorMask.NotFound
        ' CloseConnection ties the connection's lifetime to the reader, so a caller that only
        ' closes the returned reader also frees the connection. The filters follow the adapter's
        ' LIKE and flag rules, with False flags adding no condition.
        EmployeeSelect3 = cmEmployeeSelect3.ExecuteReader( CommandBehavior.CloseConnection )
        
        Return EmployeeSelect3
    
    End Function
    
    Public Sub Dispose() Implements IDisposable.Dispose
        ' m_Disposed makes repeated calls do nothing. The nested Finally blocks make the
        ' connection close and DataStore disposal run even when closing the reader throws.
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If EmployeeSelect3 IsNot Nothing Then EmployeeSelect3.Close
            Finally
                Try
                    If connDefault IsNot Nothing Then connDefault.Close
                Finally
                    Cleanup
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
    
    Private Sub Initialize()
        
        m_Disposed = false
        scmdbuf = ""
        sWhereString = ""
        
    End Sub
End Class
