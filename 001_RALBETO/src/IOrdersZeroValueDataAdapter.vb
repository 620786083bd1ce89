' Declares a fill-only contract for OrdersZeroValueDataSet. It has typed and plain DataSet fills
' and pages, a count/page/fill group filtered by a checkout start and end date, and a read-write
' Filter string.
Imports System.Data
Public Interface IOrdersZeroValueDataAdapter
    Function FillPage(ByVal dataSet As OrdersZeroValueDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrdersZeroValueDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
    Function FillPage(ByVal dataSet As OrdersZeroValueDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrdersZeroValueDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer
    ''' <summary>
    ''' There is no ReadOnly or WriteOnly modifier, so each implementer needs both Get and Set.
    ''' </summary>
    Property Filter() As String
End Interface
