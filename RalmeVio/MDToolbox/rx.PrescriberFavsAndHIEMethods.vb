' Client-side proxy methods that call a remote SOAP service for prescriber reports, favorite
' medications, patient vitals, and health-information-exchange registration, directory and message
' operations. Each synchronous method passes its inputs in declaration order to the base class
' Invoke. Invoke sends one wrapped, literal request and returns an object array: the return value
' comes first, then the output parameters. Each pair of asynchronous overloads works the same way:
' the short overload forwards to the one taking userState, which binds a completion delegate held
' in a per-operation field on first use and then starts InvokeAsync. When the call finishes, the
' matching private handler wraps the raw results in a typed event-args object. It raises the
' corresponding Completed event only when a handler is attached.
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
        Public Overloads Sub GetPrescriptionsByPrescriberAsync(ByVal PrescriberId As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByVal userState As Object)
            ' The completion delegate is created only on the first asynchronous call for this
            ' operation on this client instance. Later calls reuse the same delegate stored in the
            ' field.
            If (Me.GetPrescriptionsByPrescriberOperationCompleted Is Nothing) Then
                Me.GetPrescriptionsByPrescriberOperationCompleted = AddressOf Me.OnGetPrescriptionsByPrescriberOperationCompleted
            End If
            ' The argument array must follow the web method's parameter order, because the
            ' serializer maps values by position. Reordering the array would send values under the
            ' wrong element names. The base class tracks pending calls by userState, so two
            ' overlapping calls on one instance need distinct state objects.
            Me.InvokeAsync("GetPrescriptionsByPrescriber", New Object() {PrescriberId, StartDate, EndDate, AccountObj}, Me.GetPrescriptionsByPrescriberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This runs as the InvokeAsync callback, posted to the synchronization context captured
        ''' when the call started. In a forms application, for example, that is the UI thread.
        ''' </summary>
        Private Sub OnGetPrescriptionsByPrescriberOperationCompleted(ByVal arg As Object)
            ' The event backing field is Nothing when no handler is attached. In that case the
            ' result, including any error, is dropped without being raised.
            If (Not (Me.GetPrescriptionsByPrescriberCompletedEvent) Is Nothing) Then
                ' The parameter is typed Object because of the callback delegate signature.
                ' InvokeAsync hands its completion data here as InvokeCompletedEventArgs, which is
                ' why the cast is made.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied through unchanged. When the
                ' call failed or was cancelled, Error or Cancelled describes that and the results
                ' carry no usable values.
                RaiseEvent GetPrescriptionsByPrescriberCompleted(Me, New GetPrescriptionsByPrescriberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetRxPendingSummary", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRxPendingSummary(ByVal PrescriberId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Only the prescriber id and the account go on the wire. StatusFlag and StatusMsg are
            ' not in the request array, so whatever the caller put in them is never sent; they act
            ' purely as outputs.
            Dim results() As Object = Me.Invoke("GetRxPendingSummary", New Object() {PrescriberId, AccountObj})
            ' Invoke returns the return value first, then the output parameters in declaration
            ' order: results(0) is the DataSet, results(1) is StatusFlag and results(2) is
            ' StatusMsg. If Invoke throws, for example on a SOAP fault, these assignments never
            ' run and the caller's variables keep their previous values.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Casting Nothing to DataSet yields Nothing, so an empty result reaches the caller as
            ' Nothing rather than as an exception.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetRxPendingSummaryAsync(ByVal PrescriberId As String, ByVal AccountObj As Account)
            ' This overload passes Nothing as userState. Two such calls pending at the same time
            ' on one instance would share the same state, so use the longer overload with a
            ' distinct object to run several calls at once.
            Me.GetRxPendingSummaryAsync(PrescriberId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetRxPendingSummaryAsync(ByVal PrescriberId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' Each web method has its own delegate field and handler. Binding this one has no
            ' effect on the completion path of any other operation.
            If (Me.GetRxPendingSummaryOperationCompleted Is Nothing) Then
                Me.GetRxPendingSummaryOperationCompleted = AddressOf Me.OnGetRxPendingSummaryOperationCompleted
            End If
            ' Only the two inputs are sent here. The StatusFlag and StatusMsg outputs come back
            ' later inside the Results array of the completion event args, not through ByRef
            ' variables.
            Me.InvokeAsync("GetRxPendingSummary", New Object() {PrescriberId, AccountObj}, Me.GetRxPendingSummaryOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRxPendingSummaryOperationCompleted(ByVal arg As Object)
            ' The Results array handed on below has the same three-slot layout as the synchronous
            ' call: the DataSet, then StatusFlag, then StatusMsg.
            If (Not (Me.GetRxPendingSummaryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRxPendingSummaryCompleted(Me, New GetRxPendingSummaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPrescriptionRouteHistory", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPrescriptionRouteHistory(ByVal PrescriberId As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal TransType As String, ByVal TransStatus As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Six inputs are sent in exactly this order, with the account last as in every other
            ' call. TransType and TransStatus are plain strings passed as given; their meaning is
            ' decided by the service.
            Dim results() As Object = Me.Invoke("GetPrescriptionRouteHistory", New Object() {PrescriberId, StartDate, EndDate, TransType, TransStatus, AccountObj})
            ' The layout matches the other report calls: results(0) is the DataSet, and results(1)
            ' and results(2) are the status outputs.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPrescriptionRouteHistoryAsync(ByVal PrescriberId As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal TransType As String, ByVal TransStatus As String, ByVal AccountObj As Account)
            ' The forwarded call adds Nothing as the seventh argument, which becomes the userState
            ' for the pending operation.
            Me.GetPrescriptionRouteHistoryAsync(PrescriberId, StartDate, EndDate, TransType, TransStatus, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPrescriptionRouteHistoryAsync(ByVal PrescriberId As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal TransType As String, ByVal TransStatus As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPrescriptionRouteHistoryOperationCompleted Is Nothing) Then
                Me.GetPrescriptionRouteHistoryOperationCompleted = AddressOf Me.OnGetPrescriptionRouteHistoryOperationCompleted
            End If
            ' The date range is passed exactly as given, with no ordering check on this side.
            ' Whether an inverted range is accepted is up to the service.
            Me.InvokeAsync("GetPrescriptionRouteHistory", New Object() {PrescriberId, StartDate, EndDate, TransType, TransStatus, AccountObj}, Me.GetPrescriptionRouteHistoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPrescriptionRouteHistoryOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPrescriptionRouteHistoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is the object given to the longer Async overload. It lets one handler
                ' tell apart several concurrent route-history requests.
                RaiseEvent GetPrescriptionRouteHistoryCompleted(Me, New GetPrescriptionRouteHistoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetMUData", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMUData(ByVal PrescriberId As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' GetMUData sends the same four-value shape as GetPrescriptionsByPrescriber:
            ' prescriber id, start date, end date, account. Only the SOAP action differs.
            Dim results() As Object = Me.Invoke("GetMUData", New Object() {PrescriberId, StartDate, EndDate, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' When StatusFlag signals a problem, the DataSet in results(0) is still returned to
            ' the caller. Interpreting the status alongside the data is left to the caller.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetMUDataAsync(ByVal PrescriberId As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account)
            ' This overload passes Nothing as the userState, as the other short async overloads
            ' do.
            Me.GetMUDataAsync(PrescriberId, StartDate, EndDate, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetMUDataAsync(ByVal PrescriberId As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetMUDataOperationCompleted Is Nothing) Then
                Me.GetMUDataOperationCompleted = AddressOf Me.OnGetMUDataOperationCompleted
            End If
            ' The four inputs match the synchronous GetMUData call. Results later carry the
            ' DataSet and both status values in the usual order.
            Me.InvokeAsync("GetMUData", New Object() {PrescriberId, StartDate, EndDate, AccountObj}, Me.GetMUDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMUDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMUDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is True when the pending call was stopped through the base class
                ' CancelAsync using this call's userState.
                RaiseEvent GetMUDataCompleted(Me, New GetMUDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/UpdateDataPatientVitals", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDataPatientVitals(ByVal PatientId As String, ByVal PatientVitals() As VitalRecord, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' The patient id and the whole VitalRecord array travel in one request, serialized by
            ' the XML serializer. There is no per-record call, so all vitals for the patient go or
            ' fail together at the transport level.
            Dim results() As Object = Me.Invoke("UpdateDataPatientVitals", New Object() {PatientId, PatientVitals, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Unlike the report calls, the return value in results(0) is a String. Slots 1 and 2
            ' still hold StatusFlag and StatusMsg.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateDataPatientVitalsAsync(ByVal PatientId As String, ByVal PatientVitals() As VitalRecord, ByVal AccountObj As Account)
            ' The array reference is handed on as is. Changing the array before the request is
            ' serialized would change what gets sent.
            Me.UpdateDataPatientVitalsAsync(PatientId, PatientVitals, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateDataPatientVitalsAsync(ByVal PatientId As String, ByVal PatientVitals() As VitalRecord, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.UpdateDataPatientVitalsOperationCompleted Is Nothing) Then
                Me.UpdateDataPatientVitalsOperationCompleted = AddressOf Me.OnUpdateDataPatientVitalsOperationCompleted
            End If
            ' The request array holds three inputs, the same as the synchronous
            ' UpdateDataPatientVitals call.
            Me.InvokeAsync("UpdateDataPatientVitals", New Object() {PatientId, PatientVitals, AccountObj}, Me.UpdateDataPatientVitalsOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDataPatientVitalsOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateDataPatientVitalsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the String result and the two status values from the Results array
                ' wrapped in the event args.
                RaiseEvent UpdateDataPatientVitalsCompleted(Me, New UpdateDataPatientVitalsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/UpdatePrescriberFavs", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePrescriberFavs(ByVal Favs() As MedicationRecord, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As Integer
            ' Only the favorites array and the account are sent. There is no separate prescriber
            ' id argument here, unlike the report calls.
            Dim results() As Object = Me.Invoke("UpdatePrescriberFavs", New Object() {Favs, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The CType call unboxes results(0) to an Integer. In Visual Basic, a Nothing value
            ' would convert to 0 rather than throw.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdatePrescriberFavsAsync(ByVal Favs() As MedicationRecord, ByVal AccountObj As Account)
            ' This overload takes the same inputs as the synchronous UpdatePrescriberFavs call and
            ' supplies Nothing as the state.
            Me.UpdatePrescriberFavsAsync(Favs, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdatePrescriberFavsAsync(ByVal Favs() As MedicationRecord, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.UpdatePrescriberFavsOperationCompleted Is Nothing) Then
                Me.UpdatePrescriberFavsOperationCompleted = AddressOf Me.OnUpdatePrescriberFavsOperationCompleted
            End If
            ' The favorites array and the account are sent in the same order as the synchronous
            ' call.
            Me.InvokeAsync("UpdatePrescriberFavs", New Object() {Favs, AccountObj}, Me.UpdatePrescriberFavsOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdatePrescriberFavsOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdatePrescriberFavsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args receive the raw Results array; slot 0 holds the Integer result
                ' when the call succeeded.
                RaiseEvent UpdatePrescriberFavsCompleted(Me, New UpdatePrescriberFavsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/UpdatePrescriberFavRetIds", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePrescriberFavRetIds(ByVal Favs() As MedicationRecord, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As Integer()
            ' The request is the same as UpdatePrescriberFavs, but it targets a different SOAP
            ' action and its reply is an Integer array instead of a single Integer.
            Dim results() As Object = Me.Invoke("UpdatePrescriberFavRetIds", New Object() {Favs, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Casting to Integer() is a reference conversion, so the deserialized array itself is
            ' returned and is not copied.
            Return CType(results(0),Integer())
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdatePrescriberFavRetIdsAsync(ByVal Favs() As MedicationRecord, ByVal AccountObj As Account)
            ' This overload forwards with Nothing as the state, the same as the single-integer
            ' variant.
            Me.UpdatePrescriberFavRetIdsAsync(Favs, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdatePrescriberFavRetIdsAsync(ByVal Favs() As MedicationRecord, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.UpdatePrescriberFavRetIdsOperationCompleted Is Nothing) Then
                Me.UpdatePrescriberFavRetIdsOperationCompleted = AddressOf Me.OnUpdatePrescriberFavRetIdsOperationCompleted
            End If
            ' This operation has its own completion field, separate from UpdatePrescriberFavs.
            ' Both operations can therefore be pending at once, provided their userState values
            ' differ.
            Me.InvokeAsync("UpdatePrescriberFavRetIds", New Object() {Favs, AccountObj}, Me.UpdatePrescriberFavRetIdsOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdatePrescriberFavRetIdsOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdatePrescriberFavRetIdsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results(0) in the event args is the Integer array, alongside the two status
                ' values.
                RaiseEvent UpdatePrescriberFavRetIdsCompleted(Me, New UpdatePrescriberFavRetIdsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/HIERegisterOrganization", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HIERegisterOrganization(ByVal OrganizationObj As Organization, ByVal HIEServiceLevel As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' HIEServiceLevel is an Integer passed through unchanged; its meaning is defined by
            ' the service. The order is organization, service level, account.
            Dim results() As Object = Me.Invoke("HIERegisterOrganization", New Object() {OrganizationObj, HIEServiceLevel, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The String returned in results(0) is whatever the service sends back. StatusFlag and
            ' StatusMsg were already written to the caller's variables before the return.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HIERegisterOrganizationAsync(ByVal OrganizationObj As Organization, ByVal HIEServiceLevel As Integer, ByVal AccountObj As Account)
            ' This overload passes Nothing as the state, like the other short overloads.
            Me.HIERegisterOrganizationAsync(OrganizationObj, HIEServiceLevel, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HIERegisterOrganizationAsync(ByVal OrganizationObj As Organization, ByVal HIEServiceLevel As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.HIERegisterOrganizationOperationCompleted Is Nothing) Then
                Me.HIERegisterOrganizationOperationCompleted = AddressOf Me.OnHIERegisterOrganizationOperationCompleted
            End If
            ' The three inputs are sent in the same order as the synchronous registration call.
            Me.InvokeAsync("HIERegisterOrganization", New Object() {OrganizationObj, HIEServiceLevel, AccountObj}, Me.HIERegisterOrganizationOperationCompleted, userState)
        End Sub
        
        Private Sub OnHIERegisterOrganizationOperationCompleted(ByVal arg As Object)
            If (Not (Me.HIERegisterOrganizationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler passes the String result and both status values through Results to
                ' subscribers.
                RaiseEvent HIERegisterOrganizationCompleted(Me, New HIERegisterOrganizationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/HIERegisterProvider", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HIERegisterProvider(ByVal ProviderObj As Prescriber, ByVal RegDirectMailUserName As String, ByVal RegisterForRx As SurescriptsServices, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' The provider, the mail user name, the SurescriptsServices value and the account are
            ' sent in this order. The enum value is serialized by name through the XML serializer.
            Dim results() As Object = Me.Invoke("HIERegisterProvider", New Object() {ProviderObj, RegDirectMailUserName, RegisterForRx, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The layout is the same as for organization registration: the String result is in
            ' results(0), with the status outputs in slots 1 and 2.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HIERegisterProviderAsync(ByVal ProviderObj As Prescriber, ByVal RegDirectMailUserName As String, ByVal RegisterForRx As SurescriptsServices, ByVal AccountObj As Account)
            ' This overload forwards all four inputs and adds Nothing as the state.
            Me.HIERegisterProviderAsync(ProviderObj, RegDirectMailUserName, RegisterForRx, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HIERegisterProviderAsync(ByVal ProviderObj As Prescriber, ByVal RegDirectMailUserName As String, ByVal RegisterForRx As SurescriptsServices, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.HIERegisterProviderOperationCompleted Is Nothing) Then
                Me.HIERegisterProviderOperationCompleted = AddressOf Me.OnHIERegisterProviderOperationCompleted
            End If
            ' The argument order must stay identical to the synchronous HIERegisterProvider call,
            ' because the service reads elements by the names the serializer assigns by position.
            Me.InvokeAsync("HIERegisterProvider", New Object() {ProviderObj, RegDirectMailUserName, RegisterForRx, AccountObj}, Me.HIERegisterProviderOperationCompleted, userState)
        End Sub
        
        Private Sub OnHIERegisterProviderOperationCompleted(ByVal arg As Object)
            If (Not (Me.HIERegisterProviderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers receive the String result and the status values through the usual
                ' Results array.
                RaiseEvent HIERegisterProviderCompleted(Me, New HIERegisterProviderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/HIEGetDirectoryDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HIEGetDirectoryDS(ByVal SearchOrgFields As Organization, ByVal IncludeProviders As Boolean, ByVal IncludeOrganizations As Boolean, ByVal IncludePharmacies As Boolean, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' SearchOrgFields is an Organization sent as the search input. It is followed by three
            ' Boolean flags in the order providers, organizations, pharmacies; swapping two of
            ' them changes the query without any error.
            Dim results() As Object = Me.Invoke("HIEGetDirectoryDS", New Object() {SearchOrgFields, IncludeProviders, IncludeOrganizations, IncludePharmacies, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The directory comes back as a DataSet in results(0), with the status outputs in
            ' results(1) and results(2).
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HIEGetDirectoryDSAsync(ByVal SearchOrgFields As Organization, ByVal IncludeProviders As Boolean, ByVal IncludeOrganizations As Boolean, ByVal IncludePharmacies As Boolean, ByVal AccountObj As Account)
            ' This overload forwards the same five inputs and adds Nothing as the state.
            Me.HIEGetDirectoryDSAsync(SearchOrgFields, IncludeProviders, IncludeOrganizations, IncludePharmacies, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HIEGetDirectoryDSAsync(ByVal SearchOrgFields As Organization, ByVal IncludeProviders As Boolean, ByVal IncludeOrganizations As Boolean, ByVal IncludePharmacies As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.HIEGetDirectoryDSOperationCompleted Is Nothing) Then
                Me.HIEGetDirectoryDSOperationCompleted = AddressOf Me.OnHIEGetDirectoryDSOperationCompleted
            End If
            ' The five inputs are sent in the same order as the synchronous directory query.
            Me.InvokeAsync("HIEGetDirectoryDS", New Object() {SearchOrgFields, IncludeProviders, IncludeOrganizations, IncludePharmacies, AccountObj}, Me.HIEGetDirectoryDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnHIEGetDirectoryDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.HIEGetDirectoryDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results in the event args hold the DataSet, then StatusFlag, then StatusMsg.
                RaiseEvent HIEGetDirectoryDSCompleted(Me, New HIEGetDirectoryDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/HIEGetDirectoryObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HIEGetDirectoryObj(ByVal SearchOrgFields As Organization, ByVal IncludeProviders As Boolean, ByVal IncludeOrganizations As Boolean, ByVal IncludePharmacies As Boolean, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As Organization()
            ' HIEGetDirectoryObj sends exactly the same five values as HIEGetDirectoryDS. Only the
            ' SOAP action and the result type differ.
            Dim results() As Object = Me.Invoke("HIEGetDirectoryObj", New Object() {SearchOrgFields, IncludeProviders, IncludeOrganizations, IncludePharmacies, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The result is an Organization array rather than a DataSet. The cast is a reference
            ' conversion of the deserialized array.
            Return CType(results(0),Organization())
        End Function
        
        '''<remarks/>
        Public Overloads Sub HIEGetDirectoryObjAsync(ByVal SearchOrgFields As Organization, ByVal IncludeProviders As Boolean, ByVal IncludeOrganizations As Boolean, ByVal IncludePharmacies As Boolean, ByVal AccountObj As Account)
            ' This overload forwards with Nothing as the state. Its completion field is separate
            ' from the DataSet variant, so both queries can be pending at once.
            Me.HIEGetDirectoryObjAsync(SearchOrgFields, IncludeProviders, IncludeOrganizations, IncludePharmacies, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HIEGetDirectoryObjAsync(ByVal SearchOrgFields As Organization, ByVal IncludeProviders As Boolean, ByVal IncludeOrganizations As Boolean, ByVal IncludePharmacies As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.HIEGetDirectoryObjOperationCompleted Is Nothing) Then
                Me.HIEGetDirectoryObjOperationCompleted = AddressOf Me.OnHIEGetDirectoryObjOperationCompleted
            End If
            ' The request array is identical to the one used by HIEGetDirectoryDSAsync.
            Me.InvokeAsync("HIEGetDirectoryObj", New Object() {SearchOrgFields, IncludeProviders, IncludeOrganizations, IncludePharmacies, AccountObj}, Me.HIEGetDirectoryObjOperationCompleted, userState)
        End Sub
        
        Private Sub OnHIEGetDirectoryObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.HIEGetDirectoryObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers find the Organization array in Results slot 0.
                RaiseEvent HIEGetDirectoryObjCompleted(Me, New HIEGetDirectoryObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/HIEGetMessagesDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HIEGetMessagesDS(ByVal DirectAddress As String, ByVal InboxOrOutbox As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' InboxOrOutbox is an Integer passed as is, and its accepted values are decided by the
            ' service. DirectAddress, then that Integer, then the two dates and the account are
            ' sent in this order.
            Dim results() As Object = Me.Invoke("HIEGetMessagesDS", New Object() {DirectAddress, InboxOrOutbox, StartDate, EndDate, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The messages come back as a DataSet in results(0), with StatusFlag and StatusMsg in
            ' the next two slots.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HIEGetMessagesDSAsync(ByVal DirectAddress As String, ByVal InboxOrOutbox As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account)
            ' This overload forwards all five inputs and adds Nothing as the state.
            Me.HIEGetMessagesDSAsync(DirectAddress, InboxOrOutbox, StartDate, EndDate, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HIEGetMessagesDSAsync(ByVal DirectAddress As String, ByVal InboxOrOutbox As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.HIEGetMessagesDSOperationCompleted Is Nothing) Then
                Me.HIEGetMessagesDSOperationCompleted = AddressOf Me.OnHIEGetMessagesDSOperationCompleted
            End If
            ' The five inputs are sent in the same order as the synchronous message query.
            Me.InvokeAsync("HIEGetMessagesDS", New Object() {DirectAddress, InboxOrOutbox, StartDate, EndDate, AccountObj}, Me.HIEGetMessagesDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnHIEGetMessagesDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.HIEGetMessagesDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler passes the message DataSet and both status values on through
                ' Results.
                RaiseEvent HIEGetMessagesDSCompleted(Me, New HIEGetMessagesDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/HIEUpdateMsgStatus", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HIEUpdateMsgStatus(ByVal MessageId As Integer, ByVal Complete As Boolean, ByVal AccountObj As Account, ByRef StatusMsg As String) As <System.Xml.Serialization.XmlElementAttribute("StatusFlag")> Status
            ' This call has a single output parameter, and the status is the return value itself.
            ' The attribute on the return type maps it to the StatusFlag element, so the array
            ' layout differs from every other method here.
            Dim results() As Object = Me.Invoke("HIEUpdateMsgStatus", New Object() {MessageId, Complete, AccountObj})
            ' Here results(1) is StatusMsg, not StatusFlag as in the other methods. Copying their
            ' index pattern would try to cast the String to Status.
            StatusMsg = CType(results(1),String)
            ' results(0) holds the Status, so the caller receives the status flag as the function
            ' result rather than through a ByRef variable.
            Return CType(results(0),Status)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HIEUpdateMsgStatusAsync(ByVal MessageId As Integer, ByVal Complete As Boolean, ByVal AccountObj As Account)
            ' This overload forwards the message id, the completion flag and the account, and adds
            ' Nothing as the state.
            Me.HIEUpdateMsgStatusAsync(MessageId, Complete, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HIEUpdateMsgStatusAsync(ByVal MessageId As Integer, ByVal Complete As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.HIEUpdateMsgStatusOperationCompleted Is Nothing) Then
                Me.HIEUpdateMsgStatusOperationCompleted = AddressOf Me.OnHIEUpdateMsgStatusOperationCompleted
            End If
            ' The request holds three inputs: message id, completion flag and account. The
            ' completion Results for this operation have only two slots, the Status at index 0 and
            ' StatusMsg at index 1.
            Me.InvokeAsync("HIEUpdateMsgStatus", New Object() {MessageId, Complete, AccountObj}, Me.HIEUpdateMsgStatusOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
