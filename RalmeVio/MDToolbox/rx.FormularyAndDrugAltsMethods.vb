' Sends SOAP requests for formulary display, coverage, copay, drug-alternative, drug-class,
' condition and warning lookups, and lets callers make each call either blocking or through
' event-based asynchronous calls. Each operation is built the same way. A blocking function calls
' Invoke and unpacks the returned object array into its return value and ByRef outputs. Two Async
' overloads call InvokeAsync. A private completion handler turns the raw InvokeCompletedEventArgs
' into a typed Completed event. Every request carries an Account object with its lookup keys, and
' every reply reports a Status flag and a status message besides its main result.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox
    
    Partial Public Class rx
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the GetFormularyDetailDisplayArrDetail operation. The base class
        ''' passes arg as an InvokeCompletedEventArgs holding the raw result array, any exception,
        ''' the cancel flag and the caller's userState.
        ''' </summary>
        Private Sub OnGetFormularyDetailDisplayArrDetailOperationCompleted(ByVal arg As Object)
            ' GetFormularyDetailDisplayArrDetailCompletedEvent is the backing delegate Visual
            ' Basic generates for the event. Testing it skips building event args when no handler
            ' is attached.
            If (Not (Me.GetFormularyDetailDisplayArrDetailCompletedEvent) Is Nothing) Then
                ' The cast cannot fail for calls started by InvokeAsync in this class. Invoking
                ' the handler directly with any other object would throw InvalidCastException
                ' here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged. A failed
                ' or cancelled call still reaches the handlers as an event instead of throwing
                ' inside this callback.
                RaiseEvent GetFormularyDetailDisplayArrDetailCompleted(Me, New GetFormularyDetailDisplayArrDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAP action and namespaces must match the service contract exactly. Wrapped style
        ''' sends the parameters inside one element named after the operation, and Literal
        ''' serializes them by their XML schema rather than SOAP encoding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetFormularyDetailDisplaySupplyHTML", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFormularyDetailDisplaySupplyHTML(SupplyNDC As String, PbmId As String, CopayId As String, FormularyId As String, CoverId As String, AltId As String, AccountObj As Account, ByRef ReportingDisplayFlags As String, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' Invoke serializes the object array by position against this method's non-ByRef
            ' parameters and blocks until the reply arrives. It throws on a SOAP fault or
            ' transport error, so none of the ByRef outputs below are assigned when it fails.
            Dim results() As Object = Me.Invoke("GetFormularyDetailDisplaySupplyHTML", New Object() {SupplyNDC, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj})
            ' The reply array puts the return value at index 0 and the ByRef outputs after it in
            ' declaration order: 1 is ReportingDisplayFlags, 2 is StatusFlag and 3 is StatusMsg.
            ' Reordering the ByRef parameters means renumbering these casts.
            ReportingDisplayFlags = CType(results(1),String)
            StatusFlag = CType(results(2),Status)
            StatusMsg = CType(results(3),String)
            ' The HTML string is returned only after every output is assigned, so StatusFlag and
            ' StatusMsg always describe this same reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState, for callers that have no need to tell one completion of
        ''' this operation from another.
        ''' </summary>
        Public Overloads Sub GetFormularyDetailDisplaySupplyHTMLAsync(SupplyNDC As String, PbmId As String, CopayId As String, FormularyId As String, CoverId As String, AltId As String, AccountObj As Account)
            Me.GetFormularyDetailDisplaySupplyHTMLAsync(SupplyNDC, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' The request parameters match the blocking version, minus the ByRef outputs. Those come
        ''' back later through the completed event's arguments instead.
        ''' </summary>
        Public Overloads Sub GetFormularyDetailDisplaySupplyHTMLAsync(SupplyNDC As String, PbmId As String, CopayId As String, FormularyId As String, CoverId As String, AltId As String, AccountObj As Account, userState As Object)
            ' The callback delegate is created on the first asynchronous call only and cached in
            ' the field. Later calls reuse it instead of allocating a new one.
            If (Me.GetFormularyDetailDisplaySupplyHTMLOperationCompleted Is Nothing) Then
                Me.GetFormularyDetailDisplaySupplyHTMLOperationCompleted = AddressOf Me.OnGetFormularyDetailDisplaySupplyHTMLOperationCompleted
            End If
            ' InvokeAsync returns at once. The completion callback later runs through the
            ' synchronization context captured at this call (the UI thread in a forms
            ' application), and userState travels back in the event args so a handler can match a
            ' reply to its request.
            Me.InvokeAsync("GetFormularyDetailDisplaySupplyHTML", New Object() {SupplyNDC, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj}, Me.GetFormularyDetailDisplaySupplyHTMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetFormularyDetailDisplaySupplyHTMLCompleted when the asynchronous call finishes.
        ''' It follows the same subscriber check and argument pass-through as the other completion
        ''' handlers.
        ''' </summary>
        Private Sub OnGetFormularyDetailDisplaySupplyHTMLOperationCompleted(ByVal arg As Object)
            ' Without this check the event args would still be built even when nothing listens.
            ' RaiseEvent alone would then silently do nothing.
            If (Not (Me.GetFormularyDetailDisplaySupplyHTMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFormularyDetailDisplaySupplyHTMLCompleted(Me, New GetFormularyDetailDisplaySupplyHTMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same seven request values as the HTML variant. The reply comes back as a
        ''' string plus four string arrays and three scalar outputs instead of one string and three
        ''' outputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetFormularyDetailDisplaySupplyArr", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFormularyDetailDisplaySupplyArr(SupplyNDC As String, PbmId As String, CopayId As String, FormularyId As String, CoverId As String, AltId As String, AccountObj As Account, ByRef CoverageInfo() As String, ByRef CopayInfo() As String, ByRef PbmAlts() As String, ByRef TherAlts() As String, ByRef ReportingDisplayFlags As String, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' This reply has eight entries: index 0 is the returned string, 1 through 4 are the
            ' four string arrays, 5 is the display flags, 6 is the Status and 7 is the message.
            Dim results() As Object = Me.Invoke("GetFormularyDetailDisplaySupplyArr", New Object() {SupplyNDC, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj})
            ' CType on an array is a reference conversion, not a copy. The caller receives the
            ' array the serializer built for this reply.
            CoverageInfo = CType(results(1),String())
            CopayInfo = CType(results(2),String())
            PbmAlts = CType(results(3),String())
            TherAlts = CType(results(4),String())
            ' ReportingDisplayFlags shifts from index 1 in the HTML variant to index 5 here,
            ' because the four arrays come first in this operation's reply.
            ReportingDisplayFlags = CType(results(5),String)
            StatusFlag = CType(results(6),Status)
            StatusMsg = CType(results(7),String)
            ' The returned string is read last from index 0, after all seven outputs are set.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState. Completions of this overload then carry no marker of
        ''' their own.
        ''' </summary>
        Public Overloads Sub GetFormularyDetailDisplaySupplyArrAsync(SupplyNDC As String, PbmId As String, CopayId As String, FormularyId As String, CoverId As String, AltId As String, AccountObj As Account)
            Me.GetFormularyDetailDisplaySupplyArrAsync(SupplyNDC, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub GetFormularyDetailDisplaySupplyArrAsync(SupplyNDC As String, PbmId As String, CopayId As String, FormularyId As String, CoverId As String, AltId As String, AccountObj As Account, userState As Object)
            ' Lazily creates the cached callback for this operation on the first asynchronous
            ' request, mirroring the HTML variant.
            If (Me.GetFormularyDetailDisplaySupplyArrOperationCompleted Is Nothing) Then
                Me.GetFormularyDetailDisplaySupplyArrOperationCompleted = AddressOf Me.OnGetFormularyDetailDisplaySupplyArrOperationCompleted
            End If
            ' Sends the same seven values in the same order as the blocking call. The caller
            ' receives the arrays through the completed event.
            Me.InvokeAsync("GetFormularyDetailDisplaySupplyArr", New Object() {SupplyNDC, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj}, Me.GetFormularyDetailDisplaySupplyArrOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFormularyDetailDisplaySupplyArrOperationCompleted(ByVal arg As Object)
            ' Skips event construction entirely when no handler is subscribed to
            ' GetFormularyDetailDisplaySupplyArrCompleted.
            If (Not (Me.GetFormularyDetailDisplaySupplyArrCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw result array, still in the eight-entry layout the blocking method
                ' unpacks, is handed to the typed args unchanged.
                RaiseEvent GetFormularyDetailDisplaySupplyArrCompleted(Me, New GetFormularyDetailDisplaySupplyArrCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a numeric drug id together with an NDC string and returns a DataSet. The XML
        ''' serializer rebuilds that DataSet on the client from the reply body.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetFormularyCoverageInfoDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFormularyCoverageInfoDS(UnqDrugId As Integer, NDC As String, PbmId As String, CoverageId As String, AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' UnqDrugId is boxed into the array as an Integer. The positions must stay UnqDrugId,
            ' NDC, PbmId, CoverageId, AccountObj, or values go into the wrong request elements.
            Dim results() As Object = Me.Invoke("GetFormularyCoverageInfoDS", New Object() {UnqDrugId, NDC, PbmId, CoverageId, AccountObj})
            ' With only two outputs, Status sits at index 1 and the message at 2, while the
            ' DataSet is at 0.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' This cast is a reference conversion only. A reply without a DataSet element yields
            ' Nothing, so callers should check it together with StatusFlag.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState to the full overload below.
        ''' </summary>
        Public Overloads Sub GetFormularyCoverageInfoDSAsync(UnqDrugId As Integer, NDC As String, PbmId As String, CoverageId As String, AccountObj As Account)
            Me.GetFormularyCoverageInfoDSAsync(UnqDrugId, NDC, PbmId, CoverageId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' The request values come back through GetFormularyCoverageInfoDSCompleted rather than
        ''' through a return value.
        ''' </summary>
        Public Overloads Sub GetFormularyCoverageInfoDSAsync(UnqDrugId As Integer, NDC As String, PbmId As String, CoverageId As String, AccountObj As Account, userState As Object)
            If (Me.GetFormularyCoverageInfoDSOperationCompleted Is Nothing) Then
                Me.GetFormularyCoverageInfoDSOperationCompleted = AddressOf Me.OnGetFormularyCoverageInfoDSOperationCompleted
            End If
            ' Passes the cached callback so the completion is routed to the handler below.
            Me.InvokeAsync("GetFormularyCoverageInfoDS", New Object() {UnqDrugId, NDC, PbmId, CoverageId, AccountObj}, Me.GetFormularyCoverageInfoDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFormularyCoverageInfoDSOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is attached, and the result is then discarded.
            If (Not (Me.GetFormularyCoverageInfoDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFormularyCoverageInfoDSCompleted(Me, New GetFormularyCoverageInfoDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends six request values: FormularyCoverage sits between CopayId and AccountObj. The
        ''' object array in the body must mirror that order exactly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetFormularyCopayInfoDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFormularyCopayInfoDS(UnqDrugId As Integer, NDC As String, PbmId As String, CopayId As String, FormularyCoverage As String, AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Blocks for the round trip; a SOAP fault surfaces here as an exception before any
            ' output is set.
            Dim results() As Object = Me.Invoke("GetFormularyCopayInfoDS", New Object() {UnqDrugId, NDC, PbmId, CopayId, FormularyCoverage, AccountObj})
            ' The reply layout matches the coverage lookup: DataSet at 0, Status at 1, message at
            ' 2.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetFormularyCopayInfoDSAsync(UnqDrugId As Integer, NDC As String, PbmId As String, CopayId As String, FormularyCoverage As String, AccountObj As Account)
            Me.GetFormularyCopayInfoDSAsync(UnqDrugId, NDC, PbmId, CopayId, FormularyCoverage, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' All six request values are sent in the same order as the blocking call.
        ''' </summary>
        Public Overloads Sub GetFormularyCopayInfoDSAsync(UnqDrugId As Integer, NDC As String, PbmId As String, CopayId As String, FormularyCoverage As String, AccountObj As Account, userState As Object)
            ' The first asynchronous copay request creates the cached callback; every later
            ' request reuses it.
            If (Me.GetFormularyCopayInfoDSOperationCompleted Is Nothing) Then
                Me.GetFormularyCopayInfoDSOperationCompleted = AddressOf Me.OnGetFormularyCopayInfoDSOperationCompleted
            End If
            Me.InvokeAsync("GetFormularyCopayInfoDS", New Object() {UnqDrugId, NDC, PbmId, CopayId, FormularyCoverage, AccountObj}, Me.GetFormularyCopayInfoDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFormularyCopayInfoDSOperationCompleted(ByVal arg As Object)
            ' No event args are built when GetFormularyCopayInfoDSCompleted has no subscriber.
            If (Not (Me.GetFormularyCopayInfoDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFormularyCopayInfoDSCompleted(Me, New GetFormularyCopayInfoDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends eight request values, including both AlternateId and the formulary, coverage and
        ''' copay ids. GetDrugAltsDS below sends the same set without AlternateId, so the two
        ''' parameter arrays cannot be shared.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetFormularyDrugAltsDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFormularyDrugAltsDS(UnqDrugId As Integer, SupplyNDC As String, PbmId As String, AlternateId As String, FormularyId As String, CoverageId As String, CopayId As String, AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' The array order UnqDrugId, SupplyNDC, PbmId, AlternateId, FormularyId, CoverageId,
            ' CopayId, AccountObj must follow the signature. Swapping any of the string ids would
            ' send them to the wrong elements, with no compile-time error.
            Dim results() As Object = Me.Invoke("GetFormularyDrugAltsDS", New Object() {UnqDrugId, SupplyNDC, PbmId, AlternateId, FormularyId, CoverageId, CopayId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The DataSet at index 0 is returned after Status and message are assigned from
            ' indexes 1 and 2.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetFormularyDrugAltsDSAsync(UnqDrugId As Integer, SupplyNDC As String, PbmId As String, AlternateId As String, FormularyId As String, CoverageId As String, CopayId As String, AccountObj As Account)
            Me.GetFormularyDrugAltsDSAsync(UnqDrugId, SupplyNDC, PbmId, AlternateId, FormularyId, CoverageId, CopayId, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub GetFormularyDrugAltsDSAsync(UnqDrugId As Integer, SupplyNDC As String, PbmId As String, AlternateId As String, FormularyId As String, CoverageId As String, CopayId As String, AccountObj As Account, userState As Object)
            ' Lazily creates the cached callback for the alternatives-with-AlternateId operation.
            If (Me.GetFormularyDrugAltsDSOperationCompleted Is Nothing) Then
                Me.GetFormularyDrugAltsDSOperationCompleted = AddressOf Me.OnGetFormularyDrugAltsDSOperationCompleted
            End If
            ' The eight-value array here must stay in step with the blocking version above when
            ' parameters change.
            Me.InvokeAsync("GetFormularyDrugAltsDS", New Object() {UnqDrugId, SupplyNDC, PbmId, AlternateId, FormularyId, CoverageId, CopayId, AccountObj}, Me.GetFormularyDrugAltsDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFormularyDrugAltsDSOperationCompleted(ByVal arg As Object)
            ' Raises GetFormularyDrugAltsDSCompleted only when a handler is attached.
            If (Not (Me.GetFormularyDrugAltsDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFormularyDrugAltsDSCompleted(Me, New GetFormularyDrugAltsDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends seven request values, the same as GetFormularyDrugAltsDS minus AlternateId, and
        ''' reads the same three-entry reply layout.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugAltsDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugAltsDS(UnqDrugId As Integer, SupplyNDC As String, PbmId As String, FormularyId As String, CoverageId As String, CopayId As String, AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' A different operation name and SOAP action from the eight-value alternatives call.
            ' Each name must stay paired with its own parameter list.
            Dim results() As Object = Me.Invoke("GetDrugAltsDS", New Object() {UnqDrugId, SupplyNDC, PbmId, FormularyId, CoverageId, CopayId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The DataSet is returned from index 0, with Status and message already set from 1 and
            ' 2.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDrugAltsDSAsync(UnqDrugId As Integer, SupplyNDC As String, PbmId As String, FormularyId As String, CoverageId As String, CopayId As String, AccountObj As Account)
            Me.GetDrugAltsDSAsync(UnqDrugId, SupplyNDC, PbmId, FormularyId, CoverageId, CopayId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' The seven values are sent in the blocking method's order, with no AlternateId slot.
        ''' </summary>
        Public Overloads Sub GetDrugAltsDSAsync(UnqDrugId As Integer, SupplyNDC As String, PbmId As String, FormularyId As String, CoverageId As String, CopayId As String, AccountObj As Account, userState As Object)
            If (Me.GetDrugAltsDSOperationCompleted Is Nothing) Then
                Me.GetDrugAltsDSOperationCompleted = AddressOf Me.OnGetDrugAltsDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugAltsDS", New Object() {UnqDrugId, SupplyNDC, PbmId, FormularyId, CoverageId, CopayId, AccountObj}, Me.GetDrugAltsDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugAltsDSOperationCompleted(ByVal arg As Object)
            ' No subscriber means no event args and no event.
            If (Not (Me.GetDrugAltsDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugAltsDSCompleted(Me, New GetDrugAltsDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends no NDC. The request is keyed by UnqDrugId plus the PBM, formulary, coverage and
        ''' copay ids only, six values in all.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugAltsPerDrugClassDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugAltsPerDrugClassDS(UnqDrugId As Integer, PbmId As String, FormularyId As String, CoverageId As String, CopayId As String, AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Six values in signature order. Dropping SupplyNDC relative to GetDrugAltsDS shifts
            ' every later position by one.
            Dim results() As Object = Me.Invoke("GetDrugAltsPerDrugClassDS", New Object() {UnqDrugId, PbmId, FormularyId, CoverageId, CopayId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Same three-entry reply layout as the other DataSet lookups.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDrugAltsPerDrugClassDSAsync(UnqDrugId As Integer, PbmId As String, FormularyId As String, CoverageId As String, CopayId As String, AccountObj As Account)
            Me.GetDrugAltsPerDrugClassDSAsync(UnqDrugId, PbmId, FormularyId, CoverageId, CopayId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily creates the cached callback, then sends the same six values.
        ''' </summary>
        Public Overloads Sub GetDrugAltsPerDrugClassDSAsync(UnqDrugId As Integer, PbmId As String, FormularyId As String, CoverageId As String, CopayId As String, AccountObj As Account, userState As Object)
            If (Me.GetDrugAltsPerDrugClassDSOperationCompleted Is Nothing) Then
                Me.GetDrugAltsPerDrugClassDSOperationCompleted = AddressOf Me.OnGetDrugAltsPerDrugClassDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugAltsPerDrugClassDS", New Object() {UnqDrugId, PbmId, FormularyId, CoverageId, CopayId, AccountObj}, Me.GetDrugAltsPerDrugClassDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugAltsPerDrugClassDSOperationCompleted(ByVal arg As Object)
            ' Raises GetDrugAltsPerDrugClassDSCompleted only when it has a handler.
            If (Not (Me.GetDrugAltsPerDrugClassDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugAltsPerDrugClassDSCompleted(Me, New GetDrugAltsPerDrugClassDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GenDrugId is a String here, unlike the Integer UnqDrugId of the alternatives operations,
        ''' so the two ids are not interchangeable. The request carries just two values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugClassesDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugClassesDS(GenDrugId As String, AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' A two-entry request array: the id first, then the Account object.
            Dim results() As Object = Me.Invoke("GetDrugClassesDS", New Object() {GenDrugId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The DataSet at index 0 is returned after the outputs at 1 and 2 are assigned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDrugClassesDSAsync(GenDrugId As String, AccountObj As Account)
            Me.GetDrugClassesDSAsync(GenDrugId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion arrives through GetDrugClassesDSCompleted with the same two-value request
        ''' behind it.
        ''' </summary>
        Public Overloads Sub GetDrugClassesDSAsync(GenDrugId As String, AccountObj As Account, userState As Object)
            If (Me.GetDrugClassesDSOperationCompleted Is Nothing) Then
                Me.GetDrugClassesDSOperationCompleted = AddressOf Me.OnGetDrugClassesDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugClassesDS", New Object() {GenDrugId, AccountObj}, Me.GetDrugClassesDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugClassesDSOperationCompleted(ByVal arg As Object)
            ' The event is skipped when no handler is attached.
            If (Not (Me.GetDrugClassesDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugClassesDSCompleted(Me, New GetDrugClassesDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Keyed by a DrugProductId string and the Account object only, with the standard Status
        ''' and message outputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugConditionsDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugConditionsDS(DrugProductId As String, AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Two values in signature order; the reply uses the usual DataSet, Status, message
            ' layout.
            Dim results() As Object = Me.Invoke("GetDrugConditionsDS", New Object() {DrugProductId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDrugConditionsDSAsync(DrugProductId As String, AccountObj As Account)
            Me.GetDrugConditionsDSAsync(DrugProductId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily creates the cached callback for the conditions lookup before sending.
        ''' </summary>
        Public Overloads Sub GetDrugConditionsDSAsync(DrugProductId As String, AccountObj As Account, userState As Object)
            If (Me.GetDrugConditionsDSOperationCompleted Is Nothing) Then
                Me.GetDrugConditionsDSOperationCompleted = AddressOf Me.OnGetDrugConditionsDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugConditionsDS", New Object() {DrugProductId, AccountObj}, Me.GetDrugConditionsDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugConditionsDSOperationCompleted(ByVal arg As Object)
            ' Raises GetDrugConditionsDSCompleted only when it has a subscriber.
            If (Not (Me.GetDrugConditionsDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugConditionsDSCompleted(Me, New GetDrugConditionsDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a DrugId string and the Account object, and reads the same three-entry reply as
        ''' the other DataSet lookups.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugWarningsDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugWarningsDS(DrugId As String, AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' A SOAP fault or network failure throws from Invoke, leaving StatusFlag and StatusMsg
            ' unassigned.
            Dim results() As Object = Me.Invoke("GetDrugWarningsDS", New Object() {DrugId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDrugWarningsDSAsync(DrugId As String, AccountObj As Account)
            Me.GetDrugWarningsDSAsync(DrugId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' The first warnings request creates the cached callback; later ones reuse it.
        ''' </summary>
        Public Overloads Sub GetDrugWarningsDSAsync(DrugId As String, AccountObj As Account, userState As Object)
            If (Me.GetDrugWarningsDSOperationCompleted Is Nothing) Then
                Me.GetDrugWarningsDSOperationCompleted = AddressOf Me.OnGetDrugWarningsDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugWarningsDS", New Object() {DrugId, AccountObj}, Me.GetDrugWarningsDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugWarningsDSOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler is attached.
            If (Not (Me.GetDrugWarningsDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugWarningsDSCompleted(Me, New GetDrugWarningsDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same request shape as GetDrugWarningsDS: a DrugId string plus Account. Only the
        ''' operation name and SOAP action differ, so the two must not be swapped when editing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugWarnPregLactDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugWarnPregLactDS(DrugId As String, AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' The operation name passed to Invoke must match this method's name, because Invoke
            ' resolves the request format from the method of that name.
            Dim results() As Object = Me.Invoke("GetDrugWarnPregLactDS", New Object() {DrugId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Returns the DataSet from index 0 once Status and message are set.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDrugWarnPregLactDSAsync(DrugId As String, AccountObj As Account)
            Me.GetDrugWarnPregLactDSAsync(DrugId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sends the same two values as the blocking call, through the cached callback.
        ''' </summary>
        Public Overloads Sub GetDrugWarnPregLactDSAsync(DrugId As String, AccountObj As Account, userState As Object)
            If (Me.GetDrugWarnPregLactDSOperationCompleted Is Nothing) Then
                Me.GetDrugWarnPregLactDSOperationCompleted = AddressOf Me.OnGetDrugWarnPregLactDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugWarnPregLactDS", New Object() {DrugId, AccountObj}, Me.GetDrugWarnPregLactDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDrugWarnPregLactDSOperationCompleted(ByVal arg As Object)
            ' Raises GetDrugWarnPregLactDSCompleted only when a handler is attached, passing the
            ' raw reply, error, cancel flag and userState through unchanged.
            If (Not (Me.GetDrugWarnPregLactDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugWarnPregLactDSCompleted(Me, New GetDrugWarnPregLactDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
