''' <summary>
''' Edits the CMN record linked to one claim. The constructor refreshes both lookup lists and then
''' fills the controls from the claim's existing row, if there is one. OK requires a CMN type,
''' writes every control back into that row (or a new one) and saves it. Delete removes the claim's
''' CMN rows from the database. The caller tells the outcomes apart by DialogResult: OK for saved,
''' Cancel for unchanged, No for deleted.
''' </summary>
Public Class FrCMS484

    Dim ClaimId As Integer = 0
    Dim Id As Integer = 0


    Public Sub New(ByVal idClaim As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.ClaimId = idClaim

        ' Both lookup lists are reloaded before LoadData, so the ids it assigns have current items
        ' to match.
        CmCMNType.ReloadData()
        CmCMNIndicator.ReloadData()

        LoadData()
    End Sub

    Private Sub LoadData()

        Dim dr As DataRow = Main.DM.ClaimsCMN.GetRowByIdClaim(ClaimId)
        ' With no stored row the controls keep their designer defaults, and the form acts as a
        ' blank new entry.
        If dr IsNot Nothing Then
            Me.Id = dr("ID")
            CmCMNType.Value = dr("IDCMNTYPE")
            TxInitialDate.Value = dr("INITIALDATE")
            TxRevisedDate.Value = dr("REVISEDDATE")
            CmCMNIndicator.Value = dr("IDCMNINDICATOR")
            ' A DBNull column becomes an empty string through ToString, so empty text fields load
            ' as blank text.
            TxLengthOfNeed.Text = dr("LENGTHOFNEED").ToString.Trim

            Tx1a.Text = dr("Q1A").ToString.Trim
            Tx1b.Text = dr("Q1B").ToString.Trim
            Tx1c.Value = dr("Q1C")

            Cm2.Text = dr("Q2").ToString.Trim
            Cm3.Text = dr("Q3").ToString.Trim
            Cm4.Text = dr("Q4").ToString.Trim
            Tx5.Text = dr("Q5").ToString.Trim

            Tx6a.Text = dr("Q6A").ToString.Trim
            Tx6b.Text = dr("Q6B").ToString.Trim
            Tx6c.Value = dr("Q6C")

            Cm7.Text = dr("Q7").ToString.Trim
            Cm8.Text = dr("Q8").ToString.Trim
            Cm9.Text = dr("Q9").ToString.Trim

            TxSignatureDate.Value = dr("SIGNATUREDATE")
            RbReplacementItem.Checked = dr("ISREPLACEMENT")

        End If
    End Sub

    Private Sub SaveData()
        ' The claim's row is fetched again so that an existing record is overwritten. IDCLAIMS is
        ' set below on both paths, which links a new row to this claim.
        Dim dr As DataRow = Main.DM.ClaimsCMN.GetRowByIdClaim(ClaimId)
        If dr Is Nothing Then
            dr = Main.DM.ClaimsCMN.GetNewRow()
        End If

        dr("IDCLAIMS") = ClaimId
        dr("IDCMNTYPE") = CmCMNType.Value
        dr("INITIALDATE") = TxInitialDate.Value
        dr("REVISEDDATE") = TxRevisedDate.Value
        dr("IDCMNINDICATOR") = CmCMNIndicator.Value
        dr("LENGTHOFNEED") = TxLengthOfNeed.Text

        dr("Q1A") = Tx1a.Text
        dr("Q1B") = Tx1b.Text
        dr("Q1C") = Tx1c.Value

        dr("Q2") = Cm2.Text
        dr("Q3") = Cm3.Text
        dr("Q4") = Cm4.Text
        dr("Q5") = Tx5.Text

        dr("Q6A") = Tx6a.Text
        dr("Q6B") = Tx6b.Text
        dr("Q6C") = Tx6c.Value

        dr("Q7") = Cm7.Text
        dr("Q8") = Cm8.Text
        dr("Q9") = Cm9.Text

        dr("SIGNATUREDATE") = TxSignatureDate.Value
        dr("ISREPLACEMENT") = RbReplacementItem.Checked

        Main.DM.ClaimsCMN.SaveRow(dr)
    End Sub

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtOK.Click

        ' A type value of 0 means none was chosen. It is the only field checked before saving.
        If (CmCMNType.Value = 0) Then
            MsgBox("please fill in data")
            CmCMNType.Focus()
            Exit Sub
        End If

        SaveData()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtDelete.Click

        If (MsgBox("Are you sure you want to delete CMN data from this claim?", MsgBoxStyle.YesNo, "Attention") = MsgBoxResult.Yes) Then

            ' The delete works from the claim id alone, so it runs even when no record was loaded.
            Main.DM.Execute("DELETE FROM CLAIMSCMN WHERE IDCLAIMS = " & Me.ClaimId.ToString())

            Me.DialogResult = Windows.Forms.DialogResult.No
            Me.Close()

        End If

    End Sub

End Class
