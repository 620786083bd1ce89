' Declares the log type adapter contract: a DataSet Update, a count, paged and whole fills, and
' fldLogTypeID lookups. Fill returns Integer and FillByfldLogTypeID returns Boolean.
Imports System.Data
Public Interface ILogTypeDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As LogTypeDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As LogTypeDataSet) As Integer
    Function Fill(ByVal dataSet As LogTypeDataSet, ByVal fldLogTypeID As Int32) As Integer
    Function FillByfldLogTypeID(ByVal dataSet As LogTypeDataSet, ByVal fldLogTypeID As Int32) As Boolean
End Interface
