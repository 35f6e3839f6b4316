' Validates the patient record before a save and manages the patient's insurance rows, plus a few
' grid actions for transport addresses, documents and closed claims. ValidateData runs its checks
' in a fixed order, and the first failing check shows a message and returns False. Insurance rows
' live in tbInsurance and are edited in place by the FrPatientInsuranceEdit dialog. EditInsurance
' and AddInsurance then enforce the priority rules (Primary, Secondary, Tertiary, Independent) and
' refresh display columns through UpdateVisibleInsuranceColumns. The methods share the form-level
' change flags and the dialog result field dr, which AddInsurance sets and its callers read
' afterwards.
Partial Public Class FrPatientEdit
    Inherits bsFormRf

#Region "Documents"

#End Region

#Region "Variables for Internal Use"
    ''' <summary>
    ''' Backing table of the patient's insurance rows. AddInsurance creates rows from it, and
    ''' EditInsurance searches it by the ID in its first column, looping up to the grid's row count.
    ''' </summary>
    Private tbInsurance As DataTable

#End Region

#Region "Transportation"
    ''' <summary>
    ''' Acts only when a grid row is selected. It refuses to delete an address used by any ambulance
    ''' claim, then asks for confirmation and reloads the grid only if the delete reports success.
    ''' </summary>
    Private Sub DeleteItem_Transportation()

        If GridTransportation.GetSelectedId > 0 Then
            ' An address counts as in use if any claim references it as either the pickup or the
            ' drop location.
            If Main.DM.GetDataFieldInt("SELECT COUNT(ID) FROM CLAIMSAMBULANCE WHERE IDAMBPICK = " & GridTransportation.GetSelectedId & " OR IDAMBDROP = " & GridTransportation.GetSelectedId) > 0 Then
                MsgBox("You cannot delete this address, it is currently in use")
                Exit Sub
            End If

            If MsgBox("Are you sure you want to delete this address?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Main.DM.AmbTransAddr.DeleteRowById(GridTransportation.GetSelectedId) Then
                    ReLoadTransportation()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Thin wrapper, so callers reload through one name whatever LoadTransportation does.
    ''' </summary>
    Private Sub ReLoadTransportation()
        LoadTransportation()
    End Sub
#End Region

#Region "Documents"
    ''' <summary>
    ''' Rebuilds the document grid for the current patient, ordered by date and then name, and adds
    ''' two client-side helper columns before binding.
    ''' </summary>
    Private Sub ReLoadDocs()

        dvDocs = Main.DM.GetData("select ID,DATE,NAME,SAVEDPATH from PATDOCS where IDPAT=" & IdPatient.ToString & " order by DATE,NAME")
        ' These columns do not come from the database. _DATE is added without a type, so it is a
        ' String column holding the formatted date, and _SELECT backs a checkbox that starts
        ' unchecked for every row.
        dvDocs.Table.Columns.Add("_DATE")
        dvDocs.Table.Columns.Add("_SELECT", GetType(Boolean))
        For Each dr As DataRow In dvDocs.Table.Rows
            dr("_SELECT") = False
            dr("_DATE") = FieldDateToString(dr("DATE"))
        Next
        dvDocs.Table.TableName = "PATDOCS"

        GrDocs.DataSource = dvDocs
        GrDocs.ResizeColumns()
        ' Puts the selection on the first document after each reload.
        GrDocs.SelectRow(0)
    End Sub
#End Region

#Region "Insurancies"

    ' UPDATES VISIBLE COLUMNS _INSURANCE, _NAME, _COPAY to current values
    Private Sub UpdateVisibleInsuranceColumns(ByRef row As DataRow, IsSaveCoPay As Boolean)

        ' With IDINSUR above zero, this fills _INSURANCE with the insurer's CODE, _NAME with the
        ' insured's name, and _COPAY with formatted co-pay text. With zero or less, it blanks all
        ' three and, when IsSaveCoPay is set, resets CoPay to 0.
        Dim idInsurance As Integer = row("IDINSUR"), InsuranceRow As DataRow

        If idInsurance > 0 Then
            InsuranceRow = Main.DM.Insur.GetRowById2(idInsurance)
            If Not InsuranceRow Is Nothing Then
                row("_INSURANCE") = CStr(InsuranceRow("CODE"))
            Else
                row("_INSURANCE") = ""
            End If
            ' A null ASSAME is treated as "not same", so the name is taken from the row.
            If Not IsDBNull(row("ASSAME")) AndAlso SafeBool(row, "ASSAME") Then
                row("_NAME") = "<Same as Patient>"
            Else
                row("_NAME") = Main.DM.Patient.GetFullName(row)
            End If
            ' CO-PAY INFORMATION ' ***************************************** 
            Dim CoPayInd As Boolean = False, CoPayDol As Decimal = 0, CoPayPer As Integer = 0
            ' Null co-pay fields fall back to False, 0 and 0 before being formatted.
            If Not IsDBNull(row("COPAYIND")) Then CoPayInd = SafeBool(row, "COPAYIND")
            If Not IsDBNull(row("COPAYDOL")) Then CoPayDol = row("COPAYDOL")
            If Not IsDBNull(row("COPAYPER")) Then CoPayPer = row("COPAYPER")
            row("_COPAY") = Main.DM.GetCoPay(CoPayInd, CoPayDol, CoPayPer)
            ' In this file, callers pass True only for Primary rows, so the form-level CoPay
            ' follows the primary insurance.
            If IsSaveCoPay Then
                CoPay = Main.DM.GetCoPay2(CoPayInd, CoPayDol, CoPayPer)
            End If

            ' An active Primary or Independent row switches the insurance radio pair to Yes; this
            ' method never switches it back to No.
            If row("_LABEL").ToString.Trim.Equals("Primary") OrElse
            row("_LABEL").ToString.Trim.Equals("Independent") Then
                If row("_ACTIVE").ToString.Equals("YES") Then
                    RbInsuranceYes.Checked = True
                    RbInsuranceNo.Checked = False
                End If
            End If
        Else
            row("_INSURANCE") = ""
            row("_NAME") = ""
            row("_COPAY") = ""
            If IsSaveCoPay Then CoPay = 0
        End If

    End Sub

    ' success = return
    ' failure = show msg, return false
    Private Function ValidateData() As Boolean

        ' Starts as False, so every early Exit Function reports failure; only the final Return
        ' reports success.
        ValidateData = False
        ' Cleared so that AddErrorField collects only the fields missing in this run.
        sErrorMessage = ""

        ' The six default diagnoses are checked in order. The first inactive one opens TabPage5,
        ' focuses its combo and stops validation.
        If Main.DM.Diagnos.IsInActiveDiagnose(CmDiag1.Value) Then
            MsgBox("default diagnose " & CmDiag1.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
            TabControl1.SelectedTab = TabPage5
            CmDiag1.Focus()
            Return False
        End If

        If Main.DM.Diagnos.IsInActiveDiagnose(CmDiag2.Value) Then
            MsgBox("default diagnose " & CmDiag2.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
            TabControl1.SelectedTab = TabPage5
            CmDiag2.Focus()
            Return False
        End If

        If Main.DM.Diagnos.IsInActiveDiagnose(CmDiag3.Value) Then
            MsgBox("default diagnose " & CmDiag3.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
            TabControl1.SelectedTab = TabPage5
            CmDiag3.Focus()
            Return False
        End If

        If Main.DM.Diagnos.IsInActiveDiagnose(CmDiag4.Value) Then
            MsgBox("default diagnose " & CmDiag4.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
            TabControl1.SelectedTab = TabPage5
            CmDiag4.Focus()
            Return False
        End If

        If Main.DM.Diagnos.IsInActiveDiagnose(CmDiag5.Value) Then
            MsgBox("default diagnose " & CmDiag5.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
            TabControl1.SelectedTab = TabPage5
            CmDiag5.Focus()
            Return False
        End If

        If Main.DM.Diagnos.IsInActiveDiagnose(CmDiag6.Value) Then
            MsgBox("default diagnose " & CmDiag6.ValueCode.Trim & " Is InActive", Main.CStl(MsgBoxStyle.Exclamation), "Warning")
            TabControl1.SelectedTab = TabPage5
            CmDiag6.Focus()
            Return False
        End If

        Dim dr As DataView

        ' With IsDisCheckPatient set, the demographic and condition checks are skipped, but
        ' Provider and PAN are still required.
        If Not Main.SI.IsDisCheckPatient Then
            If TxLastName.Text.Trim.Length = 0 Then AddErrorField("Last Name")
            If TxFirstName.Text.Trim.Length = 0 Then AddErrorField("First Name")
            If TxAddress1.Text.Trim.Length = 0 Then AddErrorField("Address1")
            If TxZipCode.Text.Trim.Length = 0 Then AddErrorField("Zip Code")
            If TxCity.Text.Trim.Length = 0 Then AddErrorField("City")
            If CmState.Value = 0 Then AddErrorField("State")
            If CmSex.Text.Trim.Length = 0 Then AddErrorField("Sex")

            ' WE ARE NOT ALLOWING USER TO LEAVE DOB FIELD EMPTY
            If DateToEmptyString(TxDOB.Value) = "" Then
                AddErrorField("DOB")
            Else
                ' CompareTo above zero means the date of birth is after today. A birth date of
                ' tomorrow fails, today's date passes, and the failure exits at once rather than
                ' joining the missing-field list.
                If TxDOB.Value.CompareTo(Date.Now.Date) > 0 Then
                    MsgBox("Please enter a valid date of birth which should be less than or equal Today!", Main.CStl(vbOKOnly + vbExclamation), "Invalid date-of-birth")
                    Exit Function
                End If
            End If
        End If

        If RecallDate <> #12/30/1899# Then
            RecallDate = #12/30/1899#
            Exit Function

        ElseIf LocDate <> #12/30/1899# Then
            LocDate = #12/30/1899#
            Exit Function

        ElseIf LastSeen <> #12/30/1899# Then
            LastSeen = #12/30/1899#
            Exit Function

        ElseIf CurIllness <> #12/30/1899# Then
            CurIllness = #12/30/1899#
            Exit Function

        End If

        ' A provider value of zero or less counts as missing.
        If CmProvider.Value <= 0 Then AddErrorField("Provider")

        ' A PAN that is blank or exactly "0" counts as missing.
        If TxPan.Text.Trim = "" Or TxPan.Text.Trim = "0" Then AddErrorField("PAN")

        ' All missing fields are reported in one message, e.g. "You left following fields empty:
        ' Last Name, City, PAN."
        If sErrorMessage.Length > 0 Then
            MsgBox("You left following fields empty: " & sErrorMessage & _
                   "." + ControlChars.Cr + _
                   " Please fill them in before saving patient data.", Main.CStl(vbOKOnly + vbExclamation), Main.C_MED)
            Exit Function
        End If

        ' Account numbers must be unique. A new patient matches any record with the same trimmed
        ' PAN, while an existing patient excludes its own ID. Backslashes and single quotes are
        ' doubled so the text stays inside the SQL literal.
        If IdPatient = 0 Then
            dr = Main.DM.GetData("select ID,PAN from PATIENT1 where trim(PAN)='" + TxPan.Text.Trim.Replace("\", "\\").Replace("'", "''") + "'")
        Else
            dr = Main.DM.GetData("select ID,PAN from PATIENT1 where ID<>" + IdPatient.ToString + " and trim(PAN)='" + TxPan.Text.Trim.Replace("\", "\\").Replace("'", "''") + "'")
        End If

        If dr.Count > 0 Then
            MsgBox("Patient Account # " & TxPan.Text.Trim & " exist." + ControlChars.Cr + _
                   " Please fill new Patient Account number.", Main.CStl(vbOKOnly + vbExclamation), Main.C_MED)
            Exit Function
        End If

        If Not Main.SI.IsDisCheckPatient Then
            ' The condition fields are all-or-none, with #1/1/1900# standing for an empty date.
            ' Condition 3 with state 0 fails; all three set or all three empty passes.
            Dim Is_Conditional_Ok = False
            ' Gets conditional information 
            If (CmCondition.Value = 0 AndAlso CmStates.Value = 0 AndAlso TxLocDate.Value = #1/1/1900#) OrElse
                (CmCondition.Value <> 0 AndAlso CmStates.Value <> 0 AndAlso TxLocDate.Value <> #1/1/1900#) Then Is_Conditional_Ok = True Else Is_Conditional_Ok = False

            If Not Is_Conditional_Ok Then
                CmCondition.Focus()
                MsgBox("Please note that in the DEFAULT Tab, the fields (Condition Related To, State, Date) are related. To save, all values of those fields must be provided or none of them", MsgBoxStyle.OkOnly, Main.C_MED)
                Exit Function
            End If
        End If

        ' A patient can be marked retired only when no claim for them has a nonzero balance.
        If ChRetire.Checked AndAlso Main.DM.GetDataSum("SELECT COUNT(*) FROM CLAIMS WHERE IDPATIENT = " & IdPatient.ToString & " AND BALANCE <> 0") > 0 Then
            MsgBox("You cannot make a patient record inactive before closing his/her claims", vbOKOnly, Main.C_MED)
            Exit Function
        End If

        ' Only for new patients: a case-insensitive match on trimmed last name, first name and DOB
        ' asks whether to continue, and any answer but Yes stops the save.
        If IdPatient = 0 Then
            If Main.DM.GetDataFieldInt("SELECT count(*) FROM patient1,patient2 WHERE upper(trim(LASTNAME))= '" + TxLastName.Text.Trim.ToUpper.Replace("\", "\\").Replace("'", "''") + "' AND upper(trim(FIRSTNAME))= '" + TxFirstName.Text.Trim.ToUpper.Replace("\", "\\").Replace("'", "''") + "' and patient2.DOB = " + Main.DtoC(TxDOB.Value) + " LIMIT 1") >= 1 Then

                Main.DM.GetDataCount("SELECT count(pan) FROM patient1,patient2 WHERE upper(trim(LASTNAME))= '" + TxLastName.Text.Trim.ToUpper.Replace("\", "\\").Replace("'", "''") + "' AND upper(trim(FIRSTNAME))= '" + TxFirstName.Text.Trim.ToUpper.Replace("\", "\\").Replace("'", "''") + "' and patient2.DOB = " + Main.DtoC(TxDOB.Value) + " LIMIT 1")

                If MsgBox("Patient " + TxLastName.Text.Trim + "," + TxFirstName.Text.Trim + " already exists. Continue anyway?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                    Exit Function
                End If

            End If

        End If

        ' Reached only after every check above has passed.
        Return True

    End Function

    ''' <summary>
    ''' Sums the nonzero balances of this patient's claims that have both ISPRIBILL and ISPATBILL at
    ''' 0; IFNULL makes the result 0 when no claim matches.
    ''' </summary>
    Private Function GetPatPendingAmount() As Decimal

        'Patient Pending Amount-----
        Return Main.DM.GetDataFieldDec("SELECT IFNULL(SUM(BALANCE),0) AS BALANCE FROM CLAIMS WHERE BALANCE <> 0 AND ISPRIBILL = 0 and ISPATBILL = 0 AND IDPATIENT = " & IdPatient)

    End Function

    ''' <summary>
    ''' Builds a comma-separated list: the first name is stored as given, and later names are
    ''' trimmed and prefixed with ", ". For example, "City" then "Sex" gives "City, Sex".
    ''' </summary>
    Private Sub AddErrorField(sAdd As String)
        If sErrorMessage.Length = 0 Then
            sErrorMessage = sAdd
        Else
            sErrorMessage += ", " + sAdd.Trim
        End If
    End Sub

#Region "Claims"

    ''' <summary>
    ''' Requires the ENCLAIM access right and at least one closed claim. It opens the UB-04 editor
    ''' when the selected row's ISUB04 is true and the standard claim editor otherwise, then marks
    ''' IsDataChanged2.
    ''' </summary>
    Private Sub EditClosedClaim()

        If Not Main.SC.GetRight("ENCLAIM").CanAccess Then Exit Sub

        If GridClosedClaims.RowCount = 0 Then
            MsgBox("No Closed Claims exist")
            Exit Sub
        End If

        ' Patient defaults are saved before any editor opens, even when no row ends up selected.
        SavePatientDefaults()

        Dim idClaim As Integer = 0
        If GridClosedClaims.GetSelectedId > 0 Then
            idClaim = GridClosedClaims.GetSelectedId
            ' ISUB04 is read from the bound DataView at the current grid row; a null value is
            ' treated as not UB-04.
            Dim isUB04 = CType(GridClosedClaims.DataSource, DataView)(GridClosedClaims.CurrentRow.Index)("ISUB04")
            If IsDBNull(isUB04) OrElse Not CBool(isUB04) Then
                Main.WaitShow()

                Main.RF.Run(New FrClaimEdit(idClaim, IdPatient, False, 0))
            Else
                Main.WaitShow()

                Main.RF.Run(New FrClaimUB04Edit(idClaim, False))
            End If
            IsDataChanged2 = True
        End If

    End Sub

#End Region

#Region "Insurance"

    ''' <summary>
    ''' Opens the edit dialog on the selected insurance row and, if accepted, enforces the rules for
    ''' changing the insurer and for activation or deactivation. It then refreshes display columns,
    ''' calls SaveInsurance and restores IsDataChanged to its value on entry.
    ''' </summary>
    Private Sub EditInsurance()
        Dim i As Integer
        Dim currentRow As DataRow = Nothing
        Dim insRow As DataRow = Nothing
        Dim IsInsurEdit As Boolean = False
        Dim curPriorInsur As Integer = 0

        Dim rowCount As Integer = GrInsurance.RowCount
        If rowCount = 0 Then Exit Sub

        Dim ssn As String = ""

        ' Get Insurance ID selected
        Dim selectedId As Integer
        ' Snapshot of IsDataChanged, written back after SaveInsurance so that this edit does not
        ' leave that flag changed.
        Dim IsInsuranceChanged2 = IsDataChanged
        Dim hTableLis As New Hashtable

        ' get selected row from table directly (else we get row deleted at frmInsuranceEdit.cancel
        ' 1. get view
        ' 2. get current row from view
        ' 3. Cast row to datatable, should be same as original that is deleted
        Dim view As DataView = TryCast(GrInsurance.DataSource, DataView)
        ' The view path is taken only when the current index lies within the view's count.
        If view IsNot Nothing AndAlso
            GrInsurance.CurrentRowIndex >= 0 AndAlso
            GrInsurance.CurrentRowIndex < view.Count Then

            currentRow = view(GrInsurance.CurrentRowIndex).Row
            selectedId = CInt(currentRow("ID"))
            curPriorInsur = CInt(currentRow("IDINSUR"))
        Else
            ' fallback
            selectedId = CInt(GrInsurance.Item(GrInsurance.CurrentRowIndex, 0))
            ' Fallback that finds the row in tbInsurance whose first column equals the ID read
            ' from the grid's first column.
            For i = 0 To rowCount - 1
                If CInt(tbInsurance.Rows(i).Item(0)) = selectedId Then
                    currentRow = tbInsurance.Rows(i)
                    curPriorInsur = CInt(currentRow("IDINSUR"))
                    Exit For
                End If
            Next
        End If
        ' Without a resolved row there is nothing to edit.
        If currentRow Is Nothing Then
            Exit Sub
        End If

        ' Strips dashes from the SSN, so "123-45-6789" becomes "123456789".
        For i = 0 To TxSSN.Text.Trim.Length - 1
            If TxSSN.Text.Chars(i) <> "-" Then
                ssn = ssn & TxSSN.Text.Chars(i)
            End If
        Next

        ' The patient's address goes to the dialog under the keys address, city, state and zip.
        hTableLis.Add("address", TxAddress1.Text)
        hTableLis.Add("city", TxCity.Text)
        hTableLis.Add("state", CmState.Value)
        hTableLis.Add("zip", TxZipCode.Text)

        Dim frm As New FrPatientInsuranceEdit(C_EDIT, ssn, currentRow, hTableLis)
        Dim dlgResult As DialogResult

        ' The dialog edits currentRow directly, so its changes are already in the table when it
        ' closes.
        dlgResult = frm.ShowDialog(Me)
        frm.Dispose()

        hTableLis = Nothing

        ' Both OK and Retry count as an accepted edit.
        If dlgResult = DialogResult.OK Or dlgResult = DialogResult.Retry Then
            IsInsTableChanged = True
            IsDataChanged2 = True
            IsInsurEdit = True
            Dim ins_Label As String = currentRow("_LABEL").ToString.Trim
            ' If the insurer was changed while CheckInsuranceUse reports the old one in use for
            ' this label, the old IDINSUR is put back and the method exits with IsDataChanged
            ' cleared and without saving.
            If curPriorInsur <> CInt(currentRow("IDINSUR")) Then
                If CheckInsuranceUse(curPriorInsur, CStr(currentRow("_LABEL")).Trim) Then
                    MsgBox("You can't change " & CStr(currentRow("_INSURANCE")).Trim & " Insurance?" & _
                                  ControlChars.CrLf & ControlChars.CrLf & _
                                  "The Insurance is in use", Main.CStl(vbOKOnly + vbExclamation), _
                                  "Edit Patient Insurance")
                    currentRow("IDINSUR") = curPriorInsur
                    IsDataChanged = False
                    Exit Sub
                End If
            End If

            If currentRow("_ACTIVE").ToString.Trim.Equals("NO") And (Not ins_Label.Equals("Independent") Or Not ins_Label.Equals("Tertiary")) Then
                Dim prim_check As Integer = 0
                Dim sec_check As Integer = 0
                Dim ter_check As Integer = 0

                ' Counts active rows per priority, reading the label from grid column 1 and the
                ' active flag from column 5.
                For i = 0 To rowCount - 1
                    Dim priority As String = GrInsurance.Item(i, 1).ToString.Trim
                    Dim active As String = GrInsurance.Item(i, 5).ToString.Trim
                    If priority.Equals("Secondary") And active.Equals("YES") Then
                        sec_check += 1
                    ElseIf priority.Equals("Tertiary") And active.Equals("YES") Then
                        ter_check += 1
                    ElseIf priority.Equals("Primary") And active.Equals("YES") Then
                        prim_check += 1
                    End If
                Next

                ' Deactivating the only active Secondary while a Tertiary is active forces the
                ' user to add a replacement. The row returns to NO only if that add dialog was not
                ' cancelled, so a cancel leaves it active.
                If ter_check > 0 And ins_Label.Equals("Secondary") And sec_check < 1 Then

                    MsgBox("You Must create an active " & ins_Label & " Insurance", MsgBoxStyle.Exclamation, C_MED)
                    currentRow("_ACTIVE") = "YES"
                    AddInsurance(True, ins_Label)
                    ' Me.dr holds the dialog result that AddInsurance just stored.
                    If Me.dr <> Windows.Forms.DialogResult.Cancel Then
                        currentRow("_ACTIVE") = "NO"
                    End If

                ElseIf sec_check > 0 And ins_Label.Equals("Primary") And prim_check < 1 Then
                    ' Same rule one level up: the last active Primary cannot be dropped while a
                    ' Secondary is active unless a replacement Primary is added.
                    MsgBox("You Must create an active " & ins_Label & " Insurance", MsgBoxStyle.Exclamation, C_MED)
                    currentRow("_ACTIVE") = "YES"
                    AddInsurance(True, ins_Label)
                    If dr <> Windows.Forms.DialogResult.Cancel Then
                        currentRow("_ACTIVE") = "NO"
                    End If
                End If
            ElseIf currentRow("_ACTIVE").ToString.Trim.Equals("YES") Then
                ' Activating a row checks every other active row with the same label and offers to
                ' deactivate it.
                Dim selectedInsId As Integer

                For i = 0 To rowCount - 1
                    selectedInsId = CInt(GrInsurance.Item(i, 0))
                    Dim insur_Type As String = GrInsurance.Item(i, 1).ToString.Trim
                    Dim active As String = GrInsurance.Item(i, 5).ToString.Trim
                    If insur_Type.Equals(ins_Label) And active.Equals("YES") Then
                        ' Skips the row being edited, which also shows as active.
                        If selectedInsId <> selectedId Then
                            Dim j As Integer
                            For j = 0 To rowCount - 1
                                If CInt(tbInsurance.Rows(j).Item(0)) = selectedInsId Then
                                    insRow = tbInsurance.Rows(j)
                                    Exit For
                                End If
                            Next

                            j = MsgBox("Only one " & insur_Type & " Insurance is allowed to be active." & ControlChars.CrLf & _
                                    "If you click Yes, the " & insur_Type & " Insurance (" & insRow("_INSURANCE").ToString.Trim & ") will be deactivated." & ControlChars.CrLf & _
                                    "do you want to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, C_MED)

                            ' Yes deactivates the other row and refreshes its display columns. Any
                            ' other answer reverts the edited row to NO and exits without saving.
                            If j = C_MB_YES Then
                                insRow("_ACTIVE") = "NO"
                                If insur_Type.Equals("Primary") Then
                                    UpdateVisibleInsuranceColumns(insRow, True)
                                Else
                                    UpdateVisibleInsuranceColumns(insRow, False)
                                End If
                            Else
                                currentRow("_ACTIVE") = "NO"
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End If
        End If

        ' Refreshes the edited row; passing True only for Primary keeps CoPay tied to the primary
        ' insurance.
        If currentRow("_LABEL").Equals("Primary") Then
            UpdateVisibleInsuranceColumns(currentRow, True)
        Else
            UpdateVisibleInsuranceColumns(currentRow, False)
        End If

        ' SaveInsurance runs with IsInsuranceChanged set.
        IsInsuranceChanged = True
        SaveInsurance()

        IsDataChanged = IsInsuranceChanged2

        ' The summary is recalculated only when an edit was accepted and the summary tab has been
        ' loaded.
        If IsInsurEdit AndAlso IsLoadedTabSummary Then
            CalcSummary()
        End If

    End Sub

    ''' <summary>
    ''' Adds an Independent insurance through the quick-add dialog and saves it, setting the radio
    ''' pair to Yes. If no active workers' comp insurance exists afterwards, the four change flags
    ''' and the radio state are restored from the snapshot and False is returned.
    ''' </summary>
    Private Function AddWorkersCompInsuranceForClaim() As Boolean

        Dim IsInsuranceChanged1 As Boolean
        Dim IsInsTableChanged1 As Boolean
        Dim IsDataChanged1 As Boolean
        Dim IsDataChanged21 As Boolean
        Dim IsNo As Boolean
        Dim IsYes As Boolean

        IsInsuranceChanged1 = IsInsuranceChanged
        IsInsTableChanged1 = IsInsTableChanged
        IsDataChanged1 = IsDataChanged
        IsDataChanged21 = IsDataChanged2

        IsNo = RbInsuranceNo.Checked
        IsYes = RbInsuranceYes.Checked

        ' A failed or cancelled add returns False before anything here changes the flags.
        If Not AddInsurance(False, "Independent", True) Then
            Return False
        Else
            RbInsuranceNo.Checked = False
            RbInsuranceYes.Checked = True

            IsInsuranceChanged = True

            SaveInsurance()

            ' revert all unnecessary change tracking
            If GetActiveWorkersCompInsurDetailsId() < 1 Then
                ' Undoes the change tracking and radio state so the form looks untouched.
                IsInsuranceChanged = IsInsuranceChanged1
                IsInsTableChanged = IsInsTableChanged1
                IsDataChanged = IsDataChanged1
                IsDataChanged2 = IsDataChanged21

                RbInsuranceNo.Checked = IsNo
                RbInsuranceYes.Checked = IsYes

                Return False

            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Creates a new row and opens the dialog in new mode. It validates priority rules unless in
    ''' replacement mode (ActiveAfterInActive), and adds the row to tbInsurance only when all checks
    ''' pass. The dialog result is kept in Me.dr for callers.
    ''' </summary>
    Private Function AddInsurance(ActiveAfterInActive As Boolean, InsType As String, Optional lWorkersCompQuickAdd As Boolean = False) As Boolean

        Dim i As Integer, ssn As String = "", IsInsurEdit As Boolean = False
        Dim currentRow As DataRow, pIns, secIns As Integer
        Dim cnt As Integer, frm As FrPatientInsuranceEdit, hTableLis As New Hashtable

        cnt = GrInsurance.RowCount

        For i = 0 To TxSSN.Text.Trim.Length - 1
            If TxSSN.Text.Chars(i) <> "-" Then
                ssn = ssn & TxSSN.Text.Chars(i)
            End If
        Next

        ' NewRow is not attached to the table, so a rejected or cancelled insurance never appears
        ' in the grid.
        currentRow = tbInsurance.NewRow

        hTableLis.Add("address", TxAddress1.Text)
        hTableLis.Add("city", TxCity.Text)
        hTableLis.Add("state", CmState.Value)
        hTableLis.Add("zip", TxZipCode.Text)

        ' Replacement mode and workers' comp quick add pass InsType to the dialog; the quick-add
        ' form is the lighter variant.
        If ActiveAfterInActive Then
            frm = New FrPatientInsuranceEdit(C_NEW, ssn, currentRow, InsType, hTableLis)
        ElseIf lWorkersCompQuickAdd Then
            'LIGHT WEIGHT VERIFY FRM for quick add for workers. comp.
            frm = New FrPatientInsuranceEdit(C_NEW, ssn, currentRow, InsType, hTableLis, True)
        Else
            frm = New FrPatientInsuranceEdit(C_NEW, ssn, currentRow, hTableLis)
        End If

        Me.dr = frm.ShowDialog(Me)
        frm.Dispose()

        hTableLis = Nothing

        ' In replacement mode, a cancel returns False before any flags change.
        If ActiveAfterInActive And Me.dr = Windows.Forms.DialogResult.Cancel Then Return False

        If Me.dr = DialogResult.OK Or dr = DialogResult.Retry Then

            IsInsTableChanged = True
            IsDataChanged = True
            IsDataChanged2 = True
            IsInsurEdit = True

            ' Replacement mode skips these rules because the caller has already decided which
            ' label is required.
            If Not ActiveAfterInActive Then
                ' With an empty grid, the first insurance must be Primary or Independent; adding a
                ' Secondary first fails.
                If cnt = 0 And (Not currentRow("_LABEL").ToString.Trim.Equals("Primary") AndAlso Not currentRow("_LABEL").ToString.Trim.Equals("Independent")) Then
                    MsgBox("Adding " & currentRow("_LABEL").ToString.Trim & " insurance failed." & ControlChars.CrLf & ControlChars.CrLf & _
                           "Please fill primary or independent insurance First", MsgBoxStyle.Exclamation, C_MED)
                    Return False
                Else
                    ' Counts the active Secondary and Primary rows, and rejects a label that is
                    ' already active, except Independent, which can have several.
                    For i = 0 To cnt - 1
                        If GrInsurance.Item(i, 1).ToString.Trim.Equals("Secondary") And GrInsurance.Item(i, 5).ToString.Trim.Equals("YES") Then
                            secIns += 1
                        ElseIf GrInsurance.Item(i, 1).ToString.Trim.Equals("Primary") And GrInsurance.Item(i, 5).ToString.Trim.Equals("YES") Then
                            pIns += 1
                        End If

                        If GrInsurance.Item(i, 1).ToString.Trim.Equals(currentRow("_LABEL").ToString.Trim) And GrInsurance.Item(i, 5).ToString.Trim.Equals("YES") Then
                            If Not currentRow("_LABEL").ToString.Trim.Equals("Independent") Then
                                MsgBox("You can't add " & currentRow("_LABEL").ToString.Trim & " insurance" + ControlChars.CrLf + ControlChars.CrLf + _
                                    " because you have set active " & currentRow("_LABEL").ToString.Trim & " insurance", MsgBoxStyle.Exclamation, C_MED)
                                Return False
                            End If
                        End If
                    Next

                    ' Tertiary needs an active Secondary, and Secondary needs an active Primary.
                    If currentRow("_LABEL").ToString.Trim.Equals("Tertiary") AndAlso secIns = 0 Then
                        MsgBox("Adding tertiary insurance failed." & ControlChars.CrLf & ControlChars.CrLf & _
                               "Please fill secondary insurance First", MsgBoxStyle.Exclamation, C_MED)
                        Return False
                    ElseIf currentRow("_LABEL").ToString.Trim.Equals("Secondary") AndAlso pIns = 0 Then
                        MsgBox("Adding secondary insurance failed." & ControlChars.CrLf & ControlChars.CrLf & _
                               "Please fill primary insurance First", MsgBoxStyle.Exclamation, C_MED)
                        Return False
                    End If
                End If
            End If

            ' ID 0 marks the row as new. INSCODE follows the label, and any label other than the
            ' three priorities maps to INDEPENDENT.
            currentRow("ID") = 0
            Select Case CStr(currentRow("_LABEL")).Trim
                Case "Primary"
                    currentRow("INSCODE") = PRIMARY
                Case "Secondary"
                    currentRow("INSCODE") = SECONDARY
                Case "Tertiary"
                    currentRow("INSCODE") = TERTIARY
                Case Else
                    currentRow("INSCODE") = INDEPENDENT
            End Select

            ' The row joins the table only after every check has passed.
            tbInsurance.Rows.Add(currentRow)

            IsInsuranceChanged = True

            If currentRow("_LABEL").ToString.Trim.Equals("Primary") Then
                UpdateVisibleInsuranceColumns(currentRow, True)
            Else
                UpdateVisibleInsuranceColumns(currentRow, False)
            End If

        End If

        If IsInsurEdit AndAlso IsLoadedTabSummary Then
            CalcSummary()
        End If

        ' True exactly when the dialog returned OK or Retry and no rule rejected the row.
        Return (Me.dr = DialogResult.OK Or dr = DialogResult.Retry)

    End Function

#End Region

#End Region

End Class
