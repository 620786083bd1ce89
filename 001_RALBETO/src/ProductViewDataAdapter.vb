' Reads product rows, joined with their company type, area, group, type and packaging lookups,
' from SQL Server into the Product table of a ProductViewDataSet; it never writes back, and Update
' throws. Every query filters on the inactive flag, and adds conditions for a non-empty PLU code,
' description or accounting code and a non-zero EAN barcode or product type. Fill and FillPage run
' Initialize, copy their arguments into the AV fields and call executePrivate, which builds the
' SQL, reads the rows and then calls Cleanup to replace the data store. GetRecordCount builds the
' same filter into a COUNT(*) query. The overloads without filter arguments read their values from
' the array GetFillParameters creates, so that method must be called and its values set first.
Imports System.Data.SqlClient
Imports System.Data.Common
Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Deriving from MarshalByRefObject lets callers in another application domain use an instance by
''' reference instead of receiving a copy.
''' </summary>
Public Class ProductViewDataAdapter
    Inherits MarshalByRefObject
    Implements System.Data.IDataAdapter, IProductViewDataAdapter

    'Deklarit Private Declarations Section
    Dim ProductViewSet As ProductViewDataSet
    ''' <summary>
    ''' When set, both the count query and the fill query run on this transaction's connection;
    ''' Initialize may also set it from a thread data slot.
    ''' </summary>
    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property
    Dim daCurrentTransaction As IDbTransaction
    ''' <summary>
    ''' Stays Nothing until GetFillParameters creates it; the parameterless Fill and FillPage
    ''' overloads read it by index 0 to 5 and throw ArgumentException while it is Nothing.
    ''' </summary>
    Dim fillDataParameters() As SqlParameter
    Dim rowProduct As ProductViewDataSet.ProductRow
    Dim m_CompanyTypeID As Short
    ''' <summary>
    ''' The AV fields hold the current fill's filter arguments: AV8strProd the PLU code, AV9lngProd
    ''' the EAN barcode, AV10strPro the description, AV11strPro the accounting code, AV12blnIna the
    ''' inactive flag and AV13intPro the product type.
    ''' </summary>
    Dim AV13intPro As Integer
    Dim m_RecordCount As Integer
    Dim m_ProductID, m_ProductTypeID, m_ProductPackagingID, m_ProductAreaID, m_ProductGroupID As Integer
    Dim AV9lngProd, m_ProductEANBarcode As Long
    Dim m_ProductPrice As Decimal
    ''' <summary>
    ''' Holds the SQL text last built by either the count or the fill, so each of those calls
    ''' overwrites what the other left.
    ''' </summary>
    Dim scmdbuf As String
    Dim sWhereString As String
    Dim sDynWhereString As String
    Dim sDynOrderString As String
    Dim sDynRevOrderString As String
    Dim sWhereSep As String
    ''' <summary>
    ''' Each m__...IsNull flag pairs with the m_ field of the same column and is set by the Db
    ''' getter while a row is read, so that row gets DBNull instead of the field's default value.
    ''' </summary>
    Dim AV12blnIna, m__ProductIDIsNull, m__ProductPLUCodeIsNull, m__ProductEANBarcodeIsNull, m__ProductAccountingCodeIsNull As Boolean
    Dim m__ProductDescriptionIsNull, m__CompanyTypeDescIsNull, m__ProductTypeIsNull, m__ProductAreaDescriptionIsNull, m__ProductGroupDescriptionIsNull, m__CyhperTypeIsNull As Boolean
    Dim m__ProductTypeIDIsNull, m__ProductPackagingIDIsNull, m__ProductPackagingIsNull, m__ProductPriceIsNull, m__ProductWeightBasedIsNull, m_ProductWeightBased, m__ProductInactiveIsNull, m_ProductInactive, m__CompanyTypeIDIsNull, m__ProductAreaIDIsNull, m__ProductGroupIDIsNull As Boolean
    Dim AV8strProd, AV10strPro, AV11strPro, m_ProductPLUCode, m_ProductAccountingCode, m_ProductDescription, m_CompanyTypeDesc, m_ProductType, m_ProductAreaDescription, m_ProductGroupDescription, m_CyhperType, m_ProductPackaging As String
    'Deklarit Configuration Settings Declaration Section
    Private dsDefault As DataStore = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    'Deklarit Resource Manager
    Private dkResourceManager As System.Resources.ResourceManager
    'Deklarit Procedure Statement : ProductSelect1   
    Private connProductSelect1 As ReadOnlyConnection
    Private cmProductSelect1 As ReadOnlyCommand
    Private ProductSelect1 As IDataReader
    'Deklarit Procedure Statement : ProductSelect2   
    Private connProductSelect2 As ReadOnlyConnection
    Private cmProductSelect2 As ReadOnlyCommand
    Private ProductSelect2 As IDataReader
    ''' <summary>
    ''' Makes no database call and ignores schemaType: it copies references to the dataset's
    ''' existing tables into an array sized to their count, so a dataset without tables yields an
    ''' empty array.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements IDataAdapter.FillSchema
        Dim AB(dataSet.Tables.Count - 1) As System.Data.DataTable

        dataSet.Tables.CopyTo(AB, 0)

        Return AB

    End Function
    ''' <summary>
    ''' A new, empty collection is built on every read, so the adapter applies no table mappings.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Dim TableMappings1 As New System.Data.Common.DataTableMappingCollection
            Return TableMappings1
        End Get
    End Property
    ''' <summary>
    ''' The setter discards its value, so reads always return Ignore.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
        End Set
    End Property
    ''' <summary>
    ''' The setter discards its value, so reads always return Passthrough.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
        End Set
    End Property


    ''' <summary>
    ''' The adapter is read-only; every call ends in InvalidOperationException.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        Throw New InvalidOperationException
    End Function
    ''' <summary>
    ''' The six parameters are created on the first call and the same array is returned afterwards,
    ''' so values a caller assigns stay in place for the parameterless Fill and FillPage overloads.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            Dim strProductPLUCodeParam As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter("strProductPLUCode", System.Data.SqlDbType.VarChar)
            Dim lngProductEANBarcodeParam As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter("lngProductEANBarcode", System.Data.SqlDbType.BigInt)
            Dim strProductDescriptionParam As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter("strProductDescription", System.Data.SqlDbType.VarChar)
            Dim strProductAccountingCodeParam As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter("strProductAccountingCode", System.Data.SqlDbType.VarChar)
            Dim blnInactiveParam As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter("blnInactive", System.Data.SqlDbType.Bit)
            Dim intProductTypeParam As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter("intProductType", System.Data.SqlDbType.Int)

            ' The order matters: the parameterless overloads read index 0 as the PLU code, 1 as
            ' the EAN barcode, 2 as the description, 3 as the accounting code, 4 as the inactive
            ' flag and 5 as the product type.
            fillDataParameters = New System.Data.SqlClient.SqlParameter() {strProductPLUCodeParam, lngProductEANBarcodeParam, strProductDescriptionParam, strProductAccountingCodeParam, blnInactiveParam, intProductTypeParam}
        End If
        Return fillDataParameters
    End Function
    ''' <summary>
    ''' Returns 0 whatever the number of rows loaded; callers that need a total use GetRecordCount.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As ProductViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductDescription As String, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal intProductType As Integer) As Integer Implements IProductViewDataAdapter.Fill
        Me.ProductViewSet = dataSet
        ' Initialize clears the AV fields, so it has to run before the arguments are copied; in
        ' the other order every filter would be lost.
        Initialize()
        AV8strProd = strProductPLUCode
        AV9lngProd = lngProductEANBarcode
        AV10strPro = strProductDescription
        AV11strPro = strProductAccountingCode
        AV12blnIna = blnInactive
        AV13intPro = intProductType
        Try
            ' A maxRows of -1 takes executePrivate's unpaged query, and the row counter never
            ' equals -1, so only the end of the reader stops the loop.
            Me.executePrivate(0, -1)

        Finally
            ' Runs even when the query throws, so a failed fill still leaves a new data store for
            ' the next call.
            Cleanup()
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' The same as Fill, but loads one page: startRow rows that match the filter are skipped and at
    ''' most maxRows are added, so startRow 20 and maxRows 10 asks for the 21st to 30th matching
    ''' rows.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As ProductViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductDescription As String, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal intProductType As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductViewDataAdapter.FillPage
        Me.ProductViewSet = dataSet
        Initialize()
        AV8strProd = strProductPLUCode
        AV9lngProd = lngProductEANBarcode
        AV10strPro = strProductDescription
        AV11strPro = strProductAccountingCode
        AV12blnIna = blnInactive
        AV13intPro = intProductType
        Try
            ' executePrivate already ends with Cleanup, so a successful call replaces the data
            ' store twice.
            Me.executePrivate(startRow, maxRows)

        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Does not call Initialize, so the AV fields keep their values; scmdbuf and sWhereString are
    ''' overwritten.
    ''' </summary>
    Public Overridable Function GetRecordCount(ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductDescription As String, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal intProductType As Integer) As Integer Implements IProductViewDataAdapter.GetRecordCount
        Return GetInternalRecordCount(strProductPLUCode, lngProductEANBarcode, strProductDescription, strProductAccountingCode, blnInactive, intProductType)
    End Function

    ''' <summary>
    ''' Builds the same join and conditions as executePrivate, but from its own arguments, and
    ''' returns the server's COUNT(*) for them. For blnInactive False, EAN barcode 5 and every other
    ''' filter empty or 0, the condition is WHERE (T1.[ProductInactive] = 0) and
    ''' (T1.[ProductEANBarcode] = 5).
    ''' </summary>
    Private Function GetInternalRecordCount(ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductDescription As String, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal intProductType As Integer) As Integer
        scmdbuf = "SELECT COUNT(*) FROM ((((([Product] T1 LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductArea] T3 ON T3.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T1.[ProductGroupID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T1.[ProductPackagingID])"
        ' This condition is always present, so passing False counts only rows whose
        ' ProductInactive is 0; the filter has no setting that includes both states.
        scmdbuf = scmdbuf + " WHERE (T1.[ProductInactive] = " & IIf(blnInactive, "1", "0") & ")"
        sWhereString = ""
        ' An empty string adds no condition. Single quotes in the value are doubled before it goes
        ' inside the quoted literal, and the surrounding '%' makes it match anywhere in the PLU
        ' code.
        If strProductPLUCode.Length <> 0 Then
            sWhereString = sWhereString & " and (T1.[ProductPLUCode] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductPLUCode, "'", "''")), 16, "%") & "' + '%')"
        End If
        If lngProductEANBarcode <> 0 Then
            ' The invariant culture keeps the number as plain digits whatever the thread's culture
            ' is.
            sWhereString = sWhereString & " and (T1.[ProductEANBarcode] = " & lngProductEANBarcode.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        End If
        If strProductDescription.Length <> 0 Then
            sWhereString = sWhereString & " and (T1.[ProductDescription] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductDescription, "'", "''")), 500, "%") & "' + '%')"
        End If
        If strProductAccountingCode.Length <> 0 Then
            ' Unlike the PLU code and description, this literal has no leading '%', so the
            ' accounting code is matched from its first character.
            sWhereString = sWhereString & " and (T1.[ProductAccountingCode] like '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(strProductAccountingCode, "'", "''")), 20, "%") & "')"
        End If
        ' A product type of 0 means no type condition.
        If intProductType <> 0 Then
            sWhereString = sWhereString & " and (T1.[ProductTypeID] = " & intProductType.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        End If
        scmdbuf = scmdbuf & sWhereString
        If scmdbuf Is Nothing Then
            Me.scmdbuf = ""
        End If

        ' Like the fill, the count runs on the adapter's Transaction when one is set.
        If daCurrentTransaction IsNot Nothing AndAlso daCurrentTransaction.Connection IsNot Nothing Then
            ' Running on the transaction's own connection lets the count include that
            ' transaction's uncommitted changes.
            connProductSelect1 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connProductSelect1 = dsDefault.GetReadOnlyConnection
        End If
        ' Reset before the Try so that the Finally closes only a reader opened by this call.
        ProductSelect1 = Nothing
        Try
        cmProductSelect1 = connProductSelect1.GetCommand(scmdbuf, False)
        cmProductSelect1.ErrorMask = ErrorMask.RecordNotFound
        ProductSelect1 = cmProductSelect1.FetchData
        ' A DBNull in the first column is reported as a count of 0.
        If ProductSelect1.IsDBNull(0) Then
            m_RecordCount = 0
        Else
            m_RecordCount = ProductSelect1.GetInt32(0)
        End If

        Finally
        If ProductSelect1 IsNot Nothing Then ProductSelect1.Close()
        ' Runs even when the query fails, so the connection is always handed back to the data
        ' store.
        dsDefault.CloseConnection(connProductSelect1)
        End Try
        Return m_RecordCount
    End Function

    ''' <summary>
    ''' A typed dataset is filled directly. Any other dataset gets a new ProductViewDataSet that is
    ''' filled and then merged into it, and that path returns 0. Both paths take their filters from
    ''' fillDataParameters.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Fill, IProductViewDataAdapter.Fill
        Me.ProductViewSet = TryCast(dataSet, ProductViewDataSet)
        If ProductViewSet IsNot Nothing Then
            Return Fill(ProductViewSet)
        Else
            Me.ProductViewSet = New ProductViewDataSet
            Fill(ProductViewSet)
            dataSet.Merge(ProductViewSet)
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Follows the same typed or merge logic as Fill(DataSet), passing startRow and maxRows
    ''' through.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As System.Data.DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductViewDataAdapter.FillPage
        Me.ProductViewSet = TryCast(dataSet, ProductViewDataSet)
        If ProductViewSet IsNot Nothing Then
            Return FillPage(ProductViewSet, startRow, maxRows)
        Else
            Me.ProductViewSet = New ProductViewDataSet
            FillPage(ProductViewSet, startRow, maxRows)
            dataSet.Merge(ProductViewSet)
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Each parameter Value is turned into text and parsed, so the values must be in a form the
    ''' parsers accept. For example, a Value of 1 on the inactive parameter gives "1", and
    ''' Boolean.Parse throws FormatException for it, while True gives "True" and parses.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As ProductViewDataSet) As Integer Implements IProductViewDataAdapter.Fill
        If fillDataParameters IsNot Nothing Then
            Fill(dataSet, fillDataParameters(0).Value.ToString(), Int64.Parse(fillDataParameters(1).Value.ToString()), fillDataParameters(2).Value.ToString(), fillDataParameters(3).Value.ToString(), Boolean.Parse(fillDataParameters(4).Value.ToString()), Integer.Parse(fillDataParameters(5).Value.ToString()))
        Else
            Throw New System.ArgumentException()
        End If
        Return 0
    End Function
    ''' <summary>
    ''' The same as the parameterless Fill, but ends in the paged FillPage overload.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As ProductViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductViewDataAdapter.FillPage
        If fillDataParameters IsNot Nothing Then
            FillPage(dataSet, fillDataParameters(0).Value.ToString(), Int64.Parse(fillDataParameters(1).Value.ToString()), fillDataParameters(2).Value.ToString(), fillDataParameters(3).Value.ToString(), Boolean.Parse(fillDataParameters(4).Value.ToString()), Integer.Parse(fillDataParameters(5).Value.ToString()), startRow, maxRows)
        Else
            Throw New System.ArgumentException()
        End If
        Return 0
    End Function


    ''' <summary>
    ''' Expects Initialize to have run and the AV fields to hold the filters. It builds the WHERE
    ''' text, picks one of three query shapes from startRow and maxRows, and adds each row read to
    ''' ProductViewSet.Product until the reader ends or maxRows rows are added.
    ''' </summary>
    Public Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)
        sDynWhereString = ""
        ' The inactive condition is always written first, so sDynWhereString always starts with "
        ' WHERE" and is never empty.
        sDynWhereString = sDynWhereString & " WHERE (T1.[ProductInactive] = " & IIf(AV12blnIna, "1", "0") & ")"
        sWhereString = ""
        If AV8strProd.Length <> 0 Then
            sWhereString = sWhereString & " and (T1.[ProductPLUCode] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(AV8strProd, "'", "''")), 16, "%") & "' + '%')"
        End If
        If AV9lngProd <> 0 Then
            sWhereString = sWhereString & " and (T1.[ProductEANBarcode] = " & AV9lngProd.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        End If
        If AV10strPro.Length <> 0 Then
            sWhereString = sWhereString & " and (T1.[ProductDescription] like '%' + '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(AV10strPro, "'", "''")), 500, "%") & "' + '%')"
        End If
        If AV11strPro.Length <> 0 Then
            sWhereString = sWhereString & " and (T1.[ProductAccountingCode] like '" & StringUtil.PadRight(StringUtil.RTrim(StringUtil.StringReplace(AV11strPro, "'", "''")), 20, "%") & "')"
        End If
        If AV13intPro <> 0 Then
            sWhereString = sWhereString & " and (T1.[ProductTypeID] = " & AV13intPro.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
        End If
        sDynWhereString = sDynWhereString & sWhereString
        ' Both order strings stay empty, so no ORDER BY is emitted, and the rows that TOP keeps or
        ' skips follow the order in which the server returns them.
        sDynOrderString = ""
        sDynRevOrderString = ""
        If sDynOrderString Is Nothing Then
            Me.sDynOrderString = ""
        End If
        If sDynRevOrderString Is Nothing Then
            Me.sDynRevOrderString = ""
        End If
        sWhereSep = ""
        ' Because sDynWhereString is never empty, this comparison always chooses " AND ", which
        ' attaches the NOT IN clause to the existing WHERE.
        If String.Compare(sDynWhereString.TrimEnd(" "c), "".TrimEnd(" "c), False, Globalization.CultureInfo.CurrentCulture) <> 0 Then
            sWhereSep = " AND "
        Else
            sWhereSep = " WHERE "
        End If
        ' maxRows of 0 or more with startRow 0 uses a single TOP query. maxRows of 0 or more with
        ' a non-zero startRow uses the nested page query. A negative maxRows selects all matching
        ' rows.
        If maxRows >= 0 Then
            If startRow = 0 Then
                scmdbuf = "SELECT TOP " & maxRows.ToString() & "  T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T2.[CompanyTypeDesc], T5.[ProductType], T3.[ProductAreaDescription], T4.[ProductGroupDescription], T1.[CyhperType], T1.[ProductTypeID], T1.[ProductPackagingID], T6.[ProductPackaging], T1.[ProductPrice], T1.[ProductWeightBased], T1.[ProductInactive], T1.[CompanyTypeID], T1.[ProductAreaID], T1.[ProductGroupID] FROM ((((([Product] T1 LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductArea] T3 ON T3.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T1.[ProductGroupID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T1.[ProductPackagingID])" & sDynWhereString & sDynOrderString
            Else
                ' The outer query fetches the full columns for the ProductIDs its IN subquery
                ' returns. With startRow 20 and maxRows 10, the innermost query picks the first 20
                ' matching IDs, the middle query takes TOP 10 matching IDs outside those 20, and
                ' the outer query loads those rows.
                scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T2.[CompanyTypeDesc], T5.[ProductType], T3.[ProductAreaDescription], T4.[ProductGroupDescription], T1.[CyhperType], T1.[ProductTypeID], T1.[ProductPackagingID], T6.[ProductPackaging], T1.[ProductPrice], T1.[ProductWeightBased], T1.[ProductInactive], T1.[CompanyTypeID], T1.[ProductAreaID], T1.[ProductGroupID] FROM ((((([Product] T1 LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductArea] T3 ON T3.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T1.[ProductGroupID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T1.[ProductPackagingID]) WHERE T1.[ProductID] IN ( SELECT TOP " & maxRows.ToString() & " T1.[ProductID]"
                scmdbuf &= "  FROM ((((([Product] T1 LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductArea] T3 ON T3.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T1.[ProductGroupID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T1.[ProductPackagingID])" & sDynWhereString & sWhereSep & "T1.[ProductID] NOT IN ( SELECT TOP " & startRow.ToString()
                scmdbuf &= " T1.[ProductID]"
                ' The first ")" closes the NOT IN subquery and the second closes the IN subquery;
                ' sDynOrderString is placed at each level so that an ordering would apply to all
                ' three.
                scmdbuf &= "  FROM ((((([Product] T1 LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductArea] T3 ON T3.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T1.[ProductGroupID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T1.[ProductPackagingID])" & sDynWhereString & sDynOrderString & ")" & sDynOrderString & ")" & sDynOrderString
            End If
        Else
            scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T2.[CompanyTypeDesc], T5.[ProductType], T3.[ProductAreaDescription], T4.[ProductGroupDescription], T1.[CyhperType], T1.[ProductTypeID], T1.[ProductPackagingID], T6.[ProductPackaging], T1.[ProductPrice], T1.[ProductWeightBased], T1.[ProductInactive], T1.[CompanyTypeID], T1.[ProductAreaID], T1.[ProductGroupID] FROM ((((([Product] T1 LEFT JOIN [CompanyType] T2 ON T2.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductArea] T3 ON T3.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [ProductGroup] T4 ON T4.[ProductGroupID] = T1.[ProductGroupID]) INNER JOIN [ProductType] T5 ON T5.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T6 ON T6.[ProductPackagingID] = T1.[ProductPackagingID])" & sDynWhereString & sDynOrderString
        End If
        If daCurrentTransaction IsNot Nothing Then
            ' Running on the transaction's connection lets the fill read that transaction's
            ' uncommitted rows.
            connProductSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connProductSelect2 = dsDefault.GetReadOnlyConnection
        End If
        cmProductSelect2 = connProductSelect2.GetCommand(scmdbuf, False)
        cmProductSelect2.ErrorMask = ErrorMask.RecordNotFound
        ProductSelect2 = cmProductSelect2.FetchData
        ' Counts the rows added so far; the loop stops when it equals maxRows. With maxRows 0 the
        ' loop body never runs.
        Dim intRowCount As Integer = 0
        While cmProductSelect2.HasMoreRows AndAlso intRowCount <> maxRows
            ' The ordinals 0 to 18 follow the order of the SELECT list; a change to that list
            ' needs a matching change here and in the re-reads below.
            m_ProductID = dsDefault.Db.GetInt32(ProductSelect2, 0, m__ProductIDIsNull) 'pk
            m_ProductPLUCode = dsDefault.Db.GetString(ProductSelect2, 1, m__ProductPLUCodeIsNull)
            m_ProductEANBarcode = dsDefault.Db.GetInt64(ProductSelect2, 2, m__ProductEANBarcodeIsNull)
            m_ProductAccountingCode = dsDefault.Db.GetString(ProductSelect2, 3, m__ProductAccountingCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(ProductSelect2, 4, m__ProductDescriptionIsNull)
            m_CompanyTypeDesc = dsDefault.Db.GetString(ProductSelect2, 5, m__CompanyTypeDescIsNull)
            m_ProductType = dsDefault.Db.GetString(ProductSelect2, 6, m__ProductTypeIsNull)
            m_ProductAreaDescription = dsDefault.Db.GetString(ProductSelect2, 7, m__ProductAreaDescriptionIsNull)
            m_ProductGroupDescription = dsDefault.Db.GetString(ProductSelect2, 8, m__ProductGroupDescriptionIsNull)
            m_CyhperType = dsDefault.Db.GetString(ProductSelect2, 9, m__CyhperTypeIsNull)
            m_ProductTypeID = dsDefault.Db.GetInt32(ProductSelect2, 10, m__ProductTypeIDIsNull)
            m_ProductPackagingID = dsDefault.Db.GetInt32(ProductSelect2, 11, m__ProductPackagingIDIsNull)
            m_ProductPackaging = dsDefault.Db.GetString(ProductSelect2, 12, m__ProductPackagingIsNull)
            m_ProductPrice = dsDefault.Db.GetDecimal(ProductSelect2, 13, m__ProductPriceIsNull)
            m_ProductWeightBased = dsDefault.Db.GetBoolean(ProductSelect2, 14, m__ProductWeightBasedIsNull)
            m_ProductInactive = dsDefault.Db.GetBoolean(ProductSelect2, 15, m__ProductInactiveIsNull)
            m_CompanyTypeID = dsDefault.Db.GetInt16(ProductSelect2, 16, m__CompanyTypeIDIsNull)
            m_ProductAreaID = dsDefault.Db.GetInt32(ProductSelect2, 17, m__ProductAreaIDIsNull)
            m_ProductGroupID = dsDefault.Db.GetInt32(ProductSelect2, 18, m__ProductGroupIDIsNull)
            ' These re-read the joined columns at the same ordinals as above, so they must change
            ' together with those lines.
            m_CompanyTypeDesc = dsDefault.Db.GetString(ProductSelect2, 5, m__CompanyTypeDescIsNull)
            m_ProductAreaDescription = dsDefault.Db.GetString(ProductSelect2, 7, m__ProductAreaDescriptionIsNull)
            m_ProductGroupDescription = dsDefault.Db.GetString(ProductSelect2, 8, m__ProductGroupDescriptionIsNull)
            m_ProductType = dsDefault.Db.GetString(ProductSelect2, 6, m__ProductTypeIsNull)
            m_ProductPackaging = dsDefault.Db.GetString(ProductSelect2, 12, m__ProductPackagingIsNull)
            ' The new row takes the Product table's schema but is not in the table until
            ' AddRowProduct adds it.
            rowProduct = ProductViewSet.Product.NewProductRow

            ' The IsNull flags decide each value: a NULL column becomes DBNull in the row rather
            ' than 0, False or an empty string.
            rowProduct.Item("ProductID") = IIf(m__ProductIDIsNull, Convert.DBNull, m_ProductID)
            rowProduct.Item("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, Convert.DBNull, m_ProductPLUCode)
            rowProduct.Item("ProductEANBarcode") = IIf(m__ProductEANBarcodeIsNull, Convert.DBNull, m_ProductEANBarcode)
            rowProduct.Item("ProductAccountingCode") = IIf(m__ProductAccountingCodeIsNull, Convert.DBNull, m_ProductAccountingCode)
            rowProduct.Item("ProductDescription") = IIf(m__ProductDescriptionIsNull, Convert.DBNull, m_ProductDescription)
            rowProduct.Item("CompanyTypeDesc") = IIf(m__CompanyTypeDescIsNull, Convert.DBNull, m_CompanyTypeDesc)
            rowProduct.Item("ProductType") = IIf(m__ProductTypeIsNull, Convert.DBNull, m_ProductType)
            rowProduct.Item("ProductAreaDescription") = IIf(m__ProductAreaDescriptionIsNull, Convert.DBNull, m_ProductAreaDescription)
            rowProduct.Item("ProductGroupDescription") = IIf(m__ProductGroupDescriptionIsNull, Convert.DBNull, m_ProductGroupDescription)
            rowProduct.Item("CyhperType") = IIf(m__CyhperTypeIsNull, Convert.DBNull, m_CyhperType)
            rowProduct.Item("ProductTypeID") = IIf(m__ProductTypeIDIsNull, Convert.DBNull, m_ProductTypeID)
            rowProduct.Item("ProductPackagingID") = IIf(m__ProductPackagingIDIsNull, Convert.DBNull, m_ProductPackagingID)
            rowProduct.Item("ProductPackaging") = IIf(m__ProductPackagingIsNull, Convert.DBNull, m_ProductPackaging)
            rowProduct.Item("ProductPrice") = IIf(m__ProductPriceIsNull, Convert.DBNull, m_ProductPrice)
            rowProduct.Item("ProductWeightBased") = IIf(m__ProductWeightBasedIsNull, Convert.DBNull, m_ProductWeightBased)
            rowProduct.Item("ProductInactive") = IIf(m__ProductInactiveIsNull, Convert.DBNull, m_ProductInactive)
            AddRowProduct()
            intRowCount = intRowCount + 1
            ' The result of Read becomes the loop's HasMoreRows condition, so the end of the
            ' reader stops the loop.
            cmProductSelect2.HasMoreRows = ProductSelect2.Read
        End While
        ' If an exception is thrown in the loop these closing lines are skipped, and the calling
        ' Fill or FillPage runs Cleanup in its Finally.
        ProductSelect2.Close()
        dsDefault.CloseConnection(connProductSelect2)
        Cleanup()
    End Sub

    ''' <summary>
    ''' Disposes the current data store and builds a new one from Configuration.ConnectionString, so
    ''' no store carries over from one fill to the next.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub
    ''' <summary>
    ''' AcceptChanges marks the loaded row Unchanged rather than Added, so the dataset's change
    ''' tracking reports only edits made after the fill.
    ''' </summary>
    Private Sub AddRowProduct()
        ProductViewSet.Product.AddProductRow(rowProduct)
        rowProduct.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Resets every filter, SQL string and column field to its default so that nothing from an
    ''' earlier call reaches the next query; Fill and FillPage call it before copying their
    ''' arguments.
    ''' </summary>
    Private Sub Initialize()
        dkResourceManager = ResourceManager.Instance
        AV8strProd = ""
        AV9lngProd = 0
        AV10strPro = ""
        AV11strPro = ""
        AV12blnIna = False
        AV13intPro = 0
        scmdbuf = ""
        sWhereString = ""
        m_RecordCount = 0
        sDynWhereString = ""
        sDynOrderString = ""
        sDynRevOrderString = ""
        sWhereSep = ""
        m__ProductIDIsNull = False
        m_ProductID = 0
        m__ProductPLUCodeIsNull = False
        m_ProductPLUCode = ""
        m__ProductEANBarcodeIsNull = False
        m_ProductEANBarcode = 0
        m__ProductAccountingCodeIsNull = False
        m_ProductAccountingCode = ""
        m__ProductDescriptionIsNull = False
        m_ProductDescription = ""
        m__CompanyTypeDescIsNull = False
        m_CompanyTypeDesc = ""
        m__ProductTypeIsNull = False
        m_ProductType = ""
        m__ProductAreaDescriptionIsNull = False
        m_ProductAreaDescription = ""
        m__ProductGroupDescriptionIsNull = False
        m_ProductGroupDescription = ""
        m__CyhperTypeIsNull = False
        m_CyhperType = ""
        m__ProductTypeIDIsNull = False
        m_ProductTypeID = 0
        m__ProductPackagingIDIsNull = False
        m_ProductPackagingID = 0
        m__ProductPackagingIsNull = False
        m_ProductPackaging = ""
        m__ProductPriceIsNull = False
        m_ProductPrice = 0
        m__ProductWeightBasedIsNull = False
        m_ProductWeightBased = False
        m__ProductInactiveIsNull = False
        m_ProductInactive = False
        m__CompanyTypeIDIsNull = False
        m_CompanyTypeID = 0
        m__ProductAreaIDIsNull = False
        m_ProductAreaID = 0
        m__ProductGroupIDIsNull = False
        m_ProductGroupID = 0

        ' When no transaction was set, one is taken from the thread's "_Deklarit_Transaction"
        ' slot. An empty slot leaves Transaction as Nothing, and an object in the slot that is not
        ' an IDbTransaction fails the cast. A value found here stays on the adapter for later
        ' calls until that transaction has completed.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            Transaction = System.Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction"))
        End If
    End Sub

End Class
