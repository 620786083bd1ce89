' Opens forward-only readers over the SecurityLevel table, returning either every row or the row
' matching one ID, ordered by SecurityLevelID. Each open call first releases any reader,
' connection and data store left from an earlier call on the same instance. It then builds a fresh
' data store from the configured connection string and runs the query. The caller reads the
' returned reader and then closes or disposes this object, which releases the reader, connection
' and data store it still holds.
Imports System
Imports System.Data
Imports Deklarit.Data
Imports System.Data.SqlClient
Imports AppConfig

Public Class SecurityLevelDataReader
    Implements IDisposable

    ''' <summary>
    ''' Set before anything is released, so a repeated Dispose or Close does nothing; init_reader
    ''' clears it again when the instance is reused.
    ''' </summary>
    Private m_Disposed As Boolean

    Dim dsDefault As DataStore
    Dim connDefault As ReadWriteConnection

    Dim cmSecurityLevelSelect5 As ReadWriteCommand

    Dim SecurityLevelSelect5 As IDataReader
    Private Sub init_reader()
        ' Reusing an instance goes through Dispose here, so the previous reader and connection are
        ' closed before their fields are overwritten.
        If dsDefault IsNot Nothing Then Dispose()

        Initialize()

        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)

        m_Disposed = False
    End Sub

    Public Function Open() As IDataReader


        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()


        cmSecurityLevelSelect5 = connDefault.GetCommand("SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] ORDER BY [SecurityLevelID] ", False)

        ' With CloseConnection, closing the returned reader also closes its connection.
        SecurityLevelSelect5 = cmSecurityLevelSelect5.ExecuteReader(CommandBehavior.CloseConnection)

        Return SecurityLevelSelect5
    End Function

    Public Function OpenBySecurityLevelID(securityLevelID As Integer) As IDataReader
        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()


        cmSecurityLevelSelect5 = connDefault.GetCommand("SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID ORDER BY [SecurityLevelID] ", False)

        ' The parameter is added only when the command has none, so index 0 exists for
        ' SetParameter.
        If cmSecurityLevelSelect5.IDbCommand.Parameters.Count = 0 Then cmSecurityLevelSelect5.IDbCommand.Parameters.Add(New SqlParameter("@SecurityLevelID", SqlDbType.Int))
        cmSecurityLevelSelect5.SetParameter(0, securityLevelID)

        SecurityLevelSelect5 = cmSecurityLevelSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Return SecurityLevelSelect5
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            ' The nested Try/Finally blocks make sure the connection is closed and the data store
            ' disposed even if closing the reader throws.
            Try
                If SecurityLevelSelect5 IsNot Nothing Then SecurityLevelSelect5.Close()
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

    Private Sub Initialize()
        m_Disposed = False
    End Sub
End Class
