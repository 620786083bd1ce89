' Sets out what an adapter for CompanyGroupSalesDataSet must implement: Fill and FillPage, each
' with or without a checkout Date range and a group ID, plus GetRecordCount taking the same three
' values.
Imports DeklaritLibrary

Public Interface ICompanyGroupSalesDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.CompanyGroupSalesDataSet) As Integer
    Function Fill(dataSet As RALBETO.CompanyGroupSalesDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As Integer
    ''' <summary>
    ''' An argument declared as Data.DataSet binds here, since VB chooses overloads by declared
    ''' type.
    ''' </summary>
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.CompanyGroupSalesDataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As RALBETO.CompanyGroupSalesDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As Integer

    ' Properties
    Property Filter() As String

End Interface
