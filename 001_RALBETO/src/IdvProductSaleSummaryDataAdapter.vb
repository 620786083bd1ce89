' Defines the contract for adapters that fill a dvProductSaleSummaryDataSet with product sale
' summary rows, either whole or one page at a time. The filtered overloads and GetRecordCount take
' a start date, an end date and a company ID, in that order. Unlike the other report adapters in
' this document, it declares no Filter property.
Imports DeklaritLibrary

Public Interface IdvProductSaleSummaryDataAdapter

  Function FillPage(ByVal dataSet As dvProductSaleSummaryDataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As dvProductSaleSummaryDataSet) As Integer

  ''' <summary>
  ''' These overloads accept a general DataSet instead of the typed summary set.
  ''' </summary>
  Function FillPage(ByVal dataSet As DataSet, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As DataSet) As Integer

  ''' <summary>
  ''' The company ID is typed as Integer, despite its lng prefix.
  ''' </summary>
  Function GetRecordCount(ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal lngCompanyID As Integer) As Integer

  Function FillPage(ByVal dataSet As dvProductSaleSummaryDataSet, _
                        ByVal dteStartDate As Date, _
                        ByVal dteEndDate As Date, _
                        ByVal lngCompanyID As Integer, _
                        ByVal startRow As Integer, _
                        ByVal maxRows As Integer) As Integer

  Function Fill(ByVal dataSet As dvProductSaleSummaryDataSet, ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal lngCompanyID As Integer) As Integer

End Interface
