' Client proxy methods for a remote SOAP service that searches drug lists and returns formulary
' detail for a single drug. Each operation comes in three forms: a blocking call, an asynchronous
' overload without user state, and an asynchronous overload with user state. A blocking method
' packs its inputs in wire order into an object array and passes it to the base class Invoke. It
' then unpacks the reply array, where slot 0 holds the return value and the later slots fill the
' ByRef outputs in declaration order. An asynchronous overload creates its callback delegate on
' first use and sends the same array through InvokeAsync. When the call ends, the matching
' On...OperationCompleted handler wraps the base class result in a typed event args object and
' raises the completion event, but only if a handler is attached.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox
    
    Partial Public Class rx
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/WebServiceTest", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WebServiceTest(ByVal AccountObj As Account) As String
            ' Blocks the calling thread until the reply is parsed. The first argument must equal
            ' the name of this proxy method, because Invoke uses that name to find the SOAP method
            ' attribute above it. The array holds only the Account, the operation's single input.
            Dim results() As Object = Me.Invoke("WebServiceTest", New Object() {AccountObj})
            ' Slot 0 is the only reply value for this operation. A SOAP fault raised by the
            ' service surfaces as an exception from Invoke, so this line is never reached in that
            ' case.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WebServiceTestAsync(ByVal AccountObj As Account)
            ' Supplies Nothing as the user state, so a completion handler cannot use UserState to
            ' tell this call apart from other calls started through this overload.
            Me.WebServiceTestAsync(AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WebServiceTestAsync(ByVal AccountObj As Account, ByVal userState As Object)
            ' The delegate is built once and then reused by every later asynchronous call of this
            ' operation, instead of a new one being allocated per call.
            If (Me.WebServiceTestOperationCompleted Is Nothing) Then
                ' Points the callback at the private handler below, which turns the base class
                ' result into the typed WebServiceTestCompleted event.
                Me.WebServiceTestOperationCompleted = AddressOf Me.OnWebServiceTestOperationCompleted
            End If
            ' Returns at once without waiting for the service. The argument array must match the
            ' blocking call's array, since both map to the same wire message.
            Me.InvokeAsync("WebServiceTest", New Object() {AccountObj}, Me.WebServiceTestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous call finishes, whether it succeeded, failed or was cancelled;
        ''' it is reached through the delegate stored above.
        ''' </summary>
        Private Sub OnWebServiceTestOperationCompleted(ByVal arg As Object)
            ' WebServiceTestCompletedEvent is the hidden backing field Visual Basic creates for
            ' the WebServiceTestCompleted event. When no handler is subscribed, the outcome,
            ' including any Error, is dropped without notice.
            If (Not (Me.WebServiceTestCompletedEvent) Is Nothing) Then
                ' The base class passes InvokeCompletedEventArgs to this callback; an argument of
                ' any other type would make this cast throw.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Results, Error, Cancelled and UserState unchanged to the typed args, so
                ' subscribers must check Error and Cancelled before reading the result.
                RaiseEvent WebServiceTestCompleted(Me, New WebServiceTestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugListDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugListDS(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal SearchFlag As SearchType, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As Integer, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Twelve inputs go out in declared order, with AccountObj last. StatusFlag and
            ' StatusMsg are not sent, so whatever values the caller passes in for them are
            ' ignored.
            Dim results() As Object = Me.Invoke("GetDrugListDS", New Object() {SearchName, BeginsContains, SearchFlag, NameFlag, RxFlag, SearchNameFields, PrescriberId, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj})
            ' The reply layout is: slot 0 for the DataSet, slot 1 for the status, slot 2 for the
            ' message. If Invoke throws, these ByRef outputs keep the values the caller passed in,
            ' because the assignments never run.
            StatusFlag = CType(results(1),Status)
            ' The message is read from slot 2, right after the status, matching the order of the
            ' ByRef parameters in the signature.
            StatusMsg = CType(results(2),String)
            ' Both ByRef outputs are set before the DataSet is returned, so the status and the
            ' data always come from the same reply.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugListDSAsync(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal SearchFlag As SearchType, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As Integer, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account)
            ' Forwards every argument unchanged and adds Nothing as the user state.
            Me.GetDrugListDSAsync(SearchName, BeginsContains, SearchFlag, NameFlag, RxFlag, SearchNameFields, PrescriberId, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugListDSAsync(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal SearchFlag As SearchType, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As Integer, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The delegate for this operation is kept apart from the other operations' delegates,
            ' so each completion reaches its own handler and event.
            If (Me.GetDrugListDSOperationCompleted Is Nothing) Then
                ' Binds the handler that raises GetDrugListDSCompleted.
                Me.GetDrugListDSOperationCompleted = AddressOf Me.OnGetDrugListDSOperationCompleted
            End If
            ' Sends the same twelve values in the same order as the blocking call. StatusFlag and
            ' StatusMsg are not ByRef here; they arrive later inside the results carried by the
            ' completion event.
            Me.InvokeAsync("GetDrugListDS", New Object() {SearchName, BeginsContains, SearchFlag, NameFlag, RxFlag, SearchNameFields, PrescriberId, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj}, Me.GetDrugListDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetDrugListDS; it does nothing unless a subscriber exists.
        ''' </summary>
        Private Sub OnGetDrugListDSOperationCompleted(ByVal arg As Object)
            ' Tests the hidden backing field of the GetDrugListDSCompleted event; when it is
            ' Nothing, any result or error is discarded.
            If (Not (Me.GetDrugListDSCompletedEvent) Is Nothing) Then
                ' The cast relies on the base class supplying InvokeCompletedEventArgs to its
                ' callbacks.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The full Results array, including the status and message slots, is passed on to
                ' GetDrugListDSCompletedEventArgs.
                RaiseEvent GetDrugListDSCompleted(Me, New GetDrugListDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugListWithStateDeaCodesDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugListWithStateDeaCodesDS(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal SearchFlag As SearchType, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As String, ByVal Prescriber2LetterState As String, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Sends thirteen inputs: the same as GetDrugListDS plus Prescriber2LetterState placed
            ' right after PrescriberId. PrescriberId is a String here rather than an Integer, so
            ' callers moving between the two operations must convert it.
            Dim results() As Object = Me.Invoke("GetDrugListWithStateDeaCodesDS", New Object() {SearchName, BeginsContains, SearchFlag, NameFlag, RxFlag, SearchNameFields, PrescriberId, Prescriber2LetterState, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj})
            ' The output slots match GetDrugListDS: slot 1 for the status, slot 2 for the message,
            ' slot 0 for the DataSet.
            StatusFlag = CType(results(1),Status)
            ' The message is assigned only after Invoke succeeds; on an exception the caller's
            ' StatusMsg stays untouched.
            StatusMsg = CType(results(2),String)
            ' Returns the DataSet from slot 0 once both outputs are filled.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugListWithStateDeaCodesDSAsync(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal SearchFlag As SearchType, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As String, ByVal Prescriber2LetterState As String, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account)
            ' Forwards to the overload with user state, passing Nothing, so callers that need to
            ' match replies to requests should use the other overload.
            Me.GetDrugListWithStateDeaCodesDSAsync(SearchName, BeginsContains, SearchFlag, NameFlag, RxFlag, SearchNameFields, PrescriberId, Prescriber2LetterState, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugListWithStateDeaCodesDSAsync(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal SearchFlag As SearchType, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As String, ByVal Prescriber2LetterState As String, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' Creates the delegate once; concurrent first calls can at worst assign an equivalent
            ' delegate twice.
            If (Me.GetDrugListWithStateDeaCodesDSOperationCompleted Is Nothing) Then
                ' Binds the handler that raises GetDrugListWithStateDeaCodesDSCompleted.
                Me.GetDrugListWithStateDeaCodesDSOperationCompleted = AddressOf Me.OnGetDrugListWithStateDeaCodesDSOperationCompleted
            End If
            ' The thirteen-value array must stay identical in order to the one built by the
            ' blocking call, because both calls go through the same operation name.
            Me.InvokeAsync("GetDrugListWithStateDeaCodesDS", New Object() {SearchName, BeginsContains, SearchFlag, NameFlag, RxFlag, SearchNameFields, PrescriberId, Prescriber2LetterState, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, AccountObj}, Me.GetDrugListWithStateDeaCodesDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetDrugListWithStateDeaCodesDS, reached through the delegate
        ''' created above.
        ''' </summary>
        Private Sub OnGetDrugListWithStateDeaCodesDSOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the completed call's data and any error are ignored.
            If (Not (Me.GetDrugListWithStateDeaCodesDSCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base class args that carry the results.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the results in GetDrugListWithStateDeaCodesDSCompletedEventArgs together
                ' with the original user state, so subscribers can match the reply to their
                ' request.
                RaiseEvent GetDrugListWithStateDeaCodesDSCompleted(Me, New GetDrugListWithStateDeaCodesDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugListwStateDeaPlusVoucherDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugListwStateDeaPlusVoucherDS(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal SearchFlag As SearchType, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As String, ByVal Prescriber2LetterState As String, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal PatientId As String, ByVal VoucherAuth As String, ByVal VouchersOnly As Boolean, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Sends sixteen inputs: the thirteen of GetDrugListWithStateDeaCodesDS, with
            ' PatientId, VoucherAuth and VouchersOnly inserted just before AccountObj, which stays
            ' last.
            Dim results() As Object = Me.Invoke("GetDrugListwStateDeaPlusVoucherDS", New Object() {SearchName, BeginsContains, SearchFlag, NameFlag, RxFlag, SearchNameFields, PrescriberId, Prescriber2LetterState, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, PatientId, VoucherAuth, VouchersOnly, AccountObj})
            ' The three voucher inputs add no outputs, so the status stays at slot 1, as in the
            ' other non-paged searches.
            StatusFlag = CType(results(1),Status)
            ' The message stays at slot 2, as in the other non-paged searches.
            StatusMsg = CType(results(2),String)
            ' Returns the DataSet from slot 0.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugListwStateDeaPlusVoucherDSAsync(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal SearchFlag As SearchType, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As String, ByVal Prescriber2LetterState As String, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal PatientId As String, ByVal VoucherAuth As String, ByVal VouchersOnly As Boolean, ByVal AccountObj As Account)
            ' Fills in Nothing as the user state and forwards all sixteen inputs in the same
            ' order.
            Me.GetDrugListwStateDeaPlusVoucherDSAsync(SearchName, BeginsContains, SearchFlag, NameFlag, RxFlag, SearchNameFields, PrescriberId, Prescriber2LetterState, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, PatientId, VoucherAuth, VouchersOnly, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugListwStateDeaPlusVoucherDSAsync(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal SearchFlag As SearchType, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As String, ByVal Prescriber2LetterState As String, ByVal ActiveOnly As Boolean, ByVal OptionalPbmId As String, ByVal OptionalFormularyId As String, ByVal OptionalCoverageListId As String, ByVal PatientId As String, ByVal VoucherAuth As String, ByVal VouchersOnly As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate for this operation is created on first use and reused
            ' afterwards.
            If (Me.GetDrugListwStateDeaPlusVoucherDSOperationCompleted Is Nothing) Then
                ' Binds the handler that raises GetDrugListwStateDeaPlusVoucherDSCompleted.
                Me.GetDrugListwStateDeaPlusVoucherDSOperationCompleted = AddressOf Me.OnGetDrugListwStateDeaPlusVoucherDSOperationCompleted
            End If
            ' Sends the same sixteen-value array as the blocking call and returns without waiting.
            Me.InvokeAsync("GetDrugListwStateDeaPlusVoucherDS", New Object() {SearchName, BeginsContains, SearchFlag, NameFlag, RxFlag, SearchNameFields, PrescriberId, Prescriber2LetterState, ActiveOnly, OptionalPbmId, OptionalFormularyId, OptionalCoverageListId, PatientId, VoucherAuth, VouchersOnly, AccountObj}, Me.GetDrugListwStateDeaPlusVoucherDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetDrugListwStateDeaPlusVoucherDS.
        ''' </summary>
        Private Sub OnGetDrugListwStateDeaPlusVoucherDSOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to GetDrugListwStateDeaPlusVoucherDSCompleted, the outcome is
            ' discarded, including any failure.
            If (Not (Me.GetDrugListwStateDeaPlusVoucherDSCompletedEvent) Is Nothing) Then
                ' The base class args supply Results, Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes all four values to the typed args for this operation.
                RaiseEvent GetDrugListwStateDeaPlusVoucherDSCompleted(Me, New GetDrugListwStateDeaPlusVoucherDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugListWithPagingDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugListWithPagingDS(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As Integer, ByVal ActiveOnly As Boolean, ByVal PageSize As Integer, ByVal ReturnPageNumber As Integer, ByVal AccountObj As Account, ByRef TotalRecordsAvailable As Integer, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Sends ten inputs. Unlike the non-paged searches there is no SearchFlag and no
            ' optional PBM, formulary or coverage list ids. PageSize and ReturnPageNumber sit just
            ' before AccountObj, and PrescriberId is an Integer here.
            Dim results() As Object = Me.Invoke("GetDrugListWithPagingDS", New Object() {SearchName, BeginsContains, NameFlag, RxFlag, SearchNameFields, PrescriberId, ActiveOnly, PageSize, ReturnPageNumber, AccountObj})
            ' The extra paging output shifts the reply layout: slot 1 is the total record count,
            ' slot 2 the status, slot 3 the message. For example, a reply of {data, 120, status,
            ' "msg"} sets TotalRecordsAvailable to 120.
            TotalRecordsAvailable = CType(results(1),Integer)
            ' The status is at slot 2 here, not slot 1 as in the non-paged searches, because the
            ' record count comes first.
            StatusFlag = CType(results(2),Status)
            ' The message is at slot 3 for the same reason.
            StatusMsg = CType(results(3),String)
            ' Returns the DataSet for the requested page from slot 0, after all three outputs are
            ' set.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugListWithPagingDSAsync(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As Integer, ByVal ActiveOnly As Boolean, ByVal PageSize As Integer, ByVal ReturnPageNumber As Integer, ByVal AccountObj As Account)
            ' Forwards the ten inputs with Nothing as the user state.
            Me.GetDrugListWithPagingDSAsync(SearchName, BeginsContains, NameFlag, RxFlag, SearchNameFields, PrescriberId, ActiveOnly, PageSize, ReturnPageNumber, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugListWithPagingDSAsync(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As Integer, ByVal ActiveOnly As Boolean, ByVal PageSize As Integer, ByVal ReturnPageNumber As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' The delegate is built only on the first asynchronous call of this operation.
            If (Me.GetDrugListWithPagingDSOperationCompleted Is Nothing) Then
                ' Binds the handler that raises GetDrugListWithPagingDSCompleted.
                Me.GetDrugListWithPagingDSOperationCompleted = AddressOf Me.OnGetDrugListWithPagingDSOperationCompleted
            End If
            ' The total count, status and message arrive inside the event's results, not as ByRef
            ' parameters.
            Me.InvokeAsync("GetDrugListWithPagingDS", New Object() {SearchName, BeginsContains, NameFlag, RxFlag, SearchNameFields, PrescriberId, ActiveOnly, PageSize, ReturnPageNumber, AccountObj}, Me.GetDrugListWithPagingDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetDrugListWithPagingDS.
        ''' </summary>
        Private Sub OnGetDrugListWithPagingDSOperationCompleted(ByVal arg As Object)
            ' Raises the event only when GetDrugListWithPagingDSCompletedEvent, the event's
            ' backing field, has handlers.
            If (Not (Me.GetDrugListWithPagingDSCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base class completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the four-slot results array unchanged to
                ' GetDrugListWithPagingDSCompletedEventArgs.
                RaiseEvent GetDrugListWithPagingDSCompleted(Me, New GetDrugListWithPagingDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugListWithPagingObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDrugListWithPagingObj(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As Integer, ByVal ActiveOnly As Boolean, ByVal PageSize As Integer, ByVal ReturnPageNumber As Integer, ByVal AccountObj As Account, ByRef TotalRecordsAvailable As Integer, ByRef StatusFlag As Status, ByRef StatusMsg As String) As Drug()
            ' Sends the same ten inputs in the same order as GetDrugListWithPagingDS but under a
            ' different operation name; only the reply type differs, an array of Drug objects
            ' instead of a DataSet.
            Dim results() As Object = Me.Invoke("GetDrugListWithPagingObj", New Object() {SearchName, BeginsContains, NameFlag, RxFlag, SearchNameFields, PrescriberId, ActiveOnly, PageSize, ReturnPageNumber, AccountObj})
            ' The output slots match the paged DataSet search: 1 for the total, 2 for the status,
            ' 3 for the message.
            TotalRecordsAvailable = CType(results(1),Integer)
            ' The status is read from slot 2.
            StatusFlag = CType(results(2),Status)
            ' The message is read from slot 3.
            StatusMsg = CType(results(3),String)
            ' Slot 0 is cast to a Drug array holding the requested page of results.
            Return CType(results(0),Drug())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDrugListWithPagingObjAsync(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As Integer, ByVal ActiveOnly As Boolean, ByVal PageSize As Integer, ByVal ReturnPageNumber As Integer, ByVal AccountObj As Account)
            ' Forwards to the overload with user state, passing Nothing.
            Me.GetDrugListWithPagingObjAsync(SearchName, BeginsContains, NameFlag, RxFlag, SearchNameFields, PrescriberId, ActiveOnly, PageSize, ReturnPageNumber, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDrugListWithPagingObjAsync(ByVal SearchName As String, ByVal BeginsContains As SearchLike, ByVal NameFlag As NameType, ByVal RxFlag As RXType, ByVal SearchNameFields As SearchName, ByVal PrescriberId As Integer, ByVal ActiveOnly As Boolean, ByVal PageSize As Integer, ByVal ReturnPageNumber As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' Creates the delegate lazily, as the other operations do.
            If (Me.GetDrugListWithPagingObjOperationCompleted Is Nothing) Then
                ' Binds the handler that raises GetDrugListWithPagingObjCompleted.
                Me.GetDrugListWithPagingObjOperationCompleted = AddressOf Me.OnGetDrugListWithPagingObjOperationCompleted
            End If
            ' Sends the same ten values as the blocking call in the same order.
            Me.InvokeAsync("GetDrugListWithPagingObj", New Object() {SearchName, BeginsContains, NameFlag, RxFlag, SearchNameFields, PrescriberId, ActiveOnly, PageSize, ReturnPageNumber, AccountObj}, Me.GetDrugListWithPagingObjOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetDrugListWithPagingObj.
        ''' </summary>
        Private Sub OnGetDrugListWithPagingObjOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached, which also means a failed call
            ' goes unreported.
            If (Not (Me.GetDrugListWithPagingObjCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base class completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the results in GetDrugListWithPagingObjCompletedEventArgs with the
                ' caller's user state.
                RaiseEvent GetDrugListWithPagingObjCompleted(Me, New GetDrugListWithPagingObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetFormularyDetailDisplayHTML", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFormularyDetailDisplayHTML(ByVal UnqDrugId As Integer, ByVal PbmId As String, ByVal CopayId As String, ByVal FormularyId As String, ByVal CoverId As String, ByVal AltId As String, ByVal AccountObj As Account, ByRef ReportingDisplayFlags As String, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' Sends seven inputs: UnqDrugId, the five plan-related ids and AccountObj.
            ' ReportingDisplayFlags, StatusFlag and StatusMsg are ByRef outputs only and are not
            ' sent.
            Dim results() As Object = Me.Invoke("GetFormularyDetailDisplayHTML", New Object() {UnqDrugId, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj})
            ' The reply layout is: 0 for the HTML string, 1 for ReportingDisplayFlags, 2 for the
            ' status, 3 for the message.
            ReportingDisplayFlags = CType(results(1),String)
            ' The status is read from slot 2.
            StatusFlag = CType(results(2),Status)
            ' The message is read from slot 3.
            StatusMsg = CType(results(3),String)
            ' Returns the HTML string from slot 0 as the function result.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFormularyDetailDisplayHTMLAsync(ByVal UnqDrugId As Integer, ByVal PbmId As String, ByVal CopayId As String, ByVal FormularyId As String, ByVal CoverId As String, ByVal AltId As String, ByVal AccountObj As Account)
            ' Supplies Nothing as the user state and forwards the seven inputs.
            Me.GetFormularyDetailDisplayHTMLAsync(UnqDrugId, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFormularyDetailDisplayHTMLAsync(ByVal UnqDrugId As Integer, ByVal PbmId As String, ByVal CopayId As String, ByVal FormularyId As String, ByVal CoverId As String, ByVal AltId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The delegate for this operation is created on first use.
            If (Me.GetFormularyDetailDisplayHTMLOperationCompleted Is Nothing) Then
                ' Binds the handler that raises GetFormularyDetailDisplayHTMLCompleted.
                Me.GetFormularyDetailDisplayHTMLOperationCompleted = AddressOf Me.OnGetFormularyDetailDisplayHTMLOperationCompleted
            End If
            ' Sends the same seven-value array as the blocking call.
            Me.InvokeAsync("GetFormularyDetailDisplayHTML", New Object() {UnqDrugId, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj}, Me.GetFormularyDetailDisplayHTMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetFormularyDetailDisplayHTML.
        ''' </summary>
        Private Sub OnGetFormularyDetailDisplayHTMLOperationCompleted(ByVal arg As Object)
            ' Raises the event only when GetFormularyDetailDisplayHTMLCompleted has subscribers.
            If (Not (Me.GetFormularyDetailDisplayHTMLCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base class completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four-slot results array reaches subscribers unchanged.
                RaiseEvent GetFormularyDetailDisplayHTMLCompleted(Me, New GetFormularyDetailDisplayHTMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetFormularyDetailDisplayArr", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFormularyDetailDisplayArr(ByVal UnqDrugId As Integer, ByVal PbmId As String, ByVal CopayId As String, ByVal FormularyId As String, ByVal CoverId As String, ByVal AltId As String, ByVal AccountObj As Account, ByRef CoverageInfo() As String, ByRef CopayInfo() As String, ByRef PbmAlts() As String, ByRef TherAlts() As String, ByRef ReportingDisplayFlags As String, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' Sends the same seven inputs as GetFormularyDetailDisplayHTML, but the reply splits
            ' the detail into four string arrays plus the flags and status.
            Dim results() As Object = Me.Invoke("GetFormularyDetailDisplayArr", New Object() {UnqDrugId, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj})
            ' The reply has eight slots: 0 for the return string, 1 CoverageInfo, 2 CopayInfo, 3
            ' PbmAlts, 4 TherAlts, 5 ReportingDisplayFlags, 6 StatusFlag, 7 StatusMsg. Adding or
            ' reordering any output shifts every later index.
            CoverageInfo = CType(results(1),String())
            ' CopayInfo is read from slot 2.
            CopayInfo = CType(results(2),String())
            ' PbmAlts is read from slot 3 as a string array.
            PbmAlts = CType(results(3),String())
            ' TherAlts is read from slot 4.
            TherAlts = CType(results(4),String())
            ' ReportingDisplayFlags is at slot 5 here, not slot 1 as in the HTML variant.
            ReportingDisplayFlags = CType(results(5),String)
            ' The status is read from slot 6.
            StatusFlag = CType(results(6),Status)
            ' The message is read from slot 7, the last slot.
            StatusMsg = CType(results(7),String)
            ' The function result comes from slot 0, as in every operation in this class.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFormularyDetailDisplayArrAsync(ByVal UnqDrugId As Integer, ByVal PbmId As String, ByVal CopayId As String, ByVal FormularyId As String, ByVal CoverId As String, ByVal AltId As String, ByVal AccountObj As Account)
            ' Forwards the seven inputs with Nothing as the user state.
            Me.GetFormularyDetailDisplayArrAsync(UnqDrugId, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFormularyDetailDisplayArrAsync(ByVal UnqDrugId As Integer, ByVal PbmId As String, ByVal CopayId As String, ByVal FormularyId As String, ByVal CoverId As String, ByVal AltId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The delegate is built once and reused for this operation.
            If (Me.GetFormularyDetailDisplayArrOperationCompleted Is Nothing) Then
                ' Binds the handler that raises GetFormularyDetailDisplayArrCompleted.
                Me.GetFormularyDetailDisplayArrOperationCompleted = AddressOf Me.OnGetFormularyDetailDisplayArrOperationCompleted
            End If
            ' Returns at once; the four arrays, the flags and the status arrive later inside the
            ' event's results.
            Me.InvokeAsync("GetFormularyDetailDisplayArr", New Object() {UnqDrugId, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj}, Me.GetFormularyDetailDisplayArrOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetFormularyDetailDisplayArr.
        ''' </summary>
        Private Sub OnGetFormularyDetailDisplayArrOperationCompleted(ByVal arg As Object)
            ' Raises nothing when GetFormularyDetailDisplayArrCompleted has no handler.
            If (Not (Me.GetFormularyDetailDisplayArrCompletedEvent) Is Nothing) Then
                ' Casts the callback argument to the base class completion args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the eight-slot results array to the typed args unchanged.
                RaiseEvent GetFormularyDetailDisplayArrCompleted(Me, New GetFormularyDetailDisplayArrCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetFormularyDetailDisplayArrDetail", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFormularyDetailDisplayArrDetail(ByVal UnqDrugId As Integer, ByVal RxNorm As String, ByVal PbmId As String, ByVal CopayId As String, ByVal FormularyId As String, ByVal CoverId As String, ByVal AltId As String, ByVal AccountObj As Account, ByRef CoverageInfo() As String, ByRef CopayInfo() As String, ByRef PbmAlts() As DrugAlt, ByRef TherAlts() As DrugAlt, ByRef ReportingDisplayFlags As String, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' Sends eight inputs: the seven of GetFormularyDetailDisplayArr, with RxNorm inserted
            ' second, right after UnqDrugId.
            Dim results() As Object = Me.Invoke("GetFormularyDetailDisplayArrDetail", New Object() {UnqDrugId, RxNorm, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj})
            ' The slot positions match GetFormularyDetailDisplayArr: CoverageInfo at 1, CopayInfo
            ' at 2.
            CoverageInfo = CType(results(1),String())
            CopayInfo = CType(results(2),String())
            ' PbmAlts and TherAlts come back as DrugAlt arrays here rather than string arrays,
            ' though they keep slots 3 and 4.
            PbmAlts = CType(results(3),DrugAlt())
            TherAlts = CType(results(4),DrugAlt())
            ' ReportingDisplayFlags is read from slot 5, then the status from 6 and the message
            ' from 7.
            ReportingDisplayFlags = CType(results(5),String)
            StatusFlag = CType(results(6),Status)
            StatusMsg = CType(results(7),String)
            ' The function result comes from slot 0.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFormularyDetailDisplayArrDetailAsync(ByVal UnqDrugId As Integer, ByVal RxNorm As String, ByVal PbmId As String, ByVal CopayId As String, ByVal FormularyId As String, ByVal CoverId As String, ByVal AltId As String, ByVal AccountObj As Account)
            ' Forwards the eight inputs with Nothing as the user state.
            Me.GetFormularyDetailDisplayArrDetailAsync(UnqDrugId, RxNorm, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFormularyDetailDisplayArrDetailAsync(ByVal UnqDrugId As Integer, ByVal RxNorm As String, ByVal PbmId As String, ByVal CopayId As String, ByVal FormularyId As String, ByVal CoverId As String, ByVal AltId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The delegate for this operation is created on the first asynchronous call and reused
            ' by later ones.
            If (Me.GetFormularyDetailDisplayArrDetailOperationCompleted Is Nothing) Then
                ' Binds the callback that receives the completed
                ' GetFormularyDetailDisplayArrDetail call.
                Me.GetFormularyDetailDisplayArrDetailOperationCompleted = AddressOf Me.OnGetFormularyDetailDisplayArrDetailOperationCompleted
            End If
            ' Sends the same eight-value array as the blocking call, with RxNorm second, and
            ' returns without waiting.
            Me.InvokeAsync("GetFormularyDetailDisplayArrDetail", New Object() {UnqDrugId, RxNorm, PbmId, CopayId, FormularyId, CoverId, AltId, AccountObj}, Me.GetFormularyDetailDisplayArrDetailOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
