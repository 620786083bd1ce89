' Declares a fill-only contract for OrderTemplateViewDataSet. It has typed and plain DataSet fills
' and pages, and a count/page/fill group filtered by a single lngCompanyID, which is a 32-bit
' Integer. No Filter property is declared.
Imports System.Data
Public Interface IOrderTemplateViewDataAdapter
    Function FillPage(ByVal dataSet As OrderTemplateViewDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderTemplateViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount(ByVal lngCompanyID As Integer) As Integer
    Function FillPage(ByVal dataSet As OrderTemplateViewDataSet, ByVal lngCompanyID As Integer, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As OrderTemplateViewDataSet, ByVal lngCompanyID As Integer) As Integer
End Interface
