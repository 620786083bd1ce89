''' <summary>
''' Reads ProductGroup rows from SQL Server and returns an open data reader over every row, or over
''' one ID, ordered by ProductGroupID. Each open call first disposes whatever an earlier call left,
''' then builds a fresh data store, so an instance holds one live reader at a time. Callers release
''' the reader, connection and store through Close or Dispose.
''' </summary>
Public Class ProductGroupDataReader
    Implements IDisposable


    ''' <summary>
    ''' Makes repeated Dispose calls do nothing; reset to False whenever a new store is built.
    ''' </summary>
    Private m_Disposed As Boolean

    Dim dsDefault As Deklarit.Data.DataStore

    Dim connDefault As Deklarit.Data.ReadWriteConnection
    Dim cmProductGroupSelect5 As Deklarit.Data.ReadWriteCommand
    Dim ProductGroupSelect5 As IDataReader


    Private Sub init_reader()
        ' Releases the earlier reader and connection before reuse.
        If dsDefault IsNot Nothing Then Me.Dispose()

        Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Public Function Open() As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmProductGroupSelect5 = connDefault.GetCommand("SELECT " & "[ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & "FROM [ProductGroup] " & "ORDER BY [ProductGroupID] ", False)
        ' CloseConnection makes closing the returned reader also close its connection.
        ProductGroupSelect5 = cmProductGroupSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Return ProductGroupSelect5
    End Function

    Public Function OpenByProductGroupID(productGroupID As Integer) As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmProductGroupSelect5 = connDefault.GetCommand("SELECT " & "[ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & "FROM [ProductGroup] " & "WHERE " & "[ProductGroupID] = @ProductGroupID " & "ORDER BY " & "[ProductGroupID] ", False)
        ' Adds the parameter only when the command has none, so it is not added twice before
        ' SetParameter fills index 0.
        If cmProductGroupSelect5.IDbCommand.Parameters.Count = 0 Then
            cmProductGroupSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductGroupID", SqlDbType.Int))
        End If
        cmProductGroupSelect5.SetParameter(0, productGroupID)
        ProductGroupSelect5 = cmProductGroupSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Return ProductGroupSelect5
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            ' Nested Finally blocks still close the connection and dispose the store if an earlier
            ' close throws.
            Try
                If ProductGroupSelect5 IsNot Nothing Then ProductGroupSelect5.Close()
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
        Me.Dispose()
    End Sub

    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()

        m_Disposed = False
    End Sub

End Class
