' Declares a fill-only contract for OrderReportDataSet. It has typed and plain DataSet fills and
' pages, a count/page/fill group keyed by a single lngOrderID declared as 32-bit Integer, and a
' read-write Filter string.
Imports System.Data
Public Interface IOrderReportDataAdapter
    Function FillPage(ByVal dataSet As OrderReportDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderReportDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount(ByVal lngOrderID As Integer) As Integer
    Function FillPage(ByVal dataSet As OrderReportDataSet, ByVal lngOrderID As Integer, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderReportDataSet, ByVal lngOrderID As Integer) As Integer
    Property Filter() As String
End Interface
