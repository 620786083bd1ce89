' Declares a fill-only contract for OrderDataDetailsDateRangeDataSet. It has typed and plain
' DataSet fills and pages, a count/page/fill group filtered by a checkout date range, and a
' read-write Filter string.
Imports System.Data
Public Interface IOrderDataDetailsDateRangeDataAdapter
    Function FillPage(ByVal dataSet As OrderDataDetailsDateRangeDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderDataDetailsDateRangeDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
    ''' <summary>
    ''' The order is dataset, start date, end date, startRow, maxRows. Both dates share one type and
    ''' both paging values share another, so swapped arguments still compile.
    ''' </summary>
    Function FillPage(ByVal dataSet As OrderDataDetailsDateRangeDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderDataDetailsDateRangeDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
    Property Filter() As String
End Interface
