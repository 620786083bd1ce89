' Each Open method rebuilds the object's state through init_reader, creates a DataStore on SQL
' Server from the configured connection string, takes a read-write connection and runs the same
' joined query, either unfiltered or filtered by one key. The connection, command and reader are
' kept in fields shared by all Open methods, so only one reader is live per instance. Dispose
' releases the reader, then the connection, then the DataStore.
Imports Deklarit.Data

''' <summary>
''' Reads Log rows joined to their type description and employee name. Each Open method returns a
''' reader that the caller owns until Close, Dispose or the next Open.
''' </summary>
Public Class LogDataReader
    Implements IDisposable

#Region "Member Variables"
    Private m_Disposed As Boolean
    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmLogSelect6 As Deklarit.Data.ReadWriteCommand
    Private LogSelect6 As IDataReader
#End Region

#Region "Constructors"
    ' Constructor
    Public Sub New()
    End Sub
#End Region

#Region "Methods"
    ' Methods
    Private Sub init_reader()
        ' A non-null DataStore means an earlier Open ran, so its reader and connection are closed
        ' before the fields are overwritten; if Dispose already ran, the flag makes this call do
        ' nothing.
        If dsDefault IsNot Nothing Then Me.Dispose()
        Me.Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), RALBETO.Configuration.ConnectionString)

        m_Disposed = False
    End Sub

    Public Function Open() As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection
        ' The LEFT JOINs keep Log rows with no matching LogType or Employee; those description and
        ' name columns then come back as DBNull.
        cmLogSelect6 = connDefault.GetCommand("SELECT T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 LEFT JOIN [LogType] T2 ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) LEFT JOIN [Employee] T3 ON T3.[EmployeeID] = T1.[EmployeeID]) ORDER BY T1.[fldLogID] ", False)
        ' With CloseConnection, closing the returned reader also closes the connection, so a
        ' caller that only closes the reader still frees it.
        LogSelect6 = cmLogSelect6.ExecuteReader(CommandBehavior.CloseConnection)
        Return LogSelect6
    End Function

    Public Function OpenByfldLogID(ByVal fldLogID As [System].Int64) As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection
        cmLogSelect6 = connDefault.GetCommand("SELECT T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 LEFT JOIN [LogType] T2 ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) LEFT JOIN [Employee] T3 ON T3.[EmployeeID] = T1.[EmployeeID]) WHERE T1.[fldLogID] = @fldLogID ORDER BY T1.[fldLogID] ", False)
        ' Adding only when the collection is empty keeps a single parameter, which SetParameter(0,
        ' ...) fills by position.
        If cmLogSelect6.IDbCommand.Parameters.Count = 0 Then
            ' BigInt matches the Int64 argument.
            cmLogSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogID", SqlDbType.BigInt))
        End If
        cmLogSelect6.SetParameter(0, fldLogID)
        LogSelect6 = cmLogSelect6.ExecuteReader(CommandBehavior.CloseConnection)
        Return LogSelect6
    End Function

    Public Function OpenByfldLogTypeID(ByVal fldLogTypeID As [System].Int32) As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection
        cmLogSelect6 = connDefault.GetCommand("SELECT T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 LEFT JOIN [LogType] T2 ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) LEFT JOIN [Employee] T3 ON T3.[EmployeeID] = T1.[EmployeeID]) WHERE T1.[fldLogTypeID] = @fldLogTypeID ORDER BY T1.[fldLogID] ", False)
        If cmLogSelect6.IDbCommand.Parameters.Count = 0 Then
            ' Int matches the Int32 argument.
            cmLogSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@fldLogTypeID", SqlDbType.Int))
        End If
        cmLogSelect6.SetParameter(0, fldLogTypeID)
        LogSelect6 = cmLogSelect6.ExecuteReader(CommandBehavior.CloseConnection)
        Return LogSelect6
    End Function

    Public Function OpenByEmployeeID(ByVal employeeID As Int32) As IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection
        cmLogSelect6 = connDefault.GetCommand("SELECT T1.[fldLogID], T1.[fldLogDateTime], T2.[fldLogTypeDescription], T1.[fldLogDescription], T3.[EmployeeFirstName], T3.[EmployeeLastName], T1.[fldLogTypeID], T1.[EmployeeID] FROM (([Log] T1 LEFT JOIN [LogType] T2 ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) LEFT JOIN [Employee] T3 ON T3.[EmployeeID] = T1.[EmployeeID]) WHERE T1.[EmployeeID] = @EmployeeID ORDER BY T1.[fldLogID] ", False)
        If cmLogSelect6.IDbCommand.Parameters.Count = 0 Then
            cmLogSelect6.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@EmployeeID", SqlDbType.Int))
        End If
        cmLogSelect6.SetParameter(0, employeeID)
        LogSelect6 = cmLogSelect6.ExecuteReader(CommandBehavior.CloseConnection)
        Return LogSelect6
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag turns repeated Dispose or Close calls into no-ops until init_reader clears it
        ' through Initialize.
        If m_Disposed = False Then
            m_Disposed = True
            ' Nested Try/Finally blocks ensure the connection is closed and the DataStore disposed
            ' even if closing the reader throws.
            Try
                If LogSelect6 IsNot Nothing Then LogSelect6.Close()
            Finally
                Try
                    If connDefault IsNot Nothing Then connDefault.Close()
                Finally
                    Me.Cleanup()
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Close has the same effect as Dispose, so the instance can be reopened afterwards with any
    ''' Open method.
    ''' </summary>
    Public Sub Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' dsDefault is disposed but not set to Nothing, so the next init_reader still sees it and goes
    ''' through Dispose.
    ''' </summary>
    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Only the disposed flag is reset, which lets an instance be reopened after Close.
    ''' </summary>
    Private Sub Initialize()
        m_Disposed = False
    End Sub

#End Region ' Methods

End Class
