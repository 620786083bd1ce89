' Defines the contract for adapters that read and save security level records. Fill and FillPage
' load a SecurityLevelDataSet, and Update writes back a general DataSet.
Imports DeklaritLibrary

Public Interface ISecurityLevelDataAdapter

  Function Update(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount() As Integer

  Function FillPage(ByVal dataSet As SecurityLevelDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  Function Fill(ByVal dataSet As SecurityLevelDataSet) As Integer

  ''' <summary>
  ''' These two lookups by one security level ID differ in return type: Fill returns an Integer and
  ''' FillBySecurityLevelID returns a Boolean.
  ''' </summary>
  Function Fill(ByVal dataSet As SecurityLevelDataSet, ByVal securityLevelID As Integer) As Integer

  Function FillBySecurityLevelID(ByVal dataSet As SecurityLevelDataSet, ByVal securityLevelID As Integer) As Boolean

End Interface
