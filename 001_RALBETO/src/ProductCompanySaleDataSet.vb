''' <summary>
''' Rows that ProductCompanySaleDataAdapter loads: one OrdersDetails table, every column nullable
''' because the adapter writes DBNull for each value the query returns as NULL. Written from the columns the adapter sets.
''' </summary>
<Serializable()> _
Public Class ProductCompanySaleDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' The single typed table field. InitClass sets it at construction and InitVars resets it after
    ''' a clone, so it has to point at the instance held in Me.Tables. If it kept an older table,
    ''' OrdersDetails would return a table the DataSet no longer contains.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Content visibility tells design-time serialization to persist the table's contents rather
    ''' than assign the property. That matters because the property has no setter.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            ' For a clone this value is only correct once InitVars has run. It is Nothing if
            ' InitVars found no table named OrdersDetails.
            Return Me.tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' Construction builds the whole schema through InitClass, so every new instance starts with
    ''' the OrdersDetails table and no rows.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' The table is added to Me.Tables before anything looks it up. InitVars later finds it by the
    ''' name OrdersDetails, which the OrdersDetailsDataTable constructor gives it. DataSetName and
    ''' Namespace set the root element name and namespace used when the DataSet is written as XML.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "ProductCompanySaleDataSet"
        Me.Namespace = "http://www.tempuri.org/ProductCompanySale"
        Me.tableOrdersDetails = New OrdersDetailsDataTable
        Me.Tables.Add(Me.tableOrdersDetails)
        ' ExtendedProperties is a hashtable-based collection, so Add throws on a key that is
        ' already present. InitClass must therefore run only once per instance. The values are
        ' plain name/value strings for whatever code reads them.
        Me.ExtendedProperties.Add("DataAdapterName", "ProductCompanySaleDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "ProductCompanySaleDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductCompanySaleDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "ProductCompanySale")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' The base Clone copies schema and no rows, so the result holds an empty OrdersDetails table.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As ProductCompanySaleDataSet = CType(MyBase.Clone, ProductCompanySaleDataSet)
        ' The base clone does not set the typed fields, so they are rebound by table name.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Finds the table by name and casts it to the typed class. A missing table leaves the field
    ''' Nothing, and the Is Nothing check then skips the column rebinding.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableOrdersDetails = CType(Me.Tables("OrdersDetails"), OrdersDetailsDataTable)
        If Not (Me.tableOrdersDetails Is Nothing) Then
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False tells design-time serialization not to persist the Tables collection.
    ''' InitClass recreates the table on construction anyway.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returning False keeps design-time serialization from persisting Relations. InitClass adds no
    ''' relations, so there is nothing to write.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Typed table with a fixed set of thirteen columns, all created in InitClass. The private
    ''' column fields are cached references that OrdersDetailsRow uses to read and write each value
    ''' without a name lookup.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Each column field must refer to a column inside this very table's Columns. Row accessors
        ''' index by these objects, and a column from another table would not match. After cloning
        ''' or deserialization, InitVars reassigns them by column name.
        ''' </summary>
        Private columnProductID As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnItemQuantity As DataColumn
        Private columnItemUnitPrice As DataColumn
        Private columnOrderItemWeight As DataColumn
        Private columnOrderItemQuantity As DataColumn
        Private columnPriceChangeReason As DataColumn
        Private columnOrderItemNote As DataColumn
        Private columnCompanyID As DataColumn
        Private columnCompanyName As DataColumn
        Private columnOrderNo As DataColumn
        Private columnOrderedDate As DataColumn

        ''' <summary>
        ''' The base constructor names the table OrdersDetails, the exact name
        ''' ProductCompanySaleDataSet.InitVars looks up. Renaming it here would leave the DataSet's
        ''' typed field Nothing after a clone.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' On deserialization the base constructor restores the columns from the serialized info.
        ''' That is why InitVars only rebinds the fields by name here. Running InitClass instead
        ''' would try to add columns whose names already exist, which Columns.Add rejects.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted until AcceptChanges is called. This count can
        ''' therefore exceed the number of rows a caller still considers live.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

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

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductDescription
            End Get
        End Property

        Public ReadOnly Property ItemQuantityColumn() As DataColumn
            Get
                Return Me.columnItemQuantity
            End Get
        End Property

        Public ReadOnly Property ItemUnitPriceColumn() As DataColumn
            Get
                Return Me.columnItemUnitPrice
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

        Public ReadOnly Property PriceChangeReasonColumn() As DataColumn
            Get
                Return Me.columnPriceChangeReason
            End Get
        End Property

        Public ReadOnly Property OrderItemNoteColumn() As DataColumn
            Get
                Return Me.columnOrderItemNote
            End Get
        End Property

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

        Public ReadOnly Property OrderNoColumn() As DataColumn
            Get
                Return Me.columnOrderNo
            End Get
        End Property

        Public ReadOnly Property OrderedDateColumn() As DataColumn
            Get
                Return Me.columnOrderedDate
            End Get
        End Property

        ''' <summary>
        ''' The cast always succeeds for rows created by this table, because NewRowFromBuilder
        ''' produces OrdersDetailsRow instances. An index outside 0 to Count - 1 makes Rows throw.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' The row should come from NewOrdersDetailsRow on this same table. Rows.Add rejects a row
        ''' that belongs to another table or that was already added.
        ''' </summary>
        Public Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The enumerator yields the table's rows, which are OrdersDetailsRow objects. That lets
        ''' For Each declare its variable with the typed row class.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' As with the DataSet, the base clone copies columns but leaves the cached column fields
        ''' unset on the copy. InitVars rebinds them to the copy's own columns so typed row access
        ''' works on it.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' A name lookup in Columns returns Nothing when no column has that name. If a table lacks
        ''' one of these thirteen columns, the matching field is left Nothing rather than causing an
        ''' error here.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
            Me.columnItemUnitPrice = MyBase.Columns("ItemUnitPrice")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
            Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
            Me.columnPriceChangeReason = MyBase.Columns("PriceChangeReason")
            Me.columnOrderItemNote = MyBase.Columns("OrderItemNote")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
        End Sub

        ''' <summary>
        ''' Every column follows the same pattern. An empty expression makes it a stored column
        ''' rather than a computed one. MappingType.Element writes it as a child element in XML.
        ''' AllowDBNull permits missing values, DefaultValue DBNull leaves a new row's value unset
        ''' until assigned, and Caption is the display heading.
        ''' </summary>
        Private Sub InitClass()
            Me.columnProductID = New DataColumn("ProductID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnProductID.AllowDBNull = True
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductID)
            ' Text columns are String typed. A DBNull here still throws on typed read rather than
            ' returning an empty string.
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.AllowDBNull = True
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPLUCode)
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductDescription.AllowDBNull = True
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductDescription)
            ' Quantity, price and weight columns are Decimal, so values keep exact decimal digits
            ' rather than binary floating-point rounding.
            Me.columnItemQuantity = New DataColumn("ItemQuantity", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnItemQuantity.AllowDBNull = True
            Me.columnItemQuantity.Caption = "Item Quantity"
            Me.columnItemQuantity.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnItemQuantity)
            Me.columnItemUnitPrice = New DataColumn("ItemUnitPrice", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnItemUnitPrice.AllowDBNull = True
            Me.columnItemUnitPrice.Caption = "Item Unit Price"
            Me.columnItemUnitPrice.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnItemUnitPrice)
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderItemWeight.AllowDBNull = True
            Me.columnOrderItemWeight.Caption = "Order Item Weight"
            Me.columnOrderItemWeight.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderItemWeight)
            ' OrderItemQuantity is a separate Decimal column from ItemQuantity, and the two are
            ' read and written independently.
            Me.columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderItemQuantity.AllowDBNull = True
            Me.columnOrderItemQuantity.Caption = "Order Item Quantity"
            Me.columnOrderItemQuantity.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderItemQuantity)
            Me.columnPriceChangeReason = New DataColumn("PriceChangeReason", GetType(String), "", System.Data.MappingType.Element)
            Me.columnPriceChangeReason.AllowDBNull = True
            Me.columnPriceChangeReason.Caption = "Price Change Reason"
            Me.columnPriceChangeReason.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnPriceChangeReason)
            Me.columnOrderItemNote = New DataColumn("OrderItemNote", GetType(String), "", System.Data.MappingType.Element)
            Me.columnOrderItemNote.AllowDBNull = True
            Me.columnOrderItemNote.Caption = "Order Item Note"
            Me.columnOrderItemNote.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderItemNote)
            ' CompanyID is an Integer column like ProductID; each row carries its own company
            ' fields.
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
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(String), "", System.Data.MappingType.Element)
            Me.columnOrderNo.AllowDBNull = True
            Me.columnOrderNo.Caption = "Order No"
            Me.columnOrderNo.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderNo)
            ' OrderedDate holds a Date. With DefaultValue DBNull, a new row has no date rather
            ' than a minimum date value.
            Me.columnOrderedDate = New DataColumn("OrderedDate", GetType(Date), "", System.Data.MappingType.Element)
            Me.columnOrderedDate.AllowDBNull = True
            Me.columnOrderedDate.Caption = "Ordered Date"
            Me.columnOrderedDate.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderedDate)
        End Sub

        ''' <summary>
        ''' Returns a detached row with every column at DBNull. The row only joins the table once it
        ''' is passed to AddOrdersDetailsRow.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Return CType(Me.NewRow, OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' This override makes NewRow, and rows created while the table is loaded, come out as
        ''' OrdersDetailsRow. Without it the casts in Item and NewOrdersDetailsRow would fail.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' Reports the row class to the base DataTable, so the rows it creates are
        ''' OrdersDetailsRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function
    End Class

    ''' <summary>
    ''' Row class with, for each of the thirteen columns, a typed property, an IsXNull test and a
    ''' SetXNull method. Callers are expected to test IsXNull before reading, because a typed read
    ''' of a DBNull throws.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' The owning table, cached so each accessor can reach its column object directly.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        ''' <summary>
        ''' The builder ties the row to the table that created it, so Me.Table is an
        ''' OrdersDetailsDataTable and the cast holds.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        ''' <summary>
        ''' The getter casts the stored value to Integer. A DBNull cannot convert, so the
        ''' InvalidCastException is rethrown as StrongTypingException with the original as inner
        ''' exception. For example, a row fresh from NewOrdersDetailsRow has IsProductIDNull True,
        ''' and reading ProductID throws.
        ''' </summary>
        Public Property ProductID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.ProductIDColumn), Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' The typed setter cannot store a missing value; SetProductIDNull is the way to
                ' clear it.
                Me(Me.tableOrdersDetails.ProductIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True when the stored value is DBNull, the state of every column in a new row until it is
        ''' assigned.
        ''' </summary>
        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductIDColumn)
        End Function

        Public Sub SetProductIDNull()
            Me(Me.tableOrdersDetails.ProductIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Reading a DBNull here throws StrongTypingException rather than returning Nothing or an
        ''' empty string.
        ''' </summary>
        Public Property ProductPLUCode() As String
            Get
                Try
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

        ''' <summary>
        ''' Like the other string properties, a missing description must be detected with
        ''' IsProductDescriptionNull before reading.
        ''' </summary>
        Public Property ProductDescription() As String
            Get
                Try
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

        ''' <summary>
        ''' Decimal getter following the same rule: DBNull becomes StrongTypingException, so check
        ''' IsItemQuantityNull first.
        ''' </summary>
        Public Property ItemQuantity() As Decimal
            Get
                Try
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

        ''' <summary>
        ''' A missing unit price throws on read rather than yielding zero, so zero and absent stay
        ''' distinguishable.
        ''' </summary>
        Public Property ItemUnitPrice() As Decimal
            Get
                Try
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

        ''' <summary>
        ''' Weight follows the same Decimal pattern, and SetOrderItemWeightNull restores the missing
        ''' state.
        ''' </summary>
        Public Property OrderItemWeight() As Decimal
            Get
                Try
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

        ''' <summary>
        ''' The reason text is read with the same DBNull check as the other strings.
        ''' </summary>
        Public Property PriceChangeReason() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.PriceChangeReasonColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value PriceChangeReason because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.PriceChangeReasonColumn) = Value
            End Set
        End Property

        Public Function IsPriceChangeReasonNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.PriceChangeReasonColumn)
        End Function

        Public Sub SetPriceChangeReasonNull()
            Me(Me.tableOrdersDetails.PriceChangeReasonColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A note that was never set throws on read, so display code should test
        ''' IsOrderItemNoteNull.
        ''' </summary>
        Public Property OrderItemNote() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderItemNoteColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderItemNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.OrderItemNoteColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemNoteNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemNoteColumn)
        End Function

        Public Sub SetOrderItemNoteNull()
            Me(Me.tableOrdersDetails.OrderItemNoteColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer getter and setter as for ProductID; a DBNull CompanyID throws
        ''' StrongTypingException on read.
        ''' </summary>
        Public Property CompanyID() As Integer
            Get
                Try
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
            Return Me.IsNull(Me.tableOrdersDetails.CompanyIDColumn)
        End Function

        Public Sub SetCompanyIDNull()
            Me(Me.tableOrdersDetails.CompanyIDColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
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

        ''' <summary>
        ''' OrderNo is stored as text, not a number, so any leading zeros or letters are kept as
        ''' written.
        ''' </summary>
        Public Property OrderNo() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderNoColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.OrderNoColumn) = Value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            Me(Me.tableOrdersDetails.OrderNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Date getter: a missing OrderedDate throws StrongTypingException instead of returning a
        ''' default Date, so IsOrderedDateNull must be checked first.
        ''' </summary>
        Public Property OrderedDate() As Date
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.OrderedDateColumn), Date)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableOrdersDetails.OrderedDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderedDateColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull back into the column, after which IsOrderedDateNull returns True and the
        ''' getter throws again.
        ''' </summary>
        Public Sub SetOrderedDateNull()
            Me(Me.tableOrdersDetails.OrderedDateColumn) = System.Convert.DBNull
        End Sub
    End Class
End Class
