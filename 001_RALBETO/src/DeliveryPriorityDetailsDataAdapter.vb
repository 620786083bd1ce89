' Loads active companies, joined with their company type, state and suburb, into the Company table
' of a DeliveryPriorityDetailsDataSet, either all at once or one page at a time, and counts the
' same rows. Callers set Filter and Order first. Each Fill or FillPage then rebuilds the ORDER BY
' text, resets the per-column fields in Initialize, and builds a SELECT in executePrivate. Every
' row is copied through the m_ fields into rowCompany and added to the set. An untyped DataSet is
' served by filling a new typed set and merging it in. The DataStore in dsDefault is disposed and
' replaced after each fill, and a transaction, when present, comes from Transaction or from the
' thread's named slot.
Imports Deklarit.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Data.OleDb

''' <summary>
''' Filter, order, transaction, current row and column values all live in instance fields, so one
''' instance cannot run two fills at the same time. Because it derives from MarshalByRefObject,
''' calls made across an application-domain boundary reach this one instance through a proxy.
''' </summary>
Public Class DeliveryPriorityDetailsDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter, IDeliveryPriorityDetailsDataAdapter

    'Constructors
    Public Sub New()
        ' Each instance opens its own DataStore for the configured connection string. Order starts
        ' as an empty list, so orderString is empty until OrderAttribute items are added.
        dsDefault = New DataStore(New SqlServerHandler(), RALBETO.Configuration.ConnectionString)
        Init_order_Company()
        orderString = GetOrderString(Order)
    End Sub

    'IDataAdapter Member Functions
    ' Summary for Transaction
    Public Property Transaction() As System.Data.IDbTransaction
        Get
            Return Me.daCurrentTransaction
        End Get
        Set(ByVal Value As System.Data.IDbTransaction)
            Me.daCurrentTransaction = Value
        End Set
    End Property
    ''' <summary>
    ''' When set, executePrivate reads through this transaction's connection. Initialize replaces it
    ''' from the thread slot only while it is Nothing or has no connection.
    ''' </summary>
    Private daCurrentTransaction As System.Data.IDbTransaction

    Public Property Order() As System.Collections.ArrayList
        Get
            Return Me.orderArray
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            Me.orderArray = Value
        End Set
    End Property
    ''' <summary>
    ''' Items must be OrderAttribute instances, since GetOrderString casts each one. The list is
    ''' read again at every Fill and FillPage, so edits after construction apply on the next call.
    ''' Setting Order to Nothing makes the next fill fail on ListOrder.Count.
    ''' </summary>
    Private orderArray As System.Collections.ArrayList


    ''' <summary>
    ''' Trace for [CompanyName ascending, CompanyID descending]: the first item adds " ORDER BY
    ''' T1.[CompanyName]" and the second adds ",  T1.[CompanyID] DESC". An empty list returns an
    ''' empty string, so the queries end with no ORDER BY.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As System.Collections.ArrayList) As String

        ' Declaring variables
        Dim strOrderSQL, strTempOrder As String
        Dim oaOrder As OrderAttribute

        strOrderSQL = ""
        strTempOrder = ""

        If ListOrder.Count > 0 Then strTempOrder = " ORDER BY "
        For Each oaOrder In ListOrder
            If oaOrder.OrderAttributeAscending = True Then
                strOrderSQL = strOrderSQL & strTempOrder & " " & _
                        oaOrder.OrderAttributeString
            Else
                strOrderSQL = strOrderSQL & strTempOrder & " " & _
                        oaOrder.OrderAttributeString & " DESC"
            End If
            ' Only the first item is preceded by ORDER BY; every later one is preceded by a comma.
            strTempOrder = ", "
        Next

        Return strOrderSQL
    End Function

    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            ' The setter discards its value, so this always reports Passthrough.
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property

    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            ' The setter discards its value, so this always reports Ignore.
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property

    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            ' A new empty collection is built on every call, so mappings added to it are not kept.
            Dim mappings As New System.Data.Common.DataTableMappingCollection()
            Return mappings
        End Get
    End Property

    ''' <summary>
    ''' No database schema is read and schemaType is ignored. The dataset's existing tables are
    ''' returned as an array, which is empty when the dataset has no tables because ReDim runs to
    ''' -1.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema

        Dim dataTables As System.Data.DataTable()
        ReDim dataTables(dataSet.Tables.Count - 1)
        dataSet.Tables.CopyTo(dataTables, 0)
        Return dataTables

    End Function


    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        ' Writing back is not supported: every call throws.
        Throw New System.InvalidOperationException()
    End Function

    Private fillDataParameters() As System.Data.SqlClient.SqlParameter

    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        ' The fill queries take no parameters, so an empty array is created once and then returned
        ' on every call.
        If fillDataParameters Is Nothing Then
            ReDim fillDataParameters(-1)
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' The set currently being filled. executePrivate and AddRowCompany write into whatever this
    ''' field points to.
    ''' </summary>
    Private DeliveryPriorityDetailsSet As DeliveryPriorityDetailsDataSet

    ''' <summary>
    ''' Returns 0 on both paths, not a row count. GetRecordCount gives a count, with Filter
    ''' applied.
    ''' </summary>
    Public Overloads Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill

        ' TryCast yields Nothing instead of throwing when the dataset is not the typed class, and
        ' that selects the merge path below.
        Me.DeliveryPriorityDetailsSet = TryCast(dataSet, DeliveryPriorityDetailsDataSet)

        If (Not (Me.DeliveryPriorityDetailsSet Is Nothing)) Then

            ' if a typed data set was passed in we call the typed Fill method
            Return Me.Fill(Me.DeliveryPriorityDetailsSet)

        Else

            ' otherwise we fill a new typed data set, and merge in the results
            Me.DeliveryPriorityDetailsSet = New DeliveryPriorityDetailsDataSet()
            Me.Fill(Me.DeliveryPriorityDetailsSet)
            ' Merge copies the Company table and its rows into the caller's dataset.
            dataSet.Merge(Me.DeliveryPriorityDetailsSet)
            Return 0

        End If

    End Function

    ''' <summary>
    ''' Explicit interface implementation that forwards to the public untyped Fill.
    ''' </summary>
    Private Function IDeliveryPriorityDetailsDataAdapter_Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements IDeliveryPriorityDetailsDataAdapter.Fill
        Return Fill(dataSet)
    End Function

    ''' <summary>
    ''' Uses the same dispatch as the untyped Fill, but skips startRow rows and returns at most
    ''' maxRows. The untyped path merges the result and returns 0.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDeliveryPriorityDetailsDataAdapter.FillPage

        ' cast data set to derived class
        Me.DeliveryPriorityDetailsSet = TryCast(dataSet, DeliveryPriorityDetailsDataSet)

        ' if a typed data set was passed in
        ' then, we call the overloaded FillPage method, passing in the typed data set
        If (Not (Me.DeliveryPriorityDetailsSet Is Nothing)) Then

            Return Me.FillPage(Me.DeliveryPriorityDetailsSet, startRow, maxRows)

        Else

            ' otherwise, we will create a DeliveryPriorityDetailsDataSet typed data set
            ' and merge the results into the data set passed
            ' to the function call

            ' create a DeliveryPriorityDetailsDataSet dataset
            Me.DeliveryPriorityDetailsSet = New DeliveryPriorityDetailsDataSet()

            ' call the typed FillPage Function and merge the result in the function call parameter
            Me.FillPage(Me.DeliveryPriorityDetailsSet, startRow, maxRows)
            dataSet.Merge(Me.DeliveryPriorityDetailsSet)
            Return 0

        End If

    End Function

    ' IDeliveryPriorityDetailsDataAdapter Member Functions
    ' Summary for Fill

    Public Overridable Overloads Function Fill(ByVal dataSet As DeliveryPriorityDetailsDataSet) As Integer Implements IDeliveryPriorityDetailsDataAdapter.Fill

        ' Set the private dataset member to be this dataset
        Me.DeliveryPriorityDetailsSet = dataSet

        ' Assign Current Row for Company table
        Me.rowCompany = Me.DeliveryPriorityDetailsSet.Company.NewCompanyRow()

        ' Initialize runs first so the transaction and column fields are fresh. Passing -1 as
        ' maxRows tells executePrivate to read every row.
        Initialize()
        orderString = GetOrderString(Order)
        Try
            Me.executePrivate(0, -1)
        Finally
            ' Running Cleanup in Finally replaces the DataStore even when the query or a row add
            ' throws.
            Me.Cleanup()
        End Try
        Return 0

    End Function

    ' Summary for FillPage

    Public Overridable Overloads Function FillPage(ByVal dataSet As DeliveryPriorityDetailsDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDeliveryPriorityDetailsDataAdapter.FillPage

        ' Set the private dataset member to be this dataset
        Me.DeliveryPriorityDetailsSet = dataSet

        ' Assign Current Row for Company table
        Me.rowCompany = Me.DeliveryPriorityDetailsSet.Company.NewCompanyRow()

        Initialize()
        orderString = GetOrderString(Order)
        Try
            ' The paging values pass straight through. For example, startRow 20 with maxRows 10
            ' returns rows 21 to 30 of the ordered result.
            Me.executePrivate(startRow, maxRows)
        Finally
            Me.Cleanup()
        End Try
        Return 0

    End Function

    ' Summary for GetRecordCount

    Public Overridable Function GetRecordCount() As Integer Implements IDeliveryPriorityDetailsDataAdapter.GetRecordCount

        ' Runs a separate COUNT query on every call; the value is not cached between calls.
        Return GetInternalRecordCount()

    End Function

    ''' <summary>
    ''' Counts active companies with the same joins and Filter as the data query, so a Fill returns
    ''' this many rows. Transaction is not applied here.
    ''' </summary>
    Private Function GetInternalRecordCount() As Integer

        ' Create an instance of the Command and a data reader
        connCompanySelect1 = dsDefault.GetReadOnlyConnection()
        ' Cleared first so the Finally block closes only a reader that FetchData actually
        ' returned.
        CompanySelect1 = Nothing
        Try
            ' The INNER JOINs drop companies whose StateID or SuburbID has no matching row, while
            ' the LEFT JOIN keeps companies with no CompanyType. Order is not applied because it
            ' cannot change a count.
            cmCompanySelect1 = connCompanySelect1.GetCommand( _
                "SELECT COUNT(*)" & _
                " FROM ((([Company] T1" & _
                " LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID])" & _
                " INNER JOIN [State] T3 ON T3.[StateID] = T1.[StateID])" & _
                " INNER JOIN [Suburb] T4 ON T4.[SuburbID] = T1.[SuburbID])" & _
                " WHERE " & Me.filterString & " T1.[CompanyInactive] = 0 ", _
                False)
            Me.cmCompanySelect1.ErrorMask = CType(1, ErrorMask)
            CompanySelect1 = cmCompanySelect1.FetchData()
            ' A DBNull count is turned into 0.
            If CompanySelect1.IsDBNull(0) Then
                m_RecordCount = 0
            Else
                m_RecordCount = CompanySelect1.GetInt32(0)
            End If
        Finally
            If Not (CompanySelect1 Is Nothing) Then CompanySelect1.Close()
            ' The connection is closed even when the command fails. Unlike the fill path, the
            ' DataStore is not replaced here.
            dsDefault.CloseConnection(Me.connCompanySelect1)
        End Try

        Return m_RecordCount
    End Function


    ''' <summary>
    ''' Builds one of three SELECTs, reads the rows into the typed set, then releases the reader,
    ''' the connection and the DataStore. Initialize must have run and DeliveryPriorityDetailsSet
    ''' must be set beforehand, because rows go into that set.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        If Not (daCurrentTransaction Is Nothing) Then
            ' With a transaction, the connection is obtained from the transaction's own
            ' connection; otherwise a read-only connection comes from dsDefault.
            Me.connCompanySelect2 = Me.dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, Me.daCurrentTransaction)
        Else
            Me.connCompanySelect2 = Me.dsDefault.GetReadOnlyConnection()
        End If

        ' Initialize the command (embedding an order clause if it is available)
        If maxRows >= 0 Then
            If startRow = 0 Then
                ' For the first page a plain TOP n is enough. filterString sits directly before
                ' the inactive test; if Filter was never set it is Nothing, which VB concatenation
                ' treats as empty.
                Me.scmdbuf = "SELECT TOP " & maxRows.ToString() & _
                             "  T1.[CompanyID]," & _
                             " T1.[CompanyCode]," & _
                             " T1.[CompanyName]," & _
                             " T1.[CompanyAddress]," & _
                             " T1.[SuburbID]," & _
                             " T4.[SuburbName]," & _
                             " T4.[SuburbPostcode]," & _
                             " T1.[StateID]," & _
                             " T3.[StateName]," & _
                             " T2.[CompanyTypeDesc]," & _
                             " T1.[CompanyTruckRunNo]," & _
                             " T1.[CompanyDeliveryPriority]," & _
                             " T1.[CompanyCreditDays]," & _
                             " T1.[CompanyInactive]," & _
                             " T1.[CompanyTypeID]" & _
                             " FROM ((([Company] T1" & _
                             " LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID])" & _
                             " INNER JOIN [State] T3 ON T3.[StateID] = T1.[StateID])" & _
                             " INNER JOIN [Suburb] T4 ON T4.[SuburbID] = T1.[SuburbID])" & _
                             " WHERE " & Me.filterString & " T1.[CompanyInactive] = 0" & Me.orderString & ""

            Else ' startRow > 0
                ' Later pages nest three queries. The innermost takes the first startRow IDs in
                ' order, the middle one takes the next maxRows IDs not among them, and the outer
                ' one fetches full rows for those IDs and orders them again. Pages follow a fixed
                ' sequence only when Order is non-empty, because TOP without ORDER BY picks rows
                ' in no defined order.
                Me.scmdbuf = "SELECT" & _
                             " T1.[CompanyID]," & _
                             " T1.[CompanyCode]," & _
                             " T1.[CompanyName]," & _
                             " T1.[CompanyAddress]," & _
                             " T1.[SuburbID]," & _
                             " T4.[SuburbName]," & _
                             " T4.[SuburbPostcode]," & _
                             " T1.[StateID]," & _
                             " T3.[StateName]," & _
                             " T2.[CompanyTypeDesc]," & _
                             " T1.[CompanyTruckRunNo]," & _
                             " T1.[CompanyDeliveryPriority]," & _
                             " T1.[CompanyCreditDays]," & _
                             " T1.[CompanyInactive]," & _
                             " T1.[CompanyTypeID]" & _
                             " FROM ((([Company] T1" & _
                             " LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID])" & _
                             " INNER JOIN [State] T3 ON T3.[StateID] = T1.[StateID])" & _
                             " INNER JOIN [Suburb] T4 ON T4.[SuburbID] = T1.[SuburbID])" & _
                             " WHERE T1.[CompanyID] IN (" & _
                             " SELECT TOP " & maxRows.ToString() & _
                             " T1.[CompanyID] " & _
                             " FROM ((([Company] T1" & _
                             " LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID])" & _
                             " INNER JOIN [State] T3 ON T3.[StateID] = T1.[StateID])" & _
                             " INNER JOIN [Suburb] T4 ON T4.[SuburbID] = T1.[SuburbID])" & _
                             " WHERE " & Me.filterString & " T1.[CompanyInactive] = 0 AND T1.[CompanyID] NOT IN (" & _
                             " SELECT TOP " & startRow.ToString() & _
                             " T1.[CompanyID] " & _
                             " FROM ((([Company] T1" & _
                             " LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID])" & _
                             " INNER JOIN [State] T3 ON T3.[StateID] = T1.[StateID])" & _
                             " INNER JOIN [Suburb] T4 ON T4.[SuburbID] = T1.[SuburbID])" & _
                             " WHERE " & Me.filterString & " T1.[CompanyInactive] = 0" & Me.orderString & ")" & Me.orderString & _
                             ")" & Me.orderString & ""
            End If
        Else
            ' A negative maxRows uses no TOP and returns every active matching row.
            Me.scmdbuf = "SELECT" & _
                         " T1.[CompanyID]," & _
                         " T1.[CompanyCode]," & _
                         " T1.[CompanyName]," & _
                         " T1.[CompanyAddress]," & _
                         " T1.[SuburbID]," & _
                         " T4.[SuburbName]," & _
                         " T4.[SuburbPostcode]," & _
                         " T1.[StateID]," & _
                         " T3.[StateName]," & _
                         " T2.[CompanyTypeDesc]," & _
                         " T1.[CompanyTruckRunNo]," & _
                         " T1.[CompanyDeliveryPriority]," & _
                         " T1.[CompanyCreditDays]," & _
                         " T1.[CompanyInactive]," & _
                         " T1.[CompanyTypeID]" & _
                         " FROM ((([Company] T1" & _
                         " LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID])" & _
                         " INNER JOIN [State] T3 ON T3.[StateID] = T1.[StateID])" & _
                         " INNER JOIN [Suburb] T4 ON T4.[SuburbID] = T1.[SuburbID])" & _
                         " WHERE " & Me.filterString & " T1.[CompanyInactive] = 0" & Me.orderString & " "
        End If

        ' Create an instance of the Command and a data reader
        cmCompanySelect2 = connCompanySelect2.GetCommand(scmdbuf, False)
        ' The ordinals 0 to 14 read below follow the column order of each SELECT above, so a
        ' change to one list needs the same change in the others.
        Me.cmCompanySelect2.ErrorMask = CType(1, ErrorMask)
        CompanySelect2 = cmCompanySelect2.FetchData()

        ' Retrieve records (up to maxRows, if it is not negative)
        Dim recordCount As Integer = 0
        ' recordCount never equals a negative maxRows, so in that case the loop runs until the
        ' reader is exhausted; with maxRows 0 no row is added.
        While cmCompanySelect2.HasMoreRows AndAlso (recordCount <> maxRows)

            ' Populate each of the attributes in the Company table
            Me.m_CompanyID = dsDefault.Db.GetInt32(CompanySelect2, 0, Me.m__CompanyIDIsNull)
            ' Only the code has its trailing spaces trimmed; the other strings keep theirs.
            m_CompanyCode = dsDefault.Db.GetString(CompanySelect2, 1, Me.m__CompanyCodeIsNull).TrimEnd(" "c)
            m_CompanyName = dsDefault.Db.GetString(CompanySelect2, 2, Me.m__CompanyNameIsNull)
            m_CompanyAddress = dsDefault.Db.GetString(CompanySelect2, 3, Me.m__CompanyAddressIsNull)
            m_SuburbID = dsDefault.Db.GetInt32(CompanySelect2, 4, Me.m__SuburbIDIsNull)
            m_SuburbName = dsDefault.Db.GetString(CompanySelect2, 5, Me.m__SuburbNameIsNull)
            m_SuburbPostcode = dsDefault.Db.GetString(CompanySelect2, 6, Me.m__SuburbPostcodeIsNull)
            m_StateID = dsDefault.Db.GetInt32(CompanySelect2, 7, Me.m__StateIDIsNull)
            m_StateName = dsDefault.Db.GetString(CompanySelect2, 8, Me.m__StateNameIsNull)
            m_CompanyTypeDesc = dsDefault.Db.GetString(CompanySelect2, 9, Me.m__CompanyTypeDescIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(CompanySelect2, 10, Me.m__CompanyTruckRunNoIsNull)
            m_CompanyDeliveryPriority = dsDefault.Db.GetInt32(CompanySelect2, 11, Me.m__CompanyDeliveryPriorityIsNull)
            m_CompanyCreditDays = dsDefault.Db.GetString(CompanySelect2, 12, Me.m__CompanyCreditDaysIsNull)
            m_CompanyInactive = dsDefault.Db.GetBoolean(CompanySelect2, 13, Me.m__CompanyInactiveIsNull)
            m_CompanyTypeID = dsDefault.Db.GetInt16(CompanySelect2, 14, Me.m__CompanyTypeIDIsNull)

            ' Populate all columns given for any subselect columns
            m_CompanyTypeDesc = dsDefault.Db.GetString(CompanySelect2, 9, Me.m__CompanyTypeDescIsNull)
            m_StateName = dsDefault.Db.GetString(CompanySelect2, 8, Me.m__StateNameIsNull)
            m_SuburbName = dsDefault.Db.GetString(CompanySelect2, 5, Me.m__SuburbNameIsNull)
            m_SuburbPostcode = dsDefault.Db.GetString(CompanySelect2, 6, Me.m__SuburbPostcodeIsNull)

            ' Populate the current row in the result dataset
            rowCompany = Me.DeliveryPriorityDetailsSet.Company.NewCompanyRow()

            ' Each column gets DBNull when its IsNull flag is set, and the value read above
            ' otherwise.
            rowCompany("CompanyID") = IIf(Me.m__CompanyIDIsNull, System.Convert.DBNull, Me.m_CompanyID)
            rowCompany("CompanyCode") = IIf(Me.m__CompanyCodeIsNull, System.Convert.DBNull, Me.m_CompanyCode)
            rowCompany("CompanyName") = IIf(Me.m__CompanyNameIsNull, System.Convert.DBNull, Me.m_CompanyName)
            rowCompany("CompanyAddress") = IIf(Me.m__CompanyAddressIsNull, System.Convert.DBNull, Me.m_CompanyAddress)
            rowCompany("SuburbID") = IIf(Me.m__SuburbIDIsNull, System.Convert.DBNull, Me.m_SuburbID)
            rowCompany("SuburbName") = IIf(Me.m__SuburbNameIsNull, System.Convert.DBNull, Me.m_SuburbName)
            rowCompany("SuburbPostcode") = IIf(Me.m__SuburbPostcodeIsNull, System.Convert.DBNull, Me.m_SuburbPostcode)
            rowCompany("StateID") = IIf(Me.m__StateIDIsNull, System.Convert.DBNull, Me.m_StateID)
            rowCompany("StateName") = IIf(Me.m__StateNameIsNull, System.Convert.DBNull, Me.m_StateName)
            rowCompany("CompanyTypeDesc") = IIf(Me.m__CompanyTypeDescIsNull, System.Convert.DBNull, Me.m_CompanyTypeDesc)
            rowCompany("CompanyTruckRunNo") = IIf(Me.m__CompanyTruckRunNoIsNull, System.Convert.DBNull, Me.m_CompanyTruckRunNo)
            rowCompany("CompanyDeliveryPriority") = IIf(Me.m__CompanyDeliveryPriorityIsNull, System.Convert.DBNull, Me.m_CompanyDeliveryPriority)
            rowCompany("CompanyCreditDays") = IIf(Me.m__CompanyCreditDaysIsNull, System.Convert.DBNull, Me.m_CompanyCreditDays)
            rowCompany("CompanyInactive") = IIf(Me.m__CompanyInactiveIsNull, System.Convert.DBNull, Me.m_CompanyInactive)
            Me.AddRowCompany()

            ' Accept all changes and increment the record number
            recordCount += 1

            'Move to next row in Company
            cmCompanySelect2.HasMoreRows = CompanySelect2.Read()
        End While

        ' Dispose of the data reader and the connection to the database
        CompanySelect2.Close()
        dsDefault.CloseConnection(connCompanySelect2)

        ' Call the cleanup function
        Cleanup()

    End Sub

    ''' <summary>
    ''' Disposes the DataStore and at once creates a new one for the same connection string, so the
    ''' adapter stays usable. executePrivate calls this, and Fill and FillPage call it again in
    ''' Finally, so an exception mid-read still leaves a fresh store.
    ''' </summary>
    Protected Sub Cleanup()

        ' Dispose the dataStore object
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler(), RALBETO.Configuration.ConnectionString)

    End Sub

    Private Sub AddRowCompany()
        Me.DeliveryPriorityDetailsSet.Company.AddCompanyRow(Me.rowCompany)
        ' AcceptChanges marks each row Unchanged, so GetChanges on the filled set reports no
        ' pending additions.
        Me.rowCompany.AcceptChanges()
    End Sub

    'This function sets the criteria to filter on
    ' Summary for Filter
    Public Property Filter() As String Implements IDeliveryPriorityDetailsDataAdapter.Filter
        Get
            Return Me.filterCondition
        End Get

        Set(ByVal Value As String)
            Me.filterCondition = Value
            ' The raw condition is kept for the getter. QueryHelper.AddFilterString's result is
            ' cached in filterString, which every query, including the count, places directly in
            ' front of the inactive test.
            Me.filterString = QueryHelper.AddFilterString(Me.filterCondition)
        End Set
    End Property

    Private Sub Init_order_Company()

        Order = New System.Collections.ArrayList

    End Sub


    ' Summary for GetAttributeName
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        ' Indexes attributeNames by the enum value; for example, Attribute.StateName (8) gives
        ' T3.[StateName].
        Return attributeNames(attribute)
    End Function

    ' SUMMARY FOR The INITIALIZE FUNCTION
    Private Sub Initialize()

        ' Resets the record count, the command text, and every column value and IsNull flag, so
        ' nothing from a previous fill carries into the next.
        resourceManager = Deklarit.Utils.ResourceManager.Instance

        m_RecordCount = 0

        scmdbuf = ""

        ' Handle Null values for each column in the CompanySubSelect and Company tables
        m__CompanyIDIsNull = False
        m_CompanyID = 0
        m__CompanyCodeIsNull = False
        m_CompanyCode = ""
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__CompanyAddressIsNull = False
        m_CompanyAddress = ""
        m__SuburbIDIsNull = False
        m_SuburbID = 0
        m__SuburbNameIsNull = False
        m_SuburbName = ""
        m__SuburbPostcodeIsNull = False
        m_SuburbPostcode = ""
        m__StateIDIsNull = False
        m_StateID = 0
        m__StateNameIsNull = False
        m_StateName = ""
        m__CompanyTypeDescIsNull = False
        m_CompanyTypeDesc = ""
        m__CompanyTruckRunNoIsNull = False
        m_CompanyTruckRunNo = 0
        m__CompanyDeliveryPriorityIsNull = False
        m_CompanyDeliveryPriority = 0
        m__CompanyCreditDaysIsNull = False
        m_CompanyCreditDays = ""
        m__CompanyInactiveIsNull = False
        m_CompanyInactive = False
        m__CompanyTypeIDIsNull = False
        m_CompanyTypeID = 0

        ' A transaction found in the thread's named slot is stored in Transaction and reused by
        ' later fills on this instance until it has completed; while none is found, the slot is read
        ' again on each fill.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = CType( _
            System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), _
            System.Data.IDbTransaction)
        End If

    End Sub


    ' Summary for The OrderAttribute Class
    Public Class OrderAttribute

        ''' <summary>
        ''' The SQL column expression is resolved once here, so GetOrderString only joins stored
        ''' strings.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute, _
                       ByVal orderAttributeAscending As Boolean)

            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)

        End Sub

        ''' <summary>
        ''' Ascending is the default.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)

            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)

        End Sub

        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

    End Class

    ' Summary for Attribute
    Public Enum Attribute
        ''' <summary>
        ''' Each value is an index into attributeNames, so both lists must stay in the same order.
        ''' CompanyTypeID has no member and so cannot be ordered on.
        ''' </summary>
        CompanyID = 0
        CompanyCode = 1
        CompanyName = 2
        CompanyAddress = 3
        SuburbID = 4
        SuburbName = 5
        SuburbPostcode = 6
        StateID = 7
        StateName = 8
        CompanyTypeDesc = 9
        CompanyTruckRunNo = 10
        CompanyDeliveryPriority = 11
        CompanyCreditDays = 12
        CompanyInactive = 13
    End Enum

    ' Define the filter expression and variable for the Filter Property
    Private filterCondition As String
    ''' <summary>
    ''' Nothing until Filter is set.
    ''' </summary>
    Private filterString As String
    Private filterStringCond As String

    ''' <summary>
    ''' Rebuilt from Order at construction and again at every fill.
    ''' </summary>
    Private orderString As String

    ' Summary for the current Company row
    Private rowCompany As DeliveryPriorityDetailsDataSet.CompanyRow

    ' declare members for each column in the table or view
    Private m_RecordCount As Integer
    ''' <summary>
    ''' Holds the SQL text that executePrivate built most recently.
    ''' </summary>
    Private scmdbuf As String


    ''' <summary>
    ''' Each column has a value field and an IsNull flag; the flag decides whether the row gets
    ''' DBNull.
    ''' </summary>
    Private m__CompanyIDIsNull As Boolean
    Private m_CompanyID As Integer
    Private m__CompanyCodeIsNull As Boolean
    Private m_CompanyCode As String
    Private m__CompanyNameIsNull As Boolean
    Private m_CompanyName As String
    Private m__CompanyAddressIsNull As Boolean
    Private m_CompanyAddress As String
    Private m__SuburbIDIsNull As Boolean
    Private m_SuburbID As Integer
    Private m__SuburbNameIsNull As Boolean
    Private m_SuburbName As String
    Private m__SuburbPostcodeIsNull As Boolean
    Private m_SuburbPostcode As String
    Private m__StateIDIsNull As Boolean
    Private m_StateID As Integer
    Private m__StateNameIsNull As Boolean
    Private m_StateName As String
    Private m__CompanyTypeDescIsNull As Boolean
    Private m_CompanyTypeDesc As String
    Private m__CompanyTruckRunNoIsNull As Boolean
    Private m_CompanyTruckRunNo As Integer
    Private m__CompanyDeliveryPriorityIsNull As Boolean
    Private m_CompanyDeliveryPriority As Integer
    Private m__CompanyCreditDaysIsNull As Boolean
    Private m_CompanyCreditDays As String
    Private m__CompanyInactiveIsNull As Boolean
    Private m_CompanyInactive As Boolean
    Private m__CompanyTypeIDIsNull As Boolean
    Private m_CompanyTypeID As Int16

    ' Summary for The resourceManager object
    Private resourceManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Indexed by Attribute. These strings are inserted into ORDER BY, so the aliases T1 to T4 must
    ''' match those in the FROM clauses.
    ''' </summary>
    Private Shared attributeNames() As String = { _
        "T1.[CompanyID]", _
        "T1.[CompanyCode]", _
        "T1.[CompanyName]", _
        "T1.[CompanyAddress]", _
        "T1.[SuburbID]", _
        "T4.[SuburbName]", _
        "T4.[SuburbPostcode]", _
        "T1.[StateID]", _
        "T3.[StateName]", _
        "T2.[CompanyTypeDesc]", _
        "T1.[CompanyTruckRunNo]", _
        "T1.[CompanyDeliveryPriority]", _
        "T1.[CompanyCreditDays]", _
        "T1.[CompanyInactive]"}

    ''' <summary>
    ''' Replaced by Cleanup after every fill.
    ''' </summary>
    Private dsDefault As DataStore
    ''' <summary>
    ''' The Select1 fields serve the count query and the Select2 fields serve the data query.
    ''' </summary>
    Private connCompanySelect1 As ReadOnlyConnection
    Private cmCompanySelect1 As ReadOnlyCommand
    Private CompanySelect1 As IDataReader
    Private connCompanySelect2 As ReadOnlyConnection
    Private cmCompanySelect2 As ReadOnlyCommand
    Private CompanySelect2 As IDataReader

End Class
