''' <summary>
''' The UnitOfMeasure table as UnitOfMeasureDataAdapter reads and writes it. UnitOfMeasureID is the
''' identity key: the adapter writes the stored ID back after an insert. Description and flag are
''' required, as the adapter sends them on every insert and compares them on every update.
''' </summary>
<Serializable()> _
Public Class UnitOfMeasureDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Typed handle on the set's only table. InitClass sets it for a new instance and InitVars
    ''' rebinds it after a clone, so both paths must leave it pointing at the table held in Tables.
    ''' </summary>
    Private tableUnitOfMeasure As UnitOfMeasureDataTable

    ''' <summary>
    ''' Content visibility has component serialization write the table's members instead of
    ''' assigning the property, which has no setter.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property UnitOfMeasure() As UnitOfMeasureDataTable
        Get
            ' This is Nothing only after InitVars runs on a set holding no table named
            ' UnitOfMeasure.
            Return Me.tableUnitOfMeasure
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        ' Without InitClass the Tables collection stays empty and the UnitOfMeasure property
        ' returns Nothing.
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "UnitOfMeasureDataSet"
        Me.Namespace = "http://www.tempuri.org/UnitOfMeasure"
        Me.tableUnitOfMeasure = New UnitOfMeasureDataTable
        Me.Tables.Add(Me.tableUnitOfMeasure)
        ' These name/value pairs are metadata for code that inspects the set; nothing in this
        ' class reads them back.
        Me.ExtendedProperties.Add("DataAdapterName", "UnitOfMeasureDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "UnitOfMeasureDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IUnitOfMeasureDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "UnitOfMeasure")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As UnitOfMeasureDataSet = CType(MyBase.Clone, UnitOfMeasureDataSet)
        ' The base clone does not set the typed fields, so they are rebound by table name.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by name and then lets it rebind its own column fields. Clone depends on
    ''' this, because the copy's fields would otherwise still be unset.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableUnitOfMeasure = CType(Me.Tables("UnitOfMeasure"), UnitOfMeasureDataTable)
        If Not (Me.tableUnitOfMeasure Is Nothing) Then
            Me.tableUnitOfMeasure.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False keeps the Tables and Relations collections from being serialized as
    ''' properties of their own; the typed UnitOfMeasure property stands for the table instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Serializable()> _
    Public Class UnitOfMeasureDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Cached columns spare the row accessors a lookup by name. They stay Nothing until
        ''' InitClass or InitVars runs.
        ''' </summary>
        Private columnUnitOfMeasureID As DataColumn
        Private columnUnitOfMeasureDescription As DataColumn
        Private columnUnitOfMeasureActive As DataColumn

        Friend Sub New()
            MyBase.New("UnitOfMeasure")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows from the stream, so only the cached
        ''' column fields need rebinding.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Rows.Count also counts rows marked Deleted whose changes have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property UnitOfMeasureIDColumn() As DataColumn
            Get
                Return Me.columnUnitOfMeasureID
            End Get
        End Property

        Public ReadOnly Property UnitOfMeasureDescriptionColumn() As DataColumn
            Get
                Return Me.columnUnitOfMeasureDescription
            End Get
        End Property

        Public ReadOnly Property UnitOfMeasureActiveColumn() As DataColumn
            Get
                Return Me.columnUnitOfMeasureActive
            End Get
        End Property

        ''' <summary>
        ''' Deleted rows are returned too, and an index outside 0 to Count - 1 throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As UnitOfMeasureRow
            Get
                Return CType(Me.Rows(index), UnitOfMeasureRow)
            End Get
        End Property

        ''' <summary>
        ''' Rows.Add enforces the non-null columns, so Description and Active must be set on the row
        ''' before this call.
        ''' </summary>
        Public Sub AddUnitOfMeasureRow(ByVal row As UnitOfMeasureRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Find searches the primary key set in InitClass. A negative ID matches only a row added
        ''' here and not yet stored.
        ''' </summary>
        Public Function FindByUnitOfMeasureID(ByVal unitOfMeasureID As Integer) As UnitOfMeasureRow
            ' Returns Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {unitOfMeasureID}), UnitOfMeasureRow)
        End Function

        ''' <summary>
        ''' Each item is a UnitOfMeasureRow because NewRowFromBuilder creates every row of this
        ''' table.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' The base clone copies the schema but no rows, and it leaves the cached column fields
        ''' unset until InitVars rebinds them.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As UnitOfMeasureDataTable = CType(MyBase.Clone, UnitOfMeasureDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' A column missing under these names leaves its field Nothing, and the matching row
        ''' accessor then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnUnitOfMeasureID = MyBase.Columns("UnitOfMeasureID")
            Me.columnUnitOfMeasureDescription = MyBase.Columns("UnitOfMeasureDescription")
            Me.columnUnitOfMeasureActive = MyBase.Columns("UnitOfMeasureActive")
        End Sub

        Private Sub InitClass()
            ' Non-null, unique and the primary key, so every row must carry a distinct ID. The
            ' first two new rows of an empty table get -1 and then -2.
            Me.columnUnitOfMeasureID = New DataColumn("UnitOfMeasureID", GetType(Integer), "", System.Data.MappingType.Element)
            Me.columnUnitOfMeasureID.AllowDBNull = False
            Me.columnUnitOfMeasureID.Caption = "Unit Of Measure ID"
            Me.columnUnitOfMeasureID.Unique = True
            Me.columnUnitOfMeasureID.AutoIncrement = True
            ' New rows are numbered -1, -2 and so on, so they never meet a stored key.
            Me.columnUnitOfMeasureID.AutoIncrementSeed = -1
            Me.columnUnitOfMeasureID.AutoIncrementStep = -1
            MyBase.Columns.Add(Me.columnUnitOfMeasureID)
            Me.columnUnitOfMeasureDescription = New DataColumn("UnitOfMeasureDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnUnitOfMeasureDescription.AllowDBNull = False
            Me.columnUnitOfMeasureDescription.Caption = "Unit Of Measure Description"
            ' Assigning a string longer than 50 characters throws ArgumentException at once.
            Me.columnUnitOfMeasureDescription.MaxLength = 50
            ' A DBNull default on a non-null column means a new row fails on Rows.Add with
            ' NoNullAllowedException until a description is set.
            Me.columnUnitOfMeasureDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnUnitOfMeasureDescription)
            Me.columnUnitOfMeasureActive = New DataColumn("UnitOfMeasureActive", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnUnitOfMeasureActive.AllowDBNull = False
            Me.columnUnitOfMeasureActive.Caption = "Unit Of Measure Active"
            ' As with Description, Active has no usable default, so every new row must set it
            ' before being added.
            Me.columnUnitOfMeasureActive.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnUnitOfMeasureActive)
            ' The key is assigned after the column is added, because primary-key columns must
            ' already belong to this table.
            Me.PrimaryKey = New DataColumn() {Me.columnUnitOfMeasureID}
        End Sub

        Public Function NewUnitOfMeasureRow() As UnitOfMeasureRow
            Return CType(Me.NewRow, UnitOfMeasureRow)
        End Function

        ''' <summary>
        ''' NewRow goes through this override, which is why the cast in NewUnitOfMeasureRow
        ''' succeeds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New UnitOfMeasureRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(UnitOfMeasureRow)
        End Function
    End Class

    Public Class UnitOfMeasureRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Owning table, cached once so every accessor reaches its column without a lookup.
        ''' </summary>
        Private tableUnitOfMeasure As UnitOfMeasureDataTable

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableUnitOfMeasure = CType(Me.Table, UnitOfMeasureDataTable)
        End Sub

        Public Property UnitOfMeasureID() As Integer
            Get
                ' No wrapping here, so reading a DBNull ID surfaces as a plain
                ' InvalidCastException.
                Return CType(Me(Me.tableUnitOfMeasure.UnitOfMeasureIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.tableUnitOfMeasure.UnitOfMeasureIDColumn) = Value
            End Set
        End Property

        Public Function IsUnitOfMeasureIDNull() As Boolean
            Return Me.IsNull(Me.tableUnitOfMeasure.UnitOfMeasureIDColumn)
        End Function

        Public Property UnitOfMeasureDescription() As String
            Get
                ' A new row holds DBNull until a value is set, and this cast then throws
                ' InvalidCastException; check IsUnitOfMeasureDescriptionNull first.
                Return CType(Me(Me.tableUnitOfMeasure.UnitOfMeasureDescriptionColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableUnitOfMeasure.UnitOfMeasureDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsUnitOfMeasureDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableUnitOfMeasure.UnitOfMeasureDescriptionColumn)
        End Function

        Public Property UnitOfMeasureActive() As Boolean
            Get
                Return CType(Me(Me.tableUnitOfMeasure.UnitOfMeasureActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableUnitOfMeasure.UnitOfMeasureActiveColumn) = Value
            End Set
        End Property

        Public Function IsUnitOfMeasureActiveNull() As Boolean
            Return Me.IsNull(Me.tableUnitOfMeasure.UnitOfMeasureActiveColumn)
        End Function
    End Class
End Class
