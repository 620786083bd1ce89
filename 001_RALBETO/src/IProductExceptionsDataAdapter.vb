' Declares a fill-only contract for ProductExceptionsDataSet: a parameterless count, typed and
' plain DataSet fills and pages, and a read-write Filter string. No member takes filter arguments.
Imports System.Data
Public Interface IProductExceptionsDataAdapter
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As ProductExceptionsDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductExceptionsDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Property Filter() As String
End Interface
