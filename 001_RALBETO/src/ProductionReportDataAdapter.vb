Imports System.Data.SqlClient
Imports System.Threading
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Read-only adapter that runs a fixed multi-table join over order lines and copies each result row
''' into the OrdersDetails table of a ProductionReportDataSet. Fill and FillPage set the target
''' dataset, reset per-call state with Initialize, normalise the two checkout-date bounds, rebuild
''' the ORDER BY text from Order, and then call executePrivate. GetRecordCount runs the matching
''' COUNT(*) query so callers can size pages. Inheriting MarshalByRefObject lets remoting callers
''' use an instance by reference instead of a serialized copy.
''' </summary>
Public Class ProductionReportDataAdapter
   Inherits MarshalByRefObject
   Implements IDataAdapter, IProductionReportDataAdapter

   ''' <summary>
   ''' Target dataset for the current call. Every Fill and FillPage overload reassigns it before
   ''' rows are added, and AddRowOrdersdetails appends to its OrdersDetails table.
   ''' </summary>
   Private ProductionReportSet As ProductionReportDataSet
   ''' <summary>
   ''' Transaction joined by the queries when set. Initialize may replace it from the thread data
   ''' slot when it is Nothing or has lost its connection.
   ''' </summary>
   Private daCurrentTransaction As IDbTransaction
   ''' <summary>
   ''' Raw text last assigned through Filter. It is only returned by the getter and is never put
   ''' into SQL directly.
   ''' </summary>
   Private filterCondition As String
   ''' <summary>
   ''' Filter text after QueryHelper.AddFilterString, spliced between WHERE and the date condition
   ''' of both the count and fill queries. Until Filter is assigned it is Nothing, which VB string
   ''' concatenation treats as empty.
   ''' </summary>
   Private filterString As String
   Private filterStringCond As String
   ''' <summary>
   ''' ORDER BY clause built by GetOrderString. It is recomputed in the constructor and at the start
   ''' of every Fill and FillPage, so edits to Order take effect on the next query.
   ''' </summary>
   Private orderString As String
   ''' <summary>
   ''' List of OrderAttribute items behind the Order property. It starts empty.
   ''' </summary>
   Private orderArray As ArrayList

   ''' <summary>
   ''' Sortable output columns. Each member's position is its index into attributeNames, so adding,
   ''' removing or reordering a member requires the same change there.
   ''' </summary>
   Public Enum Attribute
      ProductPLUCode
      ProductAccountingCode
      ProductDescription
      ProductTypeID
      ProductType
      OrderItemType
      ItemQuantity
      OrderItemQuantity
      OrderItemWeight
      ProductCurrentQTY
      ProductCurrentWeight
      OrderItemNote
      ProductLocationDescription
      ProductAreaDescription
      ProductAreaSortOrder
      CompanyTypeID
      CompanyTypeDesc
      CompanyTruckRunNo
      CompanyDeliveryPriority
      CompanyID
      CompanyName
      OrderID
      OrderNo
      OrderInstructions
   End Enum

   ''' <summary>
   ''' SQL column expressions indexed by Attribute. The T1 to T8 aliases must match those declared
   ''' in the join text of GetInternalRecordCount and executePrivate. For example,
   ''' Attribute.ProductType (position 4) maps to "T5.[ProductType]".
   ''' </summary>
   Private Shared attributeNames() As String = New String() {"T2.[ProductPLUCode]", "T2.[ProductAccountingCode]", "T2.[ProductDescription]", "T2.[ProductTypeID]", "T5.[ProductType]", "T1.[OrderItemType]", "T1.[ItemQuantity]", "T1.[OrderItemQuantity]", "T1.[OrderItemWeight]", "T2.[ProductCurrentQTY]", "T2.[ProductCurrentWeight]", "T1.[OrderItemNote]", "T3.[ProductLocationDescription]", "T4.[ProductAreaDescription]", "T4.[ProductAreaSortOrder]", "T7.[CompanyTypeID]", "T8.[CompanyTypeDesc]", "T7.[CompanyTruckRunNo]", "T7.[CompanyDeliveryPriority]", "T6.[CompanyID]", "T7.[CompanyName]", "T1.[OrderID]", "T6.[OrderNo]", "T6.[OrderInstructions]"}

   ''' <summary>
   ''' One sort key for the Order list. The column text is looked up once in the constructor, so
   ''' OrderAttributeString stays as built even if OrderAttributeName is changed later.
   ''' </summary>
   Public Class OrderAttribute
      Public OrderAttributeName As Attribute
      Public OrderAttributeAscending As Boolean
      ''' <summary>
      ''' Exact text that GetOrderString emits for this key.
      ''' </summary>
      Public OrderAttributeString As String

      Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
         Me.OrderAttributeName = orderAttributeName
         Me.OrderAttributeAscending = orderAttributeAscending
         OrderAttributeString = attributeNames(orderAttributeName)
      End Sub

      ''' <summary>
      ''' Overload that sorts ascending.
      ''' </summary>
      Public Sub New(ByVal orderAttributeName As Attribute)
         Me.OrderAttributeName = orderAttributeName
         Me.OrderAttributeAscending = True
         OrderAttributeString = attributeNames(orderAttributeName)
      End Sub

   End Class

   'Standard class constructor.  When the DataAdapter is instantiated,
   'we create a new DataStore that will be shared across all queries
   'executed by this DataAdapter.  Note that the DataStore and 
   'Connections created by the DataStore must not be accessed by 
   'multiple threads simultaneously.
   '
   Public Sub New()
      ' Order must exist before GetOrderString runs, because that method reads its Count. With the
      ' fresh empty list, orderString starts as an empty string.
      Init_order_Ordersdetails()
      orderString = GetOrderString(Me.Order)
   End Sub

   '
   'Provide public accessors to set and receive the Transaction
   Public Property Transaction() As IDbTransaction
      Get
         Return daCurrentTransaction
      End Get

      Set(ByVal Value As IDbTransaction)
         daCurrentTransaction = Value
      End Set
   End Property

   ''' <summary>
   ''' Sort keys applied to the next fill. The list must hold only OrderAttribute items and must not
   ''' be Nothing, because GetOrderString reads Count and casts each item.
   ''' </summary>
   Public Property Order() As ArrayList
      Get
         Return orderArray
      End Get

      Set(ByVal Value As ArrayList)
         orderArray = Value
      End Set
   End Property

   ''' <summary>
   ''' Builds the ORDER BY text from a list of OrderAttribute. The first key is prefixed with "
   ''' ORDER BY " and later keys with ", ", each followed by a space and the column; descending keys
   ''' get " DESC". Example: ProductPLUCode ascending then OrderNo descending gives " ORDER BY
   ''' T2.[ProductPLUCode],  T6.[OrderNo] DESC". An empty list returns "", so no ORDER BY is
   ''' emitted.
   ''' </summary>
   Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
      Dim currentAttribute As OrderAttribute
      Dim orderText, tempString As String

      orderText = ""
      tempString = ""
      If ListOrder.Count > 0 Then
         tempString = " ORDER BY "
      End If

      For Each currentAttribute In ListOrder
         If currentAttribute.OrderAttributeAscending = True Then
            orderText &= tempString & " " & currentAttribute.OrderAttributeString
         Else
            orderText &= tempString & " " & currentAttribute.OrderAttributeString & " DESC"
         End If

         ' After the first key, every later key is joined with a comma.
         tempString = ", "
      Next
      Return orderText
   End Function

 
   Private scmdbuf As String

   ''' <summary>
   ''' The getter always reports Passthrough and assignments are discarded; the adapter does no
   ''' column mapping of its own.
   ''' </summary>
   Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
      Get
         Return System.Data.MissingMappingAction.Passthrough
      End Get
      Set(ByVal Value As MissingMappingAction)
      End Set
   End Property

   ''' <summary>
   ''' The getter always reports Ignore and assignments are discarded.
   ''' </summary>
   Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
      Get
         Return System.Data.MissingSchemaAction.Ignore
      End Get

      Set(ByVal Value As MissingSchemaAction)
      End Set
   End Property

   'Returns an ITableMappingCollection that would be used 
   'to map the result of the query.  This method is not
   'implemented and returns an empty collection.
   '
   Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
      Get
         ' A new, empty collection is created on each read, so mappings added to the returned
         ' object are not kept.
         Dim TableName As ITableMappingCollection
         TableName = CType(New System.Data.Common.DataTableMappingCollection, ITableMappingCollection)
         Return TableName
      End Get
   End Property

   'This method is not implemented.  It only returns
   'the tables of the specified dataset.
   '
   Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
      ' The array is sized to the table count, so a dataset with no tables yields an empty array.
      Dim dtDefaultTable(dataSet.Tables.Count - 1) As DataTable
      dataSet.Tables.CopyTo(dtDefaultTable, 0)
      Return dtDefaultTable
   End Function

   'This method is not implemented.  The ProductionReportDataAdapter
   'has no Update support.
   '
   Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
      Throw New InvalidOperationException()
   End Function

   'Used to enumerate the user entered parameters
   'to use with the Fill method.
   '
   Private fillDataParameters() As SqlParameter

   'Returns an array of custom parameters that 
   'are used with the Fill method.
   '
   Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
      ' The array is created once and cached. A caller can set the Value of each returned
      ' parameter and then call Fill or FillPage with only a dataset; those overloads read element
      ' 0 as the start date and element 1 as the end date, so this order must be kept.
      If fillDataParameters Is Nothing Then
         Dim dteStartCheckoutDate As SqlParameter
         Dim dteEndCheckoutDate As SqlParameter

         dteStartCheckoutDate = New SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
         dteEndCheckoutDate = New SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)

         fillDataParameters = New SqlParameter() {dteStartCheckoutDate, dteEndCheckoutDate}
      End If
      Return fillDataParameters
   End Function


   'Fills the dataset with the order lines checked out
   'between the given dates.
   '
   Public Overridable Function Fill(ByVal dataSet As ProductionReportDataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer Implements IProductionReportDataAdapter.Fill
      ' Records the target so that executePrivate and AddRowOrdersdetails write into this dataset.
      ProductionReportSet = dataSet
      'NOTE:  Be sure to call Initialize() always
      'before executing the query.
      Initialize()
      ' These bounds must be assigned after Initialize, which resets them to Date.MinValue. They
      ' are the values executePrivate binds to @dteStartCheckoutDate and @dteEndCheckoutDate.
      AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
      AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
      orderString = GetOrderString(Me.Order)
      Try
         ' startRow 0 and maxRows -1 select the unpaged query and let the read loop run to the
         ' end. The loop never stops on the count, because count starts at 0 and only grows, so it
         ' never equals -1.
         executePrivate(0, -1)
      Finally
         ' Runs even when the query throws, so the DataStore is replaced after a failure as well
         ' as after success.
         Cleanup()
      End Try
      ' The return value is 0 whatever the number of rows; use GetRecordCount or the table's row
      ' count for sizes.
      Return 0
   End Function

   ''' <summary>
   ''' Result of the last GetInternalRecordCount call. Initialize resets it to 0.
   ''' </summary>
   Private m_RecordCount As Int32

   ''' <summary>
   ''' Same as Fill, but loads at most maxRows rows after skipping startRow rows; executePrivate
   ''' shows how the pair shapes the query.
   ''' </summary>
   Public Overridable Function FillPage(ByVal dataSet As ProductionReportDataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer Implements IProductionReportDataAdapter.FillPage
      ProductionReportSet = dataSet
      'NOTE:  Be sure to call Initialize() always
      'before executing the query.
      Initialize()
      AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
      AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)
      orderString = GetOrderString(Me.Order)
      Try
         executePrivate(startRow, maxRows)
      Finally
         Cleanup()
      End Try
      Return 0
   End Function


   Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Int32 Implements IProductionReportDataAdapter.GetRecordCount
      ' Runs the COUNT(*) form of the fill query with the same joins, Filter text and date
      ' normalisation, but ignores Order and any paging. It does not call Initialize, so it uses
      ' the Transaction as currently set without consulting the thread data slot.
      Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)
   End Function


   ''' <summary>
   ''' Connection, command and reader used only by GetInternalRecordCount.
   ''' </summary>
   Private connOrdersDetailsSelect1 As ReadOnlyConnection
   Private cmOrdersDetailsSelect1 As ReadOnlyCommand
   Private OrdersDetailsSelect1 As IDataReader
   ''' <summary>
   ''' Per-row values read by executePrivate. Each has a companion IsNull flag that the row-copy
   ''' step turns into DBNull, and Initialize resets them all before each fill.
   ''' </summary>
   Private m_CompanyTypeID As Int16
   Private m_CompanyTruckRunNo As Int32
   Private m_CompanyDeliveryPriority As Int32
   Private m_CompanyID As Int32
   Private m_OrderID As Int32
   Private m_ProductID As Int32
   Private m_ProductLocationID As Int32
   Private m_ProductAreaID As Int32
   Private m_ProductTypeID As Int32
   Private m_ProductAreaSortOrder As Int32
   ''' <summary>
   ''' Checkout-date bounds for the fill query. Fill or FillPage sets them after Initialize, and
   ''' executePrivate binds them as parameters 0 and 1.
   ''' </summary>
   Private AV8dteStar As Date
   Private AV9dteEndC As Date
   Private m_ItemQuantity As Decimal
   Private m_OrderItemQuantity As Decimal
   Private m_OrderItemWeight As Decimal
   Private m_ProductCurrentQTY As Decimal
   Private m_ProductCurrentWeight As Decimal
   Private m_OrderCheckoutDate As Date
   Private m__ProductPLUCodeIsNull As Boolean
   Private m_ProductPLUCode As String
   Private m__ProductAccountingCodeIsNull As Boolean
   Private m_ProductAccountingCode As String
   Private m__ProductDescriptionIsNull As Boolean
   Private m_ProductDescription As String
   Private m__ProductTypeIDIsNull As Boolean
   Private m__ProductTypeIsNull As Boolean
   Private m_ProductType As String
   Private m__OrderItemTypeIsNull As Boolean
   Private m_OrderItemType As String
   Private m__ItemQuantityIsNull As Boolean
   Private m__OrderItemQuantityIsNull As Boolean
   Private m__OrderItemWeightIsNull As Boolean
   Private m__ProductCurrentQTYIsNull As Boolean
   Private m__ProductCurrentWeightIsNull As Boolean
   Private m__OrderItemNoteIsNull As Boolean
   Private m_OrderItemNote As String
   Private m__ProductLocationDescriptionIsNull As Boolean
   Private m_ProductLocationDescription As String
   Private m__ProductAreaDescriptionIsNull As Boolean
   Private m_ProductAreaDescription As String
   Private m__ProductAreaSortOrderIsNull As Boolean
   Private m__CompanyTypeIDIsNull As Boolean
   Private m__CompanyTypeDescIsNull As Boolean
   Private m_CompanyTypeDesc As String
   Private m__CompanyTruckRunNoIsNull As Boolean
   Private m__CompanyDeliveryPriorityIsNull As Boolean
   Private m__CompanyIDIsNull As Boolean
   Private m__CompanyNameIsNull As Boolean
   Private m_CompanyName As String
   Private m__OrderIDIsNull As Boolean
   Private m__OrderNoIsNull As Boolean
   Private m_OrderNo As String
   Private m__OrderInstructionsIsNull As Boolean
   Private m_OrderInstructions As String
   Private m__ProductIDIsNull As Boolean
   Private m__ProductLocationIDIsNull As Boolean
   Private m__ProductAreaIDIsNull As Boolean
   Private m_ProductPick As Boolean
   Private m__ProductPickIsNull As Boolean
   Private m__OrderCheckoutDateIsNull As Boolean
   ''' <summary>
   ''' Created with the object and replaced by Cleanup after every fill, so each fill starts from a
   ''' fresh DataStore built from Configuration.ConnectionString.
   ''' </summary>
   Private dsDefault As New DataStore(New SqlServerHandler(), Configuration.ConnectionString)

   Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Int32
      Dim sT2CCOCI As String

      ' Joins the caller's transaction only when it still has a connection. Otherwise it opens a
      ' separate read-only connection, so the count then runs outside that transaction.
      If (daCurrentTransaction IsNot Nothing AndAlso daCurrentTransaction.Connection IsNot Nothing) Then
         connOrdersDetailsSelect1 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
      Else
         connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
      End If
      ' Cleared first so the Finally block closes only a reader opened by this call.
      OrdersDetailsSelect1 = Nothing
      Try
      ' The join text matches executePrivate. INNER joins drop order lines without a product,
      ' product type or order, while location, area, company and company type are optional LEFT
      ' joins.
      sT2CCOCI = "(((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]"

      ' Uses the same filter as the fill query: the Filter text, an inclusive date range,
      ' ProductPick = 0 and the excluded company name. Because CompanyName is compared with <>,
      ' lines whose order has no matching company get NULL there and, under standard NULL
      ' comparison, are excluded as well.
      cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM (" & sT2CCOCI & ") WHERE " & filterString & " (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) " & "AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] <> 'RETAIL CHRISTMAS ORDERS') ", False)

      ' Parameters are added only when the command has none, so a command returned with them
      ' already present is reused. The positions used below must stay in the order start, then
      ' end.
      If cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
         cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
         cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
      End If

      ' The same millisecond reset is applied here as in Fill and FillPage, so the count covers
      ' the same rows the fill loads.
      cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
      cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))

      cmOrdersDetailsSelect1.ErrorMask = CType(ErrorMask.SQLException, ErrorMask)

      ' The value is read without a prior Read call, as the fill loop also does, relying on
      ' FetchData leaving the reader on the first row.
      OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()

      ' A DBNull result is reported as 0.
      If OrdersDetailsSelect1.IsDBNull(0) Then
         m_RecordCount = 0
      Else
         m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
      End If

      Finally
      ' The reader and connection are released even when the query fails; the DataStore itself is
      ' not replaced here.
      If OrdersDetailsSelect1 IsNot Nothing Then OrdersDetailsSelect1.Close()
      dsDefault.CloseConnection(connOrdersDetailsSelect1)
      End Try
      Return m_RecordCount
   End Function

   ''' <summary>
   ''' Accepts any DataSet. A typed ProductionReportDataSet is filled directly; otherwise a new
   ''' typed set is filled and merged into the caller's dataset, and 0 is returned. Either way the
   ''' dates come from the fill parameters, so GetFillParameters must have been called and its
   ''' values set first.
   ''' </summary>
   Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer
      ProductionReportSet = TryCast(dataSet, ProductionReportDataSet)
      If ProductionReportSet IsNot Nothing Then
         Return Fill(ProductionReportSet)
      Else
         ProductionReportSet = New ProductionReportDataSet
         Fill(ProductionReportSet)
         dataSet.Merge(ProductionReportSet)
         Return 0
      End If
   End Function

    ''' <summary>
    ''' Explicit interface entry point that routes to the public overload, so both interfaces share
    ''' one code path.
    ''' </summary>
    Private Function IDataAdapter_Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill
        Return Fill(dataSet)
    End Function

    Private Function IProductionReportDataAdapter_Fill(ByVal dataSet As DataSet) As Integer Implements IProductionReportDataAdapter.Fill
        Return Fill(dataSet)
    End Function

   ''' <summary>
   ''' Paged counterpart of Fill(DataSet), with the same typed-or-merge behaviour.
   ''' </summary>
   Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer Implements IProductionReportDataAdapter.FillPage
      ProductionReportSet = TryCast(dataSet, ProductionReportDataSet)
      If ProductionReportSet IsNot Nothing Then
         Return FillPage(ProductionReportSet, startRow, maxRows)
      Else
         ProductionReportSet = New ProductionReportDataSet
         FillPage(ProductionReportSet, startRow, maxRows)
         dataSet.Merge(ProductionReportSet)
         Return 0
      End If
   End Function

   'Fills the dataset using the values of the fill parameters.
   Public Overridable Function Fill(ByVal dataSet As ProductionReportDataSet) As Integer Implements IProductionReportDataAdapter.Fill
      ' Throws ArgumentException when GetFillParameters has never been called. Each Value is
      ' turned into text and parsed back with Date.Parse, so a Value left as Nothing fails on
      ' ToString, and text that does not parse as a date throws FormatException.
      If fillDataParameters IsNot Nothing Then
         Fill(dataSet, _
         Date.Parse(fillDataParameters(0).Value.ToString()), _
         Date.Parse(fillDataParameters(1).Value.ToString()))
      Else
         Throw New ArgumentException()
      End If
      Return 0
   End Function

   ''' <summary>
   ''' Applies the same parameter rules as Fill(ProductionReportDataSet), then loads one page.
   ''' </summary>
   Public Overridable Function FillPage(ByVal dataSet As ProductionReportDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer Implements IProductionReportDataAdapter.FillPage
      If fillDataParameters IsNot Nothing Then
         FillPage(dataSet, _
         Date.Parse(fillDataParameters(0).Value.ToString()), _
         Date.Parse(fillDataParameters(1).Value.ToString()), _
         startRow, maxRows)
      Else
         Throw New ArgumentException()
      End If
      Return 0
   End Function

   ''' <summary>
   ''' Connection, command and reader used only by executePrivate.
   ''' </summary>
   Private connOrdersDetailsSelect2 As ReadOnlyConnection
   Private cmOrdersDetailsSelect2 As ReadOnlyCommand
   Private OrdersDetailsSelect2 As IDataReader

   ''' <summary>
   ''' Builds the select, binds the bounds from the fields, skips startRow rows, copies up to
   ''' maxRows rows into OrdersDetails, and finally releases the reader, connection and DataStore.
   ''' The caller must first run Initialize and set the date fields and ProductionReportSet, as Fill
   ''' and FillPage do.
   ''' </summary>
   Public Sub executePrivate(ByVal startRow As Int32, ByVal maxRows As Int32)
      Dim sT2CCOCI As String
      ' Unlike the count query, this checks only the transaction itself and passes its Connection
      ' on as is.
      If (daCurrentTransaction IsNot Nothing) Then
         connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
      Else
         connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
      End If

      sT2CCOCI = "(((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]"

      ' A maxRows of 0 or more limits the rows the server returns with TOP; a negative maxRows
      ' returns everything. Skipped rows are still fetched, so a later page asks for startRow +
      ' maxRows: startRow 20 and maxRows 10 send TOP 30, the skip loop discards 20 and the read
      ' loop keeps 10. A maxRows of 0 sends TOP 0 and loads nothing.
      If maxRows >= 0 Then
         If startRow = 0 Then
            scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T2.[ProductPLUCode], T2.[ProductAccountingCode], T2.[ProductDescription], T2.[ProductTypeID], " & "T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemQuantity], T1.[OrderItemWeight], T2.[ProductCurrentQTY], T2.[ProductCurrentWeight], " & "T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T4.[ProductAreaSortOrder], T7.[CompanyTypeID], T8.[CompanyTypeDesc], " & "T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], T6.[OrderInstructions], " & "T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] " & "FROM (" & sT2CCOCI & ") " & "WHERE " & filterString & " " & "(T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) " & "AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] <> 'RETAIL CHRISTMAS ORDERS')" & (orderString & "")
         Else
            ' Without sort keys in Order no ORDER BY is added, so which rows fall into a given
            ' page is up to the server; set Order for stable paging.
            scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & "  T2.[ProductPLUCode], T2.[ProductAccountingCode], T2.[ProductDescription], T2.[ProductTypeID], " & "T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemQuantity], T1.[OrderItemWeight], T2.[ProductCurrentQTY], T2.[ProductCurrentWeight], " & "T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T4.[ProductAreaSortOrder], T7.[CompanyTypeID], T8.[CompanyTypeDesc], " & "T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], T6.[OrderInstructions], " & "T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] " & "FROM (" & sT2CCOCI & ") " & "WHERE " & filterString & " " & "(T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) " & "AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] <> 'RETAIL CHRISTMAS ORDERS')" & (orderString & "")
         End If
      Else
         scmdbuf = "SELECT T2.[ProductPLUCode], T2.[ProductAccountingCode], T2.[ProductDescription], T2.[ProductTypeID], " & "T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemQuantity], T1.[OrderItemWeight], T2.[ProductCurrentQTY], T2.[ProductCurrentWeight], " & "T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T4.[ProductAreaSortOrder], T7.[CompanyTypeID], T8.[CompanyTypeDesc], " & "T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], T6.[OrderInstructions], " & "T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] " & "FROM (" & sT2CCOCI & ") " & "WHERE " & filterString & " " & "(T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) " & "AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] <> 'RETAIL CHRISTMAS ORDERS')" & (orderString & " ")
      End If
      ' The column list order defines the reader indexes 0 to 28 used in the loop below, and
      ' indexes 0 to 23 follow the Attribute order.
      cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)

      If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
         cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteStartCheckoutDate", SqlDbType.DateTime))
         cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@dteEndCheckoutDate", SqlDbType.DateTime))
      End If

      ' These fields were set by Fill or FillPage and already had the millisecond reset applied
      ' there.
      cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
      cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)

      cmOrdersDetailsSelect2.ErrorMask = CType(ErrorMask.SQLException, ErrorMask)

      ' The loops below read the current row before calling Read, so they rely on FetchData
      ' positioning the reader on the first row and setting HasMoreRows.
      OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()

      ' Client-side skip: each pass advances one row. If the result runs out during the skip, the
      ' loop stops early and nothing is added.
      While (cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0)
         cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
         startRow -= 1
      End While

      Dim count As Integer = 0

      ' Testing count <> maxRows rather than count < maxRows lets maxRows -1 mean no limit, since
      ' count starts at 0 and only rises.
      While (cmOrdersDetailsSelect2.HasMoreRows AndAlso (count <> maxRows))
         ' Values and null flags come from fixed column positions, so changing the SELECT list
         ' requires renumbering these calls.
         m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 0, m__ProductPLUCodeIsNull)
         m_ProductAccountingCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__ProductAccountingCodeIsNull)
         m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__ProductDescriptionIsNull)
         m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3, m__ProductTypeIDIsNull)
         m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__ProductTypeIsNull)
         m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 5, m__OrderItemTypeIsNull)
         m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 6, m__ItemQuantityIsNull)
         m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 7, m__OrderItemQuantityIsNull)
         m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 8, m__OrderItemWeightIsNull)
         m_ProductCurrentQTY = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 9, m__ProductCurrentQTYIsNull)
         m_ProductCurrentWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 10, m__ProductCurrentWeightIsNull)
         m_OrderItemNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 11, m__OrderItemNoteIsNull)
         m_ProductLocationDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__ProductLocationDescriptionIsNull)
         m_ProductAreaDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 13, m__ProductAreaDescriptionIsNull)
         m_ProductAreaSortOrder = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 14, m__ProductAreaSortOrderIsNull)
         m_CompanyTypeID = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 15, m__CompanyTypeIDIsNull)
         m_CompanyTypeDesc = dsDefault.Db.GetString(OrdersDetailsSelect2, 16, m__CompanyTypeDescIsNull)
         m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 17, m__CompanyTruckRunNoIsNull)
         m_CompanyDeliveryPriority = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 18, m__CompanyDeliveryPriorityIsNull)
         m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 19, m__CompanyIDIsNull)
         m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 20, m__CompanyNameIsNull)
         m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 21, m__OrderIDIsNull)
         m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 22, m__OrderNoIsNull)
         m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 23, m__OrderInstructionsIsNull)
         m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 24, m__ProductIDIsNull)
         m_ProductLocationID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 25, m__ProductLocationIDIsNull)
         m_ProductAreaID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 26, m__ProductAreaIDIsNull)
         m_ProductPick = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 27, m__ProductPickIsNull)
         m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 28, m__OrderCheckoutDateIsNull)
         m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 0, m__ProductPLUCodeIsNull)
         m_ProductAccountingCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__ProductAccountingCodeIsNull)
         m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 2, m__ProductDescriptionIsNull)
         m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3, m__ProductTypeIDIsNull)
         m_ProductCurrentQTY = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 9, m__ProductCurrentQTYIsNull)
         m_ProductCurrentWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 10, m__ProductCurrentWeightIsNull)
         m_ProductLocationID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 25, m__ProductLocationIDIsNull)
         m_ProductAreaID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 26, m__ProductAreaIDIsNull)
         m_ProductLocationDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 12, m__ProductLocationDescriptionIsNull)
         m_ProductAreaDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 13, m__ProductAreaDescriptionIsNull)
         m_ProductAreaSortOrder = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 14, m__ProductAreaSortOrderIsNull)
         m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__ProductTypeIsNull)
         m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 19, m__CompanyIDIsNull)
         m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 22, m__OrderNoIsNull)
         m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 23, m__OrderInstructionsIsNull)
         m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 28, m__OrderCheckoutDateIsNull)
         m_CompanyTypeID = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 15, m__CompanyTypeIDIsNull)
         m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 17, m__CompanyTruckRunNoIsNull)
         m_CompanyDeliveryPriority = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 18, m__CompanyDeliveryPriorityIsNull)
         m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 20, m__CompanyNameIsNull)
         m_CompanyTypeDesc = dsDefault.Db.GetString(OrdersDetailsSelect2, 16, m__CompanyTypeDescIsNull)
         'Create a new datarow and start filling it with values

         rowOrdersDetails = ProductionReportSet.OrdersDetails.NewOrdersDetailsRow

         'Fill row with values
         rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
         ' IIf evaluates both branches, which is harmless here because both are plain fields. A
         ' set null flag stores DBNull instead of the reset default. Only reader positions 0 to 23
         ' are written to the row; the ID, pick flag and checkout date values stay in fields.
         rowOrdersDetails("ProductAccountingCode") = IIf(m__ProductAccountingCodeIsNull, Convert.DBNull, m_ProductAccountingCode)
         rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
         rowOrdersDetails("ProductTypeID") = IIf(m__ProductTypeIDIsNull, Convert.DBNull, m_ProductTypeID)
         rowOrdersDetails("ProductType") = IIf(m__ProductTypeIsNull, Convert.DBNull, m_ProductType)
         rowOrdersDetails("OrderItemType") = IIf(m__OrderItemTypeIsNull, Convert.DBNull, m_OrderItemType)
         rowOrdersDetails("ItemQuantity") = IIf(m__ItemQuantityIsNull, Convert.DBNull, m_ItemQuantity)
         rowOrdersDetails("OrderItemQuantity") = IIf(m__OrderItemQuantityIsNull, Convert.DBNull, m_OrderItemQuantity)
         rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
         rowOrdersDetails("ProductCurrentQTY") = IIf(m__ProductCurrentQTYIsNull, Convert.DBNull, m_ProductCurrentQTY)
         rowOrdersDetails("ProductCurrentWeight") = IIf(m__ProductCurrentWeightIsNull, Convert.DBNull, m_ProductCurrentWeight)
         rowOrdersDetails("OrderItemNote") = IIf(m__OrderItemNoteIsNull, Convert.DBNull, m_OrderItemNote)
         rowOrdersDetails("ProductLocationDescription") = IIf(m__ProductLocationDescriptionIsNull, Convert.DBNull, m_ProductLocationDescription)
         rowOrdersDetails("ProductAreaDescription") = IIf(m__ProductAreaDescriptionIsNull, Convert.DBNull, m_ProductAreaDescription)
         rowOrdersDetails("ProductAreaSortOrder") = IIf(m__ProductAreaSortOrderIsNull, Convert.DBNull, m_ProductAreaSortOrder)
         rowOrdersDetails("CompanyTypeID") = IIf(m__CompanyTypeIDIsNull, Convert.DBNull, m_CompanyTypeID)
         rowOrdersDetails("CompanyTypeDesc") = IIf(m__CompanyTypeDescIsNull, Convert.DBNull, m_CompanyTypeDesc)
         rowOrdersDetails("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, Convert.DBNull, m_CompanyTruckRunNo)
         rowOrdersDetails("CompanyDeliveryPriority") = IIf(m__CompanyDeliveryPriorityIsNull, Convert.DBNull, m_CompanyDeliveryPriority)
         rowOrdersDetails("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)
         rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
         rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
         rowOrdersDetails("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
         rowOrdersDetails("OrderInstructions") = IIf(m__OrderInstructionsIsNull, Convert.DBNull, m_OrderInstructions)
         'Add the row to the data table

         AddRowOrdersdetails()

         ' Counts only rows added, not rows skipped.
         count += 1

         ' Advances to the next row; a False result ends the loop.
         cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read
      End While

      ' Normal-path release. When the query throws, these lines are skipped and the caller's
      ' Finally Cleanup disposes the DataStore instead.
      OrdersDetailsSelect2.Close()
      dsDefault.CloseConnection(connOrdersDetailsSelect2)
      ' Because executePrivate is public, it replaces the DataStore itself; Fill and FillPage also
      ' do so in their Finally blocks.
      Cleanup()
   End Sub


   'Releases the DataStore and its open database connections, and creates a new one for the
   'next call.
   '
   Protected Sub Cleanup()
      ' Disposes the current DataStore and builds a new one from Configuration.ConnectionString,
      ' so the adapter can be filled again after each call.
      dsDefault.Dispose()
      dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
   End Sub

   ''' <summary>
   ''' Row being built by executePrivate. It must be created and filled before AddRowOrdersdetails
   ''' adds it.
   ''' </summary>
   Private rowOrdersDetails As ProductionReportDataSet.OrdersDetailsRow
   Private Sub AddRowOrdersdetails()
      ProductionReportSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
      ' AcceptChanges marks the new row as Unchanged, so the loaded data carries no pending
      ' inserts. Nothing clears the table before filling, so repeated fills into the same dataset
      ' append rows.
      rowOrdersDetails.AcceptChanges()
   End Sub

   ''' <summary>
   ''' Setting the filter also stores the converted text used in SQL; the getter returns the raw
   ''' value.
   ''' </summary>
   Public Property Filter() As String Implements IProductionReportDataAdapter.Filter
      Get
         Return filterCondition
      End Get

      Set(ByVal Value As String)
         filterCondition = Value
         ' The helper result is concatenated directly before the date clause in WHERE. It must
         ' therefore read as valid SQL in that position, including whatever connects it to the
         ' date condition.
         filterString = QueryHelper.AddFilterString(filterCondition)
      End Set
   End Property

#Region "Init Clause"

   Private Sub Init_order_Ordersdetails()
      ' Fresh empty list; the constructor computes orderString from it right after.
      Me.Order = New ArrayList
   End Sub

   ''' <summary>
   ''' Returns the SQL column expression for an Attribute. Values outside the enum range raise
   ''' IndexOutOfRangeException.
   ''' </summary>
   Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
      Return attributeNames(attribute)
   End Function

#End Region

   Private resourceManager As System.Resources.ResourceManager

#Region "Initialize Procedure"
   ''' <summary>
   ''' Resets all per-row values, null flags, the date bounds, the record count and the command text
   ''' before a fill, so nothing carries over from a previous call on the same instance.
   ''' </summary>
   Private Sub Initialize()
      resourceManager = Deklarit.Utils.ResourceManager.Instance
      ' The fill methods overwrite these right after this call.
      AV8dteStar = Date.MinValue
      AV9dteEndC = Date.MinValue
      m_RecordCount = Nothing
      scmdbuf = ""
      m__ProductPLUCodeIsNull = False
      m_ProductPLUCode = ""
      m__ProductAccountingCodeIsNull = False
      m_ProductAccountingCode = ""
      m__ProductDescriptionIsNull = False
      m_ProductDescription = ""
      m__ProductTypeIDIsNull = False
      m_ProductTypeID = Nothing
      m__ProductTypeIsNull = False
      m_ProductType = ""
      m__OrderItemTypeIsNull = False
      m_OrderItemType = ""
      m__ItemQuantityIsNull = False
      m_ItemQuantity = Nothing
      m__OrderItemQuantityIsNull = False
      m_OrderItemQuantity = Nothing
      m__OrderItemWeightIsNull = False
      m_OrderItemWeight = Nothing
      m__ProductCurrentQTYIsNull = False
      m_ProductCurrentQTY = Nothing
      m__ProductCurrentWeightIsNull = False
      m_ProductCurrentWeight = Nothing
      m__OrderItemNoteIsNull = False
      m_OrderItemNote = ""
      m__ProductLocationDescriptionIsNull = False
      m_ProductLocationDescription = ""
      m__ProductAreaDescriptionIsNull = False
      m_ProductAreaDescription = ""
      m__ProductAreaSortOrderIsNull = False
      m_ProductAreaSortOrder = Nothing
      m__CompanyTypeIDIsNull = False
      m_CompanyTypeID = Nothing
      m__CompanyTypeDescIsNull = False
      m_CompanyTypeDesc = ""
      m__CompanyTruckRunNoIsNull = False
      m_CompanyTruckRunNo = Nothing
      m__CompanyDeliveryPriorityIsNull = False
      m_CompanyDeliveryPriority = Nothing
      m__CompanyIDIsNull = False
      m_CompanyID = Nothing
      m__CompanyNameIsNull = False
      m_CompanyName = ""
      m__OrderIDIsNull = False
      m_OrderID = Nothing
      m__OrderNoIsNull = False
      m_OrderNo = ""
      m__OrderInstructionsIsNull = False
      m_OrderInstructions = ""
      m__ProductIDIsNull = False
      m_ProductID = Nothing
      m__ProductLocationIDIsNull = False
      m_ProductLocationID = Nothing
      m__ProductAreaIDIsNull = False
      m_ProductAreaID = Nothing
      m__ProductPickIsNull = False
      m_ProductPick = Nothing
      m__OrderCheckoutDateIsNull = False
      m_OrderCheckoutDate = Date.MinValue
      ' When no usable transaction was set, this picks up one stored in the current thread's named
      ' data slot. Thread.GetData is per thread, so only a transaction stored on this thread is
      ' found, and Nothing there leaves the adapter outside a transaction.
      If (Transaction Is Nothing) OrElse (Transaction.Connection Is Nothing) Then
         Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
      End If
   End Sub

#End Region

End Class
