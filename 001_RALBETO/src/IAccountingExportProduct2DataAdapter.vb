' Sets out what an adapter for AccountingExportProduct2DataSet must implement: Fill and FillPage,
' each with or without start and end checkout Dates, plus GetRecordCount over those dates and a
' Filter string.
Imports DeklaritLibrary

Public Interface IAccountingExportProduct2DataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.AccountingExportProduct2DataSet) As Integer
    Function Fill(dataSet As RALBETO.AccountingExportProduct2DataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date) As Integer
    ''' <summary>
    ''' Chosen when the caller's argument is declared as Data.DataSet, since VB picks among
    ''' overloads by declared type.
    ''' </summary>
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportProduct2DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExportProduct2DataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date) As Integer

    ' Properties
    Property Filter() As String

End Interface
