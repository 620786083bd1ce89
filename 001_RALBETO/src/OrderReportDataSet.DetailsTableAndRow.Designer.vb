Option Strict Off
Option Explicit On

Partial Public Class OrderReportDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class OrdersDetailsDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler
        
        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler
        
        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler
        
        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler
        
        Public Overloads Function NewOrdersDetailsRow() As OrdersDetailsRow
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow,OrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New OrdersDetailsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(OrdersDetailsRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.OrdersDetailsRowChangedEvent) Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row,OrdersDetailsRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.OrdersDetailsRowChangingEvent) Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row,OrdersDetailsRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.OrdersDetailsRowDeletedEvent) Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row,OrdersDetailsRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.OrdersDetailsRowDeletingEvent) Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row,OrdersDetailsRow), e.Action))
            End If
        End Sub
        
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class OrdersDetailsRow
        Inherits Global.System.Data.DataRow
        
        Private tableOrdersDetails As OrdersDetailsDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrdersDetails = CType(Me.Table,OrdersDetailsDataTable)
        End Sub
        
        Public Property OrderID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderIDColumn) = value
            End Set
        End Property
        
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function
        
        Public Sub SetOrderIDNull()
            Me(Me.tableOrdersDetails.OrderIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property OrderAccountID() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.OrderAccountIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.OrderAccountIDColumn) = value
            End Set
        End Property
        
        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderAccountIDColumn)
        End Function
        
        Public Sub SetOrderAccountIDNull()
            Me(Me.tableOrdersDetails.OrderAccountIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CreditReasonDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CreditReasonDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CreditReasonDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CreditReasonDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsCreditReasonDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CreditReasonDescriptionColumn)
        End Function
        
        Public Sub SetCreditReasonDescriptionNull()
            Me(Me.tableOrdersDetails.CreditReasonDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CreditInvoiceNum() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CreditInvoiceNumColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CreditInvoiceNum because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CreditInvoiceNumColumn) = value
            End Set
        End Property
        
        Public Function IsCreditInvoiceNumNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CreditInvoiceNumColumn)
        End Function
        
        Public Sub SetCreditInvoiceNumNull()
            Me(Me.tableOrdersDetails.CreditInvoiceNumColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CreditNote() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CreditNoteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CreditNote because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CreditNoteColumn) = value
            End Set
        End Property
        
        Public Function IsCreditNoteNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CreditNoteColumn)
        End Function
        
        Public Sub SetCreditNoteNull()
            Me(Me.tableOrdersDetails.CreditNoteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property EmployeeID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.EmployeeIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value EmployeeID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.EmployeeIDColumn) = value
            End Set
        End Property
        
        Public Function IsEmployeeIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.EmployeeIDColumn)
        End Function
        
        Public Sub SetEmployeeIDNull()
            Me(Me.tableOrdersDetails.EmployeeIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property EmployeeFirstName() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.EmployeeFirstNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.EmployeeFirstNameColumn) = value
            End Set
        End Property
        
        Public Function IsEmployeeFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.EmployeeFirstNameColumn)
        End Function
        
        Public Sub SetEmployeeFirstNameNull()
            Me(Me.tableOrdersDetails.EmployeeFirstNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property EmployeeLastName() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.EmployeeLastNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.EmployeeLastNameColumn) = value
            End Set
        End Property
        
        Public Function IsEmployeeLastNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.EmployeeLastNameColumn)
        End Function
        
        Public Sub SetEmployeeLastNameNull()
            Me(Me.tableOrdersDetails.EmployeeLastNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyIDColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyIDColumn)
        End Function
        
        Public Sub SetCompanyIDNull()
            Me(Me.tableOrdersDetails.CompanyIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyCode because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyCodeColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyCodeColumn)
        End Function
        
        Public Sub SetCompanyCodeNull()
            Me(Me.tableOrdersDetails.CompanyCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyName() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyNameColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyNameColumn)
        End Function
        
        Public Sub SetCompanyNameNull()
            Me(Me.tableOrdersDetails.CompanyNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyAddress because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyAddressColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyAddressNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyAddressColumn)
        End Function
        
        Public Sub SetCompanyAddressNull()
            Me(Me.tableOrdersDetails.CompanyAddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyStatus() As Short
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyStatusColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyStatus because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyStatusColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyStatusNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyStatusColumn)
        End Function
        
        Public Sub SetCompanyStatusNull()
            Me(Me.tableOrdersDetails.CompanyStatusColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyTruckRunNo() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyTruckRunNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTruckRunNoColumn)
        End Function
        
        Public Sub SetCompanyTruckRunNoNull()
            Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyDeliveryPriority() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyDeliveryPriorityColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyDeliveryPriority because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyDeliveryPriorityColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyDeliveryPriorityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyDeliveryPriorityColumn)
        End Function
        
        Public Sub SetCompanyDeliveryPriorityNull()
            Me(Me.tableOrdersDetails.CompanyDeliveryPriorityColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyCreditDays() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyCreditDaysColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyCreditDays because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyCreditDaysColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyCreditDaysNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyCreditDaysColumn)
        End Function
        
        Public Sub SetCompanyCreditDaysNull()
            Me(Me.tableOrdersDetails.CompanyCreditDaysColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyRebate() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyRebateColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyRebate because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyRebateColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyRebateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyRebateColumn)
        End Function
        
        Public Sub SetCompanyRebateNull()
            Me(Me.tableOrdersDetails.CompanyRebateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyDiscount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyDiscountColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyDiscount because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyDiscountColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyDiscountNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyDiscountColumn)
        End Function
        
        Public Sub SetCompanyDiscountNull()
            Me(Me.tableOrdersDetails.CompanyDiscountColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyCustomText1() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyCustomText1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyCustomText1 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyCustomText1Column) = value
            End Set
        End Property
        
        Public Function IsCompanyCustomText1Null() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyCustomText1Column)
        End Function
        
        Public Sub SetCompanyCustomText1Null()
            Me(Me.tableOrdersDetails.CompanyCustomText1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyCustomText2() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyCustomText2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyCustomText2 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyCustomText2Column) = value
            End Set
        End Property
        
        Public Function IsCompanyCustomText2Null() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyCustomText2Column)
        End Function
        
        Public Sub SetCompanyCustomText2Null()
            Me(Me.tableOrdersDetails.CompanyCustomText2Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyCustomText3() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyCustomText3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyCustomText3 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyCustomText3Column) = value
            End Set
        End Property
        
        Public Function IsCompanyCustomText3Null() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyCustomText3Column)
        End Function
        
        Public Sub SetCompanyCustomText3Null()
            Me(Me.tableOrdersDetails.CompanyCustomText3Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyCustomText4() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyCustomText4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyCustomText4 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyCustomText4Column) = value
            End Set
        End Property
        
        Public Function IsCompanyCustomText4Null() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyCustomText4Column)
        End Function
        
        Public Sub SetCompanyCustomText4Null()
            Me(Me.tableOrdersDetails.CompanyCustomText4Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyCustomText5() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyCustomText5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyCustomText5 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyCustomText5Column) = value
            End Set
        End Property
        
        Public Function IsCompanyCustomText5Null() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyCustomText5Column)
        End Function
        
        Public Sub SetCompanyCustomText5Null()
            Me(Me.tableOrdersDetails.CompanyCustomText5Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property SuburbName() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.SuburbNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value SuburbName because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.SuburbNameColumn) = value
            End Set
        End Property
        
        Public Function IsSuburbNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.SuburbNameColumn)
        End Function
        
        Public Sub SetSuburbNameNull()
            Me(Me.tableOrdersDetails.SuburbNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property SuburbPostcode() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.SuburbPostcodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value SuburbPostcode because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.SuburbPostcodeColumn) = value
            End Set
        End Property
        
        Public Function IsSuburbPostcodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.SuburbPostcodeColumn)
        End Function
        
        Public Sub SetSuburbPostcodeNull()
            Me(Me.tableOrdersDetails.SuburbPostcodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property StateName() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.StateNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value StateName because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.StateNameColumn) = value
            End Set
        End Property
        
        Public Function IsStateNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.StateNameColumn)
        End Function
        
        Public Sub SetStateNameNull()
            Me(Me.tableOrdersDetails.StateNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyPostalAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyPostalAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyPostalAddress because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyPostalAddressColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyPostalAddressNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyPostalAddressColumn)
        End Function
        
        Public Sub SetCompanyPostalAddressNull()
            Me(Me.tableOrdersDetails.CompanyPostalAddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyTel() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyTelColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyTel because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyTelColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyTelNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTelColumn)
        End Function
        
        Public Sub SetCompanyTelNull()
            Me(Me.tableOrdersDetails.CompanyTelColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property CompanyFax() As String
            Get
                Try 
                    Return CType(Me(Me.tableOrdersDetails.CompanyFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyFax because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOrdersDetails.CompanyFaxColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyFaxNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyFaxColumn)
        End Function
        
        Public Sub SetCompanyFaxNull()
            Me(Me.tableOrdersDetails.CompanyFaxColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
