' Turns one billed service line into text segments of an electronic professional claim. Load reads
' the service row along with its claim and billed-insurer rows and looks up procedure, modifier,
' physician, insurer and payment data through Main.DM. It stores the results in section objects
' held as members of ServiceData. Write then emits only the sections that Load created, in a fixed
' order, so Load must run on an instance before Write. Section and Section_AMT both increment
' their parent's SectionCount to number the header line that WriteSec writes before each segment.
Imports System.Data.Odbc
Imports System.Globalization


Imports NsoftApiLib
Imports biCore
Imports bsBilling
Imports bsBiWin

Partial Public Class EB_Clearinghouse
    Partial Public Class ServiceData


        ''' <summary>
        ''' Fills every section of this service line from the rows passed in, leaving a section as
        ''' Nothing when its condition fails so that Write skips it. The six diagnosis offsets
        ''' become SV1 diagnosis pointers, nMinutes and nLineNumber choose units or minutes,
        ''' typeindex enables the secondary-only and approved-amount parts, and IdClaim scopes the
        ''' primary-paid date lookup.
        ''' </summary>
        Public Sub Load(ByRef rwService As DataRow, _
                        ByVal nDiagnosOffset1 As Integer, _
                        ByVal nDiagnosOffset2 As Integer, _
                        ByVal nDiagnosOffset3 As Integer, _
                        ByVal nDiagnosOffset4 As Integer, _
                        ByVal nDiagnosOffset5 As Integer, _
                        ByVal nDiagnosOffset6 As Integer, _
                        ByVal nMinutes As Integer, _
                        ByVal nLineNumber As Integer, _
                        ByVal lIsOnly1Pt As Boolean, _
                        ByVal rwClaim As DataRow, _
                        ByVal IdPriInsPB33Type As Integer, _
                        ByVal typeindex As Integer, _
                        ByVal IdClaim As Integer, _
                        ByVal rwBilledInsur As DataRow)


            Dim nIdTransact As Integer = 0

            ' The service row's ID is the transaction key, used again near the end to sum this
            ' line's adjustments for the approved amount.
            nIdTransact = CType(rwService.Item("ID"), Integer)

            ' Service Line Segments Begin
            ' 2.1.6.2. N. LX Service Line Number(Mandatory Segment)

            ServiceSys_LX = New Section_LX(MyParent, "oServiceSys_LX")

            ' 2.1.6.2. O. SV1 - Professional Service(Mandatory Segment)

            ServiceData_SV1 = New Section_SV1(MyParent, "oServiceData_SV1")


            ' The offsets are copied as given, with no range or duplicate check here.
            ServiceData_SV1.nDiagnosisCodeNumber1 = nDiagnosOffset1
            ServiceData_SV1.nDiagnosisCodeNumber2 = nDiagnosOffset2
            ServiceData_SV1.nDiagnosisCodeNumber3 = nDiagnosOffset3
            ServiceData_SV1.nDiagnosisCodeNumber4 = nDiagnosOffset4
            ServiceData_SV1.nDiagnosisCodeNumber5 = nDiagnosOffset5
            ServiceData_SV1.nDiagnosisCodeNumber6 = nDiagnosOffset6
            ServiceData_SV1.dCharged = CType(rwService.Item("UNITSCHARG"), Decimal)
            ' Convert.ToInt32 on a Decimal rounds to the nearest even integer, so a UNITSDAYS of
            ' 2.5 becomes 2 and 3.5 becomes 4.
            ServiceData_SV1.nValue = Convert.ToInt32(CType(rwService.Item("UNITSDAYS"), Decimal))
            ServiceData_SV1.IsOnly1Pt = lIsOnly1Pt
            ServiceData_SV1.Emergency = CType(rwService.Item("EMG"), String)
            ' Place of service is set on the line only when the billed insurer's ISSV1POS flag is
            ' on; otherwise PlaceOfServiceCode keeps its default.
            If CType(rwBilledInsur.Item("ISSV1POS"), Boolean) Then
                ServiceData_SV1.PlaceOfServiceCode = Main.DM.ServPl.GetCodeById(CType(rwService.Item("IDSERVPL"), Integer))
            End If
            Dim rwProcCode As DataRow
            Dim rwModifier As DataRow
            ' GetServiceRenderingProviderId prefers a positive service-level rendering provider
            ' and otherwise uses the claim's. The row may be Nothing, and that is checked before
            ' the rendering provider section is built.
            Dim rwRendPhys As DataRow = Main.DM.Phys.GetRowById2(GetServiceRenderingProviderId(rwService, rwClaim))
            ' Procedure data is read only for a positive IDPROCCODE with a found row. Otherwise
            ' cProcCode stays unset, and no NDC, SVD, CAS, primary-paid date or anesthesia note is
            ' created, because all of those are nested inside this block.
            If (CType(rwService.Item("IDPROCCODE"), Integer) > 0) Then
                rwProcCode = Main.DM.ProcCode.GetRowById2(CType(rwService.Item("IDPROCCODE"), Integer))
                If (rwProcCode IsNot Nothing) Then
                    ServiceData_SV1.cProcCode = CType(rwProcCode.Item("CODE"), String).Trim()
                    ' CAQH-CORE OP 522: print out description at Secondary
                    ServiceData_SV1.cProcCodeDesc = CType(rwProcCode.Item("NAME"), String).Trim()
                    ServiceData_SV1.IsPrintDesc = CType(rwProcCode.Item("ISPRN1500"), Boolean)

                    ' LIN and CTP are always created together. The NDC number and units are also
                    ' copied onto SV1, so SV1 carries the NDC data even apart from the LIN/CTP
                    ' pair.
                    If CType(rwProcCode.Item("ISUSENDC"), Boolean) Then
                        oNDCData_LIN = New Section_LIN(MyParent, "oNDCData_LIN")
                        oNDCData_LIN.IsUseNDC = True
                        oNDCData_LIN.NDCNumber = rwProcCode("NDCNO").ToString().Trim()

                        oNDCData_CTP = New Section_CTP(MyParent, "oNDCData_CTP")
                        oNDCData_CTP.Measurement = rwProcCode("NDCMEASURE").ToString().Trim()
                        oNDCData_CTP.Price = rwProcCode("DOLLARS").ToString().Trim()
                        oNDCData_CTP.Units = rwService("NDCUNITS").ToString.Trim()

                        ServiceData_SV1.IsUseNDC = True
                        ServiceData_SV1.NDCNumber = rwProcCode("NDCNO").ToString().Trim()
                        ServiceData_SV1.NDCUnits = rwService("NDCUNITS").ToString().Trim
                    End If

                    ' The secondary-only block needs the SECONDARY type and an insurer row found
                    ' from the claim's IDINSUR. It uses that insurer's IDENTIF as the SVD payer
                    ' ID.
                    If typeindex = SECONDARY Then
                        'Secondary

                        'Secondary Insurance
                        Dim rwSecInsur As DataRow = Main.DM.Insur.GetRowById(CType(rwClaim.Item("IDINSUR"), Integer))
                        If rwSecInsur IsNot Nothing Then
                            'Primary Payment: svd
                            Dim nPrimaryPayment As Decimal = GetPrimaryPayment(rwService)
                            oData_SVD = New Section_SVD(MyParent, "oData_SVD")

                            oData_SVD.sCode = ServiceData_SV1.cProcCode
                            oData_SVD.nAmount = nPrimaryPayment
                            oData_SVD.PayorId = rwSecInsur.Item("IDENTIF").ToString().Trim()
                            ' SVD units come from the procedure's UNIT column, not from the
                            ' service's UNITSDAYS.
                            oData_SVD.nUnits = CType(rwProcCode.Item("UNIT"), Decimal)

                            'Primary Adjustment: cas
                            Dim PrimaryAdjustment As Decimal = GetPrimaryAdjustment(rwService)
                            ' The contractual-obligation adjustment is always created here, but
                            ' Write emits it only when its amount is above zero.
                            oData_CAS = New Section_CAS(MyParent, "oData_CAS")
                            oData_CAS.payType = PayType.ContractualObligations
                            oData_CAS.nAmount = PrimaryAdjustment
                            oData_CAS.CAS_Type = CAS_Type.ContractualObligation_CO

                            'svd-02
                            oDatePrimaryPaid_DTP = New Section_DTP(MyParent, "oDatePrimaryPaid_DTP")

                            ' MAX over the claim's primary payment records gives the latest
                            ' payment date. When no record matches, the single result row holds
                            ' DBNull, so nType and dDate keep their defaults.
                            Dim DVPayNAdj As DataView = Main.DM.GetData("select MAX(PNBDATE) as PNBDATE from PAYNADJ where PNBTYPE=1 and PNBTYPE2=1 and IDCLAIMS = " & IdClaim.ToString())

                            If DVPayNAdj.Table.Rows.Count = 1 Then
                                If Not TypeOf DVPayNAdj.Table.Rows(0).Item("PNBDATE") Is DBNull Then
                                    oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                                    oDatePrimaryPaid_DTP.dDate = CDate(DVPayNAdj.Table.Rows(0).Item("PNBDATE"))
                                End If
                            Else
                                oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                                oDatePrimaryPaid_DTP.dDate = #12/30/1899#
                            End If

                            Dim patientResponsibility As Decimal = 0
                            ' Whatever the primary did not pay or adjust is treated as patient
                            ' responsibility. For example, a charge of 100.00 with an SVD of 60.00
                            ' and a CAS of 25.00 leaves 15.00.
                            patientResponsibility = ServiceData_SV1.dCharged - oData_SVD.nAmount - oData_CAS.nAmount

                            ' A zero or negative remainder, meaning the line is fully paid or
                            ' over-adjusted, creates no patient-responsibility section.
                            If patientResponsibility > 0 Then
                                'Primary Patient Responsibility: cas
                                oPatientResponsibilty_CAS = New Section_CAS(MyParent, "oPatientResponsibilty_CAS")

                                oPatientResponsibilty_CAS.CAS_Type = CAS_Type.PatientResponsibilty_PR
                                oPatientResponsibilty_CAS.payType = PayType.PrimaryPay
                                oPatientResponsibilty_CAS.nAmount = patientResponsibility
                            End If

                            'ANESTHESIA
                            If LC_AnesthesiaMinutes Then
                                ' Both the LC_AnesthesiaMinutes setting and the procedure's
                                ' ISANESTHESIA flag must be true for the anesthesia note to be
                                ' built.
                                If CBool(rwProcCode.Item("ISANESTHESIA")) Then
                                    'Only for anesthesia tests
                                    'NTE - anesthesia minutes 
                                    Dim provider1 As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture()
                                    Dim dateStartTime As DateTime
                                    ' A blank ANESFROM skips the note entirely. A time that does
                                    ' not parse as two-digit 24-hour "HH:mm" falls back to the
                                    ' 1899 sentinel instead of throwing.
                                    If CStr(rwClaim.Item("ANESFROM")) <> "" Then
                                        Try
                                            dateStartTime = DateTime.ParseExact(CStr(rwClaim.Item("ANESFROM")), "HH:mm", provider1)
                                        Catch ex As Exception
                                            dateStartTime = #12/30/1899#
                                        End Try

                                        Dim dateEndTime As DateTime
                                        Try
                                            dateEndTime = DateTime.ParseExact(CStr(rwClaim.Item("ANESTO")), "HH:mm", provider1)
                                        Catch ex As Exception
                                            dateEndTime = #12/30/1899#
                                        End Try

                                        ' ParseExact with a time-only format fills in the current
                                        ' date, so a successfully parsed time never equals the
                                        ' 1899 sentinel. A sentinel therefore marks a parse
                                        ' failure, and either failure suppresses the note.
                                        If Not (dateStartTime = #12/30/1899# Or dateEndTime = #12/30/1899#) Then
                                            Dim differenceTimeSpan As System.TimeSpan = dateEndTime.Subtract(dateStartTime)
                                            ' A negative span means the end time is past midnight,
                                            ' so one day is added. For example, 23:30 to 01:15
                                            ' gives minus 22:15, which becomes 1:45, or 105
                                            ' minutes.
                                            If (differenceTimeSpan.Ticks < 0) Then
                                                differenceTimeSpan = differenceTimeSpan.Add(New System.TimeSpan(1, 0, 0, 0))
                                            End If

                                            ' The note's total minutes come from the claim's
                                            ' TOTMINUTES, while billed minutes come from the
                                            ' computed span. The two are independent and can
                                            ' differ.
                                            Dim totMins As Decimal = CDec(rwClaim.Item("TOTMINUTES"))
                                            Dim CalcMinutes As Decimal = CType(differenceTimeSpan.TotalMinutes, Decimal)
                                            Dim cStartTime As String = CStr(rwClaim.Item("ANESFROM"))
                                            Dim cEndTime As String = CStr(rwClaim.Item("ANESTO"))

                                            oAnesthesia_NTE = New Section_NTE(MyParent, "oAnesthesia_Secondary_NTE")
                                            oAnesthesia_NTE.cStartTime = GetTimeMilString(cStartTime)
                                            oAnesthesia_NTE.cEndTime = GetTimeMilString(cEndTime)
                                            oAnesthesia_NTE.nTotalMin = Convert.ToInt32(totMins)
                                            oAnesthesia_NTE.nBilledMin = Convert.ToInt32(CalcMinutes)
                                        End If
                                    End If
                                End If
                            End If
                        End If


                    End If
                End If
            End If

            ' Up to four modifiers are filled by slot position, each only when its ID is positive.
            ' Slot 3 can therefore be set while slot 2 stays empty.
            If CType(rwService.Item("IDMODIF1"), Integer) > 0 Then
                rwModifier = Main.DM.Modifier.GetRowById2(CType(rwService.Item("IDMODIF1"), Integer))
                ServiceData_SV1.cModifier1 = CType(rwModifier.Item("CODE"), String).Trim()
            End If
            If CType(rwService.Item("IDMODIF2"), Integer) > 0 Then
                rwModifier = Main.DM.Modifier.GetRowById2(CType(rwService.Item("IDMODIF2"), Integer))
                ServiceData_SV1.cModifier2 = CType(rwModifier.Item("CODE"), String).Trim()
            End If
            If CType(rwService.Item("IDMODIF3"), Integer) > 0 Then
                rwModifier = Main.DM.Modifier.GetRowById2(CType(rwService.Item("IDMODIF3"), Integer))
                ServiceData_SV1.cModifier3 = CType(rwModifier.Item("CODE"), String).Trim()
            End If
            If CType(rwService.Item("IDMODIF4"), Integer) > 0 Then
                rwModifier = Main.DM.Modifier.GetRowById2(CType(rwService.Item("IDMODIF4"), Integer))
                ServiceData_SV1.cModifier4 = CType(rwModifier.Item("CODE"), String).Trim()
            End If

            ' Only the first line, where nLineNumber is 0, with positive minutes is reported in
            ' minutes, and the minutes are added to the units. For example, UNITSDAYS 2 with
            ' nMinutes 30 gives 32 minutes. Every other case is reported as units.
            If nMinutes > 0 Then
                If nLineNumber = 0 Then
                    ServiceData_SV1.nTypeOfValue = ServiceType.Minutes
                    ServiceData_SV1.nValue = ServiceData_SV1.nValue + nMinutes
                Else
                    ServiceData_SV1.nTypeOfValue = ServiceType.Units
                End If
            Else
                ServiceData_SV1.nTypeOfValue = ServiceType.Units
            End If

            ' The service date section always carries the SERVFROM to SERVTO range.
            Date_DTP = New Section_DTP(MyParent, "oDate_DTP")
            Date_DTP.nType = DTP_Type.ServiceDate
            Date_DTP.dDate = CType(rwService.Item("SERVFROM"), Date)
            Date_DTP.dDate2 = CType(rwService.Item("SERVTO"), Date)

            'amt
            If Not (typeindex = PRIMARY) And Not (typeindex = INDEPENDENT) Then
                ' The approved amount is built for any claim type other than PRIMARY and
                ' INDEPENDENT. It is the charge minus this line's adjustments, so a charge of
                ' 200.00 with 50.00 adjusted gives 150.00.
                oServiceApprovedAmount_AMT = New Section_AMT(MyParent, "oServiceApprovedAmount_AMT")

                Dim dChargeAmount As Decimal = CType(rwService.Item("UNITSCHARG"), Decimal)
                Dim dAdjAmount As Decimal = Nothing
                ' The adjustment is looked up by the transaction ID captured at the top of Load.
                dAdjAmount = GetServiceLineAdjustment(nIdTransact)

                oServiceApprovedAmount_AMT.nAmountQualifier = AMTAmountQualifier.ApprovedAmount
                oServiceApprovedAmount_AMT.nPaid = dChargeAmount - dAdjAmount

            End If


            Dim rwOrder As DataRow = Nothing

            ' The ordering provider is added only when IDORDPROV is positive and its row is found.
            ' With a blank middle name and an NPI, the pieces join as NM1*DK*1*LAST*FIRST****XX*
            ' followed by the NPI and a tilde.
            If CType(rwClaim.Item("IDORDPROV"), Integer) > 0 Then
                rwOrder = Main.DM.Phys.GetRowById(CType(rwClaim.Item("IDORDPROV"), Integer))
                If rwOrder IsNot Nothing Then

                    OrdProvider = New Section(MyParent, "OrdProvider")
                    OrdProvider.Value.Add("NM1*DK*1*")
                    OrdProvider.Value.Add(CStr(rwOrder.Item("LASTNAME")).Trim & "*")
                    OrdProvider.Value.Add(CStr(rwOrder.Item("FIRSTNAME")).Trim & "*")

                    If CType(rwOrder.Item("MIDDLENAME"), String).Trim <> "" Then
                        OrdProvider.Value.Add(CStr(rwOrder.Item("MIDDLENAME")).Trim)
                    End If
                    If CType(rwOrder.Item("PROVNPI"), String).Trim <> "" Then
                        OrdProvider.Value.Add("***XX*" & CStr(rwOrder.Item("PROVNPI")).Trim & "~")
                    Else
                        ' Without an NPI, only the terminator is appended, so the segment ends
                        ' after the name fields.
                        OrdProvider.Value.Add("~")
                    End If
                    ' The REF for the ordering provider may come back as Nothing, in which case
                    ' Write skips it.
                    OrdProvider2 = GetRefData2("OrdProvider2", rwOrder, IdPriInsPB33Type)
                End If
            End If

            ' The rendering provider segment needs a found physician, a found claim insurer, and
            ' either the insurer's RENDINSRV flag or a service-level provider that differs from
            ' the claim's.
            If rwRendPhys IsNot Nothing Then

                'Secondary Insurance
                Dim rwSecInsur As DataRow = Main.DM.Insur.GetRowById(CType(rwClaim.Item("IDINSUR"), Integer))
                If rwSecInsur IsNot Nothing Then

                    Dim hasServiceRendOverride As Boolean = HasServiceRenderingProviderOverride(rwService, rwClaim)

                    If CType(rwSecInsur.Item("RENDINSRV"), Boolean) OrElse hasServiceRendOverride Then

                        ' Two insurer-specific IDs are fetched for this physician and insurer, one
                        ' of the ID33NPIGroup type and one of the ID33 type. Either may come back
                        ' blank.
                        Dim sPhysInsID0 As String = Main.DM.GetPhysInsIdCode(CType(rwRendPhys.Item("ID"), Integer), CType(rwSecInsur.Item("ID"), Integer), bsDbfDatasetPhys.IDType.ID33NPIGroup).Trim
                        Dim sPhysInsID As String = Main.DM.GetPhysInsIdCode(CType(rwRendPhys.Item("ID"), Integer), CType(rwSecInsur.Item("ID"), Integer), bsDbfDatasetPhys.IDType.ID33).Trim

                        oRenderingProvider = New Section(MyParent, "oRenderingProvider")

                        oRenderingProvider.Value.Add("NM1*82*")

                        ' A company is written with entity type 2 and its company name. A person
                        ' is written with type 1 and last, first and middle names, with an empty
                        ' first name still leaving its separator.
                        If CType(rwRendPhys.Item("ISCOMPANY"), Boolean) Then
                            oRenderingProvider.Value.Add("2*")
                            oRenderingProvider.Value.Add(CStr(rwRendPhys.Item("COMPANYNAM")).Trim & "*")
                            oRenderingProvider.Value.Add("****")
                        Else
                            oRenderingProvider.Value.Add("1*")
                            oRenderingProvider.Value.Add(CStr(rwRendPhys.Item("LASTNAME")).Trim & "*")
                            If CStr(rwRendPhys.Item("FIRSTNAME")).Trim <> "" Then
                                oRenderingProvider.Value.Add(CStr(rwRendPhys.Item("FIRSTNAME")).Trim & "*")
                            Else
                                oRenderingProvider.Value.Add("*")
                            End If
                            oRenderingProvider.Value.Add(CStr(rwRendPhys.Item("MIDDLENAME")).Trim & "***")
                        End If

                        'REF
                        If (CType(rwSecInsur.Item("PRNTTAXID"), Boolean) OrElse hasServiceRendOverride) And CStr(rwRendPhys.Item("PROVNPI")).Trim <> "" Then

                            ' Here the text written depends only on sPhysInsID. A non-blank
                            ' insurer-specific ID follows XX; otherwise the physician's PROVNPI
                            ' does.
                            If sPhysInsID0 = "" Then
                                If sPhysInsID = "" Then
                                    oRenderingProvider.Value.Add("XX*" & CStr(rwRendPhys.Item("PROVNPI")).Trim)
                                Else
                                    oRenderingProvider.Value.Add("XX*" & sPhysInsID.Trim)
                                End If

                            Else
                                If sPhysInsID = "" Then
                                    oRenderingProvider.Value.Add("XX*" & CStr(rwRendPhys.Item("PROVNPI")).Trim)
                                Else
                                    oRenderingProvider.Value.Add("XX*" & sPhysInsID.Trim)
                                End If

                            End If
                        Else
                            ' When the NPI branch does not apply, the tax ID is written with 34 if
                            ' TAXISSSN is set and with 24 if not. A blank tax ID adds nothing
                            ' before the terminator.
                            If CStr(rwRendPhys.Item("TAXID")).Trim <> "" Then
                                If CType(rwRendPhys.Item("TAXISSSN"), Boolean) Then
                                    oRenderingProvider.Value.Add("34*" & CStr(rwRendPhys.Item("TAXID")).Trim)
                                Else
                                    oRenderingProvider.Value.Add("24*" & CStr(rwRendPhys.Item("TAXID")).Trim)
                                End If
                            End If
                        End If

                        ' The terminator is always appended, whichever identifier branch ran.
                        oRenderingProvider.Value.Add("~")
                    End If
                End If

            End If

            'PB-46
            If rwService IsNot Nothing AndAlso Not CType(rwService.Item("ISPRN1500"), Boolean) AndAlso rwService.Item("NOTE").ToString().Trim() <> "" Then
                ' The line note is added only for a service whose ISPRN1500 flag is false and
                ' whose NOTE is not blank.
                oServiceLineNote_NTE = New Section_NTE(MyParent, "oServiceLineNote_NTE")
                oServiceLineNote_NTE.Note = rwService.Item("NOTE").ToString().Trim()
            End If
        End Sub

        ''' <summary>
        ''' Returns the service row's IDRENDPROV when that column exists and holds a positive value,
        ''' otherwise the claim's IDRENDPROV, and 0 when neither is set.
        ''' </summary>
        Private Function GetServiceRenderingProviderId(ByVal rwService As DataRow, ByVal rwClaim As DataRow) As Integer
            Dim nPhysIdService As Integer = 0
            Dim nPhysIdClaim As Integer = 0

            If rwService IsNot Nothing AndAlso rwService.Table.Columns.Contains("IDRENDPROV") AndAlso Not IsDbNull(rwService("IDRENDPROV")) Then
                nPhysIdService = CInt(rwService("IDRENDPROV"))
            End If

            If nPhysIdService > 0 Then
                Return nPhysIdService
            End If

            If rwClaim IsNot Nothing AndAlso Not IsDbNull(rwClaim("IDRENDPROV")) Then
                nPhysIdClaim = CInt(rwClaim("IDRENDPROV"))
            End If

            Return nPhysIdClaim
        End Function

        ''' <summary>
        ''' True only when the service names a positive provider that differs from the claim's, or
        ''' when the claim has none. For example, service 12 and claim 12 give False, service 12 and
        ''' claim 7 give True, and service 0 gives False.
        ''' </summary>
        Private Function HasServiceRenderingProviderOverride(ByVal rwService As DataRow, ByVal rwClaim As DataRow) As Boolean
            Dim nPhysIdService As Integer = 0
            Dim nPhysIdClaim As Integer = 0

            If rwService Is Nothing OrElse Not rwService.Table.Columns.Contains("IDRENDPROV") OrElse IsDbNull(rwService("IDRENDPROV")) Then
                Return False
            End If

            nPhysIdService = CInt(rwService("IDRENDPROV"))
            If nPhysIdService <= 0 Then
                Return False
            End If

            If rwClaim Is Nothing OrElse IsDbNull(rwClaim("IDRENDPROV")) Then
                Return True
            End If

            nPhysIdClaim = CInt(rwClaim("IDRENDPROV"))

            Return nPhysIdService <> nPhysIdClaim
        End Function


        'REF*1C*452345434~
        Public Function GetRefData2(ByVal sNameObj As String, ByVal rwReferring As DataRow, ByVal IdPriInsPB33Type As Integer) As Section

            ' Builds a REF segment for a referring or ordering physician row. It returns Nothing
            ' for a missing row or when LICENSE, REFLICENSE and PROVUPIN are all blank, and the
            ' NPI does not count for that test.
            If rwReferring Is Nothing Then
                Return Nothing
            Else

                Dim sData As Section = Nothing

                Dim sPIN As String = CType(rwReferring.Item("LICENSE"), String).Trim()
                Dim sPMSN As String = CType(rwReferring.Item("REFLICENSE"), String).Trim()
                Dim sPUPIN As String = CType(rwReferring.Item("PROVUPIN"), String).Trim()
                Dim sPNPI As String = CType(rwReferring.Item("PROVNPI"), String).Trim()

                If sPIN = "" And sPMSN = "" And sPUPIN = "" Then
                    Return Nothing
                Else

                    sData = New Section(MyParent, sNameObj)
                    sData.Value.Add("REF*")

                    ' IDLICTYPE is compared against the InsTypePB33 IDs in order, and the first
                    ' match wins. The matched type fixes both the qualifier and which number is
                    ' written: LICENSE for most types, PROVUPIN for the UPIN type, and REFLICENSE
                    ' for the commercial type.
                    Dim nIdLicType As Integer = CInt(rwReferring("IDLICTYPE"))

                    If nIdLicType = Main.DM.InsTypePB33.IdBlueCross Then
                        sData.Value.Add("1A*" & sPIN & "~")
                        Return sData

                    ElseIf nIdLicType = Main.DM.InsTypePB33.IdBlueShield Then
                        sData.Value.Add("1B*" & sPIN & "~")
                        Return sData

                    ElseIf nIdLicType = Main.DM.InsTypePB33.IdMedicaid Then
                        sData.Value.Add("1D*" & sPIN & "~")
                        Return sData

                    ElseIf nIdLicType = Main.DM.InsTypePB33.IdMedicaid9F Then
                        sData.Value.Add("9F*" & sPIN & "~")
                        Return sData

                    ElseIf nIdLicType = Main.DM.InsTypePB33.IdMedicaidZZ Then
                        sData.Value.Add("ZZ*" & sPIN & "~")
                        Return sData

                    ElseIf nIdLicType = Main.DM.InsTypePB33.IdMedicare Then
                        sData.Value.Add("1C*" & sPIN & "~")
                        Return sData

                    ElseIf nIdLicType = Main.DM.InsTypePB33.IdProviderUPIN Then
                        sData.Value.Add("1G*" & sPUPIN & "~")
                        Return sData

                    ElseIf nIdLicType = Main.DM.InsTypePB33.IdCommercial Then
                        sData.Value.Add("G2*" & sPMSN & "~")
                        Return sData

                    ElseIf nIdLicType = Main.DM.InsTypePB33.IdStateLicense Then
                        sData.Value.Add("0B*" & sPIN & "~")
                        Return sData

                    ElseIf sPUPIN <> "" Then
                        sData.Value.Add("1G*" & sPUPIN & "~")
                        Return sData

                    ElseIf sPIN <> "" Then
                        sData.Value.Add("1C*" & sPIN & "~")
                        Return sData

                    ElseIf sPMSN <> "" Then
                        sData.Value.Add("G2*" & sPMSN & "~")
                        Return sData
                    Else

                        Return sData
                    End If

                End If

            End If

        End Function

        ''' <summary>
        ''' Emits the sections in a fixed order: line header, service, date, approved amount, note,
        ''' NDC, rendering and ordering providers, anesthesia note, then the secondary payment data.
        ''' Any section that Load left as Nothing is skipped.
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            ' Service Line Segments
            If ServiceSys_LX IsNot Nothing Then
                ServiceSys_LX.Write(EW)
            End If
            If ServiceData_SV1 IsNot Nothing Then
                ServiceData_SV1.Write(EW)
            End If
            If Date_DTP IsNot Nothing Then
                Date_DTP.Write(EW)
            End If

            If oServiceApprovedAmount_AMT IsNot Nothing Then
                oServiceApprovedAmount_AMT.Write(EW)
            End If

            If oServiceLineNote_NTE IsNot Nothing Then
                oServiceLineNote_NTE.Write(EW)
            End If

            ' NDC output needs both LIN and CTP, because Write_NDC writes CTP without checking it.
            If oNDCData_LIN IsNot Nothing AndAlso oNDCData_CTP IsNot Nothing Then
                Me.Write_NDC(EW)
            End If
            If oRenderingProvider IsNot Nothing Then
                oRenderingProvider.Write(EW)
            End If
            If OrdProvider IsNot Nothing Then
                OrdProvider.Write(EW)
            End If
            If OrdProvider2 IsNot Nothing Then
                OrdProvider2.Write(EW)
            End If
            'ANESTHESIA
            If oAnesthesia_NTE IsNot Nothing Then
                oAnesthesia_NTE.Write(EW)
            End If
            ' Secondary or Tertiary Claim
            If oData_SVD IsNot Nothing Then
                oData_SVD.Write(EW)
            End If
            ' A contractual adjustment of zero or less is left out of the output even though the
            ' section exists.
            If oData_CAS IsNot Nothing AndAlso oData_CAS.nAmount > 0 Then
                oData_CAS.Write(EW)
            End If

            If oPatientResponsibilty_CAS IsNot Nothing Then
                oPatientResponsibilty_CAS.Write(EW)
            End If

            If oDatePrimaryPaid_DTP IsNot Nothing Then
                oDatePrimaryPaid_DTP.Write(EW)
            End If
            ' Service Line Segments End
        End Sub

        ''' <summary>
        ''' Writes LIN followed by CTP only when IsUseNDC is set. That flag is true whenever Load
        ''' creates LIN.
        ''' </summary>
        Public Sub Write_NDC(ByRef EW As ExportDataWriter)
            If oNDCData_LIN IsNot Nothing Then
                If oNDCData_LIN.IsUseNDC Then
                    oNDCData_LIN.Write(EW)
                    oNDCData_CTP.Write(EW)
                End If
            End If

        End Sub

        ''' <summary>
        ''' Sums the detail amounts of PNBTYPE 1, PNBTYPE2 1 records for the row's ID. IFNULL
        ''' returns 0.00 when nothing matches, and records without details add only NULLs, which SUM
        ''' ignores.
        ''' </summary>
        Public Function GetPrimaryPayment(ByVal rwTrans As DataRow) As Decimal
            'Get total primary payment - svd

            Dim SQLPayments As String = "SELECT ifnull(SUM(PAYNADJDETAILS.AMOUNT),0.00)" & _
                " as AMOUNT" & _
                " FROM PAYNADJ LEFT JOIN PAYNADJDETAILS ON PAYNADJ.ID = PAYNADJDETAILS.IDPAYNADJ" & _
                " WHERE PAYNADJ.PNBTYPE = 1 and PAYNADJ.PNBTYPE2 = 1 and IDTRANSACT = " & rwTrans.Item("ID").ToString()
            Return Main.DM.GetDataFieldDec(SQLPayments)

        End Function

        ''' <summary>
        ''' Uses the same query shape as GetPrimaryPayment but filters on PNBTYPE 3, and it supplies
        ''' the CO adjustment amount.
        ''' </summary>
        Public Function GetPrimaryAdjustment(ByVal rwTrans As DataRow) As Decimal
            'Get total primary adjustment - cas

            Dim SQLAdjustments As String = "SELECT ifnull(SUM(PAYNADJDETAILS.AMOUNT),0.00)" & _
                " as AMOUNT" & _
                " FROM PAYNADJ LEFT JOIN PAYNADJDETAILS ON PAYNADJ.ID = PAYNADJDETAILS.IDPAYNADJ" & _
                " WHERE PAYNADJ.PNBTYPE = 3 and PAYNADJ.PNBTYPE2 = 1 and IDTRANSACT = " & rwTrans.Item("ID").ToString()
            Return Main.DM.GetDataFieldDec(SQLAdjustments)
        End Function

        ''' <summary>
        ''' Takes the transaction ID directly rather than a row. Because the WHERE clause tests
        ''' PAYNADJ columns, details with no matching PAYNADJ row drop out, as they would with an
        ''' inner join.
        ''' </summary>
        Public Function GetServiceLineAdjustment(ByVal IdTransact As Integer) As Decimal
            ' Like GetPrimaryAdjustment, this query sums the detail amounts.
            Dim sqlPayment As String = "SELECT IFNULL(SUM(PAYDET.AMOUNT),0.00) AS ADJAMOUNT" & _
                " FROM PAYNADJDETAILS PAYDET LEFT JOIN PAYNADJ ON PAYNADJ.ID = PAYDET.IDPAYNADJ" & _
                " WHERE IDTRANSACT = " & IdTransact.ToString & _
                " AND PAYNADJ.PNBTYPE = 3" & _
                " AND PAYNADJ.PNBTYPE2 = 1 "

            Return Main.DM.GetDataFieldDec(sqlPayment)

        End Function

    End Class

    ''' <summary>
    ''' A free-form segment whose text is assembled piece by piece in Value and written verbatim.
    ''' </summary>
    Public Class Section
        Public MyParent As ElectronicFileData
        Public NameObj As String = ""
        ''' <summary>
        ''' A disabled section writes nothing and does not take a section number.
        ''' </summary>
        Public Disabled As Boolean = False
        Public Value As Stringer

        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            Value = New Stringer
        End Sub

        ''' <summary>
        ''' Each written section raises the parent's count first, so the third section written,
        ''' named OrdProvider, gets the header "--- 3. Section: OrdProvider ---".
        ''' </summary>
        Public Sub Write(ByRef EW As ExportDataWriter)
            If Not Disabled Then
                MyParent.SectionCount = MyParent.SectionCount + 1
                EW.WriteSec("--- " + MyParent.SectionCount.ToString() + ". Section: " + NameObj + " ---")
                EW.Write(Value.Value)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Writes an AMT segment: the qualifier code chosen from nAmountQualifier, then the formatted
    ''' amount, then the terminator.
    ''' </summary>
    Public Class Section_AMT

        Public MyParent As ElectronicFileData
        Public nPaid As Decimal
        Public nAmountQualifier As AMTAmountQualifier
        Public NameObj As String = ""

        Public Sub New(ByVal lMyParent As ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
        Public Sub Write(ByRef EW As ExportDataWriter)
            MyParent.SectionCount = MyParent.SectionCount + 1
            EW.WriteSec("--- " + MyParent.SectionCount.ToString() + ". Section AMT: " + NameObj + " ---")
            EW.Write("AMT*")

            ' A qualifier not listed here writes no code, so the amount follows AMT* directly.
            Select Case nAmountQualifier
                Case AMTAmountQualifier.PatientAmountPaid
                    EW.Write("F5*")
                Case AMTAmountQualifier.PayerAmountPaid
                    EW.Write("D*")
                Case AMTAmountQualifier.PatientsResponsibility
                    EW.Write("F2*")
                Case AMTAmountQualifier.ApprovedAmount
                    EW.Write("AAE*")
                Case AMTAmountQualifier.AllowedAmount
                    EW.Write("B6*")

            End Select

            ' The three paid and responsibility qualifiers format the amount with the claim-level
            ' zero setting, and every other qualifier uses the service-line setting.
            Select Case nAmountQualifier
                Case AMTAmountQualifier.PayerAmountPaid, AMTAmountQualifier.PatientAmountPaid, AMTAmountQualifier.PatientsResponsibility
                    EW.Write(Main.GetMoneyString2(nPaid, IsShowZeroOnClaimLevel))
                Case Else
                    EW.Write(Main.GetMoneyString2(nPaid, IsShowZeroOnServiceLineLevel))
            End Select

            EW.Write("~")

        End Sub
    End Class

End Class
