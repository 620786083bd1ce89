''' <summary>
''' Rows that ProductExceptionsDataAdapter loads: one ProductException table, every column nullable
''' because the adapter writes DBNull for each value the query returns as NULL. Written from the columns the adapter sets.
''' </summary>
<Serializable()> _
Public Class ProductExceptionsDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Typed handle to the single table, set by InitClass and rebound by InitVars after a clone.
    ''' </summary>
    Private tableProductException As ProductExceptionDataTable

    ''' <summary>
    ''' Content visibility lets a designer serialize the table through this property, which matches
    ''' ShouldSerializeTables returning False.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ProductException() As ProductExceptionDataTable
        Get
            Return Me.tableProductException
        End Get
    End Property

    ''' <summary>
    ''' Builds the single table, so a new instance is ready to be filled with no further setup.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Unlike ProductDataSet, this schema has one table, no relation and no primary key, so rows
    ''' are not checked against any product and nothing stops duplicates.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName and Namespace become the root element name and namespace when the data set
        ' is written as XML.
        Me.DataSetName = "ProductExceptionsDataSet"
        Me.Namespace = "http://www.tempuri.org/ProductExceptions"
        Me.tableProductException = New ProductExceptionDataTable
        Me.Tables.Add(Me.tableProductException)
        ' Name/value pairs naming the adapter, interface and object that go with this data set;
        ' the data set itself does not act on them.
        Me.ExtendedProperties.Add("DataAdapterName", "ProductExceptionsDataAdapter")
        Me.ExtendedProperties.Add("DataSetName", "ProductExceptionsDataSet")
        Me.ExtendedProperties.Add("DataAdapterInterfaceName", "IProductExceptionsDataAdapter")
        Me.ExtendedProperties.Add("ObjectName", "ProductExceptions")
        Me.ExtendedProperties.Add("ObjectType", "DataProvider")
        Me.ExtendedProperties.Add("NameSpace", "RALBETO")
    End Sub

    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As ProductExceptionsDataSet = CType(MyBase.Clone, ProductExceptionsDataSet)
        ' The base clone does not set the typed fields, so they are rebound by table name.
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Looks the table up by the name ProductException; if it is absent the field becomes Nothing
    ''' and the table's InitVars is skipped.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableProductException = CType(Me.Tables("ProductException"), ProductExceptionDataTable)
        If Not (Me.tableProductException Is Nothing) Then
            Me.tableProductException.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returning False here and in ShouldSerializeRelations keeps a designer from serializing the
    ''' collections themselves, so the typed property carries the table instead.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' A different type from ProductDataSet.ProductExceptionDataTable although both tables are
    ''' named ProductException: this one has no ProductID or CompanyID, adds ProductPLUCode and
    ''' ProductDescription, and allows DBNull in every column.
    ''' </summary>
    <Serializable()> _
    Public Class ProductExceptionDataTable
        Inherits System.Data.DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Column handles set by InitClass and rebound by name in InitVars.
        ''' </summary>
        Private columnCompanyName As DataColumn
        Private columnProductPLUCode As DataColumn
        Private columnProductDescription As DataColumn
        Private columnExceptionPrice As DataColumn
        Private columnExceptionStartDate As DataColumn
        Private columnExceptionEndDate As DataColumn
        Private columnExceptionDateRequired As DataColumn
        Private columnExceptionActive As DataColumn

        ''' <summary>
        ''' Friend, so only code in this assembly creates the table; its name is the one the data
        ''' set's InitVars looks up.
        ''' </summary>
        Friend Sub New()
            MyBase.New("ProductException")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Deserialization restores the columns, so only InitVars runs; InitClass would add them a
        ''' second time and fail on the duplicate names.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' The count includes rows marked Deleted that have not been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public ReadOnly Property CompanyNameColumn() As DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property

        Public ReadOnly Property ProductPLUCodeColumn() As DataColumn
            Get
                Return Me.columnProductPLUCode
            End Get
        End Property

        Public ReadOnly Property ProductDescriptionColumn() As DataColumn
            Get
                Return Me.columnProductDescription
            End Get
        End Property

        Public ReadOnly Property ExceptionPriceColumn() As DataColumn
            Get
                Return Me.columnExceptionPrice
            End Get
        End Property

        Public ReadOnly Property ExceptionStartDateColumn() As DataColumn
            Get
                Return Me.columnExceptionStartDate
            End Get
        End Property

        Public ReadOnly Property ExceptionEndDateColumn() As DataColumn
            Get
                Return Me.columnExceptionEndDate
            End Get
        End Property

        Public ReadOnly Property ExceptionDateRequiredColumn() As DataColumn
            Get
                Return Me.columnExceptionDateRequired
            End Get
        End Property

        Public ReadOnly Property ExceptionActiveColumn() As DataColumn
            Get
                Return Me.columnExceptionActive
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder makes every row a ProductExceptionRow; an
        ''' out-of-range index throws IndexOutOfRangeException.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProductExceptionRow
            Get
                Return CType(Me.Rows(index), ProductExceptionRow)
            End Get
        End Property

        ''' <summary>
        ''' With no primary key and every column nullable, a row taken straight from
        ''' NewProductExceptionRow can be added with all eight columns still DBNull, and two
        ''' identical rows can be added side by side.
        ''' </summary>
        Public Sub AddProductExceptionRow(ByVal row As ProductExceptionRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' For Each over the table gives untyped DataRow items that must be cast to
        ''' ProductExceptionRow, and rows marked Deleted are included.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' Copies the columns but no rows, then rebinds the typed column fields to the clone's own
        ''' columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As ProductExceptionDataTable = CType(MyBase.Clone, ProductExceptionDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' A name that does not match InitClass leaves its field Nothing, and the row properties
        ''' that read that column then fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnProductPLUCode = MyBase.Columns("ProductPLUCode")
            Me.columnProductDescription = MyBase.Columns("ProductDescription")
            Me.columnExceptionPrice = MyBase.Columns("ExceptionPrice")
            Me.columnExceptionStartDate = MyBase.Columns("ExceptionStartDate")
            Me.columnExceptionEndDate = MyBase.Columns("ExceptionEndDate")
            Me.columnExceptionDateRequired = MyBase.Columns("ExceptionDateRequired")
            Me.columnExceptionActive = MyBase.Columns("ExceptionActive")
        End Sub

        ''' <summary>
        ''' All eight columns allow DBNull and default to it, so a column left unset reads as null
        ''' rather than blocking the add; none sets MaxLength, so string length is not limited here.
        ''' </summary>
        Private Sub InitClass()
            Me.columnCompanyName = New DataColumn("CompanyName", GetType(String), "", System.Data.MappingType.Element)
            Me.columnCompanyName.AllowDBNull = True
            Me.columnCompanyName.Caption = "Company Name"
            Me.columnCompanyName.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnCompanyName)
            Me.columnProductPLUCode = New DataColumn("ProductPLUCode", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductPLUCode.AllowDBNull = True
            Me.columnProductPLUCode.Caption = "Product PLU Code"
            Me.columnProductPLUCode.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductPLUCode)
            Me.columnProductDescription = New DataColumn("ProductDescription", GetType(String), "", System.Data.MappingType.Element)
            Me.columnProductDescription.AllowDBNull = True
            Me.columnProductDescription.Caption = "Product Description"
            Me.columnProductDescription.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnProductDescription)
            Me.columnExceptionPrice = New DataColumn("ExceptionPrice", GetType(Decimal), "", System.Data.MappingType.Element)
            Me.columnExceptionPrice.AllowDBNull = True
            Me.columnExceptionPrice.Caption = "Exception Price"
            Me.columnExceptionPrice.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnExceptionPrice)
            Me.columnExceptionStartDate = New DataColumn("ExceptionStartDate", GetType(Date), "", System.Data.MappingType.Element)
            Me.columnExceptionStartDate.AllowDBNull = True
            Me.columnExceptionStartDate.Caption = "Exception Start Date"
            Me.columnExceptionStartDate.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnExceptionStartDate)
            Me.columnExceptionEndDate = New DataColumn("ExceptionEndDate", GetType(Date), "", System.Data.MappingType.Element)
            Me.columnExceptionEndDate.AllowDBNull = True
            Me.columnExceptionEndDate.Caption = "Exception End Date"
            Me.columnExceptionEndDate.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnExceptionEndDate)
            Me.columnExceptionDateRequired = New DataColumn("ExceptionDateRequired", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnExceptionDateRequired.AllowDBNull = True
            Me.columnExceptionDateRequired.Caption = "Exception Date Required"
            Me.columnExceptionDateRequired.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnExceptionDateRequired)
            Me.columnExceptionActive = New DataColumn("ExceptionActive", GetType(Boolean), "", System.Data.MappingType.Element)
            Me.columnExceptionActive.AllowDBNull = True
            Me.columnExceptionActive.Caption = "Exception Active"
            Me.columnExceptionActive.DefaultValue = System.Convert.DBNull
            MyBase.Columns.Add(Me.columnExceptionActive)
        End Sub

        ''' <summary>
        ''' Returns a detached row with DBNull in every column; it joins the table only through
        ''' AddProductExceptionRow.
        ''' </summary>
        Public Function NewProductExceptionRow() As ProductExceptionRow
            Return CType(Me.NewRow, ProductExceptionRow)
        End Function

        ''' <summary>
        ''' The base calls this for every new row, including rows an adapter loads, which is what
        ''' makes the casts in Item and in the row constructor hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ProductExceptionRow(builder)
        End Function

        ''' <summary>
        ''' Lets the base build arrays of ProductExceptionRow, for example from Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(ProductExceptionRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed view over one row: each column gets a property that throws StrongTypingException on
    ''' DBNull, an Is...Null test and a Set...Null method.
    ''' </summary>
    Public Class ProductExceptionRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' The owner table is cached so each property reaches its column through a field instead of
        ''' casting Table on every access.
        ''' </summary>
        Private tableProductException As ProductExceptionDataTable

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' Table is already set by the builder, and NewRowFromBuilder creates these rows only
            ' for ProductExceptionDataTable, so the cast holds for rows the table makes.
            Me.tableProductException = CType(Me.Table, ProductExceptionDataTable)
        End Sub

        ''' <summary>
        ''' Casting DBNull to String throws InvalidCastException, which the getter turns into
        ''' StrongTypingException; a caller that may meet a NULL company checks first, as in If Not
        ''' row.IsCompanyNameNull() Then name = row.CompanyName.
        ''' </summary>
        Public Property CompanyName() As String
            Get
                Try
                    Return CType(Me(Me.tableProductException.CompanyNameColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProductException.CompanyNameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Testing here first lets a caller read a possibly null column without catching the
        ''' getter's exception, since the typed getter cannot return DBNull.
        ''' </summary>
        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableProductException.CompanyNameColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull, which the nullable column accepts; this is how a value is cleared,
        ''' because the typed setter only takes a String.
        ''' </summary>
        Public Sub SetCompanyNameNull()
            Me(Me.tableProductException.CompanyNameColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductPLUCode() As String
            Get
                Try
                    Return CType(Me(Me.tableProductException.ProductPLUCodeColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProductException.ProductPLUCodeColumn) = Value
            End Set
        End Property

        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ProductPLUCodeColumn)
        End Function

        Public Sub SetProductPLUCodeNull()
            Me(Me.tableProductException.ProductPLUCodeColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductDescription() As String
            Get
                Try
                    Return CType(Me(Me.tableProductException.ProductDescriptionColumn), String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.tableProductException.ProductDescriptionColumn) = Value
            End Set
        End Property

        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ProductDescriptionColumn)
        End Function

        Public Sub SetProductDescriptionNull()
            Me(Me.tableProductException.ProductDescriptionColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' When the price came back as NULL the column holds DBNull and this getter throws
        ''' StrongTypingException instead of returning 0, so IsExceptionPriceNull is what tells a
        ''' missing price from a zero one.
        ''' </summary>
        Public Property ExceptionPrice() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableProductException.ExceptionPriceColumn), Decimal)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ExceptionPrice because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                ' Setting a Decimal replaces any DBNull; SetExceptionPriceNull puts it back.
                Me(Me.tableProductException.ExceptionPriceColumn) = Value
            End Set
        End Property

        Public Function IsExceptionPriceNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionPriceColumn)
        End Function

        Public Sub SetExceptionPriceNull()
            Me(Me.tableProductException.ExceptionPriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The same rule as the other getters applies: a NULL start date throws rather than
        ''' returning a default Date such as DateTime.MinValue.
        ''' </summary>
        Public Property ExceptionStartDate() As Date
            Get
                Try
                    Return CType(Me(Me.tableProductException.ExceptionStartDateColumn), Date)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ExceptionStartDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableProductException.ExceptionStartDateColumn) = Value
            End Set
        End Property

        Public Function IsExceptionStartDateNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionStartDateColumn)
        End Function

        Public Sub SetExceptionStartDateNull()
            Me(Me.tableProductException.ExceptionStartDateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The end date is stored and read on its own; the table sets no rule tying it to
        ''' ExceptionStartDate.
        ''' </summary>
        Public Property ExceptionEndDate() As Date
            Get
                Try
                    Return CType(Me(Me.tableProductException.ExceptionEndDateColumn), Date)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ExceptionEndDate because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.tableProductException.ExceptionEndDateColumn) = Value
            End Set
        End Property

        Public Function IsExceptionEndDateNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionEndDateColumn)
        End Function

        Public Sub SetExceptionEndDateNull()
            Me(Me.tableProductException.ExceptionEndDateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A NULL flag throws instead of reading as False, so False and missing stay distinct; test
        ''' IsExceptionDateRequiredNull before reading.
        ''' </summary>
        Public Property ExceptionDateRequired() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableProductException.ExceptionDateRequiredColumn), Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ExceptionDateRequired because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableProductException.ExceptionDateRequiredColumn) = Value
            End Set
        End Property

        Public Function IsExceptionDateRequiredNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionDateRequiredColumn)
        End Function

        Public Sub SetExceptionDateRequiredNull()
            Me(Me.tableProductException.ExceptionDateRequiredColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' As with ExceptionDateRequired, reading a DBNull flag throws StrongTypingException rather
        ''' than returning False.
        ''' </summary>
        Public Property ExceptionActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableProductException.ExceptionActiveColumn), Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("Cannot get value ExceptionActive because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.tableProductException.ExceptionActiveColumn) = Value
            End Set
        End Property

        Public Function IsExceptionActiveNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionActiveColumn)
        End Function

        Public Sub SetExceptionActiveNull()
            Me(Me.tableProductException.ExceptionActiveColumn) = System.Convert.DBNull
        End Sub
    End Class
End Class
