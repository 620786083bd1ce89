Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the CompanyContact rows that DailyCallDataAdapter reads: the
''' contacts to call, with their company's name, call days and call time. Read only.
''' </summary>
<Serializable()> _
Public Class DailyCallDataSet
    Inherits DataSet

    ''' <summary>
    ''' Typed handle on the table stored in Tables. InitClass sets it when the schema is built from
    ''' code, and InitVars re-reads it by name after a Merge, Clone or Reset so that it follows the
    ''' table this set actually holds.
    ''' </summary>
    Private tableCompanyContact As CompanyContactDataTable

    ''' <summary>
    ''' Content visibility makes designer serialization write out the table's contents instead of
    ''' trying to assign this read-only property.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property CompanyContact() As CompanyContactDataTable
        Get
            ' Returns Nothing when the set was loaded from a schema or XML without a
            ' CompanyContact table, because InitVars then found no table by that name.
            Return tableCompanyContact
        End Get
    End Property

    ''' <summary>
    ''' Builds the schema from code, so a new set holds one empty typed table with all thirteen
    ''' columns already bound to its fields.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The set writes its own schema into memory and parses it back, which turns the schema
        ' built by InitClass into an XmlSchema object. No encoding is passed, so the writer uses
        ' its default.
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewound so the schema reader starts at the first byte written.
        stream.Position = 0
        ' With no validation handler given, XmlSchema.Read throws on a schema error instead of
        ' reporting it and carrying on.
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the current table, so the incoming XML replaces the contents.
        Reset()
        ' The XML is read into an untyped DataSet first, so any tables it carries are loaded as
        ' plain tables. ReadFrom then rebuilds CompanyContact as the typed class. If the XML has
        ' no such table, the typed field ends up Nothing.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ReadFrom(ds)
    End Sub

    ''' <summary>
    ''' The runtime calls this constructor when deserializing a binary-serialized set. The
    ''' "XmlSchema" entry holds the schema text, and the rows are restored further down.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With a stored schema the typed table is rebuilt from it; otherwise the default one is built.
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here, so ReadFrom merges structure without rows. The data
            ' arrives afterwards through GetSerializationData.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ReadFrom(ds)
        Else
            Me.InitClass()
        End If
        ' Runs last so the rows load into a table whose schema already exists.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' The typed table is added empty before the Merge, so the merged rows land in it; InitVars
    ''' then binds the typed fields to the merged columns.
    ''' </summary>
    Private Sub ReadFrom(ByVal ds As DataSet)
        ' Only a table named CompanyContact is given the typed class. Any other table in ds still
        ' arrives through the Merge below, as a plain DataTable, because missing tables are added.
        If (Not ds.Tables("CompanyContact") Is Nothing) Then
            ' The copy constructor copies table-level settings only. The new table has no columns
            ' yet, so the Merge supplies them from ds.
            Me.Tables.Add(New CompanyContactDataTable(ds.Tables("CompanyContact")))
        End If
        ' Set-level settings are copied before the Merge so that the merged tables and rows take
        ' on the source set's name, namespace, locale, case rule and constraint setting.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False, incoming values replace the current ones in matching rows.
        ' MissingSchemaAction.Add creates the columns and tables that this set lacks, which is how
        ' the empty typed table gets its schema.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Must come after the Merge: the column fields can only be bound once the Merge has
        ' created the columns they are looked up by.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Called only from the two constructors, once per instance. A second call would fail, because
    ''' ExtendedProperties.Add and Columns.Add reject keys and names that already exist.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "DailyCallDataSet"
        Me.Namespace = "http://www.tempuri.org/DailyCall"
        Me.tableCompanyContact = New CompanyContactDataTable()
        ' Adding the table to Tables is what lets InitVars and ReadFrom find it later by the name
        ' "CompanyContact".
        Me.Tables.Add(Me.tableCompanyContact)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "DailyCallDataAdapter")
        ' These name/value pairs are stored as metadata on the set. Nothing in this class reads
        ' them back.
        Me.ExtendedProperties.Add("DataSetName", "DailyCallDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IDailyCallDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "DailyCall")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "CompanyContact")
    End Sub

    ''' <summary>
    ''' InitVars points the clone's typed fields at its own table, not at this instance's.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        ' The base Clone copies structure without rows. The clone's typed field would otherwise
        ' not match the table the clone actually holds.
        Dim cln As DailyCallDataSet = CType(MyBase.Clone, DailyCallDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Re-binds the typed field to whatever table named CompanyContact the set holds now. It must
    ''' run after any operation that replaces the Tables contents.
    ''' </summary>
    Friend Sub InitVars()
        ' Nothing when the set holds no CompanyContact table.
        Me.tableCompanyContact = CType(MyBase.Tables("CompanyContact"), CompanyContactDataTable)
        ' The column fields are bound only when the table exists. With no table, the field stays
        ' Nothing and no column binding is attempted.
        If (Not Me.tableCompanyContact Is Nothing) Then
            Me.tableCompanyContact.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False tells designer serialization not to write the Tables collection. The typed
    ''' constructors rebuild it instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returning False keeps designer serialization from writing the Relations collection.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The component model finds this method by its ShouldSerialize prefix and property name. It
    ''' returns False, so the CompanyContact property is not persisted.
    ''' </summary>
    Private Function ShouldSerializeCompanyContact() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed CompanyContact view table. Every column takes DBNull, as the adapter stores it
    ''' for a null field.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyContactDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Each field points at one column of this table. InitClass sets them when it creates the
        ''' columns, and InitVars re-finds them by name when the columns already exist. The typed
        ''' row accessors depend on all of them being bound.
        ''' </summary>
        Private columnCompanyName As DataColumn
        Private columnCompanyContactID As DataColumn
        Private columnCompanyContactFirstName As DataColumn
        Private columnCompanyContactLastName As DataColumn
        Private columnCompanyContactNo As DataColumn
        Private columnCompanyContactMonday As DataColumn
        Private columnCompanyContactTuesday As DataColumn
        Private columnCompanyContactWednesday As DataColumn
        Private columnCompanyContactThursday As DataColumn
        Private columnCompanyContactFriday As DataColumn
        Private columnCompanyContactCallTime As DataColumn
        Private columnCompanyContactInactive As DataColumn
        Private columnCompanyContactCompleted As DataColumn

        ''' <summary>
        ''' The table name must be "CompanyContact", since the set's InitVars and ReadFrom look the
        ''' table up by that name.
        ''' </summary>
        Friend Sub New()
            MyBase.New("CompanyContact")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns and rows from the stream. InitVars then binds
        ''' the typed fields to those restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge. The
        ''' table must belong to a DataSet, whose settings are compared.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' Each setting is copied only when it differs from the source set's, so a table that
            ' merely inherited a value keeps inheriting from the set it joins. For example, a
            ' table and set both at en-US leave Locale unset here.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared through ToString, which compares culture names rather than
            ' object references.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, capacity and display expression are copied unconditionally, since they are
            ' held by the table itself.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Same number as Rows.Count, including rows marked deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return columnCompanyName
            End Get
        End Property

        Public ReadOnly Property CompanyContactIDColumn() As DataColumn
            Get
                Return columnCompanyContactID
            End Get
        End Property

        Public ReadOnly Property CompanyContactFirstNameColumn() As DataColumn
            Get
                Return columnCompanyContactFirstName
            End Get
        End Property

        Public ReadOnly Property CompanyContactLastNameColumn() As DataColumn
            Get
                Return columnCompanyContactLastName
            End Get
        End Property

        Public ReadOnly Property CompanyContactNoColumn() As DataColumn
            Get
                Return columnCompanyContactNo
            End Get
        End Property

        Public ReadOnly Property CompanyContactMondayColumn() As DataColumn
            Get
                Return columnCompanyContactMonday
            End Get
        End Property

        Public ReadOnly Property CompanyContactTuesdayColumn() As DataColumn
            Get
                Return columnCompanyContactTuesday
            End Get
        End Property

        Public ReadOnly Property CompanyContactWednesdayColumn() As DataColumn
            Get
                Return columnCompanyContactWednesday
            End Get
        End Property

        Public ReadOnly Property CompanyContactThursdayColumn() As DataColumn
            Get
                Return columnCompanyContactThursday
            End Get
        End Property

        Public ReadOnly Property CompanyContactFridayColumn() As DataColumn
            Get
                Return columnCompanyContactFriday
            End Get
        End Property

        Public ReadOnly Property CompanyContactCallTimeColumn() As DataColumn
            Get
                Return columnCompanyContactCallTime
            End Get
        End Property

        Public ReadOnly Property CompanyContactInactiveColumn() As DataColumn
            Get
                Return columnCompanyContactInactive
            End Get
        End Property

        Public ReadOnly Property CompanyContactCompletedColumn() As DataColumn
            Get
                Return columnCompanyContactCompleted
            End Get
        End Property

        ''' <summary>
        ''' Index is zero-based into Rows. An index outside 0 to Count − 1 throws. The cast holds
        ''' because NewRowFromBuilder makes every row of this table a CompanyContactRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As CompanyContactRow
            Get
                Return CType(Me.Rows(index), CompanyContactRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed versions of the base row events. The OnRow overrides below raise them after the
        ''' base handlers, with the row already cast.
        ''' </summary>
        Public Event CompanyContactRowChanged As CompanyContactRowChangeEventHandler
        Public Event CompanyContactRowChanging As CompanyContactRowChangeEventHandler
        Public Event CompanyContactRowDeleted As CompanyContactRowChangeEventHandler
        Public Event CompanyContactRowDeleting As CompanyContactRowChangeEventHandler

        ''' <summary>
        ''' Expects a row made by this table's NewCompanyContactRow. A row that already belongs to a
        ''' table is rejected by Rows.Add.
        ''' </summary>
        Public Overloads Sub AddCompanyContactRow(ByVal row As CompanyContactRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Assigns every column by name, then adds the row, which fires the Changing and Changed
        ''' events with action Add. A string longer than its column's MaxLength is rejected on
        ''' assignment; for example, a call time of 11 characters exceeds the limit of 10.
        ''' </summary>
        Public Overloads Function AddCompanyContactRow(ByVal companyName As String, ByVal companyContactID As Integer, ByVal companyContactFirstName As String, ByVal companyContactLastName As String, ByVal companyContactNo As String, ByVal companyContactMonday As Boolean, ByVal companyContactTuesday As Boolean, ByVal companyContactWednesday As Boolean, ByVal companyContactThursday As Boolean, ByVal companyContactFriday As Boolean, ByVal companyContactCallTime As String, ByVal companyContactInactive As Boolean, ByVal companyContactCompleted As Boolean) As CompanyContactRow
            Dim rowCompanyContactRow As CompanyContactRow = CType(Me.NewRow, CompanyContactRow)
            rowCompanyContactRow("CompanyName") = companyName
            rowCompanyContactRow("CompanyContactID") = companyContactID
            rowCompanyContactRow("CompanyContactFirstName") = companyContactFirstName
            rowCompanyContactRow("CompanyContactLastName") = companyContactLastName
            rowCompanyContactRow("CompanyContactNo") = companyContactNo
            rowCompanyContactRow("CompanyContactMonday") = companyContactMonday
            rowCompanyContactRow("CompanyContactTuesday") = companyContactTuesday
            rowCompanyContactRow("CompanyContactWednesday") = companyContactWednesday
            rowCompanyContactRow("CompanyContactThursday") = companyContactThursday
            rowCompanyContactRow("CompanyContactFriday") = companyContactFriday
            rowCompanyContactRow("CompanyContactCallTime") = companyContactCallTime
            rowCompanyContactRow("CompanyContactInactive") = companyContactInactive
            rowCompanyContactRow("CompanyContactCompleted") = companyContactCompleted
            Me.Rows.Add(rowCompanyContactRow)
            Return rowCompanyContactRow
        End Function

        ''' <summary>
        ''' Enumerates Rows, including deleted ones. Items come back as Object, so cast each to
        ''' CompanyContactRow before use.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The base Clone copies columns but not rows, and it creates the new table through
        ''' CreateInstance. InitVars then binds the clone's fields to the clone's own columns, found
        ''' by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As CompanyContactDataTable = CType(MyBase.Clone, CompanyContactDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base Clone and Copy build their result through this method, so they return the typed
        ''' class rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New CompanyContactDataTable()
        End Function

        ''' <summary>
        ''' Called when the columns already exist but the fields are not yet bound: after
        ''' deserialization, after Clone, and after the set merges in a schema.
        ''' </summary>
        Friend Sub InitVars()
            ' Columns are found by name; these strings must match those in InitClass.
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyContactID = MyBase.Columns("CompanyContactID")
            Me.columnCompanyContactFirstName = MyBase.Columns("CompanyContactFirstName")
            Me.columnCompanyContactLastName = MyBase.Columns("CompanyContactLastName")
            Me.columnCompanyContactNo = MyBase.Columns("CompanyContactNo")
            Me.columnCompanyContactMonday = MyBase.Columns("CompanyContactMonday")
            Me.columnCompanyContactTuesday = MyBase.Columns("CompanyContactTuesday")
            Me.columnCompanyContactWednesday = MyBase.Columns("CompanyContactWednesday")
            Me.columnCompanyContactThursday = MyBase.Columns("CompanyContactThursday")
            Me.columnCompanyContactFriday = MyBase.Columns("CompanyContactFriday")
            Me.columnCompanyContactCallTime = MyBase.Columns("CompanyContactCallTime")
            Me.columnCompanyContactInactive = MyBase.Columns("CompanyContactInactive")
            Me.columnCompanyContactCompleted = MyBase.Columns("CompanyContactCompleted")
        End Sub

        ''' <summary>
        ''' Builds the thirteen columns in a fixed order. It is public, but calling it on a table
        ''' that already has them throws, because column names must be unique.
        ''' </summary>
        Public Sub InitClass()
            ' An empty expression means the column stores values rather than computing them.
            ' Element mapping writes the column as a child element in XML.
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            ' Enforced on every assignment: a value longer than 50 characters is rejected.
            Me.columnCompanyName.MaxLength = 50
            ' A DBNull default means a new row starts with this column null, so the typed getter
            ' throws until a value is set.
            Me.columnCompanyName.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyName)
            ' An Int32 column takes no MaxLength. A DBNull default is the only value a new row has
            ' here until it is set.
            Me.columnCompanyContactID = New DataColumn("CompanyContactID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyContactID.Caption = "Company Contact ID"
            Me.columnCompanyContactID.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactID)
            Me.columnCompanyContactFirstName = New DataColumn("CompanyContactFirstName", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyContactFirstName.Caption = "First Name"
            Me.columnCompanyContactFirstName.MaxLength = 50
            Me.columnCompanyContactFirstName.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactFirstName)
            Me.columnCompanyContactLastName = New DataColumn("CompanyContactLastName", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyContactLastName.Caption = "Last Name"
            Me.columnCompanyContactLastName.MaxLength = 50
            Me.columnCompanyContactLastName.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactLastName)
            Me.columnCompanyContactNo = New DataColumn("CompanyContactNo", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyContactNo.Caption = "Contact No"
            ' A contact number is limited to 15 characters.
            Me.columnCompanyContactNo.MaxLength = 15
            Me.columnCompanyContactNo.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactNo)
            ' Each weekday column is a Boolean that starts as DBNull. A fresh row is therefore
            ' neither True nor False for that day until set, and IsCompanyContactMondayNull tells
            ' the two cases apart.
            Me.columnCompanyContactMonday = New DataColumn("CompanyContactMonday", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCompanyContactMonday.Caption = "Monday"
            Me.columnCompanyContactMonday.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactMonday)
            Me.columnCompanyContactTuesday = New DataColumn("CompanyContactTuesday", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCompanyContactTuesday.Caption = "Tuesday"
            Me.columnCompanyContactTuesday.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactTuesday)
            Me.columnCompanyContactWednesday = New DataColumn("CompanyContactWednesday", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCompanyContactWednesday.Caption = "Wednesday"
            Me.columnCompanyContactWednesday.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactWednesday)
            Me.columnCompanyContactThursday = New DataColumn("CompanyContactThursday", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCompanyContactThursday.Caption = "Thursday"
            Me.columnCompanyContactThursday.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactThursday)
            Me.columnCompanyContactFriday = New DataColumn("CompanyContactFriday", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCompanyContactFriday.Caption = "Friday"
            Me.columnCompanyContactFriday.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactFriday)
            Me.columnCompanyContactCallTime = New DataColumn("CompanyContactCallTime", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyContactCallTime.Caption = "Call Time"
            ' The call time is held as text of at most 10 characters, not as a time value.
            Me.columnCompanyContactCallTime.MaxLength = 10
            Me.columnCompanyContactCallTime.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactCallTime)
            ' The Inactive and Completed flags also start as DBNull, like the weekday columns.
            Me.columnCompanyContactInactive = New DataColumn("CompanyContactInactive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCompanyContactInactive.Caption = "Inactive"
            Me.columnCompanyContactInactive.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactInactive)
            Me.columnCompanyContactCompleted = New DataColumn("CompanyContactCompleted", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCompanyContactCompleted.Caption = "Completed"
            Me.columnCompanyContactCompleted.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactCompleted)
        End Sub

        ''' <summary>
        ''' The row is detached: it belongs to this table's schema, but it is not in Rows until
        ''' passed to AddCompanyContactRow.
        ''' </summary>
        Public Function NewCompanyContactRow() As CompanyContactRow
            Return CType(Me.NewRow, CompanyContactRow)
        End Function

        ''' <summary>
        ''' The base NewRow calls this method, which is why every row of this table is a
        ''' CompanyContactRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CompanyContactRow(builder)
        End Function

        ''' <summary>
        ''' The base class uses this type when it creates row arrays, so results such as Select can
        ''' be cast to CompanyContactRow arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(CompanyContactRow)
        End Function

        ' The base handler runs first; each typed event is raised only when it has subscribers.
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' CompanyContactRowChangedEvent is the hidden delegate field that Visual Basic
            ' generates for the event. It is Nothing while no handler is attached, which skips
            ' allocating the event data.
            If (Not Me.CompanyContactRowChangedEvent Is Nothing) Then
                RaiseEvent CompanyContactRowChanged(Me, New CompanyContactRowChangeEvent(CType(e.Row, CompanyContactRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' An exception thrown by a Changing handler propagates out to the code that made the
            ' change.
            MyBase.OnRowChanging(e)
            If (Not Me.CompanyContactRowChangingEvent Is Nothing) Then
                RaiseEvent CompanyContactRowChanging(Me, New CompanyContactRowChangeEvent(CType(e.Row, CompanyContactRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            ' The row is already in the Deleted state here, so reading its current values from a
            ' handler throws.
            MyBase.OnRowDeleted(e)
            If (Not Me.CompanyContactRowDeletedEvent Is Nothing) Then
                RaiseEvent CompanyContactRowDeleted(Me, New CompanyContactRowChangeEvent(CType(e.Row, CompanyContactRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' The row is not deleted yet, so handlers can still read its values.
            MyBase.OnRowDeleting(e)
            If (Not Me.CompanyContactRowDeletingEvent Is Nothing) Then
                RaiseEvent CompanyContactRowDeleting(Me, New CompanyContactRowChangeEvent(CType(e.Row, CompanyContactRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts the deletion at once. No pending delete is left
        ''' in the table.
        ''' </summary>
        Public Sub RemoveCompanyContactRow(ByVal row As CompanyContactRow)
            Me.Rows.Remove(row)
        End Sub
    End Class


    ''' <summary>
    ''' Typed row; a getter throws StrongTypingException on DBNull, so check IsXNull first.
    ''' </summary>
    Public Class CompanyContactRow
        Inherits DataRow

        ''' <summary>
        ''' Cached when the row is built, so each accessor reaches its column without casting Table
        ''' again.
        ''' </summary>
        Private tableCompanyContact As CompanyContactDataTable

        ''' <summary>
        ''' Reached only through NewRowFromBuilder, where the row's table is a
        ''' CompanyContactDataTable, so the cast on the next line holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableCompanyContact = CType(Me.Table, CompanyContactDataTable)
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    ' Under Option Strict Off, CType of a DBNull value to String throws
                    ' InvalidCastException. The handler turns that into a StrongTypingException
                    ' that keeps the original as its inner exception.
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The column's 50-character limit applies here. Use SetCompanyNameNull, rather
                ' than this setter, to store DBNull.
                MyBase.Item(Me.tableCompanyContact.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            ' True only for a DBNull value, the state a new row's columns start in.
            Return Me.IsNull(Me.tableCompanyContact.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            MyBase.Item(Me.tableCompanyContact.CompanyNameColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactID() As Integer
            Get
                Try
                    ' Converting DBNull to Integer throws InvalidCastException as well, so an
                    ' unset ID reports the same StrongTypingException.
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Nothing here checks that the ID is unique, because the column has no key or
                ' unique constraint.
                MyBase.Item(Me.tableCompanyContact.CompanyContactIDColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactIDNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactIDColumn)
        End Function

        Public Sub SetCompanyContactIDNull()
            MyBase.Item(Me.tableCompanyContact.CompanyContactIDColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactFirstName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactFirstNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactFirstName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableCompanyContact.CompanyContactFirstNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactFirstNameColumn)
        End Function

        Public Sub SetCompanyContactFirstNameNull()
            MyBase.Item(Me.tableCompanyContact.CompanyContactFirstNameColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactLastName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactLastNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactLastName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableCompanyContact.CompanyContactLastNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactLastNameNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactLastNameColumn)
        End Function

        Public Sub SetCompanyContactLastNameNull()
            MyBase.Item(Me.tableCompanyContact.CompanyContactLastNameColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactNo() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The 15-character limit of the column applies to this setter.
                MyBase.Item(Me.tableCompanyContact.CompanyContactNoColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactNoNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactNoColumn)
        End Function

        Public Sub SetCompanyContactNoNull()
            MyBase.Item(Me.tableCompanyContact.CompanyContactNoColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactMonday() As Boolean
            Get
                Try
                    ' A day flag read from a row whose value was never set throws instead of
                    ' returning False. Check IsCompanyContactMondayNull first.
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactMondayColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactMonday because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableCompanyContact.CompanyContactMondayColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactMondayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactMondayColumn)
        End Function

        Public Sub SetCompanyContactMondayNull()
            ' Puts the day back into the null state, which is distinct from False.
            MyBase.Item(Me.tableCompanyContact.CompanyContactMondayColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactTuesday() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactTuesdayColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactTuesday because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableCompanyContact.CompanyContactTuesdayColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactTuesdayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactTuesdayColumn)
        End Function

        Public Sub SetCompanyContactTuesdayNull()
            MyBase.Item(Me.tableCompanyContact.CompanyContactTuesdayColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactWednesday() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactWednesdayColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactWednesday because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableCompanyContact.CompanyContactWednesdayColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactWednesdayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactWednesdayColumn)
        End Function

        Public Sub SetCompanyContactWednesdayNull()
            MyBase.Item(Me.tableCompanyContact.CompanyContactWednesdayColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactThursday() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactThursdayColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactThursday because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableCompanyContact.CompanyContactThursdayColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactThursdayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactThursdayColumn)
        End Function

        Public Sub SetCompanyContactThursdayNull()
            MyBase.Item(Me.tableCompanyContact.CompanyContactThursdayColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactFriday() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactFridayColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactFriday because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableCompanyContact.CompanyContactFridayColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactFridayNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactFridayColumn)
        End Function

        Public Sub SetCompanyContactFridayNull()
            MyBase.Item(Me.tableCompanyContact.CompanyContactFridayColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactCallTime() As String
            Get
                Try
                    ' The value comes back exactly as stored, since the call time is text, not a
                    ' parsed time.
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactCallTimeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactCallTime because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The 10-character limit of the column applies to this setter.
                MyBase.Item(Me.tableCompanyContact.CompanyContactCallTimeColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactCallTimeNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactCallTimeColumn)
        End Function

        Public Sub SetCompanyContactCallTimeNull()
            MyBase.Item(Me.tableCompanyContact.CompanyContactCallTimeColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactInactive() As Boolean
            Get
                Try
                    ' As with the day flags, an unset Inactive flag throws rather than reading as
                    ' False.
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactInactiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableCompanyContact.CompanyContactInactiveColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactInactiveNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactInactiveColumn)
        End Function

        Public Sub SetCompanyContactInactiveNull()
            MyBase.Item(Me.tableCompanyContact.CompanyContactInactiveColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactCompleted() As Boolean
            Get
                Try
                    ' An unset Completed flag throws rather than reading as False.
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactCompletedColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactCompleted because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableCompanyContact.CompanyContactCompletedColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactCompletedNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactCompletedColumn)
        End Function

        Public Sub SetCompanyContactCompletedNull()
            ' Clears the flag back to DBNull, after which the getter throws again until a value is
            ' set.
            MyBase.Item(Me.tableCompanyContact.CompanyContactCompletedColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class CompanyContactRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Set once in the constructor and exposed read-only, so handlers see the row and action
        ''' that raised the event.
        ''' </summary>
        Private eventRow As CompanyContactRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Built by the table's OnRow overrides with the already-cast row and the base event's
        ''' action, such as Add, Change or Delete.
        ''' </summary>
        Public Sub New(ByVal row As CompanyContactRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As CompanyContactRow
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
    ''' Handler signature shared by all four typed row events of the CompanyContact table. The
    ''' sender is the table that raised the event.
    ''' </summary>
    Public Delegate Sub CompanyContactRowChangeEventHandler(ByVal sender As Object, ByVal e As CompanyContactRowChangeEvent)

End Class
