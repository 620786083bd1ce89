Imports DeklaritLibrary

''' <summary>
''' Declares what a unit of measure adapter must offer: Update and Fill overloads over a DataSet or
''' UnitOfMeasureDataSet, a paged FillPage, a record count, and lookups keyed by an Integer
''' unitOfMeasureID.
''' </summary>
Public Interface IUnitOfMeasureDataAdapter

  Function Update(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount() As Integer

  Function FillPage(ByVal dataSet As UnitOfMeasureDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  ''' <summary>
  ''' A UnitOfMeasureDataSet argument binds to the more specific typed overload below, not to this
  ''' one.
  ''' </summary>
  Function Fill(ByVal dataSet As DataSet) As Integer

  Function Fill(ByVal dataSet As UnitOfMeasureDataSet) As Integer

  ''' <summary>
  ''' Same key as FillByUnitOfMeasureID; this form returns Integer, that one Boolean.
  ''' </summary>
  Function Fill(ByVal dataSet As UnitOfMeasureDataSet, ByVal unitOfMeasureID As Integer) As Integer

  Function FillByUnitOfMeasureID(ByVal dataSet As UnitOfMeasureDataSet, ByVal unitOfMeasureID As Integer) As Boolean

End Interface
