Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Common
Imports System.Runtime.InteropServices
Public Class CompanyGroupSalesDataAdapter
  Inherits MarshalByRefObject
  Implements IDataAdapter, ICompanyGroupSalesDataAdapter


  private CompanyGroupSalesSet As CompanyGroupSalesDataSet
  private daCurrentTransaction As IDbTransaction
  private filterCondition As String ''' Clause WHERE
  private filterString As String 
  private filterStringCond As String 
  private orderString As String
  private orderArray As ArrayList
  private fillDataParameters As Data.SqlClient.SqlParameter()
  ''' <summary>
  ''' This holds the row being built between NewOrdersDetailsRow and AddRowOrdersdetails.
  ''' </summary>
  Private rowOrdersDetails As CompanyGroupSalesDataSet.OrdersDetailsRow
  
  
  '''Variables used for building SELECT statement
  private AV8dteStar As Date
  ''' <summary>
  ''' These hold the values bound to the query parameters. Initialize clears them, and only Fill and
  ''' FillPage set them.
  ''' </summary>
  private AV9dteEndC As Date
  private AV10lngGro As Integer

  '''Output parameters
  private m_SpecieCode As Int16
  private m_RecordCount As Integer

  private m_OrderID As Integer

  private m_GroupID As Integer

  private m_CompanyTruckRunNo As Integer

  private m_ProductID As Integer

  private m_EmployeeID As Integer

  private m_CompanyID As Integer

  private m_OrdersLocationID As Integer

  private m_FreightCompanyID As Integer

  private m_CompanyRebate As Decimal

  private m_CompanyDiscount As Decimal

  private m_OrderDiscount As Decimal

  private m_ItemUnitPrice As Decimal

  private m_OrderItemWeight As Decimal

  private m_OrderItemQuantity As Decimal

  private m_ProductCost As Decimal

  private m_ItemtotalCost As Decimal

  private m_ItemTotalPrice As Decimal

  Private scmdbuf As String

  private m_OrderedDate As Date

  private m_OrderCheckoutDate As Date

  Private m__OrderIDIsNull As Boolean

  Private m__EmployeeFirstNameIsNull As Boolean

  Private m__EmployeeLastNameIsNull As Boolean

  Private m__GroupIDIsNull As Boolean

  Private m__GroupNameIsNull As Boolean

  Private m__CompanyNameIsNull As Boolean

  Private m__CompanyTelIsNull As Boolean

  Private m__CompanyTruckRunNoIsNull As Boolean

  Private m__CompanyRebateIsNull As Boolean

  Private m__CompanyDiscountIsNull As Boolean

  Private m__OrderNoIsNull As Boolean

  Private m__FreightCompanyDescriptionIsNull As Boolean

  Private m__OrderAccountIDIsNull As Boolean

  Private m__OrderedDateIsNull As Boolean

  Private m__OrderDiscountIsNull As Boolean

  Private m__OrderCheckoutDateIsNull As Boolean

  Private m__OrderPackagedIsNull As Boolean

  private m_OrderPackaged As Boolean

  Private m__OrderHalfPackagedIsNull As Boolean

  private m_OrderHalfPackaged As Boolean

  Private m__OrdersLocationDescriptionIsNull As Boolean

  Private m__OrderInactiveIsNull As Boolean

  private m_OrderInactive As Boolean

  Private m__OrderReadyIsNull As Boolean

  private m_OrderReady As Boolean

  Private m__OrderExportedIsNull As Boolean

  private m_OrderExported As Boolean

  Private m__ProductIDIsNull As Boolean

  Private m__ProductPLUCodeIsNull As Boolean

  Private m__ProductDescriptionIsNull As Boolean

  Private m__SpecieDescriptionIsNull As Boolean

  Private m__OrderItemWeightBasedIsNull As Boolean

  private m_OrderItemWeightBased As Boolean

  Private m__ItemUnitPriceIsNull As Boolean

  Private m__OrderItemWeightIsNull As Boolean

  Private m__OrderItemQuantityIsNull As Boolean

  Private m__EmployeeIDIsNull As Boolean

  Private m__CompanyIDIsNull As Boolean

  Private m__OrdersLocationIDIsNull As Boolean

  Private m__FreightCompanyIDIsNull As Boolean

  Private m__SpecieCodeIsNull As Boolean

  Private m__ProductCostIsNull As Boolean

  Private m_EmployeeFirstName As String

  Private m_EmployeeLastName As String

  Private m_GroupName As String

  Private m_CompanyName As String

  Private m_CompanyTel As String

  Private m_OrderNo As String

  Private m_FreightCompanyDescription As String

  Private m_OrderAccountID As String

  Private m_OrdersLocationDescription As String

  Private m_ProductPLUCode As String

  Private m_ProductDescription As String

  Private m_SpecieDescription As String

''' This DataStore instance is used for all database access.
  private dsDefault as Deklarit.Data.DataStore = new Deklarit.Data.DataStore(new Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
  
  Private resourceManager as System.Resources.ResourceManager

  private connOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyConnection

  private cmOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyCommand

  Private OrdersDetailsSelect1 As IDataReader

  private connOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyConnection

  private cmOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyCommand

  Private OrdersDetailsSelect2 As IDataReader

  ''' <summary>
  ''' The entry order must match the Attribute enum and the SELECT column order. Columns 30 to 35 of
  ''' the SELECT have no entry here, so they cannot be sorted on through OrderAttribute.
  ''' </summary>
  Private Shared attributeNames() As String = New String() {"T1.[OrderID]", "T5.[EmployeeFirstName]", "T5.[EmployeeLastName]", "T6.[GroupID]", "T7.[GroupName]", "T6.[CompanyName]", "T6.[CompanyTel]", "T6.[CompanyTruckRunNo]", "T6.[CompanyRebate]", "T6.[CompanyDiscount]", "T4.[OrderNo]", "T9.[FreightCompanyDescription]", "T4.[OrderAccountID]", "T4.[OrderedDate]", "T4.[OrderDiscount]", "T4.[OrderCheckoutDate]", "T4.[OrderPackaged]", "T4.[OrderHalfPackaged]", "T8.[OrdersLocationDescription]", "T4.[OrderInactive]", "T4.[OrderReady]", "T4.[OrderExported]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T3.[SpecieDescription]", "T1.[OrderItemWeightBased]", "T1.[ItemUnitPrice]", "T1.[OrderItemWeight]", "T1.[OrderItemQuantity]"}

  ''' Default constructor for the DataAdapter.
  ''' <summary>Instantiates an instance of CompanyGroupSalesDataAdapter.
  ''' </summary>
   public Sub New() 
    MyBase.New
    Init_order_Ordersdetails
    ' Order starts empty, so the initial orderString is "". Rows then come back in whatever order
    ' the server chooses until sort columns are added.
    orderString = GetOrderString(Order)
  End Sub

  ''' <summary>The current transaction for this dataAdapter</summary>
  Public Property Transaction() As IDbTransaction
    Get
      Return daCurrentTransaction
    End Get
    Set(ByVal value As IDbTransaction)
      daCurrentTransaction = value
    End Set
  End Property

  ''' <summary>The current order for this dataAdapter</summary>
  Public Property [Order]() As ArrayList
    Get
      Return orderArray
    End Get
    Set(ByVal value As ArrayList)
      orderArray = value
    End Set
  End Property

  ''' <summary>Construct the Order String that will be used by the SQL query for the given array of ORDER clauses.</summary>
  ''' <param name="ListOrder">An array of Order elements</param>
  ''' <returns>The Order String</returns>
  Public Shared Function GetOrderString(ByVal ListOrder as ArrayList) As String
    Dim strOrder as String = ""
    Dim separator as String = ""
    Dim attribute as OrderAttribute

    'only add the order by clause if there are columns to sort by:
    If ListOrder.Count > 0 Then
      separator = " ORDER BY "
    End If

    ' The first column is prefixed with " ORDER BY " and later ones with ", ". For OrderNo
    ' ascending then OrderedDate descending the result is " ORDER BY  T4.[OrderNo],
    ' T4.[OrderedDate] DESC". An empty list gives "", so no ORDER BY is added.
    for each attribute in ListOrder
      If attribute.OrderAttributeAscending Then
        strOrder = strOrder & separator & " " & attribute.OrderAttributeString
      Else
        strOrder = strOrder & separator & " " & attribute.OrderAttributeString & " DESC"
      End If
      separator = ", "
    Next attribute

    return strOrder
    
  End Function

  ''' <summary>Gets or sets a value that controls the behavior of a DataAdapter object when mapping tables that have missing tables.</summary>
  ''' <remarks>Only the Passthrough option is currently supported for this property.</remarks>
  ''' <value>A MissingMappingAction that controls the the behavior of a DataAdapter object when missing system tables or source tables are encountered.</value>
  Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
    Get
      Return System.Data.MissingMappingAction.Passthrough
    End Get
    Set(ByVal Value As MissingMappingAction)
      ' The value is ignored; the getter always returns Passthrough.
      Return
    End Set
  End Property

  ''' <summary>Gets or sets a value that controls the behavior of a DataAdapter object when mapping tables that have missing tables.</summary>
  ''' <remarks>Only the Ignore option is currently supported for this property.</remarks>
  ''' <value>A MissingSchemaAction that controls the the behavior of a DataAdapter object when missing system tables or source tables are encountered.</value>
  Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
    Get
      Return System.Data.MissingSchemaAction.Ignore
    End Get
    Set(ByVal Value As MissingSchemaAction)
      ' The value is ignored; the getter always returns Ignore.
      Return 
    End Set
  End Property

  ''' <summary>A collection that provides the master mapping between a source table and a DataTable.</summary>
  Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
    Get
      ' A new empty collection is returned on every call, so mappings added to it are not kept.
      Dim tableMaps As DataTableMappingCollection = new DataTableMappingCollection
      return tableMaps
    End Get
  End Property

  ''' <summary>Configures the schema of the DataTable to match that of the database table and adds additional required result columns.</summary>
  ''' <remarks>The FillSchema method, in a fashion similar to the Fill method of the Common Language Runtime (CLR), configures the schema of 
  ''' the specified DataSet based on the schema of the specified SchemaType. Using a DataAdapter, the FillSchema method will configure a 
  ''' DataTable object in a DataSet. Additional columns are appended to the end of the schema if any result columns in the query do not already exist in the DataTable.</remarks>
  ''' <param name="dataSet">The name of the DataSet to be filled with the schema from the data source.</param>
  ''' <param name="schemaType">One of the SchemaType values that specifies how to insert the schema of the DataSet.</param>
  ''' <returns>A DataTable object.</returns>
  public overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
    dim tables(dataSet.Tables.Count - 1) as DataTable
    dataSet.Tables.CopyTo(tables, 0)
    return tables
  End Function

  ''' <summary>Dummy DataAdapter Update method implementation</summary>
  ''' <remarks>This method only exists to implement the IDataAdapter interface. It should never be called.</remarks>
  ''' <returns>None</returns>
  public overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
    ' This always throws; the adapter only reads.
    Throw New InvalidOperationException()
  End Function

  ''' <summary>Retrieve all FILL clause parameters that might have been specified for this DataAdapter</summary>
  ''' <remarks>In case no FILL clause parameters exist, an empty array of parameters ready to be completed with values will be created.</remarks>
  ''' <returns>An array of BD2Parameters with the FILL clause parameters</returns>
  ''' <paramref name="dataSet">DataSet - the DataSet to be filled</paramref>
  ''' <paramref name="dteStartCheckoutDate">Date - Value for the first parameter</paramref>
  ''' <paramref name="dteEndCheckoutDate">Date - Value for the second parameter</paramref>
  ''' <paramref name="lngGroupID">Integer - Value for the third parameter</paramref>
  ''' <value>Parameters for the Fill method</value>
  public overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
    ' The array is created once and then reused, so values set by a caller stay in place for later
    ' Fill and FillPage calls. The names carry no @ because the Fill overloads read these values
    ' only by position.
    if (fillDataParameters is Nothing) Then
        Dim param1 As new Data.SqlClient.SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
      Dim param2 As new Data.SqlClient.SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
      Dim param3 As new Data.SqlClient.SqlParameter("lngGroupID", SqlDbType.Int)
      fillDataParameters = New Data.SqlClient.SqlParameter() {param1, param2, param3}
    End if
    return fillDataParameters
  End Function

  ''' <summary>Read a page of data from the data source</summary>
  ''' <remarks>The rows will be loaded in the DataSet.</remarks>
  ''' <paramref name="dataSet">CompanyGroupSalesDataSet -The DataSet to be filled</paramref>
  ''' <paramref name="dteStartCheckoutDate">Date - Value for the first parameter - Should never be null</paramref>
  ''' <paramref name="dteEndCheckoutDate">Date - Value for the second parameter - Should never be null</paramref>
  ''' <paramref name="lngGroupID">Integer - Value for the third parameter - Should never be null</paramref>
  ''' <returns>Return code</returns>
  Public Overridable Function Fill(ByVal dataSet As CompanyGroupSalesDataSet, ByVal dteStartCheckoutDate As Date , ByVal dteEndCheckoutDate As Date , ByVal lngGroupID As Integer ) As Integer Implements ICompanyGroupSalesDataAdapter.Fill
    CompanyGroupSalesSet = dataSet
    ' Initialize resets the query variables, so it must run before they are set from the arguments
    ' below. It also picks up the thread's transaction when none has been set.
    Initialize
    ' Both bounds are inclusive: the query keeps checkout dates greater than or equal to the start
    ' and less than or equal to the end.
    AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
    AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
    AV10lngGro = lngGroupID
    ' This is rebuilt on every fill so that changes made to Order after construction take effect.
    ' A Nothing Order makes GetOrderString throw.
    orderString = GetOrderString(Order)
    try
      ' A startRow of 0 with maxRows -1 loads every matching line with no paging.
      executePrivate(0, -1)
    Finally
    ' Cleanup runs even when the query throws. On success executePrivate has already called it
    ' once.
    Cleanup
    End Try
    return 0
  End Function
  
  ''' <summary>Read a page of data from the data source</summary>
  ''' <remarks>The rows will be loaded in the DataSet</remarks>
  ''' <paramref name="dataSet">DataSet - The DataSet to be filled</paramref>
  ''' <paramref name="dteStartCheckoutDate">Date - Value for the first parameter - Should never be null</paramref>
  ''' <paramref name="dteEndCheckoutDate">Date - Value for the second parameter - Should never be null</paramref>
  ''' <paramref name="lngGroupID">Integer - Value for the third parameter - Should never be null</paramref>
  ''' <param name="startRow">starting row number (zero-based)</param>
  ''' <param name="maxRows">maximum number of rows to return</param>
  ''' <returns>Return code</returns>
  Public Overridable Function FillPage(ByVal dataSet As CompanyGroupSalesDataSet, ByVal dteStartCheckoutDate As Date , ByVal dteEndCheckoutDate As Date , ByVal lngGroupID As Integer , _
    ByVal startRow as Integer, ByVal maxRows as Integer) As Integer Implements ICompanyGroupSalesDataAdapter.FillPage
    CompanyGroupSalesSet = dataSet
    Initialize
    AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
    AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
    AV10lngGro = lngGroupID
    orderString = GetOrderString(Order)
    try
      executePrivate(startRow, maxRows)
    Finally
    Cleanup
    End Try
    return 0
  End Function

  ''' <summary>Get total number of values in the table</summary>
  ''' <remarks>The underlying sql statement should contain an aggregate expression.</remarks>
  ''' <paramref name="dteStartCheckoutDate">Date - Value for the first parameter</paramref>
  ''' <paramref name="dteEndCheckoutDate">Date - Value for the second parameter</paramref>
  ''' <paramref name="lngGroupID">Integer - Value for the third parameter</paramref>
  ''' <returns>Total number of values</returns>
  public overridable Function GetRecordCount(ByVal dteStartCheckoutDate As Date , ByVal dteEndCheckoutDate As Date , ByVal lngGroupID As Integer ) As Integer Implements ICompanyGroupSalesDataAdapter.GetRecordCount
    return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate, lngGroupID)
  End Function

  Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As Date , ByVal dteEndCheckoutDate As Date , ByVal lngGroupID As Integer ) As Integer
    connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
    OrdersDetailsSelect1 = Nothing
    Try
    ' The count query carries the filter text of the fills but no order text, so it counts the
    ' lines in the date range and group that a fill loads. The LEFT JOIN to Company is narrowed by
    ' the GroupID test, because a null GroupID never equals the parameter. Lines whose order has
    ' no company are therefore left out, and the same holds in executePrivate.
    cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM (((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T5 ON T5.[EmployeeID] = T4.[EmployeeID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T4.[CompanyID]) LEFT JOIN [Group] T7 ON T7.[GroupID] = T6.[GroupID]) LEFT JOIN [OrdersLocation] T8 ON T8.[OrdersLocationID] = T4.[OrdersLocationID]) LEFT JOIN [FreightCompany] T9 ON T9.[FreightCompanyID] = T4.[FreightCompanyID]) WHERE " & filterString & " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T6.[GroupID] = @lngGroupID) ", false)
    If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
      ' The order of these three must match the indexes 0, 1 and 2 used by the SetParameter calls
      ' below.
      cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New Data.SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
      cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New Data.SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
      cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New Data.SqlClient.SqlParameter("@lngGroupID", SqlDbType.Int))
    End If
    ' The dates go through the same ResetMilliseconds step that the Fill overloads apply.
    cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
    cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))
    cmOrdersDetailsSelect1.SetParameter(2, lngGroupID)
    cmOrdersDetailsSelect1.ErrorMask = Deklarit.Data.ErrorMask.Lock

    OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()

    If OrdersDetailsSelect1.IsDBNull(0) Then
       m_RecordCount = 0
    Else
       m_RecordCount = OrdersDetailsSelect1.GetInt32(0)

    End If

    Finally
      If Not OrdersDetailsSelect1 Is Nothing Then OrdersDetailsSelect1.Close()
      dsDefault.CloseConnection(connOrdersDetailsSelect1)
    End Try
    return m_RecordCount
  End Function

  ''' <summary>Read a page of data from the data source.</summary>
  ''' <remarks>The rows will be loaded in the DataSet</remarks>
  ''' <param name="dataSet">The DataSet to be filled</param>
  ''' <returns>Return code from the SQL fetch call</returns>
  public overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, ICompanyGroupSalesDataAdapter.Fill
    ' A typed data set is filled using the values from GetFillParameters. Any other data set gets
    ' a new typed set that is filled and then merged into it. Either way 0 is returned.
    CompanyGroupSalesSet = TryCast(dataSet, CompanyGroupSalesDataSet)
    if Not CompanyGroupSalesSet Is Nothing Then 
      Return Fill(CompanyGroupSalesSet)
    Else
      CompanyGroupSalesSet = new CompanyGroupSalesDataSet
      Fill(CompanyGroupSalesSet)
      dataSet.Merge(CompanyGroupSalesSet)
      Return 0
    End If
  End Function
  
  ''' <summary>Read a page of data from the data source</summary>
  ''' <remarks>The rows will be loaded in the DataSet</remarks>
  ''' <param name="dataSet">The DataSet to be filled</param>
  ''' <param name="startRow">starting row number (zero-based)</param>
  ''' <param name="maxRows">maximum number of rows to return</param>
  ''' <returns>Return code from the SQL fetch call</returns>
  public overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow as Integer, ByVal maxRows as Integer) As Integer Implements ICompanyGroupSalesDataAdapter.FillPage
    CompanyGroupSalesSet = TryCast(dataSet, CompanyGroupSalesDataSet)
    if Not CompanyGroupSalesSet Is Nothing Then 
      Return FillPage(CompanyGroupSalesSet, startRow, maxRows)
    Else
      CompanyGroupSalesSet = new CompanyGroupSalesDataSet
      FillPage(CompanyGroupSalesSet, startRow, maxRows)
      dataSet.Merge(CompanyGroupSalesSet)
      Return 0
    End If
  End Function

  'Fill method that uses the parameters specified on a Create DataAdapter statement.
  ''' <summary>Executes the Select command to fill the DataSet with the values according to the FILL WHERE clause.</summary>
  ''' <param name="dataSet">CompanyGroupSalesDataSet -The DataSet to be filled</param>
  ''' <returns>Return code</returns>
  Public overridable Function Fill(ByVal dataSet as CompanyGroupSalesDataSet) As Integer Implements ICompanyGroupSalesDataAdapter.Fill
    ' fillDataParameters exists only after GetFillParameters has been called, and without it this
    ' overload throws ArgumentException. Each Value is turned into text and parsed back, so it
    ' must be set and must parse in the current culture.
    if Not fillDataParameters Is Nothing then
      Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()), Int32.Parse(fillDataParameters(2).Value.ToString()))
    Else
      Throw new ArgumentException
    End if 
    return 0
  End Function
  
  'FillPage method that uses the parameters specified on a Create DataAdapter statement.
  ''' <param name="dataSet">CompanyGroupSalesDataSet -The DataSet to be filled</param>
  ''' <param name="startRow">starting row number (zero-based)</param>
  ''' <param name="maxRows">maximum number of rows to return</param>
  ''' <returns>Return code</returns>
  Public overridable Function FillPage(ByVal dataSet as CompanyGroupSalesDataSet, ByVal startRow as Integer, ByVal maxRows as Integer) As Integer Implements ICompanyGroupSalesDataAdapter.FillPage
    ' The same rules as the Fill overload above apply: GetFillParameters must have been called and
    ' its three values set.
    if Not fillDataParameters Is Nothing then
      FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()), Int32.Parse(fillDataParameters(2).Value.ToString()), startRow, maxRows)
    Else
      Throw new ArgumentException
    End if 
    return 0
  End Function

  ''' <summary>Execute the SELECT command to read values from the result set</summary>
  ''' <remarks>The values read are loaded into the class members.</remarks>
  ''' <paramref name="startRow">starting row number (zero-based)</paramref>
  Public Sub executePrivate(ByVal startRow as Integer, ByVal maxRows as Integer)
  ' With a transaction, the query runs on that transaction's own connection and inside it.
  if Not daCurrentTransaction Is Nothing Then
    connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection(), daCurrentTransaction)
  Else
    connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
  End if
  ' A negative maxRows means no row limit. That query is built by the second If below, so this If
  ' only builds the TOP variants.
  If maxRows < 0 Then
  ElseIf startRow = 0 Then
    ' filterString is inserted as SQL text right after WHERE and in front of the fixed
    ' checkout-date and group conditions, so whatever the Filter setter stores there must read as
    ' valid SQL ahead of them. When orderString is not empty it supplies the whole ORDER BY
    ' clause.
    scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[OrderID], T5.[EmployeeFirstName], T5.[EmployeeLastName], T6.[GroupID], T7.[GroupName], T6.[CompanyName], T6.[CompanyTel], T6.[CompanyTruckRunNo], T6.[CompanyRebate], T6.[CompanyDiscount], T4.[OrderNo], T9.[FreightCompanyDescription], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderDiscount], T4.[OrderCheckoutDate], T4.[OrderPackaged], T4.[OrderHalfPackaged], T8.[OrdersLocationDescription], T4.[OrderInactive], T4.[OrderReady], T4.[OrderExported], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T3.[SpecieDescription], T1.[OrderItemWeightBased], T1.[ItemUnitPrice], T1.[OrderItemWeight], T1.[OrderItemQuantity], T4.[EmployeeID], T4.[CompanyID], T4.[OrdersLocationID], T4.[FreightCompanyID], T2.[SpecieCode], T2.[ProductCost] FROM (((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T5 ON T5.[EmployeeID] = T4.[EmployeeID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T4.[CompanyID]) LEFT JOIN [Group] T7 ON T7.[GroupID] = T6.[GroupID]) LEFT JOIN [OrdersLocation] T8 ON T8.[OrdersLocationID] = T4.[OrdersLocationID]) LEFT JOIN [FreightCompany] T9 ON T9.[FreightCompanyID] = T4.[FreightCompanyID]) WHERE " & filterString & " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T6.[GroupID] = @lngGroupID)" & orderString & ""
  Else
    ' For a later page the server returns the first startRow + maxRows rows, and the skip loop
    ' below throws away the first startRow of them. For example, startRow 20 with maxRows 10 asks
    ' for TOP 30 and keeps rows 21 to 30. The sum must fit in an Integer.
    scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & "  T1.[OrderID], T5.[EmployeeFirstName], T5.[EmployeeLastName], T6.[GroupID], T7.[GroupName], T6.[CompanyName], T6.[CompanyTel], T6.[CompanyTruckRunNo], T6.[CompanyRebate], T6.[CompanyDiscount], T4.[OrderNo], T9.[FreightCompanyDescription], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderDiscount], T4.[OrderCheckoutDate], T4.[OrderPackaged], T4.[OrderHalfPackaged], T8.[OrdersLocationDescription], T4.[OrderInactive], T4.[OrderReady], T4.[OrderExported], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T3.[SpecieDescription], T1.[OrderItemWeightBased], T1.[ItemUnitPrice], T1.[OrderItemWeight], T1.[OrderItemQuantity], T4.[EmployeeID], T4.[CompanyID], T4.[OrdersLocationID], T4.[FreightCompanyID], T2.[SpecieCode], T2.[ProductCost] FROM (((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T5 ON T5.[EmployeeID] = T4.[EmployeeID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T4.[CompanyID]) LEFT JOIN [Group] T7 ON T7.[GroupID] = T6.[GroupID]) LEFT JOIN [OrdersLocation] T8 ON T8.[OrdersLocationID] = T4.[OrdersLocationID]) LEFT JOIN [FreightCompany] T9 ON T9.[FreightCompanyID] = T4.[FreightCompanyID]) WHERE " & filterString & " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T6.[GroupID] = @lngGroupID)" & orderString & ""
  End If
  If maxRows < 0 Then
    scmdbuf = "SELECT T1.[OrderID], T5.[EmployeeFirstName], T5.[EmployeeLastName], T6.[GroupID], T7.[GroupName], T6.[CompanyName], T6.[CompanyTel], T6.[CompanyTruckRunNo], T6.[CompanyRebate], T6.[CompanyDiscount], T4.[OrderNo], T9.[FreightCompanyDescription], T4.[OrderAccountID], T4.[OrderedDate], T4.[OrderDiscount], T4.[OrderCheckoutDate], T4.[OrderPackaged], T4.[OrderHalfPackaged], T8.[OrdersLocationDescription], T4.[OrderInactive], T4.[OrderReady], T4.[OrderExported], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T3.[SpecieDescription], T1.[OrderItemWeightBased], T1.[ItemUnitPrice], T1.[OrderItemWeight], T1.[OrderItemQuantity], T4.[EmployeeID], T4.[CompanyID], T4.[OrdersLocationID], T4.[FreightCompanyID], T2.[SpecieCode], T2.[ProductCost] FROM (((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [Specie] T3 ON T3.[SpecieCode] = T2.[SpecieCode]) INNER JOIN [Orders] T4 ON T4.[OrderID] = T1.[OrderID]) INNER JOIN [Employee] T5 ON T5.[EmployeeID] = T4.[EmployeeID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T4.[CompanyID]) LEFT JOIN [Group] T7 ON T7.[GroupID] = T6.[GroupID]) LEFT JOIN [OrdersLocation] T8 ON T8.[OrdersLocationID] = T4.[OrdersLocationID]) LEFT JOIN [FreightCompany] T9 ON T9.[FreightCompanyID] = T4.[FreightCompanyID]) WHERE " & filterString & " (T4.[OrderCheckoutDate] >= @dteStartCheckoutDate and T4.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T6.[GroupID] = @lngGroupID)" & orderString & " "
  End If

  cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, false)
  
  ' Parameters are added only when the command has none, so a command that already carries them
  ' keeps them and only their values change below. The order of these three must match the indexes
  ' 0, 1 and 2 used by the SetParameter calls.
  If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
    cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New Data.SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
    cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New Data.SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
    cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New Data.SqlClient.SqlParameter("@lngGroupID", SqlDbType.Int))
  End If
  cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
  cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
  cmOrdersDetailsSelect2.SetParameter(2, AV10lngGro)
  cmOrdersDetailsSelect2.ErrorMask = Deklarit.Data.ErrorMask.Lock

    OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()

    'Skip starting rows

  While cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
    cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
    startRow = startRow - 1
  End while

  dim rowsFetched as Integer = 0
    ' With maxRows -1, as Fill passes, rowsFetched never equals it, so every remaining row is
    ' loaded. With maxRows 0 the loop ends before reading any row.
    While cmOrdersDetailsSelect2.HasMoreRows AndAlso rowsFetched <> maxRows

      ' The loop reads column values before it calls Read, so it relies on the reader already
      ' standing on a row whenever HasMoreRows is True. The indexes here must follow the SELECT
      ' list order, 0 to 35.
      m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
      m_EmployeeFirstName = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__EmployeeFirstNameIsNull)
      m_EmployeeLastName = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__EmployeeLastNameIsNull)
      m_GroupID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3, m__GroupIDIsNull)
      m_GroupName = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__GroupNameIsNull)
      m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CompanyNameIsNull)
      m_CompanyTel = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyTelIsNull)
      m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 7, m__CompanyTruckRunNoIsNull)
      m_CompanyRebate = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 8, m__CompanyRebateIsNull)
      m_CompanyDiscount = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 9, m__CompanyDiscountIsNull)
      m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__OrderNoIsNull)
      m_FreightCompanyDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__FreightCompanyDescriptionIsNull)
      m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__OrderAccountIDIsNull)
      m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 13, m__OrderedDateIsNull)
      m_OrderDiscount = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 14, m__OrderDiscountIsNull)
      m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 15, m__OrderCheckoutDateIsNull)
      m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 16, m__OrderPackagedIsNull)
      m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 17, m__OrderHalfPackagedIsNull)
      m_OrdersLocationDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 18, m__OrdersLocationDescriptionIsNull)
      m_OrderInactive = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 19, m__OrderInactiveIsNull)
      m_OrderReady = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 20, m__OrderReadyIsNull)
      m_OrderExported = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 21, m__OrderExportedIsNull)
      m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 22, m__ProductIDIsNull)
      m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 23, m__ProductPLUCodeIsNull)
      m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 24, m__ProductDescriptionIsNull)
      m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 25, m__SpecieDescriptionIsNull)
      m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 26, m__OrderItemWeightBasedIsNull)
      m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 27, m__ItemUnitPriceIsNull)
      m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 28, m__OrderItemWeightIsNull)
      m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 29, m__OrderItemQuantityIsNull)
      m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 30, m__EmployeeIDIsNull)
      m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 31, m__CompanyIDIsNull)
      m_OrdersLocationID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 32, m__OrdersLocationIDIsNull)
      m_FreightCompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 33, m__FreightCompanyIDIsNull)
      m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 34, m__SpecieCodeIsNull)
      m_ProductCost = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 35, m__ProductCostIsNull)
      
      m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 23, m__ProductPLUCodeIsNull)
      m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 24, m__ProductDescriptionIsNull)
      m_SpecieCode = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 34, m__SpecieCodeIsNull)
      m_ProductCost = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 35, m__ProductCostIsNull)
      m_SpecieDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 25, m__SpecieDescriptionIsNull)
      m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__OrderNoIsNull)
      m_OrderAccountID = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__OrderAccountIDIsNull)
      m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 13, m__OrderedDateIsNull)
      m_OrderDiscount = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 14, m__OrderDiscountIsNull)
      m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 15, m__OrderCheckoutDateIsNull)
      m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 16, m__OrderPackagedIsNull)
      m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 17, m__OrderHalfPackagedIsNull)
      m_OrderInactive = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 19, m__OrderInactiveIsNull)
      m_OrderReady = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 20, m__OrderReadyIsNull)
      m_OrderExported = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 21, m__OrderExportedIsNull)
      m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 30, m__EmployeeIDIsNull)
      m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 31, m__CompanyIDIsNull)
      m_OrdersLocationID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 32, m__OrdersLocationIDIsNull)
      m_FreightCompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 33, m__FreightCompanyIDIsNull)
      m_EmployeeFirstName = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__EmployeeFirstNameIsNull)
      m_EmployeeLastName = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__EmployeeLastNameIsNull)
      m_GroupID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3, m__GroupIDIsNull)
      m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__CompanyNameIsNull)
      m_CompanyTel = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__CompanyTelIsNull)
      m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 7, m__CompanyTruckRunNoIsNull)
      m_CompanyRebate = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 8, m__CompanyRebateIsNull)
      m_CompanyDiscount = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 9, m__CompanyDiscountIsNull)
      m_GroupName = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__GroupNameIsNull)
      m_OrdersLocationDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 18, m__OrdersLocationDescriptionIsNull)
      m_FreightCompanyDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__FreightCompanyDescriptionIsNull)

      ' Cost and price follow the same rule: a weight-based line multiplies the weight and any
      ' other line multiplies the quantity. For example, 3 items at a cost of 2.50 give a total
      ' cost of 7.50. A weight of 1.2 at a unit price of 10 gives a total price of 12.00.
      If m_OrderItemWeightBased = False Then
        m_ItemtotalCost = m_OrderItemQuantity * m_ProductCost
      Else
        m_ItemtotalCost = m_OrderItemWeight * m_ProductCost
      End If
      
      If m_OrderItemWeightBased = False Then
        m_ItemTotalPrice = m_OrderItemQuantity * m_ItemUnitPrice
      Else
        m_ItemTotalPrice = m_OrderItemWeight * m_ItemUnitPrice
      End If
      
      rowOrdersDetails = CompanyGroupSalesSet.OrdersDetails.NewOrdersDetailsRow()
      ' IIf evaluates both arguments and returns Object. A column whose IsNull flag was set by the
      ' read above is stored as DBNull, and otherwise the value just read is stored.
      rowOrdersDetails.Item("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
      rowOrdersDetails.Item("EmployeeFirstName") = IIf(m__EmployeeFirstNameIsNull, Convert.DBNull, m_EmployeeFirstName)
      rowOrdersDetails.Item("EmployeeLastName") = IIf(m__EmployeeLastNameIsNull, Convert.DBNull, m_EmployeeLastName)
      rowOrdersDetails.Item("GroupID") = IIf(m__GroupIDIsNull, Convert.DBNull, m_GroupID)
      rowOrdersDetails.Item("GroupName") = IIf(m__GroupNameIsNull, Convert.DBNull, m_GroupName)
      rowOrdersDetails.Item("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
      rowOrdersDetails.Item("CompanyTel") = IIf(m__CompanyTelIsNull, Convert.DBNull, m_CompanyTel)
      rowOrdersDetails.Item("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, Convert.DBNull, m_CompanyTruckRunNo)
      rowOrdersDetails.Item("CompanyRebate") = IIf(m__CompanyRebateIsNull, Convert.DBNull, m_CompanyRebate)
      rowOrdersDetails.Item("CompanyDiscount") = IIf(m__CompanyDiscountIsNull, Convert.DBNull, m_CompanyDiscount)
      rowOrdersDetails.Item("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
      rowOrdersDetails.Item("FreightCompanyDescription") = IIf(m__FreightCompanyDescriptionIsNull, Convert.DBNull, m_FreightCompanyDescription)
      rowOrdersDetails.Item("OrderAccountID") = IIf(m__OrderAccountIDIsNull, Convert.DBNull, m_OrderAccountID)
      rowOrdersDetails.Item("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
      rowOrdersDetails.Item("OrderDiscount") = IIf(m__OrderDiscountIsNull, Convert.DBNull, m_OrderDiscount)
      rowOrdersDetails.Item("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)
      rowOrdersDetails.Item("OrderPackaged") = IIf(m__OrderPackagedIsNull, Convert.DBNull, m_OrderPackaged)
      rowOrdersDetails.Item("OrderHalfPackaged") = IIf(m__OrderHalfPackagedIsNull, Convert.DBNull, m_OrderHalfPackaged)
      rowOrdersDetails.Item("OrdersLocationDescription") = IIf(m__OrdersLocationDescriptionIsNull, Convert.DBNull, m_OrdersLocationDescription)
      rowOrdersDetails.Item("OrderInactive") = IIf(m__OrderInactiveIsNull, Convert.DBNull, m_OrderInactive)
      rowOrdersDetails.Item("OrderReady") = IIf(m__OrderReadyIsNull, Convert.DBNull, m_OrderReady)
      rowOrdersDetails.Item("OrderExported") = IIf(m__OrderExportedIsNull, Convert.DBNull, m_OrderExported)
      rowOrdersDetails.Item("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)
      rowOrdersDetails.Item("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
      rowOrdersDetails.Item("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
      rowOrdersDetails.Item("SpecieDescription") = IIf(m__SpecieDescriptionIsNull, Convert.DBNull, m_SpecieDescription)
      rowOrdersDetails.Item("OrderItemWeightBased") = IIf(m__OrderItemWeightBasedIsNull, Convert.DBNull, m_OrderItemWeightBased)
      rowOrdersDetails.Item("ItemUnitPrice") = IIf(m__ItemUnitPriceIsNull, Convert.DBNull, m_ItemUnitPrice)
      rowOrdersDetails.Item("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
      rowOrdersDetails.Item("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)
      ' The two totals are assigned directly rather than through IIf, so they are never written as
      ' DBNull.
      rowOrdersDetails.ItemTotalPrice = m_ItemTotalPrice
      rowOrdersDetails.ItemtotalCost = m_ItemtotalCost

      AddRowOrdersdetails()

      rowsFetched = rowsFetched + 1

      cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()

    End While
    OrdersDetailsSelect2.Close()
    dsDefault.CloseConnection(connOrdersDetailsSelect2)
    Cleanup
  End Sub

''' <summary>Release allocated resources.</summary>  
  Protected Sub Cleanup()
    ' This disposes the DataStore that every query in this class goes through and puts a new one
    ' in its place.
    dsDefault.Dispose()
    dsDefault = new Deklarit.Data.DataStore(new Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
  End Sub

''' <summary>Add a row with the values read to the DataSet</summary>
  Private Sub AddRowOrdersdetails()
     CompanyGroupSalesSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
     ' AcceptChanges leaves each loaded row Unchanged, so the data set does not report these rows
     ' as pending inserts.
     rowOrdersDetails.AcceptChanges
  End Sub

  ''' <summary>Sets the Filter condition</summary>
  ''' <value>A String</value>
  public Property Filter As String Implements ICompanyGroupSalesDataAdapter.Filter
    Get
      return filterCondition
    End Get
    Set(ByVal value As String)
      filterCondition = value
      ' The raw condition is kept for the getter. The converted text is what executePrivate
      ' inserts into the SELECT.
      filterString = Deklarit.Data.QueryHelper.AddFilterString(filterCondition) 
    End Set
  End Property


  'Initialize the order list
  Private Sub Init_order_Ordersdetails()
    Order = new ArrayList
  End Sub
  
  ''' <summary>An enumeration of columns (attributes) of Ordersdetails</summary>
  Public Enum Attribute
    ''' <summary>
    ''' Each value indexes attributeNames, whose entries follow the first 30 columns of the SELECT
    ''' list. Inserting or reordering members changes which column a sort uses.
    ''' </summary>
    OrderID = 0
    EmployeeFirstName = 1
    EmployeeLastName = 2
    GroupID = 3
    GroupName = 4
    CompanyName = 5
    CompanyTel = 6
    CompanyTruckRunNo = 7
    CompanyRebate = 8
    CompanyDiscount = 9
    OrderNo = 10
    FreightCompanyDescription = 11
    OrderAccountID = 12
    OrderedDate = 13
    OrderDiscount = 14
    OrderCheckoutDate = 15
    OrderPackaged = 16
    OrderHalfPackaged = 17
    OrdersLocationDescription = 18
    OrderInactive = 19
    OrderReady = 20
    OrderExported = 21
    ProductID = 22
    ProductPLUCode = 23
    ProductDescription = 24
    SpecieDescription = 25
    OrderItemWeightBased = 26
    ItemUnitPrice = 27
    OrderItemWeight = 28
    OrderItemQuantity = 29
  End Enum

  ''' <summary>Class which defines one element of Order</summary>
  Public Class OrderAttribute
    ''' <summary>Instantiates an order element.</summary>
    Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
      Me.OrderAttributeName = orderAttributeName
      Me.OrderAttributeAscending = orderAttributeAscending
      ' The column text is fixed here. Assigning OrderAttributeName later does not change
      ' OrderAttributeString, which is the value GetOrderString uses.
      OrderAttributeString = attributeNames(CInt(OrderAttributeName))
    End Sub

    ''' <summary>Instantiates an order element.</summary>
    Public Sub New(ByVal orderAttributeName As Attribute)
      Me.OrderAttributeName = orderAttributeName
      Me.OrderAttributeAscending = True
      OrderAttributeString = attributeNames(CInt(OrderAttributeName))
    End Sub

    ''' <summary>The column (attribute) of the order statement</summary>
    Public OrderAttributeName As Attribute
    ''' <summary>Whether the order is ascending or descending</summary>
    Public OrderAttributeAscending As Boolean
    ''' <summary>Internal usage</summary>
    Public OrderAttributeString As String
  End Class

  ''' <summary>Returns the name of the column associated with the specified attribute.</summary>
  ''' <value>The name of the attribute.</value>
  ''' <param name="attribute">The <see cref="Attribute"/> to get the name for.</param>
  public Shared Function GetAttributeName(attribute As Attribute) As String
    ' A value outside the enum's 0 to 29 range throws IndexOutOfRangeException.
    return attributeNames(attribute)
  End Function

  ''' <summary>Initialization of members</summary>
  Private Sub Initialize()
    resourceManager = Deklarit.Utils.ResourceManager.Instance
  AV8dteStar = DateTime.MinValue
  AV9dteEndC = DateTime.MinValue
  AV10lngGro = 0
  m_RecordCount = 0
  scmdbuf = ""
  m__OrderIDIsNull = False
  m_OrderID = 0
  m__EmployeeFirstNameIsNull = False
  m_EmployeeFirstName = ""
  m__EmployeeLastNameIsNull = False
  m_EmployeeLastName = ""
  m__GroupIDIsNull = False
  m_GroupID = 0
  m__GroupNameIsNull = False
  m_GroupName = ""
  m__CompanyNameIsNull = False
  m_CompanyName = ""
  m__CompanyTelIsNull = False
  m_CompanyTel = ""
  m__CompanyTruckRunNoIsNull = False
  m_CompanyTruckRunNo = 0
  m__CompanyRebateIsNull = False
  m_CompanyRebate = 0
  m__CompanyDiscountIsNull = False
  m_CompanyDiscount = 0
  m__OrderNoIsNull = False
  m_OrderNo = ""
  m__FreightCompanyDescriptionIsNull = False
  m_FreightCompanyDescription = ""
  m__OrderAccountIDIsNull = False
  m_OrderAccountID = ""
  m__OrderedDateIsNull = False
  m_OrderedDate = DateTime.MinValue
  m__OrderDiscountIsNull = False
  m_OrderDiscount = 0
  m__OrderCheckoutDateIsNull = False
  m_OrderCheckoutDate = DateTime.MinValue
  m__OrderPackagedIsNull = False
  m_OrderPackaged = False
  m__OrderHalfPackagedIsNull = False
  m_OrderHalfPackaged = False
  m__OrdersLocationDescriptionIsNull = False
  m_OrdersLocationDescription = ""
  m__OrderInactiveIsNull = False
  m_OrderInactive = False
  m__OrderReadyIsNull = False
  m_OrderReady = False
  m__OrderExportedIsNull = False
  m_OrderExported = False
  m__ProductIDIsNull = False
  m_ProductID = 0
  m__ProductPLUCodeIsNull = False
  m_ProductPLUCode = ""
  m__ProductDescriptionIsNull = False
  m_ProductDescription = ""
  m__SpecieDescriptionIsNull = False
  m_SpecieDescription = ""
  m__OrderItemWeightBasedIsNull = False
  m_OrderItemWeightBased = False
  m__ItemUnitPriceIsNull = False
  m_ItemUnitPrice = 0
  m__OrderItemWeightIsNull = False
  m_OrderItemWeight = 0
  m__OrderItemQuantityIsNull = False
  m_OrderItemQuantity = 0
  m__EmployeeIDIsNull = False
  m_EmployeeID = 0
  m__CompanyIDIsNull = False
  m_CompanyID = 0
  m__OrdersLocationIDIsNull = False
  m_OrdersLocationID = 0
  m__FreightCompanyIDIsNull = False
  m_FreightCompanyID = 0
  m__SpecieCodeIsNull = False
  m_SpecieCode = 0
  m__ProductCostIsNull = False
  m_ProductCost = 0
  m_ItemtotalCost = 0
  m_ItemTotalPrice = 0

    ' A transaction set through the property takes precedence while it is still open. Otherwise
    ' the one stored in the thread's named data slot is used. An empty slot leaves Transaction as
    ' Nothing, so executePrivate opens its own connection.
    if Transaction is Nothing OrElse Transaction.Connection is Nothing Then
      Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
    End If

  End Sub
End Class
