' Defines a strongly typed DataSet that holds one EmployeePosition table, with an integer key
' column and a required name column of at most 50 characters. The outer set creates and tracks the
' table, and the nested table class builds the columns and raises typed row events. The row class
' exposes typed accessors, and the event-args class and delegate carry those events. The typed
' fields, such as tableEmployeePosition and the column fields, are only references into the Tables
' and Columns collections. Every path that rebuilds those collections (XML read, deserialization,
' Clone) therefore calls InitVars afterwards to rebind them.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml
Imports System.Data
Imports System.Runtime.Serialization
Imports System.ComponentModel.Design.Serialization

<Global.System.ComponentModel.Designer("Deklarit.Designer.BCDesigner, DKDesigner")> _
<Serializable()> _
Public Class EmployeePositionDataSet
    Inherits DataSet

    ''' <summary>
    ''' Points into Me.Tables. It is set by InitClass or rebound by InitVars, and it is Nothing when
    ''' no table named EmployeePosition exists.
    ''' </summary>
    Public tableEmployeePosition As EmployeePositionDataTable

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property EmployeePosition() As EmployeePositionDataTable
        Get
            Return Me.tableEmployeePosition
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' Round-trips the current schema through a MemoryStream: WriteXmlSchema fills the stream, and
    ''' the position is reset to 0 so that XmlSchema.Read starts at the beginning rather than at the
    ''' end of the written data.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the table built by the constructor so that the incoming XML alone defines
        ' the contents; the XML is read into a plain DataSet first and then copied over.
        Me.Reset()
        Dim ds As New DataSet
        ds.ReadXml(reader)
        If Not ds.Tables("EmployeePosition") Is Nothing Then
            ' The copy constructor carries only table-level settings, not columns. The Merge below
            ' adds the columns and rows, and InitVars then binds the typed fields to them.
            Me.Tables.Add(New EmployeePositionDataTable(ds.Tables("EmployeePosition")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' MissingSchemaAction.Add lets Merge create any columns or tables this set lacks, and
        ' preserveChanges False lets incoming values overwrite current ones.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        Me.InitVars()
    End Sub

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Reads the schema string stored under the key XmlSchema. When that string is absent, the
        ' set falls back to its default layout through InitClass, and in either case
        ' GetSerializationData then loads the serialized data.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If Not strSchema Is Nothing Then
            Dim ds As New DataSet
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If Not ds.Tables("EmployeePosition") Is Nothing Then
                Me.Tables.Add(New EmployeePositionDataTable(ds.Tables("EmployeePosition")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else
            InitClass()
        End If
        GetSerializationData(info, context)
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "EmployeePositionDataSet"
        Me.Namespace = "http://www.tempuri.org/EmployeePosition"

        Me.tableEmployeePosition = New EmployeePositionDataTable()
        Me.Tables.Add(Me.tableEmployeePosition)
        ' These entries are string metadata on the set, and nothing in this file reads them.
        ' Adding a key that is already present would throw, so InitClass must run only once per
        ' instance.
        Me.ExtendedProperties.Add("DataAdapterName", "EmployeePositionDataAdapter")
        Me.ExtendedProperties.Add("Deklarit.PermissionBaseId", "2011")
        Me.ExtendedProperties.Add("DataSetName", "EmployeePositionDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IEmployeePositionDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "EmployeePosition")
        Me.ExtendedProperties.Add("ObjectDescription", "EmployeePosition")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("ObjectPath", "\BusinessComponents")

        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DataChangeFrequency", "PrettyOften")
        Me.ExtendedProperties.Add("CachePriority", "Medium")
    End Sub

    Public Overrides Function Clone() As DataSet
        ' The base Clone copies the schema into a new instance; InitVars then rebinds the clone's
        ' typed field by looking the table up by name in the clone itself.
        Dim cln As EmployeePositionDataSet = CType(MyBase.Clone(), EmployeePositionDataSet)
        cln.InitVars()
        Return cln
    End Function

    Friend Sub InitVars()
        ' CType of a missing table yields Nothing, which the check below skips. A table with this
        ' name that is not of the typed class would make the cast throw.
        Me.tableEmployeePosition = CType(Me.Tables("EmployeePosition"), EmployeePositionDataTable)
        If Not Me.tableEmployeePosition Is Nothing Then
            Me.tableEmployeePosition.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False from these ShouldSerialize methods keeps the designer's code serializer from
    ''' writing out the tables, the relations and the typed property, so the layout comes only from
    ''' InitClass.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeEmployeePosition() As Boolean
        Return False
    End Function

    <Serializable()> _
    Public Class EmployeePositionDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        Public columnEmployeePositionID As DataColumn
        Public columnEmployeePosition As DataColumn
        ''' <summary>
        ''' Builds a table named EmployeePosition together with its columns and key; the set's
        ''' InitClass uses this constructor.
        ''' </summary>
        Friend Sub New()
            MyBase.New("EmployeePosition")
            InitClass()
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The base constructor restores the columns from the serialized data, so only the
            ' typed column fields need rebinding.
            MyBase.New(info, context)
            InitVars()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' Settings are copied only where they differ from the source's DataSet, so matching
            ' values stay inherited from the set this table joins. The source must belong to a
            ' DataSet, or these reads of table.DataSet throw.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their names rather than as objects.
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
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
                ' Rows.Count also includes rows marked Deleted until AcceptChanges removes them.
                Return Me.Rows.Count
            End Get
        End Property
        Public ReadOnly Property EmployeePositionIDColumn() As DataColumn
            Get
                Return Me.columnEmployeePositionID
            End Get
        End Property

        Public ReadOnly Property EmployeePositionColumn() As DataColumn
            Get
                Return Me.columnEmployeePosition
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As EmployeePositionRow
            Get
                ' The cast holds because NewRowFromBuilder makes every row an EmployeePositionRow;
                ' an index outside 0 to Count-1 throws from Rows.
                Return CType(Me.Rows(index), EmployeePositionRow)
            End Get
        End Property

        Public Event EmployeePositionRowChanged As EmployeePositionRowChangeEventHandler

        Public Event EmployeePositionRowChanging As EmployeePositionRowChangeEventHandler

        Public Event EmployeePositionRowDeleted As EmployeePositionRowChangeEventHandler

        Public Event EmployeePositionRowDeleting As EmployeePositionRowChangeEventHandler

        Public Overloads Sub AddEmployeePositionRow(ByVal row As EmployeePositionRow)
            Me.Rows.Add(CType(row, DataRow))
        End Sub

        Public Overloads Function AddEmployeePositionRow(ByVal employeePosition As String) As EmployeePositionRow
            ' Only the name is set here. The ID comes from the column's auto-increment, which
            ' starts at -1 and steps by -1, so the first three rows added this way get -1, -2 and
            ' -3.
            Dim rowEmployeePositionRow As EmployeePositionRow = CType(Me.NewRow(), EmployeePositionRow)

            ' The column caps the length at 50, so a longer string is rejected at this assignment,
            ' before the row is added.
            rowEmployeePositionRow("EmployeePosition") = employeePosition
            Me.Rows.Add(CType(rowEmployeePositionRow, DataRow))
            Return rowEmployeePositionRow
        End Function

        Public Function FindByEmployeePositionID(ByVal employeePositionID As Integer) As EmployeePositionRow
            ' Rows.Find searches on the primary key set in InitClass and returns Nothing when no
            ' row has that ID.
            Return CType(Me.Rows.Find(New Object() {employeePositionID}), EmployeePositionRow)
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Enumerates the underlying Rows collection, so each item is an EmployeePositionRow
            ' typed as Object.
            Return Me.Rows.GetEnumerator
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As EmployeePositionDataTable = CType(MyBase.Clone, EmployeePositionDataTable)
            ' Rebinds the column fields to the clone's own columns instead of this table's.
            cln.InitVars()
            Return cln
        End Function

        Friend Sub InitVars()
            ' Columns are looked up by name, so a field stays Nothing if the schema lacks that
            ' column.
            Me.columnEmployeePositionID = Me.Columns("EmployeePositionID")
            Me.columnEmployeePosition = Me.Columns("EmployeePosition")
        End Sub

        Public Sub InitClass()
            ' The ID column is required, unique and auto-incrementing downward from -1; together
            ' with the PrimaryKey set below, it backs FindByEmployeePositionID.
            Me.columnEmployeePositionID = New DataColumn("EmployeePositionID", GetType(System.Int32), "", System.Data.MappingType.Element)
            Me.columnEmployeePositionID.AllowDBNull = False
            Me.columnEmployeePositionID.Caption = "Employee Position ID"
            Me.columnEmployeePositionID.Unique = True
            Me.columnEmployeePositionID.AutoIncrement = True
            Me.columnEmployeePositionID.AutoIncrementSeed = -1
            Me.columnEmployeePositionID.AutoIncrementStep = -1
            ' The ExtendedProperties entries are plain strings attached to the column, and nothing
            ' in this file reads them back.
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("AutoNumber", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("IsKey", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("DeklaritType", "int")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Description", "Employee Position ID")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Length", "5")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeePositionID.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("DomainType", "AutoIDType")
            Me.columnEmployeePositionID.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeePositionID.ExtendedProperties.Add("Deklarit.InternalName", "EmployeePositionID")
            Me.Columns.Add(Me.columnEmployeePositionID)
            Me.columnEmployeePosition = New DataColumn("EmployeePosition", GetType(System.String), "", System.Data.MappingType.Element)
            Me.columnEmployeePosition.AllowDBNull = False
            Me.columnEmployeePosition.Caption = "Employee Position"
            Me.columnEmployeePosition.MaxLength = 50
            ' The default is DBNull while nulls are disallowed, so a new row needs its name set
            ' before the table will accept it.
            Me.columnEmployeePosition.DefaultValue = System.Convert.DBNull
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsDescription", "false")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsVisibleOnForm", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsVisibleOnWorkWith", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("IsKey", "false")
            Me.columnEmployeePosition.ExtendedProperties.Add("ReadOnly", "false")
            Me.columnEmployeePosition.ExtendedProperties.Add("DeklaritType", "svchar")
            Me.columnEmployeePosition.ExtendedProperties.Add("Description", "Employee Position")
            Me.columnEmployeePosition.ExtendedProperties.Add("Length", "50")
            Me.columnEmployeePosition.ExtendedProperties.Add("Decimals", "0")
            Me.columnEmployeePosition.ExtendedProperties.Add("IsDomainAttribute", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("DomainType", "NameType")
            Me.columnEmployeePosition.ExtendedProperties.Add("AllowDBNulls", "false")
            Me.columnEmployeePosition.ExtendedProperties.Add("IsInReader", "true")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.Casing", "default")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.IsPassword", "false")
            Me.columnEmployeePosition.ExtendedProperties.Add("Deklarit.InternalName", "EmployeePosition")
            Me.Columns.Add(Me.columnEmployeePosition)
            ' Setting PrimaryKey is what lets Rows.Find look rows up by their ID.
            Me.PrimaryKey = New DataColumn() {Me.columnEmployeePositionID}
            Me.ExtendedProperties.Add("ParentLvl", "")
            Me.ExtendedProperties.Add("LevelName", "EmployeePosition")
            Me.ExtendedProperties.Add("Description", "EmployeePosition")
            Me.ExtendedProperties.Add("Deklarit.EditInDataGrid", "True")
        End Sub

        Public Function NewEmployeePositionRow() As EmployeePositionRow
            Dim rowEmployeePositionRow As EmployeePositionRow = CType(Me.NewRow(), EmployeePositionRow)
            Return rowEmployeePositionRow
        End Function
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' NewRowFromBuilder and GetRowType together make NewRow produce EmployeePositionRow
            ' instances, which the CType calls elsewhere rely on.
            Return New EmployeePositionRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(EmployeePositionRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base call raises the plain RowChanged event first. The typed event follows only
            ' when a handler is attached, which is checked through the hidden
            ' EmployeePositionRowChangedEvent field that VB creates for the event.
            MyBase.OnRowChanged(e)
            If Not (Me.EmployeePositionRowChangedEvent Is Nothing) Then
                RaiseEvent EmployeePositionRowChanged(Me, New EmployeePositionRowChangeEvent(CType(e.Row, EmployeePositionRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Uses the same order as OnRowChanged, but before the change is applied: plain
            ' RowChanging handlers run first, then typed ones.
            MyBase.OnRowChanging(e)
            If Not (Me.EmployeePositionRowChangingEvent Is Nothing) Then
                RaiseEvent EmployeePositionRowChanging(Me, New EmployeePositionRowChangeEvent(CType(e.Row, EmployeePositionRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            ' Uses the same order again: the plain RowDeleted handlers run first, then the typed
            ' event.
            MyBase.OnRowDeleted(e)
            If Not (Me.EmployeePositionRowDeletedEvent Is Nothing) Then
                RaiseEvent EmployeePositionRowDeleted(Me, New EmployeePositionRowChangeEvent(CType(e.Row, EmployeePositionRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Plain RowDeleting handlers run before the typed ones, while the row has not yet been
            ' deleted.
            MyBase.OnRowDeleting(e)
            If Not (Me.EmployeePositionRowDeletingEvent Is Nothing) Then
                RaiseEvent EmployeePositionRowDeleting(Me, New EmployeePositionRowChangeEvent(CType(e.Row, EmployeePositionRow), e.Action))
            End If
        End Sub

        Public Sub RemoveEmployeePositionRow(ByVal row As EmployeePositionRow)
            ' Rows.Remove drops the row outright instead of marking it Deleted, so the row does
            ' not appear among pending deletions.
            Me.Rows.Remove(CType(row, DataRow))
        End Sub

    End Class

    Public Class EmployeePositionRow
        Inherits DataRow

        Public tableEmployeePosition As EmployeePositionDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table so that the property accessors can reach its typed column
            ' fields.
            Me.tableEmployeePosition = CType(Me.Table, EmployeePositionDataTable)
        End Sub

        Public Property EmployeePositionID() As Integer
            Get
                ' The cast throws if the stored value is DBNull, so check IsEmployeePositionIDNull
                ' first when that can occur.
                Return CType(Me(Me.tableEmployeePosition.EmployeePositionIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableEmployeePosition.EmployeePositionIDColumn) = Value
            End Set
        End Property

        Public Function IsEmployeePositionIDNull() As Boolean
            Return Me.IsNull(Me.tableEmployeePosition.EmployeePositionIDColumn)
        End Function

        Public Property EmployeePosition() As String
            Get
                Try
                    ' A DBNull value fails the String cast with InvalidCastException, which is
                    ' rethrown as StrongTypingException naming the column; test with
                    ' IsEmployeePositionNull first.
                    Return CType(Me(Me.tableEmployeePosition.EmployeePositionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value EmployeePosition because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableEmployeePosition.EmployeePositionColumn) = Value
            End Set
        End Property

        Public Function IsEmployeePositionNull() As Boolean
            Return Me.IsNull(Me.tableEmployeePosition.EmployeePositionColumn)
        End Function

        ''' <summary>
        ''' Pairs with IsEmployeePositionNull and stores DBNull rather than an empty string.
        ''' </summary>
        Public Sub SetEmployeePositionNull()
            Me(Me.tableEmployeePosition.EmployeePositionColumn) = System.Convert.DBNull
        End Sub

    End Class
    Public Class EmployeePositionRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Public field behind the Row property, set once by the constructor.
        ''' </summary>
        Public eventRow As EmployeePositionRow

        ''' <summary>
        ''' Public field behind the Action property, recording which DataRowAction triggered the
        ''' event.
        ''' </summary>
        Public eventAction As DataRowAction

        Public Sub New(ByVal row As EmployeePositionRow, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As EmployeePositionRow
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
    ''' Signature shared by all four typed row events declared on EmployeePositionDataTable.
    ''' </summary>
    Public Delegate Sub EmployeePositionRowChangeEventHandler(ByVal sender As Object, ByVal e As EmployeePositionRowChangeEvent)

End Class
