''' <summary>
''' Extends the checkbox so that each real change of its checked state raises ValueChanged and marks
''' a containing bsFormEdit or bsFormOkCancel form as changed, and Enter moves focus onward.
''' </summary>
<System.ComponentModel.DesignerCategory("code")>
Public Class BsCheckBox
    Inherits CheckBox
    ''' <summary>
    ''' Last reported state; it starts False, so a first switch to True is reported.
    ''' </summary>
    Dim __bOldValue As Boolean
    Public Event ValueChanged()

    Private Sub BsCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles Me.CheckedChanged
        If __bOldValue <> Me.Checked Then
            RaiseEvent ValueChanged()
            Dim oForm As Form = Me.FindForm
            If TypeOf oForm Is bsFormEdit Then
                DirectCast(oForm, bsFormEdit).IsDataChanged = True
            ElseIf TypeOf oForm Is bsFormOkCancel Then
                DirectCast(oForm, bsFormOkCancel).IsDataChanged = True
            End If
            __bOldValue = Me.Checked
        End If
    End Sub


    Private Sub OnKeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.Parent.SelectNextControl(Me, True, True, True, True)
        End If
    End Sub

End Class
