' Fixes the base box to '(###) ###-#### ext #####' in overwrite mode, keeping mask characters in
' the value and setting IsUseAreaCode, as bsTxPhone does.
Imports System.ComponentModel

Namespace bsMask
    Public Class bsTxPhoneExt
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
            MyBase.InputMask = "(###) ###-#### ext #####"
            Me.oMask.OverWriteMode = True
            Me.ExcludeMaskFromValue = False
            Me.Value = ""
            Me.IsUseAreaCode = True
            ' The letters of 'ext' and the spaces around it are delimiters, so ValueEmpty is '(
            ' )    -     ext      '.
            Me.ValueEmpty = Me.oMask.GetEmptyValidString
        End Sub

    End Class
End Namespace
