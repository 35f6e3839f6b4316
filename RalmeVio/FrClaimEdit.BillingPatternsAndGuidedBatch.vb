Partial Public Class FrClaimEdit
    Inherits bsFormRf

#Region "Variables"

#End Region

#Region "Properties"

#End Region

    Private Function IsSimilarClaimBillingPattern(sourcePattern As ClaimBillingPattern, targetPattern As ClaimBillingPattern, Optional changes As List(Of ClaimBillingChange) = Nothing) As Boolean

        If sourcePattern Is Nothing OrElse targetPattern Is Nothing OrElse sourcePattern.Lines.Count = 0 OrElse sourcePattern.Lines.Count <> targetPattern.Lines.Count Then Return False
        For i = 0 To sourcePattern.Lines.Count - 1
            Dim sourceLine = sourcePattern.Lines(i)
            Dim targetLine = targetPattern.Lines(i)
            If sourceLine.ProcedureId <> targetLine.ProcedureId Then Return False
            If Not IsBillingPatternFieldChanged(changes, i, "IDMODIF1") AndAlso sourceLine.Modifier1Id <> targetLine.Modifier1Id Then Return False
            If Not IsBillingPatternFieldChanged(changes, i, "IDMODIF2") AndAlso sourceLine.Modifier2Id <> targetLine.Modifier2Id Then Return False
            If Not IsBillingPatternFieldChanged(changes, i, "IDMODIF3") AndAlso sourceLine.Modifier3Id <> targetLine.Modifier3Id Then Return False
            If Not IsBillingPatternFieldChanged(changes, i, "IDMODIF4") AndAlso sourceLine.Modifier4Id <> targetLine.Modifier4Id Then Return False
            If Not IsBillingPatternFieldChanged(changes, i, "IDSERVPL") AndAlso sourceLine.PlaceOfServiceId <> targetLine.PlaceOfServiceId Then Return False
            If Not IsBillingPatternFieldChanged(changes, i, "UNITSDAYS") AndAlso Not IsExactBillingAmount(sourceLine.UnitDays, targetLine.UnitDays) Then Return False
            If Not IsBillingPatternFieldChanged(changes, i, "UNITSCHARG") AndAlso Not IsExactBillingAmount(sourceLine.ChargeAmount, targetLine.ChargeAmount) Then Return False
            If HasDiagnosisPointerBillingChange(changes) AndAlso sourceLine.DiagnosisPointers <> targetLine.DiagnosisPointers Then Return False
        Next

        Return IsExactBillingAmount(sourcePattern.TotalCharge, targetPattern.TotalCharge)

    End Function

    Private Function IsBillingPatternFieldChanged(changes As List(Of ClaimBillingChange), lineIndex As Integer, fieldName As String) As Boolean

        If changes Is Nothing Then Return False
        For Each change In changes
            If change Is Nothing Then Continue For
            If change.Scope = "ServiceLine" AndAlso change.LineIndex = lineIndex AndAlso String.Equals(change.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return True
        Next

        Return False

    End Function

    Private Function HasDiagnosisPointerBillingChange(changes As List(Of ClaimBillingChange)) As Boolean

        If changes Is Nothing Then Return False
        For Each change In changes
            If change Is Nothing Then Continue For
            If change.Scope = "ServiceLine" AndAlso change.FieldName.StartsWith("IDDIAGNOS", StringComparison.OrdinalIgnoreCase) Then Return True
        Next

        Return False

    End Function

    Private Function IsExactBillingAmount(sourceAmount As Decimal, targetAmount As Decimal) As Boolean

        sourceAmount = Math.Round(sourceAmount, 2)
        targetAmount = Math.Round(targetAmount, 2)
        Return sourceAmount = targetAmount

    End Function

    Private Function GetSimilarClaimMatchReason(sourcePattern As ClaimBillingPattern, targetPattern As ClaimBillingPattern) As String

        If sourcePattern Is Nothing OrElse targetPattern Is Nothing Then Return "Same patient, payer"
        Return "Exact CPT/modifier/POS/units/charge match"

    End Function

    Private Function GetClaimBillingPattern(claimId As Integer) As ClaimBillingPattern

        Dim pattern As New ClaimBillingPattern()
        If claimId <= 0 Then Return pattern

        Dim data As DataView = Main.DM.GetData("SELECT IFNULL(IDPROCCODE,0) AS IDPROCCODE, IFNULL(IDMODIF1,0) AS IDMODIF1, IFNULL(IDMODIF2,0) AS IDMODIF2, IFNULL(IDMODIF3,0) AS IDMODIF3, IFNULL(IDMODIF4,0) AS IDMODIF4, IFNULL(IDSERVPL,0) AS IDSERVPL, IFNULL(UNITSDAYS,0) AS UNITSDAYS, IFNULL(UNITSCHARG,0) AS UNITSCHARG, IFNULL(IDDIAGNOS,0) AS IDDIAGNOS, IFNULL(IDDIAGNOS2,0) AS IDDIAGNOS2, IFNULL(IDDIAGNOS3,0) AS IDDIAGNOS3, IFNULL(IDDIAGNOS4,0) AS IDDIAGNOS4, IFNULL(IDDIAGNOS5,0) AS IDDIAGNOS5, IFNULL(IDDIAGNOS6,0) AS IDDIAGNOS6, IFNULL(IDDIAGNOSG,0) AS IDDIAGNOSG, IFNULL(IDDIAGNOSH,0) AS IDDIAGNOSH, IFNULL(IDDIAGNOSI,0) AS IDDIAGNOSI, IFNULL(IDDIAGNOSJ,0) AS IDDIAGNOSJ, IFNULL(IDDIAGNOSK,0) AS IDDIAGNOSK, IFNULL(IDDIAGNOSL,0) AS IDDIAGNOSL FROM TRANSACT WHERE IDCLAIMS = " & claimId.ToString & " ORDER BY ID", True)
        If data Is Nothing Then Return pattern

        For i = 0 To data.Count - 1
            Dim line As New ClaimBillingPatternLine()
            line.ProcedureId = GetDataRowInt(data(i).Row, "IDPROCCODE")
            line.Modifier1Id = GetDataRowInt(data(i).Row, "IDMODIF1")
            line.Modifier2Id = GetDataRowInt(data(i).Row, "IDMODIF2")
            line.Modifier3Id = GetDataRowInt(data(i).Row, "IDMODIF3")
            line.Modifier4Id = GetDataRowInt(data(i).Row, "IDMODIF4")
            line.PlaceOfServiceId = GetDataRowInt(data(i).Row, "IDSERVPL")
            line.UnitDays = GetDataRowDecimal(data(i).Row, "UNITSDAYS")
            line.ChargeAmount = GetDataRowDecimal(data(i).Row, "UNITSCHARG")
            line.DiagnosisPointers = GetBillingPatternDiagnosisPointers(data(i).Row)
            If line.ProcedureId <= 0 Then Continue For
            pattern.Lines.Add(line)
            pattern.TotalCharge += line.ChargeAmount
        Next

        Return pattern

    End Function

    Private Function GetBillingPatternDiagnosisPointers(rwLine As DataRow) As String

        If rwLine Is Nothing Then Return ""

        Dim items As New List(Of String)
        Dim diagFields = {"IDDIAGNOS", "IDDIAGNOS2", "IDDIAGNOS3", "IDDIAGNOS4", "IDDIAGNOS5", "IDDIAGNOS6", "IDDIAGNOSG", "IDDIAGNOSH", "IDDIAGNOSI", "IDDIAGNOSJ", "IDDIAGNOSK", "IDDIAGNOSL"}
        For Each fieldName In diagFields
            items.Add(GetDataRowInt(rwLine, fieldName).ToString(Globalization.CultureInfo.InvariantCulture))
        Next

        Return String.Join("|", items.ToArray())

    End Function

    Private Function GetClaimProcedurePattern(claimId As Integer) As List(Of Integer)

        Dim result As New List(Of Integer)
        If claimId <= 0 Then Return result

        Dim data As DataView = Main.DM.GetData("SELECT IFNULL(IDPROCCODE,0) AS IDPROCCODE FROM TRANSACT WHERE IDCLAIMS = " & claimId.ToString & " ORDER BY ID", True)
        If data Is Nothing Then Return result

        For i = 0 To data.Count - 1
            Dim procId = GetDataRowInt(data(i).Row, "IDPROCCODE")
            If procId <= 0 Then Continue For
            result.Add(procId)
        Next

        Return result

    End Function

    Private Function GetClaimBillingChangeRow(claimId As Integer, changes As List(Of ClaimBillingChange)) As DataRow

        Dim fields As New List(Of String)
        For Each change In changes
            If fields.Contains(change.FieldName) Then Continue For
            fields.Add(change.FieldName)
        Next
        If fields.Count = 0 Then Return Nothing

        Return Main.DM.GetDataRow("SELECT " & String.Join(", ", fields.ToArray) & " FROM CLAIMS WHERE ID = " & claimId.ToString)

    End Function

    Private Function GetTargetServiceLineForBillingChanges(claimId As Integer, changes As List(Of ClaimBillingChange)) As DataRow

        If changes Is Nothing OrElse changes.Count = 0 Then Return Nothing

        Dim lineIndex = changes(0).LineIndex
        Dim fields As New List(Of String)
        fields.Add("ID")
        For Each change In changes
            If fields.Contains(change.FieldName) Then Continue For
            fields.Add(change.FieldName)
        Next

        Dim data As DataView = Main.DM.GetData("SELECT " & String.Join(", ", fields.ToArray) & " FROM TRANSACT WHERE IDCLAIMS = " & claimId.ToString & " ORDER BY ID", True)
        If data Is Nothing OrElse lineIndex < 0 OrElse lineIndex >= data.Count Then Return Nothing

        Return data(lineIndex).Row

    End Function

    Private Function GetTargetTransactIdForBillingChanges(claimId As Integer, changes As List(Of ClaimBillingChange)) As Integer

        Dim serviceChanges As New List(Of ClaimBillingChange)
        For Each change In changes
            If change.Scope = "ServiceLine" Then serviceChanges.Add(change)
        Next
        If serviceChanges.Count = 0 Then Return 0

        Dim rwSource = GetTargetServiceLineForBillingChanges(claimId, serviceChanges)
        Return GetDataRowInt(rwSource, "ID")

    End Function

    Private Function GetCurrentGuidedBillingTransactId() As Integer

        If GuidedModifierTargets IsNot Nothing AndAlso GuidedModifierIndex >= 0 AndAlso GuidedModifierIndex < GuidedModifierTargets.Count Then Return GuidedModifierTargets(GuidedModifierIndex).TransactId
        If GuidedBillingChanges Is Nothing Then Return 0

        For Each change In GuidedBillingChanges
            If change.Scope = "ServiceLine" Then Return change.TransactId
        Next

        Return 0

    End Function

    Private Function GetBillingTargetProcedureCode(transactId As Integer) As String

        If transactId <= 0 Then Return ""
        Return Main.DM.GetDataFieldString("SELECT IFNULL(P.CODE,'') FROM TRANSACT T LEFT JOIN PROCCODE P ON P.ID = T.IDPROCCODE WHERE T.ID = " & transactId.ToString).Trim

    End Function

    Private Function ApplyBillingChangesToTargets(changes As List(Of ClaimBillingChange), targets As List(Of SimilarModifierTarget)) As Integer

        Dim updatedCount As Integer = 0
        If targets Is Nothing Then Return updatedCount

        For Each target In targets
            If ApplyDetectedBillingChangesToClaim(target.ClaimId, target.TransactId, changes) Then
                MarkClaimReadyToRebuild(target.ClaimId, target.PatientId, GetReadyToRebillReasonText(changes))
                updatedCount += 1
            End If
        Next

        Return updatedCount

    End Function

    Private Function ApplyDetectedBillingChangesToClaim(claimId As Integer, transactId As Integer, changes As List(Of ClaimBillingChange)) As Boolean

        Dim claimSets As New List(Of String)
        Dim lineSets As New List(Of String)
        For Each change In GetApplyableBillingChanges(changes)
            Dim setText = change.FieldName & " = " & SqlBillingValue(change.FieldName, change.NewValue)
            If change.Scope = "ServiceLine" Then
                lineSets.Add(setText)
            Else
                claimSets.Add(setText)
            End If
        Next

        Dim changed As Boolean = False
        If claimSets.Count > 0 Then
            Main.DM.Execute("UPDATE CLAIMS SET " & String.Join(", ", claimSets.ToArray) & " WHERE ID = " & claimId.ToString)
            changed = True
        End If
        If lineSets.Count > 0 AndAlso transactId > 0 Then
            Main.DM.Execute("UPDATE TRANSACT SET " & String.Join(", ", lineSets.ToArray) & " WHERE ID = " & transactId.ToString)
            changed = True
        End If

        If changed Then ClaimRebillWorkflow.MarkClaimNeedsRebilled(claimId, GetReadyToRebillReasonText(changes))
        Return changed

    End Function

    Private Function GetApplyableBillingChanges(changes As List(Of ClaimBillingChange)) As List(Of ClaimBillingChange)

        Dim result As New List(Of ClaimBillingChange)
        If changes Is Nothing Then Return result

        For Each change In changes
            If IsApplyableBillingChange(change) Then result.Add(change)
        Next

        Return result

    End Function

    Private Function IsApplyableBillingChange(change As ClaimBillingChange) As Boolean

        If change Is Nothing Then Return False
        If change.FieldName.IndexOf("."c) >= 0 Then Return False

        For Each fieldName In GetV1ClaimBillingSnapshotFields()
            If String.Equals(fieldName, change.FieldName, StringComparison.OrdinalIgnoreCase) AndAlso change.Scope <> "ServiceLine" Then Return True
        Next
        For Each fieldName In GetV1ServiceLineBillingSnapshotFields()
            If String.Equals(fieldName, change.FieldName, StringComparison.OrdinalIgnoreCase) AndAlso change.Scope = "ServiceLine" Then Return True
        Next

        Return False

    End Function

    Private Function SqlBillingValue(fieldName As String, value As String) As String

        If IsStringBillingField(fieldName) Then Return "'" & SqlText(If(value, "")) & "'"

        If IsDateBillingField(fieldName) Then
            If String.IsNullOrWhiteSpace(value) Then Return Main.DtoC(New Date(1899, 12, 30))
            Dim parsedDate As Date
            If Date.TryParseExact(value.Trim, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, parsedDate) Then Return Main.DtoC(parsedDate)
            Return Main.DtoC(New Date(1899, 12, 30))
        End If

        If String.IsNullOrWhiteSpace(value) Then Return "0"

        Dim decimalValue As Decimal
        If Decimal.TryParse(value, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, decimalValue) Then Return decimalValue.ToString(Globalization.CultureInfo.InvariantCulture)

        Return "'" & SqlText(value) & "'"

    End Function

    Private Function IsStringBillingField(fieldName As String) As Boolean

        Select Case fieldName.Trim.ToUpper
            Case "CASUALITYNUMBER", "BOX10D", "BOX19", "CLMFREQREF"
                Return True
        End Select

        Return False

    End Function

    Private Function IsDateBillingField(fieldName As String) As Boolean

        Select Case fieldName.Trim.ToUpper
            Case "CURRILLNES", "FIRSTDATE", "LOCDATE"
                Return True
        End Select

        Return False

    End Function

    Private Sub AddModifierChangeIfNeeded(changes As List(Of SimilarModifierChange), lineIndex As Integer, fieldName As String, oldModifierId As Integer, newModifierId As Integer, procCodeId As Integer)

        If oldModifierId = newModifierId OrElse procCodeId <= 0 Then Exit Sub

        Dim change As New SimilarModifierChange()
        change.LineIndex = lineIndex
        change.FieldName = fieldName
        change.OldModifierId = oldModifierId
        change.NewModifierId = newModifierId
        change.ProcCodeId = procCodeId
        changes.Add(change)

    End Sub

    Private Sub QueueGuidedModifierBatchPrompt(changes As List(Of SimilarModifierChange))

        If Me.IsGuidedModifierBatch OrElse changes Is Nothing OrElse changes.Count = 0 Then Exit Sub

        For Each change In changes
            Dim targets = GetSimilarClaimModifierTargets(change)
            If targets.Count = 0 Then Continue For

            Dim nextTarget = targets(0)
            Dim prompt = targets.Count.ToString & " similar claims found." & vbCrLf & vbCrLf &
                         "Same patient, payer, and procedure." & vbCrLf & vbCrLf &
                         "Next claim:" & vbCrLf &
                         "DOS " & nextTarget.ServiceDate.ToString("MM/dd/yyyy") & vbCrLf &
                         "Procedure " & nextTarget.ProcedureCode & vbCrLf &
                         "Balance " & nextTarget.Balance.ToString("C2") & vbCrLf & vbCrLf &
                         "Would you like to review the next claim?"
            If ConfirmGuidedModifierBatch(prompt) Then
                Me.PendingGuidedModifierTargets = targets
                Exit Sub
            End If
        Next

    End Sub

    Private Function ConfirmGuidedModifierBatch(prompt As String) As Boolean

        Using dialog As New Form()
            dialog.Text = "Apply Fix to Similar Claims"
            dialog.FormBorderStyle = FormBorderStyle.FixedDialog
            dialog.StartPosition = FormStartPosition.CenterParent
            dialog.MinimizeBox = False
            dialog.MaximizeBox = False
            dialog.ClientSize = New Size(430, 230)

            Dim lb As New Label()
            lb.AutoSize = False
            lb.Text = prompt
            lb.SetBounds(16, 16, 398, 150)
            dialog.Controls.Add(lb)

            Dim btYes As New Button()
            btYes.Text = "Review Next Claim"
            btYes.DialogResult = DialogResult.OK
            btYes.SetBounds(174, 184, 138, 28)
            dialog.Controls.Add(btYes)

            Dim btNo As New Button()
            btNo.Text = "Cancel"
            btNo.DialogResult = DialogResult.Cancel
            btNo.SetBounds(322, 184, 88, 28)
            dialog.Controls.Add(btNo)

            dialog.AcceptButton = btYes
            dialog.CancelButton = btNo

            Return dialog.ShowDialog(Me) = DialogResult.OK
        End Using

    End Function

    Private Sub BeginGuidedModifierBatch(targets As List(Of SimilarModifierTarget), targetIndex As Integer, Optional reviewedCount As Integer = 0, Optional updatedCount As Integer = 0, Optional billingChanges As List(Of ClaimBillingChange) = Nothing)

        Me.GuidedModifierTargets = targets
        Me.GuidedModifierIndex = targetIndex
        Me.IsGuidedModifierBatch = (targets IsNot Nothing AndAlso targetIndex >= 0 AndAlso targetIndex < targets.Count)
        Me.GuidedModifierReviewedCount = reviewedCount
        Me.GuidedModifierUpdatedCount = updatedCount
        Me.GuidedBillingChanges = billingChanges
        Me.PendingGuidedModifierTargets = Nothing
        ApplyGuidedModifierBatchUi()

    End Sub

    Private Sub ApplyGuidedModifierBatchUi()

        If Me.PnModernBottom Is Nothing OrElse Not Me.IsGuidedModifierBatch OrElse Me.GuidedModifierTargets Is Nothing Then Exit Sub
        If Me.BtSaveNextClaim IsNot Nothing Then Me.BtSaveNextClaim.Visible = False

        If Me.LbGuidedModifierBatch Is Nothing Then
            Me.LbGuidedModifierBatch = New Label()
            Me.LbGuidedModifierBatch.AutoSize = False
            Me.LbGuidedModifierBatch.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            Me.LbGuidedModifierBatch.ForeColor = Color.FromArgb(0, 70, 140)
            Me.LbGuidedModifierBatch.TextAlign = ContentAlignment.MiddleCenter
            Me.PnModernBottom.Controls.Add(Me.LbGuidedModifierBatch)
        End If

        If Me.BtGuidedSkip Is Nothing Then
            Me.BtGuidedSkip = New Button()
            Me.BtGuidedSkip.Text = "Skip"
            AddHandler Me.BtGuidedSkip.Click, AddressOf BtGuidedSkip_Click
            Me.PnModernBottom.Controls.Add(Me.BtGuidedSkip)
        End If

        If Me.BtGuidedExit Is Nothing Then
            Me.BtGuidedExit = New Button()
            Me.BtGuidedExit.Text = "Exit Batch"
            AddHandler Me.BtGuidedExit.Click, AddressOf BtGuidedExit_Click
            Me.PnModernBottom.Controls.Add(Me.BtGuidedExit)
        End If

        Me.LbGuidedModifierBatch.Text = "Claim " & (Me.GuidedModifierIndex + 1).ToString & " of " & Me.GuidedModifierTargets.Count.ToString
        Me.LbGuidedModifierBatch.Size = New Size(90, 25)
        Me.LbGuidedModifierBatch.Visible = True

        Me.BtSave.Text = "Save && Next"
        Me.BtSave.Width = 100
        Me.BtSave.Location = New Point(Me.PnModernBottom.ClientSize.Width - Me.BtSave.Width - 18, 14)
        Me.LbGuidedModifierBatch.Location = New Point(Me.BtSave.Left - Me.LbGuidedModifierBatch.Width - 12, 14)
        Me.BtGuidedExit.Size = New Size(82, 25)
        Me.BtGuidedExit.Location = New Point(Me.LbGuidedModifierBatch.Left - Me.BtGuidedExit.Width - 12, 14)
        Me.BtGuidedExit.Visible = True
        Me.BtGuidedSkip.Size = New Size(64, 25)
        Me.BtGuidedSkip.Location = New Point(Me.BtGuidedExit.Left - Me.BtGuidedSkip.Width - 12, 14)
        Me.BtGuidedSkip.Visible = True
        Me.BtCancel.Location = New Point(Me.BtGuidedSkip.Left - Me.BtCancel.Width - 12, 14)

    End Sub

    Private Sub ExitGuidedModifierBatch()

        Me.IsGuidedModifierBatch = False
        Me.GuidedModifierTargets = Nothing
        Me.GuidedModifierIndex = -1
        Me.PendingGuidedModifierTargets = Nothing
        Me.GuidedModifierReviewedCount = 0
        Me.GuidedModifierUpdatedCount = 0
        If Me.LbGuidedModifierBatch IsNot Nothing Then Me.LbGuidedModifierBatch.Visible = False
        If Me.BtGuidedSkip IsNot Nothing Then Me.BtGuidedSkip.Visible = False
        If Me.BtGuidedExit IsNot Nothing Then Me.BtGuidedExit.Visible = False
        Me.BtSave.Text = "&Save"
        If Me.PnModernBottom IsNot Nothing Then
            Me.BtSave.Width = 90
            Me.BtSave.Location = New Point(Me.PnModernBottom.ClientSize.Width - Me.BtSave.Width - 18, 14)
            Me.BtCancel.Location = New Point(Me.BtSave.Left - Me.BtCancel.Width - 12, 14)
            If Me.BtSaveNextClaim IsNot Nothing AndAlso Not Me.IsFromActionCenter Then Me.BtSaveNextClaim.Visible = True
        End If

    End Sub

    Private Sub OpenGuidedModifierClaim(targets As List(Of SimilarModifierTarget), targetIndex As Integer)

        If targets Is Nothing OrElse targetIndex >= targets.Count Then
            ShowGuidedModifierBatchComplete()
            ExitGuidedModifierBatch()
            Exit Sub
        End If

        Dim target = targets(targetIndex)
        Dim frNext As New FrClaimEdit(target.ClaimId, target.PatientId, False, 0)
        frNext.BeginGuidedModifierBatch(targets, targetIndex, Me.GuidedModifierReviewedCount, Me.GuidedModifierUpdatedCount, Me.GuidedBillingChanges)
        CloseFollowUpCallHelper()
        Main.RF.Run(frNext)
        frNext.BringToFront()
        frNext.Activate()
        Me.WarnOnDataChanged = False
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub CloseFollowUpCallHelper()

        Dim openForms As New List(Of Form)
        For i = 0 To Application.OpenForms.Count - 1
            openForms.Add(Application.OpenForms(i))
        Next

        For Each openForm In openForms
            If openForm IsNot Nothing AndAlso Not openForm.IsDisposed AndAlso openForm.Text = "Follow-Up Call Helper" Then openForm.Close()
        Next

    End Sub

End Class
