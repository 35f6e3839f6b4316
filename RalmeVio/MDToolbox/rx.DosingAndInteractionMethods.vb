' Provides a client for a remote SOAP drug-information service, covering warning labels,
' patient-leaflet links, dosing references, dosing data, and allergy, condition, drug, food,
' duplicate-therapy and side-effect lookups. Each operation has a blocking function and a pair of
' Async subs. The blocking function sends its in-parameters through the inherited Invoke and
' unpacks the reply array into a return value and two ByRef outputs, a status flag and a status
' message. The Async subs send the same request through InvokeAsync, creating the operation's
' completion callback on first use. That callback raises the operation's Completed event only when
' a handler is attached, so results of an unobserved async call are dropped. Every request carries
' the caller's account object alongside the lookup keys.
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
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugWarningLabelsDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugWarningLabelsDS(ByVal DrugProductId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Invoke blocks until the reply arrives or the inherited Timeout expires. The
            ' operation name must match the attributed method so its SOAP action and wrapper
            ' element are used. The object array holds only the in-parameters, in declaration
            ' order, so whatever StatusFlag and StatusMsg hold on entry is never sent.
            Dim results() As Object = Me.Invoke("GetDrugWarningLabelsDS", New Object() {DrugProductId, AccountObj})
            ' The reply array puts the return value at index 0, then the out parameters in
            ' declaration order, which gives 1 for StatusFlag and 2 for StatusMsg. If Invoke
            ' throws instead, such as a SoapException for a server fault or a WebException for a
            ' transport failure, none of these assignments run and the caller's ByRef variables
            ' keep their previous values.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The DataSet is rebuilt from the serialized schema and rows in the response. If the
            ' response carries no result element, CType of Nothing gives Nothing rather than
            ' throwing, so callers can receive a null DataSet even when no exception occurs.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugWarningLabelsDSAsync(ByVal DrugProductId As String, ByVal AccountObj As Account)
            ' Passing Nothing as userState means a Completed handler cannot tell this call apart
            ' from another call to the same operation made the same way. Use the four-argument
            ' overload when several requests may overlap.
            Me.GetDrugWarningLabelsDSAsync(DrugProductId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugWarningLabelsDSAsync(ByVal DrugProductId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created once per proxy instance on first async use. Every
            ' later GetDrugWarningLabelsDSAsync call on the same instance reuses it.
            If (Me.GetDrugWarningLabelsDSOperationCompleted Is Nothing) Then
                Me.GetDrugWarningLabelsDSOperationCompleted = AddressOf Me.OnGetDrugWarningLabelsDSOperationCompleted
            End If
            ' InvokeAsync returns immediately. The completion is marshalled back through the
            ' synchronization context that is current at this call, so in a UI application the
            ' event runs on the calling UI thread. Status flag and message are not available here;
            ' they arrive only inside the completion's results array.
            Me.InvokeAsync("GetDrugWarningLabelsDS", New Object() {DrugProductId, AccountObj}, Me.GetDrugWarningLabelsDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion as Object because it matches the SendOrPostCallback signature
        ''' that InvokeAsync calls back with.
        ''' </summary>
        Private Sub OnGetDrugWarningLabelsDSOperationCompleted(ByVal arg As Object)
            ' The hidden event field is Nothing when no handler is attached. In that case the
            ' reply, any error and the user state are dropped without notice.
            If (Not (Me.GetDrugWarningLabelsDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array, laid out like the synchronous one, is handed over with
                ' the error, the cancellation flag and the caller's userState. A handler should
                ' inspect Error and Cancelled before reading results.
                RaiseEvent GetDrugWarningLabelsDSCompleted(Me, New GetDrugWarningLabelsDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugPatLeafletURLByProduct", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugPatLeafletURLByProduct(ByVal DrugProductId As String, ByVal Lang As Language, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' Three in-parameters are sent in the order DrugProductId, Lang, AccountObj. That
            ' order must follow the declaration, because Invoke binds array entries to the
            ' attributed method's in-parameters by position.
            Dim results() As Object = Me.Invoke("GetDrugPatLeafletURLByProduct", New Object() {DrugProductId, Lang, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Returns the leaflet address as the service sent it. A missing result yields Nothing,
            ' which callers must handle before building a link.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugPatLeafletURLByProductAsync(ByVal DrugProductId As String, ByVal Lang As Language, ByVal AccountObj As Account)
            ' Forwards with a Nothing user state, so completion events for overlapping leaflet
            ' lookups by product cannot be distinguished by UserState.
            Me.GetDrugPatLeafletURLByProductAsync(DrugProductId, Lang, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugPatLeafletURLByProductAsync(ByVal DrugProductId As String, ByVal Lang As Language, ByVal AccountObj As Account, ByVal userState As Object)
            ' This operation has its own callback field, separate from the other leaflet lookups.
            ' Completions of different operations never share a delegate or an event.
            If (Me.GetDrugPatLeafletURLByProductOperationCompleted Is Nothing) Then
                Me.GetDrugPatLeafletURLByProductOperationCompleted = AddressOf Me.OnGetDrugPatLeafletURLByProductOperationCompleted
            End If
            ' The request array must list its values in the same order as the synchronous call, or
            ' the service would bind values to the wrong elements.
            Me.InvokeAsync("GetDrugPatLeafletURLByProduct", New Object() {DrugProductId, Lang, AccountObj}, Me.GetDrugPatLeafletURLByProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Has the same structure as the warning-label callback, but it builds
        ''' GetDrugPatLeafletURLByProductCompletedEventArgs so handlers receive the string-result
        ''' variant.
        ''' </summary>
        Private Sub OnGetDrugPatLeafletURLByProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDrugPatLeafletURLByProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugPatLeafletURLByProductCompleted(Me, New GetDrugPatLeafletURLByProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugPatLeafletURL", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugPatLeafletURL(ByVal DrugId As Integer, ByVal Lang As Language, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' Unlike the ByGeneric and ByProduct variants, DrugId is an Integer here. It is
            ' serialized as an XML integer, so the three leaflet lookups are not interchangeable
            ' even for the same drug.
            Dim results() As Object = Me.Invoke("GetDrugPatLeafletURL", New Object() {DrugId, Lang, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The leaflet address is found at results(0), and the status outputs at indices 1 and
            ' 2, matching the order of the ByRef parameters in the signature.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugPatLeafletURLAsync(ByVal DrugId As Integer, ByVal Lang As Language, ByVal AccountObj As Account)
            ' Sends Nothing as the user state. Overlapping calls then all report UserState Nothing
            ' in GetDrugPatLeafletURLCompleted.
            Me.GetDrugPatLeafletURLAsync(DrugId, Lang, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugPatLeafletURLAsync(ByVal DrugId As Integer, ByVal Lang As Language, ByVal AccountObj As Account, ByVal userState As Object)
            ' Wiring the delegate lazily avoids allocating callbacks for operations that are never
            ' called asynchronously on this instance.
            If (Me.GetDrugPatLeafletURLOperationCompleted Is Nothing) Then
                Me.GetDrugPatLeafletURLOperationCompleted = AddressOf Me.OnGetDrugPatLeafletURLOperationCompleted
            End If
            ' The integer DrugId is boxed into the argument array. The completion arrives later
            ' through the event, not as a return value.
            Me.InvokeAsync("GetDrugPatLeafletURL", New Object() {DrugId, Lang, AccountObj}, Me.GetDrugPatLeafletURLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugPatLeafletURLOperationCompleted(ByVal arg As Object)
            ' Skips everything when GetDrugPatLeafletURLCompleted has no subscribers, including a
            ' failed request's error.
            If (Not (Me.GetDrugPatLeafletURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugPatLeafletURLCompleted(Me, New GetDrugPatLeafletURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugPatLeafletURLByGeneric", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugPatLeafletURLByGeneric(ByVal DrugId As String, ByVal Lang As Language, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' DrugId is a String here even though GetDrugPatLeafletURL takes an Integer of the
            ' same name. Because Option Strict is Off, passing an Integer still compiles and
            ' converts to its decimal text, for example 4521 becomes "4521".
            Dim results() As Object = Me.Invoke("GetDrugPatLeafletURLByGeneric", New Object() {DrugId, Lang, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' A Nothing result element converts to a Nothing string; it does not become an empty
            ' string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugPatLeafletURLByGenericAsync(ByVal DrugId As String, ByVal Lang As Language, ByVal AccountObj As Account)
            ' Convenience overload that sends a Nothing user state, like the other three-argument
            ' Async subs.
            Me.GetDrugPatLeafletURLByGenericAsync(DrugId, Lang, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugPatLeafletURLByGenericAsync(ByVal DrugId As String, ByVal Lang As Language, ByVal AccountObj As Account, ByVal userState As Object)
            ' This callback field is private to the generic-leaflet operation. Assigning it on
            ' first use makes later calls skip the AddressOf.
            If (Me.GetDrugPatLeafletURLByGenericOperationCompleted Is Nothing) Then
                Me.GetDrugPatLeafletURLByGenericOperationCompleted = AddressOf Me.OnGetDrugPatLeafletURLByGenericOperationCompleted
            End If
            ' The string DrugId goes into the request as text, so leading zeros or spaces the
            ' caller includes are sent unchanged.
            Me.InvokeAsync("GetDrugPatLeafletURLByGeneric", New Object() {DrugId, Lang, AccountObj}, Me.GetDrugPatLeafletURLByGenericOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugPatLeafletURLByGenericOperationCompleted(ByVal arg As Object)
            ' Tests the event's backing field so the args object is built only when someone is
            ' listening.
            If (Not (Me.GetDrugPatLeafletURLByGenericCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugPatLeafletURLByGenericCompleted(Me, New GetDrugPatLeafletURLByGenericCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugDosingRefDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugDosingRefDS(ByVal DrugGenId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' The generic drug identifier is a String here. The Integer-based dosing lookups below
            ' take a different kind of key, so a value from one cannot be passed to the other
            ' without conversion.
            Dim results() As Object = Me.Invoke("GetDrugDosingRefDS", New Object() {DrugGenId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The returned DataSet may hold several tables. Which tables it contains is decided by
            ' the service response, not by this method.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugDosingRefDSAsync(ByVal DrugGenId As String, ByVal AccountObj As Account)
            ' Sends a Nothing user state, which ties every overlapping dosing-reference completion
            ' to the same UserState value.
            Me.GetDrugDosingRefDSAsync(DrugGenId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugDosingRefDSAsync(ByVal DrugGenId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The delegate is created on first async use and kept on the instance for all later
            ' dosing-reference requests.
            If (Me.GetDrugDosingRefDSOperationCompleted Is Nothing) Then
                Me.GetDrugDosingRefDSOperationCompleted = AddressOf Me.OnGetDrugDosingRefDSOperationCompleted
            End If
            ' DrugGenId and AccountObj are packed in signature order. The reply reaches
            ' GetDrugDosingRefDSCompleted, not this sub.
            Me.InvokeAsync("GetDrugDosingRefDS", New Object() {DrugGenId, AccountObj}, Me.GetDrugDosingRefDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugDosingRefDSOperationCompleted(ByVal arg As Object)
            ' With no GetDrugDosingRefDSCompleted handler attached, a finished request has no
            ' visible effect.
            If (Not (Me.GetDrugDosingRefDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugDosingRefDSCompleted(Me, New GetDrugDosingRefDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugAllergyInterDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugAllergyInterDS(ByVal DrugId As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Sends an Integer DrugId and the account. Any allergy rows come back in the DataSet,
            ' and the service's own outcome comes back in StatusFlag and StatusMsg.
            Dim results() As Object = Me.Invoke("GetDrugAllergyInterDS", New Object() {DrugId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Reaching this line means the SOAP exchange itself succeeded. Success or failure
            ' reported by the service is carried separately in StatusFlag.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugAllergyInterDSAsync(ByVal DrugId As Integer, ByVal AccountObj As Account)
            ' Forwards to the four-argument overload with a Nothing user state.
            Me.GetDrugAllergyInterDSAsync(DrugId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugAllergyInterDSAsync(ByVal DrugId As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' Lazily binds the allergy completion callback, which is kept for all later async
            ' allergy requests on this proxy.
            If (Me.GetDrugAllergyInterDSOperationCompleted Is Nothing) Then
                Me.GetDrugAllergyInterDSOperationCompleted = AddressOf Me.OnGetDrugAllergyInterDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugAllergyInterDS", New Object() {DrugId, AccountObj}, Me.GetDrugAllergyInterDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugAllergyInterDSOperationCompleted(ByVal arg As Object)
            ' An allergy completion is reported only to attached handlers; otherwise its error, if
            ' any, is never surfaced.
            If (Not (Me.GetDrugAllergyInterDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugAllergyInterDSCompleted(Me, New GetDrugAllergyInterDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugDosingDataDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugDosingDataDS(ByVal DrugId As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Same layout as the other DataSet lookups. It takes a single Integer DrugId and no
            ' patient details; GetDrugDosingDataPerDS is the patient-specific form.
            Dim results() As Object = Me.Invoke("GetDrugDosingDataDS", New Object() {DrugId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugDosingDataDSAsync(ByVal DrugId As Integer, ByVal AccountObj As Account)
            ' Sends Nothing as the user state, so handlers get no per-call identifier.
            Me.GetDrugDosingDataDSAsync(DrugId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugDosingDataDSAsync(ByVal DrugId As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' Creates the dosing-data callback the first time it is needed.
            If (Me.GetDrugDosingDataDSOperationCompleted Is Nothing) Then
                Me.GetDrugDosingDataDSOperationCompleted = AddressOf Me.OnGetDrugDosingDataDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugDosingDataDS", New Object() {DrugId, AccountObj}, Me.GetDrugDosingDataDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugDosingDataDSOperationCompleted(ByVal arg As Object)
            ' Raises GetDrugDosingDataDSCompleted only when subscribed, passing along the raw
            ' reply, error and cancellation state.
            If (Not (Me.GetDrugDosingDataDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugDosingDataDSCompleted(Me, New GetDrugDosingDataDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugDosingDataPerDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugDosingDataPerDS(ByVal DrugId As Integer, ByVal PatientAgeInDays As Integer, ByVal PatientWeightinKG As Integer, ByVal PatientGenderCode As String, ByVal OptionalConditionId As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Six in-parameters go out in signature order: drug, age in days, weight in kilograms,
            ' gender code, condition id, then account. Age and weight are whole numbers. With
            ' Option Strict Off, a Double weight is converted implicitly using banker's rounding,
            ' so 12.5 is sent as 12 and 13.5 as 14. A two-year-old is about 730 days.
            Dim results() As Object = Me.Invoke("GetDrugDosingDataPerDS", New Object() {DrugId, PatientAgeInDays, PatientWeightinKG, PatientGenderCode, OptionalConditionId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Only the DataSet is returned. The patient values are not echoed back, so callers
            ' must keep them if they need to label the result.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugDosingDataPerDSAsync(ByVal DrugId As Integer, ByVal PatientAgeInDays As Integer, ByVal PatientWeightinKG As Integer, ByVal PatientGenderCode As String, ByVal OptionalConditionId As Integer, ByVal AccountObj As Account)
            ' Forwards all six patient arguments unchanged along with a Nothing user state.
            Me.GetDrugDosingDataPerDSAsync(DrugId, PatientAgeInDays, PatientWeightinKG, PatientGenderCode, OptionalConditionId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugDosingDataPerDSAsync(ByVal DrugId As Integer, ByVal PatientAgeInDays As Integer, ByVal PatientWeightinKG As Integer, ByVal PatientGenderCode As String, ByVal OptionalConditionId As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' This operation has its own callback field, separate from GetDrugDosingDataDS, so the
            ' two dosing lookups raise separate events.
            If (Me.GetDrugDosingDataPerDSOperationCompleted Is Nothing) Then
                Me.GetDrugDosingDataPerDSOperationCompleted = AddressOf Me.OnGetDrugDosingDataPerDSOperationCompleted
            End If
            ' The async request array must stay in the same order as the synchronous one; swapping
            ' age and weight would still compile because both are Integers.
            Me.InvokeAsync("GetDrugDosingDataPerDS", New Object() {DrugId, PatientAgeInDays, PatientWeightinKG, PatientGenderCode, OptionalConditionId, AccountObj}, Me.GetDrugDosingDataPerDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugDosingDataPerDSOperationCompleted(ByVal arg As Object)
            ' Only attached GetDrugDosingDataPerDSCompleted handlers ever see the patient-specific
            ' result.
            If (Not (Me.GetDrugDosingDataPerDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugDosingDataPerDSCompleted(Me, New GetDrugDosingDataPerDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugConditionInterDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugConditionInterDS(ByVal DrugId As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Sends one Integer DrugId. The conditions checked against it are not sent from here,
            ' so the service decides which conditions appear in the DataSet.
            Dim results() As Object = Me.Invoke("GetDrugConditionInterDS", New Object() {DrugId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' A reply without a result element gives Nothing here instead of an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugConditionInterDSAsync(ByVal DrugId As Integer, ByVal AccountObj As Account)
            ' Forwards with a Nothing user state.
            Me.GetDrugConditionInterDSAsync(DrugId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugConditionInterDSAsync(ByVal DrugId As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' Binds the condition-interaction callback once per proxy instance.
            If (Me.GetDrugConditionInterDSOperationCompleted Is Nothing) Then
                Me.GetDrugConditionInterDSOperationCompleted = AddressOf Me.OnGetDrugConditionInterDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugConditionInterDS", New Object() {DrugId, AccountObj}, Me.GetDrugConditionInterDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugConditionInterDSOperationCompleted(ByVal arg As Object)
            ' Without a GetDrugConditionInterDSCompleted subscriber, the completion is discarded.
            If (Not (Me.GetDrugConditionInterDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugConditionInterDSCompleted(Me, New GetDrugConditionInterDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugDrugInterDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugDrugInterDS(ByVal DrugId As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Only a single Integer DrugId goes into the request, not a list of drugs. The DataSet
            ' holds whatever interactions the service returns for that one id.
            Dim results() As Object = Me.Invoke("GetDrugDrugInterDS", New Object() {DrugId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The status outputs are set before this return, so they are valid whenever a DataSet
            ' is returned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugDrugInterDSAsync(ByVal DrugId As Integer, ByVal AccountObj As Account)
            ' Forwards with a Nothing user state, like the other convenience overloads.
            Me.GetDrugDrugInterDSAsync(DrugId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugDrugInterDSAsync(ByVal DrugId As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' Creates the drug-interaction callback lazily and keeps it on the instance.
            If (Me.GetDrugDrugInterDSOperationCompleted Is Nothing) Then
                Me.GetDrugDrugInterDSOperationCompleted = AddressOf Me.OnGetDrugDrugInterDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugDrugInterDS", New Object() {DrugId, AccountObj}, Me.GetDrugDrugInterDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugDrugInterDSOperationCompleted(ByVal arg As Object)
            ' Raises the event only when handlers exist, wrapping the raw results with the error,
            ' cancellation and user-state values.
            If (Not (Me.GetDrugDrugInterDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugDrugInterDSCompleted(Me, New GetDrugDrugInterDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugFoodInterDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugFoodInterDS(ByVal GenDrugId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Takes a String generic-drug id, as GetDrugDosingRefDS does, rather than the Integer
            ' DrugId used by the other interaction lookups.
            Dim results() As Object = Me.Invoke("GetDrugFoodInterDS", New Object() {GenDrugId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The food-interaction DataSet comes from results(0); indices 1 and 2 fill the status
            ' outputs above.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugFoodInterDSAsync(ByVal GenDrugId As String, ByVal AccountObj As Account)
            ' Sends a Nothing user state on the caller's behalf.
            Me.GetDrugFoodInterDSAsync(GenDrugId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugFoodInterDSAsync(ByVal GenDrugId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' Binds the food-interaction callback on first asynchronous use.
            If (Me.GetDrugFoodInterDSOperationCompleted Is Nothing) Then
                Me.GetDrugFoodInterDSOperationCompleted = AddressOf Me.OnGetDrugFoodInterDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugFoodInterDS", New Object() {GenDrugId, AccountObj}, Me.GetDrugFoodInterDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugFoodInterDSOperationCompleted(ByVal arg As Object)
            ' Skips the food-interaction completion when no handler is attached.
            If (Not (Me.GetDrugFoodInterDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugFoodInterDSCompleted(Me, New GetDrugFoodInterDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugDupTherClassDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugDupTherClassDS(ByVal DrugId As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Uses the same single Integer DrugId, account and two status outputs as the other
            ' interaction lookups.
            Dim results() As Object = Me.Invoke("GetDrugDupTherClassDS", New Object() {DrugId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugDupTherClassDSAsync(ByVal DrugId As Integer, ByVal AccountObj As Account)
            ' Forwards with a Nothing user state.
            Me.GetDrugDupTherClassDSAsync(DrugId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugDupTherClassDSAsync(ByVal DrugId As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' Creates the duplicate-therapy callback once and reuses it afterward.
            If (Me.GetDrugDupTherClassDSOperationCompleted Is Nothing) Then
                Me.GetDrugDupTherClassDSOperationCompleted = AddressOf Me.OnGetDrugDupTherClassDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugDupTherClassDS", New Object() {DrugId, AccountObj}, Me.GetDrugDupTherClassDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugDupTherClassDSOperationCompleted(ByVal arg As Object)
            ' Only subscribers to GetDrugDupTherClassDSCompleted receive the reply.
            If (Not (Me.GetDrugDupTherClassDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugDupTherClassDSCompleted(Me, New GetDrugDupTherClassDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugSideEffectsDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugSideEffectsDS(ByVal DrugId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Despite its name, DrugId is a String here, unlike the Integer DrugId of the
            ' interaction lookups. With Option Strict Off, an Integer argument converts to its
            ' decimal text.
            Dim results() As Object = Me.Invoke("GetDrugSideEffectsDS", New Object() {DrugId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugSideEffectsDSAsync(ByVal DrugId As String, ByVal AccountObj As Account)
            ' Forwards to the four-argument overload with a Nothing user state.
            Me.GetDrugSideEffectsDSAsync(DrugId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugSideEffectsDSAsync(ByVal DrugId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' Assigns the side-effects callback field to OnGetDrugSideEffectsDSOperationCompleted
            ' the first time an async side-effects request is made.
            If (Me.GetDrugSideEffectsDSOperationCompleted Is Nothing) Then
                Me.GetDrugSideEffectsDSOperationCompleted = AddressOf Me.OnGetDrugSideEffectsDSOperationCompleted
            End If
            ' Sends the string DrugId and the account in background, leaving completion handling
            ' to the callback bound above.
            Me.InvokeAsync("GetDrugSideEffectsDS", New Object() {DrugId, AccountObj}, Me.GetDrugSideEffectsDSOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
