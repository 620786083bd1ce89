Option Strict Off
Option Explicit On

Partial Public Class OrderReportDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class OrdersDetailsRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CompanyEmailAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyEmailAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyEmailAddress because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyEmailAddressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCompanyEmailAddressNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyEmailAddressColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCompanyEmailAddressNull()
            Me(Me.tableOrdersDetails.CompanyEmailAddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderNo() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderNoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderNoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderNoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderNoNull()
            Me(Me.tableOrdersDetails.OrderNoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GroupID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.GroupIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value GroupID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.GroupIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGroupIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.GroupIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGroupIDNull()
            Me(Me.tableOrdersDetails.GroupIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GroupName() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.GroupNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value GroupName because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.GroupNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGroupNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.GroupNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGroupNameNull()
            Me(Me.tableOrdersDetails.GroupNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderedDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderedDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderedDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderedDateNull()
            Me(Me.tableOrdersDetails.OrderedDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderCheckoutDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderCheckoutDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderCheckoutDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderCheckoutDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderCheckoutDateNull()
            Me(Me.tableOrdersDetails.OrderCheckoutDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderInstructions() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderInstructionsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderInstructions because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderInstructionsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderInstructionsNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderInstructionsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderInstructionsNull()
            Me(Me.tableOrdersDetails.OrderInstructionsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderNote() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderNoteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderNote because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderNoteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderNoteNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderNoteColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderNoteNull()
            Me(Me.tableOrdersDetails.OrderNoteColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderDiscount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderDiscountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderDiscount because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderDiscountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderDiscountNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderDiscountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderDiscountNull()
            Me(Me.tableOrdersDetails.OrderDiscountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderHalfPackaged() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderHalfPackagedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderHalfPackaged because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderHalfPackagedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderHalfPackagedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderHalfPackagedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderHalfPackagedNull()
            Me(Me.tableOrdersDetails.OrderHalfPackagedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderPackaged() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderPackagedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderPackaged because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderPackagedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderPackagedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderPackagedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderPackagedNull()
            Me(Me.tableOrdersDetails.OrderPackagedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderDelivery() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderDeliveryColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderDelivery because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderDeliveryColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderDeliveryNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderDeliveryColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderDeliveryNull()
            Me(Me.tableOrdersDetails.OrderDeliveryColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderReady() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderReadyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderReady because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderReadyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderReadyNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderReadyColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderReadyNull()
            Me(Me.tableOrdersDetails.OrderReadyColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderExported() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderExportedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderExported because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderExportedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderExportedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderExportedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderExportedNull()
            Me(Me.tableOrdersDetails.OrderExportedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderInactive() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderInactiveColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderInactive because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderInactiveColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderInactiveNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderInactiveColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderInactiveNull()
            Me(Me.tableOrdersDetails.OrderInactiveColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProductID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProductIDNull()
            Me(Me.tableOrdersDetails.ProductIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProductPLUCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductPLUCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPLUCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProductPLUCodeNull()
            Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProductDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductDescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProductDescriptionNull()
            Me(Me.tableOrdersDetails.ProductDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProductWeight() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductWeightColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductWeight because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductWeightColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProductWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductWeightColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProductWeightNull()
            Me(Me.tableOrdersDetails.ProductWeightColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CyhperType() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CyhperTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CyhperType because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CyhperTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCyhperTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CyhperTypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCyhperTypeNull()
            Me(Me.tableOrdersDetails.CyhperTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CompanyTypeDesc() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyTypeDescColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyTypeDesc because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyTypeDescColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCompanyTypeDescNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTypeDescColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCompanyTypeDescNull()
            Me(Me.tableOrdersDetails.CompanyTypeDescColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProductType() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductType because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductTypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProductTypeNull()
            Me(Me.tableOrdersDetails.ProductTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProductPackaging() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductPackagingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductPackaging because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductPackagingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProductPackagingNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPackagingColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProductPackagingNull()
            Me(Me.tableOrdersDetails.ProductPackagingColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProductTax() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductTaxColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductTax because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductTaxColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProductTaxNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductTaxColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProductTaxNull()
            Me(Me.tableOrdersDetails.ProductTaxColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProductCustomText1() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductCustomText1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCustomText1 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductCustomText1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProductCustomText1Null() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductCustomText1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProductCustomText1Null()
            Me(Me.tableOrdersDetails.ProductCustomText1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProductCustomText2() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductCustomText2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCustomText2 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductCustomText2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProductCustomText2Null() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductCustomText2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProductCustomText2Null()
            Me(Me.tableOrdersDetails.ProductCustomText2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProductCustomerCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ProductCustomerCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCustomerCode because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ProductCustomerCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProductCustomerCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductCustomerCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProductCustomerCodeNull()
            Me(Me.tableOrdersDetails.ProductCustomerCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderItemWeightBased() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderItemWeightBasedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderItemWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderItemWeightBasedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderItemWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightBasedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderItemWeightBasedNull()
            Me(Me.tableOrdersDetails.OrderItemWeightBasedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderItemType() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderItemTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderItemType because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderItemTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderItemTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemTypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderItemTypeNull()
            Me(Me.tableOrdersDetails.OrderItemTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ItemUnitPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ItemUnitPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ItemUnitPrice because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ItemUnitPriceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsItemUnitPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemUnitPriceColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetItemUnitPriceNull()
            Me(Me.tableOrdersDetails.ItemUnitPriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ItemQuantity() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.ItemQuantityColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.ItemQuantityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemQuantityColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetItemQuantityNull()
            Me(Me.tableOrdersDetails.ItemQuantityColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderItemWeight() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderItemWeightColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderItemWeightColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderItemWeightNull()
            Me(Me.tableOrdersDetails.OrderItemWeightColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OrderItemQuantity() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderItemQuantityColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOrderItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemQuantityColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOrderItemQuantityNull()
            Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
