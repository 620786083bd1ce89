' Declares a fill-only contract for LogViewDataSet, with no Update member. It has typed and plain
' DataSet fills and pages, plus a filtered group taking a start date, an end date, an integer type
' and a note string.
Imports System.Data
Public Interface ILogViewDataAdapter
    Function FillPage(ByVal dataSet As LogViewDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As LogViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' The filtered FillPage and Fill take these same four values in this order, and FillPage adds
    ''' startRow and maxRows after them.
    ''' </summary>
    Function GetRecordCount(ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal intType As Integer, ByVal strNote As String) As Integer
    Function FillPage(ByVal dataSet As LogViewDataSet, ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal intType As Integer, ByVal strNote As String, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As LogViewDataSet, ByVal dteStartDate As DateTime, ByVal dteEndDate As DateTime, ByVal intType As Integer, ByVal strNote As String) As Integer
End Interface
