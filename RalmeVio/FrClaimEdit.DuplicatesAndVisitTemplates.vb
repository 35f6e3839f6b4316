' Edits parts of a claim form: checking for duplicate claims and duplicate diagnoses, syncing
' diagnosis pointers onto service lines, and applying or saving visit templates. Service lines are
' the CtlServiceLine controls in FlowLayoutPanelServices, and most methods loop over that panel.
' Diagnoses come from the ICD-9 boxes 1–6 or the ICD-10 boxes A–L, picked by IsUseICD10.
' #12/30/1899# serves as the empty date throughout. Applying a template runs in this order: read
' the template row, fill diagnoses, optionally clear lines, add new lines, then recompute totals.
Imports System.ComponentModel

Partial Public Class FrClaimEdit
   Inherits bsFormRf

#Region " Check duplicate claim and add error field "
   ''' <summary>
   ''' Returns True when another claim of the same patient, on the earliest service date, has a
   ''' transaction for every non-deleted service line's procedure code. Example: lines with codes 10
   ''' and 20 match a claim whose transactions are 10, 20 and 30, but not one whose only transaction
   ''' is 10.
   ''' </summary>
   Private Function IsDuplicateClaim() As Boolean


      ' The left join gives one row per transaction, so a claim with several transactions appears
      ' several times. Claims with no transactions still appear once. The current claim is
      ' excluded by ID.
      Dim S As String = "Select CLAIMS.ID as ID ,CLAIMS.IDPATIENT as IDPATIENT,DOS,IDPROCCODE " _
                         & "from CLAIMS left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.ID <> " & IdClaim.ToString _
                         & " and CLAIMS.IDPATIENT =" & IdPatient.ToString _
                         & " and DOS = " & DtoC(GetMinServFrom) _
                         & " order by CLAIMS.IDPATIENT ,IDPROCCODE "

      Dim dx As DataView = DM.GetData(S)

      If dx Is Nothing OrElse dx.Count = 0 Then Return False

      For i As Integer = 0 To dx.Count - 1
         ' Starts True, so a form with no non-deleted service lines counts as a duplicate of the
         ' first matching claim.
         Dim lBoolDuplicate As Boolean = True
         ' Reloads that claim's transactions so its procedure codes can be compared one by one
         ' with the form's lines.
         Dim dt As DataView = DM.GetData("SELECT * FROM TRANSACT WHERE IDCLAIMS = " & dx(i)("ID").ToString _
                                                & " ORDER BY ID ")

         For Each ctl As Control In FlowLayoutPanelServices.Controls
            If TypeOf ctl Is CtlServiceLine AndAlso Not DirectCast(ctl, CtlServiceLine).IsDeleted Then

               Dim lBoolProcCodeExists As Boolean = False
               For j As Integer = 0 To dt.Count - 1
                  If CInt(dt(j)("IDPROCCODE")) = DirectCast(ctl, CtlServiceLine).CmProcCode.Value Then
                     lBoolProcCodeExists = True
                     Exit For
                  End If
               Next
               ' A single line whose code is missing from this claim rules the claim out, but the
               ' outer loop still checks the other claims.
               If Not lBoolProcCodeExists Then
                  lBoolDuplicate = False
               End If
            End If
         Next
         If lBoolDuplicate Then
            Return True
         End If
      Next
      Return False
   End Function
   ''' <summary>
   ''' Builds a comma-separated list. The first item is stored untrimmed and later items are
   ''' trimmed. Example: "" plus "Patient" gives "Patient", then adding " DOS " gives "Patient,
   ''' DOS".
   ''' </summary>
   Private Sub AddErrorField(ByRef sMessage As String, ByRef sAdd As String)
      If sMessage.Length = 0 Then
         sMessage = sAdd
      Else
         sMessage = sMessage & ", " & sAdd.Trim
      End If
   End Sub

   Protected Overrides Function ProcessMnemonic(charCode As Char) As Boolean

      Return MyBase.ProcessMnemonic(charCode)
   End Function

   ''' <summary>
   ''' Returns the earliest From date over every service line, deleted ones included. #12/31/9999#
   ''' is the start value, and when no line exists the result becomes the empty date #12/30/1899#.
   ''' </summary>
   Private Function GetMinServFrom() As Date
      Dim nDate As Date = #12/31/9999#
      For Each ctl As Control In FlowLayoutPanelServices.Controls
         If TypeOf ctl Is CtlServiceLine Then
            If DirectCast(ctl, CtlServiceLine).TxDateFrom.Value < nDate Then
               nDate = DirectCast(ctl, CtlServiceLine).TxDateFrom.Value
            End If
         End If
      Next
      If nDate = #12/31/9999# Then nDate = #12/30/1899#
      Return nDate
   End Function
#End Region

   ''' <summary>
   ''' When the anesthesia-minutes option is off, hides that box, moves the procedures box up into
   ''' its place, and shrinks the form by the freed height.
   ''' </summary>
   Private Sub HideAnesthesia()
      If LC_AnesthesiaMinutes Then

      Else
         BxAnesthesia.Visible = False
         BxProcedures.Top = BxAnesthesia.Top
         Me.Height -= BxAnesthesia.Height
      End If
   End Sub

   Protected Overrides Sub OnClosing(e As CancelEventArgs)
      ' Asks only when the warning is enabled and data changed. Answering No sets e.Cancel, which
      ' keeps the form open.
      If WarnOnDataChanged And IsDataChanged Then
         If MessageBox.Show("Data was changed. Are you sure you want to cancel changes?",
                      C_MED, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
         End If
      End If
   End Sub
   ''' <summary>
   ''' For pointer n, sets checkbox n on every service line, deleted ones included, to Checked. It
   ''' also sets the checkbox's Enabled to the same value and copies header diagnosis n into the
   ''' line's data. Pointers 1–6 read box A–F or 1–6 depending on IsUseICD10, while 7–12 exist only
   ''' for ICD-10. Any other n skips the Select but still refreshes each line.
   ''' </summary>
   Private Sub SetPointerX(ByVal nPointer As Integer, ByVal Checked As Boolean)
      For Each ctl As Control In FlowLayoutPanelServices.Controls
         If TypeOf ctl Is CtlServiceLine Then
            Select Case nPointer
               Case 1
                  DirectCast(ctl, CtlServiceLine).Ch1.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).Ch1.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnos1 = IIf(IsUseICD10, CmDiagnosA.Value, CmDiagnos1.Value)
               Case 2
                  DirectCast(ctl, CtlServiceLine).Ch2.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).Ch2.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnos2 = IIf(IsUseICD10, CmDiagnosB.Value, CmDiagnos2.Value)
               Case 3
                  DirectCast(ctl, CtlServiceLine).Ch3.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).Ch3.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnos3 = IIf(IsUseICD10, CmDiagnosC.Value, CmDiagnos3.Value)
               Case 4
                  DirectCast(ctl, CtlServiceLine).Ch4.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).Ch4.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnos4 = IIf(IsUseICD10, CmDiagnosD.Value, CmDiagnos4.Value)
               Case 5
                  DirectCast(ctl, CtlServiceLine).Ch5.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).Ch5.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnos5 = IIf(IsUseICD10, CmDiagnosE.Value, CmDiagnos5.Value)
               Case 6
                  DirectCast(ctl, CtlServiceLine).Ch6.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).Ch6.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnos6 = IIf(IsUseICD10, CmDiagnosF.Value, CmDiagnos6.Value)
               Case 7
                  DirectCast(ctl, CtlServiceLine).ChG.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).ChG.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnosG = CmDiagnosG.Value
               Case 8
                  DirectCast(ctl, CtlServiceLine).ChH.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).ChH.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnosH = CmDiagnosH.Value
               Case 9
                  DirectCast(ctl, CtlServiceLine).ChI.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).ChI.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnosI = CmDiagnosI.Value
               Case 10
                  DirectCast(ctl, CtlServiceLine).ChJ.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).ChJ.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnosJ = CmDiagnosJ.Value
               Case 11
                  DirectCast(ctl, CtlServiceLine).ChK.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).ChK.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnosK = CmDiagnosK.Value
               Case 12
                  DirectCast(ctl, CtlServiceLine).ChL.Checked = Checked
                  DirectCast(ctl, CtlServiceLine).ChL.Enabled = Checked
                  DirectCast(ctl, CtlServiceLine).dp.IdDiagnosL = CmDiagnosL.Value

            End Select
            ' Runs after the data change so the line's checkboxes and controls reflect the new
            ' diagnosis ids.
            DirectCast(ctl, CtlServiceLine).RefreshPointerSelectionsFromData()

            DirectCast(ctl, CtlServiceLine).SetControls()
         End If

      Next
   End Sub

   ''' <summary>
   ''' A new line whose ServFrom is still empty gets the last From date entered and takes focus, so
   ''' consecutive lines default to the same date. The running date is then updated with Max and
   ''' copied to LsDtClaimServ1, which seeds the date dialog used by visit templates.
   ''' </summary>
   Private Sub FlowLayoutPanelServices_ControlAdded(sender As Object, e As ControlEventArgs) Handles FlowLayoutPanelServices.ControlAdded
      ' Prefilling happens only once a non-empty date has been tracked.
      If TypeOf e.Control Is CtlServiceLine AndAlso nLastFromDate <> #12/30/1899# Then
         If DirectCast(e.Control, CtlServiceLine).dp.ServFrom = #12/30/1899# Then
            DirectCast(e.Control, CtlServiceLine).TxDateFrom.Value = nLastFromDate
            DirectCast(e.Control, CtlServiceLine).TxDateFrom.Focus()
         End If
         nLastFromDate = Max(DirectCast(e.Control, CtlServiceLine).TxDateFrom.Value, nLastFromDate)
         LsDtClaimServ1 = nLastFromDate
      Else
         nLastFromDate = Max(DirectCast(e.Control, CtlServiceLine).TxDateFrom.Value, nLastFromDate)
         LsDtClaimServ1 = nLastFromDate
      End If
   End Sub


   ''' <summary>
   ''' Focus on the panel itself is passed to the last service line, if any.
   ''' </summary>
   Private Sub FlowLayoutPanelServices_GotFocus(sender As Object, e As EventArgs) Handles FlowLayoutPanelServices.GotFocus
      If FlowLayoutPanelServices.Controls.Count > 0 Then
         FlowLayoutPanelServices.Controls(FlowLayoutPanelServices.Controls.Count - 1).Focus
      End If
   End Sub

   ''' <summary>
   ''' A repeat claim the user did not confirm with OK is removed from CLAIMS, and the claims list
   ''' is refreshed so the row disappears there too.
   ''' </summary>
   Private Sub FrClaimEdit_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
      If IsRepeatClaim Then
         If Me.DialogResult <> DialogResult.OK Then
            DM.Execute("DELETE FROM claims where ID = " & IdClaim.ToString)
            RF.RefreshData(RF.C_Claims)
         End If
      End If
   End Sub

   ''' <summary>
   ''' Focuses the first diagnosis box of the active code set. When opened from the action center,
   ''' greys out and disables the save-next button.
   ''' </summary>
   Private Sub FrClaimEdit_Shown(sender As Object, e As EventArgs) Handles Me.Shown
      If IsUseICD10 Then
         CmDiagnosA.Focus()
      Else
         CmDiagnos1.Focus()
      End If
      If IsFromActionCenter Then
         If BtSaveNextClaim IsNot Nothing Then
            BtSaveNextClaim.Enabled = False
            BtSaveNextClaim.BackColor = Color.FromArgb(210, 218, 230)
            BtSaveNextClaim.ForeColor = Color.FromArgb(148, 163, 185)
         End If


      End If
   End Sub


   ''' <summary>
   ''' Gathers the non-zero values of both code sets but only checks the active one. Every ordered
   ''' pair is compared. On the first equal pair, shows a message and focuses the first combo in
   ''' that tab holding the value, then returns True. Example: A=5, C=5 matches at i=0, j=1.
   ''' </summary>
   Private Function IsDuplicateDiagnose() As Boolean
      Dim ArIcd As New ArrayList
      Dim ArIcd9 As New ArrayList
      If CmDiagnos1.Value > 0 Then ArIcd9.Add(CmDiagnos1.Value)
      If CmDiagnos2.Value > 0 Then ArIcd9.Add(CmDiagnos2.Value)
      If CmDiagnos3.Value > 0 Then ArIcd9.Add(CmDiagnos3.Value)
      If CmDiagnos4.Value > 0 Then ArIcd9.Add(CmDiagnos4.Value)
      If CmDiagnos5.Value > 0 Then ArIcd9.Add(CmDiagnos5.Value)
      If CmDiagnos6.Value > 0 Then ArIcd9.Add(CmDiagnos6.Value)

      If CmDiagnosA.Value > 0 Then ArIcd.Add(CmDiagnosA.Value)
      If CmDiagnosB.Value > 0 Then ArIcd.Add(CmDiagnosB.Value)
      If CmDiagnosC.Value > 0 Then ArIcd.Add(CmDiagnosC.Value)
      If CmDiagnosD.Value > 0 Then ArIcd.Add(CmDiagnosD.Value)
      If CmDiagnosE.Value > 0 Then ArIcd.Add(CmDiagnosE.Value)
      If CmDiagnosF.Value > 0 Then ArIcd.Add(CmDiagnosF.Value)
      If CmDiagnosG.Value > 0 Then ArIcd.Add(CmDiagnosG.Value)
      If CmDiagnosH.Value > 0 Then ArIcd.Add(CmDiagnosH.Value)
      If CmDiagnosI.Value > 0 Then ArIcd.Add(CmDiagnosI.Value)
      If CmDiagnosJ.Value > 0 Then ArIcd.Add(CmDiagnosJ.Value)
      If CmDiagnosK.Value > 0 Then ArIcd.Add(CmDiagnosK.Value)
      If CmDiagnosL.Value > 0 Then ArIcd.Add(CmDiagnosL.Value)
      Dim i, j As Integer
      If IsUseICD10 Then

         For i = 0 To ArIcd.Count - 1
            For j = 0 To ArIcd.Count - 1
               If i = j Then
                  Continue For
               ElseIf ArIcd(i).Equals(ArIcd(j)) Then
                  MsgBox("Diagnosis are duplicate ! ")

                  For Each ctl As Control In TabICD10.Controls
                     If TypeOf ctl Is vsCmDiagnosV10 Then
                        ' Return happens only when a combo with that value is found. Otherwise the
                        ' pair loops keep going and can show the message again.
                        If DirectCast(ctl, vsCmDiagnosV10).Value = CInt(ArIcd(j)) Then
                           ctl.Focus()

                           Return True
                        End If
                     End If
                  Next

               End If
            Next
         Next

      Else
         For i = 0 To ArIcd9.Count - 1
            For j = 0 To ArIcd9.Count - 1
               If i = j Then
                  Continue For
               ElseIf ArIcd9(i).Equals(ArIcd9(j)) Then
                  MsgBox("Diagnosis are duplicate ! ")

                  For Each ctl As Control In TabICD09.Controls
                     If TypeOf ctl Is vsCmDiagnos Then
                        If DirectCast(ctl, vsCmDiagnos).Value = CInt(ArIcd9(j)) Then
                           ctl.Focus()

                           Return True
                        End If
                     End If
                  Next

               End If
            Next
         Next
      End If
      Return False

   End Function

   '<summary>
   'Show the Supplemental Info popup.
   'Values are stored into rwClaims fields: IDPWKREPTYPE, IDPWKTRANSTYPE, PWKCONTROLNUMBER.
   '</summary>
   Private Sub BtSuppInfo_Click(sender As Object, e As EventArgs) Handles BtSuppInfo.Click

      ' With rwClaims Nothing, the popup opens with defaults and whatever the user enters is
      ' discarded.
      Using lFrm As New FrClaimSuppInfo
      If rwClaims IsNot Nothing Then
         lFrm.CmPWKAttachmentReportType.Value = GetDataRowInt(rwClaims, "IDPWKREPTYPE")
         lFrm.CmPWKTransmissionType.Value = GetDataRowInt(rwClaims, "IDPWKTRANSTYPE")
         lFrm.TxControlNumber.Text = rwClaims("PWKCONTROLNUMBER").ToString.Trim
      End If
      If lFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
         If rwClaims IsNot Nothing Then
            rwClaims("IDPWKREPTYPE") = lFrm.CmPWKAttachmentReportType.Value
            rwClaims("IDPWKTRANSTYPE") = lFrm.CmPWKTransmissionType.Value
            rwClaims("PWKCONTROLNUMBER") = lFrm.TxControlNumber.Text.Trim

         End If
      End If
      End Using

   End Sub

   Private Sub Form_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed

      DeleteIncompleteClaim()
      RF.Close(Me)

   End Sub

   ''' <summary>
   ''' Reacts only after loading, only while the dropdown is the active control, and only for a real
   ''' template id. Value changes made by code therefore do nothing. The date dialog is seeded with
   ''' the latest service date entered.
   ''' </summary>
   Private Sub CmAutoCodes_ValueChanged() Handles CmAutoCodes.ValueChanged
      If IsLoaded AndAlso Me.ActiveControl Is CmAutoCodes AndAlso CmAutoCodes.Value > 0 Then
         Using lFrm As New FrAutoCodesSelectDate(LsDtClaimServ1)
         If lFrm.ShowDialog() = DialogResult.OK Then
            Dim lDFrom = lFrm.TxFrom.Value
            Dim lDTo = lFrm.TxTo.Value
            ' An empty From date means no range was chosen, so both ends become today.
            If lDFrom = #12/30/1899# Then
               lDFrom = Today
               lDTo = Today
            End If
            ' DefaultButton2 makes No (append) the default answer. Yes replaces the existing lines
            ' and Cancel applies nothing.
            Dim result = MsgBox("Apply Visit Template?" & vbNewLine & vbNewLine &
                  "Yes = Replace existing service lines" & vbNewLine &
                  "No = Append to existing service lines" & vbNewLine &
                  "Cancel = Do not apply",
                  MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2,
                  "Apply Visit Template")
            If result <> MsgBoxResult.Cancel Then
               ApplyVisitTemplate(CmAutoCodes.Value, lDFrom, lDTo, result = MsgBoxResult.Yes)
            End If
         End If
         End Using
      End If
   End Sub

   ''' <summary>
   ''' Opens the template editor modally, then reloads the dropdown so templates created there
   ''' appear. The result is always -1, and an editor failure is reported in a message box.
   ''' </summary>
   Private Function AddCurrentVisitTemplateFromDropdown() As Integer
      Try
         Dim frm = New FrAutoCodes With {.StartPosition = FormStartPosition.CenterScreen}
         frm.ShowDialog(Me)
         frm.Dispose()
      Catch ex As Exception
         MsgBox("Could not open Visit Template editor: " & ex.Message, MsgBoxStyle.Critical)
      End Try
      CmAutoCodes.ReloadData()
      Return -1
   End Function

   ''' <summary>
   ''' Maps pointers 1–6 to the header diagnosis of the active code set. Any other index gives 0.
   ''' </summary>
   Private Function GetCurrentDiagnosisValue(index As Integer) As Integer
      If IsUseICD10 Then
         Select Case index
            Case 1 : Return CmDiagnosA.Value
            Case 2 : Return CmDiagnosB.Value
            Case 3 : Return CmDiagnosC.Value
            Case 4 : Return CmDiagnosD.Value
            Case 5 : Return CmDiagnosE.Value
            Case 6 : Return CmDiagnosF.Value
         End Select
      Else
         Select Case index
            Case 1 : Return CmDiagnos1.Value
            Case 2 : Return CmDiagnos2.Value
            Case 3 : Return CmDiagnos3.Value
            Case 4 : Return CmDiagnos4.Value
            Case 5 : Return CmDiagnos5.Value
            Case 6 : Return CmDiagnos6.Value
         End Select
      End If
      Return 0
   End Function

   ''' <summary>
   ''' Strips currency formatting before parsing. Example: "$1,234.50" becomes 1234.50, and text
   ''' that fails to parse gives 0.
   ''' </summary>
   Private Function GetTemplateTotalChargeValue() As Decimal
      Dim s As String = TxTotalCharge.Text.Replace("$", "").Replace(",", "").Trim
      Dim r As Decimal = 0.0
      Decimal.TryParse(s, r)
      Return r
   End Function

   ''' <summary>
   ''' Copies one service line into a new AutoCodesTransact row linked to idAutoCode, then saves it.
   ''' </summary>
   Private Sub SaveCurrentVisitTemplateLine(idAutoCode As Integer, lDp As dpServiceLine)
      Dim r = DM.AutoCodesTransact.GetNewRow()
      r("IDCLAIMSAUTOCODES") = idAutoCode
      r("IDMODIF1") = lDp.IdModA
      r("IDMODIF2") = lDp.IdModB
      r("IDMODIF3") = lDp.IdModC
      r("IDMODIF4") = lDp.IdModD
      ' The row stores the diagnosis id itself, taken from the header box, when the line's pointer
      ' is checked, and 0 otherwise.
      r("IDDIAGNOS") = IIf(lDp.IsPointer1, GetCurrentDiagnosisValue(1), 0)
      r("IDDIAGNOS2") = IIf(lDp.IsPointer2, GetCurrentDiagnosisValue(2), 0)
      r("IDDIAGNOS3") = IIf(lDp.IsPointer3, GetCurrentDiagnosisValue(3), 0)
      r("IDDIAGNOS4") = IIf(lDp.IsPointer4, GetCurrentDiagnosisValue(4), 0)
      r("IDDIAGNOS5") = IIf(lDp.IsPointer5, GetCurrentDiagnosisValue(5), 0)
      r("IDDIAGNOS6") = IIf(lDp.IsPointer6, GetCurrentDiagnosisValue(6), 0)
      r("IDPROCCODE") = lDp.IdProcedure
      r("EMG") = lDp.EMG
      r("FAMILYPLAN") = lDp.FamilyPlan
      r("SERVFROM") = lDp.ServFrom
      r("SERVTO") = lDp.ServTo
      r("IDSERVPL") = lDp.IdServPlace
      r("UNITSCHARG") = lDp.Dollars
      r("UNITSDAYS") = lDp.Units
      r("NDCUNITS") = lDp.NDCUnits
      r("NOTE") = lDp.Note
      r("PATIENTCOUNT") = lDp.PatientCount
      r("RXNO") = lDp.RxNo
      r("ISSUPERVISING") = lDp.IsSupervising
      DM.AutoCodesTransact.SaveRow(r)
   End Sub

   ''' <summary>
   ''' Reads the template row first and exits silently if the id is not found. Any exception is
   ''' shown in a message box, and lines added before the failure remain on the form.
   ''' </summary>
   Private Sub ApplyVisitTemplate(ByVal id As Integer, ByVal dFrom As Date, ByVal dTo As Date,
                                  Optional replaceExistingLines As Boolean = True)
      Try
         Dim ds = DM.GetData("SELECT * FROM VISITTEMPLATE WHERE ID = " & id.ToString)
         If ds Is Nothing OrElse ds.Count = 0 Then Exit Sub
         Dim rwT = ds(0)

         Dim isOverride As Boolean = False
         ' A missing or DBNull ISOVERRIDEDIAG throws on CBool. The empty Catch leaves isOverride
         ' False.
         Try
            isOverride = CBool(rwT("ISOVERRIDEDIAG"))
         Catch : End Try

         ' The column check and DBNull check come before CBool, so templates without the
         ' telehealth column are accepted. A telehealth template selects item 1 of the visit type
         ' combo.
         If rwT.Row.Table.Columns.Contains("ISTELEHEALTH") AndAlso
            Not IsDBNull(rwT("ISTELEHEALTH")) AndAlso
            CBool(rwT("ISTELEHEALTH")) AndAlso
            CmVisitType IsNot Nothing Then
            CmVisitType.SelectedIndex = 1
         End If

         ' Runs before any line is built.
         ApplyVisitTemplateDiagnoses(rwT, isOverride)

         Dim dsL = DM.GetData("SELECT * FROM VISITTEMPLLINES WHERE IDTEMPLATE = " & id.ToString & " ORDER BY ID")
         ' A failed line query exits before clearing, so existing lines survive. An empty result
         ' with replace on still clears every line.
         If dsL Is Nothing Then Exit Sub

         ' Either replace all existing lines or just add
         If replaceExistingLines Then
            ClearServiceLines()
         End If

         For i As Integer = 0 To dsL.Count - 1
            Dim dp = GetOneLineFromTemplate(dsL(i), dFrom, dTo)
            ' Template lines without a procedure are skipped.
            If dp.IdProcedure > 0 Then
               Dim ctlLine As New CtlServiceLine(dp)
               ConfigureServiceLineHandlers(ctlLine)
               ' Adding the control raises ControlAdded, which can prefill an empty From date.
               FlowLayoutPanelServices.Controls.Add(ctlLine)
               ' Amounts are recalculated only after the line is in the panel, and only when the
               ' template supplied no positive dollar value.
               If dp.Dollars <= 0 Then
                  ctlLine.RecalculateUnitsAndDollars()
               End If
            End If
         Next

         ' Update pointer checkboxes based on all lines (existing + new)
         If IsUseICD10 = True Then
            SetPointerX(CmDiagnosA, 1)
            SetPointerX(CmDiagnosB, 2)
            SetPointerX(CmDiagnosC, 3)
            SetPointerX(CmDiagnosD, 4)
            SetPointerX(CmDiagnosE, 5)
            SetPointerX(CmDiagnosF, 6)
            SetPointerX(CmDiagnosG, 7)
            SetPointerX(CmDiagnosH, 8)
            SetPointerX(CmDiagnosI, 9)
            SetPointerX(CmDiagnosJ, 10)
            SetPointerX(CmDiagnosK, 11)
            SetPointerX(CmDiagnosL, 12)
         Else
            SetPointerX(CmDiagnos1, 1)
            SetPointerX(CmDiagnos2, 2)
            SetPointerX(CmDiagnos3, 3)
            SetPointerX(CmDiagnos4, 4)
            SetPointerX(CmDiagnos5, 5)
            SetPointerX(CmDiagnos6, 6)
         End If
         UpdateTotalCharge()
         LoadPlaceOfService()
      Catch ex As Exception
         MsgBox("Error applying visit template: " & ex.Message, MsgBoxStyle.Critical)
      End Try
   End Sub

   ''' <summary>
   ''' Acts only for ICD-10. Override writes all 12 template values, including 0, which clears a
   ''' slot. Otherwise only empty slots take non-zero template values. Example: A is 0 and the
   ''' template has 17, so A becomes 17. B is 9 and the template has 22, so B stays 9.
   ''' </summary>
   Private Sub ApplyVisitTemplateDiagnoses(rwT As DataRowView, isOverride As Boolean)
      If Not IsUseICD10 OrElse rwT Is Nothing Then Exit Sub
      For i As Integer = 1 To 12
         Dim nTemplateId = GetVisitTemplateDiagnosisId(rwT, i)
         If isOverride OrElse (nTemplateId > 0 AndAlso GetCurrentIcd10DiagnosisValue(i) = 0) Then
            SetIcd10DiagnosisValue(i, nTemplateId)
         End If
      Next
   End Sub

   ''' <summary>
   ''' Maps 1–12 to IDDIAGNOSA–IDDIAGNOSL. An unknown index, a missing column, DBNull or a value
   ''' that cannot be converted all give 0.
   ''' </summary>
   Private Function GetVisitTemplateDiagnosisId(rwT As DataRowView, index As Integer) As Integer
      Dim s As String = ""
      Select Case index
         Case 1 : s = "IDDIAGNOSA"
         Case 2 : s = "IDDIAGNOSB"
         Case 3 : s = "IDDIAGNOSC"
         Case 4 : s = "IDDIAGNOSD"
         Case 5 : s = "IDDIAGNOSE"
         Case 6 : s = "IDDIAGNOSF"
         Case 7 : s = "IDDIAGNOSG"
         Case 8 : s = "IDDIAGNOSH"
         Case 9 : s = "IDDIAGNOSI"
         Case 10 : s = "IDDIAGNOSJ"
         Case 11 : s = "IDDIAGNOSK"
         Case 12 : s = "IDDIAGNOSL"
      End Select
      If s.Length = 0 OrElse Not rwT.Row.Table.Columns.Contains(s) OrElse IsDBNull(rwT(s)) Then Return 0
      Try
         Return CInt(rwT(s))
      Catch
         Return 0
      End Try
   End Function

   ''' <summary>
   ''' Reads ICD-10 box A–L for index 1–12, and gives 0 for any other index.
   ''' </summary>
   Private Function GetCurrentIcd10DiagnosisValue(index As Integer) As Integer
      Select Case index
         Case 1 : Return CmDiagnosA.Value
         Case 2 : Return CmDiagnosB.Value
         Case 3 : Return CmDiagnosC.Value
         Case 4 : Return CmDiagnosD.Value
         Case 5 : Return CmDiagnosE.Value
         Case 6 : Return CmDiagnosF.Value
         Case 7 : Return CmDiagnosG.Value
         Case 8 : Return CmDiagnosH.Value
         Case 9 : Return CmDiagnosI.Value
         Case 10 : Return CmDiagnosJ.Value
         Case 11 : Return CmDiagnosK.Value
         Case 12 : Return CmDiagnosL.Value
         Case Else : Return 0
      End Select
   End Function

   ''' <summary>
   ''' Writes ICD-10 box A–L for index 1–12. Any other index changes nothing.
   ''' </summary>
   Private Sub SetIcd10DiagnosisValue(index As Integer, value As Integer)
      Select Case index
         Case 1 : CmDiagnosA.Value = value
         Case 2 : CmDiagnosB.Value = value
         Case 3 : CmDiagnosC.Value = value
         Case 4 : CmDiagnosD.Value = value
         Case 5 : CmDiagnosE.Value = value
         Case 6 : CmDiagnosF.Value = value
         Case 7 : CmDiagnosG.Value = value
         Case 8 : CmDiagnosH.Value = value
         Case 9 : CmDiagnosI.Value = value
         Case 10 : CmDiagnosJ.Value = value
         Case 11 : CmDiagnosK.Value = value
         Case 12 : CmDiagnosL.Value = value
      End Select
   End Sub


End Class
