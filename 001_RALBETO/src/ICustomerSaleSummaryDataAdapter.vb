' Sets out what an adapter for CustomerSaleSummaryDataSet must implement: Fill and FillPage, each
' with or without a start and end order Date, plus GetRecordCount over those dates.
Imports DeklaritLibrary

Public Interface ICustomerSaleSummaryDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.CustomerSaleSummaryDataSet) As Integer
    Function Fill(dataSet As RALBETO.CustomerSaleSummaryDataSet, dtStartOrderDate As Date, dtEndOrderDate As Date) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.CustomerSaleSummaryDataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As RALBETO.CustomerSaleSummaryDataSet, dtStartOrderDate As Date, dtEndOrderDate As Date, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' Takes the same date pair as the filtered Fill and FillPage.
    ''' </summary>
    Function GetRecordCount(dtStartOrderDate As Date, dtEndOrderDate As Date) As Integer

    ' Properties
    Property Filter() As String

End Interface
