' Opens forward-only readers over the Specials table, either every row or the rows for one
' SpecialID, ordered by SpecialID. Each open call first releases whatever the previous call left
' (reader, connection, data store) and then builds a fresh DataStore from the configured
' connection string. The caller reads the returned reader and then calls Close or Dispose. Because
' the reader uses CommandBehavior.CloseConnection, closing it also closes its connection.
Imports System
Imports System.Data
Imports Deklarit.Data
	
Public Class SpecialsDataReader


	Implements IDisposable

	#Region "Member Variables"
	Private m_Disposed As Boolean	
		
	Private dsDefault As DataStore
	Private connDefault As ReadWriteConnection
	Private cmSpecialsSelect5 As ReadWriteCommand	
	Private SpecialsSelect5 As IDataReader

	#End Region	
	
	#Region "Constructor"

	Public Sub New()
		
	End Sub
	
	Private Sub init_reader()
		' Dispose releases the prior reader, connection and store; Initialize then resets the flag
		' so the next Dispose is not skipped.
		Dispose()
		Initialize()
	dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
	m_Disposed = False 
	End Sub
	#End Region

	#Region "Menu Methods"
	
	Public Function Open() As IDataReader
		init_reader()
		Dim strOpenSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialAllLevels], [SpecialActive] FROM [Specials] ORDER BY [SpecialID] "
		connDefault = dsDefault.GetReadWriteConnection()
		cmSpecialsSelect5 = connDefault.GetCommand(strOpenSelect, False)
		SpecialsSelect5 = cmSpecialsSelect5.ExecuteReader(CommandBehavior.CloseConnection)
Return SpecialsSelect5
	End Function
	
	Public Function OpenBySpecialID(ByVal specialID As Integer) As IDataReader
		init_reader()
		Dim strOpenBySelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialAllLevels], [SpecialActive] FROM [Specials] WHERE [SpecialID] = @SpecialID ORDER BY [SpecialID] "
		connDefault = dsDefault.GetReadWriteConnection()
		cmSpecialsSelect5 = connDefault.GetCommand(strOpenBySelect, False)
	
		' The parameter is added only when the command has none, so SetParameter(0, ...) targets
		' @SpecialID.
		If cmSpecialsSelect5.IDbCommand.Parameters.Count = 0 Then
			cmSpecialsSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@SpecialID", SqlDbType.Int))
		End If
		cmSpecialsSelect5.SetParameter(0, specialID)

		SpecialsSelect5 = cmSpecialsSelect5.ExecuteReader(CommandBehavior.CloseConnection)
		Return SpecialsSelect5
	End Function

	#End Region

	#Region "Dispose Methods"

	Public Sub Dispose() Implements IDisposable.Dispose
		If Not m_Disposed Then
			m_Disposed = True
			Try
				If SpecialsSelect5 IsNot Nothing Then SpecialsSelect5.Close()
			Finally
				' The nested Finally blocks make the connection close and Cleanup still run if
				' closing the reader throws.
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
			If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub

	#End Region

	#Region "Utility Methods"

	Private Sub Initialize()
		m_Disposed = False
	End Sub

	#End Region

End Class
