' Opens forward-only readers over the OrdersLocation table, either all rows or the one with a
' given ID, ordered by OrdersLocationID. Each Open call first runs init_reader, which disposes any
' earlier reader, connection and data store and builds a new store from
' Configuration.ConnectionString, so an instance holds at most one live reader. The caller reads
' from the returned IDataReader and then calls Close or Dispose here, which closes the reader,
' then the connection, then disposes the store.
Option Strict Off
Option Explicit On 

Imports System
Imports Deklarit.Data
Imports System.Data
Imports System.Data.SqlClient
Public Class OrdersLocationDataReader
    Implements IDisposable
#Region " Class Member Declarations "
    Private m_Disposed As Boolean
    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmOrdersLocationSelect5 As ReadWriteCommand
    Private OrdersLocationSelect5 As IDataReader
#End Region

#Region "Constructor Logic"

    ''' <summary>
    ''' Dispose sets m_Disposed to True, so Initialize and the later assignment clear it again;
    ''' otherwise the next Dispose would skip closing the new reader.
    ''' </summary>
    Private Sub init_reader()
        If dsDefault IsNot Nothing Then
            Dispose()
            OrdersLocationSelect5 = Nothing
            connDefault = Nothing
        End If
        Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub

#End Region


    Function Open() As System.Data.IDataReader

        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmOrdersLocationSelect5 = connDefault.GetCommand("SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] ORDER BY [OrdersLocationID] ", False)

        ' CommandBehavior.CloseConnection is requested, so closing the returned reader also closes
        ' its connection.
        OrdersLocationSelect5 = cmOrdersLocationSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Open = OrdersLocationSelect5
    End Function

    Function OpenByOrdersLocationID(ByVal ordersLocationID As Integer) As System.Data.IDataReader

        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmOrdersLocationSelect5 = connDefault.GetCommand("SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] WHERE [OrdersLocationID] = @OrdersLocationID ORDER BY [OrdersLocationID] ", False)

        ' The parameter is added only when the command has none, so index 0 in SetParameter below
        ' addresses @OrdersLocationID.
        If cmOrdersLocationSelect5.IDbCommand.Parameters.Count = 0 Then cmOrdersLocationSelect5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrdersLocationID", SqlDbType.Int))

        cmOrdersLocationSelect5.SetParameter(0, ordersLocationID)

        OrdersLocationSelect5 = cmOrdersLocationSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        OpenByOrdersLocationID = OrdersLocationSelect5
    End Function


    ''' <summary>
    ''' The flag makes repeat calls do nothing; the nested Finally blocks still close the connection
    ''' and dispose the store if closing the reader throws.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If OrdersLocationSelect5 IsNot Nothing Then OrdersLocationSelect5.Close()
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

#Region "Destructor Logic"

    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub
#End Region

#Region "Initialization Logic"
    Private Sub Initialize()
        m_Disposed = False
    End Sub

#End Region
End Class
