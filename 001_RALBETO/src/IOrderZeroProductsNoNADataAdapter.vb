' Declares a fill-only contract for OrderZeroProductsNoNADataSet. It has typed and plain DataSet
' fills and pages, a count/page/fill group filtered by a checkout start and end date, and a
' read-write Filter string.
Imports System.Data
Public Interface IOrderZeroProductsNoNADataAdapter
    Function FillPage(ByVal dataSet As OrderZeroProductsNoNADataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderZeroProductsNoNADataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
    ''' <summary>
    ''' The two dates come before startRow and maxRows, matching the order of the count and filtered
    ''' Fill members.
    ''' </summary>
    Function FillPage(ByVal dataSet As OrderZeroProductsNoNADataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderZeroProductsNoNADataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
    Property Filter() As String
End Interface
