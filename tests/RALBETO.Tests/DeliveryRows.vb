Imports System.Collections.Generic
Imports Mono.Data.Sqlite

''' <summary>
''' Rows the tests of deliveries, staff, credits, logs and settings put in place, and the helpers
''' the other RALBETO tests share.
''' </summary>
Friend Module DeliveryRows

    ''' <summary>
    ''' Inserts one row with the given column names and values (name, value, name, value ...); every
    ''' other NOT NULL column of the table that has no identity gets the empty value of its type.
    ''' Returns the new row's rowid (the identity key where the table has one).
    ''' </summary>
    Function Put(ByVal db As FreshDatabase, ByVal table As String, ByVal ParamArray namesAndValues() As Object) As Integer
        Dim names As New List(Of String)
        Dim values As New List(Of Object)
        For i As Integer = 0 To namesAndValues.Length - 1 Step 2
            names.Add(CStr(namesAndValues(i)))
            values.Add(namesAndValues(i + 1))
        Next
        Using conn As New SqliteConnection("Data Source=" & db.FileName)
            conn.Open()
            Using info As SqliteCommand = conn.CreateCommand()
                info.CommandText = "PRAGMA table_info([" & table & "])"
                Using r As SqliteDataReader = info.ExecuteReader()
                    While r.Read()
                        Dim column As String = r.GetString(1)
                        Dim type As String = r.GetString(2).ToUpperInvariant()
                        If r.GetInt32(3) <> 0 AndAlso Not names.Exists(Function(n) String.Equals(n, column, StringComparison.OrdinalIgnoreCase)) Then
                            names.Add(column)
                            values.Add(If(type.StartsWith("VARCHAR"), CObj(""), If(type = "DATETIME", CObj("2000-01-01 00:00:00"), CObj(0))))
                        End If
                    End While
                End Using
            End Using
            Using cmd As SqliteCommand = conn.CreateCommand()
                Dim marks As New List(Of String)
                For i As Integer = 0 To names.Count - 1
                    marks.Add("@p" & i)
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                cmd.CommandText = "INSERT INTO [" & table & "] ([" & String.Join("], [", names) & "]) VALUES (" & String.Join(", ", marks) & "); SELECT last_insert_rowid()"
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    ''' <summary>An employee in a new position; returns the EmployeeID.</summary>
    Function PutEmployee(ByVal db As FreshDatabase, ByVal firstName As String, ByVal lastName As String) As Integer
        Dim position As Integer = Put(db, "EmployeePosition", "EmployeePosition", "Driver")
        Return Put(db, "Employee", "EmployeeFirstName", firstName, "EmployeeLastName", lastName, "EmployeePositionID", position)
    End Function

    ''' <summary>An order of the employee that is delivered (not picked up); returns the OrderID.</summary>
    Function PutOrder(ByVal db As FreshDatabase, ByVal employeeID As Integer, ByVal orderNo As String) As Integer
        Return Put(db, "Orders", "EmployeeID", employeeID, "OrderNo", orderNo, "OrderPickup", 0)
    End Function

    ''' <summary>
    ''' Holds the database's write lock from another session while the action runs, and makes the
    ''' data layer give up on a lock at once instead of waiting for it.
    ''' </summary>
    Sub WhileLocked(ByVal db As FreshDatabase, ByVal action As Action)
        AppConfig.Config.Instance.ConnectionString = "Data Source=" & db.FileName & ";Default Timeout=0"
        Using conn As New SqliteConnection("Data Source=" & db.FileName)
            conn.Open()
            Using cmd As SqliteCommand = conn.CreateCommand()
                cmd.CommandText = "BEGIN IMMEDIATE"
                cmd.ExecuteNonQuery()
            End Using
            action()
        End Using
    End Sub

    ''' <summary>Sets the adapter's fill parameters, in their order, for its Fill and FillPage without arguments.</summary>
    Sub SetFillParameters(ByVal adapter As Object, ByVal ParamArray values() As Object)
        Dim parameters As IDataParameter() = CType(adapter, IDataAdapter).GetFillParameters()
        For i As Integer = 0 To values.Length - 1
            parameters(i).Value = values(i)
        Next
    End Sub

    ''' <summary>Sets the adapter's fill parameters, in order, then fills a plain DataSet from them.</summary>
    Function FillPlain(ByVal adapter As Object, ByVal ParamArray values() As Object) As DataSet
        SetFillParameters(adapter, values)
        Dim plain As New DataSet()
        CType(adapter, IDataAdapter).Fill(plain)
        Return plain
    End Function

    ''' <summary>The values of one column of every row the reader returns, as text; the reader is closed.</summary>
    Function Column(ByVal reader As IDataReader, ByVal name As String) As String()
        Dim values As New List(Of String)
        Try
            While reader.Read()
                values.Add(Convert.ToString(reader(name), Globalization.CultureInfo.InvariantCulture))
            End While
        Finally
            reader.Close()
        End Try
        Return values.ToArray()
    End Function

End Module
