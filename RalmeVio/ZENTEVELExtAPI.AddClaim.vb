' Validates an incoming claim and, when every supplied code resolves, stores it as a set of
' database rows for one patient. _AddClaim first resolves the patient, either by the given id or
' by PAN. It then turns each code on the claim into a lookup-table id, returning False with an
' error raised through SetError at the first code that is required but blank or that does not
' resolve. No row is written until all of these checks pass. It then saves the claim row, one
' TRANSACT row per procedure line, a UBProcs row and a ClaimsOccurNCond row, and recomputes
' balances. The new ids are written back into oClaim (IdPatient, Id and each procedure line's Id)
' so the caller can read them.
Imports MySql.Data.MySqlClient
Imports System.ServiceModel.Description
Imports System.Web.Services
Imports System.Net.Mail
Imports ExtAPI.ZENTEVEL
Imports System.ServiceModel
Imports System.Net.NetworkInformation
Imports System.Linq
Imports Renci.SshNet
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Net
Imports Telerik
Imports Newtonsoft.Json

Partial Public Class ZENTEVELExtAPI
    Implements IExtAPI

    ''' <summary>
    ''' Returns True only after the claim row, its procedure lines and both companion rows have been
    ''' saved. Every early Return False before the claim row is built leaves the database untouched.
    ''' After the claim row exists, the only rollback is for a failed procedure line. IsIdPatient
    ''' selects how the patient is found: True trusts oClaim.IdPatient, False looks the patient up
    ''' by oClaim.PAN and overwrites oClaim.IdPatient with the result.
    ''' </summary>
    Private Function _AddClaim(oClaim As ExtAPI.blClaims.drClaim, IsIdPatient As Boolean) As Boolean

        ' Running sum of UnitsCharge over all procedure lines. It is stored as TOTALCHARG on the
        ' claim row, so a claim with no lines gets a total of 0.
        Dim ClaimTotal As Decimal
        ClaimTotal = 0

        ' With a caller-supplied id, only a value below 1 is rejected (error 4 naming IdPatient).
        ' Whether such a patient exists is not checked here.
        If IsIdPatient = True Then
            If oClaim.IdPatient < 1 Then SetError(4, "IdPatient") : Return False
        Else
            Dim vwPat As DataView
            ' The PAN is trimmed and upper-cased and compared against the trimmed, upper-cased
            ' column, so " ab12 " matches a stored "AB12". Backslashes and single quotes are
            ' doubled before the value is placed inside the quoted SQL literal.
            vwPat = Main.DM.GetData("select ID from PATIENT1 where upper(trim(PAN)) ='" & oClaim.PAN.Trim.ToUpper.Replace("\", "\\").Replace("'", "''") & "'")
            ' A Nothing view from GetData is reported as error 7. A view with no rows is reported
            ' as data-not-found.
            If vwPat Is Nothing Then SetError(7) : Return False
            If vwPat.Count = 0 Then SetError(E_DATANOTFOUND) : Return False
            ' If several patients share the same PAN, the first row returned is taken.
            oClaim.IdPatient = vwPat(0)("ID")
            ' The view is only needed for this one id, so its table is cleared and the view
            ' released before validation continues.
            vwPat.Table.Clear()
            vwPat.Dispose()
            vwPat = Nothing
            If oClaim.IdPatient < 1 Then SetError(7, "PATIENT1.ID") : Return False
        End If

        Dim IdInsur As Integer = 0
        ' Insurance is optional. A blank code leaves IdInsur at 0, and that 0 is what gets stored
        ' and passed to _GetClaimInsuranceHistory.
        If oClaim.InsurCode.Trim.Equals("") = False Then
            IdInsur = Main.DM.Insur.GetIdByCode(oClaim.InsurCode.Trim)

            ' A supplied code is accepted only if INSURDETAILS links the resolved insurer id to
            ' this patient. An unknown code is not rejected on its own; it fails here because no
            ' row matches the id GetIdByCode returned for it.
            Dim vs As DataView = Main.DM.GetData("SELECT ID from INSURDETAILS where idInsur = " & IdInsur.ToString & " AND IdPatient = " & oClaim.IdPatient.ToString)
            If vs Is Nothing OrElse vs.Count <= 0 Then
                SetError(4, "INSURCode")
                Return False
            End If

        End If
        ' Each provider id stays 0 when its code is blank. A blank code is stored as 0 on the
        ' claim row rather than being treated as an error.
        Dim IdRendProv As Integer = 0
        Dim IdRefProv As Integer = 0
        Dim IdOrdProv As Integer = 0
        Dim IdSvProv As Integer = 0
        Dim IdOtProv As Integer = 0

        ' The rendering provider is the only provider that is required. A blank code gives error
        ' 4, and a code that GetIdByCode maps to 0 gives data-not-found. The referring, operating,
        ' supervising and other providers that follow are checked only when supplied.
        If oClaim.RenderingProviderCode.Trim.Equals("") = False Then
            IdRendProv = Main.DM.Phys.GetIdByCode(oClaim.RenderingProviderCode.Trim)
            If IdRendProv = 0 Then SetError(E_DATANOTFOUND, "Rendering Provider Code Not Found") : Return False
        Else
            SetError(4, "RenderingProviderCode") : Return False
        End If

        If oClaim.ReferringProviderCode.Trim.Equals("") = False Then
            IdRefProv = Main.DM.Phys.GetIdByCode(oClaim.ReferringProviderCode.Trim)
            If IdRefProv = 0 Then SetError(E_DATANOTFOUND, "Referring Provider Code Not Found") : Return False
        End If

        If oClaim.OperatingProviderCode.Trim.Equals("") = False Then
            ' The OperatingProviderCode result is kept in IdOrdProv, which is what ends up in the
            ' IDORDPROV column below.
            IdOrdProv = Main.DM.Phys.GetIdByCode(oClaim.OperatingProviderCode.Trim)
            If IdOrdProv = 0 Then SetError(E_DATANOTFOUND, "Operating Provider Code Not Found") : Return False
        End If

        If oClaim.SupervisingProviderCode.Trim.Equals("") = False Then
            IdSvProv = Main.DM.Phys.GetIdByCode(oClaim.SupervisingProviderCode.Trim)
            If IdSvProv = 0 Then SetError(E_DATANOTFOUND, "Supervising Provider Code Not Found") : Return False
        End If

        If oClaim.OtherProviderCode.Trim.Equals("") = False Then
            IdOtProv = Main.DM.Phys.GetIdByCode(oClaim.OtherProviderCode.Trim)
            If IdOtProv = 0 Then SetError(E_DATANOTFOUND, "Other Provider Code Not Found") : Return False
        End If

        Dim IdAdmHour As Integer = 0
        Dim IdDicrgHour As Integer = 0
        ' The admission hour code is matched against the first two characters of admhr.name, so a
        ' code "07" matches any name starting with "07". The first matching ID is taken.
        ' GetDataFieldInt yielding 0 is treated as not found.
        If oClaim.AdmissionHourCode.Trim.Equals("") = False Then
            IdAdmHour = Main.DM.GetDataFieldInt("SELECT ID FROM admhr where substring(name, 1, 2) = '" & oClaim.AdmissionHourCode.Trim.Replace("\", "\\").Replace("'", "''") & "'")
            If IdAdmHour = 0 Then SetError(E_DATANOTFOUND, "Admission Hour Code Not Found") : Return False
        End If

        If oClaim.DischargeHourCode.Trim.Equals("") = False Then
            ' Discharge hours use the same admhr table and the same two-character prefix match as
            ' admission hours.
            IdDicrgHour = Main.DM.GetDataFieldInt("SELECT ID FROM admhr where substring(name, 1, 2) = '" & oClaim.DischargeHourCode.Trim.Replace("\", "\\").Replace("'", "''") & "'")
            If IdDicrgHour = 0 Then SetError(E_DATANOTFOUND, "Discharge Hour Code Not Found") : Return False
        End If

        ' From here to the diagnosis checks, every optional code follows the same rule. A blank
        ' code leaves its id at 0. A non-blank code must map to a non-zero id, or the method stops
        ' with data-not-found and a message naming the field.
        Dim IdState As Integer = 0
        If oClaim.StateCode.Trim.Equals("") = False Then
            IdState = Main.DM.States.GetIdByCode(oClaim.StateCode.Trim)
            If IdState = 0 Then SetError(E_DATANOTFOUND, "State Code Not Found") : Return False
        End If

        Dim IdBillType As Integer = 0
        If oClaim.BillTypeCode.Trim.Equals("") = False Then
            IdBillType = Main.DM.BillTypes.GetIdByCode(oClaim.BillTypeCode.Trim)
            If IdBillType = 0 Then SetError(E_DATANOTFOUND, "Bill Type Code Not Found") : Return False
        End If

        Dim IdAdmType As Integer = 0
        If oClaim.AdmissionTypeCode.Trim.Equals("") = False Then
            IdAdmType = Main.DM.AdmTypes.GetIdByCode(oClaim.AdmissionTypeCode.Trim)
            If IdAdmType = 0 Then SetError(E_DATANOTFOUND, "Admission Type Code Not Found") : Return False
        End If

        Dim IdPatStat As Integer = 0
        If oClaim.PatientStatusCode.Trim.Equals("") = False Then
            IdPatStat = Main.DM.PatStat.GetIdByCode(oClaim.PatientStatusCode.Trim)
            If IdPatStat = 0 Then SetError(E_DATANOTFOUND, "Patient Status Code Not Found") : Return False
        End If

        Dim IdPriorAuth As Integer = 0
        If oClaim.PriorAutorizationCode.Trim.Equals("") = False Then
            IdPriorAuth = Main.DM.PriorAut.GetIdByCode(oClaim.PriorAutorizationCode.Trim)
            If IdPriorAuth = 0 Then SetError(E_DATANOTFOUND, "Prior Authorization Code Not Found") : Return False
        End If

        Dim IdFacility As Integer = 0
        If oClaim.FacilityCode.Trim.Equals("") = False Then
            IdFacility = Main.DM.Facility.GetIdByCode(oClaim.FacilityCode.Trim)
            If IdFacility = 0 Then SetError(E_DATANOTFOUND, "Facility Code Not Found") : Return False
        End If

        ' ECodeA-C, the principal diagnosis and the admit DX code all resolve through the Diagnos
        ' lookup. AdmitCode uses AdmCodes instead, and its id is stored as IDADMSRC.
        Dim ECodeA As Integer = 0
        Dim ECodeB As Integer = 0
        Dim ECodeC As Integer = 0
        Dim PrincipalCode As Integer = 0
        Dim AdmitCode As Integer = 0
        Dim AdmitDXCode As Integer = 0

        If oClaim.ECodeA.Trim.Equals("") = False Then
            ECodeA = Main.DM.Diagnos.GetIdByCode(oClaim.ECodeA.Trim)
            If ECodeA = 0 Then SetError(E_DATANOTFOUND, "ECode (A) Not Found") : Return False
        End If

        If oClaim.ECodeB.Trim.Equals("") = False Then
            ECodeB = Main.DM.Diagnos.GetIdByCode(oClaim.ECodeB.Trim)
            If ECodeB = 0 Then SetError(E_DATANOTFOUND, "ECode (B) Not Found") : Return False
        End If

        If oClaim.ECodeC.Trim.Equals("") = False Then
            ECodeC = Main.DM.Diagnos.GetIdByCode(oClaim.ECodeC.Trim)
            If ECodeC = 0 Then SetError(E_DATANOTFOUND, "ECode (C) Not Found") : Return False
        End If

        If oClaim.PrincipalDiagnosCode.Trim.Equals("") = False Then
            PrincipalCode = Main.DM.Diagnos.GetIdByCode(oClaim.PrincipalDiagnosCode.Trim)
            If PrincipalCode = 0 Then SetError(E_DATANOTFOUND, "Principal Diagnos Code Not Found") : Return False
        End If

        If oClaim.AdmitCode.Trim.Equals("") = False Then
            AdmitCode = Main.DM.AdmCodes.GetIdByCode(oClaim.AdmitCode.Trim)
            If AdmitCode = 0 Then SetError(E_DATANOTFOUND, "Admit Code Not Found") : Return False
        End If

        If oClaim.AdmitDXDiagnosCode.Trim.Equals("") = False Then
            AdmitDXCode = Main.DM.Diagnos.GetIdByCode(oClaim.AdmitDXDiagnosCode.Trim)
            If AdmitDXCode = 0 Then SetError(E_DATANOTFOUND, "Admit DX Diagnosis Code Not Found") : Return False
        End If

        ' These three ids and AdmitDXCode are not stored on the claim row. They are held until the
        ' UBProcs row is built after the procedure lines.
        Dim RCodes1 As Integer = 0
        Dim RCodes2 As Integer = 0
        Dim RCodes3 As Integer = 0

        If oClaim.PatientReasonDiagnos1Code.Trim.Equals("") = False Then
            RCodes1 = Main.DM.Diagnos.GetIdByCode(oClaim.PatientReasonDiagnos1Code.Trim)
            If RCodes1 = 0 Then SetError(E_DATANOTFOUND, "Patient Reason Diagnosis 1 Code Not Found") : Return False
        End If

        If oClaim.PatientReasonDiagnos2Code.Trim.Equals("") = False Then
            RCodes2 = Main.DM.Diagnos.GetIdByCode(oClaim.PatientReasonDiagnos2Code.Trim)
            If RCodes2 = 0 Then SetError(E_DATANOTFOUND, "Patient Reason Diagnosis 2 Code Not Found") : Return False
        End If

        If oClaim.PatientReasonDiagnos3Code.Trim.Equals("") = False Then
            RCodes3 = Main.DM.Diagnos.GetIdByCode(oClaim.PatientReasonDiagnos3Code.Trim)
            If RCodes3 = 0 Then SetError(E_DATANOTFOUND, "Patient Reason Diagnosis 3 Code Not Found") : Return False
        End If

        ' Occurrence ids are held for the ClaimsOccurNCond row, where IdOccCode1-8 become
        ' IDOCRCODE1-8.
        Dim IdOccCode1 As Integer = 0
        Dim IdOccCode2 As Integer = 0
        Dim IdOccCode3 As Integer = 0
        Dim IdOccCode4 As Integer = 0
        Dim IdOccCode5 As Integer = 0
        Dim IdOccCode6 As Integer = 0
        Dim IdOccCode7 As Integer = 0
        Dim IdOccCode8 As Integer = 0

        If oClaim.OccurrenceCode1.Trim.Equals("") = False Then
            IdOccCode1 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceCode1.Trim)
            If IdOccCode1 = 0 Then SetError(E_DATANOTFOUND, "Occurrence 1 Code Not Found") : Return False
        End If

        If oClaim.OccurrenceCode2.Trim.Equals("") = False Then
            IdOccCode2 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceCode2.Trim)
            If IdOccCode2 = 0 Then SetError(E_DATANOTFOUND, "Occurrence 2 Code Not Found") : Return False
        End If

        If oClaim.OccurrenceCode3.Trim.Equals("") = False Then
            IdOccCode3 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceCode3.Trim)
            If IdOccCode3 = 0 Then SetError(E_DATANOTFOUND, "Occurrence 3 Code Not Found") : Return False
        End If

        If oClaim.OccurrenceCode4.Trim.Equals("") = False Then
            IdOccCode4 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceCode4.Trim)
            If IdOccCode4 = 0 Then SetError(E_DATANOTFOUND, "Occurrence 4 Code Not Found") : Return False
        End If

        If oClaim.OccurrenceCode5.Trim.Equals("") = False Then
            IdOccCode5 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceCode5.Trim)
            If IdOccCode5 = 0 Then SetError(E_DATANOTFOUND, "Occurrence 5 Code Not Found") : Return False
        End If

        If oClaim.OccurrenceCode6.Trim.Equals("") = False Then
            IdOccCode6 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceCode6.Trim)
            If IdOccCode6 = 0 Then SetError(E_DATANOTFOUND, "Occurrence 6 Code Not Found") : Return False
        End If

        If oClaim.OccurrenceCode7.Trim.Equals("") = False Then
            IdOccCode7 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceCode7.Trim)
            If IdOccCode7 = 0 Then SetError(E_DATANOTFOUND, "Occurrence 7 Code Not Found") : Return False
        End If

        If oClaim.OccurrenceCode8.Trim.Equals("") = False Then
            IdOccCode8 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceCode8.Trim)
            If IdOccCode8 = 0 Then SetError(E_DATANOTFOUND, "Occurrence 8 Code Not Found") : Return False
        End If

        Dim IdOccSpanCode1 As Integer = 0
        Dim IdOccSpanCode2 As Integer = 0
        Dim IdOccSpanCode3 As Integer = 0
        Dim IdOccSpanCode4 As Integer = 0

        ' Occurrence span codes are resolved with the same Occur lookup as the occurrence codes
        ' above. Only the target column (IDOCRSPAN1-4) tells them apart.
        If oClaim.OccurrenceSpanCode1.Trim.Equals("") = False Then
            IdOccSpanCode1 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceSpanCode1.Trim)
            If IdOccSpanCode1 = 0 Then SetError(E_DATANOTFOUND, "Occurrence Span 1 Code Not Found") : Return False
        End If

        If oClaim.OccurrenceSpanCode2.Trim.Equals("") = False Then
            IdOccSpanCode2 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceSpanCode2.Trim)
            If IdOccSpanCode2 = 0 Then SetError(E_DATANOTFOUND, "Occurrence Span 2 Code Not Found") : Return False
        End If

        If oClaim.OccurrenceSpanCode3.Trim.Equals("") = False Then
            IdOccSpanCode3 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceSpanCode3.Trim)
            If IdOccSpanCode3 = 0 Then SetError(E_DATANOTFOUND, "Occurrence Span 3 Code Not Found") : Return False
        End If

        If oClaim.OccurrenceSpanCode4.Trim.Equals("") = False Then
            IdOccSpanCode4 = Main.DM.Occur.GetIdByCode(oClaim.OccurrenceSpanCode4.Trim)
            If IdOccSpanCode4 = 0 Then SetError(E_DATANOTFOUND, "Occurrence Span 4 Code Not Found") : Return False
        End If

        ' Condition codes are numbered 18 to 28 on the incoming claim but stored in positional
        ' columns. For example, PatientConditionCode18 lands in IDCNDCODE1 and
        ' PatientConditionCode28 in IDCNDCOD11.
        Dim IdPatCond18 As Integer = 0
        Dim IdPatCond19 As Integer = 0
        Dim IdPatCond20 As Integer = 0
        Dim IdPatCond21 As Integer = 0
        Dim IdPatCond22 As Integer = 0
        Dim IdPatCond23 As Integer = 0
        Dim IdPatCond24 As Integer = 0
        Dim IdPatCond25 As Integer = 0
        Dim IdPatCond26 As Integer = 0
        Dim IdPatCond27 As Integer = 0
        Dim IdPatCond28 As Integer = 0

        If oClaim.PatientConditionCode18.Trim.Equals("") = False Then
            IdPatCond18 = Main.DM.PatCond.GetIdByCode(oClaim.PatientConditionCode18.Trim)
            If IdPatCond18 = 0 Then SetError(E_DATANOTFOUND, "Patient Condition 18 Code Not Found") : Return False
        End If

        If oClaim.PatientConditionCode19.Trim.Equals("") = False Then
            IdPatCond19 = Main.DM.PatCond.GetIdByCode(oClaim.PatientConditionCode19.Trim)
            If IdPatCond19 = 0 Then SetError(E_DATANOTFOUND, "Patient Condition 19 Code Not Found") : Return False
        End If

        If oClaim.PatientConditionCode20.Trim.Equals("") = False Then
            IdPatCond20 = Main.DM.PatCond.GetIdByCode(oClaim.PatientConditionCode20.Trim)
            If IdPatCond20 = 0 Then SetError(E_DATANOTFOUND, "Patient Condition 20 Code Not Found") : Return False
        End If

        If oClaim.PatientConditionCode21.Trim.Equals("") = False Then
            IdPatCond21 = Main.DM.PatCond.GetIdByCode(oClaim.PatientConditionCode21.Trim)
            If IdPatCond21 = 0 Then SetError(E_DATANOTFOUND, "Patient Condition 21 Code Not Found") : Return False
        End If

        If oClaim.PatientConditionCode22.Trim.Equals("") = False Then
            IdPatCond22 = Main.DM.PatCond.GetIdByCode(oClaim.PatientConditionCode22.Trim)
            If IdPatCond22 = 0 Then SetError(E_DATANOTFOUND, "Patient Condition 22 Code Not Found") : Return False
        End If

        If oClaim.PatientConditionCode23.Trim.Equals("") = False Then
            IdPatCond23 = Main.DM.PatCond.GetIdByCode(oClaim.PatientConditionCode23.Trim)
            If IdPatCond23 = 0 Then SetError(E_DATANOTFOUND, "Patient Condition 23 Code Not Found") : Return False
        End If

        If oClaim.PatientConditionCode24.Trim.Equals("") = False Then
            IdPatCond24 = Main.DM.PatCond.GetIdByCode(oClaim.PatientConditionCode24.Trim)
            If IdPatCond24 = 0 Then SetError(E_DATANOTFOUND, "Patient Condition 24 Code Not Found") : Return False
        End If

        If oClaim.PatientConditionCode25.Trim.Equals("") = False Then
            IdPatCond25 = Main.DM.PatCond.GetIdByCode(oClaim.PatientConditionCode25.Trim)
            If IdPatCond25 = 0 Then SetError(E_DATANOTFOUND, "Patient Condition 25 Code Not Found") : Return False
        End If

        If oClaim.PatientConditionCode26.Trim.Equals("") = False Then
            IdPatCond26 = Main.DM.PatCond.GetIdByCode(oClaim.PatientConditionCode26.Trim)
            If IdPatCond26 = 0 Then SetError(E_DATANOTFOUND, "Patient Condition 26 Code Not Found") : Return False
        End If

        If oClaim.PatientConditionCode27.Trim.Equals("") = False Then
            IdPatCond27 = Main.DM.PatCond.GetIdByCode(oClaim.PatientConditionCode27.Trim)
            If IdPatCond27 = 0 Then SetError(E_DATANOTFOUND, "Patient Condition 27 Code Not Found") : Return False
        End If

        If oClaim.PatientConditionCode28.Trim.Equals("") = False Then
            IdPatCond28 = Main.DM.PatCond.GetIdByCode(oClaim.PatientConditionCode28.Trim)
            If IdPatCond28 = 0 Then SetError(E_DATANOTFOUND, "Patient Condition 28 Code Not Found") : Return False
        End If

        ' Only the first failing diagnosis in this ElseIf chain is reported, checked in the order
        ' 1-6 then G-Q. Later codes are not looked up once one fails. The resolved ids are not
        ' kept; the row below looks the Diagnosis properties up again.
        If oClaim.Diagnos1Code.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.Diagnos1Code.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (1) Code Not Found") : Return False
        ElseIf oClaim.Diagnos2Code.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.Diagnos2Code.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (2) Code Not Found") : Return False
        ElseIf oClaim.Diagnos3Code.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.Diagnos3Code.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (3) Code Not Found") : Return False
        ElseIf oClaim.Diagnos4Code.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.Diagnos4Code.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (4) Code Not Found") : Return False
        ElseIf oClaim.Diagnos5Code.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.Diagnos5Code.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (5) Code Not Found") : Return False
        ElseIf oClaim.Diagnos6Code.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.Diagnos6Code.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (6) Code Not Found") : Return False
        ElseIf oClaim.DiagnosGCode.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosGCode.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (G) Code Not Found") : Return False
        ElseIf oClaim.DiagnosHCode.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosHCode.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (H) Code Not Found") : Return False
        ElseIf oClaim.DiagnosICode.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosICode.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (I) Code Not Found") : Return False
        ElseIf oClaim.DiagnosJCode.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosJCode.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (J) Code Not Found") : Return False
        ElseIf oClaim.DiagnosKCode.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosKCode.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (K) Code Not Found") : Return False
        ElseIf oClaim.DiagnosLCode.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosLCode.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (L) Code Not Found") : Return False
        ElseIf oClaim.DiagnosMCode.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosMCode.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (M) Code Not Found") : Return False
        ElseIf oClaim.DiagnosNCode.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosNCode.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (N) Code Not Found") : Return False
        ElseIf oClaim.DiagnosOCode.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosOCode.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (O) Code Not Found") : Return False
        ElseIf oClaim.DiagnosPCode.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosPCode.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (P) Code Not Found") : Return False
        ElseIf oClaim.DiagnosQCode.Trim.Equals("") = False AndAlso Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosQCode.Trim) = 0 Then
            SetError(E_DATANOTFOUND, "Diagnos (Q) Code Not Found") : Return False
        End If

        ' Everything from here on writes to the database. All validation above has already passed,
        ' so the only remaining failures come from the saves themselves.
        Dim dr As DataRow = Main.DM.Claims.GetNewRow
        Dim ins As New ClaimInsurHist

        ' Example: two lines with UnitsCharge 120.50 and 79.50 give ClaimTotal = 200.00. Charges
        ' are summed as given, with no check for negative values.
        For i As Integer = 0 To oClaim.ProcedureLines.Count - 1
            ClaimTotal += oClaim.ProcedureLines(i).UnitsCharge
        Next
        ' FILEDATE is the server's local date at the time of the call, not a date taken from the
        ' incoming claim.
        dr("FILEDATE") = Date.Today
        dr("DOS") = oClaim.DOS
        dr("IDPATIENT") = oClaim.IdPatient
        dr("TOTALCHARG") = ClaimTotal
        dr("IDFACILITY") = IdFacility
        dr("IDINSUR") = IdInsur
        dr("IDRENDPROV") = IdRendProv
        dr("IDREFPROV") = IdRefProv
        dr("IDSVPROV") = IdSvProv
        dr("IDORDPROV") = IdOrdProv
        dr("IDOTHRPROV") = IdOtProv
        dr("HOSPFROM") = oClaim.AdmissionDate
        dr("HOSPTO") = oClaim.DischargeDate
        dr("IDADMHR") = IdAdmHour
        dr("IDDISCRGHR") = IdDicrgHour
        dr("IDSTATE") = IdState
        dr("REMARKS") = oClaim.Remarks
        dr("IDADMTYPE") = IdAdmType
        dr("IDPATSTAT") = IdPatStat
        dr("IDBILLTYPE") = IdBillType
        dr("IDPRIORAUT") = IdPriorAuth
        dr("IDECODEA") = ECodeA
        dr("IDECODEB") = ECodeB
        dr("IDECODEC") = ECodeC
        dr("IDPRINDIAG") = PrincipalCode
        dr("IDADMSRC") = AdmitCode
        dr("COPAY") = oClaim.CoPay
        dr("ISICD10") = oClaim.IsICD10Claim
        ' These columns read the Diagnosis1-L properties and have no not-found check. A code that
        ' does not resolve is stored as whatever GetIdByCode returns for a miss, which the checks
        ' above treat as 0.
        dr("IDDIAGNOS1") = Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis1)
        dr("IDDIAGNOS2") = Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis2)
        dr("IDDIAGNOS3") = Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis3)
        dr("IDDIAGNOS4") = Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis4)
        dr("IDDIAGNOS5") = Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis5)
        dr("IDDIAGNOS6") = Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis6)
        dr("IDDIAGNOSG") = Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisG)
        dr("IDDIAGNOSH") = Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisH)
        dr("IDDIAGNOSI") = Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisI)
        dr("IDDIAGNOSJ") = Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisJ)
        dr("IDDIAGNOSK") = Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisK)
        dr("IDDIAGNOSL") = Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisL)
        dr("IDINFOREL") = Main.DM.UBInfoRelease.GetIdByCode(oClaim.ReleaseOfInformationCode)
        ' AssignmentOfBenefitsCode is trimmed before lookup, while ReleaseOfInformationCode on the
        ' previous line is passed as is.
        dr("IDBENASSGN") = Main.DM.UBBenefitsAssign.GetIdByCode(oClaim.AssignmentOfBenefitsCode.Trim)
        dr("ISUB04") = oClaim.IsUB04
        ' The insurance history is derived from the patient, the resolved insurer (0 when no code
        ' was given) and InsurType. Its four ids fill the detail, primary, secondary and tertiary
        ' insurance columns.
        ins = _GetClaimInsuranceHistory(oClaim.IdPatient, IdInsur, oClaim.InsurType)
        dr("IDINSURDET") = ins.IdInsurDet
        dr("IDINSURPRI") = ins.IdInsurPri
        dr("IDINSURSEC") = ins.IdInsurSec
        dr("IDINSURTER") = ins.IdInsurTer
        dr("IDCLMFREQ") = oClaim.ClaimFrequencyCode

        ' SaveRowById is called with 0 as the id, and its return value is taken as the new claim's
        ' ID. Any value below 1 is treated as a failed save (error 5), and nothing else has been
        ' written at that point.
        oClaim.Id = Main.DM.Claims.SaveRowById(dr, 0)

        If oClaim.Id < 1 Then SetError(5) : Return False

        ' Both follow-up routines need the new claim id. They run before any procedure line exists
        ' for the claim, so they see the claim row alone.
        Call Main.UpdatePaynAdjAfterInsuranceChanged(oClaim.Id)

        Call Main.GenerateClaimId(oClaim.Id)

        ' Becomes True once any line's procedure code has IsNOTBILL set in PROCCODE. After that,
        ' the query is skipped for the remaining lines. Example: lines with codes A (false), B
        ' (true) and C query only A and B, and the claim is then flagged.
        Dim HasModifier14Or15 As Boolean = False

        For i As Integer = 0 To oClaim.ProcedureLines.Count - 1
            ' The line's Id is cleared first and then replaced by the TRANSACT id returned from
            ' the save below. After a successful call, each line carries its own new id.
            oClaim.ProcedureLines(i).Id = 0
            Dim dr1 As DataRow = Main.DM.Transact.GetNewRow
            dr1("IDCLAIMS") = oClaim.Id
            dr1("IDPATIENT") = oClaim.IdPatient
            ' Per-line diagnosis pointers are filled only for non-UB04 claims. A column gets the
            ' claim-level diagnosis id when the line's IsDiagnosN flag is set and that claim-level
            ' code is non-blank, and 0 otherwise. IIf evaluates both of its arguments, so the
            ' lookup runs for every line whatever the flag is; only the stored value depends on
            ' the condition.
            If oClaim.IsUB04 = False Then
                dr1("IDDIAGNOS") = IIf(oClaim.ProcedureLines(i).IsDiagnos1 AndAlso Not oClaim.Diagnosis1.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis1), 0)
                dr1("IDDIAGNOS2") = IIf(oClaim.ProcedureLines(i).IsDiagnos2 AndAlso Not oClaim.Diagnosis2.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis2), 0)
                dr1("IDDIAGNOS3") = IIf(oClaim.ProcedureLines(i).IsDiagnos3 AndAlso Not oClaim.Diagnosis3.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis3), 0)
                dr1("IDDIAGNOS4") = IIf(oClaim.ProcedureLines(i).IsDiagnos4 AndAlso Not oClaim.Diagnosis4.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis4), 0)
                dr1("IDDIAGNOS5") = IIf(oClaim.ProcedureLines(i).IsDiagnos5 AndAlso Not oClaim.Diagnosis5.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis5), 0)
                dr1("IDDIAGNOS6") = IIf(oClaim.ProcedureLines(i).IsDiagnos6 AndAlso Not oClaim.Diagnosis6.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.Diagnosis6), 0)
                dr1("IDDIAGNOSG") = IIf(oClaim.ProcedureLines(i).IsDiagnosG AndAlso Not oClaim.DiagnosisG.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisG), 0)
                dr1("IDDIAGNOSH") = IIf(oClaim.ProcedureLines(i).IsDiagnosH AndAlso Not oClaim.DiagnosisH.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisH), 0)
                dr1("IDDIAGNOSI") = IIf(oClaim.ProcedureLines(i).IsDiagnosI AndAlso Not oClaim.DiagnosisI.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisI), 0)
                dr1("IDDIAGNOSJ") = IIf(oClaim.ProcedureLines(i).IsDiagnosJ AndAlso Not oClaim.DiagnosisJ.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisJ), 0)
                dr1("IDDIAGNOSK") = IIf(oClaim.ProcedureLines(i).IsDiagnosK AndAlso Not oClaim.DiagnosisK.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisK), 0)
                dr1("IDDIAGNOSL") = IIf(oClaim.ProcedureLines(i).IsDiagnosL AndAlso Not oClaim.DiagnosisL.Trim = "", Main.DM.Diagnos.GetIdByCode(oClaim.DiagnosisL), 0)
            End If
            dr1("SERVFROM") = oClaim.ProcedureLines(i).ServiceFrom
            dr1("SERVTO") = oClaim.ProcedureLines(i).ServiceTo
            dr1("UNITSCHARG") = oClaim.ProcedureLines(i).UnitsCharge
            dr1("UNITSDAYS") = oClaim.ProcedureLines(i).UnitsDays
            dr1("IDMODIF1") = oClaim.ProcedureLines(i).IdModif1
            dr1("IDMODIF2") = oClaim.ProcedureLines(i).IdModif2
            dr1("IDMODIF3") = oClaim.ProcedureLines(i).IdModif3
            dr1("IDMODIF4") = oClaim.ProcedureLines(i).IdModif4
            ' The procedure code is looked up without a not-found check. The resulting id is also
            ' what the IsNOTBILL query below uses.
            dr1("IDPROCCODE") = Main.DM.ProcCode.GetIdByCode(oClaim.ProcedureLines(i).ProcCode)

            If Not HasModifier14Or15 Then
                ' The id is concatenated into the SQL text. What GetDataFieldBool returns when no
                ' PROCCODE row matches is decided by that method.
                HasModifier14Or15 = Main.DM.GetDataFieldBool("SELECT IsNOTBILL From PROCCODE WHERE ID = " + dr1("IDPROCCODE").ToString)
            End If

            dr1("IDSERVPL") = oClaim.ProcedureLines(i).IdServicePlace
            dr1("ISUB04") = oClaim.IsUB04

            ' Revenue and HPPS code ids are copied onto the line only for UB04 claims. For other
            ' claims these columns stay at whatever GetNewRow supplied.
            If oClaim.IsUB04 Then
                dr1("IDUBREV") = oClaim.ProcedureLines(i).IdRevenueCode
                dr1("IDUBCODE") = oClaim.ProcedureLines(i).IdHPPSCode
            End If

            oClaim.ProcedureLines(i).Id = Main.DM.Transact.SaveRowById(dr1, 0)

            ' A failed line save removes every TRANSACT row already saved for this claim and then
            ' the claim row itself, and returns False with error 5. The UBProcs and occurrence
            ' rows are written only after this loop, so none of them exist yet. Work already done
            ' by the two follow-up routines above is not undone here.
            If oClaim.ProcedureLines(i).Id < 1 Then
                SetError(5)
                Main.DM.Execute("delete from TRANSACT where IDCLAIMS=" & oClaim.Id.ToString)
                Main.DM.Execute("delete from CLAIMS where ID=" & oClaim.Id.ToString)
                Return False
            End If

        Next

        ' Runs after all lines are saved, so the flag reflects every line of the claim. Nothing
        ' here sets ISNOTBILL back to 0.
        If HasModifier14Or15 Then Main.DM.Execute("UPDATE CLAIMS SET ISNOTBILL = 1 WHERE ID = " & oClaim.Id)

        ' One UBProcs row is written per claim, whether or not the claim is UB04. The principal
        ' and other procedure codes are resolved through the Diagnos lookup, and a code that does
        ' not resolve is stored as the miss value.
        Dim dr2 As DataRow = Main.DM.UBProcs.GetNewRow

        dr2("IDCLAIMS") = oClaim.Id
        dr2("IDPRINPROC") = Main.DM.Diagnos.GetIdByCode(oClaim.PrincipalProcedureCode.Trim)
        dr2("PRINDATE") = oClaim.PrincipalProcedureDate
        dr2("IDOTHPROC1") = Main.DM.Diagnos.GetIdByCode(oClaim.OtherProcedure1Code.Trim)
        dr2("IDOTHPROC2") = Main.DM.Diagnos.GetIdByCode(oClaim.OtherProcedure2Code.Trim)
        dr2("IDOTHPROC3") = Main.DM.Diagnos.GetIdByCode(oClaim.OtherProcedure3Code.Trim)
        dr2("IDOTHPROC4") = Main.DM.Diagnos.GetIdByCode(oClaim.OtherProcedure4Code.Trim)
        dr2("IDOTHPROC5") = Main.DM.Diagnos.GetIdByCode(oClaim.OtherProcedure5Code.Trim)
        dr2("PROC1DATE") = oClaim.OtherProcedure1Date
        dr2("PROC2DATE") = oClaim.OtherProcedure2Date
        dr2("PROC3DATE") = oClaim.OtherProcedure3Date
        dr2("PROC4DATE") = oClaim.OtherProcedure4Date
        dr2("PROC5DATE") = oClaim.OtherProcedure5Date
        ' These come from the patient-reason and admit DX checks above, so each is either 0 (blank
        ' code) or a confirmed id.
        dr2("IDPATRSN1") = RCodes1
        dr2("IDPATRSN2") = RCodes2
        dr2("IDPATRSN3") = RCodes3
        dr2("IDADMITDX") = AdmitDXCode

        ' The id returned by this save is not examined. The method carries on to the occurrence
        ' row whatever the outcome.
        Main.DM.UBProcs.SaveRowById(dr2, 0)

        ' One ClaimsOccurNCond row per claim. It holds the ids validated above next to the dates
        ' copied unchanged from the claim, so a blank code still gets its date stored with id 0.
        Dim dr3 As DataRow = Main.DM.ClaimsOccurNCond.GetNewRow

        dr3("IDCLAIMS") = oClaim.Id
        dr3("IDPATIENT") = oClaim.IdPatient

        dr3("IDOCRCODE1") = IdOccCode1
        dr3("IDOCRCODE2") = IdOccCode2
        dr3("IDOCRCODE3") = IdOccCode3
        dr3("IDOCRCODE4") = IdOccCode4
        dr3("IDOCRCODE5") = IdOccCode5
        dr3("IDOCRCODE6") = IdOccCode6
        dr3("IDOCRCODE7") = IdOccCode7
        dr3("IDOCRCODE8") = IdOccCode8

        ' Each occurrence date lines up by position with the occurrence code of the same number.
        ' OCRDATE1 belongs to IDOCRCODE1, and so on.
        dr3("OCRDATE1") = oClaim.OccurrenceDate1
        dr3("OCRDATE2") = oClaim.OccurrenceDate2
        dr3("OCRDATE3") = oClaim.OccurrenceDate3
        dr3("OCRDATE4") = oClaim.OccurrenceDate4
        dr3("OCRDATE5") = oClaim.OccurrenceDate5
        dr3("OCRDATE6") = oClaim.OccurrenceDate6
        dr3("OCRDATE7") = oClaim.OccurrenceDate7
        dr3("OCRDATE8") = oClaim.OccurrenceDate8

        dr3("IDOCRSPAN1") = IdOccSpanCode1
        dr3("IDOCRSPAN2") = IdOccSpanCode2
        dr3("IDOCRSPAN3") = IdOccSpanCode3
        dr3("IDOCRSPAN4") = IdOccSpanCode4

        ' Span dates pair by position as well: OCRSPANDF1 and OCRSPANDT1 hold the from and to
        ' dates for IDOCRSPAN1. No check is made that the from date precedes the to date.
        dr3("OCRSPANDF1") = oClaim.OccurrenceSpanDateFrom1
        dr3("OCRSPANDF2") = oClaim.OccurrenceSpanDateFrom2
        dr3("OCRSPANDF3") = oClaim.OccurrenceSpanDateFrom3
        dr3("OCRSPANDF4") = oClaim.OccurrenceSpanDateFrom4
        dr3("OCRSPANDT1") = oClaim.OccurrenceSpanDateTo1
        dr3("OCRSPANDT2") = oClaim.OccurrenceSpanDateTo2
        dr3("OCRSPANDT3") = oClaim.OccurrenceSpanDateTo3
        dr3("OCRSPANDT4") = oClaim.OccurrenceSpanDateTo4

        dr3("IDCNDCODE1") = IdPatCond18
        dr3("IDCNDCODE2") = IdPatCond19
        dr3("IDCNDCODE3") = IdPatCond20
        dr3("IDCNDCODE4") = IdPatCond21
        dr3("IDCNDCODE5") = IdPatCond22
        dr3("IDCNDCODE6") = IdPatCond23
        dr3("IDCNDCODE7") = IdPatCond24
        dr3("IDCNDCODE8") = IdPatCond25
        dr3("IDCNDCODE9") = IdPatCond26
        dr3("IDCNDCOD10") = IdPatCond27
        dr3("IDCNDCOD11") = IdPatCond28

        ' As with the UBProcs row, the returned id is not examined before balances are
        ' recalculated.
        Main.DM.ClaimsOccurNCond.SaveRowById(dr3, 0)

        ' Balances are recalculated only after the claim, its lines and both companion rows are in
        ' place, so the claim's balance reflects the full set of lines. The patient balance is
        ' updated last.
        Main.DM.UpdateClaimBalances(oClaim.Id, oClaim.IdPatient)
        Main.DM.UpdatePatientBalance(oClaim.IdPatient)

        ' Reached only when the claim row and every procedure line saved with ids of 1 or more.
        ' oClaim now holds the new claim Id and each line's Id.
        Return True

    End Function

End Class
