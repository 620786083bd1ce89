' Sets out what an adapter for DeliveryPriorityDetailsDataSet must implement: Fill and FillPage
' with no criteria, a GetRecordCount with no arguments, and a read-write Filter string.
Imports DeklaritLibrary

Public Interface IDeliveryPriorityDetailsDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.DeliveryPriorityDetailsDataSet) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.DeliveryPriorityDetailsDataSet, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount() As Integer

    ' Properties
    Property Filter() As String

End Interface
