''' <summary>
''' Builds the in-memory claim lists behind a claims status report from database queries, grouped by
''' rendering provider, patient group or facility. The constructor keeps the parameter object, and
''' LoadData picks one grouping, resets its totals and calls the matching per-entity loader for
''' every entity or only the collection's last item. Each loader fills the entity's Claims
''' collection with copay entries first and then one entry per matching claim. For each claim it
''' folds the PAYNADJ and TRANSACT rows into the claim's Fin totals and works out which insurer the
''' claim currently sits with. All results go into objects reachable through Params, so LoadData
''' must run before anything reads those Claims collections.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class RptClaimsStatusData

    ''' <summary>
    ''' Shared with the caller. The loaders read filters from it and write ReportTitleDate, the
    ''' SumFin totals and each entity's Claims into objects it holds, so the caller sees the results
    ''' through its own reference.
    ''' </summary>
    Dim Params As RptClaimsStatus.RptParams

    ''' <summary>
    ''' Keeps the parameter object by reference; nothing is queried until LoadData is called.
    ''' </summary>
    Sub New(ByVal oParams As RptClaimsStatus.RptParams)
        Params = oParams
    End Sub

    ''' <summary>
    ''' Turns VisitTypeFilter into an extra SQL predicate appended to each claims query. The filter
    ''' is trimmed and upper-cased first, so " office " and "Office" both match the OFFICE case,
    ''' which also admits claims whose VISITTYPE is null or blank. "telehealth" matches only
    ''' TELEHEALTH rows, and any other value, such as "ALL" or "", adds no condition.
    ''' VisitTypeFilter must not be Nothing, since Trim is called on it directly. Each fragment
    ''' starts with " and " because it follows an existing where clause.
    ''' </summary>
    Private Function GetVisitTypeWhereClause() As String
        Select Case (Params.VisitTypeFilter.Trim().ToUpper())
            Case "OFFICE"
                Return " and (CLAIMS.VISITTYPE is null or trim(CLAIMS.VISITTYPE) = '' or upper(trim(CLAIMS.VISITTYPE)) = 'OFFICE') "
            Case "TELEHEALTH"
                Return " and upper(trim(CLAIMS.VISITTYPE)) = 'TELEHEALTH' "
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Dispatches on ReportSelectBy: Providers and PatGroups have explicit branches, and every
    ''' other value falls through to Facilities. The chosen collection gets fresh SumFin and
    ''' SumFinYTD objects, then either every entity or only ItemLast is loaded, and the collection
    ''' is sorted once afterward. The result is always True; a failing query or cast surfaces as an
    ''' exception instead.
    ''' </summary>
    Public Function LoadData() As Boolean

        ' Only the selected collection's SumFin and SumFinYTD are replaced; the other two
        ' collections keep whatever totals they already held.
        If Params.ReportSelectBy = Reports.ReportSelectBy.Providers Then
            Params.Providers.SumFin = New drFin()
            Params.Providers.SumFinYTD = New drFin
            If Params.IsAllProviders Then
                For ip As Integer = 0 To Params.Providers.Count - 1
                    LoadDataOneProvider(Params.Providers(ip))
                Next
            Else
                ' A single-provider report loads only the collection's last item, so the selected
                ' provider has to be that item.
                LoadDataOneProvider(Params.Providers.ItemLast)
            End If
            Params.Providers.Sort()
            '============================================================================================
        ElseIf Params.ReportSelectBy = Reports.ReportSelectBy.PatGroups Then
            Params.PatGroups.SumFin = New drFin
            Params.PatGroups.SumFinYTD = New drFin
            If Params.IsAllPatGroups Then
                For ip As Integer = 0 To Params.PatGroups.Count - 1
                    LoadDataOnePatGroup(Params.PatGroups(ip))
                Next
            Else
                LoadDataOnePatGroup(Params.PatGroups.ItemLast)
            End If
            Params.PatGroups.Sort()
        Else
            Params.Facilities.SumFin = New drFin
            Params.Facilities.SumFinYTD = New drFin
            If Params.IsAllFacilities Then
                For i As Integer = 0 To Params.Facilities.Count - 1
                    LoadDataOneFacility(Params.Facilities(i))
                Next
            Else
                ' Same rule as for providers: without IsAllFacilities only ItemLast is loaded.
                LoadDataOneFacility(Params.Facilities.ItemLast)
            End If
            Params.Facilities.Sort()
        End If
        Return True
    End Function

    '**************************************************************************************************
    Private Sub LoadDataOneProvider(ByVal Provider As arProviders.drProvider)
        ' Loads one rendering provider's claims. It replaces Provider.Claims with an empty
        ' collection and, unless the report is open-only, adds the provider's unpaid copays. It
        ' then adds one entry per claim whose CLAIMS.IDRENDPROV matches and which passes the
        ' open-only, date-range, non-billed and visit-type filters. For each claim it sums PAYNADJ
        ' amounts by PNBTYPE into Fin, tracks the last payer, adds TRANSACT units and picks the
        ' insurer the claim is with. A second call for the same provider replaces the earlier list
        ' rather than appending to it. Unlike the other two loaders it does not sort Claims
        ' afterward.
        Dim insdr As DataRow
        Dim primInsurId As Integer

        Provider.Claims = New arClaims()
        Provider.Claims.SumFin = New drFin()
        ' Every loader writes the same title text, so the value depends only on IsAllClaims and
        ' the date range, not on which entity was loaded last.
        If Params.IsAllClaims Then
            Params.ReportTitleDate = "All Claims"
        Else
            Params.ReportTitleDate = Params.ReportFrom.ToString("MM/dd/yyyy") & " - " & Params.ReportTo.ToString("MM/dd/yyyy")
        End If
        Dim iPrev, idPatientPrev As Integer
        Dim ProviderId As Integer = Provider.Id
        Dim dr As DataRow, drPat As DataRow
        Dim id, idpatient, j, PNBTYPE2Insurance As Integer
        Dim idpat As Integer
        Dim isPrevPayer As Boolean
        ' Read once per call and searched by GetName and GetID to turn an INSUR id into a name or
        ' a code.
        Dim dvInsur As DataView = DM.GetData("select ID,CODE,NAME from INSUR")

        Dim drv As DataRowView

        ' The left join to PAYNADJ can yield one row per payment, and GROUP BY claims.ID reduces
        ' the result to one row per claim. PriInsur is the trimmed name of the insurer linked by
        ' CLAIMS.IDINSUR. IIf returns Object, hence the ToString calls. The open-only branch
        ' requires a non-zero balance and a not-paid claim, and the DOS range applies only when
        ' IsAllClaims is False. Rows are ordered by patient last name, then first name.
        Dim dvNBP As DataView = DM.GetData("select CLAIMS.ID as IDCLAIMS, CLAIMS.IDPATIENT, MININUNITS, TOTALCHARG, CLAIMS.BALANCE, CLAIMS.FILEDATE, CLAIMS.DOS, " +
                     "trim(Patient1.Lastname) as lastname, trim(Patient1.firstName) as firstname, claims.idinsurdet,idinsurpri,idinsursec,idinsurter, trim(i.name) as PriInsur " +
                     "from CLAIMS Left join paynadj on claims.id = paynadj.IDCLAIMS " +
                     "Left join patient1 on claims.IDPATIENT= patient1.id " +
                     "left join insur i on i.id = claims.idinsur " +
                     "where CLAIMS.IDRENDPROV = " +
                     ProviderId.ToString + (IIf(Not Params.IsOpenClaimsOnly, "", " And CLAIMS.BALANCE <> 0 and not CLAIMS.PAID ")).ToString + (IIf(Params.IsAllClaims, "",
                                                                                                                                                " and CLAIMS.DOS between " + Main.DtoC(Params.ReportFrom) + " and " + Main.DtoC(Params.ReportTo))).ToString +
                     (IIf(Params.IsNonBilledClaims, " and not ( claims.ISPRIBILL or claims.ISPATBILL) ", "")).ToString +
                     GetVisitTypeWhereClause() +
                    " GROUP BY claims.ID" +
                     " ORDER BY PATIENT1.LastName, Patient1.FirstName")
        Dim priInsurName As String

        '----------------------------------------COPAY-----------------------------------------------------------
        If Not Params.IsOpenClaimsOnly Then
            ' Each copay with a non-zero BALANCE, dated within ReportFrom..ReportTo, becomes an
            ' entry when its patient's PATIENT2.IDPHYSPROV is this provider. The date range
            ' applies here even when IsAllClaims is set. The link runs through the patient's
            ' IDPHYSPROV, not through a claim's rendering provider.
            Dim dvP As DataView = DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as PAID from COPAY, PATIENT2 where COPAY.DATE between " + DtoC(Params.ReportFrom) + " and " + DtoC(Params.ReportTo) + " and COPAY.BALANCE<>0 and PATIENT2.IDPHYSPROV=" + ProviderId.ToString + " and PATIENT2.ID=COPAY.IDPATIENT order by COPAY.IDPATIENT ")
            For j = 0 To dvP.Table.Rows.Count - 1
                drv = dvP.Item(j)
                idpat = CType(drv("IDPATIENT"), Integer)
                ' GetRowById1 supplies the row whose PAN and name are copied; the result of
                ' GetRowById2 is not kept.
                drPat = DM.Patient.GetRowById1(idpat)
                DM.Patient.GetRowById2(idpat)
                Provider.Claims.AddClaim()
                Provider.Claims.ItemLast.Fin = New drFin()
                ' Copay entries all get Id 1 and InsuranceId "Patient". Fin.Paid holds the copay's
                ' remaining BALANCE, not the computed PAID column, and no charge or balance is set
                ' on them.
                Provider.Claims.ItemLast.Id = 1
                Provider.Claims.ItemLast.PAN = CType(drPat.Item("PAN"), String)
                Provider.Claims.ItemLast.PatientFullName = DM.Patient.GetFullName(drPat)
                Provider.Claims.ItemLast.DOS = CType(drv("DATE"), Date)
                Provider.Claims.ItemLast.Insurance = ""
                Provider.Claims.ItemLast.InsuranceId = "Patient"
                Provider.Claims.ItemLast.Fin.Paid = CType(drv("BALANCE"), Decimal)
            Next
        End If
        ' One claim entry per dvNBP row, added after all copay entries and in the query's
        ' patient-name order.
        For i As Integer = 0 To dvNBP.Table.Rows.Count - 1
            dr = dvNBP.Table.Rows(i)
            id = CType(dr.Item("IDCLAIMS"), Integer)
            idpat = CType(dr.Item("IDPATIENT"), Integer)
            drPat = DM.Patient.GetRowById1(idpat)
            DM.Patient.GetRowById2(idpat)
            Provider.Claims.AddClaim()
            Provider.Claims.ItemLast.Fin = New drFin()
            Provider.Claims.ItemLast.Id = id
            ' Units starts at MININUNITS and later grows by every TRANSACT UNITSDAYS value for the
            ' claim.
            Provider.Claims.ItemLast.Fin.Units = CType(dr.Item("MININUNITS"), Decimal)
            Provider.Claims.ItemLast.PAN = CType(drPat.Item("PAN"), String).Trim
            Provider.Claims.ItemLast.PatientFullName = DM.Patient.GetFullName(drPat)
            Provider.Claims.ItemLast.DOS = CType(dr.Item("DOS"), Date)
            Provider.Claims.ItemLast.Fin.TotalCharge = CType(dr.Item("TOTALCHARG"), Decimal)
            Provider.Claims.ItemLast.Fin.Balance = CType(dr.Item("BALANCE"), Decimal)
            Provider.Claims.ItemLast.PrimaryInsurance = dr("PriInsur").ToString
            ' Ordered by PNBDATE, so wherever the loop below keeps the last value seen (payer,
            ' billed date, insurer type), the latest-dated row wins.
            Dim dvPNB As DataView = DM.GetData("select ID,IDPAYTYPE,PNBDATE,PNBTYPE,PNBTYPE2,REFUND,AMOUNT,IDCOPAY from PAYNADJ where IDCLAIMS=" + id.ToString + " order by PNBDATE")
            ' isPrevPayer stays True until a payment, billed or deductible-payment row names a
            ' non-patient payer. If no row does, the claim is shown as sitting with the patient.
            isPrevPayer = True
            ' Reset for each claim so the previous claim's values do not carry over; the 1899 date
            ' remains when no qualifying billed row exists.
            Provider.Claims.ItemLast.LastBilledDate = #12/30/1899#
            Provider.Claims.ItemLast.LastPayer = ""
            Provider.Claims.ItemLast.LastPayerName = ""

            ' -1 means no payment row set the payer detail id; a patient payment sets it to 0.
            Provider.Claims.ItemLast.LastPayerIdInsurDet = -1
            For k As Integer = 0 To dvPNB.Table.Rows.Count - 1
                Dim drp = dvPNB.Table.Rows(k)
                Dim iPNBTYPE = CType(drp.Item("PNBTYPE"), Integer)
                ' Each PAYNADJ row adds into one Fin bucket chosen by PNBTYPE. DOCUMENT, REASSIGN,
                ' patient responsibility, interest and filing-fee rows add nothing here. An
                ' unlisted type is passed to tr together with its value and otherwise skipped.
                Select Case iPNBTYPE
                    Case CN_PAYMENT_1
                        ' Paid accumulates every payment, whether from the patient or an insurer;
                        ' the payer type only affects which insurer is reported.
                        Provider.Claims.ItemLast.Fin.Paid = Provider.Claims.ItemLast.Fin.Paid + CType(drp.Item("AMOUNT"), Decimal)
                        ' A single zero-amount payment row flags the claim, even if its other
                        ' payments are non-zero.
                        If CType(drp.Item("AMOUNT"), Decimal) = 0 Then
                            Provider.Claims.ItemLast.Fin.IsZeroAmount = True
                        End If
                        ' PNBTYPE2Insurance is declared outside the claim loop and is not reset
                        ' per claim. It is read only when isPrevPayer is False, which means a row
                        ' of this claim set it.
                        If CType(drp.Item("PNBTYPE2"), Integer) <> CN_PATIENT_3 Then
                            PNBTYPE2Insurance = CType(drp.Item("PNBTYPE2"), Integer)
                            isPrevPayer = False
                        End If
                        '-----------------------------------------------------------------------------------
                        Provider.Claims.ItemLast.LastPayer = drp.Item("PNBTYPE2").ToString.Trim()
                        Select Case CInt(Provider.Claims.ItemLast.LastPayer)
                            Case CN_PRIMARY_1
                                Provider.Claims.ItemLast.LastPayerIdInsurDet = CInt(dr.Item("IDINSURPRI"))
                                ' GetPayerName gives the insurer CODE for this INSURDETAILS id, or
                                ' "" when the id is not positive or no row is found.
                                Provider.Claims.ItemLast.LastPayerName = GetPayerName(CInt(dr.Item("IDINSURPRI")))
                            Case CN_SECONDARY_2
                                Provider.Claims.ItemLast.LastPayerName = GetPayerName(CInt(dr.Item("IDINSURSEC")))
                                Provider.Claims.ItemLast.LastPayerIdInsurDet = CInt(dr.Item("IDINSURSEC"))
                            Case CN_TERTIARY_6
                                Provider.Claims.ItemLast.LastPayerName = GetPayerName(CInt(dr.Item("IDINSURTER")))
                                Provider.Claims.ItemLast.LastPayerIdInsurDet = CInt(dr.Item("IDINSURTER"))
                            Case CN_INDEPENDENT_7
                                Provider.Claims.ItemLast.LastPayerName = GetPayerName(CInt(dr.Item("IDINSURDET")))
                                Provider.Claims.ItemLast.LastPayerIdInsurDet = CInt(dr.Item("IDINSURDET"))
                            Case CN_PATIENT_3
                                Provider.Claims.ItemLast.LastPayerName = "Patient"
                                Provider.Claims.ItemLast.LastPayerIdInsurDet = 0
                        End Select
                    ' Only non-patient billed rows move LastBilledDate. With such rows on 01/05
                    ' and 02/10, the claim shows 02/10; patient billing leaves the date unchanged.
                    Case CN_BILLED_2
                        If CType(drp.Item("PNBTYPE2"), Integer) <> CN_PATIENT_3 Then
                            PNBTYPE2Insurance = CType(drp.Item("PNBTYPE2"), Integer)
                            isPrevPayer = False
                            Provider.Claims.ItemLast.LastBilledDate = CType(drp.Item("PNBDATE"), Date)
                        End If
                    Case CN_ADJUSTMENTS_3
                        Provider.Claims.ItemLast.Fin.Adjustment = Provider.Claims.ItemLast.Fin.Adjustment + CType(drp.Item("AMOUNT"), Decimal)
                    Case CN_REFUND_4
                        ' Refund amounts are negated before adding, so a row with AMOUNT -25
                        ' raises PaidRefund by 25.
                        Provider.Claims.ItemLast.Fin.PaidRefund = Provider.Claims.ItemLast.Fin.PaidRefund + (-CType(drp.Item("AMOUNT"), Decimal))
                    Case CN_COPAY_5
                        Provider.Claims.ItemLast.Fin.PaidCredit = Provider.Claims.ItemLast.Fin.PaidCredit + CType(drp.Item("AMOUNT"), Decimal)
                    Case CN_DEDUCTIBLE_BILLED_6
                        Provider.Claims.ItemLast.Fin.PaidDeductible = Provider.Claims.ItemLast.Fin.PaidDeductible + CType(drp.Item("AMOUNT"), Decimal)
                    Case CN_DOCUMENT_7, CN_REASSIGN_8
                    ' Deductible payments count toward Paid and mark a non-patient payer like
                    ' ordinary payments, but unlike CN_PAYMENT_1 they do not update LastPayer.
                    Case CN_DEDUCTIBLE_PAYMENT_9
                        Provider.Claims.ItemLast.Fin.Paid = Provider.Claims.ItemLast.Fin.Paid + CType(drp.Item("AMOUNT"), Decimal)
                        If CType(drp.Item("PNBTYPE2"), Integer) <> CN_PATIENT_3 Then
                            PNBTYPE2Insurance = CType(drp.Item("PNBTYPE2"), Integer)
                            isPrevPayer = False
                        End If
                    Case CN_PAT_RESPONSIBILITY_10, CN_INTEREST_RATE_11, CN_FILING_FEE_12

                    Case Else
                        tr("Er879 : Pay n Adj PNBTYPE = " + CStr(CType(drp.Item("PNBTYPE"), Integer)))
                End Select
            Next
            ' The loop keeps the earliest SERVFROM and overwrites the DOS read from the claim. A
            ' claim with no TRANSACT rows keeps the claim's DOS.
            Dim lastUnitsDate As Date = #12/31/9999#
            ' lastUnitsDate starts at the largest Date value, so the first SERVFROM read always
            ' replaces it. TRANSACT rows have no ORDER BY, and neither the sum nor the minimum
            ' depends on order. Example: MININUNITS 1 plus rows of 2 units on 03/05 and 1 unit on
            ' 03/02 give Units 4 and DOS 03/02.
            Dim dvT As DataView = DM.GetData("select IDCLAIMS,UNITSDAYS,SERVFROM from TRANSACT where IDCLAIMS=" + id.ToString)
            For j = dvT.Table.Rows.Count - 1 To 0 Step -1
                Dim drt = dvT.Table.Rows(j)
                Provider.Claims.ItemLast.Fin.Units = Provider.Claims.ItemLast.Fin.Units + CType(drt.Item("UNITSDAYS"), Decimal)
                If lastUnitsDate > CType(drt.Item("SERVFROM"), Date) Then
                    lastUnitsDate = CType(drt.Item("SERVFROM"), Date)
                End If
            Next
            If dvT.Table.Rows.Count > 0 Then Provider.Claims.ItemLast.DOS = lastUnitsDate
            ' "Patient" is shown when no non-patient payer appeared. Otherwise the patient's
            ' insurance detail row for the last recorded payer type is used: secondary, tertiary
            ' and independent map to their own types, and primary or any other value falls through
            ' to PRIMARY.
            If isPrevPayer Then
                Provider.Claims.ItemLast.Insurance = "Patient"
                Provider.Claims.ItemLast.InsuranceId = "Patient"
            Else
                Select Case PNBTYPE2Insurance
                    Case CN_SECONDARY_2
                        insdr = DM.GetInsDetRowByType(idpat, SECONDARY)
                    Case CN_TERTIARY_6
                        insdr = DM.GetInsDetRowByType(idpat, TERTIARY)
                    Case CN_INDEPENDENT_7
                        insdr = DM.GetInsDetRowByType(idpat, INDEPENDENT)
                    Case Else
                        insdr = DM.GetInsDetRowByType(idpat, PRIMARY)
                End Select
                ' A patient with no detail row of that type yields id 0. That id matches no INSUR
                ' row unless one has ID 0, so GetName and GetID format an empty string.
                If insdr Is Nothing Then
                    primInsurId = 0
                Else
                    primInsurId = CType(insdr("IDINSUR"), Integer)
                End If
                ' Insurance comes from the patient's insurance details, while PrimaryInsurance and
                ' LastPayerName come from the claim's own columns, so they can name different
                ' insurers.
                Provider.Claims.ItemLast.Insurance = GetName(dvInsur, primInsurId)
                Provider.Claims.ItemLast.InsuranceId = GetID(dvInsur, primInsurId)
            End If
            ' Falls back to the claim's PriInsur name when no payment row set a payer name or the
            ' code lookup returned "".
            If Provider.Claims.ItemLast.LastPayerName.Trim() = "" Then
                Provider.Claims.ItemLast.LastPayerName = Provider.Claims.ItemLast.PrimaryInsurance
            End If
            dr = Nothing
        Next
        ' Called only after every entry, copay entries included, has been added, so the summed
        ' totals cover the whole list.
        Provider.Claims.SumFinSum()
    End Sub

    ''' <summary>
    ''' Resolves an INSURDETAILS id to its insurer's trimmed CODE with one query. An id of 0 or
    ''' below, such as the 0 stored for a patient payer, returns "" without querying. A missing
    ''' INSURDETAILS row also returns "". Because of the left join, a detail row with no matching
    ''' insurer gives a null CODE, and DBNull's ToString is "".
    ''' </summary>
    Private Function GetPayerName(ByVal id As Integer) As String
        If (id > 0) Then
            Dim sql As String = "SELECT I.CODE FROM INSURDETAILS LEFT JOIN INSUR I ON I.ID = INSURDETAILS.IDINSUR WHERE INSURDETAILS.ID = " + id.ToString()
            Dim dr As DataRow = DM.GetDataRow(sql)
            If (dr IsNot Nothing) Then
                Return dr.Item("CODE").ToString.Trim
            End If
        End If
        Return String.Empty
    End Function

    '**************************************************************************************************
    Private Sub LoadDataOnePatGroup(ByVal PatGroup As arPatGroups.drPatGroup)
        ' Loads one patient group with the same flow as the provider loader, with these
        ' differences. Claims and copays are chosen through the patient's PATIENT2.IDPATGROUP, and
        ' LastBilledDate is the PNBDATE of the claim's last PAYNADJ row of any type. LastPayer,
        ' LastPayerName and PrimaryInsurance are not filled, since its claims query does not
        ' return those columns, and REASSIGN rows add to Paid. The claim list is sorted after the
        ' totals are summed.
        Dim insdr As DataRow
        Dim primInsurId As Integer

        PatGroup.Claims = New arClaims()
        PatGroup.Claims.SumFin = New drFin()
        If Params.IsAllClaims Then
            Params.ReportTitleDate = "All Claims"
        Else
            Params.ReportTitleDate = Params.ReportFrom.ToString("MM/dd/yyyy") & " - " & Params.ReportTo.ToString("MM/dd/yyyy")
        End If

        Dim iPrev, idPatientPrev, PatGroupId As Integer
        PatGroupId = PatGroup.Id
        Dim dr As DataRow, drPat As DataRow
        Dim id, idpatient, j, PNBTYPE2Insurance As Integer
        Dim idpat As Integer
        Dim isPrevPayer As Boolean
        Dim dvInsur As DataView = DM.GetData("select ID,CODE,NAME from INSUR")

        Dim drv As DataRowView

        '               4   8   12                   20                30                   40                 50                   60                   70                   80
        '               123 456 789 0123456789012 3456 7890 1234567890 1234567 890 1234567890 1234567890 12345678 9012340 12345678901234567 890123 4567890 12 345678901234567890
        Dim dvNBP As DataView = DM.GetData("select CLAIMS.ID as IDCLAIMS, CLAIMS.IDPATIENT, MININUNITS, TOTALCHARG, CLAIMS.BALANCE, CLAIMS.FILEDATE, CLAIMS.DOS, " +
                     "trim(Patient1.Lastname), Patient1.firstName " +
                     "from CLAIMS Left join paynadj on claims.id = paynadj.IDCLAIMS " +
                     "Left join patient1 on claims.IDPATIENT= patient1.id " +
                     "left join patient2 on claims.IDPATIENT = patient2.id " +
                     "where PATIENT2.IDPATGROUP=" +
                     PatGroupId.ToString + (IIf(Not Params.IsOpenClaimsOnly, "", " And CLAIMS.BALANCE <> 0 and not CLAIMS.PAID ")).ToString + (IIf(Params.IsAllClaims, "",
                                                                                                                                                " and CLAIMS.DOS between " + Main.DtoC(Params.ReportFrom) + " and " + Main.DtoC(Params.ReportTo))).ToString +
                     (IIf(Params.IsNonBilledClaims, " and not ( claims.ISPRIBILL or claims.ISPATBILL) ", "")).ToString +
                     GetVisitTypeWhereClause() +
                     " GROUP BY claims.ID" +
                     " ORDER BY PATIENT1.LastName, Patient1.FirstName")

        '----------------------------------------COPAY-----------------------------------------------------------
        If Not Params.IsOpenClaimsOnly Then
            ' Takes unpaid copays in the date range for every patient whose PATIENT2.IDPATGROUP is
            ' this group, the same link the claims query uses through its PATIENT2 join.
            Dim dvP As DataView = DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as PAID from COPAY, PATIENT2 where COPAY.DATE between " + DtoC(Params.ReportFrom) + " and " + DtoC(Params.ReportTo) + " and COPAY.BALANCE<>0 and PATIENT2.IDPATGROUP=" + PatGroupId.ToString + " and PATIENT2.ID=COPAY.IDPATIENT order by COPAY.IDPATIENT ")
            For j = 0 To dvP.Table.Rows.Count - 1
                drv = dvP.Item(j)
                idpat = CType(drv("IDPATIENT"), Integer)
                drPat = DM.Patient.GetRowById1(idpat)
                DM.Patient.GetRowById2(idpat)
                PatGroup.Claims.AddClaim()
                PatGroup.Claims.ItemLast.Fin = New drFin()
                PatGroup.Claims.ItemLast.Id = 1
                PatGroup.Claims.ItemLast.PAN = CType(drPat.Item("PAN"), String)
                PatGroup.Claims.ItemLast.PatientFullName = DM.Patient.GetFullName(drPat)
                PatGroup.Claims.ItemLast.DOS = CType(drv("DATE"), Date)
                PatGroup.Claims.ItemLast.Insurance = ""
                PatGroup.Claims.ItemLast.InsuranceId = "Patient"
                PatGroup.Claims.ItemLast.Fin.Paid = CType(drv("BALANCE"), Decimal)
            Next
        End If
        '---------------------------------------------------------------------------------------------------
        For i As Integer = 0 To dvNBP.Table.Rows.Count - 1
            dr = dvNBP.Table.Rows(i)
            id = CType(dr.Item("IDCLAIMS"), Integer)
            idpat = CType(dr.Item("IDPATIENT"), Integer)
            drPat = DM.Patient.GetRowById1(idpat)
            DM.Patient.GetRowById2(idpat)
            PatGroup.Claims.AddClaim()
            PatGroup.Claims.ItemLast.Fin = New drFin()
            PatGroup.Claims.ItemLast.Id = id
            PatGroup.Claims.ItemLast.Fin.Units = CType(dr.Item("MININUNITS"), Decimal)
            PatGroup.Claims.ItemLast.PAN = CType(drPat.Item("PAN"), String).Trim
            PatGroup.Claims.ItemLast.PatientFullName = DM.Patient.GetFullName(drPat)
            PatGroup.Claims.ItemLast.DOS = CType(dr.Item("DOS"), Date)
            PatGroup.Claims.ItemLast.Fin.TotalCharge = CType(dr.Item("TOTALCHARG"), Decimal)
            PatGroup.Claims.ItemLast.Fin.Balance = CType(dr.Item("BALANCE"), Decimal)
            Dim dvPNB As DataView = DM.GetData("select ID,IDPAYTYPE,PNBDATE,PNBTYPE,PNBTYPE2,REFUND,AMOUNT,IDCOPAY from PAYNADJ where IDCLAIMS=" + id.ToString + " order by PNBDATE")
            isPrevPayer = True
            ' The last row in PNBDATE order supplies LastBilledDate whatever its type, so a
            ' payment dated after the last bill sets the date. With no rows the 1899 value is
            ' used.
            If dvPNB.Table.Rows.Count > 0 Then
                PatGroup.Claims.ItemLast.LastBilledDate = CType(dvPNB.Table.Rows(dvPNB.Table.Rows.Count - 1).Item("PNBDATE"), Date)
            Else
                PatGroup.Claims.ItemLast.LastBilledDate = #12/30/1899#
            End If

            For k As Integer = 0 To dvPNB.Table.Rows.Count - 1
                Dim drp = dvPNB.Table.Rows(k)
                Dim iPNBTYPE = CType(drp.Item("PNBTYPE"), Integer)
                ' Same buckets as the provider loader, except that REASSIGN rows add their amount
                ' to Paid. An unlisted PNBTYPE leads to a call to mse with a fixed code.
                Select Case iPNBTYPE
                    Case CN_PAYMENT_1
                        PatGroup.Claims.ItemLast.Fin.Paid = PatGroup.Claims.ItemLast.Fin.Paid + CType(drp.Item("AMOUNT"), Decimal)
                        If CType(drp.Item("PNBTYPE2"), Integer) <> CN_PATIENT_3 Then
                            PNBTYPE2Insurance = CType(drp.Item("PNBTYPE2"), Integer)
                            isPrevPayer = False
                        End If
                    Case CN_BILLED_2
                        If CType(drp.Item("PNBTYPE2"), Integer) <> CN_PATIENT_3 Then
                            PNBTYPE2Insurance = CType(drp.Item("PNBTYPE2"), Integer)
                            isPrevPayer = False
                        End If
                    Case CN_ADJUSTMENTS_3
                        PatGroup.Claims.ItemLast.Fin.Adjustment = PatGroup.Claims.ItemLast.Fin.Adjustment + CType(drp.Item("AMOUNT"), Decimal)
                    Case CN_REFUND_4
                        PatGroup.Claims.ItemLast.Fin.PaidRefund = PatGroup.Claims.ItemLast.Fin.PaidRefund + (-CType(drp.Item("AMOUNT"), Decimal))
                    Case CN_COPAY_5
                        PatGroup.Claims.ItemLast.Fin.PaidCredit = PatGroup.Claims.ItemLast.Fin.PaidCredit + CType(drp.Item("AMOUNT"), Decimal)
                    Case CN_DEDUCTIBLE_BILLED_6
                        PatGroup.Claims.ItemLast.Fin.PaidDeductible = PatGroup.Claims.ItemLast.Fin.PaidDeductible + CType(drp.Item("AMOUNT"), Decimal)
                    ' An empty Case: DOCUMENT rows change nothing and do not run the REASSIGN
                    ' branch below, because VB Select Case never falls through.
                    Case CN_DOCUMENT_7
                    Case CN_REASSIGN_8
                        PatGroup.Claims.ItemLast.Fin.Paid = PatGroup.Claims.ItemLast.Fin.Paid + CType(drp.Item("AMOUNT"), Decimal)
                    Case CN_DEDUCTIBLE_PAYMENT_9
                        PatGroup.Claims.ItemLast.Fin.Paid = PatGroup.Claims.ItemLast.Fin.Paid + CType(drp.Item("AMOUNT"), Decimal)
                        If CType(drp.Item("PNBTYPE2"), Integer) <> CN_PATIENT_3 Then
                            PNBTYPE2Insurance = CType(drp.Item("PNBTYPE2"), Integer)
                            isPrevPayer = False
                        End If
                    Case CN_PAT_RESPONSIBILITY_10, CN_INTEREST_RATE_11, CN_FILING_FEE_12

                    Case Else
                        mse("Er879")
                End Select
            Next
            Dim lastUnitsDate As Date = #12/31/9999#
            Dim dvT As DataView = DM.GetData("select IDCLAIMS,UNITSDAYS,SERVFROM from TRANSACT where IDCLAIMS=" + id.ToString)
            For j = dvT.Table.Rows.Count - 1 To 0 Step -1
                Dim drt = dvT.Table.Rows(j)
                PatGroup.Claims.ItemLast.Fin.Units = PatGroup.Claims.ItemLast.Fin.Units + CType(drt.Item("UNITSDAYS"), Decimal)
                If lastUnitsDate > CType(drt.Item("SERVFROM"), Date) Then
                    lastUnitsDate = CType(drt.Item("SERVFROM"), Date)
                End If
            Next
            If dvT.Table.Rows.Count > 0 Then PatGroup.Claims.ItemLast.DOS = lastUnitsDate
            ' Same insurer choice as in the provider loader, including the PRIMARY fallback for
            ' any other payer type.
            If isPrevPayer Then
                PatGroup.Claims.ItemLast.Insurance = "Patient"
                PatGroup.Claims.ItemLast.InsuranceId = "Patient"
            Else
                Select Case PNBTYPE2Insurance
                    Case CN_SECONDARY_2
                        insdr = DM.GetInsDetRowByType(idpat, SECONDARY)
                    Case CN_TERTIARY_6
                        insdr = DM.GetInsDetRowByType(idpat, TERTIARY)
                    Case CN_INDEPENDENT_7
                        insdr = DM.GetInsDetRowByType(idpat, INDEPENDENT)
                    Case Else
                        insdr = DM.GetInsDetRowByType(idpat, PRIMARY)
                End Select
                If insdr Is Nothing Then
                    primInsurId = 0
                Else
                    primInsurId = CType(insdr("IDINSUR"), Integer)
                End If
                PatGroup.Claims.ItemLast.Insurance = GetName(dvInsur, primInsurId)
                PatGroup.Claims.ItemLast.InsuranceId = GetID(dvInsur, primInsurId)
            End If
            dr = Nothing
        Next
        PatGroup.Claims.SumFinSum()
        ' Sorted after SumFinSum, so the copay entries added first may no longer lead the list.
        PatGroup.Claims.Sort()
    End Sub

    '**************************************************************************************************

    Private Sub LoadDataOneFacility(ByVal Facility As arFacilities.drFacility)
        ' Loads one facility: claims are chosen by CLAIMS.IDFACILITY. Payment rows set LastPayer,
        ' LastPayerName and LastPayerIdInsurDet as in the provider loader, but PrimaryInsurance is
        ' not filled and there is no fallback to it. LastBilledDate and REASSIGN handling follow
        ' the group loader, and the list is sorted after summing.
        Dim insdr As DataRow
        Dim primInsurId As Integer

        Facility.Claims = New arClaims()
        Facility.Claims.SumFin = New drFin()
        If Params.IsAllClaims Then
            Params.ReportTitleDate = "All Claims"
        Else
            Params.ReportTitleDate = Params.ReportFrom.ToString("MM/dd/yyyy") & " - " & Params.ReportTo.ToString("MM/dd/yyyy")
        End If

        Dim iPrev, idPatientPrev, FacilityId As Integer
        FacilityId = Facility.Id
        Dim dr As DataRow, drPat As DataRow, drp As DataRow
        Dim id, idpatient, j, PNBTYPE2Insurance As Integer
        Dim idpat, iPNBTYPE As Integer
        Dim isPrevPayer As Boolean
        Dim dvInsur As DataView = DM.GetData("select ID,CODE,NAME from INSUR")

        Dim drv As DataRowView
        Dim primInsurName As String

        '               4   8   12                   20                30                   40                 50                   60                   70                   80
        '               123 456 789 0123456789012 3456 7890 1234567890 1234567 890 1234567890 1234567890 12345678 9012340 12345678901234567 890123 4567890 12 345678901234567890
        Dim dvNBP As DataView = DM.GetData("select CLAIMS.ID as IDCLAIMS, CLAIMS.IDPATIENT, MININUNITS, TOTALCHARG, CLAIMS.BALANCE, CLAIMS.FILEDATE, CLAIMS.DOS, " +
                     " Patient1.Lastname, Patient1.firstName, " +
                     "trim(Patient1.Lastname) as lastname, trim(Patient1.firstName) as firstname, claims.idinsurdet,idinsurpri,idinsursec,idinsurter, " +
                     "trim(i.name) as PriInsur  " +
                     "from CLAIMS Left join paynadj on claims.id = paynadj.IDCLAIMS " +
                     "Left join patient1 on claims.IDPATIENT= patient1.id " +
                     "left join insur i on i.id = claims.idinsur " +
                     "where CLAIMS.IDFACILITY=" +
                     FacilityId.ToString + (IIf(Not Params.IsOpenClaimsOnly, "", " And CLAIMS.BALANCE <> 0 and not CLAIMS.PAID ")).ToString + (IIf(Params.IsAllClaims, "",
                                                                                                                                                " and CLAIMS.DOS between " + Main.DtoC(Params.ReportFrom) + " and " + Main.DtoC(Params.ReportTo))).ToString +
                      (IIf(Params.IsNonBilledClaims, " and not ( claims.ISPRIBILL or claims.ISPATBILL) ", "")).ToString +
                     GetVisitTypeWhereClause() +
                     " GROUP BY claims.ID" +
                     " ORDER BY PATIENT1.LastName, Patient1.FirstName")

        '----------------------------------------COPAY-----------------------------------------------------------
        If Not Params.IsOpenClaimsOnly Then
            ' Copay patients are found through a subquery on CLAIMS for this facility. That
            ' subquery applies none of the claim filters, so a patient qualifies through any claim
            ' at the facility, whatever its date or balance.
            Dim dvP As DataView = DM.GetData("select COPAY.IDPATIENT, COPAY.DATE, COPAY.AMOUNT, COPAY.BALANCE, COPAY.AMOUNT- COPAY.BALANCE as PAID from COPAY where COPAY.DATE between " + DtoC(Params.ReportFrom) + " and " + DtoC(Params.ReportTo) + " and COPAY.BALANCE<>0 and COPAY.IDPATIENT in (select CLAIMS.IDPATIENT from CLAIMS where CLAIMS.IDFACILITY=" + FacilityId.ToString + ") order by COPAY.IDPATIENT ")
            For j = 0 To dvP.Table.Rows.Count - 1
                drv = dvP.Item(j)
                idpat = CType(drv("IDPATIENT"), Integer)
                drPat = DM.Patient.GetRowById1(idpat)
                DM.Patient.GetRowById2(idpat)
                Facility.Claims.AddClaim()
                Facility.Claims.ItemLast.Fin = New drFin()
                Facility.Claims.ItemLast.Id = 1
                Facility.Claims.ItemLast.PAN = CType(drPat.Item("PAN"), String)
                Facility.Claims.ItemLast.PatientFullName = DM.Patient.GetFullName(drPat)
                Facility.Claims.ItemLast.DOS = CType(drv("DATE"), Date)
                Facility.Claims.ItemLast.Insurance = ""
                Facility.Claims.ItemLast.InsuranceId = "Patient"
                Facility.Claims.ItemLast.Fin.Paid = CType(drv("BALANCE"), Decimal)
            Next
        End If
        '---------------------------------------------------------------------------------------------------
        For i As Integer = 0 To dvNBP.Table.Rows.Count - 1
            dr = dvNBP.Table.Rows(i)
            id = CType(dr.Item("IDCLAIMS"), Integer)
            idpat = CType(dr.Item("IDPATIENT"), Integer)
            drPat = DM.Patient.GetRowById1(idpat)
            DM.Patient.GetRowById2(idpat)
            Facility.Claims.AddClaim()
            Facility.Claims.ItemLast.Fin = New drFin()
            Facility.Claims.ItemLast.Id = id
            Facility.Claims.ItemLast.Fin.Units = CType(dr.Item("MININUNITS"), Decimal)
            Facility.Claims.ItemLast.PAN = CType(drPat.Item("PAN"), String).Trim
            Facility.Claims.ItemLast.PatientFullName = DM.Patient.GetFullName(drPat)
            Facility.Claims.ItemLast.DOS = CType(dr.Item("DOS"), Date)
            Facility.Claims.ItemLast.Fin.TotalCharge = CType(dr.Item("TOTALCHARG"), Decimal)
            Facility.Claims.ItemLast.Fin.Balance = CType(dr.Item("BALANCE"), Decimal)
            Dim dvPNB As DataView = DM.GetData("select ID,IDPAYTYPE,PNBDATE,PNBTYPE,PNBTYPE2,REFUND,AMOUNT,IDCOPAY from PAYNADJ where IDCLAIMS=" + id.ToString + " order by PNBDATE")
            isPrevPayer = True
            ' Takes the last PAYNADJ row's PNBDATE whatever its type, as in the group loader; with
            ' no rows the 1899 value is kept.
            If dvPNB.Table.Rows.Count > 0 Then
                Facility.Claims.ItemLast.LastBilledDate = CType(dvPNB.Table.Rows(dvPNB.Table.Rows.Count - 1).Item("PNBDATE"), Date)
            Else
                Facility.Claims.ItemLast.LastBilledDate = #12/30/1899#
            End If

            For k As Integer = 0 To dvPNB.Table.Rows.Count - 1
                drp = dvPNB.Table.Rows(k)
                iPNBTYPE = CType(drp.Item("PNBTYPE"), Integer)
                Select Case iPNBTYPE
                    Case CN_PAYMENT_1
                        Facility.Claims.ItemLast.Fin.Paid = Facility.Claims.ItemLast.Fin.Paid + CType(drp.Item("AMOUNT"), Decimal)
                        If CType(drp.Item("PNBTYPE2"), Integer) <> CN_PATIENT_3 Then
                            PNBTYPE2Insurance = CType(drp.Item("PNBTYPE2"), Integer)
                            isPrevPayer = False
                        End If
                        '-----------------------------------------------------------------------------------
                        Facility.Claims.ItemLast.LastPayer = drp.Item("PNBTYPE2").ToString.Trim()
                        Select Case CInt(Facility.Claims.ItemLast.LastPayer)
                            Case CN_PRIMARY_1
                                Facility.Claims.ItemLast.LastPayerIdInsurDet = CInt(dr.Item("IDINSURPRI"))
                                Facility.Claims.ItemLast.LastPayerName = GetPayerName(CInt(dr.Item("IDINSURPRI")))
                            Case CN_SECONDARY_2
                                Facility.Claims.ItemLast.LastPayerName = GetPayerName(CInt(dr.Item("IDINSURSEC")))
                                Facility.Claims.ItemLast.LastPayerIdInsurDet = CInt(dr.Item("IDINSURSEC"))
                            Case CN_TERTIARY_6
                                Facility.Claims.ItemLast.LastPayerName = GetPayerName(CInt(dr.Item("IDINSURTER")))
                                Facility.Claims.ItemLast.LastPayerIdInsurDet = CInt(dr.Item("IDINSURTER"))
                            Case CN_INDEPENDENT_7
                                Facility.Claims.ItemLast.LastPayerName = GetPayerName(CInt(dr.Item("IDINSURDET")))
                                Facility.Claims.ItemLast.LastPayerIdInsurDet = CInt(dr.Item("IDINSURDET"))
                            Case CN_PATIENT_3
                                Facility.Claims.ItemLast.LastPayerName = "Patient"
                                Facility.Claims.ItemLast.LastPayerIdInsurDet = 0
                        End Select
                    Case CN_BILLED_2
                        If CType(drp.Item("PNBTYPE2"), Integer) <> CN_PATIENT_3 Then
                            PNBTYPE2Insurance = CType(drp.Item("PNBTYPE2"), Integer)
                            isPrevPayer = False
                        End If
                    Case CN_ADJUSTMENTS_3
                        Facility.Claims.ItemLast.Fin.Adjustment = Facility.Claims.ItemLast.Fin.Adjustment + CType(drp.Item("AMOUNT"), Decimal)
                    Case CN_REFUND_4
                        Facility.Claims.ItemLast.Fin.PaidRefund = Facility.Claims.ItemLast.Fin.PaidRefund + (-CType(drp.Item("AMOUNT"), Decimal))
                    Case CN_COPAY_5
                        Facility.Claims.ItemLast.Fin.PaidCredit = Facility.Claims.ItemLast.Fin.PaidCredit + CType(drp.Item("AMOUNT"), Decimal)
                    Case CN_DEDUCTIBLE_BILLED_6
                        Facility.Claims.ItemLast.Fin.PaidDeductible = Facility.Claims.ItemLast.Fin.PaidDeductible + CType(drp.Item("AMOUNT"), Decimal)
                    Case CN_DOCUMENT_7
                    ' An empty Case: DOCUMENT rows change nothing and do not run the REASSIGN
                    ' branch, which adds its amount to Paid.
                    Case CN_REASSIGN_8
                        Facility.Claims.ItemLast.Fin.Paid = Facility.Claims.ItemLast.Fin.Paid + CType(drp.Item("AMOUNT"), Decimal)
                    Case CN_DEDUCTIBLE_PAYMENT_9
                        Facility.Claims.ItemLast.Fin.Paid = Facility.Claims.ItemLast.Fin.Paid + CType(drp.Item("AMOUNT"), Decimal)
                        If CType(drp.Item("PNBTYPE2"), Integer) <> CN_PATIENT_3 Then
                            PNBTYPE2Insurance = CType(drp.Item("PNBTYPE2"), Integer)
                            isPrevPayer = False
                        End If
                    Case CN_PAT_RESPONSIBILITY_10, CN_INTEREST_RATE_11, CN_FILING_FEE_12

                    Case Else
                        mse("Er879")
                End Select
            Next
            Dim lastUnitsDate As Date = #12/31/9999#
            Dim dvT As DataView = DM.GetData("select IDCLAIMS,UNITSDAYS,SERVFROM from TRANSACT where IDCLAIMS=" + id.ToString)
            For j = dvT.Table.Rows.Count - 1 To 0 Step -1
                Dim drt = dvT.Table.Rows(j)
                Facility.Claims.ItemLast.Fin.Units = Facility.Claims.ItemLast.Fin.Units + CType(drt.Item("UNITSDAYS"), Decimal)
                If lastUnitsDate > CType(drt.Item("SERVFROM"), Date) Then
                    lastUnitsDate = CType(drt.Item("SERVFROM"), Date)
                End If
            Next
            If dvT.Table.Rows.Count > 0 Then Facility.Claims.ItemLast.DOS = lastUnitsDate
            If isPrevPayer Then
                Facility.Claims.ItemLast.Insurance = "Patient"
                Facility.Claims.ItemLast.InsuranceId = "Patient"
            Else
                Select Case PNBTYPE2Insurance
                    Case CN_SECONDARY_2
                        insdr = DM.GetInsDetRowByType(idpat, SECONDARY)
                    Case CN_TERTIARY_6
                        insdr = DM.GetInsDetRowByType(idpat, TERTIARY)
                    Case CN_INDEPENDENT_7
                        insdr = DM.GetInsDetRowByType(idpat, INDEPENDENT)
                    Case Else
                        insdr = DM.GetInsDetRowByType(idpat, PRIMARY)
                End Select
                If insdr Is Nothing Then
                    primInsurId = 0
                Else
                    primInsurId = CType(insdr("IDINSUR"), Integer)
                End If
                Facility.Claims.ItemLast.Insurance = GetName(dvInsur, primInsurId)
                Facility.Claims.ItemLast.InsuranceId = GetID(dvInsur, primInsurId)
            End If
            dr = Nothing
        Next
        Facility.Claims.SumFinSum()
        Facility.Claims.Sort()
    End Sub

    ''' <summary>
    ''' Scans dv.Table.Rows, the whole table behind the view, so any RowFilter on the view is
    ''' ignored. It takes NAME from the first row whose ID equals id. With no match, Name stays ""
    ''' and is still passed to GetStringForPrint with Main.FN.FnArial825 and 110. Neither ByRef
    ''' argument is changed. Example: id 12 returns the formatted NAME of the INSUR row with ID 12.
    ''' </summary>
    Private Function GetName(ByRef dv As DataView, ByRef id As Integer) As String
        Dim dr As DataRow, Name As String = ""
        For Each dr In dv.Table.Rows
            If CType(dr("ID"), Integer) = id Then
                Name = CType(dr("NAME"), String)
                Exit For
            End If
        Next
        Return GetStringForPrint(Name, Main.FN.FnArial825, 110)
    End Function

    ''' <summary>
    ''' Same scan as GetName but returns the CODE column, so InsuranceId holds the insurer's code
    ''' rather than its numeric id. A missing id gives a formatted empty string.
    ''' </summary>
    Private Function GetID(ByRef dv As DataView, ByRef id As Integer) As String
        Dim dr As DataRow, ID1 As String = ""
        For Each dr In dv.Table.Rows
            If CType(dr("ID"), Integer) = id Then
                ID1 = CType(dr("CODE"), String)
                Exit For
            End If
        Next
        Return GetStringForPrint(ID1, Main.FN.FnArial825, 110)
    End Function
End Class
