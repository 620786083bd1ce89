' Declares a fill-only contract for ProductSearchViewDataSet. It has typed and plain DataSet fills
' and pages, and a count/page/fill group filtered by PLU code, an Int64 barcode and an accounting
' code, with no inactive flag.
Imports System.Data
Public Interface IProductSearchViewDataAdapter
    Function FillPage(ByVal dataSet As ProductSearchViewDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductSearchViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' Here the barcode is the second argument, whereas IProductSearchView2DataAdapter puts
    ''' description second and the barcode third. A call moved between the two must be reordered.
    ''' </summary>
    Function GetRecordCount(ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Int64, ByVal strProductAccountingCode As String) As Integer
    Function FillPage(ByVal dataSet As ProductSearchViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Int64, ByVal strProductAccountingCode As String, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductSearchViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Int64, ByVal strProductAccountingCode As String) As Integer
End Interface
