' Declares the product packaging adapter contract: a DataSet Update, a count, paged and whole
' fills, and productPackagingID lookups. Fill returns Integer and FillByProductPackagingID returns
' Boolean.
Imports System.Data
Public Interface IProductPackagingDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As ProductPackagingDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As ProductPackagingDataSet) As Integer
    Function Fill(ByVal dataSet As ProductPackagingDataSet, ByVal productPackagingID As Int32) As Integer
    Function FillByProductPackagingID(ByVal dataSet As ProductPackagingDataSet, ByVal productPackagingID As Int32) As Boolean
End Interface
