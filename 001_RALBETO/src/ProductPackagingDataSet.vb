' Defines a strongly typed DataSet holding one ProductPackaging table with two columns: an integer
' auto-numbered key, ProductPackagingID, and a required string, ProductPackaging, of at most 50
' characters. The nested table class builds its columns and primary key in InitClass, hands out
' ProductPackagingRow objects through NewRowFromBuilder, and re-raises the base row events as
' typed events carrying a ProductPackagingRowChangeEvent. Rows read and write their values through
' the column fields cached on their table, so those fields must be bound. InitClass binds them for
' a new table, and InitVars looks them up by name after cloning or deserialization. Extended
' properties on the set, the table and the columns carry descriptive metadata for other code to
' read.
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Data
Imports System.IO
Imports System.Xml

<Serializable(), DesignerAttribute("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class ProductPackagingDataSet
    Inherits DataSet

    ''' <summary>
    ''' Set by InitClass or InitVars, and Nothing when the data it was rebuilt from had no
    ''' ProductPackaging table.
    ''' </summary>
    Public tableProductPackaging As ProductPackagingDataTable
		
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
Public ReadOnly Property ProductPackaging As ProductPackagingDataTable
		
		Get
			Return Me.tableProductPackaging
		End Get
	End Property
		
	' ===================================================================================
	Public Sub New()
		
		Me.InitClass()
	End Sub
	
	' ===================================================================================
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		
		' Writes the set's own schema into memory, rewinds, and parses it back as an XmlSchema;
		' without resetting Position, the read would start at the end of the stream and find
		' nothing.
		Dim stream As MemoryStream  = New System.IO.MemoryStream()
		
		Me.WriteXmlSchema(New XmlTextWriter(stream, NOTHING))
		stream.Position = 0 
		Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), NOTHING)
	End Function	
	
	' ===================================================================================
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
			
		' Reset clears the existing tables and relations, so the incoming XML replaces the current
		' contents instead of adding to them.
		Reset()
		Dim ds As DataSet = New DataSet
		ds.ReadXml(reader)
		If (ds.Tables.Item("ProductPackaging") IsNot Nothing) Then
			' The typed table built here copies only table-level settings. Its columns and rows
			' arrive through the Merge below, which adds the missing schema because of
			' MissingSchemaAction.Add.
			Me.Tables.Add(New ProductPackagingDataTable(ds.Tables.Item("ProductPackaging")))
		End If

		Me.DataSetName = ds.DataSetName
		Me.Prefix = ds.Prefix
		Me.Namespace = ds.Namespace
		Me.Locale = ds.Locale
		Me.CaseSensitive = ds.CaseSensitive
		Me.EnforceConstraints = ds.EnforceConstraints
		Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
		' Binds tableProductPackaging and its column fields to the merged table so the typed
		' accessors work.
		Me.InitVars
	End Sub
	
	' ===================================================================================
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		
		' Looks for the schema under the name XmlSchema; when it is absent, the set is built from
		' scratch by InitClass instead.
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
		If (strSchema IsNot NOTHING ) Then
			Dim ds As DataSet = New DataSet()
			ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(StrSchema)))
			If (ds.Tables.Item("ProductPackaging") IsNot NOTHING ) Then
				Me.Tables.Add(New ProductPackagingDataTable(ds.Tables.Item("ProductPackaging")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
			Me.InitVars
		Else
			Me.InitClass
		End If
		' Runs on both branches to load the serialized data into whichever tables are now in
		' place.
		Me.GetSerializationData(info, context)
		
	End Sub


    ''' <summary>
    ''' Used by the parameterless constructor and by the serialization constructor's fallback. It
    ''' creates the typed table with its full column set and records the set-level metadata.
    ''' </summary>
    Private Sub InitClass()
		
        DataSetName = "ProductPackagingDataSet"
		
        Me.Namespace = "http://www.tempuri.org/ProductPackaging"
		
		tableProductPackaging =  New ProductPackagingDataTable()
		Tables.Add(tableProductPackaging)

		ExtendedProperties.Add("DataAdapterName", "ProductPackagingDataAdapter")
		ExtendedProperties.Add("Deklarit.PermissionBaseId", "2002")
		ExtendedProperties.Add("DataSetName", "ProductPackagingDataSet")
		ExtendedProperties.Add("DataAdapterInterfaceName", "IProductPackagingDataAdapter")
		ExtendedProperties.Add("ObjectName", "ProductPackaging")
		ExtendedProperties.Add("ObjectDescription", "ProductPackaging")
		ExtendedProperties.Add("ObjectType", "BusinessComponent")
		ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
		ExtendedProperties.Add("NameSpace", "RALBETO")
		ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
		ExtendedProperties.Add("CachePriority", "Medium")
    End Sub

	''' <summary>
	''' The base Clone copies the schema into a new instance; InitVars then points the clone's typed
	''' fields at the clone's own table, found by name.
	''' </summary>
	Public Overrides Function Clone() As DataSet
		Dim cln As ProductPackagingDataSet = CType(MyBase.Clone, ProductPackagingDataSet)
		cln.InitVars
		Return cln
	End Function
			
	Friend Sub InitVars()
			
        ' If no table by that name exists, the field becomes Nothing and the column binding is
        ' skipped.
        tableProductPackaging = CType(Tables.Item("ProductPackaging"), ProductPackagingDataTable)
        If tableProductPackaging IsNot Nothing Then
			tableProductPackaging.InitVars()			
		End If
	End Sub

	''' <summary>
	''' These three overrides report that the tables, the relations and the ProductPackaging
	''' property have nothing to persist on their own; the schema-based paths above carry their
	''' content.
	''' </summary>
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return False
	End Function
	
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return False
	End Function
	
	Private Function ShouldSerializeProductPackaging() As Boolean
		Return False
	End Function
		
	' ===================================================================================
	<Serializable()> _
	Public Class ProductPackagingDataTable
		Inherits DataTable
		Implements IEnumerable

        ''' <summary>
        ''' Bound by InitClass or InitVars. Every typed accessor on ProductPackagingRow indexes
        ''' through these, so they must not be Nothing when rows are read.
        ''' </summary>
        Public columnProductPackagingID As DataColumn
        Public columnProductPackaging As DataColumn
			
		Friend Sub New()
			
			MyBase.New("ProductPackaging")

			Me.InitClass()
		End Sub
		
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			
			MyBase.New(info, context)
			Me.InitVars()
		End Sub
		
		''' <summary>
		''' Copies CaseSensitive, Locale and Namespace only where the source table differs from its
		''' own DataSet, leaving the rest to be inherited from the set this table joins. Columns are
		''' not copied here. It reads table.DataSet, so the source must belong to a DataSet, as the
		''' tables from both callers do.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			
			Mybase.New(table.TableName)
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
		
        Public ReadOnly Property Count() As Integer
			
			Get
				Return Me.Rows.Count
			End Get
		End Property
        public ReadOnly Property ProductPackagingIDColumn As DataColumn
		
			Get
				Return Me.columnProductPackagingID
			End Get
        End Property
        public ReadOnly Property ProductPackagingColumn As DataColumn
		
			Get
				Return Me.columnProductPackaging
			End Get
        End Property
        ''' <summary>
        ''' Casts the row at the given position; the index must fall within the DataRowCollection
        ''' range, 0 to Count - 1.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProductPackagingRow
			
			Get
				Return CType(Me.Rows(index),ProductPackagingRow)
			End Get
		End Property

        Public Event ProductPackagingRowChanged As ProductPackagingRowChangeEventHandler
        Public Event ProductPackagingRowChanging As ProductPackagingRowChangeEventHandler
        Public Event ProductPackagingRowDeleted As ProductPackagingRowChangeEventHandler
        Public Event ProductPackagingRowDeleting As ProductPackagingRowChangeEventHandler
			
		Public Overloads Sub AddProductPackagingRow(ByVal row As ProductPackagingRow)
			
			Rows.Add(row)
		End Sub

        ''' <summary>
        ''' Only the description is set here; ProductPackagingID comes from the auto-increment
        ''' settings in InitClass, so in a new, empty table the first row added this way gets -1 and
        ''' the next gets -2.
        ''' </summary>
        Public Overloads Function AddProductPackagingRow( productPackaging As String) As ProductPackagingRow
			
			Dim row0 As ProductPackagingRow = CType(Me.NewRow(),ProductPackagingRow)
row0("ProductPackaging") = productPackaging

			Rows.Add(row0)
			Return row0
		End Function
        Public Function FindByProductPackagingID( productPackagingID As Integer) As ProductPackagingRow
			
' Searches on the primary key set in InitClass and returns Nothing when no row has that ID.
Return CType(Me.Rows.Find(New Object(){ productPackagingID}), ProductPackagingRow)
        End Function
		''' <summary>
		''' Enumerates the underlying DataRowCollection, so each item is a ProductPackagingRow typed
		''' as Object.
		''' </summary>
		Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			
			Return Me.Rows.GetEnumerator
		End Function


		Public Overrides Function Clone() As DataTable
			Dim cln As ProductPackagingDataTable  = CType(MyBase.Clone, ProductPackagingDataTable)
			cln.InitVars
			Return cln
		End Function
		
		''' <summary>
		''' Rebinds the column fields by name for tables whose columns came from cloning or
		''' deserialization rather than InitClass; a missing column leaves its field Nothing.
		''' </summary>
		Friend Sub InitVars()
            columnProductPackagingID = MyBase.Columns("ProductPackagingID")
            columnProductPackaging = MyBase.Columns("ProductPackaging")
		End Sub

		Public Sub InitClass()
			Me.columnProductPackagingID = New DataColumn("ProductPackagingID", GetType(System.Int32), "", System.Data.MappingType.Element)		
		Me.columnProductPackagingID.AllowDBNull = false
				Me.columnProductPackagingID.Caption = "Product Packaging ID"
				Me.columnProductPackagingID.Unique = True
				' With a seed and step of -1, rows numbered locally run -1, -2, -3 and so on,
				' staying negative.
				Me.columnProductPackagingID.AutoIncrement = True
				Me.columnProductPackagingID.AutoIncrementSeed = -1
				Me.columnProductPackagingID.AutoIncrementStep = -1
			
				Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
				Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
				Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
				Me.columnProductPackagingID.ExtendedProperties.Add("AutoNumber", "true")
				Me.columnProductPackagingID.ExtendedProperties.Add("IsKey", "true")
				Me.columnProductPackagingID.ExtendedProperties.Add("ReadOnly", "false")
				Me.columnProductPackagingID.ExtendedProperties.Add("DeklaritType", "int")
				Me.columnProductPackagingID.ExtendedProperties.Add("Description", "Product Packaging ID")
				Me.columnProductPackagingID.ExtendedProperties.Add("Length", "5")
				Me.columnProductPackagingID.ExtendedProperties.Add("Decimals", "0")
				Me.columnProductPackagingID.ExtendedProperties.Add("IsDomainAttribute", "true")
				Me.columnProductPackagingID.ExtendedProperties.Add("DomainType", "AutoIDType")
				Me.columnProductPackagingID.ExtendedProperties.Add("AllowDBNulls", "false")
				Me.columnProductPackagingID.ExtendedProperties.Add("IsInReader", "true")
				Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.Casing", "default")
				Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
				Me.columnProductPackagingID.ExtendedProperties.Add("Deklarit.InternalName", "ProductPackagingID")
			
			Me.Columns.Add(Me.columnProductPackagingID)
			Me.columnProductPackaging = New DataColumn("ProductPackaging", GetType(System.String), "", System.Data.MappingType.Element)		
		Me.columnProductPackaging.AllowDBNull = false
				Me.columnProductPackaging.Caption = "Product Packaging"
				Me.columnProductPackaging.MaxLength = 50
				' The column rejects DBNull yet defaults to DBNull, so a row must be given a value
				' before Rows.Add will accept it.
				Me.columnProductPackaging.DefaultValue = Convert.DBNull
				Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsDescription", "false")
				Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
				Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
				Me.columnProductPackaging.ExtendedProperties.Add("IsKey", "false")
				Me.columnProductPackaging.ExtendedProperties.Add("ReadOnly", "false")
				Me.columnProductPackaging.ExtendedProperties.Add("DeklaritType", "svchar")
				Me.columnProductPackaging.ExtendedProperties.Add("Description", "Product Packaging")
				Me.columnProductPackaging.ExtendedProperties.Add("Length", "50")
				Me.columnProductPackaging.ExtendedProperties.Add("Decimals", "0")
				Me.columnProductPackaging.ExtendedProperties.Add("AllowDBNulls", "false")
				Me.columnProductPackaging.ExtendedProperties.Add("IsInReader", "true")
				Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.Casing", "default")
				Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.IsPassword", "false")
				Me.columnProductPackaging.ExtendedProperties.Add("Deklarit.InternalName", "ProductPackaging")
			
			Me.Columns.Add(Me.columnProductPackaging)
			
			' FindByProductPackagingID searches on this single-column key, and Rows.Find needs a
			' primary key to work.
			Me.PrimaryKey = new DataColumn(){Me.columnProductPackagingID}
			Me.ExtendedProperties.Add("ParentLvl", "")
			Me.ExtendedProperties.Add("LevelName", "ProductPackaging")
			Me.ExtendedProperties.Add("Description", "ProductPackaging")
			Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
		End Sub

		Public Function NewProductPackagingRow() As ProductPackagingRow
				
			Dim row0 As ProductPackagingRow = CType(Me.NewRow(),ProductPackagingRow)
			Return row0
		End Function
		
		''' <summary>
		''' The base table calls this whenever it creates a row, which is how NewRow and
		''' NewProductPackagingRow return ProductPackagingRow instances.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			
			Return New ProductPackagingRow(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			
			Return GetType(ProductPackagingRow)
		End Function

		
		''' <summary>
		''' Each of these overrides runs the base handler first so the untyped events still fire. It
		''' then raises the typed event only when a handler is attached, wrapping the row and the
		''' action in a ProductPackagingRowChangeEvent.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			
			Mybase.OnRowChanged(e)
			If (Not ProductPackagingRowChangedEvent Is Nothing) Then
				RaiseEvent ProductPackagingRowChanged(Me, New ProductPackagingRowChangeEvent(CType(e.Row,ProductPackagingRow), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			
			MyBase.OnRowChanging(e)
			If (Not ProductPackagingRowChangingEvent Is Nothing) Then
				RaiseEvent ProductPackagingRowChanging(Me, New ProductPackagingRowChangeEvent(CType(e.Row,ProductPackagingRow), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			
			Mybase.OnRowDeleted(e)
			If (Not ProductPackagingRowDeletedEvent Is Nothing) Then
				RaiseEvent ProductPackagingRowDeleted(Me, New ProductPackagingRowChangeEvent(CType(e.Row,ProductPackagingRow), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			
			MyBase.OnRowDeleting(e)
			If (Not ProductPackagingRowDeletingEvent Is Nothing) Then
				RaiseEvent ProductPackagingRowDeleting(Me, New ProductPackagingRowChangeEvent(CType(e.Row,ProductPackagingRow), e.Action))
			End If
		End Sub

		Public Sub RemoveProductPackagingRow(ByVal row As ProductPackagingRow)
			
			Me.Rows.Remove(row)
		End Sub

	End Class
	' End of ProductPackagingDataTable
	
	' ===================================================================================
	Public Class ProductPackagingRow
        Inherits DataRow

        Public tableProductPackaging As ProductPackagingDataTable

		''' <summary>
		''' Caches the owning table as its typed class; the properties below use its column fields
		''' to index this row.
		''' </summary>
		Friend Sub New(ByVal rb As DataRowBuilder)
		   MyBase.New(rb)

            Me.tableProductPackaging = CType(Me.Table, ProductPackagingDataTable)
        End Sub

        Public Property ProductPackagingID() As Integer
			
			Get
                ' A DBNull value here fails the cast and surfaces as the InvalidCastException
                ' itself.
                Return CType(Me(Me.tableProductPackaging.ProductPackagingIDColumn), Integer)
            End Get
            Set
                Me(Me.tableProductPackaging.ProductPackagingIDColumn) = Value
                
            End Set
        End Property
        
		
		Public Function IsProductPackagingIDNull() As Boolean
				
			Return Me.IsNull(Me.tableProductPackaging.ProductPackagingIDColumn)
		End Function		
		
		
        Public Property ProductPackaging() As String
			
			Get

                Try
                    Return CType(Me(Me.tableProductPackaging.ProductPackagingColumn), String)

                Catch ex As InvalidCastException
                    ' A DBNull value fails the string cast; the exception is rethrown as
                    ' StrongTypingException with the original kept as the inner exception.
                    Throw New StrongTypingException("Cannot get value ProductPackaging because it is DBNull.", ex)
                End Try
            End Get
            Set
                Me(Me.tableProductPackaging.ProductPackagingColumn) = value
				
            End Set
        End Property
		
		Public Function IsProductPackagingNull() As Boolean
				
			Return Me.IsNull(Me.tableProductPackaging.ProductPackagingColumn)
		End Function
	
		Public Sub SetProductPackagingNull()
			' Writes DBNull straight into the column; IsProductPackagingNull tests for it before
			' the getter is read.
			Me(Me.tableProductPackaging.ProductPackagingColumn) = Convert.DBNull
		End Sub	
		

	End Class
	' End of ProductPackagingRow

	' ===================================================================================
	Public Class ProductPackagingRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Holds the row and the DataRowAction passed in by the table's change overrides. The
        ''' fields are public and are also exposed read-only through Row and Action.
        ''' </summary>
        Public eventRow As ProductPackagingRow

        Public eventAction As DataRowAction

        Public Sub New(row As ProductPackagingRow, action As DataRowAction)
			
            eventRow = row

            eventAction = action
        End Sub
		
        Public ReadOnly Property Row As ProductPackagingRow
			
        Get
            Return eventRow
        End Get
        End Property
		
        Public ReadOnly Property Action As DataRowAction
			
        Get
            Return eventAction
        End Get
        End Property
	End Class
	' End of ProductPackagingRowChangeEvent

    Public Delegate Sub ProductPackagingRowChangeEventHandler(sender As Object, e As ProductPackagingRowChangeEvent)
End Class
