''' <summary>
''' Seeds the From date picker with the caller's date, or today when given 12/30/1899 (treated as
''' unset), and copies From into an unset To picker when To gains focus.
''' </summary>
Public Class FrAutoCodesSelectDate

    Sub New(ByVal d As Date)
        InitializeComponent()
        Me.TxFrom.Focus()
        If d <> #12/30/1899# Then
            Me.TxFrom.Value = d
        Else
            Me.TxFrom.Value = Today
        End If
    End Sub

    Private Sub TxTo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxTo.GotFocus
        If Me.TxTo.Value = #12/30/1899# Then
            If Me.TxFrom.Value <> #12/30/1899# Then
                Me.TxTo.Value = Me.TxFrom.Value
            End If
        End If
    End Sub

End Class
