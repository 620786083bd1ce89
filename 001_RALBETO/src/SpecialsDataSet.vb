' Holds an in-memory copy of specials: a Specials parent table keyed by SpecialID and two child
' tables, SpecialsProducts and SpecialsCompany, each keyed by SpecialID plus a second ID and
' linked to the parent by nested relations on SpecialID. The outer DataSet builds all three tables
' and both relations in InitClass. When restored from XML or from serialized data, it instead
' wraps each loaded table in its typed class, merges the schema and rows in, and calls InitVars to
' rebind its fields. Each typed table caches its columns in fields that its own InitVars must
' refresh after cloning or loading. It creates typed rows through NewRowFromBuilder and re-raises
' row events with typed arguments. Deleting a child row marks its unchanged parent row as
' Modified.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.ComponentModel

''' <summary>
''' The three table fields must always refer to the table objects currently in Tables. Every path
''' that replaces tables ends in InitClass or InitVars to keep them in step: the constructors,
''' ReadXmlSerializable and Clone.
''' </summary>
<Serializable(),  _
 Designer("Deklarit.Designer.BCDesigner, DKDesigner")>  _
Public Class SpecialsDataSet
    Inherits System.Data.DataSet
    
    ''' <summary>
    ''' Set by InitClass or InitVars from the table named SpecialsProducts. It is Nothing after
    ''' loading XML that had no such table.
    ''' </summary>
    Public tableSpecialsProducts As SpecialsProductsDataTable

    ''' <summary>
    ''' Bound the same way from the table named SpecialsCompany.
    ''' </summary>
    Public tableSpecialsCompany As SpecialsCompanyDataTable

    ''' <summary>
    ''' Bound the same way from the parent table named Specials, which both relations use as their
    ''' parent side.
    ''' </summary>
    Public tableSpecials As SpecialsDataTable
    
    ''' <summary>
    ''' Returns the cached field rather than looking the table up in Tables, so it is only as
    ''' current as the last InitClass or InitVars call.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SpecialsProducts() As SpecialsProductsDataTable
        Get
            Return Me.tableSpecialsProducts
        End Get
    End Property
    
    ''' <summary>
    ''' Same cached lookup as SpecialsProducts; it can return Nothing after XML loading when the
    ''' source had no SpecialsCompany table.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SpecialsCompany() As SpecialsCompanyDataTable
        Get
            Return Me.tableSpecialsCompany
        End Get
    End Property
    
    ''' <summary>
    ''' Gives access to the parent table whose SpecialID values both child tables must reference
    ''' while constraints are enforced.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Specials() As SpecialsDataTable
        Get
            Return Me.tableSpecials
        End Get
    End Property
    
    ''' <summary>
    ''' Builds the complete schema from code through InitClass. The base Clone also creates its copy
    ''' through this constructor, which is why Clone rebinds the fields afterwards.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.InitClass
    End Sub
    
    ''' <summary>
    ''' Supplies the schema object used when this DataSet is XML-serialized. WriteXmlSchema fills an
    ''' in-memory stream with the schema of the current tables and relations, and XmlSchema.Read
    ''' parses that text back.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Writing leaves the stream positioned at its end. Without rewinding to 0 the reader would
        ' find no content and XmlSchema.Read would fail.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function
    
    ''' <summary>
    ''' Loads XML produced by XML serialization into this instance. The XML goes into a plain
    ''' DataSet first, so its inline schema decides the columns. Each known table found there is
    ''' then replaced by an empty typed shell, and Merge fills the shells with columns and rows.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Reset empties Tables and Relations so the typed shells added below do not collide with
        ' the same-named tables that the constructor created.
        Reset
        Dim ds as New System.Data.DataSet()
        ds.ReadXml(reader)
        ' Tables are matched by name. A table missing from the XML is skipped, and its field stays
        ' Nothing after InitVars. The copy constructor copies only table-level settings, not
        ' columns or rows.
        If (Not (ds.Tables("SpecialsProducts")) Is Nothing) Then
            Me.Tables.Add(New SpecialsProductsDataTable(ds.Tables("SpecialsProducts")))
        End If
        If (Not (ds.Tables("SpecialsCompany")) Is Nothing) Then
            Me.Tables.Add(New SpecialsCompanyDataTable(ds.Tables("SpecialsCompany")))
        End If
        If (Not (ds.Tables("Specials")) Is Nothing) Then
            Me.Tables.Add(New SpecialsDataTable(ds.Tables("Specials")))
        End If
        ' DataSet-level settings are taken from the loaded XML, so a document with a different
        ' name or namespace changes them here.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False and MissingSchemaAction.Add, Merge first adds the missing
        ' columns to the empty typed shells and then copies the rows. Rows reach the right table
        ' by name, which is why each shell keeps its source table's name.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Rebinds the table fields and, through each table's InitVars, their column fields.
        ' Without this call the fields would still point at the tables that Reset removed.
        Me.InitVars
    End Sub
    
    ''' <summary>
    ''' Deserialization path for serialized (non-XML) data. The XmlSchema entry carries the schema
    ''' as text, which rebuilds the typed tables the same way ReadXmlSerializable does but without
    ''' rows. The rows arrive afterwards through GetSerializationData.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As StreamingContext)
        MyBase.New
        ' A Nothing value here selects the InitClass branch below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)) ,String)
        If (Not (strSchema) Is Nothing) then
            Dim ds As New DataSet()
            ' ReadXmlSchema loads structure only, so every table in ds is still empty at this
            ' point.
            ds.ReadXmlSchema(new XmlTextReader(new System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("SpecialsProducts")) Is Nothing) Then
                Me.Tables.Add(New SpecialsProductsDataTable(ds.Tables("SpecialsProducts")))
            End If
            If (Not (ds.Tables("SpecialsCompany")) Is Nothing) Then
                Me.Tables.Add(New SpecialsCompanyDataTable(ds.Tables("SpecialsCompany")))
            End If
            If (Not (ds.Tables("Specials")) Is Nothing) Then
                Me.Tables.Add(New SpecialsDataTable(ds.Tables("Specials")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging a schema-only DataSet adds just the columns to the typed shells; no rows are
            ' copied.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        else
            ' Without a stored schema, the schema is built from code, as in the parameterless
            ' constructor.
            Me.InitClass
        end if
        ' Runs last in both branches because it reads the serialized row data into tables that
        ' must already exist.
        Me.GetSerializationData(info, context)
    End Sub
    
    ''' <summary>
    ''' Builds the schema from code. Every table must be added before the relations, because each
    ''' relation finds its columns through Me.Tables by name. If a table were missing, the Columns
    ''' lookup on Nothing would throw NullReferenceException.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "SpecialsDataSet"
        ' This namespace becomes the target namespace of the schema that GetSchemaSerializable
        ' writes.
        Me.Namespace = "http://www.tempuri.org/Specials"
        Me.tableSpecialsProducts = New SpecialsProductsDataTable()
        Me.Tables.Add(Me.tableSpecialsProducts)
        Me.tableSpecialsCompany = New SpecialsCompanyDataTable()
        Me.Tables.Add(Me.tableSpecialsCompany)
        Me.tableSpecials = New SpecialsDataTable()
        Me.Tables.Add(Me.tableSpecials)
        ' Adding a relation by columns also creates a unique constraint on Specials.SpecialID and
        ' a foreign key on SpecialsProducts.SpecialID. While EnforceConstraints is on, a product
        ' row therefore needs an existing parent SpecialID. The foreign key's default cascade
        ' rules also delete or renumber child rows together with their parent.
        Me.Relations.Add("Specials_SpecialsProducts", New System.Data.DataColumn() {Me.Tables("Specials").Columns("SpecialID")}, New System.Data.DataColumn() {Me.Tables("SpecialsProducts").Columns("SpecialID")})
        ' Nested makes WriteXml write each product row inside the element of its Specials row
        ' instead of as a sibling element.
        Me.Relations("Specials_SpecialsProducts").Nested = true
        ' A second relation on the same parent key, with the same constraint and cascade behaviour
        ' for company rows.
        Me.Relations.Add("Specials_SpecialsCompany", New System.Data.DataColumn() {Me.Tables("Specials").Columns("SpecialID")}, New System.Data.DataColumn() {Me.Tables("SpecialsCompany").Columns("SpecialID")})
        Me.Relations("Specials_SpecialsCompany").Nested = true
        ' These name/value pairs are metadata for whatever reads ExtendedProperties; nothing in
        ' this file reads them back, and they travel with the written schema.
        Me.ExtendedProperties.Add("DataAdapterName", "SpecialsDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2060")
        Me.ExtendedProperties.Add("DataSetName", "SpecialsDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ISpecialsDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "Specials")
        Me.ExtendedProperties.Add("ObjectDescription", "Specials")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
    End Sub
    
    ''' <summary>
    ''' Copies structure without rows and returns it as the typed class.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As SpecialsDataSet = CType(MyBase.Clone,SpecialsDataSet)
        ' The base clone builds its own tables, so the copy's fields are re-read from its Tables
        ' collection by name. Without this they could refer to tables other than the ones the copy
        ' holds.
        cln.InitVars
        Return cln
    End Function
    
    ''' <summary>
    ''' Looks up each table by name and casts it to its typed class. A missing name yields Nothing
    ''' and is skipped. A same-named plain DataTable would make CType throw InvalidCastException,
    ''' which is why both loading paths wrap tables in the typed classes before calling this.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableSpecialsProducts = CType(Me.Tables("SpecialsProducts"),SpecialsProductsDataTable)
        If (Not (Me.tableSpecialsProducts) Is Nothing) Then
            ' Cascades into the table so that its column fields follow the new table too.
            Me.tableSpecialsProducts.InitVars
        End If
        Me.tableSpecialsCompany = CType(Me.Tables("SpecialsCompany"),SpecialsCompanyDataTable)
        If (Not (Me.tableSpecialsCompany) Is Nothing) Then
            Me.tableSpecialsCompany.InitVars
        End If
        Me.tableSpecials = CType(Me.Tables("Specials"),SpecialsDataTable)
        If (Not (Me.tableSpecials) Is Nothing) Then
            Me.tableSpecials.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Returning False keeps designer serialization from writing the Tables and Relations
    ''' collections; InitClass recreates them instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function
    
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function
    
    ''' <summary>
    ''' Designer serialization finds private ShouldSerialize methods by property name. These three
    ''' keep the table properties from being persisted.
    ''' </summary>
    Private Function ShouldSerializeSpecialsProducts() As Boolean
        Return False
    End Function
    
    Private Function ShouldSerializeSpecialsCompany() As Boolean
        Return False
    End Function
    
    Private Function ShouldSerializeSpecials() As Boolean
        Return False
    End Function
    
    '''<summary>
    ''' Represents the strongly named DataTable class.
    '''</summary>
    <Serializable()>  _
    Public class SpecialsProductsDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable
        
        ''' <summary>
        ''' Column fields are set by InitClass, InitVars or the base clone followed by InitVars. The
        ''' row class reads and writes every value through them.
        ''' </summary>
        Public columnSpecialID As DataColumn
        
        Public columnProductID As DataColumn
        
        Public columnProductPLUCode As DataColumn
        
        Public columnProductDescription As DataColumn
        
        Public columnSpecialPrice As DataColumn
        
        ''' <summary>
        ''' Used by the DataSet's InitClass. It names the table and builds its columns and key
        ''' immediately.
        ''' </summary>
        Friend Sub New()
            MyBase.New("SpecialsProducts")
            Me.InitClass
        End Sub
        
        ''' <summary>
        ''' The base constructor restores the columns and rows from the serialized data; InitVars
        ''' then binds the column fields by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' Creates an empty shell with the source's name and no columns. Neither InitClass nor
        ''' InitVars runs here, so the column fields stay Nothing until the DataSet merges columns
        ''' in and calls InitVars. Every comparison reads table.DataSet, so the source table must
        ''' belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' Each of these three settings is copied only where the source table overrides its
            ' DataSet's value. Otherwise the shell keeps inheriting from the DataSet it joins,
            ' which has just taken the source DataSet's settings. Locales are compared by culture
            ' name, so en-US against en-US copies nothing.
            If (table.CaseSensitive = table.DataSet.CaseSensitive) Then
            Else
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString = table.DataSet.Locale.ToString) Then
            Else
                Me.Locale = table.Locale
            End If
            If (table.Namespace = table.DataSet.Namespace) Then
            Else
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub
        
        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted whose deletion has not yet
        ''' been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' The column accessors return the cached fields; the row class goes through them for every
        ''' read and write.
        ''' </summary>
        Public ReadOnly Property SpecialIDColumn() As DataColumn
            Get
                Return Me.columnSpecialID
            End Get
        End Property
        
        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return Me.columnProductID
            End Get
        End Property
        
        Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
            Get
                Return Me.columnProductPLUCode
            End Get
        End Property
        
        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductDescription
            End Get
        End Property
        
        Public ReadOnly Property SpecialPriceColumn() As DataColumn
            Get
                Return Me.columnSpecialPrice
            End Get
        End Property
        
        ''' <summary>
        ''' Casts the row at a zero-based position. An index outside 0 to Count-1 throws from the
        ''' Rows collection, and positions shift when rows are removed.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As SpecialsProductsRow
            Get
                Return CType(Me.Rows(index),SpecialsProductsRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Typed counterparts of the base row events. The OnRow overrides below raise them after
        ''' the base handling has run.
        ''' </summary>
        Public Event SpecialsProductsRowChanged As SpecialsProductsRowChangeEventHandler
        
        Public Event SpecialsProductsRowChanging As SpecialsProductsRowChangeEventHandler
        
        Public Event SpecialsProductsRowDeleted As SpecialsProductsRowChangeEventHandler
        
        Public Event SpecialsProductsRowDeleting As SpecialsProductsRowChangeEventHandler
        
        ''' <summary>
        ''' Adds a row that was already built, normally one from NewSpecialsProductsRow. The Rows
        ''' collection rejects a row that already belongs to this or another table.
        ''' </summary>
        Public Overloads Sub AddSpecialsProductsRow(ByVal row As SpecialsProductsRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Builds and adds a row in one step. ProductPLUCode and ProductDescription stay DBNull,
        ''' which their columns allow. Rows.Add enforces the key and the relation: calling this with
        ''' (3, 12, 4.99D) twice throws ConstraintException on the second call. A specialID with no
        ''' Specials row fails while constraints are enforced.
        ''' </summary>
        Public Overloads Function AddSpecialsProductsRow(ByVal specialID As Integer, ByVal productID As Integer, ByVal specialPrice As Decimal) As SpecialsProductsRow
            Dim rowSpecialsProductsRow As SpecialsProductsRow = CType(Me.NewRow,SpecialsProductsRow)
            rowSpecialsProductsRow("SpecialID") = specialID
            rowSpecialsProductsRow("ProductID") = productID
            rowSpecialsProductsRow("SpecialPrice") = specialPrice
            Me.Rows.Add(rowSpecialsProductsRow)
            Return rowSpecialsProductsRow
        End Function
        
        ''' <summary>
        ''' Searches by the composite primary key in its declared order, SpecialID first. It returns
        ''' Nothing when no row matches, and swapping the two arguments searches for a different
        ''' key.
        ''' </summary>
        Public Function FindBySpecialIDProductID(ByVal specialID As Integer, ByVal productID As Integer) As SpecialsProductsRow
            Return CType(Me.Rows.Find(New Object() {specialID, productID}),SpecialsProductsRow)
        End Function
        
        ''' <summary>
        ''' Lets For Each walk the table directly. The items are the entries of Rows, each a
        ''' SpecialsProductsRow because of NewRowFromBuilder.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' The base Clone makes a new instance of this class with copies of the columns and no
        ''' rows. InitVars then points the copy's fields at its own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As SpecialsProductsDataTable = CType(MyBase.Clone,SpecialsProductsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Binds the column fields by name. A missing name leaves its field Nothing, and row access
        ''' through that column then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnSpecialID = MyBase.Columns("SpecialID")
            Me.columnProductID = MyBase.Columns("ProductID")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnSpecialPrice = MyBase.Columns("SpecialPrice")
        End Sub
        
        ''' <summary>
        ''' Declares the five columns, the composite key and the table metadata. Call it only on a
        ''' table without these columns; a second call would try to add same-named columns and throw
        ''' DuplicateNameException.
        ''' </summary>
        Public Sub InitClass()
            ' Holds the parent special's ID. It has no AutoIncrement, so a value must be supplied,
            ' and the relation's cascade rewrites it whenever the parent's SpecialID changes.
            Me.columnSpecialID = New DataColumn("SpecialID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnSpecialID.AllowDBNull = false
            Me.columnSpecialID.Caption = "Special ID"
            ' ExtendedProperties entries are descriptive metadata stored with the column and
            ' written into its schema. Behaviour comes only from typed settings such as
            ' AllowDBNull and MaxLength; for example, the ReadOnly entry does not set
            ' DataColumn.ReadOnly.
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSpecialID.ExtendedProperties.Add("IsKey", "true")
            Me.columnSpecialID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSpecialID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnSpecialID.ExtendedProperties.Add("Description", "ID")
            Me.columnSpecialID.ExtendedProperties.Add("Length", "5")
            Me.columnSpecialID.ExtendedProperties.Add("Decimals", "0")
            Me.columnSpecialID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnSpecialID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnSpecialID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSpecialID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.InternalName", "SpecialID")
            MyBase.Columns.Add(Me.columnSpecialID)
            Me.columnProductID = New DataColumn("ProductID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnProductID.AllowDBNull = false
            Me.columnProductID.Caption = "Product ID"
            ' A DBNull default combined with AllowDBNull False means a new row's ProductID must be
            ' assigned before Rows.Add; otherwise NoNullAllowedException is thrown.
            Me.columnProductID.DefaultValue = System.Convert.DBNull
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductID.ExtendedProperties.Add("IsKey", "true")
            Me.columnProductID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnProductID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnProductID.ExtendedProperties.Add("Description", "Product ID")
            Me.columnProductID.ExtendedProperties.Add("Length", "5")
            Me.columnProductID.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnProductID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.InternalName", "ProductID")
            MyBase.Columns.Add(Me.columnProductID)
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.AllowDBNull = true
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            ' With MaxLength 16, assigning a longer string throws ArgumentException. A
            ' 16-character code fits, but a 17-character code is rejected.
            Me.columnProductPLUCode.MaxLength = 16
            Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductPLUCode.ExtendedProperties.Add("Description", "Product PLU Code")
            Me.columnProductPLUCode.ExtendedProperties.Add("Length", "16")
            Me.columnProductPLUCode.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductPLUCode.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductPLUCode.ExtendedProperties.Add("Deklarit.InternalName", "ProductPLUCode")
            MyBase.Columns.Add(Me.columnProductPLUCode)
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductDescription.AllowDBNull = true
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = System.Convert.DBNull
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnProductDescription.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnProductDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnProductDescription.ExtendedProperties.Add("Description", "Product Description")
            Me.columnProductDescription.ExtendedProperties.Add("Length", "500")
            Me.columnProductDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnProductDescription.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnProductDescription.ExtendedProperties.Add("DomainType", "NoteType")
            Me.columnProductDescription.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnProductDescription.ExtendedProperties.Add("Deklarit.InternalName", "ProductDescription")
            MyBase.Columns.Add(Me.columnProductDescription)
            ' Holds Decimal values. The Length and Decimals entries below describe the value for
            ' consumers of the metadata, but the column itself rounds nothing and limits no
            ' precision.
            Me.columnSpecialPrice = New DataColumn("SpecialPrice", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnSpecialPrice.AllowDBNull = false
            Me.columnSpecialPrice.Caption = "Special Price"
            Me.columnSpecialPrice.DefaultValue = System.Convert.DBNull
            Me.columnSpecialPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSpecialPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSpecialPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSpecialPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnSpecialPrice.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSpecialPrice.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnSpecialPrice.ExtendedProperties.Add("Description", "Special Price")
            Me.columnSpecialPrice.ExtendedProperties.Add("Length", "5")
            Me.columnSpecialPrice.ExtendedProperties.Add("Decimals", "2")
            Me.columnSpecialPrice.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSpecialPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSpecialPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSpecialPrice.ExtendedProperties.Add("Deklarit.InternalName", "SpecialPrice")
            MyBase.Columns.Add(Me.columnSpecialPrice)
            ' The composite key on SpecialID and ProductID also adds a unique constraint, so a
            ' special can list a product only once. It is also the key that Rows.Find searches.
            Me.PrimaryKey = New DataColumn() {Me.columnSpecialID, Me.columnProductID}
            ' Table metadata only; the real link to the parent is the relation that the DataSet
            ' adds.
            Me.ExtendedProperties.Add("ParentLvl", "Specials")
            Me.ExtendedProperties.Add("LevelName", "SpecialsLevel2")
            Me.ExtendedProperties.Add("Description", "SpecialsProducts")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub
        
        ''' <summary>
        ''' Returns a detached row with column defaults applied. The row joins Rows only when it is
        ''' passed to AddSpecialsProductsRow.
        ''' </summary>
        Public Function NewSpecialsProductsRow() As SpecialsProductsRow
            Dim rowSpecialsProductsRow As SpecialsProductsRow = CType(Me.NewRow,SpecialsProductsRow)
            Return rowSpecialsProductsRow
        End Function
        
        ''' <summary>
        ''' The base calls this whenever it creates a row, including during Merge and loading. Every
        ''' row in this table is therefore a SpecialsProductsRow, and the unchecked casts in this
        ''' class hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SpecialsProductsRow(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base which row type to use for typed arrays. This is what lets GetChildRows
        ''' results on a Specials row be cast to SpecialsProductsRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SpecialsProductsRow)
        End Function
        
        ''' <summary>
        ''' Base handling runs first, then the typed event. e.Row is cast without a check, which is
        ''' sound because NewRowFromBuilder makes every row typed.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent SpecialsProductsRowChanged(Me, New SpecialsProductsRowChangeEvent(CType(e.Row,SpecialsProductsRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent SpecialsProductsRowChanging(Me, New SpecialsProductsRowChangeEvent(CType(e.Row,SpecialsProductsRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            ' A deleted row has no Current version, so its parent is found through the Original
            ' values. If that parent is Unchanged, writing its first column back onto itself
            ' switches its RowState to Modified, so the parent also appears in GetChanges. For
            ' example, deleting product 12 from unchanged special 3 leaves special 3 Modified; a
            ' parent that is already Added, Modified or Deleted is left alone.
            Dim tempThis as DataRow = e.Row.GetParentRow("Specials_SpecialsProducts", System.Data.DataRowVersion.Original)
            If (Not (tempThis) Is Nothing) Then
                If (tempThis.RowState = System.Data.DataRowState.Unchanged) Then
                    tempThis(0) = tempThis(0)
                End If
            End If
            RaiseEvent SpecialsProductsRowDeleted(Me, New SpecialsProductsRowChangeEvent(CType(e.Row,SpecialsProductsRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised before the row is deleted; an exception thrown by a handler stops the deletion.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent SpecialsProductsRowDeleting(Me, New SpecialsProductsRowChangeEvent(CType(e.Row,SpecialsProductsRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Rows.Remove discards the row outright instead of marking it Deleted, so GetChanges has
        ''' no deletion to report. Calling Delete on the row records one instead.
        ''' </summary>
        Public Sub RemoveSpecialsProductsRow(ByVal row As SpecialsProductsRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
    
    '''<summary>
    ''' Represents the strongly named DataTable class.
    '''</summary>
    <Serializable()>  _
    Public class SpecialsCompanyDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable
        
        ''' <summary>
        ''' Column fields for the company link table, kept in step with Columns by InitClass and
        ''' InitVars just as in the products table.
        ''' </summary>
        Public columnSpecialID As DataColumn
        
        Public columnCompanyID As DataColumn
        
        Public columnCompanyName As DataColumn
        
        ''' <summary>
        ''' Used by the DataSet's InitClass to name the table and build its three columns and key.
        ''' </summary>
        Friend Sub New()
            MyBase.New("SpecialsCompany")
            Me.InitClass
        End Sub
        
        ''' <summary>
        ''' Restores columns and rows from the serialized data, then binds the fields by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' Loading shell: it copies only the table-level settings that differ from the source's
        ''' DataSet and leaves the column fields Nothing until InitVars runs. The source table must
        ''' belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If (table.CaseSensitive = table.DataSet.CaseSensitive) Then
            Else
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString = table.DataSet.Locale.ToString) Then
            Else
                Me.Locale = table.Locale
            End If
            If (table.Namespace = table.DataSet.Namespace) Then
            Else
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub
        
        ''' <summary>
        ''' Includes rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public ReadOnly Property SpecialIDColumn() As DataColumn
            Get
                Return Me.columnSpecialID
            End Get
        End Property
        
        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.columnCompanyID
            End Get
        End Property
        
        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property
        
        ''' <summary>
        ''' Zero-based typed access; out-of-range positions throw from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As SpecialsCompanyRow
            Get
                Return CType(Me.Rows(index),SpecialsCompanyRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Raised by the OnRow overrides after the base events.
        ''' </summary>
        Public Event SpecialsCompanyRowChanged As SpecialsCompanyRowChangeEventHandler
        
        Public Event SpecialsCompanyRowChanging As SpecialsCompanyRowChangeEventHandler
        
        Public Event SpecialsCompanyRowDeleted As SpecialsCompanyRowChangeEventHandler
        
        Public Event SpecialsCompanyRowDeleting As SpecialsCompanyRowChangeEventHandler
        
        ''' <summary>
        ''' Adds a prebuilt row; the Rows collection rejects a row that already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddSpecialsCompanyRow(ByVal row As SpecialsCompanyRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Adds a link row for the pair (specialID, companyID), with CompanyName left DBNull.
        ''' Adding the same pair twice, such as (3, 8), breaks the composite key and throws
        ''' ConstraintException. A specialID with no Specials row breaks the foreign key while
        ''' constraints are enforced.
        ''' </summary>
        Public Overloads Function AddSpecialsCompanyRow(ByVal specialID As Integer, ByVal companyID As Integer) As SpecialsCompanyRow
            Dim rowSpecialsCompanyRow As SpecialsCompanyRow = CType(Me.NewRow,SpecialsCompanyRow)
            rowSpecialsCompanyRow("SpecialID") = specialID
            rowSpecialsCompanyRow("CompanyID") = companyID
            Me.Rows.Add(rowSpecialsCompanyRow)
            Return rowSpecialsCompanyRow
        End Function
        
        ''' <summary>
        ''' Key order is SpecialID then CompanyID. It returns Nothing when the pair is absent.
        ''' </summary>
        Public Function FindBySpecialIDCompanyID(ByVal specialID As Integer, ByVal companyID As Integer) As SpecialsCompanyRow
            Return CType(Me.Rows.Find(New Object() {specialID, companyID}),SpecialsCompanyRow)
        End Function
        
        ''' <summary>
        ''' Enumerates Rows; each item is a SpecialsCompanyRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' Rebinds the copy's column fields to its own columns after the base clone.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As SpecialsCompanyDataTable = CType(MyBase.Clone,SpecialsCompanyDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' A missing column name leaves its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnSpecialID = MyBase.Columns("SpecialID")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
        End Sub
        
        ''' <summary>
        ''' Declares SpecialID, CompanyID and CompanyName in that order, followed by the composite
        ''' key. Like the products table, it must run only once on a table without these columns.
        ''' </summary>
        Public Sub InitClass()
            Me.columnSpecialID = New DataColumn("SpecialID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnSpecialID.AllowDBNull = false
            Me.columnSpecialID.Caption = "Special ID"
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSpecialID.ExtendedProperties.Add("IsKey", "true")
            Me.columnSpecialID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnSpecialID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnSpecialID.ExtendedProperties.Add("Description", "ID")
            Me.columnSpecialID.ExtendedProperties.Add("Length", "5")
            Me.columnSpecialID.ExtendedProperties.Add("Decimals", "0")
            Me.columnSpecialID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnSpecialID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnSpecialID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSpecialID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.InternalName", "SpecialID")
            MyBase.Columns.Add(Me.columnSpecialID)
            ' CompanyID has no default, and DBNull is not allowed, so it must be assigned before
            ' the row is added.
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnCompanyID.AllowDBNull = false
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = System.Convert.DBNull
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyID.ExtendedProperties.Add("IsKey", "true")
            Me.columnCompanyID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
            Me.columnCompanyID.ExtendedProperties.Add("Length", "5")
            Me.columnCompanyID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
            MyBase.Columns.Add(Me.columnCompanyID)
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyName.AllowDBNull = true
            Me.columnCompanyName.Caption = "Company Name"
            ' Names longer than 50 characters throw ArgumentException when assigned; a name of
            ' exactly 50 characters fits.
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = System.Convert.DBNull
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyName.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyName.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyName.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCompanyName.ExtendedProperties.Add("Description", "Company Name")
            Me.columnCompanyName.ExtendedProperties.Add("Length", "50")
            Me.columnCompanyName.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyName.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyName")
            MyBase.Columns.Add(Me.columnCompanyName)
            ' Each company can appear at most once per special. Rows.Find uses this key.
            Me.PrimaryKey = New DataColumn() {Me.columnSpecialID, Me.columnCompanyID}
            Me.ExtendedProperties.Add("ParentLvl", "Specials")
            Me.ExtendedProperties.Add("LevelName", "SpecialsLevel1")
            Me.ExtendedProperties.Add("Description", "SpecialsCompany")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub
        
        Public Function NewSpecialsCompanyRow() As SpecialsCompanyRow
            Dim rowSpecialsCompanyRow As SpecialsCompanyRow = CType(Me.NewRow,SpecialsCompanyRow)
            Return rowSpecialsCompanyRow
        End Function
        
        ''' <summary>
        ''' Ensures every row, including merged and loaded ones, is a SpecialsCompanyRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SpecialsCompanyRow(builder)
        End Function
        
        ''' <summary>
        ''' Makes child-row arrays for this table typed, so the cast in GetSpecialsCompanyRows
        ''' holds.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SpecialsCompanyRow)
        End Function
        
        ''' <summary>
        ''' Base handling first, then the typed event with the cast row.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent SpecialsCompanyRowChanged(Me, New SpecialsCompanyRowChangeEvent(CType(e.Row,SpecialsCompanyRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent SpecialsCompanyRowChanging(Me, New SpecialsCompanyRowChangeEvent(CType(e.Row,SpecialsCompanyRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Performs the same parent-marking step as the products table, but through the
        ''' Specials_SpecialsCompany relation. Removing a company link from an unchanged special
        ''' therefore still leaves that special Modified.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            Dim tempThis as DataRow = e.Row.GetParentRow("Specials_SpecialsCompany", System.Data.DataRowVersion.Original)
            If (Not (tempThis) Is Nothing) Then
                If (tempThis.RowState = System.Data.DataRowState.Unchanged) Then
                    tempThis(0) = tempThis(0)
                End If
            End If
            RaiseEvent SpecialsCompanyRowDeleted(Me, New SpecialsCompanyRowChangeEvent(CType(e.Row,SpecialsCompanyRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised before the deletion; a handler that throws stops it.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent SpecialsCompanyRowDeleting(Me, New SpecialsCompanyRowChangeEvent(CType(e.Row,SpecialsCompanyRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Discards the row with no Deleted state left behind; call Delete on the row to keep the
        ''' deletion as a change.
        ''' </summary>
        Public Sub RemoveSpecialsCompanyRow(ByVal row As SpecialsCompanyRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
    
    '''<summary>
    ''' Represents the strongly named DataTable class.
    '''</summary>
    <Serializable()>  _
    Public class SpecialsDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable
        
        ''' <summary>
        ''' Column fields for the parent table; the child tables' OnRowDeleted relies on SpecialID
        ''' being column 0.
        ''' </summary>
        Public columnSpecialID As DataColumn
        
        Public columnSpecialDescription As DataColumn
        
        Public columnSpecialStartDate As DataColumn
        
        Public columnSpecialEndDate As DataColumn
        
        Public columnSpecialAllLevels As DataColumn
        
        Public columnSpecialActive As DataColumn
        
        ''' <summary>
        ''' Used by the DataSet's InitClass; it builds the six columns and the single-column key.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Specials")
            Me.InitClass
        End Sub
        
        ''' <summary>
        ''' Restores columns and rows from the serialized data, then rebinds the fields.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' Empty loading shell whose columns arrive through Merge. It copies overridden table
        ''' settings only and requires table.DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If (table.CaseSensitive = table.DataSet.CaseSensitive) Then
            Else
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString = table.DataSet.Locale.ToString) Then
            Else
                Me.Locale = table.Locale
            End If
            If (table.Namespace = table.DataSet.Namespace) Then
            Else
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub
        
        ''' <summary>
        ''' Counts all entries in Rows, Deleted rows included.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Public ReadOnly Property SpecialIDColumn() As DataColumn
            Get
                Return Me.columnSpecialID
            End Get
        End Property
        
        Public ReadOnly Property SpecialDescriptionColumn() As DataColumn
            Get
                Return Me.columnSpecialDescription
            End Get
        End Property
        
        Public ReadOnly Property SpecialStartDateColumn() As DataColumn
            Get
                Return Me.columnSpecialStartDate
            End Get
        End Property
        
        Public ReadOnly Property SpecialEndDateColumn() As DataColumn
            Get
                Return Me.columnSpecialEndDate
            End Get
        End Property
        
        Public ReadOnly Property SpecialAllLevelsColumn() As DataColumn
            Get
                Return Me.columnSpecialAllLevels
            End Get
        End Property
        
        Public ReadOnly Property SpecialActiveColumn() As DataColumn
            Get
                Return Me.columnSpecialActive
            End Get
        End Property
        
        ''' <summary>
        ''' Zero-based typed access to a parent row.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As SpecialsRow
            Get
                Return CType(Me.Rows(index),SpecialsRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Typed events raised after the base row events.
        ''' </summary>
        Public Event SpecialsRowChanged As SpecialsRowChangeEventHandler
        
        Public Event SpecialsRowChanging As SpecialsRowChangeEventHandler
        
        Public Event SpecialsRowDeleted As SpecialsRowChangeEventHandler
        
        Public Event SpecialsRowDeleting As SpecialsRowChangeEventHandler
        
        ''' <summary>
        ''' Adds a prebuilt parent row; rejected if it already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddSpecialsRow(ByVal row As SpecialsRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Takes no SpecialID parameter because the AutoIncrement column assigns it as the row is
        ''' created. On a freshly built table the first row gets -1 and the next -2. Every other
        ''' column disallows DBNull, and all of them are set here.
        ''' </summary>
        Public Overloads Function AddSpecialsRow(ByVal specialDescription As String, ByVal specialStartDate As Date, ByVal specialEndDate As Date, ByVal specialAllLevels As Boolean, ByVal specialActive As Boolean) As SpecialsRow
            Dim rowSpecialsRow As SpecialsRow = CType(Me.NewRow,SpecialsRow)
            rowSpecialsRow("SpecialDescription") = specialDescription
            rowSpecialsRow("SpecialStartDate") = specialStartDate
            rowSpecialsRow("SpecialEndDate") = specialEndDate
            rowSpecialsRow("SpecialAllLevels") = specialAllLevels
            rowSpecialsRow("SpecialActive") = specialActive
            Me.Rows.Add(rowSpecialsRow)
            Return rowSpecialsRow
        End Function
        
        ''' <summary>
        ''' Single-column key lookup that returns Nothing when the ID is absent. An unsaved row is
        ''' found by its negative temporary ID.
        ''' </summary>
        Public Function FindBySpecialID(ByVal specialID As Integer) As SpecialsRow
            Return CType(Me.Rows.Find(New Object() {specialID}),SpecialsRow)
        End Function
        
        ''' <summary>
        ''' Enumerates Rows; each item is a SpecialsRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' Rebinds the copy's column fields after the base clone.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As SpecialsDataTable = CType(MyBase.Clone,SpecialsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Binds the six column fields by name; missing names leave Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnSpecialID = MyBase.Columns("SpecialID")
            Me.columnSpecialDescription = MyBase.Columns("SpecialDescription")
            Me.columnSpecialStartDate = MyBase.Columns("SpecialStartDate")
            Me.columnSpecialEndDate = MyBase.Columns("SpecialEndDate")
            Me.columnSpecialAllLevels = MyBase.Columns("SpecialAllLevels")
            Me.columnSpecialActive = MyBase.Columns("SpecialActive")
        End Sub
        
        ''' <summary>
        ''' Declares six columns, then the key. SpecialID must remain the first column because the
        ''' child tables write tempThis(0) to mark a parent Modified. Run it only once on a table
        ''' without these columns.
        ''' </summary>
        Public Sub InitClass()
            Me.columnSpecialID = New DataColumn("SpecialID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnSpecialID.AllowDBNull = false
            Me.columnSpecialID.Caption = "Special ID"
            ' Unique and AutoIncrement with seed -1 and step -1 give new rows -1, -2, -3 and so
            ' on, so they cannot equal any positive ID loaded into the table. Both relations
            ' cascade updates, so replacing a negative ID later renumbers the children's SpecialID
            ' too.
            Me.columnSpecialID.Unique = true
            Me.columnSpecialID.AutoIncrement = true
            Me.columnSpecialID.AutoIncrementSeed = -1
            Me.columnSpecialID.AutoIncrementStep = -1
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSpecialID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnSpecialID.ExtendedProperties.Add("IsKey", "true")
            Me.columnSpecialID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSpecialID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnSpecialID.ExtendedProperties.Add("Description", "ID")
            Me.columnSpecialID.ExtendedProperties.Add("Length", "5")
            Me.columnSpecialID.ExtendedProperties.Add("Decimals", "0")
            Me.columnSpecialID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnSpecialID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnSpecialID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSpecialID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSpecialID.ExtendedProperties.Add("Deklarit.InternalName", "SpecialID")
            MyBase.Columns.Add(Me.columnSpecialID)
            ' The description is required and limited to 50 characters; a longer string throws
            ' ArgumentException when assigned.
            Me.columnSpecialDescription = New DataColumn("SpecialDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnSpecialDescription.AllowDBNull = false
            Me.columnSpecialDescription.Caption = "Special Description"
            Me.columnSpecialDescription.MaxLength = 50
            Me.columnSpecialDescription.DefaultValue = System.Convert.DBNull
            Me.columnSpecialDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSpecialDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSpecialDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSpecialDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnSpecialDescription.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSpecialDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnSpecialDescription.ExtendedProperties.Add("Description", "Description")
            Me.columnSpecialDescription.ExtendedProperties.Add("Length", "50")
            Me.columnSpecialDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnSpecialDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSpecialDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSpecialDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSpecialDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSpecialDescription.ExtendedProperties.Add("Deklarit.InternalName", "SpecialDescription")
            MyBase.Columns.Add(Me.columnSpecialDescription)
            ' Each date is only required to be non-null; no constraint here relates the start date
            ' to the end date.
            Me.columnSpecialStartDate = New DataColumn("SpecialStartDate", GetType(Date), "", System.Data.MappingType.Element)
            Me.columnSpecialStartDate.AllowDBNull = false
            Me.columnSpecialStartDate.Caption = "Special Start Date"
            Me.columnSpecialStartDate.DefaultValue = System.Convert.DBNull
            Me.columnSpecialStartDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSpecialStartDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSpecialStartDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSpecialStartDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnSpecialStartDate.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSpecialStartDate.ExtendedProperties.Add("DeklaritType", "dtime")
            Me.columnSpecialStartDate.ExtendedProperties.Add("Description", "Start Date")
            Me.columnSpecialStartDate.ExtendedProperties.Add("Length", "7")
            Me.columnSpecialStartDate.ExtendedProperties.Add("Decimals", "5")
            Me.columnSpecialStartDate.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSpecialStartDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSpecialStartDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSpecialStartDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSpecialStartDate.ExtendedProperties.Add("Deklarit.InternalName", "SpecialStartDate")
            MyBase.Columns.Add(Me.columnSpecialStartDate)
            Me.columnSpecialEndDate = New DataColumn("SpecialEndDate", GetType(Date), "", System.Data.MappingType.Element)
            Me.columnSpecialEndDate.AllowDBNull = false
            Me.columnSpecialEndDate.Caption = "Special End Date"
            Me.columnSpecialEndDate.DefaultValue = System.Convert.DBNull
            Me.columnSpecialEndDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSpecialEndDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSpecialEndDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSpecialEndDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnSpecialEndDate.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSpecialEndDate.ExtendedProperties.Add("DeklaritType", "dtime")
            Me.columnSpecialEndDate.ExtendedProperties.Add("Description", "End Date")
            Me.columnSpecialEndDate.ExtendedProperties.Add("Length", "7")
            Me.columnSpecialEndDate.ExtendedProperties.Add("Decimals", "5")
            Me.columnSpecialEndDate.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSpecialEndDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSpecialEndDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSpecialEndDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSpecialEndDate.ExtendedProperties.Add("Deklarit.InternalName", "SpecialEndDate")
            MyBase.Columns.Add(Me.columnSpecialEndDate)
            ' A required Boolean with no usable default, so every new row must set it;
            ' AddSpecialsRow does.
            Me.columnSpecialAllLevels = New DataColumn("SpecialAllLevels", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnSpecialAllLevels.AllowDBNull = false
            Me.columnSpecialAllLevels.Caption = "Special All Levels"
            Me.columnSpecialAllLevels.DefaultValue = System.Convert.DBNull
            Me.columnSpecialAllLevels.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("IsKey", "false")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("Description", "All Levels")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("Length", "1")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("Decimals", "0")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSpecialAllLevels.ExtendedProperties.Add("Deklarit.InternalName", "SpecialAllLevels")
            MyBase.Columns.Add(Me.columnSpecialAllLevels)
            ' Required like SpecialAllLevels; a row from NewSpecialsRow must be given a value
            ' before it is added.
            Me.columnSpecialActive = New DataColumn("SpecialActive", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnSpecialActive.AllowDBNull = false
            Me.columnSpecialActive.Caption = "Special Active"
            Me.columnSpecialActive.DefaultValue = System.Convert.DBNull
            Me.columnSpecialActive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnSpecialActive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnSpecialActive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnSpecialActive.ExtendedProperties.Add("IsKey", "false")
            Me.columnSpecialActive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnSpecialActive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnSpecialActive.ExtendedProperties.Add("Description", "Active")
            Me.columnSpecialActive.ExtendedProperties.Add("Length", "1")
            Me.columnSpecialActive.ExtendedProperties.Add("Decimals", "0")
            Me.columnSpecialActive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnSpecialActive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnSpecialActive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnSpecialActive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnSpecialActive.ExtendedProperties.Add("Deklarit.InternalName", "SpecialActive")
            MyBase.Columns.Add(Me.columnSpecialActive)
            ' Matches the Unique flag above and is the parent key that both relations reference.
            Me.PrimaryKey = New DataColumn() {Me.columnSpecialID}
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "Specials")
            Me.ExtendedProperties.Add("Description", "Specials")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub
        
        Public Function NewSpecialsRow() As SpecialsRow
            Dim rowSpecialsRow As SpecialsRow = CType(Me.NewRow,SpecialsRow)
            Return rowSpecialsRow
        End Function
        
        ''' <summary>
        ''' Makes every row in this table a SpecialsRow, including rows created during Merge or
        ''' loading.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SpecialsRow(builder)
        End Function
        
        ''' <summary>
        ''' Makes arrays of rows from this table typed, for the same reason as in the child tables.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SpecialsRow)
        End Function
        
        ''' <summary>
        ''' Base handling first, then the typed event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent SpecialsRowChanged(Me, New SpecialsRowChangeEvent(CType(e.Row,SpecialsRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent SpecialsRowChanging(Me, New SpecialsRowChangeEvent(CType(e.Row,SpecialsRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Unlike the child tables, a deleted Specials row marks no other row here. Its children
        ''' follow through the relations' cascade delete rule.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent SpecialsRowDeleted(Me, New SpecialsRowChangeEvent(CType(e.Row,SpecialsRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised before the deletion; an exception from a handler stops it.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent SpecialsRowDeleting(Me, New SpecialsRowChangeEvent(CType(e.Row,SpecialsRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Removes the row without leaving a Deleted state; its children are handled by the
        ''' relations' rules.
        ''' </summary>
        Public Sub RemoveSpecialsRow(ByVal row As SpecialsRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
    
    '''<summary>
    ''' Represents strongly named DataRow class.
    '''</summary>
    Public class SpecialsProductsRow
        Inherits System.Data.DataRow
        
        ''' <summary>
        ''' Cached typed table, set once at construction from Me.Table. Every property reads its
        ''' column through it.
        ''' </summary>
        Public tableSpecialsProducts As SpecialsProductsDataTable
        
        ''' <summary>
        ''' Called only from NewRowFromBuilder, so Me.Table is already the typed table and the cast
        ''' holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableSpecialsProducts = CType(Me.Table,SpecialsProductsDataTable)
        End Sub
        
        ''' <summary>
        ''' Follows the relation using this row's SpecialID and returns Nothing when no Specials row
        ''' has that ID.
        ''' </summary>
        Public Function GetSpecialsRow() As SpecialsRow
            Return CType(Me.GetParentRow("Specials_SpecialsProducts"),SpecialsRow)
        End Function
        
        ''' <summary>
        ''' Has no DBNull handling: on a null SpecialID, CType throws a plain InvalidCastException
        ''' rather than the StrongTypingException used by the other properties. Check
        ''' IsSpecialIDNull first on a detached row.
        ''' </summary>
        Public Property SpecialID() As Integer
            Get
                Return CType(Me(Me.tableSpecialsProducts.SpecialIDColumn),Integer)
            End Get
            Set
                ' On a row in the table, the new value is checked at once against the composite
                ' key and the foreign key.
                Me(Me.tableSpecialsProducts.SpecialIDColumn) = value
            End Set
        End Property
        
        Public Function IsSpecialIDNull() As Boolean
            Return Me.IsNull(Me.tableSpecialsProducts.SpecialIDColumn)
        End Function
        
        ''' <summary>
        ''' Like SpecialID, this reads without a null guard; a new row has DBNull here until it is
        ''' assigned.
        ''' </summary>
        Public Property ProductID() As Integer
            Get
                Return CType(Me(Me.tableSpecialsProducts.ProductIDColumn),Integer)
            End Get
            Set
                Me(Me.tableSpecialsProducts.ProductIDColumn) = value
            End Set
        End Property
        
        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableSpecialsProducts.ProductIDColumn)
        End Function
        
        ''' <summary>
        ''' A DBNull value makes the cast throw InvalidCastException, which is rethrown as
        ''' StrongTypingException with the original exception as inner exception. Call
        ''' IsProductPLUCodeNull first.
        ''' </summary>
        Public Property ProductPLUCode() As String
            Get
				Try 
                	Return CType(Me(Me.tableSpecialsProducts.ProductPLUCodeColumn),String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
				End Try
            End Get
            Set
                ' Values longer than the column's 16-character limit are rejected.
                Me(Me.tableSpecialsProducts.ProductPLUCodeColumn) = value
            End Set
        End Property
        
        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableSpecialsProducts.ProductPLUCodeColumn)
        End Function
        
        ''' <summary>
        ''' Clearing is allowed because this column permits DBNull.
        ''' </summary>
        Public Sub SetProductPLUCodeNull()
            Me(Me.tableSpecialsProducts.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same StrongTypingException wrapping as ProductPLUCode; call IsProductDescriptionNull
        ''' first.
        ''' </summary>
        Public Property ProductDescription() As String
            Get
				Try 
                	Return CType(Me(Me.tableSpecialsProducts.ProductDescriptionColumn),String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
				End Try
            End Get
            Set
                Me(Me.tableSpecialsProducts.ProductDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableSpecialsProducts.ProductDescriptionColumn)
        End Function
        
        ''' <summary>
        ''' Allowed, since the description column accepts DBNull.
        ''' </summary>
        Public Sub SetProductDescriptionNull()
            Me(Me.tableSpecialsProducts.ProductDescriptionColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same StrongTypingException wrapping as the other properties. It can fire for a detached
        ''' row from NewSpecialsProductsRow before a price is assigned.
        ''' </summary>
        Public Property SpecialPrice() As Decimal
            Get
				Try 
                	Return CType(Me(Me.tableSpecialsProducts.SpecialPriceColumn),Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value SpecialPrice because it is DBNull.", e)
				End Try
            End Get
            Set
                Me(Me.tableSpecialsProducts.SpecialPriceColumn) = value
            End Set
        End Property
        
        Public Function IsSpecialPriceNull() As Boolean
            Return Me.IsNull(Me.tableSpecialsProducts.SpecialPriceColumn)
        End Function
        
        ''' <summary>
        ''' Assigning DBNull conflicts with the column's AllowDBNull False, so it is rejected for a
        ''' row in the table.
        ''' </summary>
        Public Sub SetSpecialPriceNull()
            Me(Me.tableSpecialsProducts.SpecialPriceColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    ''' Represents strongly named DataRow class.
    '''</summary>
    Public class SpecialsCompanyRow
        Inherits System.Data.DataRow
        
        ''' <summary>
        ''' Cached typed table used by every property of the row.
        ''' </summary>
        Public tableSpecialsCompany As SpecialsCompanyDataTable
        
        ''' <summary>
        ''' Created only through NewRowFromBuilder, so the cast to the typed table holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableSpecialsCompany = CType(Me.Table,SpecialsCompanyDataTable)
        End Sub
        
        ''' <summary>
        ''' Looks up the parent through Specials_SpecialsCompany; returns Nothing when no Specials
        ''' row has this SpecialID.
        ''' </summary>
        Public Function GetSpecialsRow() As SpecialsRow
            Return CType(Me.GetParentRow("Specials_SpecialsCompany"),SpecialsRow)
        End Function
        
        ''' <summary>
        ''' No null guard: a DBNull value throws InvalidCastException directly from CType.
        ''' </summary>
        Public Property SpecialID() As Integer
            Get
                Return CType(Me(Me.tableSpecialsCompany.SpecialIDColumn),Integer)
            End Get
            Set
                Me(Me.tableSpecialsCompany.SpecialIDColumn) = value
            End Set
        End Property
        
        Public Function IsSpecialIDNull() As Boolean
            Return Me.IsNull(Me.tableSpecialsCompany.SpecialIDColumn)
        End Function
        
        ''' <summary>
        ''' Also unguarded; on a detached row CompanyID stays DBNull until it is assigned.
        ''' </summary>
        Public Property CompanyID() As Integer
            Get
                Return CType(Me(Me.tableSpecialsCompany.CompanyIDColumn),Integer)
            End Get
            Set
                Me(Me.tableSpecialsCompany.CompanyIDColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableSpecialsCompany.CompanyIDColumn)
        End Function
        
        ''' <summary>
        ''' Wraps the DBNull cast failure in StrongTypingException; call IsCompanyNameNull first.
        ''' </summary>
        Public Property CompanyName() As String
            Get
				Try 
                	Return CType(Me(Me.tableSpecialsCompany.CompanyNameColumn),String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
				End Try
            End Get
            Set
                ' Strings over 50 characters are rejected by the column.
                Me(Me.tableSpecialsCompany.CompanyNameColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableSpecialsCompany.CompanyNameColumn)
        End Function
        
        ''' <summary>
        ''' Allowed because CompanyName accepts DBNull.
        ''' </summary>
        Public Sub SetCompanyNameNull()
            Me(Me.tableSpecialsCompany.CompanyNameColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    ''' Represents strongly named DataRow class.
    '''</summary>
    Public class SpecialsRow
        Inherits System.Data.DataRow
        
        ''' <summary>
        ''' Cached typed table used by the accessors below.
        ''' </summary>
        Public tableSpecials As SpecialsDataTable
        
        ''' <summary>
        ''' Created only through NewRowFromBuilder, so the cast holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableSpecials = CType(Me.Table,SpecialsDataTable)
        End Sub
        
        ''' <summary>
        ''' Collects the SpecialsCompany rows whose SpecialID equals this row's, through the
        ''' relation. The array is created with the child table's row type, so the cast succeeds,
        ''' and it is empty rather than Nothing when there are no matches.
        ''' </summary>
        Public Function GetSpecialsCompanyRows() As SpecialsCompanyRow()
            Return CType(Me.GetChildRows("Specials_SpecialsCompany"),SpecialsCompanyRow())
        End Function
        
        ''' <summary>
        ''' Collects product rows the same way through Specials_SpecialsProducts.
        ''' </summary>
        Public Function GetSpecialsProductsRows() As SpecialsProductsRow()
            Return CType(Me.GetChildRows("Specials_SpecialsProducts"),SpecialsProductsRow())
        End Function
        
        ''' <summary>
        ''' For an unsaved row this returns the negative temporary ID. Setting it cascades the new
        ''' value into the SpecialID of every child row through both relations.
        ''' </summary>
        Public Property SpecialID() As Integer
            Get
                Return CType(Me(Me.tableSpecials.SpecialIDColumn),Integer)
            End Get
            Set
                Me(Me.tableSpecials.SpecialIDColumn) = value
            End Set
        End Property
        
        Public Function IsSpecialIDNull() As Boolean
            Return Me.IsNull(Me.tableSpecials.SpecialIDColumn)
        End Function
        
        ''' <summary>
        ''' Wraps a DBNull cast failure in StrongTypingException. A detached row has DBNull here
        ''' until the description is assigned.
        ''' </summary>
        Public Property SpecialDescription() As String
            Get
				Try 
                	Return CType(Me(Me.tableSpecials.SpecialDescriptionColumn),String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value SpecialDescription because it is DBNull.", e)
				End Try
            End Get
            Set
                Me(Me.tableSpecials.SpecialDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsSpecialDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableSpecials.SpecialDescriptionColumn)
        End Function
        
        ''' <summary>
        ''' The column disallows DBNull, so clearing is rejected for a row in the table.
        ''' </summary>
        Public Sub SetSpecialDescriptionNull()
            Me(Me.tableSpecials.SpecialDescriptionColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Throws StrongTypingException while the date is still DBNull on a detached row.
        ''' </summary>
        Public Property SpecialStartDate() As Date
            Get
				Try 
                	Return CType(Me(Me.tableSpecials.SpecialStartDateColumn),Date)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value SpecialStartDate because it is DBNull.", e)
				End Try
            End Get
            Set
                Me(Me.tableSpecials.SpecialStartDateColumn) = value
            End Set
        End Property
        
        Public Function IsSpecialStartDateNull() As Boolean
            Return Me.IsNull(Me.tableSpecials.SpecialStartDateColumn)
        End Function
        
        ''' <summary>
        ''' Rejected for a row in the table, because the start date is required.
        ''' </summary>
        Public Sub SetSpecialStartDateNull()
            Me(Me.tableSpecials.SpecialStartDateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same wrapping as SpecialStartDate.
        ''' </summary>
        Public Property SpecialEndDate() As Date
            Get
				Try 
                	Return CType(Me(Me.tableSpecials.SpecialEndDateColumn),Date)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value SpecialEndDate because it is DBNull.", e)
				End Try
            End Get
            Set
                Me(Me.tableSpecials.SpecialEndDateColumn) = value
            End Set
        End Property
        
        Public Function IsSpecialEndDateNull() As Boolean
            Return Me.IsNull(Me.tableSpecials.SpecialEndDateColumn)
        End Function
        
        ''' <summary>
        ''' Rejected for a row in the table, because the end date is required.
        ''' </summary>
        Public Sub SetSpecialEndDateNull()
            Me(Me.tableSpecials.SpecialEndDateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Throws StrongTypingException while the flag is still DBNull on a detached row.
        ''' </summary>
        Public Property SpecialAllLevels() As Boolean
            Get
				Try 
                	Return CType(Me(Me.tableSpecials.SpecialAllLevelsColumn),Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value SpecialAllLevels because it is DBNull.", e)
				End Try
            End Get
            Set
                Me(Me.tableSpecials.SpecialAllLevelsColumn) = value
            End Set
        End Property
        
        Public Function IsSpecialAllLevelsNull() As Boolean
            Return Me.IsNull(Me.tableSpecials.SpecialAllLevelsColumn)
        End Function
        
        ''' <summary>
        ''' Rejected for a row in the table, because the flag is required.
        ''' </summary>
        Public Sub SetSpecialAllLevelsNull()
            Me(Me.tableSpecials.SpecialAllLevelsColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same wrapping as SpecialAllLevels.
        ''' </summary>
        Public Property SpecialActive() As Boolean
            Get
				Try 
                	Return CType(Me(Me.tableSpecials.SpecialActiveColumn),Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value SpecialActive because it is DBNull.", e)
				End Try
            End Get
            Set
                Me(Me.tableSpecials.SpecialActiveColumn) = value
            End Set
        End Property
        
        Public Function IsSpecialActiveNull() As Boolean
            Return Me.IsNull(Me.tableSpecials.SpecialActiveColumn)
        End Function
        
        ''' <summary>
        ''' Rejected for a row in the table, because SpecialActive is required.
        ''' </summary>
        Public Sub SetSpecialActiveNull()
            Me(Me.tableSpecials.SpecialActiveColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    ''' Row event argument class
    '''</summary>
    Public class SpecialsProductsRowChangeEvent
        Inherits System.EventArgs
        
        ''' <summary>
        ''' The public fields hold the same values that the Row and Action properties return; the
        ''' constructor sets both once.
        ''' </summary>
        Public eventRow As SpecialsProductsRow
        
        Public eventAction As DataRowAction
        
        ''' <summary>
        ''' Receives the row already cast by the table's OnRow override, together with the base
        ''' event's action.
        ''' </summary>
        Public Sub New(ByVal row As SpecialsProductsRow, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As SpecialsProductsRow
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
    
    '''<summary>
    ''' Row event argument class
    '''</summary>
    Public class SpecialsCompanyRowChangeEvent
        Inherits System.EventArgs
        
        ''' <summary>
        ''' Event data for company link rows, filled once by the constructor.
        ''' </summary>
        Public eventRow As SpecialsCompanyRow
        
        Public eventAction As DataRowAction
        
        Public Sub New(ByVal row As SpecialsCompanyRow, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As SpecialsCompanyRow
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
    
    '''<summary>
    ''' Row event argument class
    '''</summary>
    Public class SpecialsRowChangeEvent
        Inherits System.EventArgs
        
        ''' <summary>
        ''' Event data for parent rows, filled once by the constructor.
        ''' </summary>
        Public eventRow As SpecialsRow
        
        Public eventAction As DataRowAction
        
        Public Sub New(ByVal row As SpecialsRow, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As SpecialsRow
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
    ''' Handler signature for the four SpecialsProducts events; sender is the table that raised the
    ''' event.
    ''' </summary>
    Public Delegate Sub SpecialsProductsRowChangeEventHandler(ByVal sender As Object, ByVal e As SpecialsProductsRowChangeEvent)
    
    ''' <summary>
    ''' Handler signature for the SpecialsCompany events; sender is the raising table.
    ''' </summary>
    Public Delegate Sub SpecialsCompanyRowChangeEventHandler(ByVal sender As Object, ByVal e As SpecialsCompanyRowChangeEvent)
    
    ''' <summary>
    ''' Handler signature for the Specials events; sender is the raising table.
    ''' </summary>
    Public Delegate Sub SpecialsRowChangeEventHandler(ByVal sender As Object, ByVal e As SpecialsRowChangeEvent)
End Class
