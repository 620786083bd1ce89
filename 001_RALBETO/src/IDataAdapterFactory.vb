''' <summary>
''' Hands out each data adapter by its interface, so callers depend only on these contracts and
''' the implementation behind them can change without touching callers. Adding an adapter
''' interface means adding a member here, and every class implementing this factory must then
''' implement it or it will not compile.
''' </summary>
Public Interface IDataAdapterFactory

    ' Methods
    Function GetAccountingExport2DataAdapter() As IAccountingExport2DataAdapter
    ''' <summary>
    ''' Every member is a parameterless function that returns exactly one adapter interface. A
    ''' caller picks the adapter only by which member it calls, and nothing is passed in to choose
    ''' between implementations.
    ''' </summary>
    Function GetAccountingExportCompanyProductDataAdapter() As IAccountingExportCompanyProductDataAdapter
    ''' <summary>
    ''' An implementing class binds each of its methods to these members through an Implements
    ''' clause. Its own method names and declaration order may therefore differ from the ones here,
    ''' but each return type must match exactly.
    ''' </summary>
    Function GetAccountingExportDataAdapter() As IAccountingExportDataAdapter
    Function GetAccountingExportGroupDataAdapter() As IAccountingExportGroupDataAdapter
    Function GetAccountingExportGroupProductDataAdapter() As IAccountingExportGroupProductDataAdapter
    ''' <summary>
    ''' Numbered variants such as Export2 and Product2 return different interface types from their
    ''' unnumbered counterparts, so a value from one cannot be assigned where the other is expected.
    ''' </summary>
    Function GetAccountingExportProduct2DataAdapter() As IAccountingExportProduct2DataAdapter
    ''' <summary>
    ''' ProductCompany and CompanyProduct, like ProductGroup and GroupProduct above, are separate
    ''' members with separate return types. Reversing the word order in a call gets a different
    ''' adapter.
    ''' </summary>
    Function GetAccountingExportProductCompanyDataAdapter() As IAccountingExportProductCompanyDataAdapter
    Function GetAccountingExportProductDataAdapter() As IAccountingExportProductDataAdapter
    Function GetAccountingExportProductGroupDataAdapter() As IAccountingExportProductGroupDataAdapter
    Function GetCallTransactionDataAdapter() As ICallTransactionDataAdapter
    Function GetCompanyContactDataAdapter() As ICompanyContactDataAdapter
    Function GetCompanyContactViewDataAdapter() As ICompanyContactViewDataAdapter
    Function GetCompanyDataAdapter() As ICompanyDataAdapter
    Function GetCompanyExceptionsDataAdapter() As ICompanyExceptionsDataAdapter
    Function GetCompanyGroupSalesDataAdapter() As ICompanyGroupSalesDataAdapter
    Function GetCompanyStatusDataAdapter() As ICompanyStatusDataAdapter
    Function GetCompanyTypeDataAdapter() As ICompanyTypeDataAdapter
    Function GetCompanyViewDataAdapter() As ICompanyViewDataAdapter
    ''' <summary>
    ''' Because the return types are interfaces, an implementer may hand back any class that
    ''' implements them, and nothing in this contract rules out returning Nothing.
    ''' </summary>
    Function GetConfigDataAdapter() As IConfigDataAdapter
    Function GetCreditReasonDataAdapter() As ICreditReasonDataAdapter
    Function GetCreditsDataAdapter() As ICreditsDataAdapter
    Function GetCustomerSalesRptViewDataAdapter() As ICustomerSalesRptViewDataAdapter
    Function GetCustomerSaleSummaryDataAdapter() As ICustomerSaleSummaryDataAdapter
    ''' <summary>
    ''' Use the name as it stands. Renaming a member here forces the same change in every
    ''' implementer's Implements clause and at every call site.
    ''' </summary>
    Function GetCypherDataAdapter() As ICypherDataAdapter
    Function GetDailyCallDataAdapter() As IDailyCallDataAdapter
    Function GetDailyCallsOrderDetailsViewDataAdapter() As IDailyCallsOrderDetailsViewDataAdapter
    Function GetDailyExtraCallDataAdapter() As IDailyExtraCallDataAdapter
    ''' <summary>
    ''' Delivery adapters differ in shape. Some take date or name arguments, and
    ''' IDeliveryPriorityDetailsDataAdapter takes none, so check each interface before swapping
    ''' one for another.
    ''' </summary>
    Function GetDeliveriesDataDataAdapter() As IDeliveriesDataDataAdapter
    ''' <summary>
    ''' Members are kept in rough alphabetical order only to make them easy to find. The order has
    ''' no effect on how Visual Basic matches implementations to members.
    ''' </summary>
    Function GetDeliveryDataAdapter() As IDeliveryDataAdapter
    Function GetDeliveryPriorityDetailsDataAdapter() As IDeliveryPriorityDetailsDataAdapter
    Function GetDeliveryRptViewDataAdapter() As IDeliveryRptViewDataAdapter
    Function GetDeliveryViewDataAdapter() As IDeliveryViewDataAdapter
    ''' <summary>
    ''' VB identifiers are case-insensitive, so the lowercase dv here resolves the same as any
    ''' other casing, but keep it as written to match IdvProductSaleSummaryDataAdapter.
    ''' </summary>
    Function GetdvProductSaleSummaryDataAdapter() As IdvProductSaleSummaryDataAdapter
    Function GetEmployeeDataAdapter() As IEmployeeDataAdapter
    Function GetEmployeePositionDataAdapter() As IEmployeePositionDataAdapter
    Function GetEmployeeViewDataAdapter() As IEmployeeViewDataAdapter
    Function GetFreightCompanyDataAdapter() As IFreightCompanyDataAdapter
    ''' <summary>
    ''' Keep this spelling exactly as written. The member name and the returned interface name share
    ''' it, and changing either one breaks implementers and callers.
    ''' </summary>
    Function GetGovermentSalesDataAdapter() As IGovermentSalesDataAdapter
    Function GetGroupDataAdapter() As IGroupDataAdapter
    Function GetLogDataAdapter() As ILogDataAdapter
    Function GetLogTypeDataAdapter() As ILogTypeDataAdapter
    Function GetLogViewDataAdapter() As ILogViewDataAdapter
    ''' <summary>
    ''' The date-range adapters are obtained with no arguments, so no range or other filter can be
    ''' chosen when getting them from the factory.
    ''' </summary>
    Function GetOrderCompanyDataDateRangeDataAdapter() As IOrderCompanyDataDateRangeDataAdapter
    Function GetOrderDataDateRangeDataAdapter() As IOrderDataDateRangeDataAdapter
    Function GetOrderDataDetailsDateRangeDataAdapter() As IOrderDataDetailsDateRangeDataAdapter
    Function GetOrderListRptViewDataAdapter() As IOrderListRptViewDataAdapter
    Function GetOrderReportDataAdapter() As IOrderReportDataAdapter
    Function GetOrderRptViewDataAdapter() As IOrderRptViewDataAdapter
    Function GetOrderShortagesDataAdapter() As IOrderShortagesDataAdapter
    Function GetOrderShortagesByCompanyDataAdapter() As IOrderShortagesByCompanyDataAdapter
    ''' <summary>
    ''' GetOrdersDataAdapter, GetOrderViewDataAdapter and the other Order members each return their
    ''' own interface. The singular and plural names are not aliases.
    ''' </summary>
    Function GetOrdersDataAdapter() As IOrdersDataAdapter
    Function GetOrdersLocationDataAdapter() As IOrdersLocationDataAdapter
    Function GetOrdersZeroValueDataAdapter() As IOrdersZeroValueDataAdapter
    Function GetOrderTemplatesDataAdapter() As IOrderTemplatesDataAdapter
    Function GetOrderTemplateViewDataAdapter() As IOrderTemplateViewDataAdapter
    Function GetOrderViewDataAdapter() As IOrderViewDataAdapter
    Function GetOrderZeroProductsDataAdapter() As IOrderZeroProductsDataAdapter
    ''' <summary>
    ''' The NoNA variant is a distinct member with its own return type, not an option of
    ''' GetOrderZeroProductsDataAdapter.
    ''' </summary>
    Function GetOrderZeroProductsNoNADataAdapter() As IOrderZeroProductsNoNADataAdapter
    Function GetPickingSlipViewDataAdapter() As IPickingSlipViewDataAdapter
    Function GetPriceChangeReasonRptViewDataAdapter() As IPriceChangeReasonRptViewDataAdapter
    Function GetProductAreaDataAdapter() As IProductAreaDataAdapter
    Function GetProductCompanySaleDataAdapter() As IProductCompanySaleDataAdapter
    Function GetProductCompanyTypeViewDataAdapter() As IProductCompanyTypeViewDataAdapter
    Function GetProductDataAdapter() As IProductDataAdapter
    ''' <summary>
    ''' GetProductDataDataAdapter and GetProductDataAdapter differ only by the repeated Data, yet
    ''' they return different interfaces, so check the return type when choosing between them.
    ''' </summary>
    Function GetProductDataDataAdapter() As IProductDataDataAdapter
    Function GetProductExceptionsDataAdapter() As IProductExceptionsDataAdapter
    Function GetProductGroupDataAdapter() As IProductGroupDataAdapter
    Function GetProductionHistoryReportDataAdapter() As IProductionHistoryReportDataAdapter
    Function GetProductionLevelReportDataAdapter() As IProductionLevelReportDataAdapter
    Function GetProductionReportDataAdapter() As IProductionReportDataAdapter
    Function GetProductionRetailReportDataAdapter() As IProductionRetailReportDataAdapter
    Function GetProductLocationDataAdapter() As IProductLocationDataAdapter
    Function GetProductPackagingDataAdapter() As IProductPackagingDataAdapter
    Function GetProductSearchViewDataAdapter() As IProductSearchViewDataAdapter
    ''' <summary>
    ''' Changing any return type here, even to a related interface, is a breaking change for every
    ''' implementer and for every caller that stores the result in a typed variable.
    ''' </summary>
    Function GetProductSearchView2DataAdapter() As IProductSearchView2DataAdapter
    Function GetProductTypeDataAdapter() As IProductTypeDataAdapter
    Function GetProductViewDataAdapter() As IProductViewDataAdapter
    Function GetSearchOrderItemsDataAdapter() As ISearchOrderItemsDataAdapter
    Function GetSecurityLevelDataAdapter() As ISecurityLevelDataAdapter
    Function GetSpecialsDataAdapter() As ISpecialsDataAdapter
    Function GetSpecieDataAdapter() As ISpecieDataAdapter
    Function GetStateDataAdapter() As IStateDataAdapter
    Function GetSuburbDataAdapter() As ISuburbDataAdapter
    Function GetSuburbSearchDataAdapter() As ISuburbSearchDataAdapter
    Function GetUnitOfMeasureDataAdapter() As IUnitOfMeasureDataAdapter
    ''' <summary>
    ''' An implementing method satisfies this member only if it is a Function with no parameters
    ''' whose return type is IVehicleDataAdapter. A Sub, or a function with a different signature,
    ''' will not bind through Implements.
    ''' </summary>
    Function GetVehicleDataAdapter() As IVehicleDataAdapter

End Interface
