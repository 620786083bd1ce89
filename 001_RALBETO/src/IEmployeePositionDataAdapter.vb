' Declares the employee position adapter contract: a DataSet Update, a count, paged and whole
' fills, and two lookups by employeePositionID. Fill returns Integer and FillByEmployeePositionID
' returns Boolean.
Imports System.Data
Public Interface IEmployeePositionDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As EmployeePositionDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function Fill(ByVal dataSet As EmployeePositionDataSet) As Integer
    Function Fill(ByVal dataSet As EmployeePositionDataSet, ByVal employeePositionID As Int32) As Integer
    Function FillByEmployeePositionID(ByVal dataSet As EmployeePositionDataSet, ByVal employeePositionID As Int32) As Boolean
End Interface
