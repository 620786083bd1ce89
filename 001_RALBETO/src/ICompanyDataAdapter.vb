' Lists what an adapter for CompanyDataSet must implement: GetRecordCount, FillPage and Fill over
' all rows, the same triple keyed in turn by a suburb, company type, group or state ID, a lookup
' by company ID, and Update over any DataSet.
Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface ICompanyDataAdapter

    'Methods
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As CompanyDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCountBySuburbID(ByVal suburbID As Integer) As Integer
    Function FillPageBySuburbID(ByVal dataSet As CompanyDataSet, ByVal suburbID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillBySuburbID(ByVal dataSet As CompanyDataSet, ByVal suburbID As Integer) As Integer
    ''' <summary>
    ''' The company type ID is a Short here and in its two fill methods, unlike the other Integer
    ''' keys; with Option Strict On an Integer argument needs an explicit narrowing conversion, and
    ''' a value above 32767 does not fit.
    ''' </summary>
    Function GetRecordCountByCompanyTypeID(ByVal companyTypeID As Short) As Integer
    Function FillPageByCompanyTypeID(ByVal dataSet As CompanyDataSet, ByVal companyTypeID As Short, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByCompanyTypeID(ByVal dataSet As CompanyDataSet, ByVal companyTypeID As Short) As Integer
    Function GetRecordCountByGroupID(ByVal groupID As Integer) As Integer
    Function FillPageByGroupID(ByVal dataSet As CompanyDataSet, ByVal groupID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByGroupID(ByVal dataSet As CompanyDataSet, ByVal groupID As Integer) As Integer
    Function GetRecordCountByStateID(ByVal stateID As Integer) As Integer
    Function FillPageByStateID(ByVal dataSet As CompanyDataSet, ByVal stateID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByStateID(ByVal dataSet As CompanyDataSet, ByVal stateID As Integer) As Integer
    Function Update(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As CompanyDataSet) As Integer
    Function Fill(ByVal dataSet As CompanyDataSet, ByVal companyID As Integer) As Integer
    ''' <summary>
    ''' Returns a Boolean, while the Fill overload taking the same company ID returns an Integer.
    ''' </summary>
    Function FillByCompanyID(ByVal dataSet As CompanyDataSet, ByVal companyID As Integer) As Boolean
End Interface
