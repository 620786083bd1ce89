' Gives typed access to the Product table's rows and describes changes to those rows for event
' handlers. Each ProductRow property reads or writes one column of the row's table through the
' DataRow indexer. It casts the stored object to the column's type and turns a failed cast of
' DBNull into a StrongTypingException. Matching IsXNull and SetXNull members test for DBNull and
' store it, so callers should check IsXNull before reading a nullable column.
' ProductRowChangeEvent pairs a row with the DataRowAction it went through. The two delegates give
' the handler signatures that receive these arguments.
Partial Public Class ProductDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ProductRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Reads and writes the PriceLvl29 column of this row as a Decimal, looked up through the
        ''' row's table column rather than by name or index.
        ''' </summary>
        Public Property PriceLvl29() As Decimal
            Get
                Try 
                    ' The indexer returns Object. An empty cell holds DBNull, and CType cannot
                    ' turn DBNull into a Decimal, so it throws the InvalidCastException caught
                    ' below.
                    Return CType(Me(Me.tableProduct.PriceLvl29Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    ' Rethrows as StrongTypingException and keeps the original exception as the
                    ' inner one. Callers that want to tell an empty cell apart from a value should
                    ' call IsPriceLvl29Null first rather than catch this.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl29 because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Writes through the DataRow indexer, so the change goes through the row's normal
                ' edit path, and the value must suit the column's data type.
                Me(Me.tableProduct.PriceLvl29Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns True when the cell holds DBNull. This is the guard to call before the getter,
        ''' because the getter has no way to return "no value".
        ''' </summary>
        Public Function IsPriceLvl29Null() As Boolean
            Return Me.IsNull(Me.tableProduct.PriceLvl29Column)
        End Function
        
        Public Sub SetPriceLvl29Null()
            ' Convert.DBNull is DBNull.Value. After this call, IsPriceLvl29Null returns True and
            ' reading PriceLvl29 throws until a new value is set.
            Me(Me.tableProduct.PriceLvl29Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property PriceLvl30() As Decimal
            Get
                Try 
                    ' Follows the same pattern as PriceLvl29. For example, setting PriceLvl30 to
                    ' 12.50 and reading it back gives 12.50; after SetPriceLvl30Null the same read
                    ' throws StrongTypingException.
                    Return CType(Me(Me.tableProduct.PriceLvl30Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value PriceLvl30 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.PriceLvl30Column) = value
            End Set
        End Property
        
        Public Function IsPriceLvl30Null() As Boolean
            ' Guards reads of PriceLvl30 in the same way as IsPriceLvl29Null.
            Return Me.IsNull(Me.tableProduct.PriceLvl30Column)
        End Function
        
        Public Sub SetPriceLvl30Null()
            Me(Me.tableProduct.PriceLvl30Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductWeightBased() As Boolean
            Get
                Try 
                    ' An empty Boolean cell does not read as False: the DBNull cast fails and the
                    ' catch below reports it. Callers that want False for an empty cell must test
                    ' IsProductWeightBasedNull themselves.
                    Return CType(Me(Me.tableProduct.ProductWeightBasedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductWeightBased because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductWeightBasedColumn) = value
            End Set
        End Property
        
        Public Function IsProductWeightBasedNull() As Boolean
            ' Lets callers tell "not set" apart from False, which the getter alone cannot do.
            Return Me.IsNull(Me.tableProduct.ProductWeightBasedColumn)
        End Function
        
        Public Sub SetProductWeightBasedNull()
            Me(Me.tableProduct.ProductWeightBasedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductWeight() As Decimal
            Get
                Try 
                    ' Decimal read of the weight column. A cell of 2.5 returns 2.5, while DBNull
                    ' ends in the StrongTypingException below.
                    Return CType(Me(Me.tableProduct.ProductWeightColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductWeight because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductWeightColumn) = value
            End Set
        End Property
        
        Public Function IsProductWeightNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductWeightColumn)
        End Function
        
        Public Sub SetProductWeightNull()
            ' Clears the weight to DBNull rather than zero, so later reads throw instead of
            ' returning 0.
            Me(Me.tableProduct.ProductWeightColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductOrderWarn() As Boolean
            Get
                Try 
                    ' An empty cell fails the Boolean cast the same way as ProductWeightBased and
                    ' is not treated as False.
                    Return CType(Me(Me.tableProduct.ProductOrderWarnColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductOrderWarn because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductOrderWarnColumn) = value
            End Set
        End Property
        
        Public Function IsProductOrderWarnNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductOrderWarnColumn)
        End Function
        
        Public Sub SetProductOrderWarnNull()
            Me(Me.tableProduct.ProductOrderWarnColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductCustomText1() As String
            Get
                Try 
                    ' For String columns the cast of DBNull also fails, so an empty text cell
                    ' surfaces as StrongTypingException, not as Nothing or an empty string.
                    Return CType(Me(Me.tableProduct.ProductCustomText1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCustomText1 because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Stores the given string as it is. Use SetProductCustomText1Null, not Nothing, to
                ' mark the cell as empty.
                Me(Me.tableProduct.ProductCustomText1Column) = value
            End Set
        End Property
        
        Public Function IsProductCustomText1Null() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCustomText1Column)
        End Function
        
        Public Sub SetProductCustomText1Null()
            Me(Me.tableProduct.ProductCustomText1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductCustomText2() As String
            Get
                Try 
                    ' String read with the same DBNull handling as ProductCustomText1.
                    Return CType(Me(Me.tableProduct.ProductCustomText2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCustomText2 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductCustomText2Column) = value
            End Set
        End Property
        
        Public Function IsProductCustomText2Null() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCustomText2Column)
        End Function
        
        Public Sub SetProductCustomText2Null()
            Me(Me.tableProduct.ProductCustomText2Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductCustomText3() As String
            Get
                Try 
                    ' String read with the same DBNull handling as ProductCustomText1.
                    Return CType(Me(Me.tableProduct.ProductCustomText3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCustomText3 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductCustomText3Column) = value
            End Set
        End Property
        
        Public Function IsProductCustomText3Null() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCustomText3Column)
        End Function
        
        Public Sub SetProductCustomText3Null()
            Me(Me.tableProduct.ProductCustomText3Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductCustomText4() As String
            Get
                Try 
                    ' String read with the same DBNull handling as ProductCustomText1.
                    Return CType(Me(Me.tableProduct.ProductCustomText4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCustomText4 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductCustomText4Column) = value
            End Set
        End Property
        
        Public Function IsProductCustomText4Null() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCustomText4Column)
        End Function
        
        Public Sub SetProductCustomText4Null()
            Me(Me.tableProduct.ProductCustomText4Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductCustomText5() As String
            Get
                Try 
                    ' String read with the same DBNull handling as ProductCustomText1.
                    Return CType(Me(Me.tableProduct.ProductCustomText5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCustomText5 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductCustomText5Column) = value
            End Set
        End Property
        
        Public Function IsProductCustomText5Null() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCustomText5Column)
        End Function
        
        Public Sub SetProductCustomText5Null()
            Me(Me.tableProduct.ProductCustomText5Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductReplacementCode1() As String
            Get
                Try 
                    ' String read of the first replacement code. An empty cell throws rather than
                    ' returning an empty code.
                    Return CType(Me(Me.tableProduct.ProductReplacementCode1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductReplacementCode1 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductReplacementCode1Column) = value
            End Set
        End Property
        
        Public Function IsProductReplacementCode1Null() As Boolean
            ' Check this before reading ProductReplacementCode1 when the code may be absent.
            Return Me.IsNull(Me.tableProduct.ProductReplacementCode1Column)
        End Function
        
        Public Sub SetProductReplacementCode1Null()
            Me(Me.tableProduct.ProductReplacementCode1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductReplacementCode2() As String
            Get
                Try 
                    ' String read of the second replacement code, with the same DBNull handling as
                    ' the first.
                    Return CType(Me(Me.tableProduct.ProductReplacementCode2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductReplacementCode2 because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductReplacementCode2Column) = value
            End Set
        End Property
        
        Public Function IsProductReplacementCode2Null() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductReplacementCode2Column)
        End Function
        
        Public Sub SetProductReplacementCode2Null()
            Me(Me.tableProduct.ProductReplacementCode2Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductCurrentQTY() As Decimal
            Get
                Try 
                    ' Decimal read of the current quantity. DBNull fails the cast, so an unset
                    ' quantity is reported as an error rather than as 0.
                    Return CType(Me(Me.tableProduct.ProductCurrentQTYColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCurrentQTY because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductCurrentQTYColumn) = value
            End Set
        End Property
        
        Public Function IsProductCurrentQTYNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCurrentQTYColumn)
        End Function
        
        Public Sub SetProductCurrentQTYNull()
            ' Marks the quantity as unknown (DBNull), which is distinct from a stored 0.
            Me(Me.tableProduct.ProductCurrentQTYColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductCurrentWeight() As Decimal
            Get
                Try 
                    ' Decimal read of the current weight, with the same DBNull handling as
                    ' ProductCurrentQTY.
                    Return CType(Me(Me.tableProduct.ProductCurrentWeightColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value ProductCurrentWeight because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProduct.ProductCurrentWeightColumn) = value
            End Set
        End Property
        
        Public Function IsProductCurrentWeightNull() As Boolean
            Return Me.IsNull(Me.tableProduct.ProductCurrentWeightColumn)
        End Function
        
        Public Sub SetProductCurrentWeightNull()
            ' Stores DBNull, after which IsProductCurrentWeightNull returns True.
            Me(Me.tableProduct.ProductCurrentWeightColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class ProductRowChangeEvent
        Inherits Global.System.EventArgs

        ''' <summary>
        ''' The row the event refers to. It is a public field, so handlers can read it directly or
        ''' through the Row property.
        ''' </summary>
        Public eventRow As ProductRow

        ''' <summary>
        ''' What happened to the row, such as Add, Change or Delete, as a DataRowAction value.
        ''' </summary>
        Public eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Stores the row and action exactly as given. No null check is made, so a handler can
        ''' receive Nothing for Row if the caller passes it.
        ''' </summary>
        Public Sub New(ByVal row As ProductRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Read-only view of eventRow. It returns the same field that outside code can still
        ''' assign, since the field is public.
        ''' </summary>
        Public ReadOnly Property Row() As ProductRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Read-only view of eventAction, returned unchanged from the constructor argument unless
        ''' the public field is reassigned.
        ''' </summary>
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature whose argument type is ProductExceptionRowChangeEvent.
    ''' </summary>
    Public Delegate Sub ProductExceptionRowChangeEventHandler(ByVal sender As Object, ByVal e As ProductExceptionRowChangeEvent)

    ''' <summary>
    ''' Handler signature whose argument is ProductRowChangeEvent, carrying the affected ProductRow
    ''' and its DataRowAction.
    ''' </summary>
    Public Delegate Sub ProductRowChangeEventHandler(ByVal sender As Object, ByVal e As ProductRowChangeEvent)
End Class
