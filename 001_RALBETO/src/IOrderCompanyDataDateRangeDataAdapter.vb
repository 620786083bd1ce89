' Declares a fill-only contract for OrderCompanyDataDateRangeDataSet. It has typed and plain
' DataSet fills and pages, a count/page/fill group filtered by checkout start and end dates and a
' company ID, and a read-write Filter string.
Imports System.Data
Public Interface IOrderCompanyDataDateRangeDataAdapter
    Function FillPage(ByVal dataSet As OrderCompanyDataDateRangeDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderCompanyDataDateRangeDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' lngCompanyID is declared Integer, which is 32-bit in VB despite the prefix.
    ''' </summary>
    Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngCompanyID As Integer) As Integer
    Function FillPage(ByVal dataSet As OrderCompanyDataDateRangeDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngCompanyID As Integer, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderCompanyDataDateRangeDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngCompanyID As Integer) As Integer
    Property Filter() As String
End Interface
