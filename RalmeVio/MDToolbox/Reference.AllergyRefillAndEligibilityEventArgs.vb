' Hands the outcome of asynchronous web-service calls to completion handlers. Each class derives
' from AsyncCompletedEventArgs and is built from four things: the raw object array returned by the
' call, any error, a cancellation flag and the caller's user state. Its typed read-only properties
' read fixed positions in that array. Every getter first calls RaiseExceptionIfNecessary, so a
' failed or cancelled call throws on access instead of handing back partial data. Slot 0 always
' holds the main result, and the status flag and status message sit in the last two slots.
' Four-slot classes place one extra output at slot 1.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetAllergywPagingCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Positional results of the completed call: slot 0 is the DataSet, slot 1 the status flag
        ''' and slot 2 the status message. The properties index this array directly, so its order
        ''' must match what the caller stored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Declared Friend, so only code in the same assembly can create one. The base constructor
        ''' records the error, the cancellation flag and the user state before the results are kept.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the caller's array reference itself rather than a copy, so later writes to
            ' that array would show through every property.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws instead of returning data when the call did not succeed. A recorded Error
                ' comes back wrapped in a TargetInvocationException, and a cancelled call raises
                ' InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' A reference cast. A Nothing in slot 0 comes back as Nothing, and an object of
                ' any other type raises InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 sits between the payload and the message. A results array shorter than
                ' two elements would raise IndexOutOfRangeException here even after the error
                ' check passes.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to String goes through Visual Basic string conversion rather than a plain
                ' cast, so a boxed number stored here would come back as its text, for example 7
                ' as "7".
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetAllergyObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same three-slot layout as the paging class, but slot 0 holds an AllergyRecord array
        ''' instead of a DataSet.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The results array must already be filled when this runs. Nothing here checks its length,
        ''' so a short array only shows up as an exception when a property is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As AllergyRecord()
            Get
                Me.RaiseExceptionIfNecessary
                ' The stored object must be an AllergyRecord array or Nothing. Nothing passes
                ' straight through, so handlers should test for it before looping over the
                ' records.
                Return CType(Me.results(0),AllergyRecord())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Read from slot 1 regardless of whether slot 0 was Nothing, so the flag can still
                ' be checked when no records came back.
                Return CType(Me.results(1),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The message is read independently of the other properties. Each one repeats the
                ' error check, so reading all three on a failed call throws on the first access.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetAllergyRxNormCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots: a string result at 0, then status flag and message, matching the layout of
        ''' the other three-slot classes.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the reference only. Slots are not type-checked until each property casts its
            ' own element.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' This check keeps a handler from reading slot 0 of a failed call, where the array
                ' contents would otherwise be returned as if valid.
                Me.RaiseExceptionIfNecessary
                ' String conversion example: a boxed Integer 12 in slot 0 comes back as "12", and
                ' Nothing comes back as Nothing rather than an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' The flag is cast to Status from slot 1. A value of another type raises
                ' InvalidCastException here rather than when the event args are built.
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
    Public Class GetAllergyIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Four slots: 0 is the Integer result, 1 the allergy name, 2 the status flag and 3 the
        ''' message. The status items sit one place further right than in the three-slot classes, so
        ''' copying an index from another class would read the wrong element.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Same storage rule as the other classes: the array reference is kept, and no slot
            ' count is enforced, even though this class reads four positions.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to Integer converts rather than casts. Nothing gives 0, a numeric string
                ' such as "42" parses to 42, and a non-numeric string raises InvalidCastException.
                ' A 0 result therefore does not by itself prove slot 0 held a value.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property AllergyName() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The extra output at slot 1 is only in four-slot classes like this one, read with
                ' the same error check as the main result.
                Return CType(Me.results(1),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status comes from slot 2 here, not slot 1, because the allergy name occupies
                ' slot 1.
                Return CType(Me.results(2),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 3 is the last slot. A three-element array would let the first three
                ' properties work and raise IndexOutOfRangeException only here.
                Return CType(Me.results(3),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetConditionDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots again: DataSet at 0, status flag at 1, message at 2.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The base class already holds error and cancellation state, so this assignment is the
            ' only per-call data the class adds.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing DataSet is returned as is, so a handler that reads Tables should first
                ' confirm that the result and StatusFlag indicate data.
                Return CType(Me.results(0),System.Data.DataSet)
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
                ' The message comes from the final slot of the three and is converted with Visual
                ' Basic string rules.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetConditionObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a ConditionRecord array. The status pair follows at 1 and 2, as in the
        ''' DataSet variant.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ConditionRecord()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ConditionRecord())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Reads slot 1 behind the same error gate, so a cancelled call never exposes a
                ' status value here.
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
    Public Class GetConditionSnoMedDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' DataSet result at slot 0, then flag and message. The layout is identical to the other
        ''' three-slot DataSet classes.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' No defensive copy is made, so the array passed in should not be reused by the caller
            ' after construction.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Reference cast of slot 0. Nothing yields Nothing, and any non-DataSet value
                ' raises InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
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
                ' String conversion of slot 2. Nothing yields Nothing.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetConditionSnoMedCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Four slots: 0 the code string, 1 the term string, 2 the status flag and 3 the message.
        ''' The status indexes are shifted right by one compared with three-slot classes.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The extra term output means the array must hold at least four elements for every
            ' property to be readable.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' String conversion of slot 0. For example, a boxed Long 123 becomes "123".
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property SnoMedTerm() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 carries the second string output. Reading it does not depend on Result
                ' having been read first.
                Return CType(Me.results(1),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 here, because the term occupies slot 1.
                Return CType(Me.results(2),Status)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Final slot 3. A short array fails only on this property.
                Return CType(Me.results(3),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetRefillRequestsDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots: DataSet, status flag, message.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the same DataSet instance held in the array on each read, so changes a
                ' handler makes to it are visible to later reads.
                Return CType(Me.results(0),System.Data.DataSet)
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
                ' String conversion of the last of three slots.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetRefillRequestsAllDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same three-slot DataSet layout as the single-list refill class.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Reference cast of slot 0. Nothing passes through and another type raises
                ' InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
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
    Public Class GetRefillRequestsAllObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a RefillRequestRecord array rather than a DataSet. The status pair follows
        ''' at 1 and 2.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As RefillRequestRecord()
            Get
                Me.RaiseExceptionIfNecessary
                ' The stored object must be a RefillRequestRecord array or Nothing. Check for
                ' Nothing before reading Length.
                Return CType(Me.results(0),RefillRequestRecord())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Flag from slot 1 behind the error gate.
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
    Public Class GetRefillRequestsCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots with an Integer count at slot 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array reference is kept. The boxed count is unboxed only when Result is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Integer conversion example: Nothing gives 0, and a boxed Short 5 widens to 5. A
                ' value beyond Integer range raises OverflowException.
                Return CType(Me.results(0),Integer)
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
                ' Message at slot 2, following the count and flag.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetRefillRequestDetailDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' DataSet at 0, flag at 1, message at 2.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Reference cast. A Nothing DataSet comes back as Nothing.
                Return CType(Me.results(0),System.Data.DataSet)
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
    Public Class GetRefillRequestbyMsgIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three-slot DataSet layout. Only slot positions are relied on, not any names inside the
        ''' DataSet.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 read after the error gate. Once a call has succeeded, the same instance
                ' is returned on every read.
                Return CType(Me.results(0),System.Data.DataSet)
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
    Public Class GetRefillResponseDenialCodesDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three-slot DataSet layout: result, flag, message.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Reference cast of slot 0. Another type raises InvalidCastException on access
                ' rather than at construction.
                Return CType(Me.results(0),System.Data.DataSet)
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
                ' Last slot, read with Visual Basic string conversion.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPatientEligibilityDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' DataSet at slot 0 with the usual status pair after it.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 0 comes back as Nothing. Handlers should test the result before
                ' reading its tables.
                Return CType(Me.results(0),System.Data.DataSet)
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
    Public Class GetPatientEligibilityXMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a string result here instead of a DataSet. The flag and message follow at 1
        ''' and 2.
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
                ' String conversion. A Nothing slot yields Nothing, so an empty and a missing
                ' result can be told apart by testing for Nothing.
                Return CType(Me.results(0),String)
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
    Public Class GetPatientEligibilityObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a PatientEligibility array. The status pair follows at 1 and 2.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As PatientEligibility()
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast requires a PatientEligibility array or Nothing. A zero-length array and
                ' Nothing both mean no entries, but only Nothing fails on Length.
                Return CType(Me.results(0),PatientEligibility())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Flag from slot 1, readable even when slot 0 is Nothing.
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
    Public Class GetPatientEligibilityOnFileDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' DataSet at 0, flag at 1, message at 2, like the other eligibility DataSet class.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Reference cast of slot 0 after the error check.
                Return CType(Me.results(0),System.Data.DataSet)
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
    Public Class GetPatientEligibilityOnFileXMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' String result at slot 0, then the status pair.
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
                ' String conversion. Nothing stays Nothing.
                Return CType(Me.results(0),String)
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
    Public Class GetPatientRxHistoryRequestDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' DataSet result at 0, followed by flag and message.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Reference cast. Any non-DataSet value raises InvalidCastException here.
                Return CType(Me.results(0),System.Data.DataSet)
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
    Public Class GetPatientRxHistoryRequestObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds a HistoryQuery array. Slots 1 and 2 hold the status pair.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As HistoryQuery()
            Get
                Me.RaiseExceptionIfNecessary
                ' Only a HistoryQuery array or Nothing passes. Nothing should be checked before
                ' iterating.
                Return CType(Me.results(0),HistoryQuery())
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
                ' Message from the final slot of three.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckPrescriberRegistrationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' String result at slot 0, flag at 1, message at 2.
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
                ' String conversion of slot 0. For example, a boxed Boolean True would become
                ' "True".
                Return CType(Me.results(0),String)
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
    Public Class CheckPrescriberRegistrationPerIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same three-slot string layout as the registration check above.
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
                ' Returns Nothing when slot 0 is Nothing. No default text is substituted.
                Return CType(Me.results(0),String)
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
    Public Class RegisterPrescriberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots with a Boolean result at slot 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to Boolean converts. Nothing gives False, any nonzero number gives True,
                ' the string "True" gives True, and other text raises InvalidCastException. A
                ' False result therefore needs StatusFlag to tell a refusal from an empty slot.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Flag from slot 1 behind the error gate, which gives the context for a False
                ' result.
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
    Public Class eSendRefillReqResponseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' String result at slot 0 with the status pair at 1 and 2.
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
                ' String conversion of slot 0 after the error check. Nothing stays Nothing.
                Return CType(Me.results(0),String)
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
    Public Class GetNewMessageAlertsCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots with an Integer count at slot 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Integer conversion. Nothing gives 0, so a zero count and a missing value look
                ' the same unless StatusFlag is checked.
                Return CType(Me.results(0),Integer)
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
                ' Last slot, read with Visual Basic string conversion behind the same error gate
                ' as the other properties.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
End Namespace
