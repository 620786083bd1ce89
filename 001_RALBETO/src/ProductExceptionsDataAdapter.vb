' Reads product exception rows, joined with their product and company, from SQL Server in two
' ways: ProductExceptionsDataAdapter fills a typed ProductExceptionsDataSet, either whole or one
' page at a time, and ProductExceptionsDataReader returns a live forward-only reader. Both build
' the same SELECT text from a filter fragment produced by QueryHelper and an ORDER BY clause built
' from a list of OrderAttribute objects, whose enum values index a shared column-name array. The
' adapter keeps per-call state in fields. Fill or FillPage resets those fields and runs
' executePrivate, which copies each row's columns into fields and then into a new table row, and
' then replaces its DataStore. GetRecordCount runs a COUNT(*) with the same joins and filter so
' callers can size pages, while the reader must be opened with Open and released with Dispose or
' Close.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.Common
Imports Deklarit.Data
Imports Deklarit.Utils
''' <summary>
''' Read-only adapter: data flows from the database into the typed set through Fill and FillPage
''' only, and Update always throws.
''' </summary>
Public Class ProductExceptionsDataAdapter
    Inherits MarshalByRefObject
    Implements Data.IDataAdapter
    Implements IProductExceptionsDataAdapter
    ''' <summary>
    ''' Typed set targeted by the current Fill or FillPage; executePrivate adds every fetched row to
    ''' its ProductException table.
    ''' </summary>
    Private ProductExceptionsSet As ProductExceptionsDataSet
    ''' <summary>
    ''' When this holds a transaction, the row query runs on that transaction's connection instead
    ''' of a fresh read-only one; Initialize may take it from thread data.
    ''' </summary>
    Private daCurrentTransaction As Data.IDbTransaction
    Private filterCondition As String
    ''' <summary>
    ''' SQL fragment appended directly after the joined FROM clause in both the count query and the
    ''' row query; it is only set through the Filter property.
    ''' </summary>
    Private filterString As String
    Private filterStringCond As String
    ''' <summary>
    ''' ORDER BY text, rebuilt from Order in the constructor and again at the start of each Fill or
    ''' FillPage, so later edits to the Order list take effect on the next fill.
    ''' </summary>
    Private orderString As String
    Private orderArray As ArrayList
    ''' <summary>
    ''' Created lazily by GetFillParameters as an empty array, and the same instance is returned on
    ''' every later call.
    ''' </summary>
    Private fillDataParameters() As SqlClient.SqlParameter
    Private rowProductException As ProductExceptionsDataSet.ProductExceptionRow
    ''' <summary>
    ''' Holds the result of the last GetRecordCount; it is set to 0 when the count column is DBNull.
    ''' </summary>
    Private m_RecordCount As Integer
    ''' <summary>
    ''' Column buffers: executePrivate copies each reader column into one of these, with a matching
    ''' IsNull flag, before moving the values into a table row; Initialize resets them all before
    ''' each fill.
    ''' </summary>
    Private m_ProductID As Integer
    Private m_CompanyID As Integer
    Private m_ExceptionPrice As Decimal
    ''' <summary>
    ''' SELECT text chosen by executePrivate according to the paging arguments.
    ''' </summary>
    Private scmdbuf As String
    Private m_ExceptionStartDate As DateTime
    Private m_ExceptionEndDate As DateTime
    Private m__CompanyNameIsNull As Boolean
    Private m__ProductPLUCodeIsNull As Boolean
    Private m__ProductDescriptionIsNull As Boolean
    Private m__ExceptionPriceIsNull As Boolean
    Private m__ExceptionStartDateIsNull As Boolean
    Private m__ExceptionEndDateIsNull As Boolean
    Private m__ExceptionDateRequiredIsNull As Boolean
    Private m_ExceptionDateRequired As Boolean
    Private m__ExceptionActiveIsNull As Boolean
    Private m_ExceptionActive As Boolean
    Private m__ProductIDIsNull As Boolean
    Private m__CompanyIDIsNull As Boolean
    Private m_CompanyName As String
    Private m_ProductPLUCode As String
    Private m_ProductDescription As String
    ''' <summary>
    ''' Each instance starts with its own DataStore, and Cleanup disposes and replaces it after
    ''' every read, so one store never serves two fills.
    ''' </summary>
    Private dsDefault As New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    Private resourceManager As System.Resources.ResourceManager
    ''' <summary>
    ''' The Select1 trio serves only the COUNT(*) query, and the Select2 trio serves only the row
    ''' query in executePrivate.
    ''' </summary>
    Private connProductExceptionSelect1 As ReadOnlyConnection
    Private cmProductExceptionSelect1 As ReadOnlyCommand
    Private ProductExceptionSelect1 As IDataReader
    Private connProductExceptionSelect2 As ReadOnlyConnection
    Private cmProductExceptionSelect2 As ReadOnlyCommand
    Private ProductExceptionSelect2 As IDataReader
    ''' <summary>
    ''' One ORDER BY term: the attribute, its direction, and the qualified column text taken from
    ''' attributeNames when the object is constructed.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
            OrderAttributeName = attributeName
            OrderAttributeAscending = ascending
            ' The enum value is used as an array index, so each Attribute must have an entry at
            ' the same position in attributeNames.
            OrderAttributeString = ProductExceptionsDataAdapter.attributeNames(OrderAttributeName)
        End Sub
        ''' <summary>
        ''' The one-argument form always sorts ascending.
        ''' </summary>
        Public Sub New(ByVal attributeName As Attribute)
            OrderAttributeName = attributeName
            OrderAttributeAscending = True
            OrderAttributeString = ProductExceptionsDataAdapter.attributeNames(OrderAttributeName)
        End Sub
    End Class
    ''' <summary>
    ''' The order of these members must match attributeNames, because OrderAttribute and
    ''' GetAttributeName index that array by the enum value.
    ''' </summary>
    Public Enum Attribute
        CompanyName
        ProductPLUCode
        ProductDescription
        ExceptionPrice
        ExceptionStartDate
        ExceptionEndDate
        ExceptionDateRequired
        ExceptionActive
    End Enum
    ''' <summary>
    ''' The prefixes T1, T2 and T3 match the aliases for ProductException, Product and Company in
    ''' every FROM clause below.
    ''' </summary>
    Private Shared attributeNames As String() = {"T3.[CompanyName]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T1.[ExceptionPrice]", "T1.[ExceptionStartDate]", "T1.[ExceptionEndDate]", "T1.[ExceptionDateRequired]", "T1.[ExceptionActive]"}
    ''' <summary>
    ''' Starts with an empty Order, so orderString is empty and queries are unsorted until callers
    ''' add OrderAttribute entries.
    ''' </summary>
    Public Sub New()
        Init_order_Productexception()
        Me.orderString = GetOrderString(Me.Order)
    End Sub
    Public Property Transaction() As System.Data.IDbTransaction
        Get
            Return Me.daCurrentTransaction
        End Get
        Set(ByVal Value As System.Data.IDbTransaction)
            Me.daCurrentTransaction = Value
        End Set
    End Property
    Public Property Order() As ArrayList
        Get
            Return Me.orderArray
        End Get
        Set(ByVal Value As ArrayList)
            Me.orderArray = Value
        End Set
    End Property
    ''' <summary>
    ''' Example: an ascending ProductDescription term followed by a descending ExceptionPrice term
    ''' gives " ORDER BY  T2.[ProductDescription],  T1.[ExceptionPrice] DESC". An empty list gives
    ''' an empty string, so nothing is appended to the query.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim sOrderString As String = ""
        Dim sSeparator As String = ""
        If ListOrder.Count > 0 Then
            sSeparator = " ORDER BY "
        End If
        ' Each element is converted to this class's OrderAttribute, so any other type in the list
        ' fails at run time.
        Dim orderAttr As OrderAttribute
        For Each orderAttr In ListOrder
            If orderAttr.OrderAttributeAscending Then
                sOrderString &= sSeparator & " " & orderAttr.OrderAttributeString
            Else
                sOrderString &= sSeparator & " " & orderAttr.OrderAttributeString & " DESC"
            End If
            ' After the first term, every later term is joined with a comma instead of repeating
            ' ORDER BY.
            sSeparator = ", "
        Next
        Return sOrderString
    End Function
    ''' <summary>
    ''' The setter discards its value, so the getter always reports Passthrough.
    ''' </summary>
    Public Property MissingMappingAction As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return Data.MissingMappingAction.Passthrough
        End Get
        Set
        End Set
    End Property
    Public Property MissingSchemaAction As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return Data.MissingSchemaAction.Ignore
        End Get
        Set
        End Set
    End Property
    ''' <summary>
    ''' A new, empty collection is returned on each call, so mappings added to it are not kept and
    ''' have no effect on Fill.
    ''' </summary>
    Public ReadOnly Property TableMappings As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim colDTMC As Common.DataTableMappingCollection = New Common.DataTableMappingCollection
            Return colDTMC
        End Get
    End Property
  ''' <summary>
  ''' Returns the tables already present in the given set without reading any schema from the
  ''' database; schemaType does not change the result.
  ''' </summary>
  Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
      Dim arr(dataSet.Tables.Count - 1) As DataTable
      dataSet.Tables.CopyTo(arr, 0)
      Return arr
  End Function
  Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
      ' Saving changes is not supported through this adapter; any call throws.
      Throw New InvalidOperationException
  End Function
  Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
      If (Me.fillDataParameters Is Nothing) Then
          Me.fillDataParameters = New SqlClient.SqlParameter() {}
      End If
      Return Me.fillDataParameters
  End Function
  ''' <summary>
  ''' Accepts any DataSet. A typed ProductExceptionsDataSet is filled in place, and any other set
  ''' receives the rows through Merge from a temporary typed set.
  ''' </summary>
  Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IProductExceptionsDataAdapter.Fill, IDataAdapter.Fill
      Me.ProductExceptionsSet = TryCast(dataSet, ProductExceptionsDataSet)
      If (Not (Me.ProductExceptionsSet) Is Nothing) Then
          Return Fill(Me.ProductExceptionsSet)
      Else
          ' The temporary typed set is filled first and then merged, so the caller's set gets the
          ' ProductException table and its rows. This path returns 0, as the typed path does.
          ProductExceptionsSet = New ProductExceptionsDataSet
          Fill(Me.ProductExceptionsSet)
          dataSet.Merge(Me.ProductExceptionsSet)
          Return 0
      End If
  End Function
  ''' <summary>
  ''' Same dispatch as Fill(DataSet), but passes startRow and maxRows through to the typed FillPage.
  ''' </summary>
  Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductExceptionsDataAdapter.FillPage
      Me.ProductExceptionsSet = TryCast(dataSet, ProductExceptionsDataSet)
      If (Not (Me.ProductExceptionsSet) Is Nothing) Then
          Return FillPage(Me.ProductExceptionsSet, startRow, maxRows)
      Else
          ProductExceptionsSet = New ProductExceptionsDataSet
          FillPage(Me.ProductExceptionsSet, startRow, maxRows)
          dataSet.Merge(Me.ProductExceptionsSet)
          Return 0
      End If
  End Function
  ''' <summary>
  ''' The steps run in a fixed order: store the target set, reset the field buffers, refresh
  ''' orderString from Order, run the query, and then Cleanup in Finally so the DataStore is
  ''' replaced even if the query throws.
  ''' </summary>
  Public Overridable Function Fill(ByVal dataSet As ProductExceptionsDataSet) As Integer Implements IProductExceptionsDataAdapter.Fill
      Me.ProductExceptionsSet = dataSet
      Me.rowProductException = Me.ProductExceptionsSet.ProductException.NewProductExceptionRow
      Initialize()
      Me.orderString = ProductExceptionsDataAdapter.GetOrderString(Me.Order)
      Try
          ' A startRow of 0 with a maxRows of -1 means no TOP clause, no skipped rows and no row
          ' limit, so every matching row is loaded.
          Me.executePrivate(0, -1)
      Finally
          Cleanup()
      End Try
      ' The return value is always 0, not the number of rows loaded; callers that need a count use
      ' GetRecordCount.
      Return 0
  End Function
  Public Overridable Function FillPage(ByVal dataSet As ProductExceptionsDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductExceptionsDataAdapter.FillPage
      Me.ProductExceptionsSet = dataSet
      Me.rowProductException = Me.ProductExceptionsSet.ProductException.NewProductExceptionRow
      Initialize()
      Me.orderString = ProductExceptionsDataAdapter.GetOrderString(Me.Order)
      Try
          Me.executePrivate(startRow, maxRows)
      Finally
          Cleanup()
      End Try
      ' The return value is always 0 here as well, whatever the page contains.
      Return 0
  End Function
    Public Overridable Function GetRecordCount() As Integer Implements IProductExceptionsDataAdapter.GetRecordCount
        Return GetInternalRecordCount()
    End Function
    ''' <summary>
    ''' Counts the rows that the current filter matches, using the same joins as the row query but
    ''' with no ORDER BY. The connection is picked from Transaction just as executePrivate picks
    ''' one.
    ''' </summary>
    Private Function GetInternalRecordCount() As Integer
        If (Me.daCurrentTransaction Is Nothing OrElse Me.daCurrentTransaction.Connection Is Nothing) Then
            Me.connProductExceptionSelect1 = Me.dsDefault.GetReadOnlyConnection
        Else
            Me.connProductExceptionSelect1 = Me.dsDefault.GetReadOnlyExternalConnection(Me.daCurrentTransaction.Connection, Me.daCurrentTransaction)
        End If
        Me.ProductExceptionSelect1 = Nothing
        Try
        Me.cmProductExceptionSelect1 = Me.connProductExceptionSelect1.GetCommand("SELECT COUNT(*) FROM (([ProductException] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID])" & filterString & " ", False)
        Me.cmProductExceptionSelect1.ErrorMask = Deklarit.Data.ErrorMask.EOFIgnore
        Me.ProductExceptionSelect1 = Me.cmProductExceptionSelect1.FetchData
        ' COUNT(*) normally yields a number; a DBNull result is treated as zero rows.
        If Me.ProductExceptionSelect1.IsDBNull(0) Then
            Me.m_RecordCount = 0
        Else
            Me.m_RecordCount = Me.ProductExceptionSelect1.GetInt32(0)
        End If
        Finally
        ' Closes the reader and connection whether or not the query succeeded, so a failed count
        ' does not leave the connection open.
        If Not Me.ProductExceptionSelect1 Is Nothing Then Me.ProductExceptionSelect1.Close()
        Me.dsDefault.CloseConnection(Me.connProductExceptionSelect1)
        End Try
        Return Me.m_RecordCount
    End Function

    ''' <summary>
    ''' Builds the SELECT text from the paging arguments, skips startRow rows, copies up to maxRows
    ''' rows into the typed set, and then closes the reader and connection and replaces the
    ''' DataStore. It needs ProductExceptionsSet to be set first, which Fill and FillPage both do.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' A transaction set by the caller or by Initialize routes the query onto that
        ' transaction's connection.
        If (Me.daCurrentTransaction Is Nothing) Then
            Me.connProductExceptionSelect2 = Me.dsDefault.GetReadOnlyConnection
        Else
            Me.connProductExceptionSelect2 = Me.dsDefault.GetReadOnlyExternalConnection(Me.daCurrentTransaction.Connection, Me.daCurrentTransaction)
        End If
        ' The database can only cut rows from the top, so TOP covers the skipped rows plus the
        ' page, and the skipping happens below on the client.
        If maxRows >= 0 Then
            If startRow = 0 Then
                Me.scmdbuf = "SELECT TOP " & maxRows.ToString & "  T3.[CompanyName], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ExceptionPrice], T1.[ExceptionStartDate], T1.[ExceptionEndDate], T1.[ExceptionDateRequired], T1.[ExceptionActive], T1.[ProductID], T1.[CompanyID] FROM (([ProductException] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID])" & filterString & " " & Me.orderString & ""
            Else
                ' Example: a startRow of 20 with a maxRows of 10 asks for TOP 30; the loop below
                ' discards the first 20 rows and keeps rows 21 to 30.
                Me.scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString & "  T3.[CompanyName], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ExceptionPrice], T1.[ExceptionStartDate], T1.[ExceptionEndDate], T1.[ExceptionDateRequired], T1.[ExceptionActive], T1.[ProductID], T1.[CompanyID] FROM (([ProductException] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID])" & filterString & " " & Me.orderString & ""
            End If
        Else
            ' A negative maxRows means the query has no TOP clause and returns all matching rows.
            Me.scmdbuf = "SELECT T3.[CompanyName], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ExceptionPrice], T1.[ExceptionStartDate], T1.[ExceptionEndDate], T1.[ExceptionDateRequired], T1.[ExceptionActive], T1.[ProductID], T1.[CompanyID] FROM (([ProductException] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID])" & filterString & " " & Me.orderString & " "
        End If
        Me.cmProductExceptionSelect2 = Me.connProductExceptionSelect2.GetCommand(scmdbuf, False)
        Me.cmProductExceptionSelect2.ErrorMask = Deklarit.Data.ErrorMask.EOFIgnore
        Me.ProductExceptionSelect2 = Me.cmProductExceptionSelect2.FetchData
        ' The column reads below come before any Read call, so the loop treats the reader as
        ' already on the first row after FetchData. Each Read here advances past one row, and the
        ' skipping stops early if the result runs out.
        While Me.cmProductExceptionSelect2.HasMoreRows AndAlso (startRow > 0)
            Me.cmProductExceptionSelect2.HasMoreRows = Me.ProductExceptionSelect2.Read
            startRow = (startRow - 1)
        End While
        Dim i As Integer = 0
        ' The loop compares with "<>" rather than "<", so a maxRows of -1 is never reached and the
        ' loop reads until HasMoreRows is false. A maxRows of 0 reads no rows.
        While Me.cmProductExceptionSelect2.HasMoreRows AndAlso (i <> maxRows)
            Me.m_CompanyName = Me.dsDefault.Db.GetString(ProductExceptionSelect2, 0, Me.m__CompanyNameIsNull)
            Me.m_ProductPLUCode = Me.dsDefault.Db.GetString(ProductExceptionSelect2, 1, Me.m__ProductPLUCodeIsNull)
            Me.m_ProductDescription = Me.dsDefault.Db.GetString(ProductExceptionSelect2, 2, Me.m__ProductDescriptionIsNull)
            ' Each Get call sets its IsNull flag through the third argument, and the row
            ' assignments below turn that flag into DBNull.
            Me.m_ExceptionPrice = Me.dsDefault.Db.GetDecimal(Me.ProductExceptionSelect2, 3, Me.m__ExceptionPriceIsNull)
            Me.m_ExceptionStartDate = Me.dsDefault.Db.GetDateTime(Me.ProductExceptionSelect2, 4, Me.m__ExceptionStartDateIsNull)
            Me.m_ExceptionEndDate = Me.dsDefault.Db.GetDateTime(Me.ProductExceptionSelect2, 5, Me.m__ExceptionEndDateIsNull)
            Me.m_ExceptionDateRequired = Me.dsDefault.Db.GetBoolean(Me.ProductExceptionSelect2, 6, Me.m__ExceptionDateRequiredIsNull)
            Me.m_ExceptionActive = Me.dsDefault.Db.GetBoolean(Me.ProductExceptionSelect2, 7, Me.m__ExceptionActiveIsNull)
            Me.m_ProductID = Me.dsDefault.Db.GetInt32(Me.ProductExceptionSelect2, 8, Me.m__ProductIDIsNull)
            Me.m_CompanyID = Me.dsDefault.Db.GetInt32(Me.ProductExceptionSelect2, 9, Me.m__CompanyIDIsNull)
            Me.m_ProductPLUCode = Me.dsDefault.Db.GetString(ProductExceptionSelect2, 1, Me.m__ProductPLUCodeIsNull)
            Me.m_ProductDescription = Me.dsDefault.Db.GetString(ProductExceptionSelect2, 2, Me.m__ProductDescriptionIsNull)
            Me.m_CompanyName = Me.dsDefault.Db.GetString(ProductExceptionSelect2, 0, Me.m__CompanyNameIsNull)

            ' A new row is built for every record, because each row is added to the table and
            ' cannot be reused.
            Me.rowProductException = Me.ProductExceptionsSet.ProductException.NewProductExceptionRow
            ' IIf evaluates both branches, which is harmless here because both are plain field
            ' values. The result is stored as Object, which Option Strict Off allows.
            Me.rowProductException("CompanyName") = IIf(Me.m__CompanyNameIsNull, DBNull.Value, Me.m_CompanyName)
            Me.rowProductException("ProductPLUCode") = IIf(Me.m__ProductPLUCodeIsNull, DBNull.Value, Me.m_ProductPLUCode)
            Me.rowProductException("ProductDescription") = IIf(Me.m__ProductDescriptionIsNull, DBNull.Value, Me.m_ProductDescription)
            Me.rowProductException("ExceptionPrice") = IIf(Me.m__ExceptionPriceIsNull, DBNull.Value, Me.m_ExceptionPrice)
            Me.rowProductException("ExceptionStartDate") = IIf(Me.m__ExceptionStartDateIsNull, DBNull.Value, Me.m_ExceptionStartDate)
            Me.rowProductException("ExceptionEndDate") = IIf(Me.m__ExceptionEndDateIsNull, DBNull.Value, Me.m_ExceptionEndDate)
            Me.rowProductException("ExceptionDateRequired") = IIf(Me.m__ExceptionDateRequiredIsNull, DBNull.Value, Me.m_ExceptionDateRequired)
            Me.rowProductException("ExceptionActive") = IIf(Me.m__ExceptionActiveIsNull, DBNull.Value, Me.m_ExceptionActive)
            ' ProductID and CompanyID are read into fields but are not written to the row.
            Me.AddRowProductexception()
            i = (i + 1)
            ' HasMoreRows becomes false once Read finds no further row, which ends the loop.
            Me.cmProductExceptionSelect2.HasMoreRows = Me.ProductExceptionSelect2.Read
        End While
        Me.ProductExceptionSelect2.Close()
        Me.dsDefault.CloseConnection(Me.connProductExceptionSelect2)
        Me.Cleanup()
    End Sub
  ''' <summary>
  ''' Disposes the DataStore and creates a new one for the next call. Both executePrivate and the
  ''' Fill methods call this, so it runs after every read.
  ''' </summary>
  Protected Sub Cleanup()
      Me.dsDefault.Dispose()
      Me.dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
  End Sub
  ''' <summary>
  ''' Adds the buffered row and then marks it Unchanged with AcceptChanges, so rows loaded from the
  ''' database do not appear as pending inserts in the set.
  ''' </summary>
  Private Sub AddRowProductexception()
      Me.ProductExceptionsSet.ProductException.AddProductExceptionRow(Me.rowProductException)
      Me.rowProductException.AcceptChanges()
  End Sub
    ''' <summary>
    ''' The getter returns the raw condition, while the setter also derives filterString, which both
    ''' queries append after their joins. The new filter is used by the next Fill, FillPage or
    ''' GetRecordCount.
    ''' </summary>
    Public Property Filter() As String Implements IProductExceptionsDataAdapter.Filter
        Get
            Return Me.filterCondition
        End Get
        Set(ByVal Value As String)
            Me.filterCondition = Value
            Me.filterString = QueryHelper.GetFilterString(Me.filterCondition)
            Me.filterStringCond = QueryHelper.AddFilterString(Me.filterCondition)
        End Set
    End Property
    ''' <summary>
    ''' Replaces any existing Order with an empty list.
    ''' </summary>
    Private Sub Init_order_Productexception()
        Order = New ArrayList
    End Sub
    ''' <summary>
    ''' Returns the aliased column text for an attribute, for example "T1.[ExceptionPrice]" for
    ''' ExceptionPrice, which is useful when writing a Filter.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
        Return attributeNames(attributeValue)
    End Function
  ''' <summary>
  ''' Resets every column buffer and IsNull flag to its default so that no values carry over from a
  ''' previous fill.
  ''' </summary>
  Private Sub Initialize()
      resourceManager = Deklarit.Utils.ResourceManager.Instance
      m_RecordCount = 0
      scmdbuf = ""
      m__CompanyNameIsNull = False
      m_CompanyName = ""
      m__ProductPLUCodeIsNull = False
      m_ProductPLUCode = ""
      m__ProductDescriptionIsNull = False
      m_ProductDescription = ""
      m__ExceptionPriceIsNull = False
      m_ExceptionPrice = 0.0
      m__ExceptionStartDateIsNull = False
      m_ExceptionStartDate = DateTime.MinValue
      m__ExceptionEndDateIsNull = False
      m_ExceptionEndDate = DateTime.MinValue
      m__ExceptionDateRequiredIsNull = False
      m_ExceptionDateRequired = False
      m__ExceptionActiveIsNull = False
      m_ExceptionActive = False
      m__ProductIDIsNull = False
      m_ProductID = 0
      m__CompanyIDIsNull = False
      m_CompanyID = 0

      ' A transaction is taken from the thread only when none is set or the one that is set has no
      ' connection, so a live transaction set by the caller is kept.
      If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
          ' Thread.GetData returns Object; the implicit cast to IDbTransaction compiles because
          ' Option Strict is Off, and an empty slot leaves Transaction as Nothing.
          Transaction = System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"))
      End If
  End Sub

End Class

''' <summary>
''' Gives forward-only access to the same joined rows without loading them into a DataSet. The
''' caller reads the IDataReader returned by Open, and this object owns the reader, connection and
''' store until Dispose.
''' </summary>
Public Class ProductExceptionsDataReader
  Implements IDisposable
  Private filterCondition As String
  Private filterString As String
  Private filterStringCond As String
  Private orderString As String
  Private orderArray As ArrayList
  ''' <summary>
  ''' Guards Dispose so it acts once per Open; init_reader clears it again so the next Open can be
  ''' released too.
  ''' </summary>
  Private m_Disposed As Boolean
  ''' <summary>
  ''' Stays Nothing until Open creates it, which is why Cleanup checks for Nothing.
  ''' </summary>
  Private dsDefault As DataStore
  Private connDefault As ReadWriteConnection
  Private cmProductExceptionSelect3 As ReadWriteCommand
  Private ProductExceptionSelect3 As IDataReader
  ''' <summary>
  ''' This is a separate type from the adapter's OrderAttribute. This class's GetOrderString
  ''' converts each list element to this type, so the adapter's order objects cannot be put in this
  ''' Order list.
  ''' </summary>
  Public Class OrderAttribute
      Public OrderAttributeName As Attribute
      Public OrderAttributeAscending As Boolean
      Public OrderAttributeString As String
      Public Sub New(ByVal attributeName As Attribute, ByVal ascending As Boolean)
          OrderAttributeName = attributeName
          OrderAttributeAscending = ascending
          OrderAttributeString = ProductExceptionsDataReader.attributeNames(OrderAttributeName)
      End Sub
      Public Sub New(ByVal attributeName As Attribute)
          OrderAttributeName = attributeName
          OrderAttributeAscending = True
          OrderAttributeString = ProductExceptionsDataReader.attributeNames(OrderAttributeName)
      End Sub
  End Class
  Public Enum Attribute
      CompanyName
      ProductPLUCode
      ProductDescription
      ExceptionPrice
      ExceptionStartDate
      ExceptionEndDate
      ExceptionDateRequired
      ExceptionActive
  End Enum
  ''' <summary>
  ''' Same aliases as the adapter, matching T1, T2 and T3 in the query built by Open.
  ''' </summary>
  Private Shared attributeNames As String() = {"T3.[CompanyName]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T1.[ExceptionPrice]", "T1.[ExceptionStartDate]", "T1.[ExceptionEndDate]", "T1.[ExceptionDateRequired]", "T1.[ExceptionActive]"}
  Public Sub New()
      Init_order_Productexception()
      Me.orderString = GetOrderString(Me.Order)
  End Sub
  ''' <summary>
  ''' Releases anything from an earlier Open first, then refreshes orderString from Order and
  ''' creates a new DataStore, so calling Open twice does not leave the first reader or connection
  ''' open.
  ''' </summary>
  Private Sub init_reader()
      Dispose()
      Initialize()
      Me.orderString = ProductExceptionsDataReader.GetOrderString(Me.Order)
      dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
      m_Disposed = False
  End Sub
  ''' <summary>
  ''' Runs the full query with the current Filter and Order, with no paging and no transaction, and
  ''' returns the open reader.
  ''' </summary>
  Public Function Open() As IDataReader
      init_reader()
      Me.connDefault = Me.dsDefault.GetReadWriteConnection
      Me.cmProductExceptionSelect3 = Me.connDefault.GetCommand("SELECT T3.[CompanyName], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ExceptionPrice], T1.[ExceptionStartDate], T1.[ExceptionEndDate], T1.[ExceptionDateRequired], T1.[ExceptionActive], T1.[ProductID], T1.[CompanyID] FROM (([ProductException] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID])" & filterString & " " & " " & orderString & " " & " ", False)
      Me.cmProductExceptionSelect3.ErrorMask = Deklarit.Data.ErrorMask.EOFIgnore
      ' With CloseConnection, closing the returned reader also closes its connection.
      Me.ProductExceptionSelect3 = Me.cmProductExceptionSelect3.ExecuteReader(CommandBehavior.CloseConnection)
      ' The returned reader stays valid only until Dispose or Close, which close it.
      Return Me.ProductExceptionSelect3
  End Function
  ''' <summary>
  ''' Disposing more than once does nothing. The nested Finally blocks still close the connection
  ''' and dispose the store if closing the reader throws. A reader, connection or store that no
  ''' Open created is skipped.
  ''' </summary>
  Public Sub Dispose() Implements IDisposable.Dispose
      If Not (m_Disposed) Then
          m_Disposed = True
          '-- close a reader
          Try
              If Me.ProductExceptionSelect3 IsNot Nothing Then Me.ProductExceptionSelect3.Close()
          Finally
              Try
                  If Me.connDefault IsNot Nothing Then Me.connDefault.Close()
              Finally
                  Cleanup()
              End Try
          End Try
      End If
  End Sub
  ''' <summary>
  ''' Close is the same as Dispose.
  ''' </summary>
  Public Overloads Sub Close()
      Me.Dispose()
  End Sub
  Public Property Order() As ArrayList
      Get
          Return Me.orderArray
      End Get
      Set(ByVal Value As ArrayList)
          Me.orderArray = Value
      End Set
  End Property
  ''' <summary>
  ''' Same logic as the adapter's GetOrderString, but it converts each element to this class's
  ''' OrderAttribute.
  ''' </summary>
  Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
      Dim sOrderString As String = ""
      Dim sSeparator As String = ""
      If ListOrder.Count > 0 Then
          sSeparator = " ORDER BY "
      End If
      Dim orderAttr As OrderAttribute
      For Each orderAttr In ListOrder
          If orderAttr.OrderAttributeAscending Then
              sOrderString &= sSeparator & " " & orderAttr.OrderAttributeString
          Else
              sOrderString &= sSeparator & " " & orderAttr.OrderAttributeString & " DESC"
          End If
          sSeparator = ", "
      Next
      Return sOrderString
  End Function
  ''' <summary>
  ''' The derived filterString is used only by the next Open; a reader that is already open is not
  ''' affected.
  ''' </summary>
  Public Property Filter() As String
      Get
          Return Me.filterCondition
      End Get
      Set(ByVal Value As String)
          Me.filterCondition = Value
          Me.filterString = QueryHelper.GetFilterString(Me.filterCondition)
          Me.filterStringCond = QueryHelper.AddFilterString(Me.filterCondition)
      End Set
  End Property
  Private Sub Init_order_Productexception()
      Order = New ArrayList
  End Sub
  Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
      Return attributeNames(attributeValue)
  End Function
  ''' <summary>
  ''' Unlike the adapter's Cleanup, this one does not create a replacement store; the next Open
  ''' creates one through init_reader.
  ''' </summary>
  Protected Sub Cleanup()
      If Me.dsDefault IsNot Nothing Then Me.dsDefault.Dispose()
  End Sub

  ''' <summary>
  ''' Only clears the dispose guard; the reader holds no column buffers to reset.
  ''' </summary>
  Private Sub Initialize()
      m_Disposed = False
  End Sub
End Class
