' Reads ProductLocation rows from SQL Server as a forward-only IDataReader, either every row or
' the row matching one ID, sorted by ProductLocationID. Each Open call first runs init_reader,
' which closes whatever the previous call left open and builds a fresh DataStore from
' Configuration.ConnectionString. The caller reads the returned reader, then calls Close or
' Dispose, which closes the reader, then the connection, then the DataStore.
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient

Imports Deklarit.Data

Public Class ProductLocationDataReader
	Implements IDisposable
	''' <summary>
	''' Makes Dispose run its close sequence once; init_reader sets it back to False after its own
	''' cleanup so the next reader can be released.
	''' </summary>
	Private m_Disposed As Boolean
	Private dsDefault As DataStore
	Private connDefault As ReadWriteConnection
	Private cmProductLocationSelect5 As ReadWriteCommand
	Private ProductLocationSelect5 As IDataReader

	' Constructor
	Public Sub New()
	End Sub

	' Initialize the DataStore, ReadLock and Command variables.
	Private Sub init_reader()
		' Releases the reader and connection from an earlier Open; on the first call all fields
		' are Nothing, so nothing is closed.
		Me.Dispose()
		Me.Initialize()
		dsDefault = New DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
		m_Disposed = False
	End Sub

	' Method to open a IDataReader.
	Public Function Open() As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmProductLocationSelect5 = connDefault.GetCommand("SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] ORDER BY [ProductLocationID] ", False)
		' CloseConnection makes closing the returned reader also close its connection, so a caller
		' that only closes the reader still frees the connection.
		ProductLocationSelect5 = cmProductLocationSelect5.ExecuteReader(CommandBehavior.CloseConnection)
		Return ProductLocationSelect5
	End Function

	Public Function OpenByProductLocationID(ByVal productLocationID As Integer) As IDataReader
		init_reader()
		connDefault = dsDefault.GetReadWriteConnection()
		cmProductLocationSelect5 = connDefault.GetCommand("SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] WHERE [ProductLocationID] = @ProductLocationID ORDER BY [ProductLocationID] ", False)
		' The parameter is added only when the command has none, so SetParameter(0, ...) always
		' addresses @ProductLocationID.
		If cmProductLocationSelect5.IDbCommand.Parameters.Count = 0 Then
			cmProductLocationSelect5.IDbCommand.Parameters.Add(New SqlParameter("@ProductLocationID", SqlDbType.Int))
		End If
		cmProductLocationSelect5.SetParameter(0, productLocationID)
		ProductLocationSelect5 = cmProductLocationSelect5.ExecuteReader(CommandBehavior.CloseConnection)
		Return ProductLocationSelect5
	End Function

	' Method to dispose the reader just like a transaction.
	Public Sub Dispose() Implements IDisposable.Dispose
		If Not m_Disposed Then
			m_Disposed = True
			Try
				If ProductLocationSelect5 IsNot Nothing Then ProductLocationSelect5.Close()
			Finally
				Try
					If connDefault IsNot Nothing Then connDefault.Close()
				Finally
					Cleanup()
				End Try
			End Try
		End If
	End Sub

	' Method to Close.
	Public Sub Close()
		Dispose()
	End Sub

	' Custom cleanup code.
	Protected Sub Cleanup()
		If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub

	' Custom initialization code.
	Private Sub Initialize()
		m_Disposed = False
	End Sub

End Class
