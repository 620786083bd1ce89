' Defines the contract for adapters that search order items into a SearchOrderItemsDataSet, either
' whole or one page at a time. The filtered Fill, FillPage and GetRecordCount overloads all take
' the same four criteria in one order: search text, product code, and checkout start and end
' dates. Each paged FillPage adds a start row and a maximum row count after those criteria.
Imports DeklaritLibrary

Public Interface ISearchOrderItemsDataAdapter

  Function FillPage(ByVal dataSet As SearchOrderItemsDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As SearchOrderItemsDataSet) As Integer

  ''' <summary>
  ''' These overloads take a general DataSet rather than the typed search set.
  ''' </summary>
  Function FillPage(ByVal dataSet As DataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  ''' <summary>
  ''' Arguments must be passed in the same order as in the filtered FillPage and Fill overloads
  ''' below.
  ''' </summary>
  Function GetRecordCount(ByVal strSearchData As String, ByVal strProductCode As String, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

  Function FillPage(ByVal dataSet As SearchOrderItemsDataSet, _
                        ByVal strSearchData As String, _
                        ByVal strProductCode As String, _
                        ByVal dteStartCheckoutDate As DateTime, _
                        ByVal dteEndCheckoutDate As DateTime, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As SearchOrderItemsDataSet, ByVal strSearchData As String, ByVal strProductCode As String, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

  ''' <summary>
  ''' Implementers must expose this as a read-write string.
  ''' </summary>
  Property Filter As String

End Interface
