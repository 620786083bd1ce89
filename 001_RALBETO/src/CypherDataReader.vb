' Opens forward-only readers over the Cypher table, either every row or the row with one key, both
' ordered by key. Each Open call first disposes any earlier DataStore and then opens a read-write
' connection. The caller must Close or Dispose the instance to release the reader, connection and
' store.
Imports System.Data.SqlClient

Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils

Public Class CypherDataReader : Implements IDisposable

  Private m_Disposed As Boolean

#Region "Variables de Instancia"
  Private dsDefault As DataStore
  Private connDefault As ReadWriteConnection

  Private cmCypherSelect5 As ReadWriteCommand
  Private CypherSelect5 As IDataReader
#End Region

#Region "Especificos de Reportes"
#End Region

#Region "Inicialization and cleanup"
  ''' <summary>
  ''' Disposes anything still open from an earlier call before creating a new DataStore, and clears
  ''' m_Disposed so the next Dispose runs again.
  ''' </summary>
  Private Sub init_reader()
    If dsDefault IsNot Nothing Then Dispose()
    Initialize()
    dsDefault = New DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
    m_Disposed = False
  End Sub
#End Region

#Region "Operaciones Publicas"

  Public Function Open() As IDataReader
  	init_reader()
  	connDefault = dsDefault.GetReadWriteConnection()
  	cmCypherSelect5 = connDefault.GetCommand("SELECT [CyhperType] FROM [Cypher] ORDER BY [CyhperType] ", False)
  	' CloseConnection closes the connection when the returned reader is closed.
  	CypherSelect5 = cmCypherSelect5.ExecuteReader(CommandBehavior.CloseConnection)
  	Return CypherSelect5
  End Function

  Public Function OpenByCyhperType(cyhperType As string) As IDataReader
  	init_reader()
  	connDefault = dsDefault.GetReadWriteConnection()
  	cmCypherSelect5 = connDefault.GetCommand("SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType ORDER BY [CyhperType] ", False)
  	If cmCypherSelect5.IDbCommand.Parameters.Count = 0 Then cmCypherSelect5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
  	' The key is passed as a 20-character VarChar parameter.
  	cmCypherSelect5.SetParameter(0, cyhperType)
  	CypherSelect5 = cmCypherSelect5.ExecuteReader(CommandBehavior.CloseConnection)
  	Return CypherSelect5
  End Function

#End Region

#Region "IDisposable implementation"
  Public Overloads Sub Dispose() Implements IDisposable.Dispose
    ' Guards against running the teardown twice.
    If Not m_Disposed Then
      m_Disposed = True
      ' Nested Finally blocks make sure the connection is closed and the store disposed even if an
      ' earlier step throws.
      Try
        If CypherSelect5 IsNot Nothing Then CypherSelect5.Close()
      Finally
        Try
          If connDefault IsNot Nothing Then connDefault.Close()
        Finally
          Cleanup()
        End Try
      End Try
    End If
  End Sub
#End Region

#Region "Close method"
    Public Sub Close()
      Dispose()
    End Sub
#End Region

#Region "Cleanup"
    Protected Sub Cleanup()
      If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub
#End Region

#Region "Common initialize method for Datablocks"
  Private Sub Initialize()
    m_Disposed = False
  End Sub
#End Region

End Class
