' Provides a right-aligned numeric box whose Value is a Decimal. InputMask serves both as the
' bsMask editing pattern and as the numeric format string that renders Value into Text. On
' validation the text, stripped of blanks, is parsed back; an unparsable entry is replaced by the
' last good value.
Namespace bsMask
    Public Class bsDecimalTextBox
        Inherits bsMaskedTextBox

        Public Overloads Property InputMask As String
            Get
                Return Me.cFormat
            End Get
            Set(value As String)
                Me.cFormat = value
                ' Each assignment builds a new bsMask set for insert mode, clearing on a typed
                ' delimiter, and a leading minus.
                oMask = New bsMask(value)
                oMask.OverWriteMode = False
                oMask.ClearTextOnEnterDelimiter = True
                oMask.AllowUnaryMinus = True

            End Set
        End Property
        Dim _value As Decimal
        Dim __dOldValue As Decimal

        Public Overloads Property Value As Decimal
            Get
                Return _value
            End Get
            Set(value As Decimal)
                _value = value
                __dOldValue = value
                Dim dValue = System.Decimal.ToDouble(value)
                ' Example with the default mask: 12.5 formats as '12.50' and is padded on the left
                ' to the mask's 7 characters, giving '  12.50'.
                Me.Text = dValue.ToString(Me.InputMask).PadLeft(Me.InputMask.Length)
            End Set
        End Property

        Sub New()
            MyBase.New()
            Me.InputMask = "###0.00"
            oMask.OverWriteMode = False
            oMask.ClearTextOnEnterDelimiter = True
            oMask.AllowUnaryMinus = True
            Me.Value = 0D
            Me.TextAlign = HorizontalAlignment.Right
        End Sub

        Protected Overrides Sub OnValidating(e As System.ComponentModel.CancelEventArgs)
            Try
                Dim cText As String = ""
                For i As Integer = 0 To Me.Text.Length - 1
                    If Not Char.IsWhiteSpace(Me.Text.Chars(i)) Then cText += Me.Text(i)
                Next
                Dim dValue As Decimal

                ' Blanks left by cleared mask positions, as in '1 2.50', are removed first so the
                ' digits parse as 12.50; parsing uses the current culture.
                dValue = Decimal.Parse(cText)
                If __dOldValue <> dValue Then
                    Me.Value = dValue
                    Me.RaiseEvent_ValueChanged()
                End If
            Catch

                ' On a parse failure, reassigning the current Value rewrites Text from the last
                ' good number, and the change event is raised anyway.
                Me.Value = Me.Value
                Me.RaiseEvent_ValueChanged()
            End Try
            RaiseEvent_Validating(e)
        End Sub

    End Class
End Namespace
