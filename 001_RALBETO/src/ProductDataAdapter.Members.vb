Imports System.Runtime.Serialization
Imports System.Threading

''' <summary>
''' The members of ProductDataAdapter that its pieces call but none of them holds: the per-call
''' reset and clean-up, the event raisers and their handler types and arguments, and the
''' exceptions the pieces throw, in the form the other adapters of this project give them.
''' </summary>
Partial Public Class ProductDataAdapter

    ''' <summary>
    ''' Resets the adapter's working fields to their starting values and chooses the transaction to
    ''' run under. Values left by an earlier use of the same adapter would otherwise carry into the
    ''' next one.
    ''' </summary>
    Private Sub Initialize()
        ' Takes the shared instance rather than building a new resource manager, so every adapter
        ' reads its resources from one object.
        resourceManager = Deklarit.Utils.ResourceManager.Instance
        ' Both found counters start at zero, so any nonzero value that later code tests can only
        ' have been set during this use.
        RcdFound1 = 0
        RcdFound31 = 0
        ' Both remove flags start cleared, so nothing is treated as marked for removal unless this
        ' use marks it.
        _Gxremove = False
        _Gxremove153 = False
        ' Empties the command text buffer so text built for an earlier statement is not reused.
        scmdbuf = ""
        ' An explicitly set Transaction wins; otherwise the one the caller's thread holds in the
        ' "_Deklarit_Transaction" slot is used.
        If Transaction Is Nothing OrElse Transaction.Connection Is Nothing Then
            ' GetNamedDataSlot returns the slot with that name and creates it if it does not exist
            ' yet. GetData returns Nothing when this thread has stored nothing there, so
            ' Transaction can still be Nothing after this line. A Transaction whose Connection is
            ' Nothing counts as unset and is replaced here too, possibly by Nothing. Thread data
            ' slots belong to one thread, so a transaction stored on another thread is never
            ' picked up. A stored value that is not an IDbTransaction makes CType throw
            ' InvalidCastException.
            Transaction = CType(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")), IDbTransaction)
        End If
    End Sub

    ''' <summary>
    ''' Protected so a derived adapter can call it as well. If dsDefault is Nothing, the call throws
    ''' NullReferenceException. After it runs, dsDefault is disposed and should not be used again.
    ''' </summary>
    Protected Sub Cleanup()
        dsDefault.Dispose()
    End Sub

    ''' <summary>
    ''' Each event gets one private raiser, so code raises it through a single call. RaiseEvent does
    ''' nothing when no handler is attached, so callers need no check first. Handlers run
    ''' synchronously on the calling thread, in the order they were added. An exception thrown by
    ''' one handler stops the rest and reaches the caller.
    ''' </summary>
    Private Sub OnProductUpdated(ByVal e As ProductEventArgs)
        RaiseEvent ProductUpdated(Me, e)
    End Sub

    ''' <summary>
    ''' Every handler receives the same args object that was passed in. A Row a handler assigns
    ''' through the setter is therefore what the caller reads from e.Row once this returns.
    ''' </summary>
    Private Sub OnProductUpdating(ByVal e As ProductEventArgs)
        RaiseEvent ProductUpdating(Me, e)
    End Sub

    ''' <summary>
    ''' Same pattern as the raisers above, but with ProductExceptionEventArgs, so handlers of these
    ''' two events see a ProductExceptionRow rather than a ProductRow.
    ''' </summary>
    Private Sub OnProductExceptionUpdated(ByVal e As ProductExceptionEventArgs)
        RaiseEvent ProductExceptionUpdated(Me, e)
    End Sub

    Private Sub OnProductExceptionUpdating(ByVal e As ProductExceptionEventArgs)
        RaiseEvent ProductExceptionUpdating(Me, e)
    End Sub

    ''' <summary>
    ''' Handler shape for the Product events. Sender is the raising adapter, passed as Me and typed
    ''' Object, as in the usual .NET event pattern.
    ''' </summary>
    Public Delegate Sub ProductUpdateEventHandler(ByVal sender As Object, ByVal e As ProductEventArgs)

    ''' <summary>
    ''' Same shape for the ProductException events; only the argument type differs.
    ''' </summary>
    Public Delegate Sub ProductExceptionUpdateEventHandler(ByVal sender As Object, ByVal e As ProductExceptionEventArgs)

    ''' <summary>
    ''' Pairs one ProductRow with the StatementType of the operation being reported, and travels
    ''' unchanged from the raiser to every handler.
    ''' </summary>
    Public Class ProductEventArgs
        Inherits EventArgs
        Public _statementType As StatementType
        Public _dataRow As ProductDataSet.ProductRow

        ''' <summary>
        ''' The row reference is stored as given, not copied, so the args and whoever built them
        ''' share one row object. Nothing is accepted without a check.
        ''' </summary>
        Public Sub New(ByVal row As ProductDataSet.ProductRow, ByVal statementType As StatementType)
            MyBase.New()
            _dataRow = row
            _statementType = statementType
        End Sub

        ''' <summary>
        ''' Read-only, so the value fixed by the constructor is what every handler sees through this
        ''' property.
        ''' </summary>
        Public ReadOnly Property StatementType() As StatementType
            Get
                Return _statementType
            End Get
        End Property

        ''' <summary>
        ''' Read-write, so a handler can substitute a different row. Handlers called later, and the
        ''' raiser, then read the substituted row.
        ''' </summary>
        Public Property Row() As ProductDataSet.ProductRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As ProductDataSet.ProductRow)
                _dataRow = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Same structure as ProductEventArgs for ProductException rows, with the same constructor and
    ''' property rules.
    ''' </summary>
    Public Class ProductExceptionEventArgs
        Inherits EventArgs
        Public _statementType As StatementType
        Public _dataRow As ProductDataSet.ProductExceptionRow

        Public Sub New(ByVal row As ProductDataSet.ProductExceptionRow, ByVal statementType As StatementType)
            MyBase.New()
            _dataRow = row
            _statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As StatementType
            Get
                Return _statementType
            End Get
        End Property

        Public Property Row() As ProductDataSet.ProductExceptionRow
            Get
                Return _dataRow
            End Get
            Set(ByVal Value As ProductDataSet.ProductExceptionRow)
                _dataRow = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Each exception class below has the same form: three constructors that pass straight to the
    ''' matching base constructor, plus the protected serialization constructor. Constructors are
    ''' not inherited in Visual Basic, so each one has to be written out. A caller can catch the
    ''' specific type, or the shared base type to handle the whole group.
    ''' </summary>
    <Serializable()> _
    Public Class ProductNotFoundException
        Inherits Deklarit.DataNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        ''' <summary>
        ''' Needed alongside &lt;Serializable()&gt; so the exception can be rebuilt after crossing a
        ''' serialization boundary. No fields are added here, so the base constructor restores all
        ''' of the state.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Locked-data and changed-data cases for Product rows each get their own type, derived from
    ''' DataLockedException and DataChangedException respectively.
    ''' </summary>
    <Serializable()> _
    Public Class ProductDataLockedException
        Inherits Deklarit.DataLockedException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class ProductDataChangedException
        Inherits Deklarit.DataChangedException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' The ProductException rows have their own locked, changed and duplicate-key types. A catch
    ''' block can therefore tell them apart by type from the Product ones, while still sharing the
    ''' same bases.
    ''' </summary>
    <Serializable()> _
    Public Class ProductExceptionDataLockedException
        Inherits Deklarit.DataLockedException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class ProductExceptionDataChangedException
        Inherits Deklarit.DataChangedException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class ProductExceptionDuplicateKeyException
        Inherits Deklarit.DuplicateKeyException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' This nested class has the same name as its base. Inside ProductDataAdapter, an unqualified
    ''' ForeignKeyNotFoundException resolves to this nested class, which is why the Inherits clause
    ''' names the base with its namespace.
    ''' </summary>
    <Serializable()> _
    Public Class ForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' This class and every per-name foreign key type after it derive directly from
    ''' Deklarit.ForeignKeyNotFoundException, not from the nested ForeignKeyNotFoundException above.
    ''' Catching the nested type therefore does not catch them; catching the Deklarit base catches
    ''' all of them.
    ''' </summary>
    <Serializable()> _
    Public Class CompanyForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class CompanyTypeForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class ProductTypeForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class ProductPackagingForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class ProductLocationForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class ProductAreaForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class ProductGroupForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class SpecieForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class UnitOfMeasureForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class CypherForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' This class and the three after it share the InvalidDeleteException base, one type per name.
    ''' A caller can tell them apart by type or catch them together through the base.
    ''' </summary>
    <Serializable()> _
    Public Class CreditsLinesInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class OrderTemplatesDetailsInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class SpecialsProductsInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Last of the InvalidDelete group. Any new type added to a group follows the same
    ''' four-constructor form and the same Serializable attribute.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class
End Class
