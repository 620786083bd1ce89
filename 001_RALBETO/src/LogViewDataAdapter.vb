' Reads LogView rows (log entries joined with their log type and employee) from SQL Server into a
' LogViewDataSet. It filters them by a date range, an optional type ID and an optional description
' substring. The typed Fill and FillPage overloads reset state with Initialize, store the filter
' in fields and run executePrivate, which builds the SQL text and adds the rows to LogViewSet.Log.
' The untyped and parameterless overloads all end in the typed ones, taking their filter from the
' array GetFillParameters hands out, so its values must be set first. GetRecordCount wraps the
' same filter around COUNT(*).
Imports Deklarit.Data
Imports System.Data
Imports System.Resources
Imports Deklarit.Utils

''' <summary>
''' DataAdapter for LogView
''' </summary>
Public Class LogViewDataAdapter
    Inherits System.MarshalByRefObject
    Implements Data.IDataAdapter, ILogViewDataAdapter

    ''' <summary>
    ''' The default constructor
    ''' </summary>
    Public Sub New()
     ' The data store is created here, and Cleanup disposes it at the end of each fill and creates
     ' a new one for the next call.
     dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Holds the current transaction
    ''' </summary>
    Public Property Transaction() As IDbTransaction
        Get
            ' Read by Initialize and executePrivate; when not Nothing, the row query runs on this
            ' transaction's own connection, while GetRecordCount never uses it.
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' Not implemented method
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements Data.IDataAdapter.MissingMappingAction
        Get
            ' The setter discards its value, so this always reads Passthrough.
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property

    ''' <summary>
    ''' Not implemented method
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements Data.IDataAdapter.MissingSchemaAction
        Get
            ' Likewise fixed at Ignore whatever is assigned.
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property

    ''' <summary>
    ''' Not implemented method
    ''' </summary>
    Public Readonly Property TableMappings() As System.Data.ITableMappingCollection Implements Data.IDataAdapter.TableMappings
        Get
            ' A new empty collection on every get, so mappings added through this property are not
            ' kept.
            Dim tm As New System.Data.Common.DataTableMappingCollection
            Return tm
        End Get
    End Property

    ''' <summary>
    ''' Not implemented method
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements Data.IDataAdapter.FillSchema
        ' Copies the DataSet's current tables into an array without querying the database; an
        ' empty DataSet gives tables(-1), a zero-length array.
        Dim tables(dataSet.Tables.Count - 1) As DataTable
        Dataset.Tables.CopyTo(tables, 0)
        Return tables
    End Function

    ''' <summary>
    ''' Not supported, always throws
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements Data.IDataAdapter.Update
        Throw New InvalidOperationException()
    End Function

    ''' <summary>
    ''' Returns the parameters used to fill this DataAdapter
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements Data.IDataAdapter.GetFillParameters
        ' The four parameters are created once and cached, so values a caller assigns persist
        ' across later parameterless Fill and FillPage calls, which read them by position 0 to 3
        ' in exactly this order.
        If fillDataParameters Is Nothing Then
            Dim param0 As New SqlClient.SqlParameter("dteStartDate", SqlDbType.DateTime)
            Dim param1 As New SqlClient.SqlParameter("dteEndDate", SqlDbType.DateTime)
            Dim param2 As New SqlClient.SqlParameter("intType", SqlDbType.Int)
            Dim param3 As New SqlClient.SqlParameter("strNote", SqlDbType.VarChar)
            fillDataParameters = New SqlClient.SqlParameter() {param0, param1, param2, param3}
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Fills DataAdapter with records from database
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As LogViewDataSet, ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal intType As Integer, ByVal strNote As String) As Integer Implements ILogViewDataAdapter.Fill
        ' LogViewSet is the table owner that AddRowLog writes each row into.
        LogViewSet = dataSet
        ' Initialize clears the filter fields, so they must be assigned after this call, never
        ' before.
        Initialize()

        ' Both bounds pass through DateTimeUtil.ResetMilliseconds before executePrivate formats
        ' them into the SQL text.
        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartDate)
        AV9dteEndD = DateTimeUtil.ResetMilliseconds(dteEndDate)
        AV10intTyp = intType
        AV11strNot = strNote
        Try
            ' startRow 0 with maxRows -1 selects every matching row: no TOP clause is emitted and
            ' the read loop's rowCount never equals -1.
            executePrivate(0, -1)
        Finally
            Cleanup()
        End Try
        ' The result is 0 however many rows were read; the rows themselves are in dataSet.Log.
        Return 0
    End Function

    ''' <summary>
    ''' Fills DataAdapter with records from database. Data can be paged
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As LogViewDataSet, ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal intType As Integer, ByVal strNote As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ILogViewDataAdapter.FillPage
        LogViewSet = dataSet
        Initialize()

        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartDate)
        AV9dteEndD = DateTimeUtil.ResetMilliseconds(dteEndDate)
        AV10intTyp = intType
        AV11strNot = strNote
        Try
            ' For example startRow 20 and maxRows 10 return up to 10 rows whose fldLogID is not
            ' among the first 20 matching IDs.
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Runs a separate COUNT(*) query with the same filter text as executePrivate, on its own
    ''' read-only connection; Initialize is not called, so the stored filter fields are left
    ''' untouched.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal intType As Integer, ByVal strNote As String) As Integer Implements ILogViewDataAdapter.GetRecordCount
        Return GetInternalRecordCount(dteStartDate, dteEndDate, intType, strNote)
    End Function

    ''' <summary>
    ''' Returns the number of records matching the filter
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal intType As Integer, ByVal strNote As String) As Integer
        ' Uses the same inner joins as the row query, so log rows without a matching LogType or
        ' Employee are not counted.
        scmdbuf = "SELECT COUNT(*) FROM (([Log] T1 INNER JOIN [LogType] T2 ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 ON T3.[EmployeeID] = T1.[EmployeeID])"
        ' A date not later than 1753-01-01, such as an unset Date (0001-01-01), is replaced by the
        ' fixed literal '17530101'; later dates are formatted by TToC and converted with CONVERT
        ' style 120.
        scmdbuf = scmdbuf & " WHERE (T1.[fldLogDateTime] >= " & IIf(dteStartDate > DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & DateTimeUtil.TToC(dteStartDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )") & " and T1.[fldLogDateTime] <= " & IIf(dteEndDate > DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & DateTimeUtil.TToC(dteEndDate, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )") & ")"
        sWhereString = ""
        ' Zero means no type filter; any other value is written in invariant culture, e.g. 5 adds
        ' " and (T1.[fldLogTypeID] = 5)".
        If intType <> 0 Then
            sWhereString = sWhereString & " and (T1.[fldLogTypeID] = " & intType.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        End If
        ' An empty note adds no condition; a Nothing note throws NullReferenceException here.
        If strNote.Length <> 0 Then
            ' Single quotes are doubled so the note stays inside the SQL literal (O'Neil becomes
            ' O''Neil), trailing spaces are trimmed, StringUtil.PadRight pads it with '%' toward
            ' 200 characters, and the result is wrapped in '%' for a LIKE substring match.
            sWhereString = sWhereString & " and (T1.[fldLogDescription] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strNote, "'", "''")), 200, "%") & "' + '%')"
        End If
        scmdbuf = scmdbuf & sWhereString
        scmdbuf = scmdbuf & ""

        LogSelect1 = Nothing
        connLogSelect1 = dsDefault.GetReadOnlyConnection()
        Try
            cmLogSelect1 = connLogSelect1.GetCommand(scmdbuf, False)
            cmLogSelect1.ErrorMask = ErrorMask.DbmsError

            LogSelect1 = cmLogSelect1.FetchData()
            ' A null count is read as 0.
            If LogSelect1.IsDBNull(0) Then
                m_RecordCount = 0
            Else
                m_RecordCount = LogSelect1.GetInt32(0)
            End If
        Finally
            ' The nested Finally closes the connection even if closing the reader throws.
            Try
                If Not LogSelect1 Is Nothing Then
                    LogSelect1.Close()
                End If
            Finally
                dsDefault.CloseConnection(connLogSelect1)
            End Try
        End Try

        Return m_RecordCount
    End Function

    ''' <summary>
    ''' Fills DataSet with records from database. DataSet will be of type LogViewDataSet
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements Data.IDataAdapter.Fill, ILogViewDataAdapter.Fill
       ' A typed set is filled directly; any other DataSet gets a temporary LogViewDataSet that is
       ' merged in afterwards. Both paths go through the parameterless typed Fill, so
       ' GetFillParameters must have been called and its values set, or ArgumentException is
       ' thrown.
       LogViewSet = TryCast(dataSet, LogViewDataSet)
       If Not LogViewSet Is Nothing Then
          Return Fill(LogViewSet)
       Else
          LogViewSet = New LogViewDataSet()
          Fill(LogViewSet)

          ' DataSet.Merge by default adds the Log table to the caller's DataSet when it is absent.
          dataSet.Merge(LogViewSet)
          Return 0
       End If
    End Function

    ''' <summary>
    ''' Fills DataSet with records from database. DataSet will be of type LogViewDataSet. Data can
    ''' be optionally paged
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ILogViewDataAdapter.FillPage
       ' Same routing as Fill(DataSet), with startRow and maxRows passed through.
       LogViewSet = TryCast(dataSet, LogViewDataSet)
       If Not LogViewSet Is Nothing Then
          Return FillPage(LogViewSet, startRow, maxRows)
       Else
          LogViewSet = New LogViewDataSet()
          FillPage(LogViewSet, startRow, maxRows)

          dataSet.Merge(LogViewSet)
          Return 0
       End If
    End Function

    ''' <summary>
    ''' Fills DataAdapter with records from database
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As LogViewDataSet) As Integer Implements ILogViewDataAdapter.Fill
       ' Each Value is turned into text with ToString and parsed back, so a Nothing Value throws
       ' NullReferenceException, and the dates are parsed under the current culture's rules.
       If Not fillDataParameters Is Nothing Then
          Fill(dataSet, Date.Parse(fillDataParameters(0).Value.ToString()), Date.Parse(fillDataParameters(1).Value.ToString()), Integer.Parse(fillDataParameters(2).Value.ToString()), fillDataParameters(3).Value.ToString())
       Else
          Throw new ArgumentException()
       End If
       Return 0
    End Function

    ''' <summary>
    ''' Fills DataAdapter with records from database. Records can be optionally paged
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As LogViewDataSet, ByVal startRow As Integer , ByVal maxRows As Integer) As Integer Implements ILogViewDataAdapter.FillPage
       ' Same parameter requirements as Fill(LogViewDataSet).
       If Not fillDataParameters Is Nothing Then
          FillPage(dataSet, Date.Parse(fillDataParameters(0).Value.ToString()), Date.Parse(fillDataParameters(1).Value.ToString()), Integer.Parse(fillDataParameters(2).Value.ToString()), fillDataParameters(3).Value.ToString() , startRow , maxRows)
       Else
          Throw new ArgumentException()
       End If
       Return 0
    End Function
   
    ''' <summary>
    ''' Takes its filter only from the fields that Fill or FillPage assign after Initialize; it ends
    ''' with Cleanup, as do the Finally blocks of those callers.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
       sDynWhereString = ""

       ' Same date-bound rule as in GetInternalRecordCount: dates not later than 1753-01-01 become
       ' the fixed literal.
       sDynWhereString = sDynWhereString & " WHERE (T1.[fldLogDateTime] >= " & IIf(AV8dteStar > DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & DateTimeUtil.TToC(AV8dteStar, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )") & " and T1.[fldLogDateTime] <= " & IIf(AV9dteEndD > DateTimeUtil.YMDToD(1753, 1, 1), "convert( DATETIME,'" & DateTimeUtil.TToC(AV9dteEndD, 10, 8, 0, 0) & "',120)", "convert( DATETIME, '17530101', 112 )") & ")"
       sWhereString = ""
       If AV10intTyp <> 0 Then
          sWhereString = sWhereString & " and (T1.[fldLogTypeID] = " & AV10intTyp.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
       End If
       If AV11strNot.Length <> 0 Then
          sWhereString = sWhereString & " and (T1.[fldLogDescription] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(AV11strNot, "'", "''")), 200, "%") & "' + '%')"
       End If
       sDynWhereString = sDynWhereString & sWhereString

       sDynOrderString = ""
       sDynRevOrderString = ""

       sDynOrderString = sDynOrderString & ""
       sDynRevOrderString = sDynRevOrderString & ""

       sWhereSep = ""

       ' The date clause always makes sDynWhereString non-empty, so sWhereSep becomes " AND " for
       ' the paged subquery.
       If (String.Compare(sDynWhereString.TrimEnd(Chr(32)), "".TrimEnd(Chr(32))) <> 0) Then
          sWhereSep = " AND "
       Else
          sWhereSep = " WHERE "
       End If

       ' A negative maxRows selects all rows; zero or more limits them.
       If maxRows >= 0 Then

          ' First page is a plain TOP n. Later pages nest subqueries: the innermost takes the
          ' first startRow matching IDs, the middle one takes TOP maxRows matching IDs not among
          ' them, and the outer query selects full rows for those IDs.
          If startRow = 0 Then
             scmdbuf = "SELECT TOP " & maxRows.ToString() & " " & " T1.[fldLogID], T1.[fldLogDateTime], T1.[fldLogTypeID], T2.[fldLogTypeDescription], T1.[fldLogDescription], T1.[EmployeeID], T3.[EmployeeFirstName], T3.[EmployeeLastName] FROM (([Log] T1 INNER JOIN [LogType] T2 ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 ON T3.[EmployeeID] = T1.[EmployeeID])" & sDynWhereString & sDynOrderString
          Else
             scmdbuf = "SELECT T1.[fldLogID], T1.[fldLogDateTime], T1.[fldLogTypeID], T2.[fldLogTypeDescription], T1.[fldLogDescription], T1.[EmployeeID], T3.[EmployeeFirstName], T3.[EmployeeLastName] FROM (([Log] T1 INNER JOIN [LogType] T2 ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 ON T3.[EmployeeID] = T1.[EmployeeID]) WHERE T1.[fldLogID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[fldLogID] " & " FROM (([Log] T1 INNER JOIN [LogType] T2 ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 ON T3.[EmployeeID] = T1.[EmployeeID])" & sDynWhereString & sWhereSep & "T1.[fldLogID] NOT IN ( SELECT TOP " & startRow.ToString() & " T1.[fldLogID] " & " FROM (([Log] T1 INNER JOIN [LogType] T2 ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 ON T3.[EmployeeID] = T1.[EmployeeID])" & sDynWhereString & sDynOrderString & ")" & sDynOrderString & ")" & sDynOrderString
          End If
       Else
          scmdbuf = "SELECT T1.[fldLogID], T1.[fldLogDateTime], T1.[fldLogTypeID], T2.[fldLogTypeDescription], T1.[fldLogDescription], T1.[EmployeeID], T3.[EmployeeFirstName], T3.[EmployeeLastName] FROM (([Log] T1 INNER JOIN [LogType] T2 ON T2.[fldLogTypeID] = T1.[fldLogTypeID]) INNER JOIN [Employee] T3 ON T3.[EmployeeID] = T1.[EmployeeID])" & sDynWhereString & sDynOrderString
       End If

       ' With a transaction the query runs on its connection; otherwise the store supplies a
       ' read-only connection.
       If Not daCurrentTransaction Is Nothing Then
          connLogSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection,daCurrentTransaction)
       Else
          connLogSelect2 = dsDefault.GetReadOnlyConnection()
       End If
       cmLogSelect2 = connLogSelect2.GetCommand(scmdbuf, False)
       cmLogSelect2.ErrorMask = ErrorMask.DbmsError
       LogSelect2 = cmLogSelect2.FetchData()
      
       Dim rowCount As Integer = 0
       ' maxRows -1 never equals rowCount, so the loop reads to the end; otherwise it stops after
       ' maxRows rows even if the reader has more.
       While cmLogSelect2.HasMoreRows AndAlso Not (rowCount = maxRows)

          ' Values are read before Read() is called, so the reader is used as already positioned
          ' on a row after FetchData. Each Get call reports a null column through the flag passed
          ' with it.
          m_fldLogID = dsDefault.Db.GetInt64(LogSelect2, 0, m__fldLogIDIsNull)
          m_fldLogDateTime = dsDefault.Db.GetDateTime(LogSelect2, 1, m__fldLogDateTimeIsNull)
          m_fldLogTypeID = dsDefault.Db.GetInt32(LogSelect2, 2, m__fldLogTypeIDIsNull)
          m_fldLogTypeDescription = dsDefault.Db.GetString(LogSelect2, 3, m__fldLogTypeDescriptionIsNull)
          m_fldLogDescription = dsDefault.Db.GetString(LogSelect2, 4, m__fldLogDescriptionIsNull)
          m_EmployeeID = dsDefault.Db.GetInt32(LogSelect2, 5, m__EmployeeIDIsNull)
          m_EmployeeFirstName = dsDefault.Db.GetString(LogSelect2, 6, m__EmployeeFirstNameIsNull)
          m_EmployeeLastName = dsDefault.Db.GetString(LogSelect2, 7, m__EmployeeLastNameIsNull)
          m_fldLogTypeDescription = dsDefault.Db.GetString(LogSelect2, 3, m__fldLogTypeDescriptionIsNull)
          m_EmployeeFirstName = dsDefault.Db.GetString(LogSelect2, 6, m__EmployeeFirstNameIsNull)
          m_EmployeeLastName = dsDefault.Db.GetString(LogSelect2, 7, m__EmployeeLastNameIsNull)

          ' rowLog is shared with AddRowLog, which adds it to the table.
          rowLog = LogViewSet.Log.NewLogRow()

          ' A column flagged as null is stored as DBNull; otherwise the value just read is stored.
          rowLog.Item("fldLogID") = IIf(m__fldLogIDIsNull , DbNull.Value , m_fldLogID)
          rowLog.Item("fldLogDateTime") = IIf(m__fldLogDateTimeIsNull , DbNull.Value , m_fldLogDateTime)
          rowLog.Item("fldLogTypeID") = IIf(m__fldLogTypeIDIsNull , DbNull.Value , m_fldLogTypeID)
          rowLog.Item("fldLogTypeDescription") = IIf(m__fldLogTypeDescriptionIsNull , DbNull.Value , m_fldLogTypeDescription)
          rowLog.Item("fldLogDescription") = IIf(m__fldLogDescriptionIsNull , DbNull.Value , m_fldLogDescription)
          rowLog.Item("EmployeeID") = IIf(m__EmployeeIDIsNull , DbNull.Value , m_EmployeeID)
          rowLog.Item("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull , DbNull.Value , m_EmployeeFirstName)
          rowLog.Item("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull , DbNull.Value , m_EmployeeLastName)

          AddRowLog()
          rowCount = rowCount + 1

          ' Advancing only at the end of each pass keeps the processed row from being read twice
          ' and refreshes HasMoreRows for the loop test.
          cmLogSelect2.HasMoreRows = LogSelect2.Read()

       End While
       LogSelect2.Close()
       dsDefault.CloseConnection(connLogSelect2)

       Cleanup()
    End Sub

    ''' <summary>
    ''' Disposes the current store before creating its replacement, so each fill finishes on a fresh
    ''' DataStore whether or not the query succeeded.
    ''' </summary>
    Protected Sub Cleanup()
      dsDefault.Dispose()
      dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' AcceptChanges marks the new row Unchanged, so filled rows do not show up as pending inserts
    ''' in GetChanges.
    ''' </summary>
    Private Sub AddRowLog()
       LogViewSet.Log.AddLogRow(rowLog)
       rowLog.AcceptChanges()
    End Sub

    '------------------------------ MEMBERS DECLARATION ------------------------

    Private LogViewSet As LogViewDataSet
    ''' <summary>
    ''' Backing field for Transaction.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Nothing until GetFillParameters first runs.
    ''' </summary>
    Private fillDataParameters As SqlClient.SqlParameter()

    ''' <summary>
    ''' Filter values read by executePrivate; Initialize resets them to MinValue, 0 and empty.
    ''' </summary>
    Dim AV8dteStar As Date
    Dim AV9dteEndD As Date
    Dim AV10intTyp As Integer
    Dim AV11strNot As String
    ''' <summary>
    ''' The row under construction in executePrivate's loop.
    ''' </summary>
    Dim rowLog As LogViewDataSet.LogRow

    ''' <summary>
    ''' Holds the last GetInternalRecordCount result.
    ''' </summary>
    Dim m_RecordCount As Integer
    Dim m_fldLogTypeID As Integer
    Dim m_EmployeeID As Integer
    ''' <summary>
    ''' This and the per-row values and null flags below are overwritten for every row read.
    ''' </summary>
    Dim m_fldLogID As Long
    ''' <summary>
    ''' The SQL text last built, shared by GetInternalRecordCount and executePrivate.
    ''' </summary>
    Dim scmdbuf As String
    Dim sWhereString As String
    Dim sDynWhereString As String
    Dim GXt_char2 As String
    Dim GXt_char1 As String
    Dim sDynOrderString As String
    Dim sDynRevOrderString As String
    Dim sWhereSep As String
    Dim m_fldLogDateTime As Date
    Dim m__fldLogIDIsNull As Boolean
    Dim m__fldLogDateTimeIsNull As Boolean
    Dim m__fldLogTypeIDIsNull As Boolean
    Dim m__fldLogTypeDescriptionIsNull As Boolean
    Dim m__fldLogDescriptionIsNull As Boolean
    Dim m__EmployeeIDIsNull As Boolean
    Dim m__EmployeeFirstNameIsNull As Boolean
    Dim m__EmployeeLastNameIsNull As Boolean
    Dim m_fldLogTypeDescription As String
    Dim m_fldLogDescription As String
    Dim m_EmployeeFirstName As String
    Dim m_EmployeeLastName As String
    ''' <summary>
    ''' Replaced by Cleanup after every fill.
    ''' </summary>
    Dim dsDefault As Deklarit.Data.DataStore
    Dim resourceManager As System.Resources.ResourceManager
    ''' <summary>
    ''' Connection, command and reader for the count query; the Select2 fields below serve the row
    ''' query.
    ''' </summary>
    Dim connLogSelect1 As Deklarit.Data.ReadOnlyConnection
    Dim cmLogSelect1 As Deklarit.Data.ReadOnlyCommand
    Dim LogSelect1 As IDataReader
    Dim connLogSelect2 As Deklarit.Data.ReadOnlyConnection
    Dim cmLogSelect2 As Deklarit.Data.ReadOnlyCommand
    Dim LogSelect2 As IDataReader

    '------------------------------ PRIVATE METHODS AND FUNCTIONS --------------

    ''' <summary>
    ''' Initializes the generated DataAmapter
    ''' </summary>
    Private Sub Initialize()
      resourceManager = Deklarit.Utils.ResourceManager.Instance

      AV8dteStar = DateTime.MinValue
      AV9dteEndD = DateTime.MinValue
      AV10intTyp = 0
      AV11strNot = ""
      scmdbuf = ""
      sWhereString = ""
      m_RecordCount = 0
      sDynWhereString = ""
      GXt_char2 = ""
      GXt_char1 = ""
      sDynOrderString = ""
      sDynRevOrderString = ""
      sWhereSep = ""
      m__fldLogIDIsNull = False
      m_fldLogID = 0
      m__fldLogDateTimeIsNull = False
      m_fldLogDateTime = DateTime.MinValue
      m__fldLogTypeIDIsNull = False
      m_fldLogTypeID = 0
      m__fldLogTypeDescriptionIsNull = False
      m_fldLogTypeDescription = ""
      m__fldLogDescriptionIsNull = False
      m_fldLogDescription = ""
      m__EmployeeIDIsNull = False
      m_EmployeeID = 0
      m__EmployeeFirstNameIsNull = False
      m_EmployeeFirstName = ""
      m__EmployeeLastNameIsNull = False
      m_EmployeeLastName = ""

      ' When no transaction was set, or the one set has finished, the one stored in the thread's
      ' "_Deklarit_Transaction" slot is used. An open one stays for later fills.
      If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
         Transaction = System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"))
      End If
    End Sub

End Class
