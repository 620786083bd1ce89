' Defines a typed DataSet with one table, Orders, whose 19 columns hold order, company, group,
' employee, total and status fields, plus a typed row class, an event-args class and a delegate
' for row-change events. A set built with the public constructor gets its schema from InitClass. A
' set rebuilt from XML or from binary serialization works differently: it receives an empty
' OrdersDataTable, Merge supplies the columns and rows, and InitVars then relinks the cached table
' and column fields. Every OrdersRow accessor reads through those cached column fields, so
' InitVars must run whenever the table or its columns are replaced, and Clone does this as well.
' The extended properties on the set, the table and the columns are string metadata that no code
' here reads.
#Region " Imports "
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Collections
Imports System.ComponentModel
Imports System.Runtime.Serialization
#End Region

#Region " AccountingExportGroupDataSet "
''' <summary>
'''		Represents a strongly typed in-memory cache of data.
''' </summary>
<Serializable()> _
Public Class AccountingExportGroupDataSet
	Inherits DataSet
	'-----------------------------------------------------------------------
	'			tables in dataset
	'-----------------------------------------------------------------------
	Private tableOrders As OrdersDataTable
	'-----------------------------------------------------------------------
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property Orders() As OrdersDataTable
		Get
			' Returns the cached field rather than looking the table up, so it is only correct
			' after InitClass or InitVars has run. If a set was read or deserialized without an
			' "Orders" table, this returns Nothing. The Content visibility attribute makes
			' designers serialize the table's contents instead of replacing the property value.
			Return tableOrders
		End Get
	End Property
	'-----------------------------------------------------------------------
	'				Constructor
	'-----------------------------------------------------------------------
	Public Sub New()
		' InitClass adds the Orders table and the set's extended properties. It must run only once
		' per instance, because adding an extended property under an existing key throws and
		' adding a second table named "Orders" also throws.
		InitClass()
	End Sub
	'-----------------------------------------------------------------------
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		' The schema is written into memory and parsed back, because the base class needs an
		' XmlSchema object rather than the set's own schema-writing call.
		Dim stream As New System.IO.MemoryStream()
		' Passing Nothing as the encoding makes the writer fall back to its default UTF-8
		' encoding.
		WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
		' Rewinding is required: after writing, the stream sits at its end, and a reader created
		' there would find no schema to read.
		stream.Position = 0
		' The result is a fresh XmlSchema object parsed from the text just written, so later
		' changes to it do not alter this set's tables.
		Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
	End Function
	'-----------------------------------------------------------------------
	''' <remarks>
	''' Fill the DataSet. readXmlSchema asks GetSchemaSerializable for the Schema so ReadXml
	''' Puts the data into Table, but the DataSet itself does not contain the Tables
	''' </remarks>
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
		' Reset drops the Orders table that the constructor created. Without this, adding the
		' rebuilt table below would fail, because a second table with the same name would be added
		' to the collection.
		Me.Reset()
		' The XML is first read into a plain DataSet, so its schema and rows are known before any
		' typed table is built.
		Dim ds As New DataSet()
		ds.ReadXml(reader)
		' If the XML carries no "Orders" table, no typed table is added. InitVars then leaves the
		' Orders property returning Nothing.
		If (Not (ds.Tables("Orders")) Is Nothing) Then
			' The typed table is added before Merge so that Merge finds it by name and fills it,
			' instead of creating a plain DataTable. The constructor used here copies only
			' table-level settings and creates no columns.
			Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
		End If
		' The set-level settings are copied from the set that was read, so the name, prefix,
		' namespace, locale, case rule and constraint setting match the XML rather than the
		' defaults.
		Me.DataSetName = ds.DataSetName
		Me.Prefix = ds.Prefix
		Me.Namespace = ds.Namespace
		Me.Locale = ds.Locale
		Me.CaseSensitive = ds.CaseSensitive
		' Constraint enforcement is taken from the read set before Merge. Rows that break
		' constraints are therefore rejected during the merge only when the source set also
		' enforced them.
		Me.EnforceConstraints = ds.EnforceConstraints
		' Merge with preserveChanges False and MissingSchemaAction.Add first adds every column the
		' typed table lacks; at this point that is all of them. It then copies the rows into the
		' typed table.
		Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
		' InitVars comes last because the typed table's columns exist only after Merge. Called
		' earlier, it would cache Nothing for every column field.
		InitVars()
	End Sub
	'-----------------------------------------------------------------------
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' The base class stores the schema text under the "XmlSchema" entry. GetValue throws if
		' that entry is absent, so the Else branch runs only when the stored value itself is
		' Nothing.
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
		' A present schema means the table layout must come from the serialized data, not from
		' InitClass, so the stream and this instance agree on the columns.
		If (Not (strSchema) Is Nothing) Then
			Dim ds As New DataSet()
			' Only the schema is read here, so the temporary set holds tables and columns but no
			' rows.
			ds.ReadXmlSchema((New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema))))
			If (Not (ds.Tables("Orders")) Is Nothing) Then
				' As in ReadXmlSerializable, the typed table is added first and gets its columns
				' from the Merge below.
				Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			' Merging the schema-only set adds the columns to the typed table and copies no rows,
			' because the temporary set has none.
			Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
			' This relinks the table and column fields now that Merge has created the columns.
			Me.InitVars()
		Else
			' When no schema was serialized, the default layout is built exactly as the public
			' constructor builds it.
			Me.InitClass()
		End If
		' Both branches end here, and this call loads the serialized rows into the tables that now
		' exist. It must come after the schema setup, or the data would have no typed table with
		' the right columns to go into.
		Me.GetSerializationData(info, context)
	End Sub
	'-----------------------------------------------------------------------
	Private Sub InitClass()
		' The set name and namespace set here are the values that WriteXml and WriteXmlSchema
		' emit, and that the copying steps in ReadXmlSerializable carry over on the way back.
		DataSetName = "AccountingExportGroupDataSet"
		Me.Namespace = "http://www.tempuri.org/AccountingExportGroup"
		' The table's own constructor builds all 19 columns. The field is kept so that the Orders
		' property avoids a lookup by name.
		tableOrders = New OrdersDataTable()
		Tables.Add(tableOrders)
		' These entries are plain string pairs in the set's extended property collection. That
		' collection rejects a key that is already present, which is one reason InitClass must not
		' run twice on the same set.
		ExtendedProperties.Add("DataAdapterName", "AccountingExportGroupDataAdapter")
		ExtendedProperties.Add("Deklarit.PermissionBaseId", "2079")
		ExtendedProperties.Add("DataSetName", "AccountingExportGroupDataSet")
		ExtendedProperties.Add("DataAdapterInterfaceName", "IAccountingExportGroupDataAdapter")
		ExtendedProperties.Add("ObjectName", "AccountingExportGroup")
		ExtendedProperties.Add("ObjectDescription", "AccountingExportGroup")
		ExtendedProperties.Add("ObjectType", "DataProvider")
		ExtendedProperties.Add("ObjectPath", "\DataProviders")
		ExtendedProperties.Add("NameSpace", "RALBETO")
		ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
		ExtendedProperties.Add("CachePriority", "Medium")
		ExtendedProperties.Add("DefaultBusinessComponent", "Orders")
		ExtendedProperties.Add("Deklarit.LowCardinality", "false")
	End Sub
	'-----------------------------------------------------------------------
	Public Overrides Function Clone() As DataSet
		' The base Clone makes a new instance of this type and copies the schema without the rows.
		' Its cached table field can then point at a table the clone no longer holds.
		Dim newDs As AccountingExportGroupDataSet = CType(MyBase.Clone(), AccountingExportGroupDataSet)
		' InitVars re-reads "Orders" from the clone's own Tables collection, so Orders and every
		' column accessor refer to the clone's table and not to the original's.
		newDs.InitVars()
		Return newDs
	End Function
	'-----------------------------------------------------------------------
	Friend Sub InitVars()
		'Linking Tables on instance create (when using readxml or in remoting)
		tableOrders = CType(Me.Tables("Orders"), OrdersDataTable)
		' The guard covers sets that hold no "Orders" table, such as XML read without one. Without
		' it, relinking the columns would throw a NullReferenceException.
		If Not (tableOrders Is Nothing) Then
			tableOrders.InitVars()
		End If
	End Sub
	'-----------------------------------------------------------------------
	Protected Overrides Function ShouldSerializeTables() As Boolean
		' Returning False stops designer serialization from writing out the Tables collection,
		' because InitClass rebuilds the tables whenever an instance is constructed.
		Return False
	End Function
	'-----------------------------------------------------------------------
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		' This set defines no relations, and returning False keeps designer serialization from
		' emitting the Relations collection.
		Return False
	End Function
	'-----------------------------------------------------------------------
	Private Function ShouldSerializeOrders() As Boolean
		' The component model finds ShouldSerialize methods by name through reflection, so this
		' method marks the Orders property as never needing to be serialized, even though it is
		' Private.
		Return False
	End Function
	'-----------------------------------------------------------------------
	'				Schema Build Functions 
	'-----------------------------------------------------------------------
	' NONE   
	'-----------------------------------------------------------------------
	'				Tables of the DataSet
	'-----------------------------------------------------------------------
#Region "OrdersDataTable"
	''' <summary>
	''' OrdersDataTable is a DataTable whose rows are OrdersRow objects. It keeps one cached
	''' DataColumn field per column, adds typed add, remove and lookup members, and re-raises each
	''' row event as a typed event. It is Serializable so that binary serialization of the set can
	''' carry it through the protected constructor below.
	''' </summary>
	<Serializable()> _
	Public Class OrdersDataTable
		Inherits DataTable
		Implements IEnumerable
		'Data columns
		Private columnOrderID As DataColumn
		''' <summary>
		''' Each column field is assigned either by InitClass, which creates the column, or by
		''' InitVars, which finds an existing column by name. OrdersRow reads every value through
		''' these fields, so they must always refer to columns that belong to this table.
		''' </summary>
		Private columnOrderNo As DataColumn
		Private columnOrderAccountID As DataColumn
		Private columnOrderedDate As DataColumn
		Private columnOrderCheckoutDate As DataColumn
		Private columnCompanyName As DataColumn
		Private columnCompanyCode As DataColumn
		Private columnCompanyTruckRunNo As DataColumn
		Private columnGroupID As DataColumn
		Private columnGroupName As DataColumn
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
			' The name "Orders" is the key the set uses in Tables("Orders"), both in InitVars and
			' during deserialization. Renaming it would break those lookups.
			MyBase.New("Orders")
			InitClass()
		End Sub
		'-----------------------------------------------------------------------
		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' The base constructor restores the columns and rows from the serialized data but does
			' not know about the cached fields.
			MyBase.New(info, context)
			' Relinking is needed here because InitClass is not called, and the column fields
			' would otherwise stay Nothing.
			InitVars()
		End Sub
		'-----------------------------------------------------------------------
		Friend Sub New(ByVal table As DataTable)
			' Only the name and table-level settings are copied, and no columns are created. The
			' caller must add the columns, as Merge does in the set's rebuilding paths, and then
			' call InitVars.
			MyBase.New(table.TableName)
			' The table passed in must belong to a DataSet, or this line throws a
			' NullReferenceException. The value is copied only when it differs from the DataSet's,
			' so a matching value is left to be inherited from the set that receives this table.
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			' Locales are compared by their culture names. For example, a source table set to
			' "fr-FR" inside a set using "en-US" gives this table "fr-FR", while matching names
			' leave the locale to the parent set.
			If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
				Me.Locale = table.Locale
			End If
			' The namespace follows the same rule: it is copied only when the source table
			' overrides the namespace of its DataSet.
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			' Prefix, minimum capacity and display expression are copied every time, with no
			' comparison against the parent set.
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
			Me.DisplayExpression = table.DisplayExpression
		End Sub
		'-----------------------------------------------------------------------
		'Properties  of the table
		Public ReadOnly Property Count() As Integer
			Get
				' Count is the same as Rows.Count, so it still includes rows marked Deleted that
				' have not yet been removed by AcceptChanges.
				Return Me.Rows.Count
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderIDColumn() As DataColumn
			Get
				' Like every column accessor below, this returns the cached field. It is Nothing
				' if InitVars ran on a table that has no column of that name.
				Return columnOrderID
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderNoColumn() As DataColumn
			Get
				Return columnOrderNo
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property OrderAccountIDColumn() As DataColumn
			Get
				Return columnOrderAccountID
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
		Public ReadOnly Property GroupIDColumn() As DataColumn
			Get
				Return columnGroupID
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public ReadOnly Property GroupNameColumn() As DataColumn
			Get
				Return columnGroupName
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
				' The index is zero-based and is checked by the Rows collection, which throws
				' IndexOutOfRangeException when it is out of range. The cast succeeds because
				' NewRowFromBuilder makes every row in this table an OrdersRow.
				Return CType(Me.Rows(index), OrdersRow)
			End Get
		End Property
		'-----------------------------------------------------------------------
		Public Event OrdersRowChanged As OrdersRowChangeEventHandler
		''' <summary>
		''' These typed events are raised by the OnRow overrides below, each one after the matching
		''' base DataTable event has fired.
		''' </summary>
		Public Event OrdersRowChanging As OrdersRowChangeEventHandler
		Public Event OrdersRowDeleted As OrdersRowChangeEventHandler
		Public Event OrdersRowDeleting As OrdersRowChangeEventHandler
		'-----------------------------------------------------------------------
		Public Overloads Sub AddOrdersRow(ByVal row As OrdersRow)
			' The row must come from NewOrdersRow on this same table and must not already be
			' attached. Rows.Add throws for a row that belongs to another table or is already in
			' the collection.
			Me.Rows.Add(row)
		End Sub
		'-----------------------------------------------------------------------
		Public Overloads Function AddOrdersRow(ByVal orderID As Integer, ByVal orderNo As String, ByVal orderAccountID As String, ByVal orderedDate As DateTime, ByVal orderCheckoutDate As DateTime, ByVal companyName As String, ByVal companyCode As String, ByVal companyTruckRunNo As Integer, ByVal groupID As Integer, ByVal groupName As String, ByVal employeeFirstName As String, ByVal employeeLastName As String, ByVal orderTotalWeight As Decimal, ByVal orderTotalCost As Decimal, ByVal orderPackaged As Boolean, ByVal orderHalfPackaged As Boolean, ByVal orderReady As Boolean, ByVal orderInactive As Boolean, ByVal orderExported As Boolean) As OrdersRow
			' NewRow creates the row through NewRowFromBuilder, so the cast to OrdersRow cannot
			' fail. The new row is detached and holds DBNull in every column.
			Dim rowOrdersRow As OrdersRow = CType(Me.NewRow(), OrdersRow)
			' Values are matched to columns by position, in the order InitClass adds them. For
			' example, companyTruckRunNo is the eighth value, so it lands in column index 7,
			' CompanyTruckRunNo; reordering the columns would silently move values into the wrong
			' fields. A string longer than its column's MaxLength, such as a 25-character orderNo
			' against the limit of 24, is rejected. Because the value parameters are not nullable,
			' this overload cannot store DBNull in those columns.
			rowOrdersRow.ItemArray = New Object() {orderID, orderNo, orderAccountID, orderedDate, orderCheckoutDate, companyName, companyCode, companyTruckRunNo, groupID, groupName, employeeFirstName, employeeLastName, orderTotalWeight, orderTotalCost, orderPackaged, orderHalfPackaged, orderReady, orderInactive, orderExported}
			' Adding the row raises RowChanging and RowChanged, and through them the typed
			' OrdersRowChanging and OrdersRowChanged events. If the add throws, the row stays
			' detached.
			Me.Rows.Add(rowOrdersRow)
			Return rowOrdersRow
		End Function
		'-----------------------------------------------------------------------
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			' The enumerator walks the Rows collection, so For Each over the table yields
			' OrdersRow objects typed as Object, including rows marked Deleted.
			Return CType(Me.Rows, IEnumerable).GetEnumerator()
		End Function
		'-----------------------------------------------------------------------
		Public Overrides Function Clone() As DataTable
			' The base Clone copies the schema, not the rows, into a new instance of this type.
			' The column fields of that instance have to be relinked to the copied columns.
			Dim newTable As OrdersDataTable = CType(MyBase.Clone(), OrdersDataTable)
			' Without this call, the clone's cached fields would not refer to the clone's own
			' columns, and typed row access on the clone would go through the wrong columns.
			newTable.InitVars()
			Return newTable
		End Function
		'-----------------------------------------------------------------------
		Friend Sub InitVars()
			' The lookup is by name and returns Nothing, without throwing, if the column is
			' missing. The error then shows up later, when a row accessor uses that field.
			columnOrderID = MyBase.Columns("OrderID")
			columnOrderNo = MyBase.Columns("OrderNo")
			columnOrderAccountID = MyBase.Columns("OrderAccountID")
			columnOrderedDate = MyBase.Columns("OrderedDate")
			columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
			columnCompanyName = MyBase.Columns("CompanyName")
			columnCompanyCode = MyBase.Columns("CompanyCode")
			columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
			columnGroupID = MyBase.Columns("GroupID")
			columnGroupName = MyBase.Columns("GroupName")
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
			' InitClass is Public, but calling it on a table that already has these columns throws
			' a duplicate column name error, so it belongs only in the parameterless constructor.
			' An empty expression makes this an ordinary stored column, and MappingType.Element
			' writes it as an XML element.
			columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element)
			columnOrderID.Caption = "Order ID"
			' With DBNull as the default, a row from NewOrdersRow has no value here until one is
			' assigned. Reading OrderID before then throws StrongTypingException.
			columnOrderID.DefaultValue = DBNull.Value
			columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			' AutoNumber is only a metadata entry. The column's own AutoIncrement setting is not
			' turned on, so the table does not assign OrderID values itself.
			columnOrderID.ExtendedProperties.Add("AutoNumber", "true")
			columnOrderID.ExtendedProperties.Add("IsKey", "false")
			' The ReadOnly entry is metadata only. The DataColumn's own ReadOnly setting stays
			' off, which is why the OrdersRow setters can still write to this column.
			columnOrderID.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
			columnOrderID.ExtendedProperties.Add("Description", "Order ID")
			columnOrderID.ExtendedProperties.Add("Length", "5")
			columnOrderID.ExtendedProperties.Add("Decimals", "0")
			columnOrderID.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderID.ExtendedProperties.Add("DomainType", "AutoIDType")
			' AllowDBNulls is also metadata only. The DataColumn's AllowDBNull setting keeps its
			' default of true, so DBNull is accepted here despite the "false" entry.
			columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
			columnOrderID.ExtendedProperties.Add("IsInReader", "true")
			columnOrderID.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
			MyBase.Columns.Add(columnOrderID)
			' Add OrderNo column
			columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", System.Data.MappingType.Element)
			columnOrderNo.Caption = "Order No"
			' MaxLength is enforced by the column itself: assigning a 24-character order number
			' works, and a 25-character one throws.
			columnOrderNo.MaxLength = 24
			columnOrderNo.DefaultValue = DBNull.Value
			columnOrderNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderNo.ExtendedProperties.Add("IsKey", "false")
			columnOrderNo.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderNo.ExtendedProperties.Add("DeklaritType", "svchar")
			columnOrderNo.ExtendedProperties.Add("Description", "Order No")
			columnOrderNo.ExtendedProperties.Add("Length", "24")
			columnOrderNo.ExtendedProperties.Add("Decimals", "0")
			columnOrderNo.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderNo.ExtendedProperties.Add("DomainType", "OrderNoType")
			columnOrderNo.ExtendedProperties.Add("AllowDBNulls", "false")
			columnOrderNo.ExtendedProperties.Add("IsInReader", "true")
			columnOrderNo.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderNo.ExtendedProperties.Add("Deklarit.InternalName", "OrderNo")
			MyBase.Columns.Add(columnOrderNo)
			' Add OrderAccountID column
			columnOrderAccountID = New DataColumn("OrderAccountID", GetType(System.String), "", System.Data.MappingType.Element)
			columnOrderAccountID.Caption = "Order Account ID"
			' Account IDs longer than 50 characters are rejected when assigned, whether through
			' the OrderAccountID setter or through AddOrdersRow.
			columnOrderAccountID.MaxLength = 50
			columnOrderAccountID.DefaultValue = DBNull.Value
			columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderAccountID.ExtendedProperties.Add("IsKey", "false")
			columnOrderAccountID.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderAccountID.ExtendedProperties.Add("DeklaritType", "svchar")
			columnOrderAccountID.ExtendedProperties.Add("Description", "Order Account ID")
			columnOrderAccountID.ExtendedProperties.Add("Length", "50")
			columnOrderAccountID.ExtendedProperties.Add("Decimals", "0")
			columnOrderAccountID.ExtendedProperties.Add("AllowDBNulls", "true")
			columnOrderAccountID.ExtendedProperties.Add("IsInReader", "true")
			columnOrderAccountID.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderAccountID.ExtendedProperties.Add("Deklarit.InternalName", "OrderAccountID")
			MyBase.Columns.Add(columnOrderAccountID)
			' Add OrderedDate column
			columnOrderedDate = New DataColumn("OrderedDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
			columnOrderedDate.Caption = "Ordered Date"
			columnOrderedDate.DefaultValue = DBNull.Value
			columnOrderedDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderedDate.ExtendedProperties.Add("IsKey", "false")
			columnOrderedDate.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderedDate.ExtendedProperties.Add("DeklaritType", "dtime")
			columnOrderedDate.ExtendedProperties.Add("Description", "Ordered Date")
			columnOrderedDate.ExtendedProperties.Add("Length", "7")
			columnOrderedDate.ExtendedProperties.Add("Decimals", "5")
			columnOrderedDate.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderedDate.ExtendedProperties.Add("DomainType", "DateType")
			columnOrderedDate.ExtendedProperties.Add("AllowDBNulls", "false")
			columnOrderedDate.ExtendedProperties.Add("IsInReader", "true")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderedDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderedDate")
			MyBase.Columns.Add(columnOrderedDate)
			' Add OrderCheckoutDate column
			columnOrderCheckoutDate = New DataColumn("OrderCheckoutDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
			columnOrderCheckoutDate.Caption = "Order Checkout Date"
			columnOrderCheckoutDate.DefaultValue = DBNull.Value
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderCheckoutDate.ExtendedProperties.Add("IsKey", "false")
			columnOrderCheckoutDate.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderCheckoutDate.ExtendedProperties.Add("DeklaritType", "dtime")
			columnOrderCheckoutDate.ExtendedProperties.Add("Description", "Order Checkout Date")
			columnOrderCheckoutDate.ExtendedProperties.Add("Length", "7")
			columnOrderCheckoutDate.ExtendedProperties.Add("Decimals", "5")
			columnOrderCheckoutDate.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderCheckoutDate.ExtendedProperties.Add("DomainType", "DateType")
			columnOrderCheckoutDate.ExtendedProperties.Add("AllowDBNulls", "false")
			columnOrderCheckoutDate.ExtendedProperties.Add("IsInReader", "true")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderCheckoutDate.ExtendedProperties.Add("Deklarit.InternalName", "OrderCheckoutDate")
			MyBase.Columns.Add(columnOrderCheckoutDate)
			' Add CompanyName column
			columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element)
			columnCompanyName.Caption = "Company Name"
			columnCompanyName.MaxLength = 50
			columnCompanyName.DefaultValue = DBNull.Value
			columnCompanyName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnCompanyName.ExtendedProperties.Add("IsKey", "false")
			columnCompanyName.ExtendedProperties.Add("ReadOnly", "true")
			columnCompanyName.ExtendedProperties.Add("DeklaritType", "svchar")
			columnCompanyName.ExtendedProperties.Add("Description", "Company Name")
			columnCompanyName.ExtendedProperties.Add("Length", "50")
			columnCompanyName.ExtendedProperties.Add("Decimals", "0")
			columnCompanyName.ExtendedProperties.Add("AllowDBNulls", "true")
			columnCompanyName.ExtendedProperties.Add("IsInReader", "true")
			columnCompanyName.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnCompanyName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnCompanyName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyName")
			MyBase.Columns.Add(columnCompanyName)
			' Add CompanyCode column
			columnCompanyCode = New DataColumn("CompanyCode", GetType(System.String), "", System.Data.MappingType.Element)
			columnCompanyCode.Caption = "Company Code"
			columnCompanyCode.MaxLength = 20
			columnCompanyCode.DefaultValue = DBNull.Value
			columnCompanyCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnCompanyCode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnCompanyCode.ExtendedProperties.Add("IsKey", "false")
			columnCompanyCode.ExtendedProperties.Add("ReadOnly", "true")
			columnCompanyCode.ExtendedProperties.Add("DeklaritType", "svchar")
			columnCompanyCode.ExtendedProperties.Add("Description", "Company Code")
			columnCompanyCode.ExtendedProperties.Add("Length", "20")
			columnCompanyCode.ExtendedProperties.Add("Decimals", "0")
			columnCompanyCode.ExtendedProperties.Add("AllowDBNulls", "true")
			' RightTrim is a metadata entry only, and nothing here trims the value. A code with
			' trailing spaces is stored as given and still counts against the 20-character
			' MaxLength.
			columnCompanyCode.ExtendedProperties.Add("RightTrim", "true")
			columnCompanyCode.ExtendedProperties.Add("IsInReader", "true")
			columnCompanyCode.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnCompanyCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnCompanyCode.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCode")
			MyBase.Columns.Add(columnCompanyCode)
			' Add CompanyTruckRunNo column
			columnCompanyTruckRunNo = New DataColumn("CompanyTruckRunNo", GetType(System.Int32), "", System.Data.MappingType.Element)
			columnCompanyTruckRunNo.Caption = "Company Truck Run No"
			columnCompanyTruckRunNo.DefaultValue = DBNull.Value
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnCompanyTruckRunNo.ExtendedProperties.Add("IsKey", "false")
			columnCompanyTruckRunNo.ExtendedProperties.Add("ReadOnly", "true")
			columnCompanyTruckRunNo.ExtendedProperties.Add("DeklaritType", "int")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Description", "Company Truck Run No")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Length", "6")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Decimals", "0")
			columnCompanyTruckRunNo.ExtendedProperties.Add("AllowDBNulls", "true")
			columnCompanyTruckRunNo.ExtendedProperties.Add("IsInReader", "true")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnCompanyTruckRunNo.ExtendedProperties.Add("Deklarit.InternalName", "CompanyTruckRunNo")
			MyBase.Columns.Add(columnCompanyTruckRunNo)
			' Add GroupID column
			columnGroupID = New DataColumn("GroupID", GetType(System.Int32), "", System.Data.MappingType.Element)
			columnGroupID.Caption = "Group ID"
			columnGroupID.DefaultValue = DBNull.Value
			columnGroupID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnGroupID.ExtendedProperties.Add("IsKey", "false")
			columnGroupID.ExtendedProperties.Add("ReadOnly", "true")
			columnGroupID.ExtendedProperties.Add("DeklaritType", "int")
			columnGroupID.ExtendedProperties.Add("Description", "Group ID")
			columnGroupID.ExtendedProperties.Add("Length", "5")
			columnGroupID.ExtendedProperties.Add("Decimals", "0")
			columnGroupID.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnGroupID.ExtendedProperties.Add("DomainType", "AutoIDType")
			columnGroupID.ExtendedProperties.Add("AllowDBNulls", "true")
			columnGroupID.ExtendedProperties.Add("IsInReader", "true")
			columnGroupID.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnGroupID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnGroupID.ExtendedProperties.Add("Deklarit.InternalName", "GroupID")
			MyBase.Columns.Add(columnGroupID)
			' Add GroupName column
			columnGroupName = New DataColumn("GroupName", GetType(System.String), "", System.Data.MappingType.Element)
			columnGroupName.Caption = "Group Name"
			columnGroupName.MaxLength = 100
			columnGroupName.DefaultValue = DBNull.Value
			columnGroupName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnGroupName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnGroupName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnGroupName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnGroupName.ExtendedProperties.Add("IsKey", "false")
			columnGroupName.ExtendedProperties.Add("ReadOnly", "true")
			columnGroupName.ExtendedProperties.Add("DeklaritType", "svchar")
			columnGroupName.ExtendedProperties.Add("Description", "Group Name")
			columnGroupName.ExtendedProperties.Add("Length", "100")
			columnGroupName.ExtendedProperties.Add("Decimals", "0")
			columnGroupName.ExtendedProperties.Add("AllowDBNulls", "true")
			columnGroupName.ExtendedProperties.Add("IsInReader", "true")
			columnGroupName.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnGroupName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnGroupName.ExtendedProperties.Add("Deklarit.InternalName", "GroupName")
			MyBase.Columns.Add(columnGroupName)
			' Add EmployeeFirstName column
			columnEmployeeFirstName = New DataColumn("EmployeeFirstName", GetType(System.String), "", System.Data.MappingType.Element)
			columnEmployeeFirstName.Caption = "Employee First Name"
			columnEmployeeFirstName.MaxLength = 50
			columnEmployeeFirstName.DefaultValue = DBNull.Value
			columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnEmployeeFirstName.ExtendedProperties.Add("IsKey", "false")
			columnEmployeeFirstName.ExtendedProperties.Add("ReadOnly", "true")
			columnEmployeeFirstName.ExtendedProperties.Add("DeklaritType", "svchar")
			columnEmployeeFirstName.ExtendedProperties.Add("Description", "Employee First Name")
			columnEmployeeFirstName.ExtendedProperties.Add("Length", "50")
			columnEmployeeFirstName.ExtendedProperties.Add("Decimals", "0")
			columnEmployeeFirstName.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnEmployeeFirstName.ExtendedProperties.Add("DomainType", "NameType")
			columnEmployeeFirstName.ExtendedProperties.Add("AllowDBNulls", "true")
			columnEmployeeFirstName.ExtendedProperties.Add("IsInReader", "true")
			columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeFirstName")
			MyBase.Columns.Add(columnEmployeeFirstName)
			' Add EmployeeLastName column
			columnEmployeeLastName = New DataColumn("EmployeeLastName", GetType(System.String), "", System.Data.MappingType.Element)
			columnEmployeeLastName.Caption = "Employee Last Name"
			columnEmployeeLastName.MaxLength = 50
			columnEmployeeLastName.DefaultValue = DBNull.Value
			columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnEmployeeLastName.ExtendedProperties.Add("IsKey", "false")
			columnEmployeeLastName.ExtendedProperties.Add("ReadOnly", "true")
			columnEmployeeLastName.ExtendedProperties.Add("DeklaritType", "svchar")
			columnEmployeeLastName.ExtendedProperties.Add("Description", "Employee Last Name")
			columnEmployeeLastName.ExtendedProperties.Add("Length", "50")
			columnEmployeeLastName.ExtendedProperties.Add("Decimals", "0")
			columnEmployeeLastName.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnEmployeeLastName.ExtendedProperties.Add("DomainType", "NameType")
			columnEmployeeLastName.ExtendedProperties.Add("AllowDBNulls", "true")
			columnEmployeeLastName.ExtendedProperties.Add("IsInReader", "true")
			columnEmployeeLastName.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnEmployeeLastName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeLastName")
			MyBase.Columns.Add(columnEmployeeLastName)
			' Add OrderTotalWeight column
			columnOrderTotalWeight = New DataColumn("OrderTotalWeight", GetType(System.Decimal), "", System.Data.MappingType.Element)
			columnOrderTotalWeight.Caption = "Order Total Weight"
			columnOrderTotalWeight.DefaultValue = DBNull.Value
			columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderTotalWeight.ExtendedProperties.Add("IsKey", "false")
			columnOrderTotalWeight.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderTotalWeight.ExtendedProperties.Add("DeklaritType", "int")
			columnOrderTotalWeight.ExtendedProperties.Add("Description", "Order Total Weight")
			columnOrderTotalWeight.ExtendedProperties.Add("Length", "5")
			' Length and Decimals are metadata only. The Decimal column stores whatever value is
			' assigned, so 12.345 is kept as 12.345 and is not rounded to two places.
			columnOrderTotalWeight.ExtendedProperties.Add("Decimals", "2")
			columnOrderTotalWeight.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderTotalWeight.ExtendedProperties.Add("DomainType", "WeightType")
			columnOrderTotalWeight.ExtendedProperties.Add("AllowDBNulls", "true")
			columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderTotalWeight.ExtendedProperties.Add("Deklarit.InternalName", "OrderTotalWeight")
			MyBase.Columns.Add(columnOrderTotalWeight)
			' Add OrderTotalCost column
			columnOrderTotalCost = New DataColumn("OrderTotalCost", GetType(System.Decimal), "", System.Data.MappingType.Element)
			columnOrderTotalCost.Caption = "Order Total Cost"
			columnOrderTotalCost.DefaultValue = DBNull.Value
			columnOrderTotalCost.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderTotalCost.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderTotalCost.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderTotalCost.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderTotalCost.ExtendedProperties.Add("IsKey", "false")
			columnOrderTotalCost.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderTotalCost.ExtendedProperties.Add("DeklaritType", "int")
			columnOrderTotalCost.ExtendedProperties.Add("Description", "Order Total Cost")
			columnOrderTotalCost.ExtendedProperties.Add("Length", "5")
			columnOrderTotalCost.ExtendedProperties.Add("Decimals", "2")
			columnOrderTotalCost.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderTotalCost.ExtendedProperties.Add("DomainType", "PriceType")
			columnOrderTotalCost.ExtendedProperties.Add("AllowDBNulls", "true")
			columnOrderTotalCost.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderTotalCost.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderTotalCost.ExtendedProperties.Add("Deklarit.InternalName", "OrderTotalCost")
			MyBase.Columns.Add(columnOrderTotalCost)
			' Add OrderPackaged column
			columnOrderPackaged = New DataColumn("OrderPackaged", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnOrderPackaged.Caption = "Order Packaged"
			columnOrderPackaged.DefaultValue = DBNull.Value
			columnOrderPackaged.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderPackaged.ExtendedProperties.Add("IsKey", "false")
			columnOrderPackaged.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderPackaged.ExtendedProperties.Add("DeklaritType", "boolean")
			columnOrderPackaged.ExtendedProperties.Add("Description", "Order Packaged")
			columnOrderPackaged.ExtendedProperties.Add("Length", "1")
			columnOrderPackaged.ExtendedProperties.Add("Decimals", "0")
			columnOrderPackaged.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderPackaged.ExtendedProperties.Add("DomainType", "BooleanType")
			' The metadata says this flag may not be null, yet the column defaults to DBNull.
			' Reading OrderPackaged on a new row before it has been assigned therefore throws
			' StrongTypingException.
			columnOrderPackaged.ExtendedProperties.Add("AllowDBNulls", "false")
			columnOrderPackaged.ExtendedProperties.Add("IsInReader", "true")
			columnOrderPackaged.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderPackaged.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderPackaged.ExtendedProperties.Add("Deklarit.InternalName", "OrderPackaged")
			MyBase.Columns.Add(columnOrderPackaged)
			' Add OrderHalfPackaged column
			columnOrderHalfPackaged = New DataColumn("OrderHalfPackaged", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnOrderHalfPackaged.Caption = "Order Half Packaged"
			columnOrderHalfPackaged.DefaultValue = DBNull.Value
			columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderHalfPackaged.ExtendedProperties.Add("IsKey", "false")
			columnOrderHalfPackaged.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderHalfPackaged.ExtendedProperties.Add("DeklaritType", "boolean")
			columnOrderHalfPackaged.ExtendedProperties.Add("Description", "Order Half Packaged")
			columnOrderHalfPackaged.ExtendedProperties.Add("Length", "1")
			columnOrderHalfPackaged.ExtendedProperties.Add("Decimals", "0")
			columnOrderHalfPackaged.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderHalfPackaged.ExtendedProperties.Add("DomainType", "BooleanType")
			columnOrderHalfPackaged.ExtendedProperties.Add("AllowDBNulls", "false")
			columnOrderHalfPackaged.ExtendedProperties.Add("IsInReader", "true")
			columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderHalfPackaged.ExtendedProperties.Add("Deklarit.InternalName", "OrderHalfPackaged")
			MyBase.Columns.Add(columnOrderHalfPackaged)
			' Add OrderReady column
			columnOrderReady = New DataColumn("OrderReady", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnOrderReady.Caption = "Order Ready"
			columnOrderReady.DefaultValue = DBNull.Value
			columnOrderReady.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderReady.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderReady.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderReady.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderReady.ExtendedProperties.Add("IsKey", "false")
			columnOrderReady.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderReady.ExtendedProperties.Add("DeklaritType", "boolean")
			columnOrderReady.ExtendedProperties.Add("Description", "Order Ready")
			columnOrderReady.ExtendedProperties.Add("Length", "1")
			columnOrderReady.ExtendedProperties.Add("Decimals", "0")
			columnOrderReady.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderReady.ExtendedProperties.Add("DomainType", "BooleanType")
			columnOrderReady.ExtendedProperties.Add("AllowDBNulls", "true")
			columnOrderReady.ExtendedProperties.Add("IsInReader", "true")
			columnOrderReady.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderReady.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderReady.ExtendedProperties.Add("Deklarit.InternalName", "OrderReady")
			MyBase.Columns.Add(columnOrderReady)
			' Add OrderInactive column
			columnOrderInactive = New DataColumn("OrderInactive", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnOrderInactive.Caption = "Order Inactive"
			columnOrderInactive.DefaultValue = DBNull.Value
			columnOrderInactive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderInactive.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderInactive.ExtendedProperties.Add("IsKey", "false")
			columnOrderInactive.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderInactive.ExtendedProperties.Add("DeklaritType", "boolean")
			columnOrderInactive.ExtendedProperties.Add("Description", "Order Inactive")
			columnOrderInactive.ExtendedProperties.Add("Length", "1")
			columnOrderInactive.ExtendedProperties.Add("Decimals", "0")
			columnOrderInactive.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderInactive.ExtendedProperties.Add("DomainType", "BooleanType")
			columnOrderInactive.ExtendedProperties.Add("AllowDBNulls", "false")
			columnOrderInactive.ExtendedProperties.Add("IsInReader", "true")
			columnOrderInactive.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderInactive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderInactive.ExtendedProperties.Add("Deklarit.InternalName", "OrderInactive")
			MyBase.Columns.Add(columnOrderInactive)
			' Add OrderExported column
			columnOrderExported = New DataColumn("OrderExported", GetType(System.Boolean), "", System.Data.MappingType.Element)
			columnOrderExported.Caption = "Order Exported"
			columnOrderExported.DefaultValue = DBNull.Value
			columnOrderExported.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			columnOrderExported.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			columnOrderExported.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			columnOrderExported.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
			columnOrderExported.ExtendedProperties.Add("IsKey", "false")
			columnOrderExported.ExtendedProperties.Add("ReadOnly", "true")
			columnOrderExported.ExtendedProperties.Add("DeklaritType", "boolean")
			columnOrderExported.ExtendedProperties.Add("Description", "Order Exported")
			columnOrderExported.ExtendedProperties.Add("Length", "1")
			columnOrderExported.ExtendedProperties.Add("Decimals", "0")
			columnOrderExported.ExtendedProperties.Add("IsDomainAttribute", "true")
			columnOrderExported.ExtendedProperties.Add("DomainType", "BooleanType")
			columnOrderExported.ExtendedProperties.Add("AllowDBNulls", "true")
			columnOrderExported.ExtendedProperties.Add("IsInReader", "true")
			columnOrderExported.ExtendedProperties.Add("Deklarit.Casing", "default")
			columnOrderExported.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			columnOrderExported.ExtendedProperties.Add("Deklarit.InternalName", "OrderExported")
			MyBase.Columns.Add(columnOrderExported)
			' These two entries describe the table itself rather than any column.
			ExtendedProperties.Add("ParentLvl", "")
			ExtendedProperties.Add("Description", "Orders")
		End Sub
		'-----------------------------------------------------------------------
		Public Function NewOrdersRow() As OrdersRow
			' The row is only created, not added. The caller fills it and passes it to
			' AddOrdersRow; until then it is detached and every field is DBNull.
			Dim rowOrdersRow As OrdersRow = CType(Me.NewRow(), OrdersRow)
			Return rowOrdersRow
		End Function
		'-----------------------------------------------------------------------
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			' This override is what makes NewRow, Merge and deserialization all produce OrdersRow
			' objects, which in turn makes the casts in Item and in the event overrides safe.
			Return New OrdersRow(builder)
		End Function
		'-----------------------------------------------------------------------
		Protected Overrides Function GetRowType() As System.Type
			' This tells the base table which row type to use when it builds arrays of its rows.
			Return GetType(OrdersRow)
		End Function
		'-----------------------------------------------------------------------
		' Implementations of Events below... 
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			' The base handler runs first, so handlers attached to the plain RowChanged event are
			' called before those on OrdersRowChanged.
			MyBase.OnRowChanged(e)
			' The cast to OrdersRow holds because every row in this table is built by
			' NewRowFromBuilder. The event argument keeps the action, such as Add or Change, that
			' the base event reported.
			RaiseEvent OrdersRowChanged(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent OrdersRowChanging(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent OrdersRowDeleted(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent OrdersRowDeleting(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
		End Sub
		'-----------------------------------------------------------------------
		Public Sub RemoveOrdersRow(ByVal row As OrdersRow)
			' Rows.Remove deletes the row and accepts that change straight away, so the row leaves
			' the collection instead of staying behind in the Deleted state for later change
			' tracking.
			Me.Rows.Remove(row)
		End Sub
	End Class 'OrdersDataTable
#End Region
#Region "OrdersRow"
	'-----------------------------------------------------------------------
	''' <summary>
	'''		Represents strongly named DataRow class.
	'''	</summary>
	''' 
	Public Class OrdersRow
		Inherits DataRow
		' DataTable
		Private tableOrders As OrdersDataTable
		'-----------------------------------------------------------------------
		Friend Sub New(ByVal rb As DataRowBuilder)
			' Rows are built only by the table through NewRowFromBuilder, so Table is already set
			' when this constructor runs.
			MyBase.New(rb)
			' The owning table is cached so that each accessor can reach its column field without
			' looking the table up again. The cache is never updated afterward.
			tableOrders = CType(Me.Table, OrdersDataTable)
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderID() As Integer
			Get
				Try
					' A DBNull value cannot be converted to Integer, so the conversion throws
					' InvalidCastException. This is the path taken for any new row whose OrderID
					' was never set. Call IsOrderIDNull first to avoid it.
					Return CType(Me(tableOrders.OrderIDColumn), Integer)
				Catch e As InvalidCastException
					' The InvalidCastException is kept as the inner exception. Callers see
					' StrongTypingException for every null read, the same way in each getter of
					' this class.
					Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Integer)
				' If the row is attached, assigning a value raises the row-changing and
				' row-changed events, and through them the typed table events.
				Me(tableOrders.OrderIDColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsOrderIDNull() As Boolean
			' IsNull checks the current value through the cached column field, so it depends on
			' InitVars having linked that field.
			Return IsNull(tableOrders.OrderIDColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetOrderIDNull()
			' Convert.DBNull and DBNull.Value are the same value. After this call, the getter
			' throws until a new value is assigned.
			Me(tableOrders.OrderIDColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property OrderNo() As String
			Get
				Try
					' The getter throws for DBNull even with a String result type, because
					' converting DBNull to String raises InvalidCastException.
					Return CType(Me(tableOrders.OrderNoColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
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
		Public Property OrderAccountID() As String
			Get
				Try
					Return CType(Me(tableOrders.OrderAccountIDColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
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
		Public Property OrderedDate() As Date
			Get
				Try
					' Date is the language's name for DateTime, which matches the column's
					' DateTime type.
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
		Public Property GroupID() As Integer
			Get
				Try
					' GroupID is marked nullable in the metadata and defaults to DBNull, so rows
					' without a group read as null here. Check IsGroupIDNull before using the
					' value.
					Return CType(Me(tableOrders.GroupIDColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value GroupID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Integer)
				Me(tableOrders.GroupIDColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsGroupIDNull() As Boolean
			Return IsNull(tableOrders.GroupIDColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetGroupIDNull()
			Me(tableOrders.GroupIDColumn) = System.Convert.DBNull
		End Sub
		'-----------------------------------------------------------------------
		Public Property GroupName() As String
			Get
				Try
					Return CType(Me(tableOrders.GroupNameColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value GroupName because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(tableOrders.GroupNameColumn) = Value
			End Set
		End Property
		'-----------------------------------------------------------------------
		Public Function IsGroupNameNull() As Boolean
			Return IsNull(tableOrders.GroupNameColumn)
		End Function
		'-----------------------------------------------------------------------
		Public Sub SetGroupNameNull()
			Me(tableOrders.GroupNameColumn) = System.Convert.DBNull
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
					' The value is returned as stored, with no scaling or rounding to the two
					' decimals recorded in the column metadata.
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
					' This flag and the other Boolean flags below throw here when they are still
					' DBNull, because DBNull does not convert to Boolean.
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
					' OrderExported is read like the other flags, so code that tests it must
					' handle DBNull through IsOrderExportedNull.
					Return CType(Me(tableOrders.OrderExportedColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value OrderExported because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Boolean)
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
		''' The row and the action are set once by the constructor and exposed only through
		''' read-only properties, so each event argument is fixed after construction.
		''' </summary>
		Private eventRow As OrdersRow
		Private eventAction As DataRowAction
		'-----------------------------------------------------------------------
		Public Sub New(ByVal row As OrdersRow, ByVal action As DataRowAction)
			' The row and the action are taken as given, and no check is made for a row value of
			' Nothing.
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
	''' All four typed table events use this signature. Handlers receive the table as sender and an
	''' OrdersRowChangeEvent with the affected row and the action.
	''' </summary>
	Public Delegate Sub OrdersRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersRowChangeEvent)
#End Region
End Class 'AccountingExportGroupDataSet
#End Region
