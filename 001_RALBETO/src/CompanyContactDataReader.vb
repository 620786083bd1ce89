' Opens forward-only readers over the CompanyContact table, returning either all rows or the rows
' matching one contact ID or one company ID, always ordered by contact ID. Each Open method first
' calls init_reader, which releases any earlier reader, connection and data store and then builds
' a fresh DataStore from the configured connection string, so one instance holds one open reader
' at a time. Dispose or Close releases the reader, the connection and the store in that order, and
' each step runs even if the one before it throws.
Imports Deklarit.Data

Public Class CompanyContactDataReader
	Implements IDisposable

	''' <summary>
	''' Guards Dispose so that a second call does nothing; init_reader resets it to False so that
	''' the next Open can be released again.
	''' </summary>
	Private m_Disposed As Boolean

	Private dsDefault As DataStore
	Private connDefault As ReadWriteConnection

	Private cmCompanyContactSelect6 As ReadWriteCommand
	Private CompanyContactSelect6 As IDataReader


	Public Sub New()
	End Sub

	Private Sub init_reader()
		' A non-null store means an earlier Open ran, so disposing here closes its reader and
		' connection before the fields are overwritten.
		If dsDefault IsNot Nothing Then Dispose()
		CompanyContactSelect6 = Nothing
		connDefault = Nothing
		Initialize()
		dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)

		m_Disposed = False
	End Sub

	Public Function Open() As IDataReader
		init_reader()

		connDefault = dsDefault.GetReadWriteConnection()

		cmCompanyContactSelect6 = connDefault.GetCommand( _
			"SELECT [CompanyContactID], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID] FROM " & _
			"[CompanyContact] ORDER BY [CompanyContactID] ", _
			False)


		' CloseConnection ties the connection's lifetime to the returned reader, so a caller who
		' only closes the reader still frees the connection.
		CompanyContactSelect6 = _
			cmCompanyContactSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return CompanyContactSelect6
	End Function
	Public Function OpenByCompanyContactID(ByVal companyContactID As Integer) As IDataReader
		init_reader()

		connDefault = dsDefault.GetReadWriteConnection()

		cmCompanyContactSelect6 = connDefault.GetCommand( _
			"SELECT [CompanyContactID], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID] FROM " & _
			"[CompanyContact] WHERE [CompanyContactID] = @CompanyContactID ORDER BY [CompanyContactID] ", _
			False)

		' The parameter is added only when the command has none yet, and either way SetParameter
		' then puts the ID in slot 0.
		If cmCompanyContactSelect6.IDbCommand.Parameters.Count = 0 Then _
			cmCompanyContactSelect6.IDbCommand.Parameters.Add( _
				New SqlClient.SqlParameter("@CompanyContactID", SqlDbType.Int))
		cmCompanyContactSelect6.SetParameter(0, companyContactID)

		CompanyContactSelect6 = _
			cmCompanyContactSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return CompanyContactSelect6
	End Function
	Public Function OpenByCompanyID(ByVal companyID As Integer) As IDataReader
		init_reader()

		connDefault = dsDefault.GetReadWriteConnection()

		cmCompanyContactSelect6 = connDefault.GetCommand( _
			"SELECT [CompanyContactID], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactWednesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactInactive], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyContactMobile], [CompanyEmail], [CompanyContactCallTime], [CompanyContactAnotherCallDateTime], [CompanyID] FROM " & _
			"[CompanyContact] WHERE [CompanyID] = @CompanyID ORDER BY [CompanyContactID] ", _
			False)

		If cmCompanyContactSelect6.IDbCommand.Parameters.Count = 0 Then _
			cmCompanyContactSelect6.IDbCommand.Parameters.Add( _
				New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int))
		cmCompanyContactSelect6.SetParameter(0, companyID)

		CompanyContactSelect6 = _
			cmCompanyContactSelect6.ExecuteReader(CommandBehavior.CloseConnection)
		Return CompanyContactSelect6
	End Function
	Public Sub Dispose() Implements IDisposable.Dispose
		If Not m_Disposed Then
			m_Disposed = True
			Try
				' The nested Finally blocks make the connection close and the store cleanup still
				' run if closing the reader throws.
				If CompanyContactSelect6 IsNot Nothing Then CompanyContactSelect6.Close()
			Finally
				Try
					If connDefault IsNot Nothing Then connDefault.Close()
				Finally
					Cleanup()
				End Try
			End Try
		End If
	End Sub

	''' <summary>
	''' Close is an alias for Dispose, so it too takes effect only once per Open.
	''' </summary>
	Public Sub Close()
		Dispose()
	End Sub

	Protected Sub Cleanup()
		If dsDefault IsNot Nothing Then dsDefault.Dispose()
	End Sub

	Private Sub Initialize()
		m_Disposed = False
	End Sub

End Class
