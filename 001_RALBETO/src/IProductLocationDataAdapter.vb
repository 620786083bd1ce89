' Declares the product location adapter contract: a DataSet Update, a count, paged and whole
' fills, and productLocationID lookups. Fill returns Integer and FillByProductLocationID returns
' Boolean.
Imports System.Data
Public Interface IProductLocationDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As ProductLocationDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As ProductLocationDataSet) As Integer
    Function Fill(ByVal dataSet As ProductLocationDataSet, ByVal productLocationID As Int32) As Integer
    Function FillByProductLocationID(ByVal dataSet As ProductLocationDataSet, ByVal productLocationID As Int32) As Boolean
End Interface
