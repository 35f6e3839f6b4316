' Stand-in for the GeckoFX embedded browser engine (Gecko.Xpcom, Gecko.GeckoWebBrowser), which no
' registry serves. Written from RalmeVio's caller (FrSlycePayForm). There is no engine: the control
' shows the address it was asked to open, and no page runs, so no message ever reaches a listener.

Namespace Gecko

    Public Class Xpcom
        ' The engine's files are not loaded: there is no engine.
        Public Shared Sub Initialize(ByVal binDirectory As String)
        End Sub
    End Class

    Public Class GeckoWebBrowser
        Inherits Control

        Private _address As String = ""
        Private _useHttpActivityObserver As Boolean = False

        Public Sub New()
            BackColor = SystemColors.Window
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property UseHttpActivityObserver() As Boolean
            Get
                Return _useHttpActivityObserver
            End Get
            Set(ByVal value As Boolean)
                _useHttpActivityObserver = value
            End Set
        End Property

        Public Sub Navigate(ByVal url As String)
            _address = If(url, "")
            Invalidate()
        End Sub

        ' Taken and not kept: with no page running, no message is ever posted.
        Public Sub AddMessageEventListener(ByVal eventName As String, ByVal action As Action(Of String))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim text As String = If(_address.Length = 0, "(no page)", "No browser engine here. Address: " & _address)
            TextRenderer.DrawText(e.Graphics, text, Font, ClientRectangle, ForeColor, TextFormatFlags.WordBreak Or TextFormatFlags.Left Or TextFormatFlags.Top)
        End Sub

    End Class

End Namespace
