' Holds the reply types of the MerchantWARE retail transaction service and the completion
' arguments of its asynchronous calls. XmlTypeAttribute maps each reply class to the service's
' type name and namespace, so XmlSerializer fills RetailTransactionStatusInfo1 from a
' RetailTransactionStatusInfo element through its public properties. When an asynchronous call
' finishes, its outcome arrives as an object array plus an exception, a cancel flag and the
' caller's state. Each CompletedEventArgs class keeps these, and its Result property first
' rethrows any failure and then casts the first array element to that operation's reply type.
' Reading Result is therefore the point where a failed or cancelled call surfaces as an exception
' in the handler.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MerchantWARE

    ''' <summary>
    ''' The reply of a card transaction. Every value is the service's text as sent; Amount is read
    ''' back with Decimal.Parse by the caller, and ApprovalStatus holds "APPROVED" only for an approval.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="RetailTransactionStatusInfo", [Namespace]:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail")>  _
    Public Class RetailTransactionStatusInfo1
        Inherits Object

        ''' <summary>
        ''' Backing field for ApprovalStatus. XmlSerializer reaches it only through the public
        ''' property, so it stays Nothing when the reply has no such element.
        ''' </summary>
        Private approvalStatusField As String

        ''' <summary>
        ''' Backing field for Amount, kept as text. Any string the service sends deserializes here
        ''' without error, and a value that is not a number only fails later, when the caller parses
        ''' it.
        ''' </summary>
        Private amountField As String

        ''' <summary>
        ''' Backing fields for ReferenceID and AuthCode follow the same rule: each is set once per
        ''' element read, and stays Nothing when the element is absent.
        ''' </summary>
        Private referenceIDField As String

        Private authCodeField As String

        ''' <summary>
        ''' No trimming or case folding happens here, so a caller comparing against the approval
        ''' text sees exactly what the service returned. Nothing or any other text means the reply
        ''' is not an approval.
        ''' </summary>
        Public Property ApprovalStatus() As String
            Get
                Return Me.approvalStatusField
            End Get
            Set
                ' XmlSerializer calls this setter while reading the reply; it stores value
                ' unchanged and does no checking of its own.
                Me.approvalStatusField = value
            End Set
        End Property

        ''' <summary>
        ''' Example: an Amount element with the text 12.50 gives the string "12.50" here, and it
        ''' becomes the decimal 12.50 only in the caller's Decimal.Parse. An empty element gives an
        ''' empty string, which Decimal.Parse rejects with a FormatException.
        ''' </summary>
        Public Property Amount() As String
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property

        ''' <summary>
        ''' ReferenceID is stored and returned as sent; its length and format are never checked in
        ''' this class.
        ''' </summary>
        Public Property ReferenceID() As String
            Get
                Return Me.referenceIDField
            End Get
            Set
                Me.referenceIDField = value
            End Set
        End Property

        ''' <summary>
        ''' AuthCode, like the other three values, may be Nothing even on a reply that otherwise
        ''' deserialized, so readers must not assume it is filled.
        ''' </summary>
        Public Property AuthCode() As String
            Get
                Return Me.authCodeField
            End Get
            Set
                Me.authCodeField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Reply of the Level 2 sale operations. No caller reads a value of it, so it keeps none.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="RetailLevel2TransactionStatusInfo", [Namespace]:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail")>  _
    Public Class RetailLevel2TransactionStatusInfo1
        Inherits Object

    End Class

    ''' <summary>
    ''' Reply of the EBT operations. No caller reads a value of it, so it keeps none.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="RetailEBTStatusInfo", [Namespace]:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail")>  _
    Public Class RetailEBTStatusInfo1
        Inherits Object

    End Class

    ''' <summary>
    ''' Reply of the batch (settlement) operations. No caller reads a value of it, so it keeps none.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="RetailBatchStatusInfo", [Namespace]:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail")>  _
    Public Class RetailBatchStatusInfo1
        Inherits Object

    End Class

    ''' <summary>
    ''' Completion arguments of the asynchronous swiped sale. Error, Cancelled and UserState come
    ''' from the base class; results is the raw output array of the call, and only its first element
    ''' is ever read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueSwipedSaleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the array reference passed in, not a copy. An element past index 0 is never read
        ''' by this class.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend constructor, so only code in this assembly builds these arguments. It passes the
        ''' exception (Nothing on success) and the cancel flag to the base class, which keeps them
        ''' for RaiseExceptionIfNecessary.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' Error is set, and an InvalidOperationException when Cancelled is true, so
                ' results is touched only for a call that completed normally.
                Me.RaiseExceptionIfNecessary
                ' CType throws InvalidCastException if element 0 is not a
                ' RetailTransactionStatusInfo1, while a Nothing element passes and yields Nothing.
                ' An empty array would raise IndexOutOfRangeException here instead.
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same shape as the swiped sale arguments, for the encrypted sale. Result gives the
    ''' RetailTransactionStatusInfo1 whose ApprovalStatus the caller checks.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueEncryptedSaleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing is cached: each read of Result repeats the error check and the cast, and
                ' returns the same element each time, because results never changes after the
                ' constructor.
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keyed sale arguments. The card entry method differs from the swiped and encrypted variants,
    ''' but the reply type and the Result rules are the same.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueKeyedSaleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Refunds reuse RetailTransactionStatusInfo1, so a refund reply carries the same four text
    ''' values as a sale reply and is read the same way.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueSwipedRefundCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                ' A handler that reads Result without a Try block lets the wrapped service error
                ' escape from the completion handler itself.
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Encrypted refund arguments; Result follows the check-then-cast order shown for the swiped
    ''' sale.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueEncryptedRefundCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keyed refund arguments; the only difference from the other refund classes is which
    ''' asynchronous call raises them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueKeyedRefundCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The void reply is also a RetailTransactionStatusInfo1. Nothing in the reply object tells a
    ''' void from a sale; only this event-args type does.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueVoidCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Batch completion yields RetailBatchStatusInfo1, which has no members, so a successful Result
    ''' carries no values. What matters to a handler is whether reading it throws.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueBatchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailBatchStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast target here is RetailBatchStatusInfo1, not the transaction reply, so
                ' code reusing a sale handler for batches would fail with InvalidCastException at
                ' this line.
                Return CType(Me.results(0),RetailBatchStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keyed force arguments, returning the four-value transaction reply like the sales and
    ''' refunds.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueKeyedForceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Level 2 sale arguments, cast to RetailLevel2TransactionStatusInfo1. That type has no
    ''' members, so a handler learns success only from Result not throwing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueSwipedLevel2SaleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailLevel2TransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element still casts without error, so even a Nothing Result from a
                ' Level 2 sale is not by itself a failure signal.
                Return CType(Me.results(0),RetailLevel2TransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Encrypted Level 2 sale arguments; same reply type and the same lack of readable values as
    ''' the swiped variant.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueEncryptedLevel2SaleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailLevel2TransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailLevel2TransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keyed Level 2 sale arguments, the third of the three Level 2 entry methods, all returning
    ''' the memberless Level 2 reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueKeyedLevel2SaleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailLevel2TransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailLevel2TransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Applying a tip returns the four-value transaction reply, so ApprovalStatus, Amount,
    ''' ReferenceID and AuthCode are read the same way as for a sale.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ApplyTipCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Debit sale arguments; the reply type is the same as for credit sales, so debit and credit
    ''' results are handled by one code path.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueDebitSaleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keyed pre-authorization arguments. The three pre-authorization classes and the
    ''' post-authorization class below all return RetailTransactionStatusInfo1.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueKeyedPreAuthCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Swiped pre-authorization arguments, identical in structure to the keyed one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueSwipedPreAuthCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Encrypted pre-authorization arguments, identical in structure to the keyed and swiped ones.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueEncryptedPreAuthCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Post-authorization arguments; Result gives the same four text values as the
    ''' pre-authorization that came before it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssuePostAuthCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailTransactionStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailTransactionStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' First of the EBT classes. Every EBT result, whether sale, refund or balance check, is cast
    ''' to RetailEBTStatusInfo1, which has no members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueKeyedEBTFoodStampSaleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailEBTStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                ' Because RetailEBTStatusInfo1 keeps no values, this cast gives an object with
                ' nothing to read; its only use is confirming the call did not fail.
                Return CType(Me.results(0),RetailEBTStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Swiped food stamp sale arguments, the swiped counterpart of the keyed class above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueSwipedEBTFoodStampSaleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailEBTStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailEBTStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keyed food stamp refund arguments; same EBT reply type and the same check-then-cast Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueKeyedEBTFoodStampRefundCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailEBTStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailEBTStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Swiped food stamp refund arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueSwipedEBTFoodStampRefundCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailEBTStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailEBTStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keyed cash benefit sale arguments; cash benefit and food stamp calls share one reply type,
    ''' so the event-args class is the only thing telling them apart.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueKeyedEBTCashBenefitSaleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailEBTStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailEBTStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Swiped cash benefit sale arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueSwipedEBTCashBenefitSaleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailEBTStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailEBTStatusInfo1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keyed EBT balance check arguments. The reply type has no members, so no balance figure can
    ''' be read from Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueKeyedEBTBalanceCheckCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RetailEBTStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailEBTStatusInfo1)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IssueSwipedEBTBalanceCheckCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' As with every class here, a cancelled or failed balance check throws at this line's
        ''' RaiseExceptionIfNecessary before the cast below runs.
        ''' </summary>
        Public ReadOnly Property Result() As RetailEBTStatusInfo1
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RetailEBTStatusInfo1)
            End Get
        End Property
    End Class

End Namespace
