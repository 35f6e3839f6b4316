' Builds patient statement export text from claim, payment and adjustment data, and writes it as
' pairs of label and value lines. Export passes the claim and transaction views to
' eStatementData.Load. Load groups the claims by patient and builds a tree of Section_Patient,
' Section_Claim and Section_ServiceLine objects, filled from the views, from further database
' queries and from settings in Main. Write then walks that tree in order, and each object prints
' its fields through one shared ExportDataWriter. Load changes the RowFilter of both views while
' it runs. The writer must open successfully before anything is written, and the caller must close
' it afterwards.
Imports System.IO

Public Class eStatements


    ''' <summary>
    ''' Holds one Section_Patient per distinct patient in the claim view; Load builds them and Write
    ''' emits them in the same order.
    ''' </summary>
    Public Class eStatementData
        Public arSection_Patient As New ArrayList
        ''' <summary>
        ''' Nothing is built when dvClaims is Nothing or empty; once there is at least one claim,
        ''' dvTrans must not be Nothing. On return both views have RowFilter set to an empty string,
        ''' so any filter the caller had set is gone. The distinct patient list is taken before the
        ''' first filter change, so it still reflects the caller's filter.
        ''' </summary>
        Public Sub Load(dvClaims As DataView, dvTrans As DataView)
            If dvClaims Is Nothing OrElse dvClaims.Count = 0 Then Exit Sub
            Dim drvTmp As DataRowView
            ' ToTable with distinct set to True yields one row per IDPATIENT value, e.g. claims
            ' for patients 7, 7 and 12 give two patients.
            Dim dvPID As DataView = dvClaims.ToTable(True, "IDPATIENT").DefaultView
            For iPat As Integer = 0 To dvPID.Count - 1
                ' The filter concatenates the value unquoted, so IDPATIENT must be numeric. The
                ' first filtered row then supplies all patient, guarantor, provider and facility
                ' details for the whole statement.
                dvClaims.RowFilter = " IDPATIENT = " & dvPID(iPat)("IDPATIENT").ToString()
                drvTmp = dvClaims(0)
                Dim oSection_Patient As New Section_Patient("Patient Section")
                ' One-based position among patients; it is later copied to the account number, so
                ' that label becomes e.g. Account Number2 for the second patient.
                oSection_Patient.Index = iPat + 1
                ' Select Case True takes the first enabled setting in this order: company info,
                ' rendering provider, billing provider, and otherwise the billing facility. If the
                ' provider or facility row is not found, the practice name and addresses stay
                ' empty.
                Select Case True
                    Case Main.US.LsStatIsCompanyInfo
                        oSection_Patient.Section_PracticeName.Value = Main.SI.Company
                        ' Here the return and remit addresses are identical and carry no phone
                        ' line.
                        oSection_Patient.Section_ReturnAddress.Value = Main.SI.Address1.Trim() & vbCrLf &
                            Main.SI.City.Trim() & ", " & Main.SI.State & " " & Main.SI.Zip & " " & Main.SI.ZipExt.Trim()
                        oSection_Patient.Section_RemitAddress.Value = Main.SI.Address1.Trim() & vbCrLf &
                            Main.SI.City.Trim() & ", " & Main.SI.State & " " & Main.SI.Zip & " " & Main.SI.ZipExt.Trim()
                    Case Main.US.LsStatIsRenderingProviderInfo
                        Dim drvRendProvider As DataRow = Main.DM.Phys.GetRowById(CInt(drvTmp("IDRENDPROV")))
                        If drvRendProvider IsNot Nothing Then
                            oSection_Patient.Section_PracticeName.Value = drvRendProvider("FIRSTNAME").ToString().Trim() & " " & drvRendProvider("LASTNAME").ToString().Trim() &
                              " " & drvRendProvider("TITLE").ToString().Trim()
                            oSection_Patient.Section_ReturnAddress.Value = drvRendProvider("ADDRESS1").ToString().Trim()
                            If drvRendProvider("ADDRESS2").ToString().Trim().Length > 0 Then oSection_Patient.Section_ReturnAddress.Value &= vbCrLf & drvRendProvider("ADDRESS2").ToString().Trim()
                            oSection_Patient.Section_ReturnAddress.Value &= vbCrLf & drvRendProvider("CITY").ToString().Trim() & ", " & Main.DM.States.GetCodeById(CInt(drvRendProvider("IDSTATE"))) & " " & drvRendProvider("ZIP").ToString().Trim()
                            ' The remit address is copied before the phone is appended, so only
                            ' the return address ends with the phone line.
                            oSection_Patient.Section_RemitAddress.Value = oSection_Patient.Section_ReturnAddress.Value
                            oSection_Patient.Section_ReturnAddress.Value &= vbCrLf & Main.GetPhoneForReport(drvRendProvider("PHONE").ToString().Trim())
                        End If
                    Case Main.US.LsStatIsBillingProviderInfo
                        ' Looks up the physician by the claim's IDRENDPROV like the branch above,
                        ' but takes the practice name from the NAME33 column instead of the
                        ' person's name and title.
                        Dim drvBillProvider As DataRow = Main.DM.Phys.GetRowById(CInt(drvTmp("IDRENDPROV")))
                        If drvBillProvider IsNot Nothing Then
                            oSection_Patient.Section_PracticeName.Value = drvBillProvider("NAME33").ToString().Trim()
                            oSection_Patient.Section_ReturnAddress.Value = drvBillProvider("ADDRESS1").ToString().Trim()
                            If drvBillProvider("ADDRESS2").ToString().Trim().Length > 0 Then oSection_Patient.Section_ReturnAddress.Value &= vbCrLf & drvBillProvider("ADDRESS2").ToString().Trim()
                            oSection_Patient.Section_ReturnAddress.Value &= vbCrLf & drvBillProvider("CITY").ToString().Trim() & ", " & Main.DM.States.GetCodeById(CInt(drvBillProvider("IDSTATE"))) & " " & drvBillProvider("ZIP").ToString().Trim()
                            oSection_Patient.Section_RemitAddress.Value = oSection_Patient.Section_ReturnAddress.Value
                            oSection_Patient.Section_ReturnAddress.Value &= vbCrLf & Main.GetPhoneForReport(drvBillProvider("PHONE").ToString().Trim())
                        End If
                    Case Else 'Main.US.LsStatIsBillingFacilityInfo
                        Dim drvFacility As DataRow = Main.DM.Facility.GetRowById(CInt(drvTmp("IDFACILITY")))
                        If drvFacility IsNot Nothing Then
                            oSection_Patient.Section_PracticeName.Value = drvFacility("FACILITY").ToString().Trim()
                            oSection_Patient.Section_ReturnAddress.Value = drvFacility("ADDRESS").ToString().Trim()
                            ' Unlike the provider branches, this one takes the state from
                            ' States.GetNameById rather than GetCodeById, and it has no second
                            ' street line.
                            oSection_Patient.Section_ReturnAddress.Value &= vbCrLf & drvFacility("CITY").ToString().Trim() & ", " & Main.DM.States.GetNameById(CInt(drvFacility("IDSTATE"))).Trim() & " " & drvFacility("ZIP").ToString().Trim()
                            oSection_Patient.Section_RemitAddress.Value = oSection_Patient.Section_ReturnAddress.Value
                            oSection_Patient.Section_ReturnAddress.Value &= vbCrLf & Main.GetPhoneForReport(drvFacility("PHONE").ToString().Trim)
                        End If
                End Select
                ' Facility fields are filled no matter which branch supplied the practice info. An
                ' IDFACILITY of zero or less, or a missing facility row, leaves Facility Code
                ' empty, and Section_Patient.Write then skips all three facility sections.
                If CInt(drvTmp("IDFACILITY")) > 0 Then
                    Dim drvFacility As DataRow = Main.DM.Facility.GetRowById(CInt(drvTmp("IDFACILITY")))
                    If drvFacility IsNot Nothing Then
                        oSection_Patient.Section_FacilityCode.Value = drvFacility("CODE").ToString().Trim
                        oSection_Patient.Section_FacilityName.Value = drvFacility("FACILITY").ToString().Trim
                        oSection_Patient.Section_FacilityAddress.Value = drvFacility("ADDRESS").ToString().Trim & vbCrLf & drvFacility("CITY").ToString().Trim & ", " &
                        Main.DM.States.GetCodeById(CInt(drvFacility("IDSTATE"))) & "  " & drvFacility("ZIP").ToString().Trim
                    End If
                End If
                ' A non-blank statement return address in settings overrides whatever remit
                ' address the branch above produced.
                If Main.SI.STMRETADDR.Trim.Length > 0 Then oSection_Patient.Section_RemitAddress.Value = Main.SI.STMRETADDR.Trim
                oSection_Patient.Section_BillingContactName.Value = Main.SI.Contact
                oSection_Patient.Section_BillingPhoneNumber.Value = Main.SI.Phone.Trim
                oSection_Patient.Section_StatementDate.Value = Today.ToString("MM/dd/yyyy")
                oSection_Patient.Section_AccountNumber.Value = drvTmp("PAN").ToString().Trim()
                oSection_Patient.Section_AccountNumber.Index = oSection_Patient.Index
                ' The name is written as last,first with no space, e.g. DOE,JANE.
                oSection_Patient.Section_PatientName.Value = drvTmp("PLASTNAME").ToString().Trim() & "," & drvTmp("PFIRSTNAME").ToString().Trim()
                ' The second street line is added on its own line only when it is non-blank; IIf
                ' evaluates both branches, but either result is just a string.
                oSection_Patient.Section_PatientAddress.Value = drvTmp("PADDRESS").ToString().Trim() & IIf(drvTmp("PADDRESS2").ToString().Trim().Length > 0, vbCrLf & drvTmp("PADDRESS2").ToString().Trim(), "").ToString() & vbCrLf &
                      drvTmp("PCITY").ToString().Trim() & ", " & drvTmp("PSTATE").ToString().Trim() & " " & drvTmp("PZIPCODE").ToString().Trim

                ' The guarantor name is set only when a last name exists. With an empty first name
                ' the result would be DOE, with a trailing comma, which the next step trims to
                ' DOE. Section_Patient.Write prints both guarantor sections only when this name is
                ' non-empty.
                If drvTmp("PGRLASTNAME").ToString().Trim.Length > 0 Then
                    oSection_Patient.Section_GuaranatorName.Value = drvTmp("PGRLASTNAME").ToString().Trim & "," & drvTmp("PGRFIRSTNAME").ToString().Trim
                    If oSection_Patient.Section_GuaranatorName.Value.ToString.EndsWith(",") Then
                        oSection_Patient.Section_GuaranatorName.Value = oSection_Patient.Section_GuaranatorName.Value.ToString.Trim.Remove(oSection_Patient.Section_GuaranatorName.Value.ToString.Trim.Length - 1)
                    End If
                Else
                    oSection_Patient.Section_GuaranatorName.Value = ""
                End If
                If drvTmp("PGRADDRESS1").ToString().Trim.Length > 0 Then
                    ' GRIDSTATE is converted with CInt, so it must hold a numeric value whenever
                    ' the street line is present.
                    oSection_Patient.Section_GuaranatorAddress.Value = drvTmp("PGRADDRESS1").ToString().Trim & vbCrLf &
                         drvTmp("PGRCITY").ToString().Trim() & ", " & Main.DM.States.GetCodeById(CInt(drvTmp("GRIDSTATE"))) & " " & drvTmp("PGRZIPCODE").ToString().Trim
                Else
                    oSection_Patient.Section_GuaranatorAddress.Value = ""
                End If

                ' The running total is kept as a string and reparsed with CDec for each claim,
                ' e.g. balances 120.50 and 30 give 0, then 120.50, then 150.50. It sums each
                ' claim's BALANCE column, not the service line balances computed below.
                oSection_Patient.Section_AmountDue.Value = "0"

                ' Iterates only the current patient's claims, because the IDPATIENT filter is
                ' still active.
                For nClaim As Integer = 0 To dvClaims.Count - 1
                    Dim oSection_Claim As New Section_Claim("Claim Section")
                    ' The claim ID becomes the section value and is reused unquoted in the SQL and
                    ' filter strings below, so it must be numeric.
                    oSection_Claim.Value = dvClaims(nClaim)("ID").ToString
                    oSection_Claim.BalanceDue = CDec(dvClaims(nClaim)("BALANCE"))
                    oSection_Claim.Index = nClaim + 1
                    oSection_Claim.Diagnosis = Main.GetDiagnosisString(CInt(oSection_Claim.Value))
                    ' Each transaction takes its code and name from UBCODES when ISUB04 is set and
                    ' from PROCCODE otherwise. The LEFT JOINs keep transactions that have no
                    ' matching code row; CODE and NAME are then null, and ToString turns them into
                    ' empty text.
                    Dim dvTransTmp As DataView = Main.DM.GetData("SELECT IF(ISUB04,HPPS.CODE,P.CODE) AS CODE, IF(ISUB04,HPPS.NAME,P.NAME) AS NAME, T.* " &
                        " FROM TRANSACT T " &
                        " LEFT JOIN PROCCODE P ON P.ID = T.IDPROCCODE " &
                        " LEFT JOIN UBCODES HPPS ON HPPS.ID = T.IDUBCODE" &
                        " WHERE IDCLAIMS = " & oSection_Claim.Value.ToString)

                    For nTrans As Integer = 0 To dvTransTmp.Count - 1
                        Dim oSection_ServiceLine As New Section_ServiceLine("ServiceLine Section")
                        ' Service line numbers restart at 1 for every claim, so labels such as
                        ' Charge1 repeat across claims and patients; readers of the output must
                        ' rely on order.
                        oSection_ServiceLine.Index = nTrans + 1
                        oSection_ServiceLine.DateOfService = CDate(dvTransTmp(nTrans)("SERVFROM"))
                        oSection_ServiceLine.DiagnosisCode = oSection_Claim.Diagnosis
                        oSection_ServiceLine.ProcCode = dvTransTmp(nTrans)("CODE").ToString().Trim
                        oSection_ServiceLine.ProcName = dvTransTmp(nTrans)("NAME").ToString().Trim
                        oSection_ServiceLine.Charge = CDec(dvTransTmp(nTrans)("UNITSCHARG"))
                        ' Narrows the shared transaction view to the payment and adjustment rows
                        ' of this one service line; the filter is cleared again after the inner
                        ' loop.
                        dvTrans.RowFilter = " IDCLAIMS = " & oSection_Claim.Value & " AND IDTRANSACT = " & dvTransTmp(nTrans)("ID").ToString
                        For nPresAdj As Integer = 0 To dvTrans.Count - 1
                            ' Payments and adjustments are summed separately, and rows of any
                            ' other PNBTYPE are ignored. Several payment rows add up, e.g. 50 and
                            ' 25 give Payments of 75.
                            If CInt(dvTrans(nPresAdj)("PNBTYPE")) = Main.CN_PAYMENT_1 Then
                                oSection_ServiceLine.Payments = oSection_ServiceLine.Payments + CDec(dvTrans(nPresAdj)("AMOUNT"))
                                oSection_ServiceLine.IsPayment = True
                                ' New Date marks an unset date, so the line keeps the date of the
                                ' first payment row in view order.
                                If oSection_ServiceLine.PaymentDate = New Date() Then oSection_ServiceLine.PaymentDate = CDate(dvTrans(nPresAdj)("PNBDATE"))
                                ' Each later payment row overwrites PaymentFrom and the note, so
                                ' the last matching row wins. A PNBTYPE2 equal to CN_PATIENT_3
                                ' shows Patient instead of the insurance code.
                                oSection_ServiceLine.PaymentFrom = dvTrans(nPresAdj)("INSURCODE").ToString().Trim
                                If CInt(dvTrans(nPresAdj)("PNBTYPE2")) = Main.CN_PATIENT_3 Then oSection_ServiceLine.PaymentFrom = "Patient"
                                If CBool(dvTrans(nPresAdj)("ISPRNNOTE")) Then
                                    oSection_ServiceLine.PaymentNote = dvTrans(nPresAdj)("NOTE").ToString().Trim
                                End If
                            End If
                            If CInt(dvTrans(nPresAdj)("PNBTYPE")) = Main.CN_ADJUSTMENTS_3 Then
                                oSection_ServiceLine.Adjustment = oSection_ServiceLine.Adjustment + CDec(dvTrans(nPresAdj)("AMOUNT"))
                                oSection_ServiceLine.IsAdjustment = True
                                ' As with payments, only the first adjustment date is kept while
                                ' the amount keeps accumulating, and a later printable note
                                ' replaces an earlier one.
                                If oSection_ServiceLine.AdjustmentDate = New Date Then oSection_ServiceLine.AdjustmentDate = CDate(dvTrans(nPresAdj)("PNBDATE"))
                                If CBool(dvTrans(nPresAdj)("ISPRNNOTE")) Then
                                    oSection_ServiceLine.AdjustmentNote = dvTrans(nPresAdj)("NOTE").ToString().Trim
                                End If
                            End If
                        Next
                        dvTrans.RowFilter = ""
                        ' E.g. a charge of 200 with payments of 150 and adjustments of 30 gives a
                        ' line balance of 20; the result goes negative when credits exceed the
                        ' charge.
                        oSection_ServiceLine.Balance = oSection_ServiceLine.Charge - oSection_ServiceLine.Payments - oSection_ServiceLine.Adjustment

                        oSection_Claim.AddServiceLine(oSection_ServiceLine)
                    Next
                    ' Claim-level totals come from a separate query over all payment and
                    ' adjustment rows of the claim, not from the per-line sums above.
                    Dim dvDetailLines = Main.DM.GetData("select * from paynadj where IDCLAIMS = " & oSection_Claim.Value & " and PNBTYPE in ( 1,3)")
                    For nDLine = 0 To dvDetailLines.Count - 1
                        ' IsDetail starts True; once any row has ISDETAILS false, it stays False
                        ' for the rest of the loop. A claim with no such rows keeps detail output
                        ' on.
                        If oSection_Claim.IsDetail Then oSection_Claim.IsDetail = CBool(dvDetailLines(nDLine)("ISDETAILS"))
                        Select Case CInt(dvDetailLines(nDLine)("PNBTYPE"))

                            Case Main.CN_PAYMENT_1
                                oSection_Claim.Payments = oSection_Claim.Payments + CDec(dvDetailLines(nDLine)("AMOUNT"))
                            Case Main.CN_ADJUSTMENTS_3
                                oSection_Claim.Adjustments = oSection_Claim.Adjustments + CDec(dvDetailLines(nDLine)("AMOUNT"))
                        End Select
                    Next


                    oSection_Patient.AddClaim(oSection_Claim)
                    dvTrans.RowFilter = ""
                    oSection_Patient.Section_AmountDue.Value = (CDec(oSection_Patient.Section_AmountDue.Value) + oSection_Claim.BalanceDue).ToString()
                Next
                ' Builds a comma-separated list of all of this patient's claim IDs, e.g.
                ' 101,102,105, for the IN clause in GetDunningMessage.
                Dim ClaimIDs As String = ""

                For nClaim As Integer = 0 To dvClaims.Count - 1
                    If nClaim = 0 Then
                        ClaimIDs = dvClaims(nClaim)("ID").ToString
                    Else
                        ClaimIDs &= ","
                        ClaimIDs &= dvClaims(nClaim)("ID").ToString
                    End If
                Next

                ' The dunning text depends on the payment and billing history of all the patient's
                ' claims together, not on any single claim.
                oSection_Patient.Section_DunningMessage.Value = GetDunningMessage(ClaimIDs)
                oSection_Patient.Section_BillingPhoneNumber.IsLastSection = True 'mark this filed as really last, in the patient
                arSection_Patient.Add(oSection_Patient)
                ' Clearing the filter lets the next patient's filter apply to the full view, and
                ' leaves the view unfiltered after the last patient.
                dvClaims.RowFilter = ""
            Next

        End Sub
        ''' <summary>
        ''' Writes the patients in the order Load added them; each Section_Patient then writes its
        ''' own claims and service lines.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            For nPat As Integer = 0 To arSection_Patient.Count - 1
                CType(arSection_Patient(nPat), Section_Patient).Write(EW)
            Next
        End Sub

        ''' <summary>
        ''' Picks the statement footer text by age. It takes a reference date from the claims'
        ''' payment and billing history as summarized by GetPaynAdjStatus, counts the days from that
        ''' date to today, and maps the count to the default, 30, 60 or 90 day footer from settings.
        ''' The result is always wrapped in tilde characters, which ExportDataWriter counts in
        ''' SECount.
        ''' </summary>
        Private Function GetDunningMessage(sClaims As String) As String
            ' Trace output through Main.tr runs only when this local flag is set to True.
            Dim bDebugDunning As Boolean = False
            Dim bIniDefault As Boolean
            Dim bIni30days As Boolean
            Dim bIni60days As Boolean
            Dim bIni90days As Boolean
            Dim sReturnSt As String = ""
            ' sClaims goes directly into the IN clause, so it must be a non-empty list of numeric
            ' IDs.
            Dim dvPnA As DataView = Main.DM.GetData("select * from PAYNADJ where IDCLAIMS in (" & sClaims & ") order by PNBDATE")
            Dim pnas As PaynAdjStatus = Main.DM.GetPaynAdjStatus(dvPnA)
            Dim nSpentDays As Integer = 0
            Dim compdate As DateTime = DateTime.Today

            ' The starting point is the last payment date when any record exists, and otherwise
            ' today, which gives zero days; the branches below may replace it.
            If pnas.IsAnyRecord Then
                compdate = pnas.d_PAYMENT_LAST
            Else
                compdate = Today
            End If

            ' When patient billing was the last event and secondary billing is on record, the last
            ' patient billing date is used. Without secondary billing, the later of the last
            ' payment and the first patient billing is used; a tie picks the first patient
            ' billing.
            If pnas.IsLast_BILLED_PATIENT_23 Then
                If pnas.Is_BILLED_SECONDARY_22 Then
                    If pnas.IsLast_BILLED_PATIENT_23 Then
                        compdate = pnas.d_BILLED_PATIENT_LAST
                        If bDebugDunning Then Main.tr("01A:" & compdate.ToString())
                    Else
                        compdate = pnas.d_BILLED_SECONDARY_LAST
                        If bDebugDunning Then Main.tr("01B:" & compdate.ToString())
                    End If
                Else

                    If pnas.d_PAYMENT_LAST > pnas.d_BILLED_PATIENT_FIRST Then
                        compdate = pnas.d_PAYMENT_LAST
                        If bDebugDunning Then Main.tr("02A:" & compdate.ToString())
                    Else
                        compdate = pnas.d_BILLED_PATIENT_FIRST
                        If bDebugDunning Then Main.tr("02B:" & compdate.ToString())
                    End If
                End If
            Else
                ' If secondary billing was the last event, the count restarts at today. Otherwise
                ' the first billing date is used when primary or secondary was billed, but primary
                ' billing without secondary billing resets to today. With neither, the starting
                ' point above remains.
                If pnas.IsLast_BILLED_SECONDARY_22 Then
                    compdate = Today
                    If bDebugDunning Then Main.tr("03A:" & compdate.ToString())
                Else
                    If pnas.Is_BILLED_SECONDARY_22 Then
                        compdate = pnas.d_BILLED_FIRST
                        If bDebugDunning Then Main.tr("03B:" & compdate.ToString())
                    End If
                    If pnas.Is_BILLED_PRIMARY_21 Then
                        compdate = pnas.d_BILLED_FIRST
                        If bDebugDunning Then Main.tr("04:" & compdate.ToString())
                    End If
                    If pnas.Is_BILLED_PRIMARY_21 And Not pnas.Is_BILLED_SECONDARY_22 Then
                        compdate = Today
                        If bDebugDunning Then Main.tr("05:" & compdate.ToString())
                    End If
                End If
            End If

            ' Days elapsed, clamped at zero so that a future reference date counts as zero days.
            Dim dt = System.DateTime.Today.Subtract(compdate)
            nSpentDays = dt.Days
            If nSpentDays < 0 Then nSpentDays = 0
            bIniDefault = True

            bIni30days = False
            bIni60days = False
            bIni90days = False

            If bDebugDunning Then Main.tr("06: nSpentDays=" & nSpentDays.ToString)
            ' Thresholds are strict and checked from low to high, so the highest enabled threshold
            ' that is exceeded wins. E.g. 75 days with 30 and 60 enabled gives the 60 day footer,
            ' and with only 30 enabled it gives the 30 day footer; exactly 30 days gives the
            ' default.
            If nSpentDays > 30 Then
                If Main.SI.IS30DAYS = True Then
                    bIniDefault = False

                    bIni30days = True
                    bIni60days = False
                    bIni90days = False
                End If
            End If
            If nSpentDays > 60 Then
                If Main.SI.IS60DAYS = True Then
                    bIniDefault = False

                    bIni30days = False
                    bIni60days = True
                    bIni90days = False
                End If
            End If

            If nSpentDays > 90 Then
                If Main.SI.IS90DAYS = True Then
                    bIniDefault = False

                    bIni30days = False
                    bIni60days = False
                    bIni90days = True
                End If
            End If

            ' The blank statement setting forces the default footer whatever the age.
            If Main.US.LsStatIsBlank Then
                bIniDefault = True
                bIni30days = False
                bIni60days = False
                bIni90days = False
            End If

            ' Makes the default apply whenever no aging footer was chosen, so exactly one of the
            ' four flags is set below.
            If bIni30days = False And bIni60days = False And bIni90days = False Then bIniDefault = True

            If bIniDefault Then sReturnSt = Main.SI.STMNTFTR
            If bIni30days Then sReturnSt = Main.SI.STMNTFTR30
            If bIni60days Then sReturnSt = Main.SI.STMNTFTR60
            If bIni90days Then sReturnSt = Main.SI.STMNTFTR90

            Return "~" & sReturnSt & "~"
        End Function


    End Class
    ''' <summary>
    ''' A single labelled field. Write prints the name, the index when positive, a line break, then
    ''' the value and another line break, e.g. Account Number2 followed by the account number. A
    ''' disabled section prints nothing.
    ''' </summary>
    Public Class Section
        Public NameObj As String = ""
        Public Disabled As Boolean = False
        Public Value As String = ""
        Public IsLastSection As Boolean = False

        ''' <summary>
        ''' Zero by default, so most sections print their name without a number suffix.
        ''' </summary>
        Public Index As Integer = 0

        Public Sub New(sNameObj As String)
            NameObj = sNameObj
        End Sub

        Public Sub Write(ByRef EW As ExportDataWriter)
            If Not Disabled Then
                EW.Write(NameObj)
                If Index > 0 Then EW.Write(Index.ToString)
                EW.Write(vbCrLf)
                EW.Write(Value)
                EW.Write(vbCrLf)
            End If
        End Sub

    End Class
    ''' <summary>
    ''' Holds two payment and adjustment type codes with a name and a disabled flag; it has no write
    ''' logic of its own.
    ''' </summary>
    Public Class Section_ClaimPaynAdj
        Public NameObj As String = ""
        Public Disabled As Boolean = False
        Public PnbType1 As Integer
        Public PnbType2 As Integer

    End Class

    ''' <summary>
    ''' One transaction line of a claim, with its charge and the payments and adjustments applied to
    ''' it; Load fills it and Section_Claim.Write prints it.
    ''' </summary>
    Public Class Section_ServiceLine
        Public NameObj As String = ""
        Public Disabled As Boolean = False

        Public Value As String
        ''' <summary>
        ''' Defaults to today, but Load sets it from SERVFROM for every line it creates.
        ''' </summary>
        Public DateOfService As DateTime = Today

        Public DiagnosisCode As String = ""
        Public ProcCode As String = ""
        Public ProcName As String = ""
        Public Charge As Decimal = 0
        Public Adjustment As Decimal = 0
        ''' <summary>
        ''' New Date, the minimum DateTime, marks a date as not yet set; both Load and Write test
        ''' against it.
        ''' </summary>
        Public AdjustmentDate As Date = New Date
        Public IsAdjustment As Boolean = False
        Public AdjustmentNote As String = ""
        Public Payments As Decimal = 0
        Public PaymentDate As Date = New Date
        Public PaymentFrom As String = ""
        Public IsPayment As Boolean = False
        Public PaymentNote As String = ""

        Public Balance As Decimal = 0
        ''' <summary>
        ''' Defaults to 1; Load sets it to the one-based position within the claim.
        ''' </summary>
        Public Index As Integer = 1
        Public _IsDetail As Boolean = False

        Public Sub New(sNameObj As String)
            NameObj = sNameObj
        End Sub
        ''' <summary>
        ''' Writes pairs of label and value lines, with each label suffixed by the line index when
        ''' positive. Date, procedure and charge are written for every enabled line. Adjustments,
        ''' payments, payment source and line balance are written only when the claim's IsDetail is
        ''' True, and notes only when the note setting is on.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter, IsDetail As Boolean)
            If Not Disabled Then
                EW.Write("Date of Service" & IIf(Index > 0, Index, "").ToString())
                EW.Write(vbCrLf)
                EW.Write(DateOfService.ToString("MM/dd/yyyy"))
                EW.Write(vbCrLf)
                EW.Write("Description of Service CPT" & IIf(Index > 0, Index, "").ToString())
                EW.Write(vbCrLf)
                EW.Write(ProcCode)
                ' The separator appears only with a non-blank name, e.g. 99213 - Office visit;
                ' otherwise only the code is written.
                If ProcName.Trim.Length > 0 Then EW.Write(" - ")
                EW.Write(ProcName)
                EW.Write(vbCrLf)
                EW.Write("Charge" & IIf(Index > 0, Index, "").ToString())
                EW.Write(vbCrLf)
                EW.Write(Charge.ToString)
                EW.Write(vbCrLf)
                If IsDetail Then
                    EW.Write("Adjustment" & IIf(Index > 0, Index, "").ToString())
                    EW.Write(vbCrLf)
                    ' The amount is shown only when an adjustment row was seen and the total is
                    ' not negative. Otherwise the value line is empty, but the label is still
                    ' written, which keeps the pair structure.
                    EW.Write(IIf(Adjustment >= 0 AndAlso IsAdjustment, Adjustment.ToString, "").ToString())
                    EW.Write(vbCrLf)
                    EW.Write("Adjustment Date" & IIf(Index > 0, Index, "").ToString())
                    EW.Write(vbCrLf)
                    ' An unset date prints as an empty value line.
                    EW.Write(IIf(AdjustmentDate <> New Date, AdjustmentDate.ToString("MM/dd/yyyy"), "").ToString())
                    EW.Write(vbCrLf)

                    If Main.US.LsStatPrintNote Then
                        EW.Write("Adjustment Note" & IIf(Index > 0, Index, "").ToString())
                        EW.Write(vbCrLf)
                        EW.Write(IIf(AdjustmentNote.Trim.Length > 0, AdjustmentNote.Trim, "").ToString())
                        EW.Write(vbCrLf)
                    End If


                    EW.Write("Payments" & IIf(Index > 0, Index, "").ToString())
                    EW.Write(vbCrLf)
                    ' Same rule as for adjustments: the value is empty unless a payment row was
                    ' seen and the total is not negative.
                    EW.Write(IIf(Payments >= 0 AndAlso IsPayment, Payments.ToString, "").ToString())
                    EW.Write(vbCrLf)
                    EW.Write("Payment Date" & IIf(Index > 0, Index, "").ToString())
                    EW.Write(vbCrLf)
                    EW.Write(IIf(PaymentDate <> New Date, PaymentDate.ToString("MM/dd/yyyy"), "").ToString())
                    EW.Write(vbCrLf)
                    If Main.US.LsStatPrintNote Then
                        EW.Write("Payment Note" & IIf(Index > 0, Index, "").ToString())
                        EW.Write(vbCrLf)
                        EW.Write(IIf(PaymentNote.Trim <> "", PaymentNote.Trim, "").ToString())
                        EW.Write(vbCrLf)
                    End If


                    EW.Write("Payment From" & IIf(Index > 0, Index, "").ToString())
                    EW.Write(vbCrLf)
                    EW.Write(IIf(PaymentFrom <> "", PaymentFrom.ToString, "").ToString())
                    EW.Write(vbCrLf)

                    EW.Write("Line Item Bal" & IIf(Index > 0, Index, "").ToString())
                    EW.Write(vbCrLf)
                    EW.Write(Balance.ToString())
                    EW.Write(vbCrLf)
                End If
            End If
        End Sub


    End Class

    ''' <summary>
    ''' Holds all statement fields of one patient plus the patient's claims; Write emits them in a
    ''' fixed order, with the claims between the guarantor block and the balance.
    ''' </summary>
    Public Class Section_Patient
        Public NameObj As String = ""
        Public Disabled As Boolean = False
        Public Value As String = ""

        Public Section_PracticeName As New Section("Practice Name")
        Public Section_ReturnAddress As New Section("Return Address")
        Public Section_RemitAddress As New Section("Remit To Address")
        Public Section_FacilityCode As New Section("Facility Code")
        Public Section_FacilityName As New Section("Facility Name")
        Public Section_FacilityAddress As New Section("Facility Address")
        Public Section_StatementDate As New Section("Statement Date")
        Public Section_AmountDue As New Section("Patient Balance")
        Public Section_DunningMessage As New Section("Dunning Message")
        Public Section_BillingPhoneNumber As New Section("Billing Phone Number")
        Public Section_BillingContactName As New Section("Billing Contact Name")
        Public Section_AccountNumber As New Section("Account Number")
        Public Section_PatientName As New Section("Patient Name")
        Public Section_PatientAddress As New Section("Patient Address")
        Public Section_GuaranatorName As New Section("Guaranator Name")
        Public Section_GuaranatorAddress As New Section("Guaranator Address")

        ''' <summary>
        ''' Section_Claim objects, in the order Load added them.
        ''' </summary>
        Public arSection_Claim As New ArrayList
        Public Index As Integer = 1
        Public AmountDue As Decimal = 0
        Public Sub New(sNameObj As String)
            NameObj = sNameObj
        End Sub
        Public Sub AddClaim(oClaim As Section_Claim)
            arSection_Claim.Add(oClaim)
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            If Not Disabled Then
                Section_PracticeName.Write(EW)
                Section_ReturnAddress.Write(EW)
                Section_RemitAddress.Write(EW)
                ' The three facility sections are written together, and only when a facility code
                ' was found and the print facility setting is on.
                If Section_FacilityCode.Value.Trim.Length > 0 AndAlso Main.US.LsStatPrintFacility Then
                    Section_FacilityCode.Write(EW)
                    Section_FacilityName.Write(EW)
                    Section_FacilityAddress.Write(EW)
                End If
                Section_StatementDate.Write(EW)
                Section_AccountNumber.Write(EW)
                Section_PatientName.Write(EW)
                Section_PatientAddress.Write(EW)
                ' The guarantor address is tied to the name: without a guarantor name, neither
                ' section is written, even if an address was set.
                If Section_GuaranatorName.Value.ToString.Trim.Length <> 0 Then
                    Section_GuaranatorName.Write(EW)
                    Section_GuaranatorAddress.Write(EW)
                End If
                For nPat As Integer = 0 To arSection_Claim.Count - 1
                    CType(arSection_Claim(nPat), Section_Claim).Write(EW)
                Next

                ' The balance and dunning message come after all claims, so they close each
                ' patient's block.
                Section_AmountDue.Write(EW)
                Section_DunningMessage.Write(EW)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Groups the service lines of one claim; Load fills the claim's own totals, while Write prints
    ''' only the service lines.
    ''' </summary>
    Public Class Section_Claim
        Public NameObj As String = ""
        Public Disabled As Boolean = False
        Public Value As String = ""
        Private arSection_ServiceLine As ArrayList
        Public Index As Integer = 1
        Public Diagnosis As String = ""
        Public IsDetail As Boolean = True
        Public Payments As Decimal = 0
        Public Adjustments As Decimal = 0
        Public BalanceDue As Decimal = 0

        Public Sub New(sNameObj As String)
            NameObj = sNameObj
            ' The list is created in the constructor, so AddServiceLine and Write work on a new
            ' claim even before any line is added; a claim with no lines writes nothing.
            arSection_ServiceLine = New ArrayList
        End Sub
        Public Sub AddServiceLine(oServiceLine As Section_ServiceLine)
            arSection_ServiceLine.Add(oServiceLine)
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            If Not Disabled Then


                For nPat As Integer = 0 To arSection_ServiceLine.Count - 1
                    ' IsDetail is the claim-wide flag set by Load, so either all lines of a claim
                    ' show detail or none do.
                    CType(arSection_ServiceLine(nPat), Section_ServiceLine).Write(EW, IsDetail)
                Next
                'Payments & Adjustments
                If IsDetail Then
                End If
            End If
        End Sub

    End Class
    ''' <summary>
    ''' Text sink for the export. In normal mode strings pass straight through; with ShowDebug set,
    ''' it also writes diagnostic text and indents each new line by four spaces per ForTab level.
    ''' </summary>
    Public Class ExportDataWriter
        Dim StWr As StreamWriter
        Public ForTab As Integer = 0
        Dim IsNewLine As Boolean = True
        Public Opened As Boolean = False
        Public ShowDebug As Boolean = False
        ''' <summary>
        ''' Counts the Write calls whose string contained a tilde; one call counts once however many
        ''' tildes it holds, so a dunning message like ~text~ adds one.
        ''' </summary>
        Public SECount As Integer = 0

        ''' <summary>
        ''' Opens FileName for writing and replaces any existing file. If opening fails, the
        ''' exception is swallowed and Opened stays False with no stream, so callers must check
        ''' Opened before calling Write or Close.
        ''' </summary>
        Public Sub New(FileName As String)
            ForTab = 0
            IsNewLine = True
            Opened = False
            Try
                StWr = New StreamWriter(FileName)
            Catch
                Exit Sub
            End Try

            Opened = True
        End Sub
        ''' <summary>
        ''' Writes only in debug mode, and always starts at column zero because it resets the indent
        ''' and line state.
        ''' </summary>
        Public Sub WriteDiagInfo(Str1 As String)
            If ShowDebug Then
                ForTab = 0
                IsNewLine = True
                Write(Str1)
            End If
        End Sub
        ''' <summary>
        ''' The header uses the indent in effect before the call; the new level applies only to what
        ''' follows.
        ''' </summary>
        Public Sub WriteSec(Str1 As String, nForTab As Integer)
            WriteSec(Str1)
            ForTab = nForTab
        End Sub
        ''' <summary>
        ''' Section headers are written only in debug mode; in normal mode this does nothing.
        ''' </summary>
        Public Sub WriteSec(Str1 As String)
            If ShowDebug Then
                Write(Main.nl2)
                Write(Str1 & Main.nl)
            End If
        End Sub
        Public Sub Write(Str1 As String)
            If ShowDebug Then
                ' Indentation is added only at the start of a line, e.g. ForTab 2 prefixes eight
                ' spaces.
                If IsNewLine Then
                    StWr.Write(Space(ForTab * 4) & Str1)
                    IsNewLine = False
                Else
                    StWr.Write(Str1)
                End If
                ' A carriage return anywhere in the string, not only at its end, marks the next
                ' write as a new line.
                If Str1.IndexOf(ControlChars.Cr) > -1 Then
                    IsNewLine = True
                End If
            Else
                StWr.Write(Str1)
            End If
            If Str1.Contains("~") Then SECount = SECount + 1
        End Sub
        ''' <summary>
        ''' Flushes and releases the file; the writer cannot be used afterwards because the stream
        ''' is set to Nothing.
        ''' </summary>
        Public Sub Close()
            StWr.Flush()
            StWr.Close()
            StWr = Nothing
        End Sub
        ''' <summary>
        ''' Replaces each listed character with a space, keeping the length the same, e.g. A_B#C
        ''' becomes A B C with spaces in place of the two symbols.
        ''' </summary>
        Private Function RemoveBadChars(Str1 As String) As String
            Dim anKars() As Char = {"%"c, "{"c, "}"c, "["c, "]"c, "_"c, "\"c, "|"c, "<"c, ">"c, "#"c, "$"c}
            For nChar As Integer = 0 To anKars.Length - 1
                Str1 = Str1.Replace(anKars(nChar), " "c)
            Next
            RemoveBadChars = Str1
        End Function

    End Class

    ''' <summary>
    ''' Loads everything before writing, so an exception in Load means nothing is written through
    ''' oEW. It returns True whenever no exception is thrown, and it does not close oEW, which stays
    ''' owned by the caller.
    ''' </summary>
    Public Function Export(dvClaims As DataView, dvTrans As DataView, oEW As ExportDataWriter) As Boolean
        Dim oSD As New eStatementData
        oSD.Load(dvClaims, dvTrans)
        oSD.Write(oEW)
        Return True
    End Function


End Class
