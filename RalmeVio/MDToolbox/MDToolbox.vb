' Holds the outcome of asynchronous web-service calls so that a completion handler can read typed
' values. Each class derives from AsyncCompletedEventArgs and receives a positional Object array,
' the error, the cancellation flag and the user state through a Friend constructor. Every public
' property calls RaiseExceptionIfNecessary first and only then casts one fixed array slot to its
' declared type, so a failed or cancelled call raises an exception on first read and returns no
' data. The slot order is the only agreement between the code that fills the array and these
' readers, and it comes in four-slot, eight-slot and three-slot layouts.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox

    ''' <summary>
    ''' Four-slot layout: 0 is a DataSet, 1 a total count, 2 the status flag and 3 the status
    ''' message. DebuggerStepThrough makes the debugger step over these members, and
    ''' DesignerCategory("code") opens the class in the code view rather than a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugListWithPagingDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Positional values from the completed call; each property knows its index, so reordering
        ''' this array silently feeds the wrong value to every reader.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend limits construction to code in the same assembly. The base constructor stores
        ''' error, cancellation and user state first; the field keeps the caller's array reference
        ''' itself, so later changes to that array show through the properties.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws InvalidOperationException when the call was cancelled and
                ' TargetInvocationException wrapping Error when it failed. Because it runs before
                ' indexing, a cancelled call with a Nothing array reports cancellation rather than
                ' a NullReferenceException.
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot returns Nothing; a slot holding anything other than a DataSet
                ' throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property TotalRecordsAvailable() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' The VB conversion from Object turns a boxed Integer into its value and a Nothing
                ' slot into 0. For example, a slot holding 250 reads as 250, while an unfilled
                ' slot reads as 0 and cannot be told apart from an empty total.
                Return CType(Me.results(1),Integer)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' The status pair lives at slots 2 and 3 here because slot 1 holds the count; in
                ' the three-slot classes further down it moves to slots 1 and 2.
                Return CType(Me.results(2),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot yields Nothing, and the VB string conversion turns a non-string
                ' value such as a number into its text instead of failing.
                Return CType(Me.results(3),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same four-slot order as the DataSet paging class, but slot 0 holds a Drug array, so handlers
    ''' for the two calls cannot share a Result reader.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugListWithPagingObjCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Casting to Drug() throws InvalidCastException if slot 0 holds an array of another
        ''' element type; a Nothing slot yields Nothing, which a handler must tell apart from an
        ''' empty array.
        ''' </summary>
        Public ReadOnly Property Result() As Drug()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Drug())
            End Get
        End Property

        Public ReadOnly Property TotalRecordsAvailable() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Same conversion as in the DataSet paging class: 0 when the slot is Nothing.
                Return CType(Me.results(1),Integer)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Checked after the error test, so a call that failed at transport level never
                ' reaches this status.
                Return CType(Me.results(2),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 3 is the last slot, so a results array shorter than four elements makes
                ' only this property throw IndexOutOfRangeException, while the earlier ones still
                ' read.
                Return CType(Me.results(3),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Four-slot layout with a string at 0 and display flags at 1, where the paging classes keep a
    ''' count; the status pair follows at 2 and 3.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFormularyDetailDisplayHTMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Text is returned as stored; nothing here parses or checks its content.
                Return CType(Me.results(0),String)
            End Get
        End Property

        Public ReadOnly Property ReportingDisplayFlags() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is a string in this layout; reading it through a class that expects an
                ' Integer count would convert the text rather than fail when it is numeric.
                Return CType(Me.results(1),String)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status sits at 2 because slot 1 holds the flags string.
                Return CType(Me.results(2),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message from slot 3; Nothing when the slot was left empty.
                Return CType(Me.results(3),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Eight-slot layout: 0 string result, 1 coverage, 2 copay, 3 PbmAlts, 4 TherAlts, 5 display
    ''' flags, 6 status flag, 7 status message. With a filled array {r, cov, copay, pbm, ther,
    ''' flags, st, msg}, StatusFlag reads index 6 and gets st.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFormularyDetailDisplayArrCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 holds the main string even in this array-returning layout; the four
                ' arrays that follow sit at slots 1 to 4.
                Return CType(Me.results(0),String)
            End Get
        End Property

        Public ReadOnly Property CoverageInfo() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' Requires a String array; a Nothing slot returns Nothing, and another array type
                ' throws InvalidCastException.
                Return CType(Me.results(1),String())
            End Get
        End Property

        Public ReadOnly Property CopayInfo() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' Copay array at slot 2; same cast rules as the coverage slot before it.
                Return CType(Me.results(2),String())
            End Get
        End Property

        Public ReadOnly Property PbmAlts() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' In this class slot 3 is a String array; the ArrDetail class uses DrugAlt
                ' elements at the same index, so the two layouts are not interchangeable.
                Return CType(Me.results(3),String())
            End Get
        End Property

        Public ReadOnly Property TherAlts() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' TherAlts sits at slot 4 with the same String-array rule.
                Return CType(Me.results(4),String())
            End Get
        End Property

        Public ReadOnly Property ReportingDisplayFlags() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Display flags move to slot 5 here, after the four arrays, while in the four-slot
                ' classes they sit at slot 1.
                Return CType(Me.results(5),String)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at index 6, right after the flags string.
                Return CType(Me.results(6),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Highest index in the class: an array of seven elements or fewer throws
                ' IndexOutOfRangeException here while the first seven properties still return.
                Return CType(Me.results(7),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same eight slots and order as the Arr class, except that slots 3 and 4 hold DrugAlt arrays
    ''' instead of String arrays.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFormularyDetailDisplayArrDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Main string result at slot 0, read after the error and cancellation check.
                Return CType(Me.results(0),String)
            End Get
        End Property

        Public ReadOnly Property CoverageInfo() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' Coverage strings at slot 1; Nothing if the slot was not filled.
                Return CType(Me.results(1),String())
            End Get
        End Property

        Public ReadOnly Property CopayInfo() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' Copay strings at slot 2, still String arrays in this class.
                Return CType(Me.results(2),String())
            End Get
        End Property

        Public ReadOnly Property PbmAlts() As DrugAlt()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casting to DrugAlt() means a String array placed in slot 3 throws
                ' InvalidCastException on read, not when the array is built.
                Return CType(Me.results(3),DrugAlt())
            End Get
        End Property

        Public ReadOnly Property TherAlts() As DrugAlt()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 4 follows the same DrugAlt rule as slot 3.
                Return CType(Me.results(4),DrugAlt())
            End Get
        End Property

        Public ReadOnly Property ReportingDisplayFlags() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Flags string at slot 5, as in the Arr layout.
                Return CType(Me.results(5),String)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 6.
                Return CType(Me.results(6),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 7; an array shorter than eight elements fails only here
                ' and in no earlier property.
                Return CType(Me.results(7),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Four-slot layout identical to the HTML display class: string, flags string, status flag,
    ''' status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFormularyDetailDisplaySupplyHTMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Result string at slot 0.
                Return CType(Me.results(0),String)
            End Get
        End Property

        Public ReadOnly Property ReportingDisplayFlags() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Flags at slot 1 rather than a count.
                Return CType(Me.results(1),String)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 2.
                Return CType(Me.results(2),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 3.
                Return CType(Me.results(3),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Eight-slot layout matching the Arr class, all four middle slots typed as String arrays.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFormularyDetailDisplaySupplyArrCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' String result at slot 0.
                Return CType(Me.results(0),String)
            End Get
        End Property

        Public ReadOnly Property CoverageInfo() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' Coverage strings at slot 1.
                Return CType(Me.results(1),String())
            End Get
        End Property

        Public ReadOnly Property CopayInfo() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' Copay strings at slot 2.
                Return CType(Me.results(2),String())
            End Get
        End Property

        Public ReadOnly Property PbmAlts() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' String array at slot 3, unlike the DrugAlt array at the same index in the
                ' ArrDetail class.
                Return CType(Me.results(3),String())
            End Get
        End Property

        Public ReadOnly Property TherAlts() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' String array at slot 4.
                Return CType(Me.results(4),String())
            End Get
        End Property

        Public ReadOnly Property ReportingDisplayFlags() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Flags string at slot 5.
                Return CType(Me.results(5),String)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 6.
                Return CType(Me.results(6),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 7, the highest index read.
                Return CType(Me.results(7),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout shared by every DataSet class below: 0 DataSet, 1 status flag, 2 status
    ''' message. An array {ds, st, msg} gives StatusFlag = st from index 1.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFormularyCoverageInfoDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing when the slot is empty, InvalidCastException when it holds something
                ' other than a DataSet.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status at index 1 here, one lower than in the four-slot classes, because there
                ' is no count or flags slot.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 2 is the last slot; a two-element array makes only this property fail with
                ' IndexOutOfRangeException.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFormularyCopayInfoDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet cast with the same Nothing and mismatch outcomes as the other DataSet
                ' readers.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFormularyDrugAltsDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Reads slot 0 only after the error and cancellation check has passed.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same three slots as the class above it; only the class name differs, so each handler gets
    ''' its own event argument type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugAltsDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugAltsPerDrugClassDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0; Nothing if the slot was left empty.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugClassesDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugConditionsDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugWarningsDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugWarnPregLactDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugWarningLabelsDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout with a string instead of a DataSet at slot 0, followed by status flag and
    ''' status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugPatLeafletURLByProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' String conversion from Object: Nothing stays Nothing and a non-string value
                ' becomes its text, so no InvalidCastException arises for ordinary values here.
                Return CType(Me.results(0),String)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same string-first three-slot layout as the class above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugPatLeafletURLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Result string at slot 0.
                Return CType(Me.results(0),String)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same string-first three-slot layout as the two classes above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugPatLeafletURLByGenericCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Result string at slot 0.
                Return CType(Me.results(0),String)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugDosingRefDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugAllergyInterDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugDosingDataDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugDosingDataPerDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Three-slot layout: DataSet, status flag, status message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugConditionInterDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' DataSet at slot 0; every read repeats the error and cancellation check, so it
                ' throws again on each access after a failure.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Status flag at slot 1.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Status message at slot 2, the last index in this layout.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

End Namespace
