' Client-side calls to a SOAP web service for message alerts, error alerts, status lookups of sent
' messages, refill request replies and new prescription sends, all made through the rx class. Each
' remote operation has one blocking function and two Async subs. The blocking function passes its
' inputs to Invoke in declared order and unpacks the returned object array: slot 0 holds the
' return value and the later slots fill the ByRef outputs. The Async path creates one callback
' delegate per operation on first use and passes it to InvokeAsync. That callback raises the
' operation's Completed event only when a handler is attached.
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
        
        ''' <summary>
        ''' Sends the reply to a refill request. With Literal use and Wrapped style, the request
        ''' body is one element named after the operation, holding each non-ignored parameter in
        ''' declared order, so renaming or reordering parameters changes the message the service
        ''' receives. StatusFlag and StatusMsg carry XmlIgnore, so whatever the caller passes in is
        ''' never sent; they are output-only and are set from the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/eSendRefillReqResponse", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function eSendRefillReqResponse(ByVal RefillRequestId As Integer, ByVal RefResp As RXRefillResponse, ByVal OptRefNote As String, ByVal NumRefillsAppr As Integer, ByVal DenyReasonCode As String, ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As String
            ' Invoke blocks until the response arrives and throws on a SOAP fault or a transport
            ' failure. In that case the assignments below never run, and the ByRef outputs keep
            ' the caller's values. The object array must list the inputs in the same order as the
            ' parameters above.
            Dim results() As Object = Me.Invoke("eSendRefillReqResponse", New Object() {RefillRequestId, RefResp, OptRefNote, NumRefillsAppr, DenyReasonCode, AccountObj})
            ' The returned array puts the return value at index 0 and the ByRef outputs after it
            ' in declaration order, so index 1 is StatusFlag and index 2 is StatusMsg.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The return value is cast last, so if this cast fails, StatusFlag and StatusMsg have
            ' already been filled in.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the same call with a Nothing user state. The Completed event then reports Nothing
        ''' as UserState, so concurrent calls started this way cannot be told apart through it.
        ''' </summary>
        Public Overloads Sub eSendRefillReqResponseAsync(ByVal RefillRequestId As Integer, ByVal RefResp As RXRefillResponse, ByVal OptRefNote As String, ByVal NumRefillsAppr As Integer, ByVal DenyReasonCode As String, ByVal AccountObj As Account)
            Me.eSendRefillReqResponseAsync(RefillRequestId, RefResp, OptRefNote, NumRefillsAppr, DenyReasonCode, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request without blocking, and the result arrives through
        ''' eSendRefillReqResponseCompleted. userState comes back unchanged in the event args and is
        ''' the token CancelAsync takes to cancel this particular call.
        ''' </summary>
        Public Overloads Sub eSendRefillReqResponseAsync(ByVal RefillRequestId As Integer, ByVal RefResp As RXRefillResponse, ByVal OptRefNote As String, ByVal NumRefillsAppr As Integer, ByVal DenyReasonCode As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created on first use and then kept in the field, so every
            ' later call on this instance reuses the same delegate.
            If (Me.eSendRefillReqResponseOperationCompleted Is Nothing) Then
                Me.eSendRefillReqResponseOperationCompleted = AddressOf Me.OneSendRefillReqResponseOperationCompleted
            End If
            ' Only the inputs are sent. The status values come back inside the Results array of
            ' the completion args rather than through ByRef parameters.
            Me.InvokeAsync("eSendRefillReqResponse", New Object() {RefillRequestId, RefResp, OptRefNote, NumRefillsAppr, DenyReasonCode, AccountObj}, Me.eSendRefillReqResponseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback that InvokeAsync runs with an InvokeCompletedEventArgs. It copies
        ''' Results, Error, Cancelled and UserState into the operation-specific event args.
        ''' </summary>
        Private Sub OneSendRefillReqResponseOperationCompleted(ByVal arg As Object)
            ' The event's backing field is Nothing when no handler is attached. The finished call,
            ' including any Error, is then dropped without notice, so handlers must be subscribed
            ' before the call starts.
            If (Not (Me.eSendRefillReqResponseCompletedEvent) Is Nothing) Then
                ' InvokeAsync passes this args type to the callback, so the cast holds here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed call is not thrown here; its exception travels in Error for the handler
                ' to check, and Cancelled marks a call stopped through CancelAsync.
                RaiseEvent eSendRefillReqResponseCompleted(Me, New eSendRefillReqResponseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Asks for the count of new message alerts. Only AccountObj goes into the request, and the
        ''' count comes back with the usual status outputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetNewMessageAlertsCount", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewMessageAlertsCount(ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As Integer
            ' The one-element input array matches the single parameter that is sent.
            Dim results() As Object = Me.Invoke("GetNewMessageAlertsCount", New Object() {AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' CType turns a Nothing slot into 0, so a count of 0 alone does not show that the call
            ' succeeded; read StatusFlag as well.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Starts the count call with a Nothing user state.
        ''' </summary>
        Public Overloads Sub GetNewMessageAlertsCountAsync(ByVal AccountObj As Account)
            Me.GetNewMessageAlertsCountAsync(AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Handlers of GetNewMessageAlertsCountCompleted receive the count at Results(0) and the
        ''' status values at Results(1) and Results(2), the same layout the blocking version
        ''' unpacks.
        ''' </summary>
        Public Overloads Sub GetNewMessageAlertsCountAsync(ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once and shared by every count call made on this
            ' instance.
            If (Me.GetNewMessageAlertsCountOperationCompleted Is Nothing) Then
                Me.GetNewMessageAlertsCountOperationCompleted = AddressOf Me.OnGetNewMessageAlertsCountOperationCompleted
            End If
            Me.InvokeAsync("GetNewMessageAlertsCount", New Object() {AccountObj}, Me.GetNewMessageAlertsCountOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetNewMessageAlertsCountCompleted only when a handler is attached; otherwise the
        ''' result, whether success or error, is discarded.
        ''' </summary>
        Private Sub OnGetNewMessageAlertsCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewMessageAlertsCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewMessageAlertsCountCompleted(Me, New GetNewMessageAlertsCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the new alerts as a DataSet. Unlike the XML and Obj variants below, it takes no
        ''' MarkNewComplete flag, so its request holds only the account.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetNewMessageAlerts", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewMessageAlerts(ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetNewMessageAlerts", New Object() {AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The DataSet is read from the response. CType passes a Nothing result through
            ' unchanged, so callers should test for Nothing before reading tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the DataSet call with a Nothing user state.
        ''' </summary>
        Public Overloads Sub GetNewMessageAlertsAsync(ByVal AccountObj As Account)
            Me.GetNewMessageAlertsAsync(AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' The DataSet reaches handlers of GetNewMessageAlertsCompleted at Results(0), with
        ''' StatusFlag and StatusMsg at Results(1) and Results(2).
        ''' </summary>
        Public Overloads Sub GetNewMessageAlertsAsync(ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once, then reused.
            If (Me.GetNewMessageAlertsOperationCompleted Is Nothing) Then
                Me.GetNewMessageAlertsOperationCompleted = AddressOf Me.OnGetNewMessageAlertsOperationCompleted
            End If
            Me.InvokeAsync("GetNewMessageAlerts", New Object() {AccountObj}, Me.GetNewMessageAlertsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completed call to GetNewMessageAlertsCompleted handlers, or drops it when
        ''' none are attached.
        ''' </summary>
        Private Sub OnGetNewMessageAlertsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewMessageAlertsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewMessageAlertsCompleted(Me, New GetNewMessageAlertsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the alerts as a String. MarkNewComplete travels as the first element of the
        ''' request, ahead of AccountObj.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetNewMessageAlertsXML", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewMessageAlertsXML(ByVal MarkNewComplete As Boolean, ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As String
            ' MarkNewComplete must stay first in this array because Invoke pairs array items with
            ' the sent parameters by position. Swapping the two would put an Account where the
            ' Boolean is expected, and serialization would fail.
            Dim results() As Object = Me.Invoke("GetNewMessageAlertsXML", New Object() {MarkNewComplete, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The String result is returned as received, and its contents are not checked here.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the XML call with a Nothing user state, passing MarkNewComplete straight through.
        ''' </summary>
        Public Overloads Sub GetNewMessageAlertsXMLAsync(ByVal MarkNewComplete As Boolean, ByVal AccountObj As Account)
            Me.GetNewMessageAlertsXMLAsync(MarkNewComplete, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends MarkNewComplete and AccountObj without blocking; GetNewMessageAlertsXMLCompleted
        ''' reports the String at Results(0).
        ''' </summary>
        Public Overloads Sub GetNewMessageAlertsXMLAsync(ByVal MarkNewComplete As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once per instance.
            If (Me.GetNewMessageAlertsXMLOperationCompleted Is Nothing) Then
                Me.GetNewMessageAlertsXMLOperationCompleted = AddressOf Me.OnGetNewMessageAlertsXMLOperationCompleted
            End If
            Me.InvokeAsync("GetNewMessageAlertsXML", New Object() {MarkNewComplete, AccountObj}, Me.GetNewMessageAlertsXMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completed call to GetNewMessageAlertsXMLCompleted handlers, or drops it
        ''' when none are attached.
        ''' </summary>
        Private Sub OnGetNewMessageAlertsXMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewMessageAlertsXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewMessageAlertsXMLCompleted(Me, New GetNewMessageAlertsXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses the same request shape as GetNewMessageAlertsXML, but the response is deserialized
        ''' into an Alert array instead of a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetNewMessageAlertsObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewMessageAlertsObj(ByVal MarkNewComplete As Boolean, ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As Alert()
            ' Same input order as the XML variant: the Boolean first, then the account.
            Dim results() As Object = Me.Invoke("GetNewMessageAlertsObj", New Object() {MarkNewComplete, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The cast to Alert() is a reference cast. An absent list can come back as Nothing and
            ' an empty one as a zero-length array, so loops should handle both.
            Return CType(results(0),Alert())
        End Function
        
        ''' <summary>
        ''' Starts the Alert array call with a Nothing user state.
        ''' </summary>
        Public Overloads Sub GetNewMessageAlertsObjAsync(ByVal MarkNewComplete As Boolean, ByVal AccountObj As Account)
            Me.GetNewMessageAlertsObjAsync(MarkNewComplete, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the two inputs without blocking; GetNewMessageAlertsObjCompleted reports the Alert
        ''' array at Results(0).
        ''' </summary>
        Public Overloads Sub GetNewMessageAlertsObjAsync(ByVal MarkNewComplete As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once, then reused.
            If (Me.GetNewMessageAlertsObjOperationCompleted Is Nothing) Then
                Me.GetNewMessageAlertsObjOperationCompleted = AddressOf Me.OnGetNewMessageAlertsObjOperationCompleted
            End If
            Me.InvokeAsync("GetNewMessageAlertsObj", New Object() {MarkNewComplete, AccountObj}, Me.GetNewMessageAlertsObjOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completed call to GetNewMessageAlertsObjCompleted handlers, or drops it
        ''' when none are attached.
        ''' </summary>
        Private Sub OnGetNewMessageAlertsObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNewMessageAlertsObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewMessageAlertsObjCompleted(Me, New GetNewMessageAlertsObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one alert id with the account and gets a String reply plus the usual status
        ''' outputs. AlertId is a String, so the caller must convert numeric ids first.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/UpdateErrorMessageAlertComplete", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateErrorMessageAlertComplete(ByVal AlertId As String, ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As String
            ' AlertId goes first and AccountObj second, matching the declared parameters.
            Dim results() As Object = Me.Invoke("UpdateErrorMessageAlertComplete", New Object() {AlertId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The String reply is returned as received; success has to be judged from StatusFlag.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the update with a Nothing user state.
        ''' </summary>
        Public Overloads Sub UpdateErrorMessageAlertCompleteAsync(ByVal AlertId As String, ByVal AccountObj As Account)
            Me.UpdateErrorMessageAlertCompleteAsync(AlertId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the update without blocking; the reply reaches
        ''' UpdateErrorMessageAlertCompleteCompleted handlers at Results(0).
        ''' </summary>
        Public Overloads Sub UpdateErrorMessageAlertCompleteAsync(ByVal AlertId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once per instance.
            If (Me.UpdateErrorMessageAlertCompleteOperationCompleted Is Nothing) Then
                Me.UpdateErrorMessageAlertCompleteOperationCompleted = AddressOf Me.OnUpdateErrorMessageAlertCompleteOperationCompleted
            End If
            Me.InvokeAsync("UpdateErrorMessageAlertComplete", New Object() {AlertId, AccountObj}, Me.UpdateErrorMessageAlertCompleteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completed update to its handlers, or drops it when none are attached.
        ''' </summary>
        Private Sub OnUpdateErrorMessageAlertCompleteOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateErrorMessageAlertCompleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateErrorMessageAlertCompleteCompleted(Me, New UpdateErrorMessageAlertCompleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns error alerts for one ProviderId as a DataSet. It takes the same two inputs, in
        ''' the same order, as GetErrorMessageAlertsCount below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetErrorMessageAlertsDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetErrorMessageAlertsDS(ByVal ProviderId As String, ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As System.Data.DataSet
            ' ProviderId is sent as a String ahead of the account.
            Dim results() As Object = Me.Invoke("GetErrorMessageAlertsDS", New Object() {ProviderId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' A Nothing DataSet passes through this cast unchanged.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts the error alert DataSet call with a Nothing user state.
        ''' </summary>
        Public Overloads Sub GetErrorMessageAlertsDSAsync(ByVal ProviderId As String, ByVal AccountObj As Account)
            Me.GetErrorMessageAlertsDSAsync(ProviderId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the request without blocking; the DataSet arrives at Results(0) of
        ''' GetErrorMessageAlertsDSCompleted.
        ''' </summary>
        Public Overloads Sub GetErrorMessageAlertsDSAsync(ByVal ProviderId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once, then reused.
            If (Me.GetErrorMessageAlertsDSOperationCompleted Is Nothing) Then
                Me.GetErrorMessageAlertsDSOperationCompleted = AddressOf Me.OnGetErrorMessageAlertsDSOperationCompleted
            End If
            Me.InvokeAsync("GetErrorMessageAlertsDS", New Object() {ProviderId, AccountObj}, Me.GetErrorMessageAlertsDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the result to GetErrorMessageAlertsDSCompleted handlers, or drops it when none
        ''' are attached.
        ''' </summary>
        Private Sub OnGetErrorMessageAlertsDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetErrorMessageAlertsDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetErrorMessageAlertsDSCompleted(Me, New GetErrorMessageAlertsDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the count of error alerts for one ProviderId, with the same inputs as the
        ''' DataSet call above.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetErrorMessageAlertsCount", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetErrorMessageAlertsCount(ByVal ProviderId As String, ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As Integer
            ' The two inputs are sent in declared order.
            Dim results() As Object = Me.Invoke("GetErrorMessageAlertsCount", New Object() {ProviderId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' As with the other count, a Nothing slot becomes 0 here, so check StatusFlag before
            ' trusting a zero.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Starts the error count call with a Nothing user state.
        ''' </summary>
        Public Overloads Sub GetErrorMessageAlertsCountAsync(ByVal ProviderId As String, ByVal AccountObj As Account)
            Me.GetErrorMessageAlertsCountAsync(ProviderId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the request without blocking; the count arrives at Results(0) of
        ''' GetErrorMessageAlertsCountCompleted.
        ''' </summary>
        Public Overloads Sub GetErrorMessageAlertsCountAsync(ByVal ProviderId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once per instance.
            If (Me.GetErrorMessageAlertsCountOperationCompleted Is Nothing) Then
                Me.GetErrorMessageAlertsCountOperationCompleted = AddressOf Me.OnGetErrorMessageAlertsCountOperationCompleted
            End If
            Me.InvokeAsync("GetErrorMessageAlertsCount", New Object() {ProviderId, AccountObj}, Me.GetErrorMessageAlertsCountOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the count to its handlers, or drops it when none are attached.
        ''' </summary>
        Private Sub OnGetErrorMessageAlertsCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetErrorMessageAlertsCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetErrorMessageAlertsCountCompleted(Me, New GetErrorMessageAlertsCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up the status of a sent message by MessageId and returns it as a String.
        ''' GeteSendRefillMessageStatus below has the same signature, so only the SOAPAction and the
        ''' operation name separate the two.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GeteSendMessageStatus", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GeteSendMessageStatus(ByVal MessageId As String, ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As String
            ' MessageId and AccountObj are sent in declared order.
            Dim results() As Object = Me.Invoke("GeteSendMessageStatus", New Object() {MessageId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The status String is returned as received, alongside the separate StatusFlag output.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the status lookup with a Nothing user state.
        ''' </summary>
        Public Overloads Sub GeteSendMessageStatusAsync(ByVal MessageId As String, ByVal AccountObj As Account)
            Me.GeteSendMessageStatusAsync(MessageId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the lookup without blocking; the status String arrives at Results(0) of
        ''' GeteSendMessageStatusCompleted.
        ''' </summary>
        Public Overloads Sub GeteSendMessageStatusAsync(ByVal MessageId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once, then reused.
            If (Me.GeteSendMessageStatusOperationCompleted Is Nothing) Then
                Me.GeteSendMessageStatusOperationCompleted = AddressOf Me.OnGeteSendMessageStatusOperationCompleted
            End If
            Me.InvokeAsync("GeteSendMessageStatus", New Object() {MessageId, AccountObj}, Me.GeteSendMessageStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the lookup result to its handlers, or drops it when none are attached.
        ''' </summary>
        Private Sub OnGeteSendMessageStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.GeteSendMessageStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GeteSendMessageStatusCompleted(Me, New GeteSendMessageStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The refill counterpart of GeteSendMessageStatus. Calling the wrong one compiles fine
        ''' because the signatures match, but it reaches a different operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GeteSendRefillMessageStatus", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GeteSendRefillMessageStatus(ByVal MessageId As String, ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As String
            ' The inputs have the same order as the non-refill lookup; only the operation name
            ' passed to Invoke differs.
            Dim results() As Object = Me.Invoke("GeteSendRefillMessageStatus", New Object() {MessageId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The status String is returned as received.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the refill status lookup with a Nothing user state.
        ''' </summary>
        Public Overloads Sub GeteSendRefillMessageStatusAsync(ByVal MessageId As String, ByVal AccountObj As Account)
            Me.GeteSendRefillMessageStatusAsync(MessageId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the lookup without blocking; the result arrives at Results(0) of
        ''' GeteSendRefillMessageStatusCompleted.
        ''' </summary>
        Public Overloads Sub GeteSendRefillMessageStatusAsync(ByVal MessageId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once per instance.
            If (Me.GeteSendRefillMessageStatusOperationCompleted Is Nothing) Then
                Me.GeteSendRefillMessageStatusOperationCompleted = AddressOf Me.OnGeteSendRefillMessageStatusOperationCompleted
            End If
            Me.InvokeAsync("GeteSendRefillMessageStatus", New Object() {MessageId, AccountObj}, Me.GeteSendRefillMessageStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the refill status to its handlers, or drops it when none are attached.
        ''' </summary>
        Private Sub OnGeteSendRefillMessageStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.GeteSendRefillMessageStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GeteSendRefillMessageStatusCompleted(Me, New GeteSendRefillMessageStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a new prescription. It has four output-only ByRef parameters, all marked
        ''' XmlIgnore: RouteStatusFlag, WentByFax, StatusFlag and StatusMsg.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/eSendNewRx", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function eSendNewRx(ByVal PrescriberObj As Prescriber, ByVal PatientObj As Patient, ByVal PrescriptionObj As Prescription, ByVal AutoRegisterPrescriber As Boolean, ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef RouteStatusFlag As RXRouteStatus, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef WentByFax As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As String
            ' Five inputs are sent in declared order, with AutoRegisterPrescriber fourth, between
            ' the Prescription and the Account.
            Dim results() As Object = Me.Invoke("eSendNewRx", New Object() {PrescriberObj, PatientObj, PrescriptionObj, AutoRegisterPrescriber, AccountObj})
            ' The five-element result is laid out as 0 return string, 1 RouteStatusFlag, 2
            ' WentByFax, 3 StatusFlag, 4 StatusMsg. The status slots sit two places later than in
            ' the two-output methods above, so unpacking copied from them would read the wrong
            ' slots.
            RouteStatusFlag = CType(results(1),RXRouteStatus)
            ' CType turns a Nothing slot into False, so an absent value reads as not sent by fax.
            WentByFax = CType(results(2),Boolean)
            StatusFlag = CType(results(3),Status)
            StatusMsg = CType(results(4),String)
            ' The return string is cast after all four outputs are set, so a failure here leaves
            ' them filled in.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the new prescription send with a Nothing user state.
        ''' </summary>
        Public Overloads Sub eSendNewRxAsync(ByVal PrescriberObj As Prescriber, ByVal PatientObj As Patient, ByVal PrescriptionObj As Prescription, ByVal AutoRegisterPrescriber As Boolean, ByVal AccountObj As Account)
            Me.eSendNewRxAsync(PrescriberObj, PatientObj, PrescriptionObj, AutoRegisterPrescriber, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the prescription without blocking. Handlers of eSendNewRxCompleted find the same
        ''' five-slot Results layout as the blocking version.
        ''' </summary>
        Public Overloads Sub eSendNewRxAsync(ByVal PrescriberObj As Prescriber, ByVal PatientObj As Patient, ByVal PrescriptionObj As Prescription, ByVal AutoRegisterPrescriber As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once, then reused.
            If (Me.eSendNewRxOperationCompleted Is Nothing) Then
                Me.eSendNewRxOperationCompleted = AddressOf Me.OneSendNewRxOperationCompleted
            End If
            ' Only the five inputs are sent; the four outputs return inside Results.
            Me.InvokeAsync("eSendNewRx", New Object() {PrescriberObj, PatientObj, PrescriptionObj, AutoRegisterPrescriber, AccountObj}, Me.eSendNewRxOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the send result to eSendNewRxCompleted handlers, or drops it when none are
        ''' attached, so an unheard send failure goes unnoticed.
        ''' </summary>
        Private Sub OneSendNewRxOperationCompleted(ByVal arg As Object)
            If (Not (Me.eSendNewRxCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent eSendNewRxCompleted(Me, New eSendNewRxCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Works like eSendNewRx with a SupervisorObj, also a Prescriber, inserted second. Because
        ''' both Prescriber arguments share a type, swapping them compiles and sends the roles
        ''' reversed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/eSendNewRxWSpv", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function eSendNewRxWSpv(ByVal PrescriberObj As Prescriber, ByVal SupervisorObj As Prescriber, ByVal PatientObj As Patient, ByVal PrescriptionObj As Prescription, ByVal AutoRegisterPrescriber As Boolean, ByVal AccountObj As Account, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef RouteStatusFlag As RXRouteStatus, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef WentByFax As Boolean, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusFlag As Status, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef StatusMsg As String) As String
            ' The six inputs are sent in declared order, and SupervisorObj must stay second to
            ' match the parameters.
            Dim results() As Object = Me.Invoke("eSendNewRxWSpv", New Object() {PrescriberObj, SupervisorObj, PatientObj, PrescriptionObj, AutoRegisterPrescriber, AccountObj})
            ' The output slots are the same as eSendNewRx because the extra argument is an input
            ' and adds nothing to the result array.
            RouteStatusFlag = CType(results(1),RXRouteStatus)
            WentByFax = CType(results(2),Boolean)
            StatusFlag = CType(results(3),Status)
            StatusMsg = CType(results(4),String)
            ' The return string is cast last, after the four outputs.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the supervised send with a Nothing user state.
        ''' </summary>
        Public Overloads Sub eSendNewRxWSpvAsync(ByVal PrescriberObj As Prescriber, ByVal SupervisorObj As Prescriber, ByVal PatientObj As Patient, ByVal PrescriptionObj As Prescription, ByVal AutoRegisterPrescriber As Boolean, ByVal AccountObj As Account)
            Me.eSendNewRxWSpvAsync(PrescriberObj, SupervisorObj, PatientObj, PrescriptionObj, AutoRegisterPrescriber, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the supervised prescription without blocking; the five-slot Results layout reaches
        ''' eSendNewRxWSpvCompleted handlers.
        ''' </summary>
        Public Overloads Sub eSendNewRxWSpvAsync(ByVal PrescriberObj As Prescriber, ByVal SupervisorObj As Prescriber, ByVal PatientObj As Patient, ByVal PrescriptionObj As Prescription, ByVal AutoRegisterPrescriber As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once per instance.
            If (Me.eSendNewRxWSpvOperationCompleted Is Nothing) Then
                Me.eSendNewRxWSpvOperationCompleted = AddressOf Me.OneSendNewRxWSpvOperationCompleted
            End If
            ' The input order here must match the blocking call's array.
            Me.InvokeAsync("eSendNewRxWSpv", New Object() {PrescriberObj, SupervisorObj, PatientObj, PrescriptionObj, AutoRegisterPrescriber, AccountObj}, Me.eSendNewRxWSpvOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the supervised send, built the same way as the callbacks above.
        ''' </summary>
        Private Sub OneSendNewRxWSpvOperationCompleted(ByVal arg As Object)
            ' Without an attached handler, the result and any Error are discarded.
            If (Not (Me.eSendNewRxWSpvCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed along, not thrown, so handlers must check them
                ' before reading results.
                RaiseEvent eSendNewRxWSpvCompleted(Me, New eSendNewRxWSpvCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
