''' <summary>
''' The data layer's configuration. Every adapter and reader opens its DataStore on
''' ConnectionString, which is AppConfig's Config.Instance.ConnectionString at the time of the
''' call, and DeklaritTransaction runs on GetConnection, so both reach the same database.
''' </summary>
Public Class Configuration
    Implements Deklarit.Configuration.IDeklaritConfiguration

    ''' <summary>
    ''' The configuration SimpleDataAdapterFactory hands out and replaces.
    ''' </summary>
    Public Shared Instance As Deklarit.Configuration.IDeklaritConfiguration = New Configuration()

    Public Shared ReadOnly Property ConnectionString() As String
        Get
            Return AppConfig.Config.Instance.ConnectionString
        End Get
    End Property

    ''' <summary>
    ''' A new, unopened connection to the database ConnectionString names.
    ''' </summary>
    Public Shared Function GetConnection() As IDbConnection
        Return New Deklarit.Data.SqlServerHandler().GetConnection(ConnectionString)
    End Function
End Class
