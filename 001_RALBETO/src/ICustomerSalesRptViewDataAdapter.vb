' Sets out what an adapter for CustomerSalesRptViewDataSet must implement: Fill and FillPage, each
' with or without a company name and an order Date range, plus GetRecordCount taking the same
' three values.
Imports DeklaritLibrary

Public Interface ICustomerSalesRptViewDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.CustomerSalesRptViewDataSet) As Integer
    Function Fill(dataSet As RALBETO.CustomerSalesRptViewDataSet, strCompanyName As String, dtStartOrderDate As Date, dtEndOrderDate As Date) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.CustomerSalesRptViewDataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' Name and dates precede startRow and maxRows, in the order GetRecordCount uses.
    ''' </summary>
    Function FillPage(dataSet As RALBETO.CustomerSalesRptViewDataSet, strCompanyName As String, dtStartOrderDate As Date, dtEndOrderDate As Date, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(strCompanyName As String, dtStartOrderDate As Date, dtEndOrderDate As Date) As Integer

    ' Properties
    Property Filter() As String

End Interface
