Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports Deklarit.Data

Partial Public Class EmployeeDataAdapter


    ''' <summary>
    ''' Holds the working state of EmployeeDataAdapter that the loading and update methods share:
    ''' the target dataset, the current row and transaction, the connection, command and reader
    ''' triples for each query, and the original column values captured before a write. Every public
    ''' call resets these fields through InitializeMembers.
    ''' </summary>
    Public EmployeeSet As EmployeeDataSet

    Public daCurrentTransaction As System.Data.IDbTransaction

    Public rowEmployee As EmployeeDataSet.EmployeeRow

    Public fillDataParameters As System.Data.SqlClient.SqlParameter()

    ''' <summary>
    ''' Set to 1 when a lookup or scan has positioned on a record and to 0 otherwise, and read after
    ''' a fill to report whether anything was found.
    ''' </summary>
    Private RcdFound10 As Short
    Private scmdbuf As String
    Private _Gxremove As Boolean
    Private _Condition As Boolean
    Private dsDefault As Deklarit.Data.DataStore
    Private resourceManager As System.Resources.ResourceManager

    Private connEmployeeSelect1 As Deklarit.Data.ReadOnlyConnection
    Private cmEmployeeSelect1 As Deklarit.Data.ReadOnlyCommand
    Private EmployeeSelect1 As System.Data.IDataReader

    Private connEmployeeSelect2 As Deklarit.Data.ReadOnlyConnection
    Private cmEmployeeSelect2 As Deklarit.Data.ReadOnlyCommand
    Private EmployeeSelect2 As System.Data.IDataReader

    Private connDefault As Deklarit.Data.ReadWriteConnection

    Private connEmployeeSelect5 As Deklarit.Data.ReadOnlyConnection
    Private cmEmployeeSelect5 As Deklarit.Data.ReadOnlyCommand
    Private EmployeeSelect5 As System.Data.IDataReader


    Private Gx_mode As System.Data.StatementType
    Private sMode10 As System.Data.StatementType


    ''' <summary>
    ''' Snapshot of each column's value before the write, taken by ReadRowEmployee and compared by
    ''' CheckOptimisticConcurrencyEmployee.
    ''' </summary>
    Private m__EmployeeMasterOriginal As Object
    Private m__EmployeeCodeOriginal As Object
    Private m__EmployeePasswordOriginal As Object
    Private m__EmployeeFirstNameOriginal As Object
    Private m__EmployeeLastNameOriginal As Object
    Private m__EmployeePhoneOriginal As Object
    Private m__EmployeeNoteOriginal As Object
    Private m__EmployeeDomainUserOriginal As Object
    Private m__EmployeeInactiveOriginal As Object
    Private m__EmployeePositionIDOriginal As Object
    Private m__SecurityLevelIDOriginal As Object

End Class 'EmployeeDataAdapter
