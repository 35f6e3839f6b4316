' Client-side SOAP proxy types for a service with one AddRecord operation. AddRecord wraps a
' Record in an AddRecordRequest, sends it through the ClientBase channel by way of the interface
' method, and unwraps the integer result from AddRecordResponse and its body. The response classes
' are message and data contracts that map the SOAP body element to AddRecordResponseBody and its
' single AddRecordResult field.
Imports System.ServiceModel

Namespace wsMelveniaInfoCollect
''' <summary>
''' IsWrapped false means no extra wrapper element: the Body member itself becomes the SOAP body
''' element named AddRecordResponse.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
Public Class AddRecordResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Name:="AddRecordResponse", Namespace:="http://tempuri.org/", Order:=0)>  _
    Public Body As wsMelveniaInfoCollect.AddRecordResponseBody
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal Body As wsMelveniaInfoCollect.AddRecordResponseBody)
        MyBase.New
        Me.Body = Body
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
 System.Runtime.Serialization.DataContractAttribute(Namespace:="http://tempuri.org/")>  _
Public Class AddRecordResponseBody
    
    ''' <summary>
    ''' Order 0 places this first when serialized; as the only member, it carries the integer that
    ''' AddRecord returns.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(Order:=0)>  _
    Public AddRecordResult As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal AddRecordResult As Integer)
        MyBase.New
        Me.AddRecordResult = AddRecordResult
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class melveniaServiceSoapClient
    Inherits System.ServiceModel.ClientBase(Of wsMelveniaInfoCollect.melveniaServiceSoap)
    Implements wsMelveniaInfoCollect.melveniaServiceSoap
    
    ''' <summary>
    ''' The constructors only forward to ClientBase, which takes the binding and address from
    ''' configuration by endpoint name, or uses a binding and address given directly.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Explicit implementation of the service contract; Advanced browsability keeps it out of
    ''' normal member lists, leaving the simpler AddRecord below for callers.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Function wsMelveniaInfoCollect_melveniaServiceSoap_AddRecord(ByVal request As wsMelveniaInfoCollect.AddRecordRequest) As wsMelveniaInfoCollect.AddRecordResponse Implements wsMelveniaInfoCollect.melveniaServiceSoap.AddRecord
        ' Channel is ClientBase's proxy to the service; transport and SOAP fault errors are not
        ' caught here and surface to the caller as exceptions.
        Return MyBase.Channel.AddRecord(request)
    End Function
    
    Public Function AddRecord(ByVal oRec As wsMelveniaInfoCollect.Record) As Integer
        Dim inValue As wsMelveniaInfoCollect.AddRecordRequest = New wsMelveniaInfoCollect.AddRecordRequest()
        inValue.Body = New wsMelveniaInfoCollect.AddRecordRequestBody()
        inValue.Body.oRec = oRec
        ' Casting Me to the contract interface is how the explicitly implemented method above is
        ' reached, which then calls the channel.
        Dim retVal As wsMelveniaInfoCollect.AddRecordResponse = CType(Me,wsMelveniaInfoCollect.melveniaServiceSoap).AddRecord(inValue)
        Return retVal.Body.AddRecordResult
    End Function
End Class
End Namespace
