' Reads contacts joined to their company from SQL Server and loads them into the CompanyContact
' table of a typed DailyCallDataSet, or hands them out as an open data reader. Both paths keep
' only contacts that are not inactive and not completed, and a weekday code from 2 to 6 adds a
' Monday to Friday flag filter. In DailyCallDataAdapter every Fill and FillPage overload ends in
' the typed form that takes a weekday code; that form calls Initialize, stores the code, runs
' executePrivate and then Cleanup, which replaces the data store. The overloads without a weekday
' code read it from the parameter array returned by GetFillParameters, so that array must be
' fetched and its value set first. DailyCallDataReader builds the same filtered query without
' paging and returns a reader that closes its connection when it is closed.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlTypes
Imports System.Text
Imports System.Resources
Imports Deklarit.Data
Imports System.Globalization
Imports System.Threading

''' <summary>
''' Read-only adapter: it only fills data, Update always throws, and the schema and mapping members
''' return fixed answers.
''' </summary>
Public Class DailyCallDataAdapter
    Inherits System.MarshalByRefObject
    Implements IDataAdapter, IDailyCallDataAdapter

    ''' <summary>
    ''' Typed dataset that receives rows for the current fill; each Fill or FillPage overload
    ''' assigns it before running.
    ''' </summary>
    Dim DailyCallSet As DailyCallDataSet

    ''' <summary>
    ''' When set, executePrivate runs its select on this transaction's connection instead of opening
    ''' its own read-only connection.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Created on demand by GetFillParameters; holds one Int parameter whose Value supplies the
    ''' weekday code to the overloads that take none.
    ''' </summary>
    Private fillDataParameters() As SqlClient.SqlParameter

    Private rowCompanyContact As DailyCallDataSet.CompanyContactRow

    ''' <summary>
    ''' Weekday code for the current fill: 2 to 6 select the Monday to Friday flag columns, and any
    ''' other value adds no weekday filter.
    ''' </summary>
    Private AV8DailyCa As Integer

    ''' <summary>
    ''' Result of the last count query; it is reset by Initialize but not read by the fill path.
    ''' </summary>
    Private m_RecordCount As Integer

    Private m_CompanyContactID As Integer
    Private m_CompanyID As Integer

    ''' <summary>
    ''' SQL text of the statement being run; shared by the count and fill methods, so each rebuilds
    ''' it from scratch.
    ''' </summary>
    Private scmdbuf As String

    Private sWhereString As String
    Private sDynWhereString As String

    Private sDynOrderString As String
    Private sDynRevOrderString As String

    Private sWhereSep As String

    'local variables to keep null status for each column
    Private m__CompanyNameIsNull As Boolean
    ''' <summary>
    ''' Each flag is passed with its column to the Db getter in executePrivate and then decides
    ''' whether that column of the new row gets DBNull or the value read.
    ''' </summary>
    Private m__CompanyContactIDIsNull As Boolean
    Private m__CompanyContactFirstNameIsNull As Boolean
    Private m__CompanyContactLastNameIsNull As Boolean
    Private m__CompanyContactNoIsNull As Boolean
    Private m__CompanyContactMondayIsNull As Boolean
    Private m_CompanyContactMonday As Boolean
    Private m__CompanyContactTuesdayIsNull As Boolean
    Private m_CompanyContactTuesday As Boolean
    Private m__CompanyContactWednesdayIsNull As Boolean
    Private m_CompanyContactWednesday As Boolean
    Private m__CompanyContactThursdayIsNull As Boolean
    Private m_CompanyContactThursday As Boolean
    Private m__CompanyContactFridayIsNull As Boolean
    Private m_CompanyContactFriday As Boolean
    Private m__CompanyContactCallTimeIsNull As Boolean
    Private m__CompanyContactInactiveIsNull As Boolean
    Private m_CompanyContactInactive As Boolean
    Private m__CompanyContactCompletedIsNull As Boolean
    Private m_CompanyContactCompleted As Boolean
    Private m__CompanyIDIsNull As Boolean
    Private m_CompanyName As String
    Private m_CompanyContactFirstName As String
    Private m_CompanyContactLastName As String
    Private m_CompanyContactNo As String
    Private m_CompanyContactCallTime As String

    ''' <summary>
    ''' Replaced by Cleanup after every fill, so each fill starts with a fresh store built from the
    ''' configured connection string.
    ''' </summary>
    Private dsDefault As DataStore
    Private resourceManager As ResourceManager

    ''' <summary>
    ''' Connection, command and reader used only by the count query.
    ''' </summary>
    Private connCompanyContactSelect1 As ReadOnlyConnection
    Private cmCompanyContactSelect1 As ReadOnlyCommand
    Private CompanyContactSelect1 As IDataReader
    ''' <summary>
    ''' Connection, command and reader used only by executePrivate.
    ''' </summary>
    Private connCompanyContactSelect2 As ReadOnlyConnection
    Private cmCompanyContactSelect2 As ReadOnlyCommand
    Private CompanyContactSelect2 As IDataReader

    ''' <summary>
    ''' The data store exists from construction, so GetRecordCount can run before any fill.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Me.dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub

    Public Property Transaction() As System.Data.IDbTransaction
        Get
            Return daCurrentTransaction
        End Get

        Set(ByVal Value As System.Data.IDbTransaction)
            Me.daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' Always reports Passthrough, and assigned values are discarded.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            MissingMappingAction = System.Data.MissingMappingAction.Passthrough
        End Get

        Set(ByVal Value As System.Data.MissingMappingAction)
            ' IDataAdapter's only have Passthrough

        End Set
    End Property

    ''' <summary>
    ''' Always reports Ignore, and assigned values are discarded.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            MissingSchemaAction = System.Data.MissingSchemaAction.Ignore
        End Get

        Set(ByVal Value As System.Data.MissingSchemaAction)
            ' IDataAdapter's only have Ignore
        End Set
    End Property

    ''' <summary>
    ''' A new empty collection is returned on each read, so mappings added to it are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            TableMappings = New System.Data.Common.DataTableMappingCollection
        End Get
    End Property

    ''' <summary>
    ''' Creates no schema and ignores schemaType; it only copies the tables the dataset already has
    ''' into an array.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As DataTable() Implements IDataAdapter.FillSchema

        Dim arrTables(dataSet.Tables.Count - 1) As DataTable

        dataSet.Tables.CopyTo(arrTables, 0)

        FillSchema = arrTables

    End Function

    ''' <summary>
    ''' Changes cannot be written back through this adapter.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        Throw New System.InvalidOperationException
    End Function

    ''' <summary>
    ''' The same array is returned on every later call, so a caller can set its Value once and then
    ''' use the Fill overloads that take no weekday code.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim pDailyCall As New SqlClient.SqlParameter("DailyCall", SqlDbType.Int)
            fillDataParameters = New SqlClient.SqlParameter() {pDailyCall}
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Fills every matching row: a maxRows of -1 gives a query without TOP and a read loop whose
    ''' row counter never reaches the limit.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DailyCallDataSet, _
              ByVal dailyCall As Integer) As Integer Implements IDailyCallDataAdapter.Fill

        Me.DailyCallSet = dataSet
        Initialize()

        ' Set after Initialize, because Initialize resets it to 0.
        AV8DailyCa = dailyCall

        Try

            ' Any exception passes to the caller after the Finally has disposed the data store.
            executePrivate(0, -1)

        Finally

            ' cleanup connection and command objects
            Cleanup()

        End Try

        ' Returns 0 whatever the number of rows loaded; use GetRecordCount for a count.
        Return 0

    End Function

    ''' <summary>
    ''' Paged fill: startRow rows of the filtered result are skipped and at most maxRows are loaded.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As DailyCallDataSet, _
              ByVal dailyCall As Integer, _
              ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDailyCallDataAdapter.FillPage

        Me.DailyCallSet = dataSet
        Initialize()

        AV8DailyCa = dailyCall

        Try

            ' For example, startRow 20 with maxRows 10 loads the contacts that are within the
            ' first 30 matches but not within the first 20.
            executePrivate(startRow, maxRows)

        Finally

            ' cleanup connection and command objects
            Cleanup()

        End Try

        Return 0

    End Function

    ''' <summary>
    ''' Counts with the same active, not-completed and weekday filter as the fill, so the result can
    ''' size pages for FillPage.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal dailyCall As Integer) As Integer Implements IDailyCallDataAdapter.GetRecordCount
        Return GetInternalRecordCount(dailyCall)
    End Function

    ''' <summary>
    ''' Does not call Initialize and does not use Transaction; it always opens its own read-only
    ''' connection.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dailyCall As Integer) As Integer
        scmdbuf = "SELECT COUNT(*) " _
                    & "FROM ([CompanyContact] T1 " _
          & "INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])"
        ' Only rows with both flags at 0 are counted; dailyCall 4, for example, then adds the
        ' Wednesday = 1 condition.
        scmdbuf = scmdbuf & " WHERE (T1.[CompanyContactInactive] = 0)"
        scmdbuf = scmdbuf & " and (T1.[CompanyContactCompleted] = 0)"

        sWhereString = ""
        ' The conditions are exclusive because dailyCall matches at most one value; codes outside
        ' 2 to 6 count every active, not-completed contact.
        If dailyCall = 2 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactMonday] = 1)"
        End If
        If dailyCall = 3 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactTuesday] = 1)"
        End If
        If dailyCall = 4 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactWednesday] = 1)"
        End If
        If dailyCall = 5 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactThursday] = 1)"
        End If
        If dailyCall = 6 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactFriday] = 1)"
        End If
        scmdbuf = scmdbuf & sWhereString
        scmdbuf = If(scmdbuf, "")

        ' The Finally below closes the reader and the connection even when the query or GetInt32
        ' throws.
        connCompanyContactSelect1 = Me.dsDefault.GetReadOnlyConnection()
        CompanyContactSelect1 = Nothing
        Try

            cmCompanyContactSelect1 = connCompanyContactSelect1.GetCommand(scmdbuf, False)

            ' Lets a query that finds nothing return normally instead of raising a not-found
            ' error.
            cmCompanyContactSelect1.ErrorMask = ErrorMask.Ignore_Not_Found
            CompanyContactSelect1 = cmCompanyContactSelect1.FetchData

            ' A null in the first column is counted as 0.
            If CompanyContactSelect1.IsDBNull(0) Then
                m_RecordCount = 0
            Else
                m_RecordCount = CompanyContactSelect1.GetInt32(0)

            End If

        Finally
            If CompanyContactSelect1 IsNot Nothing Then CompanyContactSelect1.Close()

            Me.dsDefault.CloseConnection(connCompanyContactSelect1)
        End Try

        Return m_RecordCount

    End Function

    ''' <summary>
    ''' IDataAdapter entry point: it needs the weekday code in the GetFillParameters array, and the
    ''' overload it calls throws ArgumentException when that array was never created.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IDailyCallDataAdapter.Fill

        ' A DailyCallDataSet is filled directly; any other DataSet gets the rows through a
        ' temporary typed set.
        Me.DailyCallSet = TryCast(dataSet, DailyCallDataSet)
        If Not Me.DailyCallSet Is Nothing Then
            Return Fill(Me.DailyCallSet)
        End If

        ' if the passed in dataset is not a DailyCallDataSet then fill into a temp that we
        ' will use to merge the data from into the passed in dataset when done.
        Me.DailyCallSet = New DailyCallDataSet()

        ' The temporary set is the one named in DailyCallSet, so the typed overloads fill it
        ' before it is merged.
        Fill(Me.DailyCallSet)

        ' Merge copies the CompanyContact table and its rows into the caller's dataset, adding the
        ' table if it is not there yet.
        dataSet.Merge(Me.DailyCallSet)
        Return 0 'don't have any good RecordsAffected return, probably means error or no parameters passed

    End Function

    ''' <summary>
    ''' Paged version of the untyped Fill: it uses a temporary typed set and a merge in the same
    ''' way.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDailyCallDataAdapter.FillPage

        Me.DailyCallSet = TryCast(dataSet, DailyCallDataSet)
        If Not Me.DailyCallSet Is Nothing Then
            Return FillPage(Me.DailyCallSet, startRow, maxRows)
        End If

        ' if the passed in dataset is not a DailyCallDataSet then fill into a temp that we
        ' will use to merge the data from into the passed in dataset when done.
        Me.DailyCallSet = New DailyCallDataSet()

        FillPage(Me.DailyCallSet, startRow, maxRows)

        dataSet.Merge(Me.DailyCallSet)
        Return 0 'don't have any good RecordsAffected return, probably means error or no parameters passed


    End Function

    ''' <summary>
    ''' Integer.Parse runs on the text of the parameter value, so a Value of Nothing throws
    ''' NullReferenceException and a value that is not whole-number text throws FormatException.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DailyCallDataSet) As Integer Implements IDailyCallDataAdapter.Fill

        If Not Me.fillDataParameters Is Nothing Then
            Fill(dataSet, Integer.Parse(Me.fillDataParameters(0).Value.ToString()))
        Else
            ' Raised when GetFillParameters has never been called, because no weekday code is
            ' available.
            Throw New ArgumentException()
        End If

        Return 0 'don't have any good RecordsAffected return, probably means error or no parameters passed

    End Function

    ''' <summary>
    ''' Reads the weekday code the same way as the Fill overload above and then fills one page.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As DailyCallDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDailyCallDataAdapter.FillPage

        If Not Me.fillDataParameters Is Nothing Then
            FillPage(dataSet, Integer.Parse(Me.fillDataParameters(0).Value.ToString()), startRow, maxRows)
        Else
            Throw New ArgumentException()
        End If

        Return 0 'don't have any good RecordsAffected return, probably means error or no parameters passed

    End Function


    ''' <summary>
    ''' Builds the select from AV8DailyCa and the paging arguments, reads each row into the fields,
    ''' copies it into DailyCallSet, and then disposes the data store.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)


        ' Same filter text as the count query, so the paged fill and GetRecordCount agree on which
        ' rows exist.
        sDynWhereString = ""
        sDynWhereString = sDynWhereString & " WHERE (T1.[CompanyContactInactive] = 0)"
        sDynWhereString = sDynWhereString & " and (T1.[CompanyContactCompleted] = 0)"

        sWhereString = ""
        If AV8DailyCa = 2 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactMonday] = 1)"
        End If
        If AV8DailyCa = 3 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactTuesday] = 1)"
        End If
        If AV8DailyCa = 4 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactWednesday] = 1)"
        End If
        If AV8DailyCa = 5 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactThursday] = 1)"
        End If
        If AV8DailyCa = 6 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactFriday] = 1)"
        End If
        sDynWhereString = sDynWhereString & sWhereString

        sDynOrderString = ""
        sDynRevOrderString = ""

        sDynOrderString = If(sDynOrderString, "")
        sDynRevOrderString = If(sDynRevOrderString, "")


        ' sDynWhereString always starts with WHERE at this point, so the separator used inside the
        ' paging subquery is " AND ".
        sWhereSep = ""
        If String.Compare(sDynWhereString.TrimEnd(CType(" ", Char)), "".TrimEnd(CType(" ", Char)), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
            sWhereSep = " AND "
        Else
            sWhereSep = " WHERE "
        End If
        ' A negative maxRows loads everything; zero or more applies a TOP limit.
        If Not (maxRows < 0) Then
            ' The first page only needs TOP maxRows, so no subquery is built.
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstName], T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyContactMonday], T1.[CompanyContactTuesday], T1.[CompanyContactWednesday], T1.[CompanyContactThursday], T1.[CompanyContactFriday], T1.[CompanyContactCallTime], T1.[CompanyContactInactive], T1.[CompanyContactCompleted], T1.[CompanyID] FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" + sDynWhereString + sDynOrderString
            Else
                ' Later pages keep the IDs in the first maxRows matches that are not among the
                ' first startRow matches; both subqueries repeat the full filter so that they see
                ' the same rows.
                scmdbuf = "SELECT T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstName], T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyContactMonday], T1.[CompanyContactTuesday], T1.[CompanyContactWednesday], T1.[CompanyContactThursday], T1.[CompanyContactFriday], T1.[CompanyContactCallTime], T1.[CompanyContactInactive], T1.[CompanyContactCompleted], T1.[CompanyID] FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE T1.[CompanyContactID] IN ( SELECT TOP " + maxRows.ToString() + " T1.[CompanyContactID]  FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" + sDynWhereString + sWhereSep + "T1.[CompanyContactID] NOT IN ( SELECT TOP " + startRow.ToString() + " T1.[CompanyContactID]  FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" + sDynWhereString + sDynOrderString + ")" + sDynOrderString + ")" + sDynOrderString
            End If
        Else
            scmdbuf = "SELECT T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstName], T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyContactMonday], T1.[CompanyContactTuesday], T1.[CompanyContactWednesday], T1.[CompanyContactThursday], T1.[CompanyContactFriday], T1.[CompanyContactCallTime], T1.[CompanyContactInactive], T1.[CompanyContactCompleted], T1.[CompanyID] FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" + sDynWhereString + sDynOrderString
        End If

        ' Passing the transaction's connection lets the read run on the caller's open transaction.
        If Not Me.daCurrentTransaction Is Nothing Then
            connCompanyContactSelect2 = Me.dsDefault.GetReadOnlyExternalConnection(Me.daCurrentTransaction.Connection, Me.daCurrentTransaction)
        Else
            connCompanyContactSelect2 = Me.dsDefault.GetReadOnlyConnection()
        End If

        cmCompanyContactSelect2 = connCompanyContactSelect2.GetCommand(scmdbuf, False)

        cmCompanyContactSelect2.ErrorMask = ErrorMask.Ignore_Not_Found
        ' The loop reads columns before its first Read call, so the reader returned here is
        ' expected to be on the first row already.
        CompanyContactSelect2 = cmCompanyContactSelect2.FetchData

        ' Counts rows added so the loop can stop at maxRows, which covers the TOP limit and an
        ' unlimited fill alike.
        Dim rowNumber As Integer
        rowNumber = 0
        While cmCompanyContactSelect2.HasMoreRows
            ' With maxRows 0 nothing is added; with -1 the counter never matches, because it
            ' starts at 0 and only rises.
            If rowNumber = maxRows Then Exit While


            ' Column indexes match the order of the SELECT list above, so both must change
            ' together.
            Me.m_CompanyName = dsDefault.Db.GetString(CompanyContactSelect2, 0, Me.m__CompanyNameIsNull)
            Me.m_CompanyContactID = dsDefault.Db.GetInt32(CompanyContactSelect2, 1, Me.m__CompanyContactIDIsNull)
            Me.m_CompanyContactFirstName = dsDefault.Db.GetString(CompanyContactSelect2, 2, Me.m__CompanyContactFirstNameIsNull)
            Me.m_CompanyContactLastName = dsDefault.Db.GetString(CompanyContactSelect2, 3, Me.m__CompanyContactLastNameIsNull)
            Me.m_CompanyContactNo = dsDefault.Db.GetString(CompanyContactSelect2, 4, Me.m__CompanyContactNoIsNull)
            Me.m_CompanyContactMonday = dsDefault.Db.GetBoolean(CompanyContactSelect2, 5, Me.m__CompanyContactMondayIsNull)
            Me.m_CompanyContactTuesday = dsDefault.Db.GetBoolean(CompanyContactSelect2, 6, Me.m__CompanyContactTuesdayIsNull)
            Me.m_CompanyContactWednesday = dsDefault.Db.GetBoolean(CompanyContactSelect2, 7, Me.m__CompanyContactWednesdayIsNull)
            Me.m_CompanyContactThursday = dsDefault.Db.GetBoolean(CompanyContactSelect2, 8, Me.m__CompanyContactThursdayIsNull)
            Me.m_CompanyContactFriday = dsDefault.Db.GetBoolean(CompanyContactSelect2, 9, Me.m__CompanyContactFridayIsNull)
            Me.m_CompanyContactCallTime = dsDefault.Db.GetString(CompanyContactSelect2, 10, Me.m__CompanyContactCallTimeIsNull)
            Me.m_CompanyContactInactive = dsDefault.Db.GetBoolean(CompanyContactSelect2, 11, Me.m__CompanyContactInactiveIsNull)
            Me.m_CompanyContactCompleted = dsDefault.Db.GetBoolean(CompanyContactSelect2, 12, Me.m__CompanyContactCompletedIsNull)
            Me.m_CompanyID = dsDefault.Db.GetInt32(CompanyContactSelect2, 13, Me.m__CompanyIDIsNull)
            ' The flag from each getter call decides whether the row column gets DBNull or the
            ' value read.
            rowCompanyContact = DailyCallSet.CompanyContact.NewCompanyContactRow()
            rowCompanyContact("CompanyName") = IIf(Me.m__CompanyNameIsNull, Convert.DBNull, Me.m_CompanyName)
            rowCompanyContact("CompanyContactID") = IIf(Me.m__CompanyContactIDIsNull, Convert.DBNull, Me.m_CompanyContactID)
            rowCompanyContact("CompanyContactFirstName") = IIf(Me.m__CompanyContactFirstNameIsNull, Convert.DBNull, Me.m_CompanyContactFirstName)
            rowCompanyContact("CompanyContactLastName") = IIf(Me.m__CompanyContactLastNameIsNull, Convert.DBNull, Me.m_CompanyContactLastName)
            rowCompanyContact("CompanyContactNo") = IIf(Me.m__CompanyContactNoIsNull, Convert.DBNull, Me.m_CompanyContactNo)
            rowCompanyContact("CompanyContactMonday") = IIf(Me.m__CompanyContactMondayIsNull, Convert.DBNull, Me.m_CompanyContactMonday)
            rowCompanyContact("CompanyContactTuesday") = IIf(Me.m__CompanyContactTuesdayIsNull, Convert.DBNull, Me.m_CompanyContactTuesday)
            rowCompanyContact("CompanyContactWednesday") = IIf(Me.m__CompanyContactWednesdayIsNull, Convert.DBNull, Me.m_CompanyContactWednesday)
            rowCompanyContact("CompanyContactThursday") = IIf(Me.m__CompanyContactThursdayIsNull, Convert.DBNull, Me.m_CompanyContactThursday)
            rowCompanyContact("CompanyContactFriday") = IIf(Me.m__CompanyContactFridayIsNull, Convert.DBNull, Me.m_CompanyContactFriday)
            rowCompanyContact("CompanyContactCallTime") = IIf(Me.m__CompanyContactCallTimeIsNull, Convert.DBNull, Me.m_CompanyContactCallTime)
            rowCompanyContact("CompanyContactInactive") = IIf(Me.m__CompanyContactInactiveIsNull, Convert.DBNull, Me.m_CompanyContactInactive)
            rowCompanyContact("CompanyContactCompleted") = IIf(Me.m__CompanyContactCompletedIsNull, Convert.DBNull, Me.m_CompanyContactCompleted)
            ' Appends the row and marks it unchanged.
            AddRowCompanycontact()
            rowNumber = rowNumber + 1

            ' Advances the reader; a False result ends the loop.
            cmCompanyContactSelect2.HasMoreRows = CompanyContactSelect2.Read()

        End While
        ' If the loop throws, these closing steps are skipped, and the Finally in the calling Fill
        ' then disposes the data store.
        CompanyContactSelect2.Close()

        dsDefault.CloseConnection(connCompanyContactSelect2)


        ' The Fill and FillPage overloads call Cleanup again in their Finally, which disposes this
        ' new store and creates one more.
        Cleanup()

    End Sub

    ''' <summary>
    ''' Creates a new store after disposing the old one, so the adapter can be used for another fill
    ''' or count.
    ''' </summary>
    Protected Sub Cleanup()
        ' close and dispose of the connections
        dsDefault.Dispose()
        Me.dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub


    ''' <summary>
    ''' AcceptChanges leaves loaded rows in the Unchanged state, so they do not show up as additions
    ''' in the caller's change tracking.
    ''' </summary>
    Private Sub AddRowCompanycontact()

        DailyCallSet.CompanyContact.AddCompanyContactRow(rowCompanyContact)
        rowCompanyContact.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Resets the query text, the weekday code and all column buffers, then resolves the
    ''' transaction.
    ''' </summary>
    Private Sub Initialize()

        resourceManager = Deklarit.Utils.ResourceManager.Instance

        ' initialize command parameters
        Me.AV8DailyCa = 0

        ' initialize sql statement variables
        Me.scmdbuf = ""
        Me.sWhereString = ""
        Me.m_RecordCount = 0

        ' initialize dynamic order by and where strings
        Me.sDynWhereString = ""
        Me.sDynOrderString = ""
        Me.sDynRevOrderString = ""
        Me.sWhereSep = ""

        ' initialize output columns
        m__CompanyNameIsNull = False
        m_CompanyName = ""

        m__CompanyContactIDIsNull = False
        m_CompanyContactID = 0

        m__CompanyContactFirstNameIsNull = False
        m_CompanyContactFirstName = ""

        m__CompanyContactLastNameIsNull = False
        m_CompanyContactLastName = ""

        m__CompanyContactNoIsNull = False
        m_CompanyContactNo = ""

        m__CompanyContactMondayIsNull = False
        m_CompanyContactMonday = Nothing

        m__CompanyContactTuesdayIsNull = False
        m_CompanyContactTuesday = Nothing

        m__CompanyContactWednesdayIsNull = False
        m_CompanyContactWednesday = Nothing

        m__CompanyContactThursdayIsNull = False
        m_CompanyContactThursday = Nothing

        m__CompanyContactFridayIsNull = False
        m_CompanyContactFriday = Nothing

        m__CompanyContactCallTimeIsNull = False
        m_CompanyContactCallTime = ""

        m__CompanyContactInactiveIsNull = False
        m_CompanyContactInactive = Nothing

        m__CompanyContactCompletedIsNull = False
        m_CompanyContactCompleted = Nothing

        m__CompanyIDIsNull = False
        m_CompanyID = 0

        ' An explicitly set transaction with a live connection is kept; otherwise the value in the
        ' thread's named data slot replaces it, and this may be Nothing.
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            ' if transaction is not set explicitly then see if there is a user
            ' defined transaction
            Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)

        End If

    End Sub

End Class

''' <summary>
''' Returns a forward-only reader over the same filtered contacts; the caller must call Close or
''' Dispose when finished.
''' </summary>
Public Class DailyCallDataReader
    Implements IDisposable


    Private scmdbuf As String
    Private sWhereString As String

    ''' <summary>
    ''' Guards Dispose so that a second call does nothing; init_reader clears it again for the next
    ''' Open.
    ''' </summary>
    Private m_Disposed As Boolean

    Private dsDefault As DataStore

    ''' <summary>
    ''' Opened with read-write access, unlike the adapter's read-only connections.
    ''' </summary>
    Private connDefault As ReadWriteConnection

    Private cmCompanyContactSelect3 As ReadWriteCommand
    Private CompanyContactSelect3 As IDataReader

    Public Sub New()
        MyBase.New()

        ' this constructor has been intentionally left blank
    End Sub

    ''' <summary>
    ''' Runs at the start of each Open, so a second Open closes the reader returned by the first
    ''' before building a new store.
    ''' </summary>
    Private Sub init_reader()
        ' dsDefault is Nothing before the first Open, so no dispose runs then.
        If Me.dsDefault IsNot Nothing Then Me.Dispose()

        ' initialize command parameters
        Initialize()

        Me.dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
        Me.m_Disposed = False

    End Sub


    ''' <summary>
    ''' Applies no paging and does not use a transaction; codes outside 2 to 6 return every active,
    ''' not-completed contact.
    ''' </summary>
    Public Function Open(ByVal dailyCall As Integer) As System.Data.IDataReader

        init_reader()
        ' This connection stays open after Open returns and is closed when the reader closes or
        ' Dispose runs.
        connDefault = dsDefault.GetReadWriteConnection()

        scmdbuf = "SELECT T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstName], T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyContactMonday], T1.[CompanyContactTuesday], T1.[CompanyContactWednesday], T1.[CompanyContactThursday], T1.[CompanyContactFriday], T1.[CompanyContactCallTime], T1.[CompanyContactInactive], T1.[CompanyContactCompleted], T1.[CompanyID] FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])"
        scmdbuf = scmdbuf & " WHERE (T1.[CompanyContactInactive] = 0)"
        scmdbuf = scmdbuf & " and (T1.[CompanyContactCompleted] = 0)"

        ' The weekday conditions match the adapter's, so the reader and the adapter return the
        ' same set of contacts.
        sWhereString = ""
        If dailyCall = 2 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactMonday] = 1)"
        End If
        If dailyCall = 3 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactTuesday] = 1)"
        End If
        If dailyCall = 4 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactWednesday] = 1)"
        End If
        If dailyCall = 5 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactThursday] = 1)"
        End If
        If dailyCall = 6 Then
            sWhereString = sWhereString & " and (T1.[CompanyContactFriday] = 1)"
        End If
        scmdbuf = scmdbuf & sWhereString

        scmdbuf = If(scmdbuf, "")

        cmCompanyContactSelect3 = connDefault.GetCommand(scmdbuf, False)
        cmCompanyContactSelect3.ErrorMask = ErrorMask.Ignore_Not_Found
        ' With CloseConnection, closing the returned reader also closes connDefault.
        CompanyContactSelect3 = cmCompanyContactSelect3.ExecuteReader(CommandBehavior.CloseConnection)

        Open = CompanyContactSelect3

    End Function


    ''' <summary>
    ''' Calling this before any Open only sets the flag, because the reader, the connection and the
    ''' store are all Nothing then.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If Not Me.m_Disposed Then
            ' The flag is set before closing, so a call made while closing fails does not try
            ' again.
            Me.m_Disposed = True
            Try
                ' explicitly close reader so that no connection is tied up with it. It will return
                ' to the connection pool.
                If CompanyContactSelect3 IsNot Nothing Then CompanyContactSelect3.Close()
            Finally
                Try
                    ' even though command will close the connection, it is safer to
                    ' explicitly close it in case something abnormal happened during the sql execution
                    ' so that we are safe.
                    If connDefault IsNot Nothing Then connDefault.Close()
                Finally
                    ' The nested Finally blocks make sure the store is disposed even when closing
                    ' the reader or the connection throws.
                    If dsDefault IsNot Nothing Then Cleanup()
                End Try
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Same as Dispose, so the object cannot be read from after Close until Open runs again.
    ''' </summary>
    Public Sub Close()
        Dispose()
    End Sub

    ''' <summary>
    ''' Unlike the adapter's Cleanup, this one does not create a new store; the next Open does that
    ''' through init_reader.
    ''' </summary>
    Protected Sub Cleanup()
        ' close and dispose of the connections
        dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Resets only the disposed flag and the query text, because Open rebuilds everything else.
    ''' </summary>
    Private Sub Initialize()


        Me.m_Disposed = False

        ' initialize sql statement variables
        Me.scmdbuf = ""
        Me.sWhereString = ""


    End Sub

End Class
