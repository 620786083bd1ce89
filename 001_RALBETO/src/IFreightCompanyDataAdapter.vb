' Declares the freight company adapter contract: a DataSet Update, a count, paged and whole fills,
' and lookups by freightCompanyID. Fill returns Integer and FillByFreightCompanyID returns
' Boolean.
Imports System.Data
Public Interface IFreightCompanyDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As FreightCompanyDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As FreightCompanyDataSet) As Integer
    Function Fill(ByVal dataSet As FreightCompanyDataSet, ByVal freightCompanyID As Int32) As Integer
    Function FillByFreightCompanyID(ByVal dataSet As FreightCompanyDataSet, ByVal freightCompanyID As Int32) As Boolean
End Interface
