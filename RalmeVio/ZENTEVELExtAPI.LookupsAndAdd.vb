' Looks up database ids by code or PAN and adds new patients, insurers, procedure codes, revenue
' codes and HPPS codes. Each lookup or add builds a SQL text query with EscapeSqlLiteral, reads
' the first matching row from Main.DM.GetData, and reports failures through SetError while
' returning 0, False or an unfilled object. The add methods reject a code or PAN that already
' exists, then fill a new row and save it. _AddPatient is the only multi-step write: it saves the
' patient, then each insurance row, and on a later failure deletes the insurance and both patient
' rows it created.
Imports ExtAPI.blPatients

Partial Public Class ZENTEVELExtAPI
    Implements ExtAPI.ZENTEVEL.IExtAPI

    ''' <summary>
    ''' Quotes a value for use inside the single-quoted literals below. Backslashes are doubled as
    ''' well as quotes, which matters for MySQL (the client used by _DeleteInsurDetails), where a
    ''' backslash escapes the next character. For example, O'Brien becomes O''Brien and a\b becomes
    ''' a\\b. A Nothing argument raises NullReferenceException.
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(ByVal sValue As String) As String
        Return sValue.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds a drPatient from the two patient rows and the patient's insurance rows. On no match
    ''' it still returns a new, unfilled drPatient rather than Nothing, so callers must check the
    ''' error set by SetError instead of testing for Nothing.
    ''' </summary>
    Private Function _GetPatient(ByVal sPAN As String) As ExtAPI.blPatients.drPatient
        ' The PAN is normalised here and the query compares against upper(trim(PAN)), so the match
        ' ignores case and surrounding spaces on both sides.
        sPAN = sPAN.Trim.ToUpper

        Dim DV As DataView
        Dim DV2 As DataView
        Dim rwPat1 As DataRow
        Dim rwPat2 As DataRow
        Dim oPatient As New ExtAPI.blPatients.drPatient

        DV = Main.DM.GetData("select ID from PATIENT1 where upper(trim(PAN)) ='" + EscapeSqlLiteral(sPAN) + "'")

        ' If several PATIENT1 rows share the normalised PAN, only the first row in the view is
        ' used.
        If DV IsNot Nothing AndAlso DV.Count > 0 Then

            ' The join adds the insurer's CODE as CODEINSUR, so each detail row carries its
            ' insurer code without a second query per row.
            DV2 = Main.DM.GetData("SELECT INSURDETAILS.*, INSUR.CODE as CODEINSUR FROM INSURDETAILS INNER JOIN INSUR ON INSURDETAILS.IDINSUR = INSUR.ID WHERE IDPATIENT = " + DV(0)("ID").ToString)

            rwPat1 = Main.DM.Patient.GetRowById1(CType(DV(0)("ID"), Integer))
            rwPat2 = Main.DM.Patient.GetRowById2(CType(DV(0)("ID"), Integer))

            ' The direct CType casts require these columns to hold values, because CType on DBNull
            ' raises InvalidCastException. The Main.rw* helpers are used for the lookup results
            ' and insurance columns instead.
            oPatient.Address1 = CType(rwPat2("ADDRESS1"), String)
            oPatient.Address2 = CType(rwPat2("ADDRESS2"), String)
            oPatient.City = CType(rwPat2("CITY"), String)
            oPatient.DOB = CType(rwPat2("DOB"), Date)
            oPatient.FirstName = CType(rwPat1("FIRSTNAME"), String)
            oPatient.Id = CType(rwPat1("ID"), Integer)
            oPatient.LastName = CType(rwPat1("LASTNAME"), String)
            oPatient.MiddleName = CType(rwPat1("MIDDLENAME"), String)
            oPatient.PAN = CType(rwPat1("PAN"), String)
            oPatient.ProviderCode = Main.DM.Phys.GetCodeById(CType(rwPat2("IDPHYSPROV"), Integer))
            oPatient.Sex = CType(rwPat2("SEX"), String)
            oPatient.State = Main.rwStr(Main.DM.States.GetRowById2(CType(rwPat2("IDSTATE"), Integer)), "CODE")
            oPatient.Zip = CType(rwPat2("ZIPCODE"), String)
            oPatient.ZipExt = CType(rwPat2("ZIPEXT"), String)
            oPatient.SSN = CType(rwPat2("SSN"), String)

            oPatient.Marital = Main.rwStr(Main.DM.Marital.GetRowById2(CType(rwPat2("IDMARITAL"), Integer)), "NAME")
            oPatient.EmploymentStatusCode = Main.rwStr(Main.DM.EmplStat.GetRowById2(CType(rwPat2("IDEMPLSTAT"), Integer)), "NAME")
            oPatient.IsSignature = Main.rwBool(rwPat2, "ISSIGN")

            ' Phones go through ToString, so a DBNull column becomes an empty string rather than
            ' failing the cast.
            oPatient.WorkPhone = rwPat2("WORKPHONE").ToString().Trim()
            oPatient.HomePhone = rwPat2("HOMEPHONE").ToString().Trim()
            oPatient.CellPhone = rwPat2("CONPHONE").ToString().Trim()

            ' PatientInsurances is created only when detail rows exist, so a patient with no
            ' insurance keeps whatever value a new drPatient starts with.
            If DV2 IsNot Nothing AndAlso DV2.Count > 0 Then
                oPatient.PatientInsurances = New ExtAPI.blPatInsurances
                For i As Integer = 0 To DV2.Count - 1
                    With DV2.Item(i)
                        Dim oTmp As New ExtAPI.blPatInsurances.drPatInsurance
                        oTmp.Id = Main.rwInt(DV2.Item(i), "ID")
                        oTmp.IdInsur = Main.rwInt(DV2.Item(i), "IDINSUR")
                        oTmp.Code = Main.rwStr(DV2.Item(i), "CODEINSUR")
                        oTmp.Employer = Main.rwStr(DV2.Item(i), "EMPLOYER")
                        oTmp.Expiration = Main.rwDate(DV2.Item(i), "EXPDATE")
                        oTmp.Group = Main.rwStr(DV2.Item(i), "GROUPNO")
                        oTmp.IdNumber = Main.rwStr(DV2.Item(i), "IDNO")
                        oTmp.IsInsuredAsPatient = Main.rwBool(DV2.Item(i), "ASSAME")
                        oTmp.Start = Main.rwDate(DV2.Item(i), "STDATE")

                        oTmp.InsuranceType = DV2.Item(i)("INSTYPE").ToString().Trim
                        oTmp.IsActive = CBool(DV2.Item(i)("ISACTIVE"))

                        oPatient.PatientInsurances.Add(oTmp)
                    End With
                Next
            End If

            ' The tables behind both views are emptied and the views disposed before returning.
            ' DV2 is checked for Nothing first because GetData may return Nothing for it.
            DV.Table.Clear()
            DV.Dispose()
            DV = Nothing

            If DV2 IsNot Nothing Then
                DV2.Table.Clear()
                DV2.Dispose()
            End If
            DV2 = Nothing

            Return oPatient
        Else
            SetError(E_DATANOTFOUND)
            Return oPatient
        End If
    End Function

    ''' <summary>
    ''' Maps a place-of-service code to its SERVPL id. This function and the five lookups after it
    ''' share one contract: they return 0 when nothing is found, and 0 is the value callers test
    ''' for. A Nothing view reports code 7, while an empty result reports E_DATANOTFOUND, so the two
    ''' cases can be told apart.
    ''' </summary>
    Private Function _GetPlaceOfServiceId(ByVal sCode As String) As Integer
        sCode = sCode.Trim.ToUpper
        Dim vResult As Integer = 0

        Dim DV As DataView = Main.DM.GetData("select * from SERVPL where upper(trim(CODE)) ='" + EscapeSqlLiteral(sCode) + "'")

        If DV IsNot Nothing Then
            If DV.Count > 0 Then
                vResult = Main.rwInt(DV(0), "ID")
            Else
                SetError(E_DATANOTFOUND)
            End If
        Else
            SetError(7)
        End If

        Return vResult
    End Function

    Private Function _GetTypeOfServiceId(ByVal sCode As String) As Integer
        sCode = sCode.Trim.ToUpper
        Dim vResult As Integer = 0

        Dim DV As DataView = Main.DM.GetData("select * from SERVTP where upper(trim(CODE)) ='" + EscapeSqlLiteral(sCode) + "'")

        If DV IsNot Nothing Then
            If DV.Count > 0 Then
                vResult = Main.rwInt(DV(0), "ID")
            Else
                SetError(E_DATANOTFOUND)
            End If

        Else
            SetError(7)
        End If

        Return vResult
    End Function

    ''' <summary>
    ''' Same contract as _GetPlaceOfServiceId, against the FACILITY table.
    ''' </summary>
    Private Function _GetFacilityId(ByVal sCode As String) As Integer
        sCode = sCode.Trim.ToUpper
        Dim vResult As Integer = 0

        Dim DV As DataView = Main.DM.GetData("select * from FACILITY where upper(trim(CODE)) ='" + EscapeSqlLiteral(sCode) + "'")

        If DV IsNot Nothing Then
            If DV.Count > 0 Then
                vResult = Main.rwInt(DV(0), "ID")
            Else
                SetError(E_DATANOTFOUND)
            End If

        Else
            SetError(7)
        End If

        Return vResult
    End Function

    ''' <summary>
    ''' Same contract, against PHYS. The code is normalised twice, which leaves the result
    ''' unchanged.
    ''' </summary>
    Private Function _GetRenderingProviderId(ByVal sCode As String) As Integer
        sCode = sCode.Trim.ToUpper
        Dim vResult As Integer = 0

        Dim DV As DataView = Main.DM.GetData("select ID from PHYS where upper(trim(CODE)) ='" + EscapeSqlLiteral(sCode.ToUpper.Trim) + "'")

        If DV IsNot Nothing Then
            If DV.Count > 0 Then
                vResult = Main.rwInt(DV(0), "ID")
            Else
                SetError(E_DATANOTFOUND)
            End If
        Else
            SetError(7)
        End If
        Return vResult
    End Function

    ''' <summary>
    ''' Unlike the lookups above, the argument itself is not reassigned. The trim and upper-casing
    ''' happen only inside the query text.
    ''' </summary>
    Private Function _GetInsuranceId(ByVal sCode As String) As Integer
        Dim vResult As Integer = 0


        Dim DV As DataView = Main.DM.GetData("select ID from INSUR where upper(trim(CODE)) ='" + EscapeSqlLiteral(sCode.ToUpper.Trim) + "'")

        If DV IsNot Nothing Then
            If DV.Count > 0 Then
                vResult = Main.rwInt(DV(0), "ID")
            Else
                SetError(E_DATANOTFOUND)
            End If
        Else
            SetError(7)
        End If
        Return vResult
    End Function

    ''' <summary>
    ''' Maps a revenue code to its UBREVS id, returning 0 when the code is not found.
    ''' </summary>
    Private Function _GetRevenueId(ByVal sCode As String) As Integer
        Dim vResult As Integer = 0
        Dim DV As DataView

        DV = Main.DM.GetData("select ID from UBREVS where upper(trim(CODE)) ='" + EscapeSqlLiteral(sCode.ToUpper.Trim) + "'")

        If DV IsNot Nothing Then
            If DV.Count > 0 Then
                vResult = Main.rwInt(DV(0), "ID")
            Else
                SetError(E_DATANOTFOUND)
            End If
        Else
            SetError(7)
        End If

        Return vResult
    End Function

    ''' <summary>
    ''' Maps an HPPS code to its UBCODES id. This is the table that _AddHPPSCode writes to.
    ''' </summary>
    Private Function _GetHPPSId(ByVal sCode As String) As Integer
        Dim vResult As Integer = 0
        Dim DV As DataView

        DV = Main.DM.GetData("select ID from UBCODES where upper(trim(CODE)) ='" + EscapeSqlLiteral(sCode.ToUpper.Trim) + "'")

        If DV IsNot Nothing Then
            If DV.Count > 0 Then
                vResult = Main.rwInt(DV(0), "ID")
            Else
                SetError(E_DATANOTFOUND)
            End If
        Else
            SetError(7)
        End If

        Return vResult
    End Function

    ''' <summary>
    ''' Removes the insurance rows saved for a patient whose add fails part way.
    ''' </summary>
    Private Sub _DeleteInsurDetails(ByVal nIdPatient As Integer)
        ' The patient id is passed as a parameter rather than concatenated, on the connection
        ' returned by Main.DM.GetConnection. Every row with that IDPATIENT is removed, not only
        ' those added in the current call.
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("Delete from INSURDETAILS Where IDPATIENT = @IDPATIENT", Main.DM.GetConnection())
        cmd.Parameters.AddWithValue("@IDPATIENT", nIdPatient)
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Inserts a patient and its insurance rows. The duplicate, employment-status and provider
    ''' checks all run before anything is written, so those failures leave the database unchanged.
    ''' Failures after SaveRowById undo the patient by deleting its INSURDETAILS, Patient1 and
    ''' Patient2 rows.
    ''' </summary>
    Private Function _AddPatient(ByVal oPatient As ExtAPI.blPatients.drPatient) As Boolean

        Dim DV As DataView
        Dim rwPat1 As DataRow
        Dim rwPat2 As DataRow
        Dim vIdEmplStat As Integer

        DV = Main.DM.GetData("select * from PATIENT1 where upper(trim(PAN))='" + EscapeSqlLiteral(oPatient.PAN.Trim.ToUpper) + "'")
        ' An existing PAN fails with a message of the form "Last First, PAN", built from the
        ' trimmed input.
        If (DV IsNot Nothing AndAlso DV.Count > 0) Then

            DV.Table.Clear()
            DV.Dispose()
            DV = Nothing

            SetError(E_DATAEXISTALREADY, oPatient.LastName.Trim + " " + oPatient.FirstName.Trim + ", " + oPatient.PAN.Trim)
            Return False
        Else
            ' A Nothing view means the query itself failed, which is reported as E_SYSTEMERROR,
            ' not as a missing patient.
            If DV Is Nothing Then
                SetError(E_SYSTEMERROR)
                Return False
            End If
            DV.Table.Clear()
            DV.Dispose()
            DV = Nothing

            ' Rows are fetched for id 0 and later saved with id 0. SaveRowById returns the id
            ' assigned to the new patient.
            rwPat1 = Main.DM.Patient.GetRowById1(0)
            rwPat2 = Main.DM.Patient.GetRowById2(0)

            rwPat1("LASTNAME") = oPatient.LastName.Trim
            rwPat1("MIDDLENAME") = oPatient.MiddleName.Trim
            rwPat1("FIRSTNAME") = oPatient.FirstName.Trim
            rwPat2("DOB") = oPatient.DOB
            rwPat1("PAN") = oPatient.PAN.Trim
            ' The row's DATE is set to the day of insertion, and ISSIGN below is always set to
            ' True whatever the input says.
            rwPat2("DATE") = Date.Today
            rwPat1("PATRECNUM") = oPatient.MedicalRecordNo.Trim

            rwPat2("ADDRESS1") = oPatient.Address1.Trim
            rwPat2("ADDRESS2") = oPatient.Address2.Trim
            rwPat2("CITY") = oPatient.City.Trim
            rwPat2("IDSTATE") = _GetIdState(oPatient.State)
            rwPat2("ZIPCODE") = oPatient.Zip.Trim
            rwPat2("ZIPEXT") = oPatient.ZipExt.Trim
            rwPat2("ISSIGN") = True
            rwPat2("SSN") = oPatient.SSN.Trim()
            rwPat2("IDMARITAL") = Main.DM.Patient.GetMaritalStatusIdByName(oPatient.Marital.ToString.Trim())
            rwPat2("HOMEPHONE") = oPatient.HomePhone.ToString.Trim()
            rwPat2("WORKPHONE") = oPatient.WorkPhone.Trim()
            rwPat2("CONPHONE") = oPatient.CellPhone.Trim()
            rwPat2("COUNTRY") = oPatient.Country.ToString.Trim()

            rwPat2("ISGRN") = oPatient.IsGuarator
            rwPat2("GRLASTNAME") = oPatient.GrLastName.Trim()
            rwPat2("GRFIRSTNAM") = oPatient.GrFirstName.Trim()
            rwPat2("GRADDRESS1") = oPatient.GrAddress1.Trim()
            rwPat2("GRADDRESS2") = oPatient.GrAddress2.Trim()
            rwPat2("GRCITY") = oPatient.GrCity.Trim()
            rwPat2("GRIDSTATE") = _GetIdState(oPatient.GrState.Trim())
            rwPat2("GRZIPCODE") = oPatient.GrZipCode.Trim()
            rwPat2("GRZIPEXT") = oPatient.GrZipExt.Trim()
            rwPat2("GRMIDNAME") = oPatient.GrMiddleName.Trim()
            rwPat2("GRCOUNTRY") = oPatient.GrCountry.Trim()


            ' An empty employment status code leaves vIdEmplStat at its default of 0, which is
            ' stored. A non-empty code that resolves to 0 fails the add instead.
            If Not oPatient.EmploymentStatusCode.Trim.Equals("") Then
                vIdEmplStat = Main.DM.EmplStat.GetIdByName(oPatient.EmploymentStatusCode.Trim())
                If vIdEmplStat = 0 Then
                    SetError(E_DATANOTFOUND, "Employment Status Code Not Found")
                    Return False
                End If
            End If

            rwPat2("IDEMPLSTAT") = vIdEmplStat

            ' Sex is normalised to "F", "M" or a single space. For example, " f " becomes "F" and
            ' "X" becomes " ".
            Select Case oPatient.Sex.Trim.ToUpper
                Case "F"
                    rwPat2("SEX") = "F"
                Case "M"
                    rwPat2("SEX") = "M"
                Case Else
                    rwPat2("SEX") = " "
            End Select

            ' An unknown provider code resolves to 0 and stops the add. This is the last check
            ' made before any row is saved.
            rwPat2("IDPHYSPROV") = _GetIdProvider(oPatient.ProviderCode)
            If CType(rwPat2("IDPHYSPROV"), Integer) = 0 Then
                SetError(E_PROVIDERNOTFOUND, oPatient.ProviderCode)
                Return False
            End If

            ' From this point a patient row may exist. Each later Return False is preceded by
            ' deleting the rows written so far.
            oPatient.Id = Main.DM.Patient.SaveRowById(rwPat1, rwPat2, 0)
            If oPatient.Id < 1 Then
                SetError(5)
                Return False
            End If

            Dim insDetail As DataRow = Nothing
            If (oPatient.PatientInsurances IsNot Nothing AndAlso oPatient.PatientInsurances.Count > 0) Then
                For Each pinsur As ExtAPI.blPatInsurances.drPatInsurance In oPatient.PatientInsurances
                    ' Entries with a blank insurer code are skipped silently and do not count as a
                    ' failure.
                    If pinsur.Code.Trim = "" Then
                        Continue For
                    End If

                    insDetail = Main.DM.InsurDetails.GetNewRow()
                    ' The id from Main.PK.GetNewId is replaced by the value returned from
                    ' SaveRowById when the row is saved.
                    insDetail("ID") = Main.PK.GetNewId()
                    insDetail("IDPATIENT") = oPatient.Id
                    insDetail("INSTYPE") = pinsur.InsuranceType.Trim()
                    insDetail("ISACTIVE") = pinsur.IsActive()
                    insDetail("INSPLANNAM") = pinsur.InsurancePlanName.Trim()

                    'check if insurance code exists. if it does, then assign it
                    pinsur.Id = GetInsuranceId(pinsur.Code.Trim().ToUpper())
                    ' Stops at the first unknown insurer. Insurance rows already saved for earlier
                    ' entries in this loop are removed by the deletes below.
                    If pinsur.Id <= 0 Then
                        'error should have been set by above function. if not, then set it here
                        SetError(E_DATANOTFOUND, " Insurance does not exist")
                        'delete patient record
                        _DeleteInsurDetails(oPatient.Id)
                        Main.DM.Execute("Delete from Patient1 Where Id = " & oPatient.Id)
                        Main.DM.Execute("Delete from Patient2 Where Id = " & oPatient.Id)
                        Return False
                    Else
                        insDetail("IDINSUR") = pinsur.Id
                    End If

                    insDetail("EMPLOYER") = pinsur.Employer
                    insDetail("EXPDATE") = pinsur.Expiration
                    insDetail("GROUPNO") = pinsur.Group
                    insDetail("IDNO") = pinsur.IdNumber
                    insDetail("STDATE") = pinsur.Start
                    insDetail("EXPDATE") = pinsur.Expiration
                    insDetail("ASSAME") = pinsur.IsInsuredAsPatient

                    ' Guarantor columns are filled only when the insured is someone other than the
                    ' patient. Otherwise they keep whatever values GetNewRow gave them.
                    If Not pinsur.IsInsuredAsPatient Then
                        ' the following fields are for guarantors info when the patient is not the insured
                        insDetail("LASTNAME") = pinsur.GrLastName
                        insDetail("FIRSTNAM") = pinsur.GrFirstName
                        insDetail("DOB") = pinsur.GrDOB
                        insDetail("ADDRESS") = pinsur.GrAddress

                        Select Case pinsur.GrSex.Trim.ToUpper
                            Case "F"
                                insDetail("SEX") = "F"
                            Case "M"
                                insDetail("SEX") = "M"
                            Case Else
                                insDetail("SEX") = " "
                        End Select

                        insDetail("ISSIGN") = pinsur.GrSignatureOnFile

                        ' An empty relationship name skips the lookup and leaves IDPATINS unset. A
                        ' non-empty name that resolves to 0 aborts and rolls back the patient.
                        If Not pinsur.GrPatientRelationshipName.Equals("") Then
                            insDetail("IDPATINS") = Main.DM.PatIns.GetIdByName(pinsur.GrPatientRelationshipName)
                            'check for valid value
                            If CInt(insDetail("IDPATINS")) = 0 Then
                                'error
                                SetError(E_DATANOTFOUND, " Relationship Name of Guarantor in the Insurance is not valid")
                                'delete patient record
                                _DeleteInsurDetails(oPatient.Id)
                                Main.DM.Execute("Delete from Patient1 Where Id = " & oPatient.Id)
                                Main.DM.Execute("Delete from Patient2 Where Id = " & oPatient.Id)
                                Return False
                            End If
                        End If

                        ' In this branch the guarantor's city and state come from the zipcodes
                        ' table and are written back onto the caller's pinsur object. A zip that
                        ' is not in the table aborts the add. A blank STATE column stores IDSTATE
                        ' 0, and an id returned by GetIdByCode is stored without checking it.
                        If pinsur.GrUseZipCodeToSetStateAndCity AndAlso pinsur.GrZipCode.Trim().Length > 0 Then
                            Dim DVZip As DataView = Main.DM.GetData("Select CITY, STATE from zipcodes where trim(ZIPCODE) = '" + EscapeSqlLiteral(pinsur.GrZipCode.Trim()) + "'")
                            If DVZip IsNot Nothing AndAlso DVZip.Count > 0 Then
                                'store zip code
                                insDetail("ZIPCODE") = pinsur.GrZipCode.Trim()
                                insDetail("ZIPEXT") = pinsur.GrZipCodeExt.Trim()
                                pinsur.GrCity = If(IsDBNull(DVZip(0)("CITY")), "", CType(DVZip(0)("CITY"), String).Trim())
                                insDetail("CITY") = pinsur.GrCity.Trim()
                                pinsur.GrStateCode = If(IsDBNull(DVZip(0)("STATE")), "", CType(DVZip(0)("STATE"), String).Trim())
                                If Not pinsur.GrStateCode.Equals("") Then
                                    insDetail("IDSTATE") = Main.DM.States.GetIdByCode(pinsur.GrStateCode.Trim())
                                Else
                                    insDetail("IDSTATE") = 0
                                End If
                            Else
                                'error
                                SetError(E_DATANOTFOUND, " Zip Code for Guarantor in the Insurance is not valid")
                                'delete patient record
                                _DeleteInsurDetails(oPatient.Id)
                                Main.DM.Execute("Delete from Patient1 Where Id = " & oPatient.Id)
                                Main.DM.Execute("Delete from Patient2 Where Id = " & oPatient.Id)
                                Return False
                            End If
                        Else
                            'store zip code
                            insDetail("ZIPCODE") = pinsur.GrZipCode.Trim()
                            insDetail("ZIPEXT") = pinsur.GrZipCodeExt.Trim()
                            ' With no zip lookup, the supplied city is stored as given. A blank
                            ' state code leaves IDSTATE unset, while a non-blank code that
                            ' resolves to 0 aborts the add.
                            insDetail("CITY") = pinsur.GrCity
                            'assign state
                            If Not pinsur.GrStateCode.Trim().Equals("") Then
                                insDetail("IDSTATE") = Main.DM.States.GetIdByCode(pinsur.GrStateCode.Trim())
                                'check for valid value
                                If CInt(insDetail("IDSTATE")) = 0 Then
                                    'guarr state error
                                    SetError(E_DATANOTFOUND, " State Code for Guarantor in the Insurance is not valid")
                                    'delete patient record
                                    _DeleteInsurDetails(oPatient.Id)
                                    Main.DM.Execute("Delete from Patient1 Where Id = " & oPatient.Id)
                                    Main.DM.Execute("Delete from Patient2 Where Id = " & oPatient.Id)
                                    Return False
                                End If
                            End If
                        End If

                    End If
                    ' SaveRowById's return value overwrites ID. A result of 0 or less rolls back
                    ' everything saved for this patient, including insurance rows from earlier
                    ' passes through the loop.
                    insDetail("ID") = Main.DM.InsurDetails.SaveRowById(insDetail, 0)
                    If CInt(insDetail("ID")) <= 0 Then
                        'error
                        SetError(5, " Adding Insurance to patient has failed")
                        'delete patient record
                        _DeleteInsurDetails(oPatient.Id)
                        Main.DM.Execute("Delete from Patient1 Where Id = " & oPatient.Id)
                        Main.DM.Execute("Delete from Patient2 Where Id = " & oPatient.Id)
                        Return False
                    End If
                Next
            End If

            Return True

        End If

    End Function

    ''' <summary>
    ''' Adds an insurer after confirming that no INSUR row has the same code, ignoring case and
    ''' surrounding spaces. The type, id-type and state lookups are stored exactly as they resolve,
    ''' so an unknown value is saved as whatever id the lookup returns rather than being rejected.
    ''' </summary>
    Private Function _AddInsurance(ByVal oInsurance As ExtAPI.blInsurances.drInsurance) As Boolean

        Dim DV As DataView
        Dim rw As DataRow

        DV = Main.DM.GetData("select * from insur where upper(trim(CODE))='" + EscapeSqlLiteral(oInsurance.Code.Trim.ToUpper) + "'")
        If (DV IsNot Nothing AndAlso DV.Count > 0) Then

            DV.Table.Clear()
            DV.Dispose()
            DV = Nothing

            SetError(E_DATAEXISTALREADY, oInsurance.Name.Trim + ", " + oInsurance.Code.Trim)
            Return False
        Else
            If DV Is Nothing Then
                SetError(E_SYSTEMERROR)
                Return False
            End If
            DV.Table.Clear()
            DV.Dispose()
            DV = Nothing

            rw = Main.DM.Insur.GetRowAddById(0)

            rw("CODE") = oInsurance.Code.Trim
            rw("NAME") = oInsurance.Name.Trim
            rw("ADDRESS") = oInsurance.Address.Trim
            rw("ADDRESS2") = oInsurance.Address2.Trim
            rw("BILLTYPE") = oInsurance.Billtype.Trim
            rw("CITY") = oInsurance.City.Trim
            rw("FAX") = oInsurance.Fax.Trim
            rw("PHONE") = oInsurance.Phone.Trim
            rw("ZIP") = oInsurance.Zip.Trim
            rw("ZIPEXT") = oInsurance.ZipExt.Trim
            rw("COUNTRY") = oInsurance.Country.Trim
            rw("IDENTIF") = oInsurance.PayorId.Trim
            rw("CONTACT") = oInsurance.CellPhone.Trim

            rw("IDINSTYPE") = Main.DM.InsType.GetIdByName(oInsurance.Type.Trim())
            rw("PB33") = Main.DM.InsIdTypes.GetIdByCode(oInsurance.IdTypeCode.Trim())
            rw("IDSTATE") = _GetIdState(oInsurance.State)

            ' On success the new id is written back to oInsurance.Id.
            oInsurance.Id = Main.DM.Insur.SaveRowById(rw, 0)
            If oInsurance.Id < 1 Then
                SetError(5)
                Return False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Adds a procedure code. Length is checked on the trimmed code before any query: for example,
    ''' "99213ABCDEF" (11 characters) is rejected, while "  99213  " passes as 5 characters. The
    ''' error text includes the untrimmed code.
    ''' </summary>
    Private Function _AddProcedureCode(ByVal oProcCode As ExtAPI.blProcedureCodes.drProcedureCode) As Boolean

        Dim DV As DataView
        Dim rw As DataRow

        If oProcCode.Code.Trim.Length > 10 Then
            SetError(E_INVALIDCODESIZE, oProcCode.Code + ", Code value cannot be more than 10 characters")
            Return False
        End If


        ' Duplicates are detected ignoring case and surrounding spaces, the same way as the other
        ' add methods.
        DV = Main.DM.GetData("select * from PROCCODE where upper(trim(CODE))='" + EscapeSqlLiteral(oProcCode.Code.Trim.ToUpper) + "'")
        If (DV IsNot Nothing AndAlso DV.Count > 0) Then

            DV.Table.Clear()
            DV.Dispose()
            DV = Nothing

            SetError(E_DATAEXISTALREADY, oProcCode.Name.Trim + ", " + oProcCode.Code.Trim)
            Return False
        Else
            If DV Is Nothing Then
                SetError(E_SYSTEMERROR)
                Return False
            End If
            DV.Table.Clear()
            DV.Dispose()
            DV = Nothing

            rw = Main.DM.ProcCode.GetRowAddById(0)

            rw("CODE") = oProcCode.Code.Trim
            rw("NAME") = oProcCode.Name.Trim
            rw("SCUT") = oProcCode.ShortCut.Trim
            rw("IDMODIF") = oProcCode.IdModif
            rw("IDMODIF2") = oProcCode.IdModif2
            rw("UNIT") = oProcCode.Unit
            rw("DOLLARS") = oProcCode.Dollars
            rw("SUMMARY") = oProcCode.Summary

            ' SaveRowById returns the new id, which is written back to oProcCode.Id. A value below
            ' 1 is reported with code 5, as in the other adds.
            oProcCode.Id = Main.DM.ProcCode.SaveRowById(rw, 0)
            If oProcCode.Id < 1 Then
                SetError(5)
                Return False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Adds a revenue code through the UBRevs object rather than a raw DataRow. SaveRow only
    ''' reports success as a Boolean, so no id is written back to oRev.
    ''' </summary>
    Private Function _AddRevenueCode(ByVal oRev As ExtAPI.blRevenues.drRevenue) As Boolean

        Dim DV As DataView

        DV = Main.DM.GetData("select * from UBREVS where upper(trim(CODE))='" + EscapeSqlLiteral(oRev.Code.Trim.ToUpper) + "'")
        If (DV IsNot Nothing AndAlso DV.Count > 0) Then

            DV.Table.Clear()
            DV.Dispose()
            DV = Nothing

            SetError(E_DATAEXISTALREADY, oRev.Name.Trim + ", " + oRev.Code.Trim)
            Return False
        Else
            If DV Is Nothing Then
                SetError(E_SYSTEMERROR)
                Return False
            End If
            DV.Table.Clear()
            DV.Dispose()
            DV = Nothing

            Dim oTbl As New UBRevs
            Dim oRow As arUbRevs.drUBRev

            oRow = oTbl.GetNewUBRev()

            oRow.Code = oRev.Code.Trim
            oRow.Name = oRev.Name.Trim
            oRow.SCut = oRev.ShortCut.Trim

            ' A failed save reports code 5, the same code the other add methods use when saving
            ' fails.
            If Not oTbl.SaveRow(oRow) Then
                SetError(5)
                Return False
            Else
                Return True
            End If

        End If

    End Function

    ''' <summary>
    ''' Adds an HPPS code to UBCODES. The duplicate error carries only the code because this input
    ''' is not given a name field.
    ''' </summary>
    Private Function _AddHPPSCode(ByVal oHPPS As ExtAPI.blHPPS.drHPPS) As Boolean

        Dim DV As DataView

        DV = Main.DM.GetData("select * from UBCODES where upper(trim(CODE))='" + EscapeSqlLiteral(oHPPS.Code.Trim.ToUpper) + "'")
        If (DV IsNot Nothing AndAlso DV.Count > 0) Then

            DV.Table.Clear()
            DV.Dispose()
            DV = Nothing

            SetError(E_DATAEXISTALREADY, oHPPS.Code.Trim)
            Return False
        Else
            If DV Is Nothing Then
                SetError(E_SYSTEMERROR)
                Return False
            End If
            DV.Table.Clear()
            DV.Dispose()
            DV = Nothing

            Dim oTbl As New UBCodes
            Dim oRow As arUbCodes.drUBCode

            oRow = oTbl.GetNewUBCode()

            oRow.Code = oHPPS.Code.Trim
            oRow.SCut = oHPPS.ShortCut.Trim
            oRow.Fee = oHPPS.Fee
            oRow.Units = oHPPS.Units

            ' As with revenue codes, success is a Boolean and no id is copied back to oHPPS.
            If Not oTbl.SaveUbCode(oRow) Then
                SetError(5)
                Return False
            Else
                Return True
            End If

        End If


    End Function

    ''' <summary>
    ''' Generates an unused PAN from the two names plus a numeric suffix. Either name being blank
    ''' returns an empty string at once, and an empty string is also returned if every candidate is
    ''' already taken.
    ''' </summary>
    Private Function CalcNewPAN(ByVal sLastName As String, ByVal sFirstName As String) As String

        If sLastName.Trim() = "" Or sFirstName.Trim() = "" Then
            Return ""
        End If

        Dim sTmp As String = ""
        Dim iCount As Integer
        Dim sResult As String
        Dim sNewPAN As String = ""

        ' The prefix comes from the trimmed last name (3) and first name (2) and is upper-cased
        ' before the suffix is added.
        sTmp = Main.Left(sLastName.Trim, 3) + Main.Left(sFirstName.Trim, 2)
        sTmp = sTmp.ToUpper()

        ' The loop tries 101 suffixes. Format "D2" pads 0 to 99 to two digits ("00", "01" ...
        ' "99"), and the last pass adds "100", making that candidate one character longer.
        For iCount = 0 To 100
            sResult = sTmp + iCount.ToString("D2")
            ' Unlike the other PAN queries, this comparison uses the raw PAN column with no upper
            ' or trim, so a stored value that differs only in case or spacing is not counted as a
            ' clash.
            If Main.DM.GetDataCount("select count(ID) from PATIENT1 where PAN='" + EscapeSqlLiteral(sResult) + "'") = 0 Then
                sNewPAN = sResult
                Return sNewPAN
            End If

        Next

        Return sNewPAN

    End Function

End Class
