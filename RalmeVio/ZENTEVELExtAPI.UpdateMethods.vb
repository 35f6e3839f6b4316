' Private update routines of the external API class copy incoming patients (with their
' insurances), insurance carriers, procedure codes, revenue codes and providers onto data-layer
' rows and save them. Most routines first find the target record by PAN or CODE. They then copy
' trimmed fields and resolve names and codes to foreign-key ids through DM lookup helpers. Every
' failure calls SetError and returns False. Patient rows are always saved before any insurance
' row, because each insurance row takes the saved patient id as IDPATIENT. The patient, carrier
' and procedure-code routines write the saved id back onto the incoming object for the caller.
Imports ExtAPI.ZENTEVEL
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Public Class ZENTEVELExtAPI
    Implements IExtAPI

#Region " Methods (Private) "

    ''' <summary>
    ''' Adds a new patient or updates the one matching oPatient.PAN, then adds each coded insurance.
    ''' Returns False after calling SetError. On an insurance failure a patient added here is deleted
    ''' with its insurance rows before returning; a matched patient keeps its rows, as in _UpdatePatient.
    ''' </summary>
    Private Function _AddPatientGetPAN(ByVal oPatient As ExtAPI.blPatients.drPatient) As Boolean
        ' sPAN holds the PAN to store: the trimmed incoming PAN when one is given, or CalcNewPAN's
        ' result when a new patient is created under SI.IsPAN2.
        Dim sPAN As String = ""
        ' nPAN is used only when no patient matched and SI.IsPAN2 is False; it becomes the PAN_KEY
        ' counter plus one.
        Dim nPAN As Integer = 0
        Dim fPatientExists As Boolean = False
        ' Stays 0 for a new patient and is passed to SaveRowById as the id, so the id the save
        ' returns is what identifies a new patient afterwards.
        Dim nIdPatientExisted As Integer = 0

        ' Check if PAN exists
        If "" <> oPatient.PAN.Trim Then
            sPAN = oPatient.PAN.Trim
            Dim dvID As DataView
            ' The match ignores case and surrounding spaces, so an input of ' ab12 ' is compared
            ' as 'AB12'. Backslashes and single quotes are doubled to keep the value inside the
            ' SQL string literal.
            dvID = DM.GetData("select ID from PATIENT1 where upper(trim(PAN))='" & oPatient.PAN.Trim.ToUpper.Replace("\", "\\").Replace("'", "''") & "'")
            ' If several patients share the PAN, only the first returned row's id is used.
            If Not dvID Is Nothing AndAlso dvID.Count > 0 Then
                nIdPatientExisted = dvID.Item(0).Item("ID")
                fPatientExists = True
            End If
            ' The lookup view is cleared and disposed whether or not a match was found; only the
            ' extracted id is kept.
            If dvID IsNot Nothing Then
                dvID.Table.Clear()
                dvID.Dispose()
            End If
            dvID = Nothing
        End If

        ' Get new PAN
        If (Not fPatientExists) Then
            ' Get First Free PAN
            If (SI.IsPAN2) Then
                ' A blank incoming PAN also reaches this branch, because fPatientExists stays
                ' False when no lookup is made.
                sPAN = CalcNewPAN(oPatient.LastName.Trim(), oPatient.FirstName.Trim())
                ' The empty Then branch means only an empty or blank generated PAN falls through
                ' to the error, before any row is written.
                If ("" <> sPAN.Trim) Then
                Else
                    SetError(4, "LastName, FirtsName for new PAN")
                    Return False
                End If
            Else
                ' Without SI.IsPAN2 the PAN is a numeric counter kept in the first PAN_KEY row
                ' ordered by ID.
                Dim drPatKey As DataRow = DM.GetFirstRow("PAN_KEY order by ID")
                If drPatKey Is Nothing Then
                    ' With no counter row no PAN can be issued, so the call fails before any
                    ' patient row is touched.
                    SetError(7)
                    Return False
                End If
                ' Increment
                nPAN = CInt(drPatKey.Item("P_KEY")) + 1
                ' The counter is stored before the patient is saved. For example, P_KEY 1041
                ' yields PAN '1042' and stores 1042. A later failure in this method does not set
                ' the counter back.
                DM.Execute("update PAN_KEY set P_KEY=" & nPAN.ToString())
            End If
        End If
        Dim drPatient1 As DataRow
        Dim drPatient2 As DataRow
        If (fPatientExists) Then
            ' A matched patient is loaded by its id, so columns not assigned below keep their
            ' stored values; a new patient is requested with id 0.
            drPatient1 = DM.Patient.GetRowById1(nIdPatientExisted)
            drPatient2 = DM.Patient.GetRowById2(nIdPatientExisted)
        Else
            drPatient1 = DM.Patient.GetRowById1(0)
            drPatient2 = DM.Patient.GetRowById2(0)
        End If

        ' Update fields
        drPatient1.Item("LASTNAME") = oPatient.LastName.Trim
        drPatient1.Item("MIDDLENAME") = oPatient.MiddleName.Trim
        drPatient1.Item("FIRSTNAME") = oPatient.FirstName.Trim

        drPatient2.Item("DOB") = oPatient.DOB

        ' A matched patient keeps the trimmed PAN it was found by; otherwise the newly issued PAN
        ' is stored. In every case the stored value is also written back to oPatient.PAN.
        If fPatientExists Then
            drPatient1.Item("PAN") = sPAN
            oPatient.PAN = sPAN
        Else
            If (SI.IsPAN2) Then
                drPatient1.Item("PAN") = sPAN
                oPatient.PAN = sPAN
            Else
                drPatient1.Item("PAN") = nPAN.ToString.Trim
                oPatient.PAN = nPAN.ToString.Trim
            End If

        End If
        ' DATE is set to today on every add or update.
        drPatient2.Item("DATE") = Date.Today

        drPatient2.Item("ADDRESS1") = oPatient.Address1.Trim
        drPatient2.Item("ADDRESS2") = oPatient.Address2.Trim
        drPatient2.Item("CITY") = oPatient.City.Trim
        drPatient2.Item("IDSTATE") = _GetIdState(oPatient.State)
        drPatient2.Item("ZIPCODE") = oPatient.Zip.Trim
        ' ISSIGN is set True whatever the input holds.
        drPatient2.Item("ISSIGN") = True
        drPatient2.Item("COUNTRY") = oPatient.Country.ToString.Trim
        drPatient2.Item("ISGRN") = oPatient.IsGuarator

        drPatient2.Item("GRLASTNAME") = oPatient.GrLastName.Trim
        drPatient2.Item("GRFIRSTNAM") = oPatient.GrFirstName.Trim
        drPatient2.Item("GRADDRESS1") = oPatient.GrAddress1.Trim
        drPatient2.Item("GRADDRESS2") = oPatient.GrAddress2.Trim
        drPatient2.Item("GRCITY") = oPatient.GrCity.Trim
        drPatient2.Item("GRIDSTATE") = _GetIdState(oPatient.GrState.Trim)
        drPatient2.Item("GRZIPCODE") = oPatient.GrZipCode.Trim
        drPatient2.Item("GRZIPEXT") = oPatient.GrZipExt.Trim
        drPatient2.Item("GRMIDNAME") = oPatient.GrMiddleName.Trim
        drPatient2.Item("CONPHONE") = oPatient.CellPhone.Trim
        drPatient2.Item("HOMEPHONE") = oPatient.HomePhone.Trim
        drPatient2.Item("WORKPHONE") = oPatient.WorkPhone.Trim
        ' Marital status is resolved by name through DM.Marital here, while _UpdatePatient uses
        ' DM.Patient.GetMaritalStatusIdByName.
        drPatient2.Item("IDMARITAL") = DM.Marital.GetIdByName(oPatient.Marital.ToString.Trim)

        drPatient2.Item("GRCOUNTRY") = oPatient.GrCountry.Trim

        ' Sex is matched without regard to case; anything other than F or M, including empty, is
        ' stored as a single space.
        Select Case oPatient.Sex.Trim.ToUpper
            Case "F" : drPatient2.Item("SEX") = "F"
            Case "M" : drPatient2.Item("SEX") = "M"
            Case Else : drPatient2.Item("SEX") = " "
        End Select


        ' An id of 0 aborts before the save, so no patient row is written, although the PAN_KEY
        ' counter may already have advanced.
        drPatient2.Item("IDPHYSPROV") = _GetIdProvider(oPatient.ProviderCode)
        If CInt(drPatient2.Item("IDPHYSPROV")) = 0 Then
            SetError(E_PROVIDERNOTFOUND, oPatient.ProviderCode)
            Return False
        End If

        ' Save Patient
        oPatient.Id = DM.Patient.SaveRowById(drPatient1, drPatient2, nIdPatientExisted)
        If 1 > oPatient.Id Then
            SetError(5)
            Return False
        End If
        Dim drPatIns As DataRow = Nothing
        ' A null or empty insurance list is not an error; only the patient is saved.
        If (oPatient.PatientInsurances IsNot Nothing) AndAlso (oPatient.PatientInsurances.Count > 0) Then
            For Each pInsInOtherFormat As ExtAPI.blPatInsurances.drPatInsurance In oPatient.PatientInsurances
                ' Entries with a blank Code are skipped without any error.
                If pInsInOtherFormat.Code.Trim() <> "" Then
                    drPatIns = DM.InsurDetails.GetNewRow
                    ' This generated id is replaced by the id SaveRowById returns once the row is
                    ' saved.
                    drPatIns.Item("ID") = PK.GetNewId
                    drPatIns.Item("IDPATIENT") = oPatient.Id
                    drPatIns.Item("INSTYPE") = pInsInOtherFormat.InsuranceType.Trim
                    drPatIns.Item("ISACTIVE") = pInsInOtherFormat.IsActive
                    drPatIns.Item("INSPLANNAM") = pInsInOtherFormat.InsurancePlanName.Trim
                    ' The carrier id found from the upper-cased code is stored in the entry's Id,
                    ' so the caller sees the carrier id there, not a detail-row id.
                    pInsInOtherFormat.Id = GetInsuranceId(pInsInOtherFormat.Code.Trim.ToUpper)

                    If 1 > pInsInOtherFormat.Id Then
                        ' The patient rows were already saved above, so for a matched patient its
                        ' updated fields stay in place after this error.
                        SetError(E_DATANOTFOUND, " Insurance does not exist")
                        If Not fPatientExists Then
                            _DeleteInsurDetails(oPatient.Id)
                            DM.Execute("Delete from Patient1 Where Id = " & oPatient.Id)
                            DM.Execute("Delete from Patient2 Where Id = " & oPatient.Id)
                        End If
                        Return False
                    End If
                    drPatIns.Item("IDINSUR") = pInsInOtherFormat.Id
                    drPatIns.Item("EMPLOYER") = pInsInOtherFormat.Employer
                    drPatIns.Item("EXPDATE") = pInsInOtherFormat.Expiration
                    drPatIns.Item("GROUPNO") = pInsInOtherFormat.Group
                    drPatIns.Item("IDNO") = pInsInOtherFormat.IdNumber
                    drPatIns.Item("STDATE") = pInsInOtherFormat.Start
                    drPatIns.Item("EXPDATE") = pInsInOtherFormat.Expiration

                    ' Guarantor columns are filled only when the insured is not the patient;
                    ' otherwise they keep whatever the new row holds.
                    drPatIns.Item("ASSAME") = pInsInOtherFormat.IsInsuredAsPatient
                    If Not pInsInOtherFormat.IsInsuredAsPatient Then
                        drPatIns.Item("LASTNAME") = pInsInOtherFormat.GrLastName
                        drPatIns.Item("FIRSTNAM") = pInsInOtherFormat.GrFirstName
                        drPatIns.Item("DOB") = pInsInOtherFormat.GrDOB
                        drPatIns.Item("ADDRESS") = pInsInOtherFormat.GrAddress
                        Select Case pInsInOtherFormat.GrSex.Trim.ToUpper()
                            Case "F" : drPatIns.Item("SEX") = "F"
                            Case "M" : drPatIns.Item("SEX") = "M"
                            Case Else : drPatIns.Item("SEX") = " "
                        End Select
                        drPatIns.Item("ISSIGN") = pInsInOtherFormat.GrSignatureOnFile


                        ' Relationship between Guarantor and Insured
                        ' Relation Ship Name
                        If (Not pInsInOtherFormat.GrPatientRelationshipName.Equals("")) Then
                            ' An empty relationship name leaves IDPATINS unset; a non-empty name
                            ' that resolves to 0 is rejected.
                            drPatIns.Item("IDPATINS") = DM.PatIns.GetIdByName(pInsInOtherFormat.GrPatientRelationshipName)
                            If (CInt(drPatIns.Item("IDPATINS")) = 0) Then
                                SetError(E_DATANOTFOUND, " Relationship Name of Guarantor in the Insurance is not valid")
                                If Not fPatientExists Then
                                    _DeleteInsurDetails(oPatient.Id)
                                    DM.Execute("Delete from Patient1 Where Id = " & oPatient.Id)
                                    DM.Execute("Delete from Patient2 Where Id = " & oPatient.Id)
                                End If
                                Return False
                            End If
                        End If
                        ' With the flag set and a non-blank zip, city and state come from the
                        ' zipcodes table; a blank zip falls to the as-given branch even when the
                        ' flag is set.
                        If (pInsInOtherFormat.GrUseZipCodeToSetStateAndCity AndAlso pInsInOtherFormat.GrZipCode.Trim.Length > 0) Then
                            Dim dv As DataView
                            ' The zip is compared trimmed but not upper-cased; quotes and
                            ' backslashes are doubled as in the PAN lookup.
                            dv = DM.GetData("Select CITY, STATE from zipcodes where trim(ZIPCODE) = '" & pInsInOtherFormat.GrZipCode.Trim.Replace("\", "\\").Replace("'", "''") & "'")
                            If (dv IsNot Nothing) AndAlso dv.Count > 0 Then
                                drPatIns.Item("ZIPCODE") = pInsInOtherFormat.GrZipCode.Trim
                                drPatIns.Item("ZIPEXT") = pInsInOtherFormat.GrZipCodeExt.Trim
                                ' A null CITY or STATE in the zip row becomes an empty string, and
                                ' the entry's GrCity and GrStateCode are overwritten with these
                                ' values.
                                pInsInOtherFormat.GrCity = If(dv(0)("CITY") IsNot Nothing AndAlso Not IsDBNull(dv(0)("CITY")), CStr(dv(0)("CITY")).Trim(), "")
                                drPatIns.Item("CITY") = pInsInOtherFormat.GrCity.Trim()
                                pInsInOtherFormat.GrStateCode = If(dv(0)("STATE") IsNot Nothing AndAlso Not IsDBNull(dv(0)("STATE")), CStr(dv(0)("STATE")).Trim(), "")
                                If (Not pInsInOtherFormat.GrStateCode.Equals("")) Then
                                    drPatIns.Item("IDSTATE") = DM.States.GetIdByCode(pInsInOtherFormat.GrStateCode.Trim())
                                Else
                                    ' An empty state from the zip table stores 0 instead of
                                    ' failing, unlike the explicit state-code branch below.
                                    drPatIns.Item("IDSTATE") = 0
                                End If
                            Else
                                ' An unknown zip fails only on this zip-driven path; the as-given
                                ' branch accepts any zip.
                                SetError(E_DATANOTFOUND, " Zip Code for Guarantor in the Insurance is not valid")
                                If Not fPatientExists Then
                                    _DeleteInsurDetails(oPatient.Id)
                                    DM.Execute("Delete from Patient1 Where Id = " & oPatient.Id)
                                    DM.Execute("Delete from Patient2 Where Id = " & oPatient.Id)
                                End If
                                Return False
                            End If
                        Else
                            ' Take Zipcode as it is. Take City as it is.
                            drPatIns.Item("ZIPCODE") = pInsInOtherFormat.GrZipCode.Trim
                            drPatIns.Item("ZIPEXT") = pInsInOtherFormat.GrZipCodeExt.Trim
                            ' City is stored untrimmed here, while both zip fields are trimmed.
                            drPatIns.Item("CITY") = pInsInOtherFormat.GrCity
                            ' A blank state code leaves IDSTATE unset; a non-blank code must
                            ' resolve to a non-zero id.
                            If Not pInsInOtherFormat.GrStateCode.Trim().Equals("") Then
                                drPatIns.Item("IDSTATE") = DM.States.GetIdByCode(pInsInOtherFormat.GrStateCode.Trim())
                                If (CInt(drPatIns.Item("IDSTATE")) = 0) Then
                                    SetError(E_DATANOTFOUND, "State Code for Guarantor in the Insurance is not valid")
                                    If Not fPatientExists Then
                                        _DeleteInsurDetails(oPatient.Id)
                                        DM.Execute("Delete from Patient1 Where Id = " & oPatient.Id)
                                        DM.Execute("Delete from Patient2 Where Id = " & oPatient.Id)
                                    End If
                                    Return False
                                End If
                            End If
                        End If
                    End If
                    ' The id argument is always 0 here, whereas _UpdatePatient passes the entry's
                    ' own Id.
                    drPatIns.Item("ID") = DM.InsurDetails.SaveRowById(drPatIns, 0)
                    ' saving in front of ID attribute needs to be used because new Id will not be returned
                    ' if 0 is returned then row was not saved
                    If CInt(drPatIns.Item("ID")) <= 0 Then
                        SetError(5, " Adding Insurance to patient has failed")
                        If Not fPatientExists Then
                            _DeleteInsurDetails(oPatient.Id)
                            DM.Execute("Delete from Patient1 Where Id = " & oPatient.Id)
                            DM.Execute("Delete from Patient2 Where Id = " & oPatient.Id)
                        End If
                        Return False
                    End If
                End If
            Next
        End If
        ' Reaching here means the patient and each coded insurance entry were saved.
        Return True
    End Function


    ''' <summary>
    ''' Updates an existing patient found by PAN, then updates or adds each insurance entry. Unlike
    ''' _AddPatientGetPAN it never creates a patient or issues a PAN, and it deletes nothing on
    ''' failure. A failure mid-loop therefore leaves the patient and earlier insurance rows saved.
    ''' </summary>
    Private Function _UpdatePatient(ByVal oPatient As ExtAPI.blPatients.drPatient) As Boolean
        Dim IdEmplStat As Integer
        ' The patient can only be located by PAN, so a blank one fails at once.
        If oPatient.PAN.Trim().ToString() = "" Then
            SetError(4, " PAN is missing")
            Return False
        End If
        Dim dvID As DataView
        ' This uses the same case- and space-insensitive match as _AddPatientGetPAN; a null view
        ' and an empty result both report error 4.
        dvID = DM.GetData("select ID from PATIENT1 where upper(trim(PAN))='" & oPatient.PAN.ToUpper.Trim.Replace("\", "\\").Replace("'", "''") & "'")
        If dvID Is Nothing Then
            SetError(4, " PAN")
            Return False
        Else
            If dvID.Count > 0 Then
                oPatient.Id = dvID.Item(0).Item("ID")
            Else
                SetError(4, " PAN")
                Return False
            End If
        End If
        ' Rows are loaded by the found id, so columns not assigned below keep their stored values.
        Dim drPatient1 As DataRow = DM.Patient.GetRowById1(oPatient.Id)
        Dim drPatient2 As DataRow = DM.Patient.GetRowById2(oPatient.Id)


        drPatient1.Item("LASTNAME") = oPatient.LastName.Trim
        drPatient1.Item("MIDDLENAME") = oPatient.MiddleName.Trim
        drPatient1.Item("FIRSTNAME") = oPatient.FirstName.Trim
        drPatient2.Item("DOB") = oPatient.DOB
        ' The PAN is stored trimmed with the input's casing. For example, ' ab12 ' matches a
        ' stored 'AB12' and is then saved as 'ab12'.
        drPatient1.Item("PAN") = oPatient.PAN.Trim

        drPatient2.Item("DATE") = Date.Today
        ' SSN, ZIPEXT, ISRETIRE and IDEMPLSTAT are set only on this update path, not when a
        ' patient is added.
        drPatient2.Item("SSN") = oPatient.SSN
        drPatient2.Item("IDMARITAL") = DM.Patient.GetMaritalStatusIdByName(oPatient.Marital.ToString.Trim)
        drPatient2.Item("HOMEPHONE") = oPatient.HomePhone.ToString.Trim
        drPatient2.Item("WORKPHONE") = oPatient.WorkPhone.Trim
        drPatient2.Item("CONPHONE") = oPatient.CellPhone.Trim
        drPatient2.Item("ISRETIRE") = oPatient.IsRetired

        drPatient2.Item("ADDRESS1") = oPatient.Address1.Trim
        drPatient2.Item("ADDRESS2") = oPatient.Address2.Trim
        drPatient2.Item("CITY") = oPatient.City.Trim
        drPatient2.Item("IDSTATE") = _GetIdState(oPatient.State)
        drPatient2.Item("ZIPCODE") = oPatient.Zip.Trim
        drPatient2.Item("ZIPEXT") = oPatient.ZipExt.Trim
        drPatient2.Item("ISSIGN") = True
        drPatient2.Item("COUNTRY") = oPatient.Country.ToString.Trim
        drPatient2.Item("ISGRN") = oPatient.IsGuarator
        drPatient2.Item("GRLASTNAME") = oPatient.GrLastName.Trim
        drPatient2.Item("GRFIRSTNAM") = oPatient.GrFirstName.Trim
        drPatient2.Item("GRADDRESS1") = oPatient.GrAddress1.Trim
        drPatient2.Item("GRADDRESS2") = oPatient.GrAddress2.Trim
        drPatient2.Item("GRCITY") = oPatient.GrCity.Trim
        drPatient2.Item("GRIDSTATE") = _GetIdState(oPatient.GrState.Trim)
        drPatient2.Item("GRZIPCODE") = oPatient.GrZipCode.Trim
        drPatient2.Item("GRZIPEXT") = oPatient.GrZipExt.Trim
        drPatient2.Item("GRMIDNAME") = oPatient.GrMiddleName.Trim
        drPatient2.Item("GRCOUNTRY") = oPatient.GrCountry.Trim


        ' A blank code leaves IdEmplStat at 0, which is still written over any stored status; a
        ' non-blank code that resolves to 0 is rejected.
        If Not oPatient.EmploymentStatusCode.Trim().Equals("") Then
            IdEmplStat = DM.EmplStat.GetIdByName(oPatient.EmploymentStatusCode.Trim())
            If IdEmplStat = 0 Then
                SetError(E_DATANOTFOUND, " Employment Status Code Not Found")
                Return False
            End If
        End If
        drPatient2.Item("IDEMPLSTAT") = IdEmplStat
        Select Case oPatient.Sex.Trim.ToUpper
            Case "F" : drPatient2.Item("SEX") = "F"
            Case "M" : drPatient2.Item("SEX") = "M"
            Case Else : drPatient2.Item("SEX") = " "
        End Select

        ' An id of 0 fails before the save, so no patient change is written in that case.
        drPatient2.Item("IDPHYSPROV") = _GetIdProvider(oPatient.ProviderCode)
        If CInt(drPatient2.Item("IDPHYSPROV")) = 0 Then
            SetError(E_PROVIDERNOTFOUND, oPatient.ProviderCode)
            Return False
        End If
        oPatient.Id = DM.Patient.SaveRowById(drPatient1, drPatient2, oPatient.Id)
        If 1 > oPatient.Id Then
            SetError(5)
            Return False
        End If
        Dim drPatIns As DataRow = Nothing
        ' Insurance Info
        If (oPatient.PatientInsurances IsNot Nothing) AndAlso (oPatient.PatientInsurances.Count > 0) Then
            'PatientInsurances() to be updated or added


            For Each insurInOtherFormat As ExtAPI.blPatInsurances.drPatInsurance In oPatient.PatientInsurances
                ' If Insurance has Id >0, then Update patient insurance otherwise add.
                '***** Update Patient Insurance Details 
                If insurInOtherFormat.Id > 0 Then
                    ' An entry with Id above 0 is taken as an existing detail-row id. Its carrier
                    ' (IDINSUR) is not changed, since Code is resolved only for new entries.
                    drPatIns = DM.InsurDetails.GetRowById(insurInOtherFormat.Id)
                Else
                    ' New entries need a carrier code that resolves to a non-zero id; unlike
                    ' _AddPatientGetPAN, blank codes are not skipped but go through this same
                    ' lookup.
                    drPatIns = DM.InsurDetails.GetNewRow

                    ' The carrier id goes into IdInsur, leaving the entry's non-positive Id as the
                    ' value passed to the save below.
                    insurInOtherFormat.IdInsur = DM.Insur.GetIdByCode(insurInOtherFormat.Code.Trim)
                    drPatIns.Item("IDINSUR") = insurInOtherFormat.IdInsur
                    If (insurInOtherFormat.IdInsur = 0) Then
                        SetError(E_DATANOTFOUND, " Patient Insurance does not exist")
                        Return False
                    End If
                End If
                ' GetRowById returning Nothing for the given Id stops the update at this point.
                If drPatIns Is Nothing Then
                    SetError(E_DATANOTFOUND, " Insurance does not exist")
                    Return False
                End If

                ' IDPATIENT is set on loaded rows too, so a detail row chosen by Id ends up linked
                ' to this patient.
                drPatIns.Item("IDPATIENT") = oPatient.Id
                drPatIns.Item("INSTYPE") = insurInOtherFormat.InsuranceType.Trim
                drPatIns.Item("ISACTIVE") = insurInOtherFormat.IsActive
                drPatIns.Item("INSPLANNAM") = insurInOtherFormat.InsurancePlanName.Trim


                drPatIns.Item("EMPLOYER") = insurInOtherFormat.Employer
                drPatIns.Item("EXPDATE") = insurInOtherFormat.Expiration
                drPatIns.Item("GROUPNO") = insurInOtherFormat.Group
                drPatIns.Item("IDNO") = insurInOtherFormat.IdNumber
                drPatIns.Item("STDATE") = insurInOtherFormat.Start
                drPatIns.Item("EXPDATE") = insurInOtherFormat.Expiration
                drPatIns.Item("ASSAME") = insurInOtherFormat.IsInsuredAsPatient
                ' Guarantor handling follows the same rules as in _AddPatientGetPAN, but every
                ' failure returns without deleting anything.
                If Not insurInOtherFormat.IsInsuredAsPatient Then
                    drPatIns.Item("LASTNAME") = insurInOtherFormat.GrLastName
                    drPatIns.Item("FIRSTNAM") = insurInOtherFormat.GrFirstName
                    drPatIns.Item("DOB") = insurInOtherFormat.GrDOB
                    drPatIns.Item("ADDRESS") = insurInOtherFormat.GrAddress
                    Select Case insurInOtherFormat.GrSex.Trim.ToUpper()
                        Case "F" : drPatIns.Item("SEX") = "F"
                        Case "M" : drPatIns.Item("SEX") = "M"
                        Case Else : drPatIns.Item("SEX") = " "
                    End Select
                    drPatIns.Item("ISSIGN") = insurInOtherFormat.GrSignatureOnFile


                    ' Relationship between Guarantor and Insured
                    ' Relation Ship Name
                    If (Not insurInOtherFormat.GrPatientRelationshipName.Equals("")) Then
                        drPatIns.Item("IDPATINS") = DM.PatIns.GetIdByName(insurInOtherFormat.GrPatientRelationshipName)
                        If (CInt(drPatIns.Item("IDPATINS")) = 0) Then
                            SetError(E_DATANOTFOUND, " Relationship Name of Guarantor in the Insurance is not valid")
                            Return False
                        End If
                    End If
                    If (insurInOtherFormat.GrUseZipCodeToSetStateAndCity AndAlso insurInOtherFormat.GrZipCode.Trim.Length > 0) Then
                        Dim dv As DataView
                        ' The zip is matched trimmed and escaped; on a hit, the entry's GrCity and
                        ' GrStateCode are overwritten with the table values.
                        dv = DM.GetData("Select CITY, STATE from zipcodes where trim(ZIPCODE) = '" & insurInOtherFormat.GrZipCode.Trim.Replace("\", "\\").Replace("'", "''") & "'")
                        If (dv IsNot Nothing) AndAlso dv.Count > 0 Then
                            drPatIns.Item("ZIPCODE") = insurInOtherFormat.GrZipCode.Trim
                            drPatIns.Item("ZIPEXT") = insurInOtherFormat.GrZipCodeExt.Trim
                            insurInOtherFormat.GrCity = If(dv(0)("CITY") IsNot Nothing AndAlso Not IsDBNull(dv(0)("CITY")), CStr(dv(0)("CITY")).Trim(), "")
                            drPatIns.Item("CITY") = insurInOtherFormat.GrCity.Trim()
                            insurInOtherFormat.GrStateCode = If(dv(0)("STATE") IsNot Nothing AndAlso Not IsDBNull(dv(0)("STATE")), CStr(dv(0)("STATE")).Trim(), "")
                            If (Not insurInOtherFormat.GrStateCode.Equals("")) Then
                                drPatIns.Item("IDSTATE") = DM.States.GetIdByCode(insurInOtherFormat.GrStateCode.Trim())
                            Else
                                drPatIns.Item("IDSTATE") = 0
                            End If
                        Else
                            SetError(E_DATANOTFOUND, " Zip Code for Guarantor in the Insurance is not valid")
                            Return False
                        End If
                    Else
                        ' Take Zipcode as it is. Take City as it is.
                        drPatIns.Item("ZIPCODE") = insurInOtherFormat.GrZipCode.Trim
                        drPatIns.Item("ZIPEXT") = insurInOtherFormat.GrZipCodeExt.Trim
                        drPatIns.Item("CITY") = insurInOtherFormat.GrCity
                        If Not insurInOtherFormat.GrStateCode.Trim().Equals("") Then
                            drPatIns.Item("IDSTATE") = DM.States.GetIdByCode(insurInOtherFormat.GrStateCode.Trim())
                            If (CInt(drPatIns.Item("IDSTATE")) = 0) Then
                                SetError(E_DATANOTFOUND, "State Code for Guarantor in the Insurance is not valid")
                                Return False
                            End If
                        End If
                    End If
                End If
                ' The entry's own Id is passed: non-positive for new rows, the detail-row id for
                ' existing ones. The returned id replaces the row's ID column.
                drPatIns.Item("ID") = DM.InsurDetails.SaveRowById(drPatIns, insurInOtherFormat.Id)
                ' saving in front of ID attribute needs to be used because new Id will not be returned
                ' if 0 is returned then row was not saved
                If CInt(drPatIns.Item("ID")) <= 0 Then
                    SetError(5, " Adding or Updating Patient Insurance has failed")
                    Return False
                End If
            Next

        End If
        ' True only after every listed entry has been saved.
        Return True
    End Function


    ''' <summary>
    ''' Updates an existing insurance carrier found by CODE; an unknown code fails with error 4 and
    ''' no carrier is added.
    ''' </summary>
    Private Function _UpdateInsurance(ByVal oInsurance As ExtAPI.blInsurances.drInsurance) As Boolean
        Dim dvID As DataView
        ' VB's Replace function does the same escaping as the PAN lookups, and the match ignores
        ' case and surrounding spaces.
        dvID = DM.GetData("select ID from INSUR where upper(trim(CODE))='" & Replace(Replace(oInsurance.Code.Trim.ToUpper, "\", "\\"), "'", "''") & "'")
        If Not dvID Is Nothing Then
            If dvID.Count > 0 Then
                oInsurance.Id = dvID.Item(0).Item("ID")
            Else
                SetError(4, "CODE")
                Return False
            End If
        Else
            SetError(4, "CODE")
            Return False
        End If
        ' The view is disposed only after a successful lookup, since both failure branches return
        ' before this point.
        dvID.Table.Clear()
        dvID.Dispose()
        dvID = Nothing


        ' The row for the found id is fetched, and every mapped column below is overwritten from
        ' the input.
        Dim drInsur As DataRow = DM.Insur.GetRowAddById(oInsurance.Id)
        drInsur.Item("CODE") = oInsurance.Code.Trim
        drInsur.Item("NAME") = oInsurance.Name.Trim
        drInsur.Item("ADDRESS") = oInsurance.Address.Trim
        drInsur.Item("ADDRESS2") = oInsurance.Address2.Trim
        drInsur.Item("BILLTYPE") = oInsurance.Billtype.Trim
        drInsur.Item("CITY") = oInsurance.City.Trim
        drInsur.Item("FAX") = oInsurance.Fax.Trim
        drInsur.Item("PHONE") = oInsurance.Phone.Trim
        drInsur.Item("ZIP") = oInsurance.Zip.Trim
        drInsur.Item("ZIPEXT") = oInsurance.ZipExt.Trim
        drInsur.Item("COUNTRY") = oInsurance.Country.Trim
        drInsur.Item("IDENTIF") = oInsurance.PayorId.Trim
        drInsur.Item("CONTACT") = oInsurance.CellPhone.Trim
        ' The ids returned for the type name and id-type code are stored as they come; no result
        ' is rejected here.
        drInsur.Item("IDINSTYPE") = DM.InsType.GetIdByName(oInsurance.Type.Trim)
        drInsur.Item("PB33") = DM.InsIdTypes.GetIdByCode(oInsurance.IdTypeCode.Trim())
        drInsur.Item("IDSTATE") = _GetIdState(oInsurance.State)

        ' The saved id is written back to oInsurance.Id, and a value below 1 reports error 5.
        oInsurance.Id = DM.Insur.SaveRowById(drInsur, oInsurance.Id)
        If oInsurance.Id < 1 Then
            SetError(5)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Follows the same lookup-then-overwrite flow as _UpdateInsurance, applied to PROCCODE rows
    ''' keyed by CODE.
    ''' </summary>
    Private Function _UpdateProcedureCode(ByVal oProcCode As ExtAPI.blProcedureCodes.drProcedureCode) As Boolean
        Dim dvID As DataView
        dvID = DM.GetData("select ID from PROCCODE where upper(trim(CODE))='" & Replace(Replace(oProcCode.Code.Trim.ToUpper, "\", "\\"), "'", "''") & "'")
        If Not dvID Is Nothing Then
            If dvID.Count > 0 Then
                oProcCode.Id = dvID.Item(0).Item("ID")
            Else
                SetError(4, "CODE")
                Return False
            End If
        Else
            SetError(4, "CODE")
            Return False
        End If
        dvID.Table.Clear()
        dvID.Dispose()
        dvID = Nothing


        Dim drProc As DataRow = DM.ProcCode.GetRowAddById(oProcCode.Id)
        drProc.Item("CODE") = oProcCode.Code.Trim
        drProc.Item("NAME") = oProcCode.Name.Trim
        drProc.Item("SCUT") = oProcCode.ShortCut.Trim
        ' Modifier ids, unit, dollars and summary are copied as given, with no lookup or trimming.
        drProc.Item("IDMODIF") = oProcCode.IdModif
        drProc.Item("IDMODIF2") = oProcCode.IdModif2
        drProc.Item("UNIT") = oProcCode.Unit
        drProc.Item("DOLLARS") = oProcCode.Dollars
        drProc.Item("SUMMARY") = oProcCode.Summary

        ' The saved id replaces oProcCode.Id, and a value below 1 reports error 5.
        oProcCode.Id = DM.ProcCode.SaveRowById(drProc, oProcCode.Id)
        If oProcCode.Id < 1 Then
            SetError(5)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Updates a revenue code found by CODE in ubrevs. Only the code, name and shortcut change, and
    ''' they go through the UBRevs object rather than a DM DataRow.
    ''' </summary>
    Private Function _UpdateRevenueCode(ByVal oRevenue As ExtAPI.blRevenues.drRevenue) As Boolean
        Dim dvID As DataView
        dvID = DM.GetData("select ID from ubrevs where upper(trim(CODE))='" & Replace(Replace(oRevenue.Code.Trim.ToUpper, "\", "\\"), "'", "''") & "'")
        If Not dvID Is Nothing Then
            If dvID.Count > 0 Then
                oRevenue.Id = dvID.Item(0).Item("ID")
            Else
                SetError(4, "CODE")
                Return False
            End If
        Else
            SetError(4, "CODE")
            Return False
        End If
        dvID.Table.Clear()
        dvID.Dispose()
        dvID = Nothing

        Dim dm1 As New UBRevs
        Dim oUBRev As arUbRevs.drUBRev
        ' The record is loaded by the id found above. SaveRow returns only a Boolean, so
        ' oRevenue.Id keeps the looked-up id.
        oUBRev = dm1.GetUBRev(oRevenue.Id)

        oUBRev.Code = oRevenue.Code.Trim
        oUBRev.Name = oRevenue.Name.Trim
        oUBRev.SCut = oRevenue.ShortCut.Trim

        If Not dm1.SaveRow(oUBRev) Then
            SetError(5)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Updates the provider row addressed directly by oProvider.Id; Code is checked only for being
    ''' non-blank and is never used to find the row.
    ''' </summary>
    Private Function _UpdateProvider(ByVal oProvider As ExtAPI.blProviders.drProvider) As Boolean
        If oProvider Is Nothing Then
            SetError(3)
            Return False
        End If
        If "" = oProvider.Code.Trim Then
            SetError(4)
            Return False
        End If

        ' ClearErrors runs only after the two input checks, so it does not undo their SetError
        ' calls.
        ClearErrors()

        Dim drProvider As DataRow
        drProvider = DM.Phys.GetRowById(oProvider.Id)
        ' Text fields are copied untrimmed; Cell is the only one trimmed.
        drProvider.Item("ADDRESS1") = oProvider.Address1
        drProvider.Item("ADDRESS2") = oProvider.Address2
        drProvider.Item("CITY") = oProvider.City
        drProvider.Item("CODE") = oProvider.Code
        drProvider.Item("ID") = oProvider.Id
        drProvider.Item("COMMERCID") = oProvider.CommercialID
        drProvider.Item("FAX") = oProvider.Fax
        drProvider.Item("FIRSTNAME") = oProvider.FirstName
        drProvider.Item("PROVIDER") = oProvider.IsRenderingProvider()
        drProvider.Item("LASTNAME") = oProvider.LastName
        drProvider.Item("LICENSE") = oProvider.License
        drProvider.Item("MIDDLENAME") = oProvider.MiddleName
        drProvider.Item("BILLNPI") = oProvider.BillingNPI
        drProvider.Item("PROVNPI") = oProvider.NPI
        drProvider.Item("PHONE") = oProvider.Phone
        drProvider.Item("IDSTATE") = _GetIdState(oProvider.State)
        drProvider.Item("TAXID") = oProvider.Taxid
        drProvider.Item("TITLE") = oProvider.Title
        drProvider.Item("ZIP") = oProvider.Zip
        drProvider.Item("ZIPEXT") = oProvider.ZipExt
        drProvider.Item("CELL") = oProvider.Cell.Trim()
        ' Facility and service-type codes are resolved to ids and stored as returned, with no
        ' check of the result.
        drProvider.Item("IDFACILITY") = DM.Facility.GetIdByCode(oProvider.FacilityCode)
        drProvider.Item("IDSERVTP") = DM.ServTp.GetIdByCode(oProvider.ServiceTypeCode)


        ' Success is judged from the ID column after the save, and a value below 1 reports
        ' E_SAVINGDATA rather than the error 5 the other routines use.
        drProvider.Item("ID") = DM.Phys.SaveRowById(drProvider, oProvider.Id)
        If CInt(drProvider.Item("ID")) < 1 Then
            SetError(E_SAVINGDATA)
            Return False
        End If

        Return True

    End Function

#End Region
End Class
