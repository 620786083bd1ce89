' Lists what an adapter for CallTransactionDataSet must implement: a GetRecordCount, FillPage and
' Fill over all rows, the same three again keyed by a company contact ID or by an employee ID, a
' lookup by call transaction ID, and Update taking any DataSet. Each key therefore comes as a
' triple of count, paged fill and full fill.
Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface ICallTransactionDataAdapter

    'Methods
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As CallTransactionDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCountByCompanyContactID(ByVal companyContactID As Integer) As Integer
    Function FillPageByCompanyContactID(ByVal dataSet As CallTransactionDataSet, ByVal companyContactID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByCompanyContactID(ByVal dataSet As CallTransactionDataSet, ByVal companyContactID As Integer) As Integer
    Function GetRecordCountByEmployeeID(ByVal employeeID As Integer) As Integer
    Function FillPageByEmployeeID(ByVal dataSet As CallTransactionDataSet, ByVal employeeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByEmployeeID(ByVal dataSet As CallTransactionDataSet, ByVal employeeID As Integer) As Integer
    Function Update(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As CallTransactionDataSet) As Integer
    Function Fill(ByVal dataSet As CallTransactionDataSet, ByVal callTransactionID As Integer) As Integer
    ''' <summary>
    ''' Unlike the Integer-returning Fill with the same arguments, this lookup answers only with a
    ''' Boolean.
    ''' </summary>
    Function FillByCallTransactionID(ByVal dataSet As CallTransactionDataSet, ByVal callTransactionID As Integer) As Boolean


End Interface
