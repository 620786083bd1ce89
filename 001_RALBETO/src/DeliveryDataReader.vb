''' <summary>
''' Reads rows of the Delivery table (ID, inactive flag, date, vehicle and employee) through a
''' Deklarit DataStore on SQL Server. It returns a live IDataReader ordered by DeliveryID, either
''' for every row or filtered by delivery, employee or vehicle ID. Each Open method first calls
''' init_reader, which disposes any earlier reader, connection and store before building a new
''' store. So an instance holds one open reader at a time, and a new Open call closes the reader an
''' earlier call returned. Callers read the returned reader and then call Close or Dispose, which
''' release the reader, the connection and the store in that order.
''' </summary>
Public Class DeliveryDataReader
    Implements IDisposable

    Private m_Disposed As Boolean
    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmDeliverySelect6 As Deklarit.Data.ReadWriteCommand
    Private DeliverySelect6 As IDataReader

    private sub init_reader()
        ' Disposing here closes the reader handed out by an earlier Open call, so callers must
        ' finish with it before opening again.
        If dsDefault IsNot Nothing Then Dispose()
        ' Dispose left m_Disposed True, and resetting it lets the next Dispose release the new
        ' reader and store instead of skipping them.
        Initialize
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)       
        m_Disposed = False

    End sub

    Public Function Open() As IDataReader

        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmDeliverySelect6 = connDefault.GetCommand("SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] ORDER BY [DeliveryID] " ,False)
        ' CloseConnection makes closing the returned reader also close its connection.
        DeliverySelect6 = cmDeliverySelect6.ExecuteReader(CommandBehavior.CloseConnection)
        Return deliverySelect6

    End Function

    Public Function OpenByDeliveryID(deliveryID As Integer) As IDataReader

        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmDeliverySelect6 = connDefault.GetCommand("SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID ORDER BY [DeliveryID] " ,False)
        ' The parameter is added only when the command has none, so index 0 in SetParameter refers
        ' to @DeliveryID without a duplicate parameter.
        If cmDeliverySelect6.IDbCommand.Parameters.Count = 0 Then cmDeliverySelect6.IDbCommand.Parameters.Add(New System.Data.SqlClient.sqlParameter("@DeliveryID"  , SqlDbType.Int ))
        cmDeliverySelect6.SetParameter(0 ,deliveryID)
        DeliverySelect6 = cmDeliverySelect6.ExecuteReader(CommandBehavior.CloseConnection)
        Return deliverySelect6

    End Function

    Public Function OpenByEmployeeID(employeeID As Integer) As IDataReader

        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmDeliverySelect6 = connDefault.GetCommand("SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] WHERE [EmployeeID] = @EmployeeID ORDER BY [DeliveryID] " ,False)
        If cmDeliverySelect6.IDbCommand.Parameters.Count = 0 Then cmDeliverySelect6.IDbCommand.Parameters.Add(New System.Data.SqlClient.sqlParameter("@EmployeeID"  , SqlDbType.Int ))
        cmDeliverySelect6.SetParameter(0 ,employeeID)
        DeliverySelect6 = cmDeliverySelect6.ExecuteReader(CommandBehavior.CloseConnection)
        Return deliverySelect6

    End Function

    Public Function OpenByVehicleID(vehicleID As Integer) As IDataReader

        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmDeliverySelect6 = connDefault.GetCommand("SELECT [DeliveryID], [DeliveryInactive], [DeliveryDate], [VehicleID], [EmployeeID] FROM [Delivery] WHERE [VehicleID] = @VehicleID ORDER BY [DeliveryID] " ,False)
        If cmDeliverySelect6.IDbCommand.Parameters.Count = 0 Then cmDeliverySelect6.IDbCommand.Parameters.Add(New System.Data.SqlClient.sqlParameter("@VehicleID"  , SqlDbType.Int ))
        cmDeliverySelect6.SetParameter(0 ,vehicleID)
        DeliverySelect6 = cmDeliverySelect6.ExecuteReader(CommandBehavior.CloseConnection)
        Return deliverySelect6

    End Function

    Public Sub Dispose() Implements System.IDisposable.Dispose
        If Not (m_Disposed) Then
            ' The flag is set before anything is released, so a repeated call does nothing even if
            ' an earlier release threw.
            m_Disposed = True
			Try
                If DeliverySelect6 IsNot Nothing Then DeliverySelect6.Close()

            Finally
				' The nested Finally blocks make the connection close and the store cleanup run
				' even if closing the reader throws.
				Try
					If connDefault IsNot Nothing Then connDefault.Close()
				Finally
					Cleanup
					
				End Try
			End Try

        End If
    End Sub

    Public Sub Close()
        ' Close is an alias for Dispose, and any Open method can reuse the instance afterward
        ' because init_reader builds a new store.
        Dispose
    End Sub

    Protected Sub Cleanup()
        ' Runs last, after the reader and the connection have been closed.
        If dsDefault IsNot Nothing Then dsDefault.Dispose
 
    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub
End Class
