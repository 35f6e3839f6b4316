' Turns one service line of a claim into a set of Section objects held in this ServiceData's
' fields, each created with MyParent and a name. Data comes from the service row, the claim row,
' the insurer and supervising rows passed in, and further rows looked up through DM (procedure,
' modifiers, physicians, insurers, payments and CMN). Load builds no output text directly; it only
' creates and fills sections such as ServiceData_SV1 and Date_DTP. Optional sections are assigned
' only when their data is present, and nothing here clears them, so one left by an earlier call on
' the same instance stays set. Several sections are written as raw strings, with '*' between
' elements and '~' closing the segment.
Imports System.Globalization
Imports RalmeVio.Utilities

Partial Public Class EB5010

    Partial Public Class ServiceData


        ''' <summary>
        ''' Fills every section for one service line. The caller resolves the diagnosis pointers,
        ''' anesthesia minutes and claim type. Only index 0 can have dAntesthesiaAmount added to
        ''' patient responsibility. Only nLineNumber 0 has nMinutes added to its value. typeindex is
        ''' compared with PRIMARY, SECONDARY and INDEPENDENT to decide whether the secondary-payment
        ''' and approved-amount sections are built. IdClaim keys the payment-date query and the CMN
        ''' lookup. rwBilledInsur supplies the ANES1500 and ISSV1POS flags.
        ''' </summary>
        Public Sub Load(ByVal index As Integer, ByRef rwService As DataRow, _
                        ByVal nDiagnosOffset1 As Integer, _
                        ByVal nDiagnosOffset2 As Integer, _
                        ByVal nDiagnosOffset3 As Integer, _
                        ByVal nDiagnosOffset4 As Integer, _
                        ByVal nDiagnosOffset5 As Integer, _
                        ByVal nDiagnosOffset6 As Integer, _
                        ByVal nDiagnosOffsetG As Integer, _
                        ByVal nDiagnosOffsetH As Integer, _
                        ByVal nDiagnosOffsetI As Integer, _
                        ByVal nDiagnosOffsetJ As Integer, _
                        ByVal nDiagnosOffsetK As Integer, _
                        ByVal nDiagnosOffsetL As Integer, _
                        ByVal nMinutes As Integer, ByVal nLineNumber As Integer, _
                        ByVal lIsOnly1Pt As Boolean, _
                        ByVal rwClaim As DataRow, _
                        ByVal IdPriInsPB33Type As Integer, _
                        ByVal typeindex As Integer, _
                        ByVal IdClaim As Integer, _
                        ByVal rwBilledInsur As DataRow, _
                        ByVal dAntesthesiaAmount As Decimal, _
                        ByVal ProcType As String, _
                        ByVal rwSuperVising As DataRow)

            Dim IdService As Integer = 0
            Dim rowProc, rowModif, rowCMNClaims As DataRow

            ' IdService is kept so that GetServiceLineAdjustment can use it later for the approved
            ' amount.
            IdService = CType(rwService("ID"), Integer)
            ' LX and SV1 are rebuilt on every call, so unlike the optional sections they never
            ' keep values from a previous line.
            ServiceSys_LX = New Section_LX(MyParent, "oServiceSys_LX")
            ServiceData_SV1 = New Section_SV1(MyParent, "oServiceData_SV1")
            ' The diagnosis pointers are copied through unchanged; this method does no diagnosis
            ' resolution of its own.
            ServiceData_SV1.nDiagnosisCodeNumber1 = nDiagnosOffset1
            ServiceData_SV1.nDiagnosisCodeNumber2 = nDiagnosOffset2
            ServiceData_SV1.nDiagnosisCodeNumber3 = nDiagnosOffset3
            ServiceData_SV1.nDiagnosisCodeNumber4 = nDiagnosOffset4
            ServiceData_SV1.nDiagnosisCodeNumber5 = nDiagnosOffset5
            ServiceData_SV1.nDiagnosisCodeNumber6 = nDiagnosOffset6
            ServiceData_SV1.nDiagnosisCodeNumberG = nDiagnosOffsetG
            ServiceData_SV1.nDiagnosisCodeNumberH = nDiagnosOffsetH
            ServiceData_SV1.nDiagnosisCodeNumberI = nDiagnosOffsetI
            ServiceData_SV1.nDiagnosisCodeNumberJ = nDiagnosOffsetJ
            ServiceData_SV1.nDiagnosisCodeNumberK = nDiagnosOffsetK
            ServiceData_SV1.nDiagnosisCodeNumberL = nDiagnosOffsetL
            ' UNITSCHARG is the line charge. It also serves as the base for patient responsibility
            ' and, read again, for the approved amount.
            ServiceData_SV1.dCharged = CType(rwService("UNITSCHARG"), Decimal)

            ' For anesthesia lines whose insurer has ANES1500 set, nValue is not assigned here, so
            ' it keeps whatever the new Section_SV1 holds until minutes may be added further down.
            ' Convert.ToInt32 on a Decimal rounds half to even, so 2.5 units becomes 2 and 3.5
            ' becomes 4.
            If ProcType.Trim().ToUpper() = "ANESTHESIA" Then
                If Not SafeBool(rwBilledInsur("ANES1500")) Then
                    ServiceData_SV1.nValue = Convert.ToInt32(CType(rwService("UNITSDAYS"), Decimal))
                End If
            Else

                ServiceData_SV1.nValue = Convert.ToInt32(CType(rwService("UNITSDAYS"), Decimal))

            End If

            ServiceData_SV1.IsOnly1Pt = lIsOnly1Pt

            ServiceData_SV1.Emergency = CType(rwService("EMG"), String)

            ' The place-of-service code is put on SV1 only when the billed insurer asks for it.
            If SafeBool(rwBilledInsur("ISSV1POS")) Then
                ServiceData_SV1.PlaceOfServiceCode = DM.ServPl.GetCodeById(CType(rwService("IDSERVPL"), Integer))
            End If

            ' Any non-blank HOSPICE text creates the hospice CRC section, with the text stored
            ' trimmed and uppercased.
            If rwService("HOSPICE").ToString().Trim().Length > 0 Then
                oHospice_CRC = New Section_CRC(MyParent, "oHOSPICE_CRC")
                oHospice_CRC.IsHospice = True
                oHospice_CRC.Hospice = rwService("HOSPICE").ToString().ToUpper.Trim
            End If

            ' The rendering physician is looked up now but used only in the rendering-provider
            ' block near the end; a Nothing result skips that block.
            Dim rwRenderingPhys As DataRow = DM.Phys.GetRowById2(GetServiceRenderingProviderId(rwService, rwClaim))

            ' All NDC, RX and secondary-payment sections depend on a positive IDPROCCODE and on
            ' the procedure row being found. Otherwise none of them is created and SV1 has no
            ' procedure code.
            If CType(rwService("IDPROCCODE"), Integer) > 0 Then
                rowProc = DM.ProcCode.GetRowById2(CType(rwService("IDPROCCODE"), Integer))
                If Not rowProc Is Nothing Then
                    ServiceData_SV1.cProcCode = CType(rowProc("CODE"), String).Trim()
                    ServiceData_SV1.cProcCodeDesc = CType(rowProc("NAME"), String).Trim
                    ServiceData_SV1.IsPrintDesc = SafeBool(rowProc("ISPRN1500"))

                    ' When the procedure uses NDC, the NDC number and units are written both to
                    ' the LIN/CTP sections and to SV1. The price comes from the procedure's
                    ' DOLLARS and the units from the service row.
                    If SafeBool(rowProc("ISUSENDC")) Then
                        oNDCData_LIN = New Section_LIN(MyParent, "oNDCData_LIN")
                        oNDCData_LIN.IsUseNDC = True
                        oNDCData_LIN.NDCNumber = rowProc("NDCNO").ToString.Trim()

                        oNDCData_CTP = New Section_CTP(MyParent, "oNDCData_CTP")
                        oNDCData_CTP.Measurement = rowProc("NDCMEASURE").ToString.Trim()
                        oNDCData_CTP.Price = rowProc("DOLLARS").ToString().Trim()
                        oNDCData_CTP.Units = rwService("NDCUNITS").ToString().Trim()

                        ServiceData_SV1.IsUseNDC = True
                        ServiceData_SV1.NDCNumber = rowProc("NDCNO").ToString.Trim
                        ServiceData_SV1.NDCUnits = rwService("NDCUNITS").ToString.Trim

                        ' The RX reference is only considered inside the NDC branch, so a
                        ' prescription number on a non-NDC procedure is not sent.
                        If rwService("RXNO").ToString.Trim.Length > 0 Then
                            oRXData_REF = New Section_REF(MyParent, "oRXData_REF")
                            oRXData_REF.nType = REF_Type.RXNo
                            oRXData_REF.cCode = rwService("RXNO").ToString.Trim
                        End If
                    End If

                    ' Secondary-payment data needs the procedure row, because SVD reuses SV1's
                    ' procedure code and takes its units from the procedure's UNIT column rather
                    ' than the service's UNITSDAYS.
                    If typeindex = SECONDARY Then
                        Dim rwSec As DataRow = DM.Insur.GetRowById(CType(rwClaim("IDINSUR"), Integer))
                        If Not rwSec Is Nothing Then
                            ' SVD carries what the primary payer paid on this line, identified by
                            ' the claim insurer's IDENTIF.
                            Dim CurrentPriPayment As Decimal = GetPrimaryPayment(rwService)
                            oData_SVD = New Section_SVD(MyParent, "oData_SVD")
                            oData_SVD.sCode = ServiceData_SV1.cProcCode
                            oData_SVD.nAmount = CurrentPriPayment
                            oData_SVD.PayorId = rwSec("IDENTIF").ToString.Trim()
                            oData_SVD.nUnits = CType(rowProc("UNIT"), Decimal)

                            ' The primary adjustment is always reported as a
                            ' contractual-obligation CAS, whatever its source.
                            Dim CurrentPriAdjustment As Decimal = GetPrimaryAdjustment(rwService)
                            oData_CAS = New Section_CAS(MyParent, "oData_CAS")
                            oData_CAS.payType = PayType.ContractualObligations
                            oData_CAS.nAmount = CurrentPriAdjustment
                            oData_CAS.CAS_Type = CAS_Type.ContractualObligation_CO

                            oDatePrimaryPaid_DTP = New Section_DTP(MyParent, "oDatePrimaryPaid_DTP")

                            ' Finds the latest PNBDATE in PAYNADJ for this claim among rows where
                            ' both PNBTYPE and PNBTYPE2 equal 1.
                            Dim dvMaxDate As DataView = DM.GetData("select MAX(PNBDATE) as PNBDATE from PAYNADJ where PNBTYPE=1 and PNBTYPE2=1 and IDCLAIMS = " + IdClaim.ToString())
                            ' A MAX query gives one row, and that row holds DBNull when nothing
                            ' matches. In that case the DTP is created but its type and date are
                            ' left unset. The Else branch, reached only for a row count other than
                            ' one, fills in the 12/30/1899 value.
                            If dvMaxDate.Table.Rows.Count = 1 Then
                                If Not TypeOf dvMaxDate.Table.Rows(0)("PNBDATE") Is DBNull Then
                                    oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                                    oDatePrimaryPaid_DTP.dDate = CType(dvMaxDate.Table.Rows(0)("PNBDATE"), Date)
                                End If
                            Else
                                oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                                oDatePrimaryPaid_DTP.dDate = #12/30/1899#
                            End If

                            'Start - Patient responsibility section
                            Dim nRespAmount As Decimal = 0
                            ' Patient responsibility is what the primary payer neither paid nor
                            ' adjusted. For example, 150 charged, 80 paid and 40 adjusted leaves
                            ' 30.
                            nRespAmount = ServiceData_SV1.dCharged - oData_SVD.nAmount - oData_CAS.nAmount
                            If index = 0 And LC_AnesthesiaMinutes Then
                                nRespAmount = nRespAmount + dAntesthesiaAmount
                            End If
                            ' Zero or negative results create no PR section, so an overpaid line
                            ' reports no patient responsibility.
                            If nRespAmount > 0 Then
                                oPatientResponsibilty_CAS = New Section_CAS(MyParent, "oPatientResponsibilty_CAS")
                                oPatientResponsibilty_CAS.CAS_Type = CAS_Type.PatientResponsibilty_PR
                                oPatientResponsibilty_CAS.payType = PayType.PrimaryPay
                                oPatientResponsibilty_CAS.nAmount = nRespAmount
                            End If
                            'End - Patient responsibility section

                            'Anesthesia data for secondary claim as NTE segment
                            If LC_AnesthesiaMinutes Then
                                If SafeBool(rowProc("ISANESTHESIA")) Then
                                    Dim dtStart As Date
                                    Dim dtEnd As Date
                                    Dim oTimespan As TimeSpan
                                    Dim ci As CultureInfo = CultureInfo.CurrentCulture
                                    ' Times are read from the claim, not the service, and only
                                    ' when ANESFROM is not empty. An empty or malformed ANESTO
                                    ' still falls into the catch and becomes 12/30/1899, which
                                    ' skips the NTE.
                                    If CType(rwClaim("ANESFROM"), String) <> "" Then
                                        Try
                                            ' ParseExact with only "HH:mm" puts both times on the
                                            ' same current date, so subtracting them leaves just
                                            ' the clock difference.
                                            dtStart = Date.ParseExact(CType(rwClaim("ANESFROM"), String), "HH:mm", ci)
                                        Catch ex As Exception
                                            dtStart = #12/30/1899#
                                        End Try
                                        Try
                                            dtEnd = Date.ParseExact(CType(rwClaim("ANESTO"), String), "HH:mm", ci)
                                        Catch ex As Exception
                                            dtEnd = #12/30/1899#
                                        End Try
                                        If Not (dtStart = #12/30/1899# Or dtEnd = #12/30/1899#) Then
                                            oTimespan = dtEnd.Subtract(dtStart)
                                            ' A negative span means the anesthesia crossed
                                            ' midnight, so a day is added. For example, 23:30 to
                                            ' 01:15 gives -22:15, which plus 24 hours is 1:45, or
                                            ' 105 billed minutes.
                                            If oTimespan.Ticks < 0 Then
                                                oTimespan = oTimespan.Add(New TimeSpan(1, 0, 0, 0))
                                            End If
                                            ' Total minutes come from the claim's TOTMINUTES,
                                            ' while billed minutes come from the times. They can
                                            ' differ, and both are rounded by Convert.ToInt32.
                                            Dim totalMin As Decimal = CDec(rwClaim("TOTMINUTES"))
                                            Dim billedMin As Decimal = CDec(oTimespan.TotalMinutes)
                                            Dim startTime As String = CType(rwClaim("ANESFROM"), String)
                                            Dim endTime As String = CType(rwClaim("ANESTO"), String)

                                            oAnesthesia_NTE = New Section_NTE(MyParent, "oAnesthesia_Secondary_NTE")
                                            ' The NTE keeps the original claim strings, converted
                                            ' by Main.GetTimeMilString, not the parsed dates.
                                            oAnesthesia_NTE.cStartTime = Main.GetTimeMilString(startTime)
                                            oAnesthesia_NTE.cEndTime = Main.GetTimeMilString(endTime)
                                            oAnesthesia_NTE.nTotalMin = Convert.ToInt32(totalMin)
                                            oAnesthesia_NTE.nBilledMin = Convert.ToInt32(billedMin)
                                        End If
                                    End If
                                End If

                            End If

                        End If

                    End If

                End If
            End If

            ' Each modifier slot is filled only when its ID is positive, so a zero ID leaves that
            ' SV1 modifier as it was created.
            If CType(rwService("IDMODIF1"), Integer) > 0 Then
                rowModif = DM.Modifier.GetRowById2(CType(rwService("IDMODIF1"), Integer))
                ServiceData_SV1.cModifier1 = CType(rowModif("CODE"), String).Trim
            End If
            If CType(rwService("IDMODIF2"), Integer) > 0 Then
                rowModif = DM.Modifier.GetRowById2(CType(rwService("IDMODIF2"), Integer))
                ServiceData_SV1.cModifier2 = CType(rowModif("CODE"), String).Trim
            End If
            If CType(rwService("IDMODIF3"), Integer) > 0 Then
                rowModif = DM.Modifier.GetRowById2(CType(rwService("IDMODIF3"), Integer))
                ServiceData_SV1.cModifier3 = CType(rowModif("CODE"), String).Trim
            End If
            If CType(rwService("IDMODIF4"), Integer) > 0 Then
                rowModif = DM.Modifier.GetRowById2(CType(rwService("IDMODIF4"), Integer))
                ServiceData_SV1.cModifier4 = CType(rowModif("CODE"), String).Trim
            End If

            If nMinutes > 0 Then
                If nLineNumber = 0 Then
                    ServiceData_SV1.nTypeOfValue = ServiceType.Minutes
                    ServiceData_SV1.nValue += nMinutes
                Else
                    ServiceData_SV1.nTypeOfValue = ServiceType.Units
                End If
            Else
                ServiceData_SV1.nTypeOfValue = ServiceType.Units
            End If

            ' The service date range always comes from SERVFROM and SERVTO.
            Date_DTP = New Section_DTP(MyParent, "oDate_DTP")
            Date_DTP.nType = DTP_Type.ServiceDate
            Date_DTP.dDate = CType(rwService("SERVFROM"), Date)
            Date_DTP.dDate2 = CType(rwService("SERVTO"), Date)

            ' Any claim type other than PRIMARY or INDEPENDENT reports an approved amount of
            ' charge minus this line's adjustments. For example, 200 charged with 50 adjusted
            ' gives 150.
            If typeindex <> PRIMARY And typeindex <> INDEPENDENT Then
                oServiceApprovedAmount_AMT = New Section_AMT(MyParent, "oServiceApprovedAmount_AMT")

                Dim dCharged As Decimal = CType(rwService("UNITSCHARG"), Decimal)
                Dim nServiceLineAdjustment As Decimal = 0
                nServiceLineAdjustment = GetServiceLineAdjustment(IdService)

                oServiceApprovedAmount_AMT.nAmountQualifier = AMTAmountQualifier.ApprovedAmount
                oServiceApprovedAmount_AMT.nPaid = dCharged - nServiceLineAdjustment
            End If


            'Ordering Provider Loop
            If CType(rwClaim("IDORDPROV"), Integer) > 0 Then
                ' The ordering provider comes from the claim, not the service, and is skipped when
                ' its physician row is missing. The NM1 is built piece by piece. With a middle
                ' name and an NPI the result reads NM1*DK*1*LAST*FIRST*MIDDLE***XX*npi~. Without
                ' an NPI it ends after the first or middle name with ~.
                Dim rwRef As DataRow = DM.Phys.GetRowById(CType(rwClaim("IDORDPROV"), Integer))
                If Not rwRef Is Nothing Then
                    oOrderingProvider_NM1 = New Section(MyParent, "OrdProvider_NM1")
                    oOrderingProvider_NM1.Value.Add("NM1*DK*1*")
                    oOrderingProvider_NM1.Value.Add(CType(rwRef("LASTNAME"), String).Trim + "*")
                    oOrderingProvider_NM1.Value.Add(CType(rwRef("FIRSTNAME"), String).Trim + "*")
                    If CType(rwRef("MIDDLENAME"), String).Trim <> "" Then
                        oOrderingProvider_NM1.Value.Add(CType(rwRef("MIDDLENAME"), String).Trim)
                    End If
                    If CType(rwRef("PROVNPI"), String).Trim <> "" Then
                        oOrderingProvider_NM1.Value.Add("***XX*" + CType(rwRef("PROVNPI"), String).Trim + "~")
                    Else
                        oOrderingProvider_NM1.Value.Add("~")
                    End If

                    ' The address sections are created only when the physician is flagged to print
                    ' an address. The state code is looked up from IDSTATE.
                    If SafeBool(rwRef("ISPRINTADDRESS")) Then
                        oOrderingProviderAdddress_N3 = New Section_N3(MyParent, "oOrderingProviderAdddress_N3")
                        oOrderingProviderAdddress_N3.nType = EntityIdentifierCode.OrderingProvider
                        oOrderingProviderAdddress_N3.cAddress1 = rwRef("ADDRESS1").ToString.Trim

                        oOrderingProviderAdddress_N4 = New Section_N4(MyParent, "oOrderingProviderAdddress_N4")
                        oOrderingProviderAdddress_N4.nType = EntityIdentifierCode.OrderingProvider
                        oOrderingProviderAdddress_N4.cCity = rwRef("CITY").ToString.Trim
                        oOrderingProviderAdddress_N4.cState = DM.States.GetCodeById(CType(rwRef("IDSTATE"), Integer))
                        oOrderingProviderAdddress_N4.cZipCode = rwRef("ZIP").ToString.Trim
                        oOrderingProviderAdddress_N4.cZipExt = rwRef("ZIPEXT").ToString.Trim
                    End If

                    ' Further reference data for the ordering provider is built by GetRefData2,
                    ' using the primary insurer's PB33 type passed in.
                    OrdProvider2 = GetRefData2("OrdProvider2", rwRef, IdPriInsPB33Type)

                End If
            End If

            If Not rwRenderingPhys Is Nothing Then
                Dim rwInsur As DataRow = DM.Insur.GetRowById(CType(rwClaim("IDINSUR"), Integer))
                ' The rendering-provider NM1 is built only when the claim's insurer row exists and
                ' either that insurer has RENDINSRV set or the service overrides the rendering
                ' provider.
                If Not rwInsur Is Nothing Then
                    Dim bUseServiceProviderOverride As Boolean = HasServiceRenderingProviderOverride(rwService, rwClaim)
                    If SafeBool(rwInsur("RENDINSRV")) OrElse bUseServiceProviderOverride Then
                        ' The group and individual IDs are specific to this physician and insurer
                        ' pair. Only the individual one changes which identifier is written.
                        Dim sPhysGroup As String = DM.GetPhysInsIdCode(CInt(rwRenderingPhys("ID")), CInt(rwInsur("ID")), bsDbfDatasetPhys.IDType.ID33NPIGroup).Trim()
                        Dim sPhysPerson As String = DM.GetPhysInsIdCode(CInt(rwRenderingPhys("ID")), CInt(rwInsur("ID")), bsDbfDatasetPhys.IDType.ID33).Trim()

                        oRenderingProvider = New Section(MyParent, "oRenderingProvider")
                        oRenderingProvider.Value.Add("NM1*82*")
                        ' A company writes NM1*82*2*NAME***** and a person writes
                        ' NM1*82*1*LAST*FIRST*MIDDLE***, so the identifier that follows lands in
                        ' the same element either way. An empty first name still keeps its place
                        ' through the lone '*'.
                        If SafeBool(rwRenderingPhys("ISCOMPANY")) Then
                            oRenderingProvider.Value.Add("2*")
                            oRenderingProvider.Value.Add(CType(rwRenderingPhys("COMPANYNAM"), String).Trim + "*")
                            oRenderingProvider.Value.Add("****")
                        Else
                            oRenderingProvider.Value.Add("1*")
                            oRenderingProvider.Value.Add(CType(rwRenderingPhys("LASTNAME"), String).Trim + "*")
                            If CType(rwRenderingPhys("FIRSTNAME"), String).Trim <> "" Then
                                oRenderingProvider.Value.Add(CType(rwRenderingPhys("FIRSTNAME"), String).Trim + "*")
                            Else
                                oRenderingProvider.Value.Add("*")
                            End If
                            oRenderingProvider.Value.Add(CType(rwRenderingPhys("MIDDLENAME"), String).Trim + "***")
                        End If
                        ' The NPI path needs a non-blank PROVNPI plus either PRNTTAXID or the
                        ' override. It writes XX* followed by the insurer-specific individual ID
                        ' when present, otherwise the PROVNPI, whatever the group ID holds.
                        ' Failing that, a tax ID is written with 34 when flagged as an SSN and 24
                        ' otherwise. With neither, the segment closes with no identifier.
                        If (SafeBool(rwInsur("PRNTTAXID")) OrElse bUseServiceProviderOverride) And CType(rwRenderingPhys("PROVNPI"), String).Trim <> "" Then
                            If sPhysGroup = "" Then
                                If sPhysPerson = "" Then
                                    oRenderingProvider.Value.Add("XX*" + CType(rwRenderingPhys("PROVNPI"), String).Trim)
                                Else
                                    oRenderingProvider.Value.Add("XX*" + sPhysPerson.Trim)
                                End If
                            Else
                                If sPhysPerson = "" Then
                                    oRenderingProvider.Value.Add("XX*" + CType(rwRenderingPhys("PROVNPI"), String).Trim)
                                Else
                                    oRenderingProvider.Value.Add("XX*" + sPhysPerson.Trim)
                                End If
                            End If
                        ElseIf CType(rwRenderingPhys("TAXID"), String).Trim <> "" Then
                            If SafeBool(rwRenderingPhys("TAXISSSN")) Then
                                oRenderingProvider.Value.Add("34*" + CType(rwRenderingPhys("TAXID"), String).Trim)
                            Else
                                oRenderingProvider.Value.Add("24*" + CType(rwRenderingPhys("TAXID"), String).Trim)
                            End If
                        End If
                        ' The terminator is added on every path, so the segment is always closed
                        ' even when no identifier was written.
                        oRenderingProvider.Value.Add("~")
                    End If
                End If
            End If

            'When a Service Note is ONLY intended for print purposes
            If rwService IsNot Nothing Then
                ' A note is sent only when ISPRN1500 is not set on the service, which keeps
                ' print-only notes out of this output.
                If Not SafeBool(rwService("ISPRN1500")) Then
                    If rwService("NOTE").ToString.Trim <> "" Then
                        oServiceLineNote_NTE = New Section_NTE(MyParent, "oServiceLineNote_NTE")
                        oServiceLineNote_NTE.Note = rwService("NOTE").ToString.Trim()
                    End If
                End If
            End If

            'Patient count option
            If rwService IsNot Nothing Then
                ' A positive PATIENTCOUNT becomes a fixed quantity segment, for example QTY*PT*3~
                ' for a count of 3.
                If CType(rwService("PATIENTCOUNT"), Integer) > 0 Then
                    oPatientCount_QTY = New Section(MyParent, "oPatientCount_QTY")
                    oPatientCount_QTY.Value.Add("QTY*PT*" + rwService("PATIENTCOUNT").ToString() + "~")
                End If
            End If

            'Claims CMN
            rowCMNClaims = DM.ClaimsCMN.GetRowByIdClaim(IdClaim)
            ' Every CMN section below is created only when the claim has a CMN row. All of them
            ' are keyed by claim, so each service line of the claim gets the same CMN data.
            If rowCMNClaims IsNot Nothing Then
                'PWK Segment - Electronic submission of DME CMN
                oCMNIndicator_PWK = New Section_PWK(MyParent, "oCMNIndicator_PWK")
                oCMNIndicator_PWK.AttachmentReportType = "CT"

                ' The indicator ID picks a transmission code, and any unrecognised ID falls back
                ' to "AD".
                Select Case CInt(rowCMNClaims("IDCMNINDICATOR"))
                    Case C_ID_CMN_INDICATOR_AB_1
                        oCMNIndicator_PWK.TransmissionMethod = "AB" 'Attachment accompanying claim with additional attachment data to follow as separate transmission
                    Case C_ID_CMN_INDICATOR_AD_2
                        oCMNIndicator_PWK.TransmissionMethod = "AD" 'Attachment will be sent accompanying claim
                    Case C_ID_CMN_INDICATOR_AF_3
                        oCMNIndicator_PWK.TransmissionMethod = "AF" 'Attachment was sent in advance of claim
                    Case C_ID_CMN_INDICATOR_AG_4
                        oCMNIndicator_PWK.TransmissionMethod = "AG" 'Attachment transmitted along with previous attachments
                    Case C_ID_CMN_INDICATOR_NS_5
                        oCMNIndicator_PWK.TransmissionMethod = "NS" 'Attachment has not been sent
                    Case Else
                        oCMNIndicator_PWK.TransmissionMethod = "AD"
                End Select

                oCMNIndicator_PWK.IsCMN = True

                'CR3 Segment - Durable Medical Equipment Certification
                oDMECert_CR3 = New Section_CR3(MyParent, "oDMECert_CR3")
                ' A blank LENGTHOFNEED is replaced with "0" in the CMN row itself before being
                ' read, so the row is modified, not just the section.
                If rowCMNClaims("LENGTHOFNEED").ToString.Trim.Length = 0 Then rowCMNClaims("LENGTHOFNEED") = "0"
                oDMECert_CR3.LengthOfNeed = rowCMNClaims("LENGTHOFNEED").ToString.Trim
                ' Unknown CMN types are sent as "I", the same as initial.
                Select Case CInt(rowCMNClaims("IDCMNTYPE"))
                    Case C_ID_CMN_TYPE_INITIAL_1
                        oDMECert_CR3.CMNType = "I"      'Initial
                    Case C_ID_CMN_TYPE_REVISED_2
                        oDMECert_CR3.CMNType = "R"      'Revised
                    Case C_ID_CMN_TYPE_RECERTIFICATION_3
                        oDMECert_CR3.CMNType = "S"      'Recertification
                    Case Else
                        oDMECert_CR3.CMNType = "I"
                End Select

                'CRC segment - CMN Ordering physician,therapist or Supplier statement
                oCRCCert_CRC = New Section_CRC(MyParent, "oCRCCert_CRC")
                oCRCCert_CRC.CertificationCode = "Y"
                ' A replacement CMN uses "ZV" and any other uses "38". The result is converted
                ' with ToString because IIf returns Object.
                oCRCCert_CRC.SignatureOnFile = IIf(SafeBool(rowCMNClaims("ISREPLACEMENT")), "ZV", "38").ToString 'ISREPLACEMENT is true = replaced equipment


                oCRCCert_CRC.IsCMN = True

                'PER segment - CMN customer service
                Dim IdOrdProv As Integer
                ' The ordering provider for the contact is read again from the CLAIMS table by
                ' IdClaim rather than taken from rwClaim.
                IdOrdProv = DM.GetDataFieldInt("SELECT IDORDPROV FROM CLAIMS WHERE ID = " & IdClaim)
                If IdOrdProv > 0 Then
                    Dim rwPhys As DataRow = DM.Phys.GetRowById(IdOrdProv)
                    ' When the ordering physician row is not found, no contact segment is built.
                    If rwPhys IsNot Nothing Then
                        oOrdProviderPhone_PER = New Section_PER(MyParent, "oOrdProviderPhone_PER")
                        ' The contact name is last name, a space, then first name. Phone text is
                        ' passed through trimmed.
                        oOrdProviderPhone_PER.cContactName = rwPhys("LASTNAME").ToString.Trim + " " + rwPhys("FIRSTNAME").ToString.Trim()
                        oOrdProviderPhone_PER.cContactPhone = rwPhys("PHONE").ToString.Trim
                    End If
                End If

                'DTP segment - CMN Recertification date
                If CType(rowCMNClaims("REVISEDDATE"), Date) <> #12/30/1899# Then
                    ' Each CMN date is sent only when it differs from 12/30/1899, which this
                    ' method treats throughout as "no date".
                    oRecert_DTP = New Section_DTP(MyParent, "oRecert_DTP")
                    oRecert_DTP.nType = DTP_Type.CertificationDate
                    oRecert_DTP.dDate = CType(rowCMNClaims("REVISEDDATE"), Date)
                End If

                'DTP segment - CMN Date of Initial Delivery
                If CType(rowCMNClaims("INITIALDATE"), Date) <> #12/30/1899# Then
                    oInitial_DTP = New Section_DTP(MyParent, "oInitial_DTP")
                    oInitial_DTP.nType = DTP_Type.TherapyDate
                    oInitial_DTP.dDate = CType(rowCMNClaims("INITIALDATE"), Date)
                End If

                'DTP segment - CMN Date the physician signed the certificate
                If CType(rowCMNClaims("SIGNATUREDATE"), Date) <> #12/30/1899# Then
                    oPhysicianSign_DTP = New Section_DTP(MyParent, "oPhysicianSign_DTP")
                    oPhysicianSign_DTP.nType = DTP_Type.LastCertificationDate
                    oPhysicianSign_DTP.dDate = CType(rowCMNClaims("SIGNATUREDATE"), Date)
                End If

                'LQ and FRM segments
                oFormID_LQ = New Section(MyParent, "oFormID_LQ")
                ' The LQ form identifier is written whenever a CMN row exists, even when none of
                ' the FRM answers below is present.
                oFormID_LQ.Value.Add("LQ*UT*4843~")
                ' Each FRM segment is emitted only for a non-blank answer. The number of '*' after
                ' the question ID sets which element holds the answer. For example, FRM*1A**
                ' followed by Y gives FRM*1A**Y~ with the answer in the third element, while 1B's
                ' four '*' put its answer in the fifth.
                If rowCMNClaims("Q1A").ToString.Trim.Length > 0 Then 'Q1A answer is Yes / No
                    oQues1A_FRM = New Section(MyParent, "oQues1A_FRM")
                    oQues1A_FRM.Value.Add("FRM*1A**")
                    oQues1A_FRM.Value.Add(rowCMNClaims("Q1A").ToString.Trim)
                    oQues1A_FRM.Value.Add("~")
                End If
                If rowCMNClaims("Q1B").ToString.Trim.Length > 0 Then
                    oQues1B_FRM = New Section(MyParent, "oQues1B_FRM")
                    oQues1B_FRM.Value.Add("FRM*1B****")
                    oQues1B_FRM.Value.Add(rowCMNClaims("Q1B").ToString.Trim)
                    oQues1B_FRM.Value.Add("~")
                End If
                ' Date answers are skipped when they equal 12/30/1899 and are otherwise written as
                ' yyyyMMdd in the fourth element.
                If CType(rowCMNClaims("Q1C"), Date) <> #12/30/1899# Then
                    oQues1C_FRM = New Section(MyParent, "oQues1C_FRM")
                    oQues1C_FRM.Value.Add("FRM*1C***")
                    oQues1C_FRM.Value.Add(CType(rowCMNClaims("Q1C"), Date).ToString("yyyyMMdd")) 'Format date as YYYYMMDD
                    oQues1C_FRM.Value.Add("~")
                End If

                If rowCMNClaims("Q2").ToString.Trim.Length > 0 Then
                    oQues2_FRM = New Section(MyParent, "oQues2_FRM")
                    oQues2_FRM.Value.Add("FRM*2**")
                    oQues2_FRM.Value.Add(rowCMNClaims("Q2").ToString.Trim)
                    oQues2_FRM.Value.Add("~")
                End If
                If rowCMNClaims("Q3").ToString.Trim.Length > 0 Then
                    oQues3_FRM = New Section(MyParent, "oQues3_FRM")
                    oQues3_FRM.Value.Add("FRM*3**")
                    oQues3_FRM.Value.Add(rowCMNClaims("Q3").ToString.Trim)
                    oQues3_FRM.Value.Add("~")
                End If
                If rowCMNClaims("Q4").ToString.Trim.Length > 0 Then
                    oQues4_FRM = New Section(MyParent, "oQues4_FRM")
                    oQues4_FRM.Value.Add("FRM*4*")
                    oQues4_FRM.Value.Add(rowCMNClaims("Q4").ToString.Trim)
                    oQues4_FRM.Value.Add("~")
                End If
                If rowCMNClaims("Q5").ToString.Trim.Length > 0 Then
                    oQues5_FRM = New Section(MyParent, "oQues5_FRM")
                    oQues5_FRM.Value.Add("FRM*5**")
                    oQues5_FRM.Value.Add(rowCMNClaims("Q5").ToString.Trim)
                    oQues5_FRM.Value.Add("~")
                End If
                If rowCMNClaims("Q6A").ToString.Trim.Length > 0 Then
                    oQues6A_FRM = New Section(MyParent, "oQues6A_FRM")
                    oQues6A_FRM.Value.Add("FRM*6A**")
                    oQues6A_FRM.Value.Add(rowCMNClaims("Q6A").ToString.Trim)
                    oQues6A_FRM.Value.Add("~")
                End If
                If rowCMNClaims("Q6B").ToString.Trim.Length > 0 Then
                    oQues6B_FRM = New Section(MyParent, "oQues6B_FRM")
                    oQues6B_FRM.Value.Add("FRM*6B****")
                    oQues6B_FRM.Value.Add(rowCMNClaims("Q6B").ToString.Trim)
                    oQues6B_FRM.Value.Add("~")
                End If
                If CType(rowCMNClaims("Q6C"), Date) <> #12/30/1899# Then
                    oQues6C_FRM = New Section(MyParent, "oQues6C_FRM")
                    oQues6C_FRM.Value.Add("FRM*6C***")
                    oQues6C_FRM.Value.Add(CType(rowCMNClaims("Q6C"), Date).ToString("yyyyMMdd")) 'Format date as YYYYMMDD
                    oQues6C_FRM.Value.Add("~")
                End If
                If rowCMNClaims("Q7").ToString.Trim.Length > 0 Then
                    oQues7_FRM = New Section(MyParent, "oQues7_FRM")
                    oQues7_FRM.Value.Add("FRM*7*")
                    oQues7_FRM.Value.Add(rowCMNClaims("Q7").ToString.Trim)
                    oQues7_FRM.Value.Add("~")
                End If
                If rowCMNClaims("Q8").ToString.Trim.Length > 0 Then
                    oQues8_FRM = New Section(MyParent, "oQues8_FRM")
                    oQues8_FRM.Value.Add("FRM*8*")
                    oQues8_FRM.Value.Add(rowCMNClaims("Q8").ToString.Trim)
                    oQues8_FRM.Value.Add("~")
                End If
                If rowCMNClaims("Q9").ToString.Trim.Length > 0 Then
                    oQues9_FRM = New Section(MyParent, "oQues9_FRM")
                    oQues9_FRM.Value.Add("FRM*9*")
                    oQues9_FRM.Value.Add(rowCMNClaims("Q9").ToString.Trim)
                    oQues9_FRM.Value.Add("~")
                End If
            End If

            'Supervising Provider - Only apply on PsychTherapy Production
            If SafeBool(rwService("ISSUPERVISING")) AndAlso rwSuperVising IsNot Nothing Then
                ' The supervising NM1 needs both the service's ISSUPERVISING flag and a
                ' supervising row from the caller. It carries only first name, last name and NPI.
                oSuperVisingProvider_NM1 = New Section_NM1(MyParent, "oSuperVisingProvider_NM1")
                oSuperVisingProvider_NM1.nType = EntityIdentifierCode.SupervisingProvider
                oSuperVisingProvider_NM1.cFirstName = rwSuperVising("FIRSTNAME").ToString.Trim()
                oSuperVisingProvider_NM1.cLastName = rwSuperVising("LASTNAME").ToString.Trim()
                oSuperVisingProvider_NM1.NPICode = rwSuperVising("PROVNPI").ToString.Trim()
            End If

        End Sub


    End Class


End Class
