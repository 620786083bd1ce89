' Sets out what an adapter for DailyCallDataSet must implement: Fill and FillPage, each with or
' without one Integer dailyCall value, plus GetRecordCount over that value; it declares no Filter
' property.
Imports DeklaritLibrary

Public Interface IDailyCallDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.DailyCallDataSet) As Integer
    Function Fill(dataSet As RALBETO.DailyCallDataSet, dailyCall As Integer) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.DailyCallDataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As RALBETO.DailyCallDataSet, dailyCall As Integer, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(dailyCall As Integer) As Integer

End Interface
