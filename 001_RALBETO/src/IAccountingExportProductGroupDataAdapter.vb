' Sets out what an adapter for AccountingExportProductGroupDataSet must implement: Fill and
' FillPage, each with or without a checkout Date range and a group ID, plus a matching
' GetRecordCount and a Filter string.
Imports DeklaritLibrary

Public Interface IAccountingExportProductGroupDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.AccountingExportProductGroupDataSet) As Integer
    Function Fill(dataSet As RALBETO.AccountingExportProductGroupDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As Integer
    ''' <summary>
    ''' An argument declared as Data.DataSet binds here rather than to the typed overloads, since VB
    ''' resolves by declared type.
    ''' </summary>
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportProductGroupDataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportProductGroupDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, lngGroupID As Integer) As Integer

    ' Properties
    Property Filter() As String

End Interface
