' Declares a fill-only contract for GovermentSalesDataSet, with no Update member. It has typed and
' plain DataSet fills and pages, a count/page/fill group filtered by a checkout date range and a
' group ID, and a read-write Filter string.
Imports System.Data
Public Interface IGovermentSalesDataAdapter
    Function FillPage(ByVal dataSet As GovermentSalesDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As GovermentSalesDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' lngGroupID is declared Integer, which is 32-bit in VB whatever its prefix, so values above
    ''' 2,147,483,647 cannot be passed.
    ''' </summary>
    Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngGroupID As Integer) As Integer
    Function FillPage(ByVal dataSet As GovermentSalesDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngGroupID As Integer, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As GovermentSalesDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime, ByVal lngGroupID As Integer) As Integer
    ''' <summary>
    ''' There is no ReadOnly or WriteOnly modifier, so every implementer must supply both Get and
    ''' Set.
    ''' </summary>
    Property Filter() As String
End Interface
