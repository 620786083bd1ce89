' Reads order templates, joined with their company names, from SQL Server into an
' OrderTemplateViewDataSet, filtered by company ID when that ID is not zero. It also hands the
' same query to callers as an open data reader. The adapter's Fill and FillPage overloads all end
' in the typed overloads. These reset state with Initialize, store the company filter, run
' executePrivate to build the SELECT and copy rows into the OrderTemplates table, then rebuild the
' data store through Cleanup. GetRecordCount runs a matching COUNT query. The reader class's
' caller owns the returned reader and must Close or Dispose the class to release the reader,
' connection and data store.
Option Explicit On
Imports System
Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Data
Imports System.Data.SqlClient

#Region "			OrderTemplateViewDataAdapter Class"
''' <summary>
''' A read-only adapter: it fills one typed table from a join and rejects updates, while the shared
''' fields below carry state from one call to the next.
''' </summary>
Public Class OrderTemplateViewDataAdapter
Inherits MarshalByRefObject
Implements IDataAdapter
Implements IOrderTemplateViewDataAdapter

#Region "			Data Members"

 ''' <summary>
 ''' The typed data set currently being filled; executePrivate and AddRowOrdertemplates write rows
 ''' into its OrderTemplates table.
 ''' </summary>
 Dim OrderTemplateViewSet As OrderTemplateViewDataSet

Private daCurrentTransaction As IDbTransaction

''' <summary>
''' Built lazily by GetFillParameters; the parameterless-filter Fill and FillPage overloads read the
''' company ID from its first element.
''' </summary>
Private fillDataParameters As SqlParameter()

''' <summary>
''' Row under construction, filled in executePrivate and then added by AddRowOrdertemplates.
''' </summary>
Private rowOrderTemplates As OrderTemplateViewDataSet.OrderTemplatesRow
''' <summary>
''' Company filter used by executePrivate; zero means no filter.
''' </summary>
Dim AV8lngComp As Int32
#End Region

#Region "			Private Variables"

 ''' <summary>
 ''' Result of the last COUNT query, or 0 when it returned NULL.
 ''' </summary>
 Private m_RecordCount As Int32

Private m_OrderTemplateID As Int32
Private m_CompanyID As Int32

''' <summary>
''' SQL text of the statement about to run.
''' </summary>
Private scmdbuf As String
#End Region

#Region "			WhereStrings"

 Private sWhereString As String
Private sDynWhereString As String
Private sDynOrderString As String
Private sDynRevOrderString As String
Private sWhereSep As String
#End Region

#Region "			Selects"

 ''' <summary>
 ''' Null flags, one per selected column; each is handed to the matching Db getter and then decides
 ''' whether the row gets DBNull or the value.
 ''' </summary>
 Private m__OrderTemplateIDIsNull As Boolean
Private m__OrderTemplateDescriptionIsNull As Boolean
Private m__CompanyIDIsNull As Boolean
Private m__CompanyNameIsNull As Boolean
Private m__OrderTemplateActiveIsNull As Boolean
Private m_OrderTemplateActive As Boolean
Private m_OrderTemplateDescription As String
Private m_CompanyName As String
#End Region

#Region "			For the CALL Protocol"
 ''' <summary>
 ''' This data store is created from Configuration.ConnectionString, and Cleanup disposes it and
 ''' creates a new one for later calls.
 ''' </summary>
 Dim dsDefault As DataStore = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
 Private resourceManager As System.Resources.ResourceManager
 Private connOrderTemplatesSelect1 As ReadOnlyConnection
 Private cmOrderTemplatesSelect1 As ReadOnlyCommand
 Private OrderTemplatesSelect1 As IDataReader
 Private connOrderTemplatesSelect2 As ReadOnlyConnection
 Private cmOrderTemplatesSelect2 As ReadOnlyCommand
 Private OrderTemplatesSelect2 As IDataReader
#End Region

 'IMPLEMENTATION OF IDATAADAPTER
 Public Property Transaction() As System.Data.IDbTransaction
     Get
         ' Initialize may replace this with the transaction stored in the thread's named data
         ' slot.
         Return daCurrentTransaction
     End Get
     Set(ByVal Value As System.Data.IDbTransaction)
         daCurrentTransaction = Value
     End Set
 End Property

 Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
     Get
         ' Always Passthrough; the setter discards what it is given.
         Return System.Data.MissingMappingAction.Passthrough
     End Get
     Set(ByVal Value As System.Data.MissingMappingAction)

     End Set
 End Property

 Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
     Get
         Return System.Data.MissingSchemaAction.Ignore
     End Get
     Set(ByVal Value As System.Data.MissingSchemaAction)

     End Set
 End Property

 ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
     Get
         ' A new, empty collection on every call, so mappings added to it are never kept.
         Dim ret As New System.Data.Common.DataTableMappingCollection()
         Return ret
     End Get
 End Property

 Public Overridable Overloads Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
     ' Returns the data set's existing tables without touching the database; schemaType is not
     ' used.
     Dim ret(dataSet.Tables.Count - 1) As DataTable
     dataSet.Tables.CopyTo(ret, 0)
     Return ret
 End Function

 Public Overridable Overloads Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
     ' The view is read-only, so any update attempt throws.
     Throw New InvalidOperationException()
 End Function

 Public Overridable Overloads Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
     If fillDataParameters Is Nothing Then
         ' Callers set this parameter's Value to a company ID before calling the Fill or FillPage
         ' overloads that take no ID.
         Dim param1 As New SqlParameter("lngCompanyID", SqlDbType.Int)
         fillDataParameters = New SqlParameter() {param1}
     End If
     Return fillDataParameters
 End Function

 Public Overridable Overloads Function Fill(ByVal dataSet As OrderTemplateViewDataSet, ByVal lngCompanyID As Int32) As Integer Implements IOrderTemplateViewDataAdapter.Fill
     ' Initialize clears AV8lngComp, so the filter must be stored after it, as here.
     OrderTemplateViewSet = dataSet
     Initialize()


     AV8lngComp = lngCompanyID


     Try
         ' Start row 0 with maxRows -1 selects every row, because the loop counter never reaches
         ' -1.
         executePrivate(0, -1)
     Finally
         Cleanup()
     End Try
     ' Always returns 0 rather than the number of rows read.
     Return 0

 End Function

 Public Overridable Overloads Function FillPage(ByVal dataSet As OrderTemplateViewDataSet, ByVal lngCompanyID As Int32, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderTemplateViewDataAdapter.FillPage
     OrderTemplateViewSet = dataSet
     Initialize()



     AV8lngComp = lngCompanyID


     Try
         ' Paging is done in SQL, with TOP subqueries, by executePrivate.
         executePrivate(startRow, maxRows)
     Finally
         Cleanup()
     End Try
     Return 0

 End Function

 Public Overridable Overloads Function GetRecordCount(ByVal lngCompanyID As Int32) As Integer Implements IOrderTemplateViewDataAdapter.GetRecordCount
     ' Runs its own query and does not go through Initialize or the Fill path.
     Return GetInternalRecordCount(lngCompanyID)


 End Function
 Private Overloads Function GetInternalRecordCount(ByVal lngCompanyID As Int32) As Integer
     ' The FROM clause matches the SELECT in executePrivate, so the count agrees with what an
     ' unpaged Fill returns for the same company.
     scmdbuf = "SELECT COUNT(*) FROM ([OrderTemplates] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])"
     sWhereString = ""

     ' A company ID of zero adds no condition and counts templates for all companies.
     If lngCompanyID <> 0 Then
         ' sWhereString was just cleared, so this compare finds it empty and the Else branch
         ' writes the first condition. For company 7 that gives "T1.[CompanyID] = 7", and
         ' invariant formatting keeps the digits free of culture-specific symbols.
         If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
             sWhereString = sWhereString & " and (T1.[CompanyID] = " & (lngCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture)) & ")"
         Else
             sWhereString = sWhereString & "T1.[CompanyID] = " & (lngCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture))
         End If
     End If

     ' WHERE is appended only when a condition exists.
     If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
         scmdbuf = scmdbuf & " WHERE " & sWhereString
     End If
     If scmdbuf Is Nothing Then
         scmdbuf = ""
     End If

     OrderTemplatesSelect1 = Nothing
     connOrderTemplatesSelect1 = dsDefault.GetReadOnlyConnection()
     Try
         cmOrderTemplatesSelect1 = connOrderTemplatesSelect1.GetCommand(scmdbuf, False)
         cmOrderTemplatesSelect1.ErrorMask = CType(1, ErrorMask)
         OrderTemplatesSelect1 = cmOrderTemplatesSelect1.FetchData()

         ' A NULL count is treated as zero.
         If OrderTemplatesSelect1.IsDBNull(0) Then
             m_RecordCount = 0
         Else
             m_RecordCount = OrderTemplatesSelect1.GetInt32(0)
         End If
     Finally
         ' Nested Finally blocks make sure the connection is returned even if closing the reader
         ' throws.
         Try
             If Not OrderTemplatesSelect1 Is Nothing Then
                 OrderTemplatesSelect1.Close()
             End If
         Finally
             dsDefault.CloseConnection(connOrderTemplatesSelect1)
         End Try
     End Try
     Return m_RecordCount
 End Function

 Public Overridable Overloads Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IOrderTemplateViewDataAdapter.Fill
     ' The company filter comes from GetFillParameters.
     OrderTemplateViewSet = TryCast(dataSet, OrderTemplateViewDataSet)
     ' A plain DataSet is filled through a new typed set whose rows are then merged into the
     ' caller's set.
     If OrderTemplateViewSet Is Nothing Then
         OrderTemplateViewSet = New OrderTemplateViewDataSet
         Fill(OrderTemplateViewSet)
         dataSet.Merge(OrderTemplateViewSet)
         Return 0
     Else
         Return Fill(OrderTemplateViewSet)
     End If
 End Function

 Public Overridable Overloads Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderTemplateViewDataAdapter.FillPage
     OrderTemplateViewSet = TryCast(dataSet, OrderTemplateViewDataSet)
     If OrderTemplateViewSet Is Nothing Then
         OrderTemplateViewSet = New OrderTemplateViewDataSet
         FillPage(OrderTemplateViewSet, startRow, maxRows)
         dataSet.Merge(OrderTemplateViewSet)
         Return 0
     Else
         Return FillPage(OrderTemplateViewSet, startRow, maxRows)
     End If
 End Function

 Public Overridable Overloads Function Fill(ByVal dataSet As OrderTemplateViewDataSet) As Integer Implements IOrderTemplateViewDataAdapter.Fill
     If Not fillDataParameters Is Nothing Then
         ' The parameter's Value is turned into text and parsed as an integer, so it must hold a
         ' whole number.
         Fill(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString()))
     Else
         ' Thrown when GetFillParameters has never been called, because no company ID is
         ' available.
         Throw New ArgumentException()
     End If
     Return 0
 End Function

 Public Overridable Overloads Function FillPage(ByVal dataSet As OrderTemplateViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderTemplateViewDataAdapter.FillPage
     If Not fillDataParameters Is Nothing Then
         FillPage(dataSet, Integer.Parse(fillDataParameters(0).Value.ToString()), startRow, maxRows)
     Else
         Throw New ArgumentException()
     End If
     Return 0
 End Function
 ''' <summary>
 ''' Builds the SELECT for the current filter and page, then reads each result row into
 ''' OrderTemplateViewSet.OrderTemplates. It expects Initialize to have run and AV8lngComp to be
 ''' set; it closes its reader and connection itself.
 ''' </summary>
 Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
     'Build Where
     sDynWhereString = ""

     sWhereString = ""

     ' Same condition building as GetInternalRecordCount, giving for example " WHERE
     ' T1.[CompanyID] = 7" in sDynWhereString.
     If AV8lngComp <> 0 Then
         If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
             sWhereString = sWhereString & " and (T1.[CompanyID] = " & (AV8lngComp.ToString(System.Globalization.CultureInfo.InvariantCulture)) & ")"
         Else
             sWhereString = sWhereString & "T1.[CompanyID] = " & (AV8lngComp.ToString(System.Globalization.CultureInfo.InvariantCulture))
         End If
     End If

     If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
         sDynWhereString = sDynWhereString & " WHERE " & sWhereString
     End If

     ' Both order strings stay empty, so no ORDER BY is added to any of the statements below.
     sDynOrderString = ""
     sDynRevOrderString = ""

     If sDynOrderString Is Nothing Then
         sDynOrderString = ""
     End If
     If sDynRevOrderString Is Nothing Then
         sDynRevOrderString = ""
     End If

     sWhereSep = ""

     ' Chooses how the NOT IN test joins the paged subquery: " AND " after an existing WHERE,
     ' otherwise it opens its own WHERE.
     If String.Compare(sDynWhereString.TrimEnd(" "c), "".TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
         sWhereSep = " AND "
     Else
         sWhereSep = " WHERE "
     End If

     ' A negative maxRows means no limit and takes the plain SELECT in the Else branch.
     If Not (maxRows < 0) Then
         If startRow = 0 Then
             ' On the first page, TOP maxRows alone is enough.
             scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[OrderTemplateID], T1.[OrderTemplateDescription], T1.[CompanyID]," &
             " T2.[CompanyName], T1.[OrderTemplateActive] FROM ([OrderTemplates] T1 INNER JOIN" &
             " [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" & sDynWhereString & sDynOrderString
         Else
             ' A later page selects the IDs found by TOP maxRows among rows whose ID is not in the
             ' first startRow IDs. With startRow 20 and maxRows 10, it skips 20 IDs and returns up
             ' to the next 10.
             scmdbuf = "SELECT T1.[OrderTemplateID], T1.[OrderTemplateDescription], T1.[CompanyID]," &
             " T2.[CompanyName], T1.[OrderTemplateActive] FROM ([OrderTemplates] T1 INNER JOIN [Company]" &
             " T2 ON T2.[CompanyID] = T1.[CompanyID]) WHERE T1.[OrderTemplateID] IN ( " &
             "SELECT TOP " & maxRows.ToString() & " T1.[OrderTemplateID]  FROM ([OrderTemplates] T1 INNER JOIN [Company]" &
             " T2 ON T2.[CompanyID] = T1.[CompanyID])" & sDynWhereString & sWhereSep & "T1.[OrderTemplateID] NOT IN ( " &
             "SELECT TOP " & startRow.ToString() & " T1.[OrderTemplateID]  FROM ([OrderTemplates] T1 INNER JOIN" &
             " [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" & sDynWhereString & sDynOrderString & ")" & sDynOrderString & ")" & sDynOrderString
         End If
     Else
         scmdbuf = "SELECT T1.[OrderTemplateID], T1.[OrderTemplateDescription], T1.[CompanyID], T2.[CompanyName]," &
         " T1.[OrderTemplateActive] FROM ([OrderTemplates] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])" & sDynWhereString & sDynOrderString
     End If

     ' Inside a transaction, the read uses that transaction's connection so it can see uncommitted
     ' work in it.
     If Not daCurrentTransaction Is Nothing Then
         connOrderTemplatesSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
     Else
         connOrderTemplatesSelect2 = dsDefault.GetReadOnlyConnection()
     End If
     cmOrderTemplatesSelect2 = connOrderTemplatesSelect2.GetCommand(scmdbuf, False)
     cmOrderTemplatesSelect2.ErrorMask = CType(1, ErrorMask)
     OrderTemplatesSelect2 = cmOrderTemplatesSelect2.FetchData()

     Dim i As Integer = 0

     ' HasMoreRows is first set by FetchData and then by each Read. The check on i stops a page at
     ' maxRows rows and never stops the -1 case.
     While cmOrderTemplatesSelect2.HasMoreRows AndAlso i <> maxRows
         m_OrderTemplateID = dsDefault.Db.GetInt32(OrderTemplatesSelect2, 0, m__OrderTemplateIDIsNull)
         m_OrderTemplateDescription = dsDefault.Db.GetString(OrderTemplatesSelect2, 1, m__OrderTemplateDescriptionIsNull)
         m_CompanyID = dsDefault.Db.GetInt32(OrderTemplatesSelect2, 2, m__CompanyIDIsNull)
         m_CompanyName = dsDefault.Db.GetString(OrderTemplatesSelect2, 3, m__CompanyNameIsNull)
         m_OrderTemplateActive = dsDefault.Db.GetBoolean(OrderTemplatesSelect2, 4, m__OrderTemplateActiveIsNull)
         m_CompanyName = dsDefault.Db.GetString(OrderTemplatesSelect2, 3, m__CompanyNameIsNull)

         rowOrderTemplates = OrderTemplateViewSet.OrderTemplates.NewOrderTemplatesRow()

         ' Each column becomes DBNull when its null flag is set, so the DataRow keeps SQL NULLs
         ' instead of the default values the getters leave.
         rowOrderTemplates("OrderTemplateID") = IIf(m__OrderTemplateIDIsNull, System.Convert.DBNull, m_OrderTemplateID)
         rowOrderTemplates("OrderTemplateDescription") = IIf(m__OrderTemplateDescriptionIsNull, System.Convert.DBNull, m_OrderTemplateDescription)
         rowOrderTemplates("CompanyID") = IIf(m__CompanyIDIsNull, System.Convert.DBNull, m_CompanyID)
         rowOrderTemplates("CompanyName") = IIf(m__CompanyNameIsNull, System.Convert.DBNull, m_CompanyName)
         rowOrderTemplates("OrderTemplateActive") = IIf(m__OrderTemplateActiveIsNull, System.Convert.DBNull, m_OrderTemplateActive)

         AddRowOrdertemplates()


         i = i + 1
         cmOrderTemplatesSelect2.HasMoreRows = OrderTemplatesSelect2.Read()
     End While

     OrderTemplatesSelect2.Close()
     dsDefault.CloseConnection(connOrderTemplatesSelect2)

     ' Fill and FillPage also call Cleanup in their Finally blocks, so the data store is rebuilt
     ' again after this.
     Cleanup()
 End Sub

 Protected Sub Cleanup()
     ' The old store is disposed and a fresh one is made from the connection string, so later
     ' calls on this adapter have a live store.
     dsDefault.Dispose()
     dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
 End Sub

 Private Sub AddRowOrdertemplates()
     OrderTemplateViewSet.OrderTemplates.AddOrderTemplatesRow(rowOrderTemplates)
     ' Marks the row Unchanged, so the filled data set does not report these rows as pending
     ' inserts.
     rowOrderTemplates.AcceptChanges()
 End Sub
 ''' <summary>
 ''' Resets every shared field to its default so that nothing from a previous call leaks into the
 ''' next query.
 ''' </summary>
 Private Sub Initialize()
     resourceManager = Utils.ResourceManager.Instance

     AV8lngComp = 0
     

     scmdbuf = ""
     sWhereString = ""
     m_RecordCount = 0

     sDynWhereString = ""

     sDynOrderString = ""
     sDynRevOrderString = ""

     sWhereSep = ""
     m__OrderTemplateIDIsNull = False
     m_OrderTemplateID = 0
     m__OrderTemplateDescriptionIsNull = False
     m_OrderTemplateDescription = ""
     m__CompanyIDIsNull = False
     m_CompanyID = 0
     m__CompanyNameIsNull = False
     m_CompanyName = ""
     m__OrderTemplateActiveIsNull = False
     m_OrderTemplateActive = False
     ' If no transaction was assigned, or the one assigned has finished, this uses the one stored
     ' in the thread's "_Deklarit_Transaction" slot, if there is one. If the slot is empty,
     ' Transaction becomes Nothing.
     If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
         Transaction = CType(System.Threading.Thread.GetData( _
         System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
     End If
 End Sub
End Class 'OrderTemplateViewDataAdapter
#End Region

#Region "			OrderTemplateViewDataReader class"
''' <summary>
''' Opens a reader for the order-template view; the caller reads it and then calls Close or Dispose.
''' </summary>
Public Class OrderTemplateViewDataReader
Implements IDisposable

#Region "			Data Members"

#Region "			Private Variables"

 Private scmdbuf As String
#End Region

#Region "			SELECTS"

 Private sWhereString As String
 Private m_Disposed As Boolean
#End Region

 Dim dsDefault As DataStore
 Dim connDefault As ReadWriteConnection
 Dim cmOrderTemplatesSelect3 As ReadWriteCommand
 Dim OrderTemplatesSelect3 As IDataReader
#End Region

 Public Sub New()
     MyBase.New()
 End Sub

 ''' <summary>
 ''' Any earlier open reader, connection and store are released before a new data store is created
 ''' for this Open.
 ''' </summary>
 Private Sub init_reader()
     If dsDefault IsNot Nothing Then Dispose()
     Initialize()
     dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
     m_Disposed = False
 End Sub


 ''' <summary>
 ''' Builds the same joined SELECT and company filter as the adapter, but with no paging. A company
 ''' ID of zero returns all companies' templates.
 ''' </summary>
 Public Function Open(ByVal lngCompanyID As Int32) As System.Data.IDataReader
     init_reader()

     connDefault = dsDefault.GetReadWriteConnection()
     scmdbuf = "SELECT T1.[OrderTemplateID], T1.[OrderTemplateDescription], T1.[CompanyID], T2.[CompanyName]," &
     " T1.[OrderTemplateActive] FROM ([OrderTemplates] T1 INNER JOIN [Company] T2 ON T2.[CompanyID] = T1.[CompanyID])"
     sWhereString = ""
     If lngCompanyID <> 0 Then
         If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
             sWhereString = sWhereString & " and (T1.[CompanyID] = " & (lngCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture)) & ")"
         Else
             sWhereString = sWhereString & "T1.[CompanyID] = " & (lngCompanyID.ToString(System.Globalization.CultureInfo.InvariantCulture))
         End If
     End If
    

     If String.Compare("".TrimEnd(" "c), sWhereString.TrimEnd(" "c), False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
         scmdbuf = scmdbuf & " WHERE " & sWhereString
     End If
     If scmdbuf Is Nothing Then
         scmdbuf = ""
     End If

     cmOrderTemplatesSelect3 = connDefault.GetCommand(scmdbuf, False)
     cmOrderTemplatesSelect3.ErrorMask = CType(1, ErrorMask)
     ' CloseConnection ties the connection's lifetime to the returned reader, so closing the
     ' reader also closes the connection.
     OrderTemplatesSelect3 = cmOrderTemplatesSelect3.ExecuteReader(CommandBehavior.CloseConnection)
     Return OrderTemplatesSelect3
 End Function

 Public Sub Dispose() Implements IDisposable.Dispose
     ' m_Disposed makes repeated Dispose or Close calls do nothing until init_reader clears it.
     If Not m_Disposed Then
         m_Disposed = True
         Try
             ' Nested Finally blocks release the reader, the connection and the data store in that
             ' order, even when an earlier step throws.
             If OrderTemplatesSelect3 IsNot Nothing Then OrderTemplatesSelect3.Close()
         Finally
             Try
                 If connDefault IsNot Nothing Then connDefault.Close()
             Finally
                 Cleanup()
             End Try
         End Try
     End If
 End Sub

 Public Sub Close()
     Dispose()
 End Sub

 Protected Sub Cleanup()
     ' Disposes the store without creating a new one; the next Open creates it again.
     If dsDefault IsNot Nothing Then dsDefault.Dispose()
 End Sub

 Private Sub Initialize()

     m_Disposed = False

     scmdbuf = ""
     sWhereString = ""
 End Sub
End Class 'OrderTemplateViewDataReader
#End Region
