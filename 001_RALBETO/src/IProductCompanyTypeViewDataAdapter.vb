' Declares a fill-only contract for ProductCompanyTypeViewDataSet. It has typed and plain DataSet
' fills and pages, a count/page/fill group filtered by a single company type string, and a
' read-write Filter string.
Imports System.Data
Public Interface IProductCompanyTypeViewDataAdapter
    Function FillPage(ByVal dataSet As ProductCompanyTypeViewDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductCompanyTypeViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount(ByVal strCompanyType As String) As Integer
    Function FillPage(ByVal dataSet As ProductCompanyTypeViewDataSet, ByVal strCompanyType As String, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductCompanyTypeViewDataSet, ByVal strCompanyType As String) As Integer
    Property Filter() As String
End Interface
