' Opens forward-only readers over the EmployeePosition table, returning either every row or the
' rows matching one ID, both ordered by ID. Each open call first releases whatever the previous
' call left behind (reader, connection and store). It then builds a fresh DataStore from
' Configuration.ConnectionString, gets a connection and a command, and returns the executed
' reader. The reader runs with CommandBehavior.CloseConnection, so closing it also closes the
' connection. Dispose or Close releases the reader, the connection and the store, in that order.
Option Strict Off
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Deklarit.Data

Public Class EmployeePositionDataReader
    Implements IDisposable

    '
    ' Standard code
    '
    Private m_Disposed As Boolean
    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection

	'
	' Member data (attributes)
	'
    Private cmEmployeePositionSelect5 As ReadWriteCommand

	'
	' Member data (for methods)
	'
    Private EmployeePositionSelect5 As IDataReader
   
    Public Sub New()
        MyBase.New()
    End Sub

    '
    ' Initialize the datastore and set the Disposed flag
    '
    Private Sub init_reader()
        ' Calling Open a second time passes through here and closes the reader that the first call
        ' handed out, so only the latest reader from one instance stays usable.
        If Not dsDefault Is Nothing Then Dispose()
        Initialize()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub


    Public Function Open() As IDataReader
        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()

        cmEmployeePositionSelect5 = connDefault.GetCommand("SELECT [EmployeePositionID], [EmployeePosition] FROM [EmployeePosition] ORDER BY [EmployeePositionID] ", False)
       
        'Execute EmployeePositionSelect5
        EmployeePositionSelect5 = cmEmployeePositionSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Open = EmployeePositionSelect5
    End Function

    Public Function OpenByEmployeePositionID(ByVal employeePositionID As Integer) As IDataReader
        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()

        cmEmployeePositionSelect5 = connDefault.GetCommand("SELECT [EmployeePositionID], [EmployeePosition] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID ORDER BY [EmployeePositionID] ", False)
        ' The parameter is added only when the command has none, so SetParameter(0, ...) below
        ' finds it at index 0.
        If CType(cmEmployeePositionSelect5, Command).IDbCommand.Parameters.Count = 0 Then
            CType(cmEmployeePositionSelect5, Command).IDbCommand.Parameters.Add(New SqlParameter("@EmployeePositionID", SqlDbType.Int))
        End If

        CType(cmEmployeePositionSelect5, Command).SetParameter(0, employeePositionID)
        'Execute EmployeePositionSelect5
        EmployeePositionSelect5 = cmEmployeePositionSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        OpenByEmployeePositionID = EmployeePositionSelect5
    End Function
      
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            ' The nested Try/Finally blocks make the connection close and Cleanup still run when
            ' closing the reader throws, and the m_Disposed flag turns repeat calls into no-ops
            ' until init_reader clears it again.
            Try
                If Not EmployeePositionSelect5 Is Nothing Then EmployeePositionSelect5.Close()
            Finally
                Try
                    If Not connDefault Is Nothing Then CType(connDefault, Connection).Close()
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
        If Not dsDefault Is Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub

End Class
