' Defines the contract for adapters that read and save specie records. Fill and FillPage load a
' SpecieDataSet, and Update takes a general DataSet.
Imports DeklaritLibrary

Public Interface ISpecieDataAdapter

  Function Update(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount() As Integer

  Function FillPage(ByVal dataSet As SpecieDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  Function Fill(ByVal dataSet As SpecieDataSet) As Integer

  ''' <summary>
  ''' Both lookups by specie code take an Int16 rather than an Integer. FillBySpecieCode returns a
  ''' Boolean instead of an Integer.
  ''' </summary>
  Function Fill(ByVal dataSet As SpecieDataSet, ByVal specieCode As Int16) As Integer

  Function FillBySpecieCode(ByVal dataSet As SpecieDataSet, ByVal specieCode As Int16) As Boolean

End Interface
