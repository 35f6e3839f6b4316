' Builds claim service lines from stored auto-code records and fills the form's diagnosis slots.
' It also declares plain data holders for modifier changes, similar-claim targets, billing
' patterns, snapshots and field changes. ApplyAutoCodes reads one auto-code row and may overwrite
' the diagnosis combos: lettered A to L under ICD-10, numbered 1 to 6 otherwise. It then loads the
' row's transaction lines, wraps each in a CtlServiceLine appended to FlowLayoutPanelServices,
' reapplies diagnosis pointers and recomputes the total. GetOneLineFromTemplate copies the
' diagnoses the form holds when it is called. ClaimAmbulance is a separate holder of ambulance
' transport fields with zero, False or empty defaults.
Partial Public Class FrClaimEdit
    Inherits bsFormRf

    ''' <summary>
    ''' Describes one modifier edit on one service line: the line position, which modifier field
    ''' changed, its old and new modifier ids, and the line's procedure id.
    ''' </summary>
    Private Class SimilarModifierChange
        Public LineIndex As Integer
        Public FieldName As String
        Public OldModifierId As Integer
        Public NewModifierId As Integer
        Public ProcCodeId As Integer
    End Class

    ''' <summary>
    ''' Describes one other claim line that could receive the same change, with its identifiers,
    ''' amounts, status and a text reason for the match.
    ''' </summary>
    Private Class SimilarModifierTarget
        Public ClaimId As Integer
        Public PatientId As Integer
        Public TransactId As Integer
        Public ServiceDate As Date
        Public ClaimNumber As String
        Public ProcedureCode As String
        Public Amount As Decimal
        Public Balance As Decimal
        Public Status As String
        Public MatchReason As String
    End Class

    ''' <summary>
    ''' The three outcomes of the prompt about similar claims: save only this claim, apply to the
    ''' selected targets, or review each one in turn.
    ''' </summary>
    Private Enum SimilarClaimBillingPromptResult
        SaveThisClaimOnly
        ApplySelected
        ReviewOneByOne
    End Enum

    ''' <summary>
    ''' Members start at 1, so a CodeType left at its default of zero matches neither member.
    ''' </summary>
    Public Enum CodeType
        ICD9 = 1
        ICD10 = 2
    End Enum

    ''' <summary>
    ''' A procedure-level billing layout: the ordered lines plus their combined charge.
    ''' </summary>
    Private Class ClaimBillingPattern
        Public Lines As New List(Of ClaimBillingPatternLine)
        Public TotalCharge As Decimal
    End Class

    Private Class ClaimBillingPatternLine
        Public ProcedureId As Integer
        Public Modifier1Id As Integer
        Public Modifier2Id As Integer
        Public Modifier3Id As Integer
        Public Modifier4Id As Integer
        Public PlaceOfServiceId As Integer
        Public UnitDays As Decimal
        Public ChargeAmount As Decimal
        Public DiagnosisPointers As String
    End Class

    Private Class ClaimBillingSnapshot
        ''' <summary>
        ''' Keys compare case-insensitively, so "Charge" and "CHARGE" read and write the same entry.
        ''' </summary>
        Public ClaimValues As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Public ServiceLines As New List(Of ClaimBillingServiceLineSnapshot)
    End Class

    Private Class ClaimBillingServiceLineSnapshot
        Public LineIndex As Integer
        Public TransactId As Integer
        Public Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    End Class

    ''' <summary>
    ''' One difference between two snapshots, with both values held as strings; Scope, LineIndex and
    ''' TransactId say where the difference lies.
    ''' </summary>
    Private Class ClaimBillingChange
        Public Scope As String
        Public LineIndex As Integer
        Public TransactId As Integer
        Public FieldName As String
        Public DisplayName As String
        Public OldValue As String
        Public NewValue As String
    End Class


    ''' <summary>
    ''' Turns one template row into a new service line with transaction id zero and the caller's
    ''' service dates. Diagnoses come from the combos' current values, and procedure, modifiers,
    ''' units and charge come from the row.
    ''' </summary>
    Private Function GetOneLineFromTemplate(rw As DataRowView, dFrom As Date, dTo As Date) As dpServiceLine
        Dim ServLine As dpServiceLine = New dpServiceLine
        ServLine.IdTransact = 0
        ServLine.EMG = ""
        ServLine.FamilyPlan = ""
        ServLine.IdServPlace = 0
        ServLine.ServFrom = dFrom
        ServLine.ServTo = dTo
        ServLine.NDCUnits = ""
        ServLine.Note = ""
        ServLine.PatientCount = 0
        ServLine.IsSupervising = False

        ' ICD-10 fills all twelve diagnosis slots; otherwise only slots 1 to 6 are copied, and G
        ' to L keep the new line's defaults.
        If IsUseICD10 Then
            ServLine.IdDiagnos1 = CmDiagnosA.Value
            ServLine.IdDiagnos2 = CmDiagnosB.Value
            ServLine.IdDiagnos3 = CmDiagnosC.Value
            ServLine.IdDiagnos4 = CmDiagnosD.Value
            ServLine.IdDiagnos5 = CmDiagnosE.Value
            ServLine.IdDiagnos6 = CmDiagnosF.Value

            ServLine.IdDiagnosG = CmDiagnosG.Value
            ServLine.IdDiagnosH = CmDiagnosH.Value
            ServLine.IdDiagnosI = CmDiagnosI.Value
            ServLine.IdDiagnosJ = CmDiagnosJ.Value
            ServLine.IdDiagnosK = CmDiagnosK.Value
            ServLine.IdDiagnosL = CmDiagnosL.Value

        Else
            ServLine.IdDiagnos1 = CmDiagnos1.Value
            ServLine.IdDiagnos2 = CmDiagnos2.Value
            ServLine.IdDiagnos3 = CmDiagnos3.Value
            ServLine.IdDiagnos4 = CmDiagnos4.Value
            ServLine.IdDiagnos5 = CmDiagnos5.Value
            ServLine.IdDiagnos6 = CmDiagnos6.Value

        End If

        ' Reads at most four pointer columns. A column that is missing, DBNull or blank after
        ' trimming is skipped, and values are uppercased, so " b" counts as "B".
        Dim pointers As New List(Of String)
        For p As Integer = 1 To 4
            Dim pointerColName As String = "DIAGPTR" & p
            If rw.Row.Table.Columns.Contains(pointerColName) AndAlso
               Not IsDBNull(rw(pointerColName)) Then
                Dim ptrVal As String = rw(pointerColName).ToString().Trim().ToUpper()
                If ptrVal.Length > 0 Then
                    pointers.Add(ptrVal)
                End If
            End If
        Next

        ' Letters map to slots A through F, then G through L. For example, DIAGPTR1 = "a" and
        ' DIAGPTR2 = "C" set IsPointer1 and IsPointer3. A value outside A to L sets no pointer.
        ServLine.IsPointer1 = pointers.Contains("A")
        ServLine.IsPointer2 = pointers.Contains("B")
        ServLine.IsPointer3 = pointers.Contains("C")
        ServLine.IsPointer4 = pointers.Contains("D")
        ServLine.IsPointer5 = pointers.Contains("E")
        ServLine.IsPointer6 = pointers.Contains("F")
        ServLine.IsPointerG = pointers.Contains("G")
        ServLine.IsPointerH = pointers.Contains("H")
        ServLine.IsPointerI = pointers.Contains("I")
        ServLine.IsPointerJ = pointers.Contains("J")
        ServLine.IsPointerK = pointers.Contains("K")
        ServLine.IsPointerL = pointers.Contains("L")

        ' Only when no pointer column held any value does the line point at slot 1 by default; an
        ' unrecognised letter still counts and leaves every pointer off.
        If pointers.Count = 0 Then
            ServLine.IsPointer1 = True
        End If

        ' Each field has its own Try, so a missing column, DBNull or unconvertible value leaves
        ' only that field at its default instead of abandoning the line.
        Try : ServLine.IdProcedure = CType(rw("IDPROCCODE"), Integer) : Catch : End Try
        Try : ServLine.IdModA = CType(rw("IDMODIF1"), Integer) : Catch : End Try
        Try : ServLine.IdModB = CType(rw("IDMODIF2"), Integer) : Catch : End Try
        Try : ServLine.IdModC = CType(rw("IDMODIF3"), Integer) : Catch : End Try
        Try : ServLine.IdModD = CType(rw("IDMODIF4"), Integer) : Catch : End Try

        Try : ServLine.Units = CType(rw("UNITS"), Decimal) : Catch : End Try
        Try : ServLine.Dollars = CType(rw("CHARGE"), Decimal) : Catch : End Try

        ' Zero, negative or unread units become 1; a row with UNITS = 0 bills one unit.
        If ServLine.Units <= 0 Then ServLine.Units = 1

        ' Runs after every template field is set, so it works on the filled line.
        ApplyBillingContextToServiceLine(ServLine)

        Return ServLine
    End Function

    ''' <summary>
    ''' Applies the auto-code record with the given id to the form: visit type, optionally the
    ''' diagnoses, then one service line per stored transaction row.
    ''' </summary>
    Private Sub ApplyAutoCodes(id As Integer, dFrom As Date, dTo As Date, Optional replaceExistingLines As Boolean = True)
        Dim row As DataRow = Main.DM.AutoCodes.GetRowById(id)
        ' An unknown id returns before anything on the form is touched.
        If row Is Nothing Then
            Return

        End If

        ' The visit type moves to its second entry only when the telehealth column exists, is not
        ' null and is true; otherwise the current choice stays.
        If row.Table.Columns.Contains("ISTELEHEALTH") AndAlso
           Not IsDBNull(row("ISTELEHEALTH")) AndAlso
           CBool(row("ISTELEHEALTH")) AndAlso
           CmVisitType IsNot Nothing Then
            CmVisitType.SelectedIndex = 1
        End If

        ' When this flag is off the diagnoses are left alone, and the new lines inherit whatever
        ' diagnoses the form already shows.
        If CType(row("ISOVERWRITEPATDEF"), Boolean) Then

            If IsUseICD10 Then
                CmDiagnosA.Value = CType(row("IDDIAGNOS1"), Integer)
                CmDiagnosB.Value = CType(row("IDDIAGNOS2"), Integer)
                CmDiagnosC.Value = CType(row("IDDIAGNOS3"), Integer)
                CmDiagnosD.Value = CType(row("IDDIAGNOS4"), Integer)
                CmDiagnosE.Value = CType(row("IDDIAGNOS5"), Integer)
                CmDiagnosF.Value = CType(row("IDDIAGNOS6"), Integer)

                CmDiagnosG.Value = CType(row("IDDIAGNOSG"), Integer)
                CmDiagnosH.Value = CType(row("IDDIAGNOSH"), Integer)
                CmDiagnosI.Value = CType(row("IDDIAGNOSI"), Integer)
                CmDiagnosJ.Value = CType(row("IDDIAGNOSJ"), Integer)
                CmDiagnosK.Value = CType(row("IDDIAGNOSK"), Integer)
                CmDiagnosL.Value = CType(row("IDDIAGNOSL"), Integer)
            Else
                CmDiagnos1.Value = CType(row("IDDIAGNOS1"), Integer)
                CmDiagnos2.Value = CType(row("IDDIAGNOS2"), Integer)
                CmDiagnos3.Value = CType(row("IDDIAGNOS3"), Integer)
                CmDiagnos4.Value = CType(row("IDDIAGNOS4"), Integer)
                CmDiagnos5.Value = CType(row("IDDIAGNOS5"), Integer)
                CmDiagnos6.Value = CType(row("IDDIAGNOS6"), Integer)

            End If

        End If

        Dim dv As DataView = Main.DM.GetData("SELECT * FROM claimsautocodestransact where idclaimsautocodes = " & id.ToString)
        If dv Is Nothing Then
            Return
        End If

        ' Clearing waits until the line query has returned, so a Nothing result keeps the existing
        ' lines. With replaceExistingLines False the template lines are added after the current
        ' ones.
        If replaceExistingLines Then
            ClearServiceLines()
        End If

        For i As Integer = 0 To dv.Count - 1
            Dim rw As DataRowView = dv(i)

            ' The freshly created instance is replaced at once by the one GetOneLineAutoCode
            ' returns.
            Dim ServLine As dpServiceLine = New dpServiceLine
            ServLine = GetOneLineAutoCode(rw, dFrom, dTo)


            Dim nCtl As CtlServiceLine
            nCtl = New CtlServiceLine(ServLine)

            ' Handlers are attached before the control joins the panel.
            ConfigureServiceLineHandlers(nCtl)

            FlowLayoutPanelServices.Controls.Add(nCtl)

        Next

        ' Runs once all lines are in the panel, passing each slot's 1-based position to
        ' SetPointerX: twelve slots under ICD-10, six otherwise.
        If IsUseICD10 Then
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

        ' The total and place of service are refreshed only after every template line has been
        ' added.
        UpdateTotalCharge()
        LoadPlaceOfService()
    End Sub


    ''' <summary>
    ''' Puts the code's diagnosis id into the first lettered slot still at 0, scanning A to L, and
    ''' moves focus to the next slot. For example, with A and B filled, C gets the id and D gets
    ''' focus. When all twelve are filled the code is dropped without notice.
    ''' </summary>
    Private Sub SetICD10Code(sCode As String)

        If CmDiagnosA.Value = 0 Then
            CmDiagnosA.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosB.Focus()
            Return
        End If
        If CmDiagnosB.Value = 0 Then
            CmDiagnosB.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosC.Focus()
            Return
        End If
        If CmDiagnosC.Value = 0 Then
            CmDiagnosC.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosD.Focus()
            Return
        End If
        If CmDiagnosD.Value = 0 Then
            CmDiagnosD.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosE.Focus()
            Return
        End If
        If CmDiagnosE.Value = 0 Then
            CmDiagnosE.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosF.Focus()
            Return
        End If
        If CmDiagnosF.Value = 0 Then
            CmDiagnosF.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosG.Focus()
            Return
        End If
        If CmDiagnosG.Value = 0 Then
            CmDiagnosG.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosH.Focus()
            Return
        End If
        If CmDiagnosH.Value = 0 Then
            CmDiagnosH.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosI.Focus()
            Return
        End If
        If CmDiagnosI.Value = 0 Then
            CmDiagnosI.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosJ.Focus()
            Return
        End If
        If CmDiagnosJ.Value = 0 Then
            CmDiagnosJ.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosK.Focus()
            Return
        End If
        If CmDiagnosK.Value = 0 Then
            CmDiagnosK.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosL.Focus()
            Return
        End If
        If CmDiagnosL.Value = 0 Then
            CmDiagnosL.Value = Main.DM.Diagnos.GetIdByCode(sCode)
            Return
        End If
    End Sub

    ''' <summary>
    ''' The controls are copied to an array first, so disposal does not walk the live collection
    ''' while it changes. An empty panel gives a zero-length array and the loop does nothing.
    ''' </summary>
    Private Sub ClearServiceLines()
        ' Controls.Clear only detaches the lines, so each one is disposed as well.
        Dim oldCtls(FlowLayoutPanelServices.Controls.Count - 1) As Control
        FlowLayoutPanelServices.Controls.CopyTo(oldCtls, 0)
        FlowLayoutPanelServices.Controls.Clear()
        For Each oldCtl As Control In oldCtls
            oldCtl.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Opens the CMN form modally for the current IdClaim; Using disposes it once the dialog
    ''' closes.
    ''' </summary>
    Private Sub BtCMN_Click(sender As Object, e As EventArgs) Handles BtCMN.Click
        Using f As FrCMS484 = New FrCMS484(IdClaim)
            f.ShowDialog()
        End Using
    End Sub

End Class

Public Class ClaimAmbulance
    Public Id As Integer
    Public IdClaim As Integer
    Public Weight As Decimal
    Public Miles As Decimal
    Public IdTrnsCode As Integer
    Public IdTrnsReCode As Integer
    Public IsCert As Boolean
    Public IsXRay As Boolean
    Public IdNatCondCode As Integer
    Public IdCond1 As Integer
    Public IdCond2 As Integer
    Public IdCond3 As Integer
    Public IdCond4 As Integer
    Public IdCond5 As Integer
    Public StretcherDesc As String
    Public PatCond As String
    Public RoundTripDesc As String
    Public IdPickupAddress As Integer
    Public IdDropOffAddress As Integer
    Public IsPickUpUsePatAddr As Boolean
    Public IsDropOffUsePatAddr As Boolean
    Public IdPatient As Integer

    ''' <summary>
    ''' Strings start as empty rather than Nothing; IdClaim is not assigned here and keeps the
    ''' Integer default of zero.
    ''' </summary>
    Public Sub New()
        Id = 0
        Weight = 0
        Miles = 0
        IdTrnsCode = 0
        IdTrnsReCode = 0
        IsCert = False
        IsXRay = False
        IdNatCondCode = 0
        IdCond1 = 0
        IdCond2 = 0
        IdCond3 = 0
        IdCond4 = 0
        IdCond5 = 0
        StretcherDesc = ""
        PatCond = ""
        RoundTripDesc = ""
        IdPickupAddress = 0
        IdDropOffAddress = 0
        IsPickUpUsePatAddr = False
        IsDropOffUsePatAddr = False
        IdPatient = 0
    End Sub
End Class
