' Fixes the base box to a two-field '##/##' mask in overwrite mode, keeping mask characters in the
' value, with Value starting empty.
Imports System.ComponentModel

Namespace bsMask
    Public Class bsTxMonthDay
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
            ' Its blank template is '  /  ', since '#' placeholders become spaces.
            MyBase.InputMask = "##/##"
            Me.oMask.OverWriteMode = True
            Me.ExcludeMaskFromValue = False
            Me.Value = ""
        End Sub
    End Class
End Namespace
