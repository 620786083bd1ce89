' Defines the contract for adapters that search suburbs into a SuburbSearchDataSet, either whole
' or one page at a time. The filtered Fill, FillPage and GetRecordCount overloads take one suburb
' search string. Each paged FillPage adds a start row and a maximum row count to its matching
' Fill.
Imports DeklaritLibrary

Public Interface ISuburbSearchDataAdapter

  Function FillPage(ByVal dataSet As SuburbSearchDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As SuburbSearchDataSet) As Integer

  ''' <summary>
  ''' These overloads accept a general DataSet rather than the typed search set.
  ''' </summary>
  Function FillPage(ByVal dataSet As DataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount(ByVal txtSearchSuburb As String) As Integer

  Function FillPage(ByVal dataSet As SuburbSearchDataSet, _
                        ByVal txtSearchSuburb As String, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As SuburbSearchDataSet, ByVal txtSearchSuburb As String) As Integer

  ''' <summary>
  ''' Implementers must expose this read-write string.
  ''' </summary>
  Property Filter As String

End Interface
