' Sets out what an adapter for DailyExtraCallDataSet must implement: Fill and FillPage, each with
' or without a start and end call Date, plus GetRecordCount over those dates.
Imports DeklaritLibrary

Public Interface IDailyExtraCallDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.DailyExtraCallDataSet) As Integer
    ''' <summary>
    ''' The two Dates here are the same pair that GetRecordCount and the filtered FillPage take.
    ''' </summary>
    Function Fill(dataSet As RALBETO.DailyExtraCallDataSet, dtCallDateTimeStart As Date, dtCallDateTimeEnd As Date) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.DailyExtraCallDataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As RALBETO.DailyExtraCallDataSet, dtCallDateTimeStart As Date, dtCallDateTimeEnd As Date, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(dtCallDateTimeStart As Date, dtCallDateTimeEnd As Date) As Integer

    ' Properties
    Property Filter() As String

End Interface
