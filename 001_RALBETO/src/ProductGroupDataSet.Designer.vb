Imports System.Runtime.Serialization
Imports System.Xml

<Serializable(), _
 System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class ProductGroupDataSet
    Inherits DataSet

    Public tableProductGroup As ProductGroupDataTable

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ProductGroup() As ProductGroupDataTable
        Get
            Return Me.tableProductGroup
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        Reset()
        Dim ds As New System.Data.DataSet
        ds.ReadXml(reader)
        If (Not (ds.Tables("ProductGroup")) Is Nothing) Then
            Me.Tables.Add(New ProductGroupDataTable(ds.Tables("ProductGroup")))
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

    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New()
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not (strSchema) Is Nothing) Then
            Dim ds As New System.Data.DataSet
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("ProductGroup")) Is Nothing) Then
                Me.Tables.Add(New ProductGroupDataTable(ds.Tables("ProductGroup")))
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

    Private Sub InitClass()
        Me.DataSetName = "ProductGroupDataSet"
        Me.Namespace = "http://www.tempuri.org/ProductGroup"
        Me.tableProductGroup = New ProductGroupDataTable
        Me.Tables.Add(Me.tableProductGroup)

        Me.ExtendedProperties.Add("DataAdapterName", "ProductGroupDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "1029")
        Me.ExtendedProperties.Add("DataSetName", "ProductGroupDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductGroupDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "ProductGroup")
        Me.ExtendedProperties.Add("ObjectDescription", "ProductGroup")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As ProductGroupDataSet = CType(MyBase.Clone, ProductGroupDataSet)
        cln.InitVars()
        Return cln
    End Function

    Friend Sub InitVars()
        Me.tableProductGroup = CType(Me.Tables("ProductGroup"), ProductGroupDataTable)
        If (Not (Me.tableProductGroup) Is Nothing) Then
            Me.tableProductGroup.InitVars()
        End If
    End Sub

    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeProductGroup() As Boolean
        Return False
    End Function

    Public Delegate Sub ProductGroupRowChangeEventHandler(ByVal sender As Object, ByVal e As ProductGroupRowChangeEvent)

    <System.Serializable()> _
    Public Class ProductGroupDataTable
        Inherits DataTable

        Implements System.Collections.IEnumerable

        Public columnProductGroupID As DataColumn
        Public columnProductGroupDescription As DataColumn
        Public columnProductGroupActive As DataColumn

        Friend Sub New()
            MyBase.New("ProductGroup")
            Me.InitClass()
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Friend Sub New(ByVal table As System.Data.DataTable)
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

        Public ReadOnly Property Count() As Int32
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property ProductGroupIDColumn() As DataColumn
            Get
                Return Me.columnProductGroupID
            End Get
        End Property

        Public ReadOnly Property ProductGroupDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductGroupDescription
            End Get
        End Property

        Public ReadOnly Property ProductGroupActiveColumn() As DataColumn
            Get
                Return Me.columnProductGroupActive
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Int32) As ProductGroupRow
            Get
                Return CType(Me.Rows(index), ProductGroupRow)
            End Get
        End Property

        Public Event ProductGroupRowChanged As ProductGroupRowChangeEventHandler

        Public Event ProductGroupRowChanging As ProductGroupRowChangeEventHandler

        Public Event ProductGroupRowDeleted As ProductGroupRowChangeEventHandler

        Public Event ProductGroupRowDeleting As ProductGroupRowChangeEventHandler

        Public Overloads Sub AddProductGroupRow(ByVal row As ProductGroupRow)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddProductGroupRow(ByVal productGroupDescription As String, ByVal productGroupActive As Boolean) As ProductGroupRow
            Dim rowProductGroupRow As ProductGroupRow = CType(Me.NewRow, ProductGroupRow)
            rowProductGroupRow.Item("ProductGroupDescription") = productGroupDescription
            rowProductGroupRow.Item("ProductGroupActive") = productGroupActive
            Me.Rows.Add(rowProductGroupRow)
            Return rowProductGroupRow
        End Function

        Public Function FindByProductGroupID(ByVal productGroupID As Int32) As ProductGroupRow
            Return CType(Me.Rows.Find(New Object() {productGroupID}), ProductGroupRow)
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements  _
           System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As ProductGroupDataTable = CType(MyBase.Clone, ProductGroupDataTable)
            cln.InitVars()
            Return cln
        End Function

        Friend Sub InitVars()
            Me.columnProductGroupID = MyBase.Columns("ProductGroupID")
            Me.columnProductGroupDescription = MyBase.Columns("ProductGroupDescription")
            Me.columnProductGroupActive = MyBase.Columns("ProductGroupActive")
        End Sub

        Public Sub InitClass()
            Me.columnProductGroupID = New DataColumn("ProductGroupID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnProductGroupID.AllowDBNull = False
            Me.columnProductGroupID.Caption = "Product Group ID"
            Me.columnProductGroupID.Unique = True
            Me.columnProductGroupID.AutoIncrement = True
            Me.columnProductGroupID.AutoIncrementSeed = -1
            Me.columnProductGroupID.AutoIncrementStep = -1
            Me.columnProductGroupID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductGroupID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductGroupID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnProductGroupID.ExtendedProperties.Add("IsKey", "true")
            Me.columnProductGroupID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductGroupID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductGroupID.ExtendedProperties.Add("Description", "ID")
            Me.columnProductGroupID.ExtendedProperties.Add("Length", "5")
            Me.columnProductGroupID.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductGroupID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductGroupID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnProductGroupID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductGroupID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductGroupID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductGroupID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductGroupID.ExtendedProperties.Add("Deklarit.InternalName", "ProductGroupID")
            Me.Columns.Add(Me.columnProductGroupID)
            Me.columnProductGroupDescription = New DataColumn("ProductGroupDescription", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductGroupDescription.AllowDBNull = False
            Me.columnProductGroupDescription.Caption = "Product Group Description"
            Me.columnProductGroupDescription.MaxLength = 200
            Me.columnProductGroupDescription.DefaultValue = DBNull.Value
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductGroupDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductGroupDescription.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductGroupDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Description", "Description")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Length", "200")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductGroupDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductGroupDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductGroupDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductGroupDescription")
            Me.Columns.Add(Me.columnProductGroupDescription)
            Me.columnProductGroupActive = New DataColumn("ProductGroupActive", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnProductGroupActive.AllowDBNull = False
            Me.columnProductGroupActive.Caption = "Product Group Active"
            Me.columnProductGroupActive.DefaultValue = DBNull.Value
            Me.columnProductGroupActive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductGroupActive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductGroupActive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductGroupActive.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductGroupActive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductGroupActive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnProductGroupActive.ExtendedProperties.Add("Description", "Active")
            Me.columnProductGroupActive.ExtendedProperties.Add("Length", "1")
            Me.columnProductGroupActive.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductGroupActive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductGroupActive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductGroupActive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductGroupActive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductGroupActive.ExtendedProperties.Add("Deklarit.InternalName", "ProductGroupActive")
            Me.Columns.Add(Me.columnProductGroupActive)

            Me.PrimaryKey = New DataColumn() {Me.columnProductGroupID}
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "ProductGroup")
            Me.ExtendedProperties.Add("Description", "ProductGroup")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub

        Public Function NewProductGroupRow() As ProductGroupRow
            Dim rowProductGroupRow As ProductGroupRow = CType(Me.NewRow, ProductGroupRow)
            Return rowProductGroupRow
        End Function

        Protected Overrides Function NewRowFromBuilder( _
         ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New ProductGroupRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(ProductGroupRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ProductGroupRowChanged(Me, New ProductGroupRowChangeEvent(CType(e.Row, ProductGroupRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ProductGroupRowChanging(Me, New ProductGroupRowChangeEvent(CType(e.Row, ProductGroupRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ProductGroupRowDeleted(Me, New ProductGroupRowChangeEvent(CType(e.Row, ProductGroupRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ProductGroupRowDeleting(Me, New ProductGroupRowChangeEvent(CType(e.Row, ProductGroupRow), e.Action))
        End Sub

        Public Sub RemoveProductGroupRow(ByVal row As ProductGroupRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    Public Class ProductGroupRow
        Inherits DataRow

        Public tableProductGroup As ProductGroupDataTable

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProductGroup = CType(Me.Table, ProductGroupDataTable)
        End Sub

        Public Property ProductGroupID() As Int32
            Get
                Return CType(Me(Me.tableProductGroup.ProductGroupIDColumn), Int32)
            End Get
            Set(ByVal value As Int32)
                Me(Me.tableProductGroup.ProductGroupIDColumn) = value
            End Set
        End Property

        Public Function IsProductGroupIDNull() As Boolean
            Return Me.IsNull(Me.tableProductGroup.ProductGroupIDColumn)
        End Function

        Public Property ProductGroupDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableProductGroup.ProductGroupDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductGroupDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableProductGroup.ProductGroupDescriptionColumn) = value
            End Set
        End Property

        Public Function IsProductGroupDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProductGroup.ProductGroupDescriptionColumn)
        End Function

        Public Sub SetProductGroupDescriptionNull()
            Me(Me.tableProductGroup.ProductGroupDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductGroupActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableProductGroup.ProductGroupActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductGroupActive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableProductGroup.ProductGroupActiveColumn) = value
            End Set
        End Property

        Public Function IsProductGroupActiveNull() As Boolean
            Return Me.IsNull(Me.tableProductGroup.ProductGroupActiveColumn)
        End Function

        Public Sub SetProductGroupActiveNull()
            Me(Me.tableProductGroup.ProductGroupActiveColumn) = System.Convert.DBNull
        End Sub

    End Class

    Public Class ProductGroupRowChangeEvent
        Inherits EventArgs

        Public eventRow As ProductGroupRow
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As ProductGroupRow, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ProductGroupRow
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
