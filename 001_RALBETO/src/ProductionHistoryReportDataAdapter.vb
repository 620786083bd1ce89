' Reads order-detail lines for orders whose checkout date falls in a given range, joined with
' product, product type, location, area, company and company type data, into the OrdersDetails
' table of a ProductionHistoryReportDataSet; it implements IDataAdapter but never writes back.
' Callers may set Order (a list of OrderAttribute) and Filter first; each Fill or FillPage records
' the target dataset, resets the scratch fields in Initialize, stores the dates, rebuilds the
' ORDER BY text and runs executePrivate, which builds the SQL, binds both date parameters, walks
' the reader and appends one row per record. GetRecordCount runs a COUNT(*) over the same joins,
' Filter and dates. The untyped and parameterless overloads route into the typed ones, taking
' dates from the array GetFillParameters hands out. After each query the DataStore in dsDefault is
' disposed and replaced, and all query state lives in instance fields, so calls on one instance
' must not overlap.
Imports System.Data.SqlClient
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' The IDataAdapter members other than Fill and GetFillParameters are fixed: the mapping and schema
''' actions ignore their setters, TableMappings is always a fresh empty collection, FillSchema hands
''' back the dataset's existing tables and Update throws.
''' </summary>
Public Class ProductionHistoryReportDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, IProductionHistoryReportDataAdapter

    ''' <summary>
    ''' Target dataset for the current fill, set at the start of every Fill or FillPage and read by
    ''' executePrivate and AddRowOrdersdetails. Rows are appended to its OrdersDetails table and
    ''' nothing here clears that table first, so filling the same dataset twice adds the rows again.
    ''' </summary>
    Private ProductionHistoryReportSet As ProductionHistoryReportDataSet

#Region "Declaration section of variables"

    ''' <summary>
    ''' Transaction that both queries join when set; Initialize may fill it from the thread's data
    ''' slot, but GetRecordCount never calls Initialize and uses whatever is here at that moment.
    ''' </summary>
    Dim daCurrentTransaction As IDbTransaction

    ' Holds the filter condition set by the user
    Private filterCondition As String
    ' Holds the condition string
    Private filterString As String
    Private filterStringCond As String
    ' Holds the order array set by the user
    Private orderString As String
    ''' <summary>
    ''' Backing list for Order, holding OrderAttribute entries; the constructor starts it empty, so
    ''' a new adapter adds no ORDER BY until entries are added.
    ''' </summary>
    Private orderArray As ArrayList

    ''' <summary>
    ''' Created by GetFillParameters and read back by the parameterless Fill and FillPage overloads,
    ''' which throw ArgumentException while it is still Nothing.
    ''' </summary>
    Private fillDataParameters() As SqlParameter
    ''' <summary>
    ''' Scratch row built for each record in executePrivate and handed to AddRowOrdersdetails
    ''' through this field.
    ''' </summary>
    Private rowOrdersDetails As ProductionHistoryReportDataSet.OrdersDetailsRow

#End Region

    ' Holds the name of the field in the database
    Private Shared attributeNames As String() = {
                "T2.[ProductPLUCode]",
                "T2.[ProductDescription]",
                "T2.[ProductTypeID]",
                "T5.[ProductType]",
                "T1.[OrderItemType]",
                "T1.[ItemQuantity]",
                "T1.[OrderItemNote]",
                "T3.[ProductLocationDescription]",
                "T4.[ProductAreaDescription]",
                "T7.[CompanyTypeID]",
                "T8.[CompanyTypeDesc]",
                "T7.[CompanyTruckRunNo]",
                "T7.[CompanyDeliveryPriority]",
                "T6.[CompanyID]",
                "T7.[CompanyName]",
                "T1.[OrderID]"
                }

    ''' <summary>
    ''' Starts with an empty Order list, which makes orderString empty until a fill rebuilds it from
    ''' whatever Order holds at that time.
    ''' </summary>
    Public Sub New()
        Init_order_Ordersdetails()
        orderString = GetOrderString(Order)
    End Sub

    ''' <summary>
    ''' Turns a list of OrderAttribute into an ORDER BY clause: the first entry gets the ORDER BY
    ''' prefix, later ones a comma, and descending entries get DESC. For example, CompanyName
    ''' ascending then OrderID descending yields " ORDER BY  T7.[CompanyName],  T1.[OrderID] DESC";
    ''' an empty list yields an empty string. The result is appended straight after the date
    ''' condition in executePrivate.
    ''' </summary>
    Public Shared Function GetOrderString(ListOrder As ArrayList) As String
        Dim StrOrder As String
        Dim strTemp As String
        Dim objOrderAttribute As ProductionHistoryReportDataAdapter.OrderAttribute

        StrOrder = ""
        strTemp = ""
        ' The leading space lets the clause follow the date condition's text with no separator of
        ' its own.
        If ListOrder.Count > 0 Then
            strTemp = " ORDER BY "
        End If

        ' The typed loop variable casts each element to OrderAttribute, so any other object in the
        ' list throws InvalidCastException; only the stored OrderAttributeString and the ascending
        ' flag are used.
        For Each objOrderAttribute In ListOrder
            If (objOrderAttribute.OrderAttributeAscending) Then
                StrOrder = StrOrder + strTemp + " " + objOrderAttribute.OrderAttributeString
            Else
                StrOrder = StrOrder + strTemp + " " + objOrderAttribute.OrderAttributeString + " DESC"
            End If
            ' After the first entry the separator switches from the ORDER BY prefix to a comma.
            strTemp = ", "
        Next

        Return StrOrder
    End Function

    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' Fill and FillPage rebuild orderString from this list on every call, so changes between fills
    ''' take effect on the next one; the list must not be Nothing, since GetOrderString reads its
    ''' Count.
    ''' </summary>
    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    ' Property
    Public Property Filter() As String Implements IProductionHistoryReportDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(Value As String)
            filterCondition = Value
            ' The text from QueryHelper.AddFilterString is spliced between WHERE and the date
            ' condition in both queries, so it must be empty or end in a form the date test can
            ' follow; an unset Filter leaves filterString as Nothing, which & joins as an empty
            ' string, leaving only the date range.
            filterString = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property

    Private Sub Init_order_Ordersdetails()

        Order = New ArrayList()

    End Sub

    ' Returns the name of the given attribute in the database
    Public Shared Function GetAttributeName(attribute As Attribute) As String

        ' Indexes attributeNames by the enum's numeric value, so the array must keep the same
        ' order as the Attribute members; a value outside 0 to 15 throws IndexOutOfRangeException.
        Return attributeNames(attribute)

    End Function 'GetAttributeName

    ''' <summary>
    ''' Members are numbered 0 to 15 in declaration order, matching attributeNames and the first
    ''' sixteen columns of the data query's SELECT list, which are also the sixteen columns copied
    ''' into each dataset row.
    ''' </summary>
    Public Enum Attribute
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
    End Enum

    ''' <summary>
    ''' One sort key for Order. OrderAttributeString is copied from attributeNames when the object
    ''' is built and GetOrderString reads only that string and the flag, so changing
    ''' OrderAttributeName afterwards does not change the sort.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        Public OrderAttributeString As String

        Public Sub New(attributeName As Attribute, ascending As Boolean)
            OrderAttributeName = attributeName
            OrderAttributeAscending = ascending
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub

        ''' <summary>
        ''' The single-argument form sorts ascending.
        ''' </summary>
        Public Sub New(attributeName As Attribute)
            OrderAttributeName = attributeName
            OrderAttributeAscending = True
            OrderAttributeString = attributeNames(OrderAttributeName)
        End Sub
    End Class

    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            ' Always Passthrough; the setter discards any value.
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(Value As MissingMappingAction)
            'DO NOTHING
        End Set
    End Property

    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            ' Always Ignore; assignments are dropped.
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(Value As MissingSchemaAction)
            'DO NOTHING
        End Set
    End Property

    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            ' A new empty collection on every read, so mappings added through this property are
            ' not kept.
            Return New System.Data.Common.DataTableMappingCollection()
        End Get
    End Property

    ''' <summary>
    ''' Returns the dataset's current tables without touching the database and without consulting
    ''' schemaType; an empty dataset gives a zero-length array, since the upper bound Count - 1 is
    ''' -1.
    ''' </summary>
    Public Overridable Function FillSchema(dataSet As DataSet, schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim tbls(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(tbls, 0)
        Return tbls
    End Function

    Public Overridable Function Update(dataSet As DataSet) As Integer Implements IDataAdapter.Update
        ' Rows this adapter adds are already accepted, and any call here fails.
        Throw New InvalidOperationException()
    End Function

    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        ' Built once and cached, so every caller gets the same two-element array: index 0 is the
        ' start date and index 1 the end date, which is where the parameterless Fill and FillPage
        ' read them.
        If fillDataParameters Is Nothing Then
            Dim paramdteStartCheckoutDate As SqlParameter
            ' These objects are never bound to a command, so their names carry no @; only their
            ' Value is read, through ToString and DateTime.Parse.
            paramdteStartCheckoutDate = New SqlParameter("dteStartCheckoutDate", System.Data.SqlDbType.DateTime)
            Dim paramdteEndCheckoutDate As SqlParameter
            paramdteEndCheckoutDate = New SqlParameter("dteEndCheckoutDate", System.Data.SqlDbType.DateTime)
            fillDataParameters = New SqlParameter() {paramdteStartCheckoutDate, paramdteEndCheckoutDate}
        End If
        Return fillDataParameters
    End Function

    ' Overloaded method - WITHOUT an IDbCommand
    Public Overridable Function Fill(dataSet As ProductionHistoryReportDataSet, _
               dteStartCheckoutDate As DateTime, _
               dteEndCheckoutDate As DateTime) As Integer Implements IProductionHistoryReportDataAdapter.Fill


        ' The target is set before executePrivate adds rows to it, and the dates are stored only
        ' after Initialize because Initialize clears the date fields.
        Me.ProductionHistoryReportSet = dataSet


        Initialize()

        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)

        ' Defines the order
        orderString = GetOrderString(Order)

        ' Run the SQL Statement
        Try
            ' startRow 0 with maxRows -1 gives a query with no TOP clause, and the row counter in
            ' executePrivate never equals -1, so every matching row is added.
            executePrivate(0, -1)
        Finally

            ' Cleanup Resources
            Cleanup()
        End Try


        ' Always returns 0, not the number of rows read; the rows added can be counted from the
        ' OrdersDetails table.
        Return 0
    End Function

    ' Overloaded method - WITHOUT an IDbCommand
    Public Overridable Function FillPage(dataSet As ProductionHistoryReportDataSet, _
               dteStartCheckoutDate As DateTime, _
               dteEndCheckoutDate As DateTime, _
               startRow As Integer, maxRows As Integer) As Integer Implements IProductionHistoryReportDataAdapter.FillPage


        Me.ProductionHistoryReportSet = dataSet


        Initialize()

        AV8dteStar = DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate)
        AV9dteEndC = DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate)

        ' Defines the order
        orderString = GetOrderString(Order)

        ' Run the SQL Statement
        Try
            ' startRow and maxRows reach executePrivate unchanged and unchecked; it turns them
            ' into the TOP size and the number of rows to skip.
            executePrivate(startRow, maxRows)
        Finally

            ' Cleanup Resources
            Cleanup()
        End Try


        Return 0
    End Function


    ''' <summary>
    ''' The count uses the same joins, Filter, transaction and date range as the fills, and passes
    ''' the dates through ResetMilliseconds too. Paging has no effect on it.
    ''' </summary>
    Public Overridable Function GetRecordCount(dteStartCheckoutDate As DateTime, _
               dteEndCheckoutDate As DateTime) As Integer Implements IProductionHistoryReportDataAdapter.GetRecordCount

        ' The count applies no ORDER BY, since Order does not affect how many rows match.
        Return GetInternalRecordCount(dteStartCheckoutDate, dteEndCheckoutDate)

    End Function

    ' InternalRecordCount
    Private Function GetInternalRecordCount(dteStartCheckoutDate As DateTime, _
               dteEndCheckoutDate As DateTime) As Integer

        ' GET CONNECTION
        OrdersDetailsSelect1 = Nothing
        ' Unlike executePrivate, this also requires the transaction's Connection to be set before
        ' joining it; otherwise a separate read-only connection is opened.
        If Not daCurrentTransaction Is Nothing AndAlso daCurrentTransaction.Connection IsNot Nothing Then
            connOrdersDetailsSelect1 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()
        End If
        ' The reader field was cleared just before, so if GetCommand or FetchData throws, the
        ' Finally block sees Nothing and skips Close; the connection is obtained outside the Try,
        ' so a failure there leaves nothing to release.
        Try

        ' GET COMMAND
        cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand(
              "SELECT COUNT(*) FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON " &
              "T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID]" &
              " = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[Produ" &
              "ctAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNE" &
              "R JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[Compa" &
              "nyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[Company" &
              "TypeID]) WHERE " & filterString & " T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDat" &
              "e] <= @dteEndCheckoutDate ", False)

        ' BIND PARAMETERS
        If (cmOrdersDetailsSelect1.IDbCommand.Parameters.Count = 0) Then
            ' Parameters are added only when the command has none and are then set by position, so
            ' index 0 must stay @dteStartCheckoutDate and index 1 @dteEndCheckoutDate, matching
            ' the order they are added.
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            cmOrdersDetailsSelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(0, DateTimeUtil.ResetMilliseconds(dteStartCheckoutDate))
        cmOrdersDetailsSelect1.SetParameterDateTimeObject(1, DateTimeUtil.ResetMilliseconds(dteEndCheckoutDate))

        cmOrdersDetailsSelect1.ErrorMask = ErrorMask.SqlNoDataFoundException

        ' EXECUTE SELECT FOR ORDERSDETAILSSELECT1
        OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()

        ' Column 0 is read straight after FetchData with no Read call, so this relies on FetchData
        ' leaving the reader on the first row; a NULL result is taken as 0.
        If (OrdersDetailsSelect1.IsDBNull(0)) Then
            m_RecordCount = 0
        Else
            ' GET COLUMNS FROM ORDERSDETAILSSELECT1 DATAREADER
            m_RecordCount = OrdersDetailsSelect1.GetInt32(0)
        End If

        Finally
        ' The reader is closed before the connection is released and Cleanup replaces dsDefault,
        ' and all three steps run even when the query throws.
        If Not OrdersDetailsSelect1 Is Nothing Then
            OrdersDetailsSelect1.Close()
        End If

        ' CLOSE CONNECTION
        dsDefault.CloseConnection(connOrdersDetailsSelect1)
        ' Cleanup Resources
        Cleanup()
        End Try

        Return m_RecordCount

    End Function

    Public Overridable Function Fill(dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IProductionHistoryReportDataAdapter.Fill

        ' A typed dataset goes straight to the typed overload; any other DataSet is filled through
        ' a new typed set whose rows are then merged into it.
        Me.ProductionHistoryReportSet = TryCast(dataSet, ProductionHistoryReportDataSet)
        If (Not (ProductionHistoryReportSet) Is Nothing) Then
            ' ProductionHistoryReportSet is declared as ProductionHistoryReportDataSet, so this
            ' binds to the typed Fill that reads the dates from the GetFillParameters array, not
            ' back to this method.
            Return Fill(ProductionHistoryReportSet)
        End If
        ProductionHistoryReportSet = New ProductionHistoryReportDataSet()
        Fill(ProductionHistoryReportSet)
        ' Merge copies the rows into the caller's dataset, while the adapter keeps the temporary
        ' typed set as its target.
        dataSet.Merge(ProductionHistoryReportSet)
        Return 0

    End Function

    Public Overridable Function FillPage(dataSet As DataSet, startRow As Integer, maxRows As Integer) As Integer Implements IProductionHistoryReportDataAdapter.FillPage
        ' Same routing as Fill(DataSet), carrying startRow and maxRows through.
        Me.ProductionHistoryReportSet = TryCast(dataSet, ProductionHistoryReportDataSet)
        If (Not (ProductionHistoryReportSet) Is Nothing) Then
            Return FillPage(ProductionHistoryReportSet, startRow, maxRows)
        End If
        ProductionHistoryReportSet = New ProductionHistoryReportDataSet()
        FillPage(ProductionHistoryReportSet, startRow, maxRows)
        dataSet.Merge(ProductionHistoryReportSet)
        Return 0

    End Function

    Public Overridable Function Fill(dataSet As ProductionHistoryReportDataSet) As Integer Implements IProductionHistoryReportDataAdapter.Fill
        If Not (fillDataParameters Is Nothing) Then
            ' Each Value from the GetFillParameters array is turned to text and parsed back, so
            ' both must be set to something DateTime.Parse accepts in the current culture, or this
            ' throws before any query runs.
            Fill(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()))
        Else
            ' Raised when GetFillParameters has never been called on this instance.
            Throw New ArgumentException()
        End If
        Return 0
    End Function

    Public Overridable Function FillPage(dataSet As ProductionHistoryReportDataSet, startRow As Integer, maxRows As Integer) As Integer Implements IProductionHistoryReportDataAdapter.FillPage
        If Not (fillDataParameters Is Nothing) Then
            ' Same date lookup as the typed Fill above, with the paging window passed through.
            FillPage(dataSet, DateTime.Parse(fillDataParameters(0).Value.ToString()), DateTime.Parse(fillDataParameters(1).Value.ToString()), startRow, maxRows)
        Else
            Throw New ArgumentException()
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Runs the data query and appends rows. With maxRows of 0 or more the SQL asks for TOP
    ''' startRow+maxRows and the first startRow rows are read past here; for example startRow 20 and
    ''' maxRows 10 fetch TOP 30, skip 20 and add 10. With a negative maxRows there is no TOP and
    ''' every row is added. It expects Initialize to have run and AV8dteStar, AV9dteEndC and
    ''' orderString to be set, as Fill and FillPage do.
    ''' </summary>
    Public Sub executePrivate(startRow As Integer, maxRows As Integer)

        ' GET CONNECTION
        If Not daCurrentTransaction Is Nothing Then
            ' Only the transaction itself is checked here; when called from Fill or FillPage,
            ' Initialize has already swapped a transaction whose Connection was Nothing for the
            ' thread-slot value.
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection()
        End If

        ' INNER JOINs drop details whose product, product type or order row is missing, while LEFT
        ' JOINs keep details with no location, area, company or company type and yield NULL for
        ' those columns; the count query uses the same joins so its total matches.
        If maxRows >= 0 Then
            ' With startRow 0 the TOP is just maxRows, so maxRows 0 returns no rows.
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T2.[ProductPLUCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T7.[CompanyTypeID], T8.[CompanyTypeDesc], T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & " T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & ""
            Else
                ' Rows before startRow are still sent by the server and dropped by the skip loop
                ' below, so the TOP covers both.
                scmdbuf = "SELECT TOP " & (startRow + maxRows).ToString() & "  T2.[ProductPLUCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T7.[CompanyTypeID], T8.[CompanyTypeDesc], T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & " T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & ""
            End If
        Else
            ' A negative maxRows, as Fill passes with -1, selects every matching row.
            scmdbuf = "SELECT T2.[ProductPLUCode], T2.[ProductDescription], T2.[ProductTypeID], T5.[ProductType], T1.[OrderItemType], T1.[ItemQuantity], T1.[OrderItemNote], T3.[ProductLocationDescription], T4.[ProductAreaDescription], T7.[CompanyTypeID], T8.[CompanyTypeDesc], T7.[CompanyTruckRunNo], T7.[CompanyDeliveryPriority], T6.[CompanyID], T7.[CompanyName], T1.[OrderID], T1.[ProductID], T2.[ProductLocationID], T2.[ProductAreaID], T6.[OrderCheckoutDate] FROM ((((((([OrdersDetails] T1 INNER JOIN [Product] T2 ON T2.[ProductID] = T1.[ProductID]) LEFT JOIN [ProductLocation] T3 ON T3.[ProductLocationID] = T2.[ProductLocationID]) LEFT JOIN [ProductArea] T4 ON T4.[ProductAreaID] = T2.[ProductAreaID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [Orders] T6 ON T6.[OrderID] = T1.[OrderID]) LEFT JOIN [Company] T7 ON T7.[CompanyID] = T6.[CompanyID]) LEFT JOIN [CompanyType] T8 ON T8.[CompanyTypeID] = T7.[CompanyTypeID]) WHERE " & filterString & " T6.[OrderCheckoutDate] >= @dteStartCheckoutDate and T6.[OrderCheckoutDate] <= @dteEndCheckoutDate" & orderString & " "
        End If

        ' The reader ordinals below depend on this exact column order: the first sixteen follow
        ' attributeNames, and the four after them (ProductID, ProductLocationID, ProductAreaID,
        ' OrderCheckoutDate) are read into fields but not copied to the row.
        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(scmdbuf, False)
        ' BIND COMMAND PARAMETERS
        If (cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0) Then
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteStartCheckoutDate", System.Data.SqlDbType.DateTime))
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteEndCheckoutDate", System.Data.SqlDbType.DateTime))
        End If
        ' Both bounds come from the fields Fill and FillPage set after Initialize, not from
        ' arguments.
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(0, AV8dteStar)
        cmOrdersDetailsSelect2.SetParameterDateTimeObject(1, AV9dteEndC)
        cmOrdersDetailsSelect2.ErrorMask = ErrorMask.SqlNoDataFoundException

        ' EXECUTE SELECT FOR SELECT
        OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()

        ' HasMoreRows is tested here before any Read, so the skip relies on FetchData having set
        ' it for the first row; each pass discards one row until startRow reaches 0 or the rows
        ' run out.
        While cmOrdersDetailsSelect2.HasMoreRows AndAlso startRow > 0
            startRow -= 1
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        End While

        Dim counter As Integer
        counter = 0
        ' counter starts at 0 and only counts up, so a negative maxRows never matches and every
        ' remaining row is read, while maxRows 0 ends the loop at once.
        While cmOrdersDetailsSelect2.HasMoreRows AndAlso counter <> maxRows

            ' GET COLUMNS FROM SELECT DATAREADER
            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 0, m__ProductPLUCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__ProductDescriptionIsNull)
            m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 2, m__ProductTypeIDIsNull)
            m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__ProductTypeIsNull)
            m_OrderItemType = dsDefault.Db.GetString(OrdersDetailsSelect2, 4, m__OrderItemTypeIsNull)
            m_ItemQuantity = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 5, m__ItemQuantityIsNull)
            m_OrderItemNote = dsDefault.Db.GetString(OrdersDetailsSelect2, 6, m__OrderItemNoteIsNull)
            m_ProductLocationDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__ProductLocationDescriptionIsNull)
            m_ProductAreaDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__ProductAreaDescriptionIsNull)
            m_CompanyTypeID = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 9, m__CompanyTypeIDIsNull)
            m_CompanyTypeDesc = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__CompanyTypeDescIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 11, m__CompanyTruckRunNoIsNull)
            m_CompanyDeliveryPriority = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 12, m__CompanyDeliveryPriorityIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 13, m__CompanyIDIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 14, m__CompanyNameIsNull)
            m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 15, m__OrderIDIsNull)
            m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 16, m__ProductIDIsNull)
            m_ProductLocationID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 17, m__ProductLocationIDIsNull)
            m_ProductAreaID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 18, m__ProductAreaIDIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 19, m__OrderCheckoutDateIsNull)

            ' Read Ahead
            m_ProductPLUCode = dsDefault.Db.GetString(OrdersDetailsSelect2, 0, m__ProductPLUCodeIsNull)
            ' These read the same current row again by the same ordinals, so the values and null
            ' flags end as the first set of reads left them.
            m_ProductDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 1, m__ProductDescriptionIsNull)
            m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 2, m__ProductTypeIDIsNull)
            m_ProductLocationID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 17, m__ProductLocationIDIsNull)
            m_ProductAreaID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 18, m__ProductAreaIDIsNull)
            m_ProductLocationDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 7, m__ProductLocationDescriptionIsNull)
            m_ProductAreaDescription = dsDefault.Db.GetString(OrdersDetailsSelect2, 8, m__ProductAreaDescriptionIsNull)
            m_ProductType = dsDefault.Db.GetString(OrdersDetailsSelect2, 3, m__ProductTypeIsNull)
            m_CompanyID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 13, m__CompanyIDIsNull)
            m_OrderCheckoutDate = dsDefault.Db.GetDateTime(OrdersDetailsSelect2, 19, m__OrderCheckoutDateIsNull)
            m_CompanyTypeID = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 9, m__CompanyTypeIDIsNull)
            m_CompanyTruckRunNo = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 11, m__CompanyTruckRunNoIsNull)
            m_CompanyDeliveryPriority = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 12, m__CompanyDeliveryPriorityIsNull)
            m_CompanyName = dsDefault.Db.GetString(OrdersDetailsSelect2, 14, m__CompanyNameIsNull)
            m_CompanyTypeDesc = dsDefault.Db.GetString(OrdersDetailsSelect2, 10, m__CompanyTypeDescIsNull)
            ' SET COLUMNS IN DATASET ROW
            rowOrdersDetails = Me.ProductionHistoryReportSet.OrdersDetails.NewOrdersDetailsRow()
            ' Each column gets DBNull when the flag passed alongside its read is set, otherwise
            ' the value read.
            rowOrdersDetails("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, System.Convert.DBNull, m_ProductPLUCode)
            rowOrdersDetails("ProductDescription") = IIf(m__ProductDescriptionIsNull, System.Convert.DBNull, m_ProductDescription)
            rowOrdersDetails("ProductTypeID") = IIf(m__ProductTypeIDIsNull, System.Convert.DBNull, m_ProductTypeID)
            rowOrdersDetails("ProductType") = IIf(m__ProductTypeIsNull, System.Convert.DBNull, m_ProductType)
            rowOrdersDetails("OrderItemType") = IIf(m__OrderItemTypeIsNull, System.Convert.DBNull, m_OrderItemType)
            rowOrdersDetails("ItemQuantity") = IIf(m__ItemQuantityIsNull, System.Convert.DBNull, m_ItemQuantity)
            rowOrdersDetails("OrderItemNote") = IIf(m__OrderItemNoteIsNull, System.Convert.DBNull, m_OrderItemNote)
            rowOrdersDetails("ProductLocationDescription") = IIf(m__ProductLocationDescriptionIsNull, System.Convert.DBNull, m_ProductLocationDescription)
            rowOrdersDetails("ProductAreaDescription") = IIf(m__ProductAreaDescriptionIsNull, System.Convert.DBNull, m_ProductAreaDescription)
            rowOrdersDetails("CompanyTypeID") = IIf(m__CompanyTypeIDIsNull, System.Convert.DBNull, m_CompanyTypeID)
            rowOrdersDetails("CompanyTypeDesc") = IIf(m__CompanyTypeDescIsNull, System.Convert.DBNull, m_CompanyTypeDesc)
            rowOrdersDetails("CompanyTruckRunNo") = IIf(m__CompanyTruckRunNoIsNull, System.Convert.DBNull, m_CompanyTruckRunNo)
            rowOrdersDetails("CompanyDeliveryPriority") = IIf(m__CompanyDeliveryPriorityIsNull, System.Convert.DBNull, m_CompanyDeliveryPriority)
            rowOrdersDetails("CompanyID") = IIf(m__CompanyIDIsNull, System.Convert.DBNull, m_CompanyID)
            rowOrdersDetails("CompanyName") = IIf(m__CompanyNameIsNull, System.Convert.DBNull, m_CompanyName)
            rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, System.Convert.DBNull, m_OrderID)
            ' Read then moves to the next record, and its result decides whether the loop goes on.
            AddRowOrdersdetails()
            counter += 1
            cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        End While

        ' CLOSE CONNECTION
        OrdersDetailsSelect2.Close()
        ' Fill and FillPage call Cleanup again in their Finally blocks, and that call is the one
        ' that runs when this method throws before reaching here.
        dsDefault.CloseConnection(connOrdersDetailsSelect2)
        Cleanup()
    End Sub


    Protected Sub Cleanup()
        ' Releases the data store and creates a new one for the next call. The dates, the Order
        ' list and the Filter stay on the adapter.
        dsDefault.Dispose()
        ' The new store uses the same handler type and Configuration.ConnectionString as the field
        ' initializer, so the next call starts from an equivalent, unused store.
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    Private Sub AddRowOrdersdetails()

        ' AcceptChanges marks the new row Unchanged, so the dataset holds it as loaded data rather
        ' than a pending insert.
        Me.ProductionHistoryReportSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
        rowOrdersDetails.AcceptChanges()

    End Sub

    ' VARIABLES DECLARED FOR CONNECTIONS USING DEFAULT INSTANCE
    Private dsDefault As New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    Dim resourceManager As System.Resources.ResourceManager

    ' VARIABLES DECLARED FOR ORDERSDETAILSSELECT1
    Dim connOrdersDetailsSelect1 As ReadOnlyConnection
    ''' <summary>
    ''' Command and reader for the COUNT query; the reader is reset to Nothing at the start of each
    ''' count so the Finally block can tell whether it was opened.
    ''' </summary>
    Dim cmOrdersDetailsSelect1 As ReadOnlyCommand
    Dim OrdersDetailsSelect1 As IDataReader

    ' VARIABLES DECLARED FOR SELECT
    Dim connOrdersDetailsSelect2 As ReadOnlyConnection
    ''' <summary>
    ''' Command and reader for the data query, used by executePrivate.
    ''' </summary>
    Dim cmOrdersDetailsSelect2 As ReadOnlyCommand
    Dim OrdersDetailsSelect2 As IDataReader


    ' Variables used for the select command
    Dim AV8dteStar As DateTime
    ''' <summary>
    ''' Date bounds for the data query, cleared by Initialize and set by Fill and FillPage right
    ''' after it.
    ''' </summary>
    Dim AV9dteEndC As DateTime
    Dim m_RecordCount As Integer
    ''' <summary>
    ''' Text of the data query, rebuilt per call because the TOP size, filter and ORDER BY can
    ''' change between calls.
    ''' </summary>
    Dim scmdbuf As String
    ''' <summary>
    ''' Each value field below is paired with a flag that the reads in executePrivate pass alongside
    ''' it and that the row step tests to choose DBNull.
    ''' </summary>
    Dim m__ProductPLUCodeIsNull As Boolean
    Dim m_ProductPLUCode As String
    Dim m__ProductDescriptionIsNull As Boolean
    Dim m_ProductDescription As String
    Dim m__ProductTypeIDIsNull As Boolean
    Dim m_ProductTypeID As Integer
    Dim m__ProductTypeIsNull As Boolean
    Dim m_ProductType As String
    Dim m__OrderItemTypeIsNull As Boolean
    Dim m_OrderItemType As String
    Dim m__ItemQuantityIsNull As Boolean
    Dim m_ItemQuantity As Decimal
    Dim m__OrderItemNoteIsNull As Boolean
    Dim m_OrderItemNote As String
    Dim m__ProductLocationDescriptionIsNull As Boolean
    Dim m_ProductLocationDescription As String
    Dim m__ProductAreaDescriptionIsNull As Boolean
    Dim m_ProductAreaDescription As String
    Dim m__CompanyTypeIDIsNull As Boolean
    Dim m_CompanyTypeID As Short
    Dim m__CompanyTypeDescIsNull As Boolean
    Dim m_CompanyTypeDesc As String
    Dim m__CompanyTruckRunNoIsNull As Boolean
    Dim m_CompanyTruckRunNo As Integer
    Dim m__CompanyDeliveryPriorityIsNull As Boolean
    Dim m_CompanyDeliveryPriority As Integer
    Dim m__CompanyIDIsNull As Boolean
    Dim m_CompanyID As Integer
    Dim m__CompanyNameIsNull As Boolean
    Dim m_CompanyName As String
    Dim m__OrderIDIsNull As Boolean
    Dim m_OrderID As Integer
    Dim m__ProductIDIsNull As Boolean
    Dim m_ProductID As Integer
    Dim m__ProductLocationIDIsNull As Boolean
    Dim m_ProductLocationID As Integer
    Dim m__ProductAreaIDIsNull As Boolean
    Dim m_ProductAreaID As Integer
    Dim m__OrderCheckoutDateIsNull As Boolean
    Dim m_OrderCheckoutDate As DateTime

    ''' <summary>
    ''' Resets every scratch field to its default before a fill and resolves the transaction;
    ''' because the date fields are cleared here, callers must store their dates afterwards.
    ''' </summary>
    Private Sub Initialize()
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        AV8dteStar = Nothing
        AV9dteEndC = Nothing
        m_RecordCount = 0
        scmdbuf = ""
        m__ProductPLUCodeIsNull = False
        m_ProductPLUCode = ""
        m__ProductDescriptionIsNull = False
        m_ProductDescription = ""
        m__ProductTypeIDIsNull = False
        m_ProductTypeID = 0
        m__ProductTypeIsNull = False
        m_ProductType = ""
        m__OrderItemTypeIsNull = False
        m_OrderItemType = ""
        m__ItemQuantityIsNull = False
        m_ItemQuantity = 0
        m__OrderItemNoteIsNull = False
        m_OrderItemNote = ""
        m__ProductLocationDescriptionIsNull = False
        m_ProductLocationDescription = ""
        m__ProductAreaDescriptionIsNull = False
        m_ProductAreaDescription = ""
        m__CompanyTypeIDIsNull = False
        m_CompanyTypeID = 0
        m__CompanyTypeDescIsNull = False
        m_CompanyTypeDesc = ""
        m__CompanyTruckRunNoIsNull = False
        m_CompanyTruckRunNo = 0
        m__CompanyDeliveryPriorityIsNull = False
        m_CompanyDeliveryPriority = 0
        m__CompanyIDIsNull = False
        m_CompanyID = 0
        m__CompanyNameIsNull = False
        m_CompanyName = ""
        m__OrderIDIsNull = False
        m_OrderID = 0
        m__ProductIDIsNull = False
        m_ProductID = 0
        m__ProductLocationIDIsNull = False
        m_ProductLocationID = 0
        m__ProductAreaIDIsNull = False
        m_ProductAreaID = 0
        m__OrderCheckoutDateIsNull = False
        m_OrderCheckoutDate = Nothing

        ' If no transaction was assigned, this picks up whatever is stored in the thread's
        ' "_Deklarit_Transaction" data slot. Once set, it stays on the adapter for later
        ' fills until that transaction has completed.
        If (Transaction Is Nothing) OrElse (Transaction.Connection Is Nothing) Then
            ' An empty slot gives Nothing, and the queries then open their own read-only
            ' connection.
            Transaction = CType(System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If


    End Sub
End Class    'ProductionHistoryReportDataAdapter
