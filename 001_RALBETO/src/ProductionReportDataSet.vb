''' <summary>
''' Rows that ProductionReportDataAdapter loads: one OrdersDetails table, every column nullable
''' because the adapter writes DBNull for each value the query returns as NULL. Written from the columns the adapter sets.
''' </summary>
<Serializable()> _
Public Class ProductionReportDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Typed handle to the only table. InitClass sets it when the DataSet is constructed, and
    ''' InitVars looks it up again by name, so it is Nothing only when Tables holds no table named
    ''' OrdersDetails.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' With Content visibility, designer serialization writes out the table's contents rather than
    ''' a reference to it. The property has no setter, so callers can fill the table but never
    ''' replace it.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            ' Returns the same instance held in Tables, so rows added through this property and
            ' rows added through Tables("OrdersDetails") end up in one table.
            Return Me.tableOrdersDetails
        End Get
    End Property

    Public Sub New()
        ' The base constructor leaves the DataSet with no tables; InitClass then adds the typed
        ' table, so OrdersDetails is non-Nothing as soon as New returns.
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Runs once per instance, from New. Calling it again on the same instance would throw at
    ''' Tables.Add, because a second table with the same name and namespace is rejected with a
    ''' DuplicateNameException.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName and Namespace name the root element and its XML namespace when the set is
        ' written or read as XML, for example through WriteXml, ReadXml or GetXml.
        Me.DataSetName = "ProductionReportDataSet"
        Me.Namespace = "http://www.tempuri.org/ProductionReport"
        Me.tableOrdersDetails = New OrdersDetailsDataTable
        Me.Tables.Add(Me.tableOrdersDetails)
        ' These are string key/value pairs stored in the DataSet's ExtendedProperties collection.
        ' Nothing in this file reads them back, so they matter only to code that looks them up by
        ' these exact keys; for example, ExtendedProperties("ObjectType") yields "DataProvider".
        Me.ExtendedProperties.Add("DataAdapterName", "ProductionReportDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "ProductionReportDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductionReportDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "ProductionReport")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    Public Overrides Function Clone() As System.Data.DataSet
        ' The CType succeeds because the base clone creates an instance of the runtime type,
        ' ProductionReportDataSet. The clone carries the table structure but none of the rows.
        Dim cln As ProductionReportDataSet = CType(MyBase.Clone, ProductionReportDataSet)
        ' The base clone does not set the typed fields, so they are rebound by table name.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Friend, so Clone and other code in the assembly can resync the typed field after the Tables
    ''' collection has been rebuilt. A name lookup that finds nothing returns Nothing, which the If
    ''' below tolerates. A table of that name that is not an OrdersDetailsDataTable makes the CType
    ''' throw InvalidCastException.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableOrdersDetails = CType(Me.Tables("OrdersDetails"), OrdersDetailsDataTable)
        If Not (Me.tableOrdersDetails Is Nothing) Then
            ' The table's column fields are rebound too, because every row accessor reads its
            ' column through them; without this step they would still point at columns of the
            ' source table.
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False tells the designer's code serializer not to persist the Tables
        ' collection, since the constructor already builds the OrdersDetails table itself.
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        ' Relations are skipped for the same reason; InitClass creates no DataRelation, so there
        ' is nothing to persist.
        Return False
    End Function

    ''' <summary>
    ''' Typed table named OrdersDetails with 24 nullable columns, which can be enumerated directly
    ''' over its rows. A fresh table gets its columns from InitClass; a cloned or deserialized table
    ''' gets its column fields rebound by name in InitVars.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Cached column references that every OrdersDetailsRow accessor reads, so a field access
        ''' needs no name search. Each must refer to a column of this same table instance, which
        ''' InitClass or InitVars guarantees.
        ''' </summary>
        Private columnProductPLUCode As DataColumn
        Private columnProductAccountingCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnProductTypeID As DataColumn
        Private columnProductType As DataColumn
        Private columnOrderItemType As DataColumn
        Private columnItemQuantity As DataColumn
        Private columnOrderItemQuantity As DataColumn
        Private columnOrderItemWeight As DataColumn
        Private columnProductCurrentQTY As DataColumn
        Private columnProductCurrentWeight As DataColumn
        Private columnOrderItemNote As DataColumn
        Private columnProductLocationDescription As DataColumn
        Private columnProductAreaDescription As DataColumn
        Private columnProductAreaSortOrder As DataColumn
        Private columnCompanyTypeID As DataColumn
        Private columnCompanyTypeDesc As DataColumn
        Private columnCompanyTruckRunNo As DataColumn
        Private columnCompanyDeliveryPriority As DataColumn
        Private columnCompanyID As DataColumn
        Private columnCompanyName As DataColumn
        Private columnOrderID As DataColumn
        Private columnOrderNo As DataColumn
        Private columnOrderInstructions As DataColumn

        ''' <summary>
        ''' Friend, so only code in this assembly, such as the enclosing DataSet's InitClass, can
        ''' create the table. Passing the name to MyBase.New fixes the TableName that the DataSet's
        ''' InitVars searches for later.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            Me.InitClass()
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization path: the base constructor restores the columns and rows from the
            ' stream. InitVars therefore only rebinds the fields by name; calling InitClass here
            ' would try to add the 24 columns a second time.
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                ' Counts every DataRow in Rows, including rows marked Deleted that AcceptChanges
                ' has not yet removed. An empty table gives 0.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column property returns the cached DataColumn, for example to pass to
        ''' DataRow.IsNull or to read its ColumnName and Ordinal. After Clone or deserialization it
        ''' is valid only because InitVars has run.
        ''' </summary>
        Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
            Get
                Return Me.columnProductPLUCode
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

        Public ReadOnly Property ProductTypeIDColumn() As DataColumn
            Get
                Return Me.columnProductTypeID
            End Get
        End Property

        Public ReadOnly Property ProductTypeColumn() As DataColumn
            Get
                Return Me.columnProductType
            End Get
        End Property

        Public ReadOnly Property OrderItemTypeColumn() As DataColumn
            Get
                Return Me.columnOrderItemType
            End Get
        End Property

        ''' <summary>
        ''' ItemQuantity and OrderItemQuantity (below) are separate Decimal columns. Each has its
        ''' own value and its own null state.
        ''' </summary>
        Public ReadOnly Property ItemQuantityColumn() As DataColumn
            Get
                Return Me.columnItemQuantity
            End Get
        End Property

        Public ReadOnly Property OrderItemQuantityColumn() As DataColumn
            Get
                Return Me.columnOrderItemQuantity
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightColumn() As DataColumn
            Get
                Return Me.columnOrderItemWeight
            End Get
        End Property

        Public ReadOnly Property ProductCurrentQTYColumn() As DataColumn
            Get
                Return Me.columnProductCurrentQTY
            End Get
        End Property

        Public ReadOnly Property ProductCurrentWeightColumn() As DataColumn
            Get
                Return Me.columnProductCurrentWeight
            End Get
        End Property

        Public ReadOnly Property OrderItemNoteColumn() As DataColumn
            Get
                Return Me.columnOrderItemNote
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

        ''' <summary>
        ''' ProductAreaSortOrder is an Integer column, so a DataView sorted on it compares
        ''' numerically: 2 comes before 10, whereas a String column would put "10" before "2".
        ''' </summary>
        Public ReadOnly Property ProductAreaSortOrderColumn() As DataColumn
            Get
                Return Me.columnProductAreaSortOrder
            End Get
        End Property

        ''' <summary>
        ''' CompanyTypeID is the only Short column, so it holds values from -32768 to 32767 only.
        ''' </summary>
        Public ReadOnly Property CompanyTypeIDColumn() As DataColumn
            Get
                Return Me.columnCompanyTypeID
            End Get
        End Property

        Public ReadOnly Property CompanyTypeDescColumn() As DataColumn
            Get
                Return Me.columnCompanyTypeDesc
            End Get
        End Property

        Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
            Get
                Return Me.columnCompanyTruckRunNo
            End Get
        End Property

        Public ReadOnly Property CompanyDeliveryPriorityColumn() As DataColumn
            Get
                Return Me.columnCompanyDeliveryPriority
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

        ''' <summary>
        ''' OrderID carries no unique constraint or primary key, so several rows can hold the same
        ''' OrderID; nothing in this table merges or rejects duplicates.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return Me.columnOrderID
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn() As DataColumn
            Get
                Return Me.columnOrderNo
            End Get
        End Property

        Public ReadOnly Property OrderInstructionsColumn() As DataColumn
            Get
                Return Me.columnOrderInstructions
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                ' Valid indexes run from 0 to Count - 1; any other index makes Rows throw
                ' IndexOutOfRangeException. The cast holds because NewRowFromBuilder builds every
                ' row as an OrdersDetailsRow. Reading fields of a row in the Deleted state throws
                ' DeletedRowInaccessibleException.
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        Public Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            ' Attaches a detached row created by NewOrdersDetailsRow on this table. Rows.Add
            ' rejects, with an ArgumentException, a row that is already in a table or that was
            ' created by a different table.
            Me.Rows.Add(row)
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Lets For Each run over the table itself. Items come back typed as Object, so callers
            ' cast each one to OrdersDetailsRow. Rows in the Deleted state are included.
            Return Me.Rows.GetEnumerator
        End Function

        Public Overrides Function Clone() As DataTable
            ' Copies the 24-column schema without any rows. The CType holds because the base
            ' creates an instance of this runtime type.
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            ' Points the column fields at the clone's own columns; otherwise they would still
            ' refer to the source table's columns, and rows of the clone would read through them.
            cln.InitVars()
            Return cln
        End Function

        Friend Sub InitVars()
            ' Looks each column up by the exact name used in InitClass. A name that is not found
            ' yields Nothing, so renaming a column in InitClass without changing it here leaves
            ' that field Nothing and its row accessors unusable.
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductAccountingCode = MyBase.Columns("ProductAccountingCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnProductTypeID = MyBase.Columns("ProductTypeID")
            Me.columnProductType = MyBase.Columns("ProductType")
            Me.columnOrderItemType = MyBase.Columns("OrderItemType")
            Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
            Me.columnOrderItemQuantity = MyBase.Columns("OrderItemQuantity")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
            Me.columnProductCurrentQTY = MyBase.Columns("ProductCurrentQTY")
            Me.columnProductCurrentWeight = MyBase.Columns("ProductCurrentWeight")
            Me.columnOrderItemNote = MyBase.Columns("OrderItemNote")
            Me.columnProductLocationDescription = MyBase.Columns("ProductLocationDescription")
            Me.columnProductAreaDescription = MyBase.Columns("ProductAreaDescription")
            Me.columnProductAreaSortOrder = MyBase.Columns("ProductAreaSortOrder")
            Me.columnCompanyTypeID = MyBase.Columns("CompanyTypeID")
            Me.columnCompanyTypeDesc = MyBase.Columns("CompanyTypeDesc")
            Me.columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
            Me.columnCompanyDeliveryPriority = MyBase.Columns("CompanyDeliveryPriority")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnOrderInstructions = MyBase.Columns("OrderInstructions")
        End Sub

        Private Sub InitClass()
            ' Columns are added in the order that gives them ordinals 0 to 23, and ItemArray and
            ' LoadDataRow rely on that order positionally. For example, ProductTypeID is ordinal 3
            ' and OrderInstructions is ordinal 23.
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(String), "", System.Data.MappingType.Element)
            ' Each column is a plain stored column (its expression is empty) and is written as an
            ' XML element. With a DBNull default, every field of a new row starts out null.
            Me.columnProductPLUCode.AllowDBNull = True
            ' Caption is display text only: a bound grid shows "Product PLU Code", but code must
            ' use the column name "ProductPLUCode".
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPLUCode)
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
            ' First numeric column. Because its row accessor returns a value type, a null cannot
            ' come back as Nothing, so the getter throws instead.
            Me.columnProductTypeID = New DataColumn("ProductTypeID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnProductTypeID.AllowDBNull = True
            Me.columnProductTypeID.Caption = "Product Type ID"
            Me.columnProductTypeID.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductTypeID)
            Me.columnProductType = New DataColumn("ProductType", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductType.AllowDBNull = True
            Me.columnProductType.Caption = "Product Type"
            Me.columnProductType.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductType)
            Me.columnOrderItemType = New DataColumn("OrderItemType", GetType(String), "", System.Data.MappingType.Element)
            Me.columnOrderItemType.AllowDBNull = True
            Me.columnOrderItemType.Caption = "Order Item Type"
            Me.columnOrderItemType.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderItemType)
            ' Decimal columns hold exact base-10 values, so 0.1 and 0.2 add up to exactly 0.3,
            ' without binary rounding.
            Me.columnItemQuantity = New DataColumn("ItemQuantity", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnItemQuantity.AllowDBNull = True
            Me.columnItemQuantity.Caption = "Item Quantity"
            Me.columnItemQuantity.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnItemQuantity)
            Me.columnOrderItemQuantity = New DataColumn("OrderItemQuantity", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderItemQuantity.AllowDBNull = True
            Me.columnOrderItemQuantity.Caption = "Order Item Quantity"
            Me.columnOrderItemQuantity.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderItemQuantity)
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnOrderItemWeight.AllowDBNull = True
            Me.columnOrderItemWeight.Caption = "Order Item Weight"
            Me.columnOrderItemWeight.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderItemWeight)
            Me.columnProductCurrentQTY = New DataColumn("ProductCurrentQTY", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnProductCurrentQTY.AllowDBNull = True
            Me.columnProductCurrentQTY.Caption = "Product Current QTY"
            Me.columnProductCurrentQTY.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductCurrentQTY)
            Me.columnProductCurrentWeight = New DataColumn("ProductCurrentWeight", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnProductCurrentWeight.AllowDBNull = True
            Me.columnProductCurrentWeight.Caption = "Product Current Weight"
            Me.columnProductCurrentWeight.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductCurrentWeight)
            Me.columnOrderItemNote = New DataColumn("OrderItemNote", GetType(String), "", System.Data.MappingType.Element)
            Me.columnOrderItemNote.AllowDBNull = True
            Me.columnOrderItemNote.Caption = "Order Item Note"
            Me.columnOrderItemNote.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderItemNote)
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
            Me.columnProductAreaSortOrder = New DataColumn("ProductAreaSortOrder", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnProductAreaSortOrder.AllowDBNull = True
            Me.columnProductAreaSortOrder.Caption = "Product Area Sort Order"
            Me.columnProductAreaSortOrder.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductAreaSortOrder)
            ' Typed as Short, so the row accessor converts to and from Int16; this differs from
            ' the other ID columns, which are Integer.
            Me.columnCompanyTypeID = New DataColumn("CompanyTypeID", GetType(Short), "", System.Data.MappingType.Element)
            Me.columnCompanyTypeID.AllowDBNull = True
            Me.columnCompanyTypeID.Caption = "Company Type ID"
            Me.columnCompanyTypeID.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnCompanyTypeID)
            Me.columnCompanyTypeDesc = New DataColumn("CompanyTypeDesc", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyTypeDesc.AllowDBNull = True
            Me.columnCompanyTypeDesc.Caption = "Company Type Desc"
            Me.columnCompanyTypeDesc.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnCompanyTypeDesc)
            Me.columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnCompanyTruckRunNo.AllowDBNull = True
            Me.columnCompanyTruckRunNo.Caption = "Company Truck Run No"
            Me.columnCompanyTruckRunNo.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnCompanyTruckRunNo)
            Me.columnCompanyDeliveryPriority = New DataColumn("CompanyDeliveryPriority", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnCompanyDeliveryPriority.AllowDBNull = True
            Me.columnCompanyDeliveryPriority.Caption = "Company Delivery Priority"
            Me.columnCompanyDeliveryPriority.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnCompanyDeliveryPriority)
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
            Me.columnOrderID = New DataColumn("OrderID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnOrderID.AllowDBNull = True
            Me.columnOrderID.Caption = "Order ID"
            Me.columnOrderID.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderID)
            ' OrderNo is text while OrderID is Integer, so comparisons and sorts on OrderNo are
            ' textual.
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(String), "", System.Data.MappingType.Element)
            Me.columnOrderNo.AllowDBNull = True
            Me.columnOrderNo.Caption = "Order No"
            Me.columnOrderNo.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderNo)
            Me.columnOrderInstructions = New DataColumn("OrderInstructions", GetType(String), "", System.Data.MappingType.Element)
            Me.columnOrderInstructions.AllowDBNull = True
            Me.columnOrderInstructions.Caption = "Order Instructions"
            Me.columnOrderInstructions.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnOrderInstructions)
        End Sub

        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            ' NewRow calls NewRowFromBuilder below, so this cast always succeeds. The row is
            ' detached, and not counted in Rows, until it is passed to AddOrdersDetailsRow; until
            ' then every field reads as DBNull.
            Return CType(Me.NewRow, OrdersDetailsRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' DataTable calls this for every row it creates, including rows created while a fill
            ' or load runs. Returning the typed row here is what makes every OrdersDetailsRow cast
            ' in this file valid.
            Return New OrdersDetailsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            ' Reports OrdersDetailsRow as the row type whenever DataTable needs the element type
            ' for arrays of rows.
            Return GetType(OrdersDetailsRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row. Each of the 24 columns gets a property that throws StrongTypingException on
    ''' DBNull, an Is...Null test and a Set...Null clearer. Callers must check Is...Null before
    ''' reading any field that may be null.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' The typed table is cached at construction, so the accessors reach the column fields
        ''' without casting Me.Table on every access.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already bound the row to the table that created it. Rows come only
            ' from NewRowFromBuilder, so the cast cannot fail.
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        Public Property ProductPLUCode() As String
            Get
                Try
                    ' In Visual Basic, CType of DBNull to String throws InvalidCastException; it
                    ' is caught and rethrown as StrongTypingException with the original as the
                    ' inner exception. A non-null stored string is returned as it is.
                    Return CType(Me(Me.tableOrdersDetails.ProductPLUCodeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Writes through the row indexer. Once the row belongs to the table, this moves
                ' its RowState from Unchanged to Modified; between BeginEdit and EndEdit the
                ' change stays a proposed value.
                Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            ' True when the stored value is DBNull. This is the test to make before the getter,
            ' for example If Not row.IsProductPLUCodeNull() Then code = row.ProductPLUCode.
            Return Me.IsNull(Me.tableOrdersDetails.ProductPLUCodeColumn)
        End Function

        Public Sub SetProductPLUCodeNull()
            ' Stores DBNull, which the column accepts because AllowDBNull is True. Afterwards
            ' IsProductPLUCodeNull returns True and the getter throws.
            Me(Me.tableOrdersDetails.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductAccountingCode() As String
            Get
                Try
                    ' Same null handling as ProductPLUCode: a DBNull value surfaces as
                    ' StrongTypingException, never as Nothing.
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

        Public Property ProductDescription() As String
            Get
                Try
                    ' A ProductDescription that is null on one row and set on another is told
                    ' apart only by IsProductDescriptionNull, never by catching the exception as a
                    ' normal path.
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

        Public Property ProductTypeID() As Integer
            Get
                Try
                    ' Unboxes the stored Int32. For DBNull the conversion throws, so a null
                    ' ProductTypeID is never reported as a default of 0.
                    Return CType(Me(Me.tableOrdersDetails.ProductTypeIDColumn), Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductTypeID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Assigning 0 stores a real 0; IsProductTypeIDNull stays False, so 0 and null
                ' remain distinct.
                Me(Me.tableOrdersDetails.ProductTypeIDColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductTypeIDColumn)
        End Function

        Public Sub SetProductTypeIDNull()
            ' Clearing to DBNull is the only way to mark the ID unknown, since the Integer setter
            ' cannot take Nothing as null.
            Me(Me.tableOrdersDetails.ProductTypeIDColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductType() As String
            Get
                Try
                    ' ProductType is stored separately from ProductTypeID; nothing in the row
                    ' keeps the two consistent, so either can be null while the other holds a
                    ' value.
                    Return CType(Me(Me.tableOrdersDetails.ProductTypeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.ProductTypeColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductTypeColumn)
        End Function

        Public Sub SetProductTypeNull()
            Me(Me.tableOrdersDetails.ProductTypeColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemType() As String
            Get
                Try
                    ' Same pattern as the other String getters; the exception message names
                    ' OrderItemType, which helps tell which field was null.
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

        Public Property ItemQuantity() As Decimal
            Get
                Try
                    ' Decimal values keep their scale; for example, a stored 12.50 comes back as
                    ' 12.50, not 12.5.
                    Return CType(Me(Me.tableOrdersDetails.ItemQuantityColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Takes a Decimal, so callers holding a Double must convert first, and the value
                ' is then held exactly.
                Me(Me.tableOrdersDetails.ItemQuantityColumn) = Value
            End Set
        End Property

        Public Function IsItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemQuantityColumn)
        End Function

        Public Sub SetItemQuantityNull()
            ' After this call IsItemQuantityNull returns True, and any code reading ItemQuantity
            ' must branch on that test first.
            Me(Me.tableOrdersDetails.ItemQuantityColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemQuantity() As Decimal
            Get
                Try
                    ' Read independently of ItemQuantity; a row can have OrderItemQuantity set
                    ' while ItemQuantity is DBNull.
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

        Public Property OrderItemWeight() As Decimal
            Get
                Try
                    ' OrderItemWeight is Decimal as well; a null weight throws here rather than
                    ' reading as 0.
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

        Public Property ProductCurrentQTY() As Decimal
            Get
                Try
                    ' ProductCurrentQTY is read per row; two rows for the same product each carry
                    ' their own copy of the value.
                    Return CType(Me(Me.tableOrdersDetails.ProductCurrentQTYColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductCurrentQTY because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.ProductCurrentQTYColumn) = Value
            End Set
        End Property

        Public Function IsProductCurrentQTYNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductCurrentQTYColumn)
        End Function

        Public Sub SetProductCurrentQTYNull()
            Me(Me.tableOrdersDetails.ProductCurrentQTYColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductCurrentWeight() As Decimal
            Get
                Try
                    ' Same Decimal null handling; test IsProductCurrentWeightNull before reading
                    ' the value.
                    Return CType(Me(Me.tableOrdersDetails.ProductCurrentWeightColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductCurrentWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.tableOrdersDetails.ProductCurrentWeightColumn) = Value
            End Set
        End Property

        Public Function IsProductCurrentWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductCurrentWeightColumn)
        End Function

        Public Sub SetProductCurrentWeightNull()
            Me(Me.tableOrdersDetails.ProductCurrentWeightColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderItemNote() As String
            Get
                Try
                    ' Text columns accept any string through the setter; the column type limits
                    ' only the type, not the length.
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

        Public Property ProductLocationDescription() As String
            Get
                Try
                    ' A null ProductLocationDescription throws here, so display code needs the
                    ' Is...Null check or a fallback text.
                    Return CType(Me(Me.tableOrdersDetails.ProductLocationDescriptionColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductLocationDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.ProductLocationDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductLocationDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductLocationDescriptionColumn)
        End Function

        Public Sub SetProductLocationDescriptionNull()
            Me(Me.tableOrdersDetails.ProductLocationDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductAreaDescription() As String
            Get
                Try
                    ' ProductAreaDescription and ProductAreaSortOrder are separate columns with
                    ' separate null states.
                    Return CType(Me(Me.tableOrdersDetails.ProductAreaDescriptionColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductAreaDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.ProductAreaDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductAreaDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductAreaDescriptionColumn)
        End Function

        Public Sub SetProductAreaDescriptionNull()
            Me(Me.tableOrdersDetails.ProductAreaDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductAreaSortOrder() As Integer
            Get
                Try
                    ' Code that sorts rows by reading this property must first check
                    ' IsProductAreaSortOrderNull, since a null throws instead of returning a
                    ' sortable number.
                    Return CType(Me(Me.tableOrdersDetails.ProductAreaSortOrderColumn), Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductAreaSortOrder because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableOrdersDetails.ProductAreaSortOrderColumn) = Value
            End Set
        End Property

        Public Function IsProductAreaSortOrderNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductAreaSortOrderColumn)
        End Function

        Public Sub SetProductAreaSortOrderNull()
            Me(Me.tableOrdersDetails.ProductAreaSortOrderColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyTypeID() As Short
            Get
                Try
                    ' Returns the stored Int16 as Short.
                    Return CType(Me(Me.tableOrdersDetails.CompanyTypeIDColumn), Short)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyTypeID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Short)
                ' The setter takes a Short, so a caller holding an Integer must convert it, and
                ' CShort(40000) throws OverflowException at that conversion.
                Me(Me.tableOrdersDetails.CompanyTypeIDColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTypeIDColumn)
        End Function

        Public Sub SetCompanyTypeIDNull()
            Me(Me.tableOrdersDetails.CompanyTypeIDColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyTypeDesc() As String
            Get
                Try
                    Return CType(Me(Me.tableOrdersDetails.CompanyTypeDescColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyTypeDesc because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.CompanyTypeDescColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTypeDescNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTypeDescColumn)
        End Function

        Public Sub SetCompanyTypeDescNull()
            Me(Me.tableOrdersDetails.CompanyTypeDescColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyTruckRunNo() As Integer
            Get
                Try
                    ' Integer getter; a null CompanyTruckRunNo throws rather than reading as run
                    ' 0.
                    Return CType(Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn), Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = Value
            End Set
        End Property

        Public Function IsCompanyTruckRunNoNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyTruckRunNoColumn)
        End Function

        Public Sub SetCompanyTruckRunNoNull()
            Me(Me.tableOrdersDetails.CompanyTruckRunNoColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyDeliveryPriority() As Integer
            Get
                Try
                    ' A null CompanyDeliveryPriority throws on read; callers that compare
                    ' priorities test IsCompanyDeliveryPriorityNull first.
                    Return CType(Me(Me.tableOrdersDetails.CompanyDeliveryPriorityColumn), Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyDeliveryPriority because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableOrdersDetails.CompanyDeliveryPriorityColumn) = Value
            End Set
        End Property

        Public Function IsCompanyDeliveryPriorityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CompanyDeliveryPriorityColumn)
        End Function

        Public Sub SetCompanyDeliveryPriorityNull()
            Me(Me.tableOrdersDetails.CompanyDeliveryPriorityColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyID() As Integer
            Get
                Try
                    ' Several rows can carry the same CompanyID; this row keeps its own copy of
                    ' CompanyName alongside it.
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
                    ' CompanyName is copied into each row; changing it on one row does not change
                    ' it on other rows with the same CompanyID.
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

        Public Property OrderID() As Integer
            Get
                Try
                    ' A null OrderID throws here; IsOrderIDNull is the test to use before grouping
                    ' rows by order.
                    Return CType(Me(Me.tableOrdersDetails.OrderIDColumn), Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableOrdersDetails.OrderIDColumn) = Value
            End Set
        End Property

        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function

        Public Sub SetOrderIDNull()
            Me(Me.tableOrdersDetails.OrderIDColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderNo() As String
            Get
                Try
                    ' OrderNo is returned exactly as stored, so leading zeros and text formatting
                    ' are kept.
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

        Public Property OrderInstructions() As String
            Get
                Try
                    ' Same String getter pattern; a null OrderInstructions is reported through
                    ' StrongTypingException.
                    Return CType(Me(Me.tableOrdersDetails.OrderInstructionsColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value OrderInstructions because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableOrdersDetails.OrderInstructionsColumn) = Value
            End Set
        End Property

        Public Function IsOrderInstructionsNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderInstructionsColumn)
        End Function

        Public Sub SetOrderInstructionsNull()
            ' Stores DBNull, so IsOrderInstructionsNull returns True; the change is tracked like
            ' any other edit to the row.
            Me(Me.tableOrdersDetails.OrderInstructionsColumn) = System.Convert.DBNull
        End Sub
    End Class
End Class
