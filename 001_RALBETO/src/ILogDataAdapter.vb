' Declares the log adapter contract: a DataSet Update, a count, paged and whole fills,
' count/page/fill groups keyed by employee ID and by fldLogTypeID, and single-record lookups by
' fldLogID.
Imports System.Data
Public Interface ILogDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As LogDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCountByEmployeeID(ByVal employeeID As Int32) As Integer
    Function FillPageByEmployeeID(ByVal dataSet As LogDataSet, ByVal employeeID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByEmployeeID(ByVal dataSet As LogDataSet, ByVal employeeID As Int32) As Integer
    Function GetRecordCountByfldLogTypeID(ByVal fldLogTypeID As Int32) As Integer
    Function FillPageByfldLogTypeID(ByVal dataSet As LogDataSet, ByVal fldLogTypeID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByfldLogTypeID(ByVal dataSet As LogDataSet, ByVal fldLogTypeID As Int32) As Integer
    Function Fill(ByVal dataSet As LogDataSet) As Integer
    ''' <summary>
    ''' fldLogID is Int64, while every other key and paging value here is Int32. Callers and
    ''' implementers must therefore carry it as 64-bit, because narrowing it to Integer overflows
    ''' above 2,147,483,647.
    ''' </summary>
    Function Fill(ByVal dataSet As LogDataSet, ByVal fldLogID As Int64) As Integer
    Function FillByfldLogID(ByVal dataSet As LogDataSet, ByVal fldLogID As Int64) As Boolean
End Interface
