' Loads suburb rows whose name contains a search text, either into a typed dataset (optionally
' paged) or through a plain data reader, and can count the matches. The adapter's Fill and
' FillPage overloads all end in the form taking a dataset and search text, which resets per-fill
' state, picks a transaction, rebuilds the ORDER BY text from Order and calls executePrivate to
' build the SELECT, read rows into the dataset and recreate the data store. Filter must be set
' before a fill, because its setter precomputes the text placed right after WHERE and before the
' name condition. The reader class builds the same query on its own connection and hands back a
' reader that closes that connection when it is closed.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Security
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' The fields below carry one fill's state from the public Fill and FillPage methods into
''' executePrivate and AddRowSuburb.
''' </summary>
Public Class SuburbSearchDataAdapter
    Inherits MarshalByRefObject
    Implements RALBETO.ISuburbSearchDataAdapter
    Implements IDataAdapter

    ''' <summary>
    ''' Target of the current fill; each Fill and FillPage overload assigns it before executePrivate
    ''' adds rows to its Suburb table.
    ''' </summary>
    Dim SuburbSearchSet As SuburbSearchDataSet
    Dim daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' filterString is derived from filterCondition by the Filter setter, while orderString is
    ''' rebuilt from Order at every fill.
    ''' </summary>
    Dim filterCondition, filterString, filterStringCond, orderString As String
    Dim orderArray As ArrayList
    Dim fillDataParameters() As SqlParameter
    Dim rowSuburb As SuburbSearchDataSet.SuburbRow
    ''' <summary>
    ''' The m_ fields and their IsNull flags hold the values of the row currently being read in
    ''' executePrivate.
    ''' </summary>
    Dim m_RecordCount, m_SuburbID As System.Int32
    Dim scmdbuf As System.String
    Dim m__SuburbIDIsNull As System.Boolean
    Dim m__SuburbNameIsNull As System.Boolean
    Dim m__SuburbPostcodeIsNull As System.Boolean
    ''' <summary>
    ''' AV8txtSear is the caller's raw search text, and lV8txtSear is the padded value sent as the
    ''' query parameter.
    ''' </summary>
    Dim AV8txtSear As System.String
    Dim lV8txtSear As System.String
    Dim m_SuburbName, m_SuburbPostcode As System.String
    ''' <summary>
    ''' Created in the constructor and replaced by Cleanup after every fill, so each fill starts on
    ''' a fresh data store.
    ''' </summary>
    Dim dsDefault As DataStore
    Dim resourceManager As System.Resources.ResourceManager
    ''' <summary>
    ''' The Select1 objects serve the record count and the Select2 objects serve the fill.
    ''' </summary>
    Dim connSuburbSelect1 As ReadOnlyConnection
    Dim cmSuburbSelect1 As ReadOnlyCommand
    Dim SuburbSelect1 As System.Data.IDataReader
    Dim connSuburbSelect2 As ReadOnlyConnection
    Dim cmSuburbSelect2 As ReadOnlyCommand
    Dim SuburbSelect2 As System.Data.IDataReader


    ''' <summary>
    ''' Indexed by the Attribute enum value, so this order must match the enum: SuburbID = 0,
    ''' SuburbName = 1, SuburbPostcode = 2.
    ''' </summary>
    Private Shared attributeNames() As String = { _
        "[SuburbID]", _
        "[SuburbName]", _
        "[SuburbPostcode]"}

    ''' <summary>
    ''' The default order is SuburbName ascending, which gives orderString " ORDER BY
    ''' [SuburbName]".
    ''' </summary>
    Public Sub New()
        dsDefault = New Deklarit.Data.DataStore(New SqlServerHandler, _
            Configuration.ConnectionString)
        Init_order_Suburb()
        orderString = GetOrderString(Me.Order)
    End Sub

    ''' <summary>
    ''' When this is left Nothing, Initialize may take the transaction from the thread's named data
    ''' slot before a fill.
    ''' </summary>
    Public Property Transaction() As System.Data.IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal transValue As System.Data.IDbTransaction)
            daCurrentTransaction = transValue
        End Set
    End Property

    ''' <summary>
    ''' Holds OrderAttribute items. It is read again at every fill, so a change takes effect on the
    ''' next Fill or FillPage.
    ''' </summary>
    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    Public Enum Attribute
        SuburbID
        SuburbName
        SuburbPostcode
    End Enum


    ''' <summary>
    ''' Example: SuburbName ascending, then SuburbID descending, gives " ORDER BY  [SuburbName],
    ''' [SuburbID] DESC". An empty list gives "". The leading space lets the result be appended
    ''' directly after the WHERE condition. Every item must be an OrderAttribute, or the For Each
    ''' conversion throws InvalidCastException.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim stringReturn As String
        Dim orderAttr As OrderAttribute

        stringReturn = ""

        Dim comma As String = ""

        If (ListOrder.Count > 0) Then
            comma = " ORDER BY "
        End If

        For Each orderAttr In ListOrder

            If (orderAttr.OrderAttributeAscending) Then
                stringReturn = stringReturn & comma & " " & orderAttr.OrderAttributeString
            Else
                stringReturn = stringReturn & comma & " " & orderAttr.OrderAttributeString & " DESC"
            End If

            comma = ", "
        Next

        Return stringReturn

    End Function

    ''' <summary>
    ''' Resolves the bracketed column name once, in the constructor, from the shared attributeNames
    ''' table.
    ''' </summary>
    Class OrderAttribute

        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeName As Attribute, _
                    ByVal orderAttributeAscending As Boolean)

            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub

        Public Sub New(ByVal orderAttributeName As Attribute)

            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub
    End Class

    ''' <summary>
    ''' Always reports Passthrough, and the setter discards the value.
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
    ''' Returns a new empty collection on every call, so mappings added to it are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim tableMappings_Renamed As New System.Data.Common.DataTableMappingCollection

            Return tableMappings_Renamed
        End Get
    End Property

    ''' <summary>
    ''' Does not query the database: it returns the dataset's existing tables and ignores
    ''' schemaType.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        Dim tablesReturn(dataSet.Tables.Count - 1) As System.Data.DataTable

        dataSet.Tables.CopyTo(tablesReturn, 0)
        Return tablesReturn
    End Function

    ''' <summary>
    ''' The adapter is read-only, so Update always throws.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As System.Int32 Implements System.Data.IDataAdapter.Update
        Throw New InvalidOperationException()
    End Function

    ''' <summary>
    ''' Created lazily with one parameter. Callers set its Value before calling the Fill or FillPage
    ''' overloads that take no search text, which read it with ToString, so the Value must not be
    ''' Nothing.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim parameterSuburbSearchName As New SqlParameter("txtSearchSuburb", SqlDbType.VarChar)

            fillDataParameters = New SqlParameter() {parameterSuburbSearchName} 'txtSearchSuburb
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Initialize clears AV8txtSear, so the search text must be assigned after it. A maxRows of -1
    ''' makes executePrivate read every row. The return value is always 0, not the number of rows.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As SuburbSearchDataSet, ByVal txtSearchSuburb As System.String) As System.Int32 Implements RALBETO.ISuburbSearchDataAdapter.Fill
        SuburbSearchSet = dataSet
        Initialize()
        AV8txtSear = txtSearchSuburb

        orderString = GetOrderString(Me.Order)


        Try
            executePrivate(0, -1)
        Finally
            Cleanup()
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' Skips startRow matching rows in the current order and then loads at most maxRows rows. For
    ''' example, startRow 20 and maxRows 10 give rows 21 to 30.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As SuburbSearchDataSet, ByVal txtSearchSuburb As System.String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements RALBETO.ISuburbSearchDataAdapter.FillPage
        SuburbSearchSet = dataSet
        Initialize()
        AV8txtSear = txtSearchSuburb

        orderString = GetOrderString(Me.Order)


        Try
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try


        Return 0

    End Function

    ''' <summary>
    ''' Counts by name and Filter, as the fill does.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal txtSearchSuburb As System.String) As System.Int32 Implements RALBETO.ISuburbSearchDataAdapter.GetRecordCount
        GetRecordCount = GetInternalRecordCount(txtSearchSuburb)
    End Function

    ''' <summary>
    ''' Opens its own read-only connection rather than the transaction's, applies the same filter
    ''' and name condition as the fill without ORDER BY, and returns 0 when COUNT comes back null.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal txtSearchSuburb As System.String) As System.Int32

        SuburbSelect1 = Nothing
        connSuburbSelect1 = dsDefault.GetReadOnlyConnection
        Try


        cmSuburbSelect1 = connSuburbSelect1.GetCommand("SELECT COUNT(*) FROM [Suburb] WHERE " + filterString + " [SuburbName] like '%' + @txtSearchSuburb + '%' ", False)

        ' The parameter is added only when the command carries none yet, so a command that already
        ' has it is not given a second one.
        If cmSuburbSelect1.IDbCommand.Parameters.Count = 0 Then
            cmSuburbSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@txtSearchSuburb", SqlDbType.VarChar, 50))
        End If

        ' The text is right-trimmed, then padded with '%' to 50 characters. "Rich  " becomes
        ' "Rich" plus 46 '%', and the pattern '%' + that + '%' still matches any name containing
        ' "Rich".
        lV8txtSear = Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(txtSearchSuburb), 50, "%")
        cmSuburbSelect1.SetParameter(0, lV8txtSear)

        cmSuburbSelect1.ErrorMask = Deklarit.Data.ErrorMask.IgnoreNoData

        SuburbSelect1 = cmSuburbSelect1.FetchData

        If SuburbSelect1.IsDBNull(0) Then
            m_RecordCount = 0
        Else
            m_RecordCount = SuburbSelect1.GetInt32(0)
        End If

        Finally
            ' Runs even when the query fails, closing the reader if it was fetched and always
            ' returning the connection to the data store.
            If Not SuburbSelect1 Is Nothing Then
                SuburbSelect1.Close()
            End If
            dsDefault.CloseConnection(connSuburbSelect1)
        End Try

        Return m_RecordCount

    End Function

    ''' <summary>
    ''' A typed dataset is filled directly. Any other DataSet gets a fresh typed dataset that is
    ''' filled and then merged into it. Both paths need GetFillParameters to have been set up first.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As System.Int32 Implements System.Data.IDataAdapter.Fill, RALBETO.ISuburbSearchDataAdapter.Fill
        SuburbSearchSet = TryCast(dataSet, SuburbSearchDataSet)
        If (Not (SuburbSearchSet) Is Nothing) Then
            Return Fill(SuburbSearchSet)
        Else
            SuburbSearchSet = New SuburbSearchDataSet
            Fill(SuburbSearchSet)
            dataSet.Merge(SuburbSearchSet)
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Same dispatch as Fill(DataSet), but for a paged load.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements RALBETO.ISuburbSearchDataAdapter.FillPage
        SuburbSearchSet = TryCast(dataSet, SuburbSearchDataSet)
        If (Not (SuburbSearchSet) Is Nothing) Then
            Return FillPage(SuburbSearchSet, startRow, maxRows)
        Else
            SuburbSearchSet = New SuburbSearchDataSet
            FillPage(SuburbSearchSet, startRow, maxRows)
            dataSet.Merge(SuburbSearchSet)
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Takes the search text from the first fill parameter, and throws ArgumentException when
    ''' GetFillParameters was never called.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As SuburbSearchDataSet) As System.Int32 Implements RALBETO.ISuburbSearchDataAdapter.Fill
        If Not fillDataParameters Is Nothing Then
            Dim param1 As String
            param1 = fillDataParameters(0).Value.ToString

            Fill(dataSet, param1)
        Else
            Throw New System.ArgumentException
        End If

        Return 0

    End Function

    Public Overridable Function FillPage(ByVal dataSet As SuburbSearchDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements RALBETO.ISuburbSearchDataAdapter.FillPage
        If Not fillDataParameters Is Nothing Then
            Dim param1 As String
            param1 = fillDataParameters(0).Value.ToString

            FillPage(dataSet, param1, startRow, maxRows)
        Else
            Throw New System.ArgumentException
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Uses the transaction's own connection when a transaction is set, so the read takes part in
    ''' it. Otherwise it uses a read-only connection from the data store.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        If Not daCurrentTransaction Is Nothing Then
            connSuburbSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, _
                    daCurrentTransaction)
        Else
            connSuburbSelect2 = dsDefault.GetReadOnlyConnection
        End If

        ' There are three query shapes. With startRow 0 and maxRows 10 it is a plain TOP 10. With
        ' startRow 20 and maxRows 10, the innermost query takes the first 20 matching SuburbIDs in
        ' order, the middle one takes the next 10 IDs not among them, and the outer one loads
        ' those rows in order. A negative maxRows gives the unbounded query.
        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " + maxRows.ToString + _
                "  [SuburbID], [SuburbName], [SuburbPostcode] FROM [Suburb] WHERE " + _
                filterString + " [SuburbName] like '%' + @txtSearchSuburb + '%'" + orderString + ""
            Else
                scmdbuf = "SELECT [SuburbID], [SuburbName], [SuburbPostcode] FROM [Suburb] WHERE [SuburbID] IN ( " + _
                "SELECT TOP " + maxRows.ToString + " [SuburbID]  FROM [Suburb] WHERE " + _
                filterString + " [SuburbName] like '%' + @txtSearchSuburb + '%' AND [SuburbID] NOT IN ( " + _
                "SELECT TOP " + startRow.ToString + " [SuburbID]  FROM [Suburb] WHERE " + _
                filterString + " [SuburbName] like '%' + @txtSearchSuburb + '%'" + orderString + ")" + orderString + ")" + orderString + ""
            End If
        Else
            scmdbuf = "SELECT [SuburbID], [SuburbName], [SuburbPostcode] FROM [Suburb] WHERE " + _
            filterString + " [SuburbName] like '%' + @txtSearchSuburb + '%'" + orderString + " "
        End If

        cmSuburbSelect2 = connSuburbSelect2.GetCommand(scmdbuf, False)

        If cmSuburbSelect2.IDbCommand.Parameters.Count = 0 Then
            cmSuburbSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@txtSearchSuburb", SqlDbType.VarChar, 50))
        End If

        lV8txtSear = Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(AV8txtSear), 50, "%")
        cmSuburbSelect2.SetParameter(0, lV8txtSear)

        cmSuburbSelect2.ErrorMask = Deklarit.Data.ErrorMask.IgnoreNoData

        SuburbSelect2 = cmSuburbSelect2.FetchData

        Dim i As Integer
        i = 0
        ' HasMoreRows is set by FetchData and then by each Read. The i = maxRows check also stops
        ' the loop at the page size, and with maxRows -1 it never triggers.
        While cmSuburbSelect2.HasMoreRows
            If i = maxRows Then
                Exit While
            End If
            ' The third argument receives whether the column was null, and that flag decides below
            ' whether the row gets DBNull or the value.
            m_SuburbID = dsDefault.Db.GetInt32(SuburbSelect2, 0, m__SuburbIDIsNull)
            m_SuburbName = dsDefault.Db.GetString(SuburbSelect2, 1, m__SuburbNameIsNull)
            m_SuburbPostcode = dsDefault.Db.GetString(SuburbSelect2, 2, m__SuburbPostcodeIsNull)

            rowSuburb = SuburbSearchSet.Suburb.NewSuburbRow

            rowSuburb.Item("SuburbID") = IIf(m__SuburbIDIsNull, Convert.DBNull, m_SuburbID)
            rowSuburb.Item("SuburbName") = IIf(m__SuburbNameIsNull, Convert.DBNull, m_SuburbName)
            rowSuburb.Item("SuburbPostcode") = IIf(m__SuburbPostcodeIsNull, Convert.DBNull, m_SuburbPostcode)
            AddRowSuburb()
            i = i + 1

            cmSuburbSelect2.HasMoreRows = SuburbSelect2.Read()
        End While

        ' The reader and connection are released here, and Cleanup then replaces the data store.
        ' Fill and FillPage call Cleanup again in their Finally blocks.
        SuburbSelect2.Close()
        dsDefault.CloseConnection(connSuburbSelect2)

        Cleanup()

    End Sub

    ''' <summary>
    ''' Disposes the current data store and creates a new one with the same connection string, so
    ''' the adapter can run another fill afterwards.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New Deklarit.Data.DataStore(New SqlServerHandler, _
            Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' AcceptChanges marks each loaded row Unchanged, so a filled dataset carries no pending
    ''' inserts.
    ''' </summary>
    Private Sub AddRowSuburb()
        SuburbSearchSet.Suburb.AddSuburbRow(rowSuburb)
        rowSuburb.AcceptChanges()
    End Sub

    ''' <summary>
    ''' The raw condition is kept for the getter. Its converted form from QueryHelper is what the
    ''' fill, page and count queries place right after WHERE.
    ''' </summary>
    Public Property Filter() As String Implements RALBETO.ISuburbSearchDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    Private Sub Init_order_Suburb()
        Order = New ArrayList()
        Order.Add(New OrderAttribute(Attribute.SuburbName))
    End Sub

    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As System.String
        Return attributeNames(attribute)
    End Function

    ''' <summary>
    ''' Resets the search text, the current row values and the null flags so that nothing is left
    ''' over from a previous fill.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance

        AV8txtSear = ""
        lV8txtSear = ""
        m_RecordCount = 0
        scmdbuf = ""
        m__SuburbIDIsNull = False
        m_SuburbID = 0
        m__SuburbNameIsNull = False
        m_SuburbName = ""
        m__SuburbPostcodeIsNull = False
        m_SuburbPostcode = ""

        ' When no transaction was assigned, the one stored in the thread's "_Deklarit_Transaction"
        ' slot is used. Once set, it is kept for later fills until it has completed.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = CType( _
                System.Threading.Thread.GetData( _
                    System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), _
                IDbTransaction)
        End If
    End Sub

End Class

''' <summary>
''' Streams the same suburb search through a live data reader instead of filling a dataset. The
''' caller must Close or Dispose this object to release its reader, connection and data store.
''' </summary>
Public Class SuburbSearchDataReader
    Implements System.IDisposable

    Dim filterCondition, filterString, filterStringCond, orderString As String
    Dim orderArray As ArrayList
    Dim m_Disposed As Boolean
    Dim lV8txtSear As String
    Dim dsDefault As DataStore
    Dim connDefault As ReadWriteConnection
    Dim cmSuburbSelect3 As ReadWriteCommand
    Dim SuburbSelect3 As System.Data.IDataReader


    Private Shared attributeNames() As String = { _
        "[SuburbID]", _
        "[SuburbName]", _
        "[SuburbPostcode]"}

    Public Sub New()
        Init_order_Suburb()
        orderString = GetOrderString(Me.Order)
    End Sub

    ''' <summary>
    ''' Disposes any previous reader and data store first, so calling Open again replaces the
    ''' earlier result, and then rebuilds orderString from the current Order.
    ''' </summary>
    Private Sub init_reader()
        If Not dsDefault Is Nothing Then Dispose()
        Initialize()
        orderString = GetOrderString(Me.Order)
        dsDefault = New Deklarit.Data.DataStore(New SqlServerHandler, _
                        Configuration.ConnectionString)
        m_Disposed = False
    End Sub

    ''' <summary>
    ''' Runs on a read-write connection without any transaction. CommandBehavior.CloseConnection
    ''' makes closing the returned reader also close the connection.
    ''' </summary>
    Public Function Open(ByVal txtSearchSuburb As System.String) As System.Data.IDataReader

        init_reader()

        connDefault = dsDefault.GetReadWriteConnection

        cmSuburbSelect3 = connDefault.GetCommand("SELECT [SuburbID], [SuburbName], [SuburbPostcode] FROM [Suburb] WHERE " + _
        filterString + "  [SuburbName] like '%' + @txtSearchSuburb + '%'" + orderString + "  ", False)

        If cmSuburbSelect3.IDbCommand.Parameters.Count = 0 Then
            cmSuburbSelect3.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@txtSearchSuburb", SqlDbType.VarChar, 50))
        End If

        ' Uses the same padding as the adapter: right-trimmed text padded with '%' to 50
        ' characters, inside a contains-style LIKE pattern.
        lV8txtSear = Deklarit.Utils.StringUtil.PadRight(Deklarit.Utils.StringUtil.RTrim(txtSearchSuburb), 50, "%")
        cmSuburbSelect3.SetParameter(0, lV8txtSear)

        cmSuburbSelect3.ErrorMask = Deklarit.Data.ErrorMask.IgnoreNoData

        SuburbSelect3 = cmSuburbSelect3.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

        Return SuburbSelect3

    End Function

    ''' <summary>
    ''' m_Disposed makes repeated calls harmless. The nested Finally blocks still close the
    ''' connection and dispose the data store when closing the reader throws. init_reader resets the
    ''' flag, so the object can be opened again.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose

        If Not m_Disposed Then

            m_Disposed = True

            Try
                If Not SuburbSelect3 Is Nothing Then SuburbSelect3.Close()
            Finally
                Try
                    If Not connDefault Is Nothing Then connDefault.Close()
                Finally
                    Cleanup()
                End Try
            End Try
        End If
    End Sub

    Public Sub Close()
        Dispose()
    End Sub

    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    Public Enum Attribute
        SuburbID
        SuburbName
        SuburbPostcode
    End Enum

    ''' <summary>
    ''' Identical to the adapter's version: an empty list gives "", and each item after the first is
    ''' preceded by ", ".
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim stringReturn As String
        Dim orderAttr As OrderAttribute

        stringReturn = ""

        Dim comma As String = ""

        If (ListOrder.Count > 0) Then
            comma = " ORDER BY "
        End If

        For Each orderAttr In ListOrder

            If (orderAttr.OrderAttributeAscending) Then
                stringReturn = stringReturn & comma & " " & orderAttr.OrderAttributeString
            Else
                stringReturn = stringReturn & comma & " " & orderAttr.OrderAttributeString & " DESC"
            End If

            comma = ", "
        Next

        Return stringReturn

    End Function

    Class OrderAttribute

        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeName As Attribute, _
                    ByVal orderAttributeAscending As Boolean)

            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub

        Public Sub New(ByVal orderAttributeName As Attribute)

            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub
    End Class

    Public Property Filter() As String
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    Private Sub Init_order_Suburb()
        Order = New ArrayList()
        Order.Add(New OrderAttribute(Attribute.SuburbName))
    End Sub

    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As System.String
        Return attributeNames(attribute)
    End Function

    ''' <summary>
    ''' Only disposes the data store. A new one is created by init_reader at the next Open.
    ''' </summary>
    Protected Sub Cleanup()
        If Not dsDefault Is Nothing Then dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Clears the disposed flag and the padded search text before a new Open.
    ''' </summary>
    Private Sub Initialize()
        m_Disposed = False
        lV8txtSear = ""
    End Sub

End Class
