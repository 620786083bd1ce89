' Lists what an adapter for CompanyContactViewDataSet must implement: Fill and FillPage into the
' typed set or a plain DataSet, and search overloads taking a company name, first name, last name
' and an inactive flag. It declares no parameterless GetRecordCount and no Update.
Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface ICompanyContactViewDataAdapter
    Function FillPage(ByVal dataSet As CompanyContactViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As CompanyContactViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' The four criteria here are in the same order as in the search overloads of Fill and
    ''' FillPage.
    ''' </summary>
    Function GetRecordCount(ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean) As Integer
    Function FillPage(ByVal dataSet As CompanyContactViewDataSet, ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As CompanyContactViewDataSet, ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean) As Integer


End Interface
