' Declares a fill-only contract for OrderViewDataSet, with typed and plain DataSet fills and
' pages. Its one filtered count/page/fill group takes fourteen filter values: order ID, order and
' invoice numbers, company name, a checkout date range, six Boolean status flags, a truck run
' number and an order location.
Imports System.Data
Public Interface IOrderViewDataAdapter
    Function FillPage(ByVal dataSet As OrderViewDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' intTruckRun is Int16, with a range of -32,768 to 32,767. An Integer holding 40000 cannot be
    ''' passed without an overflow, or a compile error under Option Strict On. The six Booleans are
    ''' consecutive, so a misordered call still compiles.
    ''' </summary>
    Function GetRecordCount(ByVal lngOrderID As Integer, ByVal strOrderNo As String, ByVal strCompanyName As String, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal blnUnpackaged As Boolean, ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, ByVal blnReady As Boolean, ByVal intTruckRun As Int16, ByVal strInvoiceNo As String, ByVal intOrderLocation As Integer) As Integer
    Function FillPage(ByVal dataSet As OrderViewDataSet, ByVal lngOrderID As Integer, ByVal strOrderNo As String, ByVal strCompanyName As String, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal blnUnpackaged As Boolean, ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, ByVal blnReady As Boolean, ByVal intTruckRun As Int16, ByVal strInvoiceNo As String, ByVal intOrderLocation As Integer, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderViewDataSet, ByVal lngOrderID As Integer, ByVal strOrderNo As String, ByVal strCompanyName As String, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal blnUnpackaged As Boolean, ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, ByVal blnReady As Boolean, ByVal intTruckRun As Int16, ByVal strInvoiceNo As String, ByVal intOrderLocation As Integer) As Integer
End Interface
