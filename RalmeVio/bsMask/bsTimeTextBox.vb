Option Explicit On
Option Strict On

Namespace bsMask
''' <summary>
''' A masked box that holds a Date. Text shows the time part, and EMPTYDATE means no time.
''' </summary>
Public Class bsTimeTextBox : Inherits bsMaskedTextBox

    ''' <summary>
    ''' InputMask is read-only because it changes to insure the correct 
    ''' mask is assigned to the control depending on TimeFormat property.
    ''' The constructor sets both the InputMask and MaxLength properties
    ''' from the TimeFormat.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
        System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property InputMask() As String
        Get
            Return MyBase.InputMask
        End Get
    End Property

    ''' <summary>
    ''' TimeFormat is read-only because it changes the behaviour of the 
    ''' InputMask property.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
        System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property TimeFormat() As TimeFormats
        Get
            Return _timeformat
        End Get
    End Property

    Public Shadows Property Value() As Date
        Get
            Return _value
        End Get
        Set(ByVal Value As Date)
            ' set the _value
            _value = Value

            ' BE CAREFUL! DO NOT UPDATE VIEW AUTOMATICALLY.
            __dOldValue = Value

            ' display the _value in the correct format
            If (_timeformat = TimeFormats.AMPM) Then
                ' EMPTYDATE is shown as blanks laid out like the mask.
                If _value = EMPTYDATE Then
                    Me.Text = "  :    "
                Else
                    Me.Text = Value.ToString("hh:mm tt")
                End If
            Else
                If _value = EMPTYDATE Then
                    Me.Text = "    "
                Else
                    Me.Text = Value.ToString("HHmm")
                End If
            End If
        End Set
    End Property

    '' property implementations

    Private _value As Date
    Private _timeformat As TimeFormats = TimeFormats.Military

    '' constructors
    Public Sub New()
        MyBase.New()

        ' initialize _timeformat
        If (_timeformat = TimeFormats.AMPM) Then
            MyBase.InputMask = "##:## XX"
            Me.MaxLength = 7
        Else
            MyBase.InputMask = "####"
            Me.MaxLength = 4
        End If
        ' Set after InputMask, because assigning InputMask creates a new mask object.
        oMask.OverWriteMode = True

        ' initialize Value
        Value = Date.Now
    End Sub

    '' key handlers
    ''' <summary>
    ''' validate the control and update the value appropriately. this just
    ''' copies the omask to the value.  masks may change the actual value
    ''' before the control loses focus though, so this method also forces
    ''' the mask to validatem if someone wants to use this control to edit
    ''' the raw data, but they should validate their data in another way.
    ''' </summary>
    Private __dOldValue As Date

    ''' <summary>
    ''' MyBase.OnValidating is not called, so handlers attached to this control's Validating event
    ''' do not run.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        ' get the new _value
        Dim dDate As Date

        ' set the _value to the new date (or clear it if it is empty)
        Try
            Dim ci As System.Globalization.CultureInfo = _
                System.Globalization.CultureInfo.CurrentCulture

            If _timeformat = TimeFormats.AMPM Then
                dDate = Date.ParseExact(Me.Text, "hh:mm tt", ci)
            Else
                ' BE CAREFUL! DO NOT UPDATE VIEW AUTOMATICALLY
                If Me.Text.Trim.Length = 3 Then Me.Text = "0" & Me.Text.Trim
                ' Three digits are padded first, for example "930" becomes "0930", which is 09:30.
                ' ParseExact fills in today's date, so Value holds today's date with the entered
                ' time.
                dDate = Date.ParseExact(Me.Text, "HHmm", ci)
            End If

            ' if the _value has changed
            If __dOldValue <> dDate Then
                Value = dDate

                ' raise "ValueChanged" event
                RaiseEvent_ValueChanged()
            End If
        Catch
            ' Any parse failure, such as blanks or "2599", clears the value to EMPTYDATE.
            ' ValueChanged is raised only if the previous value was not already empty.
            dDate = EMPTYDATE

            If __dOldValue = dDate Then
                Value = dDate
            Else
                Value = dDate

                ' raise "ValueChanged" event
                RaiseEvent_ValueChanged()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' MyBase.OnClick is not called, so Click handlers on this control do not run.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        Me.SelectionStart = 0		' с селектом подсвечивал всю строку, непредсказуемое поведение было
        Me.SelectionLength = 0
    End Sub

    '' constants
    Public Const EMPTYDATE As Date = #12/30/1899#

End Class
End Namespace
