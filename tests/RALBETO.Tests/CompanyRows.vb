Imports System.Collections.Generic

''' <summary>
''' What the tests of companies, contacts and calls read back (the rows they put in place go
''' through DeliveryRows.Put).
''' </summary>
Friend Module CompanyRows

    ''' <summary>The first column of every row the SQL returns, as text joined with "|".</summary>
    Function Texts(ByVal db As FreshDatabase, ByVal sql As String, ByVal ParamArray values() As Object) As String
        Dim found As New List(Of String)
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & db.FileName)
            conn.Open()
            Using cmd As Mono.Data.Sqlite.SqliteCommand = conn.CreateCommand()
                cmd.CommandText = sql
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Using r As Mono.Data.Sqlite.SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        found.Add(Convert.ToString(r.GetValue(0), Globalization.CultureInfo.InvariantCulture))
                    End While
                End Using
            End Using
        End Using
        Return String.Join("|", found)
    End Function

    ''' <summary>A plain DataSet filled by the adapter (which fills its typed set and merges it in).</summary>
    Function Plain(ByVal adapter As IDataAdapter) As DataSet
        Dim data As New DataSet()
        adapter.Fill(data)
        Return data
    End Function

End Module
