' Reads product exception rows for one company, each joined with its product's PLU code and
' description, into a typed CompanyExceptionsDataSet, and counts them; the adapter only reads, and
' Update throws. Typed Fill and FillPage store the filter values after Initialize resets state,
' then executePrivate builds the SQL text, opens a connection (the current transaction's when one
' is set) and copies each record into the dataset. The parameterless-filter Fill and FillPage
' overloads take their values from the array that GetFillParameters creates and caches, so that
' array must be requested and given values first. Each fill ends with Cleanup, which disposes the
' data store and creates a new one for the next call.
Imports System.Resources
Imports System.Data
Imports System.Data.SqlClient

Imports Deklarit.Data
Imports Deklarit.Data.DataStore
Imports Deklarit.Utils
Imports Deklarit.Utils.StringUtil
Imports Deklarit.Utils.ResourceManager

''' <summary>
''' Instance fields carry the query text, the filter values and the row being built between the fill
''' methods, so one instance serves one fill at a time.
''' </summary>
Public Class CompanyExceptionsDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, _
    ICompanyExceptionsDataAdapter


    '----------------------------------------------------------------------------
    ' Schema
    '----------------------------------------------------------------------------
    private CompanyExceptionsSet as CompanyExceptionsDataSet
    '-----[ Transaction private Variable Declaration ]-------------------
    Private daCurrentTransaction As IDbTransaction

    ''' <summary>
    ''' Each instance keeps one data store, and Cleanup disposes it at the end of every fill and creates a new one.
    ''' </summary>
    Public Sub New()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    '-----[ IDataAdapter Implementation ]-------------------------------------
    '-----[ Transaction Property ]--------------------------------------------
    Public Property Transaction() As IDbTransaction
        Get
            ' Not part of either interface; a transaction set here stays on the instance across
            ' fills, and executePrivate reads through its connection.
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter discards its value, so the getter always returns Passthrough.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set
    End Property


    ''' <summary>
    ''' The setter discards its value, so the getter always returns Ignore.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set
    End Property

    '-----[ TableMappings Property ]------------------------------------------
    '-----[ Defined Get Only]-------------------------------------------------
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            ' A new, empty collection is built on every call, so mappings added to it are not
            ' kept, and no fill consults them.
            Dim colMap As New System.Data.Common.DataTableMappingCollection
            Return colMap
        End Get
    End Property

    '-----[ FillSchema method ]-----------------------------------------------
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        ' No schema is loaded: the method returns the tables already in dataSet and ignores
        ' schemaType; a dataset with no tables gives an empty array because the upper bound is -1.
        Dim dt(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(dt, 0)
        Return (dt)
    End Function

    '-----[ Update method ]---------------------------------------------------
    '-----[ Not supported.  Only Fill methods are generated. ]----------------
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
        Throw New InvalidOperationException
    End Function

    '-----[ GetFillParameters method ]----------------------------------------
    Dim fillDataParameters As SqlParameter()

    ''' <summary>
    ''' The array is created once and the same instance is returned afterwards, so values a caller
    ''' sets on it feed Fill(dataSet) and FillPage(dataSet, startRow, maxRows); index 0 is the
    ''' company and index 1 the product.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If (fillDataParameters Is Nothing) Then
            Dim pCompanyID As New SqlParameter("lngCompanyID", SqlDbType.Int)
            Dim pProductID As New SqlParameter("lngProductID", SqlDbType.Int)
            fillDataParameters = New SqlParameter() {pCompanyID, pProductID}
        End If
        GetFillParameters = fillDataParameters
    End Function

    Public Overridable Function Fill( _
    ByVal dataSet As CompanyExceptionsDataSet, _
    ByVal lngCompanyID As System.Int32, _
    ByVal lngProductID As System.Int32 _
    ) As Integer Implements ICompanyExceptionsDataAdapter.Fill
        Me.CompanyExceptionsSet = dataSet
        ' Initialize sets the filter fields to 0, so they must be assigned after it, not before.
        Initialize()
        AV8lngComp = lngCompanyID
        AV9lngProd = lngProductID
        Try
            ' maxRows -1 leaves out the TOP clause, and because iCount starts at 0 and only rises,
            ' it never equals -1, so every matching row is copied.
            executePrivate(0, -1)
        Finally
            ' Runs even when the query throws, leaving a fresh data store for the next call.
            Cleanup()
        End Try
        ' Returns 0 whatever the number of rows added; GetRecordCount gives the count.
        Return 0
    End Function


    ''' <summary>
    ''' startRow counts from 0: startRow 20 with maxRows 10 fetches TOP 30, skips 20 rows and copies
    ''' the next 10.
    ''' </summary>
    Public Overridable Function FillPage( _
    ByVal dataSet As CompanyExceptionsDataSet, _
    ByVal lngCompanyID As System.Int32, _
    ByVal lngProductID As System.Int32, _
    ByVal startRow As Integer, _
    ByVal maxRows As Integer _
    ) As Integer Implements ICompanyExceptionsDataAdapter.FillPage
        Me.CompanyExceptionsSet = dataSet
        Initialize()
        AV8lngComp = lngCompanyID
        AV9lngProd = lngProductID
        Try
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function GetRecordCount( _
    ByVal lngCompanyID As System.Int32, _
    ByVal lngProductID As System.Int32 _
    )As Integer Implements ICompanyExceptionsDataAdapter.GetRecordCount
        Return GetInternalRecordCount(lngCompanyID, lngProductID)


    End Function


    Dim scmdbuf As String
    Dim sWhereString As String
    Dim m_RecordCount As Integer
    Private connProductExceptionSelect1 As ReadOnlyConnection
    Private cmProductExceptionSelect1 As ReadOnlyCommand
    Private ProductExceptionSelect1 As IDataReader

    ''' <summary>
    ''' Applies the same join and filter as executePrivate inside COUNT(*); it always opens its own
    ''' read-only connection and does not use Transaction.
    ''' </summary>
    Private Function GetInternalRecordCount( _
    ByVal lngCompanyID As Integer, _
    ByVal lngProductID As Integer _
    ) As Integer
        scmdbuf = "SELECT COUNT(*) FROM ([ProductException] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID])"

        ' The ids go into the SQL text as invariant-culture digits, not as bound parameters;
        ' company 12 gives WHERE (T1.[CompanyID] = 12).
        scmdbuf = scmdbuf & " WHERE (T1.[CompanyID] = " & lngCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        sWhereString = ""
        ' An Integer used as a condition is True when non-zero, so lngProductID 0 drops the
        ' product filter and counts every exception of the company, while 7 adds ProductID = 7.
        If (lngProductID) Then
            sWhereString = sWhereString & " and (T1.[ProductID] = " & lngProductID.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        End If
        scmdbuf = scmdbuf & sWhereString

        ' Replace null with empty-string to avoid command building errors
        scmdbuf = If(scmdbuf, "")
        connProductExceptionSelect1 = dsDefault.GetReadOnlyConnection()
        ProductExceptionSelect1 = Nothing
        Try
            cmProductExceptionSelect1 = connProductExceptionSelect1.GetCommand(scmdbuf, false)
            cmProductExceptionSelect1.ErrorMask = Deklarit.Data.ErrorMask.AllowBindNulls
            ProductExceptionSelect1 = cmProductExceptionSelect1.FetchData()

            ' A DBNull count is taken as 0.
            If (ProductExceptionSelect1.IsDBNull(0)) Then
                m_RecordCount = 0
            Else
                m_RecordCount = ProductExceptionSelect1.GetInt32(0)
            End If
        Finally
            ' The reader is closed and the connection returned even if the query fails; the
            ' Nothing check covers a failure before FetchData returns.
            If ProductExceptionSelect1 IsNot Nothing Then ProductExceptionSelect1.Close()
            dsDefault.CloseConnection(connProductExceptionSelect1)
        End Try

        Return m_RecordCount
    End Function

    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements IDataAdapter.Fill, ICompanyExceptionsDataAdapter.Fill
        ' A dataset that is not a CompanyExceptionsDataSet is filled through a new typed set whose
        ' tables are then merged in, and that path returns 0.
        CompanyExceptionsSet = TryCast(dataSet, CompanyExceptionsDataSet)
        If Not (CompanyExceptionsSet Is Nothing) Then
            Return Fill(CompanyExceptionsSet)
        Else
            CompanyExceptionsSet = New CompanyExceptionsDataSet
            Fill(CompanyExceptionsSet)
            dataSet.Merge(CompanyExceptionsSet)
            Return 0
        End If
    End Function

    Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, _
                                         ByVal startRow As Integer, _
                                         ByVal maxRows As Integer) As Integer Implements ICompanyExceptionsDataAdapter.FillPage
        ' Same conversion as the untyped Fill: a typed set is paged directly, any other is paged
        ' into a new typed set and merged.
        CompanyExceptionsSet = TryCast(dataSet, CompanyExceptionsDataSet)
        If Not (CompanyExceptionsSet Is Nothing) Then
            Return FillPage(CompanyExceptionsSet, startRow, maxRows)
        Else
            CompanyExceptionsSet = New CompanyExceptionsDataSet
            FillPage(CompanyExceptionsSet, startRow, maxRows)
            dataSet.Merge(CompanyExceptionsSet)
            Return 0
        End If
    End Function

    ' Helper functions for the filling of CTables
   Public Overridable Function Fill(ByVal dataSet As CompanyExceptionsDataSet) As Integer Implements ICompanyExceptionsDataAdapter.Fill
        ' The filter comes from the cached array; if GetFillParameters was never called this
        ' throws ArgumentException, and each Value is parsed from its text, so a Nothing or
        ' non-numeric Value fails before any query runs.
        If Not (fillDataParameters Is Nothing) Then
            Fill(dataSet, _
                    Int32.Parse(fillDataParameters(0).Value.ToString), _
                    Int32.Parse(fillDataParameters(1).Value.ToString))
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function

    Public Overridable Function FillPage(ByVal dataSet As CompanyExceptionsDataSet, _
                                         ByVal startRow As Integer, _
                                         ByVal maxRows As Integer) As Integer Implements ICompanyExceptionsDataAdapter.FillPage
        ' Same parameter rule as Fill(dataSet), then the page bounds are passed through.
        If Not (fillDataParameters Is Nothing) Then
            FillPage(dataSet, _
                        Int32.Parse(fillDataParameters(0).Value.ToString), _
                        Int32.Parse(fillDataParameters(1).Value.ToString), _
                        startRow, _
                        maxRows)
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function

    
    '----------------------------------------------------------------------------
    ' Fill For ReportView
    '----------------------------------------------------------------------------
    Private connProductExceptionSelect2 As ReadOnlyConnection
    Private cmProductExceptionSelect2 As ReadOnlyCommand
    Private ProductExceptionSelect2 As IDataReader

    Dim sDynWhereString As String
    Dim sDynOrderString As String
    Dim sDynRevOrderString As String

    ''' <summary>
    ''' Builds the select from the filter fields, runs it and adds one row to
    ''' CompanyExceptionsSet.ProductException per record in the page; it relies on Fill or FillPage
    ''' having set the dataset and filter fields first.
    ''' </summary>
    Public Sub executePrivate( _
    ByVal startRow As Integer, _
    ByVal maxRows As Integer _
    )


        ' Build the WHERE clause
        sDynWhereString = ""
        sDynWhereString = sDynWhereString & " WHERE (T1.[CompanyID] = " & AV8lngComp.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        sWhereString = ""
        ' Same rule as in GetInternalRecordCount: 0 means every product of the company.
        If (AV9lngProd) Then
            sWhereString = sWhereString & " and (T1.[ProductID] = " & AV9lngProd.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        End If
        sDynWhereString = sDynWhereString & sWhereString
        ' No ordering is added, so row order, and with it which rows a page holds, is left to the
        ' database.
        sDynOrderString = ""
        sDynRevOrderString = ""

        ' Replace null with empty-string to avoid command building errors
        sDynOrderString = If(sDynOrderString, "")
        sDynRevOrderString = If(sDynRevOrderString, "")
        ' Build the command
        If Not (maxRows < 0) Then
            If (startRow = 0) Then
                scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T1.[CompanyID], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], " &
                          "T1.[ExceptionPrice], T1.[ExceptionStartDate], T1.[ExceptionEndDate], T1.[ExceptionDateRequired], " &
                          "T1.[ExceptionActive] " &
                          "FROM ([ProductException] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID])" &
                          sDynWhereString & sDynOrderString
            Else
                scmdbuf = "SELECT TOP " + (startRow + maxRows).ToString() + "  T1.[CompanyID], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], " &
                          "T1.[ExceptionPrice], T1.[ExceptionStartDate], T1.[ExceptionEndDate], T1.[ExceptionDateRequired], " &
                          "T1.[ExceptionActive] " &
                          "FROM ([ProductException] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID])" &
                          sDynWhereString & sDynOrderString
            End If
        Else
            scmdbuf = "SELECT T1.[CompanyID], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], " &
                      "T1.[ExceptionPrice], T1.[ExceptionStartDate], T1.[ExceptionEndDate], T1.[ExceptionDateRequired], " &
                      "T1.[ExceptionActive] " &
                      "FROM ([ProductException] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID])" &
                      sDynWhereString & sDynOrderString
        End If

        ' With a transaction set, the read runs on that transaction's connection and inside it;
        ' otherwise the data store supplies a read-only connection.
        If (Not (daCurrentTransaction Is Nothing)) Then
            connProductExceptionSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connProductExceptionSelect2 = dsDefault.GetReadOnlyConnection()
        End If
        cmProductExceptionSelect2 = connProductExceptionSelect2.GetCommand(scmdbuf, False)
        cmProductExceptionSelect2.ErrorMask = Deklarit.Data.ErrorMask.AllowBindNulls
        ProductExceptionSelect2 = cmProductExceptionSelect2.FetchData()
        ' Skip rows for start and the page index
        While (cmProductExceptionSelect2.HasMoreRows AndAlso (startRow > 0))
            cmProductExceptionSelect2.HasMoreRows = ProductExceptionSelect2.Read()
            startRow = startRow - 1
        End While
        Dim iCount As Integer
        iCount = 0
        ' Stops at the end of the data or after maxRows rows; with maxRows -1 the limit is never
        ' reached.
        While (cmProductExceptionSelect2.HasMoreRows AndAlso (iCount <> maxRows))
            m_CompanyID = dsDefault.Db.GetInt32(ProductExceptionSelect2, 0, m__CompanyIDIsNull)
            m_ProductID = dsDefault.Db.GetInt32(ProductExceptionSelect2, 1, m__ProductIDIsNull)
            m_ProductPLUCode = dsDefault.Db.GetString(ProductExceptionSelect2, 2, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(ProductExceptionSelect2, 3, m__ProductDescriptionIsNull)
            m_ExceptionPrice = dsDefault.Db.GetDecimal(ProductExceptionSelect2, 4, m__ExceptionPriceIsNull)
            m_ExceptionStartDate = dsDefault.Db.GetDateTime(ProductExceptionSelect2, 5, m__ExceptionStartDateIsNull)
            m_ExceptionEndDate = dsDefault.Db.GetDateTime(ProductExceptionSelect2, 6, m__ExceptionEndDateIsNull)
            m_ExceptionDateRequired = dsDefault.Db.GetBoolean(ProductExceptionSelect2, 7, m__ExceptionDateRequiredIsNull)
            m_ExceptionActive = dsDefault.Db.GetBoolean(ProductExceptionSelect2, 8, m__ExceptionActiveIsNull)
            m_ProductPLUCode = dsDefault.Db.GetString(ProductExceptionSelect2, 2, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(ProductExceptionSelect2, 3, m__ProductDescriptionIsNull)

            rowProductException = CompanyExceptionsSet.ProductException.NewProductExceptionRow()
            ' A set IsNull flag stores DBNull in the column instead of the buffer's leftover
            ' value.
            rowProductException("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)
            rowProductException("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)
            rowProductException("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
            rowProductException("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
            rowProductException("ExceptionPrice") = IIf(m__ExceptionPriceIsNull, Convert.DBNull, m_ExceptionPrice)
            rowProductException("ExceptionStartDate") = IIf(m__ExceptionStartDateIsNull, Convert.DBNull, m_ExceptionStartDate)
            rowProductException("ExceptionEndDate") = IIf(m__ExceptionEndDateIsNull, Convert.DBNull, m_ExceptionEndDate)
            rowProductException("ExceptionDateRequired") = IIf(m__ExceptionDateRequiredIsNull, Convert.DBNull, m_ExceptionDateRequired)
            rowProductException("ExceptionActive") = IIf(m__ExceptionActiveIsNull, Convert.DBNull, m_ExceptionActive)
            ' The row is added and then accepted, so it sits in the dataset as Unchanged with no
            ' pending changes.
            AddRowProductexception()
            iCount = iCount + 1
            cmProductExceptionSelect2.HasMoreRows = ProductExceptionSelect2.Read()
        End While
        ProductExceptionSelect2.Close()
        dsDefault.CloseConnection(connProductExceptionSelect2)

        Cleanup()
    End Sub

    ' ----------------------------------------------------------------------------
    ' Cleanup
    ' ----------------------------------------------------------------------------
    Protected Sub Cleanup()
            ' Disposes the current data store and builds a new one from the configured connection
            ' string, so the next fill starts with an unused store.
            dsDefault.Dispose()
            dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub


    ''' <summary>
    ''' Row buffers that executePrivate overwrites for each record before copying them into the new
    ''' row.
    ''' </summary>
    Dim m_CompanyID As Integer
    Dim m_ProductID As Integer
    Dim m_ExceptionPrice As Decimal
    Dim m_ExceptionStartDate As Date
    Dim m_ExceptionEndDate As Date
    Dim m_ExceptionDateRequired As Boolean
    Dim m_ExceptionActive As Boolean
    Dim m_ProductPLUCode As String
    Dim m_ProductDescription As String

    ''' <summary>
    ''' Holds the row under construction between executePrivate and AddRowProductexception.
    ''' </summary>
    Dim rowProductException as CompanyExceptionsDataSet.ProductExceptionRow

    Private Sub AddRowProductexception()
        CompanyExceptionsSet.ProductException.AddProductExceptionRow(rowProductException)
        rowProductException.AcceptChanges()
    End Sub
    Dim dsDefault As DataStore
    Private resourceManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Set as each column is read; True makes the matching row field DBNull.
    ''' </summary>
    Dim m__CompanyIDIsNull As Boolean
    Dim m__ProductIDIsNull As Boolean
    Dim m__ProductPLUCodeIsNull As Boolean
    Dim m__ProductDescriptionIsNull As Boolean
    Dim m__ExceptionPriceIsNull As Boolean
    Dim m__ExceptionStartDateIsNull As Boolean
    Dim m__ExceptionEndDateIsNull As Boolean
    Dim m__ExceptionDateRequiredIsNull As Boolean
    Dim m__ExceptionActiveIsNull As Boolean

    ''' <summary>
    ''' Resets the query text, filter fields and row buffers before each fill.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        AV8lngComp = 0
        AV9lngProd = 0
        scmdbuf = ""
        sWhereString = ""
        m_RecordCount = 0
        sDynWhereString = ""
        sDynOrderString = ""
        sDynRevOrderString = ""
        m__CompanyIDIsNull = False
        m_CompanyID = 0
        m__ProductIDIsNull = False
        m_ProductID = 0
        m__ProductPLUCodeIsNull = False
        m_ProductPLUCode = ""
        m__ProductDescriptionIsNull = False
        m_ProductDescription = ""
        m__ExceptionPriceIsNull = False
        m_ExceptionPrice = 0
        m__ExceptionStartDateIsNull = False
        m_ExceptionStartDate = Date.MinValue
        m__ExceptionEndDateIsNull = False
        m_ExceptionEndDate = Date.MinValue
        m__ExceptionDateRequiredIsNull = False
        m_ExceptionDateRequired = False
        m__ExceptionActiveIsNull = False
        m_ExceptionActive = False
        ' Transaction is not reset between fills, so once one is found, it stays in use on this
        ' instance until it has completed. The thread slot may also leave it Nothing.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub


    ''' <summary>
    ''' Filter values read by executePrivate; Initialize sets both to 0, then Fill or FillPage
    ''' assign the caller's ids.
    ''' </summary>
    Dim AV8lngComp As Integer
    Dim AV9lngProd As Integer
End Class
