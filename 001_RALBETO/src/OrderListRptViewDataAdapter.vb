Option Explicit On

Imports System
Imports System.Collections
Imports System.Data
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils

Public Class OrderListRptViewDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter
    Implements IOrderListRptViewDataAdapter

#Region " Declarations "
    Private OrderListRptViewSet As OrderListRptViewDataSet
    Private daCurrentTransaction As IDbTransaction
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String
    Private orderString As String
    Private orderArray As ArrayList
    Private fillDataParameters As SqlParameter()
    Private rowOrdersDetails As OrderListRptViewDataSet.OrdersDetailsRow
    Private m_RecordCount As Integer
    Private m_OrderID As Integer
    Private m_EmployeeID As Integer
    Private m_CompanyID As Integer
    Private m_ProductID As Integer
    Private m_OrderDetailsID As Integer
    Private m_ProductTypeID As Integer
    Private m_ProductPackagingID As Integer
    Private m_ItemUnitPrice As Decimal
    Private m_ItemQuantity As Decimal
    Private m_OrderItemWeight As Decimal
    Private m_OrderItemQuantity As Decimal
    Private m_ItemTotalPrice As Decimal
    Private scmdbuf As String
    Private AV8dtStart As DateTime
    Private AV9dtEndOr As DateTime
    Private m_OrderedDate As DateTime
    Private m_OrderCheckoutDate As DateTime
    Private m__OrderIDIsNull As Boolean
    Private m__EmployeeIDIsNull As Boolean
    Private m__CompanyIDIsNull As Boolean
    Private m__CompanyNameIsNull As Boolean
    Private m__OrderNoIsNull As Boolean
    Private m__OrderedDateIsNull As Boolean
    Private m__OrderInstructionsIsNull As Boolean
    Private m__OrderNoteIsNull As Boolean
    Private m__OrderHalfPackagedIsNull As Boolean
    Private m_OrderHalfPackaged As Boolean
    Private m__OrderPackagedIsNull As Boolean
    Private m_OrderPackaged As Boolean
    Private m__OrderPickupIsNull As Boolean
    Private m_OrderPickup As Boolean
    Private m__OrderCheckoutDateIsNull As Boolean
    Private m__OrderInactiveIsNull As Boolean
    Private m_OrderInactive As Boolean
    Private m__ProductIDIsNull As Boolean
    Private m__ProductPLUCodeIsNull As Boolean
    Private m__ProductDescriptionIsNull As Boolean
    Private m__ProductTypeIsNull As Boolean
    Private m__ProductPackagingIsNull As Boolean
    Private m__OrderItemTypeIsNull As Boolean
    Private m__ItemUnitPriceIsNull As Boolean
    Private m__ItemQuantityIsNull As Boolean
    Private m__OrderItemWeightIsNull As Boolean
    Private m__OrderDetailsIDIsNull As Boolean
    Private m__ProductTypeIDIsNull As Boolean
    Private m__ProductPackagingIDIsNull As Boolean
    Private m__OrderItemWeightBasedIsNull As Boolean
    Private m_OrderItemWeightBased As Boolean
    Private m__OrderItemQuantityIsNull As Boolean
    Private m_CompanyName As String
    Private m_OrderNo As String
    Private m_OrderInstructions As String
    Private m_OrderNote As String
    Private m_ProductPLUCode As String
    Private m_ProductDescription As String
    Private m_ProductType As String
    Private m_ProductPackaging As String
    Private m_OrderItemType As String
    Private dsDefault As DataStore
    Private resourceMgr As System.Resources.ResourceManager
    Private connOrdersDetailsSelect1 As ReadOnlyConnection
    Private cmOrdersDetailsSelect1 As ReadOnlyCommand
    Private OrdersDetailsSelect1 As IDataReader
    Private connOrdersDetailsSelect2 As ReadOnlyConnection
    Private cmOrdersDetailsSelect2 As ReadOnlyCommand
    Private OrdersDetailsSelect2 As IDataReader
#End Region

    ' store the attributeNames of all the attributes.
    Private Shared attributeNames As String() = New String() {"T1.[OrderID]", "T5.[EmployeeID]", "T5.[CompanyID]", "T6.[CompanyName]", "T5.[OrderNo]", "T5.[OrderedDate]", "T5.[OrderInstructions]", "T5.[OrderNote]", "T5.[OrderHalfPackaged]", "T5.[OrderPackaged]", "T5.[OrderPickup]", "T5.[OrderCheckoutDate]", "T5.[OrderInactive]", "T1.[ProductID]", "T2.[ProductPLUCode]", "T2.[ProductDescription]", "T3.[ProductType]", "T4.[ProductPackaging]", "T1.[OrderItemType]", "T1.[ItemUnitPrice]", "T1.[ItemQuantity]", "T1.[OrderItemWeight]", "T1.[OrderDetailsID]"}

    Public Sub New()
        ' allow access to the default datastore
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)

        ' initialize ordering
        Init_order_Ordersdetails()

        ' initialize order clause
        orderString = Me.GetOrderString(Me.Order)
    End Sub

    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' A list of OrderItem objects which represent how orders should be ordered.
    ''' </summary>
    ''' <param name="ListOrder">an ArrayList composed only of OrderItem objects.</param>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim orderString As String = ""
        Dim separator As String = ""
        If (ListOrder.Count > 0) Then
            separator = " ORDER BY "
        End If
        Dim oa As OrderAttribute
        For Each oa In ListOrder
            If (oa.OrderAttributeAscending) Then
                orderString = orderString + separator + " " + oa.OrderAttributeString
            Else
                orderString = orderString + separator + " " + oa.OrderAttributeString + " DESC"
            End If
            separator = ", "
        Next
        Return orderString
    End Function

#Region " OrderListRptViewSchema "

    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
            ' ignore
        End Set
    End Property

    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
            ' ignore
        End Set
    End Property

    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            ' this DA has only one table, so TableMappings are not used
            Dim tmpTableMappings As ITableMappingCollection
            tmpTableMappings = New System.Data.Common.DataTableMappingCollection
            Return tmpTableMappings
        End Get
    End Property

    ''' <summary>
    ''' Exceptions None.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, _
                                           ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim fillTables As DataTable()
        fillTables = New DataTable(dataSet.Tables.Count - 1) {}
        dataSet.Tables.CopyTo(fillTables, 0)
        Return fillTables
    End Function

    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
        Throw New InvalidOperationException()
    End Function

    ''' <summary>
    ''' Gets a list of Parameters used to restrict the Fill function.
    ''' </summary>
    ''' <returns>An array of SqlParameter objects.</returns>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If Me.fillDataParameters Is Nothing Then
            Dim dtStartOrderDateParam As SqlParameter
            dtStartOrderDateParam = New SqlParameter("dtStartOrderDate", SqlDbType.DateTime)
            Dim dtEndOrderDateParam As SqlParameter
            dtEndOrderDateParam = New SqlParameter("dtEndOrderDate", SqlDbType.DateTime)
            Me.fillDataParameters = New SqlParameter() {dtStartOrderDateParam, dtEndOrderDateParam}
        End If
        Return Me.fillDataParameters
    End Function

    ''' <param name="dtStartOrderDate"></param>
    ''' <param name="dtEndOrderDate"></param>
    ''' <exception Type="System.ApplicationException">dtStartOrderDate is Null</exception>
    ''' <exception Type="System.ApplicationException">dtEndOrderDate is Null</exception>
    Public Overridable Function Fill(ByVal dataSet As OrderListRptViewDataSet, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As Integer Implements IOrderListRptViewDataAdapter.Fill
        ' initialize the generated part
        Me.OrderListRptViewSet = dataSet
        Initialize()
        ' reset milliseconds to zero to avoid milliseconds test in filters
        ' as there were problems with milliseconds being retrieved from
        ' the database
        AV8dtStart = DateTimeUtil.ResetMilliseconds(dtStartOrderDate)
        AV9dtEndOr = DateTimeUtil.ResetMilliseconds(dtEndOrderDate)
        ' initialize order clause
        Me.orderString = Me.GetOrderString(Me.Order)

        Try
            ' run the generated code, filling in the DataSet
            executePrivate(0, -1) ' not paging, set maxRecords to Nothing in the Execute stmt
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <param name="dtStartOrderDate"></param>
    ''' <param name="startRow">start long 0 based.</param>
    ''' <param name="maxRows">max long.</param>
    ''' <param name="dtEndOrderDate"></param>
    ''' <exception Type="System.ApplicationException">dtStartOrderDate is Null</exception>
    ''' <exception Type="System.ApplicationException">dtEndOrderDate is Null</exception>
    Public Overridable Function FillPage(ByVal dataSet As OrderListRptViewDataSet, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderListRptViewDataAdapter.FillPage
        ' initialize the generated part
        Me.OrderListRptViewSet = dataSet
        Initialize()
        ' reset milliseconds to zero to avoid milliseconds test in filters
        ' as there were problems with milliseconds being retrieved from
        ' the database
        AV8dtStart = DateTimeUtil.ResetMilliseconds(dtStartOrderDate)
        AV9dtEndOr = DateTimeUtil.ResetMilliseconds(dtEndOrderDate)
        ' initialize order clause
        Me.orderString = Me.GetOrderString(Me.Order)

        Try
            ' Run the generated code, filling in the DataSet
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <param name="dtStartOrderDate"></param>
    ''' <param name="dtEndOrderDate"></param>
    ''' <exception Type="System.ApplicationException">dtStartOrderDate is Null</exception>
    ''' <exception Type="System.ApplicationException">dtEndOrderDate is Null</exception>
    Public Overridable Function GetRecordCount(ByVal dtStartOrderDate As DateTime, _
                                               ByVal dtEndOrderDate As DateTime) As Integer _
                                               Implements IOrderListRptViewDataAdapter.GetRecordCount
        Return GetInternalRecordCount(dtStartOrderDate, dtEndOrderDate)
    End Function

    ''' <param name="dtStartOrderDate"></param>
    ''' <param name="dtEndOrderDate"></param>
    ''' <exception Type="System.ApplicationException">dtStartOrderDate is Null</exception>
    ''' <exception Type="System.ApplicationException">dtEndOrderDate is Null</exception>
    Private Function GetInternalRecordCount(ByVal dtStartOrderDate As DateTime, _
                                            ByVal dtEndOrderDate As DateTime) As Integer

        connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        OrdersDetailsSelect1 = Nothing
        Try
            cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " + filterString + " (T5.[OrderedDate] >= @dtStartOrderDate and T5.[OrderedDate] <= @dtEndOrderDate) AND (T5.[OrderInactive] = 0) ", False)

            If (cmOrdersDetailsSelect1.IDbCommand.Parameters.Count() = 0) Then
                cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dtStartOrderDate", SqlDbType.DateTime))
                cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dtEndOrderDate", SqlDbType.DateTime))
            End If
            cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, DateTimeUtil.ResetMilliseconds(dtStartOrderDate))
            cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dtEndOrderDate))
            cmOrdersDetailsSelect1.ErrorMask = CType(1, ErrorMask)
            OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData
            If OrdersDetailsSelect1.IsDBNull(0) Then
                m_RecordCount = 0
            Else
                m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
            End If
        Finally
            If Not OrdersDetailsSelect1 Is Nothing Then
                OrdersDetailsSelect1.Close()
            End If
            dsDefault.CloseConnection(connOrdersDetailsSelect1)
        End Try
        Return m_RecordCount
    End Function

    ''' <summary>
    ''' Fills DataSet with the records of T1 that satisfy the conditions of the DataAdapter.
    ''' </summary>
    ''' <param name="dataSet">The DataSet to be filled.</param>
    ''' <returns>Returns the number of rows that were filled into the DataSet.</returns>
    ''' <remarks>Apparently, the function actually returns 0 in all cases.</remarks>
    ''' <exception cref="System.ArgumentException">The parameter is not a valid parameter for this method.</exception>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IOrderListRptViewDataAdapter.Fill
        Me.OrderListRptViewSet = TryCast(dataSet, OrderListRptViewDataSet)
        If (Not Me.OrderListRptViewSet Is Nothing) Then
            Return Fill(Me.OrderListRptViewSet)
        End If
        Me.OrderListRptViewSet = New OrderListRptViewDataSet
        Fill(Me.OrderListRptViewSet)
        dataSet.Merge(Me.OrderListRptViewSet)
        Return 0
    End Function

    ''' <summary>
    ''' Fills DataSet with the records of T1 that satisfy the conditions of the DataAdapater in the range specified.
    ''' </summary>
    ''' <param name="dataSet">The DataSet to be filled.</param>
    ''' <param name="startRow">The row to start returning records from.</param>
    ''' <param name="maxRows">The maximum number of records to return.</param>
    ''' <returns>Returns the number of Rows that were filled into the DataSet.</returns>
    ''' <exception cref="System.ArgumentException">The parameter is not a valid parameter for this method.</exception>
    Public Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderListRptViewDataAdapter.FillPage
        Me.OrderListRptViewSet = TryCast(dataSet, OrderListRptViewDataSet)
        If (Not Me.OrderListRptViewSet Is Nothing) Then
            Return FillPage(Me.OrderListRptViewSet, startRow, maxRows)
        End If
        Me.OrderListRptViewSet = New OrderListRptViewDataSet
        FillPage(Me.OrderListRptViewSet, startRow, maxRows)
        dataSet.Merge(Me.OrderListRptViewSet)
        Return 0
    End Function

    ''' <param name="dataSet">the DataSet to be filled.</param>
    ''' <returns>Returns the total number of records that was filled in the DataSet.</returns>
    Public Overridable Function Fill(ByVal dataSet As OrderListRptViewDataSet) As Integer Implements IOrderListRptViewDataAdapter.Fill
        If Not Me.fillDataParameters Is Nothing Then
            Fill(dataSet, _
                DateTime.Parse(Me.fillDataParameters.GetValue(0).Value.ToString), _
                DateTime.Parse(Me.fillDataParameters.GetValue(1).Value.ToString))
        Else
            Throw New System.ArgumentException()
        End If
        Return 0
    End Function

    ''' <param name="dataSet">the DataSet to be filled.</param>
    ''' <param name="startRow">row to start returning. 0 index based.</param>
    ''' <param name="maxRows">max records to return.</param>
    ''' <returns>Returns the total number of records that was filled in the DataSet.</returns>
    Public Overridable Function FillPage(ByVal dataSet As OrderListRptViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderListRptViewDataAdapter.FillPage
        If Not Me.fillDataParameters Is Nothing Then
            FillPage(dataSet, _
                DateTime.Parse(Me.fillDataParameters.GetValue(0).Value.ToString), _
                DateTime.Parse(Me.fillDataParameters.GetValue(1).Value.ToString), _
                startRow, maxRows)
        Else
            Throw New System.ArgumentException()
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Get DB records from DB.  Calls DataReader.Read and ReadOnlyCommand.NextResult,
    ''' which could generate SqlException.  For more details, see 
    ''' mscorlib\system\data\sqlclient
    ''' IDataReader.read and
    ''' IDbCommand.SqlExecuteNonQuery
    ''' </summary>
    ''' <param name="startRow"></param>
    ''' <param name="maxRows"></param>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        If Not daCurrentTransaction Is Nothing Then
            connOrdersDetailsSelect2 = Me.dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect2 = Me.dsDefault.GetReadOnlyConnection()
        End If
        If (maxRows >= 0) Then
            If (startRow = 0) Then
                scmdbuf = ("SELECT TOP " + maxRows.ToString + "  " + "T1.[OrderID], T5.[EmployeeID], T5.[CompanyID], T6.[CompanyName], T5.[OrderNo], T5.[OrderedDate], T5.[OrderInstructions], T5.[OrderNote], T5.[OrderHalfPackaged], T5.[OrderPackaged], T5.[OrderPickup], T5.[OrderCheckoutDate], T5.[OrderInactive], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderDetailsID], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemWeightBased], T1.[OrderItemQuantity] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " _
                    + filterString _
                    + " (T5.[OrderedDate] >= @dtStartOrderDate and T5.[OrderedDate] <= @dtEndOrderDate) AND (T5.[OrderInactive] = 0)" + orderString & "")
            Else
                scmdbuf = ("SELECT TOP " + (startRow + maxRows).ToString + "  " + "T1.[OrderID], T5.[EmployeeID], T5.[CompanyID], T6.[CompanyName], T5.[OrderNo], T5.[OrderedDate], T5.[OrderInstructions], T5.[OrderNote], T5.[OrderHalfPackaged], T5.[OrderPackaged], T5.[OrderPickup], T5.[OrderCheckoutDate], T5.[OrderInactive], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderDetailsID], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemWeightBased], T1.[OrderItemQuantity] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " _
                    + filterString _
                    + " (T5.[OrderedDate] >= @dtStartOrderDate and T5.[OrderedDate] <= @dtEndOrderDate) AND (T5.[OrderInactive] = 0)" + orderString & "")
            End If
        Else
            scmdbuf = "SELECT T1.[OrderID], T5.[EmployeeID], T5.[CompanyID], T6.[CompanyName], T5.[OrderNo], T5.[OrderedDate], T5.[OrderInstructions], T5.[OrderNote], T5.[OrderHalfPackaged], T5.[OrderPackaged], T5.[OrderPickup], T5.[OrderCheckoutDate], T5.[OrderInactive], T1.[ProductID], T2.[ProductPLUCode], T2.[ProductDescription], T3.[ProductType], T4.[ProductPackaging], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemWeight], T1.[OrderDetailsID], T2.[ProductTypeID], T2.[ProductPackagingID], T1.[OrderItemWeightBased], T1.[OrderItemQuantity] FROM ((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) INNER JOIN [Orders] T5 ON T5.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T6 ON T6.[CompanyID] = T5.[CompanyID]) WHERE " + filterString + " (T5.[OrderedDate] >= @dtStartOrderDate and T5.[OrderedDate] <= @dtEndOrderDate) AND (T5.[OrderInactive] = 0)" + orderString + " "
        End If
        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)
        If (cmOrdersDetailsSelect2.IDbCommand.Parameters.Count() = 0) Then
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dtStartOrderDate", SqlDbType.DateTime))
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dtEndOrderDate", SqlDbType.DateTime))
        End If
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dtStart)
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dtEndOr)
        cmOrdersDetailsSelect2.ErrorMask = CType(1, ErrorMask)
        OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData

        While (cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0)
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read
            startRow = (startRow - 1)
        End While
        Dim cRows As Integer = 0

        '////////////////////////////////////////////
        While cmOrdersDetailsSelect2.HasMoreRows
            If cRows = maxRows Then Exit While ' Do not read past the maximum allowed number of rows

            m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__OrderIDIsNull)
            m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__EmployeeIDIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 2, m__CompanyIDIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__CompanyNameIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__OrderNoIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 5, m__OrderedDateIsNull)
            m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__OrderInstructionsIsNull)
            m_OrderNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__OrderNoteIsNull)
            m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 8, m__OrderHalfPackagedIsNull)
            m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 9, m__OrderPackagedIsNull)
            m_OrderPickup = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 10, m__OrderPickupIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 11, m__OrderCheckoutDateIsNull)
            m_OrderInactive = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 12, m__OrderInactiveIsNull)
            m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 13, m__ProductIDIsNull)
            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 14, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 15, m__ProductDescriptionIsNull)
            m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 16, m__ProductTypeIsNull)
            m_ProductPackaging = dsDefault.Db.GetString(OrdersDetailsSelect2, 17, m__ProductPackagingIsNull)
            m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 18, m__OrderItemTypeIsNull)
            m_ItemUnitPrice = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 19, m__ItemUnitPriceIsNull)
            m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 20, m__ItemQuantityIsNull)
            m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 21, m__OrderItemWeightIsNull)
            m_OrderDetailsID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 22, m__OrderDetailsIDIsNull)
            m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 23, m__ProductTypeIDIsNull)
            m_ProductPackagingID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 24, m__ProductPackagingIDIsNull)
            m_OrderItemWeightBased = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 25, m__OrderItemWeightBasedIsNull)
            m_OrderItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 26, m__OrderItemQuantityIsNull)

            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 14, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 15, m__ProductDescriptionIsNull)
            m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 23, m__ProductTypeIDIsNull)
            m_ProductPackagingID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 24, m__ProductPackagingIDIsNull)
            m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 16, m__ProductTypeIsNull)
            m_ProductPackaging = dsDefault.Db.GetString(OrdersDetailsSelect2, 17, m__ProductPackagingIsNull)


            m_EmployeeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__EmployeeIDIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 2, m__CompanyIDIsNull)
            m_OrderNo = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__OrderNoIsNull)
            m_OrderedDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 5, m__OrderedDateIsNull)
            m_OrderInstructions = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__OrderInstructionsIsNull)
            m_OrderNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__OrderNoteIsNull)
            m_OrderHalfPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 8, m__OrderHalfPackagedIsNull)
            m_OrderPackaged = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 9, m__OrderPackagedIsNull)
            m_OrderPickup = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 10, m__OrderPickupIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 11, m__OrderCheckoutDateIsNull)
            m_OrderInactive = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 12, m__OrderInactiveIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__CompanyNameIsNull)

            '********************************************************************
            ' The following if block computes the total price of the line,
            ' NOT the quantity of the order detail line for a weight based item.
            ' For weight based items the quantity of the item is not changed;
            ' the total price reflects the actual weight instead.
            If m_OrderItemWeightBased = False Then
                m_ItemTotalPrice = System.Decimal.Multiply(Me.m_OrderItemQuantity, m_ItemUnitPrice)
            Else
                m_ItemTotalPrice = System.Decimal.Multiply(Me.m_OrderItemWeight, m_ItemUnitPrice)
            End If

            '********************************************************************


            rowOrdersDetails = Me.OrderListRptViewSet.OrdersDetails.NewOrdersDetailsRow
            rowOrdersDetails.Item("OrderID") = IIf(m__OrderIDIsNull, Convert.DBNull, m_OrderID)
            rowOrdersDetails.Item("EmployeeID") = IIf(m__EmployeeIDIsNull, Convert.DBNull, m_EmployeeID)
            rowOrdersDetails.Item("CompanyID") = IIf(m__CompanyIDIsNull, Convert.DBNull, m_CompanyID)
            rowOrdersDetails.Item("CompanyName") = IIf(m__CompanyNameIsNull, Convert.DBNull, m_CompanyName)
            rowOrdersDetails.Item("OrderNo") = IIf(m__OrderNoIsNull, Convert.DBNull, m_OrderNo)
            rowOrdersDetails.Item("OrderedDate") = IIf(m__OrderedDateIsNull, Convert.DBNull, m_OrderedDate)
            rowOrdersDetails.Item("OrderInstructions") = IIf(m__OrderInstructionsIsNull, Convert.DBNull, m_OrderInstructions)
            rowOrdersDetails.Item("OrderNote") = IIf(m__OrderNoteIsNull, Convert.DBNull, m_OrderNote)
            rowOrdersDetails.Item("OrderHalfPackaged") = IIf(m__OrderHalfPackagedIsNull, Convert.DBNull, m_OrderHalfPackaged)
            rowOrdersDetails.Item("OrderPackaged") = IIf(m__OrderPackagedIsNull, Convert.DBNull, m_OrderPackaged)
            rowOrdersDetails.Item("OrderPickup") = IIf(m__OrderPickupIsNull, Convert.DBNull, m_OrderPickup)
            rowOrdersDetails.Item("OrderCheckoutDate") = IIf(m__OrderCheckoutDateIsNull, Convert.DBNull, m_OrderCheckoutDate)
            rowOrdersDetails.Item("OrderInactive") = IIf(m__OrderInactiveIsNull, Convert.DBNull, m_OrderInactive)
            rowOrdersDetails.Item("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)
            rowOrdersDetails.Item("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
            rowOrdersDetails.Item("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
            rowOrdersDetails.Item("ProductType") = IIf(m__ProductTypeIsNull, Convert.DBNull, m_ProductType)
            rowOrdersDetails.Item("ProductPackaging") = IIf(m__ProductPackagingIsNull, Convert.DBNull, m_ProductPackaging)
            rowOrdersDetails.Item("OrderItemType") = IIf(m__OrderItemTypeIsNull, Convert.DBNull, m_OrderItemType)
            rowOrdersDetails.Item("ItemUnitPrice") = IIf(m__ItemUnitPriceIsNull, Convert.DBNull, m_ItemUnitPrice)
            rowOrdersDetails.Item("ItemQuantity") = IIf(m__ItemQuantityIsNull, Convert.DBNull, m_ItemQuantity)
            rowOrdersDetails.ItemTotalPrice = m_ItemTotalPrice
            rowOrdersDetails.Item("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, Convert.DBNull, m_OrderItemWeight)
            rowOrdersDetails.Item("OrderDetailsID") = IIf(m__OrderDetailsIDIsNull, Convert.DBNull, m_OrderDetailsID)
            Me.AddRowOrdersdetails()
            cRows = cRows + 1
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read
        End While
        '////////////////////////////////////////////

        OrdersDetailsSelect2.Close()
        dsDefault.CloseConnection(connOrdersDetailsSelect2)

        Cleanup()
    End Sub


    ''' <summary>
    '''     Dispose the DataStore objects and create a new one for the next call
    ''' </summary>
    Protected Sub Cleanup()
        Me.dsDefault.Dispose()
        Me.dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub


    ''' <summary>
    ''' inserts record.
    ''' </summary>
    Private Sub AddRowOrdersdetails()
        Me.OrderListRptViewSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
        rowOrdersDetails.AcceptChanges()
    End Sub


    ''' <summary>
    ''' Sets filter for the data adapter
    ''' </summary>
    ''' <value>A String currently only scalar filtering is supported.</value>
    Public Property Filter() As String Implements IOrderListRptViewDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property


    ''' <summary>
    '''     Instantiate an empty orderArray for this instance.  Do not instantiate
    ''' all order by values by default.
    ''' </summary>
    Private Sub Init_order_Ordersdetails()
        Order = New ArrayList()
    End Sub


    ''' <summary>
    ''' Retrieves an OrdersDetails Attribute name given its value.
    ''' </summary>
    ''' <param name="attribute">OrdersDetails Attribute for which the attributeName is required.</param>
    ''' <returns>String A String that represents the attributeName.</returns>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function

#End Region
#Region " Generated Section "

    ''' <summary>
    '''     initialize vars for new request
    ''' </summary>
    Private Sub Initialize()
        resourceMgr = ResourceManager.Instance
        ' initialize variables
        AV8dtStart = DateTime.MinValue
        AV9dtEndOr = DateTime.MinValue
        m_RecordCount = 0
        scmdbuf = ""
        m__OrderIDIsNull = false
        m_OrderID = 0
        m__EmployeeIDIsNull = false
        m_EmployeeID = 0
        m__CompanyIDIsNull = false
        m_CompanyID = 0
        m__CompanyNameIsNull = false
        m_CompanyName = ""
        m__OrderNoIsNull = false
        m_OrderNo = ""
        m__OrderedDateIsNull = false
        m_OrderedDate = DateTime.MinValue
        m__OrderInstructionsIsNull = false
        m_OrderInstructions = ""
        m__OrderNoteIsNull = false
        m_OrderNote = ""
        m__OrderHalfPackagedIsNull = false
        m_OrderHalfPackaged = False
        m__OrderPackagedIsNull = false
        m_OrderPackaged = False
        m__OrderPickupIsNull = false
        m_OrderPickup = False
        m__OrderCheckoutDateIsNull = false
        m_OrderCheckoutDate = DateTime.MinValue
        m__OrderInactiveIsNull = false
        m_OrderInactive = False
        m__ProductIDIsNull = false
        m_ProductID = 0
        m__ProductPLUCodeIsNull = false
        m_ProductPLUCode = ""
        m__ProductDescriptionIsNull = false
        m_ProductDescription = ""
        m__ProductTypeIsNull = false
        m_ProductType = ""
        m__ProductPackagingIsNull = false
        m_ProductPackaging = ""
        m__OrderItemTypeIsNull = false
        m_OrderItemType = ""
        m__ItemUnitPriceIsNull = false
        m_ItemUnitPrice = 0
        m__ItemQuantityIsNull = false
        m_ItemQuantity = 0
        m__OrderItemWeightIsNull = false
        m_OrderItemWeight = 0
        m__OrderDetailsIDIsNull = false
        m_OrderDetailsID = 0
        m__ProductTypeIDIsNull = False
        m_ProductTypeID = 0
        m__ProductPackagingIDIsNull = False
        m_ProductPackagingID = 0
        m__OrderItemWeightBasedIsNull = False
        m_OrderItemWeightBased = False
        m__OrderItemQuantityIsNull = False
        m_OrderItemQuantity = 0
        m_ItemTotalPrice = 0.0
        ' set the parent transaction if it's not already set or has completed
        If (Me.Transaction Is Nothing) OrElse (Me.Transaction.Connection Is Nothing) Then
            Me.Transaction = System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"))
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Represent an attribute of an Order and its direction (ascending or descending).
    ''' </summary>
    Public Class OrderAttribute
        ''' <summary>
        ''' Attribute whose value we want to modify.
        ''' </summary>
        Public OrderAttributeName As Attribute
        ''' <summary>
        ''' The direction to order by. If true, direction is ascending.  Default is true.
        ''' </summary>
        Public OrderAttributeAscending As Boolean
        ''' <summary>
        ''' A string representation of our Attribute name.
        ''' </summary>
        Public OrderAttributeString As String

        ''' <summary>
        ''' Instaniate a new OrderAttribute with a direction.
        ''' </summary>
        ''' <param name="orderAttributeName">Attribute for which the Attributename is required</param>
        ''' <param name="orderAttributeAscending">Boolean the direction to order by. (ASC or DESC)</param>
        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub

        ''' <summary>
        ''' Instaniate a new OrderAttribute with a direction.
        ''' </summary>
        ''' <param name="orderAttributeName">Attribute for which the Attributename is required</param>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub
    End Class


    ''' <summary>
    ''' Enumerated type that has two purposes:<para></para>
    ''' <para>1. Defines the legal attributes over which a filter can operate.</para>
    ''' <para>2. Defines the legal attributes over which to sort.</para>
    ''' </summary>
    Public Enum Attribute
        OrderID
        EmployeeID
        CompanyID
        CompanyName
        OrderNo
        OrderedDate
        OrderInstructions
        OrderNote
        OrderHalfPackaged
        OrderPackaged
        OrderPickup
        OrderCheckoutDate
        OrderInactive
        ProductID
        ProductPLUCode
        ProductDescription
        ProductType
        ProductPackaging
        OrderItemType
        ItemUnitPrice
        ItemQuantity
        OrderItemWeight
        OrderDetailsID
    End Enum

 End Class
