' Updates an existing claim from a drClaim by first turning every code the claim carries into a
' database id, then rewriting the claim row and the rows that hang off it. All validation runs
' before any write, and a missing required value or an unknown code stops the method with a
' SetError call and a False result. After the claim row is saved through DM.Claims, the procedure
' lines in TRANSACT, the single UBPROCS row and the single CLAIMOCCURNCOND row are each replaced
' by deleting the claim's existing rows and inserting new ones. Ids resolved during validation are
' held in locals and reused when those rows are filled. Claim and patient balances are recomputed
' only after every row is written.
Imports ExtAPI.blClaims
Imports MySql.Data.MySqlClient

Partial Public Class ZENTEVELExtAPI
    Implements ExtAPI.ZENTEVEL.IExtAPI

#Region "Claims"

    ''' <summary>
    ''' Returns True only after the claim row and its child rows are written; every False return is
    ''' preceded by a SetError call, so callers read the reason from the error state rather than
    ''' from the return value.
    ''' </summary>
    Private Function _UpdateClaim(ByVal oClaim As drClaim) As Boolean
        ' Called first, before any early return, so it runs on every call whatever the outcome.
        ClearErrors()
        ' A Nothing claim is rejected before any member is read, because every later line
        ' dereferences oClaim.
        If oClaim Is Nothing Then
            SetError(3)
            Return False
        Else
            ' Both keys must be positive, so 0 and negative values fail; Id is checked first, so a
            ' claim with Id = 0 and IdPatient = 0 reports only "Id".
            If oClaim.Id < 1 Then
                SetError(4, "Id")
                Return False
            ElseIf oClaim.IdPatient < 1 Then
                SetError(4, "IdPatient")
                Return False
            End If

            ' Holds the existing claim row fetched after validation; it is modified in place and
            ' handed back to SaveRowById.
            Dim oRow As DataRow
            ' Stays 0 when InsurCode is blank, and that 0 is what IDINSUR receives.
            Dim IdInsur As Integer = 0
            ' Ids declared without an initialiser still start at 0, as VB does for Integer, so an
            ' optional provider or hour code left blank is written to its column as 0, just like
            ' the ids set to 0 explicitly.
            Dim IdRend As Integer
            Dim IdReferr As Integer
            Dim IdOrdering As Integer
            Dim IdSuper As Integer
            Dim IdOther As Integer
            Dim IdAHour As Integer
            Dim IdDHour As Integer
            Dim IdState As Integer = 0
            Dim IdBillType As Integer = 0
            Dim IdAdmType As Integer = 0
            Dim IdPatStat As Integer = 0
            Dim IdPriorAut As Integer = 0
            Dim IdFacility As Integer = 0
            Dim IdECodeA As Integer = 0
            Dim IdECodeB As Integer = 0
            Dim IdECodeC As Integer = 0
            Dim IdDiagnos As Integer = 0
            Dim IdAdmSrc As Integer = 0
            Dim IdAdmDiag As Integer = 0
            Dim IdPatRsn1 As Integer = 0
            Dim IdPatRsn2 As Integer = 0
            Dim IdPatRsn3 As Integer = 0
            Dim IdOccurrence1 As Integer = 0
            Dim IdOccurrence2 As Integer = 0
            Dim IdOccurrence3 As Integer = 0
            Dim IdOccurrence4 As Integer = 0
            Dim IdOccurrence5 As Integer = 0
            Dim IdOccurrence6 As Integer = 0
            Dim IdOccurrence7 As Integer = 0
            Dim IdOccurrence8 As Integer = 0
            Dim IdOccurrenceSpan1 As Integer = 0
            Dim IdOccurrenceSpan2 As Integer = 0
            Dim IdOccurrenceSpan3 As Integer = 0
            Dim IdOccurrenceSpan4 As Integer = 0
            Dim IdCondition18 As Integer = 0
            Dim IdCondition19 As Integer = 0
            Dim IdCondition20 As Integer = 0
            Dim IdCondition21 As Integer = 0
            Dim IdCondition22 As Integer = 0
            Dim IdCondition23 As Integer = 0
            Dim IdCondition24 As Integer = 0
            Dim IdCondition25 As Integer = 0
            Dim IdCondition26 As Integer = 0
            Dim IdCondition27 As Integer = 0
            Dim IdCondition28 As Integer = 0

            Dim ods As DataView
            ' Insurance is optional, but when given, the code must resolve to an insurer that has
            ' an INSURDETAILS row for this patient; a code known to the system but not attached to
            ' the patient fails the same way as an unknown one.
            If oClaim.InsurCode.Trim <> "" Then
                ' The insurer id found here is the one stored in IDINSUR, and the query below
                ' checks that id together with IdPatient.
                IdInsur = DM.Insur.GetIdByCode(oClaim.InsurCode.Trim)
                ods = DM.GetData("SELECT ID from INSURDETAILS where idInsur = " & IdInsur.ToString & " AND IdPatient = " & oClaim.IdPatient.ToString)
                ' A Nothing view and an empty view both count as no match.
                If ods Is Nothing OrElse ods.Count <= 0 Then
                    SetError(4, "INSURCode")
                    Return False
                End If
            End If

            ' The rendering provider is the one required code. A blank value fails with error 4
            ' and an unknown one with E_DATANOTFOUND, so the caller can tell the two cases apart.
            If oClaim.RenderingProviderCode.Trim <> "" Then
                IdRend = DM.Phys.GetIdByCode(oClaim.RenderingProviderCode.Trim)
                If IdRend = 0 Then
                    SetError(E_DATANOTFOUND, "Rendering Provider Code Not Found")
                    Return False
                End If
            Else
                SetError(4, "RenderingProviderCode")
                Return False
            End If

            ' Referring, operating, supervising and other providers follow the same pattern: blank
            ' is allowed and leaves the id at 0, while a non-blank value must resolve through
            ' DM.Phys to a non-zero id.
            If oClaim.ReferringProviderCode.Trim <> "" Then
                IdReferr = DM.Phys.GetIdByCode(oClaim.ReferringProviderCode.Trim)
                If IdReferr = 0 Then
                    SetError(E_DATANOTFOUND, "Referring Provider Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OperatingProviderCode.Trim <> "" Then
                ' The operating provider's id is kept in IdOrdering and ends up in IDORDPROV.
                IdOrdering = DM.Phys.GetIdByCode(oClaim.OperatingProviderCode.Trim)
                If IdOrdering = 0 Then
                    SetError(E_DATANOTFOUND, "Operating Provider Code Not Found")
                    Return False
                End If
            End If

            If oClaim.SupervisingProviderCode.Trim <> "" Then
                IdSuper = DM.Phys.GetIdByCode(oClaim.SupervisingProviderCode.Trim)
                If IdSuper = 0 Then
                    SetError(E_DATANOTFOUND, "Supervising Provider Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OtherProviderCode.Trim <> "" Then
                IdOther = DM.Phys.GetIdByCode(oClaim.OtherProviderCode.Trim)
                If IdOther = 0 Then
                    SetError(E_DATANOTFOUND, "Other Provider Code Not Found")
                    Return False
                End If
            End If

            If oClaim.AdmissionHourCode.Trim <> "" Then
                ' Compares the trimmed code with the first two characters of admhr.name, escaped
                ' with MySqlHelper.EscapeString because it is spliced into the SQL text. A code
                ' "07" matches a name starting with "07", while a three-character code such as
                ' "070" can never equal a two-character prefix.
                IdAHour = DM.GetDataFieldInt("SELECT ID FROM admhr where substring(name, 1, 2) = '" & MySqlHelper.EscapeString(oClaim.AdmissionHourCode.Trim) & "'")
                If IdAHour = 0 Then
                    SetError(E_DATANOTFOUND, "Admission Hour Code Not Found")
                    Return False
                End If
            End If

            If oClaim.DischargeHourCode.Trim <> "" Then
                ' Discharge hours are looked up in the same admhr table as admission hours, with
                ' the same two-character prefix rule.
                IdDHour = DM.GetDataFieldInt("SELECT ID FROM admhr where substring(name, 1, 2) = '" & MySqlHelper.EscapeString(oClaim.DischargeHourCode.Trim) & "'")
                If IdDHour = 0 Then
                    SetError(E_DATANOTFOUND, "Discharge Hour Code Not Found")
                    Return False
                End If
            End If

            ' From here on, each lookup table has its own GetIdByCode, and every check treats a
            ' returned 0 as not found.
            If oClaim.StateCode.Trim <> "" Then
                IdState = DM.States.GetIdByCode(oClaim.StateCode.Trim)
                If IdState = 0 Then
                    SetError(E_DATANOTFOUND, "State Code Not Found")
                    Return False
                End If
            End If

            If oClaim.BillTypeCode.Trim <> "" Then
                IdBillType = DM.BillTypes.GetIdByCode(oClaim.BillTypeCode.Trim)
                If IdBillType = 0 Then
                    SetError(E_DATANOTFOUND, "Bill Type Code Not Found")
                    Return False
                End If
            End If

            If oClaim.AdmissionTypeCode.Trim <> "" Then
                IdAdmType = DM.AdmTypes.GetIdByCode(oClaim.AdmissionTypeCode.Trim)
                If IdAdmType = 0 Then
                    SetError(E_DATANOTFOUND, "Admission Type Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientStatusCode.Trim <> "" Then
                IdPatStat = DM.PatStat.GetIdByCode(oClaim.PatientStatusCode.Trim)
                If IdPatStat = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Status Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PriorAutorizationCode.Trim <> "" Then
                IdPriorAut = DM.PriorAut.GetIdByCode(oClaim.PriorAutorizationCode.Trim)
                If IdPriorAut = 0 Then
                    SetError(E_DATANOTFOUND, "Prior Authorization Code Not Found")
                    Return False
                End If
            End If

            If oClaim.FacilityCode.Trim <> "" Then
                IdFacility = DM.Facility.GetIdByCode(oClaim.FacilityCode.Trim)
                If IdFacility = 0 Then
                    SetError(E_DATANOTFOUND, "Facility Code Not Found")
                    Return False
                End If
            End If

            ' The three E-codes, the principal diagnosis, the admit DX diagnosis and the three
            ' patient reason codes all resolve through DM.Diagnos.
            If oClaim.ECodeA.Trim <> "" Then
                IdECodeA = DM.Diagnos.GetIdByCode(oClaim.ECodeA.Trim)
                If IdECodeA = 0 Then
                    SetError(E_DATANOTFOUND, "ECode (A) Not Found")
                    Return False
                End If
            End If

            If oClaim.ECodeB.Trim <> "" Then
                IdECodeB = DM.Diagnos.GetIdByCode(oClaim.ECodeB.Trim)
                If IdECodeB = 0 Then
                    SetError(E_DATANOTFOUND, "ECode (B) Not Found")
                    Return False
                End If
            End If

            If oClaim.ECodeC.Trim <> "" Then
                IdECodeC = DM.Diagnos.GetIdByCode(oClaim.ECodeC.Trim)
                If IdECodeC = 0 Then
                    SetError(E_DATANOTFOUND, "ECode (C) Not Found")
                    Return False
                End If
            End If

            If oClaim.PrincipalDiagnosCode.Trim <> "" Then
                IdDiagnos = DM.Diagnos.GetIdByCode(oClaim.PrincipalDiagnosCode.Trim)
                If IdDiagnos = 0 Then
                    SetError(E_DATANOTFOUND, "Diagnos Code Not Found")
                    Return False
                End If
            End If

            If oClaim.AdmitCode.Trim <> "" Then
                IdAdmSrc = DM.AdmCodes.GetIdByCode(oClaim.AdmitCode.Trim)
                If IdAdmSrc = 0 Then
                    SetError(E_DATANOTFOUND, "Admit Code Not Found")
                    Return False
                End If
            End If

            If oClaim.AdmitDXDiagnosCode.Trim <> "" Then
                IdAdmDiag = DM.Diagnos.GetIdByCode(oClaim.AdmitDXDiagnosCode.Trim)
                If IdAdmDiag = 0 Then
                    SetError(E_DATANOTFOUND, "Admit DX Diagnosis Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientReasonDiagnos1Code.Trim <> "" Then
                IdPatRsn1 = DM.Diagnos.GetIdByCode(oClaim.PatientReasonDiagnos1Code.Trim)
                If IdPatRsn1 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Reason Diagnosis 1 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientReasonDiagnos2Code.Trim <> "" Then
                IdPatRsn2 = DM.Diagnos.GetIdByCode(oClaim.PatientReasonDiagnos2Code.Trim)
                If IdPatRsn2 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Reason Diagnosis 2 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientReasonDiagnos3Code.Trim <> "" Then
                IdPatRsn3 = DM.Diagnos.GetIdByCode(oClaim.PatientReasonDiagnos3Code.Trim)
                If IdPatRsn3 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Reason Diagnosis 3 Code Not Found")
                    Return False
                End If
            End If

            ' Occurrence codes 1 to 8 and occurrence span codes 1 to 4 all resolve through
            ' DM.Occur; their ids are held until the CLAIMOCCURNCOND row is built near the end.
            If oClaim.OccurrenceCode1.Trim <> "" Then
                IdOccurrence1 = DM.Occur.GetIdByCode(oClaim.OccurrenceCode1.Trim)
                If IdOccurrence1 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence 1 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OccurrenceCode2.Trim <> "" Then
                IdOccurrence2 = DM.Occur.GetIdByCode(oClaim.OccurrenceCode2.Trim)
                If IdOccurrence2 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence 2 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OccurrenceCode3.Trim <> "" Then
                IdOccurrence3 = DM.Occur.GetIdByCode(oClaim.OccurrenceCode3.Trim)
                If IdOccurrence3 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence 3 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OccurrenceCode4.Trim <> "" Then
                IdOccurrence4 = DM.Occur.GetIdByCode(oClaim.OccurrenceCode4.Trim)
                If IdOccurrence4 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence 4 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OccurrenceCode5.Trim <> "" Then
                IdOccurrence5 = DM.Occur.GetIdByCode(oClaim.OccurrenceCode5.Trim)
                If IdOccurrence5 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence 5 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OccurrenceCode6.Trim <> "" Then
                IdOccurrence6 = DM.Occur.GetIdByCode(oClaim.OccurrenceCode6.Trim)
                If IdOccurrence6 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence 6 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OccurrenceCode7.Trim <> "" Then
                IdOccurrence7 = DM.Occur.GetIdByCode(oClaim.OccurrenceCode7.Trim)
                If IdOccurrence7 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence 7 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OccurrenceCode8.Trim <> "" Then
                IdOccurrence8 = DM.Occur.GetIdByCode(oClaim.OccurrenceCode8.Trim)
                If IdOccurrence8 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence 8 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OccurrenceSpanCode1.Trim <> "" Then
                IdOccurrenceSpan1 = DM.Occur.GetIdByCode(oClaim.OccurrenceSpanCode1.Trim)
                If IdOccurrenceSpan1 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence Span 1 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OccurrenceSpanCode2.Trim <> "" Then
                IdOccurrenceSpan2 = DM.Occur.GetIdByCode(oClaim.OccurrenceSpanCode2.Trim)
                If IdOccurrenceSpan2 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence Span 2 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OccurrenceSpanCode3.Trim <> "" Then
                IdOccurrenceSpan3 = DM.Occur.GetIdByCode(oClaim.OccurrenceSpanCode3.Trim)
                If IdOccurrenceSpan3 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence Span 3 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.OccurrenceSpanCode4.Trim <> "" Then
                IdOccurrenceSpan4 = DM.Occur.GetIdByCode(oClaim.OccurrenceSpanCode4.Trim)
                If IdOccurrenceSpan4 = 0 Then
                    SetError(E_DATANOTFOUND, "Occurrence Span 4 Code Not Found")
                    Return False
                End If
            End If

            ' Condition codes are numbered 18 to 28 here but are stored in slots 1 to 11 later, so
            ' code 18 lands in IDCNDCODE1 and code 27 in IDCNDCOD10.
            If oClaim.PatientConditionCode18.Trim <> "" Then
                IdCondition18 = DM.PatCond.GetIdByCode(oClaim.PatientConditionCode18.Trim)
                If IdCondition18 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Condition 18 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientConditionCode19.Trim <> "" Then
                IdCondition19 = DM.PatCond.GetIdByCode(oClaim.PatientConditionCode19.Trim)
                If IdCondition19 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Condition 19 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientConditionCode20.Trim <> "" Then
                IdCondition20 = DM.PatCond.GetIdByCode(oClaim.PatientConditionCode20.Trim)
                If IdCondition20 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Condition 20 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientConditionCode21.Trim <> "" Then
                IdCondition21 = DM.PatCond.GetIdByCode(oClaim.PatientConditionCode21.Trim)
                If IdCondition21 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Condition 21 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientConditionCode22.Trim <> "" Then
                IdCondition22 = DM.PatCond.GetIdByCode(oClaim.PatientConditionCode22.Trim)
                If IdCondition22 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Condition 22 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientConditionCode23.Trim <> "" Then
                IdCondition23 = DM.PatCond.GetIdByCode(oClaim.PatientConditionCode23.Trim)
                If IdCondition23 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Condition 23 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientConditionCode24.Trim <> "" Then
                IdCondition24 = DM.PatCond.GetIdByCode(oClaim.PatientConditionCode24.Trim)
                If IdCondition24 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Condition 24 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientConditionCode25.Trim <> "" Then
                IdCondition25 = DM.PatCond.GetIdByCode(oClaim.PatientConditionCode25.Trim)
                If IdCondition25 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Condition 25 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientConditionCode26.Trim <> "" Then
                IdCondition26 = DM.PatCond.GetIdByCode(oClaim.PatientConditionCode26.Trim)
                If IdCondition26 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Condition 26 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientConditionCode27.Trim <> "" Then
                IdCondition27 = DM.PatCond.GetIdByCode(oClaim.PatientConditionCode27.Trim)
                If IdCondition27 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Condition 27 Code Not Found")
                    Return False
                End If
            End If

            If oClaim.PatientConditionCode28.Trim <> "" Then
                IdCondition28 = DM.PatCond.GetIdByCode(oClaim.PatientConditionCode28.Trim)
                If IdCondition28 = 0 Then
                    SetError(E_DATANOTFOUND, "Patient Condition 28 Code Not Found")
                    Return False
                End If
            End If

            ' Unlike the checks above, the diagnosis list is validated in one ElseIf chain and the
            ' resolved ids are not kept. The chain stops at the first unknown code, in the order 1
            ' to 6 and then G to Q, so with codes 2 and 5 both unknown only "Diagnos (2)" is
            ' reported.
            If oClaim.Diagnos1Code.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.Diagnos1Code.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (1) Code Not Found")
                Return False

            ElseIf oClaim.Diagnos2Code.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.Diagnos2Code.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (2) Code Not Found")
                Return False

            ElseIf oClaim.Diagnos3Code.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.Diagnos3Code.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (3) Code Not Found")
                Return False

            ElseIf oClaim.Diagnos4Code.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.Diagnos4Code.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (4) Code Not Found")
                Return False

            ElseIf oClaim.Diagnos5Code.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.Diagnos5Code.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (5) Code Not Found")
                Return False

            ElseIf oClaim.Diagnos6Code.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.Diagnos6Code.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (6) Code Not Found")
                Return False

            ElseIf oClaim.DiagnosGCode.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.DiagnosGCode.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (G) Code Not Found")
                Return False

            ElseIf oClaim.DiagnosHCode.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.DiagnosHCode.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (H) Code Not Found")
                Return False

            ElseIf oClaim.DiagnosICode.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.DiagnosICode.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (I) Code Not Found")
                Return False

            ElseIf oClaim.DiagnosJCode.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.DiagnosJCode.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (J) Code Not Found")
                Return False

            ElseIf oClaim.DiagnosKCode.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.DiagnosKCode.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (K) Code Not Found")
                Return False

            ElseIf oClaim.DiagnosLCode.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.DiagnosLCode.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (L) Code Not Found")
                Return False

            ElseIf oClaim.DiagnosMCode.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.DiagnosMCode.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (M) Code Not Found")
                Return False

            ElseIf oClaim.DiagnosNCode.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.DiagnosNCode.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (N) Code Not Found")
                Return False

            ElseIf oClaim.DiagnosOCode.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.DiagnosOCode.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (O) Code Not Found")
                Return False

            ElseIf oClaim.DiagnosPCode.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.DiagnosPCode.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (P) Code Not Found")
                Return False

            ElseIf oClaim.DiagnosQCode.Trim <> "" AndAlso DM.Diagnos.GetIdByCode(oClaim.DiagnosQCode.Trim) = 0 Then
                SetError(E_DATANOTFOUND, "Diagnos (Q) Code Not Found")
                Return False
            End If

            ' No write is issued before this point, so every validation failure above leaves the
            ' stored claim unchanged; a missing claim row ends the call the same way, with error
            ' 8.
            oRow = DM.Claims.GetRowById(oClaim.Id)
            If oRow Is Nothing Then
                SetError(8)
                Return False
            End If

            ' TOTALCHARG is recomputed from the incoming lines rather than taken from the claim:
            ' lines of 100.00 and 25.50 give 125.50, and an empty ProcedureLines list gives 0.
            Dim decTotalCharg As Decimal = 0
            ' With the bound Count - 1, an empty list runs the loop zero times.
            For I As Integer = 0 To oClaim.ProcedureLines.Count - 1
                decTotalCharg += oClaim.ProcedureLines(I).UnitsCharge
            Next

            ' Every column receives the value resolved above, so a blank optional code overwrites
            ' the earlier stored value with 0.
            oRow("DOS") = oClaim.DOS
            oRow("IDPATIENT") = oClaim.IdPatient
            oRow("TOTALCHARG") = decTotalCharg
            oRow("IDFACILITY") = IdFacility
            oRow("IDINSUR") = IdInsur
            oRow("IDRENDPROV") = IdRend
            oRow("IDREFPROV") = IdReferr
            oRow("IDSVPROV") = IdSuper
            oRow("IDORDPROV") = IdOrdering
            oRow("IDOTHRPROV") = IdOther
            oRow("HOSPFROM") = oClaim.AdmissionDate
            oRow("HOSPTO") = oClaim.DischargeDate
            oRow("IDADMHR") = IdAHour
            oRow("IDDISCRGHR") = IdDHour
            oRow("IDSTATE") = IdState
            oRow("REMARKS") = oClaim.Remarks
            oRow("IDADMTYPE") = IdAdmType
            oRow("IDPATSTAT") = IdPatStat
            oRow("IDBILLTYPE") = IdBillType
            oRow("IDPRIORAUT") = IdPriorAut
            oRow("IDECODEA") = IdECodeA
            oRow("IDECODEB") = IdECodeB
            oRow("IDECODEC") = IdECodeC
            oRow("IDPRINDIAG") = IdDiagnos
            oRow("IDADMSRC") = IdAdmSrc
            ' These two codes are resolved here without a zero check, so an unrecognised value is
            ' saved as whatever GetIdByCode returns; the release-of-information code is also
            ' passed without Trim.
            oRow("IDINFOREL") = DM.UBInfoRelease.GetIdByCode(oClaim.ReleaseOfInformationCode)
            oRow("IDBENASSGN") = DM.UBBenefitsAssign.GetIdByCode(oClaim.AssignmentOfBenefitsCode.Trim)
            oRow("ISUB04") = oClaim.IsUB04
            oRow("COPAY") = oClaim.CoPay
            oRow("ISICD10") = oClaim.IsICD10Claim
            ' Copied straight from the claim, with no lookup.
            oRow("IDCLMFREQ") = oClaim.ClaimFrequencyCode

            ' n is SaveRowById's result. Any value below 1 is treated as a failed save, and the
            ' same n is then passed to the two Main calls that follow.
            Dim n As Integer = DM.Claims.SaveRowById(oRow, oClaim.Id)
            If n < 1 Then
                SetError(5)
                Return False
            End If
            ' Runs after the claim row is saved and before the lines are rewritten, and receives n
            ' rather than oClaim.Id.
            Main.UpdatePaynAdjAfterInsuranceChanged(n)

            Main.GenerateClaimId(n)

            ' Procedure lines are replaced wholesale: every existing TRANSACT row of the claim is
            ' deleted, then one new row is inserted per incoming line, so line ids from before
            ' this call do not survive.
            DM.Execute("delete from TRANSACT where IDCLAIMS=" & oClaim.Id.ToString)
            For I As Integer = 0 To oClaim.ProcedureLines.Count - 1
                ' Cleared before the insert. On success it is overwritten with the value returned
                ' for the new row, which the caller can read back from oClaim.
                oClaim.ProcedureLines(I).Id = 0

                ' Each line gets a fresh row from Main.DM.Transact, tied to the claim and the
                ' patient through IDCLAIMS and IDPATIENT.
                Dim oRowT As DataRow = Main.DM.Transact.GetNewRow()
                oRowT("IDCLAIMS") = oClaim.Id
                oRowT("IDPATIENT") = oClaim.IdPatient

                ' Diagnosis pointers are filled only for non-UB04 claims; for UB04 claims those
                ' columns keep whatever GetNewRow put in them.
                If Not oClaim.IsUB04 Then
                    ' IIf is a function, so both of its arguments are evaluated: GetIdByCode runs
                    ' for each of the twelve pointers on every line even when the flag is False,
                    ' and 0 is stored in that case.
                    oRowT("IDDIAGNOS") = IIf(oClaim.ProcedureLines(I).IsDiagnos1, DM.Diagnos.GetIdByCode(oClaim.Diagnosis1), 0)
                    oRowT("IDDIAGNOS2") = IIf(oClaim.ProcedureLines(I).IsDiagnos2, DM.Diagnos.GetIdByCode(oClaim.Diagnosis2), 0)
                    oRowT("IDDIAGNOS3") = IIf(oClaim.ProcedureLines(I).IsDiagnos3, DM.Diagnos.GetIdByCode(oClaim.Diagnosis3), 0)
                    oRowT("IDDIAGNOS4") = IIf(oClaim.ProcedureLines(I).IsDiagnos4, DM.Diagnos.GetIdByCode(oClaim.Diagnosis4), 0)
                    oRowT("IDDIAGNOS5") = IIf(oClaim.ProcedureLines(I).IsDiagnos5, DM.Diagnos.GetIdByCode(oClaim.Diagnosis5), 0)
                    oRowT("IDDIAGNOS6") = IIf(oClaim.ProcedureLines(I).IsDiagnos6, DM.Diagnos.GetIdByCode(oClaim.Diagnosis6), 0)
                    oRowT("IDDIAGNOSG") = IIf(oClaim.ProcedureLines(I).IsDiagnosG, DM.Diagnos.GetIdByCode(oClaim.DiagnosisG), 0)
                    oRowT("IDDIAGNOSH") = IIf(oClaim.ProcedureLines(I).IsDiagnosH, DM.Diagnos.GetIdByCode(oClaim.DiagnosisH), 0)
                    oRowT("IDDIAGNOSI") = IIf(oClaim.ProcedureLines(I).IsDiagnosI, DM.Diagnos.GetIdByCode(oClaim.DiagnosisI), 0)
                    oRowT("IDDIAGNOSJ") = IIf(oClaim.ProcedureLines(I).IsDiagnosJ, DM.Diagnos.GetIdByCode(oClaim.DiagnosisJ), 0)
                    oRowT("IDDIAGNOSK") = IIf(oClaim.ProcedureLines(I).IsDiagnosK, DM.Diagnos.GetIdByCode(oClaim.DiagnosisK), 0)
                    oRowT("IDDIAGNOSL") = IIf(oClaim.ProcedureLines(I).IsDiagnosL, DM.Diagnos.GetIdByCode(oClaim.DiagnosisL), 0)
                End If

                ' Service dates, units, modifiers and place of service are copied from the line as
                ' given; the modifier and service place values are already ids and are not looked
                ' up.
                oRowT("SERVFROM") = oClaim.ProcedureLines(I).ServiceFrom
                oRowT("SERVTO") = oClaim.ProcedureLines(I).ServiceTo
                oRowT("UNITSCHARG") = oClaim.ProcedureLines(I).UnitsCharge
                oRowT("UNITSDAYS") = oClaim.ProcedureLines(I).UnitsDays
                oRowT("IDMODIF1") = oClaim.ProcedureLines(I).IdModif1
                oRowT("IDMODIF2") = oClaim.ProcedureLines(I).IdModif2
                oRowT("IDMODIF3") = oClaim.ProcedureLines(I).IdModif3
                oRowT("IDMODIF4") = oClaim.ProcedureLines(I).IdModif4
                ' The procedure code is resolved per line without a zero check, unlike the
                ' claim-level codes.
                oRowT("IDPROCCODE") = DM.ProcCode.GetIdByCode(oClaim.ProcedureLines(I).ProcCode)
                oRowT("IDSERVPL") = oClaim.ProcedureLines(I).IdServicePlace
                ' Each line repeats the claim's IsUB04 flag.
                oRowT("ISUB04") = oClaim.IsUB04
                ' Saved with id 0, the same call used for every new child row in this method; the
                ' result becomes the line's Id and is then tested against 1.
                oClaim.ProcedureLines(I).Id = Main.DM.Transact.SaveRowById(oRowT, 0)
                If oClaim.ProcedureLines(I).Id < 1 Then
                    SetError(5)
                    ' On a failed line, every TRANSACT row of the claim is deleted again,
                    ' including the lines inserted earlier in this loop, while the claim row saved
                    ' above keeps its new values.
                    Main.DM.Execute("delete from TRANSACT where IDCLAIMS=" & oClaim.Id.ToString)
                    Return False
                End If
            Next

            ' This method keeps one UBPROCS row per claim: the old rows are deleted and a single
            ' new row is built from the claim.
            Main.DM.Execute("delete from UBPROCS where IDCLAIMS=" & oClaim.Id.ToString)
            Dim oRowUB As DataRow = Main.DM.UBProcs.GetNewRow()
            oRowUB("IDCLAIMS") = oClaim.Id
            ' Principal and other procedure codes resolve through DM.Diagnos and are not checked
            ' for zero; blank codes are still passed to GetIdByCode after Trim.
            oRowUB("IDPRINPROC") = DM.Diagnos.GetIdByCode(oClaim.PrincipalProcedureCode.Trim)
            oRowUB("PRINDATE") = oClaim.PrincipalProcedureDate
            oRowUB("IDOTHPROC1") = DM.Diagnos.GetIdByCode(oClaim.OtherProcedure1Code.Trim)
            oRowUB("IDOTHPROC2") = DM.Diagnos.GetIdByCode(oClaim.OtherProcedure2Code.Trim)
            oRowUB("IDOTHPROC3") = DM.Diagnos.GetIdByCode(oClaim.OtherProcedure3Code.Trim)
            oRowUB("IDOTHPROC4") = DM.Diagnos.GetIdByCode(oClaim.OtherProcedure4Code.Trim)
            oRowUB("IDOTHPROC5") = DM.Diagnos.GetIdByCode(oClaim.OtherProcedure5Code.Trim)
            oRowUB("PROC1DATE") = oClaim.OtherProcedure1Date
            oRowUB("PROC2DATE") = oClaim.OtherProcedure2Date
            oRowUB("PROC3DATE") = oClaim.OtherProcedure3Date
            oRowUB("PROC4DATE") = oClaim.OtherProcedure4Date
            oRowUB("PROC5DATE") = oClaim.OtherProcedure5Date
            ' These fields reuse ids validated earlier, so each is non-zero unless its code was
            ' blank.
            oRowUB("IDPATRSN1") = IdPatRsn1
            oRowUB("IDPATRSN2") = IdPatRsn2
            oRowUB("IDPATRSN3") = IdPatRsn3
            oRowUB("IDADMITDX") = IdAdmDiag
            ' The result of this save is not inspected, and the method continues to the occurrence
            ' row either way.
            DM.UBProcs.SaveRowById(oRowUB, 0)

            ' Occurrence and condition data are replaced the same way: the claim's rows are
            ' deleted, then one row holding every slot is inserted.
            DM.Execute("delete from CLAIMOCCURNCOND where IDCLAIMS=" & oClaim.Id.ToString)
            ' IDPATIENT is set on this row, unlike the UBPROCS row.
            Dim oRowOC As DataRow = DM.ClaimsOccurNCond.GetNewRow()
            oRowOC("IDCLAIMS") = oClaim.Id
            oRowOC("IDPATIENT") = oClaim.IdPatient
            oRowOC("IDOCRCODE1") = IdOccurrence1
            oRowOC("IDOCRCODE2") = IdOccurrence2
            oRowOC("IDOCRCODE3") = IdOccurrence3
            oRowOC("IDOCRCODE4") = IdOccurrence4
            oRowOC("IDOCRCODE5") = IdOccurrence5
            oRowOC("IDOCRCODE6") = IdOccurrence6
            oRowOC("IDOCRCODE7") = IdOccurrence7
            oRowOC("IDOCRCODE8") = IdOccurrence8
            ' Dates are copied as given, whether or not the matching code was blank.
            oRowOC("OCRDATE1") = oClaim.OccurrenceDate1
            oRowOC("OCRDATE2") = oClaim.OccurrenceDate2
            oRowOC("OCRDATE3") = oClaim.OccurrenceDate3
            oRowOC("OCRDATE4") = oClaim.OccurrenceDate4
            oRowOC("OCRDATE5") = oClaim.OccurrenceDate5
            oRowOC("OCRDATE6") = oClaim.OccurrenceDate6
            oRowOC("OCRDATE7") = oClaim.OccurrenceDate7
            oRowOC("OCRDATE8") = oClaim.OccurrenceDate8
            oRowOC("IDOCRSPAN1") = IdOccurrenceSpan1
            oRowOC("IDOCRSPAN2") = IdOccurrenceSpan2
            oRowOC("IDOCRSPAN3") = IdOccurrenceSpan3
            oRowOC("IDOCRSPAN4") = IdOccurrenceSpan4
            oRowOC("OCRSPANDF1") = oClaim.OccurrenceSpanDateFrom1
            oRowOC("OCRSPANDF2") = oClaim.OccurrenceSpanDateFrom2
            oRowOC("OCRSPANDF3") = oClaim.OccurrenceSpanDateFrom3
            oRowOC("OCRSPANDF4") = oClaim.OccurrenceSpanDateFrom4
            oRowOC("OCRSPANDT1") = oClaim.OccurrenceSpanDateTo1
            oRowOC("OCRSPANDT2") = oClaim.OccurrenceSpanDateTo2
            oRowOC("OCRSPANDT3") = oClaim.OccurrenceSpanDateTo3
            oRowOC("OCRSPANDT4") = oClaim.OccurrenceSpanDateTo4
            ' Condition ids shift by 17: IdCondition18 fills slot 1 and IdCondition28 fills
            ' IDCNDCOD11.
            oRowOC("IDCNDCODE1") = IdCondition18
            oRowOC("IDCNDCODE2") = IdCondition19
            oRowOC("IDCNDCODE3") = IdCondition20
            oRowOC("IDCNDCODE4") = IdCondition21
            oRowOC("IDCNDCODE5") = IdCondition22
            oRowOC("IDCNDCODE6") = IdCondition23
            oRowOC("IDCNDCODE7") = IdCondition24
            oRowOC("IDCNDCODE8") = IdCondition25
            oRowOC("IDCNDCODE9") = IdCondition26
            oRowOC("IDCNDCOD10") = IdCondition27
            oRowOC("IDCNDCOD11") = IdCondition28
            ' As with UBPROCS, the save result is not inspected.
            DM.ClaimsOccurNCond.SaveRowById(oRowOC, 0)

            ' Balances are recomputed last, the claim first and then the patient, so both see the
            ' new TOTALCHARG and the freshly written TRANSACT rows.
            DM.UpdateClaimBalances(oClaim.Id, oClaim.IdPatient)
            DM.UpdatePatientBalance(oClaim.IdPatient)
            ' Reaching this point means the claim row and every procedure line were saved; the
            ' UBPROCS and CLAIMOCCURNCOND saves were not checked.
            Return True
        End If
    End Function

#End Region

End Class
