' Writes one order-detail row (the current rowOrdersDetails) to the OrdersDetails table as an
' insert, update or delete, and walks the detail rows of an order through a forward-only reader.
' Insert and update run the same checks first (extended table, optimistic concurrency,
' after-confirm) and then bind the row's columns by position. Delete also calls
' OnDeleteControlsOrdersdetails, which reloads product descriptions into the row and recomputes
' the parent order's totals from the "Previous" snapshot fields according to Gx_mode. The scan
' methods share connOrdersDetailsSelect2, cmOrdersDetailsSelect2, OrdersDetailsSelect2 and
' RcdFound22, so ScanStartOrdersdetails must run before ScanNextOrdersdetails or
' SkipNextOrdersdetails.
Option Strict Off
Imports System
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Resources
Imports Deklarit.Data

Partial Public Class OrdersDataAdapter
    Inherits System.MarshalByRefObject
    Implements System.Data.IDataAdapter, IOrdersDataAdapter

    ''' <summary>
    ''' Inserts rowOrdersDetails as a new OrdersDetails record; the three checks run before any SQL,
    ''' so an exception from any of them stops the insert before the database is touched.
    ''' </summary>
    Private Sub InsertOrdersdetails()
        CheckExtendedTableOrdersdetails()
        CheckOptimisticConcurrencyOrdersdetails()
        AfterConfirmOrdersdetails()
        Dim cmdInsert As Deklarit.Data.ReadWriteCommand
        ' Sixteen columns are written, including both key columns OrderID and ProductID;
        ' descriptive product columns held in the row are not stored here.
        cmdInsert = connDefault.GetCommand(("INSERT INTO [OrdersDetails] ([OrderID], [OrderItemWeight], [InPickingList], [OrderItemWeightBased], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady], [ProductID]) VALUES (@OrderID, @OrderItemWeight, @InPickingList, @OrderItemWeightBased, @OrderItemType, @ItemUnitPrice, @ItemQuantity, @OrderItemQuantity, @ProductPick, @PriceChangeReason, @OrderItemNote, @OrderDetailsID, @OrderItemPickInfo, @OrderItemStatusCode, @OrderItemReady, @ProductID)"), false)
        ' Parameters are added only when the command comes back with none, so a command that
        ' already carries them is reused as is and their order must stay in step with the
        ' SetParameter indexes below.
        If cmdInsert.IDbCommand.Parameters.Count = 0 Then
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemWeight", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@InPickingList", SqlDbType.Bit))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemWeightBased", SqlDbType.Bit))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemType", SqlDbType.VarChar, 50))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ItemUnitPrice", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ItemQuantity", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemQuantity", SqlDbType.Decimal))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPick", SqlDbType.Bit))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceChangeReason", SqlDbType.VarChar, 500))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemNote", SqlDbType.VarChar, 2000))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderDetailsID", SqlDbType.Int))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemPickInfo", SqlDbType.VarChar, 50))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemStatusCode", SqlDbType.VarChar, 3))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemReady", SqlDbType.Bit))
            cmdInsert.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductID", SqlDbType.Int))
        End If
        ' Each index matches the position in which its parameter was added above, e.g. index 11
        ' fills @OrderDetailsID and index 15 fills @ProductID; reordering either list alone would
        ' send values to the wrong columns.
        cmdInsert.SetParameter(0, rowOrdersDetails.Item("OrderID"))
        cmdInsert.SetParameter(1, rowOrdersDetails.Item("OrderItemWeight"))
        cmdInsert.SetParameter(2, rowOrdersDetails.Item("InPickingList"))
        cmdInsert.SetParameter(3, rowOrdersDetails.Item("OrderItemWeightBased"))
        cmdInsert.SetParameter(4, rowOrdersDetails.Item("OrderItemType"))
        cmdInsert.SetParameter(5, rowOrdersDetails.Item("ItemUnitPrice"))
        cmdInsert.SetParameter(6, rowOrdersDetails.Item("ItemQuantity"))
        cmdInsert.SetParameter(7, rowOrdersDetails.Item("OrderItemQuantity"))
        cmdInsert.SetParameter(8, rowOrdersDetails.Item("ProductPick"))
        cmdInsert.SetParameter(9, rowOrdersDetails.Item("PriceChangeReason"))
        cmdInsert.SetParameter(10, rowOrdersDetails.Item("OrderItemNote"))
        cmdInsert.SetParameter(11, rowOrdersDetails.Item("OrderDetailsID"))
        cmdInsert.SetParameter(12, rowOrdersDetails.Item("OrderItemPickInfo"))
        cmdInsert.SetParameter(13, rowOrdersDetails.Item("OrderItemStatusCode"))
        cmdInsert.SetParameter(14, rowOrdersDetails.Item("OrderItemReady"))
        cmdInsert.SetParameter(15, rowOrdersDetails.Item("ProductID"))
        cmdInsert.ExecuteStmt()
        ' A duplicate-key result becomes an OrdersDetailsDuplicateKeyException carrying the
        ' "noupdate" resource text, and the Updated event is not raised for the failed row.
        If cmdInsert.DupKey Then
            Throw New OrdersDetailsDuplicateKeyException(resourceManager.GetString("noupdate"))
        End If
        ' Listeners are told about the row only after the statement has run without a duplicate
        ' key.
        OnOrdersDetailsUpdated(New RALBETO.OrdersDataAdapter.OrdersDetailsEventArgs(rowOrdersDetails, System.Data.StatementType.Insert))
        EndLevelOrdersdetails()
    End Sub

    ''' <summary>
    ''' Rewrites every non-key column of the existing record identified by OrderID and ProductID,
    ''' after the same checks used for insert.
    ''' </summary>
    Private Sub UpdateOrdersdetails()
        CheckExtendedTableOrdersdetails()
        CheckOptimisticConcurrencyOrdersdetails()
        AfterConfirmOrdersdetails()
        Dim cmdUpdate As Deklarit.Data.ReadWriteCommand
        ' OrderID and ProductID appear only in the WHERE clause, so this statement cannot move a
        ' detail to another order or product.
        cmdUpdate = connDefault.GetCommand(("UPDATE [OrdersDetails] SET [OrderItemWeight]=@OrderItemWeight, [InPickingList]=@InPickingList, [OrderItemWeightBased]=@OrderItemWeightBased, [OrderItemType]=@OrderItemType, [ItemUnitPrice]=@ItemUnitPrice, [ItemQuantity]=@ItemQuantity, [OrderItemQuantity]=@OrderItemQuantity, [ProductPick]=@ProductPick, [PriceChangeReason]=@PriceChangeReason, [OrderItemNote]=@OrderItemNote, [OrderDetailsID]=@OrderDetailsID, [OrderItemPickInfo]=@OrderItemPickInfo, [OrderItemStatusCode]=@OrderItemStatusCode, [OrderItemReady]=@OrderItemReady  WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"), False)
        If cmdUpdate.IDbCommand.Parameters.Count = 0 Then
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemWeight", SqlDbType.Decimal))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@InPickingList", SqlDbType.Bit))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemWeightBased", SqlDbType.Bit))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemType", SqlDbType.VarChar, 50))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ItemUnitPrice", SqlDbType.Decimal))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ItemQuantity", SqlDbType.Decimal))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemQuantity", SqlDbType.Decimal))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPick", SqlDbType.Bit))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@PriceChangeReason", SqlDbType.VarChar, 500))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemNote", SqlDbType.VarChar, 2000))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderDetailsID", SqlDbType.Int))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemPickInfo", SqlDbType.VarChar, 50))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemStatusCode", SqlDbType.VarChar, 3))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderItemReady", SqlDbType.Bit))
            ' The two key parameters are added last because they follow the SET columns in the SQL
            ' text, which puts them at indexes 14 and 15.
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
            cmdUpdate.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductID", SqlDbType.Int))
        End If
        ' Index 0 is @OrderItemWeight here, not @OrderID as in the insert; the two commands number
        ' their parameters differently.
        cmdUpdate.SetParameter(0, rowOrdersDetails.Item("OrderItemWeight"))
        cmdUpdate.SetParameter(1, rowOrdersDetails.Item("InPickingList"))
        cmdUpdate.SetParameter(2, rowOrdersDetails.Item("OrderItemWeightBased"))
        cmdUpdate.SetParameter(3, rowOrdersDetails.Item("OrderItemType"))
        cmdUpdate.SetParameter(4, rowOrdersDetails.Item("ItemUnitPrice"))
        cmdUpdate.SetParameter(5, rowOrdersDetails.Item("ItemQuantity"))
        cmdUpdate.SetParameter(6, rowOrdersDetails.Item("OrderItemQuantity"))
        cmdUpdate.SetParameter(7, rowOrdersDetails.Item("ProductPick"))
        cmdUpdate.SetParameter(8, rowOrdersDetails.Item("PriceChangeReason"))
        cmdUpdate.SetParameter(9, rowOrdersDetails.Item("OrderItemNote"))
        cmdUpdate.SetParameter(10, rowOrdersDetails.Item("OrderDetailsID"))
        cmdUpdate.SetParameter(11, rowOrdersDetails.Item("OrderItemPickInfo"))
        cmdUpdate.SetParameter(12, rowOrdersDetails.Item("OrderItemStatusCode"))
        cmdUpdate.SetParameter(13, rowOrdersDetails.Item("OrderItemReady"))
        cmdUpdate.SetParameter(14, rowOrdersDetails.Item("OrderID"))
        cmdUpdate.SetParameter(15, rowOrdersDetails.Item("ProductID"))
        ' No duplicate-key test follows, unlike the insert, because the key columns are not
        ' changed by this statement.
        cmdUpdate.ExecuteStmt()
        OnOrdersDetailsUpdated(New RALBETO.OrdersDataAdapter.OrdersDetailsEventArgs(rowOrdersDetails, System.Data.StatementType.Update))

        EndLevelOrdersdetails()
    End Sub

    ''' <summary>
    ''' Removes the current detail record by its key and then marks the matching DataRow as deleted.
    ''' </summary>
    Private Sub DeleteOrdersdetails()
        ' Setting the mode to Delete before the checks makes OnDeleteControlsOrdersdetails take
        ' its delete branches when it recomputes the order totals.
        Gx_mode = System.Data.StatementType.Delete
        CheckOptimisticConcurrencyOrdersdetails()
        OnDeleteControlsOrdersdetails()
        AfterConfirmOrdersdetails()

        Dim cmdDelete As Deklarit.Data.ReadWriteCommand
        ' The record is found by the same two-column key used by the update.
        cmdDelete = connDefault.GetCommand(("DELETE FROM [OrdersDetails]  WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"), False)
        If cmdDelete.IDbCommand.Parameters.Count = 0 Then
            cmdDelete.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
            cmdDelete.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductID", SqlDbType.Int))
        End If
        cmdDelete.ErrorMask = Deklarit.Data.ErrorMask.RowCount
        cmdDelete.SetParameter(0, rowOrdersDetails.Item("OrderID"))
        cmdDelete.SetParameter(1, rowOrdersDetails.Item("ProductID"))
        cmdDelete.ExecuteStmt()
        ' The event is raised before rowOrdersDetails.Delete(), so handlers still see the row with
        ' its current values.
        OnOrdersDetailsUpdated(New RALBETO.OrdersDataAdapter.OrdersDetailsEventArgs(rowOrdersDetails, System.Data.StatementType.Delete))
        ' DataRow.Delete marks a loaded row as Deleted, while a row that was only added in memory
        ' is removed outright.
        rowOrdersDetails.Delete()
        ' The current mode is kept in sMode22, forced to Delete while EndLevelOrdersdetails runs,
        ' and put back afterward so the caller sees the mode as it stood before this step.
        sMode22 = Gx_mode
        Gx_mode = System.Data.StatementType.Delete
        EndLevelOrdersdetails()
        Gx_mode = sMode22

    End Sub
    ''' <summary>
    ''' Fills the row's product description columns from the Product table and its lookup tables,
    ''' then adjusts the parent order's running totals for the change in this detail.
    ''' </summary>
    Private Sub OnDeleteControlsOrdersdetails()
        ' The standalone-modal step runs before any lookup, ahead of the reads that follow.
        StandaloneModalOrdersdetails()
        Dim GXV_12 As System.Data.IDataReader
        Dim GXV_11 As Deklarit.Data.ReadOnlyCommand
        Dim GXV_10 As Deklarit.Data.ReadOnlyConnection
        Dim GXV_9 As System.Data.IDataReader
        Dim GXV_8 As Deklarit.Data.ReadOnlyCommand
        Dim GXV_7 As Deklarit.Data.ReadOnlyConnection
        Dim GXV_6 As System.Data.IDataReader
        Dim GXV_5 As Deklarit.Data.ReadOnlyCommand
        Dim GXV_4 As Deklarit.Data.ReadOnlyConnection
        Dim GXV_3 As System.Data.IDataReader
        Dim GXV_2 As Deklarit.Data.ReadOnlyCommand
        Dim GXV_1 As Deklarit.Data.ReadOnlyConnection
        ' Each lookup opens its own read-only connection and closes it straight after its reader,
        ' so no reader stays open across the next query.
        GXV_1 = dsDefault.GetReadOnlyConnection
        GXV_2 = GXV_1.GetCommand(("SELECT [ProductTypeID], [ProductPackagingID], [CompanyTypeID], [ProductPLUCode], [ProductDescription], [ProductCost], [ProductTax], [CyhperType] FROM [Product] (NOLOCK) WHERE [ProductID] = @ProductID "), False)
        If GXV_2.IDbCommand.Parameters.Count = 0 Then
            GXV_2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductID", SqlDbType.Int))
        End If
        GXV_2.SetParameter(0, rowOrdersDetails.Item("ProductID"))
        GXV_3 = GXV_2.FetchData()
        ' When no Product row matches, the row's product columns stay as they were and the three
        ' m_ IDs and their null flags keep whatever values they already held.
        If GXV_2.HasMoreRows Then
            m_ProductTypeID = dsDefault.Db.GetInt32(GXV_3, 0, m__ProductTypeIDIsNull)
            m_ProductPackagingID = dsDefault.Db.GetInt32(GXV_3, 1, m__ProductPackagingIDIsNull)
            m_CompanyTypeID = dsDefault.Db.GetInt16(GXV_3, 2, m__CompanyTypeIDIsNull)
            rowOrdersDetails.Item("ProductPLUCode") = dsDefault.Db.GetString(GXV_3, 3)
            rowOrdersDetails.Item("ProductDescription") = dsDefault.Db.GetString(GXV_3, 4)
            rowOrdersDetails.Item("ProductCost") = dsDefault.Db.GetDecimal(GXV_3, 5)
            rowOrdersDetails.Item("ProductTax") = dsDefault.Db.GetBoolean(GXV_3, 6)
            rowOrdersDetails.Item("CyhperType") = dsDefault.Db.GetString(GXV_3, 7)
        End If
        ' The reader is closed before its connection is handed back.
        GXV_3.Close()
        dsDefault.CloseConnection(GXV_1)
        ' A null ProductTypeID skips the query and blanks ProductType; a matching ID with no
        ' ProductType row leaves the column unchanged.
        If Not (m__ProductTypeIDIsNull) Then
            GXV_4 = dsDefault.GetReadOnlyConnection
            GXV_5 = GXV_4.GetCommand(("SELECT [ProductType] FROM [ProductType] (NOLOCK) WHERE [ProductTypeID] = @ProductTypeID "), False)
            If GXV_5.IDbCommand.Parameters.Count = 0 Then
                GXV_5.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductTypeID", SqlDbType.Int))
            End If
            GXV_5.SetParameter(0, m_ProductTypeID)
            GXV_6 = GXV_5.FetchData()
            If GXV_5.HasMoreRows Then
                rowOrdersDetails.Item("ProductType") = dsDefault.Db.GetString(GXV_6, 0)
            End If
            GXV_6.Close()
            dsDefault.CloseConnection(GXV_4)
        Else
            ' Blank strings stand in for lookups that could not run, so these columns always get a
            ' value when their ID is null.
            rowOrdersDetails.Item("ProductType") = ""
        End If
        If Not (m__ProductPackagingIDIsNull) Then
            GXV_7 = dsDefault.GetReadOnlyConnection
            GXV_8 = GXV_7.GetCommand(("SELECT [ProductPackaging] FROM [ProductPackaging] (NOLOCK) WHERE [ProductPackagingID] = @ProductPackagingID "), False)
            If GXV_8.IDbCommand.Parameters.Count = 0 Then
                GXV_8.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@ProductPackagingID", SqlDbType.Int))
            End If
            GXV_8.SetParameter(0, m_ProductPackagingID)
            GXV_9 = GXV_8.FetchData()
            If GXV_8.HasMoreRows Then
                rowOrdersDetails.Item("ProductPackaging") = dsDefault.Db.GetString(GXV_9, 0)
            End If
            GXV_9.Close()
            dsDefault.CloseConnection(GXV_7)
        Else
            rowOrdersDetails.Item("ProductPackaging") = ""
        End If
        ' CompanyTypeID is read as a 16-bit value and bound as SmallInt, unlike the two Int
        ' lookups above.
        If Not (m__CompanyTypeIDIsNull) Then
            GXV_10 = dsDefault.GetReadOnlyConnection
            GXV_11 = GXV_10.GetCommand(("SELECT [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID "), False)
            If GXV_11.IDbCommand.Parameters.Count = 0 Then
                GXV_11.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@CompanyTypeID", SqlDbType.SmallInt))
            End If
            GXV_11.SetParameter(0, m_CompanyTypeID)
            GXV_12 = GXV_11.FetchData()
            If GXV_11.HasMoreRows Then
                rowOrdersDetails.Item("CompanyTypeDesc") = dsDefault.Db.GetString(GXV_12, 0)
            End If
            GXV_12.Close()
            dsDefault.CloseConnection(GXV_10)
        Else
            rowOrdersDetails.Item("CompanyTypeDesc") = ""
        End If

        ' Each total follows one pattern: Insert adds the new value to the previous total, Update
        ' adds the new value and subtracts the old one, Delete subtracts the old one, and any
        ' other mode leaves the total alone.
        If (Gx_mode = System.Data.StatementType.Insert) Then
            rowOrders.OrderTotalItemOrdered = Convert.ToInt32(Decimal.Add(m__OrderTotalItemOrderedPrevious, rowOrdersDetails.ItemQuantity))
        Else
            If (Gx_mode = System.Data.StatementType.Update) Then
                ' Example: previous total 10, new ItemQuantity 5, old ItemQuantity 3 gives 10 + 5
                ' - 3 = 12.
                rowOrders.OrderTotalItemOrdered = Convert.ToInt32(Decimal.Subtract(Decimal.Add(m__OrderTotalItemOrderedPrevious, rowOrdersDetails.ItemQuantity), m__ItemQuantityPrevious))
            Else
                If (Gx_mode = System.Data.StatementType.Delete) Then
                    ' Example: previous total 10 and removed quantity 3 gives 7; Convert.ToInt32
                    ' rounds a decimal result to the nearest whole number, ties to even, so 7.5
                    ' becomes 8 and 6.5 becomes 6.
                    rowOrders.OrderTotalItemOrdered = Convert.ToInt32(Decimal.Subtract(m__OrderTotalItemOrderedPrevious, m__ItemQuantityPrevious))
                End If
            End If
        End If

        ' The picked-weight total uses OrderItemWeight and is converted to an integer, while
        ' OrderTotalWeight below keeps the same sum as a decimal.
        If (Gx_mode = System.Data.StatementType.Insert) Then
            rowOrders.OrderTotalItemPickedWeight = Convert.ToInt32(Decimal.Add(m__OrderTotalItemPickedWeightPrevious, rowOrdersDetails.OrderItemWeight))
        Else
            If (Gx_mode = System.Data.StatementType.Update) Then
                rowOrders.OrderTotalItemPickedWeight = Convert.ToInt32(Decimal.Subtract(Decimal.Add(m__OrderTotalItemPickedWeightPrevious, rowOrdersDetails.OrderItemWeight), m__OrderItemWeightPrevious))
            Else
                If (Gx_mode = System.Data.StatementType.Delete) Then
                    rowOrders.OrderTotalItemPickedWeight = Convert.ToInt32(Decimal.Subtract(m__OrderTotalItemPickedWeightPrevious, m__OrderItemWeightPrevious))
                End If
            End If
        End If

        ' Example on delete: previous weight total 12.75 and old item weight 2.5 gives 10.25 with
        ' no rounding.
        If (Gx_mode = System.Data.StatementType.Insert) Then
            rowOrders.OrderTotalWeight = Decimal.Add(m__OrderTotalWeightPrevious, rowOrdersDetails.OrderItemWeight)
        Else
            If (Gx_mode = System.Data.StatementType.Update) Then
                rowOrders.OrderTotalWeight = Decimal.Subtract(Decimal.Add(m__OrderTotalWeightPrevious, rowOrdersDetails.OrderItemWeight), m__OrderItemWeightPrevious)
            Else
                If (Gx_mode = System.Data.StatementType.Delete) Then
                    rowOrders.OrderTotalWeight = Decimal.Subtract(m__OrderTotalWeightPrevious, m__OrderItemWeightPrevious)
                End If
            End If
        End If
        ' Weight-based items multiply the weight instead of the quantity, e.g. weight 2.5 at cost
        ' 4 gives 10, while a counted item with OrderItemQuantity 3 at cost 4 gives 12.
        If Not rowOrdersDetails.OrderItemWeightBased Then
            m_ItemtotalCost = Decimal.Multiply(rowOrdersDetails.OrderItemQuantity, rowOrdersDetails.ProductCost)
        Else
            m_ItemtotalCost = Decimal.Multiply(rowOrdersDetails.OrderItemWeight, rowOrdersDetails.ProductCost)
        End If

        ' The line price uses the same weight-or-quantity choice but multiplies ItemUnitPrice
        ' rather than ProductCost.
        If Not rowOrdersDetails.OrderItemWeightBased Then
            m_ItemTotalPrice = Decimal.Multiply(rowOrdersDetails.OrderItemQuantity, rowOrdersDetails.ItemUnitPrice)
        Else
            m_ItemTotalPrice = Decimal.Multiply(rowOrdersDetails.OrderItemWeight, rowOrdersDetails.ItemUnitPrice)
        End If
        ' OrderTotalCost is adjusted with m_ItemTotalPrice and its previous snapshot, not with
        ' m_ItemtotalCost.
        If (Gx_mode = System.Data.StatementType.Insert) Then
            rowOrders.OrderTotalCost = Decimal.Add(m__OrderTotalCostPrevious, m_ItemTotalPrice)
        Else
            If (Gx_mode = System.Data.StatementType.Update) Then
                rowOrders.OrderTotalCost = Decimal.Subtract(Decimal.Add(m__OrderTotalCostPrevious, m_ItemTotalPrice), m__ItemTotalPricePrevious)
            Else
                If (Gx_mode = System.Data.StatementType.Delete) Then
                    rowOrders.OrderTotalCost = Decimal.Subtract(m__OrderTotalCostPrevious, m__ItemTotalPricePrevious)
                End If
            End If
        End If

        ' The picked-item total is driven by OrderItemQuantity, whereas OrderTotalItemOrdered
        ' above is driven by ItemQuantity.
        If (Gx_mode = System.Data.StatementType.Insert) Then
            rowOrders.OrderTotalItemPicked = Convert.ToInt32(Decimal.Add(m__OrderTotalItemPickedPrevious, rowOrdersDetails.OrderItemQuantity))
        Else
            If (Gx_mode = System.Data.StatementType.Update) Then
                rowOrders.OrderTotalItemPicked = Convert.ToInt32(Decimal.Subtract(Decimal.Add(m__OrderTotalItemPickedPrevious, rowOrdersDetails.OrderItemQuantity), m__OrderItemQuantityPrevious))
            Else
                If (Gx_mode = System.Data.StatementType.Delete) Then
                    rowOrders.OrderTotalItemPicked = Convert.ToInt32(Decimal.Subtract(m__OrderTotalItemPickedPrevious, m__OrderItemQuantityPrevious))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Called at the end of insert, update and delete; the delete path runs it with Gx_mode forced
    ''' to Delete.
    ''' </summary>
    Private Sub EndLevelOrdersdetails()
        If Not (Gx_mode = System.Data.StatementType.Insert) Then

        End If
    End Sub

    ''' <summary>
    ''' Opens the detail scan for the order in rowOrdersDetails.Item("OrderID") and keeps the
    ''' connection, command and reader in fields for the later Next and Skip calls.
    ''' </summary>
    Private Sub ScanStartOrdersdetails()
        connOrdersDetailsSelect2 = dsDefault.GetReadOnlyConnection
        ' The inner joins drop any detail whose product has no matching ProductType or
        ' ProductPackaging row, while the left join keeps details whose CompanyType is missing;
        ' rows arrive sorted by ProductID within the order.
        cmOrdersDetailsSelect2 = connOrdersDetailsSelect2.GetCommand(("SELECT T2.[ProductTypeID], T2.[ProductPackagingID], T2.[CompanyTypeID], T1.[OrderID], T1.[OrderItemWeight], T1.[InPickingList], T2.[ProductPLUCode], T2.[ProductDescription], T5.[CompanyTypeDesc], T3.[ProductType], T4.[ProductPackaging], T2.[ProductCost], T2.[ProductTax], T1.[OrderItemWeightBased], T1.[OrderItemType], T1.[ItemUnitPrice], T1.[ItemQuantity], T1.[OrderItemQuantity], T1.[ProductPick], T1.[PriceChangeReason], T1.[OrderItemNote], T1.[OrderDetailsID], T1.[OrderItemPickInfo], T1.[OrderItemStatusCode], T1.[OrderItemReady], T1.[ProductID], T2.[CyhperType] FROM (((([OrdersDetails] T1 (NOLOCK) INNER JOIN [Product] T2 (NOLOCK) ON T2.[ProductID] = T1.[ProductID]) INNER JOIN [ProductType] T3 (NOLOCK) ON T3.[ProductTypeID] = T2.[ProductTypeID]) INNER JOIN [ProductPackaging] T4 (NOLOCK) ON T4.[ProductPackagingID] = T2.[ProductPackagingID]) LEFT JOIN [CompanyType] T5 (NOLOCK) ON T5.[CompanyTypeID] = T2.[CompanyTypeID]) WHERE T1.[OrderID] = @OrderID ORDER BY T1.[OrderID], T1.[ProductID] "), False)
        If cmOrdersDetailsSelect2.IDbCommand.Parameters.Count = 0 Then
            cmOrdersDetailsSelect2.IDbCommand.Parameters.Add(New SqlClient.SqlParameter("@OrderID", SqlDbType.Int))
        End If
        ' The order key must already be set on rowOrdersDetails before the scan starts, since it
        ' is the only filter.
        cmOrdersDetailsSelect2.SetParameter(0, rowOrdersDetails.Item("OrderID"))
        OrdersDetailsSelect2 = cmOrdersDetailsSelect2.FetchData()
        ' RcdFound22 is cleared before every load so the load step starts without a stale found
        ' flag from the prior row.
        RcdFound22 = 0
        ScanLoadOrdersdetails()
    End Sub

    ''' <summary>
    ''' Advances the shared reader and records whether a row was read on the command before loading
    ''' it, so it needs an open scan from ScanStartOrdersdetails.
    ''' </summary>
    Private Sub ScanNextOrdersdetails()
        cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        RcdFound22 = 0
        ScanLoadOrdersdetails()
    End Sub
    ''' <summary>
    ''' Advances past one row without loading it into rowOrdersDetails, only reporting through
    ''' RcdFound22 whether a row exists.
    ''' </summary>
    Private Sub SkipNextOrdersdetails()
        cmOrdersDetailsSelect2.HasMoreRows = OrdersDetailsSelect2.Read()
        RcdFound22 = 0
        ' RcdFound22 becomes 1 when Read returned a row and stays 0 at the end of the result set.
        If cmOrdersDetailsSelect2.HasMoreRows Then
            RcdFound22 = 1
        End If
    End Sub

End Class
