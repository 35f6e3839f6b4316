' Fixes the base box to a parenthesized three-digit '(###)' mask in overwrite mode, with
' ExcludeMaskFromValue on, unlike bsTxPhone.
Imports System.ComponentModel

Namespace bsMask
    Public Class bsTxPhoneAreaCode
        Inherits bsMaskedTextBox

        <Browsable(True)>
        <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Overloads ReadOnly Property InputMask As String
            Get
                Return MyBase.InputMask
            End Get
        End Property

        Sub New()
            MyBase.New()
            MyBase.InputMask = "(###)"
            Me.oMask.OverWriteMode = True
            Me.ExcludeMaskFromValue = True
            Me.Value = ""
            ' ValueEmpty becomes the template '(   )', read after the mask is set.
            Me.ValueEmpty = Me.oMask.GetEmptyValidString
        End Sub

    End Class
End Namespace
