' Normalises and back-fills database rows so that procedure, diagnosis, claim, copay, ambulance
' and lookup tables agree with one another, mostly by building SQL text and passing it to
' DM.Execute. Most routines take an object `lo` that they cast to FrReindex, so `lo` must be that
' form whenever a loop reaches a progress call. CheckTable_CLAIMS is the longest path: it runs
' ClaimDiagnosis_Fix and feeds joined claim rows to UpdateClaimRecord, and flags such as
' ISCLAIMSRENDPROV and ClaimChange140 are cleared after their pass. CheckTable_DIAGNOS hands
' undotted codes to FixDiagnosCode. CheckTable_DIAGNOS_NEW and CheckTable_ICD10GEM number new rows
' from PK.GetNewId and then write the next free value into P_KEY.
Imports System.Globalization
Imports System.IO

Partial Public Class DataStructure
    Implements IDisposable
    'FIX Check condition on blank data

    Public Function CheckTable_PROCCODE_ANESTHESIA() As Boolean
        '01112|Anesthesia for procedures on eye; not otherwise specified|20.00
        Using rs As Stream = GetType(FrMain).Assembly.GetManifestResourceStream("RalmeVio.ANESTHESIOLOGIST.CSV")
            ' GetManifestResourceStream returns Nothing when the embedded CSV is absent, so the
            ' per-code pass is skipped while the name-based update further down still runs.
            If Not rs Is Nothing Then
                Using sr As New StreamReader(rs)
                    While Not sr.EndOfStream
                        ' Each line is pipe-separated as in the sample above: field 0 is the code
                        ' and field 2 is the unit; lines with fewer than three fields are ignored.
                        Dim sLine = sr.ReadLine.Split("|"c)
                        If sLine.Length >= 3 Then
                            ' Doubling single quotes lets the code sit inside the quoted SQL
                            ' literal; the WHERE side also trims and upper-cases CODE, so stored
                            ' case and padding do not block a match.
                            Dim sCode As String = sLine(0).Trim.ToUpper.Replace("'", "''")
                            Dim unit As Decimal = 0
                            ' A failed TryParse leaves unit at 0, so rows with an unreadable, zero
                            ' or negative unit are skipped; the invariant ToString keeps a dot
                            ' separator in the SQL, e.g. "20.00" becomes 20.00.
                            Decimal.TryParse(sLine(2).Trim, unit)
                            If sCode.Length > 0 AndAlso unit > 0 Then
                                DM.Execute("UPDATE PROCCODE SET ISANESTHESIA = 1, UNIT = " + unit.ToString(CultureInfo.InvariantCulture) + " WHERE trim(upper(CODE)) = '" + sCode + "'")
                            End If
                        End If
                    End While
                End Using
            End If
        End Using

        ' Marks every code whose NAME contains ANESTHESIA, whether or not it appeared in the CSV,
        ' but leaves UNIT unchanged for those rows.
        DM.Execute("UPDATE PROCCODE P1, (  SELECT DISTINCT ID, NAME  " _
                   + " FROM PROCCODE  " _
                   + " WHERE upper(NAME) LIKE '%ANESTHESIA%' ) P2 SET P1.ISANESTHESIA = 1 WHERE P1.ID = P2.ID")

        Return True
    End Function

    Public Function CheckTable_PROCCODE(ByVal lo As Object) As Boolean
        Dim dv As DataView
        Dim i As Integer
        Dim id As Integer
        Dim code As String
        Dim scut As String

        ' The first pass splits long codes; the second pass then moves low IDs, and TRANSACT is
        ' kept pointing at the moved rows.
        dv = DM.GetData("select ID,CODE,SCUT from PROCCODE")
        For i = 0 To dv.Count - 1
            ' CODE keeps the first five characters and SCUT is taken from the sixth character on,
            ' so "99213XY" becomes CODE "99213" and SCUT "XY".
            If CStr(dv(i).Item("CODE")).Trim.Length > 5 Then
                id = CInt(dv(i).Item("ID"))
                code = CStr(dv(i).Item("CODE")).Trim.Substring(0, 5)
                scut = CStr(dv(i).Item("CODE")).Trim.Substring(5)
                DM.Execute("update PROCCODE set CODE='" + code.Replace("'", "''") + "', SCUT='" + scut.Replace("'", "''") + "' where ID=" + id.ToString)
                ' Progress is reported only for rows that were split, so the bar can jump over
                ' rows of five characters or fewer.
                CType(lo, FrReindex).ProgBarRefresh(i + 1, dv.Count)
            End If
        Next
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing

        Dim dvID As DataView
        Dim ido As Integer
        Dim idn As Integer
        ' Each PROCCODE row with an ID below 1000 gets an id from PK.GetNewId, and
        ' TRANSACT.IDPROCCODE is rewritten in the same iteration; if the two updates drift apart,
        ' transactions keep referring to the old id.
        dvID = DM.GetData("SELECT ID FROM PROCCODE WHERE ID < 1000")
        For i = 0 To dvID.Count - 1
            ido = CInt(dvID(i).Item("ID"))
            idn = PK.GetNewId
            DM.Execute("UPDATE PROCCODE SET ID = " & idn & " WHERE ID = " & ido)
            DM.Execute("UPDATE TRANSACT SET IDPROCCODE = " & idn & " WHERE IDPROCCODE = " & ido)
            CType(lo, FrReindex).ProgBarRefresh(i + 1, dvID.Count)
        Next
        dvID.Table.Clear()
        dvID.Dispose()
        dvID = Nothing

        Return True
    End Function

    Private Function CheckTable_BILLTYPES(ByVal lo As Object) As Boolean
        ' The rewrite runs only when IsBillTypeCodeNew is set and IsBillTypeNameNew is not; in any
        ' other state the method returns True without touching BILLTYPES.
        If IsBillTypeCodeNew And Not IsBillTypeNameNew Then
            Try
                Dim dv As DataView = DM.GetData("select * from billtypes")
                For i = 0 To dv.Count - 1
                    ' A row whose trimmed NAME is exactly three characters has that NAME moved
                    ' into CODE, with NAME then emptied (NAME "123" gives CODE "123"). Every other
                    ' row is deleted.
                    If CStr(dv.Item(i).Item("NAME")).Trim.Length <> 3 Then
                        DM.Execute("DELETE FROM BILLTYPES WHERE ID=" + CStr(dv.Item(i).Item("ID")).Trim)
                    Else
                        DM.Execute("UPDATE BILLTYPES SET CODE='" + CStr(dv.Item(i).Item("NAME")).Replace("'", "''") + "' ,NAME='' WHERE ID=" + CStr(dv.Item(i).Item("ID")).Trim)
                    End If
                    ' The maximum passed is Count - 1, so a table with a single row reports 0 of
                    ' 0.
                    CType(lo, FrReindex).ProgBarRefresh(i, dv.Count - 1)
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return True
        End If
    End Function

    Private Function CheckTable_DIAGNOS() As Boolean
        ' We will work only with assembled codes here
        Dim dv As DataView = DM.GetData("SELECT ID,CODE, LOCATE('.',CODE) AS LOC FROM DIAGNOS WHERE VER = 10 AND CSTATUS = 'C' HAVING LOC = 0")
        If dv Is Nothing Then
            Return True
        End If

        For j As Integer = 0 To dv.Count - 1
            ' Fix non formatted diagnosis codes
            FixDiagnosCode(CInt(dv(j).Item("ID")), dv(j).Item("CODE").ToString)
        Next

        Return True
    End Function

    Private Function FixDuplicateDiagnosCodesICD10() As Boolean
        Return True
    End Function

    Private Sub FixDiagnosCode(Id As Integer, Code As String)
        ' Codes of three characters or fewer are left untouched: a dot after the third would end them.
        If Code.Trim.Length <= 3 Then
            Return
        End If
        ' Example: "A001" becomes "A00.1". The dot goes after the third character of the untrimmed
        ' value, while the length test above uses the trimmed value.
        Code = Code.Insert(3, ".")
        DM.Execute(String.Format("UPDATE DIAGNOS SET CODE = '{0}' WHERE ID = {1}", Code.Replace("'", "''"), Id))
    End Sub

    Private Function CheckTable_CLAIMS(ByVal lo As Object) As Boolean

        ' A claim with any non-zero balance is marked unpaid, whatever its earlier PAID value.
        DM.Execute("UPDATE CLAIMS SET PAID = 0 WHERE BALANCE <> 0")

        DM.Execute("UPDATE CLAIMS SET IDCLMFREQ = 1 WHERE IDCLMFREQ = 0")

        'FIX, update CLAIMS, dos missing value
        DM.Execute("UPDATE CLAIMS AS C SET C.DOS =(SELECT MIN(SERVFROM) FROM TRANSACT AS T  WHERE T.IDCLAIMS = C.ID) WHERE (C.DOS IS NULL OR C.DOS = '1899-12-30')")
        ' The inner join limits this statement to claims that have transactions; DOS becomes the
        ' earliest SERVFROM among them, and only where DOS still equals the literal date.
        DM.Execute("update claims, (select claims.id, min(t.servfrom) as dos2 from claims inner join transact t on t.idclaims = claims.id  where dos = '1899-12-30'  group by 1) as c2  set dos = c2.dos2  where claims.id = c2.id and claims.dos = '1899-12-30'")

        'FIX the balances
        Dim dvBalance As DataView = DM.GetData("select id,idpatient from claims where eprocessed and balance < 0")
        ' Each electronically processed claim with a negative balance is passed to
        ' DM.UpdateClaimBalances along with its patient id.
        For i As Integer = 0 To dvBalance.Count - 1
            DM.UpdateClaimBalances(CInt(dvBalance.Item(i).Item("ID")), CInt(dvBalance.Item(i).Item("IDPATIENT")))
        Next
        dvBalance = Nothing

        ' Assign diagnosis from transactions
        ClaimDiagnosis_Fix(lo)

        ' If either call inside this block returns False, the whole method returns False and none
        ' of the later steps run.
        If IsFullCheckData Then

            ' FIX copy dos from transact to claims
            If Not _CopyServFromTransactToClaims() Then Return False

            ' FIX RECALC CLAIMS BALANCE
            If Not DM.UpdateClaimsBalances() Then Return False

            ' Insur.IsUseChar = 1 in the WHERE clause drops claims that have no matching insurer,
            ' even though the join is a LEFT JOIN.
            Dim dv1 As DataView = DM.GetData("SELECT Claims.*, INSUR.ISUSECHAR FROM CLAIMS Left Join Insur on Insur.Id = Claims.IdInsur WHERE TRIM(CLAIMSNTXT) = '' AND NOT(CLAIMS.PAID or CLAIMS.BALANCE = 0) AND ISUB04 = 0  And Insur.IsUseChar = 1 ")
            For i As Integer = 0 To dv1.Count - 1
                Dim sSn As String = ""
                Dim idClm As Integer = CInt(dv1(i).Item("ID"))
                If dv1(i).Item("CLAIMSNTXT").ToString.Trim = "" Then
                    Dim idRendProv As Integer = CInt(dv1(i).Item("IDRENDPROV"))
                    ' The provider's PROVCODEID must be numeric: CInt on the next lines throws for
                    ' a non-numeric value, and an empty value leaves the claim without a number.
                    Dim NumProv As String = CStr(DM.Phys.GetRowById(idRendProv)("PROVCODEID")).Trim
                    If NumProv <> "" Then
                        Dim idClaimSn As Integer = CLMSN.GetNewId
                        ' Example: PROVCODEID "12" with sequence 345 gives "0012" + "00345" =
                        ' "001200345"; a provider number above 9999 yields more than four leading
                        ' digits.
                        sSn = CInt(NumProv).ToString("0000") + idClaimSn.ToString("00000")
                        DM.Execute($"UPDATE CLAIMS SET CLAIMSNTXT = '{sSn}', ClaimSN = {idClaimSn} WHERE ID = {idClm} ")
                    End If
                End If
            Next
        End If

        If IsPatResp Then DM.UpdateAllClaimsPatResponsibility(lo)

        Dim dvTemp As DataView
        If ISCLAIMSRENDPROV Then
            ' The LEFT JOINs keep claims that lack a patient or active primary insurance, and
            ' their missing values arrive as DBNull, which UpdateClaimRecord turns into 0. A
            ' patient with several active primary rows yields several rows, and the last update
            ' wins.
            dvTemp = DM.GetData("SELECT CLAIMS.ID, PATIENT2.IDPHYSPROV, INSURDETAILS.IDINSUR FROM CLAIMS LEFT JOIN PATIENT2 ON CLAIMS.IDPATIENT=PATIENT2.ID LEFT JOIN INSURDETAILS ON CLAIMS.IDPATIENT=INSURDETAILS.IDPATIENT AND INSURDETAILS.INSTYPE='Primary' AND INSURDETAILS.ISACTIVE")
            For i As Integer = 0 To dvTemp.Count - 1
                UpdateClaimRecord(dvTemp.Table.Rows(i))
                CType(lo, FrReindex).ProgBarRefresh(i, dvTemp.Count - 1)
            Next
            ' The flag is cleared after one full pass, so a later call skips this bulk rewrite.
            ISCLAIMSRENDPROV = False
        End If

        If ClaimChange140 Then

            Dim dvClaims = DM.GetData("SELECT CLAIMS.ID, PATIENT2.IDPHYSREF FROM CLAIMS LEFT JOIN PATIENT2 ON CLAIMS.IDPATIENT=PATIENT2.ID")
            For j As Integer = 0 To dvClaims.Count - 1
                Dim rwClaim = dvClaims.Table.Rows(j)
                Dim idClaim = CInt(rwClaim.Item("ID"))
                Dim idRefProv As Integer
                ' A claim with no PATIENT2 row, or a NULL IDPHYSREF, gets IDREFPROV 0.
                If TypeOf (rwClaim.Item("IDPHYSREF")) Is DBNull Then
                    idRefProv = 0
                Else
                    idRefProv = CInt(rwClaim.Item("IDPHYSREF"))
                End If
                DM.Execute("update CLAIMS set IDREFPROV=" + idRefProv.ToString + " WHERE Claims.ID=" + idClaim.ToString)
                rwClaim = Nothing
                CType(lo, FrReindex).ProgBarRefresh(j, dvClaims.Count - 1)
            Next
            ClaimChange140 = False
        End If

        Dim dv As DataView
        ' Claims still carrying provider 0 are re-read one by one, using the same join restricted
        ' to a single claim ID.
        dv = DM.GetData("select id from claims where idrendprov = 0")
        If dv IsNot Nothing Then
            If dv.Count <> 0 Then
                For i As Integer = 0 To dv.Count - 1
                    Dim rwClaim = DM.GetDataRow("SELECT CLAIMS.ID, PATIENT2.IDPHYSPROV, INSURDETAILS.IDINSUR FROM CLAIMS LEFT JOIN PATIENT2 ON CLAIMS.IDPATIENT=PATIENT2.ID LEFT JOIN INSURDETAILS ON CLAIMS.IDPATIENT=INSURDETAILS.IDPATIENT AND INSURDETAILS.INSTYPE='Primary' AND INSURDETAILS.ISACTIVE WHERE CLAIMS.ID=" + CStr(dv(i).Item("ID")).Trim)
                    UpdateClaimRecord(rwClaim)
                    CType(lo, FrReindex).ProgBarRefresh(i, dv.Count - 1)
                Next
            End If
        End If

        'FIX No facility in claims, no pre auth in claims
        dv = DM.GetData("select CLAIMS.DOS,CLAIMS.IDFACILITY,CLAIMS.IDPRIORAUT,PATIENT1.PAN,PATIENT1.FIRSTNAME,PATIENT1.LASTNAME from CLAIMS,PATIENT1 where (IDFACILITY<0 or IDPRIORAUT<0) and CLAIMS.IDPATIENT=PATIENT1.ID")
        ' Claims with a negative IDFACILITY or IDPRIORAUT are not changed; instead a message
        ' naming the DOS, the patient and the PAN is passed to tr.
        For i As Integer = 0 To dv.Count - 1
            Dim rwClaim = dv(i)
            Dim full_name As String = CStr(rwClaim.Item("LASTNAME")).Trim + ", " + CStr(rwClaim.Item("FIRSTNAME")).Trim + " PAN:" + CStr(rwClaim.Item("PAN")).Trim
            ' A NULL DOS produces an empty date text instead of failing in CDate.
            Dim dosstr As String = If(TypeOf rwClaim.Item("DOS") Is DBNull, "", CDate(rwClaim.Item("DOS")).ToShortDateString)
            If CInt(rwClaim.Item("IDFACILITY")) < 0 Then
                tr("Check Claim: " + dosstr + " , Facility for patient: " + full_name)
            End If
            If CInt(rwClaim.Item("IDPRIORAUT")) < 0 Then
                tr("Check Claim: " + dosstr + " , Prior Authorization for patient: " + full_name)
            End If
            CType(lo, FrReindex).ProgBarRefresh(i, dv.Count - 1)
        Next
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing

        'FIX Copay
        Dim sv As Integer = GetVersionAsInteger(SI.DataVersion)
        ' The query picks claims billed to the primary insurance detail that have an insurer, a
        ' positive balance and a zero COPAY, where the detail has a positive COPAYDOL.
        dv = DM.GetData("select C.ID, C.COPAY, I.COPAYDOL from CLAIMS C INNER JOIN INSURDETAILS I on C.IDINSURDET = I.ID WHERE C.IDINSURDET = IDINSURPRI AND C.IDINSUR > 0 AND C.BALANCE > 0 and I.COPAYDOL > 0 and C.COPAY = 0")
        If Not SI.IsCopayFixed Then
            ' We run copay fix only once
            ' For all other runs this fix is disables to avoid double application of the CoPayDoll
            For i As Integer = 0 To dv.Count - 1
                If dv(i).Item("COPAY") Is Nothing Or CInt(dv(i).Item("COPAY")) = 0 Then
                    ' CInt rounds to the nearest integer with ties to even, so a COPAYDOL of 12.50
                    ' is written as 12 and 13.50 as 14.
                    If Not dv(i).Item("COPAYDOL") Is Nothing AndAlso CInt(dv(i).Item("COPAYDOL")) > 0 Then
                        DM.Execute("UPDATE CLAIMS SET COPAY = " & CInt(dv(i).Item("COPAYDOL")) & " where ID = " & CInt(dv(i).Item("ID")))
                    End If
                End If
            Next
            ' SYSINFO is marked after the loop even when no claim matched.
            DM.Execute("UPDATE SYSINFO SET ISCOPAYFIX = 1")
        End If

        ' FIX IsPayn and IsAdjs flags in claims
        dv = DM.GetData("SELECT ID FROM CLAIMS")
        ' Every claim, not only the ones changed above, is passed to DM.CalcClaimPaynAdjFlags.
        For i As Integer = 0 To dv.Count - 1
            DM.CalcClaimPaynAdjFlags(CInt(dv(i).Item("ID")))
            CType(lo, FrReindex).ProgBarRefresh(i, dv.Count - 1)
        Next

        Return True
    End Function

    Private Function ClaimDiagnosis_Fix(ByVal lo As Object) As Boolean
        Dim ClmDv As DataView
        Dim TrDv As DataView
        Dim Cnt As Integer = 0

        ' Only non-UB04 claims that have no first diagnosis are examined; a claim's other five
        ' slots are filled only while its first slot is still 0.
        ClmDv = DM.GetData("SELECT * FROM CLAIMS WHERE IDDIAGNOS1 = 0 and not isUB04")

        For Each RowClaimView As DataRowView In ClmDv
            TrDv = DM.GetData("SELECT * FROM TRANSACT WHERE IDCLAIMS = " & RowClaimView.Item("ID").ToString)
            If (Not TrDv Is Nothing) AndAlso TrDv.Count > 0 Then

                ' Slot 1 is IDDIAGNOS on TRANSACT but IDDIAGNOS1 on CLAIMS; slots 2 to 6 share the
                ' name IDDIAGNOSn, which is why slot 1 has its own branches.
                For i = 1 To 6 ' 6 DIAGNOSIS

                    Dim TrDt As New DataTable

                    If i = 1 Then
                        TrDv.RowFilter = "IDDIAGNOS > 0"
                        ' ToTable(True, ...) keeps only distinct non-zero values, so the count of
                        ' rows tells whether the transactions agree on this slot.
                        TrDt = TrDv.ToTable(True, "IDDIAGNOS")
                    Else
                        TrDv.RowFilter = "IDDIAGNOS" & i & " > 0"
                        TrDt = TrDv.ToTable(True, "IDDIAGNOS" & i)
                    End If

                    If (Not TrDt Is Nothing) AndAlso TrDt.Rows.Count > 0 Then
                        ' Example: transactions holding 5 and 5 give one value, and the claim slot
                        ' becomes 5 if it is empty. Values 5 and 7 give two, so that slot is
                        ' zeroed on every transaction of the claim and the claim is reported.
                        If TrDt.Rows.Count = 1 Then

                            If CInt(RowClaimView.Item("IDDIAGNOS" & i)) = 0 Then
                                If i = 1 Then
                                    DM.Execute("UPDATE CLAIMS SET IDDIAGNOS" & i & " = " & TrDt.Rows(0).Item("IDDIAGNOS").ToString & " WHERE ID = " & RowClaimView.Item("ID").ToString)
                                Else
                                    DM.Execute("UPDATE CLAIMS SET IDDIAGNOS" & i & " = " & TrDt.Rows(0).Item("IDDIAGNOS" & i).ToString & " WHERE ID = " & RowClaimView.Item("ID").ToString)
                                End If
                            End If
                        Else
                            If i = 1 Then
                                DM.Execute("UPDATE TRANSACT SET IDDIAGNOS = 0 WHERE IDCLAIMS = " & RowClaimView.Item("ID").ToString)
                            Else
                                DM.Execute("UPDATE TRANSACT SET IDDIAGNOS" & i & " = 0 WHERE IDCLAIMS = " & RowClaimView.Item("ID").ToString)
                            End If
                            tr(String.Format("Error in claim diagnosis - DOS : {0}, PAN : {1}", RowClaimView.Item("DOS"), DM.Patient.GetFieldStringById(CInt(RowClaimView.Item("IDPATIENT")), "PAN")))
                        End If
                    End If
                    TrDv.RowFilter = ""
                    TrDt = Nothing
                Next
            End If
            ' The progress value is read before the increment, so the first claim reports 0.
            CType(lo, FrReindex).ProgBarRefresh(Cnt, ClmDv.Count - 1)
            Cnt += 1
        Next

        ClmDv = Nothing
        TrDv = Nothing
        Return True
    End Function

    Private Function CheckTable_CLAIMAMBULANCE(ByVal lo As Object) As Boolean
        Try
            ' Each of the five condition columns gets value 60 replaced by 10. Any exception
            ' returns False.
            DM.Execute("update claimsambulance set IDAMBCOND1 = 10 where IDAMBCOND1 = 60; update claimsambulance set IDAMBCOND2 = 10 where IDAMBCOND2 = 60; update claimsambulance set IDAMBCOND3 = 10 where IDAMBCOND3 = 60; update claimsambulance set IDAMBCOND4 = 10 where IDAMBCOND4 = 60; update claimsambulance set IDAMBCOND5 = 10 where IDAMBCOND5 = 60")
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Sub UpdateClaimRecord(ByVal rwClm As DataRow)
        Dim cId As Integer = CInt(rwClm.Item("ID"))
        Dim provID As Integer
        ' A NULL IDPHYSPROV means the claim's patient has no PATIENT2 row; the provider becomes 0
        ' and a message is passed to tr. A NULL insurer becomes 0 with no message.
        If TypeOf (rwClm.Item("IDPHYSPROV")) Is DBNull Then
            provID = 0
            tr("Check Claim: " + cId.ToString + " , This claim does not belong to patient")
        Else
            provID = CInt(rwClm.Item("IDPHYSPROV"))
        End If
        Dim insurID As Integer
        If TypeOf (rwClm.Item("IDINSUR")) Is DBNull Then
            insurID = 0
        Else
            insurID = CInt(rwClm.Item("IDINSUR"))
        End If

        ' ISRENASPRO is set to 1 on every claim passed in, even when both ids resolve to 0.
        DM.Execute("update CLAIMS set ISRENASPRO= 1 ,IDRENDPROV=" + provID.ToString + ",IDINSUR=" + insurID.ToString + " WHERE Claims.ID=" + cId.ToString)

        rwClm = Nothing
    End Sub

    Private Function UpdateAdmissionTypes(ByVal lo As Object) As Boolean
        ' Only the exact numbered names match, e.g. "2. Urgent" becomes CODE "2" and NAME
        ' "Urgent", so a second run changes nothing.
        DM.Execute("Update ADMTYPES SET CODE = '1', NAME = 'Emergency' WHERE NAME = '1. Emergency'")
        DM.Execute("Update ADMTYPES SET CODE = '2', NAME = 'Urgent' WHERE NAME = '2. Urgent'")
        DM.Execute("Update ADMTYPES SET CODE = '3', NAME = 'Elective' WHERE NAME = '3. Elective'")
        DM.Execute("Update ADMTYPES SET CODE = '4', NAME = 'Newborn' WHERE NAME = '4. Newborn'")
        Return True
    End Function

    Private Function CheckTable_AMBTRANSADDR(ByVal lo As Object) As Boolean
        Dim dv As DataView = DM.GetData("SELECT ID FROM AMBTRANSADDR WHERE IDPATIENT = 0")
        Dim n = 0
        If dv Is Nothing Then
            Return True
        End If

        For n = 0 To dv.Count - 1
            ' The address id fills all three {0} slots. The patient comes from a claim whose
            ' ambulance record uses this address as pickup or drop-off; LIMIT 1 takes one of
            ' several, and no match gives NULL.
            DM.Execute(String.Format("UPDATE AMBTRANSADDR SET IDPATIENT = ( SELECT C.IDPATIENT FROM CLAIMSAMBULANCE CA INNER JOIN CLAIMS C on C.ID = CA.IDCLAIMS WHERE IDAMBPICK = {0} OR IDAMBDROP = {0} LIMIT 1 ) WHERE ID = {0}", dv(n)("ID").ToString))
        Next
        Return True
    End Function

    Private Function CheckTable_DIAGNOS_NEW(ByVal lo As Object) As Boolean
        Dim n As Integer
        Dim r As DataRow
        Dim s As String
        DM.Execute("UPDATE DIAGNOS SET VER = 1 WHERE VER IS NULL")
        ' SUBSTRING counts from 1, so rows whose third character is a dot are given VER 3.
        DM.Execute("UPDATE DIAGNOS SET VER = 3 WHERE SUBSTRING(CODE FROM 3 FOR 1) = '.'")

        Dim dt As New DataTable
        Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter
        ' Only rows with a negative ID are loaded; each is reported through ShowError and then
        ' renumbered.
        DM.createSelectCommand(da, "DIAGNOS", "ID<0", "")
        da.Fill(dt)
        dt.TableName = "DIAGNOS"
        DM.createUpdateCommand(da, dt, "DIAGNOS")
        Dim idnew As Integer = PK.GetNewId
        ' New ids run upward from PK.GetNewId. Example: start 5000 with three rows gives 5000,
        ' 5001 and 5002, and P_KEY is then set to 5003.
        For n = 0 To (dt.Rows.Count - 1)
            r = dt.Rows(n)
            s = (CStr(r.Item("CODE"))).Trim + ", " + (CStr(r.Item("NAME"))).Trim
            ShowError("Check Diagnosis Data: " + s)
            r.Item("ID") = idnew.ToString
            idnew += 1
            CType(lo, FrReindex).ProgBarRefresh(n + 1, dt.Rows.Count)
        Next
        da.UpdateBatchSize = 50
        ' Rows are written back 50 per batch, and only when some ID actually changed.
        If Not dt.GetChanges Is Nothing AndAlso dt.GetChanges.Rows.Count > 0 Then da.Update(dt.GetChanges)
        DM.Execute("UPDATE P_KEY SET P_KEY=" & idnew.ToString)

        ' The method's result is whatever bsDiagnosisFiller.UpdateDiagnosis2010 returns after the
        ' renumbering.
        Return bsDiagnosisFiller.UpdateDiagnosis2010(lo)
    End Function

    Public Function CheckTable_CoPay(ByVal lo As Object) As Boolean
        Dim rw As DataRow
        Dim rwRefund As DataRow
        If Not dvCopay Is Nothing AndAlso dvCopay.Table.Rows.Count > 0 Then
            For Each rw In dvCopay.Table.Rows
                ' For each held copay row with a positive REFUND, a CoPayRefund row is saved
                ' copying the date and amount and linking the copay by IDCOPAY; the copay's
                ' balance is then recomputed.
                If CInt(rw.Item("REFUND")) > 0 Then
                    rwRefund = DM.CoPayRefund.GetNewRow
                    rwRefund.Item("DATEREFUND") = rw.Item("DATEREFUND")
                    rwRefund.Item("REFUND") = rw.Item("REFUND")
                    rwRefund.Item("IDCOPAY") = rw.Item("ID")
                    DM.CoPayRefund.SaveRow(rwRefund)
                    DM.UpdateCoPayBalance(CInt(rw.Item("ID")))
                End If
            Next
        Else

            dvCopay = DM.GetData("SELECT ID FROM COPAY")
            For Each rwView As DataRowView In dvCopay
            Next
        End If

        ' Copays without a provider take the patient's IDPHYSPROV from PATIENT2.
        DM.Execute("UPDATE COPAY SET IDPROVIDER = (SELECT PATIENT2.IDPHYSPROV FROM PATIENT2 WHERE ID = COPAY.IDPATIENT) WHERE IDPROVIDER = 0")

        ' Clearing dvCopay stops a later call from creating the same refund rows again.
        dvCopay = Nothing
        Return True
    End Function

    Private Function CheckTable_PAYNADJDETAILS(ByVal lo As Object) As Boolean
        Dim dv As DataView
        ' PAYNADJ rows flagged ISDETAILS that have no detail rows are passed, all together, to
        ' DS.PaynAdjDetailsFix.
        dv = DM.GetData("select * from paynadj where id not in ( select IDPAYNADJ from paynadjdetails) and ISDETAILS")
        If (Not dv Is Nothing) AndAlso dv.Count > 0 Then
            DS.PaynAdjDetailsFix(dv, lo)
        End If
        dv = Nothing
        Return True
    End Function

    Private Function CheckTable_Phys(ByVal lo As Object) As Boolean
        Dim dv As DataView
        dv = DM.GetData("SELECT PATDEF.ID,IDPHYSPROV,CLIAID FROM PATDEF INNER JOIN PATIENT2 ON PATIENT2.ID = PATDEF.ID WHERE TRIM(CLIAID) <> ''")
        If (Not dv Is Nothing) AndAlso dv.Count > 0 Then
            For i As Integer = 0 To dv.Count - 1
                ' The CLIA id moves from each patient's defaults to that patient's provider in
                ' PHYS; when several patients share a provider, the last row read wins.
                DM.Execute(String.Format("UPDATE PHYS SET CLIAID = '{0}' WHERE ID = {1} ", dv(i).Item("CLIAID").ToString.Replace("'", "''"), dv(i).Item("IDPHYSPROV").ToString))
            Next
            ' All PATDEF CLIA ids are blanked, but only when at least one non-blank value was
            ' found and copied.
            DM.Execute("UPDATE PATDEF SET CLIAID = ''")
        End If
        dv = Nothing
        Return True
    End Function

    Private Function CheckTable_PRIORAUT(ByVal lo As Object) As Boolean
        Dim dv As DataView = DM.GetData("SELECT ID FROM PRIORAUT")
        For n = 0 To dv.Count - 1
            ' Every prior authorization id is passed to DM.SavePriorAuthorization with 0, and
            ' progress runs from 1 to Count.
            DM.SavePriorAuthorization(CInt(dv.Item(n).Item("ID")), 0)
            CType(lo, FrReindex).ProgBarRefresh(n + 1, dv.Count)
        Next
        dv = Nothing
        Return True
    End Function

    Private Function CheckTable_ICD10GEM() As Boolean


        Dim total As Integer = DM.GetDataCount("SELECT 1 from ICD10GEM LIMIT 1")

        ' The load runs only while ICD10GEM is empty, so a table that already holds any row is
        ' never reloaded.
        If total > 0 Then Return True

        Using streamIn As Stream = RM.GetFileAsStream("icd9gem.txt")

        Using reader As StreamReader = New StreamReader(streamIn)

        Dim dt As New DataTable
        Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter
        ' With an empty filter, the select brings back the table's schema, since the table is
        ' empty at this point; createInsertCommand then works from that schema.
        DM.createSelectCommand(da, "ICD10GEM", "", "")
        da.Fill(dt)
        dt.TableName = "ICD10GEM"
        DM.createInsertCommand(da, dt, "ICD10GEM")

        Dim line As String = ""
        Dim id As Integer = PK.GetNewId

        Do While Not reader.EndOfStream
            line = reader.ReadLine()
            ' Blank lines are skipped. Any other line needs at least 14 characters, or Substring
            ' throws and the load stops.
            If line.Trim.Length = 0 Then
                Continue Do
            End If
            ' New Record
            ' Proceed to fields
            Dim newRec As DataRow
            newRec = dt.NewRow()
            newRec.Item("ID") = id
            ' Fixed columns: characters 0-4 and 6-12 each get a dot after their third character
            ' (e.g. "12345" becomes "123.45"), and the FLAGS text starts at character 14.
            newRec.Item("ICD9") = line.Substring(0, 5).Insert(3, ".")
            newRec.Item("ICD10") = line.Substring(6, 7).Insert(3, ".")
            newRec.Item("FLAGS") = line.Substring(14)
            'Next record
            dt.Rows.Add(newRec)

            id += 1
        Loop

        ' Rows are inserted 500 per batch; afterwards P_KEY holds the id just past the last row
        ' added.
        da.UpdateBatchSize = 500
        If Not dt.GetChanges Is Nothing AndAlso dt.GetChanges.Rows.Count > 0 Then da.Update(dt.GetChanges)
        DM.Execute("UPDATE P_KEY SET P_KEY=" + id.ToString)
        End Using
        End Using

        Return True
    End Function
End Class
