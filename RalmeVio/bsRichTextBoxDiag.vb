Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

''' <summary>
''' Rich text box that draws vertical gray guide lines every 100 pixels.
''' </summary>
Public Class bsRichTextBoxDiag
Inherits RichTextBox

    Public Sub New()

    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The lines are drawn after the base paint so the text does not cover them.
        MyBase.WndProc(m)
        Const wmPaint As Int32 = 15

        If m.Msg = wmPaint Then

            'CreateGraphics will return the current graphics object
            ' for the corresponding element, in this case the RichTextBox
            Dim ElementGraphics As Graphics = Me.CreateGraphics()
            ' Example: a width of 350 gives lines at 100, 200 and 300.
            For Notch As Integer = 100 To Me.Width Step 100
                ' Draw the grid on the control
                ElementGraphics.DrawLine(System.Drawing.SystemPens.GrayText, Notch, 0, Notch, Me.Height)
            Next
            ElementGraphics.Dispose()
            ElementGraphics = Nothing

        End If
    End Sub 'WndProc

End Class
