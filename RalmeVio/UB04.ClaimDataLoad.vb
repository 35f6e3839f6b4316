' Fills every section of one claim from a claim row, two patient rows and the billed, primary,
' secondary and tertiary insurance rows, then builds one ServiceData per transaction line. Rows
' come from DM lookups and from SQL queries on TRANSACT, PAYNADJ, CLAIMSAMBULANCE and ubprocs.
' Each result becomes a Section object, created with MyParent and a name and stored in a member
' field. Order matters. The transaction query runs first because it sets IsLab, the statement
' dates and the size of aServiceData. The claim diagnosis list and the anesthesia minutes are
' worked out before the service-line loop, and Claim_CLM must exist before its minute charge is
' added to the first line. A section whose data is absent is either not assigned here or is
' created with a NoValue type.
Option Strict Off
Option Explicit On
Imports System.Globalization

Partial Public Class UB04
    Partial Public Class ClaimData


        ''' <summary>
        ''' rwClaim, rwPatient1, rwPatient2 and rwBilledInsur are indexed in several places with no
        ''' Nothing check, so they must be rows. The three detail rows may be Nothing, but the
        ''' primary carrier must resolve, because its PB33 is read without a check for the XX REF
        ''' and for every service line. typeIndex is compared with PRIMARY, SECONDARY, TERTIARY and
        ''' INDEPENDENT. It decides which payer fills the other-subscriber sections and which amount
        ''' sections are built. IsOnly1Pt is only passed on to each ServiceData.Load.
        ''' </summary>
        Public Sub Load(rwClaim As DataRow, rwPatient1 As DataRow, rwPatient2 As DataRow, typeIndex As Integer, rwBilledInsur As DataRow, rwPriDet As DataRow, rwSecDet As DataRow, rwTerDet As DataRow, IsOnly1Pt As Boolean)
            Dim rwphysRend As DataRow
            Dim rwPhysAttn As DataRow
            Dim rwPhysRef As DataRow
            Dim rwPhysSuper As DataRow
            Dim rwPhysOrder As DataRow
            Dim rwPhysOther As DataRow
            Dim rwFacility As DataRow
            Dim rwData As DataView
            Dim idx As Integer
            Dim IsLab As Boolean
            ' Both start as Nothing because later blocks test them with IsNot Nothing: the
            ' referring 2U REF, the facility secondary REF and the secondary carrier address. They
            ' stay Nothing when the matching detail row was not supplied.
            Dim rwInsuranceSecIns As DataRow = Nothing
            Dim rwInsuranceCarrPri As DataRow = Nothing
            Dim rwInsur As DataRow
            Dim IdClaim As Integer
            Dim IdPat As Integer

            ' Becomes True only if some transaction of the claim has a PROCTYPE of LAB. Together
            ' with a rendering-provider CLIAID, it decides whether the CLIA REF is written.
            IsLab = False

            ' rwClaim("ID") is an Object. With Option Strict Off it is converted to Integer at run
            ' time, and many later reads, such as calling Trim on a column value or comparing a
            ' column with a date, rely on the same late binding.
            IdClaim = rwClaim("ID")
            IdPat = rwPatient1("ID")


            Dim idPhyRef As Integer
            Dim idPhyRend As Integer
            Dim idPhySVProv As Integer
            Dim idPhyAttn As Integer
            Dim idPhyOrder As Integer
            Dim idPhyOther As Integer

            ' Each provider role has its own ID column on the claim, and each ID is resolved to a
            ' physician row below. IDRENDPROV is read again later for the 6R REF and for the
            ' rendering XX REF.
            idPhySVProv = rwClaim("IDSVPROV")
            idPhyRend = rwClaim("IDRENDPROV")
            idPhyRef = rwClaim("IDREFPROV")
            idPhyAttn = rwClaim("IDATNDPROV")
            idPhyOrder = rwClaim("IDORDPROV")
            idPhyOther = rwClaim("IDOTHRPROV")

            'ind_holder
            Dim rwInsurHolder As DataRow
            ' Stays Nothing unless the claim's IDINSURDET differs from IDINSURPRI. In that case
            ' the next statement fetches the INDEPENDENT-type insurance row of the claim, which,
            ' if found, takes over as the primary detail.
            rwInsurHolder = Nothing

            ' Independent insur
            If rwClaim("IDINSURDET") <> rwClaim("IDINSURPRI") Then rwInsurHolder = DM.GetClaimInsRowByType(rwClaim, INDEPENDENT)

            ' Carrier rows come from each detail row's IDINSUR. rwInsuranceCarrPri later feeds the
            ' PB33 of every service line, the XX REF code and RefData.
            If rwPriDet IsNot Nothing Then rwInsuranceCarrPri = DM.Insur.GetRowById(rwPriDet("IDINSUR"))  ' used
            If rwSecDet IsNot Nothing Then rwInsuranceSecIns = DM.Insur.GetRowById(rwSecDet("IDINSUR"))  ' used
            If rwTerDet IsNot Nothing Then rwInsur = DM.Insur.GetRowById(rwTerDet("IDINSUR"))

            ' change primary to independent
            If rwInsurHolder IsNot Nothing Then
                ' When an independent holder row exists, both rwPriDet and rwInsuranceCarrPri are
                ' replaced, with rwInsur carrying the new carrier row across. Every later use of
                ' the primary detail or carrier then refers to the independent insurance: the
                ' secondary-claim NM1 and SBR, RefData, the XX REF and the service-line PB33.
                rwInsur = DM.Insur.GetRowById(rwInsurHolder("IDINSUR"))
                rwPriDet = rwInsurHolder ' change primary to independent
                rwInsuranceCarrPri = rwInsur ' change primary to independent
            End If

            If rwBilledInsur IsNot Nothing Then
                ' Each flag is copied only when its column holds a value, so a DBNull keeps
                ' whatever IsPrintTaxID or IsPrintRefID held before the call.
                If TypeOf rwBilledInsur("PRNTTAXID") IsNot DBNull Then
                    IsPrintTaxID = rwBilledInsur("PRNTTAXID")
                End If
                If TypeOf rwBilledInsur("REFIDBOX23") IsNot DBNull Then
                    IsPrintRefID = rwBilledInsur("REFIDBOX23")
                End If
            End If


            DM.GetPatientDefData(IdPat)

            ' Every role is looked up through GetRowById2 with False. A role may yield Nothing,
            ' and each role's section below is built only when its row is not Nothing. A returned
            ' row whose ID is 0 still builds its section, but with a NoValue type.
            rwPhysRef = DM.Phys.GetRowById2(idPhyRef, False)
            rwphysRend = DM.Phys.GetRowById2(idPhyRend, False)
            rwPhysSuper = DM.Phys.GetRowById2(idPhySVProv, False)
            rwPhysAttn = DM.Phys.GetRowById2(idPhyAttn, False)
            rwPhysOrder = DM.Phys.GetRowById2(idPhyOrder, False)
            rwPhysOther = DM.Phys.GetRowById2(idPhyOther, False)

            If rwphysRend Is Nothing Then
                ' The message names the patient and appends GetStack output, but Load does not
                ' return here. The later uses of rwphysRend that can be skipped test it for
                ' Nothing first.
                ShowError("Invalid data in table: PATIENT2" + vbCr +
                          "Patient: " + DM.Patient.GetFullName(rwPatient1) + " have invalid IDs: " + vbCr + vbCr +
                          "Please check patient data!" + vbCr + vbCr + GetStack(), "System Error 004")
            End If

            ' rwFacility may be Nothing, and every facility section and REF below checks for that.
            ' A facility row with ID 0 gives NM1, N3 and N4 sections typed NoValue and no facility
            ' REF.
            rwFacility = DM.Facility.GetRowById2(rwClaim("IDFACILITY"))
            ' LEFT JOINs keep transactions that have no procedure, revenue or UB code. ifnull
            ' turns those missing joins into 0 or an empty string, but UBREVCODE and ISDAYS can
            ' still come back as DBNull. The ORDER BY on Transact.ID fixes the order of
            ' aServiceData, and so the order in which service lines are loaded.
            rwData = DM.GetData("select Transact.*, ifnull(PROCCODE.ISPRN1500,0) as ISPRN1500, ifnull(PROCCODE.NAME,'') as PROCCODENAME, " &
                                " ifnull(PROCCODE.TYPE,'') AS PROCTYPE, UBREVS.CODE as UBREVCODE, UBREVS.ISDAYS as ISDAYS," &
                                " ifnull(UBCODES.CODE,'') as HPPSCODE, ifnull(UBCODES.IDQUALIFIER,0) as IDQUALIFIER" &
                                " from TRANSACT LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE" &
                                " LEFT JOIN UBREVS ON UBREVS.ID = TRANSACT.IDUBREV" &
                                " LEFT JOIN ubcodes on ubcodes.id = transact.idubcode" &
                                " where TRANSACT.IDCLAIMS=" & IdClaim.ToString & " order by Transact.ID")

            ' ToTable(True, "PROCTYPE") keeps one row per distinct procedure type, so each type is
            ' tested once. The test trims and upper-cases the value, so a stored "lab " still
            ' counts as LAB.
            For Each rowCopy As DataRow In rwData.ToTable(True, "PROCTYPE").Rows
                If rowCopy("PROCTYPE").ToString.Trim.ToUpper = "LAB" Then IsLab = True
            Next

            'Claim CLM section
            Claim_CLM = New Section_CLM(MyParent, "oClaim_CLM")
            ' dAmount is the claim's stored TOTALCHARG. The service-line charges are loaded
            ' separately and are not summed into it here.
            Claim_CLM.dAmount = rwClaim("TOTALCHARG")

            If rwBilledInsur IsNot Nothing Then
                ' ISREMSLASH is read only when a billed insurance row exists; otherwise
                ' bIsRemoveSlash keeps its default.
                Claim_CLM.bIsRemoveSlash = rwBilledInsur("ISREMSLASH")
            End If

            ' MINUTCHARG is kept on Claim_CLM and is added to the first service line's charge only
            ' after all lines are loaded.
            Claim_CLM.dMinutCharg = rwClaim("MINUTCHARG")
            Claim_CLM.nMinInUnits = rwClaim("MININUNITS")

            Dim tob As String = ""
            ' Only one leading zero is dropped. A three-character result splits into a
            ' two-character TypeOfBill and a one-character frequency code: "0131" becomes "131",
            ' then "13" and "1". "0013" becomes "013", then "01" and "3". Any other length, such
            ' as "13", is used whole and leaves nClaimFreqCode unset.
            tob = DM.BillTypes.GetCodeById(rwClaim("IDBILLTYPE")).ToString.Trim
            If tob.StartsWith("0") Then tob = tob.Substring(1)
            If tob.Trim.Length = 3 Then
                Claim_CLM.TypeOfBill = tob.Substring(0, tob.Trim.Length - 1)
                Claim_CLM.nClaimFreqCode = tob.Substring(tob.Trim.Length - 1)
            Else
                Claim_CLM.TypeOfBill = tob

            End If

            Claim_CLM.cPAN = rwPatient1("PAN").Trim

            Claim_CLM.MedicalRecordNumber = rwPatient1("PATRECNUM").ToString.Trim

            Claim_CLM.bSignatureOnFile = rwPatient2("ISSIGN")

            ' Only an exact "Y" after trimming marks the assignment as accepted; "y", "N" or a
            ' blank all give False.
            If rwBilledInsur("ASSIGNMENT").Trim = "Y" Then
                Claim_CLM.bAccepted = True
            Else
                Claim_CLM.bAccepted = False
            End If

            Claim_CLM.nConditionReleated = rwClaim("IDCLACON")

            ' For a billed insurance of the Medicaid PB33 type, a date of service at least 90
            ' whole days before today sets delay code 11. A DOS 100 days back gives dayss.Days =
            ' 100, so the code is set. A DOS 89 days back leaves nDelayCode untouched.
            If rwBilledInsur("PB33") = DM.InsTypePB33.IdMedicaid Then
                Dim DOS As Date = rwClaim("DOS")
                Dim Today As Date = Date.Today
                Dim dayss As TimeSpan = Today.Subtract(DOS)
                If dayss.Days >= 90 Then
                    Claim_CLM.nDelayCode = 11
                End If

            End If

            ' IDSTATE is read through rwInt. A positive ID is turned into the trimmed state CODE,
            ' and 0 or a negative ID gives an empty state.
            If rwInt(rwClaim, "IDSTATE") > 0 Then
                Claim_CLM.cState = rwStr(DM.States.GetRowById2(rwClaim("IDSTATE")), "CODE").Trim
            Else
                Claim_CLM.cState = ""
            End If

            Claim_CLM.nClaimNumber = 0

            ' The claim-ID settings come from the billed insurance (ISUSECHAR, STARTCHAR) and from
            ' the claim's CLAIMSNTXT text. The same flag and start character are read again below
            ' for the 6R REF.
            Claim_CLM.IsClaimId = rwBilledInsur("ISUSECHAR")
            Claim_CLM.cStartChar = rwBilledInsur("STARTCHAR").ToString.Trim
            Claim_CLM.sClaimId = rwClaim("CLAIMSNTXT").ToString.Trim

            Claim_CLM.rwBilledInsur = rwBilledInsur

            'discharge hour
            If rwClaim("IDDISCRGHR") > 0 Then
                ' The discharge-hour NAME is trimmed, and the text after its first two characters
                ' is assigned to dDate by a late-bound conversion. A NAME shorter than two
                ' characters throws here.
                oDischargeTime_DTP = New Section_DTP(MyParent, "oDischargeTime_DTP")
                oDischargeTime_DTP.nType = DTP_Type.Discharge
                oDischargeTime_DTP.dDate = DM.AdmHR.GetNameById(rwClaim("IDDISCRGHR")).ToString.Trim.Substring(2)
            End If

            If rwData IsNot Nothing AndAlso rwData.Count > 0 Then
                ' The statement period runs from the earliest SERVFROM of the claim's
                ' transactions. The rwData.Count guard means the MIN and MAX always see at least
                ' one row, so DOSMIN is not DBNull.
                Dim rwMM As DataRow = DM.GetDataRow("SELECT MAX(SERVFROM) AS DOSMAX, MIN(SERVFROM) AS DOSMIN FROM TRANSACT WHERE IDCLAIMS = " + IdClaim.ToString)
                If rwMM IsNot Nothing Then
                    oStatementDates_DTP = New Section_DTP(MyParent, "oStatementDates_DTP")
                    oStatementDates_DTP.nType = DTP_Type.StatmentDate
                    oStatementDates_DTP.dDate = rwMM("DOSMIN")
                    ' #12/30/1899# is the value this code treats as "no date", here and in every
                    ' other date test. With service lines on days 3, 5 and 9 and no HOSPTO, the
                    ' period is day 3 to day 9; with HOSPTO set, it ends on HOSPTO instead.
                    If rwClaim("HOSPTO") <> #12/30/1899# Then
                        oStatementDates_DTP.dDate2 = rwClaim("HOSPTO")
                    Else
                        oStatementDates_DTP.dDate2 = rwMM("DOSMAX")
                    End If
                End If
            End If

            If rwClaim("HOSPFROM") <> #12/30/1899# Then
                ' The admission DTP exists only when HOSPFROM is set. An IDADMHR that resolves to
                ' a row adds an hour and flags IsTimeSet; otherwise the date keeps whatever time
                ' HOSPFROM carried.
                oDateHospFrom_DTP = New Section_DTP(MyParent, "oDateHospFrom_DTP")
                oDateHospFrom_DTP.nType = DTP_Type.Admission
                oDateHospFrom_DTP.dDate = rwClaim("HOSPFROM")
                If rwClaim("IDADMHR") > 0 Then
                    Dim rwHr As DataRow = DM.AdmHR.GetRowById(rwClaim("IDADMHR"))
                    If rwHr IsNot Nothing Then
                        ' The hour is the first two characters of the AdmHR NAME, converted
                        ' late-bound to Integer. A name starting with "07" gives 07:00:00. A name
                        ' whose first two characters are not a number throws, and one longer than
                        ' two digits is cut off.
                        Dim hr As Integer = rwHr("NAME").ToString.Trim.Substring(0, 2)
                        oDateHospFrom_DTP.dDate = New Date(oDateHospFrom_DTP.dDate.Year, oDateHospFrom_DTP.dDate.Month, oDateHospFrom_DTP.dDate.Day, hr, 0, 0)
                        oDateHospFrom_DTP.IsTimeSet = True
                    End If

                End If

            End If

            If rwClaim("HOSPTO") <> #12/30/1899# Then
                ' The discharge DTP mirrors the admission one, using HOSPTO and IDDISCRGHR. It is
                ' separate from oDischargeTime_DTP, which is built from the same IDDISCRGHR above.
                oDateHospTo_DTP = New Section_DTP(MyParent, "oDateHospTo_DTP")
                oDateHospTo_DTP.nType = DTP_Type.Discharge
                oDateHospTo_DTP.dDate = rwClaim("HOSPTO")
                If rwClaim("IDDISCRGHR") > 0 Then
                    Dim rwHr As DataRow = DM.AdmHR.GetRowById(rwClaim("IDDISCRGHR"))
                    If rwHr IsNot Nothing Then
                        Dim hr As Integer = rwHr("NAME").ToString.Trim.Substring(0, 2)
                        oDateHospTo_DTP.dDate = New Date(oDateHospTo_DTP.dDate.Year, oDateHospTo_DTP.dDate.Month, oDateHospTo_DTP.dDate.Day, hr, 0, 0)
                        oDateHospTo_DTP.IsTimeSet = True
                    End If
                End If

            End If


            ' The CL1 section is always created. Its three codes come from code lookups by claim
            ' ID columns, and each result is trimmed directly, so each lookup must return a
            ' string.
            oClaimCodes_CL1 = New Section_CL1(MyParent, "oClaimCodes_CL1")

            oClaimCodes_CL1.AdmissionType = DM.AdmTypes.GetCodeById(rwClaim("IDADMTYPE")).Trim

            oClaimCodes_CL1.AdmissionSource = DM.AdmCodes.GetCodeById(rwClaim("IDADMSRC")).Trim

            oClaimCodes_CL1.PatientStatus = DM.PatStat.GetCodeById(rwClaim("IdPatStat")).Trim

            ' A non-blank DCNPRI becomes a REF with the Replacement_F8 type. The claim-frequency
            ' reference below can create a second REF of the same type in a different field.
            If rwClaim("DCNPRI").ToString.Trim.Length > 0 Then
                oClaimControlNumber_REF = New Section_REF(MyParent, "oClaimControlNumber_REF")
                oClaimControlNumber_REF.nType = REF_Type.Replacement_F8
                oClaimControlNumber_REF.cCode = rwClaim("DCNPRI").ToString.Trim
            End If

            ' The DBNull test comes first and AndAlso short-circuits, so the date comparison is
            ' never made on a DBNull value. The same pattern guards ACUTEMAN, LASTSEEN and
            ' CURRILLNES.
            If Not TypeOf rwClaim("LOCDATE") Is DBNull AndAlso rwClaim("LOCDATE") <> #12/30/1899# Then
                oDateAccident_DTP = New Section_DTP(MyParent, "oDateAccident_DTP")
                oDateAccident_DTP.nType = DTP_Type.LocDate
                oDateAccident_DTP.dDate = rwClaim("LOCDATE")
            End If

            If Not TypeOf rwClaim("ACUTEMAN") Is DBNull AndAlso rwClaim("ACUTEMAN") <> #12/30/1899# Then
                oDateAcuteMan_DTP = New Section_DTP(MyParent, "oDateAcuteMan_DTP")
                oDateAcuteMan_DTP.nType = DTP_Type.DateAcuteMan
                oDateAcuteMan_DTP.dDate = rwClaim("ACUTEMAN")
            End If

            If Not TypeOf rwClaim("LASTSEEN") Is DBNull AndAlso rwClaim("LASTSEEN") <> #12/30/1899# Then
                oDateLastSeen_DTP = New Section_DTP(MyParent, "oDateLastSeen_DTP")
                oDateLastSeen_DTP.nType = DTP_Type.DateLastSeen
                oDateLastSeen_DTP.dDate = rwClaim("LASTSEEN")
            End If

            If Not TypeOf rwClaim("CURRILLNES") Is DBNull AndAlso rwClaim("CURRILLNES") <> #12/30/1899# Then
                oDateCurIllness_DTP = New Section_DTP(MyParent, "oDateCurIllness_DTP")
                oDateCurIllness_DTP.nType = DTP_Type.DateCurIllness
                oDateCurIllness_DTP.dDate = rwClaim("CURRILLNES")
            End If


            ' A positive CONDINDEX creates the CR2 section. Each C_ID_Spinal_Manipulation constant
            ' maps to its letter, and a value matching none of the seven leaves NatureOfCondition
            ' at its default while ISXRAYS is still copied.
            If rwClaim("CONDINDEX") > 0 Then
                oSpinalManipulationService_CR2 = New Section_CR2(MyParent, "oSpinalManipulationService_CR2")
                Select Case rwClaim("CONDINDEX")
                    Case C_ID_Spinal_Manipulation_A_1
                        oSpinalManipulationService_CR2.NatureOfCondition = "A"
                    Case C_ID_Spinal_Manipulation_C_2
                        oSpinalManipulationService_CR2.NatureOfCondition = "C"
                    Case C_ID_Spinal_Manipulation_D_3
                        oSpinalManipulationService_CR2.NatureOfCondition = "D"
                    Case C_ID_Spinal_Manipulation_E_4
                        oSpinalManipulationService_CR2.NatureOfCondition = "E"
                    Case C_ID_Spinal_Manipulation_F_5
                        oSpinalManipulationService_CR2.NatureOfCondition = "F"
                    Case C_ID_Spinal_Manipulation_G_6
                        oSpinalManipulationService_CR2.NatureOfCondition = "G"
                    Case C_ID_Spinal_Manipulation_M_7
                        oSpinalManipulationService_CR2.NatureOfCondition = "M"
                End Select

                oSpinalManipulationService_CR2.IsXRay = rwClaim("ISXRAYS")
            End If

            If typeIndex = SECONDARY Then
                ' On a SECONDARY claim the DTP is always created, but nType and dDate are set only
                ' when a latest PAYNADJ date exists for the listed type filters.
                oDatePrimaryPaid_DTP = New Section_DTP(MyParent, "oDatePrimaryPaid_DTP")
                Dim rwAmt As DataView
                rwAmt = DM.GetData("select max(pnbdate) as PAYDATE from PAYNADJ where PNBTYPE=1 and PNBTYPE2=1 and IDCLAIMS = " & IdClaim.ToString)
                ' MAX over no matching rows still returns one row whose PAYDATE is NULL, hence the
                ' DBNull test on top of the row count.
                If rwAmt.Table.Rows.Count = 1 AndAlso TypeOf rwAmt.Table.Rows(0)("PAYDATE") IsNot DBNull Then
                    oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                    oDatePrimaryPaid_DTP.dDate = rwAmt.Table.Rows(0)("PAYDATE")
                End If
            End If

            ' The prior-authorization code is looked up by IDPRIORAUT. Only a non-blank result,
            ' trimmed, becomes a G1 REF.
            Dim PrAut As String = DM.PriorAut.GetCodeById(rwClaim("IDPRIORAUT"))
            If PrAut.Trim.Length > 0 Then
                oPriorAut_REF = New Section_REF(MyParent, "oPriorAut_REF")
                oPriorAut_REF.nType = REF_Type.PriorAuthorization_G1
                oPriorAut_REF.cCode = PrAut.Trim
            End If


            ' Only a replacement or void frequency with a non-blank CLMFREQREF produces the
            ' original-reference REF. Both comparisons are evaluated because Or does not
            ' short-circuit.
            If rwClaim("IDCLMFREQ") = C_ID_CLAIM_FREQ_REPLACEMENT_7 Or
               rwClaim("IDCLMFREQ") = C_ID_CLAIM_FREQ_VOID_8 Then
                If rwClaim("CLMFREQREF").ToString.Trim <> "" Then
                    oOriginalRefNumber_REF = New Section_REF(MyParent, "oOriginalRefNumber_REF")
                    oOriginalRefNumber_REF.nType = REF_Type.Replacement_F8
                    oOriginalRefNumber_REF.cCode = rwClaim("CLMFREQREF").ToString.Trim
                End If
            End If


            ' The CLIA REF needs a rendering provider with a non-blank CLIAID and at least one LAB
            ' transaction. Its text is written directly in X12 form: "REF*X4*" plus the ID, ending
            ' with "~".
            If rwphysRend IsNot Nothing AndAlso rwphysRend("CLIAID").ToString.Trim <> "" And IsLab Then
                CliaId = New Section(MyParent, "oCliaId")
                CliaId.Value.Add("REF*X4*" + rwphysRend("CLIAID").ToString.Trim + "~")
            End If

            ' Stays 0 unless both ANESFROM and ANESTO parse as 24-hour "HH:mm" times. This value
            ' is passed to every service line.
            Dim MinutesAnsthesia As Integer = 0

            Dim ci As CultureInfo = CultureInfo.CurrentCulture
            Dim AnesFrom As Date
            Dim AnesTo As Date

            If rwClaim("ANESFROM").Trim <> "" Then
                Try
                    ' ParseExact needs exactly the "HH:mm" pattern. A blank or malformed value
                    ' falls into the catch and is set to the no-date value, which makes the test
                    ' below skip the calculation.
                    AnesFrom = Date.ParseExact(rwClaim("ANESFROM"), "HH:mm", ci)
                Catch ex As Exception
                    AnesFrom = #12/30/1899#
                End Try
                Try
                    AnesTo = Date.ParseExact(rwClaim("ANESTO"), "HH:mm", ci)
                Catch ex As Exception
                    AnesTo = #12/30/1899#
                End Try
                If AnesFrom <> #12/30/1899# And AnesTo <> #12/30/1899# Then
                    Dim d3 As TimeSpan = AnesTo.Subtract(AnesFrom)
                    ' A negative span means the end time is past midnight, so one day is added.
                    ' From 23:30 to 00:45 gives -22:45, and adding 24:00 yields 75 minutes.
                    If d3.Ticks < 0 Then
                        d3 = d3.Add(New TimeSpan(1, 0, 0, 0))
                    End If
                    ' TotalMinutes is a Double, converted late-bound to Integer. Times parsed to
                    ' whole minutes give an exact count.
                    MinutesAnsthesia = d3.TotalMinutes
                End If
            End If

            ' A non-blank BOX19 is written directly as an "NTE*ADD*" segment text ending in "~".
            If rwClaim("BOX19").ToString.Trim <> "" Then
                PatDefBox19 = New Section(MyParent, "PatDefBox19")
                PatDefBox19.Value.Add("NTE*ADD*" + rwClaim("BOX19").ToString.Trim + "~")
            End If

            ' A CLAIMSAMBULANCE row for the claim triggers the whole ambulance group: CR1, the
            ' chiropractic CR2, CRC, and the pickup and drop-off NM1/N3/N4 sections. Without such
            ' a row none of them is assigned here.
            Dim rw As DataRow = DM.GetDataRow("SELECT * FROM CLAIMSAMBULANCE WHERE IDCLAIMS = " + IdClaim.ToString)
            If rw IsNot Nothing Then
                oAmbulanceCertification_CR1 = New Section_CR1(MyParent, "oAmbulanceCertification_CR1")
                oAmbulanceCertification_CR1.Weight = rw("WEIGHT")
                If rw("IDTRNSCODE") > 0 Then
                    ' Each code ID is a 1-based position in a freshly created code list, and 0
                    ' means none. IDTRNSCODE 3 reads element index 2. An ID past the end of the
                    ' list throws.
                    oAmbulanceCertification_CR1.TransportCode = (New arTrnsCodes)(rw("IDTRNSCODE") - 1).Code
                End If
                If rw("IDTRNSRSN") > 0 Then
                    oAmbulanceCertification_CR1.TransportCodeReason = (New arTrnsReCodes)(rw("IDTRNSRSN") - 1).Code
                End If
                oAmbulanceCertification_CR1.Miles = rw("MILES")
                oAmbulanceCertification_CR1.RoundTripDesc = rw("ROUNDDESC").ToString.Trim
                oAmbulanceCertification_CR1.StretcherDesc = rw("STRETDESC").ToString.Trim
                If rwphysRend IsNot Nothing Then oAmbulanceCertification_CR1.IsCompany = rwphysRend("ISCOMPANY")

                ' This chiropractic CR2 is filled from the ambulance row and is separate from
                ' oSpinalManipulationService_CR2, which is filled from CONDINDEX.
                oChiropracticCertification_CR2 = New Section_CR2(MyParent, "oChiropracticCertification_CR2")
                If rw("IDNATCOND") > 0 Then
                    oChiropracticCertification_CR2.NatureOfCondition = (New arNatCondCodes)(rw("IDNATCOND") - 1).Code
                End If
                oChiropracticCertification_CR2.PatientCondition = rw("PATCOND").ToString.Trim
                oChiropracticCertification_CR2.IsXRay = rw("ISXRAY")

                'section CRC
                oConditionsIndicator_CRC = New Section_CRC(MyParent, "oConditionsIndicator_CRC")
                oConditionsIndicator_CRC.IsCertification = rw("ISCERT")
                ' Each of the five condition IDs follows the same 1-based rule as the transport
                ' codes. A zero ID leaves its slot unset, so slots can be filled out of order.
                If rw("IDAMBCOND1") > 0 Then
                    oConditionsIndicator_CRC.Cond1Code = (New arAmbCondCodes)(rw("IDAMBCOND1") - 1).Code.ToString
                End If
                If rw("IDAMBCOND2") > 0 Then
                    oConditionsIndicator_CRC.Cond2Code = (New arAmbCondCodes)(rw("IDAMBCOND2") - 1).Code.ToString
                End If
                If rw("IDAMBCOND3") > 0 Then
                    oConditionsIndicator_CRC.Cond3Code = (New arAmbCondCodes)(rw("IDAMBCOND3") - 1).Code.ToString
                End If
                If rw("IDAMBCOND4") > 0 Then
                    oConditionsIndicator_CRC.Cond4Code = (New arAmbCondCodes)(rw("IDAMBCOND4") - 1).Code.ToString
                End If
                If rw("IDAMBCOND5") > 0 Then
                    oConditionsIndicator_CRC.Cond5Code = (New arAmbCondCodes)(rw("IDAMBCOND5") - 1).Code.ToString
                End If
                If rwphysRend IsNot Nothing Then oConditionsIndicator_CRC.IsCompany = rwphysRend("ISCOMPANY")

                Dim IsPat1 As Boolean = False
                Dim IsPat2 As Boolean = False
                ' ISUSEPAT1 and ISUSEPAT2 choose the patient's own address over a stored ambulance
                ' address for pickup and for drop-off independently.
                IsPat1 = rw("ISUSEPAT1")
                IsPat2 = rw("ISUSEPAT2")

                If IsPat1 Then
                    ' The pickup location uses the patient's home address from rwPatient2. Note
                    ' that this row's zip column is ZIPCODE, while the ambulance address table
                    ' uses ZIP.
                    oAmbPickupData_NM1 = New Section_NM1(MyParent, "oAmbPickupData_NM1")
                    oAmbPickupData_NM1.nType = EntityIdentifierCode.PW
                    oAmbPickupAddress_N3 = New Section_N3(MyParent, "oAmbPickupAddress_N3")
                    oAmbPickupAddress_N3.cAddress1 = rwPatient2("ADDRESS1").ToString.Trim
                    oAmbPickupAddress_N3.cAddress2 = rwPatient2("ADDRESS2").ToString.Trim
                    oAmbPickupAddress_N4 = New Section_N4(MyParent, "oAmbPickupAddress_N4")
                    oAmbPickupAddress_N4.cCity = rwPatient2("CITY").Trim
                    oAmbPickupAddress_N4.cState = DM.States.GetCodeById(rwPatient2("IDSTATE"))
                    oAmbPickupAddress_N4.cZipCode = rwPatient2("ZIPCODE").Trim
                    oAmbPickupAddress_N4.cZipExt = rwPatient2("ZIPEXT").Trim
                Else
                    ' A stored pickup address is looked up by IDAMBPICK. If nothing is found, none
                    ' of the three pickup sections is created.
                    Dim rwAmb As DataRow = DM.AmbTransAddr.GetRowById(rw("IDAMBPICK"))
                    If rwAmb IsNot Nothing Then
                        oAmbPickupData_NM1 = New Section_NM1(MyParent, "oAmbPickupData_NM1")
                        oAmbPickupData_NM1.nType = EntityIdentifierCode.PW
                        oAmbPickupAddress_N3 = New Section_N3(MyParent, "oAmbPickupAddress_N3")
                        oAmbPickupAddress_N3.cAddress1 = rwAmb("ADDRESS1").ToString.Trim
                        oAmbPickupAddress_N3.cAddress2 = rwAmb("ADDRESS2").ToString.Trim
                        oAmbPickupAddress_N4 = New Section_N4(MyParent, "oAmbPickupAddress_N4")
                        oAmbPickupAddress_N4.cCity = rwAmb("CITY").Trim
                        oAmbPickupAddress_N4.cState = DM.States.GetCodeById(rwAmb("IDSTATE"))
                        oAmbPickupAddress_N4.cZipCode = rwAmb("ZIP").Trim
                        oAmbPickupAddress_N4.cZipExt = rwAmb("ZIPEXT").Trim
                    End If
                End If

                If IsPat2 Then
                    ' A patient drop-off is an individual entity named from rwPatient1, with the
                    ' address from rwPatient2.
                    oAmbDropOffData_NM1 = New Section_NM1(MyParent, "oAmbDropOffData_NM1")
                    oAmbDropOffData_NM1.nType = EntityIdentifierCode.TYPE45
                    oAmbDropOffData_NM1.IsCompany = False
                    oAmbDropOffData_NM1.cFirstName = rwPatient1("FIRSTNAME").ToString.Trim
                    oAmbDropOffData_NM1.cLastName = rwPatient1("LASTNAME").ToString.Trim
                    oAmbDropOffAddress_N3 = New Section_N3(MyParent, "oAmbDropOffAddress_N3")
                    oAmbDropOffAddress_N3.cAddress1 = rwPatient2("ADDRESS1").ToString.Trim
                    oAmbDropOffAddress_N3.cAddress2 = rwPatient2("ADDRESS2").ToString.Trim
                    oAmbDropOffAddress_N4 = New Section_N4(MyParent, "oAmbDropOffAddress_N4")
                    oAmbDropOffAddress_N4.cCity = rwPatient2("CITY").Trim
                    oAmbDropOffAddress_N4.cState = DM.States.GetCodeById(rwPatient2("IDSTATE"))
                    oAmbDropOffAddress_N4.cZipCode = rwPatient2("ZIPCODE").Trim
                    oAmbDropOffAddress_N4.cZipExt = rwPatient2("ZIPEXT").Trim

                Else
                    ' A stored drop-off address is sent as a company entity named from the address
                    ' row's NAME. A lookup returning Nothing leaves all three drop-off sections
                    ' unassigned.
                    Dim rwAmb As DataRow = DM.AmbTransAddr.GetRowById(rw("IDAMBDROP"))
                    If rwAmb IsNot Nothing Then
                        oAmbDropOffData_NM1 = New Section_NM1(MyParent, "oAmbDropOffData_NM1")
                        oAmbDropOffData_NM1.nType = EntityIdentifierCode.TYPE45
                        oAmbDropOffData_NM1.IsCompany = True
                        oAmbDropOffData_NM1.CompanyName = rwAmb("NAME").ToString.Trim
                        oAmbDropOffAddress_N3 = New Section_N3(MyParent, "oAmbDropOffAddress_N3")
                        oAmbDropOffAddress_N3.cAddress1 = rwAmb("ADDRESS1").ToString.Trim
                        oAmbDropOffAddress_N3.cAddress2 = rwAmb("ADDRESS2").ToString.Trim
                        oAmbDropOffAddress_N4 = New Section_N4(MyParent, "oAmbDropOffAddress_N4")
                        oAmbDropOffAddress_N4.cCity = rwAmb("CITY").Trim
                        oAmbDropOffAddress_N4.cState = DM.States.GetCodeById(rwAmb("IDSTATE"))
                        oAmbDropOffAddress_N4.cZipCode = rwAmb("ZIP").Trim
                        oAmbDropOffAddress_N4.cZipExt = rwAmb("ZIPEXT").Trim
                    End If
                End If
            End If

            Dim rwAmt3 As DataView
            ' The sum of PAYNADJ amounts for the listed type filters on this claim. SUM over no
            ' rows returns a single NULL, which the DBNull test catches.
            rwAmt3 = DM.GetData("select sum(AMOUNT) as AMOUNT from PAYNADJ where PNBTYPE=1 and PNBTYPE2=3 and IDCLAIMS=" & IdClaim.ToString)
            If rwAmt3.Table.Rows.Count = 1 AndAlso TypeOf rwAmt3.Table.Rows(0)("AMOUNT") IsNot DBNull Then
                Dim pa As Decimal = rwAmt3.Table.Rows(0)("AMOUNT")
                ' The amount is sent only when it is positive and the billed insurance's
                ' ISPAYM1500 is set. A zero sum or a net negative sum builds nothing.
                If pa > 0 AndAlso rwBilledInsur("ISPAYM1500") Then
                    oPaid_AMT = New Section_AMT(MyParent, "oPaid_AMT")
                    oPaid_AMT.nAmountQualifier = AMTAmountQualifier.PatientAmountPaid
                    oPaid_AMT.nPaid = pa
                End If
            End If

            ' diagnoses codes list for service lines diagnoses numbers
            Dim DxList As New ArrayList

            ' Builds the claim's ordered, duplicate-free diagnosis ID list from IDDIAGNOS1 to
            ' IDDIAGNOS6, skipping zeros. Claim IDs 40, 0, 40, 55, 0, 0 give the list {40, 55}. A
            ' service-line diagnosis 55 then points to position 2.
            For idx = 1 To 6
                If rwClaim("IDDIAGNOS" + idx.ToString) > 0 Then
                    ' Both the test and the add use CInt. ArrayList.Contains compares with Equals
                    ' on boxed values, and a boxed Integer never equals a boxed Long or Decimal of
                    ' the same number.
                    If Not DxList.Contains(CInt(rwClaim("IDDIAGNOS" + idx.ToString))) Then
                        DxList.Add(CInt(rwClaim("IDDIAGNOS" + idx.ToString)))
                    End If
                End If
            Next

            ' Any non-zero CONDINDEX builds the acute-condition section, negatives included. The
            ' CR2 above needs a positive value.
            If rwClaim("CONDINDEX") <> 0 Then
                oAcuteCond_DTP = New Section_ACUTE_COND(MyParent, "Acute_Condition_DTP")
                oAcuteCond_DTP.nCondIndex = rwClaim("CONDINDEX")
                oAcuteCond_DTP.lXRay = rwClaim("ISXRAYS")
            End If

            ' medical record number at first REF
            If rwPatient1("PATRECNUM").ToString.Trim <> "" Then
                ' Built only when the patient has a non-blank record number. The REF carries both
                ' that number and the patient's PAN.
                oMedicalRecord_REF = New Section_REF(MyParent, "oMedical_Record_Number_REF")
                oMedicalRecord_REF.nType = REF_Type.MedicalRecord_EA
                oMedicalRecord_REF.MedicalRecord = rwPatient1("PATRECNUM").ToString.Trim
                oMedicalRecord_REF.cCode = rwPatient1("PAN").ToString.Trim
            End If

            ' A positive principal diagnosis ID builds the HI section. The qualifier is "ABK" for
            ' ICD-10 claims and "BK" otherwise.
            If rwClaim("IDPRINDIAG") > 0 Then ' Primary Diagnosis
                Diagnoses_HI = New Section_HI(MyParent, "Diagnoses_HI")
                Diagnoses_HI.IsICD10 = rwClaim("ISICD10")
                If rwClaim("ISICD10") Then
                    Diagnoses_HI.Type = "ABK"
                Else
                    Diagnoses_HI.Type = "BK"
                End If
                ' Dots are removed before trimming, so a code stored as "A12.3" is sent as "A123".
                Diagnoses_HI.cDiagnosisCodes = DM.Diagnos.GetCodeById(rwClaim("IDPRINDIAG")).Replace(".", "").Trim
                If rwClaim("IDPOAPRIN") > 0 Then
                    ' The POA value is looked up only for a positive IDPOAPRIN; otherwise it keeps
                    ' its default.
                    Diagnoses_HI.POAValue = DM.POACodes.GetCodeById(rwClaim("IDPOAPRIN"))
                End If
            End If

            Dim idADMIT As Integer = 0
            ' The admit diagnosis comes from one ubprocs row of the claim. "limit 1" has no ORDER
            ' BY, so with several rows any one of them may be used. Only a positive result builds
            ' the section, typed "ABJ" for ICD-10 and "BJ" otherwise.
            idADMIT = DM.GetDataFieldInt("select IDADMITDX from ubprocs where IDCLAIMS = " & rwClaim("ID").ToString & " limit 1")
            If idADMIT > 0 Then ' Admit Diagnoses
                oAdmitDiagnos_HI = New Section_HI(MyParent, "oAdmitDiagnos_HI")
                oAdmitDiagnos_HI.IsICD10 = rwClaim("ISICD10")
                If rwClaim("ISICD10") Then
                    oAdmitDiagnos_HI.Type = "ABJ"
                Else
                    oAdmitDiagnos_HI.Type = "BJ"
                End If
                oAdmitDiagnos_HI.cDiagnosisCodes = DM.Diagnos.GetCodeById(idADMIT).Replace(".", "").Trim
            End If

            ' This second rendering-provider lookup uses GetRowById rather than GetRowById2, and
            ' its PROVCODEID is read without a Nothing check, so IDRENDPROV must resolve here.
            Dim rwRendProv As DataRow = DM.Phys.GetRowById(rwClaim("IDRENDPROV"))
            Dim StartChar As String = rwBilledInsur("STARTCHAR").ToString.Trim
            Dim IsStartChar As Boolean = rwBilledInsur("ISUSECHAR")
            Dim strProvCodeId As String = rwRendProv("PROVCODEID").ToString.Trim


            ' The 6R REF is always built. It combines the claim serial number, the billed
            ' insurance's start letter and flag, and the rendering provider's code ID.
            oProvCodeId = New Section_REF(MyParent, "ProvCodeId_6R")
            oProvCodeId.nType = REF_Type.ClaimId_6R
            oProvCodeId.rwBilledInsur = rwBilledInsur
            oProvCodeId.ClaimIdStartLetter = StartChar
            oProvCodeId.ClaimSerialNumber = rwClaim("CLAIMSN")
            oProvCodeId.ProvCodeId = strProvCodeId
            oProvCodeId.IsUseIdStartLetter = IsStartChar

            Dim IsSecondActive As Boolean
            Dim ChargedTotal As Decimal
            Dim PayneByPrim As Decimal
            Dim AllowedAmnt As Decimal
            'secondary
            If rwSecDet IsNot Nothing Then
                ' The whole secondary block runs only when a secondary detail row exists. ISACTIVE
                ' is read into IsSecondActive, which together with typeIndex decides whether the
                ' secondary carrier's own address is added.
                IsSecondActive = False
                IsSecondActive = rwSecDet("ISACTIVE")

                ' The birth-date and SBR sections are built only on PRIMARY or SECONDARY claims.
                ' On a PRIMARY claim the other subscriber is the secondary detail; on a SECONDARY
                ' claim it is the primary detail.
                If typeIndex = PRIMARY Or typeIndex = SECONDARY Then

                    'secondary DMG section
                    oSecondaryBirthDate_DMG = New Section_DMG(MyParent, "oSecondaryBirthDate_DMG")

                    If rwSecDet IsNot Nothing Then
                        ' ASSAME means the insured is the patient, so the birth date and sex come
                        ' from rwPatient2; otherwise they come from the detail row's own DOB and
                        ' SEX.
                        If rwSecDet("ASSAME") Then
                            oSecondaryBirthDate_DMG.dBirthday = rwPatient2("DOB")
                            oSecondaryBirthDate_DMG.cSex = rwPatient2("SEX").Trim

                        Else
                            oSecondaryBirthDate_DMG.dBirthday = rwSecDet("DOB")
                            oSecondaryBirthDate_DMG.cSex = rwSecDet("SEX").Trim

                        End If
                    End If

                    'Secondary SBR
                    oSecondaryMedigap_SBR = New Section_SBR(MyParent, "oSecondaryMedigap_SBR")

                    Select Case typeIndex
                        Case PRIMARY
                            oSecondaryMedigap_SBR.nPayerResponsibility = PayerResponsibility.Secondary_SBR_S

                            If rwSecDet IsNot Nothing Then
                                ' LoadDataRelationSection_SBR gets the section, the detail row and
                                ' its carrier row. The group number is set separately afterwards
                                ' from GROUPNO.
                                MyParent.LoadDataRelationSection_SBR(oSecondaryMedigap_SBR, rwSecDet, rwInsuranceSecIns)
                                oSecondaryMedigap_SBR.InsurGroup = rwSecDet("GROUPNO").Trim

                                ' For a secondary carrier of the Medicare PB33 type, a positive
                                ' IDRSNCODE becomes the insurance reason code and the filing
                                ' indicator is set to Medicare_MB.
                                If rwInsuranceSecIns("PB33") = DM.InsTypePB33.IdMedicare Then
                                    If rwSecDet("IDRSNCODE") > 0 Then
                                        oSecondaryMedigap_SBR.nInsuranceReasonCode = rwSecDet("IDRSNCODE")
                                    End If
                                End If
                                If rwInsuranceSecIns("PB33") = DM.InsTypePB33.IdMedicare Then
                                    oSecondaryMedigap_SBR.nClaimFilingIndicator = ClaimFilingIndicator.Medicare_MB
                                End If

                            End If

                        Case SECONDARY
                            ' On a SECONDARY claim the SBR describes the primary payer, using
                            ' rwPriDet and rwInsuranceCarrPri after any independent swap.
                            oSecondaryMedigap_SBR.nPayerResponsibility = PayerResponsibility.Primary_SBR_P

                            If rwPriDet IsNot Nothing Then
                                MyParent.LoadDataRelationSection_SBR(oSecondaryMedigap_SBR, rwPriDet, rwInsuranceCarrPri)
                                oSecondaryMedigap_SBR.InsurGroup = rwPriDet("GROUPNO").Trim

                            End If

                        Case TERTIARY

                    End Select

                End If

                ' SECONDARY CLAIM AMOUNTS HERE
                If typeIndex <> PRIMARY AndAlso typeIndex <> INDEPENDENT Then
                    ' For claims that are neither PRIMARY nor INDEPENDENT, the allowed amount is
                    ' the total charge minus what GetPaynAdjAmount returns for CN_ADJUSTMENTS_3
                    ' and CN_PRIMARY_1. With a charge of 500 and 120 returned, both the allowed
                    ' and approved AMT sections carry 380.
                    ChargedTotal = rwClaim("TOTALCHARG")
                    PayneByPrim = DM.GetPaynAdjAmount(IdClaim, CN_ADJUSTMENTS_3, CN_PRIMARY_1)
                    AllowedAmnt = ChargedTotal - PayneByPrim

                    oClaimAllowedAmount_AMT = New Section_AMT(MyParent, "oClaimAllowedAmount")
                    oClaimAllowedAmount_AMT.nAmountQualifier = AMTAmountQualifier.AllowedAmount
                    oClaimAllowedAmount_AMT.nPaid = AllowedAmnt

                    oClaimApprovedAmount_AMT = New Section_AMT(MyParent, "oClaimApprovedAmount")
                    oClaimApprovedAmount_AMT.nAmountQualifier = AMTAmountQualifier.ApprovedAmount
                    oClaimApprovedAmount_AMT.nPaid = AllowedAmnt
                End If

                ' The OI section is created here with no fields set.
                oSecondaryMedigap2_SBR = New Section_OI(MyParent, "oSecondaryMedigap2_SBR")

                'Secondary Insured's name
                oSecondaryMedigapInsured = New Section_NM1(MyParent, "oSecondaryMedigapInsured")
                ' On a SECONDARY claim the insured NM1 names the primary insured and the payer NM1
                ' names the primary carrier. On any other claim type both name the secondary. On a
                ' SECONDARY claim rwPriDet is indexed without a Nothing check.
                oSecondaryMedigapInsured.nType = EntityIdentifierCode.Insured
                If typeIndex = SECONDARY Then
                    If rwPriDet("ASSAME") Then
                        oSecondaryMedigapInsured.cLastName = rwPatient1("LASTNAME").Trim
                        oSecondaryMedigapInsured.cFirstName = rwPatient1("FIRSTNAME").Trim
                        oSecondaryMedigapInsured.cMiddleName = rwPatient1("MIDDLENAME").Trim
                    Else
                        oSecondaryMedigapInsured.cLastName = rwPriDet("LASTNAME").Trim
                        ' Detail rows name the first-name column FIRSTNAM, unlike FIRSTNAME in the
                        ' patient row. The middle name is blanked because the code reads none from
                        ' the detail row.
                        oSecondaryMedigapInsured.cFirstName = rwPriDet("FIRSTNAM").Trim
                        oSecondaryMedigapInsured.cMiddleName = ""
                    End If

                    oSecondaryMedigapInsured.nCodeID = CodeID.InsuredSSN_MI
                    oSecondaryMedigapInsured.cID = rwPriDet("IDNO").Trim

                    ' On a SECONDARY claim the insured's address is added only when the insured is
                    ' not the patient. The other branch always adds one.
                    If rwPriDet("ASSAME") = False Then
                        ' secondary Insured's Address
                        oSecondaryInsuredAddress_N3 = New Section_N3(MyParent, "oSecondaryInsuredAddress_N3")
                        oSecondaryInsuredAddress_N3.cAddress1 = rwPriDet("ADDRESS").Trim
                        oSecondaryInsuredAddress_N4 = New Section_N4(MyParent, "oSecondaryInsuredAddress_N4")
                        oSecondaryInsuredAddress_N4.cCity = rwPriDet("CITY").Trim
                        oSecondaryInsuredAddress_N4.cState = DM.States.GetCodeById(rwPriDet("IDSTATE"))
                        oSecondaryInsuredAddress_N4.cZipCode = rwPriDet("ZIPCODE").Trim
                        oSecondaryInsuredAddress_N4.cZipExt = rwPriDet("ZIPEXT").Trim
                    End If

                    'secondary insurance
                    oSecondaryMedigapInsurance = New Section_NM1(MyParent, "oSecondaryMedigapInsurance")
                    oSecondaryMedigapInsurance.nType = EntityIdentifierCode.Payer_PR2
                    oSecondaryMedigapInsurance.cLastName = rwInsuranceCarrPri("NAME").Trim 'insurance name
                    oSecondaryMedigapInsurance.nCodeID = CodeID.PayerID
                    oSecondaryMedigapInsurance.cID = rwInsuranceCarrPri("IDENTIF").Trim
                    oSecondaryMedigapInsurance.cIdentificationCode = ""
                    ' When the claim's ISUB04 flag is set, the payer ID is replaced by the
                    ' carrier's PAYORIDUB04. The same rule is applied in the other branch.
                    If rwClaim("ISUB04") Then oSecondaryMedigapInsurance.cID = rwInsuranceCarrPri("PAYORIDUB04").Trim

                Else
                    If rwSecDet IsNot Nothing Then
                        ' For the secondary insured, the address comes from rwPatient2 when ASSAME
                        ' is set and from the detail row otherwise, so an N3/N4 pair is always
                        ' produced here.
                        If rwSecDet("ASSAME") Then
                            oSecondaryMedigapInsured.cLastName = rwPatient1("LASTNAME").Trim
                            oSecondaryMedigapInsured.cFirstName = rwPatient1("FIRSTNAME").Trim
                            oSecondaryMedigapInsured.cMiddleName = rwPatient1("MIDDLENAME").Trim
                        Else
                            oSecondaryMedigapInsured.cLastName = rwSecDet("LASTNAME").Trim
                            oSecondaryMedigapInsured.cFirstName = rwSecDet("FIRSTNAM").Trim
                            oSecondaryMedigapInsured.cMiddleName = ""
                        End If

                        oSecondaryMedigapInsured.nCodeID = CodeID.InsuredSSN_MI

                        oSecondaryMedigapInsured.cID = rwSecDet("IDNO").Trim


                        ' secondary Insured's Address
                        If rwSecDet("ASSAME") Then
                            oSecondaryInsuredAddress_N3 = New Section_N3(MyParent, "oSecondaryInsuredAddress_N3")
                            oSecondaryInsuredAddress_N3.cAddress1 = rwPatient2("ADDRESS1").Trim
                            oSecondaryInsuredAddress_N4 = New Section_N4(MyParent, "oSecondaryInsuredAddress_N4")
                            oSecondaryInsuredAddress_N4.cCity = rwPatient2("CITY").Trim
                            oSecondaryInsuredAddress_N4.cState = DM.States.GetCodeById(rwPatient2("IDSTATE"))
                            oSecondaryInsuredAddress_N4.cZipCode = rwPatient2("ZIPCODE").Trim
                            oSecondaryInsuredAddress_N4.cZipExt = rwPatient2("ZIPEXT").Trim
                        Else
                            oSecondaryInsuredAddress_N3 = New Section_N3(MyParent, "oSecondaryInsuredAddress_N3")
                            oSecondaryInsuredAddress_N3.cAddress1 = rwSecDet("ADDRESS").Trim
                            oSecondaryInsuredAddress_N4 = New Section_N4(MyParent, "oSecondaryInsuredAddress_N4")
                            oSecondaryInsuredAddress_N4.cCity = rwSecDet("CITY").Trim
                            oSecondaryInsuredAddress_N4.cState = DM.States.GetCodeById(rwSecDet("IDSTATE"))
                            oSecondaryInsuredAddress_N4.cZipCode = rwSecDet("ZIPCODE").Trim
                            oSecondaryInsuredAddress_N4.cZipExt = rwSecDet("ZIPEXT").Trim
                        End If

                        'secondary insurance
                        oSecondaryMedigapInsurance = New Section_NM1(MyParent, "oSecondaryMedigapInsurance")
                        oSecondaryMedigapInsurance.nType = EntityIdentifierCode.Payer_PR2
                        oSecondaryMedigapInsurance.cLastName = rwInsuranceSecIns("NAME").Trim
                        oSecondaryMedigapInsurance.nCodeID = CodeID.PayerID
                        oSecondaryMedigapInsurance.cID = rwInsuranceSecIns("IDENTIF").Trim
                        oSecondaryMedigapInsurance.cIdentificationCode = ""
                        If rwClaim("ISUB04") Then oSecondaryMedigapInsurance.cID = rwInsuranceSecIns("PAYORIDUB04").Trim
                    End If
                End If

                ' SECOND INSURANCE ADDRESS 2-nd
                If typeIndex = SECONDARY OrElse IsSecondActive Then
                    ' The secondary carrier's own address is added only when the carrier row
                    ' exists and its ISSECADDR flag is set, on a SECONDARY claim or when the
                    ' secondary detail is active.
                    If rwInsuranceSecIns IsNot Nothing Then
                        If rwInsuranceSecIns("ISSECADDR") Then
                            oSecInsAddress_N3 = New Section_N3(MyParent, "oSecInsAddress_N3")
                            oSecInsAddress_N3.cAddress1 = rwInsuranceSecIns("ADDRESS").Trim
                            oSecInsAddress_N3.cAddress2 = rwInsuranceSecIns("ADDRESS2").Trim

                            oSecInsCity_N4 = New Section_N4(MyParent, "oSecInsCity_N4")
                            oSecInsCity_N4.cCity = rwInsuranceSecIns("CITY").Trim
                            oSecInsCity_N4.cZipCode = rwInsuranceSecIns("ZIP").Trim
                            oSecInsCity_N4.cZipExt = rwInsuranceSecIns("ZIPEXT").Trim
                            oSecInsCity_N4.cState = DM.States.GetCodeById(rwInsuranceSecIns("IDSTATE"))

                        End If
                    End If
                End If
            End If

            ' paid stays 0 unless a SECONDARY claim finds a non-null sum of matching PAYNADJ
            ' amounts. That sum becomes the payer-paid AMT section.
            Dim paid As Decimal = New Decimal ' 0
            If typeIndex = SECONDARY Then
                Dim rwAmt2 As DataView
                rwAmt2 = DM.GetData("select sum(AMOUNT) as AMOUNT from PAYNADJ where (PNBTYPE=1) and (PNBTYPE2=1 or PNBTYPE2=7) and IDCLAIMS = " & IdClaim.ToString)
                Dim rwAmt4 As DataView
                rwAmt4 = DM.GetData("SELECT SUM(AMOUNT) AS AMOUNT FROM PAYNADJ WHERE (PNBTYPE=2) and (PNBTYPE2=1) AND IDCLAIMS = " & IdClaim.ToString)
                ' As with the other SUM queries, one row always comes back. A DBNull AMOUNT means
                ' no matching payments, and no section is built.
                If rwAmt2.Table.Rows.Count = 1 AndAlso TypeOf rwAmt2.Table.Rows(0)("AMOUNT") IsNot DBNull Then
                    paid = rwAmt2.Table.Rows(0)("AMOUNT")
                    oPrimaryPaid_AMT = New Section_AMT(MyParent, "oPrimaryPaid_AMT")
                    oPrimaryPaid_AMT.nAmountQualifier = AMTAmountQualifier.PayerAmountPaid
                    oPrimaryPaid_AMT.nPaid = paid
                End If
            End If

            ' attending prov
            If rwPhysAttn IsNot Nothing Then
                ' The attending, operating and other provider NM1s follow the same pattern. The
                ' type depends on whether the row's ID is 0, and the name and NPI are copied
                ' either way, each trimmed.
                oAttendingProvider_NM1 = New Section_NM1(MyParent, "oAttendingProvider_NM1")
                If rwPhysAttn("ID") = 0 Then
                    oAttendingProvider_NM1.nType = EntityIdentifierCode.NoValue
                Else
                    oAttendingProvider_NM1.nType = EntityIdentifierCode.AttendingProvider
                End If
                oAttendingProvider_NM1.cLastName = rwPhysAttn("LASTNAME").Trim
                oAttendingProvider_NM1.cFirstName = rwPhysAttn("FIRSTNAME").Trim
                oAttendingProvider_NM1.cMiddleName = rwPhysAttn("MIDDLENAME").Trim
                oAttendingProvider_NM1.NPICode = rwPhysAttn("PROVNPI").Trim
            End If

            ' operating prov
            If rwPhysOrder IsNot Nothing Then
                ' The operating-provider section is filled from the row looked up by IDORDPROV.
                oOperatingProvider_NM1 = New Section_NM1(MyParent, "oOperatingProvider_NM1")
                If rwPhysOrder("ID") = 0 Then
                    oOperatingProvider_NM1.nType = EntityIdentifierCode.NoValue
                Else
                    oOperatingProvider_NM1.nType = EntityIdentifierCode.OperatingProvider
                End If

                oOperatingProvider_NM1.cLastName = rwPhysOrder("LASTNAME").Trim
                oOperatingProvider_NM1.cFirstName = rwPhysOrder("FIRSTNAME").Trim
                oOperatingProvider_NM1.cMiddleName = rwPhysOrder("MIDDLENAME").Trim
                oOperatingProvider_NM1.NPICode = rwPhysOrder("PROVNPI").Trim
            End If

            ' other prov
            If rwPhysOther IsNot Nothing Then
                oOtherProvider_NM1 = New Section_NM1(MyParent, "oOtherProvider_NM1")
                If rwPhysOther("ID") = 0 Then
                    oOtherProvider_NM1.nType = EntityIdentifierCode.NoValue
                Else
                    oOtherProvider_NM1.nType = EntityIdentifierCode.OtherProvider
                End If

                oOtherProvider_NM1.cLastName = rwPhysOther("LASTNAME").Trim
                oOtherProvider_NM1.cFirstName = rwPhysOther("FIRSTNAME").Trim
                oOtherProvider_NM1.cMiddleName = rwPhysOther("MIDDLENAME").Trim
                oOtherProvider_NM1.NPICode = rwPhysOther("PROVNPI").Trim
            End If


            'refer prov
            If rwPhysRef IsNot Nothing Then
                oRefProvData_NM1 = New Section_NM1(MyParent, "oRefProvData_NM1")
                If rwPhysRef("ID") = 0 Then
                    oRefProvData_NM1.nType = EntityIdentifierCode.NoValue
                Else
                    oRefProvData_NM1.nType = EntityIdentifierCode.ReferringProvider
                End If

                oRefProvData_NM1.cLastName = rwPhysRef("LASTNAME").Trim
                oRefProvData_NM1.cFirstName = rwPhysRef("FIRSTNAME").Trim
                oRefProvData_NM1.cMiddleName = rwPhysRef("MIDDLENAME").Trim
                ' The code ID is the tax ID kind when TAXID is non-blank, chosen as SSN or EIN by
                ' TAXISSSN, and NONE otherwise. cID holds the tax ID.
                If rwPhysRef("TAXID").Trim.Length > 0 Then
                    If rwPhysRef("TAXISSSN") = True Then
                        oRefProvData_NM1.nCodeID = CodeID.BillingProviderSSN 'ssn
                    Else
                        oRefProvData_NM1.nCodeID = CodeID.BillingProviderEIN 'ein
                    End If

                    oRefProvData_NM1.cID = rwPhysRef("TAXID").Trim
                Else
                    oRefProvData_NM1.nCodeID = CodeID.NONE
                End If

                ' A non-blank NPI overrides the code ID to IsNPICode, while cID keeps any tax ID
                ' set above. A provider with both ends with the NPI code ID, the NPI in NPICode
                ' and the tax ID in cID.
                If rwPhysRef("PROVNPI").Trim <> "" Then
                    oRefProvData_NM1.nCodeID = CodeID.IsNPICode
                    oRefProvData_NM1.NPICode = rwPhysRef("PROVNPI").Trim
                End If

            End If


            If rwPhysRef IsNot Nothing AndAlso rwInsuranceCarrPri IsNot Nothing Then
                ' RefData is built only with a referring row and a primary carrier, and takes that
                ' carrier's PB33 after any independent swap.
                RefData = GetRefData("RefData", rwPhysRef, rwInsuranceCarrPri("PB33"))
            End If

            'Secondary Identification REF*2U*
            If rwPhysRef IsNot Nothing AndAlso
                rwInsuranceSecIns IsNot Nothing AndAlso
                rwPhysRef("ID") > 0 Then
                ' The 2U secondary ID needs a real referring provider (ID above 0) and a secondary
                ' carrier, and is produced by NewSecInsId3.
                oRefferingSecondaryIdentification_REFXX = MyParent.NewSecInsId3(rwPhysRef, rwInsuranceSecIns)
            End If

            'Rendering secondary ID
            If rwBilledInsur("ISNOTPRINTRENDPROV") = False Then
                If rwphysRend IsNot Nothing Then
                    ' Skipped entirely when the billed insurance sets ISNOTPRINTRENDPROV.
                    ' Otherwise the 24J data and the rendering secondary REF are built from
                    ' rwphysRend and rwPatient2.
                    Insur24J = MyParent.GetInsur24J(rwphysRend, rwPatient2, "Insur24J", True)

                    If rwBilledInsur IsNot Nothing AndAlso rwBilledInsur("ID") > 0 Then
                        oRenderingSecondaryIdentification_REF = MyParent.NewSecInsId(idPhyRend, rwPatient2, rwphysRend, "oRenderingSecondaryIdentification_REF")
                    End If
                End If
            End If

            ' This XX REF is always created. Its qualifier comes from the primary carrier's PB33
            ' code, and its value from the rendering provider's ID for the given insurance type
            ' and ID24JElectronic.
            oSuperviserSecondaryIdentification_REFXX = New Section_REF(MyParent, "oSuperviserSecondaryIdentification_REFXX")
            oSuperviserSecondaryIdentification_REFXX.nType = REF_Type.RenderingIdentification_XX
            oSuperviserSecondaryIdentification_REFXX.XXCode = DM.InsTypePB33.GetCodeById(rwInsuranceCarrPri("PB33"))
            Dim idTemp As String
            idTemp = DM.Phys.GetIDByInsType(rwClaim("IDRENDPROV"), 7, bsDbfDatasetPhys.IDType.ID24JElectronic)
            oSuperviserSecondaryIdentification_REFXX.cCode = idTemp

            ' An empty ID downgrades the REF to NoValue rather than removing it.
            If oSuperviserSecondaryIdentification_REFXX.cCode.Trim.Length = 0 Then
                oSuperviserSecondaryIdentification_REFXX.nType = REF_Type.NoValue
            End If

            ' This section 'Service Facility Location Information' with details information about Facility
            ' Contains subsections: NM1,N3,N4,REF
            If rwBilledInsur("ISNOTPRFAC") = False Then

                ' ISPATBOX32 sends the patient's name and home address as the service facility. It
                ' holds only when the facility's service-place code, trimmed, is "12". Any other
                ' code reverts to the facility's own data.
                Dim IsInd As Boolean = False
                IsInd = rwBilledInsur("ISPATBOX32")
                If IsInd AndAlso rwFacility IsNot Nothing Then
                    If DM.GetServicePlaceCodeByIdFacility(rwFacility("ID")).Trim <> "12" Then
                        IsInd = False
                    End If
                End If


                If rwFacility IsNot Nothing Then
                    ' This subsection could have multiple NM1 sections
                    oFacilityData_NM1 = New Section_NM1(MyParent, "oFacilityData_NM1")
                    ' The NM1 name is set even for a facility with ID 0, but the type and NPI are
                    ' set only for a positive ID. With IsInd the name is "FIRSTNAME LASTNAME" of
                    ' the patient.
                    oFacilityData_NM1.Id = rwFacility("ID")
                    If IsInd Then
                        oFacilityData_NM1.cLastName = rwPatient1("FIRSTNAME").ToString.Trim + " " + rwPatient1("LASTNAME").ToString.Trim
                    Else
                        oFacilityData_NM1.cLastName = rwFacility("FACILITY").Trim
                    End If

                    If oFacilityData_NM1.Id > 0 Then
                        oFacilityData_NM1.nType = EntityIdentifierCode.Facility
                        oFacilityData_NM1.NPICode = rwFacility("FACNPI").Trim
                    Else
                        oFacilityData_NM1.nType = EntityIdentifierCode.NoValue
                    End If
                End If

                If rwFacility IsNot Nothing Then
                    ' This subsection could have multiple N3 sections
                    oFacilityAddress_N3 = New Section_N3(MyParent, "oFacilityAddress_N3")
                    ' The N3 address follows the same ID rule: the patient's two address lines
                    ' with IsInd, otherwise the facility ADDRESS with an empty second line.
                    oFacilityAddress_N3.Id = rwFacility("ID")


                    If oFacilityAddress_N3.Id > 0 Then
                        oFacilityAddress_N3.nType = EntityIdentifierCode.Facility
                        If IsInd Then
                            oFacilityAddress_N3.cAddress1 = rwPatient2("ADDRESS1").Trim
                            oFacilityAddress_N3.cAddress2 = rwPatient2("ADDRESS2").Trim
                        Else
                            oFacilityAddress_N3.cAddress1 = rwFacility("ADDRESS").Trim
                            oFacilityAddress_N3.cAddress2 = ""
                        End If
                    Else
                        oFacilityAddress_N3.nType = EntityIdentifierCode.NoValue
                    End If
                End If


                If rwFacility IsNot Nothing Then
                    ' This subsection could have multiple N4 sections
                    oFacilityAddress2_N4 = New Section_N4(MyParent, "oFacilityAddress2_N4")
                    ' The N4 city, zip and state come from the patient with IsInd and from the
                    ' facility otherwise. A facility ID of 0 leaves them unset with a NoValue
                    ' type.
                    oFacilityAddress2_N4.Id = rwFacility("ID")
                    If oFacilityAddress2_N4.Id > 0 Then
                        oFacilityAddress2_N4.nType = EntityIdentifierCode.Facility
                        If IsInd Then
                            oFacilityAddress2_N4.cCity = rwPatient2("CITY").Trim
                            oFacilityAddress2_N4.cZipCode = rwPatient2("ZIPCODE").Trim
                            oFacilityAddress2_N4.cZipExt = rwPatient2("ZIPEXT").Trim
                            oFacilityAddress2_N4.cState = DM.States.GetCodeById(rwPatient2("IDSTATE")).Trim
                        Else
                            oFacilityAddress2_N4.cCity = rwFacility("CITY").Trim
                            oFacilityAddress2_N4.cZipCode = rwFacility("ZIP").Trim
                            oFacilityAddress2_N4.cZipExt = rwFacility("ZIPEXT").Trim
                            oFacilityAddress2_N4.cState = DM.States.GetCodeById(rwFacility("IDSTATE")).Trim
                        End If

                    Else
                        oFacilityAddress2_N4.nType = EntityIdentifierCode.NoValue
                    End If
                End If
            End If

            Dim field As String

            If rwFacility IsNot Nothing AndAlso rwFacility("ID") > 0 Then
                field = "oFacilityData_REF"
                ' Reset to Nothing first, so a billed PB33 outside the three handled types leaves
                ' no facility REF rather than an earlier value. Each handled type maps to one
                ' facility column, and a blank value gives a NoValue REF.
                oFacilityData_REF = Nothing
                Select Case rwBilledInsur("PB33")
                    Case DM.InsTypePB33.IdStateLicense

                        oFacilityData_REF = New Section_REF(MyParent, field)
                        oFacilityData_REF.nType = REF_Type.StateLicense_0B
                        oFacilityData_REF.cCode = rwFacility("STATENO").Trim
                        If oFacilityData_REF.cCode.Trim.Length = 0 Then
                            oFacilityData_REF.nType = REF_Type.NoValue
                        End If

                    Case DM.InsTypePB33.IdCommercial

                        oFacilityData_REF = New Section_REF(MyParent, field)
                        oFacilityData_REF.nType = REF_Type.Commercial_G2
                        oFacilityData_REF.cCode = rwFacility("COMMERCID").Trim
                        If oFacilityData_REF.cCode.Trim.Length = 0 Then
                            oFacilityData_REF.nType = REF_Type.NoValue
                        End If

                    Case DM.InsTypePB33.IdLocationNumber_LU

                        oFacilityData_REF = New Section_REF(MyParent, field)
                        oFacilityData_REF.nType = REF_Type.LocationNumber_LU
                        oFacilityData_REF.cCode = rwFacility("LOCATIONNO").Trim
                        If oFacilityData_REF.cCode.Trim.Length = 0 Then
                            oFacilityData_REF.nType = REF_Type.NoValue
                        End If

                End Select
            End If

            If rwFacility IsNot Nothing AndAlso
            rwFacility("ID") > 0 AndAlso
            rwInsuranceSecIns IsNot Nothing Then

                ' Same mapping as the billed-insurance facility REF, driven by the secondary
                ' carrier's PB33 and reset to Nothing for unhandled types. field is reused here as
                ' the section name.
                field = "oFacSecData_REF"
                oFacSecData_REF = Nothing
                Select Case rwInsuranceSecIns("PB33")
                    Case DM.InsTypePB33.IdStateLicense

                        oFacSecData_REF = New Section_REF(MyParent, field)
                        oFacSecData_REF.nType = REF_Type.StateLicense_0B
                        oFacSecData_REF.cCode = rwFacility("STATENO").Trim
                        If oFacSecData_REF.cCode.Trim.Length = 0 Then
                            oFacSecData_REF.nType = REF_Type.NoValue
                        End If

                    Case DM.InsTypePB33.IdCommercial

                        oFacSecData_REF = New Section_REF(MyParent, field)
                        oFacSecData_REF.nType = REF_Type.Commercial_G2
                        oFacSecData_REF.cCode = rwFacility("COMMERCID").Trim
                        If oFacSecData_REF.cCode.Trim.Length = 0 Then
                            oFacSecData_REF.nType = REF_Type.NoValue
                        End If

                    Case DM.InsTypePB33.IdLocationNumber_LU

                        oFacSecData_REF = New Section_REF(MyParent, field)
                        oFacSecData_REF.nType = REF_Type.LocationNumber_LU
                        oFacSecData_REF.cCode = rwFacility("LOCATIONNO").Trim
                        If oFacSecData_REF.cCode.Trim.Length = 0 Then
                            oFacSecData_REF.nType = REF_Type.NoValue
                        End If

                End Select
            End If

            'SupervisorProvider_NM1
            If rwPhysSuper IsNot Nothing Then
                ' The supervising-provider NM1 is built for any returned row, typed NoValue when
                ' its ID is 0.
                oSVProvData_NM1 = New Section_NM1(MyParent, "oSuperVisorProvData_NM1")

                If rwPhysSuper("ID") = 0 Then
                    oSVProvData_NM1.nType = EntityIdentifierCode.NoValue
                Else
                    oSVProvData_NM1.nType = EntityIdentifierCode.SupervisingProvider
                End If
                ' IDLICTYPE picks which physician column holds the license number: PROVUPIN for
                ' UPIN, REFLICENSE for commercial, LICENSE for everything else. field now holds a
                ' column name, not a section name.
                Select Case rwPhysSuper("IDLICTYPE")
                    Case DM.InsTypePB33.IdProviderUPIN

                        field = "PROVUPIN"

                    Case DM.InsTypePB33.IdCommercial 'G2

                        field = "REFLICENSE"

                    Case Else

                        field = "LICENSE"
                End Select
                oSVProvData_NM1.cLastName = rwPhysSuper("LASTNAME").Trim
                oSVProvData_NM1.cFirstName = rwPhysSuper("FIRSTNAME").Trim
                oSVProvData_NM1.cMiddleName = rwPhysSuper("MIDDLENAME").Trim
                If rwPhysSuper(field).Trim.Length > 0 Then
                    ' A REFNPI section is built only when the chosen license column is non-blank,
                    ' with that value as Group.
                    oRefSVProvUpin_REFNPI = New Section_REFNPI(MyParent, "SuperVisor")

                    oRefSVProvUpin_REFNPI.nType = REF_Type.NPI_XX

                    ' The qualifier follows the license type. A commercial type with REFLICENSE
                    ' "X1" gives IdCode "G2" and Group "X1". A type outside the seven cases leaves
                    ' IdCode unset while Group is still filled.
                    Select Case rwPhysSuper("IDLICTYPE")
                        Case DM.InsTypePB33.IdBlueCross
                            oRefSVProvUpin_REFNPI.IdCode = "1A"

                        Case DM.InsTypePB33.IdBlueShield
                            oRefSVProvUpin_REFNPI.IdCode = "1B"

                        Case DM.InsTypePB33.IdMedicare
                            oRefSVProvUpin_REFNPI.IdCode = "1C"

                        Case DM.InsTypePB33.IdMedicaid
                            oRefSVProvUpin_REFNPI.IdCode = "1D"

                        Case DM.InsTypePB33.IdProviderUPIN
                            oRefSVProvUpin_REFNPI.IdCode = "1G"

                        Case DM.InsTypePB33.IdCommercial
                            oRefSVProvUpin_REFNPI.IdCode = "G2"

                        Case DM.InsTypePB33.IdStateLicense
                            oRefSVProvUpin_REFNPI.IdCode = "0B"

                    End Select


                    oRefSVProvUpin_REFNPI.Group = rwPhysSuper(field).Trim
                End If

                ' As with the referring provider, a non-blank NPI sets the code ID to IsNPICode.
                If rwPhysSuper("PROVNPI").Trim <> "" Then
                    oSVProvData_NM1.nCodeID = CodeID.IsNPICode
                    oSVProvData_NM1.NPICode = rwPhysSuper("PROVNPI").Trim
                End If

            End If

            ' nCounter is reached through the type name, so it is a Shared member of Section_LX.
            ' It is reset to 0 before any ServiceData is created, so its count starts fresh for
            ' this claim.
            Section_LX.nCounter = 0

            ' One slot per transaction row. With no rows, ReDim to -1 gives an empty array and the
            ' loop below does nothing.
            ReDim aServiceData(rwData.Table.Rows.Count - 1)
            idx = 0
            For Each dr As DataRow In rwData.Table.Rows
                ' 999999999 marks "no pointer". It is larger than any list position, so the
                ' ordering below pushes empty slots to the end, and it is turned into 0
                ' afterwards.
                Dim lab1 As Integer = 999999999
                Dim lab2 As Integer = 999999999
                Dim lab3 As Integer = 999999999
                Dim lab4 As Integer = 999999999
                Dim lab5 As Integer = 999999999
                Dim lab6 As Integer = 999999999


                aServiceData(idx) = New ServiceData(MyParent, "aServiceData(" + idx.ToString + ")")

                'search Diagnos
                If dr("IDDIAGNOS") > 0 Then
                    ' Each line diagnosis is matched against DxList and its 1-based position
                    ' becomes the pointer. A line diagnosis that is not among the claim's six
                    ' keeps the 999999999 marker and ends up as 0.
                    For j = 0 To DxList.Count - 1
                        If DxList(j) = dr("IDDIAGNOS") Then
                            lab1 = j + 1
                            Exit For
                        End If
                    Next
                End If

                'search Diagnos2
                If dr("IDDIAGNOS2") > 0 Then
                    For j = 0 To DxList.Count - 1
                        If DxList(j) = dr("IDDIAGNOS2") Then
                            lab2 = j + 1
                            Exit For
                        End If
                    Next
                End If

                'search Diagnos3
                If dr("IDDIAGNOS3") > 0 Then
                    For j = 0 To DxList.Count - 1
                        If DxList(j) = dr("IDDIAGNOS3") Then
                            lab3 = j + 1
                            Exit For
                        End If
                    Next
                End If


                'search Diagnos4
                If dr("IDDIAGNOS4") > 0 Then
                    For j = 0 To DxList.Count - 1
                        If DxList(j) = dr("IDDIAGNOS4") Then
                            lab4 = j + 1
                            Exit For
                        End If
                    Next
                End If


                'search Diagnos5
                If dr("IDDIAGNOS5") > 0 Then
                    For j = 0 To DxList.Count - 1
                        If DxList(j) = dr("IDDIAGNOS5") Then
                            lab5 = j + 1
                            Exit For
                        End If
                    Next
                End If

                'search Diagnos6
                If dr("IDDIAGNOS6") > 0 Then
                    For j = 0 To DxList.Count - 1
                        If DxList(j) = dr("IDDIAGNOS6") Then
                            lab6 = j + 1
                            Exit For
                        End If
                    Next
                End If

                Dim continueFlag = True
                ' Each pass calls swap on every adjacent pair found out of order. The loop repeats
                ' until a pass finds none, so it ends with lab1 to lab6 in ascending order. Equal
                ' pointers from two line diagnoses matching the same claim diagnosis are both
                ' kept.
                Do While continueFlag
                    continueFlag = False
                    If lab1 > lab2 Then
                        swap(lab1, lab2)
                        continueFlag = True
                    End If
                    If lab2 > lab3 Then
                        swap(lab2, lab3)
                        continueFlag = True
                    End If
                    If lab3 > lab4 Then
                        swap(lab3, lab4)
                        continueFlag = True
                    End If
                    If lab4 > lab5 Then
                        swap(lab4, lab5)
                        continueFlag = True
                    End If
                    If lab5 > lab6 Then
                        swap(lab5, lab6)
                        continueFlag = True
                    End If
                Loop

                ' After ordering, the markers become 0. A line whose diagnoses sit at positions 3
                ' and 1 of DxList is loaded with pointers 1, 3, 0, 0, 0, 0.
                If lab1 = 999999999 Then lab1 = 0
                If lab2 = 999999999 Then lab2 = 0
                If lab3 = 999999999 Then lab3 = 0
                If lab4 = 999999999 Then lab4 = 0
                If lab5 = 999999999 Then lab5 = 0
                If lab6 = 999999999 Then lab6 = 0

                ' Each line gets its diagnosis pointers, the anesthesia minutes, its 0-based
                ' index, the claim and billed-insurance rows, and the primary carrier's PB33 after
                ' any independent swap. That carrier row is read here without a Nothing check.
                aServiceData(idx).Load(dr, lab1, lab2, lab3, lab4, lab5, lab6, MinutesAnsthesia, idx, IsOnly1Pt, rwClaim, rwInsuranceCarrPri("PB33"), typeIndex, rwClaim("ID"), rwBilledInsur)
                If idx = 0 Then
                    ' The minute charge is added only to the first line and only after its Load,
                    ' which must already have created oServiceLine_SV2 and set dCharged. A first
                    ' line charged 100 with MINUTCHARG 25 ends at 125.
                    aServiceData(idx).oServiceLine_SV2.dCharged += Claim_CLM.dMinutCharg
                End If
                idx += 1
            Next

            ' Anesthesia Minutes
            If LC_AnesthesiaMinutes AndAlso typeIndex = PRIMARY AndAlso rwClaim("ANESFROM") <> "" Then
                Try
                    AnesFrom = DateTime.ParseExact(rwClaim("ANESFROM"), "HH:mm", ci)
                Catch ex As Exception
                    AnesFrom = #12/30/1899#
                End Try
                Try
                    AnesTo = DateTime.ParseExact(rwClaim("ANESTO"), "HH:mm", ci)
                Catch ex As Exception
                    AnesTo = #12/30/1899#
                End Try
                If AnesFrom <> #12/30/1899# And AnesTo <> #12/30/1899# Then
                    Dim d3 As TimeSpan = AnesTo.Subtract(AnesFrom)
                    If d3.Ticks < 0 Then
                        d3 = d3.Add(New TimeSpan(1, 0, 0, 0))
                    End If

                    ' Two figures are reported side by side: the stored TOTMINUTES and the minutes
                    ' between the two times, recomputed with the same midnight rule as above.
                    Dim anestMinutes As Decimal = rwClaim("TOTMINUTES")
                    Dim billedMinutes As Decimal = d3.TotalMinutes
                    Dim timeFrom As String = rwClaim("ANESFROM")
                    Dim timeTo As String = rwClaim("ANESTO")

                    oAnesthesia_NTE = New Section(MyParent, "oAnesthesia_NTE")
                    ' Both counts are formatted with "##0", which rounds to a whole number.
                    ' TOTMINUTES 60 and a 75-minute span end the note with "=60 MIN-BILLED TIME=75
                    ' MIN~", after the two times formatted by GetTimeMilString.
                    oAnesthesia_NTE.Value.Add("NTE*ADD*" + "TIME " & GetTimeMilString(timeFrom) & "-" & GetTimeMilString(timeTo) + "=" + anestMinutes.ToString("##0") + " MIN" + "-BILLED TIME=" + billedMinutes.ToString("##0") + " MIN~")
                End If
            End If

        End Sub

    End Class

End Class
