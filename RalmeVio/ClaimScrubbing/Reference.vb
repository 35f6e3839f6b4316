' Acts as a SOAP client for a remote "validate" operation that takes a username, a password, a
' serialized claim and a physician-or-hospital value, and returns one string. validate calls the
' service synchronously through Invoke, while validateAsync uses InvokeAsync and a cached callback
' that raises validateCompleted with a validateCompletedEventArgs wrapping the results. The
' constructor reads the endpoint from application settings. The shadowed Url and
' UseDefaultCredentials properties share a flag so that automatically enabled default credentials
' are dropped when the endpoint moves from localhost to another host.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ClaimScrubbing
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="cciCheckSoapBinding", [Namespace]:="https://www.silverbillit.com/axis/cciCheck.jws")>  _
    Public Class cciCheckService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created once, on the first asynchronous call, and reused by every later call.
        ''' </summary>
        Private validateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor enabled default credentials itself for a localhost
        ''' endpoint, which allows a later Url change to undo them.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.ZENTEVEL_Office_ClaimScrubbing_cciCheckService
            ' A localhost endpoint on port 1024 or above gets default credentials automatically,
            ' marked as not explicit; any other endpoint marks the choice as explicit, so later
            ' Url changes never alter credentials.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Moving from a localhost endpoint on port 8080 to a remote host turns default
                ' credentials off, but only when the caller never set UseDefaultCredentials.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property so the explicit flag stays false.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even False, counts as the caller's choice and protects it from
                ' the Url setter.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised after validateAsync finishes, whether it succeeds, fails or is cancelled, and
        ''' only if a handler is attached.
        ''' </summary>
        Public Event validateCompleted As validateCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://DefaultNamespace", ResponseNamespace:="https://www.silverbillit.com/axis/cciCheck.jws")>  _
        Public Function validate(ByVal username As String, ByVal password As String, ByVal serializedClaim As String, ByVal physicianOrHospital As String) As <System.Xml.Serialization.SoapElementAttribute("validateReturn")> String
            ' Invoke sends the four arguments as an RPC-style request, and a SOAP fault is thrown
            ' from here; the first result element is the validateReturn string.
            Dim results() As Object = Me.Invoke("validate", New Object() {username, password, serializedClaim, physicianOrHospital})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub validateAsync(ByVal username As String, ByVal password As String, ByVal serializedClaim As String, ByVal physicianOrHospital As String)
            Me.validateAsync(username, password, serializedClaim, physicianOrHospital, Nothing)
        End Sub
        
        Public Overloads Sub validateAsync(ByVal username As String, ByVal password As String, ByVal serializedClaim As String, ByVal physicianOrHospital As String, ByVal userState As Object)
            If (Me.validateOperationCompleted Is Nothing) Then
                Me.validateOperationCompleted = AddressOf Me.OnvalidateOperationCompleted
            End If
            ' userState is handed back in the event arguments and is the key CancelAsync uses to
            ' find this call.
            Me.InvokeAsync("validate", New Object() {username, password, serializedClaim, physicianOrHospital}, Me.validateOperationCompleted, userState)
        End Sub
        
        Private Sub OnvalidateOperationCompleted(ByVal arg As Object)
            ' With no subscriber the completed result is simply discarded.
            If (Not (Me.validateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent validateCompleted(Me, New validateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending call started with the same userState, and its completion then
        ''' reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Only a host named localhost, compared case-insensitively, with a port of 1024 or above
        ''' counts; localhost on port 80 returns False, and Nothing or an empty string returns False
        ''' before Uri parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class validateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result first rethrows the call's error or reports cancellation, so results(0) is
        ''' only read for a successful call.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
