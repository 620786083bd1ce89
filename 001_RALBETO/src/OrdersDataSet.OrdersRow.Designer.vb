Option Strict Off
Option Explicit On

Partial Public Class OrdersDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class OrdersRow
        Inherits Global.System.Data.DataRow
        
        Public Property CompanyName() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrders.CompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.CompanyNameColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CompanyNameColumn)
        End Function
        
        Public Sub SetCompanyNameNull()
            Me(Me.tableOrders.CompanyNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property FreightCompanyID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrders.FreightCompanyIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value FreightCompanyID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.FreightCompanyIDColumn) = value
            End Set
        End Property
        
        Public Function IsFreightCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableOrders.FreightCompanyIDColumn)
        End Function
        
        Public Sub SetFreightCompanyIDNull()
            Me(Me.tableOrders.FreightCompanyIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property FreightCompanyDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrders.FreightCompanyDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value FreightCompanyDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.FreightCompanyDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsFreightCompanyDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrders.FreightCompanyDescriptionColumn)
        End Function
        
        Public Sub SetFreightCompanyDescriptionNull()
            Me(Me.tableOrders.FreightCompanyDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrdersLocationID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrdersLocationIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrdersLocationID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrdersLocationIDColumn) = value
            End Set
        End Property
        
        Public Function IsOrdersLocationIDNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrdersLocationIDColumn)
        End Function
        
        Public Sub SetOrdersLocationIDNull()
            Me(Me.tableOrders.OrdersLocationIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrdersLocationDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrdersLocationDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrdersLocationDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrdersLocationDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsOrdersLocationDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrdersLocationDescriptionColumn)
        End Function
        
        Public Sub SetOrdersLocationDescriptionNull()
            Me(Me.tableOrders.OrdersLocationDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CreditReasonID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrders.CreditReasonIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CreditReasonID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.CreditReasonIDColumn) = value
            End Set
        End Property
        
        Public Function IsCreditReasonIDNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CreditReasonIDColumn)
        End Function
        
        Public Sub SetCreditReasonIDNull()
            Me(Me.tableOrders.CreditReasonIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CreditReasonDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrders.CreditReasonDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CreditReasonDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.CreditReasonDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsCreditReasonDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CreditReasonDescriptionColumn)
        End Function
        
        Public Sub SetCreditReasonDescriptionNull()
            Me(Me.tableOrders.CreditReasonDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CreditInvoiceNum() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrders.CreditInvoiceNumColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CreditInvoiceNum because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.CreditInvoiceNumColumn) = value
            End Set
        End Property
        
        Public Function IsCreditInvoiceNumNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CreditInvoiceNumColumn)
        End Function
        
        Public Sub SetCreditInvoiceNumNull()
            Me(Me.tableOrders.CreditInvoiceNumColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CreditNote() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrders.CreditNoteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CreditNote because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.CreditNoteColumn) = value
            End Set
        End Property
        
        Public Function IsCreditNoteNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CreditNoteColumn)
        End Function
        
        Public Sub SetCreditNoteNull()
            Me(Me.tableOrders.CreditNoteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderNo() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderNoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderNoColumn) = value
            End Set
        End Property
        
        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderNoColumn)
        End Function
        
        Public Sub SetOrderNoNull()
            Me(Me.tableOrders.OrderNoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderedDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderedDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderedDateColumn) = value
            End Set
        End Property
        
        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderedDateColumn)
        End Function
        
        Public Sub SetOrderedDateNull()
            Me(Me.tableOrders.OrderedDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderDiscount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderDiscountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderDiscount because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderDiscountColumn) = value
            End Set
        End Property
        
        Public Function IsOrderDiscountNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderDiscountColumn)
        End Function
        
        Public Sub SetOrderDiscountNull()
            Me(Me.tableOrders.OrderDiscountColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderTotalWeight() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderTotalWeightColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderTotalWeight because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderTotalWeightColumn) = value
            End Set
        End Property
        
        Public Function IsOrderTotalWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalWeightColumn)
        End Function
        
        Public Sub SetOrderTotalWeightNull()
            Me(Me.tableOrders.OrderTotalWeightColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderTotalCost() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderTotalCostColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderTotalCost because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderTotalCostColumn) = value
            End Set
        End Property
        
        Public Function IsOrderTotalCostNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalCostColumn)
        End Function
        
        Public Sub SetOrderTotalCostNull()
            Me(Me.tableOrders.OrderTotalCostColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderTotalCostWithDiscount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderTotalCostWithDiscountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderTotalCostWithDiscount because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderTotalCostWithDiscountColumn) = value
            End Set
        End Property
        
        Public Function IsOrderTotalCostWithDiscountNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalCostWithDiscountColumn)
        End Function
        
        Public Sub SetOrderTotalCostWithDiscountNull()
            Me(Me.tableOrders.OrderTotalCostWithDiscountColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderInstructions() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderInstructionsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderInstructions because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderInstructionsColumn) = value
            End Set
        End Property
        
        Public Function IsOrderInstructionsNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderInstructionsColumn)
        End Function
        
        Public Sub SetOrderInstructionsNull()
            Me(Me.tableOrders.OrderInstructionsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderNote() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderNoteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderNote because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderNoteColumn) = value
            End Set
        End Property
        
        Public Function IsOrderNoteNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderNoteColumn)
        End Function
        
        Public Sub SetOrderNoteNull()
            Me(Me.tableOrders.OrderNoteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderCartonCount() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderCartonCountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderCartonCount because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderCartonCountColumn) = value
            End Set
        End Property
        
        Public Function IsOrderCartonCountNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderCartonCountColumn)
        End Function
        
        Public Sub SetOrderCartonCountNull()
            Me(Me.tableOrders.OrderCartonCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderHookCount() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderHookCountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderHookCount because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderHookCountColumn) = value
            End Set
        End Property
        
        Public Function IsOrderHookCountNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderHookCountColumn)
        End Function
        
        Public Sub SetOrderHookCountNull()
            Me(Me.tableOrders.OrderHookCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderHalfPackaged() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderHalfPackagedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderHalfPackaged because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderHalfPackagedColumn) = value
            End Set
        End Property
        
        Public Function IsOrderHalfPackagedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderHalfPackagedColumn)
        End Function
        
        Public Sub SetOrderHalfPackagedNull()
            Me(Me.tableOrders.OrderHalfPackagedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderPackaged() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderPackagedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderPackaged because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderPackagedColumn) = value
            End Set
        End Property
        
        Public Function IsOrderPackagedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderPackagedColumn)
        End Function
        
        Public Sub SetOrderPackagedNull()
            Me(Me.tableOrders.OrderPackagedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderPickup() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderPickupColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderPickup because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderPickupColumn) = value
            End Set
        End Property
        
        Public Function IsOrderPickupNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderPickupColumn)
        End Function
        
        Public Sub SetOrderPickupNull()
            Me(Me.tableOrders.OrderPickupColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderCheckoutDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderCheckoutDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderCheckoutDateColumn) = value
            End Set
        End Property
        
        Public Function IsOrderCheckoutDateNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderCheckoutDateColumn)
        End Function
        
        Public Sub SetOrderCheckoutDateNull()
            Me(Me.tableOrders.OrderCheckoutDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderDelivery() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderDeliveryColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderDelivery because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderDeliveryColumn) = value
            End Set
        End Property
        
        Public Function IsOrderDeliveryNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderDeliveryColumn)
        End Function
        
        Public Sub SetOrderDeliveryNull()
            Me(Me.tableOrders.OrderDeliveryColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderReady() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderReadyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderReady because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderReadyColumn) = value
            End Set
        End Property
        
        Public Function IsOrderReadyNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderReadyColumn)
        End Function
        
        Public Sub SetOrderReadyNull()
            Me(Me.tableOrders.OrderReadyColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderExported() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderExportedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderExported because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderExportedColumn) = value
            End Set
        End Property
        
        Public Function IsOrderExportedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderExportedColumn)
        End Function
        
        Public Sub SetOrderExportedNull()
            Me(Me.tableOrders.OrderExportedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderPrinted() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderPrintedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderPrinted because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderPrintedColumn) = value
            End Set
        End Property
        
        Public Function IsOrderPrintedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderPrintedColumn)
        End Function
        
        Public Sub SetOrderPrintedNull()
            Me(Me.tableOrders.OrderPrintedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderSlip() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderSlipColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderSlip because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderSlipColumn) = value
            End Set
        End Property
        
        Public Function IsOrderSlipNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderSlipColumn)
        End Function
        
        Public Sub SetOrderSlipNull()
            Me(Me.tableOrders.OrderSlipColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderAccountID() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderAccountIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderAccountIDColumn) = value
            End Set
        End Property
        
        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderAccountIDColumn)
        End Function
        
        Public Sub SetOrderAccountIDNull()
            Me(Me.tableOrders.OrderAccountIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderInactive() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderInactiveColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderInactive because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderInactiveColumn) = value
            End Set
        End Property
        
        Public Function IsOrderInactiveNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderInactiveColumn)
        End Function
        
        Public Sub SetOrderInactiveNull()
            Me(Me.tableOrders.OrderInactiveColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderLocked() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderLockedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderLocked because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderLockedColumn) = value
            End Set
        End Property
        
        Public Function IsOrderLockedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderLockedColumn)
        End Function
        
        Public Sub SetOrderLockedNull()
            Me(Me.tableOrders.OrderLockedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderLockDateTime() As Date
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderLockDateTimeColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderLockDateTime because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderLockDateTimeColumn) = value
            End Set
        End Property
        
        Public Function IsOrderLockDateTimeNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderLockDateTimeColumn)
        End Function
        
        Public Sub SetOrderLockDateTimeNull()
            Me(Me.tableOrders.OrderLockDateTimeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderTotalItemOrdered() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderTotalItemOrderedColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderTotalItemOrdered because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderTotalItemOrderedColumn) = value
            End Set
        End Property
        
        Public Function IsOrderTotalItemOrderedNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalItemOrderedColumn)
        End Function
        
        Public Sub SetOrderTotalItemOrderedNull()
            Me(Me.tableOrders.OrderTotalItemOrderedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderTotalItemPicked() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrders.OrderTotalItemPickedColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderTotalItemPicked because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrders.OrderTotalItemPickedColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
