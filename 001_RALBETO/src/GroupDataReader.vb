Option Strict On
Option Explicit On

#Region "Imports"

#End Region

''' <summary>
''' GroupDataReader is used to read a set of data from the database, 
''' populating a DataReader
''' </summary>
Public Class GroupDataReader : Implements IDisposable
    ''' <summary>
    ''' Each Open creates its own data store. Dispose releases the reader, the connection and
    ''' the store.
    ''' </summary>
    Private m_Disposed As Boolean
    Private dsDefault As Deklarit.Data.DataStore

    ' Write command connections
    Private connDefault As Deklarit.Data.ReadWriteConnection

    Private cmGroupSelect5 As Deklarit.Data.ReadWriteCommand
    Private GroupSelect5 As IDataReader

    ''' <summary>
    ''' Initialize member variables by creating instances of the related classes
    ''' </summary>
    Private Sub init_reader()
        Me.Dispose()
        Me.Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
        Me.m_Disposed = False
    End Sub

    ''' <summary>
    ''' The open method is used to start a new reading operation and return a data reader.
    ''' The reader returned by the Open method should be disposed via a call to Dispose 
    ''' once the client application has finished using the data.
    ''' </summary>
    ''' <returns>Reader used to read data</returns>
    Public Function Open() As IDataReader

        ' init_reader clears the disposed flag, so an instance can be opened again after
        ' Dispose.
        init_reader()
        Me.connDefault = Me.dsDefault.GetReadWriteConnection()
        Me.cmGroupSelect5 = Me.connDefault.GetCommand("SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] ORDER BY [GroupID] ", False)
        ' CloseConnection closes the connection when the reader closes. This query takes no
        ' NOLOCK hint, so it honours locks, unlike the adapter's reads.
        Me.GroupSelect5 = Me.cmGroupSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Return Me.GroupSelect5
    End Function

    ''' <summary>
    ''' The open method is used to start a new reading operation and return a data reader.
    ''' The reader returned by the Open method should be disposed via a call to Dispose 
    ''' once the client application has finished using the data.
    ''' </summary>
    ''' <param name="groupID">GroupID</param>
    ''' <returns>Reader used to read data</returns>
    Public Function OpenByGroupID(ByVal groupID As Int32) As IDataReader
        init_reader()
        Me.connDefault = Me.dsDefault.GetReadWriteConnection()
        Me.cmGroupSelect5 = Me.connDefault.GetCommand("SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID ORDER BY [GroupID] ", False)
        If (Me.cmGroupSelect5.IDbCommand.Parameters.Count = 0) Then
            Me.cmGroupSelect5.IDbCommand.Parameters.Add(
                    New SqlClient.SqlParameter("@GroupID", SqlDbType.Int))
        End If
        ' An unknown groupID yields a reader with no rows.
        Me.cmGroupSelect5.SetParameter(0, groupID)
        Me.GroupSelect5 = Me.cmGroupSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Return Me.GroupSelect5
    End Function

    ''' <summary>
    ''' Frees allocated memory and closes the data reader.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' The flag makes repeated Dispose or Close calls do nothing. The nested Finally blocks
        ' dispose the store even if closing the reader or the connection throws. Before Open
        ' the reader and store are Nothing, and nothing is closed.
        If Not Me.m_Disposed Then
            Me.m_Disposed = True
            Try
                If Me.GroupSelect5 IsNot Nothing Then Me.GroupSelect5.Close()
            Finally
                Try
                    If Me.connDefault IsNot Nothing Then Me.connDefault.Close()
                Finally
                    Cleanup()
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Frees allocated memory and closes the data reader.
    ''' </summary>
    Public Overloads Sub Close()
        Me.Dispose()
    End Sub

    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        Me.m_Disposed = False
    End Sub

End Class
