' Carries the outcome of asynchronous web service calls to their completion handlers. Each class
' wraps the object array of returned values, and the base AsyncCompletedEventArgs keeps the error,
' the cancellation flag and the caller state. Every typed property first calls
' RaiseExceptionIfNecessary, so reading a result after a failed call throws a
' TargetInvocationException wrapping the error, and after a cancelled call it throws an
' InvalidOperationException. Only after that check does a property cast one fixed slot of the
' array: index 0 holds the call's return value, and the later indexes hold its output values in
' order. The slot order must match the way the array is packed, or casts fail or return the wrong
' field.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateDataPatientVitalsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Returned values, held by the same reference passed to the constructor; this class reads
        ''' slots 0 to 2.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds these arguments; exception, cancelled and
        ''' userState go to the base class, which exposes them as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws before any slot is touched, so a failed or cancelled call never reaches
                ' the cast below.
                Me.RaiseExceptionIfNecessary
                ' Slot 0, the call's return value; a Nothing slot yields Nothing, and an array
                ' shorter than the slot index throws IndexOutOfRangeException.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is converted to Status; an empty slot gives the default value of Status
                ' rather than an error.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2; each getter checks for errors on its own, so StatusMsg can be read
                ' without reading StatusFlag first.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdatePrescriberFavsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Unlike the vitals update, the return value is numeric; with Option Strict Off,
                ' CType converts the boxed slot, so a Nothing slot reads as 0, a numeric string
                ' such as "12" becomes 12, and a non-numeric string throws InvalidCastException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Same Status slot as in the other classes, so code that handles status can treat
                ' most of these results alike.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdatePrescriberFavRetIdsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the caller's array itself; nothing is copied, so later changes to that array
            ' show through these getters.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 holds an Integer array; CType on an array reference is a reference
                ' conversion, so every read returns the same array, and edits by one reader are
                ' seen by the next.
                Return CType(Me.results(0),Integer())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HIERegisterOrganizationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' If results is Nothing while no error or cancellation is recorded, each getter fails with
        ''' NullReferenceException at the indexing step.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' String return value in slot 0, followed by Status in slot 1 and the message in
                ' slot 2.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' As with every Status read here, the error check has already passed, so this
                ' reflects the status that came back with the returned values and not a transport
                ' failure.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HIERegisterProviderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Same three-slot layout as the organization registration: string result, Status,
                ' message.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 converted to Status; a slot holding an unrelated type throws
                ' InvalidCastException rather than returning a default.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HIEGetDirectoryDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is a DataSet reference returned without copying, so all readers share one
                ' DataSet, and a slot of another type throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status sits in slot 1 here too, after the DataSet.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HIEGetDirectoryObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Organization()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is an Organization array; a Nothing slot comes back as Nothing, not as an
                ' empty array.
                Return CType(Me.results(0),Organization())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The message stays in slot 2, after the array in slot 0 and the Status in slot 1.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HIEGetMessagesDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is a DataSet, read like the directory DataSet: same reference every time,
                ' and a slot of another type throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1, cast to Status as in the other three-slot classes.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HIEUpdateMsgStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only two slots are read here, index 0 and index 1.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status comes back as the return value in slot 0, not as an output value, so this
                ' class has Result instead of StatusFlag, and the message moves up to slot 1.
                Return CType(Me.results(0),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 1 here: reading index 2 as the other classes do would throw
                ' IndexOutOfRangeException on a two-element array.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HIEGetMessagesObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As HIEMessage()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is an HIEMessage array; Nothing stays Nothing, and the same array
                ' reference is returned on every read.
                Return CType(Me.results(0),HIEMessage())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The message is in slot 2, after the array and the Status.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HIEGetMessagesUTCObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As HIEMessage()
            Get
                Me.RaiseExceptionIfNecessary
                ' Same slot layout and types as HIEGetMessagesObjCompletedEventArgs, so a handler
                ' can read both kinds the same way.
                Return CType(Me.results(0),HIEMessage())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1, the Status that came back with the message list.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HIEGetMessageDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As HIEMessage
            Get
                Me.RaiseExceptionIfNecessary
                ' A single HIEMessage rather than an array; a Nothing slot returns Nothing.
                Return CType(Me.results(0),HIEMessage)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1, cast to Status as in the other detail and list classes.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HIEeSendMessageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Four slots are read here: the return string, the route status, the Status and the
        ''' message.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0, the string return value, as in the other string-returning classes.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property RouteStatusFlag() As HIERouteStatus
            Get
                Me.RaiseExceptionIfNecessary
                ' The route status sits before the general status and pushes StatusFlag to slot 2
                ' and StatusMsg to slot 3; any change in the order of the call's output values
                ' must be mirrored in these indexes.
                Return CType(Me.results(1),HIERouteStatus)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2, not 1 as in most other classes, because slot 1 holds the route status.
                Return CType(Me.results(2),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 3, the last slot; an array of only three elements throws
                ' IndexOutOfRangeException here even after the error check passes.
                Return CType(Me.results(3),String)
            End Get
        End Property
    End Class
End Namespace
