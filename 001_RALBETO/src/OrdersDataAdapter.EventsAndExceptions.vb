' Adds to the orders adapter the event-argument types, handler delegates and exception types it
' exposes, plus the Initialize routine that resets its working fields. Each event-argument object
' pairs one typed row, either an order or one of its detail lines, with the StatementType of the
' change, so handlers of the two delegates can tell which row is being inserted, updated or
' deleted. Each exception class adds nothing of its own and forwards its four constructors to a
' Deklarit base class. Callers can therefore catch either the specific type or the broader base
' category: not found, foreign key missing, locked, changed, duplicate key or invalid delete.
' Initialize sets counters, flags, totals and "Original" placeholders to their starting values. It
' then adopts a transaction held by the current thread if the adapter has no usable one.
Imports System.Data.SqlTypes
Imports System.Threading
Imports System.Resources
Partial Public Class OrdersDataAdapter
    Inherits MarshalByRefObject
    Implements IDataAdapter, IOrdersDataAdapter

#Region "Events"
    ''' <summary>
    ''' Event data for a change to one detail line: the row involved and the kind of statement. The
    ''' statement kind is fixed at construction, but the row can be swapped later through Row.
    ''' </summary>
    Public Class OrdersDetailsEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Public field behind StatementType. Because the field is public, it can still be written
        ''' directly even though the property itself is read-only.
        ''' </summary>
        Public _statementType As StatementType
        ''' <summary>
        ''' Public field behind Row; the property and this field always hold the same reference.
        ''' </summary>
        Public _dataRow As OrdersDataSet.OrdersDetailsRow

        ''' <summary>
        ''' Neither argument is checked, so a Nothing row is stored as given and surfaces only when
        ''' a handler reads Row.
        ''' </summary>
        Public Sub New(ByVal row As OrdersDataSet.OrdersDetailsRow, ByVal statementType As StatementType)
            MyBase.new()
            Me._dataRow = row
            Me._statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As StatementType
            Get
                Return Me._statementType
            End Get
        End Property

        ''' <summary>
        ''' The setter replaces the stored reference only. Whoever raised the event sees a
        ''' replacement only if it reads Row back from this same args object after the handlers
        ''' return.
        ''' </summary>
        Public Property Row() As OrdersDataSet.OrdersDetailsRow
            Get
                Return Me._dataRow
            End Get
            Set(ByVal Value As OrdersDataSet.OrdersDetailsRow)
                Me._dataRow = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Order-level counterpart of OrdersDetailsEventArgs with the same layout: public backing
    ''' fields, a read-only StatementType and a settable Row typed as OrdersRow.
    ''' </summary>
    Public Class OrdersEventArgs
        Inherits EventArgs
        Public _statementType As StatementType
        Public _dataRow As OrdersDataSet.OrdersRow

        ''' <summary>
        ''' As with the detail version, a Nothing row is accepted and stored unchanged.
        ''' </summary>
        Public Sub New(ByVal row As OrdersDataSet.OrdersRow, ByVal statementType As StatementType)
            MyBase.new()
            Me._dataRow = row
            Me._statementType = statementType
        End Sub

        Public ReadOnly Property StatementType() As StatementType
            Get
                Return Me._statementType
            End Get
        End Property

        ''' <summary>
        ''' Replacing the row here changes only what later readers of this args object get, not the
        ''' row held elsewhere.
        ''' </summary>
        Public Property Row() As OrdersDataSet.OrdersRow
            Get
                Return Me._dataRow
            End Get
            Set(ByVal Value As OrdersDataSet.OrdersRow)
                Me._dataRow = Value
            End Set
        End Property
    End Class

#End Region

#Region "Delegates"
    ''' <summary>
    ''' Handler signature for detail-line change events; the sender is passed as a plain Object, so
    ''' handlers must cast it themselves.
    ''' </summary>
    Public Delegate Sub OrdersDetailsUpdateEventHandler(ByVal sender As Object, ByVal e As OrdersDetailsEventArgs)
    ''' <summary>
    ''' Handler signature for order-level change events, taking OrdersEventArgs instead of the
    ''' detail-line args.
    ''' </summary>
    Public Delegate Sub OrdersUpdateEventHandler(ByVal sender As Object, ByVal e As OrdersEventArgs)
#End Region

#Region "Exceptions"
    ''' <summary>
    ''' Not-found exception for orders. It and every exception class after it only forward their
    ''' constructors, so message, inner exception and serialized state all come from the Deklarit
    ''' base.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersNotFoundException
        Inherits Deklarit.DataNotFoundException


        Public Sub New()
            MyBase.New()
        End Sub


        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub


        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub


        ''' <summary>
        ''' Deserialization constructor needed by the Serializable pattern to rebuild the exception
        ''' on the receiving side, for example when it crosses an application-domain boundary. That
        ''' can happen because the enclosing adapter is a MarshalByRefObject.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    End Class

    ''' <summary>
    ''' First of several foreign-key exceptions named after a referenced table. All derive from
    ''' Deklarit.ForeignKeyNotFoundException, so one Catch on that base covers every one of them.
    ''' </summary>
    <Serializable()> _
    Public Class ProductForeignKeyNotFoundException : Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Same four forwarding constructors as the product variant; it differs only in its type name,
    ''' which lets a catch block single out this reference.
    ''' </summary>
    <Serializable()> _
    Public Class ProductTypeForeignKeyNotFoundException : Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class ProductPackagingForeignKeyNotFoundException : Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

    <Serializable()> _
    Public Class CompanyTypeForeignKeyNotFoundException : Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Detail-line counterpart of OrdersDataLockedException, deriving from the same
    ''' DataLockedException base so both can be caught together.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDataLockedException
        Inherits Deklarit.DataLockedException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Detail-line counterpart of OrdersDataChangedException, sharing the DataChangedException
    ''' base.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDataChangedException
        Inherits Deklarit.DataChangedException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Duplicate-key exception for detail lines; this region declares no order-level counterpart.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDetailsDuplicateKeyException
        Inherits Deklarit.DuplicateKeyException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Another foreign-key variant. Its constructors are identical to the others, so the type name
    ''' is its only distinguishing information.
    ''' </summary>
    <Serializable()> _
    Public Class FreightCompanyForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

    End Class

    ''' <summary>
    ''' Foreign-key variant named after OrdersLocation; like its siblings, it carries no fields of
    ''' its own.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersLocationForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

    End Class

    ''' <summary>
    ''' Foreign-key variant named after CreditReason, forwarding all constructors unchanged.
    ''' </summary>
    <Serializable()> _
    Public Class CreditReasonForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

    End Class

    ''' <summary>
    ''' Foreign-key variant named after Company; it is separate from the CompanyType variant
    ''' declared earlier.
    ''' </summary>
    <Serializable()> _
        Public Class CompanyForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

    End Class

    ''' <summary>
    ''' Foreign-key variant named after Employee, following the same forwarding pattern.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeeForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

    End Class

    ''' <summary>
    ''' Shares its simple name with its base. Inside this class an unqualified
    ''' ForeignKeyNotFoundException therefore resolves to this nested type, so code that means the
    ''' base must spell it Deklarit.ForeignKeyNotFoundException.
    ''' </summary>
    <Serializable()> _
        Public Class ForeignKeyNotFoundException
        Inherits Deklarit.ForeignKeyNotFoundException

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

    End Class

    ''' <summary>
    ''' Order-level locked exception; the DataLockedException base is shared with the detail-line
    ''' version.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDataLockedException
        Inherits Deklarit.DataLockedException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Order-level changed exception, sharing the DataChangedException base with its detail-line
    ''' counterpart.
    ''' </summary>
    <Serializable()> _
    Public Class OrdersDataChangedException
        Inherits Deklarit.DataChangedException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' First of two InvalidDeleteException subtypes named after related tables, so a caller can
    ''' tell which relation blocked a delete.
    ''' </summary>
    <Serializable()> _
    Public Class CreditsInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

    ''' <summary>
    ''' Second InvalidDeleteException subtype, differing from the first only in name.
    ''' </summary>
    <Serializable()> _
    Public Class DeliveryDetailsInvalidDeleteException
        Inherits Deklarit.InvalidDeleteException

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.new(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.new(message, inner)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
    End Class

#End Region

#Region "New and private methods"

    ''' <summary>
    ''' Puts the adapter's working fields back to fixed starting values. The only outside state it
    ''' touches is the shared resource manager and the thread's data slot.
    ''' </summary>
    Private Sub Initialize()

        ' Takes the shared Deklarit resource manager instance rather than creating a new one.
        resourceManager = Deklarit.Utils.ResourceManager.Instance

        ' RcdFound14 starts at 0, as does RcdFound22 further down, and both remove flags start
        ' False.
        RcdFound14 = 0
        _Gxremove = False

#If Not (WindowsCE Or PocketPC) Then
        ' These totals exist only when not building for WindowsCE or PocketPC. Each of their
        ' resets sits under the same #If, so on those targets both the fields and the resets
        ' compile out together.
        m_OrderTotalCostWithDiscount = 0
        m_ItemTotalPrice = 0
        m_ItemtotalCost = 0
#End If
        ' Every "Previous" field starts at 0, so no prior value carries over.
        m__OrderItemQuantityPrevious = 0
#If Not (WindowsCE Or PocketPC) Then
        m__OrderItemWeightPrevious = 0
#End If
        m__ItemTotalPricePrevious = 0
        m__ItemQuantityPrevious = 0
        ' Each "Original" field gets its own new Object. None of them is Nothing, and no two share
        ' a reference with each other or with any real column value.
        m__OrderItemWeightOriginal = New Object
        m__InPickingListOriginal = New Object
        m__OrderItemWeightBasedOriginal = New Object
        m__OrderItemTypeOriginal = New Object
        m__ItemUnitPriceOriginal = New Object
        m__ItemQuantityOriginal = New Object
        m__OrderItemQuantityOriginal = New Object
        m__ProductPickOriginal = New Object
        m__PriceChangeReasonOriginal = New Object
        m__OrderItemNoteOriginal = New Object
        m__OrderDetailsIDOriginal = New Object
        m__OrderItemPickInfoOriginal = New Object
        m__OrderItemStatusCodeOriginal = New Object
        m__OrderItemReadyOriginal = New Object
        ' Cleared to False, like _Gxremove above.
        _Gxremove89 = False
        m__OrderTotalItemOrderedPrevious = 0

#If Not (WindowsCE Or PocketPC) Then
        m__OrderTotalItemPickedWeightPrevious = 0
#End If
#If Not (WindowsCE Or PocketPC) Then
        m__OrderTotalWeightPrevious = 0
#End If
#If Not (WindowsCE Or PocketPC) Then
        m__OrderTotalCostPrevious = 0
#End If
        ' The picked-item total is not wrapped in #If, so it is reset on every build target,
        ' including WindowsCE and PocketPC.
        m__OrderTotalItemPickedPrevious = 0

        ' Each optional id pairs an IsNull flag with a value. Resetting both together leaves the
        ' id reading as a non-null 0 rather than null.
        m__ProductTypeIDIsNull = False
        m_ProductTypeID = 0

        m__ProductPackagingIDIsNull = False
        m_ProductPackagingID = 0

        m__CompanyTypeIDIsNull = False
        m_CompanyTypeID = 0

        ' _Condition starts False and RcdFound22 starts at 0, like the other counter above.
        _Condition = False
        RcdFound22 = 0
        ' Order-level "Original" fields follow the same pattern as the detail-level ones, each
        ' getting a distinct new Object.
        m__OrderDiscountOriginal = New Object
        m__OrderNoteOriginal = New Object
        m__OrderDeliveryOriginal = New Object
        m__OrderExportedOriginal = New Object
        m__OrderReadyOriginal = New Object
        m__OrderPrintedOriginal = New Object
        m__OrderSlipOriginal = New Object
        m__OrderLockedOriginal = New Object
        m__OrderHalfPackagedOriginal = New Object
        m__OrderPackagedOriginal = New Object
        m__OrderPickupOriginal = New Object
        m__CreditInvoiceNumOriginal = New Object
        m__CreditNoteOriginal = New Object
        m__OrderNoOriginal = New Object
        m__OrderedDateOriginal = New Object
        m__OrderInstructionsOriginal = New Object
        m__OrderCartonCountOriginal = New Object
        m__OrderHookCountOriginal = New Object
        m__OrderCheckoutDateOriginal = New Object
        m__OrderAccountIDOriginal = New Object
        m__OrderInactiveOriginal = New Object
        m__OrderLockDateTimeOriginal = New Object
        m__EmployeeIDOriginal = New Object
        m__SalesRepIDOriginal = New Object
        m__CompanyIDOriginal = New Object
        m__OrdersLocationIDOriginal = New Object
        m__CreditReasonIDOriginal = New Object
        m__FreightCompanyIDOriginal = New Object

#If Not (WindowsCE Or PocketPC) Then
        m__OrderTotalCostWithDiscountPrevious = 0
#End If

        ' scmdbuf is reset to the empty string.
        scmdbuf = ""

#If Not (WindowsCE Or PocketPC) Then
        m__OrderTotalCostPrevious = 0
#End If
#If Not (WindowsCE Or PocketPC) Then
        m__OrderTotalWeightPrevious = 0
#End If

        ' Use the transaction stored in the thread's named data slot "_Deklarit_Transaction", but
        ' only when none has been assigned yet or it has completed. This lets work on this adapter
        ' join a transaction opened elsewhere on the same thread. Named data slots are per thread, so
        ' a value stored from another thread is not seen here. If the slot was never set, GetData
        ' returns Nothing and Transaction stays Nothing.
        If Me.Transaction Is Nothing OrElse Me.Transaction.Connection Is Nothing Then
            ' GetData returns Object, so this assignment relies on an implicit conversion. If the
            ' slot held an object not convertible to the Transaction property's type, the
            ' assignment would throw at run time.
            Me.Transaction = Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction"))
        End If

    End Sub

#End Region
End Class
