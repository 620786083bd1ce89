' Sets out what an adapter for AccountingExportProductCompanyDataSet must implement: Fill and
' FillPage, each with or without a checkout Date range and an Integer company ID, plus a matching
' GetRecordCount and a Filter string.
Imports DeklaritLibrary

Public Interface IAccountingExportProductCompanyDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.AccountingExportProductCompanyDataSet) As Integer
    Function Fill(dataSet As RALBETO.AccountingExportProductCompanyDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngCompanyID As Integer) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportProductCompanyDataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' The dates and company ID precede startRow and maxRows, in the same order GetRecordCount
    ''' takes them.
    ''' </summary>
    Function FillPage(dataSet As RALBETO.AccountingExportProductCompanyDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngCompanyID As Integer, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngCompanyID As Integer) As Integer

    ' Properties
    Property Filter() As String

End Interface
