' Defines the contract for adapters that fill a ProductionLevelReportDataSet with production level
' report rows, either all at once or one page at a time. Each paged FillPage adds a start row and
' a maximum row count to its matching Fill. The date-bounded overloads and GetRecordCount share
' the same checkout start and end date pair.
Imports DeklaritLibrary

Public Interface IProductionLevelReportDataAdapter

  Function FillPage(ByVal dataSet As ProductionLevelReportDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As ProductionLevelReportDataSet) As Integer

  ''' <summary>
  ''' These overloads accept an untyped DataSet instead of the report's own typed set.
  ''' </summary>
  Function FillPage(ByVal dataSet As DataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount(ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

  Function FillPage(ByVal dataSet As ProductionLevelReportDataSet, _
                        ByVal dteStartCheckoutDate As DateTime, _
                        ByVal dteEndCheckoutDate As DateTime, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As ProductionLevelReportDataSet, ByVal dteStartCheckoutDate As DateTime, ByVal dteEndCheckoutDate As DateTime) As Integer

  ''' <summary>
  ''' Implementers must expose this as a read-write string.
  ''' </summary>
  Property Filter As String

End Interface
