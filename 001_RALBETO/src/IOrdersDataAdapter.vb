' Declares the orders adapter contract: a DataSet Update, an unfiltered count, paged and whole
' fills, and lookups by order ID. It also has six count/page/fill groups, keyed by employee,
' company, orders location, credit reason, sales rep and freight company IDs. Each group follows
' one shape, GetRecordCountByX(key), FillPageByX(dataSet, key, startRow, maxRows) and
' FillByX(dataSet, key), with every key Int32.
Imports System.Data
Public Interface IOrdersDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As OrdersDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    ''' <summary>
    ''' This binds when the argument's static type is DataSet. An argument typed OrdersDataSet binds
    ''' to Fill(OrdersDataSet) instead, since an exact parameter type match is preferred.
    ''' </summary>
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCountByEmployeeID(ByVal employeeID As Int32) As Integer
    Function FillPageByEmployeeID(ByVal dataSet As OrdersDataSet, ByVal employeeID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByEmployeeID(ByVal dataSet As OrdersDataSet, ByVal employeeID As Int32) As Integer
    Function GetRecordCountByCompanyID(ByVal companyID As Int32) As Integer
    Function FillPageByCompanyID(ByVal dataSet As OrdersDataSet, ByVal companyID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByCompanyID(ByVal dataSet As OrdersDataSet, ByVal companyID As Int32) As Integer
    Function GetRecordCountByOrdersLocationID(ByVal ordersLocationID As Int32) As Integer
    Function FillPageByOrdersLocationID(ByVal dataSet As OrdersDataSet, ByVal ordersLocationID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByOrdersLocationID(ByVal dataSet As OrdersDataSet, ByVal ordersLocationID As Int32) As Integer
    Function GetRecordCountByCreditReasonID(ByVal creditReasonID As Int32) As Integer
    Function FillPageByCreditReasonID(ByVal dataSet As OrdersDataSet, ByVal creditReasonID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByCreditReasonID(ByVal dataSet As OrdersDataSet, ByVal creditReasonID As Int32) As Integer
    Function GetRecordCountBySalesRepID(ByVal salesRepID As Int32) As Integer
    Function FillPageBySalesRepID(ByVal dataSet As OrdersDataSet, ByVal salesRepID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillBySalesRepID(ByVal dataSet As OrdersDataSet, ByVal salesRepID As Int32) As Integer
    Function GetRecordCountByFreightCompanyID(ByVal freightCompanyID As Int32) As Integer
    Function FillPageByFreightCompanyID(ByVal dataSet As OrdersDataSet, ByVal freightCompanyID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByFreightCompanyID(ByVal dataSet As OrdersDataSet, ByVal freightCompanyID As Int32) As Integer
    Function Fill(ByVal dataSet As OrdersDataSet) As Integer
    ''' <summary>
    ''' Returns Integer for the same arguments that FillByOrderID takes. VB cannot overload on
    ''' return type alone, so the Boolean form has its own name.
    ''' </summary>
    Function Fill(ByVal dataSet As OrdersDataSet, ByVal orderID As Int32) As Integer
    ''' <summary>
    ''' Adding, removing or retyping any member here obliges every class that Implements
    ''' IOrdersDataAdapter to change to match.
    ''' </summary>
    Function FillByOrderID(ByVal dataSet As OrdersDataSet, ByVal orderID As Int32) As Boolean
End Interface
