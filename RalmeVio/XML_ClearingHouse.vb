' Builds one XML claims file from a list of claim IDs. GenerateXML reads each claim row and the
' rows tied to it, fills a DOCUMENTUBCLAIM with header, patient, payer, code-set and service-line
' data, then writes the whole UBClaimsDataDocument with XmlSerializer. InitObj runs on every
' generated object before its fields are set, so string members start as "" rather than Nothing.
' The private helpers turn stored IDs into trimmed code strings and dates into eight-digit text.
' The counter overloads also record, through a ByRef string, whether code slots were filled, and
' that string becomes the matching SEQ field.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Data.OleDb
Public Class XML_ClearingHouse

    ''' <summary>
    ''' Result of a diagnosis or procedure lookup. The defaults of 0, "" and 0 are what callers get
    ''' back when the ID is not positive or no row is found, so callers can read .Code without a
    ''' Nothing check.
    ''' </summary>
    Private Class DiagCode
        Public Id As Integer = 0
        Public Code As String = ""
        ''' <summary>
        ''' Ver stays 0 when the VER column is DBNull. Callers test only for 3, so every other value
        ''' takes the non-3 branch.
        ''' </summary>
        Public Ver As Integer = 0
    End Class
    ''' <summary>
    ''' Sets every String-typed public property of obj to "" by calling its setter through
    ''' reflection. Later code calls Trim on properties that may never have been assigned, such as
    ''' the admitting diagnosis when there is no procedure row, and this keeps those calls from
    ''' meeting Nothing. It also makes the serializer write an empty element for an unset string
    ''' instead of leaving it out.
    ''' </summary>
    Public Sub InitObj(obj As Object)
        Dim p As Reflection.PropertyInfo() = obj.GetType().GetProperties
        For c As Integer = 0 To p.Length - 1
            ' The test compares the simple type name, so only System.String properties are
            ' touched. Integer, enum and array properties keep their defaults, and array members
            ' stay Nothing until they are assigned.
            If p(c).PropertyType.Name = "String" Then
                Dim s As String = ""
                ' The argument array is sized to the setter's parameter count, which is one for an
                ' ordinary property, and slot 0 receives "". GetSetMethod is used without a check,
                ' so every String property reached here needs a public setter.
                Dim args(p(c).GetSetMethod.GetParameters.Length - 1) As Object
                args(0) = s
                p(c).GetSetMethod.Invoke(obj, args)
            End If
        Next

    End Sub
    ''' <summary>
    ''' arIdClaims holds claim IDs, and each one's ToString is placed straight into query text.
    ''' BillTo is copied into CONTROLLINGPAYER for every claim. fileName is created or overwritten.
    ''' When the list is empty nothing is read and no file is written.
    ''' </summary>
    Public Sub GenerateXML(arIdClaims As ArrayList, fileName As String, BillTo As Char)
        If arIdClaims.Count > 0 Then
            Dim XML As New UBClaimsDataDocument
            Dim CLAIMS As New List(Of DOCUMENTUBCLAIM)
            ' These row variables are declared outside the loop, so their values carry over from
            ' one claim to the next. The payer rows are only reassigned when the claim's payer ID
            ' is positive, which is why the payer blocks below test the ID again before using
            ' them.
            Dim dr As DataRow
            Dim drPATINFO As DataRow = Nothing
            Dim drPATACCOUNT As DataRow = Nothing
            Dim drPHYS As DataRow = Nothing
            Dim drATTN As DataRow = Nothing
            Dim drFACILITY As DataRow = Nothing
            Dim drUBVAL As DataRow = Nothing
            Dim drOCCUR As DataRow = Nothing
            Dim drINSPRI As DataRow = Nothing
            Dim drINSSEC As DataRow = Nothing
            Dim drUBPROC As DataRow = Nothing
            Dim drINSelfPRI As DataRow = Nothing
            Dim drINSelfSEC As DataRow = Nothing
            ' Each claim object is initialized and added to CLAIMS before its row is read. An ID
            ' with no matching claim row therefore still produces a claim in the output, with all
            ' its strings empty.
            For i As Integer = 0 To arIdClaims.Count - 1
                Dim CLAIM As New DOCUMENTUBCLAIM
                InitObj(CLAIM)
                CLAIMS.Add(CLAIM)
                dr = DM.GetDataRow("SELECT CLAIMS.* FROM CLAIMS WHERE CLAIMS.ID = " & arIdClaims(i).ToString)
                If dr IsNot Nothing Then
                    ' Both patient rows are keyed by IDPATIENT. The first gives the record number,
                    ' account number and the patient's own name. The second gives the address,
                    ' DOB, sex, the ISGRN and ISSIGN flags and the guarantor columns.
                    drPATINFO = DM.Patient.GetRowById1(dr("IDPATIENT"))
                    drPATACCOUNT = DM.Patient.GetRowById2(dr("IDPATIENT"))
                    drPHYS = DM.Phys.GetRowById(dr("IDRENDPROV"))
                    drUBPROC = DM.UBProcs.GetRowByIdClaim(dr("ID"))


                    DM.Phys.GetRowById(dr("IDREFPROV"))
                    drATTN = DM.Phys.GetRowById(dr("IDATNDPROV"))
                    drFACILITY = DM.Facility.GetRowById(dr("IDFACILITY"))
                    ' Value codes come from drUBVAL. Occurrence spans, occurrence codes and
                    ' condition codes all come from drOCCUR.
                    drUBVAL = DM.UB04ClaimValueCodes.GetRowByIdClaim(dr("ID"))
                    drOCCUR = DM.ClaimsOccurNCond.GetRowByIdClaim(dr("ID"))
                    ' A payer takes two hops: the claim's insurance row gives IDINSUR, which then
                    ' selects the payer row that supplies the name, identifier, PB33 and
                    ' ASSIGNMENT columns.
                    If CInt(dr("IDINSURPRI")) > 0 Then
                        drINSelfPRI = DM.GetClaimInsRowById(dr("IDINSURPRI"))
                        drINSPRI = DM.Insur.GetRowById(drINSelfPRI("IDINSUR"))
                    End If


                    If CInt(dr("IDINSURSEC")) > 0 Then
                        drINSelfSEC = DM.GetClaimInsRowById(dr("IDINSURSEC"))
                        drINSSEC = DM.Insur.GetRowById(drINSelfSEC("IDINSUR"))
                    End If

                    CLAIM.CLAIMID = dr("ID").ToString
                    CLAIM.UNIQUECLAIMID = dr("ID").ToString
                    ' The billing date is always the current date at run time, formatted by
                    ' GetDate.
                    CLAIM.BILLINGDATE = GetDate(Today)
                    If drUBPROC IsNot Nothing Then
                        ' The admitting diagnosis is filled only when a UB procedure row exists.
                        ' Otherwise it keeps the "" set by InitObj.
                        CLAIM.DIAGNOSISADMITTING = GetDiagnosCode(drUBPROC("IDADMITDX")).Code
                    End If

                    ' Qualifier rule: a non-blank admitting diagnosis gives "BJ". Otherwise a
                    ' positive admission source ID gives "ZZ". Otherwise the qualifier stays "".
                    If CLAIM.DIAGNOSISADMITTING.Trim <> "" Then
                        CLAIM.DIAGNOSISADMITTINGQUAL = "BJ"
                    ElseIf CInt(dr("IDADMSRC")) > 0 Then
                        CLAIM.DIAGNOSISADMITTINGQUAL = "ZZ"
                    End If

                    CLAIM.TAXSUBID = ""
                    ' A hospital date equal to the sentinel date GetDate checks for becomes "".
                    CLAIM.DTEHOSPITALFROM = GetDate(CDate(dr("HOSPFROM")))
                    CLAIM.DTEHOSPITALTO = GetDate(CDate(dr("HOSPTO")))
                    ' The same admission-hour lookup returns the start time when the flag is True
                    ' and the end time when it is False, so the two calls use different ID
                    ' columns.
                    CLAIM.DTEHOSPITALFROMTIME = GetTimeHospitalized(dr("IDADMHR"), True)
                    CLAIM.DTEHOSPITALTOTIME = GetTimeHospitalized(dr("IDDISCRGHR"), False)

                    ' A positive facility ID selects facility billing: billing data from the
                    ' facility columns, pay-to data from its P-prefixed columns, and provider code
                    ' PT. Otherwise billing data comes from the rendering physician with code BI,
                    ' and no pay-to organization fields are filled.
                    If CInt(dr("IDFACILITY")) > 0 Then
                        CLAIM.BILLINGNAME = CStr(drFACILITY("FACILITY")).Trim
                        CLAIM.BILLINGADDR1 = drFACILITY("ADDRESS").ToString.Trim
                        CLAIM.BILLINGCITY = drFACILITY("CITY").ToString.Trim
                        CLAIM.BILLINGSTATE = DM.States.GetCodeById(drFACILITY("IDSTATE")).Trim
                        CLAIM.BILLINGZIP = GetZipText(drFACILITY, "ZIP", "ZIPEXT").Trim
                        CLAIM.PAYTOORGANIZATIONID = drFACILITY("FACNPI").ToString.Trim

                        CLAIM.CONTROLLINGPAYER = BillTo
                        CLAIM.BILLING_PAYTOPROVIDERCODE = billpaytotype.PT

                        CLAIM.PAYTOORGANIZATION = CStr(drFACILITY("PNAME")).Trim
                        CLAIM.PAYTOORGADDR1 = drFACILITY("PADDRESS").ToString.Trim
                        CLAIM.PAYTOORGCITY = drFACILITY("PCITY").ToString.Trim
                        CLAIM.PAYTOORGSTATE = DM.States.GetCodeById(drFACILITY("PIDSTATE")).Trim
                        CLAIM.PAYTOORGZIP = GetZipText(drFACILITY, "PZIP", "PZIPEXT").Trim
                        CLAIM.PAYTOORGIDQUALIFIER = "XX"
                        CLAIM.CONTROLLINGPAYER = BillTo

                        ' BILLINGID and TAXID both take the facility NPI column. The tax ID type
                        ' is set only when that value is non-blank.
                        CLAIM.BILLINGID = drFACILITY("FACNPI").ToString.Trim
                        CLAIM.TAXID = drFACILITY("FACNPI").ToString.Trim
                        If CLAIM.TAXID.Trim <> "" Then
                            CLAIM.TAXIDTYPE = "XX"
                        End If
                    Else
                        CLAIM.BILLINGNAME = DM.Phys.GetFullName(drPHYS)
                        CLAIM.BILLINGADDR1 = drPHYS("ADDRESS1").ToString.Trim
                        CLAIM.BILLINGCITY = drPHYS("CITY").ToString.Trim
                        CLAIM.BILLINGSTATE = DM.States.GetCodeById(drPHYS("IDSTATE")).Trim
                        CLAIM.BILLINGZIP = GetZipText(drPHYS, "ZIP", "ZIPEXT").Trim
                        CLAIM.CONTROLLINGPAYER = BillTo
                        CLAIM.BILLINGID = CStr(drPHYS("PROVNPI")).Trim
                        CLAIM.BILLING_PAYTOPROVIDERCODE = billpaytotype.BI
                    End If


                    ' Admission source, admission type and discharge status are each looked up by
                    ' their stored ID and trimmed.
                    CLAIM.ADMISSIONSRCCODE = DM.AdmCodes.GetCodeById(dr("IDADMSRC")).Trim
                    CLAIM.ADMISSIONTYPECODE = DM.AdmTypes.GetCodeById(dr("IDADMTYPE")).Trim
                    CLAIM.PATIENTDSCHSTATUS = DM.PatStat.GetCodeById(dr("IDPATSTAT")).Trim
                    CLAIM.MEDICALRECORDNUMBER = drPATINFO("PATRECNUM").ToString.Trim
                    ' When ISGRN is set, the name and address come from the GR-prefixed guarantor
                    ' columns of the account row and PATIENTISINSURED is Y. Otherwise the name
                    ' comes from the patient info row, the address from the account row, and the
                    ' flag is N. DOB and sex come from the account row in both cases.
                    If drPATACCOUNT("ISGRN") Then
                        CLAIM.PATIENTISINSURED = yesnotype.Y
                        CLAIM.PATIENTFIRSTNAME = CStr(drPATACCOUNT("GRFIRSTNAM")).Trim
                        CLAIM.PATIENTLASTNAME = CStr(drPATACCOUNT("GRLASTNAME")).Trim
                        CLAIM.PATIENTMIDDLEINIT = CStr(drPATACCOUNT("GRMIDNAME")).Trim
                        CLAIM.PATIENTPRIMARYIDQUAL = ""
                        CLAIM.PATIENTPRIMARYID = ""
                        CLAIM.PATIENTADDR1 = drPATACCOUNT("GRADDRESS1").ToString.Trim
                        CLAIM.PATIENTADDR2 = drPATACCOUNT("GRADDRESS2").ToString.Trim
                        CLAIM.PATIENTCITY = CStr(drPATACCOUNT("GRCITY")).Trim
                        CLAIM.PATIENTSTATE = DM.States.GetCodeById(drPATACCOUNT("GRIDSTATE")).Trim
                        CLAIM.PATIENTZIP = GetZipText(drPATACCOUNT, "GRZIPCODE", "GRZIPEXT")
                        CLAIM.PATIENTDOB = GetDate(drPATACCOUNT("DOB"))
                        CLAIM.PATIENTSEX = drPATACCOUNT("SEX").ToString.Trim
                    Else
                        CLAIM.PATIENTISINSURED = yesnotype.N
                        CLAIM.PATIENTFIRSTNAME = drPATINFO("FIRSTNAME").ToString.Trim
                        CLAIM.PATIENTLASTNAME = drPATINFO("LASTNAME").ToString.Trim
                        CLAIM.PATIENTMIDDLEINIT = drPATINFO("MIDDLENAME").ToString.Trim
                        CLAIM.PATIENTPRIMARYIDQUAL = ""
                        CLAIM.PATIENTPRIMARYID = ""
                        CLAIM.PATIENTADDR1 = drPATACCOUNT("ADDRESS1").ToString.Trim
                        CLAIM.PATIENTADDR2 = drPATACCOUNT("ADDRESS2").ToString.Trim
                        CLAIM.PATIENTCITY = drPATACCOUNT("CITY").ToString.Trim
                        CLAIM.PATIENTSTATE = DM.States.GetCodeById(drPATACCOUNT("IDSTATE")).Trim
                        CLAIM.PATIENTZIP = GetZipText(drPATACCOUNT, "ZIPCODE", "ZIPEXT")
                        CLAIM.PATIENTDOB = GetDate(drPATACCOUNT("DOB"))
                        CLAIM.PATIENTSEX = drPATACCOUNT("SEX").ToString.Trim
                    End If

                    ' The principal procedure date and qualifier are written only when the
                    ' looked-up code is non-blank. A missing row or a zero ID leaves all three
                    ' fields empty.
                    If drUBPROC IsNot Nothing Then
                        Dim diagInfo As New DiagCode 'gets icd code and value either ver 3 or icd10
                        diagInfo = GetDiagnosCode(drUBPROC("IDPRINPROC"))
                        CLAIM.PROCEDURECODEPRINCIPAL = diagInfo.Code
                        If CLAIM.PROCEDURECODEPRINCIPAL.Trim <> "" Then
                            CLAIM.PROCEDUREDATEPRINCIPAL = GetDate(drUBPROC("PRINDATE"))
                            If diagInfo.Ver = 3 Then
                                CLAIM.PROCEDURECODEQUALFIER = principalproccodequaltype.BR 'icd9 uses BR, icd10 uses BP
                            Else
                                CLAIM.PROCEDURECODEQUALFIER = principalproccodequaltype.BP
                            End If
                        End If
                    End If
                    CLAIM.PATIENTACCTNUMBER = drPATINFO("PAN").ToString.Trim
                    CLAIM.DRGGROUPCODE = dr("PPSCODE").ToString.Trim


                    ' Example for a bill type code "0137": CLMFREQCODE takes the last character,
                    ' "7". The length-4 rule then keeps characters 1 and 2, "13". A
                    ' three-character code such as "137" gives the same result through the first
                    ' two characters. Once a three-character code has been cut to two, the
                    ' length-4 test no longer matches.
                    If CInt(dr("IDBILLTYPE")) > 0 Then
                        CLAIM.TYPEOFBILL = DM.BillTypes.GetCodeById(dr("IDBILLTYPE"))
                        If CLAIM.TYPEOFBILL.Trim.Length >= 1 Then
                            CLAIM.CLMFREQCODE = CLAIM.TYPEOFBILL.Substring(CLAIM.TYPEOFBILL.Trim.Length - 1)
                        End If
                        If CLAIM.TYPEOFBILL.Trim.Length = 3 Then
                            CLAIM.TYPEOFBILL = CLAIM.TYPEOFBILL.Substring(0, 2) '=01
                        End If
                        If CLAIM.TYPEOFBILL.Trim.Length = 4 Then
                            CLAIM.TYPEOFBILL = CLAIM.TYPEOFBILL.Substring(1, 2) '=24
                        End If
                    End If
                    CLAIM.EOBINDICATOR = yesnotype.N
                    CLAIM.TOTALCHARGE = dr("TOTALCHARG").ToString
                    ' The statement period reuses the hospital from and to dates, so an empty
                    ' hospital date gives an empty statement date as well.
                    CLAIM.DTESTATEMENTFROM = GetDate(dr("HOSPFROM"))
                    CLAIM.DTESTATEMENTTO = GetDate(dr("HOSPTO"))
                    ' The principal diagnosis uses the one-argument lookup, so it does not touch
                    ' any sequence counter.
                    CLAIM.DIAGNOSISPRINCIPAL = GetDiagnosCode(dr("IDPRINDIAG")).Code
                    'job to get associated ions to claim
                    Dim INS As New List(Of DOCUMENTUBCLAIMUBPAYERINS)
                    ' Primary payer block. It runs only when the claim's primary ID is positive
                    ' and an insurance row was found, and it always produces sequence "1" with
                    ' responsibility "P". The qualifier "MI" is set only when the insured ID is
                    ' non-blank.
                    If CInt(dr("IDINSURPRI")) > 0 AndAlso drINSelfPRI IsNot Nothing Then
                        Dim Insur As New DOCUMENTUBCLAIMUBPAYERINS
                        InitObj(Insur)
                        INS.Add(Insur)
                        Insur.PAYERSEQ = "1" 'must be string

                        Insur.PAYERRESPONSIBILITYCODE = "P"
                        Insur.INSUREDID = drINSelfPRI("IDNO").ToString.Trim
                        If Insur.INSUREDID.Trim <> "" Then

                            Insur.INSUREDIDQUAL = "MI"
                        End If

                        ' Because the relationship code is set to Item18 just before the test that
                        ' follows, that test takes its Else branch. The insured's name, address,
                        ' DOB and sex are then filled from the patient rows, not from the
                        ' insurance row.
                        Insur.RELATIONSHIPCODE = relationshipcodetype.Item18
                        ' PB33 from the payer row is mapped to a claim filing code by
                        ' GetClaimFileCode.
                        Insur.CLMFILECODE = GetClaimFileCode(drINSPRI("PB33"))

                        ' Attending doctor fields are copied only when that physician row exists.
                        ' The "XX" qualifier is added only with a non-blank NPI.
                        If drATTN IsNot Nothing Then
                            Insur.ATTENDINGDOCTAXONOMYCODE = drATTN("TAXONOMY").ToString.Trim
                            Insur.ATTENDINGDOCFIRST = drATTN("FIRSTNAME").ToString.Trim
                            Insur.ATTENDINGDOCID = drATTN("PROVNPI").ToString.Trim
                            If Insur.ATTENDINGDOCID.Trim <> "" Then
                                Insur.ATTENDINGDOCIDQUAL = "XX"
                            End If
                            Insur.ATTENDINGDOCLAST = drATTN("LASTNAME").ToString.Trim
                            Insur.ATTENDINGDOCMIDDLE = drATTN("MIDDLENAME").ToString.Trim
                            Insur.ATTENDINGDOCTYPE = entitytype.Item1
                        End If

                        If CInt(drPHYS("IDENITY")) = C_ID_PERSON Then
                            Insur.INSUREDENTITYTYPE = entitytype.Item1
                        Else
                            Insur.INSUREDENTITYTYPE = entitytype.Item1
                        End If

                        If Insur.RELATIONSHIPCODE <> relationshipcodetype.Item18 Then
                            Insur.INSUREDLASTNAME = drINSelfPRI("LASTNAME").ToString.Trim
                            Insur.INSUREDFIRSTNAME = drINSelfPRI("FIRSTNAM").ToString.Trim
                            Insur.INSUREDID = drINSelfPRI("IDNO").ToString.Trim
                            Insur.INSUREDADDR1 = drINSelfPRI("ADDRESS").ToString.Trim
                            Insur.INSUREDCITY = drINSelfPRI("CITY").ToString.Trim
                            Insur.INSUREDSTATE = DM.States.GetCodeById(drINSelfPRI("IDSTATE")).Trim
                            Insur.INSUREDZIP = GetZipText(drINSelfPRI, "ZIPCODE", "ZIPEXT")
                            Insur.INSUREDDOB = GetDate(drINSelfPRI("DOB"))
                            Insur.INSUREDSEX = drINSelfPRI("SEX").ToString.Trim.ToUpper
                        Else
                            Insur.INSUREDLASTNAME = drPATINFO("LASTNAME").ToString.Trim
                            Insur.INSUREDFIRSTNAME = drPATINFO("FIRSTNAME").ToString.Trim
                            Insur.INSUREDADDR1 = drPATACCOUNT("ADDRESS1").ToString.Trim
                            Insur.INSUREDADDR2 = drPATACCOUNT("ADDRESS2").ToString.Trim
                            Insur.INSUREDCITY = drPATACCOUNT("CITY").ToString.Trim
                            Insur.INSUREDSTATE = DM.States.GetCodeById(drPATACCOUNT("IDSTATE")).Trim
                            Insur.INSUREDZIP = GetZipText(drPATACCOUNT, "ZIPCODE", "ZIPEXT")
                            Insur.INSUREDDOB = GetDate(drPATACCOUNT("DOB"))
                            Insur.INSUREDSEX = drPATACCOUNT("SEX").ToString.Trim.ToUpper
                        End If

                        ' The payer ID qualifier is always PI, with the payer ID taken from the
                        ' IDENTIF column of the payer row. The provider signature indicator is
                        ' always Y.
                        Insur.PAYERNAME = drINSPRI("NAME").ToString.Trim
                        Insur.PAYERIDQUALIFIER = payerqualtype.PI
                        Insur.PAYERID = drINSPRI("IDENTIF").ToString.Trim
                        Insur.PROVSIGNATUREIND = yesnotype.Y
                        ' Assignment of benefits is Y when the payer's ASSIGNMENT column holds any
                        ' non-blank text, and N otherwise.
                        If drINSPRI("ASSIGNMENT").ToString.Trim.Length > 0 Then
                            Insur.BENEFITSASSIGNMENTIND = yesnotype.Y
                        Else
                            Insur.BENEFITSASSIGNMENTIND = yesnotype.N
                        End If

                        If drPATACCOUNT("ISSIGN") Then
                            Insur.RELEASEOFINFO = releaseinfocodetype.Y
                        Else
                            Insur.RELEASEOFINFO = releaseinfocodetype.Y
                        End If

                        ' The secondary ID is the facility's PTAXID with dashes removed, so
                        ' "12-345" becomes "12345". The qualifier is "EI" when PISEIN is true and
                        ' "SY" when it is false. It stays "" when the ID is empty. The same rule
                        ' is used for the pay-to and service-line IDs below.
                        Dim UBPAYERINSIDS As New List(Of DOCUMENTUBCLAIMUBPAYERINSUBPAYERINSIDS)
                        Dim PAYERINSID As New DOCUMENTUBCLAIMUBPAYERINSUBPAYERINSIDS
                        InitObj(PAYERINSID)
                        PAYERINSID.SECONDARYID = drFACILITY("PTAXID").ToString.Trim.Replace("-", "")
                        If PAYERINSID.SECONDARYID.Trim <> "" Then
                            If drFACILITY("PISEIN") Then
                                PAYERINSID.SECONDARYIDQUAL = "EI"
                            Else
                                PAYERINSID.SECONDARYIDQUAL = "SY"
                            End If
                        End If
                        UBPAYERINSIDS.Add(PAYERINSID)
                        Insur.UBPAYERINSIDS = UBPAYERINSIDS.ToArray
                    End If
                    ' Secondary payer block, the same as the primary one but with sequence "2",
                    ' responsibility "S" and the secondary insurance and payer rows.
                    If CInt(dr("IDINSURSEC")) > 0 AndAlso drINSelfSEC IsNot Nothing Then
                        Dim Insur As New DOCUMENTUBCLAIMUBPAYERINS
                        InitObj(Insur)
                        INS.Add(Insur)
                        Insur.PAYERSEQ = "2"
                        Insur.PAYERRESPONSIBILITYCODE = "S"
                        Insur.INSUREDID = drINSelfSEC("IDNO").ToString.Trim
                        If Insur.INSUREDID.Trim <> "" Then
                            Insur.INSUREDIDQUAL = "MI"
                        End If
                        Insur.RELATIONSHIPCODE = relationshipcodetype.Item18
                        Insur.CLMFILECODE = GetClaimFileCode(drINSSEC("PB33"))

                        If drATTN IsNot Nothing Then
                            Insur.ATTENDINGDOCFIRST = drATTN("FIRSTNAME").ToString.Trim
                            Insur.ATTENDINGDOCID = drATTN("PROVNPI").ToString.Trim
                            If Insur.ATTENDINGDOCID.Trim <> "" Then
                                Insur.ATTENDINGDOCIDQUAL = "XX"
                            End If
                            Insur.ATTENDINGDOCLAST = drATTN("LASTNAME").ToString.Trim
                            Insur.ATTENDINGDOCMIDDLE = drATTN("MIDDLENAME").ToString.Trim
                            Insur.ATTENDINGDOCTAXONOMYCODE = drATTN("TAXONOMY").ToString.Trim
                            Insur.ATTENDINGDOCTYPE = entitytype.Item1
                        End If

                        If CInt(drPHYS("IDENITY")) = C_ID_PERSON Then
                            Insur.INSUREDENTITYTYPE = entitytype.Item1
                        Else
                            Insur.INSUREDENTITYTYPE = entitytype.Item1
                        End If

                        If Insur.RELATIONSHIPCODE <> relationshipcodetype.Item18 Then
                            Insur.INSUREDLASTNAME = drINSelfSEC("LASTNAME").ToString.Trim
                            Insur.INSUREDFIRSTNAME = drINSelfSEC("FIRSTNAM").ToString.Trim
                            Insur.INSUREDID = drINSelfSEC("IDNO").ToString.Trim
                            Insur.INSUREDADDR1 = drINSelfSEC("ADDRESS").ToString.Trim
                            Insur.INSUREDCITY = drINSelfSEC("CITY").ToString.Trim
                            Insur.INSUREDSTATE = DM.States.GetCodeById(drINSelfSEC("IDSTATE")).Trim
                            Insur.INSUREDZIP = GetZipText(drINSelfSEC, "ZIPCODE", "ZIPEXT")
                            Insur.INSUREDDOB = GetDate(drINSelfSEC("DOB"))
                            Insur.INSUREDSEX = drINSelfSEC("SEX").ToString.Trim.ToUpper
                        Else
                            Insur.INSUREDLASTNAME = drPATINFO("LASTNAME").ToString.Trim
                            Insur.INSUREDFIRSTNAME = drPATINFO("FIRSTNAME").ToString.Trim


                            Insur.INSUREDADDR1 = drPATACCOUNT("ADDRESS1").ToString.Trim
                            Insur.INSUREDADDR2 = drPATACCOUNT("ADDRESS2").ToString.Trim
                            Insur.INSUREDCITY = drPATACCOUNT("CITY").ToString.Trim
                            Insur.INSUREDSTATE = DM.States.GetCodeById(drPATACCOUNT("IDSTATE")).Trim
                            Insur.INSUREDZIP = GetZipText(drPATACCOUNT, "ZIPCODE", "ZIPEXT")
                            Insur.INSUREDDOB = GetDate(drPATACCOUNT("DOB"))
                            Insur.INSUREDSEX = drPATACCOUNT("SEX").ToString.Trim.ToUpper
                        End If

                        Insur.PAYERNAME = drINSSEC("NAME").ToString.Trim
                        Insur.PAYERIDQUALIFIER = payerqualtype.PI
                        Insur.PAYERID = drINSSEC("IDENTIF").ToString.Trim
                        Insur.PROVSIGNATUREIND = yesnotype.Y
                        If drINSSEC("ASSIGNMENT").ToString.Trim.Length > 0 Then
                            Insur.BENEFITSASSIGNMENTIND = yesnotype.Y
                        Else
                            Insur.BENEFITSASSIGNMENTIND = yesnotype.N
                        End If


                        If drPATACCOUNT("ISSIGN") Then
                            Insur.RELEASEOFINFO = releaseinfocodetype.Y
                        Else
                            Insur.RELEASEOFINFO = releaseinfocodetype.Y
                        End If

                        Dim UBPAYERINSIDS As New List(Of DOCUMENTUBCLAIMUBPAYERINSUBPAYERINSIDS)
                        Dim PAYERINSID As New DOCUMENTUBCLAIMUBPAYERINSUBPAYERINSIDS
                        InitObj(PAYERINSID)
                        PAYERINSID.SECONDARYID = drFACILITY("PTAXID").ToString.Trim.Replace("-", "")
                        If PAYERINSID.SECONDARYID.Trim <> "" Then
                            If drFACILITY("PISEIN") Then
                                PAYERINSID.SECONDARYIDQUAL = "EI"
                            Else
                                PAYERINSID.SECONDARYIDQUAL = "SY"
                            End If
                        End If
                        UBPAYERINSIDS.Add(PAYERINSID)
                        Insur.UBPAYERINSIDS = UBPAYERINSIDS.ToArray
                    End If
                    ' UBPAYERINS ends with zero, one or two entries, with the primary payer first
                    ' whenever both are present.
                    CLAIM.UBPAYERINS = INS.ToArray
                    'this is replace billingprovider data
                    Dim ClaimId As New List(Of DOCUMENTUBCLAIMUBCLAIMIDBILLING)
                    ' There is always exactly one billing ID entry, with sequence "1", the
                    ' facility COMMERCID and qualifier ref2010.EI.
                    Dim facility As New DOCUMENTUBCLAIMUBCLAIMIDBILLING
                    InitObj(facility)
                    facility.CLAIMIDSEQ = "1"
                    facility.BILLINGPROVSECONDARYID = drFACILITY("COMMERCID").ToString.Trim
                    facility.BILLINGPROVSECONDARYIDQUAL = ref2010.EI
                    ClaimId.Add(facility)
                    CLAIM.UBCLAIMIDBILLING = ClaimId.ToArray

                    'this is replace billingprovider data
                    Dim ClaimPayTo As New List(Of DOCUMENTUBCLAIMUBCLAIMIDPAYTO)
                    ' There is always exactly one pay-to ID entry, with sequence "1", using the
                    ' same PTAXID and PISEIN rule as the payer secondary IDs.
                    Dim PayTo As New DOCUMENTUBCLAIMUBCLAIMIDPAYTO
                    InitObj(PayTo)
                    PayTo.CLAIMIDSEQ = "1"
                    PayTo.PAYTOORGADDITIONALID = drFACILITY("PTAXID").ToString.Trim.Replace("-", "")

                    If PayTo.PAYTOORGADDITIONALID.Trim <> "" Then
                        If drFACILITY("PISEIN") Then
                            PayTo.PAYTOORGADDITIONALIDQUAL = "EI"
                        Else
                            PayTo.PAYTOORGADDITIONALIDQUAL = "SY"
                        End If
                    End If
                    ClaimPayTo.Add(PayTo)
                    CLAIM.UBCLAIMIDPAYTO = ClaimPayTo.ToArray

                    'No Data currently send this but nothing in note
                    Dim ClaimNotes As New List(Of DOCUMENTUBCLAIMUBCLAIMNOTE)
                    ' A single note object is sent with every string empty.
                    Dim Notes As New DOCUMENTUBCLAIMUBCLAIMNOTE
                    InitObj(Notes)
                    ClaimNotes.Add(Notes)

                    CLAIM.UBCLAIMNOTE = ClaimNotes.ToArray

                    ' There are twelve diagnosis slots. Slots 7 to 12 read columns whose names end
                    ' in the letters G to L, not in digits. Each call goes through the counter
                    ' overload, so CODESEQ ends as "1" if any of the twelve IDs is positive, and
                    ' "" otherwise.
                    Dim ClaimDiag As New List(Of DOCUMENTUBCLAIMUBCLAIMCODESDIAGNOSIS)
                    Dim Diag As New DOCUMENTUBCLAIMUBCLAIMCODESDIAGNOSIS
                    InitObj(Diag)

                    Dim CodeSeq As String = ""
                    Diag.DIAGNOSIS1 = GetDiagnosCode(dr("IDDIAGNOS1"), CodeSeq).Code
                    Diag.DIAGNOSIS2 = GetDiagnosCode(dr("IDDIAGNOS2"), CodeSeq).Code
                    Diag.DIAGNOSIS3 = GetDiagnosCode(dr("IDDIAGNOS3"), CodeSeq).Code
                    Diag.DIAGNOSIS4 = GetDiagnosCode(dr("IDDIAGNOS4"), CodeSeq).Code
                    Diag.DIAGNOSIS5 = GetDiagnosCode(dr("IDDIAGNOS5"), CodeSeq).Code
                    Diag.DIAGNOSIS6 = GetDiagnosCode(dr("IDDIAGNOS6"), CodeSeq).Code
                    Diag.DIAGNOSIS7 = GetDiagnosCode(dr("IDDIAGNOSG"), CodeSeq).Code
                    Diag.DIAGNOSIS8 = GetDiagnosCode(dr("IDDIAGNOSH"), CodeSeq).Code
                    Diag.DIAGNOSIS9 = GetDiagnosCode(dr("IDDIAGNOSI"), CodeSeq).Code
                    Diag.DIAGNOSIS10 = GetDiagnosCode(dr("IDDIAGNOSJ"), CodeSeq).Code
                    Diag.DIAGNOSIS11 = GetDiagnosCode(dr("IDDIAGNOSK"), CodeSeq).Code
                    Diag.DIAGNOSIS12 = GetDiagnosCode(dr("IDDIAGNOSL"), CodeSeq).Code

                    Diag.CODESEQ = CodeSeq.ToString.Trim

                    CodeSeq = ""
                    ClaimDiag.Add(Diag)
                    CLAIM.UBCLAIMCODESDIAGNOSIS = ClaimDiag.ToArray
                    ' One procedure object is always added. Its codes are filled only when the UB
                    ' procedure row exists, so a claim without one still sends a single object
                    ' with empty fields.
                    Dim procs As New List(Of DOCUMENTUBCLAIMUBCLAIMCODESPROCEDURE)
                    Dim proc As New DOCUMENTUBCLAIMUBCLAIMCODESPROCEDURE
                    InitObj(proc)
                    procs.Add(proc)
                    If drUBPROC IsNot Nothing Then
                        Dim diagInfo As New DiagCode
                        Dim Seq As String = ""
                        Dim PrinProc As Integer = 0
                        Dim OtherProc1 As Integer = 0
                        Dim OtherProc2 As Integer = 0
                        Dim OtherProc3 As Integer = 0
                        Dim OtherProc4 As Integer = 0

                        ' The five other-procedure columns IDOTHPROC1 to IDOTHPROC5 fill
                        ' PROCEDURECODE1 to PROCEDURECODE5, with dates from PROC1DATE to
                        ' PROC5DATE. The principal procedure was already handled separately from
                        ' IDPRINPROC.
                        PrinProc = drUBPROC("IDOTHPROC1")
                        OtherProc1 = drUBPROC("IDOTHPROC2")
                        OtherProc2 = drUBPROC("IDOTHPROC3")
                        OtherProc3 = drUBPROC("IDOTHPROC4")
                        OtherProc4 = drUBPROC("IDOTHPROC5")

                        ' Each slot is filled only for a positive ID. Ver 3 gives qualifier "BQ"
                        ' and any other version gives "BO". A skipped slot keeps its empty code,
                        ' date and qualifier.
                        If PrinProc > 0 Then
                            diagInfo = GetDiagnosCode(PrinProc, Seq)
                            proc.PROCEDURECODE1 = diagInfo.Code
                            proc.PROCEDUREDATE1 = GetDate(drUBPROC("PROC1DATE"))
                            If diagInfo.Ver = 3 Then
                                proc.PROCEDURECODE1QUALIFIER = "BQ"
                            Else
                                proc.PROCEDURECODE1QUALIFIER = "BO"
                            End If
                        End If
                        If OtherProc1 > 0 Then
                            diagInfo = GetDiagnosCode(OtherProc1, Seq)
                            proc.PROCEDURECODE2 = diagInfo.Code
                            proc.PROCEDUREDATE2 = GetDate(drUBPROC("PROC2DATE"))
                            If diagInfo.Ver = 3 Then
                                proc.PROCEDURECODE2QUALIFIER = "BQ"
                            Else
                                proc.PROCEDURECODE2QUALIFIER = "BO"
                            End If
                        End If
                        If OtherProc2 > 0 Then
                            diagInfo = GetDiagnosCode(OtherProc2, Seq)
                            proc.PROCEDURECODE3 = diagInfo.Code
                            proc.PROCEDUREDATE3 = GetDate(drUBPROC("PROC3DATE"))
                            If diagInfo.Ver = 3 Then
                                proc.PROCEDURECODE3QUALIFIER = "BQ"
                            Else
                                proc.PROCEDURECODE3QUALIFIER = "BO"
                            End If
                        End If
                        If OtherProc3 > 0 Then
                            diagInfo = GetDiagnosCode(OtherProc3, Seq)
                            proc.PROCEDURECODE4 = diagInfo.Code
                            proc.PROCEDUREDATE4 = GetDate(drUBPROC("PROC4DATE"))
                            If diagInfo.Ver = 3 Then
                                proc.PROCEDURECODE4QUALIFIER = "BQ"
                            Else
                                proc.PROCEDURECODE4QUALIFIER = "BO"
                            End If
                        End If
                        If OtherProc4 > 0 Then
                            diagInfo = GetDiagnosCode(OtherProc4, Seq)
                            proc.PROCEDURECODE5 = diagInfo.Code
                            proc.PROCEDUREDATE5 = GetDate(drUBPROC("PROC5DATE"))
                            If diagInfo.Ver = 3 Then
                                proc.PROCEDURECODE5QUALIFIER = "BQ"
                            Else
                                proc.PROCEDURECODE5QUALIFIER = "BO"
                            End If
                        End If
                        ' PROCEDURESEQ is "1" if any of the five IDs was positive, and ""
                        ' otherwise.
                        proc.PROCEDURESEQ = Seq.ToString
                    End If

                    CLAIM.UBCLAIMCODESPROCEDURE = procs.ToArray

                    ' drOCCUR is read here and in the later code blocks without a Nothing check,
                    ' so each claim needs a row from ClaimsOccurNCond. CodeSeq2 counts the
                    ' positive span IDs: for example, IDs 5, 0, 7 and 0 give "2".
                    Dim OccurSpan As New List(Of DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCESPAN)
                    Dim OccurSpans As New DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCESPAN
                    InitObj(OccurSpans)
                    Dim CodeSeq2 As String = ""
                    OccurSpans.OCCURRENCECODESPAN1 = GetUBValueCode(drOCCUR("IDOCRSPAN1"), CodeSeq2)
                    OccurSpans.OCCURRENCECODESPAN2 = GetUBValueCode(drOCCUR("IDOCRSPAN2"), CodeSeq2)
                    OccurSpans.OCCURRENCECODESPAN3 = GetUBValueCode(drOCCUR("IDOCRSPAN3"), CodeSeq2)
                    OccurSpans.OCCURRENCECODESPAN4 = GetUBValueCode(drOCCUR("IDOCRSPAN4"), CodeSeq2)

                    ' Span start dates come from the OCRSPANDT columns and end dates from the
                    ' OCRSPANDF columns. Each goes through GetDate, so sentinel dates become "".
                    OccurSpans.OCCURRENCECODESPANFROM1 = GetDate(drOCCUR("OCRSPANDT1"))
                    OccurSpans.OCCURRENCECODESPANFROM2 = GetDate(drOCCUR("OCRSPANDT2"))
                    OccurSpans.OCCURRENCECODESPANFROM3 = GetDate(drOCCUR("OCRSPANDT3"))
                    OccurSpans.OCCURRENCECODESPANFROM4 = GetDate(drOCCUR("OCRSPANDT4"))
                    OccurSpans.OCCURRENCECODESPANTO1 = GetDate(drOCCUR("OCRSPANDF1"))
                    OccurSpans.OCCURRENCECODESPANTO2 = GetDate(drOCCUR("OCRSPANDF2"))
                    OccurSpans.OCCURRENCECODESPANTO3 = GetDate(drOCCUR("OCRSPANDF3"))
                    OccurSpans.OCCURRENCECODESPANTO4 = GetDate(drOCCUR("OCRSPANDF4"))

                    OccurSpans.OCCURRENCESPANSEQ = CodeSeq2.ToString

                    OccurSpan.Add(OccurSpans)
                    CLAIM.UBCLAIMCODESOCCURRENCESPAN = OccurSpan.ToArray()

                    ' There are eight occurrence codes, each with its own date. CodeSeq3 counts
                    ' the positive IDs the same way, from "" up to at most "8".
                    Dim Occur As New List(Of DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCE)
                    Dim Occurs As New DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCE
                    InitObj(Occurs)
                    Dim CodeSeq3 As String = ""
                    Occurs.OCCURRENCECODE1 = GetUBValueCode(drOCCUR("IDOCRCODE1"), CodeSeq3)
                    Occurs.OCCURRENCECODE2 = GetUBValueCode(drOCCUR("IDOCRCODE2"), CodeSeq3)
                    Occurs.OCCURRENCECODE3 = GetUBValueCode(drOCCUR("IDOCRCODE3"), CodeSeq3)
                    Occurs.OCCURRENCECODE4 = GetUBValueCode(drOCCUR("IDOCRCODE4"), CodeSeq3)
                    Occurs.OCCURRENCECODE5 = GetUBValueCode(drOCCUR("IDOCRCODE5"), CodeSeq3)
                    Occurs.OCCURRENCECODE6 = GetUBValueCode(drOCCUR("IDOCRCODE6"), CodeSeq3)
                    Occurs.OCCURRENCECODE7 = GetUBValueCode(drOCCUR("IDOCRCODE7"), CodeSeq3)
                    Occurs.OCCURRENCECODE8 = GetUBValueCode(drOCCUR("IDOCRCODE8"), CodeSeq3)

                    Occurs.OCCURRENCECODEDATE1 = GetDate(drOCCUR("OCRDATE1"))
                    Occurs.OCCURRENCECODEDATE2 = GetDate(drOCCUR("OCRDATE2"))
                    Occurs.OCCURRENCECODEDATE3 = GetDate(drOCCUR("OCRDATE3"))
                    Occurs.OCCURRENCECODEDATE4 = GetDate(drOCCUR("OCRDATE4"))
                    Occurs.OCCURRENCECODEDATE5 = GetDate(drOCCUR("OCRDATE5"))
                    Occurs.OCCURRENCECODEDATE6 = GetDate(drOCCUR("OCRDATE6"))
                    Occurs.OCCURRENCECODEDATE7 = GetDate(drOCCUR("OCRDATE7"))
                    Occurs.OCCURRENCECODEDATE8 = GetDate(drOCCUR("OCRDATE8"))
                    Occurs.OCCURENCESEQ = CodeSeq3.ToString

                    Occur.Add(Occurs)
                    CLAIM.UBCLAIMCODESOCCURRENCE = Occur.ToArray

                    ' One value-code object is always added. It is filled only when a value-code
                    ' row exists, and otherwise VALUESEQ stays "". The twelve codes read CODE39A
                    ' through CODE41D, each paired with the column of the same name plus AMT. They
                    ' use the same code lookup as the occurrence codes.
                    Dim value As New List(Of DOCUMENTUBCLAIMUBCLAIMCODESVALUE)
                    Dim values As New DOCUMENTUBCLAIMUBCLAIMCODESVALUE
                    InitObj(values)
                    If drUBVAL IsNot Nothing Then
                        Dim CodeSeq4 As String = ""
                        values.VALUECODE1 = GetUBValueCode(drUBVAL("CODE39A"), CodeSeq4)
                        values.VALUECODEAMOUNT1 = drUBVAL("CODE39AAMT").ToString.Trim
                        values.VALUECODE2 = GetUBValueCode(drUBVAL("CODE39B"), CodeSeq4)
                        values.VALUECODEAMOUNT2 = drUBVAL("CODE39BAMT").ToString.Trim
                        values.VALUECODE3 = GetUBValueCode(drUBVAL("CODE39C"), CodeSeq4)
                        values.VALUECODEAMOUNT3 = drUBVAL("CODE39CAMT").ToString.Trim
                        values.VALUECODE4 = GetUBValueCode(drUBVAL("CODE39D"), CodeSeq4)
                        values.VALUECODEAMOUNT4 = drUBVAL("CODE39DAMT").ToString.Trim
                        values.VALUECODE5 = GetUBValueCode(drUBVAL("CODE40A"), CodeSeq4)
                        values.VALUECODEAMOUNT5 = drUBVAL("CODE40AAMT").ToString.Trim
                        values.VALUECODE6 = GetUBValueCode(drUBVAL("CODE40B"), CodeSeq4)
                        values.VALUECODEAMOUNT6 = drUBVAL("CODE40BAMT").ToString.Trim
                        values.VALUECODE7 = GetUBValueCode(drUBVAL("CODE40C"), CodeSeq4)
                        values.VALUECODEAMOUNT7 = drUBVAL("CODE40CAMT").ToString.Trim
                        values.VALUECODE8 = GetUBValueCode(drUBVAL("CODE40D"), CodeSeq4)
                        values.VALUECODEAMOUNT8 = drUBVAL("CODE40DAMT").ToString.Trim
                        values.VALUECODE9 = GetUBValueCode(drUBVAL("CODE41A"), CodeSeq4)
                        values.VALUECODEAMOUNT9 = drUBVAL("CODE41AAMT").ToString.Trim
                        values.VALUECODE10 = GetUBValueCode(drUBVAL("CODE41B"), CodeSeq4)
                        values.VALUECODEAMOUNT10 = drUBVAL("CODE41BAMT").ToString.Trim
                        values.VALUECODE11 = GetUBValueCode(drUBVAL("CODE41C"), CodeSeq4)
                        values.VALUECODEAMOUNT11 = drUBVAL("CODE41CAMT").ToString.Trim
                        values.VALUECODE12 = GetUBValueCode(drUBVAL("CODE41D"), CodeSeq4)
                        values.VALUECODEAMOUNT12 = drUBVAL("CODE41DAMT").ToString.Trim
                        values.VALUESEQ = CodeSeq4.ToString
                    End If
                    value.Add(values)
                    CLAIM.UBCLAIMCODESVALUE = value.ToArray

                    ' Eleven condition codes come from drOCCUR. The tenth and eleventh use the
                    ' column names IDCNDCOD10 and IDCNDCOD11. Slot 12 is always "". CodeSeq5
                    ' counts the positive IDs.
                    Dim Condition As New List(Of DOCUMENTUBCLAIMUBCLAIMCODESCONDITION)
                    Dim Conditions As New DOCUMENTUBCLAIMUBCLAIMCODESCONDITION
                    InitObj(Conditions)
                    Dim CodeSeq5 As String = ""
                    Conditions.CONDITIONCODE1 = GetPatCondCode(drOCCUR("IDCNDCODE1"), CodeSeq5)
                    Conditions.CONDITIONCODE2 = GetPatCondCode(drOCCUR("IDCNDCODE2"), CodeSeq5)
                    Conditions.CONDITIONCODE3 = GetPatCondCode(drOCCUR("IDCNDCODE3"), CodeSeq5)
                    Conditions.CONDITIONCODE4 = GetPatCondCode(drOCCUR("IDCNDCODE4"), CodeSeq5)
                    Conditions.CONDITIONCODE5 = GetPatCondCode(drOCCUR("IDCNDCODE5"), CodeSeq5)
                    Conditions.CONDITIONCODE6 = GetPatCondCode(drOCCUR("IDCNDCODE6"), CodeSeq5)
                    Conditions.CONDITIONCODE7 = GetPatCondCode(drOCCUR("IDCNDCODE7"), CodeSeq5)
                    Conditions.CONDITIONCODE8 = GetPatCondCode(drOCCUR("IDCNDCODE8"), CodeSeq5)
                    Conditions.CONDITIONCODE9 = GetPatCondCode(drOCCUR("IDCNDCODE9"), CodeSeq5)
                    Conditions.CONDITIONCODE10 = GetPatCondCode(drOCCUR("IDCNDCOD10"), CodeSeq5)
                    Conditions.CONDITIONCODE11 = GetPatCondCode(drOCCUR("IDCNDCOD11"), CodeSeq5)
                    Conditions.CONDITIONCODE12 = ""
                    Conditions.CONDITIONSEQ = CodeSeq5.ToString

                    Condition.Add(Conditions)
                    CLAIM.UBCLAIMCODESCONDITION = Condition.ToArray

                    ' Treatment and home-health sections are each sent as a single object with
                    ' every string empty.
                    Dim Treatment1 As New List(Of DOCUMENTUBCLAIMUBCLAIMCODESTREATMENT)
                    Dim Treatment As New DOCUMENTUBCLAIMUBCLAIMCODESTREATMENT
                    InitObj(Treatment)
                    Treatment1.Add(Treatment)
                    CLAIM.UBCLAIMCODESTREATMENT = Treatment1.ToArray

                    Dim homehealth1 As New List(Of DOCUMENTUBCLAIMUBHOMEHEALTH)
                    Dim home As New DOCUMENTUBCLAIMUBHOMEHEALTH
                    InitObj(home)
                    homehealth1.Add(home)
                    CLAIM.UBHOMEHEALTH = homehealth1.ToArray


                    ' The claim-level EOB holds one adjustment entry and one other-payer entry,
                    ' both with empty strings.
                    Dim EOBCLAIM As New DOCUMENTUBCLAIMUBEOBCLAIM
                    Dim EOBCAS As New List(Of DOCUMENTUBCLAIMUBEOBCLAIMUBEOBCASCLAIM)
                    Dim EOCASCLAIM As New DOCUMENTUBCLAIMUBEOBCLAIMUBEOBCASCLAIM
                    InitObj(EOCASCLAIM)
                    EOBCAS.Add(EOCASCLAIM)
                    EOBCLAIM.UBEOBCASCLAIM = EOBCAS.ToArray
                    Dim EOBCOB As New List(Of DOCUMENTUBCLAIMUBEOBCLAIMUBEOBCOBCLAIM)
                    Dim OBCOB As New DOCUMENTUBCLAIMUBEOBCLAIMUBEOBCOBCLAIM
                    InitObj(OBCOB)
                    EOBCOB.Add(OBCOB)
                    EOBCLAIM.UBEOBCOBCLAIM = EOBCOB.ToArray
                    CLAIM.UBEOBCLAIM = EOBCLAIM

                    Dim tblMod As DataView

                    'gets the id of revenue code 0761, whose lines are combined and billed by days
                    Dim UBRevNo As Integer = 0
                    ' The code is compared after trimming and upper-casing, so padded values still
                    ' match. The second query runs only when the first finds no ID, and it covers
                    ' the code stored without its leading zero.
                    UBRevNo = DM.GetDataFieldInt("SELECT ID FROM UBREVS WHERE UPPER(TRIM(CODE)) = '0761'")
                    If UBRevNo = 0 Then
                        UBRevNo = DM.GetDataFieldInt("SELECT ID FROM UBREVS WHERE UPPER(TRIM(CODE)) = '761'")
                    End If

                    'This adds all the different hour lines, combines the lines that all have the same rev codes -- espasilly modifiers and notes
                    tblMod = DM.GetData("SELECT IDUBCODE,IDUBREV,UBREVS.NAME as UBREVNAME, IDMODIF1,IDMODIF2,IDMODIF3,IDMODIF4,NONCVRCHRG,SERVFROM,SERVTO,SUM(UNITSCHARG)AS SUMUNITSCHARG,SUM(UNITSDAYS)AS SUMUNITSDAYS,COUNT(*) AS COUNT FROM TRANSACT LEFT JOIN UBREVS on UBREVS.ID = TRANSACT.IDUBREV WHERE IDCLAIMS = " & dr("ID").ToString & " AND IDUBCODE = 0 AND IDUBREV <> " & UBRevNo.ToString & " GROUP BY SERVFROM,IDUBREV" & " UNION " &
                                             "SELECT IDUBCODE,IDUBREV,UBREVS.NAME as UBREVNAME,IDMODIF1,IDMODIF2,IDMODIF3,IDMODIF4,NONCVRCHRG,SERVFROM,SERVTO,SUM(UNITSCHARG)AS SUMUNITSCHARG,SUM(UNITSDAYS)AS SUMUNITSDAYS,COUNT(*) AS COUNT FROM TRANSACT LEFT JOIN UBREVS on UBREVS.ID = TRANSACT.IDUBREV WHERE IDCLAIMS = " & dr("ID").ToString & " AND IDUBCODE <> 0 HAVING COUNT > 0" & " UNION " &
                                             "SELECT IDUBCODE,IDUBREV,UBREVS.NAME as UBREVNAME,IDMODIF1,IDMODIF2,IDMODIF3,IDMODIF4,NONCVRCHRG,MIN(SERVFROM) AS SERVFROM,MAX(SERVTO) AS SERVTO ,SUM(UNITSCHARG)AS SUMUNITSCHARG,SUM(UNITSDAYS)AS SUMUNITSDAYS,COUNT(*) AS COUNT FROM TRANSACT LEFT JOIN UBREVS on UBREVS.ID = TRANSACT.IDUBREV WHERE IDCLAIMS = " & dr("ID").ToString & " AND IDUBCODE = 0 AND IDUBREV = " & UBRevNo.ToString & " GROUP BY IDUBREV ")
                    ' tblMod comes from a union of three selects. The first takes lines with no UB
                    ' code, apart from the day-billed revenue, grouped by service start date and
                    ' revenue code. The second aggregates every line that has a UB code, with no
                    ' GROUP BY, and HAVING drops it when the count is 0. The third merges all
                    ' day-billed revenue lines into one row that runs from the earliest start to
                    ' the latest end.
                    Dim linestoadd As New List(Of DOCUMENTUBCLAIMUBSVCLINE)
                    ' One service line is built for each tblMod row, and SERVICELINEID counts from
                    ' "1".
                    For c As Integer = 0 To tblMod.Count - 1
                        Dim lines As New DOCUMENTUBCLAIMUBSVCLINE
                        InitObj(lines)

                        lines.SERVICELINEID = (c + 1).ToString
                        lines.REVENUECODE = DM.UBRevs.GetUBRev(tblMod.Item(c)("IDUBREV")).Code.ToString.Trim
                        lines.PROCEDURECODE = DM.UBCodes.GetUBCode(tblMod.Item(c)("IDUBCODE")).Code.ToString.Trim

                        ' Charges, units, modifiers, dates and attending data are filled only when
                        ' the revenue code or the procedure code is non-blank. The ID, drug and
                        ' EOB sub-objects below are attached either way, so a row with neither
                        ' code still becomes a line.
                        If lines.PROCEDURECODE.Trim <> "" Or lines.REVENUECODE.Trim <> "" Then

                            If lines.PROCEDURECODE.Trim <> "" Then
                                lines.PROCEDURECODEQUALIFIER = procedurecodequaltype.HC ' Healthcare Financing Administration Common Procedural Coding System 
                            End If

                            lines.SVCCHARGES = tblMod.Item(c)("SUMUNITSCHARG").ToString
                            ' Days are the unit only for the day-billed revenue, and only when its
                            ' ID was found, since an ID of 0 would otherwise match lines with no
                            ' revenue code.
                            If CInt(tblMod.Item(c)("IDUBREV")) = UBRevNo AndAlso UBRevNo > 0 Then
                                lines.PROCEDUREUNITTYPE = procedureunittype.DA ' Days
                            Else
                                lines.PROCEDUREUNITTYPE = procedureunittype.UN ' Units
                            End If

                            lines.DAYSORUNITS = tblMod.Item(c)("SUMUNITSDAYS").ToString
                            lines.MODIFIER1 = DM.Modifier.GetCodeById(tblMod.Item(c)("IDMODIF1"))
                            lines.MODIFIER2 = DM.Modifier.GetCodeById(tblMod.Item(c)("IDMODIF2"))
                            lines.MODIFIER3 = DM.Modifier.GetCodeById(tblMod.Item(c)("IDMODIF3"))
                            lines.MODIFIER4 = DM.Modifier.GetCodeById(tblMod.Item(c)("IDMODIF4"))
                            lines.NONCOVEREDCHARGES = tblMod.Item(c)("NONCVRCHRG").ToString
                            ' UNITRATE is charges divided by days or units, with two decimals. For
                            ' example, charges of 150 over 4 units give "37.50". When the units
                            ' are 0 or fewer the result is "0".
                            lines.UNITRATE = IIf(CInt(lines.DAYSORUNITS) > 0, (CDbl(lines.SVCCHARGES) / CDbl(lines.DAYSORUNITS)).ToString("#####0.00"), 0).ToString
                            lines.SERVICEDATEFROM = GetDate(tblMod.Item(c)("SERVFROM"))
                            lines.SERVICEDATETO = GetDate(tblMod.Item(c)("SERVTO"))

                            ' A single-day line uses format "D8" with an empty end date. A range
                            ' uses "RD8" with both dates.
                            If CDate(tblMod.Item(c)("SERVFROM")) = CDate(tblMod.Item(c)("SERVTO")) Then
                                lines.SERVICEDATEFORMAT = "D8"
                                lines.SERVICEDATETO = ""
                            Else
                                lines.SERVICEDATEFORMAT = "RD8"
                            End If

                            ' Lines whose revenue name is "ROOM & BOARD" are always billed in days
                            ' with format "RD8". The end date is the claim's HOSPTO rather than
                            ' the line's, unless HOSPTO is the sentinel date, in which case the
                            ' end date is empty.
                            If tblMod.Item(c)("UBREVNAME").ToString.Trim.ToUpper = "ROOM & BOARD" Then
                                lines.PROCEDUREUNITTYPE = procedureunittype.DA ' Days
                                lines.SERVICEDATEFORMAT = "RD8"

                                If CDate(dr("HOSPTO").ToString.Trim) <> #12/30/1899# Then
                                    lines.SERVICEDATETO = GetDate(dr("HOSPTO"))
                                Else
                                    lines.SERVICEDATETO = ""
                                End If

                            End If

                            ' The claim's attending physician is repeated on every line that has a
                            ' code.
                            If drATTN IsNot Nothing Then
                                lines.ATTENDINGDOCFIRST = drATTN("FIRSTNAME").ToString.Trim
                                lines.ATTENDINGDOCID = drATTN("PROVNPI").ToString.Trim
                                If lines.ATTENDINGDOCID.Trim <> "" Then
                                    lines.ATTENDINGDOCQUAL = "XX"
                                End If
                                lines.ATTENDINGDOCLAST = drATTN("LASTNAME").ToString.Trim
                                lines.ATTENDINGDOCMIDDLE = drATTN("MIDDLENAME").ToString.Trim
                                lines.ATTENDINGDOCTYPE = entitytype.Item1
                            End If

                        End If

                        ' Each line carries one secondary ID entry with an empty IDTYPE, built
                        ' from PTAXID by the same rule as the payer secondary IDs.
                        Dim UBSVCLINEIDS As New List(Of DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEIDS)
                        Dim SVCLINEID As New DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEIDS
                        InitObj(SVCLINEID)
                        SVCLINEID.IDTYPE = ""
                        SVCLINEID.SECONDARYID = drFACILITY("PTAXID").ToString.Trim.Replace("-", "")
                        If SVCLINEID.SECONDARYID.Trim <> "" Then
                            If drFACILITY("PISEIN") Then
                                SVCLINEID.SECONDARYIDQUAL = "EI"
                            Else
                                SVCLINEID.SECONDARYIDQUAL = "SY"
                            End If
                        End If
                        UBSVCLINEIDS.Add(SVCLINEID)
                        lines.UBSVCLINEIDS = UBSVCLINEIDS.ToArray

                        ' One drug entry is sent for each line, with every string empty.
                        Dim UBSVCDRUG As New List(Of DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEDRUG)

                        Dim svDrug As New DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEDRUG
                        InitObj(svDrug)

                        UBSVCDRUG.Add(svDrug)
                        lines.UBSVCLINEDRUG = UBSVCDRUG.ToArray


                        ' Each line's EOB holds one adjustment entry and one other-payer entry.
                        ' InitObj on SVCLINECH runs after it has been put into the array, which
                        ' still works because the array holds a reference to the same object.
                        Dim SVCLIEOB As New DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOB
                        InitObj(SVCLIEOB)
                        Dim OBCASSV As New List(Of DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOBUBEOBCASSVCLINE)
                        Dim SVCLINECH As New DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOBUBEOBCASSVCLINE
                        OBCASSV.Add(SVCLINECH)
                        SVCLIEOB.UBEOBCASSVCLINE = OBCASSV.ToArray
                        InitObj(SVCLINECH)
                        'dont send 
                        Dim OBCOBSV As New List(Of DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOBUBEOBCOBSVCLINE)
                        Dim SVCLINEO As New DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOBUBEOBCOBSVCLINE
                        InitObj(SVCLINEO)
                        OBCOBSV.Add(SVCLINEO)
                        SVCLIEOB.UBEOBCOBSVCLINE = OBCOBSV.ToArray
                        lines.UBSVCLINEEOB = SVCLIEOB
                        linestoadd.Add(lines)
                    Next
                    ' Lines are set on the claim only after the loop, so UBSVCLINE is an empty
                    ' array when tblMod has no rows.
                    CLAIM.UBSVCLINE = linestoadd.ToArray

                End If
            Next
            ' Every entry in CLAIMS is written, including claims whose row was not found.
            XML.UBCLAIMS = CLAIMS.ToArray
            Dim xSerial As New XmlSerializer(GetType(UBClaimsDataDocument))
            ' Adding an empty prefix and namespace makes the serializer leave out its default xsi
            ' and xsd namespace declarations on the root element.
            Dim xNameSpace As New XmlSerializerNamespaces
            xNameSpace.Add("", "")
            ' FileMode.Create replaces any existing file with the same name.
            Dim fs As New FileStream(fileName, FileMode.Create)
            xSerial.Serialize(fs, XML, xNameSpace)
            fs.Close()
            fs.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Returns the default DiagCode when the ID is not positive. When no row is found it returns a
    ''' result with Id set but an empty Code. The code is trimmed, and for version 3 its dots are
    ''' removed, so "250.00" becomes "25000". Codes of other versions keep their dots.
    ''' </summary>
    Private Function GetDiagnosCode(IdDiagnos As Integer) As DiagCode
        Dim res As New DiagCode
        If IdDiagnos > 0 Then
            res.Id = IdDiagnos
            Dim dr As DataRow = DM.Diagnos.GetRowById(IdDiagnos)
            If dr Is Nothing Then Return res
            res.Code = dr("CODE").ToString.Trim
            If Not TypeOf dr("VER") Is DBNull Then
                res.Ver = dr("VER")
                If CInt(dr("VER")) = 3 Then
                    res.Code = res.Code.ToString.Replace(".", "")
                End If
            End If
            dr = Nothing
        End If
        Return res

    End Function
    ''' <summary>
    ''' Turns an admission-hour ID into a four-digit time with the colon removed. For a name shaped
    ''' like "1. 08:00 AM - 09:00 AM", the start takes characters 3 to 7 of the first part, "08:00",
    ''' plus the second part from position 6, "AM", which gives "0800". The end parses the whole
    ''' second part, which gives "0900".
    ''' </summary>
    Private Function GetTimeHospitalized(idAdmhr As Integer, IsFrom As Boolean) As String
        Dim res As String = ""
        ' A non-positive ID returns "". A name that does not split into exactly two parts is
        ' returned as it is, except that its colons are removed.
        If idAdmhr > 0 Then
            res = DM.AdmHR.GetNameById(idAdmhr)
            If res.Trim.Length > 0 Then
                Dim sFrom As DateTime
                Dim sTo As DateTime
                Dim Arr() As String = res.Split("-"c)
                If Arr.Length = 2 Then
                    sFrom = CDate(Arr(0).Trim.Substring(3, 5) & Arr(1).Trim.Substring(6).ToString)
                    sTo = CDate(Arr(1))
                    If IsFrom Then
                        res = sFrom.ToString("HH:mm")
                    Else
                        res = sTo.ToString("HH:mm")

                    End If
                End If
            End If
        End If
        res = res.Replace(":", "")
        Return res
    End Function
    ''' <summary>
    ''' Maps a PB33 insurance type ID to a filing code. Blue Cross and Blue Shield both give "BL",
    ''' the G5 commercial type gives "", and any ID not matched gives "ZZ". If two of the compared
    ''' IDs were equal, the first matching Case would win.
    ''' </summary>
    Private Function GetClaimFileCode(IdPB33 As Integer) As String
        Dim clmfilecode As String
        Select Case IdPB33
            Case DM.InsTypePB33.IdBlueCross
                clmfilecode = "BL"
            Case DM.InsTypePB33.IdBlueShield
                clmfilecode = "BL"
            Case DM.InsTypePB33.IdMedicare
                clmfilecode = "MA"
            Case DM.InsTypePB33.IdCHAMPUS
                clmfilecode = "CH"
            Case DM.InsTypePB33.IdCommercial
                clmfilecode = "CI"
            Case DM.InsTypePB33.IdCommercialG5
                clmfilecode = ""
            Case DM.InsTypePB33.IdMedicaid
                clmfilecode = "MC"
            Case DM.InsTypePB33.IdWorkersComp
                clmfilecode = "WC"
            Case DM.InsTypePB33.IdBCBSFEP_OF
                clmfilecode = "TV"
            Case Else
                clmfilecode = "ZZ"
        End Select

        Return clmfilecode
    End Function
    ''' <summary>
    ''' The sentinel date checked here gives "". Any other date becomes the zero-padded year, month
    ''' and day with no separators, always eight characters for years 1 to 9999. Callers pass
    ''' DataRow values, which are converted to DateTime on the call, so those columns must hold
    ''' dates.
    ''' </summary>
    Private Function GetDate(dValue As DateTime) As String
        Dim retval As String
        If dValue = #12/30/1899# Then
            retval = ""
        Else
            retval = dValue.Year.ToString("0000") & dValue.Month.ToString("00") & dValue.Day.ToString("00")
        End If
        Return retval

    End Function
    ''' <summary>
    ''' Counter overload used for code sets whose SEQ only records whether any slot is filled. A
    ''' positive ID leaves Counter as "1" and performs the lookup. A non-positive ID leaves Counter
    ''' unchanged and returns the empty default, so a run of calls that starts from "" ends as "1"
    ''' or "".
    ''' </summary>
    Private Function GetDiagnosCode(IdDiagnos As Integer, ByRef Counter As String) As DiagCode
        Dim dc As New DiagCode
        If IdDiagnos > 0 Then
            If Counter.Trim = "" Then Counter = "0"
            Counter = "1"
            dc = GetDiagnosCode(IdDiagnos)
        End If
        Return dc
    End Function

    ''' <summary>
    ''' Counts filled slots: a blank Counter becomes "0" before the increment, so three positive IDs
    ''' turn "" into "3". A non-positive ID returns "" and leaves Counter unchanged. The looked-up
    ''' code is trimmed before it is returned.
    ''' </summary>
    Private Function GetUBValueCode(IdValueCode As Integer, ByRef Counter As String) As String
        Dim res As String = ""
        If IdValueCode > 0 Then
            If Counter.Trim = "" Then Counter = "0"
            Counter = (CInt(Counter) + 1).ToString
            res = DM.Occur.GetCodeById(IdValueCode)
        End If
        Return res.Trim
    End Function

    ''' <summary>
    ''' Same counting rule as GetUBValueCode, but the code comes from the patient-condition lookup.
    ''' A non-positive ID returns "" without a lookup.
    ''' </summary>
    Private Function GetPatCondCode(IdCode As Integer, ByRef Counter As String) As String
        Dim res As String = ""
        If IdCode > 0 Then
            If Counter.Trim = "" Then Counter = "0"
            Counter = (CInt(Counter) + 1).ToString
            res = DM.PatCond.GetCodeById(IdCode)
        End If
        Return res.Trim
    End Function
End Class
