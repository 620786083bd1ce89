' Sets out what an adapter for AccountingExportGroupDataSet must implement: Fill and FillPage,
' each with or without a checkout Date range and an Integer group ID, plus a GetRecordCount over
' the same three values and a Filter string.
Imports DeklaritLibrary

Public Interface IAccountingExportGroupDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.AccountingExportGroupDataSet) As Integer
    Function Fill(dataSet As RALBETO.AccountingExportGroupDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportGroupDataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' The paging pair comes last, after the same three criteria that GetRecordCount takes.
    ''' </summary>
    Function FillPage(dataSet As RALBETO.AccountingExportGroupDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As Integer

    ' Properties
    Property Filter() As String

End Interface
