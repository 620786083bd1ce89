' Sets out what an adapter for AccountingExportProductDataSet must implement: Fill and FillPage,
' each with or without start and end checkout Dates, plus GetRecordCount taking the same dates.
Imports DeklaritLibrary

Public Interface IAccountingExportProductDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.AccountingExportProductDataSet) As Integer
    Function Fill(dataSet As RALBETO.AccountingExportProductDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportProductDataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' The two Dates come first and the paging pair last, matching the order of the filtered Fill.
    ''' </summary>
    Function FillPage(dataSet As RALBETO.AccountingExportProductDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date) As Integer

    ' Properties
    Property Filter() As String

End Interface
