Option Strict Off
Option Explicit On

Imports Deklarit.Data
Imports System.Resources
Imports Deklarit.Utils
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Public Class ProductSearchView2DataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter
    Implements IProductSearchView2DataAdapter

    Private ProductSearchView2Set As ProductSearchView2DataSet
    Private daCurrentTransaction As IDbTransaction
    Private fillDataParameters() As SqlParameter
    Private rowProduct As ProductSearchView2DataSet.ProductRow
    Private m_RecordCount As Integer
    Private m_ProductID As Integer
Private m_ProductTypeID As Integer
Private m_ProductPackagingID As Integer
    Private AV10lngPro As Long
Private m_ProductEANBarcode As Long
Private m_ProductPrice As Decimal
    Private scmdbuf As String
    Private sWhereString As String
    Private sDynWhereString As String
    Private sDynOrderString As String
    Private sDynRevOrderString As String
    Private sWhereSep As String
    Private AV12blnIna As Boolean
    Private m__ProductIDIsNull As Boolean
    Private m__ProductPLUCodeIsNull As Boolean
    Private m__ProductEANBarcodeIsNull As Boolean
    Private m__ProductAccountingCodeIsNull As Boolean
    Private m__ProductDescriptionIsNull As Boolean
    Private m__ProductTypeIsNull As Boolean
    Private m__ProductPackagingIsNull As Boolean
    Private m__ProductWeightBasedIsNull As Boolean
    Private m_ProductWeightBased As Boolean
    Private m__ProductPriceIsNull As Boolean
    Private m__ProductTypeIDIsNull As Boolean
    Private m__ProductPackagingIDIsNull As Boolean
    Private m__ProductInactiveIsNull As Boolean
    Private m_ProductInactive As Boolean
    Private AV8strProd As String
    Private AV9strProd As String
    Private AV11strPro As String
Private m_ProductPLUCode As String
Private m_ProductAccountingCode As String
Private m_ProductDescription As String
Private m_ProductType As String
Private m_ProductPackaging As String
    Private dsDefault As DataStore =  New DataStore(New SqlServerHandler(),  Configuration.ConnectionString)

    Private resourceManager As System.Resources.ResourceManager
Private connProductSelect1 As ReadOnlyConnection
Private cmProductSelect1 As ReadOnlyCommand
Private ProductSelect1 As IDataReader
Private connProductSelect2 As ReadOnlyConnection
Private cmProductSelect2 As ReadOnlyCommand
Private ProductSelect2 As IDataReader

    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal value As IDbTransaction)
            daCurrentTransaction = value
        End Set
    End Property

    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property

    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property

    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings

        Get
            Dim mappings As New Common.DataTableMappingCollection()

            Return mappings
        End Get
    End Property

    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema

        Dim dataTables(dataSet.Tables.Count - 1) As DataTable

        dataSet.Tables.CopyTo(dataTables, 0)

        Return dataTables

    End Function

    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements IDataAdapter.Update

        Throw New System.InvalidOperationException()

    End Function

    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim parameters(4) As System.Data.SqlClient.SqlParameter
            parameters(0) = New System.Data.SqlClient.SqlParameter("strProductPLUCode", System.Data.SqlDbType.VarChar)
            parameters(1) = New System.Data.SqlClient.SqlParameter("strProductDescription", System.Data.SqlDbType.VarChar)
            parameters(2) = New System.Data.SqlClient.SqlParameter("lngProductEANBarcode", System.Data.SqlDbType.BigInt)
            parameters(3) = New System.Data.SqlClient.SqlParameter("strProductAccountingCode", System.Data.SqlDbType.VarChar)
            parameters(4) = New System.Data.SqlClient.SqlParameter("blnInactive", System.Data.SqlDbType.Bit)
            fillDataParameters = parameters
        End If

        Return fillDataParameters
    End Function

    Public Overridable Overloads Function Fill(ByVal dataSet As ProductSearchView2DataSet, ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean) As Integer Implements IProductSearchView2DataAdapter.Fill
        Me.ProductSearchView2Set = dataSet

        Initialize()

        ' BEGIN Original Abstract Data Language source - do NOT edit this section
        ' ... FILTER : (Product.ProductInactive = blnInactive), (Product.ProductPLUCode Contains striProductPLUCode), (Product.ProductDescription Contains striProductDescription), (Product.ProductEANBarcode = lngiProductEANBarcode), (Product.ProductAccountingCode Contains striProductAccountingCode)
        ' { readnexteq strProd, strProd, lngPro, strPro, blnIna }
        AV8strProd = strProductPLUCode
        AV9strProd = strProductDescription
        AV10lngPro = lngProductEANBarcode
        AV11strPro = strProductAccountingCode
        AV12blnIna = blnInactive
        ' END Original Abstract Data Language source

        Try
            executePrivate(0, -1)
        Finally
            Cleanup()
        End Try

        Return 0

    End Function

    Public Overridable Overloads Function FillPage(ByVal dataSet As ProductSearchView2DataSet, ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductSearchView2DataAdapter.FillPage
        Me.ProductSearchView2Set = dataSet

        Initialize()

        ' BEGIN Original Abstract Data Language source - do NOT edit this section
        ' ... FILTER : (Product.ProductInactive = blnInactive), (Product.ProductPLUCode Contains striProductPLUCode), (Product.ProductDescription Contains striProductDescription), (Product.ProductEANBarcode = lngiProductEANBarcode), (Product.ProductAccountingCode Contains striProductAccountingCode)
        ' { readnexteq strProd, strProd, lngPro, strPro, blnIna }
        AV8strProd = strProductPLUCode
        AV9strProd = strProductDescription
        AV10lngPro = lngProductEANBarcode
        AV11strPro = strProductAccountingCode
        AV12blnIna = blnInactive
        ' END Original Abstract Data Language source

        Try
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try

        Return 0

    End Function

    Public Overridable Function GetRecordCount(ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean) As Integer Implements IProductSearchView2DataAdapter.GetRecordCount
        Return Me.GetInternalRecordCount(strProductPLUCode, strProductDescription, lngProductEANBarcode, strProductAccountingCode, blnInactive)
    End Function

    Private Function GetInternalRecordCount(ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean) As Integer


        ' BEGIN Original Abstract Data Language source - do NOT edit this section
        ' ... FILTER : (Product.ProductInactive = blnInactive), (Product.ProductPLUCode Contains striProductPLUCode), (Product.ProductDescription Contains striProductDescription), (Product.ProductEANBarcode = lngiProductEANBarcode), (Product.ProductAccountingCode Contains striProductAccountingCode)
        ' { readnexteq strProd, strProd, lngPro, strPro, blnIna }
        ' END Original Abstract Data Language source
        scmdbuf = "SELECT COUNT(*) FROM (([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID])"
        scmdbuf = scmdbuf & " WHERE (T1.[ProductInactive] = " & IIf(blnInactive,"1","0") & ")"
        sWhereString = ""
        If (strProductPLUCode.Length<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductPLUCode] like '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductPLUCode,"'","''")),16,"%") & "')"
        End If
        If (strProductDescription.Length<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductDescription] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductDescription,"'","''")),500,"%") & "' + '%')"
        End If
        If (lngProductEANBarcode<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductEANBarcode] = " & lngProductEANBarcode.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        End If
        If (strProductAccountingCode.Length<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductAccountingCode] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductAccountingCode,"'","''")),20,"%") & "' + '%')"
        End If

        ' BEGIN Original Abstract Data Language source - do NOT edit this section
        ' ... FILTER : (Product.ProductInactive = blnInactive), (Product.ProductPLUCode Contains striProductPLUCode), (Product.ProductDescription Contains striProductDescription), (Product.ProductEANBarcode = lngiProductEANBarcode), (Product.ProductAccountingCode Contains striProductAccountingCode)
        ' { readnexteq strProd, strProd, lngPro, strPro, blnIna }
        ' END Original Abstract Data Language source

        ' WHERE clause
        scmdbuf = scmdbuf & sWhereString
        scmdbuf = scmdbuf & "" 'Order clause None/Empty

        If Not daCurrentTransaction Is Nothing AndAlso daCurrentTransaction.Connection IsNot Nothing Then
            connProductSelect1 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connProductSelect1 = dsDefault.GetReadOnlyConnection()
        End If
        ProductSelect1 = Nothing
        Try
        cmProductSelect1 = connProductSelect1.GetCommand(scmdbuf, False)
        cmProductSelect1.ErrorMask = Deklarit.Data.ErrorMask.EODStatus
        ProductSelect1 = cmProductSelect1.FetchData()

        If (ProductSelect1.IsDBNull (0)) Then
          m_RecordCount = 0
        Else
          m_RecordCount = ProductSelect1.GetInt32 (0)
        End If
        Finally
        If Not ProductSelect1 Is Nothing Then ProductSelect1.close()
        dsDefault.CloseConnection(connProductSelect1)
        End Try
        Return Me.m_RecordCount
    End Function

    Public Overridable Overloads Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements IDataAdapter.Fill, IProductSearchView2DataAdapter.Fill

        Me.ProductSearchView2Set = TryCast(dataSet, ProductSearchView2DataSet)

        If Not (Me.ProductSearchView2Set Is Nothing) Then
            Return Fill(Me.ProductSearchView2Set)
        Else
            Me.ProductSearchView2Set = New ProductSearchView2DataSet()
            Fill(Me.ProductSearchView2Set)

            dataSet.Merge(Me.ProductSearchView2Set)

            Return 0
        End If
    End Function

    Public Overridable Overloads Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductSearchView2DataAdapter.FillPage
        Me.ProductSearchView2Set = TryCast(dataSet, ProductSearchView2DataSet)

        If Not (Me.ProductSearchView2Set Is Nothing) Then
            Return FillPage(Me.ProductSearchView2Set, startRow, maxRows)
        Else
            Me.ProductSearchView2Set = New ProductSearchView2DataSet()
            FillPage(Me.ProductSearchView2Set, startRow, maxRows)

            dataSet.Merge(Me.ProductSearchView2Set)

            Return 0
        End If
    End Function

    Public Overridable Overloads Function Fill(ByVal dataSet As ProductSearchView2DataSet) As Integer Implements IProductSearchView2DataAdapter.Fill
        If Not (Me.fillDataParameters Is Nothing) Then
            Fill(dataSet, CType(Me.fillDataParameters(0).Value.ToString(), String), CType(Me.fillDataParameters(1).Value.ToString(), String), Long.Parse(Me.fillDataParameters(2).Value.ToString()), CType(Me.fillDataParameters(3).Value.ToString(), String), Boolean.Parse(Me.fillDataParameters(4).Value.ToString()))
        Else
            Throw New System.ArgumentException()
        End If
        Return 0
    End Function

    Public Overridable Overloads Function FillPage(ByVal dataSet As ProductSearchView2DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductSearchView2DataAdapter.FillPage
        If Not (Me.fillDataParameters Is Nothing) Then
            FillPage(dataSet, CType(Me.fillDataParameters(0).Value.ToString(), String), CType(Me.fillDataParameters(1).Value.ToString(), String), Long.Parse(Me.fillDataParameters(2).Value.ToString()), CType(Me.fillDataParameters(3).Value.ToString(), String), Boolean.Parse(Me.fillDataParameters(4).Value.ToString()), startRow, maxRows)
        Else
            Throw New System.ArgumentException()
        End If
        Return 0
    End Function


    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)


        ' BEGIN Original Abstract Data Language source - do NOT edit this section
        ' ... FILTER : (Product.ProductInactive = blnInactive), (Product.ProductPLUCode Contains strProductPLUCode), (Product.ProductDescription Contains strProductDescription), (Product.ProductEANBarcode = lngProductEANBarcode), (Product.ProductAccountingCode Contains strProductAccountingCode)
        ' { readnexteq strProd, strProd, lngPro, strPro, blnIna }
        sDynWhereString = ""
        sDynWhereString = sDynWhereString & " WHERE (T1.[ProductInactive] = " & IIf(AV12blnIna,"1","0") & ")"
        sWhereString = ""
        If (AV8strProd.Length<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductPLUCode] like '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(AV8strProd,"'","''")),16,"%") & "')"
        End If
        If (AV9strProd.Length<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductDescription] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(AV9strProd,"'","''")),500,"%") & "' + '%')"
        End If
        If (AV10lngPro<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductEANBarcode] = " & AV10lngPro.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        End If
        If (AV11strPro.Length<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductAccountingCode] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(AV11strPro,"'","''")),20,"%") & "' + '%')"
        End If
        sDynWhereString = sDynWhereString + sWhereString

        ' Order condition
            sDynOrderString = ""
            sDynRevOrderString = ""

            sDynOrderString = sDynOrderString & ""
            sDynRevOrderString = sDynRevOrderString & ""

        ' Get the separator for the WHERE condition
        sWhereSep = "" 
        If (0 <> String.Compare(sDynWhereString.TrimEnd (" "c), "".TrimEnd (" "c), False,System.Globalization.CultureInfo.CurrentCulture)) Then
            sWhereSep = " AND "
        Else
            sWhereSep = " WHERE "
        End If

        ' Paging 
        If (maxRows >= 0) Then
            If (startRow = 0) Then
                scmdbuf = "SELECT TOP " & maxRows.ToString & "  T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T2.[ProductType], T3.[ProductPackaging], T1.[ProductWeightBased], T1.[ProductPrice], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[ProductInactive] FROM (([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID])" & sDynWhereString & sDynOrderString
            Else
                scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T2.[ProductType], T3.[ProductPackaging], T1.[ProductWeightBased], T1.[ProductPrice], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[ProductInactive] FROM (([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) WHERE T1.[ProductID] IN ( SELECT TOP " & maxRows.ToString & " T1.[ProductID]  FROM (([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID])" & sDynWhereString & sWhereSep & "T1.[ProductID] NOT IN ( SELECT TOP " & startRow.ToString & " T1.[ProductID]  FROM (([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID])" & sDynWhereString & sDynOrderString & ")" & sDynOrderString & ")" & sDynOrderString
            End If
        Else
            scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T2.[ProductType], T3.[ProductPackaging], T1.[ProductWeightBased], T1.[ProductPrice], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[ProductInactive] FROM (([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID])" & sDynWhereString & sDynOrderString
        End If

        ' ... ORDER BY Product.PLUCode ASC

        ' { loadrows }
        ' WebBean: BroadcastBean
        ' Product
        ' END Original Abstract Data Language source

        If Not daCurrentTransaction Is Nothing Then
            connProductSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connProductSelect2 = dsDefault.GetReadOnlyConnection()
        End If

        cmProductSelect2 = connProductSelect2.GetCommand(scmdbuf, False)
        cmProductSelect2.ErrorMask = Deklarit.Data.ErrorMask.EODStatus
        ProductSelect2 = cmProductSelect2.FetchData()
        Dim counter As Integer = 0
        Do While (cmProductSelect2.HasMoreRows = True) AndAlso (counter <> maxRows)
            m_ProductID = dsDefault.Db.GetInt32(ProductSelect2, 0, m__ProductIDIsNull)
            m_ProductPLUCode = dsDefault.Db.GetString(ProductSelect2, 1, m__ProductPLUCodeIsNull)
            m_ProductEANBarcode = dsDefault.Db.GetInt64(ProductSelect2, 2, m__ProductEANBarcodeIsNull)
            m_ProductAccountingCode = dsDefault.Db.GetString(ProductSelect2, 3, m__ProductAccountingCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(ProductSelect2, 4, m__ProductDescriptionIsNull)
            m_ProductType = dsDefault.Db.GetString(ProductSelect2, 5, m__ProductTypeIsNull)
            m_ProductPackaging = dsDefault.Db.GetString(ProductSelect2, 6, m__ProductPackagingIsNull)
            m_ProductWeightBased = dsDefault.Db.GetBoolean(ProductSelect2, 7, m__ProductWeightBasedIsNull)
            m_ProductPrice = dsDefault.Db.GetDecimal(ProductSelect2, 8, m__ProductPriceIsNull)
            m_ProductTypeID = dsDefault.Db.GetInt32(ProductSelect2, 9, m__ProductTypeIDIsNull)
            m_ProductPackagingID = dsDefault.Db.GetInt32(ProductSelect2, 10, m__ProductPackagingIDIsNull)
            m_ProductInactive = dsDefault.Db.GetBoolean(ProductSelect2, 11, m__ProductInactiveIsNull)
            m_ProductType = dsDefault.Db.GetString(ProductSelect2, 5, m__ProductTypeIsNull)
            m_ProductPackaging = dsDefault.Db.GetString(ProductSelect2, 6, m__ProductPackagingIsNull)
            rowProduct = Me.ProductSearchView2Set.Product.NewProductRow()
            rowProduct.Item("ProductID") = IIf(m__ProductIDIsNull,System.Convert.DBNull,m_ProductID)
            rowProduct.Item("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull,System.Convert.DBNull,m_ProductPLUCode)
            rowProduct.Item("ProductEANBarcode") = IIf(m__ProductEANBarcodeIsNull,System.Convert.DBNull,m_ProductEANBarcode)
            rowProduct.Item("ProductAccountingCode") = IIf(m__ProductAccountingCodeIsNull,System.Convert.DBNull,m_ProductAccountingCode)
            rowProduct.Item("ProductDescription") = IIf(m__ProductDescriptionIsNull,System.Convert.DBNull,m_ProductDescription)
            rowProduct.Item("ProductType") = IIf(m__ProductTypeIsNull,System.Convert.DBNull,m_ProductType)
            rowProduct.Item("ProductPackaging") = IIf(m__ProductPackagingIsNull,System.Convert.DBNull,m_ProductPackaging)
            rowProduct.Item("ProductWeightBased") = IIf(m__ProductWeightBasedIsNull,System.Convert.DBNull,m_ProductWeightBased)
            rowProduct.Item("ProductPrice") = IIf(m__ProductPriceIsNull,System.Convert.DBNull,m_ProductPrice)
            AddRowProduct()
            counter = counter + 1
            ' Load the next rows
            cmProductSelect2.HasMoreRows = ProductSelect2.Read()
        Loop
        ProductSelect2.Close()
        dsDefault.CloseConnection(connProductSelect2)

        Cleanup()

    End Sub

    Protected Sub Cleanup()
      dsDefault.Dispose()
      dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub

    Private Sub AddRowProduct()
      Me.ProductSearchView2Set.Product.AddProductRow(Me.rowProduct)
      rowProduct.AcceptChanges()
    End Sub

    Private Sub Initialize()
      resourceManager = Deklarit.Utils.ResourceManager.Instance
      AV8strProd = ""
      AV9strProd = ""
      AV10lngPro = CType (0, Long)
      AV11strPro = ""
      AV12blnIna = False
      scmdbuf = ""
      sWhereString = ""
      m_RecordCount=0
      sDynWhereString = ""
      sDynOrderString = ""
      sDynRevOrderString = ""
      sWhereSep = ""
      m__ProductIDIsNull = False
      m_ProductID = CType (0, Integer)
      m__ProductPLUCodeIsNull = False
      m_ProductPLUCode = ""
      m__ProductEANBarcodeIsNull = False
      m_ProductEANBarcode = CType (0, Long)
      m__ProductAccountingCodeIsNull = False
      m_ProductAccountingCode = ""
      m__ProductDescriptionIsNull = False
      m_ProductDescription = ""
      m__ProductTypeIsNull = False
      m_ProductType = ""
      m__ProductPackagingIsNull = False
      m_ProductPackaging = ""
      m__ProductWeightBasedIsNull = False
      m_ProductWeightBased = CType (0, Boolean)
      m__ProductPriceIsNull = False
      m_ProductPrice = CType (0, Decimal)
      m__ProductTypeIDIsNull = False
      m_ProductTypeID = CType (0, Integer)
      m__ProductPackagingIDIsNull = False
      m_ProductPackagingID = CType (0, Integer)
      m__ProductInactiveIsNull = False
      m_ProductInactive = CType (0, Boolean)
      If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
        Transaction = CType (System.Threading.Thread.GetData (System.Threading.Thread.GetNamedDataSlot ("_Deklarit_Transaction")), IDbTransaction)
      End If

    End Sub
End Class

Public Class ProductSearchView2DataReader
Implements IDisposable

    Private scmdbuf As String
    Private sWhereString As String
    Private m_Disposed As Boolean
    Private dsDefault As DataStore 
    Private connDefault As ReadWriteConnection
    Private cmProductSelect3 As ReadWriteCommand
    Private ProductSelect3 As IDataReader

    Public Sub New()
    End Sub

    Private Sub init_reader()
        Dispose()
        Initialize()
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString )
        m_Disposed = False
    End Sub

    Public Function Open(ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean) As IDataReader


        ' BEGIN Original Abstract Data Language source - do NOT edit this section
        ' ... FILTER : (Product.ProductInactive = blnInactive), (Product.ProductPLUCode Contains striProductPLUCode), (Product.ProductDescription Contains striProductDescription), (Product.ProductEANBarcode = lngiProductEANBarcode), (Product.ProductAccountingCode Contains striProductAccountingCode)
        ' { readnexteq strProd, strProd, lngPro, strPro, blnIna }
        ' END Original Abstract Data Language source

        init_reader()
        connDefault = dsDefault.GetReadWriteConnection()

        ' BEGIN Original Abstract Data Language source - do NOT edit this section
        ' ... FILTER : (Product.ProductInactive = blnInactive), (Product.ProductPLUCode Contains striProductPLUCode), (Product.ProductDescription Contains striProductDescription), (Product.ProductEANBarcode = lngiProductEANBarcode), (Product.ProductAccountingCode Contains striProductAccountingCode)
        ' { readnexteq strProd, strProd, lngPro, strPro, blnIna }
        ' END Original Abstract Data Language source
        scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T2.[ProductType], T3.[ProductPackaging], T1.[ProductWeightBased], T1.[ProductPrice], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[ProductInactive] FROM (([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID])"
        scmdbuf = scmdbuf & " WHERE (T1.[ProductInactive] = " & IIf(blnInactive,"1","0") & ")"
        sWhereString = ""
        If (strProductPLUCode.Length<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductPLUCode] like '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductPLUCode,"'","''")),16,"%") & "')"
        End If
        If (strProductDescription.Length<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductDescription] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductDescription,"'","''")),500,"%") & "' + '%')"
        End If
        If (lngProductEANBarcode<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductEANBarcode] = " & lngProductEANBarcode.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        End If
        If (strProductAccountingCode.Length<>0) Then
            sWhereString = sWhereString & " and (T1.[ProductAccountingCode] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductAccountingCode,"'","''")),20,"%") & "' + '%')"
        End If
        scmdbuf = scmdbuf & sWhereString

        ' BEGIN Original Abstract Data Language source - do NOT edit this section
        ' ... FILTER : (Product.ProductInactive = blnInactive), (Product.ProductPLUCode Contains striProductPLUCode), (Product.ProductDescription Contains striProductDescription), (Product.ProductEANBarcode = lngiProductEANBarcode), (Product.ProductAccountingCode Contains striProductAccountingCode)
        ' { readnexteq strProd, strProd, lngPro, strPro, blnIna }
        ' END Original Abstract Data Language source
        scmdbuf = scmdbuf & "" ' There is no Order clause
        cmProductSelect3 = connDefault.GetCommand(scmdbuf, False)
        cmProductSelect3.ErrorMask = Deklarit.Data.ErrorMask.EODStatus
        ProductSelect3 = cmProductSelect3.ExecuteReader(CommandBehavior.CloseConnection)
        Return (ProductSelect3)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose

        If (Not Me.m_Disposed) Then
            Me.m_Disposed = True
            Try
                ' BEGIN Original Abstract Data Language source - do NOT edit this section
                ' ... FILTER : (Product.ProductInactive = blnInactive), (Product.ProductPLUCode Contains striProductPLUCode), (Product.ProductDescription Contains striProductDescription), (Product.ProductEANBarcode = lngiProductEANBarcode), (Product.ProductAccountingCode Contains striProductAccountingCode)
                ' { readnexteq strProd, strProd, lngPro, strPro, blnIna }
                ' END Original Abstract Data Language source
                If ProductSelect3 IsNot Nothing Then ProductSelect3.Close()
            Finally
                Try
                    If connDefault IsNot Nothing Then connDefault.Close()
                Finally
                    Cleanup()
                End Try
            End Try
        End If

    End Sub

    Public Sub Close()
        Dispose()
    End Sub

    Protected Sub Cleanup()
      If dsDefault IsNot Nothing Then dsDefault.Dispose()
    End Sub

    Private Sub Initialize()
      m_Disposed = False
      scmdbuf = ""
      sWhereString = ""
    End Sub

End Class
