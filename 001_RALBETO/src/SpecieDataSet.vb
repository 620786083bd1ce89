''' <summary>
''' The Specie table as SpecieDataAdapter reads and writes it. SpecieCode is the identity key: the
''' adapter writes the stored code back after an insert. Description and flag are required, as the
''' adapter sends them on every insert and compares them on every update.
''' </summary>
<Serializable()> _
Public Class SpecieDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Set by InitClass when the set is built and rebound by InitVars after Clone; the Specie
    ''' property hands out this same instance.
    ''' </summary>
    Private tableSpecie As SpecieDataTable

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Specie() As SpecieDataTable
        Get
            Return Me.tableSpecie
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Runs once from the constructor. A second run would fail, because ExtendedProperties.Add
    ''' throws ArgumentException on a key that is already present.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "SpecieDataSet"
        Me.Namespace = "http://www.tempuri.org/Specie"
        Me.tableSpecie = New SpecieDataTable
        Me.Tables.Add(Me.tableSpecie)
        ' These entries record the names of the adapter, its interface, the object and the
        ' namespace as metadata on the set; nothing in this class reads them back.
        Me.ExtendedProperties.Add("DataAdapterName", "SpecieDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "SpecieDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ISpecieDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "Specie")
        Me.ExtendedProperties.Add("ObjectType", "BusinessComponent")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As SpecieDataSet = CType(MyBase.Clone, SpecieDataSet)
        ' The base clone does not set the typed fields, so they are rebound by table name.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks up the table by the name "Specie". When there is no such table, the field becomes
    ''' Nothing and the column rebinding is skipped. A table of that name that is not a
    ''' SpecieDataTable would make the CType throw InvalidCastException.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableSpecie = CType(Me.Tables("Specie"), SpecieDataTable)
        If Not (Me.tableSpecie Is Nothing) Then
            Me.tableSpecie.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False here and in ShouldSerializeRelations keeps designer serialization from
    ''' writing the Tables and Relations collections. The Specie property, marked Content, carries
    ''' the table instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Serializable()> _
    Public Class SpecieDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        Private columnSpecieCode As DataColumn
        Private columnSpecieDescription As DataColumn
        Private columnSpecieActive As DataColumn

        Friend Sub New()
            MyBase.New("Specie")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' On deserialization the base restores the columns and rows and InitClass does not run, so
        ''' InitVars has to find the column fields by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that have not yet been
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property SpecieCodeColumn() As DataColumn
            Get
                Return Me.columnSpecieCode
            End Get
        End Property

        Public ReadOnly Property SpecieDescriptionColumn() As DataColumn
            Get
                Return Me.columnSpecieDescription
            End Get
        End Property

        Public ReadOnly Property SpecieActiveColumn() As DataColumn
            Get
                Return Me.columnSpecieActive
            End Get
        End Property

        ''' <summary>
        ''' Index follows the order of Rows; an index out of range throws IndexOutOfRangeException.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As SpecieRow
            Get
                Return CType(Me.Rows(index), SpecieRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from NewSpecieRow on this table. Description and active flag start as
        ''' DBNull and do not allow it, so adding a row before both are set raises
        ''' NoNullAllowedException. A SpecieCode already present raises ConstraintException.
        ''' </summary>
        Public Sub AddSpecieRow(ByVal row As SpecieRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Relies on the primary key set at the end of InitClass.
        ''' </summary>
        Public Function FindBySpecieCode(ByVal specieCode As Short) As SpecieRow
            ' Returns Nothing when no row has this key.
            Return CType(Me.Rows.Find(New Object() {specieCode}), SpecieRow)
        End Function

        ''' <summary>
        ''' Yields plain DataRow objects, each of which can be cast to SpecieRow because of
        ''' NewRowFromBuilder.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' The base copies only the schema, not the rows; InitVars then points the column fields at
        ''' the copy's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As SpecieDataTable = CType(MyBase.Clone, SpecieDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' These names must match the strings used in InitClass, or the fields end up as Nothing
        ''' and every typed row accessor fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnSpecieCode = MyBase.Columns("SpecieCode")
            Me.columnSpecieDescription = MyBase.Columns("SpecieDescription")
            Me.columnSpecieActive = MyBase.Columns("SpecieActive")
        End Sub

        Private Sub InitClass()
            ' Short limits keys to the range -32768 to 32767, on both stored rows and the negative
            ' numbers given to new ones.
            Me.columnSpecieCode = New DataColumn("SpecieCode", GetType(Short), "", System.Data.MappingType.Element)
            Me.columnSpecieCode.AllowDBNull = False
            Me.columnSpecieCode.Caption = "Specie Code"
            Me.columnSpecieCode.Unique = True
            Me.columnSpecieCode.AutoIncrement = True
            ' New rows are numbered -1, -2 and so on, so they never meet a stored key.
            Me.columnSpecieCode.AutoIncrementSeed = -1
            Me.columnSpecieCode.AutoIncrementStep = -1
            MyBase.Columns.Add(Me.columnSpecieCode)
            Me.columnSpecieDescription = New DataColumn("SpecieDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnSpecieDescription.AllowDBNull = False
            Me.columnSpecieDescription.Caption = "Specie Description"
            ' Assigning a description longer than 50 characters throws ArgumentException.
            Me.columnSpecieDescription.MaxLength = 50
            ' A DBNull default on a column that disallows null forces callers to set the
            ' description explicitly before the row is added.
            Me.columnSpecieDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnSpecieDescription)
            Me.columnSpecieActive = New DataColumn("SpecieActive", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnSpecieActive.AllowDBNull = False
            Me.columnSpecieActive.Caption = "Specie Active"
            Me.columnSpecieActive.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnSpecieActive)
            ' Set after all columns are added; FindBySpecieCode and Rows.Find depend on it.
            Me.PrimaryKey = New DataColumn() {Me.columnSpecieCode}
        End Sub

        Public Function NewSpecieRow() As SpecieRow
            Return CType(Me.NewRow, SpecieRow)
        End Function

        ''' <summary>
        ''' Makes rows created by NewRow, and rows loaded into the table, SpecieRow instances; the
        ''' casts in Item and NewSpecieRow depend on this.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SpecieRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SpecieRow)
        End Function
    End Class

    Public Class SpecieRow
        Inherits System.Data.DataRow

        Private tableSpecie As SpecieDataTable

        ''' <summary>
        ''' The table is cached once, since a row stays with the table that created it.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSpecie = CType(Me.Table, SpecieDataTable)
        End Sub

        Public Property SpecieCode() As Short
            Get
                ' A DBNull value makes this CType throw InvalidCastException, so check
                ' IsSpecieCodeNull first. On a Deleted row, reading the current value throws
                ' DeletedRowInaccessibleException.
                Return CType(Me(Me.tableSpecie.SpecieCodeColumn), Short)
            End Get
            Set(ByVal Value As Short)
                ' Giving a code that another row already holds raises ConstraintException, because
                ' the column is unique and is the key.
                Me(Me.tableSpecie.SpecieCodeColumn) = Value
            End Set
        End Property

        Public Function IsSpecieCodeNull() As Boolean
            Return Me.IsNull(Me.tableSpecie.SpecieCodeColumn)
        End Function

        Public Property SpecieDescription() As String
            Get
                ' In the same way, a null description throws InvalidCastException here, so call
                ' IsSpecieDescriptionNull before reading.
                Return CType(Me(Me.tableSpecie.SpecieDescriptionColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.tableSpecie.SpecieDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsSpecieDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableSpecie.SpecieDescriptionColumn)
        End Function

        Public Property SpecieActive() As Boolean
            Get
                ' Reading a flag that has not been set throws InvalidCastException.
                Return CType(Me(Me.tableSpecie.SpecieActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableSpecie.SpecieActiveColumn) = Value
            End Set
        End Property

        Public Function IsSpecieActiveNull() As Boolean
            Return Me.IsNull(Me.tableSpecie.SpecieActiveColumn)
        End Function
    End Class
End Class
