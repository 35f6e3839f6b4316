''' <summary>
''' A radio button that raises ValueChanged and marks its bsFormEdit or bsFormOkCancel form as
''' changed whenever Checked differs from the last value it recorded, and that treats Enter like
''' Tab.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class BsRadioButton
    Inherits System.Windows.Forms.RadioButton

    Private __bOldValue As Boolean

    Public Event ValueChanged()
    Private Sub BsRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.CheckedChanged
        ' __bOldValue starts False, so a button that starts unchecked raises nothing until it is
        ' first checked.
        If __bOldValue <> Checked Then
            RaiseEvent ValueChanged()
            Dim ParentForm As System.Windows.Forms.Form
            ParentForm = FindForm()
            If TypeOf ParentForm Is bsFormEdit Then
                CType(ParentForm, bsFormEdit).IsDataChanged = True
            ElseIf TypeOf ParentForm Is bsFormOkCancel Then
                CType(ParentForm, bsFormOkCancel).IsDataChanged = True
            End If
            __bOldValue = Checked
        End If
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Private Sub BsRadioButton_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Focus goes to the next tab-stop control in the parent and wraps past the last one.
        If e.KeyChar = Chr(13) Then
            Parent.SelectNextControl(Me, True, True, True, True)
        End If
    End Sub
End Class
