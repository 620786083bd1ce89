' Defines the contract for adapters that read and save suburb records. Fill and FillPage load a
' SuburbDataSet, and Update accepts a general DataSet.
Imports DeklaritLibrary

Public Interface ISuburbDataAdapter

  Function Update(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount() As Integer

  Function FillPage(ByVal dataSet As SuburbDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  Function Fill(ByVal dataSet As SuburbDataSet) As Integer

  ''' <summary>
  ''' Fill for a single suburb ID returns an Integer, while FillBySuburbID returns a Boolean for the
  ''' same key.
  ''' </summary>
  Function Fill(ByVal dataSet As SuburbDataSet, ByVal suburbID As Integer) As Integer

  Function FillBySuburbID(ByVal dataSet As SuburbDataSet, ByVal suburbID As Integer) As Boolean

End Interface
