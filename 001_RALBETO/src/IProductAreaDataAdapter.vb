' Declares the product area adapter contract: a DataSet Update, a count, paged and whole fills,
' and productAreaID lookups. Fill returns Integer and FillByProductAreaID returns Boolean.
Imports System.Data
Public Interface IProductAreaDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As ProductAreaDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As ProductAreaDataSet) As Integer
    Function Fill(ByVal dataSet As ProductAreaDataSet, ByVal productAreaID As Int32) As Integer
    Function FillByProductAreaID(ByVal dataSet As ProductAreaDataSet, ByVal productAreaID As Int32) As Boolean
End Interface
