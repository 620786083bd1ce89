' Validates one OrdersDetails line of an order and keeps the parent order's running totals in step
' with it. ReadRowOrdersdetails runs first: it derives Gx_mode from the row state and snapshots
' the line's earlier values into the m__...Previous and m__...Original fields.
' CheckExtendedTableOrdersdetails then confirms that the referenced Product exists, along with its
' optional ProductType, ProductPackaging and CompanyType. It copies their descriptive columns into
' the line and rebuilds the order aggregates from the order-level m__...Previous totals plus or
' minus this line's share. CheckOptimisticConcurrencyOrdersdetails re-reads the stored line under
' UPDLOCK and throws if any captured original value no longer matches.
#If Not OODBCONNECTOR Or MSSQL Then
Imports System.Data.SqlClient
#End If

Imports Deklarit
Imports Deklarit.Data
Imports System.Resources

Imports System.Globalization

Partial Public Class OrdersDataAdapter
   Inherits System.MarshalByRefObject
   Implements System.Data.IDataAdapter, IOrdersDataAdapter
      

#Region "ReadRow Methods: OrdersDetails"
   ''' <summary>
   ''' Sets the shared state that the other methods here read for the same row, so it must run
   ''' before them. For rows that are not Added, the values come from the Original version. The
   ''' *Previous decimals therefore hold the share this line had in the order totals before the
   ''' edit, and the *Original objects hold what the concurrency check compares with the database.
   ''' </summary>
   Private Sub ReadRowOrdersdetails()
      Gx_mode = Utils.Mode.FromRowState(rowOrdersDetails.RowState)
      ' An Added DataRow has no Original version, and asking for one throws, so new rows take the
      ' else branch and read current values.
      If rowOrdersDetails.RowState <> DataRowState.Added Then
         m__OrderItemQuantityPrevious = CDec(rowOrdersDetails("OrderItemQuantity", DataRowVersion.Original))
         m__OrderItemWeightPrevious = CDec(rowOrdersDetails("OrderItemWeight", DataRowVersion.Original))
         m__ItemTotalPricePrevious = CDec(rowOrdersDetails("ItemTotalPrice", DataRowVersion.Original))
         m__ItemQuantityPrevious = CDec(rowOrdersDetails("ItemQuantity", DataRowVersion.Original))
         Me.m__OrderItemWeightOriginal = (rowOrdersDetails("OrderItemWeight", DataRowVersion.Original))
         Me.m__InPickingListOriginal = (rowOrdersDetails("InPickingList", DataRowVersion.Original))
         Me.m__OrderItemWeightBasedOriginal = (rowOrdersDetails("OrderItemWeightBased", DataRowVersion.Original))
         Me.m__OrderItemTypeOriginal = (rowOrdersDetails("OrderItemType", DataRowVersion.Original))
         Me.m__ItemUnitPriceOriginal = (rowOrdersDetails("ItemUnitPrice", DataRowVersion.Original))
         Me.m__ItemQuantityOriginal = (rowOrdersDetails("ItemQuantity", DataRowVersion.Original))
         Me.m__OrderItemQuantityOriginal = (rowOrdersDetails("OrderItemQuantity", DataRowVersion.Original))
         Me.m__ProductPickOriginal = (rowOrdersDetails("ProductPick", DataRowVersion.Original))
         Me.m__PriceChangeReasonOriginal = (rowOrdersDetails("PriceChangeReason", DataRowVersion.Original))
         Me.m__OrderItemNoteOriginal = (rowOrdersDetails("OrderItemNote", DataRowVersion.Original))
         Me.m__OrderDetailsIDOriginal = (rowOrdersDetails("OrderDetailsID", DataRowVersion.Original))
         Me.m__OrderItemPickInfoOriginal = (rowOrdersDetails("OrderItemPickInfo", DataRowVersion.Original))
         Me.m__OrderItemStatusCodeOriginal = (rowOrdersDetails("OrderItemStatusCode", DataRowVersion.Original))
         Me.m__OrderItemReadyOriginal = (rowOrdersDetails("OrderItemReady", DataRowVersion.Original))
      Else
         ' Zero means a new line had no earlier share. The Insert branches of the total updates
         ' add only the current values, so an inserted ItemQuantity of 5 on an order whose
         ' previous total was 12 gives 17.
         m__OrderItemQuantityPrevious = 0
         m__OrderItemWeightPrevious = 0
         m__ItemQuantityPrevious = 0
         ' For an added row the current values are kept in the *Original fields. The concurrency
         ' check returns at once in Insert mode, so these values are not compared against the
         ' database there.
         Me.m__OrderItemWeightOriginal = (rowOrdersDetails("OrderItemWeight"))
         Me.m__InPickingListOriginal = (rowOrdersDetails("InPickingList"))
         Me.m__OrderItemWeightBasedOriginal = (rowOrdersDetails("OrderItemWeightBased"))
         Me.m__OrderItemTypeOriginal = (rowOrdersDetails("OrderItemType"))
         Me.m__ItemUnitPriceOriginal = (rowOrdersDetails("ItemUnitPrice"))
         Me.m__ItemQuantityOriginal = (rowOrdersDetails("ItemQuantity"))
         Me.m__OrderItemQuantityOriginal = (rowOrdersDetails("OrderItemQuantity"))
         Me.m__ProductPickOriginal = (rowOrdersDetails("ProductPick"))
         Me.m__PriceChangeReasonOriginal = (rowOrdersDetails("PriceChangeReason"))
         Me.m__OrderItemNoteOriginal = (rowOrdersDetails("OrderItemNote"))
         Me.m__OrderDetailsIDOriginal = (rowOrdersDetails("OrderDetailsID"))
         Me.m__OrderItemPickInfoOriginal = (rowOrdersDetails("OrderItemPickInfo"))
         Me.m__OrderItemStatusCodeOriginal = (rowOrdersDetails("OrderItemStatusCode"))
         Me.m__OrderItemReadyOriginal = (rowOrdersDetails("OrderItemReady"))
      End If
      ' A deleted DataRow has no Current version, so reading its columns would throw. The row is
      ' replaced with a clone built from its original values, which lets the later steps still
      ' read ProductID, quantities and weights for the Delete branches.
      _Gxremove89 = rowOrdersDetails.RowState = DataRowState.Deleted
      If _Gxremove89 Then
         rowOrdersDetails = CType(Utils.DataSetUtil.CloneOriginalDataRow(rowOrdersDetails), OrdersDataSet.OrdersDetailsRow)
      End If
   End Sub
#End Region
      
#Region "StandaloneModal Methods"

   ''' <summary>
   ''' Computes the discounted order total only when both OrderTotalCost and OrderDiscount are
   ''' non-null; a cost of 100 with a discount of 15 gives 85. If either is null,
   ''' m_OrderTotalCostWithDiscount keeps whatever value it already had.
   ''' </summary>
   Private Sub StandaloneModalOrdersdetails()
 If (Not (rowOrders.IsOrderTotalCostNull() OrElse rowOrders.IsOrderDiscountNull())) Then
            m_OrderTotalCostWithDiscount = Decimal.Subtract(rowOrders.OrderTotalCost, rowOrders.OrderDiscount)
         End If
   End Sub

#End Region 
    
#Region "OnLoadActions Methods"

   ''' <summary>
   ''' Rebuilds each order aggregate from its saved order-level previous value. Insert adds this
   ''' line's current value, Update adds the current value and subtracts the line's previous one,
   ''' and Delete subtracts the previous one. Any other mode leaves the aggregate untouched. For
   ''' example, on Update a previous OrderTotalItemOrdered of 20 with a line quantity going from 4
   ''' to 7 gives 20 + 7 - 4 = 23.
   ''' </summary>
   Private Sub OnLoadActionsOrdersdetails()
 If Gx_mode = StatementType.Insert Then
            ' Convert.ToInt32 rounds a decimal to the nearest integer, with ties going to the even
            ' number, and throws OverflowException outside the Int32 range.
            rowOrders.OrderTotalItemOrdered = Convert.ToInt32(Decimal.Add(m__OrderTotalItemOrderedPrevious, rowOrdersDetails.ItemQuantity))
         Else
            If Gx_mode = StatementType.Update Then
               rowOrders.OrderTotalItemOrdered = Convert.ToInt32(Decimal.Subtract(Decimal.Add(m__OrderTotalItemOrderedPrevious, rowOrdersDetails.ItemQuantity), m__ItemQuantityPrevious))
            Else
               If Gx_mode = StatementType.Delete Then
                  rowOrders.OrderTotalItemOrdered = Convert.ToInt32(Decimal.Subtract(m__OrderTotalItemOrderedPrevious, m__ItemQuantityPrevious))
               End If
            End If
         End If
      ' The picked-weight total is stored as an integer, so fractional weights are rounded. A
      ' previous 10 plus a weight of 2.5 gives 12.5, which becomes 12.
      If Gx_mode = StatementType.Insert Then
            rowOrders.OrderTotalItemPickedWeight = Convert.ToInt32(Decimal.Add(m__OrderTotalItemPickedWeightPrevious, rowOrdersDetails.OrderItemWeight))
         Else
            If Gx_mode = StatementType.Update Then
               rowOrders.OrderTotalItemPickedWeight = Convert.ToInt32(Decimal.Subtract(Decimal.Add(m__OrderTotalItemPickedWeightPrevious, rowOrdersDetails.OrderItemWeight), m__OrderItemWeightPrevious))
            Else
               If Gx_mode = StatementType.Delete Then
                  rowOrders.OrderTotalItemPickedWeight = Convert.ToInt32(Decimal.Subtract(m__OrderTotalItemPickedWeightPrevious, m__OrderItemWeightPrevious))
               End If
            End If
         End If
      ' Unlike the picked-weight total, OrderTotalWeight stays a decimal, so here 10 plus 2.5
      ' stays 12.5.
      If Gx_mode = StatementType.Insert Then
            rowOrders.OrderTotalWeight = Decimal.Add(m__OrderTotalWeightPrevious, rowOrdersDetails.OrderItemWeight)
         Else
            If Gx_mode = StatementType.Update Then
               rowOrders.OrderTotalWeight = Decimal.Subtract(Decimal.Add(m__OrderTotalWeightPrevious, rowOrdersDetails.OrderItemWeight), m__OrderItemWeightPrevious)
            Else
               If Gx_mode = StatementType.Delete Then
                  rowOrders.OrderTotalWeight = Decimal.Subtract(m__OrderTotalWeightPrevious, m__OrderItemWeightPrevious)
               End If
            End If
         End If
      ' Weight-based lines cost weight times ProductCost, and other lines cost quantity times
      ' ProductCost. Three units at 2.50 give 7.50, while 1.2 of weight at 5 gives 6.0.
      If (Not rowOrdersDetails.OrderItemWeightBased) Then
            m_ItemtotalCost = Decimal.Multiply(rowOrdersDetails.OrderItemQuantity, rowOrdersDetails.ProductCost)
         Else
            m_ItemtotalCost = Decimal.Multiply(rowOrdersDetails.OrderItemWeight, rowOrdersDetails.ProductCost)
         End If
      ' The selling price uses the same weight-or-quantity choice, but with ItemUnitPrice as the
      ' multiplier.
      If (Not rowOrdersDetails.OrderItemWeightBased) Then
            m_ItemTotalPrice = Decimal.Multiply(rowOrdersDetails.OrderItemQuantity, rowOrdersDetails.ItemUnitPrice)
         Else
            m_ItemTotalPrice = Decimal.Multiply(rowOrdersDetails.OrderItemWeight, rowOrdersDetails.ItemUnitPrice)
         End If
      m__ItemTotalPricePrevious = m_ItemTotalPrice
      ' OrderTotalCost accumulates the line's selling price, m_ItemTotalPrice, not
      ' m_ItemtotalCost. On Insert, a previous total of 50 plus a line price of 7.50 gives 57.50.
      If Gx_mode = StatementType.Insert Then
            rowOrders.OrderTotalCost = Decimal.Add(m__OrderTotalCostPrevious, m_ItemTotalPrice)
         Else
            If Gx_mode = StatementType.Update Then
               rowOrders.OrderTotalCost = Decimal.Subtract(Decimal.Add(m__OrderTotalCostPrevious, m_ItemTotalPrice), m__ItemTotalPricePrevious)
            Else
               If Gx_mode = StatementType.Delete Then
                  rowOrders.OrderTotalCost = Decimal.Subtract(m__OrderTotalCostPrevious, m__ItemTotalPricePrevious)
               End If
            End If
         End If
      ' The picked-item count sums OrderItemQuantity, whereas the ordered-item count above sums
      ' ItemQuantity.
      If Gx_mode = StatementType.Insert Then
            rowOrders.OrderTotalItemPicked = Convert.ToInt32(Decimal.Add(m__OrderTotalItemPickedPrevious, rowOrdersDetails.OrderItemQuantity))
         Else
            If Gx_mode = StatementType.Update Then
               rowOrders.OrderTotalItemPicked = Convert.ToInt32(Decimal.Subtract(Decimal.Add(m__OrderTotalItemPickedPrevious, rowOrdersDetails.OrderItemQuantity), m__OrderItemQuantityPrevious))
            Else
               If Gx_mode = StatementType.Delete Then
                  rowOrders.OrderTotalItemPicked = Convert.ToInt32(Decimal.Subtract(m__OrderTotalItemPickedPrevious, m__OrderItemQuantityPrevious))
               End If
            End If
         End If
   End Sub

#End Region
    
#Region "CheckExtendedTable Methods"

   ''' <summary>
   ''' Runs the discount calculation, then resolves the product chain, then recomputes the order
   ''' totals with the freshly loaded ProductCost.
   ''' </summary>
   Private Sub CheckExtendedTableOrdersdetails()
      StandaloneModalOrdersdetails()
      Dim rdr As IDataReader
      Dim readCommand As ReadOnlyCommand
      Dim readConnection As ReadOnlyConnection
        
        ' Each lookup opens its own read-only connection and closes it before the next one starts.
        ' When no row is found, the reader and the connection are closed before the exception is
        ' thrown.
        readConnection = dsDefault.GetReadOnlyConnection()
        ' The NOLOCK hint reads without taking shared locks, so the lookup does not wait on
        ' writers but may see uncommitted data.
        readCommand = readConnection.GetCommand("SELECT [ProductTypeID], [ProductPackagingID], [CompanyTypeID], [ProductPLUCode], [ProductDescription], [ProductCost], [ProductTax], [CyhperType] FROM [Product] (NOLOCK) WHERE [ProductID] = @ProductID ", False)
        
         ' Parameters are created only when the command has none. A command that already carries
         ' them is simply rebound by SetParameter.
         If readCommand.IDbCommand.Parameters.Count = 0 Then
            readCommand.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
          End If
         
         ' Taken from the row being saved, or from the clone of its original values when the row
         ' is deleted.
         readCommand.SetParameter(0, rowOrdersDetails("ProductID"))
        rdr = readCommand.FetchData()
        ' A missing Product row rejects the line, with a message built from the "inex" resource
        ' and the table name.
        If Not readCommand.HasMoreRows Then
            rdr.Close()
            dsDefault.CloseConnection(readConnection)
            Throw New ProductForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "Product"))
        End If
      
      ' The null flag passed along with each key is what the checks below test to decide whether
      ' each secondary lookup runs.
      m_ProductTypeID = dsDefault.Db.GetInt32(rdr, 0, m__ProductTypeIDIsNull)
      m_ProductPackagingID = dsDefault.Db.GetInt32(rdr, 1, m__ProductPackagingIDIsNull)
      m_CompanyTypeID = dsDefault.Db.GetInt16(rdr, 2, m__CompanyTypeIDIsNull)
      rowOrdersDetails("ProductPLUCode") = dsDefault.Db.GetString(rdr, 3)
      rowOrdersDetails("ProductDescription") = dsDefault.Db.GetString(rdr, 4)
      ' ProductCost is written into the line before m_ItemtotalCost is computed below, so the cost
      ' reflects the product table rather than any value the caller supplied.
      rowOrdersDetails("ProductCost") = dsDefault.Db.GetDecimal(rdr, 5)
      rowOrdersDetails("ProductTax") = dsDefault.Db.GetBoolean(rdr, 6)
      rowOrdersDetails("CyhperType") = dsDefault.Db.GetString(rdr, 7)
      rdr.Close()
      dsDefault.CloseConnection(readConnection)
      ' A null ProductTypeID is allowed and yields an empty ProductType. A non-null ID with no
      ' matching row throws instead.
      If Not m__ProductTypeIDIsNull Then
         readConnection = dsDefault.GetReadOnlyConnection()
            readCommand = readConnection.GetCommand("SELECT [ProductType] FROM [ProductType] (NOLOCK) WHERE [ProductTypeID] = @ProductTypeID ", False)
            
               If readCommand.IDbCommand.Parameters.Count = 0 Then
                  readCommand.IDbCommand.Parameters.Add(New SqlParameter("@ProductTypeID", SqlDbType.Int))
               End If
            
            readCommand.SetParameter(0, m_ProductTypeID)
            rdr = readCommand.FetchData()
            If Not readCommand.HasMoreRows Then
               rdr.Close()
               dsDefault.CloseConnection(readConnection)
               Throw New ProductTypeForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "ProductType"))
            Else
               rowOrdersDetails("ProductType") = dsDefault.Db.GetString(rdr, 0)
               rdr.Close()
               dsDefault.CloseConnection(readConnection)
            End If
      Else
         rowOrdersDetails("ProductType") = ""
      End If
      ' Follows the same rule as ProductType: a null key gives an empty description, and a
      ' dangling key throws.
      If Not m__ProductPackagingIDIsNull Then
         readConnection = dsDefault.GetReadOnlyConnection()
            readCommand = readConnection.GetCommand("SELECT [ProductPackaging] FROM [ProductPackaging] (NOLOCK) WHERE [ProductPackagingID] = @ProductPackagingID ", False)
            
               If readCommand.IDbCommand.Parameters.Count = 0 Then
                  readCommand.IDbCommand.Parameters.Add(New SqlParameter("@ProductPackagingID", SqlDbType.Int))
               End If
            
            readCommand.SetParameter(0, m_ProductPackagingID)
            rdr = readCommand.FetchData()
            If Not readCommand.HasMoreRows Then
               rdr.Close()
               dsDefault.CloseConnection(readConnection)
               Throw New ProductPackagingForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "ProductPackaging"))
            Else
               rowOrdersDetails("ProductPackaging") = dsDefault.Db.GetString(rdr, 0)
               rdr.Close()
               dsDefault.CloseConnection(readConnection)
            End If
      Else
         rowOrdersDetails("ProductPackaging") = ""
      End If
      ' CompanyTypeID is a 16-bit key, which matches the SmallInt parameter and the GetInt16 read
      ' above.
      If Not m__CompanyTypeIDIsNull Then
         readConnection = dsDefault.GetReadOnlyConnection()
            readCommand = readConnection.GetCommand("SELECT [CompanyTypeDesc] FROM [CompanyType] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID ", False)
            
               If readCommand.IDbCommand.Parameters.Count = 0 Then
                  readCommand.IDbCommand.Parameters.Add(New SqlParameter("@CompanyTypeID", SqlDbType.SmallInt))
               End If
            
            readCommand.SetParameter(0, m_CompanyTypeID)
            rdr = readCommand.FetchData()
            If Not readCommand.HasMoreRows Then
               rdr.Close()
               dsDefault.CloseConnection(readConnection)
               Throw New CompanyTypeForeignKeyNotFoundException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("inex"), "CompanyType"))
            Else
               rowOrdersDetails("CompanyTypeDesc") = dsDefault.Db.GetString(rdr, 0)
               rdr.Close()
               dsDefault.CloseConnection(readConnection)
            End If
      Else
         rowOrdersDetails("CompanyTypeDesc") = ""
      End If
      ' Repeats the aggregate updates from OnLoadActionsOrdersdetails. Each total is assigned from
      ' its saved previous value rather than incremented, so running both methods gives the same
      ' result and does not count the line twice.
      If Gx_mode = StatementType.Insert Then
            rowOrders.OrderTotalItemOrdered = Convert.ToInt32(Decimal.Add(m__OrderTotalItemOrderedPrevious, rowOrdersDetails.ItemQuantity))
         Else
            If Gx_mode = StatementType.Update Then
               rowOrders.OrderTotalItemOrdered = Convert.ToInt32(Decimal.Subtract(Decimal.Add(m__OrderTotalItemOrderedPrevious, rowOrdersDetails.ItemQuantity), m__ItemQuantityPrevious))
            Else
               If Gx_mode = StatementType.Delete Then
                  rowOrders.OrderTotalItemOrdered = Convert.ToInt32(Decimal.Subtract(m__OrderTotalItemOrderedPrevious, m__ItemQuantityPrevious))
               End If
            End If
         End If
      If Gx_mode = StatementType.Insert Then
            rowOrders.OrderTotalItemPickedWeight = Convert.ToInt32(Decimal.Add(m__OrderTotalItemPickedWeightPrevious, rowOrdersDetails.OrderItemWeight))
         Else
            If Gx_mode = StatementType.Update Then
               rowOrders.OrderTotalItemPickedWeight = Convert.ToInt32(Decimal.Subtract(Decimal.Add(m__OrderTotalItemPickedWeightPrevious, rowOrdersDetails.OrderItemWeight), m__OrderItemWeightPrevious))
            Else
               If Gx_mode = StatementType.Delete Then
                  rowOrders.OrderTotalItemPickedWeight = Convert.ToInt32(Decimal.Subtract(m__OrderTotalItemPickedWeightPrevious, m__OrderItemWeightPrevious))
               End If
            End If
         End If
      If Gx_mode = StatementType.Insert Then
            rowOrders.OrderTotalWeight = Decimal.Add(m__OrderTotalWeightPrevious, rowOrdersDetails.OrderItemWeight)
         Else
            If Gx_mode = StatementType.Update Then
               rowOrders.OrderTotalWeight = Decimal.Subtract(Decimal.Add(m__OrderTotalWeightPrevious, rowOrdersDetails.OrderItemWeight), m__OrderItemWeightPrevious)
            Else
               If Gx_mode = StatementType.Delete Then
                  rowOrders.OrderTotalWeight = Decimal.Subtract(m__OrderTotalWeightPrevious, m__OrderItemWeightPrevious)
               End If
            End If
         End If
      ' Recomputed here after ProductCost was reloaded from the product table.
      If (Not rowOrdersDetails.OrderItemWeightBased) Then
            m_ItemtotalCost = Decimal.Multiply(rowOrdersDetails.OrderItemQuantity, rowOrdersDetails.ProductCost)
         Else
            m_ItemtotalCost = Decimal.Multiply(rowOrdersDetails.OrderItemWeight, rowOrdersDetails.ProductCost)
         End If
      If (Not rowOrdersDetails.OrderItemWeightBased) Then
            m_ItemTotalPrice = Decimal.Multiply(rowOrdersDetails.OrderItemQuantity, rowOrdersDetails.ItemUnitPrice)
         Else
            m_ItemTotalPrice = Decimal.Multiply(rowOrdersDetails.OrderItemWeight, rowOrdersDetails.ItemUnitPrice)
         End If
      If Gx_mode = StatementType.Insert Then
            rowOrders.OrderTotalCost = Decimal.Add(m__OrderTotalCostPrevious, m_ItemTotalPrice)
         Else
            If Gx_mode = StatementType.Update Then
               rowOrders.OrderTotalCost = Decimal.Subtract(Decimal.Add(m__OrderTotalCostPrevious, m_ItemTotalPrice), m__ItemTotalPricePrevious)
            Else
               If Gx_mode = StatementType.Delete Then
                  rowOrders.OrderTotalCost = Decimal.Subtract(m__OrderTotalCostPrevious, m__ItemTotalPricePrevious)
               End If
            End If
         End If
      If Gx_mode = StatementType.Insert Then
            rowOrders.OrderTotalItemPicked = Convert.ToInt32(Decimal.Add(m__OrderTotalItemPickedPrevious, rowOrdersDetails.OrderItemQuantity))
         Else
            If Gx_mode = StatementType.Update Then
               rowOrders.OrderTotalItemPicked = Convert.ToInt32(Decimal.Subtract(Decimal.Add(m__OrderTotalItemPickedPrevious, rowOrdersDetails.OrderItemQuantity), m__OrderItemQuantityPrevious))
            Else
               If Gx_mode = StatementType.Delete Then
                  rowOrders.OrderTotalItemPicked = Convert.ToInt32(Decimal.Subtract(m__OrderTotalItemPickedPrevious, m__OrderItemQuantityPrevious))
               End If
            End If
         End If
   End Sub

#End Region

#Region "CheckOptimisticConcurrency Methods"

   ''' <summary>
   ''' An Insert has no stored row to compare, so the method returns at once. Otherwise it re-reads
   ''' the stored line by OrderID and ProductID with UPDLOCK and compares the 14 non-key columns at
   ''' indexes 1 to 14 with the values captured in ReadRowOrdersdetails. OrderID and ProductID are
   ''' used only to find the row.
   ''' </summary>
   Private Sub CheckOptimisticConcurrencyOrdersdetails()
      If Gx_mode = StatementType.Insert Then
         Return
      End If
      Dim rdr As IDataReader
      Dim readCommand As ReadWriteCommand
      readCommand = connDefault.GetCommand("SELECT [OrderID], [OrderItemWeight], [InPickingList], [OrderItemWeightBased], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemQuantity], [ProductPick], [PriceChangeReason], [OrderItemNote], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady], [ProductID] FROM [OrdersDetails] (UPDLOCK) WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID ", False)
            
               If readCommand.IDbCommand.Parameters.Count = 0 Then
                  readCommand.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))
                  readCommand.IDbCommand.Parameters.Add(New SqlParameter("@ProductID", SqlDbType.Int))
               End If
            
            readCommand.SetParameter(0, rowOrdersDetails("OrderID"))
            readCommand.SetParameter(1, rowOrdersDetails("ProductID"))
            rdr = readCommand.FetchData()
            ' If the row is held by another lock, the reader is closed and an
            ' OrdersDetailsDataLockedException is thrown before any values are compared.
            If readCommand.Locked Then
               rdr.Close()
               Throw New OrdersDetailsDataLockedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("lock"), "OrdersDetails"))
            End If
      ' The columns are compared in three groups, and later groups are checked only while no
      ' difference has been found. When no stored row exists, HasMoreRows is false and AndAlso
      ' skips every read. The first group then sets _Condition, so a line deleted by someone else
      ' is reported as changed.
      _Condition = False
          ' Decimal and Boolean columns are compared with Equals, and string columns with
          ' ObjectStringEquals.
          If (Not (readCommand.HasMoreRows _
                      AndAlso (m__OrderItemWeightOriginal.Equals(dsDefault.Db.GetDecimal(rdr, 1)) _
                      AndAlso (m__InPickingListOriginal.Equals(dsDefault.Db.GetBoolean(rdr, 2)) _
                      AndAlso (m__OrderItemWeightBasedOriginal.Equals(dsDefault.Db.GetBoolean(rdr, 3)) _
                      AndAlso (Utils.StringUtil.ObjectStringEquals(m__OrderItemTypeOriginal, dsDefault.Db.GetString(rdr, 4)) _
                      AndAlso m__ItemUnitPriceOriginal.Equals(dsDefault.Db.GetDecimal(rdr, 5)))))))) Then
              _Condition = True
          End If
          If (Not _Condition) Then
              ' The second group covers the quantities, the pick flag, the price-change reason and
              ' the note.
              If (Not (m__ItemQuantityOriginal.Equals(dsDefault.Db.GetDecimal(rdr, 6)) _
                          AndAlso (m__OrderItemQuantityOriginal.Equals(dsDefault.Db.GetDecimal(rdr, 7)) _
                          AndAlso (m__ProductPickOriginal.Equals(dsDefault.Db.GetBoolean(rdr, 8)) _
                          AndAlso (Utils.StringUtil.ObjectStringEquals(m__PriceChangeReasonOriginal, dsDefault.Db.GetString(rdr, 9)) _
                          AndAlso Utils.StringUtil.ObjectStringEquals(m__OrderItemNoteOriginal, dsDefault.Db.GetString(rdr, 10))))))) Then
                  _Condition = True
              End If
          End If
          If (Not _Condition) Then
              ' The third group covers the detail ID, the pick info, the status code and the ready
              ' flag.
              If (Not (m__OrderDetailsIDOriginal.Equals(dsDefault.Db.GetInt32(rdr, 11)) _
                          AndAlso (Utils.StringUtil.ObjectStringEquals(m__OrderItemPickInfoOriginal, dsDefault.Db.GetString(rdr, 12)) _
                          AndAlso (Utils.StringUtil.ObjectStringEquals(m__OrderItemStatusCodeOriginal, dsDefault.Db.GetString(rdr, 13)) _
                          AndAlso m__OrderItemReadyOriginal.Equals(dsDefault.Db.GetBoolean(rdr, 14)))))) Then
                  _Condition = True
              End If
          End If
          ' Any mismatch in any group rejects the save with the "waschg" message for
          ' OrdersDetails.
          If (_Condition) Then
         rdr.Close()
         Throw New OrdersDetailsDataChangedException(String.Format(CultureInfo.InvariantCulture, resourceManager.GetString("waschg"), "OrdersDetails"))
      End If
         ' On a match only the reader is closed. The command came from connDefault, not from a
         ' read-only connection, so no connection is closed here.
         rdr.Close()
   End Sub

#End Region
End Class
