Public Class FrReProcessGetDates

    Public DateFrom As Date
    Public DateTo As Date
    Public bSecondary As Boolean

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The caller sets the public fields after construction, so they are copied here.
        FormNew()

    End Sub

    Private Sub FormNew()

        If DateFrom <> Date.MinValue Then TxDateFrom.Value = DateFrom
        If DateTo <> Date.MinValue Then TxDateTo.Value = DateTo
        ChSecondary.Checked = bSecondary

        WaitDelete()

    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Me.Cursor = Cursors.Default

        ' Focus is set here because controls cannot take focus before the form is visible.
        TxDateFrom.Focus()

    End Sub

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()

    End Sub

    ''' <summary>
    ''' Only OK copies the controls into the public fields; after Cancel they keep their earlier
    ''' values.
    ''' </summary>
    Private Sub BtOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOk.Click

        Me.DateFrom = TxDateFrom.Value
        Me.DateTo = TxDateTo.Value
        Me.bSecondary = ChSecondary.Checked

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

End Class
