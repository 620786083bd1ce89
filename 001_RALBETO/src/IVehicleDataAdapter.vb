' Defines the contract for adapters that read and save vehicle records. Fill and FillPage load a
' VehicleDataSet, and Update takes a general DataSet.
Imports DeklaritLibrary

Public Interface IVehicleDataAdapter

  Function Update(ByVal dataSet As DataSet) As Integer

  Function GetRecordCount() As Integer

  Function FillPage(ByVal dataSet As VehicleDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  Function Fill(ByVal dataSet As VehicleDataSet) As Integer

  ''' <summary>
  ''' Fill for a single vehicle ID returns an Integer, while FillByVehicleID returns a Boolean for
  ''' the same key.
  ''' </summary>
  Function Fill(ByVal dataSet As VehicleDataSet, ByVal vehicleID As Integer) As Integer

  Function FillByVehicleID(ByVal dataSet As VehicleDataSet, ByVal vehicleID As Integer) As Boolean

End Interface
