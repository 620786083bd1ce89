Option Strict Off
Option Explicit On

Partial Public Class OrderReportDataSet
	Inherits Global.System.Data.DataSet
	
	Partial Public Class OrdersDetailsDataTable
		Inherits Global.System.Data.DataTable
		Implements Global.System.Collections.IEnumerable
		
		Private columnOrderID As Global.System.Data.DataColumn
		
		Private columnOrderAccountID As Global.System.Data.DataColumn
		
		Private columnCreditReasonDescription As Global.System.Data.DataColumn
		
		Private columnCreditInvoiceNum As Global.System.Data.DataColumn
		
		Private columnCreditNote As Global.System.Data.DataColumn
		
		Private columnEmployeeID As Global.System.Data.DataColumn
		
		Private columnEmployeeFirstName As Global.System.Data.DataColumn
		
		Private columnEmployeeLastName As Global.System.Data.DataColumn
		
		Private columnCompanyID As Global.System.Data.DataColumn
		
		Private columnCompanyCode As Global.System.Data.DataColumn
		
		Private columnCompanyName As Global.System.Data.DataColumn
		
		Private columnCompanyAddress As Global.System.Data.DataColumn
		
		Private columnCompanyStatus As Global.System.Data.DataColumn
		
		Private columnCompanyTruckRunNo As Global.System.Data.DataColumn
		
		Private columnCompanyDeliveryPriority As Global.System.Data.DataColumn
		
		Private columnCompanyCreditDays As Global.System.Data.DataColumn
		
		Private columnCompanyRebate As Global.System.Data.DataColumn
		
		Private columnCompanyDiscount As Global.System.Data.DataColumn
		
		Private columnCompanyCustomText1 As Global.System.Data.DataColumn
		
		Private columnCompanyCustomText2 As Global.System.Data.DataColumn
		
		Private columnCompanyCustomText3 As Global.System.Data.DataColumn
		
		Private columnCompanyCustomText4 As Global.System.Data.DataColumn
		
		Private columnCompanyCustomText5 As Global.System.Data.DataColumn
		
		Private columnSuburbName As Global.System.Data.DataColumn
		
		Private columnSuburbPostcode As Global.System.Data.DataColumn
		
		Private columnStateName As Global.System.Data.DataColumn
		
		Private columnCompanyPostalAddress As Global.System.Data.DataColumn
		
		Private columnCompanyTel As Global.System.Data.DataColumn
		
		Private columnCompanyFax As Global.System.Data.DataColumn
		
		Private columnCompanyEmailAddress As Global.System.Data.DataColumn
		
		Private columnOrderNo As Global.System.Data.DataColumn
		
		Private columnGroupID As Global.System.Data.DataColumn
		
		Private columnGroupName As Global.System.Data.DataColumn
		
		Private columnOrderedDate As Global.System.Data.DataColumn
		
		Private columnOrderCheckoutDate As Global.System.Data.DataColumn
		
		Private columnOrderInstructions As Global.System.Data.DataColumn
		
		Private columnOrderNote As Global.System.Data.DataColumn
		
		Private columnOrderDiscount As Global.System.Data.DataColumn
		
		Private columnOrderHalfPackaged As Global.System.Data.DataColumn
		
		Private columnOrderPackaged As Global.System.Data.DataColumn
		
		Private columnOrderDelivery As Global.System.Data.DataColumn
		
		Private columnOrderReady As Global.System.Data.DataColumn
		
		Private columnOrderExported As Global.System.Data.DataColumn
		
		Private columnOrderInactive As Global.System.Data.DataColumn
		
		Private columnProductID As Global.System.Data.DataColumn
		
		Private columnProductPLUCode As Global.System.Data.DataColumn
		
		Private columnProductDescription As Global.System.Data.DataColumn
		
		Private columnProductWeight As Global.System.Data.DataColumn
		
		Private columnCyhperType As Global.System.Data.DataColumn
		
		Private columnCompanyTypeDesc As Global.System.Data.DataColumn
		
		Private columnProductType As Global.System.Data.DataColumn
		
		Private columnProductPackaging As Global.System.Data.DataColumn
		
		Private columnProductTax As Global.System.Data.DataColumn
		
		Private columnProductCustomText1 As Global.System.Data.DataColumn
		
		Private columnProductCustomText2 As Global.System.Data.DataColumn
		
		Private columnProductCustomerCode As Global.System.Data.DataColumn
		
		Private columnOrderItemWeightBased As Global.System.Data.DataColumn
		
		Private columnOrderItemType As Global.System.Data.DataColumn
		
		Private columnItemUnitPrice As Global.System.Data.DataColumn
		
		Private columnItemQuantity As Global.System.Data.DataColumn
		
		Private columnOrderItemWeight As Global.System.Data.DataColumn
		
		Private columnOrderItemQuantity As Global.System.Data.DataColumn
		
		Private columnItemTotalPrice As Global.System.Data.DataColumn
		
		Private columnProductPick As Global.System.Data.DataColumn
		
		Private columnPriceChangeReason As Global.System.Data.DataColumn
		
		Private columnOrderItemNote As Global.System.Data.DataColumn
		
		Private columnInPickingList As Global.System.Data.DataColumn
		
		Private columnOrderCartonCount As Global.System.Data.DataColumn
		
		Private columnOrderHookCount As Global.System.Data.DataColumn
		
		Private columnOrderDetailsID As Global.System.Data.DataColumn
		
		Friend Sub InitVars()
			Me.columnOrderID = MyBase.Columns("OrderID")
			Me.columnOrderAccountID = MyBase.Columns("OrderAccountID")
			Me.columnCreditReasonDescription = MyBase.Columns("CreditReasonDescription")
			Me.columnCreditInvoiceNum = MyBase.Columns("CreditInvoiceNum")
			Me.columnCreditNote = MyBase.Columns("CreditNote")
			Me.columnEmployeeID = MyBase.Columns("EmployeeID")
			Me.columnEmployeeFirstName = MyBase.Columns("EmployeeFirstName")
			Me.columnEmployeeLastName = MyBase.Columns("EmployeeLastName")
			Me.columnCompanyID = MyBase.Columns("CompanyID")
			Me.columnCompanyCode = MyBase.Columns("CompanyCode")
			Me.columnCompanyName = MyBase.Columns("CompanyName")
			Me.columnCompanyAddress = MyBase.Columns("CompanyAddress")
			Me.columnCompanyStatus = MyBase.Columns("CompanyStatus")
			Me.columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
			Me.columnCompanyDeliveryPriority = MyBase.Columns("CompanyDeliveryPriority")
			Me.columnCompanyCreditDays = MyBase.Columns("CompanyCreditDays")
			Me.columnCompanyRebate = MyBase.Columns("CompanyRebate")
			Me.columnCompanyDiscount = MyBase.Columns("CompanyDiscount")
			Me.columnCompanyCustomText1 = MyBase.Columns("CompanyCustomText1")
			Me.columnCompanyCustomText2 = MyBase.Columns("CompanyCustomText2")
			Me.columnCompanyCustomText3 = MyBase.Columns("CompanyCustomText3")
			Me.columnCompanyCustomText4 = MyBase.Columns("CompanyCustomText4")
			Me.columnCompanyCustomText5 = MyBase.Columns("CompanyCustomText5")
			Me.columnSuburbName = MyBase.Columns("SuburbName")
			Me.columnSuburbPostcode = MyBase.Columns("SuburbPostcode")
			Me.columnStateName = MyBase.Columns("StateName")
			Me.columnCompanyPostalAddress = MyBase.Columns("CompanyPostalAddress")
			Me.columnCompanyTel = MyBase.Columns("CompanyTel")
			Me.columnCompanyFax = MyBase.Columns("CompanyFax")
			Me.columnCompanyEmailAddress = MyBase.Columns("CompanyEmailAddress")
			Me.columnOrderNo = MyBase.Columns("OrderNo")
			Me.columnGroupID = MyBase.Columns("GroupID")
			Me.columnGroupName = MyBase.Columns("GroupName")
			Me.columnOrderedDate = MyBase.Columns("OrderedDate")
			Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
			Me.columnOrderInstructions = MyBase.Columns("OrderInstructions")
			Me.columnOrderNote = MyBase.Columns("OrderNote")
			Me.columnOrderDiscount = MyBase.Columns("OrderDiscount")
			Me.columnOrderHalfPackaged = MyBase.Columns("OrderHalfPackaged")
			Me.columnOrderPackaged = MyBase.Columns("OrderPackaged")
			Me.columnOrderDelivery = MyBase.Columns("OrderDelivery")
			Me.columnOrderReady = MyBase.Columns("OrderReady")
			Me.columnOrderExported = MyBase.Columns("OrderExported")
			Me.columnOrderInactive = MyBase.Columns("OrderInactive")
			Me.columnProductID = MyBase.Columns("ProductID")
			Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
			Me.columnProductDescription = MyBase.Columns("ProductDescription")
			Me.columnProductWeight = MyBase.Columns("ProductWeight")
			Me.columnCyhperType = MyBase.Columns("CyhperType")
			Me.columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
			Me.columnProductType = MyBase.Columns("ProductType")
			Me.columnProductPackaging = MyBase.Columns("ProductPackaging")
			Me.columnProductTax = MyBase.Columns("ProductTax")
			Me.columnProductCustomText1 = MyBase.Columns("ProductCustomText1")
			Me.columnProductCustomText2 = MyBase.Columns("ProductCustomText2")
			Me.columnProductCustomerCode = MyBase.Columns("ProductCustomerCode")
			Me.columnOrderItemWeightBased = MyBase.Columns("OrderItemWeightBased")
			Me.columnOrderItemType = MyBase.Columns("OrderItemType")
			Me.columnItemUnitPrice = MyBase.Columns("ItemUnitPrice")
			Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
			Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
			Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
			Me.columnItemTotalPrice = MyBase.Columns("ItemTotalPrice")
			Me.columnProductPick = MyBase.Columns("ProductPick")
			Me.columnPriceChangeReason = MyBase.Columns("PriceChangeReason")
			Me.columnOrderItemNote = MyBase.Columns("OrderItemNote")
			Me.columnInPickingList = MyBase.Columns("InPickingList")
			Me.columnOrderCartonCount = MyBase.Columns("OrderCartonCount")
			Me.columnOrderHookCount = MyBase.Columns("OrderHookCount")
			Me.columnOrderDetailsID = MyBase.Columns("OrderDetailsID")
		End Sub
		
	End Class
	
End Class
