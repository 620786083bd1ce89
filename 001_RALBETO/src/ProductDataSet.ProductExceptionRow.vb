' Gives typed, column-by-column access to product rows and their price-exception child rows in a
' DataSet, on top of the untyped DataRow indexer. The product table's overrides make every row it
' builds a ProductRow. They also re-raise each base row event as a typed ProductRowChangeEvent
' once the base handlers have run. Each typed row caches its owning table in its constructor and
' reads or writes cells through that table's column objects, so the table and its columns must
' exist before any row is built. The relation named Product_ProductException joins the two row
' types: an exception row finds its product with GetProductRow, and a product lists its exceptions
' with GetProductExceptionRows.
Option Strict Off
Option Explicit On

Partial Public Class ProductDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ProductDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Creates a detached row carrying the table's column defaults; it is not in Rows until the
        ''' caller adds it. The cast cannot fail, because NewRow obtains its row from
        ''' NewRowFromBuilder below, which always builds a ProductRow.
        ''' </summary>
        Public Function NewProductRow() As ProductRow
            Dim rowProductRow As ProductRow = CType(Me.NewRow,ProductRow)
            Return rowProductRow
        End Function
        
        ''' <summary>
        ''' The base DataTable calls this whenever it needs a new row object, through NewRow and
        ''' when rows are loaded. That makes every row of this table a ProductRow, which the casts
        ''' in the event overrides below depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ProductRow(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base DataTable which DataRow subclass its rows are; it must agree with the
        ''' type NewRowFromBuilder returns.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ProductRow)
        End Function
        
        ''' <summary>
        ''' Calling the base first lets untyped RowChanged handlers run before typed
        ''' ProductRowChanged handlers; if no handler is attached, RaiseEvent does nothing.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ProductRowChanged(Me, New ProductRowChangeEvent(CType(e.Row,ProductRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Fires before a proposed change is committed, so an exception thrown by a handler here
        ''' stops the change. If a base handler throws, the typed event is never raised.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ProductRowChanging(Me, New ProductRowChangeEvent(CType(e.Row,ProductRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised after the row is marked Deleted; reading its current values inside a handler
        ''' throws, so handlers should use the row reference or its Original version only.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ProductRowDeleted(Me, New ProductRowChangeEvent(CType(e.Row,ProductRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised before the deletion takes effect, while the row's current values can still be
        ''' read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ProductRowDeleting(Me, New ProductRowChangeEvent(CType(e.Row,ProductRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Rows.Remove takes the row out of the collection outright, unlike DataRow.Delete, which
        ''' only marks it Deleted, so no pending delete remains for a later save to act on.
        ''' </summary>
        Public Sub RemoveProductRow(ByVal row As ProductRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class ProductExceptionRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Owning table, cached once at construction so each accessor below reaches its DataColumn
        ''' without recasting Me.Table. Because it is a public field, reassigning it redirects every
        ''' accessor in this class.
        ''' </summary>
        Public tableProductException As ProductExceptionDataTable
        
        ''' <summary>
        ''' Friend, so rows come only from a table's row builder; the cast throws
        ''' InvalidCastException if that table is not a ProductExceptionDataTable.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProductException = CType(Me.Table,ProductExceptionDataTable)
        End Sub
        
        ''' <summary>
        ''' Follows the Product_ProductException relation up to the product this exception belongs
        ''' to. GetParentRow returns Nothing when no product row matches the child's key, so callers
        ''' must check the result before use.
        ''' </summary>
        Public Function GetProductRow() As ProductRow
            Return CType(Me.GetParentRow("Product_ProductException"),ProductRow)
        End Function
        
        ''' <summary>
        ''' Unlike the nullable columns below, there is no Try block here, so a DBNull cell surfaces
        ''' as a plain InvalidCastException rather than StrongTypingException. There is also no
        ''' SetProductIDNull.
        ''' </summary>
        Public Property ProductID() As Integer
            Get
                Return CType(Me(Me.tableProductException.ProductIDColumn),Integer)
            End Get
            Set
                ' Writes through the DataRow indexer, so the table's change events and column
                ' constraints apply to this assignment.
                Me(Me.tableProductException.ProductIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The only way to tell a missing ProductID apart before reading, since the getter has no
        ''' DBNull handling of its own.
        ''' </summary>
        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ProductIDColumn)
        End Function
        
        ''' <summary>
        ''' Same pattern as ProductID: no wrapping of a DBNull read and no method to clear the cell.
        ''' </summary>
        Public Property CompanyID() As Integer
            Get
                Return CType(Me(Me.tableProductException.CompanyIDColumn),Integer)
            End Get
            Set
                Me(Me.tableProductException.CompanyIDColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyIDNull() As Boolean
            Return Me.IsNull(Me.tableProductException.CompanyIDColumn)
        End Function
        
        ''' <summary>
        ''' Shared getter pattern for the nullable columns: converting DBNull to the property type
        ''' raises InvalidCastException, which is rethrown as StrongTypingException naming the
        ''' column, with the original kept as the inner exception. Test IsCompanyNameNull before
        ''' reading.
        ''' </summary>
        Public Property CompanyName() As String
            Get
                Try 
                    Return CType(Me(Me.tableProductException.CompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyName because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProductException.CompanyNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns True both for a cell set by SetCompanyNameNull and for one never assigned, if
        ''' the column's default is DBNull.
        ''' </summary>
        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableProductException.CompanyNameColumn)
        End Function
        
        ''' <summary>
        ''' Convert.DBNull is DBNull.Value, the same marker IsCompanyNameNull tests for, so a read
        ''' after this call goes to the Catch branch.
        ''' </summary>
        Public Sub SetCompanyNameNull()
            Me(Me.tableProductException.CompanyNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Decimal holds the price as an exact base-ten value, so an amount such as 19.99 is stored
        ''' without binary rounding.
        ''' </summary>
        Public Property ExceptionPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProductException.ExceptionPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ExceptionPrice because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProductException.ExceptionPriceColumn) = value
            End Set
        End Property
        
        Public Function IsExceptionPriceNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionPriceColumn)
        End Function
        
        Public Sub SetExceptionPriceNull()
            Me(Me.tableProductException.ExceptionPriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The start and end dates are independent columns, and nothing in this row checks that
        ''' ExceptionStartDate falls on or before ExceptionEndDate.
        ''' </summary>
        Public Property ExceptionStartDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableProductException.ExceptionStartDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ExceptionStartDate because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProductException.ExceptionStartDateColumn) = value
            End Set
        End Property
        
        Public Function IsExceptionStartDateNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionStartDateColumn)
        End Function
        
        ''' <summary>
        ''' Clears only the start date; the end date and the other exception columns keep their
        ''' values.
        ''' </summary>
        Public Sub SetExceptionStartDateNull()
            Me(Me.tableProductException.ExceptionStartDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Either date can be cleared on its own. IsExceptionEndDateNull is the only way to tell a
        ''' missing end date from a real one without catching StrongTypingException.
        ''' </summary>
        Public Property ExceptionEndDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableProductException.ExceptionEndDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ExceptionEndDate because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProductException.ExceptionEndDateColumn) = value
            End Set
        End Property
        
        Public Function IsExceptionEndDateNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionEndDateColumn)
        End Function
        
        Public Sub SetExceptionEndDateNull()
            Me(Me.tableProductException.ExceptionEndDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The column has three states: True, False or DBNull. The getter returns the first two as
        ''' a Boolean and raises StrongTypingException for the third.
        ''' </summary>
        Public Property ExceptionDateRequired() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableProductException.ExceptionDateRequiredColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ExceptionDateRequired because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProductException.ExceptionDateRequiredColumn) = value
            End Set
        End Property
        
        Public Function IsExceptionDateRequiredNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionDateRequiredColumn)
        End Function
        
        Public Sub SetExceptionDateRequiredNull()
            Me(Me.tableProductException.ExceptionDateRequiredColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same three-state behaviour as ExceptionDateRequired, so code that treats a missing flag
        ''' as False must call IsExceptionActiveNull first.
        ''' </summary>
        Public Property ExceptionActive() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableProductException.ExceptionActiveColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ExceptionActive because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProductException.ExceptionActiveColumn) = value
            End Set
        End Property
        
        Public Function IsExceptionActiveNull() As Boolean
            Return Me.IsNull(Me.tableProductException.ExceptionActiveColumn)
        End Function
        
        ''' <summary>
        ''' After this call, reading ExceptionActive raises StrongTypingException until a Boolean is
        ''' written again.
        ''' </summary>
        Public Sub SetExceptionActiveNull()
            Me(Me.tableProductException.ExceptionActiveColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class ProductExceptionRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Public field behind Row. Every handler of one event receives the same instance, so a
        ''' handler that replaces this field changes what later handlers read through Row.
        ''' </summary>
        Public eventRow As ProductExceptionRow
        
        ''' <summary>
        ''' Holds what happened to the row, for example DataRowAction.Add, Change or Delete; it is
        ''' returned unchanged by Action.
        ''' </summary>
        Public eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Stores both arguments exactly as given without checking them, so a Nothing row is
        ''' accepted and later returned by Row.
        ''' </summary>
        Public Sub New(ByVal row As ProductExceptionRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As ProductExceptionRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class ProductRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Caches the owning table as a ProductDataTable so the column lookups below need no cast;
        ''' the cast holds because ProductDataTable.NewRowFromBuilder is the code that constructs
        ''' this row.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProduct = CType(Me.Table,ProductDataTable)
        End Sub
        
        ''' <summary>
        ''' Follows Product_ProductException down to this product's exceptions, and GetChildRows
        ''' gives an empty array, not Nothing, when there are none. The array cast succeeds only
        ''' when the returned array's element type is ProductExceptionRow; an array typed DataRow()
        ''' fails even if every element is a ProductExceptionRow.
        ''' </summary>
        Public Function GetProductExceptionRows() As ProductExceptionRow()
            Return CType(Me.GetChildRows("Product_ProductException"),ProductExceptionRow())
        End Function
        
        ''' <summary>
        ''' Like ProductExceptionRow.ProductID, there is no Try block, so a DBNull cell raises a
        ''' plain InvalidCastException.
        ''' </summary>
        Public Property ProductID() As Integer
            Get
                Return CType(Me(Me.tableProduct.ProductIDColumn),Integer)
            End Get
            Set
                Me(Me.tableProduct.ProductIDColumn) = value
            End Set
        End Property
        
        Public Function IsProductIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductIDColumn)
        End Function
        
        ''' <summary>
        ''' Every remaining column follows one pattern. The getter converts the cell and turns a
        ''' DBNull failure into StrongTypingException, the setter writes through the indexer,
        ''' IsXNull tests the cell, and SetXNull writes DBNull.Value.
        ''' </summary>
        Public Property ProductPLUCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductPLUCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductPLUCode because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductPLUCodeColumn) = value
            End Set
        End Property
        
        Public Function IsProductPLUCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPLUCodeColumn)
        End Function
        
        Public Sub SetProductPLUCodeNull()
            Me(Me.tableProduct.ProductPLUCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Held as Long because a value such as 1234567890123 exceeds Integer's maximum of
        ''' 2147483647 but fits in a 64-bit Long.
        ''' </summary>
        Public Property ProductEANBarcode() As Long
            Get
                Try 
                    ' A VB CType on an Object performs a runtime conversion rather than a bare
                    ' unbox, so a cell holding another numeric type is converted here. A value out
                    ' of Long's range raises OverflowException, which this Catch does not
                    ' intercept.
                    Return CType(Me(Me.tableProduct.ProductEANBarcodeColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductEANBarcode because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductEANBarcodeColumn) = value
            End Set
        End Property
        
        Public Function IsProductEANBarcodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductEANBarcodeColumn)
        End Function
        
        Public Sub SetProductEANBarcodeNull()
            Me(Me.tableProduct.ProductEANBarcodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductAccountingCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductAccountingCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductAccountingCode because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductAccountingCodeColumn) = value
            End Set
        End Property
        
        Public Function IsProductAccountingCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductAccountingCodeColumn)
        End Function
        
        Public Sub SetProductAccountingCodeNull()
            Me(Me.tableProduct.ProductAccountingCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductCustomerCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductCustomerCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCustomerCode because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductCustomerCodeColumn) = value
            End Set
        End Property
        
        Public Function IsProductCustomerCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCustomerCodeColumn)
        End Function
        
        Public Sub SetProductCustomerCodeNull()
            Me(Me.tableProduct.ProductCustomerCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsProductDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductDescriptionColumn)
        End Function
        
        Public Sub SetProductDescriptionNull()
            Me(Me.tableProduct.ProductDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductBrandName() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductBrandNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductBrandName because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductBrandNameColumn) = value
            End Set
        End Property
        
        Public Function IsProductBrandNameNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductBrandNameColumn)
        End Function
        
        Public Sub SetProductBrandNameNull()
            Me(Me.tableProduct.ProductBrandNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Stored as text. This setter checks no format, so any String is written as given, subject
        ''' only to the column's own constraints.
        ''' </summary>
        Public Property CyhperType() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.CyhperTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CyhperType because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.CyhperTypeColumn) = value
            End Set
        End Property
        
        Public Function IsCyhperTypeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.CyhperTypeColumn)
        End Function
        
        Public Sub SetCyhperTypeNull()
            Me(Me.tableProduct.CyhperTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Short limits this ID to the range -32768 to 32767. If the cell held a wider integer, say
        ''' 40000, the conversion would raise OverflowException, which the Catch does not intercept.
        ''' </summary>
        Public Property CompanyTypeID() As Short
            Get
                Try 
                    Return CType(Me(Me.tableProduct.CompanyTypeIDColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyTypeID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.CompanyTypeIDColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.CompanyTypeIDColumn)
        End Function
        
        Public Sub SetCompanyTypeIDNull()
            Me(Me.tableProduct.CompanyTypeIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' This description sits in its own column beside CompanyTypeID. The row never derives one
        ''' from the other, so writing the ID leaves the description unchanged, and the same holds
        ''' for the other ID and description pairs below.
        ''' </summary>
        Public Property CompanyTypeDesc() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.CompanyTypeDescColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value CompanyTypeDesc because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.CompanyTypeDescColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyTypeDescNull() As Boolean
            Return Me.IsNull(Me.tableProduct.CompanyTypeDescColumn)
        End Function
        
        Public Sub SetCompanyTypeDescNull()
            Me(Me.tableProduct.CompanyTypeDescColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Unlike ProductID, this ID is nullable, so reading DBNull here raises
        ''' StrongTypingException rather than InvalidCastException.
        ''' </summary>
        Public Property ProductTypeID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductTypeIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductTypeID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductTypeIDColumn) = value
            End Set
        End Property
        
        Public Function IsProductTypeIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTypeIDColumn)
        End Function
        
        Public Sub SetProductTypeIDNull()
            Me(Me.tableProduct.ProductTypeIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Kept as a String, so any ordering done on it is textual: "10" sorts before "9" and "2"
        ''' sorts after "10".
        ''' </summary>
        Public Property ProductTypeOrder() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductTypeOrderColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductTypeOrder because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductTypeOrderColumn) = value
            End Set
        End Property
        
        Public Function IsProductTypeOrderNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTypeOrderColumn)
        End Function
        
        Public Sub SetProductTypeOrderNull()
            Me(Me.tableProduct.ProductTypeOrderColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductType() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductType because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductTypeColumn) = value
            End Set
        End Property
        
        Public Function IsProductTypeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductTypeColumn)
        End Function
        
        Public Sub SetProductTypeNull()
            Me(Me.tableProduct.ProductTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Reads and writes only the packaging ID; ProductPackaging below is a separate column and
        ''' is not updated with it.
        ''' </summary>
        Public Property ProductPackagingID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductPackagingIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductPackagingID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductPackagingIDColumn) = value
            End Set
        End Property
        
        Public Function IsProductPackagingIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPackagingIDColumn)
        End Function
        
        Public Sub SetProductPackagingIDNull()
            Me(Me.tableProduct.ProductPackagingIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductPackaging() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductPackagingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductPackaging because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductPackagingColumn) = value
            End Set
        End Property
        
        Public Function IsProductPackagingNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductPackagingColumn)
        End Function
        
        Public Sub SetProductPackagingNull()
            Me(Me.tableProduct.ProductPackagingColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same ID and description pairing as packaging: ProductLocationID and
        ''' ProductLocationDescription are stored and cleared separately.
        ''' </summary>
        Public Property ProductLocationID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductLocationIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductLocationID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductLocationIDColumn) = value
            End Set
        End Property
        
        Public Function IsProductLocationIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductLocationIDColumn)
        End Function
        
        Public Sub SetProductLocationIDNull()
            Me(Me.tableProduct.ProductLocationIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductLocationDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductLocationDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductLocationDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductLocationDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsProductLocationDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductLocationDescriptionColumn)
        End Function
        
        Public Sub SetProductLocationDescriptionNull()
            Me(Me.tableProduct.ProductLocationDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Each Set...Null method clears only its own column, so clearing ProductAreaID leaves
        ''' ProductAreaDescription in place.
        ''' </summary>
        Public Property ProductAreaID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductAreaIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductAreaID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductAreaIDColumn) = value
            End Set
        End Property
        
        Public Function IsProductAreaIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductAreaIDColumn)
        End Function
        
        Public Sub SetProductAreaIDNull()
            Me(Me.tableProduct.ProductAreaIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductAreaDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductAreaDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductAreaDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductAreaDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsProductAreaDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductAreaDescriptionColumn)
        End Function
        
        Public Sub SetProductAreaDescriptionNull()
            Me(Me.tableProduct.ProductAreaDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Writing an Integer here is never narrowed; only reading can fail, when the cell holds
        ''' DBNull or a value that cannot be converted to Integer.
        ''' </summary>
        Public Property ProductGroupID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductGroupIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductGroupID because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductGroupIDColumn) = value
            End Set
        End Property
        
        Public Function IsProductGroupIDNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductGroupIDColumn)
        End Function
        
        Public Sub SetProductGroupIDNull()
            Me(Me.tableProduct.ProductGroupIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductGroupDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.ProductGroupDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductGroupDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductGroupDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsProductGroupDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductGroupDescriptionColumn)
        End Function
        
        Public Sub SetProductGroupDescriptionNull()
            Me(Me.tableProduct.ProductGroupDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Another Short column. The setter takes a Short, so a value outside -32768 to 32767
        ''' cannot be passed to it, while a wider value already in the cell fails on read with
        ''' OverflowException.
        ''' </summary>
        Public Property SpecieCode() As Short
            Get
                Try 
                    Return CType(Me(Me.tableProduct.SpecieCodeColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value SpecieCode because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.SpecieCodeColumn) = value
            End Set
        End Property
        
        Public Function IsSpecieCodeNull() As Boolean
            Return Me.IsNull(Me.tableProduct.SpecieCodeColumn)
        End Function
        
        Public Sub SetSpecieCodeNull()
            Me(Me.tableProduct.SpecieCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Last of the ID and description pairs, with the same separate storage and the same
        ''' StrongTypingException on a DBNull read.
        ''' </summary>
        Public Property SpecieDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableProduct.SpecieDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value SpecieDescription because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.SpecieDescriptionColumn) = value
            End Set
        End Property
        
        Public Function IsSpecieDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableProduct.SpecieDescriptionColumn)
        End Function
        
        ''' <summary>
        ''' After this call, reading SpecieDescription raises StrongTypingException until a String
        ''' is written again; SpecieCode is left as it was.
        ''' </summary>
        Public Sub SetSpecieDescriptionNull()
            Me(Me.tableProduct.SpecieDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
