Public Class FrMedicaidLab
    ''' <summary>
    ''' Shared with the caller, so changes made by the save button are visible to it; slots hold, in
    ''' order, charges 1, charges 2, med code, original ref, yes/no flag, EPDST text and condition
    ''' indicator value.
    ''' </summary>
    Dim Params As ArrayList
    Public Sub New(ByRef Params As ArrayList)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CmConditionIndicator.ReloadData()
        Me.Params = Params
        ' Params must be stored first, because LoadData reads every slot from it.
        LoadData()

    End Sub
    Private Sub LoadData()
        TxCharges1.Value = Params(0)
        TxCharges2.Value = Params(1)
        Main.FillTxText(TxMedCode, Params(2))
        Main.FillTxText(TxOriginalRef, Params(3))
        ' Slot 4 is treated as a Boolean: True selects RbYes, anything false selects RbNo.
        If Params(4) Then
            RbYes.Checked = True
            RbNo.Checked = False
        Else
            RbYes.Checked = False
            RbNo.Checked = True
        End If
        CmEPDST.Text = CType(Params(5), String).Trim
        CmConditionIndicator.Value = Params(6)
    End Sub

    Private Sub RbYes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbYes.CheckedChanged

        If RbYes.Checked Then
            RbYes.Checked = True
            RbNo.Checked = False
        Else
            RbYes.Checked = False
            RbNo.Checked = True

        End If
    End Sub

    ''' <summary>
    ''' Only this handler touches the charge fields: choosing No disables both and sets them to 0,
    ''' so a save with No always stores zero charges.
    ''' </summary>
    Private Sub RbNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbNo.CheckedChanged
        If RbYes.Checked Then
            RbYes.Checked = True
            RbNo.Checked = False
            TxCharges1.Enabled = True
            TxCharges2.Enabled = True
        Else
            RbYes.Checked = False
            RbNo.Checked = True
            TxCharges1.Enabled = False
            TxCharges2.Enabled = False
            TxCharges1.Value = 0
            TxCharges2.Value = 0


        End If
    End Sub

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' Writes back in the same slot order LoadData reads.
        Params(0) = TxCharges1.Value
        Params(1) = TxCharges2.Value
        Params(2) = TxMedCode.Text
        Params(3) = TxOriginalRef.Text
        Params(4) = RbYes.Checked
        Params(5) = CmEPDST.Text.Trim
        Params(6) = CmConditionIndicator.Value
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Params is left unchanged on cancel.
    ''' </summary>
    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub
End Class
