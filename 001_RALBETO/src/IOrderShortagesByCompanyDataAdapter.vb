' Declares a fill-only contract for OrderShortagesByCompanyDataSet. It has typed and plain DataSet
' fills and pages, a count/page/fill group filtered by a start and end date, and a read-write
' Filter string.
Imports System.Data
Public Interface IOrderShortagesByCompanyDataAdapter
    Function FillPage(ByVal dataSet As OrderShortagesByCompanyDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderShortagesByCompanyDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' The filtered FillPage and Fill take the same two dates in this order.
    ''' </summary>
    Function GetRecordCount(ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime) As Integer
    Function FillPage(ByVal dataSet As OrderShortagesByCompanyDataSet, ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderShortagesByCompanyDataSet, ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime) As Integer
    Property Filter() As String
End Interface
