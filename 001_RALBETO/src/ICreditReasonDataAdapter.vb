Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface ICreditReasonDataAdapter

    'Methods
    Function GetRecordCount() As Integer
    ''' <summary>
    ''' There is no filtered count; paging takes only startRow and maxRows.
    ''' </summary>
    Function FillPage(ByVal dataSet As CreditReasonDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Update(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As CreditReasonDataSet) As Integer
    ''' <summary>
    ''' This returns an Integer. FillByCreditReasonID takes the same creditReasonID and returns
    ''' a Boolean instead.
    ''' </summary>
    Function Fill(ByVal dataSet As CreditReasonDataSet, ByVal creditReasonID As Integer) As Integer
    Function FillByCreditReasonID(ByVal dataSet As CreditReasonDataSet, ByVal creditReasonID As Integer) As Boolean


End Interface
