' Backs a patient edit form with insurance deletion and saving, document opening, claim and
' balance displays, account-code generation and diagnosis slot filling. Insurance edits are staged
' in tbInsurance, with removed IDs queued in arDeletedIdInsurDetails and flagged through
' IsInsuranceChanged and IsInsTableChanged. SaveInsurance later writes every staged row and
' deletes the queued IDs only if every write succeeded. A save can also add a deductible period
' history row, creating that table on demand. Balance and summary labels are filled from DM
' queries keyed on IdPatient, and closing asks for confirmation when data changed.
Partial Public Class FrPatientEdit
    Inherits bsFormRf

#Region "Methods"


    Private Sub DeleteInsurance()

        ' The grid row count sets the scan bounds for tbInsurance below, so both must hold the
        ' same policies; an empty grid leaves nothing to delete.
        Dim nCnt As Integer = GrInsurance.RowCount

        If nCnt = 0 Then Exit Sub

        Dim I As Integer

        ' The policy ID is read from column 0 of the selected grid row, then matched against
        ' column 0 of tbInsurance; the last matching row is the one kept.
        Dim Otsl = GrInsurance.CurrentRowIndex
        Dim nID As Integer = CInt(GrInsurance.Item(Otsl, 0))
        Dim rw As DataRow = Nothing

        For I = 0 To nCnt - 1
            If CInt(tbInsurance.Rows(I).Item(0)) = nID Then
                rw = tbInsurance.Rows(I)
            End If
        Next

        ' A policy referenced by any claim in the column that matches its label cannot be deleted.
        If CheckInsuranceUse(rw("ID"), rw("_LABEL")) Then
            MsgBox("You can't delete " + CStr(rw("_INSURANCE")).Trim + " Insurance?" + vbCrLf + vbCrLf +
                   "The Insurance is in use", CStl(48), "Delete Patient Insurance")
            Exit Sub
        End If

        Dim NM = rw("_LABEL").ToString.Trim


        ' An inactive policy is removed after a single confirmation, whatever its label.
        If rw("_ACTIVE").ToString.Trim.Equals("NO") Then
            If MsgBox("Delete " + NM + " Insurance?", CStl(292), "Delete Patient Insurance") = C_MB_YES Then
                IsInsTableChanged = True
                arDeletedIdInsurDetails.Add(rw("ID"))
                tbInsurance.Rows.Remove(rw)
                IsInsuranceChanged = True
                Exit Sub
            End If
        Else


            ' For an active policy other than Independent or Tertiary, active Secondary and
            ' Tertiary policies are counted from the grid, using column 1 as the label and column
            ' 5 as the active flag. For example, deleting an active Primary while an active
            ' Secondary exists takes the replacement branch.
            If NM.Equals("Independent") = False And NM.Equals("Tertiary") = False Then

                Dim cntSec = 0, cntTer = 0

                For I = 0 To nCnt - 1
                    If GrInsurance.Item(I, 1).ToString.Trim.Equals("Secondary") And GrInsurance.Item(I, 5).ToString.Trim.Equals("YES") Then
                        cntSec += 1
                    ElseIf GrInsurance.Item(I, 1).ToString.Trim.Equals("Tertiary") And GrInsurance.Item(I, 5).ToString.Trim.Equals("YES") Then
                        cntTer += 1
                    End If
                Next

                ' Removing an active Primary or Secondary while an active Tertiary exists requires
                ' a replacement policy of the same label first.
                If cntTer > 0 And (NM.Equals("Primary") Or NM.Equals("Secondary")) Then
                    If MsgBox("Delete " + NM + " Insurance?" + vbCrLf + vbCrLf +
                              "You Must create new " + NM + " Insurance", CStl(292), "Delete Patient Insurance") = C_MB_YES Then

                        ' AddInsurance opens the replacement entry, and the old row is removed
                        ' only if dr then holds OK or Retry. Answering Yes and cancelling that
                        ' entry keeps the old policy.
                        AddInsurance(True, NM, False)
                        If dr = DialogResult.OK Or dr = DialogResult.Retry Then
                            arDeletedIdInsurDetails.Add(rw("ID"))
                            tbInsurance.Rows.Remove(rw)
                            IsInsuranceChanged = True
                            Exit Sub
                        End If
                    End If
                ElseIf cntSec > 0 And NM.Equals("Primary") Then
                    If MsgBox("Delete " + NM + " Insurance?" + vbCrLf + vbCrLf +
                              "You Must create new " + NM + " Insurance", CStl(292), "Delete Patient Insurance") = C_MB_YES Then

                        AddInsurance(True, NM, False)
                        If dr = DialogResult.OK Or dr = DialogResult.Retry Then
                            arDeletedIdInsurDetails.Add(rw("ID"))
                            tbInsurance.Rows.Remove(rw)
                            IsInsuranceChanged = True
                            Exit Sub
                        End If
                    End If
                ElseIf cntTer = 0 And NM.Equals("Secondary") Then
                    If MsgBox("Delete " + NM + " Insurance?", CStl(292), "Delete Patient Insurance") = C_MB_YES Then
                        IsInsTableChanged = True
                        arDeletedIdInsurDetails.Add(rw("ID"))
                        tbInsurance.Rows.Remove(rw)
                        IsInsuranceChanged = True
                        Exit Sub
                    End If

                ElseIf cntSec = 0 AndAlso MsgBox("Delete " + NM + " Insurance?", CStl(292), "Delete Patient Insurance") = C_MB_YES Then
                    IsInsTableChanged = True
                    arDeletedIdInsurDetails.Add(rw("ID"))
                    tbInsurance.Rows.Remove(rw)
                    IsInsuranceChanged = True
                    Exit Sub
                End If
            Else
                ' Independent and Tertiary policies have no dependants in this check, so they are
                ' removed after one confirmation.
                If MsgBox("Delete " + NM + " Insurance?", CStl(292), "Delete Patient Insurance") = C_MB_YES Then
                    IsInsTableChanged = True
                    arDeletedIdInsurDetails.Add(rw("ID"))
                    tbInsurance.Rows.Remove(rw)
                    IsInsuranceChanged = True
                End If

            End If
        End If

    End Sub

    Private Sub EditDoc()
        ' The path for each selected view row comes from column 4 of the grid row at the same
        ' index, so the grid and dvDocs must list documents in the same order.
        If DM.IsSomeSelected(dvDocs) Then

            Dim s As String
            For j As Integer = 0 To dvDocs.Count - 1
                If CBool(dvDocs(j).Item("_SELECT")) = True Then
                    s = CStr(GrDocs.Item(j, 4)).Trim
                    If Not FileExist(s) Then
                        MsgBox("File not found: " + s, MsgBoxStyle.Exclamation, "Open document")
                    Else
                        ' Only paths whose last four characters are ".DOC" go to
                        ' WM.RunWordEditFile; any other file is given to explorer.exe, which opens it
                        ' with its associated program.
                        If Main.Right(s, 4) = ".DOC" Then
                            Cursor = Cursors.WaitCursor
                            WM.RunWordEditFile(s)
                        Else
                            Process.Start("explorer.exe", """" & s & """")
                        End If
                    End If
                End If
            Next

        Else
            MsgBox("Please select a ducument", MsgBoxStyle.Exclamation, "Open document")
            Exit Sub
        End If
        ' Resets the wait cursor set for Word files, once all selected documents have been
        ' handled.
        Cursor = Cursors.Default

    End Sub

    Private Sub LoadClosedClaims()
        ' A claim counts as closed when PAID is true or BALANCE is 0. DAYS sums UNITSDAYS across
        ' the claim's transactions, giving one row per claim ordered by date of service, then
        ' total charge.
        Dim dv = DM.GetData("SELECT    C.ID,    C.TOTALCHARG,    C.ISUB04,    C.DOS,    SUM(T.UNITSDAYS) AS DAYS,    CONCAT(TRIM(P.LASTNAME),', ',TRIM( P.FIRSTNAME)) AS PROVIDER,    D.CODE as DIAG1,    D2.CODE as DIAG2  FROM    CLAIMS C  LEFT JOIN TRANSACT T ON T.IDCLAIMS = C.ID  LEFT JOIN PHYS P ON P.ID = C.IDRENDPROV  LEFT JOIN DIAGNOS D on D.ID = C.IDDIAGNOS1  LEFT JOIN DIAGNOS D2 on D2.ID = C.IDDIAGNOS2  WHERE    C.IDPATIENT =  " + IdPatient.ToString + " AND(    C.PAID  OR C.BALANCE = 0  )  GROUP BY    C.ID  ORDER BY    C.DOS, C.TOTALCHARG")
        GridClosedClaims.DataSource = dv
    End Sub


    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The prompt appears only when both flags are set. Answering No cancels the close and
        ' keeps the form open, and Yes lets it close without saving.
        If WarnOnDataChanged And IsDataChanged Then
            If MessageBox.Show("Data was changed. Are you sure you want to cancel changes?", C_MED,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a code from three letters of the last name and two of the first, uppercased, then
    ''' appends a two-digit counter until PATIENT1 has no row with that PAN. For example, Smith and
    ''' John try SMIJO00, then SMIJO01, and so on.
    ''' </summary>
    Private Sub CalcNewPAN()
        Cursor = Cursors.WaitCursor

        Dim lName As String = TxLastName.Text.Trim
        Dim fName As String = TxFirstName.Text.Trim

        ' Both names are needed, so a blank one leaves TxPan unchanged.
        If lName = "" Or fName = "" Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' Quote and backslash characters are stripped because the candidate is placed inside a
        ' double-quoted SQL literal.
        lName = lName.Replace("'", "").Replace("""", "").Replace("\", "")
        fName = fName.Replace("'", "").Replace("""", "").Replace("\", "")

        Dim sPan As String = (Main.Left(lName, 3) + Main.Left(fName, 2)).ToUpper
        Dim n As Integer = 0
        Do
            Dim NewPan = (sPan + n.ToString("D2"))
            If DM.GetDataCount("select count(ID) from PATIENT1 where PAN=""" + NewPan + """") = 0 Then
                TxPan.Text = NewPan
                Cursor = Cursors.Default
                Exit Sub
            End If
            ' Counters 0 through 100 are tried, so up to 101 candidates. If all of them are taken,
            ' TxPan keeps its previous text.
            n += 1
        Loop While n <= 100

        Cursor = Cursors.Default

    End Sub
    Private Sub CalcSummary()
        WaitShow()
        ' Only the last summary item of the result feeds the labels. The "###,##0.00" format shows
        ' 1234.5 as "1,234.50".
        Dim SS = DM.GetPatientSummary(IdPatient, CoPay)

        LbAmountCoPay.Text = "$ " + SS.ItemLast.Summary.DueCredit.ToString("###,##0.00")
        TxVisitsNumber.Value = SS.ItemLast.Summary.Visits
        TxVisitsFirst.Value = SS.ItemLast.Summary.FirstVisit
        TxVisitsLast.Value = SS.ItemLast.Summary.LastVisit
        LbFloatingCoPay.Text = "$ " + SS.ItemLast.Summary.FloatingCredit.ToString("###,##0.00")

        ' Deductibles are looked up only for a patient that already has a database ID.
        If IdPatient > 0 Then
            LbDeductibles.Text = DM.GetDeductibleString(IdPatient)
        End If

        RefreshWorkspaceShell()
        WaitDelete()

    End Sub

    Private Sub LoadPatientDefaults(ByVal IdPat As Integer)
        ' PatDef keeps the loaded defaults, and each control is set from its matching field:
        ' condition, diagnoses 1–6 and A–L, state, dates, prior authorization, box 19, recall and
        ' fee options.
        PatDef = DM.GetPatientDefData(IdPat)
        CmCondition.Value = PatDef.IdCondRel
        CmDiag1.Value = PatDef.IdDiagnos1
        CmDiag2.Value = PatDef.IdDiagnos2
        CmDiag3.Value = PatDef.IdDiagnos3
        CmDiag4.Value = PatDef.IdDiagnos4
        CmDiag5.Value = PatDef.IdDiagnos5
        CmDiag6.Value = PatDef.IdDiagnos6

        CmDiagnosA.Value = PatDef.IdDiagnosA
        CmDiagnosB.Value = PatDef.IdDiagnosB
        CmDiagnosC.Value = PatDef.IdDiagnosC
        CmDiagnosD.Value = PatDef.IdDiagnosD
        CmDiagnosE.Value = PatDef.IdDiagnosE
        CmDiagnosF.Value = PatDef.IdDiagnosF


        CmDiagnosG.Value = PatDef.IdDiagnosG
        CmDiagnosH.Value = PatDef.IdDiagnosH
        CmDiagnosI.Value = PatDef.IdDiagnosI
        CmDiagnosJ.Value = PatDef.IdDiagnosJ
        CmDiagnosK.Value = PatDef.IdDiagnosK
        CmDiagnosL.Value = PatDef.IdDiagnosL

        CmStates.Value = PatDef.IdState
        TxLastseen.Value = PatDef.LastSeen
        TxCurIllness.Value = PatDef.CurIllness
        CmPriorAut.Value = PatDef.IdPriorAut
        TxBox19.Text = PatDef.Box19.Trim
        TxBox19.MaxLength = 80
        TxLocDate.Value = PatDef.LocDate
        TxCasualityNumber.Text = PatDef.CasualityNumber
        TxRecall.Value = PatDef.Recall
        TxRecallNote.Text = PatDef.RecallNote.Trim
        ChChargeIntRate.Checked = PatDef.IsNotChargeIntRate
        ChChargeFilingFee.Checked = PatDef.IsNotChargeFilingFee
        CmOtherProvider.Value = PatDef.IdOtherProvider
        CmCurrentIllnessQualifier.Value = PatDef.IdQualifier

    End Sub


    Private Function CheckInsuranceUse(ByVal IdInsur As Integer, ByVal type As String) As Boolean

        Dim rw As DataRow
        ' The policy label selects which claim column to search. Primary, Secondary and Tertiary
        ' use their own columns, and any other label is matched on IDINSURDET.
        Select Case type.ToUpper.Trim.ToUpper
            Case "PRIMARY"
                rw = DM.GetFirstRow("CLAIMS WHERE IDINSURPRI = " + CStr(IdInsur) + " ORDER BY ID")
            Case "SECONDARY"
                rw = DM.GetFirstRow("CLAIMS WHERE IDINSURSEC = " + CStr(IdInsur) + " ORDER BY ID")
            Case "TERTIARY"
                rw = DM.GetFirstRow("CLAIMS WHERE IDINSURTER = " + CStr(IdInsur) + " ORDER BY ID")
            Case Else
                rw = DM.GetFirstRow("CLAIMS WHERE IDINSURDET = " + CStr(IdInsur) + " ORDER BY ID")
        End Select

        ' Finding any one claim is enough to treat the policy as in use.
        If rw IsNot Nothing Then Return True
        Return False

    End Function
    ''' <summary>
    ''' Recomputes the balance labels from open claims, meaning those with a nonzero balance that
    ''' are not paid. The insurance balance is charges plus interest and filing fees, minus payments
    ''' and the patient portion.
    ''' </summary>
    Public Function GetPatData() As Decimal
        Dim IDM As DataView
        Dim dTotalCharges As Decimal = 0
        Dim dPatientPortion As Decimal = 0
        Dim dPatPymntPortion As Decimal = 0
        Dim dInterest As Decimal = 0
        Dim dPending As Decimal = 0

        IDM = DM.GetData("select ID as IDCLAIMS, TOTALCHARG from CLAIMS where IDPATIENT=" + IdPatient.ToString + " and CLAIMS.BALANCE<>0 and !PAID ")

        ' Sums PAYNADJ amounts per open claim, counting only the listed PNBTYPE values.
        Dim dv = DM.GetData("SELECT " +
        "IDCLAIMS, SUM(AMOUNT) AS AMOUNT " +
        "FROM PAYNADJ " +
        "LEFT JOIN CLAIMS ON CLAIMS.ID = PAYNADJ.IDCLAIMS " +
        "WHERE PAYNADJ.IDPATIENT = " + IdPatient.ToString +
        " AND CLAIMS.BALANCE <> 0 AND !PAID " +
        "AND PNBTYPE IN (1,3,4,5,6,7) GROUP BY 1")

        Dim RW As DataRow

        For Each RW In IDM.Table.Rows
            dTotalCharges += CDec(RW.Item("TOTALCHARG"))
        Next

        Dim dPayments As Decimal = 0

        For Each RW In dv.Table.Rows
            dPayments += CDec(RW.Item("AMOUNT"))
        Next


        dInterest = DM.GetInterestRatePatientAndFilingFeePatient(IdPatient)
        dPatPymntPortion = DM.GetPatientPortionByPatient(IdPatient)

        ' Now add interest & filing 
        dTotalCharges += dInterest

        ' For example, charges of 500 plus interest of 20 make 520. Subtracting payments of 300
        ' and a patient portion of 50 leaves 170.
        Dim dInsuranceBalance As Decimal = dTotalCharges - (dPayments + dPatPymntPortion)
        dPatientPortion = dPatPymntPortion


        '**** unreconciled Payments
        dPending = GetPatPendingAmount()

        ' The insurance balance is shown only to users with the ENCLAIM right; others see an empty
        ' label.
        If SC.GetRight("ENCLAIM").CanAccess Then
            LbInsuBalVal.Text = "$ " + dInsuranceBalance.ToString("###,##0.00")
        Else
            LbInsuBalVal.Text = ""
        End If
        LbPatBalVal.Text = "$ " + dPatientPortion.ToString("###,##0.00")
        ' The open-claim count is the number of claims returned by the first query.
        LbOpenClaimsVal.Text = CStr(IDM.ToTable.Rows.Count)
        LbPendingBalVal.Text = "$ " + dPending.ToString("###,##0.00")

    End Function
    ''' <summary>
    ''' Puts the code's diagnosis ID into the first of slots A through L whose value is 0. If all
    ''' twelve slots are filled, the code is dropped.
    ''' </summary>
    Private Sub SetICD10Code(ByVal sCode As String)
        If CmDiagnosA.Value = 0 Then
            CmDiagnosA.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If


        If CmDiagnosB.Value = 0 Then
            CmDiagnosB.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If
        If CmDiagnosC.Value = 0 Then
            CmDiagnosC.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If
        If CmDiagnosD.Value = 0 Then
            CmDiagnosD.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If
        If CmDiagnosE.Value = 0 Then
            CmDiagnosE.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If
        If CmDiagnosF.Value = 0 Then
            CmDiagnosF.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If
        If CmDiagnosG.Value = 0 Then
            CmDiagnosG.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If
        If CmDiagnosH.Value = 0 Then
            CmDiagnosH.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If

        If CmDiagnosI.Value = 0 Then
            CmDiagnosI.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If

        If CmDiagnosJ.Value = 0 Then
            CmDiagnosJ.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If
        If CmDiagnosK.Value = 0 Then
            CmDiagnosK.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If
        If CmDiagnosL.Value = 0 Then
            CmDiagnosL.Value = DM.Diagnos.GetIdByCode(sCode)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Runs only when insurance changed. Each row of tbInsurance is copied into a new InsurDetails
    ''' row and saved, and the queued deletions follow only if no save failed.
    ''' </summary>
    Private Sub SaveInsurance()
        If IsInsuranceChanged Then
            ' The optional columns and the history table are ensured first, so the Contains checks
            ' below can find the new columns.
            EnsureInsuranceColumns()
            Dim rw As DataRow
            Dim lFailed As Boolean = False
            For Each rw In tbInsurance.Rows

                Dim rInsur = DM.InsurDetails.GetNewRow
                rInsur.Item("ID") = rw("ID")
                rInsur.Item("IDPATIENT") = IdPatient
                rInsur.Item("INSTYPE") = rw("_LABEL")
                rInsur.Item("IDINSUR") = rw("IDINSUR")
                ' The active flag follows _ACTIVE equal to "YES". When RbInsuranceNo is checked,
                ' it is forced to False on every policy.
                rInsur("ISACTIVE") = DataValueForColumn(rInsur, "ISACTIVE", rw("_ACTIVE").Equals("YES"))
                If RbInsuranceNo.Checked Then rInsur("ISACTIVE") = DataValueForColumn(rInsur, "ISACTIVE", False)

                rInsur.Item("IDNO") = rw("IDNO")
                rInsur.Item("GROUPNO") = rw("GROUPNO")
                rInsur.Item("EMPLOYER") = rw("EMPLOYER")

                rInsur.Item("STDATE") = rw("STDATE")
                rInsur.Item("EXPDATE") = rw("EXPDATE")

                rInsur("COPAYIND") = DataValueForColumn(rInsur, "COPAYIND", rw("COPAYIND"))
                rInsur.Item("COPAYDOL") = rw("COPAYDOL")
                rInsur.Item("COPAYPER") = rw("COPAYPER")
                rInsur("ASSAME") = DataValueForColumn(rInsur, "ASSAME", rw("ASSAME"))
                rInsur.Item("LASTNAME") = rw("LASTNAME")
                ' The source column FIRSTNAME is stored under the target column FIRSTNAM.
                rInsur.Item("FIRSTNAM") = rw("FIRSTNAME")
                rInsur.Item("ADDRESS") = rw("ADDRESS")
                rInsur.Item("CITY") = rw("CITY")
                rInsur.Item("IDSTATE") = rw("IDSTATE")
                rInsur.Item("ZIPCODE") = rw("ZIPCODE")
                rInsur.Item("ZIPEXT") = rw("ZIPEXT")
                rInsur.Item("IDPATINS") = rw("IDPATINS")
                rInsur("ISSIGN") = DataValueForColumn(rInsur, "ISSIGN", rw("ISSIGN"))

                rInsur.Item("DOB") = rw("DOB")
                rInsur.Item("SEX") = rw("SEX")
                rInsur.Item("CARIERCODE") = rw("CARIERCODE")

                rInsur("INSPLANNAM") = rw("INSPLANNAM")
                rInsur.Item("IDRSNCODE") = rw("IDRSNCODE")
                rInsur.Item("ISMCCROSSOVER") = DataValueForColumn(rInsur, "ISMCCROSSOVER", rw("ISMCCROSSOVER"))

                rInsur("DEDUCTIBLE") = rw("DEDUCTIBLE")
                ' The deductible period dates are copied only when the target table has those
                ' columns.
                If rInsur.Table.Columns.Contains("DEDPERSTART") Then
                    rInsur("DEDPERSTART") = DataValueForColumn(rInsur, "DEDPERSTART", rw("DEDPERSTART"))
                End If
                If rInsur.Table.Columns.Contains("DEDPEREND") Then
                    rInsur("DEDPEREND") = DataValueForColumn(rInsur, "DEDPEREND", rw("DEDPEREND"))
                End If
                ' Each workers' compensation field is copied only when both the source and the
                ' target tables have that column.
                If rInsur.Table.Columns.Contains("WCCLAIMNO") AndAlso rw.Table.Columns.Contains("WCCLAIMNO") Then
                    rInsur("WCCLAIMNO") = rw("WCCLAIMNO")
                End If
                If rInsur.Table.Columns.Contains("WCEMPLOYER") AndAlso rw.Table.Columns.Contains("WCEMPLOYER") Then
                    rInsur("WCEMPLOYER") = rw("WCEMPLOYER")
                End If
                If rInsur.Table.Columns.Contains("WCADJUSTER") AndAlso rw.Table.Columns.Contains("WCADJUSTER") Then
                    rInsur("WCADJUSTER") = rw("WCADJUSTER")
                End If
                If rInsur.Table.Columns.Contains("WCDATEINJURY") AndAlso rw.Table.Columns.Contains("WCDATEINJURY") Then
                    rInsur("WCDATEINJURY") = rw("WCDATEINJURY")
                End If
                If rInsur.Table.Columns.Contains("WCSTATE") AndAlso rw.Table.Columns.Contains("WCSTATE") Then
                    rInsur("WCSTATE") = rw("WCSTATE")
                End If

                ' With lCopy each policy is saved under ID 0 instead of its own ID, and its row takes
                ' the new ID for later saves; period history is written only after a successful save.
                If lCopy Then
                    If DM.InsurDetails.SaveRowById(rInsur, 0) > 0 Then
                        rw("ID") = rInsur("ID")
                        SaveDeductiblePeriodHistory(rw, rInsur("ID"))
                    Else
                        ' A failed save shows a message and continues with the remaining rows, but
                        ' the failure blocks the deletions below.
                        lFailed = True
                        MsgBox("Updating Insurance data has failed, please try again later.")
                    End If
                Else
                    If DM.InsurDetails.SaveRowById(rInsur, rw("ID")) > 0 Then
                        SaveDeductiblePeriodHistory(rw, rw("ID"))
                    Else
                        lFailed = True
                        MsgBox("Updating Insurance data has failed, please try again later.")
                    End If
                End If
            Next

            If lFailed Then Exit Sub

            ' The deletions run after all saves, so a policy being replaced is deleted only once
            ' its replacement has been saved.
            For I As Integer = 0 To arDeletedIdInsurDetails.Count - 1
                Dim nId As Integer = CInt(arDeletedIdInsurDetails(I))

                DM.InsurDetails.DeleteRowById(nId)
            Next

            ' Both flags are cleared only when every row saved.
            IsInsTableChanged = False
            IsInsuranceChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Passes each workers' compensation and deductible period column, with its SQL definition, to
    ''' EnsureInsurDetailsColumn, then makes sure the history table exists.
    ''' </summary>
    Private Sub EnsureInsuranceColumns()
        EnsureInsurDetailsColumn("WCCLAIMNO", "VARCHAR(50) NULL", 0)
        EnsureInsurDetailsColumn("WCEMPLOYER", "VARCHAR(100) NULL", 100)
        EnsureInsurDetailsColumn("WCADJUSTER", "VARCHAR(100) NULL", 100)
        EnsureInsurDetailsColumn("WCDATEINJURY", "DATE NULL", 0)
        EnsureInsurDetailsColumn("WCSTATE", "VARCHAR(10) NULL", 0)
        EnsureInsurDetailsColumn("DEDPERSTART", "DATE NULL", 0)
        EnsureInsurDetailsColumn("DEDPEREND", "DATE NULL", 0)
        EnsureInsuranceDeductiblePeriodTable()
    End Sub

    Private Sub EnsureInsuranceDeductiblePeriodTable()
        ' IF NOT EXISTS makes repeated calls harmless. ID has no default, so each insert must
        ' supply one, which SaveDeductiblePeriodHistory takes from PK.GetNewId.
        DM.Execute("CREATE TABLE IF NOT EXISTS INSURDEDUCTPERIOD (" +
                   "ID INT NOT NULL, " +
                   "IDPATIENT INT NOT NULL DEFAULT 0, " +
                   "IDINSURDET INT NOT NULL DEFAULT 0, " +
                   "PERIODSTART DATE NULL, " +
                   "PERIODEND DATE NULL, " +
                   "DEDUCTIBLE DECIMAL(10,2) NOT NULL DEFAULT 0, " +
                   "CREATEDATE DATE NULL, " +
                   "PRIMARY KEY (ID))")
    End Sub

    ''' <summary>
    ''' Records the previous deductible period of a policy whose row is flagged for reset.
    ''' </summary>
    Private Sub SaveDeductiblePeriodHistory(ByVal rwInsur As DataRow, ByVal nIdInsurDet As Integer)
        ' Writes history only when the row has a _DEDRESET column holding "1" and the policy has a
        ' saved ID.
        If rwInsur Is Nothing OrElse Not rwInsur.Table.Columns.Contains("_DEDRESET") Then Exit Sub
        If rwInsur("_DEDRESET").ToString.Trim <> "1" OrElse nIdInsurDet <= 0 Then Exit Sub

        Dim dtStart = GetDateFromInsuranceRow(rwInsur, "_OLDDEDPERSTART")
        Dim dtEnd = GetDateFromInsuranceRow(rwInsur, "_OLDDEDPEREND")
        Dim dDeductible = GetDecimalFromInsuranceRow(rwInsur, "_OLDDEDUCTIBLE")
        ' 12/30/1899 marks a missing or unreadable date, and a period lacking either end is not
        ' recorded.
        If dtStart = #12/30/1899# OrElse dtEnd = #12/30/1899# Then Exit Sub

        EnsureInsuranceDeductiblePeriodTable()
        DM.Execute("INSERT INTO INSURDEDUCTPERIOD " +
                   "(ID, IDPATIENT, IDINSURDET, PERIODSTART, PERIODEND, DEDUCTIBLE, CREATEDATE) VALUES (" +
                   PK.GetNewId.ToString + "," +
                   IdPatient.ToString + "," +
                   nIdInsurDet.ToString + "," +
                   DtoC(dtStart) + "," +
                   DtoC(dtEnd) + "," +
                   dDeductible.ToString(Globalization.CultureInfo.InvariantCulture) + "," +
                   DtoC(Date.Today) + ")")
        ' Clearing the flag stops a later save from writing the same period again.
        rwInsur("_DEDRESET") = ""
    End Sub

    ''' <summary>
    ''' Returns 12/30/1899 when the column is absent, null or not readable as a date. Callers treat
    ''' that date as having no value.
    ''' </summary>
    Private Function GetDateFromInsuranceRow(ByVal rw As DataRow, ByVal sColumn As String) As Date
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(sColumn) Then Return #12/30/1899#
        If IsDBNull(rw(sColumn)) Then Return #12/30/1899#
        If Not IsDate(rw(sColumn).ToString) Then Return #12/30/1899#
        Return CDate(rw(sColumn))
    End Function

#End Region

End Class
