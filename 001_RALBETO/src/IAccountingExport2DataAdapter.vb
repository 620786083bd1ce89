' Sets out what an adapter for AccountingExport2DataSet must implement: Fill, and FillPage with an
' added startRow and maxRows, each with or without a start and end checkout Date, plus
' GetRecordCount over those dates and a read-write Filter string.
Imports DeklaritLibrary

Public Interface IAccountingExport2DataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.AccountingExport2DataSet) As Integer
    Function Fill(dataSet As RALBETO.AccountingExport2DataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExport2DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As RALBETO.AccountingExport2DataSet, dteStartCheckoutDate As Date, dteEndCheckoutDate As Date, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' Its Date pair matches the filtered Fill and FillPage, so a caller can pass the same two
    ''' values to all three.
    ''' </summary>
    Function GetRecordCount(dteStartCheckoutDate As Date, dteEndCheckoutDate As Date) As Integer

    ' Properties
    Property Filter() As String

End Interface
