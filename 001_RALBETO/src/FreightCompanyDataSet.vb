Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the single FreightCompany table that FreightCompanyDataAdapter loads and saves.
''' </summary>
<Serializable(), System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class FreightCompanyDataSet
    Inherits DataSet

    ''' <summary>
    ''' The typed table behind the FreightCompany property; InitClass creates it and InitVars
    ''' re-reads it from Tables, so it must be refreshed whenever the Tables collection is rebuilt.
    ''' </summary>
    Public tableFreightCompany As FreightCompanyDataTable

    ''' <summary>
    ''' Content visibility makes the designer serialize the table's contents rather than assign the
    ''' property, which has no setter.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property FreightCompany() As FreightCompanyDataTable
        Get
            Return tableFreightCompany
        End Get
    End Property

    ''' <summary>
    ''' Builds the schema from code; no XML or serialized state is involved on this path.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Writes the schema into a memory stream and reads it back as an XmlSchema object.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' The stream is rewound because WriteXmlSchema leaves it at the end, and reading from
        ' there would find no schema.
        stream.Position = 0
        GetSchemaSerializable = System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables, so the incoming XML replaces the contents.
        Reset()
        ' The XML is read into a plain DataSet first, so its tables and settings can be copied
        ' into this typed instance before its rows are merged in.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ' When the XML has no FreightCompany table, no typed table is added and InitVars later
        ' leaves tableFreightCompany as Nothing.
        If (Not ds.Tables("FreightCompany") Is Nothing) Then
            Me.Tables.Add(New FreightCompanyDataTable(ds.Tables("FreightCompany")))
        End If
        ' Dataset-level settings are copied from the XML so this instance matches what was read.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' Merge with MissingSchemaAction.Add creates the columns missing from the empty typed
        ' table and imports the rows; preserveChanges False lets incoming values overwrite
        ' existing ones.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        ' The typed table and column fields can only be bound once Merge has created the columns,
        ' so this call must come last.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' The schema is rebuilt from the "XmlSchema" entry if one exists; otherwise the default schema
    ''' comes from InitClass, and in both cases GetSerializationData then loads the serialized rows
    ''' into those tables.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ' Only the schema is read here, so ds holds structure but no rows.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not ds.Tables("FreightCompany") Is Nothing) Then
                Me.Tables.Add(New FreightCompanyDataTable(ds.Tables("FreightCompany")))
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
        ' This runs after the tables exist so the serialized data has somewhere to go.
        Me.GetSerializationData(info, context)
    End Sub

    ''' <summary>
    ''' Sets the dataset name and namespace, creates the typed table and keeps it in the field and
    ''' in Tables, so both refer to the same object.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "FreightCompanyDataSet"
        Me.Namespace = "http://www.tempuri.org/FreightCompany"
        Me.tableFreightCompany = New FreightCompanyDataTable()
        Me.Tables.Add(Me.tableFreightCompany)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "FreightCompanyDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "FreightCompanyDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IFreightCompanyDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "FreightCompany")
        Me.ExtendedProperties.Add("ObjectDescription", "FreightCompany")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
        Me.ExtendedProperties.Add("Deklarit.LowCardinality", "false")
    End Sub

    ''' <summary>
    ''' InitVars re-reads the table from the clone's own Tables collection, so the typed field
    ''' matches the table the clone actually holds.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As FreightCompanyDataSet = CType(MyBase.Clone, FreightCompanyDataSet)
        cln.InitVars()
        Return cln
    End Function

    Friend Sub InitVars()
        ' Tables returns Nothing for a missing name, so the cast yields Nothing and the guard
        ' below skips column binding.
        Me.tableFreightCompany = CType(MyBase.Tables("FreightCompany"), FreightCompanyDataTable)
        If (Not Me.tableFreightCompany Is Nothing) Then
            Me.tableFreightCompany.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False stops the designer from writing the Tables and Relations collections into
    ''' code, because InitClass already builds them.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Matches the ShouldSerialize naming pattern for the FreightCompany property, so the designer
    ''' does not persist that property either.
    ''' </summary>
    Private Function ShouldSerializeFreightCompany() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed FreightCompany table: ID (key, auto-numbered), description and active flag.
    ''' </summary>
    <Serializable()> _
    Public Class FreightCompanyDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Column references are cached here so the typed row properties can avoid name lookups;
        ''' InitClass or InitVars must fill them before any row property is used.
        ''' </summary>
        Public columnFreightCompanyID As DataColumn
        Public columnFreightCompanyDescription As DataColumn
        Public columnFreightCompanyActive As DataColumn

        Friend Sub New()
            MyBase.New("FreightCompany")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows from the serialized state, and InitVars
        ''' then binds the cached column fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings; columns and rows arrive later through Merge.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Each setting is copied only when it differs from the owning DataSet, so unchanged
            ' settings keep following the DataSet's values.
            MyBase.New(table.TableName)
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string form, so two culture objects with the same name
            ' count as equal.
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
        ''' Rows.Count includes rows marked Deleted that have not yet been accepted, and so do the
        ''' index-based Item and the enumerator.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property FreightCompanyIDColumn() As DataColumn
            Get
                Return columnFreightCompanyID
            End Get
        End Property

        Public ReadOnly Property FreightCompanyDescriptionColumn() As DataColumn
            Get
                Return columnFreightCompanyDescription
            End Get
        End Property

        Public ReadOnly Property FreightCompanyActiveColumn() As DataColumn
            Get
                Return columnFreightCompanyActive
            End Get
        End Property

        ''' <summary>
        ''' Throws when index is outside 0 to Count minus one; the cast works because
        ''' NewRowFromBuilder makes every row a FreightCompanyRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As FreightCompanyRow
            Get
                Return CType(Me.Rows(index), FreightCompanyRow)
            End Get
        End Property

        Public Event FreightCompanyRowChanged As FreightCompanyRowChangeEventHandler
        Public Event FreightCompanyRowChanging As FreightCompanyRowChangeEventHandler
        Public Event FreightCompanyRowDeleted As FreightCompanyRowChangeEventHandler
        Public Event FreightCompanyRowDeleting As FreightCompanyRowChangeEventHandler

        ''' <summary>
        ''' Adds a row built earlier with NewFreightCompanyRow; it must have a description, or
        ''' Rows.Add rejects it because that column does not allow nulls.
        ''' </summary>
        Public Overloads Sub AddFreightCompanyRow(ByVal row As FreightCompanyRow)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddFreightCompanyRow(ByVal freightCompanyDescription As String, ByVal freightCompanyActive As Boolean) As FreightCompanyRow
            ' The key is left unset here; the column's auto-increment supplies it.
            Dim rowFreightCompanyRow As FreightCompanyRow = CType(Me.NewRow, FreightCompanyRow)
            ' A Nothing description is stored as DBNull, which Rows.Add then rejects because the
            ' column does not allow nulls.
            rowFreightCompanyRow("FreightCompanyDescription") = freightCompanyDescription
            rowFreightCompanyRow("FreightCompanyActive") = freightCompanyActive
            ' Keys count down from the seed, so the first row added this way gets -1, the next -2,
            ' and so on.
            Me.Rows.Add(rowFreightCompanyRow)
            Return rowFreightCompanyRow
        End Function

        ''' <summary>
        ''' Rows.Find searches on the PrimaryKey set in InitClass.
        ''' </summary>
        Public Function FindByFreightCompanyID(ByVal freightCompanyID As Int32) As FreightCompanyRow
            ' Returns Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {freightCompanyID}), FreightCompanyRow)
        End Function

        ''' <summary>
        ''' Lets the table be used directly in For Each; items are DataRow objects that can be cast
        ''' to FreightCompanyRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The copy has the same columns but its cached column fields are unset, so InitVars binds
        ''' them to the copy's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As FreightCompanyDataTable = CType(MyBase.Clone, FreightCompanyDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Looks the columns up by name; a column that does not exist leaves its field as Nothing,
        ''' and the typed row properties then cannot reach it.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnFreightCompanyID = MyBase.Columns("FreightCompanyID")
            Me.columnFreightCompanyDescription = MyBase.Columns("FreightCompanyDescription")
            Me.columnFreightCompanyActive = MyBase.Columns("FreightCompanyActive")
        End Sub

        Public Sub InitClass()
            ' MappingType.Element writes the value as a child element in XML; the empty expression
            ' makes it a stored column, not a computed one.
            Me.columnFreightCompanyID = New DataColumn("FreightCompanyID", GetType(System.Int32), "", MappingType.Element)
            Me.columnFreightCompanyID.AllowDBNull = False
            Me.columnFreightCompanyID.Caption = "Freight Company ID"
            ' Unique together with the PrimaryKey set below makes duplicate IDs fail when they are
            ' added.
            Me.columnFreightCompanyID.Unique = True
            Me.columnFreightCompanyID.AutoIncrement = True
            ' Seed and step of -1 make locally created rows take -1, -2, -3 and so on, so their
            ' IDs are negative.
            Me.columnFreightCompanyID.AutoIncrementSeed = -1
            Me.columnFreightCompanyID.AutoIncrementStep = -1
            Me.columnFreightCompanyID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnFreightCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnFreightCompanyID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnFreightCompanyID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnFreightCompanyID.ExtendedProperties.Add("IsKey", "true")
            Me.columnFreightCompanyID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnFreightCompanyID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnFreightCompanyID.ExtendedProperties.Add("Description", "Freight Company ID")
            Me.columnFreightCompanyID.ExtendedProperties.Add("Length", "5")
            Me.columnFreightCompanyID.ExtendedProperties.Add("Decimals", "0")
            Me.columnFreightCompanyID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnFreightCompanyID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnFreightCompanyID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnFreightCompanyID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnFreightCompanyID.ExtendedProperties.Add("Deklarit.InternalName", "FreightCompanyID")
            Me.Columns.Add(Me.columnFreightCompanyID)
            ' The description does not allow nulls, yet its default is DBNull, so every new row
            ' must have a description set before it is added.
            Me.columnFreightCompanyDescription = New DataColumn("FreightCompanyDescription", GetType(System.String), "", MappingType.Element)
            Me.columnFreightCompanyDescription.AllowDBNull = False
            Me.columnFreightCompanyDescription.Caption = "Freight Company Description"
            ' Assigning a string longer than 50 characters throws an exception instead of cutting
            ' the string short.
            Me.columnFreightCompanyDescription.MaxLength = 50
            Me.columnFreightCompanyDescription.DefaultValue = Convert.DBNull
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Description", "Freight Company Description")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Length", "50")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnFreightCompanyDescription.ExtendedProperties.Add("Deklarit.InternalName", "FreightCompanyDescription")
            Me.Columns.Add(Me.columnFreightCompanyDescription)
            Me.columnFreightCompanyActive = New DataColumn("FreightCompanyActive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnFreightCompanyActive.AllowDBNull = False
            Me.columnFreightCompanyActive.Caption = "Freight Company Active"
            ' New rows start inactive unless a value is assigned.
            Me.columnFreightCompanyActive.DefaultValue = False
            Me.columnFreightCompanyActive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("IsKey", "false")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("Description", "Freight Company Active")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("Length", "1")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("Decimals", "0")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnFreightCompanyActive.ExtendedProperties.Add("Deklarit.InternalName", "FreightCompanyActive")
            Me.Columns.Add(Me.columnFreightCompanyActive)
            ' Set after the ID column is added to Columns, because a primary key may only use
            ' columns already in the table; FindByFreightCompanyID depends on it.
            Me.PrimaryKey = New DataColumn() {Me.columnFreightCompanyID}

            ' Add extended properties
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "FreightCompany")
            Me.ExtendedProperties.Add("Description", "FreightCompany")
        End Sub

        ''' <summary>
        ''' Creates a detached row with the defaults and the next auto-increment ID; it joins the
        ''' table only through AddFreightCompanyRow or Rows.Add.
        ''' </summary>
        Public Function NewFreightCompanyRow() As FreightCompanyRow
            Return CType(Me.NewRow, FreightCompanyRow)
        End Function

        ''' <summary>
        ''' Overriding this makes NewRow return FreightCompanyRow, which all the typed casts in this
        ''' class depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New FreightCompanyRow(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the base table so arrays of rows it creates use that
        ''' type.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(FreightCompanyRow)
        End Function

        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when it has subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.FreightCompanyRowChangedEvent Is Nothing) Then
                RaiseEvent FreightCompanyRowChanged(Me, New FreightCompanyRowChangeEvent(CType(e.Row, FreightCompanyRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Follows the same pattern as OnRowChanged, but runs before the change is applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.FreightCompanyRowChangingEvent Is Nothing) Then
                RaiseEvent FreightCompanyRowChanging(Me, New FreightCompanyRowChangeEvent(CType(e.Row, FreightCompanyRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' After a delete, the row's current values can no longer be read, so handlers should use
        ''' e.Action or the row's original version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.FreightCompanyRowDeletedEvent Is Nothing) Then
                RaiseEvent FreightCompanyRowDeleted(Me, New FreightCompanyRowChangeEvent(CType(e.Row, FreightCompanyRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.FreightCompanyRowDeletingEvent Is Nothing) Then
                RaiseEvent FreightCompanyRowDeleting(Me, New FreightCompanyRowChangeEvent(CType(e.Row, FreightCompanyRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection instead of marking it Deleted, so no
        ''' pending delete is left for a later save.
        ''' </summary>
        Public Sub RemoveFreightCompanyRow(ByVal row As FreightCompanyRow)
            Me.Rows.Remove(row)
        End Sub

    End Class


    ''' <summary>
    ''' Typed row of the FreightCompany table.
    ''' </summary>
    Public Class FreightCompanyRow
        Inherits DataRow

        ''' <summary>
        ''' The owning typed table, cast once here; every property uses its cached columns.
        ''' </summary>
        Public tableFreightCompany As FreightCompanyDataTable

        ''' <summary>
        ''' Rows are only created through NewRowFromBuilder on a FreightCompanyDataTable, so this
        ''' cast matches the table type.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableFreightCompany = CType(Me.Table, FreightCompanyDataTable)
        End Sub

        Public Property FreightCompanyID() As Int32
            Get
                ' There is no DBNull guard here, because the column does not allow nulls and
                ' auto-increment always fills it.
                Return CType(MyBase.Item(Me.tableFreightCompany.FreightCompanyIDColumn), Int32)
            End Get
            Set(ByVal Value As Int32)
                MyBase.Item(Me.tableFreightCompany.FreightCompanyIDColumn) = Value
            End Set
        End Property

        Public Function IsFreightCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableFreightCompany.FreightCompanyIDColumn)
        End Function

        Public Property FreightCompanyDescription() As String
            Get
                ' Casting DBNull to String throws InvalidCastException, which is rethrown as
                ' StrongTypingException with the original error kept as its inner exception.
                Try
                    Return CType(MyBase.Item(Me.tableFreightCompany.FreightCompanyDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value FreightCompanyDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableFreightCompany.FreightCompanyDescriptionColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Callers can test this before reading FreightCompanyDescription to avoid the
        ''' StrongTypingException.
        ''' </summary>
        Public Function IsFreightCompanyDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableFreightCompany.FreightCompanyDescriptionColumn)
        End Function

        Public Sub SetFreightCompanyDescriptionNull()
            MyBase.Item(Me.tableFreightCompany.FreightCompanyDescriptionColumn) = Convert.DBNull
        End Sub

        Public Property FreightCompanyActive() As Boolean
            Get
                ' DBNull cannot be converted to Boolean, so a null value ends up in the same
                ' StrongTypingException as the description getter.
                Try
                    Return CType(MyBase.Item(Me.tableFreightCompany.FreightCompanyActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value FreightCompanyActive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableFreightCompany.FreightCompanyActiveColumn) = Value
            End Set
        End Property

        Public Function IsFreightCompanyActiveNull() As Boolean
            Return Me.IsNull(Me.tableFreightCompany.FreightCompanyActiveColumn)
        End Function

        Public Sub SetFreightCompanyActiveNull()
            MyBase.Item(Me.tableFreightCompany.FreightCompanyActiveColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class FreightCompanyRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Public fields holding the row and action passed to the constructor; Row and Action
        ''' return them.
        ''' </summary>
        Public eventRow As FreightCompanyRow
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As FreightCompanyRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As FreightCompanyRow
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
    ''' Handler signature shared by all four typed row events raised by FreightCompanyDataTable.
    ''' </summary>
    Public Delegate Sub FreightCompanyRowChangeEventHandler(ByVal sender As Object, ByVal e As FreightCompanyRowChangeEvent)

End Class
