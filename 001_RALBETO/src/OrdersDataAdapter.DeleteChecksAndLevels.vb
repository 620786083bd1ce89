' Prepares an order row for deletion and saving, blocks deleting an order that other records still
' reference, pushes changed order-detail rows to the database, and runs paged scans of orders
' filtered by freight company or sales rep. The methods share the partial class's state: the
' current rowOrders and rowOrdersDetails, the Gx_mode statement type, the dsDefault data source,
' and a set of running-total fields ending in Previous. ProcessLevelOrders wraps the detail pass
' so Gx_mode comes back unchanged afterward. Each lookup opens its own read-only connection and
' closes it before the next one opens. The scan methods leave their open reader in fields and then
' hand off to ScanLoadOrders.
Imports System.Resources
Imports System.Data.SqlClient
Imports Deklarit.Data

Partial Public Class OrdersDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, IOrdersDataAdapter

    ''' <summary>
    ''' Refreshes the current order row by recomputing its totals through the three Get calls and
    ''' then filling each lookup description column from its table by foreign key. A null key gives
    ''' an empty string. A key that matches no row leaves the column holding whatever value it
    ''' already had.
    ''' </summary>
    Private Sub OnDeleteControlsOrders()

        ' The four lookups below share this one reader variable, and each lookup closes it before
        ' the next one assigns it again.
        Dim rdrOrdersRel As IDataReader
        GetOrderTotalWeight(rowOrders.OrderID)
        rowOrders.OrderTotalWeight = rowOrders.OrderTotalWeight
        rowOrders.OrderTotalCost = rowOrders.OrderTotalCost

        GetOrderTotalItemOrdered(rowOrders.OrderID)
        rowOrders.OrderTotalItemOrdered = rowOrders.OrderTotalItemOrdered
        rowOrders.OrderTotalItemPicked = rowOrders.OrderTotalItemPicked

        GetOrderTotalItemPickedWeight(rowOrders.OrderID)
        rowOrders.OrderTotalItemPickedWeight = rowOrders.OrderTotalItemPickedWeight

        ' The Company lookup runs only when the order has a CompanyID, because a null parameter
        ' would match nothing.
        If Not rowOrders.IsCompanyIDNull Then
            Dim conReadOnlyConnection1 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection
            Dim cmdReadOnlyCommand1 As ReadOnlyCommand = _
                conReadOnlyConnection1.GetCommand("SELECT [CompanyName] FROM [Company] (NOLOCK) " & _
                                                  "WHERE [CompanyID] = @CompanyID ", False)
            ' The parameter is added only when the command has none, so a command that already
            ' carries it does not get a duplicate. SetParameter(0, ...) relies on this being the
            ' command's only parameter.
            If cmdReadOnlyCommand1.IDbCommand.Parameters.Count = 0 Then
                cmdReadOnlyCommand1.IDbCommand.Parameters.Add(New SqlParameter("@CompanyID", SqlDbType.Int))
            End If
            cmdReadOnlyCommand1.SetParameter(0, rowOrders("CompanyID"))

            ' Only the first column of the first row is read, since one row is expected per
            ' CompanyID.
            rdrOrdersRel = cmdReadOnlyCommand1.FetchData
            If cmdReadOnlyCommand1.HasMoreRows Then
                rowOrders("CompanyName") = dsDefault.Db.GetString(rdrOrdersRel, 0)
            End If
            ' The reader is closed before the connection is handed back to dsDefault, and this
            ' order holds for every lookup in this file.
            rdrOrdersRel.Close()
            dsDefault.CloseConnection(conReadOnlyConnection1)
        Else
            rowOrders("CompanyName") = ""
        End If

        ' The FreightCompany lookup follows the same pattern as the Company lookup above. A null
        ' FreightCompanyID gives an empty description without touching the database.
        If Not rowOrders.IsFreightCompanyIDNull Then
            Dim conReadOnlyConnection1 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection
            Dim cmdReadOnlyCommand1 As ReadOnlyCommand = _
                conReadOnlyConnection1.GetCommand("SELECT [FreightCompanyDescription] FROM [FreightCompany] (NOLOCK) " & _
                                                  "WHERE [FreightCompanyID] = @FreightCompanyID ", False)
            If cmdReadOnlyCommand1.IDbCommand.Parameters.Count = 0 Then
                cmdReadOnlyCommand1.IDbCommand.Parameters.Add(New SqlParameter("@FreightCompanyID", SqlDbType.Int))
            End If
            cmdReadOnlyCommand1.SetParameter(0, rowOrders("FreightCompanyID"))

            rdrOrdersRel = cmdReadOnlyCommand1.FetchData
            If cmdReadOnlyCommand1.HasMoreRows Then
                rowOrders("FreightCompanyDescription") = dsDefault.Db.GetString(rdrOrdersRel, 0)
            End If
            rdrOrdersRel.Close()
            dsDefault.CloseConnection(conReadOnlyConnection1)
        Else
            rowOrders("FreightCompanyDescription") = ""
        End If

        ' The OrdersLocation lookup follows the same pattern: it fetches the description by key,
        ' or sets an empty string when the key is null.
        If Not rowOrders.IsOrdersLocationIDNull Then
            Dim conReadOnlyConnection1 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection
            Dim cmdReadOnlyCommand1 As ReadOnlyCommand = _
                conReadOnlyConnection1.GetCommand("SELECT [OrdersLocationDescription] FROM [OrdersLocation] (NOLOCK) " & _
                                                  "WHERE [OrdersLocationID] = @OrdersLocationID ", False)
            If cmdReadOnlyCommand1.IDbCommand.Parameters.Count = 0 Then
                cmdReadOnlyCommand1.IDbCommand.Parameters.Add(New SqlParameter("@OrdersLocationID", SqlDbType.Int))
            End If
            cmdReadOnlyCommand1.SetParameter(0, rowOrders("OrdersLocationID"))

            rdrOrdersRel = cmdReadOnlyCommand1.FetchData
            If cmdReadOnlyCommand1.HasMoreRows Then
                rowOrders("OrdersLocationDescription") = dsDefault.Db.GetString(rdrOrdersRel, 0)
            End If
            rdrOrdersRel.Close()
            dsDefault.CloseConnection(conReadOnlyConnection1)
        Else
            rowOrders("OrdersLocationDescription") = ""
        End If

        ' The CreditReason lookup follows the same pattern and is the last of the four description
        ' fills.
        If Not rowOrders.IsCreditReasonIDNull Then
            Dim conReadOnlyConnection1 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection
            Dim cmdReadOnlyCommand1 As ReadOnlyCommand = _
                conReadOnlyConnection1.GetCommand("SELECT [CreditReasonDescription] FROM [CreditReason] (NOLOCK) " & _
                                                  "WHERE [CreditReasonID] = @CreditReasonID ", False)
            If cmdReadOnlyCommand1.IDbCommand.Parameters.Count = 0 Then
                cmdReadOnlyCommand1.IDbCommand.Parameters.Add(New SqlParameter("@CreditReasonID", SqlDbType.Int))
            End If
            cmdReadOnlyCommand1.SetParameter(0, rowOrders("CreditReasonID"))

            rdrOrdersRel = cmdReadOnlyCommand1.FetchData
            If cmdReadOnlyCommand1.HasMoreRows Then
                rowOrders("CreditReasonDescription") = dsDefault.Db.GetString(rdrOrdersRel, 0)
            End If
            rdrOrdersRel.Close()
            dsDefault.CloseConnection(conReadOnlyConnection1)
        Else
            rowOrders("CreditReasonDescription") = ""
        End If

        ' The discounted cost is computed only when both the cost and the discount are non-null,
        ' so cost 150 with discount 20 gives 130. If either value is null,
        ' m_OrderTotalCostWithDiscount is not reset and keeps its earlier value.
        If Not rowOrders.IsOrderTotalCostNull AndAlso _
           Not rowOrders.IsOrderDiscountNull Then _
            m_OrderTotalCostWithDiscount = (rowOrders.OrderTotalCost - _
                                            rowOrders.OrderDiscount)

    End Sub

    ''' <summary>
    ''' Refuses the delete when dependent rows still point at this order. Credits is checked first
    ''' and DeliveryDetails second. The first table that has a match throws, so an order with both
    ''' credits and delivery details reports the Credits exception.
    ''' </summary>
    Private Sub CheckDeleteErrorsOrders()
        Dim rdrOrdersRel As IDataReader

        ' This uses its own read-only connection, which is released on both the throwing path and
        ' the normal path.
        Dim conReadOnlyConnection2 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection
        Dim cmdReadOnlyCommand2 As ReadOnlyCommand = _
            conReadOnlyConnection2.GetCommand("SELECT [CreditID] FROM [Credits] (NOLOCK) " & _
                                              "WHERE [OrderID] = @OrderID ", False)
        If cmdReadOnlyCommand2.IDbCommand.Parameters.Count = 0 Then
            cmdReadOnlyCommand2.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))
        End If
        ' rowOrders must already be the order being deleted, because its OrderID is the only
        ' filter.
        cmdReadOnlyCommand2.SetParameter(0, rowOrders("OrderID"))

        rdrOrdersRel = cmdReadOnlyCommand2.FetchData

        ' Any returned row is enough to block the delete, and no count is taken.
        If cmdReadOnlyCommand2.HasMoreRows Then
            ' The reader and connection are released before the throw, because nothing after the
            ' throw would close them.
            rdrOrdersRel.Close()
            dsDefault.CloseConnection(conReadOnlyConnection2)
            ' The message is the "del" resource string, formatted with the dependent table's name
            ' as its first argument.
            Throw New CreditsInvalidDeleteException(String.Format(resourceManager.GetString("del"), "Credits"))
        End If
        rdrOrdersRel.Close()
        dsDefault.CloseConnection(conReadOnlyConnection2)
        ' The DeliveryDetails check runs only after the Credits check has passed and its
        ' connection has been closed.
        Dim conReadOnlyConnection3 As ReadOnlyConnection = dsDefault.GetReadOnlyConnection
        Dim cmdReadOnlyCommand3 As ReadOnlyCommand = _
            conReadOnlyConnection3.GetCommand("SELECT [DeliveryID], [OrderID] FROM [DeliveryDetails] (NOLOCK) " & _
                                              "WHERE [OrderID] = @OrderID ", False)
        If cmdReadOnlyCommand3.IDbCommand.Parameters.Count = 0 Then
            cmdReadOnlyCommand3.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))
        End If
        cmdReadOnlyCommand3.SetParameter(0, rowOrders("OrderID"))

        rdrOrdersRel = cmdReadOnlyCommand3.FetchData

        ' Finding any delivery detail row for the order blocks the delete in the same way credits
        ' do.
        If cmdReadOnlyCommand3.HasMoreRows Then
            rdrOrdersRel.Close()
            dsDefault.CloseConnection(conReadOnlyConnection3)
            Throw New DeliveryDetailsInvalidDeleteException(String.Format(resourceManager.GetString("del"), "DeliveryDetails"))
        End If
        rdrOrdersRel.Close()
        dsDefault.CloseConnection(conReadOnlyConnection3)

    End Sub

    ''' <summary>
    ''' Applies every pending change to this order's detail rows. Before the loop it restores the
    ''' order totals from the Previous fields. After each processed row it stores the updated totals
    ''' back into those fields, so each detail row's insert, update or delete starts from the totals
    ''' left by the row before it.
    ''' </summary>
    Private Sub ProcessNestedLevelOrdersdetails()

        ' Restoring these six values first makes the pass start from the last saved running totals
        ' rather than from whatever the row currently holds.
        rowOrders.OrderTotalItemPicked = m__OrderTotalItemPickedPrevious
        rowOrders.OrderTotalWeight = m__OrderTotalWeightPrevious
        rowOrders.OrderTotalItemPickedWeight = _
            m__OrderTotalItemPickedWeightPrevious
        rowOrders.OrderTotalCost = m__OrderTotalCostPrevious
        rowOrders.OrderTotalItemOrdered = m__OrderTotalItemOrderedPrevious
        m_OrderTotalCostWithDiscount = m__OrderTotalCostWithDiscountPrevious

        Dim row As DataRow
        ' The loop walks every detail row in the dataset, including rows that belong to other
        ' orders. The condition below picks out this order's rows.
        For Each row In OrdersSet.OrdersDetails
            rowOrdersDetails = CType(row, OrdersDataSet.OrdersDetailsRow)
            ' Rows for which Helpers.IsRowChanged returns False are skipped, and their totals stay
            ' untouched.
            If Helpers.IsRowChanged(rowOrdersDetails) Then
                ' A deleted row is matched through its Original OrderID, because a DataRow in the
                ' Deleted state cannot be read through its current version. Other rows compare
                ' their current OrderID.
                If (Not rowOrdersDetails.RowState = DataRowState.Deleted AndAlso _
                   rowOrdersDetails.OrderID = rowOrders.OrderID) OrElse _
                   (rowOrdersDetails.RowState = DataRowState.Deleted AndAlso _
                   rowOrdersDetails("OrderID", DataRowVersion.Original).Equals( _
                   rowOrders.OrderID)) Then
                    ReadRowOrdersdetails()
                    ' Added rows are inserted. Every other changed row is deleted when _Gxremove89
                    ' is True, or updated otherwise. Gx_mode is set to match the operation before
                    ' each call.
                    If rowOrdersDetails.RowState = DataRowState.Added Then
                        Gx_mode = StatementType.Insert
                        InsertOrdersdetails()
                    Else
                        If _Gxremove89 Then
                            Gx_mode = StatementType.Delete
                            DeleteOrdersdetails()
                        Else
                            Gx_mode = StatementType.Update
                            UpdateOrdersdetails()
                        End If
                    End If
                    ' The totals are saved after each row so the next detail row, or a later call,
                    ' continues from this running state instead of restarting from the values
                    ' restored at the top.
                    m__OrderTotalItemPickedPrevious = _
                        rowOrders.OrderTotalItemPicked
                    m__OrderTotalWeightPrevious = rowOrders.OrderTotalWeight
                    m__OrderTotalItemPickedWeightPrevious = _
                    rowOrders.OrderTotalItemPickedWeight
                    m__OrderTotalCostPrevious = rowOrders.OrderTotalCost
                    m__OrderTotalItemOrderedPrevious = _
                    rowOrders.OrderTotalItemOrdered
                    m__OrderTotalCostWithDiscountPrevious = m_OrderTotalCostWithDiscount
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs the detail pass while keeping the caller's Gx_mode. The detail pass sets Gx_mode to
    ''' Insert, Delete or Update for each row, so without the save and restore the order-level mode
    ''' would be left as whatever the last detail row used.
    ''' </summary>
    Private Sub ProcessLevelOrders()
        sMode14 = Gx_mode
        ProcessNestedLevelOrdersdetails()
        Gx_mode = sMode14
    End Sub

    Private Sub EndLevelOrders()

        If Not Gx_mode = StatementType.Insert Then

        End If

    End Sub

#Region "Select Sub-Routines"
    ''' <summary>
    ''' The connection, command and reader are fields shared by both scan methods. They stay open
    ''' after the scan method returns so that ScanLoadOrders, called at the end of each scan, can
    ''' read from them.
    ''' </summary>
    Private Dim connOrdersSelect5 As ReadOnlyConnection
    Private Dim cmOrdersSelect5 As ReadOnlyCommand
    Private Dim OrdersSelect5 As IDataReader
    ''' <summary>
    ''' Starts a scan of orders that have the current row's FreightCompanyID, ordered by OrderID,
    ''' with optional paging. A negative maxRows means no limit and ignores startRow. The joins fill
    ''' the four description columns, giving NULL when a key has no match.
    ''' </summary>
    Private Sub ScanByFreightCompanyID(ByVal startRow As Integer, ByVal maxRows As Integer)

        connOrdersSelect5 = dsDefault.GetReadOnlyConnection
        ' The first page uses a plain TOP. Later pages use a nested NOT IN query. The unlimited
        ' case uses neither.
        If maxRows >= 0 Then
            If startRow = 0 Then
                ' With startRow 0 and maxRows 25, this returns the 25 lowest OrderIDs for the
                ' freight company. With maxRows 0 it returns no rows.
                scmdbuf = "SELECT TOP " & maxRows.ToString & _
                          "  T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], T1.[OrderDelivery]," & _
                          " T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], T1.[OrderSlip]," & _
                          " T1.[OrderLocked], T1.[OrderHalfPackaged], T1.[OrderPackaged], " & _
                          "T1.[OrderPickup], T2.[CompanyName], T3.[FreightCompanyDescription], " & _
                          "T4.[OrdersLocationDescription], T5.[CreditReasonDescription]," & _
                          " T1.[CreditInvoiceNum], T1.[CreditNote], T1.[OrderNo], T1.[OrderedDate]," & _
                          " T1.[OrderInstructions], T1.[OrderCartonCount], T1.[OrderHookCount]," & _
                          " T1.[OrderCheckoutDate], T1.[OrderAccountID], T1.[OrderInactive]," & _
                          " T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID," & _
                          " T1.[CompanyID], T1.[OrdersLocationID], T1.[CreditReasonID], " & _
                          "T1.[FreightCompanyID] FROM (((([Orders] T1 (NOLOCK)" & _
                          " LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID])" & _
                          " LEFT JOIN [FreightCompany] T3 (NOLOCK)" & _
                          " ON T3.[FreightCompanyID] = T1.[FreightCompanyID])" & _
                          " LEFT JOIN [OrdersLocation] T4 (NOLOCK)" & _
                          " ON T4.[OrdersLocationID] = T1.[OrdersLocationID])" & _
                          " LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] =" & _
                          " T1.[CreditReasonID]) WHERE T1.[FreightCompanyID] = @FreightCompanyID ORD" & _
                          "ER BY T1.[OrderID]"

            Else
                ' Later pages skip the first startRow OrderIDs with an inner TOP startRow in a NOT
                ' IN, take the next TOP maxRows, and then fetch the full columns for those IDs.
                ' For example, startRow 20 and maxRows 10 returns the 21st through 30th orders by
                ' OrderID.
                scmdbuf = "SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], " & _
                          "T1.[OrderDelivery], T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted]" & _
                          ", T1.[OrderSlip], T1.[OrderLocked], T1.[OrderHalfPackaged], T1.[OrderPacka" & _
                          "ged], T1.[OrderPickup], T2.[CompanyName], T3.[FreightCompanyDescription]," & _
                          " T4.[OrdersLocationDescription], T5.[CreditReasonDescription], " & _
                          "T1.[CreditInvoiceNum], T1.[CreditNote], T1.[OrderNo]," & _
                          " T1.[OrderedDate], T1.[OrderInstructions], T1.[OrderCartonCount]," & _
                          " T1.[OrderHookCount], T1.[OrderCheckoutDate], T1.[OrderAccountID]," & _
                          " T1.[OrderInactive], T1.[OrderLockDateTime], T1.[EmployeeID]," & _
                          " T1.[SalesRepID] AS SalesRepID, T1.[CompanyID], T1.[OrdersLocationID], " & _
                          "T1.[CreditReasonID], T1.[FreightCompanyID] FROM (((([Orders] T1 (NOLOCK)" & _
                          " LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID])" & _
                          " LEFT JOIN [FreightCompany] T3 (NOLOCK)" & _
                          " ON T3.[FreightCompanyID] = T1.[FreightCompanyID])" & _
                          " LEFT JOIN [OrdersLocation] T4 (NOLOCK)" & _
                          " ON T4.[OrdersLocationID] = T1.[OrdersLocationID])" & _
                          " LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] =" & _
                          " T1.[CreditReasonID]) WHERE T1.[OrderID] IN ( SELECT TOP " & maxRows.ToString & _
                          " T1.[OrderID]  FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] " & _
                          "T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN " & _
                          "[FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] =" & _
                          " T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK)" & _
                          " ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason]" & _
                          " T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE " & _
                          "T1.[FreightCompanyID] = @FreightCompanyID AND T1.[OrderID] NOT IN ( SELECT " & _
                          "TOP " & startRow.ToString
                ' This continuation finishes the innermost TOP startRow subquery. Its ORDER BY
                ' must match the outer ones, or the skipped set and the returned set could
                ' overlap.
                scmdbuf = scmdbuf & " T1.[OrderID]  FROM (((([Orders] T1 (NOLOCK)" & _
                          " LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID])" & _
                          " LEFT JOIN [FreightCompany] T3 (NOLOCK)" & _
                          " ON T3.[FreightCompanyID] = T1.[FreightCompanyID])" & _
                          " LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] =" & _
                          " T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON " & _
                          "T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[FreightCompanyID] = @" & _
                          "FreightCompanyID ORDER BY T1.[OrderID]) ORDER BY T1.[OrderID]) ORDER BY " & _
                          "T1.[OrderID]"
            End If
        Else
            ' With no row limit, the query returns every order for the freight company, still
            ' ordered by OrderID.
            scmdbuf = "SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], " & _
                      "T1.[OrderDelivery], T1.[OrderExported], T1.[OrderReady], T" & _
                      "1.[OrderPrinted], T1.[OrderSlip], T1.[OrderLocked], T1.[" & _
                      "OrderHalfPackaged], T1.[OrderPackaged], T1.[OrderPickup]" & _
                      ", T2.[CompanyName], T3.[FreightCompanyDescription], T4.[" & _
                      "OrdersLocationDescription], T5.[CreditReasonDescription]" & _
                      ", T1.[CreditInvoiceNum], T1.[CreditNote], T1.[OrderNo], " & _
                      "T1.[OrderedDate], T1.[OrderInstructions], T1.[OrderCarto" & _
                      "nCount], T1.[OrderHookCount], T1.[OrderCheckoutDate], T1" & _
                      ".[OrderAccountID], T1.[OrderInactive], T1.[OrderLockDate" & _
                      "Time], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, T" & _
                      "1.[CompanyID], T1.[OrdersLocationID], T1.[CreditReasonID" & _
                      "], T1.[FreightCompanyID] FROM (((([Orders] T1 (NOLOCK) L" & _
                      "EFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[Co" & _
                      "mpanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[F" & _
                      "reightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [Orde" & _
                      "rsLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[Or" & _
                      "dersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON " & _
                      "T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[Freig" & _
                      "htCompanyID] = @FreightCompanyID ORDER BY T1.[OrderID] "
        End If
        ' All three query shapes use only @FreightCompanyID, so one parameter at index 0 covers
        ' them. The paging values are written into the SQL text as integers.
        cmOrdersSelect5 = connOrdersSelect5.GetCommand(scmdbuf, False)
        If cmOrdersSelect5.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect5.IDbCommand.Parameters.Add(New SqlParameter("@FreightCompanyID", SqlDbType.Int))
        End If
        ' The filter value comes from rowOrders, which must hold the wanted FreightCompanyID
        ' before this call.
        cmOrdersSelect5.SetParameter(0, rowOrders("FreightCompanyID"))

        ' RcdFound14 is reset to 0 before ScanLoadOrders consumes the reader that was left open in
        ' OrdersSelect5.
        OrdersSelect5 = cmOrdersSelect5.FetchData
        RcdFound14 = 0
        ScanLoadOrders()
    End Sub
    ''' <summary>
    ''' Works the same way as ScanByFreightCompanyID but filters on SalesRepID. It shares the same
    ''' connection, command and reader fields, so the two scans must not be open at the same time.
    ''' </summary>
    Private Sub ScanBySalesRepID(ByVal startRow As Integer, ByVal maxRows As Integer)

        connOrdersSelect5 = dsDefault.GetReadOnlyConnection
        If maxRows >= 0 Then
            If startRow = 0 Then
                ' The first page takes the TOP maxRows orders for the sales rep by OrderID, and
                ' maxRows 0 returns nothing.
                scmdbuf = "SELECT TOP " & maxRows.ToString & _
                          "  T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], T1.[OrderDelivery]," & _
                          " T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], T1.[OrderSlip]," & _
                          " T1.[OrderLocked], T1.[OrderHalfPackaged], T1.[OrderPackaged], " & _
                          "T1.[OrderPickup], T2.[CompanyName], T3.[FreightCompanyDescription], " & _
                          "T4.[OrdersLocationDescription], T5.[CreditReasonDescription]," & _
                          " T1.[CreditInvoiceNum], T1.[CreditNote], T1.[OrderNo], T1.[OrderedDate]," & _
                          " T1.[OrderInstructions], T1.[OrderCartonCount], T1.[OrderHookCount]," & _
                          " T1.[OrderCheckoutDate], T1.[OrderAccountID], T1.[OrderInactive]," & _
                          " T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID," & _
                          " T1.[CompanyID], T1.[OrdersLocationID], T1.[CreditReasonID], " & _
                          "T1.[FreightCompanyID] FROM (((([Orders] T1 (NOLOCK)" & _
                          " LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID])" & _
                          " LEFT JOIN [FreightCompany] T3 (NOLOCK)" & _
                          " ON T3.[FreightCompanyID] = T1.[FreightCompanyID])" & _
                          " LEFT JOIN [OrdersLocation] T4 (NOLOCK)" & _
                          " ON T4.[OrdersLocationID] = T1.[OrdersLocationID])" & _
                          " LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] =" & _
                          " T1.[CreditReasonID]) WHERE T1.[SalesRepID] = @SalesRepID ORDER BY T1.[Orde" & _
                          "rID]"
            Else
                ' A later page excludes the first startRow OrderIDs for the sales rep and then
                ' keeps the next maxRows. For example, startRow 50 and maxRows 25 gives the 51st
                ' through 75th orders.
                scmdbuf = "SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], " & _
                          "T1.[OrderDelivery], T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted]" & _
                          ", T1.[OrderSlip], T1.[OrderLocked], T1.[OrderHalfPackaged], T1.[OrderPacka" & _
                          "ged], T1.[OrderPickup], T2.[CompanyName], T3.[FreightCompanyDescription]," & _
                          " T4.[OrdersLocationDescription], T5.[CreditReasonDescription], " & _
                          "T1.[CreditInvoiceNum], T1.[CreditNote], T1.[OrderNo]," & _
                          " T1.[OrderedDate], T1.[OrderInstructions], T1.[OrderCartonCount]," & _
                          " T1.[OrderHookCount], T1.[OrderCheckoutDate], T1.[OrderAccountID]," & _
                          " T1.[OrderInactive], T1.[OrderLockDateTime], T1.[EmployeeID]," & _
                          " T1.[SalesRepID] AS SalesRepID, T1.[CompanyID], T1.[OrdersLocationID], " & _
                          "T1.[CreditReasonID], T1.[FreightCompanyID] FROM (((([Orders] T1 (NOLOCK)" & _
                          " LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID])" & _
                          " LEFT JOIN [FreightCompany] T3 (NOLOCK)" & _
                          " ON T3.[FreightCompanyID] = T1.[FreightCompanyID])" & _
                          " LEFT JOIN [OrdersLocation] T4 (NOLOCK)" & _
                          " ON T4.[OrdersLocationID] = T1.[OrdersLocationID])" & _
                          " LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] =" & _
                          " T1.[CreditReasonID]) WHERE T1.[OrderID] IN ( SELECT TOP " & maxRows.ToString & _
                          " T1.[OrderID]  FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] " & _
                          "T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN " & _
                          "[FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] =" & _
                          " T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK)" & _
                          " ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason]" & _
                          " T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE " & _
                          "T1.[SalesRepID] = @SalesRepID AND T1.[OrderID] NOT IN ( SELECT TOP " & _
                          startRow.ToString
                ' This continuation closes both nested subqueries, and each one is ordered by
                ' OrderID so the pages stay consistent with each other.
                scmdbuf = scmdbuf & " T1.[OrderID]  FROM (((([Orders] T1 (NOLOCK)" & _
                          " LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID])" & _
                          " LEFT JOIN [FreightCompany] T3 (NOLOCK)" & _
                          " ON T3.[FreightCompanyID] = T1.[FreightCompanyID])" & _
                          " LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] =" & _
                          " T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON " & _
                          "T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[SalesRepID] = @" & _
                          "SalesRepID ORDER BY T1.[OrderID]) ORDER BY T1.[OrderID]) ORDER BY " & _
                          "T1.[OrderID]"
            End If
        Else
            ' A negative maxRows returns every order for the sales rep, ignoring startRow.
            scmdbuf = "SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], " & _
                      "T1.[OrderDelivery], T1.[OrderExported], T1.[OrderReady], T" & _
                      "1.[OrderPrinted], T1.[OrderSlip], T1.[OrderLocked], T1.[" & _
                      "OrderHalfPackaged], T1.[OrderPackaged], T1.[OrderPickup]" & _
                      ", T2.[CompanyName], T3.[FreightCompanyDescription], T4.[" & _
                      "OrdersLocationDescription], T5.[CreditReasonDescription]" & _
                      ", T1.[CreditInvoiceNum], T1.[CreditNote], T1.[OrderNo], " & _
                      "T1.[OrderedDate], T1.[OrderInstructions], T1.[OrderCarto" & _
                      "nCount], T1.[OrderHookCount], T1.[OrderCheckoutDate], T1" & _
                      ".[OrderAccountID], T1.[OrderInactive], T1.[OrderLockDate" & _
                      "Time], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, T" & _
                      "1.[CompanyID], T1.[OrdersLocationID], T1.[CreditReasonID" & _
                      "], T1.[FreightCompanyID] FROM (((([Orders] T1 (NOLOCK) L" & _
                      "EFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[Co" & _
                      "mpanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[F" & _
                      "reightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [Orde" & _
                      "rsLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[Or" & _
                      "dersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON " & _
                      "T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[Sale" & _
                      "sRepID] = @SalesRepID ORDER BY T1.[OrderID] "
        End If
        cmOrdersSelect5 = connOrdersSelect5.GetCommand(scmdbuf, False)
        If cmOrdersSelect5.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect5.IDbCommand.Parameters.Add(New SqlParameter("@SalesRepID", SqlDbType.Int))
        End If
        ' The sales rep filter is read from rowOrders("SalesRepID"), so the caller sets it on the
        ' current row before scanning.
        cmOrdersSelect5.SetParameter(0, rowOrders("SalesRepID"))

        OrdersSelect5 = cmOrdersSelect5.FetchData
        ' As in the freight company scan, the found count is cleared before ScanLoadOrders reads
        ' the rows.
        RcdFound14 = 0
        ScanLoadOrders()
    End Sub
#End Region

End Class
