' Lists what an adapter for DeliveryDataSet must implement: GetRecordCount, FillPage and Fill over
' all rows, the same triple keyed by a vehicle ID or an employee ID, a lookup by delivery ID, and
' Update over any DataSet.
Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface IDeliveryDataAdapter

    'Methods
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As DeliveryDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' Heads the vehicle triple; each keyed method takes its key before any paging arguments.
    ''' </summary>
    Function GetRecordCountByVehicleID(ByVal vehicleID As Integer) As Integer
    Function FillPageByVehicleID(ByVal dataSet As DeliveryDataSet, ByVal vehicleID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByVehicleID(ByVal dataSet As DeliveryDataSet, ByVal vehicleID As Integer) As Integer
    Function GetRecordCountByEmployeeID(ByVal employeeID As Integer) As Integer
    Function FillPageByEmployeeID(ByVal dataSet As DeliveryDataSet, ByVal employeeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByEmployeeID(ByVal dataSet As DeliveryDataSet, ByVal employeeID As Integer) As Integer
    Function Update(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As DeliveryDataSet) As Integer
    Function Fill(ByVal dataSet As DeliveryDataSet, ByVal deliveryID As Integer) As Integer
    ''' <summary>
    ''' Returns a Boolean for the same delivery ID that the overloaded Fill answers with an Integer.
    ''' </summary>
    Function FillByDeliveryID(ByVal dataSet As DeliveryDataSet, ByVal deliveryID As Integer) As Boolean


End Interface
