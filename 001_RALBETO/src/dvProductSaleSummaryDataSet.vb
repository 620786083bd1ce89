''' <summary>
''' Rows that dvProductSaleSummaryDataAdapter loads: one OrdersDetails table, every column nullable
''' because the adapter writes DBNull for each value the query returns as NULL. ItemTotalPrice is the line total the adapter works out (quantity or weight times the unit price).
''' </summary>
<Serializable()> _
Public Class dvProductSaleSummaryDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Typed handle on the single table. InitClass sets it when the set is constructed, and
    ''' InitVars reads it again after cloning. It is Nothing only when Tables holds no table named
    ''' "OrdersDetails".
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Content visibility tells the designer's code serializer to write the table's contents
    ''' instead of assigning the property, which matters because the property has no setter.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            ' Returns the cached field instead of looking up Tables("OrdersDetails") each time. If
            ' the table in Tables is replaced without a call to InitVars, this property still
            ' points at the old table.
            Return Me.tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' Builds the full schema at construction, so a new instance already holds the empty
    ''' OrdersDetails table with its 19 columns before any rows arrive.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Runs once per instance, from the constructor. A second call would fail, because Tables.Add
    ''' rejects a second table with the same name and ExtendedProperties.Add rejects a key that is
    ''' already present.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName becomes the root element name when the set or its schema is written as XML.
        Me.DataSetName = "dvProductSaleSummaryDataSet"
        ' Namespace is the XML namespace applied to the root element and its tables when the set
        ' is written as XML. XML read back under a different namespace will not match these
        ' tables.
        Me.Namespace = "http://www.tempuri.org/dvProductSaleSummary"
        ' The table's own constructor runs the table's InitClass, so the 19 columns exist before
        ' the table is added here.
        Me.tableOrdersDetails = New OrdersDetailsDataTable
        ' Adding the table makes this set its owner, which is what lets InitVars find it again by
        ' name.
        Me.Tables.Add(Me.tableOrdersDetails)
        ' The six extended properties are name/value pairs kept with the set and written into its
        ' XML schema. No code in this class reads them back, so they are metadata for outside
        ' readers only.
        Me.ExtendedProperties.Add("DataAdapterName", "dvProductSaleSummaryDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "dvProductSaleSummaryDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IdvProductSaleSummaryDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "dvProductSaleSummary")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        ' Every key in ExtendedProperties must be unique, so adding another property under any of
        ' these six names later would throw.
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' Produces a copy of the schema, without rows, typed as this class.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataSet
        ' The cast holds because the base clone creates its result from the runtime type of this
        ' instance, so the copy is a dvProductSaleSummaryDataSet and not a plain DataSet.
        Dim cln As dvProductSaleSummaryDataSet = CType(MyBase.Clone, dvProductSaleSummaryDataSet)
        ' The base clone does not set the typed fields, so they are rebound by table name.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Binds the typed field again from whatever tables the set actually holds, looking them up by
    ''' name. It is Friend, so only code in this assembly can call it; Clone is its caller in this
    ''' class.
    ''' </summary>
    Friend Sub InitVars()
        ' Tables("OrdersDetails") yields Nothing when no table has that name, and CType of Nothing
        ' is Nothing. A table with that name that is not an OrdersDetailsDataTable would make this
        ' cast throw InvalidCastException.
        Me.tableOrdersDetails = CType(Me.Tables("OrdersDetails"), OrdersDetailsDataTable)
        ' The guard keeps a set without the table from failing here. The field then stays Nothing,
        ' and so does the OrdersDetails property.
        If Not (Me.tableOrdersDetails Is Nothing) Then
            ' Binds the table's own column fields to the columns of that table instance, so row
            ' accessors index the right DataColumn objects.
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False stops the designer from emitting code for the Tables collection; the
    ''' constructor already creates the table.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The set defines no relations, and returning False keeps the designer from writing the
    ''' Relations collection.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Typed table for the order detail rows. NewRowFromBuilder makes every row an
    ''' OrdersDetailsRow, and each column is exposed as a property so row accessors index by column
    ''' object instead of by name.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' These 19 column fields are filled either by InitClass, which creates the columns, or by
        ''' InitVars, which finds existing columns by name. Until one of the two runs, they are all
        ''' Nothing.
        ''' </summary>
        Private columnOrderedDate As DataColumn
        Private columnCompanyID As DataColumn
        Private columnCompanyName As DataColumn
        Private columnCompanyPricingLevel As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductEANBarcode As DataColumn
        Private columnProductAccountingCode As DataColumn
        Private columnProductWeightBased As DataColumn
        Private columnOrderItemWeightBased As DataColumn
        Private columnProductDescription As DataColumn
        Private columnSpecieDescription As DataColumn
        Private columnProductPrice As DataColumn
        Private columnProductCost As DataColumn
        Private columnItemQuantity As DataColumn
        Private columnOrderItemType As DataColumn
        Private columnOrderItemWeight As DataColumn
        Private columnOrderItemQuantity As DataColumn
        Private columnItemUnitPrice As DataColumn
        Private columnItemTotalPrice As DataColumn

        ''' <summary>
        ''' Friend, so only code in this assembly can create the table. The name passed here is the
        ''' one the dataset's InitVars looks up.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Used when a table is deserialized. The base constructor restores the columns from the
        ''' serialized data, so only InitVars runs here. InitClass would try to add columns that
        ''' already exist and fail on the duplicate names.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Same value as Rows.Count, which still includes rows marked Deleted until AcceptChanges
        ''' removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column property returns the cached DataColumn that the row accessors use as their
        ''' indexer key. It is the same object found in Columns at the matching ordinal, here
        ''' ordinal 0.
        ''' </summary>
        Public ReadOnly Property OrderedDateColumn() As DataColumn
            Get
                Return Me.columnOrderedDate
            End Get
        End Property

        ''' <summary>
        ''' CompanyID is at ordinal 1, since InitClass adds it second.
        ''' </summary>
        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.columnCompanyID
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyPricingLevelColumn() As DataColumn
            Get
                Return Me.columnCompanyPricingLevel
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

        ''' <summary>
        ''' ProductWeightBased (ordinal 7) and OrderItemWeightBased (ordinal 8) are separate Boolean
        ''' columns, so a row can carry different values in the two.
        ''' </summary>
        Public ReadOnly Property ProductWeightBasedColumn() As DataColumn
            Get
                Return Me.columnProductWeightBased
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightBasedColumn() As DataColumn
            Get
                Return Me.columnOrderItemWeightBased
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductDescription
            End Get
        End Property

        Public ReadOnly Property SpecieDescriptionColumn() As DataColumn
            Get
                Return Me.columnSpecieDescription
            End Get
        End Property

        Public ReadOnly Property ProductPriceColumn() As DataColumn
            Get
                Return Me.columnProductPrice
            End Get
        End Property

        Public ReadOnly Property ProductCostColumn() As DataColumn
            Get
                Return Me.columnProductCost
            End Get
        End Property

        Public ReadOnly Property ItemQuantityColumn() As DataColumn
            Get
                Return Me.columnItemQuantity
            End Get
        End Property

        Public ReadOnly Property OrderItemTypeColumn() As DataColumn
            Get
                Return Me.columnOrderItemType
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightColumn() As DataColumn
            Get
                Return Me.columnOrderItemWeight
            End Get
        End Property

        Public ReadOnly Property OrderItemQuantityColumn() As DataColumn
            Get
                Return Me.columnOrderItemQuantity
            End Get
        End Property

        Public ReadOnly Property ItemUnitPriceColumn() As DataColumn
            Get
                Return Me.columnItemUnitPrice
            End Get
        End Property

        ''' <summary>
        ''' The last column, at ordinal 18. Its Expression is empty, so the table stores this value
        ''' and never computes it.
        ''' </summary>
        Public ReadOnly Property ItemTotalPriceColumn() As DataColumn
            Get
                Return Me.columnItemTotalPrice
            End Get
        End Property

        ''' <summary>
        ''' Default property, so table(i) returns the typed row at position i. An index outside 0 to
        ''' Count - 1 throws from the Rows collection. The cast holds because every row of this
        ''' table is built by NewRowFromBuilder.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' Rows.Add throws if the row already belongs to a table, this one included, so each row is
        ''' added once. The usual sequence is NewOrdersDetailsRow, then fill the columns, then this
        ''' call.
        ''' </summary>
        Public Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Enumerates Rows, so For Each over the table visits the same rows as the indexer, in the
        ''' same order, each an OrdersDetailsRow at runtime. Adding or removing rows during the loop
        ''' invalidates the enumerator.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Copies the columns and their settings but no rows. The cast relies on the base clone
        ''' creating an instance of this runtime type.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            ' Binds the column fields again so the clone's column properties refer to the clone's
            ' own columns.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks up each column by name. Any name not found in Columns leaves its field Nothing,
        ''' and the row accessors for that column would then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyPricingLevel = MyBase.Columns("CompanyPricingLevel")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductEANBarcode = MyBase.Columns("ProductEANBarcode")
            Me.columnProductAccountingCode = MyBase.Columns("ProductAccountingCode")
            Me.columnProductWeightBased = MyBase.Columns("ProductWeightBased")
            Me.columnOrderItemWeightBased = MyBase.Columns("OrderItemWeightBased")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnSpecieDescription = MyBase.Columns("SpecieDescription")
            Me.columnProductPrice = MyBase.Columns("ProductPrice")
            Me.columnProductCost = MyBase.Columns("ProductCost")
            Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
            Me.columnOrderItemType = MyBase.Columns("OrderItemType")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
            Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
            Me.columnItemUnitPrice = MyBase.Columns("ItemUnitPrice")
            Me.columnItemTotalPrice = MyBase.Columns("ItemTotalPrice")
        End Sub

        ''' <summary>
        ''' Creates the 19 columns in a fixed order, which sets their ordinals: OrderedDate is 0 and
        ''' ItemTotalPrice is 18. Code that reads columns by position depends on this order.
        ''' </summary>
        Private Sub InitClass()
            ' Each column uses the four-argument constructor: the name, the data type, an empty
            ' expression so the value is stored and not computed, and Element mapping so the
            ' column is written as a child element in XML.
            Me.columnOrderedDate = New DataColumn("OrderedDate", GetType(Date), "", System.Data.MappingType.Element)
            ' Allowing nulls is what lets both SetOrderedDateNull and the DBNull default be
            ' stored. With AllowDBNull False, both would throw NoNullAllowedException.
            Me.columnOrderedDate.AllowDBNull = True
            ' Caption is the header text a bound grid shows. It does not change the column name
            ' used for lookups by name.
            Me.columnOrderedDate.Caption = "Ordered Date"
            ' A DBNull default means every new row from NewOrdersDetailsRow starts with this
            ' column null, not with some date.
            Me.columnOrderedDate.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderedDate)
            ' Values assigned through the untyped indexer are converted to Int32, so a value
            ' outside the Int32 range is rejected.
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnCompanyID.AllowDBNull = True
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnCompanyID)
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyName.AllowDBNull = True
            Me.columnCompanyName.Caption = "Company Name"
            Me.columnCompanyName.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnCompanyName)
            ' A Short column holds only -32768 to 32767, so a pricing level outside that range
            ' cannot be stored.
            Me.columnCompanyPricingLevel = New DataColumn("CompanyPricingLevel", GetType(Short), "", System.Data.MappingType.Element)
            Me.columnCompanyPricingLevel.AllowDBNull = True
            Me.columnCompanyPricingLevel.Caption = "Company Pricing Level"
            Me.columnCompanyPricingLevel.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnCompanyPricingLevel)
            ' The PLU code is text, so leading zeros and letters are kept exactly as given.
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.AllowDBNull = True
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPLUCode)
            ' A Long holds any 13-digit EAN, but as a number it keeps no leading zeros. For
            ' example, a code written with a leading 0 reads back one digit shorter, and padding
            ' it for display is up to the caller.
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
            Me.columnProductWeightBased = New DataColumn("ProductWeightBased", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnProductWeightBased.AllowDBNull = True
            Me.columnProductWeightBased.Caption = "Product Weight Based"
            Me.columnProductWeightBased.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductWeightBased)
            Me.columnOrderItemWeightBased = New DataColumn("OrderItemWeightBased", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnOrderItemWeightBased.AllowDBNull = True
            Me.columnOrderItemWeightBased.Caption = "Order Item Weight Based"
            Me.columnOrderItemWeightBased.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderItemWeightBased)
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductDescription.AllowDBNull = True
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductDescription)
            Me.columnSpecieDescription = New DataColumn("SpecieDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnSpecieDescription.AllowDBNull = True
            Me.columnSpecieDescription.Caption = "Specie Description"
            Me.columnSpecieDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnSpecieDescription)
            ' The price, cost, quantity, weight and unit/total price columns are Decimal, which
            ' stores values such as 0.10 exactly. Sums over ItemTotalPrice therefore carry no
            ' binary rounding error.
            Me.columnProductPrice = New DataColumn("ProductPrice", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnProductPrice.AllowDBNull = True
            Me.columnProductPrice.Caption = "Product Price"
            Me.columnProductPrice.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPrice)
            Me.columnProductCost = New DataColumn("ProductCost", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnProductCost.AllowDBNull = True
            Me.columnProductCost.Caption = "Product Cost"
            Me.columnProductCost.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductCost)
            ' Decimal quantities keep fractional values, such as 1.250, exactly.
            Me.columnItemQuantity = New DataColumn("ItemQuantity", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnItemQuantity.AllowDBNull = True
            Me.columnItemQuantity.Caption = "Item Quantity"
            Me.columnItemQuantity.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnItemQuantity)
            ' OrderItemType is free text; the schema does not limit it to a set of values.
            Me.columnOrderItemType = New DataColumn("OrderItemType", GetType(String), "", System.Data.MappingType.Element)
            Me.columnOrderItemType.AllowDBNull = True
            Me.columnOrderItemType.Caption = "Order Item Type"
            Me.columnOrderItemType.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderItemType)
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderItemWeight.AllowDBNull = True
            Me.columnOrderItemWeight.Caption = "Order Item Weight"
            Me.columnOrderItemWeight.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderItemWeight)
            Me.columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderItemQuantity.AllowDBNull = True
            Me.columnOrderItemQuantity.Caption = "Order Item Quantity"
            Me.columnOrderItemQuantity.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderItemQuantity)
            Me.columnItemUnitPrice = New DataColumn("ItemUnitPrice", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnItemUnitPrice.AllowDBNull = True
            Me.columnItemUnitPrice.Caption = "Item Unit Price"
            Me.columnItemUnitPrice.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnItemUnitPrice)
            ' With an empty expression, ItemTotalPrice is not recalculated when ItemUnitPrice or a
            ' quantity or weight column changes. For example, changing ItemUnitPrice from 2 to 3
            ' on a row with 4 units and a stored total of 8 still leaves ItemTotalPrice at 8.
            Me.columnItemTotalPrice = New DataColumn("ItemTotalPrice", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnItemTotalPrice.AllowDBNull = True
            Me.columnItemTotalPrice.Caption = "Item Total Price"
            Me.columnItemTotalPrice.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnItemTotalPrice)
        End Sub

        ''' <summary>
        ''' Returns a detached row with this table's schema and every column DBNull. The row is not
        ''' in Rows until it is passed to AddOrdersDetailsRow.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Return CType(Me.NewRow, OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' DataTable calls this whenever it needs a new row object, so every row in this table is
        ''' an OrdersDetailsRow, whether it was created, loaded or merged.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' Tells DataTable which type to use when it builds row arrays, so arrays returned by
        ''' methods such as Select can be cast to OrdersDetailsRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row. Each column gets a property that converts the stored object to its .NET type, an
    ''' IsXNull check and a SetXNull method, all keyed by the column objects of the owning table.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' The owning table, read once in the constructor. Every accessor goes through its column
        ''' properties, so they depend on those fields having been bound by InitClass or InitVars.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already attached the row to its table before this line, so the cast
            ' yields the table that created the row.
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        Public Property OrderedDate() As Date
            Get
                ' Me(column) returns DBNull.Value for a null column, and converting DBNull to Date
                ' raises InvalidCastException. That exception is rethrown as a
                ' StrongTypingException with the original kept as the inner exception. Call
                ' IsOrderedDateNull first to avoid it.
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderedDateColumn), Date)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                ' Assigning through the row indexer raises the table's column change events. A row
                ' already in the table and still Unchanged is marked Modified.
                Me(Me.tableOrdersDetails.OrderedDateColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True when the stored value is DBNull: after SetOrderedDateNull, on a new row, or when a
        ''' NULL was loaded.
        ''' </summary>
        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull.Value, not a placeholder date, which is why the getter throws afterwards
        ''' instead of returning a default.
        ''' </summary>
        Public Sub SetOrderedDateNull()
            Me(Me.tableOrdersDetails.OrderedDateColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyID() As Integer
            Get
                Try
                    ' The getter succeeds only while the column holds a value; a null CompanyID
                    ' surfaces as a StrongTypingException, never as 0.
                    Return CType(Me(Me.tableOrdersDetails.CompanyIDColumn), Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableOrdersDetails.CompanyIDColumn) = Value
            End Set
        End Property

        Public Function IsCompanyIDNull() As Boolean
            ' Check this before reading CompanyID, for example when grouping rows by company, so
            ' rows with no company don't throw.
            Return Me.IsNull(Me.tableOrdersDetails.CompanyIDColumn)
        End Function

        Public Sub SetCompanyIDNull()
            Me(Me.tableOrdersDetails.CompanyIDColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    ' Strings behave the same way: a DBNull CompanyName makes this conversion
                    ' throw instead of returning Nothing or an empty string, so display code
                    ' checks IsCompanyNameNull first.
                    Return CType(Me(Me.tableOrdersDetails.CompanyNameColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            Me(Me.tableOrdersDetails.CompanyNameColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyPricingLevel() As Short
            Get
                Try
                    ' The stored Short comes back unchanged; a null pricing level throws instead
                    ' of reading as 0.
                    Return CType(Me(Me.tableOrdersDetails.CompanyPricingLevelColumn), Short)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyPricingLevel because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Short)
                Me(Me.tableOrdersDetails.CompanyPricingLevelColumn) = Value
            End Set
        End Property

        Public Function IsCompanyPricingLevelNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyPricingLevelColumn)
        End Function

        Public Sub SetCompanyPricingLevelNull()
            Me(Me.tableOrdersDetails.CompanyPricingLevelColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPLUCode() As String
            Get
                Try
                    ' A null PLU code throws here as well, so a row with no PLU code has to be
                    ' detected with IsProductPLUCodeNull.
                    Return CType(Me(Me.tableOrdersDetails.ProductPLUCodeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPLUCodeColumn)
        End Function

        Public Sub SetProductPLUCodeNull()
            Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductEANBarcode() As Long
            Get
                Try
                    ' Returns the barcode as a Long, with no formatting to a fixed digit count.
                    Return CType(Me(Me.tableOrdersDetails.ProductEANBarcodeColumn), Long)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductEANBarcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.tableOrdersDetails.ProductEANBarcodeColumn) = Value
            End Set
        End Property

        Public Function IsProductEANBarcodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductEANBarcodeColumn)
        End Function

        Public Sub SetProductEANBarcodeNull()
            Me(Me.tableOrdersDetails.ProductEANBarcodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductAccountingCode() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ProductAccountingCodeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductAccountingCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.ProductAccountingCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductAccountingCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductAccountingCodeColumn)
        End Function

        Public Sub SetProductAccountingCodeNull()
            Me(Me.tableOrdersDetails.ProductAccountingCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductWeightBased() As Boolean
            Get
                Try
                    ' A null flag throws here instead of reading as False, so "not set" and False
                    ' stay distinct. IsProductWeightBasedNull tells them apart.
                    Return CType(Me(Me.tableOrdersDetails.ProductWeightBasedColumn), Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableOrdersDetails.ProductWeightBasedColumn) = Value
            End Set
        End Property

        Public Function IsProductWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductWeightBasedColumn)
        End Function

        Public Sub SetProductWeightBasedNull()
            Me(Me.tableOrdersDetails.ProductWeightBasedColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemWeightBased() As Boolean
            Get
                Try
                    ' The item-level flag has the same three states: True, False, or null, which
                    ' IsOrderItemWeightBasedNull detects.
                    Return CType(Me(Me.tableOrdersDetails.OrderItemWeightBasedColumn), Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderItemWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableOrdersDetails.OrderItemWeightBasedColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemWeightBasedNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightBasedColumn)
        End Function

        Public Sub SetOrderItemWeightBasedNull()
            Me(Me.tableOrdersDetails.OrderItemWeightBasedColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductDescription() As String
            Get
                Try
                    ' Descriptions throw when null, like the other strings, so a caption built
                    ' from ProductDescription and SpecieDescription needs both null checks.
                    Return CType(Me(Me.tableOrdersDetails.ProductDescriptionColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            Me(Me.tableOrdersDetails.ProductDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property SpecieDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.SpecieDescriptionColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value SpecieDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.SpecieDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsSpecieDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.SpecieDescriptionColumn)
        End Function

        Public Sub SetSpecieDescriptionNull()
            Me(Me.tableOrdersDetails.SpecieDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPrice() As Decimal
            Get
                Try
                    ' Decimal values come back exactly as stored. A null price throws instead of
                    ' reading as zero, so totals over rows must skip rows where IsProductPriceNull
                    ' is True.
                    Return CType(Me(Me.tableOrdersDetails.ProductPriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.ProductPriceColumn) = Value
            End Set
        End Property

        Public Function IsProductPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPriceColumn)
        End Function

        Public Sub SetProductPriceNull()
            Me(Me.tableOrdersDetails.ProductPriceColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductCost() As Decimal
            Get
                Try
                    ' ProductCost follows the same rule; a margin such as ProductPrice minus
                    ' ProductCost can only be computed when both null checks are False.
                    Return CType(Me(Me.tableOrdersDetails.ProductCostColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductCost because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.ProductCostColumn) = Value
            End Set
        End Property

        Public Function IsProductCostNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductCostColumn)
        End Function

        Public Sub SetProductCostNull()
            Me(Me.tableOrdersDetails.ProductCostColumn) = System.Convert.DBNull
        End Sub

        Public Property ItemQuantity() As Decimal
            Get
                Try
                    ' A null ItemQuantity throws, so a sum over rows that tests IsItemQuantityNull
                    ' first counts only the rows that have a value.
                    Return CType(Me(Me.tableOrdersDetails.ItemQuantityColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.ItemQuantityColumn) = Value
            End Set
        End Property

        Public Function IsItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemQuantityColumn)
        End Function

        Public Sub SetItemQuantityNull()
            Me(Me.tableOrdersDetails.ItemQuantityColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemType() As String
            Get
                Try
                    ' Returns the stored text as is; no comparison or case rule is applied to
                    ' OrderItemType here.
                    Return CType(Me(Me.tableOrdersDetails.OrderItemTypeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderItemType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.OrderItemTypeColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemTypeColumn)
        End Function

        Public Sub SetOrderItemTypeNull()
            Me(Me.tableOrdersDetails.OrderItemTypeColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemWeight() As Decimal
            Get
                Try
                    ' A null weight throws instead of reading as 0, so weight totals must check
                    ' IsOrderItemWeightNull per row.
                    Return CType(Me(Me.tableOrdersDetails.OrderItemWeightColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.OrderItemWeightColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
        End Function

        Public Sub SetOrderItemWeightNull()
            Me(Me.tableOrdersDetails.OrderItemWeightColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemQuantity() As Decimal
            Get
                Try
                    ' OrderItemQuantity is separate from ItemQuantity; each has its own null state
                    ' and is read and written independently.
                    Return CType(Me(Me.tableOrdersDetails.OrderItemQuantityColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemQuantityColumn)
        End Function

        Public Sub SetOrderItemQuantityNull()
            Me(Me.tableOrdersDetails.OrderItemQuantityColumn) = System.Convert.DBNull
        End Sub

        Public Property ItemUnitPrice() As Decimal
            Get
                Try
                    ' A null unit price throws; the value is read as stored, with no rounding.
                    Return CType(Me(Me.tableOrdersDetails.ItemUnitPriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ItemUnitPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.ItemUnitPriceColumn) = Value
            End Set
        End Property

        Public Function IsItemUnitPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemUnitPriceColumn)
        End Function

        Public Sub SetItemUnitPriceNull()
            Me(Me.tableOrdersDetails.ItemUnitPriceColumn) = System.Convert.DBNull
        End Sub

        Public Property ItemTotalPrice() As Decimal
            Get
                Try
                    ' Reads the stored total; no code in this class recalculates it from the unit
                    ' price, weight or quantity.
                    Return CType(Me(Me.tableOrdersDetails.ItemTotalPriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ItemTotalPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Writing a total here does not check it against ItemUnitPrice or the quantity and
                ' weight columns, so the row keeps whatever total is assigned.
                Me(Me.tableOrdersDetails.ItemTotalPriceColumn) = Value
            End Set
        End Property

        Public Function IsItemTotalPriceNull() As Boolean
            ' True for rows where the total was stored as NULL; such rows should be excluded
            ' before summing ItemTotalPrice, since reading them throws.
            Return Me.IsNull(Me.tableOrdersDetails.ItemTotalPriceColumn)
        End Function

        Public Sub SetItemTotalPriceNull()
            ' After this call IsItemTotalPriceNull returns True, and reading ItemTotalPrice throws
            ' until a value is assigned again.
            Me(Me.tableOrdersDetails.ItemTotalPriceColumn) = System.Convert.DBNull
        End Sub
    End Class
End Class
