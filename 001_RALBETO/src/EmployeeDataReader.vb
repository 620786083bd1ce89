' Reads Employee rows, joined to each employee's position name and security level description,
' through forward-only data readers, returning either all rows or only those matching one integer
' key. Each Open method calls init_reader, which releases whatever an earlier call left open and
' builds a fresh data store. It then gets a connection, builds the command and returns that
' command's reader. The instance holds one data store, connection, command and reader at a time,
' so a reader from an earlier call is closed once another Open method runs. Callers free the
' connection by closing the returned reader or by calling Close or Dispose on this object.
Option Strict Off
Option Explicit On

Imports DeklaritLibrary.Configuration
Imports Deklarit.Data
Imports Deklarit.Data.SqlServer
Imports System.Data
Imports System.Data.SqlClient
Imports DeklaritLibrary.DataReaderSupport

Public Class EmployeeDataReader
    Implements IDisposable

    ''' <summary>
    ''' Set once Dispose has run, so later Dispose or Close calls do nothing until init_reader
    ''' clears it for the next open.
    ''' </summary>
    Private m_Disposed As Boolean
    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmEmployeeSelect6 As Deklarit.Data.ReadWriteCommand
    Private EmployeeSelect6 As System.Data.IDataReader
    

    Private Sub init_reader()
        ' The check skips the first call, when nothing exists yet. On later calls Dispose closes
        ' the earlier reader and connection and disposes the data store, or does nothing if they
        ' were already released.
        If dsDefault IsNot Nothing Then Dispose()
        Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Public Function Open() As System.Data.IDataReader
        ' Each Open call first releases the data store, connection and reader of an earlier call,
        ' then replaces those fields.
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection
        ' Both joins are LEFT JOINs, so an employee with no matching position or security level
        ' row still comes back, with EmployeePosition or SecurityLevelDescription null. The 14
        ' columns run from EmployeeID at ordinal 0 to SecurityLevelID at ordinal 13, and rows
        ' arrive in EmployeeID order.
        cmEmployeeSelect6 = connDefault.GetCommand("SELECT T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 LEFT JOIN [EmployeePosition] T2 ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) ORDER BY T1.[EmployeeID] ", False)
        ' CloseConnection ties the connection to the reader, so closing the returned reader also
        ' closes the connection.
        EmployeeSelect6 = cmEmployeeSelect6.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
        Return EmployeeSelect6
    End Function

    Public Function OpenByEmployeeID(ByVal employeeID As Integer) As System.Data.IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection
        ' Same columns and joins as Open, filtered on the employee key; an ID with no match yields
        ' a reader with no rows.
        cmEmployeeSelect6 = connDefault.GetCommand("SELECT T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 LEFT JOIN [EmployeePosition] T2 ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[EmployeeID] = @EmployeeID ORDER BY T1.[EmployeeID] ", False)
    	' The parameter is added only when the command has none, so a command that already carries
    	' one is not given a second; SetParameter then fills it by position 0.
    	If cmEmployeeSelect6.IDbCommand.Parameters.Count = 0 Then
        cmEmployeeSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If
        cmEmployeeSelect6.SetParameter(0, employeeID)
        EmployeeSelect6 = cmEmployeeSelect6.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
        Return EmployeeSelect6
    End Function

    Public Function OpenBySecurityLevelID(ByVal securityLevelID As Integer) As System.Data.IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection
        ' Returns the employees at one security level; rows whose SecurityLevelID is null never
        ' equal the parameter, so they are never returned.
        cmEmployeeSelect6 = connDefault.GetCommand("SELECT T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 LEFT JOIN [EmployeePosition] T2 ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[SecurityLevelID] = @SecurityLevelID ORDER BY T1.[EmployeeID] ", False)
    	If cmEmployeeSelect6.IDbCommand.Parameters.Count = 0 Then
        cmEmployeeSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@SecurityLevelID", SqlDbType.Int))
        End If
        cmEmployeeSelect6.SetParameter(0, securityLevelID)
        EmployeeSelect6 = cmEmployeeSelect6.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
        Return EmployeeSelect6
    End Function

    Public Function OpenByEmployeePositionID(ByVal employeePositionID As Integer) As System.Data.IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection
        ' Returns the employees holding one position; as with the security level filter, rows with
        ' a null EmployeePositionID never match.
        cmEmployeeSelect6 = connDefault.GetCommand("SELECT T1.[EmployeeID], T1.[EmployeeMaster], T1.[EmployeeCode], T1.[EmployeePassword], T1.[EmployeeFirstName], T1.[EmployeeLastName], T1.[EmployeePhone], T2.[EmployeePosition], T1.[EmployeeNote], T1.[EmployeeDomainUser], T3.[SecurityLevelDescription], T1.[EmployeeInactive], T1.[EmployeePositionID], T1.[SecurityLevelID] FROM (([Employee] T1 LEFT JOIN [EmployeePosition] T2 ON T2.[EmployeePositionID] = T1.[EmployeePositionID]) LEFT JOIN [SecurityLevel] T3 ON T3.[SecurityLevelID] = T1.[SecurityLevelID]) WHERE T1.[EmployeePositionID] = @EmployeePositionID ORDER BY T1.[EmployeeID] ", False)
    	If cmEmployeeSelect6.IDbCommand.Parameters.Count = 0 Then
        cmEmployeeSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeePositionID", SqlDbType.Int))
        End If
        cmEmployeeSelect6.SetParameter(0, employeePositionID)
        EmployeeSelect6 = cmEmployeeSelect6.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
        Return EmployeeSelect6
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag is set before anything is closed, so a repeated call does nothing, including
        ' the call init_reader makes after an explicit Close.
        If Not m_Disposed Then
            m_Disposed = True
            ' The nested Try/Finally blocks still close the connection and dispose the data store
            ' when closing the reader throws.
            Try
                If EmployeeSelect6 IsNot Nothing Then EmployeeSelect6.Close()
            Finally
                Try
                    If connDefault IsNot Nothing Then connDefault.Close()
                Finally
                    Cleanup()
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same effect as Dispose; the object can still be reused, because the next Open method
    ''' recreates everything.
    ''' </summary>
    Public Sub Close()
        Dispose()
    End Sub

    Protected Sub Cleanup()
        ' Only the data store is disposed, and the field keeps its reference, so init_reader sees
        ' it as set on later calls.
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        ' Clearing the flag lets the next Dispose release the objects that init_reader is about to
        ' create.
        m_Disposed = False
    End Sub
End Class
