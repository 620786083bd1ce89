''' <summary>
''' Rows that ProductSearchView2DataAdapter loads: one Product table, every column nullable
''' because the adapter writes DBNull for each value the query returns as NULL. Written from the columns the adapter sets.
''' </summary>
<Serializable()> _
Public Class ProductSearchView2DataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Typed handle on the one table in Tables. InitClass sets it on construction and InitVars
    ''' resets it after a clone, so Product returns the table that is actually in the set.
    ''' </summary>
    Private tableProduct As ProductDataTable

    ''' <summary>
    ''' Content visibility makes the designer serialize the table's members rather than assign this
    ''' read-only property, because the DataSet creates the table itself.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Product() As ProductDataTable
        Get
            Return Me.tableProduct
        End Get
    End Property

    ''' <summary>
    ''' Every new instance gets the Product table, with its nine columns and no rows, before any
    ''' caller can reach it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        ' DataSetName and Namespace become the root element name and XML namespace when the set is
        ' written with WriteXml or WriteXmlSchema, so changing them changes that XML.
        Me.DataSetName = "ProductSearchView2DataSet"
        Me.Namespace = "http://www.tempuri.org/ProductSearchView2"
        ' The table is created first and then added once. A second table named "Product" in the
        ' same collection would throw DuplicateNameException.
        Me.tableProduct = New ProductDataTable
        Me.Tables.Add(Me.tableProduct)
        ' Extended properties are a key/value map that travels with the DataSet and is written
        ' into its XML schema; the code shown never reads them back. A repeated key would throw
        ' ArgumentException, but InitClass runs once per instance, so that cannot happen here.
        Me.ExtendedProperties.Add("DataAdapterName", "ProductSearchView2DataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "ProductSearchView2DataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductSearchView2DataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "ProductSearchView2")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    Public Overrides Function Clone() As System.Data.DataSet
        ' The base copies the schema only, so a clone of a filled set has an empty Product table.
        ' The CType holds because the base builds the clone from the runtime type.
        Dim cln As ProductSearchView2DataSet = CType(MyBase.Clone, ProductSearchView2DataSet)
        ' The base clone does not set the typed fields, so they are rebound by table name.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' The lookup uses the literal "Product", the same name ProductDataTable passes to its base
    ''' constructor; if the two drift apart, Product returns Nothing. A plain DataTable with that
    ''' name would make the CType throw InvalidCastException.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableProduct = CType(Me.Tables("Product"), ProductDataTable)
        ' When no such table exists, the column fields are left untouched and nothing fails at
        ' this point.
        If Not (Me.tableProduct Is Nothing) Then
            Me.tableProduct.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' False keeps the designer from writing code for Tables, since InitClass rebuilds the table on
    ''' every construction.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' No relations are ever added, because the set holds a single table.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Every row of this table is a ProductRow because row creation goes through NewRowFromBuilder.
    ''' Each ProductRow accessor passes one of the cached column fields to the row indexer.
    ''' </summary>
    <Serializable()> _
    Public Class ProductDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Each field is set in one of two ways: InitClass creates the column, or InitVars finds an
        ''' existing one by name. If a field is left Nothing, the row accessors for that column
        ''' throw.
        ''' </summary>
        Private columnProductID As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductEANBarcode As DataColumn
        Private columnProductAccountingCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnProductType As DataColumn
        Private columnProductPackaging As DataColumn
        Private columnProductWeightBased As DataColumn
        Private columnProductPrice As DataColumn

        Friend Sub New()
            ' "Product" is the key the DataSet's InitVars searches Tables for.
            MyBase.New("Product")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' On deserialization the base restores columns and rows, so only the fields need
        ''' rebinding. Running InitClass here would add columns that already exist and throw
        ''' DuplicateNameException.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked deleted until AcceptChanges removes them; an
                ' empty table gives 0.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' These column properties return Nothing if InitVars found no column of the given name.
        ''' </summary>
        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return Me.columnProductID
            End Get
        End Property

        Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
            Get
                Return Me.columnProductPLUCode
            End Get
        End Property

        Public ReadOnly Property ProductEANBarcodeColumn() As DataColumn
            Get
                Return Me.columnProductEANBarcode
            End Get
        End Property

        Public ReadOnly Property ProductAccountingCodeColumn() As DataColumn
            Get
                Return Me.columnProductAccountingCode
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductDescription
            End Get
        End Property

        Public ReadOnly Property ProductTypeColumn() As DataColumn
            Get
                Return Me.columnProductType
            End Get
        End Property

        Public ReadOnly Property ProductPackagingColumn() As DataColumn
            Get
                Return Me.columnProductPackaging
            End Get
        End Property

        Public ReadOnly Property ProductWeightBasedColumn() As DataColumn
            Get
                Return Me.columnProductWeightBased
            End Get
        End Property

        Public ReadOnly Property ProductPriceColumn() As DataColumn
            Get
                Return Me.columnProductPrice
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because every row here is a ProductRow. An index outside 0 to Count - 1
        ''' throws IndexOutOfRangeException, so with Count 3, index 3 fails.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProductRow
            Get
                Return CType(Me.Rows(index), ProductRow)
            End Get
        End Property

        ''' <summary>
        ''' The row should come from NewProductRow and still be detached. A row that already belongs
        ''' to a table, this one or another, throws ArgumentException. Columns never set stay DBNull
        ''' through their defaults.
        ''' </summary>
        Public Sub AddProductRow(ByVal row As ProductRow)
            Me.Rows.Add(row)
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' For Each over the table visits Rows in order; items come back as Object and can be
            ' cast to ProductRow.
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Columns are copied but rows are not. InitVars then points the fields at the clone's own
        ''' columns, so the clone's rows never use this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As ProductDataTable = CType(MyBase.Clone, ProductDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Each name must match the one given in InitClass; a name with no column leaves its field
        ''' Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductEANBarcode = MyBase.Columns("ProductEANBarcode")
            Me.columnProductAccountingCode = MyBase.Columns("ProductAccountingCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnProductType = MyBase.Columns("ProductType")
            Me.columnProductPackaging = MyBase.Columns("ProductPackaging")
            Me.columnProductWeightBased = MyBase.Columns("ProductWeightBased")
            Me.columnProductPrice = MyBase.Columns("ProductPrice")
        End Sub

        ''' <summary>
        ''' Add order fixes the ordinals: ProductID 0, ProductPLUCode 1, ProductEANBarcode 2,
        ''' ProductAccountingCode 3, ProductDescription 4, ProductType 5, ProductPackaging 6,
        ''' ProductWeightBased 7, ProductPrice 8. The empty expression means values are stored
        ''' rather than computed. Element mapping writes each value as a child element in XML.
        ''' </summary>
        Private Sub InitClass()
            Me.columnProductID = New DataColumn("ProductID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnProductID.AllowDBNull = True
            Me.columnProductID.Caption = "Product ID"
            ' With AllowDBNull True and a DBNull default, a new row holds DBNull in every column
            ' until it is set. Reading any typed property before then throws
            ' StrongTypingException.
            Me.columnProductID.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductID)
            ' The code is kept as text, so a value such as "0042" keeps its leading zeros.
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.AllowDBNull = True
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPLUCode)
            ' The column is Long because a value such as 1,234,567,890,123 is past Integer's
            ' maximum of 2,147,483,647. Being numeric, it drops leading zeros, so 0123 is stored
            ' as 123.
            Me.columnProductEANBarcode = New DataColumn("ProductEANBarcode", GetType(Long), "", System.Data.MappingType.Element)
            Me.columnProductEANBarcode.AllowDBNull = True
            Me.columnProductEANBarcode.Caption = "Product EAN Barcode"
            Me.columnProductEANBarcode.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductEANBarcode)
            Me.columnProductAccountingCode = New DataColumn("ProductAccountingCode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductAccountingCode.AllowDBNull = True
            Me.columnProductAccountingCode.Caption = "Product Accounting Code"
            Me.columnProductAccountingCode.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductAccountingCode)
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductDescription.AllowDBNull = True
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductDescription)
            Me.columnProductType = New DataColumn("ProductType", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductType.AllowDBNull = True
            Me.columnProductType.Caption = "Product Type"
            Me.columnProductType.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductType)
            Me.columnProductPackaging = New DataColumn("ProductPackaging", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductPackaging.AllowDBNull = True
            Me.columnProductPackaging.Caption = "Product Packaging"
            Me.columnProductPackaging.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPackaging)
            ' DBNull is a third state here, alongside True and False, and it is never read as
            ' False.
            Me.columnProductWeightBased = New DataColumn("ProductWeightBased", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnProductWeightBased.AllowDBNull = True
            Me.columnProductWeightBased.Caption = "Product Weight Based"
            Me.columnProductWeightBased.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductWeightBased)
            ' Decimal keeps cent amounts exact: 0.10 + 0.20 gives exactly 0.30.
            Me.columnProductPrice = New DataColumn("ProductPrice", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnProductPrice.AllowDBNull = True
            Me.columnProductPrice.Caption = "Product Price"
            Me.columnProductPrice.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPrice)
        End Sub

        Public Function NewProductRow() As ProductRow
            ' NewRow goes through NewRowFromBuilder, so the cast holds. The row stays detached
            ' until AddProductRow adds it.
            Return CType(Me.NewRow, ProductRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' The base calls this for each row it creates for this table, which is what makes
            ' every row a ProductRow.
            Return New ProductRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            ' The base builds row arrays of this type, so arrays returned by Select can be cast to
            ' ProductRow().
            Return GetType(ProductRow)
        End Function
    End Class

    ''' <summary>
    ''' Each column gets a typed property, an IsXNull test and a SetXNull writer. The getters throw
    ''' on DBNull, so callers check IsXNull first.
    ''' </summary>
    Public Class ProductRow
        Inherits System.Data.DataRow

        Private tableProduct As ProductDataTable

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already tied the row to its table, so Me.Table is set here. Caching
            ' it as ProductDataTable saves a cast in every accessor.
            Me.tableProduct = CType(Me.Table, ProductDataTable)
        End Sub

        Public Property ProductID() As Integer
            Get
                Try
                    ' CType of DBNull.Value to Integer throws InvalidCastException, which is
                    ' rethrown as StrongTypingException with the original as its inner exception.
                    ' For a row loaded with a NULL ProductID, this line fails while
                    ' IsProductIDNull returns True.
                    Return CType(Me(Me.tableProduct.ProductIDColumn), Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Writing makes an Unchanged row Modified; an Added row stays Added.
                Me(Me.tableProduct.ProductIDColumn) = Value
            End Set
        End Property

        Public Function IsProductIDNull() As Boolean
            ' Returns True for DBNull, including a new row whose ProductID was never set.
            Return Me.IsNull(Me.tableProduct.ProductIDColumn)
        End Function

        Public Sub SetProductIDNull()
            ' This is allowed because AllowDBNull is True; afterwards the column reads as it did
            ' straight after NewProductRow.
            Me(Me.tableProduct.ProductIDColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPLUCode() As String
            Get
                Try
                    ' VB's CType from DBNull to String also throws, so a NULL code raises
                    ' StrongTypingException rather than giving Nothing or an empty string.
                    Return CType(Me(Me.tableProduct.ProductPLUCodeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductPLUCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPLUCodeColumn)
        End Function

        Public Sub SetProductPLUCodeNull()
            Me(Me.tableProduct.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductEANBarcode() As Long
            Get
                Try
                    ' A NULL barcode throws like the other getters, so check
                    ' IsProductEANBarcodeNull first.
                    Return CType(Me(Me.tableProduct.ProductEANBarcodeColumn), Long)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductEANBarcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableProduct.ProductEANBarcodeColumn) = Value
            End Set
        End Property

        Public Function IsProductEANBarcodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductEANBarcodeColumn)
        End Function

        Public Sub SetProductEANBarcodeNull()
            Me(Me.tableProduct.ProductEANBarcodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductAccountingCode() As String
            Get
                Try
                    ' The same rule holds for text: a NULL accounting code throws rather than
                    ' reading as empty.
                    Return CType(Me(Me.tableProduct.ProductAccountingCodeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductAccountingCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductAccountingCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductAccountingCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductAccountingCodeColumn)
        End Function

        Public Sub SetProductAccountingCodeNull()
            Me(Me.tableProduct.ProductAccountingCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductDescriptionColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            Me(Me.tableProduct.ProductDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductType() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductTypeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductTypeColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTypeColumn)
        End Function

        Public Sub SetProductTypeNull()
            Me(Me.tableProduct.ProductTypeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPackaging() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductPackagingColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPackaging because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductPackagingColumn) = Value
            End Set
        End Property

        Public Function IsProductPackagingNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPackagingColumn)
        End Function

        Public Sub SetProductPackagingNull()
            Me(Me.tableProduct.ProductPackagingColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductWeightBased() As Boolean
            Get
                Try
                    ' A NULL flag throws here; it is never read as False.
                    Return CType(Me(Me.tableProduct.ProductWeightBasedColumn), Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableProduct.ProductWeightBasedColumn) = Value
            End Set
        End Property

        Public Function IsProductWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductWeightBasedColumn)
        End Function

        Public Sub SetProductWeightBasedNull()
            Me(Me.tableProduct.ProductWeightBasedColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPrice() As Decimal
            Get
                Try
                    ' A NULL price throws; it is never read as 0.
                    Return CType(Me(Me.tableProduct.ProductPriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.ProductPriceColumn) = Value
            End Set
        End Property

        Public Function IsProductPriceNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPriceColumn)
        End Function

        Public Sub SetProductPriceNull()
            ' Only this column changes; the row's other values stay as they were.
            Me(Me.tableProduct.ProductPriceColumn) = System.Convert.DBNull
        End Sub
    End Class
End Class
