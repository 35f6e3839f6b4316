' Finds other open claims of the same patient that the current billing edits could also be applied
' to, and gives each one a follow-up stage. GetSimilarClaimBillingTargets keeps only applyable
' changes and queries candidate claims that share the insurance, rendering provider, facility and
' UB-04 flag and have an unpaid, nonzero balance. It keeps a candidate only if it still holds
' every change's old value and has a similar billing pattern, then builds one
' SimilarModifierTarget for it. The stage comes first from claim response events and then from the
' billing and payment history in PAYNADJ, aged against electronic or paper thresholds. Smaller
' helpers map field names to labels, spot added values and collect prior authorization ids for
' usage recalculation.
Imports System.Data.SqlClient
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Public Class FrClaimEdit
    Inherits bsFormRf

#Region "GUI atributtes/variables"

#End Region

#Region "Work variables"

#End Region

#Region "Reports variables"

#End Region

#Region "Class variables"

#End Region

#Region "Form"

#End Region

#Region "Methodes"

#End Region

    ''' <summary>
    ''' Maps a change's field name, trimmed and upper-cased, to a label for the user. Several field
    ''' names can share one label: IDMODIF1 through IDMODIF4 all give "Modifier". An unknown field
    ''' or a Nothing change gives an empty string. FieldName must be set, because it is trimmed
    ''' before it is matched.
    ''' </summary>
    Private Function GetReadyToRebillCorrectionLabel(ByVal change As ClaimBillingChange) As String
        If change Is Nothing Then Return ""
        Select Case change.FieldName.Trim.ToUpper
            Case "IDPRIORAUT", "PRIORAUT.CODE"
                Return "Prior authorization"
            Case "IDREFPROV", "REFPROV.CODE"
                Return "Referral"
            Case "IDCLACON"
                Return "Claim condition"
            Case "CURRILLNES"
                Return "Current illness date"
            Case "CURILLNESSQUALIFIER"
                Return "Current illness qualifier"
            Case "FIRSTDATE"
                Return "Same/similar condition"
            Case "OTHERDATEQUALIFIER"
                Return "Same/similar qualifier"
            Case "LOCDATE"
                Return "X-ray date"
            Case "IDSTATE"
                Return "Accident state"
            Case "CASUALITYNUMBER", "BOX10D", "BOX19"
                Return "Workers' Comp detail"
            Case "CONDINDEX", "CONDITIONINDICATOR"
                Return "Claim condition"
            Case "IDPROCCODE"
                Return "Procedure code"
            Case "IDMODIF1", "IDMODIF2", "IDMODIF3", "IDMODIF4"
                Return "Modifier"
            Case "IDSERVPL"
                Return "POS"
            Case "UNITS"
                Return "Units"
            Case "AMOUNT", "CHARGE", "CHARGES"
                Return "Amount"
            Case "IDSVPROV", "IDRENDPROV", "IDRENDERINGPROV"
                Return "Rendering provider"
            Case "IDDIAGNOS", "IDDIAGNOS1", "IDDIAGNOS2", "IDDIAGNOS3", "IDDIAGNOS4", "IDDIAGNOS5", "IDDIAGNOS6",
                 "IDDIAGNOSG", "IDDIAGNOSH", "IDDIAGNOSI", "IDDIAGNOSJ", "IDDIAGNOSK", "IDDIAGNOSL"
                Return "Diagnosis"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' A change counts as added only when the old value is blank and the new one is not. For
    ''' example, OldValue "0" to NewValue "15" is added, but "" to "0" is not.
    ''' </summary>
    Private Function IsAddedBillingChange(ByVal change As ClaimBillingChange) As Boolean
        If change Is Nothing Then Return False
        Return IsBlankBillingChangeValue(change.OldValue) AndAlso Not IsBlankBillingChangeValue(change.NewValue)
    End Function

    ''' <summary>
    ''' Nothing, empty or whitespace text, the literal "0" and the zero date "0000-00-00" are all
    ''' treated as blank.
    ''' </summary>
    Private Function IsBlankBillingChangeValue(ByVal value As String) As Boolean
        If value Is Nothing Then Return True
        Dim newValue As String = value.Trim
        Return newValue.Length = 0 OrElse newValue = "0" OrElse newValue = "0000-00-00"
    End Function


    ''' <summary>
    ''' Returns an empty list when no change is applyable, when no insurance can be resolved, or
    ''' when the candidate query returns nothing.
    ''' </summary>
    Private Function GetSimilarClaimBillingTargets(ByVal changes As List(Of ClaimBillingChange)) As List(Of SimilarModifierTarget)
        Dim targets As New List(Of SimilarModifierTarget)
        Dim applyableChanges As List(Of ClaimBillingChange) = GetApplyableBillingChanges(changes)
        If applyableChanges.Count = 0 Then Return targets

        ' Uses the insurance currently selected for billing first and falls back to the claim
        ' row's IDINSURDET. A value of zero or less means no insurance, so the search stops.
        Dim sameInsurance As Integer = GetSelectedBillingInsurDetailsId()
        If sameInsurance <= 0 Then sameInsurance = GetDataRowInt(rwClaims, "IDINSURDET")
        If sameInsurance <= 0 Then Return targets

        ' Turns ISUB04 into 0 or 1, with DBNull counting as 0, so it compares against the query's
        ' IF(IFNULL(ISUB04,0),1,0), which is normalized the same way.
        Dim isMedicaid As Integer = If(Not IsDBNull(rwClaims("ISUB04")) AndAlso CBool(rwClaims("ISUB04")), 1, 0)
        Dim renderingProvider As Integer = GetDataRowInt(rwClaims, "IDRENDPROV")
        Dim facility As Integer = GetDataRowInt(rwClaims, "IDFACILITY")
        Dim sourceClaimPattern As ClaimBillingPattern = GetClaimBillingPattern(IdClaim)
        ' NULL columns compare as 0, so a candidate with no facility matches a source whose
        ' facility reads as 0. The ordering puts a missing DOS or 1899-12-30 last, then sorts by
        ' date and then by ID.
        Dim dv = Main.DM.GetData("SELECT ID, DOS, BALANCE, CLAIMSNTXT " &
                                 "FROM CLAIMS " &
                                 "WHERE ID <> " & IdClaim.ToString &
                                 " AND IDPATIENT = " & IdPatient.ToString &
                                 " AND IFNULL(IDINSURDET,0) = " & sameInsurance.ToString &
                                 " AND IFNULL(IDRENDPROV,0) = " & renderingProvider.ToString &
                                 " AND IFNULL(IDFACILITY,0) = " & facility.ToString &
                                 " AND IF(IFNULL(ISUB04,0),1,0) = " & isMedicaid.ToString &
                                 " AND IFNULL(PAID,0) = 0" &
                                 " AND IFNULL(BALANCE,0) <> 0" &
                                 " ORDER BY IF(DOS IS NULL OR DOS = '1899-12-30',1,0), DOS, ID", True)
        If dv Is Nothing Then Return targets

        ' Each candidate must first still hold every change's old value and then match the source
        ' claim's billing pattern. Failing either check skips it.
        For r As Integer = 0 To dv.Count - 1
            Dim targetClaimId As Integer = GetDataRowInt(dv(r).Row, "ID")
            If targetClaimId <= 0 Then Continue For
            If Not DoesClaimMatchBillingChanges(targetClaimId, applyableChanges) Then Continue For

            Dim targetClaimPattern As ClaimBillingPattern = GetClaimBillingPattern(targetClaimId)
            If Not IsSimilarClaimBillingPattern(sourceClaimPattern, targetClaimPattern, applyableChanges) Then Continue For

            Dim target As New SimilarModifierTarget()
            target.ClaimId = targetClaimId
            target.PatientId = IdPatient
            ' The transaction is resolved before ProcedureCode, because the procedure code is read
            ' from that transaction.
            target.TransactId = GetTargetTransactIdForBillingChanges(targetClaimId, applyableChanges)
            target.ServiceDate = GetDataRowDate(dv(r).Row, "DOS")
            target.ClaimNumber = GetDataRowString(dv(r).Row, "CLAIMSNTXT")
            ' Shows the claim id as the claim number when CLAIMSNTXT is blank.
            If target.ClaimNumber.Trim.Length = 0 Then target.ClaimNumber = targetClaimId.ToString
            target.Balance = GetDataRowDecimal(dv(r).Row, "BALANCE")
            target.Status = GetSimilarClaimWorkflowStage(targetClaimId)
            target.ProcedureCode = GetBillingTargetProcedureCode(target.TransactId)
            target.MatchReason = GetSimilarClaimMatchReason(sourceClaimPattern, targetClaimPattern)
            targets.Add(target)
        Next

        Return targets
    End Function

    ''' <summary>
    ''' The first rule that applies decides the stage: a response event marked READY_TO_REBUILD,
    ''' then an unresolved rejection, then non-billing PAYNADJ activity within 7 days, then the age
    ''' of the latest unpaid billing. A claim id of zero or less is "Pending" straight away.
    ''' </summary>
    Private Function GetSimilarClaimWorkflowStage(ByVal claimId As Integer) As String
        If claimId <= 0 Then Return "Pending"

        Try
            If ClaimResponseEventsTableExistsForGuidedBatch() Then
                ' Adds the RESOLUTIONSTATUS column if it is missing before querying it. Any error
                ' in these event checks is swallowed, and the method falls through to the PAYNADJ
                ' rules.
                EnsureGuidedClaimResponseColumn("RESOLUTIONSTATUS", "ALTER TABLE CLAIMRESPONSEEVENTS ADD COLUMN RESOLUTIONSTATUS VARCHAR(25) NULL")

                If Main.DM.GetDataFieldInt("SELECT COUNT(*) FROM CLAIMRESPONSEEVENTS WHERE IDCLAIMINTERNAL = " & claimId.ToString & " AND IFNULL(RESOLUTIONSTATUS,'') = 'READY_TO_REBUILD'") > 0 Then
                    Return "Ready to Rebill"
                End If

                If Main.DM.GetDataFieldInt("SELECT COUNT(*) FROM CLAIMRESPONSEEVENTS WHERE IDCLAIMINTERNAL = " & claimId.ToString & " AND STATUS = 'REJECTED' AND IFNULL(ISRESOLVED,0) = 0") > 0 Then
                    Return "Needs Correction"
                End If
            End If
        Catch
        End Try

        ' The rows are loaded once, ordered by date and ID, and shared by every helper below.
        Dim dv As DataView = Main.DM.GetData("SELECT ID, PNBDATE, PNBTYPE, PNBTYPE2 FROM PAYNADJ WHERE IDCLAIMS = " & claimId.ToString & " ORDER BY PNBDATE, ID", True)
        If WasSimilarClaimTouchedRecently(dv, 7) Then Return "Recently Worked"

        ' Find correct transaction to use for age dynamically:
        ' 1. Check if most recent relevant insurance (S then P) has posted payments.
        ' 2. If it has posted payments look at next most specific insurance that has not posted payments and use it.
        Dim sourceDateS = GetLatestSimilarClaimPaynAdjDate(dv, Main.CN_BILLED_2, Main.CN_SECONDARY_2)
        Dim sourceDateP = GetLatestSimilarClaimPaynAdjDate(dv, Main.CN_BILLED_2, Main.CN_PRIMARY_1)

        ' The date 1899-12-30 is used as the "no date" marker in all of these helpers.
        Dim sourceDate As DateTime = #12/30/1899#
        Dim pnbType2 As Integer = 0

        ' Secondary billing is checked first and is used only when no secondary payment has been
        ' posted; otherwise primary billing is used under the same rule. For example, if secondary
        ' was billed and paid and primary was billed and unpaid, the primary billing date is aged.
        ' Tertiary billing is not considered here.
        If sourceDateS <> #12/30/1899# AndAlso Not HasSimilarClaimPaymentForLevel(dv, Main.CN_SECONDARY_2) Then
            sourceDate = sourceDateS
            pnbType2 = Main.CN_SECONDARY_2
        ElseIf sourceDateP <> #12/30/1899# AndAlso Not HasSimilarClaimPaymentForLevel(dv, Main.CN_PRIMARY_1) Then
            sourceDate = sourceDateP
            pnbType2 = Main.CN_PRIMARY_1
        End If

        If sourceDate = #12/30/1899# OrElse pnbType2 = 0 Then Return "Pending"

        ' The thresholds are inclusive. An electronic level billed 16 days ago gives "Watch", and
        ' at 21 days it gives "Aging". A paper level at 16 days stays "Pending", at 31 days gives
        ' "Watch", and at 35 days gives "Aging".
        Dim daysOpen As Integer = CInt(DateDiff(DateInterval.Day, sourceDate, Today))
        If IsSimilarClaimElectronicBillingLevel(claimId, pnbType2) Then
            If daysOpen >= 21 Then Return "Aging"
            If daysOpen >= 15 Then Return "Watch"
        Else
            If daysOpen >= 35 Then Return "Aging"
            If daysOpen >= 31 Then Return "Watch"
        End If

        Return "Pending"
    End Function

    ''' <summary>
    ''' Scans from the newest row back. Any dated row whose PNBTYPE is not billing counts when it
    ''' falls within the given number of days. With days = 7, a row from 7 days ago counts and one
    ''' from 8 days ago does not. A future date gives a negative difference, so it also counts.
    ''' </summary>
    Private Function WasSimilarClaimTouchedRecently(ByVal dvPaynAdj As DataView, ByVal days As Integer) As Boolean
        If dvPaynAdj Is Nothing Then Return False
        For r As Integer = dvPaynAdj.Count - 1 To 0 Step -1
            If dvPaynAdj(r).Row.Table.Columns.Contains("PNBDATE") _
                    AndAlso Not IsDBNull(dvPaynAdj(r)("PNBDATE")) _
                    AndAlso CInt(dvPaynAdj(r)("PNBTYPE")) <> Main.CN_BILLED_2 Then
                Dim touchedDate As DateTime = CDate(dvPaynAdj(r)("PNBDATE"))
                If DateDiff(DateInterval.Day, touchedDate, Today) <= days Then Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' A billing level counts as electronic when the insurer in that slot has a nonzero IDMEDICARE.
    ''' The LEFT JOINs keep the claim row when a slot is empty, and IFNULL turns the empty slot into
    ''' 0. A missing claim or an unknown level returns False.
    ''' </summary>
    Private Function IsSimilarClaimElectronicBillingLevel(ByVal claimId As Integer, ByVal pnbType2 As Integer) As Boolean
        Dim rwChinsur As DataRow = Main.DM.GetDataRow("SELECT IFNULL(IPRI.IDMEDICARE,0) AS PRI_IDCH," _
                                                      & " IFNULL(ISEC.IDMEDICARE,0) AS SEC_IDCH," _
                                                      & " IFNULL(ITER.IDMEDICARE,0) AS TER_IDCH" _
                                                      & " FROM CLAIMS C" _
                                                      & " LEFT JOIN INSURDETAILS IDETPRI ON IDETPRI.ID = C.IDINSURPRI" _
                                                      & " LEFT JOIN INSUR IPRI ON IPRI.ID = IDETPRI.IDINSUR" _
                                                      & " LEFT JOIN INSURDETAILS IDETSEC ON IDETSEC.ID = C.IDINSURSEC" _
                                                      & " LEFT JOIN INSUR ISEC ON ISEC.ID = IDETSEC.IDINSUR" _
                                                      & " LEFT JOIN INSURDETAILS IDETTER ON IDETTER.ID = C.IDINSURTER" _
                                                      & " LEFT JOIN INSUR ITER ON ITER.ID = IDETTER.IDINSUR" _
                                                      & " WHERE C.ID = " & claimId.ToString)
        If rwChinsur Is Nothing Then Return False

        Select Case pnbType2
            Case Main.CN_PRIMARY_1
                Return GetDataRowInt(rwChinsur, "PRI_IDCH") > 0
            Case Main.CN_SECONDARY_2
                Return GetDataRowInt(rwChinsur, "SEC_IDCH") > 0
            Case Main.CN_TERTIARY_6
                Return GetDataRowInt(rwChinsur, "TER_IDCH") > 0
            Case Else
                Return False
        End Select
    End Function


    ''' <summary>
    ''' Returns the latest PNBDATE among rows that match both type values, or 1899-12-30 when no row
    ''' matches.
    ''' </summary>
    Private Function GetLatestSimilarClaimPaynAdjDate(ByVal dvPaynAdj As DataView, ByVal pnbType As Integer, ByVal pnbType2 As Integer) As DateTime
        Dim latestDate As DateTime = #12/30/1899#
        If dvPaynAdj Is Nothing Then Return latestDate
        For r As Integer = 0 To dvPaynAdj.Count - 1
            If dvPaynAdj(r).Row.Table.Columns.Contains("PNBDATE") _
                    AndAlso Not IsDBNull(dvPaynAdj(r)("PNBDATE")) _
                    AndAlso CInt(dvPaynAdj(r)("PNBTYPE")) = pnbType _
                    AndAlso CInt(dvPaynAdj(r)("PNBTYPE2")) = pnbType2 Then
                Dim candidateDate As DateTime = CDate(dvPaynAdj(r)("PNBDATE"))
                If latestDate = #12/30/1899# OrElse candidateDate > latestDate Then latestDate = candidateDate
            End If
        Next
        Return latestDate
    End Function

    ''' <summary>
    ''' True as soon as any row is a payment (CN_PAYMENT_1) for the given level. Dates are ignored,
    ''' so any payment ever posted at that level counts.
    ''' </summary>
    Private Function HasSimilarClaimPaymentForLevel(ByVal dvPaynAdj As DataView, ByVal pnbType2 As Integer) As Boolean
        If dvPaynAdj Is Nothing Then Return False
        For r As Integer = 0 To dvPaynAdj.Count - 1
            If CInt(dvPaynAdj(r)("PNBTYPE")) = Main.CN_PAYMENT_1 _
                    AndAlso CInt(dvPaynAdj(r)("PNBTYPE2")) = pnbType2 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Changes whose Scope is "ServiceLine" are checked against the target service line; every
    ''' other scope is checked against the claim row. Each stored value, after normalization, must
    ''' equal the change's OldValue. A field the fetched row does not contain is skipped rather than
    ''' failing the match. A missing claim row or service line rejects the claim, and an empty
    ''' change list returns True.
    ''' </summary>
    Private Function DoesClaimMatchBillingChanges(ByVal claimId As Integer, ByVal changes As List(Of ClaimBillingChange)) As Boolean
        Dim claimChanges As New List(Of ClaimBillingChange)
        Dim lineChanges As New List(Of ClaimBillingChange)
        For Each change As ClaimBillingChange In changes
            If change.Scope = "ServiceLine" Then
                lineChanges.Add(change)
            Else
                claimChanges.Add(change)
            End If
        Next

        If claimChanges.Count > 0 Then
            Dim rwClaim As DataRow = GetClaimBillingChangeRow(claimId, claimChanges)
            If rwClaim Is Nothing Then Return False
            For Each change As ClaimBillingChange In claimChanges
                If rwClaim.Table.Columns.Contains(change.FieldName) AndAlso NormalizeBillingSnapshotValue(rwClaim(change.FieldName)) <> change.OldValue Then Return False
            Next
        End If

        If lineChanges.Count > 0 Then
            Dim rwLine As DataRow = GetTargetServiceLineForBillingChanges(claimId, lineChanges)
            If rwLine Is Nothing Then Return False
            For Each change As ClaimBillingChange In lineChanges
                If rwLine.Table.Columns.Contains(change.FieldName) AndAlso NormalizeBillingSnapshotValue(rwLine(change.FieldName)) <> change.OldValue Then Return False
            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' Only the IDPRIORAUT field name counts here, compared ordinally without regard to case;
    ''' PRIORAUT.CODE does not.
    ''' </summary>
    Private Function HasPriorAuthorizationChange(ByVal changes As List(Of ClaimBillingChange)) As Boolean
        If changes Is Nothing Then Return False
        For Each change As ClaimBillingChange In changes
            If change IsNot Nothing AndAlso String.Equals(change.FieldName, "IDPRIORAUT", StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Collects both the old and the new authorization ids. This way the authorization being
    ''' released and the one being assigned both have their usage recomputed through
    ''' SavePriorAuthorization, once per distinct id.
    ''' </summary>
    Private Sub RecalculatePriorAuthorizationUsageForChanges(ByVal changes As List(Of ClaimBillingChange))
        If changes Is Nothing Then Return

        Dim authIds As New List(Of Integer)
        For Each change As ClaimBillingChange In changes
            If change Is Nothing Then Continue For
            If String.Equals(change.FieldName, "IDPRIORAUT", StringComparison.OrdinalIgnoreCase) Then
                AddPriorAuthorizationUsageId(authIds, change.OldValue)
                AddPriorAuthorizationUsageId(authIds, change.NewValue)
            End If
        Next

        For Each authId As Integer In authIds
            Main.DM.SavePriorAuthorization(authId, IdPatient)
        Next
    End Sub

    Private Sub AddPriorAuthorizationUsageId(ByVal authIds As List(Of Integer), ByVal value As String)
        Dim authId As Integer
        ' Ignores blank, non-numeric, zero or negative values. Duplicates are dropped, so a change
        ' whose old and new ids are both 12 saves id 12 only once.
        If authIds Is Nothing OrElse value Is Nothing OrElse value.Trim.Length = 0 OrElse Not Integer.TryParse(value.Trim, authId) OrElse authId <= 0 Then Return
        If Not authIds.Contains(authId) Then authIds.Add(authId)
    End Sub

    ''' <summary>
    ''' Compares the two procedure code lists position by position, so the same codes in a different
    ''' order do not match. An empty source list returns False even when the target list is also
    ''' empty.
    ''' </summary>
    Private Function HasSameProcedurePattern(ByVal sourceClaimId As Integer, ByVal targetClaimId As Integer) As Boolean
        Dim sourceProcedureCodes As List(Of Integer) = GetClaimProcedurePattern(sourceClaimId)
        Dim targetProcedureCodes As List(Of Integer) = GetClaimProcedurePattern(targetClaimId)
        If sourceProcedureCodes.Count = 0 OrElse sourceProcedureCodes.Count <> targetProcedureCodes.Count Then Return False

        For p As Integer = 0 To sourceProcedureCodes.Count - 1
            If sourceProcedureCodes(p) <> targetProcedureCodes(p) Then Return False
        Next
        Return True
    End Function

End Class
