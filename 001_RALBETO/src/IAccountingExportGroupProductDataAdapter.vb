' Sets out what an adapter for AccountingExportGroupProductDataSet must implement: Fill and
' FillPage, each with or without a checkout Date range and a group ID, plus a matching
' GetRecordCount and a read-write Filter string.
Imports DeklaritLibrary

Public Interface IAccountingExportGroupProductDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.AccountingExportGroupProductDataSet) As Integer
    Function Fill(dataSet As RALBETO.AccountingExportGroupProductDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportGroupProductDataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportGroupProductDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' Takes the same date pair and group ID as the filtered Fill, so a total and its pages can
    ''' come from one set of values.
    ''' </summary>
    Function GetRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As Integer

    ' Properties
    Property Filter() As String

End Interface
