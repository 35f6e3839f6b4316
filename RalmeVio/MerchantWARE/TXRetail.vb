' Sends retail payment requests to a SOAP service: sales, refunds, voids, pre-authorizations,
' post-authorizations, forced sales, tips, batch settlement and EBT transactions. Each operation
' builds an object array from its string arguments and passes it to the base Invoke or
' InvokeAsync. The base class serializes the array by parameter name, following the method's
' SoapDocumentMethod attribute, and deserializes the reply into one of four result types. On the
' async path, each operation stores a completion delegate in its own field on first use, and the
' base class calls that delegate when the reply arrives, which raises the operation's Completed
' event. The endpoint is read from an application setting at construction. The shadowed Url and
' UseDefaultCredentials properties share one flag that decides whether leaving a local endpoint
' turns Windows credentials off again.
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
    ''' SOAP client for the retail card service. Every operation comes as a blocking method that
    ''' returns the parsed reply, two Async overloads that start the same request without waiting,
    ''' and a private handler that turns the completion into the matching Completed event. All
    ''' request values are strings sent exactly as given, amounts included, and this class checks
    ''' none of them. One instance can have several async calls pending only if each has its own
    ''' userState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="TXRetailSoap", [Namespace]:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail")>  _
    Public Class TXRetail
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' There is one callback field per operation. Each is created on the first async call of
        ''' that operation and then reused, so every completion is routed to its own event.
        ''' </summary>
        Private IssueSwipedSaleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for the encrypted sale. It stays Nothing until the first
        ''' IssueEncryptedSaleAsync call that reaches the userState overload, and from then on the
        ''' same delegate is passed to every later InvokeAsync for that operation on this instance.
        ''' </summary>
        Private IssueEncryptedSaleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Points at OnIssueKeyedSaleOperationCompleted once the first async keyed sale has run.
        ''' The field belongs to the instance, so two TXRetail objects never route completions
        ''' through each other's handlers.
        ''' </summary>
        Private IssueKeyedSaleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for the swiped refund, created lazily by the userState overload of
        ''' IssueSwipedRefundAsync and never cleared afterwards.
        ''' </summary>
        Private IssueSwipedRefundOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for encrypted refunds. Only IssueEncryptedRefundAsync with a userState writes
        ''' it, and only while it is still Nothing.
        ''' </summary>
        Private IssueEncryptedRefundOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for keyed refunds. Once set, it keeps pointing at
        ''' OnIssueKeyedRefundOperationCompleted for as long as the instance lives.
        ''' </summary>
        Private IssueKeyedRefundOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for voids. A void started synchronously never touches this field;
        ''' only IssueVoidAsync assigns it.
        ''' </summary>
        Private IssueVoidOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for batch settlement. Its handler builds
        ''' IssueBatchCompletedEventArgs, the only args type here that carries a batch result rather
        ''' than a transaction result.
        ''' </summary>
        Private IssueBatchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for forced keyed sales, created the first time IssueKeyedForceAsync reaches its
        ''' userState overload.
        ''' </summary>
        Private IssueKeyedForceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for swiped Level 2 sales. Its handler raises an event whose args carry the
        ''' Level 2 result type.
        ''' </summary>
        Private IssueSwipedLevel2SaleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for encrypted Level 2 sales, assigned once and then shared by every async call
        ''' of that operation on this instance.
        ''' </summary>
        Private IssueEncryptedLevel2SaleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for keyed Level 2 sales. It stays Nothing until IssueKeyedLevel2SaleAsync runs.
        ''' </summary>
        Private IssueKeyedLevel2SaleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for tips. ApplyTipAsync creates it on first use, and
        ''' OnApplyTipOperationCompleted is its only target.
        ''' </summary>
        Private ApplyTipOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for debit sales, set lazily by the userState overload of IssueDebitSaleAsync.
        ''' </summary>
        Private IssueDebitSaleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for keyed pre-authorizations. It is kept apart from the keyed sale's field even
        ''' though the request parameters are identical, so each operation raises its own event.
        ''' </summary>
        Private IssueKeyedPreAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for swiped pre-authorizations, separate from the swiped sale's delegate for the
        ''' same reason: completions must reach the matching event.
        ''' </summary>
        Private IssueSwipedPreAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for encrypted pre-authorizations, assigned on the first
        ''' IssueEncryptedPreAuthAsync call.
        ''' </summary>
        Private IssueEncryptedPreAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for post-authorizations, created only when IssuePostAuthAsync first runs.
        ''' </summary>
        Private IssuePostAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for keyed EBT food stamp sales. Its handler raises an event whose args carry
        ''' the EBT result type.
        ''' </summary>
        Private IssueKeyedEBTFoodStampSaleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for swiped EBT food stamp sales, created lazily like the others and then
        ''' reused.
        ''' </summary>
        Private IssueSwipedEBTFoodStampSaleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for keyed EBT food stamp refunds, assigned the first time
        ''' IssueKeyedEBTFoodStampRefundAsync reaches its userState overload.
        ''' </summary>
        Private IssueKeyedEBTFoodStampRefundOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for swiped EBT food stamp refunds. It stays Nothing when only the synchronous
        ''' form is used.
        ''' </summary>
        Private IssueSwipedEBTFoodStampRefundOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for keyed EBT cash benefit sales, set once by
        ''' IssueKeyedEBTCashBenefitSaleAsync.
        ''' </summary>
        Private IssueKeyedEBTCashBenefitSaleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for swiped EBT cash benefit sales, routed to
        ''' OnIssueSwipedEBTCashBenefitSaleOperationCompleted.
        ''' </summary>
        Private IssueSwipedEBTCashBenefitSaleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for keyed EBT balance checks, created on first async use.
        ''' </summary>
        Private IssueKeyedEBTBalanceCheckOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for swiped EBT balance checks, the last of the per-operation completion fields.
        ''' </summary>
        Private IssueSwipedEBTBalanceCheckOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller or the constructor has decided credentials. False only while
        ''' UseDefaultCredentials was switched on automatically for a local endpoint.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Sets the endpoint and decides the credential flag before any request can be made. Both
        ''' branches below assign the flag, so after construction it reflects this rule instead of
        ''' the Boolean default.
        ''' </summary>
        Public Sub New()
            ' Runs the base constructor first, so the base Url and UseDefaultCredentials exist
            ' before the assignments below read and write them.
            MyBase.New
            ' Me.Url resolves to the Shadows property, so this assignment runs the credential
            ' check in the setter. At this point the flag still holds its Boolean default of
            ' False, but the setter clears credentials only if the Url held before this line was
            ' itself local.
            Me.Url = My.MySettings.Default.ZENTEVEL_Office_MerchantWARE_TXRetail
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' For a local endpoint the current Windows credentials are switched on without the
                ' caller asking. The flag set next records that this happened automatically.
                Me.UseDefaultCredentials = true
                ' This must come after the assignment above. That assignment goes through the
                ' shadowed UseDefaultCredentials setter, which marks the choice as explicit.
                ' Clearing the mark here lets a later move to a non-local Url turn the credentials
                ' off again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint UseDefaultCredentials keeps its base default and counts
                ' as decided, so the Url setter never changes credentials on its own for this
                ' instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property rather than overriding it. The credential rule below
        ''' runs only when Url is set through a TXRetail reference, and setting it through a
        ''' SoapHttpClientProtocol reference bypasses the rule.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Returns the base value unchanged, so reading Url gives the same result through a
                ' TXRetail reference or a base-class reference.
                Return MyBase.Url
            End Get
            Set
                ' The old Url is read before it is replaced, so the test compares where the client
                ' pointed with where it is going. Credentials are dropped only when moving from a
                ' local endpoint, where they were switched on automatically, to a non-local one.
                ' For example, a move from localhost:8080 to a remote host clears them, unless the
                ' caller had set UseDefaultCredentials at any point.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly instead of the Shadows one, so the flag
                    ' stays False. A later move back to a local Url does not turn credentials on
                    ' again, because only the constructor ever sets them to True automatically.
                    MyBase.UseDefaultCredentials = false
                End If
                ' This assignment must stay last; assigning first would make the check above
                ' compare the new value with itself.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Hides the base property so that every assignment made through this class counts as an
        ''' explicit choice the Url setter must not undo.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Reads the base value. The explicit-choice flag has no effect on what this getter
                ' returns.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base property holds the value that requests actually use; this wrapper adds
                ' only the flag below. Setting UseDefaultCredentials through a base-class
                ' reference skips the flag, and the Url setter may then still clear the value.
                MyBase.UseDefaultCredentials = value
                ' The mark is set even when the value is False or unchanged. From then on only the
                ' caller decides credentials for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised when an async call ends, whether it succeeded, failed or was cancelled. The args
        ''' carry Error, Cancelled and UserState besides the results. With no handler attached, the
        ''' completion and any error in it are dropped.
        ''' </summary>
        Public Event IssueSwipedSaleCompleted As IssueSwipedSaleCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnIssueEncryptedSaleOperationCompleted. The handler reads the event
        ''' field when the reply arrives, so a handler attached after the async call starts but
        ''' before it finishes still receives the result.
        ''' </summary>
        Public Event IssueEncryptedSaleCompleted As IssueEncryptedSaleCompletedEventHandler
        
        ''' <summary>
        ''' Keyed sale completion. Handlers receive IssueKeyedSaleCompletedEventArgs built from the
        ''' base completion args, with this TXRetail instance as the sender.
        ''' </summary>
        Public Event IssueKeyedSaleCompleted As IssueKeyedSaleCompletedEventHandler
        
        ''' <summary>
        ''' Swiped refund completion. Several pending refunds raise this same event, and only their
        ''' userState values tell them apart.
        ''' </summary>
        Public Event IssueSwipedRefundCompleted As IssueSwipedRefundCompletedEventHandler
        
        ''' <summary>
        ''' Encrypted refund completion, raised on the synchronization context captured when
        ''' IssueEncryptedRefundAsync was called.
        ''' </summary>
        Public Event IssueEncryptedRefundCompleted As IssueEncryptedRefundCompletedEventHandler
        
        ''' <summary>
        ''' Keyed refund completion. With no handler attached, the keyed refund still reaches the
        ''' service, but its reply is never seen.
        ''' </summary>
        Public Event IssueKeyedRefundCompleted As IssueKeyedRefundCompletedEventHandler
        
        ''' <summary>
        ''' Void completion. The args wrap the same transaction result type that IssueVoid returns
        ''' synchronously.
        ''' </summary>
        Public Event IssueVoidCompleted As IssueVoidCompletedEventHandler
        
        ''' <summary>
        ''' Batch completion. Its args wrap a batch result, so a handler written for the transaction
        ''' events cannot simply be reused here.
        ''' </summary>
        Public Event IssueBatchCompleted As IssueBatchCompletedEventHandler
        
        ''' <summary>
        ''' Forced keyed sale completion, raised by OnIssueKeyedForceOperationCompleted.
        ''' </summary>
        Public Event IssueKeyedForceCompleted As IssueKeyedForceCompletedEventHandler
        
        ''' <summary>
        ''' Swiped Level 2 sale completion. The args correspond to the
        ''' RetailLevel2TransactionStatusInfo1 reply.
        ''' </summary>
        Public Event IssueSwipedLevel2SaleCompleted As IssueSwipedLevel2SaleCompletedEventHandler
        
        ''' <summary>
        ''' Encrypted Level 2 sale completion, with the Level 2 reply type.
        ''' </summary>
        Public Event IssueEncryptedLevel2SaleCompleted As IssueEncryptedLevel2SaleCompletedEventHandler
        
        ''' <summary>
        ''' Keyed Level 2 sale completion, with the Level 2 reply type.
        ''' </summary>
        Public Event IssueKeyedLevel2SaleCompleted As IssueKeyedLevel2SaleCompletedEventHandler
        
        ''' <summary>
        ''' Tip completion. Handlers can match the reply to the earlier transaction only through the
        ''' userState they supplied, because the reference code is not carried back by this class.
        ''' </summary>
        Public Event ApplyTipCompleted As ApplyTipCompletedEventHandler
        
        ''' <summary>
        ''' Debit sale completion, raised once per IssueDebitSaleAsync call that finishes, fails or
        ''' is cancelled.
        ''' </summary>
        Public Event IssueDebitSaleCompleted As IssueDebitSaleCompletedEventHandler
        
        ''' <summary>
        ''' Keyed pre-authorization completion. It is separate from IssueKeyedSaleCompleted even
        ''' though the request parameters are the same.
        ''' </summary>
        Public Event IssueKeyedPreAuthCompleted As IssueKeyedPreAuthCompletedEventHandler
        
        ''' <summary>
        ''' Swiped pre-authorization completion, separate from the swiped sale's event.
        ''' </summary>
        Public Event IssueSwipedPreAuthCompleted As IssueSwipedPreAuthCompletedEventHandler
        
        ''' <summary>
        ''' Encrypted pre-authorization completion, raised from its own handler.
        ''' </summary>
        Public Event IssueEncryptedPreAuthCompleted As IssueEncryptedPreAuthCompletedEventHandler
        
        ''' <summary>
        ''' Post-authorization completion, carrying the transaction result type.
        ''' </summary>
        Public Event IssuePostAuthCompleted As IssuePostAuthCompletedEventHandler
        
        ''' <summary>
        ''' Keyed EBT food stamp sale completion. The args wrap the EBT reply type.
        ''' </summary>
        Public Event IssueKeyedEBTFoodStampSaleCompleted As IssueKeyedEBTFoodStampSaleCompletedEventHandler
        
        ''' <summary>
        ''' Swiped EBT food stamp sale completion, with the EBT reply type.
        ''' </summary>
        Public Event IssueSwipedEBTFoodStampSaleCompleted As IssueSwipedEBTFoodStampSaleCompletedEventHandler
        
        ''' <summary>
        ''' Keyed EBT food stamp refund completion.
        ''' </summary>
        Public Event IssueKeyedEBTFoodStampRefundCompleted As IssueKeyedEBTFoodStampRefundCompletedEventHandler
        
        ''' <summary>
        ''' Swiped EBT food stamp refund completion.
        ''' </summary>
        Public Event IssueSwipedEBTFoodStampRefundCompleted As IssueSwipedEBTFoodStampRefundCompletedEventHandler
        
        ''' <summary>
        ''' Keyed EBT cash benefit sale completion.
        ''' </summary>
        Public Event IssueKeyedEBTCashBenefitSaleCompleted As IssueKeyedEBTCashBenefitSaleCompletedEventHandler
        
        ''' <summary>
        ''' Swiped EBT cash benefit sale completion.
        ''' </summary>
        Public Event IssueSwipedEBTCashBenefitSaleCompleted As IssueSwipedEBTCashBenefitSaleCompletedEventHandler
        
        ''' <summary>
        ''' Keyed EBT balance check completion. The EBT reply arrives here rather than as a return
        ''' value.
        ''' </summary>
        Public Event IssueKeyedEBTBalanceCheckCompleted As IssueKeyedEBTBalanceCheckCompletedEventHandler
        
        ''' <summary>
        ''' Swiped EBT balance check completion, the last of the completion events.
        ''' </summary>
        Public Event IssueSwipedEBTBalanceCheckCompleted As IssueSwipedEBTBalanceCheckCompletedEventHandler
        
        ''' <summary>
        ''' With Literal and Wrapped, each parameter is sent as an element named after that
        ''' parameter, inside a wrapper named after the method in the request namespace. Renaming a
        ''' parameter therefore changes the request the service receives. The SOAPAction is the
        ''' namespace followed by the method name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueSwipedSale", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueSwipedSale(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strAllowDuplicates As String) As RetailTransactionStatusInfo1
            ' The string must name this method, because Invoke looks the method up by that name to
            ' read its attribute and parameter list. The array must list the values in parameter
            ' order. The call blocks until the reply or the Timeout, which is 100 seconds unless
            ' changed. A SOAP fault is thrown as SoapException and a transport failure as
            ' WebException.
            Dim results() As Object = Me.Invoke("IssueSwipedSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strAllowDuplicates})
            ' results(0) is the deserialized return value; this operation has no out values after
            ' it.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so this call cannot be told apart from others in the event
        ''' or in CancelAsync.
        ''' </summary>
        Public Overloads Sub IssueSwipedSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strAllowDuplicates As String)
            ' The shorter overload adds no behaviour of its own. Every async swiped sale goes
            ' through the eight-argument overload below.
            Me.IssueSwipedSaleAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState identifies this call in the completion event. Reusing a userState that is
        ''' still pending makes InvokeAsync throw ArgumentException.
        ''' </summary>
        Public Overloads Sub IssueSwipedSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' The delegate is created once and kept, so repeated calls share it; the userState
            ' tells the calls apart.
            If (Me.IssueSwipedSaleOperationCompleted Is Nothing) Then
                ' AddressOf binds the delegate to this instance, so the completion handler later
                ' checks this object's event field, not another instance's.
                Me.IssueSwipedSaleOperationCompleted = AddressOf Me.OnIssueSwipedSaleOperationCompleted
            End If
            ' Returns at once. The completion is posted to the synchronization context current at
            ' this call, so a call started on the Windows Forms UI thread raises its event on that
            ' thread.
            Me.InvokeAsync("IssueSwipedSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strAllowDuplicates}, Me.IssueSwipedSaleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' arg is always the InvokeCompletedEventArgs built by InvokeAsync, because this handler is
        ''' only ever handed to that call.
        ''' </summary>
        Private Sub OnIssueSwipedSaleOperationCompleted(ByVal arg As Object)
            ' Skips building the args when no handler is attached; the result and any error are
            ' then lost.
            If (Not (Me.IssueSwipedSaleCompletedEvent) Is Nothing) Then
                ' If arg were ever a different type, this CType would throw InvalidCastException
                ' inside the completion callback instead of raising the event.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed through unchanged so the handler can
                ' tell failure from success.
                RaiseEvent IssueSwipedSaleCompleted(Me, New IssueSwipedSaleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Encrypted track 2, its KSN and the two MP values take the place of raw track data. They
        ''' go out in the order listed, which the array below must keep.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueEncryptedSale", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueEncryptedSale(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String, ByVal strAllowDuplicates As String) As RetailTransactionStatusInfo1
            ' These 11 values must keep the signature's order, since each is matched by position
            ' to a parameter name.
            Dim results() As Object = Me.Invoke("IssueEncryptedSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder, strAllowDuplicates})
            ' results(0) holds the deserialized reply. CType of Nothing to a class type yields
            ' Nothing without an exception, so an empty slot reaches the caller as Nothing.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Starts an encrypted sale without waiting and without a userState. Its completion can
        ''' only be identified by the order events arrive in.
        ''' </summary>
        Public Overloads Sub IssueEncryptedSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String, ByVal strAllowDuplicates As String)
            ' Forwards all eleven request values unchanged and adds Nothing as the twelfth
            ' argument.
            Me.IssueEncryptedSaleAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as the swiped sale: a pending userState must not be reused.
        ''' </summary>
        Public Overloads Sub IssueEncryptedSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' A Nothing field means no async encrypted sale has yet run on this instance.
            If (Me.IssueEncryptedSaleOperationCompleted Is Nothing) Then
                ' Created once here; later calls skip this assignment and reuse the same delegate.
                Me.IssueEncryptedSaleOperationCompleted = AddressOf Me.OnIssueEncryptedSaleOperationCompleted
            End If
            ' The first argument names the synchronous method, IssueEncryptedSale, because the
            ' base class reads that method's attribute and parameter list to build the request.
            ' The Async method's own name plays no part.
            Me.InvokeAsync("IssueEncryptedSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder, strAllowDuplicates}, Me.IssueEncryptedSaleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called by the base class with the completion args of one encrypted sale.
        ''' </summary>
        Private Sub OnIssueEncryptedSaleOperationCompleted(ByVal arg As Object)
            ' The response is dropped when nobody listens.
            If (Not (Me.IssueEncryptedSaleCompletedEvent) Is Nothing) Then
                ' Casts the untyped callback argument to the base completion args so that its
                ' Results, Error, Cancelled and UserState can be read.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed as the whole array. The args class receives the reply object
                ' in its first slot, as the synchronous method does.
                RaiseEvent IssueEncryptedSaleCompleted(Me, New IssueEncryptedSaleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Card number, expiry date, AVS street and zip, and CV code are sent as typed, each under
        ''' its parameter name. Empty values are passed through, and the service decides what they
        ''' mean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueKeyedSale", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueKeyedSale(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String, ByVal strAVSStreetAddress As String, ByVal strAVSZipCode As String, ByVal strCVCode As String, ByVal strAllowDuplicates As String) As RetailTransactionStatusInfo1
            ' 12 values, with strAllowDuplicates last, matching the signature.
            Dim results() As Object = Me.Invoke("IssueKeyedSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder, strAVSStreetAddress, strAVSZipCode, strCVCode, strAllowDuplicates})
            ' Same cast as the other transaction methods. The keyed sale's reply uses
            ' RetailTransactionStatusInfo1.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Overload without userState, for callers that start at most one keyed sale at a time or
        ''' do not need to tell replies apart.
        ''' </summary>
        Public Overloads Sub IssueKeyedSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String, ByVal strAVSStreetAddress As String, ByVal strAVSZipCode As String, ByVal strCVCode As String, ByVal strAllowDuplicates As String)
            ' Nothing goes in the userState slot, after strAllowDuplicates.
            Me.IssueKeyedSaleAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder, strAVSStreetAddress, strAVSZipCode, strCVCode, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion comes back as IssueKeyedSaleCompleted with the given userState.
        ''' </summary>
        Public Overloads Sub IssueKeyedSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String, ByVal strAVSStreetAddress As String, ByVal strAVSZipCode As String, ByVal strCVCode As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' True only until the first async keyed sale on this instance.
            If (Me.IssueKeyedSaleOperationCompleted Is Nothing) Then
                ' Binds OnIssueKeyedSaleOperationCompleted to this instance for all later keyed
                ' sales.
                Me.IssueKeyedSaleOperationCompleted = AddressOf Me.OnIssueKeyedSaleOperationCompleted
            End If
            ' Sends the same twelve values, in the same order, as the synchronous IssueKeyedSale,
            ' so both paths produce identical requests.
            Me.InvokeAsync("IssueKeyedSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder, strAVSStreetAddress, strAVSZipCode, strCVCode, strAllowDuplicates}, Me.IssueKeyedSaleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once for each keyed sale started asynchronously.
        ''' </summary>
        Private Sub OnIssueKeyedSaleOperationCompleted(ByVal arg As Object)
            ' VB keeps the event's delegate in the hidden IssueKeyedSaleCompletedEvent field,
            ' which stays Nothing until a handler is added with AddHandler or Handles.
            If (Not (Me.IssueKeyedSaleCompletedEvent) Is Nothing) Then
                ' The cast cannot fail for completions coming from IssueKeyedSaleAsync, because it
                ' is the only place this handler is handed out.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is Me, so a handler shared across several TXRetail instances can tell
                ' which client finished.
                RaiseEvent IssueKeyedSaleCompleted(Me, New IssueKeyedSaleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the sale, the swiped refund carries no strAllowDuplicates, so the request has six
        ''' elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueSwipedRefund", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueSwipedRefund(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String) As RetailTransactionStatusInfo1
            ' The array has six values in signature order; adding one without adding the parameter
            ' desynchronizes the request.
            Dim results() As Object = Me.Invoke("IssueSwipedRefund", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData})
            ' The swiped refund reply uses the same transaction result type as the sales.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Refund overload without userState; six request values and nothing else.
        ''' </summary>
        Public Overloads Sub IssueSwipedRefundAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String)
            ' Appends Nothing as userState, so this refund cannot be cancelled individually
            ' through CancelAsync.
            Me.IssueSwipedRefundAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Both the shorter overload and direct callers end up here; this is the only InvokeAsync
        ''' call for IssueSwipedRefund.
        ''' </summary>
        Public Overloads Sub IssueSwipedRefundAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal userState As Object)
            ' A Nothing field means no async swiped refund has run on this instance yet.
            If (Me.IssueSwipedRefundOperationCompleted Is Nothing) Then
                ' The delegate is stored so that every later refund reuses the same object instead
                ' of allocating a new one.
                Me.IssueSwipedRefundOperationCompleted = AddressOf Me.OnIssueSwipedRefundOperationCompleted
            End If
            ' The six values must match IssueSwipedRefund's parameters by position, since the base
            ' class names each element after the synchronous method's parameters.
            Me.InvokeAsync("IssueSwipedRefund", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData}, Me.IssueSwipedRefundOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs for every swiped refund started asynchronously, whether it succeeded or not.
        ''' </summary>
        Private Sub OnIssueSwipedRefundOperationCompleted(ByVal arg As Object)
            ' Skips everything when no handler is attached to IssueSwipedRefundCompleted.
            If (Not (Me.IssueSwipedRefundCompletedEvent) Is Nothing) Then
                ' Turns the callback's Object argument back into the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the four completion values into the refund-specific args, in the order
                ' the args constructor takes them.
                RaiseEvent IssueSwipedRefundCompleted(Me, New IssueSwipedRefundCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Also has no duplicates flag; the encrypted fields follow strAmount in the same order as
        ''' the encrypted sale.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueEncryptedRefund", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueEncryptedRefund(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String) As RetailTransactionStatusInfo1
            ' Ten values; the encrypted card fields and strCardHolder follow strAmount, and
            ' nothing comes after them because refunds carry no duplicates flag.
            Dim results() As Object = Me.Invoke("IssueEncryptedRefund", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder})
            ' Reply cast to the transaction result type, like the encrypted sale's.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Encrypted refund without userState.
        ''' </summary>
        Public Overloads Sub IssueEncryptedRefundAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String)
            ' Passes the ten request values through and supplies Nothing as the eleventh argument.
            Me.IssueEncryptedRefundAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder, Nothing)
        End Sub
        
        ''' <summary>
        ''' Single entry point for async encrypted refunds; the delegate is created here on the
        ''' first call.
        ''' </summary>
        Public Overloads Sub IssueEncryptedRefundAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String, ByVal userState As Object)
            ' True only until this instance's first async encrypted refund.
            If (Me.IssueEncryptedRefundOperationCompleted Is Nothing) Then
                ' Binds the handler to this instance.
                Me.IssueEncryptedRefundOperationCompleted = AddressOf Me.OnIssueEncryptedRefundOperationCompleted
            End If
            ' "IssueEncryptedRefund" must match the synchronous method's name exactly, or the base
            ' class finds no method to read the request layout from.
            Me.InvokeAsync("IssueEncryptedRefund", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder}, Me.IssueEncryptedRefundOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for encrypted refunds.
        ''' </summary>
        Private Sub OnIssueEncryptedRefundOperationCompleted(ByVal arg As Object)
            ' No handler attached means the reply, including any fault in Error, is not seen by
            ' anyone.
            If (Not (Me.IssueEncryptedRefundCompletedEvent) Is Nothing) Then
                ' The cast to the base completion args cannot fail for completions started by
                ' IssueEncryptedRefundAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises IssueEncryptedRefundCompleted with this instance as the sender.
                RaiseEvent IssueEncryptedRefundCompleted(Me, New IssueEncryptedRefundCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAPAction is split across two literals. "IssueKeyedRefu" &amp; "nd" joins to
        ''' IssueKeyedRefund, and any edit must keep the joined text equal to the method name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueKeyedRefu"& _ 
            "nd", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueKeyedRefund(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String) As RetailTransactionStatusInfo1
            ' Eight values; refunds by key send no AVS or CV fields.
            Dim results() As Object = Me.Invoke("IssueKeyedRefund", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder})
            ' Keyed refund reply, cast to the transaction result type.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Keyed refund without userState; eight request values.
        ''' </summary>
        Public Overloads Sub IssueKeyedRefundAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String)
            ' Nothing fills the ninth position, which is userState.
            Me.IssueKeyedRefundAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async keyed refunds pass through this overload.
        ''' </summary>
        Public Overloads Sub IssueKeyedRefundAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String, ByVal userState As Object)
            ' The delegate is created on first use only.
            If (Me.IssueKeyedRefundOperationCompleted Is Nothing) Then
                ' Bound to this instance's OnIssueKeyedRefundOperationCompleted.
                Me.IssueKeyedRefundOperationCompleted = AddressOf Me.OnIssueKeyedRefundOperationCompleted
            End If
            ' Same eight values as IssueKeyedRefund, in the same order.
            Me.InvokeAsync("IssueKeyedRefund", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder}, Me.IssueKeyedRefundOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for keyed refunds.
        ''' </summary>
        Private Sub OnIssueKeyedRefundOperationCompleted(ByVal arg As Object)
            ' Reads the hidden field behind IssueKeyedRefundCompleted to see whether any handler
            ' is attached.
            If (Not (Me.IssueKeyedRefundCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the keyed refund event with the base Results array and status values.
                RaiseEvent IssueKeyedRefundCompleted(Me, New IssueKeyedRefundCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A void names the earlier transaction only by strReferenceCode, with no amount or card
        ''' data.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueVoid", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueVoid(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strReferenceCode As String) As RetailTransactionStatusInfo1
            ' Four values. Retrying after a timeout sends the same reference code again.
            Dim results() As Object = Me.Invoke("IssueVoid", New Object() {strName, strSiteId, strKey, strReferenceCode})
            ' The void reply uses the transaction result type, so a caller can check it the same
            ' way it checks a sale.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Void without userState; four request values.
        ''' </summary>
        Public Overloads Sub IssueVoidAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strReferenceCode As String)
            ' Nothing becomes the userState, so two voids started this way cannot be told apart in
            ' IssueVoidCompleted.
            Me.IssueVoidAsync(strName, strSiteId, strKey, strReferenceCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Every async void passes through here.
        ''' </summary>
        Public Overloads Sub IssueVoidAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strReferenceCode As String, ByVal userState As Object)
            ' The void's delegate field is Nothing until this point on the first call.
            If (Me.IssueVoidOperationCompleted Is Nothing) Then
                ' Stored for reuse by later voids on this instance.
                Me.IssueVoidOperationCompleted = AddressOf Me.OnIssueVoidOperationCompleted
            End If
            ' The reference code is the fourth and last element, matching IssueVoid's parameter
            ' order.
            Me.InvokeAsync("IssueVoid", New Object() {strName, strSiteId, strKey, strReferenceCode}, Me.IssueVoidOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for voids.
        ''' </summary>
        Private Sub OnIssueVoidOperationCompleted(ByVal arg As Object)
            ' Does nothing when IssueVoidCompleted has no handler.
            If (Not (Me.IssueVoidCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the void's completion values into IssueVoidCompletedEventArgs.
                RaiseEvent IssueVoidCompleted(Me, New IssueVoidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Settlement takes only the three credential values. It returns RetailBatchStatusInfo1, so
        ''' its Completed args wrap a different result type from the other operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueBatch", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueBatch(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String) As RetailBatchStatusInfo1
            ' The cast target differs from the transaction methods; changing it alone breaks
            ' deserialization.
            Dim results() As Object = Me.Invoke("IssueBatch", New Object() {strName, strSiteId, strKey})
            ' A reply of any other type in this slot makes this CType throw InvalidCastException.
            Return CType(results(0),RetailBatchStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Batch settlement without userState; only the three credential values.
        ''' </summary>
        Public Overloads Sub IssueBatchAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String)
            ' Nothing is added as the fourth argument, userState.
            Me.IssueBatchAsync(strName, strSiteId, strKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async batch requests pass through here.
        ''' </summary>
        Public Overloads Sub IssueBatchAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal userState As Object)
            ' True only before the first async batch request on this instance.
            If (Me.IssueBatchOperationCompleted Is Nothing) Then
                ' Binds the batch handler, which builds the batch-specific args.
                Me.IssueBatchOperationCompleted = AddressOf Me.OnIssueBatchOperationCompleted
            End If
            ' Three elements, named after IssueBatch's three parameters.
            Me.InvokeAsync("IssueBatch", New Object() {strName, strSiteId, strKey}, Me.IssueBatchOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for batch settlement.
        ''' </summary>
        Private Sub OnIssueBatchOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field behind IssueBatchCompleted.
            If (Not (Me.IssueBatchCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' IssueBatchCompletedEventArgs receives the Results array whose first slot holds
                ' the batch reply.
                RaiseEvent IssueBatchCompleted(Me, New IssueBatchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' "IssueKeyedF" &amp; "orce" joins to IssueKeyedForce. Here strAuthCode comes before
        ''' strAmount, unlike the sales, and the array must follow that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueKeyedF"& _ 
            "orce", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueKeyedForce(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAuthCode As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String) As RetailTransactionStatusInfo1
            ' The auth code sits fifth and the amount sixth, matched by position to the parameter
            ' names.
            Dim results() As Object = Me.Invoke("IssueKeyedForce", New Object() {strName, strSiteId, strKey, strOrderNumber, strAuthCode, strAmount, strPAN, strExpDate, strCardHolder})
            ' Forced sale reply, cast to the transaction result type.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Forced sale without userState; nine request values, with the auth code before the
        ''' amount.
        ''' </summary>
        Public Overloads Sub IssueKeyedForceAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAuthCode As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String)
            ' Keeps strAuthCode fifth and strAmount sixth when forwarding, then adds Nothing.
            Me.IssueKeyedForceAsync(strName, strSiteId, strKey, strOrderNumber, strAuthCode, strAmount, strPAN, strExpDate, strCardHolder, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async forced sales pass through here.
        ''' </summary>
        Public Overloads Sub IssueKeyedForceAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAuthCode As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String, ByVal userState As Object)
            ' The forced sale's delegate is created once per instance.
            If (Me.IssueKeyedForceOperationCompleted Is Nothing) Then
                ' Bound to OnIssueKeyedForceOperationCompleted.
                Me.IssueKeyedForceOperationCompleted = AddressOf Me.OnIssueKeyedForceOperationCompleted
            End If
            ' The array repeats the synchronous order exactly. Swapping strAuthCode and strAmount
            ' here would send each value under the other's element name.
            Me.InvokeAsync("IssueKeyedForce", New Object() {strName, strSiteId, strKey, strOrderNumber, strAuthCode, strAmount, strPAN, strExpDate, strCardHolder}, Me.IssueKeyedForceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for forced keyed sales.
        ''' </summary>
        Private Sub OnIssueKeyedForceOperationCompleted(ByVal arg As Object)
            ' Runs the rest only if IssueKeyedForceCompleted has a handler.
            If (Not (Me.IssueKeyedForceCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises IssueKeyedForceCompleted with the completion values.
                RaiseEvent IssueKeyedForceCompleted(Me, New IssueKeyedForceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' "IssueSwipedLev" &amp; "el2Sale" joins to the method name. The customer code, purchase
        ''' order number and tax amount follow the track data, and the reply type is
        ''' RetailLevel2TransactionStatusInfo1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueSwipedLev"& _ 
            "el2Sale", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueSwipedLevel2Sale(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strCustomerCode As String, ByVal strPurchaseOrderNumber As String, ByVal strTaxAmount As String, ByVal strAllowDuplicates As String) As RetailLevel2TransactionStatusInfo1
            ' Ten values; the Level 2 fields sit between strTrackData and strAllowDuplicates.
            Dim results() As Object = Me.Invoke("IssueSwipedLevel2Sale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strCustomerCode, strPurchaseOrderNumber, strTaxAmount, strAllowDuplicates})
            ' The Level 2 methods return RetailLevel2TransactionStatusInfo1, not the plain
            ' transaction type.
            Return CType(results(0),RetailLevel2TransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Swiped Level 2 sale without userState.
        ''' </summary>
        Public Overloads Sub IssueSwipedLevel2SaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strCustomerCode As String, ByVal strPurchaseOrderNumber As String, ByVal strTaxAmount As String, ByVal strAllowDuplicates As String)
            ' Forwards the ten request values and adds Nothing.
            Me.IssueSwipedLevel2SaleAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strCustomerCode, strPurchaseOrderNumber, strTaxAmount, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async swiped Level 2 sales pass through here.
        ''' </summary>
        Public Overloads Sub IssueSwipedLevel2SaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strCustomerCode As String, ByVal strPurchaseOrderNumber As String, ByVal strTaxAmount As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' True until the first async swiped Level 2 sale on this instance.
            If (Me.IssueSwipedLevel2SaleOperationCompleted Is Nothing) Then
                ' Binds the Level 2 swiped handler.
                Me.IssueSwipedLevel2SaleOperationCompleted = AddressOf Me.OnIssueSwipedLevel2SaleOperationCompleted
            End If
            ' The customer code, purchase order number and tax amount sit seventh to ninth, as in
            ' the synchronous call.
            Me.InvokeAsync("IssueSwipedLevel2Sale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strCustomerCode, strPurchaseOrderNumber, strTaxAmount, strAllowDuplicates}, Me.IssueSwipedLevel2SaleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for swiped Level 2 sales.
        ''' </summary>
        Private Sub OnIssueSwipedLevel2SaleOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field behind IssueSwipedLevel2SaleCompleted.
            If (Not (Me.IssueSwipedLevel2SaleCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args class receives the array whose first slot holds the Level 2 reply.
                RaiseEvent IssueSwipedLevel2SaleCompleted(Me, New IssueSwipedLevel2SaleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' "IssueEncrypte" &amp; "dLevel2Sale" joins to the method name. This is the encrypted sale
        ''' with the three Level 2 fields added before the duplicates flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueEncrypte"& _ 
            "dLevel2Sale", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueEncryptedLevel2Sale(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String, ByVal strCustomerCode As String, ByVal strPurchaseOrderNumber As String, ByVal strTaxAmount As String, ByVal strAllowDuplicates As String) As RetailLevel2TransactionStatusInfo1
            ' 14 values, in signature order.
            Dim results() As Object = Me.Invoke("IssueEncryptedLevel2Sale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder, strCustomerCode, strPurchaseOrderNumber, strTaxAmount, strAllowDuplicates})
            ' Reply cast to the Level 2 result type.
            Return CType(results(0),RetailLevel2TransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Encrypted Level 2 sale without userState; fourteen request values.
        ''' </summary>
        Public Overloads Sub IssueEncryptedLevel2SaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String, ByVal strCustomerCode As String, ByVal strPurchaseOrderNumber As String, ByVal strTaxAmount As String, ByVal strAllowDuplicates As String)
            ' Adds Nothing as the fifteenth argument.
            Me.IssueEncryptedLevel2SaleAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder, strCustomerCode, strPurchaseOrderNumber, strTaxAmount, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async encrypted Level 2 sales pass through here.
        ''' </summary>
        Public Overloads Sub IssueEncryptedLevel2SaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String, ByVal strCustomerCode As String, ByVal strPurchaseOrderNumber As String, ByVal strTaxAmount As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' True only until the first async encrypted Level 2 sale on this instance.
            If (Me.IssueEncryptedLevel2SaleOperationCompleted Is Nothing) Then
                ' The delegate is created once and then reused.
                Me.IssueEncryptedLevel2SaleOperationCompleted = AddressOf Me.OnIssueEncryptedLevel2SaleOperationCompleted
            End If
            ' Fourteen values in the synchronous method's order, the three Level 2 fields coming
            ' after strCardHolder.
            Me.InvokeAsync("IssueEncryptedLevel2Sale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder, strCustomerCode, strPurchaseOrderNumber, strTaxAmount, strAllowDuplicates}, Me.IssueEncryptedLevel2SaleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for encrypted Level 2 sales.
        ''' </summary>
        Private Sub OnIssueEncryptedLevel2SaleOperationCompleted(ByVal arg As Object)
            ' Checks whether IssueEncryptedLevel2SaleCompleted has any handler.
            If (Not (Me.IssueEncryptedLevel2SaleCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the encrypted Level 2 event with the completion values.
                RaiseEvent IssueEncryptedLevel2SaleCompleted(Me, New IssueEncryptedLevel2SaleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' "IssueKeyedLe" &amp; "vel2Sale" joins to the method name. This is the keyed sale with
        ''' the three Level 2 fields added before the duplicates flag, 15 values in all.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueKeyedLe"& _ 
            "vel2Sale", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueKeyedLevel2Sale(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String, ByVal strAVSStreetAddress As String, ByVal strAVSZipCode As String, ByVal strCVCode As String, ByVal strCustomerCode As String, ByVal strPurchaseOrderNumber As String, ByVal strTaxAmount As String, ByVal strAllowDuplicates As String) As RetailLevel2TransactionStatusInfo1
            ' The longest request in this client; every position must match the signature.
            Dim results() As Object = Me.Invoke("IssueKeyedLevel2Sale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder, strAVSStreetAddress, strAVSZipCode, strCVCode, strCustomerCode, strPurchaseOrderNumber, strTaxAmount, strAllowDuplicates})
            ' Keyed Level 2 reply, cast to the Level 2 result type.
            Return CType(results(0),RetailLevel2TransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Keyed Level 2 sale without userState; fifteen request values.
        ''' </summary>
        Public Overloads Sub IssueKeyedLevel2SaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String, ByVal strAVSStreetAddress As String, ByVal strAVSZipCode As String, ByVal strCVCode As String, ByVal strCustomerCode As String, ByVal strPurchaseOrderNumber As String, ByVal strTaxAmount As String, ByVal strAllowDuplicates As String)
            ' Adds Nothing as the sixteenth argument.
            Me.IssueKeyedLevel2SaleAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder, strAVSStreetAddress, strAVSZipCode, strCVCode, strCustomerCode, strPurchaseOrderNumber, strTaxAmount, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async keyed Level 2 sales pass through here.
        ''' </summary>
        Public Overloads Sub IssueKeyedLevel2SaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String, ByVal strAVSStreetAddress As String, ByVal strAVSZipCode As String, ByVal strCVCode As String, ByVal strCustomerCode As String, ByVal strPurchaseOrderNumber As String, ByVal strTaxAmount As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' Nothing here means this is the first async keyed Level 2 sale on this instance.
            If (Me.IssueKeyedLevel2SaleOperationCompleted Is Nothing) Then
                ' Binds the keyed Level 2 handler to this instance.
                Me.IssueKeyedLevel2SaleOperationCompleted = AddressOf Me.OnIssueKeyedLevel2SaleOperationCompleted
            End If
            ' Fifteen values. The AVS and CV fields come before the Level 2 fields, as in the
            ' keyed sale.
            Me.InvokeAsync("IssueKeyedLevel2Sale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder, strAVSStreetAddress, strAVSZipCode, strCVCode, strCustomerCode, strPurchaseOrderNumber, strTaxAmount, strAllowDuplicates}, Me.IssueKeyedLevel2SaleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for keyed Level 2 sales.
        ''' </summary>
        Private Sub OnIssueKeyedLevel2SaleOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field behind IssueKeyedLevel2SaleCompleted.
            If (Not (Me.IssueKeyedLevel2SaleCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the Level 2 completion values.
                RaiseEvent IssueKeyedLevel2SaleCompleted(Me, New IssueKeyedLevel2SaleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A tip is applied to an earlier transaction named by strReferenceCode. No card data is
        ''' sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/ApplyTip", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ApplyTip(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strReferenceCode As String, ByVal strTipAmount As String) As RetailTransactionStatusInfo1
            ' Five values; the tip amount comes last.
            Dim results() As Object = Me.Invoke("ApplyTip", New Object() {strName, strSiteId, strKey, strReferenceCode, strTipAmount})
            ' The tip reply is the same transaction result type the sales return.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Tip without userState; five request values.
        ''' </summary>
        Public Overloads Sub ApplyTipAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strReferenceCode As String, ByVal strTipAmount As String)
            ' Nothing goes in the sixth position, userState.
            Me.ApplyTipAsync(strName, strSiteId, strKey, strReferenceCode, strTipAmount, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async tips pass through here.
        ''' </summary>
        Public Overloads Sub ApplyTipAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strReferenceCode As String, ByVal strTipAmount As String, ByVal userState As Object)
            ' True until the first async tip on this instance.
            If (Me.ApplyTipOperationCompleted Is Nothing) Then
                ' Binds OnApplyTipOperationCompleted.
                Me.ApplyTipOperationCompleted = AddressOf Me.OnApplyTipOperationCompleted
            End If
            ' The reference code is fourth and the tip amount fifth, matching ApplyTip.
            Me.InvokeAsync("ApplyTip", New Object() {strName, strSiteId, strKey, strReferenceCode, strTipAmount}, Me.ApplyTipOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for tips.
        ''' </summary>
        Private Sub OnApplyTipOperationCompleted(ByVal arg As Object)
            ' Checks whether ApplyTipCompleted has a handler.
            If (Not (Me.ApplyTipCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ApplyTipCompleted with the completion values.
                RaiseEvent ApplyTipCompleted(Me, New ApplyTipCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' "IssueDebitSal" &amp; "e" joins to the method name. The PIN block and its key serial
        ''' number travel with the track data; surcharge and cashback are passed as given.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueDebitSal"& _ 
            "e", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueDebitSale(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String, ByVal strCashbackInfo As String, ByVal strAllowDuplicates As String) As RetailTransactionStatusInfo1
            ' 12 values; strCashbackInfo comes just before strAllowDuplicates.
            Dim results() As Object = Me.Invoke("IssueDebitSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail, strCashbackInfo, strAllowDuplicates})
            ' Debit reply, cast to the transaction result type.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Debit sale without userState; twelve request values.
        ''' </summary>
        Public Overloads Sub IssueDebitSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String, ByVal strCashbackInfo As String, ByVal strAllowDuplicates As String)
            ' Adds Nothing as the thirteenth argument.
            Me.IssueDebitSaleAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail, strCashbackInfo, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async debit sales pass through here.
        ''' </summary>
        Public Overloads Sub IssueDebitSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String, ByVal strCashbackInfo As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' True until the first async debit sale on this instance.
            If (Me.IssueDebitSaleOperationCompleted Is Nothing) Then
                ' The debit delegate is created once and reused.
                Me.IssueDebitSaleOperationCompleted = AddressOf Me.OnIssueDebitSaleOperationCompleted
            End If
            ' The PIN block and key serial number follow the track data, then the card holder,
            ' surcharge, cashback and the duplicates flag.
            Me.InvokeAsync("IssueDebitSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail, strCashbackInfo, strAllowDuplicates}, Me.IssueDebitSaleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for debit sales.
        ''' </summary>
        Private Sub OnIssueDebitSaleOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field behind IssueDebitSaleCompleted.
            If (Not (Me.IssueDebitSaleCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the debit event with the completion values.
                RaiseEvent IssueDebitSaleCompleted(Me, New IssueDebitSaleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' "IssueKeyedPr" &amp; "eAuth" joins to the method name. The parameters are the same as
        ''' the keyed sale, with a different SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueKeyedPr"& _ 
            "eAuth", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueKeyedPreAuth(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String, ByVal strAVSStreetAddress As String, ByVal strAVSZipCode As String, ByVal strCVCode As String, ByVal strAllowDuplicates As String) As RetailTransactionStatusInfo1
            ' Same twelve values and order as IssueKeyedSale; only the operation name, and with it
            ' the SOAPAction, tells the service this is a pre-authorization.
            Dim results() As Object = Me.Invoke("IssueKeyedPreAuth", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder, strAVSStreetAddress, strAVSZipCode, strCVCode, strAllowDuplicates})
            ' Reply cast to the transaction result type.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Keyed pre-authorization without userState.
        ''' </summary>
        Public Overloads Sub IssueKeyedPreAuthAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String, ByVal strAVSStreetAddress As String, ByVal strAVSZipCode As String, ByVal strCVCode As String, ByVal strAllowDuplicates As String)
            ' Adds Nothing after the twelve request values.
            Me.IssueKeyedPreAuthAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder, strAVSStreetAddress, strAVSZipCode, strCVCode, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async keyed pre-authorizations pass through here.
        ''' </summary>
        Public Overloads Sub IssueKeyedPreAuthAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strCardHolder As String, ByVal strAVSStreetAddress As String, ByVal strAVSZipCode As String, ByVal strCVCode As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' The pre-authorization keeps its own delegate field, separate from the keyed sale's.
            If (Me.IssueKeyedPreAuthOperationCompleted Is Nothing) Then
                ' Bound to OnIssueKeyedPreAuthOperationCompleted.
                Me.IssueKeyedPreAuthOperationCompleted = AddressOf Me.OnIssueKeyedPreAuthOperationCompleted
            End If
            ' Using "IssueKeyedSale" here by mistake would send a sale instead, because the
            ' request parameters are identical.
            Me.InvokeAsync("IssueKeyedPreAuth", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strCardHolder, strAVSStreetAddress, strAVSZipCode, strCVCode, strAllowDuplicates}, Me.IssueKeyedPreAuthOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for keyed pre-authorizations.
        ''' </summary>
        Private Sub OnIssueKeyedPreAuthOperationCompleted(ByVal arg As Object)
            ' Checks whether IssueKeyedPreAuthCompleted has a handler.
            If (Not (Me.IssueKeyedPreAuthCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the keyed pre-authorization event.
                RaiseEvent IssueKeyedPreAuthCompleted(Me, New IssueKeyedPreAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' "IssueSwipedPr" &amp; "eAuth" joins to the method name. The parameters are the same as
        ''' the swiped sale.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueSwipedPr"& _ 
            "eAuth", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueSwipedPreAuth(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strAllowDuplicates As String) As RetailTransactionStatusInfo1
            ' Seven values, identical in order to IssueSwipedSale; the operation name alone makes
            ' this a pre-authorization.
            Dim results() As Object = Me.Invoke("IssueSwipedPreAuth", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strAllowDuplicates})
            ' Reply cast to the transaction result type.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Swiped pre-authorization without userState.
        ''' </summary>
        Public Overloads Sub IssueSwipedPreAuthAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strAllowDuplicates As String)
            ' Adds Nothing after the seven request values.
            Me.IssueSwipedPreAuthAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async swiped pre-authorizations pass through here.
        ''' </summary>
        Public Overloads Sub IssueSwipedPreAuthAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' True until the first async swiped pre-authorization on this instance.
            If (Me.IssueSwipedPreAuthOperationCompleted Is Nothing) Then
                ' Binds the swiped pre-authorization handler.
                Me.IssueSwipedPreAuthOperationCompleted = AddressOf Me.OnIssueSwipedPreAuthOperationCompleted
            End If
            ' Sends the same seven values as the synchronous call under the name
            ' IssueSwipedPreAuth.
            Me.InvokeAsync("IssueSwipedPreAuth", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strAllowDuplicates}, Me.IssueSwipedPreAuthOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for swiped pre-authorizations.
        ''' </summary>
        Private Sub OnIssueSwipedPreAuthOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field behind IssueSwipedPreAuthCompleted.
            If (Not (Me.IssueSwipedPreAuthCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the swiped pre-authorization event.
                RaiseEvent IssueSwipedPreAuthCompleted(Me, New IssueSwipedPreAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' "IssueEncrypte" &amp; "dPreAuth" joins to the method name. The parameters are the same
        ''' as the encrypted sale.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueEncrypte"& _ 
            "dPreAuth", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueEncryptedPreAuth(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String, ByVal strAllowDuplicates As String) As RetailTransactionStatusInfo1
            ' Eleven values, the same as IssueEncryptedSale, sent under the pre-authorization
            ' name.
            Dim results() As Object = Me.Invoke("IssueEncryptedPreAuth", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder, strAllowDuplicates})
            ' Reply cast to the transaction result type.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Encrypted pre-authorization without userState.
        ''' </summary>
        Public Overloads Sub IssueEncryptedPreAuthAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String, ByVal strAllowDuplicates As String)
            ' Adds Nothing after the eleven request values.
            Me.IssueEncryptedPreAuthAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async encrypted pre-authorizations pass through here.
        ''' </summary>
        Public Overloads Sub IssueEncryptedPreAuthAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strEncTrack2 As String, ByVal strKSN As String, ByVal strMPData As String, ByVal strMPStatus As String, ByVal strCardHolder As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' True until the first async encrypted pre-authorization on this instance.
            If (Me.IssueEncryptedPreAuthOperationCompleted Is Nothing) Then
                ' Binds the encrypted pre-authorization handler.
                Me.IssueEncryptedPreAuthOperationCompleted = AddressOf Me.OnIssueEncryptedPreAuthOperationCompleted
            End If
            ' Same order as the synchronous method, from strName through strAllowDuplicates.
            Me.InvokeAsync("IssueEncryptedPreAuth", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strEncTrack2, strKSN, strMPData, strMPStatus, strCardHolder, strAllowDuplicates}, Me.IssueEncryptedPreAuthOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for encrypted pre-authorizations.
        ''' </summary>
        Private Sub OnIssueEncryptedPreAuthOperationCompleted(ByVal arg As Object)
            ' Checks whether IssueEncryptedPreAuthCompleted has a handler.
            If (Not (Me.IssueEncryptedPreAuthCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the encrypted pre-authorization event.
                RaiseEvent IssueEncryptedPreAuthCompleted(Me, New IssueEncryptedPreAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Post-auth names the earlier transaction by strReferenceCode, which comes before
        ''' strAmount; the array must keep that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssuePostAuth", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssuePostAuth(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strReferenceCode As String, ByVal strAmount As String, ByVal strAllowDuplicates As String) As RetailTransactionStatusInfo1
            ' Seven values. The order number goes first, ahead of the reference code.
            Dim results() As Object = Me.Invoke("IssuePostAuth", New Object() {strName, strSiteId, strKey, strOrderNumber, strReferenceCode, strAmount, strAllowDuplicates})
            ' Post-authorization reply, cast to the transaction result type.
            Return CType(results(0),RetailTransactionStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Post-authorization without userState; seven request values.
        ''' </summary>
        Public Overloads Sub IssuePostAuthAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strReferenceCode As String, ByVal strAmount As String, ByVal strAllowDuplicates As String)
            ' Adds Nothing after strAllowDuplicates.
            Me.IssuePostAuthAsync(strName, strSiteId, strKey, strOrderNumber, strReferenceCode, strAmount, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async post-authorizations pass through here.
        ''' </summary>
        Public Overloads Sub IssuePostAuthAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strReferenceCode As String, ByVal strAmount As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' True until the first async post-authorization on this instance.
            If (Me.IssuePostAuthOperationCompleted Is Nothing) Then
                ' Binds OnIssuePostAuthOperationCompleted.
                Me.IssuePostAuthOperationCompleted = AddressOf Me.OnIssuePostAuthOperationCompleted
            End If
            ' The reference code is fifth and the amount sixth, as in IssuePostAuth.
            Me.InvokeAsync("IssuePostAuth", New Object() {strName, strSiteId, strKey, strOrderNumber, strReferenceCode, strAmount, strAllowDuplicates}, Me.IssuePostAuthOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for post-authorizations.
        ''' </summary>
        Private Sub OnIssuePostAuthOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field behind IssuePostAuthCompleted.
            If (Not (Me.IssuePostAuthCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the post-authorization event.
                RaiseEvent IssuePostAuthCompleted(Me, New IssuePostAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' "IssueKeyedEBTF" &amp; "oodStampSale" joins to the method name. EBT operations return
        ''' RetailEBTStatusInfo1 and carry a PIN block with its key serial number.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueKeyedEBTF"& _ 
            "oodStampSale", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueKeyedEBTFoodStampSale(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String, ByVal strAllowDuplicates As String) As RetailEBTStatusInfo1
            ' 12 values, in signature order.
            Dim results() As Object = Me.Invoke("IssueKeyedEBTFoodStampSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail, strAllowDuplicates})
            ' The EBT operations cast to RetailEBTStatusInfo1. A mismatch between this cast and
            ' the method's declared return type would fail at run time, not at compile time,
            ' because results is an Object array.
            Return CType(results(0),RetailEBTStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Keyed food stamp sale without userState; twelve request values.
        ''' </summary>
        Public Overloads Sub IssueKeyedEBTFoodStampSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String, ByVal strAllowDuplicates As String)
            ' Adds Nothing after strAllowDuplicates.
            Me.IssueKeyedEBTFoodStampSaleAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async keyed food stamp sales pass through here.
        ''' </summary>
        Public Overloads Sub IssueKeyedEBTFoodStampSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' True until the first async keyed food stamp sale on this instance.
            If (Me.IssueKeyedEBTFoodStampSaleOperationCompleted Is Nothing) Then
                ' Binds the keyed food stamp sale handler.
                Me.IssueKeyedEBTFoodStampSaleOperationCompleted = AddressOf Me.OnIssueKeyedEBTFoodStampSaleOperationCompleted
            End If
            ' The PIN block and key serial number sit between the expiry date and strCardHolder,
            ' as in the synchronous method.
            Me.InvokeAsync("IssueKeyedEBTFoodStampSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail, strAllowDuplicates}, Me.IssueKeyedEBTFoodStampSaleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for keyed food stamp sales.
        ''' </summary>
        Private Sub OnIssueKeyedEBTFoodStampSaleOperationCompleted(ByVal arg As Object)
            ' Checks whether IssueKeyedEBTFoodStampSaleCompleted has a handler.
            If (Not (Me.IssueKeyedEBTFoodStampSaleCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the keyed food stamp sale event with the EBT completion values.
                RaiseEvent IssueKeyedEBTFoodStampSaleCompleted(Me, New IssueKeyedEBTFoodStampSaleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The swiped EBT calls send strOverrideCardHolder, not strCardHolder, so the element name
        ''' on the wire differs from the keyed call's.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueSwipedEB"& _ 
            "TFoodStampSale", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueSwipedEBTFoodStampSale(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strOverrideCardHolder As String, ByVal strSurchargeDetail As String, ByVal strAllowDuplicates As String) As RetailEBTStatusInfo1
            ' 11 values, with the override name in ninth place.
            Dim results() As Object = Me.Invoke("IssueSwipedEBTFoodStampSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strOverrideCardHolder, strSurchargeDetail, strAllowDuplicates})
            ' Reply cast to the EBT result type.
            Return CType(results(0),RetailEBTStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Swiped food stamp sale without userState; eleven request values.
        ''' </summary>
        Public Overloads Sub IssueSwipedEBTFoodStampSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strOverrideCardHolder As String, ByVal strSurchargeDetail As String, ByVal strAllowDuplicates As String)
            ' Forwards strOverrideCardHolder in ninth place and adds Nothing.
            Me.IssueSwipedEBTFoodStampSaleAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strOverrideCardHolder, strSurchargeDetail, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async swiped food stamp sales pass through here.
        ''' </summary>
        Public Overloads Sub IssueSwipedEBTFoodStampSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strOverrideCardHolder As String, ByVal strSurchargeDetail As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' True until the first async swiped food stamp sale on this instance.
            If (Me.IssueSwipedEBTFoodStampSaleOperationCompleted Is Nothing) Then
                ' Binds the swiped food stamp sale handler.
                Me.IssueSwipedEBTFoodStampSaleOperationCompleted = AddressOf Me.OnIssueSwipedEBTFoodStampSaleOperationCompleted
            End If
            ' Because elements are named after the synchronous method's parameters, the ninth
            ' value goes out as strOverrideCardHolder.
            Me.InvokeAsync("IssueSwipedEBTFoodStampSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strOverrideCardHolder, strSurchargeDetail, strAllowDuplicates}, Me.IssueSwipedEBTFoodStampSaleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for swiped food stamp sales.
        ''' </summary>
        Private Sub OnIssueSwipedEBTFoodStampSaleOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field behind IssueSwipedEBTFoodStampSaleCompleted.
            If (Not (Me.IssueSwipedEBTFoodStampSaleCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the swiped food stamp sale event.
                RaiseEvent IssueSwipedEBTFoodStampSaleCompleted(Me, New IssueSwipedEBTFoodStampSaleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The food stamp refund, like the card refunds, has no duplicates flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueKeyedEB"& _ 
            "TFoodStampRefund", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueKeyedEBTFoodStampRefund(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String) As RetailEBTStatusInfo1
            ' Eleven values, ending with strSurchargeDetail, since the refund has no duplicates
            ' flag.
            Dim results() As Object = Me.Invoke("IssueKeyedEBTFoodStampRefund", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail})
            ' Reply cast to the EBT result type.
            Return CType(results(0),RetailEBTStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Keyed food stamp refund without userState.
        ''' </summary>
        Public Overloads Sub IssueKeyedEBTFoodStampRefundAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String)
            ' Adds Nothing after strSurchargeDetail.
            Me.IssueKeyedEBTFoodStampRefundAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async keyed food stamp refunds pass through here.
        ''' </summary>
        Public Overloads Sub IssueKeyedEBTFoodStampRefundAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String, ByVal userState As Object)
            ' True until the first async keyed food stamp refund on this instance.
            If (Me.IssueKeyedEBTFoodStampRefundOperationCompleted Is Nothing) Then
                ' Binds the keyed food stamp refund handler.
                Me.IssueKeyedEBTFoodStampRefundOperationCompleted = AddressOf Me.OnIssueKeyedEBTFoodStampRefundOperationCompleted
            End If
            ' Same eleven values as IssueKeyedEBTFoodStampRefund, in the same order.
            Me.InvokeAsync("IssueKeyedEBTFoodStampRefund", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail}, Me.IssueKeyedEBTFoodStampRefundOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for keyed food stamp refunds.
        ''' </summary>
        Private Sub OnIssueKeyedEBTFoodStampRefundOperationCompleted(ByVal arg As Object)
            ' Checks whether IssueKeyedEBTFoodStampRefundCompleted has a handler.
            If (Not (Me.IssueKeyedEBTFoodStampRefundCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the keyed food stamp refund event.
                RaiseEvent IssueKeyedEBTFoodStampRefundCompleted(Me, New IssueKeyedEBTFoodStampRefundCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Swiped refund, with strOverrideCardHolder as the element name and no duplicates flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueSwipedEB"& _ 
            "TFoodStampRefund", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueSwipedEBTFoodStampRefund(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strOverrideCardHolder As String, ByVal strSurchargeDetail As String) As RetailEBTStatusInfo1
            ' Ten values; the override card holder name is ninth and the surcharge detail tenth.
            Dim results() As Object = Me.Invoke("IssueSwipedEBTFoodStampRefund", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strOverrideCardHolder, strSurchargeDetail})
            ' Reply cast to the EBT result type.
            Return CType(results(0),RetailEBTStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Swiped food stamp refund without userState.
        ''' </summary>
        Public Overloads Sub IssueSwipedEBTFoodStampRefundAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strOverrideCardHolder As String, ByVal strSurchargeDetail As String)
            ' Adds Nothing after strSurchargeDetail.
            Me.IssueSwipedEBTFoodStampRefundAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strOverrideCardHolder, strSurchargeDetail, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async swiped food stamp refunds pass through here.
        ''' </summary>
        Public Overloads Sub IssueSwipedEBTFoodStampRefundAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strOverrideCardHolder As String, ByVal strSurchargeDetail As String, ByVal userState As Object)
            ' True until the first async swiped food stamp refund on this instance.
            If (Me.IssueSwipedEBTFoodStampRefundOperationCompleted Is Nothing) Then
                ' Binds the swiped food stamp refund handler.
                Me.IssueSwipedEBTFoodStampRefundOperationCompleted = AddressOf Me.OnIssueSwipedEBTFoodStampRefundOperationCompleted
            End If
            ' Same ten values as the synchronous refund, in the same order.
            Me.InvokeAsync("IssueSwipedEBTFoodStampRefund", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strOverrideCardHolder, strSurchargeDetail}, Me.IssueSwipedEBTFoodStampRefundOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for swiped food stamp refunds.
        ''' </summary>
        Private Sub OnIssueSwipedEBTFoodStampRefundOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field behind IssueSwipedEBTFoodStampRefundCompleted.
            If (Not (Me.IssueSwipedEBTFoodStampRefundCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the swiped food stamp refund event.
                RaiseEvent IssueSwipedEBTFoodStampRefundCompleted(Me, New IssueSwipedEBTFoodStampRefundCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The cash benefit sale adds strCashbackInfo between the surcharge and the duplicates
        ''' flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueKeyedEB"& _ 
            "TCashBenefitSale", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueKeyedEBTCashBenefitSale(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String, ByVal strCashbackInfo As String, ByVal strAllowDuplicates As String) As RetailEBTStatusInfo1
            ' 13 values, in signature order.
            Dim results() As Object = Me.Invoke("IssueKeyedEBTCashBenefitSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail, strCashbackInfo, strAllowDuplicates})
            ' Reply cast to the EBT result type.
            Return CType(results(0),RetailEBTStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Keyed cash benefit sale without userState; thirteen request values.
        ''' </summary>
        Public Overloads Sub IssueKeyedEBTCashBenefitSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String, ByVal strCashbackInfo As String, ByVal strAllowDuplicates As String)
            ' Adds Nothing as the fourteenth argument.
            Me.IssueKeyedEBTCashBenefitSaleAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail, strCashbackInfo, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async keyed cash benefit sales pass through here.
        ''' </summary>
        Public Overloads Sub IssueKeyedEBTCashBenefitSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strCardHolder As String, ByVal strSurchargeDetail As String, ByVal strCashbackInfo As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' True until the first async keyed cash benefit sale on this instance.
            If (Me.IssueKeyedEBTCashBenefitSaleOperationCompleted Is Nothing) Then
                ' Binds the keyed cash benefit handler.
                Me.IssueKeyedEBTCashBenefitSaleOperationCompleted = AddressOf Me.OnIssueKeyedEBTCashBenefitSaleOperationCompleted
            End If
            ' strCashbackInfo is twelfth, between the surcharge detail and the duplicates flag.
            Me.InvokeAsync("IssueKeyedEBTCashBenefitSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strCardHolder, strSurchargeDetail, strCashbackInfo, strAllowDuplicates}, Me.IssueKeyedEBTCashBenefitSaleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for keyed cash benefit sales.
        ''' </summary>
        Private Sub OnIssueKeyedEBTCashBenefitSaleOperationCompleted(ByVal arg As Object)
            ' Checks whether IssueKeyedEBTCashBenefitSaleCompleted has a handler.
            If (Not (Me.IssueKeyedEBTCashBenefitSaleCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the keyed cash benefit event.
                RaiseEvent IssueKeyedEBTCashBenefitSaleCompleted(Me, New IssueKeyedEBTCashBenefitSaleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Swiped form of the cash benefit sale, with strOverrideCardHolder as the element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueSwipedEB"& _ 
            "TCashBenefitSale", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueSwipedEBTCashBenefitSale(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strOverrideCardHolder As String, ByVal strSurchargeDetail As String, ByVal strCashbackInfo As String, ByVal strAllowDuplicates As String) As RetailEBTStatusInfo1
            ' Twelve values; track data takes the place of the PAN and expiry date, and
            ' strOverrideCardHolder that of strCardHolder.
            Dim results() As Object = Me.Invoke("IssueSwipedEBTCashBenefitSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strOverrideCardHolder, strSurchargeDetail, strCashbackInfo, strAllowDuplicates})
            ' Reply cast to the EBT result type.
            Return CType(results(0),RetailEBTStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Swiped cash benefit sale without userState.
        ''' </summary>
        Public Overloads Sub IssueSwipedEBTCashBenefitSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strOverrideCardHolder As String, ByVal strSurchargeDetail As String, ByVal strCashbackInfo As String, ByVal strAllowDuplicates As String)
            ' Adds Nothing after strAllowDuplicates.
            Me.IssueSwipedEBTCashBenefitSaleAsync(strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strOverrideCardHolder, strSurchargeDetail, strCashbackInfo, strAllowDuplicates, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async swiped cash benefit sales pass through here.
        ''' </summary>
        Public Overloads Sub IssueSwipedEBTCashBenefitSaleAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strAmount As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strOverrideCardHolder As String, ByVal strSurchargeDetail As String, ByVal strCashbackInfo As String, ByVal strAllowDuplicates As String, ByVal userState As Object)
            ' True until the first async swiped cash benefit sale on this instance.
            If (Me.IssueSwipedEBTCashBenefitSaleOperationCompleted Is Nothing) Then
                ' Binds the swiped cash benefit handler.
                Me.IssueSwipedEBTCashBenefitSaleOperationCompleted = AddressOf Me.OnIssueSwipedEBTCashBenefitSaleOperationCompleted
            End If
            ' Same twelve values as the synchronous method, in the same order.
            Me.InvokeAsync("IssueSwipedEBTCashBenefitSale", New Object() {strName, strSiteId, strKey, strOrderNumber, strAmount, strTrackData, strPINBlock, strKeySerialNumber, strOverrideCardHolder, strSurchargeDetail, strCashbackInfo, strAllowDuplicates}, Me.IssueSwipedEBTCashBenefitSaleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for swiped cash benefit sales.
        ''' </summary>
        Private Sub OnIssueSwipedEBTCashBenefitSaleOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field behind IssueSwipedEBTCashBenefitSaleCompleted.
            If (Not (Me.IssueSwipedEBTCashBenefitSaleCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the swiped cash benefit event.
                RaiseEvent IssueSwipedEBTCashBenefitSaleCompleted(Me, New IssueSwipedEBTCashBenefitSaleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The balance check sends no amount; strBasisType comes last.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueKeyedEB"& _ 
            "TBalanceCheck", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueKeyedEBTBalanceCheck(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strBasisType As String) As RetailEBTStatusInfo1
            ' Nine values; the PAN follows the order number directly.
            Dim results() As Object = Me.Invoke("IssueKeyedEBTBalanceCheck", New Object() {strName, strSiteId, strKey, strOrderNumber, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strBasisType})
            ' Reply cast to the EBT result type.
            Return CType(results(0),RetailEBTStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Keyed balance check without userState; nine request values.
        ''' </summary>
        Public Overloads Sub IssueKeyedEBTBalanceCheckAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strBasisType As String)
            ' Adds Nothing after strBasisType.
            Me.IssueKeyedEBTBalanceCheckAsync(strName, strSiteId, strKey, strOrderNumber, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strBasisType, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async keyed balance checks pass through here.
        ''' </summary>
        Public Overloads Sub IssueKeyedEBTBalanceCheckAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strPAN As String, ByVal strExpDate As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strBasisType As String, ByVal userState As Object)
            ' True until the first async keyed balance check on this instance.
            If (Me.IssueKeyedEBTBalanceCheckOperationCompleted Is Nothing) Then
                ' Binds the keyed balance check handler.
                Me.IssueKeyedEBTBalanceCheckOperationCompleted = AddressOf Me.OnIssueKeyedEBTBalanceCheckOperationCompleted
            End If
            ' Nine values with no amount; strBasisType is last.
            Me.InvokeAsync("IssueKeyedEBTBalanceCheck", New Object() {strName, strSiteId, strKey, strOrderNumber, strPAN, strExpDate, strPINBlock, strKeySerialNumber, strBasisType}, Me.IssueKeyedEBTBalanceCheckOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for keyed balance checks.
        ''' </summary>
        Private Sub OnIssueKeyedEBTBalanceCheckOperationCompleted(ByVal arg As Object)
            ' Checks whether IssueKeyedEBTBalanceCheckCompleted has a handler.
            If (Not (Me.IssueKeyedEBTBalanceCheckCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the keyed balance check event.
                RaiseEvent IssueKeyedEBTBalanceCheckCompleted(Me, New IssueKeyedEBTBalanceCheckCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Swiped balance check: track data replaces the PAN and expiry date, leaving eight values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail/IssueSwipedEB"& _ 
            "TBalanceCheck", RequestNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", ResponseNamespace:="http://merchantwarehouse.com/MerchantWARE/Client/TransactionRetail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IssueSwipedEBTBalanceCheck(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strBasisType As String) As RetailEBTStatusInfo1
            ' Eight values: the credentials, the order number, the track data, the PIN block, the
            ' key serial number and the basis type.
            Dim results() As Object = Me.Invoke("IssueSwipedEBTBalanceCheck", New Object() {strName, strSiteId, strKey, strOrderNumber, strTrackData, strPINBlock, strKeySerialNumber, strBasisType})
            ' Reply cast to the EBT result type.
            Return CType(results(0),RetailEBTStatusInfo1)
        End Function
        
        ''' <summary>
        ''' Swiped balance check without userState.
        ''' </summary>
        Public Overloads Sub IssueSwipedEBTBalanceCheckAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strBasisType As String)
            ' Adds Nothing after strBasisType.
            Me.IssueSwipedEBTBalanceCheckAsync(strName, strSiteId, strKey, strOrderNumber, strTrackData, strPINBlock, strKeySerialNumber, strBasisType, Nothing)
        End Sub
        
        ''' <summary>
        ''' All async swiped balance checks pass through here.
        ''' </summary>
        Public Overloads Sub IssueSwipedEBTBalanceCheckAsync(ByVal strName As String, ByVal strSiteId As String, ByVal strKey As String, ByVal strOrderNumber As String, ByVal strTrackData As String, ByVal strPINBlock As String, ByVal strKeySerialNumber As String, ByVal strBasisType As String, ByVal userState As Object)
            ' True until the first async swiped balance check on this instance.
            If (Me.IssueSwipedEBTBalanceCheckOperationCompleted Is Nothing) Then
                ' Binds the swiped balance check handler.
                Me.IssueSwipedEBTBalanceCheckOperationCompleted = AddressOf Me.OnIssueSwipedEBTBalanceCheckOperationCompleted
            End If
            ' Same eight values as IssueSwipedEBTBalanceCheck, in the same order.
            Me.InvokeAsync("IssueSwipedEBTBalanceCheck", New Object() {strName, strSiteId, strKey, strOrderNumber, strTrackData, strPINBlock, strKeySerialNumber, strBasisType}, Me.IssueSwipedEBTBalanceCheckOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for swiped balance checks, the last of the per-operation handlers.
        ''' </summary>
        Private Sub OnIssueSwipedEBTBalanceCheckOperationCompleted(ByVal arg As Object)
            ' Checks the hidden field behind IssueSwipedEBTBalanceCheckCompleted.
            If (Not (Me.IssueSwipedEBTBalanceCheckCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the swiped balance check event.
                RaiseEvent IssueSwipedEBTBalanceCheckCompleted(Me, New IssueSwipedEBTBalanceCheckCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base method. The userState must be the one passed to the matching Async
        ''' call. Calls started through an overload without userState pass Nothing and cannot be
        ''' singled out here. Cancelling only stops the local wait, so a sale, refund or void the
        ''' service already received may still have been processed.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' The base CancelAsync is protected, so this Public Shadows member is what makes
            ' cancellation callable from code outside the class.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Only an absolute URL whose host text is "localhost", in any case, on port 1024 or higher
        ''' counts as local. For example, localhost:8080 is local, localhost on port 80 is not, and
        ''' a loopback IP address is not either, because only the host text is compared.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing Url counts as not local and is never parsed.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Returning False here keeps New Uri from ever seeing a Nothing value, which would
                ' make it throw.
                Return false
            End If
            ' A relative or malformed URL makes this constructor throw UriFormatException, which
            ' then escapes from the Url setter or from the class constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Reached only when both the port test and the host test pass.
                Return true
            End If
            ' Any other absolute URL, including a remote host or localhost on a port below 1024,
            ' counts as not local.
            Return false
        End Function
    End Class
    
End Namespace
