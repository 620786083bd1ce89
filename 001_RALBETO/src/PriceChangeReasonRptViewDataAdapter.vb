' Reads a report of order lines that carry a price change reason, joining order details to
' product, order, employee and company, and loads them into the OrdersDetails table of a
' PriceChangeReasonRptViewDataSet. Every Fill and FillPage overload funnels into the typed
' overload that takes a company name and an inclusive order-date range. That overload stores its
' arguments in fields, rebuilds the ORDER BY text from the Order list and calls executePrivate,
' which runs the SELECT and adds the rows. GetRecordCount runs a matching COUNT(*) query so pages
' can be sized. The Filter text, Order list and Transaction persist across calls on one instance,
' while Cleanup replaces the DataStore after each fill.
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Collections
Imports System.Threading
Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils
Imports AppConfig

''' <summary>
''' Implements the IDataAdapter contract only for reading: Update throws, and the schema and mapping
''' members return fixed values; MarshalByRefObject lets an instance be used across application
''' domains by reference.
''' </summary>
Public Class PriceChangeReasonRptViewDataAdapter
  Inherits MarshalByRefObject
  Implements IDataAdapter, IPriceChangeReasonRptViewDataAdapter

  ''' <summary>
  ''' Target typed dataset for the current fill; each Fill or FillPage overload replaces it before
  ''' executePrivate adds rows to its OrdersDetails table.
  ''' </summary>
  Private PriceChangeReasonRptViewSet As PriceChangeReasonRptViewDataSet

  ''' <summary>
  ''' Transaction used for reads when set; Initialize may fill it from the thread's named data slot.
  ''' </summary>
  Private daCurrentTransaction As System.Data.IDbTransaction

  ''' <summary>
  ''' Raw text given to Filter; filterString holds the form returned by QueryHelper.AddFilterString
  ''' that is spliced into both SQL statements.
  ''' </summary>
  Private filterCondition As String
  Private filterString As String
  Private filterStringCond As String
  ''' <summary>
  ''' ORDER BY clause text, rebuilt from orderArray at construction and at the start of every typed
  ''' Fill and FillPage.
  ''' </summary>
  Private orderString As String
  Private orderArray As ArrayList
  ''' <summary>
  ''' Created once by GetFillParameters; the one-argument Fill and FillPage overloads read their
  ''' company name and dates from these three values.
  ''' </summary>
  Private fillDataParameters() As SqlParameter
  Private rowOrdersDetails As PriceChangeReasonRptViewDataSet.OrdersDetailsRow


  ''' <summary>
  ''' Result of the last GetRecordCount query, which that method also returns.
  ''' </summary>
  Private m_RecordCount As Integer
  ''' <summary>
  ''' Per-row buffers: executePrivate reads each column into an m_ value and its m__...IsNull flag,
  ''' then copies them into a new row; Initialize resets all of them before each fill.
  ''' </summary>
  Private m_OrderID As Integer
  Private m_CompanyID As Integer
  Private m_EmployeeID As Integer
  Private m_ProductID As Integer
  Private m_ItemUnitPrice As Decimal
  Private m_ItemQuantity As Decimal
  Private scmdbuf As String
  ''' <summary>
  ''' AV9dtStart and AV10dtEndO keep the date bounds given to Fill or FillPage until executePrivate
  ''' binds them.
  ''' </summary>
  Private AV9dtStart As DateTime
  Private AV10dtEndO As DateTime
  Private m_OrderedDate As DateTime
  Private m__OrderIDIsNull As Boolean
  Private m__CompanyIDIsNull As Boolean
  Private m__CompanyNameIsNull As Boolean
  Private m__OrderNoIsNull As Boolean
  Private m__OrderedDateIsNull As Boolean
  Private m__EmployeeIDIsNull As Boolean
  Private m__EmployeeFirstNameIsNull As Boolean
  Private m__EmployeeLastNameIsNull As Boolean
  Private m__ProductIDIsNull As Boolean
  Private m__ProductPLUCodeIsNull As Boolean
  Private m__ProductDescriptionIsNull As Boolean
  Private m__ItemUnitPriceIsNull As Boolean
  Private m__ItemQuantityIsNull As Boolean
  Private m__PriceChangeReasonIsNull As Boolean
  ''' <summary>
  ''' AV8strComp keeps the company text passed to the fill; lV8strComp is the LIKE pattern built
  ''' from it.
  ''' </summary>
  Private AV8strComp As String
  Private lV8strComp As String
  Private m_CompanyName As String
  Private m_OrderNo As String
  Private m_EmployeeFirstName As String
  Private m_EmployeeLastName As String
  Private m_ProductPLUCode As String
  Private m_ProductDescription As String
  Private m_PriceChangeReason As String

  ''' <summary>
  ''' DataStore that opens the read-only connections; Cleanup disposes it and builds a new one after
  ''' each fill.
  ''' </summary>
  Private dsDefault As DataStore
  Dim resourceManager As System.Resources.ResourceManager

  ''' <summary>
  ''' Connection, command and reader for the COUNT(*) query; the Select2 trio below serves the row
  ''' query in executePrivate.
  ''' </summary>
  Private connOrdersDetailsSelect1 As ReadOnlyConnection
  Private cmOrdersDetailsSelect1 As ReadOnlyCommand
  Private OrdersDetailsSelect1 As IDataReader

  Private connOrdersDetailsSelect2 As ReadOnlyConnection
  Private cmOrdersDetailsSelect2 As ReadOnlyCommand
  Private OrdersDetailsSelect2 As IDataReader

  ''' <summary>
  ''' Orderable columns; each member's numeric position indexes attributeNames, so the two lists
  ''' must stay in the same order.
  ''' </summary>
  Public Enum Attribute
    OrderID
    CompanyID
    CompanyName
    OrderNo
    OrderedDate
    EmployeeID
    EmployeeFirstName
    EmployeeLastName
    ProductID
    ProductPLUCode
    ProductDescription
    ItemUnitPrice
    ItemQuantity
    PriceChangeReason
  End Enum

  ''' <summary>
  ''' One ORDER BY term: the column chosen from Attribute, its direction, and the SQL column
  ''' expression looked up in attributeNames at construction.
  ''' </summary>
  Public Class OrderAttribute

    Public OrderAttributeName As Attribute
    Public OrderAttributeAscending As Boolean
    Public OrderAttributeString As String

    Public Sub New(ByVal attributeName As Attribute, ByVal isAscending As Boolean)
      Me.OrderAttributeName = attributeName
      Me.OrderAttributeAscending = isAscending
      Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
    End Sub

    ''' <summary>
    ''' Defaults to ascending.
    ''' </summary>
    Public Sub New(ByVal attributeName As Attribute)
      Me.OrderAttributeName = attributeName
      Me.OrderAttributeAscending = True
      Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
    End Sub
  End Class


  ''' <summary>
  ''' Starts with an empty Order list, so orderString is empty and rows come back in whatever order
  ''' the server returns.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)

    Init_order_Ordersdetails()
    orderString = GetOrderString(Order)

  End Sub

  ''' <summary>
  ''' When set, Fill, FillPage and GetRecordCount read through this transaction.
  ''' </summary>
  Public Property [Transaction]() As IDbTransaction
    Get
      Return daCurrentTransaction
    End Get

    Set(ByVal Transaction As IDbTransaction)
      daCurrentTransaction = Transaction
    End Set
  End Property

  ''' <summary>
  ''' Entries must be OrderAttribute instances, since GetOrderString casts each one in its For Each;
  ''' the list is read again at every fill, so changes apply to the next call.
  ''' </summary>
  Public Property [Order]() As ArrayList
    Get
      Return orderArray
    End Get

    Set(ByVal order As ArrayList)
      orderArray = order
    End Set
  End Property


  ''' <summary>
  ''' Builds the ORDER BY clause text, and an empty list gives an empty string. For example,
  ''' OrderedDate ascending then ProductID descending yields " ORDER BY  T3.[OrderedDate],
  ''' T1.[ProductID] DESC"; the leading space lets it follow the WHERE text directly.
  ''' </summary>
  Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
    Dim orderString As String = ""
    Dim Delimiter As String = ""
    Dim currentAttribute As OrderAttribute

    If ListOrder.Count > 0 Then
      Delimiter = " ORDER BY "
    End If

    For Each currentAttribute In ListOrder
      If currentAttribute.OrderAttributeAscending Then
        orderString = orderString & Delimiter & " " & currentAttribute.OrderAttributeString
      Else
        orderString = orderString & Delimiter & " " & currentAttribute.OrderAttributeString & " DESC"
      End If
      ' After the first term, the separator changes from the ORDER BY keyword to a comma.
      Delimiter = ", "
    Next

    Return orderString
  End Function

  ''' <summary>
  ''' Fixed at Passthrough; the setter discards any value.
  ''' </summary>
  Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
    Get
      Return System.Data.MissingMappingAction.Passthrough
    End Get
    Set(ByVal Value As MissingMappingAction)

    End Set
  End Property

  ''' <summary>
  ''' Fixed at Ignore; the setter discards any value.
  ''' </summary>
  Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
    Get
      Return System.Data.MissingSchemaAction.Ignore
    End Get
    Set(ByVal Value As MissingSchemaAction)

    End Set
  End Property


  ''' <summary>
  ''' Returns a new, empty collection on each read, so mappings added to it are not kept.
  ''' </summary>
  Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
    Get
      Dim dtstablemap As DataTableMappingCollection = New DataTableMappingCollection

      Return dtstablemap
    End Get
  End Property

  ''' <summary>
  ''' Adds no schema: it returns the tables already present in dataSet, in their current order,
  ''' whatever schemaType is.
  ''' </summary>
  Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
    Dim adtReturn(dataSet.Tables.Count - 1) As DataTable
    dataSet.Tables.CopyTo(adtReturn, 0)

    Return adtReturn
  End Function

  ''' <summary>
  ''' The adapter is read-only, so any attempt to write changes back throws.
  ''' </summary>
  Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
    Throw New InvalidOperationException
  End Function

  ''' <summary>
  ''' Created on the first call and reused, so callers set the Value of the returned parameters
  ''' (company name, start date, end date, in that order) before calling the one-argument Fill or
  ''' FillPage.
  ''' </summary>
  Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
    If fillDataParameters Is Nothing Then
      Dim param_0 As SqlParameter = New SqlParameter("strCompanyName", SqlDbType.VarChar)
      Dim param_1 As SqlParameter = New SqlParameter("dtStartOrderDate", SqlDbType.DateTime)
      Dim param_2 As SqlParameter = New SqlParameter("dtEndOrderDate", SqlDbType.DateTime)
      fillDataParameters = New SqlParameter() {param_0, param_1, param_2}
    End If
    Return fillDataParameters
  End Function

  ''' <summary>
  ''' Reads all matching rows: a maxRows of -1 drops the TOP clause and never stops the read loop by
  ''' count. Returns 0, not the number of rows added.
  ''' </summary>
  Public Overridable Function Fill(ByVal dataSet As PriceChangeReasonRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As Integer Implements IPriceChangeReasonRptViewDataAdapter.Fill
    PriceChangeReasonRptViewSet = dataSet
    ' Initialize must run before the arguments are stored, because it resets those fields and may
    ' adopt the thread's transaction.
    Initialize()
    AV8strComp = strCompanyName
    AV9dtStart = DateTimeUtil.ResetMilliseconds(dtStartOrderDate)
    AV10dtEndO = DateTimeUtil.ResetMilliseconds(dtEndOrderDate)

    ' Recomputed here so edits to Order since construction take effect.
    orderString = GetOrderString(Order)

    Try
      executePrivate(0, -1)
    Finally
      ' Runs whether or not the query succeeds, so the DataStore is replaced either way.
      Cleanup()
    End Try

    Return 0
  End Function

  ''' <summary>
  ''' Same as Fill but passes startRow and maxRows to executePrivate; for example, startRow 20 and
  ''' maxRows 10 return rows 21 to 30 of the ordered result.
  ''' </summary>
  Public Overridable Function FillPage(ByVal dataSet As PriceChangeReasonRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IPriceChangeReasonRptViewDataAdapter.FillPage
    PriceChangeReasonRptViewSet = dataSet
    Initialize()
    AV8strComp = strCompanyName
    AV9dtStart = DateTimeUtil.ResetMilliseconds(dtStartOrderDate)
    AV10dtEndO = DateTimeUtil.ResetMilliseconds(dtEndOrderDate)

    orderString = GetOrderString(Order)

    Try
      executePrivate(startRow, maxRows)
    Finally
      Cleanup()
    End Try

    Return 0
  End Function

  ''' <summary>
  ''' Lets a pager size its pages with the same company and date rules the fills use.
  ''' </summary>
  Public Overridable Function GetRecordCount(ByVal strCompanyName As String, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As Integer Implements IPriceChangeReasonRptViewDataAdapter.GetRecordCount
    Return GetInternalRecordCount(strCompanyName, dtStartOrderDate, dtEndOrderDate)
  End Function


  ''' <summary>
  ''' Uses its own connection, command and reader, separate from the fill's, needs no ORDER BY, and
  ''' returns the count it also keeps in m_RecordCount.
  ''' </summary>
  Private Function GetInternalRecordCount(ByVal strCompanyName As String, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As Integer

    ' Like the fill, this reads through the Transaction when one has been set.
    If daCurrentTransaction IsNot Nothing AndAlso daCurrentTransaction.Connection IsNot Nothing Then
      connOrdersDetailsSelect1 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
    Else
      connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
    End If
    OrdersDetailsSelect1 = Nothing
    Try

    ' This must keep the same joins and WHERE conditions as the select in executePrivate, or the
    ' count and the filled rows disagree. The Filter property is applied here too. Empty or NULL
    ' PriceChangeReason values are excluded, and both date bounds are inclusive.
    cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " + filterString + " (T1.[PriceChangeReason] <> '') AND (T3.[OrderedDate] >= @dtStartOrderDate and T3.[OrderedDate] <= @dtEndOrderDate) AND (T5.[CompanyName] like @strCompanyName) ", False)
    If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
      cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dtStartOrderDate", SqlDbType.DateTime))
      cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dtEndOrderDate", SqlDbType.DateTime))
      cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@strCompanyName", SqlDbType.VarChar, 50))
    End If
    ' RTrim, then padding with '%' to 50 characters, turns the company text into a prefix pattern:
    ' "Acme  " becomes "Acme" followed by 46 '%' signs, and an empty string becomes 50 '%' signs,
    ' which matches any non-null company name.
    lV8strComp = Utils.StringUtil.PadRight(Utils.StringUtil.RTrim(strCompanyName), 50, "%")
    ' The dates get the same millisecond reset that Fill applies.
    cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, DateTimeUtil.ResetMilliseconds(dtStartOrderDate))
    cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dtEndOrderDate))
    cmOrdersDetailsSelect1.SetParameter(2, lV8strComp)

    cmOrdersDetailsSelect1.ErrorMask = DataStore.DefaultReadOnlyErrorMask

    OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()

    ' A null first column is reported as a count of 0.
    If OrdersDetailsSelect1.IsDBNull(0) Then
      m_RecordCount = 0
    Else
      m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
    End If

    Finally
      ' The reader is still Nothing if the command failed before fetching, so only an opened
      ' reader is closed; the connection is released in every case.
      If OrdersDetailsSelect1 IsNot Nothing Then
        OrdersDetailsSelect1.Close()
      End If

      dsDefault.CloseConnection(connOrdersDetailsSelect1)
    End Try

    Return m_RecordCount

  End Function

  ''' <summary>
  ''' For an untyped DataSet, rows are read into a fresh typed set and then merged in, so the
  ''' caller's dataset gains the OrdersDetails table and its rows; that path returns 0.
  ''' </summary>
  Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IPriceChangeReasonRptViewDataAdapter.Fill
    PriceChangeReasonRptViewSet = TryCast(dataSet, PriceChangeReasonRptViewDataSet)
    If PriceChangeReasonRptViewSet IsNot Nothing Then
      Return Fill(PriceChangeReasonRptViewSet)
    Else
      PriceChangeReasonRptViewSet = New PriceChangeReasonRptViewDataSet
      Fill(PriceChangeReasonRptViewSet)
      dataSet.Merge(PriceChangeReasonRptViewSet)

      Return 0
    End If
  End Function

  ''' <summary>
  ''' Paging counterpart of the untyped Fill: a typed set goes straight through, and any other
  ''' DataSet receives the page by Merge.
  ''' </summary>
  Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IPriceChangeReasonRptViewDataAdapter.FillPage
    PriceChangeReasonRptViewSet = TryCast(dataSet, PriceChangeReasonRptViewDataSet)
    If PriceChangeReasonRptViewSet IsNot Nothing Then
      Return FillPage(PriceChangeReasonRptViewSet, startRow, maxRows)
    Else
      PriceChangeReasonRptViewSet = New PriceChangeReasonRptViewDataSet
      FillPage(PriceChangeReasonRptViewSet, startRow, maxRows)
      dataSet.Merge(PriceChangeReasonRptViewSet)

      Return 0
    End If
  End Function

  ''' <summary>
  ''' Requires GetFillParameters to have been called first. The values are turned back into a string
  ''' and two dates through ToString and DateTime.Parse, so each Value must be set and its text must
  ''' parse as a date.
  ''' </summary>
  Public Overridable Function Fill(ByVal dataSet As PriceChangeReasonRptViewDataSet) As Integer Implements IPriceChangeReasonRptViewDataAdapter.Fill
    If fillDataParameters IsNot Nothing Then
      Fill(dataSet, fillDataParameters(0).Value.ToString(), DateTime.Parse(fillDataParameters(1).Value.ToString()), DateTime.Parse(fillDataParameters(2).Value.ToString()))
    Else
      Throw New ArgumentException
    End If
    Return 0
  End Function

  ''' <summary>
  ''' Like the one-argument Fill, takes its arguments from fillDataParameters and throws
  ''' ArgumentException when they were never requested.
  ''' </summary>
  Public Overridable Function FillPage(ByVal dataSet As PriceChangeReasonRptViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IPriceChangeReasonRptViewDataAdapter.FillPage
    If fillDataParameters IsNot Nothing Then
      FillPage(dataSet, fillDataParameters(0).Value.ToString(), DateTime.Parse(fillDataParameters(1).Value.ToString()), DateTime.Parse(fillDataParameters(2).Value.ToString()), startRow, maxRows)
    Else
      Throw New ArgumentException
    End If
    Return 0
  End Function

  ''' <summary>
  ''' Runs the row query and appends rows to PriceChangeReasonRptViewSet; Fill or FillPage must
  ''' first set the arguments, orderString and the target dataset.
  ''' </summary>
  Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

    '
    ' Open Connection.
    '
    If daCurrentTransaction IsNot Nothing Then
      connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
    Else
      connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
    End If

    '
    ' Declare Cursor.
    '
    '
    ' Optimize for.
    '
    If maxRows >= 0 Then
      If startRow = 0 Then
        scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T1.[OrderID], T3.[CompanyID], T5.[CompanyName], T3.[OrderNo], T3.[OrderedDate], T3.[EmployeeID], T4.[EmployeeFirstName], T4.[EmployeeLastName], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[PriceChangeReason]" + " FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " + filterString + " (T1.[PriceChangeReason] <> '') AND (T3.[OrderedDate] >= @dtStartOrderDate and T3.[OrderedDate] <= @dtEndOrderDate) AND (T5.[CompanyName] like @strCompanyName)" + orderString
      Else
        scmdbuf = "SELECT TOP " + (startRow + maxRows).ToString + "  T1.[OrderID], T3.[CompanyID], T5.[CompanyName], T3.[OrderNo], T3.[OrderedDate], T3.[EmployeeID], T4.[EmployeeFirstName], T4.[EmployeeLastName], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[PriceChangeReason]" + " FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " + filterString + " (T1.[PriceChangeReason] <> '') AND (T3.[OrderedDate] >= @dtStartOrderDate and T3.[OrderedDate] <= @dtEndOrderDate) AND (T5.[CompanyName] like @strCompanyName)" + orderString
      End If

    Else
      scmdbuf = "SELECT T1.[OrderID], T3.[CompanyID], T5.[CompanyName], T3.[OrderNo], T3.[OrderedDate], T3.[EmployeeID], T4.[EmployeeFirstName], T4.[EmployeeLastName], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[PriceChangeReason]" + " FROM (((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [Orders] T3 ON T3.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T4 ON T4.[EmployeeID] = T3.[EmployeeID]) LEFT JOIN [Company] T5 ON T5.[CompanyID] = T3.[CompanyID]) WHERE " + filterString + " (T1.[PriceChangeReason] <> '') AND (T3.[OrderedDate] >= @dtStartOrderDate and T3.[OrderedDate] <= @dtEndOrderDate) AND (T5.[CompanyName] like @strCompanyName)" + orderString + " "
    End If

    cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)
    ' Parameters are added only when the command has none, in the order the SetParameter indexes
    ' below rely on: 0 start date, 1 end date, 2 company pattern.
    If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
      cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dtStartOrderDate", SqlDbType.DateTime))
      cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dtEndOrderDate", SqlDbType.DateTime))
      cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@strCompanyName", SqlDbType.VarChar, 50))
    End If
    ' Same prefix pattern as in GetInternalRecordCount, so both queries match the same companies.
    lV8strComp = Utils.StringUtil.PadRight(Utils.StringUtil.RTrim(AV8strComp), 50, "%")
    cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV9dtStart)
    cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV10dtEndO)
    cmOrdersDetailsSelect2.SetParameter(2, lV8strComp)

    cmOrdersDetailsSelect2.ErrorMask = DataStore.DefaultReadOnlyErrorMask

    OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()

    ' Skips startRow rows on the client, advancing one row per pass and stopping early if the
    ' result runs out.
    While cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
      cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
      startRow -= 1
    End While

    Dim nCount As Integer = 0

    ' With maxRows -1 the nCount test never ends the loop, so all remaining rows are read;
    ' otherwise it stops after maxRows rows.
    While cmOrdersDetailsSelect2.HasMoreRows AndAlso nCount <> maxRows
      ' Each column is read with its null flag. The ordinal is the column's position in the SELECT
      ' list, so these reads must change together with that list.
      m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)

      m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__CompanyIDIsNull)

      m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__CompanyNameIsNull)

      m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__OrderNoIsNull)

      m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderedDateIsNull)

      m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__EmployeeIDIsNull)

      m_EmployeeFirstName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__EmployeeFirstNameIsNull)

      m_EmployeeLastName = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__EmployeeLastNameIsNull)

      m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 8, m__ProductIDIsNull)

      m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductPLUCodeIsNull)

      m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__ProductDescriptionIsNull)

      m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 11, m__ItemUnitPriceIsNull)

      m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 12, m__ItemQuantityIsNull)

      m_PriceChangeReason = dsDefault.Db.GetString(OrdersDetailsSelect2, 13, m__PriceChangeReasonIsNull)

      m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 9, m__ProductPLUCodeIsNull)

      m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__ProductDescriptionIsNull)

      m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__CompanyIDIsNull)

      m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__OrderNoIsNull)

      m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 4, m__OrderedDateIsNull)

      m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 5, m__EmployeeIDIsNull)

      m_EmployeeFirstName = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__EmployeeFirstNameIsNull)

      m_EmployeeLastName = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__EmployeeLastNameIsNull)

      m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__CompanyNameIsNull)

      ' IIf picks DBNull for any column whose flag says null, so database nulls stay null in the
      ' DataRow instead of becoming 0 or empty strings.
      rowOrdersDetails = PriceChangeReasonRptViewSet.OrdersDetails.NewOrdersDetailsRow
      rowOrdersDetails.Item("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
      rowOrdersDetails.Item("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)
      rowOrdersDetails.Item("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
      rowOrdersDetails.Item("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
      rowOrdersDetails.Item("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
      rowOrdersDetails.Item("EmployeeID") = IIf(m__EmployeeIDIsNull, Convert.DBNull, m_EmployeeID)
      rowOrdersDetails.Item("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, Convert.DBNull, m_EmployeeFirstName)
      rowOrdersDetails.Item("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, Convert.DBNull, m_EmployeeLastName)
      rowOrdersDetails.Item("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)
      rowOrdersDetails.Item("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
      rowOrdersDetails.Item("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
      rowOrdersDetails.Item("ItemUnitPrice") = IIf(m__ItemUnitPriceIsNull, Convert.DBNull, m_ItemUnitPrice)
      rowOrdersDetails.Item("ItemQuantity") = IIf(m__ItemQuantityIsNull, Convert.DBNull, m_ItemQuantity)
      rowOrdersDetails.Item("PriceChangeReason") = IIf(m__PriceChangeReasonIsNull, Convert.DBNull, m_PriceChangeReason)
      AddRowOrdersdetails()
      nCount += 1

      ' Columns are read before this Read, so each pass works on the current row and then
      ' advances; HasMoreRows ends the loop after the last row.
      cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()

    End While

    '
    ' Close cursor.
    '
    OrdersDetailsSelect2.Close()

    '
    ' Free connection.
    '
    dsDefault.CloseConnection(connOrdersDetailsSelect2)

    Cleanup()

  End Sub

  ''' <summary>
  ''' Disposes the current DataStore and builds a new one from the configured connection string, so
  ''' the next call starts with a fresh store.
  ''' </summary>
  Protected Sub Cleanup()
    dsDefault.Dispose()
    dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
  End Sub

  ''' <summary>
  ''' AcceptChanges marks each added row Unchanged, so the filled table reports no pending changes
  ''' to a caller that checks GetChanges.
  ''' </summary>
  Private Sub AddRowOrdersdetails()
    PriceChangeReasonRptViewSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
    rowOrdersDetails.AcceptChanges()

  End Sub

  ''' <summary>
  ''' Setting Filter rebuilds filterString, which is placed straight after WHERE and ahead of the
  ''' fixed conditions in both the count query and the row query, so the same filter applies to
  ''' both; if Filter is never set, nothing is added to the text.
  ''' </summary>
  Public Property Filter() As String Implements IPriceChangeReasonRptViewDataAdapter.Filter
    Get
      Filter = filterCondition
    End Get
    Set(ByVal Condition As String)
      filterCondition = Condition
      filterString = QueryHelper.AddFilterString(filterCondition)
    End Set
  End Property

  Private Sub Init_order_Ordersdetails()
    Order = New ArrayList
  End Sub

  Public Shared Function GetAttributeName(ByVal attributeValue As Attribute) As String
    Return attributeNames(attributeValue)
  End Function

  ''' <summary>
  ''' Column expressions indexed by Attribute value: 14 entries, one per enum member, using the
  ''' table aliases T1 to T5 of the SELECT statements.
  ''' </summary>
  Private Shared attributeNames As String() = New String(13) {"T1.[OrderID]", "T3.[CompanyID]", "T5.[CompanyName]", "T3.[OrderNo]", "T3.[OrderedDate]", "T3.[EmployeeID]", _
"T4.[EmployeeFirstName]", "T4.[EmployeeLastName]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T1.[ItemUnitPrice]", _
"T1.[ItemQuantity]", "T1.[PriceChangeReason]"}

  ''' <summary>
  ''' Resets the argument fields and per-row buffers before each fill so values from a previous call
  ''' do not leak into new rows.
  ''' </summary>
  Private Sub Initialize()
    resourceManager = Utils.ResourceManager.Instance
    AV8strComp = ""
    AV9dtStart = DateTime.MinValue
    AV10dtEndO = DateTime.MinValue
    lV8strComp = ""
    m_RecordCount = 0
    scmdbuf = ""
    m__OrderIDIsNull = False
    m_OrderID = 0
    m__CompanyIDIsNull = False
    m_CompanyID = 0
    m__CompanyNameIsNull = False
    m_CompanyName = ""
    m__OrderNoIsNull = False
    m_OrderNo = ""
    m__OrderedDateIsNull = False
    m_OrderedDate = DateTime.MinValue
    m__EmployeeIDIsNull = False
    m_EmployeeID = 0
    m__EmployeeFirstNameIsNull = False
    m_EmployeeFirstName = ""
    m__EmployeeLastNameIsNull = False
    m_EmployeeLastName = ""
    m__ProductIDIsNull = False
    m_ProductID = 0
    m__ProductPLUCodeIsNull = False
    m_ProductPLUCode = ""
    m__ProductDescriptionIsNull = False
    m_ProductDescription = ""
    m__ItemUnitPriceIsNull = False
    m_ItemUnitPrice = 0
    m__ItemQuantityIsNull = False
    m_ItemQuantity = 0
    m__PriceChangeReasonIsNull = False
    m_PriceChangeReason = ""

    ' When no usable transaction is set, picks up one stored in the thread's named data slot; if
    ' the slot is empty, Transaction stays Nothing.
    If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
      Me.Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
    End If

  End Sub

End Class
