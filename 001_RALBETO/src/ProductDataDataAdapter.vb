Option Explicit On

Imports System.Data
Imports Microsoft.VisualBasic

Imports Deklarit.Data
Imports Deklarit.Utils

''' <summary>
''' Read-only adapter that fills the Product table of a ProductDataDataSet from a SQL Server join of
''' Product with its seven lookup tables. Callers may set Filter, Order and Transaction first and
''' then call Fill, FillPage or GetRecordCount. Each fill resets the per-row buffer fields, rebuilds
''' the ORDER BY text from Order, runs one SELECT and copies every fetched row into the data set.
''' The DataStore is then disposed and replaced, so the next call starts from a fresh store. Update
''' always throws, so changes never flow back to the database.
''' </summary>
Public Class ProductDataDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, IProductDataDataAdapter

    ' Class Attributes
    Public Enum Attribute
        ''' <summary>
        ''' Each member's numeric value indexes attributeNames, so this enum and that array must
        ''' keep the same order and length; both hold 22 entries.
        ''' </summary>
        ProductPLUCode
        ProductEANBarcode
        ProductAccountingCode
        ProductDescription
        CompanyTypeDesc
        ProductType
        ProductTypeOrder
        ProductPackaging
        ProductLocationDescription
        ProductAreaDescription
        ProductGroupDescription
        SpecieDescription
        ProductCustomText1
        ProductCustomText2
        ProductCustomText3
        ProductCustomText4
        ProductCustomText5
        ProductPrice
        ProductTax
        ProductWeightBased
        ProductWeight
        ProductInactive
    End Enum

    ' Class Attributes OrderAttribute
    Public Class OrderAttribute
        ''' <summary>
        ''' Which column to sort on; the constructors turn it into OrderAttributeString, so changing
        ''' this field later does not change the generated SQL.
        ''' </summary>
        Public OrderAttributeName As Attribute
        ''' <summary>
        ''' True sorts ascending; False makes GetOrderString append DESC.
        ''' </summary>
        Public OrderAttributeAscending As Boolean
        ''' <summary>
        ''' The qualified column text spliced into the ORDER BY clause, for example
        ''' T1.[ProductPrice] for Attribute.ProductPrice.
        ''' </summary>
        Public OrderAttributeString As String

        ''' <summary>
        ''' Builds a sort entry with an explicit direction and resolves its column text right away.
        ''' </summary>
        Sub New(ByVal orderAttributeName As Attribute, ByVal orderAttributeAscending As Boolean)
            Me.OrderAttributeName = orderAttributeName
            Me.OrderAttributeAscending = orderAttributeAscending
            ' Indexes the shared name array by the enum value; an Attribute cast from an integer
            ' outside 0 to 21 throws IndexOutOfRangeException here.
            OrderAttributeString = ProductDataDataAdapter.attributeNames(OrderAttributeName)
        End Sub

        ''' <summary>
        ''' Same as the two-argument constructor, with the direction fixed to ascending.
        ''' </summary>
        Sub New(ByVal orderAttributeName As Attribute)
            Me.OrderAttributeName = orderAttributeName
            OrderAttributeAscending = True
            OrderAttributeString = ProductDataDataAdapter.attributeNames(OrderAttributeName)
        End Sub

    End Class

    ' Class Attributes
    Private Shared attributeNames As String() = {
        "T1.[ProductPLUCode]",
        "T1.[ProductEANBarcode]",
        "T1.[ProductAccountingCode]",
        "T1.[ProductDescription]",
        "T4.[CompanyTypeDesc]",
        "T2.[ProductType]",
        "T1.[ProductTypeOrder]",
        "T3.[ProductPackaging]",
        "T5.[ProductLocationDescription]",
        "T6.[ProductAreaDescription]",
        "T8.[ProductGroupDescription]",
        "T7.[SpecieDescription]",
        "T1.[ProductCustomText1]",
        "T1.[ProductCustomText2]",
        "T1.[ProductCustomText3]",
        "T1.[ProductCustomText4]",
        "T1.[ProductCustomText5]",
        "T1.[ProductPrice]",
        "T1.[ProductTax]",
        "T1.[ProductWeightBased]",
        "T1.[ProductWeight]",
        "T1.[ProductInactive]"
    }

    ' Member Attributes
    Private ProductDataSet As ProductDataDataSet
    ''' <summary>
    ''' Optional caller transaction; when set, both queries run on its connection instead of a
    ''' connection opened by the DataStore.
    ''' </summary>
    Private daCurrentTransaction As IDbTransaction

    ' Members of Filter
    Private filterCondition As String
    ''' <summary>
    ''' Filter text appended directly after the FROM joins in the full, count and innermost paging
    ''' queries, so a non-empty value has to supply its own WHERE for the SQL to parse.
    ''' </summary>
    Private filterString As String
    ''' <summary>
    ''' Filter form placed between WHERE and the NOT IN test in the paging query, so it has to be
    ''' empty or end in a connective. While no filter is set, this and filterString are Nothing and
    ''' concatenate as empty text.
    ''' </summary>
    Private filterStringCond As String

    ' Variables to support ORDER BY clause
    Private orderString As String

    ''' <summary>
    ''' List of OrderAttribute objects read by GetOrderString; setting it to Nothing makes the next
    ''' Fill throw at ListOrder.Count.
    ''' </summary>
    Private orderArray As ArrayList
    ''' <summary>
    ''' Created once, on first request, as an empty array; this adapter adds no parameters to it.
    ''' </summary>
    Private fillDataParameters As SqlClient.SqlParameter()
    ''' <summary>
    ''' Row currently being filled; executePrivate replaces it with a fresh NewProductRow for each
    ''' fetched record.
    ''' </summary>
    Private rowProduct As ProductDataDataSet.ProductRow


    ''' <summary>
    ''' Store that hands out connections; Cleanup disposes it and swaps in a new one after every
    ''' fill.
    ''' </summary>
    Private dsDefault As DataStore

    ''' <summary>
    ''' Starts with an empty Order, so orderString is empty and rows come back in whatever order the
    ''' server returns until Order is filled.
    ''' </summary>
    Sub New()
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
        Init_order_Product()
        orderString = GetOrderString(Order)
    End Sub

    ' This routine will generate the ORDER BY clause based
    ' on the attributes placed in the Order ArrayList of this
    ' class.
    Public Shared Function GetOrderString(ByVal ListOrder As ArrayList) As String
        ' Builds the sort clause by joining the entries with commas. For example,
        ' ProductDescription ascending followed by ProductPrice descending gives " ORDER BY
        ' T1.[ProductDescription],  T1.[ProductPrice] DESC". An empty list gives "", so no ORDER
        ' BY is added.
        Dim orderString As String = ""
        Dim strDefault As String = ""
        ' The keyword is only placed before the first entry; after each pass the separator becomes
        ' a comma.
        If ListOrder.Count > 0 Then
            strDefault = " ORDER BY "
        End If
        Dim i As OrderAttribute
        For Each i In ListOrder
            If i.OrderAttributeAscending Then
                orderString = orderString & strDefault & " " & i.OrderAttributeString
            Else
                orderString = orderString & strDefault & " " & i.OrderAttributeString & " DESC"
            End If
            ' From the second entry on, only ", " is placed before the column.
            strDefault = ", "
        Next
        Return orderString
    End Function

    ''' <summary>
    ''' Can be set before a fill. Initialize may replace it with the transaction held in the
    ''' thread's named data slot when it is Nothing or its connection is Nothing.
    ''' </summary>
    Public Property Transaction() As IDbTransaction
        Get
            Return daCurrentTransaction
        End Get
        Set(ByVal Value As IDbTransaction)
            daCurrentTransaction = Value
        End Set
    End Property

    ''' <summary>
    ''' Replacing or editing this list takes effect on the next Fill or FillPage, because both
    ''' rebuild orderString from it every time.
    ''' </summary>
    Public Property Order() As ArrayList
        Get
            Return orderArray
        End Get
        Set(ByVal Value As ArrayList)
            orderArray = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter always reports Passthrough and the setter discards its value, because this
    ''' adapter maps columns by name itself.
    ''' </summary>
    Public Property MissingMappingAction() As System.Data.MissingMappingAction Implements System.Data.IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As System.Data.MissingMappingAction)
            'not used here
        End Set
    End Property

    ''' <summary>
    ''' The getter always reports Ignore; the setter is a no-op.
    ''' </summary>
    Public Property MissingSchemaAction() As System.Data.MissingSchemaAction Implements System.Data.IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As System.Data.MissingSchemaAction)
            'not used here
        End Set
    End Property

    ''' <summary>
    ''' Returns a new empty collection on every read, so mappings added to it are never kept or
    ''' used.
    ''' </summary>
    Public ReadOnly Property TableMappings() As System.Data.ITableMappingCollection Implements System.Data.IDataAdapter.TableMappings
        Get
            Dim mappings As New Data.Common.DataTableMappingCollection
            Return mappings
        End Get
    End Property

    ''' <summary>
    ''' Adds no schema. It returns the tables the data set already has, and schemaType is ignored.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As System.Data.DataSet, ByVal schemaType As System.Data.SchemaType) As System.Data.DataTable() Implements System.Data.IDataAdapter.FillSchema
        Dim dataTable(dataSet.Tables.Count - 1) As DataTable
        dataSet.Tables.CopyTo(dataTable, 0)
        Return dataTable
    End Function

    ''' <summary>
    ''' The adapter only reads; any attempt to save changes raises InvalidOperationException.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As System.Data.DataSet) As Integer Implements System.Data.IDataAdapter.Update
        Throw New InvalidOperationException
    End Function

    ''' <summary>
    ''' The same empty array is returned on every later call.
    ''' </summary>
    Public Overridable Function GetFillParameters() As System.Data.IDataParameter() Implements System.Data.IDataAdapter.GetFillParameters
        If fillDataParameters Is Nothing Then
            fillDataParameters = New SqlClient.SqlParameter() {}
        End If
        Return fillDataParameters
    End Function

    ''' <summary>
    ''' Generic entry point. A typed data set is filled directly; any other DataSet receives the
    ''' rows through a temporary typed set that is merged in.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IProductDataDataAdapter.Fill
        ' Stores the cast result in the shared field; on the fallback path that field is then
        ' replaced by the temporary set.
        ProductDataSet = TryCast(dataSet, ProductDataDataSet)
        If Not ProductDataSet Is Nothing Then
            Return Fill(ProductDataSet)
        Else
            ProductDataSet = New ProductDataDataSet
            Fill(ProductDataSet)
            ' Merge copies the Product table schema and rows into the caller's set, adding the
            ' table if it is missing.
            dataSet.Merge(ProductDataSet)
            ' Returns 0 rather than a row count, the same as the typed overload.
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Fills every row matching Filter, sorted by Order, into dataSet.Product; existing rows in
    ''' that table are kept and new ones are added after them.
    ''' </summary>
    Public Overridable Overloads Function Fill(ByVal dataSet As ProductDataDataSet) As Integer Implements IProductDataDataAdapter.Fill
        Me.ProductDataSet = dataSet
        ' This row is only a placeholder; the read loop creates a new row for each record.
        rowProduct = Me.ProductDataSet.Product.NewProductRow
        ' Clears the buffer fields from any earlier call and picks up a thread-slot transaction,
        ' so this must run before executePrivate.
        Initialize()
        orderString = GetOrderString(Order)
        Try
            ' maxRows of -1 selects the unpaged query, and the row-limit check in the loop never
            ' matches because row_count never goes below 0.
            executePrivate(0, -1)
        Finally
            ' Runs even when the query throws, so the DataStore is always replaced; on success
            ' executePrivate has already called Cleanup once.
            Cleanup()
        End Try
        ' The result is always 0; read dataSet.Product.Rows.Count to learn how many rows were
        ' added.
        Return 0
    End Function

    ''' <summary>
    ''' Paged version of the generic Fill, with the same merge fallback for untyped data sets.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataDataAdapter.FillPage
        ProductDataSet = TryCast(dataSet, ProductDataDataSet)
        If Not ProductDataSet Is Nothing Then
            Return FillPage(ProductDataSet, startRow, maxRows)
        Else
            ProductDataSet = New ProductDataDataSet
            FillPage(ProductDataSet, startRow, maxRows)
            dataSet.Merge(ProductDataSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Loads at most maxRows rows after skipping the first startRow rows in Order's sort order. For
    ''' example, startRow 20 and maxRows 10 loads the 21st through 30th matching rows.
    ''' </summary>
    Public Overridable Overloads Function FillPage(ByVal dataSet As ProductDataDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataDataAdapter.FillPage
        Me.ProductDataSet = dataSet
        rowProduct = Me.ProductDataSet.Product.NewProductRow
        Initialize()
        orderString = GetOrderString(Order)
        Try
            ' A negative maxRows ignores startRow and loads every row.
            executePrivate(startRow, maxRows)
        Finally
            Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts the rows the current Filter would return and ignores Order and paging.
    ''' </summary>
    Public Overridable Function GetRecordCount() As Integer Implements IProductDataDataAdapter.GetRecordCount
        Return GetInternalRecordCount()
    End Function


    ''' <summary>
    ''' Last count returned by GetInternalRecordCount; Initialize sets it back to 0.
    ''' </summary>
    Private m_RecordCount As Integer = 0
    Private connProductSelect1 As ReadOnlyConnection
    Private cmProductSelect1 As ReadOnlyCommand
    Private ProductSelect1 As IDataReader
    ''' <summary>
    ''' Runs a COUNT(*) over the same joins as the fill query, so the inner joins on ProductType and
    ''' ProductPackaging exclude the same rows in both.
    ''' </summary>
    Private Function GetInternalRecordCount() As Integer
        ' Uses the caller's transaction only when it still has a connection. Initialize is not
        ' called here, so a transaction held in the thread slot is not picked up unless an earlier
        ' fill already copied it into Transaction.
        If Not daCurrentTransaction Is Nothing AndAlso daCurrentTransaction.Connection IsNot Nothing Then
            connProductSelect1 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connProductSelect1 = dsDefault.GetReadOnlyConnection
        End If
        ' Cleared before the Try so that Finally can tell whether a reader was opened before
        ' closing it.
        ProductSelect1 = Nothing
        Try
        ' Only filterString is appended; paging and ordering do not change the count.
        cmProductSelect1 = connProductSelect1.GetCommand("SELECT COUNT(*) FROM ((((((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID])" & filterString & " ", False)
        ' Suppresses the no-data error, so an empty result reaches the null check instead of
        ' raising.
        cmProductSelect1.ErrorMask = ErrorMask.IgnoreNoDataFound
        ProductSelect1 = cmProductSelect1.FetchData
        ' A NULL first column is reported as 0; otherwise the count is read as a 32-bit integer.
        If ProductSelect1.IsDBNull(0) Then
            m_RecordCount = 0
        Else
            m_RecordCount = ProductSelect1.GetInt32(0)
        End If
        Finally
        ' Closes the reader and returns the connection even when the command fails.
        If Not ProductSelect1 Is Nothing Then ProductSelect1.Close()
        dsDefault.CloseConnection(connProductSelect1)
        End Try
        Return m_RecordCount
    End Function

    ''' <summary>
    ''' Holds the SQL text built by executePrivate; Initialize empties it.
    ''' </summary>
    Private scmdbuf As String = ""

    ''' <summary>
    ''' Each value field has an IsNull partner. The Db getters receive that partner, and the row
    ''' copy later writes DBNull instead of the value whenever the partner is True.
    ''' </summary>
    Private m__ProductPLUCodeIsNull As Boolean = False
    Private m_ProductPLUCode As String = ""
    Private m__ProductEANBarcodeIsNull As Boolean = False
    Private m_ProductEANBarcode As Int64 = 0
    Private m__ProductAccountingCodeIsNull As Boolean = False
    Private m_ProductAccountingCode As String = ""
    Private m__ProductDescriptionIsNull As Boolean = False
    Private m_ProductDescription As String = ""
    Private m__CompanyTypeDescIsNull As Boolean = False
    Private m_CompanyTypeDesc As String = ""
    Private m__ProductTypeIsNull As Boolean = False
    Private m_ProductType As String = ""
    Private m__ProductTypeOrderIsNull As Boolean = False
    Private m_ProductTypeOrder As String = ""
    Private m__ProductPackagingIsNull As Boolean = False
    Private m_ProductPackaging As String = ""
    Private m__ProductLocationDescriptionIsNull As Boolean = False
    Private m_ProductLocationDescription As String = ""
    Private m__ProductAreaDescriptionIsNull As Boolean = False
    Private m_ProductAreaDescription As String = ""
    Private m__ProductGroupDescriptionIsNull As Boolean = False
    Private m_ProductGroupDescription As String = ""
    Private m__SpecieDescriptionIsNull As Boolean = False
    Private m_SpecieDescription As String = ""
    Private m__ProductCustomText1IsNull As Boolean = False
    Private m_ProductCustomText1 As String = ""
    Private m__ProductCustomText2IsNull As Boolean = False
    Private m_ProductCustomText2 As String = ""
    Private m__ProductCustomText3IsNull As Boolean = False
    Private m_ProductCustomText3 As String = ""
    Private m__ProductCustomText4IsNull As Boolean = False
    Private m_ProductCustomText4 As String = ""
    Private m__ProductCustomText5IsNull As Boolean = False
    Private m_ProductCustomText5 As String = ""
    Private m__ProductPriceIsNull As Boolean = False
    Private m_ProductPrice As Decimal = 0
    Private m__ProductTaxIsNull As Boolean = False
    Private m_ProductTax As Boolean = False
    Private m__ProductWeightBasedIsNull As Boolean = False
    Private m_ProductWeightBased As Boolean = False
    Private m__ProductWeightIsNull As Boolean = False
    Private m_ProductWeight As Decimal = 0
    Private m__ProductInactiveIsNull As Boolean = False
    Private m_ProductInactive As Boolean = False
    Private m__ProductTypeIDIsNull As Boolean = False
    Private m_ProductTypeID As Int32 = 0
    Private m__ProductPackagingIDIsNull As Boolean = False
    Private m_ProductPackagingID As Int32 = 0
    Private m__CompanyTypeIDIsNull As Boolean = False
    Private m_CompanyTypeID As Int16 = 0
    Private m__ProductLocationIDIsNull As Boolean = False
    Private m_ProductLocationID As Int32 = 0
    Private m__ProductAreaIDIsNull As Boolean = False
    Private m_ProductAreaID As Int32 = 0
    Private m__SpecieCodeIsNull As Boolean = False
    Private m_SpecieCode As Int16 = 0
    Private m__ProductGroupIDIsNull As Boolean = False
    Private m_ProductGroupID As Int32 = 0
    ''' <summary>
    ''' Assigned in Initialize on every fill.
    ''' </summary>
    Private resourceManager As System.Resources.ResourceManager

    ''' <summary>
    ''' Connection, command and reader for the fill query, held in fields while executePrivate runs.
    ''' </summary>
    Private connProductSelect2 As ReadOnlyConnection
    Private cmProductSelect2 As ReadOnlyCommand
    Private ProductSelect2 As IDataReader

    ''' <summary>
    ''' Builds one of three SELECTs, streams its rows into the Product table and then releases the
    ''' connection and the store.
    ''' </summary>
    Sub executePrivate(ByVal startRow As Integer, ByVal maxRows As Integer)

        ' Unlike the count query, this branch does not test the transaction's Connection;
        ' Initialize, run just before by both fills, replaces a transaction whose connection is
        ' Nothing with the one in the thread slot.
        If Not daCurrentTransaction Is Nothing Then
            connProductSelect2 = dsDefault.GetReadOnlyExternalConnection(daCurrentTransaction.Connection, daCurrentTransaction)
        Else
            connProductSelect2 = dsDefault.GetReadOnlyConnection
        End If

        ' Three shapes of query: TOP n for a first page, a nested IN or NOT IN form for later
        ' pages, and an unrestricted SELECT when maxRows is negative.
        If maxRows >= 0 Then
            If startRow = 0 Then
                ' First page: TOP maxRows of the filtered and ordered rows. Column 0 is ProductID
                ' and columns 1 to 29 are read below by ordinal, so the column list and the reads
                ' must stay aligned.
                scmdbuf = "SELECT TOP " + maxRows.ToString() + "  T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T4.[CompanyTypeDesc], T2.[ProductType], T1.[ProductTypeOrder], T3.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T8.[ProductGroupDescription], T7.[SpecieDescription], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductPrice], T1.[ProductTax], T1.[ProductWeightBased], T1.[ProductWeight], T1.[ProductInactive], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID] FROM ((((((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID])" & filterString & " " & orderString & ""
            Else
                ' Later pages start with the outer SELECT, which keeps only product IDs returned
                ' by the middle subquery appended on the next line.
                scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T4.[CompanyTypeDesc], T2.[ProductType], T1.[ProductTypeOrder], T3.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T8.[ProductGroupDescription], T7.[SpecieDescription], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductPrice], T1.[ProductTax], T1.[ProductWeightBased], T1.[ProductWeight], T1.[ProductInactive], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID] FROM ((((((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) WHERE T1.[ProductID] IN ( SELECT TOP " + maxRows.ToString
                ' The middle subquery takes TOP maxRows IDs among rows whose ID is NOT IN the
                ' first startRow IDs, using the same orderString at all three levels so that the
                ' skipped set, the page and the final output are ranked alike. For startRow 20 and
                ' maxRows 10, it skips the first 20 IDs and takes the next 10.
                scmdbuf = scmdbuf + " T1.[ProductID] " + " FROM ((((((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID]) WHERE " + filterStringCond + " T1.[ProductID] NOT IN ( SELECT TOP " + startRow.ToString() + " T1.[ProductID] " + " FROM ((((((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID])" + filterString + " " + orderString + ")" + orderString + ")" + orderString & ""
            End If
        Else
            ' All matching rows, filtered and ordered, with no TOP limit.
            scmdbuf = "SELECT T1.[ProductID], T1.[ProductPLUCode], T1.[ProductEANBarcode], T1.[ProductAccountingCode], T1.[ProductDescription], T4.[CompanyTypeDesc], T2.[ProductType], T1.[ProductTypeOrder], T3.[ProductPackaging], T5.[ProductLocationDescription], T6.[ProductAreaDescription], T8.[ProductGroupDescription], T7.[SpecieDescription], T1.[ProductCustomText1], T1.[ProductCustomText2], T1.[ProductCustomText3], T1.[ProductCustomText4], T1.[ProductCustomText5], T1.[ProductPrice], T1.[ProductTax], T1.[ProductWeightBased], T1.[ProductWeight], T1.[ProductInactive], T1.[ProductTypeID], T1.[ProductPackagingID], T1.[CompanyTypeID], T1.[ProductLocationID], T1.[ProductAreaID], T1.[SpecieCode], T1.[ProductGroupID] FROM ((((((([Product] T1 INNER JOIN [ProductType] T2 ON T2.[ProductTypeID] = T1.[ProductTypeID]) INNER JOIN [ProductPackaging] T3 ON T3.[ProductPackagingID] = T1.[ProductPackagingID]) LEFT JOIN [CompanyType] T4 ON T4.[CompanyTypeID] = T1.[CompanyTypeID]) LEFT JOIN [ProductLocation] T5 ON T5.[ProductLocationID] = T1.[ProductLocationID]) LEFT JOIN [ProductArea] T6 ON T6.[ProductAreaID] = T1.[ProductAreaID]) LEFT JOIN [Specie] T7 ON T7.[SpecieCode] = T1.[SpecieCode]) LEFT JOIN [ProductGroup] T8 ON T8.[ProductGroupID] = T1.[ProductGroupID])" + filterString + " " + orderString + " "
        End If


        ' The query text is passed as a single string with no parameters, so all filter and order
        ' values are already part of scmdbuf.
        cmProductSelect2 = connProductSelect2.GetCommand(scmdbuf, False)
        ' An empty result set does not raise; HasMoreRows is then False and the loop body never
        ' runs.
        cmProductSelect2.ErrorMask = ErrorMask.IgnoreNoDataFound
        ProductSelect2 = cmProductSelect2.FetchData

        ' Counts rows added so far so the loop can stop at maxRows even if the server returns
        ' more.
        Dim row_count As Integer = 0
        ' Columns are read before Read is called, so the loop relies on FetchData leaving the
        ' reader on the first row whenever HasMoreRows is True.
        While cmProductSelect2.HasMoreRows
            ' With maxRows -1 this never matches; with maxRows 0 the loop exits before adding any
            ' row.
            If row_count = maxRows Then
                Exit While
            End If
            ' Ordinals follow the SELECT list: 1 to 22 are the displayed attributes and 23 to 29
            ' are the foreign-key IDs.
            m_ProductPLUCode = dsDefault.Db.GetString(ProductSelect2, 1, m__ProductPLUCodeIsNull)
            m_ProductEANBarcode = dsDefault.Db.GetInt64(ProductSelect2, 2, m__ProductEANBarcodeIsNull)
            m_ProductAccountingCode = dsDefault.Db.GetString(ProductSelect2, 3, m__ProductAccountingCodeIsNull)
            m_ProductDescription = dsDefault.Db.GetString(ProductSelect2, 4, m__ProductDescriptionIsNull)
            m_CompanyTypeDesc = dsDefault.Db.GetString(ProductSelect2, 5, m__CompanyTypeDescIsNull)
            m_ProductType = dsDefault.Db.GetString(ProductSelect2, 6, m__ProductTypeIsNull)
            m_ProductTypeOrder = dsDefault.Db.GetString(ProductSelect2, 7, m__ProductTypeOrderIsNull)
            m_ProductPackaging = dsDefault.Db.GetString(ProductSelect2, 8, m__ProductPackagingIsNull)
            m_ProductLocationDescription = dsDefault.Db.GetString(ProductSelect2, 9, m__ProductLocationDescriptionIsNull)
            m_ProductAreaDescription = dsDefault.Db.GetString(ProductSelect2, 10, m__ProductAreaDescriptionIsNull)
            m_ProductGroupDescription = dsDefault.Db.GetString(ProductSelect2, 11, m__ProductGroupDescriptionIsNull)
            m_SpecieDescription = dsDefault.Db.GetString(ProductSelect2, 12, m__SpecieDescriptionIsNull)
            m_ProductCustomText1 = dsDefault.Db.GetString(ProductSelect2, 13, m__ProductCustomText1IsNull)
            m_ProductCustomText2 = dsDefault.Db.GetString(ProductSelect2, 14, m__ProductCustomText2IsNull)
            m_ProductCustomText3 = dsDefault.Db.GetString(ProductSelect2, 15, m__ProductCustomText3IsNull)
            m_ProductCustomText4 = dsDefault.Db.GetString(ProductSelect2, 16, m__ProductCustomText4IsNull)
            m_ProductCustomText5 = dsDefault.Db.GetString(ProductSelect2, 17, m__ProductCustomText5IsNull)
            m_ProductPrice = dsDefault.Db.GetDecimal(ProductSelect2, 18, m__ProductPriceIsNull)
            m_ProductTax = dsDefault.Db.GetBoolean(ProductSelect2, 19, m__ProductTaxIsNull)
            m_ProductWeightBased = dsDefault.Db.GetBoolean(ProductSelect2, 20, m__ProductWeightBasedIsNull)
            m_ProductWeight = dsDefault.Db.GetDecimal(ProductSelect2, 21, m__ProductWeightIsNull)
            m_ProductInactive = dsDefault.Db.GetBoolean(ProductSelect2, 22, m__ProductInactiveIsNull)
            ' The foreign-key IDs are read into fields but are not copied into the Product row
            ' below.
            m_ProductTypeID = dsDefault.Db.GetInt32(ProductSelect2, 23, m__ProductTypeIDIsNull)
            m_ProductPackagingID = dsDefault.Db.GetInt32(ProductSelect2, 24, m__ProductPackagingIDIsNull)
            m_CompanyTypeID = dsDefault.Db.GetInt16(ProductSelect2, 25, m__CompanyTypeIDIsNull)
            m_ProductLocationID = dsDefault.Db.GetInt32(ProductSelect2, 26, m__ProductLocationIDIsNull)
            m_ProductAreaID = dsDefault.Db.GetInt32(ProductSelect2, 27, m__ProductAreaIDIsNull)
            m_SpecieCode = dsDefault.Db.GetInt16(ProductSelect2, 28, m__SpecieCodeIsNull)
            m_ProductGroupID = dsDefault.Db.GetInt32(ProductSelect2, 29, m__ProductGroupIDIsNull)
            m_ProductType = dsDefault.Db.GetString(ProductSelect2, 6, m__ProductTypeIsNull)
            m_ProductPackaging = dsDefault.Db.GetString(ProductSelect2, 8, m__ProductPackagingIsNull)
            m_CompanyTypeDesc = dsDefault.Db.GetString(ProductSelect2, 5, m__CompanyTypeDescIsNull)
            m_ProductLocationDescription = dsDefault.Db.GetString(ProductSelect2, 9, m__ProductLocationDescriptionIsNull)
            m_ProductAreaDescription = dsDefault.Db.GetString(ProductSelect2, 10, m__ProductAreaDescriptionIsNull)
            m_SpecieDescription = dsDefault.Db.GetString(ProductSelect2, 12, m__SpecieDescriptionIsNull)
            m_ProductGroupDescription = dsDefault.Db.GetString(ProductSelect2, 11, m__ProductGroupDescriptionIsNull)
            ' A new row is created for each record; NewProductRow does not add it to the table,
            ' AddRowProduct does.
            rowProduct = Me.ProductDataSet.Product.NewProductRow
            ' Columns are set by name, and IIf picks DBNull when the matching IsNull flag was set
            ' by the getter above.
            rowProduct("ProductPLUCode") = IIf(m__ProductPLUCodeIsNull, System.Convert.DBNull, m_ProductPLUCode)
            rowProduct("ProductEANBarcode") = IIf(m__ProductEANBarcodeIsNull, System.Convert.DBNull, m_ProductEANBarcode)
            rowProduct("ProductAccountingCode") = IIf(m__ProductAccountingCodeIsNull, System.Convert.DBNull, m_ProductAccountingCode)
            rowProduct("ProductDescription") = IIf(m__ProductDescriptionIsNull, System.Convert.DBNull, m_ProductDescription)
            rowProduct("CompanyTypeDesc") = IIf(m__CompanyTypeDescIsNull, System.Convert.DBNull, m_CompanyTypeDesc)
            rowProduct("ProductType") = IIf(m__ProductTypeIsNull, System.Convert.DBNull, m_ProductType)
            rowProduct("ProductTypeOrder") = IIf(m__ProductTypeOrderIsNull, System.Convert.DBNull, m_ProductTypeOrder)
            rowProduct("ProductPackaging") = IIf(m__ProductPackagingIsNull, System.Convert.DBNull, m_ProductPackaging)
            rowProduct("ProductLocationDescription") = IIf(m__ProductLocationDescriptionIsNull, System.Convert.DBNull, m_ProductLocationDescription)
            rowProduct("ProductAreaDescription") = IIf(m__ProductAreaDescriptionIsNull, System.Convert.DBNull, m_ProductAreaDescription)
            rowProduct("ProductGroupDescription") = IIf(m__ProductGroupDescriptionIsNull, System.Convert.DBNull, m_ProductGroupDescription)
            rowProduct("SpecieDescription") = IIf(m__SpecieDescriptionIsNull, System.Convert.DBNull, m_SpecieDescription)
            rowProduct("ProductCustomText1") = IIf(m__ProductCustomText1IsNull, System.Convert.DBNull, m_ProductCustomText1)
            rowProduct("ProductCustomText2") = IIf(m__ProductCustomText2IsNull, System.Convert.DBNull, m_ProductCustomText2)
            rowProduct("ProductCustomText3") = IIf(m__ProductCustomText3IsNull, System.Convert.DBNull, m_ProductCustomText3)
            rowProduct("ProductCustomText4") = IIf(m__ProductCustomText4IsNull, System.Convert.DBNull, m_ProductCustomText4)
            rowProduct("ProductCustomText5") = IIf(m__ProductCustomText5IsNull, System.Convert.DBNull, m_ProductCustomText5)
            rowProduct("ProductPrice") = IIf(m__ProductPriceIsNull, System.Convert.DBNull, m_ProductPrice)
            rowProduct("ProductTax") = IIf(m__ProductTaxIsNull, System.Convert.DBNull, m_ProductTax)
            rowProduct("ProductWeightBased") = IIf(m__ProductWeightBasedIsNull, System.Convert.DBNull, m_ProductWeightBased)
            rowProduct("ProductWeight") = IIf(m__ProductWeightIsNull, System.Convert.DBNull, m_ProductWeight)
            rowProduct("ProductInactive") = IIf(m__ProductInactiveIsNull, System.Convert.DBNull, m_ProductInactive)
            ' Adds the row and marks it unchanged before moving on.
            AddRowProduct()
            row_count += 1
            ' Advancing the reader updates HasMoreRows, which ends the loop once Read returns
            ' False.
            cmProductSelect2.HasMoreRows = ProductSelect2.Read

        End While
        ' Closed on the normal path only; an exception inside the loop leaves closing to the
        ' Cleanup call in Fill's Finally block.
        ProductSelect2.Close()
        dsDefault.CloseConnection(connProductSelect2)
        ' Replaces the DataStore right after the rows are loaded; Fill and FillPage call Cleanup
        ' again afterwards.
        Cleanup()

    End Sub

    ''' <summary>
    ''' Disposes the current store and creates a new one from Configuration.ConnectionString, so the
    ''' connection string is read again for each new store.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
        dsDefault = New DataStore(New SqlServerHandler, Configuration.ConnectionString)
    End Sub

    ''' <summary>
    ''' Appends rowProduct to the Product table of the data set currently being filled.
    ''' </summary>
    Private Sub AddRowProduct()
        Me.ProductDataSet.Product.AddProductRow(rowProduct)
        ' Sets the row state to Unchanged, so a freshly filled data set reports no pending
        ' changes.
        rowProduct.AcceptChanges()
    End Sub

    ' This property is used to set the Filter from outside
    Public Property Filter() As String Implements IProductDataDataAdapter.Filter
        Get
            Return filterCondition
        End Get
        Set(ByVal Value As String)
            ' Keeps the raw condition for the getter and derives the two SQL fragments the queries
            ' splice in; changing Filter affects only later fills and counts.
            filterCondition = Value
            filterString = QueryHelper.GetFilterString(filterCondition)
            filterStringCond = QueryHelper.AddFilterString(filterCondition)
        End Set
    End Property


    ''' <summary>
    ''' Starts with an empty sort list, which yields an empty ORDER BY string.
    ''' </summary>
    Private Sub Init_order_Product()
        Order = New ArrayList
    End Sub

    ''' <summary>
    ''' Returns the qualified SQL column for an attribute, for example T4.[CompanyTypeDesc] for
    ''' CompanyTypeDesc; callers can use it to build filter text.
    ''' </summary>
    Public Shared Function GetAttributeName(ByVal attribute As Attribute) As String
        Return ProductDataDataAdapter.attributeNames(attribute)
    End Function

    ''' <summary>
    ''' Resets all per-row buffers and flags to their defaults so no value from an earlier fill
    ''' carries over, then resolves which transaction to use.
    ''' </summary>
    Private Sub Initialize()

        resourceManager = Deklarit.Utils.ResourceManager.Instance()
        ' Only the count method updates this value, so resetting it here just clears an earlier
        ' result.
        m_RecordCount = 0
        scmdbuf = ""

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

        m__ProductTypeOrderIsNull = False
        m_ProductTypeOrder = ""

        m__ProductPackagingIsNull = False
        m_ProductPackaging = ""

        m__ProductLocationDescriptionIsNull = False
        m_ProductLocationDescription = ""

        m__ProductAreaDescriptionIsNull = False
        m_ProductAreaDescription = ""

        m__ProductGroupDescriptionIsNull = False
        m_ProductGroupDescription = ""

        m__SpecieDescriptionIsNull = False
        m_SpecieDescription = ""

        m__ProductCustomText1IsNull = False
        m_ProductCustomText1 = ""

        m__ProductCustomText2IsNull = False
        m_ProductCustomText2 = ""

        m__ProductCustomText3IsNull = False
        m_ProductCustomText3 = ""

        m__ProductCustomText4IsNull = False
        m_ProductCustomText4 = ""

        m__ProductCustomText5IsNull = False
        m_ProductCustomText5 = ""

        m__ProductPriceIsNull = False
        m_ProductPrice = 0

        m__ProductTaxIsNull = False
        m_ProductTax = False

        m__ProductWeightBasedIsNull = False
        m_ProductWeightBased = False

        m__ProductWeightIsNull = False
        m_ProductWeight = 0

        m__ProductInactiveIsNull = False
        m_ProductInactive = False

        m__ProductTypeIDIsNull = False
        m_ProductTypeID = 0

        m__ProductPackagingIDIsNull = False
        m_ProductPackagingID = 0

        m__CompanyTypeIDIsNull = False
        m_CompanyTypeID = 0

        m__ProductLocationIDIsNull = False
        m_ProductLocationID = 0

        m__ProductAreaIDIsNull = False
        m_ProductAreaID = 0

        m__SpecieCodeIsNull = False
        m_SpecieCode = 0

        m__ProductGroupIDIsNull = False
        m_ProductGroupID = 0

        ' Keeps a caller-set transaction while it still has a connection; otherwise takes the
        ' IDbTransaction stored in the current thread's named slot, which is Nothing if the slot
        ' is empty.
        If (Transaction Is Nothing) OrElse (Transaction.Connection Is Nothing) Then
            ' CType throws InvalidCastException if the slot holds an object that is not an
            ' IDbTransaction.
            Transaction = CType(Threading.Thread.GetData(System.Threading.Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If

    End Sub

End Class
