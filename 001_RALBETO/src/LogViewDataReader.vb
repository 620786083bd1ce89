' Opens a forward-only reader over the same LogView query and filter that LogViewDataAdapter uses,
' and hands it straight to the caller instead of copying rows into a dataset. Each Open first
' releases whatever a previous Open left open, then builds the SQL and runs it on a fresh
' DataStore. Dispose or Close then releases the reader, the connection and the store.
Imports Deklarit.Data
Imports System.Data
Imports Deklarit.Utils


''' <summary>
''' DataReader for LogView
''' </summary>
Public Class LogViewDataReader
    Implements System.IDisposable

    ''' <summary>
    ''' The default constructor
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Releases anything a previous Open left open before starting over; clearing b_Disposed lets
    ''' the next Dispose run its cleanup again.
    ''' </summary>
    Private Sub init_reader()
        If dsDefault IsNot Nothing Then
            Dispose()
        End If
        Initialize()
        dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
        b_Disposed = False
    End Sub

    ''' <summary>
    ''' Opens the DataReader
    ''' </summary>
    Public Function Open(ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal intType As Integer, ByVal strNote As String) As IDataReader
        init_reader()

        ' Unlike the adapter, this uses a read-write connection and consults no transaction.
        connDefault = dsDefault.GetReadWriteConnection()
        scmdbuf = "SELECT T1.[fldLogID], T1.[fldLogDateTime], T1.[fldLogTypeID], T2.[fldLogTypeDescription], T1.[fldLogDescription], T1.[EmployeeID], T3.[EmployeeFirstName], T3.[EmployeeLastName] FROM (([Log] T1 INNER JOIN [LogType] T2 ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 ON T3.[EmployeeID] = T1.[EmployeeID])"

                    ' Same filter rules as the adapter: dates not later than 1753-01-01 become the
                    ' fixed literal, type 0 and an empty note add no condition, and a Nothing note
                    ' throws.
                    scmdbuf = scmdbuf & " WHERE (T1.[fldLogDateTime] >= " & IIf(dteStartDate > DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & DateTimeUtil.TToC(dteStartDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )") & " and T1.[fldLogDateTime] <= " & IIf(dteEndDate > DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & DateTimeUtil.TToC(dteEndDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )") & ")"

                    sWhereString = ""
                    If intType <> 0 Then
                       sWhereString = sWhereString & " and (T1.[fldLogTypeID] = " & intType.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                    End If
                    If strNote.Length <> 0 Then
                       sWhereString = sWhereString & " and (T1.[fldLogDescription] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strNote, "'", "''")), 200, "%") & "' + '%')"
                    End If

                    scmdbuf = scmdbuf & sWhereString
                    scmdbuf = scmdbuf & ""
        cmLogSelect3 = connDefault.GetCommand(scmdbuf, False)
        cmLogSelect3.ErrorMask = ErrorMask.DbmsError
        ' With CommandBehavior.CloseConnection, closing the returned reader also closes its
        ' connection; the caller owns the reader until it or this object is closed.
        LogSelect3 = cmLogSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return LogSelect3
    End Function

    ''' <summary>
    ''' Closes the DataReader
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' The flag makes repeated Dispose or Close calls do nothing after the first.
        If Not b_Disposed Then
            b_Disposed = True
            Try
                If LogSelect3 IsNot Nothing Then
                    LogSelect3.Close()
                End If
            Finally
                ' Nested Finally blocks close the connection and dispose the store even if an
                ' earlier close throws.
                Try
                    If connDefault IsNot Nothing Then
                        connDefault.Close()
                    End If
                Finally
                    Cleanup()
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Closes the DataReader
    ''' </summary>
    Public Sub Close()
        Dispose()
    End Sub

    Protected Sub Cleanup()
        ' dsDefault is Nothing when Open was never called.
        If dsDefault IsNot Nothing Then
            dsDefault.Dispose()
        End If
    End Sub

    '------------------------------ MEMBERS DECLARATION ------------------------

    Dim scmdbuf As String
    Dim GXt_char3 As String
    Dim GXt_char4 As String
    Dim sWhereString As String
    Dim b_Disposed As Boolean
    Dim dsDefault As Deklarit.Data.DataStore
    Dim connDefault As Deklarit.Data.ReadWriteConnection
    Dim cmLogSelect3 As Deklarit.Data.ReadWriteCommand
    Dim LogSelect3 As IDataReader

    '------------------------------ PRIVATE METHODS AND FUNCTIONS --------------

    ''' <summary>
    ''' Initializes the generated DataReader
    ''' </summary>
    Private Sub Initialize()
        b_Disposed = False
        scmdbuf = ""
        GXt_char3 = ""
        GXt_char4 = ""
        sWhereString = ""
    End Sub


End Class
