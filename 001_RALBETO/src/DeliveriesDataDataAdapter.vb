' Reads deliveries in a date range, each joined to its vehicle's plate, into a typed
' DeliveriesDataDataSet, and loads the order-detail rows joined to product weight alongside them.
' The Fill and FillPage overloads that take no dates read them from the parameters returned by
' GetFillParameters, and both kinds of overload end in the date-taking overloads. Those reset the
' scratch fields through Initialize, store the dates, rebuild the ORDER BY text from Order and
' then run executePrivate, which builds the SQL, reads rows into the data set and closes its
' connections. Filter and Order are instance state read by every later query, and a transaction
' found in thread data moves the reads onto that transaction's connection. The adapter only reads:
' Update throws.
Option Strict Off
Option Explicit On

Imports Deklarit
Imports Deklarit.Data
Imports Deklarit.Utils
Imports System.Collections
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' Query state and per-row scratch values live in instance fields shared by every fill, so two
''' fills running at once on one instance would overwrite each other's values.
''' </summary>
Public Class DeliveriesDataDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, IDeliveriesDataDataAdapter

    ''' <summary>
    ''' Target of the current fill; every Fill or FillPage overload sets it before rows are added,
    ''' and AddRowDelivery and AddRowOrdersdetails write into it.
    ''' </summary>
    Private DeliveriesDataSet As DeliveriesDataDataSet

    ''' <summary>
    ''' Set through Transaction or taken from thread data in Initialize; when it is not Nothing,
    ''' executePrivate reads over this transaction's connection instead of opening a read-only one.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction

#Region " Filters "

    ' The filter to be used when filling this Adapter.

    Private filterCondition As String
    ''' <summary>
    ''' Text produced from filterCondition by QueryHelper.AddFilterString; it stays Nothing until
    ''' Filter is assigned, and string concatenation treats Nothing as empty.
    ''' </summary>
    Private filterString As String
    Private filterStringCond As String

#End Region

#Region " Orderings "

    ' The ordering to be used when filling this Adapter.

    Private orderString As String

    ''' <summary>
    ''' List of OrderAttribute items that GetOrderString turns into orderString, once at
    ''' construction and again at the start of every date-taking fill.
    ''' </summary>
    Private orderArray As ArrayList

#End Region

#Region " Attributes "

    'Internal Attributes.  These are the real data values.

    Private fillDataParameters() As SqlParameter
    ''' <summary>
    ''' Row being built for the current delivery record, handed to AddRowDelivery.
    ''' </summary>
    Private rowDelivery As DeliveriesDataDataSet.DeliveryRow
    Private rowOrdersDetails As DeliveriesDataDataSet.OrdersDetailsRow

#End Region

#Region " Constants "

    ''' <summary>
    ''' Column text indexed by CInt of the Attribute enum, so the order here has to stay in step
    ''' with that enum: DeliveryID is 0 and gives T1.[DeliveryID], and CarPlate is 3 and gives
    ''' T2.[CarPlate]. The T1 and T2 aliases match the joins in executePrivate.
    ''' </summary>
    Private Shared attributeNames() As String = { _
    "T1.[DeliveryID]", _
    "T1.[VehicleID]", _
    "T1.[DeliveryDate]", _
    "T2.[CarPlate]" _
    }

#End Region

#Region "Class OrderAttribute"
    ''' <summary>
    ''' One sort key: the column and direction that GetOrderString writes into ORDER BY.
    ''' </summary>
    Public Class OrderAttribute
        Public OrderAttributeName As Attribute
        Public OrderAttributeAscending As Boolean
        ''' <summary>
        ''' Column text is looked up once in the constructor; changing OrderAttributeName afterwards
        ''' does not update it.
        ''' </summary>
        Public OrderAttributeString As String

        Public Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            OrderAttributeString = attributeNames(CInt(OrderAttributeName))
        End Sub

        ''' <summary>
        ''' Sorts ascending when no direction is given.
        ''' </summary>
        Public Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            OrderAttributeAscending = True
            OrderAttributeString = attributeNames(CInt(OrderAttributeName))
        End Sub
    End Class

    ''' <summary>
    ''' Joins the keys in list order, putting ORDER BY before the first key and a comma before each
    ''' later one. For DeliveryDate descending then DeliveryID ascending the result is " ORDER BY
    ''' T1.[DeliveryDate] DESC,  T1.[DeliveryID]". An empty list gives an empty string, so queries
    ''' get no ORDER BY, and a Nothing list throws NullReferenceException.
    ''' </summary>
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        Dim r As String = ""
        Dim s As String = ""
        If ListOrder.Count > 0 Then
            s = " ORDER BY "
        End If
        For Each attribute As OrderAttribute In ListOrder
            If attribute.OrderAttributeAscending Then
                r = r & s & " " & attribute.OrderAttributeString
            Else
                r = r & s & " " & attribute.OrderAttributeString & " DESC"
            End If
            s = ", "
        Next
        Return r
    End Function

#End Region

#Region " GENERATED CODE "

    ''' <summary>
    ''' Store that hands out connections; Cleanup disposes it and replaces it with a new one at the
    ''' end of each Fill and FillPage.
    ''' </summary>
    Private dsDefault As New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    Private resourceManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Starts with an empty Order list, so orderString is empty until sort keys are added.
    ''' </summary>
    Public Sub New()
        Init_order_Delivery()
        orderString = GetOrderString(Me.Order)
    End Sub

    ''' <summary>
    ''' Explicit transaction for reads; Initialize replaces it from thread data when it is Nothing
    ''' or has no connection.
    ''' </summary>
    Property Transaction() As IDbTransaction
        Get
            Transaction = Me.daCurrentTransaction
        End Get

        Set(ByVal Value As IDbTransaction)
            Me.daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' Sort keys applied at the next fill; setting Nothing makes that fill throw inside
    ''' GetOrderString.
    ''' </summary>
    Property Order() As ArrayList
        Get
            Order = Me.orderArray
        End Get
        Set(ByVal Value As ArrayList)
            Me.orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter always reports Passthrough; assigned values are not stored.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set
    End Property

    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new empty collection on every call, so mappings added to it are not kept.
    ''' </summary>
    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim coll As New System.Data.Common.DataTableMappingCollection
            Return coll
        End Get
    End Property

    ''' <summary>
    ''' Returns the data set's existing tables without adding any schema; schemaType is not read.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Dim dataTables(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(dataTables, 0)
        Return dataTables
    End Function
    ''' <summary>
    ''' Every call throws InvalidOperationException; this adapter never writes.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements System.Data.IDataAdapter.Update
        Throw New System.InvalidOperationException
    End Function

    ''' <summary>
    ''' The array is created on the first call and then reused, so callers set the start and end
    ''' dates through the returned parameters' Value before calling Fill(DataSet) or
    ''' FillPage(DataSet, ...), which read them back by position 0 and 1.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim param1 As New SqlParameter("dteStartDate", SqlDbType.DateTime)
            Dim param2 As New SqlParameter("dteEndDate", SqlDbType.DateTime)
            
            fillDataParameters = _
                New SqlParameter() {param1, param2}
        End If
        Return fillDataParameters
    End Function

#End Region
    ''' <summary>
    ''' Order of steps matters: Initialize resets AV8dteStar and AV9dteEndD to Date.MinValue, so the
    ''' dates are stored only after it. A maxRows of -1 makes executePrivate take every matching
    ''' row. Always returns 0, not the row count.
    ''' </summary>
    Public Overloads Overridable Function Fill(ByVal dataSet As DeliveriesDataDataSet, ByVal dteStartDate As Date, ByVal dteEndDate As Date) As Integer Implements IDeliveriesDataDataAdapter.Fill
        Me.DeliveriesDataSet = dataSet

        Initialize()

        ' Both dates pass through Utils.DateTimeUtil.ResetTime before executePrivate binds them to
        ' @dteStartDate and @dteEndDate.
        AV8dteStar = Utils.DateTimeUtil.ResetTime(dteStartDate)

        AV9dteEndD = Utils.DateTimeUtil.ResetTime(dteEndDate)

        orderString = GetOrderString(Me.Order)
        Try
            executePrivate(0, -1 )

        Finally
            ' Runs even when executePrivate throws before reaching its own Cleanup call, so the
            ' data store is still replaced.
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Same steps as the date-taking Fill, but passes the caller's paging window; startRow counts
    ''' rows to skip, so startRow 20 with maxRows 10 asks for the 21st to 30th rows in orderString's
    ''' order.
    ''' </summary>
    Public Overloads Overridable Function FillPage(ByVal dataSet As DeliveriesDataDataSet, ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDeliveriesDataDataAdapter.FillPage

        Me.DeliveriesDataSet = dataSet

        Initialize()

        AV8dteStar = Utils.DateTimeUtil.ResetTime(dteStartDate)

        AV9dteEndD = Utils.DateTimeUtil.ResetTime(dteEndDate)

        orderString = GetOrderString(Me.Order)
        Try
            executePrivate(startRow, maxRows)

        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts matching deliveries with the same join, filter and date range as the fill queries,
    ''' but without calling Initialize or Cleanup, and always on a new read-only connection rather
    ''' than a transaction's.
    ''' </summary>
    Public Overloads Overridable Function GetRecordCount(ByVal dteStartDate As Date, ByVal dteEndDate As Date) As Integer Implements IDeliveriesDataDataAdapter.GetRecordCount
        Return GetInternalRecordCount(dteStartDate, dteEndDate)
    End Function

    Private m_RecordCount As Integer

    ''' <summary>
    ''' The dates are bound as passed in, without the ResetTime step that Fill applies.
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal dteStartDate As Date, ByVal dteEndDate As Date) As Integer

        connDeliverySelect1 = dsDefault.GetReadOnlyConnection()
        DeliverySelect1 = Nothing
        Try

        cmDeliverySelect1 = connDeliverySelect1.GetCommand( _
        "SELECT COUNT(*) " & _
        "FROM ([Delivery] T1 " & _
        "INNER JOIN [Vehicle] T2 " & _
        "ON T2.[VehicleID] = T1.[VehicleID]" & _
        ") " & _
        "WHERE " & filterString & _
        "T1.[DeliveryDate] >= @dteStartDate " & _
        "and T1.[DeliveryDate] <= @dteEndDate " & _
        "", _
        False)

        ' Parameters are added only when the command has none yet, and are then set by position: 0
        ' is @dteStartDate and 1 is @dteEndDate.
        If cmDeliverySelect1.IDbCommand.Parameters.Count = 0 Then
            cmDeliverySelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteStartDate", SqlDbType.DateTime))
            cmDeliverySelect1.IDbCommand.Parameters.Add(New SqlParameter("@dteEndDate", SqlDbType.DateTime))
        End If

        cmDeliverySelect1.SetParameterDateObject(0, dteStartDate)
        cmDeliverySelect1.SetParameterDateObject(1, dteEndDate)

        cmDeliverySelect1.ErrorMask = ErrorMask.FailOnFirstError

        DeliverySelect1 = cmDeliverySelect1.FetchData()

        ' A DBNull count is read as 0.
        If DeliverySelect1.IsDBNull(0) Then 
            m_RecordCount = 0
        Else
             m_RecordCount = DeliverySelect1.GetInt32(0)
        End If
        Finally
            ' Releases the reader and connection even when the query fails; DeliverySelect1 was
            ' set to Nothing before the Try so this block never closes a reader left over from an
            ' earlier call.
            If DeliverySelect1 IsNot Nothing Then DeliverySelect1.Close()

            dsDefault.CloseConnection(connDeliverySelect1)
        End Try

        Return m_RecordCount

    End Function

    ''' <summary>
    ''' A typed data set is filled directly; any other DataSet gets a new typed one, which is filled
    ''' and then merged in, and 0 is returned. Both paths need the dates set through
    ''' GetFillParameters first.
    ''' </summary>
    Public Overloads Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IDeliveriesDataDataAdapter.Fill
        DeliveriesDataSet = TryCast(dataSet, DeliveriesDataDataSet)
        If DeliveriesDataSet IsNot Nothing Then
            Return Fill(DeliveriesDataSet)
        Else
            DeliveriesDataSet = New DeliveriesDataDataSet
            Fill(DeliveriesDataSet)
            dataSet.Merge(DeliveriesDataSet)
            Return 0
        End If
    End Function


    ''' <summary>
    ''' Same dispatch as Fill(DataSet), with the paging window passed through.
    ''' </summary>
    Public Overloads Overridable Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDeliveriesDataDataAdapter.FillPage
        DeliveriesDataSet = TryCast(dataSet, DeliveriesDataDataSet)
        If DeliveriesDataSet IsNot Nothing Then
            Return FillPage(DeliveriesDataSet, startRow, maxRows)
        Else
            DeliveriesDataSet = New DeliveriesDataDataSet
            FillPage(DeliveriesDataSet, startRow, maxRows)
            dataSet.Merge(DeliveriesDataSet)
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Reads the dates by converting each parameter Value to text and parsing it. Throws
    ''' ArgumentException when GetFillParameters was never called, and a Value left as Nothing fails
    ''' in ToString.
    ''' </summary>
    Public Overloads Overridable Function Fill(ByVal dataSet As DeliveriesDataDataSet) As Integer Implements IDeliveriesDataDataAdapter.Fill
        Dim dteStartDate As Date
        Dim dteEndDate As Date
        If Me.fillDataParameters IsNot Nothing Then
            dteStartDate = Date.Parse(Me.fillDataParameters(0).Value.ToString())
            dteEndDate = Date.Parse(Me.fillDataParameters(1).Value.ToString())
            Fill(dataSet, dteStartDate, dteEndDate)
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same date lookup as Fill(DeliveriesDataDataSet), followed by a paged fill.
    ''' </summary>
    Public Overloads Overridable Function FillPage(ByVal dataSet As DeliveriesDataDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDeliveriesDataDataAdapter.FillPage
        Dim dteStartDate As Date
        Dim dteEndDate As Date
        If Me.fillDataParameters IsNot Nothing Then
            dteStartDate = Date.Parse(Me.fillDataParameters(0).Value.ToString())
            dteEndDate = Date.Parse(Me.fillDataParameters(1).Value.ToString())
            FillPage(dataSet, dteStartDate, dteEndDate, startRow, maxRows)
        Else
            Throw New ArgumentException
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Builds one of three SELECT texts from startRow and maxRows, reads each delivery row into the
    ''' data set, and loads the order details once alongside the first delivery. A caller must first
    ''' run Initialize and set the date fields and orderString.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' With an explicit or thread-supplied transaction, the reads join that transaction's
        ' connection.
        If daCurrentTransaction Is Nothing Then
            connDeliverySelect2 = dsDefault.GetReadOnlyConnection()
        Else
            connDeliverySelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        End If

        If maxRows >= 0 Then
            ' First page: a plain TOP maxRows query.
            If startRow = 0 Then

                scmdbuf = _
                "SELECT TOP " & maxRows.ToString() & " " & _
                           " T1.[DeliveryID], " & _
                           "T1.[VehicleID], " & _
                           "T1.[DeliveryDate], " & _
                           "T2.[CarPlate] " & _
                "FROM ([Delivery] T1 " & _
                "INNER JOIN [Vehicle] T2 " & _
                "ON T2.[VehicleID] = T1.[VehicleID]" & _
                ") " & _
                "WHERE " & filterString & _
                " T1.[DeliveryDate] >= @dteStartDate " & _
                "and T1.[DeliveryDate] <= @dteEndDate" & _
                orderString & ""

            Else

                ' Later page: the innermost query takes the first startRow IDs in orderString
                ' order, the middle one takes the next maxRows IDs not among them, and the outer
                ' query returns those deliveries sorted again. With startRow 20 and maxRows 10,
                ' the IDs ranked 21 to 30 are returned. Each level repeats the same filterString
                ' and orderString text.
                scmdbuf = _
                "SELECT " & _
                            "T1.[DeliveryID], " & _
                            "T1.[VehicleID], " & _
                            "T1.[DeliveryDate], " & _
                            "T2.[CarPlate] " & _
                "FROM ([Delivery] T1 " & _
                       "INNER JOIN [Vehicle] T2 " & _
                       "ON T2.[VehicleID] = T1.[VehicleID]" & _
                      ") " & _
                "WHERE T1.[DeliveryID] IN " & _
                      "( SELECT TOP " & maxRows.ToString() & " " & _
                                "T1.[DeliveryID] " & _
                       " FROM ([Delivery] T1 INNER JOIN [Vehicle] T2 ON T2.[VehicleID] = T1.[VehicleID]) " & _
                       "WHERE " & _
                       filterString & _
                            " T1.[DeliveryDate] >= @dteStartDate " & _
                            "and T1.[DeliveryDate] <= @dteEndDate " & _
                            "AND T1.[DeliveryID] NOT IN " & _
                            "( SELECT TOP " & startRow.ToString() & " " & _
                            "T1.[DeliveryID] " & _
                             " FROM ([Delivery] T1 " & _
                                   "INNER JOIN [Vehicle] T2 " & _
                                   "ON T2.[VehicleID] = T1.[VehicleID]" & _
                                  ") " & _
                             "WHERE " & _
                             filterString & _
                            " T1.[DeliveryDate] >= @dteStartDate " & _
                                            "and T1.[DeliveryDate] <= @dteEndDate" & _
                            orderString & ")" & _
                            orderString & ")" & _
               orderString & ""

            End If
        Else
            ' A maxRows below zero means no limit, so every delivery in the range is read.
            scmdbuf = _
            "SELECT " & _
                        "T1.[DeliveryID], " & _
                        "T1.[VehicleID], " & _
                        "T1.[DeliveryDate], " & _
                        "T2.[CarPlate] " & _
            "FROM ([Delivery] T1 " & _
                   "INNER JOIN [Vehicle] T2 " & _
                   "ON T2.[VehicleID] = T1.[VehicleID]" & _
                  ") " & _
            "WHERE " & filterString & _
                " T1.[DeliveryDate] >= @dteStartDate " & _
                                   "and T1.[DeliveryDate] <= @dteEndDate" & _
                  orderString & " "

        End If

        cmDeliverySelect2 = connDeliverySelect2.GetCommand(scmdbuf, False)

        ' Parameters are bound by position, 0 for the start and 1 for the end, from the stored
        ' AV8dteStar and AV9dteEndD.
        If cmDeliverySelect2.IDbCommand.Parameters.Count = 0 Then
            cmDeliverySelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteStartDate", SqlDbType.DateTime))
            cmDeliverySelect2.IDbCommand.Parameters.Add(New SqlParameter("@dteEndDate", SqlDbType.DateTime))
        End If

        cmDeliverySelect2.SetParameterDateObject(0, AV8dteStar)
        cmDeliverySelect2.SetParameterDateObject(1, AV9dteEndD)

        cmDeliverySelect2.ErrorMask = ErrorMask.FailOnFirstError

        DeliverySelect2 = cmDeliverySelect2.FetchData()

        ' i counts the rows added. Comparing with <> rather than < lets a maxRows of -1 read to
        ' the end, while a paged query stops after maxRows rows.
        Dim i As Integer = 0
        ' Execute the Delivery select statement.
        Do While cmDeliverySelect2.HasMoreRows AndAlso i <> maxRows
            ' Populate the Output Data Attributes from the Data Reader.
            m_DeliveryID = dsDefault.Db.GetInt32(DeliverySelect2, 0, m__DeliveryIDIsNull)
            m_VehicleID = dsDefault.Db.GetInt32(DeliverySelect2, 1, m__VehicleIDIsNull)
            m_DeliveryDate = dsDefault.Db.GetDateTime(DeliverySelect2, 2, m__DeliveryDateIsNull)
            m_CarPlate = dsDefault.Db.GetString(DeliverySelect2, 3, m__CarPlateIsNull)
            m_CarPlate = dsDefault.Db.GetString(DeliverySelect2, 3, m__CarPlateIsNull)

            rowDelivery = DeliveriesDataSet.Delivery.NewDeliveryRow

            ' Each null flag set by the Db getters turns its column into DBNull instead of the
            ' default value read.
            rowDelivery("DeliveryID") = IIf(m__DeliveryIDIsNull, DBNull.Value, m_DeliveryID)
            rowDelivery("VehicleID") = IIf(m__VehicleIDIsNull, DBNull.Value, m_VehicleID)
            rowDelivery("DeliveryDate") = IIf(m__DeliveryDateIsNull, DBNull.Value, m_DeliveryDate)
            rowDelivery("CarPlate") = IIf(m__CarPlateIsNull, DBNull.Value, m_CarPlate)

            ' Populate the DataSet Data Row from the Output Data Attributes.
            AddRowDelivery()

            i = i + 1

            ' When the range yields no deliveries this block never runs, so OrdersDetails stays
            ' empty.
            If i = 1 Then
                ' Execute the OrdersDetails select statement.

                connOrdersDetailsSelect1 = dsDefault.GetReadOnlyConnection()

                ' Runs once, with the first delivery row, on its own read-only connection. The query
                ' takes every order detail, whatever the delivery, so running it again for each delivery
                ' would only add the same rows again. That connection is taken while DeliverySelect2
                ' is still open and is closed before the outer reader advances.
                cmOrdersDetailsSelect1 = connOrdersDetailsSelect1.GetCommand( _
                "SELECT " & _
                            "T1.[OrderID], " & _
                            "T1.[ProductID], " & _
                            "T1.[OrderItemWeight], " & _
                            "T2.[ProductWeight] " & _
                "FROM ([OrdersDetails] T1 " & _
                       "INNER JOIN [Product] T2 " & _
                       "ON T2.[ProductID] = T1.[ProductID]" & _
                      ") " & _
                      "", _
                      False)

                cmOrdersDetailsSelect1.ErrorMask = ErrorMask.FailOnFirstError

                OrdersDetailsSelect1 = cmOrdersDetailsSelect1.FetchData()

                ' Loop through all returned records.
                Do While cmOrdersDetailsSelect1.HasMoreRows
                    ' Populate the Output Data Attributes from the Data Reader.
                    m_OrderID = dsDefault.Db.GetInt32(OrdersDetailsSelect1, 0, m__OrderIDIsNull)
                    m_ProductID = dsDefault.Db.GetInt32(OrdersDetailsSelect1, 1, m__ProductIDIsNull)
                    m_OrderItemWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect1, 2, m__OrderItemWeightIsNull)
                    m_ProductWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect1, 3, m__ProductWeightIsNull)
                    m_ProductWeight = dsDefault.Db.GetDecimal(OrdersDetailsSelect1, 3, m__ProductWeightIsNull)

                    rowOrdersDetails = DeliveriesDataSet.OrdersDetails.NewOrdersDetailsRow

                    rowOrdersDetails("OrderID") = IIf(m__OrderIDIsNull, DBNull.Value, m_OrderID)
                    rowOrdersDetails("ProductID") = IIf(m__ProductIDIsNull, DBNull.Value, m_ProductID)
                    rowOrdersDetails("OrderItemWeight") = IIf(m__OrderItemWeightIsNull, DBNull.Value, m_OrderItemWeight)
                    rowOrdersDetails("ProductWeight") = IIf(m__ProductWeightIsNull, DBNull.Value, m_ProductWeight)

                    ' Populate the DataSet Data Row from the Output Data Attributes.
                    AddRowOrdersdetails()

                    ' Advances the details reader; the loop ends when Read returns False.
                    cmOrdersDetailsSelect1.HasMoreRows = OrdersDetailsSelect1.Read()
                Loop
                OrdersDetailsSelect1.Close()

                dsDefault.CloseConnection(connOrdersDetailsSelect1)
            End If

            ' Read returning False ends the loop even when fewer than maxRows rows were added.
            cmDeliverySelect2.HasMoreRows = DeliverySelect2.Read()
        Loop

        ' Reached only on normal completion; after an exception these lines are skipped and the
        ' caller's Cleanup replaces the store.
        DeliverySelect2.Close()

        dsDefault.CloseConnection(connDeliverySelect2)

        'End the DeliverySelect2 flow
        Cleanup()

    End Sub ' Execute


    ''' <summary>
    ''' Disposes the data store and creates a new one from Configuration.ConnectionString.
    ''' executePrivate calls it at its end and Fill and FillPage call it again in Finally, so it
    ''' runs twice on a normal fill.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub ' Cleanup


    ' Populate the DataSet Data Row from the Output Data Attributes.
    Private Sub AddRowDelivery()
        ' Calling AcceptChanges right after the add marks the row Unchanged, so the filled data
        ' set reports no pending inserts.
        DeliveriesDataSet.Delivery.AddDeliveryRow(rowDelivery)
        rowDelivery.AcceptChanges()
    End Sub ' AddRowDelivery

    ' Populate the DataSet Data Row from the Output Data Attributes.
    Private Sub AddRowOrdersdetails()
        ' Same as AddRowDelivery: the added detail row is marked Unchanged.
        DeliveriesDataSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
        rowOrdersDetails.AcceptChanges()
    End Sub ' AddRowOrdersdetails

#Region " Filters "

    ' The filter to be used when filling this Adapter.

    Property Filter() As String Implements IDeliveriesDataDataAdapter.Filter
        Get
            Filter = filterCondition
        End Get
        Set(ByVal Value As String)
            filterCondition = Value

            ' The result goes verbatim between WHERE and the date conditions in every query here,
            ' GetRecordCount included, so it must read as valid SQL in that place; the raw text
            ' stays in filterCondition for the getter.
            filterString = QueryHelper.AddFilterString(filterCondition)

        End Set
    End Property

#End Region

#Region " Orderings "

    ' The ordering to be used when filling this Adapter.

    Private Sub Init_order_Delivery()
        Me.Order = New ArrayList
    End Sub

#End Region

#Region " Attributes "

    'Internal Attributes.  These are the real data values.

    Enum Attribute As Integer
        ''' <summary>
        ''' Values are indexes into attributeNames, so adding or reordering members has to be
        ''' matched there.
        ''' </summary>
        DeliveryID
        VehicleID
        DeliveryDate
        CarPlate
    End Enum

    ''' <summary>
    ''' Returns the column text used for that attribute in ORDER BY.
    ''' </summary>
    Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return attributeNames(CInt(attribute))
    End Function 'GetAttributeName

#End Region

    ''' <summary>
    ''' Date range of the current fill, set by the date-taking Fill and FillPage after Initialize
    ''' and bound by executePrivate.
    ''' </summary>
    Private AV8dteStar As Date
    Private AV9dteEndD As Date
    Private m_DeliveryID As Integer
    Private m_VehicleID As Integer
    Private m_OrderID As Integer
    Private m_ProductID As Integer
    Private m_OrderItemWeight As Decimal
    Private m_ProductWeight As Decimal
    Private scmdbuf As String
    Private m_DeliveryDate As Date
    ''' <summary>
    ''' Null flags filled by the Db getters for each column of the current row.
    ''' </summary>
    Private m__DeliveryIDIsNull As Boolean
    Private m__VehicleIDIsNull As Boolean
    Private m__DeliveryDateIsNull As Boolean
    Private m__CarPlateIsNull As Boolean
    Private m__OrderIDIsNull As Boolean
    Private m__ProductIDIsNull As Boolean
    Private m__OrderItemWeightIsNull As Boolean
    Private m__ProductWeightIsNull As Boolean
    Private m_CarPlate As String
    Private connDeliverySelect1 As ReadOnlyConnection
    Private cmDeliverySelect1 As ReadOnlyCommand
    Private DeliverySelect1 As IDataReader
    Private connDeliverySelect2 As ReadOnlyConnection
    Private cmDeliverySelect2 As ReadOnlyCommand
    Private DeliverySelect2 As IDataReader
    ' Declare the OrdersDetails objects 
    Private connOrdersDetailsSelect1 As ReadOnlyConnection
    Private cmOrdersDetailsSelect1 As ReadOnlyCommand
    Private OrdersDetailsSelect1 As IDataReader
    ''' <summary>
    ''' Resets every scratch field before a fill, so values from a previous row or fill cannot carry
    ''' into the next one. It also fetches the shared resource manager instance.
    ''' </summary>
    Private Sub Initialize()
        ' Initialize the Resource Manager
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        ' Initialize all declared variables to their default values.
        AV8dteStar = Date.MinValue
        AV9dteEndD = Date.MinValue
        m_RecordCount = 0
        ' Initialize all attribute output parameters.
        scmdbuf = ""
        m__DeliveryIDIsNull = False
        m_DeliveryID = 0
        m__VehicleIDIsNull = False
        m_VehicleID = 0
        m__DeliveryDateIsNull = False
        m_DeliveryDate = Date.MinValue
        m__CarPlateIsNull = False
        m_CarPlate = ""
        m__OrderIDIsNull = False
        m_OrderID = 0
        m__ProductIDIsNull = False
        m_ProductID = 0
        m__OrderItemWeightIsNull = False
        m_OrderItemWeight = 0
        m__ProductWeightIsNull = False
        m_ProductWeight = 0
        ' Obtain this Thread's Transaction.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            ' Falls back to the transaction stored under the named thread data slot
            ' "_Deklarit_Transaction"; when that slot is empty, Transaction stays Nothing and
            ' reads use a new read-only connection.
            Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub
End Class
