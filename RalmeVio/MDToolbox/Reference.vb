' Calls a SOAP web service over HTTP and defines the plain data types exchanged with it. Each rx
' operation has a blocking method that passes its arguments to Invoke and unpacks the returned
' object array. Slot 0 holds the return value and later slots hold the ByRef outputs in signature
' order. An Async pair hands a cached callback to InvokeAsync, and that callback raises the typed
' Completed event only while a handler is attached. The data classes hold no logic: XmlSerializer
' writes their public properties, leaving out reference-typed members that are Nothing and always
' writing value-typed ones.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace MDToolbox
    
    Partial Public Class rx
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Private Sub OnHIEUpdateMsgStatusOperationCompleted(ByVal arg As Object)
            ' HIEUpdateMsgStatusCompletedEvent is the backing delegate field Visual Basic keeps
            ' for the HIEUpdateMsgStatusCompleted event, and it is Nothing while no handler is
            ' attached. In that case the reply, including any error or cancellation it carries, is
            ' dropped without notice. Attach handlers before the asynchronous call can complete.
            If (Not (Me.HIEUpdateMsgStatusCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands this callback an InvokeCompletedEventArgs typed as Object. The
                ' CType narrows it back and would throw InvalidCastException if any other object
                ' were passed in.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed on as the raw object array, exactly as the protocol layer
                ' returned it. Error, Cancelled and UserState are copied unchanged into the typed
                ' argument object.
                RaiseEvent HIEUpdateMsgStatusCompleted(Me, New HIEUpdateMsgStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/HIEGetMessagesObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HIEGetMessagesObj(ByVal DirectAddress As String, ByVal InboxOrOutbox As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As HIEMessage()
            ' Invoke finds this method's SOAP metadata by the name string, so the string must
            ' match the method name. It serializes the array elements, in order, as the children
            ' of the wrapped request element and then blocks until the reply arrives. A SOAP fault
            ' or HTTP failure surfaces here as an exception, and the ByRef outputs below are then
            ' never assigned.
            Dim results() As Object = Me.Invoke("HIEGetMessagesObj", New Object() {DirectAddress, InboxOrOutbox, StartDate, EndDate, AccountObj})
            ' The response array puts the return value in slot 0 and the ByRef outputs after it in
            ' signature order: StatusFlag in slot 1 and StatusMsg in slot 2. These indexes must
            ' follow the ByRef order of this signature.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),HIEMessage())
        End Function
        
        '''<remarks/>
        Public Overloads Sub HIEGetMessagesObjAsync(ByVal DirectAddress As String, ByVal InboxOrOutbox As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account)
            ' Passes Nothing as the user state, so HIEGetMessagesObjCompleted handlers receive
            ' UserState Nothing. They cannot tell apart several calls made through this overload.
            Me.HIEGetMessagesObjAsync(DirectAddress, InboxOrOutbox, StartDate, EndDate, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HIEGetMessagesObjAsync(ByVal DirectAddress As String, ByVal InboxOrOutbox As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByVal userState As Object)
            ' The callback delegate is built on first use and cached in a field of this instance,
            ' so later calls reuse the same delegate instead of creating a new one.
            If (Me.HIEGetMessagesObjOperationCompleted Is Nothing) Then
                Me.HIEGetMessagesObjOperationCompleted = AddressOf Me.OnHIEGetMessagesObjOperationCompleted
            End If
            ' InvokeAsync returns at once and the request runs in the background. When the reply
            ' arrives, the cached callback is posted through the synchronization context captured
            ' at this call, such as a UI thread's. The argument order must match the blocking
            ' method.
            Me.InvokeAsync("HIEGetMessagesObj", New Object() {DirectAddress, InboxOrOutbox, StartDate, EndDate, AccountObj}, Me.HIEGetMessagesObjOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnHIEGetMessagesObjOperationCompleted(ByVal arg As Object)
            ' With no subscriber to HIEGetMessagesObjCompleted, the retrieved messages and any
            ' fault are discarded here.
            If (Not (Me.HIEGetMessagesObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array handed on has the same slot layout as the blocking
                ' HIEGetMessagesObj: messages in slot 0, then the status flag, then the status
                ' message.
                RaiseEvent HIEGetMessagesObjCompleted(Me, New HIEGetMessagesObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/HIEGetMessagesUTCObj", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HIEGetMessagesUTCObj(ByVal DirectAddress As String, ByVal InboxOrOutbox As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As HIEMessage()
            ' The request and reply layout is identical to HIEGetMessagesObj, and only the
            ' operation name differs. XmlSerializer writes each Date argument according to its
            ' Kind: a Utc value gets a Z suffix, a Local value gets the machine's offset, and an
            ' Unspecified value gets none.
            Dim results() As Object = Me.Invoke("HIEGetMessagesUTCObj", New Object() {DirectAddress, InboxOrOutbox, StartDate, EndDate, AccountObj})
            ' Slots 1 and 2 hold the status outputs, just as for HIEGetMessagesObj.
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),HIEMessage())
        End Function
        
        '''<remarks/>
        Public Overloads Sub HIEGetMessagesUTCObjAsync(ByVal DirectAddress As String, ByVal InboxOrOutbox As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account)
            ' Starts the call with Nothing as user state, so completions of this overload carry no
            ' caller token.
            Me.HIEGetMessagesUTCObjAsync(DirectAddress, InboxOrOutbox, StartDate, EndDate, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HIEGetMessagesUTCObjAsync(ByVal DirectAddress As String, ByVal InboxOrOutbox As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccountObj As Account, ByVal userState As Object)
            ' The delegate is cached on first use, as for the other operations; each operation
            ' keeps its own field.
            If (Me.HIEGetMessagesUTCObjOperationCompleted Is Nothing) Then
                Me.HIEGetMessagesUTCObjOperationCompleted = AddressOf Me.OnHIEGetMessagesUTCObjOperationCompleted
            End If
            ' The argument array order must match HIEGetMessagesUTCObj, because the same metadata
            ' drives serialization for both paths.
            Me.InvokeAsync("HIEGetMessagesUTCObj", New Object() {DirectAddress, InboxOrOutbox, StartDate, EndDate, AccountObj}, Me.HIEGetMessagesUTCObjOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnHIEGetMessagesUTCObjOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, the reply and any error from this operation are
            ' silently ignored.
            If (Not (Me.HIEGetMessagesUTCObjCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HIEGetMessagesUTCObjCompleted(Me, New HIEGetMessagesUTCObjCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/HIEGetMessageDetail", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HIEGetMessageDetail(ByVal MessageId As Integer, ByVal AccountObj As Account, ByRef StatusFlag As Status, ByRef StatusMsg As String) As HIEMessage
            ' Only two values travel in this request, the Integer message identifier and the
            ' account object. The reply carries a single HIEMessage in slot 0 rather than an
            ' array.
            Dim results() As Object = Me.Invoke("HIEGetMessageDetail", New Object() {MessageId, AccountObj})
            StatusFlag = CType(results(1),Status)
            StatusMsg = CType(results(2),String)
            Return CType(results(0),HIEMessage)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HIEGetMessageDetailAsync(ByVal MessageId As Integer, ByVal AccountObj As Account)
            ' Forwards with Nothing as user state, so handlers see UserState Nothing for every
            ' call made through this overload.
            Me.HIEGetMessageDetailAsync(MessageId, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HIEGetMessageDetailAsync(ByVal MessageId As Integer, ByVal AccountObj As Account, ByVal userState As Object)
            ' The delegate is created once per instance and reused by all later detail requests.
            If (Me.HIEGetMessageDetailOperationCompleted Is Nothing) Then
                Me.HIEGetMessageDetailOperationCompleted = AddressOf Me.OnHIEGetMessageDetailOperationCompleted
            End If
            ' Returns immediately, and the completion callback fires later on the captured
            ' synchronization context.
            Me.InvokeAsync("HIEGetMessageDetail", New Object() {MessageId, AccountObj}, Me.HIEGetMessageDetailOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnHIEGetMessageDetailOperationCompleted(ByVal arg As Object)
            ' Completion is only reported while a HIEGetMessageDetailCompleted handler is
            ' attached.
            If (Not (Me.HIEGetMessageDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The wrapped Results array keeps the same layout as the blocking call: message in
                ' slot 0, status flag in slot 1, status message in slot 2.
                RaiseEvent HIEGetMessageDetailCompleted(Me, New HIEGetMessageDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://mdtoolboxrx.com/HIEeSendMessage", RequestNamespace:="http://mdtoolboxrx.com/", ResponseNamespace:="http://mdtoolboxrx.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HIEeSendMessage(ByVal ClinicalMessage As HIEMessage, ByVal AccountObj As Account, ByRef RouteStatusFlag As HIERouteStatus, ByRef StatusFlag As Status, ByRef StatusMsg As String) As String
            ' The message and the account object are serialized together into one request body.
            ' Every populated property of both goes into that body, including the base64 text of
            ' each attachment.
            Dim results() As Object = Me.Invoke("HIEeSendMessage", New Object() {ClinicalMessage, AccountObj})
            ' This operation has three ByRef outputs, so its status slots shift by one compared
            ' with the other operations. Route status is in slot 1, the status flag in slot 2 and
            ' the status message in slot 3, with the returned string still in slot 0.
            RouteStatusFlag = CType(results(1),HIERouteStatus)
            StatusFlag = CType(results(2),Status)
            StatusMsg = CType(results(3),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HIEeSendMessageAsync(ByVal ClinicalMessage As HIEMessage, ByVal AccountObj As Account)
            ' Forwards with Nothing as user state, so the send result cannot be matched to a
            ' caller token.
            Me.HIEeSendMessageAsync(ClinicalMessage, AccountObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HIEeSendMessageAsync(ByVal ClinicalMessage As HIEMessage, ByVal AccountObj As Account, ByVal userState As Object)
            ' The delegate is created on first use and kept for every later send on this instance.
            If (Me.HIEeSendMessageOperationCompleted Is Nothing) Then
                Me.HIEeSendMessageOperationCompleted = AddressOf Me.OnHIEeSendMessageOperationCompleted
            End If
            ' Returns before the message is delivered. The outcome, including route status, is
            ' known only once the completion event runs.
            Me.InvokeAsync("HIEeSendMessage", New Object() {ClinicalMessage, AccountObj}, Me.HIEeSendMessageOperationCompleted, userState)
        End Sub
        
        '''<remarks/>
        Private Sub OnHIEeSendMessageOperationCompleted(ByVal arg As Object)
            ' The send result and any fault are discarded unless a HIEeSendMessageCompleted
            ' handler is attached.
            If (Not (Me.HIEeSendMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The full Results array is handed on, so the four-slot layout of the blocking
                ' send applies here too.
                RaiseEvent HIEeSendMessageCompleted(Me, New HIEeSendMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadows hides the base member with the same signature, and the body only forwards to
            ' it. Cancellation is matched by the userState object given when the call started.
            ' Calls made through the overloads that pass Nothing all share the same state value.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for an absolute URL whose host is localhost, compared without regard
        ''' to case, on port 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and the empty string return False before parsing, because New Uri would
            ' throw on both.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for a relative or malformed address. Nothing here
            ' catches it, so such input reaches the caller as an exception rather than as False.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Account
        ''' <summary>
        ''' HIEGetMessagesObj, HIEGetMessagesUTCObj, HIEGetMessageDetail and HIEeSendMessage all
        ''' send an Account, and XmlSerializer writes every public property of it. Integer members
        ''' such as this one are always written, as 0 when never set. String members left as Nothing
        ''' are omitted from the XML.
        ''' </summary>
        Private accountIdField As Integer
        
        ''' <summary>
        ''' The value is stored and serialized exactly as given. This class neither hides nor
        ''' transforms it, so it is written as ordinary element text in the request body.
        ''' </summary>
        Private accountAuthKeyField As String
        
        ''' <summary>
        ''' The setter accepts any string. Setting Nothing drops the element from the request, while
        ''' an empty string is still written as an empty element.
        ''' </summary>
        Private practiceIdField As String
        
        Private practiceNameField As String
        
        Private userIdField As String
        
        Private userNameField As String
        
        ''' <summary>
        ''' No range is enforced: negative or very large values are stored and sent as given, and an
        ''' unset level goes out as 0.
        ''' </summary>
        Private userPermissionLevelField As Integer
        
        Private userFirstNameField As String
        
        Private userLastNameField As String
        
        Private userPositionField As String
        
        '''<remarks/>
        Public Property AccountId() As Integer
            Get
                Return Me.accountIdField
            End Get
            Set
                Me.accountIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AccountAuthKey() As String
            Get
                Return Me.accountAuthKeyField
            End Get
            Set
                Me.accountAuthKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PracticeId() As String
            Get
                Return Me.practiceIdField
            End Get
            Set
                Me.practiceIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PracticeName() As String
            Get
                Return Me.practiceNameField
            End Get
            Set
                Me.practiceNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserId() As String
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserPermissionLevel() As Integer
            Get
                Return Me.userPermissionLevelField
            End Get
            Set
                Me.userPermissionLevelField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserFirstName() As String
            Get
                Return Me.userFirstNameField
            End Get
            Set
                Me.userFirstNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserLastName() As String
            Get
                Return Me.userLastNameField
            End Get
            Set
                Me.userLastNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserPosition() As String
            Get
                Return Me.userPositionField
            End Get
            Set
                Me.userPositionField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Attachment
        ''' <summary>
        ''' Nothing in this class links FileName to FileType, so a name with one extension can be
        ''' sent with a different type value.
        ''' </summary>
        Private fileNameField As String
        
        ''' <summary>
        ''' XmlSerializer writes the AttachmentType member's name. An unset field holds 0, and if no
        ''' member has that value, or any undefined value is stored, serialization throws instead of
        ''' sending.
        ''' </summary>
        Private fileTypeField As AttachmentType
        
        ''' <summary>
        ''' Holds the file contents as base64 text, and this class does no encoding or decoding.
        ''' Callers convert with Convert.ToBase64String before sending and Convert.FromBase64String
        ''' after receiving. Base64 text is about four thirds of the raw size, so 3 MB of file data
        ''' becomes about 4 MB of text.
        ''' </summary>
        Private base64EncFileDataField As String
        
        '''<remarks/>
        Public Property FileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FileType() As AttachmentType
            Get
                Return Me.fileTypeField
            End Get
            Set
                ' Any integer cast to AttachmentType is accepted here; an undefined value only
                ' fails later, during serialization.
                Me.fileTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Base64EncFileData() As String
            Get
                Return Me.base64EncFileDataField
            End Get
            Set
                Me.base64EncFileDataField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Identification
        ''' <summary>
        ''' HIEMessage carries an array of these Issuer and ID pairs. An item whose strings are both
        ''' Nothing still serializes as an empty element, because the object itself exists.
        ''' </summary>
        Private issuerField As String
        
        Private idField As String
        
        '''<remarks/>
        Public Property Issuer() As String
            Get
                Return Me.issuerField
            End Get
            Set
                Me.issuerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ID() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class HIEMessage
        Private idField As String
        
        ''' <summary>
        ''' Date is a value type, so this element is always written, and a message built without
        ''' setting it goes out as Date.MinValue. The value's Kind decides whether a Z suffix, a
        ''' local offset or no offset is written.
        ''' </summary>
        Private dateTimeSentField As Date
        
        ''' <summary>
        ''' No format check is made on the sender or recipient address held here; whatever text is
        ''' set is sent.
        ''' </summary>
        Private fromDirectAddressField As String
        
        Private toDirectAddressField As String
        
        Private subjectField As String
        
        Private messageTextField As String
        
        ''' <summary>
        ''' A Patient is serialized as a child element with all of its own properties. Leaving it
        ''' Nothing omits that element entirely.
        ''' </summary>
        Private patientField As Patient
        
        ''' <summary>
        ''' Arrays are written as a wrapper element with one child per item. Nothing omits the
        ''' wrapper, while an empty array writes an empty wrapper, so the service receives the two
        ''' differently.
        ''' </summary>
        Private patientAdditionalIdsField() As Identification
        
        ''' <summary>
        ''' Each attachment carries its data inline as base64 text, so the size of this array
        ''' directly drives the size of the HIEeSendMessage request.
        ''' </summary>
        Private attachmentsField() As Attachment
        
        '''<remarks/>
        Public Property ID() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DateTimeSent() As Date
            Get
                Return Me.dateTimeSentField
            End Get
            Set
                Me.dateTimeSentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FromDirectAddress() As String
            Get
                Return Me.fromDirectAddressField
            End Get
            Set
                Me.fromDirectAddressField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ToDirectAddress() As String
            Get
                Return Me.toDirectAddressField
            End Get
            Set
                Me.toDirectAddressField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MessageText() As String
            Get
                Return Me.messageTextField
            End Get
            Set
                Me.messageTextField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Patient() As Patient
            Get
                Return Me.patientField
            End Get
            Set
                Me.patientField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PatientAdditionalIds() As Identification()
            Get
                Return Me.patientAdditionalIdsField
            End Get
            Set
                Me.patientAdditionalIdsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Attachments() As Attachment()
            Get
                Return Me.attachmentsField
            End Get
            Set
                Me.attachmentsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Patient
        ''' <summary>
        ''' Every String member here is optional in the XML. A value left as Nothing is not written,
        ''' while an empty string is written as an empty element, so the two reach the service
        ''' differently.
        ''' </summary>
        Private idField As String
        
        Private mRNField As String
        
        Private lastNameField As String
        
        Private firstNameField As String
        
        Private middleNameField As String
        
        Private suffixField As String
        
        Private prefixField As String
        
        Private genderField As String
        
        ''' <summary>
        ''' Kept as free text with no format or length check. A value with or without separators is
        ''' stored exactly as given.
        ''' </summary>
        Private sSNField As String
        
        ''' <summary>
        ''' A Date value type, so it is always serialized. An unset birth date goes out as
        ''' Date.MinValue, with a time portion, because the property type carries both date and
        ''' time.
        ''' </summary>
        Private dOBField As Date
        
        Private addr1Field As String
        
        Private addr2Field As String
        
        Private cityField As String
        
        Private stateField As String
        
        Private zipField As String
        
        ''' <summary>
        ''' The three phone numbers are independent strings; setting one neither fills nor clears
        ''' the others.
        ''' </summary>
        Private homePhField As String
        
        Private workPhField As String
        
        Private cellPhField As String
        
        Private emailField As String
        
        Private patientEligIDField As String
        
        ''' <summary>
        ''' The two pharmacy identifier slots are kept separately. Nothing here orders, deduplicates
        ''' or validates them, so both may hold the same value.
        ''' </summary>
        Private patientPharmacyNCPDPIDField As String
        
        Private patientPharmacy2NCPDPIDField As String
        
        '''<remarks/>
        Public Property ID() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MRN() As String
            Get
                Return Me.mRNField
            End Get
            Set
                Me.mRNField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FirstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MiddleName() As String
            Get
                Return Me.middleNameField
            End Get
            Set
                Me.middleNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Suffix() As String
            Get
                Return Me.suffixField
            End Get
            Set
                Me.suffixField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Prefix() As String
            Get
                Return Me.prefixField
            End Get
            Set
                Me.prefixField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Gender() As String
            Get
                Return Me.genderField
            End Get
            Set
                Me.genderField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SSN() As String
            Get
                Return Me.sSNField
            End Get
            Set
                Me.sSNField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DOB() As Date
            Get
                Return Me.dOBField
            End Get
            Set
                ' Accepts any Date, including a future one or Date.MinValue; no plausibility check
                ' is made.
                Me.dOBField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Addr1() As String
            Get
                Return Me.addr1Field
            End Get
            Set
                Me.addr1Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Addr2() As String
            Get
                Return Me.addr2Field
            End Get
            Set
                Me.addr2Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property City() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property State() As String
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Zip() As String
            Get
                Return Me.zipField
            End Get
            Set
                Me.zipField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property HomePh() As String
            Get
                Return Me.homePhField
            End Get
            Set
                Me.homePhField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property WorkPh() As String
            Get
                Return Me.workPhField
            End Get
            Set
                Me.workPhField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CellPh() As String
            Get
                Return Me.cellPhField
            End Get
            Set
                Me.cellPhField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PatientEligID() As String
            Get
                Return Me.patientEligIDField
            End Get
            Set
                Me.patientEligIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PatientPharmacyNCPDPID() As String
            Get
                Return Me.patientPharmacyNCPDPIDField
            End Get
            Set
                Me.patientPharmacyNCPDPIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PatientPharmacy2NCPDPID() As String
            Get
                Return Me.patientPharmacy2NCPDPIDField
            End Get
            Set
                Me.patientPharmacy2NCPDPIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class VitalRecord
        ''' <summary>
        ''' Every member except Notes is a value type and is always serialized. A reading that was
        ''' never taken goes out as 0 and cannot be told apart from a recorded 0.
        ''' </summary>
        Private vitalDateField As Date
        
        ''' <summary>
        ''' Single holds about seven significant digits. For example, 98.6 is stored as the nearest
        ''' binary fraction and shows as 98.5999984741211 once widened to Double.
        ''' </summary>
        Private weightField As Single
        
        Private heightField As Single
        
        ''' <summary>
        ''' BMI is stored, not computed: setting Weight or Height leaves it unchanged, so the three
        ''' can disagree unless the caller keeps them in step.
        ''' </summary>
        Private bMIField As Single
        
        ''' <summary>
        ''' Systolic and diastolic are separate Integers, with no check that one exceeds the other.
        ''' </summary>
        Private bPSysField As Integer
        
        Private bPDiaField As Integer
        
        Private tempField As Single
        
        Private pulseField As Single
        
        ''' <summary>
        ''' Notes is the only reference-typed member, so it is the only one omitted from the XML
        ''' when left as Nothing.
        ''' </summary>
        Private notesField As String
        
        '''<remarks/>
        Public Property VitalDate() As Date
            Get
                Return Me.vitalDateField
            End Get
            Set
                Me.vitalDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Weight() As Single
            Get
                Return Me.weightField
            End Get
            Set
                Me.weightField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Height() As Single
            Get
                Return Me.heightField
            End Get
            Set
                Me.heightField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property BMI() As Single
            Get
                Return Me.bMIField
            End Get
            Set
                Me.bMIField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property BPSys() As Integer
            Get
                Return Me.bPSysField
            End Get
            Set
                Me.bPSysField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property BPDia() As Integer
            Get
                Return Me.bPDiaField
            End Get
            Set
                Me.bPDiaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Temp() As Single
            Get
                Return Me.tempField
            End Get
            Set
                Me.tempField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Pulse() As Single
            Get
                Return Me.pulseField
            End Get
            Set
                Me.pulseField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class MedicationRecord
        ''' <summary>
        ''' All identifiers in this record are strings, so leading zeros survive. A code such as
        ''' 00123 would become 123 if it were parsed into an Integer instead.
        ''' </summary>
        Private idField As String
        
        Private drugIDField As String
        
        Private nDCField As String
        
        Private rxNormCodeField As String
        
        Private drugField As String
        
        ''' <summary>
        ''' Supply and Compound are independent Booleans. Nothing prevents both being True, and both
        ''' are always written, as False when unset.
        ''' </summary>
        Private supplyField As Boolean
        
        Private compoundField As Boolean
        
        Private directionsField As String
        
        ''' <summary>
        ''' Qty is a Double here but a Decimal in Prescription, so copying between them needs CDec
        ''' or CDbl. CDec raises OverflowException for values beyond Decimal's range.
        ''' </summary>
        Private qtyField As Double
        
        Private qtyQualField As String
        
        ''' <summary>
        ''' Refills and DaysSupply are Integers without range checks; negative counts are stored and
        ''' sent as given.
        ''' </summary>
        Private refillsField As Integer
        
        Private daysSupplyField As Integer
        
        ''' <summary>
        ''' The substitution flag is an Integer here but a String in Prescription, so moving a value
        ''' between the two classes needs an explicit conversion.
        ''' </summary>
        Private substitutionAllowedFlagField As Integer
        
        Private scheduleField As Integer
        
        Private pharmacyNoteField As String
        
        Private internalNoteField As String
        
        Private prescriberIdField As String
        
        Private locationIdField As String
        
        ''' <summary>
        ''' Both dates are value types and always sent. A record that was never signed still carries
        ''' a SignDate of Date.MinValue, so callers test for that value rather than for Nothing.
        ''' </summary>
        Private prescriptionDateField As Date
        
        Private signDateField As Date
        
        ''' <summary>
        ''' XmlSerializer writes the RXStatus member name and throws on any value that no member
        ''' defines.
        ''' </summary>
        Private statusField As RXStatus
        
        Private pharmacyNcpdpIdField As String
        
        Private routeDetailField As String
        
        Private partnerMedIDField As String
        
        '''<remarks/>
        Public Property ID() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DrugID() As String
            Get
                Return Me.drugIDField
            End Get
            Set
                Me.drugIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property NDC() As String
            Get
                Return Me.nDCField
            End Get
            Set
                Me.nDCField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RxNormCode() As String
            Get
                Return Me.rxNormCodeField
            End Get
            Set
                Me.rxNormCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Drug() As String
            Get
                Return Me.drugField
            End Get
            Set
                Me.drugField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Supply() As Boolean
            Get
                Return Me.supplyField
            End Get
            Set
                Me.supplyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Compound() As Boolean
            Get
                Return Me.compoundField
            End Get
            Set
                Me.compoundField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Directions() As String
            Get
                Return Me.directionsField
            End Get
            Set
                Me.directionsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Qty() As Double
            Get
                Return Me.qtyField
            End Get
            Set
                Me.qtyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property QtyQual() As String
            Get
                Return Me.qtyQualField
            End Get
            Set
                Me.qtyQualField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Refills() As Integer
            Get
                Return Me.refillsField
            End Get
            Set
                Me.refillsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DaysSupply() As Integer
            Get
                Return Me.daysSupplyField
            End Get
            Set
                Me.daysSupplyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SubstitutionAllowedFlag() As Integer
            Get
                Return Me.substitutionAllowedFlagField
            End Get
            Set
                Me.substitutionAllowedFlagField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Schedule() As Integer
            Get
                Return Me.scheduleField
            End Get
            Set
                Me.scheduleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PharmacyNote() As String
            Get
                Return Me.pharmacyNoteField
            End Get
            Set
                Me.pharmacyNoteField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property InternalNote() As String
            Get
                Return Me.internalNoteField
            End Get
            Set
                Me.internalNoteField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PrescriberId() As String
            Get
                Return Me.prescriberIdField
            End Get
            Set
                Me.prescriberIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LocationId() As String
            Get
                Return Me.locationIdField
            End Get
            Set
                Me.locationIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PrescriptionDate() As Date
            Get
                Return Me.prescriptionDateField
            End Get
            Set
                Me.prescriptionDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SignDate() As Date
            Get
                Return Me.signDateField
            End Get
            Set
                Me.signDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Status() As RXStatus
            Get
                Return Me.statusField
            End Get
            Set
                ' Any integer cast to RXStatus is accepted by this setter; an undefined value only
                ' fails when the record is serialized.
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PharmacyNcpdpId() As String
            Get
                Return Me.pharmacyNcpdpIdField
            End Get
            Set
                Me.pharmacyNcpdpIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RouteDetail() As String
            Get
                Return Me.routeDetailField
            End Get
            Set
                Me.routeDetailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PartnerMedID() As String
            Get
                Return Me.partnerMedIDField
            End Get
            Set
                Me.partnerMedIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Location
        ''' <summary>
        ''' Every address and contact member is an optional string. Current is the only value-typed
        ''' member, so it is always written and reads False unless set.
        ''' </summary>
        Private idField As String
        
        Private clinicNameField As String
        
        Private addr1Field As String
        
        Private addr2Field As String
        
        Private cityField As String
        
        Private stateField As String
        
        Private zipField As String
        
        Private phoneField As String
        
        Private faxField As String
        
        Private currentField As Boolean
        
        '''<remarks/>
        Public Property ID() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ClinicName() As String
            Get
                Return Me.clinicNameField
            End Get
            Set
                Me.clinicNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Addr1() As String
            Get
                Return Me.addr1Field
            End Get
            Set
                Me.addr1Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Addr2() As String
            Get
                Return Me.addr2Field
            End Get
            Set
                Me.addr2Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property City() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property State() As String
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Zip() As String
            Get
                Return Me.zipField
            End Get
            Set
                Me.zipField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Fax() As String
            Get
                Return Me.faxField
            End Get
            Set
                Me.faxField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Current() As Boolean
            Get
                Return Me.currentField
            End Get
            Set
                Me.currentField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Prescription
        ''' <summary>
        ''' PrescriptionID and RxRefillNumber are both strings, so a refill number such as 02 keeps
        ''' its leading zero and is never compared numerically here.
        ''' </summary>
        Private prescriptionIDField As String
        
        Private rxRefillNumberField As String
        
        Private pharmacyNCPDPIDField As String
        
        Private drugIDField As String
        
        Private supplyField As Boolean
        
        Private compoundField As Boolean
        
        Private supplyOrCompoundNameField As String
        
        Private directionsField As String
        
        ''' <summary>
        ''' Decimal keeps base-ten fractions exact: 0.1 plus 0.2 is exactly 0.3, unlike the Double
        ''' Qty of MedicationRecord.
        ''' </summary>
        Private qtyField As Decimal
        
        Private qtyQualField As String
        
        ''' <summary>
        ''' Refills is a count, and RefillQual below is a separate free-text qualifier; nothing ties
        ''' a particular qualifier to a particular count.
        ''' </summary>
        Private refillsField As Integer
        
        Private refillQualField As String
        
        Private daysSupplyField As Integer
        
        ''' <summary>
        ''' A String here but an Integer in MedicationRecord; any text is accepted and sent
        ''' unchanged.
        ''' </summary>
        Private substitutionAllowedFlagField As String
        
        Private pharmacyNoteField As String
        
        ''' <summary>
        ''' An Integer, like MedicationRecord.Schedule, so it copies across without conversion.
        ''' </summary>
        Private scheduleField As Integer
        
        ''' <summary>
        ''' Both formulary members are plain strings; this class does no flag parsing or status
        ''' validation.
        ''' </summary>
        Private formularyDisplayFlagsField As String
        
        Private formularyStatusField As String
        
        '''<remarks/>
        Public Property PrescriptionID() As String
            Get
                Return Me.prescriptionIDField
            End Get
            Set
                Me.prescriptionIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RxRefillNumber() As String
            Get
                Return Me.rxRefillNumberField
            End Get
            Set
                Me.rxRefillNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PharmacyNCPDPID() As String
            Get
                Return Me.pharmacyNCPDPIDField
            End Get
            Set
                Me.pharmacyNCPDPIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DrugID() As String
            Get
                Return Me.drugIDField
            End Get
            Set
                Me.drugIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Supply() As Boolean
            Get
                Return Me.supplyField
            End Get
            Set
                Me.supplyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Compound() As Boolean
            Get
                Return Me.compoundField
            End Get
            Set
                Me.compoundField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SupplyOrCompoundName() As String
            Get
                Return Me.supplyOrCompoundNameField
            End Get
            Set
                Me.supplyOrCompoundNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Directions() As String
            Get
                Return Me.directionsField
            End Get
            Set
                Me.directionsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Qty() As Decimal
            Get
                Return Me.qtyField
            End Get
            Set
                Me.qtyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property QtyQual() As String
            Get
                Return Me.qtyQualField
            End Get
            Set
                Me.qtyQualField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Refills() As Integer
            Get
                Return Me.refillsField
            End Get
            Set
                Me.refillsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RefillQual() As String
            Get
                Return Me.refillQualField
            End Get
            Set
                Me.refillQualField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DaysSupply() As Integer
            Get
                Return Me.daysSupplyField
            End Get
            Set
                Me.daysSupplyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SubstitutionAllowedFlag() As String
            Get
                Return Me.substitutionAllowedFlagField
            End Get
            Set
                Me.substitutionAllowedFlagField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PharmacyNote() As String
            Get
                Return Me.pharmacyNoteField
            End Get
            Set
                Me.pharmacyNoteField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Schedule() As Integer
            Get
                Return Me.scheduleField
            End Get
            Set
                Me.scheduleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FormularyDisplayFlags() As String
            Get
                Return Me.formularyDisplayFlagsField
            End Get
            Set
                Me.formularyDisplayFlagsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FormularyStatus() As String
            Get
                Return Me.formularyStatusField
            End Get
            Set
                Me.formularyStatusField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Alert
        ''' <summary>
        ''' Every member of Alert is a String, so an Alert with nothing set serializes as an empty
        ''' element. An Alert read from a reply that lacks some elements leaves those properties as
        ''' Nothing.
        ''' </summary>
        Private alertTypeField As String
        
        Private pharmacyIdField As String
        
        Private pharmacyField As String
        
        Private messageIdField As String
        
        ''' <summary>
        ''' A per-alert string, separate from the StatusMsg ByRef output that the client operations
        ''' return.
        ''' </summary>
        Private statusMsgField As String
        
        '''<remarks/>
        Public Property AlertType() As String
            Get
                Return Me.alertTypeField
            End Get
            Set
                Me.alertTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PharmacyId() As String
            Get
                Return Me.pharmacyIdField
            End Get
            Set
                Me.pharmacyIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Pharmacy() As String
            Get
                Return Me.pharmacyField
            End Get
            Set
                Me.pharmacyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MessageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property StatusMsg() As String
            Get
                Return Me.statusMsgField
            End Get
            Set
                Me.statusMsgField = value
            End Set
        End Property
    End Class
    
End Namespace
