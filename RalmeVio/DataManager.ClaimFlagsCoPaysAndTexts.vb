' Keeps claim flags and balances in CLAIMS and copay balances in COPAY up to date, stores long
' texts and ordered id lists in PARTEXT and PARIDS, and offers a few lookups (diagnosis codes,
' provider ids per insurer, MEDICARE rows). Most methods build SQL from integer ids, read the
' first row or a sum through GetData, GetDataRow or the GetDataField helpers, and write back with
' Execute, treating a missing row or a DBNull as zero. The batch overloads loop over claim lists
' and hand each id to the single-claim method, so the per-claim rules live in one place. Texts are
' packed and cut into 250-character blocks on save and rejoined in BLOCK order on load, so
' SaveParText and GetParText must change together.
Imports MySql.Data.MySqlClient

Partial Class DataManager

    ''' <summary>
    ''' Sets PAID to 1 only when the qualifying payments exactly equal total charges plus filing fee
    ''' plus interest, and to 0 otherwise. For example, charges 100, fee 5, interest 0 and payments
    ''' 105 give PAID = 1, while payments of 104.99 or 110 give PAID = 0.
    ''' </summary>
    Friend Sub UpdateClaimPaidFlag(ByVal IdClaim As Integer)
        ' Ids below 1 leave every claim untouched.
        If IdClaim < 1 Then Exit Sub

        Dim isPaid As Boolean
        Dim nSumAmount, nTotalCharges As Decimal
        Dim dvRec As DataView
        ' Only PNBTYPE 1, 3, 5 and 6 rows, or refund rows, count as payments. SUM yields one row
        ' holding NULL when nothing matches, which is why the DBNull branch exists.
        dvRec = Main.DM.GetData("select sum(AMOUNT) as SUMAMOUNT from PAYNADJ where IDCLAIMS=" & IdClaim.ToString & " and (PNBTYPE in (1,3,5,6) or REFUND)")
        If dvRec.Table.Rows.Count = 0 Then
            nSumAmount = 0
        Else
            If TypeOf dvRec.Table.Rows(0)("SUMAMOUNT") Is DBNull Then
                nSumAmount = 0
            Else
                nSumAmount = dvRec.Table.Rows(0)("SUMAMOUNT")
            End If
        End If
        ' If the claim row is missing, charges count as 0, so the claim is marked paid only when
        ' the payment sum is also 0.
        Dim dvCharges As DataView = Main.DM.GetData("select TOTALCHARG as SUMCHARGE from CLAIMS where ID=" & IdClaim.ToString)
        If dvCharges.Table.Rows.Count = 0 Then
            nTotalCharges = 0
        Else
            If TypeOf dvCharges.Table.Rows(0)("SUMCHARGE") Is DBNull Then
                nTotalCharges = 0
            Else
                nTotalCharges = dvCharges.Table.Rows(0)("SUMCHARGE")
            End If
        End If

        ' The fee and the interest are added to the charges before the comparison, so the payments
        ' must cover them too.
        nTotalCharges = nTotalCharges + Main.DM.GetClaimFilingFee(IdClaim) + Main.DM.GetClaimInterestRate(IdClaim)

        ' This is an exact Decimal comparison, so an overpayment also results in PAID = 0.
        If nTotalCharges = nSumAmount Then
            isPaid = True
        Else
            isPaid = False
        End If
        If isPaid = True Then
            Execute("update CLAIMS set PAID = 1 where ID = " & IdClaim.ToString)
        Else
            Execute("update CLAIMS set PAID = 0 where ID = " & IdClaim.ToString)
        End If

        dvCharges.Table.Clear()
        dvCharges.Dispose()
        dvCharges = Nothing
        dvRec.Table.Clear()
        dvRec.Dispose()
        dvRec = Nothing
    End Sub
    ''' <summary>
    ''' Applies UpdateClaimProcessedFlag to each entry. Each entry must convert to Integer. The list
    ''' is passed ByRef but never reassigned.
    ''' </summary>
    Friend Sub UpdateClaimsProcessedFlag(ByRef IdClaims As ArrayList, ByVal IsProcessed As Boolean)
        Dim nIdClaim As Integer
        For Each nIdClaim In IdClaims
            UpdateClaimProcessedFlag(nIdClaim, IsProcessed)
        Next
    End Sub
    ''' <summary>
    ''' Copies the patient's active insurance-detail ids into the claim's slots, chosen by the
    ''' trimmed, upper-cased INSTYPE. Types other than the three below are ignored. Slots for types
    ''' the patient lacks keep their old values. If two active rows share a type, the one read last
    ''' wins, because each row runs its own UPDATE.
    ''' </summary>
    Friend Sub SaveClaimInsurHistory(ByVal IdClaim As Integer, ByVal IdPatient As Integer)
        Dim dv As DataView
        dv = Main.DM.GetData("SELECT ID,INSTYPE FROM INSURDETAILS WHERE ISACTIVE AND IDPATIENT = " & IdPatient.ToString)
        For Each drv As DataRowView In dv
            Dim IdInsurDet As Integer = drv("ID")
            Dim InsType As String = drv("INSTYPE").ToString.Trim.ToUpper
            Select Case InsType
                Case "PRIMARY"
                    ' A primary row fills both IDINSURDET and IDINSURPRI.
                    Main.DM.Execute("UPDATE CLAIMS SET IDINSURDET = " & IdInsurDet.ToString & ", IDINSURPRI = " & IdInsurDet.ToString & " WHERE ID = " & IdClaim.ToString)
                Case "SECONDARY"
                    Main.DM.Execute("UPDATE CLAIMS SET IDINSURSEC = " & IdInsurDet.ToString & " WHERE ID = " & IdClaim.ToString)
                Case "TERTIARY"
                    Main.DM.Execute("UPDATE CLAIMS SET IDINSURTER = " & IdInsurDet.ToString & " WHERE ID = " & IdClaim.ToString)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Copies every TRANSACT row of the old claim onto the new claim, giving each copy new service
    ''' dates. An empty or Nothing result copies nothing.
    ''' </summary>
    Friend Sub RepeatUBClaimServiceLines(ByVal oldIdClaim As Integer, ByVal newIdClaim As Integer, ByVal isRepeatMonth As Boolean)
        Dim data As DataView = Main.DM.GetData("SELECT id FROM TRANSACT WHERE IDCLAIMS = " & oldIdClaim)
        If data Is Nothing OrElse data.Count = 0 Then
            Exit Sub
        End If
        For i = 0 To data.Count - 1
            ' The row comes from Transact.GetRowById. Its ID is set to 0 and its claim id is
            ' replaced before the row goes to SaveRow.
            Dim dataRow As DataRow = Main.DM.Transact.GetRowById(CInt(data.Item(i)("ID")))
            Dim dataDate As Date = CDate(dataRow("SERVFROM"))
            dataRow("ID") = 0
            dataRow("IdCLAIMS") = newIdClaim
            ' In repeat-month mode the service day is kept but moved into the month before today.
            ' Otherwise both dates become today.
            If isRepeatMonth Then
                Dim lastMonth As Date = Today.AddMonths(-1)
                ' The day is clamped to the length of last month. For example, a service on the
                ' 31st repeated when today is March 10 in a non-leap year gives February 28.
                Dim repeatDay As Integer = Math.Min(dataDate.Day, Date.DaysInMonth(Year(lastMonth), Month(lastMonth)))
                dataRow("SERVFROM") = New Date(Year(lastMonth), Month(lastMonth), repeatDay)
                dataRow("SERVTO") = New Date(Year(lastMonth), Month(lastMonth), repeatDay)
            Else
                dataRow("SERVFROM") = Today
                dataRow("SERVTO") = Today
            End If
            Main.DM.Transact.SaveRow(dataRow)
        Next
    End Sub

    ''' <summary>
    ''' Walks every claim of every patient in the arPat1500 collection and sets its processed flag.
    ''' </summary>
    Friend Sub UpdateClaimsProcessedFlag(ByRef arPats As arPat1500, ByVal IsProcessed As Boolean)
        Dim i, j, nIdClaim As Integer
        For i = 0 To arPats.Count - 1
            For j = 0 To arPats.Item(i).Claims.Count - 1
                nIdClaim = arPats.Item(i).Claims.Item(j).Id
                UpdateClaimProcessedFlag(nIdClaim, IsProcessed)
            Next
        Next
    End Sub


    ''' <summary>
    ''' Update Claim Processed flag
    ''' </summary>
    Friend Sub UpdateClaimProcessedFlag(ByVal IdClaim As Integer, ByVal IsProcessed As Boolean)
        ' Setting the flag also stamps DATEPROC with today. Clearing it leaves DATEPROC as it was.
        If IsProcessed Then
            Execute("update CLAIMS set PROCESSED=1, DATEPROC=" & Main.DtoC(Today.Date) & " where ID=" & IdClaim.ToString)
        Else
            Execute("update CLAIMS set PROCESSED=0 where ID=" & IdClaim.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Changes only DATEPROC and leaves the PROCESSED and EPROCESSED flags alone.
    ''' </summary>
    Friend Sub SetClaimProcessedDate(ByVal IdClaim As Integer)
        Execute("update CLAIMS set DATEPROC=" & Main.DtoC(Today.Date) & " where ID=" & IdClaim.ToString)
    End Sub
    ''' <summary>
    ''' Recomputes the claim balance and the patient portion and saves both. A balance of exactly
    ''' zero also calls SetClaimsStatShow(IdClaim, False); a negative or positive balance leaves
    ''' that untouched.
    ''' </summary>
    Friend Sub UpdateClaimBalances(ByVal IdClaim As Integer, ByVal IdPatient As Integer)
        Dim ClaimBalance, PatBalance As Decimal
        ClaimBalance = GetClaimBalance(IdClaim, True)
        PatBalance = GetClaimPatPortion(IdClaim, IdPatient)
        SaveClaimBalances(IdClaim, ClaimBalance, PatBalance)

        If ClaimBalance = 0 Then
            Main.DM.SetClaimsStatShow(IdClaim, False)
        End If
    End Sub
    ''' <summary>
    ''' Adds IntRate to both balances before saving. For example, a computed claim balance of 0 with
    ''' IntRate 10 is saved as 10, so SetClaimsStatShow is not called.
    ''' </summary>
    Friend Sub UpdateClaimBalances(ByVal IdClaim As Integer, ByVal IdPatient As Integer, ByVal IntRate As Decimal)
        Dim ClaimBalance As Decimal = GetClaimBalance(IdClaim, True) + IntRate
        Dim PatBalance As Decimal = GetClaimPatPortion(IdClaim, IdPatient) + IntRate
        SaveClaimBalances(IdClaim, ClaimBalance, PatBalance)

        If ClaimBalance = 0 Then
            Main.DM.SetClaimsStatShow(IdClaim, False)
        End If
    End Sub
    ''' <summary>
    ''' IdClaims and IdPatients are parallel arrays, so IdPatients must be at least as long as
    ''' IdClaims. Unlike UpdateClaimBalances, this overload never calls SetClaimsStatShow.
    ''' </summary>
    Friend Sub UpdateClaimsBalances(ByRef IdClaims() As Integer, ByRef IdPatients() As Integer)
        Dim i, nIdClaim, nIdPatient As Integer
        For i = 0 To IdClaims.Length - 1
            nIdClaim = IdClaims(i)
            nIdPatient = IdPatients(i)
            Dim ClaimBalance As Decimal = GetClaimBalance(nIdClaim, True)
            Dim PatBalance As Decimal = GetClaimPatPortion(nIdClaim, nIdPatient)
            SaveClaimBalances(nIdClaim, ClaimBalance, PatBalance)
        Next
    End Sub
    ''' <summary>
    ''' The patient id comes from the outer item and applies to each of its claims. As with the
    ''' array overload, SetClaimsStatShow is not called.
    ''' </summary>
    Friend Sub UpdateClaimsBalances(ByRef arPats As arPat1500)
        Dim i, j, nIdClaim, nIdPat As Integer
        For i = 0 To arPats.Count - 1
            nIdPat = arPats.Item(i).Id
            For j = 0 To arPats.Item(i).Claims.Count - 1
                nIdClaim = arPats.Item(i).Claims.Item(j).Id
                Dim ClaimBalance As Decimal = GetClaimBalance(nIdClaim, True)
                Dim PatBalance As Decimal = GetClaimPatPortion(nIdClaim, nIdPat)
                SaveClaimBalances(nIdClaim, ClaimBalance, PatBalance)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Each element is an Integer, so the call resolves to the single-id overload below.
    ''' </summary>
    Friend Sub UpdateClaimsEProcessedFlag(ByRef IDs() As Integer, ByVal processed As Boolean)

        For Each id As Integer In IDs
            UpdateClaimsEProcessedFlag(id, processed)
        Next
    End Sub
    Friend Sub UpdateClaimsEProcessedFlag(ByRef ID As Integer, ByVal processed As Boolean)
        ' Setting EPROCESSED also stamps DATEPROC with today, the same column
        ' UpdateClaimProcessedFlag stamps.
        If processed Then
            Execute("update CLAIMS set EPROCESSED=1, DATEPROC=" & Main.DtoC(Today.Date) & " where ID=" & ID.ToString)
        Else
            Execute("update CLAIMS set EPROCESSED=0 where ID=" & ID.ToString)
        End If
    End Sub
    ''' <summary>
    ''' Recounts the claims that reference the prior authorization, stores the count in VISITED, and
    ''' then disables the authorization when VISITED equals MAXVISITS. For example, with MAXVISITS 5
    ''' the fifth linked claim sets ISDISABLED = 1. An id of 0 is skipped.
    ''' </summary>
    Friend Sub SavePriorAuthorization(ByVal nIdPriorAut As Integer, ByVal IdPatient As Integer)
        If nIdPriorAut = 0 Then
            Exit Sub
        End If
        Dim str As String = "update prioraut set visited = ( select count(id) from claims where IDPRIORAUT = " & nIdPriorAut.ToString & " ) where id = " & nIdPriorAut.ToString
        Main.DM.Execute(str)
        Dim priorAuthDataRow As DataRow = Main.DM.PriorAut.GetRowById(nIdPriorAut)
        ' The row is read again after the UPDATE, so the comparison uses the fresh count.
        If priorAuthDataRow Is Nothing = False AndAlso CInt(priorAuthDataRow("VISITED")) = CInt(priorAuthDataRow("MAXVISITS")) Then
            Main.DM.Execute("UPDATE PRIORAUT SET ISDISABLED = 1 WHERE ID = " & nIdPriorAut.ToString)
        End If
    End Sub

    Friend Function GetPatientCopayLastDate(ByVal IdPatient As Integer) As Date
        ' 12/30/1899 is returned for an invalid id and also when the patient has no copay rows.
        If IdPatient < 1 Then Return #12/30/1899#
        Dim dLastDate As Date = #12/30/1899#
        ' The rows are sorted ascending by DATE, so the last row holds the latest date.
        Dim dataView As DataView = Main.DM.GetData("select DATE from COPAY where IDPATIENT=" & IdPatient.ToString & " order by DATE")
        If dataView.Count > 0 Then
            dLastDate = CType(dataView.Item(dataView.Count - 1)("DATE"), Date)
        End If
        Return dLastDate
    End Function

    Friend Function GetPatientCopay(ByVal nIdPatient As Integer) As Decimal
        If nIdPatient < 1 Then Return 0
        ' Sums the stored BALANCE of all the patient's copays. It does not recalculate them.
        Return Main.DM.GetDataSum("select sum(BALANCE) as SUMAMOUNT from COPAY where IDPATIENT=" & nIdPatient.ToString)
    End Function

    ''' <summary>
    ''' Parses the patient's _COPAYPRI text as a Decimal. Any failure, such as a missing row, a
    ''' DBNull or non-numeric text, is caught and gives 0. Decimal.Parse here follows the current
    ''' culture.
    ''' </summary>
    Friend Function GetPatientCoPayPri(ByVal IdPatient As Integer) As Decimal
        If IdPatient < 1 Then Return 0
        Dim dvRow As DataRow = Main.DM.Patient.GetRowById1(IdPatient)
        Dim copayPri As Decimal = 0
        Try
            copayPri = Decimal.Parse(CType(dvRow("_COPAYPRI"), String).Trim)
        Catch ex As Exception
            copayPri = 0
        End Try
        dvRow = Nothing
        Return copayPri
    End Function
    ''' <summary>
    ''' Recalculates the balance as AMOUNT minus the linked PAYNADJ amounts, ignoring refunds. For
    ''' example, amount 50 with payments of 20 gives 30. Unlike UpdateCoPayRefundBalance, it does
    ''' not save the result.
    ''' </summary>
    Friend Function CalcCoPayBalance(ByVal IdCoPay As Integer) As Decimal
        If IdCoPay < 1 Then Return 0
        Dim nAmount As Decimal = Main.DM.GetDataFieldDec("select AMOUNT from COPAY where ID=" & IdCoPay.ToString)
        Dim nSumAmount As Decimal = Main.DM.GetDataFieldDec("select sum(AMOUNT) as SUMAMOUNT from PAYNADJ where IDCOPAY =" & IdCoPay.ToString)
        Return nAmount - nSumAmount
    End Function
    ''' <summary>
    ''' Returns the stored BALANCE, or 0 when the row is missing or the value is DBNull.
    ''' </summary>
    Friend Function GetCoPayBalance(ByVal IdCoPay As Integer) As Decimal
        Dim dv As DataView = Main.DM.GetData("select BALANCE from COPAY where ID=" & IdCoPay.ToString)
        If dv.Table.Rows.Count = 0 Then
            Return 0
        Else
            If TypeOf dv.Table.Rows(0)("BALANCE") Is DBNull Then
                Return 0
            Else
                Return dv.Table.Rows(0)("BALANCE")
            End If
        End If
    End Function
    Friend Function GetIdCoPayPaynAdj(ByVal IdPaynAdj As Integer) As Integer
        Return Main.DM.GetDataFieldInt("select IDCOPAY from PAYNADJ where ID=" & IdPaynAdj.ToString)
    End Function
    ''' <summary>
    ''' Writes the balance as given and returns whatever Execute returns.
    ''' </summary>
    Friend Function SaveCoPayBalance(ByVal IdCoPay As Integer, ByVal nBalance As Decimal) As Boolean
        Return Execute("update COPAY set BALANCE=" & nBalance.ToString & " where ID = " & IdCoPay.ToString)
    End Function
    ''' <summary>
    ''' Only ids greater than 1 are passed on, so ids 0 and 1 are both skipped.
    ''' </summary>
    Friend Sub UpdateCoPayBalance(ByVal nIdCoPay As Integer)
        If nIdCoPay > 1 Then
            UpdateCoPayRefundBalance(nIdCoPay)
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the balance as AMOUNT minus refunds minus linked payments and saves it. For
    ''' example, amount 100, refunds 10 and payments 30 store 60.
    ''' </summary>
    Friend Sub UpdateCoPayRefundBalance(ByVal nIdCopay As Integer)
        If nIdCopay <= 1 Then Exit Sub
        Dim nSumRefund As Decimal = 0
        Dim nSumPaynAdj As Decimal = 0
        Dim nCalculatedBalance As Decimal = 0
        nSumRefund = Main.DM.GetDataFieldDec("SELECT SUM(REFUND) FROM COPAYREFUND WHERE IdCopay = " & nIdCopay.ToString)
        Dim nAmount As Decimal = Main.DM.GetDataFieldDec("SELECT AMOUNT FROM COPAY WHERE ID = " & nIdCopay)
        nSumPaynAdj = Main.DM.GetDataFieldDec("SELECT SUM(AMOUNT) AS SUMAMOUNT FROM PAYNADJ WHERE IDCOPAY =" & nIdCopay.ToString)
        nCalculatedBalance = nAmount - nSumRefund - nSumPaynAdj
        SaveCoPayBalance(nIdCopay, nCalculatedBalance)

    End Sub
    ''' <summary>
    ''' Creates one arDiagCodes entry per id, in the same order, filling only Id.
    ''' </summary>
    Friend Function GetDiagCodes(ByVal Ids As arIds) As arDiagCodes
        Dim oDiagCodes As New arDiagCodes
        For i = 0 To Ids.Count - 1
            oDiagCodes.AddDiagCode()
            oDiagCodes.ItemLast.Id = Ids.Item(i).Id
        Next
        Return oDiagCodes
    End Function
    ''' <summary>
    ''' Creates one arProcs entry per id, in the same order, filling only Id.
    ''' </summary>
    Friend Function GetProcCodes(ByVal Ids As arIds) As arProcs
        Dim oProcs As New arProcs
        For i = 0 To Ids.Count - 1
            oProcs.AddProc()
            oProcs.ItemLast.Id = Ids.Item(i).Id
        Next
        Return oProcs
    End Function
    ''' <summary>
    ''' Returns the claim's up to six diagnosis codes joined with ", ". The LEFT JOINs with IFNULL
    ''' turn empty slots into empty strings, and those are skipped.
    ''' </summary>
    Friend Function GetDiagsPerClaimAsString(ByVal IdClaim As Integer) As String
        Dim datarow As DataRow
        Dim sDiags As String = ""
        datarow = Main.DM.GetDataRow("SELECT IFNULL(D1.CODE,'') AS D1CODE, IFNULL(D2.CODE,'') AS D2CODE, IFNULL(D3.CODE,'') AS D3CODE, IFNULL(D4.CODE,'') AS D4CODE, IFNULL(D5.CODE,'') AS D5CODE, IFNULL(D6.CODE,'') AS D6CODE FROM CLAIMS C " &
                                      " LEFT JOIN DIAGNOS D1 ON D1.ID = C.IDDIAGNOS1 LEFT JOIN DIAGNOS D2 ON D2.ID = C.IDDIAGNOS2 LEFT JOIN DIAGNOS D3 ON D3.ID = C.IDDIAGNOS3 LEFT JOIN DIAGNOS D4 ON D4.ID = C.IDDIAGNOS4" &
                                      " LEFT JOIN DIAGNOS D5 ON D5.ID = C.IDDIAGNOS5 LEFT JOIN DIAGNOS D6 ON D6.ID = C.IDDIAGNOS6 WHERE C.ID = " & IdClaim.ToString & " LIMIT 1 ")

        ' For example, codes A, empty, B, empty, empty, empty build "A, B, ". No row at all gives
        ' "".
        If datarow Is Nothing = False Then
            sDiags = sDiags & IIf(datarow(0).ToString.Trim.Length > 0, datarow(0).ToString.Trim & ", ", "").ToString
            sDiags = sDiags & IIf(datarow(1).ToString.Trim.Length > 0, datarow(1).ToString.Trim & ", ", "").ToString
            sDiags = sDiags & IIf(datarow(2).ToString.Trim.Length > 0, datarow(2).ToString.Trim & ", ", "").ToString
            sDiags = sDiags & IIf(datarow(3).ToString.Trim.Length > 0, datarow(3).ToString.Trim & ", ", "").ToString
            sDiags = sDiags & IIf(datarow(4).ToString.Trim.Length > 0, datarow(4).ToString.Trim & ", ", "").ToString
            sDiags = sDiags & IIf(datarow(5).ToString.Trim.Length > 0, datarow(5).ToString.Trim & ", ", "").ToString
        End If

        ' Trimming first removes the trailing space, so the final comma can be cut. "A, B, "
        ' becomes "A, B".
        If sDiags.Trim.EndsWith(",") Then
            sDiags = sDiags.Trim.Substring(0, sDiags.Trim.Length - 1)
        End If
        Return sDiags
    End Function
    ''' <summary>
    ''' Sums TOTALCHARG of the rendering provider's claims whose DOS falls in the given year and
    ''' month, limited to patients with an active primary or secondary insurance detail for IdInsur.
    ''' </summary>
    Friend Function GetInsuranceChargesForMonth(ByVal IdInsur As Integer, ByVal IdProvider As Integer, ByVal nYear As Integer, ByVal nMonth As Integer) As Decimal
        Dim sSQL As String
        ' The inner GROUP BY yields one row per patient, so a patient matching both as primary and
        ' secondary does not double the sum.
        sSQL = "SELECT SUM(TOTALCHARG) FROM CLAIMS " +
               "INNER JOIN ( " +
               "SELECT PATIENT2.ID FROM PATIENT2 " +
               "LEFT JOIN INSURDETAILS PINS ON PATIENT2.ID=PINS.IDPATIENT AND UPPER(TRIM(PINS.INSTYPE))='PRIMARY' AND PINS.ISACTIVE " +
               " LEFT JOIN INSURDETAILS SINS ON PATIENT2.ID=SINS.IDPATIENT AND UPPER(TRIM(SINS.INSTYPE))='SECONDARY' AND SINS.ISACTIVE " +
               " LEFT JOIN PHYS ON PHYS.ID = PATIENT2.IDPHYSPROV AND PHYS.PROVIDER" +
               " WHERE (PINS.IDINSUR=" & IdInsur.ToString & " OR SINS.IDINSUR=" & IdInsur.ToString & ")" +
               " GROUP BY PATIENT2.ID " +
               " ) P ON P.ID = CLAIMS.IDPATIENT  " +
               " WHERE YEAR(CLAIMS.DOS) = " & nYear.ToString & " AND MONTH(CLAIMS.DOS) = " & nMonth.ToString &
               " AND CLAIMS.IDRENDPROV = " & IdProvider.ToString
        Return Main.DM.GetDataSum(sSQL)
    End Function

    ''' <summary>
    ''' Returns the insurer row's PB33 as an Integer, or 0 for id 0 or a missing row.
    ''' </summary>
    Friend Function GetPB33TypeById(ByVal nIdIns As Integer) As Integer
        If nIdIns = 0 Then Return 0
        Dim nBox33Type As Integer = 0
        Dim drIns As DataRow = Insur.GetRowById2(nIdIns)
        If drIns Is Nothing Then Return 0
        nBox33Type = CInt(drIns("PB33"))
        Return nBox33Type
    End Function


    ''' <summary>
    ''' Looks up the provider's PHYSIDS row by IdType when it is positive, otherwise by IdInsur, and
    ''' returns the requested column as text. It returns "" when neither id is positive, no row is
    ''' found, or returnType matches no case.
    ''' </summary>
    Friend Function GetInsurIds(ByVal IdProvider As Integer, ByVal IdType As Integer, ByVal IdInsur As Integer, ByVal returnType As InsurIds) As String
        If IdType > 0 Then

            Dim dataRowPhysInsur As DataRow = Main.DM.GetDataRow(String.Format("SELECT * FROM PHYSIDS WHERE IDPHYS = {0} and IDTYPE = {1}", IdProvider, IdType))
            If dataRowPhysInsur Is Nothing Then Return ""
            Select Case returnType
                Case InsurIds.CODE24K : Return dataRowPhysInsur("CODE24K").ToString
                Case InsurIds.CODE31 : Return dataRowPhysInsur("CODE31").ToString
                Case InsurIds.CODE33 : Return dataRowPhysInsur("CODE33").ToString
                Case InsurIds.CODE33ANPI : Return dataRowPhysInsur("CODE33ANPI").ToString
                Case InsurIds.CODEEREF : Return dataRowPhysInsur("CODEEREF").ToString
                Case InsurIds.TAXID : Return dataRowPhysInsur("TAXID").ToString
                Case Else : Return ""
            End Select

        ElseIf IdInsur > 0 Then

            Dim dataRowPhysInsur As DataRow = Main.DM.GetDataRow(String.Format("SELECT * FROM PHYSIDS WHERE IDPHYS = {0} and IDINSUR = {1}", IdProvider, IdInsur))
            If dataRowPhysInsur Is Nothing Then Return ""
            Select Case returnType
                Case InsurIds.CODE24K : Return dataRowPhysInsur("CODE24K").ToString
                Case InsurIds.CODE31 : Return dataRowPhysInsur("CODE31").ToString
                Case InsurIds.CODE33 : Return dataRowPhysInsur("CODE33").ToString
                Case InsurIds.CODE33ANPI : Return dataRowPhysInsur("CODE33ANPI").ToString
                Case InsurIds.CODEEREF : Return dataRowPhysInsur("CODEEREF").ToString
                Case InsurIds.TAXID : Return dataRowPhysInsur("TAXID").ToString
                Case Else : Return ""
            End Select
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Loads at most the MEDICARE rows with the given ID and maps them through _GetMedicares.
    ''' </summary>
    Friend Function GetMedicares(ByVal IdMedicare As Integer) As arMedicares
        Dim arMeds As New arMedicares
        Dim dv As DataView = Main.DM.GetData("select * from MEDICARE where ID=" & IdMedicare.ToString)
        arMeds = _GetMedicares(dv)
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return arMeds
    End Function
    ''' <summary>
    ''' Code sorts by CODE, and any other sort field sorts by RECEIVERID.
    ''' </summary>
    Friend Function GetMedicares(ByVal SortField As arMedicares.SortFields) As arMedicares
        Dim arMeds As New arMedicares
        Dim dv As DataView
        Dim sSort As String
        Select Case SortField
            Case arMedicares.SortFields.Code
                sSort = "CODE"
            Case Else
                sSort = "RECEIVERID"
        End Select
        dv = Main.DM.GetData("select * from MEDICARE order by " & sSort)
        arMeds = _GetMedicares(dv)
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return arMeds
    End Function
    ''' <summary>
    ''' Maps each row to an arMedicares entry in view order. All string columns except ISA07VALUE
    ''' are trimmed.
    ''' </summary>
    Private Function _GetMedicares(ByVal dvMedicares As DataView) As arMedicares
        Dim oMedicares As New arMedicares
        Dim i As Integer
        Dim drv As DataRowView
        With dvMedicares
            For i = 0 To .Count - 1
                drv = .Item(i)
                oMedicares.AddMedicare(drv.Item("ID"), CType(drv.Item("CODE"), String).Trim)
                oMedicares.ItemLast.Receiver = CType(drv.Item("RECEIVER"), String).Trim
                oMedicares.ItemLast.ReceiverId = CType(drv.Item("RECEIVERID"), String).Trim
                oMedicares.ItemLast.Submitter = CType(drv.Item("SUBMITTER"), String).Trim
                oMedicares.ItemLast.Type = drv.Item("TYPE")
                oMedicares.ItemLast.IsDefMedicare = CType(drv.Item("DEFMED"), Boolean)
                oMedicares.ItemLast.Is004010 = CType(drv.Item("IS004010"), Boolean)
                oMedicares.ItemLast.ISA07 = CType(drv.Item("ISA07VALUE"), String)
                oMedicares.ItemLast.IsGS03 = CType(drv.Item("ISGS03"), Boolean)
                oMedicares.ItemLast.GS03 = CType(drv.Item("GS03"), String).Trim
                oMedicares.ItemLast.IsWebUrl = CType(drv.Item("ISWEBURL"), Boolean)
                oMedicares.ItemLast.WebUrl = CType(drv.Item("WEBURL"), String).Trim
                oMedicares.ItemLast.IsSendCode = CType(drv.Item("ISSENDCODE"), Boolean)
                oMedicares.ItemLast.SendCode = CType(drv.Item("SENDCODE"), String).Trim
                oMedicares.ItemLast.IsVendCode = CType(drv.Item("ISVENDCODE"), Boolean)
                oMedicares.ItemLast.VendCode = CType(drv.Item("VENDCODE"), String).Trim
                oMedicares.ItemLast.IsLoop1000B = CType(drv.Item("ISLOOP1000"), Boolean)
                oMedicares.ItemLast.Loop1000BCode = CType(drv.Item("LOOP1000"), String).Trim
                oMedicares.ItemLast.IsLoop1000A = CType(drv.Item("ISLP1000A"), Boolean)
                oMedicares.ItemLast.Loop1000ACode = CType(drv.Item("LOOP1000A"), String).Trim
                oMedicares.ItemLast.IsQualCode = CType(drv.Item("ISQUALCODE"), Boolean)
                oMedicares.ItemLast.QualCode = CType(drv.Item("QUALCODE"), String).Trim
                oMedicares.ItemLast.IsZENTEVELClearinghouse = CType(drv.Item("ISMPMEDI"), Boolean)
                oMedicares.ItemLast.IsShowZeroOnClaimLevel = CType(drv.Item("ISZEROCLM"), Boolean)
                oMedicares.ItemLast.IsShowZeroOnServiceLineLevel = CType(drv.Item("ISZEROSVC"), Boolean)
                ' IsBCBSM is set only when the trimmed, upper-cased CODE equals Main.CS_BCBSM.
                ' Otherwise it keeps whatever AddMedicare left.
                If CType(drv.Item("CODE"), String).Trim.ToUpper = Main.CS_BCBSM Then
                    oMedicares.ItemLast.IsBCBSM = True
                End If
            Next
        End With
        drv = Nothing
        dvMedicares = Nothing
        Return oMedicares
    End Function

    ''' <summary>
    ''' Returns the rejoined text. For an id below 1, or one with no rows, it returns whatever the
    ''' drParText constructor set.
    ''' </summary>
    Friend Function GetTextLines(ByVal Id As Integer) As String
        Dim drParText As arParTexts.drParText = GetParText(Id)
        Return drParText.TextLines
    End Function
    ''' <summary>
    ''' Wraps the text in a new drParText, so SaveParText replaces all existing blocks for this id.
    ''' </summary>
    Friend Function SaveTextLines(ByVal Id As Integer, ByVal sTextLines As String) As Boolean
        Dim drParText As New arParTexts.drParText(Id)
        drParText.TextLines = sTextLines
        Return SaveParText(drParText)
    End Function
    Friend Function GetParText(ByVal Id As Integer) As arParTexts.drParText
        Dim dv As DataView
        Dim drParText As New arParTexts.drParText(Id)
        Dim sAll As String
        Dim i As Integer
        If Id < 1 Then Return drParText
        ' Ordering by BLOCK rejoins the pieces in save order. A short text is stored as block 0,
        ' and split texts use blocks 1, 2, and so on.
        dv = Main.DM.GetData("select * from PARTEXT where ID=" & Id.ToString & " order by BLOCK")
        If dv.Table.Rows.Count = 0 Then
            dv.Table.Clear()
            dv.Dispose()
            dv = Nothing
            Return drParText
        End If
        sAll = ""
        With dv
            For i = 0 To .Count - 1
                sAll = sAll & CType(.Item(i).Item("BLTEXT"), String)
            Next
        End With
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing

        ' UnPackEnters undoes the PackEnters that SaveParText applied before splitting.
        sAll = Main.UnPackEnters(sAll)
        drParText.TextLines = sAll
        sAll = Nothing
        Return drParText
    End Function
    ''' <summary>
    ''' A non-positive id counts as nothing to delete. The function returns True in every case.
    ''' </summary>
    Friend Function DeleteParText(ByVal Id As Integer) As Boolean
        If Id <= 0 Then
            Return True
        End If
        Main.DM.Execute("delete from PARTEXT where ID=" & Id.ToString)
        Return True
    End Function
    ''' <summary>
    ''' Replaces the text: old blocks are deleted first, then the packed text is inserted. A zero Id
    ''' first receives Main.PK.GetNewId.
    ''' </summary>
    Friend Function SaveParText(ByVal oParText As arParTexts.drParText) As Boolean
        If oParText.Id = 0 Then
            oParText.Id = Main.PK.GetNewId
        End If
        Dim sAll As String = Main.PackEnters(oParText.TextLines)
        Dim piecesCount As Integer = 1
        Main.DM.Execute("delete from PARTEXT where ID=" & oParText.Id.ToString)
        ' Text over 250 characters is cut into 250-character pieces numbered from 1. For example,
        ' 600 characters become blocks 1 (250), 2 (250) and 3 (100). Exactly 250 characters stay
        ' as a single block 0.
        If sAll.Length > 250 Then
            While (sAll.Length > 0)
                Dim s As String = ""
                If sAll.Length > 250 Then
                    s = sAll.Substring(0, 250)
                    sAll = sAll.Substring(250)
                Else
                    s = sAll
                    sAll = ""
                End If
                '//- Insert piece in db ------------------------------------------------------------
                Main.DM.Execute("insert into PARTEXT (ID,BLOCK,BLTEXT) values (" & oParText.Id.ToString & "," & piecesCount.ToString & ",""" & MySqlHelper.EscapeString(s) & """)")
                '//- Next block --------------------------------------------------------------------
                piecesCount = piecesCount + 1
            End While
        Else
            ' The piece is escaped with MySqlHelper.EscapeString and placed inside the
            ' double-quoted literal.
            Main.DM.Execute("insert into PARTEXT (ID,BLOCK,BLTEXT) values (" & oParText.Id.ToString & ",0,""" & MySqlHelper.EscapeString(sAll) & """)")
        End If
        Return True
    End Function
    ''' <summary>
    ''' Loads the report's ids in PARORDER order. Ids.Id is set to IdRep, and IsRecordExist is True
    ''' only when at least one row was read. For IdRep below 1 the empty list returns without Id
    ''' being set.
    ''' </summary>
    Friend Function GetParIds(ByVal IdRep As Integer) As arIds
        Dim dv As DataView
        Dim Ids As New arIds
        Dim i As Integer

        Dim bExists As Boolean = False

        If IdRep < 1 Then Return Ids
        dv = Main.DM.GetData("select * from PARIDS where ID=" & IdRep.ToString & " order by PARORDER")
        If dv IsNot Nothing Then
            With dv
                For i = 0 To .Count - 1
                    Ids.AddId(CType(.Item(i).Item("IDPAR"), Integer), CType(.Item(i).Item("PARORDER"), Integer))
                    bExists = True
                Next
            End With
        End If
        Ids.Id = IdRep
        Ids.IsRecordExist = bExists

        Return Ids
    End Function
    ''' <summary>
    ''' Replaces the whole list: existing rows are deleted, then each item is inserted with PARORDER
    ''' equal to its zero-based position, not its stored order. An empty list just clears the rows
    ''' and returns True. A non-positive Id first receives Main.PK.GetNewId.
    ''' </summary>
    Friend Function SaveParIds(ByVal Ids As arIds) As Boolean
        Dim i As Integer
        Dim oSQL As SQL
        If Ids.Id <= 0 Then
            Ids.Id = Main.PK.GetNewId
        End If
        Main.DM.Execute("delete from PARIDS where ID=" & Ids.Id.ToString)
        If Ids.Count = 0 Then
            Return True
        End If
        For i = 0 To Ids.Count - 1
            oSQL = New SQL("insert into PARIDS (ID,IDPAR,PARORDER) values (@ID,@IDPAR,@PARORDER)")
            oSQL.AddInteger("@ID", Ids.Id)
            oSQL.AddInteger("@IDPAR", Ids.Item(i).Id)
            oSQL.AddInteger("@PARORDER", i)
            oSQL.Execute()
        Next
        Return True
    End Function
End Class
