Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Deklarit.Data

''' <summary>
''' The steps of OrdersDataAdapter that its other pieces call but none of them holds: loading an
''' order by key or from a scan with its lines, reading a row's original values before a save, and
''' the lines' scan, confirmation and add steps.
''' </summary>
Partial Public Class OrdersDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, IOrdersDataAdapter

    ''' <summary>
    ''' Loads the order whose OrderID rowOrders holds, then its lines. Nothing is added when the
    ''' order is not stored; RcdFound14 then stays 0.
    ''' </summary>
    Private Sub LoadTableOrders()
        GetByPrimaryKey()
        If RcdFound14 = 1 Then
            AddRowOrders()
            LoadChildOrdersdetails()
        End If
    End Sub

    ''' <summary>
    ''' Adds the order the scan has just read, with its totals, then loads its lines.
    ''' </summary>
    Private Sub LoadRowOrders()
        GetOrderTotalWeight(rowOrders.OrderID)
        GetOrderTotalItemOrdered(rowOrders.OrderID)
        GetOrderTotalItemPickedWeight(rowOrders.OrderID)
        AddRowOrders()
        LoadChildOrdersdetails()
    End Sub

    ''' <summary>
    ''' Completes an order read by key: its totals and the descriptions behind its optional keys,
    ''' which the key read does not select. A key with no stored row leaves its description empty.
    ''' </summary>
    Private Sub LoadOrders()
        GetOrderTotalWeight(rowOrders.OrderID)
        GetOrderTotalItemOrdered(rowOrders.OrderID)
        GetOrderTotalItemPickedWeight(rowOrders.OrderID)
        Dim roConnection As ReadOnlyConnection = dsDefault.GetReadOnlyConnection()
        Dim c As ReadOnlyCommand = roConnection.GetCommand("SELECT T2.[CompanyName], T3.[FreightCompanyDescription], T4.[OrdersLocationDescription], T5.[CreditReasonDescription] FROM (((([Orders] T1 (NOLOCK) LEFT JOIN [Company] T2 (NOLOCK) ON T2.[CompanyID] = T1.[CompanyID]) LEFT JOIN [FreightCompany] T3 (NOLOCK) ON T3.[FreightCompanyID] = T1.[FreightCompanyID]) LEFT JOIN [OrdersLocation] T4 (NOLOCK) ON T4.[OrdersLocationID] = T1.[OrdersLocationID]) LEFT JOIN [CreditReason] T5 (NOLOCK) ON T5.[CreditReasonID] = T1.[CreditReasonID]) WHERE T1.[OrderID] = @OrderID ", False)
        If c.IDbCommand.Parameters.Count = 0 Then
            c.IDbCommand.Parameters.Add(New SqlParameter("@OrderID", SqlDbType.Int))
        End If
        c.SetParameter(0, rowOrders("OrderID"))
        Dim reader As IDataReader = c.FetchData()
        If c.HasMoreRows Then
            rowOrders("CompanyName") = dsDefault.Db.GetString(reader, 0)
            rowOrders("FreightCompanyDescription") = dsDefault.Db.GetString(reader, 1)
            rowOrders("OrdersLocationDescription") = dsDefault.Db.GetString(reader, 2)
            rowOrders("CreditReasonDescription") = dsDefault.Db.GetString(reader, 3)
        End If
        reader.Close()
        dsDefault.CloseConnection(roConnection)
    End Sub

    ''' <summary>
    ''' Sets the statement the order's row state asks for and keeps the values the row was loaded
    ''' with, which CheckOptimisticConcurrencyOrders compares with the stored row. An added row
    ''' has no original version, so its current values stand in. A deleted row is replaced by a
    ''' copy of its original values, since its current values can't be read.
    ''' </summary>
    Private Sub ReadRowOrders()
        Gx_mode = Deklarit.Utils.Mode.FromRowState(rowOrders.RowState)
        Dim version As DataRowVersion = DataRowVersion.Original
        If rowOrders.RowState = DataRowState.Added Then
            version = DataRowVersion.Current
        End If
        m__OrderDiscountOriginal = rowOrders("OrderDiscount", version)
        m__OrderNoteOriginal = rowOrders("OrderNote", version)
        m__OrderDeliveryOriginal = rowOrders("OrderDelivery", version)
        m__OrderExportedOriginal = rowOrders("OrderExported", version)
        m__OrderReadyOriginal = rowOrders("OrderReady", version)
        m__OrderPrintedOriginal = rowOrders("OrderPrinted", version)
        m__OrderSlipOriginal = rowOrders("OrderSlip", version)
        m__OrderLockedOriginal = rowOrders("OrderLocked", version)
        m__OrderHalfPackagedOriginal = rowOrders("OrderHalfPackaged", version)
        m__OrderPackagedOriginal = rowOrders("OrderPackaged", version)
        m__OrderPickupOriginal = rowOrders("OrderPickup", version)
        m__CreditInvoiceNumOriginal = rowOrders("CreditInvoiceNum", version)
        m__CreditNoteOriginal = rowOrders("CreditNote", version)
        m__OrderNoOriginal = rowOrders("OrderNo", version)
        m__OrderedDateOriginal = rowOrders("OrderedDate", version)
        m__OrderInstructionsOriginal = rowOrders("OrderInstructions", version)
        m__OrderCartonCountOriginal = rowOrders("OrderCartonCount", version)
        m__OrderHookCountOriginal = rowOrders("OrderHookCount", version)
        m__OrderCheckoutDateOriginal = rowOrders("OrderCheckoutDate", version)
        m__OrderAccountIDOriginal = rowOrders("OrderAccountID", version)
        m__OrderInactiveOriginal = rowOrders("OrderInactive", version)
        m__OrderLockDateTimeOriginal = rowOrders("OrderLockDateTime", version)
        m__EmployeeIDOriginal = rowOrders("EmployeeID", version)
        m__SalesRepIDOriginal = rowOrders("SalesRepID", version)
        m__CompanyIDOriginal = rowOrders("CompanyID", version)
        m__OrdersLocationIDOriginal = rowOrders("OrdersLocationID", version)
        m__CreditReasonIDOriginal = rowOrders("CreditReasonID", version)
        m__FreightCompanyIDOriginal = rowOrders("FreightCompanyID", version)
        _Gxremove = (rowOrders.RowState = DataRowState.Deleted)
        If _Gxremove Then
            rowOrders = CType(Deklarit.Utils.DataSetUtil.CloneOriginalDataRow(rowOrders), OrdersDataSet.OrdersRow)
        End If
    End Sub

    ''' <summary>
    ''' Copies the line the scan stands on into rowOrdersDetails and sets RcdFound22 to 1; at the
    ''' end of the scan the row is left as it is and RcdFound22 stays 0. The product's type,
    ''' packaging and company type keys are kept with their null flags, as the line checks keep
    ''' them.
    ''' </summary>
    Private Sub ScanLoadOrdersdetails()
        Gx_mode = StatementType.Select
        If cmOrdersDetailsSelect2.HasMoreRows Then
            RcdFound22 = 1
            m_ProductTypeID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 0, m__ProductTypeIDIsNull)
            m_ProductPackagingID = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 1, m__ProductPackagingIDIsNull)
            m_CompanyTypeID = dsDefault.Db.GetInt16(OrdersDetailsSelect2, 2, m__CompanyTypeIDIsNull)
            rowOrdersDetails("OrderID") = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 3)
            rowOrdersDetails("OrderItemWeight") = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 4)
            rowOrdersDetails("InPickingList") = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 5)
            rowOrdersDetails("ProductPLUCode") = dsDefault.Db.GetString(OrdersDetailsSelect2, 6)
            rowOrdersDetails("ProductDescription") = dsDefault.Db.GetString(OrdersDetailsSelect2, 7)
            rowOrdersDetails("CompanyTypeDesc") = dsDefault.Db.GetString(OrdersDetailsSelect2, 8)
            rowOrdersDetails("ProductType") = dsDefault.Db.GetString(OrdersDetailsSelect2, 9)
            rowOrdersDetails("ProductPackaging") = dsDefault.Db.GetString(OrdersDetailsSelect2, 10)
            rowOrdersDetails("ProductCost") = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 11)
            rowOrdersDetails("ProductTax") = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 12)
            rowOrdersDetails("OrderItemWeightBased") = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 13)
            rowOrdersDetails("OrderItemType") = dsDefault.Db.GetString(OrdersDetailsSelect2, 14)
            rowOrdersDetails("ItemUnitPrice") = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 15)
            rowOrdersDetails("ItemQuantity") = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 16)
            rowOrdersDetails("OrderItemQuantity") = dsDefault.Db.GetDecimal(OrdersDetailsSelect2, 17)
            rowOrdersDetails("ProductPick") = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 18)
            rowOrdersDetails("PriceChangeReason") = dsDefault.Db.GetString(OrdersDetailsSelect2, 19)
            rowOrdersDetails("OrderItemNote") = dsDefault.Db.GetString(OrdersDetailsSelect2, 20)
            rowOrdersDetails("OrderDetailsID") = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 21)
            rowOrdersDetails("OrderItemPickInfo") = dsDefault.Db.GetString(OrdersDetailsSelect2, 22)
            rowOrdersDetails("OrderItemStatusCode") = dsDefault.Db.GetString(OrdersDetailsSelect2, 23)
            rowOrdersDetails("OrderItemReady") = dsDefault.Db.GetBoolean(OrdersDetailsSelect2, 24)
            rowOrdersDetails("ProductID") = dsDefault.Db.GetInt32(OrdersDetailsSelect2, 25)
            rowOrdersDetails("CyhperType") = dsDefault.Db.GetString(OrdersDetailsSelect2, 26)
        End If
    End Sub

    Private Sub ScanEndOrdersdetails()
        OrdersDetailsSelect2.Close()
        dsDefault.CloseConnection(connOrdersDetailsSelect2)
    End Sub

    ''' <summary>
    ''' Raises OrdersDetailsUpdating after the line's checks and before its SQL runs.
    ''' </summary>
    Private Sub AfterConfirmOrdersdetails()
        OnOrdersDetailsUpdating(New OrdersDetailsEventArgs(rowOrdersDetails, Gx_mode))
    End Sub

    ''' <summary>
    ''' Adds a loaded line with the price and cost that OnLoadActionsOrdersdetails has just worked
    ''' out for it; ReadRowOrdersdetails reads the price back when the line is saved.
    ''' </summary>
    Private Sub AddRowOrdersdetails()
        rowOrdersDetails("ItemTotalPrice") = m_ItemTotalPrice
        rowOrdersDetails("ItemtotalCost") = m_ItemtotalCost
        OrdersSet.OrdersDetails.AddOrdersDetailsRow(rowOrdersDetails)
    End Sub

End Class
