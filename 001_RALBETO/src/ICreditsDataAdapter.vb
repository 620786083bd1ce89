' Lists what an adapter for CreditsDataSet must implement: GetRecordCount, FillPage and Fill over
' all rows, the same triple keyed by an order ID or an approved-by ID, a lookup by credit ID, and
' Update over any DataSet.
Imports DeklaritLibrary

''' <summary>
''' Data Adapter interacts with the database to populate
''' the contents of a DataSet
''' </summary>
Public Interface ICreditsDataAdapter

    'Methods
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As CreditsDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' Pairs with FillPageByOrderID, which takes the same ID before its paging arguments.
    ''' </summary>
    Function GetRecordCountByOrderID(ByVal orderID As Integer) As Integer
    Function FillPageByOrderID(ByVal dataSet As CreditsDataSet, ByVal orderID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByOrderID(ByVal dataSet As CreditsDataSet, ByVal orderID As Integer) As Integer
    Function GetRecordCountByApprovedByID(ByVal approvedByID As Integer) As Integer
    Function FillPageByApprovedByID(ByVal dataSet As CreditsDataSet, ByVal approvedByID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByApprovedByID(ByVal dataSet As CreditsDataSet, ByVal approvedByID As Integer) As Integer
    Function Update(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As CreditsDataSet) As Integer
    Function Fill(ByVal dataSet As CreditsDataSet, ByVal creditID As Integer) As Integer
    ''' <summary>
    ''' Reports a Boolean for the same credit ID that the overloaded Fill answers with an Integer.
    ''' </summary>
    Function FillByCreditID(ByVal dataSet As CreditsDataSet, ByVal creditID As Integer) As Boolean


End Interface
