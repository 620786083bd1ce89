' Declares a fill-only contract for PickingSlipViewDataSet. It has typed and plain DataSet fills
' and pages, and a count/page/fill group filtered by company ID, a single ordered date, a Boolean
' update-state flag and an order ID. No Filter property is declared.
Imports System.Data
Public Interface IPickingSlipViewDataAdapter
    Function FillPage(ByVal dataSet As PickingSlipViewDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As PickingSlipViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' The filtered FillPage and Fill take these same four values in this order.
    ''' </summary>
    Function GetRecordCount(ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer) As Integer
    Function FillPage(ByVal dataSet As PickingSlipViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As PickingSlipViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As DateTime, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer) As Integer
End Interface
