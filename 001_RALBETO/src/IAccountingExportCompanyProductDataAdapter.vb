' Sets out what an adapter for AccountingExportCompanyProductDataSet must implement: Fill and
' FillPage (the latter adding startRow and maxRows), each with or without a checkout Date range
' and an Integer product ID, plus a matching GetRecordCount and a Filter string.
Imports DeklaritLibrary

Public Interface IAccountingExportCompanyProductDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.AccountingExportCompanyProductDataSet) As Integer
    Function Fill(dataSet As RALBETO.AccountingExportCompanyProductDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngProductID As Integer) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportCompanyProductDataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' The criteria sit before startRow and maxRows, in the same order the filtered Fill and
    ''' GetRecordCount use.
    ''' </summary>
    Function FillPage(dataSet As RALBETO.AccountingExportCompanyProductDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngProductID As Integer, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngProductID As Integer) As Integer

    ' Properties
    Property Filter() As String

End Interface
