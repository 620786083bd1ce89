Option Strict Off


Imports System.Collections
Imports System.ComponentModel
Imports Deklarit
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Xml
Imports System.Runtime.InteropServices


<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class SuburbDataSet
	Inherits DataSet

	Public Delegate Sub SuburbRowChangeEventHandler(ByVal sender As Object, ByVal e As SuburbRowChangeEvent)

	Public tableSuburb As SuburbDataTable

	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property Suburb() As SuburbDataTable
		Get
			Return tableSuburb
		End Get
	End Property

	Public Sub New()
		MyBase.New
		Me.InitClass
	End Sub

	Protected Overloads Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema

		Dim stream As New MemoryStream()
		Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)

	End Function

	Protected Overloads Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)

		Me.Reset()
		Dim ds As New DataSet()
		ds.ReadXml(reader)
		If Not (ds.Tables("Suburb") Is Nothing) Then
			Me.Tables.Add(New SuburbDataTable(ds.Tables("Suburb")))
		End If
		Me.DataSetName = ds.DataSetName
		Me.Prefix = ds.Prefix
		Me.Namespace = ds.Namespace
		Me.Locale = ds.Locale
		Me.CaseSensitive = ds.CaseSensitive
		Me.EnforceConstraints = ds.EnforceConstraints
		Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
		Me.InitVars

	End Sub

	Protected Sub New(ByVal info As SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

		Dim schema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),System.String)
		If (Not (schema) Is Nothing) Then
			Dim ds As New DataSet()
			ds.ReadXmlSchema(New XmlTextReader(New StringReader(schema)))
			If (Not (ds.Tables("Suburb")) Is Nothing) Then
				Me.Tables.Add(New SuburbDataTable(ds.Tables("Suburb")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
			Me.InitVars
		Else
			Me.InitClass
		End If
		Me.GetSerializationData(info, context)
	End Sub

	Private Sub InitClass()

		Me.DataSetName = "SuburbDataSet"
		Me.Namespace = "http://www.tempuri.org/Suburb"
		Me.tableSuburb = New SuburbDataTable()
		Me.Tables.Add(tableSuburb)
		Me.ExtendedProperties.Add("DataAdapterName", "SuburbDataAdapter")
		Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2005")
		Me.ExtendedProperties.Add("DataSetName", "SuburbDataSet")
		Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ISuburbDataAdapter")
		Me.ExtendedProperties.Add("ObjectName", "Suburb")
		Me.ExtendedProperties.Add("ObjectDescription", "Suburb")
		Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
		Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
		Me.ExtendedProperties.Add("NameSpace", "RALBETO")
		Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
		Me.ExtendedProperties.Add("CachePriority", "Medium")

	End Sub

	Public Overrides Function Clone() As DataSet

		Dim cln As SuburbDataSet = CType(MyBase.Clone, SuburbDataSet)
		cln.InitVars
		Return cln

	End Function

	Friend Sub InitVars()

		Me.tableSuburb = CType(Me.Tables("Suburb"),SuburbDataSet.SuburbDataTable)
		If (Not (Me.tableSuburb) Is Nothing) Then
			Me.tableSuburb.InitVars
		End If

	End Sub

	Protected Overloads Overrides Function ShouldSerializeTables() As Boolean

		Return false

	End Function

	Protected Overloads Overrides Function ShouldSerializeRelations() As Boolean

		Return false

	End Function

	Private Function ShouldSerializeSuburb() As Boolean

		Return false

	End Function

	<Serializable()> _
	Public Class SuburbDataTable
		Inherits DataTable
		Implements IEnumerable
	
		Public columnSuburbID As DataColumn
		Public columnSuburbName As DataColumn
		Public columnSuburbPostcode As DataColumn
		Public columnSuburbState As DataColumn
	
		Friend Sub New()
			MyBase.New("Suburb")
			Me.InitClass
		End Sub
	
		Protected Sub New(ByVal info As SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars
		End Sub
	
		Friend Sub New(ByVal table As DataTable)
			MyBase.New(table.TableName)
			If (Not (table.CaseSensitive = table.DataSet.CaseSensitive)) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If (Not (table.Locale.ToString = table.DataSet.Locale.ToString)) Then
				Me.Locale = table.Locale
			End If
			If (Not (table.Namespace = table.DataSet.Namespace)) Then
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
	
		Public ReadOnly Property SuburbIDColumn() As DataColumn
			Get
				Return columnSuburbID
			End Get
		End Property
	
		Public ReadOnly Property SuburbNameColumn() As DataColumn
			Get
				Return columnSuburbName
			End Get
		End Property
	
		Public ReadOnly Property SuburbPostcodeColumn() As DataColumn
			Get
				Return columnSuburbPostcode
			End Get
		End Property
	
		Public ReadOnly Property SuburbStateColumn() As DataColumn
			Get
				Return columnSuburbState
			End Get
		End Property
	
		Default Public ReadOnly Property Item(ByVal index As Integer) As SuburbRow
			Get
				Return CType(Me.Rows(index),SuburbRow)
			End Get
		End Property
	
		Public Event SuburbRowChanged As SuburbRowChangeEventHandler
	
		Public Event SuburbRowChanging As SuburbRowChangeEventHandler
	
		Public Event SuburbRowDeleted As SuburbRowChangeEventHandler
	
		Public Event SuburbRowDeleting As SuburbRowChangeEventHandler
	
		Public Overloads Sub AddSuburbRow(ByVal row As SuburbRow)
			Me.Rows.Add(row)
		End Sub
	
	
		Public Overloads Function AddSuburbRow(ByVal suburbName As String, ByVal suburbPostcode As String, ByVal suburbState As String) As SuburbRow
			Dim rowSuburbRow As SuburbRow = CType(Me.NewRow,SuburbRow)
			rowSuburbRow("SuburbName") = suburbName
			rowSuburbRow("SuburbPostcode") = suburbPostcode
			rowSuburbRow("SuburbState") = suburbState
			Me.Rows.Add(rowSuburbRow)
			Return rowSuburbRow
		End Function
	
		Public Function FindBySuburbID(ByVal suburbID As Integer) As SuburbRow
			Return CType(Me.Rows.Find(New Object() {suburbID}),SuburbRow)
		End Function
	
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return Me.Rows.GetEnumerator
		End Function
	
		Public Overrides Function Clone() As DataTable
			Dim cln As SuburbDataTable = CType(MyBase.Clone, SuburbDataTable)
			cln.InitVars
			Return cln
		End Function
	
		Friend Sub InitVars()
			Me.columnSuburbID = MyBase.Columns("SuburbID")
			Me.columnSuburbName = MyBase.Columns("SuburbName")
			Me.columnSuburbPostcode = MyBase.Columns("SuburbPostcode")
			Me.columnSuburbState = MyBase.Columns("SuburbState")
		End Sub
	
		Public Sub InitClass()
			Me.columnSuburbID = New DataColumn("SuburbID", GetType(System.Int32), "", System.Data.MappingType.Element)
			Me.columnSuburbID.AllowDBNull = false
			Me.columnSuburbID.Caption = "Suburb ID"
			Me.columnSuburbID.Unique = true
			Me.columnSuburbID.AutoIncrement = true
			Me.columnSuburbID.AutoIncrementSeed = -1
			Me.columnSuburbID.AutoIncrementStep = -1
			Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnSuburbID.ExtendedProperties.Add("AutoNumber", "true")
			Me.columnSuburbID.ExtendedProperties.Add("IsKey", "true")
			Me.columnSuburbID.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnSuburbID.ExtendedProperties.Add("DeklaritType", "int")
			Me.columnSuburbID.ExtendedProperties.Add("Description", "Suburb ID")
			Me.columnSuburbID.ExtendedProperties.Add("Length", "5")
			Me.columnSuburbID.ExtendedProperties.Add("Decimals", "0")
			Me.columnSuburbID.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnSuburbID.ExtendedProperties.Add("DomainType", "AutoIDType")
			Me.columnSuburbID.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnSuburbID.ExtendedProperties.Add("IsInReader", "true")
			Me.columnSuburbID.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnSuburbID.ExtendedProperties.Add("Deklarit.InternalName", "SuburbID")
			MyBase.Columns.Add(Me.columnSuburbID)
			Me.columnSuburbName = New DataColumn("SuburbName", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnSuburbName.AllowDBNull = false
			Me.columnSuburbName.Caption = "Suburb Name"
			Me.columnSuburbName.MaxLength = 50
			Me.columnSuburbName.DefaultValue = System.Convert.DBNull
			Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnSuburbName.ExtendedProperties.Add("IsKey", "false")
			Me.columnSuburbName.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnSuburbName.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnSuburbName.ExtendedProperties.Add("Description", "Suburb Name")
			Me.columnSuburbName.ExtendedProperties.Add("Length", "50")
			Me.columnSuburbName.ExtendedProperties.Add("Decimals", "0")
			Me.columnSuburbName.ExtendedProperties.Add("IsDomainAttribute", "true")
			Me.columnSuburbName.ExtendedProperties.Add("DomainType", "NameType")
			Me.columnSuburbName.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnSuburbName.ExtendedProperties.Add("IsInReader", "true")
			Me.columnSuburbName.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnSuburbName.ExtendedProperties.Add("Deklarit.InternalName", "SuburbName")
			MyBase.Columns.Add(Me.columnSuburbName)
			Me.columnSuburbPostcode = New DataColumn("SuburbPostcode", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnSuburbPostcode.AllowDBNull = false
			Me.columnSuburbPostcode.Caption = "Suburb Postcode"
			Me.columnSuburbPostcode.MaxLength = 10
			Me.columnSuburbPostcode.DefaultValue = System.Convert.DBNull
			Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnSuburbPostcode.ExtendedProperties.Add("IsKey", "false")
			Me.columnSuburbPostcode.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnSuburbPostcode.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnSuburbPostcode.ExtendedProperties.Add("Description", "Suburb Postcode")
			Me.columnSuburbPostcode.ExtendedProperties.Add("Length", "10")
			Me.columnSuburbPostcode.ExtendedProperties.Add("Decimals", "0")
			Me.columnSuburbPostcode.ExtendedProperties.Add("AllowDBNulls", "false")
			Me.columnSuburbPostcode.ExtendedProperties.Add("IsInReader", "true")
			Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.InternalName", "SuburbPostcode")
			MyBase.Columns.Add(Me.columnSuburbPostcode)
			Me.columnSuburbState = New DataColumn("SuburbState", GetType(System.String), "", System.Data.MappingType.Element)
			Me.columnSuburbState.AllowDBNull = true
			Me.columnSuburbState.Caption = "Suburb State"
			Me.columnSuburbState.MaxLength = 50
			Me.columnSuburbState.DefaultValue = System.Convert.DBNull
			Me.columnSuburbState.ExtendedProperties.Add("Deklarit.IsDescription", "false")
			Me.columnSuburbState.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
			Me.columnSuburbState.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
			Me.columnSuburbState.ExtendedProperties.Add("IsKey", "false")
			Me.columnSuburbState.ExtendedProperties.Add("ReadOnly", "false")
			Me.columnSuburbState.ExtendedProperties.Add("DeklaritType", "svchar")
			Me.columnSuburbState.ExtendedProperties.Add("Description", "Suburb State")
			Me.columnSuburbState.ExtendedProperties.Add("Length", "50")
			Me.columnSuburbState.ExtendedProperties.Add("Decimals", "0")
			Me.columnSuburbState.ExtendedProperties.Add("AllowDBNulls", "true")
			Me.columnSuburbState.ExtendedProperties.Add("IsInReader", "true")
			Me.columnSuburbState.ExtendedProperties.Add("Deklarit.Casing", "default")
			Me.columnSuburbState.ExtendedProperties.Add("Deklarit.IsPassword", "false")
			Me.columnSuburbState.ExtendedProperties.Add("Deklarit.InternalName", "SuburbState")
			MyBase.Columns.Add(Me.columnSuburbState)
			Me.PrimaryKey = New DataColumn() {Me.columnSuburbID}
			Me.ExtendedProperties.Add("ParentLvl", "")
			Me.ExtendedProperties.Add("LevelName", "Suburb")
			Me.ExtendedProperties.Add("Description", "Suburb")
			Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
		End Sub
	
		Public Function NewSuburbRow() As SuburbRow
			Dim rowSuburbRow As SuburbRow = CType(Me.NewRow,SuburbRow)
			Return rowSuburbRow
		End Function
	
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New SuburbRow(builder)
		End Function
	
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(SuburbRow)
		End Function
	
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			RaiseEvent SuburbRowChanged(Me, New SuburbRowChangeEvent(CType(e.Row,SuburbRow), e.Action))
		End Sub
	
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent SuburbRowChanging(Me, New SuburbRowChangeEvent(CType(e.Row,SuburbRow), e.Action))
		End Sub
	
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent SuburbRowDeleted(Me, New SuburbRowChangeEvent(CType(e.Row,SuburbRow), e.Action))
		End Sub
	
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent SuburbRowDeleting(Me, New SuburbRowChangeEvent(CType(e.Row,SuburbRow), e.Action))
		End Sub
	
		Public Sub RemoveSuburbRow(ByVal row As SuburbRow)
			Me.Rows.Remove(row)
		End Sub
	
	End Class

	Public Class SuburbRow
		Inherits DataRow
	
		Public tableSuburb As SuburbDataTable
	
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			Me.tableSuburb = CType(Me.Table,SuburbDataTable)
		End Sub
	
		Public Property SuburbID() As Integer
			Get
				Return CType(Me(Me.tableSuburb.SuburbIDColumn),System.Int32)
			End Get
			Set
				Me(Me.tableSuburb.SuburbIDColumn) = value
			End Set
		End Property
	
		Public Function IsSuburbIDNull() As Boolean
			Return Me.IsNull(Me.tableSuburb.SuburbIDColumn)
		End Function
	
		Public Property SuburbName() As String
			Get
				Try 
					Return CType(Me(Me.tableSuburb.SuburbNameColumn),System.String)
				Catch e As System.InvalidCastException
					Throw New StrongTypingException("Cannot get value SuburbName because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableSuburb.SuburbNameColumn) = value
			End Set
		End Property
	
		Public Function IsSuburbNameNull() As Boolean
			Return Me.IsNull(Me.tableSuburb.SuburbNameColumn)
		End Function
	
		Public Sub SetSuburbNameNull()
			Me(Me.tableSuburb.SuburbNameColumn) = System.Convert.DBNull
		End Sub
	
		Public Property SuburbPostcode() As String
			Get
				Try 
					Return CType(Me(Me.tableSuburb.SuburbPostcodeColumn),System.String)
				Catch e As System.InvalidCastException
					Throw New StrongTypingException("Cannot get value SuburbPostcode because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableSuburb.SuburbPostcodeColumn) = value
			End Set
		End Property
	
		Public Function IsSuburbPostcodeNull() As Boolean
			Return Me.IsNull(Me.tableSuburb.SuburbPostcodeColumn)
		End Function
	
		Public Sub SetSuburbPostcodeNull()
			Me(Me.tableSuburb.SuburbPostcodeColumn) = System.Convert.DBNull
		End Sub
	
		Public Property SuburbState() As String
			Get
				Try 
					Return CType(Me(Me.tableSuburb.SuburbStateColumn),System.String)
				Catch e As System.InvalidCastException
					Throw New StrongTypingException("Cannot get value SuburbState because it is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.tableSuburb.SuburbStateColumn) = value
			End Set
		End Property
	
		Public Function IsSuburbStateNull() As Boolean
			Return Me.IsNull(Me.tableSuburb.SuburbStateColumn)
		End Function
	
		Public Sub SetSuburbStateNull()
			Me(Me.tableSuburb.SuburbStateColumn) = System.Convert.DBNull
		End Sub
	
	End Class

	Public Class SuburbRowChangeEvent
		Inherits EventArgs
	
		Public eventRow As SuburbRow
	
		Public eventAction As DataRowAction
	
		Public Sub New(ByVal row As SuburbRow, ByVal action As DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
	
		Public ReadOnly Property Row() As SuburbRow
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

End Class
