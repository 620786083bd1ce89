' Opens forward-only readers over the ProductArea table, returning either every row or the rows
' for one ID, ordered by ProductAreaID. Each Open call first tears down any earlier data store,
' reader and connection, then builds a fresh data store from the configured connection string.
' Dispose or Close then releases the reader, the connection and the data store in that order, and
' each step runs even if an earlier one throws.
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports Deklarit.Data
Imports Deklarit


Public Class ProductAreaDataReader
	Implements IDisposable

	Private m_Disposed As Boolean

	
	Private dsDefault As DataStore
	Private connDefault As ReadWriteConnection
	Private cmProductAreaSelect5 As ReadWriteCommand
	Private ProductAreaSelect5 As IDataReader
	Public Sub New()
	
	End Sub

	Private Sub init_reader()
	' Disposing first releases whatever a prior Open left behind. Initialize then clears the flag
	' that Dispose set, so a later Dispose still runs.
	If Not dsDefault Is Nothing Then Dispose()
	Initialize()

dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)


	m_Disposed = False
	
	End Sub
	
	Function Open() As IDataReader

	init_reader()

	connDefault = dsDefault.GetReadWriteConnection()
	
	cmProductAreaSelect5 = connDefault.GetCommand("SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaSortOrder], [ProductAreaActive] FROM [ProductArea] ORDER BY [ProductAreaID] ", False)
	
	
	' With CloseConnection, closing the returned reader also closes its connection.
	ProductAreaSelect5 = cmProductAreaSelect5.ExecuteReader(CommandBehavior.CloseConnection)
	
	Return ProductAreaSelect5
	End Function

	Function OpenByProductAreaID(productAreaID As Integer) As IDataReader

	init_reader()

	connDefault = dsDefault.GetReadWriteConnection()
	
	cmProductAreaSelect5 = connDefault.GetCommand("SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaSortOrder], [ProductAreaActive] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID ORDER BY [ProductAreaID] ", False)
	
	
	' The parameter is added only when the command has none, so SetParameter at index 0 targets
	' @ProductAreaID without a duplicate being added.
	If cmProductAreaSelect5.IDbCommand.Parameters.Count = 0 Then
		cmProductAreaSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProductAreaID", System.Data.SqlDbType.Int))
	End If
	cmProductAreaSelect5.SetParameter(0, productAreaID)

	
	' An ID with no matching row yields an empty reader, not an error.
	ProductAreaSelect5 = cmProductAreaSelect5.ExecuteReader(CommandBehavior.CloseConnection)
	
	Return ProductAreaSelect5
	End Function
	Public Sub Dispose() Implements IDisposable.Dispose
	' The flag makes repeated Close or Dispose calls do nothing. Members that were never
	' opened are skipped.
	If Not m_Disposed Then
		m_Disposed = True
		Try
			If Not ProductAreaSelect5 Is Nothing Then ProductAreaSelect5.Close()
		Finally
			Try
				If Not connDefault Is Nothing Then connDefault.Close()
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
	If Not dsDefault Is Nothing Then dsDefault.Dispose()
	End Sub

	Private Sub Initialize()
	m_Disposed = False
	
	End Sub
End Class
