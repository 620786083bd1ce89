' Declares the product adapter contract: a DataSet Update, an unfiltered count, paged and whole
' fills, nine count/page/fill groups each keyed by one product attribute, and lookups by product
' ID. Every group has the shape GetRecordCountByX(key), FillPageByX(dataSet, key, startRow,
' maxRows), FillByX(dataSet, key), so one key value can be passed unchanged to all three.
Imports System.Data
Public Interface IProductDataAdapter
    Function Update(ByVal dataSet As DataSet) As Integer
    Function GetRecordCount() As Integer
    Function FillPage(ByVal dataSet As ProductDataSet, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function Fill(ByVal dataSet As DataSet) As Integer
    Function GetRecordCountByProductPackagingID(ByVal productPackagingID As Int32) As Integer
    Function FillPageByProductPackagingID(ByVal dataSet As ProductDataSet, ByVal productPackagingID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByProductPackagingID(ByVal dataSet As ProductDataSet, ByVal productPackagingID As Int32) As Integer
    Function GetRecordCountByProductTypeID(ByVal productTypeID As Int32) As Integer
    Function FillPageByProductTypeID(ByVal dataSet As ProductDataSet, ByVal productTypeID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByProductTypeID(ByVal dataSet As ProductDataSet, ByVal productTypeID As Int32) As Integer
    ''' <summary>
    ''' companyTypeID is Int16, as is specieCode, unlike the other numeric keys, which are Int32. An
    ''' Integer such as 40000 exceeds Int16's 32,767 limit and cannot be passed without overflow, or
    ''' a compile error under Option Strict On.
    ''' </summary>
    Function GetRecordCountByCompanyTypeID(ByVal companyTypeID As Int16) As Integer
    Function FillPageByCompanyTypeID(ByVal dataSet As ProductDataSet, ByVal companyTypeID As Int16, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByCompanyTypeID(ByVal dataSet As ProductDataSet, ByVal companyTypeID As Int16) As Integer
    ''' <summary>
    ''' This is the only String key in the interface, and all three members of this group take it as
    ''' String.
    ''' </summary>
    Function GetRecordCountByCyhperType(ByVal cyhperType As String) As Integer
    Function FillPageByCyhperType(ByVal dataSet As ProductDataSet, ByVal cyhperType As String, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByCyhperType(ByVal dataSet As ProductDataSet, ByVal cyhperType As String) As Integer
    Function GetRecordCountByProductLocationID(ByVal productLocationID As Int32) As Integer
    Function FillPageByProductLocationID(ByVal dataSet As ProductDataSet, ByVal productLocationID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByProductLocationID(ByVal dataSet As ProductDataSet, ByVal productLocationID As Int32) As Integer
    ''' <summary>
    ''' specieCode has the same Int16 range limit noted for companyTypeID.
    ''' </summary>
    Function GetRecordCountBySpecieCode(ByVal specieCode As Int16) As Integer
    Function FillPageBySpecieCode(ByVal dataSet As ProductDataSet, ByVal specieCode As Int16, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillBySpecieCode(ByVal dataSet As ProductDataSet, ByVal specieCode As Int16) As Integer
    Function GetRecordCountByProductAreaID(ByVal productAreaID As Int32) As Integer
    Function FillPageByProductAreaID(ByVal dataSet As ProductDataSet, ByVal productAreaID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByProductAreaID(ByVal dataSet As ProductDataSet, ByVal productAreaID As Int32) As Integer
    Function GetRecordCountByProductGroupID(ByVal productGroupID As Int32) As Integer
    Function FillPageByProductGroupID(ByVal dataSet As ProductDataSet, ByVal productGroupID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByProductGroupID(ByVal dataSet As ProductDataSet, ByVal productGroupID As Int32) As Integer
    Function GetRecordCountByUnitOfMeasureID(ByVal unitOfMeasureID As Int32) As Integer
    Function FillPageByUnitOfMeasureID(ByVal dataSet As ProductDataSet, ByVal unitOfMeasureID As Int32, ByVal startRow As Int32, ByVal maxRows As Int32) As Integer
    Function FillByUnitOfMeasureID(ByVal dataSet As ProductDataSet, ByVal unitOfMeasureID As Int32) As Integer
    ''' <summary>
    ''' This binds when the argument's static type is ProductDataSet. An argument typed only as
    ''' DataSet binds to Fill(DataSet) instead.
    ''' </summary>
    Function Fill(ByVal dataSet As ProductDataSet) As Integer
    Function Fill(ByVal dataSet As ProductDataSet, ByVal productID As Int32) As Integer
    ''' <summary>
    ''' Takes the same parameters as Fill(ProductDataSet, Int32) but returns Boolean. VB cannot
    ''' overload on return type alone, so the two must keep different names.
    ''' </summary>
    Function FillByProductID(ByVal dataSet As ProductDataSet, ByVal productID As Int32) As Boolean
End Interface
