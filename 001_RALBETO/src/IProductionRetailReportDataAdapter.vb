' Defines the contract for adapters that fill a ProductionRetailReportDataSet with retail
' production report rows, either whole or one page at a time. Each paged FillPage adds a start row
' and a maximum row count to its matching Fill. The date-bounded overloads and GetRecordCount take
' the same pair of checkout start and end dates, in that order.
Imports DeklaritLibrary

Public Interface IProductionRetailReportDataAdapter

  Function FillPage(ByVal dataSet As ProductionRetailReportDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As ProductionRetailReportDataSet) As Integer

  ''' <summary>
  ''' These overloads accept a general DataSet rather than the typed retail report set.
  ''' </summary>
  Function FillPage(ByVal dataSet As DataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

  Function FillPage(ByVal dataSet As ProductionRetailReportDataSet, _
                        ByVal dteStartCheckoutDate As DateTime, _
                        ByVal dteEndCheckoutDate As DateTime, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As ProductionRetailReportDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

  ''' <summary>
  ''' Every implementer must expose this read-write string.
  ''' </summary>
  Property Filter As String

End Interface
