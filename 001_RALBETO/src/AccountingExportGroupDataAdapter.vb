' Reads orders whose checkout date falls in a given range and whose company belongs to a given
' group into the Orders table of an AccountingExportGroupDataSet, adding a total cost and total
' weight built from each order's detail lines. Fill and FillPage reset state through Initialize,
' store the truncated dates and group id in fields, rebuild the ORDER BY text from the Order list
' and call executePrivate. executePrivate builds the SQL, reads each row into shared m_ fields,
' totals its details through GetOrderTotalCost and appends a row. Order and Filter must be set
' before filling, and the overloads without query arguments take their values from the cached
' GetFillParameters array. Writing back is not supported.
Option Strict Off
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Collections
Imports System.Resources
Imports System.Threading

Imports Deklarit.Data
Imports System.Text

''' <summary>
''' Read-only adapter exposed through IDataAdapter. Deriving from MarshalByRefObject lets callers in
''' another application domain use one instance by reference. Each fill writes its state into shared
''' instance fields, so one instance should run one fill at a time.
''' </summary>
Public Class AccountingExportGroupDataAdapter
Inherits MarshalByRefObject
Implements System.Data.IDataAdapter
Implements IAccountingExportGroupDataAdapter

 ' Declaration section

Private AccountingExportGroupSet As AccountingExportGroupDataSet
''' <summary>
''' Optional external transaction. When it is set, executePrivate reads through its connection
''' instead of opening one, and Initialize may fill it from the thread's named data slot.
''' </summary>
Private daCurrentTransaction as System.Data.IDbTransaction
''' <summary>
''' Raw text given to Filter. filterString holds what QueryHelper.AddFilterString made of it, and
''' that is the text placed into the SQL.
''' </summary>
Private filterCondition As String
Private filterString As String
Private filterStringCond As String
''' <summary>
''' ORDER BY clause rebuilt from orderArray by the constructor and by each typed Fill or FillPage,
''' so changes to Order take effect on the next fill.
''' </summary>
Private orderString As String
Private orderArray As ArrayList

''' <summary>
''' Created lazily by GetFillParameters. The parameterless typed Fill and FillPage read positions 0,
''' 1 and 2 as start date, end date and group id, and throw ArgumentException while it is still
''' Nothing.
''' </summary>
Private fillDataParameters() As SqlParameter
''' <summary>
''' The row being built for the current record; AddRowOrders adds this same row.
''' </summary>
Private rowOrders As AccountingExportGroupDataSet.OrdersRow

Dim AV10lngGro As Integer
''' <summary>
''' Last result of GetInternalRecordCount; a NULL count is read as 0.
''' </summary>
Private m_RecordCount as Integer
''' <summary>
''' Column values of the current reader row. Each m__...IsNull flag records whether the matching
''' column was NULL, and the row copy writes DBNull for those.
''' </summary>
Private m_OrderID As Integer
Private m_CompanyTruckRunNo As Integer
Private m_GroupID As Integer
Private m_EmployeeID As Integer
Private m_CompanyID As Integer

''' <summary>
''' Totals for the current order, reset and summed by GetOrderTotalCost before the row is built;
''' m_ItemTotalPrice is the value of one detail line.
''' </summary>
Private m_OrderTotalCost As Decimal
Private m_OrderTotalWeight As Decimal
Private m_ItemTotalPrice As Decimal
''' <summary>
''' SQL text of the main query as last built by executePrivate.
''' </summary>
Dim scmdbuf as String
''' <summary>
''' Start and end of the checkout range bound to the main query, truncated to whole seconds by
''' ResetMilliseconds. Both bounds are inclusive, since the SQL uses &gt;= and &lt;=.
''' </summary>
Dim AV8dteStar As Date
Dim AV9dteEndC As Date
Private m_OrderedDate As Date
Private m_OrderCheckoutDate As Date
Private m__OrderIDIsNull As Boolean
Private m__OrderNoIsNull As Boolean
Private m__OrderAccountIDIsNull As Boolean
Private m__OrderedDateIsNull As Boolean
Private m__OrderCheckoutDateIsNull As Boolean
Private m__CompanyNameIsNull As Boolean
Private m__CompanyCodeIsNull As Boolean
Private m__CompanyTruckRunNoIsNull As Boolean
Private m__GroupIDIsNull As Boolean
Private m__GroupNameIsNull As Boolean
Private m__EmployeeFirstNameIsNull As Boolean
Private m__EmployeeLastNameIsNull As Boolean
Private m__OrderPackagedIsNull As Boolean
Private m_OrderPackaged As Boolean
Private m__OrderHalfPackagedIsNull As Boolean
Private m_OrderHalfPackaged As Boolean
Private m__OrderReadyIsNull As Boolean
Private m_OrderReady As Boolean
Private m__OrderInactiveIsNull As Boolean
Private m_OrderInactive As Boolean
Private m__OrderExportedIsNull As Boolean
Private m_OrderExported As Boolean
Private m__EmployeeIDIsNull As Boolean
Private m__CompanyIDIsNull As Boolean
Private m_OrderNo As String
Private m_OrderAccountID As String
Private m_CompanyName As String
Private m_CompanyCode As String
Private m_GroupName As String
Private m_EmployeeFirstName As String
Private m_EmployeeLastName As String

''' <summary>
''' Data store for this instance. Cleanup disposes it and puts a fresh one in its place after each
''' fill, so no connection or command built during a fill outlives it.
''' </summary>
Private dsDefault As DataStore
Dim resourceManager As ResourceManager

''' <summary>
''' Each query has its own connection, command and reader fields. Select1 counts rows, Select2 reads
''' orders, and the detail set reads the lines of one order while Select2 is still open.
''' </summary>
Private connOrdersSelect1 As ReadOnlyConnection
Private cmOrdersSelect1 As ReadOnlyCommand

Private OrdersSelect1 As IDataReader

Private connOrdersSelect2 As ReadOnlyConnection
Private cmOrdersSelect2 As ReadOnlyCommand

Private OrdersSelect2 As IDataReader

Private connOrdersDetailsSelect1 As ReadOnlyConnection
Private cmOrdersDetailsSelect1 As ReadOnlyCommand

Private OrdersDetailsSelect1 As IDataReader

 ' Constructor

Public Sub New ()
   ' The store must exist before any query runs. Order starts as an empty list, so orderString
   ' stays empty until the caller adds attributes.
   dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
   Init_order_Orders()
   orderString = GetOrderString(Order)
End Sub
 
 ' Transaction management

Property Transaction() As System.Data.IDbTransaction
    Get
       Return daCurrentTransaction
    End Get
    Set(ByVal value As System.Data.IDbTransaction)
       daCurrentTransaction = value
   End Set
End Property
 ' Order by management

Property Order() As ArrayList
   Get
     Return orderArray
   End Get
   Set(ByVal Value As ArrayList)
     orderArray = Value
   End Set
 End Property
''' <summary>
''' Builds the ORDER BY clause from OrderAttribute items in list order, adding DESC to descending
''' ones. For OrderNo ascending then CompanyName descending the result is " ORDER BY  T1.[OrderNo],
''' T3.[CompanyName] DESC". An empty list gives no clause at all, and a Nothing list throws at
''' Count.
''' </summary>
Public Shared Function GetOrderString(ListOrder As ArrayList) As String
 Dim orderAttribute As OrderAttribute
 Dim orderReturn As String = ""
 Dim orderComma As String = ""
 If ListOrder.Count > 0 Then
   orderComma = " ORDER BY "
 End If
 For Each Orderattribute In ListOrder
   If OrderAttribute.OrderAttributeAscending Then
       orderReturn &= orderComma & " " & orderattribute.OrderAttributeString
   Else
       orderReturn &= orderComma & " " & orderattribute.OrderAttributeString & " DESC"
   End If
   orderComma = ", "
 Next
 Return orderReturn
End Function

' Handling of virtual properties

Property MissingMappingAction() As MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
Get
	' The setter ignores its value; the getter always reports Passthrough.
	Return System.Data.MissingMappingAction.Passthrough
End Get
Set
    ' Not implemented
End Set
End Property

Property MissingSchemaAction() As MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
Get
	' The setter ignores its value; the getter always reports Ignore.
	Return System.Data.MissingSchemaAction.Ignore
End Get
Set
    ' Not implemented
End Set
End Property

ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
Get
   ' A new empty collection is returned on every call, so mappings a caller adds to it are not
   ' kept.
   Dim IEmptyTableMap As New System.Data.Common.DataTableMappingCollection()

   Return IEmptyTableMap
End Get
End Property

Overridable Function FillSchema(ByVal dataSet as DataSet, ByVal schemaType as SchemaType) As DataTable() Implements System.Data.IDataAdapter.FillSchema
   ' Schema information already exists in the DataSet
   Dim ISchemaTable() As DataTable = new DataTable(dataSet.Tables.Count - 1) {}
   ' Returns the tables the dataset already has and ignores schemaType. For a dataset with no
   ' tables the array bound is -1, giving an empty array.
   dataSet.Tables.CopyTo(ISchemaTable, 0)
   return ISchemaTable
End Function

Overridable Function Update(ByVal dataSet as DataSet) As Integer Implements System.Data.IDataAdapter.Update
   ' The adapter is read-only, so any Update call throws before it touches the dataset.
   Throw new InvalidOperationException()
   ' UPDATE and INSERT not supported.
End Function

' Standard fill when no dataset is passed

Overridable Function GetFillParameters() As IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
 ' Built once and cached, so callers set Value on the returned parameters and the parameterless
 ' fills read those same objects. The names here lack the @ prefix and are not bound to any
 ' command.
 If fillDataParameters Is Nothing Then
    Dim IParamdteStartCheckoutDate As New SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
    Dim IParamdteEndCheckoutDate As New SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
    Dim IParamlngGroupID As New SqlParameter("lngGroupID", SqlDbType.Int)
    fillDataParameters = New SqlParameter(2) {IParamdteStartCheckoutDate, _
      IParamdteEndCheckoutDate, _
      IParamlngGroupID}
 End If
 Return fillDataParameters
End Function

Overridable Function Fill(ByVal dataSet As AccountingExportGroupDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As Integer Implements IAccountingExportGroupDataAdapter.Fill
   Me.AccountingExportGroupSet = dataSet
   ' Initialize must run before the arguments are stored, because it resets AV8dteStar, AV9dteEndC
   ' and AV10lngGro to defaults. Passing -1 as maxRows below makes executePrivate read every row
   ' with no TOP clause.
   Initialize()
   ' Milliseconds are dropped from both ends, so an end time of 23:59:59.997 becomes 23:59:59, and
   ' rows checked out in that last part-second fall outside the <= bound.
   AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
   AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
   AV10lngGro = lngGroupID
   orderString = GetOrderString(Order)
   Try
       ' Begin reading data from fetch cursors
       executePrivate(0, -1)
   Finally
       ' Cleanup
       Cleanup()
   End Try
   ' Always returns 0, not the number of rows read; the count is available from GetRecordCount or
   ' from the Orders table.
   Return 0
End Function

''' <summary>
''' Same sequence as Fill, but startRow and maxRows are passed through, so executePrivate returns at
''' most maxRows rows after skipping startRow.
''' </summary>
Overridable Function FillPage(ByVal dataSet As AccountingExportGroupDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer, startRow As Integer, maxRows As Integer) As Integer Implements IAccountingExportGroupDataAdapter.FillPage
   Me.AccountingExportGroupSet = dataSet
   Initialize()
   AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
   AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
   AV10lngGro = lngGroupID
   orderString = GetOrderString(Order)
   Try
       ' Begin reading data from fetch cursors
       executePrivate(startRow, maxRows)
   Finally
       ' Cleanup
       Cleanup()
   End Try
   Return 0
End Function

Overridable Function GetRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As Integer Implements IAccountingExportGroupDataAdapter.GetRecordCount
   ' Opens its own connection whether or not Transaction is set, and binds the dates as given,
   ' without the millisecond reset the fills apply.
   Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate, lngGroupID)                  
End Function

Private Function GetInternalRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As Integer
   connOrdersSelect1 = dsDefault.GetReadOnlyConnection()               
   ' Uses the same joins, range condition and group condition as the main query but does not apply
   ' Filter, so the count can exceed what a filtered fill returns. The group condition on the
   ' left-joined Company rows excludes orders with no company, and the inner join to Employee
   ' excludes orders with no employee.
   cmOrdersSelect1 = connOrdersSelect1.GetCommand("SELECT COUNT(*) FROM ((([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) " +
       "LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) LEFT JOIN [Group] T4 ON T4.[GroupID] = T3.[GroupID]) " +
       "WHERE (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T3.[GroupID] = @lngGroupID) ", false)
   ' Parameters are added only when the command has none, so a reused command keeps its three
   ' slots and only their values are set below.
   If cmOrdersSelect1.IDbCommand.Parameters.Count = 0 Then
       cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
       cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
       cmOrdersSelect1.IDbCommand.Parameters.Add(New SqlParameter("@lngGroupID", SqlDbType.Int))
   End If
   cmOrdersSelect1.SetParameterDateTimeObject(0, dteStartCheckoutDate)                     
   cmOrdersSelect1.SetParameterDateTimeObject(1, dteEndCheckoutDate)                     
   cmOrdersSelect1.SetParameter(2, lngGroupID)                   
   cmOrdersSelect1.ErrorMask = ErrorMask.FAIL_ON_FIRST_ERROR
   OrdersSelect1 = Nothing
   Try
   OrdersSelect1 = cmOrdersSelect1.FetchData()
   ' COUNT(*) yields one row; a NULL in it is mapped to 0.
   If OrdersSelect1.IsDBNull(0) Then                     
       m_RecordCount = 0               
   Else                  
       m_RecordCount = OrdersSelect1.GetInt32(0)               
   End If
   Finally
       ' The reader is still Nothing if FetchData threw, hence the check; the connection is closed
       ' either way.
       If OrdersSelect1 IsNot Nothing Then
           OrdersSelect1.Close()
       End If
       dsDefault.CloseConnection(connOrdersSelect1)
   End Try
   Return m_RecordCount                     
End Function
 
Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IAccountingExportGroupDataAdapter.Fill
  ' TryCast gives Nothing for an untyped dataset instead of throwing.
  AccountingExportGroupSet = TryCast(dataSet, AccountingExportGroupDataSet)
  ' if dataset is typed, call typed fill 
  If Not (AccountingExportGroupSet Is Nothing) Then
     Return Fill(AccountingExportGroupSet)
  Else
     ' An untyped dataset is filled through a fresh typed set whose tables are then merged into
     ' it. The query values come from the GetFillParameters array.
     AccountingExportGroupSet = New AccountingExportGroupDataSet()
     Fill(AccountingExportGroupSet)
     dataSet.Merge(AccountingExportGroupSet)
     Return 0 
  End If
End Function

Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportGroupDataAdapter.FillPage
  ' Same typed-or-merge choice as Fill, passing the page bounds along.
  AccountingExportGroupSet = TryCast(dataSet, AccountingExportGroupDataSet)
  ' if dataset is typed, call typed fill 
  If Not (AccountingExportGroupSet Is Nothing) Then
     Return FillPage(AccountingExportGroupSet, startRow, maxRows)
  Else
     AccountingExportGroupSet = New AccountingExportGroupDataSet()
     FillPage(AccountingExportGroupSet, startRow, maxRows)	
     dataSet.Merge(AccountingExportGroupSet)
     Return 0 
  End If
End Function

Overridable Function Fill(ByVal dataSet As AccountingExportGroupDataSet) As Integer Implements IAccountingExportGroupDataAdapter.Fill
  ' Values on the cached parameters are converted with ToString and parsed. Each one must
  ' therefore be set and hold text that Date.Parse or Integer.Parse accepts under the current
  ' culture.
  If fillDataParameters IsNot Nothing Then
   Fill(dataSet, Date.Parse(fillDataParameters(0).Value.ToString()), _
       Date.Parse(fillDataParameters(1).Value.ToString()), _
       Integer.Parse(fillDataParameters(2).Value.ToString()))
  Else
     Throw New ArgumentException()
  End If
  Return 0
End Function

''' <summary>
''' Paged counterpart of the parameterless typed Fill, with the same preconditions on the cached
''' parameters.
''' </summary>
Overridable Function FillPage(ByVal dataSet As AccountingExportGroupDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IAccountingExportGroupDataAdapter.FillPage
  If fillDataParameters IsNot Nothing Then
   FillPage(dataSet, Date.Parse(fillDataParameters(0).Value.ToString()), _
       Date.Parse(fillDataParameters(1).Value.ToString()), _
       Integer.Parse(fillDataParameters(2).Value.ToString()), startRow, maxRows)
  Else
     Throw New ArgumentException()
  End If
  Return 0
End Function

Public Sub executePrivate(startRow As Integer, maxRows As Integer)
' Select statement --  Returns a set of rows that match your filter that the adapter
' uses to fill up your accountingExportGroupDataSet.
' Command is configured for late execute, meaning we can start fetching rows as soon
' as they become available by passing false to late execute.  
   ' Normally though, you do not need to tweak this, just use the fill method.
   If daCurrentTransaction IsNot Nothing Then
       ' With a transaction set, the query runs on that transaction's connection so it takes part
       ' in it; otherwise a separate read-only connection is opened.
       connOrdersSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
   Else
       connOrdersSelect2 = dsDefault.GetReadOnlyConnection()
   End If
   ' There are three query forms. A negative maxRows reads everything, startRow 0 uses TOP
   ' maxRows, and otherwise the page is the first maxRows ids not among the first startRow. For
   ' startRow 20 and maxRows 10 this gives rows 21 to 30. Without any Order attributes the TOP
   ' subqueries have no ORDER BY, so which rows fall in each page is left to the server.
   If maxRows >= 0 Then
       If startRow = 0 Then
           ' filterString goes right after WHERE and directly before the checkout range condition.
           scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T1.[OrderID], T1.[OrderNo], T1.[OrderAccountID], " +
               "T1.[OrderedDate], T1.[OrderCheckoutDate], T3.[CompanyName], T3.[CompanyCode], T3.[CompanyTruckRunNo], " +
               "T3.[GroupID], T4.[GroupName], T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[OrderPackaged], " +
               "T1.[OrderHalfPackaged], T1.[OrderReady], T1.[OrderInactive], T1.[OrderExported], " +
               "T1.[EmployeeID], T1.[CompanyID] FROM ((([Orders] T1 INNER JOIN [Employee] T2 ON T2.[EmployeeID] = " +
               "T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) LEFT JOIN " +
               "[Group] T4 ON T4.[GroupID] = T3.[GroupID]) WHERE " + filterString +
               " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND " +
               "(T3.[GroupID] = @lngGroupID)" + orderString + ""
       Else
           scmdbuf = "SELECT T1.[OrderID], T1.[OrderNo], T1.[OrderAccountID], T1.[OrderedDate], T1.[OrderCheckoutDate], " +
               "T3.[CompanyName], T3.[CompanyCode], T3.[CompanyTruckRunNo], T3.[GroupID], T4.[GroupName], " +
               "T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderReady], " +
               "T1.[OrderInactive], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID] FROM ((([Orders] T1 INNER JOIN " +
               "[Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = " +
               "T1.[CompanyID]) LEFT JOIN [Group] T4 ON T4.[GroupID] = T3.[GroupID]) WHERE T1.[OrderID] IN ( SELECT " +
               "TOP " + maxRows.ToString() + " T1.[OrderID]  FROM ((([Orders] T1 INNER JOIN [Employee] T2 ON " +
               "T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) " +
               "LEFT JOIN [Group] T4 ON T4.[GroupID] = T3.[GroupID]) WHERE " + filterString + " (T1.[OrderCheckoutDate] >= " +
               "@dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T3.[GroupID] = @lngGroupID) AND " +
               "T1.[OrderID] NOT IN ( SELECT TOP " + startRow.ToString() + " T1.[OrderID]  FROM ((([Orders] T1 INNER JOIN " +
               "[Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = T1.[CompanyID]) " +
               "LEFT JOIN [Group] T4 ON T4.[GroupID] = T3.[GroupID]) WHERE " + filterString + " (T1.[OrderCheckoutDate] >= " +
               "@dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T3.[GroupID] = @lngGroupID)" + orderString + ")" + orderString + ")" + orderString + ""
       End If
   Else
       scmdbuf = "SELECT T1.[OrderID], T1.[OrderNo], T1.[OrderAccountID], T1.[OrderedDate], T1.[OrderCheckoutDate], " +
           "T3.[CompanyName], T3.[CompanyCode], T3.[CompanyTruckRunNo], T3.[GroupID], T4.[GroupName], " +
           "T2.[EmployeeFirstName], T2.[EmployeeLastName], T1.[OrderPackaged], T1.[OrderHalfPackaged], T1.[OrderReady], " +
           "T1.[OrderInactive], T1.[OrderExported], T1.[EmployeeID], T1.[CompanyID] FROM ((([Orders] T1 INNER JOIN " +
           "[Employee] T2 ON T2.[EmployeeID] = T1.[EmployeeID]) LEFT JOIN [Company] T3 ON T3.[CompanyID] = " +
           "T1.[CompanyID]) LEFT JOIN [Group] T4 ON T4.[GroupID] = T3.[GroupID]) WHERE " + filterString +
           " (T1.[OrderCheckoutDate] >= @dteStartCheckoutDate and T1.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND " +
           "(T3.[GroupID] = @lngGroupID)" + orderString + " "
   End If
   cmOrdersSelect2 = connOrdersSelect2.GetCommand(scmdbuf, False)
   If cmOrdersSelect2.IDbCommand.Parameters.Count = 0 Then
       cmOrdersSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
       cmOrdersSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
       cmOrdersSelect2.IDbCommand.Parameters.Add(New SqlParameter("@lngGroupID", SqlDbType.Int))
   End If
   ' Bound from the fields Fill or FillPage set, not from method arguments, so executePrivate must
   ' run after those fields are assigned.
   cmOrdersSelect2.SetParameterDateTimeObject(0, AV8dteStar)
   cmOrdersSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
   cmOrdersSelect2.SetParameter(2, AV10lngGro)
   cmOrdersSelect2.ErrorMask = ErrorMask.FAIL_ON_FIRST_ERROR
   OrdersSelect2 = cmOrdersSelect2.FetchData()
   Dim selectRowCount As Integer = 0
   ' Columns are read before Read is called, so each pass consumes the current row and then
   ' advances, with HasMoreRows updated from Read. A negative maxRows never equals the count, so
   ' all rows are read; a maxRows of 0 stops before the first row.
   While cmOrdersSelect2.HasMoreRows AndAlso Not selectRowCount = maxRows
       m_OrderID = dsDefault.Db.GetInt32(OrdersSelect2, 0, m__OrderIDIsNull)
       m_OrderNo = dsDefault.Db.GetString(OrdersSelect2, 1, m__OrderNoIsNull)
       m_OrderAccountID = dsDefault.Db.GetString(OrdersSelect2, 2, m__OrderAccountIDIsNull)
       m_OrderedDate = dsDefault.Db.GetDateTime(OrdersSelect2, 3, m__OrderedDateIsNull)
       m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersSelect2, 4, m__OrderCheckoutDateIsNull)
       m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 5, m__CompanyNameIsNull)
       ' Trailing spaces are stripped from CompanyCode, so a padded value such as "AB  " is stored
       ' as "AB".
       m_CompanyCode = dsDefault.Db.GetString(OrdersSelect2, 6, m__CompanyCodeIsNull).TrimEnd(" "c)
       m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersSelect2, 7, m__CompanyTruckRunNoIsNull)
       m_GroupID = dsDefault.Db.GetInt32(OrdersSelect2, 8, m__GroupIDIsNull)
       m_GroupName = dsDefault.Db.GetString(OrdersSelect2, 9, m__GroupNameIsNull)
       m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 10, m__EmployeeFirstNameIsNull)
       m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 11, m__EmployeeLastNameIsNull)
       m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersSelect2, 12, m__OrderPackagedIsNull)
       m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersSelect2, 13, m__OrderHalfPackagedIsNull)
       m_OrderReady = dsDefault.Db.GetBoolean(OrdersSelect2, 14, m__OrderReadyIsNull)
       m_OrderInactive = dsDefault.Db.GetBoolean(OrdersSelect2, 15, m__OrderInactiveIsNull)
       m_OrderExported = dsDefault.Db.GetBoolean(OrdersSelect2, 16, m__OrderExportedIsNull)
       m_EmployeeID = dsDefault.Db.GetInt32(OrdersSelect2, 17, m__EmployeeIDIsNull)
       m_CompanyID = dsDefault.Db.GetInt32(OrdersSelect2, 18, m__CompanyIDIsNull)


       m_EmployeeFirstName = dsDefault.Db.GetString(OrdersSelect2, 10, m__EmployeeFirstNameIsNull)
       m_EmployeeLastName = dsDefault.Db.GetString(OrdersSelect2, 11, m__EmployeeLastNameIsNull)
       m_CompanyName = dsDefault.Db.GetString(OrdersSelect2, 5, m__CompanyNameIsNull)
       m_CompanyCode = dsDefault.Db.GetString(OrdersSelect2, 6, m__CompanyCodeIsNull).TrimEnd(" "c)
       m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersSelect2, 7, m__CompanyTruckRunNoIsNull)
       m_GroupID = dsDefault.Db.GetInt32(OrdersSelect2, 8, m__GroupIDIsNull)
       m_GroupName = dsDefault.Db.GetString(OrdersSelect2, 9, m__GroupNameIsNull)
       ' Runs a separate details query on its own connection for each order while this reader is
       ' still open. The results are left in m_OrderTotalCost and m_OrderTotalWeight.
       GetOrderTotalCost(m_OrderID)

       rowOrders = AccountingExportGroupSet.Orders.NewOrdersRow()

       ' IIf evaluates both branches and returns Object, writing DBNull where the column was NULL
       ' and the typed value otherwise. EmployeeID and CompanyID are read but not copied into the
       ' row.
       rowOrders("OrderID") = IIf(m__OrderIDIsNull, DBNull.Value, m_OrderID)
       rowOrders("OrderNo") = IIf(m__OrderNoIsNull, DBNull.Value, m_OrderNo)
       rowOrders("OrderAccountID") = IIf(m__OrderAccountIDIsNull, DBNull.Value, m_OrderAccountID)
       rowOrders("OrderedDate") = IIf(m__OrderedDateIsNull, DBNull.Value, m_OrderedDate)
       rowOrders("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, DBNull.Value, m_OrderCheckoutDate)
       rowOrders("CompanyName") = IIf(m__CompanyNameIsNull, DBNull.Value, m_CompanyName)
       rowOrders("CompanyCode") = IIf(m__CompanyCodeIsNull, DBNull.Value, m_CompanyCode)
       rowOrders("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, DBNull.Value, m_CompanyTruckRunNo)
       rowOrders("GroupID") = IIf(m__GroupIDIsNull, DBNull.Value, m_GroupID)
       rowOrders("GroupName") = IIf(m__GroupNameIsNull, DBNull.Value, m_GroupName)
       rowOrders("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, DBNull.Value, m_EmployeeFirstName)
       rowOrders("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, DBNull.Value, m_EmployeeLastName)
       ' The totals are set through typed properties and are never DBNull; an order with no detail
       ' lines gets 0 for both.
       rowOrders.OrderTotalWeight = m_OrderTotalWeight
       rowOrders.OrderTotalCost = m_OrderTotalCost
       rowOrders("OrderPackaged") = IIf(m__OrderPackagedIsNull, DBNull.Value, m_OrderPackaged)
       rowOrders("OrderHalfPackaged") = IIf(m__OrderHalfPackagedIsNull, DBNull.Value, m_OrderHalfPackaged)
       rowOrders("OrderReady") = IIf(m__OrderReadyIsNull, DBNull.Value, m_OrderReady)
       rowOrders("OrderInactive") = IIf(m__OrderInactiveIsNull, DBNull.Value, m_OrderInactive)
       rowOrders("OrderExported") = IIf(m__OrderExportedIsNull, DBNull.Value, m_OrderExported)

       AddRowOrders()
       ' Counts rows added; the loop condition compares it with maxRows.
       selectRowCount += 1
       cmOrdersSelect2.HasMoreRows = OrdersSelect2.Read()
   End While
   OrdersSelect2.Close()   
   dsDefault.CloseConnection(connOrdersSelect2)
   ' Cleanup here replaces the store. Fill and FillPage call Cleanup again in their Finally
   ' blocks, which also runs when this method throws.
   Cleanup()
End Sub

''' <summary>
''' Sums one order's detail lines. A line marked weight based (column 3) costs weight times unit
''' price, and any other line costs quantity times unit price. For lines of 3 × 2.50 and weight 1.2
''' × 10.00 the cost is 7.50 + 12.00 = 19.50. The total weight adds column 2 of every line, weight
''' based or not.
''' </summary>
Protected Sub GetOrderTotalCost(OrderID As Integer)
   Me.m_OrderTotalCost = 0
   Me.m_OrderTotalWeight = 0
   connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
   cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT [OrderID], [ProductID], [OrderItemWeight], [OrderItemWeightBased], [ItemUnitPrice], [OrderItemQuantity] " +
       "FROM [OrdersDetails] WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
   If Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
       Me.cmOrdersDetailsSelect1.IDbCommand.Parameters. _
           Add(New SqlParameter("@OrderID", SqlDbType.Int))
   End If
   Me.cmOrdersDetailsSelect1.SetParameter(0, OrderID)
   Me.cmOrdersDetailsSelect1.ErrorMask = ErrorMask.FAIL_ON_FIRST_ERROR
   Me.OrdersDetailsSelect1 = Me.cmOrdersDetailsSelect1.FetchData()
   ' The OrderID check stops at the first row for another order. Since the WHERE clause already
   ' restricts to this order, the loop runs until the reader is exhausted.
   While Me.cmOrdersDetailsSelect1.HasMoreRows AndAlso Me.OrdersDetailsSelect1.GetInt32(0) = OrderID
       If Not Me.OrdersDetailsSelect1.GetBoolean(3) Then
           Me.m_ItemTotalPrice = Me.OrdersDetailsSelect1.GetDecimal(5) * Me.OrdersDetailsSelect1.GetDecimal(4)
       Else
           Me.m_ItemTotalPrice = Me.OrdersDetailsSelect1.GetDecimal(2) * Me.OrdersDetailsSelect1.GetDecimal(4)
       End If
       Me.m_OrderTotalCost = m_OrderTotalCost + Me.m_ItemTotalPrice
       Me.m_OrderTotalWeight = m_OrderTotalWeight + Me.OrdersDetailsSelect1.GetDecimal(2)
       Me.cmOrdersDetailsSelect1.HasMoreRows = Me.OrdersDetailsSelect1.Read()
   End While
   Me.OrdersDetailsSelect1.Close()
   Me.dsDefault.CloseConnection(Me.connOrdersDetailsSelect1)
End Sub
''' <summary>
''' Disposing and recreating the store drops the connections and commands built during the fill, so
''' each fill starts with a new store from the configured connection string.
''' </summary>
Protected Sub Cleanup()
' Clean up datastore, dispose Provider Connection, Commands and parameters 
   dsDefault.Dispose()
   dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
End Sub

Private Sub AddRowOrders()
   AccountingExportGroupSet.Orders.AddOrdersRow(rowOrders)
   ' AcceptChanges marks the new row Unchanged, so the dataset does not report the loaded rows as
   ' pending inserts.
   rowOrders.AcceptChanges()
End Sub
Property Filter() As String Implements IAccountingExportGroupDataAdapter.Filter
    Get
       Return filterCondition
    End Get
    Set(ByVal value As String)
       filterCondition = value
       ' Setting Filter recomputes filterString at once. The next fill or page uses it, while
       ' GetRecordCount ignores it.
       filterString = QueryHelper.AddFilterString(filterCondition)
   End Set
End Property
Private Sub Init_order_Orders()
 ' An empty list means no ORDER BY clause.
 Order = New ArrayList()
End Sub
''' <summary>
''' Each member's numeric value indexes attributeNames, so members and names must stay in the same
''' order and count.
''' </summary>
Public enum Attribute
   OrderID
   OrderNo
   OrderAccountID
   OrderedDate
   OrderCheckoutDate
   CompanyName
   CompanyCode
   CompanyTruckRunNo
   GroupID
   GroupName
   EmployeeFirstName
   EmployeeLastName
   OrderPackaged
   OrderHalfPackaged
   OrderReady
   OrderInactive
   OrderExported
End enum

''' <summary>
''' One sort key for the Order list. Its column expression is looked up from attributeNames when it
''' is constructed, and the one-argument constructor sorts ascending.
''' </summary>
Public class OrderAttribute
 Public OrderAttributeName As Attribute
 Public OrderAttributeAscending As Boolean
 Public OrderAttributeString As String
 Public Sub New(byVal orderAttributeName As Attribute, byval orderAttributeAscending as Boolean)
   Me.OrderAttributeName = orderAttributeName
   Me.OrderAttributeAscending = orderAttributeAscending
   Me.OrderAttributeString = attributeNames(OrderAttributeName)
 End Sub
 Public Sub New(byVal orderAttributeName As Attribute)
   Me.OrderAttributeName = orderAttributeName
   Me.OrderAttributeAscending = True
   Me.OrderAttributeString = attributeNames(OrderAttributeName)
 End Sub
End class

''' <summary>
''' Returns the aliased column expression; for example, Attribute.CompanyName (5) gives
''' T3.[CompanyName]. A value outside 0 to 16 throws IndexOutOfRangeException.
''' </summary>
Public Shared Function GetAttributeName(attribute As Attribute) As String
 Return attributeNames(attribute)  
End Function

''' <summary>
''' T1 is Orders, T2 Employee, T3 Company and T4 Group, matching the aliases used in the queries.
''' </summary>
Private Shared attributeNames() As String = {"T1.[OrderID]", "T1.[OrderNo]", "T1.[OrderAccountID]", "T1.[OrderedDate]", "T1.[OrderCheckoutDate]", "T3.[CompanyName]", "T3.[CompanyCode]", "T3.[CompanyTruckRunNo]", "T3.[GroupID]", "T4.[GroupName]", "T2.[EmployeeFirstName]", "T2.[EmployeeLastName]", "T1.[OrderPackaged]", "T1.[OrderHalfPackaged]", "T1.[OrderReady]", "T1.[OrderInactive]", "T1.[OrderExported]"}

''' <summary>
''' Resets every per-fill field so that values from a previous fill cannot carry into the next one.
''' </summary>
Private Sub Initialize()
   resourceManager = deklarit.Utils.ResourceManager.Instance
   Me.AV8dteStar = Date.MinValue
   Me.AV9dteEndC = Date.MinValue
   Me.AV10lngGro = 0
   Me.m_RecordCount = 0
   Me.scmdbuf = ""
   Me.m__OrderIDIsNull = False
   Me.m_OrderID = 0              ' Non-nullable columns are initialized here.
   Me.m__OrderNoIsNull = False
   Me.m_OrderNo = ""              ' Non-nullable columns are initialized here.
   Me.m__OrderAccountIDIsNull = False
   Me.m_OrderAccountID = ""              ' Non-nullable columns are initialized here.
   Me.m__OrderedDateIsNull = False
   Me.m_OrderedDate = Date.MinValue              ' Non-nullable columns are initialized here.
   Me.m__OrderCheckoutDateIsNull = False
   Me.m_OrderCheckoutDate = Date.MinValue              ' Non-nullable columns are initialized here.
   Me.m__CompanyNameIsNull = False
   Me.m_CompanyName = ""              ' Non-nullable columns are initialized here.
   Me.m__CompanyCodeIsNull = False
   Me.m_CompanyCode = ""              ' Non-nullable columns are initialized here.
   Me.m__CompanyTruckRunNoIsNull = False
   Me.m_CompanyTruckRunNo = 0              ' Non-nullable columns are initialized here.
   Me.m__GroupIDIsNull = False
   Me.m_GroupID = 0              ' Non-nullable columns are initialized here.
   Me.m__GroupNameIsNull = False
   Me.m_GroupName = ""              ' Non-nullable columns are initialized here.
   Me.m__EmployeeFirstNameIsNull = False
   Me.m_EmployeeFirstName = ""              ' Non-nullable columns are initialized here.
   Me.m__EmployeeLastNameIsNull = False
   Me.m_EmployeeLastName = ""              ' Non-nullable columns are initialized here.
   Me.m__OrderPackagedIsNull = False
   Me.m_OrderPackaged = False              ' Non-nullable columns are initialized here.
   Me.m__OrderHalfPackagedIsNull = False
   Me.m_OrderHalfPackaged = False              ' Non-nullable columns are initialized here.
   Me.m__OrderReadyIsNull = False
   Me.m_OrderReady = False              ' Non-nullable columns are initialized here.
   Me.m__OrderInactiveIsNull = False
   Me.m_OrderInactive = False              ' Non-nullable columns are initialized here.
   Me.m__OrderExportedIsNull = False
   Me.m_OrderExported = False              ' Non-nullable columns are initialized here.
   Me.m__EmployeeIDIsNull = False
   Me.m_EmployeeID = 0              ' Non-nullable columns are initialized here.
   Me.m__CompanyIDIsNull = False
   Me.m_CompanyID = 0              ' Non-nullable columns are initialized here.
   Me.m_OrderTotalCost = 0
   Me.m_OrderTotalWeight = 0
   Me.m_ItemTotalPrice = 0
   ' When no usable transaction is set, one is taken from the thread's "_Deklarit_Transaction"
   ' named data slot. If that slot is empty, Transaction stays Nothing and executePrivate opens
   ' its own connection. Option Strict Off allows the Object returned by GetData to be assigned
   ' without a cast.
   If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
       Transaction = Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction"))
   End If
End Sub
 End Class
