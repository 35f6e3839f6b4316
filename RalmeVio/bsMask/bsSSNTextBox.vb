' Fixes the base box to the digit mask '000-00-0000' in overwrite mode, with ExcludeMaskFromValue
' on and Value starting empty.
Imports System.ComponentModel

Namespace bsMask
    Public Class bsSSNTextBox
        Inherits bsMaskedTextBox

        <Browsable(True)>
        <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Overloads ReadOnly Property InputMask As String
            Get
                Return MyBase.InputMask
            End Get
        End Property

        Sub New()
            ' Because GetEmptyValidString keeps '0' placeholders, the blank template here is
            ' '000-00-0000' itself.
            MyBase.InputMask = "000-00-0000"
            Me.oMask.OverWriteMode = True
            Me.ExcludeMaskFromValue = True
            Me.Value = ""
        End Sub
    End Class
End Namespace
