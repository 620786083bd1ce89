Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the OrdersDetails rows that DailyCallsOrderDetailsViewDataAdapter
''' reads: one order's lines with their product, type and packaging, and each line's total
''' price. Read only.
''' </summary>
<Serializable()> _
Public Class DailyCallsOrderDetailsViewDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the typed table held in Tables. InitClass sets it, and InitVars resets
    ''' it after a merge or clone. It is Nothing when the set was rebuilt from data that had no
    ''' OrdersDetails table.
    ''' </summary>
    Private tableOrdersDetails As OrdersDetailsDataTable

    ''' <summary>
    ''' Returns the cached field rather than looking the table up in Tables. Any path that swaps the
    ''' table must therefore call InitVars, or this property keeps pointing at the old table.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As OrdersDetailsDataTable
        Get
            Return tableOrdersDetails
        End Get
    End Property

    ''' <summary>
    ''' A new set starts with its schema already built: one empty OrdersDetails table with all
    ''' thirteen columns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Serializes the current schema, including the typed table's columns and the extended
    ''' properties, into an in-memory stream. It then parses that text back into an XmlSchema
    ''' object.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        ' The writer gets no encoding, so XmlTextWriter falls back to UTF-8.
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewound so the schema reader starts at the first byte written.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' XML deserialization path. The XML is first read into a plain DataSet so that ReadFrom can
    ''' rebuild the typed table from it, instead of reading straight into this instance.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the current table, so the incoming XML replaces the contents.
        Reset()
        ' The plain set takes both schema and rows from the XML, so columns unknown to InitClass
        ' survive into the merge.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' After ReadFrom, OrdersDetails is Nothing if the XML held no table of that name.
        ReadFrom(ds)
    End Sub

    ''' <summary>
    ''' Binary/runtime serialization constructor. It does not chain to the parameterless
    ''' constructor, so InitClass runs only on the branch that has no stored schema.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The stored schema string is read back under the key "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With a stored schema the typed table is rebuilt from it; otherwise the default one is built.
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here; the string holds no rows, so ReadFrom merges an empty
            ' table.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ReadFrom(ds)
        Else
            Me.InitClass()
        End If
        ' Runs last so the rows load into a table whose schema already exists.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' The typed table is added empty before the Merge, so the merged rows land in it; InitVars
    ''' then binds the typed fields to the merged columns.
    ''' </summary>
    Private Sub ReadFrom(ByVal ds As DataSet)
        ' The typed table is created only when the incoming set has a table with exactly this
        ' name. Otherwise no typed table is added, and the later Merge brings in whatever tables
        ' the source has as plain DataTables.
        If (Not ds.Tables("OrdersDetails") Is Nothing) Then
            ' The constructor copies only table-level settings, and the typed table starts with no
            ' columns. Merge then fills it, and MissingSchemaAction.Add supplies the columns.
            Me.Tables.Add(New OrdersDetailsDataTable(ds.Tables("OrdersDetails")))
        End If
        ' Set-level settings are copied before the Merge so that the merged rows are compared and
        ' stored under the source's case rules and locale.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        ' EnforceConstraints is copied too, so constraints in the source are checked, or not
        ' checked, the same way here.
        Me.EnforceConstraints = ds.EnforceConstraints
        ' preserveChanges is False, so incoming values replace any current values for matching
        ' rows. MissingSchemaAction.Add adds any column or table missing here instead of dropping
        ' it.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' This must come after the Merge: only then do the columns exist that the table's InitVars
        ' looks up by name.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Builds the default schema used by the parameterless constructor and by the serialization
    ''' constructor when no schema was stored.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "DailyCallsOrderDetailsViewDataSet"
        Me.Namespace = "http://www.tempuri.org/DailyCallsOrderDetailsView"
        ' The field and the Tables entry are the same object here, so OrdersDetails is ready
        ' without InitVars.
        Me.tableOrdersDetails = New OrdersDetailsDataTable()
        Me.Tables.Add(Me.tableOrdersDetails)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "DailyCallsOrderDetailsViewDataAdapter")
        ' These entries are string metadata only. They change neither columns nor rows, but they
        ' are written out with the schema, for example by GetSchemaSerializable.
        Me.ExtendedProperties.Add("DataSetName", "DailyCallsOrderDetailsViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IDailyCallsOrderDetailsViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "DailyCallsOrderDetailsView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "OrdersDetails")
    End Sub

    ''' <summary>
    ''' InitVars points the clone's typed fields at its own table, not at this instance's.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        ' The cast holds because the base Clone creates an instance of the runtime type. The clone
        ' copies the schema only, not the rows.
        Dim cln As DailyCallsOrderDetailsViewDataSet = CType(MyBase.Clone, DailyCallsOrderDetailsViewDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Rebinds the set's typed field, then the table's column fields. It is called after every
    ''' operation that can replace the table object.
    ''' </summary>
    Friend Sub InitVars()
        ' Nothing when the set holds no OrdersDetails table.
        Me.tableOrdersDetails = CType(MyBase.Tables("OrdersDetails"), OrdersDetailsDataTable)
        If (Not Me.tableOrdersDetails Is Nothing) Then
            ' Skipped when the table is absent, so the set stays usable without OrdersDetails; the
            ' OrdersDetails property then returns Nothing.
            Me.tableOrdersDetails.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps designers from writing out the Tables collection.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The set defines no relations, and designers are likewise told not to persist the Relations
    ''' collection.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Designer hook for the OrdersDetails property, matched to it by name. It returns False, so
    ''' designers do not persist the property, regardless of its DesignerSerializationVisibility
    ''' attribute.
    ''' </summary>
    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed OrdersDetails view table. ItemTotalPrice is always set by the adapter; the other
    ''' columns take DBNull for a null field.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Column fields cache the table's DataColumn objects so that the row accessors avoid name
        ''' lookups. InitClass creates them, and InitVars finds them again by name.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnProductID As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductEANBarcode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnCyhperType As DataColumn
        Private columnProductType As DataColumn
        Private columnProductPackaging As DataColumn
        Private columnOrderItemType As DataColumn
        Private columnItemUnitPrice As DataColumn
        Private columnItemQuantity As DataColumn
        Private columnItemTotalPrice As DataColumn
        Private columnOrderItemWeight As DataColumn

        ''' <summary>
        ''' The table name "OrdersDetails" is the key that the set's InitVars and ReadFrom use to
        ''' find this table.
        ''' </summary>
        Friend Sub New()
            MyBase.New("OrdersDetails")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows from the stream. InitVars then points the
        ''' column fields at those restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge. The
        ''' table must belong to a DataSet, whose settings are compared.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' The source's name is kept so that the set can find the table under it after the
            ' Merge.
            MyBase.New(table.TableName)
            ' Each setting is copied only when it differs from the source set. For example, a
            ' table with CaseSensitive True in a set with False gets True here; an equal value is
            ' left unset, and the table follows this set's own setting.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name, e.g. "en-US" against "fr-FR".
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied unconditionally, because
            ' they have no set-level counterpart.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Counts every entry in Rows. This includes rows marked Deleted, which stay in the
        ''' collection until AcceptChanges.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column property returns the cached field. It is Nothing if InitVars ran on a table
        ''' that lacks a column of that name.
        ''' </summary>
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return columnOrderID
            End Get
        End Property

        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return columnProductID
            End Get
        End Property

        Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
            Get
                Return columnProductPLUCode
            End Get
        End Property

        Public ReadOnly Property ProductEANBarcodeColumn() As DataColumn
            Get
                Return columnProductEANBarcode
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return columnProductDescription
            End Get
        End Property

        Public ReadOnly Property CyhperTypeColumn() As DataColumn
            Get
                Return columnCyhperType
            End Get
        End Property

        Public ReadOnly Property ProductTypeColumn() As DataColumn
            Get
                Return columnProductType
            End Get
        End Property

        Public ReadOnly Property ProductPackagingColumn() As DataColumn
            Get
                Return columnProductPackaging
            End Get
        End Property

        Public ReadOnly Property OrderItemTypeColumn() As DataColumn
            Get
                Return columnOrderItemType
            End Get
        End Property

        Public ReadOnly Property ItemUnitPriceColumn() As DataColumn
            Get
                Return columnItemUnitPrice
            End Get
        End Property

        Public ReadOnly Property ItemQuantityColumn() As DataColumn
            Get
                Return columnItemQuantity
            End Get
        End Property

        Public ReadOnly Property ItemTotalPriceColumn() As DataColumn
            Get
                Return columnItemTotalPrice
            End Get
        End Property

        Public ReadOnly Property OrderItemWeightColumn() As DataColumn
            Get
                Return columnOrderItemWeight
            End Get
        End Property

        ''' <summary>
        ''' Indexes by position in Rows. An index outside 0 to Count−1 throws
        ''' IndexOutOfRangeException. The cast holds because NewRowFromBuilder makes every row of
        ''' this table an OrdersDetailsRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersDetailsRow
            Get
                Return CType(Me.Rows(index), OrdersDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' These four events are raised from the On* overrides below, after the base DataTable
        ''' events.
        ''' </summary>
        Public Event OrdersDetailsRowChanged As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowChanging As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleted As OrdersDetailsRowChangeEventHandler
        Public Event OrdersDetailsRowDeleting As OrdersDetailsRowChangeEventHandler

        ''' <summary>
        ''' The row must come from this table's NewOrdersDetailsRow and be detached. Adding a row
        ''' that already belongs to a table throws ArgumentException.
        ''' </summary>
        Public Overloads Sub AddOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' All thirteen parameters are non-nullable value or string types. A Nothing string is
        ''' stored as DBNull, so only the string columns can end up null through this overload.
        ''' </summary>
        Public Overloads Function AddOrdersDetailsRow(ByVal orderID As Integer, ByVal productID As Integer, ByVal productPLUCode As String, ByVal productEANBarcode As Long, ByVal productDescription As String, ByVal cyhperType As String, ByVal productType As String, ByVal productPackaging As String, ByVal orderItemType As String, ByVal itemUnitPrice As Decimal, ByVal itemQuantity As Decimal, ByVal itemTotalPrice As Decimal, ByVal orderItemWeight As Decimal) As OrdersDetailsRow
            ' NewRow goes through NewRowFromBuilder, which makes this cast always succeed.
            Dim rowOrdersDetailsRow As OrdersDetailsRow = CType(Me.NewRow, OrdersDetailsRow)
            rowOrdersDetailsRow("OrderID") = orderID
            rowOrdersDetailsRow("ProductID") = productID
            ' A string longer than the column's MaxLength, here 16 characters, throws
            ' ArgumentException on assignment, before the row is added.
            rowOrdersDetailsRow("ProductPLUCode") = productPLUCode
            rowOrdersDetailsRow("ProductEANBarcode") = productEANBarcode
            rowOrdersDetailsRow("ProductDescription") = productDescription
            rowOrdersDetailsRow("CyhperType") = cyhperType
            rowOrdersDetailsRow("ProductType") = productType
            rowOrdersDetailsRow("ProductPackaging") = productPackaging
            rowOrdersDetailsRow("OrderItemType") = orderItemType
            rowOrdersDetailsRow("ItemUnitPrice") = itemUnitPrice
            rowOrdersDetailsRow("ItemQuantity") = itemQuantity
            ' Stored as given and not checked against the other values. Unit price 2.50 with
            ' quantity 4 can be stored alongside a total other than 10.00.
            rowOrdersDetailsRow("ItemTotalPrice") = itemTotalPrice
            rowOrdersDetailsRow("OrderItemWeight") = orderItemWeight
            ' Adding the row raises RowChanging and RowChanged with DataRowAction.Add. The typed
            ' events fire through the overrides below.
            Me.Rows.Add(rowOrdersDetailsRow)
            Return rowOrdersDetailsRow
        End Function

        ''' <summary>
        ''' Enumerates the raw row collection, so For Each yields rows as Object. Deleted rows are
        ''' included.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' Like the set's Clone, this rebinds the column fields to the clone's own columns. The
        ''' clone holds no rows.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As OrdersDetailsDataTable = CType(MyBase.Clone, OrdersDetailsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base Clone and Copy call this to create the new table. This is why the cast in Clone
        ''' holds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New OrdersDetailsDataTable()
        End Function

        ''' <summary>
        ''' Must run after any change of column objects (deserialization, merge, clone). Otherwise
        ''' the row accessors read through stale or Nothing columns.
        ''' </summary>
        Friend Sub InitVars()
            ' Columns are found by name; these strings must match those in InitClass.
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductEANBarcode = MyBase.Columns("ProductEANBarcode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnCyhperType = MyBase.Columns("CyhperType")
            Me.columnProductType = MyBase.Columns("ProductType")
            Me.columnProductPackaging = MyBase.Columns("ProductPackaging")
            Me.columnOrderItemType = MyBase.Columns("OrderItemType")
            Me.columnItemUnitPrice = MyBase.Columns("ItemUnitPrice")
            Me.columnItemQuantity = MyBase.Columns("ItemQuantity")
            Me.columnItemTotalPrice = MyBase.Columns("ItemTotalPrice")
            Me.columnOrderItemWeight = MyBase.Columns("OrderItemWeight")
        End Sub

        ''' <summary>
        ''' Defines the thirteen columns in order, which fixes their ordinals. Every DefaultValue is
        ''' DBNull, so a column left unset in a new row reads as null and its typed getter throws.
        ''' </summary>
        Public Sub InitClass()
            ' The empty expression makes each column a stored column, not a computed one.
            ' MappingType.Element writes each value as a child element in XML.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            Me.columnOrderID.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderID)
            Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", MappingType.Element)
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnProductID)
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(System.String), "", MappingType.Element)
            Me.columnProductPLUCode.Caption = "PLU Code"
            ' MaxLength applies only to string columns. It is enforced whenever a value is
            ' assigned, whether through the typed setter or by column name.
            Me.columnProductPLUCode.MaxLength = 16
            Me.columnProductPLUCode.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnProductPLUCode)
            ' Int64 holds the whole barcode number as an integer, so any leading zeros of the
            ' printed code are not kept.
            Me.columnProductEANBarcode = New DataColumn("ProductEANBarcode", GetType(System.Int64), "", MappingType.Element)
            Me.columnProductEANBarcode.Caption = "EAN Barcode"
            Me.columnProductEANBarcode.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnProductEANBarcode)
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(System.String), "", MappingType.Element)
            Me.columnProductDescription.Caption = "Product"
            Me.columnProductDescription.MaxLength = 500
            Me.columnProductDescription.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnProductDescription)
            Me.columnCyhperType = New DataColumn("CyhperType", GetType(System.String), "", MappingType.Element)
            Me.columnCyhperType.Caption = "Cypher Type"
            Me.columnCyhperType.MaxLength = 20
            Me.columnCyhperType.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCyhperType)
            Me.columnProductType = New DataColumn("ProductType", GetType(System.String), "", MappingType.Element)
            Me.columnProductType.Caption = "Product Type"
            Me.columnProductType.MaxLength = 50
            Me.columnProductType.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnProductType)
            Me.columnProductPackaging = New DataColumn("ProductPackaging", GetType(System.String), "", MappingType.Element)
            Me.columnProductPackaging.Caption = "Packaging"
            Me.columnProductPackaging.MaxLength = 50
            Me.columnProductPackaging.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnProductPackaging)
            Me.columnOrderItemType = New DataColumn("OrderItemType", GetType(System.String), "", MappingType.Element)
            Me.columnOrderItemType.Caption = "Item Type"
            Me.columnOrderItemType.MaxLength = 50
            Me.columnOrderItemType.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderItemType)
            ' The money, quantity and weight columns are Decimal, so sums of values such as 0.1 +
            ' 0.2 come out exactly 0.3.
            Me.columnItemUnitPrice = New DataColumn("ItemUnitPrice", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemUnitPrice.Caption = "Unit Price"
            Me.columnItemUnitPrice.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnItemUnitPrice)
            Me.columnItemQuantity = New DataColumn("ItemQuantity", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemQuantity.Caption = "Item Quantity"
            Me.columnItemQuantity.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnItemQuantity)
            ' ItemTotalPrice is an ordinary stored column. Nothing here derives it from unit price
            ' and quantity; it holds whatever value was assigned.
            Me.columnItemTotalPrice = New DataColumn("ItemTotalPrice", GetType(System.Decimal), "", MappingType.Element)
            Me.columnItemTotalPrice.Caption = "Total Price"
            Me.columnItemTotalPrice.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnItemTotalPrice)
            Me.columnOrderItemWeight = New DataColumn("OrderItemWeight", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderItemWeight.Caption = "Weight"
            Me.columnOrderItemWeight.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderItemWeight)
        End Sub

        ''' <summary>
        ''' Returns a detached row whose columns are all DBNull. It stays outside Rows until
        ''' AddOrdersDetailsRow adds it.
        ''' </summary>
        Public Function NewOrdersDetailsRow() As OrdersDetailsRow
            Return CType(Me.NewRow, OrdersDetailsRow)
        End Function

        ''' <summary>
        ''' The hook that makes every row created by this table, including rows from Merge or
        ''' loading, an OrdersDetailsRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersDetailsRow(builder)
        End Function

        ''' <summary>
        ''' The base class uses this type when it builds row arrays, so arrays returned by Select
        ''' hold OrdersDetailsRow elements.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersDetailsRow)
        End Function

        ' The base handler runs first; each typed event is raised only when it has subscribers.
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.OrdersDetailsRowChangedEvent Is Nothing) Then
                ' e.Action tells handlers whether the change was an Add, Change, Commit, Rollback
                ' and so on.
                RaiseEvent OrdersDetailsRowChanged(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' RowChanging fires before the new values are committed, so an exception from any handler
        ''' stops the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.OrdersDetailsRowChangingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowChanging(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' RowDeleted fires after the row is marked Deleted. The row stays in Rows until
        ''' AcceptChanges removes it.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.OrdersDetailsRowDeletedEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleted(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' RowDeleting fires while the row still holds its values, so handlers can read its fields.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.OrdersDetailsRowDeletingEvent Is Nothing) Then
                RaiseEvent OrdersDetailsRowDeleting(Me, New OrdersDetailsRowChangeEvent(CType(e.Row, OrdersDetailsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and drops it from Rows at once, with no pending Deleted
        ''' state to commit. A row not in this table throws ArgumentException.
        ''' </summary>
        Public Sub RemoveOrdersDetailsRow(ByVal row As OrdersDetailsRow)
            Me.Rows.Remove(row)
        End Sub
    End Class


    ''' <summary>
    ''' Typed row; a getter throws StrongTypingException on DBNull, so check IsXNull first.
    ''' </summary>
    Public Class OrdersDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' Owning table, cached once at creation. The getters reach each column through its typed
        ''' column field, not by name.
        ''' </summary>
        Private tableOrdersDetails As OrdersDetailsDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Me.Table is this table's owner. The cast holds because only
            ' OrdersDetailsDataTable.NewRowFromBuilder creates these rows.
            Me.tableOrdersDetails = CType(Me.Table, OrdersDetailsDataTable)
        End Sub

        ''' <summary>
        ''' Each getter casts the stored object. A DBNull value makes the cast throw
        ''' InvalidCastException, which is rethrown as StrongTypingException with the original as
        ''' inner exception. Example: reading OrderID from a fresh NewOrdersDetailsRow throws until
        ''' a value is set.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Setting a value on a row already in the table raises the row change events. On a
                ' detached row it only stores the value.
                MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Call this before reading OrderID. It returns True for DBNull, which is also the value of
        ''' a new row.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderIDColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull directly, bypassing the Integer setter, because an Integer cannot hold a
        ''' null.
        ''' </summary>
        Public Sub SetOrderIDNull()
            MyBase.Item(Me.tableOrdersDetails.OrderIDColumn) = Convert.DBNull
        End Sub

        Public Property ProductID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrdersDetails.ProductIDColumn) = Value
            End Set
        End Property

        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductIDColumn)
        End Function

        Public Sub SetProductIDNull()
            MyBase.Item(Me.tableOrdersDetails.ProductIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Reading through this getter fails only when the stored value is DBNull; the setter
        ''' rejects values longer than 16 characters.
        ''' </summary>
        Public Property ProductPLUCode() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductPLUCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductPLUCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPLUCodeColumn)
        End Function

        Public Sub SetProductPLUCodeNull()
            MyBase.Item(Me.tableOrdersDetails.ProductPLUCodeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The getter returns the value as a Long. A DBNull value still throws
        ''' StrongTypingException, as with the other columns.
        ''' </summary>
        Public Property ProductEANBarcode() As Long
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductEANBarcodeColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductEANBarcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                MyBase.Item(Me.tableOrdersDetails.ProductEANBarcodeColumn) = Value
            End Set
        End Property

        Public Function IsProductEANBarcodeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductEANBarcodeColumn)
        End Function

        Public Sub SetProductEANBarcodeNull()
            MyBase.Item(Me.tableOrdersDetails.ProductEANBarcodeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Description values are limited to 500 characters by the column.
        ''' </summary>
        Public Property ProductDescription() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            MyBase.Item(Me.tableOrdersDetails.ProductDescriptionColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Values of this column are limited to 20 characters.
        ''' </summary>
        Public Property CyhperType() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.CyhperTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CyhperType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.CyhperTypeColumn) = Value
            End Set
        End Property

        Public Function IsCyhperTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.CyhperTypeColumn)
        End Function

        Public Sub SetCyhperTypeNull()
            MyBase.Item(Me.tableOrdersDetails.CyhperTypeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' ProductType, ProductPackaging and OrderItemType share a 50-character limit.
        ''' </summary>
        Public Property ProductType() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductTypeColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductTypeColumn)
        End Function

        Public Sub SetProductTypeNull()
            MyBase.Item(Me.tableOrdersDetails.ProductTypeColumn) = Convert.DBNull
        End Sub

        Public Property ProductPackaging() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ProductPackagingColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductPackaging because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.ProductPackagingColumn) = Value
            End Set
        End Property

        Public Function IsProductPackagingNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ProductPackagingColumn)
        End Function

        Public Sub SetProductPackagingNull()
            MyBase.Item(Me.tableOrdersDetails.ProductPackagingColumn) = Convert.DBNull
        End Sub

        Public Property OrderItemType() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemTypeNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemTypeColumn)
        End Function

        Public Sub SetOrderItemTypeNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemTypeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' ItemUnitPrice, ItemQuantity, ItemTotalPrice and OrderItemWeight are independent columns.
        ''' Setting one does not update any other.
        ''' </summary>
        Public Property ItemUnitPrice() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemUnitPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn) = Value
            End Set
        End Property

        Public Function IsItemUnitPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemUnitPriceColumn)
        End Function

        Public Sub SetItemUnitPriceNull()
            MyBase.Item(Me.tableOrdersDetails.ItemUnitPriceColumn) = Convert.DBNull
        End Sub

        Public Property ItemQuantity() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemQuantity because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn) = Value
            End Set
        End Property

        Public Function IsItemQuantityNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemQuantityColumn)
        End Function

        Public Sub SetItemQuantityNull()
            MyBase.Item(Me.tableOrdersDetails.ItemQuantityColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The total is read back exactly as stored, not computed from ItemUnitPrice and
        ''' ItemQuantity.
        ''' </summary>
        Public Property ItemTotalPrice() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.ItemTotalPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ItemTotalPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.ItemTotalPriceColumn) = Value
            End Set
        End Property

        Public Function IsItemTotalPriceNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.ItemTotalPriceColumn)
        End Function

        ''' <summary>
        ''' After this, ItemTotalPrice throws on read until a value is assigned again.
        ''' </summary>
        Public Sub SetItemTotalPriceNull()
            MyBase.Item(Me.tableOrdersDetails.ItemTotalPriceColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Weight is a separate Decimal; nothing here ties it to ItemQuantity.
        ''' </summary>
        Public Property OrderItemWeight() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderItemWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Value
            End Set
        End Property

        Public Function IsOrderItemWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrdersDetails.OrderItemWeightColumn)
        End Function

        ''' <summary>
        ''' This is the last of the thirteen null setters. The row then reads as null in
        ''' OrderItemWeight.
        ''' </summary>
        Public Sub SetOrderItemWeightNull()
            MyBase.Item(Me.tableOrdersDetails.OrderItemWeightColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class OrdersDetailsRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' The row and action are fixed at construction, and the read-only properties expose them.
        ''' </summary>
        Private eventRow As OrdersDetailsRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' The table builds one of these for each typed event, from the base event's row and
        ''' action.
        ''' </summary>
        Public Sub New(ByVal row As OrdersDetailsRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As OrdersDetailsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The DataRowAction comes from the base DataRowChangeEventArgs unchanged.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature shared by all four typed row events of OrdersDetailsDataTable.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsRowChangeEvent)

End Class
