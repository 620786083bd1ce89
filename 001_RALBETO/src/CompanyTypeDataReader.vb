''' <summary>
''' Opens a forward-only reader over the CompanyType table, returning either every row ordered by ID
''' or only the row whose ID matches. Each Open call first runs init_reader. That disposes the
''' previous reader, connection and store, then creates a fresh SQL Server store from the configured
''' connection string, so the next Open closes any reader returned earlier. Dispose and Close
''' release the reader, the connection and the store in that order, and m_Disposed makes repeat
''' calls do nothing.
''' </summary>
Public Class CompanyTypeDataReader
    Implements IDisposable
    ''' <summary>
    ''' Set by Dispose so that later calls do nothing, and cleared by init_reader once a new store
    ''' exists.
    ''' </summary>
    Private m_Disposed As Boolean
    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmCompanyTypeSelect5 As Deklarit.Data.ReadWriteCommand
    Private CompanyTypeSelect5 As System.Data.IDataReader

    Private Sub init_reader()
        Dispose()
        Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    Public Function Open() As System.Data.IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmCompanyTypeSelect5 = connDefault.GetCommand("SELECT [CompanyTypeID], [CompanyTypeInactive], [CompanyTypeDesc] FROM [CompanyType] ORDER BY [CompanyTypeID] ", False)
        ' CloseConnection ties the connection's lifetime to the returned reader, so a caller who
        ' only closes the reader still frees the connection.
        CompanyTypeSelect5 = cmCompanyTypeSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        Open = CompanyTypeSelect5
    End Function

    Public Function OpenByCompanyTypeID(ByVal companyTypeID As System.Int16) As System.Data.IDataReader
        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()
        cmCompanyTypeSelect5 = connDefault.GetCommand("SELECT [CompanyTypeID], [CompanyTypeInactive], [CompanyTypeDesc] FROM [CompanyType] WHERE [CompanyTypeID] = @CompanyTypeID ORDER BY [CompanyTypeID] ", False)
        ' The parameter is added only when the command has none, so it is never added twice;
        ' SetParameter then fills slot 0 with the ID.
        If cmCompanyTypeSelect5.IDbCommand.Parameters.Count = 0 Then
            cmCompanyTypeSelect5.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@CompanyTypeID", SqlDbType.SmallInt))
        End If
        cmCompanyTypeSelect5.SetParameter(0, companyTypeID)
        CompanyTypeSelect5 = cmCompanyTypeSelect5.ExecuteReader(CommandBehavior.CloseConnection)
        OpenByCompanyTypeID = CompanyTypeSelect5
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If CompanyTypeSelect5 IsNot Nothing Then CompanyTypeSelect5.Close()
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

    Protected Sub Cleanup()
        If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
        m_Disposed = False
    End Sub

End Class
