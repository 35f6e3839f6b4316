''' <summary>
''' Edits one procedure-code row in three modes: a new row, an existing row found by id, or a copy
''' built from a row the caller passes in. FormNew picks the row and copies its columns into the
''' controls. SetControls then applies the rules that link the checkboxes and the access right. The
''' checkbox handlers call SetControls again after each change. BtSave_Click writes the controls
''' back into the same row, saves it by id and closes with OK.
''' </summary>
Public Class FrProcCancelEdit
    Inherits bsFormEdit


    ''' <summary>
    ''' The row being edited; in copy mode this is the caller's own row object, so saving writes
    ''' into that object.
    ''' </summary>
    Public rwProcCode As DataRow
    Public IdProcCode As Integer
    '-----------------------------------------------------------------------

    Public IsDataChanged2 As Boolean = False

    '-----------------------------------------------------------------------
    Private Mode As Integer

    Private rwCopyData As DataRow ' Stores the copy information for New Copy action

    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    Public Sub New(lcCurId As Integer)
        IdProcCode = lcCurId
        ' An id of zero selects new mode; any other id selects edit mode.
        If lcCurId = 0 Then Mode = C_NEW Else Mode = C_EDIT

        InitializeComponent()

        FormNew()
    End Sub

    Public Sub New(lcCurId As Integer, ByRef rw As DataRow)
        IdProcCode = lcCurId
        ' Copy mode is chosen whatever the id is, and the row comes from rw rather than from a
        ' lookup.
        Mode = C_NEWCOPY
        rwCopyData = rw

        InitializeComponent()

        FormNew()
    End Sub

    Private Sub FormNew()
        ' Both modifier lists are reloaded before their Value is assigned from the row further
        ' down.
        CmModif1.ReloadData()
        CmModif2.ReloadData()

        Select Case Mode
            Case C_NEW : Text = "Edit New Procedure Code"
            Case C_NEWCOPY : Text = "Edit New Procedure Code"
            Case Else : Text = "Edit Procedure Code"
        End Select

        If Mode = C_NEWCOPY Then
            rwProcCode = rwCopyData
        Else
            rwProcCode = Main.DM.ProcCode.GetRowAddById(IdProcCode)
        End If

        ' When no row is found, every control keeps its designer default.
        If rwProcCode IsNot Nothing Then
            FillTxText(TxCode, rwProcCode("CODE"))
            FillTxText(TxSCut, rwProcCode("SCUT"))

            ' NAME and NAME2 are joined directly, so a description split on save comes back as
            ' one text.
            FillTxText(TxName, (CStr(rwProcCode("NAME")) + CStr(rwProcCode("NAME2"))).Trim)
            FillTxText(TxType, rwProcCode("TYPE"))
            LbInformal1.Visible = False
            LbInformal2.Visible = False

            FillDecimalValue(TxUnit, rwProcCode("UNIT"))
            FillDecimalValue(TxDollars, rwProcCode("DOLLARS"))
            ' A row with ISDOLLARS false shows a zero amount and a locked field, even if DOLLARS
            ' holds a value.
            If rwProcCode("ISDOLLARS") Then
                ChDollars.Checked = True
                TxDollars.Enabled = True
            Else
                ChDollars.Checked = False
                TxDollars.Value = 0
                TxDollars.Enabled = False
            End If

            ChIsNotBill.Checked = rwProcCode("ISNOTBILL")
            ChIsCancelVs.Checked = rwProcCode("ISCANCELVS")

            ChIsTax.Checked = rwProcCode("ISTAX")
            FillDecimalValue(TxTax, rwProcCode("TAX"))

            CmModif1.Value = rwProcCode("IDMODIF")
            CmModif2.Value = rwProcCode("IDMODIF2")
            TxName.MaxLength = 500
            ' Runs after the checkboxes are filled, so the dependency rules see the loaded values.
            SetControls()
        End If

    End Sub
    Private Sub FormShown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' In new mode the code is entered first; otherwise focus goes to the short-cut field.
        If Mode = C_NEW Then
            TxCode.Focus()
        Else : TxSCut.Focus()
        End If
    End Sub
    Private Sub SetControls()
        Select Case Mode
            Case C_NEW : TxCode.Enabled = True
            Case C_NEWCOPY : TxCode.Enabled = True
            Case Else : TxCode.Enabled = False
        End Select

        TxSCut.Enabled = False
        TxCode.ReadOnly = Not TxCode.Enabled
        TxName.ReadOnly = True
        ' Tax is allowed only when ISNOTBILL is checked; unchecking it clears both the tax flag
        ' and the amount.
        If ChIsNotBill.Checked Then
            ChIsTax.Enabled = True
            TxTax.Enabled = True
        Else
            ChIsTax.Enabled = False
            ChIsTax.Checked = False
            TxTax.Enabled = False
            TxTax.Value = 0
        End If

        ' A CANCELVS code locks the dollar and not-billed checkboxes, which its handler has
        ' already cleared.
        If ChIsCancelVs.Checked Then
            ChDollars.Enabled = False
            ChIsNotBill.Enabled = False
        Else
            ChDollars.Enabled = True
            ChIsNotBill.Enabled = True
        End If

        ' Without the ENSETUP right, the form is read-only and cannot be saved.
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then
            BtSave.Enabled = False
            TxCode.Enabled = False
            TxSCut.Enabled = False
            TxName.Enabled = False
            TxType.Enabled = False
            TxUnit.Enabled = False
            TxDollars.Enabled = False
            ChDollars.Enabled = False
            ChIsNotBill.Enabled = False
            ChIsCancelVs.Enabled = False
            CmModif1.Enabled = False
            CmModif2.Enabled = False
            BtSave.Enabled = False
        End If

        ' These lines run whatever the right, so the modifiers, type and unit can never be edited
        ' here.
        CmModif1.Enabled = False
        CmModif2.Enabled = False
        TxType.ReadOnly = True
        TxUnit.ReadOnly = True
    End Sub
    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        ' An empty or blank code saves nothing and only moves focus back to the code field.
        If Trim(TxCode.Text) = "" Then Me.TxCode.Focus() : Exit Sub
        rwProcCode("CODE") = TxCode.Text
        rwProcCode("SCUT") = TxSCut.Text
        ' The name is split at 250 characters: for example, a 300-character name puts the first
        ' 250 in NAME and the last 50 in NAME2. A name of exactly 250 characters also takes the
        ' Else branch, which leaves NAME2 empty.
        If Trim(TxName.Text).Length < 250 Then
            rwProcCode("NAME") = Trim(TxName.Text)
        Else : rwProcCode("NAME") = Trim(TxName.Text).Substring(0, 250) : rwProcCode("NAME2") = Trim(TxName.Text).Substring(250)
        End If
        If ChDollars.Checked Then
            rwProcCode("ISDOLLARS") = True
            rwProcCode("DOLLARS") = TxDollars.Value
        Else
            rwProcCode("ISDOLLARS") = False
            rwProcCode("DOLLARS") = 0
        End If
        rwProcCode("ISNOTBILL") = ChIsNotBill.Checked
        rwProcCode("TYPE") = TxType.Text.Trim
        rwProcCode("UNIT") = TxUnit.Value
        rwProcCode("ISTAX") = ChIsTax.Checked
        rwProcCode("TAX") = TxTax.Value
        rwProcCode("IDMODIF") = CmModif1.Value
        rwProcCode("IDMODIF2") = CmModif2.Value
        rwProcCode("ISCANCELVS") = ChIsCancelVs.Checked

        Main.DM.ProcCode.SaveRowById(rwProcCode, IdProcCode)
        ' ID is read back from the row after saving, so IdProcCode holds whatever id the save left
        ' there.
        IdProcCode = rwProcCode("ID")

        IsDataChanged2 = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ChDollars_CheckedChanged(sender As Object, e As EventArgs) Handles ChDollars.CheckedChanged
        ' Unchecking clears the amount, so an unused dollar value is never kept.
        If ChDollars.Checked Then TxDollars.Enabled = True Else TxDollars.Value = 0 : TxDollars.Enabled = False
        SetControls()
    End Sub

    Private Sub ChIsCancelVs_CheckedChanged(sender As Object, e As EventArgs) Handles ChIsCancelVs.CheckedChanged
        ' Checking forces a unit of 1 and no dollars, tax or not-billed flag. Unchecking
        ' ChIsNotBill also fires its own handler, which clears the tax fields.
        If ChIsCancelVs.Checked Then
            TxUnit.Value = 1
            TxDollars.Value = 0
            ChDollars.Checked = False
            ChIsTax.Checked = False
            ChIsNotBill.Checked = False
        End If
        SetControls()
    End Sub

    Private Sub ChIsNotBill_CheckedChanged(sender As Object, e As EventArgs) Handles ChIsNotBill.CheckedChanged
        SetControls()
    End Sub

End Class
