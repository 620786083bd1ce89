Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface IDeliveryViewDataAdapter

    'Methods
    Function GetRecordCount() As Integer
    ''' <summary>
    ''' Typed and untyped overloads exist, and a variable declared As DataSet binds to the
    ''' untyped one. GetRecordCount takes no arguments.
    ''' </summary>
    Function FillPage(ByVal dataSet As DeliveryViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DeliveryViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer

    'Properties
    Property Filter() As String

End Interface
