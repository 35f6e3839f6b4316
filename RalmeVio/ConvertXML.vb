''' <summary>
''' Imports insurance companies and patient claims from two XML exports whose records sit in tables
''' named "ROW". Run reads both files first, saves insurers, then turns each patient row into a
''' patient record, primary and secondary insurance details, one claim and one transaction per
''' procedure code. The per-row identifiers, service date and running charge are kept in private
''' fields, so the claim is saved before SaveTransactions, IsClaimExist and SavePlaceOfService run,
''' because each reads those fields. Claims that fail a procedure lookup, or that match an existing
''' claim, are deleted again.
''' </summary>
Public Class ConvertXML
    Public MyParent As ZENTEVELConvert
    Public dvState As DataView
    Public dvMarital As DataView
    Public dvInsur As DataView

    ''' <summary>
    ''' Switches read by Run: patients are converted by default, insurers only when this flag is
    ''' turned on before Run is called.
    ''' </summary>
    Public IsConvertPatients As Boolean = True
    Public IsConvertInsurances As Boolean = False

    Public IdNew As Integer
    Public PanNew As Integer
    ''' <summary>
    ''' Per-row state written by Run and read by the private helpers below; a helper called before
    ''' Run has set these for the current row sees the previous row's values.
    ''' </summary>
    Private IdPatient As Integer = 0
    Private IdDiag1 As Integer
    Private IdDiag2 As Integer
    Private IdDiag3 As Integer
    Private IdDiag4 As Integer
    Private IdDiag5 As Integer
    Private IdDiag6 As Integer
    Private IdClaim As Integer
    Private DOS As Date
    ''' <summary>
    ''' Running sum of UNITSCHARG for the current claim: SaveTransactions adds to it and Run resets
    ''' it to zero before each claim.
    ''' </summary>
    Private TotalCharge As Double = 0
    Private IdProc1 As Integer
    Private IdProc2 As Integer
    Private IdProc3 As Integer
    Private IdProc4 As Integer
    Private IdProc5 As Integer
    Private IdProc6 As Integer

    ''' <summary>
    ''' The parent supplies the two import file paths and the phone formatting used by Run.
    ''' </summary>
    Sub New(ByVal oConv As ZENTEVELConvert)
        MyParent = oConv
    End Sub

    ''' <summary>
    ''' Returns False if a file cannot be read or the patient loop throws; rows saved before the
    ''' exception stay in the database.
    ''' </summary>
    Public Function Run() As Boolean
        Dim ds As DataSet
        Dim dt As DataTable
        ds = New DataSet()
        dt = New DataTable()

        Dim ds_ins As DataSet
        Dim dt_ins As DataTable
        ds_ins = New DataSet()
        dt_ins = New DataTable()

        ' Both files are read before any data is written, so a bad patient file stops the run
        ' before insurers are imported.
        If IsConvertInsurances Then
            Try
                ds_ins.ReadXml(MyParent.FileImportInsurs)
                dt_ins = ds_ins.Tables("ROW")
            Catch ex As Exception
                ms(ex.ToString)
                Return False
            End Try
        End If

        If IsConvertPatients Then
            Try
                ds.ReadXml(MyParent.FileImportPatients)
                dt = ds.Tables("ROW")
            Catch ex As Exception
                ms(ex.ToString)
                Return False
            End Try
        End If


        If IsConvertInsurances Then
            Dim dr As DataRow
            Dim InsurP As New arInsurs()

            Dim cnt As Integer = 0

            ' Each insurer row is copied into a new item and saved; the count includes codes that
            ' already existed, because SaveInsurance reports those as success.
            For Each dr In dt_ins.Rows
                InsurP.AddInsur()
                InsurP.ItemLast.Code = dr("ICODE").ToString.Trim
                InsurP.ItemLast.Address = dr("IADDR1").ToString.Trim
                InsurP.ItemLast.Address2 = dr("IADDR2").ToString.Trim
                InsurP.ItemLast.Name = dr("INAME").ToString.Trim
                InsurP.ItemLast.City = dr("ICITY").ToString.Trim
                ' The state code is looked up untrimmed, unlike the other fields, which are
                ' trimmed.
                InsurP.ItemLast.IdState = DM.States.GetIdByCode(dr("ISTATE").ToString)
                InsurP.ItemLast.Phone = dr("IPHONE").ToString.Trim
                InsurP.ItemLast.Zip = dr("IZIP").ToString.Trim
                If Not (SaveInsurance(InsurP.ItemLast)) Then
                    ShowError("Error adding Insurance : " + InsurP.ItemLast.Code)
                Else
                    cnt += 1
                End If
            Next dr
            MsgBox(cnt.ToString + " Insurances Imported successfully.")
        End If

        If IsConvertPatients Then
            Dim tr As DataRow
            Dim Claim As DataRow
            Dim pr As DataRow
            Dim InsurP As DataRow = Nothing
            Dim InsurP2 As DataRow = Nothing
            Dim dr As DataRow
            Dim PatientFIO As String, strMiddleName As String
            Dim strInsuredName As String
            Dim InsurCode As String
            Dim InsurCode2 As String
            Dim IdInsur As Integer
            Dim IdInsur2 As Integer
            Dim Pan As String, strDOB As String
            Dim PatientFirstName As String, PatientLastName As String
            Dim strMaritalCode As String
            Dim cnt As Integer = 0
            Dim IdFacility As Integer = 0
            Dim FacilityCode As String = ""
            Dim strServicePlaceCode As String = ""
            Try
                For Each dr In dt.Rows
                    ' Reset per row so a claim never points at the previous row's insurance detail
                    ' rows.
                    InsurP = Nothing
                    InsurP2 = Nothing
                    IdInsur = 0
                    Pan = dr("Account_Number")
                    ' Leading zeros are dropped before matching, e.g. "000123" becomes "123", so
                    ' PANs stored without padding still match.
                    Pan = Pan.TrimStart(New Char() {"0"c})

                    ' IdPatient stays 0 when no PATIENT1 row has this PAN, and SaveRowById further
                    ' down is then given 0 instead of an existing id.
                    If DM.GetFirstRow("PATIENT1 WHERE PAN='" + SqlText(Pan) + "' ORDER BY ID") Is Nothing Then
                        IdPatient = 0
                    Else
                        IdPatient = DM.Patient.GetIdByPAN(Pan)
                        PatientFIO = DM.Patient.GetFullName(IdPatient)
                    End If
                    pr = DM.Patient.GetRowById1(IdPatient)
                    tr = DM.Patient.GetRowById2(IdPatient)


                    pr("PAN") = Pan

                    PatientLastName = dr("Patient_Last_Name")
                    PatientFirstName = dr("Patient_First_Name")
                    strMiddleName = dr("Patient_Middle_Initial")
                    pr("LASTNAME") = PatientLastName
                    pr("FIRSTNAME") = PatientFirstName
                    pr("MIDDLENAME") = strMiddleName
                    ' Built as "Last,First" plus ";Middle" when a middle initial exists, e.g.
                    ' "Doe,Jane;A"; it is compared to the insured names below and used in
                    ' messages.
                    PatientFIO = PatientLastName + "," + PatientFirstName
                    If (strMiddleName.Length > 0) Then
                        PatientFIO += ";" + strMiddleName
                    End If
                    tr("ADDRESS1") = CStr(dr("Patient_Address_1"))
                    tr("ADDRESS2") = CStr(dr("Patient_Address_2"))
                    tr("CITY") = CStr(dr("Patient_City"))
                    Dim idState As Integer = DM.States.GetIdByCode(dr("Patient_State"))
                    tr("IDSTATE") = idState
                    tr("ZIPCODE") = CStr(dr("Patient_Zip_Code"))
                    tr("HOMEPHONE") = MyParent.GetPhone(dr("Patient_Phone_Number"))
                    tr("DATE") = Today
                    Dim strGRTemp As String
                    strGRTemp = dr("Guarantor_Last_Name")
                    ' The guarantor flag is set only when a guarantor last name is present.
                    tr("ISGRN") = strGRTemp <> ""
                    tr("GRLASTNAME") = strGRTemp
                    tr("GRFIRSTNAM") = CStr(dr("Guarantor_First_Name"))
                    tr("GRMIDNAME") = CStr(dr("Guarantor_Middle_initial"))
                    tr("GRADDRESS1") = CStr(dr("Guarantor_Address_1"))
                    tr("GRADDRESS2") = CStr(dr("Guarantor_Address_2"))
                    tr("GRCITY") = CStr(dr("Guarantor_City"))
                    tr("GRIDSTATE") = DM.States.GetIdByCode(dr("Guarantor_State"))
                    tr("GRZIPCODE") = CStr(dr("Guarantor_Zip_Code"))

                    Dim DOSStr As String = dr("Date_Of_Service")
                    strMaritalCode = dr("Patient_Marital_Status_Code")
                    tr("IDMARITAL") = DM.Marital.GetMaritalStatusIdByName(strMaritalCode)
                    tr("SSN") = CStr(dr("Social_Security_Number"))

                    strDOB = dr("Date_of_Birth")
                    ' Dates arrive as MMDDYYYY: "07151980" gives year 1980 from chars 4-7, month
                    ' 07 from chars 0-1, day 15 from chars 2-3.
                    tr("DOB") = New Date(Integer.Parse(strDOB.Substring(4, 4)), Integer.Parse(strDOB.Substring(0, 2)), Integer.Parse(strDOB.Substring(2, 2)))
                    tr("SEX") = CStr(dr("Patient_Sex"))

                    Dim ProviderCode As String
                    ProviderCode = CStr(dr("Provider_Code")).Trim
                    Dim IdProv As Integer = DM.Phys.GetIdByCode(ProviderCode)
                    ' An unknown rendering provider skips the row before anything is saved for it.
                    If IdProv = 0 Then
                        ShowError("Provider code: " + ProviderCode + " was not found. Skipping patient :" + PatientFIO)
                        Continue For
                    End If
                    tr("IDPHYSPROV") = IdProv

                    Dim idref As Integer = 0
                    Dim RefCode As String = Nothing

                    ' REFERRING PROVIDER CODE
                    RefCode = CStr(dr("Referring_Code")).Trim
                    If RefCode.Trim <> "" Then
                        ' Only physicians flagged PROVREF can match; an unknown referring code is
                        ' reported but the patient is still imported without IDPHYSREF.
                        idref = DM.GetDataFieldInt("select ID from PHYS where PROVREF AND TRIM(UPPER(CODE)) = '" + SqlText(RefCode) + "'")
                        If idref = 0 Then
                            ShowError("Referring code: " + RefCode + " was not found.")
                        Else
                            tr("IDPHYSREF") = idref
                        End If
                    End If
                    ' SaveRowById returns the id kept in IdPatient, which the insurance, claim and
                    ' transaction rows below all reference.
                    IdPatient = DM.Patient.SaveRowById(pr, tr, IdPatient)

                    ' INSURANCE 1
                    InsurCode = dr("Insurance_1_Code") ' INSURANCE

                    If IdPatient > 0 AndAlso InsurCode <> "" Then
                        IdInsur = DM.Insur.GetIdByCode(InsurCode)

                        ' Skipping here leaves the saved patient in place but creates no secondary
                        ' insurance and no claim for this row.
                        If IdInsur = 0 Then
                            ShowError("Insurance code: " + InsurCode + " was not found. Skipping insurance")
                            Continue For
                        End If

                        ' An existing primary detail row for the patient is reused; IDINSUR is
                        ' only set on a newly added row, so a reused row keeps its insurer.
                        InsurP = DM.GetInsDetRowByType(IdPatient, Primary)
                        If InsurP Is Nothing Then
                            InsurP = DM.InsurDetails.GetRowAddById(0)
                            InsurP("IDPATIENT") = IdPatient
                            InsurP("INSTYPE") = "Primary"
                            InsurP("ISACTIVE") = True
                            InsurP("IDINSUR") = IdInsur
                        End If
                        InsurP("IDNO") = CStr(dr("Insurance_1_Policy_Number"))
                        InsurP("GROUPNO") = CStr(dr("Insurance_1_Group_Number"))
                        strInsuredName = dr("Insurance_1_Insured_Name")
                        ' Names are trimmed here before comparing; when they match, the insured is
                        ' the patient and no separate insured details are written.
                        If (PatientFIO.Trim = strInsuredName.Trim) Then
                            InsurP("ASSAME") = True
                        Else
                            InsurP("ASSAME") = False
                            ' "Smith,John" gives LASTNAME "Smith" and FIRSTNAM "John"; with no
                            ' comma only LASTNAME is set.
                            Dim FullNameParts() As String = strInsuredName.Split(","c)
                            InsurP("LASTNAME") = FullNameParts(0)
                            If FullNameParts.Length > 1 Then
                                InsurP("FIRSTNAM") = FullNameParts(1)
                            End If
                            Dim strInsurBirthDateTemp As String = dr("Insurance_1_Birthdate")
                            ' Any birthdate that is not exactly 8 characters after trimming is
                            ' stored as 12/30/1899.
                            If (strInsurBirthDateTemp.Trim.Length = 8) Then
                                InsurP("DOB") = New Date(Integer.Parse(strInsurBirthDateTemp.Substring(4, 4)), Integer.Parse(strInsurBirthDateTemp.Substring(0, 2)), Integer.Parse(strInsurBirthDateTemp.Substring(2, 2)))
                            Else
                                InsurP("DOB") = #12/30/1899#
                            End If
                            InsurP("SEX") = CStr(dr("Insurance_1_Sex"))

                        End If
                        InsurP("EMPLOYER") = CStr(dr("Insurance_1_Employer_Name"))

                        ' The saved id is written back into the row so the claim below can
                        ' reference it.
                        InsurP("ID") = DM.InsurDetails.SaveRowById(InsurP, InsurP("ID"))
                    End If


                    ' INSURANCE 2
                    InsurCode2 = dr("Insurance_2_Code") ' INSURANCE

                    ' Secondary coverage is only imported when a primary code is present too.
                    If IdPatient > 0 AndAlso (InsurCode <> "") AndAlso (InsurCode2 <> "") Then
                        IdInsur2 = DM.Insur.GetIdByCode(InsurCode2)

                        If IdInsur2 = 0 Then
                            ShowError("Insurance code: " + InsurCode2 + " was not found. Skipping insurance")
                            Continue For
                        End If

                        InsurP2 = DM.GetInsDetRowByType(IdPatient, Secondary)
                        If InsurP2 Is Nothing Then
                            InsurP2 = DM.InsurDetails.GetRowAddById(0)
                            InsurP2("IDPATIENT") = IdPatient
                            InsurP2("INSTYPE") = "Secondary"
                            InsurP2("ISACTIVE") = True
                            InsurP2("IDINSUR") = IdInsur2
                        End If

                        InsurP2("IDNO") = CStr(dr("Insurance_2_Policy_Number"))
                        InsurP2("GROUPNO") = CStr(dr("Insurance_2_Group_Number"))
                        InsurP2("IDNO") = CStr(dr("Insurance_2_Policy_Number"))
                        InsurP2("GROUPNO") = CStr(dr("Insurance_2_Group_Number"))
                        strInsuredName = dr("Insurance_2_Insured_Name")

                        ' Unlike the primary block, the names are compared here without trimming.
                        If (PatientFIO = strInsuredName) Then
                            InsurP2("ASSAME") = True
                        Else
                            InsurP2("ASSAME") = False


                            Dim FullNameParts() As String = strInsuredName.Split(","c)
                            InsurP2("LASTNAME") = FullNameParts(0)
                            If FullNameParts.Length > 1 Then
                                InsurP2("FIRSTNAM") = FullNameParts(1)
                            End If
                            Dim strInsurBirthDateTemp As String = dr("Insurance_2_Birthdate")
                            If (strInsurBirthDateTemp.Trim.Length = 8) Then
                                InsurP2("DOB") = New Date(Integer.Parse(strInsurBirthDateTemp.Substring(4, 4)), Integer.Parse(strInsurBirthDateTemp.Substring(0, 2)), Integer.Parse(strInsurBirthDateTemp.Substring(2, 2)))
                            Else
                                InsurP2("DOB") = #12/30/1899#
                            End If
                            InsurP2("SEX") = CStr(dr("Insurance_2_Sex"))

                        End If

                        InsurP2("EMPLOYER") = CStr(dr("Insurance_2_Employer_Name"))

                        InsurP2("ID") = DM.InsurDetails.SaveRowById(InsurP2, InsurP2("ID"))
                    End If

                    ' A new claim row is created for every row that reaches this point, even if a
                    ' matching claim already exists; IsClaimExist removes duplicates afterwards.
                    Claim = DM.Claims.GetRowAddById(0)
                    Claim("IDINSUR") = IdInsur
                    ' Insurance detail links are filled only when the primary insurer was resolved
                    ' in this row.
                    If IdInsur > 0 Then
                        If Not InsurP Is Nothing Then
                            Claim("IDINSURDET") = CInt(InsurP("ID"))
                            Claim("IDINSURPRI") = CInt(InsurP("ID"))
                        End If

                        If Not InsurP2 Is Nothing Then
                            Claim("IDINSURSEC") = CInt(InsurP2("ID"))
                        End If
                    End If


                    ' DOS is stored in a field because SaveTransactions and IsClaimExist read it;
                    ' same MMDDYYYY layout as the birthdate.
                    DOS = New Date(Integer.Parse(DOSStr.Substring(4, 4)), Integer.Parse(DOSStr.Substring(0, 2)), Integer.Parse(DOSStr.Substring(2, 2)))

                    FacilityCode = CStr(dr("Facility_Code")).Trim

                    ' An unknown facility is reported but does not stop the claim.
                    If (FacilityCode.Trim <> "") Then
                        IdFacility = DM.Facility.GetIdByCode(FacilityCode)
                        If IdFacility = 0 Then
                            ShowError("Facility code: " + FacilityCode + " was not found.")
                        Else
                            Claim("IDFACILITY") = IdFacility
                        End If
                    End If
                    Claim("FILEDATE") = Today
                    Claim("IDPATIENT") = IdPatient
                    Claim("DOS") = DOS
                    Claim("IDRENDPROV") = IdProv
                    Claim("ISRENASPRO") = True

                    Dim code As String

                    ' DIAGNOS CODE 1
                    code = ReFormatDiagCode(dr("DiagnosisCode_1"))
                    Dim code2 As String = ReFormatDiagCode(dr("DiagnosisCode_2"))
                    Dim code3 As String = ReFormatDiagCode(dr("DiagnosisCode_3"))
                    Dim code4 As String = ReFormatDiagCode(dr("DiagnosisCode_4"))
                    Dim code5 As String = ReFormatDiagCode(dr("DiagnosisCode_5"))
                    Dim code6 As String = ReFormatDiagCode(dr("DiagnosisCode_6"))

                    IdDiag1 = DM.Diagnos.GetIdByCode(code)
                    IdDiag2 = DM.Diagnos.GetIdByCode(code2)
                    IdDiag3 = DM.Diagnos.GetIdByCode(code3)
                    IdDiag4 = DM.Diagnos.GetIdByCode(code4)
                    IdDiag5 = DM.Diagnos.GetIdByCode(code5)
                    IdDiag6 = DM.Diagnos.GetIdByCode(code6)

                    Claim("IDDIAGNOS1") = IdDiag1
                    Claim("IDDIAGNOS2") = IdDiag2
                    Claim("IDDIAGNOS3") = IdDiag3
                    Claim("IDDIAGNOS4") = IdDiag4
                    Claim("IDDIAGNOS5") = IdDiag5
                    Claim("IDDIAGNOS6") = IdDiag6
                    ' Saving with 0 adds a new claim; its id must be in IdClaim before
                    ' SaveTransactions, IsClaimExist and SavePlaceOfService run, since all three
                    ' read the field.
                    IdClaim = DM.Claims.SaveRowById(Claim, 0)
                    UpdatePaynAdjAfterInsuranceChanged(IdClaim)
                    ' Reset after the claim is saved and before the transactions add up the
                    ' charges of this claim.
                    TotalCharge = 0 ' for each claim total charge = 0
                    Dim PROC_CODE_1 As String = dr("ProcedureCode_1")
                    Dim PROC_CODE_2 As String = dr("ProcedureCode_2")
                    Dim PROC_CODE_3 As String = dr("ProcedureCode_3")
                    Dim PROC_CODE_4 As String = dr("ProcedureCode_4")
                    Dim PROC_CODE_5 As String = dr("ProcedureCode_5")
                    Dim PROC_CODE_6 As String = dr("ProcedureCode_6")
                    ' These ids are only used by IsClaimExist to compare against an existing
                    ' claim's transactions.
                    IdProc1 = DM.ProcCode.GetIdByCode(PROC_CODE_1)
                    IdProc2 = DM.ProcCode.GetIdByCode(PROC_CODE_2)
                    IdProc3 = DM.ProcCode.GetIdByCode(PROC_CODE_3)
                    IdProc4 = DM.ProcCode.GetIdByCode(PROC_CODE_4)
                    IdProc5 = DM.ProcCode.GetIdByCode(PROC_CODE_5)
                    IdProc6 = DM.ProcCode.GetIdByCode(PROC_CODE_6)
                    ' VB's And evaluates all six calls, so every procedure is attempted even after
                    ' one fails; if any fails, the claim and every transaction already saved for
                    ' it are deleted.
                    If Not (SaveTransactions(PROC_CODE_1) And SaveTransactions(PROC_CODE_2) And SaveTransactions(PROC_CODE_3) And SaveTransactions(PROC_CODE_4) And SaveTransactions(PROC_CODE_5) And SaveTransactions(PROC_CODE_6)) Then
                        DeleteClaim(IdClaim)
                    Else
                        ' A claim with the same patient, date and procedure set is treated as
                        ' already imported, and the new copy is deleted.
                        If IsClaimExist() Then
                            DeleteClaim(IdClaim)
                        Else

                            strServicePlaceCode = dr("Place_of_Service").ToString.Trim
                            ' Runs after the transactions are saved, because it updates all
                            ' transactions of this claim.
                            SavePlaceOfService(strServicePlaceCode)

                            ' update claim with total charges
                            If (TotalCharge > 0) Then
                                ' Invariant culture keeps a period as decimal separator, e.g.
                                ' 125.5, so the SQL number parses regardless of the machine's
                                ' locale.
                                DM.Execute("UPDATE CLAIMS SET TOTALCHARG=" & TotalCharge.ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE ID=" & IdClaim.ToString())
                            Else
                                ShowError("Warning: Claim for Patient :" + PatientFIO + " has zero balance")
                            End If

                            ' Balances are recalculated only after TOTALCHARG has been written.
                            DM.UpdateClaimBalances(IdClaim, IdPatient)
                            DM.UpdatePatientBalance(IdPatient)
                            ShowError("Message : Claim for Patient :" + PatientFIO + " has been inserted", "Insert")
                            cnt += 1
                        End If
                    End If

                Next
                ' The denominator counts every XML row, including skipped and duplicate rows.
                ShowError(cnt.ToString + " of " & dt.Rows.Count.ToString + " claims have been inserted", "Insert")

                Return True
            Catch ex As Exception
                ms(ex.ToString)
                Return False
            Finally
                dr = Nothing
                dt = Nothing
                ds = Nothing
            End Try
        End If

        ' Reached when patient conversion is off.
        Return True
    End Function

    ''' <summary>
    ''' Returns True only when another claim for the same patient and DOS exists and its
    ''' transactions match the procedures of the current row in count and id; any other case returns
    ''' False.
    ''' </summary>
    Private Function IsClaimExist() As Boolean
        Dim dv As DataView
        Dim ret As Boolean = True
        Dim ProcessedCodes As Integer = 0
        ' The current claim is excluded by id, so only claims saved earlier are compared; only the
        ' first row returned is examined.
        dv = DM.GetData("SELECT * FROM CLAIMS WHERE IDPATIENT=" & IdPatient.ToString & " AND DOS=" & DtoC(DOS) & " AND ID<>" & IdClaim.ToString)
        If Not dv Is Nothing Then
            If dv.Count > 0 Then
                ' Counts the procedure codes that resolved, e.g. codes A and B resolved and four
                ' blanks give 2.
                If (IdProc1 > 0) Then ProcessedCodes += 1
                If (IdProc2 > 0) Then ProcessedCodes += 1
                If (IdProc3 > 0) Then ProcessedCodes += 1
                If (IdProc4 > 0) Then ProcessedCodes += 1
                If (IdProc5 > 0) Then ProcessedCodes += 1
                If (IdProc6 > 0) Then ProcessedCodes += 1

                Dim ExistingIdClaim As Integer = CInt(dv(0)("ID"))
                Dim dv_tran As DataView = DM.GetData("SELECT * FROM TRANSACT WHERE IDCLAIMS=" & ExistingIdClaim.ToString)
                If (Not dv_tran Is Nothing) Then
                    If (dv_tran.Count > 0) Then
                        ' With 2 resolved codes, an existing claim holding exactly two
                        ' transactions whose procedure ids are each among IdProc1..IdProc6 counts
                        ' as a duplicate.
                        If dv_tran.Count = ProcessedCodes Then
                            Dim i As Integer
                            Dim modifc_code As Integer
                            For i = 0 To dv_tran.Count - 1
                                modifc_code = dv_tran(i)("IDPROCCODE")
                                If (Not (modifc_code = IdProc1 Or modifc_code = IdProc2 Or modifc_code = IdProc3 Or modifc_code = IdProc4 Or modifc_code = IdProc5 Or modifc_code = IdProc6)) Then
                                    ret = False
                                    Exit For
                                End If
                            Next
                        Else
                            ret = False
                        End If
                    Else
                        ret = False
                    End If
                Else
                    ret = False
                End If
            Else
                ret = False
            End If
        Else
            ret = False
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Removes the claim and its transactions; the parameter shadows the field of the same name.
    ''' </summary>
    Private Sub DeleteClaim(ByVal IdClaim As Integer)
        DM.Execute("DELETE FROM CLAIMS WHERE ID=" & IdClaim.ToString)
        DM.Execute("DELETE FROM TRANSACT WHERE IDCLAIMS=" & IdClaim.ToString)
    End Sub
    ''' <summary>
    ''' Adds one transaction for the current claim from the procedure's defaults and adds its charge
    ''' to TotalCharge; an empty code counts as success with nothing saved.
    ''' </summary>
    Private Function SaveTransactions(ByVal ProcCode As String) As Boolean
        Dim dr_proc, dr_tran As DataRow
        If ProcCode.Length = 0 Then
            Return True
        End If
        Try
            Dim IdProc As Integer

            ' The lookup is an exact match on CODE, unlike the trimmed, upper-cased lookups used
            ' for other codes.
            dr_proc = DM.GetFirstRow("PROCCODE WHERE CODE = '" + SqlText(ProcCode) + "' ORDER BY CODE")
            If Not dr_proc Is Nothing Then
                IdProc = dr_proc("ID")
                dr_tran = DM.Transact.GetRowAddById(0)
                dr_tran("IDCLAIMS") = IdClaim
                dr_tran("IDPATIENT") = IdPatient
                ' Only the first four diagnosis ids are copied to the transaction.
                dr_tran("IDDIAGNOS") = IdDiag1
                dr_tran("IDDIAGNOS2") = IdDiag2
                dr_tran("IDDIAGNOS3") = IdDiag3
                dr_tran("IDDIAGNOS4") = IdDiag4
                dr_tran("IDPROCCODE") = IdProc
                dr_tran("SERVFROM") = DOS
                dr_tran("SERVTO") = DOS
                dr_tran("IDMODIF1") = CInt(dr_proc("IDMODIF"))
                dr_tran("IDMODIF2") = CInt(dr_proc("IDMODIF2"))
                dr_tran("UNITSDAYS") = CDec(dr_proc("UNIT"))
                ' Charge is units times the procedure's price, e.g. 2 units at 50 gives 100; a
                ' zero result is reported but still saved.
                dr_tran("UNITSCHARG") = CDec(dr_proc("UNIT")) * CDec(dr_proc("DOLLARS"))
                If (CDec(dr_tran("UNITSCHARG")) = 0) Then
                    ShowError("procedure :" + ProcCode + " has zero cost")
                End If
                TotalCharge += CDec(dr_tran("UNITSCHARG"))
                DM.Transact.SaveRowById(dr_tran, 0)
            Else
                ' An unknown code is routed into the catch so it returns False with the same
                ' message as a failed save.
                Throw New Exception()
            End If
        Catch ex As Exception
            ' Any exception inside the block, not only a missing code, is reported with this
            ' message.
            ShowError("Procedure code: " + ProcCode + " was not found. Skipping patient :" + DM.Patient.GetFullName(IdPatient))
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Sets the place of service on every transaction of the current claim; an empty code returns
    ''' False, and an unknown code leaves the transactions unchanged while still returning True.
    ''' </summary>
    Private Function SavePlaceOfService(ByVal PlCode As String) As Boolean
        Dim IdSrvPl As Integer = 0
        If (PlCode.Trim = "") Then
            Return False
        Else
            IdSrvPl = DM.GetDataFieldInt("SELECT ID FROM SERVPL WHERE TRIM(UPPER(CODE)) = '" + SqlText(PlCode.Trim.ToUpper) + "'")
            If (IdSrvPl > 0) Then
                DM.Execute(String.Format("UPDATE TRANSACT SET IDSERVPL = {0} WHERE IDCLAIMS = {1}", IdSrvPl, IdClaim))
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Inserts a dot after the category: 3 characters stay as they are, "E" codes split after 4
    ''' characters ("E8889" becomes "E888.9"), others after 3 ("4019" becomes "401.9"); codes of 1
    ''' or 2 characters, or "E" codes under 4, are not handled by these substrings.
    ''' </summary>
    Private Function ReFormatDiagCode(ByVal DiagCode As String) As String
        Dim strTempCode As String
        Select Case DiagCode.Length
            Case 0
                strTempCode = ""
            Case 3
                strTempCode = DiagCode
            Case Else
                If DiagCode.StartsWith("E") Then
                    strTempCode = DiagCode.Substring(0, 4) + "." + DiagCode.Substring(4, DiagCode.Length - 4)
                Else
                    strTempCode = DiagCode.Substring(0, 3) + "." + DiagCode.Substring(3, DiagCode.Length - 3)
                End If
        End Select
        Return strTempCode
    End Function

    ''' <summary>
    ''' Looks up the code case-insensitively after trimming; an existing insurer is not updated,
    ''' only its id is copied into the item, and the result counts as success.
    ''' </summary>
    Private Function SaveInsurance(Insur As arInsurs.drInsur) As Boolean
        Dim dv As DataView

        dv = DM.GetData("SELECT * from INSUR where TRIM(UPPER(CODE)) = '" + SqlText(Insur.Code.ToUpper.Trim) + "'")

        If dv.Count > 0 Then
            Insur.Id = CInt(dv(0)("ID"))
            Return True
        End If

        Dim row As DataRow = DM.Insur.GetNewRow
        ' The new row takes its id from PK before saving; success is judged by SaveRowById
        ' returning a positive id.
        row("ID") = PK.GetNewId
        row("ADDRESS") = Insur.Address
        row("ADDRESS2") = Insur.Address2
        row("CITY") = Insur.City
        row("CODE") = Insur.Code
        row("IDSTATE") = Insur.IdState
        row("NAME") = Insur.Name
        row("PHONE") = Insur.Phone
        row("ZIP") = Insur.Zip
        If DM.Insur.SaveRowById(row, 0) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ' Escapes a text value for use inside a quoted SQL literal
    Private Function SqlText(ByVal Value As String) As String
        If Value Is Nothing Then
            Return ""
        End If
        ' Backslashes are doubled as well as quotes, e.g. O'Neil becomes O''Neil.
        Return Value.Replace("\", "\\").Replace("'", "''")
    End Function
End Class
