Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface ICompanyStatusDataAdapter

    'Methods
    Function GetRecordCount() As Integer
    ''' <summary>
    ''' There are no secondary keys; lookup is by companyStatusID only.
    ''' </summary>
    Function FillPage(ByVal dataSet As CompanyStatusDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Update(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As CompanyStatusDataSet) As Integer
    ''' <summary>
    ''' This returns an Integer. FillByCompanyStatusID takes the same key but returns a Boolean.
    ''' </summary>
    Function Fill(ByVal dataSet As CompanyStatusDataSet, ByVal companyStatusID As Integer) As Integer
    Function FillByCompanyStatusID(ByVal dataSet As CompanyStatusDataSet, ByVal companyStatusID As Integer) As Boolean


End Interface
