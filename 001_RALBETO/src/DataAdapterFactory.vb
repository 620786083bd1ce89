''' <summary>
''' Static entry point for every data adapter. It holds no logic of its own: each Get method passes
''' the call to the provider currently set in Provider, and the result comes from that provider.
''' </summary>
Public Class DataAdapterFactory

    ''' <summary>
    ''' Shared, so one provider serves every caller and thread in the application domain.
    ''' </summary>
    Shared daFactory As IDataAdapterFactory

    ''' <summary>
    ''' Must be set before any Get method is called. Until then daFactory is Nothing, and every Get
    ''' method throws a NullReferenceException instead of returning an adapter.
    ''' </summary>
    Public Shared Property Provider() As IDataAdapterFactory
        Get
            Return daFactory
        End Get
        Set(ByVal Value As IDataAdapterFactory)
            ' Replaces the provider for all later Get calls on every thread. Setting it to Nothing
            ' brings back the NullReferenceException on every Get call. This class never reads the
            ' old provider again.
            daFactory = Value
        End Set
    End Property

    ''' <summary>
    ''' All Get methods below follow the same rule. Each makes one call on the provider and returns
    ''' its result unchanged, with no caching, checks or fallback. Whether the caller gets a new
    ''' adapter each time or a shared one depends only on the provider.
    ''' </summary>
    Public Shared Function GetSecurityLevelDataAdapter() As ISecurityLevelDataAdapter

        ' The field is read again on each call, so a provider assigned after start-up code has
        ' already used this class still takes effect on the next Get. An adapter that was already
        ' handed out stays with its caller, and replacing Provider does not reach it.
        Return daFactory.GetSecurityLevelDataAdapter()

    End Function

    ''' <summary>
    ''' Each Get here calls the provider member with exactly the same name and returns that member's
    ''' interface type. A new adapter therefore needs a new member on IDataAdapterFactory, which
    ''' each implementation of that interface must then supply, plus a matching forwarder in this
    ''' class.
    ''' </summary>
    Public Shared Function GetOrdersDataAdapter() As IOrdersDataAdapter

        ' There is no Try block here. Any exception thrown inside the provider, for example while
        ' it builds the adapter, reaches the caller as thrown, and nothing is logged or wrapped on
        ' the way.
        Return daFactory.GetOrdersDataAdapter()

    End Function

    Public Shared Function GetLogDataAdapter() As ILogDataAdapter

        ' If the provider returns Nothing, that Nothing is passed straight back. The check falls
        ' to the caller, who would otherwise fail on first use of the adapter instead of at this
        ' call.
        Return daFactory.GetLogDataAdapter()

    End Function

    Public Shared Function GetEmployeePositionDataAdapter() As IEmployeePositionDataAdapter

        ' These methods are Shared, so callers need no instance of DataAdapterFactory. They write
        ' DataAdapterFactory.GetEmployeeDataAdapter() directly.
        Return daFactory.GetEmployeePositionDataAdapter()

    End Function

    Public Shared Function GetEmployeeDataAdapter() As IEmployeeDataAdapter

        Return daFactory.GetEmployeeDataAdapter()

    End Function

    Public Shared Function GetDeliveryDataAdapter() As IDeliveryDataAdapter

        ' The declared return type is the interface, so callers reach only the members of
        ' IDeliveryDataAdapter. The concrete class behind it can change with the provider without
        ' any change to calling code.
        Return daFactory.GetDeliveryDataAdapter()
    End Function

    Public Shared Function GetCreditsDataAdapter() As ICreditsDataAdapter

        Return daFactory.GetCreditsDataAdapter()
    End Function

    Public Shared Function GetCallTransactionDataAdapter() As ICallTransactionDataAdapter

        ' Suppose Provider is replaced between two calls to the same Get. The two calls then
        ' return adapters from two different providers, so code that needs one consistent source
        ' should fetch its adapters after the provider is settled.
        Return daFactory.GetCallTransactionDataAdapter()
    End Function

    Public Shared Function GetSearchOrderItemsDataAdapter() As ISearchOrderItemsDataAdapter

        Return daFactory.GetSearchOrderItemsDataAdapter()
    End Function
    Public Shared Function GetPriceChangeReasonRptViewDataAdapter() As IPriceChangeReasonRptViewDataAdapter
        ' Each call reads the field once, in a single expression, and so works with one provider.
        ' Nothing here ties together the results of separate Get calls, even when a caller uses
        ' them in one operation.
        Return daFactory.GetPriceChangeReasonRptViewDataAdapter()
    End Function

    Public Shared Function GetOrderZeroProductsNoNADataAdapter() As IOrderZeroProductsNoNADataAdapter
        ' GetOrderZeroProductsNoNADataAdapter and GetOrderZeroProductsDataAdapter are separate
        ' provider calls with separate return types. This class neither chooses between them nor
        ' derives one from the other.
        Return daFactory.GetOrderZeroProductsNoNADataAdapter()
    End Function

    Public Shared Function GetOrderZeroProductsDataAdapter() As IOrderZeroProductsDataAdapter
        Return daFactory.GetOrderZeroProductsDataAdapter()
    End Function

    Public Shared Function GetOrderViewDataAdapter() As IOrderViewDataAdapter
        Return daFactory.GetOrderViewDataAdapter()
    End Function

    Public Shared Function GetOrdersZeroValueDataAdapter() As IOrdersZeroValueDataAdapter
        ' This class does no data access of its own. Any work at this call beyond the forward is
        ' done inside the provider's GetOrdersZeroValueDataAdapter.
        Return daFactory.GetOrdersZeroValueDataAdapter()
    End Function

    Public Shared Function GetOrderReportDataAdapter() As IOrderReportDataAdapter
        Return daFactory.GetOrderReportDataAdapter()
    End Function

    Public Shared Function GetOrderDataDateRangeDataAdapter() As IOrderDataDateRangeDataAdapter
        Return daFactory.GetOrderDataDateRangeDataAdapter()
    End Function

    Public Shared Function GetOrderCompanyDataDateRangeDataAdapter() As IOrderCompanyDataDateRangeDataAdapter
        Return daFactory.GetOrderCompanyDataDateRangeDataAdapter()
    End Function

    Public Shared Function GetLogViewDataAdapter() As ILogViewDataAdapter
        Return daFactory.GetLogViewDataAdapter()
    End Function

    Public Shared Function GetEmployeeViewDataAdapter() As IEmployeeViewDataAdapter
        Return daFactory.GetEmployeeViewDataAdapter()
    End Function

    Public Shared Function GetDeliveryViewDataAdapter() As IDeliveryViewDataAdapter
        Return daFactory.GetDeliveryViewDataAdapter()
    End Function

    Public Shared Function GetDeliveryRptViewDataAdapter() As IDeliveryRptViewDataAdapter
        Return daFactory.GetDeliveryRptViewDataAdapter()
    End Function

    Public Shared Function GetCompanyGroupSalesDataAdapter() As ICompanyGroupSalesDataAdapter
        Return daFactory.GetCompanyGroupSalesDataAdapter()
    End Function

    Public Shared Function GetAccountingExportGroupDataAdapter() As IAccountingExportGroupDataAdapter
        Return daFactory.GetAccountingExportGroupDataAdapter()
    End Function

    Public Shared Function GetAccountingExport2DataAdapter() As IAccountingExport2DataAdapter
        ' This numbered variant is its own provider member with its own interface,
        ' IAccountingExport2DataAdapter. The provider resolves it independently of
        ' GetAccountingExportDataAdapter, and nothing here links the two.
        Return daFactory.GetAccountingExport2DataAdapter()
    End Function

    Public Shared Function GetAccountingExportDataAdapter() As IAccountingExportDataAdapter
        Return daFactory.GetAccountingExportDataAdapter()
    End Function

    Public Shared Function GetAccountingExportProductGroupDataAdapter() As IAccountingExportProductGroupDataAdapter
        Return daFactory.GetAccountingExportProductGroupDataAdapter()
    End Function

    Public Shared Function GetOrdersLocationDataAdapter() As IOrdersLocationDataAdapter
        Return daFactory.GetOrdersLocationDataAdapter()
    End Function

    Public Shared Function GetFreightCompanyDataAdapter() As IFreightCompanyDataAdapter
        Return daFactory.GetFreightCompanyDataAdapter()
    End Function

    Public Shared Function GetCreditReasonDataAdapter() As ICreditReasonDataAdapter
        Return daFactory.GetCreditReasonDataAdapter()
    End Function

    Public Shared Function GetCompanyStatusDataAdapter() As ICompanyStatusDataAdapter
        Return daFactory.GetCompanyStatusDataAdapter()
    End Function

    Public Shared Function GetCompanyDataAdapter() As ICompanyDataAdapter
        Return daFactory.GetCompanyDataAdapter()
    End Function

    Public Shared Function GetProductionRetailReportDataAdapter() As IProductionRetailReportDataAdapter
        ' None of these methods takes an argument, so the provider gets nothing from the caller to
        ' tailor the adapter with. Any per-caller setting has to be applied outside this call.
        Return daFactory.GetProductionRetailReportDataAdapter()
    End Function

    Public Shared Function GetProductionReportDataAdapter() As IProductionReportDataAdapter
        Return daFactory.GetProductionReportDataAdapter()
    End Function

    Public Shared Function GetProductionLevelReportDataAdapter() As IProductionLevelReportDataAdapter
        Return daFactory.GetProductionLevelReportDataAdapter()
    End Function

    Public Shared Function GetProductionHistoryReportDataAdapter() As IProductionHistoryReportDataAdapter
        Return daFactory.GetProductionHistoryReportDataAdapter()
    End Function

    Public Shared Function GetProductCompanySaleDataAdapter() As IProductCompanySaleDataAdapter
        Return daFactory.GetProductCompanySaleDataAdapter()
    End Function

    Public Shared Function GetPickingSlipViewDataAdapter() As IPickingSlipViewDataAdapter
        Return daFactory.GetPickingSlipViewDataAdapter()
    End Function

    Public Shared Function GetOrderShortagesByCompanyDataAdapter() As IOrderShortagesByCompanyDataAdapter
        Return daFactory.GetOrderShortagesByCompanyDataAdapter()
    End Function

    Public Shared Function GetOrderShortagesDataAdapter() As IOrderShortagesDataAdapter
        Return daFactory.GetOrderShortagesDataAdapter()
    End Function

    Public Shared Function GetOrderRptViewDataAdapter() As IOrderRptViewDataAdapter
        Return daFactory.GetOrderRptViewDataAdapter()
    End Function

    Public Shared Function GetOrderListRptViewDataAdapter() As IOrderListRptViewDataAdapter
        Return daFactory.GetOrderListRptViewDataAdapter()
    End Function

    Public Shared Function GetOrderDataDetailsDateRangeDataAdapter() As IOrderDataDetailsDateRangeDataAdapter
        Return daFactory.GetOrderDataDetailsDateRangeDataAdapter()
    End Function

    Public Shared Function GetGovermentSalesDataAdapter() As IGovermentSalesDataAdapter
        Return daFactory.GetGovermentSalesDataAdapter()
    End Function

    Public Shared Function GetdvProductSaleSummaryDataAdapter() As IdvProductSaleSummaryDataAdapter
        ' Visual Basic identifiers are case-insensitive, so the lowercase dv in this name plays no
        ' part in binding. The call resolves to the provider member of the same name whatever its
        ' casing.
        Return daFactory.GetdvProductSaleSummaryDataAdapter()
    End Function

    Public Shared Function GetCustomerSaleSummaryDataAdapter() As ICustomerSaleSummaryDataAdapter
        Return daFactory.GetCustomerSaleSummaryDataAdapter()
    End Function

    Public Shared Function GetCustomerSalesRptViewDataAdapter() As ICustomerSalesRptViewDataAdapter
        Return daFactory.GetCustomerSalesRptViewDataAdapter()
    End Function

    Public Shared Function GetAccountingExportProductCompanyDataAdapter() As IAccountingExportProductCompanyDataAdapter
        Return daFactory.GetAccountingExportProductCompanyDataAdapter()
    End Function

    Public Shared Function GetAccountingExportProduct2DataAdapter() As IAccountingExportProduct2DataAdapter
        ' Product2 and Product are, like the other numbered pairs, two distinct provider calls. A
        ' caller that wants both receives two separate adapters, whose concrete types the provider
        ' decides.
        Return daFactory.GetAccountingExportProduct2DataAdapter()
    End Function

    Public Shared Function GetAccountingExportProductDataAdapter() As IAccountingExportProductDataAdapter
        Return daFactory.GetAccountingExportProductDataAdapter()
    End Function

    Public Shared Function GetAccountingExportGroupProductDataAdapter() As IAccountingExportGroupProductDataAdapter
        Return daFactory.GetAccountingExportGroupProductDataAdapter()
    End Function

    Public Shared Function GetAccountingExportCompanyProductDataAdapter() As IAccountingExportCompanyProductDataAdapter
        Return daFactory.GetAccountingExportCompanyProductDataAdapter()
    End Function

    Public Shared Function GetVehicleDataAdapter() As IVehicleDataAdapter
        ' The order of methods in this class has no effect. A method reaches the provider only
        ' when it is called, so an adapter that is never requested is never asked for through this
        ' class.
        Return daFactory.GetVehicleDataAdapter()
    End Function

    Public Shared Function GetUnitOfMeasureDataAdapter() As IUnitOfMeasureDataAdapter
        Return daFactory.GetUnitOfMeasureDataAdapter()
    End Function

    Public Shared Function GetSuburbDataAdapter() As ISuburbDataAdapter
        Return daFactory.GetSuburbDataAdapter()
    End Function

    Public Shared Function GetStateDataAdapter() As IStateDataAdapter
        Return daFactory.GetStateDataAdapter()
    End Function

    Public Shared Function GetSpecieDataAdapter() As ISpecieDataAdapter
        Return daFactory.GetSpecieDataAdapter()
    End Function

    Public Shared Function GetSpecialsDataAdapter() As ISpecialsDataAdapter
        Return daFactory.GetSpecialsDataAdapter()
    End Function

    Public Shared Function GetProductTypeDataAdapter() As IProductTypeDataAdapter
        Return daFactory.GetProductTypeDataAdapter()
    End Function

    Public Shared Function GetProductPackagingDataAdapter() As IProductPackagingDataAdapter
        Return daFactory.GetProductPackagingDataAdapter()
    End Function

    Public Shared Function GetProductLocationDataAdapter() As IProductLocationDataAdapter
        Return daFactory.GetProductLocationDataAdapter()
    End Function

    Public Shared Function GetProductGroupDataAdapter() As IProductGroupDataAdapter
        Return daFactory.GetProductGroupDataAdapter()
    End Function

    Public Shared Function GetProductAreaDataAdapter() As IProductAreaDataAdapter
        Return daFactory.GetProductAreaDataAdapter()
    End Function

    Public Shared Function GetProductDataAdapter() As IProductDataAdapter
        Return daFactory.GetProductDataAdapter()
    End Function

    Public Shared Function GetOrderTemplatesDataAdapter() As IOrderTemplatesDataAdapter
        Return daFactory.GetOrderTemplatesDataAdapter()
    End Function

    Public Shared Function GetLogTypeDataAdapter() As ILogTypeDataAdapter
        Return daFactory.GetLogTypeDataAdapter()
    End Function

    Public Shared Function GetGroupDataAdapter() As IGroupDataAdapter
        Return daFactory.GetGroupDataAdapter()
    End Function

    Public Shared Function GetCypherDataAdapter() As ICypherDataAdapter
        Return daFactory.GetCypherDataAdapter()
    End Function

    Public Shared Function GetConfigDataAdapter() As IConfigDataAdapter
        ' There is no lazy default provider here, so even the earliest call during start-up needs
        ' Provider assigned beforehand. A static initializer that calls a Get before that
        ' assignment fails at that point.
        Return daFactory.GetConfigDataAdapter()
    End Function

    Public Shared Function GetCompanyTypeDataAdapter() As ICompanyTypeDataAdapter
        Return daFactory.GetCompanyTypeDataAdapter()
    End Function

    Public Shared Function GetCompanyContactDataAdapter() As ICompanyContactDataAdapter
        Return daFactory.GetCompanyContactDataAdapter()
    End Function

    Public Shared Function GetSuburbSearchDataAdapter() As ISuburbSearchDataAdapter
        Return daFactory.GetSuburbSearchDataAdapter()
    End Function

    Public Shared Function GetProductViewDataAdapter() As IProductViewDataAdapter
        Return daFactory.GetProductViewDataAdapter()
    End Function

    Public Shared Function GetProductSearchView2DataAdapter() As IProductSearchView2DataAdapter
        Return daFactory.GetProductSearchView2DataAdapter()
    End Function

    Public Shared Function GetProductSearchViewDataAdapter() As IProductSearchViewDataAdapter
        Return daFactory.GetProductSearchViewDataAdapter()
    End Function

    Public Shared Function GetProductExceptionsDataAdapter() As IProductExceptionsDataAdapter
        Return daFactory.GetProductExceptionsDataAdapter()
    End Function

    Public Shared Function GetProductDataDataAdapter() As IProductDataDataAdapter
        Return daFactory.GetProductDataDataAdapter()
    End Function

    Public Shared Function GetProductCompanyTypeViewDataAdapter() As IProductCompanyTypeViewDataAdapter
        ' No result is kept here, so a caller that wants to reuse one adapter must hold its own
        ' reference. Calling this Get again asks the provider anew, and the answer may be the same
        ' object or a new one.
        Return daFactory.GetProductCompanyTypeViewDataAdapter()
    End Function

    Public Shared Function GetOrderTemplateViewDataAdapter() As IOrderTemplateViewDataAdapter
        Return daFactory.GetOrderTemplateViewDataAdapter()
    End Function

    Public Shared Function GetDeliveryPriorityDetailsDataAdapter() As IDeliveryPriorityDetailsDataAdapter
        Return daFactory.GetDeliveryPriorityDetailsDataAdapter()
    End Function

    Public Shared Function GetDeliveriesDataDataAdapter() As IDeliveriesDataDataAdapter
        Return daFactory.GetDeliveriesDataDataAdapter()
    End Function

    Public Shared Function GetDailyExtraCallDataAdapter() As IDailyExtraCallDataAdapter
        Return daFactory.GetDailyExtraCallDataAdapter()
    End Function

    Public Shared Function GetDailyCallsOrderDetailsViewDataAdapter() As IDailyCallsOrderDetailsViewDataAdapter
        Return daFactory.GetDailyCallsOrderDetailsViewDataAdapter()
    End Function

    Public Shared Function GetDailyCallDataAdapter() As IDailyCallDataAdapter
        Return daFactory.GetDailyCallDataAdapter()
    End Function

    Public Shared Function GetCompanyViewDataAdapter() As ICompanyViewDataAdapter
        Return daFactory.GetCompanyViewDataAdapter()
    End Function

    Public Shared Function GetCompanyExceptionsDataAdapter() As ICompanyExceptionsDataAdapter
        Return daFactory.GetCompanyExceptionsDataAdapter()
    End Function

    Public Shared Function GetCompanyContactViewDataAdapter() As ICompanyContactViewDataAdapter
        ' Changing to a different provider implementation needs no edit to this method or the
        ' others, because they depend only on IDataAdapterFactory. The only difference is the
        ' object assigned to Provider.
        Return daFactory.GetCompanyContactViewDataAdapter()
    End Function

End Class
