' Loads company contacts, joined to their company, into a typed dataset, filtered by partial
' company name, first name and last name and by an optional inactive flag. The adapter builds the
' SQL text itself. Fill and FillPage store the filter values in fields, executePrivate turns them
' into a WHERE clause, runs the query and copies each row into the dataset, and Cleanup then
' replaces the DataStore. GetRecordCount runs the same filter as a COUNT query so callers can size
' pages. The second class runs the same filtered query and returns a live data reader, which the
' caller must close or dispose.
Imports System.Data.Common
Imports System.Resources
Imports System.Text
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils
''' <summary>
''' Implements IDataAdapter for reading only: Update throws, FillSchema adds nothing, and the
''' mapping settings are fixed. All per-call state lives in instance fields, so one instance must
''' not run two fills at once.
''' </summary>
Public Class CompanyContactViewDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter
    Implements ICompanyContactViewDataAdapter

    ''' <summary>
    ''' Target dataset of the current fill; executePrivate adds rows to its CompanyContact table.
    ''' </summary>
    Private CompanyContactViewSet As CompanyContactViewDataSet

    Private daCurrentTransaction As IDbTransaction

    ''' <summary>
    ''' When set, Fill and FillPage run inside this transaction's connection. When unset,
    ''' Initialize takes it from the thread's "_Deklarit_Transaction" data slot, and that value
    ''' then stays for later calls until that transaction has completed.
    ''' </summary>
    Public Property Transaction() As IDbTransaction
        Get
            Return Me.daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            Me.daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' Created on the first GetFillParameters call. The Fill and FillPage overloads that take only
    ''' a dataset read their four filter values from here, and they throw ArgumentException while
    ''' this is still Nothing.
    ''' </summary>
    Private fillDataParameters() As System.Data.SqlClient.SqlParameter
    Private resourceManager As System.Resources.ResourceManager
    Private rowCompanyContact As CompanyContactViewDataSet.CompanyContactRow
    Private scmdbuf As String
    Private sWhereString As String
    Private m_RecordCount As Int32
    Private sDynWhereString As String
    Private sDynOrderString As String
    Private sDynRevOrderString As String
    Private sWhereSep As String
    Private m_CompanyID As Int32
    Private m_CompanyContactID As Int32
    ''' <summary>
    ''' When True, only rows with CompanyContactInactive = 1 are returned; False adds no condition
    ''' on that column.
    ''' </summary>
    Private AV11blnIna As Boolean
    Private connCompanyContactSelect1 As ReadOnlyConnection
    Private cmCompanyContactSelect1 As ReadOnlyCommand
    Private CompanyContactSelect1 As IDataReader
    Private connCompanyContactSelect2 As ReadOnlyConnection
    Private cmCompanyContactSelect2 As ReadOnlyCommand
    Private CompanyContactSelect2 As IDataReader
    ''' <summary>
    ''' Each IsNull flag is set by the DataStore's typed getter for the matching column and decides
    ''' whether the row gets DBNull or the value.
    ''' </summary>
    Private m__CompanyIDIsNull As Boolean
    Private m__CompanyNameIsNull As Boolean
    Private m__CompanyContactIDIsNull As Boolean
    Private m__CompanyContactFirstNameIsNull As Boolean
    Private m__CompanyContactLastNameIsNull As Boolean
    Private m__CompanyContactNoIsNull As Boolean
    Private m__CompanyFaxNoIsNull As Boolean
    Private m__CompanyEmailIsNull As Boolean
    Private m__CompanyContactInactiveIsNull As Boolean
    ''' <summary>
    ''' Filter values are copied from the Fill or FillPage arguments after Initialize has reset
    ''' them; executePrivate builds the WHERE clause from these fields, not from SQL parameters.
    ''' </summary>
    Private AV8strComp As String
    Private AV9strFirs As String
    Private AV10strLas As String
    ''' <summary>
    ''' Column values of the row being read, overwritten for each row of the loop.
    ''' </summary>
    Private m_CompanyName As String
    Private m_CompanyContactFirstName As String
    Private m_CompanyContactLastName As String
    Private m_CompanyContactNo As String
    Private m_CompanyFaxNo As String
    Private m_CompanyEmail As String
    Private m_CompanyContactInactive As Boolean
    ''' <summary>
    ''' The DataStore of this instance uses the shared configured connection string. Cleanup
    ''' disposes it and puts a new one in its place for the next call.
    ''' </summary>
    Private dsDefault As DataStore = New DataStore(New SqlServerHandler, Configuration.ConnectionString)

    ''' <summary>
    ''' Returns the dataset's existing tables as they are; no schema is read from the database, and
    ''' schemaType is ignored.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As System.Data.SchemaType) As DataTable() Implements System.Data.IDataAdapter.FillSchema
        Dim DataTables(dataSet.Tables().Count - 1) As DataTable
        dataSet.Tables().CopyTo(DataTables, 0)
        Return DataTables
    End Function

    ''' <summary>
    ''' The adapter only reads, so any Update call throws InvalidOperationException.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update
        Throw New InvalidOperationException()
    End Function

    ''' <summary>
    ''' Returns a new empty collection on each call, so mappings a caller adds are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Return New System.Data.Common.DataTableMappingCollection
        End Get
    End Property

    ''' <summary>
    ''' The setter discards the value, and Passthrough is always reported; MissingSchemaAction below
    ''' works the same way with Ignore.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property

    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property

    ''' <summary>
    ''' Creates the four parameters once and returns the same array afterwards. Callers set their
    ''' Value properties in this order: company name, first name, last name, inactive flag. They
    ''' then call the Fill or FillPage that takes only a dataset.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If (fillDataParameters Is Nothing) Then
            Dim strCompanyNameParam As SqlParameter = New System.Data.SqlClient.SqlParameter("strCompanyName", SqlDbType.VarChar)
            Dim strFirstNameParam As SqlParameter = New System.Data.SqlClient.SqlParameter("strFirstName", SqlDbType.VarChar)
            Dim strLastNameParam As SqlParameter = New System.Data.SqlClient.SqlParameter("strLastName", SqlDbType.VarChar)
            Dim blnInactiveParam As SqlParameter = New System.Data.SqlClient.SqlParameter("blnInactive", SqlDbType.Bit)
            fillDataParameters = New System.Data.SqlClient.SqlParameter() {strCompanyNameParam, strFirstNameParam, strLastNameParam, blnInactiveParam}
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Initialize runs before the filters are copied because it resets those fields to empty and
    ''' would otherwise wipe them. Passing -1 as maxRows makes executePrivate load every matching
    ''' row. The return value is 0 whatever the number of rows added.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CompanyContactViewDataSet, ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean) As Integer Implements ICompanyContactViewDataAdapter.Fill
        Me.CompanyContactViewSet = dataSet
        Me.Initialize()
        Me.AV8strComp = strCompanyName
        Me.AV9strFirs = strFirstName
        Me.AV10strLas = strLastName
        Me.AV11blnIna = blnInactive
        Try
            executePrivate(0, -1)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Same steps as Fill, but the first startRow matches are skipped and at most maxRows rows are
    ''' loaded; executePrivate builds the paging query.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As CompanyContactViewDataSet, ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean _
                , ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyContactViewDataAdapter.FillPage
        Me.CompanyContactViewSet = dataSet
        Me.Initialize()
        Me.AV8strComp = strCompanyName
        Me.AV9strFirs = strFirstName
        Me.AV10strLas = strLastName
        Me.AV11blnIna = blnInactive
        Try
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function GetRecordCount(ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean) As Integer Implements ICompanyContactViewDataAdapter.GetRecordCount
        Return GetInternalRecordCount(strCompanyName, strFirstName, strLastName, blnInactive)
    End Function

    ''' <summary>
    ''' Builds the same filter as executePrivate, but as SELECT COUNT(*) on a fresh read-only
    ''' connection. It ignores Transaction and calls neither Initialize nor Cleanup.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean) As Integer
        scmdbuf = "SELECT COUNT(*) FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])"
        ' Each name doubles its single quotes, has trailing spaces trimmed, is right-padded with %
        ' to 50 characters and is wrapped in %. For example, "Acme" becomes %Acme followed by 47
        ' more %, which matches any name containing Acme. An empty string becomes a pattern of
        ' only % and matches every non-null name.
        scmdbuf = (scmdbuf + " WHERE (T2.[CompanyName] like '%' + '" _
                    + (Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(strCompanyName, "'", "''")), 50, "%") + "' + '%')"))
        scmdbuf = (scmdbuf + " and (T1.[CompanyContactFirstName] like '%' + '" _
                    + (Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(strFirstName, "'", "''")), 50, "%") + "' + '%')"))
        scmdbuf = (scmdbuf + " and (T1.[CompanyContactLastName] like '%' + '" _
                    + (Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(strLastName, "'", "''")), 50, "%") + "' + '%')"))
        Me.sWhereString = ""
        ' True restricts the count to inactive contacts; False counts active and inactive contacts
        ' alike.
        If blnInactive Then
            Me.sWhereString = (Me.sWhereString + " and (T1.[CompanyContactInactive] = 1)")
        End If
        scmdbuf = (scmdbuf + Me.sWhereString)
        scmdbuf = (scmdbuf & "")
        Me.connCompanyContactSelect1 = Me.dsDefault.GetReadOnlyConnection
        Me.cmCompanyContactSelect1 = connCompanyContactSelect1.GetCommand(scmdbuf, false)
        Me.cmCompanyContactSelect1.ErrorMask = 1
        Me.CompanyContactSelect1 = Nothing
        Try
            Me.CompanyContactSelect1 = cmCompanyContactSelect1.FetchData
            ' Reads column 0 with no Read call first, so it depends on FetchData leaving the
            ' reader on the single result row.
            If CompanyContactSelect1.IsDBNull(0) Then
                Me.m_RecordCount = 0
            Else
                Me.m_RecordCount = Me.CompanyContactSelect1.GetInt32(0)
            End If
        Finally
            ' Reader and connection are released in Finally even when the query fails; the reader
            ' is still Nothing if FetchData threw.
            If Me.CompanyContactSelect1 IsNot Nothing Then Me.CompanyContactSelect1.Close
            Me.dsDefault.CloseConnection(connCompanyContactSelect1)
        End Try
        Return Me.m_RecordCount
    End Function

    ''' <summary>
    ''' A plain DataSet is handled by filling a new typed set and merging it in, so the caller's
    ''' dataset gets the typed tables and rows. The argument Me.CompanyContactViewSet is typed, so
    ''' the call binds to the typed overload at compile time and does not recurse.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, ICompanyContactViewDataAdapter.Fill
        Me.CompanyContactViewSet = TryCast(dataSet, CompanyContactViewDataSet)
        If (Not(Me.CompanyContactViewSet) Is Nothing) Then
            Return Fill(Me.CompanyContactViewSet)
        End If
        Me.CompanyContactViewSet = New CompanyContactViewDataSet
        Fill(Me.CompanyContactViewSet)
        dataSet.Merge(Me.CompanyContactViewSet)
        Return 0
    End Function

    ''' <summary>
    ''' Same typed-or-merge dispatch as Fill(DataSet), with the paging values passed through.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyContactViewDataAdapter.FillPage
        Me.CompanyContactViewSet = TryCast(dataSet, CompanyContactViewDataSet)
        If (Not(Me.CompanyContactViewSet) Is Nothing) Then
            Return FillPage(Me.CompanyContactViewSet, startRow, maxRows)
        End If
        Me.CompanyContactViewSet = New CompanyContactViewDataSet
        FillPage(Me.CompanyContactViewSet, startRow, maxRows)
        dataSet.Merge(Me.CompanyContactViewSet)
        Return 0
    End Function

    ''' <summary>
    ''' Reads the filters from the array GetFillParameters returned. Each Value must be set, and the
    ''' fourth must be text that Boolean.Parse accepts, such as True or False.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As CompanyContactViewDataSet) As Integer Implements ICompanyContactViewDataAdapter.Fill
        If (Not(Me.fillDataParameters) Is Nothing) Then
            Me.Fill(dataSet _
                        , Me.fillDataParameters(0).Value.ToString _
                        , Me.fillDataParameters(1).Value.ToString _
                        , Me.fillDataParameters(2).Value.ToString _
                        , Boolean.Parse(Me.fillDataParameters(3).Value.ToString))
        Else
            Throw New System.ArgumentException()
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Paged form of the overload above, with the same requirements on the parameter values.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As CompanyContactViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyContactViewDataAdapter.FillPage
        If (Not(Me.fillDataParameters) Is Nothing) Then
            Me.FillPage(dataSet _
                        , Me.fillDataParameters(0).Value.ToString _
                        , Me.fillDataParameters(1).Value.ToString _
                        , Me.fillDataParameters(2).Value.ToString _
                        , Boolean.Parse(Me.fillDataParameters(3).Value.ToString), startRow, maxRows)
        Else
            Throw New System.ArgumentException()
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Builds the SELECT from the stored filters, opens a connection and appends one dataset row
    ''' for each result row, up to maxRows.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        Me.sDynWhereString = ""
        Me.sDynWhereString = (Me.sDynWhereString + " WHERE (T2.[CompanyName] like '%' + '" _
                    + (Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(Me.AV8strComp, "'", "''")), 50, "%") + "' + '%')"))
        Me.sDynWhereString = (Me.sDynWhereString + " and (T1.[CompanyContactFirstName] like '%' + '" _
                    + (Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(Me.AV9strFirs, "'", "''")), 50, "%") + "' + '%')"))
        Me.sDynWhereString = (Me.sDynWhereString + " and (T1.[CompanyContactLastName] like '%' + '" _
                    + (Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(Me.AV10strLas, "'", "''")), 50, "%") + "' + '%')"))
        Me.sWhereString = ""
        If Me.AV11blnIna Then
            Me.sWhereString = (Me.sWhereString + " and (T1.[CompanyContactInactive] = 1)")
        End If
        Me.sDynWhereString = (Me.sDynWhereString + Me.sWhereString)
        ' The order strings stay empty, so no ORDER BY is sent, and the server's row order decides
        ' which rows count as the first ones.
        Me.sDynOrderString = ""
        Me.sDynRevOrderString = ""
        Me.sDynOrderString = (Me.sDynOrderString & "")
        Me.sDynRevOrderString = (Me.sDynRevOrderString & "")
        Me.sWhereSep = ""
        ' At this point sDynWhereString always begins with WHERE, so the comparison is non-zero
        ' and sWhereSep becomes AND, which joins the NOT IN condition onto the existing filter.
        If (String.Compare(Me.sDynWhereString.TrimEnd(New Char() {" "c}), ("").TrimEnd(New Char() {" "c}), False, System.Globalization.CultureInfo.CurrentCulture) <> 0) Then
            Me.sWhereSep = " AND "
        Else
            Me.sWhereSep = " WHERE "
        End If
        ' A maxRows of -1, as Fill passes, skips TOP and paging entirely; with startRow 0 a plain
        ' TOP maxRows is enough.
        If (Not(maxRows < 0)) Then
            If (startRow = 0) Then
                scmdbuf = ("SELECT TOP " + (maxRows.ToString + ("  T1.[CompanyID], T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstName]" _
                                + (", T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyFaxNo], T1.[CompanyEmail]" _
                                + (", T1.[CompanyContactInactive] FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" _
                                + (Me.sDynWhereString + Me.sDynOrderString))))))
            Else
                ' For a later page, the outer query keeps contacts whose ID is among the first
                ' maxRows matches that are not in the first startRow matches. With startRow 20 and
                ' maxRows 10, the inner TOP 20 lists the IDs to skip and TOP 10 takes the next
                ' ten, giving rows 21 to 30 in the server's order.
                scmdbuf = ("SELECT T1.[CompanyID], T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstName]" _
                            + (", T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyFaxNo], T1.[CompanyEmail]" _
                            + (", T1.[CompanyContactInactive] FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" _
                            + (" WHERE T1.[CompanyContactID] IN ( SELECT TOP " _
                            + (maxRows.ToString + (" T1.[CompanyContactID]  FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" _
                            + (Me.sDynWhereString + (Me.sWhereSep + ("T1.[CompanyContactID] NOT IN ( SELECT TOP " _
                            + (startRow.ToString + (" T1.[CompanyContactID]  FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" _
                            + (Me.sDynWhereString + (Me.sDynOrderString + (")" _
                            + (Me.sDynOrderString + (")" + Me.sDynOrderString))))))))))))))))
            End If
        Else
            scmdbuf = ("SELECT T1.[CompanyID], T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstName]" _
                        + (", T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyFaxNo], T1.[CompanyEmail]" _
                        + (", T1.[CompanyContactInactive] FROM ([CompanyContact] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" _
                        + (Me.sDynWhereString + Me.sDynOrderString))))
        End If
        ' A transaction, whether set directly or taken from the thread slot in Initialize, makes
        ' the query run on that transaction's connection and inside it; otherwise a new read-only
        ' connection is used.
        If Not(daCurrentTransaction) Is Nothing Then
            Me.connCompanyContactSelect2 = Me.dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            Me.connCompanyContactSelect2 = Me.dsDefault.GetReadOnlyConnection
        End If
        Me.cmCompanyContactSelect2 = connCompanyContactSelect2.GetCommand(scmdbuf, false)
        Me.cmCompanyContactSelect2.ErrorMask = 1
        Me.CompanyContactSelect2 = cmCompanyContactSelect2.FetchData
        ' RowIndex counts the loaded rows. With maxRows -1 it never equals maxRows, so only the
        ' end of the results stops the loop.
        Dim RowIndex As Int32 = 0
        Do While ((cmCompanyContactSelect2.HasMoreRows _
                        AndAlso (RowIndex <> maxRows)))
            ' Columns are read by position, so these indexes must match the column order of every
            ' SELECT built above.
            Me.m_CompanyID = Me.dsDefault.Db.GetInt32(CompanyContactSelect2, 0, Me.m__CompanyIDIsNull)
            Me.m_CompanyName = Me.dsDefault.Db.GetString(CompanyContactSelect2, 1, Me.m__CompanyNameIsNull)
            Me.m_CompanyContactID = Me.dsDefault.Db.GetInt32(CompanyContactSelect2, 2, Me.m__CompanyContactIDIsNull)
            Me.m_CompanyContactFirstName = Me.dsDefault.Db.GetString(CompanyContactSelect2, 3, Me.m__CompanyContactFirstNameIsNull)
            Me.m_CompanyContactLastName = Me.dsDefault.Db.GetString(CompanyContactSelect2, 4, Me.m__CompanyContactLastNameIsNull)
            Me.m_CompanyContactNo = Me.dsDefault.Db.GetString(CompanyContactSelect2, 5, Me.m__CompanyContactNoIsNull)
            Me.m_CompanyFaxNo = Me.dsDefault.Db.GetString(CompanyContactSelect2, 6, Me.m__CompanyFaxNoIsNull)
            Me.m_CompanyEmail = Me.dsDefault.Db.GetString(CompanyContactSelect2, 7, Me.m__CompanyEmailIsNull)
            Me.m_CompanyContactInactive = Me.dsDefault.Db.GetBoolean(CompanyContactSelect2, 8, Me.m__CompanyContactInactiveIsNull)
            Me.m_CompanyName = Me.dsDefault.Db.GetString(CompanyContactSelect2, 1, Me.m__CompanyNameIsNull)
            ' The new row is filled column by column, with DBNull wherever the getter flagged a
            ' null.
            Me.rowCompanyContact = Me.CompanyContactViewSet.CompanyContact.NewCompanyContactRow
            rowCompanyContact("CompanyID") = IIf(Me.m__CompanyIDIsNull,Convert.DBNull,Me.m_CompanyID)
            rowCompanyContact("CompanyName") = IIf(Me.m__CompanyNameIsNull,Convert.DBNull,Me.m_CompanyName)
            rowCompanyContact("CompanyContactID") = IIf(Me.m__CompanyContactIDIsNull,Convert.DBNull,Me.m_CompanyContactID)
            rowCompanyContact("CompanyContactFirstName") = IIf(Me.m__CompanyContactFirstNameIsNull,Convert.DBNull,Me.m_CompanyContactFirstName)
            rowCompanyContact("CompanyContactLastName") = IIf(Me.m__CompanyContactLastNameIsNull,Convert.DBNull,Me.m_CompanyContactLastName)
            rowCompanyContact("CompanyContactNo") = IIf(Me.m__CompanyContactNoIsNull,Convert.DBNull,Me.m_CompanyContactNo)
            rowCompanyContact("CompanyFaxNo") = IIf(Me.m__CompanyFaxNoIsNull,Convert.DBNull,Me.m_CompanyFaxNo)
            rowCompanyContact("CompanyEmail") = IIf(Me.m__CompanyEmailIsNull,Convert.DBNull,Me.m_CompanyEmail)
            rowCompanyContact("CompanyContactInactive") = IIf(Me.m__CompanyContactInactiveIsNull,Convert.DBNull,Me.m_CompanyContactInactive)
            ' Adds the row to the table and marks it unchanged.
            Me.AddRowCompanycontact
            RowIndex = (RowIndex + 1)
            ' The first row was already current after FetchData; from here on, each Read result
            ' decides whether the loop continues.
            Me.cmCompanyContactSelect2.HasMoreRows = Me.CompanyContactSelect2.Read
        Loop
        ' Reader and connection are closed here only on the normal path. On an exception, the
        ' caller's Finally runs Cleanup, which disposes the whole DataStore.
        Me.CompanyContactSelect2.Close
        Me.dsDefault.CloseConnection(Me.connCompanyContactSelect2)
        ' Cleanup runs here and again in the caller's Finally, so each fill ends with a fresh
        ' DataStore in place.
        Me.Cleanup
    End Sub

    ''' <summary>
    ''' Disposes the DataStore and puts a new one in its place. Fill and FillPage call this in a
    ''' Finally block, so it also runs when the query throws.
    ''' </summary>
    Protected Sub Cleanup()
        Me.dsDefault.Dispose
        Me.dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' AcceptChanges marks the new row Unchanged, so the loaded dataset reports no pending changes.
    ''' </summary>
    Private Sub AddRowCompanycontact()
        Me.CompanyContactViewSet.CompanyContact.AddCompanyContactRow(rowCompanyContact)
        Me.rowCompanyContact.AcceptChanges
    End Sub

    ''' <summary>
    ''' Resets every per-call field so values from an earlier fill do not carry into the next one.
    ''' It then takes the thread's ambient transaction when the current one has no connection.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        Me.AV8strComp = ""
        Me.AV9strFirs = ""
        Me.AV10strLas = ""
        Me.AV11blnIna = False
        Me.scmdbuf = ""
        Me.sWhereString = ""
        Me.m_RecordCount = 0
        Me.sDynWhereString = ""
        Me.sDynOrderString = ""
        Me.sDynRevOrderString = ""
        Me.sWhereSep = ""
        Me.m__CompanyIDIsNull = False
        Me.m_CompanyID = 0
        Me.m__CompanyNameIsNull = False
        Me.m_CompanyName = ""
        Me.m__CompanyContactIDIsNull = False
        Me.m_CompanyContactID = 0
        Me.m__CompanyContactFirstNameIsNull = False
        Me.m_CompanyContactFirstName = ""
        Me.m__CompanyContactLastNameIsNull = False
        Me.m_CompanyContactLastName = ""
        Me.m__CompanyContactNoIsNull = False
        Me.m_CompanyContactNo = ""
        Me.m__CompanyFaxNoIsNull = False
        Me.m_CompanyFaxNo = ""
        Me.m__CompanyEmailIsNull = False
        Me.m_CompanyEmail = ""
        Me.m__CompanyContactInactiveIsNull = False
        Me.m_CompanyContactInactive = False
        If (Me.Transaction Is Nothing) OrElse (Me.Transaction.Connection Is Nothing) Then
            Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")),IDbTransaction)
        End If
    End Sub
End Class

''' <summary>
''' Hands the caller a live reader over the same filtered query instead of copying rows into a
''' dataset. The caller owns the returned reader and should call Close or Dispose on this object,
''' which closes the reader and the connection and disposes the DataStore.
''' </summary>
Public Class CompanyContactViewDataReader
    Implements System.IDisposable

    Private scmdbuf As String
    Private sWhereString As String
    Private connDefault As ReadWriteConnection
    Private cmCompanyContactSelect3 As ReadWriteCommand
    Private CompanyContactSelect3 As IDataReader
    Private m_Disposed As Boolean
    Private dsDefault As DataStore

    ''' <summary>
    ''' Disposing first releases any reader and connection left from an earlier Open, so one
    ''' instance can be opened again; on a fresh instance there is nothing to close. m_Disposed is
    ''' cleared afterwards so the next Dispose really runs.
    ''' </summary>
    Private Sub init_reader()
        Me.Dispose
        Me.Initialize
        Me.dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
        Me.m_Disposed = False
    End Sub

    ''' <summary>
    ''' Uses a read-write connection and the adapter's filter text, but with no paging and no
    ''' transaction. CommandBehavior.CloseConnection ties the connection to the returned reader, so
    ''' closing that reader also closes the connection.
    ''' </summary>
    Public Function Open(ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean) As IDataReader
        init_reader
        Me.connDefault = Me.dsDefault.GetReadWriteConnection
        scmdbuf = "SELECT T1.[CompanyID], T2.[CompanyName], T1.[CompanyContactID], T1.[CompanyContactFirstNa"& _ 
            "me], T1.[CompanyContactLastName], T1.[CompanyContactNo], T1.[CompanyFaxNo], T1.[C"& _ 
            "ompanyEmail], T1.[CompanyContactInactive] FROM ([CompanyContact] T1 INNER JOIN ["& _ 
            "Company] T2 ON T2.[CompanyID] = T1.[CompanyID])"
        scmdbuf = (scmdbuf + " WHERE (T2.[CompanyName] like '%' + '" _
                    + (Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(strCompanyName, "'", "''")), 50, "%") + "' + '%')"))
        scmdbuf = (scmdbuf + " and (T1.[CompanyContactFirstName] like '%' + '" _
                    + (Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(strFirstName, "'", "''")), 50, "%") + "' + '%')"))
        scmdbuf = (scmdbuf + " and (T1.[CompanyContactLastName] like '%' + '" _
                    + (Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(Deklarit.Utils.StringUtil.StringReplace(strLastName, "'", "''")), 50, "%") + "' + '%')"))
        Me.sWhereString = ""
        If blnInactive Then
            Me.sWhereString = (Me.sWhereString + " and (T1.[CompanyContactInactive] = 1)")
        End If
        scmdbuf = (scmdbuf + Me.sWhereString)
        scmdbuf = (scmdbuf & "")
        Me.cmCompanyContactSelect3 = Me.connDefault.GetCommand(scmdbuf, false)
        Me.cmCompanyContactSelect3.ErrorMask = 1
        Me.CompanyContactSelect3 = cmCompanyContactSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return Me.CompanyContactSelect3
    End Function

    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' m_Disposed makes repeated calls do nothing. The nested Finally blocks make sure the
        ' connection is closed and the DataStore disposed even if closing the reader throws.
        If (Not(Me.m_Disposed)) Then
            Me.m_Disposed = True
            Try
                If Me.CompanyContactSelect3 IsNot Nothing Then Me.CompanyContactSelect3.Close
            Finally
                Try
                    If Me.connDefault IsNot Nothing Then Me.connDefault.Close
                Finally
                    Me.Cleanup
                End Try
            End Try
        End If
    End Sub

    Public Sub Close()
        Me.Dispose
    End Sub

    ''' <summary>
    ''' Checks for Nothing because Dispose can run before any DataStore exists, as on the first
    ''' Open.
    ''' </summary>
    Protected Sub Cleanup()
        If Me.dsDefault IsNot Nothing Then Me.dsDefault.Dispose
    End Sub

    ''' <summary>
    ''' Resets the query strings; init_reader creates the DataStore after this.
    ''' </summary>
    Private Sub Initialize()
        Me.m_Disposed = False
        Me.scmdbuf = ""
        Me.sWhereString = ""
    End Sub
End Class
