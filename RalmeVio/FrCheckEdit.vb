''' <summary>
''' Edits one check (CHECKS row): its number, date, pay type and amount. The balance is shown
''' only; it is the amount less the payments linked to the check, and is recalculated on save.
''' </summary>
Partial Public Class FrCheckEdit
    Inherits bsFormRf

    Dim Check As arChecks.drCheck

    Public Sub New(ByVal oCheck As arChecks.drCheck)
        Check = oCheck
        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        CmPMType.ReloadData()
        If Check.Id = CommonConst.EmptyNewId Then
            Text = "New Check"
        Else
            Text = "Edit Check"
        End If
        TxName.Text = Check.Name
        TxDate.Value = Check.Datex
        If Check.IdPayType > 0 Then CmPMType.Value = Check.IdPayType
        TxAmount.Value = Check.Amount
        LbBalanceValue.Text = Check.Balance.ToString("0.00")

        ' Without the edit right the form opens for viewing only (FrChecks names the button View).
        If Not Main.SC.GetRight("ENPAYNADJ").CanEdit Then
            TxName.Enabled = False
            TxDate.Enabled = False
            CmPMType.Enabled = False
            TxAmount.Enabled = False
            BtSave.Enabled = False
        End If
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        TxName.Focus()
    End Sub

    Private Function isValid() As Boolean
        If TxName.Text.Trim.Length = 0 Then
            MsgBox("Check # Field Cannot be empty")
            TxName.Focus()
            Return False
        End If
        If TxDate.Value = CDATE_EMPTY Then
            TxDate.Focus()
            Return False
        End If
        If TxAmount.Value = 0 Then
            TxAmount.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub btCancel_Click(sender As Object, e As EventArgs) Handles btCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        If Not isValid() Then Exit Sub

        Dim IsNew As Boolean = (Check.Id = CommonConst.EmptyNewId)
        Check.Name = TxName.Text.Trim
        Check.Datex = TxDate.Value
        Check.IdPayType = CmPMType.Value
        Check.PayType = CmPMType.Text
        Check.Amount = TxAmount.Value
        ' A new check has no linked payments yet, so its whole amount is left to apply.
        If IsNew Then Check.Balance = Check.Amount
        Main.DM.Checks.SaveCheck(Check)
        If Not IsNew Then
            Main.DM.Checks.CalcBalance(Check.Id)
            Check.Balance = Main.DM.GetDataFieldDec("select BALANCE from CHECKS where ID=" + Check.Id.ToString)
        End If
        Main.RF.RefreshData(Main.RF.C_Checks)

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
