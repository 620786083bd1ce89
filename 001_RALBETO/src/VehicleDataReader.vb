' Reads rows of the Vehicle table, either all of them or the one matching an ID, ordered by
' VehicleID, and returns a live IDataReader. Each Open call first releases what the previous call
' left open, then builds a new data store from the configured connection string. Callers must call
' Close or Dispose once they finish reading.
Imports System.Data

Public Class VehicleDataReader
    Implements IDisposable

    Private m_Disposed As Boolean
    
    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmVehicleSelect5 As Deklarit.Data.ReadWriteCommand
    Private VehicleSelect5 As IDataReader
    Private Sub init_reader()
        ' Dispose acts only if not already disposed, so a second Open releases the first call's
        ' reader, connection and store before replacing them.
        If dsDefault IsNot Nothing Then Dispose()
		Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
        
    End Sub

    Public Function Open() As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmVehicleSelect5 = connDefault.GetCommand("SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleCapacity], [VehicleInactive] FROM [Vehicle] ORDER BY [VehicleID] ", False)
        ' CloseConnection makes closing the returned reader also close its connection.
        VehicleSelect5 = cmVehicleSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Return VehicleSelect5
    End Function

    Public Function OpenByVehicleID(ByVal vehicleID As Integer) As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmVehicleSelect5 = connDefault.GetCommand("SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleCapacity], [VehicleInactive] FROM [Vehicle] WHERE [VehicleID] = @VehicleID ORDER BY [VehicleID] ", False)
        ' The parameter is added only when the command has none, so SetParameter at index 0 always
        ' has a slot to fill.
        If cmVehicleSelect5.IDbCommand.Parameters.Count = 0 Then
            cmVehicleSelect5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@VehicleID", SqlDbType.Int))
        End If
        cmVehicleSelect5.SetParameter(0, vehicleID)
        VehicleSelect5 = cmVehicleSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Return VehicleSelect5
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            ' The flag is set before cleanup, so repeat calls through Close or init_reader do
            ' nothing; the nested Finally blocks let each later step run even if an earlier close
            ' throws.
            m_Disposed = True
            Try
                If VehicleSelect5 IsNot Nothing Then VehicleSelect5.Close()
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
