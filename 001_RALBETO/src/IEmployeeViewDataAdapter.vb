' Declares a fill-only contract for the employee view, with no Update member. It has Fill and
' FillPage overloads for the typed EmployeeViewDataSet and for a plain DataSet. It also has a
' filtered count/page/fill group taking first name, last name, position text and two Boolean
' flags.
Imports System.Data
Public Interface IEmployeeViewDataAdapter
    Function FillPage(ByVal dataSet As EmployeeViewDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As EmployeeViewDataSet) As Integer
    Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    ''' <summary>
    ''' This is the only count member, and it needs all five filter values. The filtered FillPage
    ''' and Fill take them in this same order.
    ''' </summary>
    Function GetRecordCount(ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean) As Integer
    Function FillPage(ByVal dataSet As EmployeeViewDataSet, ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As EmployeeViewDataSet, ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean) As Integer
End Interface
