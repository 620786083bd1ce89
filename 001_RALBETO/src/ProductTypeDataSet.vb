'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Serializable(), _
 System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class ProductTypeDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached reference to the typed table in Tables. InitClass sets it on a new instance, and
    ''' InitVars resets it after deserialization or cloning, because those paths build tables
    ''' without assigning this field. It is Nothing when the loaded schema has no "ProductType"
    ''' table.
    ''' </summary>
    Public tableProductType As ProductTypeDataTable

    ''' <summary>
    ''' Content visibility tells the designer to serialize the table's contents rather than assign
    ''' the property, which has no setter.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ProductType() As ProductTypeDataTable
        Get
            Return Me.tableProductType
        End Get
    End Property

    ''' <summary>
    ''' Default construction builds the schema in code through InitClass and does not read any
    ''' serialized schema.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Writes this DataSet's schema into a memory stream and reads it back as an XmlSchema object.
    ''' Rewinding to position 0 is needed; without it the reader would start at the end of the
    ''' stream and find nothing.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim ms As New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(ms, Nothing))
        ms.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(ms), Nothing)
    End Function

    ''' <summary>
    ''' Rebuilds the DataSet from XML. Reset clears the existing tables, the XML loads into a plain
    ''' DataSet, and a typed table is created from its "ProductType" table if there is one.
    ''' Dataset-level settings are then copied and Merge brings in the data. InitVars must run last
    ''' so the field references point at the merged table and columns.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        Me.Reset()
        Dim ds As New System.Data.DataSet
        ds.ReadXml(reader)
        If (Not (ds.Tables("ProductType")) Is Nothing) Then
            ' The typed table is added before the merge so that Merge fills this
            ' ProductTypeDataTable, whose rows are ProductTypeRow. The copy constructor brings
            ' only table-level settings; the columns arrive through Merge.
            Me.Tables.Add(New ProductTypeDataTable(ds.Tables("ProductType")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False, incoming values overwrite existing ones.
        ' MissingSchemaAction.Add creates any columns or tables that this DataSet lacks.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Binary-serialization constructor. If the info carries an "XmlSchema" string, the schema is
    ''' rebuilt from it the same way ReadXmlSerializable does. Otherwise InitClass builds the
    ''' default schema.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not (strSchema) Is Nothing) Then
            Dim ds As New System.Data.DataSet
            ' Only the schema is read here, so the merge below brings structure, not rows.
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("ProductType")) Is Nothing) Then
                Me.Tables.Add(New ProductTypeDataTable(ds.Tables("ProductType")))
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
        ' Runs after a schema exists in either branch, so the serialized data has tables to land
        ' in.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Sets the dataset name and namespace, creates the typed table (its constructor defines
    ''' columns and key), registers it, then attaches descriptive extended properties.
    ''' ExtendedProperties.Add throws on a duplicate key, so this can run only once per instance.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "ProductTypeDataSet"
        Me.Namespace = "http://www.tempuri.org/ProductType"
        Me.tableProductType = New ProductTypeDataTable
        Me.Tables.Add(tableProductType)

        Me.ExtendedProperties.Add("DataAdapterName", "ProductTypeDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2003")
        Me.ExtendedProperties.Add("DataSetName", "ProductTypeDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductTypeDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "ProductType")
        Me.ExtendedProperties.Add("ObjectDescription", "ProductType")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
    End Sub

    ''' <summary>
    ''' MyBase.Clone copies the schema into a new instance of this type. InitVars then points the
    ''' fields at the tables the clone actually holds rather than leaving them unset.
    ''' </summary>
    Public Overloads Overrides Function Clone() As System.Data.DataSet
        Dim cln As ProductTypeDataSet = CType(MyBase.Clone, ProductTypeDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Finds the table by the name "ProductType" and, if it is there, has the table rebind its
    ''' column fields. The cast throws InvalidCastException if that table is a plain DataTable
    ''' instead of a ProductTypeDataTable.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableProductType = CType(Me.Tables("ProductType"), ProductTypeDataTable)
        If (Not (Me.tableProductType) Is Nothing) Then
            Me.tableProductType.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False here and for Relations keeps the designer from serializing these
    ''' collections; the schema comes from code instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Found by the designer through the ShouldSerialize naming pattern, so the ProductType
    ''' property is likewise not serialized.
    ''' </summary>
    Private Function ShouldSerializeProductType() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Shared signature of the four typed row events raised by ProductTypeDataTable.
    ''' </summary>
    Public Delegate Sub ProductTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As ProductTypeRowChangeEvent)

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Serializable()> _
    Public Class ProductTypeDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Set by InitClass when the table defines its own schema, and by InitVars when columns
        ''' with these names already exist.
        ''' </summary>
        Public columnProductTypeID As DataColumn
        Public columnProductType As DataColumn

        Friend Sub New()
            MyBase.New("ProductType")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' A deserialized table already has its columns, so only InitVars is needed to bind the
        ''' fields.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from a loaded table without adding columns. Case
        ''' sensitivity, locale and namespace are each copied only when they differ from the source
        ''' DataSet's value; otherwise the table inherits them from the DataSet it joins. Locales
        ''' are compared by name, so "en-US" against "en-US" copies nothing. table.DataSet must not
        ''' be Nothing.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If (Not (table.CaseSensitive = table.DataSet.CaseSensitive)) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (Not (table.Locale.ToString() = table.DataSet.Locale.ToString())) Then
                Me.Locale = table.Locale
            End If
            If (Not (table.Namespace = table.DataSet.Namespace)) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that are still held until
        ''' AcceptChanges.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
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

        ''' <summary>
        ''' Positional indexer; Rows throws IndexOutOfRangeException for an index outside 0 to Count
        ''' - 1. The cast holds because NewRowFromBuilder creates every row.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProductTypeRow
            Get
                Return CType(Me.Rows(index), ProductTypeRow)
            End Get
        End Property

        Public Event ProductTypeRowChanged As ProductTypeRowChangeEventHandler
        Public Event ProductTypeRowChanging As ProductTypeRowChangeEventHandler
        Public Event ProductTypeRowDeleted As ProductTypeRowChangeEventHandler
        Public Event ProductTypeRowDeleting As ProductTypeRowChangeEventHandler

        ''' <summary>
        ''' Expects a row from NewProductTypeRow. Rows.Add throws if the row already belongs to a
        ''' table.
        ''' </summary>
        Public Overloads Sub AddProductTypeRow(ByVal row As ProductTypeRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Only ProductType is assigned; ProductTypeID comes from the auto-increment, so the first
        ''' two rows added this way get -1 and -2.
        ''' </summary>
        Public Overloads Function AddProductTypeRow(ByVal productType As String) As ProductTypeRow
            Dim rowProductTypeRow As ProductTypeRow = CType(Me.NewRow, ProductTypeRow)
            rowProductTypeRow("ProductType") = productType
            Me.Rows.Add(rowProductTypeRow)
            Return rowProductTypeRow
        End Function

        ''' <summary>
        ''' Searches by the primary key set in InitClass and returns Nothing when no row has the
        ''' given ID.
        ''' </summary>
        Public Function FindByProductTypeID(ByVal productTypeID As Integer) As ProductTypeRow
            Return CType(Me.Rows.Find(New Object() {productTypeID}), ProductTypeRow)
        End Function

        ''' <summary>
        ''' Lets For Each walk the table directly; each item is a ProductTypeRow returned as Object.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' As with the DataSet clone, the column fields are rebound to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As ProductTypeDataTable = CType(MyBase.Clone, ProductTypeDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks up columns by name; a field becomes Nothing when its column is absent.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnProductTypeID = MyBase.Columns("ProductTypeID")
            Me.columnProductType = MyBase.Columns("ProductType")
        End Sub

        ''' <summary>
        ''' Defines both columns and the primary key. Columns must be added before PrimaryKey is
        ''' set, because a key can only name columns already in this table.
        ''' </summary>
        Public Sub InitClass()
            ' columnProductTypeID
            Me.columnProductTypeID = New DataColumn("ProductTypeID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnProductTypeID.AllowDBNull = False
            Me.columnProductTypeID.Caption = "Product Type ID"
            Me.columnProductTypeID.Unique = True
            Me.columnProductTypeID.AutoIncrement = True
            ' With seed -1 and step -1, generated IDs run -1, -2, -3, and so on, so locally
            ' created keys are always negative.
            Me.columnProductTypeID.AutoIncrementSeed = -1
            Me.columnProductTypeID.AutoIncrementStep = -1
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductTypeID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnProductTypeID.ExtendedProperties.Add("IsKey", "true")
            Me.columnProductTypeID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductTypeID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductTypeID.ExtendedProperties.Add("Description", "Product Type ID")
            Me.columnProductTypeID.ExtendedProperties.Add("Length", "5")
            Me.columnProductTypeID.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductTypeID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductTypeID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnProductTypeID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductTypeID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductTypeID.ExtendedProperties.Add("Deklarit.InternalName", "ProductTypeID")
            MyBase.Columns.Add(Me.columnProductTypeID)
            ' columnProductType
            Me.columnProductType = New DataColumn("ProductType", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductType.AllowDBNull = False
            Me.columnProductType.Caption = "Product Type"
            ' Assigning a string longer than 50 characters throws ArgumentException.
            Me.columnProductType.MaxLength = 50
            ' The default is DBNull but nulls are disallowed, so adding a row without setting
            ' ProductType fails with NoNullAllowedException.
            Me.columnProductType.DefaultValue = System.Convert.DBNull
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductType.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductType.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductType.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductType.ExtendedProperties.Add("Description", "Product Type")
            Me.columnProductType.ExtendedProperties.Add("Length", "50")
            Me.columnProductType.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductType.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductType.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductType.ExtendedProperties.Add("Deklarit.InternalName", "ProductType")
            MyBase.Columns.Add(Me.columnProductType)
            ' This key is what Rows.Find in FindByProductTypeID relies on; it also enforces
            ' uniqueness on the ID.
            Me.PrimaryKey = New DataColumn() {Me.columnProductTypeID}
            ' ProductType
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "ProductType")
            Me.ExtendedProperties.Add("Description", "ProductType")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub

        ''' <summary>
        ''' Rows created here are detached until passed to AddProductTypeRow.
        ''' </summary>
        Public Function NewProductTypeRow() As ProductTypeRow
            Return CType(Me.NewRow, ProductTypeRow)
        End Function

        ''' <summary>
        ''' Makes NewRow and row loading produce ProductTypeRow, which every cast to ProductTypeRow
        ''' in this class depends on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ProductTypeRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(ProductTypeRow)
        End Function

        ''' <summary>
        ''' Each of the four overrides calls the base method first, which raises the untyped event,
        ''' and then raises the typed event with the same row and action. Untyped handlers therefore
        ''' run before typed ones.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ProductTypeRowChanged(Me, New ProductTypeRowChangeEvent(CType(e.Row, ProductTypeRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ProductTypeRowChanging(Me, New ProductTypeRowChangeEvent(CType(e.Row, ProductTypeRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ProductTypeRowDeleted(Me, New ProductTypeRowChangeEvent(CType(e.Row, ProductTypeRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ProductTypeRowDeleting(Me, New ProductTypeRowChangeEvent(CType(e.Row, ProductTypeRow), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove drops the row from the collection outright. Unlike row.Delete, the removal
        ''' is not kept as a Deleted RowState.
        ''' </summary>
        Public Sub RemoveProductTypeRow(ByVal row As ProductTypeRow)
            Me.Rows.Remove(row)
        End Sub
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class ProductTypeRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Captured at construction so the properties can reach the table's column fields.
        ''' </summary>
        Public tableProductType As ProductTypeDataTable

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProductType = CType(Me.Table, ProductTypeDataTable)
        End Sub

        Public Property ProductTypeID() As Integer
            Get
                ' Casting DBNull to Integer throws InvalidCastException; this property does not
                ' wrap it the way ProductType does.
                Return CType(Me(Me.tableProductType.ProductTypeIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableProductType.ProductTypeIDColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableProductType.ProductTypeIDColumn)
        End Function

        Public Property ProductType() As String
            Get
                Try
                    ' Casting DBNull to String throws InvalidCastException, which is rethrown as
                    ' StrongTypingException with a clearer message. Callers can test
                    ' IsProductTypeNull first.
                    Return CType(Me(Me.tableProductType.ProductTypeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductType because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProductType.ProductTypeColumn) = Value
            End Set
        End Property

        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.tableProductType.ProductTypeColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull, which the column's AllowDBNull False rejects once the row belongs to the
        ''' table.
        ''' </summary>
        Public Sub SetProductTypeNull()
            Me(Me.tableProductType.ProductTypeColumn) = System.Convert.DBNull
        End Sub
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class ProductTypeRowChangeEvent
        Inherits System.EventArgs

        ''' <summary>
        ''' Public fields behind the read-only Row and Action properties; both expose the same
        ''' values.
        ''' </summary>
        Public eventRow As ProductTypeRow
        Public eventAction As DataRowAction

        ''' <summary>
        ''' action carries the DataRowAction from the base event, such as Add, Change or Delete.
        ''' </summary>
        Public Sub New(ByVal row As ProductTypeRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ProductTypeRow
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
