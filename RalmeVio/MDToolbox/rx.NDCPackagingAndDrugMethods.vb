' Exposes drug lookup operations of a remote SOAP web service as methods of a client proxy class,
' and most of them come in a blocking form and an event-based asynchronous form. The blocking form
' passes the operation name and an ordered argument array to the inherited Invoke. It then splits
' the returned object array into the DataSet result and two status outputs. The asynchronous form
' caches a completion callback in a per-operation field and starts the call through InvokeAsync.
' When the reply arrives, that callback raises a Completed event carrying the raw results, any
' error, the cancel flag and the caller's state.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox
    
    Partial Public Class rx
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Runs when an asynchronous GetDrugSideEffectsDS call finishes. The completion data
        ''' arrives boxed as Object, so it is cast back to InvokeCompletedEventArgs before its
        ''' fields are copied into the typed event arguments.
        ''' </summary>
        Private Sub OnGetDrugSideEffectsDSOperationCompleted(ByVal arg As Object)
            ' GetDrugSideEffectsDSCompletedEvent is the backing delegate that Visual Basic
            ' generates for the GetDrugSideEffectsDSCompleted event. It stays Nothing while no
            ' handler is attached, so this test skips building event arguments that nobody would
            ' receive.
            If (Not (Me.GetDrugSideEffectsDSCompletedEvent) Is Nothing) Then
                ' The cast throws InvalidCastException if something other than
                ' InvokeCompletedEventArgs is passed in, so this method is only meant to be handed
                ' to InvokeAsync as its callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState pass through unchanged, so a handler can tell a
                ' failed or cancelled call from a finished one. Results is the same kind of reply
                ' array that the blocking call unpacks.
                RaiseEvent GetDrugSideEffectsDSCompleted(Me, New GetDrugSideEffectsDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugIdListbyDupTherClassDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugIdListbyDupTherClassDS(ByVal DupTherClassId As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Invoke finds the method on this class whose name matches the string, and reads its
            ' SOAP attribute for the action and namespaces. It serializes the array in the order
            ' of that method's input parameters and blocks until the reply arrives. Only the two
            ' inputs are listed, because StatusFlag and StatusMsg come back in the reply. For
            ' example, DupTherClassId 5 sends {5, AccountObj}. A SOAP fault surfaces as an
            ' exception here, before either status output is assigned.
            Dim results() As Object = Me.Invoke("GetDrugIdListbyDupTherClassDS", New Object() {DupTherClassId, AccountObj})
            ' Invoke returns the method's return value first and the ByRef outputs after it, in
            ' declaration order. So index 1 is StatusFlag and index 2 is StatusMsg. Reordering the
            ' ByRef parameters without changing these indexes would swap the casts and fail at run
            ' time.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The status outputs are assigned before this return, so a caller still gets
            ' StatusFlag and StatusMsg when the service sends back an empty DataSet or none at
            ' all. In that case CType of Nothing yields Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugIdListbyDupTherClassDSAsync(ByVal DupTherClassId As Integer, ByVal AccountObj As Account)
            ' Forwards with Nothing as userState, so event handlers cannot tell apart several
            ' outstanding calls made through this overload by their state.
            Me.GetDrugIdListbyDupTherClassDSAsync(DupTherClassId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugIdListbyDupTherClassDSAsync(ByVal DupTherClassId As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' The completion delegate is created on first use and kept in this field. Later calls
            ' reuse that one SendOrPostCallback instead of allocating a new one each time.
            If (Me.GetDrugIdListbyDupTherClassDSOperationCompleted Is Nothing) Then
                Me.GetDrugIdListbyDupTherClassDSOperationCompleted = AddressOf Me.OnGetDrugIdListbyDupTherClassDSOperationCompleted
            End If
            ' InvokeAsync returns at once, and the reply is delivered later through the cached
            ' callback, with userState handed back in the event arguments. The operation name must
            ' match the blocking method so the same SOAP attribute and parameter order drive
            ' serialization.
            Me.InvokeAsync("GetDrugIdListbyDupTherClassDS", New Object() {DupTherClassId, AccountObj}, Me.GetDrugIdListbyDupTherClassDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetDrugIdListbyDupTherClassDS. It converts the framework's
        ''' generic completion data into the operation's own event arguments.
        ''' </summary>
        Private Sub OnGetDrugIdListbyDupTherClassDSOperationCompleted(ByVal arg As Object)
            ' Testing the generated event field avoids allocating event arguments when no
            ' subscriber is listening.
            If (Not (Me.GetDrugIdListbyDupTherClassDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The full Results array is handed over rather than unpacked here, so the DataSet,
                ' status and message stay at indexes 0, 1 and 2 as in the blocking call.
                RaiseEvent GetDrugIdListbyDupTherClassDSCompleted(Me, New GetDrugIdListbyDupTherClassDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugGenListbyDupTherClassDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugGenListbyDupTherClassDS(ByVal DupTherClassId As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Same request shape as the Id list call, one Integer followed by the account. Only
            ' the operation name differs, and that string selects both the SOAP action and the
            ' attributed method whose metadata is used.
            Dim results() As Object = Me.Invoke("GetDrugGenListbyDupTherClassDS", New Object() {DupTherClassId, AccountObj})
            ' Outputs follow the return value in the reply. The flag is therefore always read from
            ' index 1 and the message from index 2, matching the order of the ByRef parameters.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Returned last, after both ByRef outputs have been filled, so the caller's variables
            ' hold this call's status even when the DataSet is Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugGenListbyDupTherClassDSAsync(ByVal DupTherClassId As Integer, ByVal AccountObj As Account)
            ' Convenience overload with no userState. Completion is still reported, but the
            ' event's UserState will be Nothing.
            Me.GetDrugGenListbyDupTherClassDSAsync(DupTherClassId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugGenListbyDupTherClassDSAsync(ByVal DupTherClassId As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' Lazy initialisation of the cached callback. Without it, InvokeAsync would get a
            ' Nothing callback and no Completed event would ever be raised for this operation.
            If (Me.GetDrugGenListbyDupTherClassDSOperationCompleted Is Nothing) Then
                Me.GetDrugGenListbyDupTherClassDSOperationCompleted = AddressOf Me.OnGetDrugGenListbyDupTherClassDSOperationCompleted
            End If
            ' The input array mirrors the blocking method's parameters, DupTherClassId then
            ' AccountObj. A mismatch would serialize the values under the wrong element names.
            Me.InvokeAsync("GetDrugGenListbyDupTherClassDS", New Object() {DupTherClassId, AccountObj}, Me.GetDrugGenListbyDupTherClassDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetDrugGenListbyDupTherClassDS. It raises the typed Completed event only
        ''' when a handler is attached.
        ''' </summary>
        Private Sub OnGetDrugGenListbyDupTherClassDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDrugGenListbyDupTherClassDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Error and Cancelled through, so a failed call reaches the handler as
                ' event data instead of an exception thrown on this path.
                RaiseEvent GetDrugGenListbyDupTherClassDSCompleted(Me, New GetDrugGenListbyDupTherClassDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetVaccineNDCPackagingDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVaccineNDCPackagingDS(ByVal SearchName As String, ByVal OptionalMVX As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Three inputs in the order SearchName, OptionalMVX, AccountObj. OptionalMVX gets no
            ' default here, so whatever the caller supplies, Nothing included, goes straight to
            ' the serializer.
            Dim results() As Object = Me.Invoke("GetVaccineNDCPackagingDS", New Object() {SearchName, OptionalMVX, AccountObj})
            ' Index 1 of the reply is the first ByRef output, StatusFlag.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Index 0 of the reply is the method's return value, cast to DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetVaccineNDCPackagingDSAsync(ByVal SearchName As String, ByVal OptionalMVX As String, ByVal AccountObj As Account)
            ' Delegates to the four-argument overload with Nothing as the state object.
            Me.GetVaccineNDCPackagingDSAsync(SearchName, OptionalMVX, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetVaccineNDCPackagingDSAsync(ByVal SearchName As String, ByVal OptionalMVX As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback field is filled only once per proxy instance, and later asynchronous
            ' calls for this operation reuse it.
            If (Me.GetVaccineNDCPackagingDSOperationCompleted Is Nothing) Then
                Me.GetVaccineNDCPackagingDSOperationCompleted = AddressOf Me.OnGetVaccineNDCPackagingDSOperationCompleted
            End If
            ' Sends the same three values in the same order as the blocking
            ' GetVaccineNDCPackagingDS. The reply comes back through
            ' OnGetVaccineNDCPackagingDSOperationCompleted.
            Me.InvokeAsync("GetVaccineNDCPackagingDS", New Object() {SearchName, OptionalMVX, AccountObj}, Me.GetVaccineNDCPackagingDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the vaccine packaging search. It turns the generic completion
        ''' data into GetVaccineNDCPackagingDSCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetVaccineNDCPackagingDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetVaccineNDCPackagingDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is whatever the caller passed to the four-argument overload, or
                ' Nothing when the three-argument overload was used.
                RaiseEvent GetVaccineNDCPackagingDSCompleted(Me, New GetVaccineNDCPackagingDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugNDCPackagingDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugNDCPackagingDS(ByVal DrugProductId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' DrugProductId is typed as String here, while the summary-by-unique-id call further
            ' down takes an Integer, so the two requests are not interchangeable.
            Dim results() As Object = Me.Invoke("GetDrugNDCPackagingDS", New Object() {DrugProductId, AccountObj})
            ' Status and message are read from fixed positions 1 and 2 of the reply array.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The packaging rows come back as one DataSet, and its tables are whatever the service
            ' returns.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugNDCPackagingDSAsync(ByVal DrugProductId As String, ByVal AccountObj As Account)
            ' No-state overload that forwards to the version taking userState.
            Me.GetDrugNDCPackagingDSAsync(DrugProductId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugNDCPackagingDSAsync(ByVal DrugProductId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' Creates the SendOrPostCallback for this operation only if an earlier asynchronous
            ' call has not already done so.
            If (Me.GetDrugNDCPackagingDSOperationCompleted Is Nothing) Then
                Me.GetDrugNDCPackagingDSOperationCompleted = AddressOf Me.OnGetDrugNDCPackagingDSOperationCompleted
            End If
            ' The reply is routed to OnGetDrugNDCPackagingDSOperationCompleted, which raises
            ' GetDrugNDCPackagingDSCompleted.
            Me.InvokeAsync("GetDrugNDCPackagingDS", New Object() {DrugProductId, AccountObj}, Me.GetDrugNDCPackagingDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the packaging lookup. It does nothing when no handler is subscribed.
        ''' </summary>
        Private Sub OnGetDrugNDCPackagingDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDrugNDCPackagingDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw results together with error, cancel flag and state in
                ' GetDrugNDCPackagingDSCompletedEventArgs.
                RaiseEvent GetDrugNDCPackagingDSCompleted(Me, New GetDrugNDCPackagingDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugNDCPackagingSummaryDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugNDCPackagingSummaryDS(ByVal DrugProductId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Takes the same inputs as GetDrugNDCPackagingDS, DrugProductId then AccountObj. Only
            ' the operation name, and with it the SOAP action, differs.
            Dim results() As Object = Me.Invoke("GetDrugNDCPackagingSummaryDS", New Object() {DrugProductId, AccountObj})
            ' The reply layout is the same as in the other operations here: return value, then
            ' StatusFlag, then StatusMsg.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugNDCPackagingSummaryDSAsync(ByVal DrugProductId As String, ByVal AccountObj As Account)
            ' Forwards with Nothing, so the summary's Completed event carries no caller state.
            Me.GetDrugNDCPackagingSummaryDSAsync(DrugProductId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugNDCPackagingSummaryDSAsync(ByVal DrugProductId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' Lazy creation of the summary callback delegate, kept separate from the detail
            ' packaging callback field.
            If (Me.GetDrugNDCPackagingSummaryDSOperationCompleted Is Nothing) Then
                Me.GetDrugNDCPackagingSummaryDSOperationCompleted = AddressOf Me.OnGetDrugNDCPackagingSummaryDSOperationCompleted
            End If
            ' The summary request goes out without blocking, and the result arrives through the
            ' callback cached above.
            Me.InvokeAsync("GetDrugNDCPackagingSummaryDS", New Object() {DrugProductId, AccountObj}, Me.GetDrugNDCPackagingSummaryDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the packaging summary call. It only builds event arguments when
        ''' GetDrugNDCPackagingSummaryDSCompleted has a subscriber.
        ''' </summary>
        Private Sub OnGetDrugNDCPackagingSummaryDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDrugNDCPackagingSummaryDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugNDCPackagingSummaryDSCompleted(Me, New GetDrugNDCPackagingSummaryDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugNDCPackagingSummaryByUnqIdDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugNDCPackagingSummaryByUnqIdDS(ByVal DrugUnqId As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Identifies the drug by an Integer DrugUnqId instead of a string product id. For
            ' example, DrugUnqId 42 sends {42, AccountObj}.
            Dim results() As Object = Me.Invoke("GetDrugNDCPackagingSummaryByUnqIdDS", New Object() {DrugUnqId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Cast of the return value at index 0. It yields Nothing when the reply carries no
            ' DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugNDCPackagingSummaryByUnqIdDSAsync(ByVal DrugUnqId As Integer, ByVal AccountObj As Account)
            ' Overload without userState, which calls the state-taking overload with Nothing.
            Me.GetDrugNDCPackagingSummaryByUnqIdDSAsync(DrugUnqId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugNDCPackagingSummaryByUnqIdDSAsync(ByVal DrugUnqId As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' Sets the callback only once, so repeated asynchronous calls on the same proxy share
            ' one delegate.
            If (Me.GetDrugNDCPackagingSummaryByUnqIdDSOperationCompleted Is Nothing) Then
                Me.GetDrugNDCPackagingSummaryByUnqIdDSOperationCompleted = AddressOf Me.OnGetDrugNDCPackagingSummaryByUnqIdDSOperationCompleted
            End If
            ' The Integer id is boxed into the argument array in the same position as in the
            ' blocking call.
            Me.InvokeAsync("GetDrugNDCPackagingSummaryByUnqIdDS", New Object() {DrugUnqId, AccountObj}, Me.GetDrugNDCPackagingSummaryByUnqIdDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the summary-by-unique-id call. It raises
        ''' GetDrugNDCPackagingSummaryByUnqIdDSCompleted with the completion data.
        ''' </summary>
        Private Sub OnGetDrugNDCPackagingSummaryByUnqIdDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDrugNDCPackagingSummaryByUnqIdDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugNDCPackagingSummaryByUnqIdDSCompleted(Me, New GetDrugNDCPackagingSummaryByUnqIdDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugDS(ByVal DrugId As String, ByVal DrugProductId As Integer, ByVal UnqProductId As Integer, ByVal RxNorm_CUI As String, ByVal ActiveOnly As Boolean, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Six inputs, in the order DrugId, DrugProductId, UnqProductId, RxNorm_CUI,
            ' ActiveOnly, AccountObj. For example, ("D1", 7, 0, Nothing, True, acct) is sent as
            ' that six-element array. No argument is checked or combined locally, and the service
            ' decides which identifiers are used.
            Dim results() As Object = Me.Invoke("GetDrugDS", New Object() {DrugId, DrugProductId, UnqProductId, RxNorm_CUI, ActiveOnly, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' StatusFlag and StatusMsg are already set when this DataSet is returned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugDSAsync(ByVal DrugId As String, ByVal DrugProductId As Integer, ByVal UnqProductId As Integer, ByVal RxNorm_CUI As String, ByVal ActiveOnly As Boolean, ByVal AccountObj As Account)
            ' Forwards all six inputs unchanged and adds Nothing as the state.
            Me.GetDrugDSAsync(DrugId, DrugProductId, UnqProductId, RxNorm_CUI, ActiveOnly, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugDSAsync(ByVal DrugId As String, ByVal DrugProductId As Integer, ByVal UnqProductId As Integer, ByVal RxNorm_CUI As String, ByVal ActiveOnly As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            ' GetDrugDS has its own cached callback field, created on the first asynchronous call.
            If (Me.GetDrugDSOperationCompleted Is Nothing) Then
                Me.GetDrugDSOperationCompleted = AddressOf Me.OnGetDrugDSOperationCompleted
            End If
            ' The argument array must list the six inputs in exactly the blocking method's order,
            ' because the serializer matches values to parameters by position.
            Me.InvokeAsync("GetDrugDS", New Object() {DrugId, DrugProductId, UnqProductId, RxNorm_CUI, ActiveOnly, AccountObj}, Me.GetDrugDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetDrugDS. It skips all work when GetDrugDSCompleted has no handlers.
        ''' </summary>
        Private Sub OnGetDrugDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDrugDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the results array, error, cancel flag and caller state to the typed
                ' event.
                RaiseEvent GetDrugDSCompleted(Me, New GetDrugDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugInfoCSADS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugInfoCSADS(ByVal DrugId As String, ByVal DrugProductId As Integer, ByVal UnqProductId As Integer, ByVal ActiveOnly As Boolean, ByVal Prescriber2LetterState As String, ByVal Pharmacy2LetterState As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Seven inputs with no RxNorm_CUI. The two state strings follow ActiveOnly, so this
            ' array has a different layout from GetDrugDS even though the first three values
            ' match.
            Dim results() As Object = Me.Invoke("GetDrugInfoCSADS", New Object() {DrugId, DrugProductId, UnqProductId, ActiveOnly, Prescriber2LetterState, Pharmacy2LetterState, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Returns the DataSet at index 0 after both status outputs have been assigned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugInfoCSADSAsync(ByVal DrugId As String, ByVal DrugProductId As Integer, ByVal UnqProductId As Integer, ByVal ActiveOnly As Boolean, ByVal Prescriber2LetterState As String, ByVal Pharmacy2LetterState As String, ByVal AccountObj As Account)
            ' Adds Nothing as userState and passes the other seven inputs through in order.
            Me.GetDrugInfoCSADSAsync(DrugId, DrugProductId, UnqProductId, ActiveOnly, Prescriber2LetterState, Pharmacy2LetterState, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugInfoCSADSAsync(ByVal DrugId As String, ByVal DrugProductId As Integer, ByVal UnqProductId As Integer, ByVal ActiveOnly As Boolean, ByVal Prescriber2LetterState As String, ByVal Pharmacy2LetterState As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' Cached on first use, so only the first asynchronous GetDrugInfoCSADS call allocates
            ' the delegate.
            If (Me.GetDrugInfoCSADSOperationCompleted Is Nothing) Then
                Me.GetDrugInfoCSADSOperationCompleted = AddressOf Me.OnGetDrugInfoCSADSOperationCompleted
            End If
            ' Starts the seven-input request without blocking. Completion is reported through
            ' OnGetDrugInfoCSADSOperationCompleted.
            Me.InvokeAsync("GetDrugInfoCSADS", New Object() {DrugId, DrugProductId, UnqProductId, ActiveOnly, Prescriber2LetterState, Pharmacy2LetterState, AccountObj}, Me.GetDrugInfoCSADSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetDrugInfoCSADS. It converts the boxed completion data into the
        ''' operation's own event arguments.
        ''' </summary>
        Private Sub OnGetDrugInfoCSADSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDrugInfoCSADSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugInfoCSADSCompleted(Me, New GetDrugInfoCSADSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugByNDCDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugByNDCDS(ByVal NDC11Code As String, ByVal ActiveOnly As Boolean, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Three inputs, NDC11Code, ActiveOnly and AccountObj. The code string is sent as
            ' given, with no length or format check on this side.
            Dim results() As Object = Me.Invoke("GetDrugByNDCDS", New Object() {NDC11Code, ActiveOnly, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Returns whatever DataSet the service sent, after StatusFlag and StatusMsg are filled
            ' from indexes 1 and 2.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugByNDCDSAsync(ByVal NDC11Code As String, ByVal ActiveOnly As Boolean, ByVal AccountObj As Account)
            ' Forwards to the overload with userState, passing Nothing.
            Me.GetDrugByNDCDSAsync(NDC11Code, ActiveOnly, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugByNDCDSAsync(ByVal NDC11Code As String, ByVal ActiveOnly As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            ' Sets up the GetDrugByNDCDS callback once per proxy instance.
            If (Me.GetDrugByNDCDSOperationCompleted Is Nothing) Then
                Me.GetDrugByNDCDSOperationCompleted = AddressOf Me.OnGetDrugByNDCDSOperationCompleted
            End If
            ' Same three values, in the same order, as the blocking call.
            Me.InvokeAsync("GetDrugByNDCDS", New Object() {NDC11Code, ActiveOnly, AccountObj}, Me.GetDrugByNDCDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for the NDC lookup. It raises GetDrugByNDCDSCompleted when someone is
        ''' listening.
        ''' </summary>
        Private Sub OnGetDrugByNDCDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDrugByNDCDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugByNDCDSCompleted(Me, New GetDrugByNDCDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugAndFormularyDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugAndFormularyDS(ByVal DrugId As String, ByVal DrugProductId As Integer, ByVal UnqProductId As Integer, ByVal RxNorm_CUI As String, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Nine inputs: the five GetDrugDS lookup values, then three optional identifier
            ' strings, then AccountObj. The optional strings are passed through as given, and
            ' nothing here fills in a default.
            Dim results() As Object = Me.Invoke("GetDrugAndFormularyDS", New Object() {DrugId, DrugProductId, UnqProductId, RxNorm_CUI, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Index 0 holds the combined result DataSet returned to the caller.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugAndFormularyDSAsync(ByVal DrugId As String, ByVal DrugProductId As Integer, ByVal UnqProductId As Integer, ByVal RxNorm_CUI As String, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account)
            ' Forwards all nine inputs and adds Nothing as the state.
            Me.GetDrugAndFormularyDSAsync(DrugId, DrugProductId, UnqProductId, RxNorm_CUI, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugAndFormularyDSAsync(ByVal DrugId As String, ByVal DrugProductId As Integer, ByVal UnqProductId As Integer, ByVal RxNorm_CUI As String, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' Caches the callback for GetDrugAndFormularyDS on the first asynchronous call.
            If (Me.GetDrugAndFormularyDSOperationCompleted Is Nothing) Then
                Me.GetDrugAndFormularyDSOperationCompleted = AddressOf Me.OnGetDrugAndFormularyDSOperationCompleted
            End If
            ' The nine-element array keeps the blocking method's parameter order, which
            ' serialization depends on.
            Me.InvokeAsync("GetDrugAndFormularyDS", New Object() {DrugId, DrugProductId, UnqProductId, RxNorm_CUI, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj}, Me.GetDrugAndFormularyDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetDrugAndFormularyDS. It raises the typed Completed event with the raw
        ''' completion data.
        ''' </summary>
        Private Sub OnGetDrugAndFormularyDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDrugAndFormularyDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugAndFormularyDSCompleted(Me, New GetDrugAndFormularyDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugAndFormularySupplyDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugAndFormularySupplyDS(ByVal NDC11 As String, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Five inputs: NDC11, the three optional identifier strings, and AccountObj. Unlike
            ' GetDrugAndFormularyDS, there are no drug id, product id or ActiveOnly values here.
            Dim results() As Object = Me.Invoke("GetDrugAndFormularySupplyDS", New Object() {NDC11, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Returned after the status outputs are set, as in the other blocking calls.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugAndFormularySupplyDSAsync(ByVal NDC11 As String, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account)
            ' Adds Nothing as userState to the five inputs.
            Me.GetDrugAndFormularySupplyDSAsync(NDC11, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugAndFormularySupplyDSAsync(ByVal NDC11 As String, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate for this operation is created only once.
            If (Me.GetDrugAndFormularySupplyDSOperationCompleted Is Nothing) Then
                Me.GetDrugAndFormularySupplyDSOperationCompleted = AddressOf Me.OnGetDrugAndFormularySupplyDSOperationCompleted
            End If
            ' Sends the five inputs asynchronously. The reply is delivered through
            ' OnGetDrugAndFormularySupplyDSOperationCompleted.
            Me.InvokeAsync("GetDrugAndFormularySupplyDS", New Object() {NDC11, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj}, Me.GetDrugAndFormularySupplyDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetDrugAndFormularySupplyDS. It forwards error, cancel flag and state to
        ''' subscribers.
        ''' </summary>
        Private Sub OnGetDrugAndFormularySupplyDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDrugAndFormularySupplyDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugAndFormularySupplyDSCompleted(Me, New GetDrugAndFormularySupplyDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetFrequencyDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFrequencyDS(ByVal SearchName As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Two inputs, SearchName then AccountObj. The reply unpacks into the same three slots
            ' as every other blocking call here.
            Dim results() As Object = Me.Invoke("GetFrequencyDS", New Object() {SearchName, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Returns the DataSet from index 0 of the reply.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFrequencyDSAsync(ByVal SearchName As String, ByVal AccountObj As Account)
            ' Forwards to the GetFrequencyDSAsync overload that takes userState, passing Nothing
            ' as the state.
            Me.GetFrequencyDSAsync(SearchName, AccountObj, Nothing)
        End Sub
        
    End Class
    
End Namespace
