' Defines a typed DataSet holding a single "Suburb" table with an integer ID and two string
' columns for the name and postcode, plus typed row and event-argument classes. The outer set
' keeps a cached reference to its table, and the table keeps cached references to its three
' columns. Rows read and write their values through those cached columns, so every path that
' rebuilds tables (cloning, XML reading, deserialization) must finish with InitVars to re-point
' them. A new set builds its schema in code through InitClass, while a deserialized set rebuilds
' it from an embedded XSD string and then merges. The table turns the standard row events into
' typed events that carry a SuburbRow.
Imports System.Runtime.Serialization

<Serializable()> _
Public Class SuburbSearchDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the "Suburb" entry in Tables, refreshed by InitVars; it is Nothing when
    ''' a loaded schema had no table of that name.
    ''' </summary>
    Private tableSuburb As SuburbDataTable

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Suburb() As SuburbDataTable
        Get
            ' Can return Nothing after ReadXmlSerializable or deserialization if the incoming
            ' schema lacked a "Suburb" table.
            Return Me.tableSuburb
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Writes the current schema into memory, then parses it back into an XmlSchema object. The
    ''' stream must be rewound after writing, because the writer leaves the position at the end and
    ''' reading from there would find no schema.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Reset clears the existing tables first, so the typed table added below does not collide by
    ''' name with the one InitClass created.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        Reset()
        Dim ds As New DataSet
        ds.ReadXml(reader)
        If (Not (ds.Tables("Suburb")) Is Nothing) Then
            ' The wrapping constructor copies only table-level settings, not columns or rows. The
            ' Merge below supplies those into this table because it matches tables by name.
            Me.Tables.Add(New SuburbDataTable(ds.Tables("Suburb")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' MissingSchemaAction.Add lets Merge create the columns the empty typed table lacks, and
        ' passing False for preserveChanges lets incoming values overwrite current ones.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Runs last so the cached table and column fields point at the objects the Merge just
        ' populated.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. The schema travels as an XSD string under the key "XmlSchema",
    ''' and when that value is absent the set falls back to the schema built in code.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New()
        Dim xsdSchema As String
        xsdSchema = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not (xsdSchema) Is Nothing) Then
            Dim ds As New DataSet
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(xsdSchema)))
            If (Not (ds.Tables("Suburb")) Is Nothing) Then
                Me.Tables.Add(New SuburbDataTable(ds.Tables("Suburb")))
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
        ' Loads the serialized data into the tables prepared above, so the schema must already be
        ' in place when this runs.
        Me.GetSerializationData(info, context)
    End Sub
    ''' <summary>
    ''' Builds the schema from scratch, so call it only on an empty set: a second call would add
    ''' another table named "Suburb" and repeat ExtendedProperties keys, and both collections reject
    ''' duplicates.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "SuburbSearchDataSet"
        Me.Namespace = "http://www.tempuri.org/SuburbSearch"
        Me.tableSuburb = New SuburbDataTable
        Me.Tables.Add(Me.tableSuburb)
        Me.ExtendedProperties.Add("DataAdapterName", "SuburbSearchDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2052")
        Me.ExtendedProperties.Add("DataSetName", "SuburbSearchDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ISuburbSearchDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "SuburbSearch")
        Me.ExtendedProperties.Add("ObjectDescription", "SuburbSearch")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("ObjectPath", "\DataProviders")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "Suburb")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    ''' <summary>
    ''' The cast relies on the base Clone producing an instance of this derived type. InitVars then
    ''' points the clone's cached fields at its own tables rather than at the source's.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As SuburbSearchDataSet
        cln = CType(MyBase.Clone, SuburbSearchDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by name and only initialises its columns when it exists, so a schema
    ''' without "Suburb" leaves both levels of cache at Nothing.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableSuburb = CType(Me.Tables("Suburb"), SuburbDataTable)
        If (Not (Me.tableSuburb) Is Nothing) Then
            Me.tableSuburb.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps the Tables and Relations collections from being serialized as
    ''' collections in their own right; the table travels inside the schema and data instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Follows the ShouldSerialize-plus-property-name convention, so returning False keeps the
    ''' Suburb property out of designer serialization.
    ''' </summary>
    Private Function ShouldSerializeSuburb() As Boolean
        Return False
    End Function

    Delegate Sub SuburbRowChangeEventHandler(ByVal sender As Object, ByVal e As SuburbRowChangeEvent)

    ''' <summary>
    ''' Typed table whose column fields cache entries in Columns; it is usable only after InitClass
    ''' or InitVars has set them.
    ''' </summary>
    <Serializable()> _
	Public Class SuburbDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Nothing until InitClass or InitVars runs. Every typed row property dereferences these
        ''' fields, so a table left uninitialised fails on first access.
        ''' </summary>
        Private columnSuburbID As DataColumn
        Private columnSuburbName As DataColumn
        Private columnSuburbPostcode As DataColumn

        Friend Sub New()
            MyBase.New("Suburb")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows from the serialized data, and InitVars
        ''' then binds the cached fields to those columns.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Copies only the settings that differ from the owning DataSet, so the source table must
        ''' belong to a DataSet. Locales are compared by name, so for example "en-AU" against
        ''' "en-US" copies the table's locale. Column fields are not set here; the set-level
        ''' InitVars does that after the merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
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

        ''' <summary>
        ''' Equals Rows.Count, which still includes rows marked Deleted until AcceptChanges removes
        ''' them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property SuburbIDColumn() As DataColumn
            Get
                Return Me.columnSuburbID
            End Get
        End Property

        Public ReadOnly Property SuburbNameColumn() As DataColumn
            Get
                Return Me.columnSuburbName
            End Get
        End Property

        Public ReadOnly Property SuburbPostcodeColumn() As DataColumn
            Get
                Return Me.columnSuburbPostcode
            End Get
        End Property

		''' <summary>
		''' Out-of-range indexes throw from the underlying collection. The cast succeeds because
		''' NewRowFromBuilder makes every row a SuburbRow.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As SuburbRow
			Get
				Return CType(Me.Rows(index), SuburbRow)
			End Get
		End Property

        ''' <summary>
        ''' Typed events raised by the On... overrides below, after the base table has raised its
        ''' standard events.
        ''' </summary>
        Public Event SuburbRowChanged As SuburbRowChangeEventHandler
        Public Event SuburbRowChanging As SuburbRowChangeEventHandler
        Public Event SuburbRowDeleted As SuburbRowChangeEventHandler
        Public Event SuburbRowDeleting As SuburbRowChangeEventHandler

        Public Overloads Sub AddSuburbRow(ByVal row As SuburbRow)
            Me.Rows.Add(row)
        End Sub

		''' <summary>
		''' Values are assigned by position, so the array order must match the column order
		''' InitClass creates. For example, AddSuburbRow(7, "Name", "1234") stores 7 in SuburbID,
		''' "Name" in SuburbName and "1234" in SuburbPostcode. The Add then raises the changing and
		''' changed events.
		''' </summary>
		Public Overloads Function AddSuburbRow(ByVal suburbID As Integer, ByVal suburbName As String, ByVal suburbPostcode As String) As SuburbRow
			Dim rowSuburbRow As SuburbRow = CType(Me.NewRow, SuburbRow)
			rowSuburbRow.ItemArray = New Object() {suburbID, suburbName, suburbPostcode}
			Me.Rows.Add(rowSuburbRow)
			Return rowSuburbRow
		End Function

        ''' <summary>
        ''' Yields rows typed as Object, so callers cast each item to SuburbRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As SuburbDataTable
            cln = CType(MyBase.Clone, SuburbDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks columns up by name; any column missing from a loaded schema leaves its field
        ''' Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnSuburbID = Me.Columns("SuburbID")
            Me.columnSuburbName = Me.Columns("SuburbName")
            Me.columnSuburbPostcode = Me.Columns("SuburbPostcode")
        End Sub

        ''' <summary>
        ''' Creates the three columns in the order that AddSuburbRow's ItemArray depends on.
        ''' DefaultValue DBNull means a new row holds nulls until it is assigned, so the typed
        ''' getters throw until then. The "ReadOnly", "AllowDBNulls" and "IsKey" entries are
        ''' descriptive strings only; the columns' real ReadOnly and AllowDBNull properties keep
        ''' their defaults, and no primary key is set.
        ''' </summary>
        Public Sub InitClass()
            Me.columnSuburbID = New DataColumn("SuburbID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnSuburbID.Caption = "Suburb ID"
            Me.columnSuburbID.DefaultValue = System.Convert.DBNull
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnSuburbID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnSuburbID.ExtendedProperties.Add("IsKey", "false")
            Me.columnSuburbID.ExtendedProperties.Add("ReadOnly", "true")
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
            Me.Columns.Add(Me.columnSuburbID)
            Me.columnSuburbName = New DataColumn("SuburbName", GetType(String), "", System.Data.MappingType.Element)
            Me.columnSuburbName.Caption = "Suburb Name"
            ' The column rejects string values longer than 50 characters at assignment time; the
            ' postcode column below does the same at 10.
            Me.columnSuburbName.MaxLength = 50
            Me.columnSuburbName.DefaultValue = System.Convert.DBNull
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnSuburbName.ExtendedProperties.Add("IsKey", "true")
            Me.columnSuburbName.ExtendedProperties.Add("ReadOnly", "true")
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
            Me.Columns.Add(Me.columnSuburbName)
            Me.columnSuburbPostcode = New DataColumn("SuburbPostcode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnSuburbPostcode.Caption = "Suburb Postcode"
            Me.columnSuburbPostcode.MaxLength = 10
            Me.columnSuburbPostcode.DefaultValue = System.Convert.DBNull
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True")
            Me.columnSuburbPostcode.ExtendedProperties.Add("IsKey", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Description", "Suburb Postcode")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Length", "10")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Decimals", "0")
            Me.columnSuburbPostcode.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSuburbPostcode.ExtendedProperties.Add("Deklarit.InternalName", "SuburbPostcode")
            Me.Columns.Add(Me.columnSuburbPostcode)
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("Description", "Suburb")
        End Sub

        ''' <summary>
        ''' Returns a detached row with DBNull in every column; it joins the table only when passed
        ''' to AddSuburbRow.
        ''' </summary>
        Public Function NewSuburbRow() As SuburbRow
            Dim rowSuburbRow As SuburbRow = CType(Me.NewRow, SuburbRow)
            Return rowSuburbRow
        End Function

        ''' <summary>
        ''' Every row the table creates goes through here, which is what makes the SuburbRow casts
        ''' in Item and in the event overrides valid.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SuburbRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SuburbRow)
        End Function

        ''' <summary>
        ''' The base call comes first so standard RowChanged handlers run before typed ones. The
        ''' event-field check skips allocating arguments when nobody is subscribed; the three
        ''' overrides below follow the same pattern.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SuburbRowChangedEvent) Is Nothing) Then
                RaiseEvent SuburbRowChanged(Me, New SuburbRowChangeEvent(CType(e.Row, SuburbRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SuburbRowChangingEvent) Is Nothing) Then
                RaiseEvent SuburbRowChanging(Me, New SuburbRowChangeEvent(CType(e.Row, SuburbRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SuburbRowDeletedEvent) Is Nothing) Then
                RaiseEvent SuburbRowDeleted(Me, New SuburbRowChangeEvent(CType(e.Row, SuburbRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SuburbRowDeletingEvent) Is Nothing) Then
                RaiseEvent SuburbRowDeleting(Me, New SuburbRowChangeEvent(CType(e.Row, SuburbRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection immediately, whereas Delete would only
        ''' mark it.
        ''' </summary>
        Public Sub RemoveSuburbRow(ByVal row As SuburbRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row that caches its owning table at construction so each property can reach the cached
    ''' column objects.
    ''' </summary>
    Public Class SuburbRow
        Inherits DataRow

        Private tableSuburb As SuburbDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableSuburb = CType(Me.Table, SuburbDataTable)
        End Sub

		''' <summary>
		''' The Integer cast of a DBNull value throws InvalidCastException, which is rethrown as
		''' StrongTypingException. Check IsSuburbIDNull before reading. The string properties below
		''' behave the same way.
		''' </summary>
		Public Property SuburbID() As Integer
			Get
				Try
					Return CType(Me(Me.tableSuburb.SuburbIDColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value SuburbID because it is DBNull.", e)
				End Try
			End Get
			Set(ByVal Value As Integer)
				Me(Me.tableSuburb.SuburbIDColumn) = Value
			End Set
		End Property

		Public Function IsSuburbIDNull() As Boolean
			Return Me.IsNull(Me.tableSuburb.SuburbIDColumn)
		End Function

		''' <summary>
		''' Stores DBNull, after which the typed getter throws until a value is assigned again.
		''' </summary>
		Public Sub SetSuburbIDNull()
			Me(Me.tableSuburb.SuburbIDColumn) = System.Convert.DBNull
		End Sub

        Public Property SuburbName() As String
            Get
                Try
                    Return CType(Me(Me.tableSuburb.SuburbNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSuburb.SuburbNameColumn) = Value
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
                    Return CType(Me(Me.tableSuburb.SuburbPostcodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbPostcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSuburb.SuburbPostcodeColumn) = Value
            End Set
        End Property

		Public Function IsSuburbPostcodeNull() As Boolean
			Return Me.IsNull(Me.tableSuburb.SuburbPostcodeColumn)
		End Function

		Public Sub SetSuburbPostcodeNull()
			Me(Me.tableSuburb.SuburbPostcodeColumn) = System.Convert.DBNull
		End Sub

    End Class

    ''' <summary>
    ''' Event arguments pairing the affected typed row with the DataRowAction reported by the base
    ''' table.
    ''' </summary>
    Public Class SuburbRowChangeEvent
        Inherits EventArgs

        Private eventRow As SuburbRow
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As SuburbRow, ByVal action As DataRowAction)
            MyBase.New()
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
