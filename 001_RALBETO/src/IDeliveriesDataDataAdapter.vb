' Sets out what an adapter for DeliveriesDataDataSet must implement: Fill and FillPage, each with
' or without a start and end Date, plus GetRecordCount over the same dates.
Imports DeklaritLibrary

Public Interface IDeliveriesDataDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.DeliveriesDataDataSet) As Integer
    Function Fill(dataSet As RALBETO.DeliveriesDataDataSet, dteStartDate As Date, dteEndDate As Date) As Integer
    ''' <summary>
    ''' Binds when the argument is declared as Data.DataSet, since VB picks overloads by declared
    ''' type.
    ''' </summary>
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.DeliveriesDataDataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As RALBETO.DeliveriesDataDataSet, dteStartDate As Date, dteEndDate As Date, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(dteStartDate As Date, dteEndDate As Date) As Integer

    ' Properties
    Property Filter() As String

End Interface
