Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the CompanyContact rows that CompanyContactViewDataAdapter reads
''' (contacts joined to their company's name). Read only: the adapter has no Update.
''' </summary>
<Serializable()> _
Public Class CompanyContactViewDataSet
    Inherits DataSet

    ''' <summary>
    ''' Typed handle on the CompanyContact table in Tables. InitClass sets it when the set is built
    ''' from scratch, and InitVars re-reads it after a merge or clone. It is Nothing when the set
    ''' holds no table by that name.
    ''' </summary>
    Private tableCompanyContact As CompanyContactDataTable

    ''' <summary>
    ''' Content visibility makes designer serialization write out the table's contents through this
    ''' property rather than a reference to it.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property CompanyContact() As CompanyContactDataTable
        Get
            ' May return Nothing after deserialization if the stored schema had no CompanyContact
            ' table, so callers reading a deserialized set should check it.
            Return tableCompanyContact
        End Get
    End Property

    ''' <summary>
    ''' Builds the default shape: one empty CompanyContact table with its typed columns, plus the
    ''' extended properties added in InitClass.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Produces the schema by writing this set's own schema to memory and parsing it back, so the
    ''' result always reflects the current tables and columns.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewound so the schema reader starts at the first byte written.
        stream.Position = 0
        ' With no validation handler passed, a schema error surfaces as an exception from
        ' XmlSchema.Read.
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Loads XML through a plain DataSet first, then ReadFrom moves it into the typed table, so the
    ''' typed fields end up bound to the loaded columns.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the current table, so the incoming XML replaces the contents.
        Reset()
        ' The untyped set takes whatever schema the XML carries, inline or inferred, before
        ' ReadFrom maps it onto this class.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ReadFrom(ds)
    End Sub

    ''' <summary>
    ''' Serialization constructor. The stored schema, if any, shapes the tables first, and only then
    ''' are the serialized rows loaded.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' GetValue throws when the entry is absent, so the Else branch runs only when a Nothing
        ' schema was stored.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With a stored schema the typed table is rebuilt from it; otherwise the default one is built.
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here, so ReadFrom merges an empty table; its rows arrive
            ' later through GetSerializationData.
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
        ' Without a CompanyContact table in the source, no typed table is added, and InitVars
        ' later leaves tableCompanyContact as Nothing.
        If (Not ds.Tables("CompanyContact") Is Nothing) Then
            Me.Tables.Add(New CompanyContactDataTable(ds.Tables("CompanyContact")))
        End If
        ' Set-level settings are copied before the Merge so that the typed set carries the
        ' source's name, namespace, locale and case rules. Tables that did not override these
        ' inherit them from this set.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        ' EnforceConstraints is copied too, so a source that had constraints switched off is
        ' merged the same way here.
        Me.EnforceConstraints = ds.EnforceConstraints
        ' preserveChanges False lets incoming values replace current ones for matching rows.
        ' MissingSchemaAction.Add creates any columns the typed table lacks, and those columns are
        ' what InitVars then finds by name.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' Must run after the Merge; before it, the typed table may not yet have its columns, and
        ' the column fields would stay Nothing.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Called only from constructors on a fresh set. A second call would add a second table named
    ''' CompanyContact and duplicate extended-property keys, and both of those throw.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "CompanyContactViewDataSet"
        ' The namespace is written into the XML and schema this set produces, so XML read back
        ' with ReadXmlSerializable carries it too.
        Me.Namespace = "http://www.tempuri.org/CompanyContactView"
        Me.tableCompanyContact = New CompanyContactDataTable()
        ' Adding the table to Tables is what lets InitVars and ReadFrom find it later under the
        ' name CompanyContact.
        Me.Tables.Add(Me.tableCompanyContact)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "CompanyContactViewDataAdapter")
        ' Extended properties travel with the set's XML schema, so code reading the schema can
        ' find the adapter and interface names recorded here.
        Me.ExtendedProperties.Add("DataSetName", "CompanyContactViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICompanyContactViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "CompanyContactView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        ' ExtendedProperties is a hashtable, so each key may be added only once per set.
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "CompanyContact")
    End Sub

    ''' <summary>
    ''' InitVars points the clone's typed fields at its own table, not at this instance's.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        ' The cast holds only if the base Clone yields an instance of this typed class.
        Dim cln As CompanyContactViewDataSet = CType(MyBase.Clone, CompanyContactViewDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Shared rebinding step, called after ReadFrom's merge and after Clone, whenever the table
    ''' object or its columns may have been replaced.
    ''' </summary>
    Friend Sub InitVars()
        ' Nothing when the set holds no CompanyContact table.
        Me.tableCompanyContact = CType(MyBase.Tables("CompanyContact"), CompanyContactDataTable)
        If (Not Me.tableCompanyContact Is Nothing) Then
            ' Cascades the rebinding to the table so that its column fields match the columns now
            ' present.
            Me.tableCompanyContact.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps the Tables and Relations collections out of designer serialization;
    ''' the constructors rebuild the table through InitClass or the stored schema instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' By naming convention, designer serialization consults this method for the CompanyContact
    ''' property, and False tells it not to persist the table.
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
        ''' Column fields used by every typed row accessor. InitClass sets them when the columns are
        ''' created here, and InitVars sets them when the columns came from a merge, clone or
        ''' deserialization.
        ''' </summary>
        Private columnCompanyID As DataColumn
        Private columnCompanyName As DataColumn
        Private columnCompanyContactID As DataColumn
        Private columnCompanyContactFirstName As DataColumn
        Private columnCompanyContactLastName As DataColumn
        Private columnCompanyContactNo As DataColumn
        Private columnCompanyFaxNo As DataColumn
        Private columnCompanyEmail As DataColumn
        Private columnCompanyContactInactive As DataColumn

        ''' <summary>
        ''' The name CompanyContact must match the lookups in the DataSet's InitVars and ReadFrom,
        ''' or the typed table would never be found.
        ''' </summary>
        Friend Sub New()
            MyBase.New("CompanyContact")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns and rows, and InitVars then binds the column
        ''' fields to them by name.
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
            ' A setting is copied only where the source table overrides its DataSet. For example,
            ' a table with CaseSensitive True inside a set with False gets True here, while a
            ' table matching its set inherits from this set instead.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture name text, so two cultures with the same name
            ' count as equal and nothing is copied.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, MinimumCapacity and DisplayExpression are copied unconditionally because
            ' they are not compared against the DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Counts every row in Rows, including rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Each column accessor returns the field bound by InitClass or InitVars, which is Nothing
        ''' if the table has no column by that name.
        ''' </summary>
        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return columnCompanyID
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

        Public ReadOnly Property CompanyFaxNoColumn() As DataColumn
            Get
                Return columnCompanyFaxNo
            End Get
        End Property

        Public ReadOnly Property CompanyEmailColumn() As DataColumn
            Get
                Return columnCompanyEmail
            End Get
        End Property

        Public ReadOnly Property CompanyContactInactiveColumn() As DataColumn
            Get
                Return columnCompanyContactInactive
            End Get
        End Property

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder makes every row a CompanyContactRow. An
        ''' index outside 0 to Count minus 1 throws from Rows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As CompanyContactRow
            Get
                Return CType(Me.Rows(index), CompanyContactRow)
            End Get
        End Property

        ''' <summary>
        ''' These four events are raised by the On overrides below, with typed arguments built from
        ''' the untyped DataRowChangeEventArgs.
        ''' </summary>
        Public Event CompanyContactRowChanged As CompanyContactRowChangeEventHandler
        Public Event CompanyContactRowChanging As CompanyContactRowChangeEventHandler
        Public Event CompanyContactRowDeleted As CompanyContactRowChangeEventHandler
        Public Event CompanyContactRowDeleting As CompanyContactRowChangeEventHandler

        ''' <summary>
        ''' The row must come from this table's NewCompanyContactRow; a row already belonging to a
        ''' table is rejected by Rows.Add.
        ''' </summary>
        Public Overloads Sub AddCompanyContactRow(ByVal row As CompanyContactRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Every field is assigned before the row joins the table. A failure on any field, such as
        ''' a 16-character companyContactNo against the column's MaxLength of 15, throws before
        ''' Rows.Add, leaving the table unchanged.
        ''' </summary>
        Public Overloads Function AddCompanyContactRow(ByVal companyID As Integer, ByVal companyName As String, ByVal companyContactID As Integer, ByVal companyContactFirstName As String, ByVal companyContactLastName As String, ByVal companyContactNo As String, ByVal companyFaxNo As String, ByVal companyEmail As String, ByVal companyContactInactive As Boolean) As CompanyContactRow
            Dim rowCompanyContactRow As CompanyContactRow = CType(Me.NewRow, CompanyContactRow)
            rowCompanyContactRow("CompanyID") = companyID
            rowCompanyContactRow("CompanyName") = companyName
            rowCompanyContactRow("CompanyContactID") = companyContactID
            rowCompanyContactRow("CompanyContactFirstName") = companyContactFirstName
            rowCompanyContactRow("CompanyContactLastName") = companyContactLastName
            rowCompanyContactRow("CompanyContactNo") = companyContactNo
            rowCompanyContactRow("CompanyFaxNo") = companyFaxNo
            rowCompanyContactRow("CompanyEmail") = companyEmail
            rowCompanyContactRow("CompanyContactInactive") = companyContactInactive
            ' Adding the row raises RowChanging and RowChanged with the Add action, which the
            ' overrides below turn into the typed events.
            Me.Rows.Add(rowCompanyContactRow)
            Return rowCompanyContactRow
        End Function

        ''' <summary>
        ''' Lets For Each walk the table directly. Each item is a DataRow that can be cast to
        ''' CompanyContactRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The base Clone copies the schema but no rows. InitVars then points the clone's column
        ''' fields at the clone's own columns rather than at this table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As CompanyContactDataTable = CType(MyBase.Clone, CompanyContactDataTable)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' Gives the base Clone and Copy a CompanyContactDataTable to fill, so their results
            ' keep the typed members.
            Return New CompanyContactDataTable()
        End Function

        Friend Sub InitVars()
            ' Columns are found by name; these strings must match those in InitClass.
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyContactID = MyBase.Columns("CompanyContactID")
            Me.columnCompanyContactFirstName = MyBase.Columns("CompanyContactFirstName")
            Me.columnCompanyContactLastName = MyBase.Columns("CompanyContactLastName")
            Me.columnCompanyContactNo = MyBase.Columns("CompanyContactNo")
            Me.columnCompanyFaxNo = MyBase.Columns("CompanyFaxNo")
            Me.columnCompanyEmail = MyBase.Columns("CompanyEmail")
            Me.columnCompanyContactInactive = MyBase.Columns("CompanyContactInactive")
        End Sub

        ''' <summary>
        ''' Public, but meant for a fresh table: a second call adds columns whose names already
        ''' exist, which throws.
        ''' </summary>
        Public Sub InitClass()
            ' The empty expression makes this a stored column rather than a computed one, and
            ' MappingType.Element writes its value as a child element in XML.
            Me.columnCompanyID = New DataColumn("CompanyID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCompanyID.Caption = "Company ID"
            ' A DBNull default means a row from NewRow starts with every field null, so each typed
            ' getter throws until its field is set.
            Me.columnCompanyID.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyID)
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            ' MaxLength is enforced on assignment. For example, a 51-character company name throws
            ' rather than being truncated.
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyName)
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
            ' Phone and fax numbers are capped at 15 characters, while names and email are capped
            ' at 50.
            Me.columnCompanyContactNo.MaxLength = 15
            Me.columnCompanyContactNo.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactNo)
            Me.columnCompanyFaxNo = New DataColumn("CompanyFaxNo", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyFaxNo.Caption = "Fax No"
            Me.columnCompanyFaxNo.MaxLength = 15
            Me.columnCompanyFaxNo.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyFaxNo)
            Me.columnCompanyEmail = New DataColumn("CompanyEmail", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyEmail.Caption = "Email"
            Me.columnCompanyEmail.MaxLength = 50
            Me.columnCompanyEmail.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyEmail)
            ' The Inactive flag is a Boolean column that, like the others, also accepts DBNull.
            Me.columnCompanyContactInactive = New DataColumn("CompanyContactInactive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCompanyContactInactive.Caption = "Inactive"
            Me.columnCompanyContactInactive.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyContactInactive)
        End Sub

        ''' <summary>
        ''' The new row is detached and all its fields are DBNull. It reaches the table only through
        ''' AddCompanyContactRow.
        ''' </summary>
        Public Function NewCompanyContactRow() As CompanyContactRow
            Return CType(Me.NewRow, CompanyContactRow)
        End Function

        ''' <summary>
        ''' The base NewRow and row loading call this factory, which is why the casts to
        ''' CompanyContactRow elsewhere in this class succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CompanyContactRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row type it holds, so row arrays it creates are typed as
        ''' CompanyContactRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(CompanyContactRow)
        End Function

        ' The base handler runs first; each typed event is raised only when it has subscribers.
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' CompanyContactRowChangedEvent is the backing delegate that Visual Basic creates for
            ' the event; it is Nothing while no handler is attached.
            If (Not Me.CompanyContactRowChangedEvent Is Nothing) Then
                RaiseEvent CompanyContactRowChanged(Me, New CompanyContactRowChangeEvent(CType(e.Row, CompanyContactRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Changing and Deleting are raised before the change is applied, Changed and Deleted
            ' after it; each typed event follows its untyped counterpart.
            MyBase.OnRowChanging(e)
            If (Not Me.CompanyContactRowChangingEvent Is Nothing) Then
                RaiseEvent CompanyContactRowChanging(Me, New CompanyContactRowChangeEvent(CType(e.Row, CompanyContactRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.CompanyContactRowDeletedEvent Is Nothing) Then
                RaiseEvent CompanyContactRowDeleted(Me, New CompanyContactRowChangeEvent(CType(e.Row, CompanyContactRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' The row is still present while Deleting handlers run; it is passed as a
            ' CompanyContactRow like in the other events.
            MyBase.OnRowDeleting(e)
            If (Not Me.CompanyContactRowDeletingEvent Is Nothing) Then
                RaiseEvent CompanyContactRowDeleting(Me, New CompanyContactRowChangeEvent(CType(e.Row, CompanyContactRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts that change, so the row leaves the table at once
        ''' rather than staying behind marked Deleted. A row not in this table throws.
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
        ''' Typed table cached once at construction, so each accessor reaches its column without
        ''' casting Me.Table.
        ''' </summary>
        Private tableCompanyContact As CompanyContactDataTable

        ''' <summary>
        ''' Rows are created only through the table's NewRowFromBuilder, never directly by callers.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableCompanyContact = CType(Me.Table, CompanyContactDataTable)
        End Sub

        Public Property CompanyID() As Integer
            Get
                Try
                    ' Reading a DBNull field fails the CType with InvalidCastException. The catch
                    ' rethrows it as StrongTypingException, keeping the original exception as the
                    ' inner one.
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' The parameter is an Integer, so the setter cannot store null; SetCompanyIDNull
                ' is the only way to clear the field.
                MyBase.Item(Me.tableCompanyContact.CompanyIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True when the field holds DBNull; checking this first is the way to read the typed value
        ''' without an exception.
        ''' </summary>
        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyIDColumn)
        End Function

        Public Sub SetCompanyIDNull()
            MyBase.Item(Me.tableCompanyContact.CompanyIDColumn) = Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' Strings longer than the column's MaxLength of 50 throw here, at assignment.
                MyBase.Item(Me.tableCompanyContact.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            MyBase.Item(Me.tableCompanyContact.CompanyNameColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyContactIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyContactID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                ' Like CompanyID, this ID can be cleared only through its SetNull method, never
                ' through the Integer setter.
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
                ' Limited to 15 characters by the column; a longer value throws on assignment.
                MyBase.Item(Me.tableCompanyContact.CompanyContactNoColumn) = Value
            End Set
        End Property

        Public Function IsCompanyContactNoNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyContactNoColumn)
        End Function

        Public Sub SetCompanyContactNoNull()
            MyBase.Item(Me.tableCompanyContact.CompanyContactNoColumn) = Convert.DBNull
        End Sub

        Public Property CompanyFaxNo() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyFaxNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyFaxNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The fax number shares the 15-character limit set for this column in InitClass.
                MyBase.Item(Me.tableCompanyContact.CompanyFaxNoColumn) = Value
            End Set
        End Property

        Public Function IsCompanyFaxNoNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyFaxNoColumn)
        End Function

        Public Sub SetCompanyFaxNoNull()
            MyBase.Item(Me.tableCompanyContact.CompanyFaxNoColumn) = Convert.DBNull
        End Sub

        Public Property CompanyEmail() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableCompanyContact.CompanyEmailColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyEmail because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The email column allows up to 50 characters, and longer values throw on
                ' assignment.
                MyBase.Item(Me.tableCompanyContact.CompanyEmailColumn) = Value
            End Set
        End Property

        Public Function IsCompanyEmailNull() As Boolean
            Return Me.IsNull(Me.tableCompanyContact.CompanyEmailColumn)
        End Function

        Public Sub SetCompanyEmailNull()
            MyBase.Item(Me.tableCompanyContact.CompanyEmailColumn) = Convert.DBNull
        End Sub

        Public Property CompanyContactInactive() As Boolean
            Get
                Try
                    ' A null Inactive flag cannot be read as False: the getter throws, so
                    ' IsCompanyContactInactiveNull must be checked first.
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
            ' Clears the flag back to DBNull, the same state a new row starts in.
            MyBase.Item(Me.tableCompanyContact.CompanyContactInactiveColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class CompanyContactRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Both fields are set once in the constructor and exposed read-only, so handlers cannot
        ''' swap the row or action they report.
        ''' </summary>
        Private eventRow As CompanyContactRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Built by the table's On overrides from the untyped event arguments, with the row cast to
        ''' CompanyContactRow.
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
    ''' The signature shared by all four typed row events that CompanyContactDataTable raises.
    ''' </summary>
    Public Delegate Sub CompanyContactRowChangeEventHandler(ByVal sender As Object, ByVal e As CompanyContactRowChangeEvent)

End Class
