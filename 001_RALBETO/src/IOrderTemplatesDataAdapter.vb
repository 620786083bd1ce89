' Declares the order templates adapter contract: a DataSet Update, a count, paged and whole fills,
' a count/page/fill group keyed by company ID, and lookups by order template ID.
Imports System.Data
Public Interface IOrderTemplatesDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As OrderTemplatesDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCountByCompanyID(ByVal companyID As Int32) As Integer
    Function FillPageByCompanyID(ByVal dataSet As OrderTemplatesDataSet, ByVal companyID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByCompanyID(ByVal dataSet As OrderTemplatesDataSet, ByVal companyID As Int32) As Integer
    Function Fill(ByVal dataSet As OrderTemplatesDataSet) As Integer
    Function Fill(ByVal dataSet As OrderTemplatesDataSet, ByVal orderTemplateID As Int32) As Integer
    ''' <summary>
    ''' Takes the same parameters as Fill(OrderTemplatesDataSet, Int32) but returns Boolean. VB
    ''' cannot overload on return type alone, hence the separate name.
    ''' </summary>
    Function FillByOrderTemplateID(ByVal dataSet As OrderTemplatesDataSet, ByVal orderTemplateID As Int32) As Boolean
End Interface
