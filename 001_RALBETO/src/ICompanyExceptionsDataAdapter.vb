' Sets out what an adapter for CompanyExceptionsDataSet must implement: Fill and FillPage, each
' with or without a company ID and a product ID, plus GetRecordCount over that pair; it declares
' no Filter property.
Imports DeklaritLibrary

Public Interface ICompanyExceptionsDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.CompanyExceptionsDataSet) As Integer
    Function Fill(dataSet As RALBETO.CompanyExceptionsDataSet, lngCompanyID As Integer, lngProductID As Integer) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.CompanyExceptionsDataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As RALBETO.CompanyExceptionsDataSet, lngCompanyID As Integer, lngProductID As Integer, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' Both IDs come in the same order as in the filtered Fill.
    ''' </summary>
    Function GetRecordCount(lngCompanyID As Integer, lngProductID As Integer) As Integer

End Interface
