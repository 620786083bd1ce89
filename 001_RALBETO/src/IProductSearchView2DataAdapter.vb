' Declares a fill-only contract for ProductSearchView2DataSet. It has typed and plain DataSet
' fills and pages, and a count/page/fill group filtered by PLU code, description, barcode,
' accounting code and an inactive flag. No Filter property is declared.
Imports System.Data
Public Interface IProductSearchView2DataAdapter
    Function FillPage(ByVal dataSet As ProductSearchView2DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductSearchView2DataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' lngProductEANBarcode is Int64, which reaches 9,223,372,036,854,775,807. A 13-digit number
    ''' such as 1,234,567,890,123 fits here but not in Int32, whose maximum is 2,147,483,647.
    ''' </summary>
    Function GetRecordCount(ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Int64, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean) As Integer
    Function FillPage(ByVal dataSet As ProductSearchView2DataSet, ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Int64, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductSearchView2DataSet, ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Int64, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean) As Integer
End Interface
