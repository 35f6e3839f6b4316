' Fixes the base box to seven dash-separated groups of four digits, in overwrite mode, with
' ExcludeMaskFromValue on and Value starting empty.
Imports System.ComponentModel

Namespace bsMask
    Public Class bsSerialTextBox
        Inherits bsMaskedTextBox

        <Browsable(True)>
        <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Overloads ReadOnly Property InputMask As String
            Get
                Return MyBase.InputMask
            End Get
        End Property

        Sub New()
            ' Every group uses '0' placeholders, so a cleared slot shows '0' unless ClearText is
            ' asked for blanks.
            MyBase.InputMask = "0000-0000-0000-0000-0000-0000-0000"
            Me.oMask.OverWriteMode = True
            Me.ExcludeMaskFromValue = True
            Me.Value = ""
        End Sub
    End Class
End Namespace
