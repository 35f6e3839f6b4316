' Wraps remote SOAP operations as client methods on the partial class, each in a blocking form and
' an event-based asynchronous form. A blocking call packs its inputs into an object array in
' declared order and hands it to the inherited Invoke. It then unpacks the reply array: slot 0 is
' the return value, and slots 1 and 2 fill the ByRef StatusFlag and StatusMsg. An asynchronous
' call builds a per-operation completion delegate on first use, stores it in a field and passes
' the same inputs to InvokeAsync. The matching private handler turns the framework's
' InvokeCompletedEventArgs into a typed args object and raises that operation's Completed event.
' The operation name string, the method name, the attribute's action and the argument order have
' to stay in step for the framework to build each request.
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
        ''' Starts GetFrequencyDS without blocking: the method returns once the request is queued,
        ''' and the outcome arrives later through the GetFrequencyDSCompleted event. userState
        ''' travels unchanged to that event, so a caller with several requests in flight can match
        ''' each reply to its request.
        ''' </summary>
        Public Overloads Sub GetFrequencyDSAsync(ByVal SearchName As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The completion delegate is created only when its field is still Nothing, so every
            ' later call on this instance reuses that one delegate instead of allocating a new
            ' one.
            If (Me.GetFrequencyDSOperationCompleted Is Nothing) Then
                Me.GetFrequencyDSOperationCompleted = AddressOf Me.OnGetFrequencyDSOperationCompleted
            End If
            ' Only the search name and account go into the request; their order in the array has
            ' to match the operation's parameter order, because the framework serializes the
            ' values by position.
            Me.InvokeAsync("GetFrequencyDS", New Object() {SearchName, AccountObj}, Me.GetFrequencyDSOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Called by the framework when the request finishes, with an InvokeCompletedEventArgs
        ''' boxed as Object; it adapts that into the typed args the event declares.
        ''' </summary>
        Private Sub OnGetFrequencyDSOperationCompleted(ByVal arg As Object)
            ' GetFrequencyDSCompletedEvent is the hidden backing delegate VB creates for the
            ' GetFrequencyDSCompleted event; testing it first skips building event args when no
            ' handler is attached.
            If (Not (Me.GetFrequencyDSCompletedEvent) Is Nothing) Then
                ' The cast is needed because the callback parameter is a plain Object; an argument
                ' of any other type would fail here with an InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass straight through, so a failed or
                ' cancelled call still raises the event, and handlers must check Error and
                ' Cancelled before using Results.
                RaiseEvent GetFrequencyDSCompleted(Me, New GetFrequencyDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Literal, wrapped document style: the inputs travel inside one element named after the
        ''' operation, the reply is unwrapped the same way, and the action string here tells the
        ''' server which operation to run.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDirectionsDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetDirectionsDS(ByVal SearchName As String, ByVal uom As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Invoke finds this method by the name string to read its attribute, so renaming the
            ' method without the string breaks the call. It blocks until the reply arrives and
            ' throws on a SOAP fault or a transport failure, leaving both ByRef outputs untouched.
            Dim results() As Object = Me.Invoke("GetDirectionsDS", New Object() {SearchName, uom, AccountObj})
            ' Reply slots hold the return value first, then the ByRef outputs in declared order;
            ' for a reply of {ds, flagValue, "msg"}, StatusFlag gets flagValue and StatusMsg gets
            ' "msg". Whatever the caller passed in for these two is never sent and is overwritten.
            StatusFlag = CType(results(1), Status)
            StatusMsg = CType(results(2), String)
            ' The DataSet is returned after both status outputs are set, so a caller reading only
            ' StatusFlag still sees the reply's status; a Nothing slot comes back as Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Convenience overload that supplies Nothing as userState, so completed events from
        ''' overlapping calls made through it carry no state to tell them apart.
        ''' </summary>
        Public Overloads Sub GetDirectionsDSAsync(ByVal SearchName As String, ByVal uom As String, ByVal AccountObj As Account)
            Me.GetDirectionsDSAsync(SearchName, uom, AccountObj, Nothing)
        End Sub

        ''' <summary>
        ''' Passes SearchName, uom and AccountObj in that order; the reply, including the status
        ''' values in Results slots 1 and 2, reaches the caller only through
        ''' GetDirectionsDSCompleted.
        ''' </summary>
        Public Overloads Sub GetDirectionsDSAsync(ByVal SearchName As String, ByVal uom As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' Same lazy one-time delegate creation as the other operations; each operation keeps
            ' its own field, so their completions never cross.
            If (Me.GetDirectionsDSOperationCompleted Is Nothing) Then
                Me.GetDirectionsDSOperationCompleted = AddressOf Me.OnGetDirectionsDSOperationCompleted
            End If
            ' userState is handed to the framework alongside the inputs and comes back on the
            ' completion args; it is not part of the request body.
            Me.InvokeAsync("GetDirectionsDS", New Object() {SearchName, uom, AccountObj}, Me.GetDirectionsDSOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Reached once per finished GetDirectionsDS request, on whatever context the framework
        ''' posts completions to.
        ''' </summary>
        Private Sub OnGetDirectionsDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDirectionsDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed over, so the DataSet sits at index 0 and the
                ' two status values at indexes 1 and 2, in the same layout the blocking call
                ' unpacks.
                RaiseEvent GetDirectionsDSCompleted(Me, New GetDirectionsDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This operation takes only the account, so the wrapped request element holds a single
        ''' child.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetDrugQtyUofMDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetDrugQtyUofMDS(ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' A one-element input array; the reply still has three slots because the two ByRef
            ' outputs come back after the return value.
            Dim results() As Object = Me.Invoke("GetDrugQtyUofMDS", New Object() {AccountObj})
            StatusFlag = CType(results(1), Status)
            StatusMsg = CType(results(2), String)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Starts GetDrugQtyUofMDS with no userState; the result is delivered only through
        ''' GetDrugQtyUofMDSCompleted.
        ''' </summary>
        Public Overloads Sub GetDrugQtyUofMDSAsync(ByVal AccountObj As Account)
            Me.GetDrugQtyUofMDSAsync(AccountObj, Nothing)
        End Sub

        ''' <summary>
        ''' Reuses the stored completion delegate when present, then queues the single-argument
        ''' request.
        ''' </summary>
        Public Overloads Sub GetDrugQtyUofMDSAsync(ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetDrugQtyUofMDSOperationCompleted Is Nothing) Then
                Me.GetDrugQtyUofMDSOperationCompleted = AddressOf Me.OnGetDrugQtyUofMDSOperationCompleted
            End If
            Me.InvokeAsync("GetDrugQtyUofMDS", New Object() {AccountObj}, Me.GetDrugQtyUofMDSOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Does nothing when no handler is attached, so a reply to an unobserved call is dropped
        ''' without error.
        ''' </summary>
        Private Sub OnGetDrugQtyUofMDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDrugQtyUofMDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDrugQtyUofMDSCompleted(Me, New GetDrugQtyUofMDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' DrugIdsToConvert is an array sent as one wrapped parameter, followed by the source label
        ''' and the account.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/ConvertDrugIds", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function ConvertDrugIds(ByVal DrugIdsToConvert() As String, ByVal DrugIdSource As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' The whole string array occupies a single slot of the input array; the framework
            ' serializes its elements, not the array slot, into the request.
            Dim results() As Object = Me.Invoke("ConvertDrugIds", New Object() {DrugIdsToConvert, DrugIdSource, AccountObj})
            StatusFlag = CType(results(1), Status)
            StatusMsg = CType(results(2), String)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards to the four-argument overload with Nothing for userState, keeping one code path
        ''' for queuing the request.
        ''' </summary>
        Public Overloads Sub ConvertDrugIdsAsync(ByVal DrugIdsToConvert() As String, ByVal DrugIdSource As String, ByVal AccountObj As Account)
            Me.ConvertDrugIdsAsync(DrugIdsToConvert, DrugIdSource, AccountObj, Nothing)
        End Sub

        ''' <summary>
        ''' The array reference is stored for the pending request, so changing its contents after
        ''' this call returns but before the request is sent can change what the server receives.
        ''' </summary>
        Public Overloads Sub ConvertDrugIdsAsync(ByVal DrugIdsToConvert() As String, ByVal DrugIdSource As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.ConvertDrugIdsOperationCompleted Is Nothing) Then
                Me.ConvertDrugIdsOperationCompleted = AddressOf Me.OnConvertDrugIdsOperationCompleted
            End If
            Me.InvokeAsync("ConvertDrugIds", New Object() {DrugIdsToConvert, DrugIdSource, AccountObj}, Me.ConvertDrugIdsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises ConvertDrugIdsCompleted with a converted DataSet or with the error, under the
        ''' same rules as the other completion handlers.
        ''' </summary>
        Private Sub OnConvertDrugIdsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConvertDrugIdsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConvertDrugIdsCompleted(Me, New ConvertDrugIdsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes one integer drug id, four id or code arrays, four Include switches and the
        ''' account, ten inputs in all, with the two status values returned by reference.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetAlertsAllDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetAlertsAllDS(ByVal DrugId As Integer, ByVal AllergyIdArray() As Integer, ByVal CurMedGenericIdArray() As String, ByVal ConditionIdArray() As Integer, ByVal ICD9CodeArray() As String, ByVal IncludeDrugAllergy As Boolean, ByVal IncludeDrugDrug As Boolean, ByVal IncludeDrugCondition As Boolean, ByVal IncludeDupTherapy As Boolean, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Value-type inputs such as DrugId and the four Booleans are boxed into the object
            ' array; swapping two adjacent Booleans here would still compile but send each switch
            ' under the wrong parameter.
            Dim results() As Object = Me.Invoke("GetAlertsAllDS", New Object() {DrugId, AllergyIdArray, CurMedGenericIdArray, ConditionIdArray, ICD9CodeArray, IncludeDrugAllergy, IncludeDrugDrug, IncludeDrugCondition, IncludeDupTherapy, AccountObj})
            StatusFlag = CType(results(1), Status)
            StatusMsg = CType(results(2), String)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Same ten inputs as the blocking call, with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetAlertsAllDSAsync(ByVal DrugId As Integer, ByVal AllergyIdArray() As Integer, ByVal CurMedGenericIdArray() As String, ByVal ConditionIdArray() As Integer, ByVal ICD9CodeArray() As String, ByVal IncludeDrugAllergy As Boolean, ByVal IncludeDrugDrug As Boolean, ByVal IncludeDrugCondition As Boolean, ByVal IncludeDupTherapy As Boolean, ByVal AccountObj As Account)
            Me.GetAlertsAllDSAsync(DrugId, AllergyIdArray, CurMedGenericIdArray, ConditionIdArray, ICD9CodeArray, IncludeDrugAllergy, IncludeDrugDrug, IncludeDrugCondition, IncludeDupTherapy, AccountObj, Nothing)
        End Sub

        ''' <summary>
        ''' The ten-argument list here has to stay identical in order to the one in GetAlertsAllDS,
        ''' since both describe the same request.
        ''' </summary>
        Public Overloads Sub GetAlertsAllDSAsync(ByVal DrugId As Integer, ByVal AllergyIdArray() As Integer, ByVal CurMedGenericIdArray() As String, ByVal ConditionIdArray() As Integer, ByVal ICD9CodeArray() As String, ByVal IncludeDrugAllergy As Boolean, ByVal IncludeDrugDrug As Boolean, ByVal IncludeDrugCondition As Boolean, ByVal IncludeDupTherapy As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetAlertsAllDSOperationCompleted Is Nothing) Then
                Me.GetAlertsAllDSOperationCompleted = AddressOf Me.OnGetAlertsAllDSOperationCompleted
            End If
            ' If the server fails, the error is carried to the completed event rather than thrown
            ' here, because InvokeAsync only queues the call.
            Me.InvokeAsync("GetAlertsAllDS", New Object() {DrugId, AllergyIdArray, CurMedGenericIdArray, ConditionIdArray, ICD9CodeArray, IncludeDrugAllergy, IncludeDrugDrug, IncludeDrugCondition, IncludeDupTherapy, AccountObj}, Me.GetAlertsAllDSOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Wraps the finished GetAlertsAllDS call in its typed args and raises
        ''' GetAlertsAllDSCompleted when a handler exists.
        ''' </summary>
        Private Sub OnGetAlertsAllDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAlertsAllDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAlertsAllDSCompleted(Me, New GetAlertsAllDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' First of four operations that take the same nine inputs (a Pharmacy search object, seven
        ''' Boolean filters and the account) and differ only in what they return; this one returns a
        ''' DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPharmacyDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetPharmacyDS(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' The seven Booleans are sent in the order ActiveOnly, IncludeRetail,
            ' IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm,
            ' IncludeTwentyFourHour.
            Dim results() As Object = Me.Invoke("GetPharmacyDS", New Object() {PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj})
            StatusFlag = CType(results(1), Status)
            StatusMsg = CType(results(2), String)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Forwards the nine filters and the account with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetPharmacyDSAsync(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account)
            Me.GetPharmacyDSAsync(PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj, Nothing)
        End Sub

        ''' <summary>
        ''' Keeps a separate completion delegate from the XML, object and detail variants, so each
        ''' raises only its own event.
        ''' </summary>
        Public Overloads Sub GetPharmacyDSAsync(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPharmacyDSOperationCompleted Is Nothing) Then
                Me.GetPharmacyDSOperationCompleted = AddressOf Me.OnGetPharmacyDSOperationCompleted
            End If
            Me.InvokeAsync("GetPharmacyDS", New Object() {PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj}, Me.GetPharmacyDSOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetPharmacyDSCompleted with the raw Results array so the DataSet and status
        ''' values remain reachable.
        ''' </summary>
        Private Sub OnGetPharmacyDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPharmacyDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPharmacyDSCompleted(Me, New GetPharmacyDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same inputs as GetPharmacyDS, but the return slot holds a String instead of a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPharmacyXML", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetPharmacyXML(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' The request differs from GetPharmacyDS only in the operation name string, which
            ' selects this method's attribute and action.
            Dim results() As Object = Me.Invoke("GetPharmacyXML", New Object() {PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj})
            StatusFlag = CType(results(1), Status)
            StatusMsg = CType(results(2), String)
            ' The String return is taken as is, and Nothing comes back as Nothing.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Queues GetPharmacyXML without userState.
        ''' </summary>
        Public Overloads Sub GetPharmacyXMLAsync(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account)
            Me.GetPharmacyXMLAsync(PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj, Nothing)
        End Sub

        ''' <summary>
        ''' The completed event is GetPharmacyXMLCompleted, so handlers for the DataSet variant do
        ''' not fire for this call.
        ''' </summary>
        Public Overloads Sub GetPharmacyXMLAsync(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPharmacyXMLOperationCompleted Is Nothing) Then
                Me.GetPharmacyXMLOperationCompleted = AddressOf Me.OnGetPharmacyXMLOperationCompleted
            End If
            Me.InvokeAsync("GetPharmacyXML", New Object() {PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj}, Me.GetPharmacyXMLOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Converts the finished GetPharmacyXML call into its typed args and raises the event if
        ''' anyone listens.
        ''' </summary>
        Private Sub OnGetPharmacyXMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPharmacyXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPharmacyXMLCompleted(Me, New GetPharmacyXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same nine inputs again, returning an array of Pharmacy objects rather than a DataSet or
        ''' a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPharmacyObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetPharmacyObj(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As Pharmacy()
            ' Slot 0 of the reply is expected to hold a Pharmacy array; the cast on return fails
            ' if the reply carries a different type.
            Dim results() As Object = Me.Invoke("GetPharmacyObj", New Object() {PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj})
            StatusFlag = CType(results(1), Status)
            StatusMsg = CType(results(2), String)
            ' An empty reply array is returned as an empty array, and a missing one as Nothing, so
            ' callers have to handle both.
            Return CType(results(0), Pharmacy())
        End Function

        ''' <summary>
        ''' Queues GetPharmacyObj with Nothing for userState.
        ''' </summary>
        Public Overloads Sub GetPharmacyObjAsync(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account)
            Me.GetPharmacyObjAsync(PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj, Nothing)
        End Sub

        ''' <summary>
        ''' The completion delegate and event are specific to GetPharmacyObj; the request body
        ''' matches the blocking form.
        ''' </summary>
        Public Overloads Sub GetPharmacyObjAsync(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPharmacyObjOperationCompleted Is Nothing) Then
                Me.GetPharmacyObjOperationCompleted = AddressOf Me.OnGetPharmacyObjOperationCompleted
            End If
            Me.InvokeAsync("GetPharmacyObj", New Object() {PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj}, Me.GetPharmacyObjOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Hands the framework's results to GetPharmacyObjCompleted only when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnGetPharmacyObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPharmacyObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPharmacyObjCompleted(Me, New GetPharmacyObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Searches with an Organization object whose fields serve as the criteria and returns
        ''' matching Organization records; it takes only two inputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPharmacyGeoObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetPharmacyGeoObj(ByVal SearchOrgFields As Organization, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As Organization()
            ' Two-slot input array: the search fields first, then the account.
            Dim results() As Object = Me.Invoke("GetPharmacyGeoObj", New Object() {SearchOrgFields, AccountObj})
            StatusFlag = CType(results(1), Status)
            StatusMsg = CType(results(2), String)
            ' Casts reply slot 0 to an Organization array after the status outputs are filled.
            Return CType(results(0), Organization())
        End Function

        ''' <summary>
        ''' Starts GetPharmacyGeoObj with no userState.
        ''' </summary>
        Public Overloads Sub GetPharmacyGeoObjAsync(ByVal SearchOrgFields As Organization, ByVal AccountObj As Account)
            Me.GetPharmacyGeoObjAsync(SearchOrgFields, AccountObj, Nothing)
        End Sub

        ''' <summary>
        ''' Shares its input shape with GetPharmacyGeoWTypeObj but keeps its own delegate field and
        ''' event.
        ''' </summary>
        Public Overloads Sub GetPharmacyGeoObjAsync(ByVal SearchOrgFields As Organization, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPharmacyGeoObjOperationCompleted Is Nothing) Then
                Me.GetPharmacyGeoObjOperationCompleted = AddressOf Me.OnGetPharmacyGeoObjOperationCompleted
            End If
            Me.InvokeAsync("GetPharmacyGeoObj", New Object() {SearchOrgFields, AccountObj}, Me.GetPharmacyGeoObjOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetPharmacyGeoObjCompleted carrying the results, error and cancellation state.
        ''' </summary>
        Private Sub OnGetPharmacyGeoObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPharmacyGeoObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPharmacyGeoObjCompleted(Me, New GetPharmacyGeoObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes the same Organization search input as GetPharmacyGeoObj but returns Organization2
        ''' records.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPharmacyGeoWTypeObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetPharmacyGeoWTypeObj(ByVal SearchOrgFields As Organization, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As Organization2()
            ' Only the operation name string distinguishes this request from GetPharmacyGeoObj, so
            ' a wrong name here would silently run the other search.
            Dim results() As Object = Me.Invoke("GetPharmacyGeoWTypeObj", New Object() {SearchOrgFields, AccountObj})
            StatusFlag = CType(results(1), Status)
            StatusMsg = CType(results(2), String)
            ' The cast targets Organization2 arrays; an Organization array in this slot would fail
            ' the cast.
            Return CType(results(0), Organization2())
        End Function

        ''' <summary>
        ''' Queues GetPharmacyGeoWTypeObj without userState.
        ''' </summary>
        Public Overloads Sub GetPharmacyGeoWTypeObjAsync(ByVal SearchOrgFields As Organization, ByVal AccountObj As Account)
            Me.GetPharmacyGeoWTypeObjAsync(SearchOrgFields, AccountObj, Nothing)
        End Sub

        ''' <summary>
        ''' Lazily stores its completion delegate, then queues the two-argument request.
        ''' </summary>
        Public Overloads Sub GetPharmacyGeoWTypeObjAsync(ByVal SearchOrgFields As Organization, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPharmacyGeoWTypeObjOperationCompleted Is Nothing) Then
                Me.GetPharmacyGeoWTypeObjOperationCompleted = AddressOf Me.OnGetPharmacyGeoWTypeObjOperationCompleted
            End If
            Me.InvokeAsync("GetPharmacyGeoWTypeObj", New Object() {SearchOrgFields, AccountObj}, Me.GetPharmacyGeoWTypeObjOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Converts the completion into GetPharmacyGeoWTypeObjCompletedEventArgs and raises the
        ''' event.
        ''' </summary>
        Private Sub OnGetPharmacyGeoWTypeObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPharmacyGeoWTypeObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPharmacyGeoWTypeObjCompleted(Me, New GetPharmacyGeoWTypeObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Fourth operation taking the shared nine pharmacy inputs; it returns PharmacyDetail
        ''' records.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPharmacyDetailObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetPharmacyDetailObj(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As PharmacyDetail()
            ' The input array is built exactly as in GetPharmacyDS, so any change to the pharmacy
            ' filter list has to be made in all four variants and in their async overloads.
            Dim results() As Object = Me.Invoke("GetPharmacyDetailObj", New Object() {PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj})
            StatusFlag = CType(results(1), Status)
            StatusMsg = CType(results(2), String)
            ' Returns the PharmacyDetail array from slot 0, or Nothing when the reply has none.
            Return CType(results(0), PharmacyDetail())
        End Function

        ''' <summary>
        ''' Forwards to the ten-argument overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetPharmacyDetailObjAsync(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account)
            Me.GetPharmacyDetailObjAsync(PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj, Nothing)
        End Sub

        ''' <summary>
        ''' Queues GetPharmacyDetailObj; its result comes back only through
        ''' GetPharmacyDetailObjCompleted.
        ''' </summary>
        Public Overloads Sub GetPharmacyDetailObjAsync(ByVal PharmacyObj As Pharmacy, ByVal ActiveOnly As Boolean, ByVal IncludeRetail As Boolean, ByVal IncludeMailOrder As Boolean, ByVal IncludeFax As Boolean, ByVal IncludeSpecialty As Boolean, ByVal IncludeLongTerm As Boolean, ByVal IncludeTwentyFourHour As Boolean, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPharmacyDetailObjOperationCompleted Is Nothing) Then
                Me.GetPharmacyDetailObjOperationCompleted = AddressOf Me.OnGetPharmacyDetailObjOperationCompleted
            End If
            Me.InvokeAsync("GetPharmacyDetailObj", New Object() {PharmacyObj, ActiveOnly, IncludeRetail, IncludeMailOrder, IncludeFax, IncludeSpecialty, IncludeLongTerm, IncludeTwentyFourHour, AccountObj}, Me.GetPharmacyDetailObjOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetPharmacyDetailObjCompleted with the typed args when a handler is attached.
        ''' </summary>
        Private Sub OnGetPharmacyDetailObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPharmacyDetailObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPharmacyDetailObjCompleted(Me, New GetPharmacyDetailObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Looks up allergy data by a search name for the given account and returns a DataSet plus
        ''' the two status outputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetAllergyDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetAllergyDS(ByVal SearchName As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' The input array holds the search name and the account in that order.
            Dim results() As Object = Me.Invoke("GetAllergyDS", New Object() {SearchName, AccountObj})
            StatusFlag = CType(results(1), Status)
            StatusMsg = CType(results(2), String)
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Starts GetAllergyDS with no userState, so the completed event gets Nothing back as its
        ''' state.
        ''' </summary>
        Public Overloads Sub GetAllergyDSAsync(ByVal SearchName As String, ByVal AccountObj As Account)
            Me.GetAllergyDSAsync(SearchName, AccountObj, Nothing)
        End Sub

        ''' <summary>
        ''' The completion delegate is created on the first asynchronous allergy search and reused
        ''' afterwards.
        ''' </summary>
        Public Overloads Sub GetAllergyDSAsync(ByVal SearchName As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetAllergyDSOperationCompleted Is Nothing) Then
                Me.GetAllergyDSOperationCompleted = AddressOf Me.OnGetAllergyDSOperationCompleted
            End If
            ' Queues the request and returns at once; the outcome reaches the caller only through
            ' the completion handler and its event.
            Me.InvokeAsync("GetAllergyDS", New Object() {SearchName, AccountObj}, Me.GetAllergyDSOperationCompleted, userState)
        End Sub

    End Class

End Namespace
