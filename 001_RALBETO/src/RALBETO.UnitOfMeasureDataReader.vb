''' <summary>
''' Opens forward-only readers over the UnitOfMeasure table, returning either every row or only the
''' rows matching one ID, ordered by ID. Both Open methods first call init_reader, which disposes
''' any earlier reader, connection and data store and then builds a new data store from
''' Configuration.ConnectionString. The caller reads from the returned IDataReader, then calls Close
''' or Dispose on this object, which closes the reader, then the connection, then disposes the data
''' store.
''' </summary>
Public Class UnitOfMeasureDataReader
    Implements IDisposable


    ''' <summary>
    ''' Makes the close sequence in Dispose run at most once per Open; Initialize and init_reader
    ''' clear it for the next reader.
    ''' </summary>
    Private m_Disposed As Boolean  ' Has this object been disposed?

    ' DataStores
    Private dsDefault As Deklarit.Data.DataStore

    ' Connections
    Private connDefault As Deklarit.Data.ReadWriteConnection

    ' Commands


    Private cmUnitOfMeasureSelect5 As Deklarit.Data.ReadWriteCommand
    Private UnitOfMeasureSelect5 As IDataReader

    Public Sub New()
    End Sub

    Private Sub init_reader()
        ' dsDefault is set only by an earlier Open, so the first Open skips this; if the caller
        ' has already disposed, the set flag turns this call into a no-op.
        If dsDefault IsNot Nothing Then Dispose()
        Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Public Function Open() As IDataReader
        ' Every Open call first releases what an earlier Open created, then builds a new data
        ' store and resets the disposed flag.
        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()
        cmUnitOfMeasureSelect5 = connDefault.GetCommand("SELECT " & _
                                                "[UnitOfMeasureID], " & _
                                                "[UnitOfMeasureDescription], " & _
                                                "[UnitOfMeasureActive] " & _
                                                "FROM [UnitOfMeasure] " & _
                                                "ORDER BY [UnitOfMeasureID] ", False)
        ' With CloseConnection, closing the returned reader also closes its connection.
        UnitOfMeasureSelect5 = cmUnitOfMeasureSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Return UnitOfMeasureSelect5
	End Function

    Public Function OpenByUnitOfMeasureID(ByVal unitOfMeasureID As Integer) As IDataReader
        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()
        cmUnitOfMeasureSelect5 = connDefault.GetCommand("SELECT " & _
                                                "[UnitOfMeasureID], " & _
                                                "[UnitOfMeasureDescription], " & _
                                                "[UnitOfMeasureActive] " & _
                                                "FROM [UnitOfMeasure] " & _
                                                "WHERE [UnitOfMeasureID] = @UnitOfMeasureID " & _
                                                "ORDER BY [UnitOfMeasureID] ", False)
        ' The parameter is added only when the command has none, so SetParameter below writes the
        ' ID into the first parameter.
        If cmUnitOfMeasureSelect5.IDbCommand.Parameters.Count = 0 Then
            cmUnitOfMeasureSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@UnitOfMeasureID", System.Data.SqlDbType.Int))
        End If
        cmUnitOfMeasureSelect5.SetParameter(0, unitOfMeasureID)
        UnitOfMeasureSelect5 = cmUnitOfMeasureSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Return UnitOfMeasureSelect5
    End Function

#Region "IDisposable Members"

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            ' The nested Finally blocks still close the connection and dispose the data store even
            ' if closing the reader throws.
            Try

                If UnitOfMeasureSelect5 IsNot Nothing Then UnitOfMeasureSelect5.Close() 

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
        ' dsDefault keeps its reference after disposal; the next init_reader replaces it with a
        ' new store.
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub

#End Region

End Class
