' Reads rows of the CallTransaction table as forward-only data readers, either all rows or those
' matching one CallTransactionID, EmployeeID or CompanyContactID value, ordered by
' CallTransactionID. Each Open method first runs init_reader, which builds a fresh data store from
' Configuration.ConnectionString, then opens a connection and runs its SELECT. An instance holds
' one live reader at a time, because the next Open or Dispose closes it.
Option Strict On
Option Explicit On

Imports System.Data
Imports Deklarit.Data
Imports System.Data.SqlClient

Imports System
Imports Deklarit.Data.Utils

Public Class CallTransactionDataReader
    Implements IDisposable

    Private m_Disposed As Boolean
    Private dsDefault As Deklarit.Data.DataStore

    ''' <summary>
    ''' Dispose has to run before the new store is built. While m_Disposed is False it closes the
    ''' old reader and connection and disposes the old store, and the flag is then reset so the next
    ''' Dispose releases the new objects. On the first call the fields are Nothing, so Dispose only
    ''' sets the flag.
    ''' </summary>
    Private Sub init_reader()
        Dispose()
        Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Private connDefault As Deklarit.Data.ReadWriteConnection

    Public Function Open() As IDataReader
        ' Each Open call releases the reader, connection and data store of an earlier call, then
        ' builds new ones in the shared fields, which Dispose releases.
        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()
        cmCallTransactionSelect6 = connDefault.GetCommand( _
             "SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] " & _
             "FROM [CallTransaction] " & _
             "ORDER BY [CallTransactionID] " _
             , False)

        ' CloseConnection ties the connection to the reader, so a caller who closes the returned
        ' reader also closes the connection. The reader also stays in CallTransactionSelect6 so
        ' that Dispose can close it.
        CallTransactionSelect6 = cmCallTransactionSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        Return CallTransactionSelect6
    End Function

    Private cmCallTransactionSelect6 As Deklarit.Data.ReadWriteCommand
    Private CallTransactionSelect6 As IDataReader

    Public Function OpenByCallTransactionID(ByVal callTransactionID As Integer) As IDataReader
        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()
        cmCallTransactionSelect6 = connDefault.GetCommand( _
             "SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] " & _
             "FROM [CallTransaction] " & _
             "WHERE [CallTransactionID] = @CallTransactionID " & _
             "ORDER BY [CallTransactionID] " _
             , False)

        ' SetParameter addresses the parameter by position 0, so @CallTransactionID is added only
        ' when the collection is empty, which keeps it first and never added twice.
        If CType(cmCallTransactionSelect6, Deklarit.Data.Command).IDbCommand.Parameters.Count = 0 Then
            CType(cmCallTransactionSelect6, Deklarit.Data.Command).IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CallTransactionID", SqlDbType.Int))
        End If
        CType(cmCallTransactionSelect6, Deklarit.Data.Command).SetParameter(0, CInt(callTransactionID))

        CallTransactionSelect6 = cmCallTransactionSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        Return CallTransactionSelect6
    End Function

    Public Function OpenByEmployeeID(ByVal employeeID As Integer) As IDataReader
        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()
        cmCallTransactionSelect6 = connDefault.GetCommand( _
             "SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] " & _
             "FROM [CallTransaction] " & _
             "WHERE [EmployeeID] = @EmployeeID " & _
             "ORDER BY [CallTransactionID] " _
             , False)

        ' Same rule as the ID lookup: @EmployeeID joins only an empty collection, so index 0
        ' refers to it.
        If CType(cmCallTransactionSelect6, Deklarit.Data.Command).IDbCommand.Parameters.Count = 0 Then
            CType(cmCallTransactionSelect6, Deklarit.Data.Command).IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If
        CType(cmCallTransactionSelect6, Deklarit.Data.Command).SetParameter(0, CInt(employeeID))

        CallTransactionSelect6 = cmCallTransactionSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        Return CallTransactionSelect6
    End Function

    Public Function OpenByCompanyContactID(ByVal companyContactID As Integer) As IDataReader
        init_reader()

        connDefault = dsDefault.GetReadWriteConnection()
        cmCallTransactionSelect6 = connDefault.GetCommand( _
             "SELECT [CallTransactionID], [CallDate], [CallNote], [CallOrder], [CallCompleted], [EmployeeID], [CompanyContactID] " & _
             "FROM [CallTransaction] " & _
             "WHERE [CompanyContactID] = @CompanyContactID " & _
             "ORDER BY [CallTransactionID] " _
             , False)

        ' @CompanyContactID is added only to an empty collection, so SetParameter at index 0
        ' reaches it.
        If CType(cmCallTransactionSelect6, Deklarit.Data.Command).IDbCommand.Parameters.Count = 0 Then
            CType(cmCallTransactionSelect6, Deklarit.Data.Command).IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyContactID", SqlDbType.Int))
        End If
        CType(cmCallTransactionSelect6, Deklarit.Data.Command).SetParameter(0, CInt(companyContactID))

        CallTransactionSelect6 = cmCallTransactionSelect6.ExecuteReader(CommandBehavior.CloseConnection)

        Return CallTransactionSelect6
    End Function

    ''' <summary>
    ''' m_Disposed is set before anything is released, so repeat calls do nothing even if a release
    ''' throws. The nested Finally blocks still close the connection and dispose the store when
    ''' closing the reader throws.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True

            Try
                If CallTransactionSelect6 IsNot Nothing Then CallTransactionSelect6.Close()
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
    ''' Close only forwards to Dispose. A later Open on the same instance still works because
    ''' init_reader rebuilds everything.
    ''' </summary>
    Public Sub Close()
        Dispose()
    End Sub

    ''' <summary>
    ''' The data store is disposed but the field keeps its reference until init_reader replaces it.
    ''' m_Disposed prevents a second dispose.
    ''' </summary>
    Protected Sub Cleanup()
        '############## Dispose Table Adapters and Connections ##############
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
        '####################################################################
    End Sub

    ''' <summary>
    ''' Only the flag is reset here, and the other fields keep their old references until
    ''' init_reader assigns new ones.
    ''' </summary>
    Private Sub Initialize()
        '############## Init (fields) ##############
        '###########################################
        m_Disposed = False
    End Sub

End Class
