' Declares the group adapter contract: a DataSet Update, a count, paged and whole fills, and
' groupID lookups. Fill returns Integer and FillByGroupID returns Boolean.
Imports System.Data
Public Interface IGroupDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As GroupDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As GroupDataSet) As Integer
    Function Fill(ByVal dataSet As GroupDataSet, ByVal groupID As Int32) As Integer
    Function FillByGroupID(ByVal dataSet As GroupDataSet, ByVal groupID As Int32) As Boolean
End Interface
