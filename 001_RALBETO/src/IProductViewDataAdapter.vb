' Declares a fill-only contract for ProductViewDataSet. It has typed and plain DataSet fills and
' pages, and a count/page/fill group filtered by PLU code, Int64 barcode, description, accounting
' code, an inactive flag and an integer product type.
Imports System.Data
Public Interface IProductViewDataAdapter
    Function FillPage(ByVal dataSet As ProductViewDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' The order here is PLU code, barcode, description, accounting code. Both search-view
    ''' interfaces order these differently, so arguments cannot be copied between them unchanged.
    ''' </summary>
    Function GetRecordCount(ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Int64, ByVal strProductDescription As String, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal intProductType As Integer) As Integer
    Function FillPage(ByVal dataSet As ProductViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Int64, ByVal strProductDescription As String, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal intProductType As Integer, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As ProductViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Int64, ByVal strProductDescription As String, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal intProductType As Integer) As Integer
End Interface
