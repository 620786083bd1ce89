' Declares a fill-only contract for OrderShortagesDataSet. It has typed and plain DataSet fills
' and pages, and a count/page/fill group filtered by a start and end date, a company ID and an
' order number string. Unlike several sibling report interfaces here, it declares no Filter
' property.
Imports System.Data
Public Interface IOrderShortagesDataAdapter
    Function FillPage(ByVal dataSet As OrderShortagesDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderShortagesDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount(ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal lngCompanyID As Integer, ByVal strOrderNo As String) As Integer
    Function FillPage(ByVal dataSet As OrderShortagesDataSet, ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal lngCompanyID As Integer, ByVal strOrderNo As String, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderShortagesDataSet, ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal lngCompanyID As Integer, ByVal strOrderNo As String) As Integer
End Interface
