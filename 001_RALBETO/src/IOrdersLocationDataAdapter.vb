' Declares the orders location adapter contract: a DataSet Update, a count, paged and whole fills,
' and ordersLocationID lookups. Fill returns Integer and FillByOrdersLocationID returns Boolean.
Imports System.Data
Public Interface IOrdersLocationDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As OrdersLocationDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As OrdersLocationDataSet) As Integer
    Function Fill(ByVal dataSet As OrdersLocationDataSet, ByVal ordersLocationID As Int32) As Integer
    Function FillByOrdersLocationID(ByVal dataSet As OrdersLocationDataSet, ByVal ordersLocationID As Int32) As Boolean
End Interface
