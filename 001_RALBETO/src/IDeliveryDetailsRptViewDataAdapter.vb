' Sets out what an adapter for DeliveryDetailsRptViewDataSet must implement: Fill and FillPage,
' each with or without a car plate string and one delivery Date, plus GetRecordCount over the same
' two values.
Imports DeklaritLibrary

Public Interface IDeliveryDetailsRptViewDataAdapter

    ' Methods
    Function Fill(dataSet As RALBETO.DeliveryDetailsRptViewDataSet) As Integer
    Function Fill(dataSet As RALBETO.DeliveryDetailsRptViewDataSet, strCarPlate As String, dtDeliveryDate As Date) As Integer
    Function Fill(dataSet As Data.DataSet) As Integer
    Function FillPage(dataSet As RALBETO.DeliveryDetailsRptViewDataSet, startRow As Integer, maxRows As Integer) As Integer
    ''' <summary>
    ''' Plate and date come before the paging pair, in GetRecordCount's order.
    ''' </summary>
    Function FillPage(dataSet As RALBETO.DeliveryDetailsRptViewDataSet, strCarPlate As String, dtDeliveryDate As Date, startRow As Integer, maxRows As Integer) As Integer
    Function FillPage(dataSet As Data.DataSet, startRow As Integer, maxRows As Integer) As Integer
    Function GetRecordCount(strCarPlate As String, dtDeliveryDate As Date) As Integer

    ' Properties
    Property Filter() As String

End Interface
