' Lists what an adapter for CompanyViewDataSet must implement: Fill and FillPage into the typed
' set or a plain DataSet, and search overloads taking a company name, a truck run number, a
' delivery priority and an inactive flag.
Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface ICompanyViewDataAdapter
    Function FillPage(ByVal dataSet As CompanyViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As CompanyViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' Truck run number and delivery priority are Short, so a value above 32767 does not fit, and
    ''' with Option Strict On an Integer needs an explicit conversion.
    ''' </summary>
    Function GetRecordCount(ByVal strCompanyName As String, ByVal intTruckRunNo As Short, ByVal intDeliveryPriority As Short, ByVal blnInactive As Boolean) As Integer
    Function FillPage(ByVal dataSet As CompanyViewDataSet, ByVal strCompanyName As String, ByVal intTruckRunNo As Short, ByVal intDeliveryPriority As Short, ByVal blnInactive As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As CompanyViewDataSet, ByVal strCompanyName As String, ByVal intTruckRunNo As Short, ByVal intDeliveryPriority As Short, ByVal blnInactive As Boolean) As Integer
End Interface
