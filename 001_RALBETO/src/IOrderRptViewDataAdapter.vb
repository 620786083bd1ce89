' Declares a fill-only contract for OrderRptViewDataSet. It has typed and plain DataSet fills and
' pages, a count/page/fill group filtered by a company ID and a single ordered date, and a
' read-write Filter string.
Imports System.Data
Public Interface IOrderRptViewDataAdapter
    Function FillPage(ByVal dataSet As OrderRptViewDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderRptViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount(ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime) As Integer
    Function FillPage(ByVal dataSet As OrderRptViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderRptViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime) As Integer
    Property Filter() As String
End Interface
