Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface IConfigDataAdapter

    'Methods
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As ConfigDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Update(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As ConfigDataSet) As Integer
    ''' <summary>
    ''' The key is a String, unlike the numeric keys of the other lookup adapters. Fill and
    ''' FillByfldConfigKey take the same key.
    ''' </summary>
    Function Fill(ByVal dataSet As ConfigDataSet, ByVal fldConfigKey As String) As Integer
    ''' <summary>
    ''' This returns a Boolean, while the Fill overload with the same key returns an Integer.
    ''' </summary>
    Function FillByfldConfigKey(ByVal dataSet As ConfigDataSet, ByVal fldConfigKey As String) As Boolean

End Interface
