' Declares a fill-only contract for PriceChangeReasonRptViewDataSet. It has typed and plain
' DataSet fills and pages, a count/page/fill group filtered by a company name string and an order
' date range, and a read-write Filter string.
Imports System.Data
Public Interface IPriceChangeReasonRptViewDataAdapter
    Function FillPage(ByVal dataSet As PriceChangeReasonRptViewDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As PriceChangeReasonRptViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' The company name comes before the two dates, here and in the filtered FillPage and Fill.
    ''' </summary>
    Function GetRecordCount(ByVal strCompanyName As String, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As Integer
    Function FillPage(ByVal dataSet As PriceChangeReasonRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As PriceChangeReasonRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As Integer
    Property Filter() As String
End Interface
