' Exposes remote SOAP operations on allergies, conditions and refill requests, each in a blocking
' form and an event-based non-blocking form. The blocking form hands its inputs to the inherited
' Invoke, which serializes them and waits for the reply. Invoke returns an object array: slot 0
' holds the return value and the later slots hold the ByRef outputs in declaration order. The
' non-blocking form creates a per-operation callback field on first use and starts InvokeAsync
' with it; the matching private handler then turns the InvokeCompletedEventArgs into a typed
' event. Every operation sends an Account object and reports a Status and a message back, through
' ByRef parameters or through the completed event.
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
        ''' InvokeAsync calls this handler with an InvokeCompletedEventArgs boxed as Object, and the
        ''' handler turns it into the typed GetAllergyDSCompleted event.
        ''' </summary>
        Private Sub OnGetAllergyDSOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing delegate field, so when no handler is attached no args
            ' object is built and the finished result is simply dropped.
            If (Not (Me.GetAllergyDSCompletedEvent) Is Nothing) Then
                ' The cast depends on InvokeAsync passing an InvokeCompletedEventArgs to the
                ' callback it was given.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed on unchanged, so handlers must check them before
                ' reading any result; a failed call may carry no usable Results.
                RaiseEvent GetAllergyDSCompleted(Me, New GetAllergyDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute sets the SOAP action, wraps all parameters in one element under the
        ''' request namespace and encodes them literally. Invoke reads this attribute by reflection
        ''' from the method, so the attribute and the method's signature together fix the wire
        ''' format.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetAllergywPaging", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllergywPaging(ByVal SearchName As String, ByVal PageSize As Integer, ByVal ReturnPageNumber As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' The string must equal this method's own name, because Invoke finds the method by
            ' that name to read its attribute and parameters. Only the four inputs are sent;
            ' StatusFlag and StatusMsg travel only in the response, so their incoming values never
            ' reach the service.
            Dim results() As Object = Me.Invoke("GetAllergywPaging", New Object() {SearchName, PageSize, ReturnPageNumber, AccountObj})
            ' Slot 1 is the first ByRef output and slot 2 the second, matching their order in the
            ' signature; a SOAP fault surfaces as an exception from Invoke before these lines run.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The DataSet comes from slot 0 through a direct cast, so if that slot is Nothing the
            ' caller gets Nothing, not an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so results arrive only through GetAllergywPagingCompleted;
        ''' PageSize and ReturnPageNumber are forwarded with no range check, so zero or negative
        ''' values reach the service unchanged.
        ''' </summary>
        Public Overloads Sub GetAllergywPagingAsync(ByVal SearchName As String, ByVal PageSize As Integer, ByVal ReturnPageNumber As Integer, ByVal AccountObj As Account)
            Me.GetAllergywPagingAsync(SearchName, PageSize, ReturnPageNumber, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is handed back untouched in the completed event, which lets a caller that
        ''' starts several requests match each reply to its request.
        ''' </summary>
        Public Overloads Sub GetAllergywPagingAsync(ByVal SearchName As String, ByVal PageSize As Integer, ByVal ReturnPageNumber As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is created on the first async call and reused by every later
            ' one, so all requests for this operation share one handler field.
            If (Me.GetAllergywPagingOperationCompleted Is Nothing) Then
                Me.GetAllergywPagingOperationCompleted = AddressOf Me.OnGetAllergywPagingOperationCompleted
            End If
            ' InvokeAsync returns at once; the reply is later posted to the callback through the
            ' synchronization context captured when the call started.
            Me.InvokeAsync("GetAllergywPaging", New Object() {SearchName, PageSize, ReturnPageNumber, AccountObj}, Me.GetAllergywPagingOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the raw completion of a paged allergy search into the typed event and skips all
        ''' work when nobody has subscribed.
        ''' </summary>
        Private Sub OnGetAllergywPagingOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAllergywPagingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAllergywPagingCompleted(Me, New GetAllergywPagingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses the same wrapped literal binding as the paged search, but the reply is an array of
        ''' AllergyRecord rather than a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetAllergyObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllergyObj(ByVal SearchName As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As AllergyRecord()
            ' No paging inputs are sent here, only the search text and account, so the size of the
            ' returned array is set entirely by the service.
            Dim results() As Object = Me.Invoke("GetAllergyObj", New Object() {SearchName, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The array is cast directly from slot 0, so callers should test for Nothing before
            ' reading its Length.
            Return CType(results(0),AllergyRecord())
        End Function
        
        ''' <summary>
        ''' Forwards to the three-argument overload with no userState.
        ''' </summary>
        Public Overloads Sub GetAllergyObjAsync(ByVal SearchName As String, ByVal AccountObj As Account)
            Me.GetAllergyObjAsync(SearchName, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses the same lazy callback setup as the other async starters; the record array arrives
        ''' later in GetAllergyObjCompleted.
        ''' </summary>
        Public Overloads Sub GetAllergyObjAsync(ByVal SearchName As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetAllergyObjOperationCompleted Is Nothing) Then
                Me.GetAllergyObjOperationCompleted = AddressOf Me.OnGetAllergyObjOperationCompleted
            End If
            ' The Object array must list the inputs in the same order as GetAllergyObj's
            ' parameters, because both paths name the same operation and values are matched to
            ' parameters by position.
            Me.InvokeAsync("GetAllergyObj", New Object() {SearchName, AccountObj}, Me.GetAllergyObjOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Repackages a finished GetAllergyObj call into its typed event, or drops it when no
        ''' handler is attached.
        ''' </summary>
        Private Sub OnGetAllergyObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAllergyObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAllergyObjCompleted(Me, New GetAllergyObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes an Integer id instead of search text and returns a single String value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetAllergyRxNorm", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllergyRxNorm(ByVal allergyid As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' allergyid is a value type boxed into the array, so it is always sent; there is no
            ' Nothing case, and zero goes to the service as zero.
            Dim results() As Object = Me.Invoke("GetAllergyRxNorm", New Object() {allergyid, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Slot 0 is cast to String; a missing value comes back as Nothing, not as an empty
            ' string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload that supplies Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetAllergyRxNormAsync(ByVal allergyid As Integer, ByVal AccountObj As Account)
            Me.GetAllergyRxNormAsync(allergyid, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the call without blocking; the string result is delivered later through
        ''' GetAllergyRxNormCompleted.
        ''' </summary>
        Public Overloads Sub GetAllergyRxNormAsync(ByVal allergyid As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetAllergyRxNormOperationCompleted Is Nothing) Then
                Me.GetAllergyRxNormOperationCompleted = AddressOf Me.OnGetAllergyRxNormOperationCompleted
            End If
            Me.InvokeAsync("GetAllergyRxNorm", New Object() {allergyid, AccountObj}, Me.GetAllergyRxNormOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Fires GetAllergyRxNormCompleted with the results, error, cancel flag and user state
        ''' copied from the raw args.
        ''' </summary>
        Private Sub OnGetAllergyRxNormOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAllergyRxNormCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAllergyRxNormCompleted(Me, New GetAllergyRxNormCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation has three ByRef outputs, so its reply array holds four slots instead of
        ''' the three most operations in this class use.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetAllergyId", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllergyId(ByVal RxNorm As String, ByVal AccountObj As Account, ByRef AllergyName As String, ByRef StatusFlag As Status, ByRef StatusMsg As String) As Integer
            ' Only RxNorm and AccountObj go out; AllergyName is output only, so whatever the
            ' caller passes in it is overwritten, not sent.
            Dim results() As Object = Me.Invoke("GetAllergyId", New Object() {RxNorm, AccountObj})
            ' Reply layout example: results = {id, name, status, message}, so AllergyName is slot
            ' 1 and the status pair shifts to slots 2 and 3; reordering the ByRef parameters would
            ' misalign these casts.
            AllergyName = CType(results(1),String)
            StatusFlag = CType(results(2),Status)
            StatusMsg = CType(results(3),String)
            ' Slot 0 holds the Integer id, which is the wrapped operation's own return value.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Overload without userState.
        ''' </summary>
        Public Overloads Sub GetAllergyIdAsync(ByVal RxNorm As String, ByVal AccountObj As Account)
            Me.GetAllergyIdAsync(RxNorm, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' The async form cannot use ByRef parameters, so AllergyName, StatusFlag and StatusMsg
        ''' reach the caller only through the event args built from the Results array.
        ''' </summary>
        Public Overloads Sub GetAllergyIdAsync(ByVal RxNorm As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetAllergyIdOperationCompleted Is Nothing) Then
                Me.GetAllergyIdOperationCompleted = AddressOf Me.OnGetAllergyIdOperationCompleted
            End If
            Me.InvokeAsync("GetAllergyId", New Object() {RxNorm, AccountObj}, Me.GetAllergyIdOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetAllergyIdCompleted with the whole four-slot Results array, so the event args
        ''' must read the same layout that GetAllergyId reads.
        ''' </summary>
        Private Sub OnGetAllergyIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAllergyIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAllergyIdCompleted(Me, New GetAllergyIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Condition search returning a DataSet, shaped like the allergy searches: one search
        ''' string, the account, and the status pair as outputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetConditionDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetConditionDS(ByVal SearchName As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' The reply follows the usual three-slot layout: DataSet, status, message.
            Dim results() As Object = Me.Invoke("GetConditionDS", New Object() {SearchName, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Starts GetConditionDS without a userState.
        ''' </summary>
        Public Overloads Sub GetConditionDSAsync(ByVal SearchName As String, ByVal AccountObj As Account)
            Me.GetConditionDSAsync(SearchName, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the shared callback on first use, then starts the non-blocking call.
        ''' </summary>
        Public Overloads Sub GetConditionDSAsync(ByVal SearchName As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetConditionDSOperationCompleted Is Nothing) Then
                Me.GetConditionDSOperationCompleted = AddressOf Me.OnGetConditionDSOperationCompleted
            End If
            Me.InvokeAsync("GetConditionDS", New Object() {SearchName, AccountObj}, Me.GetConditionDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Routes the finished condition search to GetConditionDSCompleted when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnGetConditionDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetConditionDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetConditionDSCompleted(Me, New GetConditionDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same inputs as GetConditionDS but returns ConditionRecord objects instead of a
        ''' DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetConditionObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetConditionObj(ByVal SearchName As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As ConditionRecord()
            ' The operation name differs from GetConditionDS only in its suffix, and it must match
            ' this method's name exactly for the lookup inside Invoke to succeed.
            Dim results() As Object = Me.Invoke("GetConditionObj", New Object() {SearchName, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The record array is cast directly from slot 0, so callers should handle a Nothing
            ' result as well as an empty array.
            Return CType(results(0),ConditionRecord())
        End Function
        
        ''' <summary>
        ''' Overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetConditionObjAsync(ByVal SearchName As String, ByVal AccountObj As Account)
            Me.GetConditionObjAsync(SearchName, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Wires the callback once and then starts the request; the result arrives in
        ''' GetConditionObjCompleted.
        ''' </summary>
        Public Overloads Sub GetConditionObjAsync(ByVal SearchName As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetConditionObjOperationCompleted Is Nothing) Then
                Me.GetConditionObjOperationCompleted = AddressOf Me.OnGetConditionObjOperationCompleted
            End If
            Me.InvokeAsync("GetConditionObj", New Object() {SearchName, AccountObj}, Me.GetConditionObjOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the raw completion into GetConditionObjCompleted, doing nothing when no handler
        ''' is attached.
        ''' </summary>
        Private Sub OnGetConditionObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetConditionObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetConditionObjCompleted(Me, New GetConditionObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Its signature matches GetConditionDS exactly, so only the operation name tells the
        ''' service which search to run.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetConditionSnoMedDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetConditionSnoMedDS(ByVal SearchName As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Sends the search text and account and reads back the DataSet, status and message in
            ' the standard slot order.
            Dim results() As Object = Me.Invoke("GetConditionSnoMedDS", New Object() {SearchName, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards to the full overload with no userState.
        ''' </summary>
        Public Overloads Sub GetConditionSnoMedDSAsync(ByVal SearchName As String, ByVal AccountObj As Account)
            Me.GetConditionSnoMedDSAsync(SearchName, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sets up the callback on first use and starts the call without waiting for the reply.
        ''' </summary>
        Public Overloads Sub GetConditionSnoMedDSAsync(ByVal SearchName As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetConditionSnoMedDSOperationCompleted Is Nothing) Then
                Me.GetConditionSnoMedDSOperationCompleted = AddressOf Me.OnGetConditionSnoMedDSOperationCompleted
            End If
            Me.InvokeAsync("GetConditionSnoMedDS", New Object() {SearchName, AccountObj}, Me.GetConditionSnoMedDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetConditionSnoMedDSCompleted with the copied result, error, cancel flag and
        ''' state.
        ''' </summary>
        Private Sub OnGetConditionSnoMedDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetConditionSnoMedDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetConditionSnoMedDSCompleted(Me, New GetConditionSnoMedDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a code string and returns a String, with an extra ByRef term output placed before
        ''' the status pair.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetConditionSnoMedCode", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetConditionSnoMedCode(ByVal ICDCode As String, ByVal AccountObj As Account, ByRef SnoMedTerm As String, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' Only ICDCode and the account are sent; SnoMedTerm is output only, so its incoming
            ' value is discarded.
            Dim results() As Object = Me.Invoke("GetConditionSnoMedCode", New Object() {ICDCode, AccountObj})
            ' Reply layout example: results = {code, term, status, message}, so the term is slot 1
            ' and the status pair moves to slots 2 and 3, just as in GetAllergyId.
            SnoMedTerm = CType(results(1),String)
            StatusFlag = CType(results(2),Status)
            StatusMsg = CType(results(3),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload with no userState.
        ''' </summary>
        Public Overloads Sub GetConditionSnoMedCodeAsync(ByVal ICDCode As String, ByVal AccountObj As Account)
            Me.GetConditionSnoMedCodeAsync(ICDCode, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Without ByRef parameters here, SnoMedTerm and the status pair come back only inside the
        ''' completed event's args.
        ''' </summary>
        Public Overloads Sub GetConditionSnoMedCodeAsync(ByVal ICDCode As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetConditionSnoMedCodeOperationCompleted Is Nothing) Then
                Me.GetConditionSnoMedCodeOperationCompleted = AddressOf Me.OnGetConditionSnoMedCodeOperationCompleted
            End If
            Me.InvokeAsync("GetConditionSnoMedCode", New Object() {ICDCode, AccountObj}, Me.GetConditionSnoMedCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the four-slot Results array on to the GetConditionSnoMedCodeCompleted args.
        ''' </summary>
        Private Sub OnGetConditionSnoMedCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetConditionSnoMedCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetConditionSnoMedCodeCompleted(Me, New GetConditionSnoMedCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' PrescriberId is an array, so one call can cover several prescribers.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetRefillRequestsDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRefillRequestsDS(ByVal PrescriberId() As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' The String array is placed as a single element of the Object array rather than being
            ' spread out, so the request carries one array parameter; Nothing or an empty array is
            ' forwarded as is.
            Dim results() As Object = Me.Invoke("GetRefillRequestsDS", New Object() {PrescriberId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetRefillRequestsDSAsync(ByVal PrescriberId() As String, ByVal AccountObj As Account)
            Me.GetRefillRequestsDSAsync(PrescriberId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the refill-request query without blocking, after making sure its callback exists.
        ''' </summary>
        Public Overloads Sub GetRefillRequestsDSAsync(ByVal PrescriberId() As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetRefillRequestsDSOperationCompleted Is Nothing) Then
                Me.GetRefillRequestsDSOperationCompleted = AddressOf Me.OnGetRefillRequestsDSOperationCompleted
            End If
            Me.InvokeAsync("GetRefillRequestsDS", New Object() {PrescriberId, AccountObj}, Me.GetRefillRequestsDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the finished refill query through GetRefillRequestsDSCompleted when anyone is
        ''' listening.
        ''' </summary>
        Private Sub OnGetRefillRequestsDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRefillRequestsDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRefillRequestsDSCompleted(Me, New GetRefillRequestsDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Extends the refill query with a status filter and a date range; all five inputs are sent
        ''' in the order of this signature.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetRefillRequestsAllDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRefillRequestsAllDS(ByVal PrescriberId() As String, ByVal ReqStatus As RXRefillReqStatus, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' StartDate and EndDate are sent as given, with no check here that StartDate comes
            ' before EndDate.
            Dim results() As Object = Me.Invoke("GetRefillRequestsAllDS", New Object() {PrescriberId, ReqStatus, StartDate, EndDate, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards all five filters to the full overload with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetRefillRequestsAllDSAsync(ByVal PrescriberId() As String, ByVal ReqStatus As RXRefillReqStatus, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account)
            Me.GetRefillRequestsAllDSAsync(PrescriberId, ReqStatus, StartDate, EndDate, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Object array must keep the same five-input order as the blocking method, since both
        ''' name the same operation.
        ''' </summary>
        Public Overloads Sub GetRefillRequestsAllDSAsync(ByVal PrescriberId() As String, ByVal ReqStatus As RXRefillReqStatus, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetRefillRequestsAllDSOperationCompleted Is Nothing) Then
                Me.GetRefillRequestsAllDSOperationCompleted = AddressOf Me.OnGetRefillRequestsAllDSOperationCompleted
            End If
            Me.InvokeAsync("GetRefillRequestsAllDS", New Object() {PrescriberId, ReqStatus, StartDate, EndDate, AccountObj}, Me.GetRefillRequestsAllDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetRefillRequestsAllDSCompleted with the results and status data copied from the
        ''' raw args.
        ''' </summary>
        Private Sub OnGetRefillRequestsAllDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRefillRequestsAllDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRefillRequestsAllDSCompleted(Me, New GetRefillRequestsAllDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same five inputs as GetRefillRequestsAllDS but returns RefillRequestRecord
        ''' objects instead of a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetRefillRequestsAllObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRefillRequestsAllObj(ByVal PrescriberId() As String, ByVal ReqStatus As RXRefillReqStatus, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As RefillRequestRecord()
            ' Sends the prescriber array, status filter, both dates and the account as five
            ' separate parameters.
            Dim results() As Object = Me.Invoke("GetRefillRequestsAllObj", New Object() {PrescriberId, ReqStatus, StartDate, EndDate, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The record array is cast directly from slot 0, so a Nothing result passes straight
            ' through to the caller.
            Return CType(results(0),RefillRequestRecord())
        End Function
        
        ''' <summary>
        ''' Overload with no userState.
        ''' </summary>
        Public Overloads Sub GetRefillRequestsAllObjAsync(ByVal PrescriberId() As String, ByVal ReqStatus As RXRefillReqStatus, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account)
            Me.GetRefillRequestsAllObjAsync(PrescriberId, ReqStatus, StartDate, EndDate, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses the lazily created callback and starts the call; the records arrive later in
        ''' GetRefillRequestsAllObjCompleted.
        ''' </summary>
        Public Overloads Sub GetRefillRequestsAllObjAsync(ByVal PrescriberId() As String, ByVal ReqStatus As RXRefillReqStatus, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetRefillRequestsAllObjOperationCompleted Is Nothing) Then
                Me.GetRefillRequestsAllObjOperationCompleted = AddressOf Me.OnGetRefillRequestsAllObjOperationCompleted
            End If
            Me.InvokeAsync("GetRefillRequestsAllObj", New Object() {PrescriberId, ReqStatus, StartDate, EndDate, AccountObj}, Me.GetRefillRequestsAllObjOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the raw completion into the typed records event, skipping it when there are no
        ''' handlers.
        ''' </summary>
        Private Sub OnGetRefillRequestsAllObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRefillRequestsAllObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRefillRequestsAllObjCompleted(Me, New GetRefillRequestsAllObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same prescriber array as GetRefillRequestsDS but returns only an Integer count
        ''' rather than records.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetRefillRequestsCount", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRefillRequestsCount(ByVal PrescriberId() As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As Integer
            ' Sends the prescriber array and the account; the reply carries the count, status and
            ' message.
            Dim results() As Object = Me.Invoke("GetRefillRequestsCount", New Object() {PrescriberId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The count is unboxed from slot 0 after the status pair has already been assigned.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards to the full overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetRefillRequestsCountAsync(ByVal PrescriberId() As String, ByVal AccountObj As Account)
            Me.GetRefillRequestsCountAsync(PrescriberId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the count query without blocking; the number arrives in
        ''' GetRefillRequestsCountCompleted.
        ''' </summary>
        Public Overloads Sub GetRefillRequestsCountAsync(ByVal PrescriberId() As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetRefillRequestsCountOperationCompleted Is Nothing) Then
                Me.GetRefillRequestsCountOperationCompleted = AddressOf Me.OnGetRefillRequestsCountOperationCompleted
            End If
            Me.InvokeAsync("GetRefillRequestsCount", New Object() {PrescriberId, AccountObj}, Me.GetRefillRequestsCountOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetRefillRequestsCountCompleted from the raw completion args when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnGetRefillRequestsCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRefillRequestsCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRefillRequestsCountCompleted(Me, New GetRefillRequestsCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches the detail of one refill request identified by an Integer id and returns it as a
        ''' DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetRefillRequestDetailDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRefillRequestDetailDS(ByVal RefillRequestId As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' The id is a boxed value type, so it is always sent, even when it is zero.
            Dim results() As Object = Me.Invoke("GetRefillRequestDetailDS", New Object() {RefillRequestId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Overload that supplies no userState.
        ''' </summary>
        Public Overloads Sub GetRefillRequestDetailDSAsync(ByVal RefillRequestId As Integer, ByVal AccountObj As Account)
            Me.GetRefillRequestDetailDSAsync(RefillRequestId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sets up the callback on first use and starts the detail request without waiting.
        ''' </summary>
        Public Overloads Sub GetRefillRequestDetailDSAsync(ByVal RefillRequestId As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetRefillRequestDetailDSOperationCompleted Is Nothing) Then
                Me.GetRefillRequestDetailDSOperationCompleted = AddressOf Me.OnGetRefillRequestDetailDSOperationCompleted
            End If
            Me.InvokeAsync("GetRefillRequestDetailDS", New Object() {RefillRequestId, AccountObj}, Me.GetRefillRequestDetailDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the finished detail request through GetRefillRequestDetailDSCompleted, or drops
        ''' it when nobody has subscribed.
        ''' </summary>
        Private Sub OnGetRefillRequestDetailDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRefillRequestDetailDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRefillRequestDetailDSCompleted(Me, New GetRefillRequestDetailDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
