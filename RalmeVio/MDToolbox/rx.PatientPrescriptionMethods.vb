' Wraps remote SOAP operations that each take an Account object plus operation-specific inputs and
' return a result together with a Status flag and a message. Each operation follows the same
' three-part pattern. A blocking function packs the ByVal inputs into an object array and passes
' it to the inherited Invoke, then unpacks the returned array by fixed position into its return
' value and ByRef outputs. A pair of Async overloads starts the same request through InvokeAsync
' without blocking. A private completion handler, stored in a per-operation field on first use,
' wraps the framework's InvokeCompletedEventArgs in an operation-specific args object and raises
' the matching Completed event.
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
        ''' The attribute fixes the SOAPAction header and the request and response namespaces. With
        ''' Literal use and Wrapped style, the request body is a single element named after the
        ''' method, with one child per parameter named after that parameter. Renaming a ByVal
        ''' parameter therefore changes what the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/eSendCancelRx", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function eSendCancelRx(ByVal NewRxMessageId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef RouteStatusFlag As RXRouteStatus, ByRef StatusMsg As String) As String
            ' Invoke finds this method's SOAP description by the name string, so the string must
            ' stay identical to the function name. Only the ByVal inputs go into the array, in
            ' declaration order. Invoke blocks until the reply arrives and throws on a SOAP fault
            ' or a transport failure, in which case none of the ByRef outputs below are assigned.
            Dim results() As Object = Me.Invoke("eSendCancelRx", New Object() {NewRxMessageId, AccountObj})
            ' The returned array holds the return value at index 0, then the out values in
            ' response order. Here it has four entries, {return string, Status, RXRouteStatus,
            ' message}, so the route status is at index 2 and the message at index 3. Shifting an
            ' index would raise an InvalidCastException or put a value into the wrong output.
            StatusFlag = CType(results(1),Status)
            RouteStatusFlag = CType(results(2),RXRouteStatus)
            StatusMsg = CType(results(3),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState, so Completed handlers cannot tell apart concurrent
        ''' calls made through this overload by their state.
        ''' </summary>
        Public Overloads Sub eSendCancelRxAsync(ByVal NewRxMessageId As String, ByVal AccountObj As Account)
            Me.eSendCancelRxAsync(NewRxMessageId, AccountObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync returns at once and captures the caller's asynchronous operation context.
        ''' The completion callback is later posted through that context, so a call started on a UI
        ''' thread gets its handler run on that thread.
        ''' </summary>
        Public Overloads Sub eSendCancelRxAsync(ByVal NewRxMessageId As String, ByVal AccountObj As Account, ByVal userState As Object)
            ' The delegate is created on the first asynchronous call and kept in its field, so
            ' later calls reuse one instance instead of allocating a new one each time.
            If (Me.eSendCancelRxOperationCompleted Is Nothing) Then
                Me.eSendCancelRxOperationCompleted = AddressOf Me.OneSendCancelRxOperationCompleted
            End If
            ' Sends the same two-element input array as the blocking call. A non-Nothing userState
            ' that a still-pending call on this client already uses is rejected by InvokeAsync, so
            ' give each outstanding request its own state object.
            Me.InvokeAsync("eSendCancelRx", New Object() {NewRxMessageId, AccountObj}, Me.eSendCancelRxOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous request ends, whether it succeeded, failed or was cancelled.
        ''' arg is the InvokeCompletedEventArgs built by the base class, whose Results array uses
        ''' the same layout as the blocking call, here four entries.
        ''' </summary>
        Private Sub OneSendCancelRxOperationCompleted(ByVal arg As Object)
            ' Each event has a hidden delegate field named with the suffix Event, so this tests
            ' whether any handler is attached. Without one, the results and any error are dropped
            ' silently, so a caller that needs the error must subscribe before starting the call.
            If (Not (Me.eSendCancelRxCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed through rather than thrown here, so the
                ' subscriber must check them before reading results.
                RaiseEvent eSendCancelRxCompleted(Me, New eSendCancelRxCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one prescriber, patient, prescription and account, and returns a string plus a
        ''' Status flag and a message. Unlike the cancel call, it has no route status output.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/UpdatePrinted", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePrinted(ByVal PrescriberObj As Prescriber, ByVal PatientObj As Patient, ByVal PrescriptionObj As Prescription, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' The four objects go into the array in parameter order, which is also the child order
            ' of the wrapped request element.
            Dim results() As Object = Me.Invoke("UpdatePrinted", New Object() {PrescriberObj, PatientObj, PrescriptionObj, AccountObj})
            ' The result array has three entries here: {return string, Status, message}. The
            ' message therefore sits at index 2, not at index 3 as in the cancel call.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the state and otherwise behaves like the five-argument overload.
        ''' </summary>
        Public Overloads Sub UpdatePrintedAsync(ByVal PrescriberObj As Prescriber, ByVal PatientObj As Patient, ByVal PrescriptionObj As Prescription, ByVal AccountObj As Account)
            Me.UpdatePrintedAsync(PrescriberObj, PatientObj, PrescriptionObj, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub UpdatePrintedAsync(ByVal PrescriberObj As Prescriber, ByVal PatientObj As Patient, ByVal PrescriptionObj As Prescription, ByVal AccountObj As Account, ByVal userState As Object)
            ' Each operation has its own delegate field and handler. When this block is copied for
            ' a new operation, both names must change, or the completions of two operations would
            ' raise a single event.
            If (Me.UpdatePrintedOperationCompleted Is Nothing) Then
                Me.UpdatePrintedOperationCompleted = AddressOf Me.OnUpdatePrintedOperationCompleted
            End If
            ' The input array must match the blocking function's parameters in count and order,
            ' because InvokeAsync serializes against the same method description found by name.
            Me.InvokeAsync("UpdatePrinted", New Object() {PrescriberObj, PatientObj, PrescriptionObj, AccountObj}, Me.UpdatePrintedOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdatePrintedOperationCompleted(ByVal arg As Object)
            ' If nothing subscribes to UpdatePrintedCompleted, the server's status flag and
            ' message from an asynchronous call are never seen.
            If (Not (Me.UpdatePrintedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdatePrintedCompleted(Me, New UpdatePrintedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uploads prescriber and location lists along with a patient's medications, allergies,
        ''' conditions and current vitals. It can optionally ask for an eligibility check tied to an
        ''' encounter date and a prescriber.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/UpdateDataForScreens", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDataForScreens(ByVal Prescribers() As Prescriber, ByVal Locations() As Location, ByVal PatientObj As Patient, ByVal PatientMedications() As MedicationRecord, ByVal PatientAllergies() As AllergyRecord, ByVal PatientConditions() As ConditionRecord, ByVal PatientCurrentVitals As VitalRecord, ByVal CheckPatEligibility As Boolean, ByVal EligCheckEncounterDate As Date, ByVal EligCheckPrescriber As Prescriber, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' All eleven inputs are sent in this exact order. CheckPatEligibility and
            ' EligCheckEncounterDate are value types, so they are serialized even when the check
            ' is off. The date then goes out as whatever the caller passed, for example
            ' Date.MinValue if it was never set.
            Dim results() As Object = Me.Invoke("UpdateDataForScreens", New Object() {Prescribers, Locations, PatientObj, PatientMedications, PatientAllergies, PatientConditions, PatientCurrentVitals, CheckPatEligibility, EligCheckEncounterDate, EligCheckPrescriber, AccountObj})
            ' Same three-entry layout as UpdatePrinted: {return string, Status, message}.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UpdateDataForScreensAsync(ByVal Prescribers() As Prescriber, ByVal Locations() As Location, ByVal PatientObj As Patient, ByVal PatientMedications() As MedicationRecord, ByVal PatientAllergies() As AllergyRecord, ByVal PatientConditions() As ConditionRecord, ByVal PatientCurrentVitals As VitalRecord, ByVal CheckPatEligibility As Boolean, ByVal EligCheckEncounterDate As Date, ByVal EligCheckPrescriber As Prescriber, ByVal AccountObj As Account)
            ' Forwards all eleven inputs unchanged, adding Nothing as the state.
            Me.UpdateDataForScreensAsync(Prescribers, Locations, PatientObj, PatientMedications, PatientAllergies, PatientConditions, PatientCurrentVitals, CheckPatEligibility, EligCheckEncounterDate, EligCheckPrescriber, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub UpdateDataForScreensAsync(ByVal Prescribers() As Prescriber, ByVal Locations() As Location, ByVal PatientObj As Patient, ByVal PatientMedications() As MedicationRecord, ByVal PatientAllergies() As AllergyRecord, ByVal PatientConditions() As ConditionRecord, ByVal PatientCurrentVitals As VitalRecord, ByVal CheckPatEligibility As Boolean, ByVal EligCheckEncounterDate As Date, ByVal EligCheckPrescriber As Prescriber, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.UpdateDataForScreensOperationCompleted Is Nothing) Then
                Me.UpdateDataForScreensOperationCompleted = AddressOf Me.OnUpdateDataForScreensOperationCompleted
            End If
            ' This array is rebuilt separately from the blocking call's array. If a parameter is
            ' added to the synchronous function, it must be inserted at the same position here and
            ' in both Async overloads, or InvokeAsync will not match the method description.
            Me.InvokeAsync("UpdateDataForScreens", New Object() {Prescribers, Locations, PatientObj, PatientMedications, PatientAllergies, PatientConditions, PatientCurrentVitals, CheckPatEligibility, EligCheckEncounterDate, EligCheckPrescriber, AccountObj}, Me.UpdateDataForScreensOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDataForScreensOperationCompleted(ByVal arg As Object)
            ' Only the first completion handler assignment is kept. Every later call to this
            ' operation's Async overloads reports through this method and the
            ' UpdateDataForScreensCompleted event.
            If (Not (Me.UpdateDataForScreensCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateDataForScreensCompleted(Me, New UpdateDataForScreensCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up one patient's prescriptions by patient id. Three operations take the same two
        ''' inputs and differ only in result shape: a DataSet here, a string in the XML variant, and
        ''' a MedicationRecord array in the Obj variant.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPrescriptionsForPatient", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPrescriptionsForPatient(ByVal PatientId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' Sends a two-element array: patient id, then account.
            Dim results() As Object = Me.Invoke("GetPrescriptionsForPatient", New Object() {PatientId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' CType of a Nothing entry yields Nothing instead of throwing, so a reply without a
            ' data set reaches the caller as Nothing. Check both StatusFlag and the result before
            ' use.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetPrescriptionsForPatientAsync(ByVal PatientId As String, ByVal AccountObj As Account)
            ' Forwards with Nothing as the state.
            Me.GetPrescriptionsForPatientAsync(PatientId, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub GetPrescriptionsForPatientAsync(ByVal PatientId As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPrescriptionsForPatientOperationCompleted Is Nothing) Then
                Me.GetPrescriptionsForPatientOperationCompleted = AddressOf Me.OnGetPrescriptionsForPatientOperationCompleted
            End If
            ' Completion arrives through GetPrescriptionsForPatientCompleted, whose args wrap the
            ' three-entry results array.
            Me.InvokeAsync("GetPrescriptionsForPatient", New Object() {PatientId, AccountObj}, Me.GetPrescriptionsForPatientOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPrescriptionsForPatientOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPrescriptionsForPatientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPrescriptionsForPatientCompleted(Me, New GetPrescriptionsForPatientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same lookup as GetPrescriptionsForPatient, but returns the listing as a single string
        ''' that the caller must parse itself.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPrescriptionsForPatientXML", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPrescriptionsForPatientXML(ByVal PatientId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            Dim results() As Object = Me.Invoke("GetPrescriptionsForPatientXML", New Object() {PatientId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The string is passed through as received; no parsing or validation happens here.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetPrescriptionsForPatientXMLAsync(ByVal PatientId As String, ByVal AccountObj As Account)
            Me.GetPrescriptionsForPatientXMLAsync(PatientId, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub GetPrescriptionsForPatientXMLAsync(ByVal PatientId As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPrescriptionsForPatientXMLOperationCompleted Is Nothing) Then
                Me.GetPrescriptionsForPatientXMLOperationCompleted = AddressOf Me.OnGetPrescriptionsForPatientXMLOperationCompleted
            End If
            ' Shares no state with the DataSet variant except the inherited connection settings;
            ' each variant keeps its own completion field and event.
            Me.InvokeAsync("GetPrescriptionsForPatientXML", New Object() {PatientId, AccountObj}, Me.GetPrescriptionsForPatientXMLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPrescriptionsForPatientXMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPrescriptionsForPatientXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPrescriptionsForPatientXMLCompleted(Me, New GetPrescriptionsForPatientXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same lookup again, deserialized straight into MedicationRecord objects rather than a
        ''' DataSet or a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPrescriptionsForPatientObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPrescriptionsForPatientObj(ByVal PatientId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As MedicationRecord()
            Dim results() As Object = Me.Invoke("GetPrescriptionsForPatientObj", New Object() {PatientId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' The cast requires the deserialized array to be MedicationRecord elements. A reply
            ' with no records may arrive as Nothing or as a zero-length array, so callers should
            ' handle both.
            Return CType(results(0),MedicationRecord())
        End Function
        
        Public Overloads Sub GetPrescriptionsForPatientObjAsync(ByVal PatientId As String, ByVal AccountObj As Account)
            Me.GetPrescriptionsForPatientObjAsync(PatientId, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub GetPrescriptionsForPatientObjAsync(ByVal PatientId As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPrescriptionsForPatientObjOperationCompleted Is Nothing) Then
                Me.GetPrescriptionsForPatientObjOperationCompleted = AddressOf Me.OnGetPrescriptionsForPatientObjOperationCompleted
            End If
            ' Sends the same patient id and account pair as the two other prescription lookups.
            Me.InvokeAsync("GetPrescriptionsForPatientObj", New Object() {PatientId, AccountObj}, Me.GetPrescriptionsForPatientObjOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPrescriptionsForPatientObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPrescriptionsForPatientObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPrescriptionsForPatientObjCompleted(Me, New GetPrescriptionsForPatientObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches the pharmacies stored as favourites for one patient as a Pharmacy array, with
        ''' the usual status flag and message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPatientPharmFavs", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPatientPharmFavs(ByVal PatientId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As Pharmacy()
            Dim results() As Object = Me.Invoke("GetPatientPharmFavs", New Object() {PatientId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' As with the other array results, a missing list arrives as Nothing rather than an
            ' empty array.
            Return CType(results(0),Pharmacy())
        End Function
        
        Public Overloads Sub GetPatientPharmFavsAsync(ByVal PatientId As String, ByVal AccountObj As Account)
            Me.GetPatientPharmFavsAsync(PatientId, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub GetPatientPharmFavsAsync(ByVal PatientId As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPatientPharmFavsOperationCompleted Is Nothing) Then
                Me.GetPatientPharmFavsOperationCompleted = AddressOf Me.OnGetPatientPharmFavsOperationCompleted
            End If
            ' Two-element input array: patient id, then account.
            Me.InvokeAsync("GetPatientPharmFavs", New Object() {PatientId, AccountObj}, Me.GetPatientPharmFavsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPatientPharmFavsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPatientPharmFavsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPatientPharmFavsCompleted(Me, New GetPatientPharmFavsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns one patient's allergies as a DataSet. GetAllergiesForPatientObj returns the same
        ''' lookup as AllergyRecord objects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetAllergiesForPatient", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllergiesForPatient(ByVal PatientId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetAllergiesForPatient", New Object() {PatientId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' A Nothing DataSet passes through the cast unchanged.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetAllergiesForPatientAsync(ByVal PatientId As String, ByVal AccountObj As Account)
            Me.GetAllergiesForPatientAsync(PatientId, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub GetAllergiesForPatientAsync(ByVal PatientId As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetAllergiesForPatientOperationCompleted Is Nothing) Then
                Me.GetAllergiesForPatientOperationCompleted = AddressOf Me.OnGetAllergiesForPatientOperationCompleted
            End If
            ' Completion is reported through GetAllergiesForPatientCompleted. Attach the handler
            ' before this call, or an asynchronous result is lost.
            Me.InvokeAsync("GetAllergiesForPatient", New Object() {PatientId, AccountObj}, Me.GetAllergiesForPatientOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAllergiesForPatientOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAllergiesForPatientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAllergiesForPatientCompleted(Me, New GetAllergiesForPatientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Typed counterpart of GetAllergiesForPatient, with the same inputs and an AllergyRecord
        ''' array as the result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetAllergiesForPatientObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllergiesForPatientObj(ByVal PatientId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As AllergyRecord()
            Dim results() As Object = Me.Invoke("GetAllergiesForPatientObj", New Object() {PatientId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Index 0 must hold an AllergyRecord array for this cast to succeed.
            Return CType(results(0),AllergyRecord())
        End Function
        
        Public Overloads Sub GetAllergiesForPatientObjAsync(ByVal PatientId As String, ByVal AccountObj As Account)
            Me.GetAllergiesForPatientObjAsync(PatientId, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub GetAllergiesForPatientObjAsync(ByVal PatientId As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetAllergiesForPatientObjOperationCompleted Is Nothing) Then
                Me.GetAllergiesForPatientObjOperationCompleted = AddressOf Me.OnGetAllergiesForPatientObjOperationCompleted
            End If
            ' Two-element input array matching the blocking function's parameters.
            Me.InvokeAsync("GetAllergiesForPatientObj", New Object() {PatientId, AccountObj}, Me.GetAllergiesForPatientObjOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAllergiesForPatientObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAllergiesForPatientObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAllergiesForPatientObjCompleted(Me, New GetAllergiesForPatientObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns one patient's conditions as a DataSet. GetConditionsForPatientObj gives the same
        ''' lookup as ConditionRecord objects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetConditionsForPatientDS", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetConditionsForPatientDS(ByVal PatientId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetConditionsForPatientDS", New Object() {PatientId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Like the other DataSet lookups, a reply without a data set yields Nothing here.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetConditionsForPatientDSAsync(ByVal PatientId As String, ByVal AccountObj As Account)
            Me.GetConditionsForPatientDSAsync(PatientId, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub GetConditionsForPatientDSAsync(ByVal PatientId As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetConditionsForPatientDSOperationCompleted Is Nothing) Then
                Me.GetConditionsForPatientDSOperationCompleted = AddressOf Me.OnGetConditionsForPatientDSOperationCompleted
            End If
            ' Uses its own completion field, separate from the typed conditions lookup.
            Me.InvokeAsync("GetConditionsForPatientDS", New Object() {PatientId, AccountObj}, Me.GetConditionsForPatientDSOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetConditionsForPatientDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetConditionsForPatientDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetConditionsForPatientDSCompleted(Me, New GetConditionsForPatientDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Typed counterpart of GetConditionsForPatientDS, returning a ConditionRecord array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetConditionsForPatientObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetConditionsForPatientObj(ByVal PatientId As String, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As ConditionRecord()
            Dim results() As Object = Me.Invoke("GetConditionsForPatientObj", New Object() {PatientId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' Index 0 must hold a ConditionRecord array for this cast to succeed.
            Return CType(results(0),ConditionRecord())
        End Function
        
        Public Overloads Sub GetConditionsForPatientObjAsync(ByVal PatientId As String, ByVal AccountObj As Account)
            Me.GetConditionsForPatientObjAsync(PatientId, AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub GetConditionsForPatientObjAsync(ByVal PatientId As String, ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetConditionsForPatientObjOperationCompleted Is Nothing) Then
                Me.GetConditionsForPatientObjOperationCompleted = AddressOf Me.OnGetConditionsForPatientObjOperationCompleted
            End If
            ' Two-element input array: patient id, then account.
            Me.InvokeAsync("GetConditionsForPatientObj", New Object() {PatientId, AccountObj}, Me.GetConditionsForPatientObjOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetConditionsForPatientObjOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetConditionsForPatientObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetConditionsForPatientObjCompleted(Me, New GetConditionsForPatientObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only the account and returns a single string. Any structure inside that string is
        ''' left for the caller to interpret.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPrescriberAllowedSuffixStr", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPrescriberAllowedSuffixStr(ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' The input array has one element because the account is the only input. The results
            ' still use the three-entry layout {string, Status, message}.
            Dim results() As Object = Me.Invoke("GetPrescriberAllowedSuffixStr", New Object() {AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetPrescriberAllowedSuffixStrAsync(ByVal AccountObj As Account)
            ' Forwards with Nothing as the state.
            Me.GetPrescriberAllowedSuffixStrAsync(AccountObj, Nothing)
        End Sub
        
        Public Overloads Sub GetPrescriberAllowedSuffixStrAsync(ByVal AccountObj As Account, ByVal userState As Object)
            If (Me.GetPrescriberAllowedSuffixStrOperationCompleted Is Nothing) Then
                Me.GetPrescriberAllowedSuffixStrOperationCompleted = AddressOf Me.OnGetPrescriberAllowedSuffixStrOperationCompleted
            End If
            ' Sends the same one-element array as the blocking call.
            Me.InvokeAsync("GetPrescriberAllowedSuffixStr", New Object() {AccountObj}, Me.GetPrescriberAllowedSuffixStrOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPrescriberAllowedSuffixStrOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, the returned string and status are discarded.
            If (Not (Me.GetPrescriberAllowedSuffixStrCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPrescriberAllowedSuffixStrCompleted(Me, New GetPrescriberAllowedSuffixStrCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lists prescriptions written by one prescriber between two dates, returned as a DataSet
        ''' with a status flag and message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/GetPrescriptionsByPrescriber", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPrescriptionsByPrescriber(ByVal PrescriberId As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As System.Data.DataSet
            ' StartDate and EndDate are sent exactly as given. Nothing here checks that the start
            ' precedes the end or swaps them, so interpreting the range is left to the server.
            Dim results() As Object = Me.Invoke("GetPrescriptionsByPrescriber", New Object() {PrescriberId, StartDate, EndDate, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            ' A reply without a data set yields Nothing, not an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetPrescriptionsByPrescriberAsync(ByVal PrescriberId As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account)
            ' Forwards the id, both dates and the account, adding Nothing as the state.
            Me.GetPrescriptionsByPrescriberAsync(PrescriberId, StartDate, EndDate, AccountObj, Nothing)
        End Sub
        
    End Class
    
End Namespace
