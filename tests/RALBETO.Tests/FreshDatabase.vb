Imports System.IO
Imports Mono.Data.Sqlite
Imports Xunit

' Config.Instance is one for the process, so the tests that point it at their database run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A new database file made from the shipped schema (RALBETO.sql), with AppConfig's ConnectionString
''' pointed at it, so that the data layer's adapters and readers work on it; deleted on Dispose.
''' </summary>
Public Class FreshDatabase
    Implements IDisposable

    Public ReadOnly FileName As String = Path.Combine(Path.GetTempPath(), "RALBETO-" & Guid.NewGuid().ToString("N") & ".db")

    Public Sub New()
        Execute(File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(FreshDatabase).Assembly.Location), "RALBETO.sql")))
        AppConfig.Config.Instance.ConnectionString = "Data Source=" & FileName
    End Sub

    ''' <summary>Runs SQL straight on the file, to put a test's rows in place or to read them back.</summary>
    Public Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using conn As New SqliteConnection("Data Source=" & FileName)
            conn.Open()
            Using cmd As SqliteCommand = conn.CreateCommand()
                cmd.CommandText = sql
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(FileName)
    End Sub
End Class
