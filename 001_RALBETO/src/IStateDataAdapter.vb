' Defines the contract for adapters that read and save state records. Fill and FillPage load a
' StateDataSet, and Update takes a general DataSet.
Imports DeklaritLibrary

Public Interface IStateDataAdapter

  Function Update(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount() As Integer

  Function FillPage(ByVal dataSet As StateDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  Function Fill(ByVal dataSet As StateDataSet) As Integer

  ''' <summary>
  ''' Fill for one state ID returns an Integer, while FillByStateID returns a Boolean for the same
  ''' key.
  ''' </summary>
  Function Fill(ByVal dataSet As StateDataSet, ByVal stateID As Integer) As Integer

  Function FillByStateID(ByVal dataSet As StateDataSet, ByVal stateID As Integer) As Boolean

End Interface
