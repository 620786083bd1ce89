' Defines a typed ADO.NET DataSet for credits and their lines: a parent Credits table keyed by
' CreditID and a child CreditsLines table keyed by CreditID plus CreditLineID, joined by the
' nested relation Credits_CreditsLines. For a new instance, InitClass builds the whole schema in
' code. The XML and binary deserialization paths instead add empty typed table shells, merge in
' the incoming schema and data, and call InitVars to point the public table and column fields at
' what actually arrived, matched by name. Each typed table creates typed rows through
' NewRowFromBuilder, and those rows reach their cells through the column fields their table holds.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' The Serializable attribute pairs with the protected SerializationInfo constructor below for
''' binary serialization. The Designer attribute only names a design-time designer and has no effect
''' at run time.
''' </summary>
<Serializable(), _
 System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class CreditsDataSet
    Inherits DataSet
	
	''' <summary>
	''' Public field pointing at the CreditsLines table inside Tables. It is reassigned by
	''' InitClass, InitVars, Clone and deserialization, so code that keeps its own copy of the
	''' reference can end up holding a table that is no longer in this DataSet.
	''' </summary>
	Public tableCreditsLines As CreditsLinesDataTable
	
	''' <summary>
	''' Counterpart of tableCreditsLines for the parent table. It is Nothing after XML or binary
	''' loading if the incoming data held no table named Credits.
	''' </summary>
	Public tableCredits As CreditsDataTable
	
    ''' <summary>
    ''' Content visibility tells the designer's code serializer to persist the table's contents
    ''' rather than assigning the property, which it could not do because the property is read-only.
    ''' The getter only returns the field, so it shows whatever the last InitClass or InitVars call
    ''' left there.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property CreditsLines() As CreditsLinesDataTable
        Get
            Return Me.tableCreditsLines
        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Credits() As CreditsDataTable
        Get
            Return Me.tableCredits
        End Get
    End Property
''' <summary>
''' Building the schema in the constructor means every new instance already holds both tables, the
''' relation and all columns before any caller touches it.
''' </summary>
Public Sub New()
		MyBase.New()
		InitClass()
	End Sub
	
	''' <summary>
	''' Serves the XML serialization schema request by writing this instance's live schema, so the
	''' result reflects the tables and columns as they are now, not a fixed schema.
	''' </summary>
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		Dim stream As New System.IO.MemoryStream
		Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
		' The writer leaves the stream positioned at its end, so without rewinding to 0 the reader
		' would start at the end and find no schema to read.
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
	End Function
	
	''' <summary>
	''' Loads this DataSet from XML, reshaping it to match whatever the XML describes. The order
	''' matters: reset, then add typed shells, then copy the DataSet settings, then merge, then
	''' rebind the typed fields.
	''' </summary>
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
		' Reset removes the tables and the relation that InitClass created, so tableCredits and
		' tableCreditsLines point at detached tables until InitVars runs at the end.
		Me.Reset()
		Dim ds As New DataSet
		' Reading into a plain DataSet first lets the XML's own schema decide which tables and
		' columns exist. A table the XML lacks is simply skipped below.
		ds.ReadXml(reader)
		
        ' The typed shell for CreditsLines is added before Merge, so Merge fills this
        ' CreditsLinesDataTable instead of creating an untyped table with the same name. The shell
        ' starts with no columns.
        If Not (ds.Tables("CreditsLines") Is Nothing) Then
            Me.Tables.Add(New CreditsLinesDataTable(ds.Tables("CreditsLines")))
        End If

        ' Same for Credits. If only one of the two tables appears in the XML, only that shell is
        ' added, and InitVars later leaves the other field Nothing.
        If Not (ds.Tables("Credits") Is Nothing) Then
            Me.Tables.Add(New CreditsDataTable(ds.Tables("Credits")))
        End If

        ' These settings are copied before the merge so that the merged tables keep the namespace,
        ' locale and case rules of the source DataSet.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        ' EnforceConstraints is copied as it stood in the source, so if the source had constraints
        ' off, the merged rows are not checked against keys or relations here.
        Me.EnforceConstraints = ds.EnforceConstraints

        ' With preserveChanges False and MissingSchemaAction.Add, Merge copies the source columns
        ' into the empty typed shells, adds any tables, columns or relations the source has that
        ' this instance lacks, and brings the rows over with their row states.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Without this call the public table and column fields would still refer to the tables
        ' dropped by Reset, and every typed accessor would work on the wrong objects.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Binary deserialization constructor. The schema travels as an XML string under the key
    ''' XmlSchema, and the rows follow in the same SerializationInfo.
    ''' </summary>
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        ' When the stored schema value is Nothing, the Else branch builds the default schema with
        ' InitClass instead of using a received one.
        Dim schema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not (schema) Is Nothing) Then
            Dim ds As New DataSet
            ' ReadXmlSchema loads structure only, so ds holds tables, columns and relations but no
            ' rows at this point.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(schema)))
            ' As in ReadXmlSerializable, a typed shell is added only for a table named in the
            ' received schema, before Merge brings in its columns.
            If (Not (ds.Tables("CreditsLines")) Is Nothing) Then
                Me.Tables.Add(New CreditsLinesDataTable(ds.Tables("CreditsLines")))
            End If
            If (Not (ds.Tables("Credits")) Is Nothing) Then
                Me.Tables.Add(New CreditsDataTable(ds.Tables("Credits")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Because ds holds no rows, this Merge transfers only schema, filling the typed shells
            ' with columns and adding any relations from the stream.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Used when no schema string came with the data, so the rows read next land in the
            ' standard tables built in code.
            Me.InitClass()
        End If
        ' Row data is read only after the schema exists in either branch. This line must stay
        ' last, because the rows need the columns to be there.
        Me.GetSerializationData(info, context)
    End Sub

	''' <summary>
	''' Builds the standard schema. The tables must be in Tables before the relation is created,
	''' because the relation finds its columns by looking the tables up by name.
	''' </summary>
	Private Sub InitClass()
		' DataSetName and Namespace shape the root element and namespace of any XML this instance
		' writes.
		Me.DataSetName = "CreditsDataSet"
		Me.Namespace = "http://www.tempuri.org/Credits"
		tableCreditsLines = New CreditsLinesDataTable
		MyBase.Tables.Add(tableCreditsLines)
		tableCredits = New CreditsDataTable
		MyBase.Tables.Add(tableCredits)
		' Adding the relation this way also creates a unique constraint on Credits.CreditID and a
		' foreign key on CreditsLines.CreditID with cascading update and delete. For example, if a
		' Credits row's CreditID changes from -1 to 42, each of its lines' CreditID becomes 42,
		' and deleting that Credits row deletes its lines too.
		Me.Relations.Add("Credits_CreditsLines", New DataColumn() {MyBase.Tables("Credits").Columns("CreditID")}, New DataColumn() {MyBase.Tables("CreditsLines").Columns("CreditID")})
		' Nested makes WriteXml place each CreditsLines element inside the element of its Credits
		' row instead of listing the two tables side by side.
		Me.Relations("Credits_CreditsLines").Nested = True
		' These extended properties are string metadata stored with the DataSet and written into
		' its XML schema. Nothing in this class reads them back.
		Me.ExtendedProperties.Add("DataAdapterName", "CreditsDataAdapter")
		Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2110")
		Me.ExtendedProperties.Add("DataSetName", "CreditsDataSet")
		Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICreditsDataAdapter")
		Me.ExtendedProperties.Add("ObjectName", "Credits")
		Me.ExtendedProperties.Add("ObjectDescription", "Credits")
		Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
		Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
		Me.ExtendedProperties.Add("NameSpace", "RALBETO")
		Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
		Me.ExtendedProperties.Add("CachePriority", "Medium")
		Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
	End Sub
	
	''' <summary>
	''' MyBase.Clone returns a new CreditsDataSet that holds copies of the schema. Its typed fields
	''' must then be pointed at the tables it actually contains, which InitVars does by looking the
	''' tables up by name.
	''' </summary>
	Public Overrides Function Clone() As DataSet
		Dim cln As CreditsDataSet = CType(MyBase.Clone(),CreditsDataSet)
		cln.InitVars
		Return cln
	End Function
	
	''' <summary>
	''' Rebinds both typed table fields by name and then has each table rebind its column fields.
	''' Any table that is missing leaves its field Nothing instead of raising an error.
	''' </summary>
	Friend Sub InitVars()
        tableCreditsLines = CType(MyBase.Tables("CreditsLines"), CreditsLinesDataTable)
        If (Not (tableCreditsLines) Is Nothing) Then
            tableCreditsLines.InitVars()
        End If
        tableCredits = CType(MyBase.Tables("Credits"), CreditsDataTable)
        If (Not (tableCredits) Is Nothing) Then
            tableCredits.InitVars()
        End If
    End Sub
	
	''' <summary>
	''' Returning False keeps the designer's code serializer from writing out Tables and Relations,
	''' since InitClass rebuilds both whenever an instance is constructed.
	''' </summary>
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return False
	End Function
	
	''' <summary>
	''' Same reason as ShouldSerializeTables: the relation is recreated by InitClass, so persisting
	''' it would add a duplicate.
	''' </summary>
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return False
	End Function
	
	''' <summary>
	''' This private function follows the ShouldSerialize-plus-property-name pattern that the
	''' designer finds by reflection, and it turns off persistence of the CreditsLines property.
	''' </summary>
	Private Function ShouldSerializeCreditsLines() As Boolean
		Return False
	End Function
	
	''' <summary>
	''' Same pattern for the Credits property.
	''' </summary>
	Private Function ShouldSerializeCredits() As Boolean
		Return False
	End Function
	
	''' <summary>
	''' Handler signature for the typed row events of CreditsLinesDataTable. The event argument
	''' carries the row already cast to CreditsLinesRow.
	''' </summary>
	Public Delegate Sub CreditsLinesRowChangeEventHandler(ByVal sender As Object, ByVal e As CreditsLinesRowChangeEvent)
	
	''' <summary>
	''' Handler signature for the typed row events of CreditsDataTable.
	''' </summary>
	Public Delegate Sub CreditsRowChangeEventHandler(ByVal sender As Object, ByVal e As CreditsRowChangeEvent)
	
	''' <summary>
	''' Typed child table. Rows are keyed by the pair (CreditID, CreditLineID), and each row's
	''' CreditID must match an existing Credits row while constraints are enforced.
	''' </summary>
	<Serializable()> _
	Public Class CreditsLinesDataTable
		Inherits DataTable
		Implements System.Collections.IEnumerable
		
        ''' <summary>
        ''' Column fields are filled either by InitClass, which creates the columns, or by InitVars,
        ''' which looks them up by name. After an InitVars on a table that lacks a column, that
        ''' field is Nothing.
        ''' </summary>
        Public columnCreditID As DataColumn
        Public columnCreditLineID As DataColumn
        Public columnProductID As DataColumn
        Public columnRequestedQuantity As DataColumn
        Public columnRequestedItemPrice As DataColumn
        Public columnAcceptedQuantity As DataColumn
        Public columnAcceptedItemPrice As DataColumn
        Public columnNotes As DataColumn
        Public columnCreditLineApproved As DataColumn

        ''' <summary>
        ''' Used by the DataSet's InitClass. The table is named CreditsLines here because the
        ''' relation and every lookup in the DataSet find it by that name.
        ''' </summary>
        Friend Sub New()
            MyBase.New("CreditsLines")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, so only the field
        ''' binding done by InitVars is needed, not InitClass.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Builds an empty shell that copies only the table-level settings of a table read from XML
        ''' or a schema. The columns arrive later through the DataSet's Merge. The source table must
        ''' belong to a DataSet, because its settings are compared with table.DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' CaseSensitive is set only when it differs from the source DataSet's value. Otherwise
            ' it is left alone, so the table keeps inheriting the value from whichever DataSet it
            ' is added to.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names, so for example en-US on both the table
            ' and its DataSet counts as equal and the table keeps inheriting the locale.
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
        ''' Count reports every row in Rows, including rows marked Deleted that have not yet been
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        Public ReadOnly Property CreditIDColumn() As DataColumn
            Get
                Return Me.columnCreditID
            End Get
        End Property
        Public ReadOnly Property CreditLineIDColumn() As DataColumn
            Get
                Return Me.columnCreditLineID
            End Get
        End Property
        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return Me.columnProductID
            End Get
        End Property
        Public ReadOnly Property RequestedQuantityColumn() As DataColumn
            Get
                Return Me.columnRequestedQuantity
            End Get
        End Property
        Public ReadOnly Property RequestedItemPriceColumn() As DataColumn
            Get
                Return Me.columnRequestedItemPrice
            End Get
        End Property
        Public ReadOnly Property AcceptedQuantityColumn() As DataColumn
            Get
                Return Me.columnAcceptedQuantity
            End Get
        End Property
        Public ReadOnly Property AcceptedItemPriceColumn() As DataColumn
            Get
                Return Me.columnAcceptedItemPrice
            End Get
        End Property
        Public ReadOnly Property NotesColumn() As DataColumn
            Get
                Return Me.columnNotes
            End Get
        End Property
        Public ReadOnly Property CreditLineApprovedColumn() As DataColumn
            Get
                Return Me.columnCreditLineApproved
            End Get
        End Property
        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder makes every row of this table a
        ''' CreditsLinesRow. An index outside 0 to Count-1 throws from the Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As CreditsLinesRow
            Get
                Return CType(Me.Rows(index), CreditsLinesRow)
            End Get
        End Property
		
		''' <summary>
		''' The four typed events fire after the matching untyped DataTable events, from the
		''' overrides near the end of this class.
		''' </summary>
		Public Event CreditsLinesRowChanged As CreditsLinesRowChangeEventHandler
		
		Public Event CreditsLinesRowChanging As CreditsLinesRowChangeEventHandler
		
		Public Event CreditsLinesRowDeleted As CreditsLinesRowChangeEventHandler
		
		Public Event CreditsLinesRowDeleting As CreditsLinesRowChangeEventHandler
		
		''' <summary>
		''' The row must come from this table's NewRow or NewCreditsLinesRow and must not already
		''' belong to a table. Key, null and foreign-key checks run as it is added.
		''' </summary>
		Public Overloads Sub AddCreditsLinesRow(ByVal row As CreditsLinesRow)
			Me.Rows.Add(row)
		End Sub
		
        ''' <summary>
        ''' Fills every column of a new row and adds it in one call. Because of the relation's
        ''' foreign key, creditID must already exist in Credits when constraints are enforced, or
        ''' Rows.Add throws an InvalidConstraintException.
        ''' </summary>
        Public Overloads Function AddCreditsLinesRow(ByVal creditID As Integer, ByVal creditLineID As Integer, ByVal productID As Integer, ByVal requestedQuantity As Decimal, ByVal requestedItemPrice As Decimal, ByVal acceptedQuantity As Decimal, ByVal acceptedItemPrice As Decimal, ByVal notes As String, ByVal creditLineApproved As Boolean) As CreditsLinesRow
            Dim rowCreditsLinesRow As CreditsLinesRow = CType(Me.NewRow, CreditsLinesRow)
            rowCreditsLinesRow("CreditID") = creditID
            rowCreditsLinesRow("CreditLineID") = creditLineID
            rowCreditsLinesRow("ProductID") = productID
            rowCreditsLinesRow("RequestedQuantity") = requestedQuantity
            rowCreditsLinesRow("RequestedItemPrice") = requestedItemPrice
            rowCreditsLinesRow("AcceptedQuantity") = acceptedQuantity
            rowCreditsLinesRow("AcceptedItemPrice") = acceptedItemPrice
            rowCreditsLinesRow("Notes") = notes
            rowCreditsLinesRow("CreditLineApproved") = creditLineApproved
            ' Adding runs the key and null checks. For example, a second row with creditID 5 and
            ' creditLineID 1 throws a ConstraintException when (5, 1) is already present.
            Me.Rows.Add(rowCreditsLinesRow)
            Return rowCreditsLinesRow
        End Function
        ''' <summary>
        ''' The values must be in the same order as PrimaryKey, which is CreditID then CreditLineID.
        ''' The result is Nothing when no row has that key.
        ''' </summary>
        Public Function FindByCreditIDCreditLineID(ByVal creditID As Integer, ByVal creditLineID As Integer) As CreditsLinesRow
            Return CType(Me.Rows.Find(New Object() {creditID, creditLineID}), CreditsLinesRow)
        End Function

        ''' <summary>
        ''' Makes For Each work over the table directly. Each item is a CreditsLinesRow, including
        ''' rows in Deleted state.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' MyBase.Clone makes a new CreditsLinesDataTable with copied columns, so InitVars is
        ''' needed to point the column fields at those copies instead of leaving them unset.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As CreditsLinesDataTable = CType(MyBase.Clone(), CreditsLinesDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks up each column by the name InitClass gives it. Renaming a column in InitClass
        ''' without changing it here would leave the field Nothing on cloned or deserialized tables.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnCreditID = Me.Columns("CreditID")
            Me.columnCreditLineID = Me.Columns("CreditLineID")
            Me.columnProductID = Me.Columns("ProductID")
            Me.columnRequestedQuantity = Me.Columns("RequestedQuantity")
            Me.columnRequestedItemPrice = Me.Columns("RequestedItemPrice")
            Me.columnAcceptedQuantity = Me.Columns("AcceptedQuantity")
            Me.columnAcceptedItemPrice = Me.Columns("AcceptedItemPrice")
            Me.columnNotes = Me.Columns("Notes")
            Me.columnCreditLineApproved = Me.Columns("CreditLineApproved")
        End Sub

        ''' <summary>
        ''' Creates the nine columns, sets null rules and captions, attaches string metadata and
        ''' finally sets the composite primary key. Only the DataColumn settings such as
        ''' AllowDBNull, MaxLength and PrimaryKey are enforced by ADO.NET. The extended properties
        ''' are metadata only.
        ''' </summary>
        Public Sub InitClass()
            ' Unlike the parent's CreditID, this column has no auto-increment, because its value
            ' must match the parent row. The relation's cascade keeps it in step when the parent
            ' key changes.
            Me.columnCreditID = New DataColumn("CreditID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCreditID.AllowDBNull = False
            Me.columnCreditID.Caption = "Credit ID"
            ' Entries such as Length and Decimals are stored as strings and are not applied to the
            ' column. For example, Length 5 does not limit the size of the integer the column
            ' accepts.
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCreditID.ExtendedProperties.Add("IsKey", "true")
            Me.columnCreditID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCreditID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCreditID.ExtendedProperties.Add("Description", "Credit ID")
            Me.columnCreditID.ExtendedProperties.Add("Length", "5")
            Me.columnCreditID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCreditID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCreditID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnCreditID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCreditID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.InternalName", "CreditID")
            Me.Columns.Add(Me.columnCreditID)
            ' CreditLineID is not generated, so the caller picks it. Together with CreditID it
            ' must be unique: (5, 1) and (5, 2) can coexist, but (5, 1) twice cannot.
            Me.columnCreditLineID = New DataColumn("CreditLineID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCreditLineID.AllowDBNull = False
            Me.columnCreditLineID.Caption = "Credit Line ID"
            ' A DBNull default on a column that disallows DBNull means a row from NewRow cannot be
            ' added until this value is set.
            Me.columnCreditLineID.DefaultValue = DBNull.Value
            Me.columnCreditLineID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCreditLineID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCreditLineID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCreditLineID.ExtendedProperties.Add("IsKey", "true")
            Me.columnCreditLineID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCreditLineID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCreditLineID.ExtendedProperties.Add("Description", "Credit Line ID")
            Me.columnCreditLineID.ExtendedProperties.Add("Length", "5")
            Me.columnCreditLineID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCreditLineID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCreditLineID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnCreditLineID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCreditLineID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCreditLineID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCreditLineID.ExtendedProperties.Add("Deklarit.InternalName", "CreditLineID")
            Me.Columns.Add(Me.columnCreditLineID)
            Me.columnProductID = New DataColumn("ProductID", GetType(System.Int32), "", MappingType.Element)
            Me.columnProductID.AllowDBNull = False
            Me.columnProductID.Caption = "Product ID"
            Me.columnProductID.DefaultValue = DBNull.Value
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnProductID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnProductID.ExtendedProperties.Add("IsKey", "false")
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
            Me.Columns.Add(Me.columnProductID)
            ' The column stores any Decimal as given. Decimals 2 is metadata only, so the column
            ' does not round a value such as 1.005.
            Me.columnRequestedQuantity = New DataColumn("RequestedQuantity", GetType(System.Decimal), "", MappingType.Element)
            Me.columnRequestedQuantity.AllowDBNull = False
            Me.columnRequestedQuantity.Caption = "Requested Quantity"
            Me.columnRequestedQuantity.DefaultValue = DBNull.Value
            Me.columnRequestedQuantity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnRequestedQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnRequestedQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnRequestedQuantity.ExtendedProperties.Add("IsKey", "false")
            Me.columnRequestedQuantity.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnRequestedQuantity.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnRequestedQuantity.ExtendedProperties.Add("Description", "Requested Quantity")
            Me.columnRequestedQuantity.ExtendedProperties.Add("Length", "5")
            Me.columnRequestedQuantity.ExtendedProperties.Add("Decimals", "2")
            Me.columnRequestedQuantity.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnRequestedQuantity.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnRequestedQuantity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnRequestedQuantity.ExtendedProperties.Add("Deklarit.InternalName", "RequestedQuantity")
            Me.Columns.Add(Me.columnRequestedQuantity)
            ' RequestedItemPrice is the only column in this table that accepts DBNull, so it is
            ' the only one whose Set...Null method works on a row that is already in the table.
            Me.columnRequestedItemPrice = New DataColumn("RequestedItemPrice", GetType(System.Decimal), "", MappingType.Element)
            Me.columnRequestedItemPrice.AllowDBNull = True
            Me.columnRequestedItemPrice.Caption = "Requested Item Price"
            Me.columnRequestedItemPrice.DefaultValue = DBNull.Value
            Me.columnRequestedItemPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("Description", "Requested Item Price")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("Length", "5")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("Decimals", "2")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnRequestedItemPrice.ExtendedProperties.Add("Deklarit.InternalName", "RequestedItemPrice")
            Me.Columns.Add(Me.columnRequestedItemPrice)
            Me.columnAcceptedQuantity = New DataColumn("AcceptedQuantity", GetType(System.Decimal), "", MappingType.Element)
            Me.columnAcceptedQuantity.AllowDBNull = False
            Me.columnAcceptedQuantity.Caption = "Accepted Quantity"
            Me.columnAcceptedQuantity.DefaultValue = DBNull.Value
            Me.columnAcceptedQuantity.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("IsKey", "false")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("Description", "Accepted Quantity")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("Length", "5")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("Decimals", "2")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnAcceptedQuantity.ExtendedProperties.Add("Deklarit.InternalName", "AcceptedQuantity")
            Me.Columns.Add(Me.columnAcceptedQuantity)
            Me.columnAcceptedItemPrice = New DataColumn("AcceptedItemPrice", GetType(System.Decimal), "", MappingType.Element)
            Me.columnAcceptedItemPrice.AllowDBNull = False
            Me.columnAcceptedItemPrice.Caption = "Accepted Item Price"
            Me.columnAcceptedItemPrice.DefaultValue = DBNull.Value
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("IsKey", "false")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("Description", "Accepted Item Price")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("Length", "5")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("Decimals", "2")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnAcceptedItemPrice.ExtendedProperties.Add("Deklarit.InternalName", "AcceptedItemPrice")
            Me.Columns.Add(Me.columnAcceptedItemPrice)
            ' MaxLength 200 is enforced: assigning a longer string throws an ArgumentException.
            ' Because AllowDBNull is False, Notes must still be given a value, which may be an
            ' empty string.
            Me.columnNotes = New DataColumn("Notes", GetType(System.String), "", MappingType.Element)
            Me.columnNotes.AllowDBNull = False
            Me.columnNotes.Caption = "Notes"
            Me.columnNotes.MaxLength = 200
            Me.columnNotes.DefaultValue = DBNull.Value
            Me.columnNotes.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnNotes.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnNotes.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnNotes.ExtendedProperties.Add("IsKey", "false")
            Me.columnNotes.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnNotes.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnNotes.ExtendedProperties.Add("Description", "Notes")
            Me.columnNotes.ExtendedProperties.Add("Length", "200")
            Me.columnNotes.ExtendedProperties.Add("Decimals", "0")
            Me.columnNotes.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnNotes.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnNotes.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnNotes.ExtendedProperties.Add("Deklarit.InternalName", "Notes")
            Me.Columns.Add(Me.columnNotes)
            ' Boolean column with no default value. Every new row must set it explicitly before
            ' Rows.Add.
            Me.columnCreditLineApproved = New DataColumn("CreditLineApproved", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCreditLineApproved.AllowDBNull = False
            Me.columnCreditLineApproved.Caption = "Credit Line Approved"
            Me.columnCreditLineApproved.DefaultValue = DBNull.Value
            Me.columnCreditLineApproved.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCreditLineApproved.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCreditLineApproved.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCreditLineApproved.ExtendedProperties.Add("IsKey", "false")
            Me.columnCreditLineApproved.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCreditLineApproved.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCreditLineApproved.ExtendedProperties.Add("Description", "Credit Line Approved")
            Me.columnCreditLineApproved.ExtendedProperties.Add("Length", "1")
            Me.columnCreditLineApproved.ExtendedProperties.Add("Decimals", "0")
            Me.columnCreditLineApproved.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCreditLineApproved.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCreditLineApproved.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCreditLineApproved.ExtendedProperties.Add("Deklarit.InternalName", "CreditLineApproved")
            Me.Columns.Add(Me.columnCreditLineApproved)
            ' Setting PrimaryKey creates the unique constraint behind FindByCreditIDCreditLineID
            ' and the duplicate-key check on add. The array order fixes the order in which Find
            ' expects its values.
            Me.PrimaryKey = New DataColumn() {Me.columnCreditID, Me.columnCreditLineID}
            ' ParentLvl names Credits as this table's parent for whatever reads this metadata. The
            ' actual parent link is the DataSet's relation.
            Me.ExtendedProperties.Add("ParentLvl", "Credits")
            Me.ExtendedProperties.Add("LevelName", "CreditsLevel1")
            Me.ExtendedProperties.Add("Description", "CreditsLines")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub

        ''' <summary>
        ''' The row comes back detached: it has no table membership until it is passed to
        ''' AddCreditsLinesRow, and every column except RequestedItemPrice must be set first.
        ''' </summary>
        Public Function NewCreditsLinesRow() As CreditsLinesRow
            Dim rowCreditsLinesRow As CreditsLinesRow = CType(Me.NewRow, CreditsLinesRow)
            Return rowCreditsLinesRow
        End Function

        ''' <summary>
        ''' DataTable calls this for every row it creates, including rows made during Merge, ReadXml
        ''' and deserialization. That is what makes the CreditsLinesRow casts elsewhere in this file
        ''' succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CreditsLinesRow(builder)
        End Function

        ''' <summary>
        ''' DataTable uses this type when it builds row arrays, so arrays returned by GetChildRows
        ''' on Credits rows can be cast to CreditsLinesRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(CreditsLinesRow)
        End Function

        ''' <summary>
        ''' The base handlers run first. The typed event is raised only when it has subscribers,
        ''' which avoids allocating event arguments that nobody would receive.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CreditsLinesRowChangedEvent) Is Nothing) Then
                RaiseEvent CreditsLinesRowChanged(Me, New CreditsLinesRowChangeEvent(CType(e.Row, CreditsLinesRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CreditsLinesRowChangingEvent) Is Nothing) Then
                RaiseEvent CreditsLinesRowChanging(Me, New CreditsLinesRowChangeEvent(CType(e.Row, CreditsLinesRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            ' The Original version is requested because a deleted row no longer has a Current
            ' version. Reading its current key to find the parent would throw.
            Dim parentRow As DataRow = e.Row.GetParentRow("Credits_CreditsLines", DataRowVersion.Original)
            ' Only a parent in Unchanged state is touched. When the parent itself is being
            ' deleted, for example through the cascade from removing a Credits row, its state is
            ' Deleted and it is skipped.
            If (Not (parentRow) Is Nothing AndAlso parentRow.RowState = DataRowState.Unchanged) Then
                ' Assigning column 0, which InitClass makes CreditID, to itself changes the
                ' parent's RowState from Unchanged to Modified. As a result, GetChanges and
                ' similar change tracking include the parent along with its deleted line.
                parentRow(0) = parentRow(0)
            End If
            If (Not (Me.CreditsLinesRowDeletedEvent) Is Nothing) Then
                RaiseEvent CreditsLinesRowDeleted(Me, New CreditsLinesRowChangeEvent(CType(e.Row, CreditsLinesRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CreditsLinesRowDeletingEvent) Is Nothing) Then
                RaiseEvent CreditsLinesRowDeleting(Me, New CreditsLinesRowChangeEvent(CType(e.Row, CreditsLinesRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts that change immediately, so no Deleted row is
        ''' left for change tracking to report, unlike calling Delete on the row.
        ''' </summary>
        Public Sub RemoveCreditsLinesRow(ByVal row As CreditsLinesRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
	
	''' <summary>
	''' Typed parent table. Each row is one credit with a unique CreditID that is generated locally
	''' as a negative number until it is set to another value.
	''' </summary>
	<Serializable()> _
	Public Class CreditsDataTable
		Inherits DataTable
		Implements System.Collections.IEnumerable
		
        Public columnCreditID As DataColumn
        Public columnCompanyID As DataColumn
        Public columnRequestedDate As DataColumn
        Public columnCustomerReference As DataColumn
        Public columnOrderID As DataColumn
        Public columnCreditReasonID As DataColumn
        Public columnImported As DataColumn
        Public columnComment As DataColumn
        Public columnCreditApproved As DataColumn
        Public columnApprovedByID As DataColumn

        ''' <summary>
        ''' Named Credits because the relation, FindByCreditID and the DataSet's InitVars all locate
        ''' this table by that name.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Credits")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' As in the child table, the base constructor restores the columns, so only InitVars is
        ''' needed to bind the column fields.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Shell used during XML and binary loading. It copies only table-level settings, inherits
        ''' from its DataSet whatever matches, and gets its columns from the later Merge.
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
        ''' Includes rows in Deleted state, since it is the raw row count of the collection.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        Public ReadOnly Property CreditIDColumn() As DataColumn
            Get
                Return Me.columnCreditID
            End Get
        End Property
        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.columnCompanyID
            End Get
        End Property
        Public ReadOnly Property RequestedDateColumn() As DataColumn
            Get
                Return Me.columnRequestedDate
            End Get
        End Property
        Public ReadOnly Property CustomerReferenceColumn() As DataColumn
            Get
                Return Me.columnCustomerReference
            End Get
        End Property
        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return Me.columnOrderID
            End Get
        End Property
        Public ReadOnly Property CreditReasonIDColumn() As DataColumn
            Get
                Return Me.columnCreditReasonID
            End Get
        End Property
        Public ReadOnly Property ImportedColumn() As DataColumn
            Get
                Return Me.columnImported
            End Get
        End Property
        Public ReadOnly Property CommentColumn() As DataColumn
            Get
                Return Me.columnComment
            End Get
        End Property
        Public ReadOnly Property CreditApprovedColumn() As DataColumn
            Get
                Return Me.columnCreditApproved
            End Get
        End Property
        Public ReadOnly Property ApprovedByIDColumn() As DataColumn
            Get
                Return Me.columnApprovedByID
            End Get
        End Property
        ''' <summary>
        ''' The cast holds because NewRowFromBuilder makes every row of this table a CreditsRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As CreditsRow
            Get
                Return CType(Me.Rows(index), CreditsRow)
            End Get
        End Property
		
		Public Event CreditsRowChanged As CreditsRowChangeEventHandler
		
		Public Event CreditsRowChanging As CreditsRowChangeEventHandler
		
		Public Event CreditsRowDeleted As CreditsRowChangeEventHandler
		
		Public Event CreditsRowDeleting As CreditsRowChangeEventHandler
		
		''' <summary>
		''' The row must be detached and created by this table. The unique CreditID and the non-null
		''' columns are checked as it is added.
		''' </summary>
		Public Overloads Sub AddCreditsRow(ByVal row As CreditsRow)
			Me.Rows.Add(row)
		End Sub
		
        ''' <summary>
        ''' CreditID is left to auto-increment, and CompanyID and CreditReasonID stay DBNull because
        ''' they are not parameters. On a fresh table, the first call yields CreditID -1 and the
        ''' second -2.
        ''' </summary>
        Public Overloads Function AddCreditsRow(ByVal requestedDate As Date, ByVal customerReference As String, ByVal orderID As Integer, ByVal imported As Boolean, ByVal comment As String, ByVal creditApproved As Boolean, ByVal approvedByID As Integer) As CreditsRow
            Dim rowCreditsRow As CreditsRow = CType(Me.NewRow, CreditsRow)
            rowCreditsRow("RequestedDate") = requestedDate
            rowCreditsRow("CustomerReference") = customerReference
            rowCreditsRow("OrderID") = orderID
            rowCreditsRow("Imported") = imported
            rowCreditsRow("Comment") = comment
            rowCreditsRow("CreditApproved") = creditApproved
            rowCreditsRow("ApprovedByID") = approvedByID
            Me.Rows.Add(rowCreditsRow)
            Return rowCreditsRow
        End Function
        ''' <summary>
        ''' Uses the primary key set at the end of InitClass. For example, FindByCreditID(-1)
        ''' returns the first locally added row, or Nothing if it does not exist.
        ''' </summary>
        Public Function FindByCreditID(ByVal creditID As Integer) As CreditsRow
            Return CType(Me.Rows.Find(New Object() {creditID}), CreditsRow)
        End Function

        ''' <summary>
        ''' Lets callers enumerate the table with For Each. The items are CreditsRow instances,
        ''' including deleted ones.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The copy's column fields start unset, so InitVars binds them to the copied columns by
        ''' name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As CreditsDataTable = CType(MyBase.Clone(), CreditsDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Must list the same column names that InitClass creates. A missing name leaves that field
        ''' Nothing, and the typed accessors using it would then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnCreditID = Me.Columns("CreditID")
            Me.columnCompanyID = Me.Columns("CompanyID")
            Me.columnRequestedDate = Me.Columns("RequestedDate")
            Me.columnCustomerReference = Me.Columns("CustomerReference")
            Me.columnOrderID = Me.Columns("OrderID")
            Me.columnCreditReasonID = Me.Columns("CreditReasonID")
            Me.columnImported = Me.Columns("Imported")
            Me.columnComment = Me.Columns("Comment")
            Me.columnCreditApproved = Me.Columns("CreditApproved")
            Me.columnApprovedByID = Me.Columns("ApprovedByID")
        End Sub

        ''' <summary>
        ''' Creates the ten columns and the single-column primary key. As in the child table, only
        ''' the DataColumn settings are enforced and the extended properties are descriptive
        ''' strings.
        ''' </summary>
        Public Sub InitClass()
            Me.columnCreditID = New DataColumn("CreditID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCreditID.AllowDBNull = False
            Me.columnCreditID.Caption = "Credit ID"
            ' Unique plus AutoIncrement means CreditID normally needs no value from the caller. An
            ' explicit value that is already present still fails the uniqueness check.
            Me.columnCreditID.Unique = True
            Me.columnCreditID.AutoIncrement = True
            ' Seed -1 with step -1 gives locally created rows -1, -2, -3 and so on, keeping them
            ' apart from any non-negative CreditID values already held in the table.
            Me.columnCreditID.AutoIncrementSeed = -1
            Me.columnCreditID.AutoIncrementStep = -1
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCreditID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnCreditID.ExtendedProperties.Add("IsKey", "true")
            Me.columnCreditID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCreditID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCreditID.ExtendedProperties.Add("Description", "Credit ID")
            Me.columnCreditID.ExtendedProperties.Add("Length", "5")
            Me.columnCreditID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCreditID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCreditID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnCreditID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCreditID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCreditID.ExtendedProperties.Add("Deklarit.InternalName", "CreditID")
            Me.Columns.Add(Me.columnCreditID)
            ' CompanyID accepts DBNull and is not set by AddCreditsRow, so rows added that way
            ' have no CompanyID until it is assigned.
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyID.AllowDBNull = True
            Me.columnCompanyID.Caption = "Company ID"
            Me.columnCompanyID.DefaultValue = DBNull.Value
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCompanyID.ExtendedProperties.Add("IsKey", "false")
            Me.columnCompanyID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCompanyID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCompanyID.ExtendedProperties.Add("Description", "Company ID")
            Me.columnCompanyID.ExtendedProperties.Add("Length", "5")
            Me.columnCompanyID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCompanyID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCompanyID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnCompanyID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCompanyID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyID")
            Me.Columns.Add(Me.columnCompanyID)
            Me.columnRequestedDate = New DataColumn("RequestedDate", GetType(System.DateTime), "", MappingType.Element)
            Me.columnRequestedDate.AllowDBNull = False
            Me.columnRequestedDate.Caption = "Requested Date"
            Me.columnRequestedDate.DefaultValue = DBNull.Value
            Me.columnRequestedDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnRequestedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnRequestedDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnRequestedDate.ExtendedProperties.Add("IsKey", "false")
            Me.columnRequestedDate.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnRequestedDate.ExtendedProperties.Add("DeklaritType", "date")
            Me.columnRequestedDate.ExtendedProperties.Add("Description", "Requested Date")
            Me.columnRequestedDate.ExtendedProperties.Add("Length", "8")
            Me.columnRequestedDate.ExtendedProperties.Add("Decimals", "0")
            Me.columnRequestedDate.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnRequestedDate.ExtendedProperties.Add("IsInReader", "true")
            Me.columnRequestedDate.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnRequestedDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnRequestedDate.ExtendedProperties.Add("Deklarit.InternalName", "RequestedDate")
            Me.Columns.Add(Me.columnRequestedDate)
            ' MaxLength 20 is enforced. A 21-character reference throws an ArgumentException when
            ' assigned, whether through AddCreditsRow or the CustomerReference property.
            Me.columnCustomerReference = New DataColumn("CustomerReference", GetType(System.String), "", MappingType.Element)
            Me.columnCustomerReference.AllowDBNull = False
            Me.columnCustomerReference.Caption = "Customer Reference"
            Me.columnCustomerReference.MaxLength = 20
            Me.columnCustomerReference.DefaultValue = DBNull.Value
            Me.columnCustomerReference.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCustomerReference.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCustomerReference.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCustomerReference.ExtendedProperties.Add("IsKey", "false")
            Me.columnCustomerReference.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCustomerReference.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCustomerReference.ExtendedProperties.Add("Description", "Customer Reference")
            Me.columnCustomerReference.ExtendedProperties.Add("Length", "20")
            Me.columnCustomerReference.ExtendedProperties.Add("Decimals", "0")
            Me.columnCustomerReference.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCustomerReference.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCustomerReference.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCustomerReference.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCustomerReference.ExtendedProperties.Add("Deklarit.InternalName", "CustomerReference")
            Me.Columns.Add(Me.columnCustomerReference)
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderID.AllowDBNull = False
            Me.columnOrderID.Caption = "Order ID"
            Me.columnOrderID.DefaultValue = DBNull.Value
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnOrderID.ExtendedProperties.Add("IsKey", "false")
            Me.columnOrderID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnOrderID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnOrderID.ExtendedProperties.Add("Description", "Order ID")
            Me.columnOrderID.ExtendedProperties.Add("Length", "5")
            Me.columnOrderID.ExtendedProperties.Add("Decimals", "0")
            Me.columnOrderID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnOrderID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnOrderID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID")
            Me.Columns.Add(Me.columnOrderID)
            ' Like CompanyID, CreditReasonID allows DBNull and is left unset by AddCreditsRow.
            Me.columnCreditReasonID = New DataColumn("CreditReasonID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCreditReasonID.AllowDBNull = True
            Me.columnCreditReasonID.Caption = "Credit Reason ID"
            Me.columnCreditReasonID.DefaultValue = DBNull.Value
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("IsKey", "false")
            Me.columnCreditReasonID.ExtendedProperties.Add("ReadOnly", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCreditReasonID.ExtendedProperties.Add("Description", "Credit Reason ID")
            Me.columnCreditReasonID.ExtendedProperties.Add("Length", "5")
            Me.columnCreditReasonID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCreditReasonID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnCreditReasonID.ExtendedProperties.Add("AllowDBNulls", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.InternalName", "CreditReasonID")
            Me.Columns.Add(Me.columnCreditReasonID)
            Me.columnImported = New DataColumn("Imported", GetType(System.Boolean), "", MappingType.Element)
            Me.columnImported.AllowDBNull = False
            Me.columnImported.Caption = "Imported"
            Me.columnImported.DefaultValue = DBNull.Value
            Me.columnImported.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnImported.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnImported.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnImported.ExtendedProperties.Add("IsKey", "false")
            Me.columnImported.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnImported.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnImported.ExtendedProperties.Add("Description", "Imported")
            Me.columnImported.ExtendedProperties.Add("Length", "1")
            Me.columnImported.ExtendedProperties.Add("Decimals", "0")
            Me.columnImported.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnImported.ExtendedProperties.Add("IsInReader", "true")
            Me.columnImported.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnImported.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnImported.ExtendedProperties.Add("Deklarit.InternalName", "Imported")
            Me.Columns.Add(Me.columnImported)
            ' Unlike CustomerReference and Notes, this column sets no MaxLength, so the Length 500
            ' below is recorded only as metadata.
            Me.columnComment = New DataColumn("Comment", GetType(System.String), "", MappingType.Element)
            Me.columnComment.AllowDBNull = False
            Me.columnComment.Caption = "Comment"
            Me.columnComment.DefaultValue = DBNull.Value
            Me.columnComment.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnComment.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnComment.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnComment.ExtendedProperties.Add("IsKey", "false")
            Me.columnComment.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnComment.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnComment.ExtendedProperties.Add("Description", "Comment")
            Me.columnComment.ExtendedProperties.Add("Length", "500")
            Me.columnComment.ExtendedProperties.Add("Decimals", "0")
            Me.columnComment.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnComment.ExtendedProperties.Add("IsInReader", "true")
            Me.columnComment.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnComment.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnComment.ExtendedProperties.Add("Deklarit.InternalName", "Comment")
            Me.Columns.Add(Me.columnComment)
            Me.columnCreditApproved = New DataColumn("CreditApproved", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCreditApproved.AllowDBNull = False
            Me.columnCreditApproved.Caption = "Credit Approved"
            Me.columnCreditApproved.DefaultValue = DBNull.Value
            Me.columnCreditApproved.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCreditApproved.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCreditApproved.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCreditApproved.ExtendedProperties.Add("IsKey", "false")
            Me.columnCreditApproved.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCreditApproved.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCreditApproved.ExtendedProperties.Add("Description", "Credit Approved")
            Me.columnCreditApproved.ExtendedProperties.Add("Length", "1")
            Me.columnCreditApproved.ExtendedProperties.Add("Decimals", "0")
            Me.columnCreditApproved.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCreditApproved.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCreditApproved.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCreditApproved.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCreditApproved.ExtendedProperties.Add("Deklarit.InternalName", "CreditApproved")
            Me.Columns.Add(Me.columnCreditApproved)
            ' The caption and Description read Employee ID, while the column name stays
            ' ApprovedByID. Typed accessors and InitVars use the column name.
            Me.columnApprovedByID = New DataColumn("ApprovedByID", GetType(System.Int32), "", MappingType.Element)
            Me.columnApprovedByID.AllowDBNull = False
            Me.columnApprovedByID.Caption = "Employee ID"
            Me.columnApprovedByID.DefaultValue = DBNull.Value
            Me.columnApprovedByID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnApprovedByID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnApprovedByID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnApprovedByID.ExtendedProperties.Add("SuperType", "EmployeeID")
            Me.columnApprovedByID.ExtendedProperties.Add("SubtypeGroup", "ApprovedBy")
            Me.columnApprovedByID.ExtendedProperties.Add("IsKey", "false")
            Me.columnApprovedByID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnApprovedByID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnApprovedByID.ExtendedProperties.Add("Description", "Employee ID")
            Me.columnApprovedByID.ExtendedProperties.Add("Length", "5")
            Me.columnApprovedByID.ExtendedProperties.Add("Decimals", "0")
            Me.columnApprovedByID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnApprovedByID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnApprovedByID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnApprovedByID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnApprovedByID.ExtendedProperties.Add("Deklarit.InternalName", "ApprovedByID")
            Me.Columns.Add(Me.columnApprovedByID)
            ' A single-column key matching the relation's parent column. The relation needs
            ' Credits.CreditID to be unique, which this key and Unique both guarantee.
            Me.PrimaryKey = New DataColumn() {Me.columnCreditID}
            ' An empty ParentLvl marks this table as the top level in the metadata, matching its
            ' role as parent in the relation.
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "Credits")
            Me.ExtendedProperties.Add("Description", "Credits")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub

        ''' <summary>
        ''' The auto-increment CreditID is assigned when NewRow creates the row, before the caller
        ''' sets anything. The remaining non-null columns must be filled before the row is added.
        ''' </summary>
        Public Function NewCreditsRow() As CreditsRow
            Dim rowCreditsRow As CreditsRow = CType(Me.NewRow, CreditsRow)
            Return rowCreditsRow
        End Function

        ''' <summary>
        ''' Makes every row this table creates, by any path, a CreditsRow, which
        ''' CreditsRowChangeEvent and the typed accessors rely on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CreditsRow(builder)
        End Function

        ''' <summary>
        ''' Used by DataTable when it allocates row arrays, so typed arrays of CreditsRow come back
        ''' from row searches on this table.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(CreditsRow)
        End Function

        ''' <summary>
        ''' The untyped RowChanged event fires first in MyBase. The typed event follows with the
        ''' same action and the row cast to CreditsRow.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CreditsRowChangedEvent) Is Nothing) Then
                RaiseEvent CreditsRowChanged(Me, New CreditsRowChangeEvent(CType(e.Row, CreditsRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CreditsRowChangingEvent) Is Nothing) Then
                RaiseEvent CreditsRowChanging(Me, New CreditsRowChangeEvent(CType(e.Row, CreditsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Unlike the child table's override, this one has no parent to mark, because Credits is
        ''' the top of the relation.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CreditsRowDeletedEvent) Is Nothing) Then
                RaiseEvent CreditsRowDeleted(Me, New CreditsRowChangeEvent(CType(e.Row, CreditsRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CreditsRowDeletingEvent) Is Nothing) Then
                RaiseEvent CreditsRowDeleting(Me, New CreditsRowChangeEvent(CType(e.Row, CreditsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removing a Credits row goes through the relation's cascading delete, so its CreditsLines
        ''' rows are deleted as well.
        ''' </summary>
        Public Sub RemoveCreditsRow(ByVal row As CreditsRow)
            Me.Rows.Remove(row)
        End Sub
    End Class

    ''' <summary>
    ''' Typed row for CreditsLines. Each property reads or writes one cell through the column field
    ''' of the owning table, so that table's InitVars or InitClass must have run.
    ''' </summary>
    Public Class CreditsLinesRow
		Inherits DataRow
		
		''' <summary>
		''' Set once in the constructor. The row never changes tables, so this cached reference
		''' stays valid for the row's lifetime.
		''' </summary>
		Public tableCreditsLines As CreditsLinesDataTable
		
		''' <summary>
		''' Rows are built only by the table's NewRowFromBuilder, so MyBase.Table is always a
		''' CreditsLinesDataTable here and the cast succeeds.
		''' </summary>
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			Me.tableCreditsLines = CType(MyBase.Table,CreditsLinesDataTable)
		End Sub
		
		''' <summary>
		''' Follows the relation from this line's CreditID to the matching Credits row. It returns
		''' Nothing when no Credits row has that CreditID.
		''' </summary>
		Public Function GetCreditsRow() As CreditsRow
			Return CType(Me.GetParentRow("Credits_CreditsLines"),CreditsRow)
		End Function
		
		''' <summary>
		''' This getter has no DBNull guard: a detached row whose CreditID was never set throws an
		''' InvalidCastException directly instead of a StrongTypingException.
		''' </summary>
		Public Property CreditID() As Integer
			Get
				Return CType(Me(Me.tableCreditsLines.CreditIDColumn),Integer)
			End Get
			Set 
				Me(Me.tableCreditsLines.CreditIDColumn) = value
			End Set
		End Property
		
		''' <summary>
		''' Useful mainly on rows from NewCreditsLinesRow, since an added row cannot hold DBNull in
		''' this column.
		''' </summary>
		Public Function IsCreditIDNull() As Boolean
            Return Me.IsNull(Me.tableCreditsLines.CreditIDColumn)
        End Function
		
		''' <summary>
		''' Part of the primary key. Changing it on an added row is checked against the uniqueness
		''' of the (CreditID, CreditLineID) pair.
		''' </summary>
		Public Property CreditLineID() As Integer
			Get
				Return CType(Me(Me.tableCreditsLines.CreditLineIDColumn),Integer)
			End Get
			Set 
				Me(Me.tableCreditsLines.CreditLineIDColumn) = value
			End Set
		End Property
		
		Public Function IsCreditLineIDNull() As Boolean
            Return Me.IsNull(Me.tableCreditsLines.CreditLineIDColumn)
        End Function
		
		''' <summary>
		''' Casting DBNull to Integer throws an InvalidCastException, which the getter rethrows as a
		''' StrongTypingException naming the column.
		''' </summary>
		Public Property ProductID() As Integer
			Get
				Try 
					Return CType(Me(Me.tableCreditsLines.ProductIDColumn),Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value ProductID because it is DBNull.",e)
				End Try
			End Get
			Set 
				Me(Me.tableCreditsLines.ProductIDColumn) = value
			End Set
		End Property
		
		Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableCreditsLines.ProductIDColumn)
        End Function
		
		''' <summary>
		''' ProductID rejects DBNull, so this throws a NoNullAllowedException on a row already in
		''' the table. On a detached row, a real value must be set again before the row is added.
		''' </summary>
		Public Sub SetProductIDNull()
            Me(Me.tableCreditsLines.ProductIDColumn) = System.Convert.DBNull
        End Sub
		
		''' <summary>
		''' Same DBNull-to-StrongTypingException rule as ProductID. The value comes back as stored,
		''' with no rounding to the two decimals in the metadata.
		''' </summary>
		Public Property RequestedQuantity() As Decimal
			Get
				Try 
					Return CType(Me(Me.tableCreditsLines.RequestedQuantityColumn),Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value RequestedQuantity because it is DBNull.",e)
				End Try
			End Get
			Set 
				Me(Me.tableCreditsLines.RequestedQuantityColumn) = value
			End Set
		End Property
		
		Public Function IsRequestedQuantityNull() As Boolean
            Return Me.IsNull(Me.tableCreditsLines.RequestedQuantityColumn)
        End Function
		
		Public Sub SetRequestedQuantityNull()
            Me(Me.tableCreditsLines.RequestedQuantityColumn) = System.Convert.DBNull
        End Sub
		
		''' <summary>
		''' RequestedItemPrice may legitimately be DBNull, so callers should check
		''' IsRequestedItemPriceNull before reading it to avoid the StrongTypingException.
		''' </summary>
		Public Property RequestedItemPrice() As Decimal
			Get
				Try 
					Return CType(Me(Me.tableCreditsLines.RequestedItemPriceColumn),Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value RequestedItemPrice because it is DBNull.",e)
				End Try
			End Get
			Set 
				Me(Me.tableCreditsLines.RequestedItemPriceColumn) = value
			End Set
		End Property
		
		Public Function IsRequestedItemPriceNull() As Boolean
            Return Me.IsNull(Me.tableCreditsLines.RequestedItemPriceColumn)
        End Function
		
		''' <summary>
		''' This column allows DBNull, so this call succeeds on a row in the table and leaves the
		''' row with no requested price.
		''' </summary>
		Public Sub SetRequestedItemPriceNull()
            Me(Me.tableCreditsLines.RequestedItemPriceColumn) = System.Convert.DBNull
        End Sub
		
		''' <summary>
		''' Reading a DBNull value throws a StrongTypingException. An added row can never hold
		''' DBNull here because the column disallows it.
		''' </summary>
		Public Property AcceptedQuantity() As Decimal
			Get
				Try 
					Return CType(Me(Me.tableCreditsLines.AcceptedQuantityColumn),Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value AcceptedQuantity because it is DBNull.",e)
				End Try
			End Get
			Set 
				Me(Me.tableCreditsLines.AcceptedQuantityColumn) = value
			End Set
		End Property
		
		Public Function IsAcceptedQuantityNull() As Boolean
            Return Me.IsNull(Me.tableCreditsLines.AcceptedQuantityColumn)
        End Function
		
		Public Sub SetAcceptedQuantityNull()
            Me(Me.tableCreditsLines.AcceptedQuantityColumn) = System.Convert.DBNull
        End Sub
		
		''' <summary>
		''' Same access pattern as AcceptedQuantity. The value is a Decimal stored exactly as
		''' assigned.
		''' </summary>
		Public Property AcceptedItemPrice() As Decimal
			Get
				Try 
					Return CType(Me(Me.tableCreditsLines.AcceptedItemPriceColumn),Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value AcceptedItemPrice because it is DBNull.",e)
				End Try
			End Get
			Set 
				Me(Me.tableCreditsLines.AcceptedItemPriceColumn) = value
			End Set
		End Property
		
		Public Function IsAcceptedItemPriceNull() As Boolean
            Return Me.IsNull(Me.tableCreditsLines.AcceptedItemPriceColumn)
        End Function
		
		Public Sub SetAcceptedItemPriceNull()
            Me(Me.tableCreditsLines.AcceptedItemPriceColumn) = System.Convert.DBNull
        End Sub
		
		''' <summary>
		''' Converting DBNull to String throws an InvalidCastException, so even this string getter
		''' raises a StrongTypingException on a null cell instead of returning Nothing.
		''' </summary>
		Public Property Notes() As String
			Get
				Try 
					Return CType(Me(Me.tableCreditsLines.NotesColumn),String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value Notes because it is DBNull.",e)
				End Try
			End Get
			Set 
				' Values longer than the column's MaxLength of 200 are rejected here with an
				' ArgumentException.
				Me(Me.tableCreditsLines.NotesColumn) = value
			End Set
		End Property
		
		Public Function IsNotesNull() As Boolean
            Return Me.IsNull(Me.tableCreditsLines.NotesColumn)
        End Function
		
		Public Sub SetNotesNull()
            Me(Me.tableCreditsLines.NotesColumn) = System.Convert.DBNull
        End Sub
		
		''' <summary>
		''' Reading a DBNull cell throws a StrongTypingException, which only happens on a detached
		''' row that was never given a value.
		''' </summary>
		Public Property CreditLineApproved() As Boolean
			Get
				Try 
					Return CType(Me(Me.tableCreditsLines.CreditLineApprovedColumn),Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("Cannot get value CreditLineApproved because it is DBNull.",e)
				End Try
			End Get
			Set 
				Me(Me.tableCreditsLines.CreditLineApprovedColumn) = value
			End Set
		End Property
		
		Public Function IsCreditLineApprovedNull() As Boolean
            Return Me.IsNull(Me.tableCreditsLines.CreditLineApprovedColumn)
        End Function
		
		Public Sub SetCreditLineApprovedNull()
            Me(Me.tableCreditsLines.CreditLineApprovedColumn) = System.Convert.DBNull
        End Sub
		
	End Class

    ''' <summary>
    ''' Typed row for Credits. Its accessors go through the column fields of its CreditsDataTable,
    ''' and GetCreditsLinesRows walks the relation down to its lines.
    ''' </summary>
    Public Class CreditsRow
        Inherits DataRow

        Public tableCredits As CreditsDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Cached typed table reference. The cast holds because
            ' CreditsDataTable.NewRowFromBuilder creates every CreditsRow.
            Me.tableCredits = CType(Me.Table, CreditsDataTable)
        End Sub

        ''' <summary>
        ''' GetChildRows returns an array whose element type comes from the child table's
        ''' GetRowType, so the cast to CreditsLinesRow() holds. A credit with no lines yields an
        ''' empty array.
        ''' </summary>
        Public Function GetCreditsLinesRows() As CreditsLinesRow()
            Return CType(Me.GetChildRows("Credits_CreditsLines"), CreditsLinesRow())
        End Function

        ''' <summary>
        ''' For locally added rows this holds the negative auto-increment value, for example -1.
        ''' Setting a new value cascades to the matching CreditsLines rows.
        ''' </summary>
        Public Property CreditID() As Integer
            Get
                Return CType(Me(Me.tableCredits.CreditIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCredits.CreditIDColumn) = value
            End Set
        End Property

        Public Function IsCreditIDNull() As Boolean
            Return Me.IsNull(Me.tableCredits.CreditIDColumn)
        End Function

        ''' <summary>
        ''' CompanyID may be DBNull, for example on every row added with AddCreditsRow, so callers
        ''' should check IsCompanyIDNull before reading it.
        ''' </summary>
        Public Property CompanyID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCredits.CompanyIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCredits.CompanyIDColumn) = value
            End Set
        End Property

        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableCredits.CompanyIDColumn)
        End Function

        ''' <summary>
        ''' This column allows DBNull, so clearing it works on rows that are already in the table.
        ''' </summary>
        Public Sub SetCompanyIDNull()
            Me(Me.tableCredits.CompanyIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Casting a DBNull cell to Date throws, and the getter turns that into a
        ''' StrongTypingException naming RequestedDate.
        ''' </summary>
        Public Property RequestedDate() As Date
            Get
                Try
                    Return CType(Me(Me.tableCredits.RequestedDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value RequestedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableCredits.RequestedDateColumn) = value
            End Set
        End Property

        Public Function IsRequestedDateNull() As Boolean
            Return Me.IsNull(Me.tableCredits.RequestedDateColumn)
        End Function

        Public Sub SetRequestedDateNull()
            Me(Me.tableCredits.RequestedDateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Assignments longer than 20 characters are rejected by the column's MaxLength.
        ''' </summary>
        Public Property CustomerReference() As String
            Get
                Try
                    Return CType(Me(Me.tableCredits.CustomerReferenceColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CustomerReference because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCredits.CustomerReferenceColumn) = value
            End Set
        End Property

        Public Function IsCustomerReferenceNull() As Boolean
            Return Me.IsNull(Me.tableCredits.CustomerReferenceColumn)
        End Function

        Public Sub SetCustomerReferenceNull()
            Me(Me.tableCredits.CustomerReferenceColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCredits.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCredits.OrderIDColumn) = value
            End Set
        End Property

        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableCredits.OrderIDColumn)
        End Function

        Public Sub SetOrderIDNull()
            Me(Me.tableCredits.OrderIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Nullable like CompanyID, and likewise left DBNull by AddCreditsRow. Check
        ''' IsCreditReasonIDNull first.
        ''' </summary>
        Public Property CreditReasonID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCredits.CreditReasonIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CreditReasonID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCredits.CreditReasonIDColumn) = value
            End Set
        End Property

        Public Function IsCreditReasonIDNull() As Boolean
            Return Me.IsNull(Me.tableCredits.CreditReasonIDColumn)
        End Function

        ''' <summary>
        ''' Succeeds on rows in the table because CreditReasonID allows DBNull.
        ''' </summary>
        Public Sub SetCreditReasonIDNull()
            Me(Me.tableCredits.CreditReasonIDColumn) = System.Convert.DBNull
        End Sub

        Public Property Imported() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableCredits.ImportedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value Imported because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableCredits.ImportedColumn) = value
            End Set
        End Property

        Public Function IsImportedNull() As Boolean
            Return Me.IsNull(Me.tableCredits.ImportedColumn)
        End Function

        Public Sub SetImportedNull()
            Me(Me.tableCredits.ImportedColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The column has no MaxLength, so any length of string is stored. Reading DBNull raises a
        ''' StrongTypingException.
        ''' </summary>
        Public Property Comment() As String
            Get
                Try
                    Return CType(Me(Me.tableCredits.CommentColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value Comment because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCredits.CommentColumn) = value
            End Set
        End Property

        Public Function IsCommentNull() As Boolean
            Return Me.IsNull(Me.tableCredits.CommentColumn)
        End Function

        Public Sub SetCommentNull()
            Me(Me.tableCredits.CommentColumn) = System.Convert.DBNull
        End Sub

        Public Property CreditApproved() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableCredits.CreditApprovedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CreditApproved because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableCredits.CreditApprovedColumn) = value
            End Set
        End Property

        Public Function IsCreditApprovedNull() As Boolean
            Return Me.IsNull(Me.tableCredits.CreditApprovedColumn)
        End Function

        Public Sub SetCreditApprovedNull()
            Me(Me.tableCredits.CreditApprovedColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Holds the value whose caption reads Employee ID. Reading DBNull throws a
        ''' StrongTypingException, and setting DBNull is rejected once the row is in the table.
        ''' </summary>
        Public Property ApprovedByID() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCredits.ApprovedByIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value ApprovedByID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCredits.ApprovedByIDColumn) = value
            End Set
        End Property

        Public Function IsApprovedByIDNull() As Boolean
            Return Me.IsNull(Me.tableCredits.ApprovedByIDColumn)
        End Function

        Public Sub SetApprovedByIDNull()
            Me(Me.tableCredits.ApprovedByIDColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event argument for CreditsLinesDataTable's typed events. It pairs the row already cast to
    ''' CreditsLinesRow with the DataRowAction from the underlying event.
    ''' </summary>
    Public Class CreditsLinesRowChangeEvent
		Inherits EventArgs
		
		''' <summary>
		''' Public and writable, so a handler can change these fields. Later handlers for the same
		''' event would then see the changed values through Row and Action.
		''' </summary>
		Public eventRow As CreditsLinesRow
		
		Public eventAction As DataRowAction
		
		Public Sub New(ByVal row As CreditsLinesRow, ByVal action As DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		Public ReadOnly Property Row() As CreditsLinesRow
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
    ''' Event argument for CreditsDataTable's typed events, built the same way: the typed row plus
    ''' the action taken from the base DataRowChangeEventArgs.
    ''' </summary>
    Public Class CreditsRowChangeEvent
        Inherits EventArgs

        Public eventRow As CreditsRow

        Public eventAction As DataRowAction

        ''' <summary>
        ''' Both values are stored as given. The tables always pass e.Row cast to CreditsRow and
        ''' e.Action, so Row is never Nothing when these events are raised.
        ''' </summary>
        Public Sub New(ByVal row As CreditsRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As CreditsRow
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
