' Declares a fill-only contract for ProductCompanySaleDataSet. It has typed and plain DataSet
' fills and pages, a count/page/fill group filtered by a product ID and a start and end date, and
' a read-write Filter string.
Imports System.Data
Public Interface IProductCompanySaleDataAdapter
    Function FillPage(ByVal dataSet As ProductCompanySaleDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductCompanySaleDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' lngProductID is declared Integer, so it is 32-bit despite the prefix.
    ''' </summary>
    Function GetRecordCount(ByVal lngProductID As Integer, ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime) As Integer
    Function FillPage(ByVal dataSet As ProductCompanySaleDataSet, ByVal lngProductID As Integer, ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductCompanySaleDataSet, ByVal lngProductID As Integer, ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime) As Integer
    Property Filter() As String
End Interface
