' Declares a fill-only contract for OrderListRptViewDataSet. It has typed and plain DataSet fills
' and pages, a count/page/fill group filtered by a start and end order date, and a read-write
' Filter string.
Imports System.Data
Public Interface IOrderListRptViewDataAdapter
    Function FillPage(ByVal dataSet As OrderListRptViewDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderListRptViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount(ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As Integer
    Function FillPage(ByVal dataSet As OrderListRptViewDataSet, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderListRptViewDataSet, ByVal dtStartOrderDate As DateTime, ByVal dtEndOrderDate As DateTime) As Integer
    ''' <summary>
    ''' This needs both a Get and a Set in every implementing class, because it is declared without
    ''' ReadOnly or WriteOnly.
    ''' </summary>
    Property Filter() As String
End Interface
