' Sets out what an adapter for AccountingExportDataSet must implement: Fill and FillPage, the
' latter adding startRow and maxRows, each with or without start and end checkout Dates, plus
' GetRecordCount over those dates.
Imports DeklaritLibrary

Public Interface IAccountingExportDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.AccountingExportDataSet) As Integer
    Function Fill(dataSet As RALBETO.AccountingExportDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date) As Integer
    ''' <summary>
    ''' An argument declared as Data.DataSet resolves to this overload rather than the typed one,
    ''' since VB chooses overloads by the declared type.
    ''' </summary>
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportDataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportDataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date) As Integer

    ' Properties
    Property Filter() As String

End Interface
