' Sets out what an adapter for DeliveryRptViewDataSet must implement: Fill and FillPage, each with
' or without a driver first and last name, a car plate and one delivery Date, plus GetRecordCount
' over those four values.
Imports DeklaritLibrary

Public Interface IDeliveryRptViewDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.DeliveryRptViewDataSet) As Integer
    Function Fill(dataSet As RALBETO.DeliveryRptViewDataSet, strDriverFirstName As String, strDriverLastName As String, strCarPlate As String, dtDeliveryDate As Date) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.DeliveryRptViewDataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' The four criteria precede startRow and maxRows in the same order GetRecordCount takes them.
    ''' </summary>
    Function FillPage(dataSet As RALBETO.DeliveryRptViewDataSet, strDriverFirstName As String, strDriverLastName As String, strCarPlate As String, dtDeliveryDate As Date, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(strDriverFirstName As String, strDriverLastName As String, strCarPlate As String, dtDeliveryDate As Date) As Integer

    ' Properties
    Property Filter() As String

End Interface
