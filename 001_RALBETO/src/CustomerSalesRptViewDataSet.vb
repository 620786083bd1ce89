Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' Typed DataSet holding the Orders rows of the customer sales report that
''' CustomerSalesRptViewDataAdapter reads, with each order's total weight and cost. Read only.
''' </summary>
<Serializable()> _
Public Class CustomerSalesRptViewDataSet
    Inherits DataSet

    ''' <summary>
    ''' Typed handle on the Orders table. InitClass and InitVars set it, and it is Nothing when the
    ''' set holds no Orders table.
    ''' </summary>
    Private tableOrders As OrdersDataTable

    ''' <summary>
    ''' Exposed with Content visibility, so a designer persists the table through this property
    ''' rather than through the hidden Tables collection.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Orders() As OrdersDataTable
        Get
            Return tableOrders
        End Get
    End Property

    ''' <summary>
    ''' Starts with one empty typed Orders table, whose seven columns come from InitClass.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitClass()
    End Sub

    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As IO.MemoryStream = New IO.MemoryStream
        ' Writing the schema to a memory buffer and parsing it back yields the XmlSchema object
        ' that XML serialization requests for this type.
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewound so the schema reader starts at the first byte written.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset drops the current table, so the incoming XML replaces the contents.
        Reset()
        ' An untyped DataSet reads both schema and rows from the XML, leaving ReadFrom to move
        ' them into the typed table.
        Dim ds As DataSet = New DataSet
        ds.ReadXml(reader)
        ReadFrom(ds)
    End Sub

    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Reads the schema text stored under the XmlSchema entry, which is Nothing when none was
        ' stored.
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
        ' This step is skipped when the incoming data has no Orders table, which leaves
        ' tableOrders Nothing after InitVars.
        If (Not ds.Tables("Orders") Is Nothing) Then
            Me.Tables.Add(New OrdersDataTable(ds.Tables("Orders")))
        End If
        ' Set-level settings come from the source set before the Merge, so rows merge under its
        ' case, locale and constraint rules.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        ' With preserveChanges False, incoming values win. MissingSchemaAction.Add creates the
        ' columns, since the typed table arrives with none.
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Default shape: a set name and namespace, one typed Orders table, and name/value metadata
    ''' strings.
    ''' </summary>
    Private Sub InitClass()
        Me.DataSetName = "CustomerSalesRptViewDataSet"
        Me.Namespace = "http://www.tempuri.org/CustomerSalesRptView"
        Me.tableOrders = New OrdersDataTable()
        Me.Tables.Add(Me.tableOrders)

        ' Add extended properties
        Me.ExtendedProperties.Add("DataAdapterName", "CustomerSalesRptViewDataAdapter")
        ' Extended properties are descriptive only in this code; they are written out as part of
        ' the XML schema.
        Me.ExtendedProperties.Add("DataSetName", "CustomerSalesRptViewDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "ICustomerSalesRptViewDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "CustomerSalesRptView")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
        Me.ExtendedProperties.Add("DefaultBusinessComponent", "Orders")
    End Sub

    ''' <summary>
    ''' InitVars points the clone's typed fields at its own table, not at this instance's.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim cln As CustomerSalesRptViewDataSet = CType(MyBase.Clone, CustomerSalesRptViewDataSet)
        cln.InitVars()
        Return cln
    End Function

    Friend Sub InitVars()
        ' Nothing when the set holds no Orders table.
        Me.tableOrders = CType(MyBase.Tables("Orders"), OrdersDataTable)
        If (Not Me.tableOrders Is Nothing) Then
            Me.tableOrders.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False here and in the two functions below stops designer code generation from
    ''' emitting Tables, Relations or Orders on their own.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeOrders() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Typed Orders report table. The totals are always set by the adapter; the other
    ''' columns take DBNull for a null field.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Handles cached by InitClass or InitVars, so row accessors index by column object rather
        ''' than by name.
        ''' </summary>
        Private columnOrderID As DataColumn
        Private columnOrderNo As DataColumn
        Private columnCompanyName As DataColumn
        Private columnOrderedDate As DataColumn
        Private columnOrderTotalWeight As DataColumn
        Private columnOrderTotalCost As DataColumn
        Private columnOrderInactive As DataColumn

        ''' <summary>
        ''' Builds the table with its seven columns. No primary key is declared, so rows are not
        ''' unique by OrderID.
        ''' </summary>
        Friend Sub New()
            MyBase.New("Orders")
            InitClass()
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns; InitVars only looks them up again by name.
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
            ' A setting is copied only when the source differs from its set; otherwise it is
            ' inherited from the set this table is added to. Example: CaseSensitive True on the
            ' table under a set with False is copied.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' These three are copied as they stand, with no comparison.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub

        ''' <summary>
        ''' Includes rows marked Deleted until their changes are accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return columnOrderID
            End Get
        End Property

        Public ReadOnly Property OrderNoColumn() As DataColumn
            Get
                Return columnOrderNo
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return columnCompanyName
            End Get
        End Property

        Public ReadOnly Property OrderedDateColumn() As DataColumn
            Get
                Return columnOrderedDate
            End Get
        End Property

        Public ReadOnly Property OrderTotalWeightColumn() As DataColumn
            Get
                Return columnOrderTotalWeight
            End Get
        End Property

        Public ReadOnly Property OrderTotalCostColumn() As DataColumn
            Get
                Return columnOrderTotalCost
            End Get
        End Property

        Public ReadOnly Property OrderInactiveColumn() As DataColumn
            Get
                Return columnOrderInactive
            End Get
        End Property

        ''' <summary>
        ''' The index runs from 0 to Count - 1; an index outside that range throws from Rows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As OrdersRow
            Get
                Return CType(Me.Rows(index), OrdersRow)
            End Get
        End Property

        ''' <summary>
        ''' Typed forms of the DataTable row events, raised from the On... overrides below.
        ''' </summary>
        Public Event OrdersRowChanged As OrdersRowChangeEventHandler
        Public Event OrdersRowChanging As OrdersRowChangeEventHandler
        Public Event OrdersRowDeleted As OrdersRowChangeEventHandler
        Public Event OrdersRowDeleting As OrdersRowChangeEventHandler

        ''' <summary>
        ''' Adds a row built by NewOrdersRow. With no primary key and every column nullable,
        ''' Rows.Add imposes no uniqueness and requires no field.
        ''' </summary>
        Public Overloads Sub AddOrdersRow(ByVal row As OrdersRow)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddOrdersRow(ByVal orderID As Integer, ByVal orderNo As String, ByVal companyName As String, ByVal orderedDate As DateTime, ByVal orderTotalWeight As Decimal, ByVal orderTotalCost As Decimal, ByVal orderInactive As Boolean) As OrdersRow
            ' The row starts detached with every column DBNull; each assignment below fills one
            ' column.
            Dim rowOrdersRow As OrdersRow = CType(Me.NewRow, OrdersRow)
            rowOrdersRow("OrderID") = orderID
            ' MaxLength caps OrderNo at 24 characters, so a 25-character value throws
            ' ArgumentException here; CompanyName is capped at 50 the same way.
            rowOrdersRow("OrderNo") = orderNo
            rowOrdersRow("CompanyName") = companyName
            rowOrdersRow("OrderedDate") = orderedDate
            rowOrdersRow("OrderTotalWeight") = orderTotalWeight
            rowOrdersRow("OrderTotalCost") = orderTotalCost
            rowOrdersRow("OrderInactive") = orderInactive
            ' With no key declared, adding the same OrderID twice creates two rows.
            Me.Rows.Add(rowOrdersRow)
            Return rowOrdersRow
        End Function

        ''' <summary>
        ''' For Each over the table yields DataRow objects that can be cast to OrdersRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        Public Overrides Function Clone() As DataTable
            ' The base clone copies structure only, no rows; InitVars then points the copy's
            ' handles at its own columns.
            Dim cln As OrdersDataTable = CType(MyBase.Clone, OrdersDataTable)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' DataTable's Clone builds its result through this, which is why the cast to
            ' OrdersDataTable in Clone succeeds.
            Return New OrdersDataTable()
        End Function

        Friend Sub InitVars()
            ' Columns are found by name; these strings must match those in InitClass.
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnOrderTotalWeight = MyBase.Columns("OrderTotalWeight")
            Me.columnOrderTotalCost = MyBase.Columns("OrderTotalCost")
            Me.columnOrderInactive = MyBase.Columns("OrderInactive")
        End Sub

        Public Sub InitClass()
            ' These names are also the keys AddOrdersRow writes by, so a rename must change every
            ' string use.
            Me.columnOrderID = New DataColumn("OrderID", GetType(System.Int32), "", MappingType.Element)
            Me.columnOrderID.Caption = "Order ID"
            ' Every column defaults to DBNull and allows it, so a new row is all DBNull and can be
            ' added before any field is set.
            Me.columnOrderID.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderID)
            Me.columnOrderNo = New DataColumn("OrderNo", GetType(System.String), "", MappingType.Element)
            Me.columnOrderNo.Caption = "Order No"
            ' MaxLength is checked on each assignment, not only when the row is added.
            Me.columnOrderNo.MaxLength = 24
            Me.columnOrderNo.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderNo)
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(System.String), "", MappingType.Element)
            Me.columnCompanyName.Caption = "Company Name"
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyName.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnCompanyName)
            Me.columnOrderedDate = New DataColumn("OrderedDate", GetType(System.DateTime), "", MappingType.Element)
            Me.columnOrderedDate.Caption = "Ordered Date"
            Me.columnOrderedDate.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderedDate)
            ' Weight and cost are Decimal, so a total such as 12.35 is held in exact decimal
            ' digits without binary rounding.
            Me.columnOrderTotalWeight = New DataColumn("OrderTotalWeight", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderTotalWeight.Caption = "Total Weight"
            Me.columnOrderTotalWeight.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderTotalWeight)
            Me.columnOrderTotalCost = New DataColumn("OrderTotalCost", GetType(System.Decimal), "", MappingType.Element)
            Me.columnOrderTotalCost.Caption = "Total Cost"
            Me.columnOrderTotalCost.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderTotalCost)
            Me.columnOrderInactive = New DataColumn("OrderInactive", GetType(System.Boolean), "", MappingType.Element)
            Me.columnOrderInactive.Caption = "Inactive"
            Me.columnOrderInactive.DefaultValue = Convert.DBNull
            Me.Columns.Add(Me.columnOrderInactive)
        End Sub

        ''' <summary>
        ''' Returns a detached row; set its fields, then pass it to AddOrdersRow.
        ''' </summary>
        Public Function NewOrdersRow() As OrdersRow
            Return CType(Me.NewRow, OrdersRow)
        End Function

        ''' <summary>
        ''' NewRow and row loading go through this, so every row in the table is an OrdersRow and
        ''' the casts in Item and NewOrdersRow hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New OrdersRow(builder)
        End Function

        ''' <summary>
        ''' Arrays the table creates, for example from Select, are OrdersRow arrays because of this.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(OrdersRow)
        End Function

        ' The base handler runs first; each typed event is raised only when it has subscribers.
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' OrdersRowChangedEvent is the backing delegate VB generates for the event; it stays
            ' Nothing while nobody is subscribed.
            If (Not Me.OrdersRowChangedEvent Is Nothing) Then
                RaiseEvent OrdersRowChanged(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.OrdersRowChangingEvent Is Nothing) Then
                RaiseEvent OrdersRowChanging(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.OrdersRowDeletedEvent Is Nothing) Then
                RaiseEvent OrdersRowDeleted(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.OrdersRowDeletingEvent Is Nothing) Then
                RaiseEvent OrdersRowDeleting(Me, New OrdersRowChangeEvent(CType(e.Row, OrdersRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row outright rather than marking it Deleted, so it leaves no
        ''' pending change behind.
        ''' </summary>
        Public Sub RemoveOrdersRow(ByVal row As OrdersRow)
            Me.Rows.Remove(row)
        End Sub
    End Class


    ''' <summary>
    ''' Typed row; a getter throws StrongTypingException on DBNull, so check IsXNull first.
    ''' </summary>
    Public Class OrdersRow
        Inherits DataRow

        ''' <summary>
        ''' Captured when the row is built; each accessor reads its column handles from it.
        ''' </summary>
        Private tableOrders As OrdersDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableOrders = CType(Me.Table, OrdersDataTable)
        End Sub

        ''' <summary>
        ''' Each getter below works the same way: the cast fails only on DBNull, and that
        ''' InvalidCastException becomes the inner exception of the StrongTypingException. Example:
        ''' on a fresh NewOrdersRow row, reading OrderID throws.
        ''' </summary>
        Public Property OrderID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.OrderIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderID because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.tableOrders.OrderIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Reads the field without casting it, so it never throws for DBNull.
        ''' </summary>
        Public Function IsOrderIDNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderIDColumn)
        End Function

        ''' <summary>
        ''' Allowed on rows already in the table, since every Orders column accepts DBNull.
        ''' </summary>
        Public Sub SetOrderIDNull()
            MyBase.Item(Me.tableOrders.OrderIDColumn) = Convert.DBNull
        End Sub

        Public Property OrderNo() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.OrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderNo because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrders.OrderNoColumn) = Value
            End Set
        End Property

        Public Function IsOrderNoNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderNoColumn)
        End Function

        Public Sub SetOrderNoNull()
            MyBase.Item(Me.tableOrders.OrderNoColumn) = Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.CompanyNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.tableOrders.CompanyNameColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableOrders.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            MyBase.Item(Me.tableOrders.CompanyNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' DateTime has no null form, so a missing date shows up only through IsOrderedDateNull.
        ''' </summary>
        Public Property OrderedDate() As DateTime
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.OrderedDateColumn), DateTime)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderedDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As DateTime)
                MyBase.Item(Me.tableOrders.OrderedDateColumn) = Value
            End Set
        End Property

        Public Function IsOrderedDateNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderedDateColumn)
        End Function

        Public Sub SetOrderedDateNull()
            MyBase.Item(Me.tableOrders.OrderedDateColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Returns the stored Decimal as is, with no rounding or unit conversion.
        ''' </summary>
        Public Property OrderTotalWeight() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.OrderTotalWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalWeight because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrders.OrderTotalWeightColumn) = Value
            End Set
        End Property

        Public Function IsOrderTotalWeightNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalWeightColumn)
        End Function

        Public Sub SetOrderTotalWeightNull()
            MyBase.Item(Me.tableOrders.OrderTotalWeightColumn) = Convert.DBNull
        End Sub

        Public Property OrderTotalCost() As Decimal
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.OrderTotalCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderTotalCost because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.tableOrders.OrderTotalCostColumn) = Value
            End Set
        End Property

        Public Function IsOrderTotalCostNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderTotalCostColumn)
        End Function

        Public Sub SetOrderTotalCostNull()
            MyBase.Item(Me.tableOrders.OrderTotalCostColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A DBNull flag is neither True nor False, so reading it throws rather than defaulting to
        ''' False.
        ''' </summary>
        Public Property OrderInactive() As Boolean
            Get
                Try
                    Return CType(MyBase.Item(Me.tableOrders.OrderInactiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value OrderInactive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.tableOrders.OrderInactiveColumn) = Value
            End Set
        End Property

        Public Function IsOrderInactiveNull() As Boolean
            Return Me.IsNull(Me.tableOrders.OrderInactiveColumn)
        End Function

        Public Sub SetOrderInactiveNull()
            MyBase.Item(Me.tableOrders.OrderInactiveColumn) = Convert.DBNull
        End Sub

    End Class


    ''' <summary>
    ''' Event data carrying the typed row and the action that raised the event.
    ''' </summary>
    Public Class OrdersRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Set only by the constructor and exposed read-only through Row and Action.
        ''' </summary>
        Private eventRow As OrdersRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' row is the row the change concerns, and action names the change, for example Add, Change
        ''' or Delete.
        ''' </summary>
        Public Sub New(ByVal row As OrdersRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As OrdersRow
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
    ''' Signature shared by the four typed row events of OrdersDataTable.
    ''' </summary>
    Public Delegate Sub OrdersRowChangeEventHandler(ByVal sender As Object, ByVal e As OrdersRowChangeEvent)

End Class
