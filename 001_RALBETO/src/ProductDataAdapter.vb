' Loads rows of the Product table into a typed ProductDataSet and writes changed rows back to SQL
' Server. Each public Fill first calls InitializeMembers and points ProductSet at the caller's
' dataset. Most Fill methods also put a new row holding the filter value into rowProduct, then run
' a load step inside Try, call AcceptChanges, and call Cleanup in Finally. Each filter column has
' three entry points: a full fill, a paged fill and a COUNT(*) query, which runs through
' connection, command and reader fields shared by all the counts. Update walks the Product rows
' inside one transaction on a read-write connection and picks insert, delete or update for each
' changed row. It then commits and accepts changes, or rolls back and rethrows. All working state
' lives in instance fields, so each instance runs one operation at a time.
#Region " Namespaces "
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Globalization
Imports System.Resources

Imports Deklarit.Data
#End Region

Partial Public Class ProductDataAdapter
	Inherits MarshalByRefObject
	Implements IDataAdapter, IProductDataAdapter

#Region " Attributes "

    ''' <summary>
    ''' The dataset every Fill and Update works on; InitializeMembers replaces it with a new empty
    ''' ProductDataSet, and each entry point that takes a dataset then points it at the caller's.
    ''' </summary>
    Public ProductSet As ProductDataSet

	''' <summary>
	''' Kept between calls and passed to GetReadWriteConnection in Update; the Fill and count
	''' methods use read-only connections and do not read it.
	''' </summary>
	Public daCurrentTransaction As IDbTransaction

    '' DataTable Mapping
    Public rowProductException As ProductDataSet.ProductExceptionRow
    ''' <summary>
    ''' Current row: the filtered Fill methods put a new row here that carries only the filter
    ''' value, and Update moves it to each row of the Product table in turn.
    ''' </summary>
    Public rowProduct As ProductDataSet.ProductRow

	''' <summary>
	''' Stays Nothing until GetFillParameters creates it; from then on Fill(ProductDataSet) loads
	''' the single product whose ID is in element 0 instead of the whole table.
	''' </summary>
	Public fillDataParameters() As SqlParameter

    Public Event ProductExceptionUpdated As ProductExceptionUpdateEventHandler
    Public Event ProductExceptionUpdating As ProductExceptionUpdateEventHandler
    Public Event ProductUpdated As ProductUpdateEventHandler
    Public Event ProductUpdating As ProductUpdateEventHandler

	''' <summary>
	''' FillByProductID reads this after the load and Cleanup have run; zero makes it report that no
	''' product exists for the key.
	''' </summary>
	Private RcdFound1 As Short
	Private RcdFound31 As Short
	Private scmdbuf As String
	''' <summary>
	''' Read by Update right after ReadRowProduct for each changed row that is not Added; True sends
	''' the row to Delete instead of UpdateProduct.
	''' </summary>
	Private _Gxremove As Boolean
	Private _Gxremove153 As Boolean
	Private _Condition As Boolean

#End Region

    ' Methods
    Private Sub InitializeMembers()
        ' Every public Fill, count and Update entry calls this first, so each call starts with a
        ' new dataset and a new DataStore; methods that take a dataset overwrite ProductSet with
        ' the caller's right after.
        Me.ProductSet = New RALBETO.ProductDataSet
        ' MyClass makes this call run this class's own Initialize even if a derived class
        ' overrides it.
        MyClass.Initialize()
        ' Data store initialization
        Me.dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)
    End Sub


	''' <summary>
	''' Not part of IDataAdapter; Update reads this value and passes it to GetReadWriteConnection
	''' when it opens its read-write connection.
	''' </summary>
	Public Property Transaction As IDbTransaction
		Get
			Return Me.daCurrentTransaction
		End Get
		Set(ByVal Value As IDbTransaction)
			Me.daCurrentTransaction = Value
		End Set
    End Property

    ''' <summary>
    ''' The setter discards its value, so the getter always reports Passthrough whatever a caller
    ''' assigns.
    ''' </summary>
    Public Property MissingMappingAction() As MissingMappingAction Implements IDataAdapter.MissingMappingAction
        Get
            Return System.Data.MissingMappingAction.Passthrough
        End Get
        Set(ByVal Value As MissingMappingAction)
        End Set
    End Property

    ''' <summary>
    ''' The setter discards its value, so the getter always reports Ignore whatever a caller
    ''' assigns.
    ''' </summary>
    Public Property MissingSchemaAction() As MissingSchemaAction Implements IDataAdapter.MissingSchemaAction
        Get
            Return System.Data.MissingSchemaAction.Ignore
        End Get
        Set(ByVal Value As MissingSchemaAction)
        End Set
    End Property

    Public ReadOnly Property TableMappings() As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            ' Each read builds a new empty collection, so mappings added through one read are gone
            ' at the next.
            Dim mappings As New System.Data.Common.DataTableMappingCollection
            Return mappings
        End Get
    End Property


    ''' <summary>
    ''' Returns the tables the dataset already holds, in Tables order, without adding any;
    ''' schemaType is not consulted.
    ''' </summary>
    Public Overridable Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        ' A VB array bound is the upper index, so this array has Count slots. For example,
        ' three tables give three slots.
        Dim DataTableBuilder(dataSet.Tables.Count - 1) As DataTable
        ' CopyTo fills slots from index 0; with zero tables the bound is -1, the array is empty
        ' and nothing is copied.
        dataSet.Tables.CopyTo(DataTableBuilder, 0)
        Return DataTableBuilder
    End Function


    ''' <summary>
    ''' Reads the ProductID column and loads that one product; a DBNull in the column fails the
    ''' CType conversion with InvalidCastException before any query, and a missing product raises
    ''' ProductNotFoundException.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As ProductDataSet, ByVal dataRecord As IDataRecord) As Integer
        Return Fill(dataSet, CType(dataRecord("ProductID"), Int32))
    End Function

    ''' <summary>
    ''' Same as the IDataRecord overload but for a DataRow, e.g. a row from another table holding
    ''' ProductID 7 loads product 7.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As ProductDataSet, ByVal dataRecord As DataRow) As Integer
        Return Fill(dataSet, CType(dataRecord("ProductID"), Int32))
    End Function

	''' <summary>
	''' Loads one product by key and reports whether it exists instead of throwing; the strict
	''' Fill(dataSet, productID) builds on this method.
	''' </summary>
	Public Overridable Function FillByProductID(ByVal dataSet As ProductDataSet, ByVal productID As Integer) As Boolean Implements IProductDataAdapter.FillByProductID
		Me.InitializeMembers
		Me.ProductSet = dataSet
        ' NewProductRow creates a row that is not added to the table; only ProductID is set, and
        ' the row is left in rowProduct ahead of LoadTableProduct.
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
		Me.rowProduct.ProductID = productID

		Try 
			Me.LoadTableProduct()
			' Any row the load added is now Unchanged, so Update, which inserts rows in the Added
			' state, will not insert it again.
			dataSet.AcceptChanges
		Finally
			' Cleanup runs even when the load throws; the exception still reaches the caller and
			' the RcdFound1 check below is skipped.
			Me.Cleanup
		End Try
		' The result depends on RcdFound1 still holding the load's value after Cleanup has run.
		If (Me.RcdFound1 = 0) Then
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Strict form of FillByProductID: a missing row becomes ProductNotFoundException, and success
	''' returns 0, not a row count.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As ProductDataSet, ByVal productID As Integer) As Integer Implements IProductDataAdapter.Fill
		Dim flag As Boolean = Me.FillByProductID(dataSet, productID)
		If Not flag Then
            ' The message format is looked up in the resource manager under key inex and formatted
            ' with the invariant culture, with the text Product as the format argument.
            Throw New ProductNotFoundException(String.Format(CultureInfo.InvariantCulture, Me.resourceManager.GetString("inex"), "Product"))
		End If
		Return 0
	End Function


	''' <summary>
	''' With no fill parameters this loads the whole Product table; 0, -1 is the pair every unpaged
	''' fill passes, while FillPage forwards its own startRow and maxRows.
	''' </summary>
	Public Overridable Function Fill(ByVal dataSet As ProductDataSet) As Integer Implements IProductDataAdapter.Fill
		If (Not Me.fillDataParameters Is Nothing) Then
			' Once GetFillParameters has run, this branch is taken on every call: element 0's
			' Value is turned into text and parsed, so it must hold an integer such as 42, or
			' Int32.Parse throws FormatException; a missing ID then throws
			' ProductNotFoundException.
			Return Me.Fill(dataSet, Int32.Parse(Me.fillDataParameters(0).Value.ToString))
		End If
		Try 
			Me.InitializeMembers
			Me.ProductSet = dataSet
			Me.LoadChildProduct(0, -1)
			dataSet.AcceptChanges
		Finally
			Me.Cleanup
		End Try
		Return 0
    End Function



    ''' <summary>
    ''' Loads every product with this UnitOfMeasureID, with the filter carried in the new row in
    ''' rowProduct. Each filter column below repeats this shape: a full fill passing 0, -1, a paged
    ''' fill passing the caller's startRow and maxRows, and a count; each returns 0 whatever the
    ''' number of rows loaded.
    ''' </summary>
    Public Overridable Function FillByUnitOfMeasureID(ByVal dataSet As ProductDataSet, ByVal unitOfMeasureID As Integer) As Integer Implements IProductDataAdapter.FillByUnitOfMeasureID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.UnitOfMeasureID = unitOfMeasureID
        Try
            Me.LoadByUnitOfMeasureID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' startRow and maxRows go to the load step unchanged, e.g. 20 and 10 reach
    ''' LoadByUnitOfMeasureID as 20 and 10; no range check is made here.
    ''' </summary>
    Public Overridable Function FillPageByUnitOfMeasureID(ByVal dataSet As ProductDataSet, ByVal unitOfMeasureID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataAdapter.FillPageByUnitOfMeasureID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.UnitOfMeasureID = unitOfMeasureID
        Try
            Me.LoadByUnitOfMeasureID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The count needs no dataset, so only InitializeMembers and Cleanup surround the query; the
    ''' Return inside Try still lets Finally run Cleanup before the value reaches the caller.
    ''' </summary>
    Public Overridable Function GetRecordCountByUnitOfMeasureID(ByVal unitOfMeasureID As Integer) As Integer Implements IProductDataAdapter.GetRecordCountByUnitOfMeasureID
        Me.InitializeMembers()
        Try
            Return Me.GetInternalRecordCountByUnitOfMeasureID(unitOfMeasureID)
        Finally
            Me.Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Runs a parameterised COUNT(*) on a read-only connection; NOLOCK reads without taking shared
    ''' locks, so the number can include rows from transactions not yet committed.
    ''' </summary>
    Private Function GetInternalRecordCountByUnitOfMeasureID(ByVal unitOfMeasureID As Integer) As Integer
        Me.connProductSelect1 = dsDefault.GetReadOnlyConnection
        Me.cmProductSelect1 = Me.connProductSelect1.GetCommand("SELECT COUNT(*) FROM [Product] (NOLOCK) WHERE [UnitOfMeasureID] = @UnitOfMeasureID ", False)
        ' The parameter is added only when the command has none, so a command that already holds
        ' it is not given a second one; SetParameter then writes the value at position 0.
        If (Me.cmProductSelect1.IDbCommand.Parameters.Count = 0) Then
            Me.cmProductSelect1.IDbCommand.Parameters.Add(New SqlParameter("@UnitOfMeasureID", SqlDbType.Int))
        End If
        Me.cmProductSelect1.SetParameter(0, unitOfMeasureID)
        Me.ProductSelect1 = Me.cmProductSelect1.FetchData
        ' A null first column gives 0; otherwise the count is read as a 32-bit integer, which is
        ' the type SQL Server's COUNT(*) returns.
        If Me.ProductSelect1.IsDBNull(0) Then
            GetInternalRecordCountByUnitOfMeasureID = 0
        Else
            GetInternalRecordCountByUnitOfMeasureID = Me.ProductSelect1.GetInt32(0)
        End If
        ' The reader is closed before its connection is handed back to the DataStore; if FetchData
        ' or GetInt32 throws, neither line runs, and only the caller's Finally with Cleanup
        ' follows.
        Me.ProductSelect1.Close
        dsDefault.CloseConnection(Me.connProductSelect1)
    End Function


    ''' <summary>
    ''' Same shape as the UnitOfMeasureID fill, filtered on ProductGroupID; the row in rowProduct
    ''' carries only that value.
    ''' </summary>
    Public Overridable Function FillByProductGroupID(ByVal dataSet As ProductDataSet, ByVal productGroupID As Integer) As Integer Implements IProductDataAdapter.FillByProductGroupID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.ProductGroupID = productGroupID
        Try
            Me.LoadByProductGroupID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Paged ProductGroupID fill; for example startRow 0 with maxRows 25 asks LoadByProductGroupID
    ''' for the first page of 25.
    ''' </summary>
    Public Overridable Function FillPageByProductGroupID(ByVal dataSet As ProductDataSet, ByVal productGroupID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataAdapter.FillPageByProductGroupID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.ProductGroupID = productGroupID
        Try
            Me.LoadByProductGroupID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Count of products in one group, wrapped in InitializeMembers and Cleanup like the other
    ''' counts.
    ''' </summary>
    Public Overridable Function GetRecordCountByProductGroupID(ByVal productGroupID As Integer) As Integer Implements IProductDataAdapter.GetRecordCountByProductGroupID
        Me.InitializeMembers()
        Try
            Return Me.GetInternalRecordCountByProductGroupID(productGroupID)
        Finally
            Me.Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCountByProductGroupID(ByVal productGroupID As Integer) As Integer
        Me.connProductSelect1 = dsDefault.GetReadOnlyConnection
        Me.cmProductSelect1 = Me.connProductSelect1.GetCommand("SELECT COUNT(*) FROM [Product] (NOLOCK) WHERE [ProductGroupID] = @ProductGroupID ", False)
        If (Me.cmProductSelect1.IDbCommand.Parameters.Count = 0) Then
            Me.cmProductSelect1.IDbCommand.Parameters.Add(New SqlParameter("@ProductGroupID", SqlDbType.Int))
        End If
        Me.cmProductSelect1.SetParameter(0, productGroupID)
        Me.ProductSelect1 = Me.cmProductSelect1.FetchData
        If Me.ProductSelect1.IsDBNull(0) Then
            GetInternalRecordCountByProductGroupID = 0
        Else
            GetInternalRecordCountByProductGroupID = Me.ProductSelect1.GetInt32(0)
        End If
        Me.ProductSelect1.Close
        dsDefault.CloseConnection(Me.connProductSelect1)
    End Function


    ''' <summary>
    ''' ProductAreaID variant of the filtered fill; the filter value is an Integer and travels in
    ''' rowProduct.
    ''' </summary>
    Public Overridable Function FillByProductAreaID(ByVal dataSet As ProductDataSet, ByVal productAreaID As Integer) As Integer Implements IProductDataAdapter.FillByProductAreaID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.ProductAreaID = productAreaID
        Try
            Me.LoadByProductAreaID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function FillPageByProductAreaID(ByVal dataSet As ProductDataSet, ByVal productAreaID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataAdapter.FillPageByProductAreaID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.ProductAreaID = productAreaID
        Try
            Me.LoadByProductAreaID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Count by ProductAreaID; Cleanup still runs when the query throws, and the exception
    ''' propagates.
    ''' </summary>
    Public Overridable Function GetRecordCountByProductAreaID(ByVal productAreaID As Integer) As Integer Implements IProductDataAdapter.GetRecordCountByProductAreaID
        Me.InitializeMembers()
        Try
            Return Me.GetInternalRecordCountByProductAreaID(productAreaID)
        Finally
            Me.Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCountByProductAreaID(ByVal productAreaID As Integer) As Integer
        Me.connProductSelect1 = dsDefault.GetReadOnlyConnection
        Me.cmProductSelect1 = Me.connProductSelect1.GetCommand("SELECT COUNT(*) FROM [Product] (NOLOCK) WHERE [ProductAreaID] = @ProductAreaID ", False)
        If (Me.cmProductSelect1.IDbCommand.Parameters.Count = 0) Then
            Me.cmProductSelect1.IDbCommand.Parameters.Add(New SqlParameter("@ProductAreaID", SqlDbType.Int))
        End If
        Me.cmProductSelect1.SetParameter(0, productAreaID)
        Me.ProductSelect1 = Me.cmProductSelect1.FetchData
        If Me.ProductSelect1.IsDBNull(0) Then
            GetInternalRecordCountByProductAreaID = 0
        Else
            GetInternalRecordCountByProductAreaID = Me.ProductSelect1.GetInt32(0)
        End If
        Me.ProductSelect1.Close
        dsDefault.CloseConnection(Me.connProductSelect1)
    End Function


    ''' <summary>
    ''' SpecieCode is a Short, so this filter and its count parameter use SmallInt rather than Int.
    ''' </summary>
    Public Overridable Function FillBySpecieCode(ByVal dataSet As ProductDataSet, ByVal specieCode As Short) As Integer Implements IProductDataAdapter.FillBySpecieCode
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.SpecieCode = specieCode
        Try
            Me.LoadBySpecieCode(0, -1)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function FillPageBySpecieCode(ByVal dataSet As ProductDataSet, ByVal specieCode As Short, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataAdapter.FillPageBySpecieCode
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.SpecieCode = specieCode
        Try
            Me.LoadBySpecieCode(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Count by SpecieCode; the Short argument is passed through unchanged to the SmallInt
    ''' parameter.
    ''' </summary>
    Public Overridable Function GetRecordCountBySpecieCode(ByVal specieCode As Short) As Integer Implements IProductDataAdapter.GetRecordCountBySpecieCode
        Me.InitializeMembers()
        Try
            Return Me.GetInternalRecordCountBySpecieCode(specieCode)
        Finally
            Me.Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCountBySpecieCode(ByVal specieCode As Short) As Integer
        Me.connProductSelect1 = dsDefault.GetReadOnlyConnection
        Me.cmProductSelect1 = Me.connProductSelect1.GetCommand("SELECT COUNT(*) FROM [Product] (NOLOCK) WHERE [SpecieCode] = @SpecieCode ", False)
        If (Me.cmProductSelect1.IDbCommand.Parameters.Count = 0) Then
            ' SmallInt matches the Short argument, so every value the caller can pass fits the
            ' parameter type.
            Me.cmProductSelect1.IDbCommand.Parameters.Add(New SqlParameter("@SpecieCode", SqlDbType.SmallInt))
        End If
        Me.cmProductSelect1.SetParameter(0, specieCode)
        Me.ProductSelect1 = Me.cmProductSelect1.FetchData
        If Me.ProductSelect1.IsDBNull(0) Then
            GetInternalRecordCountBySpecieCode = 0
        Else
            GetInternalRecordCountBySpecieCode = Me.ProductSelect1.GetInt32(0)
        End If
        Me.ProductSelect1.Close
        dsDefault.CloseConnection(Me.connProductSelect1)
    End Function


    ''' <summary>
    ''' ProductLocationID variant; like the others, it writes only the filter column on the new row
    ''' before the load.
    ''' </summary>
    Public Overridable Function FillByProductLocationID(ByVal dataSet As ProductDataSet, ByVal productLocationID As Integer) As Integer Implements IProductDataAdapter.FillByProductLocationID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.ProductLocationID = productLocationID
        Try
            Me.LoadByProductLocationID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function FillPageByProductLocationID(ByVal dataSet As ProductDataSet, ByVal productLocationID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataAdapter.FillPageByProductLocationID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.ProductLocationID = productLocationID
        Try
            Me.LoadByProductLocationID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Count by ProductLocationID, built like the other counts.
    ''' </summary>
    Public Overridable Function GetRecordCountByProductLocationID(ByVal productLocationID As Integer) As Integer Implements IProductDataAdapter.GetRecordCountByProductLocationID
        Me.InitializeMembers()
        Try
            Return Me.GetInternalRecordCountByProductLocationID(productLocationID)
        Finally
            Me.Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCountByProductLocationID(ByVal productLocationID As Integer) As Integer
        Me.connProductSelect1 = dsDefault.GetReadOnlyConnection
        Me.cmProductSelect1 = Me.connProductSelect1.GetCommand("SELECT COUNT(*) FROM [Product] (NOLOCK) WHERE [ProductLocationID] = @ProductLocationID ", False)
        If (Me.cmProductSelect1.IDbCommand.Parameters.Count = 0) Then
            Me.cmProductSelect1.IDbCommand.Parameters.Add(New SqlParameter("@ProductLocationID", SqlDbType.Int))
        End If
        Me.cmProductSelect1.SetParameter(0, productLocationID)
        Me.ProductSelect1 = Me.cmProductSelect1.FetchData
        If Me.ProductSelect1.IsDBNull(0) Then
            GetInternalRecordCountByProductLocationID = 0
        Else
            GetInternalRecordCountByProductLocationID = Me.ProductSelect1.GetInt32(0)
        End If
        Me.ProductSelect1.Close
        dsDefault.CloseConnection(Me.connProductSelect1)
    End Function


    ''' <summary>
    ''' The only filter on a text column; how the value matches, for case and trailing spaces,
    ''' follows the server's comparison rules for the column.
    ''' </summary>
    Public Overridable Function FillByCyhperType(ByVal dataSet As ProductDataSet, ByVal cyhperType As String) As Integer Implements IProductDataAdapter.FillByCyhperType
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.CyhperType = cyhperType
        Try
            Me.LoadByCyhperType(0, -1)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function FillPageByCyhperType(ByVal dataSet As ProductDataSet, ByVal cyhperType As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataAdapter.FillPageByCyhperType
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.CyhperType = cyhperType
        Try
            Me.LoadByCyhperType(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Count by CyhperType; the string goes through the same Select1 command fields as the numeric
    ''' counts.
    ''' </summary>
    Public Overridable Function GetRecordCountByCyhperType(ByVal cyhperType As String) As Integer Implements IProductDataAdapter.GetRecordCountByCyhperType
        Me.InitializeMembers()
        Try
            Return Me.GetInternalRecordCountByCyhperType(cyhperType)
        Finally
            Me.Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCountByCyhperType(ByVal cyhperType As String) As Integer
        Me.connProductSelect1 = dsDefault.GetReadOnlyConnection
        Me.cmProductSelect1 = Me.connProductSelect1.GetCommand("SELECT COUNT(*) FROM [Product] (NOLOCK) WHERE [CyhperType] = @CyhperType ", False)
        If (Me.cmProductSelect1.IDbCommand.Parameters.Count = 0) Then
            ' Declared VarChar with size 20, unlike the numeric filters, which use Int or
            ' SmallInt.
            Me.cmProductSelect1.IDbCommand.Parameters.Add(New SqlParameter("@CyhperType", SqlDbType.VarChar, 20))
        End If
        Me.cmProductSelect1.SetParameter(0, cyhperType)
        Me.ProductSelect1 = Me.cmProductSelect1.FetchData
        If Me.ProductSelect1.IsDBNull(0) Then
            GetInternalRecordCountByCyhperType = 0
        Else
            GetInternalRecordCountByCyhperType = Me.ProductSelect1.GetInt32(0)
        End If
        Me.ProductSelect1.Close
        dsDefault.CloseConnection(Me.connProductSelect1)
    End Function


    ''' <summary>
    ''' CompanyTypeID is a Short like SpecieCode, so its count below binds a SmallInt parameter.
    ''' </summary>
    Public Overridable Function FillByCompanyTypeID(ByVal dataSet As ProductDataSet, ByVal companyTypeID As Short) As Integer Implements IProductDataAdapter.FillByCompanyTypeID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.CompanyTypeID = companyTypeID
        Try
            Me.LoadByCompanyTypeID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function FillPageByCompanyTypeID(ByVal dataSet As ProductDataSet, ByVal companyTypeID As Short, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataAdapter.FillPageByCompanyTypeID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.CompanyTypeID = companyTypeID
        Try
            Me.LoadByCompanyTypeID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Count by CompanyTypeID, wrapped in InitializeMembers and Cleanup.
    ''' </summary>
    Public Overridable Function GetRecordCountByCompanyTypeID(ByVal companyTypeID As Short) As Integer Implements IProductDataAdapter.GetRecordCountByCompanyTypeID
        Me.InitializeMembers()
        Try
            Return Me.GetInternalRecordCountByCompanyTypeID(companyTypeID)
        Finally
            Me.Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCountByCompanyTypeID(ByVal companyTypeID As Short) As Integer
        Me.connProductSelect1 = dsDefault.GetReadOnlyConnection
        Me.cmProductSelect1 = Me.connProductSelect1.GetCommand("SELECT COUNT(*) FROM [Product] (NOLOCK) WHERE [CompanyTypeID] = @CompanyTypeID ", False)
        If (Me.cmProductSelect1.IDbCommand.Parameters.Count = 0) Then
            Me.cmProductSelect1.IDbCommand.Parameters.Add(New SqlParameter("@CompanyTypeID", SqlDbType.SmallInt))
        End If
        Me.cmProductSelect1.SetParameter(0, companyTypeID)
        Me.ProductSelect1 = Me.cmProductSelect1.FetchData
        If Me.ProductSelect1.IsDBNull(0) Then
            GetInternalRecordCountByCompanyTypeID = 0
        Else
            GetInternalRecordCountByCompanyTypeID = Me.ProductSelect1.GetInt32(0)
        End If
        Me.ProductSelect1.Close
        dsDefault.CloseConnection(Me.connProductSelect1)
    End Function


    ''' <summary>
    ''' ProductTypeID variant of the filtered fill, with an Integer filter.
    ''' </summary>
    Public Overridable Function FillByProductTypeID(ByVal dataSet As ProductDataSet, ByVal productTypeID As Integer) As Integer Implements IProductDataAdapter.FillByProductTypeID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.ProductTypeID = productTypeID
        Try
            Me.LoadByProductTypeID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function FillPageByProductTypeID(ByVal dataSet As ProductDataSet, ByVal productTypeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataAdapter.FillPageByProductTypeID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.ProductTypeID = productTypeID
        Try
            Me.LoadByProductTypeID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Count by ProductTypeID, built like the other counts.
    ''' </summary>
    Public Overridable Function GetRecordCountByProductTypeID(ByVal productTypeID As Integer) As Integer Implements IProductDataAdapter.GetRecordCountByProductTypeID
        Me.InitializeMembers()
        Try
            Return Me.GetInternalRecordCountByProductTypeID(productTypeID)
        Finally
            Me.Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCountByProductTypeID(ByVal productTypeID As Integer) As Integer
        Me.connProductSelect1 = dsDefault.GetReadOnlyConnection
        Me.cmProductSelect1 = Me.connProductSelect1.GetCommand("SELECT COUNT(*) FROM [Product] (NOLOCK) WHERE [ProductTypeID] = @ProductTypeID ", False)
        If (Me.cmProductSelect1.IDbCommand.Parameters.Count = 0) Then
            Me.cmProductSelect1.IDbCommand.Parameters.Add(New SqlParameter("@ProductTypeID", SqlDbType.Int))
        End If
        Me.cmProductSelect1.SetParameter(0, productTypeID)
        Me.ProductSelect1 = Me.cmProductSelect1.FetchData
        If Me.ProductSelect1.IsDBNull(0) Then
            GetInternalRecordCountByProductTypeID = 0
        Else
            GetInternalRecordCountByProductTypeID = Me.ProductSelect1.GetInt32(0)
        End If
        Me.ProductSelect1.Close
        dsDefault.CloseConnection(Me.connProductSelect1)
    End Function


    ''' <summary>
    ''' ProductPackagingID variant of the filtered fill, with an Integer filter.
    ''' </summary>
    Public Overridable Function FillByProductPackagingID(ByVal dataSet As ProductDataSet, ByVal productPackagingID As Integer) As Integer Implements IProductDataAdapter.FillByProductPackagingID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.ProductPackagingID = productPackagingID
        Try
            Me.LoadByProductPackagingID(0, -1)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    Public Overridable Function FillPageByProductPackagingID(ByVal dataSet As ProductDataSet, ByVal productPackagingID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataAdapter.FillPageByProductPackagingID
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Me.rowProduct = Me.ProductSet.Product.NewProductRow()
        Me.rowProduct.ProductPackagingID = productPackagingID
        Try
            Me.LoadByProductPackagingID(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Count by ProductPackagingID, built like the other counts.
    ''' </summary>
    Public Overridable Function GetRecordCountByProductPackagingID(ByVal productPackagingID As Integer) As Integer Implements IProductDataAdapter.GetRecordCountByProductPackagingID
        Me.InitializeMembers()
        Try
            Return Me.GetInternalRecordCountByProductPackagingID(productPackagingID)
        Finally
            Me.Cleanup()
        End Try
    End Function

    Private Function GetInternalRecordCountByProductPackagingID(ByVal productPackagingID As Integer) As Integer
        Me.connProductSelect1 = dsDefault.GetReadOnlyConnection
        Me.cmProductSelect1 = Me.connProductSelect1.GetCommand("SELECT COUNT(*) FROM [Product] (NOLOCK) WHERE [ProductPackagingID] = @ProductPackagingID ", False)
        If (Me.cmProductSelect1.IDbCommand.Parameters.Count = 0) Then
            Me.cmProductSelect1.IDbCommand.Parameters.Add(New SqlParameter("@ProductPackagingID", SqlDbType.Int))
        End If
        Me.cmProductSelect1.SetParameter(0, productPackagingID)
        Me.ProductSelect1 = Me.cmProductSelect1.FetchData
        If Me.ProductSelect1.IsDBNull(0) Then
            GetInternalRecordCountByProductPackagingID = 0
        Else
            GetInternalRecordCountByProductPackagingID = Me.ProductSelect1.GetInt32(0)
        End If
        Me.ProductSelect1.Close
        dsDefault.CloseConnection(Me.connProductSelect1)
    End Function


    ''' <summary>
    ''' IDataAdapter entry point: a ProductDataSet is filled in place; any other DataSet gets a new
    ''' ProductDataSet filled and merged into it, and that path returns 0.
    ''' </summary>
    Public Overridable Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill, IProductDataAdapter.Fill
        Me.ProductSet = TryCast(dataSet, ProductDataSet)
        If (Not Me.ProductSet Is Nothing) Then
            Return Me.Fill(Me.ProductSet)
        Else
            Me.ProductSet = New ProductDataSet
            Me.Fill(Me.ProductSet)
            ' Merge copies the tables and rows into the caller's dataset; Fill already accepted
            ' the rows, so they arrive Unchanged.
            dataSet.Merge(Me.ProductSet)
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Paged load of the whole table; unlike Fill(ProductDataSet), it does not read
    ''' fillDataParameters.
    ''' </summary>
    Public Overridable Function FillPage(ByVal dataSet As ProductDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataAdapter.FillPage
        Me.InitializeMembers()
        Me.ProductSet = dataSet
        Try
            Me.LoadChildProduct(startRow, maxRows)
            dataSet.AcceptChanges()
        Finally
            Me.Cleanup()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Counts every Product row, wrapped in InitializeMembers and Cleanup like the filtered counts.
    ''' </summary>
    Public Overridable Function GetRecordCount() As Integer Implements IProductDataAdapter.GetRecordCount
        Me.InitializeMembers()
        Try
            Return Me.GetInternalRecordCount()
        Finally
            Me.Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' Uses the Select2 connection, command and reader rather than the Select1 set the filtered
    ''' counts use, and binds no parameter.
    ''' </summary>
    Private Function GetInternalRecordCount() As Integer
        Me.connProductSelect2 = dsDefault.GetReadOnlyConnection
        Me.cmProductSelect2 = Me.connProductSelect2.GetCommand("SELECT COUNT(*) FROM [Product] (NOLOCK) ", False)
        Me.ProductSelect2 = Me.cmProductSelect2.FetchData
        If Me.ProductSelect2.IsDBNull(0) Then
            GetInternalRecordCount = 0
        Else
            GetInternalRecordCount = Me.ProductSelect2.GetInt32(0)
        End If
        Me.ProductSelect2.Close
        dsDefault.CloseConnection(Me.connProductSelect2)
    End Function

    ''' <summary>
    ''' Creates the array once and returns the same array afterwards, so a caller sets the key by
    ''' writing Value on element 0; the parameter is Int and named ProductID with no @ prefix, and
    ''' creating it switches Fill(ProductDataSet) to the single-product path.
    ''' </summary>
    Public Overridable Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        If (Me.fillDataParameters Is Nothing) Then
            Dim parameterProductID As New SqlParameter("ProductID", SqlDbType.Int)
            Me.fillDataParameters = New SqlParameter() {parameterProductID}
        End If
        Return Me.fillDataParameters
    End Function

    ''' <summary>
    ''' Writes changed Product rows back in one transaction: for each row IsRowChanged accepts,
    ''' ReadRowProduct runs, then the row is inserted if Added, deleted if _Gxremove is set,
    ''' otherwise updated. For rows in states Added, Modified and Unchanged, the first gets
    ''' InsertProduct, the second gets UpdateProduct or Delete, and the third gets nothing if
    ''' IsRowChanged rejects it.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update, IProductDataAdapter.Update
        Me.InitializeMembers()
        Try
            ' CType throws InvalidCastException for a DataSet that is not a ProductDataSet; this
            ' Catch runs Cleanup before rethrowing, since the Finally further down is not yet in
            ' force.
            Me.connDefault = dsDefault.GetReadWriteConnection(Me.daCurrentTransaction)
            Me.ProductSet = CType(dataSet, ProductDataSet)
        Catch
            Me.Cleanup()
            Throw
        End Try
        Dim row As ProductDataSet.ProductRow
        ' A Nothing dataset passes the CType above as Nothing and ends in the Else branch, which
        ' throws ArgumentException after Cleanup.
        If (Not Me.ProductSet Is Nothing) Then
            Try
                Try
                    ' The transaction begins before the loop, so every insert, update and delete
                    ' in this call commits or rolls back together.
                    Me.connDefault.BeginTransaction()
                    For Each row In Me.ProductSet.Product
                        Me.rowProduct = row
                        ' The write calls take no arguments, so the current row reaches them only
                        ' through rowProduct, which must be set first.
                        If Helpers.IsRowChanged(Me.rowProduct) Then
                            Me.ReadRowProduct()
                            ' RowState is tested before _Gxremove, so an Added row is always
                            ' inserted even when _Gxremove is True.
                            If (Me.rowProduct.RowState = DataRowState.Added) Then
                                Me.InsertProduct()
                            ElseIf Me._Gxremove Then
                                Me.Delete()
                            Else
                                Me.UpdateProduct()
                            End If
                        End If
                    Next
                    ' AcceptChanges runs on the whole dataset after Commit, so unchanged and
                    ' skipped rows are also marked accepted.
                    Me.connDefault.Commit()
                    dataSet.AcceptChanges()
                Catch e As Exception
                    ' Rollback undoes this call's writes; when the exception comes from the loop
                    ' or Commit, AcceptChanges has not run, so the rows keep their pending states.
                    Me.connDefault.Rollback()
                    Throw
                End Try
            Finally
                ' Cleanup runs after commit or rollback, whatever the outcome.
                Me.Cleanup()
            End Try
        Else
            Me.Cleanup()
            ' The message is looked up in the resource manager under key nulldset.
            Throw New ArgumentException(Me.resourceManager.GetString("nulldset"))
        End If
        ' Returns 0 rather than the number of rows written.
        Return 0
    End Function

	''' <summary>
	''' Delegates straight to AddRowProductexception.
	''' </summary>
	Private Sub LoadRowProductexception()
		Me.AddRowProductexception
	End Sub 'LoadRowProductexception

#Region " Functions "
    ''' <summary>
    ''' Created anew by each InitializeMembers with a SqlServerHandler and
    ''' Configuration.ConnectionString, and gives out the read-only and read-write connections.
    ''' </summary>
    Private dsDefault As DataStore

    ''' <summary>
    ''' Source of the exception messages looked up by key in Fill and Update.
    ''' </summary>
    Private resourceManager As ResourceManager

    ' Select commands
    Private connProductSelect1 As ReadOnlyConnection
    ''' <summary>
    ''' Every filtered count shares this connection, command and reader, so two overlapping calls on
    ''' one instance would overwrite each other's connection and reader.
    ''' </summary>
    Private cmProductSelect1 As ReadOnlyCommand
    Private ProductSelect1 As IDataReader
    ''' <summary>
    ''' Used only by the whole-table count, kept apart from the Select1 set.
    ''' </summary>
    Private connProductSelect2 As ReadOnlyConnection
    Private cmProductSelect2 As ReadOnlyCommand
    Private ProductSelect2 As IDataReader

    ''' <summary>
    ''' Read-write connection that Update opens with daCurrentTransaction and on which it begins,
    ''' commits or rolls back its transaction.
    ''' </summary>
    Private connDefault As ReadWriteConnection

    Private Gx_mode As StatementType

    Private sMode31 As StatementType
    ' Select commands
    Private connProductExceptionSelect2 As ReadOnlyConnection
    Private cmProductExceptionSelect2 As ReadOnlyCommand
    Private ProductExceptionSelect2 As IDataReader
    Private ProductSelect5 As IDataReader

    Private sMode1 As StatementType

	''' <summary>
	''' Each of these fields is typed Object, so it can hold a boxed value of any column type or
	''' DBNull.Value.
	''' </summary>
	Private m__ExceptionPriceOriginal As Object
	Private m__ExceptionStartDateOriginal As Object
	Private m__ExceptionEndDateOriginal As Object
	Private m__ExceptionDateRequiredOriginal As Object
	Private m__ExceptionActiveOriginal As Object
	Private m__ProductTaxOriginal As Object
	Private m__ProductInactiveOriginal As Object
	Private m__ProductWeightBasedOriginal As Object
	Private m__ProductWeightOriginal As Object
	Private m__PriceLvl1Original As Object
	Private m__PriceLvl2Original As Object
	Private m__PriceLvl3Original As Object
	Private m__PriceLvl4Original As Object
	Private m__PriceLvl5Original As Object
	Private m__PriceLvl6Original As Object
	Private m__PriceLvl7Original As Object
	Private m__PriceLvl8Original As Object
	Private m__PriceLvl9Original As Object
	Private m__PriceLvl10Original As Object
	Private m__PriceLvl11Original As Object
	Private m__PriceLvl12Original As Object
	Private m__PriceLvl13Original As Object
	Private m__PriceLvl14Original As Object
	Private m__PriceLvl15Original As Object
	Private m__PriceLvl16Original As Object
	Private m__PriceLvl17Original As Object
	Private m__PriceLvl18Original As Object
	Private m__PriceLvl19Original As Object
	Private m__PriceLvl20Original As Object
	Private m__PriceLvl21Original As Object
	Private m__PriceLvl22Original As Object
	Private m__PriceLvl23Original As Object
	Private m__PriceLvl24Original As Object
	Private m__PriceLvl25Original As Object
	Private m__PriceLvl26Original As Object
	Private m__PriceLvl27Original As Object
	Private m__PriceLvl28Original As Object
	Private m__PriceLvl29Original As Object
	Private m__PriceLvl30Original As Object
	Private m__ProductPLUCodeOriginal As Object
	Private m__ProductEANBarcodeOriginal As Object
	Private m__ProductAccountingCodeOriginal As Object
	Private m__ProductCustomerCodeOriginal As Object
	Private m__ProductDescriptionOriginal As Object
	Private m__ProductBrandNameOriginal As Object
	Private m__ProductTypeOrderOriginal As Object
	Private m__ProductCostOriginal As Object
	Private m__ProductPriceOriginal As Object
	Private m__ProductOrderWarnOriginal As Object
	Private m__ProductCustomText1Original As Object
	Private m__ProductCustomText2Original As Object
	Private m__ProductCustomText3Original As Object
	Private m__ProductCustomText4Original As Object
	Private m__ProductCustomText5Original As Object
	Private m__ProductReplacementCode1Original As Object
	Private m__ProductReplacementCode2Original As Object
	Private m__ProductCurrentQTYOriginal As Object
	Private m__ProductCurrentWeightOriginal As Object
	Private m__ProductTypeIDOriginal As Object
	Private m__ProductPackagingIDOriginal As Object
	Private m__CompanyTypeIDOriginal As Object
	Private m__CyhperTypeOriginal As Object
	Private m__ProductLocationIDOriginal As Object
	Private m__ProductAreaIDOriginal As Object
	Private m__SpecieCodeOriginal As Object
	Private m__ProductGroupIDOriginal As Object
	Private m__UnitOfMeasureIDOriginal As Object

#End Region

End Class
