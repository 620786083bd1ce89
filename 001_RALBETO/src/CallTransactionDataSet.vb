' Defines a typed ADO.NET DataSet that holds one table of call records, with the typed table,
' typed row and typed change events nested inside it. A plain construction builds the schema in
' code. Deserialization and XML loading instead rebuild it from a schema: they add an empty typed
' table, merge the read schema and data into it, and then call InitVars so the cached table and
' column fields point at the live objects. Rows come back as CallTransactionRow because the table
' overrides the row factory. The row's typed properties read through the column fields that the
' table caches. Any step that replaces the table or its columns must be followed by InitVars, or
' those cached fields go stale.
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Xml

''' <summary>
''' Serializable, together with the SerializationInfo constructor below, lets the dataset be
''' binary-serialized; the Designer attribute names the design-time designer type for it.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class CallTransactionDataSet
  Inherits DataSet

  ''' <summary>
  ''' Cached reference to the table held in Tables, set by InitClass or InitVars and returned by
  ''' CallTransaction; it is Nothing whenever the loaded content had no table of that name.
  ''' </summary>
  Public tableCallTransaction As CallTransactionDataTable

  ''' <summary>
  ''' Content visibility makes design-time serialization write out the table's members instead of
  ''' assigning the property, which has no setter.
  ''' </summary>
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
  Public ReadOnly Property CallTransaction() As CallTransactionDataTable
    Get
      Return Me.tableCallTransaction
    End Get
  End Property

  Public Sub New()
    MyBase.New()
    ' InitClass builds the full schema and metadata; the deserialization constructor skips it when
    ' a stored schema is available.
    InitClass()
  End Sub

  ''' <summary>
  ''' Produces the schema object by writing the dataset's schema into a memory stream and reading it
  ''' back.
  ''' </summary>
  Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
    Dim stream As MemoryStream = New MemoryStream
    Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
    ' Rewinds the stream after writing; otherwise the reader would start at the end and find no
    ' schema.
    stream.Position = 0
    Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
  End Function
  ''' <summary>
  ''' Loads this dataset from XML by reading into a plain DataSet first, then copying its settings,
  ''' its table and its rows across.
  ''' </summary>
  Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
    Dim ds As DataSet
    ' Reset drops the tables built by the constructor, so the tableCallTransaction field is stale
    ' from here until InitVars runs at the end.
    Reset()
    ds = New DataSet
    ds.ReadXml(reader)
    ' Only a table named CallTransaction gets a typed wrapper; the wrapper starts with no columns,
    ' which the Merge below supplies.
    If ds.Tables("CallTransaction") IsNot Nothing Then
      Me.Tables.Add(New CallTransactionDataTable(ds.Tables("CallTransaction")))
    End If
    Me.DataSetName = ds.DataSetName
    Me.Prefix = ds.Prefix
    Me.Namespace = ds.Namespace
    Me.Locale = ds.Locale
    Me.CaseSensitive = ds.CaseSensitive
    Me.EnforceConstraints = ds.EnforceConstraints
    ' MissingSchemaAction.Add creates missing columns and tables during the merge, which is how
    ' the empty typed table receives its schema and rows; preserveChanges False lets incoming
    ' values replace current ones.
    Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
    ' Rebinds the cached table and its column fields; the wrapper constructor never set them, so
    ' row properties would fail without this call.
    Me.InitVars()
  End Sub
  
  ''' <summary>
  ''' Binary deserialization constructor. The schema arrives as an XML string under the key
  ''' XmlSchema; when present it is rebuilt the same way ReadXmlSerializable does, otherwise
  ''' InitClass builds the schema in code.
  ''' </summary>
  Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    Dim strSchema As String
    strSchema = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
    If (strSchema IsNot Nothing) Then
      Dim ds As DataSet
      ds = New DataSet
      ' Only the schema is read here; row data is restored afterwards by GetSerializationData.
      ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
      If ds.Tables("CallTransaction") IsNot Nothing Then
        Me.Tables.Add(New CallTransactionDataTable(ds.Tables("CallTransaction")))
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
      ' No stored schema, so the table and columns are built in code instead.
      Me.InitClass()
    End If
    ' Runs last in both branches, so rows are loaded into tables whose columns already exist.
    Me.GetSerializationData(info, context)
  End Sub

  ''' <summary>
  ''' Builds a fresh instance: names the dataset, creates and registers the typed table, and records
  ''' descriptive key/value pairs in ExtendedProperties. Each Add there throws on a duplicate key,
  ''' so this must run only once per instance.
  ''' </summary>
  Private Sub InitClass()
    Me.DataSetName = "CallTransactionDataSet"
    Me.Namespace = "http://www.tempuri.org/CallTransaction"
    ' The typed table's own constructor runs its InitClass, so its columns and primary key exist
    ' before the table is added here.
    Me.tableCallTransaction = New CallTransactionDataTable()
    Me.Tables.Add(Me.tableCallTransaction)
    Me.ExtendedProperties.Add("DataAdapterName", "CallTransactionDataAdapter")
    Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2013")
    Me.ExtendedProperties.Add("DataSetName", "CallTransactionDataSet")
    Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICallTransactionDataAdapter")
    Me.ExtendedProperties.Add("ObjectName", "CallTransaction")
    Me.ExtendedProperties.Add("ObjectDescription", "CallTransaction")
    Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
    Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
    Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
    Me.ExtendedProperties.Add("CachePriority", "Medium")
    Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
  End Sub

  ''' <summary>
  ''' The base Clone copies structure without rows into a new instance of this type; InitVars then
  ''' binds the clone's cached field to the clone's own table.
  ''' </summary>
  Public Overrides Function Clone() As DataSet
    Dim cln As CallTransactionDataSet
    cln = CType(MyBase.Clone, CallTransactionDataSet)
    cln.InitVars()
    Return cln
  End Function

  ''' <summary>
  ''' Looks the table up by name and caches it. A missing table yields Nothing, and column rebinding
  ''' is then skipped. A table of that name that is not a CallTransactionDataTable makes the cast
  ''' throw.
  ''' </summary>
  Friend Sub InitVars()
    Me.tableCallTransaction = CType(Me.Tables("CallTransaction"), CallTransactionDataTable)
    If (Me.tableCallTransaction IsNot Nothing) Then
      Me.tableCallTransaction.InitVars()
    End If
  End Sub
  
  ''' <summary>
  ''' Returning False keeps design-time code generation from writing out the Tables and Relations
  ''' collections.
  ''' </summary>
  Protected Overrides Function ShouldSerializeTables() As Boolean
    Return False
  End Function

  Protected Overrides Function ShouldSerializeRelations() As Boolean
    Return False
  End Function
  ''' <summary>
  ''' Picked up through the component model's ShouldSerialize-plus-property-name convention;
  ''' returning False keeps the designer from persisting the CallTransaction property.
  ''' </summary>
  Private Function ShouldSerializeCallTransaction() As Boolean
    Return False
  End Function
  ''' <summary>
  ''' Typed table of call rows. It implements IEnumerable so For Each yields its rows directly, and
  ''' it caches one field per column for the row accessors.
  ''' </summary>
  <Serializable()> _
  Public Class CallTransactionDataTable
    Inherits System.Data.DataTable
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Column fields are set either by InitClass, when this table creates its columns, or by
    ''' InitVars, when the columns arrive through deserialization, merge or clone.
    ''' </summary>
    Public columnCallTransactionID As DataColumn
    Public columnEmployeeID As DataColumn
    Public columnCompanyContactID As DataColumn
    Public columnCallDate As DataColumn
    Public columnCallNote As DataColumn
    Public columnCallOrder As DataColumn
    Public columnCallCompleted As DataColumn
    ''' <summary>
    ''' Creates its own columns; the dataset's InitClass uses this constructor.
    ''' </summary>
    Friend Sub New()
      MyBase.New("CallTransaction")
      Me.InitClass()
    End Sub
    ''' <summary>
    ''' The base constructor restores columns and rows from the serialized data; InitVars then binds
    ''' the column fields to them.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

    ''' <summary>
    ''' Copies only table-level settings from a loaded table; no columns or rows are copied, and the
    ''' caller merges them in afterwards. The source table must belong to a DataSet, because
    ''' table.DataSet is dereferenced.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New(table.TableName)
      ' Case sensitivity, locale and namespace are copied only when the source differs from its
      ' dataset, so values the source merely inherited stay inherited here.
      If table.CaseSensitive <> table.DataSet.CaseSensitive Then
        Me.CaseSensitive = table.CaseSensitive
      End If
      ' Locales are compared by name, so two separate culture objects for the same culture count
      ' as equal.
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

    Public ReadOnly Property CallTransactionIDColumn() As DataColumn
      Get
        Return Me.columnCallTransactionID
      End Get
    End Property

    Public ReadOnly Property EmployeeIDColumn() As DataColumn
      Get
        Return Me.columnEmployeeID
      End Get
    End Property

    Public ReadOnly Property CompanyContactIDColumn() As DataColumn
      Get
        Return Me.columnCompanyContactID
      End Get
    End Property

    Public ReadOnly Property CallDateColumn() As DataColumn
      Get
        Return Me.columnCallDate
      End Get
    End Property

    Public ReadOnly Property CallNoteColumn() As DataColumn
      Get
        Return Me.columnCallNote
      End Get
    End Property

    Public ReadOnly Property CallOrderColumn() As DataColumn
      Get
        Return Me.columnCallOrder
      End Get
    End Property

    Public ReadOnly Property CallCompletedColumn() As DataColumn
      Get
        Return Me.columnCallCompleted
      End Get
    End Property

    ''' <summary>
    ''' Casts the row at that position; an index outside 0 to Count - 1 raises the row collection's
    ''' range exception.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As CallTransactionRow
      Get
        Return CType(Me.Rows(index), CallTransactionRow)
      End Get
    End Property

    ''' <summary>
    ''' These four typed events mirror the DataTable row events and are raised from the OnRow
    ''' overrides below, but only when a handler is attached.
    ''' </summary>
    Public Event CallTransactionRowChanged As CallTransactionRowChangeEventHandler

    Public Event CallTransactionRowChanging As CallTransactionRowChangeEventHandler

    Public Event CallTransactionRowDeleted As CallTransactionRowChangeEventHandler

    Public Event CallTransactionRowDeleting As CallTransactionRowChangeEventHandler

    ''' <summary>
    ''' The row should come from NewCallTransactionRow; Rows.Add rejects a row that belongs to
    ''' another table or is already in this one.
    ''' </summary>
    Public Overloads Sub AddCallTransactionRow(ByVal row As CallTransactionRow)
      Me.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Builds, fills and adds a row in one call. There is no ID parameter because NewRow already
    ''' assigned the next auto-increment value: -1 for the first row, then -2.
    ''' </summary>
    Public Overloads Function AddCallTransactionRow( _
                        ByVal employeeID As Integer, _
                        ByVal companyContactID As Integer, _
                        ByVal callDate As Date, _
                        ByVal callNote As String, _
                        ByVal callOrder As Boolean, _
                        ByVal callCompleted As Boolean) As CallTransactionRow
      Dim rowCallTransactionRow As CallTransactionRow
      rowCallTransactionRow = CType(Me.NewRow, CallTransactionRow)
      rowCallTransactionRow("EmployeeID") = employeeID
      rowCallTransactionRow("CompanyContactID") = companyContactID
      rowCallTransactionRow("CallDate") = callDate
      rowCallTransactionRow("CallNote") = callNote
      rowCallTransactionRow("CallOrder") = callOrder
      rowCallTransactionRow("CallCompleted") = callCompleted
      ' Adding is the point where the table enforces its constraints, including the unique key and
      ' the not-null columns.
      Me.Rows.Add(rowCallTransactionRow)
      Return rowCallTransactionRow
    End Function

    ''' <summary>
    ''' Searches the primary-key index set up in InitClass; returns Nothing when no row has that ID.
    ''' </summary>
    Public Function FindByCallTransactionID(ByVal callTransactionID As Integer) As CallTransactionRow
      Return CType(Me.Rows.Find(New Object() {callTransactionID}), CallTransactionRow)
    End Function
  
    ''' <summary>
    ''' Enumerates Rows, so For Each sees every row, including rows marked deleted, whose values
    ''' throw when read.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
      Return Me.Rows.GetEnumerator()
    End Function


    ''' <summary>
    ''' The base Clone copies the schema into a new instance of this type; InitVars binds the copy's
    ''' column fields to its own columns.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
      Dim cln As CallTransactionDataTable
      cln = CType(MyBase.Clone, CallTransactionDataTable)
      cln.InitVars()
      Return cln
    End Function

    ''' <summary>
    ''' Rebinds each column field by name. A missing column leaves its field Nothing, and the
    ''' matching row property then fails when used.
    ''' </summary>
    Friend Sub InitVars()
      Me.columnCallTransactionID = MyBase.Columns("CallTransactionID")
      Me.columnEmployeeID = MyBase.Columns("EmployeeID")
      Me.columnCompanyContactID = MyBase.Columns("CompanyContactID")
      Me.columnCallDate = MyBase.Columns("CallDate")
      Me.columnCallNote = MyBase.Columns("CallNote")
      Me.columnCallOrder = MyBase.Columns("CallOrder")
      Me.columnCallCompleted = MyBase.Columns("CallCompleted")
    End Sub

    ''' <summary>
    ''' Creates the seven columns in a fixed order, each not nullable, with descriptive metadata,
    ''' then makes CallTransactionID the primary key. A second call would add columns whose names
    ''' are already taken, which the column collection rejects.
    ''' </summary>
    Public Sub InitClass()
      Me.columnCallTransactionID = New DataColumn("CallTransactionID", GetType(System.Int32), "", System.Data.MappingType.Element)
      Me.columnCallTransactionID.AllowDBNull = False
      Me.columnCallTransactionID.Caption = "Call Transaction ID"
      Me.columnCallTransactionID.Unique = True
      ' Auto-numbering counts downward from -1: the first NewRow gets -1, the next -2, and so on.
      ' The column is also unique and becomes the primary key below.
      Me.columnCallTransactionID.AutoIncrement = True
      Me.columnCallTransactionID.AutoIncrementSeed = -1
      Me.columnCallTransactionID.AutoIncrementStep = -1
      Me.columnCallTransactionID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnCallTransactionID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnCallTransactionID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnCallTransactionID.ExtendedProperties.Add("AutoNumber", "true")
      Me.columnCallTransactionID.ExtendedProperties.Add("IsKey", "true")
      Me.columnCallTransactionID.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnCallTransactionID.ExtendedProperties.Add("DeklaritType", "int")
      Me.columnCallTransactionID.ExtendedProperties.Add("Description", "Call Transaction ID")
      Me.columnCallTransactionID.ExtendedProperties.Add("Length", "5")
      Me.columnCallTransactionID.ExtendedProperties.Add("Decimals", "0")
      Me.columnCallTransactionID.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnCallTransactionID.ExtendedProperties.Add("IsInReader", "true")
      Me.columnCallTransactionID.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnCallTransactionID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnCallTransactionID.ExtendedProperties.Add("Deklarit.InternalName", "CallTransactionID")
      MyBase.Columns.Add(Me.columnCallTransactionID)
      Me.columnEmployeeID = New DataColumn("EmployeeID", GetType(System.Int32), "", System.Data.MappingType.Element)
      Me.columnEmployeeID.AllowDBNull = False
      Me.columnEmployeeID.Caption = "Employee ID"
      ' A DBNull default together with AllowDBNull False means a row whose EmployeeID was never
      ' set cannot be added to the table; AddCallTransactionRow sets every such column.
      Me.columnEmployeeID.DefaultValue = Convert.DBNull
      Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnEmployeeID.ExtendedProperties.Add("IsKey", "false")
      Me.columnEmployeeID.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnEmployeeID.ExtendedProperties.Add("DeklaritType", "int")
      Me.columnEmployeeID.ExtendedProperties.Add("Description", "Employee ID")
      Me.columnEmployeeID.ExtendedProperties.Add("Length", "5")
      Me.columnEmployeeID.ExtendedProperties.Add("Decimals", "0")
      Me.columnEmployeeID.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnEmployeeID.ExtendedProperties.Add("DomainType", "AutoIDType")
      Me.columnEmployeeID.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnEmployeeID.ExtendedProperties.Add("IsInReader", "true")
      Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnEmployeeID.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeID")
      MyBase.Columns.Add(Me.columnEmployeeID)
      Me.columnCompanyContactID = New DataColumn("CompanyContactID", GetType(System.Int32), "", System.Data.MappingType.Element)
      Me.columnCompanyContactID.AllowDBNull = False
      Me.columnCompanyContactID.Caption = "Company Contact ID"
      Me.columnCompanyContactID.DefaultValue = Convert.DBNull
      Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnCompanyContactID.ExtendedProperties.Add("IsKey", "false")
      Me.columnCompanyContactID.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnCompanyContactID.ExtendedProperties.Add("DeklaritType", "int")
      Me.columnCompanyContactID.ExtendedProperties.Add("Description", "Company Contact ID")
      Me.columnCompanyContactID.ExtendedProperties.Add("Length", "5")
      Me.columnCompanyContactID.ExtendedProperties.Add("Decimals", "0")
      Me.columnCompanyContactID.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnCompanyContactID.ExtendedProperties.Add("DomainType", "AutoIDType")
      Me.columnCompanyContactID.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnCompanyContactID.ExtendedProperties.Add("IsInReader", "true")
      Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnCompanyContactID.ExtendedProperties.Add("Deklarit.InternalName", "CompanyContactID")
      MyBase.Columns.Add(Me.columnCompanyContactID)
      ' CallDate, CallNote and the two Boolean columns below follow the same not-null,
      ' DBNull-default pattern.
      Me.columnCallDate = New DataColumn("CallDate", GetType(System.DateTime), "", System.Data.MappingType.Element)
      Me.columnCallDate.AllowDBNull = False
      Me.columnCallDate.Caption = "Call Date"
      Me.columnCallDate.DefaultValue = Convert.DBNull
      Me.columnCallDate.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnCallDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnCallDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnCallDate.ExtendedProperties.Add("IsKey", "false")
      Me.columnCallDate.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnCallDate.ExtendedProperties.Add("DeklaritType", "dtime")
      Me.columnCallDate.ExtendedProperties.Add("Description", "Call Date")
      Me.columnCallDate.ExtendedProperties.Add("Length", "7")
      Me.columnCallDate.ExtendedProperties.Add("Decimals", "5")
      Me.columnCallDate.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnCallDate.ExtendedProperties.Add("DomainType", "DateType")
      Me.columnCallDate.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnCallDate.ExtendedProperties.Add("IsInReader", "true")
      Me.columnCallDate.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnCallDate.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnCallDate.ExtendedProperties.Add("Deklarit.InternalName", "CallDate")
      MyBase.Columns.Add(Me.columnCallDate)
      ' The Length entry is metadata only; MaxLength is not set, so the table itself puts no limit
      ' on the note's length.
      Me.columnCallNote = New DataColumn("CallNote", GetType(System.String), "", System.Data.MappingType.Element)
      Me.columnCallNote.AllowDBNull = False
      Me.columnCallNote.Caption = "Call Note"
      Me.columnCallNote.DefaultValue = Convert.DBNull
      Me.columnCallNote.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnCallNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnCallNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnCallNote.ExtendedProperties.Add("IsKey", "false")
      Me.columnCallNote.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnCallNote.ExtendedProperties.Add("DeklaritType", "svchar")
      Me.columnCallNote.ExtendedProperties.Add("Description", "Call Note")
      Me.columnCallNote.ExtendedProperties.Add("Length", "500")
      Me.columnCallNote.ExtendedProperties.Add("Decimals", "0")
      Me.columnCallNote.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnCallNote.ExtendedProperties.Add("DomainType", "NoteType")
      Me.columnCallNote.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnCallNote.ExtendedProperties.Add("IsInReader", "true")
      Me.columnCallNote.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnCallNote.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnCallNote.ExtendedProperties.Add("Deklarit.InternalName", "CallNote")
      MyBase.Columns.Add(Me.columnCallNote)
      Me.columnCallOrder = New DataColumn("CallOrder", GetType(System.Boolean), "", System.Data.MappingType.Element)
      Me.columnCallOrder.AllowDBNull = False
      Me.columnCallOrder.Caption = "Call Order"
      Me.columnCallOrder.DefaultValue = Convert.DBNull
      Me.columnCallOrder.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnCallOrder.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnCallOrder.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnCallOrder.ExtendedProperties.Add("IsKey", "false")
      Me.columnCallOrder.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnCallOrder.ExtendedProperties.Add("DeklaritType", "boolean")
      Me.columnCallOrder.ExtendedProperties.Add("Description", "Call Order")
      Me.columnCallOrder.ExtendedProperties.Add("Length", "1")
      Me.columnCallOrder.ExtendedProperties.Add("Decimals", "0")
      Me.columnCallOrder.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnCallOrder.ExtendedProperties.Add("DomainType", "BooleanType")
      Me.columnCallOrder.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnCallOrder.ExtendedProperties.Add("IsInReader", "true")
      Me.columnCallOrder.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnCallOrder.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnCallOrder.ExtendedProperties.Add("Deklarit.InternalName", "CallOrder")
      MyBase.Columns.Add(Me.columnCallOrder)
      Me.columnCallCompleted = New DataColumn("CallCompleted", GetType(System.Boolean), "", System.Data.MappingType.Element)
      Me.columnCallCompleted.AllowDBNull = False
      Me.columnCallCompleted.Caption = "Call Completed"
      Me.columnCallCompleted.DefaultValue = Convert.DBNull
      Me.columnCallCompleted.ExtendedProperties.Add("Deklarit.IsDescription", "false")
      Me.columnCallCompleted.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
      Me.columnCallCompleted.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
      Me.columnCallCompleted.ExtendedProperties.Add("IsKey", "false")
      Me.columnCallCompleted.ExtendedProperties.Add("ReadOnly", "false")
      Me.columnCallCompleted.ExtendedProperties.Add("DeklaritType", "boolean")
      Me.columnCallCompleted.ExtendedProperties.Add("Description", "Call Completed")
      Me.columnCallCompleted.ExtendedProperties.Add("Length", "1")
      Me.columnCallCompleted.ExtendedProperties.Add("Decimals", "0")
      Me.columnCallCompleted.ExtendedProperties.Add("IsDomainAttribute", "true")
      Me.columnCallCompleted.ExtendedProperties.Add("DomainType", "BooleanType")
      Me.columnCallCompleted.ExtendedProperties.Add("AllowDBNulls", "false")
      Me.columnCallCompleted.ExtendedProperties.Add("IsInReader", "true")
      Me.columnCallCompleted.ExtendedProperties.Add("Deklarit.Casing", "default")
      Me.columnCallCompleted.ExtendedProperties.Add("Deklarit.IsPassword", "false")
      Me.columnCallCompleted.ExtendedProperties.Add("Deklarit.InternalName", "CallCompleted")
      MyBase.Columns.Add(Me.columnCallCompleted)
      ' Setting the primary key builds the index that FindByCallTransactionID and Rows.Find
      ' search.
      Me.PrimaryKey = New DataColumn() {Me.columnCallTransactionID}
      Me.ExtendedProperties.Add("ParentLvl", "")
      Me.ExtendedProperties.Add("LevelName", "CallTransaction")
      Me.ExtendedProperties.Add("Description", "CallTransaction")
      Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
    End Sub

    ''' <summary>
    ''' Returns a detached row with its auto-increment ID already assigned; the row joins the table
    ''' only through AddCallTransactionRow or Rows.Add.
    ''' </summary>
    Public Function NewCallTransactionRow() As CallTransactionRow
      Dim rowCallTransactionRow As CallTransactionRow = CType(Me.NewRow, CallTransactionRow)
      Return rowCallTransactionRow
    End Function

    ''' <summary>
    ''' Row factory that NewRow and data loading call; every row in this table is therefore a
    ''' CallTransactionRow, so the casts elsewhere hold.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As System.Data.DataRow
      Return New CallTransactionRow(builder)
    End Function

    ''' <summary>
    ''' Tells the base table which row type to use when it creates arrays of rows.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
      Return GetType(CallTransactionRow)
    End Function
  
    ''' <summary>
    ''' Base handling runs first. The typed event then fires only if it has a subscriber;
    ''' CallTransactionRowChangedEvent is the backing field VB generates for the event.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      If (Not (Me.CallTransactionRowChangedEvent) Is Nothing) Then
        RaiseEvent CallTransactionRowChanged(Me, New CallTransactionRowChangeEvent(CType(e.Row, CallTransactionRow), e.Action))
      End If
    End Sub
  
    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (Me.CallTransactionRowChangingEvent) Is Nothing) Then
        RaiseEvent CallTransactionRowChanging(Me, New CallTransactionRowChangeEvent(CType(e.Row, CallTransactionRow), e.Action))
      End If

    End Sub
  
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (Me.CallTransactionRowDeletedEvent) Is Nothing) Then
        RaiseEvent CallTransactionRowDeleted(Me, New CallTransactionRowChangeEvent(CType(e.Row, CallTransactionRow), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Deleting fires before the row is marked deleted, and Deleted fires after; both follow the
    ''' same subscriber check.
    ''' </summary>
    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (Me.CallTransactionRowDeletingEvent) Is Nothing) Then
        RaiseEvent CallTransactionRowDeleting(Me, New CallTransactionRowChangeEvent(CType(e.Row, CallTransactionRow), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Removes the row from the collection outright instead of marking it deleted, so the row
    ''' carries no Deleted state for later change tracking.
    ''' </summary>
    Public Sub RemoveCallTransactionRow(ByVal row As CallTransactionRow)
      Me.Rows.Remove(row)
    End Sub
  
  End Class
  
  ''' <summary>
  ''' Typed row. Each column gets a property and an Is...Null check, and each column except the key
  ''' also gets a Set...Null; all of them go through the owning table's column fields.
  ''' </summary>
  Public Class CallTransactionRow
    Inherits DataRow

    ''' <summary>
    ''' Owning table, cached at construction so the accessors avoid re-casting Me.Table.
    ''' </summary>
    Public tableCallTransaction As CallTransactionDataTable

    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      Me.tableCallTransaction = CType(Me.Table, CallTransactionDataTable)
    End Sub

    Public Property CallTransactionID() As Integer
      Get
        ' This key getter does no DBNull translation; the column is auto-numbered and not
        ' nullable.
        Return CType(Me(Me.tableCallTransaction.CallTransactionIDColumn), Integer)
      End Get
      Set(ByVal Value As Integer)
        Me(Me.tableCallTransaction.CallTransactionIDColumn) = value
      End Set
    End Property

    Public Function IsCallTransactionIDNull() As Boolean
      Return Me.IsNull(Me.tableCallTransaction.CallTransactionIDColumn)
    End Function

    Public Property EmployeeID() As Integer
      Get
        Try
          ' Casting DBNull to Integer throws InvalidCastException, which is rethrown as
          ' StrongTypingException with the original exception inside; call IsEmployeeIDNull first
          ' when the value may be unset.
          Return CType(Me(Me.tableCallTransaction.EmployeeIDColumn), Integer)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value EmployeeID because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As Integer)
        Me(Me.tableCallTransaction.EmployeeIDColumn) = value
      End Set
    End Property

    Public Function IsEmployeeIDNull() As Boolean
      Return Me.IsNull(Me.tableCallTransaction.EmployeeIDColumn)
    End Function

    Public Sub SetEmployeeIDNull()
      ' Stores DBNull in a column that the table declares not nullable.
      Me(Me.tableCallTransaction.EmployeeIDColumn) = Convert.DBNull
    End Sub

    Public Property CompanyContactID() As Integer
      Get
        Try
          ' Same DBNull-to-StrongTypingException translation as EmployeeID.
          Return CType(Me(Me.tableCallTransaction.CompanyContactIDColumn), Integer)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value CompanyContactID because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As Integer)
        Me(Me.tableCallTransaction.CompanyContactIDColumn) = value
      End Set
    End Property

    Public Function IsCompanyContactIDNull() As Boolean
      Return Me.IsNull(Me.tableCallTransaction.CompanyContactIDColumn)
    End Function

    Public Sub SetCompanyContactIDNull()
      Me(Me.tableCallTransaction.CompanyContactIDColumn) = Convert.DBNull
    End Sub

    Public Property CallDate() As Date
      Get
        Try
          ' An unset date is reported through StrongTypingException instead of returning a default
          ' Date.
          Return CType(Me(Me.tableCallTransaction.CallDateColumn), Date)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value CallDate because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As Date)
        Me(Me.tableCallTransaction.CallDateColumn) = value
      End Set
    End Property

    Public Function IsCallDateNull() As Boolean
      Return Me.IsNull(Me.tableCallTransaction.CallDateColumn)
    End Function

    Public Sub SetCallDateNull()
      Me(Me.tableCallTransaction.CallDateColumn) = Convert.DBNull
    End Sub

    Public Property CallNote() As String
      Get
        Try
          ' Converting DBNull to String also throws InvalidCastException, so an unset note raises
          ' StrongTypingException instead of returning Nothing.
          Return CType(Me(Me.tableCallTransaction.CallNoteColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value CallNote because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As String)
        Me(Me.tableCallTransaction.CallNoteColumn) = value
      End Set
    End Property

    Public Function IsCallNoteNull() As Boolean
      Return Me.IsNull(Me.tableCallTransaction.CallNoteColumn)
    End Function

    Public Sub SetCallNoteNull()
      Me(Me.tableCallTransaction.CallNoteColumn) = Convert.DBNull
    End Sub

    Public Property CallOrder() As Boolean
      Get
        Try
          ' An unset flag raises StrongTypingException instead of reading as False.
          Return CType(Me(Me.tableCallTransaction.CallOrderColumn), Boolean)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value CallOrder because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As Boolean)
        Me(Me.tableCallTransaction.CallOrderColumn) = value
      End Set
    End Property

    Public Function IsCallOrderNull() As Boolean
      Return Me.IsNull(Me.tableCallTransaction.CallOrderColumn)
    End Function

    Public Sub SetCallOrderNull()
      Me(Me.tableCallTransaction.CallOrderColumn) = Convert.DBNull
    End Sub

    Public Property CallCompleted() As Boolean
      Get
        Try
          ' Same translation as CallOrder; check IsCallCompletedNull first when the flag may be
          ' unset.
          Return CType(Me(Me.tableCallTransaction.CallCompletedColumn), Boolean)
        Catch e As InvalidCastException
          Throw New StrongTypingException("Cannot get value CallCompleted because it is DBNull.", e)
        End Try
      End Get
      Set(ByVal Value As Boolean)
        Me(Me.tableCallTransaction.CallCompletedColumn) = value
      End Set
    End Property

    Public Function IsCallCompletedNull() As Boolean
      Return Me.IsNull(Me.tableCallTransaction.CallCompletedColumn)
    End Function

    Public Sub SetCallCompletedNull()
      Me(Me.tableCallTransaction.CallCompletedColumn) = Convert.DBNull
    End Sub

  End Class

  ''' <summary>
  ''' Event data for the typed row events: the row concerned and the DataRowAction the base event
  ''' reported, such as Add, Change or Delete.
  ''' </summary>
  Public Class CallTransactionRowChangeEvent
    Inherits EventArgs

    Public eventRow As CallTransactionRow
    Public eventAction As DataRowAction

    Public Sub New(ByVal row As CallTransactionRow, ByVal action As DataRowAction)
      MyBase.New()
      Me.eventRow = row
      Me.eventAction = action
    End Sub

    Public ReadOnly Property Row() As CallTransactionRow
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
  ''' Handler signature shared by all four typed row events.
  ''' </summary>
  Public Delegate Sub CallTransactionRowChangeEventHandler(ByVal sender As Object, ByVal e As CallTransactionRowChangeEvent)

End Class
