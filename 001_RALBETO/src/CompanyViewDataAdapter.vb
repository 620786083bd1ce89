' Loads a filtered list of companies, joined with their suburb, optional company type and state,
' into a typed CompanyViewDataSet, or streams the same rows through a data reader.
' CompanyViewDataAdapter keeps the filter values in fields. executePrivate turns them into SQL
' text, reads each result row into per-column value and null-flag fields, and copies those into a
' new Company row that is added and accepted. Fill and FillPage reset that state through
' Initialize before each run, and Cleanup replaces the DataStore afterwards. The
' parameterless-filter overloads take their filter values from the array built by
' GetFillParameters. CompanyViewDataReader builds the same unpaged query and hands back an open
' reader, which its Dispose or Close releases together with its connection and store.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Deklarit.Data


''' <summary>
''' Read-only adapter over the company view; because it inherits MarshalByRefObject, remoting
''' clients use it by reference rather than receiving a copy.
''' </summary>
Public Class CompanyViewDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, ICompanyViewDataAdapter


#Region " Class Member Declarations "
    ''' <summary>
    ''' Target typed set for the current run, set by every Fill or FillPage overload and written to
    ''' by executePrivate through AddRowCompany.
    ''' </summary>
    Private CompanyViewSet As CompanyViewDataSet
    ''' <summary>
    ''' Transaction that executePrivate runs its query inside when set; Initialize fills it from the
    ''' thread data slot only when it is Nothing or its connection is gone.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Stays Nothing until GetFillParameters is called; the Fill and FillPage overloads without
    ''' filter arguments throw ArgumentException while it is Nothing.
    ''' </summary>
    Private fillDataParameters () As SqlParameter

    ''' <summary>
    ''' The AV fields hold the filter values of the current run; Fill and FillPage assign them after
    ''' Initialize has reset them, and executePrivate reads them to build the WHERE clause.
    ''' </summary>
    Dim AV8strComp As String
    Dim AV9intTruc As Short
    Dim AV10intDel As Short
    ''' <summary>
    ''' Row being built for the current result record; it is replaced on each pass of the read loop.
    ''' </summary>
    Private rowCompany As CompanyViewDataSet.CompanyRow
    Dim AV11blnIna As Boolean
    ''' <summary>
    ''' Each m__ field holds one selected column of the current record, and its IsNull partner
    ''' records whether that column was NULL; both are overwritten for every row read.
    ''' </summary>
    Dim m__CompanyID As Integer
    Dim m__CompanyIDIsNull As Boolean
    Dim m__CompanyCode As String
    Dim m__CompanyCodeIsNull As Boolean
    Dim m__CompanyName As String
    Dim m__CompanyNameIsNull As Boolean
    Dim m__CompanyTel As String
    Dim m__CompanyTelIsNull As Boolean
    Dim m__CompanyTypeDesc As String
    Dim m__CompanyTypeDescIsNull As Boolean
    Dim m__CompanyAddress As String
    Dim m__CompanyAddressIsNull As Boolean
    Dim m__SuburbName As String
    Dim m__SuburbNameIsNull As Boolean
    Dim m__StateName As String
    Dim m__StateNameIsNull As Boolean
    Dim m__SuburbPostcode As String
    Dim m__SuburbPostcodeIsNull As Boolean
    Dim m__CompanyWebsite As String
    Dim m__CompanyWebsiteIsNull As Boolean
    Dim m__CompanyPricingLevel As Short
    Dim m__CompanyPricingLevelIsNull As Boolean
    Dim m__CompanyTruckRunNo As Integer
    Dim m__CompanyTruckRunNoIsNull As Boolean
    Dim m__CompanyDeliveryPriority As Integer
    Dim m__CompanyDeliveryPriorityIsNull As Boolean
    Dim m__CompanyTerminalNo As Short
    Dim m__CompanyTerminalNoIsNull As Boolean
    Dim m__CompanyInactive As Boolean
    Dim m__CompanyInactiveIsNull As Boolean
    Dim m__SuburbID As Integer
    Dim m__SuburbIDIsNull As Boolean
    Dim m__CompanyTypeID As Short
    Dim m__CompanyTypeIDIsNull As Boolean
    Dim m__StateID As Integer
    Dim m__StateIDIsNull As Boolean

    ''' <summary>
    ''' SQL text of the statement about to run, shared by the count query and the fill query, so
    ''' each overwrites what the other left.
    ''' </summary>
    Dim scmdbuf As String
    Dim sWhereString As String
    ''' <summary>
    ''' Last count read by GetInternalRecordCount; Initialize resets it to 0.
    ''' </summary>
    Dim m_RecordCount As Integer
    Dim sDynWhereString As String
    Dim sDynOrderString As String
    Dim sDynRevOrderString As String
    Dim sWhereSep As String

    ''' <summary>
    ''' Select1 objects serve the count query and Select2 objects the fill query; each set is opened
    ''' and closed within a single call.
    ''' </summary>
    Private connCompanySelect1 As ReadOnlyConnection
    Private cmCompanySelect1 As ReadOnlyCommand
    Private CompanySelect1 As IDataReader
    Private connCompanySelect2 As ReadOnlyConnection
    Private cmCompanySelect2 As ReadOnlyCommand
    Private CompanySelect2 As IDataReader
#End Region


#Region " Class Methods "

    ' Get/Set methods for transaction
    Public Property Transaction () As IDbTransaction
        Get
            ' Returns whatever was set last, or what Initialize took from the thread slot; it is
            ' Nothing until one of these happens.
            Return daCurrentTransaction
        End Get
        Set (Value As IDbTransaction)
            ' A transaction set here persists across later calls, because Initialize replaces it
            ' only once it is Nothing or has no connection.
            daCurrentTransaction = Value
        End Set
    End Property

    ' Get/Set methods for missing (consumer specified) mapping action

    Public Property MissingMappingAction () As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            ' Always Passthrough; the setter discards any value assigned.
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set (Value As MissingMappingAction)
        End Set
    End Property

    ' Get/Set methods for missing (consumer specified) schema action

    Public Property MissingSchemaAction () As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            ' Always Ignore; assignments are discarded just like those to MissingMappingAction.
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set (Value As MissingSchemaAction)
        End Set
    End Property

    ' Get/Set methods for DataTableMappings

    Public ReadOnly Property TableMappings () As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            ' A new empty collection is built on every get, so mappings added to the returned
            ' object are not kept.
            Dim CompanyMapping As New System.Data.Common.DataTableMappingCollection
            Return CompanyMapping
        End Get
    End Property

    ''' <summary>
    ''' Adds no schema: returns the tables the set already holds, in order, and ignores schemaType.
    ''' </summary>
    Public Overridable Function FillSchema (dataSet As DataSet, schemaType As SchemaType) As DataTable () Implements IDataAdapter.FillSchema
        ' Sized to the table count, so an empty set yields a zero-length array.
        Dim dataTables (dataSet.Tables.Count - 1) As DataTable

        ' Populate the set with the correct DataTables for all return sets
        dataSet.Tables.CopyTo (dataTables, 0)

        Return dataTables
    End Function

    ' Updating is not supported by this view adapter.
    Public Overridable Overloads Function Update (dataSet As DataSet) As Integer Implements IDataAdapter.Update
        Throw New InvalidOperationException

    End Function

    ' The GetFillParameters method returns the array of parameters that is
    ' needed for filling the dataset.
    Public Overridable Function GetFillParameters () As IDataParameter () Implements IDataAdapter.GetFillParameters
        ' Built once per instance, in the order name, truck run, delivery priority and inactive
        ' flag; the parameterless Fill and FillPage read the Values back by these positions.
        If (fillDataParameters Is Nothing) Then
            Dim p0 As New SqlParameter ("strCompanyName", SqlDbType.VarChar)
            Dim p1 As New SqlParameter ("intTruckRunNo", SqlDbType.SmallInt)
            Dim p2 As New SqlParameter ("intDeliveryPriority", SqlDbType.SmallInt)
            Dim p3 As New SqlParameter ("blnInactive", SqlDbType.Bit)
            fillDataParameters = New SqlParameter () {p0, p1, p2, p3}
        End If
        Return fillDataParameters
    End Function

    ' The 'Fill' method populates the data set with data from the database.
    ' It first calls a private method to initialize certain internal variables.
    ' Then it calls a private method that obtains the data and populates the
    ' data set.
    Public Overridable Overloads Function Fill (dataSet As CompanyViewDataSet, strCompanyName As String, intTruckRunNo As Short, intDeliveryPriority As Short, blnInactive As Boolean) As Integer Implements ICompanyViewDataAdapter.Fill
        ' Initialize resets the AV fields to defaults, so the filter values must be assigned after
        ' it, not before.
        CompanyViewSet = dataSet
        Initialize ()
        AV8strComp = strCompanyName
        AV9intTruc = intTruckRunNo
        AV10intDel = intDeliveryPriority
        AV11blnIna = blnInactive
        Try
            ' startRow 0 with maxRows -1 takes the unpaged branch of executePrivate, and the loop
            ' counter never equals -1, so every matching row is loaded.
            executePrivate (0, -1)
        Finally
            ' Runs even when the query throws, so the adapter always ends with a freshly built
            ' DataStore.
            Cleanup ()
        End Try
        ' Returns 0 whatever the number of rows loaded; use GetRecordCount for a count.
        Return 0
    End Function

    ''' <summary>
    ''' Loads at most maxRows rows after skipping the first startRow matching rows; for example,
    ''' startRow 20 and maxRows 10 asks for the 21st to 30th matches.
    ''' </summary>
    Public Overridable Overloads Function FillPage (dataSet As CompanyViewDataSet, strCompanyName As String, intTruckRunNo As Short, intDeliveryPriority As Short, blnInactive As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyViewDataAdapter.FillPage
        CompanyViewSet = dataSet
        Initialize ()
        AV8strComp = strCompanyName
        AV9intTruc = intTruckRunNo
        AV10intDel = intDeliveryPriority
        AV11blnIna = blnInactive
        Try
            executePrivate (startRow, maxRows)
        Finally
            Cleanup ()
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Counts the rows that an unpaged Fill with the same filters would load, which gives the total
    ''' to page through with FillPage.
    ''' </summary>
    Public Overridable Overloads Function GetRecordCount (strCompanyName As String, intTruckRunNo As Short, intDeliveryPriority As Short, blnInactive As Boolean) As Integer Implements ICompanyViewDataAdapter.GetRecordCount
        Return GetInternalRecordCount (strCompanyName, intTruckRunNo, intDeliveryPriority, blnInactive)
    End Function

    Private Function GetInternalRecordCount (strCompanyName As String, intTruckRunNo As Short, intDeliveryPriority As Short, blnInactive As Boolean) As Integer
        ' Uses the same joins as executePrivate, so companies without a matching suburb or state
        ' are left out of the count, while a missing company type does not exclude them.
        scmdbuf = "SELECT COUNT(*) FROM ((([Company] T1 INNER JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [State] T4 ON T4.[StateID] = T1.[StateID])"

        ' The inactive filter is always applied: True counts only inactive companies and False
        ' only active ones; there is no way to count both at once.
        scmdbuf = scmdbuf + " WHERE (T1.[CompanyInactive] = " + CType (IIf (blnInactive, "1", "0"), String) + ")"
        sWhereString = ""
        ' An empty name skips the filter. Otherwise single quotes are doubled, trailing spaces
        ' trimmed and the text padded with % by StringUtil.PadRight, and the pattern is wrapped in
        ' % wildcards, so it matches names containing the trimmed text.
        If (strCompanyName.Length <> 0) Then
            sWhereString = sWhereString + " and (T1.[CompanyName] like '%' + '" + Deklarit.Utils.StringUtil.PadRight (Deklarit.Utils.StringUtil.RTrim (Deklarit.Utils.StringUtil.StringReplace (strCompanyName, "'", "''")), 50, "%") + "' + '%')"
        End If
        ' Zero means no truck-run filter, and likewise zero for delivery priority below; a filter
        ' on value 0 itself cannot be expressed.
        If (intTruckRunNo <> 0) Then
            sWhereString = sWhereString + " and (T1.[CompanyTruckRunNo] = " + Deklarit.Utils.StringUtil.Str (intTruckRunNo, 2, 0) + ")"
        End If
        If (intDeliveryPriority <> 0) Then
            sWhereString = sWhereString + " and (T1.[CompanyDeliveryPriority] = " + Deklarit.Utils.StringUtil.Str (intDeliveryPriority, 4, 0) + ")"
        End If
        scmdbuf = scmdbuf + sWhereString
        scmdbuf = scmdbuf + ""
        ' Opens its own read-only connection and ignores Transaction, unlike executePrivate.
        connCompanySelect1 = dsDefault.GetReadOnlyConnection
        CompanySelect1 = Nothing
        Try
            cmCompanySelect1 = connCompanySelect1.GetCommand (scmdbuf, False)
            cmCompanySelect1.ErrorMask = Deklarit.Data.ErrorMask.RecordDoesNotExist
            CompanySelect1 = cmCompanySelect1.FetchData
            ' Guards a NULL first column by treating it as a count of 0.
            If (CompanySelect1.IsDBNull (0)) Then
                m_RecordCount = 0
            Else
                m_RecordCount = CompanySelect1.GetInt32 (0)
            End If
        Finally
            ' The reader is closed and the connection handed back in Finally, so a failing fetch
            ' does not leave them open.
            If CompanySelect1 IsNot Nothing Then
                CompanySelect1.Close ()
            End If
            dsDefault.CloseConnection (connCompanySelect1)
        End Try
        Return m_RecordCount
    End Function

    ''' <summary>
    ''' For a typed set it defers to Fill(CompanyViewDataSet); any other DataSet gets the rows
    ''' loaded into a new typed set that is then merged into the caller's set.
    ''' </summary>
    Public Overridable Overloads Function Fill (dataSet As DataSet) As Integer Implements IDataAdapter.Fill, ICompanyViewDataAdapter.Fill
        ' TryCast yields Nothing instead of throwing when the set is not a CompanyViewDataSet.
        CompanyViewSet = TryCast (dataSet, CompanyViewDataSet)

        If (CompanyViewSet IsNot Nothing) Then
            ' Use the designer-enabled, typed call
            Return Fill (CompanyViewSet)
        Else
            ' Use the non-typed call.
            CompanyViewSet = New CompanyViewDataSet
            Fill (CompanyViewSet)
            ' Merge copies the Company table and its rows into the caller's set, adding the table
            ' if it is not there.
            dataSet.Merge (CompanyViewSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same typed or merge dispatch as Fill(DataSet), but passes startRow and maxRows through to
    ''' the paged load.
    ''' </summary>
    Public Overridable Overloads Function FillPage (dataSet As DataSet, startRow As Integer, maxRows As Integer) As Integer Implements ICompanyViewDataAdapter.FillPage
        CompanyViewSet = TryCast (dataSet, CompanyViewDataSet)

        If (CompanyViewSet IsNot Nothing) Then
            ' Use the designer-enabled, typed call
            Return FillPage (CompanyViewSet, startRow, maxRows)
        Else
            ' Use the non-typed call.
            CompanyViewSet = New CompanyViewDataSet
            FillPage (CompanyViewSet, startRow, maxRows)
            dataSet.Merge (CompanyViewSet)
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Filter values come from fillDataParameters. Each Value must be set to text that parses as
    ''' its type, for example "" for the name, "3" for truck run and "False" for the inactive flag.
    ''' </summary>
    Public Overridable Overloads Function Fill (dataSet As CompanyViewDataSet) As Integer Implements ICompanyViewDataAdapter.Fill
        If (Not fillDataParameters Is Nothing) Then
            Fill (dataSet, fillDataParameters (0).Value.ToString (), Short.Parse (fillDataParameters (1).Value.ToString ()), Short.Parse (fillDataParameters (2).Value.ToString ()), Boolean.Parse (fillDataParameters (3).Value.ToString ()))
        Else
            ' Reached when GetFillParameters has never been called on this instance.
            Throw New ArgumentException
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Like the parameterless Fill, but paged, with the same requirement that every parameter Value
    ''' be set.
    ''' </summary>
    Public Overridable Overloads Function FillPage (dataSet As CompanyViewDataSet, startRow As Integer, maxRows As Integer) As Integer Implements ICompanyViewDataAdapter.FillPage
        If (Not fillDataParameters Is Nothing) Then
            FillPage (dataSet, fillDataParameters (0).Value.ToString (), Short.Parse (fillDataParameters (1).Value.ToString ()), Short.Parse (fillDataParameters (2).Value.ToString ()), Boolean.Parse (fillDataParameters (3).Value.ToString ()), startRow, maxRows)
        Else
            Throw New ArgumentException
        End If
        Return 0

    End Function


    ''' <summary>
    ''' Builds the select from the AV filter fields, runs it, and appends one accepted Company row
    ''' per record read. A negative maxRows means no limit.
    ''' </summary>
    Public Sub executePrivate (ByVal startRow As Integer, ByVal maxRows As Integer)
        sDynWhereString = ""
        ' sDynWhereString always starts with this inactive condition, so it is never empty once
        ' built.
        sDynWhereString = sDynWhereString + " WHERE (T1.[CompanyInactive] = " + CType (IIf (AV11blnIna, "1", "0"), String) + ")"
        sWhereString = ""
        If (AV8strComp.Length <> 0) Then
            sWhereString = sWhereString + " and (T1.[CompanyName] like '%' + '" + Deklarit.Utils.StringUtil.PadRight (Deklarit.Utils.StringUtil.RTrim (Deklarit.Utils.StringUtil.StringReplace (AV8strComp, "'", "''")), 50, "%") + "' + '%')"
        End If
        If (AV9intTruc <> 0) Then
            sWhereString = sWhereString + " and (T1.[CompanyTruckRunNo] = " + Deklarit.Utils.StringUtil.Str (AV9intTruc, 2, 0) + ")"
        End If
        If (AV10intDel <> 0) Then
            sWhereString = sWhereString + " and (T1.[CompanyDeliveryPriority] = " + Deklarit.Utils.StringUtil.Str (AV10intDel, 4, 0) + ")"
        End If
        sDynWhereString = sDynWhereString + sWhereString
        sDynOrderString = ""
        sDynRevOrderString = ""
        sDynOrderString = sDynOrderString + ""
        sDynRevOrderString = sDynRevOrderString + ""
        sWhereSep = ""
        ' sWhereSep joins the NOT IN condition onto the filter: AND when sDynWhereString already
        ' holds a WHERE clause, WHERE when it is blank.
        If (String.Compare (sDynWhereString.TrimEnd (" "c), "".TrimEnd (" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0) Then
            sWhereSep = " AND "
        Else
            sWhereSep = " WHERE "
        End If
        ' With maxRows 0 the statement asks for TOP 0, and the loop test Counter1 <> 0 fails at
        ' once, so no rows are added.
        If (maxRows >= 0) Then
            If (startRow = 0) Then
                ' First page: TOP maxRows over the filtered join is enough because nothing needs
                ' skipping.
                scmdbuf = "SELECT TOP " + maxRows.ToString () + " " + " T1.[CompanyID], T1.[CompanyCode], T1.[CompanyName], T1.[CompanyTel], T3.[CompanyTypeDesc], T1.[CompanyAddress], T2.[SuburbName], T4.[StateName], T2.[SuburbPostcode], T1.[CompanyWebsite], T1.[CompanyPricingLevel], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyInactive], T1.[SuburbID], T1.[CompanyTypeID], T1.[StateID] FROM ((([Company] T1 INNER JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [State] T4 ON T4.[StateID] = T1.[StateID])" + _
                sDynWhereString + sDynOrderString
            Else
                ' Later pages nest three selects. For startRow 20 and maxRows 10, the innermost
                ' picks the TOP 20 matching IDs, the middle picks the TOP 10 matching IDs not in
                ' that set, and the outer fetches full columns for those IDs.
                scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyCode], T1.[CompanyName], T1.[CompanyTel], T3.[CompanyTypeDesc], T1.[CompanyAddress], T2.[SuburbName], T4.[StateName], T2.[SuburbPostcode], T1.[CompanyWebsite], T1.[CompanyPricingLevel], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyInactive], T1.[SuburbID], T1.[CompanyTypeID], T1.[StateID] FROM ((([Company] T1 INNER JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [State] T4 ON T4.[StateID] = T1.[StateID])" + _
                " WHERE T1.[CompanyID] IN ( " + "SELECT TOP " + maxRows.ToString () + " T1.[CompanyID] " + _
                " FROM ((([Company] T1 INNER JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [State] T4 ON T4.[StateID] = T1.[StateID])" + sDynWhereString + sWhereSep + "T1.[CompanyID] NOT IN ( " + "SELECT TOP " + startRow.ToString () + " T1.[CompanyID] " + " FROM ((([Company] T1 INNER JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [State] T4 ON T4.[StateID] = T1.[StateID])" + sDynWhereString + sDynOrderString + ")" + _
                sDynOrderString + ")" + _
                sDynOrderString
            End If
        Else
            scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyCode], T1.[CompanyName], T1.[CompanyTel], T3.[CompanyTypeDesc], T1.[CompanyAddress], T2.[SuburbName], T4.[StateName], T2.[SuburbPostcode], T1.[CompanyWebsite], T1.[CompanyPricingLevel], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyInactive], T1.[SuburbID], T1.[CompanyTypeID], T1.[StateID] FROM ((([Company] T1 INNER JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [State] T4 ON T4.[StateID] = T1.[StateID])" + _
            sDynWhereString + sDynOrderString
        End If
        ' When a transaction is set, the query runs on its connection and inside it; otherwise a
        ' plain read-only connection is used.
        If Not daCurrentTransaction Is Nothing Then
            connCompanySelect2 = dsDefault.GetReadOnlyExternalConnection (daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connCompanySelect2 = dsDefault.GetReadOnlyConnection ()
        End If
        cmCompanySelect2 = connCompanySelect2.GetCommand (scmdbuf, False)
        cmCompanySelect2.ErrorMask = Deklarit.Data.ErrorMask.RecordDoesNotExist
        ' The loop reads columns before calling Read, so it relies on FetchData leaving the reader
        ' on the first row and setting HasMoreRows.
        CompanySelect2 = cmCompanySelect2.FetchData
        Dim Counter1 As Integer
        Counter1 = 0
        ' Stops at maxRows rows or at the end of the data; the row limit is enforced both here and
        ' by TOP.
        While (cmCompanySelect2.HasMoreRows AndAlso (Counter1 <> maxRows))
            ' The IsNull field passed with each column is what the row assignments below test to
            ' decide between DBNull and the value.
            m__CompanyID = dsDefault.Db.GetInt32 (CompanySelect2, 0, m__CompanyIDIsNull)
            ' CompanyCode is the only column whose trailing spaces are trimmed.
            m__CompanyCode = dsDefault.Db.GetString (CompanySelect2, 1, m__CompanyCodeIsNull).TrimEnd (" "c)
            m__CompanyName = dsDefault.Db.GetString (CompanySelect2, 2, m__CompanyNameIsNull)
            m__CompanyTel = dsDefault.Db.GetString (CompanySelect2, 3, m__CompanyTelIsNull)
            m__CompanyTypeDesc = dsDefault.Db.GetString (CompanySelect2, 4, m__CompanyTypeDescIsNull)
            m__CompanyAddress = dsDefault.Db.GetString (CompanySelect2, 5, m__CompanyAddressIsNull)
            m__SuburbName = dsDefault.Db.GetString (CompanySelect2, 6, m__SuburbNameIsNull)
            m__StateName = dsDefault.Db.GetString (CompanySelect2, 7, m__StateNameIsNull)
            m__SuburbPostcode = dsDefault.Db.GetString (CompanySelect2, 8, m__SuburbPostcodeIsNull)
            m__CompanyWebsite = dsDefault.Db.GetString (CompanySelect2, 9, m__CompanyWebsiteIsNull)
            m__CompanyPricingLevel = dsDefault.Db.GetInt16 (CompanySelect2, 10, m__CompanyPricingLevelIsNull)
            m__CompanyTruckRunNo = dsDefault.Db.GetInt32 (CompanySelect2, 11, m__CompanyTruckRunNoIsNull)
            m__CompanyDeliveryPriority = dsDefault.Db.GetInt32 (CompanySelect2, 12, m__CompanyDeliveryPriorityIsNull)
            m__CompanyTerminalNo = dsDefault.Db.GetInt16 (CompanySelect2, 13, m__CompanyTerminalNoIsNull)
            m__CompanyInactive = dsDefault.Db.GetBoolean (CompanySelect2, 14, m__CompanyInactiveIsNull)
            m__SuburbID = dsDefault.Db.GetInt32 (CompanySelect2, 15, m__SuburbIDIsNull)
            m__CompanyTypeID = dsDefault.Db.GetInt16 (CompanySelect2, 16, m__CompanyTypeIDIsNull)
            m__StateID = dsDefault.Db.GetInt32 (CompanySelect2, 17, m__StateIDIsNull)
            m__SuburbName = dsDefault.Db.GetString (CompanySelect2, 6, m__SuburbNameIsNull)
            m__SuburbPostcode = dsDefault.Db.GetString (CompanySelect2, 8, m__SuburbPostcodeIsNull)
            m__CompanyTypeDesc = dsDefault.Db.GetString (CompanySelect2, 4, m__CompanyTypeDescIsNull)
            m__StateName = dsDefault.Db.GetString (CompanySelect2, 7, m__StateNameIsNull)
            ' NewCompanyRow creates a row with the Company table schema that is not yet in the
            ' table; IIf evaluates both branches, so the value is boxed even when DBNull is
            ' stored.
            rowCompany = CompanyViewSet.Company.NewCompanyRow
            rowCompany.Item ("CompanyID") = IIf (m__CompanyIDIsNull, Convert.DBNull, m__CompanyID)
            rowCompany.Item ("CompanyCode") = IIf (m__CompanyCodeIsNull, Convert.DBNull, m__CompanyCode)
            rowCompany.Item ("CompanyName") = IIf (m__CompanyNameIsNull, Convert.DBNull, m__CompanyName)
            rowCompany.Item ("CompanyTel") = IIf (m__CompanyTelIsNull, Convert.DBNull, m__CompanyTel)
            rowCompany.Item ("CompanyTypeDesc") = IIf (m__CompanyTypeDescIsNull, Convert.DBNull, m__CompanyTypeDesc)
            rowCompany.Item ("CompanyAddress") = IIf (m__CompanyAddressIsNull, Convert.DBNull, m__CompanyAddress)
            rowCompany.Item ("SuburbName") = IIf (m__SuburbNameIsNull, Convert.DBNull, m__SuburbName)
            rowCompany.Item ("StateName") = IIf (m__StateNameIsNull, Convert.DBNull, m__StateName)
            rowCompany.Item ("SuburbPostcode") = IIf (m__SuburbPostcodeIsNull, Convert.DBNull, m__SuburbPostcode)
            rowCompany.Item ("CompanyWebsite") = IIf (m__CompanyWebsiteIsNull, Convert.DBNull, m__CompanyWebsite)
            rowCompany.Item ("CompanyPricingLevel") = IIf (m__CompanyPricingLevelIsNull, Convert.DBNull, m__CompanyPricingLevel)
            rowCompany.Item ("CompanyTruckRunNo") = IIf (m__CompanyTruckRunNoIsNull, Convert.DBNull, m__CompanyTruckRunNo)
            rowCompany.Item ("CompanyDeliveryPriority") = IIf (m__CompanyDeliveryPriorityIsNull, Convert.DBNull, m__CompanyDeliveryPriority)
            rowCompany.Item ("CompanyTerminalNo") = IIf (m__CompanyTerminalNoIsNull, Convert.DBNull, m__CompanyTerminalNo)
            rowCompany.Item ("CompanyInactive") = IIf (m__CompanyInactiveIsNull, Convert.DBNull, m__CompanyInactive)
            ' Adds the row and accepts it, so loaded rows are Unchanged rather than pending
            ' inserts.
            AddRowCompany ()
            Counter1 = Counter1 + 1
            ' Read advances to the next record and returns False past the last one, which ends the
            ' loop.
            cmCompanySelect2.HasMoreRows = CompanySelect2.Read
        End While
        CompanySelect2.Close ()
        dsDefault.CloseConnection (connCompanySelect2)
        ' The store is rebuilt here as well, so a direct call to this public method also leaves a
        ' fresh DataStore.
        Cleanup ()
    End Sub


    ''' <summary>
    ''' Disposes the current DataStore and builds a new one from Configuration.ConnectionString;
    ''' connections obtained from the old store should not be used after this.
    ''' </summary>
    Protected Sub Cleanup ()
        dsDefault.Dispose ()
        dsDefault = New Deklarit.Data.DataStore (New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
    End Sub


    Private Sub AddRowCompany ()
        ' AddCompanyRow appends the prepared row to the Company table of the current target set.
        CompanyViewSet.Company.AddCompanyRow (rowCompany)
        ' Marks the row Unchanged so a later GetChanges or update pass does not treat loaded data
        ' as new.
        rowCompany.AcceptChanges ()

    End Sub


    ''' <summary>
    ''' Resets all per-run fields so that filter text, SQL fragments and column values from an
    ''' earlier Fill cannot leak into the next one.
    ''' </summary>
    Private Sub Initialize ()
        ' Takes the shared ResourceManager instance on each run.
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        AV8strComp = ""
        AV9intTruc = 0
        AV10intDel = 0
        AV11blnIna = False
        scmdbuf = ""
        sWhereString = ""
        m_RecordCount = 0
        sDynWhereString = ""
        sDynOrderString = ""
        sDynRevOrderString = ""
        sWhereSep = ""
        m__CompanyIDIsNull = False
        m__CompanyID = 0
        m__CompanyCodeIsNull = False
        m__CompanyCode = ""
        m__CompanyNameIsNull = False
        m__CompanyName = ""
        m__CompanyTelIsNull = False
        m__CompanyTel = ""
        m__CompanyTypeDescIsNull = False
        m__CompanyTypeDesc = ""
        m__CompanyAddressIsNull = False
        m__CompanyAddress = ""
        m__SuburbNameIsNull = False
        m__SuburbName = ""
        m__StateNameIsNull = False
        m__StateName = ""
        m__SuburbPostcodeIsNull = False
        m__SuburbPostcode = ""
        m__CompanyWebsiteIsNull = False
        m__CompanyWebsite = ""
        m__CompanyPricingLevelIsNull = False
        m__CompanyPricingLevel = 0
        m__CompanyTruckRunNoIsNull = False
        m__CompanyTruckRunNo = 0
        m__CompanyDeliveryPriorityIsNull = False
        m__CompanyDeliveryPriority = 0
        m__CompanyTerminalNoIsNull = False
        m__CompanyTerminalNo = 0
        m__CompanyInactiveIsNull = False
        m__CompanyInactive = False
        m__SuburbIDIsNull = False
        m__SuburbID = 0
        m__CompanyTypeIDIsNull = False
        m__CompanyTypeID = 0
        m__StateIDIsNull = False
        m__StateID = 0
        ' When no transaction has been set, the one in the thread's "_Deklarit_Transaction" data
        ' slot is picked up. Once set, it stays on this adapter for later calls until it has completed.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            ' GetNamedDataSlot finds the slot, allocating it if needed, and GetData returns
            ' Nothing when nothing was stored there, in which case Transaction stays Nothing.
            Transaction = CType (Threading.Thread.GetData (Threading.Thread.GetNamedDataSlot ("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub


#End Region


#Region " Class Property Declarations "

    ''' <summary>
    ''' One DataStore is built per adapter instance from Configuration.ConnectionString when the
    ''' instance is created; Cleanup disposes it and builds a new one.
    ''' </summary>
    Private dsDefault As Deklarit.Data.DataStore = New Deklarit.Data.DataStore (New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
    ''' <summary>
    ''' Assigned only by Initialize, so it is Nothing until the first Fill or FillPage.
    ''' </summary>
    Private resourceManager As System.Resources.ResourceManager
#End Region

End Class

''' <summary>
''' Streams the unpaged company view through an IDataReader instead of copying rows into a DataSet;
''' the instance owns its store, connection and reader until Dispose.
''' </summary>
Public Class CompanyViewDataReader
    Implements IDisposable

#Region " Class Member Declarations "
    Private scmdbuf As String
    Private sWhereString As String
    Private m_Disposed As Boolean
    Private dsDefault As Deklarit.Data.DataStore
    Private connDefault As Deklarit.Data.ReadWriteConnection
    Private cmCompanySelect3 As Deklarit.Data.ReadWriteCommand
    Private CompanySelect3 As System.Data.IDataReader
#End Region

#Region " Class Methods "
    ''' <summary>
    ''' Prepares a fresh DataStore for each Open, so one instance can be opened again after an
    ''' earlier use.
    ''' </summary>
    Private Sub init_reader ()
        ' Releases the previous reader, connection and store first; if Dispose already ran,
        ' m_Disposed is True and this call does nothing.
        If dsDefault IsNot Nothing Then Dispose ()
        Initialize ()
        dsDefault = New Deklarit.Data.DataStore (New Deklarit.Data.SqlServerHandler, Configuration.ConnectionString)
        m_Disposed = False
    End Sub
    Public Function Open (strCompanyName As String, intTruckRunNo As Short, intDeliveryPriority As Short, blnInactive As Boolean) As System.Data.IDataReader
        init_reader ()
        ' Uses a read-write connection and no transaction, unlike the adapter, which reads through
        ' read-only connections or its Transaction.
        connDefault = dsDefault.GetReadWriteConnection
        ' Same columns, joins and filters as the adapter's unpaged query, with no paging or row
        ' limit.
        scmdbuf = "SELECT T1.[CompanyID], T1.[CompanyCode], T1.[CompanyName], T1.[CompanyTel], T3.[CompanyTypeDesc], T1.[CompanyAddress], T2.[SuburbName], T4.[StateName], T2.[SuburbPostcode], T1.[CompanyWebsite], T1.[CompanyPricingLevel], T1.[CompanyTruckRunNo], T1.[CompanyDeliveryPriority], T1.[CompanyTerminalNo], T1.[CompanyInactive], T1.[SuburbID], T1.[CompanyTypeID], T1.[StateID] FROM ((([Company] T1 INNER JOIN [Suburb] T2 ON T2.[SuburbID] = T1.[SuburbID]) LEFT JOIN [CompanyType] T3 ON T3.[CompanyTypeID] = T1.[CompanyTypeID]) INNER JOIN [State] T4 ON T4.[StateID] = T1.[StateID])"
        scmdbuf = scmdbuf + " WHERE (T1.[CompanyInactive] = " + CType (IIf (blnInactive, "1", "0"), String) + ")"
        sWhereString = ""
        ' Filters follow the adapter's rules: an empty name or a zero number skips that condition,
        ' and the inactive flag is always applied.
        If (strCompanyName.Length <> 0) Then
            sWhereString = sWhereString + " and (T1.[CompanyName] like '%' + '" + Deklarit.Utils.StringUtil.PadRight (Deklarit.Utils.StringUtil.RTrim (Deklarit.Utils.StringUtil.StringReplace (strCompanyName, "'", "''")), 50, "%") + "' + '%')"
        End If
        If (intTruckRunNo <> 0) Then
            sWhereString = sWhereString + " and (T1.[CompanyTruckRunNo] = " + Deklarit.Utils.StringUtil.Str (intTruckRunNo, 2, 0) + ")"
        End If
        If (intDeliveryPriority <> 0) Then
            sWhereString = sWhereString + " and (T1.[CompanyDeliveryPriority] = " + Deklarit.Utils.StringUtil.Str (intDeliveryPriority, 4, 0) + ")"
        End If
        scmdbuf = scmdbuf + sWhereString
        scmdbuf = scmdbuf + ""
        cmCompanySelect3 = connDefault.GetCommand (scmdbuf, False)
        cmCompanySelect3.ErrorMask = Deklarit.Data.ErrorMask.RecordDoesNotExist
        ' CommandBehavior.CloseConnection makes closing the returned reader also close its
        ' connection; Dispose or Close on this object is still needed to dispose the DataStore.
        CompanySelect3 = cmCompanySelect3.ExecuteReader (CommandBehavior.CloseConnection)
        Return CompanySelect3
    End Function
    ''' <summary>
    ''' Runs only once per Open because of m_Disposed. The nested Try/Finally blocks make sure the
    ''' connection is closed and the store disposed even if closing the reader throws.
    ''' </summary>
    Public Sub Dispose () Implements System.IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            Try
                If CompanySelect3 IsNot Nothing Then CompanySelect3.Close ()
            Finally
                Try
                    If connDefault IsNot Nothing Then connDefault.Close ()
                Finally
                    Cleanup ()
                End Try
            End Try
        End If
    End Sub
    ' Friendly version of Dispose
    Public Sub Close ()
        ' Same effect as Dispose, for callers who prefer Close.
        Dispose ()
    End Sub
    Protected Sub Cleanup ()
        ' Disposes the store but leaves the field set, which is why init_reader's Nothing check
        ' still sees an old store and calls Dispose, a call that m_Disposed turns into a no-op.
        If dsDefault IsNot Nothing Then dsDefault.Dispose ()
    End Sub
    ''' <summary>
    ''' Clears the query text fields and the disposed flag before a new Open builds its statement.
    ''' </summary>
    Private Sub Initialize ()
        m_Disposed = False
        scmdbuf = ""
        sWhereString = ""
    End Sub
#End Region

End Class
