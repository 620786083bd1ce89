' Declares a fill-only contract for ProductDataDataSet: a parameterless count, typed and plain
' DataSet fills and pages, and a read-write Filter string. No member takes a filter argument.
Imports System.Data
Public Interface IProductDataDataAdapter
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As ProductDataDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductDataDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Property Filter() As String
End Interface
