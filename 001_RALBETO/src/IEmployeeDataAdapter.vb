' Declares the members an employee adapter class must implement: an Update taking any DataSet,
' unfiltered and paged fills, and count/page/fill groups keyed by employee position ID and by
' security level ID. In each group, FillPage takes the same key as the Fill and count members,
' then startRow and maxRows.
Imports System.Data
Public Interface IEmployeeDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As EmployeeDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCountByEmployeePositionID(ByVal employeePositionID As Int32) As Integer
    Function FillPageByEmployeePositionID(ByVal dataSet As EmployeeDataSet, ByVal employeePositionID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByEmployeePositionID(ByVal dataSet As EmployeeDataSet, ByVal employeePositionID As Int32) As Integer
    Function GetRecordCountBySecurityLevelID(ByVal securityLevelID As Int32) As Integer
    Function FillPageBySecurityLevelID(ByVal dataSet As EmployeeDataSet, ByVal securityLevelID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillBySecurityLevelID(ByVal dataSet As EmployeeDataSet, ByVal securityLevelID As Int32) As Integer
    Function Fill(ByVal dataSet As EmployeeDataSet) As Integer
    Function Fill(ByVal dataSet As EmployeeDataSet, ByVal employeeID As Int32) As Integer
    ''' <summary>
    ''' Takes the same parameters as Fill(EmployeeDataSet, Int32) but returns Boolean. VB cannot
    ''' overload on return type alone, so this form needs its own name.
    ''' </summary>
    Function FillByEmployeeID(ByVal dataSet As EmployeeDataSet, ByVal employeeID As Int32) As Boolean
End Interface
