' Opens forward-only readers over the ProductPackaging table, returning either every row ordered
' by ID or only the rows matching one ID. Each Open call first runs init_reader, which disposes
' whatever reader, connection and data store the previous call left behind and builds a fresh data
' store from the configured connection string. The reader runs with CloseConnection, so closing it
' also closes its connection. Calling Close or Dispose on this object releases the reader, the
' connection and the data store together.
Imports System
Imports System.Data
Imports Deklarit.Data
Imports Deklarit

Public Class ProductPackagingDataReader
	Implements System.IDisposable

#Region " InitializeComponent"
    Private m_Disposed As Boolean

    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection

    Private cmProductPackagingSelect5 As ReadWriteCommand
    Private ProductPackagingSelect5 As IDataReader
#End Region
	
	' ========================================================================
	' Constructor
	' ========================================================================
	Public Sub New()
		
	End Sub

    ''' <summary>
    ''' Disposing before rebuilding lets one instance be reopened many times, because the prior
    ''' reader and connection are closed before these fields are overwritten. Clearing m_Disposed
    ''' afterwards re-arms Dispose for the new resources.
    ''' </summary>
    Private Sub init_reader()
		
		Dispose()
		Initialize()

        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)

        m_Disposed = False

    End Sub

    Public Function Open() As IDataReader
		
		init_reader()

        connDefault = dsDefault.GetReadWriteConnection()

        cmProductPackagingSelect5 = connDefault.GetCommand("SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] ORDER BY [ProductPackagingID] " , False)

        ProductPackagingSelect5 = cmProductPackagingSelect5.ExecuteReader(CommandBehavior.CloseConnection)

        Return ProductPackagingSelect5
    End Function

    Public Function OpenByProductPackagingID( productPackagingID As Integer) As IDataReader
		
		init_reader()

        connDefault = dsDefault.GetReadWriteConnection()

        cmProductPackagingSelect5 = connDefault.GetCommand("SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] WHERE [ProductPackagingID] = @ProductPackagingID ORDER BY [ProductPackagingID] " , False)

        ' The parameter is added only when the command has none, and its value is then set by
        ' position 0, so the value given here must be the first parameter.
        If cmProductPackagingSelect5.IDbCommand.Parameters.Count = 0 Then
cmProductPackagingSelect5.IDbCommand.Parameters.Add(new SqlClient.SqlParameter("@ProductPackagingID", sqldbtype.Int))
		
     End If
    
        cmProductPackagingSelect5.SetParameter(0, productPackagingID)

        ProductPackagingSelect5 = cmProductPackagingSelect5.ExecuteReader(CommandBehavior.CloseConnection)

        Return ProductPackagingSelect5
    End Function


    Public Sub Dispose() Implements IDisposable.Dispose
		
		' The flag turns repeated Dispose or Close calls into no-ops until init_reader clears it
		' again.
		If Not m_Disposed Then
            m_Disposed = True

            ' The nested Try/Finally blocks make the connection close and the data store dispose
            ' even when closing the reader throws.
            Try
                If ProductPackagingSelect5 IsNot Nothing Then ProductPackagingSelect5.Close()

            Finally
                Try
                    If connDefault IsNot Nothing Then connDefault.Close()

                Finally
					Cleanup()
				End Try
			End Try
		End If
	End Sub
	' Dispose
	Public Sub Close()
		
		Dispose()
	End Sub
	' Close

	Protected Sub Cleanup()
		
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub
	' Cleanup
	
	' ==========================================================================
	Private Sub Initialize()
		
		m_Disposed = False
	End Sub
	' Initialize
   
End Class ' ProductPackagingDataReader
