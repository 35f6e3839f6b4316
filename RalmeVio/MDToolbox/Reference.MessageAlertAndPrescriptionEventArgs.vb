' Wraps the outcome of asynchronous web-service calls so that completion handlers can read typed
' values. Each class passes the error, the cancellation flag and the caller's state to
' AsyncCompletedEventArgs, and keeps the object array it is given. Its read-only properties each
' cast one fixed slot of that array. Every getter first calls RaiseExceptionIfNecessary, so
' reading a value after a failed or cancelled call throws rather than returning a half-filled
' slot. Most classes read a result at slot 0, a Status at slot 1 and a message string at slot 2;
' the three eSend...Rx classes use four or five slots in their own order.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox
    
    ''' <summary>
    ''' Carries a completed alert request to its handler: the alerts as a DataSet, a status value
    ''' and a status message. DebuggerStepThrough makes the debugger step over these members rather
    ''' than into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewMessageAlertsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Positions are fixed: 0 is the DataSet, 1 the status, 2 the message. Only the array
        ''' reference is stored, so later changes to the passed array's elements show through the
        ''' properties.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend access limits construction to the same assembly. The base class records
        ''' exception, cancelled and userState, which later decide whether RaiseExceptionIfNecessary
        ''' throws.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' VB requires the base constructor call to come first. It makes Error, Cancelled and
            ' UserState report the values passed in.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws a TargetInvocationException wrapping Error when the call failed, or
                ' InvalidOperationException when it was cancelled. In either case slot 0 is never
                ' read.
                Me.RaiseExceptionIfNecessary
                ' A slot holding Nothing yields Nothing. A slot of another type throws
                ' InvalidCastException, and a Nothing or empty array throws before any cast.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' With results {ds, s, "ok"}, this returns s. The cast relies on the sender
                ' placing the status second.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The message sits in the last slot, so an array of only two elements makes this
                ' getter throw IndexOutOfRangeException.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same three-slot layout as the DataSet variant, but slot 0 carries the alerts as a String
    ''' instead of a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewMessageAlertsXMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 is the text result, slot 1 the status and slot 2 the message, all boxed as Object
        ''' until a getter casts them.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept as is; nothing checks its length or element types until a property
            ' is read.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' A failed or cancelled call surfaces here as an exception, not as Nothing, so
                ' handlers should test Error or Cancelled before reading.
                Me.RaiseExceptionIfNecessary
                ' CType of a Nothing slot to String gives Nothing, not an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' The status is cast directly from slot 1; a value of a different type there
                ' throws InvalidCastException.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same layout again, with slot 0 holding an array of Alert objects.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewMessageAlertsObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds an Alert() array, slot 1 the status and slot 2 the message.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the array stored in slot 0 itself, so a handler that changes its elements
        ''' changes what later reads of Result see.
        ''' </summary>
        Public ReadOnly Property Result() As Alert()
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast succeeds only if slot 0 is an Alert() array or Nothing; an Object()
                ' array of alerts would throw InvalidCastException.
                Return CType(Me.results(0),Alert())
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Reached only after the error and cancellation check, so the status is read only
                ' from a completed, uncancelled call.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for an update call: a String result, a status and a message in slots 0 to 2.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateErrorMessageAlertCompleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The stored reference is the only state this class adds; Error, Cancelled and
            ' UserState live in the base class.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Each property repeats this check independently, so reading all three values on a
                ' failed call throws on the first read.
                Me.RaiseExceptionIfNecessary
                ' A non-string slot 0 throws InvalidCastException rather than being converted with
                ' ToString.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Error alerts returned as a DataSet, followed by the usual status and message slots.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetErrorMessageAlertsDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Cancellation takes effect even when results holds data: the check throws before
                ' slot 0 is touched.
                Me.RaiseExceptionIfNecessary
                ' The DataSet returned is the same instance held in the array, not a copy.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 holds the status; it is read on each access, so repeated reads cast the
                ' same boxed value again.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 holds the message and is read on each access rather than cached.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for a count request: an Integer in slot 0 plus a status and a message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetErrorMessageAlertsCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Unlike most results in this namespace, this one is a value type, so it can never be
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' CType of a Nothing slot to Integer returns 0, so a missing count reads as zero.
                ' A boxed Long or String in the slot is converted, and an out-of-range value
                ' throws OverflowException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' The count and this status are independent slots, so a count of 0 alone says
                ' nothing about success.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result of a send-status query: a String in slot 0, then status and message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GeteSendMessageStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is shared by reference with the code that built it.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 text is returned unchanged; any parsing of it is left to the handler.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 must hold a Status value or Nothing for this cast to succeed.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same three-slot shape as the send-status class, for the refill variant of that query.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GeteSendRefillMessageStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The index layout 0, 1, 2 must match however the array was filled; nothing here
            ' checks it.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns Nothing for an empty slot 0 rather than throwing.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 is the last one read, so a two-element array fails only here.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of sending a new prescription, using five slots: 0 result text, 1 route status, 2 a
    ''' fax flag, 3 status, 4 message. Status and message sit two places later than in the
    ''' three-slot classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class eSendNewRxCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The array must have at least five elements for every property to be readable; shorter
        ''' arrays fail only at the properties whose index is missing.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is held as is, so the five-slot order is assumed, not checked.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' With results {"r", rs, True, st, "done"}, this returns "r".
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        ''' <summary>
        ''' Slot 1 holds the route status for this class.
        ''' </summary>
        Public ReadOnly Property RouteStatusFlag() As RXRouteStatus
            Get
                Me.RaiseExceptionIfNecessary
                ' In the same example this returns rs. A value of another type here throws
                ' InvalidCastException.
                Return CType(Me.results(1),RXRouteStatus)
            End Get
        End Property
        
        ''' <summary>
        ''' Reports whether the prescription was sent by fax, as read from slot 2.
        ''' </summary>
        Public ReadOnly Property WentByFax() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType of Nothing to Boolean yields False, so an empty slot reads as not faxed
                ' rather than throwing.
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' The status is at index 3 here; using index 1 as the three-slot classes do would
                ' return the route status instead.
                Return CType(Me.results(3),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 4 is the last slot; in the example this returns "done".
                Return CType(Me.results(4),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same five-slot layout as the plain new-prescription class: result, route status, fax flag,
    ''' status, message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class eSendNewRxWSpvCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the five values in the order result, route status, fax flag, status, message.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 text; Nothing if the sender left it empty.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        Public ReadOnly Property RouteStatusFlag() As RXRouteStatus
            Get
                Me.RaiseExceptionIfNecessary
                ' Route status at index 1, matching the plain new-prescription class.
                Return CType(Me.results(1),RXRouteStatus)
            End Get
        End Property
        
        Public ReadOnly Property WentByFax() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' An empty slot gives False; a boxed string such as "True" is converted by CType
                ' rather than rejected.
                Return CType(Me.results(2),Boolean)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status at index 3; a handler written against the three-slot classes must not
                ' assume index 1.
                Return CType(Me.results(3),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Message at index 4 is read only after the failure check, like every other slot.
                Return CType(Me.results(4),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Outcome of cancelling a prescription, in four slots whose order differs from the
    ''' new-prescription classes: 0 result, 1 status, 2 route status, 3 message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class eSendCancelRxCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' A four-element array is enough here; there is no fax flag.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the slot 0 text once the call is known to have completed without error
                ' or cancellation.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status comes before route status here. With results {"r", st, rs, "m"}, this
                ' returns st, whereas the new-prescription classes would read rs at index 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property RouteStatusFlag() As RXRouteStatus
            Get
                Me.RaiseExceptionIfNecessary
                ' Route status at index 2, the position the new-prescription classes use for the
                ' fax flag.
                Return CType(Me.results(2),RXRouteStatus)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Message at index 3; in the example this returns "m".
                Return CType(Me.results(3),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for marking something printed: a String result, a status and a message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdatePrintedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 string, or Nothing if the sender left it empty.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Read from slot 1 after the exception check.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for a screen-data update, in the same three-slot layout.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateDataForScreensCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' No copy is taken, so the values seen are whatever the array holds at read time.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Cast to String without conversion; other types in slot 0 throw.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Message text from slot 2; Nothing when the slot is empty.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' A patient's prescriptions as a DataSet, plus a status and a message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPrescriptionsForPatientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The DataSet from slot 0 is handed back as is; its tables are whatever the sender
                ' filled.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status from slot 1, independent of whether the DataSet has any rows.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The same prescription data delivered as a String in slot 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPrescriptionsForPatientXMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the text unchanged; an empty slot yields Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' The status from slot 1 applies to this call only and is cast on every read.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The same prescription data as a MedicationRecord() array in slot 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPrescriptionsForPatientObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As MedicationRecord()
            Get
                Me.RaiseExceptionIfNecessary
                ' Succeeds for a MedicationRecord() array or Nothing; an array of another element
                ' type throws InvalidCastException.
                Return CType(Me.results(0),MedicationRecord())
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Read only after RaiseExceptionIfNecessary has confirmed the call neither failed
                ' nor was cancelled.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' A patient's saved pharmacies as a Pharmacy() array, with the usual status and message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPatientPharmFavsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Pharmacy()
            Get
                Me.RaiseExceptionIfNecessary
                ' The returned array is the stored instance, so edits by one handler are visible
                ' to later readers.
                Return CType(Me.results(0),Pharmacy())
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Message from slot 2, after the same failure check.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' A patient's allergies as a DataSet in slot 0, then status and message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetAllergiesForPatientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet returned by reference from slot 0.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 must hold a Status value or Nothing for this cast to succeed.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The same allergy data as an AllergyRecord() array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetAllergiesForPatientObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As AllergyRecord()
            Get
                Me.RaiseExceptionIfNecessary
                ' An empty slot yields Nothing rather than an empty array, so callers iterating
                ' the result must test for Nothing.
                Return CType(Me.results(0),AllergyRecord())
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' A patient's conditions as a DataSet, with status and message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetConditionsForPatientDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast is direct; a slot holding a DataTable instead of a DataSet throws
                ' InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The same condition data as a ConditionRecord() array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetConditionsForPatientObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ConditionRecord()
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 0 gives Nothing here, not an empty array.
                Return CType(Me.results(0),ConditionRecord())
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' A single String result for a prescriber lookup, with status and message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPrescriberAllowedSuffixStrCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Returned exactly as stored; no trimming or splitting is done here.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Prescriptions for a prescriber, as a DataSet with status and message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPrescriptionsByPrescriberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 DataSet, available only after the failure and cancellation check passes.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' A pending-prescription summary as a DataSet, then status and message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetRxPendingSummaryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the DataSet in slot 0 or Nothing.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' A prescription's route history as a DataSet, then status and message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPrescriptionRouteHistoryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Same DataSet cast as the other DataSet classes; a wrong type in slot 0 throws.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' One more DataSet-valued completion with status and message, in the same three-slot order as
    ''' most classes here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetMUDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The DataSet from slot 0, read after the failure check.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status at index 1, as in every three-slot class in this namespace.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Message at index 2; a shorter array throws IndexOutOfRangeException here.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
End Namespace
