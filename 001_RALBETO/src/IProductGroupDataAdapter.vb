' Declares the product group adapter contract: a DataSet Update, a count, paged and whole fills,
' and productGroupID lookups. Fill returns Integer and FillByProductGroupID returns Boolean.
Imports System.Data
Public Interface IProductGroupDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As ProductGroupDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As ProductGroupDataSet) As Integer
    Function Fill(ByVal dataSet As ProductGroupDataSet, ByVal productGroupID As Int32) As Integer
    Function FillByProductGroupID(ByVal dataSet As ProductGroupDataSet, ByVal productGroupID As Int32) As Boolean
End Interface
