' Turns one billed service row from the database into the service-line segments of an electronic
' institutional claim, and writes them as asterisk-separated, tilde-terminated segment text.
' ServiceData.Load reads the service row, the claim row and lookups through Main.DM, and creates a
' section object only for each segment that applies, leaving the rest Nothing. ServiceData.Write
' then emits the non-Nothing sections in a fixed order through an ExportDataWriter, so Load must
' run first. Every section keeps a reference to the shared ElectronicFileData parent and
' increments its SectionCount each time it writes, which numbers the "--- n. Section ---" header
' lines in write order. Section carries prebuilt raw text, while the AMT, BHT, CAS and CL1 classes
' format their own elements from typed fields.
Option Explicit On
Partial Public Class UB04
    Partial Public Class ServiceData
        ''' <summary>
        ''' Load passes this parent to every section it creates but never assigns it, so it must be
        ''' set before Load; each section's Write dereferences it to bump SectionCount.
        ''' </summary>
        Public MyParent As UB04.ElectronicFileData
        Public ServiceSys_LX As Section_LX
        'Service line data 
        Public oServiceLine_SV2 As Section_SV2 'SV2
        ''' <summary>
        ''' Created only on the secondary-billing path, and only when the charge minus the primary
        ''' payment and adjustment leaves a positive remainder; Write emits it whenever it exists.
        ''' </summary>
        Public oPatientResponsibilty_CAS As Section_CAS 'CAS
        Public Date_DTP As Section_DTP 'DTP 472
        Public oServiceApprovedAmount_AMT As Section_AMT
        ''' <summary>
        ''' Holds a rendering-provider name segment assembled piece by piece as raw text, rather
        ''' than a typed segment class.
        ''' </summary>
        Public oRenderingProvider As Section '8. Rendering Physican
        '--
        Public oNDCData_LIN As Section_LIN '14. LIN
        Public oNDCData_CTP As Section_CTP '15. CTP
        Public oRXData_REF As Section_REF '16. REF*XZ
        Public oData_SVD As Section_SVD '19-SVD
        ''' <summary>
        ''' Contractual-obligation adjustment for secondary billing; Write skips it unless its
        ''' amount is above zero.
        ''' </summary>
        Public oData_CAS As Section_CAS
        Public oDatePrimaryPaid_DTP As Section_DTP
        Public oServiceLineNote_NTE As Section_NTE
        Public oPatientCount_QTY As Section
        Public oAnesthesia_NTE As Section_NTE
        ''' <summary>
        ''' Fills the section fields from rwService and rwClaim, looking up physician, procedure
        ''' code, insurer, modifier and payment data through Main.DM along the way. NDC, SVD, CAS,
        ''' primary-paid DTP and anesthesia data are all nested under a positive IDPROCCODE whose
        ''' procedure row is found, and the payment sections also need typeindex to equal SECONDARY
        ''' and the claim's insurer row to exist.
        ''' </summary>
        Public Sub Load(ByRef rwService As DataRow, ByVal nDiagnosOffset1 As Integer, ByVal nDiagnosOffset2 As Integer, ByVal nDiagnosOffset3 As Integer, ByVal nDiagnosOffset4 As Integer, ByVal nDiagnosOffset5 As Integer, ByVal nDiagnosOffset6 As Integer, ByVal nMinutes As Integer, ByVal nLineNumber As Integer, ByVal lIsOnly1Pt As Boolean, ByVal rwClaim As DataRow, ByVal IdPriInsPB33Type As Integer, ByVal typeindex As Integer, ByVal IdClaim As Integer, ByVal rwBilledInsur As DataRow)

            Dim IdTransact As Integer = 0
            ' The transaction ID is later used to total this line's adjustments for the approved
            ' amount.
            IdTransact = CInt(rwService("ID"))

            ServiceSys_LX = New Section_LX(Me.MyParent, "oServiceSys_LX")

            '2400
            'Service line data 
            Me.oServiceLine_SV2 = New Section_SV2(MyParent, "oServiceData_SV2")
            ' UNITSCHARG is the line charge; it is read again below for patient responsibility and
            ' the approved amount.
            oServiceLine_SV2.dCharged = CDec(rwService("UNITSCHARG"))

            'The revenue code must be provided for each service line in UB04 format
            oServiceLine_SV2.RevenueCode = rwService("UBREVCODE").ToString.Trim
            '-------------------------------------------
            oServiceLine_SV2.cProcCode = rwService("HPPSCODE").ToString.Trim

            ' Units Days
            If CType(rwService("ISDAYS"), Boolean) Then 'Days
                oServiceLine_SV2.nTypeOfValue = ServiceType.Days
            Else 'Units
                oServiceLine_SV2.nTypeOfValue = ServiceType.Units
            End If
            ' The same UNITSDAYS quantity is read as days or units depending on the ISDAYS choice
            ' above.
            oServiceLine_SV2.UnitsDays = CDec(rwService("UNITSDAYS"))

            ' Stored qualifier ids become two-letter codes, and anything unrecognised or
            ' non-positive becomes HC.
            oServiceLine_SV2.cQualifier = GetUB04Qualifier(CInt(rwService("IDQUALIFIER")))

            Dim rwPhys As DataRow
            ' The rendering physician comes from the claim, not the service row; when no row is
            ' found, no rendering-provider segment is built at the end of Load.
            rwPhys = Main.DM.Phys.GetRowById2(CInt(rwClaim("IDRENDPROV")))
            If (CInt(rwService("IDPROCCODE")) > 0) Then
                Dim rwProcCode As DataRow = Main.DM.ProcCode.GetRowById2(CInt(rwService("IDPROCCODE")))
                If rwProcCode IsNot Nothing Then
                    If (CType(rwProcCode("ISUSENDC"), Boolean)) Then
                        ' LIN and CTP are created as a pair, and Write emits NDC data only when
                        ' both exist and IsUseNDC is set.
                        Me.oNDCData_LIN = New Section_LIN(MyParent, "oNDCData_LIN")
                        oNDCData_LIN.IsUseNDC = True
                        oNDCData_LIN.NDCNumber = rwProcCode("NDCNO").ToString.Trim
                        '-------
                        Me.oNDCData_CTP = New Section_CTP(MyParent, "oNDCData_CTP")
                        oNDCData_CTP.Measurement = rwProcCode("NDCMEASURE").ToString.Trim
                        oNDCData_CTP.Price = rwProcCode("DOLLARS").ToString.Trim
                        ' Price comes from the procedure code's DOLLARS column, while the NDC unit
                        ' count comes from the service row.
                        oNDCData_CTP.Units = rwService("NDCUNITS").ToString.Trim
                        '-------
                        If rwService("RXNO").ToString.Trim.Length > 0 Then
                            Me.oRXData_REF = New Section_REF(MyParent, "oRXData_REF")
                            oRXData_REF.nType = REF_Type.RXNo
                            oRXData_REF.cCode = rwService("RXNO").ToString.Trim
                        End If
                    End If
                    If (typeindex = SECONDARY) Then
                        Dim rwInsur As DataRow = Main.DM.Insur.GetRowById(CInt(rwClaim("IDINSUR")))
                        If rwInsur IsNot Nothing Then
                            ' Sums this transaction's PNBTYPE 1 payment details; yields zero when
                            ' none exist.
                            Dim amt As Decimal = Me.GetPrimaryPayment(rwService)
                            Me.oData_SVD = New Section_SVD(MyParent, "oData_SVD")
                            oData_SVD.sCode = CType(rwProcCode("CODE"), String).Trim
                            oData_SVD.nAmount = amt
                            oData_SVD.PayorId = rwInsur("IDENTIF").ToString.Trim
                            ' SVD units come from the procedure code's UNIT column, not from the
                            ' service's UNITSDAYS.
                            oData_SVD.nUnits = CDec(rwProcCode("UNIT"))

                            ' Sums this transaction's PNBTYPE 3 adjustment details, which become
                            ' the CO adjustment amount.
                            Dim amt2 As Decimal = Me.GetPrimaryAdjustment(rwService)
                            Me.oData_CAS = New Section_CAS(MyParent, "oData_CAS")
                            oData_CAS.payType = PayType.ContractualObligations
                            oData_CAS.nAmount = amt2
                            oData_CAS.CAS_Type = CAS_Type.ContractualObligation_CO

                            ' Primary Paid DTP
                            oDatePrimaryPaid_DTP = New Section_DTP(MyParent, "oDatePrimaryPaid_DTP")
                            ' MAX over the claim's PNBTYPE 1 records gives the latest primary
                            ' payment date; with no matching records the single row holds DBNull,
                            ' so the DTP keeps its default type and date but is still created and
                            ' written.
                            Dim datds As DataView = Main.DM.GetData("select MAX(PNBDATE) as PNBDATE from PAYNADJ where PNBTYPE=1 and PNBTYPE2=1 and IDCLAIMS = " & IdClaim.ToString)
                            If datds.Table.Rows.Count = 1 Then
                                If Not (TypeOf datds.Table.Rows(0)("PNBDATE") Is System.DBNull) Then
                                    oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                                    oDatePrimaryPaid_DTP.dDate = CType(datds.Table.Rows(0)("PNBDATE"), Date)
                                End If
                            Else
                                oDatePrimaryPaid_DTP.nType = DTP_Type.PrimaryPaid
                                ' The 1/1/1900 date is what other code here treats as a "no date"
                                ' marker.
                                oDatePrimaryPaid_DTP.dDate = #1/1/1900#
                            End If '' if datds.Table.Rows.Count = 1 Then

                            Dim PatResponsDBL As Decimal = 0
                            ' Worked example: charge 100, primary paid 60, contractual adjustment
                            ' 25 gives 100 - 60 - 25 = 15 of patient responsibility; a result of
                            ' zero or less creates no PR adjustment.
                            PatResponsDBL = CType(rwService("UNITSCHARG"), Decimal) - oData_SVD.nAmount - oData_CAS.nAmount

                            If PatResponsDBL > 0 Then
                                oPatientResponsibilty_CAS = New Section_CAS(MyParent, "oPatientResponsibilty_CAS")
                                oPatientResponsibilty_CAS.CAS_Type = CAS_Type.PatientResponsibilty_PR
                                oPatientResponsibilty_CAS.payType = PayType.PrimaryPay
                                oPatientResponsibilty_CAS.nAmount = PatResponsDBL
                            End If
                            '*START 257-----------------------
                            ' Anesthesia En cada linea del servicio cuando se deberia
                            ' Someone has decided that the Anesthesia minutes made by the Provider is the same as the 
                            ' the day he prepares the claim. (we made the assumption that:
                            ' - All services in a Service day are made by the same provider)
                            If Main.LC_AnesthesiaMinutes Then
                                If CType(rwProcCode("ISANESTHESIA"), Boolean) Then
                                    Dim sFrom As String
                                    Dim sTo As String
                                    Dim hhmmFROM As DateTime
                                    Dim hhmmTO As DateTime
                                    Dim ts As New TimeSpan
                                    'Chequear con las horas del Dia 
                                    Dim myformat As System.Globalization.CultureInfo
                                    myformat = System.Globalization.CultureInfo.CurrentCulture
                                    ' ANESFROM and ANESTO are expected as 24-hour "HH:mm" text in
                                    ' the current culture; a blank start time skips the whole
                                    ' note.
                                    sFrom = CType(rwClaim("ANESFROM"), String)
                                    If sFrom <> "" Then
                                        Try
                                            ' A parse failure falls back to 1/1/1900. A successful
                                            ' time-only parse carries the current date, so the
                                            ' check below can tell the two apart.
                                            hhmmFROM = DateTime.ParseExact(CType(rwClaim("ANESFROM"), String), "HH:mm", myformat)
                                        Catch ex As Exception
                                            hhmmFROM = #1/1/1900#
                                        End Try

                                        Try
                                            hhmmTO = DateTime.ParseExact(CType(rwClaim("ANESTO"), String), "HH:mm", myformat)
                                        Catch ex As Exception
                                            hhmmTO = #1/1/1900#
                                        End Try

                                        If Not (hhmmFROM = #1/1/1900# Or hhmmTO = #1/1/1900#) Then
                                            Dim totmin As Decimal = 0
                                            Dim billmin As Decimal = 0

                                            ' Only the time of day matters here, because both
                                            ' parsed values share the same current date.
                                            ts = hhmmTO.Subtract(hhmmFROM)

                                            ' A negative span means the session crossed midnight;
                                            ' for example, 23:30 to 00:45 gives -22:45, and adding
                                            ' one day makes it 1:15, which is 75 billed minutes.
                                            If ts.Ticks < 0 Then
                                                ts = ts.Add(New System.TimeSpan(1, 0, 0, 0))
                                            End If

                                            ' The total comes from the stored TOTMINUTES column,
                                            ' while the billed minutes are computed from the two
                                            ' times, so the two can differ.
                                            totmin = CType(rwClaim("TOTMINUTES"), Decimal)
                                            billmin = CType(ts.TotalMinutes, Decimal)
                                            sFrom = CType(rwClaim("ANESFROM"), String)
                                            sTo = CType(rwClaim("ANESTO"), String)
                                            'BillToSecondary
                                            Me.oAnesthesia_NTE = New Section_NTE(Me.MyParent, "oAnesthesia_Secondary_NTE")
                                            oAnesthesia_NTE.cStartTime = Main.GetTimeMilString(sFrom)
                                            oAnesthesia_NTE.cEndTime = Main.GetTimeMilString(sTo)
                                            ' Converting Decimal to Int32 with CType rounds rather
                                            ' than truncates. Billed minutes from "HH:mm" times
                                            ' are whole numbers anyway.
                                            oAnesthesia_NTE.nTotalMin = CType(totmin, Int32)
                                            oAnesthesia_NTE.nBilledMin = CType(billmin, Int32)
                                        End If

                                    End If 'If sFrom <> "" Then
                                End If 'If CType(rwProcCode("ISANESTHESIA"), Boolean) Then
                            End If 'If Main.LC_AnesthesiaMinutes Then
                            '*END 257-----------------------
                        End If 'If rwInsur IsNot Nothing Then
                    End If 'If (typeindex = SECONDARY) Then
                End If 'If rwProcCode IsNot Nothing Then
            End If 'If (CInt(rwService("IDPROCCODE")) > 0) Then

            'Modifier1
            If (CInt(rwService("IDMODIF1")) > 0) Then
                ' Each modifier is looked up only when its id is positive, and the code of the row
                ' found is written into the SV2 modifier slot with the same number.
                Dim rwModif As DataRow = Main.DM.Modifier.GetRowById2(CInt(rwService("IDMODIF1")))
                oServiceLine_SV2.cModifier1 = CType(rwModif("CODE"), String).Trim
            End If 'If (CInt(rwService("IDMODIF1")) > 0) Then
            'Modifier2
            If (CInt(rwService("IDMODIF2")) > 0) Then
                Dim rwModif As DataRow = Main.DM.Modifier.GetRowById2(CInt(rwService("IDMODIF2")))
                oServiceLine_SV2.cModifier2 = CType(rwModif("CODE"), String).Trim
            End If 'If (CInt(rwService("IDMODIF2")) > 0) Then
            'Modifier3
            If (CInt(rwService("IDMODIF3")) > 0) Then
                Dim rwModif As DataRow = Main.DM.Modifier.GetRowById2(CInt(rwService("IDMODIF3")))
                oServiceLine_SV2.cModifier3 = CType(rwModif("CODE"), String).Trim
            End If 'If (CInt(rwService("IDMODIF3")) > 0) Then

            ' The service-date DTP is always created, carrying SERVFROM as the first date and
            ' SERVTO as the second.
            Date_DTP = New Section_DTP(MyParent, "oDate_DTP")
            Date_DTP.nType = DTP_Type.ServiceDate
            Date_DTP.dDate = CType(rwService("SERVFROM"), Date)
            Date_DTP.dDate2 = CType(rwService("SERVTO"), Date)

            ' AMT*AAE Service Approved Amount
            If Not typeindex = PRIMARY And Not typeindex = INDEPENDENT Then
                Me.oServiceApprovedAmount_AMT = New Section_AMT(MyParent, "oServiceApprovedAmount_AMT")
                Dim dCharged As Decimal = CType(rwService("UNITSCHARG"), Decimal)
                Dim dBalTransact As Decimal = 0
                dBalTransact = Me.GetServiceLineAdjustment(IdTransact)
                oServiceApprovedAmount_AMT.nAmountQualifier = AMTAmountQualifier.ApprovedAmount
                oServiceApprovedAmount_AMT.nPaid = dCharged - dBalTransact
            End If

            If Not rwPhys Is Nothing Then
                Dim rwInsur As DataRow = Main.DM.Insur.GetRowById(CInt(rwClaim("IDINSUR")))
                If rwInsur IsNot Nothing Then
                    ' The insurer's RENDINSRV flag decides whether a rendering-provider name
                    ' segment is built for this line.
                    If (CType(rwInsur("RENDINSRV"), Boolean)) Then 'rendering is primary 
                        ' Both identifiers are looked up for this physician and insurer pair: the
                        ' NPI-group id and the ID33 id.
                        Dim rend_nuip As String = Main.DM.GetPhysInsIdCode(CInt(rwPhys("ID")), CInt(rwInsur("ID")), bsDbfDatasetPhys.IDType.ID33NPIGroup).Trim
                        Dim rend_pb33 As String = Main.DM.GetPhysInsIdCode(CInt(rwPhys("ID")), CInt(rwInsur("ID")), bsDbfDatasetPhys.IDType.ID33).Trim
                        oRenderingProvider = New Section(MyParent, "oRenderingProvider")

                        Dim rend_name As String = ""
                        ' The pieces concatenate to, for example, NM1*82*2*Name*****XX*id~ for a
                        ' company, or NM1*82*1*Last*First*Middle***XX*id~ for a person. Both
                        ' layouts place the id qualifier in the same element position.
                        oRenderingProvider.Value.Add("NM1*82*")
                        If (CType(rwPhys("ISCOMPANY"), Boolean)) Then
                            oRenderingProvider.Value.Add("2*")
                            rend_name = CType(rwPhys("COMPANYNAM"), String).Trim & "*"
                            oRenderingProvider.Value.Add(rend_name)
                            ' Four separators leave the first-name, middle-name, prefix and suffix
                            ' elements empty for a company.
                            oRenderingProvider.Value.Add("****")
                        Else
                            oRenderingProvider.Value.Add("1*")
                            rend_name = CType(rwPhys("LASTNAME"), String).Trim & "*"
                            oRenderingProvider.Value.Add(rend_name)
                            ' The first-name element is added empty when there is no first name.
                            If CType(rwPhys("FIRSTNAME"), String).Trim <> "" Then
                                rend_name = CType(rwPhys("FIRSTNAME"), String).Trim & "*"
                                oRenderingProvider.Value.Add(rend_name)
                            Else
                                oRenderingProvider.Value.Add("*")
                            End If
                            rend_name = CType(rwPhys("MIDDLENAME"), String).Trim & "***"
                            oRenderingProvider.Value.Add(rend_name)
                        End If

                        ' In this branch the ID33 code is sent after XX when it is present, and
                        ' the physician's PROVNPI otherwise, whatever the NPI-group lookup
                        ' returned.
                        If CType(rwInsur("PRNTTAXID"), Boolean) And CType(rwPhys("PROVNPI"), String).Trim <> "" Then
                            'el tax id es la pb33 del Provider principal
                            'jalo la pb33 de la entidad principal, si no esta seteada, uso la NPI del proveedor
                            If (rend_nuip = "") Then
                                If (rend_pb33 = "") Then
                                    oRenderingProvider.Value.Add("XX*" & CType(rwPhys("PROVNPI"), String).Trim)
                                Else
                                    oRenderingProvider.Value.Add("XX*" & rend_pb33.Trim)
                                End If
                            Else
                                If (rend_pb33 = "") Then
                                    oRenderingProvider.Value.Add("XX*" & CType(rwPhys("PROVNPI"), String).Trim)
                                Else
                                    oRenderingProvider.Value.Add("XX*" & rend_pb33.Trim)
                                End If
                            End If
                        Else
                            ' A tax id goes out with qualifier 34 when TAXISSSN is set and 24
                            ' otherwise. With a blank TAXID, no id elements are appended and the
                            ' segment ends after the name.
                            If CType(rwPhys("TAXID"), String).Trim <> "" Then
                                If CType(rwPhys("TAXISSSN"), Boolean) Then
                                    oRenderingProvider.Value.Add("34*" & CType(rwPhys("TAXID"), String).Trim)
                                Else
                                    oRenderingProvider.Value.Add("24*" & CType(rwPhys("TAXID"), String).Trim)
                                End If
                            End If
                        End If
                        ' The terminator is appended in every branch, so the segment is closed
                        ' even when no id was added.
                        oRenderingProvider.Value.Add("~")
                    End If
                End If
            End If 'If not rwPhys is nothing then Phys data in 2420

            '22 JUNIO 2015

            If Not rwService Is Nothing Then
                ' SI EN EL CLM SE LE PRINT EL NOTE EN 1500 NO SE IMPRIME AQUI
                If Not CType(rwService("ISPRN1500"), Boolean) Then
                    If Not rwService("NOTE").ToString.Trim = "" Then

                        oServiceLineNote_NTE = New Section_NTE(MyParent, "oServiceLineNote_NTE")
                        oServiceLineNote_NTE.Note = rwService("NOTE").ToString.Trim

                    End If 'If Not rwService("NOTE").ToString.Trim = "" Then
                End If 'If Not CType(rwService("ISPRN1500"), Boolean) Then
            End If
            If Not rwService Is Nothing Then
                ' With a PATIENTCOUNT of 2, for example, the raw text becomes QTY*PT*2~; a zero or
                ' negative count adds no segment.
                If CType(rwService("PATIENTCOUNT"), Integer) > 0 Then

                    oPatientCount_QTY = New Section(MyParent, "oPatientCount_QTY")
                    'QTY^PT^2~
                    'QTY01=PT
                    'QTY02=patient Count
                    oPatientCount_QTY.Value.Add("QTY*" & _
                                                "PT*" & _
                                                rwService("PATIENTCOUNT").ToString & "~")

                End If
            End If


        End Sub

        ''' <summary>
        ''' Converts a stored qualifier id to its code. For example, the id equal to
        ''' C_ID_UB04Qualifier_ER_2 yields "ER", while 0, negative or unmatched ids yield "HC".
        ''' </summary>
        Private Function GetUB04Qualifier(ByVal IdQualifier As Integer) As String
            Dim cResult As String
            If IdQualifier <= 0 Then
                cResult = "HC" 'USING HC BECAUSE IS THE DEFAULT
            Else
                Select Case IdQualifier
                    Case C_ID_UB04Qualifier_HC_1
                        cResult = "HC"
                    Case C_ID_UB04Qualifier_ER_2
                        cResult = "ER"
                    Case C_ID_UB04Qualifier_HP_3
                        cResult = "HP"
                    Case C_ID_UB04Qualifier_IV_4
                        cResult = "IV"
                    Case C_ID_UB04Qualifier_WK_5
                        cResult = "WK"
                    Case Else
                        cResult = "HC" 'USING HC BECAUSE IS THE DEFAULT
                End Select

            End If

            Return cResult
        End Function

        ''' <summary>
        ''' Builds a raw REF segment for a referring provider and returns Nothing when the row is
        ''' Nothing or when LICENSE, REFLICENSE and PROVUPIN are all blank. IDLICTYPE picks both the
        ''' qualifier and which of those three columns is written, and an explicitly typed case
        ''' writes its column even when that column is blank.
        ''' </summary>
        Function GetRefData2(ByVal sNameObj As String, ByVal rwReferring As DataRow, ByVal IdPriInsPB33Type As Integer) As Section

            Dim oResult As Section
            If rwReferring Is Nothing Then
                Return Nothing
            End If
            oResult = Nothing
            ' Get VALUES
            ' 1A: BCBS PROVIDER NUMBER
            ' 1B: BCBS PHYSICIAN NUMBER
            ' 1C: MEDICARE PROVIDER NUMBER
            ' 1D: MEDICAID PROVIDER NUMBER
            ' 1G: PROVIDER UPIN NUMBER
            ' G2: COMMERCIAL NUMBER
            ' 0B: STATE LICENSE NUMBER

            Dim nsspN As String
            nsspN = (CType(rwReferring("LICENSE"), String)).Trim
            Dim ncssn As String
            ncssn = (CType(rwReferring("REFLICENSE"), String)).Trim

            Dim nupin As String
            nupin = (CType(rwReferring("PROVUPIN"), String)).Trim

            Dim nnpi As String
            nnpi = (CType(rwReferring("PROVNPI"), String)).Trim


            If (nsspN = "") And (ncssn = "") And (nupin = "") Then
                Return Nothing
            End If

            'There is at least one value as qualifier is provided.
            oResult = New Section(MyParent, sNameObj)

            oResult.Value.Add("REF*")


            ' The case values are read at run time from Main.DM.InsTypePB33, and the first
            ' matching case wins.
            Select Case CInt(rwReferring("IDLICTYPE"))

                Case Main.DM.InsTypePB33.IdBlueCross
                    oResult.Value.Add("1A*" & nsspN & "~")
                    Return oResult
                Case Main.DM.InsTypePB33.IdBlueShield
                    oResult.Value.Add("1B*" & nsspN & "~")
                    Return oResult
                Case Main.DM.InsTypePB33.IdMedicaid
                    oResult.Value.Add("1D*" & nsspN & "~")
                    Return oResult
                Case Main.DM.InsTypePB33.IdMedicaid9F
                    oResult.Value.Add("9F*" & nsspN & "~")
                    Return oResult
                Case Main.DM.InsTypePB33.IdMedicaidZZ
                    oResult.Value.Add("ZZ*" & nsspN & "~")
                    Return oResult
                Case Main.DM.InsTypePB33.IdMedicare
                    oResult.Value.Add("1C*" & nsspN & "~")
                    Return oResult
                Case Main.DM.InsTypePB33.IdProviderUPIN
                    oResult.Value.Add("1G*" & nupin & "~")
                    Return oResult
                Case Main.DM.InsTypePB33.IdCommercial
                    oResult.Value.Add("G2*" & ncssn & "~")
                    Return oResult
                Case Main.DM.InsTypePB33.IdStateLicense
                    oResult.Value.Add("0B*" & nsspN & "~")
                    Return oResult
                Case Else
                    ' With an unrecognised license type, the first non-blank value wins, tried in
                    ' this order: UPIN as 1G, LICENSE as 1C, then REFLICENSE as G2.
                    If Not nupin = "" Then
                        oResult.Value.Add("1G*" & nupin & "~")
                        Return oResult
                    ElseIf Not nsspN = "" Then
                        oResult.Value.Add("1C*" & nsspN & "~")
                        Return oResult
                    ElseIf Not ncssn = "" Then
                        oResult.Value.Add("G2*" & ncssn & "~")
                        Return oResult
                    Else
                        Return oResult
                    End If
            End Select

        End Function


        ''' <summary>
        ''' Emits the sections Load created in a fixed segment order, skipping any that are Nothing.
        ''' The order matters twice: it is the order the segments appear in the file, and each
        ''' written section takes the next SectionCount number for its header.
        ''' </summary>
        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            If Not ServiceSys_LX Is Nothing Then ServiceSys_LX.Write(EW)
            If Not oServiceLine_SV2 Is Nothing Then oServiceLine_SV2.Write(EW)
            If Not Date_DTP Is Nothing Then Date_DTP.Write(EW)
            If Not oPatientCount_QTY Is Nothing Then oPatientCount_QTY.Write(EW)
            If Not oServiceLineNote_NTE Is Nothing Then oServiceLineNote_NTE.Write(EW)

            ' NDC output needs both halves, since Write_NDC writes the LIN and CTP back to back.
            If Not oNDCData_LIN Is Nothing AndAlso Not oNDCData_CTP Is Nothing Then Me.Write_NDC(EW)
            If Not oRXData_REF Is Nothing Then oRXData_REF.Write(EW)
            If Not oRenderingProvider Is Nothing Then oRenderingProvider.Write(EW)
            If Not oAnesthesia_NTE Is Nothing Then oAnesthesia_NTE.Write(EW)

            If Not oData_SVD Is Nothing Then oData_SVD.Write(EW)
            If Not oData_CAS Is Nothing Then
                ' A contractual adjustment of zero or less is left out. The patient-responsibility
                ' CAS below needs no check, because Load creates it only for positive amounts.
                If oData_CAS.nAmount > 0 Then
                    oData_CAS.Write(EW)
                End If
            End If
            If Not oPatientResponsibilty_CAS Is Nothing Then oPatientResponsibilty_CAS.Write(EW)


            If Not oDatePrimaryPaid_DTP Is Nothing Then
                oDatePrimaryPaid_DTP.Write(EW)
            End If

        End Sub

        ''' <summary>
        ''' Writes LIN and then CTP only when IsUseNDC is set. It assumes oNDCData_CTP is
        ''' non-Nothing, which Write checks before calling it.
        ''' </summary>
        Public Sub Write_NDC(ByRef EW As UB04.ExportDataWriter)
            If Not oNDCData_LIN Is Nothing Then
                If oNDCData_LIN.IsUseNDC Then
                    oNDCData_LIN.Write(EW)
                    oNDCData_CTP.Write(EW)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Totals detail amounts whose PAYNADJ header has PNBTYPE 1 and PNBTYPE2 1 for the given
        ''' transaction. IFNULL makes the result 0.00 when nothing matches.
        ''' </summary>
        Function GetPrimaryPayment(ByVal rwTrans As DataRow) As Decimal
            Dim SQLAmounts As String = ""
            SQLAmounts += "SELECT ifnull(SUM(PAYNADJDETAILS.AMOUNT),0.00) as AMOUNT FROM PAYNADJ LEFT JOIN PAYNADJDETAILS ON PAYNADJ.ID = PAYNADJDETAILS.IDPAYNADJ "
            SQLAmounts += "WHERE PAYNADJ.PNBTYPE = 1 and PAYNADJ.PNBTYPE2 = 1 and IDTRANSACT = " & rwTrans("ID").ToString
            Return Main.DM.GetDataFieldDec(SQLAmounts)
        End Function

        ''' <summary>
        ''' Same query as GetPrimaryPayment, except that it totals headers with PNBTYPE 3.
        ''' </summary>
        Function GetPrimaryAdjustment(ByVal rwTrans As DataRow) As Decimal
            Dim SQLAmounts As String = ""
            SQLAmounts += "SELECT ifnull(SUM(PAYNADJDETAILS.AMOUNT),0.00) as AMOUNT FROM PAYNADJ LEFT JOIN PAYNADJDETAILS ON PAYNADJ.ID = PAYNADJDETAILS.IDPAYNADJ "
            SQLAmounts += "WHERE PAYNADJ.PNBTYPE = 3 and PAYNADJ.PNBTYPE2 = 1 and IDTRANSACT = " & rwTrans("ID").ToString
            Return Main.DM.GetDataFieldDec(SQLAmounts)
        End Function

        ''' <summary>
        ''' Sums the PNBTYPE 3 adjustment details for one transaction, like GetPrimaryAdjustment.
        ''' </summary>
        Function GetServiceLineAdjustment(ByVal IdTransact As Integer) As Decimal
            ' The query starts from the detail rows, but the WHERE test on PAYNADJ columns
            ' discards details with no matching header, so the LEFT JOIN behaves like an inner
            ' join.
            Dim SQLAmounts As String = ""

            'ADJUSTMENT AMOUNT QUERY
            SQLAmounts += "SELECT IFNULL(SUM(PAYDET.AMOUNT),0.00) AS ADJAMOUNT "
            SQLAmounts += "FROM PAYNADJDETAILS PAYDET "
            SQLAmounts += "LEFT JOIN PAYNADJ ON PAYNADJ.ID = PAYDET.IDPAYNADJ "
            SQLAmounts += "WHERE IDTRANSACT = " & IdTransact.ToString & " AND PAYNADJ.PNBTYPE = 3 AND PAYNADJ.PNBTYPE2 = 1 "

            Return Main.DM.GetDataFieldDec(SQLAmounts)
        End Function

    End Class
    ''' <summary>
    ''' Generic segment whose text is added in pieces with Value.Add and written out as one string
    ''' through Value.Value.
    ''' </summary>
    Public Class Section
        Public MyParent As UB04.ElectronicFileData
        Public NameObj As String = ""
        ''' <summary>
        ''' When set, Write outputs nothing and does not advance the parent's SectionCount, so later
        ''' sections keep consecutive numbers.
        ''' </summary>
        Public Disabled As Boolean = False
        Public Value As Stringer

        Sub New(ByVal lMyParent As UB04.ElectronicFileData, ByVal sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
            Me.Value = New Stringer
        End Sub

        ''' <summary>
        ''' The header line goes out through WriteSec and the segment text through Write. The
        ''' counter is bumped first, so numbering starts at whatever SectionCount held plus one.
        ''' </summary>
        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            If Not Disabled Then
                MyParent.SectionCount += 1
                EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section: " & NameObj & " ---")
                EW.Write(Me.Value.Value)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Writes AMT*qualifier*amount~, with the qualifier code taken from nAmountQualifier. An
    ''' unmatched qualifier writes no code, so the amount follows AMT* directly.
    ''' </summary>
    Public Class Section_AMT
        ' Class responsible for adding the amount qualifiers for each SERVICE
        Public MyParent As UB04.ElectronicFileData
        Public nPaid As Decimal
        Public nAmountQualifier As AMTAmountQualifier
        Public NameObj As String = ""

        Sub New(ByVal lMyParent As UB04.ElectronicFileData, ByVal sNameObj As String)

            MyParent = lMyParent
            NameObj = sNameObj

        End Sub

        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section AMT: " & NameObj & " ---")

            EW.Write("AMT*")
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
            ' Paid and patient-responsibility amounts use the claim-level show-zero setting, and
            ' all other qualifiers use the service-line setting.
            Select Case nAmountQualifier
                Case AMTAmountQualifier.PayerAmountPaid, AMTAmountQualifier.PatientAmountPaid, AMTAmountQualifier.PatientsResponsibility
                    EW.Write(GetMoneyString2(nPaid, UB04.IsShowZeroOnClaimLevel))
                Case Else
                    EW.Write(GetMoneyString2(nPaid, UB04.IsShowZeroOnServiceLineLevel))
            End Select

            EW.Write("~")
        End Sub
    End Class

    ''' <summary>
    ''' Writes a beginning-of-transaction segment from fixed codes, the current clock time and
    ''' dDate.
    ''' </summary>
    Public Class Section_BHT
        Public MyParent As UB04.ElectronicFileData
        Public nTransactionType As TransactionType
        Public dDate As Date
        Public NameObj As String = ""

        Sub New(ByVal lMyParent As UB04.ElectronicFileData, ByVal sNameObj As String)

            MyParent = lMyParent
            NameObj = sNameObj

        End Sub

        Public Sub Write(ByRef EW As UB04.ExportDataWriter)

            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section BHT: " & NameObj & " ---")

            EW.Write("BHT*") 'Beginning segment
            EW.Write("0019*") 'Beginning Hierraquical Transaction
            EW.Write("00*") 'Transaction BSet Purpose
            ' Hour, minute and second are joined without zero padding, so 9:05:07 gives "957", and
            ' different times can produce the same text.
            EW.Write(Date.Now.Hour.ToString.Trim & Date.Now.Minute.ToString.Trim & Date.Now.Second.ToString.Trim & "*") 'Transaction set creation data
            ' The 1/1/1900 marker writes all-zero date and time elements; any other dDate supplies
            ' both its date and its time.
            If dDate = #1/1/1900# Then
                EW.Write("00000000*") 'Transaction Time
                EW.Write("000000*") 'Transaction set creation time
            Else
                EW.Write(dDate.ToString("yyyyMMdd") & "*") 'Transaction Time
                EW.Write(dDate.ToString("HHmmss") & "*") 'Transaction set creation time
            End If

            EW.Write("CH~")

        End Sub

    End Class

    ''' <summary>
    ''' Writes CAS*group*reason*amount~. CO is written only for ContractualObligation_CO, and every
    ''' other CAS_Type falls back to PR. The reason code comes from payType: 3, 2 or 45. A payType
    ''' outside those three writes no reason element.
    ''' </summary>
    Public Class Section_CAS ' CAS01=DENIAL PR = PAYER RESPONSABILITY
        ' 1. Claim Adjusment Group Code - CAS01
        '   PI PAYOR INITIATED
        ' 2. Claim Adjustment Reason Code (4)
        ' 3. Monetary Amount (4.15) With decimal point
        'LAS APLICACIONES A LA LINEA SON DEL PCO (CONTRACT OBLIGATIONS)
        'PARA REALIZAR PAGOS SE CREAN INSURANCE ADJUSTMENT AUTOMATICOS


        'CAS01=PR=PAYER RESPONSABILITY
        'CAS02=3=
        '= AUTOMATIC INSURANCE ADJUSTMENT
        '= PRIMARY PAID ADJUSTMENT
        '= CONTRACT OBLIGATIONS
        Public MyParent As UB04.ElectronicFileData
        Public nAmount As Decimal
        Public NameObj As String = ""
        Public payType As PayType
        Public CAS_Type As CAS_Type

        Sub New(ByVal lMyParent As UB04.ElectronicFileData, ByVal sNameObj As String)

            MyParent = lMyParent
            NameObj = sNameObj

        End Sub

        Public Sub Write(ByRef EW As UB04.ExportDataWriter)
            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CAS: " & NameObj & " ---")

            EW.Write("CAS*") 'CAS01
            Select Case Me.CAS_Type
                Case UB04.CAS_Type.ContractualObligation_CO
                    EW.Write("CO*")
                Case UB04.CAS_Type.PatientResponsibilty_PR
                    EW.Write("PR*")
                Case Else 'PR PATIENT RESPONSABILITY
                    EW.Write("PR*")
            End Select
            Select Case payType 'CAS02
                Case PayType.ClaimAdjustment
                    EW.Write("3*")
                Case PayType.PrimaryPay
                    EW.Write("2*")
                Case PayType.ContractualObligations
                    EW.Write("45*")
            End Select
            ' The amount always uses the service-line show-zero setting, whichever group code was
            ' written.
            EW.Write(GetMoneyString2(Me.nAmount, UB04.IsShowZeroOnServiceLineLevel)) ' CAS03
            EW.Write("~")

        End Sub

    End Class

    ''' <summary>
    ''' Writes CL1*type*source*status~ from the three strings exactly as set; fields left empty
    ''' produce empty elements.
    ''' </summary>
    Public Class Section_CL1
        Public MyParent As UB04.ElectronicFileData
        Public NameObj As String = ""

        Public AdmissionType As String = ""
        Public AdmissionSource As String = ""
        Public PatientStatus As String = ""
        Sub New(ByVal lMyParent As UB04.ElectronicFileData, ByVal sNameObj As String)

            MyParent = lMyParent
            NameObj = sNameObj

        End Sub
        Public Sub Write(ByRef EW As UB04.ExportDataWriter)

            MyParent.SectionCount += 1
            EW.WriteSec("--- " & MyParent.SectionCount.ToString & ". Section CLM: " & NameObj & " ---")

            EW.Write("CL1*")
            EW.Write(Me.AdmissionType.ToString)
            EW.Write("*")
            EW.Write(Me.AdmissionSource.ToString)
            EW.Write("*")
            EW.Write(Me.PatientStatus.ToString)
            EW.Write("~")
        End Sub

    End Class

    Partial Public Class Section_CLM

        ''' <summary>
        ''' Starts at 0, the original-claim value, until a caller changes it.
        ''' </summary>
        Public nClaimNumber As Integer = 0  '1 byte: 0=ORIGINAL; 1=CORRECTED; 
        Public dMinutCharg As Decimal 'Minutes charged
        Public nMinInUnits As Decimal 'Minutes in units

        Public nConditionReleated As Integer = -1
        Public NameObj As String = ""

        'Elec Output
        Public IsClaimId As Boolean = False
        Public sClaimId As String = ""
        Public cStartChar As String = ""
        Public bIsRemoveSlash As Boolean = False
        'AAA SEGMENT
        Public nDelayCode As Integer = -1
        ''' <summary>
        ''' The claim frequency code is stored as a string and defaults to "1".
        ''' </summary>
        Public nClaimFreqCode As String = "1"

        'Remarks from Electronic reports....
        Public MedicalRecordNumber As String = ""

        ''' <summary>
        ''' Stores only the parent and name; every other field keeps its initializer until callers
        ''' assign it.
        ''' </summary>
        Sub New(ByVal lMyParent As UB04.ElectronicFileData, ByVal sNameObj As String)

            MyParent = lMyParent
            NameObj = sNameObj

        End Sub

    End Class


End Class
