' Typed ADO.NET DataSet holding one ProductLocation table with an integer key, a description of up
' to 100 characters and an active flag, read and written through typed ProductLocationRow
' properties. A new instance builds its table and columns in InitClass; instances rebuilt from
' XML, from binary serialization or by Clone get their columns from the source schema, and
' InitVars must then run so the typed column fields point at those columns. The table wraps the
' standard row events in typed events whose arguments carry a ProductLocationRow and its
' DataRowAction.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

<Serializable(), System.ComponentModel.DesignerAttribute("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class ProductLocationDataSet
	Inherits DataSet
	''' <summary>
	''' Set by InitClass or InitVars; stays Nothing when deserialized input has no ProductLocation
	''' table.
	''' </summary>
	Public tableProductLocation As ProductLocationDataTable

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property ProductLocation() As ProductLocationDataTable
		Get
			Return Me.tableProductLocation
		End Get
	End Property

	Public Sub New()
		MyBase.New()
		Me.InitClass()
	End Sub

	''' <summary>
	''' Writes the schema into memory and rewinds to position 0 before reading it back; without the
	''' rewind XmlSchema.Read would start at the end of the stream.
	''' </summary>
	Protected Overrides Function GetSchemaSerializable() As XmlSchema
		Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
		Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
	End Function

	''' <summary>
	''' Loads the XML into a plain DataSet, adds an empty typed table carrying only the source
	''' table's settings, copies the DataSet-level settings, then Merge with MissingSchemaAction.Add
	''' brings in the columns and rows. InitVars runs last because the typed column fields can only
	''' be bound once the merge has created the columns.
	''' </summary>
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
		Me.Reset()
		Dim ds As DataSet = New DataSet()
		ds.ReadXml(reader)
		If Not (ds.Tables("ProductLocation") Is Nothing) Then
			Me.Tables.Add(New ProductLocationDataTable(ds.Tables("ProductLocation")))
		End If
		Me.DataSetName = ds.DataSetName
		Me.Prefix = ds.Prefix
		Me.Namespace = ds.Namespace
		Me.Locale = ds.Locale
		Me.CaseSensitive = ds.CaseSensitive
		Me.EnforceConstraints = ds.EnforceConstraints
		Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
		Me.InitVars()
	End Sub

	''' <summary>
	''' Binary deserialization path: when an "XmlSchema" entry exists, the shape is rebuilt from
	''' that schema the same way ReadXmlSerializable does; otherwise InitClass builds the default
	''' shape. GetSerializationData runs in both cases to load the serialized data.
	''' </summary>
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		Dim schema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
		If (Not (schema) Is Nothing) Then
			Dim ds As DataSet = New DataSet()
			Dim schemaReader As XmlTextReader = New XmlTextReader(New System.IO.StringReader(schema))
			' With no resolver, reading the schema does not fetch any external resource the schema
			' text refers to.
			schemaReader.XmlResolver = Nothing
			ds.ReadXmlSchema(schemaReader)
			If (Not (ds.Tables("ProductLocation")) Is Nothing) Then
				Me.Tables.Add(New ProductLocationDataTable(ds.Tables("ProductLocation")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
			Me.InitVars()
		Else
			Me.InitClass()
		End If
		Me.GetSerializationData(info, context)
	End Sub

	''' <summary>
	''' Builds the default shape for a new instance: names, the ProductLocation table and metadata
	''' strings in ExtendedProperties; nothing in this file reads those entries.
	''' </summary>
	Private Sub InitClass()
		Me.DataSetName = "ProductLocationDataSet"
		Me.Namespace = "http://www.tempuri.org/ProductLocation"

		Me.tableProductLocation = New ProductLocationDataTable()
		Me.Tables.Add(Me.tableProductLocation)

		Me.ExtendedProperties.Add("DataAdapterName", "ProductLocationDataAdapter")
		Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2057")
		Me.ExtendedProperties.Add("DataSetName", "ProductLocationDataSet")
		Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductLocationDataAdapter")
		Me.ExtendedProperties.Add("ObjectName", "ProductLocation")
		Me.ExtendedProperties.Add("ObjectDescription", "ProductLocation")
		Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
		Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
		Me.ExtendedProperties.Add("NameSpace", "RALBETO")
		Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
		Me.ExtendedProperties.Add("CachePriority", "Medium")
	End Sub

	Public Overrides Function Clone() As DataSet
		' Clone copies structure only, so InitVars must then point the clone's typed field at the
		' clone's own table rather than leave it unset.
		Dim cln As ProductLocationDataSet = CType(MyBase.Clone(), ProductLocationDataSet)
		cln.InitVars()
		Return cln
	End Function

	Friend Sub InitVars()
		' Looks the table up by name; if it is absent the field becomes Nothing and the column
		' binding is skipped.
		Me.tableProductLocation = CType(Me.Tables("ProductLocation"), ProductLocationDataTable)
		If (Not (Me.tableProductLocation) Is Nothing) Then
			Me.tableProductLocation.InitVars()
		End If
	End Sub

	''' <summary>
	''' Returning False keeps designer serialization from writing Tables and Relations; the table is
	''' reached through the ProductLocation property, whose Content visibility serializes its
	''' contents.
	''' </summary>
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return False
	End Function

	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return False
	End Function

	Private Function ShouldSerializeProductLocation() As Boolean
		Return False
	End Function

	''' <summary>
	''' Typed table: columns are exposed as fields and properties, rows are created as
	''' ProductLocationRow, and the enumerator yields those rows.
	''' </summary>
	<Serializable()> _
	Public Class ProductLocationDataTable
		Inherits DataTable
		Implements System.Collections.IEnumerable
		''' <summary>
		''' Column fields are assigned by InitClass for new tables and by InitVars after
		''' deserialization or cloning.
		''' </summary>
		Public columnProductLocationID As DataColumn
		Public columnProductLocationDescription As DataColumn
		Public columnProductLocationActive As DataColumn

		Friend Sub New()
			MyBase.New("ProductLocation")
			Me.InitClass()
		End Sub

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		''' <summary>
		''' Copies only table-level settings, not columns or rows; the caller merges those in
		''' afterwards. The source table must belong to a DataSet because its settings are compared
		''' with that DataSet's.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New(table.TableName)
			' CaseSensitive, Locale and Namespace are copied only when the source table overrides
			' its DataSet's value; otherwise they are left to come from the DataSet this table
			' joins.
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then
				Me.CaseSensitive = table.CaseSensitive
			End If

			' Cultures are compared by their names, e.g. "en-US" against "en-US" counts as equal
			' and the Locale is not copied.
			If table.Locale.ToString <> table.DataSet.Locale.ToString Then
				Me.Locale = table.Locale
			End If
			If table.Namespace <> table.DataSet.Namespace Then
				Me.Namespace = table.Namespace
			End If

			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
			Me.DisplayExpression = table.DisplayExpression
		End Sub

		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		Public ReadOnly Property ProductLocationIDColumn() As DataColumn
			Get
				Return Me.columnProductLocationID
			End Get
		End Property

		Public ReadOnly Property ProductLocationDescriptionColumn() As DataColumn
			Get
				Return Me.columnProductLocationDescription
			End Get
		End Property

		Public ReadOnly Property ProductLocationActiveColumn() As DataColumn
			Get
				Return Me.columnProductLocationActive
			End Get
		End Property

		Default Public ReadOnly Property Item(ByVal index As Integer) As ProductLocationRow
			Get
				' Out-of-range indexes throw from the Rows collection; the cast holds because
				' NewRowFromBuilder creates every row as ProductLocationRow.
				Return CType(Me.Rows(index), ProductLocationRow)
			End Get
		End Property

		Public Event ProductLocationRowChanged As ProductLocationRowChangeEventHandler
		Public Event ProductLocationRowChanging As ProductLocationRowChangeEventHandler
		Public Event ProductLocationRowDeleted As ProductLocationRowChangeEventHandler
		Public Event ProductLocationRowDeleting As ProductLocationRowChangeEventHandler

		Public Overloads Sub AddProductLocationRow(ByVal row As ProductLocationRow)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' The ID is not set here: the AutoIncrement column assigns it, so on a fresh table the
		''' first added row gets -1, the second -2, and so on.
		''' </summary>
		Public Overloads Function AddProductLocationRow(ByVal productLocationDescription As String, ByVal productLocationActive As Boolean) As ProductLocationRow
			Dim rowProductLocationRow As ProductLocationRow = CType(Me.NewRow(), ProductLocationRow)
			' The description must be non-null and at most 100 characters, or the column rejects
			' it.
			rowProductLocationRow("ProductLocationDescription") = productLocationDescription
			rowProductLocationRow("ProductLocationActive") = productLocationActive
			Me.Rows.Add(rowProductLocationRow)
			Return rowProductLocationRow
		End Function

		Public Function FindByProductLocationID(ByVal productLocationID As Integer) As ProductLocationRow
			' Searches by the primary key set in InitClass and returns Nothing when no row
			' matches; Rows.Find throws if the table has no primary key.
			Return CType(Me.Rows.Find(New Object() {productLocationID}), ProductLocationRow)
		End Function

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return Me.Rows.GetEnumerator()
		End Function

		''' <summary>
		''' Same rebinding as the DataSet's Clone: the copied columns are new objects, so the typed
		''' fields must be looked up again.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As ProductLocationDataTable = CType(MyBase.Clone(), ProductLocationDataTable)
			cln.InitVars()
			Return cln
		End Function

		Friend Sub InitVars()
			' Columns are found by name; a missing column leaves its field Nothing, and the typed
			' row properties using it will then fail.
			Me.columnProductLocationID = MyBase.Columns("ProductLocationID")
			Me.columnProductLocationDescription = MyBase.Columns("ProductLocationDescription")
			Me.columnProductLocationActive = MyBase.Columns("ProductLocationActive")
		End Sub

		''' <summary>
		''' Defines the three columns, their constraints and metadata, and makes ProductLocationID
		''' the primary key.
		''' </summary>
		Public Sub InitClass()
			Me.columnProductLocationID = New DataColumn("ProductLocationID", GetType(Integer), "", System.Data.MappingType.Element)
			Me.columnProductLocationID.AllowDBNull = False
			Me.columnProductLocationID.Caption = "Product Location ID"
			Me.columnProductLocationID.Unique = True
			Me.columnProductLocationID.AutoIncrement = True
			' Seed -1 with step -1 gives locally added rows the IDs -1, -2, -3, and so on.
			Me.columnProductLocationID.AutoIncrementSeed = -1
			Me.columnProductLocationID.AutoIncrementStep = -1
			Me.columnProductLocationID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnProductLocationID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnProductLocationID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnProductLocationID.ExtendedProperties.Add("AutoNumber", "true")
			Me.columnProductLocationID.ExtendedProperties.Add("IsKey", "true")
			Me.columnProductLocationID.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnProductLocationID.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnProductLocationID.ExtendedProperties.Add("Description", "ID")
			Me.columnProductLocationID.ExtendedProperties.Add("Length", "5")
			Me.columnProductLocationID.ExtendedProperties.Add("Decimals", "0")
			Me.columnProductLocationID.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnProductLocationID.ExtendedProperties.Add("DomainType", "AutoIDType")
			Me.columnProductLocationID.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnProductLocationID.ExtendedProperties.Add("IsInReader", "true")
			Me.columnProductLocationID.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnProductLocationID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnProductLocationID.ExtendedProperties.Add("Deklarit.InternalName", "ProductLocationID")

			MyBase.Columns.Add(Me.columnProductLocationID)

			Me.columnProductLocationDescription = New DataColumn("ProductLocationDescription", GetType(String), "", System.Data.MappingType.Element)
			' A non-nullable column with a DBNull default means a new row starts null here, so the
			' description must be set before the row is added or Rows.Add fails.
			Me.columnProductLocationDescription.AllowDBNull = False
			Me.columnProductLocationDescription.Caption = "Product Location Description"
			' Assigning a string longer than 100 characters to this column throws.
			Me.columnProductLocationDescription.MaxLength = 100
			Me.columnProductLocationDescription.DefaultValue = System.Convert.DBNull
			Me.columnProductLocationDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnProductLocationDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnProductLocationDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnProductLocationDescription.ExtendedProperties.Add("IsKey", "false")
			Me.columnProductLocationDescription.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnProductLocationDescription.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnProductLocationDescription.ExtendedProperties.Add("Description", "Description")
			Me.columnProductLocationDescription.ExtendedProperties.Add("Length", "100")
			Me.columnProductLocationDescription.ExtendedProperties.Add("Decimals", "0")
			Me.columnProductLocationDescription.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnProductLocationDescription.ExtendedProperties.Add("IsInReader", "true")
			Me.columnProductLocationDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnProductLocationDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnProductLocationDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductLocationDescription")

			MyBase.Columns.Add(Me.columnProductLocationDescription)

			Me.columnProductLocationActive = New DataColumn("ProductLocationActive", GetType(Boolean), "", System.Data.MappingType.Element)
			' Like the description, the flag starts as DBNull in a new row and must be assigned
			' before the row is added.
			Me.columnProductLocationActive.AllowDBNull = False
			Me.columnProductLocationActive.Caption = "Product Location Active"
			Me.columnProductLocationActive.DefaultValue = System.Convert.DBNull
			Me.columnProductLocationActive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnProductLocationActive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnProductLocationActive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnProductLocationActive.ExtendedProperties.Add("IsKey", "false")
			Me.columnProductLocationActive.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnProductLocationActive.ExtendedProperties.Add("DeklaritType", "boolean")
			Me.columnProductLocationActive.ExtendedProperties.Add("Description", "Active")
			Me.columnProductLocationActive.ExtendedProperties.Add("Length", "1")
			Me.columnProductLocationActive.ExtendedProperties.Add("Decimals", "0")
			Me.columnProductLocationActive.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnProductLocationActive.ExtendedProperties.Add("DomainType", "BooleanType")
			Me.columnProductLocationActive.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnProductLocationActive.ExtendedProperties.Add("IsInReader", "true")
			Me.columnProductLocationActive.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnProductLocationActive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnProductLocationActive.ExtendedProperties.Add("Deklarit.InternalName", "ProductLocationActive")

			MyBase.Columns.Add(Me.columnProductLocationActive)

			' FindByProductLocationID depends on this key, and it also enforces unique IDs within
			' the table.
			Me.PrimaryKey = New DataColumn() {Me.columnProductLocationID}
			Me.ExtendedProperties.Add("ParentLvl", "")
			Me.ExtendedProperties.Add("LevelName", "ProductLocation")
			Me.ExtendedProperties.Add("Description", "ProductLocation")
			Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
		End Sub

		''' <summary>
		''' The row is created but not added; set its description and active flag, then pass it to
		''' AddProductLocationRow.
		''' </summary>
		Public Function NewProductLocationRow() As ProductLocationRow
			Dim rowProductLocationRow As ProductLocationRow = CType(Me.NewRow(), ProductLocationRow)
			Return rowProductLocationRow
		End Function

		''' <summary>
		''' NewRow calls this hook, so every row the table creates is a ProductLocationRow; the
		''' casts in Item, FindByProductLocationID and the event handlers rely on it.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New ProductLocationRow(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(ProductLocationRow)
		End Function

		''' <summary>
		''' The base handlers run first, and the typed event is raised only when a handler is
		''' attached, so no event arguments are created otherwise; the same pattern repeats for the
		''' other three row events.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If Not (Me.ProductLocationRowChangedEvent Is Nothing) Then
				RaiseEvent ProductLocationRowChanged(Me, New ProductLocationRowChangeEvent(CType(e.Row, ProductLocationRow), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If Not (Me.ProductLocationRowChangingEvent Is Nothing) Then
				RaiseEvent ProductLocationRowChanging(Me, New ProductLocationRowChangeEvent(CType(e.Row, ProductLocationRow), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If Not (Me.ProductLocationRowDeletedEvent Is Nothing) Then
				RaiseEvent ProductLocationRowDeleted(Me, New ProductLocationRowChangeEvent(CType(e.Row, ProductLocationRow), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If Not (Me.ProductLocationRowDeletingEvent Is Nothing) Then
				RaiseEvent ProductLocationRowDeleting(Me, New ProductLocationRowChangeEvent(CType(e.Row, ProductLocationRow), e.Action))
			End If
		End Sub

		''' <summary>
		''' Remove takes the row out of the collection instead of marking it deleted, so it leaves
		''' no Deleted row for a later update to act on.
		''' </summary>
		Public Sub RemoveProductLocationRow(ByVal row As ProductLocationRow)
			Me.Rows.Remove(row)
		End Sub

	End Class

	''' <summary>
	''' Typed row whose properties read and write the table's columns through the cached column
	''' fields.
	''' </summary>
	Public Class ProductLocationRow
		Inherits DataRow
		Public tableProductLocation As ProductLocationDataTable

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' Caches the typed table so each property can reach the column objects without a cast.
			Me.tableProductLocation = CType(Me.Table, ProductLocationDataTable)
		End Sub

		Public Property ProductLocationID() As Integer
			Get
				' The key column does not allow nulls, so this getter reads it without a null
				' check.
				Return CType(Me(Me.tableProductLocation.ProductLocationIDColumn), Integer)
			End Get
			Set(ByVal Value As Integer)
				Me(Me.tableProductLocation.ProductLocationIDColumn) = Value
			End Set
		End Property

		Public Function IsProductLocationIDNull() As Boolean
			Return Me.IsNull(Me.tableProductLocation.ProductLocationIDColumn)
		End Function

		Public Property ProductLocationDescription() As String
			Get
				' A DBNull value fails the cast; the exception is rethrown as
				' StrongTypingException, so call IsProductLocationDescriptionNull first when the
				' row may be unset.
				Try 
					Return CType(Me(Me.tableProductLocation.ProductLocationDescriptionColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductLocationDescription because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As String)
				Me(Me.tableProductLocation.ProductLocationDescriptionColumn) = Value
			End Set
		End Property

		Public Function IsProductLocationDescriptionNull() As Boolean
			Return Me.IsNull(Me.tableProductLocation.ProductLocationDescriptionColumn)
		End Function

		Public Sub SetProductLocationDescriptionNull()
			' The column was created with AllowDBNull False, so its null check applies to the
			' DBNull set here.
			Me(Me.tableProductLocation.ProductLocationDescriptionColumn) = System.Convert.DBNull
		End Sub

		Public Property ProductLocationActive() As Boolean
			Get
				Try 
					' Same DBNull handling as the description getter; check
					' IsProductLocationActiveNull first to avoid the exception.
					Return CType(Me(Me.tableProductLocation.ProductLocationActiveColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductLocationActive because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Boolean)
				Me(Me.tableProductLocation.ProductLocationActiveColumn) = Value
			End Set
		End Property

		Public Function IsProductLocationActiveNull() As Boolean
			Return Me.IsNull(Me.tableProductLocation.ProductLocationActiveColumn)
		End Function

		Public Sub SetProductLocationActiveNull()
			Me(Me.tableProductLocation.ProductLocationActiveColumn) = System.Convert.DBNull
		End Sub

	End Class

	''' <summary>
	''' Event arguments for the four typed row events, holding the affected row and the
	''' DataRowAction from the underlying event.
	''' </summary>
	Public Class ProductLocationRowChangeEvent
		Inherits EventArgs
		Public eventRow As ProductLocationRow
		Public eventAction As DataRowAction

		Public Sub New(ByVal row As ProductLocationRow, ByVal action As DataRowAction)
			MyBase.New()
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row() As ProductLocationRow
			Get
				Return Me.eventRow
			End Get
		End Property

		Public ReadOnly Property Action() As DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property

	End Class

	''' <summary>
	''' Signature shared by all four typed row events; the sender is the ProductLocationDataTable
	''' raising the event.
	''' </summary>
	Public Delegate Sub ProductLocationRowChangeEventHandler(ByVal sender As Object, ByVal e As ProductLocationRowChangeEvent)

End Class
