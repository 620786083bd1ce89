' Defines a typed DataSet with one ProductArea table and its typed rows. ProductAreaDataTable
' declares four columns: an auto-numbered integer key that counts down from -1, a required
' description of up to 50 characters, an optional sort order, and a required active flag.
' ProductAreaRow exposes those columns as typed properties. The set is either built fresh through
' InitClass, or rebuilt from a serialized schema or an XML document. Every rebuild path, and
' Clone, ends with InitVars, which re-binds the cached table and column fields by name. Without
' that step the typed accessors would return Nothing.
Option Strict Off
Option Explicit On

<Serializable(), _
    System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
    Public Class ProductAreaDataSet
    Inherits DataSet

    ''' <summary>
    ''' Cached pointer into Tables. It is set by InitClass on fresh construction and by InitVars
    ''' after a rebuild, so it stays Nothing when a rebuilt set has no table named ProductArea.
    ''' </summary>
    Public tableProductArea As ProductAreaDataTable

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ProductArea() As ProductAreaDataTable
        Get
            Return Me.tableProductArea
        End Get
    End Property

#Region "Constructors"
    ''' <summary>
    ''' Fresh construction builds the full schema through InitClass, with no rows.
    ''' </summary>
    Public Sub New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. If the serialized data carries an "XmlSchema" entry, the
    ''' structure is rebuilt from that schema; otherwise the default schema comes from InitClass. In
    ''' both cases GetSerializationData then loads the serialized state.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                ByVal context As System.Runtime.Serialization.StreamingContext)

        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(System.String)))

        If Not (strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' Only a table named ProductArea is wrapped as the typed table. Any other table in the
            ' schema arrives through Merge as a plain DataTable.
            If Not (ds.Tables("ProductArea") Is Nothing) Then
                ' The wrapping constructor copies only table-level settings, so the new table has
                ' no columns yet. Its columns come from the Merge below.
                Me.Tables.Add(New ProductAreaDataTable(ds.Tables("ProductArea")))
            End If
            ' Set-level settings are copied before Merge, so the merged schema is applied under
            ' the serialized case sensitivity, locale and constraint setting.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' With MissingSchemaAction.Add, Merge adds every column, constraint and table the
            ' typed set lacks. Passing False for preserveChanges means incoming values are not
            ' kept in place of existing ones.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Must follow Merge, because the column fields can only be bound once Merge has
            ' created the columns.
            Me.InitVars()
        Else
            Me.InitClass()
        End If
        Me.GetSerializationData(info, context)
    End Sub
#End Region

#Region "Initialization methods"
    ''' <summary>
    ''' Builds the default schema: the set name and namespace, one ProductArea table with its
    ''' columns, and string-valued metadata in ExtendedProperties. Nothing in this file reads that
    ''' metadata back.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "ProductAreaDataSet"
        Me.Namespace = "http://www.tempuri.org/ProductArea"

        ' The parameterless table constructor runs the table's own InitClass, so the columns exist
        ' before the table is added to Tables.
        Me.tableProductArea = New ProductAreaDataTable
        Me.Tables.Add(Me.tableProductArea)

        Me.ExtendedProperties.Add("DataAdapterName", "ProductAreaDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2071")
        Me.ExtendedProperties.Add("DataSetName", "ProductAreaDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductAreaDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "ProductArea")
        Me.ExtendedProperties.Add("ObjectDescription", "ProductAreaID")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    ''' <summary>
    ''' The base Clone copies structure only. InitVars then points the clone's cached table field at
    ''' the clone's own table instead of leaving it unset.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As ProductAreaDataSet = CType(MyBase.Clone, ProductAreaDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by the fixed name ProductArea. When no such table exists, the column
    ''' binding is skipped and the field stays Nothing.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableProductArea = CType(Me.Tables("ProductArea"), ProductAreaDataTable)
        If Not (Me.tableProductArea Is Nothing) Then
            Me.tableProductArea.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False here and in ShouldSerializeRelations tells designer-style serialization not
    ''' to persist these collections.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Likewise keeps the typed ProductArea property from being persisted by designer
    ''' serialization.
    ''' </summary>
    Private Function ShouldSerializeProductArea() As Boolean
        Return False
    End Function
#End Region

#Region "Schema and table methods"
    ''' <summary>
    ''' The schema is written into memory and then parsed back as an XmlSchema object. Position must
    ''' be reset to 0 first, or the reader would start at the end of the stream and find nothing.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    ''' <summary>
    ''' Rebuilds the set from an XML reader. Reset clears the existing tables and relations so the
    ''' rebuild does not collide with them; the sequence then matches the schema branch of the
    ''' deserialization constructor, except that ReadXml also loads rows.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)

        Me.Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        If Not (ds.Tables("ProductArea") Is Nothing) Then
            Me.Tables.Add(New ProductAreaDataTable(ds.Tables("ProductArea")))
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

    Public Delegate Sub ProductAreaRowChangeEventHandler(ByVal sender As Object, ByVal e As ProductAreaRowChangeEvent)


    ''' <summary>
    ''' Typed table. Its column fields are bound either by InitClass, when columns are created, or
    ''' by InitVars, when the columns already exist.
    ''' </summary>
    <System.Serializable()> _
    Public Class ProductAreaDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        Public columnProductAreaID As DataColumn
        Public columnProductAreaDescription As DataColumn
        Public columnProductAreaSortOrder As DataColumn
        Public columnProductAreaActive As DataColumn


        ''' <summary>
        ''' The fixed name ProductArea matters: the set's InitVars and both rebuild paths find the
        ''' table by this name.
        ''' </summary>
        Friend Sub New()
            MyBase.New("ProductArea")
            Me.InitClass()
        End Sub
        ''' <summary>
        ''' The base constructor restores the columns from serialized data, so InitVars only has to
        ''' bind the fields. InitClass is not called, which would add the columns a second time.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                    ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)
            Me.InitVars()

        End Sub
        ''' <summary>
        ''' Copies settings from a table that must belong to a DataSet, since table.DataSet is read
        ''' without a check. Case sensitivity, locale and namespace are copied only when they differ
        ''' from the owning set, so values the table merely inherited stay inherited. Locales are
        ''' compared by their ToString names.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If Not (table.CaseSensitive = table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If Not (table.Locale.ToString() = table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If Not (table.Namespace = table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that have not yet been
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property ProductAreaIDColumn() As DataColumn
            Get
                Return Me.columnProductAreaID
            End Get
        End Property
        Public ReadOnly Property ProductAreaDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductAreaDescription
            End Get
        End Property
        Public ReadOnly Property ProductAreaSortOrderColumn() As DataColumn
            Get
                Return Me.columnProductAreaSortOrder
            End Get
        End Property
        Public ReadOnly Property ProductAreaActiveColumn() As DataColumn
            Get
                Return Me.columnProductAreaActive
            End Get
        End Property

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder makes every row this table creates a
        ''' ProductAreaRow. An index outside the range of Rows throws from the Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ProductAreaRow
            Get
                Return CType(Me.Rows(index), ProductAreaRow)
            End Get
        End Property

        Public Event ProductAreaRowChanged As ProductAreaRowChangeEventHandler
        Public Event ProductAreaRowChanging As ProductAreaRowChangeEventHandler
        Public Event ProductAreaRowDeleted As ProductAreaRowChangeEventHandler
        Public Event ProductAreaRowDeleting As ProductAreaRowChangeEventHandler

        ''' <summary>
        ''' The row should come from NewProductAreaRow on this same table; a row that belongs to
        ''' another table is rejected by Rows.Add.
        ''' </summary>
        Public Overloads Sub AddProductAreaRow(ByVal row As ProductAreaRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' No ID is passed, because the auto-increment column fills it in. On an empty, freshly
        ''' built table the first row gets -1 and the next -2, since both the seed and the step are
        ''' -1. The sort order cannot be Null through this overload; for that, use
        ''' NewProductAreaRow, SetProductAreaSortOrderNull and the row overload.
        ''' </summary>
        Public Overloads Function AddProductAreaRow(ByVal productAreaDescription As String, ByVal productAreaSortOrder As Integer, ByVal productAreaActive As Boolean) As ProductAreaRow
            Dim rowProductAreaRow As ProductAreaRow = CType(Me.NewRow, ProductAreaRow)
            rowProductAreaRow("ProductAreaDescription") = productAreaDescription
            rowProductAreaRow("ProductAreaSortOrder") = productAreaSortOrder
            rowProductAreaRow("ProductAreaActive") = productAreaActive

            Me.Rows.Add(rowProductAreaRow)
            Return rowProductAreaRow
        End Function

        ''' <summary>
        ''' Uses the primary key set in InitClass and returns Nothing when no row has that ID.
        ''' </summary>
        Public Function FindByProductAreaID(ByVal productAreaID As Integer) As ProductAreaRow
            Return CType(Me.Rows.Find(New Object() {productAreaID}), ProductAreaRow)
        End Function

        ''' <summary>
        ''' Yields the rows as DataRow objects, which are ProductAreaRow instances, so For Each
        ''' callers can cast each item.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        Public Overrides Function Clone() As DataTable
            Dim cln As ProductAreaDataTable = CType(MyBase.Clone, ProductAreaDataTable)
            cln.InitVars()
            Return cln
        End Function
        ''' <summary>
        ''' Binds the fields by column name. A column missing from the table leaves its field
        ''' Nothing, and later typed access through that field then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnProductAreaID = MyBase.Columns("ProductAreaID")
            Me.columnProductAreaDescription = MyBase.Columns("ProductAreaDescription")
            Me.columnProductAreaSortOrder = MyBase.Columns("ProductAreaSortOrder")
            Me.columnProductAreaActive = MyBase.Columns("ProductAreaActive")
        End Sub
        ''' <summary>
        ''' Creates and adds the four columns. Calling it on a table that already has them throws on
        ''' the duplicate column names, which is why the deserialization paths call InitVars
        ''' instead.
        ''' </summary>
        Public Sub InitClass()
            Me.columnProductAreaID = New DataColumn("ProductAreaID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnProductAreaID.AllowDBNull = False
            Me.columnProductAreaID.Caption = "Product Area ID"
            ' Unique plus AllowDBNull False lets this column serve as the primary key set at the
            ' end of this method.
            Me.columnProductAreaID.Unique = True
            Me.columnProductAreaID.AutoIncrement = True
            ' Seed -1 and step -1 give new rows negative IDs (-1, -2, -3 …), so rows added locally
            ' stay apart from any positive values already in the column.
            Me.columnProductAreaID.AutoIncrementSeed = -1
            Me.columnProductAreaID.AutoIncrementStep = -1
            Me.columnProductAreaID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductAreaID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductAreaID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductAreaID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnProductAreaID.ExtendedProperties.Add("IsKey", "true")
            Me.columnProductAreaID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductAreaID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductAreaID.ExtendedProperties.Add("Description", "Product Area ID")
            Me.columnProductAreaID.ExtendedProperties.Add("Length", "5")
            Me.columnProductAreaID.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductAreaID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductAreaID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductAreaID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductAreaID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductAreaID.ExtendedProperties.Add("Deklarit.InternalName", "ProductAreaID")
            MyBase.Columns.Add(Me.columnProductAreaID)
            Me.columnProductAreaDescription = New DataColumn("ProductAreaDescription", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnProductAreaDescription.AllowDBNull = False
            Me.columnProductAreaDescription.Caption = "Product Area Description"
            Me.columnProductAreaDescription.MaxLength = 50
            ' A DBNull default on a column that forbids nulls means a row added without a
            ' description is rejected when it is added to the table.
            Me.columnProductAreaDescription.DefaultValue = System.Convert.DBNull
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductAreaDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductAreaDescription.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductAreaDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Description", "Product Area Description")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Length", "50")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductAreaDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductAreaDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductAreaDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductAreaDescription")
            MyBase.Columns.Add(Me.columnProductAreaDescription)
            Me.columnProductAreaSortOrder = New DataColumn("ProductAreaSortOrder", GetType(System.Int32), "", System.Data.MappingType.Element)
            ' Sort order is the only nullable column, so it is the only one where
            ' IsProductAreaSortOrderNull can return True for a row stored in the table.
            Me.columnProductAreaSortOrder.AllowDBNull = True
            Me.columnProductAreaSortOrder.Caption = "Product Area Sort O Rder"
            Me.columnProductAreaSortOrder.DefaultValue = System.Convert.DBNull
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("Description", "Product Area Sort Order")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("Length", "5")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductAreaSortOrder.ExtendedProperties.Add("Deklarit.InternalName", "ProductAreaSortOrder")
            MyBase.Columns.Add(Me.columnProductAreaSortOrder)
            Me.columnProductAreaActive = New DataColumn("ProductAreaActive", GetType(System.Boolean), "", System.Data.MappingType.Element)
            Me.columnProductAreaActive.AllowDBNull = False
            Me.columnProductAreaActive.Caption = "Product Area Active"
            Me.columnProductAreaActive.DefaultValue = System.Convert.DBNull
            Me.columnProductAreaActive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductAreaActive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductAreaActive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductAreaActive.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductAreaActive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductAreaActive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnProductAreaActive.ExtendedProperties.Add("Description", "Product Area Active")
            Me.columnProductAreaActive.ExtendedProperties.Add("Length", "1")
            Me.columnProductAreaActive.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductAreaActive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductAreaActive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnProductAreaActive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductAreaActive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductAreaActive.ExtendedProperties.Add("Deklarit.InternalName", "ProductAreaActive")
            MyBase.Columns.Add(Me.columnProductAreaActive)
            ' The primary key is what Rows.Find in FindByProductAreaID searches on.
            Me.PrimaryKey = New DataColumn() {Me.columnProductAreaID}
            MyBase.ExtendedProperties.Add("ParentLvl", "")
            MyBase.ExtendedProperties.Add("LevelName", "ProductArea")
            MyBase.ExtendedProperties.Add("Description", "ProductAreaID")
            MyBase.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub

        ''' <summary>
        ''' Goes through NewRow, so the row carries this table's schema and default values but is
        ''' detached until it is added.
        ''' </summary>
        Public Function NewProductAreaRow() As ProductAreaRow
            Dim row As ProductAreaRow = CType(Me.NewRow, ProductAreaRow)
            Return row
        End Function

        ''' <summary>
        ''' NewRow calls this override, which makes every row the table creates a ProductAreaRow;
        ''' the typed casts elsewhere rely on that.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ProductAreaRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(ProductAreaRow)
        End Function

        ''' <summary>
        ''' The base handler runs first. The typed event is raised only when a handler is attached,
        ''' so no event-args object is built otherwise. The deleting, deleted and changing overrides
        ''' below follow the same pattern.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (Me.ProductAreaRowChangedEvent Is Nothing) Then
                RaiseEvent ProductAreaRowChanged(Me, New ProductAreaRowChangeEvent(CType(e.Row, ProductAreaRow), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (Me.ProductAreaRowChangingEvent Is Nothing) Then
                RaiseEvent ProductAreaRowChanging(Me, New ProductAreaRowChangeEvent(CType(e.Row, ProductAreaRow), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)
            If Not (Me.ProductAreaRowDeletedEvent Is Nothing) Then
                RaiseEvent ProductAreaRowDeleted(Me, New ProductAreaRowChangeEvent(CType(e.Row, ProductAreaRow), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (Me.ProductAreaRowDeletingEvent Is Nothing) Then
                RaiseEvent ProductAreaRowDeleting(Me, New ProductAreaRowChangeEvent(CType(e.Row, ProductAreaRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once instead of marking it Deleted,
        ''' so the removal is not kept as a pending change.
        ''' </summary>
        Public Sub RemoveProductAreaRow(ByVal row As ProductAreaRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    Public Class ProductAreaRow
        Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor from the owning table. Every property goes through this
        ''' field to reach its column object.
        ''' </summary>
        Public tableProductArea As ProductAreaDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableProductArea = CType(Me.Table, ProductAreaDataTable)
        End Sub

        Public Property ProductAreaID() As Int32
            Get
                ' There is no Try here, so a DBNull ID surfaces as a plain InvalidCastException
                ' rather than a StrongTypingException. The column forbids nulls, which normally
                ' keeps that case away.
                Return CType(MyBase.Item(Me.tableProductArea.ProductAreaIDColumn), Int32)
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableProductArea.ProductAreaIDColumn) = Value
            End Set
        End Property
        Public Function IsProductAreaIDNull() As Boolean
            Return Me.IsNull(Me.tableProductArea.ProductAreaIDColumn)
        End Function

        Public Property ProductAreaDescription() As String
            Get
                ' Reading a DBNull value fails the cast. That failure is rethrown as a
                ' StrongTypingException that wraps the original, so callers should test
                ' IsProductAreaDescriptionNull before reading.
                Try
                    Return CType(MyBase.Item(Me.tableProductArea.ProductAreaDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductAreaDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableProductArea.ProductAreaDescriptionColumn) = Value
            End Set
        End Property
        Public Function IsProductAreaDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProductArea.ProductAreaDescriptionColumn)
        End Function
        Public Sub SetProductAreaDescriptionNull()
            MyBase.Item(Me.tableProductArea.ProductAreaDescriptionColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductAreaSortOrder() As Int32
            Get
                Try
                    ' Same DBNull handling as the description property. Because this column does
                    ' allow nulls, callers should check IsProductAreaSortOrderNull before reading.
                    Return CType(MyBase.Item(Me.tableProductArea.ProductAreaSortOrderColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductAreaSortOrder because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableProductArea.ProductAreaSortOrderColumn) = Value
            End Set
        End Property
        Public Function IsProductAreaSortOrderNull() As Boolean
            Return Me.IsNull(Me.tableProductArea.ProductAreaSortOrderColumn)
        End Function
        ''' <summary>
        ''' Stores DBNull, which this column accepts, so a row can record no sort order.
        ''' </summary>
        Public Sub SetProductAreaSortOrderNull()
            MyBase.Item(Me.tableProductArea.ProductAreaSortOrderColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductAreaActive() As Boolean
            Get
                Try
                    ' Same DBNull-to-StrongTypingException handling as the other nullable-aware
                    ' getters.
                    Return CType(MyBase.Item(Me.tableProductArea.ProductAreaActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ProductAreaActive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableProductArea.ProductAreaActiveColumn) = Value
            End Set
        End Property
        Public Function IsProductAreaActiveNull() As Boolean
            Return Me.IsNull(Me.tableProductArea.ProductAreaActiveColumn)
        End Function
        Public Sub SetProductAreaActiveNull()
            MyBase.Item(Me.tableProductArea.ProductAreaActiveColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction from the base table event. The fields are
    ''' public, so handlers could overwrite them, while the properties only read them.
    ''' </summary>
    Public Class ProductAreaRowChangeEvent
        Inherits EventArgs

        Public eventRow As ProductAreaRow
        Public eventAction As DataRowAction


        Public Sub New(ByVal row As ProductAreaRow, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ProductAreaRow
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

#End Region

End Class
