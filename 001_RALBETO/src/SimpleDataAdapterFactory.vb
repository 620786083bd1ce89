' Supplies the data-access layer with adapter objects, transaction objects and the current
' configuration, each returned as an interface so callers never name a concrete class. Every
' adapter getter builds a new object on each call, so no adapter state passes between callers
' through this factory. The only shared state it touches is Configuration.Instance, which the
' configuration property reads and replaces. Each getter is Overridable, so a derived factory can
' return a different implementation of any adapter; the two transaction getters are not. The class
' holds no fields, so its calls can be made in any order.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Imports Deklarit.Data

''' <summary>
''' Implementing both interfaces lets one object serve as the adapter factory and the connected
''' factory. The transaction and configuration members below name IDeklaritTransactionFactory and
''' IDeklaritConfigurationFactory in their Implements clauses, which compiles only because one of
''' the two interfaces listed here inherits them. With no fields, one instance of this class behaves
''' the same as any other.
''' </summary>
Public Class SimpleDataAdapterFactory
 Implements IDataAdapterFactory, Deklarit.Configuration.IConnectedDataAdapterFactory

#Region " Adapter Factories"

''' <summary>
''' Each getter in this region has the same shape: it builds a new concrete adapter with its
''' parameterless constructor and returns it typed as the matching interface. Two calls therefore
''' give two separate objects, and a caller that keeps one does not affect another. Because the
''' getter is Overridable, a derived factory can return another class implementing the same
''' interface without any change to callers.
''' </summary>
Public Overridable Function GetSecurityLevelDataAdapter() As ISecurityLevelDataAdapter Implements IDataAdapterFactory.GetSecurityLevelDataAdapter
	Return New SecurityLevelDataAdapter
End Function

''' <summary>
''' The return type is the interface, not OrdersDataAdapter, so an override may return any class
''' implementing IOrdersDataAdapter. A caller that casts the result to OrdersDataAdapter to reach
''' members outside the interface would fail once such an override is in place.
''' </summary>
Public Overridable Function GetOrdersDataAdapter() As IOrdersDataAdapter Implements IDataAdapterFactory.GetOrdersDataAdapter
	Return New OrdersDataAdapter
End Function

''' <summary>
''' Log and LogView further down have separate adapters and interfaces, so overriding one getter in
''' a subclass leaves the other on its default class.
''' </summary>
Public Overridable Function GetLogDataAdapter() As ILogDataAdapter Implements IDataAdapterFactory.GetLogDataAdapter
	Return New LogDataAdapter
End Function

Public Overridable Function GetEmployeePositionDataAdapter() As IEmployeePositionDataAdapter Implements IDataAdapterFactory.GetEmployeePositionDataAdapter
	Return New EmployeePositionDataAdapter
End Function

Public Overridable Function GetEmployeeDataAdapter() As IEmployeeDataAdapter Implements IDataAdapterFactory.GetEmployeeDataAdapter
	Return New EmployeeDataAdapter
End Function

''' <summary>
''' With Option Strict on, the new DeliveryDataAdapter must widen to IDeliveryDataAdapter. If that
''' class stopped implementing the interface, the error would show here at compile time rather than
''' at run time.
''' </summary>
Public Overridable Function GetDeliveryDataAdapter() As IDeliveryDataAdapter Implements IDataAdapterFactory.GetDeliveryDataAdapter
	Return New DeliveryDataAdapter
End Function

Public Overridable Function GetCreditsDataAdapter() As ICreditsDataAdapter Implements IDataAdapterFactory.GetCreditsDataAdapter
	Return New CreditsDataAdapter
End Function

''' <summary>
''' Despite the word Transaction in its name, this returns a data adapter like its neighbours.
''' Database transactions come only from the GetDeklaritTransaction overloads in the next region.
''' </summary>
Public Overridable Function GetCallTransactionDataAdapter() As ICallTransactionDataAdapter Implements IDataAdapterFactory.GetCallTransactionDataAdapter
	Return New CallTransactionDataAdapter
End Function

Public Overridable Function GetSearchOrderItemsDataAdapter() As ISearchOrderItemsDataAdapter Implements IDataAdapterFactory.GetSearchOrderItemsDataAdapter
	Return New SearchOrderItemsDataAdapter
End Function

''' <summary>
''' Report-view adapters such as this one are created exactly like table adapters. The factory makes
''' no distinction between kinds of adapter, so any difference in how they read or write lies in the
''' adapter classes themselves.
''' </summary>
Public Overridable Function GetPriceChangeReasonRptViewDataAdapter() As IPriceChangeReasonRptViewDataAdapter Implements IDataAdapterFactory.GetPriceChangeReasonRptViewDataAdapter
	Return New PriceChangeReasonRptViewDataAdapter
End Function

''' <summary>
''' OrderZeroProductsNoNA and OrderZeroProducts, next, are distinct types with their own interfaces.
''' Overriding one getter does not change what the other returns.
''' </summary>
Public Overridable Function GetOrderZeroProductsNoNADataAdapter() As IOrderZeroProductsNoNADataAdapter Implements IDataAdapterFactory.GetOrderZeroProductsNoNADataAdapter
	Return New OrderZeroProductsNoNADataAdapter
End Function

Public Overridable Function GetOrderZeroProductsDataAdapter() As IOrderZeroProductsDataAdapter Implements IDataAdapterFactory.GetOrderZeroProductsDataAdapter
	Return New OrderZeroProductsDataAdapter
End Function

Public Overridable Function GetOrderViewDataAdapter() As IOrderViewDataAdapter Implements IDataAdapterFactory.GetOrderViewDataAdapter
	Return New OrderViewDataAdapter
End Function

Public Overridable Function GetOrdersZeroValueDataAdapter() As IOrdersZeroValueDataAdapter Implements IDataAdapterFactory.GetOrdersZeroValueDataAdapter
	Return New OrdersZeroValueDataAdapter
End Function

Public Overridable Function GetOrderReportDataAdapter() As IOrderReportDataAdapter Implements IDataAdapterFactory.GetOrderReportDataAdapter
	Return New OrderReportDataAdapter
End Function

Public Overridable Function GetOrderDataDateRangeDataAdapter() As IOrderDataDateRangeDataAdapter Implements IDataAdapterFactory.GetOrderDataDateRangeDataAdapter
	Return New OrderDataDateRangeDataAdapter
End Function

Public Overridable Function GetOrderCompanyDataDateRangeDataAdapter() As IOrderCompanyDataDateRangeDataAdapter Implements IDataAdapterFactory.GetOrderCompanyDataDateRangeDataAdapter
	Return New OrderCompanyDataDateRangeDataAdapter
End Function

Public Overridable Function GetLogViewDataAdapter() As ILogViewDataAdapter Implements IDataAdapterFactory.GetLogViewDataAdapter
	Return New LogViewDataAdapter
End Function

Public Overridable Function GetEmployeeViewDataAdapter() As IEmployeeViewDataAdapter Implements IDataAdapterFactory.GetEmployeeViewDataAdapter
	Return New EmployeeViewDataAdapter
End Function

Public Overridable Function GetDeliveryViewDataAdapter() As IDeliveryViewDataAdapter Implements IDataAdapterFactory.GetDeliveryViewDataAdapter
	Return New DeliveryViewDataAdapter
End Function

Public Overridable Function GetDeliveryRptViewDataAdapter() As IDeliveryRptViewDataAdapter Implements IDataAdapterFactory.GetDeliveryRptViewDataAdapter
	Return New DeliveryRptViewDataAdapter
End Function

Public Overridable Function GetCompanyGroupSalesDataAdapter() As ICompanyGroupSalesDataAdapter Implements IDataAdapterFactory.GetCompanyGroupSalesDataAdapter
	Return New CompanyGroupSalesDataAdapter
End Function

Public Overridable Function GetAccountingExportGroupDataAdapter() As IAccountingExportGroupDataAdapter Implements IDataAdapterFactory.GetAccountingExportGroupDataAdapter
	Return New AccountingExportGroupDataAdapter
End Function

''' <summary>
''' AccountingExport2, AccountingExport and the other AccountingExport getters each return their own
''' class. The numeric suffix is part of the type name, not an argument, so a caller cannot pick a
''' variant at run time through one getter; it must call the specific method.
''' </summary>
Public Overridable Function GetAccountingExport2DataAdapter() As IAccountingExport2DataAdapter Implements IDataAdapterFactory.GetAccountingExport2DataAdapter
	Return New AccountingExport2DataAdapter
End Function

Public Overridable Function GetAccountingExportDataAdapter() As IAccountingExportDataAdapter Implements IDataAdapterFactory.GetAccountingExportDataAdapter
	Return New AccountingExportDataAdapter
End Function

Public Overridable Function GetAccountingExportProductGroupDataAdapter() As IAccountingExportProductGroupDataAdapter Implements IDataAdapterFactory.GetAccountingExportProductGroupDataAdapter
	Return New AccountingExportProductGroupDataAdapter
End Function

Public Overridable Function GetOrdersLocationDataAdapter() As IOrdersLocationDataAdapter Implements IDataAdapterFactory.GetOrdersLocationDataAdapter
	Return New OrdersLocationDataAdapter
End Function

Public Overridable Function GetFreightCompanyDataAdapter() As IFreightCompanyDataAdapter Implements IDataAdapterFactory.GetFreightCompanyDataAdapter
	Return New FreightCompanyDataAdapter
End Function

Public Overridable Function GetCreditReasonDataAdapter() As ICreditReasonDataAdapter Implements IDataAdapterFactory.GetCreditReasonDataAdapter
	Return New CreditReasonDataAdapter
End Function

Public Overridable Function GetCompanyStatusDataAdapter() As ICompanyStatusDataAdapter Implements IDataAdapterFactory.GetCompanyStatusDataAdapter
	Return New CompanyStatusDataAdapter
End Function

Public Overridable Function GetCompanyDataAdapter() As ICompanyDataAdapter Implements IDataAdapterFactory.GetCompanyDataAdapter
	Return New CompanyDataAdapter
End Function

''' <summary>
''' The four Production report getters are independent. Filling two of these reports at once uses
''' two separate adapter objects, because each call constructs its own.
''' </summary>
Public Overridable Function GetProductionRetailReportDataAdapter() As IProductionRetailReportDataAdapter Implements IDataAdapterFactory.GetProductionRetailReportDataAdapter
	Return New ProductionRetailReportDataAdapter
End Function

Public Overridable Function GetProductionReportDataAdapter() As IProductionReportDataAdapter Implements IDataAdapterFactory.GetProductionReportDataAdapter
	Return New ProductionReportDataAdapter
End Function

Public Overridable Function GetProductionLevelReportDataAdapter() As IProductionLevelReportDataAdapter Implements IDataAdapterFactory.GetProductionLevelReportDataAdapter
	Return New ProductionLevelReportDataAdapter
End Function

Public Overridable Function GetProductionHistoryReportDataAdapter() As IProductionHistoryReportDataAdapter Implements IDataAdapterFactory.GetProductionHistoryReportDataAdapter
	Return New ProductionHistoryReportDataAdapter
End Function

Public Overridable Function GetProductCompanySaleDataAdapter() As IProductCompanySaleDataAdapter Implements IDataAdapterFactory.GetProductCompanySaleDataAdapter
	Return New ProductCompanySaleDataAdapter
End Function

Public Overridable Function GetPickingSlipViewDataAdapter() As IPickingSlipViewDataAdapter Implements IDataAdapterFactory.GetPickingSlipViewDataAdapter
	Return New PickingSlipViewDataAdapter
End Function

Public Overridable Function GetOrderShortagesByCompanyDataAdapter() As IOrderShortagesByCompanyDataAdapter Implements IDataAdapterFactory.GetOrderShortagesByCompanyDataAdapter
	Return New OrderShortagesByCompanyDataAdapter
End Function

Public Overridable Function GetOrderShortagesDataAdapter() As IOrderShortagesDataAdapter Implements IDataAdapterFactory.GetOrderShortagesDataAdapter
	Return New OrderShortagesDataAdapter
End Function

Public Overridable Function GetOrderRptViewDataAdapter() As IOrderRptViewDataAdapter Implements IDataAdapterFactory.GetOrderRptViewDataAdapter
	Return New OrderRptViewDataAdapter
End Function

Public Overridable Function GetOrderListRptViewDataAdapter() As IOrderListRptViewDataAdapter Implements IDataAdapterFactory.GetOrderListRptViewDataAdapter
	Return New OrderListRptViewDataAdapter
End Function

Public Overridable Function GetOrderDataDetailsDateRangeDataAdapter() As IOrderDataDetailsDateRangeDataAdapter Implements IDataAdapterFactory.GetOrderDataDetailsDateRangeDataAdapter
	Return New OrderDataDetailsDateRangeDataAdapter
End Function

''' <summary>
''' The name in the Implements clause must match the IDataAdapterFactory member exactly. VB binds
''' the implementation through that clause, not through the method's own name, so renaming this
''' method alone would still compile, while changing the clause would not unless the interface
''' changes too.
''' </summary>
Public Overridable Function GetGovermentSalesDataAdapter() As IGovermentSalesDataAdapter Implements IDataAdapterFactory.GetGovermentSalesDataAdapter
	Return New GovermentSalesDataAdapter
End Function

''' <summary>
''' The lower-case prefix belongs to both the interface and the class names and is kept as it
''' stands. VB names are case-insensitive, so a new type whose name differs from this one only in
''' case would clash with it.
''' </summary>
Public Overridable Function GetdvProductSaleSummaryDataAdapter() As IdvProductSaleSummaryDataAdapter Implements IDataAdapterFactory.GetdvProductSaleSummaryDataAdapter
	Return New dvProductSaleSummaryDataAdapter
End Function

Public Overridable Function GetCustomerSaleSummaryDataAdapter() As ICustomerSaleSummaryDataAdapter Implements IDataAdapterFactory.GetCustomerSaleSummaryDataAdapter
	Return New CustomerSaleSummaryDataAdapter
End Function

Public Overridable Function GetCustomerSalesRptViewDataAdapter() As ICustomerSalesRptViewDataAdapter Implements IDataAdapterFactory.GetCustomerSalesRptViewDataAdapter
	Return New CustomerSalesRptViewDataAdapter
End Function

Public Overridable Function GetAccountingExportProductCompanyDataAdapter() As IAccountingExportProductCompanyDataAdapter Implements IDataAdapterFactory.GetAccountingExportProductCompanyDataAdapter
	Return New AccountingExportProductCompanyDataAdapter
End Function

Public Overridable Function GetAccountingExportProduct2DataAdapter() As IAccountingExportProduct2DataAdapter Implements IDataAdapterFactory.GetAccountingExportProduct2DataAdapter
	Return New AccountingExportProduct2DataAdapter
End Function

Public Overridable Function GetAccountingExportProductDataAdapter() As IAccountingExportProductDataAdapter Implements IDataAdapterFactory.GetAccountingExportProductDataAdapter
	Return New AccountingExportProductDataAdapter
End Function

Public Overridable Function GetAccountingExportGroupProductDataAdapter() As IAccountingExportGroupProductDataAdapter Implements IDataAdapterFactory.GetAccountingExportGroupProductDataAdapter
	Return New AccountingExportGroupProductDataAdapter
End Function

Public Overridable Function GetAccountingExportCompanyProductDataAdapter() As IAccountingExportCompanyProductDataAdapter Implements IDataAdapterFactory.GetAccountingExportCompanyProductDataAdapter
	Return New AccountingExportCompanyProductDataAdapter
End Function

''' <summary>
''' The getters from here on are built the same way as those above. Their order within the region
''' has no effect on behaviour, since none of them depends on another.
''' </summary>
Public Overridable Function GetVehicleDataAdapter() As IVehicleDataAdapter Implements IDataAdapterFactory.GetVehicleDataAdapter
	Return New VehicleDataAdapter
End Function

Public Overridable Function GetUnitOfMeasureDataAdapter() As IUnitOfMeasureDataAdapter Implements IDataAdapterFactory.GetUnitOfMeasureDataAdapter
	Return New UnitOfMeasureDataAdapter
End Function

Public Overridable Function GetSuburbDataAdapter() As ISuburbDataAdapter Implements IDataAdapterFactory.GetSuburbDataAdapter
	Return New SuburbDataAdapter
End Function

Public Overridable Function GetStateDataAdapter() As IStateDataAdapter Implements IDataAdapterFactory.GetStateDataAdapter
	Return New StateDataAdapter
End Function

Public Overridable Function GetSpecieDataAdapter() As ISpecieDataAdapter Implements IDataAdapterFactory.GetSpecieDataAdapter
	Return New SpecieDataAdapter
End Function

Public Overridable Function GetSpecialsDataAdapter() As ISpecialsDataAdapter Implements IDataAdapterFactory.GetSpecialsDataAdapter
	Return New SpecialsDataAdapter
End Function

Public Overridable Function GetProductTypeDataAdapter() As IProductTypeDataAdapter Implements IDataAdapterFactory.GetProductTypeDataAdapter
	Return New ProductTypeDataAdapter
End Function

Public Overridable Function GetProductPackagingDataAdapter() As IProductPackagingDataAdapter Implements IDataAdapterFactory.GetProductPackagingDataAdapter
	Return New ProductPackagingDataAdapter
End Function

Public Overridable Function GetProductLocationDataAdapter() As IProductLocationDataAdapter Implements IDataAdapterFactory.GetProductLocationDataAdapter
	Return New ProductLocationDataAdapter
End Function

Public Overridable Function GetProductGroupDataAdapter() As IProductGroupDataAdapter Implements IDataAdapterFactory.GetProductGroupDataAdapter
	Return New ProductGroupDataAdapter
End Function

Public Overridable Function GetProductAreaDataAdapter() As IProductAreaDataAdapter Implements IDataAdapterFactory.GetProductAreaDataAdapter
	Return New ProductAreaDataAdapter
End Function

Public Overridable Function GetProductDataAdapter() As IProductDataAdapter Implements IDataAdapterFactory.GetProductDataAdapter
	Return New ProductDataAdapter
End Function

Public Overridable Function GetOrderTemplatesDataAdapter() As IOrderTemplatesDataAdapter Implements IDataAdapterFactory.GetOrderTemplatesDataAdapter
	Return New OrderTemplatesDataAdapter
End Function

Public Overridable Function GetLogTypeDataAdapter() As ILogTypeDataAdapter Implements IDataAdapterFactory.GetLogTypeDataAdapter
	Return New LogTypeDataAdapter
End Function

Public Overridable Function GetGroupDataAdapter() As IGroupDataAdapter Implements IDataAdapterFactory.GetGroupDataAdapter
	Return New GroupDataAdapter
End Function

Public Overridable Function GetCypherDataAdapter() As ICypherDataAdapter Implements IDataAdapterFactory.GetCypherDataAdapter
	Return New CypherDataAdapter
End Function

''' <summary>
''' ConfigDataAdapter is an ordinary adapter. Within this class it has no link to the
''' IDeklaritConfiguration property below, which reads Configuration.Instance directly instead of
''' going through any adapter.
''' </summary>
Public Overridable Function GetConfigDataAdapter() As IConfigDataAdapter Implements IDataAdapterFactory.GetConfigDataAdapter
	Return New ConfigDataAdapter
End Function

Public Overridable Function GetCompanyTypeDataAdapter() As ICompanyTypeDataAdapter Implements IDataAdapterFactory.GetCompanyTypeDataAdapter
	Return New CompanyTypeDataAdapter
End Function

Public Overridable Function GetCompanyContactDataAdapter() As ICompanyContactDataAdapter Implements IDataAdapterFactory.GetCompanyContactDataAdapter
	Return New CompanyContactDataAdapter
End Function

''' <summary>
''' SuburbSearch and Suburb are served by different adapter types. Overriding one getter to change
''' suburb lookups leaves the other unchanged.
''' </summary>
Public Overridable Function GetSuburbSearchDataAdapter() As ISuburbSearchDataAdapter Implements IDataAdapterFactory.GetSuburbSearchDataAdapter
	Return New SuburbSearchDataAdapter
End Function

Public Overridable Function GetProductViewDataAdapter() As IProductViewDataAdapter Implements IDataAdapterFactory.GetProductViewDataAdapter
	Return New ProductViewDataAdapter
End Function

''' <summary>
''' ProductSearchView2 and ProductSearchView, next, are separate types with separate interfaces.
''' Both are still created through parameterless constructors, so neither receives a connection or
''' other settings from this factory.
''' </summary>
Public Overridable Function GetProductSearchView2DataAdapter() As IProductSearchView2DataAdapter Implements IDataAdapterFactory.GetProductSearchView2DataAdapter
	Return New ProductSearchView2DataAdapter
End Function

Public Overridable Function GetProductSearchViewDataAdapter() As IProductSearchViewDataAdapter Implements IDataAdapterFactory.GetProductSearchViewDataAdapter
	Return New ProductSearchViewDataAdapter
End Function

Public Overridable Function GetProductExceptionsDataAdapter() As IProductExceptionsDataAdapter Implements IDataAdapterFactory.GetProductExceptionsDataAdapter
	Return New ProductExceptionsDataAdapter
End Function

Public Overridable Function GetProductDataDataAdapter() As IProductDataDataAdapter Implements IDataAdapterFactory.GetProductDataDataAdapter
	Return New ProductDataDataAdapter
End Function

Public Overridable Function GetProductCompanyTypeViewDataAdapter() As IProductCompanyTypeViewDataAdapter Implements IDataAdapterFactory.GetProductCompanyTypeViewDataAdapter
	Return New ProductCompanyTypeViewDataAdapter
End Function

Public Overridable Function GetOrderTemplateViewDataAdapter() As IOrderTemplateViewDataAdapter Implements IDataAdapterFactory.GetOrderTemplateViewDataAdapter
	Return New OrderTemplateViewDataAdapter
End Function

Public Overridable Function GetDeliveryPriorityDetailsDataAdapter() As IDeliveryPriorityDetailsDataAdapter Implements IDataAdapterFactory.GetDeliveryPriorityDetailsDataAdapter
	Return New DeliveryPriorityDetailsDataAdapter
End Function

Public Overridable Function GetDeliveriesDataDataAdapter() As IDeliveriesDataDataAdapter Implements IDataAdapterFactory.GetDeliveriesDataDataAdapter
	Return New DeliveriesDataDataAdapter
End Function

Public Overridable Function GetDailyExtraCallDataAdapter() As IDailyExtraCallDataAdapter Implements IDataAdapterFactory.GetDailyExtraCallDataAdapter
	Return New DailyExtraCallDataAdapter
End Function

Public Overridable Function GetDailyCallsOrderDetailsViewDataAdapter() As IDailyCallsOrderDetailsViewDataAdapter Implements IDataAdapterFactory.GetDailyCallsOrderDetailsViewDataAdapter
	Return New DailyCallsOrderDetailsViewDataAdapter
End Function

Public Overridable Function GetDailyCallDataAdapter() As IDailyCallDataAdapter Implements IDataAdapterFactory.GetDailyCallDataAdapter
	Return New DailyCallDataAdapter
End Function

Public Overridable Function GetCompanyViewDataAdapter() As ICompanyViewDataAdapter Implements IDataAdapterFactory.GetCompanyViewDataAdapter
	Return New CompanyViewDataAdapter
End Function

Public Overridable Function GetCompanyExceptionsDataAdapter() As ICompanyExceptionsDataAdapter Implements IDataAdapterFactory.GetCompanyExceptionsDataAdapter
	Return New CompanyExceptionsDataAdapter
End Function

''' <summary>
''' This is the last adapter getter. Adding a member to IDataAdapterFactory requires a matching
''' getter in this class, or the class no longer compiles, because every interface member must be
''' implemented.
''' </summary>
Public Overridable Function GetCompanyContactViewDataAdapter() As ICompanyContactViewDataAdapter Implements IDataAdapterFactory.GetCompanyContactViewDataAdapter
	Return New CompanyContactViewDataAdapter
End Function

#End Region

#Region "Deklarit Transaction Factory"

''' <summary>
''' Passes the caller's IsolationLevel straight to the DeklaritTransaction constructor; a caller
''' asking for IsolationLevel.Serializable gets exactly that value passed on, with no default or
''' check added here. Unlike the adapter getters, this method is not Overridable, so a derived
''' factory cannot swap in another transaction type by overriding it.
''' </summary>
Public Function GetDeklaritTransaction(ByVal level As IsolationLevel) As IDeklaritTransaction Implements Deklarit.Data.IDeklaritTransactionFactory.GetDeklaritTransaction
	Return New DeklaritTransaction(level)
End Function

''' <summary>
''' This overload uses DeklaritTransaction's parameterless constructor, so the isolation level in
''' effect is whatever that constructor chooses, not one set here. The two overloads implement the
''' same interface member name and are told apart only by their parameter lists.
''' </summary>
Public Function GetDeklaritTransaction() As IDeklaritTransaction Implements Deklarit.Data.IDeklaritTransactionFactory.GetDeklaritTransaction
	Return New DeklaritTransaction()
End Function

#End Region

#Region "Configuration"

''' <summary>
''' The property is named after the interface type but stores nothing in the factory. It forwards to
''' Configuration.Instance, reached through the name Configuration rather than through this object,
''' so the value is shared by every reader of Configuration.Instance and is not held per factory.
''' </summary>
Public Property IDeklaritConfiguration() As Deklarit.Configuration.IDeklaritConfiguration Implements Deklarit.Configuration.IDeklaritConfigurationFactory.IDeklaritConfiguration
	Get
		' The value is read afresh on every access with no caching here. A configuration assigned
		' through another factory, or directly on Configuration, is seen at once.
		Return Configuration.Instance
	End Get
	Set(ByVal Value As Deklarit.Configuration.IDeklaritConfiguration)
		' Assigning through any factory replaces the configuration for every other reader of
		' Configuration.Instance. Value is not checked here, so Nothing is passed on unchanged.
		Configuration.Instance = Value
	End Set
End Property

#End Region


End Class
