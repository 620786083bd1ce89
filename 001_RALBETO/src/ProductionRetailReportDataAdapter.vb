Imports Deklarit.Data
Imports System.Resources.ResourceManager

Imports Deklarit.Utils

Imports System.Data.SqlClient
Imports System.Data.SqlTypes


    'DataAdapter ProductionRetailReportDataAdapter
Public Class ProductionRetailReportDataAdapter
    Inherits MarshalByRefObject
    Implements RALBETO.IProductionRetailReportDataAdapter, System.Data.IDataAdapter


    ''' <summary>
    ''' Typed dataset that the current Fill or FillPage call writes rows into; each of those calls
    ''' reassigns it before the query runs, so it always points at the caller's latest target.
    ''' </summary>
    Private ProductionRetailReportSet As ProductionRetailReportDataSet


    ''' <summary>
    ''' Optional caller transaction; when set, both queries run on its connection inside it instead
    ''' of opening their own read-only connection.
    ''' </summary>
    Private daCurrentTransaction As System.Data.IDbTransaction

    ''' <summary>
    ''' Can be assigned by the caller, and Initialize also fills it from the thread's
    ''' "_Deklarit_Transaction" data slot when it is empty or its connection is gone.
    ''' </summary>
    Public Property Transaction() As System.Data.IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As System.Data.IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' filterCondition holds the raw text given to Filter, and filterString holds what
    ''' QueryHelper.AddFilterString made of it; only filterString reaches the SQL.
    ''' </summary>
    Private filterCondition As String
    Private filterString As String
    Private filterStringCond As String

    ''' <summary>
    ''' ORDER BY clause text built by GetOrderString, appended after the WHERE conditions of the
    ''' data query; it is rebuilt from Order on every fill.
    ''' </summary>
    Private orderString As String

    ''' <summary>
    ''' List of OrderAttribute items read by GetOrderString; the constructor starts it empty, so by
    ''' default the data query has no ORDER BY.
    ''' </summary>
    Private orderArray As ArrayList
    Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' Joins the list into one clause: the first item gets " ORDER BY " and each later one ", ",
    ''' each followed by a space and the column text, plus " DESC" when not ascending. For example
    ''' [OrderNo ascending, CompanyName descending] gives " ORDER BY  T6.[OrderNo],
    ''' T7.[CompanyName] DESC".
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim OrderAttrib As New OrderAttribute(0)
        Dim orderstr As String = ""
        Dim separator As String = ""
        ' An empty list leaves the separator empty, and the loop below never runs, so the result
        ' is "" and the query ends at its WHERE conditions.
        If ListOrder.Count > 0 Then
            separator = " ORDER BY "
        End If
        ' Each element is cast to OrderAttribute by For Each, so the list must hold only
        ' OrderAttribute objects.
        For Each OrderAttrib In ListOrder
            If OrderAttrib.OrderAttributeAscending Then
                orderstr = orderstr & separator & " " & OrderAttrib.OrderAttributeString
            Else
                orderstr = orderstr & separator & " " & OrderAttrib.OrderAttributeString & " DESC"
            End If
            ' After the first column every further column is joined with a comma, so " ORDER BY "
            ' appears once at most.
            separator = ", "
        Next
        Return orderstr
    End Function

    ''' <summary>
    ''' Members are used as indexes into attributeNames, so their order must stay in step with that
    ''' array; both hold 18 entries.
    ''' </summary>
    Enum Attribute
        ProductPLUCode
        ProductDescription
        ProductTypeID
        ProductType
        OrderItemType
        ItemQuantity
        OrderItemNote
        ProductLocationDescription
        ProductAreaDescription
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
    ''' Qualified SQL column for each Attribute member, using the table aliases T1 to T8 of the
    ''' queries in executePrivate; an entry here must name a column those joins expose.
    ''' </summary>
    Private Shared attributeNames As String() = New String() {"T2.[ProductPLUCode]", "T2.[ProductDescription]", "T2.[ProductTypeID]", "T5.[ProductType]", "T1.[OrderItemType]", "T1.[ItemQuantity]", "T1.[OrderItemNote]", "T3.[ProductLocationDescription]", "T4.[ProductAreaDescription]", "T7.[CompanyTypeID]", "T8.[CompanyTypeDesc]", "T7.[CompanyTruckRunNo]", "T7.[CompanyDeliveryPriority]", "T6.[CompanyID]", "T7.[CompanyName]", "T1.[OrderID]", "T6.[OrderNo]", "T6.[OrderInstructions]"}

    ''' <summary>
    ''' Created on the first call to GetFillParameters and kept afterwards; the Fill and FillPage
    ''' overloads without date arguments read their two Values as the start and end dates.
    ''' </summary>
    Private fillDataParameters As SqlClient.SqlParameter()

    ''' <summary>
    ''' Row being built by the read loop in executePrivate and handed to AddRowOrdersdetails, which
    ''' adds it to the table.
    ''' </summary>
    Private rowOrdersDetails As ProductionRetailReportDataSet.OrdersDetailsRow

    ''' <summary>
    ''' Per-row buffers: each m_ value pairs with an m__IsNull flag, both set by the dsDefault.Db
    ''' getters in executePrivate and reset by Initialize.
    ''' </summary>
    Private m_CompanyTypeID As Short
    Private m_RecordCount As Integer
    Private m_ProductTypeID As Integer
    Private m_CompanyTruckRunNo As Integer
    Private m_CompanyDeliveryPriority As Integer
    Private m_CompanyID As Integer
    Private m_OrderID As Integer
    Private m_ProductID As Integer
    Private m_ProductLocationID As Integer
    Private m_ProductAreaID As Integer
    Private m_ItemQuantity As Decimal
    Private scmdbuf As String
    Private AV8dteStar As Date
    Private AV9dteEndC As Date
    Private m_OrderCheckoutDate As Date
    ''' <summary>
    ''' When a flag is True the matching row column receives DBNull.Value rather than the buffered
    ''' value.
    ''' </summary>
    Private m__ProductPLUCodeIsNull As Boolean
    Private m__ProductDescriptionIsNull As Boolean
    Private m__ProductTypeIDIsNull As Boolean
    Private m__ProductTypeIsNull As Boolean
    Private m__OrderItemTypeIsNull As Boolean
    Private m__ItemQuantityIsNull As Boolean
    Private m__OrderItemNoteIsNull As Boolean
    Private m__ProductLocationDescriptionIsNull As Boolean
    Private m__ProductAreaDescriptionIsNull As Boolean
    Private m__CompanyTypeIDIsNull As Boolean
    Private m__CompanyTypeDescIsNull As Boolean
    Private m__CompanyTruckRunNoIsNull As Boolean
    Private m__CompanyDeliveryPriorityIsNull As Boolean
    Private m__CompanyIDIsNull As Boolean
    Private m__CompanyNameIsNull As Boolean
    Private m__OrderIDIsNull As Boolean
    Private m__OrderNoIsNull As Boolean
    Private m__OrderInstructionsIsNull As Boolean
    Private m__ProductIDIsNull As Boolean
    Private m__ProductLocationIDIsNull As Boolean
    Private m__ProductAreaIDIsNull As Boolean
    Private m__ProductPickIsNull As Boolean
    Private m_ProductPick As Boolean
    Private m__OrderCheckoutDateIsNull As Boolean
    Private m_ProductPLUCode As String
    Private m_ProductDescription As String
    Private m_ProductType As String
    Private m_OrderItemType As String
    Private m_OrderItemNote As String
    Private m_ProductLocationDescription As String
    Private m_ProductAreaDescription As String
    Private m_CompanyTypeDesc As String
    Private m_CompanyName As String
    Private m_OrderNo As String
    Private m_OrderInstructions As String


    ''' <summary>
    ''' Data store built from Configuration.ConnectionString; Cleanup disposes it and replaces it
    ''' with a fresh one after each fill.
    ''' </summary>
    Private dsDefault As New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
    Private resourceManager As System.Resources.ResourceManager
    ''' <summary>
    ''' Connection, command and reader used only by GetInternalRecordCount for the COUNT(*) query.
    ''' </summary>
    Private connOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyConnection
    Private cmOrdersDetailsSelect1 As Deklarit.Data.ReadOnlyCommand
    Private OrdersDetailsSelect1 As IDataReader

    ''' <summary>
    ''' Connection, command and reader used only by executePrivate for the row query.
    ''' </summary>
    Private connOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyConnection
    Private cmOrdersDetailsSelect2 As Deklarit.Data.ReadOnlyCommand
    Private OrdersDetailsSelect2 As IDataReader

    ''' <summary>
    ''' Starts Order as an empty list and builds orderString from it, so a fill works even if Order
    ''' is never touched.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Init_order_Ordersdetails()

        ' Computed again at the start of each Fill and FillPage, so changes made to Order after
        ' construction still take effect.
        orderString = GetOrderstring(Order)

    End Sub

    ''' <summary>
    ''' The getter is fixed at Passthrough and values assigned are discarded.
    ''' </summary>
    Property MissingMappingAction() As System.Data.MissingMappingAction _
                Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property

    ''' <summary>
    ''' The getter is fixed at Ignore and values assigned are discarded.
    ''' </summary>
    Property MissingSchemaAction() As System.Data.MissingSchemaAction _
                Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property

    ''' <summary>
    ''' A new, empty mapping collection is returned on each read, so mappings added to it are not
    ''' kept.
    ''' </summary>
    ReadOnly Property TableMappings() As System.Data.ITableMappingCollection _
                Implements System.Data.IDataAdapter.TableMappings
        Get
            Return New System.Data.Common.DataTableMappingCollection
        End Get
    End Property

    ''' <summary>
    ''' Builds no schema and ignores schemaType: it copies the tables the dataset already holds into
    ''' an array and returns them.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        Dim dataTable(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(dataTable, 0)
        Return dataTable
    End Function

    ''' <summary>
    ''' Saving changes is not supported; any call throws InvalidOperationException.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        Throw New InvalidOperationException
    End Function

    ''' <summary>
    ''' Both parameters are created once with no Value; a caller must set both Values before calling
    ''' Fill(dataSet) or FillPage(dataSet, startRow, maxRows), which parse them as dates.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim dteStartCheckoutDateParameter As New SqlClient.SqlParameter("dteStartCheckoutDate", SqlDbType.DateTime)
            Dim dteEndCheckoutDateParameter As New SqlClient.SqlParameter("dteEndCheckoutDate", SqlDbType.DateTime)
            fillDataParameters = New SqlClient.SqlParameter() {dteStartCheckoutDateParameter, dteEndCheckoutDateParameter}
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Loads every matching row, because maxRows of -1 removes the TOP clause and the row limit.
    ''' The return value is 0 however many rows were added; GetRecordCount gives the count.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As ProductionRetailReportDataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer Implements IProductionRetailReportDataAdapter.Fill
        ProductionRetailReportSet = dataSet
        Initialize()

        ' Stored in fields because executePrivate binds these fields as the query parameters;
        ' Initialize above clears them, so they must be set after it.
        AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)

        AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)


        ' Rebuilt here so the ORDER BY reflects the Order list as it stands at this call.
        orderString = GetOrderstring(Order)

        Try
            ' Cleanup in Finally replaces the data store even when the query fails; on success
            ' executePrivate has already called Cleanup once, so it runs twice.
            Me.executePrivate(0, -1)
        Finally
            Me.Cleanup()
        End Try
        ' Always 0, regardless of how many rows were loaded.
        Return 0
    End Function

    ''' <summary>
    ''' Same as the full Fill but skips startRow matching rows and loads at most maxRows; a negative
    ''' maxRows loads every row after the skipped ones.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As ProductionRetailReportDataSet, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductionRetailReportDataAdapter.FillPage
        ProductionRetailReportSet = dataSet
        Initialize()

        AV8dteStar = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)

        AV9dteEndC = Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)


        orderString = GetOrderstring(Order)

        Try
            ' For example startRow 20 and maxRows 10 ask for the rows in positions 21 to 30 of the
            ' query order.
            Me.executePrivate(startRow, maxRows)
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts the rows the full Fill would load for the same dates and current filter, ignoring
    ''' Order and paging.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer Implements IProductionRetailReportDataAdapter.GetRecordCount
        Return Me.GetInternalRecordCount( _
                    dteStartCheckoutDate, _
                    dteEndCheckoutDate )

    End Function

    ''' <summary>
    ''' Does not call Initialize, so it uses only a transaction already set on Transaction, not one
    ''' left in the thread's data slot unless an earlier fill copied it.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer

        ' Uses the caller's transaction only if it still has a connection; otherwise a private
        ' read-only connection is opened and closed here.
        If Not Me.daCurrentTransaction Is Nothing AndAlso Me.daCurrentTransaction.Connection IsNot Nothing Then
            Me.connOrdersDetailsSelect1 = Me.dsDefault.GetReadOnlyExternalConnection(Me.daCurrentTransaction.Connection, Me.daCurrentTransaction)
        Else
            Me.connOrdersDetailsSelect1 = Me.dsDefault.GetReadOnlyConnection()
        End If
        ' Cleared first so the Finally block closes only a reader this call actually obtained.
        Me.OrdersDetailsSelect1 = Nothing
        Try
        ' Uses the same joins and WHERE conditions as the data query so the count matches a full
        ' fill. Rows need a product, product type and order; the CompanyName test also drops rows
        ' whose order has no company, even though Company is LEFT JOINed. The filterString text
        ' sits straight after WHERE and before the date test, so any non-empty value must join to
        ' it as valid SQL.
        Me.cmOrdersDetailsSelect1 = Me.connOrdersDetailsSelect1.GetCommand("SELECT COUNT(*) FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & " (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] = 'RETAIL CHRISTMAS ORDERS') ", False)
        ' Parameters are added only when the command has none, so a command that already carries
        ' them does not get duplicates; they are then set by position, 0 for start and 1 for end.
        If Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0 Then
            Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            Me.cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        ' The dates are bounds on both ends, inclusive, of T6.[OrderCheckoutDate].
        Me.cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
        Me.cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, Deklarit.Utils.DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))
        Me.cmOrdersDetailsSelect1.ErrorMask = Deklarit.Data.ErrorMask.NoErrorOnZeroRowsAffected

        Me.OrdersDetailsSelect1 = Me.cmOrdersDetailsSelect1.FetchData

        ' A NULL first column is reported as a count of 0.
        If Me.OrdersDetailsSelect1.IsDBNull(0) Then
            Me.m_RecordCount = 0
        Else
            Me.m_RecordCount = Me.OrdersDetailsSelect1.GetInt32(0)
        End If
        Finally
        ' Runs even if the query throws, so the reader and connection are released on every path.
        If Not Me.OrdersDetailsSelect1 Is Nothing Then Me.OrdersDetailsSelect1.Close()

        Me.dsDefault.CloseConnection(Me.connOrdersDetailsSelect1)
        End Try

        ' The value is kept in m_RecordCount and also returned.
        Return Me.m_RecordCount
    End Function

    ''' <summary>
    ''' A typed dataset is filled directly; any other DataSet gets a fresh typed dataset filled and
    ''' then merged into it. Both paths take the dates from GetFillParameters.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IProductionRetailReportDataAdapter.Fill
        Me.ProductionRetailReportSet = TryCast(dataSet, ProductionRetailReportDataSet)
        If Not ProductionRetailReportSet Is Nothing Then
            Return Me.Fill(ProductionRetailReportSet)
        Else
            ' The merge copies the OrdersDetails table and its rows into the caller's dataset,
            ' adding the table if it is missing.
            ProductionRetailReportSet = New ProductionRetailReportDataSet
            Me.Fill(ProductionRetailReportSet)
            ' This path always returns 0.
            dataSet.Merge(ProductionRetailReportSet)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same dispatch as Fill(DataSet) but paged; dates again come from the parameters returned by
    ''' GetFillParameters.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductionRetailReportDataAdapter.FillPage
        Me.ProductionRetailReportSet = TryCast(dataSet, ProductionRetailReportDataSet)
        If Not ProductionRetailReportSet Is Nothing Then
            Return Me.FillPage(ProductionRetailReportSet, startRow, maxRows)
        Else
            ProductionRetailReportSet = New ProductionRetailReportDataSet
            Me.FillPage(ProductionRetailReportSet, startRow, maxRows)
            dataSet.Merge(ProductionRetailReportSet)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Dates come from the two parameter Values, turned into text and parsed back with
    ''' DateTime.Parse; those Values must therefore be set to something whose text parses as a date.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As ProductionRetailReportDataSet) As Integer Implements IProductionRetailReportDataAdapter.Fill
    ' The parameters exist only after GetFillParameters has been called at least once on this
    ' adapter.
    If Not fillDataParameters Is Nothing Then
        Me.Fill(dataSet, _
            DateTime.Parse(fillDataParameters(0).Value.ToString), _
            DateTime.Parse(fillDataParameters(1).Value.ToString) _
        )
    Else
        ' Thrown when GetFillParameters was never called, since there are then no dates to use.
        Throw New ArgumentException
    End If
    Return 0
    End Function

    ''' <summary>
    ''' Paged form of the parameter-driven Fill, with the same precondition on GetFillParameters.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As ProductionRetailReportDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductionRetailReportDataAdapter.FillPage
    If Not fillDataParameters Is Nothing Then
        Me.FillPage(dataSet, _
            DateTime.Parse(fillDataParameters(0).Value.ToString), _
            DateTime.Parse(fillDataParameters(1).Value.ToString), _
            startRow, maxRows _
        )
    Else
        Throw New ArgumentException
    End If
    Return 0
    End Function

    ''' <summary>
    ''' Runs the row query and copies each read row into OrdersDetails. It expects Initialize to
    ''' have run and AV8dteStar, AV9dteEndC, filterString and orderString to be set, as Fill and
    ''' FillPage do.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        ' Unlike the count query, a transaction is used here even when its Connection is Nothing.
        If Not Me.daCurrentTransaction Is Nothing Then
            Me.connOrdersDetailsSelect2 = Me.dsDefault.GetReadOnlyExternalConnection(Me.daCurrentTransaction.Connection, Me.daCurrentTransaction)
        Else
        Me.connOrdersDetailsSelect2 = Me.dsDefault.GetReadOnlyConnection()
        End If

        ' A negative maxRows means no limit: the query has no TOP and the read loop below never
        ' reaches currentRows = maxRows.
        If Not maxRows < 0 Then
            ' For the first page TOP maxRows is enough; maxRows 0 gives TOP 0 and no rows.
            If startRow = 0 Then
                Me.scmdbuf = "SELECT TOP " & maxRows.ToString & "  T2.[ProductPLUCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T7.[CompanyTypeID], T8.[CompanyTypeDesc], T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], T6.[OrderInstructions], T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & " (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] = 'RETAIL CHRISTMAS ORDERS')" & orderString & ""
            Else
                ' For a later page TOP must also cover the skipped rows: startRow 20 and maxRows
                ' 10 fetch TOP 30, and the loop below discards the first 20.
                Me.scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString & "  T2.[ProductPLUCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T7.[CompanyTypeID], T8.[CompanyTypeDesc], T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], T6.[OrderInstructions], T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & " (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] = 'RETAIL CHRISTMAS ORDERS')" & orderString & ""
            End If
        Else
            ' Full query with no row limit; columns 0 to 17 are in Attribute order and columns 18
            ' to 22 add ProductID, ProductLocationID, ProductAreaID, ProductPick and
            ' OrderCheckoutDate.
            Me.scmdbuf = "SELECT T2.[ProductPLUCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T7.[CompanyTypeID], T8.[CompanyTypeDesc], T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T6.[OrderNo], T6.[OrderInstructions], T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T1.[ProductPick], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & " (T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate) AND (T1.[ProductPick] = 0) AND (T7.[CompanyName] = 'RETAIL CHRISTMAS ORDERS')" & orderString & " "
        End If

        ' The SQL text is rebuilt each call from filterString and orderString, so a changed Filter
        ' or Order applies on the next fill.
        Me.cmOrdersDetailsSelect2 = Me.connOrdersDetailsSelect2.GetCommand(Me.scmdbuf, False)
        If Me.cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
            Me.cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            Me.cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New System.Data.SqlClient.SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        ' Binds the dates stored by Fill or FillPage; the count query instead takes them from its
        ' own arguments.
        Me.cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
        Me.cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
        Me.cmOrdersDetailsSelect2.ErrorMask = Deklarit.Data.ErrorMask.NoErrorOnZeroRowsAffected

        ' The loops read the current row before calling Read, so they rely on FetchData leaving
        ' the reader on the first row with HasMoreRows already set.
        Me.OrdersDetailsSelect2 = Me.cmOrdersDetailsSelect2.FetchData
        ' Moves past startRow rows one Read at a time; if fewer rows exist, HasMoreRows becomes
        ' False and nothing is loaded.
        While Me.cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
            Me.cmOrdersDetailsSelect2.HasMoreRows = Me.OrdersDetailsSelect2.Read
            startRow = startRow - 1
        End While
        ' Rows added on this page; compared with maxRows to stop the loop.
        Dim currentRows As Integer = 0
        ' Ends when the reader is exhausted or maxRows rows have been added; with maxRows negative
        ' only the first test can end it.
        While Me.cmOrdersDetailsSelect2.HasMoreRows AndAlso Not currentRows = maxRows
            Me.m_ProductPLUCode = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 0, Me.m__ProductPLUCodeIsNull)
            Me.m_ProductDescription = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 1, Me.m__ProductDescriptionIsNull)
            Me.m_ProductTypeID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 2, Me.m__ProductTypeIDIsNull)
            Me.m_ProductType = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 3, Me.m__ProductTypeIsNull)
            Me.m_OrderItemType = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 4, Me.m__OrderItemTypeIsNull)
            Me.m_ItemQuantity = Me.dsDefault.Db.GetDecimal(Me.OrdersDetailsSelect2, 5, Me.m__ItemQuantityIsNull)
            Me.m_OrderItemNote = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 6, Me.m__OrderItemNoteIsNull)
            Me.m_ProductLocationDescription = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 7, Me.m__ProductLocationDescriptionIsNull)
            Me.m_ProductAreaDescription = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 8, Me.m__ProductAreaDescriptionIsNull)
            Me.m_CompanyTypeID = Me.dsDefault.Db.GetInt16(Me.OrdersDetailsSelect2, 9, Me.m__CompanyTypeIDIsNull)
            Me.m_CompanyTypeDesc = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 10, Me.m__CompanyTypeDescIsNull)
            Me.m_CompanyTruckRunNo = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 11, Me.m__CompanyTruckRunNoIsNull)
            Me.m_CompanyDeliveryPriority = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 12, Me.m__CompanyDeliveryPriorityIsNull)
            Me.m_CompanyID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 13, Me.m__CompanyIDIsNull)
            Me.m_CompanyName = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 14, Me.m__CompanyNameIsNull)
            Me.m_OrderID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 15, Me.m__OrderIDIsNull)
            Me.m_OrderNo = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 16, Me.m__OrderNoIsNull)
            Me.m_OrderInstructions = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 17, Me.m__OrderInstructionsIsNull)
            Me.m_ProductID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 18, Me.m__ProductIDIsNull)
            Me.m_ProductLocationID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 19, Me.m__ProductLocationIDIsNull)
            Me.m_ProductAreaID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 20, Me.m__ProductAreaIDIsNull)
            Me.m_ProductPick = Me.dsDefault.Db.GetBoolean(Me.OrdersDetailsSelect2, 21, Me.m__ProductPickIsNull)
            Me.m_OrderCheckoutDate = Me.dsDefault.Db.GetDateTime(Me.OrdersDetailsSelect2, 22, Me.m__OrderCheckoutDateIsNull)
            ' The columns are read a second time in another order; each read overwrites both value
            ' and null flag, so the row below gets the values from this second pass.
            Me.m_ProductPLUCode = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 0, Me.m__ProductPLUCodeIsNull)
            Me.m_ProductDescription = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 1, Me.m__ProductDescriptionIsNull)
            Me.m_ProductTypeID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 2, Me.m__ProductTypeIDIsNull)
            Me.m_ProductLocationID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 19, Me.m__ProductLocationIDIsNull)
            Me.m_ProductAreaID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 20, Me.m__ProductAreaIDIsNull)
            Me.m_ProductLocationDescription = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 7, Me.m__ProductLocationDescriptionIsNull)
            Me.m_ProductAreaDescription = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 8, Me.m__ProductAreaDescriptionIsNull)
            Me.m_ProductType = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 3, Me.m__ProductTypeIsNull)
            Me.m_CompanyID = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 13, Me.m__CompanyIDIsNull)
            Me.m_OrderNo = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 16, Me.m__OrderNoIsNull)
            Me.m_OrderInstructions = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 17, Me.m__OrderInstructionsIsNull)
            Me.m_OrderCheckoutDate = Me.dsDefault.Db.GetDateTime(Me.OrdersDetailsSelect2, 22, Me.m__OrderCheckoutDateIsNull)
            Me.m_CompanyTypeID = Me.dsDefault.Db.GetInt16(Me.OrdersDetailsSelect2, 9, Me.m__CompanyTypeIDIsNull)
            Me.m_CompanyTruckRunNo = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 11, Me.m__CompanyTruckRunNoIsNull)
            Me.m_CompanyDeliveryPriority = Me.dsDefault.Db.GetInt32(Me.OrdersDetailsSelect2, 12, Me.m__CompanyDeliveryPriorityIsNull)
            Me.m_CompanyName = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 14, Me.m__CompanyNameIsNull)
            Me.m_CompanyTypeDesc = Me.dsDefault.Db.GetString(Me.OrdersDetailsSelect2, 10, Me.m__CompanyTypeDescIsNull)
            ' A new row is built for each record, and only the 18 report columns are written to
            ' it; ProductID, ProductLocationID, ProductAreaID, ProductPick and OrderCheckoutDate
            ' stay in the fields.
            Me.rowOrdersDetails = Me.ProductionRetailReportSet.OrdersDetails.NewOrdersDetailsRow()
            ' Each column gets DBNull.Value when its flag shows the database value was NULL,
            ' otherwise the buffered value.
            Me.rowOrdersDetails.Item("ProductPLUCode") = CObj(IIf(Me.m__ProductPLUCodeIsNull, DBNull.Value, Me.m_ProductPLUCode))
            Me.rowOrdersDetails.Item("ProductDescription") = CObj(IIf(Me.m__ProductDescriptionIsNull, DBNull.Value, Me.m_ProductDescription))
            Me.rowOrdersDetails.Item("ProductTypeID") = CObj(IIf(Me.m__ProductTypeIDIsNull, DBNull.Value, Me.m_ProductTypeID))
            Me.rowOrdersDetails.Item("ProductType") = CObj(IIf(Me.m__ProductTypeIsNull, DBNull.Value, Me.m_ProductType))
            Me.rowOrdersDetails.Item("OrderItemType") = CObj(IIf(Me.m__OrderItemTypeIsNull, DBNull.Value, Me.m_OrderItemType))
            Me.rowOrdersDetails.Item("ItemQuantity") = CObj(IIf(Me.m__ItemQuantityIsNull, DBNull.Value, Me.m_ItemQuantity))
            Me.rowOrdersDetails.Item("OrderItemNote") = CObj(IIf(Me.m__OrderItemNoteIsNull, DBNull.Value, Me.m_OrderItemNote))
            Me.rowOrdersDetails.Item("ProductLocationDescription") = CObj(IIf(Me.m__ProductLocationDescriptionIsNull, DBNull.Value, Me.m_ProductLocationDescription))
            Me.rowOrdersDetails.Item("ProductAreaDescription") = CObj(IIf(Me.m__ProductAreaDescriptionIsNull, DBNull.Value, Me.m_ProductAreaDescription))
            Me.rowOrdersDetails.Item("CompanyTypeID") = CObj(IIf(Me.m__CompanyTypeIDIsNull, DBNull.Value, Me.m_CompanyTypeID))
            Me.rowOrdersDetails.Item("CompanyTypeDesc") = CObj(IIf(Me.m__CompanyTypeDescIsNull, DBNull.Value, Me.m_CompanyTypeDesc))
            Me.rowOrdersDetails.Item("CompanyTruckRunNo") = CObj(IIf(Me.m__CompanyTruckRunNoIsNull, DBNull.Value, Me.m_CompanyTruckRunNo))
            Me.rowOrdersDetails.Item("CompanyDeliveryPriority") = CObj(IIf(Me.m__CompanyDeliveryPriorityIsNull, DBNull.Value, Me.m_CompanyDeliveryPriority))
            Me.rowOrdersDetails.Item("CompanyID") = CObj(IIf(Me.m__CompanyIDIsNull, DBNull.Value, Me.m_CompanyID))
            Me.rowOrdersDetails.Item("CompanyName") = CObj(IIf(Me.m__CompanyNameIsNull, DBNull.Value, Me.m_CompanyName))
            Me.rowOrdersDetails.Item("OrderID") = CObj(IIf(Me.m__OrderIDIsNull, DBNull.Value, Me.m_OrderID))
            Me.rowOrdersDetails.Item("OrderNo") = CObj(IIf(Me.m__OrderNoIsNull, DBNull.Value, Me.m_OrderNo))
            Me.rowOrdersDetails.Item("OrderInstructions") = CObj(IIf(Me.m__OrderInstructionsIsNull, DBNull.Value, Me.m_OrderInstructions))
            ' The row is added to the table before the reader advances.
            Me.AddRowOrdersdetails()
            currentRows = currentRows + 1
            ' Advancing here also updates HasMoreRows, which the loop condition tests next.
            Me.cmOrdersDetailsSelect2.HasMoreRows = Me.OrdersDetailsSelect2.Read
        End While
        ' Closed only on the normal path; if a read fails, the Finally in Fill or FillPage still
        ' replaces the data store through Cleanup.
        Me.OrdersDetailsSelect2.Close()

        Me.dsDefault.CloseConnection(Me.connOrdersDetailsSelect2)
        ' Disposes and recreates the data store here as well, so it is fresh before control
        ' returns to the caller's Finally.
        Me.Cleanup()

    End Sub

    ''' <summary>
    ''' Disposes the current data store and builds a new one from Configuration.ConnectionString, so
    ''' each fill or count starts from an unused store.
    ''' </summary>
    Protected Sub Cleanup()
        Me.dsDefault.Dispose()
        Me.dsDefault = New Deklarit.Data.DataStore(New Deklarit.Data.SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Adds the row built by executePrivate to OrdersDetails of the current target dataset.
    ''' </summary>
    Private Sub AddRowOrdersdetails()
        Me.ProductionRetailReportSet.OrdersDetails.AddOrdersDetailsRow(Me.rowOrdersDetails)
        ' Marks the new row Unchanged, so the loaded rows are not treated as pending inserts.
        Me.rowOrdersDetails.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Setting it also recomputes filterString through QueryHelper, and the next fill or count
    ''' inserts that text after WHERE.
    ''' </summary>
    Property Filter() As String Implements IProductionRetailReportDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value
            ' Only this derived text is used in the SQL; the getter returns the raw value as it
            ' was set.
            filterString = QueryHelper.AddFilterString(filterCondition)

        End Set
    End Property

    ''' <summary>
    ''' Replaces Order with a new empty list, so no ORDER BY is produced until items are added.
    ''' </summary>
    Private Sub Init_order_Ordersdetails()
        order = New ArrayList

    End Sub

    ''' <summary>
    ''' Returns the qualified column text for the given member, for example Attribute.OrderNo gives
    ''' "T6.[OrderNo]".
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(attribute)
    End Function

    ''' <summary>
    ''' Resets the stored dates, the command text and every per-row value and null flag before a
    ''' fill, so nothing from an earlier call leaks into this one.
    ''' </summary>
    Private Sub Initialize()
        Me.resourceManager = Deklarit.Utils.ResourceManager.Instance

        ' Cleared here, so Fill and FillPage must assign the dates only after this call.
        Me.AV8dteStar = Nothing
        Me.AV9dteEndC = Nothing
        m_RecordCount = Nothing
        scmdbuf = ""
        m__ProductPLUCodeIsNull = False
        m_ProductPLUCode = ""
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
        m__OrderItemNoteIsNull = False
        m_OrderItemNote = ""
        m__ProductLocationDescriptionIsNull = False
        m_ProductLocationDescription = ""
        m__ProductAreaDescriptionIsNull = False
        m_ProductAreaDescription = ""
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
        m_OrderCheckoutDate = Nothing
        ' An existing transaction is kept as long as it still has a connection; otherwise the
        ' value in the thread's "_Deklarit_Transaction" slot is taken, which may be Nothing.
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            Me.Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), System.Data.IDbTransaction)
        End If
    End Sub

    ''' <summary>
    ''' One ORDER BY entry for the Order list: the column chosen, its direction, and the SQL column
    ''' text that GetOrderString uses.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String
        ''' <summary>
        ''' The column text is looked up from attributeNames when the entry is built, so it always
        ''' matches the member given.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub

        ''' <summary>
        ''' Ascending by default; GetOrderString adds " DESC" only when OrderAttributeAscending is
        ''' False.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = True
            Me.OrderAttributeString = attributeNames(Me.OrderAttributeName)
        End Sub

    End Class
End Class
