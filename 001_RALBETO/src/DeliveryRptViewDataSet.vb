Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' The deserialization constructor below rebuilds the schema from the stored XmlSchema entry before
''' loading rows.
''' </summary>
<Serializable()> _
Public Class DeliveryRptViewDataSet
    Inherits DataSet

    ''' <summary>
    ''' Holds the typed table that is currently in Tables. InitClass sets it for a new dataset, and
    ''' InitVars re-reads it after each path that rebuilds the tables (XML read, deserialization,
    ''' Clone). This way the property does not keep pointing at a table that Reset or the base Clone
    ''' has already removed.
    ''' </summary>
    Private tableDeliveryDetails As DeliveryDetailsDataTable

    ''' <summary>
    ''' The Content setting asks a designer to serialize the members of the returned table, not a
    ''' reference to it.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property DeliveryDetails() As DeliveryDetailsDataTable
        Get
            ' This can be Nothing after a read whose XML held no DeliveryDetails table.
            Return tableDeliveryDetails
        End Get
    End Property

    ''' <summary>
    ''' A new, empty dataset is built through this constructor. The base DataSet.Clone also creates
    ''' its new instance here before it swaps in copied tables. After the constructor returns, the
    ''' dataset holds exactly one DeliveryDetails table with twenty typed columns and no rows.
    ''' </summary>
    Public Sub New()
        ' The base constructor gives the dataset a default name. InitClass then overwrites it, so
        ' the name and namespace that callers see are the ones InitClass sets.
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Supplies the schema that XML serialization reports for this dataset type. It writes the
    ''' instance's current schema into memory and parses it back, so the result follows whatever
    ''' tables and columns the instance holds at that moment. String-valued extended properties on
    ''' the dataset, tables and columns are written into that schema as extra attributes, so they
    ''' travel with it.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The memory stream is the only link between the writer and the reader below. It lives
        ' only for this call and is never written anywhere else.
        Dim stream As New System.IO.MemoryStream()
        ' With Nothing as the encoding argument, XmlTextWriter writes UTF-8.
        WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream at its end. Rewinding to 0 lets the reader see the schema
        ' just written instead of an empty input.
        stream.Position = 0
        ' No validation handler is passed, so XmlSchema.Read throws on a schema error instead of
        ' reporting it. A schema it cannot parse surfaces as an exception from this method.
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' XML serialization calls this to load the dataset from a reader. The XML first goes into a
    ''' separate untyped DataSet, so its schema and data can be looked at before anything is copied
    ''' into this instance.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the current tables first, so reading into an existing instance replaces its
        ' contents instead of adding a second DeliveryDetails table.
        Reset()
        ' Any extra tables in the XML also end up in this dataset, as plain DataTables, because
        ' the Merge below uses MissingSchemaAction.Add. Only a table named DeliveryDetails is
        ' swapped for the typed class.
        Dim ds As New DataSet()
        ' With the default read mode, ReadXml uses an inline schema if the XML has one and reads a
        ' diffgram as such. Otherwise it infers tables and columns from the element structure, so
        ' inferred columns may be typed as String rather than as the typed table's types.
        ds.ReadXml(reader)
        ' This typed table starts with no columns, since this constructor copies table settings
        ' only. It must be in Tables before Merge so the rows land in it rather than in a plain
        ' DataTable of the same name. If the XML has no DeliveryDetails table, none is added and
        ' the DeliveryDetails property returns Nothing.
        If Not (ds.Tables("DeliveryDetails") Is Nothing) Then Tables.Add(New DeliveryDetailsDataTable(ds.Tables("DeliveryDetails")))
        ' The order matters. Dataset-level settings are copied before Merge so the merged data is
        ' read with the same case and culture rules. Merge then fills the typed table added above,
        ' because the names match, and adds the columns it lacks. InitVars runs last because the
        ' columns only exist once Merge has finished.
        DataSetName = ds.DataSetName : Prefix = ds.Prefix : [Namespace] = ds.Namespace : Locale = ds.Locale : CaseSensitive = ds.CaseSensitive : EnforceConstraints = ds.EnforceConstraints : Merge(ds, False, System.Data.MissingSchemaAction.Add) : InitVars()
    End Sub

    ''' <summary>
    ''' Binary deserialization restores a serialized DeliveryRptViewDataSet through this
    ''' constructor. The info bag stores the schema as an XML string and the rows separately, so the
    ''' constructor works in two stages: first the tables, then the data.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' GetValue throws SerializationException if the "XmlSchema" entry is absent. The Else
        ' branch only covers an entry stored as Nothing.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' When a schema string is present, the tables are rebuilt from it rather than from
        ' InitClass. A serialized instance whose layout was changed, for example by added tables,
        ' therefore comes back with that layout.
        If Not (strSchema Is Nothing) Then
            ' As in ReadXmlSerializable, an untyped dataset is used only as a parsing target. No
            ' rows exist yet at this point.
            Dim ds As New DataSet()
            ' ReadXmlSchema creates tables, columns and constraints but loads no data, so every
            ' table here is empty.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' As in ReadXmlSerializable, only the schema is rebuilt here. The typed table must be
            ' added before Merge, and InitVars must run after it, so the column fields bind to the
            ' merged columns.
            If Not (ds.Tables("DeliveryDetails") Is Nothing) Then Tables.Add(New DeliveryDetailsDataTable(ds.Tables("DeliveryDetails")))
            ' The dataset-level settings are taken from the stored schema. A restored instance
            ' therefore keeps the name, namespace, locale and case rule it was serialized with,
            ' rather than the defaults that InitClass would set.
            DataSetName = ds.DataSetName : Prefix = ds.Prefix : [Namespace] = ds.Namespace : Locale = ds.Locale : CaseSensitive = ds.CaseSensitive : EnforceConstraints = ds.EnforceConstraints : Merge(ds, False, System.Data.MissingSchemaAction.Add) : InitVars()
        Else
            ' Without a stored schema, the default layout from InitClass is used, and the rows in
            ' info are read into the standard twenty columns.
            InitClass()
        End If
        ' Rows are restored only after the tables exist, whichever branch built them.
        GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Builds the default layout. It names the dataset, creates the single typed table, binds the
    ''' field to it and records descriptive string entries in ExtendedProperties. The public
    ''' constructor and the schema-less branch of the deserialization constructor are the only
    ''' callers. The XML and schema paths build the table through Merge and InitVars instead.
    ''' </summary>
    Private Sub InitClass()
        ' The table is created and added here, and the field is set in the same step, so
        ' DeliveryDetails is never Nothing after the public constructor.
        DataSetName = "DeliveryRptViewDataSet" : [Namespace] = "http://www.tempuri.org/DeliveryRptView" : tableDeliveryDetails = New DeliveryDetailsDataTable() : Tables.Add(tableDeliveryDetails)
        ' PropertyCollection.Add throws on a key that is already present. InitClass must therefore
        ' run once per instance, and only on a dataset whose ExtendedProperties are still empty.
        Me.ExtendedProperties.Add("DataAdapterName", "DeliveryRptViewDataAdapter") : ExtendedProperties.Add("Deklarit.PermissionBaseId", "2039") : ExtendedProperties.Add("DataSetName", "DeliveryRptViewDataSet") : ExtendedProperties.Add("DataAdapterInterfaceName", "IDeliveryRptViewDataAdapter") : ExtendedProperties.Add("ObjectName", "DeliveryRptView") : ExtendedProperties.Add("ObjectDescription", "DeliveryRptView") : ExtendedProperties.Add("ObjectType", "DataProvider") : ExtendedProperties.Add("ObjectPath", "\DataProviders") : ExtendedProperties.Add("NameSpace", "RALBETO") : ExtendedProperties.Add("DataChangeFrequency", "PrettyOften") : ExtendedProperties.Add("CachePriority", "Medium") : ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    ''' <summary>
    ''' The base Clone copies structure only, so the returned dataset has the same tables and
    ''' columns but no rows.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataSet
        ' The base Clone builds a new instance whose tables are recreated. InitVars re-reads the
        ' table by name so the clone's field points at its own table and not at one that was
        ' replaced.
        Dim cln As DeliveryRptViewDataSet = CType(MyBase.Clone, DeliveryRptViewDataSet) : cln.InitVars() : Return cln
    End Function

    ''' <summary>
    ''' Clone, ReadXmlSerializable and the deserialization constructor call this after they have
    ''' replaced the table object. It rebinds two levels in turn: first the dataset's table field,
    ''' then the table's twenty column fields through the table's own InitVars.
    ''' </summary>
    Friend Sub InitVars()
        ' The lookup is by the literal name "DeliveryDetails". Renaming the table leaves the field
        ' Nothing, and the column fields are then not rebound. A missing table is tolerated here.
        tableDeliveryDetails = CType(Tables("DeliveryDetails"), DeliveryDetailsDataTable) : If Not (tableDeliveryDetails Is Nothing) Then tableDeliveryDetails.InitVars()
    End Sub

    ''' <summary>
    ''' Returning False keeps the designer from writing out the Tables and Relations collections.
    ''' The schema is rebuilt by InitClass instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' InitClass adds no relations, so a new instance's Relations collection is empty. Returning
    ''' False keeps designer code from writing it out.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' This is found by name through the ShouldSerialize&lt;Property&gt; convention. It stops the
    ''' designer from persisting the DeliveryDetails property even though that property is marked to
    ''' serialize its content.
    ''' </summary>
    Private Function ShouldSerializeDeliveryDetails() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Typed table with one column per report field. The column fields are filled only by InitClass
    ''' or InitVars, so every path that builds the columns must end in one of them.
    ''' </summary>
    <Serializable()> _
    Public Class DeliveryDetailsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' The typed row reaches its data only through these fields, via the ...Column properties.
        ''' Indexing a row by a DataColumn object also skips the name lookup that indexing by a
        ''' string would need on each access.
        ''' </summary>
        Private columnDeliveryID As System.Data.DataColumn
        Private columnDeliveryDate As System.Data.DataColumn
        Private columnCarPlate As System.Data.DataColumn
        Private columnEmployeeFirstName As System.Data.DataColumn
        Private columnEmployeeLastName As System.Data.DataColumn
        ''' <summary>
        ''' The only Int16 column. Every other numeric field is Int32.
        ''' </summary>
        Private columnDeliveryPriority As System.Data.DataColumn
        Private columnDeliveryInstructions As System.Data.DataColumn
        Private columnOrderID As System.Data.DataColumn
        Private columnOrderAccountID As System.Data.DataColumn
        Private columnOrderCartonCount As System.Data.DataColumn
        Private columnOrderHookCount As System.Data.DataColumn
        Private columnOrderNo As System.Data.DataColumn
        Private columnOrderInstructions As System.Data.DataColumn
        Private columnOrderNote As System.Data.DataColumn
        Private columnCompanyName As System.Data.DataColumn
        Private columnCompanyAddress As System.Data.DataColumn
        ''' <summary>
        ''' Held as a String column even though the name suggests a count, as InitClass shows.
        ''' </summary>
        Private columnCompanyCreditDays As System.Data.DataColumn
        Private columnSuburbName As System.Data.DataColumn
        Private columnStateName As System.Data.DataColumn
        Private columnSuburbPostcode As System.Data.DataColumn

        ''' <summary>
        ''' Used for a fresh table: by the dataset's InitClass, and by the base DataTable Clone,
        ''' which creates instances through a parameterless constructor. The constructor is Friend,
        ''' so outside code obtains the table only through the dataset.
        ''' </summary>
        Friend Sub New()
            ' "DeliveryDetails" must stay equal to the name InitVars and ReadXmlSerializable look
            ' up.
            MyBase.New("DeliveryDetails")
            ' Unlike the copying constructor, this path creates all twenty columns at once and
            ' binds each field as it goes, so no later InitVars call is needed.
            InitClass()
        End Sub

        ''' <summary>
        ''' Restores a table that was serialized on its own. The columns and rows come from info,
        ''' not from InitClass.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The base constructor restores the columns from info. InitVars then binds the fields
            ' to them, because InitClass is not run on this path.
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Lets a typed table take the place of a plain table read from XML or a stored schema. It
        ''' copies the name and the table-level settings and leaves column creation to the later
        ''' Merge. The source table must belong to a DataSet, because the settings are compared with
        ''' table.DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Taking the source table's name lets Merge match this table by name. Under a
            ' different name, Merge with MissingSchemaAction.Add would add a second, plain table
            ' and leave this one empty.
            MyBase.New(table.TableName)
            ' Settings are copied only when they differ from the source dataset. A value equal to
            ' the dataset's stays inherited rather than being fixed on this table. Locales are
            ' compared by culture name.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then [Namespace] = table.Namespace
            ' No columns are copied here. They arrive later through Merge, and InitVars must run
            ' after that.
            Prefix = table.Prefix : MinimumCapacity = table.MinimumCapacity : DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted until AcceptChanges. It can therefore exceed the
        ''' number of rows a report shows.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each ...Column property returns the DataColumn that InitClass or InitVars bound, or
        ''' Nothing if InitVars found no column of that name. Callers can use these properties for
        ''' row indexing or binding without repeating the column name as a string.
        ''' </summary>
        Public ReadOnly Property DeliveryIDColumn() As System.Data.DataColumn
            Get
                Return columnDeliveryID
            End Get
        End Property

        Public ReadOnly Property DeliveryDateColumn() As System.Data.DataColumn
            Get
                Return columnDeliveryDate
            End Get
        End Property

        Public ReadOnly Property CarPlateColumn() As System.Data.DataColumn
            Get
                Return columnCarPlate
            End Get
        End Property

        Public ReadOnly Property EmployeeFirstNameColumn() As System.Data.DataColumn
            Get
                Return columnEmployeeFirstName
            End Get
        End Property

        Public ReadOnly Property EmployeeLastNameColumn() As System.Data.DataColumn
            Get
                Return columnEmployeeLastName
            End Get
        End Property

        ''' <summary>
        ''' Values read through this column are boxed Int16. Code that compares them with an Integer
        ''' needs a conversion, or the comparison fails as a type mismatch.
        ''' </summary>
        Public ReadOnly Property DeliveryPriorityColumn() As System.Data.DataColumn
            Get
                Return columnDeliveryPriority
            End Get
        End Property

        Public ReadOnly Property DeliveryInstructionsColumn() As System.Data.DataColumn
            Get
                Return columnDeliveryInstructions
            End Get
        End Property

        Public ReadOnly Property OrderIDColumn() As System.Data.DataColumn
            Get
                Return columnOrderID
            End Get
        End Property

        Public ReadOnly Property OrderAccountIDColumn() As System.Data.DataColumn
            Get
                Return columnOrderAccountID
            End Get
        End Property

        Public ReadOnly Property OrderCartonCountColumn() As System.Data.DataColumn
            Get
                Return columnOrderCartonCount
            End Get
        End Property

        Public ReadOnly Property OrderHookCountColumn() As System.Data.DataColumn
            Get
                Return columnOrderHookCount
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn() As System.Data.DataColumn
            Get
                Return columnOrderNo
            End Get
        End Property

        Public ReadOnly Property OrderInstructionsColumn() As System.Data.DataColumn
            Get
                Return columnOrderInstructions
            End Get
        End Property

        Public ReadOnly Property OrderNoteColumn() As System.Data.DataColumn
            Get
                Return columnOrderNote
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As System.Data.DataColumn
            Get
                Return columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyAddressColumn() As System.Data.DataColumn
            Get
                Return columnCompanyAddress
            End Get
        End Property

        Public ReadOnly Property CompanyCreditDaysColumn() As System.Data.DataColumn
            Get
                Return columnCompanyCreditDays
            End Get
        End Property

        Public ReadOnly Property SuburbNameColumn() As System.Data.DataColumn
            Get
                Return columnSuburbName
            End Get
        End Property

        Public ReadOnly Property StateNameColumn() As System.Data.DataColumn
            Get
                Return columnStateName
            End Get
        End Property

        ''' <summary>
        ''' SuburbPostcode is the last column InitClass adds. It is therefore at index 19 of a row's
        ''' ItemArray, and DeliveryID is at index 0.
        ''' </summary>
        Public ReadOnly Property SuburbPostcodeColumn() As System.Data.DataColumn
            Get
                Return columnSuburbPostcode
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As DeliveryDetailsRow
            Get
                ' The cast holds because NewRowFromBuilder makes every row a DeliveryDetailsRow.
                ' An index outside 0 to Count - 1 throws IndexOutOfRangeException.
                Return CType(Me.Rows(index), DeliveryDetailsRow)
            End Get
        End Property

        ''' <summary>
        ''' These are typed counterparts of the base row events. The On... overrides raise them
        ''' after the base events, so handlers receive a DeliveryDetailsRow without casting. A
        ''' handler attached only to the base RowChanged event still sees every change.
        ''' </summary>
        Public Event DeliveryDetailsRowChanged As DeliveryDetailsRowChangeEventHandler
        Public Event DeliveryDetailsRowChanging As DeliveryDetailsRowChangeEventHandler
        Public Event DeliveryDetailsRowDeleted As DeliveryDetailsRowChangeEventHandler
        Public Event DeliveryDetailsRowDeleting As DeliveryDetailsRowChangeEventHandler

        ''' <summary>
        ''' Adds a row built by NewDeliveryDetailsRow and then filled field by field. Rows.Add
        ''' rejects with ArgumentException a row created by another table or one already in this
        ''' table.
        ''' </summary>
        Public Overloads Sub AddDeliveryDetailsRow(ByVal row As DeliveryDetailsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and adds a row in one call, and returns the added row so the caller can
        ''' keep it. The twenty parameters follow the column order of InitClass, so the argument
        ''' list and the ItemArray below must change together with that order.
        ''' </summary>
        Public Overloads Function AddDeliveryDetailsRow( _
                    ByVal deliveryID As Integer, _
                    ByVal deliveryDate As Date, _
                    ByVal carPlate As String, _
                    ByVal employeeFirstName As String, _
                    ByVal employeeLastName As String, _
                    ByVal deliveryPriority As Short, _
                    ByVal deliveryInstructions As String, _
                    ByVal orderID As Integer, _
                    ByVal orderAccountID As String, _
                    ByVal orderCartonCount As Integer, _
                    ByVal orderHookCount As Integer, _
                    ByVal orderNo As String, _
                    ByVal orderInstructions As String, _
                    ByVal orderNote As String, _
                    ByVal companyName As String, _
                    ByVal companyAddress As String, _
                    ByVal companyCreditDays As String, _
                    ByVal suburbName As String, _
                    ByVal stateName As String, _
                    ByVal suburbPostcode As String _
                            ) As DeliveryDetailsRow
            ' NewRow hands out a detached row that NewRowFromBuilder has already typed, so this
            ' cast does not fail.
            Dim rowDeliveryDetailsRow As DeliveryDetailsRow = CType(Me.NewRow, DeliveryDetailsRow)
            ' The array order must match the order in which InitClass adds the columns: DeliveryID
            ' first, SuburbPostcode twentieth. A shifted entry lands in the wrong column or fails
            ' conversion, for example a name string sent into the Int16 priority column. The
            ' Integer, Date and Short parameters cannot carry DBNull. To store a null there, build
            ' the row with NewDeliveryDetailsRow, call the matching Set...Null, and add it with
            ' the other overload.
            rowDeliveryDetailsRow.ItemArray = New Object() {deliveryID, deliveryDate, carPlate, employeeFirstName, employeeLastName, deliveryPriority, deliveryInstructions, orderID, orderAccountID, orderCartonCount, orderHookCount, orderNo, orderInstructions, orderNote, companyName, companyAddress, companyCreditDays, suburbName, stateName, suburbPostcode}
            ' Rows.Add raises RowChanging and RowChanged, and so the typed events. It also applies
            ' the MaxLength checks, so a failing value leaves the row out of the table.
            Me.Rows.Add(rowDeliveryDetailsRow) : Return rowDeliveryDetailsRow
        End Function

        ''' <summary>
        ''' Implementing IEnumerable lets callers loop over the table with For Each. Each item is
        ''' typed Object at compile time, so a loop variable declared As DeliveryDetailsRow converts
        ''' each row, and that conversion holds because NewRowFromBuilder types every row.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' The enumeration also yields rows marked Deleted. Reading a field of such a row
            ' throws DeletedRowInaccessibleException.
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Copies structure only, not rows. The base Clone rebuilds the columns on a new instance,
        ''' so this override has to rebind the clone's column fields by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As DeliveryDetailsDataTable = CType(MyBase.Clone, DeliveryDetailsDataTable) : cln.InitVars() : Return cln
        End Function

        ''' <summary>
        ''' Runs after each path that creates the columns outside InitClass: the serialization
        ''' constructor, Clone, and the dataset's InitVars after Merge.
        ''' </summary>
        Friend Sub InitVars()
            ' Columns are found by name. A name changed in InitClass but not here leaves that
            ' field Nothing, and any accessor that uses it then fails.
            columnDeliveryID = Columns("DeliveryID") : columnDeliveryDate = Columns("DeliveryDate") : columnCarPlate = Columns("CarPlate") : columnEmployeeFirstName = Columns("EmployeeFirstName") : columnEmployeeLastName = Columns("EmployeeLastName") : columnDeliveryPriority = Columns("DeliveryPriority") : columnDeliveryInstructions = Columns("DeliveryInstructions") : columnOrderID = Columns("OrderID") : columnOrderAccountID = Columns("OrderAccountID") : columnOrderCartonCount = Columns("OrderCartonCount") : columnOrderHookCount = Columns("OrderHookCount") : columnOrderNo = Columns("OrderNo") : columnOrderInstructions = Columns("OrderInstructions") : columnOrderNote = Columns("OrderNote") : columnCompanyName = Columns("CompanyName") : columnCompanyAddress = Columns("CompanyAddress") : columnCompanyCreditDays = Columns("CompanyCreditDays") : columnSuburbName = Columns("SuburbName") : columnStateName = Columns("StateName") : columnSuburbPostcode = Columns("SuburbPostcode")
        End Sub

        ''' <summary>
        ''' Creates the twenty columns in the fixed order that AddDeliveryDetailsRow's ItemArray
        ''' relies on, binding each field as it is created. The method is Public, but calling it
        ''' again on a table that already has these columns makes Columns.Add throw
        ''' DuplicateNameException at the first one, DeliveryID.
        ''' </summary>
        Public Sub InitClass()
            ' Every column's DefaultValue is DBNull, so a row from NewRow starts with all fields
            ' null. The "AllowDBNulls", "ReadOnly" and "IsKey" entries are only extended
            ' properties. Each DataColumn keeps AllowDBNull True and ReadOnly False, so the table
            ' itself accepts nulls and writes in every column, including DeliveryID and OrderID.
            columnDeliveryID = New System.Data.DataColumn("DeliveryID", GetType(System.Int32), "", System.Data.MappingType.Element) : columnDeliveryID.Caption = "Delivery ID" : columnDeliveryID.DefaultValue = System.Convert.DBNull : columnDeliveryID.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnDeliveryID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnDeliveryID.ExtendedProperties.Add("IsKey", "false") : columnDeliveryID.ExtendedProperties.Add("ReadOnly", "true") : columnDeliveryID.ExtendedProperties.Add("DeklaritType", "int") : columnDeliveryID.ExtendedProperties.Add("Description", "Delivery ID") : columnDeliveryID.ExtendedProperties.Add("Length", "5") : columnDeliveryID.ExtendedProperties.Add("Decimals", "0") : columnDeliveryID.ExtendedProperties.Add("IsDomainAttribute", "true") : columnDeliveryID.ExtendedProperties.Add("DomainType", "AutoIDType") : columnDeliveryID.ExtendedProperties.Add("AllowDBNulls", "false") : columnDeliveryID.ExtendedProperties.Add("IsInReader", "true") : columnDeliveryID.ExtendedProperties.Add("Deklarit.Casing", "default") : columnDeliveryID.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnDeliveryID.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryID") : Columns.Add(columnDeliveryID)
            ' DeliveryDate uses DateTime storage, so the full date and time value is kept. The
            ' "Length" entry only describes the field and cuts nothing off.
            columnDeliveryDate = New System.Data.DataColumn("DeliveryDate", GetType(System.DateTime), "", System.Data.MappingType.Element) : columnDeliveryDate.Caption = "Delivery Date" : columnDeliveryDate.DefaultValue = System.Convert.DBNull : columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnDeliveryDate.ExtendedProperties.Add("IsKey", "false") : columnDeliveryDate.ExtendedProperties.Add("ReadOnly", "true") : columnDeliveryDate.ExtendedProperties.Add("DeklaritType", "date") : columnDeliveryDate.ExtendedProperties.Add("Description", "Delivery Date") : columnDeliveryDate.ExtendedProperties.Add("Length", "8") : columnDeliveryDate.ExtendedProperties.Add("Decimals", "0") : columnDeliveryDate.ExtendedProperties.Add("AllowDBNulls", "true") : columnDeliveryDate.ExtendedProperties.Add("IsInReader", "true") : columnDeliveryDate.ExtendedProperties.Add("Deklarit.Casing", "default") : columnDeliveryDate.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnDeliveryDate.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryDate") : Columns.Add(columnDeliveryDate)
            ' CarPlate has MaxLength 50. Both the setter and the ItemArray path in
            ' AddDeliveryDetailsRow reject a 51-character plate with ArgumentException.
            columnCarPlate = New System.Data.DataColumn("CarPlate", GetType(System.String), "", System.Data.MappingType.Element) : columnCarPlate.Caption = "Car Plate" : columnCarPlate.MaxLength = 50 : columnCarPlate.DefaultValue = System.Convert.DBNull : columnCarPlate.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnCarPlate.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnCarPlate.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnCarPlate.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnCarPlate.ExtendedProperties.Add("IsKey", "false") : columnCarPlate.ExtendedProperties.Add("ReadOnly", "true") : columnCarPlate.ExtendedProperties.Add("DeklaritType", "svchar") : columnCarPlate.ExtendedProperties.Add("Description", "Car Plate") : columnCarPlate.ExtendedProperties.Add("Length", "50") : columnCarPlate.ExtendedProperties.Add("Decimals", "0") : columnCarPlate.ExtendedProperties.Add("IsDomainAttribute", "true") : columnCarPlate.ExtendedProperties.Add("DomainType", "NameType") : columnCarPlate.ExtendedProperties.Add("AllowDBNulls", "true") : columnCarPlate.ExtendedProperties.Add("IsInReader", "true") : columnCarPlate.ExtendedProperties.Add("Deklarit.Casing", "default") : columnCarPlate.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnCarPlate.ExtendedProperties.Add("Deklarit.InternalName", "CarPlate") : Columns.Add(columnCarPlate)
            ' Caption is the header text that data-bound grids show for the column. The column
            ' name stays the key that InitVars looks up, and, with MappingType.Element, it is also
            ' the XML element name written for each value.
            columnEmployeeFirstName = New System.Data.DataColumn("EmployeeFirstName", GetType(System.String), "", System.Data.MappingType.Element) : columnEmployeeFirstName.Caption = "Employee First Name" : columnEmployeeFirstName.MaxLength = 50 : columnEmployeeFirstName.DefaultValue = System.Convert.DBNull : columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnEmployeeFirstName.ExtendedProperties.Add("IsKey", "false") : columnEmployeeFirstName.ExtendedProperties.Add("ReadOnly", "true") : columnEmployeeFirstName.ExtendedProperties.Add("DeklaritType", "svchar") : columnEmployeeFirstName.ExtendedProperties.Add("Description", "Employee First Name") : columnEmployeeFirstName.ExtendedProperties.Add("Length", "50") : columnEmployeeFirstName.ExtendedProperties.Add("Decimals", "0") : columnEmployeeFirstName.ExtendedProperties.Add("IsDomainAttribute", "true") : columnEmployeeFirstName.ExtendedProperties.Add("DomainType", "NameType") : columnEmployeeFirstName.ExtendedProperties.Add("AllowDBNulls", "true") : columnEmployeeFirstName.ExtendedProperties.Add("IsInReader", "true") : columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.Casing", "default") : columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnEmployeeFirstName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeFirstName") : Columns.Add(columnEmployeeFirstName)
            ' EmployeeLastName is limited to 50 characters like the first name. An empty string is
            ' accepted and counts as a value, not as DBNull, so IsEmployeeLastNameNull returns
            ' False for it.
            columnEmployeeLastName = New System.Data.DataColumn("EmployeeLastName", GetType(System.String), "", System.Data.MappingType.Element) : columnEmployeeLastName.Caption = "Employee Last Name" : columnEmployeeLastName.MaxLength = 50 : columnEmployeeLastName.DefaultValue = System.Convert.DBNull : columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnEmployeeLastName.ExtendedProperties.Add("IsKey", "false") : columnEmployeeLastName.ExtendedProperties.Add("ReadOnly", "true") : columnEmployeeLastName.ExtendedProperties.Add("DeklaritType", "svchar") : columnEmployeeLastName.ExtendedProperties.Add("Description", "Employee Last Name") : columnEmployeeLastName.ExtendedProperties.Add("Length", "50") : columnEmployeeLastName.ExtendedProperties.Add("Decimals", "0") : columnEmployeeLastName.ExtendedProperties.Add("IsDomainAttribute", "true") : columnEmployeeLastName.ExtendedProperties.Add("DomainType", "NameType") : columnEmployeeLastName.ExtendedProperties.Add("AllowDBNulls", "true") : columnEmployeeLastName.ExtendedProperties.Add("IsInReader", "true") : columnEmployeeLastName.ExtendedProperties.Add("Deklarit.Casing", "default") : columnEmployeeLastName.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnEmployeeLastName.ExtendedProperties.Add("Deklarit.InternalName", "EmployeeLastName") : Columns.Add(columnEmployeeLastName)
            ' DeliveryPriority is marked "IsKey" true, but the table sets no PrimaryKey and no
            ' unique constraint, so rows with equal priorities are all accepted. The column is
            ' Int16, so values outside -32768 to 32767 cannot be stored.
            columnDeliveryPriority = New System.Data.DataColumn("DeliveryPriority", GetType(System.Int16), "", System.Data.MappingType.Element) : columnDeliveryPriority.Caption = "Delivery Priority" : columnDeliveryPriority.DefaultValue = System.Convert.DBNull : columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnDeliveryPriority.ExtendedProperties.Add("IsKey", "true") : columnDeliveryPriority.ExtendedProperties.Add("ReadOnly", "true") : columnDeliveryPriority.ExtendedProperties.Add("DeklaritType", "int") : columnDeliveryPriority.ExtendedProperties.Add("Description", "Delivery Priority") : columnDeliveryPriority.ExtendedProperties.Add("Length", "2") : columnDeliveryPriority.ExtendedProperties.Add("Decimals", "0") : columnDeliveryPriority.ExtendedProperties.Add("AllowDBNulls", "false") : columnDeliveryPriority.ExtendedProperties.Add("IsInReader", "true") : columnDeliveryPriority.ExtendedProperties.Add("Deklarit.Casing", "default") : columnDeliveryPriority.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnDeliveryPriority.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryPriority") : Columns.Add(columnDeliveryPriority)
            ' Only columns given MaxLength have their length enforced. The "Length" entry is
            ' metadata only. DeliveryInstructions, OrderInstructions and OrderNote carry "500"
            ' with no MaxLength, so longer text is stored as is.
            columnDeliveryInstructions = New System.Data.DataColumn("DeliveryInstructions", GetType(System.String), "", System.Data.MappingType.Element) : columnDeliveryInstructions.Caption = "Delivery Instructions" : columnDeliveryInstructions.DefaultValue = System.Convert.DBNull : columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnDeliveryInstructions.ExtendedProperties.Add("IsKey", "false") : columnDeliveryInstructions.ExtendedProperties.Add("ReadOnly", "true") : columnDeliveryInstructions.ExtendedProperties.Add("DeklaritType", "svchar") : columnDeliveryInstructions.ExtendedProperties.Add("Description", "Delivery Instructions") : columnDeliveryInstructions.ExtendedProperties.Add("Length", "500") : columnDeliveryInstructions.ExtendedProperties.Add("Decimals", "0") : columnDeliveryInstructions.ExtendedProperties.Add("IsDomainAttribute", "true") : columnDeliveryInstructions.ExtendedProperties.Add("DomainType", "NoteType") : columnDeliveryInstructions.ExtendedProperties.Add("AllowDBNulls", "false") : columnDeliveryInstructions.ExtendedProperties.Add("IsInReader", "true") : columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.Casing", "default") : columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnDeliveryInstructions.ExtendedProperties.Add("Deklarit.InternalName", "DeliveryInstructions") : Columns.Add(columnDeliveryInstructions)
            ' OrderID is a plain Int32 column with AutoIncrement left off. Each row must therefore
            ' receive its value explicitly, and a row from NewRow leaves it DBNull until it is
            ' set. The "AutoIDType" entry does not change that.
            columnOrderID = New System.Data.DataColumn("OrderID", GetType(System.Int32), "", System.Data.MappingType.Element) : columnOrderID.Caption = "Order ID" : columnOrderID.DefaultValue = System.Convert.DBNull : columnOrderID.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnOrderID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnOrderID.ExtendedProperties.Add("IsKey", "false") : columnOrderID.ExtendedProperties.Add("ReadOnly", "true") : columnOrderID.ExtendedProperties.Add("DeklaritType", "int") : columnOrderID.ExtendedProperties.Add("Description", "Order ID") : columnOrderID.ExtendedProperties.Add("Length", "5") : columnOrderID.ExtendedProperties.Add("Decimals", "0") : columnOrderID.ExtendedProperties.Add("IsDomainAttribute", "true") : columnOrderID.ExtendedProperties.Add("DomainType", "AutoIDType") : columnOrderID.ExtendedProperties.Add("AllowDBNulls", "false") : columnOrderID.ExtendedProperties.Add("IsInReader", "true") : columnOrderID.ExtendedProperties.Add("Deklarit.Casing", "default") : columnOrderID.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnOrderID.ExtendedProperties.Add("Deklarit.InternalName", "OrderID") : Columns.Add(columnOrderID)
            ' OrderAccountID is stored as text, not as a number, with MaxLength 50. An account id
            ' such as "007" therefore keeps its leading zeros.
            columnOrderAccountID = New System.Data.DataColumn("OrderAccountID", GetType(System.String), "", System.Data.MappingType.Element) : columnOrderAccountID.Caption = "Order Account ID" : columnOrderAccountID.MaxLength = 50 : columnOrderAccountID.DefaultValue = System.Convert.DBNull : columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnOrderAccountID.ExtendedProperties.Add("IsKey", "false") : columnOrderAccountID.ExtendedProperties.Add("ReadOnly", "true") : columnOrderAccountID.ExtendedProperties.Add("DeklaritType", "svchar") : columnOrderAccountID.ExtendedProperties.Add("Description", "Order Account ID") : columnOrderAccountID.ExtendedProperties.Add("Length", "50") : columnOrderAccountID.ExtendedProperties.Add("Decimals", "0") : columnOrderAccountID.ExtendedProperties.Add("AllowDBNulls", "true") : columnOrderAccountID.ExtendedProperties.Add("IsInReader", "true") : columnOrderAccountID.ExtendedProperties.Add("Deklarit.Casing", "default") : columnOrderAccountID.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnOrderAccountID.ExtendedProperties.Add("Deklarit.InternalName", "OrderAccountID") : Columns.Add(columnOrderAccountID)
            ' Counts have no check beyond the Int32 type, so a negative count such as -3 is stored
            ' as given.
            columnOrderCartonCount = New System.Data.DataColumn("OrderCartonCount", GetType(System.Int32), "", System.Data.MappingType.Element) : columnOrderCartonCount.Caption = "Order Carton Count" : columnOrderCartonCount.DefaultValue = System.Convert.DBNull : columnOrderCartonCount.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnOrderCartonCount.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnOrderCartonCount.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnOrderCartonCount.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnOrderCartonCount.ExtendedProperties.Add("IsKey", "false") : columnOrderCartonCount.ExtendedProperties.Add("ReadOnly", "true") : columnOrderCartonCount.ExtendedProperties.Add("DeklaritType", "int") : columnOrderCartonCount.ExtendedProperties.Add("Description", "Order Carton Count") : columnOrderCartonCount.ExtendedProperties.Add("Length", "5") : columnOrderCartonCount.ExtendedProperties.Add("Decimals", "0") : columnOrderCartonCount.ExtendedProperties.Add("AllowDBNulls", "true") : columnOrderCartonCount.ExtendedProperties.Add("IsInReader", "true") : columnOrderCartonCount.ExtendedProperties.Add("Deklarit.Casing", "default") : columnOrderCartonCount.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnOrderCartonCount.ExtendedProperties.Add("Deklarit.InternalName", "OrderCartonCount") : Columns.Add(columnOrderCartonCount)
            ' OrderHookCount follows the same rule as the carton count. A row added from
            ' NewDeliveryDetailsRow without this field set reads back as null, not as 0.
            columnOrderHookCount = New System.Data.DataColumn("OrderHookCount", GetType(System.Int32), "", System.Data.MappingType.Element) : columnOrderHookCount.Caption = "Order Hook Count" : columnOrderHookCount.DefaultValue = System.Convert.DBNull : columnOrderHookCount.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnOrderHookCount.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnOrderHookCount.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnOrderHookCount.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnOrderHookCount.ExtendedProperties.Add("IsKey", "false") : columnOrderHookCount.ExtendedProperties.Add("ReadOnly", "true") : columnOrderHookCount.ExtendedProperties.Add("DeklaritType", "int") : columnOrderHookCount.ExtendedProperties.Add("Description", "Order Hook Count") : columnOrderHookCount.ExtendedProperties.Add("Length", "5") : columnOrderHookCount.ExtendedProperties.Add("Decimals", "0") : columnOrderHookCount.ExtendedProperties.Add("AllowDBNulls", "true") : columnOrderHookCount.ExtendedProperties.Add("IsInReader", "true") : columnOrderHookCount.ExtendedProperties.Add("Deklarit.Casing", "default") : columnOrderHookCount.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnOrderHookCount.ExtendedProperties.Add("Deklarit.InternalName", "OrderHookCount") : Columns.Add(columnOrderHookCount)
            ' MaxLength 24 is checked on every assignment. For example, a 25-character order
            ' number throws ArgumentException when set or passed to AddDeliveryDetailsRow.
            columnOrderNo = New System.Data.DataColumn("OrderNo", GetType(System.String), "", System.Data.MappingType.Element) : columnOrderNo.Caption = "Order No" : columnOrderNo.MaxLength = 24 : columnOrderNo.DefaultValue = System.Convert.DBNull : columnOrderNo.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnOrderNo.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnOrderNo.ExtendedProperties.Add("IsKey", "false") : columnOrderNo.ExtendedProperties.Add("ReadOnly", "true") : columnOrderNo.ExtendedProperties.Add("DeklaritType", "svchar") : columnOrderNo.ExtendedProperties.Add("Description", "Order No") : columnOrderNo.ExtendedProperties.Add("Length", "24") : columnOrderNo.ExtendedProperties.Add("Decimals", "0") : columnOrderNo.ExtendedProperties.Add("IsDomainAttribute", "true") : columnOrderNo.ExtendedProperties.Add("DomainType", "OrderNoType") : columnOrderNo.ExtendedProperties.Add("AllowDBNulls", "true") : columnOrderNo.ExtendedProperties.Add("IsInReader", "true") : columnOrderNo.ExtendedProperties.Add("Deklarit.Casing", "default") : columnOrderNo.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnOrderNo.ExtendedProperties.Add("Deklarit.InternalName", "OrderNo") : Columns.Add(columnOrderNo)
            columnOrderInstructions = New System.Data.DataColumn("OrderInstructions", GetType(System.String), "", System.Data.MappingType.Element) : columnOrderInstructions.Caption = "Order Instructions" : columnOrderInstructions.DefaultValue = System.Convert.DBNull : columnOrderInstructions.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnOrderInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnOrderInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnOrderInstructions.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnOrderInstructions.ExtendedProperties.Add("IsKey", "false") : columnOrderInstructions.ExtendedProperties.Add("ReadOnly", "true") : columnOrderInstructions.ExtendedProperties.Add("DeklaritType", "svchar") : columnOrderInstructions.ExtendedProperties.Add("Description", "Order Instructions") : columnOrderInstructions.ExtendedProperties.Add("Length", "500") : columnOrderInstructions.ExtendedProperties.Add("Decimals", "0") : columnOrderInstructions.ExtendedProperties.Add("IsDomainAttribute", "true") : columnOrderInstructions.ExtendedProperties.Add("DomainType", "NoteType") : columnOrderInstructions.ExtendedProperties.Add("AllowDBNulls", "true") : columnOrderInstructions.ExtendedProperties.Add("IsInReader", "true") : columnOrderInstructions.ExtendedProperties.Add("Deklarit.Casing", "default") : columnOrderInstructions.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnOrderInstructions.ExtendedProperties.Add("Deklarit.InternalName", "OrderInstructions") : Columns.Add(columnOrderInstructions)
            columnOrderNote = New System.Data.DataColumn("OrderNote", GetType(System.String), "", System.Data.MappingType.Element) : columnOrderNote.Caption = "Order Note" : columnOrderNote.DefaultValue = System.Convert.DBNull : columnOrderNote.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnOrderNote.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnOrderNote.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnOrderNote.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnOrderNote.ExtendedProperties.Add("IsKey", "false") : columnOrderNote.ExtendedProperties.Add("ReadOnly", "true") : columnOrderNote.ExtendedProperties.Add("DeklaritType", "svchar") : columnOrderNote.ExtendedProperties.Add("Description", "Order Note") : columnOrderNote.ExtendedProperties.Add("Length", "500") : columnOrderNote.ExtendedProperties.Add("Decimals", "0") : columnOrderNote.ExtendedProperties.Add("IsDomainAttribute", "true") : columnOrderNote.ExtendedProperties.Add("DomainType", "NoteType") : columnOrderNote.ExtendedProperties.Add("AllowDBNulls", "true") : columnOrderNote.ExtendedProperties.Add("IsInReader", "true") : columnOrderNote.ExtendedProperties.Add("Deklarit.Casing", "default") : columnOrderNote.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnOrderNote.ExtendedProperties.Add("Deklarit.InternalName", "OrderNote") : Columns.Add(columnOrderNote)
            ' CompanyName is limited to 50 characters, the same as the other name-like columns.
            columnCompanyName = New System.Data.DataColumn("CompanyName", GetType(System.String), "", System.Data.MappingType.Element) : columnCompanyName.Caption = "Company Name" : columnCompanyName.MaxLength = 50 : columnCompanyName.DefaultValue = System.Convert.DBNull : columnCompanyName.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnCompanyName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnCompanyName.ExtendedProperties.Add("IsKey", "false") : columnCompanyName.ExtendedProperties.Add("ReadOnly", "true") : columnCompanyName.ExtendedProperties.Add("DeklaritType", "svchar") : columnCompanyName.ExtendedProperties.Add("Description", "Company Name") : columnCompanyName.ExtendedProperties.Add("Length", "50") : columnCompanyName.ExtendedProperties.Add("Decimals", "0") : columnCompanyName.ExtendedProperties.Add("AllowDBNulls", "true") : columnCompanyName.ExtendedProperties.Add("IsInReader", "true") : columnCompanyName.ExtendedProperties.Add("Deklarit.Casing", "default") : columnCompanyName.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnCompanyName.ExtendedProperties.Add("Deklarit.InternalName", "CompanyName") : Columns.Add(columnCompanyName)
            ' CompanyAddress has MaxLength 200, the widest limit in the table. A 201-character
            ' address is refused with ArgumentException.
            columnCompanyAddress = New System.Data.DataColumn("CompanyAddress", GetType(System.String), "", System.Data.MappingType.Element) : columnCompanyAddress.Caption = "Company Address" : columnCompanyAddress.MaxLength = 200 : columnCompanyAddress.DefaultValue = System.Convert.DBNull : columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnCompanyAddress.ExtendedProperties.Add("IsKey", "false") : columnCompanyAddress.ExtendedProperties.Add("ReadOnly", "true") : columnCompanyAddress.ExtendedProperties.Add("DeklaritType", "svchar") : columnCompanyAddress.ExtendedProperties.Add("Description", "Company Address") : columnCompanyAddress.ExtendedProperties.Add("Length", "200") : columnCompanyAddress.ExtendedProperties.Add("Decimals", "0") : columnCompanyAddress.ExtendedProperties.Add("AllowDBNulls", "true") : columnCompanyAddress.ExtendedProperties.Add("IsInReader", "true") : columnCompanyAddress.ExtendedProperties.Add("Deklarit.Casing", "default") : columnCompanyAddress.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnCompanyAddress.ExtendedProperties.Add("Deklarit.InternalName", "CompanyAddress") : Columns.Add(columnCompanyAddress)
            ' Credit days is held as a string of up to 50 characters, not a number, so any
            ' arithmetic on it needs a parse by the caller.
            columnCompanyCreditDays = New System.Data.DataColumn("CompanyCreditDays", GetType(System.String), "", System.Data.MappingType.Element) : columnCompanyCreditDays.Caption = "Company Credit Days" : columnCompanyCreditDays.MaxLength = 50 : columnCompanyCreditDays.DefaultValue = System.Convert.DBNull : columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnCompanyCreditDays.ExtendedProperties.Add("IsKey", "false") : columnCompanyCreditDays.ExtendedProperties.Add("ReadOnly", "true") : columnCompanyCreditDays.ExtendedProperties.Add("DeklaritType", "svchar") : columnCompanyCreditDays.ExtendedProperties.Add("Description", "Company Credit Days") : columnCompanyCreditDays.ExtendedProperties.Add("Length", "50") : columnCompanyCreditDays.ExtendedProperties.Add("Decimals", "0") : columnCompanyCreditDays.ExtendedProperties.Add("AllowDBNulls", "true") : columnCompanyCreditDays.ExtendedProperties.Add("IsInReader", "true") : columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.Casing", "default") : columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnCompanyCreditDays.ExtendedProperties.Add("Deklarit.InternalName", "CompanyCreditDays") : Columns.Add(columnCompanyCreditDays)
            ' SuburbName is limited to 50 characters.
            columnSuburbName = New System.Data.DataColumn("SuburbName", GetType(System.String), "", System.Data.MappingType.Element) : columnSuburbName.Caption = "Suburb Name" : columnSuburbName.MaxLength = 50 : columnSuburbName.DefaultValue = System.Convert.DBNull : columnSuburbName.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnSuburbName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnSuburbName.ExtendedProperties.Add("IsKey", "false") : columnSuburbName.ExtendedProperties.Add("ReadOnly", "true") : columnSuburbName.ExtendedProperties.Add("DeklaritType", "svchar") : columnSuburbName.ExtendedProperties.Add("Description", "Suburb Name") : columnSuburbName.ExtendedProperties.Add("Length", "50") : columnSuburbName.ExtendedProperties.Add("Decimals", "0") : columnSuburbName.ExtendedProperties.Add("IsDomainAttribute", "true") : columnSuburbName.ExtendedProperties.Add("DomainType", "NameType") : columnSuburbName.ExtendedProperties.Add("AllowDBNulls", "true") : columnSuburbName.ExtendedProperties.Add("IsInReader", "true") : columnSuburbName.ExtendedProperties.Add("Deklarit.Casing", "default") : columnSuburbName.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnSuburbName.ExtendedProperties.Add("Deklarit.InternalName", "SuburbName") : Columns.Add(columnSuburbName)
            ' StateName holds the state as text of up to 50 characters.
            columnStateName = New System.Data.DataColumn("StateName", GetType(System.String), "", System.Data.MappingType.Element) : columnStateName.Caption = "State Name" : columnStateName.MaxLength = 50 : columnStateName.DefaultValue = System.Convert.DBNull : columnStateName.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnStateName.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnStateName.ExtendedProperties.Add("IsKey", "false") : columnStateName.ExtendedProperties.Add("ReadOnly", "true") : columnStateName.ExtendedProperties.Add("DeklaritType", "svchar") : columnStateName.ExtendedProperties.Add("Description", "State Name") : columnStateName.ExtendedProperties.Add("Length", "50") : columnStateName.ExtendedProperties.Add("Decimals", "0") : columnStateName.ExtendedProperties.Add("IsDomainAttribute", "true") : columnStateName.ExtendedProperties.Add("DomainType", "NameType") : columnStateName.ExtendedProperties.Add("AllowDBNulls", "true") : columnStateName.ExtendedProperties.Add("IsInReader", "true") : columnStateName.ExtendedProperties.Add("Deklarit.Casing", "default") : columnStateName.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnStateName.ExtendedProperties.Add("Deklarit.InternalName", "StateName") : Columns.Add(columnStateName)
            ' SuburbPostcode has MaxLength 10 and is kept as text, so a postcode such as "0800"
            ' stays four characters with its leading zero. An 11-character value is refused.
            columnSuburbPostcode = New System.Data.DataColumn("SuburbPostcode", GetType(System.String), "", System.Data.MappingType.Element) : columnSuburbPostcode.Caption = "Suburb Postcode" : columnSuburbPostcode.MaxLength = 10 : columnSuburbPostcode.DefaultValue = System.Convert.DBNull : columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsDescription", "false") : columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true") : columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true") : columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsVisibleOnProvider", "True") : columnSuburbPostcode.ExtendedProperties.Add("IsKey", "false") : columnSuburbPostcode.ExtendedProperties.Add("ReadOnly", "true") : columnSuburbPostcode.ExtendedProperties.Add("DeklaritType", "svchar") : columnSuburbPostcode.ExtendedProperties.Add("Description", "Suburb Postcode") : columnSuburbPostcode.ExtendedProperties.Add("Length", "10") : columnSuburbPostcode.ExtendedProperties.Add("Decimals", "0") : columnSuburbPostcode.ExtendedProperties.Add("AllowDBNulls", "true") : columnSuburbPostcode.ExtendedProperties.Add("IsInReader", "true") : columnSuburbPostcode.ExtendedProperties.Add("Deklarit.Casing", "default") : columnSuburbPostcode.ExtendedProperties.Add("Deklarit.IsPassword", "false") : columnSuburbPostcode.ExtendedProperties.Add("Deklarit.InternalName", "SuburbPostcode") : Columns.Add(columnSuburbPostcode)
            ' Table-level metadata only. It does not affect how rows are stored or checked.
            ExtendedProperties.Add("ParentLvl", "") : Me.ExtendedProperties.Add("Description", "DeliveryDetails")
        End Sub

        ''' <summary>
        ''' Use this instead of the long AddDeliveryDetailsRow overload when some fields must stay
        ''' DBNull or are set one at a time. The row joins the table only when it is passed to the
        ''' other overload.
        ''' </summary>
        Public Function NewDeliveryDetailsRow() As DeliveryDetailsRow
            ' The row is detached until passed to AddDeliveryDetailsRow. All its fields are DBNull
            ' until set.
            Dim rowDeliveryDetailsRow As DeliveryDetailsRow = CType(Me.NewRow, DeliveryDetailsRow)
            Return rowDeliveryDetailsRow
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row the table creates comes from here. The casts in Item,
            ' AddDeliveryDetailsRow and the row event overrides depend on it.
            Return New DeliveryDetailsRow(builder)
        End Function

        ''' <summary>
        ''' The base table uses this type when it creates row arrays, for example the result of
        ''' Select. Those arrays can therefore be cast to DeliveryDetailsRow().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(DeliveryDetailsRow)
        End Function

        ''' <summary>
        ''' Raised after a row is added, changed, committed or rolled back. e.Action tells which of
        ''' these happened.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base handlers run first, and the typed event follows with the same row and
            ' action.
            MyBase.OnRowChanged(e)
            ' RaiseEvent does nothing when no handler is attached, so the only cost in that case
            ' is the event object.
            RaiseEvent DeliveryDetailsRowChanged(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Because this runs before the change is applied, an exception thrown by a handler of
            ' DeliveryDetailsRowChanging cancels the change.
            MyBase.OnRowChanging(e)
            RaiseEvent DeliveryDetailsRowChanging(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
        End Sub

        ''' <summary>
        ''' Raised after a delete. For a row that is now marked Deleted, the typed getters throw
        ''' DeletedRowInaccessibleException, because they read the current version and catch only
        ''' InvalidCastException.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent DeliveryDetailsRowDeleted(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Likewise, an exception thrown by a handler of DeliveryDetailsRowDeleting stops the
            ' delete.
            MyBase.OnRowDeleting(e)
            RaiseEvent DeliveryDetailsRowDeleting(Me, New DeliveryDetailsRowChangeEvent(CType(e.Row, DeliveryDetailsRow), e.Action))
        End Sub

        Public Sub RemoveDeliveryDetailsRow(ByVal row As DeliveryDetailsRow)
            ' Rows.Remove takes the row out at once instead of marking it Deleted. No deleted
            ' version is kept for a later update, though the deleting and deleted events still
            ' fire.
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed access to one report row. Each getter throws StrongTypingException when the field is
    ''' DBNull, so nullable fields should be checked with the matching Is...Null first.
    ''' </summary>
    Public Class DeliveryDetailsRow
        Inherits DataRow

        ''' <summary>
        ''' Holds the owning table, which every getter and setter reads to find its column. It is
        ''' set once, so the row keeps this reference even after it leaves the table.
        ''' </summary>
        Private tableDeliveryDetails As DeliveryDetailsDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            ' The builder ties the row to the table that called NewRow. That is why rows come only
            ' from NewRow on this table and are always typed.
            MyBase.New(rb)
            ' The owning table is cached once. Its column fields must already be bound when a
            ' getter or setter runs, or the lookup uses a Nothing column.
            tableDeliveryDetails = CType(Me.Table, DeliveryDetailsDataTable)
        End Sub

        ''' <summary>
        ''' Reading a DBNull field throws instead of returning 0. A fresh row's DeliveryID must
        ''' therefore be set first, or checked with IsDeliveryIDNull before it is read.
        ''' </summary>
        Public Property DeliveryID() As Integer
            Get
                Try
                    ' Converting DBNull to Integer raises InvalidCastException, which is wrapped
                    ' here with the field name. Every getter below follows the same pattern.
                    Return CType(Me(tableDeliveryDetails.DeliveryIDColumn), Integer)
                Catch e As InvalidCastException
                    ' The caught InvalidCastException is kept as the inner exception, so the
                    ' failed conversion is still visible when debugging.
                    Throw New StrongTypingException("Cannot get value DeliveryID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                ' Setters go through the DataRow indexer, so the column's MaxLength check and the
                ' table's change events apply.
                Me(tableDeliveryDetails.DeliveryIDColumn) = value
            End Set
        End Property

        Public Function IsDeliveryIDNull() As Boolean
            ' IsNull compares the stored value with DBNull. It is the check to make before calling
            ' the getter, and it is the only way to tell a missing value apart from a stored one.
            Return Me.IsNull(tableDeliveryDetails.DeliveryIDColumn)
        End Function

        Public Sub SetDeliveryIDNull()
            ' DBNull is the column default, so this returns the field to the state of a fresh row.
            Me(tableDeliveryDetails.DeliveryIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The getter unboxes the stored DateTime. Date and DateTime are the same type in Visual
        ''' Basic, so the value is not changed on the way out.
        ''' </summary>
        Public Property DeliveryDate() As Date
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.DeliveryDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(tableDeliveryDetails.DeliveryDateColumn) = value
            End Set
        End Property

        Public Function IsDeliveryDateNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.DeliveryDateColumn)
        End Function

        Public Sub SetDeliveryDateNull()
            Me(tableDeliveryDetails.DeliveryDateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' For string columns, converting DBNull to String also raises InvalidCastException and is
        ''' reported in the same way. An empty string comes back as is, because it is a value and
        ''' not a null.
        ''' </summary>
        Public Property CarPlate() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.CarPlateColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CarPlate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Setting a field on a row that is in the table and not inside BeginEdit raises
                ' the changing and changed events right away, with the Change action.
                Me(tableDeliveryDetails.CarPlateColumn) = value
            End Set
        End Property

        Public Function IsCarPlateNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.CarPlateColumn)
        End Function

        Public Sub SetCarPlateNull()
            Me(tableDeliveryDetails.CarPlateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The name comes back exactly as stored. Nothing is trimmed or changed in case.
        ''' </summary>
        Public Property EmployeeFirstName() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.EmployeeFirstNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeFirstName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.EmployeeFirstNameColumn) = value
            End Set
        End Property

        Public Function IsEmployeeFirstNameNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.EmployeeFirstNameColumn)
        End Function

        Public Sub SetEmployeeFirstNameNull()
            Me(tableDeliveryDetails.EmployeeFirstNameColumn) = System.Convert.DBNull
        End Sub

        Public Property EmployeeLastName() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.EmployeeLastNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeeLastName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.EmployeeLastNameColumn) = value
            End Set
        End Property

        Public Function IsEmployeeLastNameNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.EmployeeLastNameColumn)
        End Function

        Public Sub SetEmployeeLastNameNull()
            Me(tableDeliveryDetails.EmployeeLastNameColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' DeliveryPriority is the only Short property. Reading it from a fresh row throws until a
        ''' priority has been set.
        ''' </summary>
        Public Property DeliveryPriority() As Short
            Get
                Try
                    ' The column is Int16, so the stored value converts to Short without loss.
                    Return CType(Me(tableDeliveryDetails.DeliveryPriorityColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryPriority because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                ' A Short argument always fits the Int16 column, so this setter cannot go out of
                ' range. The range limit matters only where callers narrow a larger number before
                ' calling it.
                Me(tableDeliveryDetails.DeliveryPriorityColumn) = value
            End Set
        End Property

        Public Function IsDeliveryPriorityNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.DeliveryPriorityColumn)
        End Function

        Public Sub SetDeliveryPriorityNull()
            Me(tableDeliveryDetails.DeliveryPriorityColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the instruction text at whatever length it was stored, since the column sets no
        ''' MaxLength.
        ''' </summary>
        Public Property DeliveryInstructions() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.DeliveryInstructionsColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value DeliveryInstructions because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.DeliveryInstructionsColumn) = value
            End Set
        End Property

        Public Function IsDeliveryInstructionsNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.DeliveryInstructionsColumn)
        End Function

        Public Sub SetDeliveryInstructionsNull()
            Me(tableDeliveryDetails.DeliveryInstructionsColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Like DeliveryID, OrderID has no default value. The getter throws on a row where neither
        ''' ItemArray nor this setter has supplied it.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(tableDeliveryDetails.OrderIDColumn) = value
            End Set
        End Property

        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.OrderIDColumn)
        End Function

        Public Sub SetOrderIDNull()
            Me(tableDeliveryDetails.OrderIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the account id as text exactly as stored. No numeric conversion is done.
        ''' </summary>
        Public Property OrderAccountID() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.OrderAccountIDColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderAccountID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.OrderAccountIDColumn) = value
            End Set
        End Property

        Public Function IsOrderAccountIDNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.OrderAccountIDColumn)
        End Function

        Public Sub SetOrderAccountIDNull()
            Me(tableDeliveryDetails.OrderAccountIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' IsOrderCartonCountNull is the only way to tell a missing count from zero, since this
        ''' getter throws on null instead of returning 0.
        ''' </summary>
        Public Property OrderCartonCount() As Integer
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.OrderCartonCountColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderCartonCount because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(tableDeliveryDetails.OrderCartonCountColumn) = value
            End Set
        End Property

        Public Function IsOrderCartonCountNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.OrderCartonCountColumn)
        End Function

        Public Sub SetOrderCartonCountNull()
            Me(tableDeliveryDetails.OrderCartonCountColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Behaves like OrderCartonCount: an Integer result, or StrongTypingException when the
        ''' field is DBNull.
        ''' </summary>
        Public Property OrderHookCount() As Integer
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.OrderHookCountColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderHookCount because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(tableDeliveryDetails.OrderHookCountColumn) = value
            End Set
        End Property

        Public Function IsOrderHookCountNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.OrderHookCountColumn)
        End Function

        Public Sub SetOrderHookCountNull()
            Me(tableDeliveryDetails.OrderHookCountColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the order number as text of at most 24 characters, because the column refuses
        ''' longer values when they are stored.
        ''' </summary>
        Public Property OrderNo() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.OrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.OrderNoColumn) = value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            Me(tableDeliveryDetails.OrderNoColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderInstructions() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.OrderInstructionsColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderInstructions because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.OrderInstructionsColumn) = value
            End Set
        End Property

        Public Function IsOrderInstructionsNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.OrderInstructionsColumn)
        End Function

        Public Sub SetOrderInstructionsNull()
            Me(tableDeliveryDetails.OrderInstructionsColumn) = System.Convert.DBNull
        End Sub

        Public Property OrderNote() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.OrderNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNote because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.OrderNoteColumn) = value
            End Set
        End Property

        Public Function IsOrderNoteNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.OrderNoteColumn)
        End Function

        Public Sub SetOrderNoteNull()
            Me(tableDeliveryDetails.OrderNoteColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the company name as stored, up to 50 characters.
        ''' </summary>
        Public Property CompanyName() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.CompanyNameColumn) = value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            Me(tableDeliveryDetails.CompanyNameColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The address comes back as a single string of up to 200 characters. No parts are split
        ''' out of it.
        ''' </summary>
        Public Property CompanyAddress() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.CompanyAddressColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyAddress because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.CompanyAddressColumn) = value
            End Set
        End Property

        Public Function IsCompanyAddressNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.CompanyAddressColumn)
        End Function

        Public Sub SetCompanyAddressNull()
            Me(tableDeliveryDetails.CompanyAddressColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the stored text of up to 50 characters. For a null field,
        ''' IsCompanyCreditDaysNull must be checked first, because the getter throws before any
        ''' parsing could happen.
        ''' </summary>
        Public Property CompanyCreditDays() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.CompanyCreditDaysColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyCreditDays because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.CompanyCreditDaysColumn) = value
            End Set
        End Property

        Public Function IsCompanyCreditDaysNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.CompanyCreditDaysColumn)
        End Function

        Public Sub SetCompanyCreditDaysNull()
            Me(tableDeliveryDetails.CompanyCreditDaysColumn) = System.Convert.DBNull
        End Sub

        Public Property SuburbName() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.SuburbNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.SuburbNameColumn) = value
            End Set
        End Property

        Public Function IsSuburbNameNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.SuburbNameColumn)
        End Function

        Public Sub SetSuburbNameNull()
            Me(tableDeliveryDetails.SuburbNameColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the state name as stored, up to 50 characters.
        ''' </summary>
        Public Property StateName() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.StateNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value StateName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.StateNameColumn) = value
            End Set
        End Property

        Public Function IsStateNameNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.StateNameColumn)
        End Function

        Public Sub SetStateNameNull()
            Me(tableDeliveryDetails.StateNameColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the postcode text unchanged, so leading zeros stay in place.
        ''' </summary>
        Public Property SuburbPostcode() As String
            Get
                Try
                    Return CType(Me(tableDeliveryDetails.SuburbPostcodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value SuburbPostcode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(tableDeliveryDetails.SuburbPostcodeColumn) = value
            End Set
        End Property

        Public Function IsSuburbPostcodeNull() As Boolean
            Return Me.IsNull(tableDeliveryDetails.SuburbPostcodeColumn)
        End Function

        Public Sub SetSuburbPostcodeNull()
            Me(tableDeliveryDetails.SuburbPostcodeColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event data for the four typed row events. It carries the row and the action reported by the
    ''' base DataTable event.
    ''' </summary>
    Public Class DeliveryDetailsRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Set once in the constructor and exposed read-only, so every handler of a given raise
        ''' sees the same row and action.
        ''' </summary>
        Private eventRow As DeliveryDetailsRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' The table's On... overrides create a new instance for each raise, so handlers of two
        ''' different events never receive the same event object.
        ''' </summary>
        Public Sub New(ByVal row As DeliveryDetailsRow, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As DeliveryDetailsRow
            Get
                Return eventRow
            End Get
        End Property

        ''' <summary>
        ''' For example, Add when a row first joins the table, Change when a field is set outside an
        ''' edit, and Delete in the deleting and deleted events.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature shared by the changing, changed, deleting and deleted events of
    ''' DeliveryDetailsDataTable.
    ''' </summary>
    Public Delegate Sub DeliveryDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As DeliveryDetailsRowChangeEvent)

End Class
