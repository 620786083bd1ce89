' Defines the contract for adapters that load production history report rows into a
' ProductionHistoryReportDataSet, either whole or one page at a time. Every paged FillPage adds a
' start row and a maximum row count to its matching Fill. The date-bounded overloads and
' GetRecordCount all take the same checkout start and end dates, in that order.
Imports DeklaritLibrary

Public Interface IProductionHistoryReportDataAdapter

  Function FillPage(ByVal dataSet As ProductionHistoryReportDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As ProductionHistoryReportDataSet) As Integer

  ''' <summary>
  ''' These overloads take a general DataSet, so callers can pass a set not typed to this report.
  ''' </summary>
  Function FillPage(ByVal dataSet As DataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

  Function FillPage(ByVal dataSet As ProductionHistoryReportDataSet, _
                        ByVal dteStartCheckoutDate As DateTime, _
                        ByVal dteEndCheckoutDate As DateTime, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As ProductionHistoryReportDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

  ''' <summary>
  ''' A read-write string that every implementer must expose.
  ''' </summary>
  Property Filter As String

End Interface
