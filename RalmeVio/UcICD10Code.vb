Public Class UcICD10Code

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub SetApproximate(ByVal b As Boolean)
        If b Then
            TxApproxFlag.Text = "Approx."
        Else
            TxApproxFlag.Text = "Identical"
        End If
    End Sub

    ''' <summary>
    ''' An empty text hides the flag, unlike the two SetApproximate states.
    ''' </summary>
    Public Sub ClearApproximate()
        TxApproxFlag.Text = ""
    End Sub
End Class
