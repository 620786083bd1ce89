' Reads rows of the CreditReason table from SQL Server and holds them in memory as strongly typed
' rows. CreditReasonDataReader builds a new data store and connection on each Open or
' OpenByCreditReasonID call, runs a fixed SELECT ordered by CreditReasonID, and returns a live
' IDataReader. Dispose or Close must follow to release that reader, its connection and the store.
' CreditReasonDataSet wraps one CreditReasonDataTable, whose three columns and primary key are
' either built by InitClass or rebound by name through InitVars after cloning or deserialization.
' Rows are created as CreditReasonRow by the table's row builder, and row notifications are
' re-raised as typed events carrying a CreditReasonRowChangeEvent.
Imports System.ComponentModel
Imports Deklarit.Data

#Region "RALBETO.CreditReasonDataReader Class"

''' <summary>
''' Provides a simple, forward-only, read-only, connected stream of database records for the CreditReason table.
''' </summary>
Public Class CreditReasonDataReader
    Implements IDisposable

    ''' <summary>
    ''' Guards Dispose so the release sequence runs once per Open; init_reader sets it back to
    ''' False, so a disposed instance can be opened again.
    ''' </summary>
    Private m_Disposed As Boolean
    ''' <summary>
    ''' These four fields hold the resources of the most recent Open call; each Open overwrites
    ''' them, so Dispose releases only what that last call created.
    ''' </summary>
    Private dsDefault As DataStore
    Private connDefault As ReadWriteConnection
    Private cmCreditReasonSelect5 As ReadWriteCommand
    Private CreditReasonSelect5 As IDataReader

    ''' <summary>
    ''' Does no work; the data store and connection are created only when Open or
    ''' OpenByCreditReasonID runs, so constructing an instance never touches the database.
    ''' </summary>
    Public Sub New()
        ' Purposely left blank
    End Sub

    ''' <summary>
    ''' Shared first step of both Open methods: builds a fresh DataStore from SqlServerHandler and
    ''' Configuration.ConnectionString and marks the instance as not yet disposed, so the next
    ''' Dispose will release it.
    ''' </summary>
    Private Sub init_reader()

        Initialize()

        ' Create a new DataStore object using the configured connection string.
        dsDefault = New DataStore(New SqlServerHandler(), Configuration.ConnectionString)

        ' Initialize has already cleared the flag; this assignment leaves the same state.
        m_Disposed = False
    End Sub

    ''' <summary>
    ''' Executes the SQL statement for the CreditReasonDataReader.
    ''' </summary>
    ''' <returns>An IDataReader that contains records from the CreditReason table.</returns>
    ''' <exception cref="DataException">The CreditReasonDataReader.Open method failed.</exception>
    Public Function Open() As IDataReader
        ' Initialize the class
        init_reader()

        ' Get a connection
        connDefault = dsDefault.GetReadWriteConnection()

        ' Create the command.
        cmCreditReasonSelect5 = connDefault.GetCommand("SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] ORDER BY [CreditReasonID] ", False)

        ' Create the data reader.
        CreditReasonSelect5 = cmCreditReasonSelect5.ExecuteReader(CommandBehavior.CloseConnection)

        ' Indicate Success
        Return CreditReasonSelect5
    End Function

    ''' <summary>
    ''' Executes the SQL query for the CreditReasonDataReader and adds filters.
    ''' </summary> 
    Public Function OpenByCreditReasonID(ByVal creditReasonID As Int32) As IDataReader
        ' Follows the same sequence as Open, but the WHERE clause limits the reader to rows whose
        ' ID equals the argument; for example, passing 7 yields the row with ID 7, or no rows when
        ' none has that ID.
        init_reader()

        ' Get a connection
        connDefault = dsDefault.GetReadWriteConnection()

        ' Create the command.
        cmCreditReasonSelect5 = connDefault.GetCommand("SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] FROM [CreditReason] WHERE [CreditReasonID] = @CreditReasonID ORDER BY [CreditReasonID] ", False)

        ' Add parameters
        If cmCreditReasonSelect5.IDbCommand.Parameters.Count = 0 Then
            ' The parameter is added only when the command carries none, so a command returned
            ' with parameters already in place is not given a duplicate @CreditReasonID.
            cmCreditReasonSelect5.IDbCommand.Parameters.Add(New Data.SqlClient.SqlParameter("@CreditReasonID", CType(System.Data.SqlDbType.Int, System.Data.SqlDbType)))
        End If
        ' Binds by position, which relies on @CreditReasonID being the command's only parameter,
        ' at index 0.
        cmCreditReasonSelect5.SetParameter(0, creditReasonID)

        ' Create the data reader.
        CreditReasonSelect5 = cmCreditReasonSelect5.ExecuteReader(CommandBehavior.CloseConnection)

        ' The caller reads from this reader. Because it was opened with
        ' CommandBehavior.CloseConnection, closing it also closes the connection. Dispose is still
        ' needed to release the DataStore.
        Return CreditReasonSelect5
    End Function

    ''' <summary>
    ''' The nested Try/Finally blocks make each release step run even if an earlier one throws: the
    ''' reader first, then the connection, then the store through Cleanup. The flag is set before
    ''' any step, so a repeated Dispose or a later Close does nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_Disposed = True
            Try
                CreditReasonSelect5.Close()
            Finally
                Try
                    connDefault.Close()
                Finally
                    Cleanup()
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only an alias for Dispose. After it, calling Open again recreates the store and clears the
    ''' disposed flag.
    ''' </summary>
    Public Sub Close()
        Dispose()
    End Sub

    ''' <summary>
    ''' Final step of Dispose: releases the DataStore that init_reader created.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Only resets the disposed flag; init_reader calls it before creating the store.
    ''' </summary>
    Private Sub Initialize()

        m_Disposed = False
    End Sub


End Class

#End Region

#Region "RALBETO.CreditReasonDataSet Class"

''' <summary>
''' Provides a typed DataSet for the CreditReason table.
''' </summary>
<Serializable(), Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
Public Class CreditReasonDataSet
    Inherits DataSet

#Region "General Description"
    ''' <summary>
    ''' Exposed both as this field and through the CreditReason property. InitVars reassigns it
    ''' whenever the table instance is replaced, as after Clone or deserialization.
    ''' </summary>
    Public tableCreditReason As CreditReasonDataTable

    ''' <summary>
    ''' Content visibility makes the designer serialize the table's contents rather than a reference
    ''' to it.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property CreditReason() As CreditReasonDataTable
        Get
            Return tableCreditReason
        End Get
    End Property

#End Region

#Region "Constructor(s)"
    ''' <summary>
    ''' Builds the schema from scratch; the serialization paths below rebuild it from XML instead.
    ''' </summary>
    Public Sub New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Writes this DataSet's schema into memory and rewinds the stream to position 0 before parsing
    ''' it back as an XmlSchema. Without the rewind, the read would start at the end of the written
    ''' data.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream()
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Reset clears current content, and the XML is first read into a scratch DataSet. The typed
    ''' table built from it copies only table-level settings, not columns. Merge with
    ''' MissingSchemaAction.Add then brings in the columns and rows, and InitVars binds the fields.
    ''' If the XML has no CreditReason table, tableCreditReason ends up Nothing.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        Me.Reset()
        Dim ds As DataSet = New DataSet()
        ds.ReadXml(reader)
        If (Not (ds.Tables("CreditReason")) Is Nothing) Then
            Me.Tables.Add(New CreditReasonDataTable(ds.Tables("CreditReason")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' Passing False for preserveChanges lets the incoming values overwrite any current ones.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        Me.InitVars()
    End Sub

#End Region

#Region "Serialization Constructor"
    ''' <summary>
    ''' When the stream carries a schema string, the DataSet is rebuilt from it the same way as in
    ''' ReadXmlSerializable; otherwise InitClass builds the default schema. In both cases
    ''' GetSerializationData then loads the serialized data into the result.
    ''' </summary>
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Not (strSchema) Is Nothing) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
            If (Not (ds.Tables("CreditReason")) Is Nothing) Then
                Me.Tables.Add(New CreditReasonDataTable(ds.Tables("CreditReason")))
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

#End Region

#Region "InitClass implementation"
    ''' <summary>
    ''' Sets the DataSet identity, creates and registers the single table, and attaches descriptive
    ''' string metadata as extended properties; no code in this class reads those properties back.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "CreditReasonDataSet"
        Me.Namespace = "http://www.tempuri.org/CreditReason"

        Me.tableCreditReason = New CreditReasonDataTable()
        Me.Tables.Add(Me.tableCreditReason)
        Me.ExtendedProperties.Add("DataAdapterName", "CreditReasonDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2104")
        Me.ExtendedProperties.Add("DataSetName", "CreditReasonDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICreditReasonDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "CreditReason")
        Me.ExtendedProperties.Add("ObjectDescription", "CreditReason")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
    End Sub

#End Region

#Region "Clone implementation"
    ''' <summary>
    ''' The base Clone copies the schema into a new CreditReasonDataSet; InitVars then points the
    ''' clone's field at the clone's own table.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As CreditReasonDataSet = CType(MyBase.Clone(), CreditReasonDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks up the table by the name "CreditReason" and rebinds its column fields. When no such
    ''' table exists, the field is Nothing and the column step is skipped.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableCreditReason = CType(MyBase.Tables("CreditReason"), CreditReasonDataTable)
        If (Not (Me.tableCreditReason) Is Nothing) Then
            Me.tableCreditReason.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps the standard serializer from writing tables and relations separately;
    ''' the schema travels through the XmlSchema and serialization paths above instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeCreditReason() As Boolean
        Return False
    End Function

#End Region

#Region "CreditReasonDataTable subclass"

    ''' <summary>
    ''' Typed table for CreditReason rows. It implements IEnumerable, so For Each over the table
    ''' walks its Rows.
    ''' </summary>
    <Serializable()> Public Class CreditReasonDataTable
        Inherits DataTable
        Implements IEnumerable

        ''' <summary>
        ''' Set by InitClass when the table is built fresh, or by InitVars when the columns already
        ''' exist after cloning or deserialization.
        ''' </summary>
        Public columnCreditReasonID As DataColumn
        Public columnCreditReasonDescription As DataColumn
        Public columnCreditReasonActive As DataColumn

        Friend Sub New()
            MyBase.New("CreditReason")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized state, and InitVars then
        ''' binds the three fields to them.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Copies table-level settings only, with no columns or rows; callers merge those in
        ''' afterwards. The source table must belong to a DataSet, because its DataSet's settings
        ''' are read. CaseSensitive, Locale and Namespace are copied only where they differ from
        ''' that DataSet's.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared through their ToString form, that is, the culture name.
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Shortcut to Rows.Count.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property CreditReasonIDColumn() As DataColumn
            Get
                Return Me.columnCreditReasonID
            End Get
        End Property

        Public ReadOnly Property CreditReasonDescriptionColumn() As DataColumn
            Get
                Return Me.columnCreditReasonDescription
            End Get
        End Property

        Public ReadOnly Property CreditReasonActiveColumn() As DataColumn
            Get
                Return Me.columnCreditReasonActive
            End Get
        End Property

        ''' <summary>
        ''' The cast always holds for rows the table created, because NewRowFromBuilder makes every
        ''' row a CreditReasonRow. An index outside the range of Rows throws from the Rows
        ''' collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As CreditReasonRow
            Get
                Return CType(Me.Rows(index), CreditReasonRow)
            End Get
        End Property

        ''' <summary>
        ''' Raised by the OnRow* overrides below, and only when a handler is attached.
        ''' </summary>
        Public Event CreditReasonRowChanged As CreditReasonRowChangeEventHandler

        Public Event CreditReasonRowChanging As CreditReasonRowChangeEventHandler

        Public Event CreditReasonRowDeleted As CreditReasonRowChangeEventHandler

        Public Event CreditReasonRowDeleting As CreditReasonRowChangeEventHandler

        Public Overloads Sub AddCreditReasonRow(ByVal row As CreditReasonRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The ID is not set here; AutoIncrement fills it. With seed and step both -1, three rows
        ''' added to an empty table get IDs -1, -2 and -3, which cannot collide with non-negative
        ''' IDs already loaded.
        ''' </summary>
        Public Overloads Function AddCreditReasonRow(ByVal creditReasonDescription As String, ByVal creditReasonActive As Boolean) As CreditReasonRow
            Dim rowCreditReasonRow As CreditReasonRow = CType(Me.NewRow(), CreditReasonRow)
            rowCreditReasonRow.Item("CreditReasonDescription") = creditReasonDescription
            rowCreditReasonRow.Item("CreditReasonActive") = creditReasonActive
            Me.Rows.Add(rowCreditReasonRow)
            Return rowCreditReasonRow
        End Function

        ''' <summary>
        ''' Uses the primary key on CreditReasonID set in InitClass, and returns Nothing when no row
        ''' has that ID.
        ''' </summary>
        Public Function FindByCreditReasonID(ByVal creditReasonID As Integer) As CreditReasonRow
            Return CType(Me.Rows.Find(New Object() {creditReasonID}), CreditReasonRow)
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        ''' <summary>
        ''' The base Clone copies columns and constraints; InitVars then points the typed column
        ''' fields at the clone's columns instead of leaving them unset.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As CreditReasonDataTable = CType(MyBase.Clone(), CreditReasonDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Binds each column field by name; a field becomes Nothing if the table lacks that column.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnCreditReasonID = Me.Columns("CreditReasonID")
            Me.columnCreditReasonDescription = Me.Columns("CreditReasonDescription")
            Me.columnCreditReasonActive = Me.Columns("CreditReasonActive")
        End Sub

        ''' <summary>
        ''' Builds the three columns, none of which allows DBNull, then makes CreditReasonID the
        ''' primary key. The extended properties are descriptive strings that this class never reads
        ''' back.
        ''' </summary>
        Public Sub InitClass()
            Me.columnCreditReasonID = New DataColumn("CreditReasonID", GetType(System.Int32), "", MappingType.Element)
            Me.columnCreditReasonID.AllowDBNull = False
            Me.columnCreditReasonID.Caption = "Credit Reason ID"
            Me.columnCreditReasonID.Unique = True
            Me.columnCreditReasonID.AutoIncrement = True
            ' A negative seed and step keep new in-memory IDs below zero: -1, then -2, and so on.
            Me.columnCreditReasonID.AutoIncrementSeed = -1
            Me.columnCreditReasonID.AutoIncrementStep = -1
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("IsKey", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCreditReasonID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnCreditReasonID.ExtendedProperties.Add("Description", "ID")
            Me.columnCreditReasonID.ExtendedProperties.Add("Length", "5")
            Me.columnCreditReasonID.ExtendedProperties.Add("Decimals", "0")
            Me.columnCreditReasonID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnCreditReasonID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCreditReasonID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCreditReasonID.ExtendedProperties.Add("Deklarit.InternalName", "CreditReasonID")
            Me.Columns.Add(Me.columnCreditReasonID)
            Me.columnCreditReasonDescription = New DataColumn("CreditReasonDescription", GetType(System.String), "", MappingType.Element)
            Me.columnCreditReasonDescription.AllowDBNull = False
            Me.columnCreditReasonDescription.Caption = "Credit Reason Description"
            ' Assigning a string longer than 50 characters to this column throws an
            ' ArgumentException.
            Me.columnCreditReasonDescription.MaxLength = 50
            ' A DBNull default combined with AllowDBNull False means a new row has no description
            ' until one is assigned, and it cannot be added to the table while the value is still
            ' missing.
            Me.columnCreditReasonDescription.DefaultValue = Convert.DBNull
            Me.columnCreditReasonDescription.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("IsKey", "false")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("Description", "Description")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("Length", "50")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("Decimals", "0")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCreditReasonDescription.ExtendedProperties.Add("Deklarit.InternalName", "CreditReasonDescription")
            Me.Columns.Add(Me.columnCreditReasonDescription)
            Me.columnCreditReasonActive = New DataColumn("CreditReasonActive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnCreditReasonActive.AllowDBNull = False
            Me.columnCreditReasonActive.Caption = "Credit Reason Active"
            Me.columnCreditReasonActive.DefaultValue = Convert.DBNull
            Me.columnCreditReasonActive.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnCreditReasonActive.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnCreditReasonActive.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnCreditReasonActive.ExtendedProperties.Add("IsKey", "false")
            Me.columnCreditReasonActive.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnCreditReasonActive.ExtendedProperties.Add("DeklaritType", "boolean")
            Me.columnCreditReasonActive.ExtendedProperties.Add("Description", "Active")
            Me.columnCreditReasonActive.ExtendedProperties.Add("Length", "1")
            Me.columnCreditReasonActive.ExtendedProperties.Add("Decimals", "0")
            Me.columnCreditReasonActive.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnCreditReasonActive.ExtendedProperties.Add("IsInReader", "true")
            Me.columnCreditReasonActive.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnCreditReasonActive.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnCreditReasonActive.ExtendedProperties.Add("Deklarit.InternalName", "CreditReasonActive")
            Me.Columns.Add(Me.columnCreditReasonActive)
            ' The primary key is what Rows.Find in FindByCreditReasonID relies on, and it enforces
            ' unique IDs.
            Me.PrimaryKey = New DataColumn() {Me.columnCreditReasonID}
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "CreditReason")
            Me.ExtendedProperties.Add("Description", "CreditReason")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub

        ''' <summary>
        ''' Returns a detached row with the typed accessors; it joins the table only after it is
        ''' passed to AddCreditReasonRow.
        ''' </summary>
        Public Function NewCreditReasonRow() As CreditReasonRow
            Dim rowCreditReasonRow As CreditReasonRow = CType(Me.NewRow(), CreditReasonRow)
            Return rowCreditReasonRow
        End Function

        ''' <summary>
        ''' Makes every row this table creates, whether through NewRow or by loading data, a
        ''' CreditReasonRow, which the casts in Item and AddCreditReasonRow depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CreditReasonRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(CreditReasonRow)
        End Function

        ''' <summary>
        ''' Runs the base handler first, then raises the typed event only when the hidden backing
        ''' field that VB declares for the event holds a handler. The same pattern repeats in the
        ''' three overrides below.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CreditReasonRowChangedEvent) Is Nothing) Then
                RaiseEvent CreditReasonRowChanged(Me, New CreditReasonRowChangeEvent(CType(e.Row, CreditReasonRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CreditReasonRowChangingEvent) Is Nothing) Then
                RaiseEvent CreditReasonRowChanging(Me, New CreditReasonRowChangeEvent(CType(e.Row, CreditReasonRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CreditReasonRowDeletedEvent) Is Nothing) Then
                RaiseEvent CreditReasonRowDeleted(Me, New CreditReasonRowChangeEvent(CType(e.Row, CreditReasonRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CreditReasonRowDeletingEvent) Is Nothing) Then
                RaiseEvent CreditReasonRowDeleting(Me, New CreditReasonRowChangeEvent(CType(e.Row, CreditReasonRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove drops the row from the collection entirely instead of marking it Deleted.
        ''' </summary>
        Public Sub RemoveCreditReasonRow(ByVal row As CreditReasonRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
#End Region

#Region "CreditReasonRow subclass"
    ''' <summary>
    ''' Typed row whose properties read and write the table's columns through the column fields.
    ''' </summary>
    Public Class CreditReasonRow
        Inherits DataRow

        ''' <summary>
        ''' Cached when the row is built so each property can reach the table's column objects.
        ''' </summary>
        Public tableCreditReason As CreditReasonDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableCreditReason = CType(Me.Table, CreditReasonDataTable)
        End Sub

        ''' <summary>
        ''' Unlike the two properties below, this getter does not wrap the cast, so a DBNull value
        ''' surfaces as an InvalidCastException.
        ''' </summary>
        Public Property CreditReasonID() As Integer
            Get
                Return CType(Me(Me.tableCreditReason.CreditReasonIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableCreditReason.CreditReasonIDColumn) = Value
            End Set
        End Property
        Public Function IsCreditReasonIDNull() As Boolean
            Return Me.IsNull(Me.tableCreditReason.CreditReasonIDColumn)
        End Function

        ''' <summary>
        ''' Reading DBNull makes the cast throw InvalidCastException, which the getter turns into a
        ''' StrongTypingException naming the column; call IsCreditReasonDescriptionNull first to
        ''' avoid it.
        ''' </summary>
        Public Property CreditReasonDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableCreditReason.CreditReasonDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CreditReasonDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableCreditReason.CreditReasonDescriptionColumn) = Value
            End Set
        End Property
        Public Function IsCreditReasonDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCreditReason.CreditReasonDescriptionColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull; the getter then throws StrongTypingException until a value is assigned
        ''' again.
        ''' </summary>
        Public Sub SetCreditReasonDescriptionNull()
            Me(Me.tableCreditReason.CreditReasonDescriptionColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Follows the same DBNull handling as CreditReasonDescription: the cast failure is
        ''' rethrown as a StrongTypingException.
        ''' </summary>
        Public Property CreditReasonActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableCreditReason.CreditReasonActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CreditReasonActive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableCreditReason.CreditReasonActiveColumn) = Value
            End Set
        End Property
        Public Function IsCreditReasonActiveNull() As Boolean
            Return Me.IsNull(Me.tableCreditReason.CreditReasonActiveColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull, so CreditReasonActive throws until the column receives a value.
        ''' </summary>
        Public Sub SetCreditReasonActiveNull()
            Me(Me.tableCreditReason.CreditReasonActiveColumn) = Convert.DBNull
        End Sub

    End Class
#End Region

#Region "CreditReasonRowChangeEvent subclass"
    ''' <summary>
    ''' Event data passed to the four typed row events: the affected row and the DataRowAction that
    ''' the base table reported for it.
    ''' </summary>
    Public Class CreditReasonRowChangeEvent
        Inherits EventArgs

        Public eventRow As CreditReasonRow
        Public eventAction As DataRowAction
        Public Sub New(ByVal row As CreditReasonRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As CreditReasonRow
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

    ''' <summary>
    ''' Signature shared by all four typed row events of CreditReasonDataTable.
    ''' </summary>
    Public Delegate Sub CreditReasonRowChangeEventHandler(ByVal sender As Object, ByVal e As CreditReasonRowChangeEvent)

End Class
#End Region
