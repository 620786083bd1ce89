' Defines the contract for adapters that read and save specials records. Fill and FillPage load a
' SpecialsDataSet, and Update takes a general DataSet.
Imports DeklaritLibrary

Public Interface ISpecialsDataAdapter

  Function Update(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount() As Integer

  Function FillPage(ByVal dataSet As SpecialsDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  Function Fill(ByVal dataSet As SpecialsDataSet) As Integer

  ''' <summary>
  ''' The Fill overload for a single ID returns an Integer, while FillBySpecialID returns a Boolean
  ''' for the same ID.
  ''' </summary>
  Function Fill(ByVal dataSet As SpecialsDataSet, ByVal specialID As Integer) As Integer

  Function FillBySpecialID(ByVal dataSet As SpecialsDataSet, ByVal specialID As Integer) As Boolean

End Interface
