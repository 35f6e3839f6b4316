' Fixes the base box to '(###) ###-####' in overwrite mode, keeps mask characters in the value,
' and sets IsUseAreaCode.
Imports System.ComponentModel

Namespace bsMask
    Public Class bsTxPhone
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
            MyBase.InputMask = "(###) ###-####"
            Me.oMask.OverWriteMode = True
            Me.ExcludeMaskFromValue = False
            Me.Value = ""
            Me.IsUseAreaCode = True
            ' ValueEmpty gets the blank template '(   )    -    ', read from the mask after the
            ' mask is set.
            Me.ValueEmpty = Me.oMask.GetEmptyValidString
        End Sub

    End Class
End Namespace
