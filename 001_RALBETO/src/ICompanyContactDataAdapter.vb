' Lists what an adapter for CompanyContactDataSet must implement: GetRecordCount, FillPage and
' Fill over all rows, the same triple keyed by a company ID, a lookup by company contact ID, and
' Update over any DataSet.
Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface ICompanyContactDataAdapter

    'Methods
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As CompanyContactDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCountByCompanyID(ByVal companyID As Integer) As Integer
    Function FillPageByCompanyID(ByVal dataSet As CompanyContactDataSet, ByVal companyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByCompanyID(ByVal dataSet As CompanyContactDataSet, ByVal companyID As Integer) As Integer
    Function Update(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As CompanyContactDataSet) As Integer
    Function Fill(ByVal dataSet As CompanyContactDataSet, ByVal companyContactID As Integer) As Integer
    ''' <summary>
    ''' Answers with a Boolean where the Fill overload taking the same ID returns an Integer, so
    ''' callers choose by the result they need.
    ''' </summary>
    Function FillByCompanyContactID(ByVal dataSet As CompanyContactDataSet, ByVal companyContactID As Integer) As Boolean


End Interface
