' Loads orders from the database into the OrdersSet dataset one reader row at a time, and works
' out per-order totals from detail lines. A scan step builds and runs a SELECT on Orders joined to
' four lookup tables. It copies the current reader row into the shared rowOrders row and sets
' RcdFound14 to 1 while rows remain. The load loop then adds each row, creates a fresh one and
' advances the reader until rows run out or maxRows is reached, then closes the reader and
' connection. Detail rows follow the same start, load, next and end pattern through
' rowOrdersDetails and RcdFound22, while the total helpers each open their own read-only
' connection to sum detail columns into rowOrders.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports Deklarit.Data


Partial Public Class OrdersDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter
	Implements IOrdersDataAdapter

	''' <summary>
	''' Builds the order query for one page and opens a reader on it. With maxRows &gt;= 0 and
	''' startRow 0 it takes the first maxRows orders by OrderID. With startRow above 0 it pages by
	''' exclusion: startRow 20 and maxRows 10 select the first 10 OrderIDs not among the first 20,
	''' so rows 21 to 30 in OrderID order. A negative maxRows returns every order. The column order
	''' in every branch fixes the ordinals read in ScanLoadOrders.
	''' </summary>
	Private Sub ScanStartOrders(ByVal startRow As Integer, ByVal maxRows As Integer)
		connOrdersSelect5 = dsDefault.GetReadOnlyConnection()

		If maxRows >= 0 Then
			If (startRow = 0) Then
				scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], " +
				" T1.[OrderDelivery], T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], " +
				" T1.[OrderSlip], T1.[OrderLocked], T1.[OrderHalfPackaged], " +
				" T1.[OrderPackaged], T1.[OrderPickup], T2.[CompanyName], " +
				" T3.[FreightCompanyDescription], T4.[OrdersLocationDescription], T5.[CreditReasonDescription], " +
				" T1.[CreditInvoiceNum], T1.[CreditNote], T1.[OrderNo], T1.[OrderedDate], T1.[OrderInstructions], " +
				" T1.[OrderCartonCount], T1.[OrderHookCount], T1.[OrderCheckoutDate], T1.[OrderAccountID], " +
				" T1.[OrderInactive], T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, " +
				" T1.[CompanyID], T1.[OrdersLocationID], T1.[CreditReasonID], T1.[FreightCompanyID]  " +
				" FROM (((([Orders] T1 (NOLOCK)  LEFT JOIN [Company] T2 (NOLOCK)  ON T2.[CompanyID] = T1.[CompanyID])  " +
				" LEFT JOIN [FreightCompany] T3 (NOLOCK)  ON T3.[FreightCompanyID] = T1.[FreightCompanyID])  " +
				" LEFT JOIN [OrdersLocation] T4 (NOLOCK)  ON T4.[OrdersLocationID] = T1.[OrdersLocationID])  " +
				" LEFT JOIN [CreditReason] T5 (NOLOCK)  ON T5.[CreditReasonID] = T1.[CreditReasonID]) " +
				" ORDER BY T1.[OrderID]"
			Else
				' The outer query keeps the full column list and joins, and the two nested
				' subqueries pick only OrderIDs, so the page is chosen by key before any wide row
				' is read.
				scmdbuf = "SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], " +
				" T1.[OrderDelivery], T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted], " +
				" T1.[OrderSlip], T1.[OrderLocked], T1.[OrderHalfPackaged], " +
				" T1.[OrderPackaged], T1.[OrderPickup], T2.[CompanyName], " +
				" T3.[FreightCompanyDescription], T4.[OrdersLocationDescription], T5.[CreditReasonDescription], " +
				" T1.[CreditInvoiceNum], T1.[CreditNote], T1.[OrderNo], T1.[OrderedDate], T1.[OrderInstructions], " +
				" T1.[OrderCartonCount], T1.[OrderHookCount], T1.[OrderCheckoutDate], T1.[OrderAccountID], " +
				" T1.[OrderInactive], T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, " +
				" T1.[CompanyID], T1.[OrdersLocationID], T1.[CreditReasonID], T1.[FreightCompanyID] " +
				" FROM (((([Orders] T1 (NOLOCK)  LEFT JOIN [Company] T2 (NOLOCK)  " +
				" ON T2.[CompanyID] = T1.[CompanyID])  " +
				" LEFT JOIN [FreightCompany] T3 (NOLOCK)  ON T3.[FreightCompanyID] = T1.[FreightCompanyID])  " +
				" LEFT JOIN [OrdersLocation] T4 (NOLOCK)  ON T4.[OrdersLocationID] = T1.[OrdersLocationID])  " +
				" LEFT JOIN [CreditReason] T5 (NOLOCK)  ON T5.[CreditReasonID] = T1.[CreditReasonID]) " +
				" WHERE T1.[OrderID] IN ( " +
				" SELECT TOP " + maxRows.ToString() + " T1.[OrderID]  FROM (((([Orders] T1 (NOLOCK)  " +
				" LEFT JOIN [Company] T2 (NOLOCK)  ON T2.[CompanyID] = T1.[CompanyID]) " +
				" LEFT JOIN [FreightCompany] T3 (NOLOCK)  ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) " +
				" LEFT JOIN [OrdersLocation] T4 (NOLOCK)  ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) " +
				" LEFT JOIN [CreditReason] T5 (NOLOCK)  ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[OrderID] NOT IN ( " +
				" SELECT TOP " + startRow.ToString()
				scmdbuf = scmdbuf + " T1.[OrderID]  FROM (((([Orders] T1 (NOLOCK)  " +
				" LEFT JOIN [Company] T2 (NOLOCK)  ON T2.[CompanyID] = T1.[CompanyID]) " +
				" LEFT JOIN [FreightCompany] T3 (NOLOCK)  ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) " +
				" LEFT JOIN [OrdersLocation] T4 (NOLOCK)  ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) " +
				" LEFT JOIN [CreditReason] T5 (NOLOCK)  ON T5.[CreditReasonID] = T1.[CreditReasonID]) " +
				" ORDER BY T1.[OrderID]) " +
				" ORDER BY T1.[OrderID]) " +
				" ORDER BY T1.[OrderID]"
			End If
		Else
			scmdbuf = "SELECT T1.[OrderID], T1.[OrderDiscount], T1.[OrderNote], " +
			" T1.[OrderDelivery], T1.[OrderExported], T1.[OrderReady], T1.[OrderPrinted]," +
			" T1.[OrderSlip], T1.[OrderLocked], T1.[OrderHalfPackaged], " +
			" T1.[OrderPackaged], T1.[OrderPickup], T2.[CompanyName], " +
			" T3.[FreightCompanyDescription], T4.[OrdersLocationDescription], T5.[CreditReasonDescription], " +
			" T1.[CreditInvoiceNum], T1.[CreditNote], T1.[OrderNo], T1.[OrderedDate]," +
			" T1.[OrderInstructions], T1.[OrderCartonCount], T1.[OrderHookCount], " +
			" T1.[OrderCheckoutDate], T1.[OrderAccountID], T1.[OrderInactive], " +
			" T1.[OrderLockDateTime], T1.[EmployeeID], T1.[SalesRepID] AS SalesRepID, " +
			" T1.[CompanyID], T1.[OrdersLocationID], T1.[CreditReasonID], T1.[FreightCompanyID] " +
			" FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) " +
			" LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) " +
			" LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) " +
			" LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) " +
			" ORDER BY T1.[OrderID] "
		End If

		cmOrdersSelect5 = connOrdersSelect5.GetCommand(scmdbuf, False)
		OrdersSelect5 = cmOrdersSelect5.FetchData()
		' Reset first so it stays 0 when the query returns nothing; ScanLoadOrders sets it to 1
		' only when HasMoreRows is true after FetchData.
		RcdFound14 = 0
		ScanLoadOrders()

	End Sub
	''' <summary>
	''' Advances the reader and stores Read's result in HasMoreRows before reloading; at end of data
	''' RcdFound14 stays 0, which ends the loop in LoadDataOrders.
	''' </summary>
	Private Sub ScanNextOrders()

				cmOrdersSelect5.HasMoreRows = OrdersSelect5.Read()
				RcdFound14 = 0
		 ScanLoadOrders()
	End Sub

	''' <summary>
	''' Copies the current reader row into rowOrders by ordinal, 0 to 32, matching the SELECT lists
	''' in ScanStartOrders, so adding or reordering a column there means changing these indexes.
	''' Gx_mode is set to Select, and AfterConfirmOrders passes that mode on with the row.
	''' </summary>
	Private Sub ScanLoadOrders()
		Gx_mode = StatementType.Select
					If cmOrdersSelect5.HasMoreRows Then
							RcdFound14 = 1
							rowOrders("OrderID") = dsDefault.Db.GetInt32(OrdersSelect5, 0)
							rowOrders("OrderDiscount") = dsDefault.Db.GetDecimal(OrdersSelect5, 1)
							rowOrders("OrderNote") = dsDefault.Db.GetString(OrdersSelect5, 2)
							rowOrders("OrderDelivery") = dsDefault.Db.GetBoolean(OrdersSelect5, 3)
							rowOrders("OrderExported") = dsDefault.Db.GetBoolean(OrdersSelect5, 4)
							rowOrders("OrderReady") = dsDefault.Db.GetBoolean(OrdersSelect5, 5)
							rowOrders("OrderPrinted") = dsDefault.Db.GetBoolean(OrdersSelect5, 6)
							rowOrders("OrderSlip") = dsDefault.Db.GetBoolean(OrdersSelect5, 7)
							rowOrders("OrderLocked") = dsDefault.Db.GetBoolean(OrdersSelect5, 8)
							rowOrders("OrderHalfPackaged") = dsDefault.Db.GetBoolean(OrdersSelect5, 9)
							rowOrders("OrderPackaged") = dsDefault.Db.GetBoolean(OrdersSelect5, 10)
							rowOrders("OrderPickup") = dsDefault.Db.GetBoolean(OrdersSelect5, 11)
							rowOrders("CompanyName") = dsDefault.Db.GetString(OrdersSelect5, 12)
							rowOrders("FreightCompanyDescription") = dsDefault.Db.GetString(OrdersSelect5, 13)
							rowOrders("OrdersLocationDescription") = dsDefault.Db.GetString(OrdersSelect5, 14)
							rowOrders("CreditReasonDescription") = dsDefault.Db.GetString(OrdersSelect5, 15)
							rowOrders("CreditInvoiceNum") = dsDefault.Db.GetString(OrdersSelect5, 16)
							rowOrders("CreditNote") = dsDefault.Db.GetString(OrdersSelect5, 17)
							rowOrders("OrderNo") = dsDefault.Db.GetString(OrdersSelect5, 18)
							rowOrders("OrderedDate") = dsDefault.Db.GetDateTime(OrdersSelect5, 19)
							rowOrders("OrderInstructions") = dsDefault.Db.GetString(OrdersSelect5, 20)
							rowOrders("OrderCartonCount") = dsDefault.Db.GetInt32(OrdersSelect5, 21)
							rowOrders("OrderHookCount") = dsDefault.Db.GetInt32(OrdersSelect5, 22)
							rowOrders("OrderCheckoutDate") = dsDefault.Db.GetDateTime(OrdersSelect5, 23)
							rowOrders("OrderAccountID") = dsDefault.Db.GetString(OrdersSelect5, 24)
							rowOrders("OrderInactive") = dsDefault.Db.GetBoolean(OrdersSelect5, 25)
							rowOrders("OrderLockDateTime") = dsDefault.Db.GetDateTime(OrdersSelect5, 26)
							rowOrders("EmployeeID") = dsDefault.Db.GetInt32(OrdersSelect5, 27)
							rowOrders("SalesRepID") = dsDefault.Db.GetInt32(OrdersSelect5, 28)
							rowOrders("CompanyID") = dsDefault.Db.GetInt32(OrdersSelect5, 29)
							rowOrders("OrdersLocationID") = dsDefault.Db.GetInt32(OrdersSelect5, 30)
							rowOrders("CreditReasonID") = dsDefault.Db.GetInt32(OrdersSelect5, 31)
							rowOrders("FreightCompanyID") = dsDefault.Db.GetInt32(OrdersSelect5, 32)
							rowOrders("CompanyName") = dsDefault.Db.GetString(OrdersSelect5, 12)
							rowOrders("FreightCompanyDescription") = dsDefault.Db.GetString(OrdersSelect5, 13)
							rowOrders("OrdersLocationDescription") = dsDefault.Db.GetString(OrdersSelect5, 14)
							rowOrders("CreditReasonDescription") = dsDefault.Db.GetString(OrdersSelect5, 15)
					End If

	End Sub

	''' <summary>
	''' Closes the reader before handing its connection back; LoadDataOrders calls this once after
	''' its loop, also when no order was found.
	''' </summary>
	Private Sub ScanEndOrders()

		OrdersSelect5.Close()
		dsDefault.CloseConnection(connOrdersSelect5)

	End Sub

	''' <summary>
	''' Raises OrdersUpdating with the current row and whatever mode Gx_mode holds at that moment.
	''' </summary>
	Private Sub AfterConfirmOrders()

		OnOrdersUpdating(New OrdersEventArgs(rowOrders, Gx_mode))

	End Sub

	''' <summary>
	''' NewOrdersRow gives a row with the table's schema that is not yet in the table, so each
	''' loaded order gets its own row object.
	''' </summary>
	Private Sub CreateNewRowOrders()
		rowOrders = OrdersSet.Orders.NewOrdersRow()
	End Sub


	''' <summary>
	''' Order matters: the row must exist before the scan copies the first record into it, and the
	''' reader must be open before LoadDataOrders walks it.
	''' </summary>
	Private Sub LoadChildOrders(ByVal startRow As Integer, ByVal maxRows As Integer)

		CreateNewRowOrders()
		ScanStartOrders(startRow, maxRows)
		LoadDataOrders(maxRows)

	End Sub

	''' <summary>
	''' Walks the open reader, turning each current record into a row. The counter stops the loop at
	''' maxRows, but a negative maxRows never equals it, so every remaining record loads. For
	''' example, with maxRows 2 the records at counter 0 and 1 load, then counter 2 ends the loop.
	''' BeginLoadData and EndLoadData on both tables suspend notifications, index upkeep and
	''' constraint checks for the batch, and EndLoadData checks constraints again.
	''' </summary>
	Private Sub LoadDataOrders(ByVal maxRows As Integer)

		OrdersSet.OrdersDetails.BeginLoadData()
		OrdersSet.Orders.BeginLoadData()

		Dim _counter As Integer = 0
		If Not (RcdFound14 = 0) Then
			' Copies the current record into rowOrders once more before the first LoadRowOrders.
			ScanLoadOrders()
			While (Not (RcdFound14 = 0) AndAlso Not (_counter = maxRows))
				LoadRowOrders()
				CreateNewRowOrders()
				ScanNextOrders()
				_counter += 1
			End While
		End If

		ScanEndOrders()
		OrdersSet.OrdersDetails.EndLoadData()
		OrdersSet.Orders.EndLoadData()

	End Sub


	''' <summary>
	''' Each LoadBy method pairs its filtered scan with the shared LoadDataOrders loop, so paging,
	''' row limits and closing behave the same for every filter.
	''' </summary>
	Private Sub LoadByEmployeeID(ByVal startRow As Integer, ByVal maxRows As Integer)
		ScanByEmployeeID(startRow, maxRows)
		LoadDataOrders(maxRows)
	End Sub
	Private Sub LoadByCompanyID(ByVal startRow As Integer, ByVal maxRows As Integer)
		ScanByCompanyID(startRow, maxRows)
		LoadDataOrders(maxRows)
	End Sub
	Private Sub LoadByOrdersLocationID(ByVal startRow As Integer, ByVal maxRows As Integer)
		ScanByOrdersLocationID(startRow, maxRows)
		LoadDataOrders(maxRows)
	End Sub
	Private Sub LoadByCreditReasonID(ByVal startRow As Integer, ByVal maxRows As Integer)
		ScanByCreditReasonID(startRow, maxRows)
		LoadDataOrders(maxRows)
	End Sub
	Private Sub LoadBySalesRepID(ByVal startRow As Integer, ByVal maxRows As Integer)
		ScanBySalesRepID(startRow, maxRows)
		LoadDataOrders(maxRows)
	End Sub
	Private Sub LoadByFreightCompanyID(ByVal startRow As Integer, ByVal maxRows As Integer)
		ScanByFreightCompanyID(startRow, maxRows)
		LoadDataOrders(maxRows)

	End Sub


    ''' <summary>
    ''' The current order's OrderID is copied in so the new detail row belongs to that order;
    ''' rowOrders must already hold it.
    ''' </summary>
    Private Sub CreateNewRowOrdersdetails()
        rowOrdersDetails = OrdersSet.OrdersDetails.NewOrdersDetailsRow()
        rowOrdersDetails.OrderID = rowOrders.OrderID
    End Sub


    Private Sub LoadChildOrdersdetails()

        CreateNewRowOrdersdetails()
        ScanStartOrdersdetails()
        LoadDataOrdersdetails()

    End Sub


    ''' <summary>
    ''' Loops while RcdFound22 is nonzero, with no row limit unlike the order loop;
    ''' ScanEndOrdersdetails runs afterwards even when no detail row was found.
    ''' </summary>
    Private Sub LoadDataOrdersdetails()

        While (Not (RcdFound22 = 0))
            StandaloneModalOrdersdetails()
            LoadRowOrdersdetails()
            CreateNewRowOrdersdetails()
            ScanNextOrdersdetails()
        End While

        ScanEndOrdersdetails()

    End Sub


    ''' <summary>
    ''' For example, OrderTotalCost 150.00 and OrderDiscount 20.00 give 130.00. OrderTotalCost is
    ''' filled by GetOrderTotalWeight, so that call has to come first for the same order.
    ''' </summary>
    Private Sub AddRowOrders()

        ' A loaded order carries its cost after discount, worked out from the totals just read.
        If Not rowOrders.IsOrderTotalCostNull() AndAlso Not rowOrders.IsOrderDiscountNull() Then
            m_OrderTotalCostWithDiscount = rowOrders.OrderTotalCost - rowOrders.OrderDiscount
        End If
        rowOrders.OrderTotalCostWithDiscount = m_OrderTotalCostWithDiscount
        OrdersSet.Orders.AddOrdersRow(rowOrders)

    End Sub

    ''' <summary>
    ''' Sums OrderItemWeight of the order's detail lines into OrderTotalItemPickedWeight, starting
    ''' from 0 so repeated calls do not add up. The local connection and command hide the class
    ''' fields of the same name, so the main orders reader keeps its connection and position.
    ''' </summary>
    Private Sub GetOrderTotalItemPickedWeight(ByVal OrderID As Integer)
        rowOrders.OrderTotalItemPickedWeight = 0


        Dim reader As IDataReader
        Dim connOrdersSelect5 As ReadOnlyConnection
        Dim cmOrdersSelect5 As ReadOnlyCommand


        connOrdersSelect5 = dsDefault.GetReadOnlyConnection()
        cmOrdersSelect5 = connOrdersSelect5.GetCommand("SELECT [OrderID], [ProductID], [OrderItemWeight] FROM [OrdersDetails] (NOLOCK) WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
        ' Adding the parameter only when the collection is empty keeps exactly one, so index 0 in
        ' SetParameter is @OrderID.
        If cmOrdersSelect5.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If
        cmOrdersSelect5.SetParameter(0, OrderID)
        reader = cmOrdersSelect5.FetchData()
        ' Stops at end of data or at the first row of another OrderID, relying on HasMoreRows
        ' being set for the first row by FetchData.
        While (cmOrdersSelect5.HasMoreRows AndAlso reader.GetInt32(0) = OrderID)
            rowOrders.OrderTotalItemPickedWeight += reader.GetDecimal(2)
            cmOrdersSelect5.HasMoreRows = reader.Read()
        End While

        reader.Close()
        dsDefault.CloseConnection(connOrdersSelect5)
    End Sub

    ''' <summary>
    ''' OrderTotalItemOrdered sums ItemQuantity (column 3) and OrderTotalItemPicked sums
    ''' OrderItemQuantity (column 2), both reset to 0 first, over the same filtered detail rows.
    ''' </summary>
    Private Sub GetOrderTotalItemOrdered(ByVal OrderID As Integer)
        rowOrders.OrderTotalItemOrdered = 0
        rowOrders.OrderTotalItemPicked = 0

        Dim reader As IDataReader
        Dim connOrdersSelect5 As ReadOnlyConnection
        Dim cmOrdersSelect5 As ReadOnlyCommand


        connOrdersSelect5 = dsDefault.GetReadOnlyConnection()

        cmOrdersSelect5 = connOrdersSelect5.GetCommand("SELECT [OrderID], [ProductID], [OrderItemQuantity], [ItemQuantity] FROM [OrdersDetails] (NOLOCK) WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
        If cmOrdersSelect5.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If
        cmOrdersSelect5.SetParameter(0, OrderID)
        reader = cmOrdersSelect5.FetchData()

        While (cmOrdersSelect5.HasMoreRows AndAlso reader.GetInt32(0) = OrderID)
            rowOrders.OrderTotalItemOrdered += reader.GetDecimal(3)
            rowOrders.OrderTotalItemPicked += reader.GetDecimal(2)
            cmOrdersSelect5.HasMoreRows = reader.Read()
        End While

        reader.Close()
        dsDefault.CloseConnection(connOrdersSelect5)
    End Sub

    ''' <summary>
    ''' For each line the price is ItemUnitPrice times OrderItemQuantity, or times OrderItemWeight
    ''' when OrderItemWeightBased is true. For example, 3 units at 4.50 give 13.50 and a
    ''' weight-based line of 2.5 at 4.00 gives 10.00, so OrderTotalCost is 23.50. OrderTotalWeight
    ''' adds every line's weight whatever the flag.
    ''' </summary>
    Private Sub GetOrderTotalWeight(ByVal OrderID As Integer)
        rowOrders.OrderTotalWeight = 0
        rowOrders.OrderTotalCost = 0

        Dim reader As IDataReader
        Dim connOrdersSelect5 As ReadOnlyConnection
        Dim cmOrdersSelect5 As ReadOnlyCommand


        connOrdersSelect5 = dsDefault.GetReadOnlyConnection()

        cmOrdersSelect5 = connOrdersSelect5.GetCommand("SELECT [OrderID], [ProductID], [OrderItemWeightBased], [ItemUnitPrice], [OrderItemQuantity], [OrderItemWeight] FROM [OrdersDetails] (NOLOCK) WHERE [OrderID] = @OrderID ORDER BY [OrderID] ", False)
        If cmOrdersSelect5.IDbCommand.Parameters.Count = 0 Then
            cmOrdersSelect5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If
        cmOrdersSelect5.SetParameter(0, OrderID)
        reader = cmOrdersSelect5.FetchData()

        While (cmOrdersSelect5.HasMoreRows AndAlso reader.GetInt32(0) = OrderID)
            If Not reader.GetBoolean(2) Then
                m_ItemTotalPrice = reader.GetDecimal(4) * reader.GetDecimal(3)
            Else
                m_ItemTotalPrice = reader.GetDecimal(5) * reader.GetDecimal(3)
            End If
            rowOrders.OrderTotalWeight += reader.GetDecimal(5)
            rowOrders.OrderTotalCost += m_ItemTotalPrice
            cmOrdersSelect5.HasMoreRows = reader.Read()
        End While

        reader.Close()
        dsDefault.CloseConnection(connOrdersSelect5)

    End Sub

	''' <summary>
	''' These raisers forward the event arguments unchanged with this adapter as the sender.
	''' </summary>
	Private Sub OnOrdersDetailsUpdated(ByVal e As OrdersDetailsEventArgs)
		RaiseEvent OrdersDetailsUpdated(Me, e)
	End Sub
	Private Sub OnOrdersDetailsUpdating(ByVal e As OrdersDetailsEventArgs)
		RaiseEvent OrdersDetailsUpdating(Me, e)
	End Sub
	Private Sub OnOrdersUpdated(ByVal e As OrdersEventArgs)
		RaiseEvent OrdersUpdated(Me, e)
	End Sub
	Private Sub OnOrdersUpdating(ByVal e As OrdersEventArgs)
		RaiseEvent OrdersUpdating(Me, e)
	End Sub


	''' <summary>
	''' Disposes the data store behind every connection in this class, so it belongs after the last
	''' load or total call.
	''' </summary>
	Protected Sub Cleanup()
		dsDefault.Dispose()
	End Sub

End Class
