' Declares a fill-only contract for OrderZeroProductsDataSet. It has typed and plain DataSet fills
' and pages, a count/page/fill group filtered by a checkout start and end date, and a read-write
' Filter string.
Imports System.Data
Public Interface IOrderZeroProductsDataAdapter
    Function FillPage(ByVal dataSet As OrderZeroProductsDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderZeroProductsDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
    Function FillPage(ByVal dataSet As OrderZeroProductsDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderZeroProductsDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
    ''' <summary>
    ''' This is declared without ReadOnly or WriteOnly, so implementers must supply both accessors.
    ''' </summary>
    Property Filter() As String
End Interface
