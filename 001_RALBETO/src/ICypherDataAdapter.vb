Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface ICypherDataAdapter

    'Methods
    Function GetRecordCount() As Integer
    ''' <summary>
    ''' There is no filtered count; paging takes only startRow and maxRows.
    ''' </summary>
    Function FillPage(ByVal dataSet As CypherDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Update(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As CypherDataSet) As Integer
    ''' <summary>
    ''' Fill and FillByCyhperType take the same String key. Fill returns an Integer and
    ''' FillByCyhperType returns a Boolean.
    ''' </summary>
    Function Fill(ByVal dataSet As CypherDataSet, ByVal cyhperType As String) As Integer
    Function FillByCyhperType(ByVal dataSet As CypherDataSet, ByVal cyhperType As String) As Boolean

End Interface
