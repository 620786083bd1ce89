' Sets out what an adapter for DailyCallsOrderDetailsViewDataSet must implement: Fill and
' FillPage, each with or without one Integer order ID, plus GetRecordCount over that ID; no Filter
' property is declared.
Imports DeklaritLibrary

Public Interface IDailyCallsOrderDetailsViewDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.DailyCallsOrderDetailsViewDataSet) As Integer
    Function Fill(dataSet As RALBETO.DailyCallsOrderDetailsViewDataSet, intOrderID As Integer) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.DailyCallsOrderDetailsViewDataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' The order ID comes before the paging pair.
    ''' </summary>
    Function FillPage(dataSet As RALBETO.DailyCallsOrderDetailsViewDataSet, intOrderID As Integer, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(intOrderID As Integer) As Integer

End Interface
