' Defines the contract for adapters that fill a ProductionReportDataSet with production report
' rows, either whole or one page at a time. Each paged FillPage adds a start row and a maximum row
' count to its matching Fill. The date-bounded Fill and FillPage overloads take the same checkout
' start and end dates as GetRecordCount.
Imports DeklaritLibrary

Public Interface IProductionReportDataAdapter

  Function FillPage(ByVal dataSet As ProductionReportDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As ProductionReportDataSet) As Integer

  ''' <summary>
  ''' These overloads take a general DataSet rather than the typed report set.
  ''' </summary>
  Function FillPage(ByVal dataSet As DataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

  Function FillPage(ByVal dataSet As ProductionReportDataSet, _
                        ByVal dteStartCheckoutDate As DateTime, _
                        ByVal dteEndCheckoutDate As DateTime, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As ProductionReportDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

  ''' <summary>
  ''' Implementers must expose this as a read-write string.
  ''' </summary>
  Property Filter As String

End Interface
