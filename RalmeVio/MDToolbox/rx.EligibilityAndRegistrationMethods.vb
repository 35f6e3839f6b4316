' Client-side calls to a remote SOAP service for refill request lookup, refill denial codes,
' patient eligibility, prescription history requests, and prescriber registration checks and
' sign-up. Every operation has the same four-member shape: a blocking function that calls the base
' class Invoke, two asynchronous overloads that call InvokeAsync, and a private callback that
' turns the framework's completion arguments into the operation's own Completed event. Each
' synchronous function packs its ByVal inputs into an object array. The reply array holds the
' return value in slot 0, the status flag in slot 1 and the status message in slot 2. The
' asynchronous overloads of each operation share one lazily created callback delegate, kept in a
' field of the class.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox
    
    Partial Public Class rx
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetRefillRequestbyMsgId", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRefillRequestbyMsgId(ByVal RefReqMessageId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Invoke looks up the proxy method by this name string and matches the array to its
            ' parameters by position. So the string must equal the function name, and the array
            ' must list RefReqMessageId before AccountObj. Renaming either side or reordering the
            ' array breaks the request. The array carries only the ByVal inputs. If the service
            ' answers with a SOAP fault, Invoke throws, so StatusFlag and StatusMsg keep whatever
            ' values the caller passed in.
            Dim results() As Object = Me.Invoke("GetRefillRequestbyMsgId", New Object() {RefReqMessageId, AccountObj})
            ' Slot 1 is the status flag and slot 2 the message, in the order the two ByRef
            ' parameters are declared. Slot 0 is the return value, so the reply here is three
            ' items: DataSet, Status, String.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The status outputs are written before this cast runs. If slot 0 were not a DataSet,
            ' the InvalidCastException would leave StatusFlag and StatusMsg already filled in for
            ' the caller.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetRefillRequestbyMsgIdAsync(ByVal RefReqMessageId As String, ByVal AccountObj As Account)
            ' Starts the call with no user state. The result arrives through the
            ' GetRefillRequestbyMsgIdCompleted event rather than a return value, so a handler must
            ' be attached before calling.
            Me.GetRefillRequestbyMsgIdAsync(RefReqMessageId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetRefillRequestbyMsgIdAsync(ByVal RefReqMessageId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created on first use and kept in a field, so later calls
            ' reuse one delegate instead of allocating one per request.
            If (Me.GetRefillRequestbyMsgIdOperationCompleted Is Nothing) Then
                Me.GetRefillRequestbyMsgIdOperationCompleted = AddressOf Me.OnGetRefillRequestbyMsgIdOperationCompleted
            End If
            ' InvokeAsync returns at once. When the reply or an error arrives, the framework calls
            ' the stored delegate with an InvokeCompletedEventArgs, posted through the
            ' synchronization context captured at this call, so in a UI application the handler
            ' runs on the thread that started the request. userState is handed back unchanged,
            ' which lets a caller with several requests in flight tell the replies apart.
            Me.InvokeAsync("GetRefillRequestbyMsgId", New Object() {RefReqMessageId, AccountObj}, Me.GetRefillRequestbyMsgIdOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the framework's untyped completion callback to this operation's typed event.
        ''' </summary>
        Private Sub OnGetRefillRequestbyMsgIdOperationCompleted(ByVal arg As Object)
            ' GetRefillRequestbyMsgIdCompletedEvent is the hidden backing field Visual Basic
            ' creates for the event, so this test means at least one handler is attached. With no
            ' handler, the reply and any error from the call are discarded.
            If (Not (Me.GetRefillRequestbyMsgIdCompletedEvent) Is Nothing) Then
                ' The cast relies on InvokeAsync passing InvokeCompletedEventArgs to this
                ' callback, which is how the delegate is wired above.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded as received. When Error is
                ' set, nothing is thrown on this path, so the handler learns of the failure only
                ' through the event arguments.
                RaiseEvent GetRefillRequestbyMsgIdCompleted(Me, New GetRefillRequestbyMsgIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetRefillResponseDenialCodesDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRefillResponseDenialCodesDS(ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' The request carries no input other than the account object.
            Dim results() As Object = Me.Invoke("GetRefillResponseDenialCodesDS", New Object() {AccountObj})
            ' Slot 1 and slot 2 are read before slot 0. If slot 0 comes back as Nothing, the
            ' status outputs are still set and the function returns Nothing.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetRefillResponseDenialCodesDSAsync(ByVal AccountObj As Account)
            ' Same no-state entry point as the refill lookup; completion is reported through
            ' GetRefillResponseDenialCodesDSCompleted.
            Me.GetRefillResponseDenialCodesDSAsync(AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetRefillResponseDenialCodesDSAsync(ByVal AccountObj As Account, ByVal userState As Object)
            ' This field is used only by this operation's overloads, so its callback never
            ' receives another operation's reply.
            If (Me.GetRefillResponseDenialCodesDSOperationCompleted Is Nothing) Then
                Me.GetRefillResponseDenialCodesDSOperationCompleted = AddressOf Me.OnGetRefillResponseDenialCodesDSOperationCompleted
            End If
            ' The input array has one element, the account, matching the synchronous call.
            Me.InvokeAsync("GetRefillResponseDenialCodesDS", New Object() {AccountObj}, Me.GetRefillResponseDenialCodesDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRefillResponseDenialCodesDSOperationCompleted(ByVal arg As Object)
            ' With no subscriber to GetRefillResponseDenialCodesDSCompleted, the callback does
            ' nothing.
            If (Not (Me.GetRefillResponseDenialCodesDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed event arguments receive the raw Results array, the same layout the
                ' synchronous function unpacks.
                RaiseEvent GetRefillResponseDenialCodesDSCompleted(Me, New GetRefillResponseDenialCodesDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPatientEligibilityDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPatientEligibilityDS(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal DateOfService As Date, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As  _
                System.Data.DataSet
            ' The four inputs go in the order PatientObj, PrescriberObj, DateOfService,
            ' AccountObj. The XML and Obj variants below use the same inputs in the same order, so
            ' on the client side the three eligibility calls differ only in return type.
            Dim results() As Object = Me.Invoke("GetPatientEligibilityDS", New Object() {PatientObj, PrescriberObj, DateOfService, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' DataSet form of the eligibility reply; a Nothing in slot 0 is returned as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPatientEligibilityDSAsync(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal DateOfService As Date, ByVal AccountObj As Account)
            ' Passes Nothing as the user state, so a handler cannot tell concurrent eligibility
            ' requests apart through UserState.
            Me.GetPatientEligibilityDSAsync(PatientObj, PrescriberObj, DateOfService, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPatientEligibilityDSAsync(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal DateOfService As Date, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPatientEligibilityDSOperationCompleted Is Nothing) Then
                Me.GetPatientEligibilityDSOperationCompleted = AddressOf Me.OnGetPatientEligibilityDSOperationCompleted
            End If
            ' The async array must keep the same four positions as the synchronous call, or the
            ' inputs land in the wrong parameters.
            Me.InvokeAsync("GetPatientEligibilityDS", New Object() {PatientObj, PrescriberObj, DateOfService, AccountObj}, Me.GetPatientEligibilityDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPatientEligibilityDSOperationCompleted(ByVal arg As Object)
            ' Skips raising GetPatientEligibilityDSCompleted when no handler is attached.
            If (Not (Me.GetPatientEligibilityDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPatientEligibilityDSCompleted(Me, New GetPatientEligibilityDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPatientEligibilityXML", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPatientEligibilityXML(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal DateOfService As Date, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' Same inputs as the DataSet variant, sent under a different operation name.
            Dim results() As Object = Me.Invoke("GetPatientEligibilityXML", New Object() {PatientObj, PrescriberObj, DateOfService, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Slot 0 is cast to String, so the caller gets the reply as text and has to parse it.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPatientEligibilityXMLAsync(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal DateOfService As Date, ByVal AccountObj As Account)
            ' No-state overload for the text form of the eligibility reply.
            Me.GetPatientEligibilityXMLAsync(PatientObj, PrescriberObj, DateOfService, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPatientEligibilityXMLAsync(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal DateOfService As Date, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPatientEligibilityXMLOperationCompleted Is Nothing) Then
                Me.GetPatientEligibilityXMLOperationCompleted = AddressOf Me.OnGetPatientEligibilityXMLOperationCompleted
            End If
            ' Completion goes to the shared delegate created just above on first use.
            Me.InvokeAsync("GetPatientEligibilityXML", New Object() {PatientObj, PrescriberObj, DateOfService, AccountObj}, Me.GetPatientEligibilityXMLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPatientEligibilityXMLOperationCompleted(ByVal arg As Object)
            ' Without a GetPatientEligibilityXMLCompleted handler, the text reply is discarded.
            If (Not (Me.GetPatientEligibilityXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPatientEligibilityXMLCompleted(Me, New GetPatientEligibilityXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPatientEligibilityObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPatientEligibilityObj(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal DateOfService As Date, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As PatientEligibility()
            ' Object form of the eligibility call, with the same four inputs.
            Dim results() As Object = Me.Invoke("GetPatientEligibilityObj", New Object() {PatientObj, PrescriberObj, DateOfService, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' CType on an array succeeds only when slot 0 is a PatientEligibility array or
            ' Nothing, so callers should test for Nothing before reading its length.
            Return CType(results(0),PatientEligibility())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPatientEligibilityObjAsync(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal DateOfService As Date, ByVal AccountObj As Account)
            ' No-state overload; the typed array arrives through
            ' GetPatientEligibilityObjCompleted.
            Me.GetPatientEligibilityObjAsync(PatientObj, PrescriberObj, DateOfService, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPatientEligibilityObjAsync(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal DateOfService As Date, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPatientEligibilityObjOperationCompleted Is Nothing) Then
                Me.GetPatientEligibilityObjOperationCompleted = AddressOf Me.OnGetPatientEligibilityObjOperationCompleted
            End If
            ' Same four inputs in the same order as the synchronous object call.
            Me.InvokeAsync("GetPatientEligibilityObj", New Object() {PatientObj, PrescriberObj, DateOfService, AccountObj}, Me.GetPatientEligibilityObjOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPatientEligibilityObjOperationCompleted(ByVal arg As Object)
            ' No handler means the array reply is discarded.
            If (Not (Me.GetPatientEligibilityObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPatientEligibilityObjCompleted(Me, New GetPatientEligibilityObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPatientEligibilityOnFileDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPatientEligibilityOnFileDS(ByVal PatientObj As Patient, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As  _
                System.Data.DataSet
            ' The on-file variants send only the patient and the account, without prescriber or
            ' date of service.
            Dim results() As Object = Me.Invoke("GetPatientEligibilityOnFileDS", New Object() {PatientObj, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' DataSet form of the on-file reply.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPatientEligibilityOnFileDSAsync(ByVal PatientObj As Patient, ByVal AccountObj As Account)
            ' Starts the on-file DataSet call without user state.
            Me.GetPatientEligibilityOnFileDSAsync(PatientObj, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPatientEligibilityOnFileDSAsync(ByVal PatientObj As Patient, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPatientEligibilityOnFileDSOperationCompleted Is Nothing) Then
                Me.GetPatientEligibilityOnFileDSOperationCompleted = AddressOf Me.OnGetPatientEligibilityOnFileDSOperationCompleted
            End If
            ' Two-element array, matching the synchronous on-file call.
            Me.InvokeAsync("GetPatientEligibilityOnFileDS", New Object() {PatientObj, AccountObj}, Me.GetPatientEligibilityOnFileDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPatientEligibilityOnFileDSOperationCompleted(ByVal arg As Object)
            ' Raises GetPatientEligibilityOnFileDSCompleted only when a handler is attached.
            If (Not (Me.GetPatientEligibilityOnFileDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPatientEligibilityOnFileDSCompleted(Me, New GetPatientEligibilityOnFileDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPatientEligibilityOnFileXML", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPatientEligibilityOnFileXML(ByVal PatientObj As Patient, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' Same two inputs as the on-file DataSet variant.
            Dim results() As Object = Me.Invoke("GetPatientEligibilityOnFileXML", New Object() {PatientObj, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The on-file reply as text.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPatientEligibilityOnFileXMLAsync(ByVal PatientObj As Patient, ByVal AccountObj As Account)
            ' No-state entry point for the on-file text reply.
            Me.GetPatientEligibilityOnFileXMLAsync(PatientObj, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPatientEligibilityOnFileXMLAsync(ByVal PatientObj As Patient, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPatientEligibilityOnFileXMLOperationCompleted Is Nothing) Then
                Me.GetPatientEligibilityOnFileXMLOperationCompleted = AddressOf Me.OnGetPatientEligibilityOnFileXMLOperationCompleted
            End If
            ' Patient first, then account, as in the synchronous call.
            Me.InvokeAsync("GetPatientEligibilityOnFileXML", New Object() {PatientObj, AccountObj}, Me.GetPatientEligibilityOnFileXMLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPatientEligibilityOnFileXMLOperationCompleted(ByVal arg As Object)
            ' With no GetPatientEligibilityOnFileXMLCompleted handler, the text reply is
            ' discarded.
            If (Not (Me.GetPatientEligibilityOnFileXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPatientEligibilityOnFileXMLCompleted(Me, New GetPatientEligibilityOnFileXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPatientRxHistoryRequestDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPatientRxHistoryRequestDS(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal Consent As String, ByVal BeginDate As Date, ByVal ThruDate As Date, ByVal WhichElig As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Seven inputs are matched by position: PatientObj at index 0, PrescriberObj 1,
            ' Consent 2, BeginDate 3, ThruDate 4, WhichElig 5, AccountObj 6. Swapping BeginDate
            ' and ThruDate still compiles because both are Date, so the order has to be kept by
            ' hand.
            Dim results() As Object = Me.Invoke("GetPatientRxHistoryRequestDS", New Object() {PatientObj, PrescriberObj, Consent, BeginDate, ThruDate, WhichElig, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The reply array again has three slots, with the DataSet in slot 0.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPatientRxHistoryRequestDSAsync(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal Consent As String, ByVal BeginDate As Date, ByVal ThruDate As Date, ByVal WhichElig As Integer, ByVal AccountObj As Account)
            ' Forwards all seven inputs unchanged and adds Nothing as the user state.
            Me.GetPatientRxHistoryRequestDSAsync(PatientObj, PrescriberObj, Consent, BeginDate, ThruDate, WhichElig, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPatientRxHistoryRequestDSAsync(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal Consent As String, ByVal BeginDate As Date, ByVal ThruDate As Date, ByVal WhichElig As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPatientRxHistoryRequestDSOperationCompleted Is Nothing) Then
                Me.GetPatientRxHistoryRequestDSOperationCompleted = AddressOf Me.OnGetPatientRxHistoryRequestDSOperationCompleted
            End If
            ' Must list the same seven inputs in the same positions as the synchronous call. A
            ' mismatch between the two is not caught at compile time.
            Me.InvokeAsync("GetPatientRxHistoryRequestDS", New Object() {PatientObj, PrescriberObj, Consent, BeginDate, ThruDate, WhichElig, AccountObj}, Me.GetPatientRxHistoryRequestDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPatientRxHistoryRequestDSOperationCompleted(ByVal arg As Object)
            ' Raises GetPatientRxHistoryRequestDSCompleted only when a handler exists.
            If (Not (Me.GetPatientRxHistoryRequestDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPatientRxHistoryRequestDSCompleted(Me, New GetPatientRxHistoryRequestDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPatientRxHistoryRequestObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPatientRxHistoryRequestObj(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal Consent As String, ByVal BeginDate As Date, ByVal ThruDate As Date, ByVal WhichElig As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As HistoryQuery()
            ' Same seven positional inputs as the DataSet history call, sent under the object
            ' operation name.
            Dim results() As Object = Me.Invoke("GetPatientRxHistoryRequestObj", New Object() {PatientObj, PrescriberObj, Consent, BeginDate, ThruDate, WhichElig, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The HistoryQuery array cast follows the same rule as the eligibility object array:
            ' slot 0 must be that array type or Nothing.
            Return CType(results(0),HistoryQuery())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPatientRxHistoryRequestObjAsync(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal Consent As String, ByVal BeginDate As Date, ByVal ThruDate As Date, ByVal WhichElig As Integer, ByVal AccountObj As Account)
            ' No-state overload for the object form of the history request.
            Me.GetPatientRxHistoryRequestObjAsync(PatientObj, PrescriberObj, Consent, BeginDate, ThruDate, WhichElig, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPatientRxHistoryRequestObjAsync(ByVal PatientObj As Patient, ByVal PrescriberObj As Prescriber, ByVal Consent As String, ByVal BeginDate As Date, ByVal ThruDate As Date, ByVal WhichElig As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPatientRxHistoryRequestObjOperationCompleted Is Nothing) Then
                Me.GetPatientRxHistoryRequestObjOperationCompleted = AddressOf Me.OnGetPatientRxHistoryRequestObjOperationCompleted
            End If
            ' Seven-element array in the same order as the synchronous call.
            Me.InvokeAsync("GetPatientRxHistoryRequestObj", New Object() {PatientObj, PrescriberObj, Consent, BeginDate, ThruDate, WhichElig, AccountObj}, Me.GetPatientRxHistoryRequestObjOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPatientRxHistoryRequestObjOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the HistoryQuery array is discarded.
            If (Not (Me.GetPatientRxHistoryRequestObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPatientRxHistoryRequestObjCompleted(Me, New GetPatientRxHistoryRequestObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/CheckPrescriberRegistration", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckPrescriberRegistration(ByVal UniqueSPI As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' UniqueSPI is passed through as given, and the reply in slot 0 is a String.
            Dim results() As Object = Me.Invoke("CheckPrescriberRegistration", New Object() {UniqueSPI, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckPrescriberRegistrationAsync(ByVal UniqueSPI As String, ByVal AccountObj As Account)
            ' Starts the registration check with no user state.
            Me.CheckPrescriberRegistrationAsync(UniqueSPI, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckPrescriberRegistrationAsync(ByVal UniqueSPI As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.CheckPrescriberRegistrationOperationCompleted Is Nothing) Then
                Me.CheckPrescriberRegistrationOperationCompleted = AddressOf Me.OnCheckPrescriberRegistrationOperationCompleted
            End If
            ' Two inputs, UniqueSPI then AccountObj, as in the synchronous call.
            Me.InvokeAsync("CheckPrescriberRegistration", New Object() {UniqueSPI, AccountObj}, Me.CheckPrescriberRegistrationOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckPrescriberRegistrationOperationCompleted(ByVal arg As Object)
            ' Raises CheckPrescriberRegistrationCompleted only when a handler is attached.
            If (Not (Me.CheckPrescriberRegistrationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckPrescriberRegistrationCompleted(Me, New CheckPrescriberRegistrationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/CheckPrescriberRegistrationPerId", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckPrescriberRegistrationPerId(ByVal PrescriberId As String, ByVal LocationId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' Identifies the prescriber by PrescriberId and LocationId instead of a single value.
            ' Both are Strings, so swapping them still compiles but sends each in the other's
            ' position.
            Dim results() As Object = Me.Invoke("CheckPrescriberRegistrationPerId", New Object() {PrescriberId, LocationId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckPrescriberRegistrationPerIdAsync(ByVal PrescriberId As String, ByVal LocationId As String, ByVal AccountObj As Account)
            ' No-state overload for the per-id registration check.
            Me.CheckPrescriberRegistrationPerIdAsync(PrescriberId, LocationId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckPrescriberRegistrationPerIdAsync(ByVal PrescriberId As String, ByVal LocationId As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.CheckPrescriberRegistrationPerIdOperationCompleted Is Nothing) Then
                Me.CheckPrescriberRegistrationPerIdOperationCompleted = AddressOf Me.OnCheckPrescriberRegistrationPerIdOperationCompleted
            End If
            ' Three inputs in the order PrescriberId, LocationId, AccountObj.
            Me.InvokeAsync("CheckPrescriberRegistrationPerId", New Object() {PrescriberId, LocationId, AccountObj}, Me.CheckPrescriberRegistrationPerIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckPrescriberRegistrationPerIdOperationCompleted(ByVal arg As Object)
            ' Without a CheckPrescriberRegistrationPerIdCompleted handler, the reply is discarded.
            If (Not (Me.CheckPrescriberRegistrationPerIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckPrescriberRegistrationPerIdCompleted(Me, New CheckPrescriberRegistrationPerIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/RegisterPrescriber", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterPrescriber(ByVal PrescriberObj As Prescriber, ByVal RegisterFor As SurescriptsServices, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As Boolean
            ' RegisterFor is sent between the prescriber and the account, matching the declared
            ' parameter order.
            Dim results() As Object = Me.Invoke("RegisterPrescriber", New Object() {PrescriberObj, RegisterFor, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' CType from Object to Boolean converts at run time, and a Nothing in slot 0 becomes
            ' False instead of throwing. So a False return alone does not separate a refusal from
            ' a missing value; StatusFlag and StatusMsg carry the detail.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RegisterPrescriberAsync(ByVal PrescriberObj As Prescriber, ByVal RegisterFor As SurescriptsServices, ByVal AccountObj As Account)
            ' Starts registration with no user state; the Boolean outcome comes through
            ' RegisterPrescriberCompleted.
            Me.RegisterPrescriberAsync(PrescriberObj, RegisterFor, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RegisterPrescriberAsync(ByVal PrescriberObj As Prescriber, ByVal RegisterFor As SurescriptsServices, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.RegisterPrescriberOperationCompleted Is Nothing) Then
                Me.RegisterPrescriberOperationCompleted = AddressOf Me.OnRegisterPrescriberOperationCompleted
            End If
            ' Three-element array in the same order as the synchronous registration call.
            Me.InvokeAsync("RegisterPrescriber", New Object() {PrescriberObj, RegisterFor, AccountObj}, Me.RegisterPrescriberOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterPrescriberOperationCompleted(ByVal arg As Object)
            ' With no RegisterPrescriberCompleted handler, the registration outcome and any error
            ' are discarded.
            If (Not (Me.RegisterPrescriberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the raw completion data to the typed event arguments, in the same order
                ' as every other callback in the class.
                RaiseEvent RegisterPrescriberCompleted(Me, New RegisterPrescriberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
