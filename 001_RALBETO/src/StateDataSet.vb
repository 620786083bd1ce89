' Defines a typed DataSet whose single State table holds StateRow objects, with typed events
' wrapping the table's row-change notifications. The table can be built in three ways: fresh by
' InitClass, from an untyped DataSet by ReadFrom when XML or a stored schema is read, or by the
' base table's own deserialization. Each path ends in InitVars, which points the private
' tableState and column fields at the columns the table holds, so the typed properties keep
' working. Clone re-runs InitVars for the same reason.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the State table that StateDataAdapter loads and saves.
''' </summary>
<Serializable()> _
Public Class StateDataSet
    Inherits DataSet

    ''' <summary>
    ''' Set by InitClass or InitVars; stays Nothing after ReadFrom on data with no State table, and
    ''' the State property then returns Nothing.
    ''' </summary>
    Private tableState As StateDataTable

    ''' <summary>
    ''' Content visibility makes the designer serialize the table's contents rather than replace the
    ''' property's reference.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property State() As StateDataTable
        Get
            Return tableState
        End Get
    End Property

    ''' <summary>
    ''' A new set starts with an empty State table that already has its key and columns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    ''' <summary>
    ''' The schema is written to memory and parsed back into an XmlSchema object.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewound so the schema reader starts at the first byte written.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' The XML is read into an untyped DataSet first; ReadFrom then moves its State rows into the
    ''' typed table.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the current table, so the incoming XML replaces the contents.
        Reset()
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ReadFrom(ds)
    End Sub

    ''' <summary>
    ''' The schema string is read from the serialized info under the name "XmlSchema".
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With a stored schema the typed table is rebuilt from it; otherwise the default one is built.
        If (Not strSchema Is Nothing) Then
            Dim ds As DataSet = New DataSet()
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
        ' Only a table named exactly "State" becomes a StateDataTable; any other table arrives
        ' through the Merge as a plain DataTable.
        If (Not ds.Tables("State") Is Nothing) Then
            Me.Tables.Add(New StateDataTable(ds.Tables("State")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' MissingSchemaAction.Add lets the Merge create the columns of the typed table, which
        ' ReadFrom added with none.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' The extended properties name the adapter, the interface and the object type that go with
    ''' this set.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "StateDataSet"
        Me.Namespace = "http://www.tempuri.org/State"
        Me.tableState = New StateDataTable()
        Me.Tables.Add(Me.tableState)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "StateDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "StateDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IStateDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "State")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    ''' <summary>
    ''' InitVars points the copy's tableState at the State table the copy holds.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As StateDataSet = CType(MyBase.Clone, StateDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Runs after every path that builds or copies the table outside InitClass.
    ''' </summary>
    Friend Sub InitVars()
        ' Nothing when the set holds no State table.
        Me.tableState = CType(MyBase.Tables("State"), StateDataTable)
        If (Not Me.tableState Is Nothing) Then
            Me.tableState.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Designer serialization skips the Tables and Relations collections; the typed State property
    ''' is serialized instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Follows the ShouldSerialize pattern for the State property.
    ''' </summary>
    Private Function ShouldSerializeState() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed State table: ID (key, auto-numbered by the database) and name.
    ''' </summary>
    <Serializable()> _
    Public Class StateDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Set by InitClass or InitVars; the StateRow properties read and write through them.
        ''' </summary>
        Private columnStateID As DataColumn
        Private columnStateName As DataColumn

        Friend Sub New()
            MyBase.New("State")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base restores the columns and rows; InitVars then rebinds the column fields to them.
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
            ' A setting equal to the source's DataSet is left at this table's default, so the
            ' table keeps following whichever set it joins.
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
        ''' The number of rows in Rows, including rows marked Deleted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property StateIDColumn() As DataColumn
            Get
                Return columnStateID
            End Get
        End Property

        Public ReadOnly Property StateNameColumn() As DataColumn
            Get
                Return columnStateName
            End Get
        End Property

        ''' <summary>
        ''' Each row is a StateRow because NewRowFromBuilder makes it one; an index outside 0 to
        ''' Count - 1 throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As StateRow
            Get
                Return CType(Me.Rows(index), StateRow)
            End Get
        End Property

        ''' <summary>
        ''' Raised by the On overrides below, after the base handlers, with the row already cast to
        ''' StateRow.
        ''' </summary>
        Public Event StateRowChanged As StateRowChangeEventHandler
        Public Event StateRowChanging As StateRowChangeEventHandler
        Public Event StateRowDeleted As StateRowChangeEventHandler
        Public Event StateRowDeleting As StateRowChangeEventHandler

        ''' <summary>
        ''' The row must come from this table's NewStateRow and not already be in a table, or
        ''' Rows.Add throws.
        ''' </summary>
        Public Overloads Sub AddStateRow(ByVal row As StateRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' On an empty table, AddStateRow("Victoria") gives StateID -1 and the next call gives -2,
        ''' until the database supplies the real keys.
        ''' </summary>
        Public Overloads Function AddStateRow(ByVal stateName As String) As StateRow
            ' The key is left unset; the column's auto-increment supplies it.
            Dim rowStateRow As StateRow = CType(Me.NewRow, StateRow)
            rowStateRow("StateName") = stateName
            Me.Rows.Add(rowStateRow)
            Return rowStateRow
        End Function

        Public Function FindByStateID(ByVal stateID As Integer) As StateRow
            ' Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {stateID}), StateRow)
        End Function

        ''' <summary>
        ''' Enumerates the rows as DataRow objects; a For Each over StateRow casts each one.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As StateDataTable = CType(MyBase.Clone, StateDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Called by the base when it copies the table, so copies are StateDataTable too.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New StateDataTable()
        End Function

        Friend Sub InitVars()
            ' Columns are found by name; these strings must match those in InitClass.
            Me.columnStateID = MyBase.Columns("StateID")
            Me.columnStateName = MyBase.Columns("StateName")
        End Sub

        ''' <summary>
        ''' Builds the columns from scratch; InitVars binds to existing ones instead.
        ''' </summary>
        Public Sub InitClass()
            Me.columnStateID = New DataColumn("StateID", GetType(System.Int32), "", MappingType.Element)
            Me.columnStateID.Caption = "State ID"
            Me.columnStateID.AllowDBNull = False
            ' Unique together with the primary key below makes a second row with the same StateID
            ' fail when added.
            Me.columnStateID.Unique = True
            Me.columnStateID.AutoIncrement = True
            ' New rows count down from -1 until the database hands out the real key.
            Me.columnStateID.AutoIncrementSeed = -1
            Me.columnStateID.AutoIncrementStep = -1
            Me.Columns.Add(Me.columnStateID)
            Me.columnStateName = New DataColumn("StateName", GetType(System.String), "", MappingType.Element)
            Me.columnStateName.Caption = "State Name"
            Me.columnStateName.AllowDBNull = False
            ' Setting a name longer than 50 characters throws.
            Me.columnStateName.MaxLength = 50
            ' With AllowDBNull False, a row added without a StateName is rejected with this DBNull
            ' default.
            Me.columnStateName.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnStateName)
            ' FindByStateID needs this primary key.
            Me.PrimaryKey = New DataColumn() {Me.columnStateID}
        End Sub

        ''' <summary>
        ''' The returned row is detached until AddStateRow adds it.
        ''' </summary>
        Public Function NewStateRow() As StateRow
            Return CType(Me.NewRow, StateRow)
        End Function

        ''' <summary>
        ''' This override makes every row of the table a StateRow, so the casts in Item and the
        ''' events hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New StateRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(StateRow)
        End Function

        ' The base handler runs first; each typed event is raised only when it has subscribers.
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.StateRowChangedEvent Is Nothing) Then
                RaiseEvent StateRowChanged(Me, New StateRowChangeEvent(CType(e.Row, StateRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.StateRowChangingEvent Is Nothing) Then
                RaiseEvent StateRowChanging(Me, New StateRowChangeEvent(CType(e.Row, StateRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.StateRowDeletedEvent Is Nothing) Then
                RaiseEvent StateRowDeleted(Me, New StateRowChangeEvent(CType(e.Row, StateRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.StateRowDeletingEvent Is Nothing) Then
                RaiseEvent StateRowDeleting(Me, New StateRowChangeEvent(CType(e.Row, StateRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove drops the row outright, so no deletion is left for an adapter to send;
        ''' DataRow.Delete marks it Deleted instead.
        ''' </summary>
        Public Sub RemoveStateRow(ByVal row As StateRow)
            Me.Rows.Remove(row)
        End Sub
    End Class


    ''' <summary>
    ''' Typed row giving strongly typed access to the State columns.
    ''' </summary>
    Public Class StateRow
        Inherits DataRow

        ''' <summary>
        ''' Taken from the row's table when the row is built, and used to find the column fields.
        ''' </summary>
        Private tableState As StateDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableState = CType(Me.Table, StateDataTable)
        End Sub

        Public Property StateID() As Integer
            Get
                ' Casting a null value throws; IsStateIDNull tests for it first.
                Return CType(MyBase.Item(Me.tableState.StateIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableState.StateIDColumn) = Value
            End Set
        End Property

        Public Function IsStateIDNull() As Boolean
            Return Me.IsNull(Me.tableState.StateIDColumn)
        End Function

        Public Property StateName() As String
            Get
                ' A row from NewStateRow has a null name until one is set, so this cast throws
                ' before then; test IsStateNameNull first.
                Return CType(MyBase.Item(Me.tableState.StateNameColumn), String)
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableState.StateNameColumn) = Value
            End Set
        End Property

        Public Function IsStateNameNull() As Boolean
            Return Me.IsNull(Me.tableState.StateNameColumn)
        End Function

    End Class


    ''' <summary>
    ''' Pairs the changed row with the action (add, change, delete and so on) the table reported for
    ''' it.
    ''' </summary>
    Public Class StateRowChangeEvent
        Inherits EventArgs

        Private eventRow As StateRow
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As StateRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As StateRow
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
    ''' The handler signature of all four typed row events of StateDataTable.
    ''' </summary>
    Public Delegate Sub StateRowChangeEventHandler(ByVal sender As Object, ByVal e As StateRowChangeEvent)

End Class
