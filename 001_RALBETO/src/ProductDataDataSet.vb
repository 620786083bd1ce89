''' <summary>
''' Rows that ProductDataDataAdapter loads: one Product table, every column nullable
''' because the adapter writes DBNull for each value the query returns as NULL. Written from the columns the adapter sets.
''' </summary>
<Serializable()> _
Public Class ProductDataDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Typed handle on the one table of this set. InitClass fills it on construction, and InitVars
    ''' fills it again after cloning. It stays Nothing only if InitVars runs on a set that has no
    ''' table named "Product".
    ''' </summary>
    Private tableProduct As ProductDataTable

    ''' <summary>
    ''' Tells the designer serializer to persist the contents of the returned table rather than the
    ''' property reference itself.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Product() As ProductDataTable
        Get
            ' Returns the cached field, not a lookup in Tables, so the result is only right while
            ' InitVars has kept the field in step with the Tables collection.
            Return Me.tableProduct
        End Get
    End Property

    ''' <summary>
    ''' Building a set always runs InitClass, so a new ProductDataDataSet starts with an empty
    ''' Product table whose columns already exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Builds the schema once per instance: it names the set, creates the Product table and records
    ''' metadata entries. It is called only from the public constructor.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName and Namespace become the root element name and namespace when the set is
        ' written or read as XML, so changing either affects XML that was already saved.
        Me.DataSetName = "ProductDataDataSet"
        Me.Namespace = "http://www.tempuri.org/ProductData"
        ' The ProductDataTable constructor names the table "Product", and InitVars later finds the
        ' table by that exact name, so the two must stay the same.
        Me.tableProduct = New ProductDataTable
        Me.Tables.Add(Me.tableProduct)
        ' Six string keys are stored in ExtendedProperties. Nothing in this file reads them back,
        ' and they travel with the set's schema as plain name and value pairs.
        Me.ExtendedProperties.Add("DataAdapterName", "ProductDataDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "ProductDataDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductDataDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "ProductData")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' Copies the schema without rows. The override exists so the typed fields of the copy point at
    ''' the copy's own tables.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataSet
        ' The cast holds because the base clone creates an instance of the runtime type, which
        ' here is ProductDataDataSet.
        Dim cln As ProductDataDataSet = CType(MyBase.Clone, ProductDataDataSet)
        ' The base clone does not set the typed fields, so they are rebound by table name.
        cln.InitVars()
        ' The returned set has the same Product table layout, with no rows in it.
        Return cln
    End Function

    ''' <summary>
    ''' Rebinds tableProduct by name and then asks the table to rebind its column fields. Clone
    ''' calls it after copying the schema.
    ''' </summary>
    Friend Sub InitVars()
        ' A set with no table named "Product" leaves tableProduct Nothing, and the Product
        ' property then returns Nothing.
        Me.tableProduct = CType(Me.Tables("Product"), ProductDataTable)
        ' The guard skips the column rebinding when the lookup found nothing, so InitVars never
        ' fails on a set that lacks the table.
        If Not (Me.tableProduct Is Nothing) Then
            Me.tableProduct.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps the Tables collection from being persisted by property-based
    ''' serialization, so the table comes only from InitClass.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Relations are likewise not persisted. This set defines no relations, so there is nothing to
    ''' lose.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Typed table of product rows. It builds its columns in InitClass, keeps a typed field per
    ''' column, and makes every row it creates a ProductRow, so the typed accessors below can read
    ''' those fields.
    ''' </summary>
    <Serializable()> _
    Public Class ProductDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Twenty-two cached column references follow. InitClass sets each one when it adds the
        ''' column, and InitVars resets it by name after cloning or deserialization, so each must
        ''' match a column name exactly.
        ''' </summary>
        Private columnProductPLUCode As DataColumn
        Private columnProductEANBarcode As DataColumn
        Private columnProductAccountingCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnCompanyTypeDesc As DataColumn
        Private columnProductType As DataColumn
        Private columnProductTypeOrder As DataColumn
        Private columnProductPackaging As DataColumn
        Private columnProductLocationDescription As DataColumn
        Private columnProductAreaDescription As DataColumn
        Private columnProductGroupDescription As DataColumn
        Private columnSpecieDescription As DataColumn
        Private columnProductCustomText1 As DataColumn
        Private columnProductCustomText2 As DataColumn
        Private columnProductCustomText3 As DataColumn
        Private columnProductCustomText4 As DataColumn
        Private columnProductCustomText5 As DataColumn
        Private columnProductPrice As DataColumn
        Private columnProductTax As DataColumn
        Private columnProductWeightBased As DataColumn
        Private columnProductWeight As DataColumn
        Private columnProductInactive As DataColumn

        ''' <summary>
        ''' Friend, so only code in this assembly can create the table directly. The name "Product"
        ''' passed to the base is the one the set's InitVars looks up.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Product")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Deserialization path: the base constructor restores the columns from the serialized
        ''' data, so InitClass is not called here, which would add every column twice. InitVars only
        ''' reconnects the fields.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Counts every row in the collection, including rows marked Deleted that stay there until
        ''' AcceptChanges. For example, adding three rows and calling Delete on one still gives 3.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column property below returns its cached field, so after InitVars a missing column
        ''' name makes the property return Nothing rather than throw.
        ''' </summary>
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

        Public ReadOnly Property CompanyTypeDescColumn() As DataColumn
            Get
                Return Me.columnCompanyTypeDesc
            End Get
        End Property

        Public ReadOnly Property ProductTypeColumn() As DataColumn
            Get
                Return Me.columnProductType
            End Get
        End Property

        Public ReadOnly Property ProductTypeOrderColumn() As DataColumn
            Get
                Return Me.columnProductTypeOrder
            End Get
        End Property

        Public ReadOnly Property ProductPackagingColumn() As DataColumn
            Get
                Return Me.columnProductPackaging
            End Get
        End Property

        Public ReadOnly Property ProductLocationDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductLocationDescription
            End Get
        End Property

        Public ReadOnly Property ProductAreaDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductAreaDescription
            End Get
        End Property

        Public ReadOnly Property ProductGroupDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductGroupDescription
            End Get
        End Property

        Public ReadOnly Property SpecieDescriptionColumn() As DataColumn
            Get
                Return Me.columnSpecieDescription
            End Get
        End Property

        Public ReadOnly Property ProductCustomText1Column() As DataColumn
            Get
                Return Me.columnProductCustomText1
            End Get
        End Property

        Public ReadOnly Property ProductCustomText2Column() As DataColumn
            Get
                Return Me.columnProductCustomText2
            End Get
        End Property

        Public ReadOnly Property ProductCustomText3Column() As DataColumn
            Get
                Return Me.columnProductCustomText3
            End Get
        End Property

        Public ReadOnly Property ProductCustomText4Column() As DataColumn
            Get
                Return Me.columnProductCustomText4
            End Get
        End Property

        Public ReadOnly Property ProductCustomText5Column() As DataColumn
            Get
                Return Me.columnProductCustomText5
            End Get
        End Property

        Public ReadOnly Property ProductPriceColumn() As DataColumn
            Get
                Return Me.columnProductPrice
            End Get
        End Property

        Public ReadOnly Property ProductTaxColumn() As DataColumn
            Get
                Return Me.columnProductTax
            End Get
        End Property

        Public ReadOnly Property ProductWeightBasedColumn() As DataColumn
            Get
                Return Me.columnProductWeightBased
            End Get
        End Property

        Public ReadOnly Property ProductWeightColumn() As DataColumn
            Get
                Return Me.columnProductWeight
            End Get
        End Property

        Public ReadOnly Property ProductInactiveColumn() As DataColumn
            Get
                Return Me.columnProductInactive
            End Get
        End Property

        ''' <summary>
        ''' Valid indexes run from 0 to Count minus 1. Item(Count) throws from the Rows collection.
        ''' The cast holds because NewRowFromBuilder makes every row of this table a ProductRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProductRow
            Get
                Return CType(Me.Rows(index), ProductRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from this table's NewProductRow and not already be in a table.
        ''' DataRowCollection.Add rejects a row that belongs to another table or was already added.
        ''' </summary>
        Public Sub AddProductRow(ByVal row As ProductRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Enumerates the same rows as Item, typed as Object, so a For Each loop over the table
        ''' must cast each item to ProductRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Same pattern as the set's Clone: the base copies the columns, and InitVars points the
        ''' typed fields at the copy's columns instead of the original's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As ProductDataTable = CType(MyBase.Clone, ProductDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' A name lookup in DataColumnCollection gives Nothing when no column has that name, so a
        ''' renamed column leaves its field Nothing without raising an error.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductEANBarcode = MyBase.Columns("ProductEANBarcode")
            Me.columnProductAccountingCode = MyBase.Columns("ProductAccountingCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
            Me.columnProductType = MyBase.Columns("ProductType")
            Me.columnProductTypeOrder = MyBase.Columns("ProductTypeOrder")
            Me.columnProductPackaging = MyBase.Columns("ProductPackaging")
            Me.columnProductLocationDescription = MyBase.Columns("ProductLocationDescription")
            Me.columnProductAreaDescription = MyBase.Columns("ProductAreaDescription")
            Me.columnProductGroupDescription = MyBase.Columns("ProductGroupDescription")
            Me.columnSpecieDescription = MyBase.Columns("SpecieDescription")
            Me.columnProductCustomText1 = MyBase.Columns("ProductCustomText1")
            Me.columnProductCustomText2 = MyBase.Columns("ProductCustomText2")
            Me.columnProductCustomText3 = MyBase.Columns("ProductCustomText3")
            Me.columnProductCustomText4 = MyBase.Columns("ProductCustomText4")
            Me.columnProductCustomText5 = MyBase.Columns("ProductCustomText5")
            Me.columnProductPrice = MyBase.Columns("ProductPrice")
            Me.columnProductTax = MyBase.Columns("ProductTax")
            Me.columnProductWeightBased = MyBase.Columns("ProductWeightBased")
            Me.columnProductWeight = MyBase.Columns("ProductWeight")
            Me.columnProductInactive = MyBase.Columns("ProductInactive")
        End Sub

        ''' <summary>
        ''' Adds all twenty-two columns in a fixed order, which sets their ordinals: ProductPLUCode
        ''' is 0 and ProductInactive is 21. Each column gets the same four settings: nullable, a
        ''' spaced caption, DBNull default and element mapping.
        ''' </summary>
        Private Sub InitClass()
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.AllowDBNull = True
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            ' With DBNull as the default, a row from NewProductRow starts with every column null,
            ' so each typed getter throws until its value is set.
            Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPLUCode)
            ' The barcode is held as a 64-bit number. A 13-digit value such as 4006381333931 fits
            ' well inside Long, whose maximum has 19 digits.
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
            Me.columnCompanyTypeDesc = New DataColumn("CompanyTypeDesc", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyTypeDesc.AllowDBNull = True
            Me.columnCompanyTypeDesc.Caption = "Company Type Desc"
            Me.columnCompanyTypeDesc.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnCompanyTypeDesc)
            Me.columnProductType = New DataColumn("ProductType", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductType.AllowDBNull = True
            Me.columnProductType.Caption = "Product Type"
            Me.columnProductType.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductType)
            ' ProductTypeOrder is typed String, so a DataView sort on it compares text. For
            ' example, "10" sorts before "9".
            Me.columnProductTypeOrder = New DataColumn("ProductTypeOrder", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductTypeOrder.AllowDBNull = True
            Me.columnProductTypeOrder.Caption = "Product Type Order"
            Me.columnProductTypeOrder.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductTypeOrder)
            Me.columnProductPackaging = New DataColumn("ProductPackaging", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductPackaging.AllowDBNull = True
            Me.columnProductPackaging.Caption = "Product Packaging"
            Me.columnProductPackaging.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPackaging)
            Me.columnProductLocationDescription = New DataColumn("ProductLocationDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductLocationDescription.AllowDBNull = True
            Me.columnProductLocationDescription.Caption = "Product Location Description"
            Me.columnProductLocationDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductLocationDescription)
            Me.columnProductAreaDescription = New DataColumn("ProductAreaDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductAreaDescription.AllowDBNull = True
            Me.columnProductAreaDescription.Caption = "Product Area Description"
            Me.columnProductAreaDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductAreaDescription)
            Me.columnProductGroupDescription = New DataColumn("ProductGroupDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductGroupDescription.AllowDBNull = True
            Me.columnProductGroupDescription.Caption = "Product Group Description"
            Me.columnProductGroupDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductGroupDescription)
            Me.columnSpecieDescription = New DataColumn("SpecieDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnSpecieDescription.AllowDBNull = True
            Me.columnSpecieDescription.Caption = "Specie Description"
            Me.columnSpecieDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnSpecieDescription)
            Me.columnProductCustomText1 = New DataColumn("ProductCustomText1", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductCustomText1.AllowDBNull = True
            Me.columnProductCustomText1.Caption = "Product Custom Text1"
            Me.columnProductCustomText1.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductCustomText1)
            Me.columnProductCustomText2 = New DataColumn("ProductCustomText2", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductCustomText2.AllowDBNull = True
            Me.columnProductCustomText2.Caption = "Product Custom Text2"
            Me.columnProductCustomText2.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductCustomText2)
            Me.columnProductCustomText3 = New DataColumn("ProductCustomText3", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductCustomText3.AllowDBNull = True
            Me.columnProductCustomText3.Caption = "Product Custom Text3"
            Me.columnProductCustomText3.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductCustomText3)
            Me.columnProductCustomText4 = New DataColumn("ProductCustomText4", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductCustomText4.AllowDBNull = True
            Me.columnProductCustomText4.Caption = "Product Custom Text4"
            Me.columnProductCustomText4.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductCustomText4)
            Me.columnProductCustomText5 = New DataColumn("ProductCustomText5", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductCustomText5.AllowDBNull = True
            Me.columnProductCustomText5.Caption = "Product Custom Text5"
            Me.columnProductCustomText5.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductCustomText5)
            ' Price and weight use Decimal, which keeps exact decimal fractions. For example, 0.1
            ' plus 0.2 gives exactly 0.3.
            Me.columnProductPrice = New DataColumn("ProductPrice", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnProductPrice.AllowDBNull = True
            Me.columnProductPrice.Caption = "Product Price"
            Me.columnProductPrice.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPrice)
            ' ProductTax, ProductWeightBased and ProductInactive are Boolean columns that also
            ' allow DBNull, so each can hold three states: True, False or unset.
            Me.columnProductTax = New DataColumn("ProductTax", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnProductTax.AllowDBNull = True
            Me.columnProductTax.Caption = "Product Tax"
            Me.columnProductTax.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductTax)
            Me.columnProductWeightBased = New DataColumn("ProductWeightBased", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnProductWeightBased.AllowDBNull = True
            Me.columnProductWeightBased.Caption = "Product Weight Based"
            Me.columnProductWeightBased.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductWeightBased)
            Me.columnProductWeight = New DataColumn("ProductWeight", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnProductWeight.AllowDBNull = True
            Me.columnProductWeight.Caption = "Product Weight"
            Me.columnProductWeight.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductWeight)
            Me.columnProductInactive = New DataColumn("ProductInactive", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnProductInactive.AllowDBNull = True
            Me.columnProductInactive.Caption = "Product Inactive"
            Me.columnProductInactive.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductInactive)
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast always succeeds. The row is detached
        ''' and not counted until it is passed to AddProductRow.
        ''' </summary>
        Public Function NewProductRow() As ProductRow
            Return CType(Me.NewRow, ProductRow)
        End Function

        ''' <summary>
        ''' Every row this table creates, whether through NewRow, Rows.Add with values, or loading,
        ''' comes through here, which is what makes the ProductRow casts elsewhere hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ProductRow(builder)
        End Function

        ''' <summary>
        ''' Reports ProductRow as the row type, so row arrays the table builds, such as those from
        ''' Select, are created with that element type.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(ProductRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed view of one product row. Each value has a property whose getter throws
    ''' StrongTypingException on DBNull, plus an IsXNull test and a SetXNull method. Callers check
    ''' IsXNull before reading any column that may be unset.
    ''' </summary>
    Public Class ProductRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Cached at construction so each accessor can reach the typed column fields without
        ''' casting Me.Table again.
        ''' </summary>
        Private tableProduct As ProductDataTable

        ''' <summary>
        ''' The builder comes from a ProductDataTable, so casting Me.Table to that type succeeds for
        ''' every row the table creates.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProduct = CType(Me.Table, ProductDataTable)
        End Sub

        ''' <summary>
        ''' The getter converts the stored object to String. Only DBNull fails that conversion,
        ''' since the column only holds strings, and the catch below turns the failure into a
        ''' clearer exception.
        ''' </summary>
        Public Property ProductPLUCode() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductPLUCodeColumn), String)
                Catch e As System.InvalidCastException
                    ' The message names DBNull because the column's type rules out any other value
                    ' that could fail the cast.
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Writing through the column object raises the table's column-change events and
                ' marks an attached row as Modified.
                Me(Me.tableProduct.ProductPLUCodeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Call this before reading ProductPLUCode on a row that may be unset. It answers without
        ''' throwing.
        ''' </summary>
        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPLUCodeColumn)
        End Function

        ''' <summary>
        ''' Writing DBNull is how a value is cleared, since the String setter only stores a string.
        ''' </summary>
        Public Sub SetProductPLUCodeNull()
            Me(Me.tableProduct.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The getter converts the stored object to Long. On DBNull the conversion fails with
        ''' InvalidCastException, which is rethrown below as StrongTypingException.
        ''' </summary>
        Public Property ProductEANBarcode() As Long
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductEANBarcodeColumn), Long)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductEANBarcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                ' A Long setter cannot carry null, so clearing the barcode needs
                ' SetProductEANBarcodeNull.
                Me(Me.tableProduct.ProductEANBarcodeColumn) = Value
            End Set
        End Property

        Public Function IsProductEANBarcodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductEANBarcodeColumn)
        End Function

        Public Sub SetProductEANBarcodeNull()
            Me(Me.tableProduct.ProductEANBarcodeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same string pattern as ProductPLUCode: unset values throw on read, so check
        ''' IsProductAccountingCodeNull first.
        ''' </summary>
        Public Property ProductAccountingCode() As String
            Get
                Try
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

        ''' <summary>
        ''' ProductDescription follows the same null rules. A row from NewProductRow throws here
        ''' until a description is assigned.
        ''' </summary>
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

        ''' <summary>
        ''' CompanyTypeDesc is a plain text column, and no key column in this table links it to a
        ''' company type record.
        ''' </summary>
        Public Property CompanyTypeDesc() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.CompanyTypeDescColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyTypeDesc because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.CompanyTypeDescColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True for a new row and for any row where the description was cleared. False once any
        ''' string has been stored.
        ''' </summary>
        Public Function IsCompanyTypeDescNull() As Boolean
            Return Me.IsNull(Me.tableProduct.CompanyTypeDescColumn)
        End Function

        Public Sub SetCompanyTypeDescNull()
            Me(Me.tableProduct.CompanyTypeDescColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' ProductType holds text only. This table has no ProductTypeID column, so the row cannot
        ''' be traced back to a type key.
        ''' </summary>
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

        ''' <summary>
        ''' Read as text. For example, a stored "3" comes back as the string "3", and a caller
        ''' needing a number must parse it.
        ''' </summary>
        Public Property ProductTypeOrder() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductTypeOrderColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductTypeOrder because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductTypeOrderColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeOrderNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTypeOrderColumn)
        End Function

        Public Sub SetProductTypeOrderNull()
            Me(Me.tableProduct.ProductTypeOrderColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same pattern as the other text columns: reading an unset value throws, and
        ''' IsProductPackagingNull tells the caller beforehand.
        ''' </summary>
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

        ''' <summary>
        ''' The location, area, group and specie descriptions below all share this pattern, and each
        ''' one may be DBNull independently of the others.
        ''' </summary>
        Public Property ProductLocationDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductLocationDescriptionColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductLocationDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductLocationDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductLocationDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductLocationDescriptionColumn)
        End Function

        Public Sub SetProductLocationDescriptionNull()
            Me(Me.tableProduct.ProductLocationDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductAreaDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductAreaDescriptionColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductAreaDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductAreaDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductAreaDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductAreaDescriptionColumn)
        End Function

        Public Sub SetProductAreaDescriptionNull()
            Me(Me.tableProduct.ProductAreaDescriptionColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Reading ProductGroupDescription on an unset row throws StrongTypingException that wraps
        ''' the original InvalidCastException as its inner exception.
        ''' </summary>
        Public Property ProductGroupDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductGroupDescriptionColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductGroupDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductGroupDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductGroupDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductGroupDescriptionColumn)
        End Function

        Public Sub SetProductGroupDescriptionNull()
            Me(Me.tableProduct.ProductGroupDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property SpecieDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.SpecieDescriptionColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value SpecieDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.SpecieDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsSpecieDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.SpecieDescriptionColumn)
        End Function

        Public Sub SetSpecieDescriptionNull()
            Me(Me.tableProduct.SpecieDescriptionColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The five custom text properties are separate columns with identical rules. Setting one
        ''' never affects the others.
        ''' </summary>
        Public Property ProductCustomText1() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductCustomText1Column), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductCustomText1 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductCustomText1Column) = Value
            End Set
        End Property

        Public Function IsProductCustomText1Null() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCustomText1Column)
        End Function

        Public Sub SetProductCustomText1Null()
            Me(Me.tableProduct.ProductCustomText1Column) = System.Convert.DBNull
        End Sub

        Public Property ProductCustomText2() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductCustomText2Column), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductCustomText2 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductCustomText2Column) = Value
            End Set
        End Property

        Public Function IsProductCustomText2Null() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCustomText2Column)
        End Function

        Public Sub SetProductCustomText2Null()
            Me(Me.tableProduct.ProductCustomText2Column) = System.Convert.DBNull
        End Sub

        Public Property ProductCustomText3() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductCustomText3Column), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductCustomText3 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductCustomText3Column) = Value
            End Set
        End Property

        Public Function IsProductCustomText3Null() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCustomText3Column)
        End Function

        Public Sub SetProductCustomText3Null()
            Me(Me.tableProduct.ProductCustomText3Column) = System.Convert.DBNull
        End Sub

        Public Property ProductCustomText4() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductCustomText4Column), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductCustomText4 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductCustomText4Column) = Value
            End Set
        End Property

        Public Function IsProductCustomText4Null() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCustomText4Column)
        End Function

        Public Sub SetProductCustomText4Null()
            Me(Me.tableProduct.ProductCustomText4Column) = System.Convert.DBNull
        End Sub

        Public Property ProductCustomText5() As String
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductCustomText5Column), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductCustomText5 because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProduct.ProductCustomText5Column) = Value
            End Set
        End Property

        Public Function IsProductCustomText5Null() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCustomText5Column)
        End Function

        Public Sub SetProductCustomText5Null()
            Me(Me.tableProduct.ProductCustomText5Column) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A Decimal getter cannot return null, so DBNull here throws instead of yielding 0.
        ''' Callers wanting 0 for unset must test IsProductPriceNull first.
        ''' </summary>
        Public Property ProductPrice() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductPriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.ProductPriceColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Distinguishes an unset price from a price of 0, which the Decimal property alone cannot
        ''' show.
        ''' </summary>
        Public Function IsProductPriceNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPriceColumn)
        End Function

        Public Sub SetProductPriceNull()
            Me(Me.tableProduct.ProductPriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Reading ProductTax on an unset row throws rather than returning False, so False from
        ''' this property always means a stored False.
        ''' </summary>
        Public Property ProductTax() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductTaxColumn), Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductTax because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableProduct.ProductTaxColumn) = Value
            End Set
        End Property

        Public Function IsProductTaxNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTaxColumn)
        End Function

        Public Sub SetProductTaxNull()
            Me(Me.tableProduct.ProductTaxColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same three-state rule as ProductTax: test IsProductWeightBasedNull before reading.
        ''' </summary>
        Public Property ProductWeightBased() As Boolean
            Get
                Try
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

        ''' <summary>
        ''' ProductWeight is kept apart from ProductWeightBased. Setting one never sets or clears
        ''' the other.
        ''' </summary>
        Public Property ProductWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductWeightColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableProduct.ProductWeightColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True until a weight is stored. Storing 0 makes it False, since 0 is a value, not DBNull.
        ''' </summary>
        Public Function IsProductWeightNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductWeightColumn)
        End Function

        Public Sub SetProductWeightNull()
            Me(Me.tableProduct.ProductWeightColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' An unset ProductInactive throws on read. Code that filters inactive products must decide
        ''' how to treat rows where IsProductInactiveNull is True.
        ''' </summary>
        Public Property ProductInactive() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableProduct.ProductInactiveColumn), Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableProduct.ProductInactiveColumn) = Value
            End Set
        End Property

        Public Function IsProductInactiveNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductInactiveColumn)
        End Function

        ''' <summary>
        ''' Clears the flag back to DBNull, after which ProductInactive throws again on read.
        ''' </summary>
        Public Sub SetProductInactiveNull()
            Me(Me.tableProduct.ProductInactiveColumn) = System.Convert.DBNull
        End Sub
    End Class
End Class
