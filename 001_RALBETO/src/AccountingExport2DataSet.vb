#Region " Imports "
Imports System
Imports System.Data
Imports System.Collections
Imports System.ComponentModel
Imports System.Runtime.Serialization
#End Region

#Region " AccountingExport2DataSet "
''' <summary>
''' Orders checked out in a date range for companies not marked 'Y' in CompanyCustomText5, one
''' row an order, with its weight and cost summed from its lines (AccountingExport2DataAdapter).
''' </summary>
<Serializable()> _
Public Class AccountingExport2DataSet
	Inherits DataSet
	''' <summary>
	''' Reference to the set's one typed table. InitClass sets it for a new set. InitVars sets it
	''' again after a clone, an XML read or deserialization, because those paths fill Tables without
	''' going through InitClass.
	''' </summary>
	Private tableOrders As OrdersDataTable
	'-----------------------------------------------------------------------
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property Orders() As OrdersDataTable
		Get
			' Returns the stored field, not a lookup in Tables. If the Orders table is removed or
			' replaced without a call to InitVars, this still returns the old table object.
			Return tableOrders
		End Get
	End Property
	'-----------------------------------------------------------------------
	Public Sub New()
		' The schema is built from code here, not read from XML. A new set therefore starts with
		' one empty Orders table holding the seventeen columns that InitClass defines.
		InitClass()
	End Sub
	'-----------------------------------------------------------------------
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		' Writes this set's schema into memory and parses it back, so the serializer gets an
		' XmlSchema object that matches the typed tables.
		Dim stream As New System.IO.MemoryStream()
		WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
		' The writer leaves the stream positioned at its end. Rewinding to 0 is needed, or
		' XmlSchema.Read would start at the end and find nothing to parse.
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
	End Function
	'-----------------------------------------------------------------------
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
		' Reset drops the current tables, so the XML replaces the set's content instead of adding
		' to it. From here until InitVars runs, tableOrders still points at a table that is no
		' longer in the set.
		Me.Reset()
		' The XML is first read into a plain DataSet. Its tables and set-level settings can then
		' be copied across by name.
		Dim ds As New DataSet()
		ds.ReadXml(reader)
		' The typed table goes in before the Merge, so the Merge fills it by name.
		If (Not (ds.Tables("Orders")) Is Nothing) Then
			' When the XML has no table named Orders, nothing typed is added. InitVars then leaves
			' tableOrders as Nothing, and the Orders property returns Nothing.
			Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
		End If
		' The set-level settings are copied before the Merge, so merged values are compared and
		' stored under the same case rule, locale and namespace as the source.
		Me.DataSetName = ds.DataSetName
		Me.Prefix = ds.Prefix
		Me.Namespace = ds.Namespace
		Me.Locale = ds.Locale
		Me.CaseSensitive = ds.CaseSensitive
		Me.EnforceConstraints = ds.EnforceConstraints
		' preserveChanges False lets the incoming values win. MissingSchemaAction.Add lets the
		' Merge add the incoming columns to the typed Orders table, which has none yet. Any other
		' table in the XML is added as a plain DataTable.
		Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
		' Must follow the Merge: only now do the Orders columns exist, so InitVars can bind
		' tableOrders and the column fields to them by name.
		InitVars()
	End Sub
	'-----------------------------------------------------------------------
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Deserialization path. If the stream carries a schema string, the tables are built from
		' it; if not, InitClass builds the default schema.
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
		If (Not (strSchema) Is Nothing) Then
			Dim ds As New DataSet()
			' Only the schema is read here. The rows arrive later through GetSerializationData.
			ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
			If (Not (ds.Tables("Orders")) Is Nothing) Then
				' Added before the Merge for the same reason as in ReadXmlSerializable, so the
				' Merge fills this typed table by name instead of creating a plain one.
				Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			' The merged set holds schema only, so this Merge adds columns to the empty typed
			' table and brings no rows.
			Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
			' Binds tableOrders and the Orders column fields to the columns the Merge has just
			' created.
			Me.InitVars()
		Else
			' With no stored schema, the set falls back to the same schema as the parameterless
			' constructor.
			Me.InitClass()
		End If
		' Loads the serialized data into the tables built above, so it must run after them.
		Me.GetSerializationData(info, context)
	End Sub
	'-----------------------------------------------------------------------
	Private Sub InitClass()
		' DataSetName and Namespace are written into the set's XML and schema output.
		' ReadXmlSerializable and the deserialization constructor copy them back from the source
		' set.
		DataSetName = "AccountingExport2DataSet"
		Me.Namespace = "http://www.tempuri.org/AccountingExport2"
		' The table is created and added here, so tableOrders and Tables("Orders") refer to the
		' same object from the start.
		tableOrders = New OrdersDataTable()
		Tables.Add(tableOrders)
	End Sub
	'-----------------------------------------------------------------------
	Public Overrides Function Clone() As DataSet
		' The cast relies on the base Clone returning an object of this same type.
		Dim newDs As AccountingExport2DataSet = CType(MyBase.Clone(), AccountingExport2DataSet)
		' Points the clone's tableOrders and column fields at the clone's own table and columns,
		' not at any object left from how the clone was built.
		newDs.InitVars()
		Return newDs
	End Function
	'-----------------------------------------------------------------------
	Friend Sub InitVars()
		' Looks the table up by name. The cast needs the table to be an OrdersDataTable, which the
		' XML and deserialization paths ensure by adding the typed table before their Merge. With
		' no Orders table the field becomes Nothing and the column fields are left untouched.
		tableOrders = CType(Me.Tables("Orders"), OrdersDataTable)
		If Not (tableOrders Is Nothing) Then
			' The column fields also need rebinding, because a merged or cloned table got its
			' columns without OrdersDataTable.InitClass running.
			tableOrders.InitVars()
		End If
	End Sub
	'-----------------------------------------------------------------------
	Protected Overrides Function ShouldSerializeTables() As Boolean
		' Returning False keeps the Tables collection out of the serialized content, since the
		' constructors rebuild the tables themselves.
		Return False
	End Function
	'-----------------------------------------------------------------------
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		' Same for Relations: the schema defines none, so there is nothing to persist.
		Return False
	End Function
	'-----------------------------------------------------------------------
#Region "OrdersDataTable"
	''' <summary>
	''' Typed Orders table. Rows are added by the adapter and accepted at once, so a filled set
	''' holds no pending changes.
	''' </summary>
	<Serializable()> _
	Public Class OrdersDataTable
		Inherits DataTable
		Implements IEnumerable
		''' <summary>
		''' The seventeen column fields are set by InitClass on a new table, or by InitVars through
		''' a name lookup. Every typed row property reads through one of them, so a field left as
		''' Nothing makes that property fail.
		''' </summary>
		Private columnOrderID As DataColumn
		Private columnOrderAccountID As DataColumn
		Private columnOrderNo As DataColumn
		Private columnOrderedDate As DataColumn
		Private columnOrderCheckoutDate As DataColumn
		Private columnCompanyName As DataColumn
		Private columnCompanyCode As DataColumn
		Private columnCompanyTruckRunNo As DataColumn
		Private columnEmployeeFirstName As DataColumn
		Private columnEmployeeLastName As DataColumn
		Private columnOrderTotalWeight As DataColumn
		Private columnOrderTotalCost As DataColumn
		Private columnOrderPackaged As DataColumn
		Private columnOrderHalfPackaged As DataColumn
		Private columnOrderReady As DataColumn
		Private columnOrderInactive As DataColumn
		Private columnOrderExported As DataColumn
		'-----------------------------------------------------------------------
		Friend Sub New()
			' "Orders" is the name that the set's InitVars and the XML and deserialization paths
			' look up, so it must not change.
			MyBase.New("Orders")
			InitClass()
		End Sub
		'-----------------------------------------------------------------------
		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' The base constructor restores the columns and rows. InitVars then binds the fields
			' to those columns by name.
			MyBase.New(info, context)
			InitVars()
		End Sub
		'-----------------------------------------------------------------------
		Friend Sub New(ByVal table As DataTable)
			' Table-level settings only; the columns and rows come with the Merge that follows.
			MyBase.New(table.TableName)
			' A setting is copied only where the source table differs from its own set. Otherwise
			' the table takes the value from this set once it is added. table.DataSet must not be
			' Nothing here; the callers pass tables taken from a DataSet's Tables.
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			' Locales are compared by their ToString text, so two culture objects with the same
			' name count as equal.
			If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			' Prefix, MinimumCapacity and DisplayExpression are copied every time, whatever the
			' source set holds.
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
			Me.DisplayExpression = table.DisplayExpression
		End Sub
		'-----------------------------------------------------------------------
		Public ReadOnly Property Count() As Integer
			Get
				' Rows.Count includes rows marked Deleted until AcceptChanges, so Count can be
				' larger than the number of live orders.
				Return Me.Rows.Count
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderIDColumn() As DataColumn
			Get
				' Each column property returns Nothing until InitClass or InitVars has run for
				' this table.
				Return columnOrderID
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderAccountIDColumn() As DataColumn
			Get
				Return columnOrderAccountID
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderNoColumn() As DataColumn
			Get
				Return columnOrderNo
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderedDateColumn() As DataColumn
			Get
				Return columnOrderedDate
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderCheckoutDateColumn() As DataColumn
			Get
				Return columnOrderCheckoutDate
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property CompanyNameColumn() As DataColumn
			Get
				Return columnCompanyName
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property CompanyCodeColumn() As DataColumn
			Get
				Return columnCompanyCode
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property CompanyTruckRunNoColumn() As DataColumn
			Get
				Return columnCompanyTruckRunNo
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property EmployeeFirstNameColumn() As DataColumn
			Get
				Return columnEmployeeFirstName
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property EmployeeLastNameColumn() As DataColumn
			Get
				Return columnEmployeeLastName
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderTotalWeightColumn() As DataColumn
			Get
				Return columnOrderTotalWeight
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderTotalCostColumn() As DataColumn
			Get
				Return columnOrderTotalCost
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderPackagedColumn() As DataColumn
			Get
				Return columnOrderPackaged
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderHalfPackagedColumn() As DataColumn
			Get
				Return columnOrderHalfPackaged
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderReadyColumn() As DataColumn
			Get
				Return columnOrderReady
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderInactiveColumn() As DataColumn
			Get
				Return columnOrderInactive
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderExportedColumn() As DataColumn
			Get
				Return columnOrderExported
			End Get
		End Property
		'-----------------------------------------------------------------------
		Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersRow
			Get
				' Positional access. The cast holds because NewRowFromBuilder makes every row an
				' OrdersRow. An index outside 0 to Count-1 makes Rows throw.
				Return CType(Me.Rows(index), OrdersRow)
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public Event OrdersRowChanged As OrdersRowChangeEventHandler
		Public Event OrdersRowChanging As OrdersRowChangeEventHandler
		Public Event OrdersRowDeleted As OrdersRowChangeEventHandler
		Public Event OrdersRowDeleting As OrdersRowChangeEventHandler
		'-----------------------------------------------------------------------
		Public Overloads Sub AddOrdersRow(ByVal row As OrdersRow)
			' The row must come from NewOrdersRow on this table. A row that already belongs to a
			' table is rejected by Rows.Add.
			Me.Rows.Add(row)
		End Sub
		'-----------------------------------------------------------------------
		Public Overloads Function AddOrdersRow(ByVal orderID As Integer, ByVal orderAccountID As String, ByVal orderNo As String, ByVal orderedDate As Date, ByVal orderCheckoutDate As Date, ByVal companyName As String, ByVal companyCode As String, ByVal companyTruckRunNo As Integer, ByVal employeeFirstName As String, ByVal employeeLastName As String, ByVal orderTotalWeight As Decimal, ByVal orderTotalCost As Decimal, ByVal orderPackaged As Boolean, ByVal orderHalfPackaged As Boolean, ByVal orderReady As Boolean, ByVal orderInactive As Boolean, ByVal orderExported As Boolean) As OrdersRow
			' NewRow goes through NewRowFromBuilder, so the result is an OrdersRow with every
			' field DBNull.
			Dim rowOrdersRow As OrdersRow = CType(Me.NewRow(), OrdersRow)
			' Same order as the columns in InitClass.
			rowOrdersRow.ItemArray = New Object() {orderID, orderAccountID, orderNo, orderedDate, orderCheckoutDate, companyName, companyCode, companyTruckRunNo, employeeFirstName, employeeLastName, orderTotalWeight, orderTotalCost, orderPackaged, orderHalfPackaged, orderReady, orderInactive, orderExported}
			' Rows.Add fires RowChanging and RowChanged with action Add, so the typed handlers run
			' here. For example, AddOrdersRow(1001, ...) leaves a row with OrderID 1001 in the
			' Added state until AcceptChanges.
			Me.Rows.Add(rowOrdersRow)
			Return rowOrdersRow
		End Function
		'-----------------------------------------------------------------------
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			' Yields the rows as Object, so each item in a For Each over this table needs a cast
			' to OrdersRow.
			Return CType(Me.Rows, IEnumerable).GetEnumerator()
		End Function
		'-----------------------------------------------------------------------
		Public Overrides Function Clone() As DataTable
			' The base Clone copies the schema without any rows.
			Dim newTable As OrdersDataTable = CType(MyBase.Clone(), OrdersDataTable)
			' InitVars binds the new table's column fields to its own columns, so the clone's rows
			' never read through the source table's columns.
			newTable.InitVars()
			Return newTable
		End Function
		'-----------------------------------------------------------------------
		Friend Sub InitVars()
			' Each lookup is by exact column name. A name that is not in Columns leaves its field
			' Nothing, so the names here must match those in InitClass.
			columnOrderID = MyBase.Columns("OrderID")
			columnOrderAccountID = MyBase.Columns("OrderAccountID")
			columnOrderNo = MyBase.Columns("OrderNo")
			columnOrderedDate = MyBase.Columns("OrderedDate")
			columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
			columnCompanyName = MyBase.Columns("CompanyName")
			columnCompanyCode = MyBase.Columns("CompanyCode")
			columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
			columnEmployeeFirstName = MyBase.Columns("EmployeeFirstName")
			columnEmployeeLastName = MyBase.Columns("EmployeeLastName")
			columnOrderTotalWeight = MyBase.Columns("OrderTotalWeight")
			columnOrderTotalCost = MyBase.Columns("OrderTotalCost")
			columnOrderPackaged = MyBase.Columns("OrderPackaged")
			columnOrderHalfPackaged = MyBase.Columns("OrderHalfPackaged")
			columnOrderReady = MyBase.Columns("OrderReady")
			columnOrderInactive = MyBase.Columns("OrderInactive")
			columnOrderExported = MyBase.Columns("OrderExported")
		End Sub
		'-----------------------------------------------------------------------
		Public Sub InitClass()
			' The adapter fills every column from a read-only query and may leave any of them
			' DBNull, so all columns allow nulls and none is a key.
			columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element)
			' Caption is for display only. The column name is what InitVars and the row properties
			' use.
			columnOrderID.Caption = "Order ID"
			' With a DBNull default, NewRow starts every field empty, so IsOrderIDNull is True
			' until a value is set.
			columnOrderID.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderID)
			columnOrderAccountID = New DataColumn("OrderAccountID", GetType(System.String), "", System.Data.MappingType.Element)
			columnOrderAccountID.Caption = "Order Account ID"
			' Assigning a string longer than 50 characters throws when the value is set. A
			' 51-character account ID is rejected, while 50 characters are accepted.
			columnOrderAccountID.MaxLength = 50
			columnOrderAccountID.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderAccountID)
			columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", System.Data.MappingType.Element)
			columnOrderNo.Caption = "Order No"
			' OrderNo accepts at most 24 characters; a 25-character order number throws on
			' assignment.
			columnOrderNo.MaxLength = 24
			columnOrderNo.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderNo)
			columnOrderedDate = New DataColumn("OrderedDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
			columnOrderedDate.Caption = "Ordered Date"
			columnOrderedDate.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderedDate)
			columnOrderCheckoutDate = New DataColumn("OrderCheckoutDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
			columnOrderCheckoutDate.Caption = "Order Checkout Date"
			columnOrderCheckoutDate.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderCheckoutDate)
			columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
			columnCompanyName.Caption = "Company Name"
			columnCompanyName.MaxLength = 50
			columnCompanyName.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnCompanyName)
			columnCompanyCode = New DataColumn("CompanyCode", GetType(System.String), "", System.Data.MappingType.Element)
			columnCompanyCode.Caption = "Company Code"
			' CompanyCode accepts at most 20 characters.
			columnCompanyCode.MaxLength = 20
			columnCompanyCode.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnCompanyCode)
			' Int32 column: the typed property returns Integer and throws while the field is
			' DBNull.
			columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(System.Int32), "", System.Data.MappingType.Element)
			columnCompanyTruckRunNo.Caption = "Company Truck Run No"
			columnCompanyTruckRunNo.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnCompanyTruckRunNo)
			columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(System.String), "", System.Data.MappingType.Element)
			columnEmployeeFirstName.Caption = "Employee First Name"
			columnEmployeeFirstName.MaxLength = 50
			columnEmployeeFirstName.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnEmployeeFirstName)
			columnEmployeeLastName = New DataColumn("EmployeeLastName", GetType(System.String), "", System.Data.MappingType.Element)
			columnEmployeeLastName.Caption = "Employee Last Name"
			columnEmployeeLastName.MaxLength = 50
			columnEmployeeLastName.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnEmployeeLastName)
			' The two totals are Decimal, so sums of weight and cost keep exact decimal digits and
			' are not rounded as floating point.
			columnOrderTotalWeight = New DataColumn("OrderTotalWeight", GetType(System.Decimal), "", System.Data.MappingType.Element)
			columnOrderTotalWeight.Caption = "Order Total Weight"
			columnOrderTotalWeight.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderTotalWeight)
			columnOrderTotalCost = New DataColumn("OrderTotalCost", GetType(System.Decimal), "", System.Data.MappingType.Element)
			columnOrderTotalCost.Caption = "Order Total Cost"
			columnOrderTotalCost.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderTotalCost)
			' The flag columns can hold True, False or DBNull. A DBNull flag is neither, and its
			' getter throws, so callers test IsOrderPackagedNull first.
			columnOrderPackaged = New DataColumn("OrderPackaged", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnOrderPackaged.Caption = "Order Packaged"
			columnOrderPackaged.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderPackaged)
			columnOrderHalfPackaged = New DataColumn("OrderHalfPackaged", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnOrderHalfPackaged.Caption = "Order Half Packaged"
			columnOrderHalfPackaged.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderHalfPackaged)
			columnOrderReady = New DataColumn("OrderReady", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnOrderReady.Caption = "Order Ready"
			columnOrderReady.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderReady)
			columnOrderInactive = New DataColumn("OrderInactive", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnOrderInactive.Caption = "Order Inactive"
			columnOrderInactive.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderInactive)
			columnOrderExported = New DataColumn("OrderExported", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnOrderExported.Caption = "Order Exported"
			columnOrderExported.DefaultValue = DBNull.Value
			MyBase.Columns.Add(columnOrderExported)
		End Sub
		'-----------------------------------------------------------------------
		Public Function NewOrdersRow() As OrdersRow
			' The new row is detached and every field is DBNull. It joins the table only when
			' passed to AddOrdersRow(row).
			Return CType(Me.NewRow(), OrdersRow)
		End Function
		'-----------------------------------------------------------------------
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			' This override is what makes every row this table creates an OrdersRow. The casts in
			' Item, NewOrdersRow and the event overrides depend on it.
			Return New OrdersRow(builder)
		End Function
		'-----------------------------------------------------------------------
		Protected Overrides Function GetRowType() As System.Type
			' Tells the base table the row type to use when it builds row arrays of its own.
			Return GetType(OrdersRow)
		End Function
		'-----------------------------------------------------------------------
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			' The base call comes first, so handlers on the untyped RowChanged event run before
			' OrdersRowChanged handlers.
			MyBase.OnRowChanged(e)
			RaiseEvent OrdersRowChanged(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			' Raised before the change is applied. Throwing from a handler stops the change.
			RaiseEvent OrdersRowChanging(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			' The row is already in the Deleted state here. Reading its current values through the
			' typed properties throws, so handlers can use the row only to identify it.
			RaiseEvent OrdersRowDeleted(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			' Raised before the row is marked Deleted. Its values can still be read at this point.
			RaiseEvent OrdersRowDeleting(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Public Sub RemoveOrdersRow(ByVal row As OrdersRow)
			' Remove takes the row out of the collection at once. Unlike Delete, it leaves no
			' Deleted row behind, so Count drops immediately.
			Me.Rows.Remove(row)
		End Sub
	End Class 'OrdersDataTable
#End Region
#Region "OrdersRow"
	''' <summary>
	''' Typed access to one Orders row. A getter on a DBNull field throws StrongTypingException;
	''' check IsXNull first.
	''' </summary>
	Public Class OrdersRow
		Inherits DataRow
		''' <summary>
		''' The owning table, stored once at construction. Every property reads its column through
		''' this table's column fields.
		''' </summary>
		Private tableOrders As OrdersDataTable
		'-----------------------------------------------------------------------
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' Table is set by the builder. The cast holds for rows made by
			' OrdersDataTable.NewRowFromBuilder.
			tableOrders = CType(Me.Table, OrdersDataTable)
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderID() As Integer
			Get
				Try
					' A null field returns DBNull.Value, and CType of DBNull to Integer throws
					' InvalidCastException. That exception becomes the StrongTypingException
					' below; a non-null Int32 value casts without error.
					Return CType(Me(tableOrders.OrderIDColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Integer)
				' The value is stored as Int32 and fires RowChanging and RowChanged with action
				' Change. An Integer parameter cannot carry a null, so use SetOrderIDNull for
				' that.
				Me(tableOrders.OrderIDColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderIDNull() As Boolean
			' Tests the current version of the field. This is the check to make before reading
			' OrderID.
			Return IsNull(tableOrders.OrderIDColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderIDNull()
			' Convert.DBNull is DBNull.Value, so the field reads as null again afterwards.
			Me(tableOrders.OrderIDColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderAccountID() As String
			Get
				Try
					' A VB CType of DBNull to String also throws InvalidCastException, so string
					' fields follow the same null rule as the value-type fields.
					Return CType(Me(tableOrders.OrderAccountIDColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				' The column's MaxLength of 50 applies here, so a longer string throws on
				' assignment.
				Me(tableOrders.OrderAccountIDColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderAccountIDNull() As Boolean
			Return IsNull(tableOrders.OrderAccountIDColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderAccountIDNull()
			Me(tableOrders.OrderAccountIDColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderNo() As String
			Get
				Try
					Return CType(Me(tableOrders.OrderNoColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				' The column's MaxLength of 24 applies, so a longer order number throws on
				' assignment.
				Me(tableOrders.OrderNoColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderNoNull() As Boolean
			Return IsNull(tableOrders.OrderNoColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderNoNull()
			Me(tableOrders.OrderNoColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderedDate() As Date
			Get
				Try
					' Returns the stored DateTime unchanged; nothing here converts time zones or
					' strips the time part.
					Return CType(Me(tableOrders.OrderedDateColumn), Date)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Date)
				Me(tableOrders.OrderedDateColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderedDateNull() As Boolean
			Return IsNull(tableOrders.OrderedDateColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderedDateNull()
			Me(tableOrders.OrderedDateColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderCheckoutDate() As Date
			Get
				Try
					' Throws while the checkout date is DBNull, so test IsOrderCheckoutDateNull
					' first.
					Return CType(Me(tableOrders.OrderCheckoutDateColumn), Date)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderCheckoutDate because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Date)
				Me(tableOrders.OrderCheckoutDateColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderCheckoutDateNull() As Boolean
			Return IsNull(tableOrders.OrderCheckoutDateColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderCheckoutDateNull()
			Me(tableOrders.OrderCheckoutDateColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property CompanyName() As String
			Get
				Try
					Return CType(Me(tableOrders.CompanyNameColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrders.CompanyNameColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsCompanyNameNull() As Boolean
			Return IsNull(tableOrders.CompanyNameColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetCompanyNameNull()
			Me(tableOrders.CompanyNameColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property CompanyCode() As String
			Get
				Try
					Return CType(Me(tableOrders.CompanyCodeColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value CompanyCode because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				' The column's MaxLength of 20 applies to this setter.
				Me(tableOrders.CompanyCodeColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsCompanyCodeNull() As Boolean
			Return IsNull(tableOrders.CompanyCodeColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetCompanyCodeNull()
			Me(tableOrders.CompanyCodeColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property CompanyTruckRunNo() As Integer
			Get
				Try
					Return CType(Me(tableOrders.CompanyTruckRunNoColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value CompanyTruckRunNo because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Integer)
				Me(tableOrders.CompanyTruckRunNoColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsCompanyTruckRunNoNull() As Boolean
			Return IsNull(tableOrders.CompanyTruckRunNoColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetCompanyTruckRunNoNull()
			Me(tableOrders.CompanyTruckRunNoColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property EmployeeFirstName() As String
			Get
				Try
					Return CType(Me(tableOrders.EmployeeFirstNameColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrders.EmployeeFirstNameColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsEmployeeFirstNameNull() As Boolean
			Return IsNull(tableOrders.EmployeeFirstNameColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetEmployeeFirstNameNull()
			Me(tableOrders.EmployeeFirstNameColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property EmployeeLastName() As String
			Get
				Try
					Return CType(Me(tableOrders.EmployeeLastNameColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrders.EmployeeLastNameColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsEmployeeLastNameNull() As Boolean
			Return IsNull(tableOrders.EmployeeLastNameColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetEmployeeLastNameNull()
			Me(tableOrders.EmployeeLastNameColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderTotalWeight() As Decimal
			Get
				Try
					' A DBNull total weight throws here rather than reading as zero, so callers
					' must pick their own value for the null case.
					Return CType(Me(tableOrders.OrderTotalWeightColumn), Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderTotalWeight because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Decimal)
				Me(tableOrders.OrderTotalWeightColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderTotalWeightNull() As Boolean
			Return IsNull(tableOrders.OrderTotalWeightColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderTotalWeightNull()
			Me(tableOrders.OrderTotalWeightColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderTotalCost() As Decimal
			Get
				Try
					' A DBNull total cost also throws rather than reading as zero.
					Return CType(Me(tableOrders.OrderTotalCostColumn), Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderTotalCost because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Decimal)
				Me(tableOrders.OrderTotalCostColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderTotalCostNull() As Boolean
			Return IsNull(tableOrders.OrderTotalCostColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderTotalCostNull()
			Me(tableOrders.OrderTotalCostColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderPackaged() As Boolean
			Get
				Try
					' The flag getters return only True or False, so the null state is visible
					' only through the matching IsXNull method.
					Return CType(Me(tableOrders.OrderPackagedColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderPackaged because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Boolean)
				Me(tableOrders.OrderPackagedColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderPackagedNull() As Boolean
			Return IsNull(tableOrders.OrderPackagedColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderPackagedNull()
			Me(tableOrders.OrderPackagedColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderHalfPackaged() As Boolean
			Get
				Try
					Return CType(Me(tableOrders.OrderHalfPackagedColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderHalfPackaged because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Boolean)
				Me(tableOrders.OrderHalfPackagedColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderHalfPackagedNull() As Boolean
			Return IsNull(tableOrders.OrderHalfPackagedColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderHalfPackagedNull()
			Me(tableOrders.OrderHalfPackagedColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderReady() As Boolean
			Get
				Try
					Return CType(Me(tableOrders.OrderReadyColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderReady because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Boolean)
				Me(tableOrders.OrderReadyColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderReadyNull() As Boolean
			Return IsNull(tableOrders.OrderReadyColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderReadyNull()
			Me(tableOrders.OrderReadyColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderInactive() As Boolean
			Get
				Try
					Return CType(Me(tableOrders.OrderInactiveColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderInactive because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Boolean)
				Me(tableOrders.OrderInactiveColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderInactiveNull() As Boolean
			Return IsNull(tableOrders.OrderInactiveColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderInactiveNull()
			Me(tableOrders.OrderInactiveColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderExported() As Boolean
			Get
				Try
					' Read like the other flags: test IsOrderExportedNull before using the value.
					Return CType(Me(tableOrders.OrderExportedColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderExported because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Boolean)
				' Like every setter here, this fires the table's change events. A row in the
				' Unchanged state moves to Modified until AcceptChanges.
				Me(tableOrders.OrderExportedColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderExportedNull() As Boolean
			Return IsNull(tableOrders.OrderExportedColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderExportedNull()
			Me(tableOrders.OrderExportedColumn) = System.Convert.DBNull
		End Sub
	End Class 'OrdersRow
#End Region
#Region "OrdersRowChangeEvent"
	'-----------------------------------------------------------------------
	Public Class OrdersRowChangeEvent
		Inherits EventArgs
		''' <summary>
		''' The row the event is about. During OrdersRowDeleted it is already in the Deleted state.
		''' </summary>
		Private eventRow As OrdersRow
		''' <summary>
		''' The change that caused the event: Add when a row joins through AddOrdersRow, Change when
		''' a property setter runs, Delete around a deletion.
		''' </summary>
		Private eventAction As DataRowAction
		'-----------------------------------------------------------------------
		Public Sub New(ByVal row As OrdersRow, ByVal action As DataRowAction)
			MyBase.New()
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		'-----------------------------------------------------------------------
		Public ReadOnly Property Row() As OrdersRow
			Get
				Return Me.eventRow
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property Action() As DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class 'OrdersRowChangeEvent
	''' <summary>
	''' Handler shape for the four typed Orders events. sender is the OrdersDataTable that raised
	''' the event.
	''' </summary>
	Public Delegate Sub OrdersRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersRowChangeEvent)
#End Region
End Class 'AccountingExport2DataSet
#End Region
