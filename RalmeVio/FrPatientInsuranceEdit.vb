''' <summary>
''' Edits one row of the patient form's insurance table (tbInsurance in FrPatientEdit): the
''' insurance type, active flag, insurance company and policy data, the insured person and, for
''' workers' comp, the claim data. Nothing is written to the database here: Save copies the fields
''' into the row and returns OK, and FrPatientEdit checks the priorities and saves the table.
''' Cancel leaves the row as it was.
''' </summary>
Partial Public Class FrPatientInsuranceEdit
    Inherits bsFormRf

    Dim Mode As Integer
    Dim PatSSN As String
    Dim rwIns As DataRow
    ' The patient's address as typed on the patient form: keys address, city, state (IDSTATE) and zip.
    Dim PatAddress As Hashtable
    ' Set when the caller fixes the insurance type (a replacement for a deactivated row, or the
    ' workers' comp quick add).
    Dim FixedInsType As String = ""
    Dim IsWorkersComp As Boolean = False

    Public Sub New(ByVal nMode As Integer, ByVal sSSN As String, ByVal rw As DataRow, ByVal hTableLis As Hashtable)
        Me.New(nMode, sSSN, rw, "", hTableLis, False)
    End Sub

    Public Sub New(ByVal nMode As Integer, ByVal sSSN As String, ByVal rw As DataRow, ByVal InsType As String, ByVal hTableLis As Hashtable, Optional ByVal lWorkersCompQuickAdd As Boolean = False)
        Mode = nMode
        PatSSN = sSSN
        rwIns = rw
        PatAddress = hTableLis
        ' Nothing is treated like an empty type. Either way FixedInsType stays "", so the type
        ' list remains selectable.
        If InsType IsNot Nothing Then FixedInsType = InsType.Trim
        IsWorkersComp = lWorkersCompQuickAdd
        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        ' These texts must match the stored _LABEL values exactly, or the edit path cannot select
        ' the saved type. isValid then refuses to save until a type is picked.
        CmLabel.Items.AddRange(New Object() {"Primary", "Secondary", "Tertiary", "Independent"})
        ' The blank entry stands for an unknown sex. BtSave_Click trims it, so it is stored as "".
        CmSex.Items.AddRange(New Object() {"F", "M", " "})
        CmInsurance.ReloadData()
        CmState.ReloadData()
        BtSSN.Enabled = PatSSN.Length > 0

        If Mode = C_NEW Then
            Text = "New Patient Insurance"
            ChActive.Checked = True
            ChAsSame.Checked = True
            ChSign.Checked = True
            CmLabel.SelectedIndex = 0
            TxStDate.Value = CDATE_EMPTY
            TxExpDate.Value = CDATE_EMPTY
            TxDob.Value = CDATE_EMPTY
            TxWcDateInjury.Value = CDATE_EMPTY
        Else
            Text = "Edit Patient Insurance"
            ' Each value goes through the Row* helpers. They read the column as trimmed text and
            ' fall back to 0, False or CDATE_EMPTY when the text does not parse, so a null or
            ' malformed column loads as empty instead of failing.
            CmLabel.SelectedItem = RowStr("_LABEL")
            ChActive.Checked = RowStr("_ACTIVE").Equals("YES")
            CmInsurance.Value = RowInt("IDINSUR")
            TxIdNo.Text = RowStr("IDNO")
            TxGroupNo.Text = RowStr("GROUPNO")
            TxPlanName.Text = RowStr("INSPLANNAM")
            TxEmployer.Text = RowStr("EMPLOYER")
            TxStDate.Value = RowDate("STDATE")
            TxExpDate.Value = RowDate("EXPDATE")
            ChCoPayInd.Checked = RowBool("COPAYIND")
            TxCoPayDol.Value = RowDec("COPAYDOL")
            TxCoPayPer.Value = RowDec("COPAYPER")
            TxDeductible.Value = RowDec("DEDUCTIBLE")
            ChSign.Checked = RowBool("ISSIGN")
            ChAsSame.Checked = RowBool("ASSAME")
            TxLastName.Text = RowStr("LASTNAME")
            TxFirstName.Text = RowStr("FIRSTNAME")
            TxAddress.Text = RowStr("ADDRESS")
            TxCity.Text = RowStr("CITY")
            CmState.Value = RowInt("IDSTATE")
            TxZipCode.Text = RowStr("ZIPCODE")
            TxZipExt.Text = RowStr("ZIPEXT")
            TxDob.Value = RowDate("DOB")
            ' Any stored value other than F or M, such as "" or "U", is shown as the blank entry.
            CmSex.SelectedItem = If(RowStr("SEX") = "F" OrElse RowStr("SEX") = "M", RowStr("SEX"), " ")
            TxWcClaimNo.Text = RowStr("WCCLAIMNO")
            TxWcEmployer.Text = RowStr("WCEMPLOYER")
            TxWcAdjuster.Text = RowStr("WCADJUSTER")
            TxWcDateInjury.Value = RowDate("WCDATEINJURY")
            TxWcState.Text = RowStr("WCSTATE")
            ' An existing row counts as workers' comp when it already has a claim number, even if
            ' the caller did not pass the quick-add flag.
            IsWorkersComp = IsWorkersComp OrElse TxWcClaimNo.Text.Length > 0
        End If

        ' A fixed type is shown but cannot be changed, and the new row starts active.
        If FixedInsType.Length > 0 Then
            ' This runs after both branches, so a fixed type also replaces the label loaded from
            ' the row in edit mode.
            CmLabel.SelectedItem = FixedInsType
            CmLabel.Enabled = False
            ChActive.Checked = True
            ChActive.Enabled = False
        End If
        ' Hiding Gb3 does not skip its fields. BtSave_Click still writes them back, with whatever
        ' values were loaded or left empty.
        Gb3.Visible = IsWorkersComp
        ' This must run after ChAsSame has its final value, because setting Checked in the
        ' designer or above may happen before the handler's state is consistent.
        SetInsuredControls()

        ' Without the edit right the form is read-only in effect: Save is off and Cancel still
        ' closes without touching the row.
        If Not Main.SC.GetRight("ENPATIENT").CanEdit Then BtSave.Enabled = False
    End Sub

    Private Sub SetInsuredControls()
        ' The insured's own data is needed only when the insured is not the patient.
        Dim IsOther As Boolean = Not ChAsSame.Checked
        ' The insured fields are only disabled, not cleared. Text typed before "same as patient"
        ' was checked is still saved into the row.
        For Each c As Control In Gb2.Controls
            If c IsNot ChAsSame Then c.Enabled = IsOther
        Next
    End Sub

    Private Sub ChAsSame_CheckedChanged(sender As Object, e As EventArgs) Handles ChAsSame.CheckedChanged
        SetInsuredControls()
    End Sub

    Private Sub BtSSN_Click(sender As Object, e As EventArgs) Handles BtSSN.Click
        TxIdNo.Text = PatSSN
    End Sub

    Private Sub BtPatAddress_Click(sender As Object, e As EventArgs) Handles BtPatAddress.Click
        ' With no address table the button does nothing. The zip extension is never copied,
        ' because the table has no key for it.
        If PatAddress Is Nothing Then Exit Sub
        TxAddress.Text = CStr(PatAddress("address")).Trim
        TxCity.Text = CStr(PatAddress("city")).Trim
        CmState.Value = CInt(PatAddress("state"))
        TxZipCode.Text = CStr(PatAddress("zip")).Trim
    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure, focusing that control. The insured's
    ''' names are required only when the insured is someone other than the patient.
    ''' </summary>
    Private Function isValid() As Boolean
        If CmLabel.SelectedIndex < 0 Then
            MsgBox("Insurance Type Field Cannot be empty")
            CmLabel.Focus()
            Return False
        End If
        ' A value of zero or below means no insurance company is selected.
        If CmInsurance.Value <= 0 Then
            MsgBox("Insurance Field Cannot be empty")
            CmInsurance.Focus()
            Return False
        End If
        If TxIdNo.Text.Trim.Length = 0 Then
            MsgBox("Insured ID Field Cannot be empty")
            TxIdNo.Focus()
            Return False
        End If
        If Not ChAsSame.Checked Then
            If TxLastName.Text.Trim.Length = 0 Then
                MsgBox("Last Name Field Cannot be empty")
                TxLastName.Focus()
                Return False
            End If
            If TxFirstName.Text.Trim.Length = 0 Then
                MsgBox("First Name Field Cannot be empty")
                TxFirstName.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub btCancel_Click(sender As Object, e As EventArgs) Handles btCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        If Not isValid() Then Exit Sub

        ' isValid has already guaranteed a selected type, so SelectedItem is not Nothing here.
        rwIns("_LABEL") = CStr(CmLabel.SelectedItem)
        rwIns("_ACTIVE") = If(ChActive.Checked, "YES", "NO")
        rwIns("IDINSUR") = CmInsurance.Value
        rwIns("IDNO") = TxIdNo.Text.Trim
        rwIns("GROUPNO") = TxGroupNo.Text.Trim
        rwIns("INSPLANNAM") = TxPlanName.Text.Trim
        rwIns("EMPLOYER") = TxEmployer.Text.Trim
        rwIns("STDATE") = TxStDate.Value
        rwIns("EXPDATE") = TxExpDate.Value
        rwIns("COPAYIND") = ChCoPayInd.Checked
        rwIns("COPAYDOL") = TxCoPayDol.Value
        ' CInt rounds half to even, so 12.5 is stored as 12 and 13.5 as 14.
        rwIns("COPAYPER") = CInt(TxCoPayPer.Value)
        rwIns("DEDUCTIBLE") = TxDeductible.Value
        rwIns("ISSIGN") = ChSign.Checked
        rwIns("ASSAME") = ChAsSame.Checked
        rwIns("LASTNAME") = TxLastName.Text.Trim
        rwIns("FIRSTNAME") = TxFirstName.Text.Trim
        rwIns("ADDRESS") = TxAddress.Text.Trim
        rwIns("CITY") = TxCity.Text.Trim
        rwIns("IDSTATE") = CmState.Value
        rwIns("ZIPCODE") = TxZipCode.Text.Trim
        rwIns("ZIPEXT") = TxZipExt.Text.Trim
        rwIns("DOB") = TxDob.Value
        ' An empty selection falls back to " ", which the trim turns into "".
        rwIns("SEX") = CStr(If(CmSex.SelectedItem, " ")).Trim
        rwIns("WCCLAIMNO") = TxWcClaimNo.Text.Trim
        rwIns("WCEMPLOYER") = TxWcEmployer.Text.Trim
        rwIns("WCADJUSTER") = TxWcAdjuster.Text.Trim
        ' Only the injury date is stored as DBNull when empty. The other dates are written as the
        ' empty-date value itself.
        If TxWcDateInjury.Value = CDATE_EMPTY Then
            rwIns("WCDATEINJURY") = DBNull.Value
        Else
            rwIns("WCDATEINJURY") = TxWcDateInjury.Value
        End If
        rwIns("WCSTATE") = TxWcState.Text.Trim
        ' Fields this form does not show get their empty values on a new row, so the patient form
        ' can save it as it is.
        If Mode = C_NEW Then
            ' Without these values a new row would carry nulls in columns this form never shows.
            rwIns("IDPATINS") = 0
            rwIns("CARIERCODE") = ""
            rwIns("IDRSNCODE") = 0
            rwIns("ISMCCROSSOVER") = False
        End If

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Function RowStr(ByVal Col As String) As String
        ' Every read passes through here, so every loaded string is trimmed.
        Return rwStr(rwIns, Col).Trim
    End Function
    Private Function RowInt(ByVal Col As String) As Integer
        Dim s As String = RowStr(Col)
        ' Text that is not numeric, including "", gives 0. For example, "7" gives 7, and "7.5"
        ' rounds to even and gives 8.
        If Not IsNumeric(s) Then Return 0
        Return CInt(s)
    End Function
    Private Function RowDec(ByVal Col As String) As Decimal
        Dim s As String = RowStr(Col)
        If Not IsNumeric(s) Then Return 0D
        Return CDec(s)
    End Function
    Private Function RowBool(ByVal Col As String) As Boolean
        Dim s As String = RowStr(Col).ToUpper
        ' "TRUE", "YES" or any nonzero number count as True. For example, "1" and "yes" give True,
        ' while "0", "NO" and "" give False.
        Return s = "TRUE" OrElse s = "YES" OrElse (IsNumeric(s) AndAlso CDec(s) <> 0)
    End Function
    Private Function RowDate(ByVal Col As String) As Date
        Dim s As String = RowStr(Col)
        ' Text that is empty or unparseable gives CDATE_EMPTY, the same value a new row starts
        ' with.
        If Not IsDate(s) Then Return CDATE_EMPTY
        Return CDate(s)
    End Function
End Class
