Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface ICompanyTypeDataAdapter

    'Methods
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As CompanyTypeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Update(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As CompanyTypeDataSet) As Integer
    ''' <summary>
    ''' The key is a Short, matching ICompanyDataAdapter's companyTypeID, so it is limited to
    ''' -32768 to 32767.
    ''' </summary>
    Function Fill(ByVal dataSet As CompanyTypeDataSet, ByVal companyTypeID As Short) As Integer
    ''' <summary>
    ''' Same key as the overload above, but the result is a Boolean instead of an Integer.
    ''' </summary>
    Function FillByCompanyTypeID(ByVal dataSet As CompanyTypeDataSet, ByVal companyTypeID As Short) As Boolean


End Interface
