' Declares the product type adapter contract: a DataSet Update, a count, paged and whole fills,
' and productTypeID lookups. Fill returns Integer and FillByProductTypeID returns Boolean.
Imports System.Data
Public Interface IProductTypeDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As ProductTypeDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As ProductTypeDataSet) As Integer
    Function Fill(ByVal dataSet As ProductTypeDataSet, ByVal productTypeID As Int32) As Integer
    Function FillByProductTypeID(ByVal dataSet As ProductTypeDataSet, ByVal productTypeID As Int32) As Boolean
End Interface
