' Reads rows of the Suburb table (ID, name, postcode, state) through Deklarit data-store objects
' and hands back an IDataReader ordered by SuburbID, for all rows or for one ID. Both open methods
' first call Dispose to release the reader, connection and store left from an earlier call, then
' build a fresh DataStore from Configuration.ConnectionString. The caller reads the returned
' reader and finishes with Close or Dispose.
Option Strict Off
Option Explicit On

Public Class SuburbDataReader
    Implements IDisposable

    ''' <summary>
    ''' Guards Dispose so its body runs once per opened store; init_reader sets it back to False
    ''' after the reset.
    ''' </summary>
    Private m_Disposed As Boolean
    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection

    Private cmSuburbSelect5 As Deklarit.Data.ReadWriteCommand
    Private SuburbSelect5 As System.Data.IDataReader

    Public Sub New()


    End Sub
    Private Sub init_reader()
        Me.Dispose() 'release anything left from an earlier Open or OpenBySuburbID
        Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub
    Public Function Open() As System.Data.IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmSuburbSelect5 = connDefault.GetCommand("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] ORDER BY [SuburbID] ", False)

        ' CloseConnection makes closing the reader also close its connection.
        SuburbSelect5 = cmSuburbSelect5.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

        Open = SuburbSelect5
    End Function

    Public Function OpenBySuburbID(ByVal suburbID As Integer) As System.Data.IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmSuburbSelect5 = connDefault.GetCommand("SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState] FROM [Suburb] WHERE [SuburbID] = @SuburbID ORDER BY [SuburbID] ", False)

        ' The parameter is added only when the command has none, so SetParameter(0) fills that
        ' single slot.
        If cmSuburbSelect5.IDbCommand.Parameters.Count = 0 Then cmSuburbSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@SuburbID", System.Data.SqlDbType.Int))
        cmSuburbSelect5.SetParameter(0, suburbID)

        SuburbSelect5 = cmSuburbSelect5.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

        OpenBySuburbID = SuburbSelect5
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Nested Try/Finally keeps the connection close and Cleanup running even if an earlier
        ' close throws.
        If Not Me.m_Disposed Then
            m_Disposed = True 'prevents recursion
            Try
                If SuburbSelect5 IsNot Nothing Then SuburbSelect5.Close()   'make sure the underlying data reader is always closed
            Finally
                Try
                    If connDefault IsNot Nothing Then connDefault.Close() 'make sure the connection is always closed
                Finally
                    Cleanup() 'cleanup this object
                End Try
            End Try
        End If
    End Sub

    Public Sub Close()
        Me.Dispose()
    End Sub

    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()

    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub


End Class
