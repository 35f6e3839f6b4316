' Carries one keyboard event in the form bsMask.ProcessKey reads. The Char constructor builds a
' KeyPress, derives Alt, Control and Shift from a Keys modifier mask, and sets KeyCode to None.
' The KeyEventArgs constructor copies the key code and modifiers for the given event kind and
' leaves KeyChar at its default.
Namespace bsMask
    Public Class bsMaskedKeyData
        Public KeyChar As Char
        Public KeyEvent As bsMaskedEvent

        Public KeyCode As Windows.Forms.Keys
        Public Alt As Boolean
        Public Control As Boolean
        Public Shift As Boolean

        Public Sub New(ByRef e As Char, ByRef modifier As Windows.Forms.Keys)
            KeyEvent = bsMaskedEvent.KeyPress
            KeyChar = e
            KeyCode = Windows.Forms.Keys.None
            Alt = (modifier And Windows.Forms.Keys.Alt) = Windows.Forms.Keys.Alt
            Control = (modifier And Windows.Forms.Keys.Control) = Windows.Forms.Keys.Control
            Shift = (modifier And Windows.Forms.Keys.Shift) = Windows.Forms.Keys.Shift
        End Sub
        Public Sub New(ByRef e As KeyEventArgs, ByVal evt As bsMaskedEvent)
            KeyEvent = evt
            KeyCode = e.KeyCode
            Alt = e.Alt
            Control = e.Control
            Shift = e.Shift
        End Sub
    End Class
End Namespace
